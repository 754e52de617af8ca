Partial Public Class clsFundpunkt

  ''' <summary>
  ''' The TK25 raster value as text at the depth the tolerance ID_Toleranz allows; "" when the tolerance
  ''' stores no raster or the point has no value.
  ''' </summary>
  Public Function TK25RasterText(ByVal ID_Toleranz As Integer) As String
    Dim n As Integer = RasterLength(ID_Toleranz)
    If n = 0 OrElse TK25Raster = 0 Then Return ""
    Dim v As Integer = TK25RasterValue(n)
    Return If(v > 0, CStr(v), "")
  End Function

  Public Function LAEA10RasterText(ByVal ID_Toleranz As Integer) As String
    Dim n As Integer = RasterLength(ID_Toleranz)
    If n = 0 OrElse LAEA10CellCode = 0 Then Return ""
    Dim v As Integer = LAEA10RasterValue(n)
    Return If(v > 0, CStr(v), "")
  End Function

  ''' <summary>
  ''' Raster depth of a tolerance as the import stores it: 9 and 8 none, 7 and 6 one digit, 5 two, 4 three,
  ''' 3 four, anything else five.
  ''' </summary>
  Private Shared Function RasterLength(ByVal ID_Toleranz As Integer) As Integer
    Select Case ID_Toleranz
      Case 9, 8 : Return 0
      Case 7, 6 : Return 1
      Case 5 : Return 2
      Case 4 : Return 3
      Case 3 : Return 4
      Case Else : Return 5
    End Select
  End Function
End Class
