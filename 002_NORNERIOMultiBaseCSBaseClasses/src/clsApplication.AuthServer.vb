Partial Public Class clsApplication

    ''' <summary>True while a user name and a login of the MultiBaseCS user account are stored and the access token has not run out.</summary>
    Public ReadOnly Property AuthServer_IstAngemeldet As Boolean
        Get
            If AuthServer_UserName = "" OrElse AuthServer_RefreshToken = "" Then Return False
            Return AuthServer_AccessTokenExpires = 0 OrElse AuthServer_AccessTokenExpires > Now.Ticks
        End Get
    End Property

    ''' <summary>
    ''' Signs out of the MultiBaseCS user account: the stored login is removed, with MitLizenzdaten also the
    ''' licence data of this computer. False when the licence data could not be removed completely.
    ''' </summary>
    Public Function AuthServer_Abmelden(MitLizenzdaten As Boolean) As Boolean
        AuthServer_AccessToken = ""
        AuthServer_RefreshToken = ""
        AuthServer_UserName = ""
        AuthServer_AccessTokenExpires = 0
        If Not MitLizenzdaten Then Return True
        Return License_Account.LoescheLizenzdaten()
    End Function

End Class
