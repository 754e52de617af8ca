Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditBild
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
        Me.picBild = New DevExpress.XtraEditors.PictureEdit()
        Me.txtCopyright = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtBemerkungen = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBild = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpFelder = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemCopyright = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkungen = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.picBild.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBild, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCopyright, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.picBild)
        Me.LayoutMain.Controls.Add(Me.txtCopyright)
        Me.LayoutMain.Controls.Add(Me.txtBemerkungen)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(651, 144)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'picBild
        '
        Me.picBild.AccessibleDescription = "Vorschau des Bildes. Ein Doppelklick zeigt es in voller Groesse."
        Me.picBild.AccessibleName = "Bildvorschau"
        Me.picBild.Location = New System.Drawing.Point(12, 30)
        Me.picBild.Name = "picBild"
        Me.picBild.Properties.Appearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.picBild.Properties.Appearance.Options.UseBorderColor = True
        Me.picBild.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.picBild.Properties.NullText = " "
        Me.picBild.Properties.ShowMenu = False
        Me.picBild.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.picBild.Size = New System.Drawing.Size(127, 102)
        Me.picBild.TabIndex = 0
        '
        'txtCopyright
        '
        Me.txtCopyright.AccessibleDescription = "Urheber des Bildes."
        Me.txtCopyright.AccessibleName = "Copyright"
        Me.txtCopyright.Location = New System.Drawing.Point(238, 30)
        Me.txtCopyright.MaxLength = 255
        Me.txtCopyright.Name = "txtCopyright"
        Me.txtCopyright.SelectOnFocus = True
        Me.txtCopyright.Size = New System.Drawing.Size(401, 22)
        Me.txtCopyright.TabIndex = 1
        '
        'txtBemerkungen
        '
        Me.txtBemerkungen.AccessibleDescription = "Beschreibung des Bildes."
        Me.txtBemerkungen.AccessibleName = "Beschreibung"
        Me.txtBemerkungen.Location = New System.Drawing.Point(238, 56)
        Me.txtBemerkungen.MaxLength = 32767
        Me.txtBemerkungen.Name = "txtBemerkungen"
        Me.txtBemerkungen.SelectOnFocus = True
        Me.txtBemerkungen.Size = New System.Drawing.Size(401, 76)
        Me.txtBemerkungen.TabIndex = 2
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBild, Me.grpFelder})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(651, 144)
        Me.Root.Text = " "
        '
        'itemBild
        '
        Me.itemBild.Control = Me.picBild
        Me.itemBild.Location = New System.Drawing.Point(0, 0)
        Me.itemBild.MaxSize = New System.Drawing.Size(131, 106)
        Me.itemBild.MinSize = New System.Drawing.Size(131, 106)
        Me.itemBild.Name = "itemBild"
        Me.itemBild.Size = New System.Drawing.Size(131, 106)
        Me.itemBild.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBild.TextVisible = False
        '
        'grpFelder
        '
        Me.grpFelder.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpFelder.GroupBordersVisible = False
        Me.grpFelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemCopyright, Me.itemBemerkungen})
        Me.grpFelder.Location = New System.Drawing.Point(131, 0)
        Me.grpFelder.Name = "grpFelder"
        Me.grpFelder.Size = New System.Drawing.Size(500, 106)
        Me.grpFelder.TextVisible = False
        '
        'itemCopyright
        '
        Me.itemCopyright.Control = Me.txtCopyright
        Me.itemCopyright.Location = New System.Drawing.Point(0, 0)
        Me.itemCopyright.Name = "itemCopyright"
        Me.itemCopyright.Size = New System.Drawing.Size(500, 26)
        Me.itemCopyright.Text = "&Copyright"
        '
        'itemBemerkungen
        '
        Me.itemBemerkungen.Control = Me.txtBemerkungen
        Me.itemBemerkungen.Location = New System.Drawing.Point(0, 26)
        Me.itemBemerkungen.Name = "itemBemerkungen"
        Me.itemBemerkungen.Size = New System.Drawing.Size(500, 80)
        Me.itemBemerkungen.Text = "&Beschreibung"
        '
        'ctlReferenzEditBild
        '
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlReferenzEditBild"
        Me.Size = New System.Drawing.Size(651, 144)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.picBild.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBild, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCopyright, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents picBild As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents txtCopyright As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtBemerkungen As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBild As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpFelder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCopyright As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkungen As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
