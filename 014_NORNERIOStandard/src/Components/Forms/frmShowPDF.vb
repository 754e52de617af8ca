' Form that shows a PDF in a viewer control, loaded from a file path, a Syncfusion PdfDocument, a
' wrapper document's stream or a MemoryStream. The parameterized constructor restores the saved
' window layout and sets the viewer's reference path, and closing saves that layout under the same
' app title and key. The stream-based overloads require the form to be visible already, so callers
' must show it before loading; the file overload needs no such order.
Option Strict Off

Imports Syncfusion.Pdf
Imports Syncfusion.Pdf.Graphics
Imports Syncfusion.Drawing
Imports NORNERIO.Standard.PDF.SyncfusionPDF

Namespace Components.Forms
Public Class frmShowPDF
    ''' <summary>
    ''' Shared by RestoreFormStatus and SaveFormStatus, so both must use this key.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmShowPDF"

    Public Property AppTitle As String = "MultiBaseCS"

    Public Property HeaderText() As String
        Get
            Return Header.Values.Heading
        End Get
        Set(ByVal Value As String)
            Header.Values.Heading = Value
        End Set
    End Property

    Public Sub New(ByVal AppTitle As String, ByVal PdfiumReferencePath As String)

        InitializeComponent()

        Me.AppTitle = AppTitle

		Dim Utility1 As New clsControls
		' Passes defaults of 1100 by 800, centered and normal state, alongside the saved-status
		' key.
		Utility1.RestoreFormStatus(Me, Me.AppTitle, cRegistryName, 1100, 800, -1, -1, System.Windows.Forms.FormStartPosition.CenterScreen, System.Windows.Forms.FormWindowState.Normal)

		Me.PdfViewerControl.ReferencePath = PdfiumReferencePath

	End Sub

	Public Sub New()
		InitializeComponent()
	End Sub

	Public Sub LoadDocument(ByVal Filename As String)
		' A missing file loads nothing and raises no error.
		If System.IO.File.Exists(Filename) Then
			Me.PdfViewerControl.Load(Filename)
		End If
	End Sub
	Public Sub LoadDocument(ByVal PDFDocument As Syncfusion.Pdf.PdfDocument)
		If Not Me.Visible Then
			Throw New Exception("Das Anzeigeformular muss zunächst angezeigt werden.")
		End If
		' The document is serialized into a new in-memory stream for the viewer.
		Dim PDFStream As New System.IO.MemoryStream
		PDFDocument.Save(PDFStream)
		Me.PdfViewerControl.Load(PDFStream)
	End Sub
	Public Sub LoadDocument(ByVal PDFDocument As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument)
		If Not Me.Visible Then
			Throw New Exception("Das Anzeigeformular muss zunächst angezeigt werden.")
		End If
		Me.PdfViewerControl.Load(PDFDocument.PDFDocumentStream)
	End Sub
	Public Sub LoadDocument(ByVal PDFDocumentStream As System.IO.MemoryStream)
		If Not Me.Visible Then
			Throw New Exception("Das Anzeigeformular muss zunächst angezeigt werden.")
		End If
		Me.PdfViewerControl.Load(PDFDocumentStream)
	End Sub

	Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
		Me.Close()
	End Sub
	Private Sub frmShowPDF_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		Dim SaveForm As New clsControls
		SaveForm.SaveFormStatus(Me, AppTitle, cRegistryName)
		' Unloading before GC.Collect lets the collector reclaim the viewer's document.
		Me.PdfViewerControl.Unload()
		GC.Collect()
	End Sub
End Class
End Namespace
