' Holds raster state (an XML file path, a DotSpatial feature set with PROJ4, name and GUID
' strings, a projection object and a clsData), and each constructor sets the path and then calls
' InitRasterXMLFile.
Partial Public Class clsRaster

    Private _Proj As New clsProjection


    Private _RasterXMLFile As String
    ''' <summary>
    ''' Starts as Nothing, while the three string fields below start empty.
    ''' </summary>
    Private _RasterFeatures As DotSpatial.Data.FeatureSet = Nothing

    Private _RasterFeaturesPROJ4 As String = ""
    Private _RasterFeaturesName As String = ""
    Private _RasterFeaturesGUID As String = ""

    Private _TK25Name As clsData = Nothing

    ''' <summary>
    ''' Konstruktor der Klasse
    ''' </summary>
    Sub New()
        ' The path is set before InitRasterXMLFile runs, so that call sees an empty path here.
        _RasterXMLFile = ""
        InitRasterXMLFile()
    End Sub

    Sub New(ByVal DataFilePath As String)
        ' Surrounding spaces are trimmed before InitRasterXMLFile sees the path, so " a.xml "
        ' becomes "a.xml".
        _RasterXMLFile = Trim(DataFilePath)

        InitRasterXMLFile()
    End Sub


End Class
