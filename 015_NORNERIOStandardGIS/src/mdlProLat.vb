' Declares the entry points of the native prolat.dll library so the rest of the program can call
' them as ordinary module functions. The definition routines build a coordinate system from a
' datum, zone, units, a definition file or custom parameter strings, and each returns an Integer.
' ProLatTransform, the scale, ellipsoid, geodetic and geocentric routines take Integer handles,
' and ProLatClose takes one back. Array arguments carry the marshaling attributes that copy the
' library's writes back into the caller's arrays, and each array call passes an explicit count.
Imports System.Runtime.InteropServices
Module mdlProLat
''' <summary>
''' Declare statements that give no Ansi or Unicode keyword marshal strings as ANSI, and that
''' applies to every string argument in this module.
''' </summary>
Public Declare Function ProLatDefineLatLong Lib "prolat.dll" (ByVal sDatum As String) As Integer
Public Declare Function ProLatDefineUTM Lib "prolat.dll" (ByVal sDatum As String, ByVal iZone As Integer, ByVal iSouth As Integer, ByVal sUnits As String) As Integer
Public Declare Function ProLatDefineSPCS Lib "prolat.dll" (ByVal sDatum As String, ByVal iZone As Integer, ByVal sUnits As String) As Integer
Public Declare Function ProLatDefineGeocentric Lib "prolat.dll" (ByVal sEllipse As String, ByVal sUnits As String) As Integer
Public Declare Function ProLatDefineFromFile Lib "prolat.dll" (ByVal sDefFile As String, ByVal sCode As String, ByVal sUnits As String) As Integer
''' <summary>
''' ProLatCustomAdd and ProLatDefineCustom take an Integer handle rather than a description, so a
''' handle must already exist before either is called.
''' </summary>
Public Declare Function ProLatCustomAdd Lib "prolat.dll" (ByVal ProLatHandle As Integer, ByVal sParam As String) As Integer
Public Declare Function ProLatDefineCustom Lib "prolat.dll" (ByVal ProLatHandle As Integer) As Integer
''' <summary>
''' The library receives pointers, not array lengths, so iNCount alone sets how many points it
''' reads. X, Y and Z must each hold at least that many elements, and whatever the library writes is
''' copied back into those same arrays.
''' </summary>
Public Declare Function ProLatTransform Lib "prolat.dll" (ByVal iFrom As Integer, ByVal iTo As Integer, <[In](), Out()> ByVal X() As Double, <[In](), Out()> ByVal Y() As Double, <[In](), Out()> ByVal Z() As Double, ByVal iNCount As Integer) As Integer
Public Declare Sub ProLatClose Lib "prolat.dll" (ByVal Handle As Integer)
Public Declare Function ProLatScaleConvergence Lib "prolat.dll" (ByVal Handle As Integer, <[In](), Out()> ByVal X() As Double, <[In](), Out()> ByVal Y() As Double, <[In](), Out()> ByVal Scale() As Double, <[In](), Out()> ByVal Convergence() As Double, ByVal NCount As Integer) As Integer
''' <summary>
''' Seven parallel arrays share one NCount, so each must be at least NCount long. The second variant
''' below takes the ellipsoid as the two Doubles a and rf instead of a handle.
''' </summary>
Public Declare Function ProLatEllipsoidInverse Lib "prolat.dll" (ByVal Handle As Integer, <[In](), Out()> ByVal LatFrom() As Double, <[In](), Out()> ByVal LonFrom() As Double, <[In](), Out()> ByVal LatTo() As Double, <[In](), Out()> ByVal LonTo() As Double, <[In](), Out()> ByVal Geodesic() As Double, <[In](), Out()> ByVal AzForward() As Double, <[In](), Out()> ByVal AzBack() As Double, ByVal NCount As Integer) As Integer
Public Declare Function ProLatEllipsoidInverse2 Lib "prolat.dll" (ByVal a As Double, ByVal rf As Double, <[In](), Out()> ByVal LatFrom() As Double, <[In](), Out()> ByVal LonFrom() As Double, <[In](), Out()> ByVal LatTo() As Double, <[In](), Out()> ByVal LonTo() As Double, <[In](), Out()> ByVal Geodesic() As Double, <[In](), Out()> ByVal AzForward() As Double, <[In](), Out()> ByVal dfAzBack() As Double, ByVal iNCount As Integer) As Integer
''' <summary>
''' The three value arrays are marked Out only, so their incoming contents are not marshaled in.
''' NFound is ByRef so the library can return a number through it, and sErrMsg travels with MsgSize.
''' </summary>
Public Declare Function ProLatGetDMS Lib "prolat.dll" (ByVal sData As String, <Out()> ByVal v1() As Double, <Out()> ByVal v2() As Double, <Out()> ByVal v3() As Double, ByVal NSpace As Integer, ByRef NFound As Integer, ByVal sErrMsg As String, ByVal MsgSize As Integer, ByVal Order As Integer) As Integer
Public Declare Function ProLatGetDMSSingle Lib "prolat.dll" (ByVal sData As String, <[In](), Out()> ByVal v1() As Double, <[In](), Out()> ByRef Heading As Integer, ByVal NSpace As Integer, <[In](), Out()> ByRef NFound As Integer, ByVal sErrMsg As String, ByVal MsgSize As Integer) As Integer
Public Declare Function ProLatGetLat Lib "prolat.dll" (ByVal sData As String, <[In](), Out()> ByRef Lat As Double) As Integer
Public Declare Function ProLatGetLon Lib "prolat.dll" (ByVal sData As String, <[In](), Out()> ByRef Lon As Double) As Integer
Public Declare Function ProLatDMSFormat Lib "prolat.dll" (ByVal sFormat As String, <[In](), Out()> ByVal Lon() As Double, <[In](), Out()> ByVal Lat() As Double, ByVal NCount As Integer, ByVal sOut As String, ByVal OutSpace As Integer) As Integer
Public Declare Function ProLatDMSFormatParse Lib "prolat.dll" (ByVal sFormat As String, <[In](), Out()> ByVal FormatArray() As Integer) As Integer
Public Declare Function ProLatDMSFormat1 Lib "prolat.dll" (<[In](), Out()> ByVal FormatArray() As Integer, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal sOut As String, ByVal iOutSpace As Integer) As Integer
''' <summary>
''' Takes no arguments. Its result can be passed to ProLatStrErr together with a message string and
''' a maximum character count.
''' </summary>
Public Declare Function ProLatGetErrNo Lib "prolat.dll" () As Integer
Public Declare Sub ProLatStrErr Lib "prolat.dll" (ByVal iErrNo As Integer, ByVal sMsg As String, ByVal iMaxChars As Integer)
Public Declare Sub ProLatSetFilePath Lib "prolat.dll" (ByVal sPath As String)
''' <summary>
''' Each conversion passes its output string beside an Integer length rather than returning the
''' text.
''' </summary>
Public Declare Function ProLatConvertPRJToStr Lib "prolat.dll" (ByVal sPRJ As String, ByVal sOutCust As String, ByVal iOutLen As Integer) As Integer
Public Declare Function ProLatConvertStrToESRI Lib "prolat.dll" (ByVal sCustStr As String, ByVal sESRI As String, ByVal iOutLen As Integer) As Integer
Public Declare Function ProLatConvertStrToWKT Lib "prolat.dll" (ByVal sCustStr As String, ByVal sWKT As String, ByVal iOutLen As Integer) As Integer
Public Declare Function ProLatConvertHandleToStr Lib "prolat.dll" (ByVal Handle As Integer, ByVal sCustStr As String, ByVal iOutLen As Integer) As Integer
''' <summary>
''' Both directions reuse X, Y and Z for input and output, so the caller's coordinates are replaced
''' by what the library writes.
''' </summary>
Public Declare Function ProLatGeodeticToGeocentric Lib "prolat.dll" (ByVal Handle As Integer, <[In](), Out()> ByVal X() As Double, <[In](), Out()> ByVal Y() As Double, <[In](), Out()> ByVal Z() As Double, ByVal iNCount As Integer) As Integer
Public Declare Function ProLatGeocentricToGeodetic Lib "prolat.dll" (ByVal Handle As Integer, <[In](), Out()> ByVal X() As Double, <[In](), Out()> ByVal Y() As Double, <[In](), Out()> ByVal Z() As Double, ByVal iNCount As Integer) As Integer
End Module
