Imports System.Text

''' <summary>
''' Ein Beobachter ohne Oberfläche.
''' </summary>
''' <remarks>
''' Er hört zu, ohne selbst etwas anzuzeigen. Jedes Ereignis - ein Vorgang startet, meldet Fortschritt, hat Logs und
''' endet, ein Warte-Moment beginnt oder endet - geht unverändert an seinen Nachfolger weiter: zeigen tut der, nicht er.
''' 
''' Prüfung: Er merkt sich jeden Vorgang, der gestartet, aber noch nicht beendet worden ist, und hält fest, was dabei
''' auffällt.
''' 
''' Selbst protokolliert er nur die Zählung, die Verschachtelung, die Warte-Momente und die Prüf-Befunde;
''' Fortschritts-Meldungen und Logs reicht er weiter, ohne sie aufzuheben.
''' </remarks>
Public Class clsProgressSinkCheck
    Implements IProgressSink

    ''' <summary>
    ''' Optional successor. With Nothing, events are only checked and not passed on.
    ''' </summary>
    Private ReadOnly _Weiter As IProgressSink

    ''' <summary>
    ''' Keyed by the task object. An entry lives from activation until the task ends or
    ''' AllTasksEnded runs.
    ''' </summary>
    Private ReadOnly _Offen As New Dictionary(Of clsProgressTask, clsEintrag)
    ''' <summary>
    ''' Findings, like the counters below, are only added to and never reset here, so they
    ''' accumulate over every run this checker sees.
    ''' </summary>
    Private ReadOnly _Befunde As New List(Of String)
    Private _Gestartet As Integer = 0
    Private _Beendet As Integer = 0
    Private _MaxTiefe As Integer = 0
    Private _Wartezeiten As Integer = 0

    Public Sub New()
        ' Ein Beobachter ohne Nachfolger.
        MyBase.New()
        _Weiter = Nothing
    End Sub


    Public Sub New(ByVal oWeiter As IProgressSink)
        ' Ein Beobachter mit Nachfolger, an den alles weitergereicht wird.
        MyBase.New()
        _Weiter = oWeiter
    End Sub


    Public ReadOnly Property HasFindings As Boolean
        ' True, wenn Befunde vorliegen oder noch Vorgänge offen sind.
        Get
            Return (_Befunde.Count > 0) OrElse (_Offen.Count > 0)
        End Get
    End Property


    Public ReadOnly Property StartedCount As Integer
        ' Anzahl aller Vorgänge, die bisher begonnen worden sind.
        Get
            Return _Gestartet
        End Get
    End Property


    Public ReadOnly Property EndedCount As Integer
        ' Anzahl aller gestarteten Vorgänge, die beendet worden sind.
        Get
            Return _Beendet
        End Get
    End Property


    Public ReadOnly Property MaxDepth As Integer
        ' Größte Verschachtelungstiefe, die bisher gebraucht worden ist.
        Get
            Return _MaxTiefe
        End Get
    End Property


    Public ReadOnly Property Report As String
        ' Der aufgestellte Text über alle Funde.
        Get
            Dim s As New StringBuilder
            ' The report order is the summary line, then the still-open tasks, then the
            ' findings in the order they arose.
            s.AppendLine("Fortschritt: " & _Gestartet.ToString & " Vorgänge gestartet, " & _Beendet.ToString & " beendet, größte Verschachtelung " & _MaxTiefe.ToString & ", " & _Wartezeiten.ToString & " Warte-Momente.")

            ' Wer noch offen ist, ist unvollständig geblieben.
            For Each kvp As KeyValuePair(Of clsProgressTask, clsEintrag) In _Offen
                ' Before AllTasksEnded, open tasks are listed only here. They are not in
                ' _Befunde yet.
                s.AppendLine("  OFFEN GEBLIEBEN: """ & kvp.Value.InfoText & """ - gestartet, aber nie beendet.")
            Next

            For Each sBefund As String In _Befunde
                s.AppendLine("  " & sBefund)
            Next

            ' HasFindings also counts open tasks, so this line appears only when nothing is
            ' open and no finding exists.
            If HasFindings = False Then s.AppendLine("  Keine Auffälligkeiten.")

            Return s.ToString
        End Get
    End Property


    Public Sub TaskActivated(ByVal oTask As clsProgressTask) Implements IProgressSink.TaskActivated
        ' Jeder Vorgang, der beginnt, wird zu den Offenen gelegt.
        Reiche(Sub(o As IProgressSink) o.TaskActivated(oTask))
        ' The successor is called first and also receives Nothing tasks. Only the bookkeeping
        ' skips them.
        If oTask Is Nothing = True Then Return
        ' A repeated activation of an already open task is neither counted again nor
        ' re-described.
        If _Offen.ContainsKey(oTask) = True Then Return

        ' The description is taken once, at activation. Later text changes do not show in this
        ' task's findings.
        _Offen.Add(oTask, New clsEintrag() With {.InfoText = Beschreibung(oTask)})
        _Gestartet = _Gestartet + 1

        ' Depth is read after the successor has handled the event. Only the peak is kept.
        If ProgressService.Depth > _MaxTiefe Then
            _MaxTiefe = ProgressService.Depth
        End If
    End Sub


    Public Sub TaskUpdated(ByVal oTask As clsProgressTask, ByVal IsForced As Boolean) Implements IProgressSink.TaskUpdated
        ' Fortschritts-Meldungen werden nur gezählt.
        Reiche(Sub(o As IProgressSink) o.TaskUpdated(oTask, IsForced))
        If oTask Is Nothing = True Then Return

        Dim oEintrag As clsEintrag = Nothing
        ' Updates for tasks never activated or already ended are ignored and count as no
        ' report.
        If _Offen.TryGetValue(oTask, oEintrag) = False Then Return

        oEintrag.Meldungen = oEintrag.Meldungen + 1

        ' Ist der Stand über den Höchstwert hinausgetrieben worden, gibt es einmal je Vorgang den Befund ÜBERZÄHLT.
        If (oEintrag.Ueberzaehlt = False) AndAlso (oTask.MaxValue > oTask.MinValue) AndAlso (oTask.Value > oTask.MaxValue) Then
            oEintrag.Ueberzaehlt = True
            _Befunde.Add("ÜBERZÄHLT: """ & oEintrag.InfoText & """ - Stand " & oTask.Value.ToString & " über Höchstwert " & oTask.MaxValue.ToString & ".")
        End If
    End Sub


    Public Sub TaskLogged(ByVal oTask As clsProgressTask, ByVal LogText As String, ByVal Type As eProgressLogType) Implements IProgressSink.TaskLogged
        ' Jeder Log-Eintrag wird nur weitergegeben, ohne Zählung und ohne Befund.
        Reiche(Sub(o As IProgressSink) o.TaskLogged(oTask, LogText, Type))
    End Sub


    Public Sub TaskEnded(ByVal oTask As clsProgressTask, ByVal Reason As eProgressTaskEnd) Implements IProgressSink.TaskEnded
        ' Jeder beendete Vorgang kommt aus den Offenen heraus.
        Reiche(Sub(o As IProgressSink) o.TaskEnded(oTask, Reason))
        If oTask Is Nothing Then Return

        Dim oEintrag As clsEintrag = Nothing
        ' A second end of the same task also lands here, because the first end removed it.
        ' Such ends do not raise EndedCount.
        If _Offen.TryGetValue(oTask, oEintrag) = False Then
            ' Ein Beenden ohne vermerkten Start.
            _Befunde.Add("UNBEKANNT BEENDET: """ & Beschreibung(oTask) & """ - beendet, ohne dass ein Start vermerkt war.")
            Return
        End If

        _Offen.Remove(oTask)
        _Beendet = _Beendet + 1

        ' Finished adds no finding.
        Select Case Reason
            Case eProgressTaskEnd.Abandoned
                ' Der Vorgang lief noch, als der umgebende beendet worden ist, und wurde mit beendet.
                _Befunde.Add("KEIN FINISH: """ & oEintrag.InfoText & """ - lief noch, als der umgebende Vorgang endete, und wurde mit beendet.")
            Case eProgressTaskEnd.Discarded
                ' Der Vorgang ist erst beim Abräumen beendet worden, ohne reguläres Finish.
                _Befunde.Add("KEIN FINISH: """ & oEintrag.InfoText & """ - von der Notbremse abgeräumt. Ein Fehlerpfad hat das Beenden übersprungen.")
        End Select

        ' This is checked regardless of Reason, so an abandoned task without any update gets
        ' both KEIN FINISH and STUMM.
        If oEintrag.Meldungen = 0 Then
            _Befunde.Add("STUMM: """ & oEintrag.InfoText & """ - gestartet und beendet, ohne je Fortschritt zu melden.")
        End If
    End Sub


    Public Sub AllTasksEnded() Implements IProgressSink.AllTasksEnded
        ' Was jetzt noch offen ist, ist nie beendet worden.
        Reiche(Sub(o As IProgressSink) o.AllTasksEnded())

        ' Open tasks move into the findings and the dictionary is cleared, so Report lists
        ' each of them once.
        For Each kvp As KeyValuePair(Of clsProgressTask, clsEintrag) In _Offen
            _Befunde.Add("OFFEN GEBLIEBEN: """ & kvp.Value.InfoText & """ - gestartet, aber nie beendet.")
        Next
        _Offen.Clear()
    End Sub


    Public Sub WaitActivated(ByVal InfoText As String) Implements IProgressSink.WaitActivated
        ' Ein Warte-Moment wird nur mitgezählt.
        Reiche(Sub(o As IProgressSink) o.WaitActivated(InfoText))
        ' Every call counts. Waits are not paired with an end, and AllWaitsEnded is not
        ' counted.
        _Wartezeiten = _Wartezeiten + 1
    End Sub


    Public Sub AllWaitsEnded() Implements IProgressSink.AllWaitsEnded
        ' Das Ende des Wartens wird nur weitergereicht.
        Reiche(Sub(o As IProgressSink) o.AllWaitsEnded())
    End Sub


    Private Sub Reiche(ByVal oWas As Action(Of IProgressSink))
        ' Alles geht sofort an den Nachfolger weiter, sofern es einen gibt.
        If _Weiter Is Nothing Then Return
        ' Exceptions from the successor are swallowed and lost, so a failing successor does
        ' not stop the checking.
        Try
            oWas.Invoke(_Weiter)
        Catch
            ' Ist bei dem Nachfolger etwas schiefgegangen, bleibt das bei ihm. Der Beobachter hört weiter zu.
        End Try
    End Sub


    Private Shared Function Beschreibung(ByVal oTask As clsProgressTask) As String
        ' Ein Name für den Bericht: der InfoText des Vorgangs, sonst InfoText oder Title seiner Info.
        If oTask Is Nothing Then Return "(ohne Angabe)"
        ' Preference goes to the task's InfoText, then Info.InfoText, then Info.Title. Text of
        ' only blanks counts as empty.
        If oTask.InfoText.Trim <> "" Then Return oTask.InfoText.Trim
        If oTask.Info.InfoText.Trim <> "" Then Return oTask.Info.InfoText.Trim
        If oTask.Info.Title.Trim <> "" Then Return oTask.Info.Title.Trim
        Return "(ohne Angabe)"
    End Function


    ' Was zu einem offenen Vorgang gemerkt wird.
    Private Class clsEintrag

        ''' <summary>
        ''' InfoText is set once at activation. Meldungen counts updates while the task is open.
        ''' Ueberzaehlt limits the overrun finding to one per task.
        ''' </summary>
        Public InfoText As String = ""
        Public Meldungen As Integer = 0
        Public Ueberzaehlt As Boolean = False

    End Class


End Class
