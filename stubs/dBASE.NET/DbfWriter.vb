' Stand-in for the dBASE.NET library, written from this repository's callers: writes a dBASE III table file.
Imports System.IO
Imports System.Text

Namespace dBASE.NET

    Public Enum DbfVersion As Byte
        Unknown = 0
        DBase3 = 3
    End Enum

    ''' <summary>
    ''' This stub's enum has no Memo member and Write produces no .dbt file, unlike the dBASE.NET
    ''' library, which handles memo fields through that companion file.
    ''' </summary>
    Public Enum DbfFieldType As Byte
        Character = AscW("C"c)
        [Date] = AscW("D"c)
        Float = AscW("F"c)
        Logical = AscW("L"c)
        Numeric = AscW("N"c)
        [Integer] = AscW("I"c)
        [Double] = AscW("O"c)
        Currency = AscW("Y"c)
        DateTime = AscW("T"c)
    End Enum

    Public Class DbfField
        Public Property Name As String
        Public Property Type As DbfFieldType
        Public Property Length As Byte
        Public Property Precision As Byte

        Public Sub New(name As String, type As DbfFieldType, length As Byte, precision As Byte)
            Me.Name = name
            Me.Type = type
            Me.Length = length
            Me.Precision = precision
        End Sub
    End Class

    Public Class DbfRecord
        Public ReadOnly Property Data As List(Of Object)

        Friend Sub New(fieldCount As Integer)
            Data = New List(Of Object)(Enumerable.Repeat(Of Object)(Nothing, fieldCount))
        End Sub
    End Class

    Partial Public Class Dbf
        Private ReadOnly _encoding As Encoding

        Public ReadOnly Property Fields As New List(Of DbfField)
        Public ReadOnly Property Records As New List(Of DbfRecord)

        Public Sub New()
            Me.New(Encoding.ASCII)
        End Sub

        Public Sub New(encoding As Encoding)
            _encoding = encoding
        End Sub

        Public Function CreateRecord() As DbfRecord
            Return New DbfRecord(Fields.Count)
        End Function

        ''' <summary>Writes header, field descriptors and records as a dBASE III file (version byte 3 when Unknown is given).</summary>
        Public Sub Write(path As String, version As DbfVersion)
            Dim recordLength As Integer = 1 + Fields.Sum(Function(f) CInt(f.Length))
            Dim headerLength As Integer = 32 + 32 * Fields.Count + 1
            Using fs As New FileStream(path, FileMode.Create, FileAccess.Write), bw As New BinaryWriter(fs)
                Dim now As DateTime = DateTime.Now
                bw.Write(CByte(If(version = DbfVersion.Unknown, DbfVersion.DBase3, version)))
                bw.Write(CByte(now.Year - 1900)) : bw.Write(CByte(now.Month)) : bw.Write(CByte(now.Day))
                bw.Write(CInt(Records.Count))
                bw.Write(CShort(headerLength))
                bw.Write(CShort(recordLength))
                bw.Write(New Byte(19) {})
                For Each f As DbfField In Fields
                    Dim nameBytes(10) As Byte
                    Dim raw As Byte() = Encoding.ASCII.GetBytes(f.Name)
                    Array.Copy(raw, nameBytes, Math.Min(10, raw.Length))
                    bw.Write(nameBytes)
                    bw.Write(CByte(f.Type))
                    bw.Write(New Byte(3) {})
                    bw.Write(f.Length)
                    bw.Write(f.Precision)
                    bw.Write(New Byte(13) {})
                Next
                bw.Write(CByte(&HD))
                For Each r As DbfRecord In Records
                    bw.Write(CByte(AscW(" "c)))
                    For i As Integer = 0 To Fields.Count - 1
                        bw.Write(FormatValue(Fields(i), If(i < r.Data.Count, r.Data(i), Nothing)))
                    Next
                Next
                bw.Write(CByte(&H1A))
            End Using
        End Sub

        Private Function FormatValue(f As DbfField, value As Object) As Byte()
            Dim text As String = ""
            Dim alignRight As Boolean = False
            If value IsNot Nothing AndAlso Not TypeOf value Is DBNull Then
                Select Case f.Type
                    Case DbfFieldType.Date
                        text = Convert.ToDateTime(value).ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
                    Case DbfFieldType.Logical
                        text = If(Convert.ToBoolean(value), "T", "F")
                    Case DbfFieldType.Numeric, DbfFieldType.Float
                        text = Convert.ToDouble(value).ToString("F" & f.Precision, Globalization.CultureInfo.InvariantCulture)
                        alignRight = True
                    Case Else
                        text = Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
                End Select
            ElseIf f.Type = DbfFieldType.Logical Then
                text = "?"
            End If
            Dim bytes(f.Length - 1) As Byte
            For i As Integer = 0 To bytes.Length - 1 : bytes(i) = CByte(AscW(" "c)) : Next
            Dim data As Byte() = _encoding.GetBytes(text)
            Dim n As Integer = Math.Min(data.Length, bytes.Length)
            Array.Copy(data, 0, bytes, If(alignRight, bytes.Length - n, 0), n)
            Return bytes
        End Function
    End Class

End Namespace
