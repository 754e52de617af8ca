Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchPlaces
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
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
        components = New System.ComponentModel.Container
        LayoutMain = New DevExpress.XtraLayout.LayoutControl
        DataGridView = New NORNERIO.Standard.Controls.DevEx.GridEx
        DataGridViewWorld = New NORNERIO.Standard.Controls.DevEx.GridEx
        Root = New DevExpress.XtraLayout.LayoutControlGroup
        itemGrid = New DevExpress.XtraLayout.LayoutControlItem
        itemGridWorld = New DevExpress.XtraLayout.LayoutControlItem
        Timer = New System.Windows.Forms.Timer(components)
        txtSearch = New DevExpress.XtraEditors.TextEdit
        itemSearch = New DevExpress.XtraLayout.LayoutControlItem
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(DataGridViewWorld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGridWorld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtSearch)
        LayoutMain.Controls.Add(DataGridView)
        LayoutMain.Controls.Add(DataGridViewWorld)
        LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        LayoutMain.Location = New System.Drawing.Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.OptionsView.RoundedPanelIntegrationMode = DevExpress.XtraLayout.RoundedPanelIntegrationMode.Default
        LayoutMain.Root = Root
        LayoutMain.Size = New System.Drawing.Size(261, 404)
        LayoutMain.TabIndex = 0
        ' 
        ' DataGridView
        ' 
        DataGridView.AccessibleDescription = "Gefundene Orte in Deutschland oder im Bundesland mit Landkreis oder Provinz"
        DataGridView.AccessibleName = "Orte"
        DataGridView.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        DataGridView.AktuelleZeile = -1
        DataGridView.AllowDropDBFFiles = False
        DataGridView.AllowUserEditColumnPositions = True
        DataGridView.AllowUserFilterColumns = True
        DataGridView.AllowUserResizeColumns = True
        DataGridView.AllowUserResizeRows = False
        DataGridView.AlternatingRowColor = Color.FromArgb(CByte(255), CByte(255), CByte(225))
        DataGridView.AppTitle = ""
        DataGridView.BildlaufSenkrecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf
        DataGridView.BildlaufWaagerecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf
        DataGridView.BreiteAusfuellen = NORNERIO.Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.Immer
        DataGridView.ColumnMinWidth = 80
        DataGridView.ContextMenuDev = Nothing
        DataGridView.DataSource = Nothing
        DataGridView.EingefroreneSpalten = 0
        DataGridView.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.Simple
        DataGridView.FilterfussSichtbar = True
        DataGridView.FilterZeile = ""
        DataGridView.GruppenkopfBeschriftung = ""
        DataGridView.HeaderTextColor = Color.Black
        DataGridView.InternContextmenuOnHeaders_Enabled = False
        DataGridView.InternContextmenuOnHeaders_ShowColumnSchema = False
        DataGridView.InternContextmenuOnHeaders_ShowColumnSelector = False
        DataGridView.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        DataGridView.InternContextmenuOnHeaders_ShowRemoveColumn = False
        DataGridView.InternContextmenuOnHeaders_ShowRenameColumn = False
        DataGridView.IsCanEditCell = False
        DataGridView.IsReadOnly = True
        DataGridView.IsSetColumnsCaptions = True
        DataGridView.IsSetColumnsPosition = True
        DataGridView.IsSetColumnsWidth = True
        DataGridView.IsSetVisibleColumns = True
        DataGridView.IsShowFilterBar = False
        DataGridView.IsToolTipVisible = True
        DataGridView.IsUseAlternatingRowColor = True
        DataGridView.IsUseAutoColumnWidths = True
        DataGridView.IsUseGridLines = True
        DataGridView.IsUseInternColumnRemove = False
        DataGridView.IsUseInternColumnSelection = False
        DataGridView.ListItemFont = NORNERIO.Standard.Controls.DevEx.GridEx.eListItemFont.MicrosoftSansSerif
        DataGridView.ListItemSize = NORNERIO.Standard.Controls.DevEx.GridEx.eListItemSize.Small
        DataGridView.Location = New System.Drawing.Point(2, 24)
        DataGridView.MaxRowsFilterBar = 50000
        DataGridView.MultiSelect = False
        DataGridView.Name = "DataGridView"
        DataGridView.RahmenSichtbar = True
        DataGridView.RegistryName = ""
        DataGridView.RegistryType = ""
        DataGridView.RightToLeft = System.Windows.Forms.RightToLeft.No
        DataGridView.SelectionBackColor = Color.FromArgb(CByte(192), CByte(221), CByte(252))
        DataGridView.SelectionTextColor = Color.Black
        DataGridView.ShowColumnHeaders = False
        DataGridView.ShowGroupDropArea = False
        DataGridView.ShowRowHeaders = False
        DataGridView.Size = New System.Drawing.Size(257, 188)
        DataGridView.SortierenErlaubt = True
        DataGridView.TabIndex = 1
        DataGridView.TextColor = Color.Black
        DataGridView.TopRowIndex = 0
        ' 
        ' DataGridViewWorld
        ' 
        DataGridViewWorld.AccessibleDescription = "Gefundene Orte der weltweiten Suche"
        DataGridViewWorld.AccessibleName = "Orte weltweit"
        DataGridViewWorld.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        DataGridViewWorld.AktuelleZeile = -1
        DataGridViewWorld.AllowDropDBFFiles = False
        DataGridViewWorld.AllowUserEditColumnPositions = True
        DataGridViewWorld.AllowUserFilterColumns = True
        DataGridViewWorld.AllowUserResizeColumns = True
        DataGridViewWorld.AllowUserResizeRows = False
        DataGridViewWorld.AlternatingRowColor = Color.FromArgb(CByte(255), CByte(255), CByte(225))
        DataGridViewWorld.AppTitle = ""
        DataGridViewWorld.BildlaufSenkrecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf
        DataGridViewWorld.BildlaufWaagerecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf
        DataGridViewWorld.BreiteAusfuellen = NORNERIO.Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.Immer
        DataGridViewWorld.ColumnMinWidth = 80
        DataGridViewWorld.ContextMenuDev = Nothing
        DataGridViewWorld.DataSource = Nothing
        DataGridViewWorld.EingefroreneSpalten = 0
        DataGridViewWorld.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.Simple
        DataGridViewWorld.FilterfussSichtbar = True
        DataGridViewWorld.FilterZeile = ""
        DataGridViewWorld.GruppenkopfBeschriftung = ""
        DataGridViewWorld.HeaderTextColor = Color.Black
        DataGridViewWorld.InternContextmenuOnHeaders_Enabled = False
        DataGridViewWorld.InternContextmenuOnHeaders_ShowColumnSchema = False
        DataGridViewWorld.InternContextmenuOnHeaders_ShowColumnSelector = False
        DataGridViewWorld.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        DataGridViewWorld.InternContextmenuOnHeaders_ShowRemoveColumn = False
        DataGridViewWorld.InternContextmenuOnHeaders_ShowRenameColumn = False
        DataGridViewWorld.IsCanEditCell = False
        DataGridViewWorld.IsReadOnly = True
        DataGridViewWorld.IsSetColumnsCaptions = True
        DataGridViewWorld.IsSetColumnsPosition = True
        DataGridViewWorld.IsSetColumnsWidth = True
        DataGridViewWorld.IsSetVisibleColumns = True
        DataGridViewWorld.IsShowFilterBar = False
        DataGridViewWorld.IsToolTipVisible = True
        DataGridViewWorld.IsUseAlternatingRowColor = True
        DataGridViewWorld.IsUseAutoColumnWidths = True
        DataGridViewWorld.IsUseGridLines = True
        DataGridViewWorld.IsUseInternColumnRemove = False
        DataGridViewWorld.IsUseInternColumnSelection = False
        DataGridViewWorld.ListItemFont = NORNERIO.Standard.Controls.DevEx.GridEx.eListItemFont.MicrosoftSansSerif
        DataGridViewWorld.ListItemSize = NORNERIO.Standard.Controls.DevEx.GridEx.eListItemSize.Small
        DataGridViewWorld.Location = New System.Drawing.Point(2, 214)
        DataGridViewWorld.MaxRowsFilterBar = 50000
        DataGridViewWorld.MultiSelect = False
        DataGridViewWorld.Name = "DataGridViewWorld"
        DataGridViewWorld.RahmenSichtbar = True
        DataGridViewWorld.RegistryName = ""
        DataGridViewWorld.RegistryType = ""
        DataGridViewWorld.RightToLeft = System.Windows.Forms.RightToLeft.No
        DataGridViewWorld.SelectionBackColor = Color.FromArgb(CByte(192), CByte(221), CByte(252))
        DataGridViewWorld.SelectionTextColor = Color.Black
        DataGridViewWorld.ShowColumnHeaders = False
        DataGridViewWorld.ShowGroupDropArea = False
        DataGridViewWorld.ShowRowHeaders = False
        DataGridViewWorld.Size = New System.Drawing.Size(257, 188)
        DataGridViewWorld.SortierenErlaubt = True
        DataGridViewWorld.TabIndex = 2
        DataGridViewWorld.TextColor = Color.Black
        DataGridViewWorld.TopRowIndex = 0
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemSearch, itemGrid, itemGridWorld})
        Root.Name = "Root"
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Root.Size = New System.Drawing.Size(261, 404)
        Root.TextVisible = False
        ' 
        ' itemGrid
        ' 
        itemGrid.Control = DataGridView
        itemGrid.Location = New System.Drawing.Point(0, 24)
        itemGrid.Name = "itemGrid"
        itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 0, 2)
        itemGrid.Size = New System.Drawing.Size(261, 190)
        itemGrid.TextVisible = False
        ' 
        ' itemGridWorld
        ' 
        itemGridWorld.Control = DataGridViewWorld
        itemGridWorld.Location = New System.Drawing.Point(0, 214)
        itemGridWorld.Name = "itemGridWorld"
        itemGridWorld.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 0, 2)
        itemGridWorld.Size = New System.Drawing.Size(261, 190)
        itemGridWorld.TextVisible = False
        itemGridWorld.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' txtSearch
        ' 
        txtSearch.Location = New System.Drawing.Point(2, 2)
        txtSearch.Name = "txtSearch"
        txtSearch.Properties.AccessibleDescription = "Ortsname; die Liste wird beim Tippen gefiltert, bei weltweiter Suche mit der Ein" &
    "gabetaste gesucht"
        txtSearch.Properties.AccessibleName = "Suchbegriff"
        txtSearch.Size = New System.Drawing.Size(257, 20)
        txtSearch.StyleController = LayoutMain
        txtSearch.TabIndex = 0
        ' 
        ' itemSearch
        ' 
        itemSearch.Control = txtSearch
        itemSearch.Location = New System.Drawing.Point(0, 0)
        itemSearch.Name = "itemSearch"
        itemSearch.Size = New System.Drawing.Size(261, 24)
        itemSearch.TextVisible = False
        ' 
        ' SearchPlaces
        ' 
        AutoLayoutZeilen = False
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "SearchPlaces"
        Size = New System.Drawing.Size(261, 404)
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(DataGridViewWorld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemGridWorld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemSearch, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtSearch As DevExpress.XtraEditors.TextEdit
    Friend WithEvents DataGridView As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents DataGridViewWorld As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents itemSearch As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGridWorld As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Timer As System.Windows.Forms.Timer

End Class
End Namespace
