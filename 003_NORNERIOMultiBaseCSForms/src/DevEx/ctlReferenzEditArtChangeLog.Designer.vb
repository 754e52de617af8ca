Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtChangeLog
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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        GridGroupingEx = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGitter = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(GridGroupingEx, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGitter, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(GridGroupingEx)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(622, 390)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' GridGroupingEx
        ' 
        GridGroupingEx.AccessibleDescription = "Liste der protokollierten Änderungen an der gewählten Art."
        GridGroupingEx.AccessibleName = "Änderungsprotokoll"
        GridGroupingEx.AllowDropDBFFiles = False
        GridGroupingEx.AllowUserEditColumnPositions = True
        GridGroupingEx.AllowUserResizeColumns = True
        GridGroupingEx.AllowUserResizeRows = False
        GridGroupingEx.AlternatingRowColor = Color.FromArgb(CByte(255), CByte(255), CByte(225))
        GridGroupingEx.AppTitle = ""
        GridGroupingEx.BorderStyle = BorderStyle.None
        GridGroupingEx.ColumnMinWidth = 100
        GridGroupingEx.FilterBarModus = Standard.Controls.DevEx.GridEx.eFilterBarModus.FilterableColumn
        GridGroupingEx.InternContextmenuOnHeaders_Enabled = False
        GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSchema = False
        GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = False
        GridGroupingEx.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = False
        GridGroupingEx.InternContextmenuOnHeaders_ShowRenameColumn = False
        GridGroupingEx.IsCanEditCell = False
        GridGroupingEx.IsReadOnly = False
        GridGroupingEx.IsSetColumnsCaptions = True
        GridGroupingEx.IsSetColumnsPosition = True
        GridGroupingEx.IsSetColumnsWidth = True
        GridGroupingEx.IsSetVisibleColumns = True
        GridGroupingEx.IsShowFilterBar = False
        GridGroupingEx.IsToolTipVisible = True
        GridGroupingEx.IsUseAlternatingRowColor = True
        GridGroupingEx.IsUseAutoColumnWidths = False
        GridGroupingEx.IsUseGridLines = False
        GridGroupingEx.IsUseInternColumnRemove = False
        GridGroupingEx.IsUseInternColumnSelection = False
        GridGroupingEx.ListItemFont = Standard.Controls.DevEx.GridEx.eListItemFont.Font_9_25
        GridGroupingEx.ListItemSize = Standard.Controls.DevEx.GridEx.eListItemSize.Auto
        GridGroupingEx.Location = New Point(12, 30)
        GridGroupingEx.MaxRowsFilterBar = 50000
        GridGroupingEx.MultiSelect = True
        GridGroupingEx.Name = "GridGroupingEx"
        GridGroupingEx.RegistryName = ""
        GridGroupingEx.RegistryType = ""
        GridGroupingEx.SelectionBackColor = Color.FromArgb(CByte(192), CByte(221), CByte(252))
        GridGroupingEx.Size = New Size(598, 348)
        GridGroupingEx.TabIndex = 0
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGitter})
        Root.Name = "Root"
        Root.Size = New Size(622, 390)
        Root.Text = "Änderungsprotokoll zur Art"
        ' 
        ' itemGitter
        ' 
        itemGitter.Control = GridGroupingEx
        itemGitter.Location = New Point(0, 0)
        itemGitter.Name = "itemGitter"
        itemGitter.Size = New Size(602, 352)
        itemGitter.TextVisible = False
        ' 
        ' ctlReferenzEditArtChangeLog
        ' 
        Controls.Add(LayoutMain)
        Name = "ctlReferenzEditArtChangeLog"
        Size = New Size(622, 390)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(GridGroupingEx, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGitter, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents GridGroupingEx As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGitter As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
