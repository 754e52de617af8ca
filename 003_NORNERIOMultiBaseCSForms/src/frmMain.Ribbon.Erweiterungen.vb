' Builds the Erweiterungen ribbon tab for a ctlZusatzmodule page and connects the page's events to
' the main window. Two local factories, Mode and AddIn, make the detail-view commands and the
' add-in choices. HasOrt is the shared test for the commands that need a place. Storing the survey
' record and leaving a record both go through helpers here, and they refuse or cancel when the
' page reports it can't store. The beaver territory map and the roost sheet open as modal dialogs
' for the page's current place.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DetailModus = NORNERIO.MultiBaseCS.UserControls.Zusatzmodule.eDetailModus

''' <summary>The Erweiterungen tab: add-in choice, new/store survey record, place (search, edit, map), print area, beaver territory map,
''' roost sheet, detail view and side panels of ctlZusatzmodule.</summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Every lambda captures this Page. The conditions are read each time they are called, so the
    ''' tab follows the add-in type, the place and the write protection as they change.
    ''' </summary>
    Private Sub Ribbon_Erweiterungen(Page As ctlZusatzmodule)
        ' A place counts as chosen when GUID_Ort is not blank after trimming. Edit place, show in
        ' map, print area, beaver map and roost sheet all depend on it.
        Dim HasOrt As Func(Of Boolean) = Function() Page.GUID_Ort.Trim <> ""
        ' A detail view is offered as far as the chosen add-in has it.
        Dim Mode = Function(Member As eMenuConstants, Modus As DetailModus) Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Ansicht, Member, Sub() Page.DetailModus = Modus,
                                                                                 Function() Page.Zusatzmodule.AllowedDetailModus.Contains(Modus), Function() Page.DetailModus = Modus)
        ' Each add-in choice sets AddInType when clicked and is checked while the page holds that
        ' type. All of them sit under Modulauswahl, which makes the set behave like a single
        ' choice. AlleArten stands for eAddInType.Unbekannt.
        Dim AddIn = Function(Member As eMenuConstants, Typ As eAddInType) Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Ansicht, Member, Sub() Page.AddInType = Typ,
                                                                              Checked:=Function() Page.AddInType = Typ, Parent:=eMenuConstants.cMenu_Erweiterungen_Modulauswahl)
        ' Mode commands pass a fifth lambda, Page.DetailModus = Modus, so the current view is
        ' marked. "Aufnahme speichern" is tied to Not IsWriteProtected. The beaver-only tools also
        ' need AddInType Biber, and the roost sheet needs Fledermaus; each also needs a place.
        ' Unlike the Eingabe tab, the side-panel switches here take IsShowZusatzfelder as their
        ' condition, so they depend on the main panel switch.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Tools, eMenuConstants.NeuDatensatz, Sub() Page.AddAufnahme(), Function() Page.CanAddAufnahme, Caption:="Neue Aufnahme"),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Tools, eMenuConstants.Speichern, Sub() Erweiterungen_Store(Page), Function() Not Page.IsWriteProtected, Caption:="Aufnahme speichern"),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Tools, eMenuConstants.cMenu_Erweiterungen_Schreibschutz, Sub() Page.IsWriteProtected = Not Page.IsWriteProtected, Checked:=Function() Page.IsWriteProtected),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Tools, eMenuConstants.cMenu_Erweiterungen_Druckbereich_festlegen, Sub() Page.SetDruckbereich(), Function() Page.AddInType = eAddInType.Biber AndAlso HasOrt()),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Tools, eMenuConstants.cMenu_Erweiterungen_Biberrevierkarte, Sub() Erweiterungen_Biberrevierkarte(Page), Function() Page.AddInType = eAddInType.Biber AndAlso HasOrt()),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Tools, eMenuConstants.cMenu_Erweiterungen_Quartierbogen, Sub() Erweiterungen_Quartierbogen(Page), Function() Page.AddInType = eAddInType.Fledermaus AndAlso HasOrt()),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Tools, eMenuConstants.cMenu_Erweiterungen_Spaltenkonfiguration, Sub() Page.ShowColumnSelector()),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Tools, eMenuConstants.cMenu_Erweiterungen_Spaltenbreiten_anpassen, Sub() Page.SetColumnWidthsResizeToFit(_App.Optionen.ViewSettings.MaxColumnWidthResizeToFit, True)),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Ort, eMenuConstants.cMenu_Erweiterungen_SeachOrt, Sub() Page.SearchOrt(), Caption:="Ort suchen"),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Ort, eMenuConstants.cMenu_Erweiterungen_EditOrt, Sub() Page.EditOrt(), HasOrt),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Ort, eMenuConstants.cMenu_Erweiterungen_ShowOrtInMap, Sub() Page.ShowInMap(), HasOrt),
            AddIn(eMenuConstants.cMenu_Erweiterungen_AlleArten, eAddInType.Unbekannt),
            AddIn(eMenuConstants.cMenu_Erweiterungen_Biber, eAddInType.Biber),
            AddIn(eMenuConstants.cMenu_Erweiterungen_Fische, eAddInType.Fische),
            AddIn(eMenuConstants.cMenu_Erweiterungen_Fledermaeuse, eAddInType.Fledermaus),
            AddIn(eMenuConstants.cMenu_Erweiterungen_Gewoelle, eAddInType.Gewoelle),
            AddIn(eMenuConstants.cMenu_Erweiterungen_Haselmaeuse, eAddInType.Haselmaus),
            AddIn(eMenuConstants.cMenu_Erweiterungen_Fischotter, eAddInType.Fischotter),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Karte, DetailModus.GMapViewer),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Ortsdaten, DetailModus.Ortsdaten),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Biberrevierkarte, DetailModus.Biberrevierkarte),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Biberrevierdetails, DetailModus.Biberrevierdetails),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Details_Biber, DetailModus.Biber_Details),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Details_Fische, DetailModus.Fische_Details),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Details_Gewoelle, DetailModus.Gewoelle_Details),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Details_Grossvoegel, DetailModus.Großvoegel_Details),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Details_Fledermaeuse, DetailModus.Fledermaeuse_Details),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Gefaehrdungen, DetailModus.Journal_Gefaehrdungen),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Konflikte, DetailModus.Journal_Konflikte),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Massnahmen, DetailModus.Journal_Massnahmen),
            Mode(eMenuConstants.cMenu_Erweiterungen_DetailMode_Dokumentation, DetailModus.Dokumentation),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Zusatzfelder, eMenuConstants.cMenu_Erweiterungen_Zusatzfelder, Sub() Page.IsShowZusatzfelder = Not Page.IsShowZusatzfelder, Checked:=Function() Page.IsShowZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Zusatzfelder, eMenuConstants.cMenu_Erweiterungen_AnsichtZusatzfelder_Details, Sub() Page.IsShowDetails = Not Page.IsShowDetails, Function() Page.IsShowZusatzfelder, Parent:=eMenuConstants.cMenu_Erweiterungen_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Zusatzfelder, eMenuConstants.cMenu_Erweiterungen_AnsichtZusatzfelder_AdditionalFields, Sub() Page.IsShowAdditionalFields = Not Page.IsShowAdditionalFields, Function() Page.IsShowZusatzfelder, Parent:=eMenuConstants.cMenu_Erweiterungen_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Zusatzfelder, eMenuConstants.cMenu_Erweiterungen_AnsichtZusatzfelder_Dokumente, Sub() Page.IsShowFiles = Not Page.IsShowFiles, Function() Page.IsShowZusatzfelder, Parent:=eMenuConstants.cMenu_Erweiterungen_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Zusatzfelder, eMenuConstants.cMenu_Erweiterungen_AnsichtZusatzfelder_KorrekturElemente, Sub() Page.IsShowKorrekturElemente = Not Page.IsShowKorrekturElemente, Function() Page.IsShowZusatzfelder, Parent:=eMenuConstants.cMenu_Erweiterungen_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Zusatzfelder, eMenuConstants.cMenu_Erweiterungen_AnsichtZusatzfelder_Map, Sub() Page.IsShowMap = Not Page.IsShowMap, Function() Page.IsShowZusatzfelder, Parent:=eMenuConstants.cMenu_Erweiterungen_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Erweiterungen_Zusatzfelder, eMenuConstants.cMenu_Erweiterungen_AnsichtZusatzfelder_GeographischeElemente, Sub() Page.IsShowGeographischeElemente = Not Page.IsShowGeographischeElemente, Function() Page.IsShowZusatzfelder, Parent:=eMenuConstants.cMenu_Erweiterungen_AnsichtZusatzfelder)}
        ' Registered under the caption "Erweiterungen" with the full list built above.
        AddRibbonTab(Page, "Erweiterungen", Commands)

        AddHandler Page.ShowWaitBar, AddressOf ShowWaitBar
        AddHandler Page.CloseWaitBar, AddressOf CloseWaitBar
        ' The Navigating event carries a ByRef Cancel, which Erweiterungen_Navigating sets to keep
        ' the page on its record.
        AddHandler Page.Navigating, AddressOf Erweiterungen_Navigating
        ' Changes of add-in type, selection and panel visibility all go to RefreshRibbon, because
        ' the Biber/Fledermaus, HasOrt and Zusatzfelder conditions above depend on them.
        AddHandler Page.AddInTypeChanged, AddressOf RefreshRibbon
        AddHandler Page.SelectionChanged, AddressOf RefreshRibbon
        AddHandler Page.IsShowPropertiesChanged, AddressOf RefreshRibbon
    End Sub

    ''' <summary>Stores the survey record on the page; says why when it can't.</summary>
    Private Sub Erweiterungen_Store(Page As ctlZusatzmodule)
        Dim ErrorMsg As String = ""
        ' Same rule as on the Eingabe tab. A failure with blank or whitespace-only ErrorMsg stays
        ' silent.
        If Not Page.Aufnahme_Store(ErrorMsg) AndAlso ErrorMsg.Trim <> "" Then
            MessageBox.Show(Me, ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>Before the page moves to another record, the additional fields of the record shown are stored; if they can't be, it stays.</summary>
    Private Sub Erweiterungen_Navigating(ByRef Cancel As Boolean)
        ' This reads the form's _Page field, not a page passed in. When the current page is not a
        ' ctlZusatzmodule, TryCast yields Nothing and the move is never cancelled.
        Dim Page = TryCast(_Page, ctlZusatzmodule)
        ' A False result from AdditionalFields_Store sets Cancel. Otherwise Cancel keeps the value
        ' the caller gave it.
        If Page IsNot Nothing AndAlso Not Page.AdditionalFields_Store() Then Cancel = True
    End Sub

    ''' <summary>The beaver territory map of the place shown.</summary>
    Private Sub Erweiterungen_Biberrevierkarte(Page As ctlZusatzmodule)
        ' GUID_Ort is set in the initializer before ShowDialog, so the dialog opens on the current
        ' place. Using disposes it once the modal dialog closes.
        Using frm As New DevEx.frmCreateBiberrevierkarte(_App) With {.GUID_Ort = Page.GUID_Ort}
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>The roost sheet (bats) of the place shown.</summary>
    Private Sub Erweiterungen_Quartierbogen(Page As ctlZusatzmodule)
        ' Same pattern as the beaver map, with the roost-sheet dialog.
        Using frm As New DevEx.frmCreateQuartierbogen(_App) With {.GUID_Ort = Page.GUID_Ort}
            frm.ShowDialog(Me)
        End Using
    End Sub

End Class
