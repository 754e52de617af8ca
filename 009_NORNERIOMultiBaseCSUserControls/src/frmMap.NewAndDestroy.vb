' Handles the map form's menu commands, builds the form and its stack of map layers, exports the
' user-drawn shapes as geometries, and releases the map objects on teardown. The constructor that
' takes an application docks the controls, clears the status labels, sets the mode and region,
' builds the layers through InitMapData, restores the saved window state and marks the form as
' initialized. Menu_Clicked reads an integer action code from the sender's Tag, dispatches on it
' and finishes with RefreshButtons. GetUserGeometries reads the three user feature sets that
' InitMapData creates, and Dispose releases those same layers and feature sets.
Imports System.ComponentModel
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Ribbon
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.KryptonEx
Imports NORNERIO.Standard.KryptonEx.frmEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.RessourcenFiles.RessourcenModule
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.PictureSymbolizer
Imports DevExpress.Utils.Animation
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Frames
Imports DevExpress.Diagram.Core
Imports System.Linq
Imports NetTopologySuite.Geometries
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.Controls
Imports DotSpatial.Topology
Imports DotSpatial.Projections
Imports System.Security.Permissions
Imports DevExpress.XtraEditors


Partial Public Class frmMap
    Inherits KryptonForm

#Region "Clicks"

    ''' <summary>
    ''' Shared handler for menu items and other controls. The action is never read from the control
    ''' itself, only from the integer stored in its Tag.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)

        Dim iFunction As Integer = 0
        Dim vFunktion As Object = Nothing

        ' A ToolStripMenuItem's Tag is tried first. A Nothing tag converts to 0 here, and the
        ' fallback below handles it.
        Dim TSMenu As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If (Not TSMenu Is Nothing) Then
            vFunktion = TSMenu.Tag
            iFunction = vFunktion
        End If

        ' If the menu item's Tag fails the numeric check, the sender's own Tag is read through
        ' late binding, but only when the first value was Nothing. If that also fails, the handler
        ' returns without calling RefreshButtons.
        If (Not IsNumber(vFunktion)) Then
            If (vFunktion Is Nothing) Then
                vFunktion = sender.Tag
            End If
            If (Not IsNumber(vFunktion)) Then
                Exit Sub
            End If
            iFunction = vFunktion
        End If

        ' The named constants are checked in order. "Case Is >= 20000" comes last, so any code
        ' that matches none of them and is 20000 or higher is treated as a region code. For
        ' example, an unmatched tag of 20005 calls SetNewBundesland(20005).
        Select Case (iFunction)
            Case cCMenu_Fundpunkt_setzen
                SetNewMapFunction(clsMap.eMapFunction.SetPoint)
            Case cCMenu_Fundpunkt_loeschen
                DeleteFundpunkt()

            Case cCMenu_Fundpunkt_speichern
                Apply_Geometry()

            Case cCMenu_Zoom_Plus
                SetNewMapFunction(clsMap.eMapFunction.ZoomIn)
            Case cCMenu_Zoom_Minus
                SetNewMapFunction(clsMap.eMapFunction.ZoomOut)
            Case cCMenu_Karte_verschieben
                SetNewMapFunction(clsMap.eMapFunction.Pan)

            Case cCMenu_Zoom_auf_Raster
                ZoomAll()

            Case cCMenu_Zoom_auf_Fundpunkt
                ZoomToFundpunkt()

            Case cCMenu_Zoom_auf_Geometrie
                ZoomToGeometries()

            ' Reloads the map by zooming to its current view extents in the map's own PROJ4
            ' projection.
            Case cCMenu_Karte_neu_laden
                ZoomToRect(Map.ViewExtents, _MapPROJ4)

            Case cCMenu_Ortssuche
                ChangeSearchPlacesVisible()

            Case cCMenu_Karte_speichern
                SavePicture()

            Case cCMenu_Toogle_Uebersicht_Karte
                ChangeMapModus()

            Case cCMenu_Shape_Point_Edit
                SetNewMapFunction(clsMap.eMapFunction.DrawPoint)
            Case cCMenu_Shape_Line_Edit
                SetNewMapFunction(clsMap.eMapFunction.DrawLine)
            Case cCMenu_Shape_Rect_Edit
                SetNewMapFunction(clsMap.eMapFunction.DrawRect)
            Case cCMenu_Shape_Polygon_Edit
                SetNewMapFunction(clsMap.eMapFunction.DrawPolygon)
            ' Works as a toggle: while EditFeatures is active a second click returns to Pan,
            ' otherwise EditFeatures is switched on.
            Case cCMenu_Shape_Edit_Features
                Select Case _MapFunction
                    Case clsMap.eMapFunction.EditFeatures
                        SetNewMapFunction(clsMap.eMapFunction.Pan)
                    Case Else
                        SetNewMapFunction(clsMap.eMapFunction.EditFeatures)
                End Select
            Case cCMenu_Shape_Trash
                ClearUserObjects(True)

            Case cCMenu_Fundpunkt_anzeigen
                IsShowFundpunkt = Not IsShowFundpunkt

            Case cCMenu_Geometrien_anzeigen
                IsShowGeometrien = Not IsShowGeometrien

            Case cCMenu_UserGeometrien_anzeigen
                IsShowUserGeometrien = Not IsShowUserGeometrien

            Case cCMenu_ShowLastURL
                ShowLastURL()
            Case cCMenu_ShowWMSInfo
                ShowWMSInfo()

            ' Returns to the last drawing mode. If _User_Edit_LastMode is none of the four draw
            ' modes, nothing changes.
            Case cCMenu_MenuDigitalisieren
                Select Case _User_Edit_LastMode
                    Case clsMap.eMapFunction.DrawLine
                        SetNewMapFunction(clsMap.eMapFunction.DrawLine)
                    Case clsMap.eMapFunction.DrawPoint
                        SetNewMapFunction(clsMap.eMapFunction.DrawPoint)
                    Case clsMap.eMapFunction.DrawRect
                        SetNewMapFunction(clsMap.eMapFunction.DrawRect)
                    Case clsMap.eMapFunction.DrawPolygon
                        SetNewMapFunction(clsMap.eMapFunction.DrawPolygon)
                End Select

            Case Is >= 20000
                SetNewBundesland(iFunction)

        End Select

        ' Runs for every code that passed the numeric check, including unmatched ones, so the
        ' buttons reflect any toggled display flag.
        RefreshButtons()
    End Sub

#End Region

#Region "Eigenschaften"

#End Region

#Region "Methoden"

    Public Sub ClearZoomExtent()
        _Geom_ZoomExtent = Nothing
    End Sub

#End Region

#Region "New and Destroy"

    Public Sub New(Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication, MapControlModus As clsMap.eMapControlModus)
        MyBase.New

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Runs after InitializeComponent so that the designer-created controls already exist.
        InitTransitionManager()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If (Application Is Nothing) Then
            ' Without an application the form keeps only its designer state: no layers, region or
            ' restored window state, and _IsInit stays unset.
            Return
        End If

        _IsLoaded = True
        ' FormClosing copies _DialogResult into DialogResult, so closing the form without changing
        ' this value reports Cancel.
        _DialogResult = DialogResult.Cancel
        Me.Application = Application

        Map.Dock = DockStyle.Fill
        OverViewMap.Dock = DockStyle.Fill
        SearchPlaces.Dock = DockStyle.Fill

        ' The left panel of the split container starts hidden.
        KryptonSplitContainer.Panel1Collapsed = True


        Create_ModulRibbonButtons()

        stlRasterItem.Text = ""
        stlMap.Text = ""
        stlCoordinates.Text = ""
        stlReferenzsystem.Text = ""
        stlRegion.Text = ""

        Me.MapControlModus = MapControlModus

        OverViewMap.Application = _App

        ' The starting region comes from the application's system settings.
        SetNewBundesland(_App.System.Bundesland)

        'Init MapData
        InitMapData()

        ' Restores the window position and size stored under cRegistryName. FormClosing writes
        ' them back with SaveFormStatus.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, cRibbon_Group_Fundpunkt, 700, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        ' _IsInit is set only after all setup steps, just before the first RefreshButtons.
        _IsInit = True
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Builds the controls only. InitMapData is not called, so the layer and feature-set fields
    ''' stay unset until it is.
    ''' </summary>
    Public Sub New()
        MyBase.New

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        InitTransitionManager()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole layer stack and can be called again. Each call clears the map's layers
    ''' and replaces every feature set, so previously drawn user shapes are dropped.
    ''' </summary>
    Public Sub InitMapData()

        ' The caller's _IsLoadingNewMap value is saved and restored at the end, so a call made
        ' during a map load leaves the outer flag intact.
        Dim IsLoadingNewMap As Boolean = _IsLoadingNewMap
        _IsLoadingNewMap = True

        ' Removes every layer, including any image layer, before the feature layers are added
        ' again.
        Map.Layers.Clear()

        'Polygone 1. Vordergrund
        _FeatureSet_Polygons = New FeatureSet(FeatureType.Polygon)
        ' Each feature set gets its own layer, added in a fixed sequence: polygons, lines, points
        ' (data layer before user layer each time) and the find-point layer last.
        _Layer_Polygons = Map.Layers.Add(_FeatureSet_Polygons)

        _FeatureSet_User_Polygons = New FeatureSet(FeatureType.Polygon)
        _Layer_User_Polygons = Map.Layers.Add(_FeatureSet_User_Polygons)

        '2. Mittelgrund
        _FeatureSet_PolyLines = New FeatureSet(FeatureType.Line)
        _Layer_PolyLines = Map.Layers.Add(_FeatureSet_PolyLines)

        _FeatureSet_User_Lines = New FeatureSet(FeatureType.Line)
        _Layer_User_Lines = Map.Layers.Add(_FeatureSet_User_Lines)

        '3. Hintergrund
        _FeatureSet_Points = New FeatureSet(FeatureType.Point)
        _Layer_Points = Map.Layers.Add(_FeatureSet_Points)

        _FeatureSet_User_Points = New FeatureSet(FeatureType.Point)
        _Layer_User_Points = Map.Layers.Add(_FeatureSet_User_Points)

        'und zu guter letzt die Fundstelle=-> Oberer Vordergrund
        _FeatureSet_Fundpunkt = New FeatureSet(FeatureType.Point)
        _Layer_Fundpunkt = Map.Layers.Add(_FeatureSet_Fundpunkt)

        'Fundpunkt
        Dim FoldersymbolLayer As New PointSymbolizer()
        With FoldersymbolLayer
            ' The find point is drawn with a 32x32 folder icon from the resource files.
            .Symbols(0) = New PictureSymbol(_App.NetObjects.RessourcenFiles.GetImage(eIcons32.FolderCyan))
            .Symbols(0).Size = New Size2D(32, 32)
        End With
        _Layer_Fundpunkt.Symbolizer = FoldersymbolLayer

        'Polygon zu Linien kreuzung/ hintergrund drehen -> Vordergrund
        Dim polySymbolizerRed As New PolygonSymbolizer(Color.Transparent, Color.Red, 2.0) 'set the symbology for the polygons
        ' User polygons get a transparent fill with a red outline of width 2 and a sparse red
        ' hatch over a transparent background. The data layers keep their default symbolizers.
        With polySymbolizerRed
            .Patterns.Add(New HatchPattern(Drawing2D.HatchStyle.Percent05, Color.Red, Color.Transparent))
            .OutlineSymbolizer.SetFillColor(Color.Red)
        End With
        _Layer_User_Polygons.Symbolizer = polySymbolizerRed

        'User Lines
        Dim lineSymbolizer As New LineSymbolizer()
        ' User lines are drawn with a blue outline of width 1 and no fill.
        With lineSymbolizer
            .SetFillColor(Color.Transparent)
            .SetOutline(Color.Blue, 1.0F)
        End With
        _Layer_User_Lines.Symbolizer = lineSymbolizer


        'User Points
        FoldersymbolLayer = New PointSymbolizer(Color.Red, PointShape.Ellipse, 15.0F)
        ' User points are drawn as red ellipses of size 15 with a black outline of width 1.
        FoldersymbolLayer.SetOutline(Color.Black, 1.0)
        _Layer_User_Points.Symbolizer = FoldersymbolLayer


        _IsLoadingNewMap = IsLoadingNewMap

    End Sub

    ''' <summary>
    ''' Collects the user-drawn points, lines and polygons in that order. Each geometry goes through
    ''' GeometryToString and StringToGeometry, and is then projected to EPSG 4326 when the source
    ''' system has another EPSG code. Features whose projection returns False are left out without
    ''' notice. If there are no user features, the result is an empty list.
    ''' </summary>
    Public Function GetUserGeometries() As List(Of Geometry)
        Dim Geoms As New List(Of Geometry)
        Dim Geom As Geometry
        Dim ProjectGeom As Boolean = False

        ' Loads the shared CoordSys object from _Geom_PROJ4. The EPSG code read right after comes
        ' from that parse.
        _App.NetObjects.CoordSys.FromPROJ4String(_Geom_PROJ4)
        If (_App.NetObjects.CoordSys.EPSG <> 4326) Then
            ProjectGeom = True
        End If

        ' ======== PUNKTE ========
        If _FeatureSet_User_Points.Features.Count > 0 Then
            For Each oFeature As Feature In _FeatureSet_User_Points.Features
                Dim strGeometryString As String = NORNERIO.Standard.GIS.clsFunctions.GeometryToString(oFeature.Geometry)
                Geom = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(strGeometryString)

                If ProjectGeom Then
                    If _App.NetObjects.Projection.ProjectGeometry(Geom, _App.NetObjects.CoordSys.EPSG, 4326) Then
                        Geoms.Add(Geom)
                    End If
                Else
                    Geoms.Add(Geom)
                End If
            Next

            ' Geoms is shared by all three sections, so this count also includes entries from
            ' earlier sections. With AllowUserDrawOnlyOne set and three points drawn, the three
            ' points are rebuilt from their first coordinate's X and Y and replaced by one
            ' MultiPoint.
            If (Geoms.Count > 1 And AllowUserDrawOnlyOne) Then
                Dim geoms2(Geoms.Count - 1) As Point
                For ig As Integer = 0 To Geoms.Count - 1
                    geoms2(ig) = New Point(Geoms(ig).Coordinate.X, Geoms(ig).Coordinate.Y)
                Next
                Geoms.Clear()
                Geoms.Add(_App.NetObjects.Factory.CreateMultiPoint(geoms2))
            End If
        End If

        ' ======== LINIEN ========
        If _FeatureSet_User_Lines.Features.Count > 0 Then
            For Each oFeature As Feature In _FeatureSet_User_Lines.Features
                Dim strGeometryString As String = NORNERIO.Standard.GIS.clsFunctions.GeometryToString(oFeature.Geometry)
                Geom = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(strGeometryString)
                If ProjectGeom Then
                    If _App.NetObjects.Projection.ProjectGeometry(Geom, _App.NetObjects.CoordSys.EPSG, 4326) Then
                        Geoms.Add(Geom)
                    End If
                Else
                    Geoms.Add(Geom)
                End If


            Next

            ' The same merge for lines. Every entry in Geoms at this point goes into the
            ' MultiLineString.
            If (Geoms.Count > 1 And AllowUserDrawOnlyOne) Then
                Dim geoms2(Geoms.Count - 1) As LineString
                For ig As Integer = 0 To Geoms.Count - 1
                    geoms2(ig) = Geoms(ig)
                Next
                Geoms.Clear()
                Geoms.Add(_App.NetObjects.Factory.CreateMultiLineString(geoms2))
            End If
        End If

        ' ======== POLYGONE ========
        If _FeatureSet_User_Polygons.Features.Count > 0 Then
            For Each oFeature As Feature In _FeatureSet_User_Polygons.Features
                Dim strGeometryString As String = NORNERIO.Standard.GIS.clsFunctions.GeometryToString(oFeature.Geometry)
                Geom = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(strGeometryString)

                If ProjectGeom Then
                    If _App.NetObjects.Projection.ProjectGeometry(Geom, _App.NetObjects.CoordSys.EPSG, 4326) Then
                        Geoms.Add(Geom)
                    End If
                Else
                    Geoms.Add(Geom)
                End If

            Next

            ' The same merge for polygons. Every entry in Geoms at this point goes into the
            ' MultiPolygon.
            If (Geoms.Count > 1 And AllowUserDrawOnlyOne) Then
                Dim geoms2(Geoms.Count - 1) As Polygon
                For ig As Integer = 0 To Geoms.Count - 1
                    geoms2(ig) = Geoms(ig)
                Next
                Geoms.Clear()
                Geoms.Add(_App.NetObjects.Factory.CreateMultiPolygon(geoms2))
            End If
        End If

        Return Geoms
    End Function


    Private Sub frmMap_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' _DialogResult is passed on here and the window state is saved before the wait bar is
        ' closed.
        Me.DialogResult = _DialogResult

        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

        CloseWaitBar()
    End Sub

    ''' <summary>
    ''' Uses late binding on Object for the dispose-lock calls. It releases the lock, disposes only
    ''' if no other lock remains, and through ByRef sets the caller's field to Nothing even when the
    ''' object stayed locked.
    ''' </summary>
    Private Sub DisposeDotSpatialObject(ByRef oObject As Object)
        If (Not oObject Is Nothing) Then
            oObject.UnlockDispose()
            If (Not oObject.IsDisposeLocked) Then
                oObject.Dispose()
            End If
            oObject = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The map's layer collection is cleared first, so the map no longer holds the layers while
    ''' they are disposed. Layers are released before their feature sets. An exception at any step
    ''' skips the remaining steps, including MyBase.Dispose, and is not passed on.
    ''' </summary>
    Public Overloads Sub Dispose()
        Try
            Map.Layers.Clear()

            Me.DisposeDotSpatialObject(_Layer_Image)
            Me.DisposeDotSpatialObject(_Layer_Fundpunkt)
            Me.DisposeDotSpatialObject(_Layer_Points)
            Me.DisposeDotSpatialObject(_Layer_Polygons)
            Me.DisposeDotSpatialObject(_Layer_PolyLines)
            Me.DisposeDotSpatialObject(_Layer_User_Lines)
            Me.DisposeDotSpatialObject(_Layer_User_Points)
            Me.DisposeDotSpatialObject(_Layer_User_Polygons)

            Me.DisposeDotSpatialObject(_FeatureSet_Fundpunkt)
            Me.DisposeDotSpatialObject(_FeatureSet_Points)
            Me.DisposeDotSpatialObject(_FeatureSet_Polygons)
            Me.DisposeDotSpatialObject(_FeatureSet_PolyLines)
            Me.DisposeDotSpatialObject(_FeatureSet_User_Lines)
            Me.DisposeDotSpatialObject(_FeatureSet_User_Points)
            Me.DisposeDotSpatialObject(_FeatureSet_User_Polygons)

            ' Empties the edit and user point lists so they no longer hold their entries.
            _User_Edit_Points.Clear()
            _User_Points.Clear()

            CloseWaitBar()

            ' The base form is disposed last, after all map objects are released.
            MyBase.Dispose()

        Catch ex As Exception

        End Try

    End Sub

#End Region


End Class
