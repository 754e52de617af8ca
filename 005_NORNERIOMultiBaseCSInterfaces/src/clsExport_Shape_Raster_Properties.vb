Imports NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportShape
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' Settings for the raster shape export. RasterType defaults to Germany_TK_25 and Genauigkeit to
''' Arten_Raster_50. The two are set independently, so nothing here keeps them matched. RasterModus
''' defaults to PointWithEmptyItems and FehlendeGenauigkeit to UseToleranzFromBeobachtung. IsUseVerwendung and
''' IsUseHerausgabe default to True, and IsExportBehoerdenintern to False.
''' </summary>
Public Class clsExport_Shape_Raster_Properties

    ''' <summary>
    ''' IsUseVerwendung
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsUseVerwendung As Boolean = True

    ''' <summary>
    ''' IsExportBehoerdenintern
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsExportBehoerdenintern As Boolean = False

    ''' <summary>
    ''' IsUseHerausgabe
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsUseHerausgabe As Boolean = True

    ''' <summary>
    ''' RasterType
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RasterType As NORNERIO.Standard.GIS.clsFunctions.eRasterType = NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_TK_25

    ''' <summary>
    ''' Genauigkeit
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Genauigkeit As eToleranz = eToleranz.Arten_Raster_50

    ''' <summary>
    ''' FehlendeGenauigkeit
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FehlendeGenauigkeit As eRasterFehlendeGenauigkeit = eRasterFehlendeGenauigkeit.UseToleranzFromBeobachtung

    ''' <summary>
    ''' RasterModus
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RasterModus As NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportShape.eRasterModus = eRasterModus.PointWithEmptyItems


End Class
