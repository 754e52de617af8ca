Imports NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportShape
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' Settings for the Beobachtungen shape export. ShapeFieldList starts as Nothing. Genauigkeit
''' defaults to Heimisch and FehlendeGenauigkeit to UseToleranzFromBeobachtung. IsUseVerwendung and
''' IsUseHerausgabe default to True, and IsExportBehoerdenintern and AddWorkerItems to False.
''' Geopackage_LayerName starts empty, so callers must supply a name or handle the empty case.
''' </summary>
Public Class clsExport_Shape_Beobachtungen_Properties

    ''' <summary>
    ''' ShapeFieldList
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShapeFieldList As BaseClasses.clsShapeFieldList = Nothing

    ''' <summary>
    ''' IsUseVerwendung
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsUseVerwendung As Boolean = True

    ''' <summary>
    ''' IsUseHerausgabe
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsUseHerausgabe As Boolean = True

    ''' <summary>
    ''' IsExportBehoerdenintern
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsExportBehoerdenintern As Boolean = False

    ''' <summary>
    ''' Genauigkeit
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Genauigkeit As eToleranz = eToleranz.Heimisch

    ''' <summary>
    ''' FehlendeGenauigkeit
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FehlendeGenauigkeit As eRasterFehlendeGenauigkeit = eRasterFehlendeGenauigkeit.UseToleranzFromBeobachtung

    ''' <summary>
    ''' Name des Layers im Geopackage
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Geopackage_LayerName As String = ""

    ''' <summary>
    ''' AddWorkerItems
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AddWorkerItems As Boolean = False

End Class
