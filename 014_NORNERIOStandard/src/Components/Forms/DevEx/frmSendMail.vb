' A dialog that collects a recipient, subject and body and sends them as a plain-text e-mail over
' SMTP, with an optional file attachment. Before showing the form, the caller sets the server, the
' credentials, the sender and the attachment path through properties. The recipient, subject and
' content properties read and write the text controls directly. When the form is shown it fills
' its title and the attachment name. Both the OK button and cmdSendMail call Senden, which
' validates the input, locks the fields, builds and sends the message, and then either closes with
' OK or restores the form after a failure.
Imports NORNERIO.Standard.Controls.DevEx
Namespace Components.Forms.DevEx
''' <summary>
''' Versendet E-Mails mit Anhängen an beliebige Empfänger
''' </summary>
Public Class frmSendMail
    ''' <summary>
    ''' Ermittelt, ob eine Kopie der Nachricht an den Absender gesendet werden soll.
    ''' </summary>
    Public Property SendCopyToSender() As Boolean
        Get
            Return _SendCopyToSender
        End Get
        Set(ByVal value As Boolean)
            _SendCopyToSender = value
        End Set
    End Property
    ''' <summary>
    ''' Titel der Anwendung
    ''' </summary>
    Public Property AppTitle() As String
        Get
            Return _AppTitle
        End Get
        Set(ByVal value As String)
            _AppTitle = value
        End Set
    End Property
    ''' <summary>
    ''' SMTP-Server zum Senden
    ''' </summary>
    Public Property SMTP_Server() As String
        Get
            Return _SMTP_Server
        End Get
        Set(ByVal value As String)
            _SMTP_Server = value
        End Set
    End Property
    ''' <summary>
    ''' Benutzername zum Anmelden des SMTP-Servers
    ''' </summary>
    Public Property SMTP_UserName() As String
        Get
            Return _SMTP_UserName
        End Get
        Set(ByVal value As String)
            _SMTP_UserName = value
        End Set
    End Property
    ''' <summary>
    ''' Passwort zum Anmelden des SMTP-Servers
    ''' </summary>
    Public Property SMTP_Password() As String
        Get
            Return _SMTP_Password
        End Get
        Set(ByVal value As String)
            _SMTP_Password = value
        End Set
    End Property
    ''' <summary>
    ''' Proxyserver, falls nötig
    ''' </summary>
    Public Property Proxy() As System.Net.IWebProxy
        Get
            Return _Proxy
        End Get
        Set(ByVal value As System.Net.IWebProxy)
            _Proxy = value
        End Set
    End Property
    ''' <summary>
    ''' The string fields start as empty strings, so the Trim checks in Senden and the File.Exists
    ''' checks work even when the caller never sets them.
    ''' </summary>
    Private _Sender_Adress As String = ""
    Private _Sender_Name As String = ""
    Private _AttachmentFile As String = ""
    Private _AppTitle As String = ""
    Private _SendCopyToSender As Boolean = False
    Private _SMTP_Server As String = ""
    Private _SMTP_UserName As String = ""
    Private _SMTP_Password As String = ""
    Private _Proxy As System.Net.IWebProxy = Nothing
    Public Property AttachmentFile() As String
        Get
            Return _AttachmentFile
        End Get
        Set(value As String)
            _AttachmentFile = value
        End Set
    End Property
    ''' <summary>
    ''' The recipient properties have no backing field: values set before showing appear in the
    ''' controls, and the user's edits are read back when sending.
    ''' </summary>
    Public Property Empfaenger_Adress() As String
        Get
            Return txtEmpfaengerAdress.Value
        End Get
        Set(ByVal value As String)
            txtEmpfaengerAdress.Value = value
        End Set
    End Property
    Public Property Empfaenger_Name() As String
        Get
            Return txtEmpfaengerName.Value
        End Get
        Set(ByVal value As String)
            txtEmpfaengerName.Value = value
        End Set
    End Property
    Public Property Sender_Adress() As String
        Get
            Return _Sender_Adress
        End Get
        Set(value As String)
            _Sender_Adress = value
        End Set
    End Property
    Public Property Sender_Name() As String
        Get
            Return _Sender_Name
        End Get
        Set(value As String)
            _Sender_Name = value
        End Set
    End Property
    ''' <summary>
    ''' The subject is trimmed on both get and set, so "  Hallo " is stored and returned as "Hallo".
    ''' </summary>
    Public Property Subject() As String
        Get
            Return txtSubject.Value.Trim
        End Get
        Set(ByVal value As String)
            txtSubject.Value = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' Like Subject, the body is trimmed in both directions, which drops leading and trailing blank
    ''' lines as well as spaces.
    ''' </summary>
    Public Property Content() As String
        Get
            Return txtContent.Text.Trim
        End Get
        Set(ByVal value As String)
            txtContent.Text = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' The layout item of the send button gets the same minimum and maximum width, which fixes it
    ''' at 101 logical units scaled to the screen DPI (about 152 pixels at 150 %). Its minimum
    ''' height is the row height that clsLayoutZeilen derives from the form font.
    ''' </summary>
    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()
        Dim intControlHoehe As Integer = clsLayoutZeilen.Zeilenhoehe(Me.Font)

        Me.itemSendMail.MinSize = New Size(Me.LogicalToDeviceUnits(101), intControlHoehe)
        Me.itemSendMail.MaxSize = New Size(Me.LogicalToDeviceUnits(101), 0)

    End Sub

    ''' <summary>
    ''' The group title reads "Nachricht an &lt;Name&gt;" when a recipient name is set, and "Neue
    ''' Nachricht" otherwise.
    ''' </summary>
    Private Sub frmSendMail_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Text = "E-Mail versenden"
        Me.Root.Text = If(Empfaenger_Name.Trim = "", "Neue Nachricht", "Nachricht an " & Empfaenger_Name.Trim)
        ' The Parent check only hides the send item while it is still placed in the layout, so
        ' sending normally goes through the footer OK button.
        If Not Me.itemSendMail.Parent Is Nothing Then Me.itemSendMail.HideToCustomization()
        ' Only the file name is shown, not the full path, and a path that does not exist leaves
        ' the field empty.
        If IO.File.Exists(_AttachmentFile) Then
            Me.txtAttachment.Value = IO.Path.GetFileName(_AttachmentFile)
        Else
            Me.txtAttachment.Value = ""
        End If
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' DialogResult is set before Close so the caller of ShowDialog sees Cancel.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdSendMail_Click(sender As Object, e As EventArgs) Handles cmdSendMail.Click
        Senden()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Senden()
    End Sub
    Private Sub Senden()
        Dim NetCredentials As New System.Net.NetworkCredential()
        Dim MailMessage As New System.Net.Mail.MailMessage()
        Dim SMTPClient As New System.Net.Mail.SmtpClient()

        Try

            'Abfragen
            If _SMTP_Server.Trim = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                    "Kein SMTP-Server angegeben",
                    "Es wurde kein SMTP-Server in den Optionen angegeben.",
                    _AppTitle,
                    System.Windows.Forms.MessageBoxButtons.OK,
                    System.Windows.Forms.MessageBoxIcon.Warning,
                    System.Windows.Forms.MessageBoxDefaultButton.Button1
                    )
                Exit Sub
            End If

            If txtEmpfaengerAdress.Value.Trim = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                    "Keine E-Mail-Adresse angegeben",
                    "Es wurde keine E-Mail Adresse angegeben.",
                    _AppTitle,
                    System.Windows.Forms.MessageBoxButtons.OK,
                    System.Windows.Forms.MessageBoxIcon.Warning,
                    System.Windows.Forms.MessageBoxDefaultButton.Button1
                    )
                Exit Sub
            End If


            ' The fields are locked before DoEvents so that the waiting title is painted while the
            ' user cannot edit the input or trigger a second send. The Send call that follows
            ' blocks the UI thread.
            UseWaitCursor = True
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            FelderSperren(True)

            Me.Text = "E-Mail versenden - E-Mail wird versendet... Bitte warten..."
            System.Windows.Forms.Application.DoEvents()

            MailMessage.IsBodyHtml = False
            SMTPClient.Host = _SMTP_Server
            ' The port is fixed at 25, and no SSL setting is made.
            SMTPClient.Port = 25

            ' Credentials are set when either the user name or the password is non-blank. If only
            ' a password is given, an empty user name is sent with it.
            If _SMTP_UserName.Trim <> "" Or _SMTP_Password.Trim <> "" Then
                NetCredentials.UserName = _SMTP_UserName
                NetCredentials.Password = _SMTP_Password
                SMTPClient.UseDefaultCredentials = False
                SMTPClient.Credentials = NetCredentials
            End If

            ' An empty sender address makes the MailAddress constructor throw, which leads to the
            ' Catch branch with the failure message.
            MailMessage.From = New System.Net.Mail.MailAddress(_Sender_Adress, _Sender_Name)

            ' The display name is only used when it is non-blank. Otherwise the address alone is
            ' added.
            If Empfaenger_Name.Trim <> "" Then
                MailMessage.To.Add(New System.Net.Mail.MailAddress(Empfaenger_Adress, Empfaenger_Name))
            Else
                MailMessage.To.Add(New System.Net.Mail.MailAddress(Empfaenger_Adress))
            End If
            ' The copy goes to the sender as Bcc, so the recipient does not see it.
            If SendCopyToSender Then
                MailMessage.Bcc.Add(New System.Net.Mail.MailAddress(_Sender_Adress, _Sender_Name))
            End If

            MailMessage.Subject = Me.Subject
            MailMessage.Body = Me.Content

            ' The file is checked again at send time. If it is missing, the mail is sent without
            ' an attachment and without a warning.
            If System.IO.File.Exists(_AttachmentFile) Then
                MailMessage.Attachments.Add(New System.Net.Mail.Attachment(_AttachmentFile))
            End If
            SMTPClient.Send(MailMessage)

            ' On success the fields stay locked, because the form closes anyway.
            UseWaitCursor = False
            Cursor = System.Windows.Forms.Cursors.Default
            DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Close()

            ' DoEvents lets the form finish closing before the confirmation dialog appears.
            System.Windows.Forms.Application.DoEvents()
            clsTaskDialog.ZeigeMeldung(Nothing,
                "E-Mail gesendet",
                "Die E-Mail wurde gesendet.",
                _AppTitle,
                System.Windows.Forms.MessageBoxButtons.OK,
                System.Windows.Forms.MessageBoxIcon.Information,
                System.Windows.Forms.MessageBoxDefaultButton.Button1
                )

        Catch ex As Exception
            ' The Catch branch reverses the wait cursor, the locked fields and the title, so the
            ' user can correct the input and send again. The exception details are not shown.
            UseWaitCursor = False
            Cursor = System.Windows.Forms.Cursors.Default
            FelderSperren(False)
            Text = "E-Mail versenden"

            clsTaskDialog.ZeigeMeldung(Nothing,
                "E-Mail nicht gesendet",
                "Die E-Mail konnte nicht gesendet werden.",
                _AppTitle,
                System.Windows.Forms.MessageBoxButtons.OK,
                System.Windows.Forms.MessageBoxIcon.Warning,
                System.Windows.Forms.MessageBoxDefaultButton.Button1
                )
        Finally
            ' The message is disposed together with its attachments. This runs on every path out
            ' of the Try block.
            MailMessage.Dispose()
            SMTPClient.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' True disables the listed input controls and both send triggers, and False enables them
    ''' again.
    ''' </summary>
    Private Sub FelderSperren(Sperren As Boolean)
        Me.txtAttachment.Enabled = Not Sperren
        Me.txtContent.Enabled = Not Sperren
        Me.txtEmpfaengerName.Enabled = Not Sperren
        Me.txtSubject.Enabled = Not Sperren
        Me.cmdSendMail.Enabled = Not Sperren
        Me.FormFooter.OKButtonEnabled = Not Sperren
    End Sub

End Class
End Namespace
