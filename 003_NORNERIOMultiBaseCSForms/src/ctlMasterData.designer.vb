Partial Class ctlMasterData
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlMasterData))
        Me.SplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PanelGrid = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridGroupingEx = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.PanelSearch = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SimpleFilterBar = New NORNERIO.Standard.Controls.SimpleFilterBar()
        Me.FilterBar = New NORNERIO.Standard.Controls.FilterBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelMasterData = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.PanelArtenTree = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.Arten_Tree = New NORNERIO.MultiBaseCS.UserControls.Arten_Tree()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.PanelGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGrid.SuspendLayout()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSearch.SuspendLayout()
        CType(Me.PanelMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMasterData.SuspendLayout()
        CType(Me.PanelArtenTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelArtenTree.SuspendLayout()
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
        Me.SplitContainer.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.PanelSearch)
        Me.SplitContainer.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitContainer.Panel2MinSize = 95
        Me.SplitContainer.Size = New System.Drawing.Size(903, 543)
        Me.SplitContainer.SplitterDistance = 396
        Me.SplitContainer.TabIndex = 6
        '
        'PanelGrid
        '
        Me.PanelGrid.Controls.Add(Me.GridGroupingEx)
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGrid.Location = New System.Drawing.Point(0, 0)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelGrid.Size = New System.Drawing.Size(903, 396)
        Me.PanelGrid.TabIndex = 2
        '
        'GridGroupingEx
        '
        Me.GridGroupingEx.AllColumns = CType(resources.GetObject("GridGroupingEx.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.AllowDropDBFFiles = False
        Me.GridGroupingEx.AllowUserEditColumnPositions = True
        Me.GridGroupingEx.AllowUserResizeColumns = True
        Me.GridGroupingEx.AllowUserResizeRows = False
        Me.GridGroupingEx.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingEx.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingEx.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingEx.AppTitle = ""
        Me.GridGroupingEx.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingEx.ColumnCaptions = CType(resources.GetObject("GridGroupingEx.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingEx.ColumnMinWidth = 100
        Me.GridGroupingEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingEx.ExcludeColumns = CType(resources.GetObject("GridGroupingEx.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.DropDown
        Me.GridGroupingEx.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingEx.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingEx.IsCanEditCell = False
        Me.GridGroupingEx.IsReadOnly = False
        Me.GridGroupingEx.IsSetColumnsCaptions = True
        Me.GridGroupingEx.IsSetColumnsPosition = True
        Me.GridGroupingEx.IsSetColumnsWidth = True
        Me.GridGroupingEx.IsSetVisibleColumns = True
        Me.GridGroupingEx.IsShowFilterBar = False
        Me.GridGroupingEx.IsToolTipVisible = True
        Me.GridGroupingEx.IsUseAlternatingRowColor = True
        Me.GridGroupingEx.IsUseAutoColumnWidths = False
        Me.GridGroupingEx.IsUseGridLines = False
        Me.GridGroupingEx.IsUseInternColumnRemove = False
        Me.GridGroupingEx.IsUseInternColumnSelection = False
        Me.GridGroupingEx.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingEx.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGroupingEx.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingEx.MaxRowsFilterBar = 50000
        Me.GridGroupingEx.MultiSelect = True
        Me.GridGroupingEx.Name = "GridGroupingEx"
        Me.GridGroupingEx.RegistryName = ""
        Me.GridGroupingEx.RegistryType = ""
        Me.GridGroupingEx.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingEx.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingEx.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.WhenGridActive
        Me.GridGroupingEx.Size = New System.Drawing.Size(903, 396)
        Me.GridGroupingEx.StandardColumns = CType(resources.GetObject("GridGroupingEx.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingEx.TabIndex = 0
        Me.GridGroupingEx.Text = "GridGroupingEx1"
        Me.GridGroupingEx.TextColor = System.Drawing.Color.Black
        Me.GridGroupingEx.TopRowIndex = 2
        Me.GridGroupingEx.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingEx.VersionInfo = "1.0.5.973"
        '
        'PanelSearch
        '
        Me.PanelSearch.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.PanelSearch.Controls.Add(Me.SimpleFilterBar)
        Me.PanelSearch.Controls.Add(Me.FilterBar)
        Me.PanelSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSearch.Location = New System.Drawing.Point(0, 0)
        Me.PanelSearch.Name = "PanelSearch"
        Me.PanelSearch.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelSearch.Size = New System.Drawing.Size(903, 142)
        Me.PanelSearch.TabIndex = 1
        '
        'SimpleFilterBar
        '
        Me.SimpleFilterBar.AllowChangeWildCardModus = False
        Me.SimpleFilterBar.AllowKlammern = False
        Me.SimpleFilterBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SimpleFilterBar.AutoStartSearch = True
        Me.SimpleFilterBar.BackColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BackgroundColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BindingSourceAdditionalFilter = ""
        Me.SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
        Me.SimpleFilterBar.ExcludeColumns = CType(resources.GetObject("SimpleFilterBar.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.FieldCaptions = CType(resources.GetObject("SimpleFilterBar.FieldCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.SimpleFilterBar.FilterText = ""
        Me.SimpleFilterBar.HeaderDescription = "Description"
        Me.SimpleFilterBar.HeaderIcon = CType(resources.GetObject("SimpleFilterBar.HeaderIcon"), System.Drawing.Image)
        Me.SimpleFilterBar.HeaderTitle = "KryptonHeader1"
        Me.SimpleFilterBar.Image = Nothing
        Me.SimpleFilterBar.KeyFieldName = ""
        Me.SimpleFilterBar.Location = New System.Drawing.Point(193, 43)
        Me.SimpleFilterBar.Margin = New System.Windows.Forms.Padding(4)
        Me.SimpleFilterBar.MaximumSize = New System.Drawing.Size(2000, 0)
        Me.SimpleFilterBar.MaxRows = 0
        Me.SimpleFilterBar.MinimumSize = New System.Drawing.Size(0, 95)
        Me.SimpleFilterBar.Name = "SimpleFilterBar"
        Me.SimpleFilterBar.NumericFields = CType(resources.GetObject("SimpleFilterBar.NumericFields"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.ReturnBindingSource = False
        Me.SimpleFilterBar.ShowFieldSelector = True
        Me.SimpleFilterBar.Size = New System.Drawing.Size(412, 95)
        Me.SimpleFilterBar.TabIndex = 1
        Me.SimpleFilterBar.WildCardModus = NORNERIO.Standard.Controls.SimpleFilterBar.eWildCardModus.Vorn
        '
        'FilterBar
        '
        Me.FilterBar.BackColor = System.Drawing.SystemColors.Control
        Me.FilterBar.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FilterBar.ContextMenuHeader = Nothing
        Me.FilterBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterBar.FilterText = "WHERE"
        Me.FilterBar.FontSize = NORNERIO.Standard.Controls.FilterBar.eFontSize.Medium
        Me.FilterBar.HeaderDescription = "Description"
        Me.FilterBar.HeaderIcon = CType(resources.GetObject("FilterBar.HeaderIcon"), System.Drawing.Image)
        Me.FilterBar.HeaderTitle = "KryptonHeader1"
        Me.FilterBar.Image = Nothing
        Me.FilterBar.IsLoadSaveVisible = True
        Me.FilterBar.IsSyntaxCorrection = False
        Me.FilterBar.IsSyntaxVisible = True
        Me.FilterBar.IsUseEditControl = False
        Me.FilterBar.Location = New System.Drawing.Point(0, 0)
        Me.FilterBar.Margin = New System.Windows.Forms.Padding(4)
        Me.FilterBar.MaximumSize = New System.Drawing.Size(2000, 0)
        Me.FilterBar.MinimumSize = New System.Drawing.Size(0, 125)
        Me.FilterBar.Name = "FilterBar"
        Me.FilterBar.Size = New System.Drawing.Size(903, 142)
        Me.FilterBar.SplitterDistance = 647
        Me.FilterBar.TabIndex = 0
        '
        'PanelMasterData
        '
        Me.PanelMasterData.Controls.Add(Me.SplitContainer)
        Me.PanelMasterData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMasterData.Location = New System.Drawing.Point(0, 0)
        Me.PanelMasterData.Name = "PanelMasterData"
        Me.PanelMasterData.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelMasterData.Size = New System.Drawing.Size(903, 543)
        Me.PanelMasterData.TabIndex = 7
        '
        'PanelArtenTree
        '
        Me.PanelArtenTree.Controls.Add(Me.Arten_Tree)
        Me.PanelArtenTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelArtenTree.Location = New System.Drawing.Point(0, 0)
        Me.PanelArtenTree.Name = "PanelArtenTree"
        Me.PanelArtenTree.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelArtenTree.Size = New System.Drawing.Size(903, 543)
        Me.PanelArtenTree.TabIndex = 8
        Me.PanelArtenTree.Visible = False
        '
        'Arten_Tree
        '
        Me.Arten_Tree.Application = Nothing
        Me.Arten_Tree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Arten_Tree.Init_Root_Kategorie = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eKategorie.Unbekannt
        Me.Arten_Tree.Location = New System.Drawing.Point(0, 0)
        Me.Arten_Tree.Name = "Arten_Tree"
        Me.Arten_Tree.Size = New System.Drawing.Size(903, 543)
        Me.Arten_Tree.TabIndex = 1
        '
        'ctlMasterData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelMasterData)
        Me.Controls.Add(Me.PanelArtenTree)
        Me.Name = "ctlMasterData"
        Me.Size = New System.Drawing.Size(903, 543)
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        CType(Me.PanelGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGrid.ResumeLayout(False)
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSearch.ResumeLayout(False)
        CType(Me.PanelMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMasterData.ResumeLayout(False)
        CType(Me.PanelArtenTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelArtenTree.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents PanelGrid As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelSearch As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents SimpleFilterBar As NORNERIO.Standard.Controls.SimpleFilterBar
    Friend WithEvents FilterBar As NORNERIO.Standard.Controls.FilterBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GridGroupingEx As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents PanelMasterData As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelArtenTree As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Arten_Tree As NORNERIO.MultiBaseCS.UserControls.Arten_Tree

End Class
