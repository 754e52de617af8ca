Namespace Components.Forms.DevEx
Partial Public Class frmShowMsg
    ''' <summary>The style block for the message page: font and colours of this form.</summary>
    Private Function SkinStil() As String
        Return "<style>body { font-family: '" & Me.Font.Name & "'; font-size: " & Me.Font.SizeInPoints.ToString(Globalization.CultureInfo.InvariantCulture) & "pt; color: " & ColorTranslator.ToHtml(Me.ForeColor) & "; background-color: " & ColorTranslator.ToHtml(Me.BackColor) & "; }</style>"
    End Function
End Class
End Namespace
