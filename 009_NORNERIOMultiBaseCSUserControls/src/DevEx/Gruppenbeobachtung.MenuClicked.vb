' Dispatches the group control's context-menu commands and hosts the coordinate dialogs those
' commands open. Each command arrives as a number, either from the clicked DXMenuItem's Tag or
' from an explicit tag string, and Menu_Clicked maps it to one action. The actions copy
' identifiers of the loaded group to the clipboard, raise events for the host to handle (map
' display, location save and edit, new observations, item editing), call helpers of the same
' class, or open a dialog. They share _BeobachtungGroupBasis, the current point _Fundpunkt and the
' grid's selection, and most edits are gated by CanEditGroup and CanEditOrtData. Commands that
' open a single observation or its literature first save the group through StoreBeforeEdit and
' stop if that save fails.
Imports NORNERIO.Standard.UserControls.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Editoren.clsEditBase
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports NORNERIO.MultiBaseCS.Enums

Namespace DevEx
Partial Public Class Gruppenbeobachtung
    Inherits ctlBase

    ''' <summary>
    ''' Resolves the command number and runs the matching action. A non-blank sTag wins over the
    ''' sender; otherwise the Tag of the sender, when it is a DXMenuItem, is used. A value that
    ''' IsNumber rejects ends the call without any action. For example, sTag "" and a menu item
    ''' tagged 30111 ends in ChangeFieldsVisible.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
        Dim sTagValue As Object = Nothing

        If sTag.Trim = "" Then
            Dim mnuitemS As DevExpress.Utils.Menu.DXMenuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
            If mnuitemS IsNot Nothing Then sTagValue = mnuitemS.Tag

            ' With a blank sTag, a sender that is not a DXMenuItem leaves sTagValue as Nothing, so
            ' the outcome depends on how IsNumber treats Nothing.
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTagValue) Then Exit Sub
        Else
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
            sTagValue = sTag
        End If

        ' Lets pending window messages be processed before the chosen action starts, such as the
        ' repaint after the menu closes.
        Application.DoEvents()

        ' The tag is converted with CInt and compared against eMenuConstants values. A numeric tag
        ' that matches no case does nothing.
        Select Case CInt(sTagValue)
            Case eMenuConstants.popupJobCreateGUID
                ' The clipboard is cleared before the null check, so with no group loaded it ends
                ' up empty rather than keeping older content.
                Clipboard.Clear()
                If _BeobachtungGroupBasis IsNot Nothing Then Clipboard.SetText(_BeobachtungGroupBasis.GUID_Group)
            Case eMenuConstants.popupCreateBeobachterGUID
                Clipboard.Clear()
                If _BeobachtungGroupBasis IsNot Nothing Then Clipboard.SetText(_BeobachtungGroupBasis.GUID_Beobachter)
            Case eMenuConstants.popupCreateHerkunftGUID
                Clipboard.Clear()
                If _BeobachtungGroupBasis IsNot Nothing Then Clipboard.SetText(_BeobachtungGroupBasis.GUID_Herkunft)
            Case eMenuConstants.popupCreateOrtGUID
                Clipboard.Clear()
                ' Unlike the other GUID copies, an empty location GUID leaves the clipboard
                ' cleared instead of copying the empty value.
                If _BeobachtungGroupBasis Is Nothing Then Exit Sub
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_BeobachtungGroupBasis.GUID_Ort) Then Exit Sub
                Clipboard.SetText(_BeobachtungGroupBasis.GUID_Ort)
            Case eMenuConstants.CopyToleranz
                Clipboard.Clear()
                If _BeobachtungGroupBasis IsNot Nothing Then Clipboard.SetText(_BeobachtungGroupBasis.ID_Toleranz)
            Case eMenuConstants.popupJobCopy
                Group_Copy()
            ' Asks the host to show the current point on the map. The location GUID is passed only
            ' when it is set, "" otherwise. Editing in the map is allowed only when both group and
            ' location data are editable.
            Case eMenuConstants.popupExtOptionen
                If _BeobachtungGroupBasis Is Nothing Then Exit Sub
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                    RaiseEvent ShowInMap(_Fundpunkt.X, _Fundpunkt.Y, GUID_Ort, CanEditOrtData And CanEditGroup)
                Else
                    RaiseEvent ShowInMap(_Fundpunkt.X, _Fundpunkt.Y, "", CanEditOrtData And CanEditGroup)
                End If
            Case eMenuConstants.popupCloseMap
                RaiseEvent ResetMapControl()
            Case eMenuConstants.popupDisplayEpsgChange
                RaiseEvent DisplayEPSGChange()
            ' Sends the form's location fields to the host for saving. Height and tolerance fall
            ' back to 0 when blank or not numeric. For example, " 312 " becomes 312 and "abc"
            ' becomes 0. The trimmed strings are converted to Integer implicitly.
            Case eMenuConstants.popupOrtAdapt
                If Not CanEditGroup() Then Exit Sub

                Dim iHoehe As Integer = 0
                Dim iToleranz As Integer = 0

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtHoehe.Value.Trim) Then iHoehe = txtHoehe.Value.Trim
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(txtToleranz.Value).Trim) Then iToleranz = CStr(txtToleranz.Value).Trim

                ' RaiseEvent runs the handlers synchronously, so the wait cursor covers the whole
                ' save and is reset once they return.
                UseWaitCursor = True
                Cursor = Cursors.WaitCursor
                RaiseEvent SaveOrt(txtOrtsbezeichnung.Value, _Fundpunkt.X, _Fundpunkt.Y, iToleranz, txtBiotop.Value, iHoehe, txtRegion.Value)

                UseWaitCursor = False
                Cursor = Cursors.Default
            Case eMenuConstants.popupCalcHoehe
                ' Both rights are required for the height calculation, the same as for the
                ' coordinate dialogs further down.
                If Not CanEditGroup() Or Not CanEditOrtData() Then Exit Sub

                CalcHoehe()

            ' Removing the location assignment needs edit rights, an assigned location and a Yes
            ' in the confirmation dialog. Set_GUID_Ort with "" then clears the assignment.
            Case eMenuConstants.popupDeleteAssi
                If Not CanEditGroup() Then Exit Sub
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Exit Sub

                If clsTaskDialog.ZeigeMeldung(Nothing, "Ortszuordnung löschen?",
                                                       "Möchten Sie die Ortszuordnung für diese Gruppe wirklich löschen?",
                                                       _App.Version.AppTitle,
                                                       MessageBoxButtons.YesNo,
                                                       MessageBoxIcon.Question) = DialogResult.Yes Then

                    Set_GUID_Ort("", False, False)
                End If

            ' Opening the location for editing checks no edit rights here and only requires a
            ' location to be assigned.
            Case eMenuConstants.popupAssi
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                    UseWaitCursor = True
                    Cursor = Cursors.WaitCursor

                    RaiseEvent EditOrt(GUID_Ort)
                    UseWaitCursor = False
                    Cursor = Cursors.Default
                End If

            Case eMenuConstants.popupShowAssiKoord
                If Not CanEditGroup() Or Not CanEditOrtData() Then Exit Sub
                ShowRasterAssistent()
            Case eMenuConstants.popupCoordsCode
                If Not CanEditGroup() Or Not CanEditOrtData() Then Exit Sub
                ShowCoordsCode()
            Case eMenuConstants.popuptxtOrtSuchen
                If Not CanEditGroup() Then Exit Sub
                SearchOrt()
            Case eMenuConstants.popupCreateBeobachter
                RaiseEvent CreateBeobachter()
            Case eMenuConstants.popupCreateHerkunft
                RaiseEvent CreateHerkunft()
            ' These tag values all share one handler. The number is converted back to
            ' eMenuConstants so that ChangeFieldsVisible can tell which field set was chosen.
            Case 30111, 30112, 30113, 30114, 30115, 30116, 30117, 30130, 30131, 30132, 30134, 30136
                ChangeFieldsVisible(CType(CInt(sTagValue), eMenuConstants))
            Case eMenuConstants.popupShowColumnSelector
                ShowColumnSelector()
            ' Builds the list of GUID_Daten values of all selected rows. Null cells become ""
            ' through NZ before FormatGUID_Std normalizes them. Nothing happens without a
            ' selection or without a GUID_Daten column.
            Case eMenuConstants.popupEditMarkierteKorrektur
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                If Not GridGroupingControl.Column_Contains("GUID_Daten") Then Exit Sub

                Dim lstKorrektur As New List(Of String)

                For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                    lstKorrektur.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                Next

                SetKorrekturElemente(lstKorrektur)
            Case eMenuConstants.popupAddLiteraturdaten
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                If Not GridGroupingControl.Column_Contains("GUID_Daten") Then Exit Sub

                Dim lstToAdd As New List(Of String)

                For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                    lstToAdd.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                Next

                AddLiteraturMapping(lstToAdd)
            ' Needs exactly one selected row. The group is saved first, and if the save fails the
            ' event is not raised.
            Case eMenuConstants.popupShowLiteraturBeobachtung
                If Not GridGroupingControl.Column_Contains("GUID_Daten") Then Exit Sub
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                If Not StoreBeforeEdit() Then Exit Sub

                RaiseEvent ShowLiteraturBeobachtung(GUID_Daten_Selected, CanEditGroup)
            Case eMenuConstants.popupShowLiteraturArt
                ' Like the previous case, but it passes the selected row's ID_Art value instead of
                ' the observation GUID.
                If Not GridGroupingControl.Column_Contains("ID_Art") Then Exit Sub
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                If Not StoreBeforeEdit() Then Exit Sub
                RaiseEvent ShowLiteraturArt(GridGroupingControl.AusgewaehlterWert(0, "ID_Art"))
            ' Every AddBeobachtung case below requires group edit rights and the eAusfuehren user
            ' right. The first argument (1 to 7) identifies the variant. The second is 0 for the
            ' plain variants.
            Case eMenuConstants.popupCreateAufsammlung
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(1, 0)
            Case eMenuConstants.popupCreateAufsammlungSchaetzung
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(2, 0)
            Case eMenuConstants.popupEditBeobachtung_DoppeltGemeldet
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(3, 0)
            Case eMenuConstants.popupCreateBeobachtung
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(4, 0)
            Case eMenuConstants.popupCreateBeobachtung2
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(5, 0)
            Case eMenuConstants.popupCreateBeobachtung3
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(6, 0)
            Case eMenuConstants.popupCreateBeobachtung4
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(7, 0)

            ' Literature variants pass 10000000 plus the variant number, so
            ' popupCreateBeobachtung2LitCustom raises AddBeobachtung(5, 10000005).
            Case eMenuConstants.popupCreateAufsammlungLitCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(1, 10000001)
            Case eMenuConstants.popupCreateAufsammlungSchaetzungLitCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(2, 10000002)
            Case eMenuConstants.popupEditBeobachtung_DoppeltGemeldetLitCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(3, 10000003)
            Case eMenuConstants.popupCreateBeobachtungLitCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(4, 10000004)
            Case eMenuConstants.popupCreateBeobachtung2LitCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(5, 10000005)
            Case eMenuConstants.popupCreateBeobachtung3LitCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(6, 10000006)
            Case eMenuConstants.popupCreateBeobachtung4LitCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(7, 10000007)

            ' Collection-literature variants pass 10000010 plus the variant number, so
            ' popupCreateBeobachtung2LitSammlungCustom raises AddBeobachtung(5, 10000015).
            Case eMenuConstants.popupCreateAufsammlungLitSammlungCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(1, 10000011)
            Case eMenuConstants.popupCreateAufsammlungSchaetzungLitSammlungCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(2, 10000012)
            Case eMenuConstants.popupEditBeobachtung_DoppeltGemeldetLitSammlungCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(3, 10000013)
            Case eMenuConstants.popupCreateBeobachtungLitSammlungCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(4, 10000014)
            Case eMenuConstants.popupCreateBeobachtung2LitSammlungCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(5, 10000015)
            Case eMenuConstants.popupCreateBeobachtung3LitSammlungCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(6, 10000016)
            Case eMenuConstants.popupCreateBeobachtung4LitSammlungCustom
                If Not CanEditGroup() Then Exit Sub
                If Not _App.User.HasRights(eUserRights.eAusfuehren, "", , ) Then Exit Sub
                RaiseEvent AddBeobachtung(7, 10000017)
            ' The clipboard is not cleared here. An empty last context-menu value leaves the
            ' clipboard unchanged.
            Case eMenuConstants.SetStatusGUIDToClipboard
                If GridGroupingControl.LastContextMenuValue <> "" Then Clipboard.SetText(GridGroupingControl.LastContextMenuValue)
            Case eMenuConstants.popupDeleteMarkierteBeobachtung
                DeleteSelectedBeobachtungen()
            ' Single-row edit: the group is saved first, and the edit is abandoned if that save
            ' fails.
            Case eMenuConstants.popupEditMarkierteBeobachtung
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                If Not StoreBeforeEdit() Then Exit Sub
                RaiseEvent EditBeobachtung(GUID_Daten_Selected, CanEditGroup)
            ' Collects the GUIDs of all selected rows and passes them on for editing. No save is
            ' done first, and an empty selection exits before the wait cursor is set.
            Case eMenuConstants.popupEditMarkierteBeobachtungEinzeln
                If Not CanEditGroup() Then Exit Sub
                Dim lstEditDaten As New List(Of String)
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then
                    Exit Sub
                Else
                    Me.Cursor = Cursors.WaitCursor
                    For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lstEditDaten.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next
                    Me.Cursor = Cursors.Default
                End If

                If lstEditDaten.Count = 0 Then Exit Sub
                RaiseEvent EditItems(lstEditDaten)
            ' Same collection as the previous case, handed to the memo-editing event instead.
            Case eMenuConstants.popupEditMarkierteBeobachteungMemo
                If Not CanEditGroup() Then Exit Sub
                Dim lstEditDaten As New List(Of String)
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then
                    Exit Sub
                Else
                    Me.Cursor = Cursors.WaitCursor
                    For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lstEditDaten.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next
                    Me.Cursor = Cursors.Default
                End If

                If lstEditDaten.Count = 0 Then Exit Sub
                RaiseEvent EditItemsMemo(lstEditDaten)
            ' Same collection again, but handled inside this control by ResolveFromGroup rather
            ' than by an event.
            Case eMenuConstants.popupResolveMarkierteBeobachtung
                If Not CanEditGroup() Then Exit Sub
                Dim lstResolveDaten As New List(Of String)
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then
                    Exit Sub
                Else
                    Me.Cursor = Cursors.WaitCursor
                    For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                        lstResolveDaten.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString()))
                    Next
                    Me.Cursor = Cursors.Default
                End If

                If lstResolveDaten.Count = 0 Then Exit Sub
                ResolveFromGroup(lstResolveDaten)
            ' Opens the single selected record without checking edit rights or saving the group
            ' first.
            Case eMenuConstants.popupOpenAufsammlung
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                RaiseEvent ShowDatensatz(GUID_Daten_Selected)
        End Select

    End Sub

    ''' <summary>
    ''' Opens the coordinate-code dialog seeded with the current point. On OK the returned WGS84
    ''' point becomes the new point with tolerance eko and raster length 5, the same pair that
    ''' ShowRasterAssistent derives for a five-character raster.
    ''' </summary>
    Public Sub ShowCoordsCode()
        Dim frmKoordinate As New frmKoordinatenCodes()
        With frmKoordinate
            .Application = _App
            .xWGS84 = _Fundpunkt.X
            .yWGS84 = _Fundpunkt.Y

            If .ShowDialog(Me) = DialogResult.OK Then
                Set_Fundpunkt(.xWGS84, .yWGS84, eToleranz.eko, 5)
            End If

        End With
        ' frmKoordinate is never Nothing at this point, so the form is always disposed after the
        ' dialog closes.
        frmKoordinate?.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the raster/coordinate assistant with the current point and a starting raster value.
    ''' The dialog's result either sets a precise point or derives the tolerance from the chosen
    ''' raster.
    ''' </summary>
    Public Sub ShowRasterAssistent()
        Using frmAssiKoord As New frmKoordinaten()
            Dim enToleranz As clsEnums.eToleranz
            Dim i As Integer = 0

            ' The wait cursor is set before the dialog opens and reset only after the Using block
            ' has disposed the form, so it stays set while the dialog is shown.
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor

            With frmAssiKoord
                .Application = _App
                .xWGS84 = _Fundpunkt.X
                .yWGS84 = _Fundpunkt.Y

                ' A blank or non-numeric tolerance counts as 0, as in the other actions. The
                ' current tolerance picks the raster cell size
                ' shown first: none for eRU and eVL, 1000 for e1u2P and eBEL, 500 for eHGL, 100
                ' for eBiotop, and 10 for any other value.
                Select Case If(NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(txtToleranz.Value).Trim), CInt(CStr(txtToleranz.Value).Trim), 0)
                    Case clsEnums.eToleranz.eRU, clsEnums.eToleranz.eVL
                        .Raster = ""
                    Case clsEnums.eToleranz.e1u2P, clsEnums.eToleranz.eBEL
                        .Raster = _Fundpunkt.TK25RasterValue(raster.e1000)
                    Case clsEnums.eToleranz.eHGL
                        .Raster = _Fundpunkt.TK25RasterValue(raster.e500)
                    Case clsEnums.eToleranz.eBiotop
                        .Raster = _Fundpunkt.TK25RasterValue(raster.e100)
                    Case Else
                        .Raster = _Fundpunkt.TK25RasterValue(raster.e10)
                End Select

                If .ShowDialog(Me) = DialogResult.OK Then
                    ' A point or biotope result is stored with tolerance eko and length 5, the
                    ' same as in ShowCoordsCode.
                    If .Result = frmKoordinaten.Result_frmAssiKoordinaten.Fundpunkt_oder_Biotop Then
                        Set_Fundpunkt(.xWGS84, .yWGS84, eToleranz.eko, 5)
                    ElseIf .Result = frmKoordinaten.Result_frmAssiKoordinaten.Raster Then
                        ' The raster string's length decides the tolerance, and a lone "0" counts
                        ' as length 0. For example, "0" gives eRU with 0, "12" gives eBEL with 2,
                        ' and "1234" gives eBiotop with 4. Lengths of 5 and above give eko, and
                        ' the actual length is passed on, so a 7-character raster passes 7.
                        i = .Raster.Length
                        If i = 1 And .Raster.Trim = "0" Then i = 0

                        Select Case i
                            Case 0
                                enToleranz = eToleranz.eRU
                            Case 1
                                enToleranz = eToleranz.eVL
                            Case 2
                                enToleranz = eToleranz.eBEL
                            Case 3
                                enToleranz = eToleranz.eHGL
                            Case 4
                                enToleranz = eToleranz.eBiotop
                            Case 5
                                enToleranz = eToleranz.eko
                            Case Else
                                enToleranz = eToleranz.eko
                        End Select

                        Set_Fundpunkt(.xWGS84, .yWGS84, enToleranz, i)
                    End If
                End If
            End With
        End Using

        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves the group with StoreData(False, ...) before an edit dialog opens. On failure it shows
    ''' the returned error text as a warning and returns False, so the calling case exits without
    ''' raising its event.
    ''' </summary>
    Private Function StoreBeforeEdit() As Boolean
        Dim sError As String = ""
        If Not StoreData(False, sError) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Gruppe nicht gespeichert", sError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        End If
        Return True
    End Function

End Class
End Namespace
