Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx

Namespace Components.Forms.DevEx

''' <summary>
''' Progress-Sink, der einen frmProgress-Dialog anzeigt.
''' </summary>
''' <remarks>
''' Das Dialog-Fenster wird beim Aktivieren der ersten Task gezeigt und beim
''' Ende der letzten Task wieder geschlossen.
''' 
''' Zwischen zwei aufeinanderfolgenden Tasks bleibt der Dialog bestehen und
''' wird nur neu initialisiert. Sind keine weiteren Tasks aktiv, aber noch
''' Waits, so wird der Dialog als Warte-Dialog weiterverwendet, bis das
''' letzte Wait endet.
''' 
''' Ein Abbruch-Klick während einer Uebertragung wird nicht direkt ausgewertet,
''' sondern erst zu geeigneten Zeitpunkten bearbeitet, so dass nicht während
''' einer Uebertragung innerhalb des Dialog-Eventhandlings ein neuer
''' Task-Aufruf entsteht.
''' 
''' Für die Anzeige sind Waits gegenüber Tasks die unwichtigere Information
''' und werden nur angezeigt, falls der Dialog gerade frei und eigentlich
''' nicht nötig ist.
''' </remarks>
Public Class clsProgressSinkDialog
    Implements IProgressSink

    Private Const cTextAbbruchLaeuft As String = "Der Vorgang wird abgebrochen... Bitte warten..."

    Private ReadOnly _Owner As System.Windows.Forms.IWin32Window
    Private ReadOnly _InTaskleiste As Boolean

    Private WithEvents _Form As frmProgress = Nothing
    Private _Task As clsProgressTask = Nothing
    Private _WirdUebertragen As Boolean = False
    Private _AbbruchAusstehend As Boolean = False
    Private _Warten As String = ""

    Private ReadOnly _SeitLetzterUebertragung As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

    Public Sub New(oOwner As System.Windows.Forms.IWin32Window, Optional InTaskleiste As Boolean = False)
        _Owner = oOwner
        _InTaskleiste = InTaskleiste
    End Sub

    ''' <summary>
    ''' Der aktuell angezeigte Dialog oder nothing, wenn kein Dialog aktiv ist.
    ''' </summary>
    Public ReadOnly Property Dialog As System.Windows.Forms.Form
        Get
            Return _Form
        End Get
    End Property

    Public Sub TaskActivated(oTask As clsProgressTask) Implements IProgressSink.TaskActivated

        If oTask Is Nothing Then Return

        _Task = oTask

        'Bei unterschiedlichem Log-Verhalten (z.B. durch neue Task) muss die
        'aktuelle Form geschlossen werden.
        If (_Form IsNot Nothing) AndAlso (_Form.IsWithLogs <> oTask.Info.IsWithLogs) Then CloseForm()

        If _Form Is Nothing Then
            _Form = New frmProgress(oTask.Info.IsWithLogs)
            UebertrageStartparameter(oTask)
            If _InTaskleiste = True Then _Form.ShowInTaskbar = True
            ' The dialog is shown non-modally, so the caller keeps running.
            If _Owner Is Nothing Then _Form.Show() Else _Form.Show(_Owner)
        Else
            UebertrageStartparameter(oTask)
        End If

        UebertrageWerte(oTask)
        _Form.Refresh()
        StelleAusstehendeAbbruchfrage()

    End Sub

    Public Sub TaskUpdated(oTask As clsProgressTask, IsForced As Boolean) Implements IProgressSink.TaskUpdated

        If _Form Is Nothing Then Return
        If (oTask Is Nothing) OrElse (oTask IsNot _Task) Then Return
        ' Non-forced updates are dropped if the last transfer was under 50 ms ago, e.g. at most
        ' about 20 transfers per second; forced updates always pass and also repaint.
        If (IsForced = False) AndAlso (_SeitLetzterUebertragung.ElapsedMilliseconds < 50) Then Return

        _SeitLetzterUebertragung.Restart()

        UebertrageWerte(oTask)
        If IsForced = True Then _Form.Refresh()
        StelleAusstehendeAbbruchfrage()

    End Sub

    Public Sub TaskLogged(oTask As clsProgressTask, LogText As String, Type As eProgressLogType) Implements IProgressSink.TaskLogged

        If _Form Is Nothing Then Return
        ' Log lines are dropped when the dialog was built without a log area, which always holds
        ' for the wait dialog.
        If _Form.IsWithLogs = False Then Return

        _Form.AddLogText(LogText, Type)

    End Sub

    Public Sub TaskEnded(oTask As clsProgressTask, Reason As eProgressTaskEnd) Implements IProgressSink.TaskEnded

        ' Ending a task other than the current one changes nothing; the dialog stays open until
        ' AllTasksEnded.
        If (oTask IsNot Nothing) AndAlso (oTask Is _Task) Then
            _Task = Nothing
            _AbbruchAusstehend = False
        End If

    End Sub

    Public Sub AllTasksEnded() Implements IProgressSink.AllTasksEnded

        _Task = Nothing
        _AbbruchAusstehend = False
        ' A wait that is still open keeps the dialog alive as a wait dialog.
        If _Warten.Trim <> "" Then ZeigeWarten() Else CloseForm()

    End Sub

    Public Sub WaitActivated(InfoText As String) Implements IProgressSink.WaitActivated

        _Warten = If(InfoText, "")
        ' The wait text is kept even while a task is shown, so AllTasksEnded can switch to the
        ' wait display.
        If _Task IsNot Nothing Then Return
        'Ein Wait ist für die Anzeige die unwichtigere Information und wird daher
        'nur angezeigt, wenn gerade kein Task abzuarbeiten ist.
        ZeigeWarten()

    End Sub

    Public Sub AllWaitsEnded() Implements IProgressSink.AllWaitsEnded

        _Warten = ""
        ' While a task is active the dialog belongs to it and is closed by AllTasksEnded.
        If _Task IsNot Nothing Then Return
        CloseForm()

    End Sub

#Region "Anzeige"

    ''' <summary>
    ''' Dialog als simplen Warte-Dialog anzeigen.
    ''' </summary>
    Private Sub ZeigeWarten()

        If _Form Is Nothing Then
            _Form = New frmProgress(False)
            If _InTaskleiste = True Then _Form.ShowInTaskbar = True
            If _Owner Is Nothing Then _Form.Show() Else _Form.Show(_Owner)
        End If

        _WirdUebertragen = True
        Try
            With _Form
                .IsWithMaster = False
                .IsShowPercent = False
                .IsShowMarquee = True
                .AllowCancel = False
                .IsShowFooterText = False
                .InfoText = _Warten
            End With
        Finally
            _WirdUebertragen = False
        End Try

        _Form.Refresh()

    End Sub

    ''' <summary>
    ''' Start-Parameter der Form aus der Task übertragen.
    ''' </summary>
    Private Sub UebertrageStartparameter(oTask As clsProgressTask)

        _WirdUebertragen = True
        Try
            With _Form
                .AllowCancel = oTask.Info.AllowCancel

                If oTask.Info.Title.Trim <> "" Then .Title = oTask.Info.Title
            End With
        Finally
            _WirdUebertragen = False
        End Try

    End Sub

    ''' <summary>
    ''' Task-Werte in die Form übertragen.
    ''' </summary>
    Private Sub UebertrageWerte(oTask As clsProgressTask)

        _WirdUebertragen = True
        Try
            With _Form
                .IsShowPercent = oTask.IsShowPercent
                .MinValue = oTask.MinValue
                .MaxValue = oTask.MaxValue
                .Increment = oTask.Increment
                .Value = oTask.Value

                .IsWithMaster = oTask.IsWithMaster
                ' Without a master bar the previous master values are left untouched.
                If oTask.IsWithMaster = True Then
                    .MinValueMaster = oTask.MinValueMaster
                    .MaxValueMaster = oTask.MaxValueMaster
                    .IncrementMaster = oTask.IncrementMaster
                    .ValueMaster = oTask.ValueMaster
                End If

                ' Once a cancel is requested, a fixed text is shown and the cancel button stays
                ' disabled, whatever the task reports.
                If oTask.IsCancelRequested = True Then
                    .InfoText = cTextAbbruchLaeuft
                    .AllowCancel = False
                Else
                    .InfoText = oTask.InfoText
                    .AllowCancel = oTask.AllowCancel
                End If

                .FooterText = oTask.FooterText
                .IsShowFooterText = oTask.IsShowFooterText

                .IsShowMarquee = oTask.IsShowMarquee

                .IsShowStatusImage = oTask.IsShowStatusImage
                ' A missing image or blank title keeps the value already shown.
                If oTask.StatusImage IsNot Nothing Then .StatusImage = oTask.StatusImage

                If oTask.Title.Trim <> "" Then .Title = oTask.Title
                If .Visible <> oTask.IsVisible Then .Visible = oTask.IsVisible
            End With
        Finally
            _WirdUebertragen = False
        End Try

    End Sub

    ''' <summary>
    ''' Form am Ende der Anzeige gültig schließen.
    ''' </summary>
    Private Sub CloseForm()

        If _Form Is Nothing Then Return

        ' _Form is cleared before closing, so events raised while closing or disposing see no
        ' dialog; Dispose still runs if closing throws.
        Dim oForm As frmProgress = _Form
        _Form = Nothing

        Try
            oForm.HasFinished = True
            oForm.CloseProgress()
        Catch
            'Keine Aktion
        End Try

        Try
            oForm.Dispose()
        Catch
            'Keine Aktion
        End Try

    End Sub

#End Region

#Region "Abbruch"

    Private Sub _Form_CancelClicked() Handles _Form.CancelClicked

        ' A click that arrives while values are being pushed into the form is only flagged; the
        ' next TaskActivated or TaskUpdated asks the question after its own transfer.
        If _WirdUebertragen = True Then
            _AbbruchAusstehend = True
        Else
            StelleAbbruchfrage()
        End If

    End Sub

    Private Sub StelleAusstehendeAbbruchfrage()

        If _AbbruchAusstehend = False Then Return
        ' The flag is cleared before asking, so one pending click leads to exactly one question.
        _AbbruchAusstehend = False

        StelleAbbruchfrage()

    End Sub

    Private Sub StelleAbbruchfrage()

        Dim oTask As clsProgressTask = _Task
        If (oTask Is Nothing) OrElse (_Form Is Nothing) Then Return

        ' If the task no longer allows cancelling, the click is reset without asking.
        If Not oTask.AllowCancel Then
            _Form.IsCancelClicked = False
            Exit Sub
        End If

        Dim Frage As String = oTask.Info.CancelFrage
        If Frage.Trim = "" Then Frage = "Möchten Sie den aktuellen Vorgang abbrechen?"

        Dim Titel As String = oTask.Info.Title
        If Titel.Trim = "" Then Titel = _Form.Title

        Dim AbbruchMoeglich As Boolean = False
        ' The watchdog is held off for the whole time the question is open and is always resumed,
        ' even if showing the question throws.
        ProgressService.SuspendWatchdog()
        Try
            AbbruchMoeglich = clsTaskDialog.ZeigeMeldung(Nothing, "Vorgang abbrechen?", Frage, Titel,
                                                         Windows.Forms.MessageBoxButtons.YesNo,
                                                         Windows.Forms.MessageBoxIcon.Question,
                                                         Windows.Forms.MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes
        Finally
            ProgressService.ResumeWatchdog()
        End Try

        ' The question is modal, so tasks can start or end while it is open; only the task that
        ' was asked about, and only if it is still running, may be cancelled.
        If _Task IsNot oTask Then Return
        If oTask.HasEnded Then Return

        If AbbruchMoeglich = True Then
            oTask.RequestCancel()
            UebertrageWerte(oTask)
            ' The dialog may have been closed while the question was open.
            _Form?.Refresh()
        Else
            ' When the user declines, the clicked state is reset so a later click is handled
            ' again.
            If _Form IsNot Nothing Then _Form.IsCancelClicked = False
        End If

    End Sub

#End Region

End Class

End Namespace
