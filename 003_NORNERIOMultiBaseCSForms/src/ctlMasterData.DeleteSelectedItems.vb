' Deletes, or for free-text fields rewrites, the master-data entries selected in the grid, using
' the one Select Case branch that matches Me.Type. The record branches build an item object from
' each selected row's GUID or integer ID. Depending on the branch, the item's CanDelete,
' HasLockedChilds, protection or UseStatus result then decides whether the row is deleted at once,
' queued for a second pass, or counted as refused. Queued observers, atlases, origins and
' collections pass through the shared frmAssiDeleteItem dialog, so one replacement applies to all
' of them. The region, source and water branches run UPDATE statements instead and reload the grid
' and its picklist.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class ctlMasterData
    Inherits System.Windows.Forms.UserControl

#Region "Delete selected Items"

    ''' <summary>
    ''' Deletes the records selected in the grid, using the branch chosen by Me.Type. Each branch
    ''' checks rights, asks once for confirmation, deletes what it can, removes those rows from the
    ''' grid and raises ItemDeleted, then reports refused items. The region, source and water
    ''' branches delete nothing; they rewrite a free-text value in the data tables. Rows whose
    ''' Delete returns False stay in the grid, raise no event and are not counted in any message.
    ''' </summary>
    Public Sub DeleteSelectedItems()
        ' The replacement dialog is built for every branch. Only the observer, atlas, origin and
        ' collection branches queue items in it, so CountDeleteItems stays zero elsewhere.
        Using oFrm As New Assistents.frmAssiDeleteItem(Me._App)
        ' Holds the GUIDs queued in a first pass, so that the later pass touches only those rows.
        ' The observer branch matches them by exact string with Contains. The atlas, origin,
        ' collection and literature branches compare them through GUID_Equal and clear the list
        ' before use.
        Dim oList As New List(Of String)
        ' These counters are shared by all branches; each branch reports only its own.
        Dim oLockCount As Integer = 0
        ' This counter and oCountIsOfficial are raised only in the observer branch, and only from
        ' the wording of the CanDelete text. Every other refusal in every branch goes to
        ' oLockCount.
        Dim oCountNoDelete As Integer = 0
        Dim oCountIsOfficial As Integer = 0
        ' Only the observer branch passes this to CanDelete and reads it afterwards. The atlas,
        ' origin, collection and centre branches pass a fresh local sError per row and never look
        ' at its text.
        Dim sDeleteError As String = ""
        ' Used only by the observer branch, which joins up to three reasons into one message box.
        ' It is cleared before use.
        Dim oMsg As New Text.StringBuilder

        ' Only one Case runs per call. If Me.Type matches none of them, nothing is asked or
        ' changed, and the Using block only creates and disposes the dialog.
        Select Case Me.Type
            Case eMasterData.BirdBase_Ringserien
                ' A new clsRingserie is built from each row's GUID inside the loop. UseStatus is
                ' therefore read per series at the moment of its check.
                Dim oItem As clsRingserie

                ' Ring series require the AllowEditBirdBaseOrte right rather than a user group;
                ' centres use the same right.
                If Not Me._App.UserRights.AllowEditBirdBaseOrte Then
                    ' The right is checked before the selection. A user without
                    ' AllowEditBirdBaseOrte therefore gets this message even when no row is
                    ' selected.
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' An empty selection returns silently, after the rights check.
                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                ' The only difference between the two cases is singular or plural wording. Any
                ' answer other than Yes returns before a single record is touched.
                Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                    Case 1
                        If MessageBox.Show("Möchten Sie die ausgewählte Ringserie wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    Case Else
                        If MessageBox.Show("Möchten Sie die ausgewählten Ringserien wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                End Select

                ' The counter starts at zero anyway, because only one branch runs per call.
                ' Setting it here keeps this branch's lock count independent of the declarations
                ' above.
                oLockCount = 0
                ' Walks the selection from the end so that removing a record from the grid does
                ' not shift the indices still to be visited. Every delete loop below uses the same
                ' order for the same reason.
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    ' The GUID is taken from the grid column that Column_DataBaseFieldName returns
                    ' for the field GUID_Ringserie, then turned into text for the emptiness test
                    ' below.
                    Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Ringserie")).ToString
                    ' Rows without a GUID are skipped; they are neither deleted nor counted.
                    If sGUID.Trim = "" Then
                        Continue For
                    End If
                    oItem = New clsRingserie(Me._App, sGUID)
                    ' A ring series is deleted only when UseStatus sums to zero. Any use counts it
                    ' as locked, and no replacement is offered for ring series.
                    If oItem.UseStatus.Sum = 0 Then
                        ' When Delete returns False the row stays selected and in the grid. It is
                        ' not counted as locked, so the user gets no message about it.
                        If oItem.Delete() Then
                            Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                            ' The event fires only after the database delete succeeded and the
                            ' grid row was removed.
                            RaiseEvent ItemDeleted(sGUID, 0)
                        End If
                    Else
                        oLockCount += 1
                    End If
                Next

                ' Case 0 shows nothing. One locked series gets the singular sentence. Two or more
                ' get the plural with the count, so 3 locked series read "Es konnten 3 Ringserien
                ' nicht gelöscht werden…".
                Select Case oLockCount
                    Case 0
                    Case 1
                        MessageBox.Show("Es konnte 1 Ringserie nicht gelöscht werden, da sie noch Ringe enthält oder Beobachtungen mit dieser Ringserie vorhanden sind.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case Else
                        MessageBox.Show("Es konnten " & oLockCount & " Ringserien nicht gelöscht werden, da sie noch Ringe enthalten oder Beobachtungen mit dieser Ringserie vorhanden sind.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select


            ' This branch tests no user group or right before the selection check and
            ' confirmation. The only item it refuses is the protected admin account below.
            Case eMasterData.User
                Dim oItem As clsUser

                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                    Case 1
                        If MessageBox.Show("Möchten Sie den ausgewählten Benutzer wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    Case Else
                        If MessageBox.Show("Möchten Sie die ausgewählten Benutzer wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                End Select

                oLockCount = 0
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_User")).ToString
                    If sGUID.Trim = "" Then
                        Continue For
                    End If
                    ' The user is loaded from the row's GUID so that its UserGroup and Login can
                    ' be checked against the protected-account rule.
                    oItem = New clsUser(Me._App, sGUID)
                    ' Only a DatenbankAdmin_4 account whose login, trimmed and in any case, is "admin"
                    ' is protected. Other admin accounts are deleted like any user.
                    If oItem.UserGroup = eUserGroup.DatenbankAdmin_4 AndAlso oItem.Login.Trim.ToLower = "admin" Then
                        ' The protected account is counted rather than deleted. Its row stays
                        ' selected and in the grid.
                        oLockCount += 1
                    Else
                        If oItem.Delete() Then
                            Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                            RaiseEvent ItemDeleted(sGUID, 0)
                        End If
                    End If
                Next

                ' A count of one gets the fixed message naming the admin account. Zero shows
                ' nothing.
                Select Case oLockCount
                    Case 0
                    Case 1
                        MessageBox.Show("Der Benutzer [Admin] kann nicht gelöscht werden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select


            ' The observer branch is the only one that sorts refusals into three separate counts
            ' and combines them in one message.
            Case eMasterData.Beobachter
                Dim oItem As clsBeobachter

                ' Observers, atlases, origins, collections and the free-text replacements require
                ' Admin_3 or DatenbankAdmin_4.
                Select Case Me._App.User.UserGroup
                    Case eUserGroup.Admin_3, eUserGroup.DatenbankAdmin_4
                        'Do Nothing
                    Case Else
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' Returning here skips everything else. The Using block still disposes the
                        ' unused replacement dialog.
                        Exit Sub
                End Select

                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                    Case 1
                        ' The question already tells the user that used observers will need a
                        ' replacement. That replacement is chosen in the frmAssiDeleteItem dialog
                        ' shown after the first pass.
                        If MessageBox.Show("Möchten Sie den ausgewählten Beobachter wirklich löschen?" & vbNewLine & vbNewLine & "Wird der Beobachter noch in der Datenbank verwendet, müssen Sie im nächsten Schritt einen Ersatz-Beobachter definieren.", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    Case Else
                        If MessageBox.Show("Möchten Sie die ausgewählten Beobachter wirklich löschen?" & vbNewLine & vbNewLine & "Werden diese Beobachter noch in der Datenbank verwendet, müssen Sie im nächsten Schritt einen Ersatz-Beobachter definieren.", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                End Select

                ' First pass. Each row with a GUID ends in exactly one outcome: counted as
                ' official, as no rights or as locked, deleted at once, or queued for the
                ' replacement dialog.
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Beobachter")).ToString
                    If sGUID.Trim = "" Then
                        Continue For
                    End If
                    ' A new clsBeobachter is built for every row. CanDelete and UseStatus
                    ' therefore describe that observer only.
                    oItem = New clsBeobachter(Me._App, sGUID)

                    ' Only after CanDelete refuses is the text in sDeleteError classified.
                    ' Observers that CanDelete accepts skip the three counters entirely.
                    If Not oItem.CanDelete(sDeleteError) Then
                        ' The refusal is sorted by the wording of the text CanDelete returns,
                        ' compared without regard to case. "offizieller Beobachter" counts as
                        ' official, "keine Rechte" as no rights, and anything else as locked.
                        ' Rewording those messages in clsBeobachter changes which count goes up
                        ' and which sentence the user sees.
                        If sDeleteError.ToLower.Contains("offizieller Beobachter".ToLower) Then
                            ' For example, if two of five selected observers return a text
                            ' containing "offizieller Beobachter", this count reaches 2. The
                            ' plural official sentence then appears in the summary.
                            oCountIsOfficial += 1
                        ElseIf sDeleteError.ToLower.Contains("keine Rechte".ToLower) Then
                            oCountNoDelete += 1
                        Else
                            oLockCount += 1
                        End If
                    Else
                        ' A UseStatus sum of zero means nothing references the observer, so it is
                        ' deleted at once with no replacement and force set. A used observer is
                        ' queued for the replacement dialog instead.
                        If oItem.UseStatus.Sum = 0 Then
                            ' An unused observer is deleted with an empty replacement GUID and
                            ' force True, because there are no references to hand over.
                            If oItem.Delete("", True) Then
                                Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                                RaiseEvent ItemDeleted(sGUID, 0)
                            End If
                        Else
                            ' Queued observers are deleted only if the dialog below is confirmed.
                            oFrm.AddDeleteItem(oItem)
                            ' The GUID is kept alongside the item added to the dialog. After the
                            ' dialog, the second pass can then find the same row again even though
                            ' other rows have been removed from the grid in between.
                            oList.Add(sGUID)
                        End If
                    End If
                Next

                ' The dialog is shown once for all used observers, so one replacement and one
                ' force choice apply to every queued item.
                If oFrm.CountDeleteItems > 0 Then
                    ' The dialog returns GUID_Replace and IsForceDelete. These are read once for
                    ' each queued observer in the loop below.
                    If oFrm.ShowDialog = DialogResult.OK Then
                        ' Second pass over the observers queued in the first pass. Each record is
                        ' deleted with the one replacement GUID and force flag chosen in the
                        ' dialog. The first pass has already removed the unused observers from
                        ' the grid.
                        For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                            Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Beobachter")).ToString
                            ' Rows that were refused in the first pass are still selected at this
                            ' point. They are skipped because their GUID was never added to oList.
                            If sGUID.Trim = "" OrElse Not oList.Contains(sGUID) Then
                                Continue For
                            End If
                            ' The observer is rebuilt from its GUID instead of reusing the object
                            ' queued in the dialog. The delete then works on a freshly constructed
                            ' item.
                            oItem = New clsBeobachter(Me._App, sGUID)
                            ' When Delete fails with the chosen replacement, the row stays in the
                            ' grid. It is not counted, so the summary below does not mention it.
                            If oItem.Delete(oFrm.GUID_Replace, oFrm.IsForceDelete) Then
                                Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                                RaiseEvent ItemDeleted(sGUID, 0)
                            End If
                        Next
                    Else
                        ' Cancelling leaves the used observers in place and also skips the summary
                        ' of refused observers below.
                        Exit Sub
                    End If
                End If

                ' Up to three reasons are gathered into one text, separated by a blank line, so
                ' the user gets a single message box.
                oMsg.Clear()

                ' Example: 2 locked observers, 1 without rights and 0 official give two paragraphs
                ' in one box. The plural lock sentence comes first, then the singular rights
                ' sentence after a blank line.
                Select Case oLockCount
                    Case 0
                    Case 1
                        oMsg.Append("Es konnte 1 Beobachter nicht gelöscht werden, da sich der Beobachter oder abhängige Datensätze im Änderungsschutz befinden.")
                    Case Else
                        oMsg.Append("Es konnten " & oLockCount & " Beobachter nicht gelöscht werden, da sich die Beobachter oder abhängige Datensätze im Änderungsschutz befinden.")
                End Select

                Select Case oCountNoDelete
                    Case 0
                    Case 1
                        ' A separator is added only when text already precedes it. The combined
                        ' message therefore never starts with blank lines, whichever counts are
                        ' zero.
                        If oMsg.Length > 0 Then
                            oMsg.Append(vbNewLine & vbNewLine)
                        End If
                        oMsg.Append("Es konnte 1 Beobachter nicht gelöscht werden, da sie keine Rechte zum Löschen dieses Beobachters besitzen.")
                    Case Else
                        If oMsg.Length > 0 Then
                            oMsg.Append(vbNewLine & vbNewLine)
                        End If
                        oMsg.Append("Es konnten " & oCountNoDelete & " Beobachter nicht gelöscht werden, da sie keine Rechte zum Löschen dieser Beobachter besitzen.")
                End Select

                ' The official count is appended last. When it is the only non-zero count, it
                ' stands alone with no leading separator.
                Select Case oCountIsOfficial
                    Case 0
                    Case 1
                        If oMsg.Length > 0 Then
                            oMsg.Append(vbNewLine & vbNewLine)
                        End If
                        oMsg.Append("Es konnte 1 Beobachter nicht gelöscht werden, da es sich um einen offizellen Beobachter handelt.")
                    Case Else
                        If oMsg.Length > 0 Then
                            oMsg.Append(vbNewLine & vbNewLine)
                        End If
                        oMsg.Append("Es konnten " & oCountIsOfficial & " Beobachter nicht gelöscht werden, da es sich um offizelle Beobachter handelt.")
                End Select

                ' With all three counts at zero, no summary box appears after a successful run.
                If oMsg.Length > 0 Then
                    MessageBox.Show(oMsg.ToString, Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If


            ' The atlas, origin and collection branches share one structure: a group check,
            ' confirmation, a first pass with CanDelete and UseStatus, the replacement dialog, and
            ' a single lock message.
            Case eMasterData.Atlas
                Dim oItem As clsAtlas

                Select Case Me._App.User.UserGroup
                    Case eUserGroup.Admin_3, eUserGroup.DatenbankAdmin_4
                        'Do Nothing
                    Case Else
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                End Select

                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                    Case 1
                        If MessageBox.Show("Möchten Sie den ausgewählten Atlas wirklich löschen?" & vbNewLine & vbNewLine & "Wird der Atlas noch in der Datenbank verwendet, müssen Sie im nächsten Schritt einen Ersatz-Atlas definieren.", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    Case Else
                        If MessageBox.Show("Möchten Sie die ausgewählten Atlanten wirklich löschen?" & vbNewLine & vbNewLine & "Werden diese Atlanten noch in der Datenbank verwendet, müssen Sie im nächsten Schritt einen Ersatz-Atlas definieren.", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                End Select
                ' Collects the GUIDs of atlases still in use so that the pass after the dialog
                ' deletes only those. Atlases refused by CanDelete are still selected at that
                ' point and are not in this list.
                oList.Clear()

                ' First pass for atlases. Each row with a GUID is counted as locked, deleted at
                ' once because it is unused, or queued with its GUID for the dialog.
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Atlas")).ToString
                    If sGUID.Trim = "" Then
                        Continue For
                    End If
                    oItem = New clsAtlas(Me._App, sGUID)
                    ' The reason text goes into this per-row variable and is not inspected. Every
                    ' refusal therefore lands in the same lock count.
                    Dim sError As String = ""
                    ' Any CanDelete refusal counts as locked here. The reason text is not
                    ' inspected, so the message names both missing rights and protected dependent
                    ' records.
                    If Not oItem.CanDelete(sError) Then
                        oLockCount += 1
                    Else
                        ' As with observers, a UseStatus sum of zero means the atlas is deleted
                        ' immediately with no replacement and force True.
                        If oItem.UseStatus.Sum = 0 Then
                            If oItem.Delete("", True) Then
                                Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                                RaiseEvent ItemDeleted(sGUID, 0)
                            End If
                        Else
                            oFrm.AddDeleteItem(oItem)
                            ' The GUID queued here comes from the loaded clsAtlas, not from the
                            ' grid text. GUID_Equal below matches it back against the grid value.
                            oList.Add(oItem.GUID_Atlas)
                        End If
                    End If
                Next

                ' CountDeleteItems is zero when no atlas was queued. In that case the dialog is
                ' skipped and the method goes straight to the lock message.
                If oFrm.CountDeleteItems > 0 Then
                    If oFrm.ShowDialog = DialogResult.OK Then
                        ' For each queued GUID, the whole remaining selection is scanned and
                        ' matched with GUID_Equal. A match is deleted with the replacement and
                        ' force flag from the dialog.
                        For Each sGUID_Item As String In oList
                            ' For each queued GUID the whole current selection is scanned again
                            ' from the end. Three queued atlases in a selection of ten therefore
                            ' mean up to thirty row reads.
                            For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                                Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Atlas")).ToString
                                If sGUID.Trim = "" Then
                                    Continue For
                                End If
                                ' The match goes through GUID_Equal instead of a plain string
                                ' comparison, because the queued value came from the item object
                                ' and sGUID came from the grid cell.
                                If clsGlobalFunctions.GUID_Equal(sGUID_Item, sGUID) Then
                                    oItem = New clsAtlas(Me._App, sGUID)
                                    ' Every queued atlas is deleted with the same replacement GUID
                                    ' and force flag chosen once in the dialog.
                                    If oItem.Delete(oFrm.GUID_Replace, oFrm.IsForceDelete) Then
                                        Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                                        RaiseEvent ItemDeleted(sGUID, 0)
                                    End If
                                End If
                            Next
                        Next
                    Else
                        ' Cancelling leaves the used atlases in place and skips the refusal
                        ' message below.
                        Exit Sub
                    End If
                End If

                ' Only atlases refused by CanDelete are counted. Atlases whose Delete returned
                ' False in either pass are not counted and stay in the grid.
                Select Case oLockCount
                    Case 0
                    Case 1
                        MessageBox.Show("Es konnte 1 Atlas nicht gelöscht werden, da keine Berechtigung vorhanden ist oder sich abhängige Datensätze im Änderungsschutz befinden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case Else
                        MessageBox.Show("Es konnten " & oLockCount & " Atlanten nicht gelöscht werden, da keine Berechtigung vorhanden ist oder sich abhängige Datensätze im Änderungsschutz befinden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select


            ' The origin branch follows the atlas branch step for step, using clsHerkunft and the
            ' GUID_Herkunft column.
            Case eMasterData.Herkunft
                Dim oItem As clsHerkunft

                Select Case Me._App.User.UserGroup
                    Case eUserGroup.Admin_3, eUserGroup.DatenbankAdmin_4
                        'Do Nothing
                    Case Else
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                End Select

                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                    Case 1
                        If MessageBox.Show("Möchten Sie die ausgewählte Herkunft wirklich löschen?" & vbNewLine & vbNewLine & "Wird die Herkunft noch in der Datenbank verwendet, müssen Sie im nächsten Schritt eine Ersatz-Herkunft definieren.", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    Case Else
                        If MessageBox.Show("Möchten Sie die ausgewählten Herkünfte wirklich löschen?" & vbNewLine & vbNewLine & "Werden diese Herkünfte noch in der Datenbank verwendet, müssen Sie im nächsten Schritt eine Ersatz-Herkunft definieren.", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                End Select
                oList.Clear()

                ' Same pattern as the atlas branch. Refused origins are counted, unused ones are
                ' deleted at once, and used ones are queued with their GUID for the replacement
                ' pass.
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Herkunft")).ToString
                    If sGUID.Trim = "" Then
                        Continue For
                    End If
                    ' Each origin is loaded from its row GUID so that CanDelete and UseStatus
                    ' describe that origin alone.
                    oItem = New clsHerkunft(Me._App, sGUID)
                    Dim sError As String = ""
                    If Not oItem.CanDelete(sError) Then
                        oLockCount += 1
                    Else
                        If oItem.UseStatus.Sum = 0 Then
                            If oItem.Delete("", True) Then
                                Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                                RaiseEvent ItemDeleted(sGUID, 0)
                            End If
                        Else
                            oFrm.AddDeleteItem(oItem)
                            ' The origin's own GUID_Herkunft is queued. The pass after the dialog
                            ' finds its row again through GUID_Equal.
                            oList.Add(oItem.GUID_Herkunft)
                        End If
                    End If
                Next

                ' One dialog answer covers every queued origin. Cancelling returns before the lock
                ' message.
                If oFrm.CountDeleteItems > 0 Then
                    If oFrm.ShowDialog = DialogResult.OK Then
                        For Each sGUID_Item As String In oList
                            For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                                Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Herkunft")).ToString
                                If sGUID.Trim = "" Then
                                    Continue For
                                End If
                                If clsGlobalFunctions.GUID_Equal(sGUID_Item, sGUID) Then
                                    oItem = New clsHerkunft(Me._App, sGUID)
                                    ' Each queued origin is deleted with the dialog's replacement
                                    ' GUID and force flag. A failed delete leaves the row without
                                    ' being counted.
                                    If oItem.Delete(oFrm.GUID_Replace, oFrm.IsForceDelete) Then
                                        Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                                        RaiseEvent ItemDeleted(sGUID, 0)
                                    End If
                                End If
                            Next
                        Next
                    Else
                        ' Cancelling leaves the used origins in place and skips the refusal
                        ' message below.
                        Exit Sub
                    End If
                End If

                ' One locked origin gets the singular sentence. For example, 4 locked origins
                ' produce "Es konnten 4 Herkünfte nicht gelöscht werden…".
                Select Case oLockCount
                    Case 0
                    Case 1
                        MessageBox.Show("Es konnte 1 Herkunft nicht gelöscht werden, da keine Berechtigung vorhanden ist oder sich abhängige Datensätze im Änderungsschutz befinden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case Else
                        MessageBox.Show("Es konnten " & oLockCount & " Herkünfte nicht gelöscht werden, da keine Berechtigung vorhanden ist oder sich abhängige Datensätze im Änderungsschutz befinden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select


            ' The collection branch mirrors the atlas branch, using clsSammlung and the
            ' GUID_Sammlung column.
            Case eMasterData.Sammlung
                Dim oItem As clsSammlung

                Select Case Me._App.User.UserGroup
                    Case eUserGroup.Admin_3, eUserGroup.DatenbankAdmin_4
                        'Do Nothing
                    Case Else
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                End Select

                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                    Case 1
                        If MessageBox.Show("Möchten Sie die ausgewählte Sammlung wirklich löschen?" & vbNewLine & vbNewLine & "Wird die Sammlung noch in der Datenbank verwendet, müssen Sie im nächsten Schritt eine Ersatz-Sammlung definieren.", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    Case Else
                        If MessageBox.Show("Möchten Sie die ausgewählten Sammlungen wirklich löschen?" & vbNewLine & vbNewLine & "Werden diese Sammlungen noch in der Datenbank verwendet, müssen Sie im nächsten Schritt eine Ersatz-Sammlung definieren.", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                End Select
                oList.Clear()

                ' Same pattern as the atlas branch. Refused collections are counted, unused ones
                ' are deleted at once, and used ones are queued with their GUID for the
                ' replacement pass.
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Sammlung")).ToString
                    If sGUID.Trim = "" Then
                        Continue For
                    End If
                    ' Each collection is loaded from its row GUID before CanDelete and UseStatus
                    ' are asked.
                    oItem = New clsSammlung(Me._App, sGUID)
                    Dim sError As String = ""
                    If Not oItem.CanDelete(sError) Then
                        oLockCount += 1
                    Else
                        If oItem.UseStatus.Sum = 0 Then
                            If oItem.Delete("", True) Then
                                Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                                RaiseEvent ItemDeleted(sGUID, 0)
                            End If
                        Else
                            oFrm.AddDeleteItem(oItem)
                            ' The collection's own GUID is queued for the second pass. Refused
                            ' collections are never queued.
                            oList.Add(oItem.GUID_Sammlung)
                        End If
                    End If
                Next

                ' The replacement dialog appears only when at least one collection is still in
                ' use.
                If oFrm.CountDeleteItems > 0 Then
                    If oFrm.ShowDialog = DialogResult.OK Then
                        For Each sGUID_Item As String In oList
                            For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                                Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Sammlung")).ToString
                                If sGUID.Trim = "" Then
                                    Continue For
                                End If
                                If clsGlobalFunctions.GUID_Equal(sGUID_Item, sGUID) Then
                                    oItem = New clsSammlung(Me._App, sGUID)
                                    ' Queued collections are deleted with the replacement GUID and
                                    ' force flag chosen once in the dialog.
                                    If oItem.Delete(oFrm.GUID_Replace, oFrm.IsForceDelete) Then
                                        Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                                        RaiseEvent ItemDeleted(sGUID, 0)
                                    End If
                                End If
                            Next
                        Next
                    Else
                        ' Cancelling leaves the used collections in place and skips the refusal
                        ' message below.
                        Exit Sub
                    End If
                End If

                ' The message counts only collections refused by CanDelete in the first pass.
                Select Case oLockCount
                    Case 0
                    Case 1
                        MessageBox.Show("Es konnte 1 Sammlung nicht gelöscht werden, da keine Berechtigung vorhanden ist oder sich abhängige Datensätze im Änderungsschutz befinden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case Else
                        MessageBox.Show("Es konnten " & oLockCount & " Sammlungen nicht gelöscht werden, da keine Berechtigung vorhanden ist oder sich abhängige Datensätze im Änderungsschutz befinden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select


            ' Literature needs Admin_3 or DatenbankAdmin_4 like the observer branch. It does not
            ' use the replacement dialog; used entries get a second Yes/No instead.
            Case eMasterData.Literatur
                Dim oItem As clsLiteratur

                Select Case Me._App.User.UserGroup
                    Case eUserGroup.Admin_3, eUserGroup.DatenbankAdmin_4
                        'Do Nothing
                    Case Else
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                End Select

                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                    Case 1
                        If MessageBox.Show("Möchten Sie die ausgewählte Literatur wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    Case Else
                        If MessageBox.Show("Möchten Sie die ausgewählten Literatureinträge wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                End Select
                ' oList here collects the used literature entries for the second question. The
                ' shared dialog oFrm stays empty in this branch.
                oList.Clear()

                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Literatur")).ToString
                    If sGUID.Trim = "" Then
                        Continue For
                    End If
                    ' HasLockedChilds is the only refusal test for literature. This branch calls
                    ' no CanDelete.
                    oItem = New clsLiteratur(Me._App, sGUID)
                    ' Locked dependent records block a literature entry before its use status is
                    ' looked at; such entries are only counted.
                    If oItem.HasLockedChilds Then
                        oLockCount += 1
                    Else
                        If oItem.UseStatus.Sum = 0 Then
                            ' Unused literature is deleted with False. Used literature is deleted
                            ' with True, after the second question below.
                            If oItem.Delete(False) Then
                                Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                                RaiseEvent ItemDeleted(sGUID, 0)
                            End If
                        Else
                            ' Used literature is only queued. Whether it is deleted depends on the
                            ' Yes/No answer below.
                            oList.Add(oItem.GUID_Literatur)
                        End If
                    End If
                Next

                ' Used literature gets a single Yes/No for all of it instead of a replacement
                ' dialog. Answering No leaves those entries in the grid and still shows the locked
                ' count below.
                If oList.Count > 0 Then
                    ' The singular and plural cases differ only in the question text. Both then
                    ' run the same nested GUID_Equal scan over the remaining selection.
                    If oList.Count = 1 Then
                        If MessageBox.Show("1 Literaturquelle wird noch in der Datenbank verwendet." & vbNewLine & vbNewLine & "Möchten Sie diese Literaturquelle trotzdem löschen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            For Each sGUID_Item As String In oList
                                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                                    Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Literatur")).ToString
                                    If sGUID.Trim = "" Then
                                        Continue For
                                    End If
                                    If clsGlobalFunctions.GUID_Equal(sGUID_Item, sGUID) Then
                                        oItem = New clsLiteratur(Me._App, sGUID)
                                        ' True is passed for literature the user agreed to delete
                                        ' although it is used. A False result leaves the row in
                                        ' the grid without being counted.
                                        If oItem.Delete(True) Then
                                            Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                                            RaiseEvent ItemDeleted(sGUID, 0)
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    Else
                        ' The count of used entries is put into the question, so 4 used entries
                        ' read "4 Literaturquellen werden noch in der Datenbank verwendet.".
                        If MessageBox.Show(oList.Count & " Literaturquellen werden noch in der Datenbank verwendet." & vbNewLine & vbNewLine & "Möchten Sie diese Literaturquellen trotzdem löschen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            For Each sGUID_Item As String In oList
                                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                                    Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Literatur")).ToString
                                    If sGUID.Trim = "" Then
                                        Continue For
                                    End If
                                    If clsGlobalFunctions.GUID_Equal(sGUID_Item, sGUID) Then
                                        oItem = New clsLiteratur(Me._App, sGUID)
                                        If oItem.Delete(True) Then
                                            Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                                            RaiseEvent ItemDeleted(sGUID, 0)
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    End If
                End If

                ' The lock message is shown whether the used-literature question was answered Yes
                ' or No.
                Select Case oLockCount
                    Case 0
                    Case 1
                        MessageBox.Show("Es konnte 1 Literatur nicht gelöscht werden, da sich abhängige Datensätze im Änderungsschutz befinden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case Else
                        MessageBox.Show("Es konnten " & oLockCount & " Literatureinträge nicht gelöscht werden, da sich abhängige Datensätze im Änderungsschutz befinden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select


            ' Species groups are keyed by the integer ID_SpezielleGruppe rather than a GUID. This
            ' branch checks no user group or right.
            Case eMasterData.SpezielleArtengruppe
                Dim iID As Integer

                ' Species groups are deleted one at a time. With no selection, or with several
                ' rows selected, the call does nothing.
                If Me.GridGroupingEx.Table.SelectedRecords.Count <> 1 Then
                    Exit Sub
                End If
                ' The ID must be numeric before CInt; otherwise the call returns without asking.
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_SpezielleGruppe"))) Then
                    Exit Sub
                End If
                ' This runs only after IsNumber accepted the cell value. For example, a cell
                ' holding 12 yields iID 12.
                iID = CInt(Me.GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_SpezielleGruppe")))

                If MessageBox.Show("Möchten Sie die ausgewählte spezielle Artengruppe wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Exit Sub
                End If
                ' Delete is called directly, with no use or lock check first. Its Boolean result
                ' alone decides whether the grid and listeners are told.
                Dim oItem As New clsSpezielleArtengruppe(Me._App, iID)
                If oItem.Delete Then
                    ' Removes the whole selection, which the check above limits to this one
                    ' record.
                    Me.GridGroupingEx.Table.Records.DeleteRecords(Me.GridGroupingEx.Table.SelectedRecords.Cast(Of Syncfusion.Grouping.SelectedRecord).Select(Function(r) r.Record).ToArray)
                    ' Items keyed by an integer ID report an empty GUID and the ID. GUID-keyed
                    ' items report the GUID and 0.
                    RaiseEvent ItemDeleted("", iID)
                End If


            ' Saved SQL statements are deleted by integer ID. This branch checks no user group or
            ' right and counts no refusals.
            Case eMasterData.Benutzerdefiniertes_SQL_Statement
                Dim oItem As clsUserSQL
                Dim iID As Integer

                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                    Case 1
                        If MessageBox.Show("Möchten Sie das ausgewählte SQL-Statement wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    Case Else
                        If MessageBox.Show("Möchten Sie die ausgewählten SQL-Statements wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                End Select

                ' Every selected row is converted with CInt and deleted by its ID. Rows whose
                ' Delete returns False stay in the grid with no message.
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    ' Saved SQL statements are keyed by the integer ID_SQL rather than a GUID.
                    iID = CInt(Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("ID_SQL")))
                    oItem = New clsUserSQL(Me._App, iID)
                    If oItem.Delete() Then
                        Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                        ' As for species groups, the event carries an empty GUID and the ID.
                        RaiseEvent ItemDeleted("", iID)
                    End If
                Next


            ' The centre branch uses the same AllowEditBirdBaseOrte right as ring series. It loads
            ' each row as a clsBeobachter.
            Case eMasterData.BirdBase_Zentralen
                Dim oItem As clsBeobachter

                ' The right is tested before the selection. A user without it is told so even with
                ' nothing selected.
                If Not Me._App.UserRights.AllowEditBirdBaseOrte Then
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                    Case 1
                        If MessageBox.Show("Möchten Sie die ausgewählte Zentrale wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    Case Else
                        If MessageBox.Show("Möchten Sie die ausgewählten Zentralen wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                End Select

                ' Single pass only. Each centre is either deleted at once or counted in
                ' oLockCount, because no replacement step follows.
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    Dim sGUID As String = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Zentrale")).ToString
                    If sGUID.Trim = "" Then
                        Continue For
                    End If
                    ' Centres are loaded as clsBeobachter from the GUID_Zentrale column and go
                    ' through the same CanDelete and UseStatus checks.
                    oItem = New clsBeobachter(Me._App, sGUID)
                    Dim sError As String = ""
                    ' The CanDelete reason text is ignored here. Refusals and centres still in use
                    ' share one count and one message.
                    If Not oItem.CanDelete(sError) Then
                        oLockCount += 1
                    Else
                        If oItem.UseStatus.Sum = 0 Then
                            ' An unused centre is deleted with an empty replacement GUID and force
                            ' True, the same call the observer branch uses for unused observers.
                            If oItem.Delete("", True) Then
                                Me.GridGroupingEx.Table.Records.Delete(Me.GridGroupingEx.Table.SelectedRecords(i).Record)
                                RaiseEvent ItemDeleted(sGUID, 0)
                            End If
                        Else
                            ' A centre still in use is counted as locked; no replacement dialog is
                            ' offered for centres.
                            oLockCount += 1
                        End If
                    End If
                Next

                ' The message names missing rights and protected records together, because this
                ' single count does not tell them apart.
                Select Case oLockCount
                    Case 0
                    Case 1
                        MessageBox.Show("Es konnte 1 Zentrale nicht gelöscht werden, da keine Berechtigung vorhanden ist oder sich abhängige Datensätze im Änderungsschutz befinden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case Else
                        MessageBox.Show("Es konnten " & oLockCount & " Zentralen nicht gelöscht werden, da keine Berechtigung vorhanden ist oder sich abhängige Datensätze im Änderungsschutz befinden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select


            ' The region, source and water branches share one pattern: ask for a replacement text,
            ' update every matching row in the data tables, then refresh the picklist and reload
            ' the grid.
            Case eMasterData.Region
                Dim oFrmInput As frmInputExt
                Dim sOld As String
                Dim sNew As String
                Dim sSQL As String

                ' In these free-text branches the selection is checked before the user group. With
                ' nothing selected, a user without rights gets no message.
                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Select Case Me._App.User.UserGroup
                    Case eUserGroup.Admin_3, eUserGroup.DatenbankAdmin_4
                        'Do Nothing
                    Case Else
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                End Select

                ' Nothing is deleted in this branch. The value entered here replaces each selected
                ' region text in the data and geometry tables.
                oFrmInput = New frmInputExt
                ' The input form is set up as a single-line, editable field. Only the caption
                ' changes between one and several selected values.
                With oFrmInput
                    .Text = Me._App.Version.AppTitle
                    .HeaderText = "Region löschen"
                    Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                        Case 1
                            .Caption = "Durch welchen Wert möchten Sie den vorhandenen Eintrag im Feld Region ersetzen?"
                        Case Else
                            .Caption = "Durch welchen Wert möchten Sie die vorhandenen Einträge im Feld Region ersetzen?"
                    End Select
                    .Height = 180
                    .Width = 500
                    .IsMultiLine = False
                    .IsReadOnly = False
                    .IsShowCaption = True
                    .IsShowHeader = True
                    .IsSelectOnShow = False
                    .Value = ""
                End With

                ' Cancel leaves all data unchanged.
                If oFrmInput.ShowDialog(Me) <> DialogResult.OK Then
                    oFrmInput.Dispose()
                    Exit Sub
                End If
                ' The value is read before Dispose. The form is disposed on both the cancel path
                ' and the OK path.
                sNew = oFrmInput.Value
                oFrmInput.Dispose()

                ' Each selected row produces its own pair of UPDATE statements. Nothing is removed
                ' from the grid here, so the loop order only decides the order of the statements.
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    ' The WHERE clause matches the old text, so every row carrying that region
                    ' value is rewritten, not only the row shown in the grid.
                    sOld = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("Region")).ToString
                    ' Rows with a tblLockStatus entry of positive ID_Locktype keep their old
                    ' value. Date_Changed is stamped on every rewritten row.
                    sSQL = "UPDATE tblDaten SET Region=" & clsGlobalFunctions.FormatValue(sNew, True, True, "", Application.Database.DBMS, True, False, False) _
                           & ", Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Application.Database.OLEDBConnection, True) _
                           & " WHERE Region=" & clsGlobalFunctions.FormatValue(sOld, True, True, "", Application.Database.DBMS, False, False, False) _
                           & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"
                    ' In the lock subquery, ID_Entity=1 is paired with GUID_Daten of tblDaten,
                    ' while the geometry statement below pairs ID_Entity=2 with GUID_Ort.
                    Application.Database.Execute(sSQL)

                    ' Geometry rows with Flag_Deleted set are also left as they are.
                    sSQL = "UPDATE tblGeometrie SET Region=" & clsGlobalFunctions.FormatValue(sNew, True, True, "", Application.Database.DBMS, True, False, False) _
                           & ", Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Application.Database.OLEDBConnection, True) _
                           & " WHERE Region=" & clsGlobalFunctions.FormatValue(sOld, True, True, "", Application.Database.DBMS, False, False, False) _
                           & " AND Flag_Deleted=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"
                    ' The geometry statement runs for the same old value right after the data
                    ' statement. A region text is therefore replaced in both tables within one
                    ' iteration.
                    Application.Database.Execute(sSQL)
                Next

                ' The shared region picklist is rebuilt before the grid is reloaded, so both show
                ' the replacement.
                Application.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Region)
                ' Reloading the grid replaces any per-row removal. No ItemDeleted event is raised
                ' in the free-text branches.
                Me.RefreshGrid(True, True)


            ' The source branch asks for a replacement just like the region branch, but rewrites
            ' only tblDaten.
            Case eMasterData.Quelle
                Dim oFrmInput As frmInputExt
                Dim sOld As String
                Dim sNew As String
                Dim sSQL As String

                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Select Case Me._App.User.UserGroup
                    Case eUserGroup.Admin_3, eUserGroup.DatenbankAdmin_4
                        'Do Nothing
                    Case Else
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                End Select

                oFrmInput = New frmInputExt
                With oFrmInput
                    .Text = Me._App.Version.AppTitle
                    .HeaderText = "Quelle löschen"
                    Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                        Case 1
                            .Caption = "Durch welchen Wert möchten Sie den vorhandenen Eintrag im Feld Quelle ersetzen?"
                        Case Else
                            .Caption = "Durch welchen Wert möchten Sie die vorhandenen Einträge im Feld Quelle ersetzen?"
                    End Select
                    .Height = 180
                    .Width = 500
                    .IsMultiLine = False
                    .IsReadOnly = False
                    .IsShowCaption = True
                    .IsShowHeader = True
                    .IsSelectOnShow = False
                    .Value = ""
                End With

                ' Anything but OK disposes the form and returns, leaving all source values
                ' unchanged.
                If oFrmInput.ShowDialog(Me) <> DialogResult.OK Then
                    oFrmInput.Dispose()
                    Exit Sub
                End If
                sNew = oFrmInput.Value
                oFrmInput.Dispose()

                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    ' Source values are updated only in tblDaten. This gives one statement per
                    ' selected value, with the same lock rule as the region branch.
                    sOld = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("Quelle")).ToString
                    sSQL = "UPDATE tblDaten SET Quelle=" & clsGlobalFunctions.FormatValue(sNew, True, True, "", Application.Database.DBMS, False, False, False) _
                           & ", Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Application.Database.OLEDBConnection, True) _
                           & " WHERE Quelle=" & clsGlobalFunctions.FormatValue(sOld, True, True, "", Application.Database.DBMS, False, False, False) _
                           & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"
                    ' Rows locked through tblLockStatus with ID_Entity=1 and a positive
                    ' ID_Locktype keep their old source value.
                    Application.Database.Execute(sSQL)
                Next

                ' The Quelle picklist is rebuilt before the grid reload, so both show the
                ' replacement value.
                Application.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Quelle)
                Me.RefreshGrid(True, True)


            ' The water branch rewrites only tblGeometrie, skipping rows with Flag_Deleted set and
            ' places locked through ID_Entity=2.
            Case eMasterData.Gewaesser
                Dim oFrmInput As frmInputExt
                Dim sOld As String
                Dim sNew As String
                Dim sSQL As String

                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Select Case Me._App.User.UserGroup
                    Case eUserGroup.Admin_3, eUserGroup.DatenbankAdmin_4
                        'Do Nothing
                    Case Else
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                End Select

                oFrmInput = New frmInputExt
                With oFrmInput
                    .Text = Me._App.Version.AppTitle
                    .HeaderText = "Gewässer löschen"
                    Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                        Case 1
                            .Caption = "Durch welchen Wert möchten Sie den vorhandenen Eintrag im Feld Gewässer ersetzen?"
                        Case Else
                            .Caption = "Durch welchen Wert möchten Sie die vorhandenen Einträge im Feld Gewässer ersetzen?"
                    End Select
                    .Height = 180
                    .Width = 500
                    .IsMultiLine = False
                    .IsReadOnly = False
                    .IsShowCaption = True
                    .IsShowHeader = True
                    .IsSelectOnShow = False
                    .Value = ""
                End With

                ' Cancelling disposes the form and returns with no statement run.
                If oFrmInput.ShowDialog(Me) <> DialogResult.OK Then
                    oFrmInput.Dispose()
                    Exit Sub
                End If
                sNew = oFrmInput.Value
                oFrmInput.Dispose()

                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    ' Water values are updated only in tblGeometrie. They are read from the grid
                    ' column "Gewässer" but written to the column Gewaesser.
                    sOld = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("Gewässer")).ToString
                    sSQL = "UPDATE tblGeometrie SET Gewaesser=" & clsGlobalFunctions.FormatValue(sNew, True, True, "", Application.Database.DBMS, False, False, False) _
                           & ", Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Application.Database.OLEDBConnection, True) _
                           & " WHERE Gewaesser=" & clsGlobalFunctions.FormatValue(sOld, True, True, "", Application.Database.DBMS, False, False, False) _
                           & " AND Flag_Deleted=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"
                    ' One UPDATE per selected water value. Every non-deleted, unlocked geometry
                    ' row carrying that old value receives the replacement.
                    Application.Database.Execute(sSQL)
                Next

                ' The Gewaesser picklist is refreshed and the grid reloaded, so the old value
                ' disappears from both.
                Application.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Gewaesser)
                Me.RefreshGrid(True, True)


            Case eMasterData.WorkerItems
                ' One variable is reused for every row. The GUID goes straight into the DELETE
                ' statement through FormatGUID.
                Dim sGUID As String

                If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then
                    Exit Sub
                End If

                Select Case Me._App.User.UserGroup
                    ' Only DatenbankAdmin_4 may delete worker jobs; Admin_3 is refused here
                    ' although other branches allow it.
                    Case eUserGroup.DatenbankAdmin_4
                        'Do Nothing
                    Case Else
                        MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                End Select

                Select Case Me.GridGroupingEx.Table.SelectedRecords.Count
                    Case 1
                        If MessageBox.Show("Möchten Sie den ausgewählten Arbeitsauftrag wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                    Case Else
                        If MessageBox.Show("Möchten Sie die ausgewählten Arbeitsaufträge wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Exit Sub
                        End If
                End Select

                ' Rows without a GUID are skipped. Every other selected worker item gets its own
                ' DELETE statement.
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    sGUID = Me.GridGroupingEx.Table.SelectedRecords(i).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_WorkerItem")).ToString
                    If sGUID.Trim = "" Then
                        Continue For
                    End If
                    ' Worker items are removed with a direct DELETE by GUID, with no item object
                    ' and no ItemDeleted event. The grid is reloaded afterwards instead of having
                    ' rows removed one by one.
                    Application.Database.Execute("DELETE FROM tblWorkerItems WHERE GUID_WorkerItem=" & clsGlobalFunctions.FormatGUID(sGUID, Application.Database.OLEDBConnection, ",", True))
                Next

                ' The grid is reloaded once after all deletes instead of having rows removed one
                ' by one. No ItemDeleted event is raised for worker items.
                Me.RefreshGrid(True, True)
        End Select
        End Using
    End Sub

#End Region

End Class
