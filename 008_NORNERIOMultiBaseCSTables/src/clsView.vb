Option Explicit On 
Option Strict On
Imports NORNERIO.Standard.BaseClasses.Enums

Namespace NORNERIO.MultiBaseCS.Tables
''' <summary>
''' Describes one view for one DBMS, together with the schema version it belongs to.
''' </summary>
Public Class clsView

	''' <summary>
	''' Viewname
	''' </summary>
	Public Property Name As String = ""
	''' <summary>
	''' SQL-Representation
	''' </summary>
	Public Property SQLStatement As String = ""
	''' <summary>
	''' DBMS
	''' </summary>
	Public Property DBMS As eDBMS = CType(0, eDBMS)
	''' <summary>
	''' View überprüfen und gegebenfalls löschen;
	''' View immer ausführen
	''' </summary>
	Public Property IsDeleteViewOnCheck As Boolean = False

	''' <summary>
	''' Erzeugen einer einzelnen View
	''' </summary>
	''' <param name="TableVersion">Versionsnummer der Tabelle</param>
	''' <param name="Name">Viewname</param>
	''' <param name="SQLStatement">Sqlstatement</param>
	''' <param name="DBMS">SQL/Oracle</param>
	Public Sub New(ByVal TableVersion As Integer, ByVal Name As String, ByVal SQLStatement As String, Optional ByVal DBMS As eDBMS = CType(0, eDBMS))
		' TableVersion is set only here, since the property has no setter.
		Me._TableVersion = TableVersion
		Me.Name = Name
		Me.SQLStatement = SQLStatement
		' If no DBMS is given, the enum value 0 is kept.
		Me.DBMS = DBMS
	End Sub

	''' <summary>
	''' Versionsnummer der Tabelle
	''' </summary>
	''' <value></value>
	''' <returns>Versionsnummer der Tabelle</returns>
	Public ReadOnly Property TableVersion() As Integer
		Get
			Return Me._TableVersion
		End Get
	End Property

	Private _TableVersion As Integer = 0

End Class
End Namespace
