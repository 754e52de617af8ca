' Builds the BirdBase ribbon tab for a ctlBirdBase page. Commands for the current ringing are
' gated by HasBeringung, and commands for a recovery by the Wiederfund lambda, which returns the
' single selected row's GUID unless that row is the ringing. Entries without an eMenuConstants
' member use the private constants below and their own captions. BirdBase_Search asks for a search
' text in an input dialog. An empty text opens the page's own search dialog; any other text goes
' to SearchItem, and a failed search shows a message. Three page events call RefreshRibbon so
' button states follow the ring number, the selection and the details view.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls

''' <summary>The BirdBase tab: ring search, new ringing/recovery, ringing edit/delete/from EURING, codes, map, PDFs of ctlBirdBase.</summary>
Partial Public Class frmMain

    ' Commands of the page that have no eMenuConstants member: the number of the page's own grid menu entry for the same
    ' job (200002, 200004, 200012, 200013); the ringing's entries, which that menu lacks, take the block's next free numbers.
    Private Const cMenu_BirdBase_Beringung_FromEuring As eMenuConstants = CType(200033, eMenuConstants)
    Private Const cMenu_BirdBase_Beringung_ShowCode_SDF As eMenuConstants = CType(200034, eMenuConstants)
    Private Const cMenu_BirdBase_Beringung_ShowCode_Euring As eMenuConstants = CType(200035, eMenuConstants)
    ''' <summary>
    ''' The numbers 200002 and 200004 equal those of the BatBase tab's recapture Edit and ShowInMap
    ''' constants.
    ''' </summary>
    Private Const cMenu_BirdBase_Wiederfund_Edit As eMenuConstants = CType(200002, eMenuConstants)
    Private Const cMenu_BirdBase_Wiederfund_ShowInMap As eMenuConstants = CType(200004, eMenuConstants)
    Private Const cMenu_BirdBase_Wiederfund_ShowCode_SDF As eMenuConstants = CType(200012, eMenuConstants)
    Private Const cMenu_BirdBase_Wiederfund_ShowCode_Euring As eMenuConstants = CType(200013, eMenuConstants)

    ''' <summary>
    ''' Every predicate closes over Page and is evaluated whenever the ribbon refreshes.
    ''' </summary>
    Private Sub Ribbon_BirdBase(Page As BirdBase.ctlBirdBase)
        ' The one recovery selected in the grid ("" when none or several, or the ringing itself).
        Dim Wiederfund As Func(Of String) = Function() If(Page.NumSelected = 1 AndAlso Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Page.Selected_GUID_Daten, Page.Beringung_GUID_Daten), Page.Selected_GUID_Daten, "")
        ' Unlike the BatBase tab, the GUID is not trimmed here; any non-empty string counts as a
        ' recovery.
        Dim HasWiederfund As Func(Of Boolean) = Function() Wiederfund() <> ""
        Dim HasBeringung As Func(Of Boolean) = Function() Page.HasBeringung
        ' The four New commands pass True for the home variant and False for the abroad one, and
        ' none of them has a predicate. Edit ringing and From-Euring are ungated, while Delete and
        ' both ringing code views need HasBeringung. Flugstrecke needs a ringing and recoveries;
        ' Fehlerpruefung and Lebensgeschichte need either one.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, eMenuConstants.cMenu_BirdBase_SearchRingnummer, Sub() BirdBase_Search(Page)),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, eMenuConstants.cMenu_BirdBase_NeueBeringung_Home, Sub() Page.Beringung_Create(True), Caption:="Neue Beringung"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, eMenuConstants.cMenu_BirdBase_NeueBeringung_NotHome, Sub() Page.Beringung_Create(False), Caption:="Neue Beringung (Ausland)"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, eMenuConstants.cMenu_BirdBase_NeuerWiederfund_Home, Sub() Page.Wiederfund_Create(True), Caption:="Neuer Wiederfund"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, eMenuConstants.cMenu_BirdBase_NeuerWiederfund_NotHome, Sub() Page.Wiederfund_Create(False), Caption:="Neuer Wiederfund (Ausland)"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, eMenuConstants.cMenu_BirdBase_EditBeringung, Sub() Page.Beringung_Edit(), Parent:=eMenuConstants.cMenu_BirdBase_AktionenBeringung, Caption:="Beringung bearbeiten"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, eMenuConstants.cMenu_BirdBase_Delete, Sub() Page.Beringung_Delete(), HasBeringung, Parent:=eMenuConstants.cMenu_BirdBase_AktionenBeringung, Caption:="Beringung löschen"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, cMenu_BirdBase_Beringung_FromEuring, Sub() Page.Beringung_Create_From_Euring(), Parent:=eMenuConstants.cMenu_BirdBase_AktionenBeringung, Caption:="Aus Euring 2000+ Code"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, cMenu_BirdBase_Beringung_ShowCode_SDF, Sub() Page.ShowCode_SDF(Page.Beringung_GUID_Daten, False), HasBeringung, Parent:=eMenuConstants.cMenu_BirdBase_AktionenBeringung, Caption:="BeriHidd-Code"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, cMenu_BirdBase_Beringung_ShowCode_Euring, Sub() Page.ShowCode_Euring(Page.Beringung_GUID_Daten), HasBeringung, Parent:=eMenuConstants.cMenu_BirdBase_AktionenBeringung, Caption:="Euring 2000+-Code"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, cMenu_BirdBase_Wiederfund_Edit, Sub() Page.Wiederfund_Edit(Wiederfund()), HasWiederfund, Parent:=eMenuConstants.cMenu_BirdBase_AktionenWiederfund, Caption:="Wiederfund bearbeiten"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, cMenu_BirdBase_Wiederfund_ShowInMap, Sub() Page.ShowInMap_Wiederfund(Wiederfund()), HasWiederfund, Parent:=eMenuConstants.cMenu_BirdBase_AktionenWiederfund, Caption:="Wiederfund in Karte anzeigen"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, cMenu_BirdBase_Wiederfund_ShowCode_SDF, Sub() Page.ShowCode_SDF(Wiederfund(), False), HasWiederfund, Parent:=eMenuConstants.cMenu_BirdBase_AktionenWiederfund, Caption:="BeriHidd-Code"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Aktionen, cMenu_BirdBase_Wiederfund_ShowCode_Euring, Sub() Page.ShowCode_Euring(Wiederfund()), HasWiederfund, Parent:=eMenuConstants.cMenu_BirdBase_AktionenWiederfund, Caption:="Euring 2000+-Code"),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Tools, eMenuConstants.cMenu_BirdBase_Refresh, Sub() Page.RefreshForm(True)),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Tools, eMenuConstants.cMenu_BirdBase_Kartenanzeige, Sub() Page.ShowInMap_Beringung(), HasBeringung),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Tools, eMenuConstants.cMenu_BirdBase_Flugstrecke, Sub() Page.ShowInMap_Flugstrecke(), Function() Page.HasBeringung AndAlso Page.HasWiederfunde),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Tools, eMenuConstants.cMenu_BirdBase_OrteGebiete, Sub() Navigate(ShortcutBar.eModule.Orte)),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Tools, eMenuConstants.cMenu_BirdBase_Fehlerpruefung, Sub() Page.UpdateZusatzData(), Function() Page.HasBeringung OrElse Page.HasWiederfunde),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Tools, eMenuConstants.cMenu_BirdBase_Spaltenbreiten, Sub() Page.SetColumnWidthsResizeToFit()),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Druck, eMenuConstants.cMenu_BirdBase_OpenZusammenfassungBeringung, Sub() Page.ShowPDF_Zusammenfassung(Page.Beringung_GUID_Daten), HasBeringung),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Druck, eMenuConstants.cMenu_BirdBase_OpenZusammenfassungWiederfund, Sub() Page.ShowPDF_Zusammenfassung(Wiederfund()), HasWiederfund),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Druck, eMenuConstants.cMenu_BirdBase_OpenLebensgeschichte, Sub() Page.ShowPDF_Lebensgeschichte(), Function() Page.HasBeringung OrElse Page.HasWiederfunde),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Druck, eMenuConstants.cMenu_BirdBase_OpenDruckausgabe, Sub() Page.ShowPDF_Briefdruck(Wiederfund()), HasWiederfund),
            Cmd(eMenuConstants.cRibbon_Group_BirdBase_Einstellungen, eMenuConstants.cMenu_BirdBase_Zusatzfelder, Sub() Page.IsShowDetails = Not Page.IsShowDetails, Checked:=Function() Page.IsShowDetails)}
        ' All commands go to AddRibbonTab together under the caption "BirdBase".
        AddRibbonTab(Page, "BirdBase", Commands)

        ' Only these three events trigger RefreshRibbon here; this page has no MustRefreshButtons
        ' handler, unlike the BatBase tab.
        AddHandler Page.RingnummerChanged, AddressOf RefreshRibbon
        AddHandler Page.SelectionChanged, AddressOf RefreshRibbon
        AddHandler Page.IsShowDetailsChanged, AddressOf RefreshRibbon
    End Sub

    ''' <summary>Finds a ring by what the user enters (ring number with centre and/or series, file number, ID or GUID of a record);
    ''' nothing entered: the page's search dialog.</summary>
    Private Sub BirdBase_Search(Page As BirdBase.ctlBirdBase)
        ' Declared outside the Using block so the entered text survives the dialog's disposal.
        Dim SearchText As String
        ' Using disposes the dialog on every path, including the early Exit Sub on cancel.
        Using frm As New NORNERIO.Standard.Components.Forms.frmInputExt
            frm.Text = _App.Version.AppTitle
            frm.HeaderText = "Ringnummer suchen"
            frm.Caption = "Ringnummer (Zentrale Ringserie Nummer), Aktenzeichen oder ID (leer: Suchdialog):"
            frm.IsShowCaption = True
            frm.IsShowHeader = True
            frm.IsMultiLine = False
            ' A fixed size suited to the one-line input set just above.
            frm.Height = 175
            frm.Width = 450
            frm.Value = ""
            ' Any result other than OK returns before a search runs.
            If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            SearchText = frm.Value
        End Using
        ' A text that is only whitespace counts as empty and opens the page's search dialog
        ' instead.
        If SearchText.Trim = "" Then
            Page.SearchRingnummer()
        ElseIf Not Page.SearchItem(SearchText) Then
            MessageBox.Show(Me, "Zu >" & SearchText.Trim & "< wurde keine Ringnummer gefunden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
