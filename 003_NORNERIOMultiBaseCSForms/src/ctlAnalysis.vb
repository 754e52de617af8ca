' Sets up an analysis control. A grouping grid and a chart sit inside a panel that fills the
' remaining space, with a dropdown search field in a header panel above and a filter bar and
' status strip docked below. InitializeComponent places all property setting between
' BeginInit/SuspendLayout and the matching EndInit/ResumeLayout calls, so layout runs once at the
' end rather than after each assignment. The status strip is added to Controls last, so under
' WinForms docking it takes the bottom edge first and the filter bar stacks above it. The class
' also holds the state fields, host events and context menu IDs the control works with.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Syncfusion.Chart
Imports Syncfusion.Pdf.Parsing
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is only created when the designer adds components that need it, so it
            ' may be Nothing. It is touched only when disposing is True, because a finalizer call
            ' must not reach other managed objects.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' MyBase.Dispose sits in Finally so the base control is released even if disposing the
            ' component container throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlAnalysis))
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.ChartControl = New Syncfusion.Windows.Forms.Chart.ChartControl()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SimpleFilterBar = New NORNERIO.Standard.Controls.SimpleFilterBar()
        Me.panMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.panFilterHeader = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtFilterHeader = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip.SuspendLayout()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        CType(Me.panFilterHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panFilterHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowDropDBFFiles = False
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = True
        Me.GridGroupingControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 80
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = False
        Me.GridGroupingControl.IsSetColumnsCaptions = True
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
        Me.GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.[Default]
        Me.GridGroupingControl.Location = New System.Drawing.Point(33, 3)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.AlwaysVisible
        Me.GridGroupingControl.Size = New System.Drawing.Size(302, 242)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 0
        Me.GridGroupingControl.Text = "GridGroupingControl1"
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "9.104.0.20"
        '
        'ChartControl
        '
        Me.ChartControl.ChartArea.CursorLocation = New System.Drawing.Point(0, 0)
        Me.ChartControl.ChartArea.CursorReDraw = False
        Me.ChartControl.ChartInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.PatternStyle.None, System.Drawing.SystemColors.WindowText, System.Drawing.Color.Transparent)
        Me.ChartControl.DataSourceName = "[none]"
        Me.ChartControl.IsWindowLess = False
        Me.ChartControl.Legend.Location = New System.Drawing.Point(202, 75)
        Me.ChartControl.Localize = Nothing
        Me.ChartControl.Location = New System.Drawing.Point(353, 3)
        Me.ChartControl.Name = "ChartControl"
        Me.ChartControl.PrimaryXAxis.LogLabelsDisplayMode = Syncfusion.Windows.Forms.Chart.LogLabelsDisplayMode.Default
        Me.ChartControl.PrimaryXAxis.Margin = True
        Me.ChartControl.PrimaryYAxis.LogLabelsDisplayMode = Syncfusion.Windows.Forms.Chart.LogLabelsDisplayMode.Default
        Me.ChartControl.PrimaryYAxis.Margin = True
        Me.ChartControl.Size = New System.Drawing.Size(311, 242)
        Me.ChartControl.TabIndex = 1
        Me.ChartControl.Text = "ChartControl1"
        Me.ChartControl.Title.Name = "Default"
        Me.ChartControl.Titles.Add(Me.ChartControl.Title)
        Me.ChartControl.VisualTheme = ""
        '
        'StatusStrip
        '
        Me.StatusStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 465)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.Size = New System.Drawing.Size(755, 22)
        Me.StatusStrip.SizingGrip = False
        Me.StatusStrip.TabIndex = 2
        Me.StatusStrip.Text = "StatusStrip"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(740, 17)
        Me.lblStatus.Spring = True
        Me.lblStatus.Text = "ToolStripStatusLabel1"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SimpleFilterBar
        '
        Me.SimpleFilterBar.AllowChangeWildCardModus = False
        Me.SimpleFilterBar.AllowKlammern = False
        Me.SimpleFilterBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SimpleFilterBar.AutoStartSearch = True
        Me.SimpleFilterBar.BackColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BackgroundColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt
        Me.SimpleFilterBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SimpleFilterBar.ExcludeColumns = CType(resources.GetObject("SimpleFilterBar.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.FieldCaptions = CType(resources.GetObject("SimpleFilterBar.FieldCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.SimpleFilterBar.FilterText = ""
        Me.SimpleFilterBar.HeaderDescription = "Description"
        Me.SimpleFilterBar.HeaderIcon = CType(resources.GetObject("SimpleFilterBar.HeaderIcon"), System.Drawing.Image)
        Me.SimpleFilterBar.HeaderTitle = "KryptonHeader1"
        Me.SimpleFilterBar.Image = Nothing
        Me.SimpleFilterBar.KeyFieldName = ""
        Me.SimpleFilterBar.Location = New System.Drawing.Point(0, 370)
        Me.SimpleFilterBar.Margin = New System.Windows.Forms.Padding(4)
        Me.SimpleFilterBar.MaximumSize = New System.Drawing.Size(2000, 0)
        Me.SimpleFilterBar.MaxRows = 0
        Me.SimpleFilterBar.MinimumSize = New System.Drawing.Size(0, 95)
        Me.SimpleFilterBar.Name = "SimpleFilterBar"
        Me.SimpleFilterBar.NumericFields = CType(resources.GetObject("SimpleFilterBar.NumericFields"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.ReturnBindingSource = True
        Me.SimpleFilterBar.ShowFieldSelector = True
        Me.SimpleFilterBar.Size = New System.Drawing.Size(755, 95)
        Me.SimpleFilterBar.TabIndex = 3
        Me.SimpleFilterBar.WildCardModus = NORNERIO.Standard.Controls.SimpleFilterBar.eWildCardModus.VornUndHinten
        '
        'panMain
        '
        Me.panMain.Controls.Add(Me.GridGroupingControl)
        Me.panMain.Controls.Add(Me.ChartControl)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 39)
        Me.panMain.Name = "panMain"
        Me.panMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panMain.Size = New System.Drawing.Size(755, 331)
        Me.panMain.TabIndex = 4
        '
        'panFilterHeader
        '
        Me.panFilterHeader.Controls.Add(Me.txtFilterHeader)
        Me.panFilterHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.panFilterHeader.Location = New System.Drawing.Point(0, 0)
        Me.panFilterHeader.Name = "panFilterHeader"
        Me.panFilterHeader.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.panFilterHeader.Size = New System.Drawing.Size(755, 39)
        Me.panFilterHeader.TabIndex = 5
        '
        'txtFilterHeader
        '
        Me.txtFilterHeader.AllowedChars = ""
        Me.txtFilterHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilterHeader.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFilterHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFilterHeader.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFilterHeader.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFilterHeader.ButtonTabStop = False
        Me.txtFilterHeader.ButtonToolTip = ""
        Me.txtFilterHeader.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFilterHeader.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtFilterHeader.ContextMenuInt = Nothing
        Me.txtFilterHeader.DisplayMember = ""
        Me.txtFilterHeader.DisplayText = ""
        Me.txtFilterHeader.DropDownWidth = 80
        Me.txtFilterHeader.EingabeToolTip = ""
        Me.txtFilterHeader.Einheit = "Label1"
        Me.txtFilterHeader.EinheitWidth = 30
        Me.txtFilterHeader.ForeColor = System.Drawing.Color.Coral
        Me.txtFilterHeader.IsButtonEnabled = True
        Me.txtFilterHeader.IsButtonVisible = False
        Me.txtFilterHeader.IsCheckForDistinctValues = True
        Me.txtFilterHeader.IsCheckForListItems = False
        Me.txtFilterHeader.IsDisableEvents = False
        Me.txtFilterHeader.IsEinheitVisible = False
        Me.txtFilterHeader.IsLabelBold = False
        Me.txtFilterHeader.IsLabelVisible = True
        Me.txtFilterHeader.IsMultiLine = False
        Me.txtFilterHeader.IsReadOnly = False
        Me.txtFilterHeader.IsShowActiveBackColor = False
        Me.txtFilterHeader.IsSorted = True
        Me.txtFilterHeader.IsUseAdjustWidthComboBox = True
        Me.txtFilterHeader.Label = "Wert suchen"
        Me.txtFilterHeader.LabelWidth = 169
        Me.txtFilterHeader.Location = New System.Drawing.Point(11, 8)
        Me.txtFilterHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.txtFilterHeader.MaxLength = 0
        Me.txtFilterHeader.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFilterHeader.Name = "txtFilterHeader"
        Me.txtFilterHeader.OLEDBConnection = Nothing
        Me.txtFilterHeader.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFilterHeader.SelectOnFocus = True
        Me.txtFilterHeader.SelectSQL = ""
        Me.txtFilterHeader.Size = New System.Drawing.Size(732, 21)
        Me.txtFilterHeader.TabIndex = 1
        Me.txtFilterHeader.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFilterHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFilterHeader.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtFilterHeader.TextColor = System.Drawing.Color.Black
        Me.txtFilterHeader.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtFilterHeader.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.txtFilterHeader.Value = ""
        Me.txtFilterHeader.ValueMember = ""
        '
        'ctlAnalysis
        '
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panFilterHeader)
        Me.Controls.Add(Me.SimpleFilterBar)
        Me.Controls.Add(Me.StatusStrip)
        Me.Name = "ctlAnalysis"
        Me.Size = New System.Drawing.Size(755, 487)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        CType(Me.panFilterHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFilterHeader.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' These are Friend, so code in the same assembly can reach them but a host outside it cannot.
    ''' WithEvents lets Handles clauses bind to them.
    ''' </summary>
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SimpleFilterBar As Standard.Controls.SimpleFilterBar
    Friend WithEvents panMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents panFilterHeader As ComponentFactory.Krypton.Toolkit.KryptonPanel
    ''' <summary>
    ''' Public, so a host can work with the grid directly. Because it is WithEvents, assigning a new
    ''' control moves the Handles-bound handlers to it.
    ''' </summary>
    Public WithEvents GridGroupingControl As GridGroupingEx
    ''' <summary>
    ''' The same applies to the chart: it is public and its handlers follow whatever control is
    ''' assigned.
    ''' </summary>
    Public WithEvents ChartControl As Syncfusion.Windows.Forms.Chart.ChartControl
    Friend WithEvents txtFilterHeader As Eingabe

    Private Const cRegistryName As String = "Forms.ctlAnalysis"

#Region " Member-Variablen "

    ''' <summary>
    ''' These references start as Nothing, and InitializeComponent sets none of them, so they must
    ''' be assigned before use.
    ''' </summary>
    Private _App As clsApplication
    Private _SpatialData As clsSpatialData
    Private _GUIDs As clsGUIDCollection

    Private _BatBaseArtenZeitraum As clsBatBaseArtenZeitraum
    ''' <summary>
    ''' Nullable dates, so every read of these fields must handle Nothing.
    ''' </summary>
    Private _BatBase_Zeitraum_Winter_Start As Date?
    Private _BatBase_Zeitraum_Winter_Ende As Date?

    ''' <summary>
    ''' A DotSpatial shapefile held by reference; it stays Nothing until something assigns it.
    ''' </summary>
    Private _Biber_ShapeFile As Shapefile

    Private _GroupListFields As clsGroupList.udtGroupListFields
    ''' <summary>
    ''' The wolf date bounds are nullable too and need the same Nothing check.
    ''' </summary>
    Private _Wolf_DatumStart As Date?
    Private _Wolf_DatumEnde As Date?
    ''' <summary>
    ''' This list and the species ID list below start as Nothing until assigned, so every read must
    ''' check before iterating.
    ''' </summary>
    Private _Wolf_IDs_Territorium As List(Of Integer)

    Private _SPAIDsArten As List(Of Integer)

#End Region

    Private Const cDBQueryLength As Integer = 10000

#Region " Kontextmenüfunktionen mit Zugriff durch frmMap "

    ''' <summary>
    ''' Hosts subscribe to these events, so the control itself does no status or search work for
    ''' them.
    ''' </summary>
    Public Event RefreshStatusBar As RefreshStatusBarEventHandler
    Public Event SearchBeobachtungen As SearchBeobachtungenEventHandler
    Public Event SearchOrte As SearchOrteEventHandler

    ''' <summary>
    ''' Context menu item IDs, separators included, are public so code outside this control can
    ''' address items by number. Keep every value distinct in this range or the wrong item will be
    ''' found.
    ''' </summary>
    Public Const cCMenu_CopyValue As Integer = 10001
    Public Const cCMenu_ShowBeobachtungen As Integer = 10002
    Public Const cCMenu_ShowOrte As Integer = 10003
    Public Const cCMenu_ShowBeobachtungen_Seperator As Integer = 10004
    Public Const cCMenu_SetKorrekturElemente As Integer = 10005
    ''' <summary>
    ''' The values run from 10001 to 10010 with 10006 not assigned, so that number is still free for
    ''' a new item without clashing with an existing ID.
    ''' </summary>
    Public Const cCMenu_SetKorrekturElemente_Seperator As Integer = 10007
    Public Const cCMenu_Filtermarkierung_Set As Integer = 10008
    Public Const cCMenu_Filtermarkierung_Clear As Integer = 10009
    Public Const cCMenu_Filtermarkierung_Seperator As Integer = 10010

#End Region

End Class
