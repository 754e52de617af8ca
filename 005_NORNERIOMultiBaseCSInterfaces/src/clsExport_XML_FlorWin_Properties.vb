''' <summary>
''' Unlike the other exports, IsUseHerausgabe defaults to False here. IsUseVerwendung defaults to
''' True and IsExportBehoerdenintern to False.
''' </summary>
Public Class clsExport_XML_FlorWin_Properties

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
    Public Property IsUseHerausgabe As Boolean = False

    ''' <summary>
    ''' IsExportBehoerdenintern
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsExportBehoerdenintern As Boolean = False

End Class
