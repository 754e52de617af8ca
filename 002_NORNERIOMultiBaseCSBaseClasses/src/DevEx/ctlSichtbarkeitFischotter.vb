' An options page that shows ten checkboxes mirroring visibility flags of a settings object and
' writes the user's changes back to it. LoadData builds or rebinds the settings object on its
' first successful call and fills the checkboxes while Laedt is set, so the change handler ignores
' them. Each later toggle calls MerkeAenderung and copies all checkbox states into the settings
' object. Store persists the object only when HasChanged reports a change, then calls
' VergissAenderung.
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class ctlSichtbarkeitFischotter
    Inherits ctlOptionsseite

    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Sichtbarkeit im Modul Fischotter"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As eIcons32
        Get
            Return eIcons32.Fischotter
        End Get
    End Property

    ''' <summary>
    ''' Stays Nothing until LoadData runs with an App, so Store and ControlChanged do nothing before
    ''' the first load.
    ''' </summary>
    Dim _Options As clsViewControlSettingsFischotter = Nothing
    ''' <summary>
    ''' Set after a successful load; later LoadData calls return at once and keep checkbox states
    ''' the user has changed.
    ''' </summary>
    Dim _Gelesen As Boolean = False

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

    End Sub

    Public Overrides Sub LoadData()
        If _Gelesen Then Exit Sub
        ' Returning here leaves _Gelesen False, so a later call with an App set retries the load.
        If App Is Nothing Then Exit Sub

        If _Options Is Nothing Then
            _Options = New clsViewControlSettingsFischotter(App)
        Else
            _Options.Application = App
        End If

        ' Each assignment fires CheckedChanged; ControlChanged returns while Laedt is True, so
        ' filling the page is not recorded as a user change.
        Laedt = True
        chkBestimmer.Checked = _Options.IsBestimmer
        chkKoordinaten.Checked = _Options.IsKoordinaten
        chkQualitaet.Checked = _Options.IsQualitaet
        chkWeitereBeobachter.Checked = _Options.IsWeitereBeobachter
        chkHerausgabe.Checked = _Options.IsHerausgabe
        chkSammlung.Checked = _Options.IsSammlung
        chkQuelle.Checked = _Options.IsQuelle
        chkHerkunft.Checked = _Options.IsHerkunft
        chkVerwendung.Checked = _Options.IsVerwendung
        chkShapeInfo.Checked = _Options.IsShapeInformationen
        Laedt = False

        _Gelesen = True
    End Sub

    Public Overrides Sub Store()
        If _Options Is Nothing Then Exit Sub

        If HasChanged Then
            _Options.Store()
            VergissAenderung()
        End If
    End Sub


    Protected Overrides Function Synonyme() As Dictionary(Of String, String)
        ' Dictionary.Add throws if a key already exists, so these control names must not already
        ' be in the base entries.
        Dim ret = MyBase.Synonyme
        ret.Add(NameOf(chkBestimmer), "Fischotter Lutra lutra Monitoring Feld ausblenden einblenden")
        ret.Add(NameOf(chkShapeInfo), "Fischotter Shapefile Geometrie Sachdaten")
        ret.Add(NameOf(chkQuelle), "Fischotter Losung Nachweis Beleg")

        Return ret
    End Function

    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkBestimmer.CheckedChanged,
        chkHerkunft.CheckedChanged, chkHerausgabe.CheckedChanged, chkKoordinaten.CheckedChanged,
        chkQualitaet.CheckedChanged, chkQuelle.CheckedChanged, chkSammlung.CheckedChanged,
        chkShapeInfo.CheckedChanged, chkVerwendung.CheckedChanged, chkWeitereBeobachter.CheckedChanged

        If Laedt Then Exit Sub
        If _Options Is Nothing Then Exit Sub

        MerkeAenderung()

        ' All ten flags are copied on any single toggle, so the handler does not need to know
        ' which checkbox raised the event.
        _Options.IsBestimmer = chkBestimmer.Checked
        _Options.IsQualitaet = chkQualitaet.Checked
        _Options.IsWeitereBeobachter = chkWeitereBeobachter.Checked
        _Options.IsHerausgabe = chkHerausgabe.Checked
        _Options.IsSammlung = chkSammlung.Checked
        _Options.IsQuelle = chkQuelle.Checked
        _Options.IsHerkunft = chkHerkunft.Checked
        _Options.IsVerwendung = chkVerwendung.Checked
        _Options.IsKoordinaten = chkKoordinaten.Checked
        _Options.IsShapeInformationen = chkShapeInfo.Checked

    End Sub

End Class
End Namespace
