''' <summary>
''' Keeps 27 on/off flags and persists them in the application's registry store, each under a key
''' spelled exactly like its property. The values are read whenever an application is supplied,
''' either through the constructor or through the Application property, and are written back only
''' when a caller invokes Store. Load and save share one title and section, so every key lives in
''' the same place. While no application is set, both the read and the write return at once and the
''' flags keep whatever values they hold in memory.
''' </summary>
Public Class clsViewControlSettings
    ''' <summary>
    ''' cAppTitle and cSection scope every key read and written here, so changing either one leaves
    ''' previously saved values unreachable.
    ''' </summary>
    Private Const cAppTitle As String = "MultiBaseCS"

    Private Const cSection As String = "ViewControlSettings"
    ''' <summary>
    ''' Every flag is held until LoadData assigns the registry result. IsQuelle, IsHerkunft,
    ''' IsHoehe, IsEinheit and IsNachweissicherheit start as True and all the others start as False.
    ''' </summary>
    Public Property IsAlter As Boolean = False
    Public Property IsLiteratur As Boolean = False
    Public Property IsShapeInformationen As Boolean = False
    Public Property IsDatumsgenauigkeit As Boolean = False
    Public Property IsWeitereBeobachter As Boolean = False
    Public Property IsBestimmer As Boolean = False
    Public Property IsSammlung As Boolean = False
    Public Property IsQuelle As Boolean = True
    Public Property IsHerkunft As Boolean = True
    Public Property IsSynchronisation As Boolean = False
    Public Property IsRegion As Boolean = False
    Public Property IsHoehe As Boolean = True
    Public Property IsSynonymeNummer As Boolean = False
    Public Property IsBiotop As Boolean = False
    Public Property IsQualitaet As Boolean = False
    Public Property IsAllochthonie As Boolean = False
    Public Property IsEinheit As Boolean = True
    Public Property IsNachweissicherheit As Boolean = True
    Public Property IsAnzahlMaennlichWeiblich As Boolean = False
    Public Property IsAnzahlBluehend As Boolean = False
    Public Property IsAnzahlDetails As Boolean = False
    Public Property IsHerausgabe As Boolean = False
    Public Property IsVerwendung As Boolean = False
    Public Property IsSubstrat As Boolean = False
    Public Property IsSubstratzustand As Boolean = False
    Public Property IsTraegerbaum As Boolean = False
    Public Property IsDeckungsgrad As Boolean = False

    ''' <summary>
    ''' _App is the only route to the registry; while it is Nothing, LoadData and Store do nothing
    ''' at all.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' The setter re-runs LoadData, so flags changed in memory but not yet stored are replaced by
    ''' the registry results. Assigning Nothing skips the load and keeps the current values.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Application = _App
        End Get
        Set(Value As clsApplication)
            _App = Value
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' Each call passes the property's current value as the last argument. On the first load from
    ''' the constructor, that value is the initializer. On a reload through the Application setter,
    ''' it is whatever is in memory at that moment. Each key is independent of the others, so the
    ''' order of the reads does not matter.
    ''' </summary>
    Private Sub LoadData()
        If _App Is Nothing Then Exit Sub
        ' The With block resolves _App.NetObjects.Registry once, and all 27 reads below go through
        ' that single object.
        With _App.NetObjects.Registry
            IsBestimmer = .Get34uAppSetting(cAppTitle, cSection, "IsBestimmer", IsBestimmer)
            IsSammlung = .Get34uAppSetting(cAppTitle, cSection, "IsSammlung", IsSammlung)
            IsQuelle = .Get34uAppSetting(cAppTitle, cSection, "IsQuelle", IsQuelle)
            IsHerkunft = .Get34uAppSetting(cAppTitle, cSection, "IsHerkunft", IsHerkunft)
            IsSynchronisation = .Get34uAppSetting(cAppTitle, cSection, "IsSynchronisation", IsSynchronisation)
            IsRegion = .Get34uAppSetting(cAppTitle, cSection, "IsRegion", IsRegion)
            IsSynonymeNummer = .Get34uAppSetting(cAppTitle, cSection, "IsSynonymeNummer", IsSynonymeNummer)
            IsHoehe = .Get34uAppSetting(cAppTitle, cSection, "IsHoehe", IsHoehe)
            IsBiotop = .Get34uAppSetting(cAppTitle, cSection, "IsBiotop", IsBiotop)
            IsQualitaet = .Get34uAppSetting(cAppTitle, cSection, "IsQualitaet", IsQualitaet)
            IsAllochthonie = .Get34uAppSetting(cAppTitle, cSection, "IsAllochthonie", IsAllochthonie)
            IsEinheit = .Get34uAppSetting(cAppTitle, cSection, "IsEinheit", IsEinheit)
            IsNachweissicherheit = .Get34uAppSetting(cAppTitle, cSection, "IsNachweissicherheit", IsNachweissicherheit)
            IsAnzahlMaennlichWeiblich = .Get34uAppSetting(cAppTitle, cSection, "IsAnzahlMaennlichWeiblich", IsAnzahlMaennlichWeiblich)
            IsAnzahlBluehend = .Get34uAppSetting(cAppTitle, cSection, "IsAnzahlBluehend", IsAnzahlBluehend)
            IsAnzahlDetails = .Get34uAppSetting(cAppTitle, cSection, "IsAnzahlDetails", IsAnzahlDetails)
            IsHerausgabe = .Get34uAppSetting(cAppTitle, cSection, "IsHerausgabe", IsHerausgabe)
            IsVerwendung = .Get34uAppSetting(cAppTitle, cSection, "IsVerwendung", IsVerwendung)
            IsWeitereBeobachter = .Get34uAppSetting(cAppTitle, cSection, "IsWeitereBeobachter", IsWeitereBeobachter)
            IsDatumsgenauigkeit = .Get34uAppSetting(cAppTitle, cSection, "IsDatumsgenauigkeit", IsDatumsgenauigkeit)
            IsShapeInformationen = .Get34uAppSetting(cAppTitle, cSection, "IsShapeInformationen", IsShapeInformationen)
            IsLiteratur = .Get34uAppSetting(cAppTitle, cSection, "IsLiteratur", IsLiteratur)
            IsAlter = .Get34uAppSetting(cAppTitle, cSection, "IsAlter", IsAlter)
            IsSubstrat = .Get34uAppSetting(cAppTitle, cSection, "IsSubstrat", IsSubstrat)
            IsSubstratzustand = .Get34uAppSetting(cAppTitle, cSection, "IsSubstratzustand", IsSubstratzustand)
            IsTraegerbaum = .Get34uAppSetting(cAppTitle, cSection, "IsTraegerbaum", IsTraegerbaum)
            IsDeckungsgrad = .Get34uAppSetting(cAppTitle, cSection, "IsDeckungsgrad", IsDeckungsgrad)

        End With
    End Sub

    ''' <summary>
    ''' Writes every flag under the same key text that LoadData reads, so a key must be renamed in
    ''' both places or its saved value is no longer read back. Nothing in this class calls Store, so
    ''' changes persist only when a caller invokes it.
    ''' </summary>
    Public Sub Store()
        If _App Is Nothing Then Exit Sub
        With _App.NetObjects.Registry
            ' IIf picks the string form of the flag. For example, IsBestimmer = True is saved as
            ' "1" and False as "0", and that string is what a later LoadData reads for the key.
            .Save34uAppSetting(cAppTitle, cSection, "IsBestimmer", IIf(IsBestimmer, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsSammlung", IIf(IsSammlung, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsQuelle", IIf(IsQuelle, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsHerkunft", IIf(IsHerkunft, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsSynchronisation", IIf(IsSynchronisation, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsRegion", IIf(IsRegion, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsSynonymeNummer", IIf(IsSynonymeNummer, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsHoehe", IIf(IsHoehe, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsBiotop", IIf(IsBiotop, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsQualitaet", IIf(IsQualitaet, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsAllochthonie", IIf(IsAllochthonie, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsEinheit", IIf(IsEinheit, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsNachweissicherheit", IIf(IsNachweissicherheit, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsAnzahlMaennlichWeiblich", IIf(IsAnzahlMaennlichWeiblich, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsAnzahlBluehend", IIf(IsAnzahlBluehend, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsAnzahlDetails", IIf(IsAnzahlDetails, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsHerausgabe", IIf(IsHerausgabe, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsVerwendung", IIf(IsVerwendung, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsWeitereBeobachter", IIf(IsWeitereBeobachter, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsDatumsgenauigkeit", IIf(IsDatumsgenauigkeit, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsShapeInformationen", IIf(IsShapeInformationen, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsLiteratur", IIf(IsLiteratur, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsAlter", IIf(IsAlter, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsSubstrat", IIf(IsSubstrat, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsSubstratzustand", IIf(IsSubstratzustand, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsTraegerbaum", IIf(IsTraegerbaum, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsDeckungsgrad", IIf(IsDeckungsgrad, "1", "0"))

        End With
    End Sub

    ''' <summary>
    ''' Assigns the field directly rather than through the Application setter, then loads once.
    ''' Passing Nothing leaves all 27 flags at their initializers, and Store does nothing until an
    ''' application is assigned.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        LoadData()
    End Sub
End Class
