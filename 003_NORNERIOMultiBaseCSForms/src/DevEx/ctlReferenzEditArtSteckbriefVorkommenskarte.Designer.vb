Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtSteckbriefVorkommenskarte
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

    'Required by the UserControl Designer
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
        LayoutMain.Size = New Size(813, 544)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' GridGroupingEx
        ' 
        GridGroupingEx.AccessibleDescription = "Regionen, in denen die Art vorkommt, und ihre Zuordnung."
        GridGroupingEx.AccessibleName = "Vorkommenskarte"
        GridGroupingEx.AllowUserEditColumnPositions = True
        GridGroupingEx.AllowUserResizeColumns = True
        GridGroupingEx.AllowUserResizeRows = False
        GridGroupingEx.AlternatingRowColor = Color.FromArgb(CByte(255), CByte(255), CByte(225))
        GridGroupingEx.AppTitle = ""
        GridGroupingEx.BorderStyle = BorderStyle.None
        GridGroupingEx.ColumnMinWidth = 100
        GridGroupingEx.InternContextmenuOnHeaders_Enabled = False
        GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = False
        GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = False
        GridGroupingEx.IsReadOnly = False
        GridGroupingEx.IsShowFilterBar = False
        GridGroupingEx.IsToolTipVisible = True
        GridGroupingEx.IsUseAlternatingRowColor = True
        GridGroupingEx.IsUseAutoColumnWidths = False
        GridGroupingEx.IsUseGridLines = False
        GridGroupingEx.Location = New Point(12, 30)
        GridGroupingEx.MaxRowsFilterBar = 50000
        GridGroupingEx.MultiSelect = True
        GridGroupingEx.Name = "GridGroupingEx"
        GridGroupingEx.RegistryName = ""
        GridGroupingEx.RegistryType = ""
        GridGroupingEx.SelectionBackColor = Color.FromArgb(CByte(192), CByte(221), CByte(252))
        GridGroupingEx.Size = New Size(789, 502)
        GridGroupingEx.TabIndex = 0
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGitter})
        Root.Name = "Root"
        Root.Size = New Size(813, 544)
        Root.Text = "Artensteckbrief: Vorkommenskarten"
        ' 
        ' itemGitter
        ' 
        itemGitter.Control = GridGroupingEx
        itemGitter.Location = New Point(0, 0)
        itemGitter.Name = "itemGitter"
        itemGitter.Size = New Size(793, 506)
        itemGitter.TextVisible = False
        ' 
        ' ctlReferenzEditArtSteckbriefVorkommenskarte
        ' 
        Controls.Add(LayoutMain)
        Name = "ctlReferenzEditArtSteckbriefVorkommenskarte"
        Size = New Size(813, 544)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(GridGroupingEx, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGitter, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents GridGroupingEx As Standard.Controls.DevEx.GridEx
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGitter As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
