''' <summary>
''' Settings for the Beobachtungen XML export. ShapeFieldList starts as Nothing and Export_Type as
''' Beobachtungen. IsUseHerausgabe and IsUseVerwendung default to True and IsExportBehoerdenintern
''' to False, matching the shape and database exports.
''' </summary>
Public Class clsExport_XML_Beobachtungen_Properties

    ''' <summary>
    ''' ShapeFieldList
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShapeFieldList As BaseClasses.clsShapeFieldList = Nothing

    ''' <summary>
    ''' Export_XML_Beobachtungen_Type
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Export_Type As BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type = BaseClasses.clsEnums.eExport_XML_Beobachtungen_Type.Beobachtungen

    ''' <summary>
    ''' IsUseHerausgabe
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsUseHerausgabe As Boolean = True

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

End Class
