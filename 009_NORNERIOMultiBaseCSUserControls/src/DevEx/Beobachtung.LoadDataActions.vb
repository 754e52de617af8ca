' Loads, creates, copies, saves, deletes and regroups observation records in the Beobachtung
' control, and keeps its sub-controls (Allgemein, Ort, Art, Bemerkungen) in step with the current
' record. LoadData is the central path: it may first save the shown record through StoreData, then
' either resets the form for an empty entry or points _Beobachtung at the requested GUID. For a
' new record it fills in defaults, then checks the place link, copies data, refreshes data and
' design, and sets the header text before raising BeobachtungChanged. Copy, add and cancel go
' through LoadData; store, delete, category change and the group methods first save through
' Beobachtung_Store or _Beobachtung.Store. State shared across calls includes _Beobachtung,
' _GUID_Daten_Prev, _GUID_Daten_Copy, _GUID_Ort and _HeaderText.
Imports System.Windows.Forms

Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Partial Public Class Beobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Private Member"

    ''' <summary>
    ''' Group and special-group ids passed to LoadData for a new record with a category but no
    ''' species. They are reset to 0 on every load that reaches the record step, and set only when
    ''' the record has no GUID and New_ID_Art is 0.
    ''' </summary>
    Private _New_ID_Gruppe As Integer
    Private _New_ID_SpezielleGruppe As Integer

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Shows the record GUID_Daten, or an empty new or copied record when GUID_Daten is blank.
    ''' Force reloads even when the same record is already shown. CancelSave skips saving the
    ''' current record first, which lets edits be discarded. A category or species id, or CopyData,
    ''' turns a blank GUID into a new record instead of a cleared form.
    ''' </summary>
    Private Sub LoadData(ByVal GUID_Daten As String,
                         Optional Force As Boolean = False,
                         Optional CancelSave As Boolean = False,
                         Optional New_ID_Kategorie As Integer = 0,
                         Optional New_ID_Gruppe As Integer = 0,
                         Optional New_ID_SpezielleGruppe As Integer = 0,
                         Optional New_ID_Art As Integer = 0,
                         Optional New_GUID_Ort As String = "",
                         Optional CopyData As Boolean = False,
                         Optional ReloadCombos As Boolean = False)

        Dim ErrorMsg As String = ""
        Dim CancelledByUser As Boolean = False
        Dim LoadDataStartTime As Date

#Region "check for store data"
        ' Copying reads category, species and place from the current record, so without one
        ' CopyData is switched off and the copy lines below never touch Nothing.
        If _Beobachtung Is Nothing Then CopyData = False
#End Region

        ' Each return path below sets the cursor back to Default: the early exits at the top, the
        ' blank-form branch and the end of the load branch.
        Cursor.Current = Cursors.WaitCursor
        LoadDataStartTime = Now()

        If _Beobachtung IsNot Nothing Then
            ' Skips reloading only for the same non-empty GUID without Force. A blank GUID never
            ' matches here, so repeated calls for a new entry always reset the form.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Beobachtung.GUID_Daten, GUID_Daten) AndAlso
                _Beobachtung.GUID_Daten.Trim <> "" AndAlso
                Not Force Then
                ' Beobachtung ist bereits geladen
                Cursor.Current = Cursors.Default
                Exit Sub
            Else
                ' Beobachtung ist nicht geladen
                ' gegebenenfalls alten Datensatz speichern
                If Not CancelSave Then
                    ' When saving fails, the handler of ShowMessageSaveError decides. Loading goes
                    ' on, dropping the unsaved record, only if CancelledByUser comes back True;
                    ' otherwise the old record stays shown.
                    If Not StoreData(False, ErrorMsg) Then
                        Cursor.Current = Cursors.Default
                        RaiseEvent ShowMessageSaveError(ErrorMsg, CancelledByUser)
                        If Not CancelledByUser Then Exit Sub
                    End If
                End If
            End If

        End If

        ' gegebenenfalls alten Inhalt löschen
        CloseCombos()

        ' Blank form case: no GUID, no category, no species and no copy. For example,
        ' Beobachtung_Cancel with an empty previous GUID lands here and _Beobachtung becomes
        ' Nothing.
        If GUID_Daten.Trim = "" AndAlso New_ID_Kategorie = 0 AndAlso New_ID_Art = 0 AndAlso CopyData = False Then
            ' neu anlegen
            _Beobachtung = Nothing

            ' Stop, set the interval, then start again, so the map timer counts a full
            ' TimerMapInterval from this load.
            _TimerMap.Stop()
            _TimerMap.Interval = TimerMapInterval
            _TimerMap.Start()

            ClearForm()

            RefreshDesign()
            RefreshEnabled()
            RefreshBackColors()

            Cursor.Current = Cursors.Default
        Else
            ' A copy keeps category, species and place from the source record but loads with the
            ' blank GUID that Beobachtung_Copy passes. A new record is therefore built, and
            ' _GUID_Daten_Copy remembers the source GUID.
            If CopyData Then
                New_ID_Kategorie = _Beobachtung.ID_Kategorie
                New_ID_Art = _Beobachtung.ID_Art
                New_GUID_Ort = _Beobachtung.GUID_Ort
                _GUID_Daten_Copy = _Beobachtung.GUID_Daten
            Else
                _GUID_Daten_Copy = ""
            End If

            ' Datensatz laden
            Dim ActionStartTime As Date

            ActionStartTime = Now()
            ' A non-empty GUID whose status is GUID_empty or Found_Is_Merged is replaced by the
            ' GUID that GetGUID_Daten_Next returns, before any record object is loaded with it.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
                Select Case _App.NetObjects.Functions.GetStatus_Daten(GUID_Daten, _App)
                    Case clsEnums.eDataStatus.GUID_empty
                        GUID_Daten = Functions.GetGUID_Daten_Next(_App, GUID_Daten, "", True)
                    Case clsEnums.eDataStatus.Found_Is_Merged
                        GUID_Daten = Functions.GetGUID_Daten_Next(_App, GUID_Daten, "", True)
                End Select
            End If
            ' Elapsed time is logged in seconds rounded to four places, e.g. 1234.56 ms gives
            ' "1.2346 sec". The same pattern follows each step below.
            Application.AddApplicationLog("Beobachtung", "LoadData", "GetStatus_Daten", "Zeitverbrauch: " & Math.Round((Now() - ActionStartTime).TotalMilliseconds / 1000, 4).ToString & " sec")


            ActionStartTime = Now()
            ' The existing record object is reused by assigning a new GUID_Daten. Its previous
            ' non-empty GUID is kept in _GUID_Daten_Prev so Beobachtung_Cancel(True) can return to
            ' it.
            If _Beobachtung Is Nothing Then
                _Beobachtung = New clsBeobachtung(_App, GUID_Daten)
            Else
                If _Beobachtung.GUID_Daten.Trim <> "" Then
                    _GUID_Daten_Prev = _Beobachtung.GUID_Daten
                End If
                _Beobachtung.GUID_Daten = GUID_Daten
            End If
            Application.AddApplicationLog("Beobachtung", "LoadData", "LoadBeobachtung", "Zeitverbrauch: " & Math.Round((Now() - ActionStartTime).TotalMilliseconds / 1000, 4).ToString & " sec")

            ActionStartTime = Now()
            ' Nothing for an Integer is 0, so both pending group ids are cleared before a new
            ' record may set them again.
            _New_ID_Gruppe = Nothing
            _New_ID_SpezielleGruppe = Nothing
            ' Only a record without a GUID, that is a new or copied entry, gets defaults. A given
            ' species wins over the category path, and then category and group ids from the call
            ' are not written here.
            If _Beobachtung.GUID_Daten.Trim = "" Then
                If New_ID_Art = 0 Then
                    _Beobachtung.ID_Kategorie = New_ID_Kategorie
                    _New_ID_Gruppe = New_ID_Gruppe
                    _New_ID_SpezielleGruppe = New_ID_SpezielleGruppe
                Else
                    _Beobachtung.ID_Art = New_ID_Art
                End If

                ' Preserved values are loaded before the option defaults below. Any field set both
                ' ways ends up with the option default, because it is written later.
                LoadPreserveDataFromRegistry()

                ' set default values
                If Optionen.Actions.UseDefaultBeobachter Then
                    ' The default observer is linked only if DCount finds its GUID in
                    ' tblBeobachter, so a default that no longer exists leaves the field as it
                    ' was.
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                     "*",
                                                     "tblBeobachter",
                                                     "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Optionen.Actions.GUID_DefaultBeobachter,
                                                                                     _App.Database.OLEDBConnection,
                                                                                     ",",
                                                                                     True),
                                                     _App.Database.CommandTimeOut,
                                                     _App.Database.OLEDBTransaction,
                                                     False) > 0 Then
                        _Beobachtung.GUID_Beobachter = Optionen.Actions.GUID_DefaultBeobachter.Trim
                    End If
                End If
                ' The default identifier is also checked against tblBeobachter, the same table as
                ' the observer.
                If Optionen.Actions.UseDefaultBestimmer Then
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                     "*",
                                                     "tblBeobachter",
                                                     "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Optionen.Actions.GUID_DefaultBestimmer,
                                                                                     _App.Database.OLEDBConnection,
                                                                                     ",",
                                                                                     True),
                                                     _App.Database.CommandTimeOut,
                                                     _App.Database.OLEDBTransaction,
                                                     False) > 0 Then
                        _Beobachtung.GUID_Bestimmer = Optionen.Actions.GUID_DefaultBestimmer.Trim
                    End If
                End If
                ' The default origin must exist in tblHerkunft before it is assigned.
                If Optionen.Actions.UseDefaultHerkunft Then
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
                                                     "*",
                                                     "tblHerkunft",
                                                     "GUID_Herkunft=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Optionen.Actions.GUID_DefaultHerkunft,
                                                                                   _App.Database.OLEDBConnection,
                                                                                   ",",
                                                                                   True),
                                                     _App.Database.CommandTimeOut,
                                                     _App.Database.OLEDBTransaction,
                                                     False) > 0 Then
                        _Beobachtung.GUID_Herkunft = Optionen.Actions.GUID_DefaultHerkunft.Trim
                    End If
                End If
                ' Source text and service flag are taken from the options without any database
                ' check.
                If Optionen.Actions.UseDefaultQuelle Then
                    _Beobachtung.Quelle = Optionen.Actions.DefaultQuelle.Trim
                End If
                If Optionen.Actions.UseDefaultFlagService Then
                    _Beobachtung.Flag_Service = Optionen.Actions.DefaultFlagService
                End If


                ' An accuracy id of 0 is replaced with 256; a non-zero value, for example from
                ' preserved data, is kept.
                If _Beobachtung.ID_GenauigkeitAnzahl = 0 Then
                    _Beobachtung.ID_GenauigkeitAnzahl = 256
                End If
                Application.AddApplicationLog("Beobachtung", "LoadData", "SetDefaultValues", "Zeitverbrauch: " & Math.Round((Now() - ActionStartTime).TotalMilliseconds / 1000, 4).ToString & " sec")
                ActionStartTime = Now()
            End If

            ' Bookmarkdaten setzen
            Allgemein.HatLesezeichen = BookmarkHasBookmark

            ' gegebenenfalls Ort setzen
            If New_GUID_Ort.Trim <> "" Then
                ' A place given by the caller is linked only if its geometry exists; otherwise
                ' _GUID_Ort is cleared and the record keeps no place link from this call.
                If Not Functions.Exist_tblGeometrie_GUID_Ort(_App, New_GUID_Ort) Then
                    ' nein, die Geometrie existiert nicht --> auf nichts verwiesen
                    _GUID_Ort = ""
                Else
                    ' Linked on the record itself, because RefreshData below takes the
                    ' form's place from the record.
                    _Beobachtung.Set_GUID_Ort(New_GUID_Ort, False)
                End If
            Else
                ' keine GUID_Ort vorgegeben
                If _GUID_Ort.Trim <> "" Then
                    ' With no place given, a remembered _GUID_Ort survives only while its geometry
                    ' still exists in the database.
                    If Not Functions.Exist_tblGeometrie_GUID_Ort(_App, _GUID_Ort) Then
                        'nein, die Geometrie existiert nicht --> auf nichts verwiesen
                        _GUID_Ort = ""
                    End If
                End If
            End If

            ' gegebenenfalls Daten kopieren
            If CopyData Then
                ' Copying runs after the record object, defaults and place are set up.
                ' WriteDataToBeobachtung comes first, then the event lets listeners copy extra
                ' data for the new record.
                WriteDataToBeobachtung()
                RaiseEvent CopyBeobachtungZusatzData()
            End If
            Application.AddApplicationLog("Beobachtung", "LoadData", "CopyData", "Zeitverbrauch: " & Math.Round((Now() - ActionStartTime).TotalMilliseconds / 1000, 4).ToString & " sec")

            ' Daten bereitstellen
            ActionStartTime = Now()
            ' RefreshData fills the sub-controls from the record; ReloadCombos is passed through
            ' from the caller.
            RefreshData(ReloadCombos)
            Application.AddApplicationLog("Beobachtung", "LoadData", "RefreshData", "Zeitverbrauch: " & Math.Round((Now() - ActionStartTime).TotalMilliseconds / 1000, 4).ToString & " sec")

            ActionStartTime = Now()
            RefreshDesign()
            Application.AddApplicationLog("Beobachtung", "LoadData", "RefreshDesign", "Zeitverbrauch: " & Math.Round((Now() - ActionStartTime).TotalMilliseconds / 1000, 4).ToString & " sec")

            ActionStartTime = Now()
            ' Header priority is special group, then group, then the category passed in, then the
            ' record's own category. For example, AddNew(3, 5) shows the name of group 5.
            If New_ID_SpezielleGruppe > 0 Then
                _HeaderText = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kategorien_SpezielleGruppe, CStr(New_ID_SpezielleGruppe), clsEnums.eSprache.SprachNeutral)
            ElseIf New_ID_Gruppe > 0 Then
                _HeaderText = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kategorien_Gruppe, CStr(New_ID_Gruppe), clsEnums.eSprache.SprachNeutral)
            ElseIf New_ID_Kategorie > 0 Then
                _HeaderText = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kategorien_Kategorie, CStr(New_ID_Kategorie), clsEnums.eSprache.SprachNeutral)
            Else
                _HeaderText = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kategorien_Kategorie, CStr(_Beobachtung.ID_Kategorie), clsEnums.eSprache.SprachNeutral)
            End If
            RaiseEvent BeobachtungChanged()

            ' The total load time is shown only in development builds; otherwise the display is
            ' cleared.
            If _App.Version.Entwicklung Then
                Allgemein.SetLadezeit(Math.Round((Now() - LoadDataStartTime).TotalMilliseconds / 1000, 4).ToString)
            Else
                Allgemein.SetLadezeit("")
            End If

            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Sets the Art filter button's enabled state from the record category, and gives it a text
    ''' only when a species is chosen. Without an application or record nothing changes.
    ''' </summary>
    Private Sub RefreshArtFilterButton()
        Dim ICE_ID_Art As Integer = Nothing
        Dim NegativnachweisExtended As Integer = Nothing
        Dim NichtKartiertExtended As Integer = Nothing
        Dim ActionUseNativeScaling As eIcons32 = eIcons32.characterMenu
        Dim NativeScalingEnabled As Boolean = Nothing

        If _App Is Nothing Then Exit Sub
        If _Beobachtung Is Nothing Then Exit Sub

        ICE_ID_Art = Art.ID_Art
        If ICE_ID_Art > 0 Then
            If _App.NetObjects.Functions.IsNegativNachweis(ICE_ID_Art) Then
                ' ArtExtended is converted only when IsNumber accepts it, so non-numeric text
                ' leaves the value at 0 instead of failing in CInt.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Art.ArtExtended) Then
                    NegativnachweisExtended = CInt(Art.ArtExtended)
                End If
            End If

            If _App.NetObjects.Functions.IsNichtKartiert(ICE_ID_Art) Then
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Art.ArtExtended) Then
                    NichtKartiertExtended = CInt(Art.ArtExtended)
                End If
            End If
        End If

        ' The seven listed categories enable the button; every other category, including unset
        ' ones, disables it.
        Select Case _Beobachtung.ID_Kategorie
            Case clsEnums.eKategorie.Kartierung
                NativeScalingEnabled = True
            Case clsEnums.eKategorie.Biotopkartierung
                NativeScalingEnabled = True
            Case clsEnums.eKategorie.Bestellung
                NativeScalingEnabled = True
            Case clsEnums.eKategorie.ToDo
                NativeScalingEnabled = True
            Case clsEnums.eKategorie.Manual
                NativeScalingEnabled = True
            Case clsEnums.eKategorie.Monitoring
                NativeScalingEnabled = True
            Case clsEnums.eKategorie.Datenbank
                NativeScalingEnabled = True
            Case Else
                NativeScalingEnabled = False
        End Select

        ActionUseNativeScaling = eIcons32.characterMenu

        If ICE_ID_Art > 0 Then
            ' The icon is always characterMenu; only the text differs, empty when no species id
            ' above 0 is selected.
            Art.SetArtFilterButton(NativeScalingEnabled, ActionUseNativeScaling, "Aktuelle Art filtern")
        Else
            Art.SetArtFilterButton(NativeScalingEnabled, ActionUseNativeScaling, "")
        End If
    End Sub

    ''' <summary>
    ''' Reads the species chosen in Art and reports it with DetailInfosChanged. Negative-record and
    ''' not-mapped species pass their numeric ArtExtended value, dummy species pass its trimmed
    ''' text, and unset values stay 0 or "". The filter button is then refreshed.
    ''' </summary>
    Private Sub MeldeArtAuswahl()
        Dim ID_Art As Integer = Nothing
        Dim ID_Art_Negativnachweis As Integer = Nothing
        Dim ID_Art_NichtKartiert As Integer = Nothing
        Dim ID_Art_Dummy As String = ""

        If _App Is Nothing Then Exit Sub

        ID_Art = Art.ID_Art
        If ID_Art > 0 Then
            If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) Then
                ' A non-numeric ArtExtended leaves the negative-record id at 0.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Art.ArtExtended) Then
                    ID_Art_Negativnachweis = CInt(Art.ArtExtended)
                End If
            End If

            If _App.NetObjects.Functions.IsNichtKartiert(ID_Art) Then
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Art.ArtExtended) Then
                    ID_Art_NichtKartiert = CInt(Art.ArtExtended)
                End If
            End If

            ' For a dummy species the extended text is passed as is, trimmed, with no number
            ' check.
            If _App.NetObjects.Functions.IsDummyArt(ID_Art) Then
                ID_Art_Dummy = Art.ArtExtended.Trim
            End If
        End If

        ' Reporting comes before the button refresh, and the button refresh runs only when a
        ' record is loaded.
        RaiseEvent DetailInfosChanged(ID_Art, ID_Art_Negativnachweis, ID_Art_NichtKartiert, ID_Art_Dummy)
        RefreshArtFilterButton()
    End Sub

    ''' <summary>
    ''' Empties the header text and every sub-control. It also raises the species detail event
    ''' through RefreshDetailInfos.
    ''' </summary>
    Private Sub ClearForm()
        _HeaderText = ""
        Allgemein.ClearForm()
        Ort.ClearForm()
        RefreshDetailInfos(0)
        Art.ClearForm()
        Bemerkungen.ClearForm()
    End Sub

    Private Sub RefreshDataLiteratur()
        Allgemein.RefreshDataLiteratur()
    End Sub

#End Region

    ''' <summary>
    ''' Refused when the version limit is reached or copying is not allowed. LoadData saves the
    ''' current record first, because CancelSave is False, and then builds the copy from it.
    ''' </summary>
    Public Sub Beobachtung_Copy()

        If _App.Version.IsLimitReached Then Exit Sub
        If Not CanCopy Then Exit Sub

        LoadData("", False, False, 0, 0, 0, 0, "", True, False)
    End Sub

    ''' <summary>
    ''' Editing in the map is offered only when both place data and the record may be edited.
    ''' </summary>
    Public Sub Beobachtung_ShowInMap()
        If _Beobachtung Is Nothing Then Exit Sub

        RaiseEvent ShowInMap(_Fundpunkt.X, _Fundpunkt.Y, _GUID_Ort, CanEditOrtData And CanEditBeobachtung)
    End Sub

    ''' <summary>
    ''' Needs a category or a species; with both 0 it does nothing. LoadData saves the current
    ''' record before starting the new one.
    ''' </summary>
    Public Sub Beobachtung_AddNew(Optional ID_Kategorie As Integer = 0,
                             Optional ID_Gruppe As Integer = 0,
                             Optional ID_SpezielleGruppe As Integer = 0,
                             Optional ID_Art As Integer = 0,
                             Optional GUID_Ort As String = "")

        If ID_Kategorie = 0 AndAlso ID_Art = 0 Then Exit Sub
        If _App.Version.IsLimitReached Then Exit Sub

        LoadData("", False, False, ID_Kategorie, ID_Gruppe, ID_SpezielleGruppe, ID_Art, GUID_Ort, False, False)
    End Sub

    ''' <summary>
    ''' Lets the user pick a new category and applies it to the shown record. The species is reset
    ''' and the count is cleared when crossing between the Monitoring/Datenbank group and the
    ''' mapping-type categories. Returns False on save failure or when the dialog is cancelled.
    ''' </summary>
    Public Function Beobachtung_ChangeKategorie() As Boolean
        Dim ErrorMsg As String = ""
        Dim New_ID_Kategorie As Integer = Nothing, Old_ID_Kategorie As Integer = Nothing
        Dim RemoveDetails As Boolean = Nothing
        Dim ResetAnzahl As Boolean = Nothing

        If _Beobachtung Is Nothing Then Return False
        ' Only a record that already exists is saved first. A new record changes category unsaved,
        ' and a record still without a GUID after saving is refused.
        If Not Beobachtung_IsNew Then
            If Not Beobachtung_Store(False, ErrorMsg) Then
                If ErrorMsg.Trim = "" Then
                    ErrorMsg = "Die Beobachtung konnte nicht gespeichert werden."
                End If
                clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gespeichert", ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If
            If _Beobachtung.GUID_Daten.Trim = "" Then Return False
        End If

        Dim frm As frmChangeKategorie
        ' Using disposes the dialog on every path, including the early Return when it is not
        ' confirmed with OK.
        Using frmDialog As New frmChangeKategorie()
            frm = frmDialog
            frm.Application = _App
            frm.ID_Kategorie = _Beobachtung.ID_Kategorie

            If frm.ShowDialog(Me) <> DialogResult.OK Then Return False
            New_ID_Kategorie = frm.ID_Kategorie
            frm = Nothing
        End Using

        ResetAnzahl = False
        Select Case New_ID_Kategorie
            Case clsEnums.eKategorie.Monitoring, clsEnums.eKategorie.Datenbank
                Select Case _Beobachtung.ID_Kategorie
                    Case clsEnums.eKategorie.Kartierung, clsEnums.eKategorie.Biotopkartierung, clsEnums.eKategorie.Bestellung, clsEnums.eKategorie.ToDo, clsEnums.eKategorie.Manual
                        ResetAnzahl = True
                End Select
            Case Else
                Select Case _Beobachtung.ID_Kategorie
                    Case clsEnums.eKategorie.Monitoring, clsEnums.eKategorie.Datenbank
                        ResetAnzahl = True
                End Select
        End Select

        ' The new category invalidates the chosen species, so the species id and both extended ids
        ' are zeroed. The Art combos are then synced with the record.
        _Beobachtung.ID_Kategorie = New_ID_Kategorie
        _Beobachtung.ID_Art = 0
        _Beobachtung.ID_Art_Negativnachweis = 0
        _Beobachtung.ID_Art_NichtKartiert = 0

        _Beobachtung.Reset_Detail_DummyArt()

        Art.Beobachtung = _Beobachtung
        Art.CheckCombo(Art.FeldArt, CStr(_Beobachtung.ID_Art))

        If _Beobachtung.IsDummyArt Then
            Art.CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.Detail_DummyArt)
        End If

        If _Beobachtung.IsNegativnachweis Then
            Art.CheckComboArtExtended(_Beobachtung.ID_Art, CStr(_Beobachtung.ID_Art_Negativnachweis))
        End If

        If _Beobachtung.IsNichtKartiert Then
            Art.CheckComboArtExtended(_Beobachtung.ID_Art, CStr(_Beobachtung.ID_Art_NichtKartiert))
        End If

        If ResetAnzahl Then
            Art.ClearAnzahl()
        End If

        ' Refreshes the layout for the new category and the header, raises BeobachtungChanged,
        ' then puts focus on the species field.
        RefreshDesign()
        RefreshDetailInfos(0)
        Art.CheckAuswahlNachKategoriewechsel(New_ID_Kategorie)
        _HeaderText = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kategorien_Kategorie, CStr(New_ID_Kategorie), clsEnums.eSprache.SprachNeutral)
        RaiseEvent BeobachtungChanged()
        Art.SetFocusToArt()

        Return True
    End Function

    ''' <summary>
    ''' Saves the record, clears its group GUID and stores it again. Returns True only if both saves
    ''' succeed; an unsaved new record returns False.
    ''' </summary>
    Public Function Beobachtung_RemoveFromGroup(Optional ReloadData As Boolean = False) As Boolean
        Dim ErrorMsg As String = ""

        If _Beobachtung Is Nothing Then Return False

        If Not Beobachtung_Store(False, ErrorMsg) Then
            If ErrorMsg.Trim = "" Then
                ErrorMsg = "Die Beobachtung konnte nicht gespeichert werden."
            End If
            clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gespeichert", ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        End If
        If _Beobachtung.GUID_Daten.Trim = "" Then Return False

        _Beobachtung.GUID_Group = ""
        If _Beobachtung.Store(True) Then
            If ReloadData Then
                RefreshData(False)
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Saves the record, gives it a new random group GUID and stores it again. Returns that GUID on
    ''' success, otherwise "".
    ''' </summary>
    Public Function Beobachtung_ConvertToGroup(Optional ReloadData As Boolean = False) As String
        Dim ErrorMsg As String = ""

        If _Beobachtung Is Nothing Then Return ""

        If Not Beobachtung_Store(False, ErrorMsg) Then
            If ErrorMsg.Trim = "" Then
                ErrorMsg = "Die Beobachtung konnte nicht gespeichert werden."
            End If
            clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gespeichert", ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return ""
        End If

        If _Beobachtung.GUID_Daten.Trim = "" Then Return ""

        _Beobachtung.GUID_Group = System.Guid.NewGuid.ToString()
        If _Beobachtung.Store(True) Then
            If ReloadData Then
                RefreshData(False)
            End If
            Return _Beobachtung.GUID_Group
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Discards edits by reloading with Force and CancelSave. LoadPrev, or a blank current GUID,
    ''' goes back to _GUID_Daten_Prev; a blank value there yields an empty form.
    ''' </summary>
    Public Sub Beobachtung_Cancel(
                Optional LoadPrev As Boolean = False)
        If LoadPrev Then
            LoadData(_GUID_Daten_Prev, True, True, 0, 0, 0, 0, "", False, False)
        Else
            If GUID_Daten.Trim <> "" Then
                LoadData(GUID_Daten, True, True, 0, 0, 0, 0, "", False, False)
            Else
                LoadData(_GUID_Daten_Prev, True, True, 0, 0, 0, 0, "", False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Speichern der Beobachtung
    ''' </summary>
    ''' <param name="DoReloadData">Bei Erfolg Daten anschließend neu laden</param>
    ''' <param name="ErrorMsg">Enthält nach Rückgabe die Fehlermeldung, wenn ein Fehler aufgetreten ist</param>
    Public Function Beobachtung_Store(
                Optional ByVal DoReloadData As Boolean = False,
                Optional ByRef ErrorMsg As String = "") As Boolean

        ' No record, an unset category or missing edit rights count as success without saving, so
        ' callers go on as if stored.
        If _Beobachtung Is Nothing Then Return True
        If _Beobachtung.ID_Kategorie = clsEnums.eKategorie.NotSet Then Return True
        If Not CanEditBeobachtung Then Return True

        ' A successful save followed by a reload uses Force and CancelSave, so LoadData does not
        ' try to save the same record a second time.
        Beobachtung_Store = StoreData(False, ErrorMsg)
        If Beobachtung_Store And DoReloadData Then
            LoadData(GUID_Daten, True, True, 0, 0, 0, 0, "", False, False)
        End If

    End Function

    ''' <summary>
    ''' A new unsaved record is simply dropped through Beobachtung_Cancel. A stored one is marked as
    ''' trash and stored; on success the tree moves to the next entry, otherwise the store errors
    ''' are shown, one per line.
    ''' </summary>
    Public Sub Beobachtung_Delete()
        Dim ErrorMsg As String = ""

        If _Beobachtung Is Nothing Then Exit Sub

        If Beobachtung_IsNew Then
            Beobachtung_Cancel(False)
        Else
            If Not CanDeleteBeobachtung Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung kann nicht gelöscht werden", "Die Beobachtung kann nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Deleting sets Flag_Trash and stores the record rather than removing the row.
            _Beobachtung.Flag_Trash = True
            If _Beobachtung.Store(True) Then
                Navigate(clsEnums.eNavigation.TreeToNext, ExcludeAddIn)
            Else
                ' LastCanStoreErrors is joined with line breaks; an empty result falls back to the
                ' generic message.
                ErrorMsg = NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(_Beobachtung.LastCanStoreErrors, "", "", True, "", vbNewLine)
                If ErrorMsg.Trim <> "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gelöscht", "Die Beobachtung konnte nicht gelöscht werden:" & vbNewLine & vbNewLine & ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Else
                    clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gelöscht", "Die Beobachtung konnte nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reports the current species selection through MeldeArtAuswahl, which also refreshes the
    ''' filter button.
    ''' </summary>
    Public Sub RefreshDetailInfos(
                Optional ByVal Modus As Integer = 0)
        MeldeArtAuswahl()
    End Sub

End Class
End Namespace
