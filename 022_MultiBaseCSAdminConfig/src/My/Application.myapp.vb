' Asks the user whether to keep running whenever an exception reaches the application unhandled.
' The UnhandledException handler passes the exception to ShowErrorMessage, and that function's
' Boolean result becomes ExitApplication. ShowErrorMessage walks the InnerException chain to
' gather distinct messages and a condensed list of calling methods, then shows them in a task
' dialog over the main form. If building or showing that dialog throws, the handler falls back to
' a plain message box with only the top-level message.
Imports System.Text
Imports System.Windows.Forms
Imports System.Diagnostics
Imports NORNERIO.Standard.Components
Imports Microsoft.Samples

Namespace My
    Partial Friend Class MyApplication

        ''' <summary>
        ''' ExitApplication becomes True only when the user chooses not to continue; otherwise the
        ''' application keeps running after the error.
        ''' </summary>
        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Try
                e.ExitApplication = ShowErrorMessage(e.Exception)
            Catch ex As Exception
                ' In this fallback box, answering No ends the program and Yes keeps it running.
                e.ExitApplication = (MessageBox.Show("Bei der Programmausführung ist ein unbehandelter Fehler aufgetreten." & vbNewLine & vbNewLine & _
                     "Fehlermeldung:" & vbNewLine & e.Exception.Message & vbNewLine & vbNewLine & _
                     "Möchten Sie die Programmausführung fortsetzen?", "Unbehandelte Ausnahme", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No)
            End Try
        End Sub

        ''' <summary>
        ''' Zeigt eine Fehlermeldung mit dem Aufrufpfad an.
        ''' </summary>
        ''' <param name="exc">Die Exception, die angezeigt werden soll.</param>
        ''' <returns>True, wenn die Programmausführung beendet werden soll.</returns>
        Private Function ShowErrorMessage(ByRef exc As Exception) As Boolean
            Try
                ' Wir prüfen zuerst, von wo aus diese Funktion aufgerufen wird!
                Dim st As StackTrace = New StackTrace()

                Dim callingMethodName As String = st.GetFrame(1).GetMethod().Name
                Dim callingTypeName As String = st.GetFrame(1).GetMethod.ReflectedType.FullName

                ' Über die Aufrufstack des Fehlers den Ort der Fehlerquelle herausfiltern, falls möglich.
                Dim loc As String = ""
                Dim breadCrumbs As String = ""

                Dim msg As New Text.StringBuilder
                Dim stack As New StringBuilder
                Dim isDone As Boolean = False
                Dim currentException As Exception = exc

                Dim details As List(Of String) = New List(Of String)
                Dim stackFrames() As String
                Dim currentMethod As String = ""
                Dim prepMethod As String = ""

                stack.Append(exc.StackTrace.ToString)

                ' Walks inward from the outermost exception, putting each inner trace in front.
                ' The combined text therefore runs from the innermost exception's trace down to
                ' the outer one's.
                While Not isDone
                    If currentException Is Nothing OrElse currentException.InnerException Is Nothing Then
                        Exit While
                    End If

                    ' Because this checks with Contains on the text so far, a message equal to or
                    ' contained in an earlier one is left out.
                    If Not msg.ToString.Contains(currentException.InnerException.Message) Then
                        If msg.Length > 0 Then msg.Append(vbNewLine)
                        msg.Append(currentException.InnerException.Message)
                    End If

                    If stack.Length > 0 Then
                        stack.Insert(0, vbNewLine)
                    End If

                    stack.Insert(0, currentException.InnerException.StackTrace)

                    currentException = currentException.InnerException
                End While

                ' loc stays empty when the exception has no inner exception.
                If msg.Length > 0 Then
                    loc = "Ursache:" & vbNewLine & msg.ToString
                End If

                If stack.Length > 0 Then

                    ' Each element is one line of the combined trace text.
                    stackFrames = Split(stack.ToString, vbNewLine)

                    ' Liste umdrehen
                    stack.Clear()

                    ' Walking backwards starts at the outer trace's last frame and ends at the
                    ' innermost exception's first frame.
                    For i As Integer = stackFrames.GetUpperBound(0) To stackFrames.GetLowerBound(0) Step -1
                        ' Each trace line starts with an indent and ends with a parameter list,
                        ' and the text between them is the method. A line without "(" is skipped.
                        If stackFrames(i).IndexOf("(") < 1 Then Continue For
                        ' For "   bei Foo.Bar(Int32 x)", the "(" is at index 14, so Substring(1,
                        ' 13) gives "  bei Foo.Bar", which is then trimmed to "bei Foo.Bar".
                        prepMethod = stackFrames(i).ToString.Substring(1, stackFrames(i).IndexOf("(") - 1).Trim

                        ' German-localized traces start each frame with "bei ", and removing it
                        ' leaves "Foo.Bar".
                        If prepMethod.StartsWith("bei ") Then
                            prepMethod = prepMethod.Substring(4).Trim
                        End If

                        ' Adjacent frames of the same method are written once. Repeats that are
                        ' not next to each other still appear again.
                        If currentMethod <> prepMethod Then
                            If stack.Length > 0 Then stack.Append(vbNewLine)
                            stack.Append(prepMethod)
                        End If

                        currentMethod = prepMethod
                    Next
                End If

                If stack.Length > 0 Then
                    breadCrumbs = "Aufrufliste: " & vbNewLine & stack.ToString
                End If

                ' Clears any wait cursor, so the main form does not look busy while the user
                ' answers.
                If My.Forms.frmMain IsNot Nothing Then
                    My.Forms.frmMain.UseWaitCursor = False
                    My.Forms.frmMain.Cursor = Cursors.Default
                End If

                ' The collected causes and call list are handed to the dialog alongside the
                ' top-level message.
                Dim result As clsGlobalFunctions.AKTaskDialogCommonButtons = clsGlobalFunctions.ShowTaskDialog(My.Forms.frmMain, "MultiBaseCS", exc.Message & vbNewLine & vbNewLine & _
                                      "Möchten Sie die Programmausführung fortsetzen?",
                                      TaskDialogIcon.Warning, loc, TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No, breadCrumbs, 270, "Falls Sie den Fehler nicht selber eingrenzen können, geben Sie bitte diese Informationen an den Anwender-Support weiter.", TaskDialogIcon.Information)

                ' Any result other than Yes ends the program.
                If result <> clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then
                    Return True
                End If

                Return False
            Catch
                ' If building or showing the dialog fails, the caller shows a simple message instead.
                Throw
            End Try
        End Function
    End Class
End Namespace
