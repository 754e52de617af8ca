' Provides a dialog for editing one HTML fragment in three interchangeable views: a WYSIWYG
' editor, a plain source text box and a browser preview. The HTMLText property reads from
' whichever view is active and writes to all three at once, so the views only agree after a write.
' SetNewDisplayType depends on this by copying the active view's content into every view before
' switching. The form starts in editor mode, and the OK and Cancel buttons only set DialogResult
' and close, so the caller reads HTMLText after the dialog returns.
Imports ZetaHtmlEditControl

Namespace Components.Forms
Public Class frmEditHTML

#Region "Variablen"
    Private Enum eDisplayType
        Editor = 1
        SourceCode = 2
        Browser = 3
    End Enum

    ''' <summary>
    ''' Decides which control HTMLText reads from, so it must only change inside SetNewDisplayType
    ''' after the content has been synchronised.
    ''' </summary>
    Private _DisplayType As eDisplayType = eDisplayType.Editor
#End Region

#Region "Properties"
    Public Property HTMLText As String
        Get
            ' Only source mode reads the text box; editor and browser mode both read the editor's
            ' body, because the preview cannot be edited.
            Select Case _DisplayType
                Case eDisplayType.SourceCode
                    Return KryptonRichTextBox.Text
                Case Else
                    ' Returns an empty string rather than failing while the editor has no loaded
                    ' document or body.
                    If Me.HtmlEditUserControl.HtmlEditControl.DomDocument Is Nothing Then Return ""
                    If Me.HtmlEditUserControl.HtmlEditControl.DomDocument.body Is Nothing Then Return ""
                    Return Me.HtmlEditUserControl.HtmlEditControl.DomDocument.body.innerHTML
            End Select
        End Get
        Set(value As String)
            ' Pushing the value into every view keeps them identical, so the next view switch
            ' shows the same content.
            Me.HtmlEditUserControl.HtmlEditControl.SetDocumentText(value)
            KryptonRichTextBox.Text = value
            ExtendedWebBrowser.DocumentText = value
        End Set
    End Property
#End Region


#Region "Konstruktor"
    Public Sub New()
        Try
            Try
                InitializeComponent()
            Catch ex As Exception
                Throw New Exception("Der HTML-Bearbeitungsdialog konnte nicht geladen werden.", ex)
            End Try
            Me.HtmlEditUserControl.Dock = DockStyle.Fill
            Me.ExtendedWebBrowser.Dock = DockStyle.Fill
            Me.KryptonRichTextBox.Dock = DockStyle.Fill
            Dim rm As New RessourcenFiles.clsRessourcen
            Me.Icon = rm.GetIcon(RessourcenFiles.eIcons16.Globe_Blue)
            Me.cmdBrowserView.Image = rm.GetImage(RessourcenFiles.eIcons16.Globe_Blue)
            Me.cmdHTMLEdit.Image = rm.GetImage(RessourcenFiles.eIcons16.Window_Information)
            Me.cmdHTMLText.Image = rm.GetImage(RessourcenFiles.eIcons16.Code)
            Me.cmdBrowserView.ToolTipTitle = "WebBrowser-Vorschau"
            Me.cmdHTMLEdit.ToolTipTitle = "Editor-Ansicht"
            Me.cmdHTMLText.ToolTipTitle = "HTML-Code-Ansicht"
            ' Runs the full switch logic at start-up, so the visibility, button check states and
            ' heading are consistent from the first display.
            SetNewDisplayType(eDisplayType.Editor)
        Catch ex As Exception
            Throw New Exception("Der HTML-Bearbeitungsdialog konnte nicht geladen werden.", ex)
        End Try
    End Sub
#End Region

#Region "Private Methoden"
    Private Sub SetNewDisplayType(NewDisplayType As eDisplayType)
        ' This must come before _DisplayType changes, because the getter still reads the old view.
        ' For example, if the user types in source mode and switches to the editor, the text box
        ' content is copied into the editor and the preview. If the order were reversed, the stale
        ' editor body would overwrite those edits.
        HTMLText = HTMLText
        _DisplayType = NewDisplayType
        ' Exactly one of the three docked, fill-sized controls is visible, matching the new mode.
        Me.HtmlEditUserControl.Visible = _DisplayType = eDisplayType.Editor
        Me.ExtendedWebBrowser.Visible = _DisplayType = eDisplayType.Browser
        Me.KryptonRichTextBox.Visible = _DisplayType = eDisplayType.SourceCode
        If _DisplayType = eDisplayType.Browser Then Me.cmdBrowserView.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked Else Me.cmdBrowserView.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        If _DisplayType = eDisplayType.Editor Then Me.cmdHTMLEdit.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked Else Me.cmdHTMLEdit.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        If _DisplayType = eDisplayType.SourceCode Then Me.cmdHTMLText.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked Else Me.cmdHTMLText.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        Select Case _DisplayType
            Case eDisplayType.Browser
                Me.KryptonHeader.Values.Heading = "HTML-Editor (WebBrowser-Vorschau)"
            Case eDisplayType.Editor
                Me.KryptonHeader.Values.Heading = "HTML-Editor (Editor-Ansicht)"
            Case eDisplayType.SourceCode
                Me.KryptonHeader.Values.Heading = "HTML-Editor (HTML-Code-Ansicht)"
        End Select
    End Sub
#End Region

#Region "Ereignisprozeduren"
    Private Sub cmdHTMLEdit_Click(sender As System.Object, e As EventArgs) Handles cmdHTMLEdit.Click
        SetNewDisplayType(eDisplayType.Editor)
    End Sub

    Private Sub cmdHTMLText_Click(sender As System.Object, e As EventArgs) Handles cmdHTMLText.Click
        SetNewDisplayType(eDisplayType.SourceCode)
    End Sub

    Private Sub cmdBrowserView_Click(sender As System.Object, e As EventArgs) Handles cmdBrowserView.Click
        SetNewDisplayType(eDisplayType.Browser)
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        'Formular abbrechen
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        'Formular übernehmen
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Focus is given to the editor only when it is the visible view, which at first display is
    ''' editor mode.
    ''' </summary>
    Private Sub frmEditHTML_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.HtmlEditUserControl.Visible = True Then
            Me.HtmlEditUserControl.HtmlEditControl.Select()
        End If
    End Sub
#End Region
End Class
End Namespace
