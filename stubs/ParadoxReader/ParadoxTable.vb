' Stand-in for the ParadoxReader library, written from this repository's callers: reads the records of a Paradox .DB table file.
Imports System.IO
Imports System.Text

Namespace ParadoxReader

    Public Class ParadoxRecord
        Public ReadOnly Property DataValues As Object()

        Friend Sub New(values As Object())
            DataValues = values
        End Sub
    End Class

    ''' <summary>A Paradox table: header, field list and data blocks of FOLDER\NAME.DB.</summary>
    Public Class ParadoxTable
        Private ReadOnly _data As Byte()
        Private ReadOnly _recordSize As Integer
        Private ReadOnly _headerSize As Integer
        Private ReadOnly _blockSize As Integer
        Private ReadOnly _firstBlock As Integer
        Private ReadOnly _types As Byte()
        Private ReadOnly _sizes As Byte()
        Private ReadOnly _encoding As Encoding = Encoding.GetEncoding(1252)

        Public ReadOnly Property FieldNames As String()
        Public ReadOnly Property FieldCount As Integer
            Get
                Return FieldNames.Length
            End Get
        End Property

        Public Sub New(dbPath As String, tableName As String)
            _data = File.ReadAllBytes(Path.Combine(dbPath, tableName & ".db"))
            _recordSize = BitConverter.ToUInt16(_data, 0)
            _headerSize = BitConverter.ToUInt16(_data, 2)
            _blockSize = _data(5) * 1024
            _firstBlock = BitConverter.ToUInt16(_data, &HE)
            Dim numFields As Integer = BitConverter.ToInt16(_data, &H21)
            Dim fileVersion As Integer = _data(&H39)
            Dim pos As Integer = If(fileVersion >= 5, &H78, &H58)
            ReDim _types(numFields - 1)
            ReDim _sizes(numFields - 1)
            For i As Integer = 0 To numFields - 1
                _types(i) = _data(pos) : _sizes(i) = _data(pos + 1)
                pos += 2
            Next
            ' table name pointer and field name pointers, then the table name, then the zero-terminated field names
            pos += 4 + 4 * numFields
            pos += If(fileVersion >= &HC, 261, 79)
            Dim names As New List(Of String)
            For i As Integer = 0 To numFields - 1
                Dim e As Integer = Array.IndexOf(_data, CByte(0), pos)
                names.Add(_encoding.GetString(_data, pos, e - pos))
                pos = e + 1
            Next
            FieldNames = names.ToArray()
        End Sub

        ''' <summary>All records in block order; a condition is not evaluated by this stand-in, Nothing gives every record.</summary>
        Public Iterator Function Enumerate(condition As Object) As IEnumerable(Of ParadoxRecord)
            Dim block As Integer = _firstBlock
            Dim visited As New HashSet(Of Integer)
            While block > 0 AndAlso visited.Add(block)
                Dim start As Integer = _headerSize + (block - 1) * _blockSize
                If start + 6 > _data.Length Then Exit While
                Dim nextBlock As Integer = BitConverter.ToUInt16(_data, start)
                Dim lastOffset As Integer = BitConverter.ToInt16(_data, start + 4)
                If lastOffset >= 0 Then
                    Dim count As Integer = lastOffset \ _recordSize + 1
                    For r As Integer = 0 To count - 1
                        Yield New ParadoxRecord(ReadRecord(start + 6 + r * _recordSize))
                    Next
                End If
                block = nextBlock
            End While
        End Function

        Private Function ReadRecord(pos As Integer) As Object()
            Dim values(_types.Length - 1) As Object
            For i As Integer = 0 To _types.Length - 1
                values(i) = ReadField(pos, _types(i), _sizes(i))
                pos += _sizes(i)
            Next
            Return values
        End Function

        Private Function ReadField(pos As Integer, type As Byte, size As Integer) As Object
            Dim raw(size - 1) As Byte
            Array.Copy(_data, pos, raw, 0, size)
            Select Case type
                Case &H1 ' alpha
                    Dim e As Integer = Array.IndexOf(raw, CByte(0))
                    Return _encoding.GetString(raw, 0, If(e < 0, size, e))
                Case &H9 ' logical
                    If raw(0) = 0 Then Return DBNull.Value
                    Return (raw(0) And &H7F) <> 0
            End Select
            If raw.All(Function(b) b = 0) Then Return DBNull.Value
            Select Case type
                Case &H3 ' short
                    Dim v As Long = UnsignedBigEndian(raw) Xor &H8000L
                    Return CShort(If(v > Short.MaxValue, v - 65536L, v))
                Case &H2, &H4, &H16 ' date (days since 1.1.0001), long, autoinc
                    Dim lv As Long = UnsignedBigEndian(raw) Xor &H80000000L
                    Dim iv As Integer = CInt(If(lv > Integer.MaxValue, lv - 4294967296L, lv))
                    If type = &H2 Then Return New DateTime(1, 1, 1).AddDays(iv - 1)
                    Return iv
                Case &H5, &H6 ' currency, number
                    If (raw(0) And &H80) <> 0 Then
                        raw(0) = CByte(raw(0) And &H7F)
                    Else
                        For k As Integer = 0 To raw.Length - 1 : raw(k) = CByte(Not raw(k) And &HFF) : Next
                    End If
                    Array.Reverse(raw)
                    Return BitConverter.ToDouble(raw, 0)
                Case Else
                    ' In this stub, any field type not handled above, time and timestamp among
                    ' them, comes back as the dash-separated hex text of its raw bytes, whereas
                    ' the library converts those types into typed values.
                    Return BitConverter.ToString(raw)
            End Select
        End Function

        Private Shared Function UnsignedBigEndian(raw As Byte()) As Long
            Dim v As Long = 0
            For Each b As Byte In raw : v = (v << 8) Or b : Next
            Return v
        End Function
    End Class

End Namespace
