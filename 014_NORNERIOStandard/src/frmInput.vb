''' <summary>
''' A modal text-input dialog: callers set Title and Value, show it, then read Value back. Each
''' footer button records its DialogResult before closing, so the caller can tell OK from Cancel.
''' </summary>
Public Class frmInput
    Public Property Value() As String
        Get
            Return txtValue.Text()
        End Get
        Set(ByVal value As String)
            txtValue.Text = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub frmInput_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call txtValue.Focus()
        ' Selecting all of the existing text after focusing lets the user's first keystroke
        ' replace the default value instead of appending to it.
        txtValue.SelectionStart = 0
        txtValue.SelectionLength = txtValue.Text.Length
    End Sub
End Class
