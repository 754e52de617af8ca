' Runs a dialog where the user edits a caption value and picks a font and color for it, previewed
' on the input box. The full constructor fills title, caption, value and styling, applies the
' preview and presets DialogResult to Cancel. The font button opens a FontDialog seeded with the
' current font and color, then stores the picks and refreshes the preview. OK sets DialogResult to
' OK before closing.
Namespace Components.Forms.DevEx
Public Class frmEditCaption
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Properties"

    Public Property Caption As String
        Get
            Return Root.Text
        End Get
        Set(value As String)
            ' Spaces are trimmed before storing, so reading back can differ from what was set.
            Root.Text = value.Trim
        End Set
    End Property

    Public Property Value As String
        Get
            Return txtInputText.Text
        End Get
        Set(value As String)
            txtInputText.Text = value.Trim
        End Set
    End Property

    Private _Font As Font
    ''' <summary>
    ''' Setting this only stores the font; the preview changes only when VorschauSetzen runs.
    ''' </summary>
    Public Property TextFont As Font
        Get
            Return _Font
        End Get
        Set(value As Font)
            _Font = value
        End Set
    End Property

    Private _FontColor As Color
    Public Property TextColor As Color
        Get
            Return _FontColor
        End Get
        Set(value As Color)
            _FontColor = value
        End Set
    End Property

#End Region

#Region "Konstruktor/Initialisierer"

    Sub New(ByVal Title As String,
            ByVal Caption As String,
            ByVal Value As String,
            ByVal TextFont As Font,
            ByVal TextColor As Color)

        InitializeComponent()

        Me.Text = Title.Trim
        Root.Text = Caption.Trim
        txtInputText.Text = Value.Trim
        _Font = TextFont
        _FontColor = TextColor

        VorschauSetzen()

        DialogResult = DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Leaves font and color unset and applies no preview.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Steuerelemente oder Eigenschaften"

    Private Sub VorschauSetzen()

        ' Without a font the control keeps its own font, while the color is applied in every case.
        If _Font IsNot Nothing Then
            txtInputText.Properties.Appearance.Font = _Font
            txtInputText.Properties.Appearance.Options.UseFont = True
        End If

        txtInputText.Properties.Appearance.ForeColor = _FontColor
        txtInputText.Properties.Appearance.Options.UseForeColor = True

    End Sub

    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()

        ' Runs after the base layout so the itemFont row height follows the form's font line
        ' height.
        NORNERIO.Standard.Controls.DevEx.clsLayoutZeilen.SetItemHeight(itemFont, NORNERIO.Standard.Controls.DevEx.clsLayoutZeilen.Zeilenhoehe(Me.Font))

    End Sub

#End Region

#Region "Steuerelementereignisse"

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        DialogResult = DialogResult.OK
        Close()
    End Sub

#End Region

    Private Sub cmdFont_Click(sender As Object, e As EventArgs) Handles cmdFont.Click

        Dim frm As New FontDialog

        With frm
            .Font = _Font
            .Color = _FontColor
            .ShowColor = True
            .ShowHelp = False
        End With

        ' Any result other than Cancel counts as accepted.
        If frm.ShowDialog(Me) <> DialogResult.Cancel Then

            _Font = frm.Font
            _FontColor = frm.Color
            VorschauSetzen()

        End If
        ' Runs whether or not the choice was accepted.
        frm.Dispose()

    End Sub

End Class
End Namespace
