' Turns context-menu commands of the observation control into actions on the current record held
' in _Beobachtung and its location point held in _Fundpunkt. Menu_Clicked takes a numeric command
' id, either from the clicked menu item or from an explicit tag, and dispatches it. It copies ids
' to the clipboard, raises events for the map, location, lock and create actions, toggles field
' visibility through ChangeFieldsVisible, and opens dialogs for coordinates, raster, capture name
' and further observers. Dialog results flow back through Set_Fundpunkt or by writing record
' properties. Most actions first check CanEditBeobachtung, and some also check CanEditOrtData.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.GIS.Core
Imports DevExpress.Utils.Drawing.Helpers
Imports DevExpress.Utils.Filtering
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports GridRowInfoDXGrid = DevExpress.XtraGrid.Views.Grid.ViewInfo.GridRowInfo

Namespace DevEx
    Partial Public Class Beobachtung
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Menü"

#Region "Menü-Click"

        ''' <summary>
        ''' Toggles one view setting chosen by menu id, persists the options and rebuilds the
        ''' layout. Each case flips its flag and records the new value in IsFieldVisible, so later
        ''' steps know whether the field was just shown or just hidden. An id without a matching
        ''' case returns at Case Else before anything is stored or redrawn.
        ''' </summary>
        Public Sub ChangeFieldsVisible(ByVal nField As eMenuConstants)
            ' Stays False for a field that is being hidden. In that case the save and reload steps
            ' below are skipped and only the design is refreshed.
            Dim IsFieldVisible As Boolean = False

            Select Case nField
                Case 30011
                    Optionen.ViewControlSettings.IsBestimmer = Not Optionen.ViewControlSettings.IsBestimmer
                    IsFieldVisible = Optionen.ViewControlSettings.IsBestimmer
                Case 30018
                    Optionen.ViewControlSettings.IsWeitereBeobachter = Not _
                                                                       Optionen.ViewControlSettings.IsWeitereBeobachter
                    IsFieldVisible = Optionen.ViewControlSettings.IsWeitereBeobachter
                Case 30019
                    Optionen.ViewControlSettings.IsDatumsgenauigkeit = Not _
                                                                       Optionen.ViewControlSettings.IsDatumsgenauigkeit
                    IsFieldVisible = Optionen.ViewControlSettings.IsDatumsgenauigkeit
                Case 30012
                    Optionen.ViewControlSettings.IsSammlung = Not Optionen.ViewControlSettings.IsSammlung
                    IsFieldVisible = Optionen.ViewControlSettings.IsSammlung
                Case 30013
                    Optionen.ViewControlSettings.IsQuelle = Not Optionen.ViewControlSettings.IsQuelle
                    IsFieldVisible = Optionen.ViewControlSettings.IsQuelle
                Case 30014
                    Optionen.ViewControlSettings.IsHerkunft = Not Optionen.ViewControlSettings.IsHerkunft
                    IsFieldVisible = Optionen.ViewControlSettings.IsHerkunft
                Case 30015
                    Optionen.ViewControlSettings.IsSynchronisation = Not Optionen.ViewControlSettings.IsSynchronisation
                    IsFieldVisible = Optionen.ViewControlSettings.IsSynchronisation
                Case 30016
                    Optionen.ViewControlSettings.IsHerausgabe = Not Optionen.ViewControlSettings.IsHerausgabe
                    IsFieldVisible = Optionen.ViewControlSettings.IsHerausgabe
                Case 30017
                    Optionen.ViewControlSettings.IsVerwendung = Not Optionen.ViewControlSettings.IsVerwendung
                    IsFieldVisible = Optionen.ViewControlSettings.IsVerwendung
                Case 30020
                    Optionen.ViewControlSettings.IsLiteratur = Not Optionen.ViewControlSettings.IsLiteratur
                    IsFieldVisible = Optionen.ViewControlSettings.IsLiteratur
                Case 30022
                    Optionen.ViewControlSettings.IsHoehe = Not Optionen.ViewControlSettings.IsHoehe
                    IsFieldVisible = Optionen.ViewControlSettings.IsHoehe
                Case 30024
                    Optionen.ViewControlSettings.IsShapeInformationen = Not _
                                                                        Optionen.ViewControlSettings.IsShapeInformationen
                    IsFieldVisible = Optionen.ViewControlSettings.IsShapeInformationen
                Case 30047
                    Optionen.ViewControlSettings.IsSynonymeNummer = Not Optionen.ViewControlSettings.IsSynonymeNummer
                    IsFieldVisible = Optionen.ViewControlSettings.IsSynonymeNummer
                Case 30021
                    Optionen.ViewControlSettings.IsRegion = Not Optionen.ViewControlSettings.IsRegion
                    IsFieldVisible = Optionen.ViewControlSettings.IsRegion
                Case 30048
                    Optionen.ViewControlSettings.IsKoordinaten = Not Optionen.ViewControlSettings.IsKoordinaten
                    IsFieldVisible = Optionen.ViewControlSettings.IsKoordinaten
                Case 30023
                    Optionen.ViewControlSettings.IsBiotop = Not Optionen.ViewControlSettings.IsBiotop
                    IsFieldVisible = Optionen.ViewControlSettings.IsBiotop
                Case 30026
                    Optionen.ViewControlSettings.IsAllochthonie = Not Optionen.ViewControlSettings.IsAllochthonie
                    IsFieldVisible = Optionen.ViewControlSettings.IsAllochthonie
                Case 30029
                    Optionen.ViewControlSettings.IsAnzahlBluehend = Not Optionen.ViewControlSettings.IsAnzahlBluehend
                    IsFieldVisible = Optionen.ViewControlSettings.IsAnzahlBluehend
                Case 30028
                    Optionen.ViewControlSettings.IsAnzahlMaennlichWeiblich = Not _
                                                                             Optionen.ViewControlSettings.
                                                                                 IsAnzahlMaennlichWeiblich
                    IsFieldVisible = Optionen.ViewControlSettings.IsAnzahlMaennlichWeiblich
                Case 30030
                    Optionen.ViewControlSettings.IsAnzahlDetails = Not Optionen.ViewControlSettings.IsAnzahlDetails
                    IsFieldVisible = Optionen.ViewControlSettings.IsAnzahlDetails
                Case 30027
                    Optionen.ViewControlSettings.IsEinheit = Not Optionen.ViewControlSettings.IsEinheit
                    IsFieldVisible = Optionen.ViewControlSettings.IsEinheit
                Case 30031
                    Optionen.ViewControlSettings.IsNachweissicherheit = Not _
                                                                        Optionen.ViewControlSettings.
                                                                            IsNachweissicherheit
                    IsFieldVisible = Optionen.ViewControlSettings.IsNachweissicherheit
                Case 30025
                    Optionen.ViewControlSettings.IsQualitaet = Not Optionen.ViewControlSettings.IsQualitaet
                    IsFieldVisible = Optionen.ViewControlSettings.IsQualitaet
                Case 30032
                    Optionen.ViewControlSettings.IsAlter = Not Optionen.ViewControlSettings.IsAlter
                    IsFieldVisible = Optionen.ViewControlSettings.IsAlter
                Case 30034
                    Optionen.ViewControlSettings.IsSubstrat = Not Optionen.ViewControlSettings.IsSubstrat
                    IsFieldVisible = Optionen.ViewControlSettings.IsSubstrat
                Case 30035
                    Optionen.ViewControlSettings.IsSubstratzustand = Not Optionen.ViewControlSettings.IsSubstratzustand
                    IsFieldVisible = Optionen.ViewControlSettings.IsSubstratzustand
                Case 30036
                    Optionen.ViewControlSettings.IsTraegerbaum = Not Optionen.ViewControlSettings.IsTraegerbaum
                    IsFieldVisible = Optionen.ViewControlSettings.IsTraegerbaum
                Case 30037
                    Optionen.ViewControlSettings.IsDeckungsgrad = Not Optionen.ViewControlSettings.IsDeckungsgrad
                    IsFieldVisible = Optionen.ViewControlSettings.IsDeckungsgrad
                ' Ids with no case here, including some that Menu_Clicked forwards, leave the
                ' options and the layout untouched.
                Case Else
                    Exit Sub
            End Select

            ' The options are written right after the flip, so the new visibility is persisted
            ' even when the refresh steps below are skipped.
            Optionen.Store()

            ' A new, unsaved record is only redrawn. For an existing record, showing a field runs
            ' StoreData(True, "") first, then RefreshDesign, then RefreshData(False), so edits are
            ' written before the layout is rebuilt and the values are loaded back into the new
            ' layout. Hiding a field only redraws.
            If Me.Beobachtung_IsNew Then
                RefreshDesign()
            Else
                If IsFieldVisible Then
                    StoreData(True, "")
                End If
                RefreshDesign()
                If IsFieldVisible Then
                    RefreshData(False)
                End If
            End If
            ' The literature list is refreshed after the layout change for 30020 in both
            ' directions.
            Select Case nField
                Case 30020
                    RefreshDataLiteratur()
            End Select
            ' The location-point data is refreshed for 30024 only when the shape information has
            ' just been switched on.
            Select Case nField
                Case 30024
                    If Optionen.ViewControlSettings.IsShapeInformationen Then RefreshDataFundpunkt(0, 0)
            End Select
        End Sub

        ''' <summary>
        ''' Central handler for the control's context menus. The id comes from
        ''' clsContextMenu.KennungVon(sender) when sTag is blank, or else from sTag itself. A
        ''' non-numeric id in either case ends the call, so only ids that pass IsNumber reach the
        ''' Select. Because dispatch uses only the id, two menu items with the same id run the same
        ''' action.
        ''' </summary>
        Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional sTag As String = "")
            Dim ID As Object = Nothing

            ' Open combo dropdowns are closed before any action, so a dialog or event handler does
            ' not start while a dropdown is still open.
            CloseCombos()

            If sTag.Trim = "" Then
                ID = clsContextMenu.KennungVon(sender)

                If Not IsNumber(ID) Then Exit Sub
            Else
                If Not IsNumber(sTag) Then Exit Sub

                ID = sTag
            End If

            ' Lets pending window messages run, for example the menu closing, before the chosen
            ' action starts.
            System.Windows.Forms.Application.DoEvents()

            'Wenn keine Menüeinträge doppelt belegt sind, kann die Sende des Senders ignoriert werden
            'und nur über die kennung zugeordnet werden.

            Select Case CInt(ID)
                ' Ids starting with 5000 copy one field of the current record to the clipboard.
                ' The clipboard is cleared first, so it ends up empty when there is no record or
                ' the value is skipped.
                Case 500002
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing AndAlso NZ(_Beobachtung.GUID_Daten, "") <> "" Then Clipboard.SetText(NZ(_Beobachtung.GUID_Daten, ""))
                Case 500001
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then Clipboard.SetText(NZ(_Beobachtung.ID_Daten, ""))
                ' Which ring number gets copied depends on the record's AddIn type. For any other
                ' AddIn value the clipboard is only cleared.
                Case 500019
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then
                        Select Case _Beobachtung.AddIn
                            Case eAddInType.VogelWarte_Zalvivel
                                Clipboard.SetText(NZ(_Beobachtung.Ringnummer, ""))

                            Case eAddInType.VogelWarte_Zalvivel_Fi
                                Clipboard.SetText(NZ(_Beobachtung.RingnummerText, ""))

                        End Select
                    End If
                ' The GUID cases below copy only a non-empty GUID. Otherwise the clipboard stays
                ' cleared.
                Case 500003
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then _
                        If _Beobachtung.GUID_Beobachter <> "" Then _
                            Clipboard.SetText(NZ(_Beobachtung.GUID_Beobachter, ""))
                Case 500004
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then _
                        If _Beobachtung.GUID_Bestimmer <> "" Then _
                            Clipboard.SetText(NZ(_Beobachtung.GUID_Bestimmer, ""))
                Case 500006
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then _
                        If _Beobachtung.GUID_Herkunft <> "" Then _
                            Clipboard.SetText(NZ(_Beobachtung.GUID_Herkunft, ""))
                Case 500007
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then _
                        If _Beobachtung.GUID_Ort <> "" Then _
                            Clipboard.SetText(NZ(_Beobachtung.GUID_Ort, ""))
                Case 500005
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then _
                        If _Beobachtung.GUID_Sammlung <> "" Then _
                            Clipboard.SetText(NZ(_Beobachtung.GUID_Sammlung, ""))
                Case 500011
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then Clipboard.SetText(NZ(_Beobachtung.ID_Art, ""))
                Case 500017
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then Clipboard.SetText(NZ(_Beobachtung.ID_Einheit, ""))
                Case 500008
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then Clipboard.SetText(NZ(_Beobachtung.ID_Herausgabegenauigkeit, ""))
                Case 500012
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then Clipboard.SetText(NZ(_Beobachtung.ID_Nachweistyp, ""))
                Case 500014
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then Clipboard.SetText(NZ(_Beobachtung.ID_Qualitaet, ""))
                Case 500016
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then Clipboard.SetText(NZ(_Beobachtung.ID_Quartiertyp, ""))
                Case 500015
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then Clipboard.SetText(NZ(_Beobachtung.ID_Reproduktion, ""))
                Case 500010
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then Clipboard.SetText(NZ(_Beobachtung.ID_Toleranz, ""))
                Case 500013
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then Clipboard.SetText(NZ(_Beobachtung.ID_Verhalten, ""))
                Case 500009
                    Clipboard.Clear()
                    If _Beobachtung IsNot Nothing Then Clipboard.SetText(NZ(_Beobachtung.ID_Verwendung, ""))

                'Ort
                Case 300007
                    ' Requests a map display at the current point. GUID_Ort is passed only when it
                    ' is not empty, and "" otherwise. The edit flag is true only when both the
                    ' location data and the observation may be edited.
                    If _Beobachtung Is Nothing Then Exit Sub

                    If Not GUID_Empty(GUID_Ort) Then
                        RaiseEvent ShowInMap(_Fundpunkt.X, _Fundpunkt.Y, GUID_Ort, CanEditOrtData And CanEditBeobachtung)
                    Else
                        RaiseEvent ShowInMap(_Fundpunkt.X, _Fundpunkt.Y, "", CanEditOrtData And CanEditBeobachtung)
                    End If
                Case 300013
                    RaiseEvent ResetMapControl()
                Case 300014
                    RaiseEvent DisplayEPSGChange()

                ' Saves the entered location as a location record through the SaveOrt event.
                ' Height and tolerance are taken from the text fields, and a value that is not
                ' numeric becomes 0. For example, a height text of " 420 " gives iH = 420.
                Case 300004
                    If Not CanEditBeobachtung Then Exit Sub
                    'Hier den Ort speichern

                    Dim iH As Integer = 0
                    Dim iT As Integer = 0

                    If IsNumber(Ort.Hoehe.Trim) Then iH = CInt(Ort.Hoehe.Trim)
                    If IsNumber(Ort.Toleranz.Trim) Then iT = CInt(Ort.Toleranz.Trim)

                    ' The wait cursor covers only the synchronous SaveOrt event raise.
                    Cursor.Current = Cursors.WaitCursor
                    RaiseEvent SaveOrt(Ort.Ortsbezeichnung, _Fundpunkt.X, _Fundpunkt.Y,
                                       iT, Ort.Biotop, iH, Ort.Region)
                    Cursor.Current = Cursors.Default
                Case 300002
                    ' Or is not short-circuit here, but both operands are plain flags. The action
                    ' stops when either permission is missing.
                    If Not CanEditBeobachtung Or Not CanEditOrtData Then Exit Sub

                    CalcHoehe()

                Case 300018
                    If Not CanEditBeobachtung Or Not CanEditOrtData Then Exit Sub

                    CoordsPaste()

                Case 300006
                    If Not CanEditBeobachtung Then Exit Sub

                    ' Removing the location link needs an existing link and a Yes in the
                    ' confirmation dialog. Set_GUID_Ort is then called with an empty GUID.
                    If GUID_Empty(GUID_Ort) Then Exit Sub
                    If clsTaskDialog.ZeigeMeldung(Nothing, "Ortszuordnung löschen?",
                                                  "Möchten Sie die Ortszuordnung für diese Beobachtung wirklich löschen?",
                                                  _App.Version.AppTitle, MessageBoxButtons.YesNo,
                                                  MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) =
                        DialogResult.Yes Then
                        Set_GUID_Ort("", False, False)
                    End If

                Case 300005
                    ' Opening the location editor needs no edit right. It is only skipped when no
                    ' location is linked.
                    If Not GUID_Empty(GUID_Ort) Then
                        RaiseEvent EditOrt(GUID_Ort)
                    End If

                Case 300001
                    If Not CanEditBeobachtung Or Not CanEditOrtData Then Exit Sub
                    ShowRasterAssistent()

                Case 300017
                    If Not CanEditBeobachtung Or Not CanEditOrtData Then Exit Sub
                    ShowCoordsCode()

                Case 300003
                    If Not CanEditBeobachtung Then Exit Sub
                    SearchOrt()

                ' Ids 200008 and 200007 differ only in the value passed to SetNewLockStatus. Both
                ' need the lock feature enabled and the user's data-lock right. Both store the
                ' record before the event and then refresh the enabled state of the controls.
                ' Because And is not short-circuit, HasRights is called even when locking is
                ' disabled.
                Case 200008
                    If _App.UserRights.AllowLockItems And
                       _App.User.HasRights(eUserRights.eDatenSperren, "", "", "") Then
                        StoreData(False, "")
                        RaiseEvent SetNewLockStatus(False)
                        RefreshEnabled()
                    End If
                Case 200007
                    If _App.UserRights.AllowLockItems And
                       _App.User.HasRights(eUserRights.eDatenSperren, "", "", "") Then
                        StoreData(False, "")
                        RaiseEvent SetNewLockStatus(True)
                        RefreshEnabled()
                    End If

                Case 200003 'Beobachter
                    RaiseEvent CreateBeobachter()
                Case 200004 'Sammlung
                    RaiseEvent CreateSammlung()
                Case 200005 'Herkunft
                    RaiseEvent CreateHerkunft()

                Case 200009
                    EditWeitereBeobachter()

                ' The whole range of visibility ids is forwarded, but only the ids that
                ' ChangeFieldsVisible lists act. The rest return there at Case Else.
                Case 30011, 30012, 30013, 30014, 30015, 30016, 30017, 30018, 30019, 30020, 30021, 30022, 30023, 30024,
             30025, 30026, 30027, 30028, 30029, 30030, 30031, 30032, 30034, 30035, 30036, 30037, 30038, 30039, 30040,
             30041, 30047, 30048
                    ChangeFieldsVisible(CInt(ID))

                Case 200010
                    Beobachtung_Cancel(False)

                Case 400006 'Diese Art in Artliste anzeigen
                    ' The species events fire only for a positive species id, so a control with no
                    ' species chosen does nothing.
                    If Art.ID_Art > 0 Then
                        RaiseEvent FilterArt(Art.ID_Art)
                    End If
                Case 400007 'Erfassungsname bearbeiten
                    EditErfassungsname()
                Case 400001
                    If Not CanEditBeobachtung Then Exit Sub
                    SearchArt()
                Case 400003 'Artensteckbrief anzeigen
                    If Art.ID_Art > 0 Then
                        RaiseEvent ShowArtensteckbrief(Art.ID_Art)
                    End If

            End Select
        End Sub

#End Region

#End Region

        'Globale Subs und Methoden

#Region "Global"

        ''' <summary>
        ''' Reloads the current record from its GUID. It does nothing when there is no record or the
        ''' GUID is blank, which also covers new records that have not yet been given one.
        ''' CancelSave is passed through to LoadData unchanged.
        ''' </summary>
        Public Sub ReloadData(Optional CancelSave As Boolean = False)
            If _Beobachtung Is Nothing Then Exit Sub
            If _Beobachtung.GUID_Daten.Trim = "" Then Exit Sub

            LoadData(_Beobachtung.GUID_Daten, True, CancelSave, 0, 0, 0, 0, "", False, True)

        End Sub

        ''' <summary>
        ''' Shows the coordinate-code dialog seeded with the current point. On OK the returned WGS84
        ''' point is applied as point-exact with tolerance value 5, and a cancelled dialog leaves
        ''' the point unchanged.
        ''' </summary>
        Public Sub ShowCoordsCode()
            Using frmKCodes As New frmKoordinatenCodes
                With frmKCodes
                    .Application = _App

                    .xWGS84 = _Fundpunkt.X
                    .yWGS84 = _Fundpunkt.Y

                    If .ShowDialog(Me) = DialogResult.OK Then
                        Set_Fundpunkt(.xWGS84, .yWGS84, eToleranz.Punktgenau, 5)
                    End If
                End With
            End Using
        End Sub

        ''' <summary>
        ''' Opens the coordinate/raster assistant and applies its result to the location point. The
        ''' starting raster depth is derived from the current tolerance text, and a chosen raster's
        ''' length sets the new tolerance.
        ''' </summary>
        Public Sub ShowRasterAssistent()
            Dim Toleranz As eToleranz
            Dim TolValue As Integer = 0

            Cursor.Current = Cursors.WaitCursor

            Using frm As New frmKoordinaten
                With frm
                    .Application = _App

                    .xWGS84 = _Fundpunkt.X
                    .yWGS84 = _Fundpunkt.Y

                    ' The tolerance text picks how much of the TK25 raster value to pre-fill.
                    ' Non-numeric text counts as 0 and falls to Case Else, which uses level 5. For
                    ' example, tolerance 4 gives TK25RasterValue(3), 6 or 7 give level 1, and 8 or
                    ' 9 give an empty raster.
                    Select Case If(IsNumber(Ort.Toleranz.Trim), CInt(Ort.Toleranz.Trim), 0)
                        Case 8, 9
                            .Raster = ""
                        Case 6, 7
                            .Raster = _Fundpunkt.TK25RasterValue(1)
                        Case 5
                            .Raster = _Fundpunkt.TK25RasterValue(2)
                        Case 4
                            .Raster = _Fundpunkt.TK25RasterValue(3)
                        Case 3
                            .Raster = _Fundpunkt.TK25RasterValue(4)
                        Case Else
                            .Raster = _Fundpunkt.TK25RasterValue(5)
                    End Select

                    ' The cursor is reset before the modal dialog opens, so the user does not see
                    ' the wait cursor while working in it, and it is set again only after OK.
                    Cursor.Current = Cursors.Default

                    If .ShowDialog(Me) = DialogResult.OK Then
                        Cursor.Current = Cursors.WaitCursor
                        Select Case .Result
                            ' A cancel result applies nothing. Geodetic and Gauss results are
                            ' applied as point-exact with value 5, like the coordinate-code
                            ' dialog.
                            Case frmKoordinaten.Result_frmAssiKoordinaten.abbrechen

                            Case frmKoordinaten.Result_frmAssiKoordinaten.geodaetisch,
                             frmKoordinaten.Result_frmAssiKoordinaten.gauss
                                Set_Fundpunkt(.xWGS84, .yWGS84, eToleranz.Punktgenau, 5)

                            Case frmKoordinaten.Result_frmAssiKoordinaten.Raster
                                ' The raster's length sets the precision. For example, "3527" has
                                ' length 4, which gives UTM with TolValue 4. A lone "0" is forced
                                ' to 0, which gives Planquadrat. Lengths from 6 up give
                                ' Punktgenau, and TolValue keeps the length, so a length of 7 is
                                ' stored with 7.
                                TolValue = .Raster.Length
                                If TolValue = 1 And .Raster.Trim = "0" Then TolValue = 0
                                Select Case TolValue
                                    Case 0
                                        Toleranz = eToleranz.Planquadrat
                                    Case 1
                                        Toleranz = eToleranz.TK_6tel
                                    Case 2
                                        Toleranz = eToleranz.TK_Viertel
                                    Case 3
                                        Toleranz = eToleranz.TK
                                    Case 4
                                        Toleranz = eToleranz.UTM
                                    Case 5
                                        Toleranz = eToleranz.ohne_Fundortangabe
                                    Case Else
                                        Toleranz = eToleranz.Punktgenau
                                End Select
                                Set_Fundpunkt(.xWGS84, .yWGS84, Toleranz, TolValue)
                        End Select
                    End If
                End With
            End Using

            ' Covers every exit from the dialog block, because the cursor may still be the wait
            ' cursor after an OK result.
            Cursor.Current = Cursors.Default
        End Sub

        ''' <summary>
        ''' Shows the capture name in an input dialog, which is editable only with the edit right
        ''' and read-only otherwise. An empty or blank name ends the method first, so the dialog
        ''' never opens for it. On OK the dialog's value is written back to the record.
        ''' </summary>
        Private Sub EditErfassungsname()
            If _Beobachtung Is Nothing Then Exit Sub
            If _Beobachtung.Erfassungsname.Trim = "" Then Exit Sub

            Using frm As New NORNERIO.Standard.Controls.DevEx.frmInput()
                With frm
                    .Title = If(CanEditBeobachtung, "Erfassungsname bearbeiten", "Erfassungsname anzeigen")

                    .IsReadOnly = Not CanEditBeobachtung

                    .IsHeaderVisible = True
                    .HeaderText = "Erfassungsname"

                    .Value = _Beobachtung.Erfassungsname
                End With
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    _Beobachtung.Erfassungsname = frm.Value
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Edits the free-text list of further observers. The label is refreshed only when the
        ''' value changes after trimming and lowercasing. A change in case or surrounding spaces
        ''' alone is not written back. RefreshDetailInfos(0) runs on every OK, changed or not.
        ''' </summary>
        Private Sub EditWeitereBeobachter()
            If Not CanEditBeobachtung Then Exit Sub
            Using frm As New NORNERIO.Standard.Components.Forms.DevEx.frmInputExt("Weitere Beobachter", "Weitere Beobachter", _Beobachtung.Zusatz_WeitereBeobachter)
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    If _Beobachtung.Zusatz_WeitereBeobachter.Trim.ToLower <> frm.Value.Trim.ToLower Then
                        _Beobachtung.Zusatz_WeitereBeobachter = frm.Value
                        Allgemein.RefreshBeobachterBeschriftung()
                    End If
                    RefreshDetailInfos(0)
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Passes the current record to the shared routine that writes its preserved data to the
        ''' registry. It does nothing when no record is loaded.
        ''' </summary>
        Public Sub WritePreserveDataToRegistry()
            If _Beobachtung IsNot Nothing Then Application.NetObjects.Functions.WritePreserveDataToRegistry(_Beobachtung)
        End Sub

#End Region

    End Class
End Namespace
