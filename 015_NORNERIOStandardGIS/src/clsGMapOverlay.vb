''' <summary>
''' The layer of the GMap viewer. It is clsMapOverlay (the same layer pair under the library's
''' German names), created from a DotSpatial feature type, with a DotSpatial layer of that type for
''' the viewer's map without background (added to that map when the viewer hands one over).
''' </summary>
Public Class clsGMapOverlay
    Inherits clsMapOverlay

    Private ReadOnly _DotSpatialMap As DotSpatial.Controls.Map
    Private ReadOnly _MapLayer As DotSpatial.Symbology.FeatureLayer

    Public Sub New(LayerKey As String, FeatureType As DotSpatial.Data.FeatureType, DotSpatialMap As DotSpatial.Controls.Map)
        MyBase.New(LayerKey, CType(FeatureType, Geometrieart))
        _DotSpatialMap = DotSpatialMap
        If LayerKey.Trim = "" Then Exit Sub

        Dim oSet As New DotSpatial.Data.FeatureSet(FeatureType)
        Select Case FeatureType
            Case DotSpatial.Data.FeatureType.Point, DotSpatial.Data.FeatureType.MultiPoint
                _MapLayer = New DotSpatial.Controls.MapPointLayer(oSet)
            Case DotSpatial.Data.FeatureType.Line
                _MapLayer = New DotSpatial.Controls.MapLineLayer(oSet)
            Case Else
                _MapLayer = New DotSpatial.Controls.MapPolygonLayer(oSet)
        End Select
        If _DotSpatialMap IsNot Nothing Then _DotSpatialMap.Layers.Add(_MapLayer)
    End Sub

    Public ReadOnly Property DotSpatialMap As DotSpatial.Controls.Map
        Get
            Return _DotSpatialMap
        End Get
    End Property

    Public ReadOnly Property MapLayer As DotSpatial.Symbology.FeatureLayer
        Get
            Return _MapLayer
        End Get
    End Property

End Class
