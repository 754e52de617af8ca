''' <summary>Members the master data page (003 ctlMasterData) uses on the WMS services.</summary>
Partial Public Class clsWMSService

    ''' <summary>The service's GetCapabilities document, fetched from BasisURL.</summary>
    Public ReadOnly Property Capabilities As String
        Get
            Dim Url As String = BasisURL.Trim
            Url &= If(Url.Contains("?"), "&", "?") & "SERVICE=WMS&REQUEST=GetCapabilities"
            Using Client As New System.Net.WebClient
                If AuthType = eAuthType.PasswordProtected Then Client.Credentials = New System.Net.NetworkCredential(UsernameIntern, PasswordIntern)
                Return Client.DownloadString(Url)
            End Using
        End Get
    End Property

End Class

Partial Public Class clsWMSServices

    Public Function GetWMSServiceByGUID(GUID_WMS As String) As clsWMSService
        Return _Services.Find(Function(s) s.GUID_WMS = If(GUID_WMS, ""))
    End Function

End Class
