' Stand-in for DevExpress WinForms (XtraMessageBox), written from this repository's callers (part 010); not the vendor's code.

Namespace DevExpress.XtraEditors

    ''' <summary>Parameters of one message box.</summary>
    Partial Public Class XtraMessageBoxArgs
        Public Property Owner As IWin32Window
        Public Property Text As String
        Public Property Caption As String
        Public Property Buttons As DialogResult()
        Public Property Icon As Icon
        Public Property DefaultButtonIndex As Integer
        Public Property MessageBeepSound As MessageBoxIcon
        Public Property DoNotShowAgainCheckBoxVisible As Boolean
        Public Property DoNotShowAgainCheckBoxText As String = ""

        Public Sub New(owner As IWin32Window, text As String, caption As String, buttons As DialogResult(), icon As Icon, defaultButtonIndex As Integer)
            Me.Owner = owner
            Me.Text = text
            Me.Caption = caption
            Me.Buttons = If(buttons, {DialogResult.OK})
            Me.Icon = icon
            Me.DefaultButtonIndex = defaultButtonIndex
        End Sub
    End Class

    ''' <summary>Message box entry points.</summary>
    Partial Public NotInheritable Class XtraMessageBox

        Private Sub New()
        End Sub

        Public Shared Function MessageBoxButtonsToDialogResults(buttons As MessageBoxButtons) As DialogResult()
            Select Case buttons
                Case MessageBoxButtons.OKCancel : Return {DialogResult.OK, DialogResult.Cancel}
                Case MessageBoxButtons.AbortRetryIgnore : Return {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
                Case MessageBoxButtons.YesNoCancel : Return {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
                Case MessageBoxButtons.YesNo : Return {DialogResult.Yes, DialogResult.No}
                Case MessageBoxButtons.RetryCancel : Return {DialogResult.Retry, DialogResult.Cancel}
                Case Else : Return {DialogResult.OK}
            End Select
        End Function

        Public Shared Function MessageBoxIconToIcon(icon As MessageBoxIcon) As Icon
            Select Case icon
                Case MessageBoxIcon.Error : Return SystemIcons.Error
                Case MessageBoxIcon.Warning : Return SystemIcons.Warning
                Case MessageBoxIcon.Question : Return SystemIcons.Question
                Case MessageBoxIcon.Information : Return SystemIcons.Information
                Case Else : Return Nothing
            End Select
        End Function

        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Using dlg As New XtraMessageBoxForm
                Return dlg.ShowMessageBoxDialog(New XtraMessageBoxArgs(owner, text, caption, MessageBoxButtonsToDialogResults(buttons), MessageBoxIconToIcon(icon), 0) With {.MessageBeepSound = icon})
            End Using
        End Function

    End Class

    ''' <summary>The message box window: icon, text, optional "do not show again" box, buttons.</summary>
    Partial Public Class XtraMessageBoxForm
        Inherits XtraForm

        Private ReadOnly _DoNotShowAgain As New CheckBox With {.AutoSize = True}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
        End Sub

        Public Function GetDoNotShowAgainControlState() As Boolean
            Return _DoNotShowAgain.Checked
        End Function

        ''' <summary>Size of the message text for the given limits.</summary>
        Protected Overridable Function CalcSimpleTextSize(maxTextWidth As Integer, maxTextHeight As Integer) As Size
            Dim flags = TextFormatFlags.WordBreak Or TextFormatFlags.TextBoxControl
            Dim s = TextRenderer.MeasureText(If(_MessageText, ""), Font, New Size(Math.Max(1, maxTextWidth), Math.Max(1, maxTextHeight)), flags)
            Return New Size(Math.Min(s.Width, maxTextWidth), Math.Min(s.Height, maxTextHeight))
        End Function

        Private _MessageText As String

        Public Function ShowMessageBoxDialog(args As XtraMessageBoxArgs) As DialogResult
            _MessageText = args.Text
            Text = If(args.Caption, "")
            Dim area = Screen.PrimaryScreen.WorkingArea
            Dim textSize = CalcSimpleTextSize(area.Width * 2 \ 3, area.Height * 2 \ 3)

            Dim table As New TableLayoutPanel With {.AutoSize = True, .ColumnCount = 2, .Padding = New Padding(10), .Dock = DockStyle.Fill}
            If args.Icon IsNot Nothing Then
                table.Controls.Add(New PictureBox With {.Image = args.Icon.ToBitmap, .SizeMode = PictureBoxSizeMode.AutoSize}, 0, 0)
            End If
            table.Controls.Add(New Label With {.Text = args.Text, .AutoSize = False, .Size = textSize}, 1, 0)
            Dim row As Integer = 1
            If args.DoNotShowAgainCheckBoxVisible Then
                _DoNotShowAgain.Text = args.DoNotShowAgainCheckBoxText
                table.Controls.Add(_DoNotShowAgain, 1, row)
                row += 1
            End If
            Dim bar As New FlowLayoutPanel With {.AutoSize = True, .Anchor = AnchorStyles.Right}
            Dim buttons As New List(Of Button)
            For Each result In args.Buttons
                Dim b As New Button With {.Text = ButtonText(result), .DialogResult = result, .AutoSize = True, .MinimumSize = New Size(80, 0)}
                bar.Controls.Add(b)
                buttons.Add(b)
            Next
            table.Controls.Add(bar, 1, row)
            Controls.Add(table)
            If buttons.Count > 0 Then
                Dim i = If(args.DefaultButtonIndex >= 0 AndAlso args.DefaultButtonIndex < buttons.Count, args.DefaultButtonIndex, 0)
                AcceptButton = buttons(i)
                ActiveControl = buttons(i)
                Dim cancel = buttons.FirstOrDefault(Function(b) b.DialogResult = DialogResult.Cancel)
                If cancel IsNot Nothing Then CancelButton = cancel
            End If
            StartPosition = If(args.Owner IsNot Nothing, FormStartPosition.CenterParent, FormStartPosition.CenterScreen)
            Dim result0 = If(args.Owner IsNot Nothing, ShowDialog(args.Owner), ShowDialog())
            ' Closing by the title bar counts as Cancel only when Cancel is offered, else as the first button
            If result0 = DialogResult.Cancel AndAlso Not args.Buttons.Contains(DialogResult.Cancel) AndAlso args.Buttons.Length > 0 Then
                If args.Buttons.Length = 1 Then Return args.Buttons(0)
            End If
            Return result0
        End Function

        ''' <summary>
        ''' Button captions are fixed German strings here, whereas DevExpress takes them from its
        ''' localizer, which gives English captions by default.
        ''' </summary>
        Private Shared Function ButtonText(result As DialogResult) As String
            Select Case result
                Case DialogResult.OK : Return "OK"
                Case DialogResult.Cancel : Return "Abbrechen"
                Case DialogResult.Abort : Return "Abbrechen"
                Case DialogResult.Retry : Return "Wiederholen"
                Case DialogResult.Ignore : Return "Ignorieren"
                Case DialogResult.Yes : Return "Ja"
                Case DialogResult.No : Return "Nein"
                Case Else : Return result.ToString
            End Select
        End Function

    End Class

End Namespace
