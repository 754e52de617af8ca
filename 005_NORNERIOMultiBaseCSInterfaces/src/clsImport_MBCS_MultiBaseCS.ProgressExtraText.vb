' Shows extra status text in the progress footer, skipping it when no progress display is set.
Partial Public Class clsImport_MBCS_MultiBaseCS

    Private Sub ShowProgressExtraText(ByVal ProgressExtraText As String)
        If _Progress IsNot Nothing Then
            _Progress.FooterText = ProgressExtraText
            ' Processes pending window messages so the new footer text repaints right away.
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

End Class
