' Drives the export wizard: it decides which pages follow one another, checks each page before
' moving on, saves the chosen options when the wizard finishes, and manages the FFH species and
' habitat-type lists. RefreshEnabled matches the enabled and read-only state of the controls to
' the current option properties and always ends by calling RefreshDesign. RefreshDesign rebuilds
' the successor links from the export mode, the data source mode and the page mode, and lets only
' the last page of the chain finish. BeforeNext calls RefreshEnabled on every forward step and
' cancels the move when the current page's input fails its check. The add and remove helpers fill
' lstFFHArten and lstFFHLRT with items tagged "ID_Art=n" or "ID_LRT=n" and skip any tag already in
' the list.
Imports System.ComponentModel
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraWizard

Namespace DevEx
Partial Public Class frmAssiExportMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Every FFH sub-option depends on ExportFFHData. chkExportFFHSelectedOrte is adjusted again
    ''' further down according to how many places are selected. The final RefreshDesign call keeps
    ''' the page chain in step with any option just changed.
    ''' </summary>
    Private Sub RefreshEnabled()
        chkFFHArten.Enabled = ExportFFHData
        chkFFHLRT.Enabled = ExportFFHData
        chkFFHZeitraum.Enabled = ExportFFHData
        chkFFHBundesland.Enabled = ExportFFHData
        chkExportFFHBeobachtungen.Enabled = ExportFFHData
        chkExportFFHSelectedOrte.Enabled = ExportFFHData

        ' When FFHZeitraum is off, the period combos become read-only rather than disabled, so
        ' their values stay visible.
        cboFFHZeitraumBis.IsReadOnly = Not FFHZeitraum
        cboFFHZeitraumVon.IsReadOnly = Not FFHZeitraum

        cboBundesland.Enabled = FFHBundesland

        ' Both the read-only and the enabled state follow the same test: the documents file field
        ' is editable only while txtExportDocuments_FilesOnline holds exactly the string "1".
        txtDocuments_FilesOnline.IsReadOnly = txtExportDocuments_FilesOnline.Value <> "1"
        txtDocuments_FilesOnline.Enabled = txtExportDocuments_FilesOnline.Value = "1"

        If ExportFFHData Then
            ' The label shows the number of selected places, for example 3 gives "(3 Orte
            ' ausgewählt)". With zero places the box is also unchecked and disabled, so the export
            ' can never ask for selected places when none exist.
            Select Case _App.GUID_Orte_Export.Count
                Case 0
                    chkExportFFHSelectedOrte.Text = "Ausgewählte &Orte für Export verwenden (keine Orte ausgewählt)"
                    chkExportFFHSelectedOrte.Enabled = False
                    chkExportFFHSelectedOrte.Checked = False
                Case 1
                    chkExportFFHSelectedOrte.Text = "Ausgewählte &Orte für Export verwenden (1 Ort ausgewählt)"
                    chkExportFFHSelectedOrte.Enabled = True
                Case Else
                    chkExportFFHSelectedOrte.Text = "Ausgewählte &Orte für Export verwenden (" & _App.GUID_Orte_Export.Count & " Orte ausgewählt)"
                    chkExportFFHSelectedOrte.Enabled = True
            End Select
        Else
            ' With FFH export off, the check is cleared as well as disabled, so the Finish handler
            ' saves "0" for this option.
            chkExportFFHSelectedOrte.Enabled = False
            chkExportFFHSelectedOrte.Checked = False
        End If

        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Builds the successor chain in three stages: a head that depends on the mode, then Properties
    ''' to RemoveItems to MasterData, then a tail that starts at MasterData.
    ''' </summary>
    Private Sub RefreshDesign()
        ' The head is Datasource followed by Filename for file export or by OnlineData for online
        ' export. In DataBase data-source mode that page links straight to MasterData; otherwise
        ' Properties comes in between. Any other mode value leaves the head links unchanged.
        Select Case _MBCEExportModus
            Case eMBCEExportModus.File
                Me.Text = "Export als MultiBaseCS Datenbank"
                WizardControl.FolgeseiteSetzen(Page_Datasource, Page_Filename)
                If DataSourceModus = eDataSourceMode.DataBase Then
                    WizardControl.FolgeseiteSetzen(Page_Filename, Page_MasterData)
                Else
                    WizardControl.FolgeseiteSetzen(Page_Filename, Page_Properties)
                    WizardControl.FolgeseiteSetzen(Page_Properties, Page_MasterData)
                End If
            Case eMBCEExportModus.Online
                Me.Text = "Export in den MultiBaseCS Online-Speicher"
                WizardControl.FolgeseiteSetzen(Page_Datasource, Page_OnlineData)
                If DataSourceModus = eDataSourceMode.DataBase Then
                    WizardControl.FolgeseiteSetzen(Page_OnlineData, Page_MasterData)
                Else
                    WizardControl.FolgeseiteSetzen(Page_OnlineData, Page_Properties)
                    WizardControl.FolgeseiteSetzen(Page_Properties, Page_MasterData)
                End If
        End Select

        ' This runs after the mode block and overwrites the Properties successor set there. For
        ' treeXT the RemoveItems page is never linked.
        ' set aside: eApplicationType (treeXT) is declared nowhere: If Application.Version.AppType = eApplicationType.treeXT Then
            ' set aside: eApplicationType (treeXT) is declared nowhere: WizardControl.FolgeseiteSetzen(Page_Properties, Page_MasterData)
        ' set aside: eApplicationType (treeXT) is declared nowhere: Else
            WizardControl.FolgeseiteSetzen(Page_Properties, Page_RemoveItems)
            ' RemoveItems always leads to MasterData, so each path through the head reaches the
            ' tail built below.
            WizardControl.FolgeseiteSetzen(Page_RemoveItems, Page_MasterData)
        ' set aside: eApplicationType (treeXT) is declared nowhere: End If

        Dim FarbDaten As Boolean
        Dim LucaDaten As Boolean
        Dim lstPages As New List(Of WizardPage)

        ' FarbDaten is set for ExcludeNone or ExcludeLockStatus, and LucaDaten for ExcludeNone or
        ' ExcludeFFH. Any other page mode leaves both false, and the tail is then MasterData
        ' alone.
        FarbDaten = _AssiPageModus = eAssiPageModus.ExcludeNone OrElse _AssiPageModus = eAssiPageModus.ExcludeLockStatus
        LucaDaten = _AssiPageModus = eAssiPageModus.ExcludeNone OrElse _AssiPageModus = eAssiPageModus.ExcludeFFH

        ' MasterData always comes first in the tail, so the list is never empty and the loop below
        ' always marks at least one finish page.
        lstPages.Add(Page_MasterData)

        ' The species and LRT pages are added only when the FFH page is included and their own
        ' option is set.
        If FarbDaten Then
            lstPages.Add(Page_FFHDaten)
            If FFHArten Then lstPages.Add(Page_FFHDaten_Arten)
            If FFHLRT Then lstPages.Add(Page_FFHDaten_LRT)
        End If

        If LucaDaten Then
            lstPages.Add(Page_LockStatus)
        End If

        ' Each page links to the next one, and only the last gets no successor and Finish.
        ' Example: ExcludeLockStatus with FFHArten on and FFHLRT off gives MasterData, then
        ' FFHDaten, then FFHDaten_Arten, and only FFHDaten_Arten offers Finish.
        For intPage As Integer = 0 To lstPages.Count - 1
            Dim _LastPage As Boolean = intPage = lstPages.Count - 1
            lstPages(intPage).AllowNext = Not _LastPage
            lstPages(intPage).AllowFinish = _LastPage
            If _LastPage Then
                WizardControl.FolgeseiteSetzen(lstPages(intPage), Nothing)
            Else
                WizardControl.FolgeseiteSetzen(lstPages(intPage), lstPages(intPage + 1))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Cancel closes the form without saving any settings.
    ''' </summary>
    Private Sub WizardControl_CancelClick(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' DialogResult is set before Close so that the caller of ShowDialog receives OK.
    ''' </summary>
    Private Sub WizardControl_FinishClick(sender As Object, e As EventArgs) Handles WizardControl.Finish
        Me.DialogResult = DialogResult.OK

        ' Einstellungen sichern
        With _App.NetObjects.Registry
            ' The period bounds are written only when they are greater than zero, so an unset
            ' value does not overwrite the stored one.
            If FFHZeitraumEnde > 0 Then .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHZeitraumBis", FFHZeitraumEnde)
            If FFHZeitraumStart > 0 Then .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHZeitraumVon", FFHZeitraumStart)
            ' Boolean options are stored as the strings "1" and "0".
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDocuments_ToFile", IIf(ExportDocuments_ToFile, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportFFHData", IIf(ExportFFHData, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHZeitraum", IIf(FFHZeitraum, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHArten", IIf(FFHArten, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHLRT", IIf(FFHLRT, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHBundesland", IIf(FFHBundesland, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportFFHBeobachtungen", IIf(ExportFFHBeobachtungen, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportFFHSelectedOrte", IIf(ExportFFHSelectedOrte, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHBundeslandValue", FFHBundeslandValue)
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDeleted", IIf(ExportDeleted_Beobachtungen, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDeletedMasterdata", IIf(ExportDeleted_Masterdata, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportKorrekturElemente", IIf(ExportKorrekturElemente, "1", "0"))

            ' The master-data choices are read directly from their checkboxes, not from
            ' properties.
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataAtlas", IIf(chkMasterDataAtlas.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataBeobachter", IIf(chkMasterDataBeobachter.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataHerkunft", IIf(chkMasterDataHerkunft.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataOrte", IIf(chkMasterDataOrte.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataSammlung", IIf(chkMasterDataSammlung.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataRegionen", IIf(chkMasterDataRegionen.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MasterDataLiteratur", IIf(chkMasterDataLiteratur.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileName", FileName)
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportDocumentsFileName", ExportDocumentsFileName)

            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StorageEMail", StorageEMail)
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StorageUserName", StorageUserName)

            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RemoveItems_Bemerkung", IIf(chkRemoveItems_Bemerkung.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RemoveItems_Beobachter", IIf(chkRemoveItems_Beobachter.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RemoveItems_Bestimmer", IIf(chkRemoveItems_Bestimmer.Checked, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RemoveItems_Ortsbezeichnung", IIf(chkRemoveItems_Ortsbezeichnung.Checked, "1", "0"))
        End With

        Close()
    End Sub

    ''' <summary>
    ''' RefreshEnabled runs before any check, so the links are current before the wizard moves. A
    ''' failed check sets e.Cancel and exits early, which also skips the cursor reset at the end.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
        RefreshEnabled()

        ' Überprüfung vor der nächsten Seite
        Select Case WizardControl.SelectedPage.Name
            ' Leaving the data source page rebuilds the chain and refreshes the buttons, because
            ' the data source mode chosen there decides whether Properties is included.
            Case Page_Datasource.Name
                RefreshDesign()
                RefreshButtons()
            ' The Properties page has no check.
            Case Page_Properties.Name
            Case Page_FFHDaten.Name
                If FFHZeitraum Then
                    ' The check runs only when FFHZeitraum is set. A start later than the end is
                    ' rejected, while equal bounds pass.
                    If FFHZeitraumStart > FFHZeitraumEnde Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Zeitraum", "Bitte geben Sie einen gültigen Zeitraum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            Case Page_Filename.Name
                ' The checks run in order: empty name, invalid path, then an extension other than
                ' .mbce or .xml. The extension test ignores case, so "Export.MBCE" passes.
                ' Writability and overwrite are checked last.
                If txtFileName.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ausgabedatei angegeben", "Bitte geben Sie eine Ausgabedatei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                ElseIf Not NORNERIO.Standard.Components.clsGlobalFunctions.CheckFilePath(txtFileName.Value.Trim) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Ausgabedatei", "Bitte geben Sie eine gültige Ausgabedatei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                ElseIf Not {".mbce", ".xml"}.Contains(Path.GetExtension(txtFileName.Value).Trim.ToLower) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Ausgabedatei", "Bitte geben Sie eine gültige Ausgabedatei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                Else
                    ' When chkAddWorkerItems is checked, the write-permission and overwrite checks
                    ' are skipped and the name is recorded as confirmed straight away.
                    If Not chkAddWorkerItems.Checked Then
                        If Not NORNERIO.Standard.Components.clsGlobalFunctions.CanWrite(Path.GetDirectoryName(txtFileName.Value)) Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Schreibrechte", "Bitte prüfen Sie, ob Sie Schreibrechte im Ausgabeverzeichnis haben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            e.Cancel = True
                            Exit Sub
                        ElseIf File.Exists(txtFileName.Value) AndAlso txtFileName.Value.Trim.ToLower <> _FileName_ReplaceConfirmed.Trim.ToLower Then
                            If clsTaskDialog.ZeigeMeldung(Nothing, "Ausgabedatei überschreiben?", "Die angegebene Ausgabedatei ist bereits vorhanden." & vbNewLine & vbNewLine & "Möchten Sie die Ausgabedatei wirklich überschreiben?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                                e.Cancel = True
                                Exit Sub
                            Else
                                _FileName_ReplaceConfirmed = txtFileName.Value
                            End If
                        End If
                    Else
                        _FileName_ReplaceConfirmed = txtFileName.Value
                    End If
                End If
            ' Only the first missing field is reported. The documents file is required only when
            ' the online documents flag is "1".
            Case Page_OnlineData.Name
                If txtStorageUserName.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Name angegeben", "Bitte geben Sie Ihren Namen an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                ElseIf txtStorageEMail.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine E-Mail-Adresse angegeben", "Bitte geben Sie Ihre E-Mail-Adresse an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                ElseIf txtStorageDescription.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Beschreibung angegeben", "Bitte geben Sie eine Beschreibung zum Inhalt Ihres Datenpaketes an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                ElseIf txtExportDocuments_FilesOnline.Value = "1" AndAlso txtDocuments_FilesOnline.Value.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ausgabedatei für Bilder angegeben", "Bitte geben Sie eine Ausgabedatei für die Bilder und Dokumente an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If
        End Select

        ' This is reached only when every check for the page has passed.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The search form is kept in _App.Objects under SearchArt and is created only the first time.
    ''' It is then fetched from there, so a new form and a reused form take the same path.
    ''' </summary>
    Private Sub FFHArtHinzufuegen()
        UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor show before the search form is prepared.
        System.Windows.Forms.Application.DoEvents()

        Dim objArt As clsArt
        Dim item As ListViewItem
        Dim _frm As frmSearchArt

        If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) Then
            _frm = New frmSearchArt(_App)
            _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, _frm)
        End If

        _frm = _App.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt)
        With _frm
            .UseFilterArtentyp = False
            ' The shared form is restricted to FFH species with multi-select for this call.
            ' OnlyFHH is reset afterwards, whatever the dialog result.
            .OnlyFHH = True
            .MultiSelect = True
            .RefreshForm()
            If .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
                lstFFHArten.Sorted = True
                lstFFHArten.DisplayMember = "Text"
                lstFFHArten.ValueMember = "Tag"
                ' Each selected ID loads a clsArt. The item gets the display text and the tag
                ' "ID_Art=" followed by the ID, and is skipped if that tag is already in the list.
                For Each strID_Art As Integer In _frm.Selected_ID_Arts
                    objArt = New clsArt(_App, strID_Art)
                    item = New ListViewItem(objArt.DisplayText())
                    item.Tag = "ID_Art=" & objArt.ID_Art
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsTagStringInListViewItems(lstFFHArten, item.Tag) Then lstFFHArten.Items.Add(item)
                Next
                lstFFHArten.Sorted = True
                lstFFHArten.DisplayMember = "Text"
                lstFFHArten.ValueMember = "Tag"
            End If
            .OnlyFHH = False
        End With

        UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A new list-search form is created on each call and disposed by Using. It shows the FFHLRT
    ''' dataset with only its display column visible and keeps ID_LRT as the hidden index.
    ''' </summary>
    Private Sub FFHLRTHinzufuegen()
        Using frmListSearch As New frmListSearch("", "")
            Dim strVisibleColumns As New List(Of String)

            UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            strVisibleColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT))

            _App.NetObjects.Functions.SetStyle_ListSearch(frmListSearch, _App)
            With frmListSearch
                .Datatable = _App.NetObjects.ComboBoxDatasets.StdDatatable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
                .IndexColumn = "ID_LRT"
                .Text = "LRT-Typen auswählen"
                .HeaderTitle = "Verfügbare LRT-Typen"
                .ShowIndexColumn = False
                .VisibleColumns = strVisibleColumns
                .MultiSelect = True
            End With

            UseWaitCursor = False
            Me.Cursor = Cursors.Default

            ' Only rows whose ID_LRT is numeric are added. Their tag is "ID_LRT=" followed by the
            ' integer, so 3 becomes "ID_LRT=3", and a tag already in the list is skipped.
            If frmListSearch.ShowDialog(Me) = DialogResult.OK Then
                For intLauf As Integer = 0 To frmListSearch.SelectedValues.Count - 1
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(frmListSearch.SelectedValue(intLauf, "ID_LRT")) Then
                        Dim item As ListViewItem
                        item = New ListViewItem(frmListSearch.SelectedValue(intLauf, "Bezeichnung").ToString)
                        item.Tag = "ID_LRT" & "=" & CInt(frmListSearch.SelectedValue(intLauf, "ID_LRT"))
                        If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsTagStringInListViewItems(lstFFHLRT, item.Tag) Then lstFFHLRT.Items.Add(item)
                    End If
                Next
            End If
        End Using

        ' Sorting and member settings are applied after the dialog closes, whether or not anything
        ' was chosen.
        lstFFHLRT.Sorted = True
        lstFFHLRT.DisplayMember = "Text"
        lstFFHLRT.ValueMember = "Tag"

        UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Removes every species entry. Nothing else tracks them, so no other state needs resetting.
    ''' </summary>
    Private Sub FFHArtenLeeren()
        lstFFHArten.Items.Clear()
    End Sub

    Private Sub FFHLRTLeeren()
        lstFFHLRT.Items.Clear()
    End Sub

    ''' <summary>
    ''' Does nothing when nothing is selected. Otherwise it walks the selection from last to first;
    ''' with indices in ascending order, for example 1 and 4, it removes 4 before 1, so the earlier
    ''' removal does not shift an index still waiting.
    ''' </summary>
    Private Sub FFHArtEntfernen()
        If lstFFHArten.SelectedItems.Count = 0 Then Exit Sub
        For intLauf As Integer = lstFFHArten.SelectedIndices.Count - 1 To 0 Step -1
            lstFFHArten.Items.RemoveAt(lstFFHArten.SelectedIndices.Item(intLauf))
        Next
    End Sub

    ''' <summary>
    ''' Uses the same last-to-first removal as the species list, for the same reason.
    ''' </summary>
    Private Sub FFHLRTEntfernen()
        If lstFFHLRT.SelectedItems.Count = 0 Then Exit Sub
        For intLauf As Integer = lstFFHLRT.SelectedIndices.Count - 1 To 0 Step -1
            lstFFHLRT.Items.RemoveAt(lstFFHLRT.SelectedIndices.Item(intLauf))
        Next
    End Sub

End Class
End Namespace
