' Acts as the host for a group observation editor: it wraps the designer control
' Gruppenbeobachtung, passes most calls straight through to it, and re-raises its events to the
' outer form. Work that needs other windows happens here, such as the observer, origin, location,
' lock status, bulk-edit and literature dialogs, each triggered by an event from the inner
' control. A second panel can hold a lazily created Daten_Details control for additional fields; a
' 300 ms timer keeps it in step with the selected list row. Setting Application must come first,
' because InitControl reads the registry through _App and every other member assumes it.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls

Public Class ctlGruppe

    ''' <summary>
    ''' Registry section under which this control keeps IsShowZusatzfelder and the right-panel
    ''' width, scoped further by the application title.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlGruppe"

    Private _App As clsApplication

    ''' <summary>
    ''' False while InitControl runs, so the SplitterMoved handler does not persist splitter
    ''' positions that come from initialization rather than from the user.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Created on first use by Beobachtung_Edit or Beobachtung_AddNew and then reused; ReLoadCombos
    ''' and RefreshData forward combo reloads to it only once it exists.
    ''' </summary>
    Private _EditBeobachtung As DevEx.frmEditGruppenbeobachtung = Nothing

    ''' <summary>
    ''' Cancel is ByRef, so an outer listener that sets it to True sends the value back through
    ''' Beobachtung_Navigating to the inner control's navigation.
    ''' </summary>
    Event Navigating(ByRef Cancel As Boolean)
    Event GroupChanged()
    Event ShowInMap(ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal GUID_Ort As String, ByVal CanEdit As Boolean)
    Event MapTypeChanged()
    Event ResetMapControl()
    Event DisplayEPSGChange()
    Event GroupStored()
    Event ShowDatensatz(ByVal GUID_Daten As String)
    Event ShowAddIn(ByVal GUID_Daten As String, ByVal ID_AddIn As Integer)
    Event SelectionChanged()
    Event ShowWaitBar(ByVal InfoText As String)
    Event CloseWaitBar()
    Event SplitterMoved()
    Event IsShowPropertiesChanged()
    Event VisibleFieldsChanged()

    ''' <summary>
    ''' Debounce timer for list selection changes; it is restarted on every change and stops itself
    ''' on its first Tick.
    ''' </summary>
    Private WithEvents _Timer As New Timer
    Private WithEvents _frmAssiBeobachtungenEdit As Assistents.DevEx.frmAssiBeobachtungenEdit = Nothing
    Private WithEvents _EditOrt As frmEditOrt = Nothing
    ''' <summary>
    ''' Stays Nothing until RefreshDesign runs with IsShowZusatzfelder set, so each Show… property
    ''' below reads False and ignores writes until then.
    ''' </summary>
    Private WithEvents _Daten_Details As UserControls.DevEx.Daten_Details = Nothing

    Public Property IsShowAdditionalFields As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowAdditionalFields
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowAdditionalFields = value
        End Set
    End Property

    Public Property IsShowKorrekturElemente As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowKorrekturElemente
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowKorrekturElemente = value
        End Set
    End Property

    Public Property IsShowFiles As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowFiles
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowFiles = value
        End Set
    End Property

    Public Property IsShowMap As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowMap
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowMap = value
        End Set
    End Property

    Public Property IsShowDetails As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowDetails
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowDetails = value
        End Set
    End Property

    Public Property IsShowGeographischeElemente As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False
            Return _Daten_Details.IsShowGeographischeElemente
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowGeographischeElemente = value
        End Set
    End Property

    ''' <summary>
    ''' Creates the bulk-edit assistant on first access and keeps it; being WithEvents, its
    ''' BeobachtungenEdited event then refreshes the list.
    ''' </summary>
    Private ReadOnly Property frmAssiBeobachtungenEdit() As Assistents.DevEx.frmAssiBeobachtungenEdit
        Get
            If _frmAssiBeobachtungenEdit Is Nothing Then _frmAssiBeobachtungenEdit = New Assistents.DevEx.frmAssiBeobachtungenEdit(_App)

            Return _frmAssiBeobachtungenEdit
        End Get
    End Property

    Public Property IsShowZusatzfelder As Boolean
        Get
            ' The stored value is "1" or "0", and it defaults to 0 (hidden) when no entry exists
            ' yet.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", 0)
        End Get
        Set(ByVal value As Boolean)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", IIf(value, "1", "0"))
            ' Saves the setting before RefreshDesign, because RefreshDesign reads it back through
            ' the getter to decide whether to create and show the details panel.
            RefreshDesign()
            If Not _Daten_Details Is Nothing Then
                If value Then
                    ' Reloads the details only when they show a record other than the selected
                    ' one, so switching the panel on for the same record skips a second grid load.
                    If Not GUID_Equal(Gruppenbeobachtung.GUID_Daten_Selected, _Daten_Details.GUID_Daten) Then
                        If _Daten_Details.LoadBeobachtung(Gruppenbeobachtung.GUID_Daten_Selected, True) Then
                            _Daten_Details.RefreshGrid(True, True, True, True, True, True, True)
                        End If
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ExcludeAddIn As Boolean
        Get
            Return Gruppenbeobachtung.ExcludeAddIn
        End Get
    End Property

    Public ReadOnly Property Group_IsNew As Boolean
        Get
            Return Gruppenbeobachtung.Group_IsNew
        End Get
    End Property

    ''' <summary>
    ''' Or is not short-circuiting, so all three change flags are always evaluated; any one being
    ''' True counts as unsaved changes.
    ''' </summary>
    Public ReadOnly Property HasChanges As Boolean
        Get
            Return Gruppenbeobachtung.BeobachtungGroupBasis.HasChanges Or Gruppenbeobachtung.BeobachtungGroupBasis.HasChangesDetails Or Gruppenbeobachtung.BeobachtungGroupBasis.HasChangesZusatz
        End Get
    End Property

    Public ReadOnly Property List_Items As Integer
        Get
            Return Gruppenbeobachtung.List_Items
        End Get
    End Property

    Public ReadOnly Property List_Selected_Items As Integer
        Get
            Return Gruppenbeobachtung.List_Selected_Items
        End Get
    End Property

    Public ReadOnly Property List_GUID_Daten_Selected As String
        Get
            Return Gruppenbeobachtung.List_GUID_Daten_Selected
        End Get
    End Property

    Public ReadOnly Property CanEditOrtData As Boolean
        Get
            Return Gruppenbeobachtung.CanEditOrtData
        End Get
    End Property

    Public ReadOnly Property CanEditBeobachtung As Boolean
        Get
            Return Gruppenbeobachtung.CanEditGroup
        End Get
    End Property

    Public ReadOnly Property IsLocked As Boolean
        Get
            Return Gruppenbeobachtung.IsLocked
        End Get
    End Property

    Public Property IsWriteProtected As Boolean
        Get
            Return Gruppenbeobachtung.IsWriteProtected
        End Get
        Set(ByVal value As Boolean)
            Gruppenbeobachtung.IsWriteProtected = value

            If Not _Daten_Details Is Nothing Then _Daten_Details.IsWriteProtected = value
        End Set
    End Property

    ''' <summary>
    ''' The setter drives initialization, so it must be set before the control is used; Nothing is
    ''' ignored and the previous application is kept.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            If value Is Nothing Then Exit Property
            _App = value

            InitControl()
        End Set
    End Property

    Public Property GUID_Group As String
        Get
            Return Gruppenbeobachtung.GUID_Group
        End Get
        Set(ByVal value As String)
            Gruppenbeobachtung.GUID_Group = value
        End Set
    End Property

    Public ReadOnly Property GUID_Ort As String
        Get
            Return Gruppenbeobachtung.GUID_Ort
        End Get
    End Property

    Public ReadOnly Property Flag_Basisort As Boolean
        Get
            Return Gruppenbeobachtung.Flag_Basisort
        End Get
    End Property

    Public Sub ChangeFieldsVisible(ByVal nField As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants)
        Gruppenbeobachtung.ChangeFieldsVisible(nField)
    End Sub

    ''' <summary>
    ''' Sets the inner control's application first, then restores the splitter, builds the layout
    ''' and drops any cached location dialog so the next one is created for the new application.
    ''' </summary>
    Private Sub InitControl()
        _IsInit = False

        Gruppenbeobachtung.Application = _App

        ' The registry keeps the right panel's width, not the splitter offset. For example, with a
        ' width of 1000 and the default 350, SplitterDistance becomes 650, so the details panel
        ' stays 350 wide.
        SplitterMain.SplitterDistance = SplitterMain.Width - _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 350)

        RefreshDesign()

        ' The location dialog was built with the previous _App, so it is discarded here and
        ' EditOrt or Beobachtung_SaveOrt creates it again on demand.
        _EditOrt?.Dispose()
        _EditOrt = Nothing

        _IsInit = True
    End Sub

    Sub List_Clear_Selection()
        Gruppenbeobachtung.List_Clear_Selection()
    End Sub

    Public Sub List_Select_Item(ByVal GUID_Daten As String)
        Gruppenbeobachtung.List_Select_Item(GUID_Daten)
    End Sub

    Public Sub ShowColumnSelector()
        Gruppenbeobachtung.ShowColumnSelector()
    End Sub

    Public Sub SetFocusEx(ByVal SetFocusToDatum As Boolean)
        Gruppenbeobachtung.SetFocus(SetFocusToDatum)
    End Sub

    Public Sub CloseCombos()
        Gruppenbeobachtung.CloseCombos()
    End Sub

    Public Function Group_Store(Optional DoReloadData As Boolean = False, Optional ByRef ErrorMsg As String = "") As Boolean
        Group_Store = Gruppenbeobachtung.Group_Store(DoReloadData, ErrorMsg)
    End Function

    Public Sub ReLoadCombo_Beobachter()
        Gruppenbeobachtung.ReLoadCombo_Beobachter()
    End Sub

    Public Sub ReLoadCombo_Herkunft()
        Gruppenbeobachtung.ReLoadCombo_Herkunft()
    End Sub

    Public Sub RefreshCombo_Beobachter()
        Gruppenbeobachtung.RefreshCombo_Beobachter()
    End Sub

    Public Sub RefreshBackColors()
        Gruppenbeobachtung.RefreshBackColors()
    End Sub

    Public Sub WritePreserveDataToRegistry()
        Gruppenbeobachtung.WritePreserveDataToRegistry()
    End Sub

    Sub RefreshCombo_Herkunft()
        Gruppenbeobachtung.RefreshCombo_Herkunft()
    End Sub

    Public Sub ReLoadCombos()
        Gruppenbeobachtung.ReLoadCombos()

        If Not _EditBeobachtung Is Nothing Then _EditBeobachtung.ReLoadCombos()
    End Sub

    Public Sub Set_GUID_Ort(ByVal GUID_Ort As String)
        ' Keeps the current base-location flag and passes False as the last argument, whereas
        ' EditOrt passes True after an edit.
        Gruppenbeobachtung.Set_GUID_Ort(GUID_Ort, Gruppenbeobachtung.Flag_Basisort, False)
    End Sub

    Public Sub SearchOrt()
        Gruppenbeobachtung.SearchOrt()
    End Sub

    Public Sub Set_Fundpunkt(ByVal xWGS84 As Double, ByVal yWGS84 As Double, Optional ByVal Toleranz As eToleranz = eToleranz.Genau, Optional ByVal RasterLength As Integer = 5)
        Gruppenbeobachtung.Set_Fundpunkt(xWGS84, yWGS84, Toleranz, RasterLength)
    End Sub

    Public Function Navigate(ByVal Direction As eNavigation, ByVal IsExcludeAddIn As Boolean) As Boolean
        Return Gruppenbeobachtung.Navigate(Direction, IsExcludeAddIn)
    End Function


    ''' <summary>
    ''' Applies the inner control's design, then creates the additional-fields panel on first need
    ''' and shows or collapses the splitter's second panel according to IsShowZusatzfelder.
    ''' </summary>
    Public Sub RefreshDesign()

        Gruppenbeobachtung.RefreshDesign()

        Dim WaitBarShown As Boolean
        If IsShowZusatzfelder Then

            If _Daten_Details Is Nothing Then
                ' The wait bar is raised only when the details control is actually built, and
                ' WaitBarShown makes sure CloseWaitBar is raised once for each ShowWaitBar.
                RaiseEvent ShowWaitBar("Zusatzfelder werden geladen...")
                WaitBarShown = True
                _Daten_Details = New UserControls.DevEx.Daten_Details
                _Daten_Details.RegistryType = "Gruppe"
                ' Passes the Application property, which is _App, so the details control shares
                ' this control's application state.
                _Daten_Details.Application = Application
                SplitterMain.Panel2.Controls.Add(_Daten_Details)
                _Daten_Details.Dock = DockStyle.Fill
                _Daten_Details.RefreshDesign()
            End If

            SplitterMain.Panel2Collapsed = False


        Else
            ' Collapsing only hides the panel; an existing details control is kept and reused if
            ' the fields are shown again.
            SplitterMain.Panel2Collapsed = True
        End If

        If WaitBarShown Then RaiseEvent CloseWaitBar()


    End Sub

    Public Sub RefreshData(Optional ByVal ReloadCombos As Boolean = False)
        Gruppenbeobachtung.RefreshData(ReloadCombos)
        ' Combo reloads are forwarded to the edit dialog only when one is cached; a dialog created
        ' later loads its combos through its own InitControl.
        If ReloadCombos And Not _EditBeobachtung Is Nothing Then _EditBeobachtung.ReLoadCombos()
    End Sub

    Public Sub ReloadData(Optional ByVal CancelSave As Boolean = False)
        Gruppenbeobachtung.ReloadData(CancelSave)
    End Sub

    Private Sub Gruppenbeobachtung_AddBeobachtung(ID_Kategorie As Integer, ID_Art As Integer) Handles Gruppenbeobachtung.AddBeobachtung
        ' Only category and species are known from the inner event, so group and special group are
        ' passed as 0.
        Beobachtung_AddNew(ID_Kategorie, 0, 0, ID_Art)
    End Sub

    Private Sub Beobachtung_BeobachtungChanged() Handles Gruppenbeobachtung.GroupChanged
        RaiseEvent GroupChanged()
    End Sub

    ''' <summary>
    ''' Opens a fresh observer dialog and, if the user confirms, refreshes the observer combo so a
    ''' newly created entry can be picked; the dialog is disposed afterwards.
    ''' </summary>
    Private Sub Beobachtung_CreateBeobachter() Handles Gruppenbeobachtung.CreateBeobachter

        Dim EditBeobachter As New frmEditBeobachter

        Me.UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        With EditBeobachter
            .Application = _App


            If .ShowDialog() = DialogResult.OK Then
                Gruppenbeobachtung.RefreshCombo_Beobachter()
            End If
        End With

        EditBeobachter?.Dispose()
        EditBeobachter = Nothing

        Me.UseWaitCursor = False
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same pattern as Beobachtung_CreateBeobachter, but for the origin combo.
    ''' </summary>
    Private Sub Beobachtung_CreateHerkunft() Handles Gruppenbeobachtung.CreateHerkunft

        Dim EditHerkunft As New frmEditHerkunft

        Me.UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        With EditHerkunft
            .Application = _App

            If .ShowDialog() = DialogResult.OK Then
                Gruppenbeobachtung.RefreshCombo_Herkunft()
            End If
        End With

        EditHerkunft?.Dispose()
        EditHerkunft = Nothing

        Me.UseWaitCursor = False
        Cursor = Cursors.Default

    End Sub

    Private Sub Beobachtung_DisplayEPSGChanged() Handles Gruppenbeobachtung.DisplayEPSGChange

        RaiseEvent DisplayEPSGChange()

    End Sub

    ''' <summary>
    ''' Reuses one location dialog by retargeting GUID_Ort. After OK it re-applies the location only
    ''' when the edited location is the one the group currently uses; edits to other locations leave
    ''' the group alone.
    ''' </summary>
    Sub EditOrt(ByVal GUID_Ort As String)

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(_App, GUID_Ort)
        Else
            _EditOrt.GUID_Ort = GUID_Ort
        End If

        With _EditOrt
            If .ShowDialog() = DialogResult.OK Then
                If GUID_Equal(GUID_Ort, Gruppenbeobachtung.GUID_Ort) Then
                    ' Me.GUID_Ort reads the group's current location, which equals the parameter
                    ' at this point; True is passed here, unlike the plain Set_GUID_Ort call.
                    Gruppenbeobachtung.Set_GUID_Ort(Me.GUID_Ort, Gruppenbeobachtung.Flag_Basisort, True)
                End If
            End If
        End With

        UseWaitCursor = False
        Cursor = Cursors.Default

    End Sub

    Private Sub Beobachtung_EditOrt(ByVal GUID_Ort As String) Handles Gruppenbeobachtung.EditOrt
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

    ''' <summary>
    ''' Builds a new, unsaved location from the coordinates and details sent by the inner control
    ''' and opens it in the location dialog; only on OK is the group pointed at it and reloaded.
    ''' </summary>
    Private Sub Beobachtung_SaveOrt(ByVal Ortsbezeichnung As String, ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal ID_Toleranz As Integer, ByVal Biotop As String, ByVal Hoehe As Integer, ByVal Region As String) Handles Gruppenbeobachtung.SaveOrt

        ' A blank or whitespace-only name means nothing is created and no dialog opens.
        If Ortsbezeichnung.Trim = "" Then Exit Sub

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        If _EditOrt Is Nothing Then
            ' The same parent GUID literal appears here, in the reuse branch and on the new
            ' location; all three must stay identical.
            _EditOrt = New frmEditOrt(_App, "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", _App.User.GUID_User)
        Else
            ' A cached dialog may still hold a previous location, so its GUID is cleared and the
            ' parent reset before the new location is assigned.
            _EditOrt.GUID_Ort = ""
            _EditOrt.GUID_Parent = "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
        End If

        Dim Ort As New clsOrt(_App, "", False)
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
            If .ShowDialog() = DialogResult.OK Then
                ' Reads GUID_Ort from the location object after the dialog closes with OK and
                ' binds the group to it, keeping the base-location flag.
                Gruppenbeobachtung.Set_GUID_Ort(Ort.GUID_Ort, Gruppenbeobachtung.Flag_Basisort, False)
                Gruppenbeobachtung.ReloadData(False)
            End If
        End With

        UseWaitCursor = False
        Cursor = Cursors.Default

    End Sub

    Private Sub Beobachtung_ShowInMap(ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal GUID_Ort As String, ByVal CanEdit As Boolean) Handles Gruppenbeobachtung.ShowInMap

        RaiseEvent ShowInMap(xWGS84, yWGS84, GUID_Ort, CanEdit)
    End Sub

    ''' <summary>
    ''' Runs when the inner control has stored the group. On changes the additional fields are
    ''' stored with False and GroupStored is raised directly; otherwise they are stored with True
    ''' and any GroupStored comes only from the details control's AdditionalFields_Stored event.
    ''' </summary>
    Private Sub Beobachtung_Stored(ByVal HasChanges As Boolean) Handles Gruppenbeobachtung.Stored

        If HasChanges Then
            If Not _Daten_Details Is Nothing Then
                _Daten_Details.AdditionalFields_Store(False, "")
            End If

            RaiseEvent GroupStored()
        Else
            If Not _Daten_Details Is Nothing Then
                _Daten_Details.AdditionalFields_Store(True, "")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lets a save of only the additional fields also reach listeners as a stored group.
    ''' </summary>
    Private Sub _Daten_Details_AdditionalFields_Stored() Handles _Daten_Details.AdditionalFields_Stored

        RaiseEvent GroupStored()

    End Sub

    Sub Daten_Details_RefreshDesign()
        If _Daten_Details IsNot Nothing Then _Daten_Details.RefreshDesign()
    End Sub

    Sub AdditionalFields_RefreshDesign()
        If _Daten_Details IsNot Nothing Then _Daten_Details.AdditionalFields_RefreshDesign()
    End Sub

    Sub RefreshResize()
        Me.Refresh()
    End Sub

    Private Sub ctlEingabe_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        RefreshResize()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Gruppenbeobachtung_EditBeobachtung(GUID_Daten As String, CanEdit As Boolean) Handles Gruppenbeobachtung.EditBeobachtung

        Beobachtung_Edit(GUID_Daten, CanEdit)

    End Sub

    ''' <summary>
    ''' Opens the cached group-observation dialog on an existing record. Read-only mode follows
    ''' CanEdit, and after OK the group data, the header and the list are reloaded in that order
    ''' before GroupStored is raised.
    ''' </summary>
    Sub Beobachtung_Edit(ByVal GUID_Daten As String, ByVal CanEdit As Boolean)

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        ' Lets the wait cursor render before the dialog is created, which may take time on first
        ' use.
        System.Windows.Forms.Application.DoEvents()

        ' InitControl runs only when the dialog is first created; later calls only rebind it to
        ' the current group and record.
        If _EditBeobachtung Is Nothing Then
            _EditBeobachtung = New DevEx.frmEditGruppenbeobachtung

            With _EditBeobachtung
                .Application = _App
                .InitControl()
            End With

        End If

        With _EditBeobachtung
            ' Rebinds on every call, since the group shown here may have changed since the dialog
            ' was last used.
            .BeobachtungGroupBasis = Gruppenbeobachtung.BeobachtungGroupBasis
            .GUID_Daten = GUID_Daten
            .IsWriteProtected = Not CanEdit

            If .ShowDialog() = DialogResult.OK Then
                ' The basis object is reloaded before RefreshData, because RefreshData and
                ' RefreshList present what the basis holds.
                Gruppenbeobachtung.BeobachtungGroupBasis.ReloadData()
                Gruppenbeobachtung.RefreshData(False)
                Gruppenbeobachtung.RefreshList(True)

                RaiseEvent GroupStored()
            End If

        End With

        UseWaitCursor = False
        Cursor = Cursors.Default

        System.Windows.Forms.Application.DoEvents()

    End Sub

    Public Sub Group_Cancel(Optional LoadPrev As Boolean = False)
        Gruppenbeobachtung.Group_Cancel(LoadPrev)
    End Sub

    Public Sub Group_AddNew()
        Gruppenbeobachtung.Group_AddNew()
    End Sub

    Public Sub Group_Copy()
        Gruppenbeobachtung.Group_Copy()
    End Sub

    Sub Beobachtung_Delete_Selected()
        Gruppenbeobachtung.DeleteSelectedBeobachtungen()
    End Sub

    ''' <summary>
    ''' Adds one observation to the group through the shared edit dialog. It runs only when the
    ''' version limit is not reached, the group has header data and that header can be written; the
    ''' ID parameters preset the new record and 0 leaves a field unset.
    ''' </summary>
    Sub Beobachtung_AddNew(Optional ByVal ID_Kategorie As Integer = 0, Optional ByVal ID_Gruppe As Integer = 0, Optional ByVal ID_SpezielleGruppe As Integer = 0, Optional ByVal ID_Art As Integer = 0)

        If _App.Version.IsLimitReached Then Exit Sub

        If Not Gruppenbeobachtung.HasData Then
            MessageBox.Show("Es sind bisher keine Kopfdaten für die Gruppenbeobachtung vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If


        ' The header must be written to the observation data before the dialog opens; if that
        ' fails, nothing is opened and a message is shown.
        If Not Gruppenbeobachtung.WriteDataToBeobachtung Then
            ' Resets the cursor so the message box is not shown under a wait cursor.
            UseWaitCursor = False
            Cursor = Cursors.Default
            MessageBox.Show("Die eingegebenen Kopfdaten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Me.UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        System.Windows.Forms.Application.DoEvents()

        If _EditBeobachtung Is Nothing Then
            _EditBeobachtung = New DevEx.frmEditGruppenbeobachtung

            With _EditBeobachtung
                .Application = _App
                .InitControl()
            End With

        End If

        With _EditBeobachtung
            .BeobachtungGroupBasis = Gruppenbeobachtung.BeobachtungGroupBasis

            .New_ID_Gruppe = ID_Gruppe
            .New_ID_Kategorie = ID_Kategorie
            .New_ID_SpezielleGruppe = ID_SpezielleGruppe
            .New_ID_Art = ID_Art

            ' Cleared so that, unlike Beobachtung_Edit, the dialog is not bound to an existing
            ' record.
            .GUID_Daten = ""

            If .ShowDialog = DialogResult.OK Then

                ' Unlike Beobachtung_Edit, no BeobachtungGroupBasis.ReloadData happens here; only
                ' the header and the list are refreshed.
                Gruppenbeobachtung.RefreshData(False)
                Gruppenbeobachtung.RefreshList(True)

                RaiseEvent GroupStored()

            End If

        End With

        UseWaitCursor = False
        Cursor = Cursors.Default

        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Turns change protection on or off for every record in the group. It exits quietly when the
    ''' group has no GUID or when either the application rights or the user's rights forbid locking.
    ''' </summary>
    Private Sub Gruppenbeobachtung_SetNewLockStatus(NewStatus As Boolean) Handles Gruppenbeobachtung.SetNewLockStatus

        Dim frmEditLock As frmEditLockStatus = Nothing
        Dim GUIDs_Daten As New List(Of String)

        If Gruppenbeobachtung.GUID_Group.Trim = "" Then Exit Sub
        If Not _App.UserRights.AllowLockItems Then Exit Sub
        If Not _App.User.HasRights(eUserRights.eEditLockStatus, "", "", "") Then Exit Sub

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        System.Windows.Forms.Application.DoEvents()

        ' Replaces the empty list created above with the group's record GUIDs, which both branches
        ' below go through.
        GUIDs_Daten = Gruppenbeobachtung.GUID_Daten

        ' Locking goes through a dialog that receives all the GUIDs; unlocking asks for
        ' confirmation and then deletes each lock entry directly.
        If NewStatus Then
            frmEditLock = New frmEditLockStatus

            With frmEditLock
                .Application = _App
                .ID_Entity = eLockEntity.Beobachtungen
                .GUIDs_Clear()
                For Each GUID_Daten As String In GUIDs_Daten
                    .GUID_Add(GUID_Daten)
                Next

                ' On cancel the cursor is reset and the dialog disposed before leaving, so the
                ' refresh at the end is skipped.
                If .ShowDialog <> DialogResult.OK Then
                    UseWaitCursor = False
                    Cursor = Cursors.Default

                    System.Windows.Forms.Application.DoEvents()

                    .Dispose()
                    Exit Sub
                End If

            End With

            frmEditLock.Dispose()

        Else
            UseWaitCursor = False
            Cursor = Cursors.Default

            System.Windows.Forms.Application.DoEvents()

            ' The wait cursor is removed before this prompt; answering No leaves everything
            ' unchanged and skips the refresh.
            If MessageBox.Show("Möchten Sie den Änderungsschutz für diese Gruppe wirklich ausschalten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

            UseWaitCursor = True
            Cursor = Cursors.WaitCursor

            System.Windows.Forms.Application.DoEvents()

            For Each GUID_Daten As String In GUIDs_Daten
                _App.NetObjects.LockItems.Item_Delete(GUID_Daten)
            Next

        End If

        ' Reached only after a confirmed lock or unlock, so the header and list show the new lock
        ' state.
        Gruppenbeobachtung.RefreshData(False)
        Gruppenbeobachtung.RefreshList(True)

        UseWaitCursor = False
        Cursor = Cursors.Default

        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The inner event delivers (ID_AddIn, GUID_Daten), but the outer event expects (GUID_Daten,
    ''' ID_AddIn), so the order is swapped here.
    ''' </summary>
    Private Sub Gruppenbeobachtung_ShowAddIn(ByVal ID_AddIn As Integer, ByVal GUID_Daten As String) Handles Gruppenbeobachtung.ShowAddIn
        RaiseEvent ShowAddIn(GUID_Daten, ID_AddIn)
    End Sub

    Private Sub Gruppenbeobachtung_ShowDatensatz(ByVal GUID_Daten As String) Handles Gruppenbeobachtung.ShowDatensatz

        RaiseEvent ShowDatensatz(GUID_Daten)

    End Sub

    ''' <summary>
    ''' Opens the bulk-edit assistant fixed to the given records in group mode. The user can pick
    ''' any field, because no initial field is set and the field choice stays unlocked.
    ''' </summary>
    Private Sub Gruppenbeobachtung_EditItems(ByVal GUIDs_Daten As System.Collections.Generic.List(Of String)) Handles Gruppenbeobachtung.EditItems
        With frmAssiBeobachtungenEdit
            .DataSourceModusSelectEnabled = False
            .GUID_Daten_SelectedEntrys = GUIDs_Daten
            .DataSourceModus = eDataSourceMode.SelectedEntrys
            .IsGroupModus = True
            .EditDataField_Init = eEditDataField.None
            .EditDataField_Locked = False
            .ShowDialog(_App.System.MainWindow)
        End With
    End Sub

    ''' <summary>
    ''' Same as Gruppenbeobachtung_EditItems except that the assistant starts on the Bemerkung field
    ''' and the field choice is locked.
    ''' </summary>
    Private Sub Gruppenbeobachtung_EditItemsMemo(ByVal GUIDs_Daten As System.Collections.Generic.List(Of String)) Handles Gruppenbeobachtung.EditItemsMemo
        With frmAssiBeobachtungenEdit
            .DataSourceModusSelectEnabled = False
            .GUID_Daten_SelectedEntrys = GUIDs_Daten
            .DataSourceModus = eDataSourceMode.SelectedEntrys
            .IsGroupModus = True
            .EditDataField_Init = eEditDataField.Bemerkung
            .EditDataField_Locked = True
            .ShowDialog(_App.System.MainWindow)
        End With
    End Sub

    Private Sub SplitterMain_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterMain.SplitterMoved
        If _IsInit Then
            ' Stores Width minus SplitterDistance, the right panel's width, matching how
            ' InitControl turns it back into a splitter position.
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", SplitterMain.Width - SplitterMain.SplitterDistance)
        End If

    End Sub

    ''' <summary>
    ''' Re-raises the selection change at once; the details reload is deferred through the timer so
    ''' that quick row changes load only the last selection.
    ''' </summary>
    Private Sub Gruppenbeobachtung_SelectionChanged() Handles Gruppenbeobachtung.SelectionChanged
        RaiseEvent SelectionChanged()

        ' The timer is used only while the additional fields are shown, which is the only time the
        ' details panel needs reloading.
        If IsShowZusatzfelder Then
            With _Timer
                .Stop()
                .Enabled = False
                .Interval = 1000
                ' The interval that applies is 300 ms. If rows change every 100 ms for five rows,
                ' each change restarts the countdown and one load runs 300 ms after the last
                ' change.
                .Interval = 300
                .Enabled = True
                .Start()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Opens a new literature mapping dialog for a species and disposes it once it closes; nothing
    ''' is cached.
    ''' </summary>
    Private Sub Gruppenbeobachtung_ShowLiteratur(ByVal ID_Art As Integer) Handles Gruppenbeobachtung.ShowLiteraturArt
        With New frmEditLiteraturMapping
            .Application = _App
            .ID_Art = ID_Art
            Call .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub Gruppenbeobachtung_ShowLiteraturBeobachtung(ByVal GUID_Daten As String, ByVal CanEditBeobachtung As Boolean) Handles Gruppenbeobachtung.ShowLiteraturBeobachtung
        ' Same as the species variant, but keyed by record, with editing allowed only when
        ' CanEditBeobachtung is True.
        With New frmEditLiteraturMapping
            .Application = _App
            .GUID_Daten = GUID_Daten
            .CanEdit = CanEditBeobachtung
            Call .ShowDialog()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Stops first so each debounce cycle loads at most once, then loads the currently selected
    ''' record into the details.
    ''' </summary>
    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
        With _Timer
            .Enabled = False
            .Stop()
        End With

        If Not _Daten_Details Is Nothing Then
            ' The grid is refreshed only when LoadBeobachtung reports success.
            If _Daten_Details.LoadBeobachtung(Gruppenbeobachtung.GUID_Daten_Selected, True) Then
                _Daten_Details.RefreshGrid(True, True, True, True, True, True, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Records changed through the bulk-edit assistant only show up after the list is rebuilt.
    ''' </summary>
    Private Sub _frmAssiBeobachtungenEdit_BeobachtungenEdited() Handles _frmAssiBeobachtungenEdit.BeobachtungenEdited

        Gruppenbeobachtung.RefreshList(True)

    End Sub

    ''' <summary>
    ''' The details layout is rebuilt only when this control is docked to fill its container, and
    ''' only if the details control exists.
    ''' </summary>
    Private Sub ctlGruppe_DockChanged(sender As Object, e As EventArgs) Handles Me.DockChanged
        Select Case Me.Dock
            Case DockStyle.Fill
                If _Daten_Details Is Nothing Then Exit Sub

                _Daten_Details.RefreshDesign()

        End Select
    End Sub

    ''' <summary>
    ''' This and the two handlers below pass the details control's events on unchanged to the outer
    ''' listeners.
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

End Class
