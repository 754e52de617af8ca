' Dialog for editing a connection entry. The caller sets the heading, caption and connection
' string, shows the form, and reads the trimmed values back after the footer's OK button has set
' DialogResult to OK. The connection string can also be edited in a nested dialog.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components.Forms.DevEx

Namespace DevEx
Public Class frmEditIniFileConnectionItem

    Public Property Ueberschrift As String
        Get
            Return Root.Text
        End Get
        Set(value As String)
            Root.Text = value
            ' The heading doubles as the form's accessible name, so both stay in sync.
            Me.AccessibleName = value
        End Set
    End Property

    Public Property ConnectionItem_Caption As String
        Get
            ' The value is trimmed on get and on set, so surrounding whitespace never reaches the
            ' caller.
            Return txtCaption.Value.Trim()
        End Get
        Set(value As String)
            txtCaption.Value = value.Trim
        End Set
    End Property

    Public Property ConnectionItem_ConnectionString As String
        Get
            Return txtConnectionString.Value.Trim()
        End Get
        Set(value As String)
            txtConnectionString.Value = value.Trim()
        End Set
    End Property

    Private Sub txtConnectionString_ButtonClick(Sender As Object) Handles txtConnectionString.ButtonClick
        Using Ctrl As New frmConnectionString

            ' The nested dialog starts from the current text. Its result replaces the field only
            ' on OK, so cancelling keeps the old value.
            Ctrl.SetConnectionString(Me.txtConnectionString.Value)
            Ctrl.IsOkEncryptedVisible = True

            If Ctrl.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.txtConnectionString.Value = Ctrl.ConnectionString
            End If

        End Using
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' DialogResult is set before Close so that ShowDialog's caller can tell OK from Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
End Namespace
