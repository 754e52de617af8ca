''' <summary>
''' Settings for the MBFiles export. ExportType defaults to Beobachtungen, and UseTimeLine and
''' UseJournal default to True. eExportType starts at 1, so an Integer of 0 matches no member.
''' </summary>
Public Class clsExport_MBFiles_Properties

    ''' <summary>
    ''' Export_Type
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ExportType As eExportType = eExportType.Beobachtungen

    ''' <summary>
    ''' UseTimeLine
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UseTimeLine As Boolean = True

    ''' <summary>
    ''' UseJournal
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UseJournal As Boolean = True

    ''' <summary>
    ''' Export_Type
    ''' </summary>
    ''' <remarks></remarks>
    Enum eExportType As Integer

        ''' <summary>
        ''' Beobachtungen
        ''' </summary>
        ''' <remarks></remarks>
        Beobachtungen = 1

        ''' <summary>
        ''' Orte
        ''' </summary>
        ''' <remarks></remarks>
        OrteUndGebiete = 2

    End Enum


End Class
