' Keeps five display and selection flags for the application and stores them through the registry
' helper's per-application settings, keyed by the application title, the FFHSettings section and a
' key that matches each property's name. Assigning an application in the constructor or through
' the Application property triggers LoadData, which overwrites the flags with stored values. Store
' writes them back. Unlike the admin settings, both methods swallow every exception and show no
' message.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32

<ComClass(clsFFHSettings.ClassId, clsFFHSettings.InterfaceId, clsFFHSettings.EventsId)>
Public Class clsFFHSettings

    ''' <summary>
    ''' Die GUID der Klasse.
    ''' </summary>
    Public Const ClassId As String = "4B4658E7-0B5F-407F-ACE6-3D1DF2297B4A"
    ''' <summary>
    ''' Die GUID des Interfaces.
    ''' </summary>
    Public Const InterfaceId As String = "282E833F-7FAB-4888-BBB7-DCA94AF9EDDA"
    ''' <summary>
    ''' Die GUID der Ereignissenken.
    ''' </summary>
    Public Const EventsId As String = "A66E5B57-FCCE-4C29-9B4A-B36652669D01"

    ''' <summary>
    ''' Section name shared by every read and write, so a stored flag is found only under this
    ''' section and the current application title.
    ''' </summary>
    Private Const cSection As String = "FFHSettings"

    Private _App As clsApplication

    Public Sub New(ByVal Application As clsApplication)
        _App = Application

        LoadData()
    End Sub

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value

            ' Any unsaved property changes are lost when the application is assigned again.
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' The first four flags default to True and IsAuswahllisten defaults to False. These defaults
    ''' stay in effect whenever no setting is stored.
    ''' </summary>
    Private _IsBewertungFarbig As Boolean = True
    Public Property IsBewertungFarbig() As Boolean
        Get
            Return _IsBewertungFarbig
        End Get
        Set(value As Boolean)

            _IsBewertungFarbig = value
        End Set
    End Property

    Private _IsShowInfoBar As Boolean = True
    Public Property IsShowInfoBar() As Boolean
        Get
            Return _IsShowInfoBar
        End Get
        Set(value As Boolean)

            _IsShowInfoBar = value
        End Set
    End Property

    Private _IsShowButtonBar As Boolean = True
    Public Property IsShowButtonBar() As Boolean
        Get
            Return _IsShowButtonBar
        End Get
        Set(value As Boolean)

            _IsShowButtonBar = value
        End Set
    End Property

    Private _IsGebieteEinschraenken As Boolean = True
    Public Property IsGebieteEinschraenken() As Boolean
        Get
            Return _IsGebieteEinschraenken
        End Get
        Set(value As Boolean)

            _IsGebieteEinschraenken = value
        End Set
    End Property

    Private _IsAuswahllisten As Boolean = False
    Public Property IsAuswahllisten() As Boolean
        Get
            Return _IsAuswahllisten
        End Get
        Set(value As Boolean)

            _IsAuswahllisten = value
        End Set
    End Property

    ''' <summary>
    ''' Each read passes the current value as its default. A missing key therefore keeps the initial
    ''' value, and an unconvertible text stops loading there and returns False.
    ''' </summary>
    Private Function LoadData() As Boolean
        Try
            If _App Is Nothing Then Return False

            ' Example: with no stored entry, CStr(True) gives "True", and CBool("True") keeps the
            ' property True.
            IsBewertungFarbig = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBewertungFarbig", CStr(IsBewertungFarbig)))
            IsShowButtonBar = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowButtonBar", CStr(IsShowButtonBar)))
            IsShowInfoBar = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowInfoBar", CStr(IsShowInfoBar)))
            IsGebieteEinschraenken = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsGebieteEinschraenken", CStr(IsGebieteEinschraenken)))
            IsAuswahllisten = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsAuswahllisten", CStr(IsAuswahllisten)))

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False if no application is attached or if any write throws. Writes completed before
    ''' the failure are kept.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            If _App Is Nothing Then Return False

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBewertungFarbig", CStr(IsBewertungFarbig))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowButtonBar", CStr(IsShowButtonBar))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowInfoBar", CStr(IsShowInfoBar))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsGebieteEinschraenken", CStr(IsGebieteEinschraenken))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsAuswahllisten", CStr(IsAuswahllisten))

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
