Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtDataBilder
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.PanelBilder = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBilder = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBilder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.PanelBilder)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(622, 224)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'PanelBilder
        '
        Me.PanelBilder.AccessibleDescription = "Bereich mit den Bildern der Art, eines je Zeile."
        Me.PanelBilder.AccessibleName = "Bilder"
        Me.PanelBilder.Location = New System.Drawing.Point(12, 30)
        Me.PanelBilder.Name = "PanelBilder"
        Me.PanelBilder.Size = New System.Drawing.Size(598, 182)
        Me.PanelBilder.TabIndex = 0
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBilder})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(622, 224)
        Me.Root.Text = "Artenbilder"
        '
        'itemBilder
        '
        Me.itemBilder.Control = Me.PanelBilder
        Me.itemBilder.Location = New System.Drawing.Point(0, 0)
        Me.itemBilder.Name = "itemBilder"
        Me.itemBilder.Size = New System.Drawing.Size(602, 186)
        Me.itemBilder.TextVisible = False
        '
        'ctlReferenzEditArtDataBilder
        '
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlReferenzEditArtDataBilder"
        Me.Size = New System.Drawing.Size(622, 224)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBilder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents PanelBilder As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBilder As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
