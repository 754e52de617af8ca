' Provides the settings page for how finding points are drawn on the map, bound to a
' clsMapViewSettings object kept in _Options. Setting Application creates that object on first use
' and later only rebinds it, so values already edited are kept. LoadData adjusts the page for the
' Home edition, fills the combos and reads the stored settings into the controls once. While
' ReadSettings fills the controls, _NoToDo stops ControlChanged from writing back, and Store
' persists _Options only when a user edit has set _HasChanged.
Imports NORNERIO.Standard.Components

Partial Public Class ctlFundpunktanzeige
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Set only by ControlChanged after a user edit; ReadSettings puts back its value from before
    ''' loading, so loading alone never counts as a change.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' Set while ReadSettings fills the controls so the CheckedChanged events this raises are
    ''' ignored.
    ''' </summary>
    Private _NoToDo As Boolean = False
    ''' <summary>
    ''' Becomes True after the first ReadSettings, so later LoadData calls keep the values currently
    ''' in the controls and in _Options.
    ''' </summary>
    Private _ReadSettings As Boolean = False
    Private _ControlFilled As Boolean = False

    Public ReadOnly Property [HasChanged] As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    ''' <summary>
    ''' Replacing the application keeps the existing settings object and only passes it the new
    ''' value, so unsaved values in _Options survive.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            If _Options Is Nothing Then
                _Options = New clsMapViewSettings(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property is assigned after InitializeComponent, so the controls exist and _Options is
    ''' ready before LoadData is called.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        InitializeComponent()
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' Call this before showing the page; it can be called again, because the combos are filled and
    ''' the settings read only while their flags are False.
    ''' </summary>
    Public Sub LoadData()

        If Not _App Is Nothing Then
            ' Without an application object the edition check is skipped and every option stays
            ' available.
            If _App.Version.AppType = clsEnums.eAppType.Home Then
                Header1.Values.Description = "Einige Optionen sind in der MultiBaseCS Home-Edition nicht verfügbar."
                Header2.Values.Description = "Einige Optionen sind in der MultiBaseCS Home-Edition nicht verfügbar."
                Header3.Values.Description = "Dieses Funktionsmerkmal ist in der MultiBaseCS Home-Edition nicht verfügbar."
                ' Only the control's direct children are checked, so a control tagged NoHome
                ' inside a panel or group is not disabled by this loop. Both sides are
                ' upper-cased, so the tag match ignores case.
                For Each c As Control In Me.Controls
                    If Not c.Tag Is Nothing Then
                        If clsGlobalFunctions.NZ(c.Tag.ToString.ToUpper, "") = "NoHome".ToUpper Then
                            c.Enabled = False
                        End If
                    End If
                Next

                ' The size, colour and gradient rows for 16, 64 and 256 and every period control
                ' are switched off one by one, since they are not covered by the tag loop.
                Header3.Visible = False
                lbl16.Enabled = False
                lbl64.Enabled = False
                lbl256.Enabled = False
                cboSize16.Enabled = False
                cboSize64.Enabled = False
                cboSize256.Enabled = False
                cboColor16.Enabled = False
                cboColor64.Enabled = False
                cboColor256.Enabled = False
                chkVerlauf16.Enabled = False
                chkVerlauf64.Enabled = False
                chkVerlauf256.Enabled = False

                lblZeitraum1.Enabled = False
                lblZeitraum2.Enabled = False
                lblZeitraum3.Enabled = False
                lblZeitraum4.Enabled = False

                lblZeitraum1.Visible = False
                lblZeitraum2.Visible = False
                lblZeitraum3.Visible = False
                lblZeitraum4.Visible = False

                txtZeitraum1.Enabled = False
                txtZeitraum2.Enabled = False
                txtZeitraum3.Enabled = False
                txtZeitraum4.Enabled = False
                txtZeitraum1.Visible = False
                txtZeitraum2.Visible = False
                txtZeitraum3.Visible = False
                txtZeitraum4.Visible = False

                lblZeitraumEx1.Enabled = False
                lblZeitraumEx2.Enabled = False
                lblZeitraumEx3.Enabled = False
                lblZeitraumEx4.Enabled = False
                lblZeitraumEx5.Enabled = False

                cboSizeZeitraum0.Enabled = False
                cboSizeZeitraum1.Enabled = False
                cboSizeZeitraum2.Enabled = False
                cboSizeZeitraum3.Enabled = False
                cboSizeZeitraum4.Enabled = False

                cboColorZeitraum0.Enabled = False
                cboColorZeitraum1.Enabled = False
                cboColorZeitraum2.Enabled = False
                cboColorZeitraum3.Enabled = False
                cboColorZeitraum4.Enabled = False

                chkVerlaufZeitraum0.Enabled = False
                chkVerlaufZeitraum1.Enabled = False
                chkVerlaufZeitraum2.Enabled = False
                chkVerlaufZeitraum3.Enabled = False
                chkVerlaufZeitraum4.Enabled = False

                cboColorDiagramm.Enabled = False
                ' The panel is shortened to 480 because the period text boxes above are hidden.
                GroupPanel.Height = 480

            End If
        End If

        ' These period gradient boxes are hidden in every edition, but ReadSettings still does not
        ' set them and ControlChanged does not handle them.
        lblZeitraumVerlauf.Visible = False
        chkVerlaufZeitraum0.Visible = False
        chkVerlaufZeitraum1.Visible = False
        chkVerlaufZeitraum2.Visible = False
        chkVerlaufZeitraum3.Visible = False
        chkVerlaufZeitraum4.Visible = False

        ' FillCombos runs before ReadSettings so the combos already hold their items when their
        ' values are set.
        If _ControlFilled = False Then FillCombos()

        If _ReadSettings = True Then Exit Sub
        ReadSettings()

    End Sub

    ''' <summary>
    ''' Copies every value from _Options into the controls. It must run with _NoToDo set, or each
    ''' CheckedChanged would mark the page changed and write half-loaded values back.
    ''' </summary>
    Private Sub ReadSettings()
        _NoToDo = True
        Dim oldChanged As Boolean = _HasChanged

        chkKartenbeschriftung.Checked = _Options.IsAutoMapCaption
        chkLegende.Checked = _Options.IsAutoMapLegend

        cboColorTKGitter.Value = _Options.TKGitterColor
        cboLineSize.Value = _Options.TKGitterSize

        ' The first box shows one less than the first stored year, so a stored Zeitraum_Jahr_1 of
        ' 10 shows 9 in box 1 and 10 in box 2. Boxes 3 and 4 take Jahr_2 and Jahr_3 without any
        ' offset.
        txtZeitraum1.Value = _Options.Zeitraum_Jahr_1 - 1
        txtZeitraum2.Value = _Options.Zeitraum_Jahr_1
        txtZeitraum3.Value = _Options.Zeitraum_Jahr_2
        txtZeitraum4.Value = _Options.Zeitraum_Jahr_3

        cboSizeZeitraum0.Value = _Options.Zeitraum_PointSize_0
        cboSizeZeitraum1.Value = _Options.Zeitraum_PointSize_1
        cboSizeZeitraum2.Value = _Options.Zeitraum_PointSize_2
        cboSizeZeitraum3.Value = _Options.Zeitraum_PointSize_3
        cboSizeZeitraum4.Value = _Options.Zeitraum_PointSize_4

        cboColorZeitraum0.Value = _Options.Zeitraum_Color_0
        cboColorZeitraum1.Value = _Options.Zeitraum_Color_1
        cboColorZeitraum2.Value = _Options.Zeitraum_Color_2
        cboColorZeitraum3.Value = _Options.Zeitraum_Color_3
        cboColorZeitraum4.Value = _Options.Zeitraum_Color_4

        cboColorDiagramm.Value = _Options.MapDiagramColor

        chkVerlauf0.Checked = _Options.PointVerlauf_0
        chkVerlauf1.Checked = _Options.PointVerlauf_1
        chkVerlauf2.Checked = _Options.PointVerlauf_2
        chkVerlauf4.Checked = _Options.PointVerlauf_4
        chkVerlauf16.Checked = _Options.PointVerlauf_16
        chkVerlauf64.Checked = _Options.PointVerlauf_64
        chkVerlauf256.Checked = _Options.PointVerlauf_256

        cboColor0.Value = _Options.PointColor_0
        cboColor1.Value = _Options.PointColor_1
        cboColor2.Value = _Options.PointColor_2
        cboColor4.Value = _Options.PointColor_4
        cboColor16.Value = _Options.PointColor_16
        cboColor64.Value = _Options.PointColor_64
        cboColor256.Value = _Options.PointColor_256

        cboSize0.Value = _Options.PointSize_0
        cboSize1.Value = _Options.PointSize_1
        cboSize2.Value = _Options.PointSize_2
        cboSize4.Value = _Options.PointSize_4
        cboSize16.Value = _Options.PointSize_16
        cboSize64.Value = _Options.PointSize_64
        cboSize256.Value = _Options.PointSize_256

        ' Restores the flag from before loading, so reading again does not hide or invent an
        ' earlier user change.
        _HasChanged = oldChanged
        _ReadSettings = True
        _NoToDo = False

    End Sub

    ''' <summary>
    ''' Does nothing until a user edit has been made, so opening and closing the page writes
    ''' nothing.
    ''' </summary>
    Public Sub Store()
        If _HasChanged = False Then Exit Sub
        _Options.Store()
    End Sub

    ''' <summary>
    ''' Handles only the check boxes; any event from them writes the state of all of them into
    ''' _Options, so which box raised it does not matter.
    ''' </summary>
    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkKartenbeschriftung.CheckedChanged, chkLegende.CheckedChanged, chkVerlauf0.CheckedChanged, chkVerlauf1.CheckedChanged, chkVerlauf2.CheckedChanged, chkVerlauf4.CheckedChanged, chkVerlauf16.CheckedChanged, chkVerlauf64.CheckedChanged, chkVerlauf256.CheckedChanged
        If _NoToDo = True Then Exit Sub
        _HasChanged = True

        _Options.IsAutoMapCaption = chkKartenbeschriftung.Checked
        _Options.IsAutoMapLegend = chkLegende.Checked

        _Options.PointVerlauf_0 = chkVerlauf0.Checked
        _Options.PointVerlauf_1 = chkVerlauf1.Checked
        _Options.PointVerlauf_2 = chkVerlauf2.Checked
        _Options.PointVerlauf_4 = chkVerlauf4.Checked
        _Options.PointVerlauf_16 = chkVerlauf16.Checked
        _Options.PointVerlauf_64 = chkVerlauf64.Checked
        _Options.PointVerlauf_256 = chkVerlauf256.Checked

    End Sub

End Class
