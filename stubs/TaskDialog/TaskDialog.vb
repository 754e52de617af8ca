' Stand-in for the Microsoft.Samples TaskDialog wrapper, written from this repository's callers (a plain WinForms dialog).
Namespace Microsoft.Samples

    ''' <summary>Icon numbers as the callers use them (16-bit forms of -1 .. -4).</summary>
    Public Enum TaskDialogIcon
        Warning = 65535
        [Error] = 65534
        Information = 65533
        Shield = 65532
    End Enum

    ''' <summary>Button flags; several may be combined with Or.</summary>
    <Flags()>
    Public Enum TaskDialogCommonButtons
        None = 0
        Ok = 1
        Yes = 2
        No = 4
        Cancel = 8
        Retry = 16
        Close = 32
        OKCancel = Ok Or Cancel
        YesNo = Yes Or No
    End Enum

    ''' <summary>Result numbers of Show (the Windows dialog IDs).</summary>
    Public Enum TaskDialogResult
        None = 0
        OK = 1
        Cancel = 2
        Retry = 4
        Yes = 6
        No = 7
        Close = 8
    End Enum

    Public Class TaskDialog
        Public Property WindowTitle As String = ""
        Public Property MainInstruction As String = ""
        Public Property Content As String = ""
        ''' <summary>
        ''' MainIcon and FooterIcon are stored but never drawn by Show in this stub; the native task
        ''' dialog shows them beside the main instruction and the footer.
        ''' </summary>
        Public Property MainIcon As TaskDialogIcon
        Public Property CommonButtons As TaskDialogCommonButtons
        Public Property ExpandedInformation As String = ""
        Public Property ExpandedByDefault As Boolean
        Public Property ExpandedControlText As String = ""
        Public Property CollapsedControlText As String = ""
        ''' <summary>
        ''' Show ignores ExpandFooterArea and always places the expandable text under the content;
        ''' with this flag set, the native task dialog shows that text in the footer area instead.
        ''' </summary>
        Public Property ExpandFooterArea As Boolean
        Public Property Footer As String = ""
        Public Property FooterIcon As TaskDialogIcon
        ''' <summary>Width in dialog units; 0 lets the dialog choose.</summary>
        Public Property Width As UInteger

        Public Function Show() As Integer
            Return Show(Nothing)
        End Function

        ''' <summary>Shows the dialog modally and returns the ID of the button that closed it.</summary>
        Public Function Show(ByVal owner As IWin32Window) As Integer
            Using frm As New Form
                ' The native dialog measures Width in dialog units scaled by its font; this stub
                ' takes a flat two pixels per unit, so Width 180 gives 360 pixels, and 0 also
                ' gives 360.
                Dim iWidth As Integer = If(Width > 0, CInt(Width) * 2, 360)
                frm.Text = WindowTitle
                frm.FormBorderStyle = FormBorderStyle.FixedDialog
                frm.MinimizeBox = False
                frm.MaximizeBox = False
                frm.ShowInTaskbar = owner Is Nothing
                frm.StartPosition = If(owner Is Nothing, FormStartPosition.CenterScreen, FormStartPosition.CenterParent)
                frm.AutoSize = True
                frm.AutoSizeMode = AutoSizeMode.GrowAndShrink

                Dim flow As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .AutoSize = True, .Padding = New Padding(10), .WrapContents = False}
                frm.Controls.Add(flow)

                Dim lblMain As New Label With {.Text = MainInstruction, .AutoSize = True, .MaximumSize = New Size(iWidth, 0), .Font = New Font(frm.Font.FontFamily, frm.Font.Size + 2, FontStyle.Bold)}
                flow.Controls.Add(lblMain)
                If Content <> "" Then flow.Controls.Add(New Label With {.Text = Content, .AutoSize = True, .MaximumSize = New Size(iWidth, 0)})

                Dim txtExpanded As TextBox = Nothing
                If ExpandedInformation <> "" Then
                    Dim chkExpand As New CheckBox With {.Text = If(ExpandedByDefault, ExpandedControlText, CollapsedControlText), .AutoSize = True, .Checked = ExpandedByDefault}
                    txtExpanded = New TextBox With {.Text = ExpandedInformation, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Width = iWidth, .Height = 100, .Visible = ExpandedByDefault}
                    AddHandler chkExpand.CheckedChanged, Sub()
                                                             txtExpanded.Visible = chkExpand.Checked
                                                             chkExpand.Text = If(chkExpand.Checked, ExpandedControlText, CollapsedControlText)
                                                         End Sub
                    flow.Controls.Add(chkExpand)
                    flow.Controls.Add(txtExpanded)
                End If
                If Footer <> "" Then flow.Controls.Add(New Label With {.Text = Footer, .AutoSize = True, .MaximumSize = New Size(iWidth, 0), .ForeColor = SystemColors.GrayText})

                Dim pnlButtons As New FlowLayoutPanel With {.FlowDirection = FlowDirection.RightToLeft, .AutoSize = True, .MinimumSize = New Size(iWidth, 0)}
                flow.Controls.Add(pnlButtons)
                Dim buttons As TaskDialogCommonButtons = If(CommonButtons = TaskDialogCommonButtons.None, TaskDialogCommonButtons.Ok, CommonButtons)
                ' Windows order is OK, Yes, No, Retry, Cancel, Close; the right-to-left panel is filled from the end.
                Dim order() As TaskDialogCommonButtons = {TaskDialogCommonButtons.Close, TaskDialogCommonButtons.Cancel, TaskDialogCommonButtons.Retry, TaskDialogCommonButtons.No, TaskDialogCommonButtons.Yes, TaskDialogCommonButtons.Ok}
                Dim iResult As Integer = 0
                For Each b As TaskDialogCommonButtons In order
                    If (buttons And b) = b Then
                        Dim id As TaskDialogResult = ResultOf(b)
                        Dim btn As New Button With {.Text = TextOf(b), .AutoSize = True}
                        AddHandler btn.Click, Sub()
                                                  iResult = id
                                                  frm.Close()
                                              End Sub
                        pnlButtons.Controls.Add(btn)
                        If frm.AcceptButton Is Nothing OrElse b = TaskDialogCommonButtons.Ok OrElse b = TaskDialogCommonButtons.Yes Then frm.AcceptButton = btn
                        If b = TaskDialogCommonButtons.Cancel OrElse b = TaskDialogCommonButtons.No OrElse b = TaskDialogCommonButtons.Close Then frm.CancelButton = btn
                    End If
                Next

                frm.ShowDialog(owner)
                ' Closing by the window frame counts as Cancel, as the native dialog does.
                If iResult = 0 Then iResult = TaskDialogResult.Cancel
                Return iResult
            End Using
        End Function

        Private Shared Function ResultOf(b As TaskDialogCommonButtons) As TaskDialogResult
            Select Case b
                Case TaskDialogCommonButtons.Ok : Return TaskDialogResult.OK
                Case TaskDialogCommonButtons.Yes : Return TaskDialogResult.Yes
                Case TaskDialogCommonButtons.No : Return TaskDialogResult.No
                Case TaskDialogCommonButtons.Retry : Return TaskDialogResult.Retry
                Case TaskDialogCommonButtons.Close : Return TaskDialogResult.Close
                Case Else : Return TaskDialogResult.Cancel
            End Select
        End Function

        ''' <summary>
        ''' Fixed German captions in this stub; the native task dialog takes the captions of its
        ''' common buttons from the Windows display language.
        ''' </summary>
        Private Shared Function TextOf(b As TaskDialogCommonButtons) As String
            Select Case b
                Case TaskDialogCommonButtons.Ok : Return "OK"
                Case TaskDialogCommonButtons.Yes : Return "&Ja"
                Case TaskDialogCommonButtons.No : Return "&Nein"
                Case TaskDialogCommonButtons.Retry : Return "&Wiederholen"
                Case TaskDialogCommonButtons.Close : Return "&Schließen"
                Case Else : Return "Abbrechen"
            End Select
        End Function
    End Class
End Namespace
