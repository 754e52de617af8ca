' A modal text-input dialog: the caller sets properties, shows it, then reads Value once it closes
' with OK or Cancel. Most properties pass straight through to the text box, header or footer. The
' caption, header-visibility and HTML-editor settings instead run RefreshDesign, which toggles
' visibility and sizes the caption panel to the wrapped label. Every text change runs CheckText,
' which strips characters outside AllowedChars when that list is not blank.
Namespace Components.Forms
Public Class frmInputExt
    Public Property MaxLength As Integer
        Get
            Return txtInputText.MaxLength
        End Get
        Set(ByVal value As Integer)
            txtInputText.MaxLength = value
        End Set
    End Property

    Public Property HeaderStyle As ComponentFactory.Krypton.Toolkit.HeaderStyle
        Get
            Return KryptonHeader.HeaderStyle
        End Get
        Set(ByVal value As ComponentFactory.Krypton.Toolkit.HeaderStyle)
            KryptonHeader.HeaderStyle = value
        End Set
    End Property

    Public Property UseSystemPasswordChar As Boolean
        Get
            Return txtInputText.UseSystemPasswordChar
        End Get
        Set(ByVal value As Boolean)
            txtInputText.UseSystemPasswordChar = value
        End Set
    End Property

    Public Property ScrollBars As ScrollBars
        Get
            Return txtInputText.ScrollBars
        End Get
        Set(ByVal value As ScrollBars)
            txtInputText.ScrollBars = value
        End Set
    End Property

    Private _IsShowCaption As Boolean = False

    Public Property IsShowCaption As Boolean
        Get
            Return _IsShowCaption
        End Get
        Set(ByVal value As Boolean)
            _IsShowCaption = value
            RefreshDesign()
        End Set
    End Property

    Private _IsShowHeader As Boolean = False
    Public Property IsShowHeader As Boolean
        Get
            Return _IsShowHeader
        End Get
        Set(ByVal value As Boolean)
            _IsShowHeader = value
            RefreshDesign()
        End Set
    End Property

    Public Property HeaderText As String
        Get
            Return KryptonHeader.Values.Heading
        End Get
        Set(ByVal Value As String)
            ' Trim is called on the incoming value, so assigning Nothing raises a
            ' NullReferenceException; the same holds for Caption and Value.
            KryptonHeader.Values.Heading = Value.Trim
        End Set
    End Property

    Public Property Caption As String
        Get
            Return lblCaption.Text
        End Get
        Set(ByVal Value As String)
            ' RefreshDesign runs afterwards so the caption panel's height follows the new label
            ' height.
            lblCaption.Text = Value.Trim
            RefreshDesign()
        End Set
    End Property

    Private _EnableHTMLEditor As Boolean = False
    Public Property EnableHTMLEditor As Boolean
        Get
            Return _EnableHTMLEditor
        End Get
        Set(value As Boolean)
            ' Leaving early when the value is unchanged skips a redundant RefreshDesign.
            If value = _EnableHTMLEditor Then Exit Property

            _EnableHTMLEditor = value
            RefreshDesign()
        End Set
    End Property

    Private _SelectOnShow As Boolean = True
    Public Property IsSelectOnShow As Boolean
        Get
            Return _SelectOnShow
        End Get
        Set(value As Boolean)
            _SelectOnShow = value
        End Set
    End Property

    Public Property Value As String
        Get
            Return txtInputText.Text
        End Get
        Set(ByVal Value As String)
            ' Setting the text raises TextChanged, so an assigned value is also filtered by
            ' CheckText.
            txtInputText.Text = Value.Trim
        End Set
    End Property

    Public Property IsCancelVisible As Boolean
        Get
            Return FormFooter.CancelButtonVisible
        End Get
        Set(ByVal Value As Boolean)
            FormFooter.CancelButtonVisible = Value
            FormFooter.Refresh()
        End Set
    End Property

    Public Property IsReadOnly As Boolean
        Get
            Return txtInputText.ReadOnly
        End Get
        Set(ByVal Value As Boolean)
            txtInputText.ReadOnly = Value
        End Set
    End Property

    Public Property IsMultiLine As Boolean
        Get
            Return txtInputText.Multiline
        End Get
        Set(ByVal Value As Boolean)
            txtInputText.Multiline = Value
        End Set
    End Property

    ''' <summary>
    ''' Blank or whitespace-only disables filtering; matching ignores case, so "abc" also admits
    ''' "ABC".
    ''' </summary>
    Private _AllowedChars As String = ""
    Public Property AllowedChars As String
        Get
            Return _AllowedChars
        End Get
        Set(value As String)
            _AllowedChars = value
        End Set
    End Property

#Region " Events "

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The caption is written to the label directly rather than through Caption, so RefreshDesign
    ''' does not run here. The value passes CheckText unfiltered because AllowedChars is still empty
    ''' at this point.
    ''' </summary>
    Public Sub New(ByVal Title As String, ByVal Caption As String, ByVal Value As String)
        ' Aufruf für Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Text = Title.Trim
        lblCaption.Text = Caption.Trim
        txtInputText.Text = Value.Trim
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' When EnableHTMLEditor is set, the help button opens the HTML editor on the current text. The
    ''' edited text is copied back only on OK, and any exception in this flow ends the handler
    ''' silently.
    ''' </summary>
    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        Try
            Dim HTMLTextEditor As New frmEditHTML
            Dim dlgResult As DialogResult = DialogResult.Cancel

            With HTMLTextEditor
                .HTMLText = txtInputText.Text
                dlgResult = .ShowDialog()

                If dlgResult = DialogResult.OK Then
                    txtInputText.Text = .HTMLText.Trim
                End If
            End With

            HTMLTextEditor.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True when nothing had to be removed and False otherwise. If characters were removed,
    ''' writing the cleaned text back raises TextChanged again, so the check runs a second time and
    ''' finds nothing left to remove.
    ''' </summary>
    Private Function CheckText() As Boolean
        Dim QuelleText As String
        Dim ZielText As String
        Dim Zeichen As String
        Dim iStart As Integer
        Dim iRemoved As Integer = 0
        Dim dummy As Boolean = False

        ' If nur prüfen, wenn wirklich was abgeprüft werden muss
        If _AllowedChars.Trim = "" Then
            Return True
        End If

        Try
            QuelleText = txtInputText.Text
            ZielText = txtInputText.Text
            iStart = txtInputText.SelectionStart

            ' QuelleText stays unchanged while ZielText shrinks, so every index in the loop
            ' remains valid for the original text.
            For i As Integer = 0 To txtInputText.Text.Length - 1
                Zeichen = QuelleText.Substring(i, 1)

                If Not _AllowedChars.ToLower.Contains(Zeichen.ToLower) Then
                    ' Replace drops every copy of the character at once. Each later occurrence
                    ' still matches here and adds to iRemoved when it lies before the caret. For
                    ' example, "1a1" with the caret at 3 and "a" allowed counts i=0 and i=2, which
                    ' leaves "a" with the caret at 1.
                    ZielText = ZielText.Replace(Zeichen, String.Empty)
                    dummy = True
                    ' Example: "a1b2" with the caret at 4 and "ab" allowed removes positions 1 and
                    ' 3, so iRemoved is 2 and the caret lands at 2 in "ab".
                    If i < iStart Then iRemoved += 1
                End If
            Next

            ' Neuen Zieltext zurückschreiben
            txtInputText.Text = ZielText
            ' Puts the caret back at its old index, less the characters removed before it, instead of letting the rewrite move it.
            txtInputText.Select(iStart - iRemoved, 0)

            Return Not dummy
        Catch ex As Exception

        End Try

        ' Reached only when the filtering above throws.
        Return False
    End Function


#End Region

#Region " Eventhandler "

    ''' <summary>
    ''' This handles key presses from both the text box and the form, and Enter closes the dialog
    ''' even in multiline mode. A read-only dialog closes as Cancel, so the caller sees no accepted
    ''' value.
    ''' </summary>
    Private Sub txtInputText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInputText.KeyDown, MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Return
                If Not IsReadOnly Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Else
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                End If

                Me.Close()
            Case Keys.Escape
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub

    Private Sub txtInputText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInputText.TextChanged
        CheckText()
    End Sub

    ''' <summary>
    ''' Re-running the layout on resize keeps the caption's wrap width in step with the form width.
    ''' </summary>
    Private Sub frmInputExt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        RefreshDesign()
    End Sub

    Private Sub RefreshDesign()
        Try
            KryptonHeader.Visible = _IsShowHeader
            PanelLabel.Visible = _IsShowCaption
            ' Setting the minimum and maximum to the same width, with 0 meaning no height limit,
            ' makes AutoSize wrap at that width and grow the label downward. For example, a
            ' 400-pixel form gives a 367-pixel label, and the panel is 10 pixels taller than the
            ' label.
            lblCaption.MinimumSize = New Size(Me.Width - 33, 0)
            lblCaption.MaximumSize = New Size(Me.Width - 33, 0)
            lblCaption.AutoSize = True
            PanelLabel.Height = lblCaption.Height + 10

            If EnableHTMLEditor Then
                ' The help button is relabelled "Bearbeiten" so that it serves as the edit button.
                FormFooter.HelpButtonText = "Bearbeiten"
                FormFooter.HelpButtonVisible = True
            Else
                FormFooter.HelpButtonVisible = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The footer buttons are set only here. Changing IsReadOnly after the form is shown therefore
    ''' leaves OK visible or hidden as it was, and the Cancel label unchanged.
    ''' </summary>
    Private Sub frmInputExtStyle_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        txtInputText.Focus()

        ' SelectAll lets typing replace a preset value; otherwise the caret starts at the
        ' beginning.
        If _SelectOnShow Then
            txtInputText.SelectAll()
        Else
            txtInputText.Select(0, 0)
        End If

        If IsReadOnly Then
            FormFooter.OKButtonVisible = False
            FormFooter.CancelButtonText = "Schließen"
        Else
            FormFooter.OKButtonVisible = True
            FormFooter.CancelButtonText = "Abbrechen"
        End If
    End Sub

#End Region

End Class
End Namespace
