' Reads and fills species data (tblArten and its detail tables) for the reference editor. It has a
' batch job that looks up EU-Nomen GUIDs through clsREST_EUNomen and writes them back, plus
' lookups of detail types, reference values, phenogram and region types, stored detail values, ID
' mappings and the species search list. Most lookups load a whole table once into the shared
' _DataSets_Art dictionary, keyed by eArtenTables, and then filter the cached rows in memory with
' DataTable.Select. Several methods read the editor's current species in _ID_Art or its category
' in Arten_ArtenNode.ID_Kategorie. Stored detail values are turned into display text according to
' their ID_ValueTyp.
Imports System.Data.SqlClient
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsDataBase
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor
Imports NetTopologySuite.IO

Partial Public Class clsReferenzEditor

#Region "Methods"
    ''' <summary>
    ''' Asks for a WHERE clause, reads at most 1000 species, asks the EU-Nomen service about each
    ''' one and writes the result into tblArten.EUNomen. Returns True when the dialog is dismissed
    ''' or no row matches. Returns False when the query fails or the user confirms a cancel; updates
    ''' written before a cancel stay in the database.
    ''' </summary>
    Public Function AddEUNomen() As Boolean
        Dim vStr As String
        Dim vDataSet As DataSet
        Dim vArt_Wissenschaftlich As String = ""
        Dim vArt_Deutsch As String = ""
        Dim vSynonyme As String = ""
        Dim vSynonymeList() As String
        Dim vID_Art As Integer = 0
        Dim mProgress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
        Dim mREST_EUNomen As New clsREST_EUNomen(Me.Application)
        Dim vStr_EUNomen As String = ""

        Dim vfrmInput As NORNERIO.Standard.Components.Forms.frmInputExt = Nothing
        Dim vLastWhereClause As String = ""

        ' The last clause used is read from the registry, with a default for the first run.
        vLastWhereClause = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, clsReferenzEditor.cRegistryName, "LastWhereClauseEUNomen", "tblArten.EUNomen IS NULL AND ID_Kategorie=1")

        vfrmInput = New NORNERIO.Standard.Components.Forms.frmInputExt(Me.Application.Version.AppTitle, Me.Application.Version.AppTitle, vLastWhereClause)
        With vfrmInput
            .Height = 250
            .IsShowHeader = True
            .HeaderText = "Datensätze einschränken"
        End With
        ' Dismissing the dialog counts as success: nothing is queried or written.
        If vfrmInput.ShowDialog <> DialogResult.OK Then Return True
        vLastWhereClause = vfrmInput.Value
        ' A blank clause selects without any filter and is not saved, so the next run again offers
        ' the last non-blank clause, or the default.
        If vLastWhereClause.Trim = "" Then
            ' The row limit of 1000 is written per database system: ROWNUM < 1001 for Oracle,
            ' LIMIT 1000 for SQLite, MySQL and PostgreSQL, and TOP (1000) for all others. The LEFT
            ' OUTER JOIN keeps species without a memo row; their Synonyme arrive as Null.
            Select Case Me.Application.NetObjects.Access.DBMS(Me.DataBase.Connection)
                Case Enums.eDBMS.eOracle
                    vStr = "SELECT tblArten.ID_Art, tblArten.Art_Wissenschaftlich, tblArten.Art_Deutsch, tblArtenMemos.Synonyme " &
                                "FROM tblArten LEFT OUTER JOIN " &
                                "tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art " &
                                "WHERE ROWNUM < 1001 " &
                                "ORDER BY tblArten.ID_Art"
                Case Enums.eDBMS.eSQLite, Enums.eDBMS.eMySQL, Enums.eDBMS.ePostGreSQL
                    vStr = "SELECT tblArten.ID_Art, tblArten.Art_Wissenschaftlich, tblArten.Art_Deutsch, tblArtenMemos.Synonyme " &
                           "FROM tblArten LEFT OUTER JOIN " &
                           "tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art " &
                           "ORDER BY tblArten.ID_Art LIMIT 1000"
                Case Else
                    vStr = "SELECT TOP (1000) tblArten.ID_Art, tblArten.Art_Wissenschaftlich, tblArten.Art_Deutsch, tblArtenMemos.Synonyme " &
                           "FROM tblArten LEFT OUTER JOIN " &
                           "tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art " &
                           "ORDER BY tblArten.ID_Art"
            End Select
        Else
            ' Only a non-blank clause is saved, and it is saved before the query runs, so a clause
            ' that makes the query fail is still offered next time.
            Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, clsReferenzEditor.cRegistryName, "LastWhereClauseEUNomen", vLastWhereClause)
            ' The same three limit forms as above, with the user's clause placed in the WHERE part
            ' ahead of the limit.
            Select Case Me.Application.NetObjects.Access.DBMS(Me.DataBase.Connection)
                Case Enums.eDBMS.eOracle
                    vStr = "SELECT tblArten.ID_Art, tblArten.Art_Wissenschaftlich, tblArten.Art_Deutsch, tblArtenMemos.Synonyme " &
                               "FROM tblArten LEFT OUTER JOIN " &
                               "tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art " &
                               "WHERE " & vLastWhereClause & " AND ROWNUM < 1001 " &
                               "ORDER BY tblArten.ID_Art"
                Case Enums.eDBMS.eSQLite, Enums.eDBMS.eMySQL, Enums.eDBMS.ePostGreSQL
                    vStr = "SELECT tblArten.ID_Art, tblArten.Art_Wissenschaftlich, tblArten.Art_Deutsch, tblArtenMemos.Synonyme " &
                           "FROM tblArten LEFT OUTER JOIN " &
                           "tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art " &
                           "WHERE " & vLastWhereClause & " " &
                           "ORDER BY tblArten.ID_Art LIMIT 1000"
                Case Else
                    vStr = "SELECT TOP (1000) tblArten.ID_Art, tblArten.Art_Wissenschaftlich, tblArten.Art_Deutsch, tblArtenMemos.Synonyme " &
                           "FROM tblArten LEFT OUTER JOIN " &
                           "tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art " &
                           "WHERE " & vLastWhereClause & " " &
                           "ORDER BY tblArten.ID_Art"
            End Select
        End If
        vDataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, vStr, 0, False, Nothing, True, 0)
        If vDataSet Is Nothing Then Return False
        ' An empty result returns True before any progress window is created.
        If vDataSet.Tables(0).Rows.Count = 0 Then Return True
        ' The bar advances one step per row, so MaxValue is the row count.
        mProgress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
        With mProgress
            .Title = Me.Application.Version.AppTitle
            .InfoText = "EU-Nomen werden ermittelt... Bitte warten..."
            .MinValue = 0
            .MaxValue = vDataSet.Tables(0).Rows.Count
            .Value = 0
            .Increment = 1
            .IsShowMarquee = False
            .AllowCancel = True
            .Show(Me.Application.System.MainWindow)
            Windows.Forms.Application.DoEvents()
        End With
        For Each vRow As DataRow In vDataSet.Tables(0).Rows
            ' The step and DoEvents come before the cancel check, so a click on the progress
            ' window's cancel button is processed while the loop runs.
            mProgress.PerformStep()
            Windows.Forms.Application.DoEvents()
            If mProgress.IsCancelClicked Then
                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Me.Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    If mProgress IsNot Nothing Then mProgress.CloseProgress()
                    If mProgress IsNot Nothing Then mProgress.Dispose()
                    mProgress = Nothing
                    Return False
                Else
                    ' Answering No clears the flag and carries on with the current row.
                    mProgress.IsCancelClicked = False
                End If
            End If
            vArt_Wissenschaftlich = NZ(vRow("Art_Wissenschaftlich"), "")
            vArt_Deutsch = NZ(vRow("Art_Deutsch"), "")
            vSynonyme = NZ(vRow("Synonyme"), "")
            vID_Art = NZ(vRow("ID_Art"), 0)
            ' Rows without an ID, or with all three names blank, are skipped and left unchanged.
            If vID_Art = 0 Then Continue For
            If (vArt_Wissenschaftlich.Trim & vArt_Deutsch.Trim & vSynonyme.Trim) = "" Then Continue For
            ' Lookup order is the scientific name, then the German name, then the synonyms, and
            ' the first non-blank GUID wins. For example, with no hit for either name and Synonyme
            ' "A|B|C", A is tried and then B; if B returns a GUID, C is never queried.
            vStr_EUNomen = mREST_EUNomen.GetGUID(vArt_Wissenschaftlich)
            If vStr_EUNomen.Trim = "" Then vStr_EUNomen = mREST_EUNomen.GetGUID(vArt_Deutsch)
            If vStr_EUNomen.Trim = "" And vSynonyme.Trim <> "" Then
                ' Synonyms are separated by "|", and blank entries between separators are skipped.
                ' Without a separator the whole text counts as one synonym.
                If vSynonyme.Contains("|") Then
                    vSynonymeList = vSynonyme.Split("|"c)
                    For Each vSynonym As String In vSynonymeList
                        If vSynonym.Trim = "" Then Continue For
                        vStr_EUNomen = mREST_EUNomen.GetGUID(vSynonym)
                        If vStr_EUNomen.Trim <> "" Then Exit For
                    Next
                Else
                    vStr_EUNomen = mREST_EUNomen.GetGUID(vSynonyme)
                End If
            End If
            ' The update runs even when no GUID was found, writing an empty string rather than
            ' Null. With the default clause "EUNomen IS NULL", such a species is therefore not
            ' offered again. Flag_Sync is set to 0 on every written row, and quotes in the GUID
            ' are doubled so it stays inside the literal.
            vStr = "UPDATE tblArten" & _
                    " SET EUNomen='" & vStr_EUNomen.Replace("'", "''") & "', Flag_Sync=0" & _
                    " WHERE ID_Art=" & vID_Art
            ' Each species is written as soon as it has been looked up, one statement per row.
            Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, vStr, 0, Nothing, True)
        Next
        If mProgress IsNot Nothing Then mProgress.CloseProgress()
        If mProgress IsNot Nothing Then mProgress.Dispose()
        mProgress = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Returns the reference values for one detail reference and one state as a two-column table
    ''' (ID_ArtenDetailReferenz, Referenz). The whole of tblArtenDetailReferenz is loaded once into
    ''' _DataSets_Art, and rows with Bundesland 0 are included for every state. No match gives an
    ''' empty table; a failed load gives Nothing.
    ''' </summary>
    Public Function Arten_GetDetailReferenzValuesDataTable(ByVal ID_Bundesland As Integer, ByVal ID_Referenz As Integer) As DataTable
        Dim vStr As String
        Dim vDataSet As DataSet
        Dim vRows As DataRow()
        Dim vRow As DataRow
        Dim vNewRow As DataRow
        Dim vDataTable As New DataTable

        If Not _DataSets_Art.ContainsKey(eArtenTables.ArtenDetailReferenz) Then
            vStr = "SELECT * FROM tblArtenDetailReferenz"
            vDataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, vStr, 0, False, Nothing, True, 0)
            ' The result is cached even when it is Nothing, so a failed load is not retried while
            ' the entry stays in the dictionary.
            _DataSets_Art.Add(eArtenTables.ArtenDetailReferenz, vDataSet)
        End If
        vDataSet = _DataSets_Art(eArtenTables.ArtenDetailReferenz)
        If vDataSet Is Nothing Then Return Nothing

        ' For example, ID_Referenz 12 and state 3 give the filter "ID_Referenz = 12 And
        ' (Bundesland = 0 Or Bundesland = 3)".
        vRows = vDataSet.Tables(0).Select("ID_Referenz = " & ID_Referenz & " And (Bundesland = 0 Or Bundesland = " & ID_Bundesland & ")")
        If vRows Is Nothing Then Return Nothing

        vDataTable.Columns.Add("ID_ArtenDetailReferenz", Type.GetType("System.Int32"))
        vDataTable.Columns.Add("Referenz", Type.GetType("System.String"))
        For Each vRow In vRows
            vNewRow = vDataTable.NewRow
            With vNewRow
                ' Null IDs become 0 and Null texts become "", so the new table holds no Nulls.
                .Item("ID_ArtenDetailReferenz") = NZ(vRow.Item("ID_ArtenDetailReferenz"), 0)
                .Item("Referenz") = NZ(vRow.Item("Referenz"), "")
            End With
            vDataTable.Rows.Add(vNewRow)
        Next

        Return vDataTable
    End Function

    ''' <summary>
    ''' Returns the first detail type row with the given ID_Referenz among the editable, visible
    ''' types with ID_ValueTyp &gt; 0, or Nothing if none matches.
    ''' </summary>
    Public Function Arten_GetDetailField(ByVal ID_Referenz As Integer) As DataRow
        Dim vStr As String
        Dim vDataSet As DataSet
        Dim vRows As DataRow()

        ' Arten_GetDetailFields caches under the same key with the same filter plus an ORDER BY.
        ' Whichever method runs first fills the entry, and the other reuses those rows.
        If Not _DataSets_Art.ContainsKey(eArtenTables.ArtenDetailTyp) Then
            vStr = "SELECT * FROM tblArtenDetailTyp WHERE Flag_AllowEdit = 1 And Flag_Visible = 1 And ID_ValueTyp > 0"

            vDataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, vStr, 0, False, Nothing, True, 0)
            _DataSets_Art.Add(eArtenTables.ArtenDetailTyp, vDataSet)
        End If
        vDataSet = _DataSets_Art(eArtenTables.ArtenDetailTyp)
        If vDataSet Is Nothing Then Return Nothing

        vRows = vDataSet.Tables(0).Select("ID_Referenz = " & ID_Referenz)
        If vRows.Length = 0 Then Return Nothing

        Return vRows(0)
    End Function

    ''' <summary>
    ''' Returns the editable detail types of one group that apply to the given state (or to all
    ''' states via Bundesland 0) and to the current species' category, sorted by ArtenDetailTyp.
    ''' </summary>
    Public Function Arten_GetDetailFields(ByVal ID_Bundesland As Integer, ByVal ID_ArtenDetailGruppe As Integer) As DataRow()
        Dim vStr As String
        Dim vDataSet As DataSet

        If Not _DataSets_Art.ContainsKey(eArtenTables.ArtenDetailTyp) Then
            vStr = "SELECT * FROM tblArtenDetailTyp WHERE Flag_AllowEdit=1 And Flag_Visible=1 AND ID_ValueTyp > 0 ORDER BY ArtenDetailTyp"

            vDataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, vStr, 0, False, Nothing, True, 0)
            _DataSets_Art.Add(eArtenTables.ArtenDetailTyp, vDataSet)
        End If
        vDataSet = _DataSets_Art(eArtenTables.ArtenDetailTyp)
        If vDataSet Is Nothing Then Return Nothing

        ' The category picks a flag column by its number: category 3 gives "Flag_3=1", so
        ' tblArtenDetailTyp needs a Flag_n column for every category used, or Select throws.
        ' Without a category, the filter "ID_Referenz=0" is used instead.
        If Me.Arten_ArtenNode.ID_Kategorie > 0 Then
            vStr = "ID_ArtenDetailGruppe=" & ID_ArtenDetailGruppe & " AND (Bundesland=0 OR Bundesland=" & ID_Bundesland & ") AND Flag_" & Me.Arten_ArtenNode.ID_Kategorie & "=1"
        Else
            vStr = "ID_Referenz=0"
        End If
        ' The sort is given here as well, so the order does not depend on which query filled the
        ' cache.
        Return vDataSet.Tables(0).Select(vStr, "ArtenDetailTyp ASC")
    End Function

    ''' <summary>
    ''' Passing 0 selects the phenogram types of the current category.
    ''' </summary>
    Public Function Arten_GetPhaenogrammTypen() As DataRow()
        Return Arten_GetPhaenogrammTypen(0)
    End Function

    ''' <summary>
    ''' Phenogram types come from tblArtenPhaenogrammTyp, loaded once in ID_Sort order. A non-zero
    ''' ID selects that type regardless of category. An ID of 0 selects the types whose
    ''' Flag_&lt;category&gt; is 1 (category 2 gives "Flag_2=1"); with no category, the filter is
    ''' ID_Phaenogrammtyp=0.
    ''' </summary>
    Public Function Arten_GetPhaenogrammTypen(ByVal ID_Phaenogrammtyp As Integer) As DataRow()
        Dim vStr As String
        Dim vDataSet As DataSet

        If Not _DataSets_Art.ContainsKey(eArtenTables.ArtenPhaenogrammTyp) Then
            vStr = "SELECT * FROM tblArtenPhaenogrammTyp ORDER BY ID_Sort"
            vDataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, vStr, 0, False, Nothing, True, 0)
            _DataSets_Art.Add(eArtenTables.ArtenPhaenogrammTyp, vDataSet)
        End If

        vDataSet = _DataSets_Art(eArtenTables.ArtenPhaenogrammTyp)
        If vDataSet Is Nothing Then Return Nothing

        If ID_Phaenogrammtyp <> 0 Then
            vStr = "ID_Phaenogrammtyp=" & ID_Phaenogrammtyp
        Else
            If Me.Arten_ArtenNode.ID_Kategorie > 0 Then
                vStr = "Flag_" & Me.Arten_ArtenNode.ID_Kategorie & "=1"
            Else
                vStr = "ID_Phaenogrammtyp=0"
            End If
        End If
        Return vDataSet.Tables(0).Select(vStr)
    End Function

    ''' <summary>
    ''' Region types for one state and one image type, filtered from tblArtenRegionTyp, which is
    ''' loaded once in ID_Sort order.
    ''' </summary>
    Public Function Arten_GetRegionTypen(ByVal ID_Bundesland As Enums.eBundeslaender, ByVal ID_ImageType As clsEnums.eReferenzArtImageType) As DataRow()
        Dim vStr As String
        Dim vDataSet As DataSet
        Dim vRows As DataRow()

        If Not _DataSets_Art.ContainsKey(eArtenTables.ArtenRegionTyp) Then
            vStr = "SELECT * FROM tblArtenRegionTyp ORDER BY ID_Sort"

            vDataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, vStr, 0, False, Nothing, True, 0)
            _DataSets_Art.Add(eArtenTables.ArtenRegionTyp, vDataSet)
        End If
        vDataSet = _DataSets_Art(eArtenTables.ArtenRegionTyp)
        If vDataSet Is Nothing Then Return Nothing

        vStr = "Bundesland=" & ID_Bundesland & " And ID_ImageType=" & ID_ImageType
        vRows = vDataSet.Tables(0).Select(vStr)
        Return vRows
    End Function

    ''' <summary>
    ''' Copies ID_ArtenRegionTyp and Bezeichnung of the rows from Arten_GetRegionTypen into a new
    ''' two-column table; all other columns are dropped.
    ''' </summary>
    Public Function Arten_GetRegionTypenDataTable(ByVal ID_Bundesland As Enums.eBundeslaender, ByVal ID_ImageType As clsEnums.eReferenzArtImageType) As DataTable
        Dim vDataTable As New DataTable
        Dim vRows As DataRow()
        Dim vNewRow As DataRow

        vDataTable.Columns.Add("ID_ArtenRegionTyp", Type.GetType("System.Int32"))
        vDataTable.Columns.Add("Bezeichnung", Type.GetType("System.String"))

        vRows = Me.Arten_GetRegionTypen(ID_Bundesland, ID_ImageType)
        For Each vRow As DataRow In vRows
            vNewRow = vDataTable.NewRow
            With vNewRow
                .Item("ID_ArtenRegionTyp") = vRow.Item("ID_ArtenRegionTyp")
                .Item("Bezeichnung") = vRow.Item("Bezeichnung")
            End With
            vDataTable.Rows.Add(vNewRow)
        Next
        Return vDataTable
    End Function

    ''' <summary>
    ''' Returns one stored detail value of a species as text. All of tblArtenDetails, joined with
    ''' the value type of its detail type, is loaded once for all species. The rows are then
    ''' filtered by state, species and reference, and only the first match is used. The cached rows
    ''' are not filtered by Flag_Deleted. No match gives "", and a failed load gives Nothing.
    ''' </summary>
    Public Function Arten_Detail(ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal ID_Referenz As Integer) As String
        Dim vStr As String
        Dim vDataSet As DataSet
        Dim vRows() As DataRow
        Dim vTyp As Object

        If Not _DataSets_Art.ContainsKey(eArtenTables.ArtenDetails) Then
            vStr = "SELECT tblArtenDetails.*,tblArtenDetailTyp.ID_ValueTyp" & _
                    " FROM tblArtenDetails INNER JOIN tblArtenDetailTyp ON tblArtenDetails.ID_Referenz=tblArtenDetailTyp.ID_Referenz"
            vDataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, vStr, 0, False, Nothing, True, 0)
            _DataSets_Art.Add(eArtenTables.ArtenDetails, vDataSet)
        End If
        vDataSet = _DataSets_Art(eArtenTables.ArtenDetails)
        If vDataSet Is Nothing Then Return Nothing

        vStr = "ID_Bundesland=" & ID_Bundesland & " And ID_Art=" & ID_Art & " And ID_Referenz=" & ID_Referenz
        vRows = vDataSet.Tables(0).Select(vStr)
        If vRows.Length = 0 Then Return ""

        vTyp = NZ(vRows(0).Item("ID_ValueTyp"), 0)
        ' The value column is chosen by ID_ValueTyp. Boolean gives "Ja" or "Nein" from Wert_Bit,
        ' with Null counting as "Nein". Int32 reads Wert_Long, String reads Wert_String, Text
        ' reads Wert_Memo and Referenz reads Wert_Referenz. Type 0 is read as a string, and any
        ' other type gives "".
        Select Case vTyp
            Case clsDataBase.clsDBFeldValueTyp.eValueTypen.Boolean
                If NZ(vRows(0).Item("Wert_Bit"), 0) Then Return "Ja" Else Return "Nein"
            Case clsDataBase.clsDBFeldValueTyp.eValueTypen.Int32
                Return NZ(vRows(0).Item("Wert_Long"), "")
            Case clsDataBase.clsDBFeldValueTyp.eValueTypen.String
                Return NZ(vRows(0).Item("Wert_String"), "")
            Case clsDataBase.clsDBFeldValueTyp.eValueTypen.Text
                Return NZ(vRows(0).Item("Wert_Memo"), "")
            Case clsDataBase.clsDBFeldValueTyp.eValueTypen.Referenz
                Return NZ(vRows(0).Item("Wert_Referenz"), "")
            Case 0
                Return NZ(vRows(0).Item("Wert_String"), "")
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns the ID mappings of the current species, with SubSystem overwritten by the
    ''' description of its ID_SubSystem enum value; a Null ID is treated as 0.
    ''' </summary>
    Public Function Arten_GetIDMappingTable() As DataTable
        Dim vStr As String
        Dim vDataSet As DataSet
        Dim vRow As DataRow
        ' The cache key does not include the species. The rows loaded for the _ID_Art of the first
        ' call are therefore returned to later calls for as long as the entry stays in
        ' _DataSets_Art.
        If Not _DataSets_Art.ContainsKey(eArtenTables.ArtenMapping) Then
            vStr = "SELECT ID_ArtenIDMapping as ID_ArtenIDMapping, ID_SubSystem AS ID_SubSystem, SubSystem AS SubSystem, ID_Art_SubSystem AS ID_Art_SubSystem FROM tblArtenIDMapping WHERE ID_Art=" & _ID_Art
            vDataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, vStr, 0, False, Nothing, True, 0)
            For Each vRow In vDataSet.Tables(0).Rows
                ' The text is replaced only in the cached rows; the database column is not
                ' changed.
                vRow.Item("SubSystem") = clsEnums.GetEnumDescription(CType(NZ(vRow.Item("ID_SubSystem"), 0), clsEnums.eSubSystem))
            Next

            _DataSets_Art.Add(eArtenTables.ArtenMapping, vDataSet)
        End If

        If _DataSets_Art.Item(eArtenTables.ArtenMapping) Is Nothing Then Return Nothing
        Return _DataSets_Art.Item(eArtenTables.ArtenMapping).Tables(0)
    End Function

    ''' <summary>
    ''' Builds the species search list, queried afresh on each call. IDs of 9999990 and above, and
    ''' species listed as ID_Art_Old in tblDeletedArten with Flag_Deleted=0, are left out.
    ''' IsOnlyPublicArten also drops IDs of 0 and below, and a category above 0 keeps only that
    ''' category.
    ''' </summary>
    Public Function Arten_GetDataTable_Artensuche(ByVal IsOnlyPublicArten As Boolean, ByVal ID_Kategorie As clsEnums.eKategorie) As DataTable
        Dim vSQLString As New System.Text.StringBuilder
        Dim vDataSet As DataSet

        vSQLString.Append("SELECT tblArten.ID_Art AS ID_Art, SystemCode AS SystemCode, Art_Deutsch AS Art_Deutsch, Art_Wissenschaftlich AS Art_Wissenschaftlich, ")
        vSQLString.Append("Art_Subgenus AS Art_Subgenus, Autor AS Autor, ID_Kategorie AS ID_Kategorie, ID_Gruppe AS ID_Gruppe, ")
        vSQLString.Append("ID_Untergruppe as ID_Untergruppe, wwSysCode AS wwSysCode,Art_Kuerzel AS Art_Kuerzel, SysCode AS SysCode, ")
        ' BfN_Code is returned under the column name BfNCode.
        vSQLString.Append("BfN_Code AS BfNCode, Code_EU AS Code_EU, Euring AS Euring, tblArten.ID_ArtenTyp AS ID_ArtenTyp, tblArten.ID_TaxaStatus AS ID_TaxaStatus ")
        vSQLString.Append("FROM tblArten ")
        vSQLString.Append("WHERE ")
        vSQLString.Append("tblArten.ID_Art < 9999990 AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0) ")
        If IsOnlyPublicArten Then
            vSQLString.Append("AND tblArten.ID_Art > 0 ")
        End If
        If ID_Kategorie > 0 Then
            vSQLString.Append("AND tblArten.ID_Kategorie=" & ID_Kategorie)
        End If

        vDataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, vSQLString.ToString, 0, False, Nothing, True, 0)
        ' The table is taken before the DataSet is disposed, and it is stored in
        ' _DataTable_Artensuche as well as returned.
        _DataTable_Artensuche = vDataSet.Tables(0)
        vDataSet?.Dispose()
        vDataSet = Nothing
        Return _DataTable_Artensuche
    End Function

    ''' <summary>
    ''' True if the current species has at least one row in tblArtenDetails with Flag_Deleted=0.
    ''' Rows whose Flag_Deleted is Null do not match that condition, whereas Arten_GetDetails keeps
    ''' them.
    ''' </summary>
    Public Function Arten_HasDetails() As Boolean
        If Me.Application.NetObjects.Access.DCount(Me.DataBase.Connection, "*", "tblArtenDetails", "ID_Art=" & _ID_Art & " AND Flag_Deleted=0", 0, Nothing, True) > 0 Then Return True
        Return False

    End Function

    ''' <summary>
    ''' Returns the current species' details for one group and one state, ordered by the detail
    ''' type's ID_Sort, and queried afresh on each call. Rows with a Flag_Deleted other than 0 are
    ''' left out, while Null flags are kept. The raw value columns are reduced to the single display
    ''' column Wert_Text.
    ''' </summary>
    Public Function Arten_GetDetails(ByVal ID_Bundesland As Integer, ByVal ID_ArtenDetailGruppe As Integer) As DataSet
        Dim vStr As String
        Dim vDataSet As DataSet
        Dim vTyp As Object

        ' The LEFT OUTER JOIN on Wert_Long brings in the reference text as Wert_Referenz, so a
        ' Referenz detail keeps its ID_ArtenDetailReferenz in Wert_Long. The expression '' AS
        ' Wert_Text creates the column that is filled below.
        vStr = "SELECT ID_ArtenDetails,tblArtenDetails.Flag_Visible,tblArtenDetails.ID_Referenz,Wert_String,Wert_Long,Wert_Memo,Wert_Bit,Referenz AS Wert_Referenz,ArtenDetailTyp,tblArtenDetails.Flag_Sync,tblArtenDetails.Flag_Deleted,'' AS Wert_Text,ID_ValueTyp" & _
                " FROM tblArtenDetails INNER JOIN tblArtenDetailTyp" & _
                " ON tblArtenDetails.ID_Referenz = tblArtenDetailTyp.ID_Referenz" & _
                " LEFT OUTER JOIN tblArtenDetailReferenz ON tblArtenDetails.Wert_Long = tblArtenDetailReferenz.ID_ArtenDetailReferenz" & _
                " WHERE ID_ArtenDetailGruppe = " & ID_ArtenDetailGruppe & _
                " AND tblArtenDetails.ID_Bundesland = " & ID_Bundesland & _
                " AND ID_Art = " & _ID_Art & _
                " AND (tblArtenDetails.Flag_Deleted=0 OR tblArtenDetails.Flag_Deleted IS NULL)" & _
                " ORDER BY tblArtenDetailTyp.ID_Sort"
        vDataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, vStr, 0, False, Nothing, True, 0)
        For Each vRow As DataRow In vDataSet.Tables(0).Rows
            vTyp = NZ(vRow.Item("ID_ValueTyp"), 0)
            ' Uses the same type mapping as Arten_Detail, except that type 0 and unknown types
            ' keep the empty Wert_Text. For example, Int32 with Wert_Long 5 gives "5", and Boolean
            ' with a Null Wert_Bit gives "Nein".
            Select Case vTyp
                Case clsDataBase.clsDBFeldValueTyp.eValueTypen.Boolean
                    If CBool(NZ(vRow.Item("Wert_Bit"), 0)) Then vRow.Item("Wert_Text") = "Ja" Else vRow.Item("Wert_Text") = "Nein"
                Case clsDataBase.clsDBFeldValueTyp.eValueTypen.Int32
                    vRow.Item("Wert_Text") = NZ(vRow.Item("Wert_Long"), "")
                Case clsDataBase.clsDBFeldValueTyp.eValueTypen.String
                    vRow.Item("Wert_Text") = NZ(vRow.Item("Wert_String"), "")
                Case clsDataBase.clsDBFeldValueTyp.eValueTypen.Text
                    vRow.Item("Wert_Text") = NZ(vRow.Item("Wert_Memo"), "")
                Case clsDataBase.clsDBFeldValueTyp.eValueTypen.Referenz
                    vRow.Item("Wert_Text") = NZ(vRow.Item("Wert_Referenz"), "")
            End Select
        Next
        ' The source columns are removed only after Wert_Text is filled. Callers therefore see
        ' only the display text and cannot read the raw values or ID_ValueTyp.
        vDataSet.Tables(0).Columns.Remove("Wert_String")
        vDataSet.Tables(0).Columns.Remove("Wert_Long")
        vDataSet.Tables(0).Columns.Remove("Wert_Memo")
        vDataSet.Tables(0).Columns.Remove("Wert_Bit")
        vDataSet.Tables(0).Columns.Remove("Wert_Referenz")
        vDataSet.Tables(0).Columns.Remove("ID_ValueTyp")
        Return vDataSet
    End Function

#End Region

End Class
