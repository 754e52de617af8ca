' Shows a topmost login dialog that collects a user name and password. It exposes those values,
' plus the header, caption and message texts, as properties that read and write the form's
' controls directly. The OK path, by button or Enter, checks that neither field is empty before
' closing with DialogResult.OK. Cancel or Escape closes with DialogResult.Cancel, so a caller
' reads DialogResult to learn the outcome.
Namespace Components.Forms.DevEx
Public Class frmLogin

    Public Sub New()
        InitializeComponent()
        TopMost = True
        HeaderText = "MultiBaseCS Benutzerkonto"
        CaptionText = "Bitte geben Sie Ihre Zugangsdaten für das MultiBaseCS Benutzerkonto an."
    End Sub

#Region "Eigenschaften"

    ''' <summary>
    ''' Shown in the message box when the user name is empty. The OK handler reads it through its
    ''' implicit backing field, so setting this property changes that message.
    ''' </summary>
    Public Property ErrorTextUserName As String = "Bitte geben Sie den Benutzernamen für Ihr MultiBaseCS Benutzerkonto an."


    Private _ErrorTextPassword As String = "Bitte geben Sie das Kennwort für Ihr MultiBaseCS Benutzerkonto an."

    Public Property ErrorTextKennwort As String
        Get
            Return _ErrorTextPassword
        End Get
        Set(value As String)
            _ErrorTextPassword = value
        End Set
    End Property

    Public Property AppTitle As String = "MultiBaseCS"

    Public Property CaptionText As String
        Set(value As String)
            lblCaption.Text = value
        End Set
        Get
            Return lblCaption.Text
        End Get
    End Property


    Public Property HeaderText As String
        Set(value As String)
            Header.Text = value
        End Set
        Get
            Return Header.Text
        End Get
    End Property

    ''' <summary>
    ''' The value lives only in the text box, so a user name set before showing also decides where
    ''' the Shown handler puts the focus.
    ''' </summary>
    Public Property Username As String
        Set(value As String)
            txtUserName.Value = value
        End Set
        Get
            Return txtUserName.Value
        End Get
    End Property

    Public Property Kennwort As String
        Set(value As String)
            txtPassword.Text = value
        End Set
        Get
            Return txtPassword.Value
        End Get
    End Property

#End Region


    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' In Visual Basic a Nothing string also compares equal to "", so a null value counts as
        ' empty here.
        If Username = "" Then
            MessageBox.Show(_ErrorTextUserName, _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtUserName.Focus()
        Else
            If Kennwort = "" Then
                MessageBox.Show(_ErrorTextPassword, _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtPassword.Focus()
            Else : DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Routes Enter and Escape to the same handlers as the footer buttons, so confirming by
    ''' keyboard runs the same empty-field checks.
    ''' </summary>
    Private Sub frmLoginBenutzerkonto_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                FormFooter_OKButtonClick()
            Case Keys.Escape
                FormFooter_CancelButtonClick()
        End Select
    End Sub

    Private Sub frmLoginBenutzerkonto_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' A prefilled user name, for example one set through Username, sends the caret straight to
        ' the password field.
        If txtUserName.Value = "" Then
            txtUserName.Focus()
        Else
            txtPassword.Focus()
        End If
    End Sub
End Class
End Namespace
