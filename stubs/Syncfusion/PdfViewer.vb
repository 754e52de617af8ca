' Stand-in for the Syncfusion PDF library (Syncfusion.Pdf), written from this repository's callers (014 clsEtiketten).
Namespace Syncfusion.Pdf

    Partial Public MustInherit Class PdfDocumentBase
        Public Sub Save(FileName As String)
            Using Datei As New System.IO.FileStream(FileName, System.IO.FileMode.Create)
                Save(Datei)
            End Using
        End Sub
    End Class

End Namespace

Namespace Syncfusion.Windows.PdfViewer

    Public Enum PdfViewerPrintOrientation
        Auto = 0
        Portrait = 1
        Landscape = 2
    End Enum

    Public Enum PdfViewerPrintSize
        ActualSize = 0
        Fit = 1
    End Enum

    Public Class PdfViewerPrinterSettings
        Public Property PageOrientation As PdfViewerPrintOrientation = PdfViewerPrintOrientation.Auto
        Public Property PageSize As PdfViewerPrintSize = PdfViewerPrintSize.ActualSize
        Public Property PrintLocation As System.Drawing.PointF
        Public Property ShowPrintStatusDialog As Boolean = True
    End Class

End Namespace

Namespace Syncfusion.Windows.Forms.PdfViewer

    Public Enum VisualStyle
        [Default] = 0
    End Enum

    Public Enum ZoomMode
        [Default] = 0
        FitPage = 1
        FitWidth = 2
    End Enum

    Public Class TextSearchSettings
        Public Property CurrentInstanceColor As System.Drawing.Color
        Public Property HighlightAllInstance As Boolean = True
        Public Property OtherInstanceColor As System.Drawing.Color
    End Class

    ''' <summary>A plain viewer: it holds the loaded PDF and shows its page count (no page rendering here).</summary>
    Public Class PdfViewerControl
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly _Info As New System.Windows.Forms.Label With {.Dock = System.Windows.Forms.DockStyle.Fill, .TextAlign = System.Drawing.ContentAlignment.MiddleCenter}
        Private _Daten As Byte()

        Public Sub New()
            Controls.Add(_Info)
        End Sub

        ''' <summary>
        ''' In this stub these settings are only stored and change nothing on screen, since the
        ''' control shows just a label with the title and page count; Syncfusion's viewer uses them
        ''' to show or hide its toolbar and scroll bars and to set zoom and page spacing.
        ''' </summary>
        Public Property EnableContextMenu As Boolean = True
        Public Property EnableNotificationBar As Boolean = True
        Public Property HorizontalScrollOffset As Integer
        Public Property VerticalScrollOffset As Integer
        Public Property IsBookmarkEnabled As Boolean = True
        Public Property MinimumZoomPercentage As Integer = 50
        Public Property PageBorderThickness As Integer = 1
        Public Property PrinterSettings As Syncfusion.Windows.PdfViewer.PdfViewerPrinterSettings = New Syncfusion.Windows.PdfViewer.PdfViewerPrinterSettings
        Public Property ReferencePath As String
        Public Property ScrollDisplacementValue As Integer
        Public Property ShowHorizontalScrollBar As Boolean = True
        Public Property ShowVerticalScrollBar As Boolean = True
        Public Property ShowToolBar As Boolean = True
        Public Property SpaceBetweenPages As Integer = 8
        Public Property TextSearchSettings As TextSearchSettings = New TextSearchSettings
        Public Property VisualStyle As VisualStyle = VisualStyle.Default
        Public Property ZoomMode As ZoomMode = ZoomMode.Default
        Public ReadOnly Property PageCount As Integer

        ''' <summary>The bytes of the loaded document (Nothing when none is loaded).</summary>
        Public ReadOnly Property DocumentData As Byte()
            Get
                Return _Daten
            End Get
        End Property

        Public Overloads Sub Load(FileName As String)
            Zeige(System.IO.File.ReadAllBytes(FileName), System.IO.Path.GetFileName(FileName))
        End Sub

        Public Overloads Sub Load(Stream As System.IO.Stream)
            Using Puffer As New System.IO.MemoryStream
                Stream.Position = 0
                Stream.CopyTo(Puffer)
                Zeige(Puffer.ToArray(), "")
            End Using
        End Sub

        Private Sub Zeige(Daten As Byte(), Titel As String)
            Dim Leser As New iTextSharp.text.pdf.PdfReader(Daten)
            _PageCount = Leser.NumberOfPages
            Leser.Close()
            _Daten = Daten
            _Info.Text = (Titel & " (" & _PageCount & " Seiten)").Trim
        End Sub

        Public Sub Unload()
            _Daten = Nothing
            _PageCount = 0
            _Info.Text = ""
        End Sub
    End Class

End Namespace

Namespace Syncfusion.Windows.Forms.Grid.Grouping

    Partial Public Class GridGroupingControl
        Public Property ShowCurrentCellBorderBehavior As Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder
        Public Property UseRightToLeftCompatibleTextBox As Boolean
    End Class

End Namespace
