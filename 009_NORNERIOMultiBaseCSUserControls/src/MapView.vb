' Lays out a DevExpress user control with two nested splitters. The outer splitter puts
' SearchPlaces beside the inner splitter. The inner splitter puts Shape_Info, Ort_Info, Daten_Info
' and Punkt_Info beside MapViewer, and its info side stays fixed in width when the control is
' resized. Both splitters start with PanelVisibility set to Panel2, so only the map is visible
' until another panel is shown. InitializeComponent suspends layout on every splitter and panel,
' sets their properties, then ends init and resumes layout from the inner splitter outward, so the
' controls are arranged in one pass.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder.clsPromptInfo
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.DevEx.clsContextMenu
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraVerticalGrid.Tree
Imports Microsoft.VisualBasic.FileIO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MapView
    Inherits XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even when disposing the component container
        ' throws.
        Try
            ' The container is disposed only on an explicit Dispose call; when disposing is False,
            ' the managed components are left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MapView))
        Me.SplitContainerInfos = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.Shape_Info = New NORNERIO.MultiBaseCS.UserControls.DevEx.Shape_Info()
        Me.Ort_Info = New NORNERIO.MultiBaseCS.UserControls.DevEx.Ort_Info()
        Me.Daten_Info = New NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_Info()
        Me.Punkt_Info = New NORNERIO.MultiBaseCS.UserControls.DevEx.Punkt_Info()
        Me.MapViewer = New NORNERIO.MultiBaseCS.BaseClasses.MapViewer()
        Me.SplitContainerOrtssuche = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.SearchPlaces = New NORNERIO.MultiBaseCS.UserControls.DevEx.SearchPlaces()
        CType(Me.SplitContainerInfos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerInfos.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerInfos.Panel1.SuspendLayout()
        CType(Me.SplitContainerInfos.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerInfos.Panel2.SuspendLayout()
        Me.SplitContainerInfos.SuspendLayout()
        CType(Me.SplitContainerOrtssuche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerOrtssuche.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerOrtssuche.Panel1.SuspendLayout()
        CType(Me.SplitContainerOrtssuche.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerOrtssuche.Panel2.SuspendLayout()
        Me.SplitContainerOrtssuche.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerInfos
        '
        Me.SplitContainerInfos.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerInfos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerInfos.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel1
        Me.SplitContainerInfos.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerInfos.Name = "SplitContainerInfos"
        Me.SplitContainerInfos.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        '
        'SplitContainerInfos.Panel1
        '
        Me.SplitContainerInfos.Panel1.Controls.Add(Me.Shape_Info)
        Me.SplitContainerInfos.Panel1.Controls.Add(Me.Ort_Info)
        Me.SplitContainerInfos.Panel1.Controls.Add(Me.Daten_Info)
        Me.SplitContainerInfos.Panel1.Controls.Add(Me.Punkt_Info)
        Me.SplitContainerInfos.Panel1.Text = "Panel1"
        '
        'SplitContainerInfos.Panel2
        '
        Me.SplitContainerInfos.Panel2.Controls.Add(Me.MapViewer)
        Me.SplitContainerInfos.Panel2.Text = "Panel2"
        Me.SplitContainerInfos.Size = New System.Drawing.Size(848, 480)
        Me.SplitContainerInfos.SplitterPosition = 300
        Me.SplitContainerInfos.TabIndex = 4
        '
        'Shape_Info
        '
        Me.Shape_Info.Application = Nothing
        Me.Shape_Info.Location = New System.Drawing.Point(2, 114)
        Me.Shape_Info.Name = "Shape_Info"
        Me.Shape_Info.Size = New System.Drawing.Size(191, 200)
        Me.Shape_Info.TabIndex = 2
        '
        'Ort_Info
        '
        Me.Ort_Info.Application = Nothing
        Me.Ort_Info.Location = New System.Drawing.Point(128, 3)
        Me.Ort_Info.Name = "Ort_Info"
        Me.Ort_Info.Size = New System.Drawing.Size(134, 105)
        Me.Ort_Info.TabIndex = 1
        '
        'Daten_Info
        '
        Me.Daten_Info.Application = Nothing
        Me.Daten_Info.GUID_Daten = ""
        Me.Daten_Info.Location = New System.Drawing.Point(3, 320)
        Me.Daten_Info.Name = "Daten_Info"
        Me.Daten_Info.Size = New System.Drawing.Size(119, 105)
        Me.Daten_Info.TabIndex = 0
        '
        'Punkt_Info
        '
        Me.Punkt_Info.Application = Nothing
        Me.Punkt_Info.Item_Coords = Nothing
        Me.Punkt_Info.Item_CoordWGS84 = Nothing
        Me.Punkt_Info.Item_GeoItems_Administrativ = Nothing
        Me.Punkt_Info.Item_GeoItems_Naturraum = Nothing
        Me.Punkt_Info.Item_GeoItems_Other = Nothing
        Me.Punkt_Info.Item_ShapeInfo = ""
        Me.Punkt_Info.Location = New System.Drawing.Point(3, 3)
        Me.Punkt_Info.Name = "Punkt_Info"
        Me.Punkt_Info.Size = New System.Drawing.Size(119, 105)
        Me.Punkt_Info.TabIndex = 3
        '
        'MapViewer
        '
        Me.MapViewer.AllowDrop = True
        Me.MapViewer.AllowNoBackgroundMap = False
        Me.MapViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapViewer.FundpunktName = ""
        Me.MapViewer.IsShowButtonDrawPolygonFill = True
        Me.MapViewer.IsShowButtonSelectItems = False
        Me.MapViewer.IsShowButtonVectorVisible = True
        Me.MapViewer.IsShowButtonZoomToFundpunkt = True
        Me.MapViewer.IsShowButtonZoomToGeometries = True
        Me.MapViewer.IsShowKachelgrenzen = False
        Me.MapViewer.IsShowNoMapImage = True
        Me.MapViewer.IsShowRaster = False
        Me.MapViewer.IsShowToolTips = False
        Me.MapViewer.Location = New System.Drawing.Point(0, 0)
        Me.MapViewer.MapFunction = NORNERIO.Standard.GIS.MapViewer.eMapFunction.Pan
        Me.MapViewer.Name = "MapViewer"
        Me.MapViewer.Size = New System.Drawing.Size(543, 480)
        Me.MapViewer.StatusBarVisible = True
        Me.MapViewer.TabIndex = 2
        Me.MapViewer.ToolBarVisible = True
        '
        'SplitContainerOrtssuche
        '
        Me.SplitContainerOrtssuche.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerOrtssuche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerOrtssuche.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerOrtssuche.Name = "SplitContainerOrtssuche"
        Me.SplitContainerOrtssuche.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        '
        'SplitContainerOrtssuche.Panel1
        '
        Me.SplitContainerOrtssuche.Panel1.Controls.Add(Me.SearchPlaces)
        Me.SplitContainerOrtssuche.Panel1.MinSize = 150
        Me.SplitContainerOrtssuche.Panel1.Text = "Panel1"
        '
        'SplitContainerOrtssuche.Panel2
        '
        Me.SplitContainerOrtssuche.Panel2.Controls.Add(Me.SplitContainerInfos)
        Me.SplitContainerOrtssuche.Panel2.Text = "Panel2"
        Me.SplitContainerOrtssuche.Size = New System.Drawing.Size(1103, 480)
        Me.SplitContainerOrtssuche.SplitterPosition = 375
        Me.SplitContainerOrtssuche.TabIndex = 2
        '
        'SearchPlaces
        '
        Me.SearchPlaces.Application = Nothing
        Me.SearchPlaces.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchPlaces.Location = New System.Drawing.Point(0, 0)
        Me.SearchPlaces.Margin = New System.Windows.Forms.Padding(4)
        Me.SearchPlaces.Name = "SearchPlaces"
        Me.SearchPlaces.Size = New System.Drawing.Size(250, 480)
        Me.SearchPlaces.TabIndex = 1
        '
        'MapView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerOrtssuche)
        Me.Name = "MapView"
        Me.Size = New System.Drawing.Size(1103, 480)
        CType(Me.SplitContainerInfos.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerInfos.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerInfos.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerInfos.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerInfos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerInfos.ResumeLayout(False)
        CType(Me.SplitContainerOrtssuche.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerOrtssuche.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerOrtssuche.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerOrtssuche.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerOrtssuche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerOrtssuche.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Each WithEvents field lets Handles clauses attach to the control's events, and assigning a
    ''' new instance to the field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents SplitContainerInfos As Standard.Controls.DevEx.SplitterEx
    Friend WithEvents Daten_Info As DevEx.Daten_Info
    Friend WithEvents MapViewer As BaseClasses.MapViewer
    Friend WithEvents Ort_Info As DevEx.Ort_Info
    Friend WithEvents SplitContainerOrtssuche As Standard.Controls.DevEx.SplitterEx
    Friend WithEvents SearchPlaces As DevEx.SearchPlaces
    Friend WithEvents Shape_Info As DevEx.Shape_Info
    Friend WithEvents Punkt_Info As DevEx.Punkt_Info

    Private Const cRegistryName As String = "UserControls.GMapMap"

    Private _App As clsApplication

    Private _Beobachtungen As clsBeobachtungen
    Private _Orte As clsOrte


    Private _ContextMenu As DXPopupMenu

    Private _Menue As Standard.DevEx.clsContextMenu

    Public CancelImport As Boolean

#Region " Declarations for ContextMenu "

#End Region

#Region " Properties "

    ''' <summary>
    ''' Because this field is WithEvents, Handles clauses for the properties form follow whichever
    ''' form instance is currently assigned. While the field is Nothing, no handler is connected.
    ''' </summary>
    Private WithEvents _frmLayerPropertys As DevEx.frmMapLayerProperties

    ''' <summary>
    ''' The text before the pipe is what file dialogs show, and the pattern after it limits the
    ''' listed files to the .mbmap extension.
    ''' </summary>
    Private Const cProjektFilter As String = "Kartenprojekte (*.mbmap)|*.mbmap"
    Private Const cProjektFormat As Integer = 1

    Private Const cRegistryDatenlayerliste As String = "Datenlayerliste"
    ''' <summary>
    ''' No comparer is given, so the set compares case-sensitively and silently ignores an entry it
    ''' already holds.
    ''' </summary>
    Private _Datenlayerliste As HashSet(Of String)

    ''' <summary>
    ''' Entries are lower case and carry the leading dot, the form Path.GetExtension returns.
    ''' </summary>
    Private Shared ReadOnly _Geodaten_Endungen As String() = {".shp", ".gpkg", ".gpx", ".kml", ".kmz"}

    ''' <summary>
    ''' Lookup ignores case, so "ELE" and "ele" both match. "ele" and "elevation" both map to
    ''' "Höhe", so a GPX file with both fields yields two columns with the same name.
    ''' </summary>
    Private Shared ReadOnly _GPX_Spaltennamen As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"ele", "Höhe"},
        {"elevation", "Höhe"},
        {"time", "Zeit"},
        {"desc", "Beschreibung"},
        {"cmt", "Kommentar"},
        {"sym", "Symbol"},
        {"type", "Typ"},
        {"src", "Quelle"}
    }

    ''' <summary>
    ''' One instance is shared by every MapView. Random is not thread-safe, so call it only from the
    ''' UI thread.
    ''' </summary>
    Private Shared ReadOnly _Zufall As New Random()

#End Region

#Region " Events "
    ''' <summary>
    ''' In VB, RaiseEvent does nothing when an event has no subscribers, so none of these events
    ''' needs a null check before it is raised.
    ''' </summary>
    Public Event EditOrt As EditOrtEventHandler

    Public Event ShowBeobachtung As ShowBeobachtungEventHandler

    Public Event ShowInMap As ShowInMapEventHandler

    Public Event MapRefreshed As MapRefreshedEventHandler

    Public Event StartProgress As StartProgressEventHandler

    Public Event CloseProgress As CloseProgressEventHandler

    Public Event ProgressStep As ProgressStepEventHandler

    Public Event StartWait As StartWaitEventHandler

    Public Event EndWait As EndWaitEventHandler

    Public Event RefreshButtons As RefreshButtonsEventHandler

    Public Event ShowFFHData As ShowFFHDataEventHandler

#End Region

End Class
