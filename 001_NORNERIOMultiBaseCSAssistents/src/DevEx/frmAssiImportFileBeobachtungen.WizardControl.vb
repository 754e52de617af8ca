' Handles the navigation of the wizard for importing observations from a file: choosing the source
' file, checking each page before the user moves on, showing help, and saving the settings or
' discarding state when the wizard closes. The file button remembers the chosen path in the
' registry and passes it to RefreshTables. WizardControl_BeforeNext checks the shared mapping
' state (_AllFields, FieldMapping, _DistinctValues, ValueMapping) and sets e.Cancel to keep the
' user on a page. Leaving the field mapping page calls RefreshDistinctValues_ValueMapping, which
' fills the distinct values that the reference mapping check later compares against ValueMapping.
' Finish saves all mappings through StoreDataToRegistry before closing with OK, and
' CloseConnections releases the loaded tables, lookups and, if asked, the source data and the
' user's mappings.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports DevExpress.XtraWizard

Namespace DevEx
    Partial Public Class frmAssiImportFileBeobachtungen
        Inherits frmBase

#Region "Private Fields"

#End Region

#Region "Private Constructors"

#End Region

#Region "Public Properties"

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Saves the chosen source field names under cRegistryName, with a key set that depends on
        ''' ImportMode. DataTable mode also saves the coordinate, EPSG, MTB, MTBQ and raster fields
        ''' under plain keys. Features mode saves only the place-related fields, under keys prefixed
        ''' "FieldName_Features_". ImportMode None saves no field names, but the mappings and the
        ''' checkbox below are still saved. WizardControl_Finish calls this before closing with OK;
        ''' Cancel does not call it, so an aborted run leaves earlier settings as they were.
        ''' </summary>
        Private Sub StoreDataToRegistry()
            Select Case ImportMode
                Case eImportMode.DataTable
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_X", FieldName_X)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Y", FieldName_Y)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_EPSG", FieldName_EPSG)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_MTB", FieldName_MTB)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_MTBQ", FieldName_MTBQ)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Raster", FieldName_Raster)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Toleranz", FieldName_Toleranz)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Biotop", FieldName_Biotop)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Region", FieldName_Region)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_OrtsbezeichnungZusatz", FieldName_OrtsbezeichnungZusatz)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Ortsbezeichnung", FieldName_Ortsbezeichnung)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Hoehe", FieldName_Hoehe)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_GUID_Ort", FieldName_GUID_Ort)
                Case eImportMode.Features
                    ' These keys read the same properties as the DataTable branch but use
                    ' different names, so one mode's saved field choices never overwrite the
                    ' other's.
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_Toleranz", FieldName_Toleranz)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_Biotop", FieldName_Biotop)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_Region", FieldName_Region)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_OrtsbezeichnungZusatz", FieldName_OrtsbezeichnungZusatz)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_Ortsbezeichnung", FieldName_Ortsbezeichnung)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_Hoehe", FieldName_Hoehe)
                    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_GUID_Ort", FieldName_GUID_Ort)
            End Select

            ' Each FieldMapping entry is saved in its own registry section under the source field
            ' key. Only the target field's Key is written, not the whole clsImportTargetField.
            For Each KVP As KeyValuePair(Of String, clsImportTargetField) In FieldMapping
                Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, "Assistents.frmAssiImportFileBeobachtungen_FieldMapping", KVP.Key, KVP.Value.Key)
            Next

            ' The ReferenceMapping check below looks up entries by target key & "|" & trimmed,
            ' upper-cased value, so saved keys must follow that form to count as mapped.
            For Each KVP As KeyValuePair(Of String, String) In ValueMapping
                Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, "Assistents.frmAssiImportFileBeobachtungen_ValueMapping", KVP.Key, KVP.Value)
            Next

            ' The checkbox state is saved as the string "1" or "0", not as a Boolean.
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "EscapeOptimizeBeobachterNames", IIf(chkEscapeOptimizeBeobachterNames.Checked, "1", "0"))
        End Sub

        ''' <summary>
        ''' Every listed ImportMode, None included, opens the same help context with an empty topic.
        ''' Nothing is shown while Application is Nothing.
        ''' </summary>
        Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
            If Application IsNot Nothing Then
                Select Case ImportMode
                    Case eImportMode.DataTable : Application.System.ShowHelp(clsEnums.eHelpContext.Import_Universal, "")
                    Case eImportMode.Features : Application.System.ShowHelp(clsEnums.eHelpContext.Import_Universal, "")
                    Case eImportMode.None : Application.System.ShowHelp(clsEnums.eHelpContext.Import_Universal, "")
                End Select
            End If
        End Sub

        ''' <summary>
        ''' Closing through Cancel skips StoreDataToRegistry, so the mappings made in this session
        ''' are not saved.
        ''' </summary>
        Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
            DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub

        ''' <summary>
        ''' Settings are saved before DialogResult is set. If saving throws, the form neither
        ''' reports OK nor closes.
        ''' </summary>
        Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
            StoreDataToRegistry()
            DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        ''' <summary>
        ''' Checks the page being left, matched by its Name; setting e.Cancel keeps the wizard on
        ''' that page. Both builders are used only for the ReferenceMapping page: the first collects
        ''' the unmapped values, the second builds the full dialog text.
        ''' </summary>
        Private Sub WizardControl_BeforeNext(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
            Dim TextMissingValueMapping As New StringBuilder()
            Dim TextMissingValueMapping2 As New StringBuilder()

            Select Case WizardControl.SelectedPage.Name
                Case Page_File.Name
                    ' An empty or whitespace-only file name blocks first. A given file without a
                    ' loaded _Import_DataTable blocks with one of two messages: one when no table
                    ' name was chosen, another when a name exists but gave no table.
                    If Filename.Trim() = "" Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Importdatei angegeben", "Bitte geben Sie eine Importdatei an.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                    ElseIf _Import_DataTable Is Nothing Then
                        If TableName.Trim() = "" Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Importtabelle ausgewählt", "Bitte wählen Sie eine Importtabelle aus.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Else
                            clsTaskDialog.ZeigeMeldung(Nothing, "Keine gültige Importtabelle ausgewählt", "Bitte wählen Sie eine gültige Importtabelle aus.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        End If
                        e.Cancel = True
                    End If

                ' Leaving the find-point page needs no check.
                Case Page_Fundpunkt.Name
                    ' nix

                Case Page_Fundort.Name
                    ' Only the Zuordnen mode needs a place field, and either the name
                    ' or the GUID field is sufficient. Any other mode passes without a check.
                    Select Case CreateOrtszuordnung
                        Case clsEnums.eCreateOrtszuordnung.Zuordnen
                            ' Trim makes a field name that is only whitespace count as unassigned.
                            If FieldName_Ortsbezeichnung.Trim() = "" AndAlso
                               FieldName_GUID_Ort.Trim() = "" Then
                                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ortszuordnung möglich", "Um eine Ortszuordnung herstellen zu können, muss dem Zielfeld «Ortsbezeichnung» oder dem Zielfeld «GUID_Ort» ein Feld aus der Importdatei zugewiesen werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                e.Cancel = True
                            End If
                    End Select

                ' Two soft checks are made. The first looks for source fields that pass
                ' IsMappingField but have no FieldMapping entry. The second looks for target keys
                ' that more than one source field maps to. Targets of type Zusatz_UserField may be
                ' used more than once.
                Case Page_FieldMapping.Name
                    Dim List_ZuordnungsInkomplett As New List(Of String)
                    Dim List_MehrfachZuordnung As New List(Of String)

                    For Each KVP As KeyValuePair(Of String, String) In _AllFields
                        If Not IsMappingField(KVP.Key) Then Continue For

                        If FieldMapping.ContainsKey(KVP.Key) = False Then
                            List_ZuordnungsInkomplett.Add(KVP.Value)
                        End If
                    Next

                    Dim List_FieldMapping As New List(Of String)
                    For Each KVP As KeyValuePair(Of String, clsImportTargetField) In FieldMapping
                        If KVP.Value.FieldType = clsEnums.eImportTargetFieldType.Zusatz_UserField Then Continue For

                        If List_FieldMapping.Contains(KVP.Value.Key) Then
                            ' A duplicate target is listed once for each extra use. For example,
                            ' three source fields mapped to the target "Art" add its FieldName
                            ' twice.
                            List_MehrfachZuordnung.Add(KVP.Value.FieldName)
                        Else
                            List_FieldMapping.Add(KVP.Value.Key)
                        End If
                    Next

                    ' These problems are only warnings. Any dialog result other than Cancel lets
                    ' the user continue with the mapping as it stands.
                    If List_ZuordnungsInkomplett.Count > 0 OrElse List_MehrfachZuordnung.Count > 0 Then
                        Using frmSM As frmShowMsg = New frmShowMsg()
                            frmSM.Text = "Feldzuordnung prüfen"
                            frmSM.MessageIcon = frmShowMsg.eIcon.Warning
                            frmSM.MessageText_AddItem("In Ihrer Feldzuordnung sind möglicherweise Unstimmigkeiten vorhanden.<br/>Möchten Sie den Import mit dieser Feldzuordnung wirklich vornehmen?", "font-family: Segoe UI, sans-serif; font-size:9pt;")

                            If List_ZuordnungsInkomplett.Count > 0 Then
                                frmSM.MessageText_AddItem("Felder ohne Feldzuordnung:", "font-family: Segoe UI, sans-serif; font-size:9pt;")
                                frmSM.MessageText_List_Start()
                                For Each Zeile As String In List_ZuordnungsInkomplett
                                    frmSM.MessageText_List_AddItem(Zeile, "font-family: Segoe UI, sans-serif; font-size:9pt;")
                                Next
                                frmSM.MessageText_List_Ende()
                            End If

                            If List_MehrfachZuordnung.Count > 0 Then
                                frmSM.MessageText_AddItem("Felder mit mehrfacher Feldzuordnung:", "font-family: Segoe UI, sans-serif; font-size:9pt;")
                                frmSM.MessageText_List_Start()
                                For Each Zeile As String In List_MehrfachZuordnung
                                    frmSM.MessageText_List_AddItem(Zeile, "font-family: Segoe UI, sans-serif; font-size:9pt;")
                                Next
                                frmSM.MessageText_List_Ende()
                            End If

                            If frmSM.ShowDialog(Application.System.MainWindow) = DialogResult.Cancel Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        End Using
                    End If

                    ' Distinct values are reloaded each time the user leaves this page, so the
                    ' next page works on data that matches the current field mapping. A False
                    ' result keeps the user here.
                    Dim Ok As Boolean = RefreshDistinctValues_ValueMapping()
                    If Not Ok Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' The return value of this call is not used, so it cannot block navigation
                    ' here.
                    WarneVorDatensaetzenOhneArtangabe()

                ' Collects every distinct import value that has no ValueMapping entry, for targets
                ' of type Extended_Art or Data_With_Reference_ID. Targets missing from
                ' _DistinctValues or with no values are skipped.
                Case Page_ReferenceMapping.Name
                    For Each KVP As KeyValuePair(Of String, clsImportTargetField) In ImportTargetFields.List
                        Select Case KVP.Value.FieldType
                            Case clsEnums.eImportTargetFieldType.Extended_Art,
                                 clsEnums.eImportTargetFieldType.Data_With_Reference_ID
                                ' Relevante Zielfelder: OK
                            Case Else
                                Continue For                    ' Andere Zielfelder werden gar nicht benötigt
                        End Select

                        If _DistinctValues.ContainsKey(KVP.Key) = False Then
                            Continue For
                        ElseIf _DistinctValues(KVP.Key).Values.Count = 0 Then
                            Continue For
                        End If

                        For Each VerzeichnisWert As String In _DistinctValues(KVP.Key).Values
                            ' The lookup ignores case and outer whitespace. For example, target
                            ' key "Art" with the value " parus major " is looked up as "Art|PARUS
                            ' MAJOR".
                            If ValueMapping.ContainsKey(KVP.Key & "|" & VerzeichnisWert.Trim().ToUpper()) Then
                                Continue For
                            End If

                            ' A newline goes between entries, never before the first, so the list
                            ' has no leading blank line.
                            If TextMissingValueMapping.Length > 0 Then
                                TextMissingValueMapping.Append(vbNewLine)
                            End If
                            TextMissingValueMapping.Append("- " & KVP.Value.Caption & ": " & VerzeichnisWert.Trim())
                        Next
                    Next

                    If TextMissingValueMapping.Length > 0 Then
                        TextMissingValueMapping2.Append("In Ihrer Wertzuordnung sind möglicherweise Unstimmigkeiten vorhanden." & vbNewLine & vbNewLine & "Möchten Sie den Import mit dieser Wertzuordnung wirklich vornehmen?" & vbNewLine)
                        ' Once the collected list reaches 10000 characters it is left out
                        ' entirely, and the dialog shows only the question. This keeps the message
                        ' box a manageable size.
                        If TextMissingValueMapping.Length < 10000 Then
                            TextMissingValueMapping2.Append(vbNewLine & "Werte ohne Wertzuordnung:" & vbNewLine)
                            TextMissingValueMapping2.Append(TextMissingValueMapping.ToString())
                            TextMissingValueMapping2.Append(vbNewLine)
                        End If

                        ' Yes is the default button. No, or any other way of closing the dialog,
                        ' keeps the user on the page.
                        If clsTaskDialog.ZeigeMeldung(Nothing, "Import trotz fehlender Wertzuordnungen fortsetzen?", TextMissingValueMapping2.ToString(), Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Builds the file filter from the application type. Docs allows only spreadsheets, and
        ''' development builds also offer GeoPackages. FilterIndex is 1-based and points at the
        ''' final "Alle unterstützten Formate" entry of each list: 3, 6 or 5.
        ''' </summary>
        Private Sub txtFileName_ButtonClick(Sender As Object) Handles txtFileName.ButtonClick
            Dim ofd As New OpenFileDialog()
            Dim sLastFile As String = ""

            With ofd
                If Application.Version.AppType = clsEnums.eAppType.Docs Then
                    .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|" +
                              "OpenDocument Spreadsheet (*.ods)|*.ods|" +
                              "Alle unterstützten Formate|*.xlsx;*.ods"
                    .FilterIndex = 3
                Else
                    If Application.Version.Entwicklung Then
                        .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|" +
                                  "OpenDocument Spreadsheet (*.ods)|*.ods|" +
                                  "Microsoft Access-Datenbanken (*.mdb, *.accdb)|*.mdb;*.accdb|" +
                                  "ESRI Shape-Dateien (*.shp)|*.shp|" +
                                  "Geo-Packages (*.gpkg)|*.gpkg|" +
                                  "Alle unterstützten Formate|*.shp;*.mdb;*.xlsx;*.ods;*.accdb;*.gpkg"
                        .FilterIndex = 6
                    Else
                        .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|" +
                                  "OpenDocument Spreadsheet (*.ods)|*.ods|" +
                                  "Microsoft Access-Datenbanken (*.mdb, *.accdb)|*.mdb;*.accdb|" +
                                  "ESRI Shape-Dateien (*.shp)|*.shp|" +
                                  "Alle unterstützten Formate|*.shp;*.mdb;*.xlsx;*.ods;*.accdb"
                        .FilterIndex = 5
                    End If
                End If
                .Title = "Beobachtungen importieren"

                ' Only the folder of the last imported file is used, as the dialog's starting
                ' folder. If no file was stored, the empty string leaves the start folder to the
                ' dialog.
                sLastFile = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastImportFile", "")
                If sLastFile <> "" Then
                    Dim FI As New IO.FileInfo(sLastFile)
                    sLastFile = FI.DirectoryName
                End If
                .InitialDirectory = sLastFile

                .CheckPathExists = True
                ' RestoreDirectory resets the process's current directory after the dialog closes,
                ' so browsing does not change it for the rest of the application.
                .RestoreDirectory = True

                If .ShowDialog(Me) <> DialogResult.OK Then
                    Exit Sub
                End If

                sLastFile = .FileName
            End With

            ' Guards against an accepted dialog that returns no file name.
            If sLastFile = "" Then Exit Sub

            ' In Docs mode a typed name can get past the filter. Any extension other than .xlsx or
            ' .ods is silently rejected, and the path is neither saved nor loaded.
            If Application.Version.AppType = clsEnums.eAppType.Docs Then
                Select Case IO.Path.GetExtension(sLastFile).Trim().ToLower()
                    Case ".xlsx", ".ods"        ' OK
                    Case Else
                        Exit Sub
                End Select
            End If

            ' The path is saved before the tables are loaded, so it is remembered even if loading
            ' fails.
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastImportFile", sLastFile)

            ofd = Nothing
            ' The accepted path is handed to RefreshTables.
            RefreshTables(sLastFile)
        End Sub

        ''' <summary>
        ''' Releases the state built from the loaded file. The mapping tables are disposed,
        ''' _AllFields and _DistinctValues are cleared but kept, and _ImportTargetFields and
        ''' _ArtLookup are dropped. With DisposeImportData False, the source data and the user's
        ''' FieldMapping and ValueMapping stay in place.
        ''' </summary>
        Private Sub CloseConnections(DisposeImportData As Boolean)
            If _DataTable_FieldMapping IsNot Nothing Then
                _DataTable_FieldMapping.Dispose()
                _DataTable_FieldMapping = Nothing
            End If
            If _DataTable_ValueMapping IsNot Nothing Then
                _DataTable_ValueMapping.Dispose()
                _DataTable_ValueMapping = Nothing
            End If
            ' Clearing rather than setting to Nothing keeps these dictionaries usable.
            ' WizardControl_BeforeNext loops over _AllFields and indexes _DistinctValues without a
            ' null check.
            If _AllFields IsNot Nothing Then
                _AllFields.Clear()
            End If
            If _DistinctValues IsNot Nothing Then
                _DistinctValues.Clear()
            End If
            ' The target field list is only dereferenced here, not disposed.
            If _ImportTargetFields IsNot Nothing Then
                _ImportTargetFields = Nothing
            End If
            If _ArtLookup IsNot Nothing Then
                _ArtLookup.Clear()
                _ArtLookup = Nothing
            End If

            ' Only this branch discards the source data and the user-made mappings.
            If DisposeImportData Then
                If _Import_DataTable IsNot Nothing Then
                    _Import_DataTable.Dispose()
                    _Import_DataTable = Nothing
                End If

                ' Features are released by dropping the reference; no Dispose is called on them.
                If _Import_Features IsNot Nothing Then
                    _Import_Features = Nothing
                End If

                If FieldMapping IsNot Nothing Then
                    FieldMapping.Clear()
                End If

                If ValueMapping IsNot Nothing Then
                    ValueMapping.Clear()
                End If
            End If
        End Sub

#End Region

    End Class
End Namespace
