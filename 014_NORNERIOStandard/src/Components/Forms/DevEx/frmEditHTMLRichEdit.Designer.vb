Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditHTMLRichEdit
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
        components = New ComponentModel.Container()
        BarManager = New DevExpress.XtraBars.BarManager(components)
        BarWerkzeuge = New DevExpress.XtraBars.Bar()
        BarDockOben = New DevExpress.XtraBars.BarDockControl()
        BarDockUnten = New DevExpress.XtraBars.BarDockControl()
        BarDockLinks = New DevExpress.XtraBars.BarDockControl()
        BarDockRechts = New DevExpress.XtraBars.BarDockControl()
        FormFooter = New Controls.DevEx.FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        cmdBrowserView = New DevExpress.XtraEditors.CheckButton()
        cmdHTMLText = New DevExpress.XtraEditors.CheckButton()
        cmdHTMLEdit = New DevExpress.XtraEditors.CheckButton()
        txtSourceCode = New DevExpress.XtraEditors.MemoEdit()
        Vorschau = New Windows.Forms.WebBrowser()
        RichEdit = New DevExpress.XtraRichEdit.RichEditControl()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        spaceKopf = New DevExpress.XtraLayout.EmptySpaceItem()
        itemHTMLEdit = New DevExpress.XtraLayout.LayoutControlItem()
        itemHTMLText = New DevExpress.XtraLayout.LayoutControlItem()
        itemBrowserView = New DevExpress.XtraLayout.LayoutControlItem()
        itemEditor = New DevExpress.XtraLayout.LayoutControlItem()
        itemBrowser = New DevExpress.XtraLayout.LayoutControlItem()
        itemSourceCode = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtSourceCode.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceKopf, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemHTMLEdit, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemHTMLText, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBrowserView, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEditor, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBrowser, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSourceCode, ComponentModel.ISupportInitialize).BeginInit()
        CType(BarManager, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' BarManager
        ' 
        BarManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {BarWerkzeuge})
        BarManager.DockControls.Add(BarDockOben)
        BarManager.DockControls.Add(BarDockUnten)
        BarManager.DockControls.Add(BarDockLinks)
        BarManager.DockControls.Add(BarDockRechts)
        BarManager.Form = Me
        BarManager.MaxItemId = 0
        ' 
        ' BarWerkzeuge
        ' 
        BarWerkzeuge.BarName = "Werkzeuge"
        BarWerkzeuge.DockCol = 0
        BarWerkzeuge.DockRow = 0
        BarWerkzeuge.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        BarWerkzeuge.OptionsBar.AllowQuickCustomization = False
        BarWerkzeuge.OptionsBar.DrawDragBorder = False
        BarWerkzeuge.OptionsBar.UseWholeRow = True
        BarWerkzeuge.Text = "Werkzeuge"
        ' 
        ' BarDockOben
        ' 
        BarDockOben.CausesValidation = False
        BarDockOben.Dock = DockStyle.Top
        BarDockOben.Location = New Point(0, 0)
        BarDockOben.Manager = BarManager
        BarDockOben.Size = New Size(993, 0)
        ' 
        ' BarDockUnten
        ' 
        BarDockUnten.CausesValidation = False
        BarDockUnten.Dock = DockStyle.Bottom
        BarDockUnten.Location = New Point(0, 493)
        BarDockUnten.Manager = BarManager
        BarDockUnten.Size = New Size(993, 0)
        ' 
        ' BarDockLinks
        ' 
        BarDockLinks.CausesValidation = False
        BarDockLinks.Dock = DockStyle.Left
        BarDockLinks.Location = New Point(0, 0)
        BarDockLinks.Manager = BarManager
        BarDockLinks.Size = New Size(0, 493)
        ' 
        ' BarDockRechts
        ' 
        BarDockRechts.CausesValidation = False
        BarDockRechts.Dock = DockStyle.Right
        BarDockRechts.Location = New Point(993, 0)
        BarDockRechts.Manager = BarManager
        BarDockRechts.Size = New Size(0, 493)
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
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 493)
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
        FormFooter.Size = New Size(993, 44)
        FormFooter.TabIndex = 1
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(cmdHTMLEdit)
        LayoutMain.Controls.Add(cmdHTMLText)
        LayoutMain.Controls.Add(cmdBrowserView)
        LayoutMain.Controls.Add(RichEdit)
        LayoutMain.Controls.Add(Vorschau)
        LayoutMain.Controls.Add(txtSourceCode)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(993, 493)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' cmdBrowserView
        ' 
        cmdBrowserView.AccessibleDescription = "Zeigt den Inhalt so, wie ihn ein Browser darstellt."
        cmdBrowserView.AccessibleName = "Browser-Vorschau"
        cmdBrowserView.AccessibleRole = AccessibleRole.PushButton
        cmdBrowserView.GroupIndex = 1
        cmdBrowserView.Location = New Point(958, 2)
        cmdBrowserView.Name = "cmdBrowserView"
        cmdBrowserView.Size = New Size(33, 27)
        cmdBrowserView.StyleController = LayoutMain
        cmdBrowserView.TabIndex = 2
        cmdBrowserView.ToolTip = "Zeigt den Inhalt so, wie ihn ein Browser darstellt."
        cmdBrowserView.ToolTipTitle = "Browser-Vorschau"
        ' 
        ' cmdHTMLText
        ' 
        cmdHTMLText.AccessibleDescription = "Zeigt den HTML-Quelltext zum unmittelbaren Bearbeiten."
        cmdHTMLText.AccessibleName = "HTML-Code-Ansicht"
        cmdHTMLText.AccessibleRole = AccessibleRole.PushButton
        cmdHTMLText.GroupIndex = 1
        cmdHTMLText.Location = New Point(921, 2)
        cmdHTMLText.Name = "cmdHTMLText"
        cmdHTMLText.Size = New Size(33, 27)
        cmdHTMLText.StyleController = LayoutMain
        cmdHTMLText.TabIndex = 1
        cmdHTMLText.ToolTip = "Zeigt den HTML-Quelltext zum unmittelbaren Bearbeiten."
        cmdHTMLText.ToolTipTitle = "HTML-Code-Ansicht"
        ' 
        ' cmdHTMLEdit
        ' 
        cmdHTMLEdit.AccessibleDescription = "Zeigt den Inhalt im Editor mit Formatierung."
        cmdHTMLEdit.AccessibleName = "Editor-Ansicht"
        cmdHTMLEdit.AccessibleRole = AccessibleRole.PushButton
        cmdHTMLEdit.GroupIndex = 1
        cmdHTMLEdit.Location = New Point(884, 2)
        cmdHTMLEdit.Name = "cmdHTMLEdit"
        cmdHTMLEdit.Size = New Size(33, 27)
        cmdHTMLEdit.StyleController = LayoutMain
        cmdHTMLEdit.TabIndex = 0
        cmdHTMLEdit.ToolTip = "Zeigt den Inhalt im Editor mit Formatierung."
        cmdHTMLEdit.ToolTipTitle = "Editor-Ansicht"
        ' 
        ' txtSourceCode
        ' 
        txtSourceCode.AccessibleDescription = "Nimmt den HTML-Quelltext auf."
        txtSourceCode.AccessibleName = "HTML-Quelltext"
        txtSourceCode.Location = New Point(2, 33)
        txtSourceCode.Name = "txtSourceCode"
        txtSourceCode.Properties.AccessibleDescription = "Nimmt den HTML-Quelltext auf."
        txtSourceCode.Properties.AccessibleName = "HTML-Quelltext"
        txtSourceCode.Size = New Size(989, 458)
        txtSourceCode.StyleController = LayoutMain
        txtSourceCode.TabIndex = 5
        ' 
        ' Vorschau
        ' 
        Vorschau.AccessibleDescription = "Zeigt den Inhalt so, wie ihn ein Browser darstellt."
        Vorschau.AccessibleName = "Vorschau"
        Vorschau.Location = New Point(2, 33)
        Vorschau.MinimumSize = New Size(20, 20)
        Vorschau.Name = "Vorschau"
        Vorschau.Size = New Size(989, 458)
        Vorschau.TabIndex = 4
        ' 
        ' RichEdit
        ' 
        RichEdit.AccessibleDescription = "Bearbeitet den Inhalt mit Formatierung."
        RichEdit.AccessibleName = "Editor"
        RichEdit.Location = New Point(2, 33)
        RichEdit.Name = "RichEdit"
        RichEdit.Size = New Size(989, 458)
        RichEdit.TabIndex = 3
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {spaceKopf, itemHTMLEdit, itemHTMLText, itemBrowserView, itemEditor, itemBrowser, itemSourceCode})
        Root.Name = "Root"
        Root.Size = New Size(993, 493)
        Root.Text = "HTML-Editor"
        ' 
        ' spaceKopf
        ' 
        spaceKopf.AllowHotTrack = False
        spaceKopf.Location = New Point(0, 0)
        spaceKopf.Name = "spaceKopf"
        spaceKopf.Size = New Size(882, 31)
        ' 
        ' itemHTMLEdit
        ' 
        itemHTMLEdit.Control = cmdHTMLEdit
        itemHTMLEdit.Location = New Point(882, 0)
        itemHTMLEdit.Name = "itemHTMLEdit"
        itemHTMLEdit.Size = New Size(37, 31)
        itemHTMLEdit.TextVisible = False
        ' 
        ' itemHTMLText
        ' 
        itemHTMLText.Control = cmdHTMLText
        itemHTMLText.Location = New Point(919, 0)
        itemHTMLText.Name = "itemHTMLText"
        itemHTMLText.Size = New Size(37, 31)
        itemHTMLText.TextVisible = False
        ' 
        ' itemBrowserView
        ' 
        itemBrowserView.Control = cmdBrowserView
        itemBrowserView.Location = New Point(956, 0)
        itemBrowserView.Name = "itemBrowserView"
        itemBrowserView.Size = New Size(37, 31)
        itemBrowserView.TextVisible = False
        ' 
        ' itemEditor
        ' 
        itemEditor.Control = RichEdit
        itemEditor.Location = New Point(0, 31)
        itemEditor.Name = "itemEditor"
        itemEditor.Size = New Size(993, 462)
        itemEditor.TextVisible = False
        ' 
        ' itemBrowser
        ' 
        itemBrowser.Control = Vorschau
        itemBrowser.Location = New Point(0, 493)
        itemBrowser.Name = "itemBrowser"
        itemBrowser.Size = New Size(993, 462)
        itemBrowser.TextVisible = False
        itemBrowser.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' itemSourceCode
        ' 
        itemSourceCode.Control = txtSourceCode
        itemSourceCode.Location = New Point(0, 955)
        itemSourceCode.Name = "itemSourceCode"
        itemSourceCode.Size = New Size(993, 462)
        itemSourceCode.TextVisible = False
        itemSourceCode.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' frmEditHTMLRichEdit
        ' 
        AutoAcceptButton = False
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(993, 537)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        Controls.Add(BarDockLinks)
        Controls.Add(BarDockRechts)
        Controls.Add(BarDockUnten)
        Controls.Add(BarDockOben)
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditHTMLRichEdit"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "HTML-Editor"
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtSourceCode.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceKopf, ComponentModel.ISupportInitialize).EndInit()
        CType(itemHTMLEdit, ComponentModel.ISupportInitialize).EndInit()
        CType(itemHTMLText, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBrowserView, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEditor, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBrowser, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSourceCode, ComponentModel.ISupportInitialize).EndInit()
        CType(BarManager, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents BarManager As DevExpress.XtraBars.BarManager
    Friend WithEvents BarWerkzeuge As DevExpress.XtraBars.Bar
    Friend WithEvents BarDockOben As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockUnten As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockLinks As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockRechts As DevExpress.XtraBars.BarDockControl
    Friend WithEvents FormFooter As Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cmdBrowserView As DevExpress.XtraEditors.CheckButton
    Friend WithEvents cmdHTMLText As DevExpress.XtraEditors.CheckButton
    Friend WithEvents cmdHTMLEdit As DevExpress.XtraEditors.CheckButton
    Friend WithEvents txtSourceCode As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents Vorschau As Windows.Forms.WebBrowser
    Friend WithEvents RichEdit As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents spaceKopf As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemHTMLEdit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHTMLText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBrowserView As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEditor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBrowser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSourceCode As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
