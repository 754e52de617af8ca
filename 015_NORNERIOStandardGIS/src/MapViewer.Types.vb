' Declares the shared types behind the MapViewer control: handler signatures for its events, enums
' for geometry kinds, map functions and menu entries, and small data structures for identify
' results and tiles. It also holds a label-placement grid that stops map labels from overlapping
' by reserving 8-pixel cells.
Imports NORNERIO.Standard.GIS.MapViewer.MapType
Imports NORNERIO.Standard.GIS.MapViewer.udtRasterElevationPoint
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS.MapViewer.udtRasterImage
Imports NORNERIO.Standard.GIS.Projektion
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Geometrie

Partial Public Class MapViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    Public Delegate Sub ContextMenu_MapType_BeforeOpeningEventHandler()
    Public Delegate Sub DeleteMapViewTilesEventHandler()
    Public Delegate Sub GetClickCoordsEventHandler(Coords As Dictionary(Of Integer, PunktLatLng))
    Public Delegate Sub ItemClickedEventHandler(Tag As Object)
    Public Delegate Sub ItemsIdentifyEventHandler(Items As List(Of udtIdentifyItem))
    Public Delegate Sub ItemsSelectedEventHandler(Items As List(Of Object))
    Public Delegate Sub MapClickedEventHandler(PointWGS84 As PunktLatLng)
    ''' <summary>
    ''' The handler can set Cancel through ByRef to tell the raiser to stop handling the click.
    ''' </summary>
    Public Delegate Sub MouseClickedEventHandler(Button As MouseButtons, ByRef Cancel As Boolean)
    Public Delegate Sub OnTileLoadStartEventHandler()
    Public Delegate Sub SelectOverlayLayersEventHandler()

    Public Enum eGeometrieTypes As Integer
        None = 0
        Points = 1
        Lines = 2
        Polygons = 3
        Mixed = 4
    End Enum

    Public Enum eMapFunction As Integer
        Pan = 1
        ZoomOut = 2
        ZoomIn = 3
        SelectItems = 4
        IdentifyItems = 5
        MapClick = 6
        Messure = 7
        IdentifyItemsWMS = 8
    End Enum

#Region "Klassen"

    Private Structure udtRasterTextPoint
        Dim X As Double
        Dim Y As Double
        Dim Text As String
    End Structure

    Partial Private NotInheritable Class Beschriftungsraster

        ''' <summary>
        ''' Returns True and reserves the label's cells only if none of them is already taken;
        ''' otherwise it returns False and reserves nothing.
        ''' </summary>
        Public Function Belege(Mitte As Point, Breite As Integer, Hoehe As Integer) As Boolean
            ' Mitte centres the label horizontally but is its top edge vertically. For example,
            ' Mitte (100,40), Breite 30 and Hoehe 12 give columns 10 to 14 and rows 5 to 6.
            Dim MinX As Integer = (Mitte.X - Breite \ 2) \ 8
            Dim MaxX As Integer = (Mitte.X + Breite \ 2) \ 8
            Dim MinY As Integer = Mitte.Y \ 8
            Dim MaxY As Integer = (Mitte.Y + Hoehe) \ 8

            For gx = MinX To MaxX
                For gy = MinY To MaxY
                    ' Cells are keyed row by row as gy * _Spalten + gx.
                    If _Belegt.Contains(gy * _Spalten + gx) Then
                        Return False
                    End If
                Next
            Next

            ' Marking happens in a second pass, so a rejected label leaves no partial reservation.
            For gx = MinX To MaxX
                For gy = MinY To MaxY
                    _Belegt.Add(gy * _Spalten + gx)
                Next
            Next

            Return True
        End Function

    End Class

    Public Structure udtIdentifyItem
        Public Item As Object
        Public LayerKey As String
        Public GUID As String
        Public Caption As String
        Public Type As String
    End Structure

    ''' <summary>
    ''' X and Y are tile indices at the given Zoom level.
    ''' </summary>
    Public Structure udtTileData
        Public X As Long
        Public Y As Long
        Public Zoom As Integer
    End Structure

#End Region

End Class

Public Enum eMapMenu
    ZoomIn = 1
    ZoomOut = 2
    Pan = 3
    SelectItems = 4
    ZoomToFundpunkt = 5
    ZoomGeometries = 6
    ZoomAll = 7
    RefreshPic = 8
    VectorVisible = 9
    DrawPolygonFill = 10
    DrawRaster = 11
    DrawTileBorders = 12
    SavePicture = 13
    ExportMapData = 14
    ImportMapData = 15
    MapType = 16
    Overlays = 17
    stlConnection = 18
    stlCache = 19
    stlReferenzsystem = 20
    stlMap = 21
    stlCoordinates = 22
    stlZoom = 23
    stlKartenmodus = 24
End Enum
