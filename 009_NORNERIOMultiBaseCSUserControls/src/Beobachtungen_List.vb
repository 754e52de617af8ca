' Lays out a list control. A split container fills the control: its upper panel holds a hidden
' 26-pixel header strip above a grid that fills the rest, and its lower panel starts collapsed.
' The class also declares the events it raises to its host and private state fields, namely
' context menus, list data, flags, image lists and cached settings, which start as Nothing, False
' or fixed text. InitializeComponent creates the controls, then suspends layout and begins
' initialization on the containers and the grid. It sets properties and parents, and only at the
' end ends initialization and resumes layout, so the settings take effect together instead of one
' layout pass per change.
Imports System.Collections.Concurrent
Imports NORNERIO.MultiBaseCS.Controls
Imports NetTopologySuite.Geometries
Imports System.Windows.Forms
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.PDF.Paper
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls.DistributionEditor
Imports NORNERIO.MultiBaseCS.Overlays
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Grouping
Imports Syncfusion.Shared
Imports Syncfusion.Windows.Forms.Grid
Imports DotSpatial.Symbology
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports DevExpress.XtraEditors
Imports GMap.NET
Imports DevExpress.XtraBars
Imports NORNERIO.MultiBaseCS.Functions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Beobachtungen_List
    Inherits System.Windows.Forms.UserControl

    Private Const cRegistryName As String = "UserControls.Beobachtungen_List"

    ''' <summary>
    ''' A host only needs to handle the events it cares about, because raising an event with no
    ''' handlers does nothing in Visual Basic.
    ''' </summary>
    Public Event ShowEingabe As ShowEingabeEventHandler
    Public Event ShowGroup As ShowGroupEventHandler
    Public Event ShowAddIn As ShowAddInEventHandler
    Public Event EditItems As EditItemsEventHandler
    Public Event EditOrt As EditOrtEventHandler
    Public Event ShowOrt As ShowOrtEventHandler
    Public Event ShowInMap As ShowInMapEventHandler
    Public Event ShowInOverViewMap As ShowInOverViewMapEventHandler
    Public Event ShowInGmapMap As ShowInGmapMapEventHandler
    Public Event ListLoaded As ListLoadedEventHandler
    Public Event SetDescription As SetDescriptionEventHandler
    Public Event SQLStatement_Show As SQLStatement_ShowEventHandler
    Public Event SQLStatement_Save As SQLStatement_SaveEventHandler
    Public Event SQLStatement_Load As SQLStatement_LoadEventHandler
    Public Event SQLStatement_SyntaxClicked As SQLStatement_SyntaxClickedEventHandler
    Public Event SelectionChanged As SelectionChangedEventHandler
    Public Event AddToEtikettendruck As AddToEtikettendruckEventHandler
    Public Event EditBirdBaseItem As EditBirdBaseItemEventHandler
    Public Event DBFFileLoaded As DBFFileLoadedEventHandler
    Public Event ShowWaitBar As ShowWaitBarEventHandler
    Public Event CloseWaitBar As CloseWaitBarEventHandler
    Public Event RunUserCode As RunUserCodeEventHandler
    Public Event ShowLiteraturArt As ShowLiteraturArtEventHandler
    Public Event ShowLiteraturBeobachtung As ShowLiteraturBeobachtungEventHandler
    Public Event DeleteItems As DeleteItemsEventHandler
    Public Event MoveItemsToBasket As MoveItemsToBasketEventHandler
    Public Event SearchBeobachtungen As SearchBeobachtungenEventHandler

    ''' <summary>
    ''' InitializeComponent creates none of these six, so each stays Nothing until something assigns
    ''' it.
    ''' </summary>
    Private WithEvents _ContextMenu As System.Windows.Forms.ContextMenuStrip = Nothing
    Private WithEvents _ContextMenuSQLList As System.Windows.Forms.ContextMenuStrip = Nothing
    Private WithEvents _ContextMenuFilterBar As System.Windows.Forms.ContextMenuStrip = Nothing
    Private WithEvents _ContextMenuPapierkorb As System.Windows.Forms.ContextMenuStrip = Nothing
    Private WithEvents _ColSelection As frmColumnSelection = Nothing
    Private WithEvents _FilterBar As NORNERIO.Standard.Controls.FilterBar = Nothing
    ''' <summary>
    ''' Because the field is declared WithEvents, assigning a new list moves the Handles
    ''' bindings to that instance. Setting it to Nothing stops those events.
    ''' </summary>
    Private WithEvents _Beobachtungen As clsBeobachtungenList = Nothing
    ''' <summary>
    ''' This field is Shared, so one icon painter serves every instance of the list.
    ''' </summary>
    Private Shared _IconPainter As Syncfusion.Drawing.IconPaint
    Private _App As clsApplication = Nothing
    Private _BeobachtungenData As List(Of clsBeobachtungData) = Nothing
    Private _IsInit As Boolean = False
    Private _IsInitEditControl As Boolean = False
    Private _IsFilterPrepared As Boolean = False
    ''' <summary>
    ''' Starts True, matching the IsToolTipVisible value that InitializeComponent gives the grid.
    ''' </summary>
    Private _IsToolTipVisible As Boolean = True
    Private _IsContextMenuEnabled As Boolean = True
    Private _MustReload As Boolean = False
    Private _KategorieIconsField As String = ""
    ''' <summary>
    ''' The export tab name and file name start with the same text but are separate fields, so
    ''' changing one leaves the other as it is.
    ''' </summary>
    Private _ExportTabName As String = "Beobachtungen"
    Private _ExportFileName As String = "Beobachtungen"
    Private _TrefferText As String = ""
    Private _IsSQLQuery As Boolean = False
    Private _CanShowFilterBar As Boolean = False
    Private _LastUsedQuery As String = ""
    Private _FilterBar_HasBatBaseItems As Boolean = False
    Private _SelectionInProgress As Boolean = False
    Private _Dataset As DataSet = Nothing

    ''' <summary>
    ''' Both image lists start as Nothing, and neither is added to the components container.
    ''' </summary>
    Private _ImageList_KategorieIcons As System.Windows.Forms.ImageList = Nothing
    Private _ImageList_Liste As System.Windows.Forms.ImageList = Nothing

    ''' <summary>
    ''' Each of the two settings here has a Cache field and a Loaded field, and all four start
    ''' False.
    ''' </summary>
    Private _IsUseSimpleSyntaxHelpCache As Boolean = False
    Private _IsUseSimpleSyntaxHelpLoaded As Boolean = False
    Private _IsShowSQLFilterCache As Boolean = False
    Private _IsShowSQLFilterLoaded As Boolean = False

#Region " Initialize "

    ''' <summary>
    ''' Every designer control field stays Nothing until InitializeComponent has run, so nothing
    ''' may touch them before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base class is disposed even when disposing the
        ' component container throws.
        Try
            ' Owned components are released only on an explicit Dispose call, not when the
            ' finalizer runs.
            If disposing AndAlso components IsNot Nothing Then
                ' Besides any other components the container holds, this releases the ToolTip,
                ' which is the only control InitializeComponent creates with Me.components as its
                ' container.
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Beobachtungen_List))
        Me.SplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PanelGrid = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.PanelHeader = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lblHeader = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.picHeader = New System.Windows.Forms.PictureBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.SuspendLayout()
        CType(Me.PanelGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGrid.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelHeader.SuspendLayout()
        CType(Me.picHeader, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer.Panel1.Controls.Add(Me.PanelHeader)
        CType(Me.SplitContainer.Panel1, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        CType(Me.SplitContainer.Panel2, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitContainer.Panel2Collapsed = True
        Me.SplitContainer.Panel2MinSize = 120
        Me.SplitContainer.Size = New System.Drawing.Size(794, 459)
        Me.SplitContainer.SplitterDistance = 315
        Me.SplitContainer.TabIndex = 8
        '
        'PanelGrid
        '
        Me.PanelGrid.Controls.Add(Me.GridGroupingControl)
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGrid.Location = New System.Drawing.Point(0, 26)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelGrid.Size = New System.Drawing.Size(794, 433)
        Me.PanelGrid.TabIndex = 2
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowDropDBFFiles = True
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = False
        Me.GridGroupingControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 100
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = True
        Me.GridGroupingControl.IsSetColumnsCaptions = True
        Me.GridGroupingControl.IsSetColumnsPosition = True
        Me.GridGroupingControl.IsSetColumnsWidth = True
        Me.GridGroupingControl.IsSetVisibleColumns = True
        Me.GridGroupingControl.IsShowFilterBar = True
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.IsUseAlternatingRowColor = True
        Me.GridGroupingControl.IsUseAutoColumnWidths = False
        Me.GridGroupingControl.IsUseGridLines = False
        Me.GridGroupingControl.IsUseInternColumnRemove = False
        Me.GridGroupingControl.IsUseInternColumnSelection = False
        Me.GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = CType(4, Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder)
        Me.GridGroupingControl.Size = New System.Drawing.Size(794, 433)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 5
        Me.GridGroupingControl.TableDescriptor.AllowEdit = False
        Me.GridGroupingControl.TableOptions.DrawTextWithGdiInterop = True
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.TopRowIndex = 2
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "1.0.5.968"
        Me.GridGroupingControl.WantTabKey = False
        '
        'PanelHeader
        '
        Me.PanelHeader.Controls.Add(Me.lblHeader)
        Me.PanelHeader.Controls.Add(Me.picHeader)
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeader.Name = "PanelHeader"
        Me.PanelHeader.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelHeader.Size = New System.Drawing.Size(794, 26)
        Me.PanelHeader.StateNormal.Color1 = System.Drawing.Color.White
        Me.PanelHeader.StateNormal.Color2 = System.Drawing.Color.White
        Me.PanelHeader.TabIndex = 3
        Me.PanelHeader.Visible = False
        '
        'lblHeader
        '
        Me.lblHeader.Location = New System.Drawing.Point(26, 3)
        Me.lblHeader.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(26, 20)
        Me.lblHeader.TabIndex = 17
        Me.lblHeader.Values.Text = "bis"
        '
        'picHeader
        '
        Me.picHeader.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.picHeader.Dock = System.Windows.Forms.DockStyle.Left
        Me.picHeader.Location = New System.Drawing.Point(0, 0)
        Me.picHeader.Name = "picHeader"
        Me.picHeader.Size = New System.Drawing.Size(26, 26)
        Me.picHeader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picHeader.TabIndex = 0
        Me.picHeader.TabStop = False
        '
        'Beobachtungen_List
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer)
        Me.Name = "Beobachtungen_List"
        Me.Size = New System.Drawing.Size(794, 459)
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        CType(Me.PanelGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGrid.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelHeader.ResumeLayout(False)
        Me.PanelHeader.PerformLayout()
        CType(Me.picHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' The lower panel starts collapsed. Because Panel2 is the fixed panel, resizing the
    ''' control changes only the grid area, and an opened lower panel is at least 120 pixels
    ''' high.
    ''' </summary>
    Friend WithEvents SplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    ''' <summary>
    ''' PanelGrid is added to Panel1 before PanelHeader, so the header sits further back in the
    ''' z-order. Docking lays out the back-most control first, which puts the header at the top
    ''' before the grid's Fill docking takes the space that is left.
    ''' </summary>
    Friend WithEvents PanelGrid As ComponentFactory.Krypton.Toolkit.KryptonPanel
    ''' <summary>
    ''' The grid is read-only and cannot edit cells. Changes to records go through the raised
    ''' events instead.
    ''' </summary>
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The header line is hidden at first. When it is shown it takes 26 pixels at the top, and
    ''' the grid panel fills the remaining space.
    ''' </summary>
    Friend WithEvents PanelHeader As ComponentFactory.Krypton.Toolkit.KryptonPanel
    ''' <summary>
    ''' Docked left at 26 by 26 pixels, the picture spans the full height of the header and centers
    ''' its image without scaling it.
    ''' </summary>
    Friend WithEvents picHeader As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The label starts at x 26, directly to the right of the 26-pixel picture, and its designer
    ''' text is only its initial value.
    ''' </summary>
    Friend WithEvents lblHeader As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
