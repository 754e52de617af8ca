''' <summary>
''' Does nothing on every call. ProgressService falls back to it when no sink has been pushed, so
''' tasks, waits and the notify methods always have a sink to call and never need to check for
''' Nothing.
''' </summary>
Public Class clsProgressSinkNull
    Implements IProgressSink

    ''' <summary>
    ''' Wird aufgerufen, wenn zum obersten Task gewechselt wird.
    ''' </summary>
    ''' <param name="oTask">Die Task, die jetzt aktuell ist.</param>
    Sub TaskActivated(oTask As clsProgressTask) Implements IProgressSink.TaskActivated
    End Sub

    ''' <summary>
    ''' Wird aufgerufen, wenn die Task aktualisiert wird.
    ''' </summary>
    ''' <param name="oTask">Die Task, die aktualisiert wurde.</param>
    ''' <param name="IsForced">Zeigt an, ob ein Update immer erfolgen soll.</param>
    Sub TaskUpdated(oTask As clsProgressTask, IsForced As Boolean) Implements IProgressSink.TaskUpdated
    End Sub

    ''' <summary>
    ''' Wird aufgerufen, wenn ein Logbucheintrag erfolgen soll.
    ''' </summary>
    ''' <param name="oTask">Die Task, der ein Logbucheintrag angehängt werden soll.</param>
    ''' <param name="LogText">Der Logbucheintrag</param>
    ''' <param name="Type">Die Art des Logbucheintrags</param>
    Sub TaskLogged(oTask As clsProgressTask, LogText As String, Type As eProgressLogType) Implements IProgressSink.TaskLogged
    End Sub

    ''' <summary>
    ''' Wird aufgerufen, wenn die Task beendet wurde.
    ''' </summary>
    ''' <param name="oTask">Die beendete Task.</param>
    ''' <param name="Reason">Der Grund, warum die Task beendet wurde: Finish,Cancel,Discard...</param>
    Sub TaskEnded(oTask As clsProgressTask, Reason As eProgressTaskEnd) Implements IProgressSink.TaskEnded
    End Sub

    ''' <summary>
    ''' Wird aufgerufen, wenn es keine Tasks mehr gibt und die Fortschrittsanzeige somit geschlossen werden sollte.
    ''' </summary>
    Sub AllTasksEnded() Implements IProgressSink.AllTasksEnded
    End Sub

    ''' <summary>
    ''' Wird aufgerufen, wenn die Wartezeit startet.
    ''' </summary>
    ''' <param name="InfoText">Der gewünschte Wartetext.</param>
    Sub WaitActivated(InfoText As String) Implements IProgressSink.WaitActivated
    End Sub

    ''' <summary>
    ''' Wird aufgerufen, wenn es keine Waits mehr gibt und die Fortschrittsanzeige somit geschlossen werden sollte.
    ''' </summary>
    Sub AllWaitsEnded() Implements IProgressSink.AllWaitsEnded
    End Sub

End Class
