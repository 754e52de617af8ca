' Builds a reduced TrueType font that keeps only the glyph outlines needed for a given set of code
' points. Erzeuge checks the reader and hands off to Baue, which re-reads the table directory
' strictly and decodes loca. Baue then collects the glyphs to keep: glyph 0, the mapped glyphs,
' and every composite component that Bestandteile finds. It rewrites glyf and loca with empty
' slots for dropped glyphs, so glyph numbers stay the same and cmap and hmtx can be copied
' unchanged. Zusammensetzen writes a new directory with checksums, then the head checksum
' adjustment. Any inconsistency returns Nothing instead of a partial font.
Imports System.IO
Imports System.Text

Namespace Engine

Friend NotInheritable Class TrueTypeTeilmenge
    ''' <summary>
    ''' Only these tables are carried into the subset; all others are dropped.
    ''' </summary>
    Private Shared ReadOnly Behalten As String() = {
        "OS/2", "cmap", "cvt ", "fpgm", "gasp", "glyf", "head", "hhea",
        "hmtx", "loca", "maxp", "name", "post", "prep"}

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns Nothing when the reader is invalid or lacks a Windows Unicode cmap, or when building
    ''' throws.
    ''' </summary>
    Public Shared Function Erzeuge(ByVal Datei As TrueTypeReader,
                                   ByVal Zeichen As IEnumerable(Of Integer)) As Byte()
        If Datei Is Nothing OrElse Not Datei.IsValid OrElse Not Datei.HatWindowsUnicodeZuordnung Then Return Nothing
        Try
            Return Baue(Datei.Data, Datei, Zeichen)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Shared Function Baue(ByVal Daten As Byte(),
                                 ByVal Datei As TrueTypeReader,
                                 ByVal Zeichen As IEnumerable(Of Integer)) As Byte()
        ' Detects the collection signature the same way as TrueTypeReader. Here, though, a record
        ' or table extending past the data aborts the whole build instead of being skipped.
        Dim TabellenOffset As Integer = 0
        If Lies32(Daten, 0) = &H74746366UI Then
            TabellenOffset = CInt(Lies32(Daten, 12))
        End If
        Dim Tabellen As New Dictionary(Of String, Integer())(StringComparer.Ordinal)
        Dim AnzahlTabellen As Integer = Lies16(Daten, TabellenOffset + 4)
        For I As Integer = 0 To AnzahlTabellen - 1
            Dim Stelle As Integer = TabellenOffset + 12 + I * 16
            If Stelle + 16 > Daten.Length Then Return Nothing
            Dim Kennung As String = Encoding.ASCII.GetString(Daten, Stelle, 4)
            Dim Offset As Long = Lies32(Daten, Stelle + 8)
            Dim Laenge As Long = Lies32(Daten, Stelle + 12)
            If Offset < 0 OrElse Offset + Laenge > Daten.Length Then Return Nothing
            If Not Tabellen.ContainsKey(Kennung) Then Tabellen.Add(Kennung, New Integer() {CInt(Offset), CInt(Laenge)})
        Next
        For Each Pflicht As String In {"head", "hhea", "maxp", "loca", "glyf", "hmtx", "cmap"}
            If Not Tabellen.ContainsKey(Pflicht) Then Return Nothing
        Next

        Dim Kopftabelle As Integer() = Tabellen("head")
        If Kopftabelle(1) < 54 Then Return Nothing
        ' A head value of 1 at offset 50 means loca holds 32-bit byte offsets. Otherwise loca
        ' holds 16-bit entries equal to half the byte offset, hence the multiply by 2 below.
        Dim Kurzformat As Boolean = (Lies16(Daten, Kopftabelle(0) + 50) = 1)
        Dim AnzahlGlyphen As Integer = Lies16(Daten, Tabellen("maxp")(0) + 4)
        If AnzahlGlyphen <= 0 Then Return Nothing
        Dim Loca As Integer() = Tabellen("loca")
        Dim Glyf As Integer() = Tabellen("glyf")
        ' loca has one entry more than the glyph count; the last entry marks the end of the final
        ' glyph.
        If Loca(1) < (AnzahlGlyphen + 1) * If(Kurzformat, 4, 2) Then Return Nothing

        Dim Rangeloos(AnzahlGlyphen) As Integer
        For G As Integer = 0 To AnzahlGlyphen
            If Kurzformat Then
                Rangeloos(G) = CInt(Lies32(Daten, Loca(0) + G * 4))
            Else
                Rangeloos(G) = Lies16(Daten, Loca(0) + G * 2) * 2
            End If
            ' Offsets must stay inside glyf and never decrease, so each glyph's length (next
            ' offset minus its own) is never negative.
            If Rangeloos(G) > Glyf(1) Then Return Nothing
            If G > 0 AndAlso Rangeloos(G) < Rangeloos(G - 1) Then Return Nothing
        Next

        ' Glyph 0 is always kept. Code points with no glyph, or with one outside the glyph count,
        ' are skipped. Because Add returns False for duplicates, no glyph is pushed twice.
        Dim Behalten0 As New HashSet(Of Integer) From {0}
        Dim Durchsuche As New Stack(Of Integer)
        Durchsuche.Push(0)
        For Each NCodePoint As Integer In Zeichen
            Dim Glyph As Integer = Datei.GlyphOf(NCodePoint)
            If Glyph > 0 AndAlso Glyph < AnzahlGlyphen AndAlso Behalten0.Add(Glyph) Then
                Durchsuche.Push(Glyph)
            End If
        Next
        ' Walks composite glyphs depth-first, so that components of components are found too. A
        ' component number outside the glyph count aborts the subset.
        While Durchsuche.Count > 0
            Dim Glyph As Integer = Durchsuche.Pop()
            For Each Teil As Integer In Bestandteile(Daten, Glyf(0) + Rangeloos(Glyph), Rangeloos(Glyph + 1) - Rangeloos(Glyph))
                If Teil < 0 OrElse Teil >= AnzahlGlyphen Then Return Nothing
                If Behalten0.Add(Teil) Then Durchsuche.Push(Teil)
            Next
        End While

        Dim NeuesGlyf As New MemoryStream()
        Dim NeueRange(AnzahlGlyphen) As Integer
        Dim Ausrichtung As Integer = If(Kurzformat, 4, 2)
        ' Every glyph slot keeps its number. Dropped or empty glyphs get zero length because their
        ' start equals the next start. Kept data is padded to 4 bytes in 32-bit mode or 2 in
        ' 16-bit mode, so every offset stays representable: a 37-byte glyph in 16-bit mode takes
        ' 38 bytes.
        For Glyph As Integer = 0 To AnzahlGlyphen - 1
            NeueRange(Glyph) = CInt(NeuesGlyf.Length)
            Dim Laenge As Integer = Rangeloos(Glyph + 1) - Rangeloos(Glyph)
            If Laenge > 0 AndAlso Behalten0.Contains(Glyph) Then
                NeuesGlyf.Write(Daten, Glyf(0) + Rangeloos(Glyph), Laenge)
                While NeuesGlyf.Length Mod Ausrichtung <> 0
                    NeuesGlyf.WriteByte(0)
                End While
            End If
        Next
        NeueRange(AnzahlGlyphen) = CInt(NeuesGlyf.Length)
        ' 16-bit loca entries hold the offset divided by 2, so in that mode the new glyf may be at
        ' most 131070 bytes.
        If Not Kurzformat AndAlso (NeuesGlyf.Length \ 2) > 65535 Then Return Nothing

        Dim NeueLoca As New MemoryStream()
        For Glyph As Integer = 0 To AnzahlGlyphen
            If Kurzformat Then
                Schreibe32(NeueLoca, CUInt(NeueRange(Glyph)))
            Else
                Schreibe16(NeueLoca, NeueRange(Glyph) \ 2)
            End If
        Next

        Dim Tabellen2 As New SortedDictionary(Of String, Byte())(StringComparer.Ordinal)
        For Each Kennung As String In Behalten
            Dim Eintrag As Integer() = Nothing
            If Not Tabellen.TryGetValue(Kennung, Eintrag) Then Continue For
            If Kennung = "glyf" Then
                Tabellen2(Kennung) = NeuesGlyf.ToArray()
            ElseIf Kennung = "loca" Then
                Tabellen2(Kennung) = NeueLoca.ToArray()
            ElseIf Kennung = "post" Then
                ' post keeps only its 32-byte header, with the version set to 3.0, which drops the
                ' glyph name data.
                If Eintrag(1) < 32 Then Continue For
                Dim Kopf As Byte() = New Byte(31) {}
                Array.Copy(Daten, Eintrag(0), Kopf, 0, 32)
                Kopf(0) = 0 : Kopf(1) = 3 : Kopf(2) = 0 : Kopf(3) = 0
                Tabellen2(Kennung) = Kopf
            Else
                ' All other kept tables are copied byte for byte.
                Dim Kopie As Byte() = New Byte(Eintrag(1) - 1) {}
                Array.Copy(Daten, Eintrag(0), Kopie, 0, Eintrag(1))
                Tabellen2(Kennung) = Kopie
            End If
        Next

        Dim NeuerKopf As Byte() = Tabellen2("head")
        ' The head checksum adjustment is zeroed before any checksum is taken. Zusammensetzen
        ' fills in the real value afterwards.
        NeuerKopf(8) = 0 : NeuerKopf(9) = 0 : NeuerKopf(10) = 0 : NeuerKopf(11) = 0
        Return Zusammensetzen(Tabellen2)
    End Function

    ''' <summary>
    ''' Lists the component glyph numbers of a composite glyph. A contour count read below 0x8000 (a
    ''' simple glyph), or data shorter than the 10-byte header, gives an empty list.
    ''' </summary>
    Private Shared Function Bestandteile(ByVal Daten As Byte(),
                                         ByVal Stelle As Integer,
                                         ByVal Laenge As Integer) As List(Of Integer)
        Dim Ergebnis As New List(Of Integer)
        If Laenge < 10 Then Return Ergebnis
        Dim Konturen As Integer = Lies16(Daten, Stelle)
        If Konturen < &H8000 Then Return Ergebnis
        Dim Zeiger As Integer = Stelle + 10
        Dim Ende As Integer = Stelle + Laenge
        Do
            If Zeiger + 4 > Ende Then Exit Do
            Dim Flags As Integer = Lies16(Daten, Zeiger)
            Ergebnis.Add(Lies16(Daten, Zeiger + 2))
            Zeiger += 4
            ' Skips the two arguments, which are words when flag bit 0 is set and bytes otherwise.
            ' Then skips the transform: 2 bytes for one scale (bit 3), 4 for x and y scales (bit
            ' 6), or 8 for a 2x2 matrix (bit 7). Bit 5 signals that more components follow.
            Zeiger += If((Flags And 1) <> 0, 4, 2)
            If (Flags And 8) <> 0 Then
                Zeiger += 2
            ElseIf (Flags And 64) <> 0 Then
                Zeiger += 4
            ElseIf (Flags And 128) <> 0 Then
                Zeiger += 8
            End If
            If (Flags And 32) = 0 Then Exit Do
        Loop
        Return Ergebnis
    End Function

    ''' <summary>
    ''' The directory search fields come from the largest power of two not above the table count.
    ''' With 14 tables, Grenze is 8, the exponent is 3, searchRange is 128 and rangeShift is 224 -
    ''' 128 = 96.
    ''' </summary>
    Private Shared Function Zusammensetzen(ByVal Inhalte As SortedDictionary(Of String, Byte())) As Byte()
        Dim AnzahlTabellen As Integer = Inhalte.Count
        Dim Grenze As Integer = 1
        Dim GroesterExponent As Integer = 0
        While Grenze * 2 <= AnzahlTabellen
            Grenze *= 2
            GroesterExponent += 1
        End While

        Dim Verzeichnis As New MemoryStream()
        Schreibe32(Verzeichnis, &H10000UI)
        Schreibe16(Verzeichnis, AnzahlTabellen)
        Schreibe16(Verzeichnis, Grenze * 16)
        Schreibe16(Verzeichnis, GroesterExponent)
        Schreibe16(Verzeichnis, AnzahlTabellen * 16 - Grenze * 16)

        ' Tables start right after the 12-byte header and the 16-byte records. Each table's length
        ' is rounded up to a multiple of 4, so a 54-byte head shifts the next table by 56 bytes.
        Dim Stelle As Integer = 12 + AnzahlTabellen * 16
        Dim KopfVersatz As Integer = -1
        For Each Eintrag As KeyValuePair(Of String, Byte()) In Inhalte
            Verzeichnis.Write(Encoding.ASCII.GetBytes(Eintrag.Key), 0, 4)
            Schreibe32(Verzeichnis, Pruefsumme(Eintrag.Value))
            Schreibe32(Verzeichnis, CUInt(Stelle))
            Schreibe32(Verzeichnis, CUInt(Eintrag.Value.Length))
            If Eintrag.Key = "head" Then KopfVersatz = Stelle
            Stelle += (Eintrag.Value.Length + 3) And Not 3
        Next

        ' Tables are written in the same sorted order as their records and padded the same way, so
        ' the recorded offsets match.
        For Each Eintrag As KeyValuePair(Of String, Byte()) In Inhalte
            Verzeichnis.Write(Eintrag.Value, 0, Eintrag.Value.Length)
            While Verzeichnis.Length Mod 4 <> 0
                Verzeichnis.WriteByte(0)
            End While
        Next

        Dim Ergebnis As Byte() = Verzeichnis.ToArray()
        If KopfVersatz >= 0 Then
            ' The adjustment is the fixed constant minus the checksum of the whole file, modulo
            ' 2^32. It is written into head at byte 8.
            Dim Anpassung As UInteger = CUInt((&HB1B0AFBAL - CLng(Pruefsumme(Ergebnis))) And &HFFFFFFFFL)
            Ergebnis(KopfVersatz + 8) = CByte((Anpassung >> 24) And &HFFUI)
            Ergebnis(KopfVersatz + 9) = CByte((Anpassung >> 16) And &HFFUI)
            Ergebnis(KopfVersatz + 10) = CByte((Anpassung >> 8) And &HFFUI)
            Ergebnis(KopfVersatz + 11) = CByte(Anpassung And &HFFUI)
        End If
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Sums the data as big-endian 32-bit words modulo 2^32, padding a short last word with zeros.
    ''' </summary>
    Private Shared Function Pruefsumme(ByVal Daten As Byte()) As UInteger
        Dim Summe As Long = 0
        For Offset As Integer = 0 To Daten.Length - 1 Step 4
            Dim Wort As Long = 0
            For Rest As Integer = 0 To 3
                Wort = (Wort << 8) Or (If(Offset + Rest < Daten.Length, CLng(Daten(Offset + Rest)), 0L))
            Next
            Summe = (Summe + Wort) And &HFFFFFFFFL
        Next
        Return CUInt(Summe)
    End Function

    Private Shared Function Lies16(ByVal Daten As Byte(),
                                   ByVal Stelle As Integer) As Integer
        If Stelle < 0 OrElse Stelle + 2 > Daten.Length Then Return 0
        Return (CInt(Daten(Stelle)) << 8) Or Daten(Stelle + 1)
    End Function

    Private Shared Function Lies32(ByVal Daten As Byte(),
                                   ByVal Stelle As Integer) As UInteger
        If Stelle < 0 OrElse Stelle + 4 > Daten.Length Then Return 0
        Return (CUInt(Daten(Stelle)) << 24) Or (CUInt(Daten(Stelle + 1)) << 16) Or
            (CUInt(Daten(Stelle + 2)) << 8) Or CUInt(Daten(Stelle + 3))
    End Function

    Private Shared Sub Schreibe16(ByVal Ziel As Stream,
                                  ByVal Wert As Integer)
        Ziel.WriteByte(CByte((Wert >> 8) And &HFF))
        Ziel.WriteByte(CByte(Wert And &HFF))
    End Sub

    Private Shared Sub Schreibe32(ByVal Ziel As Stream,
                                  ByVal Wert As UInteger)
        Ziel.WriteByte(CByte((Wert >> 24) And &HFFUI))
        Ziel.WriteByte(CByte((Wert >> 16) And &HFFUI))
        Ziel.WriteByte(CByte((Wert >> 8) And &HFFUI))
        Ziel.WriteByte(CByte(Wert And &HFFUI))
    End Sub

End Class

End Namespace
