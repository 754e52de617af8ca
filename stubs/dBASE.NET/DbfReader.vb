' Stand-in for the dBASE.NET library, written from this repository's callers: reads a dBASE table file.
Imports System.IO
Imports System.Globalization

Namespace dBASE.NET

    Partial Public Class Dbf

        ''' <summary>Reads the field descriptors and the records not marked deleted.</summary>
        Public Sub Read(path As String)
            Fields.Clear()
            Records.Clear()
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read), br As New BinaryReader(fs)
                br.ReadByte() : br.ReadBytes(3)
                Dim count As Integer = br.ReadInt32()
                Dim headerLength As Integer = br.ReadInt16()
                Dim recordLength As Integer = br.ReadInt16()
                br.ReadBytes(20)
                Do While fs.Position < headerLength - 1
                    Dim first As Byte = br.ReadByte()
                    If first = &HD Then Exit Do
                    Dim rest As Byte() = br.ReadBytes(31)
                    Dim nameBytes As Byte() = {first}.Concat(rest.Take(10)).ToArray
                    Dim name As String = _encoding.GetString(nameBytes).Split(ChrW(0))(0).Trim
                    Fields.Add(New DbfField(name, CType(rest(10), DbfFieldType), rest(15), rest(16)))
                Loop
                fs.Position = headerLength
                For r As Integer = 0 To count - 1
                    Dim raw As Byte() = br.ReadBytes(recordLength)
                    If raw.Length < recordLength Then Exit For
                    If raw(0) = AscW("*"c) Then Continue For
                    Dim rec = CreateRecord()
                    Dim pos As Integer = 1
                    For i As Integer = 0 To Fields.Count - 1
                        rec.Data(i) = ParseValue(Fields(i), raw, pos)
                        pos += Fields(i).Length
                    Next
                    Records.Add(rec)
                Next
            End Using
        End Sub

        Private Function ParseValue(f As DbfField, raw As Byte(), pos As Integer) As Object
            Dim text As String = _encoding.GetString(raw, pos, f.Length).Trim(" "c, ChrW(0))
            Dim d As Double
            Select Case f.Type
                Case DbfFieldType.Numeric, DbfFieldType.Float
                    If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
                    Return Nothing
                Case DbfFieldType.Integer
                    Return BitConverter.ToInt32(raw, pos)
                Case DbfFieldType.Double
                    Return BitConverter.ToDouble(raw, pos)
                Case DbfFieldType.Currency
                    Return CDec(BitConverter.ToInt64(raw, pos)) / 10000D
                Case DbfFieldType.Logical
                    If text = "" OrElse text = "?" Then Return Nothing
                    Return "TtYy".Contains(text(0))
                Case DbfFieldType.Date
                    Dim dt As Date
                    If Date.TryParseExact(text, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return dt
                    Return Nothing
                Case DbfFieldType.DateTime
                    Dim day As Integer = BitConverter.ToInt32(raw, pos)
                    If day = 0 Then Return Nothing
                    Return New Date(1, 1, 1).AddDays(day - 1721426).AddMilliseconds(BitConverter.ToInt32(raw, pos + 4))
                ' A memo field ('M') lands here in this stub and comes back as the text stored in
                ' the .dbf record itself; the dBASE.NET library reads memo text from the table's
                ' companion .dbt file instead.
                Case Else
                    Return If(text = "", Nothing, text)
            End Select
        End Function
    End Class

End Namespace
