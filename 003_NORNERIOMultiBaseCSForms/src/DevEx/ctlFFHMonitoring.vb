' Switches between two child monitoring views, one for Arten and one for LRT, and shows only the
' one chosen by MonitoringType. Almost every public member reads MonitoringType and forwards the
' call to the active child. MonitoringType is stored per application title in the registry, so the
' choice survives restarts. Setting Application hands the application object to both children and
' then runs InitControl. Until then, MonitoringType reads as Arten and ignores writes. Events from
' the children are raised again on this control, so the host only needs to subscribe in one place.
Imports NORNERIO.MultiBaseCS.Forms.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Public Class ctlFFHMonitoring
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Registry section name under which the chosen monitoring type is stored, together with the
    ''' application title.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlFFHMonitoring"

    ''' <summary>
    ''' The numeric values are written to the registry as text ("1" or "2"), so changing them would
    ''' misread choices that are already saved.
    ''' </summary>
    Public Enum eMonitoringType
        Arten = 1
        LRT = 2
    End Enum

    Private _App As clsApplication

    ''' <summary>
    ''' ShowEingabe, ShowWaitBar and CloseWaitBar are forwarded only from the Arten child, and
    ''' ShowGroup only from the LRT child. BewertungenLoaded, SetBundesland and OrtsdatenGeladen
    ''' come from both children.
    ''' </summary>
    Public Event ShowEingabe(GUID_Daten As String)
    Public Event BewertungenLoaded()
    Public Event MonitoringTypeChanged()
    Public Event ShowGroup(GUID_Group As String)

    Public Event SetBundesland(Bundesland As Standard.BaseClasses.Enums.eBundeslaender)
    Public Event ShowWaitBar(ByVal sText As String)
    Public Event CloseWaitBar()

    Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored, so an application that is already set cannot be cleared
            ' this way.
            If value Is Nothing Then Return
            _App = value
            FFHMonitoringArten.Application = _App
            FFHMonitoringLRT.Application = _App
            ' InitControl reads MonitoringType from the registry, so it can only pick the saved
            ' view after _App has been assigned.
            InitControl()
        End Set
    End Property

    ReadOnly Property CanNavigateNext As Boolean
        Get
            ' A registry value other than 1 or 2 matches neither case, so navigation is then
            ' reported as unavailable.
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.CanNavigateNext
                Case eMonitoringType.LRT
                    Return FFHMonitoringLRT.CanNavigateNext
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fills the three ByRef arguments from the active child's selection and returns True only when
    ''' a record is selected. For example, in LRT mode with AuswahlID 17, IsLRT becomes True, ID
    ''' becomes 17 and the result is True. An ID of 0 gives False.
    ''' </summary>
    Public Function BewertungsverlaufKontext(ByRef IsLRT As Boolean, ByRef ID As Integer, ByRef GUID_UG As String) As Boolean
        IsLRT = (MonitoringType = eMonitoringType.LRT)

        If IsLRT Then
            ID = FFHMonitoringLRT.AuswahlID
            GUID_UG = FFHMonitoringLRT.AuswahlUG
        Else
            ID = FFHMonitoringArten.AuswahlID
            GUID_UG = FFHMonitoringArten.AuswahlUG
        End If

        Return ID > 0
    End Function

    ReadOnly Property CanNavigatePrev As Boolean
        Get
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.CanNavigatePrev
                Case eMonitoringType.LRT
                    Return FFHMonitoringLRT.CanNavigatePrev
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each get reads the registry again, so every member that branches on MonitoringType makes one
    ''' registry read for each access.
    ''' </summary>
    Property MonitoringType As eMonitoringType
        Get
            ' Without an application there is no registry to read, so Arten serves as the default.
            If _App Is Nothing Then Return eMonitoringType.Arten

            ' The stored text is converted with CInt. If nothing is stored, the default "1" yields
            ' Arten.
            Return CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MonitoringType", CStr(eMonitoringType.Arten)))
        End Get
        Set(value As eMonitoringType)

            ' Before Application is set, writes are dropped completely: no view switch and no
            ' MonitoringTypeChanged event.
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MonitoringType", CStr(CInt(value)))

            ' Only swaps which child is visible. The newly shown child is not sent InitControl
            ' here.
            RefreshDesign()
            ' Raised after the new value is saved and the view is redrawn, so handlers that read
            ' MonitoringType see the new type.
            RaiseEvent MonitoringTypeChanged()
        End Set
    End Property

    ReadOnly Property CanStore As Boolean
        Get
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.CanStore
                Case eMonitoringType.LRT
                    Return FFHMonitoringLRT.CanStore
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ReadOnly Property CanShowOtherData As Boolean
        Get
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.CanShowOtherData
                Case eMonitoringType.LRT
                    Return FFHMonitoringLRT.CanShowOtherData
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The getter and setter only touch the active child, so the other child keeps its own value
    ''' until it becomes active.
    ''' </summary>
    Property IsShowZusatzinfos As Boolean
        Get
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.IsShowZusatzinfos
                Case eMonitoringType.LRT
                    Return FFHMonitoringLRT.IsShowZusatzinfos
                Case Else
                    Return False
            End Select
        End Get
        Set(value As Boolean)
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    FFHMonitoringArten.IsShowZusatzinfos = value
                Case eMonitoringType.LRT
                    FFHMonitoringLRT.IsShowZusatzinfos = value
            End Select
        End Set
    End Property

    Property IsShowEmptyParameters As Boolean
        Get
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.IsShowEmptyParameters
                Case eMonitoringType.LRT
                    Return FFHMonitoringLRT.IsShowEmptyParameters
                Case Else
                    Return False
            End Select
        End Get
        Set(value As Boolean)
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    FFHMonitoringArten.IsShowEmptyParameters = value
                Case eMonitoringType.LRT
                    FFHMonitoringLRT.IsShowEmptyParameters = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other display switches, the setter applies to both children. A later change of
    ''' monitoring type therefore keeps the write protection state, while the getter still reports
    ''' only the active child.
    ''' </summary>
    Property IsWriteProtected As Boolean
        Get
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.IsWriteProtected
                Case eMonitoringType.LRT
                    Return FFHMonitoringLRT.IsWriteProtected
                Case Else
                    Return False
            End Select
        End Get
        Set(value As Boolean)
            ' Bei Schreibschutz sofort reagieren. 
            FFHMonitoringArten.IsWriteProtected = value
            FFHMonitoringLRT.IsWriteProtected = value
        End Set
    End Property

    Property IsShowOrtsdaten As Boolean
        Get
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.IsShowOrtsdaten
                Case eMonitoringType.LRT
                    Return FFHMonitoringLRT.IsShowOrtsdaten
                Case Else
                    Return False
            End Select
        End Get
        Set(value As Boolean)
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    FFHMonitoringArten.IsShowOrtsdaten = value
                Case eMonitoringType.LRT
                    FFHMonitoringLRT.IsShowOrtsdaten = value
            End Select
        End Set
    End Property

    Property IsShowParameterInfos As Boolean
        Get
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.IsShowParameterInfos
                Case eMonitoringType.LRT
                    Return FFHMonitoringLRT.IsShowParameterInfos
                Case Else
                    Return False
            End Select
        End Get
        Set(value As Boolean)
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    FFHMonitoringArten.IsShowParameterInfos = value
                Case eMonitoringType.LRT
                    FFHMonitoringLRT.IsShowParameterInfos = value
            End Select
        End Set
    End Property

    Property IsShowGesamtbewertungen As Boolean
        Get
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.IsShowGesamtbewertungen
                Case eMonitoringType.LRT
                    Return FFHMonitoringLRT.IsShowGesamtbewertungen
                Case Else
                    Return False
            End Select
        End Get
        Set(value As Boolean)
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    FFHMonitoringArten.IsShowGesamtbewertungen = value
                Case eMonitoringType.LRT
                    FFHMonitoringLRT.IsShowGesamtbewertungen = value
            End Select
        End Set
    End Property

    Public Sub InitControl()
        ' Both children fill the same area, and RefreshDesign then decides which one is visible.
        FFHMonitoringArten.Dock = DockStyle.Fill
        FFHMonitoringLRT.Dock = DockStyle.Fill

        RefreshDesign()

        ' Only the active child is initialized here.
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.InitControl()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.InitControl()
        End Select

    End Sub

    Public Sub RefreshControl(Optional ReloadData As Boolean = False)
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.RefreshControl(ReloadData)
            Case eMonitoringType.LRT
                FFHMonitoringLRT.RefreshControl(ReloadData)
        End Select
    End Sub

    ''' <summary>
    ''' An Arten ID takes priority: if both IDs are above 0, only the Arten data is loaded. If
    ''' neither is above 0, nothing happens and the monitoring type stays as it was.
    ''' </summary>
    Public Sub LoadFFHData(ID_Art As Integer, ID_LRT As Integer, GUID_Ort As String, Jahr As Integer)
        If ID_Art > 0 Then
            ' The type is switched before loading, so the right child is already visible when its
            ' data arrives and MonitoringTypeChanged fires first.
            MonitoringType = eMonitoringType.Arten
            FFHMonitoringArten.LoadFFHData(ID_Art, GUID_Ort, Jahr)
        ElseIf ID_LRT > 0 Then
            MonitoringType = eMonitoringType.LRT
            FFHMonitoringLRT.LoadFFHData(ID_LRT, GUID_Ort, Jahr)
        End If
    End Sub

    ''' <summary>
    ''' The public page type is the Arten enum. LRT pages are translated to it by name in both
    ''' directions.
    ''' </summary>
    Property SelectedPage As ctlFFHMonitoringArten.ePages_FFHMonitoring
        Get
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.SelectedPage
                Case eMonitoringType.LRT
                    ' An LRT page other than the three mapped here falls through to NoPage below.
                    Select Case FFHMonitoringLRT.SelectedPage
                        Case ctlFFHMonitoringLRT.ePages_FFHLRTMonitoring.Bewertungen
                            Return ctlFFHMonitoringArten.ePages_FFHMonitoring.Bewertungen
                        Case ctlFFHMonitoringLRT.ePages_FFHLRTMonitoring.Zusammenfassung
                            Return ctlFFHMonitoringArten.ePages_FFHMonitoring.Zusammenfassung
                        Case ctlFFHMonitoringLRT.ePages_FFHLRTMonitoring.NoPage
                            Return ctlFFHMonitoringArten.ePages_FFHMonitoring.NoPage
                    End Select
            End Select
            Return ctlFFHMonitoringArten.ePages_FFHMonitoring.NoPage
        End Get

        Set(value As ctlFFHMonitoringArten.ePages_FFHMonitoring)
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    FFHMonitoringArten.SelectedPage = value
                Case eMonitoringType.LRT
                    ' Only Bewertungen and Zusammenfassung are passed on to the LRT child. NoPage
                    ' or any other value leaves the LRT page as it is.
                    Select Case value
                        Case ctlFFHMonitoringArten.ePages_FFHMonitoring.Bewertungen
                            FFHMonitoringLRT.SelectedPage = ctlFFHMonitoringLRT.ePages_FFHLRTMonitoring.Bewertungen
                        Case ctlFFHMonitoringArten.ePages_FFHMonitoring.Zusammenfassung
                            FFHMonitoringLRT.SelectedPage = ctlFFHMonitoringLRT.ePages_FFHLRTMonitoring.Zusammenfassung
                    End Select
            End Select
        End Set

    End Property

    ''' <summary>
    ''' Each child gets its own selection and summary selector pair, independent of the current
    ''' monitoring type.
    ''' </summary>
    Public Sub SetAuswahlControls(oAuswahlArten As UserControls.DevEx.FFH_Selector, oZusammenfassungArten As UserControls.DevEx.FFH_Summary_Selector, oAuswahlLRT As UserControls.DevEx.FFHLRT_Selector, oZusammenfassungLRT As UserControls.DevEx.FFHLRT_Summary_Selector)
        FFHMonitoringArten.SetAuswahlControls(oAuswahlArten, oZusammenfassungArten)
        FFHMonitoringLRT.SetAuswahlControls(oAuswahlLRT, oZusammenfassungLRT)

    End Sub

    Public Sub RefreshDesign()
        ' The inactive child's selection is hidden before the active one is shown. For an unknown
        ' type, visibility stays as it is.
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.Visible = True
                FFHMonitoringLRT.Visible = False
                FFHMonitoringLRT.AuswahlAusblenden()
                FFHMonitoringArten.AuswahlAnzeigen()
            Case eMonitoringType.LRT
                FFHMonitoringArten.Visible = False
                FFHMonitoringLRT.Visible = True
                FFHMonitoringArten.AuswahlAusblenden()
                FFHMonitoringLRT.AuswahlAnzeigen()
        End Select
    End Sub

    Public Sub NavigateNext()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.NavigateNext()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.NavigateNext()
        End Select
    End Sub

    Public Sub NavigatePrev()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.NavigatePrev()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.NavigatePrev()
        End Select
    End Sub

    Public Sub FFH_Bewertungen_Store()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                ' The Store call is forwarded with True in both cases.
                FFHMonitoringArten.FFH_Bewertungen_Store(True)
            Case eMonitoringType.LRT
                FFHMonitoringLRT.FFH_Bewertungen_Store(True)
        End Select
    End Sub

    Public Sub FFH_Bewertungen_Cancel()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.FFH_Bewertungen_Cancel()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.FFH_Bewertungen_Cancel()
        End Select
    End Sub

    Public Sub FFH_Bewertungen_CopyBewertungen()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.FFH_Bewertungen_CopyBewertungen()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.FFH_Bewertungen_CopyBewertungen()
        End Select
    End Sub

    Public Sub FFH_Bewertungen_ShowOtherData()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.FFH_Bewertungen_ShowOtherData()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.FFH_Bewertungen_ShowOtherData()
        End Select
    End Sub

    Public Sub ExportXML()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.ExportXML()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.ExportXML()
        End Select
    End Sub

    Public Sub ShowRegistrationForm()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.ShowRegistrationForm()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.ShowRegistrationForm()
        End Select
    End Sub
    Public Sub ShowPDF()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.ShowPDF()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.ShowPDF()
        End Select
    End Sub

    ''' <summary>
    ''' Does not depend on the monitoring type. It opens a modal dialog owned by the main window,
    ''' and the Using block disposes the dialog once it closes.
    ''' </summary>
    Public Sub EditPDFMapType()
        Using frmFFHEditMapType = New BaseClasses.DevEx.frmFFHEditMapType(Application)
            frmFFHEditMapType.ShowDialog(Application.System.MainWindow)
        End Using

    End Sub

    ''' <summary>
    ''' An empty string is returned when the saved type is neither Arten nor LRT.
    ''' </summary>
    Public Function HeaderText() As String
        Select Case MonitoringType
            Case eMonitoringType.Arten
                Return FFHMonitoringArten.HeaderText()
            Case eMonitoringType.LRT
                Return FFHMonitoringLRT.HeaderText()
        End Select

        Return ""
    End Function

    Public Function HeaderAdditionalText() As String
        Select Case MonitoringType
            Case eMonitoringType.Arten
                Return FFHMonitoringArten.HeaderAdditionalText()
            Case eMonitoringType.LRT
                Return FFHMonitoringLRT.HeaderAdditionalText()
        End Select

        Return ""
    End Function

    Public Sub EditOrt()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.EditOrt()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.EditOrt()
        End Select
    End Sub

    Public Sub ShowInMap()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.ShowInMap()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.ShowInMap()
        End Select
    End Sub

    ''' <summary>
    ''' Adding an observation is offered only in Arten mode. In LRT mode this is always False.
    ''' </summary>
    Public ReadOnly Property CanAddBeobachtung As Boolean
        Get
            Return If(MonitoringType = eMonitoringType.Arten, FFHMonitoringArten.CanAddBeobachtung, False)
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing in LRT mode, so callers must check for Nothing before showing the menu.
    ''' </summary>
    Public Function BeobachtungsMenue() As DevExpress.Utils.Menu.DXPopupMenu
        Return If(MonitoringType = eMonitoringType.Arten, FFHMonitoringArten.BeobachtungsMenue(), Nothing)
    End Function

    Public Event OrtsdatenGeladen()

    ''' <summary>
    ''' A single handler serves both children, so the host cannot tell which child loaded its
    ''' location data.
    ''' </summary>
    Private Sub Monitoring_OrtsdatenGeladen() Handles FFHMonitoringArten.OrtsdatenGeladen, FFHMonitoringLRT.OrtsdatenGeladen
        RaiseEvent OrtsdatenGeladen()
    End Sub

    ''' <summary>
    ''' Gives an empty string for an unknown monitoring type.
    ''' </summary>
    ReadOnly Property Ortsfehler As String
        Get
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.Ortsfehler
                Case eMonitoringType.LRT
                    Return FFHMonitoringLRT.Ortsfehler
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public Sub ZeigeOrtsfehler()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.ZeigeOrtsfehler()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.ZeigeOrtsfehler()
        End Select
    End Sub

    ''' <summary>
    ''' Returns Nothing when the monitoring type is neither Arten nor LRT.
    ''' </summary>
    Public Function KartenMenue() As DevExpress.Utils.Menu.DXPopupMenu
        Select Case MonitoringType
            Case eMonitoringType.Arten
                Return FFHMonitoringArten.KartenMenue()
            Case eMonitoringType.LRT
                Return FFHMonitoringLRT.KartenMenue()
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing when the monitoring type is neither Arten nor LRT.
    ''' </summary>
    Public Function BearbeitenMenue() As DevExpress.Utils.Menu.DXPopupMenu
        Select Case MonitoringType
            Case eMonitoringType.Arten
                Return FFHMonitoringArten.BearbeitenMenue()
            Case eMonitoringType.LRT
                Return FFHMonitoringLRT.BearbeitenMenue()
        End Select

        Return Nothing
    End Function

    Private Sub FFHMonitoringArten_ShowEingabe(GUID_Daten As String) Handles FFHMonitoringArten.ShowEingabe
        RaiseEvent ShowEingabe(GUID_Daten)
    End Sub

    ''' <summary>
    ''' Also handles the LRT child's event even though its name mentions only Arten.
    ''' </summary>
    Private Sub FFHMonitoringArten_BewertungenLoaded() Handles FFHMonitoringArten.BewertungenLoaded, FFHMonitoringLRT.BewertungenLoaded
        RaiseEvent BewertungenLoaded
    End Sub

    Private Sub FFHMonitoringLRT_ShowGroup(GUID_Group As String) Handles FFHMonitoringLRT.ShowGroup
        RaiseEvent ShowGroup(GUID_Group)
    End Sub

    ''' <summary>
    ''' Handles the event from both children despite the Arten-only name.
    ''' </summary>
    Private Sub FFHMonitoringArten_SetBundesland(Bundesland As Standard.BaseClasses.Enums.eBundeslaender) Handles FFHMonitoringLRT.SetBundesland, FFHMonitoringArten.SetBundesland
        RaiseEvent SetBundesland(Bundesland)
    End Sub

    ''' <summary>
    ''' Both children are refreshed so that their lists stay current whichever view is shown later.
    ''' </summary>
    Public Sub RefreshCombos()
        FFHMonitoringArten.RefreshCombos()
        FFHMonitoringLRT.RefreshCombos()
    End Sub

    ''' <summary>
    ''' Only the Arten child's wait bar requests reach the host.
    ''' </summary>
    Private Sub FFHMonitoringArten_ShowWaitBar(ByVal sText As String) Handles FFHMonitoringArten.ShowWaitBar

        RaiseEvent ShowWaitBar(sText)

    End Sub

    ''' <summary>
    ''' This matches the forwarding of ShowWaitBar, so a wait bar opened by the Arten child can also
    ''' be closed through this control.
    ''' </summary>
    Private Sub FFHMonitoringArten_CloseWaitBar() Handles FFHMonitoringArten.CloseWaitBar

        RaiseEvent CloseWaitBar()

    End Sub

End Class
End Namespace
