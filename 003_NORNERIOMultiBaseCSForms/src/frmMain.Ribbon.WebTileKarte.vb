' Builds the WebTile-Karte ribbon tab for a MapView page and connects the map's events to the main
' window. The mode commands set MapFunction and compare against it for their check state. The
' tool, view and selected-layer commands call the page and then, for most of them, RefreshMap with
' three Boolean flags. The selected layer is read from the shortcut bar's WebTileKarte module on
' every evaluation, so the layer commands follow the navigator's current selection. Progress and
' wait events drive the main window's wait bar, refresh events call RefreshRibbon, and ShowFFHData
' and ShowInMap go to frmMain's own handlers.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' The WebTile-Karte tab (MapView): map functions, geodata and WKT layers, map projects, place search, grid and tile
''' borders, the layer selected in the navigator and the map picture; and the map's events for the main window.
''' </summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Unlike the other tabs, every command here passes an explicit Caption.
    ''' </summary>
    Private Sub Ribbon_WebTileKarte(Page As MapView)
        ' The key of the layer selected in the navigator for the WebTileKarte module. It is read
        ' afresh on each call, so a command acts on whatever layer is selected when it runs.
        Dim Layer As Func(Of String) = Function() _ShortcutBar.SelectedLayerKey(ShortcutBar.eModule.WebTileKarte)
        ' A layer counts only when the key is not empty and MapLayers.Layer returns an object for
        ' it. AndAlso skips the lookup for an empty key, and a key whose layer is no longer in
        ' MapLayers gives False.
        Dim HasLayer As Func(Of Boolean) = Function() Layer() <> "" AndAlso Page.MapLayers.Layer(Layer()) IsNot Nothing
        ' The six MapModus commands share the MapFunction property: each sets one value and is
        ' checked while the property holds that value, so they behave as one radio group. The
        ' geodata, WKT, clear and project commands use eMapsFilesCommand values cast to
        ' eMenuConstants. Adding geodata redraws only when Add_Geodaten returns True. Clearing all
        ' layers and saving a project require at least one entry in MapLayers.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_MapModus, eMenuConstants.cMenu_WebTileKarte_ZoomPan, Sub() Page.MapFunction = Standard.GIS.MapViewer.eMapFunction.Pan, Checked:=Function() Page.MapFunction = Standard.GIS.MapViewer.eMapFunction.Pan, Caption:="Verschieben"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_MapModus, eMenuConstants.cMenu_WebTileKarte_ZoomIn, Sub() Page.MapFunction = Standard.GIS.MapViewer.eMapFunction.ZoomIn, Checked:=Function() Page.MapFunction = Standard.GIS.MapViewer.eMapFunction.ZoomIn, Caption:="Vergrößern"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_MapModus, eMenuConstants.cMenu_WebTileKarte_ZoomOut, Sub() Page.MapFunction = Standard.GIS.MapViewer.eMapFunction.ZoomOut, Checked:=Function() Page.MapFunction = Standard.GIS.MapViewer.eMapFunction.ZoomOut, Caption:="Verkleinern"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_MapModus, eMenuConstants.cMenu_WebTileKarte_Identify, Sub() Page.MapFunction = Standard.GIS.MapViewer.eMapFunction.IdentifyItems, Checked:=Function() Page.MapFunction = Standard.GIS.MapViewer.eMapFunction.IdentifyItems, Caption:="Informationen"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_MapModus, eMenuConstants.cMenu_WebTileKarte_IdentifyWMS, Sub() Page.MapFunction = Standard.GIS.MapViewer.eMapFunction.IdentifyItemsWMS, Checked:=Function() Page.MapFunction = Standard.GIS.MapViewer.eMapFunction.IdentifyItemsWMS, Caption:="Informationen (WMS)"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_MapModus, eMenuConstants.cMenu_WebTileKarte_Meassure, Sub() Page.MapFunction = Standard.GIS.MapViewer.eMapFunction.Messure, Checked:=Function() Page.MapFunction = Standard.GIS.MapViewer.eMapFunction.Messure, Caption:="Messen"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_Tools, CType(eMapsFilesCommand.WebTileKarte_Add_Geodaten, eMenuConstants), Sub() If Page.Add_Geodaten() Then Page.RefreshMap(True, True, False), Caption:="Geodaten hinzufügen"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_Tools, CType(eMapsFilesCommand.WebTileKarte_Add_WKT, eMenuConstants), Sub() Page.Add_WKT(), Caption:="Geometrie hinzufügen (WKT)"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_Tools, CType(eMapsFilesCommand.WebTileKarte_ClearOverlays, eMenuConstants), Sub()
                                                                                                                                          ' Overlays are cleared before the redraw, so the
                                                                                                                                          ' refresh no longer draws them.
                                                                                                                                          Page.ClearOverlays()
                                                                                                                                          ' The RefreshMap flag patterns used in this tab are:
                                                                                                                                          ' (True, True, False) after adding geodata; (False,
                                                                                                                                          ' True, False) after clearing or toggling a layer's
                                                                                                                                          ' visibility; (False, True, True) for the Karte neu
                                                                                                                                          ' laden reload; and (False, False, False) after
                                                                                                                                          ' grid, tile-border, label, label-field and
                                                                                                                                          ' centre-point changes.
                                                                                                                                          Page.RefreshMap(False, True, False)
                                                                                                                                      End Sub, Function() Page.MapLayers.Count > 0, Caption:="Alle Layer entfernen"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_Tools, CType(eMapsFilesCommand.WebTileKarte_Projekt_Oeffnen, eMenuConstants), Sub() Page.Projekt_Oeffnen(), Caption:="Kartenprojekt öffnen"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_Tools, CType(eMapsFilesCommand.WebTileKarte_Projekt_Speichern, eMenuConstants), Sub() Page.Projekt_Speichern(), Function() Page.MapLayers.Count > 0, Caption:="Kartenprojekt speichern"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_Tools, eMenuConstants.cMenu_WebTileKarte_SaveKarte, Sub() Page.SavePicture(), Caption:="Karte speichern"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_Tools, eMenuConstants.cMenu_WebTileKarte_AddPointForCoordSystems, Sub() Page.Add_PointForCoordSystems(), Caption:="Punkt in Koordinatensystemen"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_KartenTyp, eMenuConstants.cMenu_WebTileKarte_Zoom2Geometrie, Sub() Page.ZoomToGeometries(), Caption:="Auf Geometrien zoomen"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_KartenTyp, eMenuConstants.cMenu_WebTileKarte_Zoom2All, Sub() Page.ZoomToProviderExtent(), Caption:="Gesamtansicht"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_KartenTyp, eMenuConstants.cMenu_WebTileKarte_KarteRefresh, Sub() Page.RefreshMap(False, True, True), Caption:="Karte neu laden"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_KartenTyp, eMenuConstants.cMenu_WebTileKarte_OverlayLayers, Sub() Page.SelectOverlayLayers(), Caption:="Overlays"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_KartenTyp, eMenuConstants.cMenu_WebTileKarte_Ortssuche, Sub() Page.IsSearchPlacesVisible = Not Page.IsSearchPlacesVisible, Checked:=Function() Page.IsSearchPlacesVisible, Caption:="Ortssuche"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_KartenTyp, eMenuConstants.cMenu_WebTileKarte_ShowRaster, Sub()
                                                                                                                      ' The property is flipped first and the map redrawn
                                                                                                                      ' after, so the refresh uses the new state. The
                                                                                                                      ' Checked lambda reads the same property.
                                                                                                                      Page.IsShowRaster = Not Page.IsShowRaster
                                                                                                                      Page.RefreshMap(False, False, False)
                                                                                                                  End Sub, Checked:=Function() Page.IsShowRaster, Caption:="TK25-Gitter"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_KartenTyp, eMenuConstants.cMenu_WebTileKarte_ShowKachelgrenzen, Sub()
                                                                                                                             ' Uses the same flip-then-redraw order and the same
                                                                                                                             ' RefreshMap flags as the TK25 grid.
                                                                                                                             Page.IsShowKachelgrenzen = Not Page.IsShowKachelgrenzen
                                                                                                                             Page.RefreshMap(False, False, False)
                                                                                                                         End Sub, Checked:=Function() Page.IsShowKachelgrenzen, Caption:="Kachelgrenzen"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_SelectedLayer, eMenuConstants.cMenu_WebTileKarte_SelectedLayer_SetVisible, Sub()
                                                                                                                                       ' Layer() is read on both sides, so the visibility
                                                                                                                                       ' of the currently selected layer is inverted. The
                                                                                                                                       ' command is conditioned on HasLayer and is checked
                                                                                                                                       ' only while that layer is visible.
                                                                                                                                       Page.LayerVisible(Layer()) = Not Page.LayerVisible(Layer())
                                                                                                                                       Page.RefreshMap(False, True, False)
                                                                                                                                   End Sub, HasLayer, Function() HasLayer() AndAlso Page.LayerVisible(Layer()), Caption:="Layer sichtbar"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_SelectedLayer, eMenuConstants.cMenu_WebTileKarte_SelectedLayer_SetBeschriftung, Sub()
                                                                                                                                            ' IsLabelFeatures decides the direction: a layer
                                                                                                                                            ' without labels gets them added, and a labelled
                                                                                                                                            ' layer has them removed.
                                                                                                                                            If Page.IsLabelFeatures(Layer()) Then Page.Remove_LabelFeatures(Layer()) Else Page.Add_LabelFeatures(Layer())
                                                                                                                                            Page.RefreshMap(False, False, False)
                                                                                                                                        End Sub, HasLayer, Function() HasLayer() AndAlso Page.IsLabelFeatures(Layer()), Caption:="Beschriftung"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_SelectedLayer, eMenuConstants.cMenu_WebTileKarte_SelectedLayer_SetBeschriftungField, Sub()
                                                                                                                                                 ' Sets the label field for the selected layer and
                                                                                                                                                 ' redraws. This command has only the HasLayer
                                                                                                                                                 ' condition and no check state.
                                                                                                                                                 Page.Set_LabelFieldFeatures(Layer())
                                                                                                                                                 Page.RefreshMap(False, False, False)
                                                                                                                                             End Sub, HasLayer, Caption:="Beschriftungsfeld"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_SelectedLayer, eMenuConstants.cMenu_WebTileKarte_SelectedLayer_SetCenterPoints, Sub()
                                                                                                                                            ' Centre points are a per-layer flag. They are
                                                                                                                                            ' inverted like visibility but redrawn with all
                                                                                                                                            ' three flags False.
                                                                                                                                            Page.IsShowCenterPoints(Layer()) = Not Page.IsShowCenterPoints(Layer())
                                                                                                                                            Page.RefreshMap(False, False, False)
                                                                                                                                        End Sub, HasLayer, Function() HasLayer() AndAlso Page.IsShowCenterPoints(Layer()), Caption:="Mittelpunkte"),
            Cmd(eMenuConstants.cRibbon_Group_WebTileKarte_SelectedLayer, eMenuConstants.cMenu_WebTileKarte_SelectedLayer_Properties, Sub() Page.ShowLayerProperties(Layer()), HasLayer, Caption:="Layer-Eigenschaften")}
        AddRibbonTab(Page, "WebTile-Karte", Commands)

        ' StartProgress carries a range, a work description and a cancel flag. Only the
        ' description, Arbeitsgang, is passed on to ShowWaitBar; the range and the cancel flag are
        ' dropped.
        AddHandler Page.StartProgress, Sub(nMin, nMax, Arbeitsgang, IsCancelEnabled) ShowWaitBar(Arbeitsgang)
        ' Both the progress pair and the wait pair end through CloseWaitBar.
        AddHandler Page.CloseProgress, AddressOf CloseWaitBar
        AddHandler Page.StartWait, AddressOf ShowWaitBar
        AddHandler Page.EndWait, AddressOf CloseWaitBar
        ' Button refreshes and map redraws call RefreshRibbon, which covers the conditions on
        ' MapLayers.Count and on the selected layer's flags.
        AddHandler Page.RefreshButtons, AddressOf RefreshRibbon
        AddHandler Page.MapRefreshed, AddressOf RefreshRibbon
        ' These pass map requests to frmMain's handlers. The event named ShowInMap is wired to the
        ' method ShowInKarte.
        AddHandler Page.ShowFFHData, AddressOf ShowFFHData
        AddHandler Page.ShowInMap, AddressOf ShowInKarte
    End Sub

End Class
