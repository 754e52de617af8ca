' Runs the actions behind the control's context menus. One click handler reads the numeric Tag of
' the clicked ToolStripMenuItem and sends it to editing, trashing, map, code display, clipboard or
' status routines. Most codes in the 200000 range act on the records selected in
' GridGroupingControl. Codes in the 300000 range act on Beobachtungen.Beringung. ChangeRingnummer
' reuses one lazily created dialog, writes the chosen ring through Functions.ChangeRingnummer and
' then reloads through LoadRingnummer. ClearWiedervorlagedatum changes the database with direct
' SQL and then calls ReloadData so the grid shows the result.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Namespace BirdBase
Partial Public Class ctlBirdBase
    Inherits UserControl

    ''' <summary>
    ''' Shows the place editor modally for the given GUID. The form is created on first use and kept
    ''' in _frmEditOrt, so later calls reuse that instance and only replace its GUID_Ort before
    ''' showing it again.
    ''' </summary>
    Public Sub EditOrt(GUID_Ort As String)
        If _frmEditOrt Is Nothing Then _frmEditOrt = New frmEditOrt(_App)
        With _frmEditOrt
            .GUID_Ort = GUID_Ort
            .ShowDialog(Me)
        End With
    End Sub

    ''' <summary>
    ''' Lets the user choose a new ring for one record, given as GUID_Daten, and stores it. The
    ''' steps run in this order: prepare the shared dialog, show it, stop on any result other than
    ''' OK or on a Nothing RingnummerData, ask for confirmation if the ringer would change, then
    ''' write and reload.
    ''' </summary>
    Private Sub ChangeRingnummer(IsHomeZentrale As String, IsBeringung As Boolean, GUID_Daten As String)
        Dim Ringnummer As clsBirdBaseRingnummer
        Dim GUID_Beobachter As String = ""
        Dim Message As String = ""

        ' The dialog instance is reused between calls. Its Init_ properties are assigned only in
        ' the non-home branches below, and in every other case this method leaves them as they are
        ' on the instance.
        If _frmCreateBeobachtung Is Nothing Then _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
        With _frmCreateBeobachtung
            .IsHomeZentrale = IsHomeZentrale
            .IsBeringung = IsBeringung

            If IsHomeZentrale = False Then
                If IsBeringung Then
                    If Me.Beobachtungen.HasBeringung Then
                        ' The Zentrale is resolved in two steps. The code stored on the Beringung
                        ' is looked up, then its Zentrale_Valid code is looked up again, and the
                        ' GUID of that second entry preselects the Zentrale. For example, if code
                        ' A has Zentrale_Valid set to B, the dialog starts with the GUID of B.
                        .Init_GUID_Zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_App.NetObjects.BirdBaseZentralen.ZentraleByCode(Me.Beobachtungen.Beringung.Zentrale).Zentrale_Valid).GUID_Zentrale
                        .Init_GUID_Ringserie = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}" 'Ringserie für Beringung verwenden
                    End If
                Else
                    ' Wiederfund_Get_Index gives -1 when GUID_Daten is not among the loaded
                    ' Wiederfunde. In that case nothing is preselected and the dialog opens with
                    ' whatever it already holds.
                    If Me.Beobachtungen.Wiederfund_Get_Index(GUID_Daten) > -1 Then
                        .Init_GUID_Zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_App.NetObjects.BirdBaseZentralen.ZentraleByCode(Me.Beobachtungen.Wiederfund_Beobachtung(GUID_Daten).Zentrale).Zentrale_Valid).GUID_Zentrale
                        ' The Beringung branch and the Wiederfund branch both preselect the same
                        ' fixed Ringserie GUID. Only the source of the Zentrale differs between
                        ' them.
                        .Init_GUID_Ringserie = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}" 'Ringserie für Wiederfunde verwenden
                    End If
                End If
            End If
        End With

        ' Cancelling, or any result other than OK, leaves the data untouched.
        If _frmCreateBeobachtung.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        Ringnummer = _frmCreateBeobachtung.RingnummerData
        If Ringnummer Is Nothing Then Exit Sub

        ' The ringer check runs only for a home-Zentrale Beringung whose current ringer GUID is
        ' not empty. The ringer that owns the new ring is then looked up. If that ringer is known
        ' and differs from the current one, the user must confirm, because the ring change also
        ' switches the ringer.
        If IsHomeZentrale And IsBeringung And Not clsGlobalFunctions.GUID_Empty(Me.Beobachtungen.Beringung.GUID_Beobachter) Then
            GUID_Beobachter = Functions.GetGUID_BeobachterFromRing(Ringnummer.Zentrale, Ringnummer.Ringserie, Ringnummer.Ringnummer)
            If Not clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then
                If Not clsGlobalFunctions.GUID_Equal(Me.Beobachtungen.Beringung.GUID_Beobachter, GUID_Beobachter) Then
                    Message = "Der angegebene Ring ist nicht dem derzeitigen Beringer zugeordnet." & vbNewLine & vbNewLine & "Durch die Änderung der Ringnummer wird auch der Beringer entsprechend geändert." & vbNewLine & vbNewLine & "Möchten Sie fortfahren?"

                    ' Any answer other than Yes cancels the whole change before anything is
                    ' written.
                    If MessageBox.Show(Message, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                End If
            End If
        End If

        ' The new ring is written first. The reload then passes the Zentrale, Ringserie and
        ' Ringnummer held in Beobachtungen.Ringnummer, with an empty fourth argument.
        Call Functions.ChangeRingnummer(GUID_Daten, Ringnummer)
        Call LoadRingnummer(Beobachtungen.Ringnummer.Zentrale, Beobachtungen.Ringnummer.Ringserie, Beobachtungen.Ringnummer.Ringnummer, "")
    End Sub
    ''' <summary>
    ''' Shared click handler for the menu items. Each item's Tag carries a numeric command code. If
    ''' the sender is not a ToolStripMenuItem, Tag stays Nothing and the numeric check decides
    ''' whether anything runs. A code that no Case matches does nothing.
    ''' </summary>
    Private Sub Menu_Clicked(sender As System.Object, e As System.EventArgs)
        Dim Tag As Object = Nothing
        Dim selMenuItem As ToolStripMenuItem

        Dim s As String
        Dim GUIDs As clsGUIDCollection

        selMenuItem = TryCast(sender, ToolStripMenuItem)
        If selMenuItem IsNot Nothing Then Tag = selMenuItem.Tag

        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Tag) Then
            Select Case CInt(Tag)
                Case 200025
                    ' Copies GridGroupingControl.LastContextMenuValue. An empty value exits and
                    ' leaves the clipboard as it was.
                    If GridGroupingControl.LastContextMenuValue.Length = 0 Then Exit Sub
                    Clipboard.SetText(clsGlobalFunctions.NZ(GridGroupingControl.LastContextMenuValue, ""))

                Case 200001
                    Call Wiederfund_Add(Beobachtungen.First_ID_Art, 0)

                Case 200002
                    ' Single-record actions like this one run only when exactly one record is
                    ' selected. The GUID is normalised with FormatGUID_Std, and a blank result
                    ' aborts the action.
                    If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                    s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Daten").ToString)
                    If s.Trim = "" Then Exit Sub

                    Call Wiederfund_Edit(s)

                Case 200031
                    If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                    s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Ort").ToString)
                    If s.Trim = "" Then Exit Sub

                    Call EditOrt(s)

                Case 200003 'delete selected items
                    ' With no selection the action exits silently. One record and several records
                    ' differ only in the wording of the prompt.
                    Select Case Me.GridGroupingControl.Table.SelectedRecords.Count
                        Case 0
                            Exit Sub
                        Case 1
                            If MessageBox.Show("Möchten Sie die ausgewählte Beobachtung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                        Case Else
                            If MessageBox.Show("Möchten Sie die ausgewählten Beobachtungen wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                    End Select

                    Dim Beobachtung As clsBeobachtung
                    ' Each record is flagged with Flag_Trash and stored. Records with a blank
                    ' GUID, and records that LockItems reports as locked, are skipped without any
                    ' message. The user may therefore see fewer records go than were selected.
                    For I As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(I).Record.GetData("GUID_Daten").ToString)
                        If s.Trim = "" Then Continue For

                        If _App.NetObjects.LockItems.Item_Locked(s) Then Continue For
                        Beobachtung = New clsBeobachtung(_App, s)

                        Beobachtung.Flag_Trash = True
                        Beobachtung.Store(True)
                    Next

                    ' Refreshes the additional data once, after the whole loop, rather than once
                    ' for each record.
                    Call UpdateZusatzData()

                Case 200004 'open selected items in my map
                    If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                    s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Daten").ToString)
                    If s.Trim = "" Then Exit Sub

                    Call ShowInMap_Wiederfund(s)

                Case 200012 'open selected item in sdf file
                    If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                    s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Daten").ToString)
                    If s.Trim = "" Then Exit Sub

                    Call ShowCode_SDF(s, False)

                ' Same as 200012, except that True is passed as the second argument of
                ' ShowCode_SDF.
                Case 200014 'open selected item in sdf file
                    If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                    s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Daten").ToString)
                    If s.Trim = "" Then Exit Sub

                    Call ShowCode_SDF(s, True)

                Case 200013
                    If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                    s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Daten").ToString)
                    If s.Trim = "" Then Exit Sub

                    Call ShowCode_Euring(s)

                Case 200023
                    ' Bulk actions collect the raw GUID_Daten text of every selected record, with
                    ' no normalisation or blank check. With nothing selected, the collection
                    ' passed on is empty.
                    GUIDs = New clsGUIDCollection(_App)
                    For I As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        GUIDs.Add(Me.GridGroupingControl.Table.SelectedRecords(I).Record.GetData("GUID_Daten").ToString)
                    Next
                    Call SetWiedervorlagedatum(GUIDs)

                Case 200032
                    GUIDs = New clsGUIDCollection(_App)
                    For I As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        GUIDs.Add(Me.GridGroupingControl.Table.SelectedRecords(I).Record.GetData("GUID_Daten").ToString)
                    Next
                    Call SetQualitaet(GUIDs)

                Case 200024
                    GUIDs = New clsGUIDCollection(_App)
                    For I As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        GUIDs.Add(Me.GridGroupingControl.Table.SelectedRecords(I).Record.GetData("GUID_Daten").ToString)
                    Next
                    Call ClearWiedervorlagedatum(GUIDs)

                Case 200017
                    GUIDs = New clsGUIDCollection(_App)
                    For I As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        GUIDs.Add(Me.GridGroupingControl.Table.SelectedRecords(I).Record.GetData("GUID_Daten").ToString)
                    Next
                    ' This case and the four after it differ only in the eBearbeitungsstatus value
                    ' handed to SetBearbeitungsstatus.
                    Call SetBearbeitungsstatus(GUIDs, clsEnums.eBearbeitungsstatus.DatensatzVollstaendig)

                Case 200021
                    GUIDs = New clsGUIDCollection(_App)
                    For I As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        GUIDs.Add(Me.GridGroupingControl.Table.SelectedRecords(I).Record.GetData("GUID_Daten").ToString)
                    Next
                    Call SetBearbeitungsstatus(GUIDs, clsEnums.eBearbeitungsstatus.AuslandsdatensatzBeringungAngefordert)

                Case 200020
                    GUIDs = New clsGUIDCollection(_App)
                    For I As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        GUIDs.Add(Me.GridGroupingControl.Table.SelectedRecords(I).Record.GetData("GUID_Daten").ToString)
                    Next
                    Call SetBearbeitungsstatus(GUIDs, clsEnums.eBearbeitungsstatus.AuslandsdatensatzBeringungNichtAngefordert)

                Case 200019
                    GUIDs = New clsGUIDCollection(_App)
                    For I As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        GUIDs.Add(Me.GridGroupingControl.Table.SelectedRecords(I).Record.GetData("GUID_Daten").ToString)
                    Next
                    Call SetBearbeitungsstatus(GUIDs, clsEnums.eBearbeitungsstatus.InlandsdatensatzBeringungAngefordert)

                Case 200018
                    GUIDs = New clsGUIDCollection(_App)
                    For I As Integer = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1
                        GUIDs.Add(Me.GridGroupingControl.Table.SelectedRecords(I).Record.GetData("GUID_Daten").ToString)
                    Next
                    Call SetBearbeitungsstatus(GUIDs, clsEnums.eBearbeitungsstatus.InlandsdatensatzBeringungNichtAngefordert)

                Case 300001 'open selected item in map
                    Call ShowInMap_Beringung()

                Case 300002
                    Call ShowInMap_Flugstrecke()

                Case 300005
                    ' The clipboard is cleared first. When there is no Beringung it therefore ends
                    ' up empty instead of holding an older value. The same holds for 300014,
                    ' 300015 and 300004.
                    Clipboard.Clear()
                    If Beobachtungen.Beringung IsNot Nothing Then
                        Clipboard.SetText(clsGlobalFunctions.NZ(Beobachtungen.Beringung.GUID_Daten, ""))
                    End If


                Case 300014
                    Clipboard.Clear()
                    If Beobachtungen.Beringung IsNot Nothing Then
                        Clipboard.SetText(clsGlobalFunctions.NZ(Beobachtungen.Beringung.GUID_Beobachter, ""))
                    End If

                Case 300015
                    Clipboard.Clear()
                    If Beobachtungen.Beringung IsNot Nothing Then
                        Clipboard.SetText(clsGlobalFunctions.NZ(Beobachtungen.Beringung.GUID_Ort, ""))
                    End If

                Case 300004
                    Clipboard.Clear()
                    ' The Aktenzeichen is copied only when it is not empty; otherwise the
                    ' clipboard stays cleared.
                    If Beobachtungen.Beringung IsNot Nothing AndAlso clsGlobalFunctions.NZ(Beobachtungen.Beringung.Aktenzeichen, "").ToString <> "" Then
                        Clipboard.SetText(clsGlobalFunctions.NZ(Beobachtungen.Beringung.Aktenzeichen, ""))
                    End If

                Case 300008 ' Change entry in current Database
                    ' 300008 and 300009 differ only in the first argument. True treats the change
                    ' as home-Zentrale. False makes the dialog preselect the Zentrale and
                    ' Ringserie from the Beringung.
                    If Beobachtungen.Beringung IsNot Nothing Then Call ChangeRingnummer(True, True, Beobachtungen.Beringung_GUID_Daten)

                Case 300009
                    If Beobachtungen.Beringung IsNot Nothing Then Call ChangeRingnummer(False, True, Beobachtungen.Beringung_GUID_Daten)

                Case 300010
                    If Beobachtungen.Beringung IsNot Nothing Then Call ShowCode_SDF(Beobachtungen.Beringung.GUID_Daten, False)

                Case 300012
                    If Beobachtungen.Beringung IsNot Nothing Then Call ShowCode_SDF(Beobachtungen.Beringung.GUID_Daten, True)
                Case 300011
                    If Beobachtungen.Beringung IsNot Nothing Then Call ShowCode_Euring(Beobachtungen.Beringung.GUID_Daten)

                Case 200005
                    Call ShowColumnSelector()

                Case 200006
                    Call UpdateZusatzData()

                Case 200027
                    ' Copy actions use only the first selected record, even when several are
                    ' selected. The clipboard is cleared before the blank check, so a blank GUID
                    ' leaves it empty.
                    If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                    Clipboard.Clear()
                    s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Daten").ToString)
                    If s.Trim = "" Then Exit Sub

                    Clipboard.SetText(clsGlobalFunctions.NZ(s, ""))

                Case 200028
                    If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                    Clipboard.Clear()
                    s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Beobachter").ToString)
                    If s.Trim = "" Then Exit Sub

                    Clipboard.SetText(clsGlobalFunctions.NZ(s, ""))

                Case 200029
                    If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                    Clipboard.Clear()
                    s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Ort").ToString)
                    If s.Trim = "" Then Exit Sub

                    Clipboard.SetText(clsGlobalFunctions.NZ(s, ""))

                Case 200026
                    If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                    Clipboard.Clear()
                    ' The Aktenzeichen is trimmed and copied as plain text, without the GUID
                    ' formatting the other copy actions use.
                    s = Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("Aktenzeichen").ToString.Trim
                    If s.Trim = "" Then Exit Sub

                    Clipboard.SetText(clsGlobalFunctions.NZ(s, ""))

                Case 200009
                    If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                    s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Daten").ToString)
                    If s.Trim = "" Then Exit Sub

                    ' Changes the ring of a selected Wiederfund record with IsBeringung False.
                    ' Code 200010 passes False as the first argument, so the dialog preselects
                    ' from the matching Wiederfund.
                    Call ChangeRingnummer(True, False, s)

                Case 200010
                    If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                    s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Daten").ToString)
                    If s.Trim = "" Then Exit Sub

                    Call ChangeRingnummer(False, False, s)

                Case 200007
                    If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                    s = clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData("GUID_Daten").ToString)
                    If s.Trim = "" Then Exit Sub

                    Call ShowPDF_Briefdruck(s)

                Case 200008
                    Call SetFlagGedruckt(True)

                Case 200011
                    Call SetFlagGedruckt(False)

                Case Is = 400002 'Artensteckbrief anzeigen
                    ' The event is raised only when a Beringung exists and its ID_Art is greater
                    ' than zero.
                    If Beobachtungen.HasBeringung Then
                        If Beobachtungen.Beringung.ID_Art > 0 Then
                            RaiseEvent ShowArtensteckbrief(Beobachtungen.Beringung.ID_Art)
                        End If
                    End If

                Case Is = 500001 'Nest übernehmen und suchen
                    Me.GotoSelectedNestverweis()

                Case Is = 500002 'Nest löschen
                    Me.DeleteSelectedNestverweis()

                Case 600001 'Edit selected Alias
                    Me.EditSelectedAlias()

                Case 600002 'set selected Alias as Ringnummer
                    Me.SetSelectedAliasAsRingnummer()

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Clears DatumWiedervorlage for the given records and stamps Date_Changed with the current
    ''' time, using direct SQL. Each entry of GUIDs.Querys is a list fragment placed inside IN
    ''' (...), and both statements run once per fragment. Records whose GUID appears in
    ''' tblLockStatus with ID_Entity=1 and ID_Locktype&gt;0 are excluded from both updates.
    ''' </summary>
    Private Sub ClearWiedervorlagedatum(GUIDs As clsGUIDCollection)
        Dim Feld As String
        Dim ID_Daten As New System.Text.StringBuilder()

        For Each Feld In GUIDs.Querys
            _App.Database.Execute("UPDATE tblDatenZusatz SET DatumWiedervorlage=NULL WHERE GUID_Daten IN (" & Feld & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
            ' This statement uses the same lock filter as the one above. That keeps a locked
            ' record, whose date was not cleared, from getting a new Date_Changed. Now is
            ' formatted for the OLEDB connection by FormatDate.
            _App.Database.Execute("UPDATE tblDaten SET Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE GUID_Daten IN (" & Feld & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
        Next
        ' Reloads once, after all fragments are processed, so the grid shows the cleared dates and
        ' new change times.
        Call Me.ReloadData(True, "")
    End Sub

End Class
End Namespace
