' Wraps a Gruppenbeobachtung control and an optional Daten_Details pane in a split container. It
' forwards most properties and calls to Gruppenbeobachtung and re-raises its events to the host.
' Setting Application runs InitControl, which restores the splitter position from the registry and
' calls RefreshDesign. RefreshDesign creates the details pane in the second splitter panel only
' when the registry-backed IsShowZusatzfelder flag is true. Edit dialogs for observations, places
' and batch edits are created on first use, cached in fields, reused and disposed with the
' control, while a timer delays loading the selected record into the pane.
Namespace DevEx
Public Class ctlGruppe
#Region "Declarations"
    ''' <summary>
    ''' Section name under which this control's splitter distance and IsShowZusatzfelder flag are
    ''' read and written through the application's registry helper.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlGruppe"

    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    ''' <summary>
    ''' False while InitControl runs, so the splitter events raised by restoring the saved position
    ''' neither write it back to the registry nor toggle IsShowZusatzfelder.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Observation edit dialog, created on first use by Beobachtung_Edit or Beobachtung_AddNew and
    ''' reused afterwards; ReLoadCombos and RefreshData(True) also reload its combos once it exists.
    ''' </summary>
    Private _EditBeobachtung As NORNERIO.MultiBaseCS.Forms.DevEx.frmEditGruppenbeobachtung = Nothing

    ''' <summary>
    ''' Cancel is ByRef so a host handler can stop navigation; Beobachtung_Navigating passes the
    ''' same variable through from Gruppenbeobachtung, so the host's answer reaches the group
    ''' control.
    ''' </summary>
    Public Event Navigating(ByRef Cancel As Boolean)
    Public Event GroupChanged()
    Public Event ShowInMap(xWGS84 As Double, yWGS84 As Double, GUID_Ort As String, CanEdit As Boolean)
    Public Event MapTypeChanged()
    Public Event ResetMapControl()
    Public Event DisplayEPSGChange()
    Public Event GroupStored() 'Occurs when the group is stored in the current table
    Public Event ShowDatensatz(GUID_Daten As String)
    Public Event ShowAddIn(GUID_Daten As String, ID_AddIn As Integer)
    Public Event SelectionChanged() 'Occurs when the selection is changed in the grid
    Public Event ShowWaitBar(InfoText As String)
    Public Event CloseWaitBar()
    Public Event SplitterMoved() 'Occur when splitter is moved
    Public Event IsShowZusatzfelderChanged() 'Occurs when the Zusatzfelder are shown or not
    Public Event IsShowPropertiesChanged() 'Occurs when ShowProperties has changed
    Public Event VisibleFieldsChanged() 'Occurs when VisibleFields has changed

    ''' <summary>
    ''' Delays the details pane update: Gruppenbeobachtung_SelectionChanged restarts it and
    ''' _Timer_Tick loads the selected record once it elapses.
    ''' </summary>
    Private WithEvents _Timer As System.Windows.Forms.Timer = New Timer()
    Private WithEvents _frmAssiBeobachtungenEdit As NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiBeobachtungenEdit = Nothing
    Private WithEvents _EditOrt As NORNERIO.MultiBaseCS.Forms.DevEx.frmEditOrt = Nothing
    ''' <summary>
    ''' Created by RefreshDesign only while IsShowZusatzfelder is true and never set back to Nothing
    ''' in this class, so code below checks it for Nothing before use.
    ''' </summary>
    Private WithEvents _Daten_Details As NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_Details = Nothing
#End Region

    ''' <summary>
    ''' This and the following Is-Show properties pass straight through to the details pane; before
    ''' the pane exists the getter returns False and the setter does nothing, so a value set then is
    ''' not remembered.
    ''' </summary>
    Public Property IsShowAdditionalFields As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False Else Return _Daten_Details.IsShowAdditionalFields
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowAdditionalFields = value
        End Set
    End Property

    Public Property IsShowKorrekturElemente As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False Else Return _Daten_Details.IsShowKorrekturElemente
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowKorrekturElemente = value
        End Set
    End Property

    Public Property IsShowFiles As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False Else Return _Daten_Details.IsShowFiles
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowFiles = value
        End Set
    End Property

    Public Property IsShowMap As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False Else Return _Daten_Details.IsShowMap
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowMap = value
        End Set
    End Property

    Public Property IsShowDetails As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False Else Return _Daten_Details.IsShowDetails
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowDetails = value
        End Set
    End Property

    Public Property IsShowGeographischeElemente As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False Else Return _Daten_Details.IsShowGeographischeElemente
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowGeographischeElemente = value
        End Set
    End Property

    Public Property IsShowInfoArt As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False Else Return _Daten_Details.IsShowInfoArt
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowInfoArt = value
        End Set
    End Property

    Public Property IsShowInfoBeobachtung As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False Else Return _Daten_Details.IsShowInfoBeobachtung
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowInfoBeobachtung = value
        End Set
    End Property

    Public Property IsShowInfoWetter As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False Else Return _Daten_Details.IsShowInfoWetter
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowInfoWetter = value
        End Set
    End Property

    Private ReadOnly Property frmAssiBeobachtungenEdit As NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiBeobachtungenEdit
        Get
            ' Creates the batch edit assistant on first access and keeps it, so its
            ' BeobachtungenEdited event stays wired through WithEvents for every later call.
            If _frmAssiBeobachtungenEdit Is Nothing Then _frmAssiBeobachtungenEdit = New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiBeobachtungenEdit(_App)
            Return _frmAssiBeobachtungenEdit
        End Get
    End Property

    Public Property IsShowZusatzfelder As Boolean
        Get
            ' Read from the registry on every access with a default of 0 (False), so there is no
            ' cached copy to keep in sync.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", 0)
        End Get
        Set(value As Boolean)
            ' Stored as "1" or "0" before RefreshDesign runs, because RefreshDesign reads
            ' IsShowZusatzfelder back from the registry to decide whether to create and show the
            ' pane.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", IIf(value, "1", "0"))
            Me.RefreshDesign()
            If Not _Daten_Details Is Nothing Then
                ' When turning the pane on, the grid's selected record is loaded only if the pane
                ' does not already show it, so toggling back to the same selection does not reload
                ' it.
                If value Then
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Me.Gruppenbeobachtung.GUID_Daten_Selected, _Daten_Details.GUID_Daten) Then
                        If _Daten_Details.LoadBeobachtung(Me.Gruppenbeobachtung.GUID_Daten_Selected) Then
                            _Daten_Details.RefreshGrid()
                        End If
                    End If
                End If
            End If
            ' Raised for both on and off, after the registry and layout have been updated.
            RaiseEvent IsShowZusatzfelderChanged()
        End Set
    End Property

    ''' <summary>
    ''' The read-only properties below pass through to the Gruppenbeobachtung control without
    ''' caching anything here.
    ''' </summary>
    Public ReadOnly Property ExcludeAddIn As Boolean
        Get
            Return Me.Gruppenbeobachtung.ExcludeAddIn
        End Get
    End Property

    Public ReadOnly Property Group_IsNew As Boolean
        Get
            Return Me.Gruppenbeobachtung.Group_IsNew
        End Get
    End Property

    Public ReadOnly Property HasChanges As Boolean
        Get
            ' True if any of the three change flags of the group basis is set: basic fields,
            ' details or additional (Zusatz) fields.
            Return Me.Gruppenbeobachtung.BeobachtungGroupBasis.HasChanges Or Me.Gruppenbeobachtung.BeobachtungGroupBasis.HasChangesDetails Or Me.Gruppenbeobachtung.BeobachtungGroupBasis.HasChangesZusatz
        End Get
    End Property

    Public ReadOnly Property List_Items As Integer
        Get
            Return Me.Gruppenbeobachtung.List_Items
        End Get
    End Property

    Public ReadOnly Property List_Selected_Items As Integer
        Get
            Return Me.Gruppenbeobachtung.List_Selected_Items
        End Get
    End Property

    Public ReadOnly Property List_GUID_Daten_Selected As String
        Get
            Return Me.Gruppenbeobachtung.List_GUID_Daten_Selected
        End Get
    End Property

    Public ReadOnly Property CanEditOrtData As Boolean
        Get
            Return Me.Gruppenbeobachtung.CanEditOrtData
        End Get
    End Property

    Public ReadOnly Property CanEditBeobachtung As Boolean
        Get
            ' Maps to the group control's CanEditGroup.
            Return Me.Gruppenbeobachtung.CanEditGroup
        End Get
    End Property

    Public ReadOnly Property IsLocked As Boolean
        Get
            Return Me.Gruppenbeobachtung.IsLocked
        End Get
    End Property

    Public Property IsWriteProtected As Boolean
        Get
            Return Me.Gruppenbeobachtung.IsWriteProtected
        End Get
        Set(value As Boolean)
            ' Pushes the flag to the group control and, when it exists, to the details pane; a
            ' pane created later does not receive it from this setter.
            Me.Gruppenbeobachtung.IsWriteProtected = value
            If Not _Daten_Details Is Nothing Then _Daten_Details.IsWriteProtected = value
        End Set
    End Property

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' Nothing is ignored and leaves the previous application in place; every other
            ' assignment re-runs InitControl, even for the same instance.
            If value Is Nothing Then Return
            _App = value
            InitControl()
        End Set
    End Property

    Public Property GUID_Group As String
        Get
            Return Me.Gruppenbeobachtung.GUID_Group
        End Get
        Set(value As String)
            Me.Gruppenbeobachtung.GUID_Group = value
        End Set
    End Property

    Public ReadOnly Property GUID_Ort As String
        Get
            Return Me.Gruppenbeobachtung.GUID_Ort
        End Get
    End Property

    Public ReadOnly Property Flag_Basisort As Boolean
        Get
            Return Me.Gruppenbeobachtung.Flag_Basisort
        End Get
    End Property

    ''' <summary>
    ''' Pass-through to the group control, as are most public methods below that only call
    ''' Gruppenbeobachtung.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit()
        Me.Gruppenbeobachtung.SetColumnWidthsResizeToFit()
    End Sub

    Public Sub ChangeFieldsVisible(nField As BaseClasses.clsEnums.eMenuConstants)
        Me.Gruppenbeobachtung.ChangeFieldsVisible(nField)
    End Sub

    Private Sub InitControl()
        ' Cleared first so splitter events fired while restoring the position below are ignored by
        ' the splitter handlers.
        _IsInit = False
        Me.Gruppenbeobachtung.Application = _App

        ' The saved value is the pixel position written by SplitterMain_SplitterPositionChanged;
        ' if it is missing or not numeric, 350 logical units are scaled to device units, e.g. 700
        ' pixels at 200% display scaling.
        Dim Value As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance")
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
            Me.SplitterMain.SplitterPosition = Value
        Else
            Me.SplitterMain.SplitterPosition = Me.LogicalToDeviceUnits(350)
        End If

        RefreshDesign()

        ' Drops any cached place editor so the next EditOrt or SaveOrt builds a new one against
        ' the current application.
        _EditOrt?.Dispose()
        _EditOrt = Nothing

        _IsInit = True
    End Sub

    Public Sub List_Clear_Selection()
        Me.Gruppenbeobachtung.List_Clear_Selection()
    End Sub

    Public Sub List_Select_Item(GUID_Daten As String)
        Me.Gruppenbeobachtung.List_Select_Item(GUID_Daten)
    End Sub

    Public Sub ShowColumnSelector()
        Me.Gruppenbeobachtung.ShowColumnSelector()
    End Sub

    Public Sub SetFocusEx(SetFocusToDatum As Boolean)
        Me.Gruppenbeobachtung.SetFocus(SetFocusToDatum)
    End Sub

    Public Sub CloseCombos()
        Me.Gruppenbeobachtung.CloseCombos()
    End Sub

    ''' <summary>
    ''' Returns the group control's result; ErrorMsg is ByRef and receives the message the group
    ''' control sets.
    ''' </summary>
    Public Function Group_Store(Optional DoReloadData As Boolean = False, Optional ByRef ErrorMsg As String = "") As Boolean
        Return Me.Gruppenbeobachtung.Group_Store(DoReloadData, ErrorMsg)
    End Function

    Public Sub ReLoadCombo_Beobachter()
        Me.Gruppenbeobachtung.ReLoadCombo_Beobachter()
    End Sub

    Public Sub ReLoadCombo_Herkunft()
        Me.Gruppenbeobachtung.ReLoadCombo_Herkunft()
    End Sub

    Public Sub RefreshCombo_Beobachter()
        Me.Gruppenbeobachtung.RefreshCombo_Beobachter()
    End Sub

    Public Sub RefreshBackColors()
        Me.Gruppenbeobachtung.RefreshBackColors()
    End Sub

    Public Sub WritePreserveDataToRegistry()
        Me.Gruppenbeobachtung.WritePreserveDataToRegistry()
    End Sub

    Public Sub RefreshCombo_Herkunft()
        Me.Gruppenbeobachtung.RefreshCombo_Herkunft()
    End Sub

    ''' <summary>
    ''' Also reloads the combos of the cached observation dialog, if it has been created.
    ''' </summary>
    Public Sub ReLoadCombos()
        Me.Gruppenbeobachtung.ReLoadCombos()
        If Not _EditBeobachtung Is Nothing Then _EditBeobachtung.ReLoadCombos()
    End Sub

    Public Sub Set_GUID_Ort(GUID_Ort As String)
        ' Keeps the group's current Flag_Basisort and changes only the place.
        Me.Gruppenbeobachtung.Set_GUID_Ort(GUID_Ort, Me.Gruppenbeobachtung.Flag_Basisort)
    End Sub

    Public Sub SearchOrt()
        Me.Gruppenbeobachtung.SearchOrt()
    End Sub

    Public Sub Set_Fundpunkt(xWGS84 As Double, yWGS84 As Double, Optional Toleranz As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz = BaseClasses.clsEnums.eToleranz.eExact, Optional RasterLength As Integer = 5)
        Me.Gruppenbeobachtung.Set_Fundpunkt(xWGS84, yWGS84, Toleranz, RasterLength)
    End Sub

    Public Function Navigate(Direction As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eNavigation, IsExcludeAddIn As Boolean) As Boolean
        Return Me.Gruppenbeobachtung.Navigate(Direction, IsExcludeAddIn)
    End Function

    Public Sub RefreshDesign()
        Me.Gruppenbeobachtung.RefreshDesign()
        ' Tracks whether this call raised ShowWaitBar, so CloseWaitBar is raised only to close a
        ' wait bar this call opened.
        Dim IsWaitBarShown As Boolean

        If IsShowZusatzfelder Then
            ' First time only: build the pane, give it the "Gruppe" registry type and the
            ' application, and dock it into the second panel; later calls only show or hide the
            ' panel.
            If _Daten_Details Is Nothing Then
                RaiseEvent ShowWaitBar("Zusatzfelder werden geladen...")
                IsWaitBarShown = True
                _Daten_Details = New UserControls.DevEx.Daten_Details()
                _Daten_Details.RegistryType = "Gruppe"
                _Daten_Details.Application = Me.Application
                Me.SplitterMain.Panel2.Controls.Add(_Daten_Details)
                _Daten_Details.Dock = DockStyle.Fill
                _Daten_Details.RefreshDesign()
            End If
            ' Hiding the panel on the else branch keeps the pane object and its loaded record; it
            ' is not disposed.
            Me.SplitterMain.Panel2Zeigen(True)
        Else
            Me.SplitterMain.Panel2Zeigen(False)
        End If

        If IsWaitBarShown Then
            RaiseEvent CloseWaitBar()
        End If
    End Sub

    Public Sub RefreshData(Optional ReloadCombos As Boolean = False)
        Me.Gruppenbeobachtung.RefreshData(ReloadCombos)
        ' The observation dialog's combos are reloaded only when ReloadCombos is True and the
        ' dialog already exists.
        If ReloadCombos And Not _EditBeobachtung Is Nothing Then _EditBeobachtung.ReLoadCombos()
    End Sub

    Public Sub ReloadData(Optional CancelSave As Boolean = False)
        Me.Gruppenbeobachtung.ReloadData(CancelSave)
    End Sub

    '******************************************************************************************
    'Events Gruppenbeobachtung
    '******************************************************************************************

    Private Sub Gruppenbeobachtung_AddBeobachtung(ID_Kategorie As Integer, ID_Art As Integer) Handles Gruppenbeobachtung.AddBeobachtung
        ' Leaves ID_Gruppe and ID_SpezielleGruppe at their default 0 and passes only category and
        ' species.
        Me.Beobachtung_AddNew(ID_Kategorie,,, ID_Art)
    End Sub

    Private Sub Beobachtung_BeobachtungChanged() Handles Gruppenbeobachtung.GroupChanged
        RaiseEvent GroupChanged()
    End Sub

    Private Sub Beobachtung_CreateBeobachter() Handles Gruppenbeobachtung.CreateBeobachter
        Dim FormEditBeobachter As New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditBeobachter
        ' Wait cursor while the modal dialog is open; it is reset after the form is disposed.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        With FormEditBeobachter
            .Application = _App
            ' Only on OK is the observer combo refreshed, so a cancelled dialog leaves the list
            ' unchanged; unlike the observation and place editors, this form is disposed right
            ' after use rather than cached.
            If .ShowDialog(Me) = DialogResult.OK Then
                Me.Gruppenbeobachtung.RefreshCombo_Beobachter()
            End If
        End With
        FormEditBeobachter.Dispose()
        FormEditBeobachter = Nothing

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Beobachtung_CreateHerkunft() Handles Gruppenbeobachtung.CreateHerkunft
        Dim EditHerkunft As New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditHerkunft
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        With EditHerkunft
            .Application = _App
            ' Same pattern as CreateBeobachter: refresh the origin combo only on OK, then dispose
            ' the uncached form.
            If .ShowDialog(Me) = DialogResult.OK Then
                Me.Gruppenbeobachtung.RefreshCombo_Herkunft()
            End If
        End With
        EditHerkunft.Dispose()
        EditHerkunft = Nothing

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Beobachtung_DisplayEPSGChanged() Handles Gruppenbeobachtung.DisplayEPSGChange
        RaiseEvent DisplayEPSGChange()
    End Sub

    Public Sub EditOrt(GUID_Ort As String)
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        ' Reuses the cached place editor by switching its GUID_Ort instead of constructing a new
        ' one.
        If _EditOrt Is Nothing Then
            _EditOrt = New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditOrt(_App, GUID_Ort)
        Else
            _EditOrt.GUID_Ort = GUID_Ort
        End If
        With _EditOrt
            If .ShowDialog(Me) = DialogResult.OK Then
                ' The group's place is refreshed only when the edited place is the one the group
                ' currently uses, passing True as a third argument that the other Set_GUID_Ort
                ' calls omit.
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort, Me.Gruppenbeobachtung.GUID_Ort) Then
                    Me.Gruppenbeobachtung.Set_GUID_Ort(Me.GUID_Ort, Me.Gruppenbeobachtung.Flag_Basisort, True)
                End If
            End If
        End With

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Beobachtung_EditOrt(GUID_Ort As String) Handles Gruppenbeobachtung.EditOrt
        EditOrt(GUID_Ort)
    End Sub

    Private Sub Beobachtung_MapTypeChanged() Handles Gruppenbeobachtung.MapTypeChanged
        RaiseEvent MapTypeChanged()
    End Sub

    Private Sub Beobachtung_Navigating(ByRef Cancel As Boolean) Handles Gruppenbeobachtung.Navigating
        RaiseEvent Navigating(Cancel)
    End Sub

    Private Sub Beobachtung_ResetMapControl() Handles Gruppenbeobachtung.ResetMapControl
        RaiseEvent ResetMapControl()
    End Sub

    Private Sub Beobachtung_SaveOrt(Ortsbezeichnung As String, xWGS84 As Double, yWGS84 As Double, ID_Toleranz As Integer, Biotop As String, Hoehe As Integer, Region As String) Handles Gruppenbeobachtung.SaveOrt
        If Ortsbezeichnung.Trim = "" Then Exit Sub 'Nur Orte mit Ortsbezeichnung hinzufügen
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        ' A new editor is built with the fixed parent GUID and the current user; a cached one is
        ' reset to an empty GUID_Ort and given the same parent.
        If _EditOrt Is Nothing Then
            _EditOrt = New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditOrt(_App, "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", _App.User.GUID_User)
        Else
            _EditOrt.GUID_Ort = ""
            _EditOrt.GUID_Parent = "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
        End If

        ' Prefills a new place object from the values the group control reports, so the dialog
        ' opens populated with name, coordinates, tolerance, habitat, height and region.
        Dim Ort As New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App)
        With Ort
            .GUID_Parent = "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
            .GUID_User = _App.User.GUID_User
            .Ortsbezeichnung = Ortsbezeichnung
            .SetNewOrtWGS84(xWGS84, yWGS84, ID_Toleranz)
            .Biotop = Biotop
            .Hoehe = Hoehe
            .Region = Region
        End With

        With _EditOrt
            .Ort = Ort
            If .ShowDialog(Me) = DialogResult.OK Then
                ' On OK the group adopts the GUID of the place object handed to the dialog,
                ' keeping its Flag_Basisort, and reloads its data.
                Me.Gruppenbeobachtung.Set_GUID_Ort(Ort.GUID_Ort, Me.Gruppenbeobachtung.Flag_Basisort)
                Me.Gruppenbeobachtung.ReloadData()
            End If
        End With

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Beobachtung_ShowInMap(xWGS84 As Double, yWGS84 As Double, GUID_Ort As String, CanEdit As Boolean) Handles Gruppenbeobachtung.ShowInMap
        RaiseEvent ShowInMap(xWGS84, yWGS84, GUID_Ort, CanEdit)
    End Sub

    ''' <summary>
    ''' With changes GroupStored is raised, also when the details pane does not exist. With no
    ''' changes, AdditionalFields_Store is still called, with True.
    ''' </summary>
    Private Sub Beobachtung_Stored(HasChanges As Boolean) Handles Gruppenbeobachtung.Stored
        If HasChanges Then
            If Not _Daten_Details Is Nothing Then
                ' Runs only after Gruppenbeobachtung raised Stored, so the additional fields are
                ' written after the group itself.
                _Daten_Details.AdditionalFields_Store()
            End If
            RaiseEvent GroupStored()
        Else
            If Not _Daten_Details Is Nothing Then
                _Daten_Details.AdditionalFields_Store(True)
            End If
        End If
    End Sub

    Private Sub Gruppenbeobachtung_FundpunktChanged(xWGS84 As Double, yWGS84 As Double) Handles Gruppenbeobachtung.FundpunktChanged
        ' Before the pane exists the find point is not passed on; the pane receives only changes
        ' made after it has been created.
        If _Daten_Details Is Nothing Then Exit Sub
        _Daten_Details.SetFundpunkt(xWGS84, yWGS84)
    End Sub

    '******************************************************************************************
    'Events Daten_Details
    '******************************************************************************************
    Private Sub _Daten_Details_AdditionalFields_Stored() Handles _Daten_Details.AdditionalFields_Stored
        ' Saving only the additional fields is reported to the host as GroupStored as well, so the
        ' host handles both kinds of save through one event.
        RaiseEvent GroupStored()
    End Sub

    Public Sub Daten_Details_RefreshDesign()
        If Not _Daten_Details Is Nothing Then
            _Daten_Details.RefreshDesign()
        End If
    End Sub

    Public Sub AdditionalFields_RefreshDesign()
        If Not _Daten_Details Is Nothing Then
            _Daten_Details.AdditionalFields_RefreshDesign()
        End If
    End Sub

    ''' <summary>
    ''' Designer setup only; most members use _App or state prepared by InitControl, so Application
    ''' must be set before they are used.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Gruppenbeobachtung_EditBeobachtung(GUID_Daten As String, CanEdit As Boolean) Handles Gruppenbeobachtung.EditBeobachtung
        Beobachtung_Edit(GUID_Daten, CanEdit)
    End Sub

    Public Sub Beobachtung_Edit(GUID_Daten As String, CanEdit As Boolean)
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' Lets the wait cursor paint before the dialog is created or shown.
        System.Windows.Forms.Application.DoEvents()
        ' Created and initialised once; later calls only assign new data to the same dialog.
        If _EditBeobachtung Is Nothing Then
            _EditBeobachtung = New frmEditGruppenbeobachtung
            With _EditBeobachtung
                .Application = _App
                .InitControl()
            End With
        End If
        With _EditBeobachtung
            ' The group basis is handed over on every call, since the group control may hold a
            ' different group than when the dialog was created.
            .BeobachtungGroupBasis = Me.Gruppenbeobachtung.BeobachtungGroupBasis
            .GUID_Daten = GUID_Daten
            ' Read-only mode follows the caller's CanEdit and is set on every call because the
            ' dialog is reused.
            .IsWriteProtected = Not CanEdit
            If .ShowDialog(Me) = DialogResult.OK Then
                ' After OK: reload the group basis, refresh the group's fields and list, then tell
                ' the host the group was stored.
                Me.Gruppenbeobachtung.BeobachtungGroupBasis.ReloadData()
                Me.Gruppenbeobachtung.RefreshData()
                Me.Gruppenbeobachtung.RefreshList(True)
                RaiseEvent GroupStored()
            End If
        End With
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Sub Group_Cancel(Optional LoadPrev As Boolean = False)
        Me.Gruppenbeobachtung.Group_Cancel(LoadPrev)
    End Sub

    Public Sub Group_AddNew()
        Me.Gruppenbeobachtung.Group_AddNew()
    End Sub

    Public Sub Group_Copy()
        Me.Gruppenbeobachtung.Group_Copy()
    End Sub

    Public Sub Beobachtung_Delete_Selected()
        Me.Gruppenbeobachtung.DeleteSelectedBeobachtungen()
    End Sub
    Public Sub Beobachtung_AddNew(Optional ID_Kategorie As Integer = 0, Optional ID_Gruppe As Integer = 0, Optional ID_SpezielleGruppe As Integer = 0, Optional ID_Art As Integer = 0)
        ' Returns without any message when the version limit is reached.
        If _App.Version.IsLimitReached Then Exit Sub
        ' A new observation needs group header data first; without it the user is told and no
        ' dialog opens.
        If Not Me.Gruppenbeobachtung.HasData Then
            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Kopfdaten vorhanden", "Es sind bisher keine Kopfdaten für die Gruppenbeobachtung vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        'Kopfdaten speichern
        If Not Me.Gruppenbeobachtung.WriteDataToBeobachtung() Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kopfdaten nicht gespeichert", "Die eingegebenen Kopfdaten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        If _EditBeobachtung Is Nothing Then
            _EditBeobachtung = New frmEditGruppenbeobachtung
            With _EditBeobachtung
                .Application = _App
                .InitControl()
            End With
        End If
        With _EditBeobachtung
            .BeobachtungGroupBasis = Me.Gruppenbeobachtung.BeobachtungGroupBasis
            .New_ID_Gruppe = ID_Gruppe
            .New_ID_Kategorie = ID_Kategorie
            .New_ID_SpezielleGruppe = ID_SpezielleGruppe
            .New_ID_Art = ID_Art
            ' An empty GUID_Daten is given for a new record; the New_ID values are set on every
            ' call, so a default 0 replaces any preset left from a previous call.
            .GUID_Daten = ""
            If .ShowDialog(Me) = DialogResult.OK Then
                ' Unlike Beobachtung_Edit, the group basis is not reloaded here before the
                ' refresh.
                Me.Gruppenbeobachtung.RefreshData()
                Me.Gruppenbeobachtung.RefreshList(True)
                RaiseEvent GroupStored()
            End If
        End With
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Gruppenbeobachtung_SetNewLockStatus(NewStatus As Boolean) Handles Gruppenbeobachtung.SetNewLockStatus
        Dim GUIDs_Daten As New List(Of String)

        ' Nothing happens for a group with an empty GUID_Group or when the application or the user
        ' lacks the lock right; these checks run before the wait cursor is set, so early exits
        ' leave the cursor untouched.
        If Me.Gruppenbeobachtung.GUID_Group.Trim = "" Then Exit Sub
        If Not _App.UserRights.AllowLockItems Then Exit Sub
        If Not _App.User.HasRights(Interfaces.DevEx.eUserRights.eAddWBKLockStatus200) Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' Both the lock dialog and the unlock loop act on the list the group control returns from
        ' GUID_Daten.
        GUIDs_Daten = Me.Gruppenbeobachtung.GUID_Daten
        If NewStatus Then
            'Änderungsschutz setzen:
            Using EditLockStatus As New frmEditLockStatus
                With EditLockStatus
                    .Application = _App
                    .ID_Entity = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eLockEntity.eBeobachtungen
                    .GUIDs_Clear()
                    For Each GUID_Daten In GUIDs_Daten
                        .GUID_Add(GUID_Daten)
                    Next
                    If Not .ShowDialog(Me) = DialogResult.OK Then
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        System.Windows.Forms.Application.DoEvents()
                        Exit Sub
                    End If
                End With
            End Using
        Else
            'Änderungsschutz löschen
            Me.UseWaitCursor = False
            ' Removing protection first asks for confirmation with the normal cursor; on Yes each
            ' item's lock entry is deleted one at a time.
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Änderungsschutz ausschalten?", "Möchten Sie den Änderungsschutz für diese Gruppe wirklich ausschalten?", _App.Version.AppTitle,
                                          MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                For Each GUID_Daten In GUIDs_Daten
                    _App.NetObjects.LockItems.Item_Delete(GUID_Daten)
                Next
            Else
                ' On No the cursor was already reset above, so returning here leaves no wait
                ' cursor behind.
                Exit Sub
            End If
        End If

        ' Both paths end by refreshing the data and the list so the new lock state shows.
        Me.Gruppenbeobachtung.RefreshData()
        Me.Gruppenbeobachtung.RefreshList(True)

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Gruppenbeobachtung_ShowAddIn(ID_AddIn As Integer, GUID_Daten As String) Handles Gruppenbeobachtung.ShowAddIn
        ' The argument order differs: Gruppenbeobachtung passes ID_AddIn first, while this
        ' control's ShowAddIn event takes GUID_Daten first.
        RaiseEvent ShowAddIn(GUID_Daten, ID_AddIn)
    End Sub

    Private Sub Gruppenbeobachtung_ShowDatensatz(GUID_Daten As String) Handles Gruppenbeobachtung.ShowDatensatz
        RaiseEvent ShowDatensatz(GUID_Daten)
    End Sub

    Private Sub Gruppenbeobachtung_EditItems(GUIDs_Daten As List(Of String)) Handles Gruppenbeobachtung.EditItems
        ' Opens the cached assistant for the given GUIDs in group observation mode with source
        ' switching disabled and no preset field, owned by the main window.
        With frmAssiBeobachtungenEdit
            .DataSourceModusSelectEnabled = False
            .GUID_Daten_SelectedEntrys = GUIDs_Daten
            .DataSourceModus = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataSourceMode.eGroupBeobachtungen
            .IsGroupModus = True
            .EditDataField_Init = BaseClasses.clsEnums.eEditDataField.eNothing
            .EditDataField_Locked = False
            .ShowDialog(_App.System.MainWindow)
        End With
    End Sub

    Private Sub Gruppenbeobachtung_EditItemsMemo(GUIDs_Daten As List(Of String)) Handles Gruppenbeobachtung.EditItemsMemo
        ' Same as EditItems, but opens on the remark text field and locks the field choice.
        With frmAssiBeobachtungenEdit
            .DataSourceModusSelectEnabled = False
            .GUID_Daten_SelectedEntrys = GUIDs_Daten
            .DataSourceModus = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataSourceMode.eGroupBeobachtungen
            .IsGroupModus = True
            .EditDataField_Init = BaseClasses.clsEnums.eEditDataField.eBemerkungText
            .EditDataField_Locked = True
            .ShowDialog(_App.System.MainWindow)
        End With
    End Sub

    Private Sub SplitterMain_SplitterPositionChanged(sender As Object, e As EventArgs) Handles SplitterMain.SplitterPositionChanged
        ' Ignored until InitControl finishes; afterwards every move stores the new pixel position.
        If Not _IsInit Then Exit Sub
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", Me.SplitterMain.SplitterPosition)
    End Sub

    Private Sub SplitterMain_SplitGroupPanelCollapsed(sender As Object, e As DevExpress.XtraEditors.SplitGroupPanelCollapsedEventArgs) Handles SplitterMain.SplitGroupPanelCollapsed
        If Not _IsInit Then Exit Sub

        ' The user collapsing or expanding the splitter is mapped onto IsShowZusatzfelder; the
        ' comparison lets the setter, which persists the flag, re-lays out and raises
        ' IsShowZusatzfelderChanged, run only on a real change.
        Dim IsShow = Not Me.SplitterMain.Collapsed
        If Not IsShow = IsShowZusatzfelder Then
            IsShowZusatzfelder = IsShow
        End If
    End Sub

    Private Sub Gruppenbeobachtung_SelectionChanged() Handles Gruppenbeobachtung.SelectionChanged
        ' The host is told at once; only the details pane update is delayed, and only while the
        ' pane is switched on.
        RaiseEvent SelectionChanged()
        If Not IsShowZusatzfelder Then Exit Sub
        ' Restarting on each change means the pane loads once the selection has stayed put for 300
        ' ms; three changes 100 ms apart lead to one load 300 ms after the last.
        With _Timer
            .Stop()
            .Enabled = False
            .Interval = 1000
            .Interval = 300
            .Enabled = True
            .Start()
        End With
    End Sub

    Private Sub Gruppenbeobachtung_ShowLiteratur(ID_Art As Integer) Handles Gruppenbeobachtung.ShowLiteraturArt
        ' Shows the literature mapping dialog for a species; the form exists only for this call.
        Using LiteraturMapping As New frmEditLiteraturMapping
            With LiteraturMapping
                .Application = _App
                .ID_Art = ID_Art
                .ShowDialog(Me)
                .Dispose()
            End With
        End Using
    End Sub

    Private Sub Gruppenbeobachtung_ShowLiteraturBeobachtung(GUID_Daten As String, CanEditBeobachtung As Boolean) Handles Gruppenbeobachtung.ShowLiteraturBeobachtung
        ' Same dialog for one observation, editable only when the group control reports it may be
        ' edited.
        Using LiteraturMapping As New frmEditLiteraturMapping
            With LiteraturMapping
                .Application = _App
                .GUID_Daten = GUID_Daten
                .CanEdit = CanEditBeobachtung
                .ShowDialog(Me)
                .Dispose()
            End With
        End Using
    End Sub

    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
        ' Stopped first so each selection change produces one tick.
        With _Timer
            .Enabled = False
            .Stop()
        End With

        ' A tick can arrive while the control is being torn down; then nothing is loaded.
        If Me.IsDisposed OrElse Me.Disposing Then Exit Sub

        ' The pane may never have been created or may already be disposed.
        If _Daten_Details Is Nothing OrElse _Daten_Details.IsDisposed Then Exit Sub
        ' Loads whatever is selected at tick time, not at the time of the change, and refreshes
        ' the grid only when loading succeeds.
        If _Daten_Details.LoadBeobachtung(Me.Gruppenbeobachtung.GUID_Daten_Selected) Then
            _Daten_Details.RefreshGrid()
        End If
    End Sub

    Private Sub ctlGruppe_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Stops any pending tick so no load is attempted on a disposed control.
        _Timer.Stop()
        _Timer.Enabled = False
    End Sub

    Private Sub _frmAssiBeobachtungenEdit_BeobachtungenEdited() Handles _frmAssiBeobachtungenEdit.BeobachtungenEdited
        ' After a batch edit in the assistant, the group list is refreshed.
        Me.Gruppenbeobachtung.RefreshList(True)
    End Sub

    Private Sub ctlGruppe_DockChanged(sender As Object, e As EventArgs) Handles Me.DockChanged
        ' Re-lays out the details pane when the control becomes fill-docked; other dock styles are
        ' ignored.
        Select Case Dock
            Case DockStyle.Fill
                If Not _Daten_Details Is Nothing Then
                    _Daten_Details.RefreshDesign()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' This and the next two handlers re-raise the pane's splitter, property and visible-field
    ''' events unchanged for the host.
    ''' </summary>
    Private Sub Daten_Details_SplitterMoved() Handles _Daten_Details.SplitterMoved
        RaiseEvent SplitterMoved()
    End Sub

    Private Sub Daten_Details_IsShowPropertiesChanged() Handles _Daten_Details.IsShowPropertiesChanged
        RaiseEvent IsShowPropertiesChanged()
    End Sub

    Private Sub _Daten_Details_VisibleFieldsChanged() Handles _Daten_Details.VisibleFieldsChanged
        RaiseEvent VisibleFieldsChanged()
    End Sub

    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Disposes the cached dialogs with the control; the ?. operator skips those never created.
        _EditBeobachtung?.Dispose()
        _frmAssiBeobachtungenEdit?.Dispose()
        _EditOrt?.Dispose()
    End Sub

End Class
End Namespace
