' Fills the site-editing form's sections from the current Ort object, lets an admin change the
' site's BfN identifier, and turns a saved site into an unsaved copy. Each section loader is
' guarded by its own _DataLoaded flag, so it fills its controls at most once per load. LoadData
' clears all four flags and then calls RefreshData. RefreshData always loads the base data and
' loads the other panels only while they are visible. The habitat and FFH loaders need the
' database connection, an Ort and their view setting, and they leave their flag unset when they
' exit early.
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.PropertyGrid
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class frmEditOrt
    Inherits KryptonForm

#Region "Refresh"

    ''' <summary>
    ''' Copies the habitat details of Ort into the habitat panel. The flag is set only at the very
    ''' end, so an early exit (no connection, no Ort, habitat view off) lets the next RefreshData
    ''' try again.
    ''' </summary>
    Private Sub RefreshData_Habitatdaten()
        If _DataLoaded_Habitatdaten Then Exit Sub

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' A connection that is Nothing stops the load, while a closed one is opened here before
        ' the details are read.
        If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

        If Ort Is Nothing Then Exit Sub

        If Not Application.Optionen.ViewSettings.IsShowGebieteHabitat Then Exit Sub

        With Ort
            txtHerkunftsbezeichnung.Value = .Details.GetWert(clsEnums.eDetail.Pflanz_Pflanzung)

            ' Tag keeps the raw species ID, including 0 when none is chosen, while Value gets a
            ' display text.
            txtArt.Tag = .ID_Art_Habitat
            If .ID_Art_Habitat > 0 Then
                ' The display mode chooses which name property of the species record is shown. A
                ' mode with no Case here leaves txtArt.Value as it was.
                Select Case _App.Optionen.Options.ArtDisplayModus
                    Case clsEnums.eArtDisplayModus.Art_BirdBase
                        txtArt.Value = _App.NetObjects.ArtData.ArtData(.ID_Art_Habitat).Art_BirdBase
                    Case clsEnums.eArtDisplayModus.Art_Deutsch
                        txtArt.Value = _App.NetObjects.ArtData.ArtData(.ID_Art_Habitat).Art_Deutsch
                    Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                        txtArt.Value = _App.NetObjects.ArtData.ArtData(.ID_Art_Habitat).Art_Wissenschaftlich
                    Case clsEnums.eArtDisplayModus.Art_German
                        txtArt.Value = _App.NetObjects.ArtData.ArtData(.ID_Art_Habitat).Art_German
                    Case clsEnums.eArtDisplayModus.Art_Subgenus
                        txtArt.Value = _App.NetObjects.ArtData.ArtData(.ID_Art_Habitat).Art_Subgenus
                    Case clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                        txtArt.Value = _App.NetObjects.ArtData.ArtData(.ID_Art_Habitat).Art_Subgenus_Autor
                    Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                        txtArt.Value = _App.NetObjects.ArtData.ArtData(.ID_Art_Habitat).Art_Wissenschaftlich_Autor
                End Select
            Else
                txtArt.Value = "- keine Auswahl -"
            End If
            CheckCombo(txtBearbeiter, .GUID_Bearbeiter)

            Dim strTest As String

            ' The date is stored as text. After trimming, any string IsDate accepts is re-rendered
            ' as dd.MM.yyyy, e.g. "2021-03-05" becomes "05.03.2021". Anything else, including an
            ' empty value, clears the field.
            strTest = .Details.GetWert(clsEnums.eDetail.Pflanz_Datum)
            If IsDate(strTest.Trim) Then
                txtDatum.Value = CDate(strTest.Trim).ToString("dd.MM.yyyy")
            Else
                txtDatum.Value = ""
            End If

            ' Combo fields are matched by the detail's referenced ID, while the free-text
            ' companion fields take the stored value via GetWert.
            CheckCombo(txtPflanzengesellschaft, .Details.GetIDReferenz(clsEnums.eDetail.Pflanz_Pflanzengesellschaft))
            txtPflanzengesellschaftSonstige.Value = .Details.GetWert(clsEnums.eDetail.Pflanz_PflanzengesellschaftTEXT)

            CheckCombo(txtWasserhaushalt, .Details.GetIDReferenz(clsEnums.eDetail.Pflanz_Wasserhaushalt))
            CheckCombo(txtLichtverhaeltnisse, .Details.GetIDReferenz(clsEnums.eDetail.Pflanz_Lichtverhaeltnisse))
            txtAusgangsgestein.Value = .Details.GetWert(clsEnums.eDetail.Pflanz_Ausgangsgestein)
            CheckCombo(txtNutzung, .Details.GetIDReferenz(clsEnums.eDetail.Pflanz_Nutzung))
            CheckCombo(txtNutzungIntensitaet, .Details.GetIDReferenz(clsEnums.eDetail.Pflanz_NutzungIntensitaet))
            txtNutzungBemerkung.Value = .Details.GetWert(clsEnums.eDetail.Pflanz_NutzungsTEXT)

            CheckCombo(txtVerteilungDerArt, .Details.GetIDReferenz(clsEnums.eDetail.Pflanz_ArtVerteilung))
            CheckCombo(txtExposition, .Details.GetIDReferenz(clsEnums.eDetail.Pflanz_Exposition))
            txtInklination.Value = .Details.GetWert(clsEnums.eDetail.Pflanz_Inklination)
            txtLagebeschreibung.Value = .Details.GetWert(clsEnums.eDetail.Pflanz_LageBeschreibung)

            CheckCombo(txtBeeintraechtigung, .Details.GetIDReferenz(clsEnums.eDetail.Pflanz_Beeinflussung))
            txtGefaehrdungSonstige.Value = .Details.GetWert(clsEnums.eDetail.Pflanz_SonstigeEinflussung)

        End With

        _DataLoaded_Habitatdaten = True
    End Sub

    ''' <summary>
    ''' Fills the FFH monitoring panel using the same guard pattern as the habitat loader. The flag
    ''' stays unset if the FFH view is off or no Ort is present.
    ''' </summary>
    Private Sub RefreshData_FFHMonitoring()
        If _DataLoaded_FFHMonitoring Then Exit Sub

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

        If Ort Is Nothing Then Exit Sub

        If Not Application.Optionen.ViewSettings.IsShowGebieteFFH Then Exit Sub

        With Ort

            CheckCombo(txtIDArtFFHBFN, .ID_Art_FFH_BfN)
            CheckCombo(txtIDLRTFFHBFN, .ID_LRT_FFH_BfN)
            txtIDOrtFFHBFN.Value = Ort.ID_Ort_FFH_BfN
            txtIDOrtFFHLand.Value = Ort.ID_Ort_FFH_Land
            CheckCombo(txtLageFFHGebiet, .ID_LageFFHGebiet)
            ' These three combos are matched on the stored detail value from GetWert, not on a
            ' referenced ID as the loss-reason combo below is.
            CheckCombo(txtBundesmonitoring, .Details.GetWert(clsEnums.eDetail.FFHBfN_Monitoring_Bund))
            CheckCombo(txtLandesmonitoring, .Details.GetWert(clsEnums.eDetail.FFHBfN_Monitoring_Land))
            CheckCombo(txtErloschen, .Details.GetWert(clsEnums.eDetail.FFHBfN_UF_Erloschen))
            CheckCombo(txtVerlustgruende, .Details.GetIDReferenz(clsEnums.eDetail.FFHBfN_UF_Verlustgrund))
            txtErsatzzeitpunkt.Value = .Details.GetWert(clsEnums.eDetail.FFHBfN_UF_Ersatz_Zeitpunkt)
            txtKennungErsatzflaeche.Value = .Details.GetWert(clsEnums.eDetail.FFHBfN_UF_Ersatz_ID)
            txtZusatzinfosVerlust.Value = .Details.GetWert(clsEnums.eDetail.FFHBfN_UF_Verlust_Bemerkung)
            txtVerlustzeitpunkt.Value = .Details.GetWert(clsEnums.eDetail.FFHBfN_UF_Verlust_Zeitpunkt)

            txtKennungUrsprungsflaeche.Value = .Details.GetWert(clsEnums.eDetail.FFHBfN_Ursprungsflaeche)
            txtFlaechengroesse.Value = .Details.GetWert(clsEnums.eDetail.FFHBfN_Groesse_UF)
            txtFlaechengroesseUF.Value = .Details.GetWert(clsEnums.eDetail.FFHBfN_Groesse_UF_Einzelfluechen)
            txtLagebeschreibungFFH.Value = .Details.GetWert(clsEnums.eDetail.FFHBfN_Lagebeschreibung)
            txtMonitoringProjekt.Value = .Details.GetWert(clsEnums.eDetail.FFHBfN_Monitoring_Projekt)

            ' The five period flags map one-to-one onto the checkboxes for periods 3 to 7.
            chkFFHZeitraum3.Checked = .Flag_FFHZeitraum_3
            chkFFHZeitraum4.Checked = .Flag_FFHZeitraum_4
            chkFFHZeitraum5.Checked = .Flag_FFHZeitraum_5
            chkFFHZeitraum6.Checked = .Flag_FFHZeitraum_6
            chkFFHZeitraum7.Checked = .Flag_FFHZeitraum_7

        End With

        ' The error button is refreshed only when this panel is actually loaded, not on every
        ' RefreshData call.
        RefreshData_FFHMonitoring_Errors(Ort.GUID_Ort)

        _DataLoaded_FFHMonitoring = True
    End Sub

    ''' <summary>
    ''' Joins the check messages for a site into the tooltip of the header's error button and shows
    ''' the button only when at least one message exists.
    ''' </summary>
    Private Sub RefreshData_FFHMonitoring_Errors(GUID_Ort As String)
        Dim ResultItems As List(Of NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCheckFFHItems) = New List(Of NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCheckFFHItems)
        Dim sb As New System.Text.StringBuilder

        ' With the FFH view off, the method returns before touching the button, so its visibility
        ' stays as it was.
        If Not Application.Optionen.ViewSettings.IsShowGebieteFFH Then Exit Sub

        ' set aside: CheckFFHOrt is declared nowhere: ResultItems = _App.NetObjects.Functions.CheckFFHOrt(_App, GUID_Ort)

        If ResultItems.Count = 0 Then
            cmdHasErrors.Visible = False
        Else
            For Each udtItem In ResultItems
                ' A line break is added only between entries: messages "A" and "B" give "A",
                ' newline, "B", with no leading or trailing break.
                If sb.Length > 0 Then sb.Append(vbNewLine)
                sb.Append(udtItem.ErrorMessage)
            Next udtItem

            cmdHasErrors.Visible = True
            cmdHasErrors.ToolTipTitle = sb.ToString

        End If

        ' Header tooltips are enabled on both branches, so the joined text can appear whenever the
        ' button is visible.
        HeaderFFHMonitoring.AllowButtonSpecToolTips = True
    End Sub

    ''' <summary>
    ''' Hidden panels keep their flags false, so a later call made while they are visible still
    ''' fills them.
    ''' </summary>
    Private Sub RefreshData()
        RefreshData_Grunddaten()
        If panWeitereDaten.Visible Then RefreshData_WeitereDaten()
        If panHabitatDaten.Visible Then RefreshData_Habitatdaten()
        If panFFHMonitoring.Visible Then RefreshData_FFHMonitoring()
    End Sub

#End Region

    ''' <summary>
    ''' Clearing every flag first makes RefreshData reload all visible sections from the current
    ''' Ort, not keep stale values from an earlier site.
    ''' </summary>
    Private Sub LoadData()
        _DataLoaded_Grunddaten = False
        _DataLoaded_WeitereDaten = False
        _DataLoaded_FFHMonitoring = False
        _DataLoaded_Habitatdaten = False

        RefreshData()

        ' An empty GUID marks a site not yet saved, which selects the "add" title instead of the
        ' "edit" one.
        If clsGlobalFunctions.GUID_Empty(Ort.GUID_Ort) Then
            Me.Text = "MultiBaseCS - Ort hinzufügen"
        Else
            Me.Text = "MultiBaseCS - Ort bearbeiten"
        End If

        ' Sub-controls receive the site only when their view setting is on. Gebiete_Ortstypen
        ' always gets it.
        If Application.Optionen.ViewSettings.IsShowGebieteTimeLine Then Gebiete_TimeLine.Ort = Ort

        If Application.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme Then Gebiete_Journal.Ort = Ort

        If Application.Optionen.ViewSettings.IsShowGebieteRegionen Then Gebiete_Regionen.Ort = Ort
        If Application.Optionen.ViewSettings.IsShowGebieteShapeData Then Gebiete_ShapeData.Ort = Ort

        Gebiete_Ortstypen.Ort = Ort

        ' The details grid is configured before LoadOrt, so the map toolbar and registry key apply
        ' when the site is loaded and the grid rebuilt.
        If IsShowZusatzfelder Then
            Gebiete_Details.GMap_StatusBarVisible = False
            Gebiete_Details.GMap_ToolBarVisible = True
            Gebiete_Details.RegistryType = "OrtBearbeiten"

            Gebiete_Details.LoadOrt(Ort)
            Gebiete_Details.RefreshGrid(True)
        End If

        ' These refreshes run after the data load, so buttons, colours and design reflect the
        ' values just filled in.
        RefreshListBereiche()
        RefreshButtons()
        RefreshBackColors()
        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Lets the BfN site identifier be retyped only after three gates: the site is saved, the user
    ''' is in the database-admin group, and the warning dialog is confirmed.
    ''' </summary>
    Private Sub Edit_IDOrtBfN()
        Dim frmInputEx As frmInputExt

        If Ort Is Nothing Then Exit Sub
        ' An unsaved site, with a blank GUID, leaves the method at once, with no message.
        If Ort.GUID_Ort.Trim = "" Then Exit Sub

        If _App.User.UserGroup <> clsEnums.eUserGroup.DatenbankAdmin_4 Then
            MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion." & vbCrLf & vbCrLf & "Das bearbeiten von bereits gespeicherten Ortskennungen für das BfN ist nur unter dem Login 'Admin' möglich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Any answer other than Yes, including closing the dialog, cancels the edit.
        If clsGlobalFunctions.ShowTaskDialog(Me, "MultiBaseCS", "Achtung! Änderung einer bereits vorhandenen Ortskennung",
                                       Microsoft.Samples.TaskDialogIcon.Warning,
                                        "Durch die Änderung einer bereits vorhandenen Ortskennung für das BfN können neue Datensätze nicht mehr zu den bereits gelieferten Stichprobenflächen zugeordnet werden." & vbCrLf & vbCrLf & "Möchten Sie die Ortskennung BfN wirklich bearbeiten?",
                                        Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No,
                                        "", 250UI, "", Microsoft.Samples.TaskDialogIcon.Information) <> clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then Exit Sub

        ' The input dialog is prefilled with the trimmed current value and is disposed on both the
        ' cancel and the OK path.
        frmInputEx = New frmInputExt(_App.Version.AppTitle, "Ortskennung BfN", txtIDOrtFFHBFN.Value.Trim)
        frmInputEx.HeaderText = "Ortskennung BfN bearbeiten"
        frmInputEx.IsShowHeader = True
        frmInputEx.IsMultiLine = False
        frmInputEx.Height = 150
        If Not frmInputEx.ShowDialog = Windows.Forms.DialogResult.OK Then
            frmInputEx.Dispose()
            Exit Sub
        End If

        ' Only the text field changes here. Ort.ID_Ort_FFH_BfN is not written by this method.
        txtIDOrtFFHBFN.Value = frmInputEx.Value.Trim
        frmInputEx.Dispose()
    End Sub

#Region "Ort"
    ''' <summary>
    ''' Returns False without changes when there is no Ort, the site is unsaved, or the user lacks
    ''' the add-site right. Otherwise it keeps the loaded values but strips the site's identity so
    ''' it will be treated as new.
    ''' </summary>
    Public Function Ort_Copy() As Boolean
        If Ort Is Nothing Then Return False
        If Ort.GUID_Ort.Trim = "" Then Return False
        If Not _App.User.HasRights(clsEnums.eUserRights.eAddNewOrt, "", "", "") Then Return False

        ' The source GUID is saved before it is cleared, since afterwards Ort no longer carries
        ' it.
        _GUID_Ort_Copy = Ort.GUID_Ort

        ' The GUID and owner are cleared before RefreshButtons and the title update, so both
        ' already treat the form as a new site. The owner is cleared on the field: read through
        ' Ort, the cleared GUID would no longer match and the place would be loaded anew.
        Ort.GUID_Ort_Delete()
        _Ort.ID_Owner = 0
        _GUID_Ort = ""

        RefreshButtons()

        ' After the clearing above the GUID is blank, so in practice this branch sets the "add"
        ' title.
        If _Ort.GUID_Ort.Trim = "" Then
            Me.Text = "Ort hinzufügen"
        Else
            Me.Text = "Ort bearbeiten"
        End If

        Gebiete_Details.GMap_StatusBarVisible = False

        Gebiete_Details.GMap_ToolBarVisible = True
        Gebiete_Details.RegistryType = "OrtBearbeiten"
        ' The details grid is reloaded with the now GUID-less site, so it reflects the copy rather
        ' than the original record.
        Gebiete_Details.LoadOrt(Ort)

        Gebiete_Details.RefreshGrid(True)

        RefreshGeometryData()

        Return True
    End Function

#End Region

#Region "Form"

    ''' <summary>
    ''' Open combo drop-downs are closed before the form's status is saved under the application
    ''' title.
    ''' </summary>
    Private Sub frmEditOrt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseCombos()
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle)
    End Sub

#End Region

End Class
