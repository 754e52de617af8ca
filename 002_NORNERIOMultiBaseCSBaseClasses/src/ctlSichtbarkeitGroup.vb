' A user control that shows a group of visibility flags of a view settings object as checkboxes
' and writes user changes back to it. Setting Application, which the constructor does, creates or
' rebinds the settings object. LoadData then copies the flags into the checkboxes once. Any
' checkbox change marks the control as changed and copies every checkbox back, and Store persists
' the settings only if such a change happened. The scroll panel moves 50 pixels per wheel notch
' and takes focus when the control becomes visible, so it receives wheel events.
Option Strict On
Option Explicit On

Imports NORNERIO.MultiBaseCS.Components
Public Class ctlSichtbarkeitGroup

    ''' <summary>
    ''' Created in the Application setter; LoadData, ControlChanged and Store all dereference it, so
    ''' Application must be assigned before any of them runs.
    ''' </summary>
    Private _Options As clsViewControlSettingsGroup = Nothing
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' The first assignment creates the settings object; later assignments only rebind the existing
    ''' one, so flags already edited in it are kept.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            'Code
            _App = Value

            If _Options Is Nothing Then
                _Options = New clsViewControlSettingsGroup(_App)
            Else
                _Options.Application = _App
            End If

        End Set
    End Property

    ''' <summary>
    ''' Set on the first user change after loading and never reset here; Store relies on it to skip
    ''' persisting unchanged settings.
    ''' </summary>
    Private _HasChanged As Boolean = False

    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    ''' <summary>
    ''' True while LoadData assigns checkboxes, so the CheckedChanged events raised by those
    ''' assignments neither mark the control as changed nor copy half-loaded checkbox values back
    ''' over the stored flags.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Makes LoadData run only once, so the checkboxes are not reloaded over user edits.
    ''' </summary>
    Private _ReadSettings As Boolean = False

    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application
    End Sub

    Public Sub LoadData()
        ' Later calls return at once, even if Application was rebound after the first load.
        If Me._ReadSettings Then Exit Sub
        Me._NoToDo = True

        Me.chkAllochthonie.Checked = Me._Options.IsAllochthonie
        Me.chkBluehend.Checked = Me._Options.IsAnzahlBluehend
        Me.chkDetails.Checked = Me._Options.IsAnzahlDetails
        Me.chkAnzahl_maennlich.Checked = Me._Options.IsAnzahlMaennlichWeiblich
        Me.chkBestimmer.Checked = Me._Options.IsBestimmer
        Me.chkNachweistyp.Checked = Me._Options.IsNachweistyp
        Me.chkEinheit.Checked = Me._Options.IsEinheit
        Me.chkNachweissicherheit.Checked = Me._Options.IsNachweissicherheit
        Me.chkVerhalten.Checked = Me._Options.IsVerhalten
        Me.chkReproduktion.Checked = Me._Options.IsReproduktion
        Me.chkQualitaet.Checked = Me._Options.IsQualitaet
        Me.chkAnzahl.Checked = Me._Options.IsAnzahl
        Me.chkWeitereBeobachter.Checked = Me._Options.IsWeitereBeobachter
        Me.chkHerausgabe.Checked = Me._Options.IsHerausgabe
        Me.chkSammlung.Checked = Me._Options.IsSammlung
        Me.chkFlagService.Checked = Me._Options.IsFlagService
        Me.chkQuelle.Checked = Me._Options.IsQuelle
        Me.chkHerkunft.Checked = Me._Options.IsHerkunft
        Me.chkVerwendung.Checked = Me._Options.IsVerwendung
        Me.chkBiotop.Checked = Me._Options.IsBiotop
        Me.chkHoehe.Checked = Me._Options.IsHoehe
        Me.chkRegion.Checked = Me._Options.IsRegion
        Me.chkSynonymeNummer.Checked = Me._Options.IsSynonymeNummer
        Me.chkDatumsgenauigkeit.Checked = Me._Options.IsDatumsgenauigkeit
        Me.chkShapeInfo.Checked = Me._Options.IsShapeInformationen
        Me.chkAlter.Checked = Me._Options.IsAlter
        Me.chkSubstrat.Checked = Me._Options.IsSubstrat
        Me.chkSubstratzustand.Checked = Me._Options.IsSubstratzustand
        Me.chkTraegerbaum.Checked = Me._Options.IsTraegerbaum
        Me.chkDeckungsgrad.Checked = Me._Options.IsDeckung

        ' Cleared only after every checkbox is assigned; resetting it earlier would let the
        ' remaining assignments trigger write-back of stale values.
        Me._NoToDo = False
        Me._ReadSettings = True
    End Sub

    Public Sub Store()
        'Code
        If _HasChanged Then _Options.Store()
    End Sub

    ''' <summary>
    ''' Copies every checkbox rather than only the sender, so after any single change the settings
    ''' object matches the whole panel.
    ''' </summary>
    Private Sub ControlChanged(sender As Object, e As EventArgs) _
        Handles chkBestimmer.CheckedChanged, chkNachweistyp.CheckedChanged,
                chkEinheit.CheckedChanged, chkVerhalten.CheckedChanged, chkReproduktion.CheckedChanged,
                chkQualitaet.CheckedChanged, chkBluehend.CheckedChanged, chkAnzahl_maennlich.CheckedChanged,
                chkDetails.CheckedChanged, chkAllochthonie.CheckedChanged, chkAnzahl.CheckedChanged,
                chkWeitereBeobachter.CheckedChanged, chkHerausgabe.CheckedChanged, chkSammlung.CheckedChanged,
                chkFlagService.CheckedChanged, chkHerkunft.CheckedChanged, chkQuelle.CheckedChanged,
                chkVerwendung.CheckedChanged, chkBiotop.CheckedChanged, chkHoehe.CheckedChanged,
                chkRegion.CheckedChanged, chkNachweissicherheit.CheckedChanged, chkDatumsgenauigkeit.CheckedChanged,
                chkShapeInfo.CheckedChanged, chkAlter.CheckedChanged, chkSubstrat.CheckedChanged,
                chkSubstratzustand.CheckedChanged, chkTraegerbaum.CheckedChanged, chkDeckungsgrad.CheckedChanged,
            chkSynonymeNummer.CheckedChanged
        'Code
        If _NoToDo Then Exit Sub

        _HasChanged = True

        _Options.IsAllochthonie = Me.chkAllochthonie.Checked
        _Options.IsAnzahlBluehend = Me.chkBluehend.Checked
        _Options.IsAnzahlDetails = Me.chkDetails.Checked
        _Options.IsAnzahlMaennlichWeiblich = Me.chkAnzahl_maennlich.Checked
        _Options.IsBestimmer = Me.chkBestimmer.Checked
        _Options.IsNachweistyp = Me.chkNachweistyp.Checked
        _Options.IsEinheit = Me.chkEinheit.Checked
        _Options.IsNachweissicherheit = Me.chkNachweissicherheit.Checked
        _Options.IsVerhalten = Me.chkVerhalten.Checked
        _Options.IsReproduktion = Me.chkReproduktion.Checked
        _Options.IsQualitaet = Me.chkQualitaet.Checked
        _Options.IsAnzahl = Me.chkAnzahl.Checked
        _Options.IsWeitereBeobachter = Me.chkWeitereBeobachter.Checked
        _Options.IsHerausgabe = Me.chkHerausgabe.Checked
        _Options.IsSammlung = Me.chkSammlung.Checked
        _Options.IsFlagService = Me.chkFlagService.Checked
        _Options.IsQuelle = Me.chkQuelle.Checked
        _Options.IsHerkunft = Me.chkHerkunft.Checked
        _Options.IsVerwendung = Me.chkVerwendung.Checked
        _Options.IsHoehe = Me.chkHoehe.Checked
        _Options.IsBiotop = Me.chkBiotop.Checked
        _Options.IsRegion = Me.chkRegion.Checked
        _Options.IsSynonymeNummer = Me.chkSynonymeNummer.Checked
        _Options.IsDatumsgenauigkeit = Me.chkDatumsgenauigkeit.Checked
        _Options.IsShapeInformationen = Me.chkShapeInfo.Checked
        _Options.IsAlter = Me.chkAlter.Checked
        _Options.IsSubstrat = Me.chkSubstrat.Checked
        _Options.IsSubstratzustand = Me.chkSubstratzustand.Checked
        _Options.IsTraegerbaum = Me.chkTraegerbaum.Checked
        _Options.IsDeckung = Me.chkDeckungsgrad.Checked
    End Sub


    ''' <summary>
    ''' AutoScrollPosition reads back as negative offsets but is set with positive ones, hence the
    ''' negation. For example, if the panel is scrolled 200 down, the getter gives Y = -200. Wheel
    ''' up (Delta 120, sign 1) gives 200 - 50 = 150, and wheel down (Delta -120) gives 250.
    ''' </summary>
    Private Sub GroupPanel_MouseWheel(sender As Object, e As MouseEventArgs) _
        Handles GroupPanel.MouseWheel
        'Deklarationen
        Dim p As Point

        p = GroupPanel.AutoScrollPosition

        p.X = -p.X 'bleibt gleich
        p.Y = -p.Y - Math.Sign(e.Delta) * 50

        GroupPanel.AutoScrollPosition = p

    End Sub
    ''' <summary>
    ''' Focusing the panel whenever the control is shown lets it receive MouseWheel events without a
    ''' click first.
    ''' </summary>
    Private Sub SelectPanelForScroll(sender As Object, e As EventArgs) _
        Handles Me.VisibleChanged
        If Me.Visible Then GroupPanel.Select()
    End Sub
End Class
