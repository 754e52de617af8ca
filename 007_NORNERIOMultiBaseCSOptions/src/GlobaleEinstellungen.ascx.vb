' A Windows Forms user control for map display options: automatic map caption and legend, grid
' colour and line width, point colours, sizes and gradients per count class, time-period
' colouring, and diagram appearance, all held in a clsMapViewSettings object. Assigning
' Application creates or rebinds that settings object. LoadData then locks restricted controls in
' the Home edition, fills the combo boxes once and copies the settings into the controls once
' through ReadSettings. Checkbox changes go back into the settings object through ControlChanged,
' which sets HasChanged, and Store persists the settings only when that flag is set.
Imports NORNERIO.Standard.Components

Partial Public Class ctlFundpunktanzeige
    Inherits System.Windows.Forms.UserControl

    ' Button Change/No Change
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' True once ControlChanged has written a checkbox state into the settings object; ReadSettings
    ''' saves and restores it, so loading alone never sets it.
    ''' </summary>
    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get

    End Property

    ' Optionen und Anwendung

    Public Property Application() As MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As MultiBaseCS.BaseClasses.clsApplication)

            ' The settings object is created on the first assignment; later assignments rebind the
            ' existing object, so values already held in it are kept.
            _App = value
            ' Setzen der Anwendung
            ' -------------------------------------
            If (_Options Is Nothing) Then
                _Options = New clsMapViewSettings(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Application setter runs after InitializeComponent, so the settings object exists before
    ''' LoadData or ReadSettings reads from it.
    ''' </summary>
    Public Sub New(ByVal Application As MultiBaseCS.BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

    End Sub

    Public Function LoadData() As Boolean
        Try

            ' The Home-edition restrictions apply only when an application is set; with _App being
            ' Nothing the restrictions are skipped and loading continues normally.
            If (Not _App Is Nothing) AndAlso (_App.Version.AppType = MultiBaseCS.BaseClasses.enumAnwendungstyp.atMultiBaseHome) Then
                Me.Header1.Values.Description = "Einige Optionen sind in der MultiBaseCS Home-Edition nicht verfügbar."
                Me.Header2.Values.Description = "Einige Optionen sind in der MultiBaseCS Home-Edition nicht verfügbar."
                Me.Header3.Values.Description = "Dieses Funktionsmerkmal ist in der MultiBaseCS Home-Edition nicht verfügbar."

                For Each tmpControl As Control In Me.Controls
                    ' Both sides are upper-cased, so a Tag of "nohome" or "NoHome" matches; the
                    ' loop only walks the direct children in Me.Controls.
                    If Not tmpControl.Tag Is Nothing AndAlso NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpControl.Tag.ToString.ToUpper, "") = "NoHome".ToUpper Then
                        tmpControl.Enabled = False
                    End If
                Next

                ' These controls are disabled by name regardless of their Tag, covering the
                ' 16/64/256 point classes, the time-period colouring and the diagram settings.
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
                txtZeitraum1.Enabled = False
                txtZeitraum2.Enabled = False
                txtZeitraum3.Enabled = False
                txtZeitraum4.Enabled = False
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
                cboSizeDiagramm.Enabled = False

                ' In the Home edition the panel is set to a fixed height of 480.
                Me.GroupPanel.Height = 480

            End If

            ' _ControlFilled guards FillCombos, so the combo lists are filled before ReadSettings
            ' assigns values to them.
            If _ControlFilled = False Then Call FillCombos()

            ' Once settings have been read, later LoadData calls return True without re-reading,
            ' so edits the user has made in the controls are not overwritten by stored values.
            If _ReadSettings Then Return True

            Return ReadSettings()
        Catch ex As Exception
            ' Any exception, including one from ReadSettings or FillCombos, is reported only as
            ' False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' _NoToDo suppresses ControlChanged while ReadSettings assigns control values; _ReadSettings
    ''' records a successful read; _ControlFilled records that the combos are filled.
    ''' </summary>
    Private _NoToDo As Boolean = False
    Private _ReadSettings As Boolean = False
    Private _ControlFilled As Boolean = False

    Private Function ReadSettings() As Boolean
        Dim tmpHasChanged As Boolean = False
        Try
            ' Assigning Checked below raises CheckedChanged; with this flag set, ControlChanged
            ' neither marks a change nor writes back half-loaded values.
            _NoToDo = True

            ' The flag is captured here and restored after loading, so reading settings keeps
            ' whatever change state existed before.
            tmpHasChanged = _HasChanged

            ' Controls mit Optionen auffüllen
            ' ----------------------------------
            chkKartenbeschriftung.Checked = _Options.IsAutoMapCaption
            chkLegende.Checked = _Options.IsAutoMapLegend
            cboColorTKGitter.Value = _Options.TKGitterColor
            cboLineSize.Value = _Options.TKGitterSize

            ' Zeitabhängige Einfärbung
            ' ----------------------------------
            txtZeitraum1.Value = _Options.Zeitraum_Jahr_1 - 1
            txtZeitraum2.Value = _Options.Zeitraum_Jahr_1
            txtZeitraum3.Value = _Options.Zeitraum_Jahr_2
            txtZeitraum4.Value = _Options.Zeitraum_Jahr_3

            ' Größen und Farben zeitabh. Einfärbung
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
            chkVerlaufZeitraum0.Checked = _Options.Zeitraum_Verlauf_0
            chkVerlaufZeitraum1.Checked = _Options.Zeitraum_Verlauf_1
            chkVerlaufZeitraum2.Checked = _Options.Zeitraum_Verlauf_2
            chkVerlaufZeitraum3.Checked = _Options.Zeitraum_Verlauf_3
            chkVerlaufZeitraum4.Checked = _Options.Zeitraum_Verlauf_4

            ' Diagramm-Kartendarstellung
            ' -----------------------------
            cboColorDiagramm.Value = _Options.MapDiagramColor
            cboSizeDiagramm.Value = _Options.MapDiagramSize

            ' Farben auffüllen
            ' ----------------------------------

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

            ' Punktgrößen auffüllen
            ' ------------------------------------------------
            cboSize0.Value = _Options.PointSize_0
            cboSize1.Value = _Options.PointSize_1
            cboSize2.Value = _Options.PointSize_2
            cboSize4.Value = _Options.PointSize_4
            cboSize16.Value = _Options.PointSize_16
            cboSize64.Value = _Options.PointSize_64
            cboSize256.Value = _Options.PointSize_256


            _HasChanged = tmpHasChanged

            ' This is set only after every assignment succeeded; an exception skips it, so the
            ' next LoadData tries the read again.
            _ReadSettings = True

            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Runs on success and on failure, so event handling is re-enabled even when an
            ' assignment throws.
            _NoToDo = False

        End Try
    End Function

    Public Function Store() As Boolean
        Try

            ' Without a recorded change, nothing is persisted and success is reported.
            If _HasChanged Then
                Return _Options.Store
            Else
                Return True
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Whichever checkbox raised the event, the state of every listed checkbox is copied into the
    ''' settings object, so the settings always mirror all checkboxes after any single change.
    ''' </summary>
    Private Sub ControlChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKartenbeschriftung.CheckedChanged, chkVerlaufZeitraum4.CheckedChanged, chkVerlaufZeitraum3.CheckedChanged, chkVerlaufZeitraum2.CheckedChanged, chkVerlaufZeitraum1.CheckedChanged, chkVerlaufZeitraum0.CheckedChanged, chkVerlauf0.CheckedChanged, chkVerlauf16.CheckedChanged, chkVerlauf256.CheckedChanged, chkVerlauf4.CheckedChanged, chkVerlauf2.CheckedChanged, chkVerlauf1.CheckedChanged, chkVerlauf64.CheckedChanged, chkLegende.CheckedChanged
        If Not _NoToDo Then
            _HasChanged = True
            _Options.IsAutoMapCaption = chkKartenbeschriftung.Checked
            _Options.IsAutoMapLegend = chkLegende.Checked

            _Options.Zeitraum_Verlauf_0 = chkVerlaufZeitraum0.Checked
            _Options.Zeitraum_Verlauf_1 = chkVerlaufZeitraum1.Checked
            _Options.Zeitraum_Verlauf_2 = chkVerlaufZeitraum2.Checked
            _Options.Zeitraum_Verlauf_3 = chkVerlaufZeitraum3.Checked
            _Options.Zeitraum_Verlauf_4 = chkVerlaufZeitraum4.Checked

            _Options.PointVerlauf_0 = chkVerlauf0.Checked
            _Options.PointVerlauf_1 = chkVerlauf1.Checked
            _Options.PointVerlauf_2 = chkVerlauf2.Checked
            _Options.PointVerlauf_4 = chkVerlauf4.Checked
            _Options.PointVerlauf_16 = chkVerlauf16.Checked
            _Options.PointVerlauf_64 = chkVerlauf64.Checked
            _Options.PointVerlauf_256 = chkVerlauf256.Checked

        End If
    End Sub

End Class
