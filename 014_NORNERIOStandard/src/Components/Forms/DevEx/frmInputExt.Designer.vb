Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputExt
    Inherits Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        FormFooter = New Controls.DevEx.FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtMehrzeilig = New DevExpress.XtraEditors.MemoEdit()
        txtEinzeilig = New DevExpress.XtraEditors.TextEdit()
        lblCaption = New DevExpress.XtraEditors.LabelControl()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpEingabe = New DevExpress.XtraLayout.LayoutControlGroup()
        itemCaption = New DevExpress.XtraLayout.LayoutControlItem()
        itemEinzeilig = New DevExpress.XtraLayout.LayoutControlItem()
        itemMehrzeilig = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtMehrzeilig.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtEinzeilig.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpEingabe, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemCaption, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEinzeilig, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemMehrzeilig, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Bearbeiten"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 287)
        FormFooter.MaximumSize = New Size(0, 44)
        FormFooter.MinimumSize = New Size(300, 44)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(569, 44)
        FormFooter.TabIndex = 1
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(lblCaption)
        LayoutMain.Controls.Add(txtEinzeilig)
        LayoutMain.Controls.Add(txtMehrzeilig)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(569, 287)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtMehrzeilig
        ' 
        txtMehrzeilig.AccessibleDescription = "Nimmt den einzugebenden Text auf. Mehrzeilige Eingabe ist möglich."
        txtMehrzeilig.AccessibleName = "Eingabe"
        txtMehrzeilig.Location = New Point(2, 63)
        txtMehrzeilig.Name = "txtMehrzeilig"
        txtMehrzeilig.Properties.AccessibleDescription = "Nimmt den einzugebenden Text auf. Mehrzeilige Eingabe ist möglich."
        txtMehrzeilig.Properties.AccessibleName = "Eingabe"
        txtMehrzeilig.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        txtMehrzeilig.Size = New Size(565, 222)
        txtMehrzeilig.StyleController = LayoutMain
        txtMehrzeilig.TabIndex = 2
        ' 
        ' txtEinzeilig
        ' 
        txtEinzeilig.AccessibleDescription = "Nimmt den einzugebenden Text auf."
        txtEinzeilig.AccessibleName = "Eingabe"
        txtEinzeilig.Location = New Point(2, 39)
        txtEinzeilig.Name = "txtEinzeilig"
        txtEinzeilig.Properties.AccessibleDescription = "Nimmt den einzugebenden Text auf."
        txtEinzeilig.Properties.AccessibleName = "Eingabe"
        txtEinzeilig.Size = New Size(565, 20)
        txtEinzeilig.StyleController = LayoutMain
        txtEinzeilig.TabIndex = 1
        ' 
        ' lblCaption
        ' 
        lblCaption.AccessibleDescription = "Erläutert, was einzugeben ist."
        lblCaption.AccessibleName = "Erläuterung"
        lblCaption.Appearance.Options.UseTextOptions = True
        lblCaption.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        lblCaption.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        lblCaption.Location = New Point(2, 2)
        lblCaption.Name = "lblCaption"
        lblCaption.Size = New Size(565, 33)
        lblCaption.StyleController = LayoutMain
        lblCaption.TabIndex = 0
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupBordersVisible = False
        Root.GroupStyle = DevExpress.Utils.GroupStyle.None
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpEingabe})
        Root.Name = "Root"
        Root.Size = New Size(569, 287)
        Root.Text = "Eingabe"
        Root.TextVisible = False
        ' 
        ' grpEingabe
        ' 
        grpEingabe.GroupBordersVisible = False
        grpEingabe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemCaption, itemEinzeilig, itemMehrzeilig, spaceRest})
        grpEingabe.Location = New Point(0, 0)
        grpEingabe.Name = "grpEingabe"
        grpEingabe.Size = New Size(549, 277)
        grpEingabe.Spacing = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 0)
        grpEingabe.TextVisible = False
        ' 
        ' itemCaption
        ' 
        itemCaption.Control = lblCaption
        itemCaption.Location = New Point(0, 0)
        itemCaption.Name = "itemCaption"
        itemCaption.Size = New Size(525, 37)
        itemCaption.TextVisible = False
        ' 
        ' itemEinzeilig
        ' 
        itemEinzeilig.Control = txtEinzeilig
        itemEinzeilig.Location = New Point(0, 37)
        itemEinzeilig.Name = "itemEinzeilig"
        itemEinzeilig.Size = New Size(525, 24)
        itemEinzeilig.TextVisible = False
        itemEinzeilig.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' itemMehrzeilig
        ' 
        itemMehrzeilig.Control = txtMehrzeilig
        itemMehrzeilig.Location = New Point(0, 61)
        itemMehrzeilig.Name = "itemMehrzeilig"
        itemMehrzeilig.Size = New Size(525, 174)
        itemMehrzeilig.TextVisible = False
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 235)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(525, 10)
        spaceRest.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' frmInputExt
        ' 
        AutoAcceptButton = False
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(569, 331)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        KeyPreview = True
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmInputExt"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Eingabe"
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtMehrzeilig.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtEinzeilig.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(grpEingabe, ComponentModel.ISupportInitialize).EndInit()
        CType(itemCaption, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEinzeilig, ComponentModel.ISupportInitialize).EndInit()
        CType(itemMehrzeilig, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents FormFooter As Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtMehrzeilig As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtEinzeilig As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpEingabe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCaption As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEinzeilig As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMehrzeilig As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class

End Namespace
