''' <summary>
''' Runs a splash form on its own message loop and closes it from another thread through Dispose.
''' The closeLock flags settle the race between Dispose and handle creation. If the handle already
''' exists, Dispose closes the form synchronously through Invoke. Otherwise, the HandleCreated
''' handler queues the close through BeginInvoke as soon as the message loop starts.
''' </summary>
Public Class clsWaitingForm
    Implements IDisposable

    Private waitSplash As System.Windows.Forms.Form
    Private waitLocation As Point
    ''' <summary>
    ''' Guards closeRequested and handleReady so that exactly one of the two paths sees both flags
    ''' set.
    ''' </summary>
    Private closeLock As New Object
    Private closeRequested As Boolean
    Private handleReady As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim closeNow As Boolean
        SyncLock closeLock
            closeRequested = True
            closeNow = handleReady
        End SyncLock
        If closeNow Then
            waitSplash.Invoke(New MethodInvoker(AddressOf stopThread))
        End If
    End Sub

    Private Sub splashHandleCreated(sender As Object, e As EventArgs)
        Dim closeNow As Boolean
        SyncLock closeLock
            handleReady = True
            closeNow = closeRequested
        End SyncLock
        ' Dispose came before the handle existed, so close once the message loop runs.
        If closeNow Then waitSplash.BeginInvoke(New MethodInvoker(AddressOf stopThread))
    End Sub

    ''' <summary>
    ''' Runs on the splash thread; exceptions are swallowed so that a form already closed does not
    ''' break Dispose.
    ''' </summary>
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
                    ' A location of (0,0) is treated as "not set" and centres the splash on
                    ' screen.
                    If waitLocation = New Point(0, 0) Then
                        .StartPosition = Windows.Forms.FormStartPosition.CenterScreen
                    Else
                        .Location = waitLocation
                    End If
                    .TopMost = True
                    AddHandler .HandleCreated, AddressOf splashHandleCreated
                End With
            End If
            If waitSplash IsNot Nothing Then
                ' Blocks this thread in the form's message loop until stopThread closes the form.
                Windows.Forms.Application.Run(waitSplash)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
