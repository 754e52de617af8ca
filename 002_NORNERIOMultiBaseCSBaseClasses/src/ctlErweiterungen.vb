''' <summary>
''' A user control that lets the user choose which program modules are shown and set a few options:
''' alphabetic sort, an automatic or fixed year, and FFH settings. Edits are held in a
''' clsAddInSettings object until Store persists them. Setting Application creates or rebinds that
''' settings object; LoadData then enables checkboxes by app type and edition and, on its first run
''' since the last reset, calls ReadSettings to copy the settings into the controls. The change
''' handlers write control values back and mark the control dirty, except while ReadSettings is
''' filling the controls. A BirdBase database or edition forces a fixed pattern on the module
''' checkboxes and leaves the matching settings untouched.
''' </summary>
Public Class ctlErweiterungen

#Region "Eigenschaften"

#Region "Felder"

    ''' <summary>
    ''' Created on the first assignment of Application and reused afterwards, so pending edits
    ''' survive a later change of application.
    ''' </summary>
    Private _Options As clsAddInSettings = Nothing
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Set by any handled user edit and cleared only by Store; Store does nothing while it is
    ''' False.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' True while ReadSettings fills the controls, so the change handlers fired by those
    ''' assignments neither mark the control dirty nor write back to the settings.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Keeps LoadData from reloading settings into the controls after the first time, so unsaved
    ''' edits are not overwritten; Store and the BirdBase checkbox handler clear it to force a
    ''' reload.
    ''' </summary>
    Private _ReadSettings As Boolean = False

#End Region ' Felder

    Private ReadOnly Property IsBirdBase() As Boolean
        Get
            ' Case-insensitive substring test, so a database named "Test_BIRDBASE" also counts.
            If _App.Database.DataBaseName.ToLower.Contains("birdbase") Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property IsBirdBaseZentrale() As Boolean
        Get
            ' Both the BirdBase edition and the right to edit BirdBase places are required.
            If (_App.Version.AppEdition = clsEnums.eAppEdition.BirdBase) AndAlso _App.UserRights.AllowEditBirdBaseOrte Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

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
            ' On a later assignment the existing settings object is kept and only pointed at the
            ' new application.
            If _Options Is Nothing Then
                _Options = New clsAddInSettings(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

#End Region ' Eigenschaften

    ''' <summary>
    ''' Settings are not read here; LoadData must be called before the controls show stored values.
    ''' </summary>
    Sub New(ByVal Application As clsApplication)
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem Aufruf "InitializeComponent()" hinzu.
        Me.Application = Application
    End Sub

    Public Sub LoadData()
        ' Without an application nothing is enabled or read.
        If _App Is Nothing Then Return

        ' Everything is re-enabled first because LoadData runs again after Store and after
        ' BirdBase toggles, so the restrictions below must reflect only the current app type and
        ' edition.
        chkShowMonitoringWolf.Enabled = True
        chkShowMonitoring.Enabled = True
        chkShowErweiterungen.Enabled = True
        chkShowEingabe.Enabled = True
        chkShowGruppenansicht.Enabled = True
        chkShowBatBase.Enabled = True
        chkShowKarte.Enabled = True
        chkShowBirdBase.Enabled = True
        chkShowWebTileKarte.Enabled = True
        chkShowFischkataster.Enabled = True
        chkJahrAutomatisch.Enabled = True
        chkShowTaxaPflege.Enabled = True
        txtJahr.Enabled = True

        ' The Home edition disables the wolf monitoring, fish register, automatic year, taxa
        ' maintenance and year controls.
        If _App.Version.AppType = clsEnums.eAppType.Home Then
            Header1.Values.Description = "Einige Optionen sind in der MultiBaseCS Home-Edition nicht verfügbar."
            Header2.Values.Description = "Dieses Funktionsmerkmal ist in der MultiBaseCS Home-Edition nicht verfügbar."

            chkShowMonitoringWolf.Enabled = False
            chkShowFischkataster.Enabled = False
            chkJahrAutomatisch.Enabled = False
            chkShowTaxaPflege.Enabled = False
            txtJahr.Enabled = False
        End If

        Select Case Application.Version.AppEdition
            Case clsEnums.eAppEdition.BirdBase
                ' A BirdBase edition that cannot switch edition also locks the module checkboxes,
                ' including BirdBase itself; the map and taxa maintenance checkboxes stay usable.
                If Not Application.Version.CanChangeAppEdition Then
                    chkShowEingabe.Enabled = False
                    chkShowGruppenansicht.Enabled = False
                    chkShowMonitoringWolf.Enabled = False
                    chkShowMonitoring.Enabled = False
                    chkShowErweiterungen.Enabled = False
                    chkShowBatBase.Enabled = False
                    chkShowFischkataster.Enabled = False
                    chkShowBirdBase.Enabled = False
                End If
        End Select

        ' Later calls only refresh the enabled states and keep whatever the user has typed.
        If _ReadSettings Then Return

        ReadSettings()
    End Sub

    Public Sub Store()
        If _HasChanged Then
            _Options.Store()
            _HasChanged = False
            _ReadSettings = False
            ' Reloads the controls from the stored settings after saving.
            LoadData()
        End If
    End Sub

    Private Sub ReadSettings()
        Dim bStatus As Boolean

        _NoToDo = True

        ' Restoring this value at the end keeps reading settings from ever changing the dirty
        ' state.
        bStatus = _HasChanged

        chkSortAlphabetic.Checked = _Options.IsSortAlphabetic

        chkJahrAutomatisch.Checked = _Options.IsJahrAutomatisch
        txtJahr.Value = _Options.Jahr

        txtFFHLRTMaxArtenForCheckboxes.Value = _Options.FFHLRTMaxArtenForCheckboxes

        chkUseFFHBewertungTGs.Checked = _Options.FFHUseBewertungTGs

        ' Both BirdBase branches show only the BirdBase module, whatever the stored choices are.
        If IsBirdBaseZentrale Then
            chkShowEingabe.Checked = False
            chkShowBatBase.Checked = False
            chkShowBirdBase.Checked = True
            chkShowErweiterungen.Checked = False
            chkShowGruppenansicht.Checked = False
            chkShowMonitoringWolf.Checked = False
            chkShowFischkataster.Checked = False
            chkShowMonitoring.Checked = False
        ElseIf IsBirdBase Then
            chkShowEingabe.Checked = False
            chkShowBatBase.Checked = False
            chkShowBirdBase.Checked = True
            chkShowErweiterungen.Checked = False
            chkShowGruppenansicht.Checked = False
            chkShowMonitoringWolf.Checked = False
            chkShowFischkataster.Checked = False
            chkShowMonitoring.Checked = False
        Else
            chkShowEingabe.Checked = _Options.IsShowModul_Eingabe_Opt
            chkShowBatBase.Checked = _Options.IsShowModul_BatBase_Opt
            chkShowBirdBase.Checked = _Options.IsShowModul_BirdBase_Opt
            chkShowErweiterungen.Checked = _Options.IsShowModul_Erweiterungen_Opt
            chkShowGruppenansicht.Checked = _Options.IsShowModul_Gruppenansicht_Opt
            chkShowMonitoringWolf.Checked = _Options.IsShowModul_MonitoringWolf_Opt
            chkShowFischkataster.Checked = _Options.IsShowModul_Fischkataster_Opt
            chkShowMonitoring.Checked = _Options.IsShowModul_Monitoring_Opt
        End If
        ' These four are read from the settings in every case, BirdBase or not.
        chkShowWebTileKarte.Checked = _Options.IsShowModul_WebTileKarte
        chkShowKarte.Checked = _Options.IsShowModul_Karte
        chkShowOrteUndGebiete.Checked = _Options.IsShowModul_OrteUndGebiete
        chkShowTaxaPflege.Checked = _Options.IsShowModul_TaxaPflege

        _HasChanged = bStatus

        _NoToDo = False

        _ReadSettings = True
    End Sub

    ''' <summary>
    ''' One handler for most checkboxes; it copies the state of every control, not just the sender,
    ''' into the settings. chkShowBirdBase has its own handler.
    ''' </summary>
    Private Sub ControlChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSortAlphabetic.CheckedChanged, _
                chkJahrAutomatisch.CheckedChanged, _
                chkShowEingabe.CheckedChanged, chkShowBatBase.CheckedChanged, chkShowOrteUndGebiete.CheckedChanged, _
                    chkShowErweiterungen.CheckedChanged, chkShowGruppenansicht.CheckedChanged, chkShowKarte.CheckedChanged, _
                    chkShowMonitoringWolf.CheckedChanged, chkShowMonitoring.CheckedChanged, _
                    chkShowFischkataster.CheckedChanged, chkShowWebTileKarte.CheckedChanged, chkShowTaxaPflege.CheckedChanged, _
                        chkUseFFHBewertungTGs.CheckedChanged


        If _NoToDo Then Return

        _HasChanged = True

        _Options.IsSortAlphabetic = chkSortAlphabetic.Checked

        _Options.IsJahrAutomatisch = chkJahrAutomatisch.Checked


        ' In BirdBase setups the forced checkbox states are not written back, so the stored module
        ' choices stay as they were.
        If (Not IsBirdBase) AndAlso (Not IsBirdBaseZentrale) Then
            _Options.IsShowModul_Eingabe_Opt = chkShowEingabe.Checked
            _Options.IsShowModul_BatBase_Opt = chkShowBatBase.Checked
            _Options.IsShowModul_BirdBase_Opt = chkShowBirdBase.Checked
            _Options.IsShowModul_Erweiterungen_Opt = chkShowErweiterungen.Checked
            _Options.IsShowModul_Gruppenansicht_Opt = chkShowGruppenansicht.Checked
            _Options.IsShowModul_Monitoring_Opt = chkShowMonitoring.Checked
            _Options.IsShowModul_MonitoringWolf_Opt = chkShowMonitoringWolf.Checked
            _Options.IsShowModul_Fischkataster_Opt = chkShowFischkataster.Checked
        End If
        _Options.IsShowModul_Karte = chkShowKarte.Checked
        _Options.IsShowModul_WebTileKarte = chkShowWebTileKarte.Checked
        _Options.IsShowModul_OrteUndGebiete = chkShowOrteUndGebiete.Checked
        _Options.IsShowModul_TaxaPflege = chkShowTaxaPflege.Checked

        _Options.FFHUseBewertungTGs = chkUseFFHBewertungTGs.Checked

    End Sub

    ''' <summary>
    ''' Besides recording the choice, it clears _ReadSettings and reruns LoadData, so all controls
    ''' are refilled from _Options, which already holds the new value outside BirdBase setups.
    ''' </summary>
    Private Sub chkShowBirdBase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowBirdBase.CheckedChanged
        If _NoToDo Then Return

        _HasChanged = True

        If (Not IsBirdBase) AndAlso (Not IsBirdBaseZentrale) Then
            _Options.IsShowModul_BirdBase_Opt = chkShowBirdBase.Checked
        End If

        _ReadSettings = False
        LoadData()
    End Sub

    Private Sub GroupPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupPanel.MouseWheel
        If _App IsNot Nothing Then
            ' The Home edition gets no custom wheel scrolling.
            If _App.Version.AppType = clsEnums.eAppType.Home Then Return
        End If
        Dim myPoint As Point

        ' The getter returns negative offsets while the setter expects positive ones, hence the
        ' negation. Example: scrolled 120 pixels down reads Y = -120; a wheel-up Delta of 120 has
        ' sign 1, so Y = 120 - 50 = 70, scrolling up by 50 pixels.
        myPoint = GroupPanel.AutoScrollPosition
        myPoint.X = -myPoint.X
        myPoint.Y = -myPoint.Y - Math.Sign(e.Delta) * 50

        GroupPanel.AutoScrollPosition = myPoint
    End Sub

    Private Sub SelectPanelForScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Selecting the panel when the control becomes visible gives it focus, so it receives the
        ' mouse wheel events.
        If Me.Visible Then
            GroupPanel.Select()	' siehe http://www.codeproject.com/Tips/721628/AutoScrollGotcha
        End If
    End Sub

    Private Sub ValueChanged() Handles txtJahr.ValueChanged, txtFFHLRTMaxArtenForCheckboxes.ValueChanged
        If _NoToDo Then Return

        _HasChanged = True

        ' Only numeric values are copied into the settings, but the control is marked dirty even
        ' when a value is skipped.
        If IsNumber(txtJahr.Value) Then _Options.Jahr = txtJahr.Value
        If IsNumber(txtFFHLRTMaxArtenForCheckboxes.Value) Then _Options.FFHLRTMaxArtenForCheckboxes = txtFFHLRTMaxArtenForCheckboxes.Value
    End Sub

End Class
