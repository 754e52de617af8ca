Option Explicit On
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace Engine

''' <summary>
''' Base of every PDF object the writer puts into the file. An object with an ObjectNumber above 0
''' is written once as "n 0 obj" and referenced elsewhere through <see cref="Reference"/>.
''' </summary>
Friend MustInherit Class PdfObject

   Friend Property ObjectNumber As Integer = 0

   ''' <summary>An indirect reference ("n 0 R") to this object.</summary>
   Public ReadOnly Property Reference As PdfObject
      Get
         Return New PdfReference(Me)
      End Get
   End Property

   Friend MustOverride Sub WriteTo(Buffer As PdfByteBuffer)

End Class

Friend NotInheritable Class PdfReference
   Inherits PdfObject

   Private ReadOnly _Target As PdfObject

   Public Sub New(Target As PdfObject)
      _Target = Target
   End Sub

   Friend Overrides Sub WriteTo(Buffer As PdfByteBuffer)
      If _Target.ObjectNumber <= 0 Then Throw New InvalidOperationException("Das referenzierte PDF-Objekt wurde dem Writer nicht hinzugefuegt.")
      Buffer.Append(_Target.ObjectNumber.ToString(CultureInfo.InvariantCulture) & " 0 R")
   End Sub

End Class

''' <summary>Number formatting for PDF syntax: invariant culture, at most 4 decimals, no exponent.</summary>
Friend NotInheritable Class PdfNumber
   Inherits PdfObject

   Private ReadOnly _Value As Double

   Public Sub New(Value As Double)
      _Value = Value
   End Sub

   Public Shared Function Format(Value As Double) As String
      If Double.IsNaN(Value) OrElse Double.IsInfinity(Value) Then Return "0"
      Dim Text As String = Math.Round(Value, 4).ToString("0.####", CultureInfo.InvariantCulture)
      If Text = "-0" Then Return "0"
      Return Text
   End Function

   Friend Overrides Sub WriteTo(Buffer As PdfByteBuffer)
      Buffer.Append(Format(_Value))
   End Sub

End Class

Friend NotInheritable Class PdfName
   Inherits PdfObject

   Private ReadOnly _Name As String

   Public Sub New(Name As String)
      _Name = Name
   End Sub

   Public ReadOnly Property Name As String
      Get
         Return _Name
      End Get
   End Property

   Friend Overrides Sub WriteTo(Buffer As PdfByteBuffer)
      Buffer.Append("/")
      For Each Zeichen As Char In _Name
         Dim Code As Integer = AscW(Zeichen)
         ' Delimiters, blanks and bytes outside the printable range are written as #xx.
         If Code < 33 OrElse Code > 126 OrElse "()<>[]{}/%#".IndexOf(Zeichen) >= 0 Then
            Buffer.Append("#" & (Code And &HFF).ToString("X2", CultureInfo.InvariantCulture))
         Else
            Buffer.AppendByte(Code)
         End If
      Next
   End Sub

End Class

''' <summary>
''' A literal string. Text is written in WinAnsi (the encoding of every font this engine writes);
''' characters WinAnsi cannot hold are replaced by <see cref="WinAnsiEncoding.Darstellbar"/>.
''' </summary>
Friend NotInheritable Class PdfString
   Inherits PdfObject

   Private ReadOnly _Bytes As Byte()

   Public Sub New(Text As String)
      _Bytes = WinAnsiEncoding.GetBytes(Text)
   End Sub

   Public Sub New(Bytes As Byte())
      _Bytes = If(Bytes, New Byte() {})
   End Sub

   Friend Overrides Sub WriteTo(Buffer As PdfByteBuffer)
      Buffer.AppendByte(AscW("("c))
      For Each Wert As Byte In _Bytes
         Select Case Wert
            Case 40, 41, 92 ' ( ) \
               Buffer.AppendByte(92)
               Buffer.AppendByte(Wert)
            Case 10 : Buffer.Append("\n")
            Case 13 : Buffer.Append("\r")
            Case Else : Buffer.AppendByte(Wert)
         End Select
      Next
      Buffer.AppendByte(AscW(")"c))
   End Sub

End Class

Friend NotInheritable Class PdfArray
   Inherits PdfObject

   Private ReadOnly _Items As New List(Of PdfObject)

   Public Sub New()
   End Sub

   Public Sub New(ParamArray Values As Double())
      For Each Wert As Double In Values
         _Items.Add(New PdfNumber(Wert))
      Next
   End Sub

   Public Sub Add(Item As PdfObject)
      _Items.Add(Item)
   End Sub

   Public ReadOnly Property Count As Integer
      Get
         Return _Items.Count
      End Get
   End Property

   Friend Overrides Sub WriteTo(Buffer As PdfByteBuffer)
      Buffer.Append("[")
      For Index As Integer = 0 To _Items.Count - 1
         If Index > 0 Then Buffer.Append(" ")
         WriteValue(Buffer, _Items(Index))
      Next
      Buffer.Append("]")
   End Sub

   ''' <summary>Objects with a number are written as a reference, all others inline.</summary>
   Friend Shared Sub WriteValue(Buffer As PdfByteBuffer, Item As PdfObject)
      If Item.ObjectNumber > 0 Then
         Item.Reference.WriteTo(Buffer)
      Else
         Item.WriteTo(Buffer)
      End If
   End Sub

End Class

Friend Class PdfDictionary
   Inherits PdfObject

   Private ReadOnly _Keys As New List(Of String)
   Private ReadOnly _Values As New Dictionary(Of String, PdfObject)(StringComparer.Ordinal)

   Public Sub Put(Key As String, Value As PdfObject)
      If Value Is Nothing Then
         Remove(Key)
         Return
      End If
      If Not _Values.ContainsKey(Key) Then _Keys.Add(Key)
      _Values(Key) = Value
   End Sub

   Public Sub PutName(Key As String, Name As String)
      Put(Key, New PdfName(Name))
   End Sub

   Public Sub PutInt(Key As String, Value As Integer)
      Put(Key, New PdfNumber(Value))
   End Sub

   Public Sub Remove(Key As String)
      If _Values.Remove(Key) Then _Keys.Remove(Key)
   End Sub

   Public Function ContainsKey(Key As String) As Boolean
      Return _Values.ContainsKey(Key)
   End Function

   Public Function GetValue(Key As String) As PdfObject
      Dim Wert As PdfObject = Nothing
      _Values.TryGetValue(Key, Wert)
      Return Wert
   End Function

   Friend Overrides Sub WriteTo(Buffer As PdfByteBuffer)
      Buffer.Append("<<")
      For Each Key As String In _Keys
         Dim Name As New PdfName(Key)
         Name.WriteTo(Buffer)
         Buffer.Append(" ")
         PdfArray.WriteValue(Buffer, _Values(Key))
      Next
      Buffer.Append(">>")
   End Sub

End Class

''' <summary>
''' A stream object. Unfiltered data is compressed with Flate when the writer asks for it; data
''' that already carries a filter (DCTDecode) is written as it is.
''' </summary>
Friend NotInheritable Class PdfStream
   Inherits PdfDictionary

   Private ReadOnly _Data As Byte()

   Public Sub New(Data As Byte())
      _Data = If(Data, New Byte() {})
   End Sub

   Friend Property Compress As Boolean = False

   Friend Overrides Sub WriteTo(Buffer As PdfByteBuffer)
      Dim Daten As Byte() = _Data
      ' The filter entry is set only while writing, so a second save compresses the raw data again.
      Dim Gepackt As Boolean = Compress AndAlso Not ContainsKey("Filter") AndAlso Daten.Length > 0
      If Gepackt Then
         Daten = PdfFlate.Compress(Daten)
         PutName("Filter", "FlateDecode")
      End If
      PutInt("Length", Daten.Length)
      MyBase.WriteTo(Buffer)
      If Gepackt Then Remove("Filter")
      Buffer.Append(vbLf & "stream" & vbLf)
      Buffer.AppendBytes(Daten)
      Buffer.Append(vbLf & "endstream")
   End Sub

End Class

End Namespace
