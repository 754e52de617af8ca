' Keeps two groups of Boolean visibility flags for view controls and persists each group as
' "1"/"0" values under its own section of the "MultiBaseCS" settings, through the registry helper
' reached via clsApplication.NetObjects. Each class sets hard-coded defaults in its constructor
' and then calls LoadData, which passes every current value as the fallback for its key. Assigning
' Application later reloads from storage, and Store writes every flag back. With no application
' set, both loading and storing do nothing and the flags keep their in-memory values. Option
' Strict Off is what lets the untyped registry results be assigned straight to Boolean properties.
Option Strict Off
Option Explicit On


''' <summary>
''' Flags for the additional-field controls, stored under their own section name.
''' </summary>
Public Class clsViewControlSettingsAdditionalFields

    Private Const cAppTitle As String = "MultiBaseCS"
    ''' <summary>
    ''' Together with cAppTitle, this section name forms the storage path, so renaming either one
    ''' orphans values saved earlier.
    ''' </summary>
    Private Const cSection As String = "ViewControlSettingsAdditionalFields"

    Private _App As clsApplication    ' private
    Property IsLenUnterarm() As Boolean
    Property IsLen5Finger() As Boolean
    Property IsLenDaumen() As Boolean
    Property IsMasse() As Boolean
    Property IsGeprueftAm() As Boolean
    Property IsGeprueftVon() As Boolean
    Property IsGeprueftInfo() As Boolean
    Property IsMerkmal() As Boolean
    Property IsDurchgang() As Boolean

    ''' <summary>
    ''' Setting this reloads every flag from storage, so unsaved in-memory changes are overwritten
    ''' unless Store was called first.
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
    ''' Reads each key and passes the flag's current value, as "True" or "False" text, as the
    ''' default, so a missing key keeps the constructor default. Example: with no saved
    ''' IsGeprueftAm, "True" comes back and the flag stays True.
    ''' </summary>
    Private Sub LoadData()
        If _App Is Nothing Then Exit Sub
        Dim r As Standard.BaseClasses.clsRegistry = _App.NetObjects.Registry
        ' Whatever Get34uAppSetting returns is converted to Boolean implicitly. For strings, both
        ' the stored "1"/"0" and the default "True"/"False" convert.
        Me.IsGeprueftAm = r.Get34uAppSetting(cAppTitle, cSection, "IsGeprueftAm", CStr(Me.IsGeprueftAm))
        Me.IsGeprueftVon = r.Get34uAppSetting(cAppTitle, cSection, "IsGeprueftVon", CStr(Me.IsGeprueftVon))
        Me.IsGeprueftInfo = r.Get34uAppSetting(cAppTitle, cSection, "IsGeprueftInfo", CStr(Me.IsGeprueftInfo))

        Me.IsLenUnterarm = r.Get34uAppSetting(cAppTitle, cSection, "IsLenUnterarm", CStr(Me.IsLenUnterarm))
        Me.IsLen5Finger = r.Get34uAppSetting(cAppTitle, cSection, "IsLen5Finger", CStr(Me.IsLen5Finger))
        Me.IsLenDaumen = r.Get34uAppSetting(cAppTitle, cSection, "IsLenDaumen", CStr(Me.IsLenDaumen))
        Me.IsMasse = r.Get34uAppSetting(cAppTitle, cSection, "IsMasse", CStr(Me.IsMasse))

        Me.IsMerkmal = r.Get34uAppSetting(cAppTitle, cSection, "IsMerkmal", CStr(Me.IsMerkmal))
        Me.IsDurchgang = r.Get34uAppSetting(cAppTitle, cSection, "IsDurchgang", CStr(Me.IsDurchgang))
        ' Only clears the local reference; the registry object stays owned by the application.
        r = Nothing
    End Sub

    ''' <summary>
    ''' Writes all nine flags every time, as "1" for True and "0" for False, the reverse of the
    ''' conversion LoadData relies on.
    ''' </summary>
    Public Sub Store()
        If _App Is Nothing Then Exit Sub
        Dim r As Standard.BaseClasses.clsRegistry = _App.NetObjects.Registry
        ' IIf evaluates both branches and returns Object, hence the CStr around it.
        r.Save34uAppSetting(cAppTitle, cSection, "IsGeprueftAm", CStr(IIf(Me.IsGeprueftAm = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsGeprueftVon", CStr(IIf(Me.IsGeprueftVon = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsGeprueftInfo", CStr(IIf(Me.IsGeprueftInfo = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsLenUnterarm", CStr(IIf(Me.IsLenUnterarm = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsLen5Finger", CStr(IIf(Me.IsLen5Finger = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsLenDaumen", CStr(IIf(Me.IsLenDaumen = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsMasse", CStr(IIf(Me.IsMasse = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsMerkmal", CStr(IIf(Me.IsMerkmal = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsDurchgang", CStr(IIf(Me.IsDurchgang = True, "1", "0")))
        r = Nothing
    End Sub

    ''' <summary>
    ''' The defaults must be set before LoadData, because they become the fallback values for keys
    ''' that have never been saved.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me.IsLenUnterarm = False
        Me.IsLen5Finger = False
        Me.IsLenDaumen = False
        Me.IsMasse = False
        ' Only the three Geprueft flags default to True in this group.
        Me.IsGeprueftAm = True
        Me.IsGeprueftVon = True
        Me.IsGeprueftInfo = True
        Me.IsMerkmal = False
        Me.IsDurchgang = False
        ' Assigns the field directly rather than through the Application property, so LoadData
        ' runs once, explicitly, on the next line.
        _App = Application
        LoadData()
    End Sub

End Class

''' <summary>
''' Same load, store and default scheme for the Fischotter view, with ten flags in a separate
''' section.
''' </summary>
Public Class clsViewControlSettingsFischotter

    Private Const cAppTitle As String = "MultiBaseCS"
    Private Const cSection As String = "ViewControlSettingsFischotter"
    Private _App As clsApplication
    ''' <summary>
    ''' As in the class above, assignment reloads the flags and discards unsaved changes.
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

    Property IsShapeInformationen() As Boolean
    Property IsKoordinaten() As Boolean
    Property IsVerwendung() As Boolean
    Property IsHerausgabe() As Boolean
    Property IsQualitaet() As Boolean
    Property IsWeitereBeobachter() As Boolean
    Property IsHerkunft() As Boolean
    Property IsBestimmer() As Boolean
    Property IsSammlung() As Boolean
    Property IsQuelle() As Boolean

    ''' <summary>
    ''' A missing key leaves the current value, so constructor defaults survive a first run.
    ''' </summary>
    Private Sub LoadData()
        If _App Is Nothing Then Exit Sub
        Dim r As Standard.BaseClasses.clsRegistry = _App.NetObjects.Registry
        Me.IsBestimmer = r.Get34uAppSetting(cAppTitle, cSection, "IsBestimmer", CStr(Me.IsBestimmer))
        Me.IsSammlung = r.Get34uAppSetting(cAppTitle, cSection, "IsSammlung", CStr(Me.IsSammlung))
        Me.IsQuelle = r.Get34uAppSetting(cAppTitle, cSection, "IsQuelle", CStr(Me.IsQuelle))

        Me.IsHerkunft = r.Get34uAppSetting(cAppTitle, cSection, "IsHerkunft", CStr(Me.IsHerkunft))
        Me.IsQualitaet = r.Get34uAppSetting(cAppTitle, cSection, "IsQualitaet", CStr(Me.IsQualitaet))
        Me.IsHerausgabe = r.Get34uAppSetting(cAppTitle, cSection, "IsHerausgabe", CStr(Me.IsHerausgabe))
        Me.IsVerwendung = r.Get34uAppSetting(cAppTitle, cSection, "IsVerwendung", CStr(Me.IsVerwendung))
        Me.IsWeitereBeobachter = r.Get34uAppSetting(cAppTitle, cSection, "IsWeitereBeobachter", CStr(Me.IsWeitereBeobachter))

        Me.IsKoordinaten = r.Get34uAppSetting(cAppTitle, cSection, "IsKoordinaten", CStr(Me.IsKoordinaten))
        Me.IsShapeInformationen = r.Get34uAppSetting(cAppTitle, cSection, "IsShapeInformationen", CStr(Me.IsShapeInformationen))
        r = Nothing
    End Sub

    ''' <summary>
    ''' Keys match those read in LoadData one for one; a key added to only one of the two methods
    ''' would never persist or never load.
    ''' </summary>
    Public Sub Store()
        If _App Is Nothing Then Exit Sub
        Dim r As Standard.BaseClasses.clsRegistry = _App.NetObjects.Registry
        r.Save34uAppSetting(cAppTitle, cSection, "IsBestimmer", CStr(IIf(Me.IsBestimmer = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsSammlung", CStr(IIf(Me.IsSammlung = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsQuelle", CStr(IIf(Me.IsQuelle = True, "1", "0")))

        r.Save34uAppSetting(cAppTitle, cSection, "IsHerkunft", CStr(IIf(Me.IsHerkunft = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsQualitaet", CStr(IIf(Me.IsQualitaet = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsHerausgabe", CStr(IIf(Me.IsHerausgabe = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsVerwendung", CStr(IIf(Me.IsVerwendung = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsWeitereBeobachter", CStr(IIf(Me.IsWeitereBeobachter = True, "1", "0")))

        r.Save34uAppSetting(cAppTitle, cSection, "IsKoordinaten", CStr(IIf(Me.IsKoordinaten = True, "1", "0")))
        r.Save34uAppSetting(cAppTitle, cSection, "IsShapeInformationen", CStr(IIf(Me.IsShapeInformationen = True, "1", "0")))
        r = Nothing
    End Sub

    ''' <summary>
    ''' Defaults apply until LoadData finds saved values.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me.IsShapeInformationen = False
        ' IsKoordinaten and IsHerkunft are the only flags here that default to True.
        Me.IsKoordinaten = True

        Me.IsVerwendung = False
        Me.IsHerausgabe = False
        Me.IsQualitaet = False
        Me.IsWeitereBeobachter = False
        Me.IsHerkunft = True

        Me.IsBestimmer = False
        Me.IsSammlung = False
        Me.IsQuelle = False

        _App = Application
        LoadData()
    End Sub

End Class
