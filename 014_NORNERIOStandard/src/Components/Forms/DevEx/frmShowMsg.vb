' Shows a message as HTML in a web browser control, with an optional info or warning icon column,
' inside a dialog with OK and cancel footer buttons. Callers fill the shared StringBuilder, either
' through MessageText or piece by piece with the MessageText_ methods, then set MessageIcon and
' show the form. On Shown, the icon column is set up and RefreshMsg renders the buffer. Focus goes
' to the footer's accept button, and Escape in the browser cancels when a cancel button is
' visible.
Imports System.Text

Namespace Components.Forms.DevEx
Public Class frmShowMsg

#Region "private Membervariablen"

    ''' <summary>
    ''' Text is stored without HTML escaping, so any markup inside message text is rendered rather
    ''' than shown literally.
    ''' </summary>
    Private _SBMessageText As StringBuilder = New StringBuilder()
    Private _MessageIcon As eIcon = eIcon.None

    ''' <summary>
    ''' Both sizes are logical units that LogicalToDeviceUnits scales for DPI, for example 48 at
    ''' 150% gives 72 pixels.
    ''' </summary>
    Private Const cSymbolflaeche As Integer = 48 'Logisch
    Private Const cSymbolgroesse As Integer = 32 'Logisch

#End Region

#Region "Eigenschaften"

    Public Enum eIcon
        Info = 1
        Warning = 2
        None = 0
    End Enum

    Public Property MessageText As String
        Get
            Return _SBMessageText.ToString()
        End Get
        Set(ByVal value As String)
            ' Setting the property discards anything built earlier with the MessageText_ methods.
            _SBMessageText.Clear()
            _SBMessageText.Append(value)
        End Set
    End Property

    Public Property MessageIcon As eIcon
        Get
            Return _MessageIcon
        End Get
        Set(ByVal value As eIcon)
            _MessageIcon = value
        End Set
    End Property

#End Region

#Region "überschriebene Methoden"

    Protected Overrides Sub ApplyLayoutZeilen()
        Dim Pix As Integer

        MyBase.ApplyLayoutZeilen()
        ' Kontrollgröße
        Pix = LogicalToDeviceUnits(cSymbolflaeche)
        ' Größe der Symbolfläche
        itemIcon.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        ' Equal minimum and maximum sizes pin the icon area, so the layout cannot stretch or
        ' shrink it.
        itemIcon.MinSize = New Size(Pix, Pix)
        itemIcon.MaxSize = New Size(Pix, Pix)
    End Sub

#End Region

    Public Sub RefreshMsg()
        ' The check ignores case and matches "<html" anywhere; such text is treated as a full
        ' document, so no skin style is added.
        If _SBMessageText.ToString().ToLower().Contains("<html") Then
            BrowserMsg.DocumentText = _SBMessageText.ToString()
        Else
            BrowserMsg.DocumentText = "<html><head>" & SkinStil() & "</head><body>" & _SBMessageText.ToString() & "</body></html>"
        End If
    End Sub

    Public Sub MessageText_Clear()
        _SBMessageText.Clear()
    End Sub

    ''' <summary>
    ''' A blank or whitespace-only style gives a bare paragraph, while the default style sets Segoe
    ''' UI at 9pt.
    ''' </summary>
    Public Sub MessageText_AddItem(Message As String, Optional MessageStyle As String = "font-family: Segoe UI, sans-serif; font-size:9pt;")
        If MessageStyle.Trim() = "" Then
            _SBMessageText.Append("<p>" & Message & "</p>")
        Else
            _SBMessageText.Append("<p style='" & MessageStyle & "'>" & Message & "</p>")
        End If
    End Sub

    ''' <summary>
    ''' Call this before MessageText_List_AddItem and close the list with MessageText_List_Ende.
    ''' </summary>
    Public Sub MessageText_List_Start()
        _SBMessageText.Append("<p><ul>")
    End Sub

    Public Sub MessageText_List_Ende()
        _SBMessageText.Append("</ul></p>")
    End Sub

    Public Sub MessageText_List_AddItem(ListItem As String, Optional ListItemStyle As String = "font-family: Segoe UI, sans-serif; font-size:9pt;")
        If ListItemStyle.Trim() = "" Then
            _SBMessageText.Append("<li>" & ListItem & "</li>")
        Else
            _SBMessageText.Append("<li style='" & ListItemStyle & "'>" & ListItem & "</li>")
        End If
    End Sub

    Private Sub SymbolspalteAnzeigen(Anzeigen As Boolean)
        grpIcon.Visibility = If(Anzeigen, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never)
    End Sub


#Region "Formular-Events"

    Private Sub frmShowMsg_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim Ress As RessourcenFiles.clsRessourcen
        Dim Groesse As Integer

        Ress = New RessourcenFiles.clsRessourcen
        Groesse = LogicalToDeviceUnits(cSymbolgroesse)

        ' For None or any other value the icon column is hidden and picIcon's image is left
        ' unchanged.
        Select Case _MessageIcon
            Case eIcon.Info
                SymbolspalteAnzeigen(True)
                picIcon.Image = Ress.GetImage(RessourcenFiles.eIcons.Information, Groesse, Groesse)
            Case eIcon.Warning
                SymbolspalteAnzeigen(True)
                picIcon.Image = Ress.GetImage(RessourcenFiles.eIcons.Warning, Groesse, Groesse)
            Case Else
                SymbolspalteAnzeigen(False)
        End Select
        ' Rendering happens only here, so changes made after the form is shown need another
        ' RefreshMsg call.
        RefreshMsg()

        SchaltflaecheFokussieren()
    End Sub

    Private Sub BrowserMsg_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles BrowserMsg.DocumentCompleted
        ' Focus is set again once the page finishes loading, so the accept button ends up focused
        ' instead of the browser.
        SchaltflaecheFokussieren()
    End Sub


    Private Sub BrowserMsg_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles BrowserMsg.PreviewKeyDown
        If e.KeyCode <> Keys.Escape Then Exit Sub
        If FormFooter.CancelButtonVisible Then
            ' BeginInvoke delays closing the form until the browser's key event has finished.
            BeginInvoke(New Action(Sub() FormFooter_CancelButtonClick()))
        End If

    End Sub

    Private Sub SchaltflaecheFokussieren()
        Dim btn As Control

        btn = TryCast(FormFooter.AcceptButton, Control)
        If btn IsNot Nothing Then
            If btn.CanFocus Then btn.Focus()
        End If

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' The result is set before Close, so a ShowDialog caller receives Cancel.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
End Namespace
