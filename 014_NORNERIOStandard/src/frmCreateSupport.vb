''' <summary>
''' Collects a support request from the user, checks the required contact fields and submits it
''' through the shared CreateSupport.Support object along with caller-supplied field data and
''' attached files. Callers may preload extra fields with AddSupportData before the form is shown;
''' on Shown the form fills the salutation, time and support-group lists, restores earlier contact
''' details from the registry and sets the attachment size limit. On send, contact details are saved
''' back to the registry, the dictionary entries and form fields are packed into one
''' "ID#value|ID#value" string, and attachments are Base64-encoded and joined. The result of the
''' submission decides whether the form closes or stays open.
''' </summary>
Public Class frmCreateSupport
    Private Const cRegistryName As String = "Standardkomponenten.frmSendErrorMail"
    Private Const cMaxAttachmentSize As Integer = 500000 'max. load of attachment files (500 KB)

    Public Enum eSupportSoftware
        MultiBaseCS = 1
    End Enum
    ''' <summary>
    ''' One instance serves both the group list loaded in Shown and the submission in
    ''' cmdSendMail_Click.
    ''' </summary>
    Private _CreateSupport As New NORNERIO.Standard.CreateSupport.Support
    ''' <summary>
    ''' Keys are field IDs and values are their texts; entries stay here across sends until
    ''' ClearSupportData is called, and they are serialized ahead of the form's own fields.
    ''' </summary>
    Private _SupportData As New Dictionary(Of Integer, String)
    Private _SupportSoftware As eSupportSoftware = eSupportSoftware.MultiBaseCS

    Public Enum eSupportEdition
        MultiBaseCS_Professional = 2
        MultiBaseCS_Server = 3
        MultiBaseCS_Home = 4
    End Enum
    Private _SupportEdition As eSupportEdition = eSupportEdition.MultiBaseCS_Professional

    Private _Proxy As System.Net.IWebProxy = Nothing

#Region " Properties "
    ''' <summary>
    ''' Used both as the message box caption and as the first argument of every registry read and
    ''' write; any SupportSoftware value other than MultiBaseCS yields an empty title.
    ''' </summary>
    Private ReadOnly Property AppTitle() As String
        Get
            Select Case _SupportSoftware
                Case eSupportSoftware.MultiBaseCS
                    Return "MultiBaseCS"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public Property SupportSoftware() As eSupportSoftware
        Get
            Return _SupportSoftware
        End Get
        Set(ByVal value As eSupportSoftware)
            _SupportSoftware = value
        End Set
    End Property

    Public Property SupportEdition() As eSupportEdition
        Get
            Return _SupportEdition
        End Get
        Set(ByVal value As eSupportEdition)
            _SupportEdition = value
        End Set
    End Property

    Public Property Proxy() As System.Net.IWebProxy
        Get
            Return _Proxy
        End Get
        Set(value As System.Net.IWebProxy)
            _Proxy = value
        End Set
    End Property

#End Region

#Region " Shared Methods "
    ''' <summary>
    ''' A repeated ID replaces the earlier value instead of failing on Add, e.g. AddSupportData(5,
    ''' "a") then AddSupportData(5, "b") leaves only 5 → "b".
    ''' </summary>
    Public Sub AddSupportData(ByVal ID_Field As Integer, ByVal Value As String)
        Try
            If _SupportData.ContainsKey(ID_Field) Then
                _SupportData.Remove(ID_Field)
            End If
            _SupportData.Add(ID_Field, Value)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes only the caller-supplied entries; the form's own fields are added freshly on every
    ''' send.
    ''' </summary>
    Public Sub ClearSupportData()
        _SupportData.Clear()
    End Sub
#End Region


    ''' <summary>
    ''' Prüft die Eingabedaten
    ''' </summary>
    Private Function CheckData() As Boolean
        ' Fields are checked in a fixed order and the first empty one shows its message and
        ' returns False, so at most one message appears per attempt; salutation, first name,
        ' institution and support area are optional, and any exception also yields False without a
        ' message.
        Try
            If txtNachname.Value.Trim = "" Then
                MessageBox.Show("Es wurde kein Name angegeben.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If txtFestnetz.Value.Trim = "" Then
                MessageBox.Show("Es wurde kein Festnetztelefon angegeben.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If txtEMail.Value.Trim = "" Then
                MessageBox.Show("Es wurde keine E-Mail Adresse angegeben.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If txtZeit.Value.Trim = "" Then
                MessageBox.Show("Es wurde keine Zeit wann wir Sie erreichen angegeben.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If txtThema.Value.Trim = "" Then
                MessageBox.Show("Es wurde kein Thema angegeben.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' The request text is read through Text, while the other inputs are read through
            ' Value.
            If txtAnfrage.Text.Trim = "" Then
                MessageBox.Show("Es wurde keine Anfrage angegeben.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends one "ID#value" pair, preceded by "|" unless the builder is still empty; "#" and "|"
    ''' are stripped from the value so they stay unambiguous as separators, e.g. builder
    ''' "6#Beispiel" plus ID 9 and "0123#45" gives "6#Beispiel|9#012345".
    ''' </summary>
    Private Sub AddSupportDataText(ByRef oSB As Text.StringBuilder, ByVal ID_Field As Integer, ByVal Value As String)
        Try
            If oSB.Length > 0 Then oSB.Append("|")
            oSB.Append(ID_Field & "#" & Value.Replace("#", "").Replace("|", ""))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Locks the form, validates, saves contact details, builds the data and file strings, submits
    ''' them, and always unlocks the form in Finally.
    ''' </summary>
    Private Sub cmdSendMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendMail.Click
        Dim sbSupportInfo As New Text.StringBuilder
        Dim sbFiles As New Text.StringBuilder
        Dim oRegistry As New NORNERIO.Standard.BaseClasses.clsRegistry
        Dim ID_Software As Integer = 0
        Dim sDataFrom As String = ""
        Dim nKey As Integer
        Dim oFiles As New NORNERIO.Standard.BaseClasses.clsFileFunctions
        Dim sBase64 As String = ""

        Try
            ' All inputs are disabled before any work so nothing can be changed or sent twice
            ' while the submission blocks the UI thread.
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
            ' Lets the new title, cursor and disabled state be painted before the blocking work
            ' begins.
            Application.DoEvents()

            ' This early Return still runs the Finally block, so the controls are re-enabled and
            ' the title is restored after a failed check.
            If CheckData() = False Then Return

            ' Einstellungen in Registry speichern
            oRegistry.Save34uFormSetting(AppTitle, cRegistryName, "Anrede", txtAnrede.Value)
            ' Saving happens after validation and before submission, so these details are kept for
            ' the next opening even when sending fails; topic, support area and request text are
            ' not saved.
            oRegistry.Save34uFormSetting(AppTitle, cRegistryName, "EMail", txtEMail.Value)
            oRegistry.Save34uFormSetting(AppTitle, cRegistryName, "Festnetz", txtFestnetz.Value)
            oRegistry.Save34uFormSetting(AppTitle, cRegistryName, "Institution", txtInstitution.Value)
            oRegistry.Save34uFormSetting(AppTitle, cRegistryName, "Nachname", txtNachname.Value)
            oRegistry.Save34uFormSetting(AppTitle, cRegistryName, "Vorname", txtVorname.Value)
            oRegistry.Save34uFormSetting(AppTitle, cRegistryName, "Zeit", txtZeit.Value)

            ' Supportinformationen
            For Each nKey In _SupportData.Keys
                ' Caller data comes first; if a caller used one of the fixed IDs used below, both
                ' pairs end up in the string.
                AddSupportDataText(sbSupportInfo, nKey, _SupportData(nKey))
            Next
            ' Only non-empty fields are appended, each under its own fixed ID; the required fields
            ' always pass after CheckData, so these checks only make a difference for the optional
            ' salutation, first name and institution.
            If txtAnrede.Value.Trim <> "" Then AddSupportDataText(sbSupportInfo, 12, txtAnrede.Value.Trim)
            If txtVorname.Value.Trim <> "" Then AddSupportDataText(sbSupportInfo, 7, txtVorname.Value.Trim)
            If txtNachname.Value.Trim <> "" Then AddSupportDataText(sbSupportInfo, 6, txtNachname.Value.Trim)
            If txtInstitution.Value.Trim <> "" Then AddSupportDataText(sbSupportInfo, 8, txtInstitution.Value.Trim)
            If txtFestnetz.Value.Trim <> "" Then AddSupportDataText(sbSupportInfo, 9, txtFestnetz.Value.Trim)
            If txtEMail.Value.Trim <> "" Then AddSupportDataText(sbSupportInfo, 10, txtEMail.Value.Trim)
            If txtZeit.Value.Trim <> "" Then AddSupportDataText(sbSupportInfo, 20, txtZeit.Value.Trim)

            ' The support-group list uses group IDs as item keys and "" for no selection, so an
            ' empty choice fails IsNumeric and 0 is sent.
            ID_Software = 0
            ' ID_SupportGroup ermitteln, falls möglich
            If IsNumeric(txtBereich.Value.Trim) Then ID_Software = CInt(txtBereich.Value.Trim)

            ' Anlagen konvertieren
            For Each oFile In FileList.Files
                ' Files that no longer exist or encode to an empty string are skipped silently;
                ' each kept file becomes "name|base64", joined by "<NEWFILE>", e.g.
                ' "a.png|<data><NEWFILE>b.zip|<data>".
                If IO.File.Exists(oFile.FilePath) Then
                    sBase64 = oFiles.FileToBase64(oFile.FilePath)
                    If sBase64.Trim = "" Then Continue For
                    If sbFiles.Length > 0 Then sbFiles.Append("<NEWFILE>")
                    sbFiles.Append(oFile.FileName & "|")
                    sbFiles.Append(sBase64)
                End If
            Next

            ' Builds the sender name from the salutation, first name and last name, skipping empty
            ' parts, e.g. "Frau Dr.", "Eva", "Beispiel" gives "Frau Dr. Eva Beispiel", and an
            ' empty first name gives "Frau Dr. Beispiel".
            sDataFrom = txtNachname.Value.Trim
            If txtVorname.Value.Trim <> "" Then sDataFrom = txtVorname.Value.Trim & " " & sDataFrom
            If txtAnrede.Value.Trim <> "" Then sDataFrom = txtAnrede.Value.Trim & " " & sDataFrom

            ' On True the form closes after the confirmation; on False it stays open with all
            ' entries intact so the user can retry.
            If _CreateSupport.CreateSupport(SupportEdition, ID_Software, txtThema.Value.Trim, txtAnfrage.Text.Trim, sDataFrom, txtEMail.Value.Trim, sbSupportInfo.ToString, sbFiles.ToString) Then
                MessageBox.Show("Ihre Supportanfrage wurde erfolgreich übermittelt.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            Else
                MessageBox.Show("Ihre Supportanfrage konnte nicht übermittelt werden.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ' Any exception during saving, encoding or submission shows the same failure message
            ' as a False result.
            MessageBox.Show("Ihre Supportanfrage konnte nicht übermittelt werden.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs on every exit path, including after Me.Close(), the validation Return and
            ' exceptions, restoring every control disabled above.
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
    ''' Fills the choice lists, loads the support groups, restores saved contact details and
    ''' configures the attachment list; a failure at any step skips the steps after it without a
    ''' message.
    ''' </summary>
    Private Sub frmCreateSupport_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim oRessource As New NORNERIO.Standard.Ressourcen16.clsRessources
        Dim ds As DataSet
        Dim oRegistry As New NORNERIO.Standard.BaseClasses.clsRegistry

        Try
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            With txtAnrede
                .Clear()
                ' The empty key is the "no selection" entry, matching the "" that CheckData treats
                ' as missing and that the Value assignment below selects.
                .AddItem("", "- keine Auswahl -")
                .AddItem("Herr", "Herr")
                .AddItem("Herr Dr.", "Herr Dr.")
                .AddItem("Frau", "Frau")
                .AddItem("Frau Dr.", "Frau Dr.")
                .IsSorted = True
                .Value = ""
                .Refresh()
            End With
            With txtZeit
                .Clear()
                .AddItem("", "- keine Auswahl -")
                .AddItem("08:00 - 10:00 Uhr", "08:00 - 10:00 Uhr")
                .AddItem("10:00 - 12:00 Uhr", "10:00 - 12:00 Uhr")
                .AddItem("12:00 - 14:00 Uhr", "12:00 - 14:00 Uhr")
                .AddItem("14:00 - 16:00 Uhr", "14:00 - 16:00 Uhr")
                .AddItem("16:00 - 18:00 Uhr", "16:00 - 18:00 Uhr")
                .AddItem("Zu keiner der angegebenen Zeiten", "Zu keiner der angegebenen Zeiten")
                .IsSorted = True
                .Value = ""
                .Refresh()
            End With
            With txtBereich
                .Clear()
                ' If the support groups cannot be loaded, the user is told and the rest of the
                ' setup, including restoring the saved contact details and setting MaxFileSize, still runs.
                .AddItem("", "- keine Auswahl -")
                Try
                    ds = _CreateSupport.GetSupportGroups(SupportSoftware)

                    ' Each group becomes an item whose key is its ID_SupportGroup as text, which
                    ' cmdSendMail_Click later parses into ID_Software.
                    For Each oDataRow As DataRow In ds.Tables(0).Rows
                        .AddItem(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("ID_SupportGroup"), 0).ToString, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("SupportGroup"), "").ToString)
                    Next
                Catch ex As Exception
                    MessageBox.Show("Die Supportbereiche konnten nicht geladen werden.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
                .IsSorted = True
                .Value = ""
                .Refresh()
            End With

            ' Einstellungen aus Registry lesen
            txtAnrede.Value = oRegistry.Get34uFormSetting(AppTitle, cRegistryName, "Anrede", "")
            ' These reads run after the lists are filled and replace the empty selection set
            ' above; a missing setting falls back to "".
            txtEMail.Value = oRegistry.Get34uFormSetting(AppTitle, cRegistryName, "EMail", "")
            txtFestnetz.Value = oRegistry.Get34uFormSetting(AppTitle, cRegistryName, "Festnetz", "")
            txtInstitution.Value = oRegistry.Get34uFormSetting(AppTitle, cRegistryName, "Institution", "")
            txtNachname.Value = oRegistry.Get34uFormSetting(AppTitle, cRegistryName, "Nachname", "")
            txtVorname.Value = oRegistry.Get34uFormSetting(AppTitle, cRegistryName, "Vorname", "")
            txtZeit.Value = oRegistry.Get34uFormSetting(AppTitle, cRegistryName, "Zeit", "")

            FileList.IsShowColumnHeader = False
            ' This limit is what makes FileList.AddFile report FileSizeReached in
            ' cmdFileAdd_Click.
            FileList.MaxFileSize = cMaxAttachmentSize

            cmdFileAdd.Image = oRessource.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.File)
            cmdFileDelete.Image = oRessource.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.RemoveItem)

        Catch ex As Exception

        Finally
            ' Resets the cursor even when setup failed part-way.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    
    ''' <summary>
    ''' Lets the user choose several files of the listed types and adds them to the attachment list
    ''' until the size limit is hit.
    ''' </summary>
    Private Sub cmdFileAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFileAdd.Click
        Dim oDialog As New OpenFileDialog
        Dim sError As String = ""

        Try
            With oDialog
                .Filter = "Alle unterstützten Dateien|*.png;*.jpg;*.xlsx;*.docx;*.zip;*.rar"
                .FilterIndex = 1
                .Title = "Datei anfügen"
                .CheckPathExists = True
                .CheckFileExists = False
                .RestoreDirectory = True
                .Multiselect = True
                ' Files are added one by one. When the size limit is reached, the remaining
                ' selected files are not added and the grid shows the files added so far.
                If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                For Each sFile In .FileNames
                    ' Only FileSizeReached is acted on; any other result of AddFile continues with
                    ' the next selected file.
                    Dim eResult As NORNERIO.Standard.Controls.FileListStyle.eAddFileResult = FileList.AddFile(sFile)
                    Select Case eResult
                        Case NORNERIO.Standard.Controls.FileListStyle.eAddFileResult.FileSizeReached
                            MessageBox.Show("Die maximale Dateigröße für die Anlagen wurde erreicht.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            FileList.RefreshGrid()
                            Exit Sub
                    End Select
                Next
                FileList.RefreshGrid()
            End With
        Catch ex As Exception

        Finally
            ' The dialog is disposed on every path, including the early Exit Sub when the user
            ' cancels.
            oDialog.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the currently selected attachment by its path and redraws the grid; exceptions are
    ''' caught and the list is left unchanged.
    ''' </summary>
    Private Sub cmdFileDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFileDelete.Click
        Try
            FileList.RemoveFileByFilePath(FileList.SelectedFile.FilePath)
            FileList.RefreshGrid()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes all attachments at once and redraws the grid so it shows the empty list.
    ''' </summary>
    Private Sub cmdFileClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFileClear.Click
        FileList.Clear()
        FileList.RefreshGrid()
    End Sub
End Class
