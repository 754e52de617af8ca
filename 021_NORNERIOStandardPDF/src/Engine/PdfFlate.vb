Option Explicit On
Imports System.IO
Imports System.IO.Compression


Namespace Engine
''' <summary>This class is responsible for compressing the streams.</summary>
Friend NotInheritable Class PdfFlate

   Private Sub New()
   End Sub

   ''' <summary>Compresses the bytes using zlib (Deflate) compression</summary>
   Public Shared Function Compress(Data As Byte()) As Byte()
      ' Null or empty input yields an empty array, with neither header nor checksum.
      If Data Is Nothing OrElse Data.Length = 0 Then Return {}
      Using _MemoryStream As New MemoryStream()
         'DeflateStream schreibt keinen zlib-Header, wie ihn die PDF-Spezifikation verlangt.
         'Daher der Header von Hand und DeflateStream:
         _MemoryStream.WriteByte(&H78)
         _MemoryStream.WriteByte(&H9C)   '   Default-Komprimierungsniveau
         ' The third argument leaves the MemoryStream open after the DeflateStream is disposed, so
         ' the checksum can still be appended.
         Using _Deflate As New DeflateStream(_MemoryStream, CompressionMode.Compress, True)
            _Deflate.Write(Data, 0, Data.Length)
         End Using    'Wichtig! Vor ToArray() erst flushen...
         ' The trailer is the Adler-32 of the uncompressed input, written big-endian after the
         ' deflate data.
         Dim _Checksum As UInt32 = Adler32(Data)
         _MemoryStream.WriteByte(CByte((_Checksum >> 24) And 255UI))
         _MemoryStream.WriteByte(CByte((_Checksum >> 16) And 255UI))
         _MemoryStream.WriteByte(CByte((_Checksum >> 8) And 255UI))
         _MemoryStream.WriteByte(CByte(_Checksum And 255UI))
         Return _MemoryStream.ToArray()
      End Using
   End Function

   ''' <summary>Calculates the adler32-checksum over the bytes.</summary>
   Private Shared Function Adler32(Data As Byte()) As UInt32
      Dim a As UInt32 = 1
      Dim b As UInt32 = 0
      '   Quelle: https://de.wikipedia.org/wiki/Adler-32
      For iByte As Integer = 0 To Data.Length - 1
         ' Reducing modulo 65521 after every byte keeps both sums below 65521, so neither can
         ' overflow UInt32.
         a = (a + Data(iByte)) Mod 65521UI
         b = (b + a) Mod 65521UI
      Next
      Return (b << 16) Or a
   End Function

End Class
End Namespace
