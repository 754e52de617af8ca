' Implements a modal dialog for editing one text value under a heading, with a chosen font and
' colour. The full constructor trims and seeds the title, heading and text, and preloads
' DialogResult as Cancel, so only the OK button reports OK. The font button opens a FontDialog
' seeded from the stored font and colour. When it is accepted, it updates both the stored fields,
' which TextFont and TextColor return, and the text box.
Namespace Components.Forms
Public Class frmEditCaption

    Property Caption() As String
        Get
            Return KryptonHeader.Values.Heading
        End Get
        Set(ByVal value As String)
            With KryptonHeader.Values
                .Heading = value.Trim
            End With
        End Set
    End Property
    Property Value() As String
        Get
            Return txtInputText.Text
        End Get
        Set(ByVal value As String)
            txtInputText.Text = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' The constructor and cmdFont_Click keep these fields and the text box in step; setting
    ''' TextFont or TextColor changes only the field.
    ''' </summary>
    Private _Font As System.Drawing.Font
    Public Property TextFont() As System.Drawing.Font
        Get
            Return _Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            _Font = value
        End Set
    End Property
    Private _FontColor As System.Drawing.Color
    Public Property TextColor() As System.Drawing.Color
        Get
            Return _FontColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _FontColor = value
        End Set
    End Property

    Public Sub New(ByVal Title As String, ByVal Caption As String, ByVal Value As String, ByVal TextFont As System.Drawing.Font, ByVal TextColor As System.Drawing.Color)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.Text = Title.Trim
        Me.KryptonHeader.Values.Heading = Caption.Trim
        Me.txtInputText.Text = Value.Trim
        Me._Font = TextFont
        Me._FontColor = TextColor
        Me.txtInputText.Font = Me._Font
        Me.txtInputText.ForeColor = Me._FontColor
        ' Cancel is the default, so the Cancel button or closing from the title bar reports Cancel
        ' to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Leaves _Font as Nothing and _FontColor as Color.Empty, and DialogResult at its default.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub cmdFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFont.Click
        Dim UFont As New FontDialog
        Try
            With UFont
                .Font = _Font
                .Color = _FontColor
                .ShowColor = True
                .ShowHelp = False
            End With
            ' Any result other than Cancel counts as acceptance; exceptions from the dialog are
            ' caught and ignored, leaving the current font unchanged.
            If (UFont.ShowDialog <> DialogResult.Cancel) Then
                Me._Font = UFont.Font

                Me._FontColor = UFont.Color
                Me.txtInputText.Font = Me._Font
                Me.txtInputText.ForeColor = Me._FontColor
            End If
        Catch ex As Exception
        Finally
            ' Runs in Finally, so the dialog is disposed whether it was accepted, cancelled or
            ' threw.
            UFont.Dispose()
        End Try
    End Sub
End Class
End Namespace
