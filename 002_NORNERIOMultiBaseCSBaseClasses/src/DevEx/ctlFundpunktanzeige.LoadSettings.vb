' Provides the map-view options page, which loads map display settings into its check boxes,
' combos and year fields and writes them back. LoadData is the entry point. It binds a settings
' object to the current App, shows or disables controls for the Home app type, fills the combos if
' needed and then copies the settings into the controls once. While that copy runs, the Laedt flag
' stops ControlChanged from treating the updates as user edits. Check box edits go straight into
' the shared _Options object and are marked as changes, and Store saves that object only when a
' change has been marked.
Imports DevExpress.XtraLayout

Namespace DevEx
Partial Public Class ctlFundpunktanzeige
    Inherits ctlOptionsseite

#Region "Eigenschaften"
    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Kartenansicht"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As NORNERIO.Standard.RessourcenFiles.eIcons32
        Get
            Return NORNERIO.Standard.RessourcenFiles.eIcons32.Koordinate
        End Get
    End Property

    Public Overrides ReadOnly Property Hilfekapitel As clsEnums.eHelpContext
        Get
            Return clsEnums.eHelpContext.Optionen_Kartenansicht
        End Get
    End Property
    Protected Overrides ReadOnly Property LaedtBeimZuweisen As Boolean
        Get
            Return False
        End Get
    End Property
#End Region

#Region "Events"
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(Application As clsApplication)
        InitializeComponent()
        Me.Application = Application
    End Sub

#End Region

#Region "Methoden"
    Public Overrides Sub LoadData()
        ' An existing settings object is rebound to the current App instead of being recreated, so
        ' values already edited in it survive a repeated LoadData.
        If App IsNot Nothing Then
            If _Options Is Nothing Then
                _Options = New clsMapViewSettings(App)
            Else
                _Options.Application = App
            End If
        End If

        If App IsNot Nothing Then
            ' The Home hint row is shown only for the Home app type. For Home the period group is
            ' also hidden and the 16/64/256 and period controls are disabled, although
            ' ReadSettings still assigns values to them.
            itemHinweisHome.Visibility = ZeigeWenn(App.Version.AppType = clsEnums.eAppType.Home)
            If App.Version.AppType = clsEnums.eAppType.Home Then
                grpZeitraeume.Visibility = Utils.LayoutVisibility.Never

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

            End If
        End If

        ' The gradient rows for the periods are hidden for every app type, including when App is
        ' Nothing.
        itemKopfZeitraumVerlauf.Visibility = Utils.LayoutVisibility.Never
        itemVerlaufZeitraum0.Visibility = Utils.LayoutVisibility.Never
        itemVerlaufZeitraum1.Visibility = Utils.LayoutVisibility.Never
        itemVerlaufZeitraum2.Visibility = Utils.LayoutVisibility.Never
        itemVerlaufZeitraum3.Visibility = Utils.LayoutVisibility.Never
        itemVerlaufZeitraum4.Visibility = Utils.LayoutVisibility.Never

        ' The combo lists are filled while _ControlFilled is False, before ReadSettings assigns
        ' values that have to match their entries.
        If Not _ControlFilled Then
            FillCombos()
        End If

        ' Settings are read into the controls once per control instance, so later LoadData calls
        ' keep what is on screen. Without a settings object nothing is read.
        If _ReadSettings OrElse _Options Is Nothing Then Return
        ReadSettings()
    End Sub

    ''' <summary>
    ''' Latch set at the end of ReadSettings and never cleared in this class.
    ''' </summary>
    Private _ReadSettings As Boolean = False
    Private Sub ReadSettings()

        ' Laedt stays True for the whole copy, so the CheckedChanged handlers return early instead
        ' of marking changes and writing the same values back.
        Laedt = True

        chkKartenbeschriftung.Checked = _Options.IsAutoMapCaption
        chkLegende.Checked = _Options.IsAutoMapLegend

        ' Enum-valued colors and sizes are written as their numeric value in text form. For
        ' example, a member with value 3 becomes the combo value "3".
        cboColorTKGitter.Value = CStr(CInt(_Options.TKGitterColor))
        cboLineSize.Value = CStr(_Options.TKGitterSize)
        ' The first year field shows the year before Zeitraum_Jahr_1. With Zeitraum_Jahr_1 = 2010
        ' it reads "2009" and txtZeitraum2 reads 2010, while the other year fields take their
        ' values unchanged.
        txtZeitraum1.Value = CStr(_Options.Zeitraum_Jahr_1 - 1)
        txtZeitraum2.Value = _Options.Zeitraum_Jahr_1
        txtZeitraum3.Value = _Options.Zeitraum_Jahr_2
        txtZeitraum4.Value = _Options.Zeitraum_Jahr_3

        cboSizeZeitraum0.Value = CStr(CInt(_Options.Zeitraum_PointSize_0))
        cboSizeZeitraum1.Value = CStr(CInt(_Options.Zeitraum_PointSize_1))
        cboSizeZeitraum2.Value = CStr(CInt(_Options.Zeitraum_PointSize_2))
        cboSizeZeitraum3.Value = CStr(CInt(_Options.Zeitraum_PointSize_3))
        cboSizeZeitraum4.Value = CStr(CInt(_Options.Zeitraum_PointSize_4))
        cboColorZeitraum0.Value = CStr(CInt(_Options.Zeitraum_Color_0))
        cboColorZeitraum1.Value = CStr(CInt(_Options.Zeitraum_Color_1))
        cboColorZeitraum2.Value = CStr(CInt(_Options.Zeitraum_Color_2))
        cboColorZeitraum3.Value = CStr(CInt(_Options.Zeitraum_Color_3))
        cboColorZeitraum4.Value = CStr(CInt(_Options.Zeitraum_Color_4))

        cboColorDiagramm.Value = CStr(CInt(_Options.MapDiagramColor))

        chkVerlauf0.Checked = _Options.PointVerlauf_0
        chkVerlauf1.Checked = _Options.PointVerlauf_1
        chkVerlauf2.Checked = _Options.PointVerlauf_2
        chkVerlauf4.Checked = _Options.PointVerlauf_4
        chkVerlauf16.Checked = _Options.PointVerlauf_16
        chkVerlauf64.Checked = _Options.PointVerlauf_64
        chkVerlauf256.Checked = _Options.PointVerlauf_256
        cboColor0.Value = CStr(CInt(_Options.PointColor_0))
        cboColor1.Value = CStr(CInt(_Options.PointColor_1))
        cboColor2.Value = CStr(CInt(_Options.PointColor_2))
        cboColor4.Value = CStr(CInt(_Options.PointColor_4))
        cboColor16.Value = CStr(CInt(_Options.PointColor_16))
        cboColor64.Value = CStr(CInt(_Options.PointColor_64))
        cboColor256.Value = CStr(CInt(_Options.PointColor_256))
        cboSize0.Value = CStr(CInt(_Options.PointSize_0))
        cboSize1.Value = CStr(CInt(_Options.PointSize_1))
        cboSize2.Value = CStr(CInt(_Options.PointSize_2))
        cboSize4.Value = CStr(CInt(_Options.PointSize_4))
        cboSize16.Value = CStr(CInt(_Options.PointSize_16))
        cboSize64.Value = CStr(CInt(_Options.PointSize_64))
        cboSize256.Value = CStr(CInt(_Options.PointSize_256))

        ' Set before Laedt is cleared. If an assignment above throws, the latch stays False and
        ' the next LoadData tries the copy again.
        _ReadSettings = True


        Laedt = False
    End Sub

    ''' <summary>
    ''' Skips saving when there is no settings object or no marked change. VergissAenderung runs
    ''' only after _Options.Store returns, so an exception from Store leaves the page marked as
    ''' changed.
    ''' </summary>
    Public Overrides Sub [Store]()
        If _Options Is Nothing Then Exit Sub
        If HasChanged = False Then Exit Sub
        _Options.Store()
        VergissAenderung()
    End Sub

    ''' <summary>
    ''' Turns a condition into Always or Never. Used for the Home hint row.
    ''' </summary>
    Private Shared Function ZeigeWenn(Bedingung As Boolean) As Utils.LayoutVisibility
        If Bedingung Then
            Return Utils.LayoutVisibility.Always
        Else
            Return Utils.LayoutVisibility.Never
        End If
    End Function

    ''' <summary>
    ''' A change in any of the nine listed check boxes copies the state of all nine into _Options,
    ''' not just the sender's. The result is the same whichever box fired.
    ''' </summary>
    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkKartenbeschriftung.CheckedChanged,
                                                                         chkVerlauf0.CheckedChanged,
                                                                         chkVerlauf256.CheckedChanged,
                                                                         chkVerlauf64.CheckedChanged,
                                                                         chkVerlauf16.CheckedChanged,
                                                                         chkVerlauf4.CheckedChanged,
                                                                         chkVerlauf2.CheckedChanged,
                                                                         chkVerlauf1.CheckedChanged, chkLegende.CheckedChanged
        ' Returns while ReadSettings is copying, so loaded values are not recorded as edits.
        If Laedt Then Exit Sub

        ' The page is marked as changed before the values are copied, which lets a later Store
        ' save them.
        MerkeAenderung()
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

#End Region

End Class
End Namespace
