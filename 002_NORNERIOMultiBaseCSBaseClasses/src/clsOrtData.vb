''' <summary>
''' One tblGeometrie row as clsOrtDatas fills it; the strings default to empty, while the numeric
''' and coordinate fields are nullable and start as Nothing.
''' </summary>
Public Class clsOrtData
    Public Property GUID_Ort As String = ""
    Public Property Ortsbezeichnung As String = ""
    Public Property xWGS84 As Double? = Nothing
    Public Property yWGS84 As Double? = Nothing
    Public Property MTB As Integer? = Nothing
    Public Property MTBQ As Integer? = Nothing
    Public Property ID_Toleranz As Integer? = Nothing
    Public Property Raster As String = ""
    Public Property Region As String = ""
    Public Property Biotop As String = ""
    Public Property Hoehe As Integer? = Nothing
End Class
