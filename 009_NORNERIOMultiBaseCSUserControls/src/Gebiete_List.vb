' Builds a list control with a grid above a filter bar, and declares the events, menu command IDs
' and fields the rest of the class uses. InitializeComponent creates each control, then suspends
' layout and calls BeginInit before it sets any properties. It then calls EndInit and
' ResumeLayout(False), so layout runs once with every value in place. The horizontal split gives
' the grid panel 328 of the 472 pixels and the search panel 139, which leaves 5 between them. The
' grid's column lists and captions and the filter bar icon are loaded from the resource file, not
' set in code.
Imports System.Drawing.Printing
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Grouping
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.PDF
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports System.Data.OleDb
Imports DevExpress.XtraEditors.Filtering
Imports NORNERIO.MultiBaseCS.Tables
Imports WinControls.ListView
Imports TaskDialog
Imports System.Data.SqlClient
Imports GMap.NET
Imports NetTopologySuite.Geometries
Imports GMap.NET.MapProviders
Imports NetTopologySuite
Imports GMap.NET.WindowsForms
Imports System.Runtime.InteropServices
Imports GMap.NET.WindowsForms.Markers
Imports DotSpatial.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Gebiete_List
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base control is disposed even if disposing the
        ' component container throws.
        Try
            ' Managed members are released only on an explicit Dispose call. When disposing is
            ' False the call comes from the finalizer, where those objects must not be touched.
            ' ToolTip1 is created inside this container, so it is released here as well.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Control.Dispose also disposes every child in Controls, so the split
            ' container and the grid, panels and filter bar nested in it are released here, not by
            ' the component container.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Gebiete_List))
        Me.SplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PanelGrid = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.PanelSearch = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.FilterBar = New NORNERIO.Standard.Controls.FilterBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.PanelGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGrid.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSearch.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer
        '
        Me.SplitContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer.Name = "SplitContainer"
        Me.SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.PanelGrid)
        Me.SplitContainer.Panel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.PanelSearch)
        Me.SplitContainer.Panel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitContainer.Size = New System.Drawing.Size(787, 472)
        Me.SplitContainer.SplitterDistance = 328
        Me.SplitContainer.TabIndex = 7
        '
        'PanelGrid
        '
        Me.PanelGrid.Controls.Add(Me.GridGroupingControl)
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGrid.Location = New System.Drawing.Point(0, 0)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelGrid.Size = New System.Drawing.Size(787, 328)
        Me.PanelGrid.TabIndex = 2
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = False
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 80
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControl.FreezeCaption = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = False
        Me.GridGroupingControl.IsSetColumnsPosition = True
        Me.GridGroupingControl.IsSetColumnsWidth = True
        Me.GridGroupingControl.IsSetVisibleColumns = True
        Me.GridGroupingControl.IsShowFilterBar = False
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.IsUseAlternatingRowColor = True
        Me.GridGroupingControl.IsUseAutoColumnWidths = False
        Me.GridGroupingControl.IsUseGridLines = False
        Me.GridGroupingControl.IsUseInternColumnRemove = False
        Me.GridGroupingControl.IsUseInternColumnSelection = False
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.Size = New System.Drawing.Size(787, 328)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 0
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.VersionInfo = "1.0.5.976"
        '
        'PanelSearch
        '
        Me.PanelSearch.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.PanelSearch.Controls.Add(Me.FilterBar)
        Me.PanelSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSearch.Location = New System.Drawing.Point(0, 0)
        Me.PanelSearch.MinimumSize = New System.Drawing.Size(0, 95)
        Me.PanelSearch.Name = "PanelSearch"
        Me.PanelSearch.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelSearch.Size = New System.Drawing.Size(787, 139)
        Me.PanelSearch.TabIndex = 1
        '
        'FilterBar
        '
        Me.FilterBar.BackColor = System.Drawing.SystemColors.Control
        Me.FilterBar.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FilterBar.ContextMenuHeader = Nothing
        Me.FilterBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterBar.FilterText = "WHERE"
        Me.FilterBar.HeaderDescription = "Description"
        Me.FilterBar.HeaderIcon = CType(resources.GetObject("FilterBar.HeaderIcon"), System.Drawing.Image)
        Me.FilterBar.HeaderTitle = "KryptonHeader1"
        Me.FilterBar.Image = Nothing
        Me.FilterBar.IsLoadSaveVisible = True
        Me.FilterBar.IsSyntaxVisible = True
        Me.FilterBar.Location = New System.Drawing.Point(0, 0)
        Me.FilterBar.Margin = New System.Windows.Forms.Padding(4)
        Me.FilterBar.MaximumSize = New System.Drawing.Size(2000, 0)
        Me.FilterBar.MinimumSize = New System.Drawing.Size(0, 125)
        Me.FilterBar.Name = "FilterBar"
        Me.FilterBar.Size = New System.Drawing.Size(787, 139)
        Me.FilterBar.SplitterDistance = 565
        Me.FilterBar.TabIndex = 0
        '
        'Gebiete_List
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer)
        Me.Name = "Gebiete_List"
        Me.Size = New System.Drawing.Size(787, 472)
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        CType(Me.PanelGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGrid.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSearch.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' InitializeComponent assigns these WithEvents fields. Any Handles clause on them binds to
    ''' whatever control is currently assigned, so replacing one moves the event wiring to the new
    ''' instance.
    ''' </summary>
    Friend WithEvents FilterBar As Standard.Controls.FilterBar
    ''' <summary>
    ''' This is the only field created with the components container as its owner; every other field
    ''' here is reached through the Controls tree instead.
    ''' </summary>
    Friend WithEvents ToolTip1 As ToolTip
    ''' <summary>
    ''' The grid fills PanelGrid and allows multiple selected rows, so handlers of selection and
    ''' menu commands may receive more than one row.
    ''' </summary>
    Friend WithEvents GridGroupingControl As Standard.Controls.GridGroupingEx
    ''' <summary>
    ''' Panel2 is the fixed panel, so resizing the whole control changes only the height of the grid
    ''' panel while the search panel keeps its height.
    ''' </summary>
    Friend WithEvents SplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents PanelGrid As ComponentFactory.Krypton.Toolkit.KryptonPanel
    ''' <summary>
    ''' The search panel fills Panel2 and holds only the filter bar, which fills it in turn.
    ''' </summary>
    Friend WithEvents PanelSearch As ComponentFactory.Krypton.Toolkit.KryptonPanel

#Region " Allgemeine Deklarationen "
    ''' <summary>
    ''' The control raises these events to its host rather than acting on them itself. An event with
    ''' no subscriber does nothing when it is raised.
    ''' </summary>
    Public Event ListLoaded As ListLoadedEventHandler
    Public Event SelectionChanged As SelectionChangedEventHandler
    Public Event CellDoubleClick As CellDoubleClickEventHandler
    Public Event CellClick As CellClickEventHandler
    Public Event EditItems As EditItemsEventHandler
    Public Event SQLStatement_Save As SQLStatement_SaveEventHandler
    Public Event SQLStatement_Load As SQLStatement_LoadEventHandler
    Public Event SQLStatement_SyntaxClicked As SQLStatement_SyntaxClickedEventHandler
    Public Event SQLStatement_Show As SQLStatement_ShowEventHandler
    ''' <summary>
    ''' The four SetNewGeometrie events match the list menu IDs for shape (200006), GPX (200007),
    ''' KML (200045) and digitizing (200022).
    ''' </summary>
    Public Event SetNewGeometrieByShape As SetNewGeometrieByShapeEventHandler
    Public Event SetNewGeometrieByGPX As SetNewGeometrieByGPXEventHandler
    Public Event SetNewGeometrieByKML As SetNewGeometrieByKMLEventHandler
    Public Event SetNewGeometrieByDigitalisieren As SetNewGeometrieByDigitalisierenEventHandler
    Public Event OrtSelected As OrtSelectedEventHandler
    Public Event ShowInMap As ShowInMapEventHandler
    Public Event ShowInTree As ShowInTreeEventHandler
    Public Event DeleteOrt As DeleteOrtEventHandler
    Public Event EditOrt As EditOrtEventHandler
    Public Event EditSpecies As EditSpeciesEventHandler
    Public Event EditOrtstypen As EditOrtstypenEventHandler
    ''' <summary>
    ''' Each export event has a matching list menu constant, for example ExportGeoPackage and
    ''' cCMenu_List_ExportGeopackage (200068).
    ''' </summary>
    Public Event ExportShapeFile As ExportShapeFileEventHandler
    Public Event ExportGeoPackage As ExportGeoPackageEventHandler
    Public Event ExportKMLFile As ExportKMLFileEventHandler
    Public Event ExportFiles As ExportFilesEventHandler
    Public Event ExportGPXFile As ExportGPXFileEventHandler
    Public Event ShowInGmapMap As ShowInGmapMapEventHandler
    Public Event SearchBeobachtungen As SearchBeobachtungenEventHandler
    Public Event SetLockStatus As SetLockStatusEventHandler
    Public Event SetOffiziellStatus As SetOffiziellStatusEventHandler
    ''' <summary>
    ''' ShowWaitBar and CloseWaitBar are separate events, so a host that shows a wait bar on the
    ''' first must also handle the second to close it.
    ''' </summary>
    Public Event ShowWaitBar As ShowWaitBarEventHandler
    Public Event CloseWaitBar As CloseWaitBarEventHandler
    Public Event OrtRenamed As OrtRenamedEventHandler
    Public Event OrtChanged As OrtChangedEventHandler

#Region " Konstanten für Menüs "
#Region "ContextMenu_List"
    ''' <summary>
    ''' List menu command IDs start at 200001 and filter bar IDs start at 100001, so the two sets
    ''' never share a value. Some numbers in this range are skipped, such as 200010 and 200011. A
    ''' new command needs a number not used by any constant here.
    ''' </summary>
    Private Const cCMenu_List_SetFilter_Seperator As Integer = 200001
    ''' <summary>
    ''' SetFilter (200002) directly follows its separator ID (200001).
    ''' </summary>
    Private Const cCMenu_List_SetFilter As Integer = 200002
    Private Const cCMenu_List_CopyValue As Integer = 200003
    Private Const cCMenu_List_EditOrt As Integer = 200004
    Private Const cCMenu_List_DeleteOrt As Integer = 200005
    ''' <summary>
    ''' The SetGeometrieBy IDs are not consecutive: shape and GPX are 200006 and 200007, digitizing
    ''' is 200022 and KML is 200045.
    ''' </summary>
    Private Const cCMenu_List_SetGeometrieByShape As Integer = 200006
    Private Const cCMenu_List_SetGeometrieByGPX As Integer = 200007
    Private Const cCMenu_List_ShowInTree As Integer = 200008
    Private Const cCMenu_List_ShowInMap As Integer = 200009
    Private Const cCMenu_List_AddOrtstyp As Integer = 200012
    Private Const cCMenu_List_EditOrtstyp As Integer = 200014
    Private Const cCMenu_List_ExportGPXFile As Integer = 200015
    Private Const cCMenu_List_ExportShapeFile As Integer = 200017
    Private Const cCMenu_List_SearchBeobachtungen As Integer = 200018
    Private Const cCMenu_List_ExportExcel As Integer = 200019
    Private Const cCMenu_List_SearchBeobachtungenWithChilds As Integer = 200020
    Private Const cCMenu_List_SetGeometrieByDigi As Integer = 200022
    Private Const cCMenu_List_AddForExport As Integer = 200026
    Private Const cCMenu_List_ClearForExport As Integer = 200027
    ''' <summary>
    ''' IDs 200029 to 200031 form one group, a parent entry followed by its Ein and Aus entries, in
    ''' that order.
    ''' </summary>
    Private Const cCMenu_List_Aenderungsschutz As Integer = 200029
    Private Const cCMenu_List_AenderungsschutzEin As Integer = 200030
    Private Const cCMenu_List_AenderungsschutzAus As Integer = 200031
    ''' <summary>
    ''' The SubMenu and Seperator values are IDs too, so they must stay distinct from the command
    ''' IDs.
    ''' </summary>
    Private Const cCMenu_List_SubMenu_Geometrie As Integer = 200033
    ''' <summary>
    ''' The geometry submenu separator (200034) directly follows the submenu ID it belongs to
    ''' (200033).
    ''' </summary>
    Private Const cCMenu_List_SubMenu_Geometrie_Seperator As Integer = 200034
    Private Const cCMenu_List_SubMenu_Export As Integer = 200035
    Private Const cCMenu_List_SubMenu_ExportMarkierung As Integer = 200036
    Private Const cCMenu_List_SubMenu_Ortstypen As Integer = 200037
    Private Const cCMenu_List_ExportKMLFile As Integer = 200038
    Private Const cCMenu_List_ShowInGMapMap As Integer = 200039
    Private Const cCMenu_List_EditData As Integer = 200040
    Private Const cCMenu_List_EditFiles As Integer = 200041
    Private Const cCMenu_List_EditFilesAdd As Integer = 200042
    Private Const cCMenu_List_EditFilesSelect As Integer = 200043
    Private Const cCMenu_List_ExportFiles As Integer = 200044
    Private Const cCMenu_List_SetGeometrieByKML As Integer = 200045
    ''' <summary>
    ''' IDs 200046 to 200050 form the EditCloud group. The parent comes first, then SyncOn, the two
    ''' resets and SyncOff.
    ''' </summary>
    Private Const cCMenu_List_EditCloud As Integer = 200046
    Private Const cCMenu_List_EditCloud_SyncOn As Integer = 200047
    Private Const cCMenu_List_EditCloud_Reset_Upload As Integer = 200048
    Private Const cCMenu_List_EditCloud_Reset_Download As Integer = 200049
    Private Const cCMenu_List_EditCloud_SyncOff As Integer = 200050
    ''' <summary>
    ''' The Offiziell group uses the same three-ID pattern as the lock group: parent 200051, then
    ''' Ein 200052 and Aus 200053.
    ''' </summary>
    Private Const cCMenu_List_Offiziell As Integer = 200051
    Private Const cCMenu_List_OffiziellEin As Integer = 200052
    Private Const cCMenu_List_OffiziellAus As Integer = 200053
    ''' <summary>
    ''' RemoveForExport (200054) is not numbered next to AddForExport (200026) or ClearForExport
    ''' (200027), so a lookup by range does not find all export marking IDs.
    ''' </summary>
    Private Const cCMenu_List_RemoveForExport As Integer = 200054
    ''' <summary>
    ''' IDs 200055 to 200057 form the EditFilter group as parent, On and Off.
    ''' </summary>
    Private Const cCMenu_List_EditFilter As Integer = 200055
    Private Const cCMenu_List_EditFilterOn As Integer = 200056
    Private Const cCMenu_List_EditFilterOff As Integer = 200057
    Private Const cCMenu_List_CopyGeometrie As Integer = 200058
    Private Const cCMenu_List_CopyGeometrieWKT As Integer = 200059
    ''' <summary>
    ''' The WithChilds variants of add and remove for export are 200061 and 200062, and 200060 is
    ''' skipped.
    ''' </summary>
    Private Const cCMenu_List_AddForExportWithChilds As Integer = 200061
    Private Const cCMenu_List_RemoveForExportWithChilds As Integer = 200062
    ''' <summary>
    ''' IDs 200063 to 200065 form the CopyKeyValues group: the parent, then one entry for each key
    ''' column named in the constant.
    ''' </summary>
    Private Const cCMenu_List_CopyKeyValues As Integer = 200063
    Private Const cCMenu_List_CopyKeyValues_GUID_Ort As Integer = 200064
    Private Const cCMenu_List_CopyKeyValues_ID_Ort_FFH_BFN As Integer = 200065
    ''' <summary>
    ''' The spatial query separator (200067) directly follows its entry (200066).
    ''' </summary>
    Private Const cCMenu_List_SpatialQuery As Integer = 200066
    Private Const cCMenu_List_SpatialQuery_Seperator As Integer = 200067
    Private Const cCMenu_List_ExportGeopackage As Integer = 200068
    Private Const cCMenu_List_PasteGeometry As Integer = 200069
    Private Const cCMenu_List_PasteGeometryWKT As Integer = 200070
    Private Const cCMenu_List_CopyGeometryBase64String As Integer = 200071
    Private Const cCMenu_List_ClearGeometry As Integer = 200072
    ''' <summary>
    ''' 200073 is the highest list menu ID declared, so any value from 200074 up is free of every
    ''' constant in this block.
    ''' </summary>
    Private Const cCMenu_List_ShowInGMapMapWithChilds As Integer = 200073
#End Region

#Region " Texte und Symbole für ContextMenu_FilterBar "
    ''' <summary>
    ''' Filter bar command IDs run from 100001 to 100013, with 100005 skipped. They must not overlap
    ''' the 200000 range of the list menu.
    ''' </summary>
    Private Const cCMenu_FilterBar_CountItems As Integer = 100001
    Private Const cCMenu_FilterBar_SyntaxCheck As Integer = 100002
    Private Const cCMenu_FilterBar_ClearFilter As Integer = 100003
    Private Const cCMenu_FilterBar_ShowSQLStatements As Integer = 100004
    Private Const cCMenu_FilterBar_LoadSQLStatement As Integer = 100006
    Private Const cCMenu_FilterBar_SaveSQLStatement As Integer = 100007
    Private Const cCMenu_FilterBar_ResetFilter As Integer = 100008
    Private Const cCMenu_FilterBar_ShowLastSQLStatement As Integer = 100009
    ''' <summary>
    ''' IDs 100010 to 100012 are the three font size choices, and their parent entry is 100013,
    ''' numbered after them.
    ''' </summary>
    Private Const cCMenu_FilterBar_FontSize_Small As Integer = 100010
    Private Const cCMenu_FilterBar_FontSize_Medium As Integer = 100011
    Private Const cCMenu_FilterBar_FontSize_Large As Integer = 100012
    ''' <summary>
    ''' 100013 is the highest filter bar ID, well below the 200001 start of the list menu range.
    ''' </summary>
    Private Const cCMenu_FilterBar_FontSize As Integer = 100013
#End Region

#End Region


#Region " Objektvariablen "

    Private _App As clsApplication

    Private _Orte As clsOrteList

    Private _ImageList As ImageList

#End Region

#Region " Öffentliche Eigenschaften "

#End Region

#End Region
End Class
