' Loads one entry of a user reference list from tblUserRefList by its id and exposes its columns
' read-only. The id is the only writable input. Setting it, like the constructor, clears all
' values and reloads them, so the properties reflect the current id or stay empty when nothing
' could be loaded.
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components.DataType
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

''' <summary>
''' Anwenderdefinierte Wert
''' </summary>
''' <remarks></remarks>
Public Class clsDetailFieldValue

#Region "Private Variablen"
    Private _ID_UF As Integer
    ''' <summary>
    ''' Id of the list entry; 0 means no entry, and nothing is loaded.
    ''' </summary>
    Private _ID_URef As Integer
    Private _ItemValue As String = ""
    Private _Beschreibung As String = ""
    Private _Euring As String = ""
    Private _BirdBase As String = ""
    Private _Kuerzel As String = ""
    Private _KeyValue As String = ""
    Private _Flag_Visible As Boolean = False

#End Region

#Region "Eigenschaften"

    Public Property Application As clsApplication

    ''' <summary>
    ''' Setting the id reloads the entry at once, even when the value is unchanged; the reload goes
    ''' through Application, which must already be set.
    ''' </summary>
    Property ID_URef() As Integer
        Get
            Return _ID_URef
        End Get
        Set(value As Integer)
            _ID_URef = value
            ReadFromDatabase()
        End Set
    End Property

    ReadOnly Property BirdBase() As String
        Get
            Return _BirdBase
        End Get
    End Property

    ReadOnly Property Kuerzel() As String
        Get
            Return _Kuerzel
        End Get
    End Property

    ReadOnly Property KeyValue() As String
        Get
            Return _KeyValue
        End Get
    End Property

    ReadOnly Property Flag_Visible() As Boolean
        Get
            Return _Flag_Visible
        End Get
    End Property
    ''' <summary>
    ''' ID des Anwenderfelds
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ID_UF() As Integer
        Get
            Return _ID_UF
        End Get
    End Property
    ''' <summary>
    ''' Euring
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property Euring() As String
        Get
            Return _Euring
        End Get
    End Property
    ''' <summary>
    ''' Wert des Anwenderfelds
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ItemValue() As String
        Get
            Return _ItemValue
        End Get
    End Property
    ''' <summary>
    ''' Beschreibung des Anwenderfelds
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property Beschreibung() As String
        Get
            Return _Beschreibung
        End Get
    End Property

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' Exceptions while loading are passed on to the caller.
    ''' </summary>
    Public Sub New(Application As clsApplication, ID_URef As Integer)
        Try
            Me.Application = Application
            _ID_URef = ID_URef
            ReadFromDatabase()
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Private Funktionen"

    Private Sub ReadFromDatabase()
        ' Values are cleared first, so a missing connection, an id of 0 or a failed lookup leaves
        ' every property empty, 0 or False.
        ClearData()
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _ID_URef = 0 Then Exit Sub
        Dim dsTemp As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblUserRefList WHERE ID_URef=" & _ID_URef, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction)
        ' Only a single matching row is copied; zero rows leave the cleared values in place.
        If dsTemp.Tables(0).Rows.Count = 1 Then
            _ItemValue = NZ(dsTemp.Tables(0).Rows(0).Item("ItemValue"), "").ToString()
            _Beschreibung = NZ(dsTemp.Tables(0).Rows(0).Item("Description"), "").ToString()
            ' ID_UF ties the entry to its user field, the same key clsDetailField uses to query
            ' tblUserRefList.
            _ID_UF = CInt(NZ(dsTemp.Tables(0).Rows(0).Item("ID_UF"), 0))
            _Euring = NZ(dsTemp.Tables(0).Rows(0).Item("Euring"), "").ToString()
            _BirdBase = NZ(dsTemp.Tables(0).Rows(0).Item("BirdBase"), "").ToString()
            _Kuerzel = NZ(dsTemp.Tables(0).Rows(0).Item("Kuerzel"), "").ToString()
            _KeyValue = NZ(dsTemp.Tables(0).Rows(0).Item("KeyValue"), "").ToString()
            ' NULL is read as 0 and so as False; any nonzero stored value gives True.
            _Flag_Visible = CBool(NZ(dsTemp.Tables(0).Rows(0).Item("Flag_Visible"), 0))
        End If
    End Sub

    Private Sub ClearData()
        _ItemValue = ""
        _Beschreibung = ""
        _ID_UF = 0
        _Euring = ""
        _KeyValue = ""
        _Kuerzel = ""
        _BirdBase = ""
        _Flag_Visible = False
    End Sub

#End Region

End Class
