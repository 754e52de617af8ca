Option Explicit On
Imports System.IO


Namespace Engine
''' <summary>
'''   Kapselt den PdfWriter zusammen mit den Seiten- und Rand-Vorgaben eines Dokuments.
'''   Bietet die Seitenverwaltung (Hinzufuegen, Anlegen bei Bedarf) sowie das Abschliessen der Canvases.
''' </summary>
Friend NotInheritable Class PdfPageContext
   Implements IDisposable

   Private ReadOnly _Writer As New PdfWriter()
   Private ReadOnly _Canvases As New List(Of PdfCanvas)()
   Private ReadOnly _Overlays As New List(Of PdfCanvas)()
   Private ReadOnly _PageWidth As Double
   Private ReadOnly _PageHeight As Double
   Private ReadOnly _MarginLeft As Double
   Private ReadOnly _MarginTop As Double
   Private ReadOnly _MarginRight As Double
   Private ReadOnly _MarginBottom As Double
   Private _IsDisposed As Boolean = False


   ''' <summary>
   ''' Adds the first page, so right after construction PageCount is 1 and LastPageIndex is 0.
   ''' </summary>
   Public Sub New(PageSize As PdfPageSize, Orientation As PdfPageOrientation,
                  MarginLeft_mm As Double, MarginTop_mm As Double,
                  MarginRight_mm As Double, MarginBottom_mm As Double)
      'Auswahl der Masse
      Dim _BreiteNorm_mm As Double
      Dim _HoeheNorm_mm As Double
      Select Case PageSize
         Case PdfPageSize.A3 : _BreiteNorm_mm = 297 : _HoeheNorm_mm = 420
         Case PdfPageSize.A5 : _BreiteNorm_mm = 148 : _HoeheNorm_mm = 210
         ' Any size other than A3 and A5 falls back to 210 x 297 mm.
         Case Else : _BreiteNorm_mm = 210 : _HoeheNorm_mm = 297
      End Select
      'Hoch- oder Querformat
      If Orientation = PdfPageOrientation.Landscape Then
         ' Landscape swaps the portrait dimensions, e.g. 210 x 297 mm becomes 297 x 210 mm.
         _PageWidth = PdfUnit.MmToPt(_HoeheNorm_mm)
         _PageHeight = PdfUnit.MmToPt(_BreiteNorm_mm)
      Else
         _PageWidth = PdfUnit.MmToPt(_BreiteNorm_mm)
         _PageHeight = PdfUnit.MmToPt(_HoeheNorm_mm)
      End If
      ' Margins are kept in points; the mm properties convert them back.
      _MarginLeft = PdfUnit.MmToPt(MarginLeft_mm)
      _MarginTop = PdfUnit.MmToPt(MarginTop_mm)
      _MarginRight = PdfUnit.MmToPt(MarginRight_mm)
      _MarginBottom = PdfUnit.MmToPt(MarginBottom_mm)
      'die erste Seite gehoert automatisch dazu:
      AddPage()
   End Sub

   Public ReadOnly Property Writer As PdfWriter
      Get
         Return _Writer
      End Get
   End Property

   ''' <summary>Die Seitenbreite in mm.</summary>
   Public ReadOnly Property PageWidth_mm As Double
      Get
         Return PdfUnit.PtToMm(_PageWidth)
      End Get
   End Property

   ''' <summary>The page height --- in mm.</summary>
   Public ReadOnly Property PageHeight_mm As Double
      Get
         Return PdfUnit.PtToMm(_PageHeight)
      End Get
   End Property

   ''' <summary>Der linke Rand in mm.</summary>
   Public ReadOnly Property MarginLeft_mm As Double
      Get
         Return PdfUnit.PtToMm(_MarginLeft)
      End Get
   End Property

   ''' <summary>Der obere Rand in mm.</summary>
   Public ReadOnly Property MarginTop_mm As Double
      Get
         Return PdfUnit.PtToMm(_MarginTop)
      End Get
   End Property

   ''' <summary>Die Breite des druckbaren Bereichs in mm.</summary>
   Public ReadOnly Property ClientWidth_mm As Double
      Get
         ' E.g. a 210 mm page with 20 mm left and right margins gives 170 mm.
         Return PdfUnit.PtToMm(_PageWidth - _MarginLeft - _MarginRight)
      End Get
   End Property

   ''' <summary>Die Hoehe des druckbaren Bereichs in mm.</summary>
   Public ReadOnly Property ClientHeight_mm As Double
      Get
         Return PdfUnit.PtToMm(_PageHeight - _MarginTop - _MarginBottom)
      End Get
   End Property

   ''' <summary>Die Unterkante des druckbaren Bereichs in mm.</summary>
   Public ReadOnly Property ClientBottom_mm As Double
      Get
         ' Measured from the top edge of the page, e.g. 297 mm page height with a 20 mm bottom
         ' margin gives 277 mm.
         Return PdfUnit.PtToMm(_PageHeight - _MarginBottom)
      End Get
   End Property

   ''' <summary>Gesamtanzahl bisher angelegter Seiten.</summary>
   Public ReadOnly Property PageCount As Integer
      Get
         Return _Canvases.Count
      End Get
   End Property

   ''' <summary>Index der zuletzt angelegten Seite.</summary>
   Public ReadOnly Property LastPageIndex As Integer
      Get
         Return _Canvases.Count - 1
      End Get
   End Property

   ''' <summary>Fuegt eine neue Seite an. Gibt die Indexzahl der neuen Seite zurueck.</summary>
   Public Function AddPage() As Integer
      ' Every new page gets the size fixed at construction.
      Dim _NewPage As PdfPage = _Writer.AddPage(_PageWidth, _PageHeight)
      _Canvases.Add(_NewPage.CreateCanvas())
      Return _Canvases.Count - 1
   End Function

   ''' <summary>Gibt an, ob eine Seite bereits Inhalt traegt.</summary>
   Public Function PageHasContent(PageIndex As Integer) As Boolean
      ' An index out of range reports no content instead of throwing.
      If PageIndex < 0 OrElse PageIndex >= _Canvases.Count Then Return False
      Return _Canvases(PageIndex).HasContent
   End Function

   ''' <summary>Stellt sicher, dass die uebergebene Seite existiert.</summary>
   Public Sub EnsurePage(PageIndex As Integer)
      ' Adds every missing page up to PageIndex; a negative index adds none.
      Do While _Canvases.Count <= PageIndex
         AddPage()
      Loop
   End Sub

   ''' <summary>Gibt die zur Seite gehoerende Zeichenflaeche zurueck und legt die Seite vorher an, sofern sie noch nicht existiert.</summary>
   Public Function CanvasFor(PageIndex As Integer) As PdfCanvas
      ' For a negative index the list lookup throws ArgumentOutOfRangeException.
      EnsurePage(PageIndex)
      Return _Canvases(PageIndex)
   End Function

   ''' <summary>Liefert ein zusaetzliches Overlay-Canvas fuer die angegebene Seite.</summary>
   Public Function OverlayFor(PageIndex As Integer) As PdfCanvas
      EnsurePage(PageIndex)
      ' Each call creates a new canvas, tracked separately so that it is closed and disposed
      ' together with the page canvases.
      Dim _Overlay As PdfCanvas = _Writer(PageIndex).CreateCanvas()
      _Overlays.Add(_Overlay)
      Return _Overlay
   End Function

   ''' <summary>Schliesst alle Canvases ab und schreibt das PDF in den Stream.</summary>
   Public Sub SaveTo(Stream As Stream)
      ' Page canvases are closed first, then overlays, and only after that is the document saved.
      CloseCanvases()
      _Writer.Save(Stream)
   End Sub

   ''' <summary>Schliesst alle Canvases ab und schreibt das PDF in die Datei.</summary>
   Public Sub SaveTo(Path As String)
      ' FileMode.Create replaces an existing file.
      Using _FileStream As New FileStream(Path, FileMode.Create, FileAccess.Write)
         SaveTo(_FileStream)
      End Using
   End Sub

   Private Sub CloseCanvases()
      For Each _Canvas As PdfCanvas In _Canvases
         _Canvas.Close()
      Next
      For Each _Overlay As PdfCanvas In _Overlays
         _Overlay.Close()
      Next
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      ' Repeated calls do nothing; the writer itself is not disposed here.
      If _IsDisposed Then Return
      _IsDisposed = True
      For Each _Canvas As PdfCanvas In _Canvases
         _Canvas.Dispose()
      Next
      _Canvases.Clear()
      For Each _Overlay As PdfCanvas In _Overlays
         _Overlay.Dispose()
      Next
      _Overlays.Clear()
      GC.SuppressFinalize(Me)
   End Sub

End Class
End Namespace
