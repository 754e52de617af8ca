' Keeps the map form's ribbon in step with its current state and handles the callbacks from the
' place search, the overview map and the coordinate timer. RefreshButtons reads the control mode
' (digitizing or find-point display), the active map function, the map mode (detail map or
' overview), the map type and the geometry counts. From these it sets the visibility, enabled and
' checked state, captions and icons of ribbon buttons it looks up by tag. The handlers change that
' state by zooming, switching the map mode, collapsing the search panel or clearing the find
' point, and some of them then call RefreshButtons so the ribbon shows the result. Status-bar
' labels are filled by the raster hover handler and the coordinate timer.
Imports System.Windows.Forms
Imports System.Drawing
Imports NORNERIO.Standard.Controls
Imports System.Drawing.Drawing2D
Imports System.ServiceProcess
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.Projections
Imports DotSpatial.Topology
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Operation
Imports DevExpress.Charts.Native
Imports NORNERIO.Standard.BaseClasses
Imports System.Security.Cryptography
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DevExpress.XtraRichEdit.Utils
Imports DevExpress.Utils.Filtering
Imports DevExpress.XtraEditors.Filtering
Imports NORNERIO.Standard
Imports DotSpatial.Topology.Operation
Imports NORNERIO.Standard.BaseClasses.clsWaitAnimation
Imports System.Linq
Imports NetTopologySuite.IO
Imports DevExpress.XtraGrid
Imports DevExpress.Utils.VisualEffects
Imports DevExpress.XtraCharts
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class frmMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Steuerelemente"

#End Region

#Region "Felder"

#End Region

#Region "Ribbon"

    'Mapping auf Ribbon


    ''' <summary>
    ''' Visualisiert die aktuell vorgesehenen Aktionsmöglichkeiten.
    ''' </summary>
    Private Sub RefreshButtons()

        ' Returns early until the form is initialised and both the ribbon helper and the
        ' application object exist, because every later line dereferences _Ribbon and the icon
        ' lookups use _App.
        If _IsInit = False Then
            Exit Sub
        End If

        If _Ribbon Is Nothing Then
            Exit Sub
        End If


        If _App Is Nothing Then
            Exit Sub
        End If

        ' Reused only for buttons that are checked for Nothing before use; every other lookup
        ' below is dereferenced without a check.
        Dim rButton As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton

        ' Only these two control modes set the mode-specific buttons; for any other mode those
        ' buttons keep their previous state and only the shared part after End Select runs.
        Select Case Me.MapControlModus

            Case clsMap.eMapControlModus.Digitalisierung

                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_setzen).Visible = False
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_loeschen).Visible = False
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Fundpunkt).Visible = False
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Geometrie).Visible = True
                ' Counts loaded and user-drawn geometries together, e.g. 0 + 2 > 0 enables the
                ' button while 0 + 0 disables it.
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Geometrie).Enabled = GeometrieCount + UserGeometrieCount > 0

                _Ribbon.GetRibbonGroupFromTag(Me.KryptonRibbon, cRibbon_Group_Digitalisieren).Visible = True

                ' The digitize menu, trash and edit buttons appear only when at least one kind of
                ' drawing (line, point, polygon or rectangle) is permitted.
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuDigitalisieren).Visible = AllowUserDrawLines OrElse AllowUserDrawPoints OrElse AllowUserDrawPolygons OrElse AllowUserDrawRects

                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Shape_Trash).Visible = AllowUserDrawLines OrElse AllowUserDrawPoints OrElse AllowUserDrawPolygons OrElse AllowUserDrawRects
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Shape_Edit_Features).Visible = AllowUserDrawLines OrElse AllowUserDrawPoints OrElse AllowUserDrawPolygons OrElse AllowUserDrawRects


                ' Checked for any of the four draw functions, so the menu button shows as pressed
                ' whichever shape is being drawn.
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuDigitalisieren).Checked = _MapFunction = clsMap.eMapFunction.DrawPoint OrElse _MapFunction = clsMap.eMapFunction.DrawLine OrElse _MapFunction = clsMap.eMapFunction.DrawRect OrElse _MapFunction = clsMap.eMapFunction.DrawPolygon
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Shape_Edit_Features).Checked = _MapFunction = clsMap.eMapFunction.EditFeatures


                ' The menu button's large icon shows the last used drawing mode; for any other
                ' value the previous image stays.
                Select Case _User_Edit_LastMode
                    Case clsMap.eMapFunction.DrawLine
                        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuDigitalisieren).ImageLarge = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.ZeichneLinie32)

                    Case clsMap.eMapFunction.DrawPoint
                        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuDigitalisieren).ImageLarge = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.ZeichnePunkt32)

                    Case clsMap.eMapFunction.DrawPolygon
                        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuDigitalisieren).ImageLarge = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.ZeichnePolygon32)

                    Case clsMap.eMapFunction.DrawRect
                        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuDigitalisieren).ImageLarge = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.ZeichneRechteck32)

                End Select


                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_anzeigen).Visible = False


                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Geometrien_anzeigen).Visible = GeometrieCount > 0
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Geometrien_anzeigen).Checked = IsShowGeometrien


                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_UserGeometrien_anzeigen).Visible = True
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_UserGeometrien_anzeigen).Enabled = True
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_UserGeometrien_anzeigen).Checked = IsShowUserGeometrien

                ' The save button is shared by both modes, so its captions and tooltip are
                ' rewritten on every refresh to relabel it when the mode changes; here it is
                ' enabled only once user geometries exist.
                rButton = _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_speichern)
                If Not rButton Is Nothing Then
                    rButton.TextLine1 = "Geometrieobjekte"
                    rButton.TextLine2 = "übernehmen"

                    rButton.ToolTipTitle = "Geometrieobjekte übernehmen"
                    rButton.ToolTipBody = "Speichert die erfassten Geometrieobjekte."
                    rButton.Enabled = Me.UserGeometrieCount > 0
                End If

            Case clsMap.eMapControlModus.Fundpunktanzeige

                rButton = _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_setzen)
                If Not rButton Is Nothing Then
                    rButton.Visible = True
                    ' Setting a find point is allowed only while none exists and editing is
                    ' permitted, and deleting is allowed only while one exists, so the ribbon
                    ' keeps at most one find point.
                    rButton.Enabled = _Fundpunkt Is Nothing AndAlso Me.AllowEdit
                    rButton.Checked = _MapFunction = clsMap.eMapFunction.SetPoint
                End If

                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_loeschen).Visible = True
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_loeschen).Enabled = Not _Fundpunkt Is Nothing AndAlso Me.AllowEdit
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Fundpunkt).Visible = True
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Fundpunkt).Enabled = Not _Fundpunkt Is Nothing

                ' In find-point mode zoom-to-geometry is shown only when loaded geometries exist,
                ' and whenever it is shown it is enabled.
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Geometrie).Visible = GeometrieCount > 0
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Geometrie).Enabled = True

                _Ribbon.GetRibbonGroupFromTag(Me.KryptonRibbon, cRibbon_Group_Digitalisieren).Visible = False

                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_anzeigen).Visible = True
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_anzeigen).Checked = IsShowFundpunkt

                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Geometrien_anzeigen).Visible = GeometrieCount > 0
                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Geometrien_anzeigen).Checked = IsShowGeometrien

                _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_UserGeometrien_anzeigen).Visible = False

                rButton = _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_speichern)
                If Not rButton Is Nothing Then
                    rButton.TextLine1 = "Fundpunkt"
                    rButton.TextLine2 = "übernehmen"

                    rButton.ToolTipTitle = "Fundpunkt übernehmen"
                    rButton.ToolTipBody = "Speichert die Koordinaten" & vbNewLine & "des erfassten Fundpunktes."
                    rButton.Enabled = Not _Fundpunkt Is Nothing AndAlso Me.AllowEdit
                End If

        End Select


        ' The toggle's caption names the view it would switch to: in map mode it offers the
        ' overview, in overview mode it offers the map.
        rButton = _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Toogle_Uebersicht_Karte)
        If Not rButton Is Nothing Then
            Select Case _MapModus
                Case clsMap.eMapModus.Map
                    rButton.TextLine1 = "Übersicht"
                    rButton.TextLine2 = "anzeigen..."

                    rButton.ToolTipBody = "Zeigt die Kartenübersicht an."

                Case clsMap.eMapModus.OverviewMap
                    rButton.TextLine1 = "Karte"
                    rButton.TextLine2 = "anzeigen..."

                    rButton.ToolTipBody = "Zeigt die Karte an."

            End Select
        End If

        ' Zoom in, zoom out and pan behave like a radio group because each compares against the
        ' single _MapFunction value, so at most one of them is checked.
        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_Plus).Checked = _MapFunction = clsMap.eMapFunction.ZoomIn

        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_Minus).Checked = _MapFunction = clsMap.eMapFunction.ZoomOut

        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Karte_verschieben).Checked = _MapFunction = clsMap.eMapFunction.Pan

        ' The search button is checked while the search panel (Panel1) is expanded.
        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Ortssuche).Checked = Not KryptonSplitContainer.Panel1Collapsed

        ' Saving and reloading make sense only for the detail map, so both are disabled in
        ' overview mode.
        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Karte_speichern).Enabled = _MapModus = clsMap.eMapModus.Map

        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Karte_neu_laden).Enabled = _MapModus = clsMap.eMapModus.Map

        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_ShowLastURL).Visible = _MapType = eMapTypes.WMS

        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_ShowWMSInfo).Visible = _MapType = eMapTypes.WMS

        ' The map-type menu needs at least one entry and the detail map; the federal-states menu
        ' works only in overview mode and only when that layer is shown.
        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuKartentypen).Enabled = _ContextMenuKartentypen.Items.Count > 0 AndAlso _MapModus = clsMap.eMapModus.Map

        _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuBundeslaender).Enabled = IsShowBundeslaender AndAlso _MapModus = clsMap.eMapModus.OverviewMap


    End Sub

#End Region

#Region "Einsprungpunkte aus den Kapselungen"

#Region "Ortssuche"

    ''' <summary>
    ''' The selected place arrives as WGS84 coordinates and is passed with the WGS84 Proj4 string so
    ''' that ZoomToPoint knows the source system. The handler then hides the search panel, leaves
    ''' overview mode and refreshes the ribbon.
    ''' </summary>
    Private Sub SearchPlaces_OrtSelect(xWGS84 As Double, yWGS84 As Double) Handles SearchPlaces.OrtSelect

        ZoomToPoint(New Coordinate(xWGS84, yWGS84), NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84)

        KryptonSplitContainer.Panel1Collapsed = True

        If _MapModus = clsMap.eMapModus.OverviewMap Then
            SetNewMapModus(clsMap.eMapModus.Map)
        End If

        RefreshButtons()

    End Sub

#End Region


    Private Sub ChangeSearchPlacesVisible()

        ' Place data is loaded only when the panel is about to open. Both the form and the map
        ' show a wait cursor during the load, and their previous cursors are put back afterwards.
        If KryptonSplitContainer.Panel1Collapsed Then
            Dim sCursor As Cursor = Me.Cursor
            Dim cCursor As Cursor = Me.Map.Cursor
            Me.Cursor = Cursors.WaitCursor
            Me.Map.Cursor = Cursors.WaitCursor
            Me.SearchPlaces.LoadData()
            Me.Cursor = sCursor
            Me.Map.Cursor = cCursor
        End If

        KryptonSplitContainer.Panel1Collapsed = Not KryptonSplitContainer.Panel1Collapsed

        ' The search control gets focus only when the panel has just been opened.
        If KryptonSplitContainer.Panel1Collapsed = False Then
            SearchPlaces.SetFocus()
        End If

        RefreshButtons()

    End Sub

    ''' <summary>
    ''' Toggles between the detail map and the overview.
    ''' </summary>
    Private Sub ChangeMapModus()

        Select Case _MapModus
            Case clsMap.eMapModus.Map
                SetNewMapModus(clsMap.eMapModus.OverviewMap)

            Case clsMap.eMapModus.OverviewMap
                ' A map extent centred exactly on 0,0 is treated as no area chosen yet, so the
                ' user gets a warning instead of an empty detail map.
                If Map.Extent.Center.X = 0.0# And Map.Extent.Center.Y = 0.0# Then
                    System.Windows.Forms.MessageBox.Show("Es wurde bisher kein darzustellender Kartenbereich ausgewählt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    SetNewMapModus(clsMap.eMapModus.Map)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Hovering over an overview tile clears the map label and shows "Value: Name" when a value is
    ''' present (e.g. "12: North"), otherwise just the name, and "unbenanntes Raster" when both are
    ''' empty. Leaving all tiles (Nothing) clears both labels.
    ''' </summary>
    Private Sub OverViewMap_OverRasterItem(ByVal RasterItem As NORNERIO.Standard.GIS.clsRasterItem) Handles OverViewMap.OverRasterItem

        If Not RasterItem Is Nothing Then

            Me.stlMap.Text = ""

            If RasterItem.Value.Trim <> "" Then
                stlRasterItem.Text = RasterItem.Value & ": " & RasterItem.Name
            Else
                stlRasterItem.Text = RasterItem.Name
            End If
            If stlRasterItem.Text = "" Then
                stlRasterItem.Text = "unbenanntes Raster"
            End If
            ' Repaints the status strip immediately so the label keeps up with mouse movement.
            StatusStrip.Refresh()
        Else

            Me.stlMap.Text = ""

            stlRasterItem.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Only WMS maps react to the click. The menu item's Tag is taken as the WMS group and saved to
    ''' the registry as the last used group. The stored extent is then cleared and the current view
    ''' is zoomed again in the map's projection.
    ''' </summary>
    Private Sub MapType_Select(sender As Object, e As EventArgs)

        Dim MenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        Select Case _MapType
            Case eMapTypes.WMS

                _WMS_Gruppe = sender.Tag.ToString
                _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastUsedWMSGruppe", _WMS_Gruppe)

                _MapExtent = Nothing
                ZoomToRect(Map.ViewExtents, _MapPROJ4)

        End Select

        ' Marks the clicked item as checked; this works only for ToolStripMenuItem senders.
        If MenuItem IsNot Nothing Then
            MenuItem.Checked = True
        End If

    End Sub

    Private Sub OverViewMap_RasterItemDoubleClick(ByVal RasterItem As NORNERIO.Standard.GIS.clsRasterItem) Handles OverViewMap.RasterItemDoubleClick

        ' Double-clicking a tile zooms to its polygon's bounding envelope in the tile's own
        ' projection and then switches to the detail map.
        Dim Ext As New Extent(RasterItem.Polygon.Envelope.EnvelopeInternal)
        ZoomToRect(Ext, RasterItem.PROJ4)

        SetNewMapModus(clsMap.eMapModus.Map)

    End Sub

    Private Sub OverViewMap_SelectBoxFinal(Links As Double, Unten As Double, Rechts As Double, Oben As Double, Proj4 As String) Handles OverViewMap.SelectBoxFinal
        ' The box edges arrive as left, bottom, right and top in the given projection. The handler
        ' switches to the detail map first and then zooms to the box.
        Dim SelectBox As New Extent(Links, Unten, Rechts, Oben)

        SetNewMapModus(clsMap.eMapModus.Map)
        ZoomToRect(SelectBox, Proj4)

    End Sub

    Private Sub TimerCoords_Tick(sender As Object, e As EventArgs) Handles TimerCoords.Tick

        ' Coordinates are shown only in detail-map mode, and without a map projection both labels
        ' are cleared.
        If _MapModus = clsMap.eMapModus.OverviewMap Then
            Exit Sub
        End If

        If _MapPROJ4.Trim = "" Then
            stlRasterItem.Text = ""
            stlCoordinates.Text = ""
            Exit Sub
        End If

        ' Expects the mouse position as a Coordinate in the timer's Tag.
        Dim MousePos As Coordinate = CType(TimerCoords.Tag, Coordinate)
        ' Decimal places depend on magnitude: above 100000 none (3512345.678 becomes 3512346),
        ' above 1000 two, otherwise four (8.123456 becomes 8.1235). Negative values always fall
        ' into the last branch.
        If MousePos.X > 100000 Or MousePos.Y > 100000 Then
            stlCoordinates.Text = "X: " & Math.Round(MousePos.X, 0) & ", Y: " & Math.Round(MousePos.Y, 0)
        ElseIf MousePos.X > 1000 Or MousePos.Y > 1000 Then
            stlCoordinates.Text = "X: " & Math.Round(MousePos.X, 2) & ", Y: " & Math.Round(MousePos.Y, 2)
        Else
            stlCoordinates.Text = "X: " & Math.Round(MousePos.X, 4) & ", Y: " & Math.Round(MousePos.Y, 4)
        End If

        ' Shows the TK25 sheet under the mouse; if none is found, the raster label keeps its
        ' previous text.
        Dim RasterItem As NORNERIO.Standard.GIS.clsRasterItem = _App.NetObjects.GISFunctions.GetTK25Item(MousePos.X, MousePos.Y, _MapPROJ4)

        If Not RasterItem Is Nothing Then
            stlRasterItem.Text = RasterItem.Name
        End If

        ' The timer switches itself off, so each tick shows a single update and the timer must be
        ' enabled again for the next one.
        TimerCoords.Enabled = False

    End Sub

    ''' <summary>
    ''' Removes the find point and its map feature and then redraws. RefreshButtons is not called
    ''' here, so the set, delete and save buttons change only on the next refresh.
    ''' </summary>
    Private Sub DeleteFundpunkt()

        _Fundpunkt = Nothing

        _FeatureSet_Fundpunkt.Features.Clear()

        Map.Refresh()

    End Sub

    Private Sub ZoomToFundpunkt()

        ' Does nothing without a find point; otherwise it zooms using the point's own projection.
        If Not _Fundpunkt Is Nothing Then
            ZoomToPoint(New Coordinate(_Fundpunkt.X, _Fundpunkt.Y), _Fundpunkt.PROJ4)
        End If

    End Sub

#End Region

End Class
