' Asks for a user name and password and reports the outcome through DialogResult. Callers can
' prefill Username, change the header, caption and error texts, and read Username and Kennwort
' after the form closes with OK. OK, from the footer button or the Enter key, first checks that
' both fields are non-empty. If one is empty, it shows the matching error text titled with
' AppTitle and focuses that field. Cancel and Escape close with DialogResult.Cancel.
Namespace Components.Forms
Public Class frmLogin

#Region "Konstruktor"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.TopMost = True
        Me.HeaderText = "MultiBaseCS Benutzerkonto"
        Me.CaptionText = "Bitte geben Sie Ihre Zugangsdaten für das MultiBaseCS Benutzerkonto an."
    End Sub

#End Region

#Region "Eigenschaften"
    Private _AppTitle As String = "MultiBaseCS"

    Public Property ErrorTextUserName As String
        Get
            Return _ErrorTextUserName
        End Get
        Set(value As String)
            _ErrorTextUserName = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by _ErrorTextPassword and shown when OK is pressed with an empty password.
    ''' </summary>
    Public Property ErrorTextKennwort As String
        Get
            Return _ErrorTextPassword
        End Get
        Set(value As String)
            _ErrorTextPassword = value
        End Set
    End Property

    ''' <summary>
    ''' Used only as the title of the two validation message boxes.
    ''' </summary>
    Public Property AppTitle() As String
        Get
            Return _AppTitle
        End Get
        Set(ByVal Value As String)
            _AppTitle = Value
        End Set
    End Property

    Public Property CaptionText As String
        Get
            Return Me.lblCaption.Text
        End Get
        Set(value As String)
            Me.lblCaption.Text = value
        End Set
    End Property
#End Region

#Region "Properties"
    Public Property HeaderText As String
        Get
            Return Me.KryptonHeader.Text
        End Get
        Set(value As String)
            Me.KryptonHeader.Text = value
        End Set
    End Property
    Public Property Username As String
        Get
            Return Me.txtUserName.Value
        End Get
        Set(value As String)
            Me.txtUserName.Value = value
        End Set
    End Property

    Public Property Kennwort As String
        Get
            Return Me.txtPassword.Value
        End Get
        Set(value As String)
            Me.txtPassword.Text = value
        End Set
    End Property

#End Region

#Region "Methoden"


    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' The checks run in order, so with both fields empty only the user-name message appears.
        ' Under VB string comparison a Nothing value also counts as empty, but whitespace passes.
        If Me.Username = "" Then
            MessageBox.Show(Me._ErrorTextUserName, Me._AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtUserName.Focus()
        ElseIf Me.Kennwort = "" Then
            MessageBox.Show(Me._ErrorTextPassword, Me._AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtPassword.Focus()
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter and Escape call the footer handlers, so keyboard and button input share the same
    ''' validation and result.
    ''' </summary>
    Private Sub frmLoginBenutzerkonto_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                Me.FormFooter_OKButtonClick()
            Case System.Windows.Forms.Keys.Escape
                Me.FormFooter_CancelButtonClick()
        End Select
    End Sub

    Private Sub frmLoginBenutzerkonto_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' When Username was set before showing, focus goes straight to the password field.
        If Me.txtUserName.Value = "" Then
            Me.txtUserName.Focus()
        Else
            Me.txtPassword.Focus()
        End If
    End Sub

#End Region

#Region "private Members"

    Private _ErrorTextUserName As String = "Bitte geben Sie den Benutzernamen für Ihr MultiBaseCS Benutzerkonto an."
    Private _ErrorTextPassword As String = "Bitte geben Sie das Kennwort für Ihr MultiBaseCS Benutzerkonto an."
#End Region
End Class
End Namespace
