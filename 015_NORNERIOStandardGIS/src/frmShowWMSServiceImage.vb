''' <summary>
''' Closes then disposes the form when the footer's CancelButtonClick event fires.
''' </summary>
Public Class frmShowWMSServiceImage

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
        Me.Dispose()
    End Sub
End Class
