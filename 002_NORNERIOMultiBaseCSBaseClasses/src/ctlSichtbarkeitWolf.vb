''' <summary>
''' A user control that shows twelve checkboxes for whether fields are visible and mirrors them onto
''' a clsViewControlSettingsWolf object. The Application setter creates that object or updates its
''' application. LoadData copies the flags into the checkboxes once. Each checkbox change writes all
''' flags back and marks the control as changed, and Store persists them only after such a change.
''' The constructor sets Application, so _Options exists before LoadData or ControlChanged read it.
''' </summary>
Public Class ctlSichtbarkeitWolf

    Private _Options As clsViewControlSettingsWolf = Nothing
    Private _App As clsApplication = Nothing
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' True only while LoadData fills the checkboxes, so the CheckedChanged events that this
    ''' filling raises neither set _HasChanged nor write the flags back.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Set after the first LoadData, so later calls return early and don't overwrite checkbox edits
    ''' the user has not yet stored.
    ''' </summary>
    Private _ReadSettings As Boolean = False
    ''' <summary>
    ''' Anwendung (clsApplication) 
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' An existing settings object is only given the new application rather than replaced,
            ' so flags already edited are kept.
            If _Options Is Nothing Then
                _Options = New clsViewControlSettingsWolf(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing in the control resets this, so once a user change occurs it stays True.
    ''' </summary>
    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    ''' <summary>
    ''' Eigenschaften von Feldern "sichtbar" oder "nicht sichtbar"
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        InitializeComponent()

        Me.Application = Application
    End Sub

    Public Sub LoadData()

        If _ReadSettings Then
            Exit Sub
        End If

        _NoToDo = True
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
        _NoToDo = False

        _ReadSettings = True
    End Sub

    ''' <summary>
    ''' Einstellungen werden gespeichert
    ''' </summary>
    Public Sub Store()
        ' Without a user change since construction, nothing is written.
        If _HasChanged Then
            _Options.Store()
        End If
    End Sub

    Private Sub ControlChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTerritorium.CheckedChanged, chkQualitaet.CheckedChanged, chkVerwendung.CheckedChanged, chkKoordinaten.CheckedChanged, chkHerkunft.CheckedChanged, chkHerausgabe.CheckedChanged, chkBestimmer.CheckedChanged, chkWeitereBeobachter.CheckedChanged, chkSammlung.CheckedChanged, chkQuelle.CheckedChanged, chkShapeInfo.CheckedChanged, chkAktenzeichen.CheckedChanged

        If _NoToDo Then
            Exit Sub
        End If

        ' All twelve flags are copied, not just the sender's, so the options always match the full
        ' checkbox state.
        _HasChanged = True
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
    Private Sub GroupPanel_MouseWheel(sender As Object, e As MouseEventArgs) Handles GroupPanel.MouseWheel
        ' Panel samt Controls in Richtung des Mausrads verschieben
        Dim aktuell As Point = GroupPanel.AutoScrollPosition
        ' The AutoScrollPosition getter returns negative offsets and the setter expects positive
        ' ones. For example, at 120 pixels down the getter gives Y = -120. A wheel-up Delta of 120
        ' yields Y = 120 - 50 = 70, and a negative Delta yields 170.
        aktuell.X = -aktuell.X
        aktuell.Y = -aktuell.Y - Math.Sign(e.Delta) * 50
        GroupPanel.AutoScrollPosition = aktuell
    End Sub

    Private Sub SelectPanelForScroll(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            ' Focusing the panel lets it receive MouseWheel events, which the handler above needs.
            GroupPanel.Select()
        End If
    End Sub
End Class
