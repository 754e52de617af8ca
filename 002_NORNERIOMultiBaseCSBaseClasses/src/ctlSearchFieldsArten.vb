''' <summary>
''' A user control that shows a set of search-field option flags held by a clsSearchFieldsArten
''' object as checkboxes, and writes every flag back whenever the user toggles any checkbox.
''' Application must be set before use (the constructor does it), because it creates or retargets
''' the options object. LoadData fills the checkboxes once, with change handling suppressed, and
''' Store persists the options only after a user edit. The control also scrolls its panel with the
''' mouse wheel and focuses that panel when it becomes visible.
''' </summary>
Public Class ctlSearchFieldsArten

  Private _Options As clsSearchFieldsArten = Nothing
  Private _App As clsApplication = Nothing

  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      _App = value
      ' The options object is created on the first assignment only. Later assignments just
      ' retarget it, so flags already edited are kept.
      If (_Options Is Nothing) Then
        _Options = New clsSearchFieldsArten(_App)
      Else
        _Options.Application = _App
      End If
    End Set
  End Property

  Private _HasChanged As Boolean = False
  ''' <summary>
  ''' While this is True, ControlChanged ignores CheckedChanged events, so loading the checkboxes in
  ''' LoadData does not mark the control as changed.
  ''' </summary>
  Private _NoToDo As Boolean = False
  Public ReadOnly Property HasChanged() As Boolean
    Get
      Return _HasChanged
    End Get
  End Property

  Public Sub New(Application As clsApplication)
    InitializeComponent()
    Me.Application = Application
  End Sub


  Private _ReadSettings As Boolean = False
  Public Function LoadData() As Boolean
    ' After the first load, later calls leave the checkboxes untouched, even if the options were
    ' changed elsewhere.
    If (_ReadSettings) Then Return True
    _NoToDo = True
    chkSystemCode.Checked = _Options.UseSystemCode
    chkSynonyme.Checked = _Options.UseSynonyme
    chkArtWissenschaftlich.Checked = _Options.UseArtWissenschaftlich
    chkCodeEU.Checked = _Options.UseCode_EU
    chkArtKuerzelBatBase.Checked = _Options.UseArtKuerzelBatBase
    chkBfNCode.Checked = _Options.UseBfN_Code
    chkEuring.Checked = _Options.UseEuring
    chkEUNomen.Checked = _Options.UseEUNomen

    chkArtKuerzel.Checked = _Options.UseArtKuerzel
    chkSysCode.Checked = _Options.UseSysCode
    chkAutor.Checked = _Options.UseAutor
    chkArtKuerzelGattungArt.Checked = _Options.UseKuerzelGattungArt

    chkArtBirdBase.Checked = _Options.UseArtBirdBase
    chkArtWissenschaftlichUntergattung.Checked = _Options.UseArtSubgenus
    chkArtDeutsch.Checked = _Options.UseArtDeutsch
    chkwwSysCode.Checked = _Options.UseWWSysCode
    chkArtGerman.Checked = _Options.UseArtGerman
    _NoToDo = False
    _ReadSettings = True
    Return True
  End Function

  Public Sub Store()
    ' Nothing is persisted unless a checkbox was toggled by the user after loading.
    If (_HasChanged = False) Then Exit Sub
    _Options.Store()
  End Sub

  Private Sub ControlChanged(sender As Object, e As EventArgs) Handles _
    chkArtDeutsch.CheckedChanged,
    chkwwSysCode.CheckedChanged,
    chkArtGerman.CheckedChanged,
    chkEUNomen.CheckedChanged,
    chkArtWissenschaftlichUntergattung.CheckedChanged,
    chkCodeEU.CheckedChanged,
    chkSystemCode.CheckedChanged,
    chkEuring.CheckedChanged,
    chkBfNCode.CheckedChanged,
    chkSysCode.CheckedChanged,
    chkArtKuerzelGattungArt.CheckedChanged,
    chkAutor.CheckedChanged,
    chkArtKuerzel.CheckedChanged,
    chkArtKuerzelBatBase.CheckedChanged,
    chkArtBirdBase.CheckedChanged,
    chkSynonyme.CheckedChanged,
    chkArtWissenschaftlich.CheckedChanged
    If _NoToDo = True Then Exit Sub
    _HasChanged = True

    ' Any single toggle copies all flags, not just the one clicked, so the options object always
    ' matches every checkbox.
    _Options.UseSystemCode = chkSystemCode.Checked
    _Options.UseSynonyme = chkSynonyme.Checked
    _Options.UseEUNomen = chkEUNomen.Checked
    _Options.UseArtWissenschaftlich = chkArtWissenschaftlich.Checked
    _Options.UseCode_EU = chkCodeEU.Checked
    _Options.UseArtKuerzelBatBase = chkArtKuerzelBatBase.Checked
    _Options.UseBfN_Code = chkBfNCode.Checked
    _Options.UseEuring = chkEuring.Checked

    _Options.UseArtKuerzel = chkArtKuerzel.Checked
    _Options.UseSysCode = chkSysCode.Checked
    _Options.UseAutor = chkAutor.Checked
    _Options.UseKuerzelGattungArt = chkArtKuerzelGattungArt.Checked

    _Options.UseArtBirdBase = chkArtBirdBase.Checked
    _Options.UseArtSubgenus = chkArtWissenschaftlichUntergattung.Checked
    _Options.UseArtDeutsch = chkArtDeutsch.Checked
    _Options.UseWWSysCode = chkwwSysCode.Checked
    _Options.UseArtGerman = chkArtGerman.Checked
  End Sub

  Private Sub GroupPanel_MouseWheel(sender As Object, e As MouseEventArgs) Handles GroupPanel.MouseWheel
    Dim p As Point = GroupPanel.AutoScrollPosition
    ' AutoScrollPosition is read back as negative offsets but must be set as positive ones, hence
    ' the negation. For example, a read of (0,-200) with Delta 120 gives Math.Sign 1 and sets Y to
    ' 150, while Delta -120 sets it to 250. The step is always 50 pixels, whatever the wheel
    ' magnitude.
    p.X = -p.X
    p.Y = -p.Y - Math.Sign(e.Delta) * 50
    GroupPanel.AutoScrollPosition = p
  End Sub

  Private Sub SelectPanelForScroll(sender As Object, e As EventArgs) Handles Me.VisibleChanged
    ' Selecting the panel gives it focus so that mouse wheel events reach GroupPanel_MouseWheel.
    If (Me.Visible) Then GroupPanel.Select()
  End Sub

End Class
