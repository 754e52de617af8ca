' Declares the public delegate signatures, enumerations and private value structures used by the
' Map_Control user control, together with small event handlers for its toolbar buttons, layer menu
' items and legend. Each handler does no work of its own: it reads the control's current state,
' usually SelectedLayerKey, and forwards it with fixed arguments to another Map_Control member.
' Because several handlers depend on SelectedLayerKey, they act on whichever layer is selected at
' the moment of the click.
#Region " Benötigte Imports "

Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports SD = System.Drawing
Imports System.Math
Imports System.Drawing.Drawing2D

Imports NTS = NetTopologySuite
Imports NetTopologySuite.Geometries
Imports DS = DotSpatial
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Data.Forms
Imports DotSpatial.Projections
Imports DotSpatial.Serialization
Imports DotSpatial.Symbology
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Imports NORNERIO.Standard.Base
Imports NORNERIO.Standard.Base.Enumerations
Imports NORNERIO.Standard.Base.Category
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Base.ModulFunktionen
Imports NORNERIO.Standard.RessourcenFiles.My_Ressource
Imports NORNERIO.Standard.DotSpatial.Enumerations
Imports NORNERIO.Standard.DotSpatial.Functions

#End Region

Partial Public Class Map_Control
    Inherits System.Windows.Forms.UserControl

#Region " Controls "

#End Region

#Region " Delegates "

    ''' <summary>
    ''' The error details travel as separate values (message, source, module, procedure, error
    ''' number, line and debug text) rather than as an exception object.
    ''' </summary>
    Public Delegate Sub AddErrorLogEventHandler(ByVal ErrMessage As String, ByVal ErrSource As String, ByVal ErrModul As String, ByVal ErrProcedur As String, ByVal ErrNumber As Integer, ByVal ErrLine As Integer, ByVal DebugInfo As String)
    Public Delegate Sub MapModeChangedEventHandler()
    ''' <summary>
    ''' Cancel is passed ByRef, so a subscriber can assign True to it and the code raising the event
    ''' can read that value after the call returns.
    ''' </summary>
    Public Delegate Sub MapModeChangingEventHandler(ByVal NewMapMode As Map_Control.eMapModus, ByRef Cancel As Boolean)
    Public Delegate Sub ProjectionChangedEventHandler()
    Public Delegate Sub ProjectionOnTheFlyChangedEventHandler()
    Public Delegate Sub SelectedLayerChangedEventHandler()
    Public Delegate Sub SelectionChangedEventHandler()
    Public Delegate Sub ShowAddInEventHandler(ByVal GUID_Daten As String, ByVal ID_AddIn As Integer)
    Public Delegate Sub ShowEingabeEventHandler(ByVal GUID_Daten As String)
    Public Delegate Sub ShowGroupEventHandler(ByVal GUID_Group As String)

#End Region

#Region " Enumerationen "

    ''' <summary>
    ''' Members are numbered explicitly from 1, so none of them equals the default value 0 of an
    ''' uninitialised variable of this type.
    ''' </summary>
    Public Enum eDataTableMode As Integer
        DotSpatial = 1
        DesktopGIS = 2
    End Enum

    ''' <summary>
    ''' Every mode has an explicit value from 1 to 13, so an Integer conversion gives the same
    ''' number regardless of member order, and 0 matches no mode.
    ''' </summary>
    Public Enum eMapModus As Integer
        Pan = 1
        ZoomIn = 2
        ZoomOut = 3
        Identify = 4
        SelectFeatures = 5
        DrawPoint = 6
        DrawRect = 7
        DrawLine = 8
        DrawPolygon = 9
        MeasureLine = 10
        MeasurePolygon = 11
        CutSelectedFeatures = 12
        EditFeature = 13
    End Enum

    ''' <summary>
    ''' Empty is 0, so a field of this type that was never assigned reads as Empty.
    ''' </summary>
    Public Enum eStatusBarText As Integer
        Status = 1
        Projection = 2
        Coords = 3
        Empty = 0
    End Enum

#End Region

#Region " Strukturen "

    ''' <summary>
    ''' Point_Prev and Point_Next are Nullable, so they can be left without a value, which is
    ''' different from holding Point(0,0). Copying this structure copies its fields, but Coordinate
    ''' is a class, so the copy shares the same Coordinate object.
    ''' </summary>
    Private Structure udtMapEditPoint
        Public Point As System.Drawing.Point
        Public Coordinate As NetTopologySuite.Geometries.Coordinate
        Public Point_Prev As System.Nullable(Of System.Drawing.Point)
        Public Point_Next As System.Nullable(Of System.Drawing.Point)
        Public Point_Index As Integer
        Public Feature_Type As DotSpatial.Data.FeatureType
    End Structure

    ''' <summary>
    ''' Groups a caption, a Proj4 string, a metric flag and an EPSG code as one value, so they can
    ''' be stored or passed together.
    ''' </summary>
    Private Structure udtMapProjectionData
        Public MapProjectionCaption As String
        Public MapProjectionProj4 As String
        Public MapProjectionMetrisch As Boolean
        Public MapProjectionEPSG As Integer
    End Structure

#End Region

#Region " Eigenes "

#Region " EventHandler Tsmi_Layer_Beschriftung_Ein "

    Private Sub Handler_SelectedLayer_Beschriftung_Ein(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim aLayerKey As String

        ' The key is read once at click time. No check for an empty key is made before it is used.
        aLayerKey = Me.SelectedLayerKey

        ' Assigns through the LayerLabelVisible property indexed by the layer key. The Aus handler
        ' below differs only in assigning False.
        Me.LayerLabelVisible(aLayerKey) = True
    End Sub

#End Region

#Region " EventHandler Tsmi_Layer_Beschriftung_Aus "

    Private Sub Handler_SelectedLayer_Beschriftung_Aus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim aLayerKey As String

        aLayerKey = Me.SelectedLayerKey

        Me.LayerLabelVisible(aLayerKey) = False
    End Sub

#End Region

#Region " EventHandler Tsmi_Layer_Darstellung "

    Private Sub Handler_SelectedLayer_Darstellung_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim aLayerKey As String

        aLayerKey = Me.SelectedLayerKey

        ' The second argument is passed as an empty string.
        Me.LayerSymbologyLoad(aLayerKey, "")
    End Sub

#End Region

#Region " EventHandler Tsmi_Layer_Layout "

    Private Sub Handler_ShowLayout(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The same call is made by cmdShowLayoutForm_Click, so the menu item and the button share
        ' one entry point.
        Me.ShowLayoutForm()
    End Sub

#End Region

#Region " Button Shapefile erstellen "

    Private Sub cmdCreateShapeFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateShapeFile.Click
        ' Every argument is an empty, zero, Nothing or Unspecified value, except the two final
        ' True flags.
        Me.CreateShapeFile("", DotSpatial.Data.FeatureType.Unspecified, 0, Nothing, "", 0, True, True)
    End Sub

#End Region

#Region " Button Shapefeld hinzufügen "

    Private Sub cmdAddShapeField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddShapeField.Click
        ' Passes an empty field name with String type and length 255 for the selected layer.
        Me.AddShapeField(Me.SelectedLayerKey, "", DotSpatial.Data.FieldDataType.String, 255)
    End Sub

#End Region

#Region " Button Feature erstellen "

    Private Sub cmdCreateFeature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateFeature.Click
        Me.StartDigitization(Me.SelectedLayerKey)
    End Sub

#End Region

#Region " Button Geometrie editieren "

    ''' <summary>
    ''' The Handles clause binds this method to cmdEditFeature.Click, so what triggers it depends on
    ''' the button name, not on the method name.
    ''' </summary>
    Private Sub cmdEditGeometry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditFeature.Click
        Me.StartEditFeature(Me.SelectedLayerKey)
    End Sub

#End Region

#Region " Button Layout "

    Private Sub cmdShowLayoutForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowLayoutForm.Click
        Me.ShowLayoutForm()
    End Sub

#End Region

#Region " Button Selection aufheben "

    Private Sub cmdClearSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearSelection.Click
        ' The single argument is passed as True.
        Me.SelectionClear(True)
    End Sub

#End Region

#Region " Button ZoomToSelection "

    Private Sub cmdZoomToSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomToSelection.Click
        Me.ZoomToSelection()
    End Sub

#End Region

#Region " Control Events "

    Private Sub Legend_CheckBoxMouseUp(ByVal sender As Object, ByVal e As ItemMouseEventArgs) Handles Legend.CheckBoxMouseUp

        ' Redraws the map after the mouse is released on a legend checkbox.
        Me.Map.Refresh()
    End Sub

#End Region

#End Region

End Class
