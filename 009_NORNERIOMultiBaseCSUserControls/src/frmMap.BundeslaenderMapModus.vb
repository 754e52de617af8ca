' Builds the state-selection context menu for a ribbon button, keeps its check marks matched to
' the current _Bundesland each time it opens, switches the form between the detail map and the
' overview map, and collects the editable vertex handles of the user's drawn features.
' InsertBundeslaender names every menu item after an eMenuConstants member, and the Opening
' handler finds the items again by those same names, so both methods must use the same set of enum
' members. SetNewMapModus toggles which map control is visible, updates the status strip and calls
' RefreshButtons. SetUserEditPoints turns the polygon, line and point feature sets into one flat
' list of screen-space handles, each with its neighbouring vertices.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Ribbon
Imports DotSpatial.Data

Partial Public Class frmMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm




    ''' <summary>
    ''' Builds the menu only when a ribbon button with tag cCMenu_MenuBundeslaender exists. Each
    ''' item's name is its enum member's ToString, and every item routes its click to Menu_Clicked.
    ''' </summary>
    Private Sub InsertBundeslaender()
        '**************************************************************************************************************************************************************
        '* ContextMenu MenuBundeslaenderauswahl zuweisen
        '* Function: ContextMenus 
        '* Created:  08.09.2023
        '* Modified: 
        '**************************************************************************************************************************************************************


        Dim clsControls As New NORNERIO.Standard.Components.clsControls

        Dim oRibbonGroupButton As KryptonRibbonGroupButton = Nothing

        ' Cleared first, so when the button is missing the field stays Nothing and no menu is
        ' attached anywhere.
        _ContextMenuBundeslandauswahl = Nothing

        'Bundeslandauswahl Ribbon Button auf neu erzeugtes ContextMenu zeigen lassen
        oRibbonGroupButton = _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_MenuBundeslaender)

        If oRibbonGroupButton IsNot Nothing Then
            ' The field takes part in a Handles clause, so it is a WithEvents field, and assigning
            ' this new instance moves the Opening handler below onto it.
            _ContextMenuBundeslandauswahl = New System.Windows.Forms.ContextMenuStrip
            'Deutschland
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Deutschland, clsEnums.eMenuConstants).ToString, "Deutschland", clsEnums.eMenuConstants.cMenu_Bundesland_Deutschland, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            ' The separator divides the whole-country item from the individual states below it.
            clsControls.AddToolStripSeparator(_ContextMenuBundeslandauswahl, "", Nothing)

            'Baden Württemberg 
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Baden_Wuerttemberg, clsEnums.eMenuConstants).ToString, "Baden-Württemberg", clsEnums.eMenuConstants.cMenu_Bundesland_Baden_Wuerttemberg, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Bayern
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Bayern, clsEnums.eMenuConstants).ToString, "Bayern", clsEnums.eMenuConstants.cMenu_Bundesland_Bayern, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Berlin
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Berlin, clsEnums.eMenuConstants).ToString, "Berlin", clsEnums.eMenuConstants.cMenu_Bundesland_Berlin, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Brandenburg
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Brandenburg, clsEnums.eMenuConstants).ToString, "Brandenburg", clsEnums.eMenuConstants.cMenu_Bundesland_Brandenburg, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Bremen
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Bremen, clsEnums.eMenuConstants).ToString, "Bremen", clsEnums.eMenuConstants.cMenu_Bundesland_Bremen, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Hamburg
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Hamburg, clsEnums.eMenuConstants).ToString, "Hamburg", clsEnums.eMenuConstants.cMenu_Bundesland_Hamburg, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Hessen
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Hessen, clsEnums.eMenuConstants).ToString, "Hessen", clsEnums.eMenuConstants.cMenu_Bundesland_Hessen, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Mecklenburg-Vorpommern
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Mecklenburg_Vorpommern, clsEnums.eMenuConstants).ToString, "Mecklenburg-Vorpommern", clsEnums.eMenuConstants.cMenu_Bundesland_Mecklenburg_Vorpommern, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Niedersachsen
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Niedersachsen, clsEnums.eMenuConstants).ToString, "Niedersachsen", clsEnums.eMenuConstants.cMenu_Bundesland_Niedersachsen, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Nordrhein-Westfalen
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Nordrhein_Westfalen, clsEnums.eMenuConstants).ToString, "Nordrhein-Westfalen", clsEnums.eMenuConstants.cMenu_Bundesland_Nordrhein_Westfalen, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Rheinland-Pfalz
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Rheinland_Pfalz, clsEnums.eMenuConstants).ToString, "Rheinland-Pfalz", clsEnums.eMenuConstants.cMenu_Bundesland_Rheinland_Pfalz, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Saarland
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Saarland, clsEnums.eMenuConstants).ToString, "Saarland", clsEnums.eMenuConstants.cMenu_Bundesland_Saarland, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Sachsen
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen, clsEnums.eMenuConstants).ToString, "Sachsen", clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Sachsen-Anhalt
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen_Anhalt, clsEnums.eMenuConstants).ToString, "Sachsen-Anhalt", clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen_Anhalt, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Schleswig-Holstein
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Schleswig_Holstein, clsEnums.eMenuConstants).ToString, "Schleswig-Holstein", clsEnums.eMenuConstants.cMenu_Bundesland_Schleswig_Holstein, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            'Thüringen
            clsControls.AddToolStripMenuItem(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Thueringen, clsEnums.eMenuConstants).ToString, "Thüringen", clsEnums.eMenuConstants.cMenu_Bundesland_Thueringen, Nothing, "", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)


            ' The menu is attached only after all items exist, so the button never shows a partly
            ' built menu.
            oRibbonGroupButton.ContextMenuStrip = _ContextMenuBundeslandauswahl
        End If

    End Sub

    ''' <summary>
    ''' Runs on every opening and sets each item's check state by comparing _Bundesland.Bundesland
    ''' with one fixed code per item. At most one item ends up checked, and a value that matches
    ''' none of the codes leaves all items unchecked. Adding a state needs both a menu item above
    ''' and a line here with the same enum member.
    ''' </summary>
    Private Sub _ContextMenuBundeslandauswahl_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenuBundeslandauswahl.Opening
        '**************************************************************************************************************************************************************
        '* ContextMenu MenuBundeslaenderauswahl Opening 
        '* Function: ContextMenu Bundeslandauswahl
        '* Created:  08.09.2023
        '* Modified: 
        '**************************************************************************************************************************************************************


        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Baden_Wuerttemberg, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20001)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Bayern, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20002)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Brandenburg, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20003)
        ' The codes do not follow menu order: Berlin is compared with 20017 while Brandenburg uses
        ' 20003. Each line pairs an item with a code by enum name, not by position.
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Berlin, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20017)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Bremen, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20004)
        ' The whole-country item uses its own code 20016, so it is checked only when that exact
        ' value is set, not when any state is.
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Deutschland, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20016)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Hamburg, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20005)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Hessen, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20006)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Mecklenburg_Vorpommern, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20007)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Niedersachsen, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20008)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Nordrhein_Westfalen, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20009)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Rheinland_Pfalz, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20010)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Saarland, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20011)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20012)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen_Anhalt, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20013)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Schleswig_Holstein, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20014)
        BaseClasses.clsGlobalFunctions.SetMenuItemChecked(_ContextMenuBundeslandauswahl, CType(clsEnums.eMenuConstants.cMenu_Bundesland_Thueringen, clsEnums.eMenuConstants).ToString, _Bundesland.Bundesland = 20015)

    End Sub

    ''' <summary>
    ''' Shows exactly one of the two map controls for the chosen mode and resets the status strip
    ''' fields for it.
    ''' </summary>
    Private Sub SetNewMapModus(ByVal MapModus As clsMap.eMapModus)


        ' The mode is stored before anything else, so the calls made later in this method run with
        ' _MapModus already set to the new value.
        _MapModus = MapModus


        ' Only the two listed modes are handled. Any other value keeps the current visibility and
        ' status texts, but RefreshButtons still runs.
        Select Case _MapModus
            Case clsMap.eMapModus.Map
                Map.Visible = True
                OverViewMap.Visible = False

                ' Reapplies the stored map function, because overview mode sets the detail map's
                ' FunctionMode to None. Without this call, returning to the map would leave no
                ' tool active.
                SetNewMapFunction(_MapFunction)


                ' The raster and coordinate fields are blanked so that values left over from the
                ' other mode are not shown until UpdateStatusBar refills the strip.
                stlRegion.Text = _Bundesland.Name
                stlRasterItem.Text = ""
                stlCoordinates.Text = ""


                UpdateStatusBar()

            Case clsMap.eMapModus.OverviewMap

                Map.Visible = False
                OverViewMap.Visible = True


                ' Switches off the interactive tool of the hidden detail map while the overview is
                ' shown.
                Map.FunctionMode = DotSpatial.Controls.FunctionMode.None

                ' In overview mode the reference-system field gets this fixed text. Map mode does
                ' not set it here.
                stlReferenzsystem.Text = "TK 25 Deutschland"
                stlRegion.Text = _Bundesland.Name
                stlRasterItem.Text = ""
                stlCoordinates.Text = ""

        End Select

        ' Runs for every mode, after visibility and status texts are final.
        RefreshButtons()

    End Sub




    ''' <summary>
    ''' Rebuilds _User_Edit_Points from scratch in this order: polygon vertices, then line vertices,
    ''' then points. Pixel positions come from Map.ProjToPixel, so they match the map view as it is
    ''' at the time of the call. Feature_Index counts within its own feature set, so only
    ''' Feature_Type together with Feature_Index identifies a feature.
    ''' </summary>
    Private Sub SetUserEditPoints()

        Dim pPoint As System.Drawing.Point
        Dim uEditPoint As clsMap.udtEditPoint
        Dim oPolygon As Feature

        ' Clearing first keeps repeated calls from adding duplicate handles.
        _User_Edit_Points.Clear()


        For pFIndex As Integer = 0 To _FeatureSet_User_Polygons.Features.Count - 1

            oPolygon = _FeatureSet_User_Polygons.Features(pFIndex)

            ' The polygon's coordinate list ends with a closing point equal to the first, so the
            ' loop stops at Length - 2. For a square stored as A,B,C,D,A (5 coordinates), indices
            ' 0 to 3 give four handles.
            For pVertexIndex As Integer = 0 To oPolygon.Geometry.Coordinates.Length - 2 'Ausschliesslich Referenzpunkt

                ' Converts the projected map coordinate into a pixel position on the Map control.
                pPoint = Map.ProjToPixel(oPolygon.Geometry.Coordinates(pVertexIndex))

                uEditPoint = New clsMap.udtEditPoint
                uEditPoint.Feature_Type = FeatureType.Polygon
                uEditPoint.Coordinate = oPolygon.Geometry.Coordinates(pVertexIndex)
                uEditPoint.Feature_Index = pFIndex
                uEditPoint.Point = pPoint
                uEditPoint.Point_Index = pVertexIndex
                uEditPoint.Point_Prev = Nothing
                uEditPoint.Point_Next = Nothing

                If pVertexIndex > 0 Then
                    uEditPoint.Point_Prev = Map.ProjToPixel(oPolygon.Geometry.Coordinates(pVertexIndex - 1))
                Else 'Anfang
                    ' The first vertex wraps around to index Length - 2, the last distinct vertex,
                    ' rather than to the closing duplicate. In the square, A's previous point is D
                    ' at index 3.
                    uEditPoint.Point_Prev = Map.ProjToPixel(oPolygon.Geometry.Coordinates(oPolygon.Geometry.Coordinates.Length - 2))
                End If

                ' The last distinct vertex wraps forward to index 0. In the square, index 3 (D)
                ' fails 3 < 5 - 2, so its next point is A.
                If pVertexIndex < oPolygon.Geometry.Coordinates.Count - 2 Then
                    uEditPoint.Point_Next = Map.ProjToPixel(oPolygon.Geometry.Coordinates(pVertexIndex + 1))
                Else 'Ende
                    uEditPoint.Point_Next = Map.ProjToPixel(oPolygon.Geometry.Coordinates(0))
                End If

                _User_Edit_Points.Add(uEditPoint)

            Next
        Next


        ' Lines are open, so every vertex gets a handle and nothing wraps around.
        For pFIndex As Integer = 0 To _FeatureSet_User_Lines.Features.Count - 1

            oPolygon = _FeatureSet_User_Lines.Features(pFIndex)

            ' For a three-vertex line, index 0 gets only a next point, index 2 only a previous
            ' point, and index 1 gets both. The unset ends stay at Nothing.
            For pVertexIndex As Integer = 0 To oPolygon.Geometry.Coordinates.Count - 1

                pPoint = Map.ProjToPixel(oPolygon.Geometry.Coordinates(pVertexIndex))

                uEditPoint = New clsMap.udtEditPoint
                uEditPoint.Feature_Type = FeatureType.Line
                uEditPoint.Coordinate = oPolygon.Geometry.Coordinates(pVertexIndex)
                uEditPoint.Feature_Index = pFIndex
                uEditPoint.Point = pPoint
                uEditPoint.Point_Index = pVertexIndex
                uEditPoint.Point_Prev = Nothing
                uEditPoint.Point_Next = Nothing


                If pVertexIndex > 0 Then
                    uEditPoint.Point_Prev = Map.ProjToPixel(oPolygon.Geometry.Coordinates(pVertexIndex - 1))
                End If

                If pVertexIndex < oPolygon.Geometry.Coordinates.Count - 1 Then
                    uEditPoint.Point_Next = Map.ProjToPixel(oPolygon.Geometry.Coordinates(pVertexIndex + 1))
                End If

                _User_Edit_Points.Add(uEditPoint)

            Next
        Next

        ' Each point feature gives a single handle taken from its first coordinate, with
        ' Point_Index 0 and no neighbours.
        For pFIndex As Integer = 0 To _FeatureSet_User_Points.Features.Count - 1

            ' The variable oPolygon is reused here and only holds the current point feature.
            oPolygon = _FeatureSet_User_Points.Features(pFIndex)

            pPoint = Map.ProjToPixel(oPolygon.Geometry.Coordinates(0))

            uEditPoint = New clsMap.udtEditPoint
            uEditPoint.Feature_Type = FeatureType.Point
            uEditPoint.Coordinate = oPolygon.Geometry.Coordinates(0)
            uEditPoint.Feature_Index = pFIndex
            uEditPoint.Point = pPoint
            uEditPoint.Point_Index = 0
            uEditPoint.Point_Prev = Nothing
            uEditPoint.Point_Next = Nothing

            _User_Edit_Points.Add(uEditPoint)

        Next

    End Sub
End Class
