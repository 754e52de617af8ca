' A settings page of checkboxes that mirror the IsPreserve flags of a clsNewDataPreserveFields
' object and writes them back when asked. LoadData creates the options object on first use and
' copies each flag into its checkbox. Any checkbox change copies every checkbox back into the
' options and records a change. Store saves only when a change was recorded, then clears it.
' Synonyme adds extra search words for three of the checkboxes.
Namespace DevEx

Public Class ctlNewDataPreserveFields

    ''' <summary>
    ''' Stays Nothing until LoadData succeeds, so Store and ControlChanged do nothing before the
    ''' first load.
    ''' </summary>
    Private _Options As clsNewDataPreserveFields = Nothing
    ''' <summary>
    ''' Set after a complete load so later LoadData calls return at once and do not overwrite
    ''' checkboxes the user has already edited.
    ''' </summary>
    Private _Gelesen As Boolean = False

    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Zu erhaltende Felder"
        End Get
    End Property
    Public Overrides ReadOnly Property Symbol As NORNERIO.Standard.RessourcenFiles.eIcons32
        Get
            Return Standard.RessourcenFiles.eIcons32.Controllistentext32x32
        End Get
    End Property

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Initialisierungen unterhalb von InitializeComponent() vornehmen.
        Me.Application = Application

    End Sub

    Public Overrides Sub LoadData()
        If _Gelesen Then Return
        ' Without an application nothing is loaded and _Gelesen stays False, so a later call can
        ' still load.
        If App Is Nothing Then Return
        If _Options Is Nothing Then
            _Options = New clsNewDataPreserveFields(App)
        Else
            ' Keeps the existing flags and only rebinds the object to the current application.
            _Options.Application = App
        End If

        ' Setting Checked below raises CheckedChanged, and ControlChanged checks Laedt first.
        ' Without this guard, loading would count as a user change and copy half-loaded checkbox
        ' states into the options.
        Laedt = True
        chkDatum.Checked = _Options.IsPreserveDatum
        chkBeobachter.Checked = _Options.IsPreserveBeobachter
        chkBestimmer.Checked = _Options.IsPreserveBestimmer
        chkWeitereBeobachter.Checked = _Options.IsPreserveWeitereBeobachter
        chkSammlung.Checked = _Options.IsPreserveSammlung
        chkQuelle.Checked = _Options.IsPreserveQuelle
        chkHerkunft.Checked = _Options.IsPreserveHerkunft
        chkOrtsinformationen.Checked = _Options.IsPreserveOrtsdaten
        chkOrtsbezeichnung.Checked = _Options.IsPreserveOrtsbezeichnung
        chkRegion.Checked = _Options.IsPreserveRegion
        chkBiotop.Checked = _Options.IsPreserveBiotop
        chkArt.Checked = _Options.IsPreserveArt
        chkNachweistyp.Checked = _Options.IsPreserveNachweistyp
        chkVerhalten.Checked = _Options.IsPreserveVerhalten
        chkReproduktion.Checked = _Options.IsPreserveReproduktion
        chkQuartiertyp.Checked = _Options.IsPreserveQuartiertyp
        chkSubstrat.Checked = _Options.IsPreserveSubstrat
        chkSubstratzustand.Checked = _Options.IsPreserveSubstratzustand
        chkTraegerbaum.Checked = _Options.IsPreserveTraegerbaum
        chkDeckungsgrad.Checked = _Options.IsPreserveDeckungsgrad
        chkAnzahl.Checked = _Options.IsPreserveAnzahl
        chkEinheit.Checked = _Options.IsPreserveEinheit
        chkBemerkung.Checked = _Options.IsPreserveBemerkung
        Laedt = False
        ' Only reached after every checkbox is filled, so an early return above leaves the page
        ' loadable again.
        _Gelesen = True

    End Sub

    Public Overrides Sub Store()

        ' Nothing is saved if the page was never loaded or no checkbox changed since the last
        ' save.
        If (_Options Is Nothing) OrElse Not HasChanged Then Return
        _Options.Store()
        ' Clears the change mark so a second Store call without new edits does not save again.
        VergissAenderung()

    End Sub

    Protected Overrides Function Synonyme() As Generic.Dictionary(Of String, String)
        ' The base entries are extended. Dictionary.Add throws an ArgumentException if the base
        ' already holds one of these checkbox names as a key.
        Dim result = MyBase.Synonyme()

        result.Add("chkOrtsinformationen", "Fundort Koordinaten Ortsdaten uebernehmen")
        result.Add("chkArt", "Taxon Spezies uebernehmen wiederholen")
        result.Add("chkQuartiertyp", "Fledermaus Quartier Winterquartier")

        Return result

    End Function

    Private Sub ControlChanged(sender As System.Object, e As EventArgs) Handles _
            chkDatum.CheckedChanged, chkBeobachter.CheckedChanged, chkBestimmer.CheckedChanged, chkWeitereBeobachter.CheckedChanged _
            , chkSammlung.CheckedChanged, chkQuelle.CheckedChanged, chkHerkunft.CheckedChanged, chkOrtsinformationen.CheckedChanged _
            , chkOrtsbezeichnung.CheckedChanged, chkRegion.CheckedChanged, chkBiotop.CheckedChanged, chkArt.CheckedChanged, chkNachweistyp.CheckedChanged _
            , chkVerhalten.CheckedChanged, chkReproduktion.CheckedChanged, chkQuartiertyp.CheckedChanged, chkSubstrat.CheckedChanged, chkSubstratzustand.CheckedChanged _
            , chkTraegerbaum.CheckedChanged, chkDeckungsgrad.CheckedChanged, chkAnzahl.CheckedChanged, chkEinheit.CheckedChanged, chkBemerkung.CheckedChanged

        ' Ignores the events raised while LoadData fills the checkboxes.
        If Laedt Then Return
        If _Options Is Nothing Then Return
        ' All 23 flags are copied back, not just the sender's, so the options always match the
        ' whole page after any single change.
        MerkeAenderung()
        _Options.IsPreserveDatum = chkDatum.Checked
        _Options.IsPreserveBeobachter = chkBeobachter.Checked
        _Options.IsPreserveBestimmer = chkBestimmer.Checked
        _Options.IsPreserveWeitereBeobachter = chkWeitereBeobachter.Checked
        _Options.IsPreserveSammlung = chkSammlung.Checked
        _Options.IsPreserveQuelle = chkQuelle.Checked
        _Options.IsPreserveHerkunft = chkHerkunft.Checked
        _Options.IsPreserveOrtsdaten = chkOrtsinformationen.Checked
        _Options.IsPreserveOrtsbezeichnung = chkOrtsbezeichnung.Checked
        _Options.IsPreserveRegion = chkRegion.Checked
        _Options.IsPreserveBiotop = chkBiotop.Checked
        _Options.IsPreserveArt = chkArt.Checked
        _Options.IsPreserveNachweistyp = chkNachweistyp.Checked
        _Options.IsPreserveVerhalten = chkVerhalten.Checked
        _Options.IsPreserveReproduktion = chkReproduktion.Checked
        _Options.IsPreserveQuartiertyp = chkQuartiertyp.Checked
        _Options.IsPreserveSubstrat = chkSubstrat.Checked
        _Options.IsPreserveSubstratzustand = chkSubstratzustand.Checked
        _Options.IsPreserveTraegerbaum = chkTraegerbaum.Checked
        _Options.IsPreserveDeckungsgrad = chkDeckungsgrad.Checked
        _Options.IsPreserveAnzahl = chkAnzahl.Checked
        _Options.IsPreserveEinheit = chkEinheit.Checked
        _Options.IsPreserveBemerkung = chkBemerkung.Checked

    End Sub

End Class
End Namespace
