' Holds one count row for import and renders it as a parenthesized value tuple for an INSERT. The
' row has a GUID made at construction as its own key, the GUID of the data it belongs to, a count
' type id and the count.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.Text

Namespace Global.NORNERIO.ZalveLia.BaseClasses
	Public Class clsMultiImport_Anzahl
		Private _Anzahl As Integer = 0
		Private _ID_AnzahlTyp As Integer = 0
		Private _GUID_DatenAnzahl As String = ""
		Private _GUID_Daten As String = ""
		Public Property Application As clsApplication

		Public Property GUID_Daten As String
			Get
				Return FormatGUID_Std(_GUID_Daten)
			End Get
			Set(value As String)
				_GUID_Daten = FormatGUID_Std(value)
			End Set
		End Property

		Public Property Anzahl As Integer
			Get
				Return _Anzahl
			End Get
			Set(value As Integer)
				_Anzahl = value
			End Set
		End Property
		Public Property ID_AnzahlTyp As Integer
			Get
				Return _ID_AnzahlTyp
			End Get
			Set(value As Integer)
				_ID_AnzahlTyp = value
			End Set
		End Property
		Public ReadOnly Property GUID_DatenAnzahl As String
			Get
				Return FormatGUID_Std(_GUID_DatenAnzahl)
			End Get
		End Property
		Public ReadOnly Property InsertSQL As String
			Get
				Dim sb As New StringBuilder

				sb.Append("(")
				' Application must be set here. The two GUIDs go through FormatGUID for its OLEDB
				' connection, while the two integers are appended as plain digits, giving
				' (key,data,type,count).
				sb.Append(FormatGUID(Me.GUID_DatenAnzahl, Application.Database.OLEDBConnection, ",", True) & "," &
				 FormatGUID(Me.GUID_Daten, Application.Database.OLEDBConnection, ",", True) & "," &
				 Me.ID_AnzahlTyp & "," &
				 Me.Anzahl)

				sb.Append(")")

				Return sb.ToString
			End Get
		End Property
		Public Sub New(Application As clsApplication)
			Me.Application = Application
			' The key is fixed per instance: it has no setter, and ClearData leaves it alone.
			_GUID_DatenAnzahl = Guid.NewGuid.ToString

			Call ClearData()

		End Sub

		Private Sub ClearData()
			_GUID_Daten = ""
			_ID_AnzahlTyp = 0
			_Anzahl = 0
		End Sub

	End Class
End Namespace
