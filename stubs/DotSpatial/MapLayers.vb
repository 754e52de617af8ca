' Stand-in for DotSpatial (the map control, its layers, groups and feature selection), written from this repository's callers.
' A plain renderer: it keeps what the code sets, raises the events the code handles and draws features with GDI+;
' selection by extent and geometry tests go through NetTopologySuite.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports NetTopologySuite.Geometries
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Controls

Namespace DotSpatial.Symbology

    ''' <summary>
    ''' Stands in for the DotSpatial map control and its layer classes: a Map holds a
    ''' MapLayerCollection, watches its layers' SelectionChanged and ItemChanged events, and
    ''' repaints them with GDI+ through MapArgs. FeatureLayer keeps its features' selection in a
    ''' Selection object and uses NetTopologySuite geometry tests to select by envelope. When the
    ''' layer list changes, the map gives each layer its MapFrame, takes its first projection from
    ''' the layers and sets its first view window. Drawing goes back to front, first the plain pass
    ''' and then the selected pass.
    ''' </summary>
    Public Interface IRenderable
        ReadOnly Property Extent As Extent
    End Interface

    Public Interface ILayerEvents
        Event LayerSelected As EventHandler(Of LayerSelectedEventArgs)
    End Interface

    Public Interface IFeatureLayer
        Inherits IMapLayer
        Property FeatureSet As IFeatureSet
        ReadOnly Property Selection As ISelection
    End Interface

    ''' <summary>A map layer with the legend, visibility and selection bookkeeping every layer shares.</summary>
    Public MustInherit Class Layer
        Inherits LegendItem
        Implements IMapLayer, IRenderable

        Private _parent As ILegendItem
        Private _IsVisible As Boolean = True

        Public Event ItemChanged As EventHandler Implements ILegendItem.ItemChanged
        Public Event RemoveItem As EventHandler Implements ILegendItem.RemoveItem
        Public Event EnvelopeChanged As EventHandler(Of EnvelopeArgs) Implements ILegendItem.EnvelopeChanged
        Public Event VisibleChanged As EventHandler Implements ILegendItem.VisibleChanged
        Public Event ShowProperties As HandledEventHandler Implements ILegendItem.ShowProperties
        Public Event Invalidated As EventHandler Implements IDrawnItem.Invalidated
        Public Event SelectionChanged As EventHandler Implements ISelectable.SelectionChanged
        Public Event ZoomToLayer As EventHandler(Of EnvelopeArgs) Implements ILayer.ZoomToLayer
        Public Event LayerSelected As EventHandler(Of LayerSelectedEventArgs) Implements ILayer.LayerSelected
        Public Event FinishedLoading As EventHandler Implements ILayer.FinishedLoading

        Private Property ILegendItem_Checked As Boolean Implements ISymbologyElement.Checked
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property
        Public Property ContextMenuItems As New List(Of SymbologyMenuItem) Implements ISymbologyElement.ContextMenuItems
        Private Property ILegendItem_LegendText As String Implements ILegendItem.LegendText
            Get
                Return LegendText
            End Get
            Set(value As String)
                LegendText = value
            End Set
        End Property
        Public Property LegendTextReadOnly As Boolean Implements ILegendItem.LegendTextReadOnly
        Public Property LegendItemVisible As Boolean = True Implements ILegendItem.LegendItemVisible
        Public Property IsExpanded As Boolean = True Implements ILegendItem.IsExpanded
        Public Property ProgressHandler As IProgressHandler Implements ISpatialData.ProgressHandler
        Public Overridable Property DataSet As IDataSet Implements ISpatialData.DataSet
        Public Overridable Property Projection As ProjectionInfo Implements ISpatialData.Projection
        Public Property Key As String = Guid.NewGuid().ToString() Implements ILayer.Key
        Public Property MapFrame As IFrame Implements ILayer.MapFrame
        Public Property DynamicVisibilityMode As DynamicVisibilityMode Implements ILayer.DynamicVisibilityMode
        Public Property UseDynamicVisibility As Boolean Implements ILayer.UseDynamicVisibility
        Public Property SelectionEnabled As Boolean = True Implements ILayer.SelectionEnabled
        Public Property DynamicVisibilityWidth As Double Implements ILayer.DynamicVisibilityWidth
        Public ReadOnly Property IsDisposeLocked As Boolean Implements ISpatialData.IsDisposeLocked

        Public Property IsVisible As Boolean Implements ILegendItem.IsVisible
            Get
                Return _IsVisible
            End Get
            Set(value As Boolean)
                If value = _IsVisible Then Return
                _IsVisible = value
                RaiseEvent VisibleChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private _IsSelected As Boolean
        Public Property IsSelected As Boolean Implements ILegendItem.IsSelected
            Get
                Return _IsSelected
            End Get
            Set(value As Boolean)
                If value = _IsSelected Then Return
                _IsSelected = value
                RaiseEvent LayerSelected(Me, New LayerSelectedEventArgs(Me, value))
            End Set
        End Property

        Public Overridable ReadOnly Property LegendType As LegendType Implements ILegendItem.LegendType
            Get
                Return LegendType.Layer
            End Get
        End Property

        Public Overridable ReadOnly Property LegendItems As IEnumerable(Of ILegendItem) Implements ILegendItem.LegendItems
            Get
                Return New List(Of ILegendItem)
            End Get
        End Property

        Public MustOverride ReadOnly Property Extent As Extent Implements ILayer.Extent, IRenderable.Extent

        Public ReadOnly Property InvalidRegion As Extent Implements IDrawnItem.InvalidRegion
            Get
                Return Extent
            End Get
        End Property

        Public ReadOnly Property CanReproject As Boolean Implements ISpatialData.CanReproject
            Get
                Return DataSet IsNot Nothing AndAlso Projection IsNot Nothing
            End Get
        End Property

        Public Property ProjectionString As String Implements ISpatialData.ProjectionString
            Get
                Return If(Projection Is Nothing, "", Projection.ToProj4String())
            End Get
            Set(value As String)
                Projection = If(String.IsNullOrWhiteSpace(value), Nothing, ProjectionInfo.FromProj4String(value))
            End Set
        End Property

        Public ReadOnly Property IsInitialized As Boolean Implements ILayer.IsInitialized
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property LegendSymbolMode As SymbolMode Implements ILayer.LegendSymbolMode
            Get
                Return SymbolMode.Checkbox
            End Get
        End Property

        Public Function GetParentItem() As ILegendItem Implements ILegendItem.GetParentItem
            Return _parent
        End Function

        Public Sub SetParentItem(value As ILegendItem) Implements ILegendItem.SetParentItem
            _parent = value
        End Sub

        Public Overridable Function CanReceiveItem(item As ILegendItem) As Boolean Implements ILegendItem.CanReceiveItem
            Return False
        End Function

        Public Sub LegendSymbolPainted(g As Graphics, box As Rectangle) Implements ILegendItem.LegendSymbolPainted
            g.DrawRectangle(Pens.Gray, box)
        End Sub

        Public Function GetLegendSymbolSize() As Size Implements ILegendItem.GetLegendSymbolSize
            Return New Size(16, 16)
        End Function

        Public Sub PrintLegendItem(g As Graphics, font As Font, fontColor As Color, maxExtent As SizeF) Implements IPrintLegendItem.PrintLegendItem
            Using b As New SolidBrush(fontColor)
                g.DrawString(LegendText, font, b, New RectangleF(New PointF(), maxExtent))
            End Using
        End Sub

        Public Sub Invalidate() Implements IDrawnItem.Invalidate
            RaiseEvent Invalidated(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' The region is ignored and the whole layer is invalidated, unlike DotSpatial, where only
        ''' the given region is marked for redrawing.
        ''' </summary>
        Public Sub Invalidate(region As Extent) Implements ISpatialData.Invalidate
            Invalidate()
        End Sub

        Protected Sub OnSelectionChanged()
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

        Protected Sub OnItemChanged()
            RaiseEvent ItemChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' LockDispose and UnlockDispose do nothing in this stub and IsDisposeLocked stays False,
        ''' unlike DotSpatial, which counts the locks and does not dispose a layer while it is
        ''' locked.
        ''' </summary>
        Public Sub LockDispose() Implements ISpatialData.LockDispose
        End Sub

        Public Sub UnlockDispose() Implements ISpatialData.UnlockDispose
        End Sub

        ''' <summary>
        ''' Only the Projection property is replaced here. DotSpatial's layer also reprojects its
        ''' data set, which this stub does only in the FeatureLayer override.
        ''' </summary>
        Public Overridable Sub Reproject(targetProjection As ProjectionInfo) Implements ISpatialData.Reproject
            Projection = targetProjection
        End Sub

        Public Overridable Function ClearSelection(ByRef affectedArea As Envelope, force As Boolean) As Boolean Implements ISelectable.ClearSelection
            affectedArea = Nothing
            Return False
        End Function

        Public Overridable Function InvertSelection(tolerant As Envelope, strict As Envelope, mode As SelectionMode, ByRef affectedArea As Envelope) As Boolean Implements ISelectable.InvertSelection
            affectedArea = Nothing
            Return False
        End Function

        Public Overridable Function [Select](tolerant As Envelope, strict As Envelope, mode As SelectionMode, ByRef affectedArea As Envelope, clear As ClearStates) As Boolean Implements ISelectable.Select
            affectedArea = Nothing
            Return False
        End Function

        Public Overridable Function UnSelect(tolerant As Envelope, strict As Envelope, mode As SelectionMode, ByRef affectedArea As Envelope) As Boolean Implements ISelectable.UnSelect
            affectedArea = Nothing
            Return False
        End Function

        Public Sub Randomize(generator As Random) Implements IRandomizable.Randomize
        End Sub

        Public Function Matches(Other As IMatchable, ByRef MismatchedProperties As List(Of String)) As Boolean Implements IMatchable.Matches
            MismatchedProperties = New List(Of String)
            If Not Object.Equals(GetType(Layer), Other?.GetType()) AndAlso Other?.GetType() IsNot Me.GetType() Then MismatchedProperties.Add("Type")
            Return MismatchedProperties.Count = 0
        End Function

        Public Overridable Sub CopyProperties(Other As Object) Implements ICopyProperties.CopyProperties
            Dim l = TryCast(Other, Layer)
            If l Is Nothing Then Return
            LegendText = l.LegendText : IsVisible = l.IsVisible : Key = l.Key
        End Sub

        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

        Public Overridable Function VisibleAtExtent(geographicExtent As Extent) As Boolean Implements ILayer.VisibleAtExtent
            Return IsVisible AndAlso Extent IsNot Nothing AndAlso Not Extent.IsEmpty AndAlso Extent.Intersects(geographicExtent)
        End Function

        Public MustOverride Sub DrawRegions(args As MapArgs, regions As List(Of Extent), selected As Boolean) Implements IMapLayer.DrawRegions

        Public Overridable Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>The selected features of one layer, in the order they were selected.</summary>
    Public Class Selection
        Implements ISelection

        Private ReadOnly _Layer As FeatureLayer
        Private ReadOnly _Features As New List(Of IFeature)

        Friend Sub New(layer As FeatureLayer)
            _Layer = layer
        End Sub

        Public ReadOnly Property Count As Integer Implements ISelection.Count
            Get
                Return _Features.Count
            End Get
        End Property

        Public Function ToFeatureList() As List(Of IFeature) Implements ISelection.ToFeatureList
            Return New List(Of IFeature)(_Features)
        End Function

        Public Function Contains(f As IFeature) As Boolean
            Return _Features.Contains(f)
        End Function

        Friend Function Add(f As IFeature) As Boolean
            If f Is Nothing OrElse _Features.Contains(f) Then Return False
            _Features.Add(f)
            Return True
        End Function

        Friend Function Remove(f As IFeature) As Boolean
            Return _Features.Remove(f)
        End Function

        Public Sub Clear() Implements ISelection.Clear
            If _Features.Count = 0 Then Return
            _Features.Clear()
            _Layer.RaiseSelectionChanged()
        End Sub

        ''' <summary>Selects the unselected and unselects the selected features that meet the region.</summary>
        Public Function InvertSelection(region As Envelope, ByRef affectedArea As Envelope) As Boolean Implements ISelection.InvertSelection
            affectedArea = New Envelope()
            Dim changed As Boolean = False
            For Each f In _Layer.FeatureSet.Features
                If f.Geometry Is Nothing OrElse Not region.Intersects(f.Geometry.EnvelopeInternal) Then Continue For
                If Not _Features.Remove(f) Then _Features.Add(f)
                affectedArea.ExpandToInclude(f.Geometry.EnvelopeInternal)
                changed = True
            Next
            If changed Then _Layer.RaiseSelectionChanged()
            Return changed
        End Function
    End Class

    Public Class LabelLayer
        Public Property IsVisible As Boolean
        Public Property FieldName As String = ""
    End Class

    ''' <summary>A layer of features with a symbolizer for normal and one for selected drawing.</summary>
    Public Class FeatureLayer
        Inherits Layer
        Implements IFeatureLayer

        Private _FeatureSet As IFeatureSet
        Private ReadOnly _Selection As Selection

        Public Property Symbolizer As FeatureSymbolizer
        Public Property SelectionSymbolizer As FeatureSymbolizer
        Private _LabelLayer As New LabelLayer()
        Public Property Symbology As New FeatureScheme()
        Public Property EditMode As Boolean
        Public Property FeatureLayerActions As New FeatureLayerActions()

        ''' <summary>Sets the map window to the selected features (widened by a tenth).</summary>
        Public Sub ZoomToSelectedFeatures()
            Dim e As New Extent()
            For Each f In _Selection.ToFeatureList()
                If f.Geometry IsNot Nothing Then e.ExpandToInclude(New Extent(f.Geometry.EnvelopeInternal))
            Next
            If e.IsEmpty OrElse MapFrame Is Nothing Then Return
            Dim m = If(e.Width + e.Height > 0, Math.Max(e.Width, e.Height) / 10, If(Projection Is Nothing OrElse Projection.IsLatLon, 0.01, 1000))
            e.ExpandBy(If(e.Width > 0, e.Width / 10, m), If(e.Height > 0, e.Height / 10, m))
            MapFrame.ViewExtents = e
        End Sub

        Public Sub New(featureSet As IFeatureSet)
            _Selection = New Selection(Me)
            Me.FeatureSet = featureSet
        End Sub

        Public Property FeatureSet As IFeatureSet Implements IFeatureLayer.FeatureSet
            Get
                Return _FeatureSet
            End Get
            Set(value As IFeatureSet)
                _FeatureSet = value
                If value IsNot Nothing Then
                    Projection = value.Projection
                    If LegendText = "" Then LegendText = value.Name
                End If
            End Set
        End Property

        Public Overrides Property DataSet As IDataSet
            Get
                Return _FeatureSet
            End Get
            Set(value As IDataSet)
                FeatureSet = TryCast(value, IFeatureSet)
            End Set
        End Property

        Public ReadOnly Property Selection As ISelection Implements IFeatureLayer.Selection
            Get
                Return _Selection
            End Get
        End Property

        ''' <summary>A new label layer raises ItemChanged, so the map draws it.</summary>
        Public Property LabelLayer As LabelLayer
            Get
                Return _LabelLayer
            End Get
            Set(value As LabelLayer)
                _LabelLayer = value
                OnItemChanged()
            End Set
        End Property

        Public Property ShowLabels As Boolean
            Get
                Return LabelLayer.IsVisible
            End Get
            Set(value As Boolean)
                LabelLayer.IsVisible = value
            End Set
        End Property

        Public Overrides ReadOnly Property Extent As Extent
            Get
                If _FeatureSet Is Nothing Then Return New Extent()
                Return _FeatureSet.Extent
            End Get
        End Property

        Friend Sub RaiseSelectionChanged()
            OnSelectionChanged()
        End Sub

        Public Overloads Sub [Select](feature As IFeature)
            If _Selection.Add(feature) Then OnSelectionChanged()
        End Sub

        Public Overloads Sub [Select](indices As IEnumerable(Of Integer))
            Dim changed As Boolean = False
            For Each i In indices
                changed = _Selection.Add(_FeatureSet.Features(i)) Or changed
            Next
            If changed Then OnSelectionChanged()
        End Sub

        Public Overloads Sub UnSelect(feature As IFeature)
            If _Selection.Remove(feature) Then OnSelectionChanged()
        End Sub

        Public Overloads Sub UnSelect(indices As IEnumerable(Of Integer))
            Dim changed As Boolean = False
            For Each i In indices
                changed = _Selection.Remove(_FeatureSet.Features(i)) Or changed
            Next
            If changed Then OnSelectionChanged()
        End Sub

        Public Sub SelectAll()
            Dim changed As Boolean = False
            For Each f In _FeatureSet.Features
                changed = _Selection.Add(f) Or changed
            Next
            If changed Then OnSelectionChanged()
        End Sub

        Public Sub UnSelectAll()
            _Selection.Clear()
        End Sub

        ''' <summary>Selects the features whose geometry meets the strict envelope (Intersects) or lies in it (Contains).</summary>
        Public Overloads Overrides Function [Select](tolerant As Envelope, strict As Envelope, mode As SelectionMode, ByRef affectedArea As Envelope, clear As ClearStates) As Boolean
            affectedArea = New Envelope()
            If clear = ClearStates.True Then _Selection.Clear()
            Dim region As Geometry = New GeometryFactory().ToGeometry(If(strict, tolerant))
            Dim changed As Boolean = False
            For Each f In _FeatureSet.Features
                If f.Geometry Is Nothing Then Continue For
                Dim hit As Boolean
                Select Case mode
                    Case SelectionMode.Contains : hit = region.Contains(f.Geometry)
                    Case SelectionMode.Within : hit = f.Geometry.Within(region)
                    Case SelectionMode.IntersectsExtent : hit = region.EnvelopeInternal.Intersects(f.Geometry.EnvelopeInternal)
                    Case Else : hit = region.Intersects(f.Geometry)
                End Select
                If hit AndAlso _Selection.Add(f) Then
                    affectedArea.ExpandToInclude(f.Geometry.EnvelopeInternal)
                    changed = True
                End If
            Next
            If changed Then OnSelectionChanged()
            Return changed
        End Function

        ''' <summary>
        ''' The force argument and SelectionEnabled are ignored in this stub. In DotSpatial, force
        ''' clears the selection even when selection is disabled on the layer.
        ''' </summary>
        Public Overrides Function ClearSelection(ByRef affectedArea As Envelope, force As Boolean) As Boolean
            affectedArea = New Envelope()
            Dim had As Boolean = _Selection.Count > 0
            For Each f In _Selection.ToFeatureList()
                affectedArea.ExpandToInclude(f.Geometry.EnvelopeInternal)
            Next
            _Selection.Clear()
            Return had
        End Function

        Public Overrides Sub Reproject(targetProjection As ProjectionInfo)
            If _FeatureSet IsNot Nothing AndAlso _FeatureSet.Projection IsNot Nothing Then _FeatureSet.Reproject(targetProjection)
            MyBase.Reproject(targetProjection)
        End Sub

        ''' <summary>Draws the features (the selected ones in the selection symbolizer); a layer with categories draws the
        ''' features each category's filter expression selects in that category's symbolizer.</summary>
        Public Overrides Sub DrawRegions(args As MapArgs, regions As List(Of Extent), selected As Boolean)
            ' The regions argument is ignored and every feature is drawn, unlike DotSpatial, which
            ' draws only what falls in the given regions.
            If Not IsVisible OrElse _FeatureSet Is Nothing OrElse args.Device Is Nothing Then Return
            If Not selected AndAlso Symbology.Categories.Count > 0 Then
                For Each c In Symbology.Categories
                    Dim rows As New HashSet(Of DataRow)(_FeatureSet.DataTable.Select(c.FilterExpression))
                    DrawFeatures(args, c.Symbolizer.DrawColor, _FeatureSet.Features.Where(Function(f) rows.Contains(f.DataRow)))
                Next
            Else
                Dim sym = If(selected, If(SelectionSymbolizer, Symbolizer), Symbolizer)
                Dim line As Color = If(sym Is Nothing, Color.Black, sym.DrawColor)
                If selected Then line = If(SelectionSymbolizer Is Nothing, Color.Cyan, line)
                DrawFeatures(args, line, If(selected, _Selection.ToFeatureList(), _FeatureSet.Features.ToList()))
            End If
            ' A shown label layer writes each feature's value of its field at the feature (its centroid).
            If selected OrElse LabelLayer Is Nothing OrElse Not LabelLayer.IsVisible OrElse LabelLayer.FieldName = "" Then Return
            For Each f In _FeatureSet.Features.Where(Function(x) x.Geometry IsNot Nothing)
                args.Device.DrawString(Convert.ToString(f.DataRow(LabelLayer.FieldName)), SystemFonts.DefaultFont, Brushes.Black, args.ProjToPixel(f.Geometry.Centroid.Coordinate))
            Next
        End Sub

        Private Shared Sub DrawFeatures(args As MapArgs, line As Color, features As IEnumerable(Of IFeature))
            Using pen As New Pen(line, 1), brush As New SolidBrush(Color.FromArgb(96, line))
                For Each f In features
                    If f.Geometry IsNot Nothing Then DrawGeometry(args, f.Geometry, pen, brush)
                Next
            End Using
        End Sub

        Private Shared Sub DrawGeometry(args As MapArgs, g As Geometry, pen As Pen, brush As Brush)
            For i = 0 To g.NumGeometries - 1
                Dim part = g.GetGeometryN(i)
                Dim pts = part.Coordinates.Select(Function(c) args.ProjToPixel(c)).ToArray()
                If pts.Length = 0 Then Continue For
                If TypeOf part Is NetTopologySuite.Geometries.Point Then
                    args.Device.FillEllipse(brush, pts(0).X - 3, pts(0).Y - 3, 6, 6)
                ElseIf TypeOf part Is Polygon AndAlso pts.Length > 2 Then
                    args.Device.FillPolygon(brush, pts)
                    args.Device.DrawPolygon(pen, pts)
                ElseIf pts.Length > 1 Then
                    args.Device.DrawLines(pen, pts)
                End If
            Next
        End Sub
    End Class

End Namespace

Namespace DotSpatial.Controls

    Public Enum FunctionMode
        None
        Pan
        ZoomIn
        ZoomOut
        Info
        Label
        [Select]
        ZoomPan
    End Enum

    Public Enum ActionMode
        [On]
        Off
        Prompt
        PromptOnce
        Always
        Never
    End Enum

    Public Class MapPointLayer
        Inherits DotSpatial.Symbology.FeatureLayer
        Public Sub New(featureSet As IFeatureSet)
            MyBase.New(featureSet)
            Symbolizer = New DotSpatial.Symbology.PointSymbolizer() : SelectionSymbolizer = New DotSpatial.Symbology.PointSymbolizer(Color.Cyan, DotSpatial.Symbology.PointShape.Ellipse, 4)
        End Sub
        Public Sub New()
            MyBase.New(New FeatureSet(FeatureType.Point))
        End Sub
    End Class

    Public Class MapLineLayer
        Inherits DotSpatial.Symbology.FeatureLayer
        Public Sub New(featureSet As IFeatureSet)
            MyBase.New(featureSet)
            Symbolizer = New DotSpatial.Symbology.LineSymbolizer() : SelectionSymbolizer = New DotSpatial.Symbology.LineSymbolizer(Color.Cyan, 1)
        End Sub
        Public Sub New()
            MyBase.New(New FeatureSet(FeatureType.Line))
        End Sub
    End Class

    Public Class MapPolygonLayer
        Inherits DotSpatial.Symbology.FeatureLayer
        Public Sub New(featureSet As IFeatureSet)
            MyBase.New(featureSet)
            Symbolizer = New DotSpatial.Symbology.PolygonSymbolizer(Color.Transparent, Color.Black, 1) : SelectionSymbolizer = New DotSpatial.Symbology.PolygonSymbolizer(Color.Transparent, Color.Cyan, 1)
        End Sub
        Public Sub New()
            MyBase.New(New FeatureSet(FeatureType.Polygon))
        End Sub
    End Class

    ''' <summary>The layers of a map or group; keeps which one is selected.</summary>
    Public Class MapLayerCollection
        Inherits System.Collections.ObjectModel.Collection(Of IMapLayer)
        Implements DotSpatial.Symbology.ILayerEvents

        Public Event LayerSelected As EventHandler(Of DotSpatial.Symbology.LayerSelectedEventArgs) Implements DotSpatial.Symbology.ILayerEvents.LayerSelected
        Public Event LayersChanged As EventHandler

        Private _SelectedLayer As IMapLayer

        ''' <summary>Adds a layer for the feature set, of the kind its features need.</summary>
        Public Overloads Function Add(featureSet As IFeatureSet) As DotSpatial.Symbology.IFeatureLayer
            Dim l As DotSpatial.Symbology.FeatureLayer
            Select Case featureSet.FeatureType
                Case FeatureType.Line : l = New MapLineLayer(featureSet)
                Case FeatureType.Polygon : l = New MapPolygonLayer(featureSet)
                Case Else : l = New MapPointLayer(featureSet)
            End Select
            Add(l)
            Return l
        End Function

        Public Property SelectedLayer As IMapLayer
            Get
                Return _SelectedLayer
            End Get
            Set(value As IMapLayer)
                If value Is _SelectedLayer Then Return
                If _SelectedLayer IsNot Nothing Then _SelectedLayer.IsSelected = False
                _SelectedLayer = value
                If value IsNot Nothing Then value.IsSelected = True
                RaiseEvent LayerSelected(Me, New DotSpatial.Symbology.LayerSelectedEventArgs(value, value IsNot Nothing))
            End Set
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As IMapLayer)
            MyBase.InsertItem(index, item)
            RaiseEvent LayersChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            If Me(index) Is _SelectedLayer Then SelectedLayer = Nothing
            MyBase.RemoveItem(index)
            RaiseEvent LayersChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            SelectedLayer = Nothing
            MyBase.ClearItems()
            RaiseEvent LayersChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Interface IMapGroup
        Inherits IMapLayer
        ReadOnly Property Layers As MapLayerCollection
        Sub Add(layer As IMapLayer)
    End Interface

    ''' <summary>A named group of layers shown as one legend entry.</summary>
    Public Class MapGroup
        Inherits DotSpatial.Symbology.Layer
        Implements IMapGroup

        Public ReadOnly Property Layers As New MapLayerCollection() Implements IMapGroup.Layers

        Public Sub Add(layer As IMapLayer) Implements IMapGroup.Add
            Layers.Add(layer)
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(map As Map, name As String)
            LegendText = name
            map.Layers.Add(Me)
        End Sub

        Public Overrides ReadOnly Property LegendType As DotSpatial.Symbology.LegendType
            Get
                Return DotSpatial.Symbology.LegendType.Group
            End Get
        End Property

        Public Overrides ReadOnly Property Extent As Extent
            Get
                Dim e As New Extent()
                For Each l In Layers
                    e.ExpandToInclude(l.Extent)
                Next
                Return e
            End Get
        End Property

        Public Overrides Sub DrawRegions(args As MapArgs, regions As List(Of Extent), selected As Boolean)
            If Not IsVisible Then Return
            For Each l In Layers
                l.DrawRegions(args, regions, selected)
            Next
        End Sub
    End Class

    ''' <summary>What the map shows: the view window, the projection and the layers drawn on top.</summary>
    Public Class MapFrame
        Inherits DotSpatial.Symbology.Layer
        Implements DotSpatial.Symbology.IFrame

        Private ReadOnly _Map As Map
        Public ReadOnly Property DrawingLayers As New List(Of DotSpatial.Symbology.ILayer)
        Public Property SmoothingMode As Drawing2D.SmoothingMode Implements DotSpatial.Symbology.IFrame.SmoothingMode

        Friend Sub New(map As Map)
            _Map = map
        End Sub

        Public Property ViewExtents As Extent Implements DotSpatial.Symbology.IFrame.ViewExtents
            Get
                Return _Map.ViewExtents
            End Get
            Set(value As Extent)
                _Map.ViewExtents = value
            End Set
        End Property

        Public Overrides Property Projection As ProjectionInfo
            Get
                Return _Map.Projection
            End Get
            Set(value As ProjectionInfo)
                _Map.Projection = value
            End Set
        End Property

        Public Overrides ReadOnly Property Extent As Extent
            Get
                Return _Map.GetMaxExtent()
            End Get
        End Property

        ''' <summary>
        ''' Draws nothing in this stub. In DotSpatial, the map frame is the group that holds the
        ''' map's layers and draws them.
        ''' </summary>
        Public Overrides Sub DrawRegions(args As MapArgs, regions As List(Of Extent), selected As Boolean)
        End Sub
    End Class

    ''' <summary>The map control: keeps layers, view window and projection; draws the layers plainly.</summary>
    Public Class Map
        Inherits UserControl

        Private _ViewExtents As New Extent(-180, -90, 180, 90), _ExtentsInitialized As Boolean
        Private _Projection As ProjectionInfo
        Private _FunctionMode As FunctionMode = FunctionMode.None

        Public Event ViewExtentsChanged As EventHandler(Of ExtentArgs)
        Public Event ProjectionChanged As EventHandler
        Public Event SelectionChanged As EventHandler
        Public Event FunctionModeChanged As EventHandler
        Public Event LayerAdded As EventHandler

        ''' <summary>
        ''' This list is kept apart from the MapFrame. In DotSpatial, Map.Layers is the frame's own
        ''' layer collection.
        ''' </summary>
        Public ReadOnly Property Layers As New MapLayerCollection()
        Public ReadOnly Property MapFrame As MapFrame
        Public Property Legend As Object
        Public Property ProgressHandler As IProgressHandler
        Public Property ProjectionModeDefine As ActionMode
        Public Property ProjectionModeReproject As ActionMode
        Public Property CollisionDetection As Boolean
        Public Property ExtendBuffer As Boolean
        Public Property IsBusy As Boolean
        Public Property IsZoomedToMaxExtent As Boolean
        Public Property RedrawLayersWhileResizing As Boolean
        Public Property SelectionEnabled As Boolean = True
        Public Property ZoomOutFartherThanMaxExtent As Boolean

        Public Sub New()
            MapFrame = New MapFrame(Me)
            DoubleBuffered = True
            AddHandler Layers.LayersChanged, AddressOf Layers_Changed
        End Sub

        Private Sub Layers_Changed(sender As Object, e As EventArgs)
            For Each l In Layers
                RemoveHandler l.SelectionChanged, AddressOf Layer_SelectionChanged
                AddHandler l.SelectionChanged, AddressOf Layer_SelectionChanged
                RemoveHandler l.ItemChanged, AddressOf Layer_ItemChanged
                AddHandler l.ItemChanged, AddressOf Layer_ItemChanged
                l.MapFrame = MapFrame
                If _Projection Is Nothing AndAlso l.Projection IsNot Nothing Then _Projection = l.Projection
            Next
            If Not _ExtentsInitialized AndAlso Layers.Count > 0 Then ViewExtents = GetMaxExtent()
            RaiseEvent LayerAdded(Me, EventArgs.Empty)
            Invalidate()
        End Sub

        Private Sub Layer_SelectionChanged(sender As Object, e As EventArgs)
            RaiseEvent SelectionChanged(sender, e)
        End Sub

        Private Sub Layer_ItemChanged(sender As Object, e As EventArgs)
            Invalidate()
        End Sub

        Public Property FunctionMode As FunctionMode
            Get
                Return _FunctionMode
            End Get
            Set(value As FunctionMode)
                If value = _FunctionMode Then Return
                _FunctionMode = value
                RaiseEvent FunctionModeChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Projection As ProjectionInfo
            Get
                Return _Projection
            End Get
            Set(value As ProjectionInfo)
                _Projection = value
                RaiseEvent ProjectionChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The geographic window; widened so that both axes keep one scale on the control.</summary>
        Public Property ViewExtents As Extent
            Get
                Return _ViewExtents
            End Get
            Set(value As Extent)
                If value Is Nothing OrElse value.IsEmpty Then Return
                Dim e = OneScale(value)
                _ViewExtents = e : _ExtentsInitialized = True
                RaiseEvent ViewExtentsChanged(Me, New ExtentArgs(e))
                Invalidate()
            End Set
        End Property

        ''' <summary>The extent widened so that both axes keep one scale on the control.</summary>
        Private Function OneScale(value As Extent) As Extent
            Dim e = value.Clone()
            If Width > 0 AndAlso Height > 0 AndAlso e.Width > 0 AndAlso e.Height > 0 Then
                Dim sx = e.Width / Width, sy = e.Height / Height, s = Math.Max(sx, sy)
                Dim c = e.Center
                e = New Extent(c.X - s * Width / 2, c.Y - s * Height / 2, c.X + s * Width / 2, c.Y + s * Height / 2)
            End If
            Return e
        End Function

        ''' <summary>The view (until one is set, the world) keeps one scale on both axes at the map's new size.</summary>
        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            _ViewExtents = OneScale(If(_ExtentsInitialized, _ViewExtents, New Extent(-180, -90, 180, 90)))
        End Sub

        Public ReadOnly Property Extent As Extent
            Get
                Return GetMaxExtent()
            End Get
        End Property

        Public Function GetAllLayers() As List(Of DotSpatial.Symbology.ILayer)
            Dim result As New List(Of DotSpatial.Symbology.ILayer)
            Collect(Layers, result, False)
            Return result
        End Function

        Public Function GetAllGroups() As List(Of IMapGroup)
            Dim all As New List(Of DotSpatial.Symbology.ILayer)
            Collect(Layers, all, True)
            Return all.OfType(Of IMapGroup)().ToList()
        End Function

        Private Shared Sub Collect(items As MapLayerCollection, result As List(Of DotSpatial.Symbology.ILayer), groups As Boolean)
            For Each l In items
                Dim g = TryCast(l, IMapGroup)
                If g Is Nothing Then
                    If Not groups Then result.Add(l)
                Else
                    If groups Then result.Add(g)
                    Collect(g.Layers, result, groups)
                End If
            Next
        End Sub

        Public Function GetMaxExtent(Optional includeBuffer As Boolean = False) As Extent
            Dim e As New Extent()
            For Each l In GetAllLayers()
                If l.Extent IsNot Nothing Then e.ExpandToInclude(l.Extent)
            Next
            If includeBuffer AndAlso Not e.IsEmpty Then e.ExpandBy(e.Width / 10, e.Height / 10)
            Return e
        End Function

        Private Function Args(g As Graphics) As MapArgs
            Return New MapArgs(New Rectangle(0, 0, Math.Max(Width, 1), Math.Max(Height, 1)), _ViewExtents, g)
        End Function

        Public Function ProjToPixel(location As Coordinate) As System.Drawing.Point
            Return Args(Nothing).ProjToPixel(location)
        End Function

        Public Function PixelToProj(position As System.Drawing.Point) As Coordinate
            Dim a = Args(Nothing)
            If a.Dx = 0 OrElse a.Dy = 0 Then Return New Coordinate(_ViewExtents.MinX, _ViewExtents.MaxY)
            Return New Coordinate(_ViewExtents.MinX + position.X / a.Dx, _ViewExtents.MaxY - position.Y / a.Dy)
        End Function

        Public Function PixelToProj(rect As Rectangle) As Extent
            Dim tl = PixelToProj(rect.Location), br = PixelToProj(New System.Drawing.Point(rect.Right, rect.Bottom))
            Return New Extent(tl.X, br.Y, br.X, tl.Y)
        End Function

        Private Sub ZoomBy(factor As Double)
            If _ViewExtents.IsEmpty Then Return
            Dim c = _ViewExtents.Center, w = _ViewExtents.Width * factor / 2, h = _ViewExtents.Height * factor / 2
            ViewExtents = New Extent(c.X - w, c.Y - h, c.X + w, c.Y + h)
        End Sub

        Public Sub ZoomIn()
            ZoomBy(0.5)
        End Sub

        Public Sub ZoomOut()
            ZoomBy(2)
        End Sub

        Public Sub ZoomToMaxExtent()
            ViewExtents = GetMaxExtent(True)
            IsZoomedToMaxExtent = True
        End Sub

        Public Sub RefreshMap()
            Invalidate()
        End Sub

        Public Sub RefreshMap(clipRectangle As Rectangle)
            If clipRectangle.IsEmpty Then Invalidate() Else Invalidate(clipRectangle)
        End Sub

        Public Function SnapShot() As Bitmap
            Dim bmp As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
            Using g = Graphics.FromImage(bmp)
                g.Clear(BackColor)
                DrawLayers(g)
            End Using
            Return bmp
        End Function

        Private Sub DrawLayers(g As Graphics)
            If _ViewExtents.IsEmpty Then Return
            Dim a = Args(g), regions As New List(Of Extent) From {_ViewExtents}
            For Each sel In New Boolean() {False, True}
                For i = Layers.Count - 1 To 0 Step -1
                    Try
                        If Layers(i).IsVisible Then Layers(i).DrawRegions(a, regions, sel)
                    Catch
                    End Try
                Next
            Next
            For Each l In MapFrame.DrawingLayers.OfType(Of IMapLayer)()
                l.DrawRegions(a, regions, False)
            Next
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            DrawLayers(e.Graphics)
        End Sub

        Private _PanPoint As System.Drawing.Point

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _PanPoint = e.Location
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>Pan mode: a drag with the left button moves the view with the mouse.</summary>
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If _FunctionMode = FunctionMode.Pan AndAlso e.Button = MouseButtons.Left AndAlso e.Location <> _PanPoint Then
                Dim a = PixelToProj(_PanPoint), b = PixelToProj(e.Location)
                _PanPoint = e.Location
                ViewExtents = New Extent(_ViewExtents.MinX + a.X - b.X, _ViewExtents.MinY + a.Y - b.Y, _ViewExtents.MaxX + a.X - b.X, _ViewExtents.MaxY + a.Y - b.Y)
            End If
            MyBase.OnMouseMove(e)
        End Sub
    End Class

    Public Class ExtentArgs
        Inherits EventArgs
        Public ReadOnly Property Extent As Extent
        Public Sub New(extent As Extent)
            Me.Extent = extent
        End Sub
    End Class

End Namespace
