Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmShowBrief
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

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
        RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        PanelInhalt = New DevExpress.XtraEditors.RoundedSkinPanel()
        PdfViewer = New DevExpress.XtraPdfViewer.PdfViewer()
        FormFooter = New Standard.Controls.DevEx.FormFooter()
        CType(RibbonControl, ComponentModel.ISupportInitialize).BeginInit()
        CType(PanelInhalt, ComponentModel.ISupportInitialize).BeginInit()
        PanelInhalt.SuspendLayout()
        SuspendLayout()
        ' 
        ' RibbonControl
        ' 
        RibbonControl.AllowMinimizeRibbon = False
        RibbonControl.ExpandCollapseItem.Id = 0
        RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {RibbonControl.ExpandCollapseItem})
        RibbonControl.Location = New Point(0, 0)
        RibbonControl.MaxItemId = 1
        RibbonControl.Name = "RibbonControl"
        RibbonControl.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        RibbonControl.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.[False]
        RibbonControl.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        RibbonControl.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Hide
        RibbonControl.ShowToolbarCustomizeItem = False
        RibbonControl.Size = New Size(1084, 143)
        RibbonControl.Toolbar.ShowCustomizeItem = False
        ' 
        ' PanelInhalt
        ' 
        PanelInhalt.AllowResize = DevExpress.Utils.DefaultBoolean.[False]
        PanelInhalt.Controls.Add(PdfViewer)
        PanelInhalt.Dock = DockStyle.Fill
        PanelInhalt.Location = New Point(0, 143)
        PanelInhalt.Name = "PanelInhalt"
        PanelInhalt.Size = New Size(1084, 580)
        PanelInhalt.TabIndex = 0
        ' 
        ' PdfViewer
        ' 
        PdfViewer.AccessibleDescription = "Vorschau des Briefes als PDF."
        PdfViewer.AccessibleName = "Briefvorschau"
        PdfViewer.Dock = DockStyle.Fill
        PdfViewer.Location = New Point(0, 0)
        PdfViewer.Name = "PdfViewer"
        PdfViewer.Size = New Size(1084, 580)
        PdfViewer.TabIndex = 0
        ' 
        ' FormFooter
        ' 
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonText = "&Schließen"
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.OKButtonVisible = False
        FormFooter.Location = New Point(0, 723)
        FormFooter.Name = "FormFooter"
        FormFooter.Size = New Size(1084, 45)
        FormFooter.TabIndex = 1
        ' 
        ' frmShowBrief
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1084, 768)
        Controls.Add(PanelInhalt)
        Controls.Add(FormFooter)
        Controls.Add(RibbonControl)
        IconOptions.ShowIcon = False
        Name = "frmShowBrief"
        Ribbon = RibbonControl
        StartPosition = FormStartPosition.CenterParent
        Text = "Briefvorschau"
        CType(RibbonControl, ComponentModel.ISupportInitialize).EndInit()
        CType(PanelInhalt, ComponentModel.ISupportInitialize).EndInit()
        PanelInhalt.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents PanelInhalt As DevExpress.XtraEditors.RoundedSkinPanel
    Friend WithEvents PdfViewer As DevExpress.XtraPdfViewer.PdfViewer
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
