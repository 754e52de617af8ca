' Builds the BatBase ribbon tab for a ctlBatBase page. One set of commands acts on the page's
' current ringing and is gated by CanEdit, CanEditBeringung and HasBeringung. Another acts on the
' single recapture selected in the grid, whose GUID the Wiederfund lambda reads anew on every
' call. Entries without an eMenuConstants member use the private constants below and pass their
' own captions. Four page events call RefreshRibbon, so the enabled and checked states are re-read
' when the page's ring number, selection or details view changes, or when the page asks for it.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls

''' <summary>The BatBase tab: new ringing/recovery, store/cancel/delete/re-ringing, ringing and recapture cards (PDF stack, e-mail), map and view of ctlBatBase.</summary>
Partial Public Class frmMain

    ' Commands of the page that have no eMenuConstants member: the numbers of the page's own ringing (4000xx) and
    ' recapture (2000xx) menus for the same job.
    Private Const cMenu_BatBase_Beringung_Karte_eMail As eMenuConstants = CType(400001, eMenuConstants)
    Private Const cMenu_BatBase_Beringung_Karte_AddToStapel As eMenuConstants = CType(400002, eMenuConstants)
    Private Const cMenu_BatBase_Karte_PrintStapel As eMenuConstants = CType(400003, eMenuConstants)
    Private Const cMenu_BatBase_Karte_PDFFromStapel As eMenuConstants = CType(400005, eMenuConstants)
    ''' <summary>
    ''' The numbers 200002 and 200004 are also the values of the BirdBase tab's recovery Edit and
    ''' ShowInMap constants; each tab builds its own command list from them.
    ''' </summary>
    Private Const cMenu_BatBase_Wiederfund_Edit As eMenuConstants = CType(200002, eMenuConstants)
    Private Const cMenu_BatBase_Wiederfund_ShowInMap As eMenuConstants = CType(200004, eMenuConstants)
    Private Const cMenu_BatBase_Wiederfund_Karte_eMail As eMenuConstants = CType(200005, eMenuConstants)
    Private Const cMenu_BatBase_Wiederfund_Karte_AddToStapel As eMenuConstants = CType(200006, eMenuConstants)
    Private Const cMenu_BatBase_Wiederfund_Duplicate As eMenuConstants = CType(200013, eMenuConstants)

    ''' <summary>
    ''' Every predicate below closes over Page, so the tab always reflects the page it was built
    ''' for.
    ''' </summary>
    Private Sub Ribbon_BatBase(Page As BatBase.ctlBatBase)
        ' The one recapture selected in the grid ("" when none or several).
        Dim Wiederfund As Func(Of String) = Function() If(Page.NumSelected = 1, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Page.SelectedValues("GUID_Daten")), "")
        ' Trim makes a whitespace-only result count as no recapture.
        Dim HasWiederfund As Func(Of Boolean) = Function() Wiederfund().Trim <> ""
        Dim HasBeringung As Func(Of Boolean) = Function() Page.HasBeringung
        ' New recapture with ring number also needs a non-blank Ringnummer, while the variant
        ' without a ring number needs only CanEdit. Cancel, Refresh, the two print-stack entries,
        ' Orte navigation, column widths and ToggleArt have no predicate. Store and re-ringing use
        ' CanEditBeringung, not CanEdit. Write protection and Zusatzfelder pass only Checked, so
        ' their state is shown by the toggle.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_BatBase_NeueBeobachtung, eMenuConstants.cMenu_BatBase_NeueBeringung, Sub() Page.Beringung_Add(), Function() Page.CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_NeueBeobachtung, eMenuConstants.cMenu_BatBase_NeuerWiederfund, Sub() Page.Wiederfund_Add(Page.Ringnummer), Function() Page.CanEdit AndAlso Page.Ringnummer.Trim <> ""),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_NeueBeobachtung, eMenuConstants.cMenu_BatBase_NeuerWiederfundOhneRingnummer, Sub() Page.Wiederfund_Add(), Function() Page.CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, eMenuConstants.cMenu_BatBase_SaveData, Sub() Page.Beringung_Store(True), Function() Page.CanEditBeringung),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, eMenuConstants.cMenu_BatBase_Cancel, Sub() Page.Beringung_CancelEdit()),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, eMenuConstants.cMenu_BatBase_Delete, Sub() Page.Delete(), Function() Page.CanEdit AndAlso Page.HasBeringung),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, eMenuConstants.cMenu_BatBase_Umberingung, Sub() Page.ChangeRingnummer(True), Function() Page.CanEditBeringung AndAlso Page.HasBeringung),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, eMenuConstants.cMenu_BatBase_Schreibschutz, Sub() Page.IsWriteProtected = Not Page.IsWriteProtected, Checked:=Function() Page.IsWriteProtected),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, cMenu_BatBase_Beringung_Karte_eMail, Sub() Page.CreatePDF_eMail(Page.Beringung_GUID_Daten), HasBeringung, Parent:=eMenuConstants.cMenu_BatBase_AktionenBeringung, Caption:="Beringungskarte per E-Mail"),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, cMenu_BatBase_Beringung_Karte_AddToStapel, Sub() Page.CreatePDF_AddToStapel(Page.Beringung_GUID_Daten), HasBeringung, Parent:=eMenuConstants.cMenu_BatBase_AktionenBeringung, Caption:="Beringungskarte zum Druckstapel"),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, cMenu_BatBase_Karte_PrintStapel, Sub() Page.CreatePDF_Stapel(True), Parent:=eMenuConstants.cMenu_BatBase_AktionenBeringung, Caption:="Druckstapel öffnen"),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, cMenu_BatBase_Karte_PDFFromStapel, Sub() Page.CreatePDF_Stapel(False), Parent:=eMenuConstants.cMenu_BatBase_AktionenBeringung, Caption:="Druckstapel als PDF speichern"),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, cMenu_BatBase_Wiederfund_Edit, Sub() Page.Wiederfund_Edit(Wiederfund()), HasWiederfund, Parent:=eMenuConstants.cMenu_BatBase_AktionenWiederfund, Caption:="Wiederfund bearbeiten"),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, cMenu_BatBase_Wiederfund_Duplicate, Sub() Page.Wiederfund_Duplicate(Wiederfund()), HasWiederfund, Parent:=eMenuConstants.cMenu_BatBase_AktionenWiederfund, Caption:="Wiederfund duplizieren"),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, cMenu_BatBase_Wiederfund_ShowInMap, Sub() Page.ShowInMap_Wiederfund(Wiederfund()), HasWiederfund, Parent:=eMenuConstants.cMenu_BatBase_AktionenWiederfund, Caption:="Wiederfund in Karte anzeigen"),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, cMenu_BatBase_Wiederfund_Karte_eMail, Sub() Page.CreatePDF_eMail(Wiederfund()), HasWiederfund, Parent:=eMenuConstants.cMenu_BatBase_AktionenWiederfund, Caption:="Wiederfundkarte per E-Mail"),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Aktionen, cMenu_BatBase_Wiederfund_Karte_AddToStapel, Sub() Page.CreatePDF_AddToStapel(Wiederfund()), HasWiederfund, Parent:=eMenuConstants.cMenu_BatBase_AktionenWiederfund, Caption:="Wiederfundkarte zum Druckstapel"),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Tools, eMenuConstants.cMenu_BatBase_Refresh, Sub() Page.RefreshForm(True)),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Tools, eMenuConstants.cMenu_BatBase_Kartenanzeige, Sub() Page.ShowInMap_Beringung(), HasBeringung),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Tools, eMenuConstants.cMenu_BatBase_Flugstrecke, Sub() Page.ShowInMap_Flugstrecke(), Function() Page.HasFlugstrecke),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Tools, eMenuConstants.cMenu_BatBase_OrteGebiete, Sub() Navigate(ShortcutBar.eModule.Orte)),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Tools, eMenuConstants.cMenu_BatBase_LiteraturzitatAnzeigen, Sub() Page.ShowLiteraturzitate(IsShowForRingnummer:=True), Function() Page.Ringnummer.Trim <> ""),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Tools, eMenuConstants.cMenu_BatBase_ClearFilter, Sub() Page.DisableFilter(), Function() Page.IsFilterActive),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Tools, eMenuConstants.cMenu_BatBase_Spaltenbreiten, Sub() Page.SetColumnWidthsResizeToFit()),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Einstellungen, eMenuConstants.cMenu_BatBase_Zusatzfelder, Sub() Page.IsShowDetails = Not Page.IsShowDetails, Checked:=Function() Page.IsShowDetails),
            Cmd(eMenuConstants.cRibbon_Group_BatBase_Einstellungen, eMenuConstants.cMenu_BatBase_ToggleArt, Sub() Page.ToggleArt())}
        ' All commands go to AddRibbonTab together under the caption "BatBase".
        AddRibbonTab(Page, "BatBase", Commands)

        ' The predicates are re-read only when the ribbon refreshes. These four events are the
        ' page's triggers for that, so a state change that raises none of them updates no button
        ' state.
        AddHandler Page.MustRefreshButtons, AddressOf RefreshRibbon
        AddHandler Page.RingnummerChanged, AddressOf RefreshRibbon
        AddHandler Page.SelectionChanged, AddressOf RefreshRibbon
        AddHandler Page.IsShowDetailsChanged, AddressOf RefreshRibbon
    End Sub

End Class
