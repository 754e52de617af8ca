' Shows the add-in settings as checkboxes and a year field, copies them into a clsAddInSettings
' object, and persists them only after a user edit. Setting Application creates or rebinds the
' settings object and enables BirdBase or MonitoringWolf depending on the host version. LoadData
' then applies Home edition limits and fills the controls once through ReadSettings. While the
' controls are being filled, _NoToDo silences the change handlers. Afterwards each edit sets
' _HasChanged and writes the control values into the settings, and Store saves them only when
' _HasChanged is true.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses


Public Class ctlErweiterungen

    '===========================================================================
    '== Variablen
    '===========================================================================
#Region "Variablen"

    Private _Options As clsAddInSettings = Nothing
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Set only by the change handlers while they are not suppressed; Store skips saving while it
    ''' is false.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' True while ReadSettings assigns control values, so the CheckedChanged and ValueChanged
    ''' handlers exit instead of treating those assignments as user edits.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Becomes true after the first successful ReadSettings, so later LoadData calls keep the
    ''' values currently on screen rather than reloading them.
    ''' </summary>
    Private _ReadSettings As Boolean = False

#End Region


    '===========================================================================
    '== Eigenschaften
    '===========================================================================
#Region "Eigenschaften"

    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value

            ' The first assignment creates the settings object from the application; later
            ' assignments only rebind it, so values already edited are kept.
            If _Options Is Nothing Then
                _Options = New clsAddInSettings(_App)
            Else
                _Options.Application = _App
            End If


            'Einstellungen über den CS-Versionsstand anpassen
            If _App.Version.Version_Major = 3 And _App.Version.Version_Minor > 8 Then
                Me.chkShowBirdBase.Enabled = True
                Me.chkShowMonitoringWolf.Enabled = False
            Else
                Me.chkShowBirdBase.Enabled = False
                Me.chkShowMonitoringWolf.Enabled = True
            End If

        End Set
    End Property

#End Region


    '===========================================================================
    '== Sub New
    '===========================================================================
#Region "Sub New"

    Public Sub New(ByVal Application As clsApplication)
         'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Assigning through the property runs its setter, so the settings object exists and the
        ' version-dependent checkboxes are set before LoadData is called.
        Me.Application = Application

        'Fügt Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

#End Region


    ' =============================================================================
    ' = Funktionen und Subs
    ' =============================================================================
#Region "Funktionen und Subs"


    Public Function LoadData() As Boolean
        Try
            'Prüfen, ob in der Home-Edition
            If Not _App Is Nothing Then
                ' This runs after the version check in the Application setter, so in the Home
                ' edition MonitoringWolf stays disabled even where the setter enabled it.
                If _App.Version.AppType = NORNERIO.Standard.BaseClasses.clsApplicationVersion.clsApplicationType.HomeEdition Then
                    Me.Header1.Values.Description = _
                        "Einige Optionen sind in der MultiBaseCS Home-Edition nicht verfügbar."

                    Me.Header2.Values.Description = _
                        "Dieses Funktionsmerkmal ist in der MultiBaseCS Home-Edition nicht verfügbar."

                    Me.chkShowGis.Enabled = False
                    Me.chkShowMonitoringWolf.Enabled = False
                    Me.chkShowMonitoring.Enabled = False

                    Me.chkShowWebTileKarte.Enabled = True

                    Me.chkJahrAutomatisch.Enabled = False
                    Me.lblJahr.Enabled = False
                    Me.txtJahr.Enabled = False
                End If
            End If

            ' The Home edition limits above are applied on every call, but the controls are filled
            ' from the settings only once.
            If _ReadSettings Then
                Return True
            Else
                Return ReadSettings()
            End If

        Catch ex As Exception
            ' Any exception, including one from ReadSettings or the Home edition checks, is
            ' reported as False instead of propagating.
            Return False

        End Try
    End Function

    Public Function Store() As Boolean
        Try
            ' When nothing was edited, nothing is written and the call still counts as success.
            If _HasChanged Then
                Return _Options.Store()
            Else
                Return True
            End If

        Catch ex As Exception
            Return False

        End Try
    End Function


    Private Function ReadSettings() As Boolean
        Dim vSave As Boolean = False

        Try
            _NoToDo = True
            ' The dirty flag is saved here and restored below, so loading the controls can never
            ' leave the page marked as changed.
            vSave = _HasChanged

            Me.chkSortAlphabetic.Checked = _Options.IsSortAlphabetic
            Me.chkJahrAutomatisch.Checked = _Options.IsJahrAutomatisch
            Me.txtJahr.Value = _Options.Jahr

            Me.chkShowBatBase.Checked = _Options.IsShowModul_BatBase
            Me.chkShowBirdBase.Checked = _Options.IsShowModul_BirdBase
            Me.chkShowErweiterungen.Checked = _Options.IsShowModul_Erweiterungen
            Me.chkShowGis.Checked = _Options.IsShowModul_Gis
            Me.chkShowGruppenansicht.Checked = _Options.IsShowModul_Gruppenansicht
            Me.chkShowMonitoringWolf.Checked = _Options.IsShowModul_MonitoringWolf
            Me.chkShowMonitoring.Checked = _Options.IsShowModul_Monitoring
            Me.chkShowZusatzfelder.Checked = _Options.IsShowModul_Zusatzfelder
            Me.chkShowWebTileKarte.Checked = _Options.IsShowModul_WebTileKarte
            Me.chkShowKarte.Checked = _Options.IsShowModul_Karte
            Me.chkShowEingabe.Checked = _Options.IsShowModul_Eingabe

            _HasChanged = vSave
            _NoToDo = False
            _ReadSettings = True
            Return True

        Catch ex As Exception
            ' On failure, suppression is lifted so later edits are still tracked, and
            ' _ReadSettings stays false so the next LoadData tries again.
            _NoToDo = False
            Return False

        End Try
    End Function

    
    ''' <summary>
    ''' Whichever checkbox fires, all checkbox states are copied into the settings, so one handler
    ''' covers every box and the settings always match the screen. The year is handled separately in
    ''' ValueChanged.
    ''' </summary>
    Private Sub ControlChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles chkSortAlphabetic.CheckedChanged, _
                chkJahrAutomatisch.CheckedChanged, _
                chkShowErweiterungen.CheckedChanged, _
                chkShowMonitoring.CheckedChanged, _
                chkShowMonitoringWolf.CheckedChanged, _
                chkShowBatBase.CheckedChanged, _
                chkShowGis.CheckedChanged, _
                chkShowGruppenansicht.CheckedChanged, _
                chkShowZusatzfelder.CheckedChanged, _
                chkShowWebTileKarte.CheckedChanged, _
                chkShowKarte.CheckedChanged, _
                chkShowEingabe.CheckedChanged, _
                chkShowBirdBase.CheckedChanged

        If _NoToDo Then Exit Sub
        _HasChanged = True

        _Options.IsSortAlphabetic = Me.chkSortAlphabetic.Checked
        _Options.IsJahrAutomatisch = Me.chkJahrAutomatisch.Checked

        _Options.IsShowModul_Eingabe = Me.chkShowEingabe.Checked
        _Options.IsShowModul_BatBase = Me.chkShowBatBase.Checked
        _Options.IsShowModul_BirdBase = Me.chkShowBirdBase.Checked
        _Options.IsShowModul_Erweiterungen = Me.chkShowErweiterungen.Checked
        _Options.IsShowModul_Karte = Me.chkShowKarte.Checked
        _Options.IsShowModul_Gis = Me.chkShowGis.Checked
        _Options.IsShowModul_Gruppenansicht = Me.chkShowGruppenansicht.Checked
        _Options.IsShowModul_Monitoring = Me.chkShowMonitoring.Checked
        _Options.IsShowModul_MonitoringWolf = Me.chkShowMonitoringWolf.Checked
        _Options.IsShowModul_Zusatzfelder = Me.chkShowZusatzfelder.Checked
        _Options.IsShowModul_WebTileKarte = Me.chkShowWebTileKarte.Checked

    End Sub



    Private Sub GroupPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupPanel.MouseWheel
        'Scrollen mit dem Rad

        'Bei der Home-Edition
        If Not _App Is Nothing Then
            ' In the Home edition the panel does not scroll with the wheel.
            If _App.Version.AppType = clsApplicationVersion.clsApplicationType.HomeEdition Then Exit Sub
        End If

        Dim vLocation As Point = Me.GroupPanel.AutoScrollPosition
        vLocation.X = -vLocation.X
        ' AutoScrollPosition is read back as negative offsets but is set with positive ones, so
        ' both coordinates are negated. At offset 200, wheel up (Delta +120) gives Y = 200 - 50 =
        ' 150, and wheel down gives 250. Only the sign of Delta counts, so each event moves the
        ' panel 50 pixels.
        vLocation.Y = -vLocation.Y - Math.Sign(e.Delta) * 50
        Me.GroupPanel.AutoScrollPosition = vLocation

    End Sub

    Private Sub SelectPanelForScroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        'Damit ein IME das Scrollen in diesem Steuerelement erlaubt, muss es eine Active Control sein.
        If Me.Visible Then
            ' This runs every time the control becomes visible, so focus returns to the panel
            ' after each switch back to this page.
            Me.GroupPanel.Select()
        End If

    End Sub


    Private Sub ValueChanged() Handles txtJahr.ValueChanged
        If _NoToDo Then Exit Sub
        _HasChanged = True

        ' Like the checkboxes, the year is written into the settings at once, except while
        ' ReadSettings is loading it.
        _Options.Jahr = txtJahr.Value

    End Sub


#End Region

End Class
