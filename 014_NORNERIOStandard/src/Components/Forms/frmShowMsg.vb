' Shows a message as HTML in a browser control, with an optional icon pane. Callers either set
' MessageText or build the message with the MessageText_* helpers, which all append fragments to
' one shared StringBuilder. On Shown, the icon choice opens or collapses the icon panel, and then
' RefreshMsg loads the collected markup. The list helpers only append tags, so they must be called
' as Start, then AddItem as often as needed, then Ende.
Imports NORNERIO.Standard.RessourcenFiles

Namespace Components.Forms
Public Class frmShowMsg


    ''' <summary>
    ''' The MessageText setter replaces the content, but the helpers only append. Call
    ''' MessageText_Clear before building a new message.
    ''' </summary>
    Private _SBMessageText As New System.Text.StringBuilder
    Private _MessageIcon As eIcon = eIcon.None

    Property MessageText() As String
        Get
            Return _SBMessageText.ToString
        End Get
        Set(value As String)
            _SBMessageText.Clear()
            _SBMessageText.Append(value)
        End Set
    End Property

    Property MessageIcon() As eIcon
        Get
            Return _MessageIcon
        End Get
        Set(value As eIcon)
            _MessageIcon = value
        End Set
    End Property


    Public Enum eIcon
        Info = 1
        Warning = 2
        None = 0
    End Enum


    Public Sub RefreshMsg()
        ' The check ignores case. For example, "<HTML><body>Hi" is loaded as it stands, while "Hi"
        ' becomes "<html><body>Hi</body></html>".
        If _SBMessageText.ToString.ToLower.Contains("<html") = True Then

            BrowserMsg.DocumentText = _SBMessageText.ToString


        Else

            BrowserMsg.DocumentText = "<html><body>" & _SBMessageText.ToString & "</body></html>"

        End If

    End Sub


    Private Sub frmShowMsg_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim clsRE As New clsRessourcen
        ' None, or any value other than Info and Warning, collapses Panel1 so no icon pane is
        ' shown.
        Select Case _MessageIcon
            Case eIcon.Info
                SplitterMain.Panel1Collapsed = False
                picIcon.Image = clsRE.GetImage(eIcons.information, 64, 64)
            Case eIcon.Warning
                SplitterMain.Panel1Collapsed = False
                picIcon.Image = clsRE.GetImage(eIcons.Warning, 64, 64)

            Case Else
                SplitterMain.Panel1Collapsed = True
        End Select

        RefreshMsg()

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Public Sub MessageText_Clear()
        _SBMessageText.Clear()
    End Sub

    ''' <summary>
    ''' Message is inserted without escaping, so it can carry its own markup. A style that is empty
    ''' or only whitespace produces a bare &lt;p&gt; tag.
    ''' </summary>
    Public Sub MessageText_AddItem(Message As String, Optional MessageStyle As String = "font-family: arial, sans-serif; font-size:9pt;")

        If MessageStyle.Trim = "" Then
            _SBMessageText.Append("<p>" & Message & "</p>")
        Else
            _SBMessageText.Append("<p style='" & MessageStyle & "'>" & Message & "</p>")

        End If

    End Sub

    Public Sub MessageText_List_Start()

        _SBMessageText.Append("<p><ul>")

    End Sub
    Public Sub MessageText_List_Ende()

        _SBMessageText.Append("</ul></p>")

    End Sub

    ''' <summary>
    ''' This follows the same rule as MessageText_AddItem. It belongs between MessageText_List_Start
    ''' and MessageText_List_Ende.
    ''' </summary>
    Public Sub MessageText_List_AddItem(ListItem As String, Optional ListItemStyle As String = "font-family: arial, sans-serif; font-size:9pt;")
        If ListItemStyle.Trim = "" Then
            _SBMessageText.Append("<li>" & ListItem & "</li>")
        Else

            _SBMessageText.Append("<li style='" & ListItemStyle & "'>" & ListItem & "</li>")
        End If

    End Sub




End Class
End Namespace
