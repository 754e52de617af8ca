' Parses a TrueType or OpenType font held in a byte array into the metrics, names and
' character-to-glyph map that a PDF font descriptor needs. The constructor reads the table
' directory and then each table in a fixed order, because later readers depend on earlier ones:
' hmtx needs the glyph count from maxp and the metric count from hhea, and OS/2 overrides the hhea
' ascender and descender. The metric properties scale font units to a 1000-unit em through
' Skaliere. Width and glyph lookups go from code point to glyph through _CharToGlyph, and then
' from glyph to advance through _Advances. The lazily built WinAnsi subset passes this reader to
' TrueTypeTeilmenge, which calls back into GlyphOf and Data.
Imports System.Text

Namespace Engine

Friend NotInheritable Class TrueTypeReader
    Private ReadOnly _Data As Byte()
    ''' <summary>
    ''' Maps each tag to {offset, length} from the table directory. When a tag repeats, the first
    ''' entry is kept.
    ''' </summary>
    Private ReadOnly _Tables As New Dictionary(Of String, Integer())

    ''' <summary>
    ''' Stays at 1000 when no head table is found, so Skaliere returns values unchanged.
    ''' </summary>
    Private _UnitsPerEm As Integer = 1000

    Private _NumGlyphs As Integer = 0
    Private _NumberOfHMetrics As Integer = 0

    Private _Ascender As Integer = 0
    Private _Descender As Integer = 0
    Private _LineGap As Integer = 0
    Private _CapHeight As Integer = 0
    Private _ItalicAngle As Double = 0.0
    Private _IsFixedPitch As Boolean = False
    Private _WeightClass As Integer = 400
    Private _BBox As Integer() = {0, 0, 1000, 1000}

    Private _FamilyName As String = ""
    Private _PostScriptName As String = ""

    Private _IsValid As Boolean = False

    ''' <summary>
    ''' Set when the cmap has a platform 3, encoding 1 subtable. TrueTypeTeilmenge.Erzeuge refuses
    ''' to subset without it.
    ''' </summary>
    Private _HatWindowsUnicode As Boolean = False
    Private _WinAnsiTeilmenge As Byte() = Nothing
    ''' <summary>
    ''' Records that a subset attempt has run, so a Nothing result is cached too and never retried.
    ''' </summary>
    Private _WinAnsiTeilmengeGeprueft As Boolean = False
    Private ReadOnly _TeilmengeLock As New Object()

    Private ReadOnly _Advances As New Dictionary(Of Integer, Integer)
    Private ReadOnly _CharToGlyph As New Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' Missing or too-short data leaves every field at its default and IsValid False. An exception
    ''' while reading marks the font invalid, but fields already filled keep their values.
    ''' </summary>
    Public Sub New(ByVal Data As Byte())
        _Data = Data
        If _Data Is Nothing OrElse _Data.Length < 12 Then Return
        Try
            LiesVerzeichnis()
            LiesHead()
            LiesMaxp()
            LiesHhea()
            LiesHmtx()
            LiesOS2()
            LiesPost()
            LiesCmap()
            LiesName()
            ' The font is usable only with a positive em size and a nonzero maxp glyph count. A
            ' missing head keeps the default 1000, so in practice the glyph count decides this.
            _IsValid = _UnitsPerEm > 0 AndAlso _NumGlyphs > 0
        Catch ex As Exception
            _IsValid = False
        End Try
    End Sub

    Public ReadOnly Property IsValid As Boolean
        Get
            Return _IsValid
        End Get
    End Property

    Public ReadOnly Property Data As Byte()
        Get
            Return _Data
        End Get
    End Property

    Public ReadOnly Property FamilyName As String
        Get
            Return _FamilyName
        End Get
    End Property

    Public ReadOnly Property PostScriptName As String
        Get
            ' Falls back to the family name with spaces removed, then to a fixed name, so the
            ' result is never empty.
            If _PostScriptName <> "" Then Return _PostScriptName
            If _FamilyName <> "" Then Return _FamilyName.Replace(" ", "")
            Return "EmbeddedFont"
        End Get
    End Property

    Public ReadOnly Property Ascent As Integer
        Get
            Return Skaliere(_Ascender)
        End Get
    End Property

    Public ReadOnly Property Descent As Integer
        Get
            Return Skaliere(_Descender)
        End Get
    End Property

    Public ReadOnly Property LineGap As Integer
        Get
            Return Skaliere(_LineGap)
        End Get
    End Property

    Public ReadOnly Property CapHeight As Integer
        Get
            ' Without an OS/2 version 2 cap height, or when that value is zero, the ascender is
            ' used instead.
            If _CapHeight <> 0 Then Return Skaliere(_CapHeight)
            Return Skaliere(_Ascender)
        End Get
    End Property

    Public ReadOnly Property ItalicAngle As Double
        Get
            Return _ItalicAngle
        End Get
    End Property

    Public ReadOnly Property IsFixedPitch As Boolean
        Get
            Return _IsFixedPitch
        End Get
    End Property

    Public ReadOnly Property StemV As Integer
        Get
            ' Estimates the stem width from the OS/2 weight class. For 400: (400/65)^2 ≈ 37.87,
            ' plus 50 gives 87.87, which CInt rounds to 88. A weight of 700 gives 166.
            Return CInt(50 + ((_WeightClass / 65) ^ 2))
        End Get
    End Property

    Public ReadOnly Property FontBBox As Integer()
        Get
            ' Returns a new scaled array on each call, so callers can change it without touching
            ' _BBox.
            Return {Skaliere(_BBox(0)), Skaliere(_BBox(1)), Skaliere(_BBox(2)), Skaliere(_BBox(3))}
        End Get
    End Property

    Public Function WidthOf(ByVal CodePoint As Integer) As Integer
        Return Skaliere(RawWidthOf(CodePoint))
    End Function

    ''' <summary>
    ''' Returns the width in raw font units. It is 0 when the code point has no glyph, or when the
    ''' glyph got no advance because hmtx was missing or cut short.
    ''' </summary>
    Public Function RawWidthOf(ByVal CodePoint As Integer) As Integer
        Dim Glyph As Integer = 0
        If Not _CharToGlyph.TryGetValue(CodePoint, Glyph) Then Return 0

        Dim Advance As Integer = 0
        If Not _Advances.TryGetValue(Glyph, Advance) Then Return 0

        Return Advance
    End Function

    ''' <summary>
    ''' Returns 0 for unmapped code points. Glyph 0 is never stored in the map, so 0 always means no
    ''' mapping.
    ''' </summary>
    Friend Function GlyphOf(ByVal CodePoint As Integer) As Integer
        Dim Glyph As Integer = 0
        If _CharToGlyph.TryGetValue(CodePoint, Glyph) Then Return Glyph
        Return 0
    End Function

    Friend ReadOnly Property HatWindowsUnicodeZuordnung As Boolean
        Get
            Return _HatWindowsUnicode
        End Get
    End Property

    ''' <summary>
    ''' Built at most once under the lock. It collects the Unicode values of WinAnsi codes 32 to
    ''' 255, skipping negative results, and asks TrueTypeTeilmenge for a font holding just those
    ''' glyphs. The cached result may be Nothing when subsetting fails.
    ''' </summary>
    Friend ReadOnly Property WinAnsiTeilmenge As Byte()
        Get
            SyncLock _TeilmengeLock
                If Not _WinAnsiTeilmengeGeprueft Then
                    Dim Zeichen As New List(Of Integer)
                    For Code As Integer = 32 To 255
                        Dim Unicode As Integer = WinAnsiEncoding.ToUnicode(Code)
                        If Unicode >= 0 Then Zeichen.Add(Unicode)
                    Next
                    _WinAnsiTeilmenge = TrueTypeTeilmenge.Erzeuge(Me, Zeichen)
                    _WinAnsiTeilmengeGeprueft = True
                End If
                Return _WinAnsiTeilmenge
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property UnitsPerEm As Integer
        Get
            Return _UnitsPerEm
        End Get
    End Property

    ''' <summary>
    ''' Converts font units to a 1000-unit em, rounding toward negative infinity. At 2048 units per
    ''' em, 1229 becomes 600 and -434 becomes -212.
    ''' </summary>
    Private Function Skaliere(ByVal Wert As Integer) As Integer
        If _UnitsPerEm <= 0 Then Return Wert
        Return CInt(Math.Floor(Wert * 1000.0 / _UnitsPerEm))
    End Function

    ''' <summary>
    ''' When the first four bytes match the collection signature, the first font's directory is read
    ''' from the offset stored at byte 12; otherwise the directory starts at byte 0. Each 16-byte
    ''' record holds tag, checksum, offset and length. Reading stops at the first record that runs
    ''' past the data.
    ''' </summary>
    Private Sub LiesVerzeichnis()
        Dim TabellenOffset As Integer = 0
        If Lies32(0) = &H74746366UI Then
            TabellenOffset = CInt(Lies32(12))
        End If

        Dim AnzahlTabellen As Integer = Lies16(TabellenOffset + 4)
        For Tabelle As Integer = 0 To AnzahlTabellen - 1
            Dim Stelle As Integer = TabellenOffset + 12 + Tabelle * 16
            If Stelle + 16 > _Data.Length Then Exit For

            Dim Kennung As String = Encoding.ASCII.GetString(_Data, Stelle, 4)
            Dim Offset As Integer = CInt(Lies32(Stelle + 8))
            Dim Laenge As Integer = CInt(Lies32(Stelle + 12))
            If Not _Tables.ContainsKey(Kennung) Then _Tables.Add(Kennung, New Integer() {Offset, Laenge})
        Next
    End Sub

    ''' <summary>
    ''' Returns the table's start, or -1 when the table is absent or starts outside the data. The
    ''' length is not checked here; reads past the end yield 0 through Lies16 and Lies32.
    ''' </summary>
    Private Function Tabelle(ByVal Kennung As String) As Integer
        Dim Eintrag As Integer() = Nothing
        If Not _Tables.TryGetValue(Kennung, Eintrag) Then Return -1
        If Eintrag(0) < 0 OrElse Eintrag(0) >= _Data.Length Then Return -1
        Return Eintrag(0)
    End Function

    Private Sub LiesHead()
        Dim Stelle As Integer = Tabelle("head")
        If Stelle < 0 Then Return
        ' unitsPerEm sits at offset 18. The four signed values from offset 36 are xMin, yMin, xMax
        ' and yMax.
        _UnitsPerEm = Lies16(Stelle + 18)
        If _UnitsPerEm <= 0 Then _UnitsPerEm = 1000
        _BBox = New Integer() {Lies16S(Stelle + 36), Lies16S(Stelle + 38), Lies16S(Stelle + 40), Lies16S(Stelle + 42)}
    End Sub

    Private Sub LiesMaxp()
        Dim Stelle As Integer = Tabelle("maxp")
        If Stelle < 0 Then Return
        _NumGlyphs = Lies16(Stelle + 4)
    End Sub

    Private Sub LiesHhea()
        Dim Stelle As Integer = Tabelle("hhea")
        If Stelle < 0 Then Return
        _Ascender = Lies16S(Stelle + 4)
        _Descender = Lies16S(Stelle + 6)
        _LineGap = Lies16S(Stelle + 8)
        ' The number of full advance/side-bearing records in hmtx, used by LiesHmtx.
        _NumberOfHMetrics = Lies16(Stelle + 34)
    End Sub

    Private Sub LiesHmtx()
        Dim Stelle As Integer = Tabelle("hmtx")
        If Stelle < 0 OrElse _NumberOfHMetrics <= 0 Then Return

        Dim LetzterAdvance As Integer = 0
        ' Each of the first _NumberOfHMetrics glyphs has a 4-byte record whose first two bytes are
        ' the advance. Later glyphs repeat the last advance: with 3 metrics and 5 glyphs, glyphs 3
        ' and 4 get glyph 2's advance. A record past the data ends the loop, leaving the remaining
        ' glyphs without an entry.
        For Glyph As Integer = 0 To _NumGlyphs - 1
            If Glyph < _NumberOfHMetrics Then
                Dim Offset As Integer = Stelle + Glyph * 4
                If Offset + 2 > _Data.Length Then Return
                LetzterAdvance = Lies16(Offset)
            End If
            _Advances(Glyph) = LetzterAdvance
        Next
    End Sub

    Private Sub LiesOS2()
        Dim Stelle As Integer = Tabelle("OS/2")
        If Stelle < 0 Then Return
        _WeightClass = Lies16(Stelle + 4)
        Dim Version As Integer = Lies16(Stelle)
        ' Cap height exists only from OS/2 version 2 on, and is read only if the table reaches
        ' offset 90.
        If Version >= 2 AndAlso Stelle + 90 <= _Data.Length Then
            _CapHeight = Lies16S(Stelle + 88)
        End If

        ' These signed values at offsets 68 and 70 replace the hhea ascender and descender when
        ' nonzero. That is why this reader runs after LiesHhea.
        Dim SType As Integer = Lies16S(Stelle + 68)
        Dim WinDescent As Integer = Lies16S(Stelle + 70)
        If SType <> 0 Then _Ascender = SType
        If WinDescent <> 0 Then _Descender = WinDescent
    End Sub

    Private Sub LiesPost()
        Dim Stelle As Integer = Tabelle("post")
        If Stelle < 0 Then Return
        ' The italic angle is a signed 16.16 fixed-point value: 0xFFF48000 becomes -753664 / 65536
        ' = -11.5.
        _ItalicAngle = Lies32S(Stelle + 4) / 65536.0
        _IsFixedPitch = (Lies32(Stelle + 12) <> 0)
    End Sub

    Private Sub LiesCmap()
        Dim CmapStelle As Integer = Tabelle("cmap")
        If CmapStelle < 0 Then Return

        Dim AnzahlSubtabellen As Integer = Lies16(CmapStelle + 2)
        Dim BesteStelle As Integer = -1
        Dim BesteRang As Integer = -1

        ' Ranks the subtable records so the best one wins: (3,1) over (3,10), over any platform 0
        ' record, over (1,0). Other records rank -1 and are never chosen. On equal rank the
        ' earlier record is kept.
        For Eintrag As Integer = 0 To AnzahlSubtabellen - 1
            Dim Stelle As Integer = CmapStelle + 4 + Eintrag * 8
            If Stelle + 8 > _Data.Length Then Exit For

            Dim PlatformID As Integer = Lies16(Stelle)
            Dim EncodingID As Integer = Lies16(Stelle + 2)
            ' Subtable offsets are relative to the start of the cmap table.
            Dim Offset As Integer = CmapStelle + CInt(Lies32(Stelle + 4))

            Dim Rang As Integer = -1
            If PlatformID = 3 AndAlso EncodingID = 1 Then
                Rang = 3
            ElseIf PlatformID = 3 AndAlso EncodingID = 10 Then
                Rang = 2
            ElseIf PlatformID = 0 Then
                Rang = 1
            ElseIf PlatformID = 1 AndAlso EncodingID = 0 Then
                Rang = 0
            End If

            If Rang = 3 Then _HatWindowsUnicode = True
            If Rang > BesteRang Then
                BesteRang = Rang
                BesteStelle = Offset
            End If
        Next

        If BesteStelle < 0 OrElse BesteStelle + 4 > _Data.Length Then Return

        ' Only formats 4, 0 and 6 are read. With any other format the map stays empty and every
        ' width lookup returns 0.
        Select Case Lies16(BesteStelle)
            Case 4
                LiesCmap4(BesteStelle)
            Case 0
                LiesCmap0(BesteStelle)
            Case 6
                LiesCmap6(BesteStelle)
        End Select
    End Sub

    Private Sub LiesCmap4(ByVal Stelle As Integer)
        ' Format 4 stores twice the segment count at offset 6. The end codes start at offset 14,
        ' and the start codes follow after a 2-byte pad. The delta and range-offset arrays come
        ' next, each holding SegmentCount 2-byte entries.
        Dim SegmentCount As Integer = Lies16(Stelle + 6) \ 2
        If SegmentCount <= 0 Then Return

        Dim EndStelle As Integer = Stelle + 14
        Dim StartStelle As Integer = EndStelle + SegmentCount * 2 + 2
        Dim DeltaStelle As Integer = StartStelle + SegmentCount * 2
        Dim OffsetStelle As Integer = DeltaStelle + SegmentCount * 2

        For Segment As Integer = 0 To SegmentCount - 1
            Dim Ende As Integer = Lies16(EndStelle + Segment * 2)
            Dim Start As Integer = Lies16(StartStelle + Segment * 2)
            Dim Delta As Integer = Lies16S(DeltaStelle + Segment * 2)
            Dim RangePosition As Integer = OffsetStelle + Segment * 2
            Dim RangeOffset As Integer = Lies16(RangePosition)

            If Start > Ende Then Continue For

            For Zeichen As Integer = Start To Ende
                ' Code 0xFFFF closes the last segment and is not mapped.
                If Zeichen = &HFFFF Then Continue For
                Dim Glyph As Integer
                ' With no range offset, the glyph is the code plus delta modulo 65536: code 65
                ' with delta -29 gives glyph 36. Otherwise the range offset counts bytes from its
                ' own array slot into the glyph index array. A nonzero index found there also gets
                ' the delta added.
                If RangeOffset = 0 Then
                    Glyph = (Zeichen + Delta) And &HFFFF
                Else
                    Dim GlyphIndexStelle As Integer = RangePosition + RangeOffset + (Zeichen - Start) * 2
                    If GlyphIndexStelle + 2 > _Data.Length Then Continue For
                    Glyph = Lies16(GlyphIndexStelle)
                    If Glyph <> 0 Then Glyph = (Glyph + Delta) And &HFFFF
                End If
                ' Glyph 0 means no glyph and is not stored. An earlier mapping for the same code
                ' is kept.
                If Glyph <> 0 AndAlso Not _CharToGlyph.ContainsKey(Zeichen) Then _CharToGlyph.Add(Zeichen, Glyph)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Format 0 is a 256-byte array of glyph indices starting at offset 6.
    ''' </summary>
    Private Sub LiesCmap0(ByVal Stelle As Integer)
        For Zeichen As Integer = 0 To 255
            Dim GlyphStelle As Integer = Stelle + 6 + Zeichen
            If GlyphStelle >= _Data.Length Then Return
            Dim Glyph As Integer = _Data(GlyphStelle)
            If Glyph <> 0 AndAlso Not _CharToGlyph.ContainsKey(Zeichen) Then
                _CharToGlyph.Add(Zeichen, Glyph)
            End If
        Next
    End Sub

    Private Sub LiesCmap6(ByVal Stelle As Integer)
        ' Format 6 maps a contiguous run of codes, beginning at the first code, to 16-bit glyph
        ' indices stored from offset 10.
        Dim ErsterCode As Integer = Lies16(Stelle + 6)
        Dim AnzahlCodes As Integer = Lies16(Stelle + 8)

        For I As Integer = 0 To AnzahlCodes - 1
            Dim GlyphStelle As Integer = Stelle + 10 + I * 2
            If GlyphStelle + 2 > _Data.Length Then Return
            Dim Glyph As Integer = Lies16(GlyphStelle)
            Dim Zeichen As Integer = ErsterCode + I
            If Glyph <> 0 AndAlso Not _CharToGlyph.ContainsKey(Zeichen) Then
                _CharToGlyph.Add(Zeichen, Glyph)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only name IDs 1 and 6 are used, and the first nonempty trimmed text for each wins. Platforms
    ''' 0 and 3 are decoded as UTF-16 big-endian, all others as ASCII.
    ''' </summary>
    Private Sub LiesName()
        Dim Stelle As Integer = Tabelle("name")
        If Stelle < 0 Then Return

        Dim Anzahl As Integer = Lies16(Stelle + 2)
        ' The string storage offset at +4 is relative to the name table, and each record's offset
        ' is relative to that storage.
        Dim TextStelle As Integer = Stelle + Lies16(Stelle + 4)

        For Eintrag As Integer = 0 To Anzahl - 1
            Dim EintragStelle As Integer = Stelle + 6 + Eintrag * 12
            If EintragStelle + 12 > _Data.Length Then Return

            Dim PlatformID As Integer = Lies16(EintragStelle)
            Dim NameID As Integer = Lies16(EintragStelle + 6)
            Dim Laenge As Integer = Lies16(EintragStelle + 8)
            Dim Offset As Integer = Lies16(EintragStelle + 10)

            If NameID <> 1 AndAlso NameID <> 6 Then Continue For
            If TextStelle + Offset + Laenge > _Data.Length Then Continue For

            Dim Text As String
            If PlatformID = 3 OrElse PlatformID = 0 Then
                Text = Encoding.BigEndianUnicode.GetString(_Data, TextStelle + Offset, Laenge)
            Else
                Text = Encoding.ASCII.GetString(_Data, TextStelle + Offset, Laenge)
            End If

            Text = Text.Trim()
            If Text = "" Then Continue For

            If NameID = 1 AndAlso _FamilyName = "" Then _FamilyName = Text
            If NameID = 6 AndAlso _PostScriptName = "" Then _PostScriptName = Text
        Next
    End Sub

    Private Function Lies16(ByVal Stelle As Integer) As Integer
        ' Out-of-range reads return 0 instead of throwing, so a truncated font reads as zeros.
        If Stelle < 0 OrElse Stelle + 2 > _Data.Length Then Return 0
        Return (CInt(_Data(Stelle)) << 8) Or _Data(Stelle + 1)
    End Function

    Private Function Lies16S(ByVal Stelle As Integer) As Integer
        Dim Wert As Integer = Lies16(Stelle)
        ' Converts from two's complement: 65535 becomes -1.
        If Wert >= 32768 Then Wert -= 65536
        Return Wert
    End Function

    Private Function Lies32(ByVal Stelle As Integer) As UInteger
        If Stelle < 0 OrElse Stelle + 4 > _Data.Length Then Return 0
        Return (CUInt(_Data(Stelle)) << 24) Or (CUInt(_Data(Stelle + 1)) << 16) Or (CUInt(_Data(Stelle + 2)) << 8) Or CUInt(_Data(Stelle + 3))
    End Function

    Private Function Lies32S(ByVal Stelle As Integer) As Integer
        Dim Wert As UInteger = Lies32(Stelle)
        ' Subtracts 0x80000000 to bring the value into Integer range, then adds Integer.MinValue,
        ' so CInt cannot overflow. For example, 0xFFFFFFFF becomes 0x7FFFFFFF + MinValue = -1.
        If Wert >= &H80000000UI Then Return CInt(Wert - &H80000000UI) + Integer.MinValue
        Return CInt(Wert)
    End Function

End Class

End Namespace
