' Shows a dialog that lists the pending changes of the reference tables in a checkbox tree, so the
' user can publish or discard a chosen subset. RefreshList fills _Data from the reference editor
' and builds one parent node per table, whose Tag is the table name, with one child per changed
' row, whose Tag is the row ID. SendData and CancelData then walk the checked nodes, use GetData
' to map each parent Tag back to its table entry in _Data, and hand the checked IDs to the editor
' in batches. Each footer handler asks for confirmation, runs the action, then calls RefreshList
' again so the tree shows what is still pending. AfterCheck keeps parent and child check states
' consistent while the user clicks.
Imports System.Text
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles

Namespace Referenz
Public Class frmReferenzSendDataExt

    ''' <summary>
    ''' A constant may refer to cErrorModul even though it is declared below, so this evaluates to
    ''' "Forms.frmReferenzSendDataExt".
    ''' </summary>
    Private Const cRegistryName As String = "Forms." & cErrorModul
    Private Const cErrorSource As String = "MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmReferenzSendDataExt"

    Private Const cNoDataToSend As String = "Es gibt keine ausstehenden Änderungen."

    Private _App As clsApplication
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _Data As New List(Of clsReferenzTableData)
    ''' <summary>
    ''' Re-entrancy guard for lstData_AfterCheck: setting Checked in code raises AfterCheck again,
    ''' and this flag makes those nested calls return at once.
    ''' </summary>
    Private _CheckInProgress As Boolean = False


    Public Event OpenItem(ByVal TableName As String, ByVal IDValue As Integer)
    Public Event DataSended()
    Public Event DataRestored()

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
    End Property

    ''' <summary>
    ''' InitForm runs after both references are stored because it reads _App; the parameterless
    ''' constructor skips it, so that instance has no application, editor or button icons.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal ReferenzEditor As clsReferenzEditor)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        _App = Application
        _RefEditor = ReferenzEditor
        Call InitForm()
    End Sub

    ' nur zu Designer-Zwecken notwendig
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    Private Sub RefreshData()
        ' Replaces the whole list instead of merging, so GetData only sees tables from the most
        ' recent RefreshList. Tree tags built before a refresh may then find no match.
        _Data = ReferenzEditor.DataBase_ChangedData
    End Sub

    Private Sub InitForm()
        ' Guards the designer constructor path, where no application exists to supply the icons.
        If _App Is Nothing Then Exit Sub
        cmdCheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.select_all)
        cmdCheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.select_none)
    End Sub

    ''' <summary>
    ''' Matches the parent node's Tag against the table names after trimming and lowercasing both,
    ''' so " TblX" finds "tblx". The first match wins, and Nothing comes back when no table matches.
    ''' </summary>
    Private Function GetData(ByVal TableName As String) As clsReferenzTableData
        ' sucht bestimmt Reftabdata 
        For Each dat As clsReferenzTableData In _Data
            If dat.TableName.Trim.ToLower = TableName.Trim.ToLower Then
                Return dat
            End If
        Next dat
        Return Nothing
    End Function

    ' fügt die Änderungsdaten ein
    Public Sub RefreshList()

        Dim lst As KryptonTreeView
        Dim lstNode As KryptonTreeNode = Nothing
        Dim lstNode1 As KryptonTreeNode = Nothing
        Dim DS As DataSet
        Dim str As New Text.StringBuilder

        ' Must run first: both the tree and the later GetData lookups depend on the freshly loaded
        ' _Data.
        Call RefreshData()

        lst = lstData

        lst.BeginUpdate()
        lst.CheckBoxes = True
        lst.Sorted = True
        lst.Nodes.Clear()

        For Each dat As clsReferenzTableData In _Data

            ' Tables with no counted changes get no node at all, and neither do tables whose sync
            ' query returns nothing or no rows.
            If dat.CountNewItems = 0 Then Continue For

            DS = ReferenzEditor.DataBase_GetSyncValues(dat.TableName, dat.IDFieldName, "")
            If DS Is Nothing Then Continue For
            ' Only the first table of the returned DataSet is read here and in the row loop below.
            If DS.Tables(0).Rows.Count = 0 Then Continue For

            lstNode = New KryptonTreeNode
            With lstNode
                .Text = dat.TableCaption
                ' The table name in Tag is the key that SendData, CancelData and the double-click
                ' handler pass to GetData.
                .Tag = dat.TableName
                .Checked = True
            End With

            Select Case dat.CountNewItems
                Case 0 : lstNode.LongText = "(keine Änderungen)"
                Case 1 : lstNode.LongText = "(1 Änderung)"
                Case Else : lstNode.LongText = "(" & dat.CountNewItems & " Änderungen)"
            End Select

            For Each row As DataRow In DS.Tables(0).Rows

                str.Clear()

                ' Builds a row label from the table's caption fields. A field is skipped when the
                ' row's DataSet lacks it, when its trimmed value is blank, or when the label
                ' already contains that value case-insensitively. For example, after "Abies alba"
                ' a later value "abies" adds nothing, while "Pinus" turns the label into "Abies
                ' alba; Pinus".
                For Each field As String In dat.Table.CaptionFields
                    If Not DS.Tables(0).Columns.Contains(field) Then Continue For
                    If (NZ(row(field), "").ToString.Trim = "") Then Continue For
                    If str.ToString.ToLower.Contains(NZ(row(field), "").ToString.Trim.ToLower) Then Continue For

                    If str.Length > 0 Then str.Append("; ")
                    str.Append(NZ(row(field), "").ToString.Trim)
                Next

                ' Fallback when no caption field gave text, e.g. "tblX.ID=42" for table tblX, ID
                ' field ID and row ID 42.
                If str.Length = 0 Then str.Append(dat.TableName & "." & dat.IDFieldName & "=" & NZ(row(dat.IDFieldName), 0))

                lstNode1 = New KryptonTreeNode
                With lstNode1
                    ' A negative ID is labelled INSERT and any other ID UPDATE. SendData uses the
                    ' same sign rule to send inserts before updates.
                    If NZ(row(dat.IDFieldName), 0) < 0 Then .Text = "INSERT: " & str.ToString Else .Text = "UPDATE: " & str.ToString
                    ' The row ID kept in Tag is what SendData and CancelData read back with CInt,
                    ' and what the double-click handler passes to OpenItem.
                    .Tag = NZ(row(dat.IDFieldName), 0)
                    .Checked = True
                End With
                lstNode.Nodes.Add(lstNode1)
            Next row
            lst.Nodes.Add(lstNode)
        Next dat

        lstData.EndUpdate()

        lst = Nothing

        ' Publishing needs User_IsUser to be true and a non-empty tree (checked just below), while
        ' discarding only needs a non-empty tree.
        If ReferenzEditor.User_IsUser Then
            FormFooter.OKButtonEnabled = True
        Else
            FormFooter.OKButtonEnabled = False
        End If
        ' With nothing left, the tree is hidden and the info label tells the user there are no
        ' pending changes.
        If lstData.Nodes.Count = 0 Then
            FormFooter.OKButtonEnabled = False
            FormFooter.CancelButtonEnabled = False
            lblInfo.Text = cNoDataToSend
            lblInfo.Visible = True
            lstData.Visible = False
        Else
            FormFooter.CancelButtonEnabled = True
            lblInfo.Visible = False
            lstData.Visible = True
        End If
    End Sub

    Private Sub SendData()

        Dim i As Integer
        Dim j As Integer
        Dim tmpCount As Integer = 0
        Dim tmpData As clsReferenzTableData
        Dim newIDs As New List(Of Integer)
        Dim cntIDs As New List(Of Integer)

        Try
            Cursor.Current = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            _App.BusyStart("ReferenzSendData")

            ' ausgewählte elemente zählen
            For i = 0 To lstData.Nodes.Count - 1
                If Not lstData.Nodes(i).Checked Then Continue For
                For j = 0 To lstData.Nodes(i).Nodes.Count - 1
                    If lstData.Nodes(i).Nodes(j).Checked Then tmpCount += 1
                Next
            Next

            With ProgressBar
                .Minimum = 0
                .Maximum = tmpCount
                .Step = 1
                .Visible = True
            End With

            For i = 0 To lstData.Nodes.Count - 1

                If Not lstData.Nodes(i).Checked Then Continue For

                ' Maps the parent node back to its table data through the Tag set in RefreshList.
                ' Parents whose table is no longer in _Data, or which have no counted changes, are
                ' skipped.
                tmpData = GetData(lstData.Nodes(i).Tag.ToString)
                If tmpData Is Nothing Then Continue For
                If tmpData.CountNewItems = 0 Then Continue For

                newIDs.Clear()
                For j = 0 To lstData.Nodes(i).Nodes.Count - 1
                    If lstData.Nodes(i).Nodes(j).Checked Then newIDs.Add(CInt(lstData.Nodes(i).Nodes(j).Tag))
                Next

                ' Within each table, negative IDs (inserts) are sent in a first pass and all other
                ' IDs (updates) in a second pass.
                If newIDs.Count > 0 Then

                    ' erst Inserts

                    cntIDs.Clear()
                    For j = 0 To newIDs.Count - 1
                        If newIDs(j) >= 0 Then Continue For

                        cntIDs.Add(newIDs(j))
                        ProgressBar.PerformStep()

                        ' A batch is sent once it holds 101 IDs, or when the last ID of the table
                        ' is reached. For example, with IDs [-3, -1, 5, 7] the insert pass
                        ' collects -3 and -1 without flushing, because -1 is not last. The check
                        ' after the loop sends them, and the update pass then flushes 5 and 7 at j
                        ' = 3.
                        If cntIDs.Count > 100 Or j = newIDs.Count - 1 Then
                            ReferenzEditor.Do_SendData(tmpData.TableName, tmpData.IDFieldName, cntIDs, False)
                            cntIDs.Clear()
                        End If

                    Next

                    ' Sends the rest when the table's last ID belongs to the other pass, so the
                    ' in-loop flush never ran for this pass.
                    If cntIDs.Count > 0 Then
                        ReferenzEditor.Do_SendData(tmpData.TableName, tmpData.IDFieldName, cntIDs, False)
                        cntIDs.Clear()
                    End If

                    ' dann Updates

                    cntIDs.Clear()
                    For j = 0 To newIDs.Count - 1
                        If newIDs(j) < 0 Then Continue For

                        cntIDs.Add(newIDs(j))
                        ProgressBar.PerformStep()

                        If cntIDs.Count > 100 Or j = newIDs.Count - 1 Then
                            ReferenzEditor.Do_SendData(tmpData.TableName, tmpData.IDFieldName, cntIDs, False)
                            cntIDs.Clear()
                        End If
                    Next

                    If cntIDs.Count > 0 Then
                        ReferenzEditor.Do_SendData(tmpData.TableName, tmpData.IDFieldName, cntIDs, False)
                        cntIDs.Clear()
                    End If
                End If
            Next

            ' Setting DialogResult on a modal dialog normally closes it once the handler returns.
            DialogResult = DialogResult.OK
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            ProgressBar.Visible = False
            Cursor.Current = Cursors.Default
            ' Wraps the cause in a German message and rethrows, so the caller's RefreshList is
            ' skipped and the error reaches the caller. Finally still resets the UI and ends the
            ' busy state.
            Throw New Exception("Das Veröffentlichen der Änderungen war nicht erfolgreich.", ex)

        Finally
            ProgressBar.Visible = False
            Cursor.Current = Cursors.Default
            _App.BusyEnd("ReferenzSendData")
            ' Sits in Finally, so DataSended fires whenever at least one item was selected,
            ' whether or not every batch was sent.
            If tmpCount > 0 Then RaiseEvent DataSended()
        End Try

    End Sub

    Private Sub CancelData()

        Dim i As Integer
        Dim j As Integer
        Dim tmpCount As Integer = 0
        Dim tmpData As clsReferenzTableData
        Dim newIDs As New List(Of Integer)
        Dim cntIDs As New List(Of Integer)

        Try
            Cursor.Current = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            _App.BusyStart("ReferenzCancelData")

            ' ausgewählte elemente zählen
            For i = 0 To lstData.Nodes.Count - 1
                If Not lstData.Nodes(i).Checked Then Continue For
                For j = 0 To lstData.Nodes(i).Nodes.Count - 1
                    If lstData.Nodes(i).Nodes(j).Checked Then tmpCount += 1
                Next
            Next

            With ProgressBar
                .Minimum = 0
                .Maximum = tmpCount
                .Step = 1
                .Visible = True
            End With

            For i = 0 To lstData.Nodes.Count - 1

                If Not lstData.Nodes(i).Checked Then Continue For

                tmpData = GetData(lstData.Nodes(i).Tag.ToString)
                If tmpData Is Nothing Then Continue For
                If tmpData.CountNewItems = 0 Then Continue For

                newIDs.Clear()
                For j = 0 To lstData.Nodes(i).Nodes.Count - 1
                    If lstData.Nodes(i).Nodes(j).Checked Then newIDs.Add(CInt(lstData.Nodes(i).Nodes(j).Tag))
                Next

                If newIDs.Count > 0 Then

                    ' löschen, wenn es sich um gelöschte Arten handelt
                    Select Case tmpData.TableName.Trim.ToLower
                        Case "tblDeletedArten".ToLower
                            ' For this table the checked IDs are removed with one DELETE, joined
                            ' into an IN list, and only rows whose Flag_Sync is 0 are affected.
                            ' The statement runs on the editor's own connection and transaction,
                            ' and the progress bar does not advance for it.
                            _App.NetObjects.Access.Execute(ReferenzEditor.DataBase.Connection, "DELETE FROM tblDeletedArten WHERE Flag_Sync=0 AND " & tmpData.IDFieldName & " IN (" & String.Join(",", newIDs.ConvertAll(Function(x) x.ToString).ToArray) & ")", 0, ReferenzEditor.DataBase.Transaction, True)
                        Case Else
                            cntIDs.Clear()
                            For j = 0 To newIDs.Count - 1
                                cntIDs.Add(newIDs(j))
                                ProgressBar.PerformStep()

                                ' Every other table is restored through Do_UpdateData in batches
                                ' of up to 51 IDs. Inserts and updates are not separated here.
                                If cntIDs.Count > 50 Or j = newIDs.Count - 1 Then
                                    ReferenzEditor.Do_UpdateData(tmpData.TableName, tmpData.IDFieldName, cntIDs, False)
                                    cntIDs.Clear()
                                End If
                            Next

                            If cntIDs.Count > 0 Then
                                ReferenzEditor.Do_UpdateData(tmpData.TableName, tmpData.IDFieldName, cntIDs, False)
                                cntIDs.Clear()
                            End If
                    End Select
                End If
            Next

            DialogResult = DialogResult.OK
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Throw New Exception("Das Verwerfen der Änderungen war nicht erfolgreich.", ex)

        Finally
            ProgressBar.Visible = False
            Cursor.Current = Cursors.Default
            _App.BusyEnd("ReferenzCancelData")
            ' DataRestored is raised from Finally on the same terms as DataSended: a selection
            ' count above zero, with or without errors.
            If tmpCount > 0 Then RaiseEvent DataRestored()
        End Try

    End Sub

    ''' <summary>
    ''' The apply button only closes the dialog and sends nothing.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Anything other than Yes, including closing the dialog, aborts here, as for publishing below.
        If clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Änderungen zurücksetzen?", Microsoft.Samples.TaskDialogIcon.Warning,
                                      "Möchten Sie die ausgewählten Änderungen wirklich zurücksetzen?",
                                      Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No,
                                      "", 150, "", Microsoft.Samples.TaskDialogIcon.Information) <> clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then Exit Sub
        ' After a confirmed discard the tree is rebuilt from the editor, so items that were
        ' restored disappear from the list.
        CancelData()
        RefreshList()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Änderungen veröffentlichen?", Microsoft.Samples.TaskDialogIcon.Warning,
                              "Möchten Sie die ausgewählten Änderungen jetzt veröffentlichen?",
                              Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No,
                              "", 150, "", Microsoft.Samples.TaskDialogIcon.Information) <> clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then Exit Sub
        ' Runs only after the user answers Yes. Once SendData has finished without an exception,
        ' RefreshList rebuilds the tree and shows what is still unpublished.
        SendData()
        RefreshList()
    End Sub

    Private Sub cmdCheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckAll.Click
        Dim i As Integer
        Dim j As Integer

        ' BeginUpdate and EndUpdate keep the tree from redrawing once per node. Each Checked
        ' change still raises AfterCheck, which sets the same values again.
        lstData.BeginUpdate()

        For i = 0 To lstData.Nodes.Count - 1
            lstData.Nodes(i).Checked = True
            For j = 0 To lstData.Nodes(i).Nodes.Count - 1
                lstData.Nodes(i).Nodes(j).Checked = True
            Next
        Next

        lstData.EndUpdate()

    End Sub

    Private Sub cmdCheckNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckNone.Click
        Dim i As Integer
        Dim j As Integer

        lstData.BeginUpdate()

        For i = 0 To lstData.Nodes.Count - 1
            lstData.Nodes(i).Checked = False
            For j = 0 To lstData.Nodes(i).Nodes.Count - 1
                lstData.Nodes(i).Nodes(j).Checked = False
            Next
        Next

        lstData.EndUpdate()

    End Sub

    Private Sub lstData_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles lstData.AfterCheck
        ' Returns at once for check changes made by this handler itself, which stops the parent
        ' and child updates from bouncing back and forth.
        If _CheckInProgress Then Exit Sub

        lstData.BeginUpdate()

        ' A parent node passes its new state down to every child.
        If e.Node.Nodes.Count > 0 Then

            ' knoten hat childs, alle auf den gleichen wert setzen
            _CheckInProgress = True
            For i As Integer = 0 To e.Node.Nodes.Count - 1
                e.Node.Nodes(i).Checked = e.Node.Checked
            Next

            _CheckInProgress = False

        Else

            ' knoten hat keine childs, eltern-knoten auf ck=true/false setzen
            ' checked, wenn wenigstens ein kind checked ist
            Dim i As Boolean = False
            ' A child node sets its parent to checked when at least one sibling, itself included,
            ' is checked. Unchecking the last checked child unchecks the parent.
            For Each nod As KryptonTreeNode In e.Node.Parent.Nodes
                If nod.Checked Then
                    i = True
                    Exit For
                End If
            Next

            ' The parent is only written when its state changes, which avoids an extra AfterCheck
            ' call.
            If e.Node.Parent.Checked <> i Then
                _CheckInProgress = True
                e.Node.Parent.Checked = i
                _CheckInProgress = False
            End If

        End If

        lstData.EndUpdate()
    End Sub

    Private Sub lstData_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles lstData.NodeMouseClick

    End Sub

    Private Sub lstData_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles lstData.NodeMouseDoubleClick
        ' Only row nodes open an item; table nodes have children and return here.
        If e.Node.Nodes.Count > 0 Then Exit Sub
        Dim data As clsReferenzTableData = GetData(e.Node.Parent.Tag.ToString)
        If data Is Nothing Then Exit Sub

        ' The row ID stored in Tag is passed with the table name from the parent's entry in _Data,
        ' and non-numeric tags are ignored.
        If IsNumeric(e.Node.Tag.ToString) Then RaiseEvent OpenItem(data.TableName, CInt(e.Node.Tag.ToString))

    End Sub
End Class
End Namespace
