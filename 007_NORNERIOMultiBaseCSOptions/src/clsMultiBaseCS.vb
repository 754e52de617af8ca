' Two COM-visible settings classes each keep a group of options in memory and persist them through
' the application's registry helper, under the application title and a fixed section name. An
' instance gets its clsApplication from the constructor or the Application property, and both
' immediately call LoadData. LoadData replaces every value with the stored one and falls back to
' the current in-memory value when nothing is stored. Store writes the values back in the opposite
' direction. Both methods report any exception only as a False result, so callers must check the
' return value to notice failures.
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' The GUIDs in these attributes are repeated in the ClassId, InterfaceId and EventsId constants
''' below. Both copies must stay identical, and changing them breaks COM clients registered against
''' the old identifiers.
''' </summary>
<Global.Microsoft.VisualBasic.ComClass("A1BD89EA-049A-4D08-ACBA-F835D18307F7", "36FD8159-DF23-4A26-BEFA-4914634904FE", "692C293E-8E6C-48D7-A55B-DE554779EBEC"), _
Global.System.Runtime.InteropServices.Guid("A1BD89EA-049A-4D08-ACBA-F835D18307F7"), _
Global.System.Runtime.InteropServices.ClassInterface(Global.System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class clsRequiredFields

    Public Const ClassId As String = "A1BD89EA-049A-4D08-ACBA-F835D18307F7"
    Public Const InterfaceId As String = "36FD8159-DF23-4A26-BEFA-4914634904FE"
    Public Const EventsId As String = "692C293E-8E6C-48D7-A55B-DE554779EBEC"

    ''' <summary>
    ''' Every flag of this class is stored in this section, under a key spelled exactly like its
    ''' property name.
    ''' </summary>
    Private Const cSection As String = "RequiredFieldSettings"
    Private _App As clsApplication
    ''' <summary>
    ''' Assigning a new application reloads all flags at once. Any value changed in memory but not
    ''' yet written with Store is overwritten by the stored value, or kept if that key is absent.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' Each flag starts as False and keeps that value until LoadData finds a stored value for its
    ''' key. Adding a flag means adding matching lines to both LoadData and Store.
    ''' </summary>
    Public Property Datum() As Boolean = False
    Public Property Jahr() As Boolean = False
    Public Property Beobachter() As Boolean = False
    Public Property Bestimmer() As Boolean = False
    Public Property Quelle() As Boolean = False
    Public Property Herkunft() As Boolean = False
    Public Property Herausgabe() As Boolean = False
    Public Property Verwendung() As Boolean = False
    Public Property Ortsbezeichnung() As Boolean = False
    Public Property Koordinaten() As Boolean = False
    Public Property Toleranz() As Boolean = False
    Public Property Nachweistyp() As Boolean = False
    Public Property Qualitaet() As Boolean = False
    Public Property Reproduktion() As Boolean = False
    Public Property Anzahl() As Boolean = False
    Public Property Einheit() As Boolean = False

    ''' <summary>
    ''' Private, and run only from the constructor and the Application setter. It returns True only
    ''' if every read succeeded.
    ''' </summary>
    Private Function LoadData() As Boolean
        Try
            ' Without an application there is no registry to read, so all flags keep their current
            ' values.
            If _App Is Nothing Then Return False

            ' The flag's current value is passed as the fallback. A fresh instance therefore reads
            ' False for any key never saved, while a reload keeps whatever is in memory.
            _Datum = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Datum", Datum)
            _Jahr = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Jahr", Jahr)
            _Beobachter = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Beobachter", Beobachter)
            _Bestimmer = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Bestimmer", Bestimmer)
            _Quelle = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Quelle", Quelle)
            _Herkunft = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Herkunft", Herkunft)
            _Herausgabe = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Herausgabe", Herausgabe)
            _Verwendung = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Verwendung", Verwendung)
            _Ortsbezeichnung = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Ortsbezeichnung", Ortsbezeichnung)

            _Koordinaten = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Koordinaten", Koordinaten)
            _Toleranz = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Toleranz", Toleranz)
            _Nachweistyp = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Nachweistyp", Nachweistyp)
            _Qualitaet = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Qualitaet", Qualitaet)
            _Reproduktion = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Reproduktion", Reproduktion)
            _Anzahl = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Anzahl", Anzahl)
            _Einheit = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Einheit", Einheit)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes all sixteen flags from their current property values. Without an application it does
    ''' nothing and returns False.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            If _App Is Nothing Then Return False
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Datum", Datum)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Jahr", Jahr)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Beobachter", Beobachter)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Bestimmer", Bestimmer)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Quelle", Quelle)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Herkunft", Herkunft)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Herausgabe", Herausgabe)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Verwendung", Verwendung)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Ortsbezeichnung", Ortsbezeichnung)

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Koordinaten", Koordinaten)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Toleranz", Toleranz)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Nachweistyp", Nachweistyp)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Qualitaet", Qualitaet)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Reproduktion", Reproduktion)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Anzahl", Anzahl)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Einheit", Einheit)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' This is the only constructor, so every instance is bound to an application from the start.
    ''' If Nothing is passed, LoadData returns False and all flags stay False.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        LoadData()
    End Sub


End Class

''' <summary>
''' Contains settings for action on doubleCLick
''' </summary>
<Global.System.Runtime.InteropServices.ClassInterface(Global.System.Runtime.InteropServices.ClassInterfaceType.None), _
Global.Microsoft.VisualBasic.ComClass("840F05BD-2D7C-48A2-BA05-1B1B43D9BC33", "63CF4B28-0183-499B-B01C-9DFD0FD0B09C", "55E66984-BE3F-449E-9C85-8BA20C9DB015"), _
Global.System.Runtime.InteropServices.Guid("840F05BD-2D7C-48A2-BA05-1B1B43D9BC33")> _
Public Class clsActions
    ''' <summary>
    ''' These must match the GUIDs in the ComClass and Guid attributes above.
    ''' </summary>
    Public Const ClassId As String = "840F05BD-2D7C-48A2-BA05-1B1B43D9BC33"
    Public Const InterfaceId As String = "63CF4B28-0183-499B-B01C-9DFD0FD0B09C"
    Public Const EventsId As String = "55E66984-BE3F-449E-9C85-8BA20C9DB015"
    ''' <summary>
    ''' This section is separate from clsRequiredFields' section, so keys with the same name in the
    ''' two classes do not collide.
    ''' </summary>
    Private Const cSection As String = "Actions"
    Private _App As clsApplication
    ''' <summary>
    ''' Like the other class, setting the application reloads every stored action setting and
    ''' discards unsaved in-memory edits.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' Each switch decides whether the matching default value below should be used. All of them
    ''' start as False.
    ''' </summary>
    Private _UseDefaultBeobachter As Boolean = False
    Private _UseDefaultHerkunft As Boolean = False
    Private _UseDefaultQuelle As Boolean = False
    Private _UseDefaultBestimmer As Boolean = False
    Private _UseDefaultFlagService As Boolean = False
    Public Property UseDefaultFlagService() As Boolean
        Get
            Return _UseDefaultFlagService
        End Get
        Set(ByVal value As Boolean)
            _UseDefaultFlagService = value
        End Set
    End Property
    Public Property UseDefaultQuelle() As Boolean
        Get
            Return _UseDefaultQuelle
        End Get
        Set(ByVal value As Boolean)
            _UseDefaultQuelle = value
        End Set
    End Property

    Public Property UseDefaultBestimmer() As Boolean
        Get
            Return _UseDefaultBestimmer
        End Get
        Set(ByVal value As Boolean)
            _UseDefaultBestimmer = value
        End Set
    End Property

    Public Property UseDefaultBeobachter() As Boolean
        Get
            Return _UseDefaultBeobachter
        End Get
        Set(ByVal value As Boolean)
            _UseDefaultBeobachter = value
        End Set
    End Property

    Public Property UseDefaultHerkunft() As Boolean
        Get
            Return _UseDefaultHerkunft
        End Get
        Set(ByVal value As Boolean)
            _UseDefaultHerkunft = value
        End Set
    End Property

    ''' <summary>
    ''' The default values paired with the UseDefault switches start as empty strings or False. They
    ''' are filled only from stored settings or by callers.
    ''' </summary>
    Private _GUID_DefaultBeobachter As String = ""
    Private _GUID_DefaultHerkunft As String = ""
    Private _GUID_DefaultBestimmer As String = ""
    Private _DefaultQuelle As String = ""
    Private _DefaultFlagService As Boolean = False

    Public Property DefaultFlagService() As Boolean
        Get
            Return _DefaultFlagService
        End Get
        Set(ByVal value As Boolean)
            _DefaultFlagService = value
        End Set
    End Property

    Public Property GUID_DefaultBeobachter() As String
        Get
            Return _GUID_DefaultBeobachter
        End Get
        Set(ByVal value As String)
            _GUID_DefaultBeobachter = value
        End Set
    End Property

    Public Property GUID_DefaultHerkunft() As String
        Get
            Return _GUID_DefaultHerkunft
        End Get
        Set(ByVal value As String)
            _GUID_DefaultHerkunft = value
        End Set
    End Property

    Public Property GUID_DefaultBestimmer() As String
        Get
            Return _GUID_DefaultBestimmer
        End Get
        Set(ByVal value As String)
            _GUID_DefaultBestimmer = value
        End Set
    End Property

    Public Property DefaultQuelle() As String
        Get
            Return _DefaultQuelle
        End Get
        Set(ByVal value As String)
            _DefaultQuelle = value
        End Set
    End Property

    Private _ActionOnDoubleClick As Integer = 1
    Private _PicturePath As String = ""
    ''' <summary>
    ''' The getter replaces an empty or whitespace-only path with a computed default and caches it
    ''' in the field. Later reads, LoadData and Store therefore see that default instead of the
    ''' empty value.
    ''' </summary>
    Public Property PicturePath() As String
        Get
            ' Trim makes a path consisting only of spaces count as unset as well.
            If _PicturePath.Trim = "" Then
                ' Windows versions with a major version below 6 use the common application data
                ' folder. Newer ones use the folder named by the PUBLIC environment variable.
                If System.Environment.OSVersion.Version.Major < 6 Then
                    _PicturePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData).ToString & "\melrevik GmbH\MultiBaseCS\Dokumente"
                Else
                    ' ExpandEnvironmentVariables leaves %PUBLIC% literally in the string if that
                    ' variable is undefined, so the result would be a relative-looking path.
                    _PicturePath = System.Environment.ExpandEnvironmentVariables("%PUBLIC%\melrevik GmbH\MultiBaseCS\Dokumente").ToString
                End If
            End If
            Return _PicturePath
        End Get
        Set(ByVal value As String)
            _PicturePath = value
        End Set
    End Property

    ''' <summary>
    ''' Loading happens immediately, so the switches, defaults and picture path reflect stored
    ''' settings as soon as the constructor returns.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        LoadData()
    End Sub
    Private Function LoadData() As Boolean
        Try
            If _App Is Nothing Then Return False

            ' Unlike clsRequiredFields, the values are assigned through the public properties. Any
            ' logic later added to a setter will therefore also run during loading.
            UseDefaultBeobachter = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "UseDefaultBeobachter", UseDefaultBeobachter)
            UseDefaultHerkunft = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "UseDefaultHerkunft", UseDefaultHerkunft)
            UseDefaultBestimmer = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "UseDefaultBestimmer", UseDefaultBestimmer)
            UseDefaultFlagService = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "UseDefaultFlagService", UseDefaultFlagService)
            UseDefaultQuelle = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "UseDefaultQuelle", UseDefaultQuelle)

            GUID_DefaultBeobachter = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "GUID_DefaultBeobachter", GUID_DefaultBeobachter)
            GUID_DefaultHerkunft = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "GUID_DefaultHerkunft", GUID_DefaultHerkunft)
            GUID_DefaultBestimmer = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "GUID_DefaultBestimmer", GUID_DefaultBestimmer)
            DefaultQuelle = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "DefaultQuelle", DefaultQuelle)
            DefaultFlagService = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "DefaultFlagService", DefaultFlagService)
            ' The fallback comes from the PicturePath getter, so if no path is stored the computed
            ' default becomes the in-memory value.
            PicturePath = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "PicturePath", PicturePath)


            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Saves every loaded setting in the same section. Key order does not matter, because each
    ''' value is addressed by its name.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            If _App Is Nothing Then Return False
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "UseDefaultBeobachter", UseDefaultBeobachter)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "UseDefaultHerkunft", UseDefaultHerkunft)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "UseDefaultBestimmer", UseDefaultBestimmer)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "UseDefaultQuelle", UseDefaultQuelle)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "UseDefaultFlagService", UseDefaultFlagService)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "GUID_DefaultBeobachter", GUID_DefaultBeobachter)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "GUID_DefaultHerkunft", GUID_DefaultHerkunft)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "GUID_DefaultBestimmer", GUID_DefaultBestimmer)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "DefaultQuelle", DefaultQuelle)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "DefaultFlagService", DefaultFlagService)
            ' Because this goes through the getter, an empty path is never written; the computed
            ' default is saved in its place.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "PicturePath", PicturePath)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
