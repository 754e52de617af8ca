Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.MBCS_Cloud_Web

''' <summary>
''' Klasse zum Übermitteln von Log-Einträgen an den Cloud-Server.
''' </summary>
Public Class clsCloudLog

    ' Das Webservice MBCS_Cloud wird als private deklariert, die Funktionen werden als public deklariert um
    ' die Log-Meldung an den Cloud-Server senden zu können

    Private WithEvents _Cloud As New MBCS_Cloud


#Region "Zertifikat Validierung für SSL-Verbindung zum Webservice Cloud"
    Private Function ValidateCertificate(sender As Object, certificate As Security.Cryptography.X509Certificates.X509Certificate, chain As Security.Cryptography.X509Certificates.X509Chain, sslPolicyErrors As Net.Security.SslPolicyErrors) As Boolean
        ' Allgemeine Validierung ohne Thumprint und PublicKey
        Return clsGlobalFunctions.ValidateCertificate(sender, certificate, chain, sslPolicyErrors)
    End Function

    Public Sub New()
        ' ServicePointManager is process-wide, so this replaces any earlier callback and
        ' covers every HTTPS request in the AppDomain, not only this service; each new
        ' instance assigns it again.
        Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateCertificate
    End Sub
#End Region

    ''' <summary>
    ''' Passes straight through to the web service client, so a proxy set here applies to its
    ''' later calls.
    ''' </summary>
    Public Property Proxy As Net.IWebProxy
        Get
            Return _Cloud.Proxy
        End Get
        Set(value As Net.IWebProxy)
            _Cloud.Proxy = value
        End Set
    End Property

End Class
