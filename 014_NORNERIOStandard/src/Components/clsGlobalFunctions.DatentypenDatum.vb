' Gathers static helpers for byte arrays, text encodings, hashes, SQL alias quoting, date parsing
' and Unix timestamps, and moving every companion file of a shapefile. Most methods stand alone.
' The three ReplaceAsStatements overloads form a chain: the StringBuilder form calls the
' connection form, which resolves the database kind and calls the enum form that does the
' rewriting. Many helpers catch exceptions and return a fallback instead of raising, such as the
' input text, an empty string, a partial result or False. ToBase64, FromBase64,
' TextStringToByteArray and ByteArrayToTextString all use Encoding.Default, while the hash
' functions use ASCII or UTF-8.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Security.Cryptography
Imports System.Runtime.CompilerServices
Imports NORNERIO.Standard.BaseClasses

Namespace Components
Partial Public Class clsGlobalFunctions

#Region "Datentypen"

    ' Teilt ein Byte-Array in Stücke
    ' oBytes:  Das zu teilende Byte-Array
    ' Size:    Maximale Größe eines Teilarrays
    ' Rückgabewert:    Eine List mit den Byte-Arrays
    Public Shared Function SplitByteArray(ByVal oBytes As Byte(), ByVal Size As Integer) As List(Of Byte())

        ' The list starts empty, so an empty input gives an empty list. If an exception occurs,
        ' for example when the input is Nothing, the chunks built so far are returned.
        SplitByteArray = New List(Of Byte())

        Dim tmpArr As Byte() = {}
        Dim iStartIndex As Integer = 0
        Dim tmpSize As Integer

        Try
            Do While True
                ' The last chunk takes whatever is left. For example, 10 bytes with Size 4 give
                ' chunks of 4, 4 and 2.
                If iStartIndex + Size > oBytes.Length Then
                    tmpSize = oBytes.Length - iStartIndex
                Else
                    tmpSize = Size
                End If

                ' When the length is an exact multiple of Size (8 bytes, Size 4), the third pass
                ' finds 0 bytes left and stops here, so no empty chunk is added. Size 0 returns an
                ' empty list at once.
                If tmpSize = 0 Then Exit Do

                ' ReDim without Preserve allocates a new array on every pass, so each list entry
                ' owns its own buffer. Reusing one array would make every entry show the last
                ' chunk.
                ReDim tmpArr(tmpSize - 1)
                Array.Copy(oBytes, iStartIndex, tmpArr, 0, tmpSize)

                iStartIndex += tmpSize

                SplitByteArray.Add(tmpArr)

                ' A short chunk can only be the last one, so the loop ends without another pass.
                If tmpSize < Size Then Exit Do

            Loop
        Catch ex As Exception
        End Try

    End Function

    ' Löscht alle Buchstaben aus einem Text, die nicht in einem Buchstabenstring enthalten sind
    ' sText:    Der zu bearbeitende Text
    ' sAllowedSigns:    Eine Auflistung der erlaubten Buchstaben (z.B. "ABCDEFGHIJKLMNOPQRSTUVWXYZ -.")
    Public Shared Function DeleteNonAllowedSigns(ByVal sText As String, ByVal sAllowedSigns As String) As String

        Dim stb As New System.Text.StringBuilder
        Dim sSign As String

        Try
            For i = 0 To sText.Length - 1
                sSign = sText.Substring(i, 1)
                ' CompareMethod.Text makes the lookup case-insensitive: with allowed signs "ABC",
                ' the text "aBc" keeps all three letters. An empty allowed string removes every
                ' character.
                If InStr(sAllowedSigns, sSign, CompareMethod.Text) > 0 Then
                    stb.Append(sSign)
                End If
            Next

            DeleteNonAllowedSigns = stb.ToString
        Catch ex As Exception
            ' If anything fails, for example when sText is Nothing, the input is returned
            ' unchanged.
            DeleteNonAllowedSigns = sText
        End Try

    End Function

    ' Vergleicht 2 Byte Arrays
    Public Shared Function ByteArrayEqual(ByVal array1() As Byte, ByVal array2() As Byte) As Boolean

        ' Lengths are compared first, so the loop below never indexes past either array. A Nothing
        ' argument raises an exception instead of returning False.
        If array1.Length <> array2.Length Then
            Return False
        End If

        For i = 0 To array1.Length - 1

            If array1(i) <> array2(i) Then
                Return False
            End If

        Next

        Return True

    End Function

    ' Returns oValue if not Nothing or DBNull else the "ValueIfNull" value.
    Public Shared Function NZ(oValue As Object, Optional ValueIfNull As Object = "") As Object

        ' Nothing and DBNull.Value both map to ValueIfNull, which defaults to an empty string.
        ' Every other value, including "" and 0, is returned as it is.
        If oValue Is Nothing Then
            NZ = ValueIfNull
        ElseIf oValue Is DBNull.Value Then
            NZ = ValueIfNull
        Else
            NZ = oValue
        End If

    End Function

    ' Hex von "I" als String mit einer Länge von 8
    Public Shared Function HexFilled(ByVal I As Integer) As String

        Dim Str1 As String = Hex(I)
        ' Zeros are appended on the right, not the left, so 255 gives "FF" and then "FF000000".
        ' Negative values already have 8 hex digits (-1 gives "FFFFFFFF").
        While Str1.Length < 8
            Str1 = Str1 & "0"
        End While

        Return Str1

    End Function

    ' Umwandeln von normalem Text in Base64 Text
    Public Shared Function ToBase64(ByVal sText As String) As String

        ' Null characters are stripped and blank text yields "" without encoding. FromBase64
        ' applies the same two steps, so the pair stays symmetric.
        Dim DeCodedByte As Byte()

        ' Remove all unwanted Null characters which for further cause problems in Encoding
        sText = sText.Replace(vbNullChar, "")

        ' >>> Fix for #281
        If sText.Trim = "" Then Return ""
        ' <<<

        DeCodedByte = System.Text.Encoding.Default.GetBytes(sText)

        ' Encoding.Default produces the bytes here, so FromBase64 has to decode with the same
        ' encoding for text to round-trip.
        Return System.Convert.ToBase64String(DeCodedByte)

    End Function

    ' Prüft, ob ein Text gültiger Base64 Text ist
    Public Shared Function IsBase64(ByVal sText As String) As Boolean

        Dim DeCodedByte As Byte()

        Try
            ' The decoded bytes are only used to test validity. Only FormatException is caught, so
            ' a Nothing argument raises an exception rather than returning False.
            DeCodedByte = System.Convert.FromBase64String(sText)
            Return True
        Catch ex As FormatException
            Return False
        End Try

    End Function

    ' Umwandeln von Base64 Text in normaler Text
    Public Shared Function FromBase64(ByVal sText As String) As String

        Dim DeCodedByte As Byte()

        ' Any failure, whether invalid Base64 or a Nothing argument, returns "" instead of
        ' raising.
        Try
            ' Remove all unwanted Null characters which for further cause problems in Encoding
            sText = sText.Replace(vbNullChar, "")

            ' >>> Fix for #281
            If sText.Trim = "" Then Return ""
            ' <<<

            DeCodedByte = System.Convert.FromBase64String(sText)

            ' Decodes with Encoding.Default, which mirrors ToBase64.
            Return System.Text.Encoding.Default.GetString(DeCodedByte)
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ' Umwandeln von Bytearray in Text
    Public Shared Function ByteArrayToString(ByRef Barr() As Byte) As String

        ' Produces Base64 text, not decoded characters, and StringToByteArray reverses it. For
        ' code-page text, use TextStringToByteArray and ByteArrayToTextString instead.
        Return System.Convert.ToBase64String(Barr)

    End Function

    ' Umwandeln von Text in Bytearray
    Public Shared Function StringToByteArray(ByRef str As String) As Byte()

        Return System.Convert.FromBase64String(str)

    End Function

    ''' <summary>
    ''' Puts the separator between characters, so "AB" gives "A|B". With ConvertToAsc each character
    ''' becomes its Asc code, giving "65|66". An empty string gives "", and on error the input is
    ''' returned.
    ''' </summary>
    Public Shared Function TextStringToSeperatedString(ByRef str As String, Optional ByVal Seperator As String = "|", Optional ConvertToAsc As Boolean = False) As String

        Dim stb As StringBuilder

        Try
            stb = New StringBuilder

            For i As Integer = 0 To str.Length - 1
                If ConvertToAsc Then
                    ' The separator is written only before the second and later elements, so no
                    ' separator leads or trails.
                    If i = 0 Then
                        stb.Append(Asc(str.Substring(i, 1)))
                    Else
                        stb.Append(Seperator)
                        stb.Append(Asc(str.Substring(i, 1)))
                    End If

                Else
                    If i = 0 Then
                        stb.Append(str.Substring(i, 1))
                    Else
                        stb.Append(Seperator)
                        stb.Append(str.Substring(i, 1))
                    End If

                End If

            Next

            TextStringToSeperatedString = stb.ToString
        Catch ex As Exception
            TextStringToSeperatedString = str
        End Try

    End Function

    ''' <summary>
    ''' Reverses TextStringToSeperatedString: "65|66" with ConvertFromAsc gives "AB", and "A|B"
    ''' without it gives "AB".
    ''' </summary>
    Public Shared Function SeperatedStringToTextString(ByRef str As String, Optional ByVal Seperator As String = "|", Optional ConvertFromAsc As Boolean = False) As String

        Dim strArr As String() ' Arry aus Teilstrings
        Dim stb As StringBuilder ' String Bulder Instanz

        Try
            ' VB Split returns one empty element for an empty string. With ConvertFromAsc,
            ' CInt("") then throws and the catch returns the input.
            strArr = Split(str, Seperator)
            stb = New System.Text.StringBuilder

            For i As Integer = 0 To strArr.Length - 1
                If ConvertFromAsc Then
                    stb.Append(Chr(CInt(strArr(i))))
                Else
                    stb.Append(strArr(i))
                End If

            Next

            SeperatedStringToTextString = stb.ToString
        Catch ex As Exception
            ' If any part is not numeric during Asc conversion, the whole input is returned
            ' unconverted, not a partial result.
            SeperatedStringToTextString = str
        End Try

    End Function

    ' Umwandeln von Text in ASCII Bytearray
    Public Shared Function TextStringToByteArray(ByVal str As String) As Byte()

        ' Uses Encoding.Default, the same encoding as ToBase64 and FromBase64, so bytes from here
        ' match what those methods produce.
        Dim encoder As Encoding = System.Text.Encoding.Default

        Return encoder.GetBytes(str)

    End Function

    ' Umwandeln von ASCII Bytearray in Text
    Public Shared Function ByteArrayToTextString(ByVal Barr() As Byte) As String

        Dim encoder As Encoding = System.Text.Encoding.Default

        Return encoder.GetString(Barr)

    End Function

    ' Diese Funktion wandelt ein Image in ein Byte-Array um
    Public Shared Function ImageToByteArray(ByVal oImg As Image) As Byte()

        Dim oStream As New MemoryStream

        ' Always saves as BMP, whatever format the image came from, so the byte count reflects an
        ' uncompressed bitmap.
        oImg.Save(oStream, Imaging.ImageFormat.Bmp)

        Return oStream.ToArray

    End Function

    ' Diese Funktion wandelt ein Byte-Array in ein Image um
    Public Shared Function ByteArrayToImage(ByVal Barr() As Byte) As System.Drawing.Image

        Dim m As MemoryStream = New MemoryStream(Barr)
        ' The MemoryStream is kept open and not disposed, because Image.FromStream needs its
        ' source stream to stay open for the image's whole lifetime.
        Dim oImg As Image = Image.FromStream(m)

        Return oImg

    End Function

    ''' <summary>
    ''' Writes each byte as a decimal number joined by SplitSign, so {1, 255} gives "1-255". An
    ''' empty array gives "".
    ''' </summary>
    Public Shared Function ByteArrayToItemsTextString(Barr As Byte(), Optional ByVal SplitSign As String = "-") As String

        Dim stb As New StringBuilder

        Try
            For Each B In Barr
                ' The separator goes in only once the builder already holds text, so none leads.
                If stb.Length > 0 Then stb.Append(SplitSign)
                stb.Append(B.ToString)
            Next

            Return stb.ToString

        Catch ex As Exception
            ' On error, whatever was built so far is returned.
            Return stb.ToString
        End Try

    End Function

    ' SHA1-Hash aus einem String
    Public Shared Function SHA1StringHash(ByVal strString As String, ByVal UseEncodingASCII As Boolean, Optional MaxCharCode As Integer = 0) As String

        Dim SHA1Obj As New System.Security.Cryptography.SHA1CryptoServiceProvider
        Dim arrOriginCodeStr() As Byte
        Dim arrOutput() As Byte
        Dim HashString As String = ""
        Dim l As List(Of Byte)
        Dim i0 As Integer

        ' ASCII encoding turns every non-ASCII character into "?", so for example "ä" and "ö" hash
        ' the same. UTF-8 keeps them distinct as multi-byte sequences.
        If UseEncodingASCII Then
            arrOriginCodeStr = System.Text.Encoding.ASCII.GetBytes(strString)
        Else
            arrOriginCodeStr = System.Text.Encoding.UTF8.GetBytes(strString)
        End If

        ' Filtering works on the encoded bytes, not on characters. With MaxCharCode 127 and UTF-8,
        ' both bytes of an umlaut are dropped, so "äb" hashes like "b".
        If MaxCharCode > 0 Then
            l = arrOriginCodeStr.ToList

            ' The loop runs backwards so that RemoveAt does not shift indices that are still to be
            ' checked.
            For i0 = l.Count - 1 To 0 Step -1
                If l(i0) > MaxCharCode Then
                    l.RemoveAt(i0)
                End If
            Next

            arrOriginCodeStr = l.ToArray
        End If

        arrOutput = SHA1Obj.ComputeHash(arrOriginCodeStr)

        For Each ch As Byte In arrOutput
            ' Writes lowercase hex with two digits per byte, giving 40 characters.
            HashString &= ch.ToString("x2")
        Next

        Return HashString

    End Function

    ' MD5-Hash aus einem String
    Public Shared Function MD5StringHash(ByVal strString As String, ByVal UseEncodingASCII As Boolean, Optional MaxCharCode As Integer = 0) As String

        Dim MD5HashObj As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim arrOriginCodeStr() As Byte
        Dim arrOutput() As Byte
        Dim HashString As String = ""
        Dim strArrValue As String
        Dim l As List(Of Byte)
        Dim i0 As Integer
        Dim i As Integer

        If UseEncodingASCII Then
            arrOriginCodeStr = System.Text.Encoding.ASCII.GetBytes(strString)
        Else
            arrOriginCodeStr = System.Text.Encoding.UTF8.GetBytes(strString)
        End If

        If MaxCharCode > 0 Then
            l = arrOriginCodeStr.ToList

            For i0 = l.Count - 1 To 0 Step -1
                If l(i0) > MaxCharCode Then
                    l.RemoveAt(i0)
                End If
            Next

            arrOriginCodeStr = l.ToArray
        End If

        arrOutput = MD5HashObj.ComputeHash(arrOriginCodeStr)

        ' Hex gives uppercase text, and the padding below makes two digits per byte, giving 32
        ' characters. This is the opposite case to SHA1StringHash.
        For i = 0 To arrOutput.Length - 1
            strArrValue = Hex(arrOutput(i))

            If Len(strArrValue) = 1 Then
                strArrValue = "0" & strArrValue
            End If

            HashString &= strArrValue
        Next

        Return HashString

    End Function

    ' Alternativer MD5-Hash aus einem String ohne den Parameter MaxCharCode
    Public Shared Function MD5StringHash(ByVal strString As String, ByVal UseEncodingASCII As Boolean) As String
        ' Passing 0 skips the byte filter.
        Return MD5StringHash(strString, UseEncodingASCII, 0)
    End Function

    ''' <summary>
    ''' Replaces every occurrence of SearchText in the builder, ignoring case, and works in place on
    ''' the caller's instance.
    ''' </summary>
    Public Shared Sub Replace(ByRef oSB As System.Text.StringBuilder, SearchText As String, ReplaceText As String)

        Dim iPos As Integer = -1
        Dim iTo As Integer = -1
        Dim sSearchText As String = ""
        Dim iStart As Integer = 0

        ' When both texts are equal apart from case, replacing would change at most the letter
        ' case, so the builder is left untouched.
        If SearchText.ToUpper = ReplaceText.ToUpper Then Return

        Do
            ' An uppercased copy is rebuilt on every pass, because earlier replacements change the
            ' content and the positions.
            iPos = oSB.ToString.ToUpper.IndexOf(SearchText.ToUpper, iStart)

            If iPos = -1 Then Exit Do

            iTo = iPos + SearchText.Length

            ' Takes the match with its actual casing, so the ranged oSB.Replace below swaps
            ' exactly this occurrence and nothing else.
            sSearchText = oSB.ToString.Substring(iPos, iTo - iPos)

            oSB.Replace(sSearchText, ReplaceText, iPos, sSearchText.Length)

            ' Scanning resumes after the inserted text, so a replacement that contains the search
            ' text is not matched again. For example, "ab" replaced by "xab" does not loop.
            iStart = iPos + ReplaceText.Length
        Loop

    End Sub

    ''' <summary>
    ''' Rewrites single-quoted column aliases into the quoting of the target database. For SQL
    ''' Server or ODBC, "SELECT a AS 'X' FROM t" becomes "SELECT a AS [X] FROM t". An unknown kind
    ''' leaves the SQL as it is.
    ''' </summary>
    Public Shared Sub ReplaceAsStatements(ByRef sSQL As String, nDBMS As Enums.eDBMS)

        Dim oSB As New System.Text.StringBuilder
        Dim sFound As String
        Dim iStart As Integer
        Dim iLastEnd As Integer = -1

        Select Case nDBMS
            Case Enums.eDBMS.eUnbekannt
                Return
            Case Else ' Dezidiert
        End Select

        ' With no alias present, the method leaves at once, so the SQL is not rebuilt and skips
        ' the tail trimming at the end.
        iStart = sSQL.IndexOf("AS '")
        If iStart = -1 Then Exit Sub

        iStart = 0
        Do
            ' Matching is exact and case-sensitive: "as '" or "AS  '" with two spaces is not
            ' rewritten.
            iStart = sSQL.IndexOf("AS '", iStart)

            If iStart < 0 Then Exit Do

            ' Copies the text between the previous closing quote and this "AS '". In the example,
            ' iStart is 9 and "SELECT a " is appended.
            oSB.Append(sSQL.Substring(iLastEnd + 1, iStart - iLastEnd - 1))

            ' The search for the closing quote starts one character past the opening quote, so the
            ' alias is assumed to have at least one character. In the example, the quote is found
            ' at 14.
            iLastEnd = sSQL.IndexOf("'", iStart + 5)

            ' Without a closing quote, iLastEnd moves back to just before "AS '", so the final
            ' append copies the rest unchanged.
            If iLastEnd < 0 Then
                iLastEnd = iStart - 1
                Exit Do
            End If

            ' Found Text contains "AS '....'"
            sFound = sSQL.Substring(iStart, iLastEnd - iStart).Trim

            ' Only the kinds listed here get new quoting. In the example, "AS 'X" becomes "AS
            ' [X]", and iStart moves to 15, past the old closing quote.
            Select Case nDBMS
                Case Enums.eDBMS.eSQLServer, DBMSOther.ODBC
                    sFound = sFound.Replace("AS '", "AS [")
                    sFound &= "]"

                Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    sFound = sFound.Replace("AS '", "AS """)
                    sFound &= """"

            End Select

            oSB.Append(sFound)

            iStart = iLastEnd + 1

        Loop

        ' The remainder is trimmed and gets a single leading space, so " FROM t" stays " FROM t".
        ' Trailing whitespace or line breaks at the end of the SQL are removed.
        oSB.Append(" " & sSQL.Substring(iLastEnd + 1, sSQL.Length - iLastEnd - 1).Trim)

        sSQL = oSB.ToString

    End Sub

    ''' <summary>
    ''' A Nothing connection leaves the SQL untouched. Otherwise the database kind from DBMS is used
    ''' to choose the quoting.
    ''' </summary>
    Public Shared Sub ReplaceAsStatements(ByRef sSQL As String, Connection As Object)

        Dim DB As Enums.eDBMS

        ' If the Connection is Nothing, nothing is done...
        If Connection Is Nothing Then Return

        DB = DBMS(Connection)

        Select Case DB
            Case Enums.eDBMS.eUnbekannt
                Return
            Case Else ' Dezidiert
        End Select

        ' Hands over to the enum overload, which does the actual rewriting.
        ReplaceAsStatements(sSQL, DBMS(Connection))

    End Sub

    Public Shared Sub ReplaceAsStatements(ByRef oSBSQL As Text.StringBuilder, Connection As Object)

        Dim sSQL As String
        Dim DB As Enums.eDBMS

        DB = DBMS(Connection)

        Select Case DB
            Case Enums.eDBMS.eUnbekannt
                Return
            Case Else ' Dezidiert
        End Select

        ' Copies the builder into a string, rewrites it through the connection overload, and then
        ' refills the same builder instance so the caller sees the change.
        sSQL = oSBSQL.ToString

        ReplaceAsStatements(sSQL, Connection)

        ' Clear followed by Append keeps the caller's builder object and replaces only its
        ' content.
        oSBSQL.Clear()
        oSBSQL.Append(sSQL)

    End Sub

    ' >>> Fix for #155
    Public Shared Function ReplaceSZ(sText As String) As String

        ' Nothing and "" are returned as they are before any Replace call.
        If sText Is Nothing Then Return sText

        If sText = "" Then Return sText

        ' Turns the hex escapes "=DF", "=C4" and so on into the German letters they are mapped to
        ' here. Because each Replace works on the result of the one before, the order only matters
        ' if one output could form another pattern.
        sText = sText.Replace("=DF", "ß")
        sText = sText.Replace("=C4", "Ä")
        sText = sText.Replace("=E4", "ä")
        sText = sText.Replace("=D6", "Ö")
        sText = sText.Replace("=F6", "ö")
        sText = sText.Replace("=DC", "Ü")
        sText = sText.Replace("=FC", "ü")

        ' >>> Fix for #28242
        sText = sText.Replace("≤", "<=")
        ' Turns the single-character comparison signs into two-character operators.
        sText = sText.Replace("≥", ">=")
        ' <<<

        ' >>> Fix for #28211
        sText = sText.Replace(Chr(225), "ß")
        ' Chr maps these codes through the current ANSI code page, so the characters replaced here
        ' depend on that setting.
        sText = sText.Replace(Chr(148), "ö")
        ' <<<

        Return sText

    End Function



#End Region

#Region "Datum"

    ''' <summary>
    ''' Counts seconds since 1970-01-01 00:00. For example, 1970-01-02 00:00 gives 86400.
    ''' </summary>
    Public Shared Function GetTimestamp(ByVal FromDateTime As DateTime, ByVal ConvertToUniversialTime As Boolean) As Integer

        Dim RefDate As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, 0)

        If ConvertToUniversialTime Then
            ' Converts a local time to UTC first. Without the flag, the value is treated as
            ' already being in the same zone as the reference date.
            FromDateTime = System.TimeZone.CurrentTimeZone.ToUniversalTime(FromDateTime)
        End If

        ' CInt rounds half to even and throws OverflowException for spans beyond the Int32 range,
        ' roughly 68 years either side of 1970.
        Return CInt(FromDateTime.Subtract(RefDate).TotalSeconds)

    End Function

    ''' <summary>
    ''' Tries several formats in order and fills the ByRef outputs. A result that gives only a year
    ''' returns True with Month and Day 0, and oDate may be left unchanged or set to Date.MinValue.
    ''' </summary>
    Public Shared Function GetDateFromString(ByVal DateString As String, ByRef oDate As Date, ByRef Year As Integer, ByRef Month As Integer, ByRef Day As Integer) As Boolean

        Dim i As Integer
        Dim sDate As String

        Try

            ' A Nothing string throws on Trim, which the catch turns into False.
            If DateString.Trim = "" Then Return False
            DateString = DateString.Trim

            ' >>> Bei genau einem "-"-Zeichen am Stringbeginn, das "-"-Zeichen löschen...
            If DateString.Substring(0, 1) = "-" Then DateString = DateString.Substring(1).Trim
            ' <<<

            ' >>> Standardized Date with Leading 0, etc....
            ' Standard tests, e.g. "de-DE"
            If IsDate(DateString) Then
                ' IsDate and CDate use the current culture, so formats such as "31.12.1999" or
                ' "12/31/1999" are accepted depending on that culture.
                oDate = CDate(DateString)

                Year = oDate.Year
                Month = oDate.Month
                Day = oDate.Day

                Return True
            End If
            ' <<<

            ' >>> Timestamp
            If DateString.Length > 16 Then
                ' For strings longer than 16 characters that failed as a whole, the text before
                ' the first "-" is tried. For example, "12.05.2021-1200000" gives the date
                ' 12.05.2021.
                If DateString.Contains("-") Then
                    i = DateString.IndexOf("-")

                    sDate = DateString.Substring(0, i).Trim

                    If IsDate(sDate) Then
                        oDate = CDate(sDate)

                        Year = oDate.Year
                        Month = oDate.Month
                        Day = oDate.Day

                        Return True
                    End If

                End If
            End If
            ' <<<

            ' >>> Nur Jahr, z.B. "1950"
            If DateString.Length = 4 Then
                ' A 4-digit year is accepted only from 1501 up to the current year.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DateString) Then
                    If Not DateString.Contains(", ") And Not DateString.Contains(".") Then
                        i = CInt(DateString)

                        If i > 1500 And i <= Now.Year Then

                            ' Assigning Nothing to a Date sets Date.MinValue, which DateToDBString
                            ' turns into an unquoted NULL.
                            oDate = Nothing

                            Year = i
                            Month = 0
                            Day = 0

                            Return True
                        End If

                    End If
                End If
            End If
            ' <<<

            ' >>> Format JJJJ.MM.TT: Jahr, Monat und Tag
            If DateString.Length = 10 Then

                ' For the 10-character form yyyy.MM.dd, each part is checked on its own, and a
                ' part out of range stays 0.
                Year = 0
                Month = 0
                Day = 0

                If DateString.Substring(4, 1) = "." And
                    DateString.Substring(7, 1) = "." Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DateString.Substring(0, 4)) Then
                        i = CInt(DateString.Substring(0, 4))

                        If i > 1500 And i <= Now.Year Then
                            Year = i
                        End If
                    End If
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DateString.Substring(5, 2)) Then
                        i = CInt(DateString.Substring(5, 2))
                        If i >= 1 And i <= 12 Then
                            Month = i
                        End If
                    End If
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DateString.Substring(8, 2)) Then
                        i = CInt(DateString.Substring(8, 2))
                        If i >= 1 And i <= 31 Then
                            Day = i
                        End If
                    End If

                    ' The parts are rebuilt as "d.M.yyyy" and checked again with IsDate, which
                    ' uses the current culture. For "2020.02.30" the test fails, but Year is 2020,
                    ' so the method returns True with Month 2 and Day 30, and oDate stays
                    ' unchanged.
                    sDate = Day & "." & Month & "." & Year
                    If IsDate(sDate) Then
                        oDate = CDate(sDate)

                        Year = oDate.Year
                        Month = oDate.Month
                        Day = oDate.Day

                        Return True
                    Else

                        ' A valid year alone is enough for True. If the year is also out of range,
                        ' the method goes on and ends with False.
                        If Year > 0 Then
                            Return True
                        End If

                    End If
                End If
            End If

            ' >>> Format JJJJMMTT: Jahr, Monat und Tag
            If DateString.Length = 8 Then

                ' The 8-digit form yyyyMMdd works the same way. For example, "19991231" gives
                ' "31.12.1999" and a full date.
                Year = 0
                Month = 0
                Day = 0

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DateString.Substring(0, 4)) Then
                    i = CInt(DateString.Substring(0, 4))

                    If i > 1500 And i <= Now.Year Then
                        Year = i
                    End If
                End If
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DateString.Substring(4, 2)) Then
                    i = CInt(DateString.Substring(4, 2))
                    If i >= 1 And i <= 12 Then
                        Month = i
                    End If
                End If
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DateString.Substring(6, 2)) Then
                    i = CInt(DateString.Substring(6, 2))
                    If i >= 1 And i <= 31 Then
                        Day = i
                    End If
                End If

                sDate = Day & "." & Month & "." & Year
                If IsDate(sDate) Then
                    oDate = CDate(sDate)

                    Year = oDate.Year
                    Month = oDate.Month
                    Day = oDate.Day

                    Return True
                Else
                    If Year > 0 Then
                        Return True
                    End If
                End If
            End If
            ' <<<

            Return False

        Catch ex As Exception
            ' Outputs already set before the failure keep their values even though False is
            ' returned.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reverses GetTimestamp without any time-zone conversion. For example, 86400 gives 1970-01-02
    ''' 00:00, and negative values give dates before 1970.
    ''' </summary>
    Public Shared Function GetDateFromTimestamp(ByVal unixTimestamp As Integer) As DateTime

        Dim RefDate As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, 0)
        Dim ToAdd As TimeSpan

        ' A timestamp of 0 returns the reference date directly, which is the same result as adding
        ' zero seconds.
        If unixTimestamp = 0 Then Return RefDate

        ' The TimeSpan arguments are hours, minutes and seconds, so the whole value counts as
        ' seconds.
        ToAdd = New TimeSpan(0, 0, unixTimestamp)

        Return RefDate.Add(ToAdd)

    End Function

    ''' <summary>
    ''' Dates cleared to Date.MinValue, such as the year-only result of GetDateFromString, come out
    ''' as SQL NULL.
    ''' </summary>
    Public Shared Function DateToDBString(ByVal Datum As Date) As String

        ' Only the empty Date becomes an unquoted NULL. Any other value is
        ' quoted in the current culture's format.
        If Datum = Date.MinValue Then
            Return "NULL"
        Else
            Return "'" & Datum.ToString & "'"
        End If

    End Function

#End Region

#Region "Shape"

    ''' <summary>
    ''' Moves each companion file of a shapefile set that exists (.shp, .dbf, .shx, .prj, .sbn,
    ''' .sbx, .shp.xml, .qmd, .cpg and .qix). Each one takes the target's directory and base name.
    ''' </summary>
    Public Shared Function MoveShapeFile(ByVal SourcePath As String, ByVal TargetPath As String) As Boolean

        Try
            ' A blank source or target counts as nothing to do and returns True.
            If SourcePath.Trim = "" Then Return True
            If TargetPath.Trim = "" Then Return True

            ' Only the directory and base name of each path are used, so "C:\a\x.shp" to
            ' "D:\b\y.shp" moves "C:\a\x.dbf" to "D:\b\y.dbf", and the same for each companion
            ' file. Files that are missing are skipped.
            If File.Exists(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".shp") Then
                File.Move(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".shp",
                          Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".shp")
            End If

            If File.Exists(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".dbf") Then
                File.Move(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".dbf",
                          Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".dbf")
            End If

            If File.Exists(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".shx") Then
                File.Move(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".shx",
                          Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".shx")
            End If

            If File.Exists(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".prj") Then
                File.Move(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".prj",
                          Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".prj")
            End If

            If File.Exists(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".sbn") Then
                File.Move(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".sbn",
                          Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".sbn")
            End If

            If File.Exists(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".sbx") Then
                File.Move(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".sbx",
                          Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".sbx")
            End If

            ' The base name comes without its extension, so this targets "x.shp.xml" next to
            ' "x.shp".
            If File.Exists(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".shp.xml") Then
                File.Move(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".shp.xml",
                          Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".shp.xml")
            End If

            If File.Exists(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".qmd") Then
                File.Move(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".qmd",
                          Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".qmd")
            End If

            If File.Exists(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".cpg") Then
                File.Move(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".cpg",
                          Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".cpg")
            End If

            If File.Exists(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".qix") Then
                File.Move(Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".qix",
                          Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".qix")
            End If

            ' True also covers the case where none of the files existed.
            Return True
        Catch ex As Exception
            ' File.Move throws when a target already exists. Moves done before the failure are not
            ' undone, so the set can end up split between the two folders.
            Return False
        End Try

    End Function

#End Region

End Class
End Namespace
