''' <summary>
''' A user control whose ten check boxes show and edit visibility flags kept in a settings object
''' tied to the application. Assigning Application creates that settings object, so it must happen
''' before LoadData. LoadData copies the flags into the boxes once. Any later box change copies
''' every box back into the settings and marks the control as changed. Store persists the settings
''' only when such a change happened.
''' </summary>
Public Class ctlSichtbarkeitFischotter


  Private _Options As clsViewControlSettingsFischotter = Nothing
  Private _App As clsApplication = Nothing
  Private _HasChanged As Boolean = False

  ''' <summary>
  ''' Set while LoadData fills the boxes, so ControlChanged ignores those programmatic changes and
  ''' loading is not counted as a user edit.
  ''' </summary>
  Private _NoToDo As Boolean = False
  ''' <summary>
  ''' Set after the first load, so later LoadData calls return at once and keep the user's unsaved
  ''' box states.
  ''' </summary>
  Private _ReadSettings As Boolean = False

  Public Sub New(ByVal Application As clsApplication)
    ' Dieser Aufruf ist erforderlich.
    Call Me.InitializeComponent()
    Me.Application = Application
    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
  End Sub

  Public Property Application() As clsApplication
    Get
      Return (_App)
    End Get
    Set(value As clsApplication)
      _App = value
      ' The settings object is created on the first assignment only; later assignments just rebind
      ' it and keep its flags.
      If IsNothing(_Options) = True Then
        _Options = New clsViewControlSettingsFischotter(_App)
      Else
        _Options.Application = _App
      End If
    End Set
  End Property

  Public ReadOnly Property HasChanged As Boolean
    Get
      Return (_HasChanged)
    End Get
  End Property


  Public Sub LoadData()
    If _ReadSettings = True Then Return

    _NoToDo = True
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
    _NoToDo = False
    _ReadSettings = True
  End Sub

  Public Sub Store()
    If _HasChanged Then _Options.Store()
  End Sub

  Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkBestimmer.CheckedChanged, chkHerausgabe.CheckedChanged, chkHerkunft.CheckedChanged, chkQualitaet.CheckedChanged, chkQuelle.CheckedChanged, chkSammlung.CheckedChanged, chkVerwendung.CheckedChanged, chkWeitereBeobachter.CheckedChanged, chkKoordinaten.CheckedChanged, chkShapeInfo.CheckedChanged
    If _NoToDo Then Return

    _HasChanged = True

    ' All ten flags are copied, not just the sender's, so the settings always mirror the whole set
    ' of boxes.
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

  Private Sub GroupPanel_MouseWheel(sender As Object, e As MouseEventArgs) Handles GroupPanel.MouseWheel
    ' AutoScrollPosition reads back negative offsets but must be set with positive ones, hence the
    ' negation. Each wheel event moves 50 pixels by sign. For example, a reading of (0,-100) with
    ' Delta 120 becomes (0,50), which scrolls up.
    Dim A As Point = Me.GroupPanel.AutoScrollPosition
    A.X = -A.X
    A.Y = -A.Y - Math.Sign(e.Delta) * 50
    Me.GroupPanel.AutoScrollPosition = A
  End Sub

  Private Sub SelectPanelForScroll(sender As Object, e As EventArgs) Handles Me.VisibleChanged
    ' Gives the panel focus when the control is shown, so its MouseWheel handler receives wheel
    ' input.
    If Me.Visible = True Then Me.GroupPanel.Select()
  End Sub

End Class
