' Drives an import wizard for MultiBaseCS data. It enables dependent option checkboxes, rebuilds
' the chain of wizard pages from the current option flags, and checks input whenever the user
' moves forward. On finish the wizard either reports OK or, when the worker item box is checked,
' stores the chosen options as one or more worker items and reports Cancel. RefreshDesign and
' RefreshEnabled both end in SeitenfolgeAufbauen, so any change of mode or option also refreshes
' the page order. The option properties (Changed…, FFH…, Used…) are shared by the page builder,
' the Next checks, the registry save and SetWorkerItemProperties.
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components

Imports System.ComponentModel
Imports System.Text.Json

Imports DevExpress.XtraWizard
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraBars.Docking2010
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraWizard.ViewInfo
Imports Microsoft.Samples

Namespace DevEx
Partial Public Class frmAssiImportMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Turns on each sub-option checkbox only while its parent option is on, then rebuilds the page
    ''' chain, because some of these options decide which pages exist.
    ''' </summary>
    Private Sub RefreshEnabled()

        chkFFHArten.Enabled = ImportFFHData
        chkFFHLRT.Enabled = ImportFFHData
        chkFFHZeitraum.Enabled = ImportFFHData
        ' The period combos stay enabled but become read-only while FFHZeitraum is off, so the
        ' values they hold are kept and still reach FFHZeitraumStart and FFHZeitraumEnde.
        cboFFHZeitraumBis.IsReadOnly = Not FFHZeitraum
        cboFFHZeitraumVon.IsReadOnly = Not FFHZeitraum

        chkChangedDetails.Enabled = ChangedBeobachtungen
        chkNewDetails.Enabled = ChangedBeobachtungen
        ' Deleting details needs two flags. With ChangedBeobachtungen True and ChangedDetails
        ' False this box is disabled; only True/True enables it.
        chkDeleteDetails.Enabled = ChangedBeobachtungen AndAlso ChangedDetails
        chkChangedGUIDHerkunft.Enabled = ChangedBeobachtungen

        chkChangedOrtsdetails.Enabled = ChangedOrte
        chkNewOrtsdetails.Enabled = ChangedOrte
        ' Same two-level rule as the details: deleting place details needs both ChangedOrte and
        ' ChangedOrtsdetails.
        chkDeleteOrtsdetails.Enabled = ChangedOrte AndAlso ChangedOrtsdetails

        ' The page order depends on flags such as FFHArten and FFHLRT, so it must be rebuilt after
        ' any enablement change.
        SeitenfolgeAufbauen()

    End Sub

    ''' <summary>
    ''' Builds the ordered list of pages that follow Page_ImportDataBaseProperties and links each
    ''' one to the next with FolgeseiteSetzen. Example: filter page off, no Changed flag set,
    ''' HasFFHData with only FFHArten gives MasterData → ImportProperties → FFHDaten →
    ''' FFHDaten_Arten → ExtendedProperties, and only ExtendedProperties can finish.
    ''' </summary>
    Private Sub SeitenfolgeAufbauen()

        Dim SeitenListe As New List(Of WizardPage)
        Dim HasChanged As Boolean
        Dim FilterPageEnabled As Boolean = True

        ' Returns early while _App is not yet set, so calls made before initialization change
        ' nothing.
        If _App Is Nothing Then Exit Sub
        ' The filter page is skipped for MBCSErfassung, for sources without data and for batch
        ' file imports.
        ' set aside: eAppType declares no MBCSErfassung: If _App.Version.AppType = clsEnums.eAppType.MBCSErfassung Then FilterPageEnabled = False
        If _HasData = False Then FilterPageEnabled = False
        If ImportModus = eMBCEImportModus.Files Then FilterPageEnabled = False

        'Alle Seiten vorbereiten
        HasChanged = ChangedRegionen OrElse ChangedAtlas OrElse ChangedAufnahmen OrElse ChangedBeobachter OrElse
                     ChangedBeobachtungen OrElse ChangedHerkunft OrElse ChangedLiteratur OrElse
                     ChangedOrte OrElse ChangedSammlung OrElse ChangedFFHBewertungen

        ' Page_MasterData, Page_ImportProperties and Page_ExtendedProperties are always added, so
        ' SeitenListe(0) used below always exists.
        If FilterPageEnabled Then SeitenListe.Add(Page_ImportFilter)
        SeitenListe.Add(Page_MasterData)
        SeitenListe.Add(Page_ImportProperties)
        ' The changed-mode page appears only when at least one of the ten flags combined in
        ' HasChanged is set.
        If HasChanged Then SeitenListe.Add(Page_ChangedMode)
        ' The FFH sub-pages need both HasFFHData and their own flag; without HasFFHData, FFHArten
        ' and FFHLRT are ignored here.
        If HasFFHData Then
            SeitenListe.Add(Page_FFHDaten)
            If FFHArten Then SeitenListe.Add(Page_FFHDaten_Arten)
            If FFHLRT Then SeitenListe.Add(Page_FFHDaten_LRT)
        End If
        SeitenListe.Add(Page_ExtendedProperties)

        ' The storage page always leads to the database properties page, which in turn leads to
        ' whichever page heads the list.
        WizardControl.FolgeseiteSetzen(Page_MBCS_Storage, Page_ImportDataBaseProperties)
        WizardControl.FolgeseiteSetzen(Page_ImportDataBaseProperties, SeitenListe(0))
        ' Only the optional pages are in this array. Each is enabled exactly when it is in the
        ' chain; the always-present pages keep their state.
        For Each Seite As WizardPage In {Page_ImportFilter, Page_ChangedMode,
                                         Page_FFHDaten, Page_FFHDaten_Arten, Page_FFHDaten_LRT}
            Seite.Enabled = SeitenListe.Contains(Seite)
        Next
        For i As Integer = 0 To SeitenListe.Count - 1
            Dim Letzte As Boolean = i = SeitenListe.Count - 1

            ' Only the last page in the chain allows Finish and disallows Next. Every other page
            ' gets Next and not Finish.
            SeitenListe(i).AllowNext = Not Letzte
            SeitenListe(i).AllowFinish = Letzte
            If Letzte Then
                ' Clearing the successor of the last page ends the chain there, even if a page was
                ' linked after it by an earlier rebuild.
                WizardControl.FolgeseiteSetzen(SeitenListe(i), Nothing)
            Else
                WizardControl.FolgeseiteSetzen(SeitenListe(i), SeitenListe(i + 1))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sets the caption and the back and worker-item controls from ImportModus. Online and Files
    ''' each have their own case; every other mode falls into Case Else.
    ''' </summary>
    Private Sub RefreshDesign()

        If _App Is Nothing Then Exit Sub

        Select Case ImportModus
            Case eMBCEImportModus.Online
                Me.Text = "Import aus dem MultiBaseCS Online-Speicher"

            Case eMBCEImportModus.Files
                Me.Text = "Batch Import von MultiBaseCS Datenbanken"

            Case Else
                Me.Text = "Import aus einer MultiBaseCS Datenbank"

        End Select

        Select Case ImportModus
            Case eMBCEImportModus.Online
                Page_ImportDataBaseProperties.AllowBack = True
                Page_MasterData.AllowBack = True
                chkAddWorkerItem.Checked = False
                chkAddWorkerItem.Enabled = True
                lblAddWorkerItem.Enabled = True

            ' In Files mode the worker item box is forced on and locked, so a batch import always
            ' goes through AddWorkerItem at finish. Page_ImportDataBaseProperties.AllowBack is
            ' left as it was.
            Case eMBCEImportModus.Files
                Page_MasterData.AllowBack = False
                chkAddWorkerItem.Checked = True
                chkAddWorkerItem.Enabled = False
                lblAddWorkerItem.Enabled = False

            ' In the remaining modes the database properties page is treated as the start, so
            ' going back from it is disallowed.
            Case Else
                Page_ImportDataBaseProperties.AllowBack = False
                Page_MasterData.AllowBack = True
                chkAddWorkerItem.Checked = False
                chkAddWorkerItem.Enabled = True
                lblAddWorkerItem.Enabled = True

        End Select

        ' ImportModus decides whether the filter page is included, so the chain is rebuilt after
        ' each mode change.
        SeitenfolgeAufbauen()

    End Sub

    ''' <summary>
    ''' Last check before finishing; setting e.Cancel keeps the wizard open on the current page. The
    ''' empty-target check runs first, so no worker item is stored for a target that fails it.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish

        If CheckTargetDBEmpty = True Then
            ' The check runs against Application.Database, the current target, not against the
            ' import source held in DataBase.
            If Application.Database.IsEmptyDataBase = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Zieldatenbank nicht leer", "Die aktuelle Zieldatenbank ist nicht leer.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            End If
        End If

        If chkAddWorkerItem.Checked Then
            ' Worker items are stored here, before FinishClick runs. On False the finish is
            ' cancelled and the user can retry; on success a confirmation is shown first.
            If AddWorkerItem() = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Import nicht konfiguriert", "Der Import konnte nicht für den MultiBaseCS Service konfiguriert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Exit Sub
            Else
                clsTaskDialog.ZeigeMeldung(Nothing, "Import konfiguriert", "Der Import wurde für den MultiBaseCS Service konfiguriert.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Closes the source connection when a source database was opened, then closes the form with
    ''' Cancel.
    ''' </summary>
    Private Sub WizardControl_CancelClick(sender As Object, e As EventArgs) Handles WizardControl.Cancel

        If DataBase IsNot Nothing Then
            _App.NetObjects.Access.CloseConnection(DataBase.OLEDBConnection, True)
        End If

        DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Saves the options to the registry under cRegistryName with "1"/"0" strings for booleans, so
    ''' the next session can restore them.
    ''' </summary>
    Private Sub WizardControl_FinishClick(sender As Object, e As EventArgs) Handles WizardControl.Finish

        DialogResult = DialogResult.OK
        ' A period bound of zero or less is not written, so the previously saved value for that
        ' key stays in place.
        If FFHZeitraumEnde > 0 Then _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHZeitraumBis", CStr(FFHZeitraumEnde))
        If FFHZeitraumStart > 0 Then _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHZeitraumVon", CStr(FFHZeitraumStart))

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportFFHData", CStr(IIf(ImportFFHData, "1", "0")))

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHZeitraum", CStr(IIf(FFHZeitraum, "1", "0")))

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHArten", CStr(IIf(FFHArten, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHLRT", CStr(IIf(FFHLRT, "1", "0")))

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportDeleted", CStr(IIf(ImportDeleted, "1", "0")))

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisableNewOrte", CStr(IIf(DisableNewOrte, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SetFlagSyncToTrue", CStr(IIf(SetFlagSyncToTrue, "1", "0")))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckTargetDBEmpty", CStr(IIf(CheckTargetDBEmpty, "1", "0")))

        ' When the import was handed to a worker item, the source connection is closed and the
        ' dialog reports Cancel instead of the OK set above.
        If chkAddWorkerItem.Checked Then
            If DataBase IsNot Nothing Then
                _App.NetObjects.Access.CloseConnection(DataBase.OLEDBConnection, True)
            End If
            DialogResult = DialogResult.Cancel
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Creates and stores one worker item per import source and returns whether every Store
    ''' succeeded. The worker type comes from the mode: Online gets Import_MBCS_Online; DataBase,
    ''' Dataset and Files get Import_MBCS_File.
    ''' </summary>
    Private Function AddWorkerItem() As Boolean

        Dim NewWorkerItem As clsWorkerItem
        Dim Ergebnis As Boolean = True

        Select Case ImportModus
            Case eMBCEImportModus.DataBase
                ' A blank file name returns False before anything is stored, which BeforeFinish
                ' reports as a configuration failure.
                If FileName.Trim = "" Then Return False

                NewWorkerItem = New clsWorkerItem(Application)
                NewWorkerItem.FileName = FileName
                NewWorkerItem.ID_WorkerTyp = clsEnums.eWorkerItemType.Import_MBCS_File
                SetWorkerItemProperties(NewWorkerItem)
                Ergebnis = NewWorkerItem.Store

            Case eMBCEImportModus.Online
                NewWorkerItem = New clsWorkerItem(Application)
                ' Online items carry the storage code and password instead of a file name; both
                ' were checked in BeforeNext on the storage page.
                NewWorkerItem.ID_Storage = MBCSStorage_ID_Storage
                NewWorkerItem.StoragePassword = MBCSStorage_StoragePassword
                NewWorkerItem.ID_WorkerTyp = clsEnums.eWorkerItemType.Import_MBCS_Online
                SetWorkerItemProperties(NewWorkerItem)
                Ergebnis = NewWorkerItem.Store

            Case eMBCEImportModus.Dataset
                NewWorkerItem = New clsWorkerItem(Application)
                NewWorkerItem.FileName = Dataset.LoadedFileName
                NewWorkerItem.ID_WorkerTyp = clsEnums.eWorkerItemType.Import_MBCS_File
                SetWorkerItemProperties(NewWorkerItem)
                Ergebnis = NewWorkerItem.Store

            Case eMBCEImportModus.Files
                ' A missing or empty file list returns False and stores nothing.
                If Files Is Nothing OrElse Files.Count = 0 Then Return False

                For Each ImportDatei As String In Files
                    NewWorkerItem = New clsWorkerItem(Application)
                    NewWorkerItem.FileName = ImportDatei
                    NewWorkerItem.ID_WorkerTyp = clsEnums.eWorkerItemType.Import_MBCS_File
                    SetWorkerItemProperties(NewWorkerItem)
                    ' And does not short-circuit, so Store runs for every file even after a
                    ' failure. With three files and a failure on the second, the result is False,
                    ' yet items one and three remain stored.
                    Ergebnis = Ergebnis And NewWorkerItem.Store
                Next

            ' Any other mode has no worker type here and is reported as a failure.
            Case Else
                Return False

        End Select

        Return Ergebnis

    End Function

    ''' <summary>
    ''' Copies every wizard option onto the worker item as a named string property, booleans as "1"
    ''' or "0". The list and period properties are added only when they hold a value.
    ''' </summary>
    Private Sub SetWorkerItemProperties(ByRef oWorkerItem As clsWorkerItem)

        Dim FFHChangeArtLocRefJSON As String = ""

        With oWorkerItem

            .AddPropertyItem("ChangedAtlas", CStr(IIf(ChangedAtlas, "1", "0")))
            .AddPropertyItem("ChangedAufnahmen", CStr(IIf(ChangedAufnahmen, "1", "0")))
            .AddPropertyItem("ChangedBeobachter", CStr(IIf(ChangedBeobachter, "1", "0")))
            .AddPropertyItem("ChangedBeobachtungen", CStr(IIf(ChangedBeobachtungen, "1", "0")))
            .AddPropertyItem("ChangedDetails", CStr(IIf(ChangedDetails, "1", "0")))
            .AddPropertyItem("NewDetails", CStr(IIf(NewDetails, "1", "0")))
            .AddPropertyItem("DeleteDetails", CStr(IIf(DeleteDetails, "1", "0")))
            .AddPropertyItem("ChangedHerkunft", CStr(IIf(ChangedHerkunft, "1", "0")))
            .AddPropertyItem("ChangedLiteratur", CStr(IIf(ChangedLiteratur, "1", "0")))
            .AddPropertyItem("ChangedOrte", CStr(IIf(ChangedOrte, "1", "0")))
            .AddPropertyItem("ChangedOrtsdetails", CStr(IIf(ChangedOrtsdetails, "1", "0")))
            .AddPropertyItem("NewOrtsdetails", CStr(IIf(NewOrtsdetails, "1", "0")))
            .AddPropertyItem("DeleteOrtsdetails", CStr(IIf(DeleteOrtsdetails, "1", "0")))
            .AddPropertyItem("ChangedSammlung", CStr(IIf(ChangedSammlung, "1", "0")))
            .AddPropertyItem("ChangedRegionen", CStr(IIf(ChangedRegionen, "1", "0")))
            .AddPropertyItem("ChangedFFHBewertung", CStr(IIf(ChangedFFHBewertungen, "1", "0")))

            .AddPropertyItem("DisableNewOrte", CStr(IIf(DisableNewOrte, "1", "0")))
            .AddPropertyItem("ImportFFHData", CStr(IIf(ImportFFHData, "1", "0")))
            .AddPropertyItem("ImportDeleted", CStr(IIf(ImportDeleted, "1", "0")))
            .AddPropertyItem("SetFlagSyncToTrue", CStr(IIf(SetFlagSyncToTrue, "1", "0")))
            .AddPropertyItem("CheckTargetDBEmpty", CStr(IIf(CheckTargetDBEmpty, "1", "0")))
            ' This key is inverted: ChangedGUIDHerkunft True is stored as "0" and False as "1".
            .AddPropertyItem("NoChangedGUIDHerkunft", CStr(IIf(ChangedGUIDHerkunft, "0", "1")))

            .AddPropertyItem("UsedAtlas", CStr(IIf(UsedAtlas, "1", "0")))
            .AddPropertyItem("UsedBeobachter", CStr(IIf(UsedBeobachter, "1", "0")))
            .AddPropertyItem("UsedHerkunft", CStr(IIf(UsedHerkunft, "1", "0")))
            .AddPropertyItem("UsedOrte", CStr(IIf(UsedOrte, "1", "0")))
            .AddPropertyItem("UsedSammlung", CStr(IIf(UsedSammlung, "1", "0")))
            .AddPropertyItem("UsedRegionen", CStr(IIf(UsedRegionen, "1", "0")))
            .AddPropertyItem("UsedLiteratur", CStr(IIf(UsedLiteratur, "1", "0")))

            .AddPropertyItem("ChangedMode_OnlyNewer", CStr(IIf(ChangedMode_OnlyNewer, "1", "0")))

            ' A non-empty FFH species filter is stored as a JSON array of its integer IDs, for
            ' example 12 and 40 give an array of those two numbers. An empty list adds no property
            ' at all rather than an empty array.
            If Filter_ID_FFHArten.Count > 0 Then
                FFHChangeArtLocRefJSON = JsonSerializer.Serialize(Of List(Of Integer))(Filter_ID_FFHArten, clsJsonSchreibweise.Eingerueckt)
                .AddPropertyItem("FFH_Arten", FFHChangeArtLocRefJSON)
            End If

            ' FFHChangeArtLocRefJSON is reused here; it is overwritten before use, so the species
            ' JSON never leaks into the LRT property.
            If Filter_ID_FFHLRT.Count > 0 Then
                FFHChangeArtLocRefJSON = JsonSerializer.Serialize(Of List(Of Integer))(Filter_ID_FFHLRT, clsJsonSchreibweise.Eingerueckt)
                .AddPropertyItem("FFH_LRT", FFHChangeArtLocRefJSON)
            End If
            ' As with the registry save, only positive period bounds are passed on.
            If FFHZeitraumStart > 0 Then
                .AddPropertyItem("FFHZeitraumStart", CStr(FFHZeitraumStart))
            End If
            If FFHZeitraumEnde > 0 Then
                .AddPropertyItem("FFHZeitraumEnde", CStr(FFHZeitraumEnde))
            End If

            ' The emptiness test trims, but the stored filter text keeps its original spacing.
            If FilterText.Trim() <> "" Then
                .AddPropertyItem("FilterText", FilterText)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Checks the current page before the wizard moves on; e.Cancel keeps the user on the page. The
    ''' storage case sets a wait cursor, and each of its early exits resets the cursor before
    ''' showing its message.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext

        Select Case WizardControl.SelectedPage.Name

            Case Page_FFHDaten.Name
                If FFHZeitraum = True Then
                    ' Applies only while a period is selected. Start 5 with end 3 is rejected,
                    ' while equal values pass.
                    If FFHZeitraumStart > FFHZeitraumEnde Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Zeitraum", "Bitte geben Sie einen gültigen Zeitraum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            Case Page_MBCS_Storage.Name
                UseWaitCursor = True
                Cursor = Cursors.WaitCursor

                ' The storage checks run in order: code not blank, storage exists, password
                ' present if required, password correct. The first failure stops the move.
                If MBCSStorage_ID_Storage.Trim() = "" Then
                    UseWaitCursor = False
                    Me.Cursor = Cursors.Default

                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Zugangscode angegeben", "Bitte geben Sie einen Zugangscode für den MultiBaseCS Online-Speicher an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                If Not Storage.ExistStorage(MBCSStorage_ID_Storage) Then
                    UseWaitCursor = False
                    Me.Cursor = Cursors.Default

                    clsTaskDialog.ZeigeMeldung(Nothing, "Zugangscode ungültig", "Der eingegebene Zugangscode ist ungültig." & vbCrLf & vbCrLf & "Bitte geben Sie einen gültigen Zugangscode für den MultiBaseCS Online-Speicher an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                ' A password is checked only for protected storages. For an open storage, any
                ' password typed is not checked here and is still copied to the worker item later.
                If Storage.HasPassword(MBCSStorage_ID_Storage) Then
                    If MBCSStorage_StoragePassword.Trim() = "" Then
                        UseWaitCursor = False
                        Me.Cursor = Cursors.Default

                        clsTaskDialog.ZeigeMeldung(Nothing, "Kennwort erforderlich", "Dieser MultiBaseCS Online-Speicher ist kennwortgeschützt." & vbCrLf & vbCrLf & "Bitte geben Sie das Kennwort für den MultiBaseCS Online-Speicher an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Sub
                    Else
                        If Not Storage.CheckPassword(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword) Then
                            UseWaitCursor = False
                            Me.Cursor = Cursors.Default

                            clsTaskDialog.ZeigeMeldung(Nothing, "Kennwort ungültig", "Das eingegebene Kennwort ist ungültig." & vbCrLf & vbCrLf & "Bitte geben Sie das gültige Kennwort für den MultiBaseCS Online-Speicher an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If

                ' Loads the import source data only after access to the storage has been
                ' confirmed.
                RefreshImportDBData()

            Case Page_ImportDataBaseProperties.Name

                ' The result of CheckFilters is not used here, so this page never blocks. On the
                ' filter page below, a False result does block.
                ' set aside: eAppType declares no WBCSPortal or WBCSErfassung: Select Case _App.Version.AppType
                    ' set aside: eAppType declares no WBCSPortal or WBCSErfassung: Case clsEnums.eAppType.WBCSPortal, clsEnums.eAppType.WBCSErfassung
                        ' set aside: eAppType declares no WBCSPortal or WBCSErfassung: CheckFilters()
                ' set aside: eAppType declares no WBCSPortal or WBCSErfassung: End Select

            Case Page_ImportFilter.Name
                ' set aside: eAppType declares no WBCSPortal or WBCSErfassung: Select Case _App.Version.AppType
                    ' set aside: eAppType declares no WBCSPortal or WBCSErfassung: Case clsEnums.eAppType.WBCSPortal, clsEnums.eAppType.WBCSErfassung
                        ' set aside: eAppType declares no WBCSPortal or WBCSErfassung: If CheckFilters() = False Then e.Cancel = True
                ' set aside: eAppType declares no WBCSPortal or WBCSErfassung: End Select

            Case Page_ImportProperties.Name
                ' This check also includes ChangedDetails and ChangedOrtsdetails. Any answer other
                ' than Yes in the warning dialog cancels the move.
                If ChangedRegionen Or ChangedAtlas Or ChangedAufnahmen Or ChangedBeobachter Or ChangedBeobachtungen Or ChangedDetails Or ChangedHerkunft Or ChangedLiteratur Or ChangedOrte Or ChangedOrtsdetails Or ChangedSammlung Or ChangedFFHBewertungen Then
                    Dim Meldung As String = "Sie beabsichtigen geänderte Daten zu importieren. Dies kann zu Datenverlust führen, wenn die zu importierenden Daten nicht vollständig sind. Importieren Sie geänderte Daten nur dann, wenn Sie sicher stellen können, dass diese vollständig sind." & vbCrLf & vbCrLf & "Möchten Sie die geänderten Daten importieren?"
                    If _App.ShowTaskDialog(Me, _App.Version.AppTitle, "Achtung! Import von geänderten Daten...", TaskDialogIcon.Warning, Meldung, TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No, "", 250UI, "", TaskDialogIcon.Information) <> clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                ' Rebuilds the page chain from the options just confirmed, so the page the wizard
                ' moves to reflects them.
                RefreshDesign()
                RefreshEnabled()

        End Select

        ' Reached by every case that did not exit early, so the wait cursor set for the storage
        ' page is always cleared on success.
        UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Dispatches group box buttons by their Tag string. A button that is not a GroupBoxButton, or
    ''' has no tag or an unknown one, does nothing.
    ''' </summary>
    Private Sub grpFFHArten_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpFFHArten.CustomButtonClick

        Dim GruppenButton = TryCast(e.Button, GroupBoxButton)
        If GruppenButton Is Nothing Then Return

        Dim ButtonID = TryCast(GruppenButton.Tag, String)

        Select Case ButtonID
            Case "AddFFHArt"
                FFHArtHinzufuegen()
            Case "RemoveFFHArt"
                FFHArtEntfernen()
            Case "ClearFFHArten"
                FFHArtenLeeren()
        End Select

    End Sub

    ''' <summary>
    ''' Same dispatch as for the species group, using the LRT tags.
    ''' </summary>
    Private Sub grpFFHLRT_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpFFHLRT.CustomButtonClick

        Dim GruppenButton = TryCast(e.Button, GroupBoxButton)
        If GruppenButton Is Nothing Then Return

        Dim ButtonID = TryCast(GruppenButton.Tag, String)

        Select Case ButtonID
            Case "AddFFHLRT"
                FFHLRTHinzufuegen()
            Case "RemoveFFHLRT"
                FFHLRTEntfernen()
            Case "ClearFFHLRT"
                FFHLRTLeeren()
        End Select

    End Sub

End Class
End Namespace
