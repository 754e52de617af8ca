' Wraps a child control named Monitoring so a host form talks to one control: every property
' except Application, and most public methods, forward straight to Monitoring. Events from both
' Monitoring and MonitoringWolf are re-raised under the same names, so the host subscribes only
' here. The control itself adds the Ort editing dialog and the dialogs that create Beobachter,
' Herkunft and Sammlung entries. Application must be set before the other members are used,
' because setting it hands the application object down to Monitoring and resets the cached Ort
' dialog, and AddBeobachtung and the dialogs read it.
Imports NORNERIO.MultiBaseCS.UserControls

Partial Public Class ctlMonitoring

#Region "Events"

    Public Event BeobachtungChanged()
    Public Event ShowDatensatz(GUID_Daten As String)
    Public Event IsWriteProtectedChanged()
    Public Event IsPreserveOrtChanged()

#End Region   ' Events

#Region "Private Fields"

    Private _App As BaseClasses.clsApplication

    ''' <summary>
    ''' Set to False while InitControl runs and back to True once it has finished.
    ''' </summary>
    Private _IsInit As Boolean = False

    ''' <summary>
    ''' Ort dialog kept between EditOrt calls. It is created on first use, retargeted on later calls
    ''' and discarded when Application is reassigned.
    ''' </summary>
    Private WithEvents _EditOrt As frmEditOrt = Nothing

#End Region   ' Private Fields

#Region "Public Properties"

    Public ReadOnly Property Beobachtung_IsNew As Boolean
        Get
            Return Monitoring.Beobachtung_IsNew
        End Get
    End Property

    Public ReadOnly Property GUID_Daten As String
        Get
            Return Monitoring.GUID_Daten
        End Get
    End Property

    Public ReadOnly Property GUID_Ort As String
        Get
            Return Monitoring.GUID_Ort
        End Get
    End Property

    Public Property ID_AddIn As BaseClasses.clsEnums.eAddInType
        Get
            Return Monitoring.ID_AddIn
        End Get
        Set(ByVal value As BaseClasses.clsEnums.eAddInType)
            Monitoring.ID_AddIn = value
        End Set
    End Property

    Public Property IsWriteProtected As Boolean
        Get
            Return Monitoring.IsWriteProtected
        End Get
        Set(value As Boolean)
            Monitoring.IsWriteProtected = value
        End Set
    End Property

    Public Property DetailModus As Monitoring.eDetailModus
        Get
            Return Monitoring.DetailModus
        End Get
        Set(value As Monitoring.eDetailModus)
            Monitoring.DetailModus = value
        End Set
    End Property

    Public ReadOnly Property DetailModusInt As Monitoring.eDetailModus
        Get
            Return Monitoring.DetailModusInt
        End Get
    End Property

    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            ' Assigning runs InitControl every time, so a new application object is pushed to
            ' Monitoring and the old Ort dialog is dropped.
            _App = value
            InitControl()
        End Set
    End Property

    Public ReadOnly Property CanShowMap
        Get
            Return Monitoring.CanShowMap
        End Get
    End Property

    Public ReadOnly Property CanShowGenetikWolf As Boolean
        Get
            Return Monitoring.CanShowGenetikWolf
        End Get
    End Property

    Public ReadOnly Property CanShowAnzahlWolf As Boolean
        Get
            Return Monitoring.CanShowAnzahlWolf
        End Get
    End Property

    Public ReadOnly Property CanEditBeobachtung As Boolean
        Get
            Return Monitoring.CanEditBeobachtung
        End Get
    End Property

    Public ReadOnly Property CanEditOrtData As Boolean
        Get
            Return Monitoring.CanEditOrtData
        End Get
    End Property

    Public Property IsPreserveOrt As Boolean
        Get
            Return Monitoring.IsPreserveOrt
        End Get
        Set(value As Boolean)
            Monitoring.IsPreserveOrt = value
        End Set
    End Property

#End Region   ' Public Properties

#Region "Public Methods"

    Sub New()
        InitializeComponent()
    End Sub

#End Region   ' Public Methods

#Region "Private Methods"

    Private Sub InitControl()
        _IsInit = False

        ' Monitoring receives the same application object that this control keeps in _App.
        Monitoring.Application = _App

        ' The cached dialog was constructed with the previous application. Disposing it and
        ' clearing the field makes the next EditOrt build a fresh one with the current
        ' Application.
        If _EditOrt IsNot Nothing Then _EditOrt.Dispose()
        _EditOrt = Nothing

        _IsInit = True
    End Sub

    Public Sub CloseCombos()
        Monitoring.CloseCombos()
    End Sub

    Public Sub ChangeFieldsVisible(ByVal nField As BaseClasses.clsEnums.eMenuConstants)
        Monitoring.ChangeFieldsVisible(nField)
    End Sub

    Public Sub AddBeobachtung(ByVal ID_AddIn As BaseClasses.clsEnums.eAddInType)
        ' Without an open database connection nothing is added and the call returns silently. _App
        ' must already be set, or this line throws.
        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        Monitoring.AddBeobachtung(ID_AddIn)
    End Sub   ' AddBeobachtung

    ''' <summary>
    ''' Returns whatever Monitoring.Navigate returns.
    ''' </summary>
    Public Function Navigate(Direction As BaseClasses.clsEnums.eNavigation, ID_AddIn As BaseClasses.clsEnums.eAddInType) As Boolean
        Dim s As String = ""

        ' The current Ort is carried over only when IsPreserveOrt is on. For example, with
        ' IsPreserveOrt True and GUID_Ort "A1", Monitoring.Navigate receives "A1". Otherwise it
        ' receives the empty string s starts with.
        If Monitoring.IsPreserveOrt Then
            s = Monitoring.GUID_Ort
        End If

        Return Monitoring.Navigate(Direction, ID_AddIn, s)
    End Function

    Public Sub RefreshData(Optional ReloadCombos As Boolean = False)
        Monitoring.RefreshData(ReloadCombos)
    End Sub

    Public Sub SearchOrt()
        Monitoring.SearchOrt()
    End Sub

    Public Sub ShowInMap()
        Monitoring.ShowInMap()
    End Sub

    Public Function LoadData(GUID_Daten As String) As Boolean
        Return Monitoring.LoadBeobachtung(GUID_Daten)
    End Function

    Public Function Cancel() As Boolean
        Return Monitoring.Cancel()
    End Function

    ''' <summary>
    ''' sErrorMsg is passed ByRef to Monitoring.Store, so the caller's variable receives the message
    ''' Store writes into it. The Boolean result comes from Monitoring unchanged.
    ''' </summary>
    Public Function Store(ReloadData As Boolean, Optional ByRef sErrorMsg As String = "") As Boolean
        Dim bRet As Boolean

        bRet = Monitoring.Store(ReloadData, sErrorMsg)

        Return bRet
    End Function

    Public Sub ShowContextMenu_NeueBeobachtung(x As Integer, y As Integer, DropDownDirection As System.Windows.Forms.ToolStripDropDownDirection)
        Monitoring.ShowContextMenu_NeueBeobachtung(x, y, DropDownDirection)
    End Sub

    Public Sub EditOrt()


        ' There is nothing to edit without an Ort. Trim means a GUID made only of spaces also
        ' exits here.
        If GUID_Ort.Trim = "" Then
            Exit Sub
        End If

        ' The wait cursor is shown while the modal dialog is open and reset to the default once it
        ' closes.
        Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        ' The first call constructs the dialog with the current Ort GUID. Later calls reuse the
        ' same instance and only point its GUID_Ort at the Ort now shown.
        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(Application, Monitoring.GUID_Ort)
        Else
            _EditOrt.GUID_Ort = Monitoring.GUID_Ort
        End If

        With _EditOrt
            If .ShowDialog = DialogResult.OK Then
                ' After OK, the unchanged GUID and the current Flag_Basisort are passed back
                ' through Set_GUID_Ort, so Monitoring sets the edited Ort again.
                Monitoring.Set_GUID_Ort(Monitoring.GUID_Ort, Monitoring.Flag_Basisort)
            End If
        End With

        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

#End Region   ' Private Methods

#Region "Event Handler"

    ''' <summary>
    ''' A single handler serves both child controls, so the host cannot tell which one raised the
    ''' event.
    ''' </summary>
    Private Sub Wolf_Monitoring_BeobachtungChanged() Handles Monitoring.BeobachtungChanged, MonitoringWolf.BeobachtungChanged
        RaiseEvent BeobachtungChanged()
    End Sub

    Private Sub MonitoringWolf_ShowDatensatz(GUID_Daten As String) Handles Monitoring.ShowDatensatz, MonitoringWolf.ShowDatensatz
        RaiseEvent ShowDatensatz(GUID_Daten)
    End Sub

    Private Sub MonitoringWolf_IsWriteProtectedChanged() Handles Monitoring.IsWriteProtectedChanged, MonitoringWolf.IsWriteProtectedChanged
        RaiseEvent IsWriteProtectedChanged()
    End Sub

    ''' <summary>
    ''' An EditOrt request from either child control opens this control's cached Ort dialog.
    ''' </summary>
    Private Sub MonitoringWolf_EditOrt() Handles Monitoring.EditOrt, MonitoringWolf.EditOrt
        EditOrt()
    End Sub

    ''' <summary>
    ''' A new Beobachter dialog is created for each request and disposed afterwards. It shares this
    ''' control's application object.
    ''' </summary>
    Private Sub Beobachtung_CreateBeobachter() Handles Monitoring.CreateBeobachter, MonitoringWolf.CreateBeobachter
        Dim fTmp As New frmEditBeobachter

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        With fTmp
            .Application = _App
            ' Only on OK is the Beobachter list reloaded and then refreshed in Monitoring, so a
            ' cancelled dialog leaves the combo untouched.
            If .ShowDialog() = DialogResult.OK Then
                Monitoring.ReLoadCombo_Beobachter()
                Monitoring.RefreshCombo_Beobachter()
            End If
        End With

        fTmp.Dispose()
        fTmp = Nothing


        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Works the same way as the Beobachter handler, for Herkunft entries and the Herkunft combo.
    ''' </summary>
    Private Sub Beobachtung_CreateHerkunft() Handles Monitoring.CreateHerkunft, MonitoringWolf.CreateHerkunft
        Dim fTmp As New frmEditHerkunft

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        With fTmp
            .Application = _App
            If .ShowDialog() = DialogResult.OK Then
                Monitoring.ReLoadCombo_Herkunft()
                Monitoring.RefreshCombo_Herkunft()

            End If
        End With

        fTmp.Dispose()
        fTmp = Nothing


        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Works the same way as the Beobachter handler, for Sammlung entries and the Sammlung combo.
    ''' </summary>
    Private Sub Beobachtung_CreateSammlung() Handles Monitoring.CreateSammlung, MonitoringWolf.CreateSammlung
        Dim fTmp As New frmEditSammlung

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        With fTmp
            .Application = _App
            If .ShowDialog() = DialogResult.OK Then
                Monitoring.ReLoadCombo_Sammlung()
                Monitoring.RefreshCombo_Sammlung()
            End If
        End With

        fTmp.Dispose()
        fTmp = Nothing


        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Passes on the IsPreserveOrt change so the host can update whatever shows that setting.
    ''' </summary>
    Private Sub MonitoringWolf_IsPreserveOrtChanged() Handles Monitoring.IsPreserveOrtChanged, MonitoringWolf.IsPreserveOrtChanged
        RaiseEvent IsPreserveOrtChanged()
    End Sub

#End Region   ' Event Handler

End Class  ' End of ctlMonitoring
