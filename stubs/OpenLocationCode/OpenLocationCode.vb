' Stand-in for the Open Location Code library (Google.OpenLocationCode), written from this repository's callers.
Namespace Google.OpenLocationCode

    ''' <summary>The cell a plus code stands for.</summary>
    Public Class CodeArea
        Public ReadOnly Property SouthLatitude As Double
        Public ReadOnly Property WestLongitude As Double
        Public ReadOnly Property NorthLatitude As Double
        Public ReadOnly Property EastLongitude As Double
        Public ReadOnly Property CodeLength As Integer

        Public Sub New(south As Double, west As Double, north As Double, east As Double, length As Integer)
            _SouthLatitude = south : _WestLongitude = west : _NorthLatitude = north : _EastLongitude = east : _CodeLength = length
        End Sub

        Public ReadOnly Property CenterLatitude As Double
            Get
                Return Math.Min((SouthLatitude + NorthLatitude) / 2, 90.0)
            End Get
        End Property

        Public ReadOnly Property CenterLongitude As Double
            Get
                Return Math.Min((WestLongitude + EastLongitude) / 2, 180.0)
            End Get
        End Property
    End Class

    ''' <summary>Plus codes: 20-letter alphabet, pairs of base-20 digits down to 10 places, then a 4x5 grid.</summary>
    Public NotInheritable Class OpenLocationCode
        Private Const Alphabet As String = "23456789CFGHJMPQRVWX"
        Private Const Separator As Char = "+"c
        Private Const SeparatorPosition As Integer = 8
        Private Const Padding As Char = "0"c
        Private Const PairLength As Integer = 10
        Private Const GridRows As Integer = 5
        Private Const GridColumns As Integer = 4

        ''' <summary>
        ''' The private constructor means this stub can be used only through its shared methods,
        ''' whereas the library's OpenLocationCode class can also be built from a code or from a
        ''' position.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Shared Function IsValid(code As String) As Boolean
            If String.IsNullOrEmpty(code) Then Return False
            code = code.ToUpperInvariant()
            Dim sep As Integer = code.IndexOf(Separator)
            If sep < 0 OrElse sep <> code.LastIndexOf(Separator) OrElse sep > SeparatorPosition OrElse sep Mod 2 = 1 Then Return False
            Dim pad As Integer = code.IndexOf(Padding)
            If pad >= 0 Then
                If sep < SeparatorPosition OrElse pad = 0 Then Return False
                Dim padEnd As Integer = pad
                While padEnd < code.Length AndAlso code(padEnd) = Padding
                    padEnd += 1
                End While
                If padEnd <> sep OrElse (sep - pad) Mod 2 = 1 OrElse code.Length > sep + 1 Then Return False
            End If
            If code.Length - sep - 1 = 1 Then Return False
            For i As Integer = 0 To code.Length - 1
                Dim ch As Char = code(i)
                If ch = Separator OrElse (ch = Padding AndAlso pad >= 0) Then Continue For
                If Alphabet.IndexOf(ch) < 0 Then Return False
            Next
            Return True
        End Function

        Public Shared Function IsShort(code As String) As Boolean
            If Not IsValid(code) Then Return False
            Dim sep As Integer = code.IndexOf(Separator)
            Return sep >= 0 AndAlso sep < SeparatorPosition
        End Function

        Public Shared Function IsFull(code As String) As Boolean
            If Not IsValid(code) OrElse IsShort(code) Then Return False
            code = code.ToUpperInvariant()
            If Alphabet.IndexOf(code(0)) * 20 >= 180 Then Return False
            If code.Length > 1 AndAlso Alphabet.IndexOf(code(1)) * 20 >= 360 Then Return False
            Return True
        End Function

        Public Shared Function Encode(latitude As Double, longitude As Double, Optional codeLength As Integer = 10) As String
            If codeLength < 2 OrElse (codeLength < PairLength AndAlso codeLength Mod 2 = 1) Then Throw New ArgumentException("invalid code length")
            codeLength = Math.Min(codeLength, 15)
            latitude = Math.Min(Math.Max(latitude, -90.0), 90.0)
            longitude = ((longitude + 180.0) Mod 360.0 + 360.0) Mod 360.0 - 180.0
            ' work in integers of the finest grid to keep rounding out
            Dim latVal As Long = CLng(Math.Floor((latitude + 90.0) * 8000 * 3125))
            Dim lngVal As Long = CLng(Math.Floor((longitude + 180.0) * 8000 * 1024))
            Dim latMax As Long = 180L * 8000 * 3125
            If latVal >= latMax Then latVal = latMax - 1
            Dim sb As New Text.StringBuilder()
            ' grid part (5 digits, finest first)
            Dim grid As New Text.StringBuilder()
            For i As Integer = 0 To 4
                Dim latDigit As Integer = CInt(latVal Mod GridRows)
                Dim lngDigit As Integer = CInt(lngVal Mod GridColumns)
                grid.Insert(0, Alphabet(latDigit * GridColumns + lngDigit))
                latVal \= GridRows : lngVal \= GridColumns
            Next
            ' pair part (5 pairs, finest first)
            Dim pairs As New Text.StringBuilder()
            For i As Integer = 0 To 4
                pairs.Insert(0, Alphabet(CInt(lngVal Mod 20)))
                pairs.Insert(0, Alphabet(CInt(latVal Mod 20)))
                latVal \= 20 : lngVal \= 20
            Next
            Dim full As String = pairs.ToString() & grid.ToString()
            Dim digits As String = full.Substring(0, codeLength)
            If codeLength < SeparatorPosition Then
                Return digits & New String(Padding, SeparatorPosition - codeLength) & Separator
            End If
            Return digits.Substring(0, SeparatorPosition) & Separator & digits.Substring(SeparatorPosition)
        End Function

        Public Shared Function Decode(code As String) As CodeArea
            If Not IsFull(code) Then Throw New ArgumentException("not a full plus code: " & code)
            Dim digits As String = code.ToUpperInvariant().Replace(Separator.ToString(), "").Replace(Padding.ToString(), "")
            Dim south As Double = -90.0, west As Double = -180.0
            Dim latRes As Double = 400.0, lngRes As Double = 400.0
            Dim n As Integer = Math.Min(digits.Length, 15)
            For i As Integer = 0 To Math.Min(n, PairLength) - 1 Step 2
                latRes /= 20 : lngRes /= 20
                south += Alphabet.IndexOf(digits(i)) * latRes
                west += Alphabet.IndexOf(digits(i + 1)) * lngRes
            Next
            For i As Integer = PairLength To n - 1
                latRes /= GridRows : lngRes /= GridColumns
                Dim v As Integer = Alphabet.IndexOf(digits(i))
                south += (v \ GridColumns) * latRes
                west += (v Mod GridColumns) * lngRes
            Next
            Return New CodeArea(south, west, south + latRes, west + lngRes, n)
        End Function
    End Class

End Namespace
