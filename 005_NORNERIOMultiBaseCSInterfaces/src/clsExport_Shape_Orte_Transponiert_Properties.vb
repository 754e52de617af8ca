''' <summary>
''' JahrVon and JahrBis both default to 0, and nothing here keeps JahrVon at or below JahrBis.
''' ShapeFieldList starts as Nothing.
''' </summary>
Public Class clsExport_Shape_Orte_Transponiert_Properties

    ''' <summary>
    ''' JahrVon
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property JahrVon As Integer = 0

    ''' <summary>
    ''' JahrBis
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property JahrBis As Integer = 0

    ''' <summary>
    ''' ShapeFieldList
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShapeFieldList As BaseClasses.clsShapeFieldList = Nothing

End Class
