' Describes one user-defined detail field and supplies the choice list for it. An instance built
' from a field id loads name, description, category, data type, decimal count and seven category
' flags from tblUserFields. An instance built from a bare field name gets fixed defaults without a
' query. RefListDataset builds the choice list on first use, from either the distinct values
' stored in tblDetails or the visible entries of tblUserRefList depending on data type, and caches
' it until ClearData disposes it. All queries use the application's connection and transaction.
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components.DataType
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Locale
Imports Enums = NORNERIO.Standard.BaseClasses.Enums

''' <summary>
''' Anwenderdefinierte Feld
''' </summary>
''' <remarks></remarks>
Public Class clsDetailField

#Region "Private Variablen"
    ''' <summary>
    ''' Field id; 0 means the field is known only by name and has no table row.
    ''' </summary>
    Private _ID_UF As Integer
    Private _ID_DT As Integer = 1
    Private _UserField As String = ""
    Private _Beschreibung As String = ""
    ''' <summary>
    ''' Eight elements, index 0 to 7; only 1 to 7 are ever set, matching the columns Flag_1 to
    ''' Flag_7.
    ''' </summary>
    Private _Flags() As Boolean = New Boolean(7) {}
    Private _Kategorie As String = ""
    ''' <summary>
    ''' Cached choice list, built on first use by RefListDataset and disposed by ClearData.
    ''' </summary>
    Private _RefListDataset As DataSet = Nothing
    Private _Decimals As Integer = 0
#End Region

#Region "Eigenschaften"

    Public Property Application As clsApplication

    ''' <summary>
    ''' Returns Nothing when there is no connection, no field id, a data type other than 1 or 11, or
    ''' an unlisted DBMS. Because the result is cached, AddEmptyItem only takes effect on the call
    ''' that builds it; later calls return the same dataset either way.
    ''' </summary>
    ReadOnly Property RefListDataset(Optional AddEmptyItem As Boolean = True) As DataSet
        Get
            Dim sSQL As String = ""
            If Application.Database.OLEDBConnection Is Nothing Then Return Nothing
            If _ID_UF = 0 AndAlso _UserField.Trim = "" Then Return Nothing
            If _RefListDataset Is Nothing Then
                If _ID_UF > 0 Then
                    ' Data type 1 lists each distinct value already stored for this field, using
                    ' the value as both ID and Wert; data type 11 lists the visible entries of the
                    ' user reference list with their numeric id.
                    Select Case ID_DT
                        Case 1
                            ' The queries for the different systems differ only in how the column
                            ' aliases are quoted.
                            Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                                Case Enums.eDBMS.eAccess
                                    sSQL = "SELECT DISTINCT(Wert) AS [ID],(Wert) AS [Wert] FROM tblDetails WHERE ID_UF=" & _ID_UF & " ORDER BY Wert"
                                Case Enums.eDBMS.eMySQL
                                    sSQL = "SELECT DISTINCT(Wert) AS 'ID',(Wert) AS 'Wert' FROM tblDetails WHERE ID_UF=" & _ID_UF & " ORDER BY Wert"
                                Case Enums.eDBMS.eOracle
                                    sSQL = "SELECT DISTINCT(Wert) AS ""ID"",(Wert) AS ""Wert"" FROM tblDetails WHERE ID_UF=" & _ID_UF & " ORDER BY Wert"
                                Case Enums.eDBMS.eSQLServerCompact
                                    sSQL = "SELECT DISTINCT(Wert) AS ""ID"",(Wert) AS ""Wert"" FROM tblDetails WHERE ID_UF=" & _ID_UF & " ORDER BY Wert"
                            End Select
                        Case 11
                            Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                                Case Enums.eDBMS.eAccess
                                    sSQL = "SELECT ID_URef AS [ID],ItemValue AS [Wert] FROM tblUserRefList WHERE ID_UF=" & _ID_UF & " AND Flag_Visible=1 ORDER BY ItemValue"
                                Case Enums.eDBMS.eMySQL
                                    sSQL = "SELECT ID_URef AS 'ID',ItemValue AS 'Wert' FROM tblUserRefList WHERE ID_UF=" & _ID_UF & " AND Flag_Visible=1 ORDER BY ItemValue"
                                Case Enums.eDBMS.eOracle
                                    sSQL = "SELECT ID_URef AS ""ID"",ItemValue AS ""Wert"" FROM tblUserRefList WHERE ID_UF=" & _ID_UF & " AND Flag_Visible=1 ORDER BY ItemValue"
                                Case Enums.eDBMS.eSQLServerCompact
                                    sSQL = "SELECT ID_URef AS ""ID"",ItemValue AS ""Wert"" FROM tblUserRefList WHERE ID_UF=" & _ID_UF & " AND Flag_Visible=1 ORDER BY ItemValue"
                            End Select
                    End Select
                End If
                If sSQL.Trim <> "" Then
                    If _RefListDataset IsNot Nothing Then
                        _RefListDataset.Dispose()
                        _RefListDataset = Nothing
                    End If
                    _RefListDataset = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction)
                    If AddEmptyItem Then
                        Dim row As DataRow = _RefListDataset.Tables(0).NewRow()
                        With row
                            ' The placeholder ID matches the column type, so the row can be added
                            ' without a type error: 0 for Int32 or Int64, the empty GUID as text
                            ' for Guid, and an empty string otherwise.
                            Select Case _RefListDataset.Tables(0).Columns("ID").DataType.FullName.Trim.ToLower
                                Case "System.Int32".Trim.ToLower, "System.Int64".Trim.ToLower
                                    .Item("ID") = 0
                                Case "System.GUID".Trim.ToLower
                                    .Item("ID") = System.Guid.Empty.ToString
                                Case Else
                                    .Item("ID") = ""
                            End Select
                            .Item("Wert") = "- keine Auswahl -"
                        End With
                        ' Inserting at position 0 puts the "- keine Auswahl -" entry ahead of the
                        ' sorted values.
                        _RefListDataset.Tables(0).Rows.InsertAt(row, 0)
                    End If
                    Return _RefListDataset
                End If
            End If
            Return _RefListDataset
        End Get
    End Property
    ''' <summary>
    ''' ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ID_UF As Integer
        Get
            Return _ID_UF
        End Get
    End Property

    ''' <summary>
    ''' Anwenderfeld
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property UserField As String
        Get
            Return _UserField
        End Get
    End Property
    ''' <summary>
    ''' Beschreibung des Anwenderfelds
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property Beschreibung As String
        Get
            Return _Beschreibung
        End Get
    End Property
    ''' <summary>
    ''' Datentyp des Anwenderfelds
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ID_DT As Integer
        Get
            Return _ID_DT
        End Get
    End Property
    ''' <summary>
    ''' Kategorie des Anwenderfelds
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property Kategorie As String
        Get
            Return _Kategorie
        End Get
    End Property
    ReadOnly Property Decimals As Integer
        Get
            Return _Decimals
        End Get
    End Property

#Region "Flags"
    ''' <summary>
    ''' Flag des Anwenderfelds für die Kategorie 1 bis 7
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property Flag(ID_Kategorie As Integer) As Boolean
        Get
            ' Valid for indexes 0 to 7; index 0 is always False and a higher index throws.
            Return _Flags(ID_Kategorie)
        End Get
    End Property
#End Region

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' Leaves all data cleared, with ID_DT 0 and neither a field id nor a name.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        Try
            Me.Application = Application
            ClearData()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub New(Application As clsApplication, ID_UF As Integer)
        Me.Application = Application
        ' Clearing the name lets ReadFromDatabase fill it from the table row; if no row matches,
        ' it stays empty.
        _ID_UF = ID_UF
        _UserField = ""
        ReadFromDatabase()
    End Sub

    Public Sub New(Application As clsApplication, UserField As String)
        Me.Application = Application
        _ID_UF = 0
        ' With id 0, ReadFromDatabase treats the name as a free field and fills in defaults
        ' without querying.
        _UserField = UserField.Trim
        ReadFromDatabase()
    End Sub

#End Region

#Region "Private Funktionen"

    Private Sub ReadFromDatabase()
        ClearData()
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' A field known only by name gets data type 1, is visible in all seven categories, is
        ' described by its own name and has no decimals.
        If _ID_UF = 0 Then
            _ID_DT = 1
            For i As Integer = 1 To 7
                _Flags(i) = True
            Next
            _Beschreibung = _UserField
            _Decimals = 0
        Else
            Dim dsTemp As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblUserFields WHERE ID_UF=" & _ID_UF, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction)
            ClearData()
            ' Values are taken only from a single matching row; otherwise they stay as cleared,
            ' with ID_DT 0 and all flags False.
            If dsTemp.Tables(0).Rows.Count = 1 Then
                ' The stored name gets " (VD)" appended, so a stored name Farbe becomes "Farbe
                ' (VD)".
                _UserField = NZ(dsTemp.Tables(0).Rows(0).Item("UserField"), "").ToString() & " (VD)"
                _Beschreibung = NZ(dsTemp.Tables(0).Rows(0).Item("Description"), "").ToString()
                _Kategorie = NZ(dsTemp.Tables(0).Rows(0).Item("Kategorie"), "").ToString()
                _ID_DT = CInt(NZ(dsTemp.Tables(0).Rows(0).Item("ID_DT"), 0))
                _Decimals = CInt(NZ(dsTemp.Tables(0).Rows(0).Item("CountDecimal"), 0))
                For i As Integer = 1 To 7
                    ' Reads Flag_1 to Flag_7 into the same indexes; NULL counts as False.
                    _Flags(i) = CBool(NZ(dsTemp.Tables(0).Rows(0).Item("Flag_" & CStr(i)), False))
                Next
            End If
            If dsTemp IsNot Nothing Then
                dsTemp.Dispose()
            End If
            dsTemp = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Resets everything loaded except the id and name, which identify the field, and disposes the
    ''' cached choice list so the next RefListDataset call queries again.
    ''' </summary>
    Private Sub ClearData()
        _Beschreibung = ""
        For i As Integer = 1 To 7
            _Flags(i) = False
        Next
        _Kategorie = ""
        _ID_DT = 0
        _Decimals = 0
        If _RefListDataset IsNot Nothing Then
            _RefListDataset.Dispose()
            _RefListDataset = Nothing
        End If
    End Sub

#End Region

End Class
