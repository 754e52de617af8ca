' Shows a Web Map Service image as one layer in a DotSpatial map and legend. The WMSService_*
' properties fill a service object one value at a time, and so do the WMSService setter and
' deserialization. SetMap then checks that object and derives the layer's visibility, key,
' projection and legend icon. On each draw, DrawRegions asks the service for an image sized to the
' map's image rectangle and extents, then paints it at the origin. Most of the other interface
' members return fixed values or do nothing, because the layer has no features, selection,
' children or reprojection of its own.
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports DotSpatial.Data
Imports System.ComponentModel
Imports DotSpatial.Symbology
Imports DotSpatial.Serialization
Imports DotSpatial.Projections
Imports NORNERIO.Standard.RessourcenFiles

''' <summary>
''' Serializable; the Serialize attributes on the WMSService_* properties name the values the
''' DotSpatial serializer stores, so a saved layer is rebuilt by setting those properties again.
''' </summary>
<Serializable()> _
Public Class WMSLayer
    Implements IMapLayer

    ''' <summary>
    ''' Parent legend item; it is only written by SetParentItem and read by GetParentItem.
    ''' </summary>
    Private _parentItem As DotSpatial.Symbology.ILegendItem
    Private _IsExpanded As Boolean = True
    Private _IsSelected As Boolean = False
    ''' <summary>
    ''' Starts True, but every SetMap call overwrites it: False when the service is not valid, True
    ''' otherwise.
    ''' </summary>
    Private _LegendItemVisible As Boolean = True
    ''' <summary>
    ''' Like _LegendItemVisible, SetMap sets this field directly, so those changes raise no
    ''' VisibleChanged event.
    ''' </summary>
    Private _IsVisible As Boolean = True
    Private _DynamicVisibilityWidth As Double
    Private _DynamicVisibilityMode As DotSpatial.Symbology.DynamicVisibilityMode
    ''' <summary>
    ''' Stays Nothing until SetMap succeeds with a valid service; after that it holds whatever the
    ''' service's PROJ4 string parsed to.
    ''' </summary>
    Private _Projection As DotSpatial.Projections.ProjectionInfo = Nothing
    Private _MapFrame As DotSpatial.Symbology.IFrame
    ''' <summary>
    ''' Empty until SetMap builds it from the service's URL and layer name, and reset to empty when
    ''' the service is found not valid.
    ''' </summary>
    Private _Key As String = ""
    Private _ProgressHandler As DotSpatial.Data.IProgressHandler
    ''' <summary>
    ''' The single service object that holds all connection settings; every WMSService_* property
    ''' reads and writes through it.
    ''' </summary>
    Private _WMSService As clsWMSService = Nothing
    ''' <summary>
    ''' Legend icon loaded by SetMap and drawn by LegendSymbolPainted; while it is Nothing the
    ''' legend shows no symbol.
    ''' </summary>
    Private _SymbolImage As System.Drawing.Image = Nothing
    Private _ContextMenuItems As List(Of DotSpatial.Symbology.SymbologyMenuItem) = Nothing
    ''' <summary>
    ''' The image fetched on the last DrawRegions call, kept so Dispose can release it.
    ''' </summary>
    Private _GraphicsImage As System.Drawing.Image = Nothing
    ''' <summary>
    ''' Fires when changes to this group have occured.
    ''' </summary>
    Public Event ItemChanged As EventHandler Implements DotSpatial.Symbology.ILegendItem.ItemChanged

    ''' <summary>
    ''' Occurs when this layer should be removed from the legend.
    ''' </summary>
    Public Event RemoveItem As EventHandler Implements DotSpatial.Symbology.ILegendItem.RemoveItem

    ''' <summary>
    ''' Occurs when the envelope or region by region has changed
    ''' </summary>
    Public Event EnvelopeChanged As EventHandler(Of DotSpatial.Symbology.EnvelopeArgs) Implements DotSpatial.Symbology.ILegendItem.EnvelopeChanged

    ''' <summary>
    ''' This event occurs after all the regions specified here have completed erasing.
    ''' </summary>
    Public Event Invalidated As EventHandler Implements DotSpatial.Symbology.IDrawnItem.Invalidated

    ''' <summary>
    ''' Occurs whenever the visible property is altered, or selection has started
    ''' </summary>
    Public Event VisibleChanged As EventHandler Implements DotSpatial.Symbology.ILegendItem.VisibleChanged

    ''' <summary>
    ''' Occurs whenever the selection is changed on this layer.  It does not occur on child layers.
    ''' </summary>
    Public Event SelectionChanged As EventHandler Implements DotSpatial.Symbology.ISelectable.SelectionChanged

    ''' <summary>
    ''' Occurs when someone has indicated they want to see the properties
    ''' </summary>
    Public Event ShowProperties As HandledEventHandler Implements DotSpatial.Symbology.ILegendItem.ShowProperties

    ''' <summary>
    ''' Zooms to the extent of this layer's data
    ''' </summary>
    Public Event ZoomToLayer As EventHandler(Of DotSpatial.Symbology.EnvelopeArgs) Implements IMapLayer.ZoomToLayer

    Public Event LayerSelected As EventHandler(Of DotSpatial.Symbology.LayerSelectedEventArgs) Implements DotSpatial.Symbology.ILayer.LayerSelected

    ''' <summary>
    ''' Occurs on the finished loading.
    ''' </summary>
    Public Event FinishedLoading As EventHandler Implements DotSpatial.Symbology.ILayer.FinishedLoading

#Region "Properties"

    ''' <summary>
    ''' A layer counts as valid only with a service whose BasisURL and Layer are both non-blank
    ''' after trimming; a Layer of "  " fails the check. Extent, LegendText, VisibleAtExtent, SetMap
    ''' and DrawRegions all depend on this test.
    ''' </summary>
    Public ReadOnly Property IsValid As Boolean
        Get
            If _WMSService Is Nothing Then Return False
            If _WMSService.BasisURL.Trim = "" Then Return False
            If _WMSService.Layer.Trim = "" Then Return False
            Return True
        End Get
    End Property

    Public Property WMSService As clsWMSService
        Get
            Return _WMSService
        End Get
        Set(ByVal Value As clsWMSService)
            ' Routed through SetMap so visibility, key and projection are recomputed; assigning
            ' Nothing makes the layer invisible and clears its key.
            SetMap(Value)
        End Set
    End Property

#Region "WMS_Rest"
    ''' <summary>
    ''' Each setter in this group creates the service on demand, so the values can arrive in any
    ''' order. Only the BasisURL, Layer and SRS setters call SetMap. After the other setters, key,
    ''' visibility and projection keep their earlier values.
    ''' </summary>
    <Serialize("WMSService_BasisURL")> _
    Public Property WMSService_BasisURL As String
        Get
            Return _WMSService.BasisURL
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.BasisURL = value
            ' While Layer is still blank, this SetMap call finds the layer not valid and hides it;
            ' the later Layer setter calls SetMap again and makes it visible.
            SetMap(_WMSService)
        End Set
    End Property

    <Serialize("WMSService_Bundesland")> _
    Public Property WMSService_Bundesland As Integer
        Get
            Return _WMSService.Bundesland
        End Get
        Set(ByVal value As Integer)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.Bundesland = value
        End Set
    End Property

    <Serialize("WMSService_Copyright")> _
    Public Property WMSService_Copyright As String
        Get
            Return _WMSService.Copyright
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.Copyright = value
        End Set
    End Property

    <Serialize("WMSService_Format")> _
    Public Property WMSService_Format As String
        Get
            Return _WMSService.Format
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.Format = value
        End Set
    End Property

    <Serialize("WMSService_Group")> _
    Public Property WMSService_Group As String
        Get
            Return _WMSService.Group
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.Group = value
        End Set
    End Property

    <Serialize("WMSService_InfoText")> _
    Public Property WMSService_InfoText As String
        Get
            Return _WMSService.InfoText
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.Info = value
        End Set
    End Property

    <Serialize("WMSService_Layer")> _
    Public Property WMSService_Layer As String
        Get
            Return _WMSService.Layer
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.Layer = value
            ' The layer name is part of both IsValid and the key, so SetMap must run again after
            ' it changes.
            SetMap(_WMSService)
        End Set
    End Property

    <Serialize("WMSService_SRS")> _
    Public Property WMSService_SRS As String
        Get
            Return _WMSService.SRS
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.SRS = value
            ' Calls SetMap so the projection is parsed again from the service after the SRS
            ' changes.
            SetMap(_WMSService)
        End Set
    End Property

    <Serialize("WMSService_Styles")> _
    Public Property WMSService_Styles As String
        Get
            Return _WMSService.Styles
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.Styles = value
        End Set
    End Property

    <Serialize("WMSService_Titel")> _
    Public Property WMSService_Titel As String
        Get
            Return _WMSService.Titel
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.Titel = value
        End Set
    End Property

    <Serialize("WMSService_Transparent")> _
    Public Property WMSService_Transparent As String
        Get
            Return _WMSService.Transparent
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.Transparent = value
        End Set
    End Property

    <Serialize("WMSService_UseTransparent")> _
    Public Property WMSService_UseTransparent As Boolean
        Get
            Return _WMSService.UseTransparent
        End Get
        Set(ByVal value As Boolean)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.UseTransparent = value
        End Set
    End Property

    ''' <summary>
    ''' The four WGS84 bounds are kept as strings and handed to the service unchanged.
    ''' </summary>
    <Serialize("WMSService_xMaxWGS84")> _
    Public Property WMSService_xMaxWGS84 As String
        Get
            Return _WMSService.xMaxWGS84
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.xMaxWGS84 = value
        End Set
    End Property
    <Serialize("WMSService_yMaxWGS84")> _
    Public Property WMSService_yMaxWGS84 As String
        Get
            Return _WMSService.yMaxWGS84
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.yMaxWGS84 = value
        End Set
    End Property
    <Serialize("WMSService_xMinWGS84")> _
    Public Property WMSService_xMinWGS84 As String
        Get
            Return _WMSService.xMinWGS84
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.xMinWGS84 = value
        End Set
    End Property
    <Serialize("WMSService_yMinWGS84")> _
    Public Property WMSService_yMinWGS84 As String
        Get
            Return _WMSService.yMinWGS84
        End Get
        Set(ByVal value As String)
            If _WMSService Is Nothing Then _WMSService = New clsWMSService
            _WMSService.yMinWGS84 = value
        End Set
    End Property
#End Region

#End Region

    ''' <summary>
    ''' The region to redraw is always the frame's whole current view, or Nothing when there is no
    ''' frame or no view extent yet.
    ''' </summary>
    Public ReadOnly Property InvalidRegion As DotSpatial.Data.Extent Implements DotSpatial.Symbology.IDrawnItem.InvalidRegion
        Get
            If Not MapFrame Is Nothing AndAlso Not MapFrame.ViewExtents Is Nothing Then
                Return MapFrame.ViewExtents
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The key combines URL and layer name; BasisURL "u" and Layer "a" give "WMS_u_a".
    ''' </summary>
    Public Property Key As String Implements IMapLayer.Key
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            'Do nothing, key is changed by procedure SetMap()
        End Set
    End Property
    ''' <summary>
    ''' Read by InvalidRegion to find the current view extents.
    ''' </summary>
    Public Property MapFrame As DotSpatial.Symbology.IFrame Implements IMapLayer.MapFrame
        Get
            Return _MapFrame
        End Get
        Set(ByVal value As DotSpatial.Symbology.IFrame)
            _MapFrame = value
        End Set
    End Property
    Public Property ProgressHandler As DotSpatial.Data.IProgressHandler Implements IMapLayer.ProgressHandler
        Get
            Return _ProgressHandler
        End Get
        Set(ByVal value As DotSpatial.Data.IProgressHandler)
            _ProgressHandler = value
        End Set
    End Property
    ''' <summary>
    ''' Gets the dataset directly associated with the layer (if applicable)
    ''' </summary>
    Public Property DataSet As DotSpatial.Data.IDataSet Implements IMapLayer.DataSet
        Get
            ' No dataset exists because the image comes from the service; the setter discards its
            ' value.
            Return Nothing
        End Get
        Set(ByVal value As DotSpatial.Data.IDataSet)

        End Set
    End Property
    ''' <summary>
    ''' Gets a boolean indicating whether this layer can be reprojected
    ''' </summary>
    Public ReadOnly Property CanReproject As Boolean Implements IMapLayer.CanReproject
        Get
            ' Always False; Reproject below does nothing, and the projection only changes through
            ' SetMap.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the projection
    ''' </summary>
    Public Property Projection As DotSpatial.Projections.ProjectionInfo Implements IMapLayer.Projection
        Get
            Return _Projection
        End Get
        Set(ByVal value As DotSpatial.Projections.ProjectionInfo)
            'Do nothing, Projection is changed by procedure SetMap()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the projection string 
    ''' </summary>
    Public Property ProjectionString As String Implements IMapLayer.ProjectionString
        Get
            ' Without a parsed projection the string is empty; otherwise it is the Proj4 form of
            ' _Projection, the same string DrawRegions sends to the service.
            If Projection Is Nothing Then Return ""
            Return Projection.ToProj4String
        End Get
        Set(ByVal value As String)
            'Do nothing, projection string is changed by procedure SetMap()
        End Set
    End Property
    ''' <summary>
    ''' Gets the boolean that indicates if this layer is currently preventing dispose.
    ''' </summary>
    Public ReadOnly Property IsDisposeLocked As Boolean Implements IMapLayer.IsDisposeLocked
        Get
            ' Always False, and LockDispose and UnlockDispose keep no count, so this layer never
            ' reports itself as dispose-locked.
            Return False
        End Get
    End Property
    Public Property DynamicVisibilityMode As DotSpatial.Symbology.DynamicVisibilityMode Implements IMapLayer.DynamicVisibilityMode
        Get
            Return _DynamicVisibilityMode
        End Get
        Set(ByVal value As DotSpatial.Symbology.DynamicVisibilityMode)
            _DynamicVisibilityMode = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets a value indicating whether or not to show this layer, based on a dynamic visibility range.
    ''' </summary>
    Public Property UseDynamicVisibility As Boolean Implements IMapLayer.UseDynamicVisibility
        Get
            ' Always False and the setter discards its value; DynamicVisibilityMode and
            ' DynamicVisibilityWidth are only stored and returned by this class.
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    Public Property SelectionEnabled As Boolean Implements IMapLayer.SelectionEnabled
        Get
            ' Always False, which matches the selection methods below that never select anything.
            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    Public Property DynamicVisibilityWidth As Double Implements IMapLayer.DynamicVisibilityWidth
        Get
            Return _DynamicVisibilityWidth
        End Get
        Set(ByVal value As Double)
            _DynamicVisibilityWidth = value
        End Set
    End Property
    ''' <summary>
    ''' Gets the extent of the WMS service.
    ''' </summary>
    Public ReadOnly Property Extent As DotSpatial.Data.Extent Implements DotSpatial.Symbology.ILayer.Extent
        Get
            ' Returns Nothing for a layer that is not valid; VisibleAtExtent treats that as not
            ' visible.
            If IsValid = False Then Return Nothing

            Return WMSService.ServiceExtent
        End Get
    End Property
    Public ReadOnly Property IsInitialized As Boolean Implements DotSpatial.Symbology.ILayer.IsInitialized
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Boolean that indicates whether the checkbox next to this layer is checked.  
    ''' Part of the ILayer interface but identical to the Checked property.
    ''' </summary>
    Public Property IsVisible As Boolean Implements DotSpatial.Symbology.ILegendItem.IsVisible
        Get
            Return _IsVisible
        End Get
        Set(ByVal value As Boolean)
            _IsVisible = value
            ' Raised on every set, even when the value is unchanged; Checked also goes through
            ' here.
            RaiseEvent VisibleChanged(Me, New EventArgs)
        End Set
    End Property
    Public ReadOnly Property LegendSymbolMode As DotSpatial.Symbology.SymbolMode Implements DotSpatial.Symbology.ILayer.LegendSymbolMode
        Get
            ' Symbol mode matches LegendSymbolPainted, which draws the icon loaded by SetMap.
            Return SymbolMode.Symbol
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the text to display in the legend
    ''' </summary>
    Public Property LegendText As String Implements DotSpatial.Symbology.ILayer.LegendText
        Get
            ' The legend shows the service's layer name, or an empty string while the layer is not
            ' valid; the setter ignores new text.
            If IsValid Then
                Return WMSService.Layer
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            'Do nothing, not allowed
        End Set
    End Property
    Public Property LegendTextReadOnly As Boolean Implements IMapLayer.LegendTextReadOnly
        Get
            ' Always True, consistent with the LegendText setter ignoring its value.
            Return True
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    Public ReadOnly Property LegendType As DotSpatial.Symbology.LegendType Implements DotSpatial.Symbology.ILegendItem.LegendType
        Get
            Return DotSpatial.Symbology.LegendType.Symbol
        End Get
    End Property
    Public Property LegendItemVisible As Boolean Implements DotSpatial.Symbology.ILegendItem.LegendItemVisible
        Get
            Return _LegendItemVisible
        End Get
        Set(ByVal value As Boolean)
            _LegendItemVisible = value
        End Set
    End Property
    Public ReadOnly Property LegendItems As System.Collections.Generic.IEnumerable(Of DotSpatial.Symbology.ILegendItem) Implements DotSpatial.Symbology.ILegendItem.LegendItems
        Get
            ' A WMS layer has no child legend items, and CanReceiveItem refuses any that are
            ' dropped on it.
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the boolean that specifies whether or not this layer is selected.
    ''' </summary>
    Public Property IsSelected As Boolean Implements DotSpatial.Symbology.ILegendItem.IsSelected
        Get
            Return _IsSelected
        End Get
        Set(ByVal value As Boolean)
            _IsSelected = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets a boolean indicating whether or not this layer is expanded.
    ''' </summary>
    Public Property IsExpanded As Boolean Implements DotSpatial.Symbology.ILegendItem.IsExpanded
        Get
            Return _IsExpanded
        End Get
        Set(ByVal value As Boolean)
            _IsExpanded = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the collection of Context Menu Items
    ''' </summary>
    Public Property ContextMenuItems As System.Collections.Generic.List(Of DotSpatial.Symbology.SymbologyMenuItem) Implements DotSpatial.Symbology.ISymbologyElement.ContextMenuItems
        Get
            Return _ContextMenuItems
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of DotSpatial.Symbology.SymbologyMenuItem))
            _ContextMenuItems = value
        End Set
    End Property
    ''' <summary>
    ''' ILayer and ILegendItem both have a checked parameter.  This returns IsVisible.
    ''' </summary>
    Public Property Checked As Boolean Implements DotSpatial.Symbology.ISymbologyElement.Checked
        Get
            ' Checked and IsVisible share one value, so setting Checked also raises
            ' VisibleChanged.
            Return IsVisible
        End Get
        Set(ByVal value As Boolean)
            IsVisible = value
        End Set
    End Property
    Public Function Matches(ByVal Other As DotSpatial.Symbology.IMatchable, ByRef MismatchedProperties As System.Collections.Generic.List(Of String)) As Boolean Implements DotSpatial.Symbology.IMatchable.Matches
        Dim Result As Boolean = True
        MismatchedProperties = New List(Of String)

        Dim OtherLayer As WMSLayer = TryCast(Other, WMSLayer)
        ' Anything that is not a WMSLayer, including Nothing, is a mismatch.
        If OtherLayer Is Nothing Then
            AddAllProperties(MismatchedProperties)
            Return False
        End If

        ' Both layers' service objects are read here, so each must have one.
        If Me.WMSService.BasisURL.Trim.ToLower <> OtherLayer.WMSService.BasisURL.Trim.ToLower Then
            MismatchedProperties.Add("BasisURL")
            Result = False
        End If

        Return Result
    End Function

    Private Shared Sub AddAllProperties(ByRef properties As List(Of String))

    End Sub
    Public Sub Randomize(ByVal generator As System.Random) Implements DotSpatial.Symbology.IRandomizable.Randomize

    End Sub

    Public Overloads Function Clone() As Object Implements DotSpatial.Symbology.ICloneable.Clone

        Return Nothing
    End Function

    Public Overloads Sub CopyProperties(ByVal Other As Object) Implements DotSpatial.Symbology.ICopyProperties.CopyProperties
        Dim GroupToCopy As WMSLayer = TryCast(Other, WMSLayer)
        ' Throws ArgumentException when Other is not a WMSLayer or is Nothing.
        If GroupToCopy Is Nothing Then Throw New ArgumentException

    End Sub

    Public Function GetParentItem() As DotSpatial.Symbology.ILegendItem Implements DotSpatial.Symbology.ILegendItem.GetParentItem
        Return _parentItem
    End Function

    Public Sub SetParentItem(ByVal value As DotSpatial.Symbology.ILegendItem) Implements DotSpatial.Symbology.ILegendItem.SetParentItem
        _parentItem = value
    End Sub

    ''' <summary>
    ''' Always False, so the legend cannot nest other items under this layer.
    ''' </summary>
    Public Function CanReceiveItem(ByVal item As DotSpatial.Symbology.ILegendItem) As Boolean Implements DotSpatial.Symbology.ILegendItem.CanReceiveItem
        Return False
    End Function

    ''' <summary>
    ''' Scales the icon to fill the box the legend gives it; nothing is drawn before SetMap has
    ''' loaded an icon.
    ''' </summary>
    Public Sub LegendSymbolPainted(ByVal g As System.Drawing.Graphics, ByVal box As System.Drawing.Rectangle) Implements DotSpatial.Symbology.ILegendItem.LegendSymbolPainted
        If _SymbolImage Is Nothing Then Return
        g.DrawImage(_SymbolImage, box)
    End Sub

    ''' <summary>
    ''' Prints only the legend text, wrapped inside a rectangle of maxExtent anchored at the
    ''' graphics origin; no symbol is printed.
    ''' </summary>
    Public Sub PrintLegendItem(ByVal g As System.Drawing.Graphics, ByVal font As System.Drawing.Font, ByVal fontColor As System.Drawing.Color, ByVal maxExtent As System.Drawing.SizeF) Implements DotSpatial.Symbology.ILegendItem.PrintLegendItem
        Using TextBrush As New SolidBrush(fontColor)
            g.DrawString(LegendText, font, TextBrush, New RectangleF(New PointF, maxExtent))
        End Using
    End Sub

    ''' <summary>
    ''' Fixed 16 by 16 pixels, the size of the eIcons16 icon that SetMap loads.
    ''' </summary>
    Public Function GetLegendSymbolSize() As System.Drawing.Size Implements DotSpatial.Symbology.ILegendItem.GetLegendSymbolSize
        Dim Result As New Size(16, 16)

        Return Result

    End Function


    ''' <summary>
    ''' No cached drawing exists to discard, so this returns at once and never raises Invalidated;
    ''' the region overload further down does the same.
    ''' </summary>
    Public Sub Invalidate() Implements DotSpatial.Symbology.IDrawnItem.Invalidate
        Return
    End Sub

    ''' <summary>
    ''' This method and the three below report no change: affectedArea is set to Nothing and the
    ''' result is False, because the layer has no features to select.
    ''' </summary>
    Public Function ClearSelection(ByRef affectedArea As NetTopologySuite.Geometries.Envelope, ByVal force As Boolean) As Boolean Implements DotSpatial.Symbology.ISelectable.ClearSelection
        affectedArea = Nothing
        Return False

    End Function

    Public Function InvertSelection(ByVal tolerant As NetTopologySuite.Geometries.Envelope, ByVal strict As NetTopologySuite.Geometries.Envelope, ByVal mode As DotSpatial.Symbology.SelectionMode, ByRef affectedArea As NetTopologySuite.Geometries.Envelope) As Boolean Implements DotSpatial.Symbology.ISelectable.InvertSelection
        affectedArea = Nothing
        Return False

    End Function

    Public Function [Select](ByVal tolerant As NetTopologySuite.Geometries.Envelope, ByVal strict As NetTopologySuite.Geometries.Envelope, ByVal mode As DotSpatial.Symbology.SelectionMode, ByRef affectedArea As NetTopologySuite.Geometries.Envelope, ByVal clear As DotSpatial.Symbology.ClearStates) As Boolean Implements DotSpatial.Symbology.ISelectable.Select
        affectedArea = Nothing
        Return False

    End Function

    Public Function UnSelect(ByVal tolerant As NetTopologySuite.Geometries.Envelope, ByVal strict As NetTopologySuite.Geometries.Envelope, ByVal mode As DotSpatial.Symbology.SelectionMode, ByRef affectedArea As NetTopologySuite.Geometries.Envelope) As Boolean Implements DotSpatial.Symbology.ISelectable.UnSelect
        affectedArea = Nothing
        Return False

    End Function

    ''' <summary>
    ''' Releases the image kept from the last draw and clears the field, so calling Dispose again
    ''' skips that step; the service and icon are left alone.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If _GraphicsImage IsNot Nothing Then
            _GraphicsImage.Dispose()
            _GraphicsImage = Nothing
        End If

        GC.Collect()
    End Sub
    Public Sub LockDispose() Implements IMapLayer.LockDispose

    End Sub
    Public Sub UnlockDispose() Implements IMapLayer.UnlockDispose
        Return
    End Sub
    Public Sub Reproject(ByVal targetProjection As DotSpatial.Projections.ProjectionInfo) Implements IMapLayer.Reproject
        Return
    End Sub
    ''' <summary>
    ''' False while the layer is not valid; otherwise true when the service extent overlaps the
    ''' given extent.
    ''' </summary>
    Public Function VisibleAtExtent(ByVal geographicExtent As DotSpatial.Data.Extent) As Boolean Implements IMapLayer.VisibleAtExtent
        If Me.Extent Is Nothing Then Return False
        Return Me.Extent.Intersects(geographicExtent)
    End Function
    Public Sub Invalidate(ByVal region As DotSpatial.Data.Extent) Implements IMapLayer.Invalidate

    End Sub
    ''' <summary>
    ''' Stores the service first so that IsValid checks the new one. For a service that is not
    ''' valid, it hides the layer, clears the key and returns False, and _Projection and
    ''' _SymbolImage keep their earlier values. For a valid service, it loads the icon, builds the
    ''' key and parses the projection.
    ''' </summary>
    Private Function SetMap(ByVal WMSService As clsWMSService) As Boolean
        Dim PROJ4Code As String = ""
        Try
            _WMSService = WMSService
            If IsValid = False Then
                _IsVisible = False
                _LegendItemVisible = False
                _Key = ""
                Return False
            Else
                _IsVisible = True
                _LegendItemVisible = True
            End If
            Dim res As New clsRessourcen
            ' A new resource object is created on each call to fetch the 16-pixel icon.
            _SymbolImage = res.GetImage(eIcons16.Earth)
            _Key = "WMS_" & Me.WMSService.BasisURL & "_" & Me.WMSService.Layer
            PROJ4Code = Me.WMSService.PROJ4
            ' If parsing throws, the catch returns False after visibility and key were already
            ' updated, and _Projection keeps its earlier value.
            _Projection = ProjectionInfo.FromProj4String(PROJ4Code)
            Return True
        Catch ex As Exception
            ' Any failure becomes a False result; callers such as the property setters ignore it.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The regions list is not used; each call fetches one image covering the whole map image.
    ''' </summary>
    Public Sub DrawRegions(ByVal args As MapArgs, ByVal regions As List(Of Extent), ByVal selected As Boolean) Implements IMapLayer.DrawRegions
        Dim ImgWidth As Integer = 0
        Dim ImgHeight As Integer = 0

        Try
            ' The selected pass is skipped because the layer has nothing selected to draw.
            If selected = True Then Return

            If IsVisible = True And IsValid = True Then
                ImgWidth = args.ImageRectangle.Width
                ImgHeight = args.ImageRectangle.Height

                ' The request is sized to the map image in pixels. For example, an 800 by 600
                ' image rectangle gives an 800 by 600 request, so the image drawn 1:1 at (0,0)
                ' covers the map.
                WMSService.SetSize(ImgWidth, ImgHeight)
                ' Sends the map's current geographic extents together with the layer's projection
                ' in Proj4 form.
                WMSService.SetArea(args.GeographicExtents, _Projection.ToProj4String, False)
                _GraphicsImage = WMSService.Image
                ' Drawn unscaled at the device origin, relying on the size set just above.
                args.Device.DrawImage(_GraphicsImage, New Point(0, 0))
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
