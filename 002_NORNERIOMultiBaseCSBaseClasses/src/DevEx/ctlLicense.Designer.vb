Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlLicense
    Inherits ctlOptionsseite

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.DataGridView = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpGitter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGitter, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.DataGridView)
        Me.LayoutMain.Dock = DockStyle.Fill
        Me.LayoutMain.Location = New Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        '
        'DataGridView
        '
        Me.DataGridView.AccessibleDescription = "Die Angaben zur vorliegenden Lizenz, je Zeile eine Eigenschaft mit ihrem Wert."
        Me.DataGridView.AccessibleName = "Lizenzinformationen"
        Me.DataGridView.Location = New Point(2, 25)
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.RahmenSichtbar = False
        Me.DataGridView.Size = New Size(556, 393)
        Me.DataGridView.TabIndex = 0
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpGitter})
        Me.Root.Name = "Root"
        Me.Root.Size = New Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpGitter
        '
        Me.grpGitter.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpGitter.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpGitter.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpGitter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid})
        Me.grpGitter.Location = New Point(0, 0)
        Me.grpGitter.Name = "grpGitter"
        Me.grpGitter.Size = New Size(560, 420)
        Me.grpGitter.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpGitter.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpGitter.Text = "Lizenzinformationen"
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.DataGridView
        Me.itemGrid.Location = New Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGrid.Size = New Size(560, 397)
        Me.itemGrid.TextVisible = False
        '
        'ctlLicense
        '
        Me.AutoScaleMode = AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlLicense"
        Me.Size = New Size(560, 420)
        CType(Me.LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.grpGitter, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents DataGridView As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpGitter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
