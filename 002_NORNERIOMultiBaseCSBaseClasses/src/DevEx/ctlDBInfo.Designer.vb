Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDBInfo
    Inherits ctlOptionsseite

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
        Me.components = New System.ComponentModel.Container()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.AKPropertyGrid = New NORNERIO.Standard.Controls.DevEx.PropertyGrid()
        Me.tmrLoadData = New System.Windows.Forms.Timer(Me.components)
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpGitter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemPropertyGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGitter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPropertyGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.AKPropertyGrid)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        '
        'AKPropertyGrid
        '
        Me.AKPropertyGrid.AccessibleDescription = "Angaben zur Datenbank, nach Bereichen gegliedert."
        Me.AKPropertyGrid.AccessibleName = "Datenbankinformationen"
        Me.AKPropertyGrid.Location = New System.Drawing.Point(2, 25)
        Me.AKPropertyGrid.Name = "AKPropertyGrid"
        Me.AKPropertyGrid.Size = New System.Drawing.Size(556, 393)
        Me.AKPropertyGrid.TabIndex = 0
        '
        'tmrLoadData
        '
        Me.tmrLoadData.Interval = 200
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpGitter})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpGitter
        '
        Me.grpGitter.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpGitter.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpGitter.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpGitter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemPropertyGrid})
        Me.grpGitter.Location = New System.Drawing.Point(0, 0)
        Me.grpGitter.Name = "grpGitter"
        Me.grpGitter.Size = New System.Drawing.Size(560, 420)
        Me.grpGitter.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpGitter.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpGitter.Text = "Datenbankinformationen"
        '
        'itemPropertyGrid
        '
        Me.itemPropertyGrid.Control = Me.AKPropertyGrid
        Me.itemPropertyGrid.Location = New System.Drawing.Point(0, 0)
        Me.itemPropertyGrid.Name = "itemPropertyGrid"
        Me.itemPropertyGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemPropertyGrid.Size = New System.Drawing.Size(560, 397)
        Me.itemPropertyGrid.TextVisible = False
        '
        'ctlDBInfo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlDBInfo"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.grpGitter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPropertyGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents AKPropertyGrid As NORNERIO.Standard.Controls.DevEx.PropertyGrid
    Friend WithEvents tmrLoadData As System.Windows.Forms.Timer
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpGitter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemPropertyGrid As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
