Namespace BirdBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowBrief
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        PdfViewer = New DevExpress.XtraPdfViewer.PdfViewer()
        KryptonRibbon = New ComponentFactory.Krypton.Ribbon.KryptonRibbon()
        Tab_Briefvorschau = New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab()
        FormFooter = New Standard.Controls.FormFooter()
        CType(KryptonRibbon, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PdfViewer
        ' 
        PdfViewer.Dock = DockStyle.Fill
        PdfViewer.Location = New Point(0, 115)
        PdfViewer.Name = "PdfViewer"
        PdfViewer.Size = New Size(1084, 608)
        PdfViewer.TabIndex = 21
        ' 
        ' KryptonRibbon
        ' 
        KryptonRibbon.AllowFormIntegrate = False
        KryptonRibbon.AllowMinimizedChange = False
        KryptonRibbon.InDesignHelperMode = False
        KryptonRibbon.Name = "KryptonRibbon"
        KryptonRibbon.QATLocation = ComponentFactory.Krypton.Ribbon.QATLocation.Hidden
        KryptonRibbon.RibbonAppButton.AppButtonVisible = False
        KryptonRibbon.RibbonTabs.AddRange(New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab() {Tab_Briefvorschau})
        KryptonRibbon.SelectedTab = Tab_Briefvorschau
        KryptonRibbon.ShowMinimizeButton = False
        KryptonRibbon.Size = New Size(1084, 115)
        KryptonRibbon.TabIndex = 23
        KryptonRibbon.TabStop = False
        ' 
        ' Tab_Briefvorschau
        ' 
        Tab_Briefvorschau.Text = "Briefvorschau"
        ' 
        ' FormFooter
        ' 
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = False
        FormFooter.BackColor = SystemColors.Control
        FormFooter.BackgroundColor = SystemColors.Control
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = False
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Vorschau anzeigen"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.LineColor = SystemColors.ControlDarkDark
        FormFooter.Location = New Point(0, 723)
        FormFooter.MaximumSize = New Size(2000, 38)
        FormFooter.MinimumSize = New Size(300, 38)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&Schließen"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(1084, 38)
        FormFooter.TabIndex = 24
        ' 
        ' frmShowBrief
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1084, 761)
        Controls.Add(PdfViewer)
        Controls.Add(FormFooter)
        Controls.Add(KryptonRibbon)
        CustomCaptionArea = New Rectangle(104, 0, 980, 26)
        Name = "frmShowBrief"
        ShowIcon = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "MultiBaseCS"
        CType(KryptonRibbon, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents PdfViewer As DevExpress.XtraPdfViewer.PdfViewer
    Friend WithEvents KryptonRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon
    Friend WithEvents Tab_Briefvorschau As ComponentFactory.Krypton.Ribbon.KryptonRibbonTab
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
End Class
End Namespace
