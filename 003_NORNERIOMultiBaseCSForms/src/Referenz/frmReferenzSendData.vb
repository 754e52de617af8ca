' Dialog that lists the reference tables with pending local changes and lets the user either
' publish the checked ones or discard them. RefreshList pulls the change summary from the assigned
' ReferenzEditor into _Data, shows only tables with at least one change, and pre-checks them.
' GetData later maps each checked item back to its table data through the table name kept in the
' item's Tag. The footer's OK and Cancel buttons ask for confirmation, run SendData or CancelData,
' then rebuild the list so it shows what is still pending. Application and ReferenzEditor must
' both be set before RefreshList runs, because it reads from both.
Imports System.Windows.Forms

Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports Microsoft.Samples

Namespace Referenz
Public Class frmReferenzSendData

#Region " privat - Declarations "

    Private Const cRegistryName As String = "Forms.frmReferenzSendData"
    Private Const cErrorSource As String = "MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmReferenzSendData"

    ''' <summary>
    ''' Shown in lblInfo when no table has pending changes. SendData also compares item tags against
    ''' this text.
    ''' </summary>
    Private Const cNoDataToSend As String = "Es gibt keine ausstehenden Änderungen."

    Private _App As clsApplication
    Private _RefEditor As clsReferenzEditor = Nothing
    ''' <summary>
    ''' Change summary per table, replaced on every RefreshData. It starts empty, so GetData finds
    ''' nothing until RefreshList has run.
    ''' </summary>
    Private _Data As New List(Of clsReferenzTableData)

#End Region

#Region " public - Properties "

    ' Eigenschaft für die Klasse Application
    ' =========================================================================
    <System.ComponentModel.Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' A Nothing assignment is ignored, so the previous application and its icons stay in
            ' place.
            If value Is Nothing Then Exit Property
            _App = value

            InitForm()
        End Set
    End Property
    ' =========================================================================


    ' Eigenschaft für die Klasse ReferenzEditor
    ' =========================================================================
    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(ByVal value As clsReferenzEditor)
            _RefEditor = value
        End Set
    End Property
    ' =========================================================================

#End Region

#Region " private - Functions/Methods "

    ''' <summary>
    ''' Takes the editor's current list instead of copying it. ReferenzEditor must be set first, or
    ''' this call fails.
    ''' </summary>
    Private Sub RefreshData()
        _Data = ReferenzEditor.DataBase_ChangedData
    End Sub


    ''' <summary>
    ''' Only loads the check-all and check-none icons, so it does nothing until an application is
    ''' assigned.
    ''' </summary>
    Private Sub InitForm()
        If _App Is Nothing Then Exit Sub
        cmdCheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.IC16_Check1Blue)
        cmdCheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Ic16_UnCheck1Blue)
    End Sub


    ''' <summary>
    ''' Matching trims and lower-cases both names, so " tblX" and "TBLX" match. The first match
    ''' wins, and Nothing is returned when no table matches.
    ''' </summary>
    Private Function GetData(ByVal TableName As String) As clsReferenzTableData
        For Each item In _Data
            If item.TableName.Trim.ToLower = TableName.Trim.ToLower Then Return item
        Next

        Return Nothing
    End Function


    ' Füllen der Liste
    ' =========================================================================
    Public Sub RefreshList()
        Dim resAdd As Integer
        Dim Item As ComponentFactory.Krypton.Toolkit.KryptonListItem = Nothing

        ' The summary is reloaded first, so the list and the later GetData lookups use the same
        ' data.
        RefreshData()

        ' Liste füllen
        With lstData
            .Items.Clear()

            For Each tblItem In _Data
                Item = New ComponentFactory.Krypton.Toolkit.KryptonListItem
                With Item
                    .ShortText = tblItem.TableCaption
                    .Tag = tblItem.TableName
                    ' The count only sets the wording of the second text line. With 3 changes it
                    ' reads "(3 Änderungen)".
                    Select Case tblItem.CountNewItems
                        Case 0
                            Item.LongText = "(keine Änderungen)"
                        Case 1
                            Item.LongText = "(1 Änderung)"
                        Case Else
                            Item.LongText = "(" & tblItem.CountNewItems & " Änderungen)"
                    End Select

                End With

                ' Tables without changes are never added, so every listed table starts checked.
                If tblItem.CountNewItems > 0 Then
                    resAdd = .Items.Add(Item)
                    If tblItem.CountNewItems > 0 Then
                        .SetItemChecked(resAdd, True)
                    Else
                        .SetItemChecked(resAdd, False)
                    End If
                End If
            Next

        End With

        ' Button initialisieren
        ' ---------------------------------------
        If ReferenzEditor.User_IsUser Then
            ' Publishing needs User_IsUser. An empty list turns the button off again below,
            ' whatever the user's rights.
            FormFooter.OKButtonEnabled = True
        Else
            FormFooter.OKButtonEnabled = False
        End If
        If lstData.Items.Count = 0 Then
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
    ' =========================================================================

    Private Sub SendData()
        ' Count is the total of pending changes over the checked tables and becomes the progress
        ' bar's maximum.
        Dim Count As Integer = 0
        Dim LoopCount As Integer = 0
        Dim tblData As clsReferenzTableData
        Dim IDValues As List(Of Integer)
        Dim NewIDs As New List(Of Integer)

        Try
            Cursor.Current = Cursors.WaitCursor

            _App.BusyStart("ReferenzSendData")

            ' Alle Records der ausgwählten Tabellen zählen
            For Each item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstData.CheckedItems
                ' The sum uses the counts from the last RefreshList, not the rows that are fetched
                ' later.
                Count += GetData(item.Tag.ToString).CountNewItems
            Next

            ' Progressbar initialisieren
            With ProgressBar
                .Minimum = 0
                .Maximum = Count
                .Step = 1
                .Visible = True
            End With

            ' Eigentliche Änderungen senden
            ' ----------------------------------------------
            For Each item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstData.CheckedItems
                If item.Tag.ToString = cNoDataToSend Then Exit For
                ' The Tag holds the table name set in RefreshList. Unknown names or tables with no
                ' changes are skipped.
                tblData = GetData(item.Tag.ToString)
                If tblData Is Nothing Then Continue For
                If tblData.CountNewItems = 0 Then Continue For

                ' The pass counter restarts for each table, so each table gets its own five
                ' passes.
                LoopCount = 0

' Each pass fetches the IDs still marked for sync and sends them. It repeats until the fetch comes
' back empty or a sixth pass would start, so a table whose rows stay marked is left after five
' sends.
Label_02:
                ' Daten aus der Tabelle holen
                IDValues = ReferenzEditor.DataBase_GetSyncIDValues(tblData.TableName, tblData.IDFieldName, "")

                ' Wenn keine Daten mehr da sind, Schleife beenden
                If IDValues.Count = 0 Then GoTo Label_03

                ' Schleife hochzählen
                LoopCount += 1

                ' Zeiten nach 5 Durchgängen beenden 
                ' (zu lang oder Senden hat nicht funktioniert)
                If LoopCount > 5 Then GoTo Label_03

                ' Wenn IDValues>0 (bedeutet: neu angelegt auf Client - senden an Server)
                NewIDs.Clear()
                ' Rows are sent in batches. Reaching 101 collected IDs, or the last index when it
                ' qualifies, triggers a send.
                For I As Integer = 0 To IDValues.Count - 1
                    ' This pass collects only IDs below zero. The second pass collects IDs of
                    ' zero or more.
                    If IDValues(I) >= 0 Then Continue For
                    NewIDs.Add(IDValues(I))

                    ProgressBar.PerformStep()
                    ' With 250 negative IDs whose last ID is zero or more, the loop sends 101 and
                    ' 101. The remaining 48 go out in the send after the loop.
                    If NewIDs.Count > 100 Or I = IDValues.Count - 1 Then
                        ReferenzEditor.Do_SendData(tblData.TableName, tblData.IDFieldName, NewIDs, False)
                        NewIDs.Clear()
                    End If
                Next
                ' Sends the remainder that the in-loop check misses when the last ID in the list
                ' is not negative.
                If NewIDs.Count > 0 Then
                    ReferenzEditor.Do_SendData(tblData.TableName, tblData.IDFieldName, NewIDs, False)
                    NewIDs.Clear()
                End If

                ' Wenn IDValues<0 (bedeutet: wurde auf dem Server ein Update für den Client durchgeführt)
                NewIDs.Clear()
                ' Same batching as the first pass, but for the opposite sign. So within each pass,
                ' negative IDs are sent before the others.
                For I As Integer = 0 To IDValues.Count - 1
                    If IDValues(I) < 0 Then Continue For
                    NewIDs.Add(IDValues(I))

                    ProgressBar.PerformStep()
                    If NewIDs.Count > 100 Or I = IDValues.Count - 1 Then
                        ReferenzEditor.Do_SendData(tblData.TableName, tblData.IDFieldName, NewIDs, False)
                        NewIDs.Clear()
                    End If
                Next
                If NewIDs.Count > 0 Then
                    ReferenzEditor.Do_SendData(tblData.TableName, tblData.IDFieldName, NewIDs, False)
                    NewIDs.Clear()
                End If

                ' Goes back to fetch the table's IDs again, since a successful send should clear
                ' their sync mark.
                GoTo Label_02
Label_03:
            Next

            ' Set only when every checked table has been processed. An exception skips it.
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            ProgressBar.Visible = False
            Cursor.Current = Cursors.Default
            ' Wraps the cause in a German message and rethrows. The caller's RefreshList is then
            ' skipped, and the exception leaves the event handler.
            Throw New Exception("Das Veröffentlichen der Änderungen war nicht erfolgreich.", ex)

        Finally
            ProgressBar.Visible = False
            Cursor.Current = Cursors.Default
            ' Runs on success and on failure, so every BusyStart here gets its matching BusyEnd.
            _App.BusyEnd("ReferenzSendData")

        End Try
    End Sub


    Private Sub CancelData()
        Dim Count As Integer = 0
        Dim tblData As clsReferenzTableData
        Dim IDValues As List(Of Integer)
        Dim NewIDs As New List(Of Integer)

        Try
            Cursor.Current = Cursors.WaitCursor

            _App.BusyStart("ReferenzCancelData")

            ' Alle Records der ausgwählten Tabellen zählen
            For Each item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstData.CheckedItems
                ' Same progress total as in SendData, taken from the pending counts.
                Count += GetData(item.Tag.ToString).CountNewItems
            Next

            ' Progressbar initialisieren
            With ProgressBar
                .Minimum = 0
                .Maximum = Count
                .Step = 1
                .Visible = True
            End With

            ' Eigentlich Änderungen zurücksenden
            ' ----------------------------------------------
            For Each item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstData.CheckedItems
                tblData = GetData(item.Tag.ToString)
                If tblData Is Nothing Then Continue For
                If tblData.CountNewItems = 0 Then Continue For

                ' The table name is compared in lower case, so any casing of tblDeletedArten takes
                ' the special branch.
                Select Case tblData.TableName.Trim.ToLower
                    Case "tblDeletedArten".ToLower
                        ' Deleted entries are discarded directly in SQL. Rows with Flag_Sync=0 are
                        ' removed through the editor's connection and current transaction, and the
                        ' progress bar does not move.
                        _App.NetObjects.Access.Execute(ReferenzEditor.DataBase.Connection, "DELETE FROM tblDeletedArten WHERE Flag_Sync=0", 0, ReferenzEditor.DataBase.Transaction, True)

                    Case Else
                        ' Daten aus der Tabelle holen
                        NewIDs.Clear()
                        ' Unlike SendData, each table is read once and all IDs of either sign are
                        ' handed to Do_UpdateData.
                        IDValues = ReferenzEditor.DataBase_GetSyncIDValues(tblData.TableName, tblData.IDFieldName, "")
                        For I As Integer = 0 To IDValues.Count - 1
                            NewIDs.Add(IDValues(I))
                            ProgressBar.PerformStep()
                            ' Every index adds an ID, so the last index always flushes. Batches
                            ' hold 51 IDs, and 120 IDs go out as 51, 51 and 18.
                            If NewIDs.Count > 50 Or I = IDValues.Count - 1 Then
                                ReferenzEditor.Do_UpdateData(tblData.TableName, tblData.IDFieldName, NewIDs, False)
                                NewIDs.Clear()
                            End If
                        Next
                End Select

            Next

            ' Reached only after every checked table has been handled. A failure in the SQL branch
            ' or in Do_UpdateData skips it.
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Throw New Exception("Das Verwerfen der Änderungen war nicht erfolgreich.", ex)

        Finally
            ProgressBar.Visible = False
            Cursor.Current = Cursors.Default
            _App.BusyEnd("ReferenzCancelData")

        End Try
    End Sub

#End Region

#Region " private - EventHandler"

    ''' <summary>
    ''' The Apply button only closes the dialog and sends nothing.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        ' Fenster schließen
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Dim TaskRes As clsGlobalFunctions.AKTaskDialogCommonButtons

        TaskRes = clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Änderungen zurücksetzen?", TaskDialogIcon.Warning, "Möchten Sie die ausgewählten Änderungen wirklich zurücksetzen?", TaskDialogCommonButtons.No Or TaskDialogCommonButtons.Yes, "", 150, "", TaskDialogIcon.Information)
        ' Anything other than Yes, including closing the dialog, cancels the discard.
        If TaskRes <> clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then Exit Sub

        ' The list is rebuilt afterwards, so discarded tables disappear. If CancelData throws, the
        ' rebuild is skipped.
        Call CancelData()
        Call RefreshList()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim TaskRes As clsGlobalFunctions.AKTaskDialogCommonButtons

        ' Meldung ausgeben (Sicher?)
        TaskRes = clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Änderungen veröffentlichen?", TaskDialogIcon.Warning, "Möchten Sie die ausgewählten Änderungen jetzt veröffentlichen?", TaskDialogCommonButtons.No Or TaskDialogCommonButtons.Yes, "", 150, "", TaskDialogIcon.Information)
        If TaskRes <> clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then Exit Sub

        ' Anything but Yes returned above, so publishing starts only after explicit consent. The
        ' list is then rebuilt to show what is still pending.
        Call SendData()
        Call RefreshList()
    End Sub

#End Region

    ''' <summary>
    ''' Checks every listed item. Since only tables with changes are listed, this selects all
    ''' pending tables.
    ''' </summary>
    Private Sub cmdCheckAll_Click(sender As Object, e As EventArgs) Handles cmdCheckAll.Click
        For i As Integer = 0 To lstData.Items.Count - 1
            lstData.SetItemChecked(i, True)
        Next
    End Sub

    ''' <summary>
    ''' With nothing checked, SendData and CancelData find no checked items and change nothing, but
    ''' they still set DialogResult to OK.
    ''' </summary>
    Private Sub cmdCheckNone_Click(sender As Object, e As EventArgs) Handles cmdCheckNone.Click
        For i As Integer = 0 To lstData.Items.Count - 1
            lstData.SetItemChecked(i, False)
        Next
    End Sub
End Class
End Namespace
