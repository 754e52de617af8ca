' Keeps eighteen boolean view switches and persists them through the application's registry
' helper, under the application title and the section cSection, with one key per flag named like
' its property. Values are loaded from there when the object is constructed and again whenever
' Application is assigned, while Store writes all of them back. The field initializers are the
' starting values, and LoadData passes each flag's current value along with its key. Both LoadData
' and Store visit the flags in the same order, so a failure partway leaves the earlier flags
' processed and the later ones untouched.
Imports NORNERIO.MultiBaseCS.BaseClasses

<ComClass(clsViewControlSettings.ClassId, clsViewControlSettings.InterfaceId, clsViewControlSettings.EventsId)> Public Class clsViewControlSettings

#Region "class guids"
    Public Const ClassId As String = "AFE4473B-1EAC-4B70-AB03-07AD066C60B6"
    Public Const InterfaceId As String = "842EDE9E-FBBD-4094-A309-7459A25FD1E5"
    Public Const EventsId As String = "6FC171ED-660A-44B2-AC04-350A30C87690"
#End Region

#Region "Private Const"
    ''' <summary>
    ''' Registry section that groups every key of this class; renaming it makes values saved under
    ''' the old name invisible to LoadData.
    ''' </summary>
    Const cSection As String = "ViewControlSettings"
#End Region

#Region "Private Properties"
    Private _App As clsApplication
    ''' <summary>
    ''' Starting values: IsQuelle, IsHerkunft, IsHoehe and IsEinheit begin True and the other
    ''' fourteen flags begin False. These initializers run before the constructor body, so they are
    ''' the values LoadData first sends along with each key.
    ''' </summary>
    Private _IsBestimmer As Boolean = False
    Private _IsSammlung As Boolean = False
    Private _IsQuelle As Boolean = True
    Private _IsHerkunft As Boolean = True
    Private _IsSynchronisation As Boolean = False
    Private _IsRegion As Boolean = False
    Private _IsHoehe As Boolean = True
    Private _IsBiotop As Boolean = False
    Private _IsQualitaet As Boolean = False
    Private _IsAllochthonie As Boolean = False
    Private _IsEinheit As Boolean = True
    Private _IsAnzahlMaennlichWeiblich As Boolean = False
    Private _IsAnzahlBluehend As Boolean = False
    Private _IsAnzahlDetails As Boolean = False
    Private _IsHerausgabe As Boolean = False
    Private _IsVerwendung As Boolean = False
    Private _IsRaster As Boolean = False
    Private _IsWeitereBeobachter As Boolean = False
    ''' <summary>
    ''' Assigning a new application reloads every flag from that application's registry data and
    ''' discards any in-memory changes not yet passed to Store.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' With Nothing assigned, LoadData returns False at once, so the flags keep their
            ' current values; the Boolean result is ignored here.
            LoadData()
        End Set
    End Property
    ''' <summary>
    ''' Loaded and stored under the key "IsWeitereBeobachter", last in both LoadData and Store.
    ''' </summary>
    Public Property IsWeitereBeobachter() As Boolean
        Get
            Return _IsWeitereBeobachter
        End Get
        Set(ByVal value As Boolean)
            _IsWeitereBeobachter = value
        End Set
    End Property

#End Region

#Region "Public Properties"
    Public Property IsBestimmer() As Boolean
        Get
            Return _IsBestimmer
        End Get
        Set(ByVal value As Boolean)
            _IsBestimmer = value
        End Set
    End Property
    Public Property IsSammlung() As Boolean
        Get
            Return _IsSammlung
        End Get
        Set(ByVal value As Boolean)
            _IsSammlung = value
        End Set
    End Property
    Public Property IsQuelle() As Boolean
        Get
            Return _IsQuelle
        End Get
        Set(ByVal value As Boolean)
            _IsQuelle = value
        End Set
    End Property
    Public Property IsHerkunft() As Boolean
        Get
            Return _IsHerkunft
        End Get
        Set(ByVal value As Boolean)
            _IsHerkunft = value
        End Set
    End Property
    Public Property IsSynchronisation() As Boolean
        Get
            Return _IsSynchronisation
        End Get
        Set(ByVal value As Boolean)
            _IsSynchronisation = value
        End Set
    End Property
    Public Property IsRegion() As Boolean
        Get
            Return _IsRegion
        End Get
        Set(ByVal value As Boolean)
            _IsRegion = value
        End Set
    End Property
    Public Property IsHoehe() As Boolean
        Get
            Return _IsHoehe
        End Get
        Set(ByVal value As Boolean)
            _IsHoehe = value
        End Set
    End Property
    Public Property IsBiotop() As Boolean
        Get
            Return _IsBiotop
        End Get
        Set(ByVal value As Boolean)
            _IsBiotop = value
        End Set
    End Property
    Public Property IsQualitaet() As Boolean
        Get
            Return _IsQualitaet
        End Get
        Set(ByVal value As Boolean)
            _IsQualitaet = value
        End Set
    End Property
    Public Property IsAllochthonie() As Boolean
        Get
            Return _IsAllochthonie
        End Get
        Set(ByVal value As Boolean)
            _IsAllochthonie = value
        End Set
    End Property
    Public Property IsEinheit() As Boolean
        Get
            Return _IsEinheit
        End Get
        Set(ByVal value As Boolean)
            _IsEinheit = value
        End Set
    End Property
    Public Property IsAnzahlMaennlichWeiblich() As Boolean
        Get
            Return _IsAnzahlMaennlichWeiblich
        End Get
        Set(ByVal value As Boolean)
            _IsAnzahlMaennlichWeiblich = value
        End Set
    End Property
    Public Property IsAnzahlBluehend() As Boolean
        Get
            Return _IsAnzahlBluehend
        End Get
        Set(ByVal value As Boolean)
            _IsAnzahlBluehend = value
        End Set
    End Property
    Public Property IsAnzahlDetails() As Boolean
        Get
            Return _IsAnzahlDetails
        End Get
        Set(ByVal value As Boolean)
            _IsAnzahlDetails = value
        End Set
    End Property
    Public Property IsHerausgabe() As Boolean
        Get
            Return _IsHerausgabe
        End Get
        Set(ByVal value As Boolean)
            _IsHerausgabe = value
        End Set
    End Property
    Public Property IsVerwendung() As Boolean
        Get
            Return _IsVerwendung
        End Get
        Set(ByVal value As Boolean)
            _IsVerwendung = value
        End Set
    End Property
    Public Property IsRaster() As Boolean
        Get
            Return _IsRaster
        End Get
        Set(ByVal value As Boolean)
            _IsRaster = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Reads each flag as text and converts it with CBool, assigning through the property setters,
    ''' which only store the value. A stored "True" or "False" becomes the matching Boolean. Text
    ''' CBool cannot convert raises an InvalidCastException, which the Catch turns into False. For
    ''' example, if the "IsRegion" key held unconvertible text, IsBestimmer through
    ''' IsSynchronisation would already hold their loaded values, while IsRegion and every flag
    ''' after it would keep what it had.
    ''' </summary>
    Private Function LoadData() As Boolean
        Try
            ' Without an application there is no registry helper or title to read from, so nothing
            ' is changed and False signals that nothing was loaded.
            If _App Is Nothing Then Return False
            ' The last argument is the flag's current value as text; for a fresh instance this
            ' comes from the field initializer, so IsBestimmer sends "False" and IsQuelle sends
            ' "True".
            IsBestimmer = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBestimmer", CStr(IsBestimmer)))
            IsSammlung = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsSammlung", CStr(IsSammlung)))
            IsQuelle = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsQuelle", CStr(IsQuelle)))
            IsHerkunft = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsHerkunft", CStr(IsHerkunft)))
            IsSynchronisation = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsSynchronisation", CStr(IsSynchronisation)))
            IsRegion = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsRegion", CStr(IsRegion)))
            IsHoehe = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsHoehe", CStr(IsHoehe)))
            IsBiotop = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBiotop", CStr(IsBiotop)))
            IsQualitaet = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsQualitaet", CStr(IsQualitaet)))
            IsAllochthonie = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsAllochthonie", CStr(IsAllochthonie)))
            IsEinheit = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsEinheit", CStr(IsEinheit)))
            IsAnzahlMaennlichWeiblich = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsAnzahlMaennlichWeiblich", CStr(IsAnzahlMaennlichWeiblich)))
            IsAnzahlBluehend = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsAnzahlBluehend", CStr(IsAnzahlBluehend)))
            IsAnzahlDetails = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsAnzahlDetails", CStr(IsAnzahlDetails)))
            IsHerausgabe = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsHerausgabe", CStr(IsHerausgabe)))
            IsVerwendung = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsVerwendung", CStr(IsVerwendung)))
            IsRaster = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsRaster", CStr(IsRaster)))
            IsWeitereBeobachter = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsWeitereBeobachter", CStr(IsWeitereBeobachter)))
            ' True only when all eighteen keys were read and converted without an exception.
            Return True
        Catch ex As Exception
            ' Any exception from the registry helper or from CBool ends up here; flags assigned
            ' before the failing one keep their newly loaded values.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes each flag as CStr text, "True" or "False", under the same section and key names
    ''' LoadData reads, so a Store followed by a reload brings back the same values.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            ' Returns False without writing anything when no application is attached.
            If _App Is Nothing Then Return False
            ' Keys are written one by one in the same order as LoadData; an exception partway
            ' leaves the earlier keys saved and the later ones not.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBestimmer", CStr(IsBestimmer))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsSammlung", CStr(IsSammlung))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsQuelle", CStr(IsQuelle))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsHerkunft", CStr(IsHerkunft))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsSynchronisation", CStr(IsSynchronisation))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsRegion", CStr(IsRegion))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsHoehe", CStr(IsHoehe))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBiotop", CStr(IsBiotop))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsQualitaet", CStr(IsQualitaet))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsAllochthonie", CStr(IsAllochthonie))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsEinheit", CStr(IsEinheit))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsAnzahlMaennlichWeiblich", CStr(IsAnzahlMaennlichWeiblich))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsAnzahlBluehend", CStr(IsAnzahlBluehend))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsAnzahlDetails", CStr(IsAnzahlDetails))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsHerausgabe", CStr(IsHerausgabe))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsVerwendung", CStr(IsVerwendung))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsRaster", CStr(IsRaster))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsWeitereBeobachter", CStr(IsWeitereBeobachter))
            ' True only after all eighteen keys were passed to Save34uAppSetting without an
            ' exception.
            Return True
        Catch ex As Exception
            ' Any exception from the registry helper ends here, so the caller sees only False and
            ' not the cause.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the saved flags immediately, so a new instance already reflects stored settings. A
    ''' Nothing application, or a load that fails, still yields a usable object holding the starting
    ''' values or a partial load.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        ' The Boolean result is discarded, so the constructor cannot tell the caller that loading
        ' failed.
        LoadData()
    End Sub

End Class
