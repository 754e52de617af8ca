' Keeps a set of on/off switches, each named after one detail, and persists them through the
' application's registry helper under one fixed section, keyed by the application title. The
' switches start at the values in their field declarations. The constructor and the Application
' setter then overwrite each switch with its stored value via LoadData. Callers change switches
' through the properties in memory only, and nothing is written until Store is called. Both
' LoadData and Store stop at the first exception, so a failure can leave only some switches loaded
' or saved.
#Region "Option, Imports"
Option Explicit On
Option Strict On

Imports System.Runtime.InteropServices
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
#End Region

''' <summary>
''' ComClass takes its three GUIDs from the constants below, and the Guid attribute repeats ClassId,
''' so the attribute value and ClassId must stay identical. ClassInterfaceType.None leaves the
''' interface to ComClass rather than generating a second one.
''' </summary>
<ClassInterface(ClassInterfaceType.None), _
ComClass(clsViewControlSettingsGroup.ClassId, clsViewControlSettingsGroup.InterfaceId, clsViewControlSettingsGroup.EventsId), _
Guid("B214E9C2-67AC-4967-9F6A-6A8D56F2625B")> _
Public Class clsViewControlSettingsGroup
#Region "COM GUIDs"
    ''' <summary>
    ''' COM clients bind to these identifiers, so changing any of them breaks callers registered
    ''' against the old values.
    ''' </summary>
    Public Const ClassId As String = "B214E9C2-67AC-4967-9F6A-6A8D56F2625B"
    Public Const InterfaceId As String = "4C52D951-945F-430D-8528-CD0088754DD8"
    Public Const EventsId As String = "C107E65A-2950-4B39-9ED4-C04DFA44F603"
#End Region

#Region "Class Member Variables"
    ''' <summary>
    ''' Every key is read and written under this section together with the application title, so
    ''' renaming it leaves previously stored switches unreachable and LoadData falls back to the
    ''' declared defaults.
    ''' </summary>
    Private Const cSection As String = "ViewControlSettingsGroup"
    ''' <summary>
    ''' Stays Nothing only if a caller passes or assigns Nothing; LoadData and Store both check it
    ''' and return False without touching any switch or stored value.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' This group starts switched off, and LoadData only replaces these defaults when the
    ''' application object is present and each read succeeds.
    ''' </summary>
    Private _IsRegion As Boolean = False
    Private _IsHoehe As Boolean = False
    Private _IsBiotop As Boolean = False
    Private _IsQuelle As Boolean = False
    Private _IsHerkunft As Boolean = False
    Private _IsFlagService As Boolean = False
    Private _IsHerausgabe As Boolean = False
    Private _IsVerwendung As Boolean = False
    Private _IsSammlung As Boolean = False
    Private _IsBestimmer As Boolean = False
    Private _IsQualitaet As Boolean = False
    Private _IsAllochthonie As Boolean = False

    ''' <summary>
    ''' This group starts switched on, except the flowering count, because field initializers run
    ''' before the constructor body and therefore before the first LoadData.
    ''' </summary>
    Private _IsEinheit As Boolean = True
    Private _IsAnzahlMaennlichWeiblich As Boolean = True
    Private _IsAnzahlBluehend As Boolean = False
    Private _IsAnzahlDetails As Boolean = True

    ''' <summary>
    ''' All of this group except the additional observers start switched on.
    ''' </summary>
    Private _IsNachweistyp As Boolean = True
    Private _IsVerhalten As Boolean = True
    Private _IsReproduktion As Boolean = True
    Private _IsAnzahl As Boolean = True
    Private _IsWeitereBeobachter As Boolean = False

#End Region

#Region "Class Exposed Member Variables"
    ''' <summary>
    ''' Assigning a new application immediately reloads every switch from that application's
    ''' settings, discarding any unsaved changes. Assigning Nothing makes LoadData return False and
    ''' leaves the current switches as they are.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' Like every switch property, the setter changes only the in-memory field, so a change
    ''' survives only if Store runs afterwards.
    ''' </summary>
    Public Property IsQuelle() As Boolean
        Get
            Return _IsQuelle
        End Get
        Set(ByVal Value As Boolean)
            _IsQuelle = Value
        End Set
    End Property
    Public Property IsHerkunft() As Boolean
        Get
            Return _IsHerkunft
        End Get
        Set(ByVal Value As Boolean)
            _IsHerkunft = Value
        End Set
    End Property
    Public Property IsFlagService() As Boolean
        Get
            Return _IsFlagService
        End Get
        Set(ByVal Value As Boolean)
            _IsFlagService = Value
        End Set
    End Property
    Public Property IsSammlung() As Boolean
        Get
            Return _IsSammlung
        End Get
        Set(ByVal Value As Boolean)
            _IsSammlung = Value
        End Set
    End Property
    Public Property IsVerwendung() As Boolean
        Get
            Return _IsVerwendung
        End Get
        Set(ByVal Value As Boolean)
            _IsVerwendung = Value
        End Set
    End Property
    Public Property IsHerausgabe() As Boolean
        Get
            Return _IsHerausgabe
        End Get
        Set(ByVal Value As Boolean)
            _IsHerausgabe = Value
        End Set
    End Property
    Public Property IsWeitereBeobachter() As Boolean
        Get
            Return _IsWeitereBeobachter
        End Get
        Set(ByVal Value As Boolean)
            _IsWeitereBeobachter = Value
        End Set
    End Property
    Public Property IsRegion() As Boolean
        Get
            Return _IsRegion
        End Get
        Set(ByVal Value As Boolean)
            _IsRegion = Value
        End Set
    End Property
    Public Property IsHoehe() As Boolean
        Get
            Return _IsHoehe
        End Get
        Set(ByVal Value As Boolean)
            _IsHoehe = Value
        End Set
    End Property
    Public Property IsBiotop() As Boolean
        Get
            Return _IsBiotop
        End Get
        Set(ByVal Value As Boolean)
            _IsBiotop = Value
        End Set
    End Property
    Public Property IsBestimmer() As Boolean
        Get
            Return _IsBestimmer
        End Get
        Set(ByVal Value As Boolean)
            _IsBestimmer = Value
        End Set
    End Property
    Public Property IsAnzahl() As Boolean
        Get
            Return _IsAnzahl
        End Get
        Set(ByVal Value As Boolean)
            _IsAnzahl = Value
        End Set
    End Property
    Public Property IsReproduktion() As Boolean
        Get
            Return _IsReproduktion
        End Get
        Set(ByVal Value As Boolean)
            _IsReproduktion = Value
        End Set
    End Property
    Public Property IsVerhalten() As Boolean
        Get
            Return _IsVerhalten
        End Get
        Set(ByVal Value As Boolean)
            _IsVerhalten = Value
        End Set
    End Property
    Public Property IsNachweistyp() As Boolean
        Get
            Return _IsNachweistyp
        End Get
        Set(ByVal Value As Boolean)
            _IsNachweistyp = Value
        End Set
    End Property
    Public Property IsQualitaet() As Boolean
        Get
            Return _IsQualitaet
        End Get
        Set(ByVal Value As Boolean)
            _IsQualitaet = Value
        End Set
    End Property
    Public Property IsAllochthonie() As Boolean
        Get
            Return _IsAllochthonie
        End Get
        Set(ByVal Value As Boolean)
            _IsAllochthonie = Value
        End Set
    End Property
    Public Property IsEinheit() As Boolean
        Get
            Return _IsEinheit
        End Get
        Set(ByVal Value As Boolean)
            _IsEinheit = Value
        End Set
    End Property
    Public Property IsAnzahlMaennlichWeiblich() As Boolean
        Get
            Return _IsAnzahlMaennlichWeiblich
        End Get
        Set(ByVal Value As Boolean)
            _IsAnzahlMaennlichWeiblich = Value
        End Set
    End Property
    Public Property IsAnzahlBluehend() As Boolean
        Get
            Return _IsAnzahlBluehend
        End Get
        Set(ByVal Value As Boolean)
            _IsAnzahlBluehend = Value
        End Set
    End Property
    Public Property IsAnzahlDetails() As Boolean
        Get
            Return _IsAnzahlDetails
        End Get
        Set(ByVal Value As Boolean)
            _IsAnzahlDetails = Value
        End Set
    End Property
#End Region

#Region "Class Property Procedures"
#End Region

#Region "Class Methods"
    ''' <summary>
    ''' Reads the 21 switches one by one and assigns them through their properties. Each call passes
    ''' the switch's current value, converted to text, as the last argument. On the first load that
    ''' value is the declared default, and on a later reload it is whatever the switch holds at that
    ''' moment.
    ''' </summary>
    Private Function LoadData() As Boolean
        Try
            ' Without an application there is no registry helper or title to read from, so every
            ' switch keeps its present value.
            If _App Is Nothing Then Return False

            '------------------------------------------
            IsBestimmer = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsBestimmer", CStr(IsBestimmer)))
            ' Worked case: if the stored text for IsNachweistyp is "False", CBool turns it into
            ' False and replaces the declared True. Text such as "1" would give True, and text
            ' that is neither boolean nor numeric raises an exception that ends the whole load.
            IsNachweistyp = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsNachweistyp", CStr(IsNachweistyp)))
            IsVerhalten = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsVerhalten", CStr(IsVerhalten)))
            IsReproduktion = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsReproduktion", CStr(IsReproduktion)))
            IsAnzahl = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsAnzahl", CStr(IsAnzahl)))
            IsQualitaet = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsQualitaet", CStr(IsQualitaet)))
            IsAllochthonie = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsAllochthonie", CStr(IsAllochthonie)))
            IsEinheit = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsEinheit", CStr(IsEinheit)))
            IsAnzahlMaennlichWeiblich = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsAnzahlMaennlichWeiblich", CStr(IsAnzahlMaennlichWeiblich)))
            IsAnzahlBluehend = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsAnzahlBluehend", CStr(IsAnzahlBluehend)))
            IsAnzahlDetails = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsAnzahlDetails", CStr(IsAnzahlDetails)))
            '------------------------------------------
            IsWeitereBeobachter = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsWeitereBeobachter", CStr(IsWeitereBeobachter)))
            ' The second block reads the detail switches that mostly default to off. Its keys must
            ' spell the property names exactly as Store writes them, otherwise a saved value is
            ' never found again.
            IsQuelle = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsQuelle", CStr(IsQuelle)))
            IsSammlung = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsSammlung", CStr(IsSammlung)))
            IsHerausgabe = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsHerausgabe", CStr(IsHerausgabe)))
            IsVerwendung = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsVerwendung", CStr(IsVerwendung)))
            IsFlagService = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsFlagService", CStr(IsFlagService)))
            IsHerkunft = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsHerkunft", CStr(IsHerkunft)))
            IsRegion = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsRegion", CStr(IsRegion)))
            IsHoehe = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsHoehe", CStr(IsHoehe)))
            IsBiotop = CBool(_App.NetObjects.Registry.Get34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsBiotop", CStr(IsBiotop)))

            ' Reached only when all 21 reads and conversions succeeded.
            Return True

        Catch ex As Exception
            ' Switches read before the failing one already hold their stored values, while the
            ' failing one and all later ones keep their previous values. Neither caller shown here
            ' looks at this result.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes the same 21 keys, in the same order and under the same section and title as LoadData.
    ''' Each switch is saved as the text CStr produces, "True" or "False", which CBool reads back
    ''' unchanged. It returns False without writing anything when no application is set.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            If _App Is Nothing Then Return False

            '------------------------------------------
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsBestimmer", CStr(IsBestimmer))
            ' Key strings here and in LoadData are matched only by their spelling, so adding a
            ' switch means adding a matching pair of lines in both methods plus a field and
            ' property.
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsNachweistyp", CStr(IsNachweistyp))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsVerhalten", CStr(IsVerhalten))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsReproduktion", CStr(IsReproduktion))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsAnzahl", CStr(IsAnzahl))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsQualitaet", CStr(IsQualitaet))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsAllochthonie", CStr(IsAllochthonie))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsEinheit", CStr(IsEinheit))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsAnzahlMaennlichWeiblich", CStr(IsAnzahlMaennlichWeiblich))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsAnzahlBluehend", CStr(IsAnzahlBluehend))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsAnzahlDetails", CStr(IsAnzahlDetails))
            '------------------------------------------
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsWeitereBeobachter", CStr(IsWeitereBeobachter))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsQuelle", CStr(IsQuelle))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsSammlung", CStr(IsSammlung))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsHerausgabe", CStr(IsHerausgabe))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsVerwendung", CStr(IsVerwendung))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsFlagService", CStr(IsFlagService))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsHerkunft", CStr(IsHerkunft))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsRegion", CStr(IsRegion))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsHoehe", CStr(IsHoehe))
            _App.NetObjects.Registry.Save34uAppSetting( _
                                     _App.Version.AppTitle, cSection, "IsBiotop", CStr(IsBiotop))

            ' Reached only when every one of the 21 writes completed without an exception.
            Return True

        Catch ex As Exception
            ' Keys written before the failing call keep their new values, while the failing key
            ' and all later ones keep whatever was stored before. A following LoadData would
            ' therefore see a mix of old and new settings.
            Return False
        End Try

    End Function

#End Region

#Region "Class Construction/Destruction"
    ''' <summary>
    ''' Field initializers have already set the defaults when this body runs, and LoadData then
    ''' replaces them with stored values where those exist.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        _App = Application
        ' The result is discarded, so a missing application or a failed read leaves the object
        ' usable with default or partly loaded switches and no error reaches the caller.
        LoadData()
    End Sub
#End Region
End Class
