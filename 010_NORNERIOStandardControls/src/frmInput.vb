' A modal dialog that asks for one line of text. Callers set the heading, window title and
' caption, may seed Value, and read Value back once DialogResult is OK. The footer OK button and
' the Enter key in the text box both set OK and close the form. Footer Cancel sets Cancel. When
' the form is shown, the existing text is selected and focused, so typing replaces any seeded
' value.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms

Public Class frmInput
    Public Property HeaderText() As String
        Get
            Return KryptonHeader.Values.Heading
        End Get
        Set(ByVal Value As String)
            KryptonHeader.Values.Heading = Value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property
    Public Property Caption() As String
        Get
            Return lblCaption.Text
        End Get
        Set(ByVal Value As String)
            lblCaption.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the text box directly, so the result reflects whatever was typed when the
    ''' dialog closed.
    ''' </summary>
    Public Property Value() As String
        Get
            Return txtValue.Text
        End Get
        Set(ByVal Value As String)
            txtValue.Text = Value
        End Set
    End Property

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmInputItem_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtValue.SelectAll()
        txtValue.Focus()
    End Sub

    Private Sub txtValue_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValue.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter commits just like the footer OK button; all other keys pass through to the
                ' text box.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
        End Select


    End Sub
    ''' <summary>
    ''' Exposes the text box itself so callers can adjust settings that the properties above do not
    ''' wrap.
    ''' </summary>
    Public ReadOnly Property TextBox As ComponentFactory.Krypton.Toolkit.KryptonTextBox
        Get
            Return txtValue
        End Get
    End Property

End Class
