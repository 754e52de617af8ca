' Imports a table of species rows into the reference tables tblArten, tblArtenMemos,
' tblArtenRLStand and tblArtenIDMapping. It runs either for real inside one transaction or, when
' IsCheckData is set, as a dry run that writes nothing and only collects the changes.
' Do_ImportData sorts the selected field names into plain, ID, boolean, memo and mapping groups
' and loads snapshots of the target tables. For each import row it then resolves the species,
' builds old and new node data, validates it and turns every differing field into UPDATE or INSERT
' statements. Field differences go into a change table and rejected rows into _ImportErrors
' through Do_AddImportError; errors are shown instead of committing, otherwise the change list is
' shown and, outside check mode, the transaction is committed.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.Dialogs
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsReferenzEditor

#Region "Import"

    ''' <summary>
    ''' oImportFields is matched against upper-cased names throughout, so callers must pass the
    ''' selected field names in upper case. IsCheckData runs the same resolution, validation and
    ''' comparison without a transaction and without executing any write statement. RoteListeStand
    ''' is the value written into the RLStand column of every Red List field that gets a non-empty
    ''' value.
    ''' </summary>
    Public Sub Do_ImportData(ByVal oDatatable As DataTable, ByVal oImportFields As List(Of String), ByVal IsCheckData As Boolean, ByVal RoteListeStand As Integer)

        Dim oTable As clsTable = Nothing
        Dim oArt As clsArt = Nothing

        Dim intID_Art As Integer = 0
        Dim intID_Parent As Integer = 0

        ' Holds the last negative ID handed out to a new species in this call; 0 means no ID has
        ' been handed out yet, so the database minimum is read only once per call.
        Dim TargetCodeID_Art_Sub As Integer = 0

        Dim oProgress As frmProgress = Nothing

        Dim oArtNodeData_Old As clsArtNodeData = Nothing
        Dim oArtNodeData_New As clsArtNodeData = Nothing
        Dim oParentNodeData As clsArtNodeData = Nothing

        Dim strSQL As New StringBuilder
        Dim oDataRow_Art As DataRow

        Dim oDataSet_tblArten As DataSet = Nothing
        Dim oDataSet_tblArtenMemos As DataSet = Nothing
        Dim oDataSet_tblArtenRLStand As DataSet = Nothing
        Dim oDataSet_tblDeletedArten As DataSet = Nothing
        Dim oDataSet_tblArtenIDMapping As DataSet = Nothing

        ' Collects, per import row, the numbers 20001 to 20017 of Red List fields that received a
        ' non-empty value; these drive the RLStand updates further down. It is cleared at the
        ' start of every row.
        Dim oRLID As New List(Of Integer)

        ' Set when a synonym row carries protection-status values that are skipped; it produces
        ' one import error for that row after the base update.
        Dim blnStatusChanged As Boolean

        Dim SubSystem As String
        Dim eSubSystem As clsEnums.eSubSystem
        Dim ID_Art_SubSystem As String
        Dim ID_ArtenIDMapping As Integer

        Dim blnDataChanged As Boolean = False
        Dim strSQLCmd As String = ""
        Dim strValueNew As String = ""
        Dim strValueOld As String = ""

        Dim oUnicodeFields As New List(Of String)
        Dim oImportFieldsBase As New List(Of String)
        Dim oImportFieldsMemo As New List(Of String)
        Dim oImportFieldsBoolBase As New List(Of String)
        Dim oImportFieldsIDBase As New List(Of String)
        Dim oImportFieldsMapping As New List(Of String)
        ' Change log with one row per changed field (species ID, both names, field, old value, new
        ' value); it is shown to the user at the end instead of any per-row message.
        Dim oChangedItems As DataTable

        Dim CountAll As Integer = 0
        Dim CountProgress As Integer = 0


        Try

            ' A missing table and an empty table are both rejected with the same message before
            ' any database or progress work starts.
            If oDatatable Is Nothing Then
                MessageBox.Show("Es wurden keine Importdaten übergeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If oDatatable.Rows.Count = 0 Then
                MessageBox.Show("Es wurden keine Importdaten übergeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Only when ID_Parent is both selected and present does a row with ID_Parent 0 or null
            ' detach that species from its parent, so the user must confirm this once for the
            ' whole import; any answer other than Yes aborts before anything is touched.
            If oImportFields.Contains("ID_Parent".ToUpper) Then
                If oDatatable.Columns.Contains("ID_Parent") Then
                    If oDatatable.Select("ID_Parent=0 OR ID_Parent IS NULL").Length > 0 Then
                        If MessageBox.Show("Die Spalte 'ID_Parent' enthält nicht für alle Arten eine Angabe." & vbNewLine & vbNewLine & _
                                           "Sind Sie sicher, dass Sie für diese Arten die Zuordnung zu einem anderen Artknoten entfernen möchten?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Translates the selected upper-case names into the real column names used for reading
            ' the import row, the stored row and the SQL. These plain fields are compared as text
            ' and written as quoted strings.
            If oImportFields.Contains("Art_Deutsch".ToUpper) Then oImportFieldsBase.Add("Art_Deutsch")
            If oImportFields.Contains("Art_Wissenschaftlich".ToUpper) Then oImportFieldsBase.Add("Art_Wissenschaftlich")
            If oImportFields.Contains("Art_Subgenus".ToUpper) Then oImportFieldsBase.Add("Art_Subgenus")
            If oImportFields.Contains("Autor".ToUpper) Then oImportFieldsBase.Add("Autor")

            If oImportFields.Contains("Art_BirdBase".ToUpper) Then oImportFieldsBase.Add("Art_BirdBase")
            If oImportFields.Contains("Art_Kuerzel".ToUpper) Then oImportFieldsBase.Add("Art_Kuerzel")
            If oImportFields.Contains("Art_Kuerzel_BirdBase".ToUpper) Then oImportFieldsBase.Add("Art_Kuerzel_BirdBase")

            If oImportFields.Contains("EUNomen".ToUpper) Then oImportFieldsBase.Add("EUNomen")
            If oImportFields.Contains("Art_German".ToUpper) Then oImportFieldsBase.Add("Art_German")
            If oImportFields.Contains("Art_English".ToUpper) Then oImportFieldsBase.Add("Art_English")
            If oImportFields.Contains("Art_French".ToUpper) Then oImportFieldsBase.Add("Art_French")
            If oImportFields.Contains("Art_Spanish".ToUpper) Then oImportFieldsBase.Add("Art_Spanish")

            If oImportFields.Contains("Code_EU".ToUpper) Then oImportFieldsBase.Add("Code_EU")
            If oImportFields.Contains("Euring".ToUpper) Then oImportFieldsBase.Add("Euring")
            If oImportFields.Contains("SysCode".ToUpper) Then oImportFieldsBase.Add("SysCode")
            If oImportFields.Contains("wwSysCode".ToUpper) Then oImportFieldsBase.Add("wwSysCode")
            If oImportFields.Contains("BfN_Code".ToUpper) Then oImportFieldsBase.Add("BfN_Code")

            If oImportFields.Contains("BNatschG".ToUpper) Then oImportFieldsBase.Add("BNatschG")
            If oImportFields.Contains("FFH".ToUpper) Then oImportFieldsBase.Add("FFH")

            ' Red List columns RL20001 to RL20017 are already upper case, so they are looked up
            ' without ToUpper.
            For i As Integer = 20001 To 20017
                If oImportFields.Contains("RL" & i) Then oImportFieldsBase.Add("RL" & i)
            Next

            ' ID fields are written unquoted as numbers, and further down only when the import
            ' value passes IsNumber.
            If oImportFields.Contains("ID_Kategorie".ToUpper) Then oImportFieldsIDBase.Add("ID_Kategorie")
            If oImportFields.Contains("ID_Gruppe".ToUpper) Then oImportFieldsIDBase.Add("ID_Gruppe")
            If oImportFields.Contains("ID_ArtenTyp".ToUpper) Then oImportFieldsIDBase.Add("ID_ArtenTyp")
            If oImportFields.Contains("ID_Parent".ToUpper) Then oImportFieldsIDBase.Add("ID_Parent")
            If oImportFields.Contains("ID_Secundum".ToUpper) Then oImportFieldsIDBase.Add("ID_Secundum")
            If oImportFields.Contains("ID_TaxaStatus".ToUpper) Then oImportFieldsIDBase.Add("ID_TaxaStatus")
            If oImportFields.Contains("RefID".ToUpper) Then oImportFieldsIDBase.Add("RefID")

            ' BL20001 to BL20017 are treated as boolean fields and written through FormatBoolean.
            For i As Integer = 20001 To 20017
                If oImportFields.Contains("BL" & i) Then oImportFieldsBoolBase.Add("BL" & i)
            Next

            ' Memo fields live in tblArtenMemos, not tblArten, and are updated in a separate
            ' statement per row.
            If oImportFields.Contains("Synonyme".ToUpper) Then oImportFieldsMemo.Add("Synonyme")
            If oImportFields.Contains("Bemerkung".ToUpper) Then oImportFieldsMemo.Add("Bemerkung")

            ' Mapping columns are found by a case-insensitive "Mapping_" prefix on the import
            ' table's own columns, and all of them are taken when the single entry "MAPPING_" is
            ' selected; each one is one external subsystem.
            For Each oColumn As DataColumn In oDatatable.Columns
                If oColumn.ColumnName.ToLower.StartsWith("Mapping_".ToLower) Then
                    If oImportFields.Contains("Mapping_".ToUpper) Then
                        oImportFieldsMapping.Add(oColumn.ColumnName)
                    End If
                End If
            Next

            oTable = New clsTable(clsTables.eTables.tblArten)

            ' Upper-case names of tblArten columns that need an N'...' literal when written.
            oUnicodeFields = oTable.UnicodeFields_Upper

            _ImportErrors.Clear()

            ' The busy state is only started for a real import, but the Finally block ends it in
            ' both modes.
            If IsCheckData = False Then
                Application.BusyStart("ImportReferenzDataBase")
            End If


            ' The progress window counts import rows, one step per row, and lets the user cancel
            ' between rows.
            oProgress = New frmProgress(False)
            With oProgress
                .Title = Application.Version.AppTitle
                .InfoText = "Daten werden verarbeitet... Bitte warten..."
                .MinValue = 0
                .MaxValue = oDatatable.Rows.Count
                .Value = 0
                .Increment = 1
                .IsShowMarquee = False
                .AllowCancel = True
                .Show(Application.System.MainWindow)
                System.Windows.Forms.Application.DoEvents()
            End With

            Application.NetObjects.Access.OpenConnection(DataBase.Connection)

            ' Only a real import opens a transaction; every read and write below passes
            ' DataBase.Transaction, so in check mode they run without one.
            If IsCheckData = False Then
                DataBase.BeginTransaction()
            End If

            ' Each table is loaded once up front; later lookups against these DataSets (stored
            ' rows, deleted species, existing mappings) see the state at this point, not rows
            ' written during this import.
            oDataSet_tblArten = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArten",, False, DataBase.Transaction)
            oDataSet_tblArtenMemos = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArtenMemos",, False, DataBase.Transaction)
            oDataSet_tblArtenRLStand = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArtenRLStand",, False, DataBase.Transaction)
            oDataSet_tblDeletedArten = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblDeletedArten",, False, DataBase.Transaction)
            oDataSet_tblArtenIDMapping = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT * FROM tblArtenIDMapping",, False, DataBase.Transaction)

            ' Columns of the change log; AddChangedItem fills one row per changed field, and the
            ' table is later bound read-only to the result grid.
            oChangedItems = New DataTable
            oChangedItems.Columns.Add("ID_Art", Type.GetType("System.Int32"))
            oChangedItems.Columns.Add("Art_Deutsch", Type.GetType("System.String"))
            oChangedItems.Columns.Add("Art_Wissenschaftlich", Type.GetType("System.String"))
            oChangedItems.Columns.Add("Feld", Type.GetType("System.String"))
            oChangedItems.Columns.Add("Alter_Wert", Type.GetType("System.String"))
            oChangedItems.Columns.Add("Neuer_Wert", Type.GetType("System.String"))


            For Each oDataRow_Import As DataRow In oDatatable.Rows

                ' CountAll counts every row but is only incremented; CountProgress drives how
                ' often the UI is pumped.
                CountAll = CountAll + 1
                CountProgress = CountProgress + 1

                oProgress.PerformStep()
                oRLID.Clear()
                blnStatusChanged = False

                ' CountProgress is reset after passing 10, so DoEvents runs on every 11th row
                ' (rows 11, 22, 33 …), keeping the window responsive without pumping messages on
                ' every row.
                If CountProgress > 10 Then
                    CountProgress = 0
                    System.Windows.Forms.Application.DoEvents()
                End If

                ' Answering Yes leaves the method directly; the Finally block still runs, so the
                ' open transaction is rolled back and nothing from earlier rows is kept. Answering
                ' No resets the flag and continues with this row.
                If oProgress.IsCancelClicked = True Then
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        If Not oProgress Is Nothing Then
                            oProgress?.CloseProgress()
                            oProgress?.Dispose()
                            oProgress = Nothing
                        End If
                        Exit Sub
                    Else
                        oProgress.IsCancelClicked = False
                    End If
                End If


                intID_Art = 0

                '#################################
                '## Art ermitteln und überprüfen
                '#################################

                If oDataRow_Import.Table.Columns.Contains("ID_Art") Then
                    ' An explicit ID_Art column wins; the scientific name is only consulted when
                    ' this yields 0.
                    intID_Art = NZ(oDataRow_Import("ID_Art"), 0)
                End If

                ' Falls back to resolving the species from its scientific name through
                ' clsArt.ArtFromString across all categories; the clsArt instance is created once
                ' and reused for later rows.
                If intID_Art = 0 Then

                    strValueNew = ""

                    If oDataRow_Import.Table.Columns.Contains("Art_Wissenschaftlich") Then
                        strValueNew = NZ(oDataRow_Import("Art_Wissenschaftlich"), "")
                    End If

                    If strValueNew.Trim <> "" Then

                        If oArt Is Nothing Then
                            oArt = New clsArt(Application)
                        End If

                        If oArt.ArtFromString(strValueNew, clsEnums.eKategorie.Alle, False) Then
                            intID_Art = oArt.ID_Art
                        End If

                    End If

                End If

                ' Rows that identify no species are logged with the looked-up name and skipped.
                ' strValueNew may still hold a value from an earlier row when the name column is
                ' missing.
                If intID_Art = 0 Then
                    Do_AddImportError(intID_Art, "Artbezeichnung", strValueNew, "Keine gültige Artbezeichnung vorhanden.")
                    Continue For
                End If

                ' Dummy, negative-record and not-mapped species are skipped silently, without an
                ' import error, so they never appear in the error list.
                If Application.NetObjects.Functions.IsDummyArt(intID_Art) = True Then
                    '######################################################================================================================
                    '## Ziel darf nicht bearbeitet werden
                    '######################################################================================================================
                    Continue For
                End If

                If Application.NetObjects.Functions.IsNegativNachweis(intID_Art) = True Then
                    '######################################################################################
                    '## Negativnachweis oder Nicht kartiert darf nicht bearbeitet werden
                    '######################################################################################
                    Continue For
                End If

                If Application.NetObjects.Functions.IsNichtKartiert(intID_Art) = True Then
                    '######################################################################################
                    '## Negativnachweis oder Nicht kartiert darf nicht bearbeitet werden
                    '######################################################################################
                    Continue For
                End If

                ' Stored tblArten row of this species from the snapshot; when its ID_Art resolves
                ' to 0 the species is treated as new throughout the rest of this row.
                oDataRow_Art = Do_GetArtDataRow(oDataSet_tblArten, intID_Art)

                '######################################################################################
                '## Werte für RL-Angaben korrigieren, falls in der Importdatei unzulässige Werte sind
                '######################################################################################

                For Each strFields In oImportFieldsBase

                    ' Red List values are normalised in the caller's import table itself before
                    ' comparing: "*" becomes "u" and "♦" becomes "nB", so these forms never count
                    ' as a change against stored "u" or "nB".
                    If strFields.ToUpper.StartsWith("RL200") Then

                        Select Case NZ(oDataRow_Import(strFields), "").ToString.Trim
                            Case "*"
                                oDataRow_Import(strFields) = "u"

                            Case "♦"   'ALT + 6
                                oDataRow_Import(strFields) = "nB"

                        End Select

                    End If

                Next

                '##########################
                '## ID_Parent ermitteln
                '##########################

                intID_Parent = -1
                ' -1 marks "no parent supplied by the import"; a selected and present ID_Parent
                ' column replaces it with the row's value, which can be 0.
                If oImportFields.Contains("ID_Parent".ToUpper) Then
                    If oDatatable.Columns.Contains("ID_Parent") Then
                        intID_Parent = NZ(oDataRow_Import("ID_Parent"), 0)
                    End If
                End If

                ' Without an imported parent, an existing species keeps its stored parent and a
                ' new one gets none (0).
                If intID_Parent = -1 Then
                    If NZ(oDataRow_Art("ID_Art"), 0) <> 0 Then
                        intID_Parent = NZ(oDataRow_Art("ID_Parent"), 0)
                    Else
                        intID_Parent = 0
                    End If
                End If


                oParentNodeData = Nothing
                ' A parent ID of 0 leaves oParentNodeData empty, which sends the category/group
                ' logic below down the "no parent" branch.
                If intID_Parent <> 0 Then
                    '############################################################################################################################################################################
                    '## Die Node des Eltern-Knotens ermitteln, die muss zwecks Prüfung der ID_Gruppe und ID_Kategorie dem neuen Objekt zugewiesen werden!
                    '############################################################################################################################################################################
                    oParentNodeData = Arten_ArtenNode(intID_Parent)
                End If

                ' Both objects are created fresh for every row; for a new species they stay empty
                ' until the imported values are copied in.
                oArtNodeData_New = New clsArtNodeData
                oArtNodeData_Old = New clsArtNodeData

                ' For an existing species, the old and new node data both start from the stored
                ' row. The new data gets the resolved parent and ID. Taxa added
                ' here and not yet published (EintragNeu) are existing species with negative IDs.
                If NZ(oDataRow_Art("ID_Art"), 0) <> 0 Then
                    With oArtNodeData_Old
                        .ID_ArtenTyp = NZ(oDataRow_Art("ID_ArtenTyp"), 0)
                        .Art_Deutsch = NZ(oDataRow_Art("Art_Deutsch"), "")
                        .Art_Subgenus = NZ(oDataRow_Art("Art_Subgenus"), "")
                        .Art_Wissenschaftlich = NZ(oDataRow_Art("Art_Wissenschaftlich"), "")
                        .Autor = NZ(oDataRow_Art("Autor"), "")
                        .ID_Kategorie = NZ(oDataRow_Art("ID_Kategorie"), 0)
                        .ID_Gruppe = NZ(oDataRow_Art("ID_Gruppe"), 0)
                        .ID_Parent = NZ(oDataRow_Art("ID_Parent"), 0)
                        .ID_Art = NZ(oDataRow_Art("ID_Art"), 0)
                        .SystemCode = NZ(oDataRow_Art("SystemCode"), "")
                        .ID_TaxaStatus = NZ(oDataRow_Art("ID_TaxaStatus"), 0)
                    End With
                    With oArtNodeData_New
                        .ID_TaxaStatus = NZ(oDataRow_Art("ID_TaxaStatus"), 0)
                        .ID_ArtenTyp = NZ(oDataRow_Art("ID_ArtenTyp"), 0)
                        .Art_Deutsch = NZ(oDataRow_Art("Art_Deutsch"), "")
                        .Art_Subgenus = NZ(oDataRow_Art("Art_Subgenus"), "")
                        .Art_Wissenschaftlich = NZ(oDataRow_Art("Art_Wissenschaftlich"), "")
                        .Autor = NZ(oDataRow_Art("Autor"), "")
                        .ID_Kategorie = NZ(oDataRow_Art("ID_Kategorie"), 0)
                        .ID_Gruppe = NZ(oDataRow_Art("ID_Gruppe"), 0)
                        .ID_Parent = intID_Parent
                        .ID_Art = intID_Art
                        .SystemCode = NZ(oDataRow_Art("SystemCode"), "")
                    End With
                End If

                ' Imported values only override the node data when the column exists in the import
                ' table and the field was selected; otherwise the stored values copied above
                ' remain.
                With oArtNodeData_New

                    If oDatatable.Columns.Contains("ID_ArtenTyp") Then
                        If oImportFields.Contains("ID_ArtenTyp".ToUpper) Then
                            .ID_ArtenTyp = NZ(oDataRow_Import("ID_ArtenTyp"), 0)
                        End If
                    End If

                    If oDatatable.Columns.Contains("Art_Deutsch") Then
                        If oImportFields.Contains("Art_Deutsch".ToUpper) Then
                            .Art_Deutsch = NZ(oDataRow_Import("Art_Deutsch"), "")
                        End If
                    End If

                    If oDatatable.Columns.Contains("Art_Subgenus") Then
                        If oImportFields.Contains("Art_Subgenus".ToUpper) Then
                            .Art_Subgenus = NZ(oDataRow_Import("Art_Subgenus"), "")
                        End If
                    End If

                    If oDatatable.Columns.Contains("Art_Wissenschaftlich") Then
                        If oImportFields.Contains("Art_Wissenschaftlich".ToUpper) Then
                            .Art_Wissenschaftlich = NZ(oDataRow_Import("Art_Wissenschaftlich"), "")
                        End If
                    End If

                    If oDatatable.Columns.Contains("Autor") Then
                        If oImportFields.Contains("Autor".ToUpper) Then
                            .Autor = NZ(oDataRow_Import("Autor"), "")
                        End If
                    End If

                    ' Without a parent, category and group come from the import; with a parent
                    ' they are always taken from the parent node and imported values are ignored.
                    ' Example: parent with category 3 and group 12 gives the species 3 and 12 even
                    ' if the row says 5 and 7. If the parent node is not found, the values already
                    ' present stay and ID_Parent is not changed.
                    If intID_Parent = 0 Then

                        If oDatatable.Columns.Contains("ID_Kategorie") Then
                            If oImportFields.Contains("ID_Kategorie".ToUpper) Then
                                .ID_Kategorie = NZ(oDataRow_Import("ID_Kategorie"), 0)
                            End If
                        End If

                        If oDatatable.Columns.Contains("ID_Gruppe") Then
                            If oImportFields.Contains("ID_Gruppe".ToUpper) Then
                                .ID_Gruppe = NZ(oDataRow_Import("ID_Gruppe"), 0)
                            End If
                        End If

                        .ID_Parent = 0

                    Else
                        If Not oParentNodeData Is Nothing Then
                            .ID_Kategorie = oParentNodeData.ID_Kategorie
                            .ID_Gruppe = oParentNodeData.ID_Gruppe
                            .ID_Parent = intID_Parent
                        End If
                    End If

                End With


                ' Species recorded as deleted (matched on ID_Art_Old) are skipped without an
                ' error, before any validation or write.
                If oDataSet_tblDeletedArten.Tables(0).Select("ID_Art_Old=" & intID_Art).Length > 0 Then
                    Continue For
                End If

                ' For an existing species, a category or group that ended up 0 falls back to the
                ' stored value, so only new species can fail the two checks below because nothing
                ' was imported.
                If oArtNodeData_New.ID_Kategorie = 0 And NZ(oDataRow_Art("ID_Art"), 0) <> 0 Then
                    oArtNodeData_New.ID_Kategorie = NZ(oDataRow_Art("ID_Kategorie"), 0)
                End If

                If oArtNodeData_New.ID_Gruppe = 0 And NZ(oDataRow_Art("ID_Art"), 0) <> 0 Then
                    oArtNodeData_New.ID_Gruppe = NZ(oDataRow_Art("ID_Gruppe"), 0)
                End If

                ' The empty-name check applies only when at least one name field is part of the
                ' import; otherwise stored names are left as they are.
                If oImportFields.Contains("Art_Wissenschaftlich".ToUpper) = True OrElse oImportFields.Contains("Art_Subgenus".ToUpper) = True OrElse oImportFields.Contains("Art_Deutsch".ToUpper) = True Then

                    If oArtNodeData_New.Art_Deutsch.Trim = "" And oArtNodeData_New.Art_Wissenschaftlich.Trim = "" And oArtNodeData_New.Art_Subgenus.Trim = "" Then

                        Do_AddImportError(intID_Art, "Artbezeichnung", oArtNodeData_New.Art_Wissenschaftlich_Autor, "Keine Artbezeichnung vergeben.")
                        Continue For

                    End If

                End If

                ' Every species must end up with a category and a group, either imported,
                ' inherited from the parent or stored.
                If oArtNodeData_New.ID_Kategorie = 0 Then

                    Do_AddImportError(intID_Art, "Artbezeichnung", oArtNodeData_New.Art_Wissenschaftlich_Autor, "Keine ID_Kategorie vergeben.")
                    Continue For

                End If

                If oArtNodeData_New.ID_Gruppe = 0 Then
                    Do_AddImportError(intID_Art, "Artbezeichnung", oArtNodeData_New.Art_Wissenschaftlich_Autor, "Keine ID_Gruppe vergeben.")
                    Continue For
                End If


                ' Permission checks run only for a real import. A new species is checked against
                ' its target node with the creation flag. An existing one must pass both for its
                ' current node and for its target node, so moving it needs rights on both sides.
                If IsCheckData = False Then
                    If NZ(oDataRow_Art("ID_Art"), 0) = 0 Then
                        '#######################################################################################################################################
                        '## Prüfung der Berechtigung, um eine Art mit Elternknoten (Vorgaben aus oArtNodeData_New) neu anlegen zu dürfen!
                        '#######################################################################################################################################
                        If Arten_CanEdit(oArtNodeData_New, True) = False Then
                            Do_AddImportError(intID_Art, "Artbezeichnung", oArtNodeData_New.Art_Wissenschaftlich_Autor, "Keine Berechtigung zum Anlegen dieser Art.")
                            Continue For
                        End If
                    Else
                        If Arten_CanEdit(oArtNodeData_Old) = False Then
                            '#######################################################################################################################################
                            '## Prüfung der Berechtigung, um die aktuelle Art bearbeiten zu dürfen
                            '#######################################################################################################################################
                            Do_AddImportError(intID_Art, "Artbezeichnung", oArtNodeData_New.Art_Wissenschaftlich_Autor, "Keine Berechtigung zum Bearbeiten dieser Art.")
                            Continue For
                        End If
                        If Arten_CanEdit(oArtNodeData_New) = False Then
                            '#######################################################################################################################################
                            '## Prüfung der Berechtigung, um eine Art mit Elternknoten (Vorgaben aus oArtNodeData_New) neu bearbeiten zu dürfen!
                            '#######################################################################################################################################
                            Do_AddImportError(intID_Art, "Artbezeichnung", oArtNodeData_New.Art_Wissenschaftlich_Autor, "Keine Berechtigung zum Bearbeiten dieser Art.")
                            Continue For
                        End If
                    End If

                End If

                '#######################################################################################################################################
                '## Prüfung, ob die Art neu angelegt werden muss
                '#######################################################################################################################################

                If NZ(oDataRow_Art("ID_Art"), 0) = 0 Then

                    ' The first new species of this call gets the lowest existing ID minus 2,
                    ' because the value is lowered once here and once more below; later ones just
                    ' count down. Example: minimum -5 gives -6, then -7 for the first new species
                    ' and -8 for the next. A minimum of 0 or above is capped to -1, giving -2
                    ' first.
                    If TargetCodeID_Art_Sub = 0 Then
                        TargetCodeID_Art_Sub = Application.NetObjects.Access.DMin(DataBase.Connection, "ID_Art", "tblArten",, 0, DataBase.Transaction) - 1
                        If TargetCodeID_Art_Sub > -1 Then TargetCodeID_Art_Sub = -1
                    End If

                    TargetCodeID_Art_Sub = TargetCodeID_Art_Sub - 1

                    intID_Art = TargetCodeID_Art_Sub

                    ' Only the key row with a fresh GUID is inserted here; the field values follow
                    ' in the common UPDATE below. In check mode the negative ID is still assigned,
                    ' so the change log and the later lookups use it.
                    If IsCheckData = False Then

                        strSQL.Clear()
                        strSQL.Append("INSERT INTO tblArten (")
                        strSQL.Append("ID_Art,GUID_Art,Flag_Sync")
                        strSQL.Append(") VALUES (")
                        strSQL.Append(intID_Art & ",")
                        strSQL.Append(FormatGUID(Guid.NewGuid.ToString, DataBase.Connection, ",", True) & "," & "0")
                        strSQL.Append(")")

                        Application.NetObjects.Access.Execute(DataBase.Connection, strSQL.ToString,, DataBase.Transaction)

                    End If

                    oArtNodeData_New.ID_Art = intID_Art

                    ' The creation itself is logged as an ID_Art change from "0" to the new
                    ' negative ID.
                    AddChangedItem(oChangedItems, oArtNodeData_New, "ID_Art", "0", intID_Art)

                End If


                '#######################################################################################
                '## Bearbeitung der Stammdaten inkl. Namens und Code-Felder
                '#######################################################################################

                oArtNodeData_New.SystemCode = Arten_GetSystemCode(oArtNodeData_New)

                ' The new SystemCode has just been derived from the new node data; below it is
                ' compared with the stored one, and a difference is written with the other field
                ' changes.
                blnDataChanged = False
                strSQL.Clear()

                ' For a new species oArtNodeData_Old was never filled, so its SystemCode is
                ' whatever a fresh clsArtNodeData holds.
                If oArtNodeData_Old.SystemCode <> oArtNodeData_New.SystemCode Then
                    blnDataChanged = True
                    strSQL.Append("," & "SystemCode" & "=" & "'" & oArtNodeData_New.SystemCode.Replace("'", "''") & "'")
                    AddChangedItem(oChangedItems, oArtNodeData_New, "SystemCode", oArtNodeData_Old.SystemCode, oArtNodeData_New.SystemCode)
                End If

                For Each strField In oImportFieldsIDBase
                    ' The IsNumber check makes empty or non-numeric cells leave the stored ID
                    ' untouched instead of writing them into the numeric column.
                    If IsNumber(NZ(oDataRow_Import(strField), "")) Then
                        '###############################################################################################################
                        '## Wenn eine Spalte nicht exisitert, wird ein DBNull ausgewertet und als "1" übernommen, das ist falsch
                        '## Deshalb muss die Spalte als Änderung nicht berücksichtigt werden
                        '###############################################################################################################
                        If NZ(oDataRow_Art(strField), "").ToString.Trim <> NZ(oDataRow_Import(strField), "").ToString.Trim Then
                            blnDataChanged = True
                            strSQL.Append("," & strField & "=" & NZ(oDataRow_Import(strField), "").ToString)
                            AddChangedItem(oChangedItems, oArtNodeData_New, strField, NZ(oDataRow_Art(strField), "").ToString.Trim, NZ(oDataRow_Import(strField), "").ToString.Trim)
                        End If
                    End If
                Next

                '#######################################################################################################################################
                '## Prüfen, ob eine Änderung der Schutzstatusdaten erfolgen darf oder ob diese aufgrund des Taxastatus nicht zulässig sind
                '#######################################################################################################################################

                For Each strField In oImportFieldsBase
                    ' For a synonym (TaxaSynonym), Red List, BNatschG and FFH fields are never
                    ' compared or written, and they are also kept out of oRLID because of the
                    ' Continue For; any non-empty value only raises blnStatusChanged. Other base
                    ' fields fall through to the normal comparison.
                    If oArtNodeData_New.ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaSynonym Then
                        Select Case strField.ToLower
                            Case "rl20001", "rl20002", "rl20003", "rl20004", "rl20005", "rl20006", "rl20007", "rl20008", "rl20009", "rl20010", "rl20011", "rl20012", "rl20013", "rl20014", "rl20015", "rl20016", "rl20017", "BNatschG".ToLower, "FFH".ToLower
                                '#######################################################################################################################################
                                '## Schutzstatusdaten sind nur für Haupttaxa zulässig, daher bei Synoynmen nur die Prüfung vornehmen, ob Schutzstatusdaten vorhanden sind
                                '#######################################################################################################################################
                                If NZ(oDataRow_Import(strField), "").ToString.Trim <> "" Then
                                    blnStatusChanged = True
                                End If
                                '#######################################################################################################################################
                                '## Und ab hier einfach zum nächsten Eintrag springen
                                '#######################################################################################################################################
                                Continue For
                            Case Else
                                '#######################################################################################################################################
                                '## alles andere verarbeiten -> weiter mit dem regulären Code 
                                '#######################################################################################################################################
                        End Select
                    End If

                    ' Both sides are compared as trimmed text, but the untrimmed import value is
                    ' written, with single quotes doubled for the SQL literal.
                    If NZ(oDataRow_Art(strField), "").ToString.Trim <> NZ(oDataRow_Import(strField), "").ToString.Trim Then
                        blnDataChanged = True
                        strSQL.Append("," & strField & "=")
                        ' Fields listed in oUnicodeFields are written as N'...' literals; all
                        ' other text fields use plain quotes.
                        If oUnicodeFields.Contains(strField.Trim.ToUpper) Then
                            strSQL.Append("N'" & NZ(oDataRow_Import(strField), "").ToString.Replace("'", "''") & "'")
                        Else
                            strSQL.Append("'" & NZ(oDataRow_Import(strField), "").ToString.Replace("'", "''") & "'")
                        End If
                        AddChangedItem(oChangedItems, oArtNodeData_New, strField, NZ(oDataRow_Art(strField), "").ToString.Trim, NZ(oDataRow_Import(strField), "").ToString.Trim)
                    End If

                    ' Any non-empty imported Red List value marks that list for an RLStand update,
                    ' even when the value itself matches the stored one.
                    For i As Integer = 20001 To 20017
                        If strField = "RL" & i Then
                            If NZ(oDataRow_Import(strField), "").ToString.Trim <> "" Then
                                oRLID.Add(i)
                            End If
                        End If
                    Next

                Next

                ' Boolean fields are compared as trimmed text, and a difference is written through
                ' FormatBoolean so the literal fits the connection's database.
                For Each strField In oImportFieldsBoolBase
                    If NZ(oDataRow_Art(strField), "").ToString.Trim <> NZ(oDataRow_Import(strField), "").ToString.Trim Then
                        blnDataChanged = True
                        strSQL.Append("," & strField & "=" & FormatBoolean(NZ(oDataRow_Import(strField), 0), DataBase.Connection))
                        AddChangedItem(oChangedItems, oArtNodeData_New, strField, NZ(oDataRow_Art(strField), "").ToString.Trim, NZ(oDataRow_Import(strField), "").ToString.Trim)
                    End If
                Next

                ' Each collected assignment starts with a comma, so they can be appended directly
                ' after the fixed "Flag_Sync=0"; nothing runs in check mode or when no field
                ' differed.
                If blnDataChanged = True And IsCheckData = False Then

                    strSQLCmd = "UPDATE tblArten SET Flag_Sync=0" & strSQL.ToString & " WHERE ID_Art=" & intID_Art

                    ' Descendant rows are only touched when the species row was actually updated,
                    ' it existed before this import and its SystemCode changed.
                    If Application.NetObjects.Access.Execute(DataBase.Connection, strSQLCmd,, DataBase.Transaction) > 0 Then

                        If NZ(oDataRow_Art("ID_Art"), 0) <> 0 Then

                            If oArtNodeData_Old.SystemCode <> oArtNodeData_New.SystemCode Then

                                strSQL.Clear()

                                ' Puts the new SystemCode in place of the old code's prefix in every
                                ' other row whose code starts with the old code, so everything under
                                ' the species moves with it (its own row already holds the new code).
                                ' All those rows also get the new category and group. For example, old
                                ' "A01" and new "B03" turn "A01A01" into "B03A01". A group of 0 is
                                ' written as NULL.
                                Dim sNewCode As String = "'" & oArtNodeData_New.SystemCode.Replace("'", "''") & "'", iRest As Integer = oArtNodeData_Old.SystemCode.Length + 1
                                ' String concatenation differs per DBMS: Access uses & with Mid,
                                ' SQL Server uses + with SUBSTRING (length 4000 to take the rest),
                                ' MySQL uses CONCAT, all others ||. iRest is the 1-based position
                                ' just after the old prefix, so an old code "A01" gives 4.
                                Select Case Application.Database.DBMS
                                    Case Enums.eDBMS.eAccess : strSQL.Append("UPDATE tblArten SET SystemCode=" & sNewCode & " & Mid(SystemCode," & iRest & "),")
                                    Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact : strSQL.Append("UPDATE tblArten SET SystemCode=" & sNewCode & " + SUBSTRING(SystemCode," & iRest & ",4000),")
                                    Case Enums.eDBMS.eMySQL : strSQL.Append("UPDATE tblArten SET SystemCode=CONCAT(" & sNewCode & ",SUBSTRING(SystemCode," & iRest & ")),")
                                    Case Else : strSQL.Append("UPDATE tblArten SET SystemCode=" & sNewCode & " || SUBSTR(SystemCode," & iRest & "),")
                                End Select
                                strSQL.Append("ID_Kategorie = " & oArtNodeData_New.ID_Kategorie & ",")

                                ' A positive group is written as its number, a group of 0 as NULL;
                                ' with a negative group neither branch adds an ID_Gruppe
                                ' assignment.
                                If oArtNodeData_New.ID_Gruppe > 0 Then
                                    strSQL.Append("ID_Gruppe = " & oArtNodeData_New.ID_Gruppe & ",")
                                End If

                                If oArtNodeData_New.ID_Gruppe = 0 Then
                                    strSQL.Append("ID_Gruppe = NULL,")
                                End If

                                strSQL.Append("Flag_Sync=0 ")

                                ' On PostgreSQL and Oracle LIKE is case-sensitive, so both sides
                                ' are upper-cased; the other branches use a plain LIKE.
                                Select Case Application.Database.DBMS
                                    Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eOracle
                                        strSQL.Append("WHERE UPPER(SystemCode) LIKE UPPER('" & oArtNodeData_Old.SystemCode.Replace("'", "''") & "%') AND ID_Art<>" & intID_Art)
                                    Case Else
                                        strSQL.Append("WHERE SystemCode LIKE '" & oArtNodeData_Old.SystemCode.Replace("'", "''") & "%' AND ID_Art<>" & intID_Art)
                                End Select
                                Application.NetObjects.Access.Execute(DataBase.Connection, strSQL.ToString,, DataBase.Transaction)


                            End If

                        End If

                    End If

                End If

                ' Reported after the base update has been written, so other changes to a synonym
                ' are still applied and only the protection data is dropped.
                If blnStatusChanged = True Then
                    Do_AddImportError(intID_Art, "Artbezeichnung", oArtNodeData_New.Art_Wissenschaftlich_Autor, "Daten zum Schutzstatus am Synonym werden nicht verarbeitet.")
                End If

                '###########################
                '## Memofelder bearbeiten
                '###########################

                oDataRow_Art = Do_GetArtDataRow(oDataSet_tblArtenMemos, intID_Art)

                ' The memo row is looked up in its own snapshot; oDataRow_Art now refers to
                ' tblArtenMemos, and its ID_Art tells whether a memo row already exists.
                blnDataChanged = False
                strSQL.Clear()

                For Each strField In oImportFieldsMemo
                    ' Synonym lists are compared through ListEqual with "|" as separator on both
                    ' sides, not as plain text, and are always written as an N'...' literal.
                    If strField.Trim.ToLower = "Synonyme".ToLower Then
                        '#####################################################
                        '## Synonymlisten müssen separat ausgewertet werden
                        '#####################################################
                        strValueNew = NZ(oDataRow_Import(strField), "").ToString.Trim
                        strValueOld = NZ(oDataRow_Art(strField), "").ToString.Trim
                        If ListEqual(strValueNew, "|", strValueOld, "|") = False Then
                            blnDataChanged = True
                            strSQL.Append("," & strField & "=" & "N'" & NZ(oDataRow_Import(strField), "").ToString.Replace("'", "''") & "'")
                            AddChangedItem(oChangedItems, oArtNodeData_New, "Synonyme", strValueOld, strValueNew)
                        End If
                    Else
                        ' Other memo fields are compared as trimmed text and written as
                        ' plain-quoted literals; the change log records their name in lower case.
                        If NZ(oDataRow_Art(strField), "").ToString.Trim <> NZ(oDataRow_Import(strField), "").ToString.Trim Then
                            blnDataChanged = True
                            strSQL.Append("," & strField & "=" & "'" & NZ(oDataRow_Import(strField), "").ToString.Replace("'", "''") & "'")
                            AddChangedItem(oChangedItems, oArtNodeData_New, strField.Trim.ToLower, NZ(oDataRow_Art(strField), "").ToString.Trim, NZ(oDataRow_Import(strField), "").ToString.Trim)
                        End If
                    End If
                Next

                ' A missing memo row is inserted with only the key before the UPDATE, because the
                ' UPDATE alone would match no row.
                If blnDataChanged = True And IsCheckData = False Then

                    If NZ(oDataRow_Art("ID_Art"), 0) = 0 Then
                        strValueNew = "INSERT INTO tblArtenMemos (ID_Art) VALUES (" & intID_Art & ")"
                        Application.NetObjects.Access.Execute(DataBase.Connection, strValueNew,, DataBase.Transaction)
                    End If

                    strSQLCmd = "UPDATE tblArtenMemos SET Flag_Sync=0" & strSQL.ToString & " WHERE ID_Art=" & intID_Art
                    Application.NetObjects.Access.Execute(DataBase.Connection, strSQLCmd,, DataBase.Transaction)

                End If

                '###########################
                '## Rote Liste bearbeiten
                '###########################

                oDataRow_Art = Do_GetArtDataRow(oDataSet_tblArtenRLStand, intID_Art)

                ' RLStand values are kept per species in tblArtenRLStand, one column per Red List
                ' number, e.g. RLStand20003 for RL20003.
                blnDataChanged = False
                strSQL.Clear()

                For Each strField In oRLID

                    ' Only lists collected in oRLID are touched, and each gets RoteListeStand; a
                    ' stored value equal to it is left alone. Lists that were not imported keep
                    ' their stored RLStand.
                    If NZ(oDataRow_Art("RLStand" & strField), "").ToString.Trim <> RoteListeStand.ToString.Trim Then
                        blnDataChanged = True
                        strSQL.Append("," & "RLStand" & strField & "=" & RoteListeStand.ToString.Trim)
                        AddChangedItem(oChangedItems, oArtNodeData_New, "RLStand" & strField, NZ(oDataRow_Art("RLStand" & strField), "").ToString.Trim, RoteListeStand.ToString.Trim)
                    End If

                Next

                ' As with the memos, a missing row is created with only the key before the UPDATE.
                If blnDataChanged = True And IsCheckData = False Then

                    If NZ(oDataRow_Art("ID_Art"), 0) = 0 Then
                        strValueNew = "INSERT INTO tblArtenRLStand (ID_Art) VALUES (" & intID_Art & ")"
                        Application.NetObjects.Access.Execute(DataBase.Connection, strValueNew,, DataBase.Transaction)
                    End If

                    strSQLCmd = "UPDATE tblArtenRLStand SET Flag_Sync=0" & strSQL.ToString & " WHERE ID_Art=" & intID_Art
                    Application.NetObjects.Access.Execute(DataBase.Connection, strSQLCmd,, DataBase.Transaction)

                End If




                '############################
                '## Mapping zu Fremdsystemen
                '############################


                For Each strField In oImportFieldsMapping
                    '###################################################################################################################################
                    '## Mapping_ aus Feldnamen entfernen und das Mapping prüfen
                    '###################################################################################################################################
                    SubSystem = strField.Replace("Mapping_", "").Trim

                    ' The subsystem name is the mapping column name without the case-sensitive
                    ' "Mapping_" prefix; its enum ID is stored with new mappings.
                    eSubSystem = Arten_GetIDSubSystem(SubSystem)

                    ' The cell value is the species' ID in that external system; an empty cell
                    ' means the mapping is to be removed.
                    ID_Art_SubSystem = NZ(oDataRow_Import(strField), "")

                    ' The existing mapping is looked up in the snapshot loaded at the start,
                    ' case-insensitively on PostgreSQL and Oracle and by plain comparison
                    ' otherwise.
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eOracle
                            ID_ArtenIDMapping = NZ(Application.NetObjects.Access.DLookup(oDataSet_tblArtenIDMapping, "ID_ArtenIDMapping", "ID_Art=" & intID_Art & " AND UPPER(SubSystem)=UPPER('" & SubSystem.Replace("'", "''") & "')"), 0)
                        Case Else
                            ID_ArtenIDMapping = NZ(Application.NetObjects.Access.DLookup(oDataSet_tblArtenIDMapping, "ID_ArtenIDMapping", "ID_Art=" & intID_Art & " AND SubSystem='" & SubSystem.Replace("'", "''") & "'"), 0)
                    End Select
                    '###################################################################################################################################
                    '## Wenn das ID_Art_SubSystem leer ist, wird die Zuordnung gelöscht -> nur bei existierenden Zuordnungen muss gelöscht werden
                    '###################################################################################################################################

                    If ID_Art_SubSystem.Trim = "" Then

                        ' Removal is soft: the mapping gets Flag_Deleted=1, and when there is no
                        ' mapping an empty cell does nothing.
                        If ID_ArtenIDMapping <> 0 Then
                            strSQL.Clear()
                            strSQL.Append("UPDATE tblArtenIDMapping SET Flag_Deleted=1,Flag_Sync=0" & " WHERE ID_ArtenIDMapping=" & ID_ArtenIDMapping)
                            If IsCheckData = False Then
                                Application.NetObjects.Access.Execute(DataBase.Connection, strSQL.ToString,, DataBase.Transaction)
                            End If
                        End If

                    Else

                        If ID_ArtenIDMapping <> 0 Then

                            strSQL.Clear()

                            ' The WHERE clause also requires the stored ID to differ
                            ' case-insensitively, so an unchanged value updates no row and leaves
                            ' Flag_Sync alone.
                            strSQL.Append("UPDATE tblArtenIDMapping SET Flag_Sync=0" & ",ID_Art_SubSystem='" & ID_Art_SubSystem.Trim.Replace("'", "''") & "'" & " WHERE ID_ArtenIDMapping=" & ID_ArtenIDMapping & " AND UPPER(ID_Art_SubSystem) <> '" & ID_Art_SubSystem.Trim.ToUpper.Replace("'", "''") & "'")

                            If IsCheckData = False Then
                                Application.NetObjects.Access.Execute(DataBase.Connection, strSQL.ToString,, DataBase.Transaction)
                            End If

                        Else

                            ' New mappings take the current minimum ID minus 1, capped to -1 when
                            ' that is not negative. The minimum is read through the transaction
                            ' for each insert, so mappings inserted earlier in this run are
                            ' counted.
                            ID_ArtenIDMapping = Application.NetObjects.Access.DMin(DataBase.Connection, "ID_ArtenIDMapping", "tblArtenIDMapping",, 0, DataBase.Transaction) - 1
                            If ID_ArtenIDMapping > -1 Then ID_ArtenIDMapping = -1

                            strSQL.Clear()

                            strSQL.Append("INSERT INTO tblArtenIDMapping (" & _
                                                            "ID_ArtenIDMapping,ID_Art,SubSystem,ID_SubSystem,ID_Art_SubSystem,Flag_Sync,Flag_Deleted" & _
                                                        ") VALUES (")

                            ' Both the subsystem name and its enum value are stored, with both
                            ' flags 0. Mapping changes are not added to oChangedItems, so they do
                            ' not appear in the result list.
                            strSQL.Append(ID_ArtenIDMapping & "," & _
                                          intID_Art & ",'" & _
                                          SubSystem.Replace("'", "''") & "'," & _
                                          eSubSystem & ",'" & _
                                          ID_Art_SubSystem.Trim.Replace("'", "''") & "',0,0)")

                            If IsCheckData = False Then
                                Application.NetObjects.Access.Execute(DataBase.Connection, strSQL.ToString,, DataBase.Transaction)
                            End If
                        End If

                    End If

                Next


            Next

            ' Closing the progress window before the result dialogs keeps it from staying above
            ' them.
            If Not oProgress Is Nothing Then
                oProgress?.CloseProgress()
                oProgress?.Dispose()
                oProgress = Nothing
            End If

            ' Any collected error shows the error list and skips the commit, so the Finally block
            ' rolls back every change of the run.
            If _ImportErrors.Count > 0 Then
                ShowImportErrorsForm()
            Else

                If oChangedItems.Rows.Count > 0 Then

                    ' The change list is shown read-only in both modes, so a check run previews
                    ' exactly the field changes a real run would make.
                    Dim oForm_Result As New frmShowTable

                    With oForm_Result.GridGroupingEx
                        .AppTitle = Application.Version.AppTitle
                        .InternContextmenuOnHeaders_ShowColumnSelector = False
                        .InternContextmenuOnHeaders_ShowRemoveColumn = False
                        .InternContextmenuOnHeaders_Enabled = False
                        .MultiSelect = True
                        .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
                        .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines
                        .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
                        .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

                        .IsReadOnly = True

                        .BeginUpdate()
                        .SetDataSource(oChangedItems, True, True)
                        .EndUpdate(True)
                        .Refresh()

                    End With

                    With oForm_Result
                        .Text = Application.Version.AppTitle
                        .Heading = "Änderungen durch diesen Import"
                        ' Singular and plural wording of the item count for the description line.
                        If oChangedItems.Rows.Count = 1 Then
                            .Description = "1 Element"
                        Else
                            .Description = oChangedItems.Rows.Count & " Elemente"
                        End If
                        .ShowDialog(Application.System.MainWindow)
                    End With

                Else
                    ' An empty change list is only reported in check mode; a real import goes
                    ' straight to the commit.
                    If IsCheckData = True Then
                        Application.ShowMsgBox_Info("Es werden durch diesen Import keine Änderungen vorgenommen.")
                    End If
                End If

                ' Only reached without errors and outside check mode; this is the single place
                ' where the transaction is committed.
                If IsCheckData = False Then
                    DataBase.CommitTransaction()
                    MessageBox.Show("Der Import wurde abgeschlossen.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If

        Catch ex As Exception
            ' Any exception only shows its message; the Finally block then rolls back, so a
            ' failure in any row discards the whole import.
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

            ' The Finally block runs on every exit (normal end, cancel, errors, exceptions); the
            ' tblArtenRLStand snapshot is not among the DataSets disposed here.
            oDataSet_tblArtenIDMapping?.Dispose()
            oDataSet_tblArtenIDMapping = Nothing

            oDataSet_tblDeletedArten?.Dispose()
            oDataSet_tblDeletedArten = Nothing

            oDataSet_tblArten?.Dispose()
            oDataSet_tblArten = Nothing

            oDataSet_tblArtenMemos?.Dispose()
            oDataSet_tblArtenMemos = Nothing

            ' Called on every exit, including after a successful commit and in check mode, where
            ' no transaction was started.
            DataBase.RollbackTransaction()

            If Not oProgress Is Nothing Then
                oProgress?.CloseProgress()
                oProgress?.Dispose()
                oProgress = Nothing
            End If

            ' Ends the busy state on every exit, in check mode as well, although it was started
            ' only for a real import.
            Application.BusyEnd("ImportReferenzDataBase")

        End Try

    End Sub

#End Region


End Class
