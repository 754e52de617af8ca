' Bundles the options for importing observation records from a file into one mutable settings
' object: mappings of source fields and values, the source data as either a DataTable or a
' sequence of DotSpatial features, and the names of the source columns that hold place, coordinate
' and grid data.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsImport_File_Beobachtungen_Properties
    ''' <summary>
    ''' Both mapping dictionaries are created with each instance, so callers can add entries without
    ''' first assigning a dictionary.
    ''' </summary>
    Public Property FieldMapping As New Dictionary(Of String, clsImportTargetField)
    Public Property ValueMapping As New Dictionary(Of String, String)
    Public Property Import_DataTable As DataTable = Nothing
    Public Property Import_Features As IEnumerable(Of DotSpatial.Data.IFeature) = Nothing ' the DevEx wizard hands its List(Of Vektorobjekt), the root one an IFeatureList
    ''' <summary>
    ''' Every column name defaults to an empty string rather than Nothing.
    ''' </summary>
    Public Property FieldName_Biotop As String = ""
    Public Property FieldName_GUID_Ort As String = ""
    Public Property FieldName_Hoehe As String = ""
    Public Property FieldName_Ortsbezeichnung As String = ""
    Public Property FieldName_OrtsbezeichnungZusatz As String = ""
    Public Property FieldName_Region As String = ""
    Public Property FieldName_X As String = ""
    Public Property FieldName_Y As String = ""
    Public Property FieldName_EPSG As String = ""
    Public Property FieldName_MTB As String = ""
    Public Property FieldName_MTBQ As String = ""
    Public Property FieldName_Raster As String = ""
    Public Property FieldName_Toleranz As String = ""
    Public Property Standard_EPSG As Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
    Public Property Standard_ID_Toleranz As Integer = 0
    Public Property TableName As String = ""
    Public Property CreateOrtszuordnung As clsEnums.eCreateOrtszuordnung = clsEnums.eCreateOrtszuordnung.Point
    Public Property EscapeOptimizeBeobachterNames As Boolean = False
    Public Property ImportItemsWithoutCoords As Boolean = False
End Class
