Imports System.Text.RegularExpressions

Namespace Components.Forms.DevEx
Partial Public Class frmShowMsg
    ''' <summary>The style block for the message page: font and colours of this form.</summary>
    Private Function SkinStil() As String
        Return "<style>body { font-family: '" & Me.Font.Name & "'; font-size: " & Me.Font.SizeInPoints.ToString(Globalization.CultureInfo.InvariantCulture) & "pt; color: " & ColorTranslator.ToHtml(Me.ForeColor) & "; background-color: " & ColorTranslator.ToHtml(Me.BackColor) & "; }</style>"
    End Function

    Private _TextOhneBrowser As RichTextBox

    ''' <summary>Mono's WebBrowser has no HTML engine here (Debian has no gluezilla) and shows an empty page: the
    ''' message is shown as text in a read-only box over the browser (paragraphs, line breaks, list items).</summary>
    Private Sub TextOhneBrowserZeigen(sender As Object, e As EventArgs) Handles Me.Shown
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        If _TextOhneBrowser Is Nothing Then
            _TextOhneBrowser = New RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True, .TabStop = False, .BorderStyle = BorderStyle.None,
                .BackColor = Me.BackColor, .ForeColor = Me.ForeColor, .Font = Me.Font}
            BrowserMsg.Controls.Add(_TextOhneBrowser)
        End If
        Dim Meldung As String = _SBMessageText.ToString()
        Dim Opt = RegexOptions.IgnoreCase Or RegexOptions.Singleline
        Meldung = Regex.Replace(Meldung, "<(head|style|script)\b.*?</\1>", "", Opt)
        Meldung = Regex.Replace(Meldung, "\s*[\r\n]+\s*", " ", Opt)
        Meldung = Regex.Replace(Meldung, "<br\s*/?>", vbLf, Opt)
        Meldung = Regex.Replace(Meldung, "<li\b[^>]*>", vbLf & "   • ", Opt)
        Meldung = Regex.Replace(Meldung, "</p>|</ul>|</ol>|</h\d>|</div>", vbLf & vbLf, Opt)
        Meldung = Regex.Replace(Meldung, "<[^>]+>", "", Opt)
        Meldung = Regex.Replace(System.Net.WebUtility.HtmlDecode(Meldung), "\n\s*\n(\s*\n)+", vbLf & vbLf)
        _TextOhneBrowser.Text = Meldung.Trim()
    End Sub
End Class
End Namespace
