Imports System.Drawing
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Steuerung

Partial Public Class clsBundesland

    Private _MapType As eBundeslandMaps = eBundeslandMaps.OhneBezug

    ''' <summary>The base map kind; until set, the light map with town names of the region.</summary>
    Public Property MapType As eBundeslandMaps
        Get
            If _MapType <> eBundeslandMaps.OhneBezug Then Return _MapType
            Return If(_Bundesland = eBundeslaender.Deutschland, eBundeslandMaps.Deutschlandkarte_Hell_Administrativ, eBundeslandMaps.Bundeslandkarte_Hell_Staedtenamen)
        End Get
        Set(value As eBundeslandMaps)
            _MapType = value
        End Set
    End Property

    ''' <summary>A map kind the region has not (a Germany map for a state or the reverse) becomes OhneBezug, i.e. the current kind stays.</summary>
    Public Sub CheckMapType(Bundesland As eBundeslaender, ByRef MapType As eBundeslandMaps)
        If MapType = eBundeslandMaps.OhneBezug Then Return
        Dim IstDeutschlandkarte As Boolean = MapType.ToString.StartsWith("Deutschlandkarte")
        If Not [Enum].IsDefined(GetType(eBundeslandMaps), MapType) OrElse IstDeutschlandkarte <> (Bundesland = eBundeslaender.Deutschland) Then MapType = eBundeslandMaps.OhneBezug
    End Sub

    ''' <summary>
    ''' The base map of the region in WGS84: the repository holds no map pictures, so it is a plain picture of the
    ''' region's rectangle in the background colour of the map kind.
    ''' </summary>
    Public ReadOnly Property Map As clsGeoRefImage
        Get
            Dim e = BoundsWGS84
            If e Is Nothing Then Return Nothing
            Dim Breite As Integer = 1000
            Dim Hoehe As Integer = Math.Max(1, CInt(Breite * e.Height / e.Width))
            Dim Bild As New Bitmap(Breite, Hoehe)
            Using g = Graphics.FromImage(Bild)
                Select Case MapType
                    Case eBundeslandMaps.Bundeslandkarte_Dunkel_Staedtenamen, eBundeslandMaps.Bundeslandkarte_Dunkel_Ohne_Staedtenamen, eBundeslandMaps.Deutschlandkarte_Dunkel_Straßen, eBundeslandMaps.Deutschlandkarte_Dunkel_Administrativ
                        g.Clear(Color.FromArgb(64, 64, 64))
                    Case eBundeslandMaps.Bundeslandkarte_Hoehenstufen_Farbe, eBundeslandMaps.Deutschlandkarte_Hoehenstufen_Farbe
                        g.Clear(Color.FromArgb(214, 232, 196))
                    Case eBundeslandMaps.Bundeslandkarte_Hoehenstufen_Grau, eBundeslandMaps.Deutschlandkarte_Hoehenstufen_Grau
                        g.Clear(Color.Gainsboro)
                    Case Else
                        g.Clear(Color.White)
                End Select
            End Using
            Dim Karte As New clsGeoRefImage(Bild, e.MinX, e.MinY, e.MaxX, e.MaxY)
            Karte.PROJ4 = GeometryPROJ4
            Return Karte
        End Get
    End Property

End Class

Partial Public Class clsFunctions

    ''' <summary>
    ''' The polygons of a feature set as a map layer: outline colour and width, filled when FillColor is not empty;
    ''' each polygon is named from NameField and tagged with ValueField.
    ''' </summary>
    Public Function AlsKartenebene(ByVal Features As DotSpatial.Data.IFeatureSet, ByVal Kennung As String, ByVal LineColor As Color, ByVal LineWidth As Single,
                                   ByVal FillColor As Color, ByVal NameField As String, ByVal ValueField As String) As Kartenebene
        If Features Is Nothing Then Return Nothing
        Dim oEbene As New Kartenebene(Kennung) With {.Name = Kennung}
        For Each oFeature As DotSpatial.Data.IFeature In Features.Features
            For i As Integer = 0 To oFeature.Geometry.NumGeometries - 1
                Dim oPolygon = TryCast(oFeature.Geometry.GetGeometryN(i), NetTopologySuite.Geometries.Polygon)
                If oPolygon Is Nothing Then Continue For
                Dim oVieleck As New Vieleck(oPolygon.Shell.Coordinates.Select(Function(c) New PunktLatLng(c.Y, c.X)),
                                            If(Features.DataTable.Columns.Contains(NameField), oFeature.DataRow(NameField).ToString, ""))
                If Features.DataTable.Columns.Contains(ValueField) Then oVieleck.Tag = oFeature.DataRow(ValueField)
                oVieleck.Linienfarbe = LineColor
                oVieleck.Linienstaerke = LineWidth
                oVieleck.IstGefuellt = Not FillColor.IsEmpty
                If oVieleck.IstGefuellt Then oVieleck.Fuellfarbe = FillColor
                oEbene.Vielecke.Add(oVieleck)
            Next
        Next
        Return oEbene
    End Function

End Class
