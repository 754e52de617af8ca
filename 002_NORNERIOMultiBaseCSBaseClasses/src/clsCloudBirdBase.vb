''' <summary>
''' Wraps an MBCS_BirdBase instance for server calls. Each public call first copies the proxy from
''' Proxy and sets Timeout to 5000, then delegates. Failures are caught and kept in LastException
''' instead of being thrown, so callers check LastException after a call and clear it with
''' ResetLastException.
''' </summary>
Public Class clsCloudBirdBase
    Private WithEvents _MBCS_BirdBase As New MBCS_BirdBase.MBCS_BirdBase()
    Private _LastException As Exception = Nothing
    Public Property Proxy As New NORNERIO.Standard.BaseClasses.clsProxyProperties
    Public Sub ResetLastException()
        _LastException = Nothing
    End Sub
    Public ReadOnly Property LastException As Exception
        Get
            Return _LastException
        End Get
    End Property
    Public Function CountMeldungenOffen() As Integer
        Try
            _MBCS_BirdBase.Proxy = Proxy.Proxy
            _MBCS_BirdBase.Timeout = 5000
            Return _MBCS_BirdBase.CountMeldungen(eWorkStatus.Offen)
        Catch ex As Exception
            _LastException = ex
            ' For an Integer return, Nothing becomes 0, so a failed count looks like zero; only
            ' LastException tells them apart.
            Return Nothing
        End Try
    End Function
    Public Function MeldungFromServer(GUID_Meldung As String, Optional RingnummerText As String = "") As DataSet
        Try
            _MBCS_BirdBase.Proxy = Proxy.Proxy
            _MBCS_BirdBase.Timeout = 5000
            Return _MBCS_BirdBase.MeldungFromServerByGUID(GUID_Meldung, RingnummerText)
        Catch ex As Exception
            _LastException = ex
            Return Nothing
        End Try
    End Function

End Class
