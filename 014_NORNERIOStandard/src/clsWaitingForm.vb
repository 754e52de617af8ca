''' <summary>
''' Shows waitSplash on a worker thread with its own message loop; Dispose closes it through that
''' thread.
''' </summary>
Public Class clsWaitingForm
    Implements IDisposable

    Private waitSplash As System.Windows.Forms.Form
    Private waitLocation As Point

    Public Sub Dispose() Implements IDisposable.Dispose
        If waitSplash.IsHandleCreated Then
            ' Invoke runs stopThread on the thread that owns the splash handle, since the form
            ' must be closed on its own thread.
            waitSplash.Invoke(New MethodInvoker(AddressOf stopThread))
        End If
    End Sub

    Private Sub stopThread()
        Try
            waitSplash.Visible = False
            waitSplash.Close()
            waitSplash.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub workerThread()
        Try
            If waitSplash IsNot Nothing Then
                With waitSplash
                    ' (0,0) means "centre on screen", so the exact top-left corner cannot be
                    ' requested.
                    If waitLocation = New Point(0, 0) Then
                        .StartPosition = Windows.Forms.FormStartPosition.CenterScreen
                    Else
                        .Location = waitLocation
                    End If
                    .TopMost = True
                End With
            End If
            If waitSplash IsNot Nothing Then
                ' Runs a message loop on this thread and blocks until the form closes.
                Windows.Forms.Application.Run(waitSplash)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
