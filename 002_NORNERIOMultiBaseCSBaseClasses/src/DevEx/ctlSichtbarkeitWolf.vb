Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
''' <summary>
''' Optionen zur Sichtbarkeit der Eingabefelder und Sachdatentabs im Riegel Monitoring Wolf
''' </summary>
Public Class ctlSichtbarkeitWolf
    Inherits ctlOptionsseite

    ''' <summary>
    ''' Die Einstellungen zur Sichtbarkeit aller Eingabefelder und Sachdatentabs
    ''' </summary>
    Private _Options As clsViewControlSettingsWolf = Nothing

    ''' <summary>
    ''' Wird auf True gesetzt, sobald die Daten gelesen wurden.
    ''' </summary>
    Private _Gelesen As Boolean = False

#Region "Konstruktoren"

    ''' <summary>
    ''' Parameterloser Konstruktor. Nur für den Designer und den Constraint New:
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Initialisierender Konstruktor
    ''' </summary>
    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Sichtbarkeit im Modul Wolf"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As eIcons32
        Get
            Return eIcons32.Wolf_32
        End Get
    End Property

#End Region

#Region "Laden der Optionen und der Oberfläche"

    ''' <summary>
    ''' Liest die Optionen ein und zeigt sie in den Steuerelement an.
    ''' </summary>
    Public Overrides Sub LoadData()
        ' Loads only once. Later calls keep the unsaved choices the user has made.
        If _Gelesen = True Then Exit Sub
        If App Is Nothing Then Exit Sub

        ' Reuses an existing options object and only refreshes Application, so values set by
        ' ControlChanged are kept.
        If _Options Is Nothing Then
            _Options = New clsViewControlSettingsWolf(App)
        Else
            _Options.Application = App
        End If

        ' Suppresses ControlChanged while the boxes are filled, so loading neither flags a change
        ' nor writes values back. It must be reset after the last box.
        Laedt = True

        'Einlesen:
        chkBestimmer.Checked = _Options.IsBestimmer
        chkKoordinaten.Checked = _Options.IsKoordinaten
        chkTerritorium.Checked = _Options.IsTerritorium
        chkQualitaet.Checked = _Options.IsQualitaet
        chkWeitereBeobachter.Checked = _Options.IsWeitereBeobachter
        chkHerausgabe.Checked = _Options.IsHerausgabe
        chkSammlung.Checked = _Options.IsSammlung
        chkQuelle.Checked = _Options.IsQuelle
        chkHerkunft.Checked = _Options.IsHerkunft
        chkVerwendung.Checked = _Options.IsVerwendung
        chkAktenzeichen.Checked = _Options.IsAktenzeichen


        chkShapeInfo.Checked = _Options.IsShapeInformationen

        Laedt = False
        _Gelesen = True

    End Sub

#End Region

#Region "Oberfläche speichern"

    ''' <summary>
    ''' Übernimmt die Einstellungen vom Steuerelement und schreibt sie auf die Platte.
    ''' </summary>
    Public Overrides Sub Store()
        If _Options Is Nothing Then
            Exit Sub
        End If
        ' Unchanged options are not written.
        If Not HasChanged Then Exit Sub

        _Options.Store()

        VergissAenderung()
    End Sub

    Protected Overrides Function Synonyme() As Dictionary(Of String, String)

        Dim _Anderes As Dictionary(Of String, String) = MyBase.Synonyme()

        ' Keys come from NameOf, so they follow a renamed control. Dictionary.Add throws if the
        ' base already holds the same key.
        _Anderes.Add(NameOf(chkBestimmer), "Wolf Canis lupus Monitoring Feld ausblenden einblenden")
        _Anderes.Add(NameOf(chkShapeInfo), "Wolf Shapefile Geometrie Sachdaten")
        _Anderes.Add(NameOf(chkTerritorium), "Wolf Rudel Revier Streifgebiet")

        Return _Anderes

    End Function

#End Region

    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles _
        chkVerwendung.CheckedChanged,
        chkHerkunft.CheckedChanged,
        chkQualitaet.CheckedChanged,
        chkHerausgabe.CheckedChanged,
        chkSammlung.CheckedChanged,
        chkQuelle.CheckedChanged,
        chkWeitereBeobachter.CheckedChanged,
        chkBestimmer.CheckedChanged,
        chkKoordinaten.CheckedChanged,
        chkTerritorium.CheckedChanged,
        chkShapeInfo.CheckedChanged,
        chkAktenzeichen.CheckedChanged

        'Änderungsbehandlung:
        If Laedt Then Exit Sub
        ' Events before LoadData has created _Options are ignored.
        If _Options Is Nothing Then Exit Sub

        ' Store writes only when HasChanged is set, so the change is flagged before the values are
        ' copied.
        MerkeAenderung()

        ' Every event copies all twelve boxes, so one change syncs them all. A new box needs a
        ' line here, in LoadData and in the Handles list.
        _Options.IsBestimmer = chkBestimmer.Checked
        _Options.IsQualitaet = chkQualitaet.Checked
        _Options.IsWeitereBeobachter = chkWeitereBeobachter.Checked
        _Options.IsHerausgabe = chkHerausgabe.Checked
        _Options.IsSammlung = chkSammlung.Checked
        _Options.IsQuelle = chkQuelle.Checked
        _Options.IsHerkunft = chkHerkunft.Checked
        _Options.IsVerwendung = chkVerwendung.Checked
        _Options.IsTerritorium = chkTerritorium.Checked
        _Options.IsKoordinaten = chkKoordinaten.Checked
        _Options.IsShapeInformationen = chkShapeInfo.Checked
        _Options.IsAktenzeichen = chkAktenzeichen.Checked

    End Sub

End Class
End Namespace
