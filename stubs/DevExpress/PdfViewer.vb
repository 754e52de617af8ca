' Stand-in for DevExpress XtraPdfViewer and the ribbon members of 014 frmShowPDF, written from this repository's callers; not the vendor's code.
Namespace DevExpress.XtraPdfViewer

    Public Enum PdfZoomMode
        Custom = 0
        ActualSize = 1
        FitToWidth = 2
        FitToVisible = 3
        PageLevel = 4
    End Enum

    ''' <summary>A plain viewer: it holds the loaded PDF, its page count (read by iTextSharp), the current page and the zoom; pages are not rendered.</summary>
    Partial Public Class PdfViewer
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly _Info As New System.Windows.Forms.Label With {.Dock = System.Windows.Forms.DockStyle.Fill, .TextAlign = System.Drawing.ContentAlignment.MiddleCenter}
        Private _Daten As Byte()
        Private _Seite As Integer
        Private _Zoom As Single = 100.0F
        Private _ZoomMode As PdfZoomMode = PdfZoomMode.Custom

        Public Sub New()
            Controls.Add(_Info)
        End Sub

        Public ReadOnly Property PageCount As Integer

        Public Property CurrentPageNumber As Integer
            Get
                Return _Seite
            End Get
            Set(value As Integer)
                _Seite = If(_PageCount = 0, 0, Math.Max(1, Math.Min(value, _PageCount)))
                Anzeigen()
            End Set
        End Property

        Public Property ZoomFactor As Single
            Get
                Return _Zoom
            End Get
            Set(value As Single)
                _Zoom = value
                _ZoomMode = PdfZoomMode.Custom
                Anzeigen()
            End Set
        End Property

        Public Property ZoomMode As PdfZoomMode
            Get
                Return _ZoomMode
            End Get
            Set(value As PdfZoomMode)
                _ZoomMode = value
                Anzeigen()
            End Set
        End Property

        Public Sub LoadDocument(FileName As String)
            Laden(System.IO.File.ReadAllBytes(FileName))
        End Sub

        Public Sub LoadDocument(Stream As System.IO.Stream)
            Using Puffer As New System.IO.MemoryStream
                If Stream.CanSeek Then Stream.Position = 0
                Stream.CopyTo(Puffer)
                Laden(Puffer.ToArray())
            End Using
        End Sub

        Private Sub Laden(Daten As Byte())
            Dim Leser As New iTextSharp.text.pdf.PdfReader(Daten)
            _PageCount = Leser.NumberOfPages
            Leser.Close()
            _Daten = Daten
            _Seite = If(_PageCount > 0, 1, 0)
            Anzeigen()
        End Sub

        Public Sub SaveDocument(FileName As String)
            If _Daten Is Nothing Then Throw New InvalidOperationException("Kein Dokument geladen.")
            System.IO.File.WriteAllBytes(FileName, _Daten)
        End Sub

        ''' <summary>Hands the document to the system's PDF program, which prints it.</summary>
        Public Sub Print()
            If _Daten Is Nothing Then Return
            Dim Datei = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
            SaveDocument(Datei)
            ' Unlike DevExpress, whose PdfViewer prints the document itself, this stub only writes
            ' a temporary copy and opens it with the program the system associates with .pdf
            ' files, so whether and where it prints is left to that program.
            System.Diagnostics.Process.Start(Datei)
        End Sub

        Public Sub CloseDocument()
            _Daten = Nothing
            _PageCount = 0
            _Seite = 0
            Anzeigen()
        End Sub

        Private Sub Anzeigen()
            _Info.Text = If(_Daten Is Nothing, "", "Seite " & _Seite & " / " & _PageCount & If(_ZoomMode = PdfZoomMode.Custom, " (" & _Zoom & " %)", " (" & _ZoomMode.ToString() & ")"))
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Ribbon

    Public Class RibbonQuickAccessToolbar
        Public Property ShowCustomizeItem As Boolean = True
    End Class

    Partial Public Class RibbonControl
        Public ReadOnly Property ExpandCollapseItem As New DevExpress.XtraBars.BarButtonItem
        Public Property MaxItemId As Integer
        Public Property ShowApplicationButton As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property ShowDisplayOptionsMenuButton As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property ShowExpandCollapseButton As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property ShowToolbarCustomizeItem As Boolean = True
        Public ReadOnly Property Toolbar As New RibbonQuickAccessToolbar
    End Class

    Partial Public Class RibbonPageCollection
        Public Sub AddRange(pages As RibbonPage())
            For Each p In pages
                Add(p)
            Next
        End Sub
    End Class

    Partial Public Class RibbonPageGroupCollection
        Public Sub AddRange(groups As RibbonPageGroup())
            For Each g In groups
                Add(g)
            Next
        End Sub
    End Class

    Partial Public Class RibbonForm
        Public Property Ribbon As RibbonControl
    End Class

End Namespace

Namespace DevExpress.XtraBars

    Partial Public Class BarManagerItems
        Public Sub AddRange(items As BarItem())
            For Each i In items
                If Not Contains(i) Then Add(i)
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.LookAndFeel

    Partial Public Class UserLookAndFeel
        Public Sub SetSkinStyle(skinName As String)
            Me.SkinName = skinName
        End Sub
    End Class

End Namespace
