''' <summary>
''' Settings for the Orte shape export. ShapeFieldList starts as Nothing, Geopackage_LayerName as an
''' empty string, and IsUseVerwendung as True.
''' </summary>
Public Class clsExport_Shape_Orte_Properties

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
    ''' Name des Layers im Geopackage
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Geopackage_LayerName As String = ""

End Class
