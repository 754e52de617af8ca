' A ribbon window that shows a PDF in a DevExpress PdfViewer, with buttons to save, print, move
' between pages and zoom. The constructor runs AssignIcons, which places the buttons in their
' ribbon groups and gives each one a small and a large image. After that, each click handler works
' directly on the viewer. A document can come from a file path, a Syncfusion document, a
' SyncfusionPDF wrapper or a memory stream, and the three non-path overloads refuse to run until
' the form is visible. Window state is restored under one registry key only by the titled
' constructor, but every close saves it under that key.
Imports DevExpress.XtraBars
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.PDF
Imports Syncfusion.Pdf

Namespace Components.Forms.DevEx
Public Class frmShowPDF

    ''' <summary>
    ''' Key shared by RestoreFormStatus and SaveFormStatus, so the state saved on close can be found
    ''' again by the next restore.
    ''' </summary>
    Const cRegistryName As String = "Forms.frmShowPDF"

    ''' <summary>
    ''' Passed with cRegistryName to both the restore and save calls. The parameterless constructor
    ''' leaves it at this default, so closing such a form saves under this title.
    ''' </summary>
    Public Property AppTitle As String = "MultiBaseCS"

    ''' <summary>
    ''' Sets AppTitle before the restore call, because that call reads the title just assigned.
    ''' </summary>
    Public Sub New(ByVal AppTitle As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Call AssignIcons()

        Me.AppTitle = AppTitle

        Dim clsControls As New clsControls
        Call clsControls.RestoreFormStatus(Me, Me.AppTitle, cRegistryName, 1100, 800, -1, -1, System.Windows.Forms.FormStartPosition.CenterScreen, System.Windows.Forms.FormWindowState.Normal)
    End Sub

    ''' <summary>
    ''' Sets the skin before InitializeComponent and never restores saved window state, unlike the
    ''' titled constructor.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.

        Me.LookAndFeel.SetSkinStyle("Office 2010 Silver")
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Call AssignIcons()
    End Sub

    ''' <summary>
    ''' Does nothing when the path does not exist, so the caller gets no error and the viewer keeps
    ''' showing its previous content.
    ''' </summary>
    Public Sub LoadDocument(Filename As String)
        If System.IO.File.Exists(Filename) Then
            Me.PdfViewer.LoadDocument(Filename)
        End If
    End Sub

    ''' <summary>
    ''' Throws unless the form is already shown, so call this after Show.
    ''' </summary>
    Public Sub LoadDocument(PDFDocument As Syncfusion.Pdf.PdfDocument)
        If Me.Visible = False Then
            Throw New Exception("Das Anzeigeformular muss zunächst angezeigt werden.")
        End If
        Dim ms As New System.IO.MemoryStream
        ' Save leaves the stream positioned at its end, so it is rewound to 0 before the viewer
        ' reads it; otherwise the viewer would start reading after the last byte.
        PDFDocument.Save(ms)
        ms.Position = 0

        Me.PdfViewer.LoadDocument(ms)
    End Sub

    Public Sub LoadDocument(PDFDocument As SyncfusionPDF.PDFDocument)
        If Me.Visible = False Then
            Throw New Exception("Das Anzeigeformular muss zunächst angezeigt werden.")
        End If
        ' Rewinds the wrapper's own stream rather than a copy, so the wrapper's stream position
        ' changes as a side effect.
        PDFDocument.PDFDocumentStream.Position = 0
        Me.PdfViewer.LoadDocument(PDFDocument.PDFDocumentStream)
    End Sub

    Public Sub LoadDocument(PDFDocumentStream As System.IO.MemoryStream)
        If Me.Visible = False Then
            Throw New Exception("Das Anzeigeformular muss zunächst angezeigt werden.")
        End If

        ' Rewinding lets a caller pass a stream it has just written to, without resetting the
        ' position itself.
        PDFDocumentStream.Position = 0
        Me.PdfViewer.LoadDocument(PDFDocumentStream)
    End Sub

    ''' <summary>
    ''' Must run after InitializeComponent because it uses the buttons and groups created by the
    ''' designer.
    ''' </summary>
    Private Sub AssignIcons()
        'grpDatei
        Me.grpDatei.ItemLinks.Add(Me.btnSave)
        Me.grpDatei.ItemLinks.Add(Me.btnPrint)
        'grpNavigation
        Me.grpNavigation.ItemLinks.Add(Me.btnFirstPage)
        Me.grpNavigation.ItemLinks.Add(Me.btnPrevPage)
        Me.grpNavigation.ItemLinks.Add(Me.btnNextPage)
        Me.grpNavigation.ItemLinks.Add(Me.btnLastPage)
        'grpZoom
        Me.grpZoom.ItemLinks.Add(Me.btnZoomIn)
        Me.grpZoom.ItemLinks.Add(Me.btnZoomOut)
        Me.grpZoom.ItemLinks.Add(Me.btnFitPage)
        Me.grpZoom.ItemLinks.Add(Me.btnFitWidth)
        ' One resource instance supplies both the 16-pixel and the 32-pixel image for each button.
        Dim Res As New clsRessourcen

        Me.btnSave.ImageOptions.Image = Res.GetImage(eIcons16.document_save)
        Me.btnSave.ImageOptions.LargeImage = Res.GetImage(eIcons32.document_save)
        Me.btnPrint.ImageOptions.Image = Res.GetImage(eIcons16.Drucken)
        Me.btnPrint.ImageOptions.LargeImage = Res.GetImage(eIcons32.Drucken)
        Me.btnFirstPage.ImageOptions.Image = Res.GetImage(eIcons16.doc_first)
        Me.btnFirstPage.ImageOptions.LargeImage = Res.GetImage(eIcons32.doc_first)
        Me.btnPrevPage.ImageOptions.Image = Res.GetImage(eIcons16.doc_previous)
        Me.btnPrevPage.ImageOptions.LargeImage = Res.GetImage(eIcons32.doc_previous)
        Me.btnNextPage.ImageOptions.Image = Res.GetImage(eIcons16.doc_next)
        Me.btnNextPage.ImageOptions.LargeImage = Res.GetImage(eIcons32.doc_next)
        Me.btnLastPage.ImageOptions.Image = Res.GetImage(eIcons16.doc_last)
        Me.btnLastPage.ImageOptions.LargeImage = Res.GetImage(eIcons32.doc_last)
        Me.btnZoomIn.ImageOptions.Image = Res.GetImage(eIcons16.Zoom_In)
        Me.btnZoomIn.ImageOptions.LargeImage = Res.GetImage(eIcons32.Zoom_In)
        Me.btnZoomOut.ImageOptions.Image = Res.GetImage(eIcons16.Zoom_Out)
        Me.btnZoomOut.ImageOptions.LargeImage = Res.GetImage(eIcons32.Zoom_Out)
        Me.btnFitPage.ImageOptions.Image = Res.GetImage(eIcons16.view_fullscreen_grey_stroke)
        Me.btnFitPage.ImageOptions.LargeImage = Res.GetImage(eIcons32.view_fullscreen_grey_stroke)
        Me.btnFitWidth.ImageOptions.Image = Res.GetImage(eIcons16.fit_width)
        Me.btnFitWidth.ImageOptions.LargeImage = Res.GetImage(eIcons32.fit_width)
    End Sub

    Private Sub btnSave_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnSave.ItemClick
        ' The Using block disposes the dialog whether or not the user confirms.
        Using dlgSaveFileDialog As New System.Windows.Forms.SaveFileDialog()
            dlgSaveFileDialog.Filter = "PDF-Dateien (*.pdf)|*.pdf"
            dlgSaveFileDialog.Title = "PDF speichern unter"
            dlgSaveFileDialog.DefaultExt = "pdf"

            Dim dsr = dlgSaveFileDialog.ShowDialog
            ' The viewer writes its current document only on OK; Cancel leaves everything
            ' unchanged.
            If (dsr = System.Windows.Forms.DialogResult.OK) Then
                Me.PdfViewer.SaveDocument(dlgSaveFileDialog.FileName)
            End If
        End Using
    End Sub

    Private Sub btnPrint_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnPrint.ItemClick
        Me.PdfViewer.Print()
    End Sub

    Private Sub btnFirstPage_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnFirstPage.ItemClick
        Me.PdfViewer.CurrentPageNumber = 1
    End Sub

    Private Sub btnPrevPage_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnPrevPage.ItemClick
        ' Keeps the page from dropping below 1; on page 1 the click does nothing.
        If Me.PdfViewer.CurrentPageNumber > 1 Then
            Me.PdfViewer.CurrentPageNumber -= 1
        End If
    End Sub

    Private Sub btnNextPage_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnNextPage.ItemClick
        ' Keeps the page within PageCount; on page 5 of 5 the click does nothing.
        If Me.PdfViewer.CurrentPageNumber < Me.PdfViewer.PageCount Then
            Me.PdfViewer.CurrentPageNumber += 1
        End If
    End Sub

    Private Sub btnLastPage_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnLastPage.ItemClick
        Me.PdfViewer.CurrentPageNumber = Me.PdfViewer.PageCount
    End Sub

    Private Sub btnZoomIn_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnZoomIn.ItemClick
        ' Zooms in by 25 with a ceiling of 500; for example, 490 becomes 500 instead of 515.
        Me.PdfViewer.ZoomFactor = Math.Min(Me.PdfViewer.ZoomFactor + 25.0F, 500.0F)
    End Sub

    Private Sub btnZoomOut_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnZoomOut.ItemClick
        ' Zooms out by 25 with a floor of 25; for example, 40 becomes 25 instead of 15.
        Me.PdfViewer.ZoomFactor = Math.Max(Me.PdfViewer.ZoomFactor - 25.0F, 25.0F)
    End Sub

    Private Sub btnFitPage_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnFitPage.ItemClick
        Me.PdfViewer.ZoomMode = DevExpress.XtraPdfViewer.PdfZoomMode.FitToVisible
    End Sub

    Private Sub btnFitWidth_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnFitWidth.ItemClick
        Me.PdfViewer.ZoomMode = DevExpress.XtraPdfViewer.PdfZoomMode.FitToWidth
    End Sub

    ''' <summary>
    ''' Saves window state under the same title and key that the constructor restores from, then
    ''' closes the viewer's document and forces a garbage collection.
    ''' </summary>
    Private Sub frmShowPDF_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim clsControls As New clsControls
        Call clsControls.SaveFormStatus(Me, Me.AppTitle, cRegistryName)

        Me.PdfViewer.CloseDocument()
        System.GC.Collect()
    End Sub
End Class
End Namespace
