Imports DevExpress.XtraBars
Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowPDF
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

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
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.btnSave = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFirstPage = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPrevPage = New DevExpress.XtraBars.BarButtonItem()
        Me.btnNextPage = New DevExpress.XtraBars.BarButtonItem()
        Me.btnLastPage = New DevExpress.XtraBars.BarButtonItem()
        Me.btnZoomIn = New DevExpress.XtraBars.BarButtonItem()
        Me.btnZoomOut = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFitPage = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFitWidth = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageMain = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.grpDatei = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.grpNavigation = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.grpZoom = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.PdfViewer = New DevExpress.XtraPdfViewer.PdfViewer()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem, Me.btnSave, Me.btnPrint, Me.btnFirstPage, Me.btnPrevPage, Me.btnNextPage, Me.btnLastPage, Me.btnZoomIn, Me.btnZoomOut, Me.btnFitPage, Me.btnFitWidth})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 11
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageMain})
        Me.RibbonControl.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowToolbarCustomizeItem = False
        Me.RibbonControl.Size = New System.Drawing.Size(1100, 158)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'btnSave
        '
        Me.btnSave.Caption = "Speichern"
        Me.btnSave.Id = 10
        Me.btnSave.Name = "btnSave"
        Me.btnSave.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnPrint
        '
        Me.btnPrint.Caption = "Drucken"
        Me.btnPrint.Id = 1
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnFirstPage
        '
        Me.btnFirstPage.Caption = "Erste Seite"
        Me.btnFirstPage.Id = 2
        Me.btnFirstPage.Name = "btnFirstPage"
        Me.btnFirstPage.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnPrevPage
        '
        Me.btnPrevPage.Caption = "Vorige Seite"
        Me.btnPrevPage.Id = 3
        Me.btnPrevPage.Name = "btnPrevPage"
        Me.btnPrevPage.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnNextPage
        '
        Me.btnNextPage.Caption = "Nächste Seite"
        Me.btnNextPage.Id = 4
        Me.btnNextPage.Name = "btnNextPage"
        Me.btnNextPage.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnLastPage
        '
        Me.btnLastPage.Caption = "Letzte Seite"
        Me.btnLastPage.Id = 5
        Me.btnLastPage.Name = "btnLastPage"
        Me.btnLastPage.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnZoomIn
        '
        Me.btnZoomIn.Caption = "Vergrößern"
        Me.btnZoomIn.Id = 6
        Me.btnZoomIn.Name = "btnZoomIn"
        Me.btnZoomIn.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnZoomOut
        '
        Me.btnZoomOut.Caption = "Verkleinern"
        Me.btnZoomOut.Id = 7
        Me.btnZoomOut.Name = "btnZoomOut"
        Me.btnZoomOut.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnFitPage
        '
        Me.btnFitPage.Caption = "Seite einpassen"
        Me.btnFitPage.Id = 8
        Me.btnFitPage.Name = "btnFitPage"
        Me.btnFitPage.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnFitWidth
        '
        Me.btnFitWidth.Caption = "Breite einpassen"
        Me.btnFitWidth.Id = 9
        Me.btnFitWidth.Name = "btnFitWidth"
        Me.btnFitWidth.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'RibbonPageMain
        '
        Me.RibbonPageMain.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.grpDatei, Me.grpNavigation, Me.grpZoom})
        Me.RibbonPageMain.Name = "RibbonPageMain"
        Me.RibbonPageMain.Text = "PDF-Viewer"
        '
        'grpDatei
        '
        Me.grpDatei.Name = "grpDatei"
        Me.grpDatei.Text = "Datei"
        '
        'grpNavigation
        '
        Me.grpNavigation.Name = "grpNavigation"
        Me.grpNavigation.Text = "Navigation"
        '
        'grpZoom
        '
        Me.grpZoom.Name = "grpZoom"
        Me.grpZoom.Text = "Zoom"
        '
        'PdfViewer
        '
        Me.PdfViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PdfViewer.Location = New System.Drawing.Point(0, 158)
        Me.PdfViewer.Name = "PdfViewer"
        Me.PdfViewer.Size = New System.Drawing.Size(1100, 642)
        Me.PdfViewer.TabIndex = 0
        '
        'frmShowPDF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 800)
        Me.Controls.Add(Me.PdfViewer)
        Me.Controls.Add(Me.RibbonControl)
        Me.IconOptions.ShowIcon = False
        Me.Name = "frmShowPDF"
        Me.Ribbon = Me.RibbonControl
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PDF-Viewer"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents btnSave As BarButtonItem
    Friend WithEvents btnPrint As BarButtonItem
    Friend WithEvents btnFirstPage As BarButtonItem
    Friend WithEvents btnPrevPage As BarButtonItem
    Friend WithEvents btnNextPage As BarButtonItem
    Friend WithEvents btnLastPage As BarButtonItem
    Friend WithEvents btnZoomIn As BarButtonItem
    Friend WithEvents btnZoomOut As BarButtonItem
    Friend WithEvents btnFitPage As BarButtonItem
    Friend WithEvents btnFitWidth As BarButtonItem
    Friend WithEvents RibbonPageMain As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents grpDatei As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents grpNavigation As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents grpZoom As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents PdfViewer As DevExpress.XtraPdfViewer.PdfViewer

End Class
End Namespace
