' Shows a caller-supplied form on its own foreground STA thread with its own message loop, and
' lets the creating thread close it later through Dispose. Dispose moves the close onto the form's
' thread with Invoke, but Invoke needs a window handle. If the handle does not exist yet, Dispose
' sets a flag under closeLock, and the HandleCreated handler posts the close once the handle
' appears. Holding the lock around both the check and the flag means either Dispose sees the
' handle or the handler sees the flag.
Imports System.Threading

Namespace Components.Forms
Public Class clsWaitingForm
  Implements IDisposable

  Private waitSplash As Form
  Private waitLocation As Point
  Private closeRequested As Boolean
  Private ReadOnly closeLock As New Object
  '---------------------------------------------------------------------------
  Public Sub New(ByVal theWaitingForm As Form, Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0)
    Me.waitSplash = theWaitingForm
    Me.waitLocation = New Point(x, y)
    Dim workerThread As Thread = New Thread(AddressOf Me.workerThread)
    With workerThread
      ' A foreground thread keeps the process alive until the form's message loop ends.
      .IsBackground = False
      ' WinForms windows need a single-threaded apartment.
      .SetApartmentState(ApartmentState.STA)
      .Start()
    End With
  End Sub
  '---------------------------------------------------------------------------
  Public Sub Dispose() Implements IDisposable.Dispose
    If Me.waitSplash Is Nothing Then
      Return
    End If
    If Me.waitSplash.IsDisposed Then
      Return
    End If
    ' Invoke needs a window handle. If the worker thread has not created it yet, the close is
    ' recorded and carried out on the form's thread once the handle exists.
    SyncLock Me.closeLock
      If Not Me.waitSplash.IsHandleCreated Then
        Me.closeRequested = True
        Return
      End If
    End SyncLock
    ' Invoke blocks the caller until stopThread has run on the form's thread.
    Me.waitSplash.Invoke(New MethodInvoker(AddressOf Me.stopThread))
  End Sub
  '---------------------------------------------------------------------------
  Private Sub stopThread()
    ' Any exception during the close is ignored.
    Try
      Me.waitSplash.Visible = False
      Me.waitSplash.Close()
      Me.waitSplash.Dispose()
    Catch ex As Exception

    End Try
  End Sub
  '----------------------------------------------------------------------------
  Private Sub splashHandleCreated(ByVal sender As Object, ByVal e As EventArgs)
    SyncLock Me.closeLock
      If Me.closeRequested Then
        ' BeginInvoke only queues the close, so it runs after handle creation has finished, once
        ' the message loop picks it up.
        Me.waitSplash.BeginInvoke(New MethodInvoker(AddressOf Me.stopThread))
      End If
    End SyncLock
  End Sub
  '----------------------------------------------------------------------------
  Private Sub workerThread()
    Try
      If Me.waitSplash IsNot Nothing Then
        With Me.waitSplash
          AddHandler .HandleCreated, AddressOf Me.splashHandleCreated
          ' A (0,0) location means "centre on screen", so the form can never be placed exactly at
          ' the origin.
          If Me.waitLocation = New Point(0, 0) Then
            .StartPosition = FormStartPosition.CenterScreen
          Else
            .StartPosition = FormStartPosition.Manual
            .Location = Me.waitLocation
          End If
        End With
      End If
      If Me.waitSplash IsNot Nothing Then
        ' Run blocks this thread until the form closes, and then the thread ends.
        Application.Run(Me.waitSplash)
      End If
    Catch ex As Exception

    End Try
  End Sub
  '----------------------------------------------------------------------------
End Class
End Namespace
