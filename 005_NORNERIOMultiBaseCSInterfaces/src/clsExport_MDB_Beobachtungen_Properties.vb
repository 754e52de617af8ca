''' <summary>
''' Settings for the Beobachtungen database export. ShapeFieldList starts as Nothing and needs a
''' check before use. IsUseVerwendung and IsUseHerausgabe default to True, and IsAppendDatabase and
''' IsExportBehoerdenintern default to False.
''' </summary>
Public Class clsExport_MDB_Beobachtungen_Properties

    ''' <summary>
    ''' ShapeFieldList
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShapeFieldList As BaseClasses.clsShapeFieldList = Nothing

    ''' <summary>
    ''' IsAppendDatabase
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsAppendDatabase As Boolean = False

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

End Class
