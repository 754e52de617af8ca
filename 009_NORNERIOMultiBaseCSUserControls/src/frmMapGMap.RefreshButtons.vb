' Keeps the form's ribbon buttons in step with the map's current state, and translates a map
' provider's database ID into another numeric map type ID. RefreshButtons reads only fields and
' properties that already exist: the control mode, the active map function, the map/overview mode,
' the geometry counts, the allow flags, the found point and the context menus. From these it sets
' the visibility, enabled state, checked state, icons and captions of the buttons, which it finds
' by tag. Because it only reads that state, it has to run again after any of these values change,
' or the ribbon falls out of date. GetOldMapTypID is a standalone lookup that returns 0 when the
' ID is unknown.
Imports System.Math
Imports ComponentFactory.Krypton.Toolkit

Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Geometry

Imports NORNERIO.Standard.Geometry.GIS
Imports System.Drawing.Drawing2D
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.PDF.clsPdfDocument
Imports NORNERIO.Standard.RessourcenFiles

Imports DotSpatial.Topology
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders


Partial Public Class frmMapGMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Konstanten"
    'KryptonRibbon
    Private Const cRibbon_Group_Digitalisieren As Integer = 1006

#End Region

#Region "Member Variablen"

#End Region

#Region "Private Methoden"

    ''' <summary>
    ''' Each button is looked up again by its tag on every access, so the method holds no references
    ''' between calls. The first Select sets the buttons that depend on the control mode. Any mode
    ''' other than the two handled leaves those buttons exactly as they were. The settings after the
    ''' Select apply in every mode.
    ''' </summary>
    Private Sub RefreshButtons()
        Select Case MapControlModus
            ' In digitizing mode the found-point buttons are hidden, the Digitalisieren group is
            ' shown and the shared save button is relabelled for geometry objects. The other
            ' branch does the reverse with the same buttons.
            Case clsMap.eMapControlModus.Digitalisierung
                ' Fundpunktbuttons ausblenden 
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_setzen).Visible = False
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_loeschen).Visible = False
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Fundpunkt).Visible = False

                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Geometrie).Visible = True
                ' Zoom-to-geometry counts loaded and user-drawn geometries together. For example,
                ' 0 loaded and 2 drawn gives 2 > 0, so the button is enabled.
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Geometrie).Enabled = (Me.GeometrieCount + Me.UserGeometrieCount) > 0

                ' Ribbongroup Digitalisieren anzeigen und relevante Buttons sperren/freigeben
                Me._Ribbon.GetRibbonGroupFromTag(Me.KryptonRibbon, cRibbon_Group_Digitalisieren).Visible = True
                ' The draw menu, trash and edit buttons show if any one of the four draw
                ' permissions is set. They hide only when all four are False.
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuDigitalisieren).Visible = (Me.AllowUserDrawLines Or Me.AllowUserDrawPoints Or Me.AllowUserDrawPolygons Or Me.AllowUserDrawRects)
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Shape_Trash).Visible = (Me.AllowUserDrawLines Or Me.AllowUserDrawPoints Or Me.AllowUserDrawPolygons Or Me.AllowUserDrawRects)
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Shape_Edit_Features).Visible = (Me.AllowUserDrawLines Or Me.AllowUserDrawPoints Or Me.AllowUserDrawPolygons Or Me.AllowUserDrawRects)

                ' The draw menu button is checked while any of the four draw functions is active.
                ' Edit Features is checked only for EditFeatures, so the two buttons are never
                ' checked at the same time.
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuDigitalisieren).Checked = (Me._MapFunction = clsMap.eMapFunction.DrawPoint Or Me._MapFunction = clsMap.eMapFunction.DrawLine Or Me._MapFunction = clsMap.eMapFunction.DrawRect Or Me._MapFunction = clsMap.eMapFunction.DrawPolygon)
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Shape_Edit_Features).Checked = Me._MapFunction = clsMap.eMapFunction.EditFeatures

                ' The icon follows the last edit mode, not the current function. So after drawing
                ' a rectangle and then switching to Pan, the button still shows the rectangle
                ' icon. Any other value keeps whatever image was set before.
                Select Case Me._User_Edit_LastMode
                    Case clsMap.eMapFunction.DrawLine
                        ' Linie zeichnen
                        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuDigitalisieren).ImageLarge =
                            Me._App.NetObjects.RessourcenFiles.GetImage(eIcons32.gm_DrawLine_32)
                    Case clsMap.eMapFunction.DrawPoint
                        ' Punkt zeichnen
                        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuDigitalisieren).ImageLarge =
                            Me._App.NetObjects.RessourcenFiles.GetImage(eIcons32.gm_DrawPoint_32)
                    Case clsMap.eMapFunction.DrawPolygon
                        ' Fläche zeichnen
                        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuDigitalisieren).ImageLarge =
                            Me._App.NetObjects.RessourcenFiles.GetImage(eIcons32.gm_Digitalisierung_32)
                    Case clsMap.eMapFunction.DrawRect
                        ' Viereck zeichnen
                        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuDigitalisieren).ImageLarge =
                            Me._App.NetObjects.RessourcenFiles.GetImage(eIcons32.gm_DrawRect_32)
                End Select

                ' The found-point toggle is hidden here, and the toggle for loaded geometries
                ' appears only when there is at least one to show.
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_anzeigen).Visible = False
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Geometrien_anzeigen).Visible = Me.GeometrieCount > 0
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Geometrien_anzeigen).Checked = Me.IsShowGeometrien
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Geometrien_Fill_Polygon).Visible = True
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Geometrien_Fill_Polygon).Checked = Me.IsFillPolygons
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_UserGeometrien_anzeigen).Visible = True
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_UserGeometrien_anzeigen).Enabled = True
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_UserGeometrien_anzeigen).Checked = Me.IsShowUserGeometrien

                ' Geometrieüberprüfen
                With Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_speichern)
                    ' The same save button serves both modes. Its captions and tooltip are
                    ' rewritten on each refresh. It can save only when at least one user geometry
                    ' exists.
                    .TextLine1 = "Geometrieobjekte"
                    .TextLine2 = "übernehmen"
                    .ToolTipTitle = "Geometrieobjekte übernehmen"
                    .ToolTipBody = "Speichert die erfassten Geometrieobjekte."
                    .Enabled = Me.UserGeometrieCount > 0
                End With
            ' Found-point mode hides the Digitalisieren group and the user-geometry toggle. It
            ' shows the set, delete and zoom buttons for the single found point.
            Case clsMap.eMapControlModus.Fundpunktanzeige
                With Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_setzen)
                    .Visible = True
                    ' Setting a point is allowed only while none exists and editing is permitted.
                    ' Delete is the complement, so at most one of set and delete is enabled at a
                    ' time.
                    .Enabled = (Me._Fundpunkt Is Nothing And Me.AllowEdit)
                    .Checked = Me._MapFunction = clsMap.eMapFunction.SetPoint
                End With

                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_loeschen).Visible = True
                ' Deleting needs an existing point and edit permission. Zooming to the point needs
                ' only the point, so zoom stays usable in read-only use.
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_loeschen).Enabled = (Not Me._Fundpunkt Is Nothing And Me.AllowEdit)
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Fundpunkt).Visible = True
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Fundpunkt).Enabled = (Not Me._Fundpunkt Is Nothing)

                ' Unlike the digitizing branch, visibility here depends on the loaded geometry
                ' count, and the button is always enabled once shown.
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Geometrie).Visible = Me.GeometrieCount > 0
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_auf_Geometrie).Enabled = True

                ' Ribbongroup Digitalisieren ausblenden und relevante Buttons ausblenden 
                Me._Ribbon.GetRibbonGroupFromTag(Me.KryptonRibbon, cRibbon_Group_Digitalisieren).Visible = False

                ' Checked mirrors whether the found point is currently displayed.
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_anzeigen).Visible = True
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_anzeigen).Checked = Me.IsShowFundpunkt


                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Geometrien_anzeigen).Visible = Me.GeometrieCount > 0
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Geometrien_anzeigen).Checked = Me.IsShowGeometrien
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Geometrien_Fill_Polygon).Visible = True
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Geometrien_Fill_Polygon).Checked = Me.IsFillPolygons

                ' Fremdgeometrien
                Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_UserGeometrien_anzeigen).Visible = False

                'Geometrieüberprüfen
                With Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Fundpunkt_speichern)
                    .TextLine1 = "Fundpunkt"
                    .TextLine2 = "übernehmen"
                    .ToolTipTitle = "Fundpunkt übernehmen"
                    .ToolTipBody = "Speichert die Koordinaten" & vbNewLine & "des erfassten Fundpunktes."
                    .Enabled = (Not Me._Fundpunkt Is Nothing And Me.AllowEdit)
                End With
        End Select

        ' Kartentyp
        With Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Toogle_Uebersicht_Karte)
            ' The toggle's caption names the view it switches to. In Map mode it offers the
            ' overview, and in OverviewMap mode it offers the map. Other modes keep the previous
            ' text.
            Select Case Me._MapModus
                Case clsMap.eMapModus.Map
                    .TextLine1 = "Übersicht"
                    .TextLine2 = "anzeigen..."
                    .ToolTipBody = "Zeigt die Kartenübersicht an."
                Case clsMap.eMapModus.OverviewMap
                    .TextLine1 = "Karte"
                    .TextLine2 = "anzeigen..."
                    .ToolTipBody = "Zeigt die Karte an."
            End Select
        End With

        ' _MapFunction holds a single value, so at most one of zoom in, zoom out and pan is
        ' checked.
        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_Plus).Checked = Me._MapFunction = clsMap.eMapFunction.ZoomIn
        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Zoom_Minus).Checked = Me._MapFunction = clsMap.eMapFunction.ZoomOut
        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Karte_verschieben).Checked = Me._MapFunction = clsMap.eMapFunction.Pan
        ' Place search is checked while the left panel of the split container is expanded.
        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Ortssuche).Checked = Not Me.KryptonSplitContainer.Panel1Collapsed

        '19.01.2015, #15461
        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Karte_speichern).Enabled = (Me._MapModus = clsMap.eMapModus.Map)
        ' Saving, reloading and showing tiles are enabled only in Map mode and are disabled in the
        ' overview.
        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Karte_neu_laden).Enabled = (Me._MapModus = clsMap.eMapModus.Map)
        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Kartenkacheln_anzeigen).Enabled = (Me._MapModus = clsMap.eMapModus.Map)

        'Menues
        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuKartentypen).Enabled = Me._ContextMenuKartentypen.Items.Count > 0 AndAlso Me._MapModus = clsMap.eMapModus.Map
        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuOverlays).Enabled = Me._ContextMenuOverlays.Items.Count > 0 AndAlso Me._MapModus = clsMap.eMapModus.Map
        ' The federal-state menu is enabled only in the overview and only when the states are
        ' being shown.
        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuBundeslaender).Enabled = Me.IsShowBundeslaender AndAlso Me._MapModus = clsMap.eMapModus.OverviewMap
        Me._Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_Kartenkacheln_anzeigen).Checked = Me.IsShowTileGridLines
    End Sub

#End Region

#Region "Maptypwechsel"

    'Gibt es für die neuen Gmap Maptypen eine analoge OldMapID ?
    Private Function GetOldMapTypID(NewID As Integer) As Integer
        ' Each Case compares NewID with the DbId of a provider singleton at run time, and the
        ' first match returns its fixed ID. If two providers shared a DbId, the earlier Case would
        ' win.
        Select Case NewID

            Case OpenStreetMapProvider.Instance.DbId
                Return 32
            Case OviMapProvider.Instance.DbId
                Return 9000
            Case OviHybridMapProvider.Instance.DbId
                Return 9002
            Case OviSatelliteMapProvider.Instance.DbId
                Return 9001
            Case YahooMapProvider.Instance.DbId
                Return 64
            Case YahooSatelliteMapProvider.Instance.DbId
                Return 128
            Case YandexHybridMapProvider.Instance.DbId

                Return 5003
            Case BingMapProviderAPI.Instance.DbId
                Return 444
            Case BingSatelliteMapProviderAPI.Instance.DbId
                Return 555
            Case BingHybridMapProviderAPI.Instance.DbId
                Return 666
        End Select
        ' Reached for any ID without a matching provider; 0 tells the caller no corresponding ID
        ' exists.
        Return 0
    End Function


#End Region
End Class
