' Options page with checkboxes that choose which fields are shown during group input. LoadData
' fills every checkbox from a clsViewControlSettingsGroup object once per instance, with the Laedt
' flag set so the resulting CheckedChanged events are ignored. After that, each user click goes to
' ControlChanged, which marks the page as changed and copies all checkbox states back into the
' same settings object. Store persists that object only when a change has been marked, then clears
' the mark. Synonyme adds extra search terms for some checkboxes.
Option Strict On
Option Explicit On

Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraEditors

Namespace DevEx
Public Class ctlSichtbarkeitGroup
    Inherits ctlOptionsseite

#Region "Eigenschaften"

    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Sichtbarkeit bei Gruppeneingabe"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As eIcons32
        Get
            Return eIcons32.checked_list_Solid32
        End Get
    End Property

    Public Overrides ReadOnly Property Hilfekapitel As clsEnums.eHelpContext
        Get
            Return clsEnums.eHelpContext.Optionen_Sichtbarkeit_Gruppeneingabe
        End Get
    End Property

#End Region

#Region "Member"
    ''' <summary>
    ''' Created lazily by the first LoadData that finds an App. Until then it stays Nothing, and
    ''' both Store and ControlChanged return early.
    ''' </summary>
    Dim _Options As clsViewControlSettingsGroup = Nothing
    ''' <summary>
    ''' Set only at the end of a completed load. Later LoadData calls then return at once, so values
    ''' the user has already clicked are not reset from the settings object.
    ''' </summary>
    Dim _Gelesen As Boolean = False
#End Region

#Region "Konstruktor"
    Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    Sub New(Application As clsApplication)
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Sets the base page's Application. LoadData checks App and does nothing while App is
        ' Nothing.
        Me.Application = Application
    End Sub


#End Region

#Region "Methoden"

    Public Overrides Sub LoadData()
        If _Gelesen Then Return
        ' Returns before _Gelesen is set, so a later call can still load once App is available.
        If App Is Nothing Then Return
        ' Reuses an existing settings object and only rebinds it to the current App, keeping any
        ' values it already holds.
        If _Options Is Nothing Then
            _Options = New clsViewControlSettingsGroup(App)
        Else
            _Options.Application = App
        End If

        ' Each Checked assignment below can raise CheckedChanged. With Laedt True, ControlChanged
        ' returns early. Otherwise the first assignment would copy the still-unloaded checkbox
        ' states back over the remaining settings and mark the page as changed.
        Laedt = True
        chkDatumsgenauigkeit.Checked = _Options.IsDatumsgenauigkeit
        chkBestimmer.Checked = _Options.IsBestimmer
        chkWeitereBeobachter.Checked = _Options.IsWeitereBeobachter
        chkSammlung.Checked = _Options.IsSammlung
        chkQuelle.Checked = _Options.IsQuelle
        chkHerkunft.Checked = _Options.IsHerkunft
        chkFlagService.Checked = _Options.IsFlagService
        chkHerausgabe.Checked = _Options.IsHerausgabe
        chkVerwendung.Checked = _Options.IsVerwendung
        chkSynonymeNummer.Checked = _Options.IsSynonymeNummer
        chkRegion.Checked = _Options.IsRegion
        chkShapeInfo.Checked = _Options.IsShapeInformationen
        chkHoehe.Checked = _Options.IsHoehe
        chkBiotop.Checked = _Options.IsBiotop
        chkNachweistyp.Checked = _Options.IsNachweistyp
        chkAlter.Checked = _Options.IsAlter
        chkVerhalten.Checked = _Options.IsVerhalten
        chkQualitaet.Checked = _Options.IsQualitaet
        chkReproduktion.Checked = _Options.IsReproduktion
        chkAllochthonie.Checked = _Options.IsAllochthonie
        chkAnzahl.Checked = _Options.IsAnzahl
        chkEinheit.Checked = _Options.IsEinheit
        chkNachweissicherheit.Checked = _Options.IsNachweissicherheit
        chkSubstrat.Checked = _Options.IsSubstrat
        chkSubstratzustand.Checked = _Options.IsSubstratzustand
        chkTraegerbaum.Checked = _Options.IsTraegerbaum
        chkDeckungsgrad.Checked = _Options.IsDeckung
        chkBluehend.Checked = _Options.IsAnzahlBluehend
        chkAnzahl_maennlich.Checked = _Options.IsAnzahlMaennlichWeiblich
        chkDetails.Checked = _Options.IsAnzahlDetails

        ' Laedt is reset before the page is marked as read, so user clicks from here on are
        ' handled normally.
        Laedt = False
        _Gelesen = True
    End Sub

    Public Overrides Sub Store()
        If _Options Is Nothing Then Return
        ' Without a marked change nothing is saved, so opening and closing the page does not write
        ' settings.
        If Not HasChanged Then Return

        _Options.Store()

        ' Runs only after _Options.Store has been called, so the change mark is cleared only once
        ' saving has run.
        VergissAenderung()
    End Sub

#Region "Synonyme"

    ''' <summary>
    ''' Starts from the base dictionary, keyed by control name, and adds search words for five
    ''' checkboxes. Dictionary.Add throws if the base already holds one of these keys.
    ''' </summary>
    Protected Overrides Function Synonyme() As Dictionary(Of String, String)
        Dim DicSynonyme As Dictionary(Of String, String) = MyBase.Synonyme()

        DicSynonyme.Add("chkFlagService", "Cloud Abgleich Mobile Meldeportal Synchronisation")
        DicSynonyme.Add("chkShapeInfo", "Shapefile Geometrie Sachdaten")
        DicSynonyme.Add("chkAllochthonie", "Quartier gebietsfremd Neobiota")
        DicSynonyme.Add("chkAnzahl_maennlich", "Geschlecht Sexus Maennchen Weibchen")
        DicSynonyme.Add("chkDeckungsgrad", "Vegetation Braun-Blanquet Pflanzen Pilze")

        Return DicSynonyme
    End Function

#End Region

#End Region

#Region "Event Handler"

    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkDatumsgenauigkeit.CheckedChanged, chkBestimmer.CheckedChanged,
                                                                          chkWeitereBeobachter.CheckedChanged, chkSammlung.CheckedChanged,
                                                                          chkQuelle.CheckedChanged, chkHerkunft.CheckedChanged, chkFlagService.CheckedChanged, chkHerausgabe.CheckedChanged,
                                                                          chkVerwendung.CheckedChanged, chkSynonymeNummer.CheckedChanged, chkRegion.CheckedChanged,
                                                                          chkShapeInfo.CheckedChanged, chkHoehe.CheckedChanged, chkBiotop.CheckedChanged, chkNachweistyp.CheckedChanged,
                                                                          chkAlter.CheckedChanged, chkVerhalten.CheckedChanged, chkQualitaet.CheckedChanged, chkReproduktion.CheckedChanged,
                                                                          chkAllochthonie.CheckedChanged, chkAnzahl.CheckedChanged, chkEinheit.CheckedChanged, chkNachweissicherheit.CheckedChanged,
                                                                          chkSubstrat.CheckedChanged, chkSubstratzustand.CheckedChanged, chkTraegerbaum.CheckedChanged,
                                                                          chkDeckungsgrad.CheckedChanged, chkBluehend.CheckedChanged, chkAnzahl_maennlich.CheckedChanged,
                                                                          chkDetails.CheckedChanged
        ' Ignores events raised while LoadData sets the checkboxes programmatically.
        If Laedt Then Return
        If _Options Is Nothing Then Return
        MerkeAenderung()

        ' All 30 checkboxes are copied, not just the sender. One shared handler can then keep the
        ' whole settings object in line with the UI after any single click.
        _Options.IsDatumsgenauigkeit = chkDatumsgenauigkeit.Checked
        _Options.IsBestimmer = chkBestimmer.Checked
        _Options.IsWeitereBeobachter = chkWeitereBeobachter.Checked
        _Options.IsSammlung = chkSammlung.Checked
        _Options.IsQuelle = chkQuelle.Checked
        _Options.IsHerkunft = chkHerkunft.Checked
        _Options.IsFlagService = chkFlagService.Checked
        _Options.IsHerausgabe = chkHerausgabe.Checked
        _Options.IsVerwendung = chkVerwendung.Checked
        _Options.IsSynonymeNummer = chkSynonymeNummer.Checked
        _Options.IsRegion = chkRegion.Checked
        _Options.IsShapeInformationen = chkShapeInfo.Checked
        _Options.IsHoehe = chkHoehe.Checked
        _Options.IsBiotop = chkBiotop.Checked
        _Options.IsNachweistyp = chkNachweistyp.Checked
        _Options.IsAlter = chkAlter.Checked
        _Options.IsVerhalten = chkVerhalten.Checked
        _Options.IsQualitaet = chkQualitaet.Checked
        _Options.IsReproduktion = chkReproduktion.Checked
        _Options.IsAllochthonie = chkAllochthonie.Checked
        _Options.IsAnzahl = chkAnzahl.Checked
        _Options.IsEinheit = chkEinheit.Checked
        _Options.IsNachweissicherheit = chkNachweissicherheit.Checked
        _Options.IsSubstrat = chkSubstrat.Checked
        _Options.IsSubstratzustand = chkSubstratzustand.Checked
        _Options.IsTraegerbaum = chkTraegerbaum.Checked
        _Options.IsDeckung = chkDeckungsgrad.Checked
        _Options.IsAnzahlBluehend = chkBluehend.Checked
        _Options.IsAnzahlMaennlichWeiblich = chkAnzahl_maennlich.Checked
        _Options.IsAnzahlDetails = chkDetails.Checked
    End Sub
#End Region

End Class
End Namespace
