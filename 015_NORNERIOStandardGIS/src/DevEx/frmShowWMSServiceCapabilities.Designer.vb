Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowWMSServiceCapabilities
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        WebBrowser = New System.Windows.Forms.WebBrowser()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemBrowser = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBrowser, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit der Schaltfläche zum Schließen."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Schließen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 617)
        FormFooter.MaximumSize = New Size(0, 44)
        FormFooter.MinimumSize = New Size(300, 44)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = False
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(984, 44)
        FormFooter.TabIndex = 1
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(WebBrowser)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(984, 617)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' WebBrowser
        ' 
        WebBrowser.AccessibleDescription = "Zeigt die Antwort des WMS-Dienstes an."
        WebBrowser.AccessibleName = "Dienstinhalt"
        WebBrowser.Location = New Point(2, 33)
        WebBrowser.MinimumSize = New Size(20, 20)
        WebBrowser.Name = "WebBrowser"
        WebBrowser.Size = New Size(980, 582)
        WebBrowser.TabIndex = 0
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBrowser})
        Root.Name = "Root"
        Root.Size = New Size(984, 617)
        Root.Text = "WMS-Dienst Inhalt (GetCapabilities)"
        ' 
        ' itemBrowser
        ' 
        itemBrowser.Control = WebBrowser
        itemBrowser.Location = New Point(0, 0)
        itemBrowser.Name = "itemBrowser"
        itemBrowser.Size = New Size(964, 586)
        itemBrowser.TextVisible = False
        ' 
        ' frmShowWMSServiceCapabilities
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(984, 661)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmShowWMSServiceCapabilities"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "WMS-Dienst anzeigen"
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBrowser, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents WebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBrowser As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
