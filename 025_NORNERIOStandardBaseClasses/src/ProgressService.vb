''' <summary>
''' Keeps a stack of sinks, a stack of nested tasks and a stack of waits; the last entry of each is
''' the current one. The lists are changed only under _Lock. Sinks are always called outside the
''' lock, so a slow sink does not hold up other threads.
''' </summary>
Public Module ProgressService
    Private ReadOnly _Lock As New Object() ' IMMER dieses Objekt bei threadsafe sperren
    Private ReadOnly _Sinks As New List(Of IProgressSink)   ' Alle angemeldeten Lauscher
    Private ReadOnly _Tasks As New List(Of clsProgressTask) ' Alle laufenden Arbeiten, die zur Zeit progressiv angezeigt werden 
    Private ReadOnly _Waits As New List(Of clsProgressWait) ' Alle laufenden Wartezeiten, die zur Zeit progressiv angezeigt werden 
    Private ReadOnly _NullSink As New clsProgressSinkNull
    ''' <summary>
    ''' Restarted by every Signal. The elapsed time is how long no task or wait has reported
    ''' anything.
    ''' </summary>
    Private ReadOnly _SeitLetztemSignal As Stopwatch = Stopwatch.StartNew()
    ''' <summary>
    ''' Counts nested SuspendWatchdog calls; each one needs a matching ResumeWatchdog. Signal does
    ''' not look at this counter; readers use IsWatchdogSuspended.
    ''' </summary>
    Private _WachhundPausen As Integer = 0  ' Ungleich 0 stoppt den Wachhund für Signale

    ''' <summary>
    ''' Gibt den aktuellen Sink zurück, der das Ziel der Statusmeldungen ist.
    ''' </summary>
    Public ReadOnly Property Current As IProgressSink
        Get
            SyncLock _Lock
                ' Without a pushed sink the no-op sink is returned, so callers never get Nothing.
                If _Sinks.Count = 0 Then Return _NullSink
                Return _Sinks.Item(_Sinks.Count - 1)
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Gibt zurück, ob es noch offene Tasks gibt.
    ''' </summary>
    Public ReadOnly Property HasTasks As Boolean
        Get
            SyncLock _Lock
                Return _Tasks.Count > 0
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Gibt die Anzahl von verschachtelten Arbeiten zurück.
    ''' </summary>
    Public ReadOnly Property Depth As Integer
        Get
            SyncLock _Lock
                Return _Tasks.Count
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Gibt die Anzahl von Millisekunden seit dem letzten Signal zurück.
    ''' </summary>
    Public ReadOnly Property MillisecondsSinceLastSignal As Long
        Get
            Return _SeitLetztemSignal.ElapsedMilliseconds
        End Get
    End Property

    ''' <summary>
    ''' Gibt zurück, ob der Wachhund gerade pausiert.
    ''' </summary>
    Public ReadOnly Property IsWatchdogSuspended As Boolean
        Get
            SyncLock _Lock
                Return _WachhundPausen > 0
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Schickt einen neuen Sink ganz nach oben auf den Stapel, so dass er aktuell wird und 
    ''' ein anderer verdeckt wird.
    ''' </summary>
    ''' <param name="oSink">Der neue Sink</param>
    Public Sub Push(oSink As IProgressSink)
        If oSink Is Nothing Then Return

        SyncLock _Lock
            ' A sink can be on the stack only once. Pushing it again does not move it to the top.
            If _Sinks.Contains(oSink) Then Return
            _Sinks.Add(oSink)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Entfernt einen Sink vom Stapel.
    ''' </summary>
    ''' <param name="oSink">Der zu entfernende Sink oder null</param>
    Public Sub Pop(oSink As IProgressSink)
        If oSink Is Nothing Then Return

        SyncLock _Lock
            ' A sink that is not topmost may also be removed. The removed sink is told
            ' AllTasksEnded, so its display closes even while tasks remain.
            If Not _Sinks.Remove(oSink) Then Return
        End SyncLock

        Try
            oSink.AllTasksEnded()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Startet eine neue Arbeit mit einer gegebenen Textanzeige.
    ''' </summary>
    ''' <param name="oInfo">Die Objektinstanz, die die Anweisungen für Anzeige und Handling des Fortschrittsfensters enthält.</param>
    ''' <returns>Die neue Arbeitsinstanz.</returns>
    Public Function Start(oInfo As clsProgressInfo) As IProgressTask
        ' The sink is read before the task is added, and the task keeps it for its whole life.
        Dim sInfo As clsProgressInfo = If(oInfo, New clsProgressInfo)

        ' Aktuelles Ziel ermitteln
        ' Vor dem Hinzufügen
        Dim oSink As IProgressSink = Current

            ' Neue Instanz anlegen
            Dim oTask As New clsProgressTask(sInfo, oSink)

            ' Arbeit hinter den Kulissen hinzufügen
            SyncLock _Lock
                ' The new task becomes topmost, so updates from the outer tasks are not shown
                ' until this one ends.
                _Tasks.Add(oTask)
            End SyncLock

            ' Wachhund signalisieren
            Signal()

            ' Neuen Marker ganz oben anzeigen
            Try
                oSink.TaskActivated(oTask)
            Catch
            End Try

            Return oTask
    End Function

    ''' <summary>
    ''' Eine Wartezeit mit einem gegebenen Wartetext.
    ''' </summary>
    ''' <param name="InfoText">Der gegebene Wartetext.</param>
    ''' <returns>Die neue Wartezeitsinstanz.</returns>
    Public Function Wait(InfoText As String) As IProgressWait
        ' Aktuelles Ziel ermitteln, vor dem Hinzufügen.
        Dim oSink As IProgressSink = Current

        ' Neue Instanz anlegen
        Dim oWait As New clsProgressWait(If(InfoText, ""), oSink)

        ' Wartezeit hinter den Kulissen hinzufügen
        SyncLock _Lock
            _Waits.Add(oWait)
        End SyncLock

        ' Wachhund signalisieren
        Signal()

        ' Neue Wartezeitsanzeige ganz oben anzeigen
        MeldeWarten()

        Return oWait
    End Function

    ''' <summary>
    ''' Beendet eine Wartezeit.
    ''' </summary>
    ''' <param name="oWait">Die betreffende Wartezeit.</param>
    Friend Sub EndWait(oWait As clsProgressWait)
        If oWait Is Nothing Then Return

        Dim oSink As IProgressSink = oWait.Sink

        ' Wartezeit hinter den Kulissen entfernen
        SyncLock _Lock
            ' Ending a wait twice, or ending a wait that Reset has already removed, returns here.
            If Not _Waits.Remove(oWait) Then Return
        End SyncLock

        ' Diese Wartezeit ist jetzt beendet
        oWait.MarkAsEnded()

        ' Wenn es noch eine Wartezeit gibt, diese anzeigen,
        ' sonst das Fenster schließen.
        If HasWaits Then
            ' The wait that is now newest is shown again. Otherwise only this wait's sink is told,
            ' not every sink.
            MeldeWarten()
        Else
            Try
                oSink.AllWaitsEnded()
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Gibt an, ob eine Wartezeit existiert.
    ''' </summary>
    Public ReadOnly Property HasWaits As Boolean
        Get
            SyncLock _Lock
                Return _Waits.Count > 0
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Meldet die letzte Wartezeit als aktuell an.
    ''' </summary>
    Friend Sub MeldeWarten()
        Dim oWait As clsProgressWait = Nothing

        SyncLock _Lock
            If _Waits.Count > 0 Then
                oWait = _Waits.Item(_Waits.Count - 1)
            End If
        End SyncLock

        If oWait Is Nothing Then Return
        ' Aktuellen Zustand melden
        Try
            oWait.Sink.WaitActivated(oWait.InfoText)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Setzt alle Arbeiten zurück. Fenster wird geschlossen.
    ''' </summary>
    Public Sub Reset()
        ' Die aktuellen Arbeiten und Wartezeiten in eigene Listen kopieren und die Originale leeren
        Dim oTasks As New List(Of clsProgressTask)
        Dim oWaits As New List(Of clsProgressWait)
        ' Copied and cleared under a single lock, so the sinks are called outside it and a task
        ' started afterwards is not affected.
        SyncLock _Lock
            oTasks.AddRange(_Tasks)
            _Tasks.Clear()
            oWaits.AddRange(_Waits)
            _Waits.Clear()
        End SyncLock
        For Each oWait As clsProgressWait In oWaits
            oWait.MarkAsEnded()
        Next

        ' Die aktuellen Arbeiten als beendet markieren
        For Each oTask As clsProgressTask In oTasks
            oTask.MarkAsEnded()
        Next

        ' Den Sink über die verworfenen Arbeiten informieren
        For i As Integer = oTasks.Count - 1 To 0 Step -1
            ' Newest task first, the same order EndTask uses.
            Try
                oTasks.Item(i).Sink.TaskEnded(oTasks.Item(i), eProgressTaskEnd.Discarded)
            Catch
            End Try
        Next

        ' ggf. Fenster schließen.
        NotifyAllEnded()
        ' Every sink is told, not only the sinks of the discarded items.
        NotifyAllWaitsEnded()
    End Sub

    ''' <summary>
    ''' Beendet eine Arbeit
    ''' </summary>
    ''' <param name="oTask">Die betreffende Aufgabe</param>
    Friend Sub EndTask(oTask As clsProgressTask)
        If oTask Is Nothing Then Return

        ' Liste der Kinder der aktuellen Task
        Dim oAbandoned As New List(Of clsProgressTask)
        Dim oSuccessor As clsProgressTask = Nothing
        Dim bOK As Boolean = False

        ' Arbeit hinter den Kulissen entfernen
        SyncLock _Lock
            ' Suchen, aber nicht entfernen
            Dim iIndex As Integer = _Tasks.IndexOf(oTask)
            ' Not found, because the task has already ended or was removed by Reset.
            If iIndex < 0 Then Return

            bOK = True

            ' Alle Nachkommen der gegebenen Aufgabe sammeln
            For i As Integer = _Tasks.Count - 1 To iIndex + 1 Step -1
                ' Example: with tasks A, B, C, EndTask(B) finds iIndex 1, collects C, and
                ' RemoveRange(1, 2) leaves A as the successor.
                oAbandoned.Add(_Tasks.Item(i))
            Next

            ' Gegebene Aufgabe und Nachkommen entfernen
            _Tasks.RemoveRange(iIndex, _Tasks.Count - iIndex)

            ' Nachfolger bestimmen
            If _Tasks.Count > 0 Then
                oSuccessor = _Tasks.Item(_Tasks.Count - 1)
            End If
        End SyncLock

        If Not bOK Then Return

        ' Alle Nachkommen beenden
        For Each oAbandon As clsProgressTask In oAbandoned
            ' Nachkommen markieren
            oAbandon.MarkAsEnded()

            ' Nachkommen informieren
            Try
                ' Nested tasks are reported as Abandoned, newest first, before this task is
                ' reported as Finished.
                oAbandon.Sink.TaskEnded(oAbandon, eProgressTaskEnd.Abandoned)
            Catch
            End Try
        Next

        ' Diese Arbeit ist jetzt beendet
        oTask.MarkAsEnded()

        ' Den Sink dieser Arbeit informieren
        Try
            oTask.Sink.TaskEnded(oTask, eProgressTaskEnd.Finished)
        Catch
        End Try

        ' Wenn es noch eine Arbeit gibt, diese anzeigen,
        ' sonst das Fenster schließen
        If oSuccessor Is Nothing Then
            ' With no task left, all sinks close the task display, and then a wait that is still
            ' open is shown again.
            NotifyAllEnded()
            If HasWaits Then MeldeWarten()
        Else
            Try
                ' The outer task is shown again through its own sink.
                oSuccessor.Sink.TaskActivated(oSuccessor)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Gibt zurück, ob es sich um die aktuelle Arbeit der Liste handelt.
    ''' </summary>
    ''' <param name="oTask">Die gesuchte Arbeit</param>
    ''' <returns>True, wenn es sich um die aktuelle Arbeit handelt.</returns>
    Friend Function IsTopTask(oTask As clsProgressTask) As Boolean
        SyncLock _Lock
            If _Tasks.Count = 0 Then
                Return False
            End If
            ' Reference comparison.
            Return _Tasks.Item(_Tasks.Count - 1) Is oTask
        End SyncLock
    End Function

    ''' <summary>
    ''' Meldet ein Zeitsignal.
    ''' </summary>
    Friend Sub Signal()
        ' Called on every update, log entry, start and wait text change.
        _SeitLetztemSignal.Restart()
    End Sub

    ''' <summary>
    ''' Hält den Watchdog an, um beispielsweise Modaldialoge melden zu können.
    ''' </summary>
    Public Sub SuspendWatchdog()
        SyncLock _Lock
            _WachhundPausen += 1
        End SyncLock
    End Sub

    ''' <summary>
    ''' Hebt eine Pause des Watchdogs wieder auf.
    ''' </summary>
    Public Sub ResumeWatchdog()
        SyncLock _Lock
            ' Extra ResumeWatchdog calls do not make the counter negative.
            If _WachhundPausen > 0 Then
                _WachhundPausen -= 1
            End If
        End SyncLock
        ' Restarts the timer, so the time spent paused is not counted as silence.
        Signal()
    End Sub

    ''' <summary>
    ''' Wenn es endgültig keine Wartezeiten mehr gibt, muss das Fenster geschlossen werden.
    ''' </summary>
    Private Sub NotifyAllWaitsEnded()
        ' Alle Sinks holen für den Aufruf außerhalb des sync-Blocks
        Dim SinksAußerhalb As New List(Of IProgressSink)
        SyncLock _Lock
            SinksAußerhalb.AddRange(_Sinks)
        End SyncLock
        ' Without a pushed sink, the no-op sink is called.
        If SinksAußerhalb.Count = 0 Then SinksAußerhalb.Add(_NullSink)
        For Each oSink In SinksAußerhalb
            Try
                oSink.AllWaitsEnded()
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Wenn es endgültig keine Arbeiten mehr gibt, muss das Fenster geschlossen werden.
    ''' </summary>
    Private Sub NotifyAllEnded()
        ' Alle Sinks holen für den Aufruf außerhalb des sync-Blocks
        Dim SinksAußerhalb As New List(Of IProgressSink)
        SyncLock _Lock
            SinksAußerhalb.AddRange(_Sinks)
        End SyncLock

        ' Wenn es keine Sinks gibt, den leeren Sink verwenden, sonst alle Sinks nehmen
        If SinksAußerhalb.Count = 0 Then
            Try
                _NullSink.AllTasksEnded()
            Catch
            End Try
        Else
            For Each oSink In SinksAußerhalb
                Try
                    oSink.AllTasksEnded()
                Catch
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Gibt Value als Anteil zwischen MinValue und MaxValue in Prozent zurück.
    ''' Falls min >= max ist, wird 0 zurückgegeben. Wenn Value kleiner als Minimalwert 
    ''' ist, wird 0 zurückgegeben, wenn value größer als Maximalwert ist, wird 100 
    ''' zurückgegeben.
    ''' </summary>
    ''' <param name="lWert">Aktueller Wert.</param>
    ''' <param name="lMin">MinValue</param>
    ''' <param name="lMax">MaxValue</param>
    Public Function Anteil(lWert As Integer, lMin As Integer, lMax As Integer) As Single
        If lMax <= lMin Then
            ' 0% and 100% are Integer literals (VB type character %), not percent signs. Max <=
            ' Min gives 0, which avoids dividing by zero or by a negative span.
            Return 0%
        End If

        ' Example: Wert 25 with Min 0 and Max 200 gives 12.5. Wert -10 gives 0 and Wert 250 gives
        ' 100.
        Dim lAnteil As Single = CSng(100.0 * (lWert - lMin) / (lMax - lMin))
        If lAnteil < 0% Then
            Return 0%
        ElseIf lAnteil > 100% Then
            Return 100%
        Else
            Return lAnteil
        End If
    End Function

    ''' <summary>
    ''' Ermittelt eine angepasste Anzeige des Fortschritts in Prozent.
    ''' </summary>
    ''' <param name="lWert">Der aktuelle Wert.</param>
    ''' <param name="lMin">Das Fortschrittsminimum.</param>
    ''' <param name="lMax">Das Fortschrittsmaximum.</param>
    Public Function ProzentText(lWert As Integer, lMin As Integer, lMax As Integer) As String
        If lMax <= lMin Then
            ' An empty or inverted range shows no text at all, whereas Anteil would give 0.
            Return ""
        End If

        Dim dProzent As Double = Anteil(lWert, lMin, lMax)
        Dim lDifferenz As Integer = lMax - lMin

        ' More steps give more decimals: from 1000 steps one step is 0.1 % or less, and from 10000
        ' steps it is 0.01 % or less. Example: 1234 in 0..5000 gives 24.68, shown as "24.7 %". The
        ' invariant culture always uses a point as the decimal separator, and Math.Round rounds
        ' midpoints to even by default.
        If lDifferenz < 1000 Then
            Return Math.Round(dProzent, 0).ToString("0", System.Globalization.CultureInfo.InvariantCulture) & " %"
        ElseIf lDifferenz < 10000 Then
            Return Math.Round(dProzent, 1).ToString("0.0", System.Globalization.CultureInfo.InvariantCulture) & " %"
        Else
            Return Math.Round(dProzent, 2).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture) & " %"
        End If
    End Function

End Module
