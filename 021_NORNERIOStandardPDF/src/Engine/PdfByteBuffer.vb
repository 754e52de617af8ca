Option Explicit On
Imports System.IO


Namespace Engine
''' <summary>
'''   A simple, growing byte buffer for assembling the PDF syntax.
'''   Used as a helper for individual objects, so that their lengths can be determined before compression.
''' </summary>
Friend NotInheritable Class PdfByteBuffer

   Private _Data As Byte()
   Private _Length As Integer


   Public Sub New()
      _Data = New Byte(4095) {}
      _Length = 0
   End Sub

   ''' <summary>The length in bytes, that have been written so far.</summary>
   Public ReadOnly Property Length As Integer
      Get
         Return _Length
      End Get
   End Property



#Region "Write method"

   ''' <summary>Appends a single byte to the buffer.</summary>
   Public Sub AppendByte(Value As Integer)
      Ensure(1)
      _Data(_Length) = CByte(Value And &HFF)
      _Length += 1
   End Sub

   ''' <summary>Appends an array of bytes to the buffer.</summary>
   Public Sub AppendBytes(Values As Byte())
      If Values Is Nothing OrElse Values.Length = 0 Then Return
      Ensure(Values.Length)
      System.Array.Copy(Values, 0, _Data, _Length, Values.Length)
      _Length += Values.Length
   End Sub

   ''' <summary>Appends a text to the buffer. Each character is written as its low byte, since PDF syntax is plain ASCII.</summary>
   Public Sub Append(Text As String)
      If String.IsNullOrEmpty(Text) Then Return
      ' Room for the whole text is reserved first, because the loop writes by index beyond
      ' _Length.
      Ensure(Text.Length)
      For i As Integer = 0 To Text.Length - 1
         ' Only the low byte is kept, so a character above U+00FF loses its high byte; callers
         ' must pass ASCII.
         _Data(_Length + i) = CByte(AscW(Text(i)) And &HFF)
      Next
      _Length += Text.Length
   End Sub

   ''' <summary>Appends a text and a linefeed (0x0A) to the buffer. Each character is written as its low byte, since PDF syntax is plain ASCII.</summary>
   Public Sub AppendLine(Text As String)
      Append(Text)
      AppendByte(10)
   End Sub

   ''' <summary>Extracts the already written bytes as an array.</summary>
   Public Function ToArray() As Byte()
      ' A copy of exactly _Length bytes; spare capacity is left out and later appends do not
      ' change the result.
      Dim _Result As Byte() = New Byte(_Length - 1) {}
      System.Array.Copy(_Data, 0, _Result, 0, _Length)
      Return _Result
   End Function

   ''' <summary>Writes the contents of the buffer into the target stream</summary>
   Public Sub WriteTo(Stream As Stream)
      Stream.Write(_Data, 0, _Length)
   End Sub

#End Region


#Region "Privates"

   Private Sub Ensure(Additional As Integer)
      ' Grows by doubling until the request fits, e.g. capacity 4096, length 4000, adding 200
      ' bytes gives 8192.
      If _Length + Additional <= _Data.Length Then Return
      'If the buffer is too small, extend it by doubling the size...
      Dim _NeueGroesse As Integer = _Data.Length
      Do While _NeueGroesse < _Length + Additional
         _NeueGroesse *= 2
      Loop
      Array.Resize(_Data, _NeueGroesse)
   End Sub

#End Region

End Class
End Namespace
