' Builds the Referenzlistenpflege ribbon tab for a ctlReferenzEditor page. Each PageCommand pairs
' a ribbon group and a menu constant with a lambda that calls into the page. A command can also
' take Func(Of Boolean) conditions: one passed by position after the action, and one passed by
' name as Checked. Nearly all of these conditions test Page.DisplayType, and because they are
' lambdas they read the page's mode each time they are evaluated, not the mode at build time.
' After AddRibbonTab registers the list, the page's display-type, data, send, list, edit-mode and
' button-refresh events call RefreshRibbon, and its wait-bar close event calls CloseWaitBar.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>The Referenzlistenpflege tab: view mode, reference update/sync/reset and send, missing species, species search, add/delete
''' species (also from EOL), EU names, change logs, data and red-list import, geographic and place-search items, column
''' configuration and the application configuration of ctlReferenzEditor.</summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Every lambda below captures Page, so the commands stay bound to this particular editor
    ''' instance.
    ''' </summary>
    Private Sub Ribbon_Referenzpflege(Page As ctlReferenzEditor)
        ' The three mode predicates are shared, so the commands that depend on a mode all use the
        ' same comparison. Browser mode has no named predicate; its Checked lambda below compares
        ' DisplayType directly.
        Dim IsArten As Func(Of Boolean) = Function() Page.DisplayType = ctlReferenzEditor.eDisplayType.Arten
        ' Listen mode gates the Tabelle reset and the column configuration. Its negation gates the
        ' Arten and ArtenDetails resets, which therefore also appear in ApplicationConfig and
        ' Browser mode, not only in Arten mode.
        Dim IsListen As Func(Of Boolean) = Function() Page.DisplayType = ctlReferenzEditor.eDisplayType.Listen
        ' Gates every ApplicationConfig load, save and set-data command, so those commands are
        ' offered only while the editor shows the application configuration.
        Dim IsConfig As Func(Of Boolean) = Function() Page.DisplayType = ctlReferenzEditor.eDisplayType.ApplicationConfig
        ' Each of the four Modus commands sets DisplayType and is checked when DisplayType equals
        ' the value it sets. Since DisplayType holds one value at a time, at most one of them
        ' reads as checked. The full reset, EU names, the imports and the geographic and
        ' place-search inserts have no condition. Logs are offered in Arten or Listen mode.
        ' SearchArt with no argument searches every species, while the group searches pass one
        ' eKategorie each and all sit under the cMenu_Referenzpflege_Artensuche parent.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Modus, eMenuConstants.cMenu_Referenzpflege_Modus_Arten, Sub() Page.DisplayType = ctlReferenzEditor.eDisplayType.Arten, Checked:=IsArten),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Modus, eMenuConstants.cMenu_Referenzpflege_Modus_Listen, Sub() Page.DisplayType = ctlReferenzEditor.eDisplayType.Listen, Checked:=IsListen),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Modus, eMenuConstants.cMenu_Referenzpflege_Modus_ApplicationConfig, Sub() Page.DisplayType = ctlReferenzEditor.eDisplayType.ApplicationConfig, Checked:=IsConfig),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Modus, eMenuConstants.cMenu_Referenzpflege_Modus_Browser, Sub() Page.DisplayType = ctlReferenzEditor.eDisplayType.Browser, Checked:=Function() Page.DisplayType = ctlReferenzEditor.eDisplayType.Browser),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_UpdateSend, eMenuConstants.cMenu_Referenzpflege_DoUpdate, Sub() Page.DoCheckForSync()),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_UpdateSend, eMenuConstants.cMenu_Referenzpflege_DoSend, Sub() Page.ShowSendData()),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_UpdateSend, eMenuConstants.cMenu_Referenzpflege_ShowMissingSpecies, Sub() Page.ShowMissingSpecies()),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_UpdateSend, eMenuConstants.cMenu_Referenzpflege_RefReset_DoUpdate, Sub() Page.DoUpdate()),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_UpdateSend, eMenuConstants.cMenu_Referenzpflege_RefReset_Arten, Sub() Page.DoReset(ctlReferenzEditor.eResetType.Arten), Function() Not IsListen()),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_UpdateSend, eMenuConstants.cMenu_Referenzpflege_RefReset_ArtenSonstiges, Sub() Page.DoReset(ctlReferenzEditor.eResetType.ArtenDetails), Function() Not IsListen()),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_UpdateSend, eMenuConstants.cMenu_Referenzpflege_RefReset_Tabelle, Sub() Page.DoReset(ctlReferenzEditor.eResetType.Tabelle), IsListen),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_UpdateSend, eMenuConstants.cMenu_Referenzpflege_RefReset_All, Sub() Page.DoReset(ctlReferenzEditor.eResetType.Alle)),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Artensuche, eMenuConstants.cMenu_Referenzpflege_Artensuche_Alle_Arten, Sub() Page.SearchArt(), IsArten, Parent:=eMenuConstants.cMenu_Referenzpflege_Artensuche),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Artensuche, eMenuConstants.cMenu_Referenzpflege_Artensuche_Amphibien, Sub() Page.SearchArt(eKategorie.Amphibien_Reptilien), IsArten, Parent:=eMenuConstants.cMenu_Referenzpflege_Artensuche),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Artensuche, eMenuConstants.cMenu_Referenzpflege_Artensuche_Fische, Sub() Page.SearchArt(eKategorie.Fische), IsArten, Parent:=eMenuConstants.cMenu_Referenzpflege_Artensuche),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Artensuche, eMenuConstants.cMenu_Referenzpflege_Artensuche_Saeugetiere, Sub() Page.SearchArt(eKategorie.Saeugetiere), IsArten, Parent:=eMenuConstants.cMenu_Referenzpflege_Artensuche),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Artensuche, eMenuConstants.cMenu_Referenzpflege_Artensuche_Voegel, Sub() Page.SearchArt(eKategorie.Voegel), IsArten, Parent:=eMenuConstants.cMenu_Referenzpflege_Artensuche),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Artensuche, eMenuConstants.cMenu_Referenzpflege_Artensuche_Wirbellose, Sub() Page.SearchArt(eKategorie.Wirbellose), IsArten, Parent:=eMenuConstants.cMenu_Referenzpflege_Artensuche),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Artensuche, eMenuConstants.cMenu_Referenzpflege_Artensuche_Pflanzen, Sub() Page.SearchArt(eKategorie.Pflanzen), IsArten, Parent:=eMenuConstants.cMenu_Referenzpflege_Artensuche),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Artensuche, eMenuConstants.cMenu_Referenzpflege_Artensuche_Pilze, Sub() Page.SearchArt(eKategorie.Pilze), IsArten, Parent:=eMenuConstants.cMenu_Referenzpflege_Artensuche),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Bearbeitung_Art, eMenuConstants.cMenu_Stammdaten_EintragNeu, Sub() Page.AddArt(), IsArten),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Bearbeitung_Art, eMenuConstants.cMenu_Stammdaten_EintragLoeschen, Sub() Page.DeleteArt(), IsArten),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Bearbeitung_Art, eMenuConstants.cMenu_Referenzpflege_AddArtFromEOL, Sub() Page.AddArtFromEOL(), IsArten),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Bearbeitung_Art, eMenuConstants.cMenu_Referenzpflege_AddArtenLog, Sub() Page.AddArtLog(), IsArten),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools_Arten, eMenuConstants.cMenu_Referenzpflege_ShowLogs, Sub() Page.DoShowLogs(), Function() IsArten() OrElse IsListen()),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools_Arten, eMenuConstants.cMenu_Referenzpflege_AddEUNomen, Sub() Page.AddEUNomen()),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools_Arten, eMenuConstants.cMenu_Referenzpflege_ImportData, Sub() Page.ImportData()),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools_Arten, eMenuConstants.cMenu_Referenzpflege_ImportRoteListe, Sub() Page.Do_ImportRedListItems()),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools, eMenuConstants.cMenu_Referenzpflege_Spaltenkonfiguration, Sub() Page.ShowColumnSelector(), IsListen),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools, eMenuConstants.cMenu_Referenzpflege_AddGeographicItems, Sub() Page.InsertGeographicItems()),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools, eMenuConstants.cMenu_Referenzpflege_AddOrtssucheItems, Sub() Page.InsertOrtssucheItems()),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools, eMenuConstants.cMenu_Referenzpflege_ApplicationConfig_LoadConfig, Sub() Page.ApplicationConfig_LoadFromReferenz(), IsConfig),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools, eMenuConstants.cMenu_Referenzpflege_ApplicationConfig_LoadConfig_XML, Sub() Page.ApplicationConfig_LoadFromXML(), IsConfig),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools, eMenuConstants.cMenu_Referenzpflege_ApplicationConfig_LoadConfig_Excel, Sub() Page.ApplicationConfig_LoadFromExcel(), IsConfig),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools, eMenuConstants.cMenu_Referenzpflege_ApplicationConfig_SaveConfig, Sub() Page.ApplicationConfig_SaveToReferenz(), IsConfig),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools, eMenuConstants.cMenu_Referenzpflege_ApplicationConfig_SaveConfig_XML, Sub() Page.ApplicationConfig_SaveToXML(), IsConfig),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools, eMenuConstants.cMenu_Referenzpflege_ApplicationConfig_SaveConfig_Excel, Sub() Page.ApplicationConfig_SaveToExcel(), IsConfig),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools, eMenuConstants.cMenu_Referenzpflege_ApplicationConfig_SetDataAll, Sub() Page.ApplicationConfig_SetDataAllItems(), IsConfig),
            Cmd(eMenuConstants.cRibbon_Group_ReferenzPflege_Tools, eMenuConstants.cMenu_Referenzpflege_ApplicationConfig_SetDataChecked, Sub() Page.ApplicationConfig_SetDataCheckedItems(), IsConfig)}
        AddRibbonTab(Page, "Referenzlistenpflege", Commands)

        ' The page can close the main window's wait bar. Every other event wired below only
        ' refreshes the ribbon.
        AddHandler Page.CloseWaitBar, AddressOf CloseWaitBar
        ' Seven page events go to RefreshRibbon. Of the conditions above, only DisplayType is
        ' read, so only DisplayTypeChanged can change their outcome. The other six refresh the
        ' ribbon after data, send, list, edit-mode or button changes.
        AddHandler Page.DisplayTypeChanged, AddressOf RefreshRibbon
        AddHandler Page.DataChanged, AddressOf RefreshRibbon
        AddHandler Page.DataSended, AddressOf RefreshRibbon
        AddHandler Page.ListChanged, AddressOf RefreshRibbon
        AddHandler Page.EditModeChanged, AddressOf RefreshRibbon
        AddHandler Page.RefreshButtons, AddressOf RefreshRibbon
        AddHandler Page.RefreshButtonsMinimum, AddressOf RefreshRibbon
    End Sub

End Class
