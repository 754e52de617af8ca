''' <summary>
''' A dialog for editing one trimmed text value shown under a group caption, with a choosable
''' display font and color. The constructor fills the window title, caption and text box, stores the
''' font and color in fields and applies them to the text box. It then presets the result to Cancel,
''' and only the footer's OK handler changes it to OK. Callers can then read Value, TextFont and
''' TextColor. The font button writes into the same fields, so a confirmed choice shows up in those
''' properties.
''' </summary>
Public Class frmEditCaption

    Dim _Font As Font
    Dim _FontColor As Color

    Public Property Caption() As String
        Set(ByVal value As String)
            ' A Nothing value throws here, because Trim is called on it.
            Me.grpBeschriftung.Text = value.Trim
        End Set
        Get
            Return Me.grpBeschriftung.Text
        End Get
    End Property

    Public Property Value() As String
        Set(ByVal value As String)
            Me.txtInputText.Text = value.Trim
        End Set
        Get
            Return Me.txtInputText.Text
        End Get
    End Property

    Public Property TextFont As Font
        Get
            Return _Font
        End Get
        Set(ByVal value As Font)
            ' Only the field changes here, so the text box keeps its current font until the font
            ' dialog applies a new one.
            _Font = value
        End Set
    End Property

    Public Property TextColor As Color
        Get
            Return _FontColor
        End Get
        Set(ByVal value As Color)
            _FontColor = value
        End Set
    End Property

    Public Sub New(ByVal Title As String, ByVal Caption As String, ByVal Value As String, ByVal TextFont As Font, ByVal TextColor As Color)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Text = Title.Trim
        Me.grpBeschriftung.Text = Caption.Trim
        Me.txtInputText.Text = Value.Trim
        _Font = TextFont
        _FontColor = TextColor
        Me.txtInputText.Font = _Font
        Me.txtInputText.ForeColor = _FontColor

        ' Closing through Cancel or the window's close box leaves this Cancel result in place.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub


    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdFont_Click(sender As System.Object, e As System.EventArgs) Handles cmdFont.Click
        Dim FontDialog As System.Windows.Forms.FontDialog

        FontDialog = New System.Windows.Forms.FontDialog

        Try
            ' Selektion der letzten Einstellungen in der Font-Box
            With FontDialog
                ' Preselects the current font and color so the dialog opens on them.
                .Font = _Font
                .Color = _FontColor

                ' Schaltflächen De-/Aktivieren
                .ShowColor = True
                .ShowHelp = False
            End With

            ' Anzeige des Dialogs
            If FontDialog.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                ' Any result other than Cancel is treated as acceptance.
                _Font = FontDialog.Font
                _FontColor = FontDialog.Color

                Me.txtInputText.Font = _Font
                Me.txtInputText.ForeColor = _FontColor

            End If

        Catch ex As Exception

        Finally
            ' Runs whether or not showing the dialog raised an exception.
            FontDialog.Dispose()
        End Try

    End Sub

End Class
