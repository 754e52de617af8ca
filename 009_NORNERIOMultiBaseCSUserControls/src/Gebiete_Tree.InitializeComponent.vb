Imports System.ComponentModel
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.DotSpatial
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Forms
Imports NORNERIO.Standard.GIS
Imports SF = System.Windows.Forms

Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Gebiete_Tree))
        Dim bar2 As Syncfusion.Windows.Forms.Tools.Navigation.Bar = New Syncfusion.Windows.Forms.Tools.Navigation.Bar()
        Dim bar1 As Syncfusion.Windows.Forms.Tools.Navigation.Bar = New Syncfusion.Windows.Forms.Tools.Navigation.Bar()
        Dim bar3 As Syncfusion.Windows.Forms.Tools.Navigation.Bar = New Syncfusion.Windows.Forms.Tools.Navigation.Bar()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.trvGebiete = New System.Windows.Forms.TreeView()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SimpleFilterBar = New NORNERIO.Standard.Controls.SimpleFilterBar()
        Me.NavigationView = New Syncfusion.Windows.Forms.Tools.NavigationView()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.NavigationView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.trvGebiete)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.SplitterMain.Panel1MinSize = 250
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.GridGroupingControl)
        Me.SplitterMain.Panel2.Controls.Add(Me.KryptonPanel)
        Me.SplitterMain.Panel2.Controls.Add(Me.NavigationView)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.SplitterMain.Panel2MinSize = 200
        Me.SplitterMain.Size = New System.Drawing.Size(888, 492)
        Me.SplitterMain.SplitterDistance = 250
        Me.SplitterMain.TabIndex = 5
        '
        'trvGebiete
        '
        Me.trvGebiete.AllowDrop = True
        Me.trvGebiete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvGebiete.FullRowSelect = True
        Me.trvGebiete.HideSelection = False
        Me.trvGebiete.Location = New System.Drawing.Point(0, 0)
        Me.trvGebiete.Name = "trvGebiete"
        Me.trvGebiete.Size = New System.Drawing.Size(250, 492)
        Me.trvGebiete.TabIndex = 0
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowDropDBFFiles = False
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = True
        Me.GridGroupingControl.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingControl.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 80
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControl.HeaderTextColor = System.Drawing.Color.Black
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
        Me.GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 22)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.WhenGridActive
        Me.GridGroupingControl.Size = New System.Drawing.Size(633, 372)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 7
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.TopLevelGroupOptions.ShowColumnHeaders = True
        Me.GridGroupingControl.TopRowIndex = 2
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "4.0.0.385"
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.SimpleFilterBar)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 394)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.KryptonPanel.Size = New System.Drawing.Size(633, 98)
        Me.KryptonPanel.TabIndex = 6
        '
        'SimpleFilterBar
        '
        Me.SimpleFilterBar.AllowChangeWildCardModus = False
        Me.SimpleFilterBar.AllowKlammern = True
        Me.SimpleFilterBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SimpleFilterBar.AutoStartSearch = True
        Me.SimpleFilterBar.BackColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BackgroundColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BindingSourceAdditionalFilter = ""
        Me.SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt
        Me.SimpleFilterBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SimpleFilterBar.ExcludeColumns = CType(resources.GetObject("SimpleFilterBar.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.FieldCaptions = CType(resources.GetObject("SimpleFilterBar.FieldCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.SimpleFilterBar.FilterText = ""
        Me.SimpleFilterBar.HeaderDescription = ""
        Me.SimpleFilterBar.HeaderIcon = Nothing
        Me.SimpleFilterBar.HeaderTitle = "Orte filtern"
        Me.SimpleFilterBar.Image = Nothing
        Me.SimpleFilterBar.KeyFieldName = ""
        Me.SimpleFilterBar.Location = New System.Drawing.Point(0, 0)
        Me.SimpleFilterBar.Margin = New System.Windows.Forms.Padding(4)
        Me.SimpleFilterBar.MaximumSize = New System.Drawing.Size(2000, 0)
        Me.SimpleFilterBar.MaxRows = 0
        Me.SimpleFilterBar.MinimumSize = New System.Drawing.Size(0, 95)
        Me.SimpleFilterBar.Name = "SimpleFilterBar"
        Me.SimpleFilterBar.NumericFields = CType(resources.GetObject("SimpleFilterBar.NumericFields"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.ReturnBindingSource = True
        Me.SimpleFilterBar.ShowFieldSelector = True
        Me.SimpleFilterBar.Size = New System.Drawing.Size(633, 98)
        Me.SimpleFilterBar.TabIndex = 3
        Me.SimpleFilterBar.WildCardModus = NORNERIO.Standard.Controls.SimpleFilterBar.eWildCardModus.Hinten
        '
        'NavigationView
        '
        Me.NavigationView.AllowEditMode = False
        bar1.Text = "bar"
        bar2.Bars.AddRange(New Syncfusion.Windows.Forms.Tools.Navigation.Bar() {bar1})
        bar2.Text = "bar"
        bar3.Text = "bar"
        Me.NavigationView.Bars.AddRange(New Syncfusion.Windows.Forms.Tools.Navigation.Bar() {bar2, bar3})
        Me.NavigationView.BeforeTouchSize = New System.Drawing.Size(633, 22)
        Me.NavigationView.Dock = System.Windows.Forms.DockStyle.Top
        Me.NavigationView.Location = New System.Drawing.Point(0, 0)
        Me.NavigationView.Name = "NavigationView"
        Me.NavigationView.ShowBorder = True
        Me.NavigationView.ShowRootBarText = True
        Me.NavigationView.Size = New System.Drawing.Size(633, 22)
        Me.NavigationView.TabIndex = 8
        Me.NavigationView.Text = "NavigationView"
        Me.NavigationView.ThemeName = "Vista"
        Me.NavigationView.VisualStyle = Syncfusion.Windows.Forms.Tools.Navigation.VisualStyles.Office2010
        '
        'Gebiete_Tree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.SplitterMain)
        Me.Name = "Gebiete_Tree"
        Me.Size = New System.Drawing.Size(888, 492)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.NavigationView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
