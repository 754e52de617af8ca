' Builds the FFH-Monitoring ribbon tab for a ctlFFHMonitoring page and connects its events. The
' two mode commands switch MonitoringType between species and habitat types. The assessment,
' navigation, place, tool and view commands act on the page, and CanStore, CanShowOtherData and
' CanNavigatePrev/Next are the conditions. Loaded assessments and mode changes refresh the ribbon.
' The page can also set the application's Bundesland.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>The FFH-Monitoring tab: species/habitat-type mode, store/cancel/copy of the assessments, other years, navigation,
''' site (map, edit), PDF, XML export, registration form, PDF map type and the view switches of ctlFFHMonitoring.</summary>
Partial Public Class frmMain

    Private Sub Ribbon_FFHMonitoring(Page As ctlFFHMonitoring)
        ' Arten and LRT each set MonitoringType and are checked by comparing with it, so exactly
        ' one of them shows a check mark. Prev and Next are tied to CanNavigatePrev and
        ' CanNavigateNext, which are read on each call. The view switches toggle one page property
        ' each and use it as Checked.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Modus, eMenuConstants.cMenu_Monitoring_Modus_Arten, Sub() Page.MonitoringType = ctlFFHMonitoring.eMonitoringType.Arten, Checked:=Function() Page.MonitoringType = ctlFFHMonitoring.eMonitoringType.Arten),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Modus, eMenuConstants.cMenu_Monitoring_Modus_LRT, Sub() Page.MonitoringType = ctlFFHMonitoring.eMonitoringType.LRT, Checked:=Function() Page.MonitoringType = ctlFFHMonitoring.eMonitoringType.LRT),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Bewertung, eMenuConstants.cMenu_Monitoring_SaveAll, Sub() Page.FFH_Bewertungen_Store(), Function() Page.CanStore),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Bewertung, eMenuConstants.cMenu_Monitoring_Undo, Sub() Page.FFH_Bewertungen_Cancel()),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Bewertung, eMenuConstants.cMenu_Monitoring_CopyData, Sub() Page.FFH_Bewertungen_CopyBewertungen()),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Bewertung, eMenuConstants.cMenu_Monitoring_ShowExtendetData, Sub() Page.FFH_Bewertungen_ShowOtherData(), Function() Page.CanShowOtherData),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Bewertung, eMenuConstants.cMenu_Monitoring_Schreibschutz, Sub() Page.IsWriteProtected = Not Page.IsWriteProtected, Checked:=Function() Page.IsWriteProtected),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Navigation, eMenuConstants.cMenu_Monitoring_NavigationPrev, Sub() Page.NavigatePrev(), Function() Page.CanNavigatePrev),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Navigation, eMenuConstants.cMenu_Monitoring_NavigationNext, Sub() Page.NavigateNext(), Function() Page.CanNavigateNext),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Ort, eMenuConstants.cMenu_Monitoring_ShowOrt, Sub() Page.ShowInMap()),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Ort, eMenuConstants.cMenu_Monitoring_EditOrt, Sub() Page.EditOrt()),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Tools, eMenuConstants.cMenu_Monitoring_ShowPDF, Sub() Page.ShowPDF()),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Tools, eMenuConstants.cMenu_Monitoring_ExportXML, Sub() Page.ExportXML()),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Tools, eMenuConstants.cMenu_Monitoring_ShowRegistrationForm, Sub() Page.ShowRegistrationForm()),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Tools, eMenuConstants.cMenu_Monitoring_EditPDFMapType, Sub() Page.EditPDFMapType()),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Ansicht, eMenuConstants.cMenu_Monitoring_ShowAggregateData, Sub() Page.IsShowGesamtbewertungen = Not Page.IsShowGesamtbewertungen, Checked:=Function() Page.IsShowGesamtbewertungen),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Ansicht, eMenuConstants.cMenu_Monitoring_ShowParameterInfo, Sub() Page.IsShowParameterInfos = Not Page.IsShowParameterInfos, Checked:=Function() Page.IsShowParameterInfos),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Ansicht, eMenuConstants.cMenu_Monitoring_ShowZusatzData, Sub() Page.IsShowZusatzinfos = Not Page.IsShowZusatzinfos, Checked:=Function() Page.IsShowZusatzinfos),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Ansicht, eMenuConstants.cMenu_Monitoring_ShowOrtsdaten, Sub() Page.IsShowOrtsdaten = Not Page.IsShowOrtsdaten, Checked:=Function() Page.IsShowOrtsdaten),
            Cmd(eMenuConstants.cRibbon_Group_Monitoring_Ansicht, eMenuConstants.cMenu_Monitoring_ShowEmptyData, Sub() Page.IsShowEmptyParameters = Not Page.IsShowEmptyParameters, Checked:=Function() Page.IsShowEmptyParameters)}
        AddRibbonTab(Page, "FFH-Monitoring", Commands)

        AddHandler Page.ShowWaitBar, AddressOf ShowWaitBar
        AddHandler Page.CloseWaitBar, AddressOf CloseWaitBar
        ' Loading assessments and changing the mode can change CanStore, CanShowOtherData and the
        ' navigation state, so both go to RefreshRibbon.
        AddHandler Page.BewertungenLoaded, AddressOf RefreshRibbon
        AddHandler Page.MonitoringTypeChanged, AddressOf RefreshRibbon
        ' The page reports a Bundesland, which is written to _App.System.Bundesland for the whole
        ' application.
        AddHandler Page.SetBundesland, Sub(Bundesland) _App.System.Bundesland = Bundesland
    End Sub

End Class
