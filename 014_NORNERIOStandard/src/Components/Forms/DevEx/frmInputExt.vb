' Shows a DevExpress input dialog that collects one text value in either a multi-line or a
' single-line editor. Both editors are kept holding the same text, so switching modes loses
' nothing. The property setters store flags and call RefreshDesign, which shows or hides layout
' items and the footer's help button. Each edit in either editor runs CheckText, which strips
' characters outside AllowedChars. On load the window title and group header are derived from each
' other, and on show the focus, selection and footer buttons are set by the read-only state.
#Region " Imports "

Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.Drawing

Imports DevExpress.Utils

#End Region

Namespace Components.Forms.DevEx
Public Class frmInputExt

#Region " Klassen-Variablen "

    ''' <summary>
    ''' Reads go through the editor chosen by _IsMultiLine; the other editor is hidden by
    ''' RefreshDesign but still holds a copy of the text.
    ''' </summary>
    Private ReadOnly Property Eingabefeld As TextEdit
        Get
            If _IsMultiLine Then
                Return txtMehrzeilig
            Else
                Return txtEinzeilig
            End If
        End Get
    End Property

    ''' <summary>
    ''' Empty or whitespace-only means CheckText accepts any character; otherwise matching ignores
    ''' case.
    ''' </summary>
    Private _AllowedChars As String = ""
    Private _SelectOnShow As Boolean = True
    Private _EnableHTMLEditor As Boolean = False
    Private _IsShowHeader As Boolean = False
    Private _IsShowCaption As Boolean = False
    Private _IsMultiLine As Boolean = True

    ''' <summary>
    ''' Placeholder text counted as "no title", both for the header in TitelUndKopfFestlegen and for
    ''' the window title in IstProgrammtitel.
    ''' </summary>
    Private Const cVorgabe As String = "Eingabe"

#End Region

#Region " Properties "

    Public Property MaxLength() As Integer
        Get
            If _IsMultiLine Then
                Return txtMehrzeilig.Properties.MaxLength
            Else
                Return txtEinzeilig.Properties.MaxLength
            End If
        End Get

        Set(ByVal value As Integer)
            ' The setter writes both editors so the limit survives a later IsMultiLine switch; the
            ' getter reads only the active one.
            txtMehrzeilig.Properties.MaxLength = value
            txtEinzeilig.Properties.MaxLength = value
        End Set
    End Property

    Public Property UseSystemPasswordChar() As Boolean
        Get
            Return txtEinzeilig.Properties.UseSystemPasswordChar
        End Get

        Set(ByVal value As Boolean)
            ' Only the single-line editor masks input, so turning masking on forces single-line
            ' mode, which also copies the text across.
            txtEinzeilig.Properties.UseSystemPasswordChar = value
            If value Then IsMultiLine = False
        End Set
    End Property

    Public Property ScrollBars() As ScrollBars
        Get
            Return txtMehrzeilig.Properties.ScrollBars
        End Get

        Set(ByVal value As ScrollBars)
            txtMehrzeilig.Properties.ScrollBars = value
        End Set
    End Property

    Public Property IsShowCaption() As Boolean
        Get
            Return _IsShowCaption
        End Get

        Set(ByVal value As Boolean)
            _IsShowCaption = value
            RefreshDesign()
        End Set
    End Property

    Public Property IsShowHeader() As Boolean
        Get
            Return _IsShowHeader
        End Get

        Set(ByVal value As Boolean)
            _IsShowHeader = value
            RefreshDesign()
        End Set
    End Property

    Public Property HeaderText() As String
        Get
            Return Root.Text
        End Get

        Set(ByVal value As String)
            ' Leading and trailing spaces are dropped before the header shows the text.
            Root.Text = value.Trim
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return lblCaption.Text
        End Get

        Set(ByVal value As String)
            lblCaption.Text = value.Trim
            RefreshDesign()
        End Set
    End Property

    Public Property EnableHTMLEditor() As Boolean
        Get
            Return _EnableHTMLEditor
        End Get

        Set(ByVal value As Boolean)
            ' An unchanged value skips the layout refresh.
            If value = _EnableHTMLEditor Then Exit Property

            _EnableHTMLEditor = value
            RefreshDesign()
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
            Return Eingabefeld.Text
        End Get

        Set(ByVal value As String)
            ' Each assignment raises EditValueChanged, and CheckText then filters the active
            ' editor's text, whichever editor fired.
            txtMehrzeilig.Text = value.Trim
            txtEinzeilig.Text = value.Trim
        End Set
    End Property

    Public Property IsCancelVisible() As Boolean
        Get
            Return FormFooter.CancelButtonVisible
        End Get

        Set(ByVal value As Boolean)
            FormFooter.CancelButtonVisible = value
            FormFooter.Refresh()
        End Set
    End Property

    Public Property IsReadOnly() As Boolean
        Get
            If _IsMultiLine Then
                Return txtMehrzeilig.Properties.ReadOnly
            Else
                Return txtEinzeilig.Properties.ReadOnly
            End If
        End Get

        Set(ByVal value As Boolean)
            txtMehrzeilig.Properties.ReadOnly = value
            txtEinzeilig.Properties.ReadOnly = value
        End Set
    End Property

    Public Property IsMultiLine() As Boolean
        Get
            Return _IsMultiLine
        End Get

        Set(ByVal value As Boolean)
            If value = _IsMultiLine Then Exit Property

            ' The text must be read before the flag flips, because Eingabefeld switches editors
            ' with _IsMultiLine.
            Dim Text = Eingabefeld.Text

            _IsMultiLine = value

            txtMehrzeilig.Text = Text
            txtEinzeilig.Text = Text
            RefreshDesign()
        End Set
    End Property

    Public Property AllowedChars() As String
        Get
            Return _AllowedChars
        End Get

        Set(ByVal value As String)
            _AllowedChars = value
        End Set
    End Property

#End Region

#Region " Konstruktor "

    Public Sub New()
        ' This call is required by the  Windows Form Designer.
        InitializeComponent()

        ' Applies the field defaults: no header, no caption, multi-line editor, no edit button.
        RefreshDesign()
    End Sub

    Public Sub New(ByVal Title As String, ByVal Caption As String, ByVal Value As String)
        InitializeComponent()

        ' Sets the window title, not the group header; TitelUndKopfFestlegen may later align the
        ' two.
        Me.Text = Title.Trim
        lblCaption.Text = Caption.Trim
        txtMehrzeilig.Text = Value.Trim
        txtEinzeilig.Text = Value.Trim
        RefreshDesign()
    End Sub

#End Region

#Region " MyBase "

#End Region

#Region " Dialog-Design "

    Private Sub RefreshDesign()
        ' The header's border and text are shown or hidden together.
        Root.GroupBordersVisible = _IsShowHeader
        Root.TextVisible = _IsShowHeader
        itemCaption.Visibility = Sichtbarkeit(_IsShowCaption)
        itemMehrzeilig.Visibility = Sichtbarkeit(_IsMultiLine)
        itemEinzeilig.Visibility = Sichtbarkeit(Not _IsMultiLine)
        ' spaceRest appears only with the single-line editor.
        spaceRest.Visibility = Sichtbarkeit(Not _IsMultiLine)

        FormFooter.HelpButtonVisible = _EnableHTMLEditor
        ' The footer's help button is reused as the button that opens the HTML editor; its text is
        ' set only when enabled.
        If _EnableHTMLEditor Then FormFooter.HelpButtonText = "&Bearbeiten"
    End Sub

    Private Shared Function Sichtbarkeit(ByVal Anzeigen As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility
        If Anzeigen Then
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
    End Function


    ''' <summary>
    ''' Returns True when no restriction is set or nothing was removed, and False when characters
    ''' were removed or an exception occurred. Example with AllowedChars "0123456789", text "1a2b"
    ''' and the caret at 4: 'a' at i=1 gives StartPos 3, 'b' at i=3 gives StartPos 2, so the text
    ''' becomes "12" with the caret at 2.
    ''' </summary>
    Private Function CheckText() As Boolean
        Dim bRC As Boolean = False
        Dim bIsValid = False
        If _AllowedChars.Trim() = "" Then
            bRC = True
        Else
            Try
                Dim Text As String = Eingabefeld.Text
                Dim NewText = Text
                Dim StartPos = Eingabefeld.SelectionStart
                Dim ch As String

                For i = 0 To Text.Length - 1
                    ch = Text.Substring(i, 1)
                    ' Both sides are lowered, so "A" passes when AllowedChars holds "a".
                    If Not _AllowedChars.ToLower.Contains(ch.ToLower) Then
                        ' Replace removes every occurrence of the character from NewText, not just
                        ' the one at index i.
                        NewText = NewText.Replace(ch, "")
                        If i < Eingabefeld.SelectionStart Then StartPos -= 1
                        bIsValid = True
                    End If
                Next


                ' When the text changed, this raises EditValueChanged again, so CheckText runs
                ' once more on the already filtered text.
                Eingabefeld.Text = NewText

                ' The caret goes back to its old index, less the characters removed in front of
                ' it.
                Eingabefeld.SelectionStart = StartPos
                Eingabefeld.SelectionLength = 0

                bRC = Not bIsValid
            Catch ex As Exception
                bRC = False
            End Try

        End If


        Return bRC
    End Function
#End Region

#Region "Fußleiste "

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        ' The HTML editor starts from the current Value. On OK, the trimmed result goes through
        ' the Value setter, which fills both editors and triggers CheckText.
        Dim fmHTML As New frmEditHTMLRichEdit()
        Dim myResult As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Cancel
        With fmHTML
            .HTMLText = Value
            myResult = .ShowDialog(Me)
            If myResult = System.Windows.Forms.DialogResult.OK Then Value = .HTMLText.Trim()
        End With
        fmHTML.Dispose()
    End Sub

#End Region

#Region " Eingabefeld Events "

    ''' <summary>
    ''' Return closes with OK, or with Cancel when read-only, except while the multi-line editor has
    ''' focus, where the key is left to the editor.
    ''' </summary>
    Private Sub Eingabe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, txtEinzeilig.KeyDown
        Select Case e.KeyCode

            Case Keys.Return
                If _IsMultiLine AndAlso txtMehrzeilig.Focused Then Return

                If Not IsReadOnly Then
                    DialogResult = System.Windows.Forms.DialogResult.OK
                Else
                    DialogResult = System.Windows.Forms.DialogResult.Cancel
                End If

                Close()

            Case Keys.Escape
                DialogResult = System.Windows.Forms.DialogResult.Cancel
                Close()

        End Select
    End Sub

    Private Sub Eingabe_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEinzeilig.EditValueChanged, txtMehrzeilig.EditValueChanged
        CheckText()
    End Sub

#End Region

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' Title and header are fixed before the base class raises Load.
        TitelUndKopfFestlegen()

        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Example: window title "Eingabe" and header "Adresse". IstProgrammtitel("Eingabe") is True,
    ''' so the title becomes "Adresse". If the header is shown, it now equals the title and is
    ''' replaced with "Text eingeben" (or the password or read-only wording).
    ''' </summary>
    Private Sub TitelUndKopfFestlegen()
        Dim myHeaderTitle = Root.Text.Trim()
        If myHeaderTitle = cVorgabe Then myHeaderTitle = ""

        If IstProgrammtitel(Me.Text) AndAlso myHeaderTitle <> "" Then Me.Text = myHeaderTitle
        If _IsShowHeader AndAlso String.Equals(myHeaderTitle, Me.Text.Trim, StringComparison.OrdinalIgnoreCase) Then
            If UseSystemPasswordChar AndAlso Not _IsMultiLine Then
                Root.Text = "Kennwort eingeben"
            ElseIf IsReadOnly Then
                Root.Text = "Text anzeigen"
            Else
                Root.Text = "Text eingeben"
            End If
        End If
    End Sub

    ''' <summary>
    ''' True for an empty title, the placeholder, or one of the fixed application titles, i.e. a
    ''' title carrying nothing specific to this dialog.
    ''' </summary>
    Private Shared Function IstProgrammtitel(ByVal Titel As String) As Boolean
        Dim myTitel = Titel.Trim()

        If myTitel = "" OrElse myTitel = cVorgabe Then
            Return True
        ElseIf myTitel = "MultiBaseCS" OrElse myTitel = "MultiBaseCS Lizenzmanager" OrElse myTitel = "MultiBaseCS - Lizenzprüfung" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Focus must come first so that SelectAll or the caret reset applies to the active editor.
    ''' </summary>
    Private Sub frmInputExt_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Eingabefeld.Focus()

        If _SelectOnShow Then
            Eingabefeld.SelectAll()
        Else
            Eingabefeld.SelectionStart = 0
            Eingabefeld.SelectionLength = 0
        End If

        ' The footer is set only here at Shown, so changing IsReadOnly afterwards does not update
        ' the buttons.
        If IsReadOnly Then
            FormFooter.OKButtonVisible = False
            FormFooter.CancelButtonText = "&Schließen"
        Else
            FormFooter.OKButtonVisible = True
            FormFooter.CancelButtonText = "&Abbrechen"
        End If
    End Sub

End Class
End Namespace
