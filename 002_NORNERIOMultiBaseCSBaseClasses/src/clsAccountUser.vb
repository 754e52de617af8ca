' Searches user accounts through a remote account service and returns a DataTable. It falls back
' to an empty table with a fixed column set when the search text is blank, no web connection is
' found, or the service returns Nothing. The constructor replaces the process-wide certificate
' validation callback with a shared validation function. A connection check runs before each
' search until one succeeds, and is skipped after that. The most recent table is held in a field
' and disposed on the next search or on Dispose.
Imports System.Net
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components


Public Class clsAccountUser

    Private Const cGUID_Application As String = "{6CAD6837-BD89-418D-B112-BB538C4EC962}"

    ''' <summary>
    ''' Created eagerly here; the Account property recreates it if the field is ever Nothing.
    ''' </summary>
    Private WithEvents _Account As New MBCS_User_Account.MBCS_User_Account
    Public Property Proxy As New clsProxyProperties

    ''' <summary>
    ''' Starts True and is changed through its backing field by SearchUser; it stays False after a
    ''' failed check until a later check succeeds.
    ''' </summary>
    Public ReadOnly Property HasWebConnection As Boolean = True

    Private Property IsCheckWebConnection As Boolean = True

    Private ReadOnly Property Account As MBCS_User_Account.MBCS_User_Account
        Get
            If _Account Is Nothing Then _Account = New MBCS_User_Account.MBCS_User_Account()
            ' Proxy and timeout are reapplied on every access, so a Proxy replaced after
            ' construction takes effect on the next service call.
            _Account.Proxy = Proxy.Proxy
            _Account.Timeout = 500000
            Return _Account
        End Get
    End Property

    Private Function ValidateCertificate(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return Standard.Components.clsGlobalFunctions.ValidateCertificate(sender, certificate, chain, sslPolicyErrors)
    End Function

    Public Sub New()
        ' ServicePointManager holds a single static callback, so this affects every HTTPS
        ' connection in the process and is reassigned by each new instance.
        System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateCertificate)
    End Sub

    Public Function SearchUser(ByVal SearchText As String) As DataTable

        ' The previous result is disposed first, so a table returned by an earlier call must not
        ' be used after calling SearchUser again.
        If _DataTable IsNot Nothing Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If

        If SearchText.Trim = "" Then
            SetEmptyTable()
            Return _DataTable
        End If

        ' A successful check clears _IsCheckWebConnection so later searches skip it; a failed
        ' check leaves it True, so the next search retries.
        If _IsCheckWebConnection Then
            If Not Standard.Components.clsGlobalFunctions.CheckWebConnection(Proxy, "https://www.google.de") Then
                _HasWebConnection = False
            Else
                _IsCheckWebConnection = False
                _HasWebConnection = True
            End If
        End If
        If Not HasWebConnection Then
            SetEmptyTable()
            Return _DataTable
        End If


        _DataTable = Account.SearchUser(cGUID_Application, SearchText)

        ' A Nothing from the service is replaced by the empty table, so callers never receive
        ' Nothing.
        If _DataTable Is Nothing Then
            SetEmptyTable()

        End If
        Return _DataTable

    End Function

    Public Sub Dispose()
        If _DataTable IsNot Nothing Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Builds the empty fallback table of eight string columns used by every early return in
    ''' SearchUser.
    ''' </summary>
    Private Sub SetEmptyTable()
        _DataTable = New DataTable
        With _DataTable.Columns
            .Add(New DataColumn("Anrede", System.Type.GetType("System.String")))
            .Add(New DataColumn("Vorname", System.Type.GetType("System.String")))
            .Add(New DataColumn("Nachname", System.Type.GetType("System.String")))
            .Add(New DataColumn("eMail", System.Type.GetType("System.String")))
            .Add(New DataColumn("PLZ", System.Type.GetType("System.String")))
            .Add(New DataColumn("Ort", System.Type.GetType("System.String")))
            .Add(New DataColumn("Institution", System.Type.GetType("System.String")))
            .Add(New DataColumn("GUID_Beobachter", System.Type.GetType("System.String")))
        End With
    End Sub

    Private _DataTable As DataTable

End Class
