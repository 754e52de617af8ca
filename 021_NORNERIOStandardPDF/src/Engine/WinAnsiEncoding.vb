Option Strict On
Option Explicit On

Imports System.Text

Namespace Engine

  ''' <summary>
  ''' WinAnsi-Encoding (Windows-1252) für die eingebaute PDF-Standardschrift
  ''' Helvetica. Sichert ab, dass jedes hinzugefügte Textstück im Content-Stream
  ''' eines geschriebenen PDFs als einfacher String-Operand darstellbar ist:
  ''' (a) Unicode-Typographie wird auf ASCII-Ersatz umgesetzt (kein Mojibake),
  ''' (b) übrige nicht darstellbare Zeichen werden durch "?" ersetzt.
  ''' </summary>
  Friend NotInheritable Class WinAnsiEncoding

    ''' <summary>
    ''' On .NET, code page 1252 is only available after CodePagesEncodingProvider is registered.
    ''' This field is set on first use of the class, so registration must come first.
    ''' </summary>
    Private Shared ReadOnly _Encoding As Encoding = System.Text.Encoding.GetEncoding(1252)

    Private Sub New()
      ' nur statisch
    End Sub

    ''' <summary>
    ''' Kann dieses Zeichen als einfacher WinAnsi-String (Text-Showing) dargestellt werden?
    ''' </summary>
    Public Shared Function IstDarstellbar(Character As Char) As Boolean
      Dim Unicode As Integer = AscW(Character)
      ' Codes 0–127 and 160–255 map to the same Unicode values. Only the 128–159 block needs the
      ' table.
      If Unicode < 128 OrElse (Unicode >= 160 AndAlso Unicode <= 255) Then Return True
      For Code As Integer = 128 To 159
        ' Unassigned slots return -1, which never equals a character code. C1 control characters
        ' such as U+0081 are therefore rejected.
        If ToUnicode(Code) = Unicode Then Return True
      Next
      Return False
    End Function

    ''' <summary>
    ''' Ersatzzeichen für ein nicht darstellbares Zeichen (kein Mojibake).
    ''' </summary>
    Public Shared Function Ersatz(Character As Char) As String
      ' The tab is checked first because it is below 128 and would otherwise pass through
      ' unchanged.
      If Character = Microsoft.VisualBasic.ChrW(9) Then Return " " ' Tabulator als Leerzeichen
      If IstDarstellbar(Character) Then Return Character.ToString()
      Select Case AscW(Character)
        Case 8805
          Return ">="
        Case 8804
          Return "<="
        Case 8776
          Return "~"
        Case 8722,
             8208, 8209
          Return "-"
        Case 8594
          Return "->"
        Case 8592
          Return "<-"
        Case 8201, 8202, 8239, 8194, 8195
          Return " " ' ungewöhnliche Leerräume
        Case 8203, 65279
          Return "" ' Unsichtbares (Breitenlos ohnehin)
        ' Subscript digits become plain digits, e.g. U+2082 becomes "2".
        Case &H2080 To &H2089
          Return Microsoft.VisualBasic.ChrW(AscW(Character) - &H2080 + Microsoft.VisualBasic.AscW("0"c)).ToString()
        ' A high surrogate falls through to "?" and its low half yields nothing, so one character
        ' outside the BMP becomes exactly one "?".
        Case &HDC00 To &HDFFF
          Return "" ' Loser Surrogathälfte: nur die höhere Hälfte wird als Ersatz dargestellt
        Case Else
          Return "?"
      End Select
    End Function

    ''' <summary>
    ''' Ersetzt nicht darstellbare Zeichen. Darstellbare Zeichen bleiben unverändert;
    ''' der Tabulator (AscW 9) wird als Leerzeichen dargestellt.
    ''' </summary>
    Public Shared Function Darstellbar(Text As String) As String
      ' Nothing stays Nothing, not an empty string.
      If String.IsNullOrEmpty(Text) Then Return Text
      Dim AllesDarstellbar As Boolean = True
      For Each Aktuell As Char In Text
        If AscW(Aktuell) = 9 OrElse Not IstDarstellbar(Aktuell) Then
          AllesDarstellbar = False
          Exit For
        End If
      Next
      ' When no replacement is needed, the same instance is returned without allocating.
      If AllesDarstellbar Then Return Text

      Dim Ergebnis As New System.Text.StringBuilder(Text.Length + 8)
      For Each Aktuell As Char In Text
        Ergebnis.Append(Ersatz(Aktuell))
      Next
      Return Ergebnis.ToString()
    End Function

    ''' <summary>
    ''' Die WinAnsi-Bytes eines Textes (nach Ersatz nicht darstellbarer Zeichen).
    ''' </summary>
    Public Shared Function GetBytes(Text As String) As Byte()
      ' Never returns Nothing; empty input gives an empty array.
      If String.IsNullOrEmpty(Text) Then Return New Byte() {}
      Return _Encoding.GetBytes(Darstellbar(Text))
    End Function

    ''' <summary>
    ''' Der WinAnsi-Code für ein vorvalidiertes (darstellbares oder ersetztes) Zeichen.
    ''' </summary>
    Public Shared Function GetCode(Character As Char) As Integer
      Dim Bytes() As Byte = _Encoding.GetBytes(Character.ToString())
      ' 63 is the code for "?".
      Return If(Bytes.Length = 0, 63, CInt(Bytes(0))) ' Fragezeichen als letzte Reserve
    End Function

    ''' <summary>
    ''' WinAnsi-Code → Unicode. Unvergebene Positionen werden als -1 geliefert.
    ''' </summary>
    Public Shared Function ToUnicode(Code As Integer) As Integer
      Select Case Code
        Case &H7F, &H81, &H8D, &H8F, &H90, &H9D
          Return -1 ' unvergeben
        Case &H80
          Return &H20AC ' Euro
        Case &H82
          Return &H201A
        Case &H83
          Return &H192
        Case &H84
          Return &H201E
        Case &H85
          Return &H2026
        Case &H86
          Return &H2020
        Case &H87
          Return &H2021
        Case &H88
          Return &H2C6
        Case &H89
          Return &H2030
        Case &H8A
          Return &H160
        Case &H8B
          Return &H2039
        Case &H8C
          Return &H152
        Case &H8E
          Return &H17D
        Case &H91
          Return &H2018
        Case &H92
          Return &H2019
        Case &H93
          Return &H201C
        Case &H94
          Return &H201D
        Case &H95
          Return &H2022
        Case &H96
          Return &H2013
        Case &H97
          Return &H2014
        Case &H98
          Return &H2DC
        Case &H99
          Return &H2122
        Case &H9A
          Return &H161
        Case &H9B
          Return &H203A
        Case &H9C
          Return &H153
        Case &H9E
          Return &H17E
        Case &H9F
          Return &H178
        Case Else
          ' Only reached for codes outside 128–159, where code and Unicode value coincide.
          Return Code
      End Select
    End Function

  End Class

End Namespace
