' Builds the Monitoring Wolf ribbon tab for a ctlMonitoring page. The commands for adding an
' observation and for choosing the monitoring type are generated from _WolfTypes, each menu id
' being the first enum member plus the array index. The field visibility commands are generated
' from the names of eMenuConstants members. The chosen type, kept in Page.ID_AddIn, is what the
' navigation commands step through, and the page's change events call RefreshRibbon so conditions
' and checks are read again. Storing goes through MonitoringWolf_Store, which reports a failed
' store.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>The Monitoring Wolf tab: new observation of a wolf evidence type, store, cancel, write protection, the monitoring
''' type the navigation walks, navigation (keeping the place), place search/edit/map, display mode and field visibility of ctlMonitoring.</summary>
Partial Public Class frmMain

    ''' <summary>The wolf evidence types in the order of the AddBeobachtung_* and MonitoringTyp_* members (clsEnums.MenuConstants.vb).</summary>
    Private Shared ReadOnly _WolfTypes As eAddInType() = {eAddInType.Wolf_Heulen, eAddInType.Wolf_Kadaverfund_Wildtier, eAddInType.Wolf_Losung,
        eAddInType.Wolf_Sichtbeobachtung, eAddInType.Wolf_Spur, eAddInType.Wolf_Fotofalle, eAddInType.Wolf_Haare_Gewebe,
        eAddInType.Wolf_Kadaverfund_Nutztier, eAddInType.Wolf_Lebendfang, eAddInType.Wolf_Totfund, eAddInType.Wolf_Urin_Oestrusblut}

    Private Sub Ribbon_MonitoringWolf(Page As ctlMonitoring)
        Dim Commands As New List(Of PageCommand)
        ' Index i maps _WolfTypes(i) to the menu id AddBeobachtung_Heulen + i; for i = 2 the id is
        ' Heulen + 2, paired with Wolf_Losung. This relies on the enum members being consecutive
        ' and in this array's order.
        For i = 0 To _WolfTypes.Length - 1
            ' The lambda captures this local, which is new in each pass, rather than i. By the
            ' time the command runs, i has moved past the end of the array.
            Dim AddInType = _WolfTypes(i)
            Commands.Add(Cmd(eMenuConstants.cRibbon_Group_Wolf_Speichern, eMenuConstants.cMenu_MonitoringWolf_AddBeobachtung_Heulen + i, Sub() Page.AddBeobachtung(AddInType),
                             Parent:=eMenuConstants.cMenu_MonitoringWolf_AddBeobachtung))
        Next
        ' Store depends on CanEditBeobachtung. The two cancel entries both call Cancel but split
        ' by state: one is for a new observation, the other for an existing one with a non-blank
        ' GUID_Daten.
        Commands.AddRange({
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Speichern, eMenuConstants.cMenu_MonitoringWolf_SaveData, Sub() MonitoringWolf_Store(Page), Function() Page.CanEditBeobachtung),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Speichern, eMenuConstants.cMenu_MonitoringWolf_Cancel_New, Sub() Page.Cancel(), Function() Page.Beobachtung_IsNew),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Speichern, eMenuConstants.cMenu_MonitoringWolf_Cancel_Edit, Sub() Page.Cancel(), Function() Not Page.Beobachtung_IsNew AndAlso Page.GUID_Daten.Trim <> ""),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Speichern, eMenuConstants.cMenu_MonitoringWolf_Schreibschutz, Sub() Page.IsWriteProtected = Not Page.IsWriteProtected, Checked:=Function() Page.IsWriteProtected)})
        For i = 0 To _WolfTypes.Length - 1
            Dim AddInType = _WolfTypes(i)
            ' Choosing a type sets Page.ID_AddIn, which the navigation commands below pass to
            ' Navigate. Each entry shows checked while ID_AddIn equals its type; the same index
            ' offset from MonitoringTyp_Heulen applies here.
            Commands.Add(Cmd(eMenuConstants.cRibbon_Group_Wolf_Navigation, eMenuConstants.cMenu_MonitoringWolf_MonitoringTyp_Heulen + i, Sub() Page.ID_AddIn = AddInType,
                             Checked:=Function() Page.ID_AddIn = AddInType, Parent:=eMenuConstants.cMenu_MonitoringWolf_MonitoringTyp))
        Next
        ' The wolf records have no navigation members of their own: the Eingabe ones step through the records of the chosen type.
        Commands.AddRange({
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Navigation, eMenuConstants.cMenu_Eingabe_Navigation_First, Sub() Page.Navigate(eNavigation.FirstItem, Page.ID_AddIn)),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Navigation, eMenuConstants.cMenu_Eingabe_Navigation_Previous, Sub() Page.Navigate(eNavigation.PrevItem, Page.ID_AddIn)),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Navigation, eMenuConstants.cMenu_Eingabe_Navigation_Next, Sub() Page.Navigate(eNavigation.NextItem, Page.ID_AddIn)),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Navigation, eMenuConstants.cMenu_Eingabe_Navigation_Last, Sub() Page.Navigate(eNavigation.LastItem, Page.ID_AddIn)),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Navigation, eMenuConstants.cMenu_MonitoringWolf_Navigate_Preserve_Ort, Sub() Page.IsPreserveOrt = Not Page.IsPreserveOrt, Checked:=Function() Page.IsPreserveOrt),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Ort, eMenuConstants.cMenu_MonitoringWolf_SeachOrt, Sub() Page.SearchOrt(), Function() Page.CanEditOrtData),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Ort, eMenuConstants.cMenu_MonitoringWolf_EditOrt, Sub() Page.EditOrt(), Function() Page.GUID_Ort.Trim <> ""),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Ort, eMenuConstants.cMenu_MonitoringWolf_ShowOrtInMap, Sub() Page.ShowInMap(), Function() CBool(Page.CanShowMap)),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Ansicht, eMenuConstants.cMenu_MonitoringWolf_DisplayMode_Map, Sub() Page.DetailModus = Monitoring.eDetailModus.GMapViewer,
                Checked:=Function() Page.DetailModusInt = Monitoring.eDetailModus.GMapViewer, Parent:=eMenuConstants.cMenu_MonitoringWolf_DisplayMode),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Ansicht, eMenuConstants.cMenu_MonitoringWolf_DisplayMode_GeoItems, Sub() Page.DetailModus = Monitoring.eDetailModus.GeographicItems,
                Checked:=Function() Page.DetailModusInt = Monitoring.eDetailModus.GeographicItems, Parent:=eMenuConstants.cMenu_MonitoringWolf_DisplayMode),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Ansicht, eMenuConstants.cMenu_MonitoringWolf_DisplayMode_Genetik, Sub() Page.DetailModus = Monitoring.eDetailModus.GenetikWolf, Function() Page.CanShowGenetikWolf,
                Function() Page.DetailModusInt = Monitoring.eDetailModus.GenetikWolf, eMenuConstants.cMenu_MonitoringWolf_DisplayMode),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Ansicht, eMenuConstants.cMenu_MonitoringWolf_DisplayMode_Files, Sub() Page.DetailModus = Monitoring.eDetailModus.BilderUndDokumente,
                Checked:=Function() Page.DetailModusInt = Monitoring.eDetailModus.BilderUndDokumente, Parent:=eMenuConstants.cMenu_MonitoringWolf_DisplayMode),
            Cmd(eMenuConstants.cRibbon_Group_Wolf_Ansicht, eMenuConstants.cMenu_MonitoringWolf_DisplayMode_Anzahl, Sub() Page.DetailModus = Monitoring.eDetailModus.AnzahlWolf, Function() Page.CanShowAnzahlWolf,
                Function() Page.DetailModusInt = Monitoring.eDetailModus.AnzahlWolf, eMenuConstants.cMenu_MonitoringWolf_DisplayMode)})
        ' The visibility of each wolf entry field (cMenu_Sichtbarkeit_Fields_Wolf_*) is switched by ChangeFieldsVisible.
        For Each Field As eMenuConstants In [Enum].GetValues(GetType(eMenuConstants))
            ' Every eMenuConstants member whose name has this prefix gets a command. Its caption
            ' is the rest of the name with underscores turned into spaces, so a member
            ' cMenu_Sichtbarkeit_Fields_Wolf_A_B is captioned "A B".
            If Not Field.ToString.StartsWith("cMenu_Sichtbarkeit_Fields_Wolf_") Then Continue For
            ' Copied so that each lambda holds its own field constant.
            Dim F = Field
            Commands.Add(Cmd(eMenuConstants.cRibbon_Group_Wolf_Tools, F, Sub() Page.ChangeFieldsVisible(F), Parent:=eMenuConstants.cMenu_MonitoringWolf_SichtbarkeitEingabefelder,
                             Caption:=F.ToString.Substring("cMenu_Sichtbarkeit_Fields_Wolf_".Length).Replace("_", " ")))
        Next
        AddRibbonTab(Page, "Monitoring Wolf", Commands)

        ' These events make the ribbon re-read conditions such as CanEditBeobachtung,
        ' Beobachtung_IsNew and the write protection and Preserve Ort checks.
        AddHandler Page.BeobachtungChanged, AddressOf RefreshRibbon
        AddHandler Page.IsWriteProtectedChanged, AddressOf RefreshRibbon
        AddHandler Page.IsPreserveOrtChanged, AddressOf RefreshRibbon
    End Sub

    ''' <summary>Stores the wolf observation on the page; says why when it can't.</summary>
    Private Sub MonitoringWolf_Store(Page As ctlMonitoring)
        Dim ErrorMsg As String = ""
        ' ErrorMsg is read only after Store returns False, because AndAlso short-circuits. A
        ' warning appears only when the message isn't blank, so a failure with no message shows
        ' nothing.
        If Not Page.Store(True, ErrorMsg) AndAlso ErrorMsg.Trim <> "" Then
            MessageBox.Show(Me, ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

End Class
