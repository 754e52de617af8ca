' Asks Windows through SystemParametersInfo whether a screen reader is running, and answers False
' whenever the call fails or throws.
Partial Public Class clsGlobalFunctions

    Private Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoW" (uiAction As Integer, uiParam As Integer, ByRef pvParam As Integer, fWinIni As Integer) As Boolean

    ''' <summary>True while Windows reports a running screen reader (SPI_GETSCREENREADER).</summary>
    Public Shared Function IstSprachausgabeAktiv() As Boolean
        Dim Aktiv As Integer = 0
        Try
            ' The call fills Aktiv by reference; when the call fails, Aktiv is never read.
            If Not SystemParametersInfo(&H46, 0, Aktiv, 0) Then Return False
        Catch ex As Exception
            Return False
        End Try
        Return Aktiv <> 0
    End Function

End Class
