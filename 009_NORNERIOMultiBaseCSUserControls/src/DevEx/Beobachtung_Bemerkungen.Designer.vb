Imports DevExpress.XtraEditors

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Beobachtung_Bemerkungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtBemerkung = New MemoEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtBemerkung.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtBemerkung)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(518, 119)
        LayoutMain.TabIndex = 0
        ' 
        ' txtBemerkung
        ' 
        txtBemerkung.AccessibleDescription = "Freie Bemerkung zur Beobachtung"
        txtBemerkung.AccessibleName = "Bemerkung"
        txtBemerkung.Location = New Point(14, 32)
        txtBemerkung.Name = "txtBemerkung"
        txtBemerkung.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        txtBemerkung.Properties.ScrollBars = ScrollBars.Vertical
        txtBemerkung.Size = New Size(490, 73)
        txtBemerkung.TabIndex = 0
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBemerkung})
        Root.Name = "Root"
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Root.Size = New Size(518, 119)
        Root.Text = "Bemerkungen"
        Root.TextVisible = True
        ' 
        ' itemBemerkung
        ' 
        itemBemerkung.Control = txtBemerkung
        itemBemerkung.Location = New Point(0, 0)
        itemBemerkung.Name = "itemBemerkung"
        itemBemerkung.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemBemerkung.Size = New Size(494, 77)
        itemBemerkung.TextVisible = False
        ' 
        ' Beobachtung_Bemerkungen
        ' 
        AutoLayoutZeilen = False
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "Beobachtung_Bemerkungen"
        Size = New Size(518, 119)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtBemerkung.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtBemerkung As MemoEdit
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
