' Links the application's proxy settings to the ctlProxySetting editor. LoadData copies mode,
' address, port, user and password from _App.Proxy into the editor, and Store writes them back and
' saves them through _App.Proxy.Store. The constructor sets Application, and both methods go
' through it.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class ctlProxy
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Applikation im Hintergrund
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    Private _HasChanged As Boolean = False
	
	''' <summary>
	''' Es gab Änderung
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property HasChanged() As Boolean
		Get
			Return _HasChanged
		End Get
	End Property
		
	''' <summary>
	''' True only while LoadData is writing values into the editor, and reset to False even when
	''' loading fails.
	''' </summary>
	Private _NoToDo As Boolean = False
	''' <summary>
	''' Once True, LoadData no longer reads the settings, so edits made in the editor are not
	''' overwritten by a later call.
	''' </summary>
	Private _ReadSettings As Boolean = False

    ''' <summary>
    ''' Klasse initialisieren  
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' Daten anzeigen
    ''' </summary>
    ''' <remarks></remarks>
    Public Function LoadData() As Boolean

        Try

            If _ReadSettings = True Then Return True

            _NoToDo = True

            ctlProxySetting.Modus = _App.Proxy.ProxyModus
            ctlProxySetting.Adresse = _App.Proxy.ProxyAdresse
            ctlProxySetting.Port = _App.Proxy.ProxyPort
            ctlProxySetting.Benutzer = _App.Proxy.ProxyUser
            ctlProxySetting.Passwort = _App.Proxy.ProxyPassword

            _NoToDo = False
            ' Set only after all five values were copied; after an exception it stays False, so
            ' the next call reads the settings again.
            _ReadSettings = True

            Return True

        Catch ex As Exception
            _NoToDo = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Daten sepeichern
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Store() As Boolean

        Try
            _App.Proxy.ProxyModus = ctlProxySetting.Modus
            _App.Proxy.ProxyAdresse = ctlProxySetting.Adresse
            _App.Proxy.ProxyPort = ctlProxySetting.Port
            _App.Proxy.ProxyUser = ctlProxySetting.Benutzer
            _App.Proxy.ProxyPassword = ctlProxySetting.Passwort

            ' The result is the one from Proxy.Store; any exception while copying or saving gives
            ' False.
            Return _App.Proxy.Store()

        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
