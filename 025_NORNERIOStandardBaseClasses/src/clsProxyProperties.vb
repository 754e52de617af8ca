''' <summary>
''' This Class holds all Proxy-Properties
''' </summary>
<Serializable()> _
Public Class clsProxyProperties
    ''' <summary>
    ''' Gets/Sets the Url of the Proxy
    ''' </summary>
    ''' <value>Url-String</value>
    ''' <returns>Url-String</returns>
    Public Property URL() As String

    ''' <summary>
    ''' Gets/Sets the Port of the Proxy
    ''' </summary>
    ''' <value>Port as Integer</value>
    ''' <returns>Port as Integer</returns>
    Public Property Port() As Integer

    ''' <summary>
    ''' Gets/Sets the Username of the Proxy
    ''' </summary>
    ''' <value>Username as String</value>
    ''' <returns>Username as String</returns>
    Public Property UserName() As String

    ''' <summary>
    ''' Gets/Sets the Password of the Proxy
    ''' </summary>
    ''' <value>Password as String</value>
    ''' <returns>Password as String</returns>
    Public Property Password() As String

    ''' <summary>
    ''' Gets/Sets the Type if the Proxy
    ''' </summary>
    ''' <value>Type as ProxyType</value>
    ''' <returns>Type as ProxyType</returns>
    Public Property ProxyType() As Enums.eProxyType


    ''' <summary>
    ''' Initializes the Proxy-Properties with default values (System-Proxy)
    ''' </summary>
    Sub New()
        Me.URL = String.Empty
        ' Port is an Integer, so Nothing stores 0 here.
        Me.Port = Nothing
        Me.UserName = String.Empty
        Me.Password = String.Empty
        ' With these defaults Proxy returns the system proxy with the default credentials.
        ' URL, Port, UserName and Password are only read by the cases that use them.
        Me.ProxyType = Enums.eProxyType.eSystemProxy
    End Sub

    ''' <summary>
    ''' Gets the (maybe) configured Proxy-Server
    ''' </summary>
    ''' <returns>System.Net.IWebProxy</returns>
    ReadOnly Property Proxy() As System.Net.IWebProxy
        Get
            Dim ReturnValue As System.Net.IWebProxy = Nothing

            ' eNoProxy and any value not listed both give Nothing. In the cases that call
            ' Trim, UserName must not be Nothing, or a NullReferenceException is thrown.
            Select Case Me.ProxyType
                Case Enums.eProxyType.eNoProxy
                    Return Nothing
                Case Enums.eProxyType.eSystemProxy
                    ReturnValue = System.Net.WebRequest.GetSystemWebProxy
                    ReturnValue.Credentials = System.Net.CredentialCache.DefaultCredentials
                    Return ReturnValue
                Case Enums.eProxyType.eSystemProxyWithUserName
                    ReturnValue = System.Net.WebRequest.GetSystemWebProxy
                    ' Only the user name is trimmed; the password is passed exactly as stored.
                    ReturnValue.Credentials = New System.Net.NetworkCredential(Me.UserName.Trim, Me.Password)
                    Return ReturnValue
                Case Enums.eProxyType.eSystemProxyAnonym
                    ReturnValue = System.Net.WebRequest.GetSystemWebProxy
                    ' Same result as eSystemProxy: the system proxy with the default
                    ' credentials of the running process.
                    ReturnValue.Credentials = System.Net.CredentialCache.DefaultCredentials
                    Return ReturnValue
                Case Enums.eProxyType.eUserProxy
                    ReturnValue = New System.Net.WebProxy(Me.URL, Me.Port)
                    ReturnValue.Credentials = New System.Net.NetworkCredential(Me.UserName.Trim, Me.Password)
                    Return ReturnValue
                Case Enums.eProxyType.eUserProxyAnonym
                    ReturnValue = New System.Net.WebProxy(Me.URL, Me.Port)
                    ReturnValue.Credentials = System.Net.CredentialCache.DefaultCredentials
                    Return ReturnValue
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Whether Other holds the same proxy settings (type, URL, port, user name and password)
    ''' </summary>
    Public Function IstGleich(ByVal Other As clsProxyProperties) As Boolean
        If Other Is Nothing Then Return False
        Return Me.ProxyType = Other.ProxyType AndAlso String.Equals(Me.URL, Other.URL) AndAlso Me.Port = Other.Port _
            AndAlso String.Equals(Me.UserName, Other.UserName) AndAlso String.Equals(Me.Password, Other.Password)
    End Function

End Class
