Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditBrief
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        lstItems = New DevExpress.XtraEditors.CheckedListBoxControl()
        txtContent = New DevExpress.XtraEditors.MemoEdit()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemSplitter = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(SplitterMain, ComponentModel.ISupportInitialize).BeginInit()
        SplitterMain.SuspendLayout()
        CType(lstItems, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtContent.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSplitter, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(SplitterMain)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(885, 545)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' SplitterMain
        ' 
        SplitterMain.Horizontal = True
        SplitterMain.Location = New Point(12, 35)
        SplitterMain.Name = "SplitterMain"
        SplitterMain.Panel1.Controls.Add(lstItems)
        SplitterMain.Panel1.Text = "Panel1"
        SplitterMain.Panel2.Controls.Add(txtContent)
        SplitterMain.Panel2.Text = "Panel2"
        SplitterMain.Size = New Size(861, 498)
        SplitterMain.SplitterPosition = 295
        SplitterMain.TabIndex = 0
        ' 
        ' lstItems
        ' 
        lstItems.AccessibleDescription = "Liste der Textbausteine; der Haken schaltet den Baustein im Brief sichtbar."
        lstItems.AccessibleName = "Textbausteine"
        lstItems.Dock = DockStyle.Fill
        lstItems.Location = New Point(0, 0)
        lstItems.Name = "lstItems"
        lstItems.Size = New Size(295, 498)
        lstItems.TabIndex = 0
        ' 
        ' txtContent
        ' 
        txtContent.AccessibleDescription = "Text des ausgewaehlten Bausteins in der eingestellten Sprache."
        txtContent.AccessibleName = "Inhalt"
        txtContent.Dock = DockStyle.Fill
        txtContent.Location = New Point(0, 0)
        txtContent.Name = "txtContent"
        txtContent.Size = New Size(554, 498)
        txtContent.TabIndex = 0
        ' 
        ' FormFooter
        ' 
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.Location = New Point(0, 545)
        FormFooter.Name = "FormFooter"
        FormFooter.Size = New Size(885, 45)
        FormFooter.TabIndex = 1
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.False
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemSplitter})
        Root.Name = "Root"
        Root.Size = New Size(885, 545)
        Root.Text = "Brief"
        ' 
        ' itemSplitter
        ' 
        itemSplitter.Control = SplitterMain
        itemSplitter.Location = New Point(0, 0)
        itemSplitter.Name = "itemSplitter"
        itemSplitter.Size = New Size(865, 502)
        itemSplitter.TextVisible = False
        ' 
        ' frmEditBrief
        ' 
        AutoAcceptButton = False
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Inherit
        ClientSize = New Size(885, 590)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        Name = "frmEditBrief"
        StartPosition = FormStartPosition.CenterScreen
        IconOptions.ShowIcon = False
        Text = "Brief bearbeiten"
        CType(itemSplitter, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(txtContent.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(lstItems, ComponentModel.ISupportInitialize).EndInit()
        CType(SplitterMain, ComponentModel.ISupportInitialize).EndInit()
        SplitterMain.ResumeLayout(False)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents SplitterMain As NORNERIO.Standard.Controls.DevEx.SplitterEx
    Friend WithEvents lstItems As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents txtContent As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSplitter As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
