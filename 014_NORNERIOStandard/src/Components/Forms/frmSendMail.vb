' Collects a recipient, subject and body in a dialog, then sends them as a plain-text mail through
' a configured SMTP server, optionally attaching one file. The caller sets the sender, SMTP
' settings, window title and attachment path through properties before showing the form. The
' recipient, subject and content properties read and write the input controls directly. When the
' form is shown it displays the title and the attachment's file name. The send button checks its
' inputs, locks the form, builds and sends the message, and then either closes the form or unlocks
' it again.
Namespace Components.Forms
Public Class frmSendMail

    ''' <summary>
    ''' Used both as From and, when a copy is requested, as Bcc. An empty address makes the
    ''' MailAddress constructor throw, so sending ends in the failure message.
    ''' </summary>
    Private _Sender_Adress As String = ""
    Private _Sender_Name As String = ""
    ''' <summary>
    ''' Full path of the file to attach. The form shows only its file name, and the file is attached
    ''' only if it exists when the mail is sent.
    ''' </summary>
    Private _AttachmentFile As String = ""
    Private _AppTitle As String = ""

    ''' <summary>
    ''' When True, the sender is added as a Bcc recipient rather than a visible one.
    ''' </summary>
    Private _SendCopyToSender As Boolean = False
    Private _SMTP_Server As String = ""
    Private _SMTP_UserName As String = ""
    Private _SMTP_Password As String = ""
    Private _Proxy As System.Net.IWebProxy = Nothing


    Public Property SendCopyToSender As Boolean
        Get
            Return _SendCopyToSender
        End Get
        Set(value As Boolean)
            _SendCopyToSender = value
        End Set
    End Property

    Public Property AppTitle As String
        Get
            Return _AppTitle
        End Get
        Set(value As String)
            _AppTitle = value
        End Set
    End Property

    Public Property SMTP_Server As String
        Get
            Return _SMTP_Server
        End Get
        Set(value As String)
            _SMTP_Server = value
        End Set
    End Property

    Public Property SMTP_UserName As String
        Get
            Return _SMTP_UserName
        End Get
        Set(value As String)
            _SMTP_UserName = value
        End Set
    End Property

    Public Property SMTP_Password As String
        Get
            Return _SMTP_Password
        End Get
        Set(value As String)
            _SMTP_Password = value
        End Set
    End Property

    Public Property Proxy As System.Net.IWebProxy
        Get
            Return _Proxy
        End Get
        Set(value As System.Net.IWebProxy)
            _Proxy = value
        End Set
    End Property


    Public Property AttachmentFile As String
        Get
            Return _AttachmentFile
        End Get
        Set(value As String)
            _AttachmentFile = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the control untrimmed. Only the blank check before sending trims the value.
    ''' </summary>
    Public Property Empfaenger_Adress As String
        Get
            Return txtEmpfaengerAdress.Value
        End Get
        Set(value As String)
            txtEmpfaengerAdress.Value = value
        End Set
    End Property

    Public Property Empfaenger_Name As String
        Get
            Return txtEmpfaengerName.Value
        End Get
        Set(value As String)
            txtEmpfaengerName.Value = value
        End Set
    End Property

    Public Property Sender_Adress As String
        Get
            Return _Sender_Adress
        End Get
        Set(value As String)
            _Sender_Adress = value
        End Set
    End Property

    Public Property Sender_Name As String
        Get
            Return _Sender_Name
        End Get
        Set(value As String)
            _Sender_Name = value
        End Set
    End Property


    ''' <summary>
    ''' Trims in both directions, so leading and trailing whitespace never reaches the message
    ''' subject.
    ''' </summary>
    Public Property Subject As String
        Get
            Return txtSubject.Value.Trim
        End Get
        Set(value As String)
            txtSubject.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Uses the control's Text rather than Value, and trims the body the same way as the subject.
    ''' </summary>
    Public Property Content As String
        Get
            Return txtContent.Text.Trim
        End Get
        Set(value As String)
            txtContent.Text = value.Trim
        End Set
    End Property

    Private Sub frmSendMail_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Me.Text = _AppTitle
            ' Checking that the file exists keeps a stale or empty path from showing a name. For
            ' example, C:\Temp\report.pdf is shown as report.pdf.
            If IO.File.Exists(_AttachmentFile) Then
                Me.txtAttachment.Value = IO.Path.GetFileName(_AttachmentFile)
            Else
                Me.txtAttachment.Value = ""
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmdSendMail_Click(sender As Object, e As EventArgs) Handles cmdSendMail.Click
        Dim objSMTPMail As System.Net.Mail.MailMessage
        Dim SMTPUse As System.Net.Mail.SmtpClient
        Dim smtpUserInfo As System.Net.NetworkCredential

        ' Created before the Try block so that the Finally block disposes them on every exit,
        ' including the early Exit Sub returns.
        smtpUserInfo = New System.Net.NetworkCredential
        objSMTPMail = New System.Net.Mail.MailMessage
        SMTPUse = New System.Net.Mail.SmtpClient

        Try
            ' The server is checked before the recipient, so only the first missing setting is
            ' reported.
            If _SMTP_Server.Trim = "" Then
                MessageBox.Show("Es wurde kein SMTP-Server in den Optionen angegeben.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If txtEmpfaengerAdress.Value.Trim = "" Then
                MessageBox.Show("Es wurde keine E-Mail Adresse angegeben.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If


            Me.UseWaitCursor = True
            Cursor = Cursors.WaitCursor

            Me.txtAttachment.Enabled = False
            Me.txtContent.Enabled = False
            Me.txtEmpfaengerName.Enabled = False
            Me.txtSubject.Enabled = False
            Me.cmdSendMail.Enabled = False

            Me.Text = "E-Mail versenden - E-Mail wird versendet... Bitte warten..."
            ' Lets the new title and wait cursor paint before the blocking Send call holds the UI
            ' thread.
            Application.DoEvents()

            objSMTPMail.IsBodyHtml = False

            SMTPUse.Host = _SMTP_Server
            ' The port is fixed at 25 whatever server is configured.
            SMTPUse.Port = 25

            ' Credentials are set if either value is non-blank. A blank user name with the
            ' password x still sends credentials. When both are blank, the client keeps its
            ' default credential settings.
            If _SMTP_UserName.Trim <> "" Or _SMTP_Password.Trim <> "" Then
                smtpUserInfo.UserName = _SMTP_UserName
                smtpUserInfo.Password = _SMTP_Password
                SMTPUse.UseDefaultCredentials = False
                SMTPUse.Credentials = smtpUserInfo
            End If

            objSMTPMail.From = New System.Net.Mail.MailAddress(_Sender_Adress, Me._Sender_Name)
            ' A blank display name falls back to an address-only recipient.
            If Me.Empfaenger_Name.Trim <> "" Then
                objSMTPMail.[To].Add(New System.Net.Mail.MailAddress(Me.Empfaenger_Adress, Me.Empfaenger_Name))
            Else
                objSMTPMail.[To].Add(New System.Net.Mail.MailAddress(Me.Empfaenger_Adress))
            End If

            If SendCopyToSender Then
                objSMTPMail.Bcc.Add(New System.Net.Mail.MailAddress(_Sender_Adress, Me._Sender_Name))
            End If

            objSMTPMail.Subject = Me.Subject
            objSMTPMail.Body = Me.Content


            If IO.File.Exists(_AttachmentFile) Then
                objSMTPMail.Attachments.Add(New System.Net.Mail.Attachment(_AttachmentFile))
            End If


            ' Send is synchronous. Any failure in building or sending the message jumps to the
            ' Catch block with the form still locked.
            SMTPUse.Send(objSMTPMail)

            Me.UseWaitCursor = False
            Cursor = Cursors.Default

            ' The form closes before the success message, and DoEvents lets the close take effect
            ' so the message box appears without the dialog behind it.
            Me.Close()

            Application.DoEvents()

            MessageBox.Show("Die E-Mail wurde gesendet.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ' Reverses the locking steps so the user can correct the input and try again.
            Me.UseWaitCursor = False
            Cursor = Cursors.Default

            Me.txtAttachment.Enabled = True
            Me.txtContent.Enabled = True
            Me.txtEmpfaengerName.Enabled = True
            Me.txtSubject.Enabled = True
            Me.cmdSendMail.Enabled = True

            Me.Text = "E-Mail versenden"

            MessageBox.Show("Die E-Mail konnte nicht gesendet werden.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Finally
            ' Disposing the message also releases the attachment, so the attached file is no
            ' longer held open.
            objSMTPMail.Dispose()
            SMTPUse.Dispose()
        End Try
    End Sub
End Class
End Namespace
