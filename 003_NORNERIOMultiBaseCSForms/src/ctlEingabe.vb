' Hosts an observation-entry control (Beobachtung) and, in the right-hand panel of SplitterMain,
' an optional additional-fields control (_Daten_Details). Most properties and methods pass
' straight through to Beobachtung, and its events are re-raised to the host. Application must be
' assigned first, because it runs InitControl. InitControl hands the application to Beobachtung,
' restores the splitter position from the registry and calls RefreshDesign, which creates
' _Daten_Details on first use when the IsShowZusatzfelder setting is on. When Beobachtung changes
' or reloads its record, _Daten_Details is pointed at the same record and its grid refreshed, and
' a store of the main record is followed by a store of the additional fields. Modal dialogs for
' new Beobachter, Herkunft, Sammlung, places, literature and lock status are opened here, and
' combos or data are reloaded when they return OK.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components

Public Class ctlEingabe
    ''' <summary>
    ''' Registry section under which this control's splitter distance and IsShowZusatzfelder setting
    ''' are saved, together with the application title.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlEingabe"

    Private _App As clsApplication
    ''' <summary>
    ''' Stays False while InitControl positions the splitter, so SplitterMain_SplitterMoved does not
    ''' write that programmatic move back to the registry; it is also False before Application is
    ''' ever set.
    ''' </summary>
    Private _IsInit As Boolean = False
#Region "Events raised by Me to be handled by the Applications Container"
    ''' <summary>
    ''' Nearly all of these are re-raised unchanged from the matching Beobachtung or _Daten_Details
    ''' events; for the ByRef arguments (Cancel, DoContinue), the value a host handler sets flows
    ''' back through the relaying handler to the original raiser.
    ''' </summary>
    Public Event LockStatusChanged()
    Public Event Navigating(ByRef Cancel As Boolean)
    Public Event BeobachtungChanged()
    Public Event ShowInMap(xWGS84 As Double, yWGS84 As Double, GUID_Ort As String, CanEdit As Boolean)
    Public Event FilterArt(ID_Art As Integer)
    Public Event MapTypeChanged()
    Public Event ResetMapControl()
    Public Event DisplayEPSGChange()
    Public Event ShowArtensteckbrief(ID_Art As Integer)
    Public Event BeobachtungStored() '<-- is raised if the AdditionalFields are stored after the BeobachtungsData are stored
    Public Event ShowGroup(GUID_Group As String)
    Public Event ShowAddIn(ID_AddIn As Integer, GUID_Daten As String)
    Public Event ShowMessageSaveError(ErrorMsg As String, ByRef DoContinue As Boolean)
    Public Event UndoChanged() '<-- if something will have been done which has to be undone (UnDo-Button will become visible)
    Public Event TestButtonClick()
    Public Event ShowWaitBar(InfoText As String)
    Public Event CloseWaitBar()
    Public Event SplitterMoved()
    Public Event IsShowPropertiesChanged()
    Public Event VisibleFieldsChanged()
    Public Event RefreshStatusBar()
    Public Event SetWaitDescription(Description As String)

#End Region

    ''' <summary>
    ''' Created on first use by Beobachtung_EditOrt or Beobachtung_SaveOrt and then reused for later
    ''' calls; InitControl sets it back to Nothing.
    ''' </summary>
    Private WithEvents _EditOrt As frmEditOrt = Nothing

    ''' <summary>
    ''' Nothing until RefreshDesign runs with IsShowZusatzfelder on, which is why every member below
    ''' checks it first; once created it is only hidden by collapsing Panel2, never removed.
    ''' </summary>
    Private WithEvents _Daten_Details As UserControls.DevEx.Daten_Details = Nothing
#Region "Public Properties with acces to Daten_Details"
    ''' <summary>
    ''' These wrappers return False and ignore assignments while _Daten_Details does not exist yet,
    ''' so a value set before the panel is created is lost.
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
    Public Property IsShowMap As Boolean
        Get
            If _Daten_Details Is Nothing Then Return False Else Return _Daten_Details.IsShowMap
        End Get
        Set(value As Boolean)
            If _Daten_Details Is Nothing Then Exit Property
            _Daten_Details.IsShowMap = value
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
#End Region


    ''' <summary>
    ''' Reads straight through to Beobachtung, like most of the properties that follow.
    ''' </summary>
    Public ReadOnly Property DescriptionText() As String
        Get
            Return Beobachtung.DescriptionText
        End Get
    End Property
    Public ReadOnly Property HeaderText() As String
        Get
            Return Beobachtung.HeaderText
        End Get
    End Property
    ''' <summary>
    ''' Read from the registry on every access with default 0, and stored as the string "1" or "0";
    ''' RefreshDesign, ReloadData and the BeobachtungChanged handler all consult it this way.
    ''' </summary>
    Public Property IsShowZusatzfelder() As Boolean
        Get
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", 0)
        End Get
        Set(value As Boolean)
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowZusatzfelder", IIf(value, "1", "0"))
            ' RefreshDesign runs first so that switching the setting on creates _Daten_Details
            ' before the check below.
            RefreshDesign()
            If _Daten_Details Is Nothing = False Then
                If value Then
                    ' Only loads when the panel shows a different record than Beobachtung, so
                    ' switching on again does not reload the record already displayed.
                    If clsGlobalFunctions.GUID_Equal(Beobachtung.GUID_Daten, _Daten_Details.GUID_Daten) = False Then
                        If _Daten_Details.LoadBeobachtung(Beobachtung.GUID_Daten, True) = True Then
                            'Leer      Kat
                            _Daten_Details.RefreshGrid(True,    True,   True, True, True  , True, True                 )
                            '           Det           GeoEl
                        End If
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Fundpunkt() As clsFundpunkt
        Get
            Return Beobachtung.Fundpunkt
        End Get
    End Property
    Public ReadOnly Property ID_Art() As Integer
        Get
            Return Beobachtung.ID_Art
        End Get
    End Property
    Public ReadOnly Property ID_Kategorie() As eKategorie
        Get
            Return Beobachtung.ID_Kategorie
        End Get
    End Property
    Public ReadOnly Property ExcludeAddIn() As Boolean
        Get
            Return Beobachtung.ExcludeAddIn
        End Get
    End Property
    Public ReadOnly Property LastErrorMessage() As String
        Get
            Return Beobachtung.LastErrorMessage
        End Get
    End Property
    ''' <summary>
    ''' Passed straight through in both directions; nothing is stored on this control.
    ''' </summary>
    Public Property TimerMapInterval() As Integer
        Get
            Return Beobachtung.TimerMapInterval
        End Get
        Set(value As Integer)
            Beobachtung.TimerMapInterval = value
        End Set
    End Property
    Public ReadOnly Property GUID_Original() As String
        Get
            Return Beobachtung.GUID_Original
        End Get
    End Property
    Public ReadOnly Property GUID_Copy() As String
        Get
            Return Beobachtung.GUID_Copy
        End Get
    End Property
    Public ReadOnly Property Beobachtung_IsNew() As Boolean
        Get
            Return Beobachtung.Beobachtung_IsNew
        End Get
    End Property
    Public ReadOnly Property CanCopy() As Boolean
        Get
            Return Beobachtung.CanCopy
        End Get
    End Property
    Public ReadOnly Property IsShowWebTileMap() As Boolean
        Get
            Return Beobachtung.IsShowWebTileMap
        End Get
    End Property
    ''' <summary>
    ''' True when any one of the three change flags of the underlying record is set: main data,
    ''' details or additional fields.
    ''' </summary>
    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return (Beobachtung.Beobachtung.HasChanges Or Beobachtung.Beobachtung.HasChangesDetails Or Beobachtung.Beobachtung.HasChangesZusatz)
        End Get
    End Property
    Public ReadOnly Property CanEditOrtData() As Boolean
        Get
            Return Beobachtung.CanEditOrtData
        End Get
    End Property
    Public ReadOnly Property CanEditBeobachtung() As Boolean
        Get
            Return Beobachtung.CanEditBeobachtung
        End Get
    End Property
    Public ReadOnly Property CanDeleteBeobachtung() As Boolean
        Get
            Return Beobachtung.CanDeleteBeobachtung
        End Get
    End Property
    Public ReadOnly Property IsLocked() As Boolean
        Get
            Return Beobachtung.IsLocked
        End Get
    End Property
    ''' <summary>
    ''' Applied to both the entry control and the additional-fields panel, so the panel's
    ''' editability follows the record's.
    ''' </summary>
    Public Property IsWriteProtected() As Boolean
        Get
            Return Beobachtung.IsWriteProtected
        End Get
        Set(value As Boolean)
            Beobachtung.IsWriteProtected = value
            If _Daten_Details Is Nothing = False Then
                _Daten_Details.IsWriteProtected = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning runs the full InitControl, so this must come before any member that uses _App;
    ''' assigning again reinitialises and discards the cached place dialog.
    ''' </summary>
    Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            InitControl()
        End Set
    End Property
    Public Property ID_Daten() As Integer
        Get
            Return Beobachtung.ID_Daten
        End Get
        Set(value As Integer)
            Beobachtung.ID_Daten = value
        End Set
    End Property
    Public Property GUID_Daten() As String
        Get
            Return Beobachtung.GUID_Daten
        End Get
        Set(value As String)
            Beobachtung.GUID_Daten = value
        End Set
    End Property
    ReadOnly Property GUID_Ort() As String
        Get
            Return Beobachtung.GUID_Ort
        End Get
    End Property
    Public Function BookmarkAddList(BookmarkList As String) As Boolean
        Return Beobachtung.BookmarkAddList(BookmarkList)
    End Function
    Public Function BookmarkAdd(GUID_Daten As String) As Boolean
        ' The GUID is normalised with FormatGUID_Std before it is handed to Beobachtung, as in
        ' BookmarkRemove and the navigation functions below.
        Return Beobachtung.BookmarkAdd(FormatGUID_Std(GUID_Daten))
    End Function
    Public Function BookmarkRemove(GUID_Daten As String) As Boolean
        Return Beobachtung.BookmarkRemove(FormatGUID_Std(GUID_Daten))
    End Function
    Public ReadOnly Property BookmarkList() As String
        Get
            Return Beobachtung.BookmarkList
        End Get
    End Property
    Public ReadOnly Property BookmarkCountBookmarks() As Integer
        Get
            Return Beobachtung.BookmarkCountBookmarks
        End Get
    End Property
    Public Property BookmarkHasBookmark() As Boolean
        Get
            Return Beobachtung.BookmarkHasBookmark
        End Get
        Set(value As Boolean)
            Beobachtung.BookmarkHasBookmark = value
        End Set
    End Property
    Public Function BookmarksClear() As Boolean
        Return Beobachtung.BookmarksClear()
    End Function
    ''' <summary>
    ''' Asks Beobachtung for the bookmark after the current record; when the answer is not a valid
    ''' GUID the current record is left unchanged and False is returned, otherwise assigning
    ''' GUID_Daten moves Beobachtung to that record.
    ''' </summary>
    Public Function BookmarkNext() As Boolean
        Dim NextGUID As String = Beobachtung.NextBookmark(FormatGUID_Std(GUID_Daten.ToString))
        If IsGUID(NextGUID) = False Then Return False

        GUID_Daten() = NextGUID
        Return True
    End Function
    Public Function BookmarkPrev() As Boolean
        Dim NextGUID As String = Beobachtung.PrevBookmark(FormatGUID_Std(GUID_Daten.ToString))
        If IsGUID(NextGUID) = False Then Return False

        GUID_Daten() = NextGUID
        Return True
    End Function
    ''' <summary>
    ''' Same pattern as BookmarkNext, but the target comes from the first or last bookmark and does
    ''' not depend on the current record.
    ''' </summary>
    Public Function BookmarkFirst() As Boolean
        Dim NextGUID As String = Beobachtung.FirstBookmark()
        If IsGUID(NextGUID) = False Then Return False

        GUID_Daten() = NextGUID
        Return True
    End Function
    Public Function BookmarkLast() As Boolean
        Dim NextGUID As String = Beobachtung.LastBookmark()
        If IsGUID(NextGUID) = False Then Return False

        GUID_Daten() = NextGUID
        Return True
    End Function

    ''' <summary>
    ''' Order: block splitter saving, hand the application to Beobachtung, restore the splitter,
    ''' build the layout, then re-enable saving.
    ''' </summary>
    Private Sub InitControl()
        _IsInit = False
        Beobachtung.Application = _App

        ' The registry holds the width of the right-hand panel rather than the distance, so that
        ' panel keeps its size when the control is wider or narrower; e.g. width 1200 and a stored
        ' 350 give a distance of 850, and 350 is also the default.
        SplitterMain.SplitterDistance = _
            CInt(SplitterMain.Width - CDbl(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 350)))
        ' RefreshDesign may create _Daten_Details here, since _App is now set.
        RefreshDesign()

        _EditOrt = Nothing

        _IsInit = True
    End Sub

    Public Sub Beobachtung_Delete()
        Beobachtung.Beobachtung_Delete()
    End Sub
    Public Sub SetIsShowWebTileMap(NewValue As Boolean)
        Beobachtung.SetIsShowWebTileMap(NewValue)
    End Sub
    Public Sub SetFocusEx(SetFocusToDatum As Boolean)
        '>>> Beobachtung.SetFocus
        Beobachtung.SetFocus(SetFocusToDatum)
    End Sub
    Public Sub RefreshMap()
        Beobachtung.RefreshMap(False)
    End Sub
    Public Sub CloseCombos()
        Beobachtung.CloseCombos()
    End Sub
    ''' <summary>
    ''' The same field visibility change is applied to the additional-fields panel when it exists.
    ''' </summary>
    Public Sub ChangeFieldsVisible(nField As eMenuConstants)
        Beobachtung.ChangeFieldsVisible(nField)
        If _Daten_Details Is Nothing = False Then _Daten_Details.AdditionalFields_ChangeFieldsVisible(nField)
    End Sub
    Public Sub NavigateToCopy()
        Beobachtung.NavigateToCopy()
    End Sub
    Public Sub NavigateToOriginal()
        Beobachtung.NavigateToOriginal()
    End Sub
    Public Sub Beobachtung_Copy()
        ' When the version limit is reached, copying and adding new records (Beobachtung_AddNew)
        ' silently do nothing.
        If _App.Version.IsLimitReached Then Exit Sub
        Beobachtung.Beobachtung_Copy()
    End Sub
    Public Function Beobachtung_RemoveFromGroup(Optional ReLoadData As Boolean = False) As String
        Return Beobachtung.Beobachtung_RemoveFromGroup(ReLoadData)
    End Function
    Public Function Beobachtung_ConvertToGroup(Optional ReLoadData As Boolean = False) As String
        Return Beobachtung.Beobachtung_ConvertToGroup(ReLoadData)
    End Function
    Public Function Beobachtung_ChangeKategorie() As Boolean
        Return Beobachtung.Beobachtung_ChangeKategorie()
    End Function
    Public Sub Beobachtung_AddNew(Optional ID_Kategorie As Integer = 0, Optional ID_Gruppe As Integer = 0, Optional ID_SpezielleGruppe As Integer = 0, Optional ID_Art As Integer = 0, Optional GUID_Ort As String = "")
        If _App.Version.IsLimitReached Then Exit Sub
        Beobachtung.Beobachtung_AddNew(ID_Kategorie, ID_Gruppe, ID_SpezielleGruppe, ID_Art, GUID_Ort)
    End Sub
    Public Sub Beobachtung_Cancel(Optional LoadPrev As Boolean = False)
        Beobachtung.Beobachtung_Cancel(LoadPrev)
    End Sub
    Public Function Beobachtung_Store(Optional DoReloadData As Boolean = False, Optional ByRef ErrorMsg As String = "") As Boolean
        Return Beobachtung.Beobachtung_Store(DoReloadData, ErrorMsg)
    End Function

    Public Sub ReLoadCombo_Beobachter()
        Beobachtung.ReLoadCombo_Beobachter()
    End Sub
    Public Sub RefreshCombo_Arten()
        Beobachtung.RefreshCombo_Arten()
    End Sub
    Public Sub ReLoadCombo_Sammlung()
        Beobachtung.ReLoadCombo_Sammlung()
    End Sub
    Public Sub ReLoadCombo_Herkunft()
        Beobachtung.ReLoadCombo_Herkunft()
    End Sub
    Public Sub RefreshCombo_Beobachter()
        Beobachtung.RefreshCombo_Beobachter()
    End Sub
    Public Sub RefreshCombo_Sammlung()
        Beobachtung.RefreshCombo_Sammlung()
    End Sub
    Public Sub RefreshCombo_Herkunft()
        Beobachtung.RefreshCombo_Herkunft()
    End Sub
    Public Sub ReLoadCombos()
        Beobachtung.ReLoadCombos()
    End Sub
    ''' <summary>
    ''' With nothing left to undo, it cancels the current edit instead, passing False so no previous
    ''' record is loaded.
    ''' </summary>
    Public Sub UnDoLastItem()
        If Beobachtung.CanUnDo Then
            Beobachtung.UnDoLastItem()
        Else
            Beobachtung.Beobachtung_Cancel(False)
        End If
    End Sub
    Public Sub AdditionalFields_RefreshDesign()
        If _Daten_Details Is Nothing Then Exit Sub

        _Daten_Details.AdditionalFields_RefreshDesign()
    End Sub
    Public Sub Set_GUID_Ort(GUID_Ort As String)
        ' Keeps the record's current Flag_Basisort and passes False as the third argument, whereas
        ' Beobachtung_EditOrt passes True after a place was edited.
        Beobachtung.Set_GUID_Ort(GUID_Ort, Beobachtung.Flag_Basisort, False)
    End Sub
    ''' <summary>
    ''' Without explicit values the tolerance defaults to genau_100_bis_500_m and the raster length
    ''' to 5.
    ''' </summary>
    Public Sub Set_Fundpunkt(xWGS84 As Double, yWGS84 As Double, Optional Toleranz As eToleranz = eToleranz.genau_100_bis_500_m, Optional RasterLength As Integer = 5)
        Beobachtung.Set_Fundpunkt(xWGS84, yWGS84, Toleranz, RasterLength)
    End Sub
    Public Sub Navigate(Direction As eNavigation, IsExcludeAddIn As Boolean)
        Beobachtung.Navigate(Direction, IsExcludeAddIn)
    End Sub

    ''' <summary>
    ''' Always requests the eDetailModus.Alle mode.
    ''' </summary>
    Public Sub RefreshDetailInfos()
        Beobachtung.RefreshDetailInfos(NORNERIO.MultiBaseCS.UserControls.Beobachtung.eDetailModus.Alle)
    End Sub
    Public Sub RefreshBackColors()
        Beobachtung.RefreshBackColors()
    End Sub
    ''' <summary>
    ''' Refreshes Beobachtung first, then shows or collapses the right panel according to
    ''' IsShowZusatzfelder.
    ''' </summary>
    Public Sub RefreshDesign()
        Beobachtung.RefreshDesign()

        Dim IsNewShow As Boolean

        ' The wait bar is shown only when the panel is created here, and IsNewShow makes sure
        ' CloseWaitBar is raised only when ShowWaitBar was.
        If IsShowZusatzfelder Then
            If _Daten_Details Is Nothing Then
                RaiseEvent ShowWaitBar("Zusatzfelder werden geladen...")
                IsNewShow = True

                ' The new panel gets the application before it is docked into Panel2, filling it.
                _Daten_Details = New UserControls.DevEx.Daten_Details
                _Daten_Details.Application = Application
                SplitterMain.Panel2.Controls.Add(_Daten_Details)
                _Daten_Details.Dock = DockStyle.Fill
            End If
            ' Runs on every call, not only on creation, so design changes reach an existing panel
            ' too.
            _Daten_Details.RefreshDesign()
            _Daten_Details.AdditionalFields_RefreshDesign()
            SplitterMain.Panel2Collapsed = False
        Else
            ' Collapsing keeps the existing panel and its state, so switching the setting back on
            ' shows it again without creating it anew.
            SplitterMain.Panel2Collapsed = True
        End If

        If IsNewShow Then RaiseEvent CloseWaitBar()
    End Sub

    Public Sub RefreshData(Optional ReloadCombos As Boolean = False)
        Beobachtung.RefreshData(ReloadCombos)
    End Sub
    Public Sub RefreshDataFundpunkt(Optional xWGS84 As Double = 0, Optional yWGS84 As Double = 0)
        Beobachtung.RefreshDataFundpunkt(xWGS84, yWGS84)
    End Sub
    ''' <summary>
    ''' After Beobachtung reloads, the panel gets the record object only when it shows another GUID,
    ''' but write protection and the grid refresh with all seven flags set are applied every time.
    ''' </summary>
    Public Sub ReloadData(Optional CancelSave As Boolean = False)
        Beobachtung.ReloadData(CancelSave)
        If IsShowZusatzfelder Then
            If _Daten_Details Is Nothing = False Then
                If clsGlobalFunctions.GUID_Equal(Beobachtung.GUID_Daten, _Daten_Details.GUID_Daten) = False Then
                    _Daten_Details.Beobachtung = Beobachtung.Beobachtung
                End If
                _Daten_Details.IsWriteProtected = Beobachtung.IsWriteProtected

                'Leer      Kat
                _Daten_Details.RefreshGrid(True,    True,   True, True, True  , True, True                 )
                '           Det           GeoEl
            End If
        End If
    End Sub
    ''' <summary>
    ''' Syncs the additional-fields panel in the same way as ReloadData before re-raising, so host
    ''' handlers see both parts showing the same record.
    ''' </summary>
    Private Sub Beobachtung_BeobachtungChanged() Handles Beobachtung.BeobachtungChanged
        If IsShowZusatzfelder Then
            If _Daten_Details Is Nothing = False Then
                If clsGlobalFunctions.GUID_Equal(Beobachtung.GUID_Daten, _Daten_Details.GUID_Daten) = False Then
                    _Daten_Details.Beobachtung = Beobachtung.Beobachtung
                End If
                _Daten_Details.IsWriteProtected = Beobachtung.IsWriteProtected

                'Leer       Kat
                _Daten_Details.RefreshGrid(True,     True,   True, True, True  , True, True                 )
                '            Det           GeoEl
            End If
        End If
        RaiseEvent BeobachtungChanged()
    End Sub

    ''' <summary>
    ''' Modal dialog for a new Beobachter; only on OK is the combo source reloaded and then the
    ''' combo refreshed, and the form is disposed in both cases.
    ''' </summary>
    Private Sub Beobachtung_CreateBeobachter() Handles Beobachtung.CreateBeobachter
        Dim DialogResult As DialogResult
        Dim frm As frmEditBeobachter

        frm = New frmEditBeobachter
        With frm
            .Application = _App
            DialogResult = .ShowDialog()

            If DialogResult = DialogResult.OK Then
                Beobachtung.ReLoadCombo_Beobachter()
                Beobachtung.RefreshCombo_Beobachter()
            End If
        End With
        frm.Dispose()
        frm = Nothing
    End Sub
    ''' <summary>
    ''' Same pattern as Beobachtung_CreateBeobachter, for Herkunft.
    ''' </summary>
    Private Sub Beobachtung_CreateHerkunft() Handles Beobachtung.CreateHerkunft
        Dim DialogResult As DialogResult
        Dim frm As frmEditHerkunft

        frm = New frmEditHerkunft

        With frm
            .Application = _App
            DialogResult = .ShowDialog()

            If DialogResult = DialogResult.OK Then
                Beobachtung.ReLoadCombo_Herkunft()
                Beobachtung.RefreshCombo_Herkunft()
            End If
        End With

        frm?.Dispose()
        frm = Nothing
    End Sub
    ''' <summary>
    ''' Same pattern again, for Sammlung.
    ''' </summary>
    Private Sub Beobachtung_CreateSammlung() Handles Beobachtung.CreateSammlung
        Dim DialogResult As DialogResult
        Dim frm As frmEditSammlung

        frm = New frmEditSammlung

        With frm
            .Application = _App
            DialogResult = .ShowDialog()

            If DialogResult = DialogResult.OK Then
                Beobachtung.ReLoadCombo_Sammlung()
                Beobachtung.RefreshCombo_Sammlung()
            End If
        End With

        frm?.Dispose()
        frm = Nothing
    End Sub

    Private Sub Beobachtung_DisplayEPSGChanged() Handles Beobachtung.DisplayEPSGChange
        RaiseEvent DisplayEPSGChange()
    End Sub
    ''' <summary>
    ''' A blank GUID does nothing; otherwise the cached dialog is created or retargeted to the given
    ''' place. After OK the place is set again on Beobachtung, with True, only if it is still the
    ''' record's current place.
    ''' </summary>
    Private Sub Beobachtung_EditOrt(GUID_Ort As String) Handles Beobachtung.EditOrt
        If GUID_Ort.Trim = "" Then Return
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(_App, GUID_Ort)
        Else
            _EditOrt.GUID_Ort = GUID_Ort
        End If

        With _EditOrt
            If .ShowDialog = DialogResult.OK Then
                If GUID_Equal(GUID_Ort, Beobachtung.GUID_Ort) Then
                    Beobachtung.Set_GUID_Ort(GUID_Ort, Beobachtung.Flag_Basisort, True)
                End If
            End If
        End With
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Beobachtung_FilterArt(ID_Art As Integer) Handles Beobachtung.FilterArt
        RaiseEvent FilterArt(ID_Art)
    End Sub

    Private Sub Beobachtung_MapTypeChanged() Handles Beobachtung.MapTypeChanged
        RaiseEvent MapTypeChanged()
    End Sub

    Private Sub Beobachtung_Navigating(ByRef Cancel As Boolean) Handles Beobachtung.Navigating
        RaiseEvent Navigating(Cancel)
    End Sub
    Private Sub Beobachtung_ResetMapControl() Handles Beobachtung.ResetMapControl
        RaiseEvent ResetMapControl()
    End Sub
    ''' <summary>
    ''' A blank description does nothing. A new clsOrt is built from the passed map values and given
    ''' to the place dialog; on OK the record is linked to it, reloaded, and the application is told
    ''' to refresh places and areas.
    ''' </summary>
    Private Sub Beobachtung_SaveOrt(Ortsbezeichnung As String, xWGS84 As Double, yWGS84 As Double, ID_Toleranz As Integer, Biotop As String, Hoehe As Integer, Region As String) Handles Beobachtung.SaveOrt
        If Ortsbezeichnung.Trim = "" Then Return

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(_App, "", _App.User.GUID_User)
        Else
            ' Clears the cached dialog's target so it does not keep pointing at a previously
            ' edited place.
            _EditOrt.GUID_Ort = ""
            _EditOrt.GUID_Parent = ""
        End If

        ' The empty GUID and empty parent make this a new place owned by the current user.
        Dim Ort As New clsOrt(_App, "", False)
        With Ort
            .GUID_Parent = ""
            .GUID_User = _App.User.GUID_User
            .Ortsbezeichnung = Ortsbezeichnung
            ' ID_Toleranz arrives as an Integer and is cast to eToleranz for SetNewOrtWGS84.
            .SetNewOrtWGS84(xWGS84, yWGS84, CType(ID_Toleranz, eToleranz))
            .Biotop = Biotop
            .Hoehe = Hoehe
            .Region = Region
        End With

        With _EditOrt
            .Ort = Ort
            If .ShowDialog = DialogResult.OK Then
                Beobachtung.Set_GUID_Ort(Ort.GUID_Ort, Beobachtung.Flag_Basisort, False)
                Beobachtung.ReloadData(False)
                _App.AddRefreshItem(clsApplication.eRefreshItems.OrteUndGebiete)
            End If
        End With
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Public Sub Daten_Details_RefreshDesign()
        If _Daten_Details Is Nothing Then Exit Sub

        _Daten_Details.RefreshDesign()
    End Sub

    Public Sub Daten_Details_RefreshButtons()
        If _Daten_Details Is Nothing Then Exit Sub

        _Daten_Details.RefreshButtons()
    End Sub

    ''' <summary>
    ''' Exits silently, with no message, when there is no current record, when locking is not
    ''' allowed by the application, or when the user lacks the eEditLockStatus right.
    ''' </summary>
    Private Sub Beobachtung_SetNewLockStatus(NewStatus As Boolean) Handles Beobachtung.SetNewLockStatus
        Dim Frm As frmEditLockStatus = Nothing

        If Beobachtung.GUID_Daten.Trim = "" Then Exit Sub
        If _App.UserRights.AllowLockItems = False Then Exit Sub

        If _App.User.HasRights(eUserRights.eEditLockStatus, "", "", "") = False Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' Locking goes through a dialog holding only this record's GUID; unlocking asks for
        ' confirmation and then deletes the lock item directly. Cancelling either path restores
        ' the cursor and returns without refreshing or raising LockStatusChanged.
        If NewStatus Then
            'if the user will lock the Daten we open the EditLockStatus-Form
            Frm = New frmEditLockStatus
            With Frm
                .Application = _App
                .ID_Entity = eLockEntity.Beobachtungen
                .GUIDs_Clear()
                .GUID_Add(Beobachtung.GUID_Daten)
                If .ShowDialog <> DialogResult.OK Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    ' The lock dialog is disposed here on cancel; on OK it is disposed at the end
                    ' through Frm?.Dispose, which is a no-op on the unlock path where Frm stays
                    ' Nothing.
                    .Dispose()
                    Return
                End If
            End With
        Else
            'If the user will unlock the Daten we do a confirm question
            If MessageBox.Show("Möchten Sie den Änderungsschutz für diesen Datensatz wirklich ausschalten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Return
            End If
            _App.NetObjects.LockItems.Item_Delete(Beobachtung.GUID_Daten)
        End If

        ' The record is refreshed first so the new lock state is visible before the host is
        ' notified.
        Beobachtung.RefreshData(False)

        RaiseEvent LockStatusChanged()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Frm?.Dispose()
    End Sub
    Public Sub WritePreserveDataToRegistry()
        Beobachtung.WritePreserveDataToRegistry()
    End Sub

    Private Sub Beobachtung_ShowAddIn(ID_AddIn As Integer, GUID_Daten As String) Handles Beobachtung.ShowAddIn
        RaiseEvent ShowAddIn(ID_AddIn, GUID_Daten)
    End Sub
    Private Sub Beobachtung_ShowArtensteckbrief(ID_Art As Integer) Handles Beobachtung.ShowArtensteckbrief
        RaiseEvent ShowArtensteckbrief(ID_Art)
    End Sub
    Private Sub Beobachtung_ShowGroup(GUID_Group As String) Handles Beobachtung.ShowGroup
        RaiseEvent ShowGroup(GUID_Group)
    End Sub
    Private Sub Beobachtung_ShowInMap(xWGS84 As Double, yWGS84 As Double, GUID_Ort As String, CanEdit As Boolean) Handles Beobachtung.ShowInMap
        RaiseEvent ShowInMap(xWGS84, yWGS84, GUID_Ort, CanEdit)
    End Sub


    ''' <summary>
    ''' Shows the literature mapping for a species modally and disposes it once it closes.
    ''' </summary>
    Private Sub Beobachtung_ShowLiteratur(ID_Art As Integer) Handles Beobachtung.ShowLiteraturArt
        Dim Frm As New frmEditLiteraturMapping
        With Frm
            .Application = _App
            .ID_Art = ID_Art
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Same dialog, but for one record; editing inside it follows CanEditBeobachtung.
    ''' </summary>
    Private Sub Beobachtung_ShowLiteraturBeobachtung(GUID_Daten As String, CanEditBeobachtung As Boolean) Handles Beobachtung.ShowLiteraturBeobachtung
        Dim Frm As New frmEditLiteraturMapping
        With Frm
            .Application = _App
            .GUID_Daten = GUID_Daten
            .CanEdit = CanEditBeobachtung
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' The host's BeobachtungStored comes from two places: here, when the panel has stored its
    ''' fields, and directly from Beobachtung_Stored when the main record had changes.
    ''' </summary>
    Private Sub Daten_Details_AdditionalFields_Stored() Handles _Daten_Details.AdditionalFields_Stored
        RaiseEvent BeobachtungStored()
    End Sub

    ''' <summary>
    ''' With changes to the main record, the additional fields are stored with False and
    ''' BeobachtungStored is raised at once. Without them, the fields are stored with True and the
    ''' host hears only through AdditionalFields_Stored.
    ''' </summary>
    Private Sub Beobachtung_Stored(HasChanges As Boolean) Handles Beobachtung.Stored
        If HasChanges Then
            If _Daten_Details Is Nothing = False Then
                '>>> AdditionalFields_Store
                _Daten_Details.AdditionalFields_Store(False, "")
            End If
            RaiseEvent BeobachtungStored()
        Else
            If _Daten_Details Is Nothing = False Then
                '>>> AdditionalFields_Store
                _Daten_Details.AdditionalFields_Store(True, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has the panel write its field values into the Beobachtung record, passing True; without a
    ''' panel nothing is written.
    ''' </summary>
    Private Sub Beobachtung_CopyBeobachtungZusatzData() Handles Beobachtung.CopyBeobachtungZusatzData
        If _Daten_Details Is Nothing = False Then
            _Daten_Details.AdditionalFields_WriteDataToBeobachtung(True)
        End If
    End Sub
    Public Sub RefreshResize()
        Refresh()
    End Sub
    ''' <summary>
    ''' Each resize redraws the control, and RefreshResize lets the host trigger the same redraw.
    ''' </summary>
    Private Sub ctlEingabe_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub

    Private Sub Beobachtung_UndoChanged() Handles Beobachtung.UndoChanged
        RaiseEvent UndoChanged()
    End Sub

    ''' <summary>
    ''' Ignored during InitControl; saves the right panel width, the inverse of the calculation used
    ''' when restoring it.
    ''' </summary>
    Private Sub SplitterMain_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitterMain.SplitterMoved
        If _IsInit = False Then Exit Sub
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", SplitterMain.Width - SplitterMain.SplitterDistance)
    End Sub
    Private Sub Beobachtung_TestButtonClick() Handles Beobachtung.TestButtonClick
        RaiseEvent TestButtonClick()
    End Sub
    Private Sub Beobachtung_ShowMessageSaveError(ErrorMsg As String, ByRef DoContinue As Boolean) Handles Beobachtung.ShowMessageSaveError
        RaiseEvent ShowMessageSaveError(ErrorMsg, DoContinue)
    End Sub

    ''' <summary>
    ''' Only docking to Fill redraws the additional-fields panel, if it exists; other dock styles do
    ''' nothing.
    ''' </summary>
    Private Sub ctlEingabe_DockChanged(sender As Object, e As System.EventArgs) Handles Me.DockChanged
        Select Case Dock
            Case DockStyle.Fill
                _Daten_Details?.RefreshDesign()
        End Select
    End Sub


    Private Sub Daten_Details_SplitterMoved() Handles _Daten_Details.SplitterMoved
        RaiseEvent SplitterMoved()
    End Sub

    Private Sub Daten_Details_IsShowPropertiesChanged() Handles _Daten_Details.IsShowPropertiesChanged
        RaiseEvent IsShowPropertiesChanged()
    End Sub

    Private Sub _Daten_Details_VisibleFieldsChanged() Handles _Daten_Details.VisibleFieldsChanged
        RaiseEvent VisibleFieldsChanged()
    End Sub

    ''' <summary>
    ''' Relays Beobachtung's RefreshStatusBar event under the same name.
    ''' </summary>
    Private Sub Beobachtung_ShowDescriptionText() Handles Beobachtung.RefreshStatusBar
        RaiseEvent RefreshStatusBar()
    End Sub

    Private Sub Beobachtung_SetDescription(Description As String) Handles Beobachtung.SetWaitDescription
        RaiseEvent SetWaitDescription(Description)
    End Sub
End Class
