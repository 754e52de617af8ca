' An options page with one checkbox per input field that lets the user turn each field's
' visibility on or off. LoadData creates or rebinds two settings objects for App, copies their
' flags into the checkboxes while Laedt is set, and then marks the page as read. From then on,
' every checkbox change copies all checkbox states back into both settings objects and records a
' pending change. Store saves both objects only when a change is pending, then clears it. Synonyme
' adds extra search words, keyed by checkbox name, to the base class's dictionary.
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class ctlSichtbarkeit

    ''' <summary>
    ''' Holds the flags behind the first group of checkboxes. It stays Nothing until LoadData runs
    ''' with a non-null App, and the methods below use that as their "not loaded yet" test.
    ''' </summary>
    Private _Options As clsViewControlSettings = Nothing
    ''' <summary>
    ''' Holds the flags behind the second group of checkboxes (checked, mass, length, feature and
    ''' pass fields). It is always created in the same LoadData call as _Options.
    ''' </summary>
    Private _OptionsAdditionalFields As clsViewControlSettingsAdditionalFields = Nothing

    ''' <summary>
    ''' Once True, later LoadData calls return at once. This stops edits that have not been stored
    ''' from being overwritten by a reload.
    ''' </summary>
    Private _Gelesen As Boolean = False


    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(Application As clsApplication)
        MyBase.New()
        InitializeComponent()

        Me.Application = Application
    End Sub

    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Sichtbarkeit von Eingabefeldern"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As eIcons32
        Get
            Return eIcons32.CheckedListBox_16x16
        End Get
    End Property
    Public Overrides ReadOnly Property Hilfekapitel As clsEnums.eHelpContext
        Get
            Return clsEnums.eHelpContext.Optionen_Sichtbarkeit_Eingabefelder
        End Get
    End Property


    Public Overrides Sub LoadData()
        ' If App is Nothing, LoadData returns before _Gelesen is set, so a later call made once
        ' App exists will still load.
        If _Gelesen Then Exit Sub
        If App Is Nothing Then Exit Sub


        ' An existing settings object is kept but pointed at the current App rather than being
        ' recreated.
        If _Options Is Nothing Then
            _Options = New clsViewControlSettings(App)
        Else
            _Options.Application = App
        End If

        If _OptionsAdditionalFields Is Nothing Then
            _OptionsAdditionalFields = New clsViewControlSettingsAdditionalFields(App)
        Else
            _OptionsAdditionalFields.Application = App
        End If


        ' Setting Checked raises CheckedChanged. While Laedt is True, ControlChanged exits at
        ' once, so filling the boxes is not recorded as a user change. It also stops half-loaded
        ' box states from being written back.
        Laedt = True

        chkAllochthonie.Checked = _Options.IsAllochthonie
        chkBluehend.Checked = _Options.IsAnzahlBluehend
        chkDetails.Checked = _Options.IsAnzahlDetails
        chkAnzahl_maennlich.Checked = _Options.IsAnzahlMaennlichWeiblich
        chkBestimmer.Checked = _Options.IsBestimmer
        chkBiotop.Checked = _Options.IsBiotop
        chkEinheit.Checked = _Options.IsEinheit
        chkNachweissicherheit.Checked = _Options.IsNachweissicherheit
        chkHerkunft.Checked = _Options.IsHerkunft
        chkHoehe.Checked = _Options.IsHoehe
        chkQualitaet.Checked = _Options.IsQualitaet
        chkQuelle.Checked = _Options.IsQuelle
        chkRegion.Checked = _Options.IsRegion
        chkSynonymeNummer.Checked = _Options.IsSynonymeNummer
        chkSammlung.Checked = _Options.IsSammlung
        chkSynchronisation.Checked = _Options.IsSynchronisation
        chkHerausgabe.Checked = _Options.IsHerausgabe
        chkVerwendung.Checked = _Options.IsVerwendung
        chkWeitereBeobachter.Checked = _Options.IsWeitereBeobachter
        chkDatumsgenauigkeit.Checked = _Options.IsDatumsgenauigkeit
        chkShapeInfo.Checked = _Options.IsShapeInformationen
        chkLiteratur.Checked = _Options.IsLiteratur
        chkAlter.Checked = _Options.IsAlter
        chkSubstrat.Checked = _Options.IsSubstrat
        chkSubstratzustand.Checked = _Options.IsSubstratzustand
        chkTraegerbaum.Checked = _Options.IsTraegerbaum
        chkDeckungsgrad.Checked = _Options.IsDeckungsgrad


        ' A new field needs three edits: a line here, a line in ControlChanged, and its
        ' CheckedChanged event added to that handler's Handles list.
        chkGeprueftAm.Checked = _OptionsAdditionalFields.IsGeprueftAm
        chkGeprueftVon.Checked = _OptionsAdditionalFields.IsGeprueftVon
        chkGeprueftInfo.Checked = _OptionsAdditionalFields.IsGeprueftInfo
        chkMasse.Checked = _OptionsAdditionalFields.IsMasse
        chkLen5Finger.Checked = _OptionsAdditionalFields.IsLen5Finger
        chkLenDaumen.Checked = _OptionsAdditionalFields.IsLenDaumen
        chkLenUnterarm.Checked = _OptionsAdditionalFields.IsLenUnterarm
        chkMerkmal.Checked = _OptionsAdditionalFields.IsMerkmal
        chkDurchgang.Checked = _OptionsAdditionalFields.IsDurchgang

        Laedt = False

        ' This is only reached after both objects exist and every box is filled.
        _Gelesen = True
    End Sub


    Public Overrides Sub Store()
        ' Before the first successful LoadData, Store does nothing. Checking _Options alone is
        ' enough because both objects are created together.
        If _Options Is Nothing Then Exit Sub

        If Not HasChanged Then Exit Sub
        _Options.Store()
        _OptionsAdditionalFields.Store()

        ' The pending change is cleared only after both settings objects have stored.
        VergissAenderung()
    End Sub

    ''' <summary>
    ''' Keys must match checkbox names; each value is a space-separated list of search words.
    ''' Dictionary.Add throws if the base dictionary already holds one of these keys.
    ''' </summary>
    Protected Overrides Function Synonyme() As Dictionary(Of String, String)
        Dim s As Dictionary(Of String, String) = MyBase.Synonyme()

        s.Add("chkSynchronisation", "Cloud Abgleich Mobile Meldeportal")
        s.Add("chkShapeInfo", "Shapefile Geometrie Sachdaten")
        s.Add("chkAllochthonie", "Quartier gebietsfremd Neobiota")
        s.Add("chkAnzahl_maennlich", "Geschlecht Sexus Maennchen Weibchen")
        s.Add("chkDeckungsgrad", "Vegetation Braun-Blanquet Pflanzen Pilze")
        s.Add("chkMasse", "Gewicht Masse Gramm Waegung Fledermaus")
        s.Add("chkLenUnterarm", "Unterarmlaenge Fledermaus Vermessung Biometrie")
        s.Add("chkLen5Finger", "Fingerlaenge Fledermaus Vermessung Biometrie")
        s.Add("chkLenDaumen", "Daumenlaenge Fledermaus Vermessung Biometrie")
        s.Add("chkDurchgang", "Beringung Kontrolle Fang Durchgang")

        Return s
    End Function
    ''' <summary>
    ''' This handler does not update only the sender: it rewrites every flag in both objects from
    ''' the boxes. For example, toggling chkMasse reassigns all flags, but only IsMasse actually
    ''' changes value.
    ''' </summary>
    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkAllochthonie.CheckedChanged, chkBluehend.CheckedChanged, chkDetails.CheckedChanged, chkAnzahl_maennlich.CheckedChanged, chkBestimmer.CheckedChanged, chkBiotop.CheckedChanged, chkEinheit.CheckedChanged, chkNachweissicherheit.CheckedChanged, chkHerkunft.CheckedChanged, chkHoehe.CheckedChanged, chkQualitaet.CheckedChanged, chkQuelle.CheckedChanged, chkRegion.CheckedChanged, chkSynonymeNummer.CheckedChanged, chkSammlung.CheckedChanged, chkSynchronisation.CheckedChanged, chkHerausgabe.CheckedChanged, chkVerwendung.CheckedChanged, chkWeitereBeobachter.CheckedChanged, chkDatumsgenauigkeit.CheckedChanged, chkShapeInfo.CheckedChanged, chkLiteratur.CheckedChanged, chkAlter.CheckedChanged, chkSubstrat.CheckedChanged, chkSubstratzustand.CheckedChanged, chkTraegerbaum.CheckedChanged, chkDeckungsgrad.CheckedChanged, chkGeprueftAm.CheckedChanged, chkGeprueftVon.CheckedChanged, chkGeprueftInfo.CheckedChanged, chkMasse.CheckedChanged, chkLenUnterarm.CheckedChanged, chkLenDaumen.CheckedChanged, chkLen5Finger.CheckedChanged, chkMerkmal.CheckedChanged, chkDurchgang.CheckedChanged
        If Laedt Then Exit Sub
        ' Changes made before LoadData has created the settings objects are ignored and not
        ' recorded.
        If _Options Is Nothing Then Exit Sub
        MerkeAenderung()

        ' Each assignment here must name the same property that LoadData read for that checkbox;
        ' otherwise a box would save to a different flag than it shows.
        _Options.IsAllochthonie = chkAllochthonie.Checked
        _Options.IsAnzahlBluehend = chkBluehend.Checked
        _Options.IsAnzahlDetails = chkDetails.Checked
        _Options.IsAnzahlMaennlichWeiblich = chkAnzahl_maennlich.Checked
        _Options.IsBestimmer = chkBestimmer.Checked
        _Options.IsBiotop = chkBiotop.Checked
        _Options.IsEinheit = chkEinheit.Checked
        _Options.IsNachweissicherheit = chkNachweissicherheit.Checked
        _Options.IsHerkunft = chkHerkunft.Checked
        _Options.IsHoehe = chkHoehe.Checked
        _Options.IsQualitaet = chkQualitaet.Checked
        _Options.IsQuelle = chkQuelle.Checked
        _Options.IsRegion = chkRegion.Checked
        _Options.IsSynonymeNummer = chkSynonymeNummer.Checked
        _Options.IsSammlung = chkSammlung.Checked
        _Options.IsSynchronisation = chkSynchronisation.Checked
        _Options.IsHerausgabe = chkHerausgabe.Checked
        _Options.IsVerwendung = chkVerwendung.Checked
        _Options.IsWeitereBeobachter = chkWeitereBeobachter.Checked
        _Options.IsDatumsgenauigkeit = chkDatumsgenauigkeit.Checked
        _Options.IsShapeInformationen = chkShapeInfo.Checked
        _Options.IsLiteratur = chkLiteratur.Checked
        _Options.IsAlter = chkAlter.Checked
        _Options.IsSubstrat = chkSubstrat.Checked
        _Options.IsSubstratzustand = chkSubstratzustand.Checked
        _Options.IsTraegerbaum = chkTraegerbaum.Checked
        _Options.IsDeckungsgrad = chkDeckungsgrad.Checked

        _OptionsAdditionalFields.IsGeprueftVon = chkGeprueftVon.Checked
        _OptionsAdditionalFields.IsGeprueftAm = chkGeprueftAm.Checked
        _OptionsAdditionalFields.IsGeprueftInfo = chkGeprueftInfo.Checked
        _OptionsAdditionalFields.IsMasse = chkMasse.Checked
        _OptionsAdditionalFields.IsLenUnterarm = chkLenUnterarm.Checked
        _OptionsAdditionalFields.IsLenDaumen = chkLenDaumen.Checked
        _OptionsAdditionalFields.IsLen5Finger = chkLen5Finger.Checked
        _OptionsAdditionalFields.IsMerkmal = chkMerkmal.Checked
        _OptionsAdditionalFields.IsDurchgang = chkDurchgang.Checked
    End Sub
End Class
End Namespace
