' Stand-in for DotSpatial.Controls (legend, docking, status strip, application manager and project files),
' written from this repository's callers. Project files keep each layer's type and its [Serialize] properties
' (feature layers their shapefile, symbolizers, categories and label layer), so a saved map opens again with the
' same layers, looks, view and projection.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Symbology

Namespace DotSpatial.Symbology

    Public Class SimplePattern
        Inherits Pattern
        Public Property FillColor As Color
        Public Property Opacity As Single = 1
        Public Sub SetFillColor(color As Color)
            FillColor = color
        End Sub
    End Class

    ''' <summary>The categories a layer is drawn by (copied whole from layer to layer).</summary>
    Public Class FeatureScheme
        Inherits FeatureSymbolizer
        Public ReadOnly Property Categories As New List(Of FeatureCategory)
        Public Sub AddCategory(category As FeatureCategory)
            Categories.Add(category)
        End Sub
        Public Sub ClearCategories()
            Categories.Clear()
        End Sub
        Public Overrides ReadOnly Property DrawColor As Color
            Get
                Return Color.Black
            End Get
        End Property
    End Class

    ''' <summary>The features its filter expression selects (e.g. [NAME] = 'A'), drawn in its symbolizer.</summary>
    Public Class FeatureCategory
        Public Property FilterExpression As String
        Public Property Symbolizer As FeatureSymbolizer
    End Class

    Public Class PointCategory
        Inherits FeatureCategory
        Public Sub New(symbolizer As PointSymbolizer)
            Me.Symbolizer = symbolizer
        End Sub
    End Class

    Public Class LineCategory
        Inherits FeatureCategory
        Public Sub New(symbolizer As LineSymbolizer)
            Me.Symbolizer = symbolizer
        End Sub
    End Class

    Public Class PolygonCategory
        Inherits FeatureCategory
        Public Sub New(symbolizer As PolygonSymbolizer)
            Me.Symbolizer = symbolizer
        End Sub
    End Class

    ''' <summary>Shows a layer's attribute table in a window.</summary>
    Public Class FeatureLayerActions
        ''' <summary>
        ''' The attribute table appears as a read-only grid in a plain, non-modal form, while
        ''' DotSpatial's attribute dialog also lets the user edit and select rows.
        ''' </summary>
        Public Sub ShowAttributes(layer As IFeatureLayer)
            Dim f As New Form With {.Text = layer.LegendText, .Width = 640, .Height = 400}
            f.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .DataSource = layer.FeatureSet.DataTable, .ReadOnly = True})
            f.Show()
        End Sub
    End Class

    Public Class LegendItem
        Public Property LegendText As String = ""
        Public Property Checked As Boolean = True
    End Class

End Namespace

Namespace DotSpatial.Controls

    Public Class ItemMouseEventArgs
        Inherits MouseEventArgs
        Public ReadOnly Property ItemBox As Object
        Public Sub New(e As MouseEventArgs, itemBox As Object)
            MyBase.New(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            Me.ItemBox = itemBox
        End Sub
    End Class

    ''' <summary>The legend: lists the map's layers with a check box each; unchecking hides the layer.</summary>
    Public Class Legend
        Inherits CheckedListBox

        Private _Map As Map
        Public Event CheckBoxMouseUp As EventHandler(Of ItemMouseEventArgs)

        ''' <summary>
        ''' These settings are only stored, and nothing in this class reads them, whereas in
        ''' DotSpatial they shape the legend's layout, scrolling and selection.
        ''' </summary>
        Public Property ControlRectangle As Rectangle
        Public Property DocumentRectangle As Rectangle
        Public Property HorizontalScrollEnabled As Boolean
        Public Property VerticalScrollEnabled As Boolean
        Public Property Indentation As Integer
        Public Property IsInitialized As Boolean
        Public Property ProgressHandler As IProgressHandler
        Public Property ResetOnResize As Boolean
        Public Property SelectionFontColor As Color
        Public Property SelectionHighlight As Color
        Public Property UseLegendForSelection As Boolean

        Public Sub New()
            CheckOnClick = True
        End Sub

        Friend Sub Attach(map As Map)
            If _Map IsNot Nothing Then RemoveHandler _Map.Layers.LayersChanged, AddressOf RefreshItems
            _Map = map
            If map IsNot Nothing Then AddHandler map.Layers.LayersChanged, AddressOf RefreshItems
            RefreshItems(Nothing, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' This rebuilds one checked row per top-level layer. Group children and categories get no
        ''' rows here, while DotSpatial's legend draws them as an expandable tree.
        ''' </summary>
        Private Sub RefreshItems(sender As Object, e As EventArgs)
            _NameClicked = False
            Items.Clear()
            If _Map Is Nothing Then Return
            For Each l In _Map.Layers
                Items.Add(l.LegendText, l.IsVisible)
            Next
            Invalidate()
        End Sub

        ' A click on a layer's name only chooses the layer; its check box shows or hides it.
        Private _NameClicked As Boolean
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _NameClicked = e.X > ItemHeight
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnItemCheck(ice As ItemCheckEventArgs)
            If _NameClicked Then ice.NewValue = ice.CurrentValue : _NameClicked = False
            MyBase.OnItemCheck(ice)
            If _Map IsNot Nothing AndAlso ice.Index < _Map.Layers.Count Then _Map.Layers(ice.Index).IsVisible = (ice.NewValue = CheckState.Checked)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If _Map IsNot Nothing AndAlso SelectedIndex >= 0 AndAlso SelectedIndex < _Map.Layers.Count Then _Map.Layers.SelectedLayer = _Map.Layers(SelectedIndex)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim i = IndexFromPoint(e.Location)
            If i >= 0 Then RaiseEvent CheckBoxMouseUp(Me, New ItemMouseEventArgs(e, Items(i)))
            ' A right click chooses the layer and opens its context menu items.
            If e.Button <> MouseButtons.Right OrElse i < 0 OrElse _Map Is Nothing OrElse i >= _Map.Layers.Count Then Return
            SelectedIndex = i
            Dim menu As New ContextMenuStrip()
            For Each m In If(_Map.Layers(i).ContextMenuItems, New List(Of SymbologyMenuItem))
                menu.Items.Add(m.Name, m.Image, m.ClickHandler)
            Next
            If menu.Items.Count > 0 Then menu.Show(Me, e.Location)
        End Sub
    End Class

    ''' <summary>A status strip that shows progress messages.</summary>
    Public Class SpatialStatusStrip
        Inherits StatusStrip
        Implements IProgressHandler

        Public Property ProgressBar As ToolStripProgressBar
        Public Property ProgressLabel As ToolStripStatusLabel

        Public Sub Progress(key As String, percent As Integer, message As String) Implements IProgressHandler.Progress
            If ProgressBar IsNot Nothing Then ProgressBar.Value = Math.Max(ProgressBar.Minimum, Math.Min(ProgressBar.Maximum, percent))
            If ProgressLabel IsNot Nothing Then ProgressLabel.Text = message
        End Sub
    End Class

    Public Class SpatialDockManager
        Inherits SplitContainer
        Public Property TabControl1 As TabControl
        Public Property TabControl2 As TabControl
    End Class

    Public Class SpatialToolStripPanel
        Inherits ToolStripPanel
    End Class

    Public Class SpatialToolStrip
        Inherits ToolStrip
        Public Sub New()
            MyBase.New(New ToolStripItem() {})
        End Sub
        Public Property ApplicationManager As AppManager
        Public Property Map As Map
    End Class

    Public Class SpatialHeaderControl
        Inherits Component
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Property ApplicationManager As AppManager
        Public Property MenuStrip As MenuStrip
        Public Property ToolbarsContainer As ToolStripPanel
    End Class

    Public Class ToolManager
        Inherits UserControl
        Public Property App As AppManager
        Public Property Legend As Legend
    End Class

    Public Class LayoutForm
        Inherits Form
        Public Property MapControl As Map
    End Class

    ''' <summary>Ties map, legend and the other parts together; holds the extension container.</summary>
    Public Class AppManager
        Inherits Component

        Private _Map As Map
        Private _Legend As Legend

        ''' <summary>
        ''' The folder list is only kept here, because LoadExtensions does nothing with it.
        ''' DotSpatial searches these folders for extension assemblies.
        ''' </summary>
        Public Property Directories As New List(Of String)
        Public Property DockManager As SpatialDockManager
        Public Property HeaderControl As SpatialHeaderControl
        Public Property ProgressHandler As IProgressHandler
        Public ReadOnly Property CompositionContainer As New System.ComponentModel.Composition.Hosting.CompositionContainer()
        Public ReadOnly Property SerializationManager As SerializationManager

        Public Sub New()
            SerializationManager = New SerializationManager(Me)
        End Sub

        Public Property Map As Map
            Get
                Return _Map
            End Get
            Set(value As Map)
                _Map = value
                If _Legend IsNot Nothing Then _Legend.Attach(value)
            End Set
        End Property

        Public Property Legend As Legend
            Get
                Return _Legend
            End Get
            Set(value As Legend)
                _Legend = value
                If value IsNot Nothing Then value.Attach(_Map)
            End Set
        End Property

        ''' <summary>No extension assemblies are installed here; the container stays as it is.</summary>
        Public Sub LoadExtensions()
        End Sub
    End Class

    ''' <summary>Saves and opens map projects (.dspx): projection, view window and layers.</summary>
    Public Class SerializationManager

        Private ReadOnly _App As AppManager

        Friend Sub New(app As AppManager)
            _App = app
        End Sub

        Public Property CurrentProjectFile As String = ""

        Public Sub SaveProject(fileName As String)
            Dim map = _App.Map
            Dim root As New XElement("DotSpatialProject")
            root.Add(Member("ProjectionEsriString", If(map.Projection Is Nothing, "", map.Projection.ToEsriString())))
            Dim v = map.ViewExtents
            If Not v.IsEmpty Then root.Add(Member("ViewExtents", String.Join(";", {v.MinX, v.MinY, v.MaxX, v.MaxY}.Select(Function(d) d.ToString("R", Globalization.CultureInfo.InvariantCulture)))))
            For Each l In map.Layers
                root.Add(LayerElement(l))
            Next
            Using w As New IO.StreamWriter(fileName, False, System.Text.Encoding.Unicode)
                Call New XDocument(New XDeclaration("1.0", "utf-16", Nothing), root).Save(w)
            End Using
            CurrentProjectFile = fileName
        End Sub

        Public Sub OpenProject(fileName As String)
            Dim root = XDocument.Load(fileName).Root
            Dim map = _App.Map
            map.Layers.Clear()
            For Each e In root.Elements("Layer")
                Dim l = ReadLayer(e)
                If l IsNot Nothing Then map.Layers.Add(l)
            Next
            Dim prj = root.Elements("member").FirstOrDefault(Function(m) CStr(m.Attribute("name")) = "ProjectionEsriString")
            If prj IsNot Nothing AndAlso CStr(prj.Attribute("value")) <> "" Then map.Projection = ProjectionInfo.FromEsriString(CStr(prj.Attribute("value")))
            Dim ve = root.Elements("member").FirstOrDefault(Function(m) CStr(m.Attribute("name")) = "ViewExtents")
            If ve IsNot Nothing Then
                Dim d = CStr(ve.Attribute("value")).Split(";"c).Select(Function(s) Double.Parse(s, Globalization.CultureInfo.InvariantCulture)).ToArray()
                map.ViewExtents = New Extent(d(0), d(1), d(2), d(3))
            End If
            CurrentProjectFile = fileName
        End Sub

        Private Shared Function Member(name As String, value As String) As XElement
            Return New XElement("member", New XAttribute("name", name), New XAttribute("value", value))
        End Function

        Friend Shared Function LayerElement(l As IMapLayer) As XElement
            Dim e As New XElement("Layer", New XAttribute("type", l.GetType().AssemblyQualifiedName),
                                  New XAttribute("legendText", If(l.LegendText, "")), New XAttribute("key", If(l.Key, "")), New XAttribute("visible", l.IsVisible))
            Dim fl = TryCast(l, FeatureLayer)
            If fl IsNot Nothing AndAlso fl.FeatureSet IsNot Nothing Then e.Add(New XAttribute("file", If(fl.FeatureSet.Filename, "")))
            If fl IsNot Nothing Then
                For Each n In {"Symbolizer", "SelectionSymbolizer", "Symbology", "LabelLayer"}
                    Dim v = GetType(FeatureLayer).GetProperty(n).GetValue(fl)
                    If v IsNot Nothing Then e.Add(ObjectElement(n, v))
                Next
            End If
            Dim g = TryCast(l, IMapGroup)
            If g IsNot Nothing Then
                For Each c In g.Layers
                    e.Add(LayerElement(c))
                Next
            End If
            For Each p In l.GetType().GetProperties()
                Dim a = p.GetCustomAttributes(GetType(DotSpatial.Serialization.SerializeAttribute), True).Cast(Of DotSpatial.Serialization.SerializeAttribute)().FirstOrDefault()
                If a Is Nothing OrElse Not p.CanRead OrElse Not p.CanWrite Then Continue For
                Dim conv = TypeDescriptor.GetConverter(p.PropertyType)
                If Not conv.CanConvertTo(GetType(String)) OrElse Not conv.CanConvertFrom(GetType(String)) Then Continue For
                Dim value = p.GetValue(l)
                If value IsNot Nothing Then e.Add(Member(a.Name, conv.ConvertToInvariantString(value)))
            Next
            Return e
        End Function

        ''' <summary>A member holding an object: its type and its settable properties (lists item by item), nested.</summary>
        Private Shared Function ObjectElement(name As String, o As Object) As XElement
            Dim e As New XElement("member", New XAttribute("name", name), New XAttribute("type", o.GetType().AssemblyQualifiedName))
            If TypeOf o Is IList Then
                For Each item In CType(o, IList)
                    e.Add(ObjectElement("item", item))
                Next
                Return e
            End If
            For Each p In o.GetType().GetProperties()
                Dim v = If(p.GetIndexParameters().Length = 0, p.GetValue(o), Nothing)
                If v Is Nothing OrElse Not (p.CanWrite OrElse TypeOf v Is IList) Then Continue For
                Dim conv = TypeDescriptor.GetConverter(p.PropertyType)
                e.Add(If(conv.CanConvertFrom(GetType(String)), Member(p.Name, conv.ConvertToInvariantString(v)), ObjectElement(p.Name, v)))
            Next
            Return e
        End Function

        Private Shared Function ReadObject(e As XElement, Optional o As Object = Nothing) As Object
            Dim t = Type.GetType(CStr(e.Attribute("type")), True)
            If o Is Nothing Then o = If(t.GetConstructor(Type.EmptyTypes) Is Nothing, Runtime.Serialization.FormatterServices.GetUninitializedObject(t), Activator.CreateInstance(t))
            Dim list = TryCast(o, IList)
            If list IsNot Nothing Then list.Clear()
            For Each m In e.Elements("member")
                If list IsNot Nothing Then list.Add(ReadObject(m)) : Continue For
                Dim p = t.GetProperty(CStr(m.Attribute("name")))
                If m.Attribute("type") Is Nothing Then
                    p.SetValue(o, TypeDescriptor.GetConverter(p.PropertyType).ConvertFromInvariantString(CStr(m.Attribute("value"))))
                ElseIf p.CanWrite Then
                    p.SetValue(o, ReadObject(m))
                Else
                    ReadObject(m, p.GetValue(o))
                End If
            Next
            Return o
        End Function

        Friend Shared Function ReadLayer(e As XElement) As IMapLayer
            Dim t = Type.GetType(CStr(e.Attribute("type")), False)
            If t Is Nothing Then Return Nothing
            Dim l As IMapLayer
            If GetType(FeatureLayer).IsAssignableFrom(t) Then
                Dim file = CStr(e.Attribute("file"))
                If String.IsNullOrEmpty(file) OrElse Not IO.File.Exists(file) Then Return Nothing
                l = CType(Activator.CreateInstance(t, FeatureSet.Open(file)), IMapLayer)
            Else
                l = CType(Activator.CreateInstance(t), IMapLayer)
            End If
            For Each p In t.GetProperties()
                Dim a = p.GetCustomAttributes(GetType(DotSpatial.Serialization.SerializeAttribute), True).Cast(Of DotSpatial.Serialization.SerializeAttribute)().FirstOrDefault()
                If a Is Nothing OrElse Not p.CanWrite Then Continue For
                Dim m = e.Elements("member").FirstOrDefault(Function(x) CStr(x.Attribute("name")) = a.Name)
                If m IsNot Nothing Then p.SetValue(l, TypeDescriptor.GetConverter(p.PropertyType).ConvertFromInvariantString(CStr(m.Attribute("value"))))
            Next
            For Each m In e.Elements("member").Where(Function(x) x.Attribute("type") IsNot Nothing)
                GetType(FeatureLayer).GetProperty(CStr(m.Attribute("name"))).SetValue(l, ReadObject(m))
            Next
            Dim g = TryCast(l, IMapGroup)
            If g IsNot Nothing Then
                For Each c In e.Elements("Layer")
                    Dim cl = ReadLayer(c)
                    If cl IsNot Nothing Then g.Layers.Add(cl)
                Next
            End If
            l.LegendText = CStr(e.Attribute("legendText"))
            l.Key = CStr(e.Attribute("key"))
            l.IsVisible = CBool(e.Attribute("visible"))
            Return l
        End Function
    End Class


End Namespace

Namespace DotSpatial.Serialization

    ''' <summary>Writes a layer (type, legend, [Serialize] properties, feature file, symbology and labels) as XML.</summary>
    Public Class XmlSerializer
        ''' <summary>
        ''' Only map layers are written here, and any other object gives an empty string, while
        ''' DotSpatial's serializer writes whole object graphs of any type.
        ''' </summary>
        Public Function Serialize(graph As Object) As String
            Dim l = TryCast(graph, DotSpatial.Controls.IMapLayer)
            If l Is Nothing Then Return ""
            Return DotSpatial.Controls.SerializationManager.LayerElement(l).ToString()
        End Function
    End Class

    ''' <summary>Reads a layer written by the XmlSerializer back into a layer.</summary>
    Public Class XmlDeserializer
        ''' <summary>
        ''' Only layer XML is read here, through ReadLayer, while DotSpatial's deserializer rebuilds
        ''' any object graph its serializer wrote.
        ''' </summary>
        Public Function Deserialize(Of T)(xml As String) As T
            Return CType(CObj(DotSpatial.Controls.SerializationManager.ReadLayer(XElement.Parse(xml))), T)
        End Function
    End Class

End Namespace
