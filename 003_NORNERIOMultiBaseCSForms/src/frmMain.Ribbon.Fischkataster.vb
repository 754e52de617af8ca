' Builds the ribbon tab of a fishing-record page from a list of commands. Each command ties a
' ribbon group and a menu id to an action on the page, with optional conditions read from the
' page's current state. Page events are then hooked back into the main window. Saving goes through
' Fischkataster_Store, which reports the page's own error text. Leaving a record goes through
' Fischkataster_Navigating, which keeps the page on its record when its additional fields fail to
' store. The conditions are lambdas over the page, so they reflect the page when they are
' evaluated, not when the tab is built.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>The Fischkataster tab: new/search/store/cancel a fishing record, its water body (search, edit, map), write protection, view and side panels of ctlFischkataster.</summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Every lambda below closes over the Page given here, so the tab acts only on that instance.
    ''' The event handlers added at the end are attached to that same instance.
    ''' </summary>
    Private Sub Ribbon_Fischkataster(Page As ctlFischkataster)
        ' "In Karte anzeigen": the water body and the record's find point in the map; a point moved there is taken when the
        ' record can be edited.
        Dim HasOrt As Func(Of Boolean) = Function() Page.GUID_Ort.Trim <> ""
        ' Cancel_New and Cancel_Edit both call Page.Cancel, but their conditions exclude each
        ' other. A new record offers only the first, a stored record that can be edited only the
        ' second, and a stored read-only record neither. The Zusatzfelder sub-entries are enabled
        ' only while IsShowZusatzfelder is set. The two DetailModus buttons are checked only while
        ' DetailModus equals their own mode, so at most one is checked. Show in map passes the
        ' find point's X and Y, the water body and CanEdit as they are at the moment of the click.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Speichern, eMenuConstants.cMenu_Fischkataster_Add_New, Sub() Page.AddNewAufnahme(), Caption:="Neues Fangprotokoll"),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Speichern, eMenuConstants.cMenu_Fischkataster_SaveData, Sub() Fischkataster_Store(Page), Function() Page.CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Speichern, eMenuConstants.cMenu_Fischkataster_Cancel_New, Sub() Page.Cancel(), Function() Page.Aufnahme_IsNew),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Speichern, eMenuConstants.cMenu_Fischkataster_Cancel_Edit, Sub() Page.Cancel(), Function() Not Page.Aufnahme_IsNew AndAlso Page.CanEdit),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Speichern, eMenuConstants.cMenu_Fischkataster_Schreibschutz, Sub() Page.IsWriteProtected = Not Page.IsWriteProtected, Checked:=Function() Page.IsWriteProtected),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Ort, eMenuConstants.cMenu_Fischkataster_SeachOrt, Sub() Page.SearchOrt(), Function() Page.CanEdit, Caption:="Gewässer suchen"),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Ort, eMenuConstants.cMenu_Fischkataster_EditOrt, Sub() Page.EditOrt(), HasOrt, Caption:="Gewässer bearbeiten"),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Ort, eMenuConstants.cMenu_Fischkataster_ShowOrtInMap, Sub() Page.EditInMap(Page.Fischkataster.Fundpunkt.X, Page.Fischkataster.Fundpunkt.Y, Page.GUID_Ort, Page.CanEdit), HasOrt, Caption:="In Karte anzeigen"),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Tools, eMenuConstants.cMenu_Fischkataster_SearchAufnahme, Sub() Page.SearchAufnahme(), Caption:="Fangprotokoll suchen"),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Tools, eMenuConstants.cMenu_Fischkataster_Refresh, Sub() Page.RefreshData(True)),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Tools, eMenuConstants.cMenu_Fischkataster_Spaltenkonfiguration, Sub() Page.ShowColumnSelector()),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Navigation, eMenuConstants.cMenu_Fischkataster_Navigate_Preserve_Ort, Sub() Page.IsPreserveOrt = Not Page.IsPreserveOrt, Checked:=Function() Page.IsPreserveOrt, Caption:="Gewässer beibehalten"),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Ansicht, eMenuConstants.cMenu_Fischkataster_DetailMode_Karte, Sub() Page.DetailModus = NORNERIO.MultiBaseCS.UserControls.Fischkataster.eDetailModus.GMapViewer, Checked:=Function() Page.DetailModus = NORNERIO.MultiBaseCS.UserControls.Fischkataster.eDetailModus.GMapViewer),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Ansicht, eMenuConstants.cMenu_Fischkataster_DetailMode_DefaultValues, Sub() Page.DetailModus = NORNERIO.MultiBaseCS.UserControls.Fischkataster.eDetailModus.DefaultValues, Checked:=Function() Page.DetailModus = NORNERIO.MultiBaseCS.UserControls.Fischkataster.eDetailModus.DefaultValues),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Zusatzfelder, eMenuConstants.cMenu_Fischkataster_Zusatzfelder, Sub() Page.IsShowZusatzfelder = Not Page.IsShowZusatzfelder, Checked:=Function() Page.IsShowZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Zusatzfelder, eMenuConstants.cMenu_Fischkataster_AnsichtZusatzfelder_Details, Sub() Page.IsShowDetails = Not Page.IsShowDetails, Function() Page.IsShowZusatzfelder, Parent:=eMenuConstants.cMenu_Fischkataster_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Zusatzfelder, eMenuConstants.cMenu_Fischkataster_AnsichtZusatzfelder_AdditionalFields, Sub() Page.IsShowAdditionalFields = Not Page.IsShowAdditionalFields, Function() Page.IsShowZusatzfelder, Parent:=eMenuConstants.cMenu_Fischkataster_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Zusatzfelder, eMenuConstants.cMenu_Fischkataster_AnsichtZusatzfelder_Dokumente, Sub() Page.IsShowFiles = Not Page.IsShowFiles, Function() Page.IsShowZusatzfelder, Parent:=eMenuConstants.cMenu_Fischkataster_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Zusatzfelder, eMenuConstants.cMenu_Fischkataster_AnsichtZusatzfelder_KorrekturElemente, Sub() Page.IsShowKorrekturElemente = Not Page.IsShowKorrekturElemente, Function() Page.IsShowZusatzfelder, Parent:=eMenuConstants.cMenu_Fischkataster_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Zusatzfelder, eMenuConstants.cMenu_Fischkataster_AnsichtZusatzfelder_Map, Sub() Page.IsShowMap = Not Page.IsShowMap, Function() Page.IsShowZusatzfelder, Parent:=eMenuConstants.cMenu_Fischkataster_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Fischkataster_Zusatzfelder, eMenuConstants.cMenu_Fischkataster_AnsichtZusatzfelder_GeographischeElemente, Sub() Page.IsShowGeographischeElemente = Not Page.IsShowGeographischeElemente, Function() Page.IsShowZusatzfelder, Parent:=eMenuConstants.cMenu_Fischkataster_AnsichtZusatzfelder)}
        AddRibbonTab(Page, "Fischkataster", Commands)

        ' The page's wait-bar events are forwarded to the main window's own wait bar.
        AddHandler Page.ShowWaitBar, AddressOf ShowWaitBar
        AddHandler Page.CloseWaitBar, AddressOf CloseWaitBar
        ' Navigating lets Fischkataster_Navigating stop a move to another record through its ByRef
        ' Cancel argument.
        AddHandler Page.Navigating, AddressOf Fischkataster_Navigating
        ' Write protection, selection and the properties panel change what the conditions above
        ' return, so each of these events is routed to RefreshRibbon.
        AddHandler Page.IsWriteProtectedChanged, AddressOf RefreshRibbon
        AddHandler Page.SelectionChanged, AddressOf RefreshRibbon
        AddHandler Page.IsShowPropertiesChanged, AddressOf RefreshRibbon
    End Sub

    ''' <summary>Stores the fishing record on the page; says why when it can't.</summary>
    Private Sub Fischkataster_Store(Page As ctlFischkataster)
        ' ErrorMsg starts empty and is handed to Store to receive its reason. A failure that
        ' leaves it empty or only spaces shows no message at all.
        Dim ErrorMsg As String = ""
        ' Because of AndAlso, a successful store shows nothing even if ErrorMsg was filled. The
        ' warning appears only when Store returns False and a reason was written.
        If Not Page.Store(True, ErrorMsg) AndAlso ErrorMsg.Trim <> "" Then
            MessageBox.Show(Me, ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>Before the page moves to another record, the additional fields of the record shown are stored; if they can't be, it stays.</summary>
    Private Sub Fischkataster_Navigating(ByRef Cancel As Boolean)
        ' The handler reads the main window's current page (_Page), not the sender. When that page
        ' is not a ctlFischkataster, TryCast yields Nothing and the move goes ahead unchanged.
        Dim Page = TryCast(_Page, ctlFischkataster)
        ' AndAlso keeps AdditionalFields_Store from being called on Nothing. Cancel is only ever
        ' set here, never cleared, so a True already passed in stays True.
        If Page IsNot Nothing AndAlso Not Page.AdditionalFields_Store() Then Cancel = True
    End Sub

End Class
