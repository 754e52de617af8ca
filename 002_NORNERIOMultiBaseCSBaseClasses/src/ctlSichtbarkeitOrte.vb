' A user control that shows one checkbox per visibility option for locations and keeps them in
' step with a clsViewControlSettingsOrte object. The object is created when Application is first
' set, which the constructor does, so it exists before LoadData runs. LoadData copies the option
' values into the checkboxes once. After that, any checkbox change writes every checkbox back into
' the options and marks the control as changed. Store saves the options only after such a change.
Imports NORNERIO.MultiBaseCS.Tables

Public Class ctlSichtbarkeitOrte

    Private _Options As clsViewControlSettingsOrte = Nothing
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Set only by a user-driven checkbox change, never by loading, and never reset here.
    ''' </summary>
    Private _HasChanged As Boolean = False
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' After the first load, LoadData does nothing, so later calls cannot overwrite the user's
    ''' unsaved edits.
    ''' </summary>
    Private _ReadSettings As Boolean = False

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value

            ' The first assignment creates the options. Later assignments hand the new application
            ' to the same object, so values already edited stay in place.
            If _Options Is Nothing Then
                _Options = New clsViewControlSettingsOrte(_App)
            Else
                _Options.Application = _App
            End If

        End Set
    End Property
    Public ReadOnly Property HasChanged As Boolean
        Get
            Return _HasChanged
        End Get
    End Property
    ''' <summary>
    ''' Assigning through the property rather than the field ensures _Options exists before LoadData
    ''' uses it.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        InitializeComponent()
        Me.Application = Application
    End Sub

    Public Sub LoadData()
        If _ReadSettings Then Exit Sub

        ' Setting Checked raises CheckedChanged. Without this flag, each assignment would mark the
        ' control as changed and copy half-loaded checkbox states back into the options.
        _NoToDo = True

        chkBetreuer.Checked = _Options.IsBetreuer
        chkBiberrevierdetail.Checked = _Options.IsBiberrevierdetail
        chkEigentuemer.Checked = _Options.IsEigentuemer
        chkEinzugsgebiet.Checked = _Options.IsEinzugsgebiet
        chkGewaesser.Checked = _Options.IsGewaesser
        chkGewaessertyp.Checked = _Options.IsGewaessertyp
        chkGueltigkeit.Checked = _Options.IsGueltigkeit
        chkKastennummer.Checked = _Options.IsKastennummer
        chkKastentyp.Checked = _Options.IsKastentyp
        chkLandschaftstyp.Checked = _Options.IsLandschaftstyp
        chkNaturraum.Checked = _Options.IsNaturraum
        chkOrtsstatus.Checked = _Options.IsOrtsstatus
        chkPaechter.Checked = _Options.IsPaechter
        chkSyncronisation.Checked = _Options.IsSynchronisation
        chkSchutzwuerdigkeit.Checked = _Options.IsSchutzwuerdigkeit

        _NoToDo = False
        _ReadSettings = True

    End Sub

    ''' <summary>
    ''' If no box was changed by the user, nothing is written.
    ''' </summary>
    Public Sub Store()
        If _HasChanged Then _Options.Store()
    End Sub

    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkBetreuer.CheckedChanged,
                                                                         chkBiberrevierdetail.CheckedChanged,
                                                                         chkEigentuemer.CheckedChanged,
                                                                         chkEinzugsgebiet.CheckedChanged,
                                                                         chkGewaesser.CheckedChanged,
                                                                         chkGewaessertyp.CheckedChanged,
                                                                         chkGueltigkeit.CheckedChanged,
                                                                         chkKastennummer.CheckedChanged,
                                                                         chkKastentyp.CheckedChanged,
                                                                         chkLandschaftstyp.CheckedChanged,
                                                                         chkNaturraum.CheckedChanged,
                                                                         chkOrtsstatus.CheckedChanged,
                                                                         chkPaechter.CheckedChanged,
                                                                         chkSyncronisation.CheckedChanged,
                                                                         chkSchutzwuerdigkeit.CheckedChanged
        If _NoToDo Then Exit Sub

        _HasChanged = True

        ' All fifteen states are copied on every event, not just the sender's, so one handler
        ' serves every checkbox.
        _Options.IsBetreuer = chkBetreuer.Checked
        _Options.IsBiberrevierdetail = chkBiberrevierdetail.Checked
        _Options.IsEigentuemer = chkEigentuemer.Checked
        _Options.IsEinzugsgebiet = chkEinzugsgebiet.Checked
        _Options.IsGewaesser = chkGewaesser.Checked
        _Options.IsGewaessertyp = chkGewaessertyp.Checked
        _Options.IsGueltigkeit = chkGueltigkeit.Checked
        _Options.IsKastennummer = chkKastennummer.Checked
        _Options.IsKastentyp = chkKastentyp.Checked
        _Options.IsLandschaftstyp = chkLandschaftstyp.Checked
        _Options.IsNaturraum = chkNaturraum.Checked
        _Options.IsOrtsstatus = chkOrtsstatus.Checked
        _Options.IsPaechter = chkPaechter.Checked
        _Options.IsSynchronisation = chkSyncronisation.Checked
        _Options.IsSchutzwuerdigkeit = chkSchutzwuerdigkeit.Checked

    End Sub

    Private Sub GroupPanel_MouseWheel(sender As Object, e As MouseEventArgs) Handles GroupPanel.MouseWheel
        ' AutoScrollPosition reads back as negative offsets but must be set with positive ones,
        ' hence the sign flips. Example: at 100 pixels down, the read gives Y = -100. A wheel-up
        ' delta of 120 sets 100 - 50 = 50, while a wheel-down delta of -120 sets 150.
        Dim point As Point = Me.GroupPanel.AutoScrollPosition
        point.X = -point.X
        point.Y = -point.Y - Math.Sign(e.Delta) * 50
        GroupPanel.AutoScrollPosition = point
    End Sub

    ''' <summary>
    ''' Selecting the panel gives it focus, so it receives the mouse-wheel events handled above.
    ''' </summary>
    Private Sub SelectPanelForScroll(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then Me.GroupPanel.Select()
    End Sub
End Class
