' An options page, derived from ctlOptionsseite, that lets the user pick which observation fields
' are required by showing a clsRequiredFields object as eighteen checkboxes. LoadData builds or
' rebinds that object, copies its flags into the boxes while Laedt is set so the change handler
' ignores them, and then marks the page as read. Each later toggle writes every flag back to the
' object and records a change. Store saves the object only when a change was recorded and then
' clears that record. Synonyme adds search words for three boxes to the base list.
Namespace DevEx
Public Class ctlPflichtfelder
    Inherits ctlOptionsseite


#Region "Titel"
    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Pflichtfelder"
        End Get
    End Property

#End Region

#Region "Symbol"

    Public Overrides ReadOnly Property Symbol As NORNERIO.Standard.RessourcenFiles.eIcons32
        Get
            Return NORNERIO.Standard.RessourcenFiles.eIcons32.Pflichtfelder_
        End Get
    End Property

#End Region

#Region "Hilfekapitel"
    Public Overrides ReadOnly Property Hilfekapitel As clsEnums.eHelpContext
        Get
            Return clsEnums.eHelpContext.Optionen_Pflichtfelder
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Holds the settings the checkboxes show. It stays Nothing until LoadData runs with an App,
    ''' and until then ControlChanged and Store return without doing anything.
    ''' </summary>
    Private _Options As clsRequiredFields = Nothing
    ''' <summary>
    ''' Set only after a full load, so later LoadData calls keep the user's unsaved checkbox state
    ''' instead of reloading it from the options object.
    ''' </summary>
    Private _Gelesen As Boolean = False

    ''' <summary>
    ''' Sets no Application, so LoadData returns early while App is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application
    End Sub

    Public Overrides Sub LoadData()
        If _Gelesen Then
            Return
        End If

        ' Without an application the options object cannot be built; _Gelesen stays False, so a
        ' later call can load again.
        If App Is Nothing Then
            Return
        End If
        ' An existing object is reused and only pointed at the current application, so flags
        ' already copied in by ControlChanged are kept.
        If _Options Is Nothing Then
            _Options = New clsRequiredFields(App)
        Else
            _Options.Application = App
        End If
        ' Laedt makes ControlChanged return at once; without it each assignment below would record
        ' a change and write half-loaded values back into _Options.
        Laedt = True
        chkDatum.Checked = _Options.Datum
        chkJahr.Checked = _Options.Jahr
        chkBeobachter.Checked = _Options.Beobachter
        chkBestimmer.Checked = _Options.Bestimmer
        chkQuelle.Checked = _Options.Quelle
        chkHerkunft.Checked = _Options.Herkunft
        chkHerausgabe.Checked = _Options.Herausgabe
        chkVerwendung.Checked = _Options.Verwendung
        chkOrt.Checked = _Options.Ortsbezeichnung
        chkKoordinaten.Checked = _Options.Koordinaten
        chkToleranz.Checked = _Options.Toleranz
        chkNachweistyp.Checked = _Options.Nachweistyp
        chkVerhalten.Checked = _Options.Verhalten
        chkQualitaet.Checked = _Options.Qualitaet
        chkReproduktion.Checked = _Options.Reproduktion
        chkGenauigkeitAnzahl.Checked = _Options.GenauigkeitAnzahl
        chkAnzahl.Checked = _Options.Anzahl
        chkEinheit.Checked = _Options.Einheit
        Laedt = False
        _Gelesen = True


    End Sub

    Public Overrides Sub Store()
        If _Options Is Nothing Then
            Return
        End If
        ' Nothing is written when no box was toggled since the last store, for example right after
        ' LoadData.
        If Not HasChanged Then
            Return
        End If
        _Options.Store()
        VergissAenderung()
    End Sub

#Region "Synonyme"
    ''' <summary>
    ''' Returns the base dictionary with extra keywords keyed by control name; Add throws if the
    ''' base already holds one of these keys.
    ''' </summary>
    Protected Overrides Function Synonyme() As Dictionary(Of String, String)
        Synonyme = MyBase.Synonyme
        Synonyme.Add("chkToleranz", "Unschaerfe Genauigkeit Radius Koordinate")

        Synonyme.Add("chkJahr", "Monat Jahr unscharfes Datum Zeitraum")
        Synonyme.Add("chkGenauigkeitAnzahl", "Schaetzung genau ungefaehr Individuenzahl")
    End Function
#End Region

    ''' <summary>
    ''' One handler for all eighteen boxes copies every checkbox, not just the sender, so _Options
    ''' matches the whole page after any single toggle.
    ''' </summary>
    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkDatum.CheckedChanged,
                                                                        chkJahr.CheckedChanged,
                                                                        chkBeobachter.CheckedChanged,
                                                                        chkBestimmer.CheckedChanged,
                                                                        chkQuelle.CheckedChanged,
                                                                        chkHerkunft.CheckedChanged,
                                                                        chkHerausgabe.CheckedChanged,
                                                                        chkVerwendung.CheckedChanged,
                                                                        chkOrt.CheckedChanged,
                                                                        chkKoordinaten.CheckedChanged,
                                                                        chkToleranz.CheckedChanged,
                                                                        chkNachweistyp.CheckedChanged,
                                                                        chkVerhalten.CheckedChanged,
                                                                        chkQualitaet.CheckedChanged,
                                                                        chkReproduktion.CheckedChanged,
                                                                        chkGenauigkeitAnzahl.CheckedChanged,
                                                                        chkAnzahl.CheckedChanged,
                                                                        chkEinheit.CheckedChanged
        If Laedt Then Return
        If _Options Is Nothing Then
            Return
        End If
        MerkeAenderung()
        _Options.Datum = chkDatum.Checked
        _Options.Jahr = chkJahr.Checked
        _Options.Beobachter = chkBeobachter.Checked
        _Options.Bestimmer = chkBestimmer.Checked
        _Options.Quelle = chkQuelle.Checked
        _Options.Herkunft = chkHerkunft.Checked
        _Options.Herausgabe = chkHerausgabe.Checked
        _Options.Verwendung = chkVerwendung.Checked
        _Options.Ortsbezeichnung = chkOrt.Checked
        _Options.Koordinaten = chkKoordinaten.Checked
        _Options.Toleranz = chkToleranz.Checked
        _Options.Nachweistyp = chkNachweistyp.Checked
        _Options.Verhalten = chkVerhalten.Checked
        _Options.Qualitaet = chkQualitaet.Checked
        _Options.Reproduktion = chkReproduktion.Checked
        _Options.GenauigkeitAnzahl = chkGenauigkeitAnzahl.Checked
        _Options.Anzahl = chkAnzahl.Checked
        _Options.Einheit = chkEinheit.Checked
    End Sub


End Class
End Namespace
