' Builds a PDF file in memory from pages and shared objects and writes it to a stream in one pass.
' PdfWriter numbers shared objects (fonts, embedded files and their file specifications) once, as
' they are added. PdfPage collects content byte arrays, page-local resource names and annotations.
' On Save the writer copies the shared objects and appends a Pages node, each page dictionary with
' its content streams, the catalogue and an info dictionary, numbering each by its position. It
' then writes every object at a recorded byte offset, followed by the cross-reference table and
' trailer, and clears the per-save numbers so that Save can run again.
Option Explicit On
Imports System.Globalization
Imports System.IO

Namespace Engine

''' <summary>
''' One page of the file: its size in points, the content streams the canvases hand in, and the
''' fonts, images and link annotations these use.
''' </summary>
Friend NotInheritable Class PdfPage

   Private ReadOnly _Owner As PdfWriter
   Private ReadOnly _Width As Double
   Private ReadOnly _Height As Double
   ''' <summary>
   ''' One byte array per AddContent call; each becomes its own stream object at every save.
   ''' </summary>
   Private ReadOnly _Contents As New List(Of Byte())
   ''' <summary>
   ''' Page-local resource name per font object. Names come from the count at insertion time, and
   ''' entries are never removed, so every name stays unique.
   ''' </summary>
   Private ReadOnly _Fonts As New Dictionary(Of PdfObject, String)
   Private ReadOnly _XObjects As New Dictionary(Of PdfObject, String)
   Private ReadOnly _Annotations As New List(Of PdfDictionary)

   Friend Sub New(Owner As PdfWriter, Width As Double, Height As Double)
      _Owner = Owner
      _Width = Width
      _Height = Height
   End Sub

   Public ReadOnly Property Owner As PdfWriter
      Get
         Return _Owner
      End Get
   End Property

   Public ReadOnly Property Width As Double
      Get
         Return _Width
      End Get
   End Property

   Public ReadOnly Property Height As Double
      Get
         Return _Height
      End Get
   End Property

   Public Function CreateCanvas() As PdfCanvas
      Return New PdfCanvas(Me)
   End Function

   ''' <summary>Each call adds one content stream; they are painted in the order added.</summary>
   Public Sub AddContent(Data As Byte())
      If Data Is Nothing OrElse Data.Length = 0 Then Return
      _Contents.Add(Data)
   End Sub

   ''' <summary>Returns the resource name of the font on this page (F1, F2, ...).</summary>
   Public Function RegisterFont(Font As PdfObject) As String
      Dim Name As String = Nothing
      If Not _Fonts.TryGetValue(Font, Name) Then
         ' Example: the first font gets F1 and a second font gets F2. Registering a font that is
         ' already a key returns its stored name.
         Name = "F" & (_Fonts.Count + 1).ToString(CultureInfo.InvariantCulture)
         _Fonts.Add(Font, Name)
      End If
      Return Name
   End Function

   ''' <summary>Returns the resource name of the image on this page (Im1, Im2, ...).</summary>
   Public Function RegisterXObject(XObject As PdfObject) As String
      Dim Name As String = Nothing
      If Not _XObjects.TryGetValue(XObject, Name) Then
         Name = "Im" & (_XObjects.Count + 1).ToString(CultureInfo.InvariantCulture)
         _XObjects.Add(XObject, Name)
      End If
      Return Name
   End Function

   Public Sub AddAnnotation(Annotation As PdfDictionary)
      If Annotation IsNot Nothing Then _Annotations.Add(Annotation)
   End Sub

   ''' <summary>Builds the page dictionary for one save; the content streams are added to Objects.</summary>
   Friend Function BuildDictionary(Parent As PdfObject, Objects As List(Of PdfObject), Compress As Boolean) As PdfDictionary
      Dim Seite As New PdfDictionary
      Seite.PutName("Type", "Page")
      ' Save numbers the Pages node before it calls this method, so the reference taken here
      ' points to a numbered object.
      Seite.Put("Parent", Parent.Reference)
      Seite.Put("MediaBox", New PdfArray(0, 0, _Width, _Height))

      Dim Ressourcen As New PdfDictionary
      ' All four procedure sets are listed on every page, whatever the page actually draws.
      Dim ProcSet As New PdfArray
      ProcSet.Add(New PdfName("PDF"))
      ProcSet.Add(New PdfName("Text"))
      ProcSet.Add(New PdfName("ImageB"))
      ProcSet.Add(New PdfName("ImageC"))
      Ressourcen.Put("ProcSet", ProcSet)
      ' The Font and XObject subdictionaries are written only when the page registered at least
      ' one entry. Their keys are the page-local names and their values are the shared objects.
      If _Fonts.Count > 0 Then
         Dim Schriften As New PdfDictionary
         For Each Eintrag As KeyValuePair(Of PdfObject, String) In _Fonts
            Schriften.Put(Eintrag.Value, Eintrag.Key)
         Next
         Ressourcen.Put("Font", Schriften)
      End If
      If _XObjects.Count > 0 Then
         Dim Bilder As New PdfDictionary
         For Each Eintrag As KeyValuePair(Of PdfObject, String) In _XObjects
            Bilder.Put(Eintrag.Value, Eintrag.Key)
         Next
         Ressourcen.Put("XObject", Bilder)
      End If
      Seite.Put("Resources", Ressourcen)

      Dim Inhalte As New PdfArray
      For Each Daten As Byte() In _Contents
         ' Each stream is numbered by its position after being appended. Example: with 5 entries
         ' already in Objects, it becomes object 6. The Contents array is always written, and it
         ' is empty when no content was added.
         Dim Inhalt As New PdfStream(Daten) With {.Compress = Compress}
         Objects.Add(Inhalt)
         Inhalt.ObjectNumber = Objects.Count
         Inhalte.Add(Inhalt)
      Next
      Seite.Put("Contents", Inhalte)

      ' Annotations are placed directly in the Annots array; they are not numbered here as
      ' separate objects.
      If _Annotations.Count > 0 Then
         Dim Anmerkungen As New PdfArray
         For Each Anmerkung As PdfDictionary In _Annotations
            Anmerkungen.Add(Anmerkung)
         Next
         Seite.Put("Annots", Anmerkungen)
      End If
      Return Seite
   End Function

End Class

''' <summary>
''' Collects pages and shared objects (fonts, images, embedded files) and writes them as a PDF 1.7
''' file with a cross-reference table.
''' </summary>
Friend NotInheritable Class PdfWriter

   Private ReadOnly _Pages As New List(Of PdfPage)
   ''' <summary>
   ''' Shared objects numbered from 1 in the order added. Save keeps these numbers and numbers its
   ''' per-save objects after them.
   ''' </summary>
   Private ReadOnly _Objects As New List(Of PdfObject)
   ''' <summary>
   ''' One font resource per ResourceKey, compared ordinally.
   ''' </summary>
   Private ReadOnly _Fonts As New Dictionary(Of String, PdfObject)(StringComparer.Ordinal)
   ''' <summary>
   ''' File name and file specification pairs in the order added, used for the catalogue's name tree
   ''' and its AF array.
   ''' </summary>
   Private ReadOnly _EmbeddedFiles As New List(Of KeyValuePair(Of String, PdfDictionary))

   ''' <summary>Flate-compress content and image streams (default on).</summary>
   Public Property Compress As Boolean = True

   Public ReadOnly Property PageCount As Integer
      Get
         Return _Pages.Count
      End Get
   End Property

   Default Public ReadOnly Property Item(Index As Integer) As PdfPage
      Get
         Return _Pages(Index)
      End Get
   End Property

   Public Function AddPage(Width As Double, Height As Double) As PdfPage
      Dim Seite As New PdfPage(Me, Width, Height)
      _Pages.Add(Seite)
      Return Seite
   End Function

   ''' <summary>Gives the object its number; adding the same object again changes nothing.</summary>
   Public Sub AddObject(Item As PdfObject)
      ' A number above zero means the object is already listed. Numbers equal the 1-based list
      ' position, so the first object added becomes 1.
      If Item Is Nothing OrElse Item.ObjectNumber > 0 Then Return
      _Objects.Add(Item)
      Item.ObjectNumber = _Objects.Count
   End Sub

   ''' <summary>The font dictionary for this font, made once per face and shared by all pages.</summary>
   Public Function GetFontResource(Font As PdfFont) As PdfObject
      Dim Ergebnis As PdfObject = Nothing
      ' The resource is created and numbered only the first time a ResourceKey is seen. Later
      ' calls return that same object.
      If Not _Fonts.TryGetValue(Font.ResourceKey, Ergebnis) Then
         Ergebnis = Font.CreateResource(Me)
         AddObject(Ergebnis)
         _Fonts.Add(Font.ResourceKey, Ergebnis)
      End If
      Return Ergebnis
   End Function

   Public Sub AddEmbeddedFile(FileName As String, Data As Byte(), MimeType As String, Description As String, Relationship As String)
      If String.IsNullOrEmpty(FileName) Then Throw New ArgumentException("Der Dateiname des Anhangs fehlt.", "FileName")
      ' Null data gives an empty stream with Size 0.
      Dim Inhalt As New PdfStream(If(Data, New Byte() {}))
      Inhalt.PutName("Type", "EmbeddedFile")
      If Not String.IsNullOrEmpty(MimeType) Then Inhalt.PutName("Subtype", MimeType)
      Dim Parameter As New PdfDictionary
      Parameter.PutInt("Size", If(Data Is Nothing, 0, Data.Length))
      ' ModDate uses local time, without an offset.
      Parameter.Put("ModDate", New PdfString(PdfDatum(DateTime.Now)))
      Inhalt.Put("Params", Parameter)
      AddObject(Inhalt)

      Dim Verweis As New PdfDictionary
      Verweis.PutName("F", "F")
      Dim Datei As New PdfDictionary
      ' The EF dictionary's F entry points to the stream, and the file specification's F and UF
      ' entries carry the same name.
      Datei.Put("F", Inhalt)
      Dim Beschreibung As New PdfDictionary
      Beschreibung.PutName("Type", "Filespec")
      Beschreibung.Put("F", New PdfString(FileName))
      Beschreibung.Put("UF", New PdfString(FileName))
      If Not String.IsNullOrEmpty(Description) Then Beschreibung.Put("Desc", New PdfString(Description))
      If Not String.IsNullOrEmpty(Relationship) Then Beschreibung.PutName("AFRelationship", Relationship)
      Beschreibung.Put("EF", Datei)
      ' The file specification is numbered so that the name tree and the AF array can both refer
      ' to it.
      AddObject(Beschreibung)
      _EmbeddedFiles.Add(New KeyValuePair(Of String, PdfDictionary)(FileName, Beschreibung))
   End Sub

   ''' <summary>Writes the whole file. Page trees, contents and catalogue are built anew on each call.</summary>
   Public Sub Save(Stream As Stream)
      If Stream Is Nothing Then Throw New ArgumentNullException("Stream")
      ' Per-save objects go only into this copy, so _Objects never grows during Save.
      Dim Alle As New List(Of PdfObject)(_Objects)
      ' Compress is applied to the shared streams on every save, so changing it between saves
      ' affects them as well.
      For Each Objekt As PdfObject In _Objects
         Dim Strom As PdfStream = TryCast(Objekt, PdfStream)
         If Strom IsNot Nothing Then Strom.Compress = Compress
      Next

      ' Pages is numbered before the pages are built, because each page dictionary refers to it as
      ' Parent.
      Dim Seiten As New PdfDictionary
      Seiten.PutName("Type", "Pages")
      Alle.Add(Seiten)
      Seiten.ObjectNumber = Alle.Count

      Dim Kinder As New PdfArray
      For Each Seite As PdfPage In _Pages
         ' BuildDictionary appends the page's content streams first, so the page dictionary is
         ' numbered after them. Example: with 3 shared objects, Pages is 4, and a page with two
         ' streams gets streams 5 and 6 and dictionary 7.
         Dim SeitenObjekt As PdfDictionary = Seite.BuildDictionary(Seiten, Alle, Compress)
         Alle.Add(SeitenObjekt)
         SeitenObjekt.ObjectNumber = Alle.Count
         Kinder.Add(SeitenObjekt)
      Next
      Seiten.Put("Kids", Kinder)
      Seiten.PutInt("Count", _Pages.Count)

      Dim Katalog As New PdfDictionary
      Katalog.PutName("Type", "Catalog")
      Katalog.Put("Pages", Seiten.Reference)
      ' The Names array alternates a name string and its file specification, in the order added.
      ' The same specifications are listed again in AF.
      If _EmbeddedFiles.Count > 0 Then
         Dim Namen As New PdfArray
         Dim Zuordnung As New PdfArray
         For Each Eintrag As KeyValuePair(Of String, PdfDictionary) In _EmbeddedFiles
            Namen.Add(New PdfString(Eintrag.Key))
            Namen.Add(Eintrag.Value)
            Zuordnung.Add(Eintrag.Value)
         Next
         Dim Dateien As New PdfDictionary
         Dateien.Put("Names", Namen)
         Dim NamensBaum As New PdfDictionary
         NamensBaum.Put("EmbeddedFiles", Dateien)
         Katalog.Put("Names", NamensBaum)
         Katalog.Put("AF", Zuordnung)
      End If
      ' The catalogue and info dictionary are numbered last, after every page.
      Alle.Add(Katalog)
      Katalog.ObjectNumber = Alle.Count

      Dim Info As New PdfDictionary
      Info.Put("Producer", New PdfString("NORNERIO.Standard.PDF"))
      Info.Put("CreationDate", New PdfString(PdfDatum(DateTime.Now)))
      Alle.Add(Info)
      Info.ObjectNumber = Alle.Count

      Dim Puffer As New PdfByteBuffer
      Puffer.AppendLine("%PDF-1.7")
      ' A comment with bytes above 127 marks the file as binary for transfer programs.
      Puffer.Append("%")
      Puffer.AppendBytes(New Byte() {&HE2, &HE3, &HCF, &HD3})
      Puffer.AppendByte(10)

      ' Sized Alle.Count + 1 so that it can be indexed by object number. Slot 0 belongs to the
      ' free entry, and numbers 1 to n match the positions in Alle, so every other slot is filled.
      Dim Versatz(Alle.Count) As Integer
      For Index As Integer = 0 To Alle.Count - 1
         Dim Objekt As PdfObject = Alle(Index)
         ' The offset is taken before the "N 0 obj" line, which is where the cross-reference entry
         ' must point.
         Versatz(Objekt.ObjectNumber) = Puffer.Length
         Puffer.AppendLine(Objekt.ObjectNumber.ToString(CultureInfo.InvariantCulture) & " 0 obj")
         Objekt.WriteTo(Puffer)
         Puffer.AppendByte(10)
         Puffer.AppendLine("endobj")
      Next

      Dim XrefStelle As Integer = Puffer.Length
      Puffer.AppendLine("xref")
      ' A single subsection starting at object 0, with one more entry than there are objects to
      ' cover the free entry.
      Puffer.AppendLine("0 " & (Alle.Count + 1).ToString(CultureInfo.InvariantCulture))
      ' Each entry is exactly 20 bytes: a 10-digit offset, a 5-digit generation, a type letter,
      ' and CR LF.
      Puffer.Append("0000000000 65535 f" & vbCrLf)
      For Nummer As Integer = 1 To Alle.Count
         ' Example: an object at byte 15 gives "0000000015 00000 n".
         Puffer.Append(Versatz(Nummer).ToString("0000000000", CultureInfo.InvariantCulture) & " 00000 n" & vbCrLf)
      Next
      Puffer.AppendLine("trailer")
      Dim Anhang As New PdfDictionary
      ' Size is the highest object number plus one.
      Anhang.PutInt("Size", Alle.Count + 1)
      Anhang.Put("Root", Katalog.Reference)
      Anhang.Put("Info", Info.Reference)
      Anhang.WriteTo(Puffer)
      Puffer.AppendByte(10)
      Puffer.AppendLine("startxref")
      Puffer.AppendLine(XrefStelle.ToString(CultureInfo.InvariantCulture))
      Puffer.AppendLine("%%EOF")
      ' The file is assembled completely in the buffer before anything is written. The stream is
      ' flushed but left open.
      Puffer.WriteTo(Stream)
      Stream.Flush()

      ' Per-save objects lose their numbers again, so the next save numbers them afresh.
      For Index As Integer = _Objects.Count To Alle.Count - 1
         ' Objects before index _Objects.Count are the shared ones and keep their numbers.
         Alle(Index).ObjectNumber = 0
      Next
   End Sub

   Private Shared Function PdfDatum(Zeit As DateTime) As String
      ' Yields "D:" followed by 14 digits of local time, with no time zone.
      Return "D:" & Zeit.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
   End Function

End Class

End Namespace
