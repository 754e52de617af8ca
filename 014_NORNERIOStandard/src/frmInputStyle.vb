''' <summary>
''' Minimal modal input dialog: Value maps to the text box and Title to the window caption. The OK
''' button or Enter returns OK, and the Cancel button or Escape returns Cancel. On showing, the
''' whole text is preselected so typing replaces it.
''' </summary>
Public Class frmInputStyle

#Region "Properties"

    Public Property Value() As String
        Get
            Return txtValue.Text
        End Get
        Set(ByVal value As String)
            txtValue.Text = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

#End Region

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmInput_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txtValue.Focus()
        ' Selecting from 0 to the text length highlights everything, so the first keystroke
        ' overwrites the old value.
        txtValue.SelectionStart = 0
        txtValue.SelectionLength = txtValue.Text.Length
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Handles keys from the box and the form alike. Any exception while closing is silently
    ''' swallowed, leaving the dialog as it was.
    ''' </summary>
    Private Sub txtValue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValue.KeyDown, Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                    Exit Sub
                Case Keys.Escape
                    Me.DialogResult = DialogResult.Cancel
                    Me.Close()
            End Select
        Catch ex As Exception
        End Try
    End Sub

End Class
