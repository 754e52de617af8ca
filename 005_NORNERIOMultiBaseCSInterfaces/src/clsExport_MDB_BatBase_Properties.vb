''' <summary>
''' Settings for the BatBase database export. WinterStart and WinterEnde default to Nothing, so
''' callers must handle an unset range. UseAllDataFromRingnummer and UseArtensteckbrief default to
''' True.
''' </summary>
Public Class clsExport_MDB_BatBase_Properties

    ''' <summary>
    ''' UseAllDataFromRingnummer
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UseAllDataFromRingnummer As Boolean = True

    ''' <summary>
    ''' WinterEnde
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WinterEnde As Date? = Nothing

    ''' <summary>
    ''' WinterStart
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WinterStart As Date? = Nothing

    ''' <summary>
    ''' UseArtensteckbrief
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UseArtensteckbrief As Boolean = True

End Class
