Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>Part 002: the option pages and dialogs, opened under Xvfb on a session (clsApplication).</summary>
Public Class Part002UiTests

    ' Job: the proxy page (ctlProxy) hands the edited proxy to the session, which keeps it for the next start.
    <Fact>
    Public Sub ProxyPage_StoresTheProxyForTheNextSession()
        Dim App As New clsApplication
        Using Page As New ctlProxy(App)
            Page.LoadData()
            Dim Setting = CType(Page.Controls.Find("ctlProxySetting", True).Single(), NORNERIO.Standard.Controls.ProxySettings)
            Setting.Adresse = "127.0.0.1"
            Setting.Port = 3128
            Page.Store()
        End Using

        Dim NextStart As New clsApplication
        NextStart.Proxy.LoadData()
        Assert.Equal("127.0.0.1", NextStart.Proxy.ProxyAdresse)
        Assert.Equal(3128, NextStart.Proxy.ProxyPort)
    End Sub

    ' Job: the multi-import reads a free-text count; "ca." gives an estimate, "mehr als" a minimum.
    <Fact>
    Public Sub MultiImport_FreeTextCount_GivesItsAccuracy()
        Dim B As New clsMultiImport_Beobachtung(New clsApplication)
        Assert.True(B.SetNewAnzahl("ca. 12"))
        Assert.Equal(12, B.AnzahlMin)
        Assert.Equal(CInt(clsEnums.eGenauigkeit_Anzahl.Schaetzung), B.ID_GenauigkeitAnzahl)
        Assert.True(B.SetNewAnzahl("mehr als 20"))
        Assert.Equal(20, B.AnzahlMin)
        Assert.Equal(CInt(clsEnums.eGenauigkeit_Anzahl.Minimum), B.ID_GenauigkeitAnzahl)
        Assert.False(B.SetNewAnzahl("ca. 1,5"))
    End Sub

End Class
