''' <summary>
''' Nimmt die Ereignisse der Vorgänge und Warte-Momente entgegen
''' </summary>
Public Interface IProgressSink

    ''' <summary>
    ''' clsProgressSinkCheck tracks open tasks by this instance, so TaskEnded must pass the same
    ''' object.
    ''' </summary>
    Sub TaskActivated(
       ByVal oTask As clsProgressTask)

    Sub TaskUpdated(
       ByVal oTask        As clsProgressTask,
       ByVal IsForced     As Boolean)

    Sub TaskLogged(
       ByVal oTask        As clsProgressTask,
       ByVal LogText      As String,
       ByVal Type         As eProgressLogType)

    ''' <summary>
    ''' Reason separates a regular Finish from Abandoned and Discarded endings.
    ''' </summary>
    Sub TaskEnded(
        ByVal oTask        As clsProgressTask,
        ByVal Reason       As eProgressTaskEnd)

    ''' <summary>
    ''' Tasks still open at this point are reported as never ended.
    ''' </summary>
    Sub AllTasksEnded()

    Sub WaitActivated(
       ByVal InfoText     As String)

    Sub AllWaitsEnded()

End Interface
