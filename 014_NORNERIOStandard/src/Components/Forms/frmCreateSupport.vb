' Implements a Windows form where a user files a support request with contact details, topic, text
' and file attachments, then submits it through the Support object. On Shown the form fills its
' choice lists, loads the support groups for the selected software and restores contact details
' saved from the last successful validation. Callers set SupportSoftware and SupportEdition and
' may add extra field/value pairs through AddSupportData before the form is shown. The send button
' validates the form, saves the contact fields, packs the field pairs and attached files into two
' delimited strings and passes them, with the other values, to CreateSupport.
Imports System.Text
Imports System.IO

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.CreateSupport

Namespace Components.Forms
Public Class frmCreateSupport

    ''' <summary>
    ''' Key under which the contact fields are saved and restored, combined with AppTitle as the
    ''' application name.
    ''' </summary>
    Private Const cRegistryName As String = "Standardkomponenten.frmSendErrorMail"

    ''' <summary>
    ''' Assigned to FileList.MaxFileSize on Shown; AddFile reports FileSizeReached once the
    ''' attachments would pass it.
    ''' </summary>
    Private Const cMaxAttachmentSize As Integer = 500000

    ''' <summary>
    ''' The explicit number of the chosen member is passed to GetSupportGroups when the form loads
    ''' the support groups.
    ''' </summary>
    Public Enum eSupportSoftware
        MultiBaseCS = 1
    End Enum

    ''' <summary>
    ''' The chosen member is passed as the first argument of CreateSupport.
    ''' </summary>
    Public Enum eSupportEdition
        MultiBaseCS_Professional = 2
        MultiBaseCS_Server = 3
        MultiBaseCS_Home = 4
    End Enum

    ''' <summary>
    ''' One instance serves both the group lookup on Shown and the final submission.
    ''' </summary>
    Private _CreateSupport As New Support

    ''' <summary>
    ''' Extra field ID to value pairs from the caller; each is sent ahead of the form's own fields.
    ''' </summary>
    Private _SupportData As New Dictionary(Of Integer, String)

    Private _SupportSoftware As eSupportSoftware = eSupportSoftware.MultiBaseCS
    Private _SupportEdition As eSupportEdition = eSupportEdition.MultiBaseCS_Professional

    Private _Proxy As Net.IWebProxy = Nothing

    ''' <summary>
    ''' Used both as the message box caption and as the application name for the saved settings, so
    ''' those settings are kept apart per software; any value without a case yields an empty string.
    ''' </summary>
    Private ReadOnly Property AppTitle As String
        Get
            Select Case _SupportSoftware
                Case eSupportSoftware.MultiBaseCS : Return "MultiBaseCS"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public Property SupportSoftware As eSupportSoftware
        Get
            Return _SupportSoftware
        End Get
        Set(value As eSupportSoftware)
            _SupportSoftware = value
        End Set
    End Property

    Public Property SupportEdition As eSupportEdition
        Get
            Return _SupportEdition
        End Get
        Set(value As eSupportEdition)
            _SupportEdition = value
        End Set
    End Property

    Public Property Proxy As Net.IWebProxy
        Get
            Return _Proxy
        End Get
        Set(value As Net.IWebProxy)
            _Proxy = value
        End Set
    End Property

    Public Sub AddSupportData(ID_Field As Integer, Value As String)
        Try
            ' Removing first makes a repeated ID replace the earlier value instead of making Add
            ' throw on a duplicate key.
            If _SupportData.ContainsKey(ID_Field) Then _SupportData.Remove(ID_Field)
            _SupportData.Add(ID_Field, Value)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ClearSupportData()
        _SupportData.Clear()
    End Sub

    ''' <summary>
    ''' Checks the required fields in a fixed order and reports only the first empty one; Anrede,
    ''' Vorname, Institution and Bereich may stay empty.
    ''' </summary>
    Private Function CheckData() As Boolean
        Try
            If txtNachname.Value.Trim() = "" Then
                MessageBox.Show("Es wurde kein Name angegeben.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If txtFestnetz.Value.Trim() = "" Then
                MessageBox.Show("Es wurde kein Festnetztelefon angegeben.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If txtEMail.Value.Trim() = "" Then
                MessageBox.Show("Es wurde keine E-Mail Adresse angegeben.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If txtZeit.Value.Trim() = "" Then
                MessageBox.Show("Es wurde keine Zeit wann wir Sie erreichen angegeben.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If txtThema.Value.Trim() = "" Then
                MessageBox.Show("Es wurde kein Thema angegeben.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' The request text is read through Text, while the other fields are read through
            ' Value.
            If txtAnfrage.Text.Trim() = "" Then
                MessageBox.Show("Es wurde keine Anfrage angegeben.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the field list as ID#Value entries joined by "|". Both separators are stripped from
    ''' the value so each entry still splits cleanly: with "6#X" already present, adding 9 with
    ''' "01#23" gives "6#X|9#0123".
    ''' </summary>
    Private Sub AddSupportDataText(ByRef oSB As StringBuilder, ID_Field As Integer, Value As String)
        Try
            If oSB.Length > 0 Then oSB.Append("|")
            oSB.Append(ID_Field & "#" & Value.Replace("#", "").Replace("|", ""))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdSendMail_Click(sender As Object, e As EventArgs) Handles cmdSendMail.Click
        Dim oSupportDataText As New StringBuilder
        Dim oSupportFilesText As New StringBuilder
        Dim oReg As New clsRegistry
        Dim iBereich As Integer = 0
        Dim sFileB64 As String = ""
        Dim oFileF As New clsFileFunctions
        Dim sSupportInstName As String = ""

        Try

            ' The controls are locked before validation; any Exit Sub still runs Finally, which
            ' unlocks them again.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            cmdSendMail.Enabled = False

            txtAnfrage.Enabled = False
            txtAnrede.Enabled = False
            txtBereich.Enabled = False
            txtEMail.Enabled = False
            txtFestnetz.Enabled = False
            txtInstitution.Enabled = False
            txtNachname.Enabled = False
            txtThema.Enabled = False
            txtVorname.Enabled = False
            txtZeit.Enabled = False

            FileList.Enabled = False
            cmdFileAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdFileClear.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdFileDelete.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False

            Me.Text = "Hilfe anfordern - Anfrage wird verarbeitet... Bitte warten..."
            ' Lets the form repaint the disabled controls and the new caption before the request
            ' is processed.
            Application.DoEvents()

            If CheckData() = False Then Exit Sub

            ' Contact details are saved only after validation succeeds, whether or not the
            ' submission that follows works.
            oReg.Save34uFormSetting(AppTitle, cRegistryName, "Anrede", txtAnrede.Value)
            oReg.Save34uFormSetting(AppTitle, cRegistryName, "EMail", txtEMail.Value)
            oReg.Save34uFormSetting(AppTitle, cRegistryName, "Festnetz", txtFestnetz.Value)
            oReg.Save34uFormSetting(AppTitle, cRegistryName, "Institution", txtInstitution.Value)
            oReg.Save34uFormSetting(AppTitle, cRegistryName, "Nachname", txtNachname.Value)
            oReg.Save34uFormSetting(AppTitle, cRegistryName, "Vorname", txtVorname.Value)
            oReg.Save34uFormSetting(AppTitle, cRegistryName, "Zeit", txtZeit.Value)

            ' Caller-supplied pairs come first; a caller ID equal to one of the form's field IDs
            ' below ends up as a second entry with the same ID, not as a replacement.
            For Each iID_Field As Integer In _SupportData.Keys
                AddSupportDataText(oSupportDataText, iID_Field, _SupportData.Item(iID_Field))
            Next

            If txtAnrede.Value.Trim() <> "" Then AddSupportDataText(oSupportDataText, 12, txtAnrede.Value.Trim()) '12=Anrede
            If txtVorname.Value.Trim() <> "" Then AddSupportDataText(oSupportDataText, 7, txtVorname.Value.Trim()) '7=Vorname
            If txtNachname.Value.Trim() <> "" Then AddSupportDataText(oSupportDataText, 6, txtNachname.Value.Trim()) '6=Name
            If txtInstitution.Value.Trim() <> "" Then AddSupportDataText(oSupportDataText, 8, txtInstitution.Value.Trim()) '8=Institution
            If txtFestnetz.Value.Trim() <> "" Then AddSupportDataText(oSupportDataText, 9, txtFestnetz.Value.Trim()) '9=Festnetztelefon
            If txtEMail.Value.Trim() <> "" Then AddSupportDataText(oSupportDataText, 10, txtEMail.Value.Trim()) '10=E-Mail Adresse
            If txtZeit.Value.Trim() <> "" Then AddSupportDataText(oSupportDataText, 20, txtZeit.Value.Trim()) '20=Wann erreichen wir Sie

            ' Stays 0 when the Bereich choice is empty ("- keine Auswahl -") or not numeric.
            iBereich = 0 'Bereich
            If clsGlobalFunctions.IsNumber(txtBereich.Value.Trim()) Then iBereich = CType(txtBereich.Value.Trim(), Integer)

            ' Each attachment becomes "name|data" and entries are joined by "<NEWFILE>", so two
            ' files give "a.png|data1<NEWFILE>b.zip|data2". A file that no longer exists on disk
            ' or whose conversion returns blank text is skipped without a message.
            For Each oFile As clsFile In FileList.Files
                If File.Exists(oFile.FilePath) Then
                    sFileB64 = oFileF.FileToBase64(oFile.FilePath)

                    If sFileB64.Trim() = "" Then Continue For

                    If oSupportFilesText.Length > 0 Then oSupportFilesText.Append("<NEWFILE>")
                    oSupportFilesText.Append(oFile.FileName & "|")
                    oSupportFilesText.Append(sFileB64)
                End If
            Next

            ' Display name is Anrede, Vorname and Nachname joined by spaces, leaving out empty
            ' parts: Anrede "Herr" with empty Vorname and Nachname "X" gives "Herr X".
            sSupportInstName = txtNachname.Value.Trim()
            If txtVorname.Value.Trim() <> "" Then sSupportInstName = txtVorname.Value.Trim() & " " & sSupportInstName
            If txtAnrede.Value.Trim() <> "" Then sSupportInstName = txtAnrede.Value.Trim() & " " & sSupportInstName

            If _CreateSupport.CreateSupport(_SupportEdition, iBereich, txtThema.Value.Trim(), txtAnfrage.Text.Trim(), sSupportInstName, txtEMail.Value.Trim(), oSupportDataText.ToString(), oSupportFilesText.ToString()) = True Then
                MessageBox.Show("Ihre Supportanfrage wurde erfolgreich übermittelt.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' After a success the form closes, and Finally still runs on the closing form;
                ' after a failure it stays open with all input kept so the user can retry.
                Me.Close()
            Else
                MessageBox.Show("Ihre Supportanfrage konnte nicht übermittelt werden.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ' Any exception in packing or submitting ends here with the same failure message as a
            ' false return.
            MessageBox.Show("Ihre Supportanfrage konnte nicht übermittelt werden.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            cmdSendMail.Enabled = True

            txtAnfrage.Enabled = True
            txtAnrede.Enabled = True
            txtBereich.Enabled = True
            txtEMail.Enabled = True
            txtFestnetz.Enabled = True
            txtInstitution.Enabled = True
            txtNachname.Enabled = True
            txtThema.Enabled = True
            txtVorname.Enabled = True
            txtZeit.Enabled = True

            FileList.Enabled = True
            cmdFileAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdFileClear.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            cmdFileDelete.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True

            Me.Text = "Hilfe anfordern"
            Application.DoEvents()

        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the lists are filled before the saved values are assigned, so the restored
    ''' Anrede and Zeit are set against populated lists.
    ''' </summary>
    Private Sub frmCreateSupport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim oRessource As New clsRessourcen
        Dim oReg As New clsRegistry

        Try
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            Me.Text = AppTitle

            With txtAnrede
                .Clear()
                ' Each list starts with an entry whose value is the empty string; setting Value to
                ' "" selects it, and CheckData treats that as not chosen.
                .AddItem("", "- keine Auswahl -", "", Nothing)
                .AddItem("Herr", "Herr", "", Nothing)
                .AddItem("Herr Dr.", "Herr Dr.", "", Nothing)
                .AddItem("Frau", "Frau", "", Nothing)
                .AddItem("Frau Dr.", "Frau Dr.", "", Nothing)
                .IsSorted = True
                .Value = ""
                .Refresh()
            End With

            With txtZeit
                .Clear()
                .AddItem("", "- keine Auswahl -", "", Nothing)
                .AddItem("08:00 - 10:00 Uhr", "08:00 - 10:00 Uhr", "", Nothing)
                .AddItem("10:00 - 12:00 Uhr", "10:00 - 12:00 Uhr", "", Nothing)
                .AddItem("12:00 - 14:00 Uhr", "12:00 - 14:00 Uhr", "", Nothing)
                .AddItem("14:00 - 16:00 Uhr", "14:00 - 16:00 Uhr", "", Nothing)
                .AddItem("16:00 - 18:00 Uhr", "16:00 - 18:00 Uhr", "", Nothing)
                .AddItem("Zu keiner der angegebenen Zeiten", "Zu keiner der angegebenen Zeiten", "", Nothing)
                .IsSorted = True
                .Value = ""
                .Refresh()
            End With

            With txtBereich
                .Clear()

                .AddItem("", "- keine Auswahl -", "", Nothing)

                ' If this call throws, the user is told and the list keeps only the empty entry.
                ' The saved contact details and the button icons are still applied.
                Try
                    Dim oRet As DataSet = _CreateSupport.GetSupportGroups(SupportSoftware)

                    For Each oRow As DataRow In oRet.Tables(0).Rows
                        ' NZ replaces a null ID with 0 and a null name with an empty string, so a
                        ' row with a null ID becomes an entry whose value is "0".
                        .AddItem(clsGlobalFunctions.NZ(oRow.Item("ID_SupportGroup"), 0).ToString(), clsGlobalFunctions.NZ(oRow.Item("SupportGroup"), "").ToString(), "", Nothing)
                    Next
                Catch ex As Exception
                    MessageBox.Show("Die Bereiche konnten nicht geladen werden.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
                .IsSorted = True
                .Value = ""
                .Refresh()
            End With

            ' Each field falls back to an empty string when no value has been saved yet.
            txtAnrede.Value = oReg.Get34uFormSetting(AppTitle, cRegistryName, "Anrede", "")
            txtEMail.Value = oReg.Get34uFormSetting(AppTitle, cRegistryName, "EMail", "")
            txtFestnetz.Value = oReg.Get34uFormSetting(AppTitle, cRegistryName, "Festnetz", "")
            txtInstitution.Value = oReg.Get34uFormSetting(AppTitle, cRegistryName, "Institution", "")
            txtNachname.Value = oReg.Get34uFormSetting(AppTitle, cRegistryName, "Nachname", "")
            txtVorname.Value = oReg.Get34uFormSetting(AppTitle, cRegistryName, "Vorname", "")
            txtZeit.Value = oReg.Get34uFormSetting(AppTitle, cRegistryName, "Zeit", "")

            FileList.IsShowColumnHeader = False
            ' Sets the limit that AddFile checks against.
            FileList.MaxFileSize = cMaxAttachmentSize

            cmdFileAdd.Image = oRessource.GetImage(eIcons16.Add_Green)
            cmdFileDelete.Image = oRessource.GetImage(eIcons16.Minus)
        Catch ex As Exception
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick several files at once; each is handed to FileList.AddFile in the order
    ''' the dialog returns them.
    ''' </summary>
    Private Sub cmdFileAdd_Click(sender As Object, e As EventArgs) Handles cmdFileAdd.Click
        Dim oDlg As New OpenFileDialog
        Dim sFile As String = ""

        Try
            With oDlg
                .Filter = "Alle unterstützten Dateien|*.png;*.jpg;*.xlsx;*.docx;*.zip;*.rar;*.ods;*.odt;*.gif;*.bmp"
                .FilterIndex = 1
                .Title = "Datei anfügen"
                .CheckPathExists = True
                ' Names that do not exist can pass the dialog; the send handler checks File.Exists
                ' again and skips such entries.
                .CheckFileExists = False
                .RestoreDirectory = True
                .Multiselect = True

                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

                For Each sFile In .FileNames
                    ' Only FileSizeReached is handled: a message is shown and the remaining
                    ' selected files are not added, while those already added stay in the list;
                    ' other results pass silently.
                    Select Case FileList.AddFile(sFile)
                        Case NORNERIO.Standard.Controls.FileList.eAddFileResult.FileSizeReached
                            MessageBox.Show("Die maximale Dateigröße für die Anlagen wurde erreicht.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit For
                    End Select
                Next

                FileList.RefreshGrid()
            End With
        Catch ex As Exception
        Finally
            ' Runs on every path, including the early Exit Sub when the dialog is cancelled.
            oDlg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected entry by its path; any exception from reading the selection or removing
    ''' the file is swallowed.
    ''' </summary>
    Private Sub cmdFileDelete_Click(sender As Object, e As EventArgs) Handles cmdFileDelete.Click
        Try
            FileList.RemoveFileByFilePath(FileList.SelectedFile.FilePath)
            FileList.RefreshGrid()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdFileClear_Click(sender As Object, e As EventArgs) Handles cmdFileClear.Click
        ' RefreshGrid is needed after changing the list so the grid shows the empty state.
        FileList.Clear()
        FileList.RefreshGrid()
    End Sub
End Class
End Namespace
