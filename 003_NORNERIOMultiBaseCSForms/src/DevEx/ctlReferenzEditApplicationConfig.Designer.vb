Imports DevExpress.XtraEditors

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditApplicationConfig
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(disposing As Boolean)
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
        txtFilterHeader = New Standard.Controls.DevEx.Eingabe()
        GridGroupingControl = New Standard.Controls.DevEx.GridEx()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
        itemGitter = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGitter, System.ComponentModel.ISupportInitialize).BeginInit()
        MyBase.SuspendLayout()
        '
        'LayoutMain
        '
        LayoutMain.Controls.Add(txtFilterHeader)
        LayoutMain.Controls.Add(GridGroupingControl)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(1135, 655)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        '
        'txtFilterHeader
        '
        txtFilterHeader.AccessibleDescription = "Bereich, dessen Einstellungen die Liste zeigt."
        txtFilterHeader.AccessibleName = "Bereich"
        txtFilterHeader.Location = New Point(75, 12)
        txtFilterHeader.Name = "txtFilterHeader"
        txtFilterHeader.Size = New Size(1048, 22)
        txtFilterHeader.TabIndex = 0
        txtFilterHeader.Type = Standard.Controls.DevEx.Eingabe.eType.Dropdown
        '
        'GridGroupingControl
        '
        GridGroupingControl.AccessibleDescription = "Einstellungen des gewaehlten Bereichs."
        GridGroupingControl.AccessibleName = "Einstellungen"
        GridGroupingControl.AllowUserEditColumnPositions = True
        GridGroupingControl.AllowUserResizeColumns = True
        GridGroupingControl.AllowUserResizeRows = False
        GridGroupingControl.AlternatingRowColor = Color.FromArgb(CByte(255), CByte(255), CByte(225))
        GridGroupingControl.AppTitle = ""
        GridGroupingControl.BorderStyle = BorderStyle.None
        GridGroupingControl.ColumnMinWidth = 100
        GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        GridGroupingControl.IsReadOnly = False
        GridGroupingControl.IsShowFilterBar = False
        GridGroupingControl.IsToolTipVisible = True
        GridGroupingControl.IsUseAlternatingRowColor = True
        GridGroupingControl.IsUseAutoColumnWidths = False
        GridGroupingControl.IsUseGridLines = False
        GridGroupingControl.Location = New Point(12, 40)
        GridGroupingControl.MaxRowsFilterBar = 50000
        GridGroupingControl.MultiSelect = True
        GridGroupingControl.Name = "GridGroupingControl"
        GridGroupingControl.RegistryName = ""
        GridGroupingControl.RegistryType = ""
        GridGroupingControl.SelectionBackColor = Color.FromArgb(CByte(192), CByte(221), CByte(252))
        GridGroupingControl.Size = New Size(1111, 603)
        GridGroupingControl.TabIndex = 1
        '
        'Root
        '
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New Global.DevExpress.XtraLayout.BaseLayoutItem() {itemFilter, itemGitter})
        Root.Name = "Root"
        Root.Size = New Size(1135, 655)
        Root.TextVisible = False
        '
        'itemFilter
        '
        itemFilter.Control = txtFilterHeader
        itemFilter.Location = New Point(0, 0)
        itemFilter.Name = "itemFilter"
        itemFilter.Size = New Size(1115, 28)
        itemFilter.Text = "&Bereich"
        '
        'itemGitter
        '
        itemGitter.Control = GridGroupingControl
        itemGitter.Location = New Point(0, 28)
        itemGitter.Name = "itemGitter"
        itemGitter.Size = New Size(1115, 607)
        itemGitter.TextVisible = False
        '
        'ctlReferenzEditApplicationConfig
        '
        Controls.Add(LayoutMain)
        Name = "ctlReferenzEditApplicationConfig"
        Size = New Size(1135, 655)
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemGitter, System.ComponentModel.ISupportInitialize).EndInit()
        MyBase.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFilterHeader As Standard.Controls.DevEx.Eingabe
    Friend WithEvents GridGroupingControl As Standard.Controls.DevEx.GridEx
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGitter As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
