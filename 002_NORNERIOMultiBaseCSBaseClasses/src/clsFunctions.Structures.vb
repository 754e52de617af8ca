''' <summary>
''' Structures that clsFunctions returns (GetCoords, GetAllParentsOrteListData,
''' GetFirstParentOrtWithOrtstyp); callers in 003, 005 and 009 name them as clsFunctions.udt...
''' </summary>
Partial Public Class clsFunctions

    ''' <summary>A coordinate pair as display text in the user's coordinate system (GetCoords).</summary>
    Public Structure udtCoords
        Public x As String
        Public y As String
    End Structure

    ''' <summary>A place by GUID and name, as listed along its parent chain.</summary>
    Public Structure udtOrtsdatenSimple
        Public GUID_Ort As String
        Public Ortsbezeichnung As String
    End Structure

    ''' <summary>A place by GUID with its WGS84 coordinates.</summary>
    Public Structure udtOrtsdatenCoordsSimple
        Public GUID_Ort As String
        Public xWGS84 As Double
        Public yWGS84 As Double
    End Structure

    ''' <summary>The place data that observations of a place carry as a copy (UpdateOrtsdaten).</summary>
    Public Structure udtOrtsdaten
        Public GUID_Ort As String
        Public Ortsbezeichnung As String
        Public MTB As Integer?
        Public MTBQ As Integer?
        Public Region As String
        Public Raster As String
        Public LAEACellCode As Integer?
        Public LAEA1CellCode As Integer?
        Public LAEARaster As String
        Public Biotop As String
        Public Hoehe As Integer?
        Public ID_Toleranz As Integer
        Public xWGS84 As Double?
        Public yWGS84 As Double?
    End Structure

    ''' <summary>One finding of the FFH checks (CheckFFHMerkmale / CheckFFHLRTMerkmale): place, year, criterion and message.</summary>
    Public Structure udtCheckFFHItems
        Public Ortsbezeichnung As String
        Public ID_Ort_FFH_BfN As String
        Public GUID_Ort As String
        Public Jahr As Integer
        Public ID_Art As Integer
        Public Art_Code As String
        Public ID_LRT As Integer
        Public LRT_Code As String
        Public Kriterium As String
        Public ErrorMessage As String
    End Structure

    ''' <summary>A region by GUID, name and type, as listed along its parent chain (GetAllParentsRegionenListData).</summary>
    Public Structure udtRegionsdatenSimple
        Public GUID_Region As String
        Public Region As String
        Public ID_Regiontyp As clsEnums.eRegionTyp
    End Structure

    ''' <summary>One row of tblGeometrieRegionMapping (GetRegionMappingDatenFromGUID_Ort).</summary>
    Public Structure udtRegionMappingDaten
        Public GUID_GeometrieRegionMapping As String
        Public GUID_Ort As String
        Public GUID_Region As String
        Public Datum_Start As Date?
    End Structure

End Class
