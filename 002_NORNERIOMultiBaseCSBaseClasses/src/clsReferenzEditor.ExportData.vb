' Exports the species of one system-code branch into a new Access database file, and reads values
' of the current species for the reference editor. Do_ExportData creates the target file and its
' table structure, then copies species, their groups, their ID mappings and the deletion list from
' the open DataBase connection; on any failure it deletes the partial file. Arten_GetValue reads
' fields of the species in _ID_Art through a per-table DataSet cache in _DataSets_Art and turns
' them into strings according to the column type. Arten_BundeslandTable builds on it to list
' occurrence flags per federal state, and smaller helpers look up single IDs, record changed
' fields, show import errors and report pending changes.
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.Tables.clsFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms.frmApp_AddinCommands
Imports NORNERIO.Standard.Components.Forms.frmApp_ScriptsCommands
Imports NetTopologySuite.Index.Chain

Imports System.IO

Partial Public Class clsReferenzEditor

#Region "Class"

#Region "Membervariables"

#End Region

#End Region

#Region "Functions"

    ''' <summary>
    ''' Appends one row describing a changed field of a species, with its old and new value. The
    ''' table must already have the columns ID_Art, Art_Deutsch, Art_Wissenschaftlich, Feld,
    ''' Alter_Wert and Neuer_Wert, or the column indexer throws. Calling it twice for the same field
    ''' adds two rows, since nothing is checked for duplicates.
    ''' </summary>
    Private Sub AddChangedItem(ByRef oDataTable As DataTable, oArtData As clsArtNodeData, Field As String, OldValue As String, NewValue As String)
        Dim oRow As DataRow = oDataTable.NewRow()

        oRow("ID_Art") = oArtData.ID_Art
        oRow("Art_Deutsch") = oArtData.Art_Deutsch
        oRow("Art_Wissenschaftlich") = oArtData.Art_Wissenschaftlich
        oRow("Feld") = Field
        oRow("Alter_Wert") = OldValue
        oRow("Neuer_Wert") = NewValue

        oDataTable.Rows.Add(oRow)
    End Sub

    ''' <summary>
    ''' Shows the collected _ImportErrors in a modal log window, styled with the grid and list
    ''' settings from the application options; the call returns only after the user closes the
    ''' window.
    ''' </summary>
    Public Sub ShowImportErrorsForm()
        Dim frmImportErrors As New NORNERIO.Standard.Components.Forms.DevEx.frmShowLogs

        With frmImportErrors
            .AppTitle = Application.Version.AppTitle
            .LogType = NORNERIO.Standard.Components.Forms.DevEx.frmShowLogs.eLogType.Import_Errors
            .LogItems = _ImportErrors
            .HasTransaction = True

            .IsShowGrid2Farbig = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsShowGridLines = Application.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Returns True only when the whole export ran and the file exists afterwards. Any existing
    ''' file at FileName is replaced, and an empty or blank SystemCode is rejected before anything
    ''' is created.
    ''' </summary>
    Public Function Do_ExportData(FileName As String, SystemCode As String) As Boolean
        If IO.File.Exists(FileName) Then
            IO.File.Delete(FileName)
        End If

        ' The delete can leave the file in place, for example when it is locked, and exporting
        ' into an old file must not happen.
        If IO.File.Exists(FileName) Then
            Return False
        End If

        If SystemCode.Trim = "" Then
            Return False
        End If

        ' Doubles single quotes because the code is placed inside SQL string literals below, so a
        ' code of a'b becomes a''b.
        Dim sSystemCode As String = SystemCode.Replace("'", "''")

        Application.NetObjects.Access.CreateDatabase(FileName, eDBMS.eAccess, "")

        Dim oConnection As OleDbConnection = CType(Application.NetObjects.Access.ConnectDataBase_File(FileName, "", False, False), OleDbConnection)

        If oConnection Is Nothing Then
            Return False
        End If

        ' The progress window is shown as a marquee while the structure is built, and it cannot be
        ' cancelled until the data transfer starts.
        Dim oProgress As New NORNERIO.Standard.Components.Forms.frmProgress(False)
        With oProgress
            .Title = Application.Version.AppTitle
            .InfoText = "Datenbankstruktur wird erstellt... Bitte warten..."
            .MinValue = 0
            .MaxValue = 100
            .Value = 0
            .IsShowMarquee = True
            .AllowCancel = False
            .Show(Application.System.MainWindow)
        End With

        ' erstellt die neue Tabellen
        Dim oTable As New Tables.clsTable(Tables.clsTables.eTables.tblDeletedArten)
        ' Each failing CreateTable step closes the progress window and the connection first, then
        ' deletes the half-built file, so that a failed export leaves no file behind.
        If CreateTable(oTable, oConnection, Nothing, 0, "") = False Then
            oProgress?.CloseProgress()
            oProgress?.Dispose()
            oProgress = Nothing

            Application.NetObjects.Access.CloseConnection(oConnection, True)

            If IO.File.Exists(FileName) Then
                IO.File.Delete(FileName)
            End If

            Return False
        End If

        oTable = New Tables.clsTable(Tables.clsTables.eTables.tblArtengruppen)
        If CreateTable(oTable, oConnection, Nothing, 0, "") = False Then
            oProgress?.CloseProgress()
            oProgress?.Dispose()
            oProgress = Nothing

            Application.NetObjects.Access.CloseConnection(oConnection, True)

            If IO.File.Exists(FileName) Then
                IO.File.Delete(FileName)
            End If

            Return False
        End If

        ' Adds memo columns so that Synonyme and Bemerkung, joined in from tblArtenMemos below,
        ' have somewhere to land in the exported tblArten. The results of these two statements are
        ' not checked.
        Application.NetObjects.Access.Execute(oConnection, "ALTER TABLE tblArten ADD COLUMN Synonyme MEMO", 0, Nothing, True)
        Application.NetObjects.Access.Execute(oConnection, "ALTER TABLE tblArten ADD COLUMN Bemerkung MEMO", 0, Nothing, True)

        oTable = New Tables.clsTable(Tables.clsTables.eTables.tblArtenIDMapping)
        If CreateTable(oTable, oConnection, Nothing, 0, "") = False Then
            oProgress?.CloseProgress()
            oProgress?.Dispose()
            oProgress = Nothing

            Application.NetObjects.Access.CloseConnection(oConnection, True)

            If IO.File.Exists(FileName) Then
                IO.File.Delete(FileName)
            End If

            Return False
        End If

#If False Then ' ArtAutoProperties: no such table in this schema (008 clsTables.eTables)
        oTable = New Tables.clsTable(Tables.clsTables.eTables.ArtAutoProperties)
        If CreateTable(oTable, oConnection, Nothing, 0, "") = False Then
            oProgress?.CloseProgress()
            oProgress?.Dispose()
            oProgress = Nothing

            Application.NetObjects.Access.CloseConnection(oConnection, True)

            If IO.File.Exists(FileName) Then
                IO.File.Delete(FileName)
            End If

            Return False
        End If
#End If

        ' Cancelling is allowed only from here on, while rows are being copied.
        oProgress.AllowCancel = True

        ' Species are selected by prefix match on SystemCode. The code 01.02 matches 01.02.03 and
        ' also 01.021. Species whose ID appears as ID_Art_Old in tblDeletedArten with
        ' Flag_Deleted=0 are left out. The LEFT OUTER JOIN keeps species that have no memo row,
        ' with empty memo fields.
        Dim oDataSet As DataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT tblArten.*,tblArtenMemos.Synonyme,tblArtenMemos.Bemerkung FROM tblArten LEFT OUTER JOIN tblArtenMemos ON tblArten.ID_Art=tblArtenMemos.ID_Art WHERE SystemCode LIKE '" + sSystemCode + "%' AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)", 0, False, Nothing, True, 0)
        If Application.NetObjects.Access.TransferData(oDataSet.Tables(0), oConnection, "tblArten", Nothing, oProgress, Nothing) = False Then
            oProgress?.CloseProgress()
            oProgress?.Dispose()
            oProgress = Nothing

            oDataSet?.Dispose()

            Application.NetObjects.Access.CloseConnection(oConnection, True)

            If IO.File.Exists(FileName) Then
                IO.File.Delete(FileName)
            End If

            Return False
        End If

        ' Copies only the groups that some exported species refers to, using the same species
        ' filter as above.
        oDataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArtengruppen WHERE ID_Gruppe IN (SELECT ID_Gruppe FROM tblArten WHERE SystemCode LIKE '" + sSystemCode + "%' AND NOT ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0))", 0, False, Nothing, True, 0)
        If Application.NetObjects.Access.TransferData(oDataSet.Tables(0), oConnection, "tblArtengruppen", Nothing, oProgress, Nothing) = False Then
            oProgress?.CloseProgress()
            oProgress?.Dispose()
            oProgress = Nothing

            oDataSet?.Dispose()

            Application.NetObjects.Access.CloseConnection(oConnection, True)

            If IO.File.Exists(FileName) Then
                IO.File.Delete(FileName)
            End If

            Return False
        End If

        ' Copies the ID mappings of the exported species only, again with the same filter.
        oDataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArtenIDMapping WHERE ID_Art IN (SELECT ID_Art FROM tblArten WHERE SystemCode LIKE '" + sSystemCode + "%' AND NOT ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0))", 0, False, Nothing, True, 0)
        If Application.NetObjects.Access.TransferData(oDataSet.Tables(0), oConnection, "tblArtenIDMapping", Nothing, oProgress, Nothing) = False Then
            oProgress?.CloseProgress()
            oProgress?.Dispose()
            oProgress = Nothing

            oDataSet?.Dispose()

            Application.NetObjects.Access.CloseConnection(oConnection, True)

            If IO.File.Exists(FileName) Then
                IO.File.Delete(FileName)
            End If

            Return False
        End If

        ' The deletion list is copied in full, without the system-code filter.
        oDataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblDeletedArten", 0, False, Nothing, True, 0)
        If Application.NetObjects.Access.TransferData(oDataSet.Tables(0), oConnection, "tblDeletedArten", Nothing, oProgress, Nothing) = False Then
            oProgress?.CloseProgress()
            oProgress?.Dispose()
            oProgress = Nothing

            oDataSet?.Dispose()

            Application.NetObjects.Access.CloseConnection(oConnection, True)

            If IO.File.Exists(FileName) Then
                IO.File.Delete(FileName)
            End If

            Return False
        End If

        oDataSet?.Dispose()
        oDataSet = Nothing

        oProgress?.CloseProgress()
        oProgress?.Dispose()
        oProgress = Nothing

        oDataSet?.Dispose()
        oDataSet = Nothing

        ' The connection is closed before the final existence check, so that the file is complete
        ' on disk when the result is decided.
        Application.NetObjects.Access.CloseConnection(oConnection, True)

        oConnection?.Dispose()
        oConnection = Nothing

        If IO.File.Exists(FileName) = False Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds one row per federal state with its display name and whether the current species
    ''' occurs there. The loop runs from Baden_Wuerttemberg up to one past Deutschland and skips
    ''' Deutschland itself, so the national entry is never listed.
    ''' </summary>
    Public Function Arten_BundeslandTable() As DataTable
        Dim oTable As New DataTable

        oTable.Columns.Add("ID_Bundesland", Type.GetType("System.Int32"))
        oTable.Columns.Add("Bundesland", Type.GetType("System.String"))
        oTable.Columns.Add("Vorkommen", Type.GetType("System.Boolean"))

        For i As Integer = eBundeslaender.Baden_Wuerttemberg To eBundeslaender.Deutschland + 1
            If i = eBundeslaender.Deutschland Then
                Continue For
            End If

            Dim oRow As DataRow = oTable.NewRow

            With oRow
                .Item("ID_Bundesland") = i
                .Item("Bundesland") = NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(i, eBundeslaender))

                ' Reads the species column BL plus the state number. For a boolean column
                ' Arten_GetValue returns 1 or 0, so True becomes 1 and the flag is set. When no
                ' species is loaded, the empty result leaves every flag False.
                Select Case Arten_GetValue(eArtenTables.ArtData, "BL" & CStr(i))
                    Case "ja", "true", "wahr", "1"
                        .Item("Vorkommen") = True
                    Case Else
                        .Item("Vorkommen") = False
                End Select
            End With

            oTable.Rows.Add(oRow)
        Next

        Return oTable
    End Function

    ''' <summary>
    ''' Returns 0 for ID 0 without a query, and also when no row or a null value is found.
    ''' </summary>
    Public Function Arten_GetIDArtenTyp(ID_Art As Integer) As Integer
        If ID_Art = 0 Then
            Return 0
        End If

        Dim oValue As Object = Application.NetObjects.Access.DLookup(DataBase.Connection, "ID_ArtenTyp", "tblArten", "ID_Art=" & ID_Art, 0, Nothing, True)

        Return CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oValue, 0))
    End Function

    ''' <summary>
    ''' Works like Arten_GetIDArtenTyp, but reads ID_TaxaStatus.
    ''' </summary>
    Public Function Arten_GetIDTaxaStatus(ID_Art As Integer) As Integer
        If ID_Art = 0 Then
            Return 0
        End If

        Dim oValue As Object = Application.NetObjects.Access.DLookup(DataBase.Connection, "ID_TaxaStatus", "tblArten", "ID_Art=" & ID_Art, 0, Nothing, True)

        Return CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oValue, 0))
    End Function

    ''' <summary>
    ''' Returns a field of the species in _ID_Art as a string, or an empty string when no species is
    ''' set, no row or column exists, or the table kind is not handled. ID_Bundesland only matters
    ''' for memo tables.
    ''' </summary>
    Public Function Arten_GetValue(Table As eArtenTables, FieldName As String, Optional ID_Bundesland As eBundeslaender = eBundeslaender.Deutschland) As String
        If _ID_Art = 0 Then
            Return ""
        End If

        ' Überprüfen, ob die Daten bereits geladen wurden
        Select Case Table
            ' Either memo table kind is mapped to the right one by the state: Deutschland reads
            ' the national memos, and any other state reads the per-state memos.
            Case eArtenTables.ArtenMemoData, eArtenTables.ArtenMemoDataBundesland
                If ID_Bundesland = eBundeslaender.Deutschland Then
                    Table = eArtenTables.ArtenMemoData
                Else
                    Table = eArtenTables.ArtenMemoDataBundesland
                End If
        End Select

        Dim oDataSet As DataSet

        ' Each table is loaded once and kept in _DataSets_Art. The cache key is the table kind
        ' only, not _ID_Art, so the cached rows belong to whichever species was set when they were
        ' first loaded.
        Select Case Table
            Case eArtenTables.ArtData
                If _DataSets_Art.ContainsKey(eArtenTables.ArtData) = False Then
                    oDataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArten WHERE ID_Art=" & _ID_Art, 0, False, Nothing, True, 0)
                    _DataSets_Art.Add(Table, oDataSet)
                End If
            Case eArtenTables.ArtenMemoData
                If _DataSets_Art.ContainsKey(eArtenTables.ArtenMemoData) = False Then
                    oDataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArtenMemos WHERE ID_Art=" & _ID_Art, 0, False, Nothing, True, 0)
                    _DataSets_Art.Add(Table, oDataSet)
                End If
            Case eArtenTables.ArtenMemoDataBundesland
                If _DataSets_Art.ContainsKey(eArtenTables.ArtenMemoDataBundesland) = False Then
                    oDataSet = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArtenMemosBundesland WHERE ID_Art=" & _ID_Art, 0, False, Nothing, True, 0)
                    _DataSets_Art.Add(Table, oDataSet)
                End If
            Case Else
                Return ""
        End Select

        oDataSet = _DataSets_Art(Table)

        If oDataSet.Tables(0).Rows.Count = 0 Then
            Return ""
        End If

        Dim oRow As DataRow

        Select Case Table
            Case eArtenTables.ArtenMemoDataBundesland
                ' The per-state memo set holds rows for several states, so the row for the
                ' requested state is picked, and the first match is used when there are several.
                Dim oRows() As DataRow = oDataSet.Tables(0).Select("ID_Bundesland=" & CInt(ID_Bundesland))
                If oRows.Count = 0 Then
                    Return ""
                End If

                oRow = oRows.First
            Case Else
                oRow = oDataSet.Tables(0).Rows(0)
        End Select

        If oRow.Table.Columns.Contains(FieldName) = False Then
            Return ""
        End If

        Select Case Table
            Case eArtenTables.ArtData
                Select Case FieldName.Trim.ToLower
                    ' These ID columns always return a number as text; a null or non-numeric value
                    ' gives 0 instead of an empty string.
                    Case "ID_ArtenTyp".ToLower, "ID_Secundum".ToLower, "ID_TaxaStatus".ToLower
                        If IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow(FieldName).ToString, "")) = False Then
                            Return "0"
                        End If

                        Return CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow(FieldName).ToString, "0"))
                    Case Else
                        ' Alle anderen
                End Select
            Case Else
                ' Alle anderen
        End Select

        ' The value is formatted by the type of the column. A null value turns into an empty
        ' string through DBNull.ToString. Booleans map 1, true, ja and on to 1 and anything else,
        ' null included, to 0. Numbers that fail IsNumber give an empty string. GUIDs are checked
        ' and put into the standard format. All other values are returned as their text.
        If Application.NetObjects.Access.IsColumnBoolean(oRow.Table.Columns(FieldName), Application.NetObjects.Access.DBMS(_Database.Connection)) = True Then
            Select Case CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow(FieldName).ToString, "")).Trim.ToLower
                Case "1", "true", "ja", "on"
                    Return "1"
                Case Else
                    Return "0"
            End Select
        ElseIf Application.NetObjects.Access.IsColumnNumeric(oRow.Table.Columns(FieldName)) = True Then
            If IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow(FieldName).ToString, "")) = False Then
                Return ""
            End If

            Return CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow(FieldName).ToString, ""))
        ElseIf Application.NetObjects.Access.IsColumnGUID(oRow.Table.Columns(FieldName)) = True Then
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow(FieldName).ToString, ""))) = False Then
                Return ""
            End If

            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow(FieldName).ToString, "")))
        Else
            Return CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow(FieldName).ToString, ""))
        End If
    End Function

    ''' <summary>
    ''' Reports whether the given table kind is listed in _HasChanges_Art, meaning it has edits that
    ''' are not yet saved.
    ''' </summary>
    Public Function Arten_HasChanges(Table As eArtenTables) As Boolean
        Return _HasChanges_Art.Contains(Table)
    End Function

#End Region

End Class
