' Finds records of one chosen catalogue table that nothing else references, and either hides them
' or marks them deleted. A combo-box dialog picks the table. One SELECT then returns every
' candidate row with reference counts, and a loop over those rows collects the formatted GUIDs of
' rows whose counts are all zero. For observers, a second query per otherwise unused row also
' checks references through its Zentrale value. The collected GUIDs are joined into IN lists and
' written back by UPDATE statements in batches bounded by DataBase.MaxQueryLength, and the summed
' affected-row count chooses the final message.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Partial Public Class clsDataMaintenance

#Region " Methods "

    ''' <summary>
    ''' SetInvisible selects the mode: True clears only Flag_Visible, False also sets Flag_Deleted.
    ''' Every path returns True, including a cancelled dialog, a choice of 0, a non-numeric choice
    ''' and a user abort. The result therefore never tells callers whether anything changed.
    ''' </summary>
    Private Function DoWork_DeleteNoUsedItems(ByVal SetInvisible As Boolean) As Boolean
        Dim objFrmBereich As NORNERIO.Standard.Components.Forms.DevEx.frmInput
        Dim objSQL As New System.Text.StringBuilder
        ' Holds one formatted GUID per unused row. The selected Case fills it and the batching
        ' loop consumes it, so its count sets the range of the second progress run.
        Dim colItemsToDelete As New List(Of String)
        Dim dstItems, dstZentrale As DataSet
        ' Holds the single formatted GUID of the observer under test, used in the WHERE clause of
        ' the Zentrale follow-up query.
        Dim strSourceGUIDList As String = ""
        ' The column and table used in the final UPDATE. Each Case sets them at its end; if no
        ' Case matches they stay empty, but then the list is empty too and no UPDATE is built.
        Dim strTargetAlias As String = ""
        ' Holds the observer's trimmed, upper-cased Zentrale value; an empty value skips the
        ' follow-up query.
        Dim strSourceGUID As String = ""
        Dim strTargetTable As String = ""
        ' Running total of rows changed by the UPDATE batches. This total, not
        ' colItemsToDelete.Count, decides whether and which final message appears.
        Dim lngVisibleRows As Integer = 0
        Dim lngAffectedRows As Integer = 0
        Dim strUpdate As String = ""
        ' Shared by every loop in the method and never reset between them, so the first UI pump in
        ' a later loop can come earlier than eleven rows.
        Dim intProgressIntervall As Integer = 0

        objFrmBereich = New NORNERIO.Standard.Components.Forms.DevEx.frmInput
        With objFrmBereich
            .Text = _App.Version.AppTitle
            If SetInvisible Then
                .HeaderText = "Nicht verwendete Elemente ausblenden"
            Else
                .HeaderText = "Nicht verwendete Elemente löschen"
            End If
            .Label = "Bereich auswählen:"
            .LabelWidth = 150
            .IsLabelVisible = True
            .InputType = NORNERIO.Standard.Components.Forms.DevEx.frmInput.eInputType.ComboBox
            ' The keys 19, 22, 59 and 94 are the values matched by the Select Case below. Key 0 is
            ' the no-choice entry, which ends the method without doing any work.
            .AddItem(0, "- keine Auswahl -")
            .AddItem(19, "Atlas")
            .AddItem(22, "Beobachter")
            .AddItem(59, "Herkunft")
            .AddItem(94, "Sammlung")
            .Value = CStr(0)
        End With
        ' The progress control is hidden while the modal dialog is open. It is shown again only
        ' after a usable choice.
        If Not Me.Progress Is Nothing Then Me.Progress.Visible = False
        If objFrmBereich.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' A choice of 0, or a value that fails IsNumber, returns True at once, so no query
            ' runs and the database stays untouched.
            If objFrmBereich.Value.Trim = "0" Then
                Return True
            Else
                If Not IsNumber(objFrmBereich.Value.Trim) Then
                    Return True
                End If
            End If
            If Not Me.Progress Is Nothing Then Me.Progress.Visible = True

            ' Each Case builds its candidate query, fills colItemsToDelete and names the target
            ' column and table. A numeric value that matches no Case leaves the list empty, so the
            ' batch loop runs zero times and no message appears.
            Select Case CType(objFrmBereich.Value.Trim, Integer)
                Case 19
                    ' The correlated subquery counts tblDaten rows for each atlas, so a row with
                    ' Anzahl 0 has no data referencing it.
                    objSQL.Append("SELECT tblAtlas.GUID_Atlas, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblDaten WHERE GUID_Atlas=tblAtlas.GUID_Atlas) AS Anzahl ")
                    objSQL.Append("FROM tblAtlas ")
                    ' In hide mode, rows that are already invisible are left out, so they are
                    ' neither checked nor counted again. In delete mode, hidden but undeleted rows
                    ' are still candidates.
                    If SetInvisible Then
                        objSQL.Append("WHERE Flag_Deleted=0 AND Flag_Visible=1")
                    Else
                        objSQL.Append("WHERE Flag_Deleted=0")
                    End If
                    dstItems = Me.DataBase.GetDataset(objSQL.ToString)
                    ' The bar range equals the candidate row count, so each PerformStep advances
                    ' one row. With zero rows the loop below is skipped and the list stays empty.
                    If Not Me.Progress Is Nothing Then
                        With Me.Progress
                            .InfoText = "Atlanten werden geprüft... Bitte warten..."
                            .MinValue = 0
                            .MaxValue = dstItems.Tables(0).Rows.Count
                            .Value = 0
                            .IsShowMarquee = False
                            .AllowCancel = True
                        End With
                    End If
                    For Each objRow As DataRow In dstItems.Tables(0).Rows
                        If Not Me.Progress Is Nothing Then
                            Me.Progress?.PerformStep()
                            ' A cancel request asks for confirmation. On Yes, LogAction is raised
                            ' and the method returns before any UPDATE, so none of the rows
                            ' collected so far are written.
                            If Me.Progress.IsCancelClicked Then
                                If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    RaiseEvent LogAction("DoWork_DeleteNoUsedItems: Datenpflege abgebrochen (Benutzerabbruch)")
                                    Return True
                                Else
                                    ' On No the flag is reset; otherwise the prompt would reappear
                                    ' on the very next row.
                                    Me.Progress.IsCancelClicked = False
                                End If
                            End If
                            ' The counter must reach 11 before DoEvents runs and the counter
                            ' resets. The UI therefore pumps messages about every eleventh row,
                            ' which keeps the cancel button responsive.
                            intProgressIntervall += 1
                            If intProgressIntervall > 10 Then
                                System.Windows.Forms.Application.DoEvents()
                                intProgressIntervall = 0
                            End If
                        End If
                        ' A positive count means the atlas is still referenced, so only rows with
                        ' a zero count reach the Else branch.
                        If NZ(objRow("Anzahl"), 0) > 0 Then
                            ' Atlas wird verwendet - überspringen...
                        Else
                            ' The GUID is formatted for the OLEDB connection so the strings can
                            ' later be joined directly into the IN list of the UPDATE.
                            colItemsToDelete.Add(FormatGUID(NZ(objRow("GUID_Atlas"), "").ToString, DataBase.OLEDBConnection, ",", True))
                        End If
                    Next
                    ' Set after the loop, so both values name the table that the collected GUIDs
                    ' belong to.
                    strTargetAlias = "GUID_Atlas"
                    strTargetTable = "tblAtlas"
                Case 22
                    ' Each aliased subquery counts references from one table and column. The
                    ' ElseIf chain below skips the observer if any count is above zero, testing in
                    ' the listed order and stopping at the first hit.
                    objSQL.Append("SELECT tblBeobachter.GUID_Beobachter, tblBeobachter.Zentrale, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblDaten WHERE GUID_Beobachter=tblBeobachter.GUID_Beobachter) AS Anzahl_Beobachter_Daten, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblDaten WHERE GUID_Bestimmer=tblBeobachter.GUID_Beobachter) AS Anzahl_Bestimmer_Daten, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblTrash WHERE GUID_Beobachter=tblBeobachter.GUID_Beobachter) AS Anzahl_Beobachter_Trash, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblTrash WHERE GUID_Bestimmer=tblBeobachter.GUID_Beobachter) AS Anzahl_Bestimmer_Trash, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblGeometrie WHERE GUID_Betreuer=tblBeobachter.GUID_Beobachter) AS Anzahl_Betreuer, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblGeometrie WHERE GUID_Paechter=tblBeobachter.GUID_Beobachter) AS Anzahl_Paechter, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblGeometrie WHERE GUID_Bearbeiter=tblBeobachter.GUID_Beobachter) AS Anzahl_Bearbeiter, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblGeometrie WHERE GUID_Eigentuemer=tblBeobachter.GUID_Beobachter) AS Anzahl_Eigentuemer, ")
                    ' tblBeobachter is joined to itself under the alias A, so these two counts are
                    ' other observers that point to this one.
                    objSQL.Append("(SELECT COUNT(*) FROM tblBeobachter A WHERE A.GUID_VerweisBeobachter=tblBeobachter.GUID_Beobachter) AS Anzahl_VerweisBeobachter, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblBeobachter A WHERE A.GUID_Ansprechberinger=tblBeobachter.GUID_Beobachter) AS Anzahl_Ansprechberinger, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblFFHBewertung WHERE GUID_Beobachter=tblBeobachter.GUID_Beobachter) AS Anzahl_FFH_Beobachter, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblFFHLRTBewertung WHERE GUID_Beobachter=tblBeobachter.GUID_Beobachter) AS Anzahl_FFH_LRT_Beobachter, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblAufnahme WHERE GUID_Beobachter=tblBeobachter.GUID_Beobachter) AS Anzahl_Beobachter_Aufnahme, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblBeobachterLizenzen WHERE GUID_Beobachter=tblBeobachter.GUID_Beobachter) AS Anzahl_BeobachterLizenzen, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblBeobachterMapping WHERE GUID_Beobachter=tblBeobachter.GUID_Beobachter) AS Anzahl_BeobachterMapping, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblImporte WHERE GUID_Beobachter=tblBeobachter.GUID_Beobachter) AS Anzahl_Importe, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblRingausgabe WHERE GUID_Beobachter=tblBeobachter.GUID_Beobachter) AS Anzahl_Ringausgabe, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblRinge WHERE GUID_Beobachter=tblBeobachter.GUID_Beobachter) AS Anzahl_Ringe, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblRinge WHERE GUID_Beobachter_Alt=tblBeobachter.GUID_Beobachter) AS Anzahl_Ringe_Alt ")
                    objSQL.Append("FROM tblBeobachter ")
                    ' Observers that have a tblLockStatus entry with ID_Entity 3 and any
                    ' ID_Locktype above 0 are never candidates. The flag filter is appended with
                    ' AND because this clause already opens the WHERE.
                    objSQL.Append("WHERE NOT tblBeobachter.GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0) ")
                    If SetInvisible Then
                        objSQL.Append("AND Flag_Deleted=0 AND Flag_Visible=1")
                    Else
                        objSQL.Append("AND Flag_Deleted=0")
                    End If
                    dstItems = Me.DataBase.GetDataset(objSQL.ToString)
                    If Not Me.Progress Is Nothing Then
                        With Me.Progress
                            .InfoText = "Beobachter werden geprüft... Bitte warten..."
                            .MinValue = 0
                            .MaxValue = dstItems.Tables(0).Rows.Count
                            .Value = 0
                            .IsShowMarquee = False
                            .AllowCancel = True
                        End With
                    End If
                    ' Same progress, cancel and UI-pump handling as in the atlas loop, with the
                    ' counter carrying over its value.
                    For Each objRow As DataRow In dstItems.Tables(0).Rows
                        If Not Me.Progress Is Nothing Then
                            Me.Progress?.PerformStep()
                            If Me.Progress.IsCancelClicked Then
                                If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    RaiseEvent LogAction("DoWork_DeleteNoUsedItems: Datenpflege abgebrochen (Benutzerabbruch)")
                                    Return True
                                Else
                                    Me.Progress.IsCancelClicked = False
                                End If
                            End If
                            intProgressIntervall += 1
                            If intProgressIntervall > 10 Then
                                System.Windows.Forms.Application.DoEvents()
                                intProgressIntervall = 0
                            End If
                        End If

                        ' Checken, ob der Beobachter irgendwo verwendet wird...
                        If NZ(objRow("Anzahl_Beobachter_Daten"), 0) > 0 Then
                            ' Beobachter wird als Beobachter in Daten verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Bestimmer_Daten"), 0) > 0 Then
                            ' Beobachter wird als Bestimmer in Daten verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Beobachter_Trash"), 0) > 0 Then
                            ' Beobachter wird als Beobachter in Trash verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Bestimmer_Trash"), 0) > 0 Then
                            ' Beobachter wird als Bestimmer in Trash verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Betreuer"), 0) > 0 Then
                            ' Beobachter wird als Betreuer verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Paechter"), 0) > 0 Then
                            ' Beobachter wird als Pächter verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Bearbeiter"), 0) > 0 Then
                            ' Beobachter wird als Bearbeiter verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Eigentuemer"), 0) > 0 Then
                            ' Beobachter wird als Eigentümer verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_VerweisBeobachter"), 0) > 0 Then
                            ' Beobachter wird als Verweis-Beobachter verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Ansprechberinger"), 0) > 0 Then
                            ' Beobachter wird als Ansprechberinger verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_FFH_Beobachter"), 0) > 0 Then
                            ' Beobachter wird in FFH-Bewertungen verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_FFH_LRT_Beobachter"), 0) > 0 Then
                            ' Beobachter wird in FFH-LRT-Bewertungen verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Beobachter_Aufnahme"), 0) > 0 Then
                            ' Beobachter wird in Aufnahmen verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_BeobachterLizenzen"), 0) > 0 Then
                            ' Beobachter wird in Lizenzen verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_BeobachterMapping"), 0) > 0 Then
                            ' Beobachter wird im Mapping verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Importe"), 0) > 0 Then
                            ' Beobachter wird in Importen verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Ringausgabe"), 0) > 0 Then
                            ' Beobachter wird als Ringausgabeberechtigter verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Ringe"), 0) > 0 Then
                            ' Beobachter wird als Besitzer der Ringe verwendet - überspringen...
                        ElseIf NZ(objRow("Anzahl_Ringe_Alt"), 0) > 0 Then
                            ' Beobachter wird als Altbeobachter bei der Umberingung verwendet - überspringen...
                        Else
                            ' Reached only when all 19 count columns of the row are zero.
                            strSourceGUIDList = FormatGUID(NZ(objRow("GUID_Beobachter"), "").ToString, DataBase.OLEDBConnection, ",", True)
                            ' The Zentrale value is trimmed and upper-cased before use. An empty
                            ' value means no further check, and the observer is collected
                            ' directly.
                            strSourceGUID = NZ(objRow("Zentrale"), "").ToString.Trim.ToUpper
                            If strSourceGUID <> "" Then
                                ' Checken, ob der Beobachter über Zentrale verwendet wird...
                                objSQL.Clear()
                                ' objSQL is reused here. The candidate query has already run, so
                                ' the builder is rebuilt for each qualifying observer and cleared
                                ' again before batching.
                                objSQL.Append("SELECT GUID_Beobachter, ")
                                ' Single quotes in the Zentrale value are doubled so the value
                                ' stays inside the SQL string literal.
                                objSQL.Append($"(SELECT COUNT(*) FROM tblBeobachter WHERE Alias_Zentrale='{strSourceGUID.Replace("'", "''")}') AS Anzahl_Alias_Zentrale, ")
                                objSQL.Append($"(SELECT COUNT(*) FROM tblBeobachter WHERE Verweis_Zentrale='{strSourceGUID.Replace("'", "''")}') AS Anzahl_Verweis_Zentrale, ")
                                objSQL.Append($"(SELECT COUNT(*) FROM tblRingnummerAlias WHERE Alias_Zentrale='{strSourceGUID.Replace("'", "''")}') AS Anzahl_RingnummerAlias_Alias, ")
                                objSQL.Append($"(SELECT COUNT(*) FROM tblRingnummerAlias WHERE Zentrale='{strSourceGUID.Replace("'", "''")}') AS Anzahl_RingnummerAlias_Zentrale ")
                                ' The outer SELECT returns the one row of the observer just read
                                ' from tblBeobachter, so Rows(0) carries the four Zentrale counts.
                                objSQL.Append($"FROM tblBeobachter WHERE GUID_Beobachter={strSourceGUIDList}")
                                dstZentrale = Me.DataBase.GetDataset(objSQL.ToString)

                                ' A non-zero count in any of the four columns means the Zentrale
                                ' value is referenced elsewhere, so the observer is skipped.
                                If NZ(dstZentrale.Tables(0).Rows(0)("Anzahl_Alias_Zentrale"), 0) > 0 Then
                                    ' Beobachter wird über Alias-Zentrale verwendet - überspringen...
                                ElseIf NZ(dstZentrale.Tables(0).Rows(0)("Anzahl_Verweis_Zentrale"), 0) > 0 Then
                                    ' Beobachter wird über Verweis-Zentrale verwendet - überspringen...
                                ElseIf NZ(dstZentrale.Tables(0).Rows(0)("Anzahl_RingnummerAlias_Alias"), 0) > 0 Then
                                    ' Beobachter wird in der Ringnummern-Alias verwendet - überspringen...
                                ElseIf NZ(dstZentrale.Tables(0).Rows(0)("Anzahl_RingnummerAlias_Zentrale"), 0) > 0 Then
                                    ' Beobachter wird in der Ringnummern-Alias verwendet - überspringen...
                                Else
                                    ' Collected only when both the 19 direct counts and the four
                                    ' Zentrale counts are zero.
                                    colItemsToDelete.Add(FormatGUID(NZ(objRow("GUID_Beobachter"), "").ToString, DataBase.OLEDBConnection, ",", True))
                                End If
                            Else
                                ' Without a Zentrale value the direct counts alone decide, and
                                ' those were already all zero.
                                colItemsToDelete.Add(FormatGUID(NZ(objRow("GUID_Beobachter"), "").ToString, DataBase.OLEDBConnection, ",", True))
                            End If
                        End If
                    Next
                    strTargetAlias = "GUID_Beobachter"
                    strTargetTable = "tblBeobachter"
                Case 59
                    objSQL.Append("SELECT tblHerkunft.GUID_Herkunft, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblDaten WHERE GUID_Herkunft=tblHerkunft.GUID_Herkunft) AS Anzahl ")
                    objSQL.Append("FROM tblHerkunft ")
                    ' As with observers, locked rows are excluded, here by ID_Entity 4. The flag
                    ' filter joins the open WHERE clause with AND.
                    objSQL.Append("WHERE NOT tblHerkunft.GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0) ")
                    If SetInvisible Then
                        objSQL.Append("AND Flag_Deleted=0 AND Flag_Visible=1")
                    Else
                        objSQL.Append("AND Flag_Deleted=0")
                    End If
                    dstItems = Me.DataBase.GetDataset(objSQL.ToString)
                    If Not Me.Progress Is Nothing Then
                        With Me.Progress
                            .InfoText = "Herkünfte werden geprüft... Bitte warten..."
                            .MinValue = 0
                            .MaxValue = dstItems.Tables(0).Rows.Count
                            .Value = 0
                            .IsShowMarquee = False
                            .AllowCancel = True
                        End With
                    End If
                    For Each objRow As DataRow In dstItems.Tables(0).Rows
                        If Not Me.Progress Is Nothing Then
                            Me.Progress?.PerformStep()
                            If Me.Progress.IsCancelClicked Then
                                If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    RaiseEvent LogAction("DoWork_DeleteNoUsedItems: Datenpflege abgebrochen (Benutzerabbruch)")
                                    Return True
                                Else
                                    Me.Progress.IsCancelClicked = False
                                End If
                            End If
                            intProgressIntervall += 1
                            If intProgressIntervall > 10 Then
                                System.Windows.Forms.Application.DoEvents()
                                intProgressIntervall = 0
                            End If
                        End If
                        ' A zero count in tblDaten alone marks the origin as unused.
                        If NZ(objRow("Anzahl"), 0) > 0 Then
                            ' Herkunft wird verwendet - überspringen...
                        Else
                            colItemsToDelete.Add(FormatGUID(NZ(objRow("GUID_Herkunft"), "").ToString, DataBase.OLEDBConnection, ",", True))
                        End If
                    Next
                    strTargetAlias = "GUID_Herkunft"
                    strTargetTable = "tblHerkunft"
                Case 94
                    ' Like atlases, collections are filtered by the flags only, with no lock
                    ' check, and only tblDaten references are counted.
                    objSQL.Append("SELECT tblSammlung.GUID_Sammlung, ")
                    objSQL.Append("(SELECT COUNT(*) FROM tblDaten WHERE GUID_Sammlung=tblSammlung.GUID_Sammlung) AS Anzahl ")
                    objSQL.Append("FROM tblSammlung ")
                    If SetInvisible Then
                        objSQL.Append("WHERE Flag_Deleted=0 AND Flag_Visible=1")
                    Else
                        objSQL.Append("WHERE Flag_Deleted=0")
                    End If
                    dstItems = Me.DataBase.GetDataset(objSQL.ToString)
                    If Not Me.Progress Is Nothing Then
                        With Me.Progress
                            .InfoText = "Sammlungen werden geprüft... Bitte warten..."
                            .MinValue = 0
                            .MaxValue = dstItems.Tables(0).Rows.Count
                            .Value = 0
                            .IsShowMarquee = False
                            .AllowCancel = True
                        End With
                    End If
                    For Each objRow As DataRow In dstItems.Tables(0).Rows
                        If Not Me.Progress Is Nothing Then
                            Me.Progress?.PerformStep()
                            If Me.Progress.IsCancelClicked Then
                                If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    RaiseEvent LogAction("DoWork_DeleteNoUsedItems: Datenpflege abgebrochen (Benutzerabbruch)")
                                    Return True
                                Else
                                    Me.Progress.IsCancelClicked = False
                                End If
                            End If
                            intProgressIntervall += 1
                            If intProgressIntervall > 10 Then
                                System.Windows.Forms.Application.DoEvents()
                                intProgressIntervall = 0
                            End If
                        End If
                        If NZ(objRow("Anzahl"), 0) > 0 Then
                            ' Sammlung wird verwendet - überspringen...
                        Else
                            colItemsToDelete.Add(FormatGUID(NZ(objRow("GUID_Sammlung"), "").ToString, DataBase.OLEDBConnection, ",", True))
                        End If
                    Next
                    strTargetAlias = "GUID_Sammlung"
                    strTargetTable = "tblSammlung"
            End Select
            ' The builder still holds the last SELECT text. It must be cleared because it now
            ' accumulates the comma-separated GUID list of the current batch.
            objSQL.Clear()
            If Not Me.Progress Is Nothing Then
                With Me.Progress
                    .InfoText = "Elemente werden verarbeitet... Bitte warten..."
                    .MinValue = 0
                    ' The second progress run counts collected GUIDs, not database rows.
                    .MaxValue = colItemsToDelete.Count
                    .Value = 0
                    .IsShowMarquee = False
                    .AllowCancel = True
                End With
            End If
            ' Example with a large MaxQueryLength and three GUIDs a, b, c: the list grows to a,
            ' then a,b, and at the last index one UPDATE runs with IN (a,b,c). With a small limit,
            ' a batch is sent as soon as the list grows past the limit, so a list can exceed it by
            ' one GUID and its separator.
            For i As Integer = 0 To colItemsToDelete.Count - 1
                If Not Me.Progress Is Nothing Then
                    Me.Progress?.PerformStep()
                    If Me.Progress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            RaiseEvent LogAction("DoWork_DeleteNoUsedItems: Datenpflege abgebrochen (Benutzerabbruch)")
                            ' Exit For leaves without another UPDATE. Batches already executed
                            ' stay applied, GUIDs gathered since the last batch are not written,
                            ' and the message below reports only the rows changed so far.
                            Exit For
                        Else
                            Me.Progress.IsCancelClicked = False
                        End If
                    End If
                    intProgressIntervall += 1
                    If intProgressIntervall > 10 Then
                        System.Windows.Forms.Application.DoEvents()
                        intProgressIntervall = 0
                    End If
                End If
                ' A comma goes only between entries, because the builder is empty at the start of
                ' each batch.
                If objSQL.Length > 0 Then objSQL.Append(",")
                objSQL.Append(colItemsToDelete(i))
                ' The limit is checked against the GUID list alone, not the whole UPDATE text. The
                ' last index always sends whatever remains, so no collected GUID is left out on a
                ' normal run.
                If objSQL.Length > DataBase.MaxQueryLength Or i = colItemsToDelete.Count - 1 Then
                    ' Hide mode clears only Flag_Visible, while delete mode also sets
                    ' Flag_Deleted. The trailing condition restricts each UPDATE to rows not yet
                    ' in the target state, so a row changed since the scan is not counted again.
                    ' Date_Changed gets the current time, formatted for the connection, when each
                    ' batch is built.
                    If SetInvisible Then
                        ' Elemente ausblenden...
                        strUpdate = "UPDATE " & strTargetTable & " " &
                            "SET Flag_Visible=0, " &
                            "Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection, True) & " " &
                            "WHERE " & strTargetAlias & " IN (" & objSQL.ToString & ") " &
                            "AND Flag_Visible=1"
                    Else
                        ' Elemente löschen...
                        strUpdate = "UPDATE " & strTargetTable & " " &
                            "SET Flag_Visible=0, Flag_Deleted=1, " &
                            "Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection, True) & " " &
                            "WHERE " & strTargetAlias & " IN (" & objSQL.ToString & ") " &
                            "AND Flag_Deleted=0"
                    End If
                    ' Each batch runs on the class's OLEDB connection and current transaction with
                    ' its command timeout. The affected-row count it returns is added to the
                    ' total.
                    lngAffectedRows = _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strUpdate, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                    lngVisibleRows += lngAffectedRows
                    ' Clearing here starts the next batch with an empty list, which the comma
                    ' check above relies on.
                    objSQL.Clear()
                End If
            Next
            ' Reached both after a normal end of the loop and after Exit For.
            If Not Me.Progress Is Nothing Then Me.Progress.Visible = False
            ' No message appears when no row changed, for example when every candidate is still in
            ' use or the user aborted before the first batch.
            If lngVisibleRows > 0 Then
                If SetInvisible Then
                    ' The total selects singular or plural text; for example, 3 changed rows give
                    ' the plural message containing 3.
                    If lngVisibleRows = 1 Then
                        MessageBox.Show("Es wurde 1 nicht verwendetes Element ausgeblendet.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Else
                        MessageBox.Show("Es wurden " & lngVisibleRows & " nicht verwendete Elemente ausgeblendet.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End If
                Else
                    If lngVisibleRows = 1 Then
                        MessageBox.Show("Es wurde 1 nicht verwendetes Element gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Else
                        MessageBox.Show("Es wurden " & lngVisibleRows & " nicht verwendete Elemente gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End If
                End If
            End If
            ' Success is reported as True whatever the row count.
            Return True
        Else
            ' Closing the area dialog without OK also returns True and changes nothing.
            Return True
        End If
    End Function

#End Region

End Class
