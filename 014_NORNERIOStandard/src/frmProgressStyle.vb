''' <summary>
''' Shows a progress dialog with a main bar, an optional second (master) bar and an optional log
''' grid, and tells the code driving it when the user asks to cancel. Callers set the ranges, then
''' push progress through Value, ValueMaster, PerformStep or PerformStepMaster; each update computes
''' a percent and calls Application.DoEvents at a throttled rate, so pending window messages,
''' including Cancel clicks, are processed between updates. A Cancel click or close attempt before
''' the work ends only sets IsCancelClicked and raises CancelClicked; the form stays open until
''' HasFinished is set or CloseProgress is called. RefreshDesign recomputes the layout and bar
''' styles whenever IsWithMaster, IsWithLogs or a marquee flag changes, and AddLogText fills the
''' grid that the save button writes to a UTF-8 text file.
''' </summary>
Public Class frmProgressStyle

    ''' <summary>
    ''' Raised both by the Cancel button and by an attempt to close the window before HasFinished is
    ''' set, so a handler can run for either.
    ''' </summary>
    Public Event CancelClicked()

    ''' <summary>
    ''' Set by both cancel paths and never reset by the form itself; a loop that polls
    ''' IsCancelClicked sees it stay True until the caller clears it.
    ''' </summary>
    Private _CancelClicked As Boolean = False
    Private _HasFinished As Boolean = False
    Private _IsWithLogs As Boolean = False
    Private _IsWithMaster As Boolean = False
    Private _hWndOwner As Integer = Nothing
    ''' <summary>
    ''' -1 means no percent has been recorded yet, so the first DisplayProzent call always pumps
    ''' messages; it is only updated when the throttled DoEvents in DisplayProzent runs.
    ''' </summary>
    Private _LastPercent As Double = -1
    Private _LastPercentMaster As Double = -1
    ''' <summary>
    ''' Starts at -1 so the first DisplayProzent call raises it to 0 before any comparison.
    ''' </summary>
    Private _CountStep As Integer = -1
    Private _CountStepMaster As Integer = -1
    ''' <summary>
    ''' Minimum number of counted DisplayProzent calls before its throttled DoEvents may run again;
    ''' with the default 1, at least two calls must pass after a reset.
    ''' </summary>
    Private _MinDoEventsSteps As Integer = 1
    Private _IsShowPercent As Boolean = True
    ''' <summary>
    ''' Set once the first percent text change has pumped messages; after that, text changes no
    ''' longer trigger their own DoEvents.
    ''' </summary>
    Private _IsDoEvents As Boolean = False
    Private _IsShowMarquee As Boolean = False
    Private _IsShowMarqueeMaster As Boolean = False

    Public Property IsShowMarqueeMaster As Boolean
        Set(ByVal value As Boolean)
            _IsShowMarqueeMaster = value
            RefreshDesign()
        End Set
        Get
            Return _IsShowMarqueeMaster
        End Get
    End Property

    Public Property IsShowMarquee As Boolean
        Set(ByVal value As Boolean)
            _IsShowMarquee = value
            RefreshDesign()
        End Set
        Get
            Return _IsShowMarquee
        End Get
    End Property


    ''' <summary>
    ''' Besides hiding the text box, False stops DisplayProzent from writing any percent text.
    ''' </summary>
    Public Property IsShowPercent As Boolean
        Set(ByVal value As Boolean)
            _IsShowPercent = value
            txtProzent.Visible = _IsShowPercent
        End Set
        Get
            Return _IsShowPercent
        End Get
    End Property


    Public Property MinDoEventsSteps As Integer
        Set(ByVal value As Integer)
            _MinDoEventsSteps = value
        End Set
        Get
            Return _MinDoEventsSteps
        End Get
    End Property

    Private Declare Function SetParent Lib "user32" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Long


    ''' <summary>
    ''' Only stores the handle; ShowAsChild works from its own argument, not from this value.
    ''' </summary>
    Public Property hWndOwner As Integer
        Set(ByVal value As Integer)
            _hWndOwner = value
        End Set
        Get
            Return _hWndOwner
        End Get
    End Property

    ''' <summary>
    ''' True once the grid holds at least one row, which only happens after AddLogText has run with
    ''' logs enabled.
    ''' </summary>
    Public ReadOnly Property HasLogs As Boolean
        Get
            If GridViewLogs.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Kept in the button's Enabled state, which also decides whether FormClosing lets a window
    ''' close through and which control DisplayProzent focuses.
    ''' </summary>
    Public Property AllowCancel As Boolean
        Set(ByVal value As Boolean)
            btn_Cancel.Enabled = value
        End Set
        Get
            Return btn_Cancel.Enabled()
        End Get
    End Property

    Public Property IsCancelClicked As Boolean
        Set(ByVal value As Boolean)
            _CancelClicked = value
        End Set
        Get
            Return _CancelClicked
        End Get
    End Property

    Public Property IsWithMaster As Boolean
        Set(ByVal value As Boolean)
            _IsWithMaster = value
            RefreshDesign()
        End Set
        Get
            Return _IsWithMaster
        End Get
    End Property

    Public Property IsWithLogs As Boolean
        Set(ByVal value As Boolean)
            _IsWithLogs = value
            RefreshDesign()
        End Set
        Get
            Return _IsWithLogs
        End Get
    End Property

    ''' <summary>
    ''' With logs on, finishing turns Cancel into a "Schließen" button so the log stays readable
    ''' until the user closes it; without logs the form closes at once. Because FormClosing lets the
    ''' close through only when this is True, it must be set before Close is called.
    ''' </summary>
    Public Property HasFinished As Boolean
        Set(ByVal value As Boolean)
            _HasFinished = value

            If _HasFinished = True Then
                If _IsWithLogs = True Then
                    btn_Cancel.Text = "Schließen"
                    btn_Cancel.Enabled = True
                Else
                    Me.Close()
                End If
            Else
                btn_Cancel.Text = "Abbrechen"
            End If
        End Set
        Get
            Return _HasFinished
        End Get
    End Property

    Public Property Title As String
        Set(ByVal value As String)

            ' A blank or whitespace-only title falls back to "Fortschrittsanzeige".
            If value.Trim = "" Then
                value = "Fortschrittsanzeige"
            End If

            Me.Text = value.Trim
        End Set
        Get
            Return Me.Text
        End Get
    End Property

    Public Property MinValue As Integer
        Set(ByVal value As Integer)
            ProgressBar.Minimum = value
        End Set
        Get
            Return ProgressBar.Minimum
        End Get
    End Property

    Public Property MinValueMaster As Integer
        Set(ByVal value As Integer)
            ProgressBarMaster.Minimum = value
        End Set
        Get
            Return ProgressBarMaster.Minimum
        End Get
    End Property


    Public Property MaxValue As Integer
        Set(ByVal value As Integer)
            ProgressBar.Maximum = value
        End Set
        Get
            Return ProgressBar.Maximum
        End Get
    End Property

    Public Property MaxValueMaster As Integer
        Set(ByVal value As Integer)
            ProgressBarMaster.Maximum = value
        End Set
        Get
            Return ProgressBarMaster.Maximum
        End Get
    End Property


    Public Property InfoText As String
        Set(ByVal value As String)
            txtInfoText.Text = value.Trim

            txtInfoText.Refresh()
        End Set
        Get
            Return txtInfoText.Text
        End Get
    End Property
    Public Property ExtraText As String
        Set(ByVal value As String)
            lblExtra.Text = value.Trim

            lblExtra.Refresh()
        End Set
        Get
            Return lblExtra.Text
        End Get
    End Property

    Public Property IsShowExtraText As Boolean
        Set(ByVal value As Boolean)
            lblExtra.Visible = value
            lblExtra.Refresh()
        End Set
        Get
            Return lblExtra.Visible
        End Get
    End Property

    Public Property Increment As Integer
        Set(ByVal value As Integer)
            ProgressBar.Step = value
        End Set
        Get
            Return ProgressBar.Step
        End Get
    End Property


    Public Property IncrementMaster As Integer
        Set(ByVal value As Integer)
            ProgressBarMaster.Step = value
        End Set
        Get
            Return ProgressBarMaster.Step
        End Get
    End Property


    ''' <summary>
    ''' A value outside Minimum..Maximum is ignored without an error and without a percent update;
    ''' for example, with a range of 0..100, setting 101 leaves the bar and text unchanged.
    ''' </summary>
    Public Property Value As Integer
        Set(ByVal value As Integer)

            If value < ProgressBar.Minimum Then
                Exit Property
            End If

            If value > ProgressBar.Maximum Then
                Exit Property
            End If


            ProgressBar.Value = value

            DisplayProzent()

        End Set
        Get
            Return ProgressBar.Value
        End Get
    End Property


    Public Property ValueMaster As Integer
        Set(ByVal value As Integer)

            If value < ProgressBarMaster.Minimum Then
                Exit Property
            End If

            If value > ProgressBarMaster.Maximum Then
                Exit Property
            End If

            ProgressBarMaster.Value = value

            DisplayProzentMaster()
        End Set
        Get
            Return ProgressBarMaster.Value
        End Get
    End Property

    ''' <summary>
    ''' _IsWithLogs is set on the field, not the property, so RefreshDesign runs only once, at the
    ''' end, after all controls are initialised.
    ''' </summary>
    Sub New(ByVal IsWithLogs As Boolean)

        InitializeComponent()

        txtInfoText.Text = ""
        btn_Cancel.Enabled = True
        Me.Text = "Fortschrittsanzeige"
        _IsWithLogs = IsWithLogs

        GridViewLogs.Rows.Clear()


        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Unlike the Title property, a blank title here is not replaced by the default text.
    ''' </summary>
    Sub New(ByVal IsWithLogs As Boolean, ByVal Title As String)

        InitializeComponent()

        Me.Text = Title.Trim
        txtInfoText.Text = ""
        btn_Cancel.Enabled = True
        _IsWithLogs = IsWithLogs

        GridViewLogs.Rows.Clear()


        RefreshDesign()
    End Sub


    ''' <summary>
    ''' Minimum is set before Maximum and Increment, so the range is in place before the step size
    ''' is applied.
    ''' </summary>
    Sub New(ByVal IsWithLogs As Boolean, ByVal Title As String, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal Increment As Integer)

        InitializeComponent()

        Me.Text = Title.Trim
        txtInfoText.Text = ""
        btn_Cancel.Enabled = True

        Me.MinValue = MinValue
        Me.MaxValue = MaxValue
        Me.Increment = Increment


        _IsWithLogs = IsWithLogs

        GridViewLogs.Rows.Clear()

        RefreshDesign()
    End Sub

    ''' <summary>
    ''' The window height is built from a 140 base, plus 29 for the master bar, plus 260 for the log
    ''' panel; with both, it is 140 + 29 + 260 = 429.
    ''' </summary>
    Private Sub RefreshDesign()

        Dim tmpHeight As Integer = 140 ' Höhe ohne Logs

        If IsWithMaster = True Then
            PanelMaster.Visible = True
            tmpHeight += 29 ' Höhe für Master Progress Bar
        Else
            PanelMaster.Visible = False
        End If

        If IsWithLogs = True Then
            tmpHeight += 260 ' Höhe für die Logs
            PanelLogs.Visible = True
        Else
            PanelLogs.Visible = False
        End If

        Me.Height = tmpHeight

        btn_SaveLogs.Visible = _IsWithLogs
        PanelLogs.Visible = _IsWithLogs

        ' The marquee style ignores Value and keeps animating, at 25 ms per frame, for work of
        ' unknown length; Continuous restores a normal filled bar.
        If _IsShowMarquee = True Then
            With ProgressBar
                .Style = ProgressBarStyle.Marquee
                .MarqueeAnimationSpeed = 25
            End With
        Else
            With ProgressBar
                .Style = ProgressBarStyle.Continuous
            End With
        End If


        If _IsShowMarqueeMaster = True Then
            With ProgressBarMaster
                .Style = ProgressBarStyle.Marquee
                .MarqueeAnimationSpeed = 25
            End With
        Else
            With ProgressBarMaster
                .Style = ProgressBarStyle.Continuous
            End With
        End If

    End Sub

    ''' <summary>
    ''' Advances by Increment; the ProgressBar clips the result at Maximum, and the percent text is
    ''' then refreshed.
    ''' </summary>
    Public Sub PerformStep()
        ProgressBar.PerformStep()
        DisplayProzent()

    End Sub


    Public Sub PerformStepMaster()

        ProgressBarMaster.PerformStep()
        DisplayProzentMaster()

    End Sub

    ''' <summary>
    ''' HasFinished is set first so the FormClosing handler does not turn the Close into a cancel
    ''' request; with logs on, setting it only relabels the button, so the explicit Close here is
    ''' what shuts the window.
    ''' </summary>
    Public Sub CloseProgress()
        Me.HasFinished = True
        Me.Visible = False
        Me.Hide()
        Me.Close()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Works like DisplayProzent for the master bar but shows no text: the percent is only used to
    ''' decide when to pump messages.
    ''' </summary>
    Private Sub DisplayProzentMaster()
        'Prozentzahl berechnen und anzeigen
        Dim tmpPercent As Integer = 0

        Me.ProgressBarMaster.Refresh()
        Me.ProgressBarMaster.Invalidate()

        If _LastPercentMaster = -1 Then
            Application.DoEvents()
        End If

        _CountStepMaster += 1

        If ProgressBarMaster.Maximum <> ProgressBarMaster.Minimum Then
            ' Integer percent rounded by CInt; for example, Minimum 0, Maximum 3 and Value 1 give
            ' 33.33, stored as 33. With equal bounds it stays 0, avoiding a division by zero.
            tmpPercent = CInt((100 * (ProgressBarMaster.Value - ProgressBarMaster.Minimum)) / (ProgressBarMaster.Maximum - ProgressBarMaster.Minimum))
        End If

        If tmpPercent < 0 Then tmpPercent = 0
        If tmpPercent > 100 Then tmpPercent = 100


        ' Messages are pumped whenever the whole percent rises, or on every 101st call even when
        ' it does not, so a long flat stretch still lets the window respond.
        If tmpPercent > _LastPercentMaster Or _CountStepMaster > 100 Then
            Application.DoEvents()
        End If

        _LastPercentMaster = tmpPercent

        If _CountStepMaster > 100 Then
            _CountStepMaster = 0
        End If

    End Sub


    ''' <summary>
    ''' Computes the main bar's percent, updates the percent text when it changes, and throttles
    ''' Application.DoEvents so rapid updates do not pump messages on every call.
    ''' </summary>
    Private Sub DisplayProzent()
        'Prozentzahl berechnen und anzeigen
        Dim tmpPercent As Double = 0D

        ' The current text is kept so the label is rewritten only when the new text differs, and
        ' so it can be restored if the calculation throws.
        Dim tmpProzent As String = txtProzent.Text
        Dim tmpProzent2 As String = ""

        Me.ProgressBar.Refresh()
        Me.ProgressBar.Invalidate()

        If _LastPercent = -1 Then
            Application.DoEvents()
        End If

        _CountStep += 1

        Try

            ' A value of 0 is shown as "0 %" without any arithmetic, and tmpPercent stays 0.
            If ProgressBar.Value = 0 Then
                tmpProzent2 = "0 %"
                Exit Try
            End If

            tmpPercent = CDbl((100 * (ProgressBar.Value - ProgressBar.Minimum)) / (ProgressBar.Maximum - ProgressBar.Minimum))

            If tmpPercent < 0D Then tmpPercent = 0D
            If tmpPercent > 100D Then tmpPercent = 100D


            If _IsShowPercent = True Then
                Dim tmpMaxW As Integer = ProgressBar.Maximum - ProgressBar.Minimum

                ' Wider ranges get more decimals so that small steps still change the text. For
                ' example, 0..300 at 50 gives 16.67, shown as "17 %"; 0..5000 at 1234 gives 24.68,
                ' shown as "24.7 %"; ranges of 10000 or more show two decimals.
                If tmpMaxW < 1000 Then
                    tmpPercent = Math.Round(tmpPercent, 0)
                    tmpProzent2 = tmpPercent.ToString("0", System.Globalization.CultureInfo.InvariantCulture) & " %"

                ElseIf tmpMaxW < 10000 Then
                    tmpPercent = Math.Round(tmpPercent, 1)
                    tmpProzent2 = tmpPercent.ToString("0.0", System.Globalization.CultureInfo.InvariantCulture) & " %"
                Else
                    tmpPercent = Math.Round(tmpPercent, 2)
                    tmpProzent2 = tmpPercent.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture) & " %"
                End If

            Else
                ' With the text hidden, the percent is still rounded to whole numbers, so the
                ' throttle below reacts only to whole-percent rises.
                tmpPercent = Math.Round(tmpPercent, 0)
            End If


        Catch ex As Exception
            tmpProzent2 = tmpProzent
        End Try

        If (tmpProzent2.Trim <> tmpProzent.Trim) And _IsShowPercent = True Then
            txtProzent.Text = tmpProzent2
            txtProzent.Refresh()

            If _IsDoEvents = False Then
                _IsDoEvents = True
                Application.DoEvents()
            End If

        End If

        ' VB evaluates And before Or, so this reads as (percent rose And enough calls counted) Or
        ' (more than 100 calls And enough calls counted); the counter resets only when messages
        ' are actually pumped.
        If tmpPercent > _LastPercent And _CountStep > _MinDoEventsSteps Or _CountStep > 100 And _CountStep > _MinDoEventsSteps Then
            Application.DoEvents()
            _LastPercent = tmpPercent
            _CountStep = 0
        End If

        ' Focus is moved after every update, so a keyboard press reaches the Cancel button while
        ' cancelling is allowed.
        If AllowCancel = True Then
            btn_Cancel.Focus()
        Else
            ProgressBar.Focus()
        End If

    End Sub

    ''' <summary>
    ''' After finishing, the same button closes the window; before that, it only flags and announces
    ''' the request, and the running work must react to it.
    ''' </summary>
    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click

        If _HasFinished = True Then
            Me.Close()
        Else
            _CancelClicked = True

            RaiseEvent CancelClicked()
        End If

    End Sub

    Enum LogType
        eInfo = 1
        eError = 2
        eWarning = 3
    End Enum


    ''' <summary>
    ''' Does nothing unless logs are enabled, so callers may log without checking IsWithLogs first.
    ''' </summary>
    Public Sub AddLogText(ByVal LogText As String, ByVal Type As LogType)
        Dim Ressources As New NORNERIO.Standard.Ressourcen16.clsRessources

        If _IsWithLogs = True Then

            Dim tmpCount As Integer = GridViewLogs.Rows.Add()
            Dim tmpRow As Integer = 0

            ' "HH" is the 24-hour clock, so 14:05:09 is stored as "14:05:09".
            GridViewLogs.Rows(tmpCount).Cells("Uhrzeit").Value = Format(Now, "HH:mm:ss")
            GridViewLogs.Rows(tmpCount).Cells("Log").Value = LogText

            Select Case Type
                Case LogType.eInfo
                    ' The icon is stored as PNG bytes in the Img cell; the Type texts are all nine
                    ' characters wide so the columns line up in the saved file.
                    GridViewLogs.Rows(tmpCount).Cells("Img").Value = Ressources.GetArray(Ressourcen16.eIcons.del_information, Drawing.Imaging.ImageFormat.Png)
                    GridViewLogs.Rows(tmpCount).Cells("Type").Value = "Info    :"
                Case LogType.eWarning
                    GridViewLogs.Rows(tmpCount).Cells("Img").Value = Ressources.GetArray(Ressourcen16.eIcons.del_alert, Drawing.Imaging.ImageFormat.Png)
                    GridViewLogs.Rows(tmpCount).Cells("Type").Value = "Warnung :"
                Case LogType.eError
                    GridViewLogs.Rows(tmpCount).Cells("Img").Value = Ressources.GetArray(Ressourcen16.eIcons.del_error, Drawing.Imaging.ImageFormat.Png)
                    GridViewLogs.Rows(tmpCount).Cells("Type").Value = "Error   :"
            End Select

            Dim DisplayedCount As Integer = GridViewLogs.DisplayedRowCount(False)
            If DisplayedCount < 1 Then DisplayedCount = 1

            ' This scrolls so the new row is the last one visible. Example: new row 20 with 10
            ' rows displayed makes row 11 the first displayed. DisplayedCount never exceeds the
            ' row count, so tmpRow stays at 0 or above; with no row displayed (form not yet
            ' shown) it counts as 1, so tmpRow stays a valid row.
            tmpRow = tmpCount - DisplayedCount + 1

            GridViewLogs.FirstDisplayedCell = GridViewLogs.Rows(tmpRow).Cells(0)

            GridViewLogs.Refresh()
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' A close attempt during the work never closes the window: it is blocked outright while Cancel
    ''' is disabled, otherwise it counts as a cancel request. Only after HasFinished is set does a
    ''' close go through.
    ''' </summary>
    Private Sub frmProgress_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If HasFinished = True Then
            Exit Sub
        End If

        If btn_Cancel.Enabled = False Then
            e.Cancel = True
            Exit Sub
        End If

        _CancelClicked = True
        RaiseEvent CancelClicked()
        e.Cancel = True

    End Sub

    Private Sub btn_SaveLogs_Click(sender As Object, e As EventArgs) Handles btn_SaveLogs.Click

        Dim tmpLogfile As String

        With New SaveFileDialog

            .Filter = "Log Datei (*.log)|*.log"
            .FilterIndex = 1
            .Title = "Log Datei speichern"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.log"

            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            Application.DoEvents()

            tmpLogfile = .FileName

            If tmpLogfile = "" Then Exit Sub

        End With

        ' Creates the target folder if needed, so a path typed into the dialog that points to a
        ' new folder still works.
        If Not IO.Directory.Exists(IO.Path.GetDirectoryName(tmpLogfile)) Then
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(tmpLogfile))
        End If

        ' An existing file is deleted first, because the loop below appends; if it still exists
        ' after the delete, saving stops with a message.
        If IO.File.Exists(tmpLogfile) Then
            IO.File.Delete(tmpLogfile)
            If IO.File.Exists(tmpLogfile) Then
                MessageBox.Show("Die Log Datei konnte nicht gespeichert werden, da bereits eine Datei mit diesem Namen vorhanden ist.", Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If


        Dim tmpLogLine As String
        ' Each row becomes one line such as "14:05:09 - Info    : text", and the file is opened
        ' and closed once per row. The first row creates the file and later rows append; GetBytes
        ' writes no byte-order mark.
        For i As Integer = 0 To GridViewLogs.Rows.Count - 1
            tmpLogLine = GridViewLogs.Rows(i).Cells("Uhrzeit").Value.ToString & " - "

            tmpLogLine &= GridViewLogs.Rows(i).Cells("Type").Value.ToString & " "
            tmpLogLine &= GridViewLogs.Rows(i).Cells("Log").Value.ToString & vbNewLine


            If IO.File.Exists(tmpLogfile) Then

                Dim fs1 As New IO.FileStream(tmpLogfile, IO.FileMode.Append)
                Dim bytes1 As Byte() = New System.Text.UTF8Encoding().GetBytes(tmpLogLine)
                fs1.Write(bytes1, 0, bytes1.Length)
                fs1.Close()
            Else

                Dim fs As New IO.FileStream(tmpLogfile, IO.FileMode.OpenOrCreate)
                Dim bytes As Byte() = New System.Text.UTF8Encoding().GetBytes(tmpLogLine)
                fs.Write(bytes, 0, bytes.Length)
                fs.Close()

            End If

        Next


        ' Success is judged only by whether the file exists, so an empty grid, which writes no
        ' file, reports failure.
        If IO.File.Exists(tmpLogfile) = False Then
            MessageBox.Show("Die Log Datei konnte nicht gespeichert werden.", Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show("Die Log Datei wurde gespeichert.", Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If


    End Sub

    ''' <summary>
    ''' Shows the form modelessly, owned by the window behind the given handle, and returns at once
    ''' so the caller can keep working and feeding progress.
    ''' </summary>
    Public Sub ShowAsChild(ByVal hWndOwner As Integer)

        Try

            ' FromHandle returns Nothing for a handle that is not a control in this process, so
            ' the form is then shown without an owner. Exceptions are swallowed.
            Dim tmpForm As Windows.Forms.IWin32Window = Windows.Forms.Control.FromHandle(New IntPtr(hWndOwner))
            Me.Show(tmpForm)
        Catch ex As Exception

        End Try
    End Sub

End Class
