' Loads the detail rows stored for one location GUID into a cached DataSet, serves them by row
' index, by ID_Zusatzinfo or by Kriterium, and writes changes through clsOrtsDetail objects. The
' query joins tblGeometrieDetails to its info and reference tables and runs lazily on the first
' Dataset access. Setting Application, GUID_Ort or a changed OnlyVisible discards the cache
' through ReloadData, and so does each Add or Delete that changes a row, so the next read queries
' again. VisibleFields keeps a chosen set of field IDs as a pipe-separated registry setting and
' filters it against the IDs that GetVisibleFieldsDB reads from the info table.
Option Explicit On

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.Data
Imports System.Text

Public Class clsOrtsDetails

    Private Const cRegistryName As String = "BaseClasses.clsOrtsDetails"

    ''' <summary>
    ''' The getter keeps stored entries that are numeric, nonzero and in the database list, in
    ''' stored order, without removing repeats. For example "5|x|0|7" with database IDs {5, 9}
    ''' yields {5}. When the setting is blank, the full database list is returned. Any exception
    ''' yields an empty list.
    ''' </summary>
    Public Property VisibleFields() As List(Of Integer)
        Get
            Dim strList As String
            Dim Entries As String()
            Dim iList As New List(Of Integer)
            Dim DB_List As New List(Of Integer)

            Try
                strList = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "VisibleFields", "")
                DB_List = GetVisibleFieldsDB()

                ' A blank setting means no choice has been saved, so every field from the database
                ' counts as visible.
                If strList.Trim = "" Then
                    VisibleFields = DB_List
                    Exit Property
                End If

                Entries = strList.Split("|"c)

                For Each Entry As String In Entries
                    If Entry.Trim = "" Then Continue For
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Entry) Then Continue For
                    If CInt(Entry) = 0 Then Continue For
                    If Not DB_List.Contains(CInt(Entry)) Then Continue For

                    iList.Add(CInt(Entry))
                Next

                VisibleFields = iList
            Catch ex As Exception
                VisibleFields = New List(Of Integer)
            End Try
        End Get

        Set(value As List(Of Integer))
            Try
                ' A Nothing value is ignored and leaves the saved setting unchanged. Errors while
                ' saving are swallowed.
                If value Is Nothing Then Exit Property
                Dim strList As New System.Text.StringBuilder

                For Each ID As Integer In value
                    If strList.Length > 0 Then
                        strList.Append("|")
                    End If
                    strList.Append(ID)
                Next

                ' An empty list is stored as "0" rather than blank. The getter skips zero, so an
                ' empty choice reads back as an empty list instead of falling back to all database
                ' fields. For example, {3, 8} is stored as "3|8".
                If strList.Length = 0 Then
                    strList.Append("0")
                End If

                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "VisibleFields", strList.ToString)
            Catch ex As Exception

            End Try
        End Set
    End Property

#Region "Declarations"
    Private _App As clsApplication
    ''' <summary>
    ''' Nothing means the rows have not been loaded yet. The Dataset property fills it on demand.
    ''' </summary>
    Private _Dataset As DataSet = Nothing
    Private _GUID_Ort As String = ""
    ''' <summary>
    ''' When True, FillDataset keeps only rows whose info entry has Flag_Visible=1.
    ''' </summary>
    Private _OnlyVisible As Boolean = True
#End Region

#Region "Properties"
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ReloadData()
        End Set
    End Property

    Public Property OnlyVisible As Boolean
        Get
            Return _OnlyVisible
        End Get
        Set(value As Boolean)
            ' Returning early here avoids throwing away a loaded cache when the value has not
            ' changed.
            If _OnlyVisible = value Then Exit Property
            _OnlyVisible = value

            ReloadData()
        End Set
    End Property

    Public Property GUID_Ort As String
        Get
            Return FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            _GUID_Ort = FormatGUID_Std(value.Trim)
            ReloadData()
        End Set
    End Property

    ''' <summary>
    ''' Returns the number of datasets in OrtsDetails.
    ''' </summary>
    ''' <returns>Number of OrtsDetails.</returns>
    Public ReadOnly Property Count As Integer
        Get
            ' Reading Dataset may run the query first, so Count can hit the database.
            Return Dataset.Tables(0).Rows.Count
        End Get
    End Property

    ''' <summary>
    ''' Scans the rows in order and builds a new clsOrtsDetail from the first row whose
    ''' ID_Zusatzinfo matches. Zero or an unknown ID returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property ItemFromIDZusatzinfo(ByVal ID_Zusatzinfo As Integer) As clsOrtsDetail
        Get
            Dim oRow As DataRow

            If ID_Zusatzinfo = 0 Then Return Nothing

            For Each oRow In Dataset.Tables(0).Rows
                If oRow("ID_Zusatzinfo") = ID_Zusatzinfo Then
                    ItemFromIDZusatzinfo = New clsOrtsDetail(_App)
                    ItemFromIDZusatzinfo.SetDataFromDataRow(oRow)
                    Exit Property
                End If
            Next

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns one clsOrtsDetail object, initialized with the values 
    ''' at the point Index  in the array.
    ''' </summary>
    ''' <param name="Index">Index into the array</param>
    Public ReadOnly Property Item(ByVal Index As Integer) As clsOrtsDetail
        Get
            Dim i As Integer = 0
            Dim oRow As DataRow

            ' An index outside 0 to Count-1 returns Nothing. Otherwise the loop counts rows until
            ' it reaches the index.
            If Not (Index >= 0 AndAlso Index < Count) Then Return Nothing

            For Each oRow In Dataset.Tables(0).Rows
                If i = Index Then
                    Item = New clsOrtsDetail(_App)
                    Item.SetDataFromDataRow(oRow)
                    Exit Property
                End If
                i += 1
            Next

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The match trims both sides, ignores case and treats a null Kriterium as empty. Only the
    ''' first matching row is returned.
    ''' </summary>
    Public ReadOnly Property Item(ByVal Kriterium As String) As clsOrtsDetail
        Get
            Dim oRow As DataRow

            If Kriterium.Trim = "" Then Return Nothing

            For Each oRow In Dataset.Tables(0).Rows
                If clsGlobalFunctions.NZ(oRow("Kriterium"), "").ToString.Trim.Equals(Kriterium.Trim, StringComparison.OrdinalIgnoreCase) Then
                    Item = New clsOrtsDetail(_App)
                    Item.SetDataFromDataRow(oRow)
                    Exit Property
                End If
            Next

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Dataset() As DataSet
        Get
            ' FillDataset leaves _Dataset as Nothing when there is no connection, so callers of
            ' this property must handle Nothing.
            If _Dataset Is Nothing Then FillDataset()
            If _Dataset Is Nothing Then Return Nothing
            Return _Dataset
        End Get
    End Property

    Public ReadOnly Property Item_Kriterium(ByVal Index As Integer) As String
        Get

            ' Each Item_ accessor follows the same rule: an index out of range gives an empty
            ' string, 0 or False, and a null column is mapped through NZ to that same default.
            If Not (Index >= 0 AndAlso Index < Count) Then Return ""
            Item_Kriterium = NZ(Dataset.Tables(0).Rows(Index).Item("Kriterium"), "").ToString
        End Get
    End Property

    Public ReadOnly Property Item_Wert(ByVal Index As Integer) As String
        Get

            If Not (Index >= 0 AndAlso Index < Count) Then Return ""
            Item_Wert = NZ(Dataset.Tables(0).Rows(Index).Item("Wert"), "").ToString
        End Get
    End Property

    Public ReadOnly Property Item_Wert_Referenz(ByVal Index As Integer) As String
        Get

            If Not (Index >= 0 AndAlso Index < Count) Then Return ""
            Item_Wert_Referenz = NZ(Dataset.Tables(0).Rows(Index).Item("Wert_Referenz"), "").ToString
        End Get
    End Property

    Public ReadOnly Property Item_ID_Datentyp(ByVal Index As Integer) As Integer
        Get

            If Not (Index >= 0 AndAlso Index < Count) Then Return 0
            Item_ID_Datentyp = CInt(NZ(Dataset.Tables(0).Rows(Index).Item("ID_Datentyp"), 0))
        End Get
    End Property

    Public ReadOnly Property Item_ID_Referenz(ByVal Index As Integer) As Integer
        Get

            If Not (Index >= 0 AndAlso Index < Count) Then Return 0
            Item_ID_Referenz = CInt(NZ(Dataset.Tables(0).Rows(Index).Item("ID_Referenz"), 0))
        End Get
    End Property

    Public ReadOnly Property Item_ID_Zusatzinfo(ByVal Index As Integer) As Integer
        Get

            If Not (Index >= 0 AndAlso Index < Count) Then Return 0
            Item_ID_Zusatzinfo = CInt(NZ(Dataset.Tables(0).Rows(Index).Item("ID_Zusatzinfo"), 0))
        End Get
    End Property

    Public ReadOnly Property Item_Wert_Text(ByVal Index As Integer) As String
        Get
            If Not (Index >= 0 AndAlso Index < Count) Then Return ""
            ' Reference text, when present, takes priority. Otherwise the data type, raw value and
            ' reference ID are passed to GetOrtsDetailWertText to produce the display text.
            If Item_Wert_Referenz(Index).Trim <> "" Then Return Item_Wert_Referenz(Index)

            Return _App.NetObjects.Functions.GetOrtsDetailWertText(_App, Item_ID_Datentyp(Index), Item_Wert(Index), Item_ID_Referenz(Index))
        End Get
    End Property

    Public ReadOnly Property Item_Kategorie(ByVal Index As Integer) As String
        Get

            If Not (Index >= 0 AndAlso Index < Count) Then Return ""
            Item_Kategorie = NZ(Dataset.Tables(0).Rows(Index).Item("Kategorie"), "").ToString
        End Get
    End Property

    Public ReadOnly Property Item_Kriterium_Info(ByVal Index As Integer) As String
        Get

            If Not (Index >= 0 AndAlso Index < Count) Then Return ""
            Item_Kriterium_Info = NZ(Dataset.Tables(0).Rows(Index).Item("Kriterium_Info"), "").ToString
        End Get
    End Property

    Public ReadOnly Property Item_IsVisible(ByVal Index As Integer) As Boolean
        Get
            If Not (Index >= 0 AndAlso Index < Count) Then Return False
            ' A null Flag_Visible becomes 0 and therefore reads as False.
            Item_IsVisible = CBool(NZ(Dataset.Tables(0).Rows(Index).Item("Flag_Visible"), 0))
        End Get
    End Property
#End Region

#Region "public functions"
    ''' <summary>
    ''' Neither constructor queries the database. Loading waits for the first use of Dataset.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        _GUID_Ort = ""
        _Dataset = Nothing
    End Sub

    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Ort As String)
        _App = Application
        _GUID_Ort = FormatGUID_Std(GUID_Ort)
        _Dataset = Nothing
    End Sub

    ''' <summary>
    ''' Only disposes and clears the cache. The data is loaded again lazily on the next Dataset
    ''' access.
    ''' </summary>
    Public Sub ReloadData()
        _Dataset?.Dispose()
        _Dataset = Nothing
    End Sub

    ''' <summary>
    ''' Dispose releases only the cached DataSet. It does nothing else.
    ''' </summary>
    Public Sub Dispose()
        ReloadData()
    End Sub

    ''' <summary>
    ''' Adds, updates or deletes the detail for ID_Zusatzinfo. A positive ID_Referenz takes
    ''' precedence over Wert. The function returns True only when a row was deleted or stored.
    ''' </summary>
    Public Function Add(ByVal ID_Zusatzinfo As Integer, Optional ByVal Wert As String = "", Optional ByVal ID_Referenz As Integer = 0) As Boolean
        Dim Demand As clsOrtsDetail = ItemFromIDZusatzinfo(ID_Zusatzinfo)

        ' A blank Wert together with no reference means "remove". It returns True only if an
        ' existing detail was deleted.
        If Wert.Trim = "" AndAlso ID_Referenz = 0 Then
            If Not Demand Is Nothing Then
                Demand.Delete()
                ReloadData()
                Return True
            End If

            Return False
        End If

        ' An unchanged value is not stored again. For example, if the existing detail has
        ' ID_Referenz 4, Add(id, "", 4) returns False. Wert is compared after trimming on both
        ' sides.
        If Not Demand Is Nothing Then
            If ID_Referenz > 0 Then
                If Demand.ID_Referenz = ID_Referenz Then Return False
            Else
                If Demand.Wert.Trim = Wert.Trim Then Return False
            End If
        End If

        If Demand Is Nothing Then
            ' A new detail is bound to the raw _GUID_Ort field, which the setter and the second
            ' constructor have already passed through FormatGUID_Std.
            Demand = New clsOrtsDetail(_App, _GUID_Ort, ID_Zusatzinfo)
        End If

        If ID_Referenz > 0 Then
            Demand.ID_Referenz = ID_Referenz
        Else
            Demand.Wert = Wert
        End If

        ' If CanStore rejects the detail, nothing is written and the cache is kept.
        If Not Demand.CanStore Then Return False

        If Demand.Store(True) Then
            ' The cache is discarded only after a successful store, so later reads see the new
            ' row.
            ReloadData()
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Does nothing for ID 0, for an ID with no loaded row, or when GUID_Empty reports the detail's
    ''' GUID_Detail as empty.
    ''' </summary>
    Public Sub Delete(ByVal ID_Zusatzinfo As Integer)
        Dim Demand As clsOrtsDetail

        If ID_Zusatzinfo = 0 Then Exit Sub
        Demand = ItemFromIDZusatzinfo(ID_Zusatzinfo)

        If Demand Is Nothing Then Exit Sub

        If GUID_Empty(Demand.GUID_Detail) Then Exit Sub
        Demand.Delete()
        ReloadData()
    End Sub

    ''' <summary>
    ''' Appends to the caller's list the ID_Zusatzinfo of each loaded row that the database marks
    ''' visible and that is not already in the list. Because added IDs become part of oFields, each
    ''' ID is appended at most once.
    ''' </summary>
    Public Sub AddDatasetFieldsToLists(ByRef oFields As List(Of Integer))
        Dim ID_Zusatzinfo As Integer
        Dim DB_List As New List(Of Integer)

        DB_List = GetVisibleFieldsDB()

        For Each oRow As DataRow In Dataset.Tables(0).Rows
            ID_Zusatzinfo = CInt(NZ(oRow("ID_Zusatzinfo"), 0))

            If oFields.Contains(ID_Zusatzinfo) Then Continue For
            If Not DB_List.Contains(ID_Zusatzinfo) Then Continue For

            oFields.Add(ID_Zusatzinfo)
        Next
    End Sub

    ''' <summary>
    ''' Filters the cached table with DataTable.Select and reads the first match. It returns 0 when
    ''' nothing is loaded or no row matches.
    ''' </summary>
    Public Function GetIDReferenz(ByVal ID_Zusatzinfo As Integer) As Integer
        If Dataset Is Nothing Then Return 0

        Dim rows() As DataRow
        rows = Dataset.Tables(0).Select("ID_Zusatzinfo=" & ID_Zusatzinfo)

        If rows.Length = 0 Then Return 0
        Return CInt(NZ(rows(0).Item("ID_Referenz"), 0))

    End Function

    Public Function GetWert(ByVal ID_Zusatzinfo As Integer) As String
        If Dataset Is Nothing Then Return ""

        Dim rows() As DataRow
        rows = Dataset.Tables(0).Select("ID_Zusatzinfo=" & ID_Zusatzinfo)

        If rows.Length = 0 Then Return ""
        Return NZ(rows(0).Item("Wert"), "").ToString

    End Function

    ''' <summary>
    ''' Reference text is preferred over the raw Wert. For data type 2, the chosen text is then
    ''' mapped.
    ''' </summary>
    Public Function GetWertText(ByVal ID_Zusatzinfo As Integer) As String
        If Dataset Is Nothing Then Return ""

        Dim rows() As DataRow
        Dim Wert As String
        rows = Dataset.Tables(0).Select("ID_Zusatzinfo=" & ID_Zusatzinfo)

        If rows.Length = 0 Then Return ""
        If NZ(rows(0).Item("Wert_Referenz"), "").ToString.Trim <> "" Then
            Wert = NZ(rows(0).Item("Wert_Referenz"), "").ToString
        Else
            Wert = CStr(NZ(rows(0).Item("Wert"), ""))
        End If

        ' The comparison is exact with no trimming. "1" becomes "Ja", "2" becomes "Nein", and
        ' anything else, such as "0" or " 1", becomes an empty string.
        If CInt(NZ(rows(0).Item("ID_Datentyp"), 0)) = 2 Then
            Select Case Wert
                Case "1"
                    Wert = "Ja"
                Case "2"
                    Wert = "Nein"
                Case Else
                    Wert = ""
            End Select
        End If

        Return Wert
    End Function

    ''' <summary>
    ''' Returns Nothing when there is no connection, but an empty list when the query returns no
    ''' rows. The query runs inside the application's current transaction.
    ''' </summary>
    Public Function GetVisibleFieldsDB() As List(Of Integer)
        Dim SQLCode As New StringBuilder
        Dim Dataset As DataSet
        Dim returnList As New List(Of Integer)

        If _App.Database.OLEDBConnection Is Nothing Then Return Nothing

        SQLCode.Append("SELECT ID_Zusatzinfo AS ID_Zusatzinfo ")
        SQLCode.Append("FROM tblGeometrieZusatzinfo ")
        ' Only IDs flagged visible and not flagged hidden are returned. Data type 99 is excluded.
        SQLCode.Append("WHERE Flag_Visible=1 AND NOT ID_Datentyp IN (99) AND NOT Flag_Hidden=1")

        Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCode.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        If Not Dataset Is Nothing Then
            For Each oRow As DataRow In Dataset.Tables(0).Rows
                returnList.Add(CInt(NZ(oRow("ID_Zusatzinfo"), 0)))
            Next
            ' The IDs are copied into returnList before the DataSet is disposed, so the list stays
            ' usable afterwards.
            Dataset.Dispose()
        End If

        Return returnList
    End Function

    ''' <summary>
    ''' Builds and runs the joined query that fills _Dataset. When there is no connection, the
    ''' method exits and _Dataset stays Nothing.
    ''' </summary>
    Private Sub FillDataset()
        Dim ans_left As String = ""
        Dim ans_right As String = ""
        Dim SQLCode As New StringBuilder
        Dim strFilterSQL As String

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        ' For SQL Server, the first join is wrapped in parentheses. For other DBMS values, both
        ' strings stay empty.
        Select Case _App.Database.DBMS
            Case eDBMS.eSQLServer
                ans_left = "("
                ans_right = ")"
        End Select

        ' A blank GUID does not load every row. It filters on the empty Guid instead. strFilterSQL
        ' is non-empty on every branch, so a WHERE clause is always appended.
        If _GUID_Ort.Trim = "" Then
            If _OnlyVisible Then
                strFilterSQL = "tblGeometrieDetails.GUID_Ort=" & FormatGUID(System.Guid.Empty.ToString, _App.Database.OLEDBConnection, ",", True) & " AND tblGeometrieZusatzinfo.Flag_Visible=1"
            Else
                strFilterSQL = "tblGeometrieDetails.GUID_Ort=" & FormatGUID(System.Guid.Empty.ToString, _App.Database.OLEDBConnection, ",", True)
            End If
        Else
            If _OnlyVisible Then
                ' With OnlyVisible, the condition on tblGeometrieZusatzinfo also drops detail rows
                ' whose info row is missing, because the left join leaves Flag_Visible null.
                strFilterSQL = "tblGeometrieDetails.GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND tblGeometrieZusatzinfo.Flag_Visible=1"
            Else
                strFilterSQL = "tblGeometrieDetails.GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True)
            End If
        End If

        'detaillierte Informationen 
        SQLCode.Append("SELECT tblGeometrieDetails.GUID_Detail AS GUID_Detail,tblGeometrieDetails.GUID_Ort AS GUID_Ort,tblGeometrieDetails.Wert AS Wert,tblGeometrieZusatzinfo.Kategorie AS Kategorie,")
        SQLCode.Append("tblGeometrieDetails.ID_Zusatzinfo AS ID_Zusatzinfo,tblGeometrieDetails.ID_Referenz AS ID_Referenz,")
        SQLCode.Append("tblGeometrieZusatzinfo.Kriterium AS Kriterium,tblGeometrieZusatzinfo.Kriterium_Info AS Kriterium_Info,tblGeometrieReferenzen.Referenz AS Referenz,tblGeometrieReferenzen.Wert AS Wert_Referenz,")
        SQLCode.Append("tblGeometrieZusatzinfo.Flag_Visible AS Flag_Visible,tblGeometrieZusatzinfo.ID_Datentyp AS ID_Datentyp ")
        SQLCode.Append("FROM " & ans_left & "tblGeometrieDetails ")
        SQLCode.Append("LEFT OUTER JOIN tblGeometrieZusatzinfo ON tblGeometrieDetails.ID_Zusatzinfo = tblGeometrieZusatzinfo.ID_Zusatzinfo ")
        ' The reference row must match on both ID_Referenz and ID_Zusatzinfo. Otherwise the same
        ' reference ID under another info entry would supply the wrong Wert_Referenz.
        SQLCode.Append(ans_right & "LEFT OUTER JOIN tblGeometrieReferenzen ON tblGeometrieDetails.ID_Referenz = tblGeometrieReferenzen.ID_Referenz AND tblGeometrieDetails.ID_Zusatzinfo = tblGeometrieReferenzen.ID_Zusatzinfo ")

        If strFilterSQL <> "" Then
            SQLCode.Append(" WHERE " & strFilterSQL)
        End If

        ReplaceAsStatements(SQLCode, _App.Database.OLEDBConnection)

        Select Case _App.Database.DBMS
            Case eDBMS.eSQLServer
                ' Every LEFT OUTER JOIN in the built statement is shortened to LEFT JOIN for SQL
                ' Server, after the AS replacement has run.
                SQLCode.Replace("LEFT OUTER JOIN", "LEFT JOIN")
        End Select

        ' The result may be Nothing, and the Dataset property then returns Nothing as well.
        _Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCode.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    End Sub
#End Region
End Class
