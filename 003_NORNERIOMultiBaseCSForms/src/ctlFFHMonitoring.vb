' A wrapper control that holds two child monitoring controls, FFHMonitoringArten and
' FFHMonitoringLRT, and shows only one of them at a time, chosen by MonitoringType. Nearly every
' property and command is passed on to the visible child through a Select Case on MonitoringType.
' Setting Application hands the application object to both children and then runs InitControl,
' which sets docking and visibility and initialises only the active child. MonitoringType is not
' held in a field: it is read from and written to the application's settings store on every
' access, so it is kept across sessions. Events from the children are raised again by this
' control, so a host only needs to subscribe here.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Public Class ctlFFHMonitoring

#Region "Declarations"
    ''' <summary>
    ''' Section key under which MonitoringType is saved in the application's form settings; renaming
    ''' it makes the previously saved mode unreadable, so the default Arten is used.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlFFHMonitoring"
    ''' <summary>
    ''' Null until Application is set; MonitoringType then reads as Arten and ignores writes, and
    ''' EditPDFMapType would throw a NullReferenceException.
    ''' </summary>
    Private _App As clsApplication
    Public Event ShowEingabe(ByVal GUID_Daten As String)
    Public Event BewertungenLoaded()
    Public Event MonitoringTypeChanged()
    Public Event ShowGroup(ByVal GUID_Group As String)
    Public Event SetBundesland(ByVal Bundesland As Enums.eBundeslaender)
    Public Event ShowWaitBar(ByVal sText As String)
    Public Event CloseWaitBar()

    ''' <summary>
    ''' The integer values are saved as strings in the settings store ("1" or "2"), so renumbering
    ''' members would make saved settings map to the wrong mode.
    ''' </summary>
    Public Enum eMonitoringType
        Arten = 1
        LRT = 2
    End Enum
#End Region
#Region "Form Events"

    ''' <summary>
    ''' The children receive the application before InitControl runs, because InitControl calls the
    ''' active child's InitControl.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A null assignment is ignored: the previous application object stays in place and
            ' nothing is reinitialised.
            If value Is Nothing Then Exit Property
            _App = value
            FFHMonitoringArten.Application = _App
            FFHMonitoringLRT.Application = _App
            ' Every non-null assignment runs InitControl again, even if the same application
            ' object is assigned twice.
            InitControl()
        End Set
    End Property


#End Region
#Region "Properties"
    ''' <summary>
    ''' The Case Else branches in this and the other delegating members are reached when the stored
    ''' setting converts to a number other than 1 or 2; for example, a saved "3" makes this property
    ''' return False.
    ''' </summary>
    Public ReadOnly Property CanNavigateNext() As Boolean
        Get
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
    Public ReadOnly Property CanNavigatePrev() As Boolean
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
    Public Property MonitoringType As eMonitoringType
        Get
            ' Before Application is set there is no settings store to read from, so the default
            ' mode is returned.
            If _App Is Nothing Then Return eMonitoringType.Arten
            ' The stored string is converted back to the enum, with the Arten value as the default
            ' when nothing has been saved yet; because this runs on each call, every delegating
            ' member of this control reads the settings store once per access.
            Return CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MonitoringType", CStr(CInt(eMonitoringType.Arten))), eMonitoringType)
        End Get
        Set(value As eMonitoringType)
            ' Writes made before Application is set are dropped silently, and
            ' MonitoringTypeChanged is not raised.
            If _App Is Nothing Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MonitoringType", CStr(CInt(value)))
            ' Visibility is updated before the event is raised, so handlers already see the new
            ' child. This setter does not call the newly shown child's InitControl, and it raises
            ' the event even when the value has not changed.
            RefreshDesign()
            RaiseEvent MonitoringTypeChanged()
        End Set
    End Property
    Public ReadOnly Property CanStore() As Boolean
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
    Public ReadOnly Property CanShowOtherData() As Boolean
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
    ''' Each of these Boolean view options belongs to one child; setting one affects only the child
    ''' that is active at that moment, so the other child keeps its own value.
    ''' </summary>
    Public Property IsShowZusatzinfos() As Boolean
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
                Case Else
            End Select
        End Set
    End Property
    Public Property IsShowEmptyParameters() As Boolean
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
                Case Else
            End Select
        End Set
    End Property
    Public Property IsWriteProtected() As Boolean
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
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    FFHMonitoringArten.IsWriteProtected = value
                Case eMonitoringType.LRT
                    FFHMonitoringLRT.IsWriteProtected = value
                Case Else
            End Select
        End Set
    End Property

    Public Property IsShowOrtsdaten() As Boolean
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
                Case Else
            End Select
        End Set
    End Property
    Public Property IsShowParameterInfos() As Boolean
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
                Case Else
            End Select
        End Set
    End Property
    Public Property IsShowGesamtbewertungen() As Boolean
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
                Case Else
            End Select
        End Set
    End Property
#End Region
#Region "public Methods"
    ''' <summary>
    ''' Both children are docked so that whichever one is visible fills this control.
    ''' </summary>
    Public Sub InitControl()
        FFHMonitoringArten.Dock = DockStyle.Fill
        FFHMonitoringLRT.Dock = DockStyle.Fill
        ' Visibility is set first, then only the active child is initialised; the hidden child
        ' gets no InitControl call here.
        RefreshDesign()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.InitControl()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.InitControl()
        End Select
    End Sub
    ''' <summary>
    ''' ReloadData is passed to the active child unchanged; its meaning is decided by the child's
    ''' RefreshControl.
    ''' </summary>
    Public Sub RefreshControl(Optional ReloadData As Boolean = False)
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.RefreshControl(ReloadData)
            Case eMonitoringType.LRT
                FFHMonitoringLRT.RefreshControl(ReloadData)
        End Select
    End Sub
    ''' <summary>
    ''' Selects the mode from whichever ID is positive, then loads that child's data for the given
    ''' place GUID and year.
    ''' </summary>
    Public Sub LoadFFHData(ByVal ID_Art As Integer, ByVal ID_LRT As Integer, GUID_Ort As String, ByVal Jahr As Integer)
        ' ID_Art takes precedence: with ID_Art = 4 and ID_LRT = 7, only the species data for 4 is
        ' loaded. With ID_Art = 0 and ID_LRT = 7, the mode switches to LRT and LRT 7 is loaded. If
        ' both are zero or negative, nothing happens and the mode stays as it was.
        If ID_Art > 0 Then
            MonitoringType = eMonitoringType.Arten
            FFHMonitoringArten.LoadFFHData(ID_Art, GUID_Ort, Jahr)
        ElseIf ID_LRT > 0 Then
            MonitoringType = eMonitoringType.LRT
            FFHMonitoringLRT.LoadFFHData(ID_LRT, GUID_Ort, Jahr)
        End If
    End Sub
    ''' <summary>
    ''' Returns the page in the Arten control's page enum for both modes, so callers compare against
    ''' a single enum.
    ''' </summary>
    Public ReadOnly Property SelectedPage() As ctlFFHMonitoringArten.ePages_FFHMonitoring
        Get
            Select Case MonitoringType
                Case eMonitoringType.Arten
                    Return FFHMonitoringArten.SelectedPage
                Case eMonitoringType.LRT
                    ' LRT pages are mapped to Arten pages by matching member names; an LRT page
                    ' outside these four cases falls through to the final NoPage.
                    Select Case FFHMonitoringLRT.SelectedPage
                        Case ctlFFHMonitoringLRT.ePages_FFHLRTMonitoring.Auswertungen
                            Return ctlFFHMonitoringArten.ePages_FFHMonitoring.Auswertungen
                        Case ctlFFHMonitoringLRT.ePages_FFHLRTMonitoring.Bewertungen
                            Return ctlFFHMonitoringArten.ePages_FFHMonitoring.Bewertungen
                        Case ctlFFHMonitoringLRT.ePages_FFHLRTMonitoring.Zusammenfassung
                            Return ctlFFHMonitoringArten.ePages_FFHMonitoring.Zusammenfassung
                        Case ctlFFHMonitoringLRT.ePages_FFHLRTMonitoring.NoPage
                            Return ctlFFHMonitoringArten.ePages_FFHMonitoring.NoPage
                    End Select
            End Select
            ' Also reached when the stored mode is neither Arten nor LRT.
            Return ctlFFHMonitoringArten.ePages_FFHMonitoring.NoPage
        End Get
    End Property
    ''' <summary>
    ''' For a mode other than Arten or LRT neither branch runs, so both children keep the visibility
    ''' they already had.
    ''' </summary>
    Public Sub RefreshDesign()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.Visible = True
                FFHMonitoringLRT.Visible = False
            Case eMonitoringType.LRT
                FFHMonitoringArten.Visible = False
                FFHMonitoringLRT.Visible = True
        End Select
    End Sub
    ''' <summary>
    ''' Navigation goes straight to the selector inside the active child rather than through a
    ''' method on the child itself.
    ''' </summary>
    Public Sub NavigateNext()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.FfH_Selector.NavigateNext()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.FFHLRT_Selector.NavigateNext()
            Case Else
        End Select
    End Sub
    Public Sub NavigatePrev()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.FfH_Selector.NavigatePrev()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.FFHLRT_Selector.NavigatePrev()
            Case Else
        End Select
    End Sub
    Public Sub FFH_Bewertungen_Store()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                ' The argument True is always passed to the child's store method; what it controls
                ' is decided inside the child.
                FFHMonitoringArten.FFH_Bewertungen_Store(True)
            Case eMonitoringType.LRT
                FFHMonitoringLRT.FFH_Bewertungen_Store(True)
            Case Else
        End Select
    End Sub
    Public Sub FFH_Bewertungen_Cancel()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.FFH_Bewertungen_Cancel()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.FFH_Bewertungen_Cancel()
            Case Else
        End Select
    End Sub
    Public Sub FFH_Bewertungen_CopyBewertungen()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.FFH_Bewertungen_CopyBewertungen()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.FFH_Bewertungen_CopyBewertungen()
            Case Else
        End Select
    End Sub
    Public Sub FFH_Bewertungen_ShowOtherData()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.FFH_Bewertungen_ShowOtherData()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.FFH_Bewertungen_ShowOtherData()
            Case Else
        End Select
    End Sub
    Public Sub ExportXML()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.ExportXML()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.ExportXML()
            Case Else
        End Select
    End Sub
    Public Sub ShowRegistrationForm()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.ShowRegistrationForm()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.ShowRegistrationForm()
            Case Else
        End Select
    End Sub
    Public Sub ShowPDF()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.ShowPDF()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.ShowPDF()
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Unlike the other commands, this does not depend on MonitoringType. It opens a modal dialog
    ''' owned by the application's main window and needs Application to be set.
    ''' </summary>
    Public Sub EditPDFMapType()
        Dim frm As New frmFFHEditMapType(Me.Application)
        frm.ShowDialog(Me.Application.System.MainWindow)
    End Sub
    ''' <summary>
    ''' Returns an empty string when the stored mode matches neither child.
    ''' </summary>
    Public Function HeaderText() As String
        Select Case MonitoringType
            Case eMonitoringType.Arten
                Return FFHMonitoringArten.HeaderText()
            Case eMonitoringType.LRT
                Return FFHMonitoringLRT.HeaderText()
            Case Else
                Return ""
        End Select
    End Function
    Public Function HeaderAdditionalText() As String
        Select Case MonitoringType
            Case eMonitoringType.Arten
                Return FFHMonitoringArten.HeaderAdditionalText()
            Case eMonitoringType.LRT
                Return FFHMonitoringLRT.HeaderAdditionalText()
            Case Else
                Return ""
        End Select
    End Function

    Public Sub EditOrt()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.EditOrt()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.EditOrt()
            Case Else
        End Select
    End Sub
    Public Sub ShowInMap()
        Select Case MonitoringType
            Case eMonitoringType.Arten
                FFHMonitoringArten.ShowInMap()
            Case eMonitoringType.LRT
                FFHMonitoringLRT.ShowInMap()
            Case Else
        End Select
    End Sub
#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Only the Arten child's ShowEingabe is forwarded; this handler is not attached to the LRT
    ''' child.
    ''' </summary>
    Private Sub FFHMonitoringArten_ShowEingabe(ByVal GUID_Daten As String) Handles FFHMonitoringArten.ShowEingabe
        RaiseEvent ShowEingabe(GUID_Daten)
    End Sub
    ''' <summary>
    ''' One handler serves both children, so the outer event does not show which child finished
    ''' loading.
    ''' </summary>
    Private Sub FFHMonitoringArten_BewertungenLoaded() Handles FFHMonitoringArten.BewertungenLoaded, FFHMonitoringLRT.BewertungenLoaded
        RaiseEvent BewertungenLoaded()
    End Sub
    ''' <summary>
    ''' Only the LRT child's ShowGroup is forwarded.
    ''' </summary>
    Private Sub FFHMonitoringLRT_ShowGroup(GUID_Group As String) Handles FFHMonitoringLRT.ShowGroup
        RaiseEvent ShowGroup(GUID_Group)
    End Sub
    ''' <summary>
    ''' Both children's Bundesland changes are forwarded through the same outer event.
    ''' </summary>
    Private Sub FFHMonitoringArten_SetBundesland(Bundesland As Enums.eBundeslaender) Handles FFHMonitoringArten.SetBundesland, FFHMonitoringLRT.SetBundesland
        RaiseEvent SetBundesland(Bundesland)
    End Sub


#End Region
#Region "Combo Befüllen"
    ''' <summary>
    ''' Unlike the other commands, this refreshes the combos of both children regardless of the
    ''' current mode, so the hidden child's lists are also up to date when the mode switches.
    ''' </summary>
    Public Sub RefreshCombos()
        FFHMonitoringArten.RefreshCombos()
        FFHMonitoringLRT.RefreshCombos()
    End Sub
#End Region
    ''' <summary>
    ''' Wait-bar events are forwarded only from the Arten child; the LRT child's handlers are not
    ''' attached here.
    ''' </summary>
    Private Sub FFHMonitoringArten_ShowWaitBar(sText As String) Handles FFHMonitoringArten.ShowWaitBar
        RaiseEvent ShowWaitBar(sText)
    End Sub
    Private Sub FFHMonitoringArten_CloseWaitBar() Handles FFHMonitoringArten.CloseWaitBar
        RaiseEvent CloseWaitBar()
    End Sub
End Class
