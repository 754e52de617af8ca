' Handles the menu commands of the banding control and the actions they start: editing and
' deleting observations, changing ring numbers, exporting record cards as PDF, mailing them, and
' showing positions on a map. Menu_Clicked reads the numeric Tag of the clicked item and
' dispatches on it. Row actions read GUID_Daten from the selected grid records and normalise it
' with FormatGUID_Std before passing it on. All PDF output goes through the shared BatBaseKarten
' object, whose FileName must be set before any CreatePDF call. Its stack is filled by
' AddToStapel, emptied by ClearStapel and printed by CreatePDF_Stapel. After data changes, the
' dataset is reset before RefreshForm and RefreshDetails so both redraw from reloaded data.
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls


Namespace BatBase
Partial Public Class ctlBatBase
    Inherits System.Windows.Forms.UserControl

#Region " Defines / Constants "

#End Region

#Region " Declarations "

    ' Anwendung

#End Region

#Region " Properties "

#End Region

#Region " Menu "

    ''' <summary>
    ''' Shared click handler for the menu items. A sender that is not a ToolStripMenuItem leaves tag
    ''' as Nothing, which is then checked by IsNumber. Only a Tag that passes IsNumber reaches the
    ''' Select Case, where its value picks the action.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim tag As Object = Nothing
        Dim menuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If menuItem IsNot Nothing Then tag = menuItem.Tag
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(tag) Then Exit Sub

        ' Each case that uses guidDaten assigns it first, so no GUID carries over from one click
        ' to the next.
        Dim guidDaten As String

        ' CInt is reached only after the IsNumber check. Some branches list two tags, so two
        ' different menu items run the same code.
        Select Case CInt(tag)
            Case 100001
                ' Writes today's date as two-digit day, two-digit month and four-digit year,
                ' separated by dots.
                txtBeringungsdatum.Text = Now.ToString("dd.MM.yyyy")

            Case 100002
                ShowDatePicker()

            Case 200001
                Wiederfund_Add(txtRingnummer.Value.Trim(), 0, 0)

            Case 200002
                ' Single-record actions need exactly one selected row. With zero or several rows
                ' they return without any message, and a GUID that is blank after FormatGUID_Std
                ' also aborts.
                If Not (GridGroupingControl.Table.SelectedRecords.Count = 1) Then Exit Sub
                guidDaten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString())
                If guidDaten.Trim() = "" Then Exit Sub
                Wiederfund_Edit(guidDaten)

            Case 200003
                ' No selection exits before any prompt. The confirmation text is singular for one
                ' row and plural for more, and any answer but Yes cancels.
                Select Case GridGroupingControl.Table.SelectedRecords.Count
                    Case 0
                        Exit Sub
                    Case 1
                        If Not (MessageBox.Show("Möchten Sie die markierte Beobachtung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then Exit Sub
                    Case Else
                        If Not (MessageBox.Show("Möchten Sie die markierten Beobachtungen wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then Exit Sub
                End Select

                Dim beobachtung As clsBeobachtung
                ' Deletion here means setting Flag_Trash on each record and writing it back with
                ' Store(True). Rows with a blank GUID and rows reported by Item_Locked are skipped
                ' without notice, so only part of the selection may be trashed.
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    guidDaten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString())
                    If guidDaten.Trim() <> "" Then
                        If _App.NetObjects.LockItems.Item_Locked(guidDaten) Then
                            Continue For
                        End If
                        beobachtung = New clsBeobachtung(_App, guidDaten)
                        beobachtung.Flag_Trash = True
                        beobachtung.Store(True)
                    End If
                Next

                ' Rebuilds derived data for the current ring number. For PostgreSQL and SQLite the
                ' filter wraps both sides in UPPER, so the match ignores case; other DBMS use
                ' plain equality. Single quotes are doubled so the value stays one SQL string
                ' literal, e.g. AB'12 becomes 'AB''12'.
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLite
                        BatBaseFunctions.UpdateZusatzData("UPPER(Ringnummer)=UPPER('" & _Beringungen.Ringnummer.Replace("'", "''") & "')", False, True, Nothing)
                    Case Else
                        BatBaseFunctions.UpdateZusatzData("Ringnummer='" & _Beringungen.Ringnummer.Replace("'", "''") & "'", False, True, Nothing)
                End Select

                ' Resets the cached data before FillDataGrid so the grid no longer shows the
                ' trashed rows.
                _Beringungen.ResetData()
                FillDataGrid(False)

            Case 200010
                If Not (GridGroupingControl.Table.SelectedRecords.Count = 1) Then Exit Sub
                guidDaten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString())
                If guidDaten.Trim() = "" Then Exit Sub
                ShowLiteraturzitate(guidDaten, False)

            ' Uses Beringung_GUID_Daten, the record held by the control, instead of a grid row, so
            ' this works with nothing selected.
            Case 400007
                guidDaten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Beringung_GUID_Daten)
                If guidDaten.Trim() = "" Then Exit Sub
                ShowLiteraturzitate(guidDaten, False)

            Case 200009
                ' Changing ring numbers needs the AllowEditBatBaseOrte right. Exit Select leaves
                ' the Select Case after the warning, so the dialog is never built.
                If Not _App.UserRights.AllowEditBatBaseOrte Then
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Select
                End If

                Dim frm As New frmInput
                Dim neueRingnummer As String
                Dim headerText As String

                ' An empty selection exits before the dialog opens. The header text is the same
                ' for one or many rows.
                Select Case GridGroupingControl.Table.SelectedRecords.Count
                    Case 0
                        Exit Sub
                    Case 1
                        headerText = "Bitte geben Sie die neue Ringnummer ein."
                    Case Else
                        headerText = "Bitte geben Sie die neue Ringnummer ein."
                End Select

                ' The dialog is prefilled with the current ring number. On OK, every selected
                ' record with a non-blank GUID that is not locked is moved to the entered number
                ' by ChangeRingnummer_Wiederfund. The entered value is passed on as typed. Cancel
                ' changes nothing.
                With frm
                    .Title = _App.Version.AppTitle
                    .Text = "Ringnummer ändern"
                    .HeaderText = headerText
                    .Value = _Beringungen.Ringnummer
                    If .ShowDialog() = DialogResult.OK Then
                        neueRingnummer = .Value
                        For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                            guidDaten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString())
                            If _App.NetObjects.LockItems.Item_Locked(guidDaten) Then
                                Continue For
                            End If
                            If guidDaten.Trim() <> "" Then _Beringungen.ChangeRingnummer_Wiederfund(guidDaten, neueRingnummer)
                        Next
                        ' ResetDataset comes before both refreshes, so they read the changed ring
                        ' numbers instead of cached rows.
                        _Beringungen.Dataset.ResetDataset()
                        RefreshForm(False)
                        RefreshDetails(False)
                    End If
                End With
                frm.Dispose()

            Case 200013
                If Not (GridGroupingControl.Table.SelectedRecords.Count = 1) Then Exit Sub
                guidDaten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString())
                If guidDaten.Trim() = "" Then Exit Sub
                Wiederfund_Duplicate(guidDaten)

            Case 200004
                If Not (GridGroupingControl.Table.SelectedRecords.Count = 1) Then Exit Sub
                guidDaten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString())
                If guidDaten.Trim() = "" Then Exit Sub
                ShowInMap_Wiederfund(guidDaten)

            Case 400006
                ShowInMap_Beringung()

            Case 400008
                ShowInMap_Flugstrecke()

            ' 200005 and 200012 differ only in the IsForFinder flag. False addresses the observer
            ' of the banding record, and True addresses the observer of the selected record itself
            ' (see CreatePDF_eMail).
            Case 200005
                If Not (GridGroupingControl.Table.SelectedRecords.Count = 1) Then Exit Sub
                guidDaten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString())
                If guidDaten.Trim() = "" Then Exit Sub
                CreatePDF_eMail(guidDaten, False)
                _Beringungen.Dataset.ResetDataset()
                RefreshForm(False)
                RefreshDetails(False)

            ' CreatePDF_eMail reports no result, so the checkbox is ticked whenever a non-blank
            ' GUID reaches this point.
            Case 400001
                guidDaten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Beringung_GUID_Daten)
                If guidDaten.Trim() = "" Then Exit Sub
                CreatePDF_eMail(guidDaten, False)
                chkKarteGesendet.Checked = True

            Case 200012
                If Not (GridGroupingControl.Table.SelectedRecords.Count = 1) Then Exit Sub
                guidDaten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString())
                If guidDaten.Trim() = "" Then Exit Sub
                CreatePDF_eMail(guidDaten, True)
                _Beringungen.Dataset.ResetDataset()
                RefreshForm(False)
                RefreshDetails(False)

            ' Queues every selected record with a non-blank GUID for the batch PDF; blank GUIDs
            ' are skipped silently. Whether a repeated GUID is queued twice is decided inside
            ' BatBaseKarten.AddToStapel.
            Case 200006
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    guidDaten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData().Item("GUID_Daten").ToString())
                    If guidDaten.Trim() <> "" Then CreatePDF_AddToStapel(guidDaten)
                Next

            Case 400002
                guidDaten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Beringung_GUID_Daten)
                If guidDaten.Trim() <> "" Then CreatePDF_AddToStapel(guidDaten)

            Case 200014, 400004
                BatBaseKarten.ClearStapel()

            ' True writes the batch to a temporary file and opens it; the 200015/400005 branch
            ' below passes False and asks for a save path instead.
            Case 200007, 400003
                CreatePDF_Stapel(True)
                _Beringungen.Dataset.ResetDataset()
                RefreshForm(False)
                RefreshDetails(False)

            Case 200015, 400005
                CreatePDF_Stapel(False)
                _Beringungen.Dataset.ResetDataset()
                RefreshForm(False)
                RefreshDetails(False)

            Case 200008
                ShowColumnSelector()

            Case 200011
                UpdateZusatzData()
        End Select
    End Sub

#End Region

#Region " Functions "

    ''' <summary>
    ''' Deletes the loaded banding record. It needs CanEdit, a loaded _Beringungen and a non-blank
    ''' ring number. The first prompt must be answered Yes. The second prompt appears only when
    ''' HasWiederfunde is true and decides only whether the recoveries are deleted too; answering No
    ''' still deletes the banding.
    ''' </summary>
    Public Sub Delete()
        Dim result As Boolean
        Dim deleteWiederfunde As Boolean = False

        If Not CanEdit Then Exit Sub
        If _Beringungen Is Nothing Then Exit Sub
        If _Beringungen.Ringnummer.Trim() = "" Then Exit Sub

        If Not (MessageBox.Show("Möchten Sie diese Beringung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then Exit Sub

        If _Beringungen.HasWiederfunde Then
            If MessageBox.Show("Zu dieser Beringung sind Wiederfunde in der Datenbank vorhanden." & vbCrLf & "Möchten Sie diese ebenfalls löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                deleteWiederfunde = True
            End If
        End If

        result = _Beringungen.Delete(deleteWiederfunde)
        ' Load_First loads another record so the form does not keep showing the deleted one.
        _Beringungen.Load_First()
        RefreshForm(False)
        RefreshDetails(False)
    End Sub

    ''' <summary>
    ''' Recomputes derived and correction data for the current record. DoEvents after setting the
    ''' wait cursor lets the cursor change appear before the updates block the UI thread.
    ''' </summary>
    Public Sub UpdateZusatzData()
        If Not CanEdit Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' Order matters here: cached data is reset first so UpdateZusatzData and
        ' UpdateKorrekturData work on fresh rows. Details are refreshed before the form, then
        ' RingnummerChanged tells listeners.
        _Beringungen.ResetData()
        _Beringungen.UpdateZusatzData()
        _Beringungen.UpdateKorrekturData(True)

        RefreshDetails(True)
        RefreshForm(False)

        RaiseEvent RingnummerChanged()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Writes all queued cards into one PDF. An empty stack only shows a message. With OpenFile
    ''' False the user picks a target and the path is remembered in the registry; with OpenFile True
    ''' the file goes to the temp folder and is opened.
    ''' </summary>
    Public Sub CreatePDF_Stapel(OpenFile As Boolean)
        Dim dateiName As String
        Dim dlg As New SaveFileDialog

        If BatBaseKarten.CountStapel = 0 Then
            MessageBox.Show("Es sind keine Druckaufträge im Speicher vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            If Not OpenFile Then
                Dim ringNr As String
                With dlg
                    .Filter = "Adobe PDF-Dateien (*.pdf)|*.pdf"
                    .FilterIndex = 1

                    ' The stored setting is a full file path from the last export; only its folder
                    ' is used as InitialDirectory.
                    dateiName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportPDFFile", "")
                    If dateiName <> "" Then
                        Dim fi As New FileInfo(dateiName)
                        dateiName = fi.DirectoryName
                    End If

                    .FileName = ""
                    ' With one queued card the suggested name comes from that card's ring number,
                    ' looked up in tblDaten by BatBaseKarten.GUID_Daten: ring AB123 gives
                    ' Wiederfundkarte_AB123. A blank ring number leaves the name empty, and
                    ' several cards give Wiederfundkarten.
                    If BatBaseKarten.CountStapel = 1 Then
                        ringNr = CStr(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ringnummer", "tblDaten", "GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(BatBaseKarten.GUID_Daten, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True))
                        If ringNr.Trim() <> "" Then .FileName = "Wiederfundkarte_" & ringNr.Trim()
                    Else
                        .FileName = "Wiederfundkarten"
                    End If

                    .InitialDirectory = dateiName
                    .Title = "Wiederfundkarten exportieren"
                    .CheckPathExists = True
                    .RestoreDirectory = True
                    .DefaultExt = "*.pdf"
                    If Not (.ShowDialog(Me) = DialogResult.OK) Then Exit Sub
                    dateiName = .FileName
                    If dateiName = "" Then Exit Sub
                End With

                ' The path is saved only after the dialog returns OK with a name, so a cancelled
                ' export keeps the previous folder.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportPDFFile", dateiName)
            Else
                ' Now.Ticks makes the temp file name differ from call to call, so an earlier file
                ' still open in a viewer is not overwritten.
                dateiName = My.Computer.FileSystem.SpecialDirectories.Temp & "\BatBaseKarten_" & CStr(Now.Ticks) & ".pdf"
            End If

            ' An existing target is deleted first. Only IOException is caught; other exception
            ' types from File.Delete propagate. If the file still exists afterwards, the export
            ' stops with a message.
            If File.Exists(dateiName) Then
                Try
                    File.Delete(dateiName)
                Catch ex As IOException
                End Try
                If File.Exists(dateiName) Then
                    MessageBox.Show("Die Wiederfundkarten konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            ' CreatePDFFromStapel writes to BatBaseKarten.FileName, so the name must be set before
            ' the call.
            BatBaseKarten.FileName = dateiName
            If BatBaseKarten.CreatePDFFromStapel() Then
                If OpenFile Then
                    ShellExecute(dateiName)
                Else
                    MessageBox.Show("Die Wiederfundkarten wurden exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("Die Wiederfundkarten konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' UseShellExecute True hands the file to the shell, which opens it with the program associated
    ''' with its extension. Disposing the Process object releases only the handle and leaves the
    ''' started program running.
    ''' </summary>
    Private Function ShellExecute(File As String) As Boolean
        Dim proc As New Process
        proc.StartInfo.FileName = File
        proc.StartInfo.UseShellExecute = True
        proc.StartInfo.RedirectStandardOutput = False
        proc.Start()
        proc.Dispose()
        Return True
    End Function

    Public Sub CreatePDF_AddToStapel(GUID_Daten As String)
        BatBaseKarten.AddToStapel(GUID_Daten)
    End Sub

    ''' <summary>
    ''' Builds the card PDF for one record in the temp folder and opens a prefilled mail with it
    ''' attached. The GUID is compared first with the banding GUID and then with each recovery. The
    ''' matching record's date fills the mail text (dd.MM.yyyy) and prefixes the file name
    ''' (yyyy-MM-dd). For ring AB123 the file is Temp\&lt;yyyy-MM-dd&gt;_AB123.pdf, or
    ''' Temp\_AB123.pdf when the date is missing.
    ''' </summary>
    Public Sub CreatePDF_eMail(GUID_Daten As String, Optional IsForFinder As Boolean = False)
        Dim dateiName As String = ""
        Dim beobachtungen As clsBatBaseBeobachtungen
        Dim beobachter As clsBeobachter
        Dim empfaengerAdresse As String = ""
        Dim nachname As String = ""
        Dim empfaengerName As String = ""
        Dim datum As String = ""
        Dim betreff As String = ""
        Dim inhalt As String = ""
        Dim artText As String = "den Wiederfund"

        beobachtungen = New clsBatBaseBeobachtungen(_App)
        beobachtungen.Load_GUID_Daten(GUID_Daten)

        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(beobachtungen.Beringung_GUID_Daten, GUID_Daten) Then
            If beobachtungen.Beringung_Data.Datum.HasValue Then
                datum = beobachtungen.Beringung_Data.Datum.Value.ToString("dd.MM.yyyy")
                dateiName = beobachtungen.Beringung_Data.Datum.Value.ToString("yyyy-MM-dd")
            End If
            artText = "die Beringung"
        Else
            ' The loop runs over all recoveries without stopping early, so if several match, the
            ' last one sets the date.
            For i As Integer = 0 To beobachtungen.Wiederfunde_Count - 1
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(beobachtungen.Wiederfund_Data(i).GUID_Daten, GUID_Daten) Then
                    If beobachtungen.Wiederfund_Data(i).Datum.HasValue Then
                        datum = beobachtungen.Wiederfund_Data(i).Datum.Value.ToString("dd.MM.yyyy")
                        dateiName = beobachtungen.Wiederfund_Data(i).Datum.Value.ToString("yyyy-MM-dd")
                    End If
                End If
            Next
        End If

        dateiName = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & dateiName & "_" & beobachtungen.Ringnummer & ".pdf"

        BatBaseKarten.FileName = dateiName
        ' FileName is set first because CreatePDFFromBeringung writes to it. If the PDF fails, no
        ' mail is prepared.
        If Not BatBaseKarten.CreatePDFFromBeringung(GUID_Daten) Then
            MessageBox.Show("Die Beringungskarte konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' With IsForFinder True, the recipient is the observer of the matched record: the
            ' banding observer when the GUID is the banding itself, otherwise the recovery's
            ' observer. With False it is always the banding observer. Without an observer, address
            ' and names stay empty.
            If IsForFinder Then
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(beobachtungen.Beringung_Data.GUID_Daten, GUID_Daten) Then
                    If beobachtungen.Beringung_Data.GUID_Beobachter.Trim() <> "" Then
                        beobachter = New clsBeobachter(_App, beobachtungen.Beringung_Data.GUID_Beobachter)
                        empfaengerAdresse = beobachter.eMail
                        nachname = beobachter.Nachname
                        empfaengerName = beobachter.Beobachter_Name
                    End If
                Else
                    For i As Integer = 0 To beobachtungen.Wiederfunde_Count - 1
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(beobachtungen.Wiederfund_Data(i).GUID_Daten, GUID_Daten) Then
                            beobachter = New clsBeobachter(_App, beobachtungen.Wiederfund_Data(i).GUID_Beobachter)
                            empfaengerAdresse = beobachter.eMail
                            nachname = beobachter.Nachname
                            empfaengerName = beobachter.Beobachter_Name
                        End If
                    Next
                End If
            Else
                If beobachtungen.Beringung_Data.GUID_Beobachter.Trim() <> "" Then
                    beobachter = New clsBeobachter(_App, beobachtungen.Beringung_Data.GUID_Beobachter)
                    empfaengerAdresse = beobachter.eMail
                    nachname = beobachter.Nachname
                    empfaengerName = beobachter.Beobachter_Name
                End If
            End If

            ' The configured subject and body are written for a recovery; for a banding record the
            ' phrase den Wiederfund is swapped for die Beringung.
            betreff = _App.Optionen.BatBaseSettings.EMailBetreff.Replace("den Wiederfund", artText)
            inhalt = _App.Optionen.BatBaseSettings.EMailBody.Replace("den Wiederfund", artText)

            ' Placeholders are replaced only when their value is non-blank, otherwise the marker
            ' stays in the text. For example, Ring #Ringnummer# vom #Datum# with ring AB123 and no
            ' date becomes Ring AB123 vom #Datum#.
            If datum.Trim() <> "" Then betreff = betreff.Replace("#Datum#", datum)
            If beobachtungen.Ringnummer.Trim() <> "" Then betreff = betreff.Replace("#Ringnummer#", beobachtungen.Ringnummer)
            If nachname.Trim() <> "" Then betreff = betreff.Replace("#Nachname#", nachname)

            If datum.Trim() <> "" Then inhalt = inhalt.Replace("#Datum#", datum)
            If beobachtungen.Ringnummer.Trim() <> "" Then inhalt = inhalt.Replace("#Ringnummer#", beobachtungen.Ringnummer)
            If nachname.Trim() <> "" Then inhalt = inhalt.Replace("#Nachname#", nachname)

            ' With EMailUseSMTP the modal frmSendMail gets the sender, recipient and SMTP settings
            ' and the attachment. Otherwise CreateAndDisplayOutlookMail receives only subject,
            ' recipient, body and attachment; the sender and SMTP options are not passed there.
            If _App.Optionen.BatBaseSettings.EMailUseSMTP Then
                Dim frm As New frmSendMail
                With frm
                    .AppTitle = _App.Version.AppTitle
                    .Sender_Adress = _App.Optionen.BatBaseSettings.EMailSenderAdress
                    .Sender_Name = _App.Optionen.BatBaseSettings.EMailSenderName
                    .Empfaenger_Adress = empfaengerAdresse
                    .Empfaenger_Name = empfaengerName
                    .AttachmentFile = dateiName
                    .Subject = betreff
                    .Content = inhalt
                    .SMTP_Password = _App.Optionen.BatBaseSettings.EMailSMTPPassword
                    .SMTP_Server = _App.Optionen.BatBaseSettings.EMailSMTPServer
                    .SMTP_UserName = _App.Optionen.BatBaseSettings.EMailSMTPUsername
                    .SendCopyToSender = _App.Optionen.BatBaseSettings.EMailSendCopyToSender
                    .ShowDialog()
                End With
                frm.Dispose()
            Else
                clsWeb.CreateAndDisplayOutlookMail(betreff, empfaengerAdresse, inhalt, dateiName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows up to two points or one flight line in a modal map. With all three arguments Nothing
    ''' it returns at once. _Map is created on first use and reused, so the four ClearGeometries
    ''' calls remove the geometries left from the previous call.
    ''' </summary>
    Private Sub ShowInMap(Optional PointBeringung As NetTopologySuite.Geometries.Geometry = Nothing, Optional PointWiederfund As NetTopologySuite.Geometries.Geometry = Nothing, Optional Flugstrecke As NetTopologySuite.Geometries.Geometry = Nothing)
        If PointBeringung Is Nothing And PointWiederfund Is Nothing And Flugstrecke Is Nothing Then Exit Sub

        If _Map Is Nothing Then _Map = New clsMap

        Me.Cursor = Cursors.WaitCursor

        Dim punkt As NetTopologySuite.Geometries.Point

        With _Map
            .Application = Application
            .Result_RasterValueLength = 5
            .AllowEdit = False
            .ClearGeometries(clsMap.eGeometrieTypes.Fundpunkt)
            .ClearGeometries(clsMap.eGeometrieTypes.Lines)
            .ClearGeometries(clsMap.eGeometrieTypes.Polygons)
            .ClearGeometries(clsMap.eGeometrieTypes.Points)

            ' A given Flugstrecke is drawn alone, and any points are then ignored. With both
            ' points set, both are added as red and blue geometries. In the else branch at most
            ' one point is set: a Point becomes the Fundpunkt via its X and Y, and any other
            ' geometry is added as a shape.
            If Flugstrecke Is Nothing Then
                If PointBeringung IsNot Nothing And PointWiederfund IsNot Nothing Then
                    .AddGeometrie(PointBeringung, 4326, Color.Red, Color.Black, 4, 50, True)
                    .AllowEdit = False
                    .AddGeometrie(PointWiederfund, 4326, Color.Blue, Color.Black, 4, 50, True)
                    .AllowEdit = False
                Else
                    If PointBeringung IsNot Nothing Then
                        If TypeOf PointBeringung Is NetTopologySuite.Geometries.Point Then
                            punkt = CType(PointBeringung, NetTopologySuite.Geometries.Point)
                            .SetFundpunkt(punkt.X, punkt.Y, 4326)
                        Else
                            .AddGeometrie(PointBeringung, 4326, Color.Red, Color.Black, 4, 50, True)
                        End If
                        .AllowEdit = False
                    End If
                    If PointWiederfund IsNot Nothing Then
                        If TypeOf PointWiederfund Is NetTopologySuite.Geometries.Point Then
                            punkt = CType(PointWiederfund, NetTopologySuite.Geometries.Point)
                            .SetFundpunkt(punkt.X, punkt.Y, 4326)
                        Else
                            .AddGeometrie(PointWiederfund, 4326, Color.Red, Color.Black, 4, 50, True)
                        End If
                        .AllowEdit = False
                    End If
                End If
            Else
                .AddGeometrie(Flugstrecke, 4326, Color.Blue, Color.Blue, 2, 50, True)
                .AllowEdit = False
            End If

            ' ShowDialog is modal, so the wait cursor stays until the map window closes and is
            ' reset below.
            .ShowDialog(Nothing)
        End With

        Me.Cursor = Cursors.Default
    End Sub

#End Region

End Class
End Namespace
