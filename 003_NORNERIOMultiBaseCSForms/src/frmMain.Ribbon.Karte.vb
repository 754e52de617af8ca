' Builds the ribbon tab of the map page and defines eMapsFilesCommand, the ids used for commands
' on this and other tabs that have no eMenuConstants member. Most commands change the page's map
' function, a display switch or the layer selected in the shortcut bar's navigator, then redraw
' the map. The layer commands all go through two lambdas, Layer and HasLayer, which are read at
' evaluation time. The tile-cache editor is guarded by Karte_CanEditTileCache. FFH data requested
' from the map is shown on the FFH-Monitoring page through ShowFFHData.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' The Karte tab (GMapMap): geodata added as layers, map functions, place search, grid and tile borders, the layer
''' selected in the navigator, picture and tile cache; and the map's events for the main window.
''' </summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Commands of the Karte, WebTile-Karte, Bilder &amp; Dokumente, Importe and Korrekturliste tabs that have no
    ''' eMenuConstants member (the pages offer them in their context menus): ids above every member, given to the
    ''' ribbon as eMenuConstants values (RunRibbonCommand(CType(eMapsFilesCommand.X, eMenuConstants))).
    ''' </summary>
    Public Enum eMapsFilesCommand
        ''' <summary>
        ''' Each block starts at an explicit value, and the members after it count up by one.
        ''' Karte_ClearOverlays is 900004, FileManager_EditSelectedFileData 900207 and
        ''' KorrekturElemente_Refresh 900403. A block has room for 100 values before a member would
        ''' equal the next block's start.
        ''' </summary>
        Karte_Add_ShapeFile = 900001
        Karte_Add_GeoPackage
        Karte_Add_WKT
        Karte_ClearOverlays
        ''' <summary>
        ''' The web-tile members run from 900101 to 900105 (WebTileKarte_ClearOverlays).
        ''' </summary>
        WebTileKarte_Add_Geodaten = 900101
        WebTileKarte_Add_WKT
        WebTileKarte_Projekt_Oeffnen
        WebTileKarte_Projekt_Speichern
        WebTileKarte_ClearOverlays
        FileManager_AddNewFiles = 900201
        FileManager_AddNewURL
        FileManager_RemoveSelectedFiles
        FileManager_ReplaceSelectedFile
        FileManager_OpenSelectedFile
        FileManager_SaveSelectedFile
        FileManager_EditSelectedFileData
        ''' <summary>
        ''' Importe_Filterzeile is 900303; the Importe tab's filter toggle uses it.
        ''' </summary>
        Importe_Delete = 900301
        Importe_CountBeobachtungen
        Importe_Filterzeile
        KorrekturElemente_Edit = 900401
        KorrekturElemente_Delete
        KorrekturElemente_Refresh
    End Enum

    ''' <summary>
    ''' Layer asks the shortcut bar for the Karte navigator's selected key on each call, so the
    ''' layer commands act on the layer selected at the click.
    ''' </summary>
    Private Sub Ribbon_Karte(Page As GMapMap)
        Dim Layer As Func(Of String) = Function() _ShortcutBar.SelectedLayerKey(ShortcutBar.eModule.Karte)
        ' HasLayer needs a nonblank key that still names a layer in MapLayers. A key left selected
        ' after its layer is gone disables every layer command. AndAlso keeps MapLayers.Layer from
        ' being asked for an empty key.
        Dim HasLayer As Func(Of Boolean) = Function() Layer() <> "" AndAlso Page.MapLayers.Layer(Layer()) IsNot Nothing
        ' The shape file and GeoPackage adds are given an empty path and refresh the map only when
        ' the add returns True; the WKT add triggers no refresh here. Clearing overlays is enabled
        ' only while at least one layer is loaded. The six map-function buttons set MapFunction
        ' and are checked only while it equals their own mode, so choosing one unchecks the
        ' others.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Karte_EigeneKarten, CType(eMapsFilesCommand.Karte_Add_ShapeFile, eMenuConstants), Sub() If Page.Add_ShapeFile("") Then Page.RefreshMap(True, True, False), Caption:="Shape-Datei hinzufügen"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_EigeneKarten, CType(eMapsFilesCommand.Karte_Add_GeoPackage, eMenuConstants), Sub() If Page.Add_GeoPackage("") Then Page.RefreshMap(True, True, False), Caption:="Geo-Package hinzufügen"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_EigeneKarten, CType(eMapsFilesCommand.Karte_Add_WKT, eMenuConstants), Sub() Page.Add_WKT(), Caption:="Geometrie hinzufügen (WKT)"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_EigeneKarten, CType(eMapsFilesCommand.Karte_ClearOverlays, eMenuConstants), Sub()
                                                                                                                                     Page.ClearOverlays()
                                                                                                                                     Page.RefreshMap(False, True, False)
                                                                                                                                 End Sub, Function() Page.MapLayers.Count > 0, Caption:="Alle Layer entfernen"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Kartentyp, eMenuConstants.cMenu_WebTileKarte_ZoomPan, Sub() Page.MapFunction = Standard.GIS.GMapViewer.eMapFunction.Pan, Checked:=Function() Page.MapFunction = Standard.GIS.GMapViewer.eMapFunction.Pan, Caption:="Verschieben"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Kartentyp, eMenuConstants.cMenu_WebTileKarte_ZoomIn, Sub() Page.MapFunction = Standard.GIS.GMapViewer.eMapFunction.ZoomIn, Checked:=Function() Page.MapFunction = Standard.GIS.GMapViewer.eMapFunction.ZoomIn, Caption:="Vergrößern"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Kartentyp, eMenuConstants.cMenu_WebTileKarte_ZoomOut, Sub() Page.MapFunction = Standard.GIS.GMapViewer.eMapFunction.ZoomOut, Checked:=Function() Page.MapFunction = Standard.GIS.GMapViewer.eMapFunction.ZoomOut, Caption:="Verkleinern"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Kartentyp, eMenuConstants.cMenu_WebTileKarte_Identify, Sub() Page.MapFunction = Standard.GIS.GMapViewer.eMapFunction.IdentifyItems, Checked:=Function() Page.MapFunction = Standard.GIS.GMapViewer.eMapFunction.IdentifyItems, Caption:="Informationen"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Kartentyp, eMenuConstants.cMenu_WebTileKarte_IdentifyWMS, Sub() Page.MapFunction = Standard.GIS.GMapViewer.eMapFunction.IdentifyItemsWMS, Checked:=Function() Page.MapFunction = Standard.GIS.GMapViewer.eMapFunction.IdentifyItemsWMS, Caption:="Informationen (WMS)"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Kartentyp, eMenuConstants.cMenu_WebTileKarte_Meassure, Sub() Page.MapFunction = Standard.GIS.GMapViewer.eMapFunction.Messure, Checked:=Function() Page.MapFunction = Standard.GIS.GMapViewer.eMapFunction.Messure, Caption:="Messen"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Kartenauswahl, eMenuConstants.cMenu_WebTileKarte_Zoom2Geometrie, Sub() Page.ZoomToGeometries(), Caption:="Auf Geometrien zoomen"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Kartenauswahl, eMenuConstants.cMenu_WebTileKarte_Zoom2All, Sub() Page.ZoomToProviderExtent(), Caption:="Gesamtansicht"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Kartenauswahl, eMenuConstants.cMenu_WebTileKarte_KarteRefresh, Sub() Page.RefreshMap(False, True, True), Caption:="Karte neu laden"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Kartenauswahl, eMenuConstants.cMenu_WebTileKarte_OverlayLayers, Sub() Page.SelectOverlayLayers(), Caption:="Overlays"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Kartenauswahl, eMenuConstants.cMenu_WebTileKarte_Ortssuche, Sub() Page.IsSearchPlacesVisible = Not Page.IsSearchPlacesVisible, Checked:=Function() Page.IsSearchPlacesVisible, Caption:="Ortssuche"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Kartenauswahl, eMenuConstants.cMenu_WebTileKarte_AddPointForCoordSystems, Sub() Page.Add_PointForCoordSystems(), Caption:="Punkt in Koordinatensystemen"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_TK25Gitter, eMenuConstants.cMenu_Karte_TK25Gitter, Sub()
                                                                                                         ' Each display switch flips its flag first and
                                                                                                         ' redraws afterwards, so the redraw sees the new
                                                                                                         ' value.
                                                                                                         Page.IsShowRaster = Not Page.IsShowRaster
                                                                                                         Page.RefreshMap(False, False, False)
                                                                                                     End Sub, Checked:=Function() Page.IsShowRaster, Caption:="TK25-Gitter"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_TK25Gitter, eMenuConstants.cMenu_WebTileKarte_ShowKachelgrenzen, Sub()
                                                                                                                      Page.IsShowKachelgrenzen = Not Page.IsShowKachelgrenzen
                                                                                                                      Page.RefreshMap(False, False, False)
                                                                                                                  End Sub, Checked:=Function() Page.IsShowKachelgrenzen, Caption:="Kachelgrenzen"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Gestaltung, eMenuConstants.cMenu_WebTileKarte_SelectedLayer_SetVisible, Sub()
                                                                                                                             ' The visible flag is read and written for the same
                                                                                                                             ' key. Its check mark is HasLayer combined with that
                                                                                                                             ' flag, so it is cleared when no layer is selected.
                                                                                                                             Page.LayerVisible(Layer()) = Not Page.LayerVisible(Layer())
                                                                                                                             Page.RefreshMap(False, True, False)
                                                                                                                         End Sub, HasLayer, Function() HasLayer() AndAlso Page.LayerVisible(Layer()), Caption:="Layer sichtbar"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Gestaltung, eMenuConstants.cMenu_WebTileKarte_SelectedLayer_SetBeschriftung, Sub()
                                                                                                                                  ' Labels are removed when IsLabelFeatures is True
                                                                                                                                  ' and added otherwise, then the map is redrawn.
                                                                                                                                  If Page.IsLabelFeatures(Layer()) Then Page.Remove_LabelFeatures(Layer()) Else Page.Add_LabelFeatures(Layer())
                                                                                                                                  Page.RefreshMap(False, False, False)
                                                                                                                              End Sub, HasLayer, Function() HasLayer() AndAlso Page.IsLabelFeatures(Layer()), Caption:="Beschriftung"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Gestaltung, eMenuConstants.cMenu_WebTileKarte_SelectedLayer_SetBeschriftungField, Sub()
                                                                                                                                       ' Choosing the label field has no check mark and
                                                                                                                                       ' only needs a selected layer.
                                                                                                                                       Page.Set_LabelFieldFeatures(Layer())
                                                                                                                                       Page.RefreshMap(False, False, False)
                                                                                                                                   End Sub, HasLayer, Caption:="Beschriftungsfeld"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Gestaltung, eMenuConstants.cMenu_WebTileKarte_SelectedLayer_SetCenterPoints, Sub()
                                                                                                                                  Page.IsShowCenterPoints(Layer()) = Not Page.IsShowCenterPoints(Layer())
                                                                                                                                  Page.RefreshMap(False, False, False)
                                                                                                                              End Sub, HasLayer, Function() HasLayer() AndAlso Page.IsShowCenterPoints(Layer()), Caption:="Mittelpunkte"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Gestaltung, eMenuConstants.cMenu_WebTileKarte_SelectedLayer_Properties, Sub() Page.ShowLayerProperties(Layer()), HasLayer, Caption:="Layer-Eigenschaften"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Speichern, eMenuConstants.cMenu_Karte_Speichern, Sub() Page.SavePicture(), Caption:="Karte speichern"),
            Cmd(eMenuConstants.cRibbon_Group_Karte_Speichern, eMenuConstants.cMenu_Extras_WebTileServerCache, AddressOf Karte_EditTileCache, AddressOf Karte_CanEditTileCache, Caption:="Kartencache bearbeiten")}
        AddRibbonTab(Page, "Karte", Commands)

        ' Only the Arbeitsgang text reaches the main window's wait bar. The bounds and the cancel
        ' flag of StartProgress are not passed on.
        AddHandler Page.StartProgress, Sub(nMin, nMax, Arbeitsgang, IsCancelEnabled) ShowWaitBar(Arbeitsgang)
        AddHandler Page.CloseProgress, AddressOf CloseWaitBar
        ' Both RefreshButtons and each MapRefreshed event call RefreshRibbon.
        AddHandler Page.RefreshButtons, AddressOf RefreshRibbon
        AddHandler Page.MapRefreshed, AddressOf RefreshRibbon
        ' ShowFFHData takes the event's four arguments in the same order.
        AddHandler Page.ShowFFHData, AddressOf ShowFFHData
    End Sub

    ''' <summary>The tile cache editor (006 frmGMapEditor) of the GMap map, as 006 frmMapGMap's "Kartencache bearbeiten"
    ''' button had it: when the program has a tile cache, for the user groups above Erfasser (that copy's AppSuperUser and
    ''' AppUserFreigeber groups are no longer in eUserGroup).</summary>
    Private Function Karte_CanEditTileCache() As Boolean
        ' AndAlso skips the user test when GMap_Cache is Nothing. The >= test admits Admin_3 and
        ' every eUserGroup member with a higher value.
        Return _App.Map.GMap_Cache IsNot Nothing AndAlso _App.User.UserGroup >= eUserGroup.Admin_3
    End Function

    Private Sub Karte_EditTileCache()
        ' The editor gets the application object before it is shown, runs modal to the main
        ' window, and is disposed by Using when the dialog closes.
        Using frmEditor As New MapControl.frmGMapEditor With {.Application = _App}
            frmEditor.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Shows the FFH data of a place (from a map's place info) in the FFH-Monitoring page.</summary>
    Private Sub ShowFFHData(ID_Art As Integer, ID_LRT As Integer, GUID_Ort As String, Jahr As Integer)
        ' Navigate opens the FFH-Monitoring page and returns it. The cast to ctlFFHMonitoring lets
        ' the species, habitat type, place and year be loaded into it directly.
        CType(Navigate(ShortcutBar.eModule.FFHMonitoring), ctlFFHMonitoring).LoadFFHData(ID_Art, ID_LRT, GUID_Ort, Jahr)
    End Sub

End Class
