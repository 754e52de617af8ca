''' <summary>
''' Dialog that edits one connection item's caption and connection string. Both properties trim
''' whitespace when read and when written. The connection string can also be composed in a helper
''' dialog opened from its text box button. The footer buttons set DialogResult, so code that opens
''' this form modally can tell OK from Cancel.
''' </summary>
Public Class frmEditIniFileConnectionItem

    Public Property ConnectionItem_Caption As String
        Get
            Return Me.txtCaption.Value.Trim
        End Get
        Set(value As String)
            Me.txtCaption.Value = value.Trim
        End Set
    End Property

    Public Property ConnectionItem_ConnectionString As String
        Get
            Return Me.txtConnectionString.Value.Trim
        End Get
        Set(value As String)
            Me.txtConnectionString.Value = value.Trim
        End Set
    End Property

    Private Sub txtAdminConnectionWebTileCache_ButtonClick(Sender As Object) Handles txtConnectionString.ButtonClick
        Dim frmConnStr As New Standard.Components.Forms.frmConnectionString
        ' Seeds the helper dialog with the current text so the user edits the existing value
        ' rather than starting blank.
        frmConnStr.SetConnectionString(Me.txtConnectionString.Value)
        frmConnStr.IsOkEncryptedVisible = True
        If frmConnStr.ShowDialog(Me) Then
            Me.txtConnectionString.Value = frmConnStr.ConnectionString
        End If
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it must be
        ' disposed explicitly here.
        frmConnStr.Dispose()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
