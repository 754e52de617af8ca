Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowPDF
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
		Dim PdfViewerPrinterSettings1 As Syncfusion.Windows.PdfViewer.PdfViewerPrinterSettings = New Syncfusion.Windows.PdfViewer.PdfViewerPrinterSettings
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowPDF))
		Dim TextSearchSettings1 As Syncfusion.Windows.Forms.PdfViewer.TextSearchSettings = New Syncfusion.Windows.Forms.PdfViewer.TextSearchSettings
		Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter
		Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader
		Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
		Me.PdfViewerControl = New Syncfusion.Windows.Forms.PdfViewer.PdfViewerControl
		CType(Me.KryptonPanel,System.ComponentModel.ISupportInitialize).BeginInit
		Me.KryptonPanel.SuspendLayout
		Me.SuspendLayout
		'
		'FormFooter
		'
		Me.FormFooter.ApplyButtonEnabled = true
		Me.FormFooter.ApplyButtonText = "&Übernehmen"
		Me.FormFooter.ApplyButtonVisible = false
		Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
		Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
		Me.FormFooter.CancelButtonEnabled = true
		Me.FormFooter.CancelButtonText = "&Abbrechen"
		Me.FormFooter.CancelButtonVisible = false
		Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.FormFooter.HelpButtonEnabled = true
		Me.FormFooter.HelpButtonText = "&Vorschau anzeigen"
		Me.FormFooter.HelpButtonVisible = false
		Me.FormFooter.LabelText = ""
		Me.FormFooter.LabelVisible = false
		Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
		Me.FormFooter.Location = New System.Drawing.Point(0, 552)
		Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
		Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
		Me.FormFooter.Name = "FormFooter"
		Me.FormFooter.OKButtonEnabled = true
		Me.FormFooter.OKButtonText = "&Schließen"
		Me.FormFooter.OKButtonVisible = true
		Me.FormFooter.ProgressMaximum = 100
		Me.FormFooter.ProgressMinimum = 0
		Me.FormFooter.ProgressStep = 10
		Me.FormFooter.ProgressValue = 0
		Me.FormFooter.ProgressVisible = false
		Me.FormFooter.Size = New System.Drawing.Size(841, 38)
		Me.FormFooter.TabIndex = 4
		'
		'Header
		'
		Me.Header.AllowButtonSpecToolTips = true
		Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
		Me.Header.Dock = System.Windows.Forms.DockStyle.Top
		Me.Header.Location = New System.Drawing.Point(0, 0)
		Me.Header.Name = "Header"
		Me.Header.Size = New System.Drawing.Size(841, 31)
		Me.Header.TabIndex = 19
		Me.Header.Values.Description = ""
		Me.Header.Values.Heading = "PDF-Viewer"
		Me.Header.Values.Image = Nothing
		'
		'KryptonPanel
		'
		Me.KryptonPanel.Controls.Add(Me.PdfViewerControl)
		Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.KryptonPanel.Location = New System.Drawing.Point(0, 31)
		Me.KryptonPanel.Name = "KryptonPanel"
		Me.KryptonPanel.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
		Me.KryptonPanel.Size = New System.Drawing.Size(841, 521)
		Me.KryptonPanel.TabIndex = 21
		'
		'PdfViewerControl
		'
		Me.PdfViewerControl.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PdfViewerControl.EnableContextMenu = true
		Me.PdfViewerControl.EnableNotificationBar = true
		Me.PdfViewerControl.HorizontalScrollOffset = 0
		Me.PdfViewerControl.IsBookmarkEnabled = true
		Me.PdfViewerControl.Location = New System.Drawing.Point(0, 0)
		Me.PdfViewerControl.MinimumZoomPercentage = 50
		Me.PdfViewerControl.Name = "PdfViewerControl"
		Me.PdfViewerControl.PageBorderThickness = 1
		PdfViewerPrinterSettings1.PageOrientation = Syncfusion.Windows.PdfViewer.PdfViewerPrintOrientation.Auto
		PdfViewerPrinterSettings1.PageSize = Syncfusion.Windows.PdfViewer.PdfViewerPrintSize.ActualSize
		PdfViewerPrinterSettings1.PrintLocation = CType(resources.GetObject("PdfViewerPrinterSettings1.PrintLocation"),System.Drawing.PointF)
		PdfViewerPrinterSettings1.ShowPrintStatusDialog = true
		Me.PdfViewerControl.PrinterSettings = PdfViewerPrinterSettings1
		Me.PdfViewerControl.ReferencePath = Nothing
		Me.PdfViewerControl.ScrollDisplacementValue = 0
		Me.PdfViewerControl.ShowHorizontalScrollBar = true
		Me.PdfViewerControl.ShowToolBar = true
		Me.PdfViewerControl.ShowVerticalScrollBar = true
		Me.PdfViewerControl.Size = New System.Drawing.Size(841, 521)
		Me.PdfViewerControl.SpaceBetweenPages = 8
		Me.PdfViewerControl.TabIndex = 20
		Me.PdfViewerControl.Text = "PdfViewerControl"
		TextSearchSettings1.CurrentInstanceColor = System.Drawing.Color.FromArgb(CType(CType(127,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(171,Byte),Integer), CType(CType(64,Byte),Integer))
		TextSearchSettings1.HighlightAllInstance = true
		TextSearchSettings1.OtherInstanceColor = System.Drawing.Color.FromArgb(CType(CType(127,Byte),Integer), CType(CType(254,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(0,Byte),Integer))
		Me.PdfViewerControl.TextSearchSettings = TextSearchSettings1
		Me.PdfViewerControl.VerticalScrollOffset = 0
		Me.PdfViewerControl.VisualStyle = Syncfusion.Windows.Forms.PdfViewer.VisualStyle.Default
		Me.PdfViewerControl.ZoomMode = Syncfusion.Windows.Forms.PdfViewer.ZoomMode.Default
		'
		'frmShowPDF
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!,13!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(841, 590)
		Me.Controls.Add(Me.KryptonPanel)
		Me.Controls.Add(Me.Header)
		Me.Controls.Add(Me.FormFooter)
		Me.Name = "frmShowPDF"
		Me.ShowIcon = false
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "PDF-Viewer"
		CType(Me.KryptonPanel,System.ComponentModel.ISupportInitialize).EndInit
		Me.KryptonPanel.ResumeLayout(false)
		Me.ResumeLayout(false)
		Me.PerformLayout

End Sub

	Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
	Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
	Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
	Friend WithEvents PdfViewerControl As Syncfusion.Windows.Forms.PdfViewer.PdfViewerControl

End Class
End Namespace
