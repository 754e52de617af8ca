' Turns context-menu clicks on the bird-ringing control into actions on the recovery list
' (Wiederfunde) and on the ringing record of the current observation set
' (Beobachtungen.Beringung). Menu_Clicked reads the clicked item's numeric identifier and
' dispatches on it. Single-record actions take the GUID of the one selected row and call an edit,
' map, code or print helper. Batch actions collect every selected GUID into a clsGUIDCollection,
' whose Querys feed SQL IN clauses. Every database update here excludes rows listed in
' tblLockStatus with ID_Entity 1 and a positive ID_Locktype, and ends with one ReloadData or
' UpdateZusatzData call so the grid shows the new values.
Imports System.Text

Namespace BirdBase.DevEx
Partial Public Class ctlBirdBase
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Attribute"
#End Region

#Region "Events"
#End Region


#Region "Methoden"
    ''' <summary>
    ''' Shared click handler for the menu items. The number returned by clsContextMenu.KennungVon
    ''' selects the branch. Identifiers with no matching Case, and identifiers that are not numeric,
    ''' do nothing.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim KennungMenuItem As Object = Nothing

        KennungMenuItem = NORNERIO.Standard.DevEx.clsContextMenu.KennungVon(sender)
        ' The identifier is cast with CType below, so anything IsNumber rejects must leave before
        ' the Select.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(KennungMenuItem) Then
            Exit Sub
        End If

        ' Per the case comments, 200000-range numbers act on the Wiederfunde list, 300000-range
        ' numbers on the current Beringung, and 500000/600000 numbers on the Nestverweis and alias
        ' selections.
        Select Case CType(KennungMenuItem, Integer)
            Case 200025 '(Wiederfunde)Ringnummer kopieren
                ' LastContextMenuValue is the value under the cursor when the menu opened, not the
                ' row selection. An empty value leaves the clipboard untouched.
                If Me.Wiederfunde.Liste.LastContextMenuValue.Length = 0 Then
                    Exit Sub
                End If
                System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.LastContextMenuValue, ""))
            Case 200001 '(Wiederfunde)Hinzufügen
                ' A new recovery is started from the species ID of the first observation in
                ' Beobachtungen. The second argument is passed as 0.
                Wiederfund_Add(Me.Beobachtungen.First_ID_Art, 0)
            Case 200002 '(Wiederfunde)Bearbeiten
                Dim GUID As String
                ' Single-record actions need exactly one selected row. Both no selection and a
                ' multi-selection exit quietly, with no message.
                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt <> 1 Then
                    Exit Sub
                End If
                ' Row 0's GUID_Daten cell goes through NZ, so a database null becomes "", and then
                ' FormatGUID_Std. A blank result means the row has no usable key, and the action
                ' is dropped.
                GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "GUID_Daten"), "")).ToString)
                If GUID.Trim = "" Then
                    Exit Sub
                End If
                Wiederfund_Edit(GUID)
            Case 200031 '(Wiederfunde)Ort editieren

                Dim GUID As String
                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt <> 1 Then
                    Exit Sub
                End If
                ' Same pattern, but it reads the GUID_Ort column, so the location of the selected
                ' recovery is edited, not the recovery itself.
                GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "GUID_Ort"), "")).ToString)
                If GUID.Trim = "" Then
                    Exit Sub
                End If
                EditOrt(GUID)
            Case 200003 '(Wiederfunde)Löschen
                ' The selection count chooses the dialog. 0 exits, 1 asks in the singular, and 2
                ' or more ask in the plural. Anything but Yes aborts before any record is touched.
                Select Case Me.Wiederfunde.Liste.AnzahlAusgewaehlt
                    Case 0
                        Exit Sub
                    Case 1
                        If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung löschen?", "Möchten Sie die ausgewählte Beobachtung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    Case Else
                        If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtungen löschen?", "Möchten Sie die ausgewählten Beobachtungen wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                End Select

                Dim Beobachtung As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung
                Dim GUID As String

                ' Each selected row is processed on its own. A row with a blank GUID, or one whose
                ' GUID is locked, is skipped silently, so the others are still moved to the trash.
                For i As Integer = 0 To Me.Wiederfunde.Liste.AnzahlAusgewaehlt - 1
                    GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(i, "GUID_Daten"), "")).ToString)
                    If GUID.Trim = "" Then
                        Continue For
                    Else
                        If _App.NetObjects.LockItems.Item_Locked(GUID) Then
                            Continue For
                        Else
                            ' Deletion is a soft delete. The record is loaded, flagged as trash
                            ' and stored again, so it passes through clsBeobachtung's own Store
                            ' logic rather than a direct SQL DELETE.
                            Beobachtung = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(_App, GUID) 'Beobachtung holen und in Papierkorb versenden...
                            Beobachtung.Flag_Trash = True
                            Beobachtung.Store(True)
                        End If
                    End If
                Next

                ' The refresh runs once after the loop, not per record. It also runs when every
                ' row was skipped.
                UpdateZusatzData()
            Case 200004 '(Wiederfunde)Auf Karte
                Dim GUID As String
                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt <> 1 Then
                    Exit Sub
                End If
                GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "GUID_Daten"), "")).ToString)
                If GUID.Trim = "" Then
                    Exit Sub
                End If
                ShowInMap_Wiederfund(GUID)
            Case 200012 '(Wiederfunde)SDF Code anzeigen
                Dim GUID As String
                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt <> 1 Then
                    Exit Sub
                End If
                GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "GUID_Daten"), "")).ToString)
                If GUID.Trim = "" Then
                    Exit Sub
                End If
                ShowCode_SDF(GUID, False)
            Case 200014 '(Wiederfunde)SDF Code kopieren
                Dim GUID As String
                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt <> 1 Then
                    Exit Sub
                End If
                GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "GUID_Daten"), "")).ToString)
                If GUID.Trim = "" Then
                    Exit Sub
                End If
                ShowCode_SDF(GUID, True)
            Case 200013 '(Wiederfunde)Euring Code anzeigen
                Dim GUID As String
                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt <> 1 Then
                    Exit Sub
                End If
                GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "GUID_Daten"), "")).ToString)
                If GUID.Trim = "" Then
                    Exit Sub
                End If
                ShowCode_Euring(GUID)
            Case 200023 '(Wiederfunde)Wiedervorlagedatum
                Dim GUIDs As NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection
                Dim GUID As String

                ' Batch actions gather all selected GUID_Daten values as read, without
                ' FormatGUID_Std, and pass the collection on. With no selection the collection is
                ' empty, and the helper's loop over Querys has nothing to run.
                GUIDs = New NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection(_App)
                For i As Integer = 0 To Me.Wiederfunde.Liste.AnzahlAusgewaehlt - 1
                    GUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(i, "GUID_Daten"), "").ToString
                    GUIDs.Add(GUID)
                Next

                SetWiedervorlagedatum(GUIDs)
            Case 200032 '(Wiederfunde)Qualität setzen
                Dim GUIDs As NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection
                Dim GUID As String

                GUIDs = New NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection(_App)
                For i As Integer = 0 To Me.Wiederfunde.Liste.AnzahlAusgewaehlt - 1
                    GUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(i, "GUID_Daten"), "").ToString
                    GUIDs.Add(GUID)
                Next

                SetQualitaet(GUIDs)
            Case 200024 '(Wiederfunde)Wiedervorlagedatum entfernen
                Dim GUIDs As NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection
                Dim GUID As String

                GUIDs = New NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection(_App)
                For i As Integer = 0 To Me.Wiederfunde.Liste.AnzahlAusgewaehlt - 1
                    GUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(i, "GUID_Daten"), "").ToString
                    GUIDs.Add(GUID)
                Next

                ClearWiedervorlagedatum(GUIDs)
            ' The Bearbeitungsstatus cases differ only in the integer literal handed to the
            ' eBearbeitungsstatus parameter. SetBearbeitungsstatus writes that number unchanged
            ' via CInt.
            Case 200017 '(Wiederfunde)Bearbeitungsstatus auf "konfirmiert" setzen
                Dim GUIDs As NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection
                Dim GUID As String

                GUIDs = New NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection(_App)
                For i As Integer = 0 To Me.Wiederfunde.Liste.AnzahlAusgewaehlt - 1
                    GUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(i, "GUID_Daten"), "").ToString
                    GUIDs.Add(GUID)
                Next

                SetBearbeitungsstatus(GUIDs, 539) 'konfirmiert

            Case 200021 '(Wiederfunde)Bearbeitungsstatus auf "kandidiert" setzen

                Dim GUIDs As NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection
                Dim GUID As String

                GUIDs = New NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection(_App)
                For i As Integer = 0 To Me.Wiederfunde.Liste.AnzahlAusgewaehlt - 1
                    GUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(i, "GUID_Daten"), "").ToString
                    GUIDs.Add(GUID)
                Next

                SetBearbeitungsstatus(GUIDs, 536) 'kandidiert

            Case 200020 '(Wiederfunde)Bearbeitungsstatus auf "detailabrede" setzen

                Dim GUIDs As NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection
                Dim GUID As String

                GUIDs = New NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection(_App)
                For i As Integer = 0 To Me.Wiederfunde.Liste.AnzahlAusgewaehlt - 1
                    GUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(i, "GUID_Daten"), "").ToString
                    GUIDs.Add(GUID)
                Next

                SetBearbeitungsstatus(GUIDs, 535) 'detailabrede

            Case 200019 '(Wiederfunde)Bearbeitungsstatus auf "rückfrage" setzen

                Dim GUIDs As NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection
                Dim GUID As String

                GUIDs = New NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection(_App)
                For i As Integer = 0 To Me.Wiederfunde.Liste.AnzahlAusgewaehlt - 1
                    GUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(i, "GUID_Daten"), "").ToString
                    GUIDs.Add(GUID)
                Next

                SetBearbeitungsstatus(GUIDs, 538) 'rückfrage

            Case 200018 '(Wiederfunde)Bearbeitungsstatus auf "neu" setzen

                Dim GUIDs As NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection
                Dim GUID As String

                GUIDs = New NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection(_App)
                For i As Integer = 0 To Me.Wiederfunde.Liste.AnzahlAusgewaehlt - 1
                    GUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(i, "GUID_Daten"), "").ToString
                    GUIDs.Add(GUID)
                Next

                SetBearbeitungsstatus(GUIDs, 537) 'neu

            Case 300001 '(Beobachtung)Beringung auf Karte
                ' The 300000-range map and copy actions work on Beobachtungen.Beringung, the
                ' ringing record of the current bird, and need no list selection.
                ShowInMap_Beringung()
            Case 300002 '(Beobachtung)Flugstrecke auf Karte
                ShowInMap_Flugstrecke()
            Case 300005 '(Beobachtung)Beringung, Ringnummer kopieren
                ' The clipboard is cleared first. When there is no Beringung, or for 300004 an
                ' empty Aktenzeichen, it ends up empty instead of keeping older content.
                System.Windows.Forms.Clipboard.Clear()
                If Me.Beobachtungen.Beringung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Beobachtungen.Beringung.GUID_Daten, ""))
                End If
            Case 300014 '(Beobachtung)Beringung, BeobachterID kopieren
                System.Windows.Forms.Clipboard.Clear()
                If Me.Beobachtungen.Beringung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Beobachtungen.Beringung.GUID_Beobachter, ""))
                End If
            Case 300015 '(Beobachtung)Beringung, OrtID kopieren
                System.Windows.Forms.Clipboard.Clear()
                If Me.Beobachtungen.Beringung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Beobachtungen.Beringung.GUID_Ort, ""))
                End If
            Case 300004 '(Beobachtung)Beringung, Aktenzeichen kopieren
                System.Windows.Forms.Clipboard.Clear()
                If Me.Beobachtungen.Beringung IsNot Nothing AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Beobachtungen.Beringung.Aktenzeichen, "").ToString <> "" Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Beobachtungen.Beringung.Aktenzeichen, ""))
                End If
            Case 300008 '(Beobachtung)Weibchen
                If Me.Beobachtungen.Beringung IsNot Nothing Then
                    ' ChangeRingnummer's first argument is True for the female items and False for
                    ' the male ones. The second is True when called for the Beringung and False
                    ' when called for a selected Wiederfund row.
                    ChangeRingnummer(True, True, Me.Beobachtungen.Beringung_GUID_Daten)
                End If
            Case 300009 '(Beobachtung)Männchen
                If Me.Beobachtungen.Beringung IsNot Nothing Then
                    ChangeRingnummer(False, True, Me.Beobachtungen.Beringung_GUID_Daten)
                End If
            Case 300010 '(Beobachtung)Beringung, SDF Code anzeigen
                If Me.Beobachtungen.Beringung IsNot Nothing Then
                    ShowCode_SDF(Me.Beobachtungen.Beringung.GUID_Daten, False)
                End If
            Case 300012 '(Beobachtung)Beringung, SDF Code kopieren
                If Me.Beobachtungen.Beringung IsNot Nothing Then
                    ShowCode_SDF(Me.Beobachtungen.Beringung.GUID_Daten, True)
                End If
            Case 300011 '(Beobachtung)Euringcode anzeigen
                If Me.Beobachtungen.Beringung IsNot Nothing Then
                    ShowCode_Euring(Me.Beobachtungen.Beringung.GUID_Daten)
                End If
            Case 200005 '(Wiederfunde)Spaltenauswahl
                ShowColumnSelector()
            Case 200006 '(Wiederfunde)Aktualisieren
                UpdateZusatzData()
            Case 200027 '(Wiederfunde)GUID_Daten kopieren
                Dim GUID As String
                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt = 0 Then
                    Exit Sub
                End If
                ' Unlike the single-record cases, these copy actions accept any non-empty
                ' selection and use only row 0. Because the clipboard is cleared before the blank
                ' check, a blank value leaves it empty.
                System.Windows.Forms.Clipboard.Clear()
                GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "GUID_Daten"), "")).ToString)
                If GUID.Trim = "" Then
                    Exit Sub
                End If
                System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GUID, ""))
            Case 200028 '(Wiederfunde)BeobachterID kopieren
                Dim GUID As String

                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt = 0 Then
                    Exit Sub
                End If
                System.Windows.Forms.Clipboard.Clear()
                GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "GUID_Beobachter"), "")).ToString)
                If GUID.Trim = "" Then
                    Exit Sub
                End If
                System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GUID, ""))
            Case 200029 '(Wiederfunde)OrtID kopieren
                Dim GUID As String

                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt = 0 Then
                    Exit Sub
                End If
                System.Windows.Forms.Clipboard.Clear()
                GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "GUID_Ort"), "")).ToString)
                If GUID.Trim = "" Then
                    Exit Sub
                End If
                System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GUID, ""))
            Case 200026 '(Wiederfunde)Aktenzeichen kopieren
                Dim Aktenzeichen As String

                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt = 0 Then
                    Exit Sub
                End If
                System.Windows.Forms.Clipboard.Clear()
                ' Aktenzeichen is trimmed before both the blank test and the copy, so surrounding
                ' spaces are never placed on the clipboard.
                Aktenzeichen = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "Aktenzeichen"), "").ToString.Trim
                If Aktenzeichen.Trim = "" Then
                    Exit Sub
                End If
                System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Aktenzeichen, ""))
            Case 200009 '(Wiederfunde)Weibchen
                Dim GUID As String
                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt <> 1 Then
                    Exit Sub
                End If
                GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "GUID_Daten"), "")).ToString)
                If GUID.Trim = "" Then
                    Exit Sub
                End If
                ChangeRingnummer(True, False, GUID)
            Case 200010 '(Wiederfunde)Männchen
                Dim GUID As String
                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt <> 1 Then
                    Exit Sub
                End If
                GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "GUID_Daten"), "")).ToString)
                If GUID.Trim = "" Then
                    Exit Sub
                End If
                ChangeRingnummer(False, False, GUID)
            Case 200007 '(Wiederfunde)Briefvordruck erzeugen...
                Dim GUID As String
                If Me.Wiederfunde.Liste.AnzahlAusgewaehlt <> 1 Then
                    Exit Sub
                End If
                GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(0, "GUID_Daten"), "")).ToString)
                If GUID.Trim = "" Then
                    Exit Sub
                End If
                ShowPDF_Briefdruck(GUID)
            Case 200008 '(Wiederfunde)Alle als gedruckt markieren
                ' Despite the "Alle" wording, SetFlagGedruckt only goes through the currently
                ' selected rows.
                SetFlagGedruckt(True)
            Case 200011 '(Wiederfunde)Alle als nicht gedruckt markieren
                SetFlagGedruckt(False)
            Case 400002
                ' ShowArtensteckbrief is raised only when a Beringung exists and its ID_Art is
                ' positive, so a 0 species ID never reaches listeners.
                If Me.Beobachtungen.HasBeringung Then
                    If Me.Beobachtungen.Beringung.ID_Art > 0 Then
                        RaiseEvent ShowArtensteckbrief(Me.Beobachtungen.Beringung.ID_Art)
                    End If
                End If
            Case 500001 '(Beobachtung)Zum ausgewählten Nestverweis springen
                GotoSelectedNestverweis()
            Case 500002 '(Beobachtung)ausgewählten Nestverweis löschen
                DeleteSelectedNestverweis()
            Case 600001 '(Beobachtung)ausgewählten Beringungsalias bearbeiten
                EditSelectedAlias()
            Case 600002 '(Beobachtung)ausgewählten Beringungsalias als Ringnummer setzen
                SetSelectedAliasAsRingnummer()
        End Select
    End Sub

    ''' <summary>
    ''' Removes the resubmission date (Wiederedate DatumWiedervorlage) from every unlocked record in
    ''' the collection and stamps those records as changed.
    ''' </summary>
    Private Sub ClearWiedervorlagedatum(ByVal GUIDs As NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection)
        Dim SB As New System.Text.StringBuilder

        ' Querys yields the collection's GUIDs as ready-made lists for an IN clause, possibly
        ' split into several chunks. Each chunk gets the same pair of statements.
        For Each Abfrage As String In GUIDs.Querys
            _App.Database.Execute("UPDATE tblDatenZusatz SET DatumWiedervorlage=NULL " &
                                  "WHERE GUID_Daten IN (" & Abfrage & ")" & " " &
                                  "AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

            ' The second statement uses the same lock filter as the first, so Date_Changed is
            ' bumped only on the rows whose tblDatenZusatz value was actually cleared. Now is
            ' evaluated per chunk.
            _App.Database.Execute("UPDATE tblDaten SET Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & " " &
                                  "WHERE GUID_Daten IN (" & Abfrage & ")" & " " &
                                  "AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

        Next

        ' One reload after all chunks makes the grid show the cleared dates.
        Me.ReloadData(True, "")
    End Sub

    ''' <summary>
    ''' Asks the user for one quality entry and writes its ID_Qualitaet to every unlocked selected
    ''' record, together with a fresh Date_Changed.
    ''' </summary>
    Private Sub SetQualitaet(ByVal GUIDs As NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection)
        Dim SB As New System.Text.StringBuilder
        Dim DT As System.Data.DataTable
        Dim GUID_Qualitaet As Integer

        Using DLG = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
            ' The wait cursor is set before the Fundqualitaet dataset is loaded. It has to be
            ' reset on both the cancel path and the normal end, which is why that reset appears
            ' twice.
            Me.UseWaitCursor = True
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            DT = _App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Fundqualitaet, True, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddin.Beringung)
            _App.NetObjects.Functions.SetStyle_ListSearch(DLG, _App)
            With DLG
                ' ID_Qualitaet is the key that SelectedValue returns. It is excluded from
                ' searching and hidden, so the user searches and sees only the Qualitaet text.
                .ExcludeSearchColumns.Clear()
                .ExcludeSearchColumns.Add("ID_Qualitaet")

                .Datatable = DT
                .IndexColumn = "ID_Qualitaet"
                .HeaderTitle = "Qualität auswählen"
                .Text = _App.Version.AppTitle
                .ShowIndexColumn = False

                .VisibleColumns.Clear()
                .VisibleColumns.Add("Qualitaet")

                .MultiSelect = False
            End With

            ' Cancel leaves the database untouched and returns before the reload. The Using block
            ' still disposes the dialog.
            If DLG.ShowDialog(Me) <> DialogResult.OK Then
                Me.UseWaitCursor = False
                Me.Cursor = System.Windows.Forms.Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If

            ' SelectedValue comes from the IndexColumn, ID_Qualitaet, so it is cast straight to
            ' the integer ID written below.
            GUID_Qualitaet = CInt(DLG.SelectedValue)

            For Each Abfrage As String In GUIDs.Querys
                _App.Database.Execute("UPDATE tblDaten" & " " &
                                      "SET ID_Qualitaet=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(GUID_Qualitaet) & "," & " " &
                                      "Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & " " &
                                      "WHERE GUID_Daten IN (" & Abfrage & ")" & " " &
                                      "AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
            Next
        End Using

        ' The reload runs after the dialog is disposed, and only on the OK path.
        Me.ReloadData(True, "")

        Me.UseWaitCursor = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Lets the user pick a resubmission date and writes it to tblDatenZusatz for every unlocked
    ''' record in the collection, also bumping Date_Changed in tblDaten.
    ''' </summary>
    Private Sub SetWiedervorlagedatum(ByVal GUIDs As NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection)
        Dim SB As New System.Text.StringBuilder
        Dim Datum As String

        Using DLG = New NORNERIO.Standard.Components.Forms.DevEx.frmDatePicker
            Datum = ""

            With DLG
                ' Dates before today cannot be picked. If the current year is Y, the latest
                ' selectable day is 31 December of Y+10.
                .MinDate = Now.Date
                .MaxDate = New System.DateTime(Now.Year + 10, 12, 31)
                .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
                .StartPosition = FormStartPosition.CenterScreen
                .Text = "Wiedervorlagedatum setzen"
                If .ShowDialog(Me) = DialogResult.OK Then
                    ' The chosen date is turned into a literal for the OLEDB connection, ready to
                    ' be concatenated into the SQL. Datum stays "" when the dialog is not
                    ' confirmed.
                    Datum = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(DLG.Datum, _App.Database.OLEDBConnection)
                End If
            End With

            ' An empty Datum is the cancel signal. The method returns before any update and also
            ' skips the reload.
            If Datum = "" Then
                Exit Sub
            End If

            For Each Abfrage As String In GUIDs.Querys
                _App.Database.Execute("UPDATE tblDatenZusatz SET DatumWiedervorlage=" & Datum & " " &
                                      "WHERE GUID_Daten IN (" & Abfrage & ")" & " " &
                                      "AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

                _App.Database.Execute("UPDATE tblDaten SET Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & " " &
                                      "WHERE GUID_Daten IN (" & Abfrage & ")" & " " &
                                      "AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")


            Next
        End Using

        Me.ReloadData(True, "")
    End Sub

    ''' <summary>
    ''' Writes one Bearbeitungsstatus value to tblDatenZusatz for each unlocked record in the
    ''' collection, then updates the change date in tblDaten with the same filter.
    ''' </summary>
    Private Sub SetBearbeitungsstatus(ByVal GUIDs As NORNERIO.MultiBaseCS.BaseClasses.clsGUIDCollection, ByVal NewValue As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBearbeitungsstatus)
        Dim SB As New System.Text.StringBuilder

        For Each Abfrage As String In GUIDs.Querys
            ' The enum value is written as its integer, so the numbers passed by the menu cases
            ' are what the table stores.
            _App.Database.Execute("UPDATE tblDatenZusatz SET ID_Bearbeitungsstatus=" & CInt(NewValue) & " " &
                                  "WHERE GUID_Daten IN (" & Abfrage & ")" & " " &
                                  "AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")

            _App.Database.Execute("UPDATE tblDaten SET Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & " " &
                                  "WHERE GUID_Daten IN (" & Abfrage & ")" & " " &
                                  "AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
        Next

        ' The reload runs even when every record was locked and nothing changed.
        Me.ReloadData(True, "")
    End Sub

    ''' <summary>
    ''' Sets or clears Zusatz.Flag_Benachrichtigt on each selected, unlocked recovery through the
    ''' clsBeobachtung object rather than raw SQL. The printed-status display is refreshed after
    ''' each stored record.
    ''' </summary>
    Private Sub SetFlagGedruckt(ByVal NewValue As System.Boolean)
        Dim Beobachtung As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung
        Dim GUID_Daten As String

        For i As Integer = 0 To Me.Wiederfunde.Liste.AnzahlAusgewaehlt - 1
            GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Wiederfunde.Liste.AusgewaehlterWert(i, "GUID_Daten"), "")).ToString)
            If GUID_Daten.Trim = "" Then
                Continue For
            Else
                ' Locked records are skipped without notice, just as in the delete branch, so a
                ' partly locked selection is only partly changed.
                If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then
                    Continue For
                Else
                    Beobachtung = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(_App, GUID_Daten)
                    Beobachtung.Zusatz.Flag_Benachrichtigt = NewValue
                    ' Store(True) is called before UpdateDruckstatus, so the status refresh sees
                    ' the value that was just saved.
                    Beobachtung.Store(True)
                    Me.Beobachtungen.UpdateDruckstatus(False)
                End If
            End If
        Next

        ' A final reload shows the changed flags in the list, including when every row was
        ' skipped.
        Me.ReloadData(True, "")
    End Sub
#End Region

End Class
End Namespace
