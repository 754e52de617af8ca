' A dialog that collects a recipient, subject and body, then sends them as one plain-text email
' over SMTP. The caller sets server, credentials, sender and an optional attachment path through
' properties before showing it, while the recipient, subject and content properties read and write
' the form's input controls directly. When shown, the attachment field displays a file name only
' if the path exists. The send button validates server and recipient, locks the inputs, builds and
' sends the message, then either closes with a confirmation or restores the inputs and reports
' failure; the message and client are disposed on every exit.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Net
Imports System.Net.Mail


Public Class frmSendMail
    ''' <summary>
    ''' Sender address and name feed the From header and, when SendCopyToSender is set, the Bcc copy
    ''' as well.
    ''' </summary>
    Private _Sender_Adress As String = ""
    Private _Sender_Name As String = ""
    ''' <summary>
    ''' Full path; a path that does not point to an existing file is ignored both in the display and
    ''' when sending.
    ''' </summary>
    Private _AttachmentFile As String = ""
    Private _AppTitle As String = ""
    Private _SendCopyToSender As Boolean = False
    Private _SMTP_Server As String = ""
    Private _SMTP_UserName As String = ""
    Private _SMTP_Password As String = ""
    Private _Proxy As IWebProxy = Nothing

#Region "Properties"
    Public Property SendCopyToSender As Boolean
        Get
            Return _SendCopyToSender
        End Get
        Set(ByVal value As Boolean)
            _SendCopyToSender = value
        End Set
    End Property
    Public Property AppTitle As String
        Get
            Return _AppTitle
        End Get
        Set(ByVal value As String)
            _AppTitle = value
        End Set
    End Property
    Public Property SMTP_Server As String
        Get
            Return _SMTP_Server
        End Get
        Set(ByVal value As String)
            _SMTP_Server = value
        End Set
    End Property
    Public Property SMTP_UserName As String
        Get
            Return _SMTP_UserName
        End Get
        Set(ByVal value As String)
            _SMTP_UserName = value
        End Set
    End Property
    Public Property SMTP_Password As String
        Get
            Return _SMTP_Password
        End Get
        Set(ByVal value As String)
            _SMTP_Password = value
        End Set
    End Property
    Public Property Proxy As IWebProxy
        Get
            Return _Proxy
        End Get
        Set(ByVal value As IWebProxy)
            _Proxy = value
        End Set
    End Property
    Public Property AttachmentFile As String
        Get
            Return _AttachmentFile
        End Get
        Set(ByVal value As String)
            _AttachmentFile = value
        End Set
    End Property
    ''' <summary>
    ''' Backed by the form control instead of a field, so a value set before showing appears in the
    ''' dialog and the user's edits are what gets sent.
    ''' </summary>
    Public Property Empfaenger_Adress As String
        Get
            Return txtEmpfaengerAdress.Value
        End Get
        Set(ByVal value As String)
            txtEmpfaengerAdress.Value = value
        End Set
    End Property
    Public Property Empfaenger_Name As String
        Get
            Return txtEmpfaengerName.Value
        End Get
        Set(ByVal value As String)
            txtEmpfaengerName.Value = value
        End Set
    End Property

    Public Property Sender_Adress As String
        Get
            Return _Sender_Adress
        End Get
        Set(ByVal value As String)
            _Sender_Adress = value
        End Set
    End Property
    Public Property Sender_Name As String
        Get
            Return _Sender_Name
        End Get
        Set(ByVal value As String)
            _Sender_Name = value
        End Set
    End Property
    ''' <summary>
    ''' Trimmed on both set and get, so " Hello " is stored and sent as "Hello".
    ''' </summary>
    Public Property Subject As String
        Get
            Return txtSubject.Value.Trim
        End Get
        Set(ByVal value As String)
            txtSubject.Value = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' Reads the control's Text rather than Value, and trims in both directions like Subject.
    ''' </summary>
    Public Property Content As String
        Get
            Return txtContent.Text.Trim
        End Get
        Set(ByVal value As String)
            txtContent.Text = value.Trim
        End Set
    End Property
#End Region

#Region "Control-Events"
    ''' <summary>
    ''' Runs when the form is displayed, so AttachmentFile must be set before showing. Only the file
    ''' name without its folder is shown; an empty or missing path leaves the field blank, and any
    ''' exception is swallowed.
    ''' </summary>
    Private Sub frmSendMail_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            If System.IO.File.Exists(_AttachmentFile) = True Then
                Me.txtAttachment.Value = Path.GetFileName(_AttachmentFile)
            Else
                Me.txtAttachment.Value = ""
            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region

    Private Sub cmdSendMail_Click(sender As System.Object, e As System.EventArgs) Handles cmdSendMail.Click
        Dim myCreds As New NetworkCredential
        Dim myMessage As New MailMessage
        Dim mySmtpClient As New SmtpClient

        Try
            ' Both checks return before any control is disabled, so the form stays editable;
            ' Finally still disposes the message and client.
            If _SMTP_Server.Trim = "" Then
                MessageBox.Show("Es wurde kein SMTP-Server in den Optionen angegeben.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If Me.txtEmpfaengerAdress.Value.Trim = "" Then
                MessageBox.Show("Es wurde keine E-Mail Adresse angegeben.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            Me.txtAttachment.Enabled = False
            Me.txtContent.Enabled = False
            Me.txtEmpfaengerName.Enabled = False
            Me.txtSubject.Enabled = False
            Me.cmdSendMail.Enabled = False

            Me.Text = "E-Mail versenden - E-Mail wird versendet... Bitte warten..."

            ' Lets the form repaint the new title, cursor and disabled inputs before the blocking
            ' Send call on the UI thread.
            Application.DoEvents()

            myMessage.IsBodyHtml = False
            mySmtpClient.Host = _SMTP_Server
            mySmtpClient.Port = 25

            ' Credentials are attached when either value is non-blank; for example user "x" with
            ' an empty password still sends credentials with an empty password.
            If (_SMTP_UserName.Trim = "") = False Or (_SMTP_Password.Trim = "") = False Then
                myCreds.UserName = _SMTP_UserName
                myCreds.Password = _SMTP_Password
                mySmtpClient.UseDefaultCredentials = False
                mySmtpClient.Credentials = myCreds
            End If

            ' Building a MailAddress throws on an empty or malformed address, which lands in the
            ' Catch path with the generic failure message.
            myMessage.From = New MailAddress(_Sender_Adress, _Sender_Name)

            ' The blank check trims the name, but the untrimmed name is what goes into the
            ' address.
            If Empfaenger_Name.Trim <> "" Then
                myMessage.To.Add(New MailAddress(Empfaenger_Adress, _
                                                 Empfaenger_Name))
            Else
                myMessage.To.Add(New MailAddress(Empfaenger_Adress))
            End If

            ' Bcc keeps the sender's copy hidden from the recipient.
            If SendCopyToSender Then
                myMessage.Bcc.Add(New MailAddress(_Sender_Adress, _
                                                  _Sender_Name))
            End If


            myMessage.Subject = Subject
            myMessage.Body = Content

            ' Checked again at send time, so a file removed after the dialog was shown is skipped
            ' instead of failing.
            If File.Exists(_AttachmentFile) = True Then
                myMessage.Attachments.Add(New Attachment(_AttachmentFile))
            End If

            mySmtpClient.Send(myMessage)

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            ' Closing first means the confirmation box appears without the dialog behind it.
            Me.Close()

            Application.DoEvents()

            MessageBox.Show("Die E-Mail wurde gesendet.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Any failure from address parsing, attaching or sending undoes the lockdown so the
            ' user can correct the input and retry.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            Me.txtAttachment.Enabled = True
            Me.txtContent.Enabled = True
            Me.txtEmpfaengerName.Enabled = True
            Me.txtSubject.Enabled = True
            Me.cmdSendMail.Enabled = True

            Me.Text = "E-Mail versenden"

            MessageBox.Show("Die E-Mail konnte nicht gesendet werden.", _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs on every exit, including the early Exit Sub cases; disposing the message also
            ' releases its attachments.
            myMessage.Dispose()
            mySmtpClient.Dispose()
        End Try

    End Sub
End Class
