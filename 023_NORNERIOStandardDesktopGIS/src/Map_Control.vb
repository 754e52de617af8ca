' Declares one part of a map UserControl: its toolbar buttons, a shared container exported through
' MEF composition, fixed settings, private state fields, disposal of designer components, and the
' public events the control raises. The ParentControlDesigner attribute lets the control host
' child controls at design time. No field here has an initializer. Reference fields therefore hold
' Nothing, and the integer index holds 0, until something assigns them.
Imports System.ComponentModel.Composition
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsControls
Imports NORNERIO.Standard.BaseClasses.clsExceptions
Imports NORNERIO.Standard.BaseClasses.clsRegistry
Imports NORNERIO.Standard.BaseClasses.clsVB6
Imports NORNERIO.Standard.Components.Structures
Imports NORNERIO.Standard.Controls.Interfaces
Imports NORNERIO.Standard.DotSpatial.DataInfo
Imports NORNERIO.Standard.DotSpatial.DataMethods
Imports NORNERIO.Standard.DotSpatial.Symbology
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.GPX
Imports NORNERIO.Standard.GIS.MapStreets
Imports NORNERIO.Standard.RessourcenFiles.clsArrayTools
Imports NORNERIO.Standard.TourExplorer
Imports CModel = Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports GMap.NET
Imports System.Threading
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.DotSpatial
Imports NORNERIO.Standard.DotSpatial.DataManagerMethods
Imports NORNERIO.Standard.DotSpatial.MessageBoxMethods

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<System.ComponentModel.Designer(GetType(System.Windows.Forms.Design.ParentControlDesigner))>
Partial Class Map_Control
    Inherits UserControl

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The buttons are declared WithEvents so that Handles clauses can attach to their events.
    ''' Assigning a new button instance to one of these fields moves those handlers to the new
    ''' instance automatically.
    ''' </summary>
    Friend WithEvents cmdCreateShapeFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdAddShapeField As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdCreateFeature As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdEditFeature As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdShowLayoutForm As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdClearSelection As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdZoomToSelection As System.Windows.Forms.ToolStripButton

#Region "DO NOT CHANGE 'Shell' = Anwendungsname of EXE（RegistryName)!!!"
    ''' <summary>
    ''' MEF matches an import by both the contract name "Shell" and the type ContainerControl. If
    ''' either changes, any import of this contract finds no export. Because the field is Shared,
    ''' one value serves every instance of the control.
    ''' </summary>
    <Export("Shell", GetType(ContainerControl))>
    Private Shared Shell As ContainerControl

#End Region

#Region "Constants"
    Private Const cRegistryName As String = "AKDesktopGIS.Map_Control"
    Private Const cZoomFactor As Double = 1.5
#End Region

#Region "Member Variables"

    Private _Projection As clsProjection
    Private _CoordSys As clsCoordinateSystem
    Private _Factory As clsGeometryFactory
    Private _Reg As clsRegistry
    Private _Functions As clsFunctions
    Private _Res As clsRessourcen
    Private _MagicMaps As clsTourExplorer
    Private _MagicMapsMaps As List(Of String)

#End Region

#Region "Dispose"

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        ' Components are released only on an explicit Dispose call (disposing True), not from
        ' finalization, and only when the container exists.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

#Region "Eingabeform Mapuser (Colors und Points)"

#End Region

#Region "Map Edit Funcs (Freiformfläche)"

    ''' <summary>
    ''' The feature set and the integer index are kept side by side as the current edit target. The
    ''' index stays at 0 until it is assigned.
    ''' </summary>
    Private _MapEditFeatureSet As FeatureSet
    Private _MapEditFeatureIndex As Integer

#End Region

#Region "Maps Web Server (GMaps aka Bing, Here, TomTom, Google, Yandex, OpenMaps, Stamen)"
#End Region

#Region "Properties Identify Layers und Featuresets"

    Private _IdentifyLayer_Polygons As MapPolygonLayer
    Private _IdentifyLayer_Point As MapPointLayer
    Private _IdentifyLayer_Line As MapLineLayer
    ''' <summary>
    ''' Point geometry has two feature sets, a plain one and a PointM one. That makes four identify
    ''' feature sets against three identify layers.
    ''' </summary>
    Private _IdentifyFeatureset_Polygons As FeatureSet
    Private _IdentifyFeatureset_Point As FeatureSet
    Private _IdentifyFeatureset_PointM As FeatureSet
    Private _IdentifyFeatureset_Line As FeatureSet

#End Region

#Region "Projeciton on the fly"

    ''' <summary>
    ''' One projection data value is held per control instance, so each map control keeps its own
    ''' on-the-fly projection settings.
    ''' </summary>
    Private _MapProjectionData As udtMapProjectionData

#End Region

#Region "Shapefile Funcs (Digitization Layer FeatureSet)"

#End Region

#Region "Map Loading Error List"

#End Region

#Region "WaitCursor"
    Private _WaitCursorHolder As Cursor
#End Region

#Region "Projektion on the fly"

#End Region

#Region "Coordinates Update"
#End Region

#Region "Tool Manager für Map"
#End Region

#Region "Context Menu 'Layer'"

#End Region

#Region "Layouter eröffnen (optional - nur bei ShowLayoutCommand=True interkativ verfügbar)"
#End Region

#Region "Events - Public Form Enumerations"

    ''' <summary>
    ''' wird aufgelöst, wenn MapModus übder Code geändert wird
    ''' </summary>
    Public Event MapModeChanged As MapModeChangedEventHandler

    Public Event MapModeChanging As MapModeChangingEventHandler

    ''' <summary>
    ''' Every event in this region is Public, so any code holding the control can subscribe with
    ''' AddHandler or with a WithEvents field and Handles clauses.
    ''' </summary>
    Public Event SelectionChanged As SelectionChangedEventHandler

    Public Event ProjectionOnTheFlyChanged As ProjectionOnTheFlyChangedEventHandler

    Public Event SelectedLayerChanged As SelectedLayerChangedEventHandler

    Public Event ProjectionChanged As ProjectionChangedEventHandler

    Public Event AddErrorLog As AddErrorLogEventHandler

    Public Event ShowEingabe As ShowEingabeEventHandler

    ''' <summary>
    ''' Wird AUCH bei Selectionänderungen (also DIREKT auf Selection!) aufgelöst, NICHT lediglich bei Änderungen im Grouping Currentcell
    ''' </summary>
    Public Event ShowGroup As ShowGroupEventHandler

    Public Event ShowAddIn As ShowAddInEventHandler

#End Region

End Class
