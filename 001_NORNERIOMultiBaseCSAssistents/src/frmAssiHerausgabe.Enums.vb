' Enumerations of the release wizard (root copy): the modes it offers (FFHMonitoring is the
' sixth, the only one IsExport_PDF allows) and the species filter modes of cboArtenModus.
Partial Public Class frmAssiHerausgabe
    Public Enum eModus_Herausgabe
        Unbekannt
        Artenliste_MTB
        Artenliste_Shape
        Punktgenau_MTB
        Punktgenau_Shape
        Punktgenau_Shape_Erweitert
        FFHMonitoring
    End Enum
    Public Enum eModus_Artenfilter
        KeinFilter
        Exclude
        Include
    End Enum
End Class
