' Modal dialog that asks for one text value under a caption label and reports the outcome through
' DialogResult, which the constructor presets to Cancel so only the OK button or Enter on an
' editable box yield OK. Every text change runs CheckText, which, when AllowedChars is non-blank,
' strips disallowed characters and keeps the caret in place. On Shown the box gets focus and its
' selection, and the footer switches between an edit layout and a close-only layout depending on
' IsReadOnly.
Imports NORNERIO.Standard.Controls

Public Class frmInputExtStyle

#Region "    Properties"

    ''' <summary>
    ''' Blank or whitespace-only means no filtering. Otherwise each character is matched
    ''' case-insensitively, and spaces in the string count as allowed.
    ''' </summary>
    Private _AllowedChars As String = ""
    ''' <summary>
    ''' Read only in the Shown handler, so it must be set before the dialog is displayed.
    ''' </summary>
    Private _SelectOnShow As Boolean = True

    Public Property ScrollBars() As System.Windows.Forms.ScrollBars
        Get
            Return Me.txtInputText.ScrollBars
        End Get
        Set(ByVal value As System.Windows.Forms.ScrollBars)
            Me.txtInputText.ScrollBars = value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return Me.lblCaption.Text
        End Get
        Set(ByVal value As String)
            ' Trim on Nothing throws, so callers must pass a string.
            Me.lblCaption.Text = value.Trim
        End Set
    End Property

    Public Property IsSelectOnShow() As Boolean
        Get
            Return _SelectOnShow
        End Get
        Set(ByVal value As Boolean)
            _SelectOnShow = value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return Me.txtInputText.Text
        End Get
        Set(ByVal value As String)
            ' The setter trims, but the getter returns the box text untrimmed as the user left it.
            Me.txtInputText.Text = value.Trim
        End Set
    End Property

    Public Property IsReadOnly() As Boolean
        Get
            Return Me.txtInputText.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            Me.txtInputText.ReadOnly = value
        End Set
    End Property

    Public Property IsMultiLine() As Boolean
        Get
            Return Me.txtInputText.Multiline
        End Get
        Set(ByVal value As Boolean)
            Me.txtInputText.Multiline = value
        End Set
    End Property

    Public Property LabelHeight() As Integer
        Get
            Return Me.lblCaption.Height
        End Get
        Set(ByVal value As Integer)
            Me.lblCaption.Height = value
        End Set
    End Property

#End Region

    Public Property AllowedChars() As String
        Get
            Return _AllowedChars
        End Get
        Set(ByVal AllowedChars As String)
            _AllowedChars = AllowedChars
        End Set
    End Property

    ''' <summary>
    ''' All three arguments are trimmed and so must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal Title As String, ByVal Caption As String, ByVal Value As String)
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Text = Title.Trim
        Me.lblCaption.Text = Caption.Trim
        Me.txtInputText.Text = Value.Trim
        ' Closing by Escape, the Cancel button or the window frame leaves this Cancel result in
        ' place.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Function CheckText() As Boolean
        Dim OldText As String = ""
        Dim NewText As String = ""
        Dim Char1 As String = ""
        Dim i As Integer = 0
        Dim RC As Boolean = False
        Dim iLength As Integer = 0
        Dim j As Integer

        ' A blank filter accepts any input without touching the text or caret.
        If _AllowedChars.Trim = "" Then Return True

        Try

            OldText = Me.txtInputText.Text
            NewText = Me.txtInputText.Text
            i = Me.txtInputText.SelectionStart
            iLength = Me.txtInputText.Text.Length

            ' OldText is scanned while NewText shrinks. Replace removes every copy of the bad
            ' character at once, but later copies still decrement i once each, so the caret shift
            ' is exact. Example: "a1b" with the caret at 3 and allowed "ab" gives "ab" with the
            ' caret at 2.
            For j = 0 To iLength - 1
                Char1 = OldText.Substring(j, 1)
                If Not _AllowedChars.ToLower.Contains(Char1.ToLower) Then
                    NewText = NewText.Replace(Char1, String.Empty)
                    If j < Me.txtInputText.SelectionStart Then i -= 1
                    RC = True
                End If
            Next

            ' Assigning Text raises TextChanged again, but that nested pass finds nothing left to
            ' strip.
            Me.txtInputText.Text = NewText
            Me.txtInputText.Select(i, 0)

            Return Not RC

        Catch ex As Exception
            ' On any exception the text is left as it was.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Also wired to the form's own KeyDown. Enter closes the dialog even in multi-line mode. In
    ''' read-only mode the preset Cancel result stays.
    ''' </summary>
    Private Sub txtInputText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInputText.KeyDown, Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If Not Me.IsReadOnly Then Me.DialogResult = DialogResult.OK
                Me.Close()
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub txtInputText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInputText.TextChanged
        CheckText()
    End Sub

    Private Sub frmInputExtStyle_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.txtInputText.Focus()
        If _SelectOnShow Then
            Me.txtInputText.SelectAll()
        Else
            Me.txtInputText.Select(0, 0)
        End If
        ' The read-only state is applied to the footer only here, so changing IsReadOnly after
        ' showing does not update the buttons.
        If Me.IsReadOnly Then
            Me.FormFooter.OKButtonVisible = False
            Me.FormFooter.CancelButtonText = "Schließen"
        Else
            Me.FormFooter.OKButtonVisible = True
            Me.FormFooter.CancelButtonText = "Abbrechen"
        End If
    End Sub

End Class
