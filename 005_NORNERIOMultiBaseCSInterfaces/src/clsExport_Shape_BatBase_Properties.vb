''' <summary>
''' Settings for the BatBase shape export. Zentralpunkt_X and Zentralpunkt_Y default to 0.0, and
''' WinterStart and WinterEnde to Nothing. ExportModus and both Zeitraum properties get their enum's
''' zero value.
''' </summary>
Public Class clsExport_Shape_BatBase_Properties

    ''' <summary>
    ''' The value is stored as a Boolean but exposed as a Double, so it reads back only as -1.0 or
    ''' 0.0.
    ''' </summary>
    Private _UseAllDataFromRingnummer As Boolean = True

    ''' <summary>
    ''' UseAllDataFromRingnummer
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UseAllDataFromRingnummer As Double
        Get
            ' CDbl(True) is -1 in VB, so True reads as -1.0, never 1.0.
            Return CDbl(_UseAllDataFromRingnummer)
        End Get
        Set(value As Double)
            ' CBool makes any nonzero value True, so 1.0, -1.0 and 0.5 all store True and only 0.0
            ' stores False.
            _UseAllDataFromRingnummer = CBool(value)
        End Set
    End Property

    ''' <summary>
    ''' Zentralpunkt_X
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Zentralpunkt_X As Double = 0.0

    ''' <summary>
    ''' Zentralpunkt_Y
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Zentralpunkt_Y As Double = 0.0

    ''' <summary>
    ''' ExportModus
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ExportModus As NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase

    ''' <summary>
    ''' Zeitraum_Beringung
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Zeitraum_Beringung As BaseClasses.clsEnums.eBatBaseZeitraum

    ''' <summary>
    ''' Zeitraum_Wiederfund
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Zeitraum_Wiederfund As BaseClasses.clsEnums.eBatBaseZeitraum

    ''' <summary>
    ''' UseArtensteckbrief
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UseArtensteckbrief As Boolean = True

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
    ''' IDOrtstyp, was aggregiert werden soll
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ID_OrtstypAggregiert As Integer = 0

End Class
