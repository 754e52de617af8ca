' Implements a progress window with a main bar, an optional master bar above it and an optional
' log grid that can be saved as a text file. Layout comes from the IsWithMaster, IsWithLogs and
' marquee flags through RefreshDesign, which also sets the window height. Value changes go through
' DisplayProzent or DisplayProzentMaster; these redraw the bars, pump the message loop with
' DoEvents and raise Progress. Progress carries the master percent when the master bar is on, and
' the main percent otherwise. Closing is vetoed and turned into a cancel request until HasFinished
' is set, so callers poll IsCancelClicked or handle CancelClicked and end with HasFinished or
' CloseProgress.
Namespace Components.Forms
Public Class frmProgress

#Region "Variables"

    Private _CancelClicked As Boolean = False
    Private _HasFinished As Boolean = False
    Private _IsWithLogs As Boolean = False
    Private _IsWithMaster As Boolean = False
    Private _LastPercent As Double = 0.0
    ''' <summary>
    ''' Starts at the sentinel -1 so the first DisplayProzentMaster call always pumps messages and
    ''' any real percent counts as a rise.
    ''' </summary>
    Private _LastPercentMaster As Double = -1.0
    ''' <summary>
    ''' Counts DisplayProzent calls since the last message pump; compared with _MinDoEventsSteps to
    ''' limit how often DoEvents runs.
    ''' </summary>
    Private _CountStep As Integer = 0
    Private _CountStepMaster As Integer = -1
    ''' <summary>
    ''' With the default 1, DisplayProzent pumps messages at least every second call, because the
    ''' counter must exceed this value after being reset to 0.
    ''' </summary>
    Private _MinDoEventsSteps As Integer = 1
    Private _IsShowPercent As Boolean = True
    Private _IsDoEvents As Boolean = False
    Private _IsShowMarquee As Boolean = False
    Private _IsShowMarqueeMaster As Boolean = False

#End Region

#Region "Events"

    Public Event CancelClicked()
    ''' <summary>
    ''' Percent from 0 to 100; see DisplayProzent and DisplayProzentMaster for which bar it reports.
    ''' </summary>
    Public Event Progress(ByVal value As Single)

#End Region

#Region "Properties"

    Public Property IsShowMarqueeMaster() As Boolean
        Get
            Return _IsShowMarqueeMaster
        End Get
        Set(ByVal value As Boolean)
            ' Returns early on an unchanged value so repeated assignments do not restyle and
            ' resize the form.
            If _IsShowMarqueeMaster = value Then
                Exit Property
            End If
            _IsShowMarqueeMaster = value
            Call RefreshDesign()
        End Set
    End Property

    Public Property IsShowMarquee() As Boolean
        Get
            Return _IsShowMarquee
        End Get
        Set(ByVal value As Boolean)
            If _IsShowMarquee = value Then
                Exit Property
            End If
            _IsShowMarquee = value
            Call RefreshDesign()
        End Set
    End Property

    Public Property IsShowPercent() As Boolean
        Get
            Return _IsShowPercent
        End Get
        Set(ByVal value As Boolean)
            _IsShowPercent = value
            txtProzent.Visible = _IsShowPercent
        End Set
    End Property

    Public Property MinDoEventsSteps() As Integer
        Get
            Return _MinDoEventsSteps
        End Get
        Set(ByVal value As Integer)
            _MinDoEventsSteps = value
        End Set
    End Property

    ''' <summary>
    ''' True as soon as the log grid holds any row, whether or not logs are currently shown.
    ''' </summary>
    Public ReadOnly Property HasLogs() As Boolean
        Get
            If GridViewLogs.Rows.Count > 0 Then Return True
            Return False
        End Get
    End Property

    Public Property AllowCancel() As Boolean
        Get
            Return btn_Cancel.Enabled
        End Get
        Set(value As Boolean)
            btn_Cancel.Enabled = value
        End Set
    End Property

    Public Property IsCancelClicked() As Boolean
        Get
            Return _CancelClicked
        End Get
        Set(ByVal value As Boolean)
            _CancelClicked = value
        End Set
    End Property

    Public Property IsWithMaster() As Boolean
        Get
            Return _IsWithMaster
        End Get
        Set(ByVal value As Boolean)
            ' Unlike the marquee flags, this always calls RefreshDesign, even when the value is
            ' unchanged.
            _IsWithMaster = value
            Call RefreshDesign()
        End Set
    End Property

    Public Property IsWithLogs() As Boolean
        Get
            Return _IsWithLogs
        End Get
        Set(ByVal value As Boolean)
            _IsWithLogs = value
            Call RefreshDesign()
        End Set
    End Property

    Public Property HasFinished() As Boolean
        Get
            Return _HasFinished
        End Get
        Set(ByVal value As Boolean)
            _HasFinished = value
            ' With logs the window stays open so the user can read them: the button gets the
            ' caption that btn_Cancel_Click treats as close, and it is re-enabled. Without logs
            ' the form closes at once, and FormClosing lets it through because HasFinished is
            ' already true.
            If _HasFinished Then
                If _IsWithLogs Then
                    Me.btn_Cancel.Text = "Schließen"
                    Me.btn_Cancel.Enabled = True
                Else
                    Me.Close()
                End If
            Else
                btn_Cancel.Text = "Abbrechen"
            End If
        End Set
    End Property

    Public Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            ' A blank or whitespace-only title falls back to the default caption used by the first
            ' constructor.
            If value.Trim = "" Then value = "Fortschrittsanzeige"
            Me.Text = value.Trim
        End Set
    End Property

    Public Property MinValue() As Integer
        Get
            Return ProgressBar.Minimum
        End Get
        Set(ByVal value As Integer)
            Me.ProgressBar.Minimum = value
        End Set
    End Property

    Public Property MinValueMaster() As Integer
        Get
            Return ProgressBarMaster.Minimum
        End Get
        Set(ByVal value As Integer)
            Me.ProgressBarMaster.Minimum = value
        End Set
    End Property

    Public Property MaxValue() As Integer
        Get
            Return ProgressBar.Maximum
        End Get
        Set(ByVal value As Integer)
            Me.ProgressBar.Maximum = value
        End Set
    End Property

    Public Property MaxValueMaster() As Integer
        Get
            Return ProgressBarMaster.Maximum
        End Get
        Set(ByVal value As Integer)
            Me.ProgressBarMaster.Maximum = value
        End Set
    End Property

    Public Property InfoText() As String
        Get
            Return txtInfoText.Text
        End Get
        Set(ByVal value As String)
            ' Refresh repaints at once so the text shows while the caller keeps the UI thread
            ' busy.
            txtInfoText.Text = value.Trim
            txtInfoText.Refresh()
        End Set
    End Property

    Public Property FooterText() As String
        Get
            Return lblExtra.Text
        End Get
        Set(ByVal value As String)
            lblExtra.Text = value.Trim
            lblExtra.Refresh()
        End Set
    End Property

    Public Property StatusImage() As System.Drawing.Image
        Get
            Return picStatus.Image
        End Get
        Set(value As System.Drawing.Image)
            Me.picStatus.Image = value
            Me.picStatus.Refresh()
        End Set
    End Property

    Public Property IsShowStatusImage() As Boolean
        Get
            Return Me.picStatus.Visible
        End Get
        Set(value As Boolean)
            Me.picStatus.Visible = value
            Me.picStatus.Refresh()
        End Set
    End Property

    Public Property IsShowFooterText() As Boolean
        Get
            Return Me.lblExtra.Visible
        End Get
        Set(value As Boolean)
            lblExtra.Visible = value
            lblExtra.Refresh()
        End Set
    End Property

    Public Property Increment() As Integer
        Get
            Return ProgressBar.Step
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Step = value
        End Set
    End Property

    Public Property IncrementMaster() As Integer
        Get
            Return ProgressBarMaster.Step
        End Get
        Set(ByVal value As Integer)
            ProgressBarMaster.Step = value
        End Set
    End Property

    ''' <summary>
    ''' Out-of-range values are silently ignored rather than clamped, so the bar keeps its previous
    ''' position; PerformStep clamps instead.
    ''' </summary>
    Public Property Value() As Integer
        Get
            Return ProgressBar.Value
        End Get
        Set(ByVal Value As Integer)
            If Value < ProgressBar.Minimum Then Exit Property
            If Value > ProgressBar.Maximum Then Exit Property
            ProgressBar.Value = Value
            Call DisplayProzent()
        End Set
    End Property

    Public ReadOnly Property Percent() As Single
        Get
            Dim int As Single
            ' Example: Minimum 10, Maximum 60, Value 35 gives 100 * 25 / 50 = 50. The result is
            ' capped at 100 but not floored.
            int = CSng((100 * (ProgressBar.Value - ProgressBar.Minimum)) / (ProgressBar.Maximum - ProgressBar.Minimum))
            If int > 100 Then int = 100
            Return int
        End Get
    End Property

    Public ReadOnly Property PercentMaster() As Single
        Get
            Dim int As Single
            int = CSng((100 * (ProgressBarMaster.Value - ProgressBarMaster.Minimum)) / (ProgressBarMaster.Maximum - ProgressBarMaster.Minimum))
            If int > 100 Then int = 100
            Return int
        End Get
    End Property

    Public Property ValueMaster() As Integer
        Get
            Return ProgressBarMaster.Value
        End Get
        Set(ByVal Value As Integer)
            ' Same silent range check as Value, but it updates the master bar and never depends on
            ' form visibility.
            If Value < ProgressBarMaster.Minimum Then Exit Property
            If Value > ProgressBarMaster.Maximum Then Exit Property
            ProgressBarMaster.Value = Value
            Call DisplayProzentMaster()
        End Set
    End Property

#End Region

#Region "Enum"

    Public Enum LogType
        eInfo = 1
        eError = 2
        eWarning = 3
    End Enum

#End Region

#Region "New"

    ''' <summary>
    ''' Overloads that take IsWithLogs clear the grid and call RefreshDesign, so the layout matches
    ''' the flags before the form is shown.
    ''' </summary>
    Public Sub New(ByVal IsWithLogs As Boolean)

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.txtInfoText.Text = ""
        Me.txtProzent.Text = ""
        Me.btn_Cancel.Enabled = True
        Me.Text = "Fortschrittsanzeige"
        _IsWithLogs = IsWithLogs
        Me.GridViewLogs.Rows.Clear()
        Call RefreshDesign()

    End Sub

    Public Sub New(ByVal IsWithLogs As Boolean, ByVal Title As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Text = Title.Trim
        Me.txtInfoText.Text = ""
        Me.txtProzent.Text = ""
        Me.btn_Cancel.Enabled = True
        _IsWithLogs = IsWithLogs
        Me.GridViewLogs.Rows.Clear()
        Call RefreshDesign()

    End Sub

    Public Sub New(ByVal IsWithLogs As Boolean, ByVal Title As String, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal Increment As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Text = Title.Trim
        Me.txtInfoText.Text = ""
        Me.txtProzent.Text = ""
        Me.btn_Cancel.Enabled = True
        ' Minimum is set before Maximum; a ProgressBar raises its Maximum when Minimum is set
        ' above it.
        Me.MinValue = MinValue
        Me.MaxValue = MaxValue
        Me.Increment = Increment
        _IsWithLogs = IsWithLogs
        Me.GridViewLogs.Rows.Clear()
        Call RefreshDesign()

    End Sub

    ''' <summary>
    ''' Designer-only path: no RefreshDesign call, so the layout stays as designed until a layout
    ''' property is set.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

    End Sub

#End Region

#Region "Privates"

    Private Sub RefreshDesign()
        ' Base height 140, plus 29 for the master panel and 260 for the log panel. For example,
        ' both on gives 429.
        Dim int As Integer = 140

        If IsWithMaster Then
            Me.PanelMaster.Visible = True
            int += 29
        Else
            Me.PanelMaster.Visible = False
        End If

        If IsWithLogs Then
            int += 260
            Me.PanelLogs.Visible = True
        Else
            Me.PanelLogs.Visible = False
        End If

        Me.Height = int

        ' The save button follows the log flag, so logs can only be saved while the log panel is
        ' visible.
        btn_SaveLogs.Visible = _IsWithLogs
        PanelLogs.Visible = _IsWithLogs

        ' Marquee animates on its own, so Value and percent text carry no meaning while it is on.
        If _IsShowMarquee Then
            With ProgressBar
                .Style = ProgressBarStyle.Marquee
                .MarqueeAnimationSpeed = 25
            End With
        Else
            With ProgressBar
                .Style = ProgressBarStyle.Continuous
            End With
        End If

        If _IsShowMarqueeMaster Then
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

    Public Sub PerformStep()
        ' Adds Step and clamps into Minimum..Maximum. For example, Value 95, Step 10, Maximum 100
        ' gives 100, and a negative Step stops at Minimum.
        Dim CurValue As Integer = ProgressBar.Value + ProgressBar.Step
        If CurValue >= ProgressBar.Maximum Then CurValue = ProgressBar.Maximum
        If CurValue <= ProgressBar.Minimum Then CurValue = ProgressBar.Minimum
        ProgressBar.Value = CurValue
        Call DisplayProzent()
    End Sub

    Public Sub PerformStepMaster()
        Dim CurValue As Integer = ProgressBarMaster.Value + ProgressBarMaster.Step
        If CurValue >= ProgressBarMaster.Maximum Then CurValue = ProgressBarMaster.Maximum
        If CurValue <= ProgressBarMaster.Minimum Then CurValue = ProgressBarMaster.Minimum
        ProgressBarMaster.Value = CurValue
        Call DisplayProzentMaster()
    End Sub

    Public Sub CloseProgress()
        ' HasFinished is set first so FormClosing does not veto the Close below. With logs the
        ' setter leaves the window open, but Close still runs here.
        Me.HasFinished = True
        Me.Visible = False
        Me.Hide()
        Me.Close()
        ' Processes the pending hide and close messages before control returns to the caller.
        Application.DoEvents()
    End Sub

    Private Sub DisplayProzentMaster()
        Dim int As Integer = 0

        ' Master bar updates run even when the form is hidden, unlike DisplayProzent.
        ProgressBarMaster.Refresh()
        ProgressBarMaster.Invalidate()

        If _LastPercentMaster = -1 Then
            Application.DoEvents()
        End If

        _CountStepMaster += 1
        ' When Minimum equals Maximum the percent stays 0 instead of dividing by zero.
        If ProgressBarMaster.Maximum <> ProgressBarMaster.Minimum Then
            int = CInt(100 * (ProgressBarMaster.Value - ProgressBarMaster.Minimum) / (ProgressBarMaster.Maximum - ProgressBarMaster.Minimum))
        End If

        If int < 0 Then int = 0
        If int > 100 Then int = 100

        ' Messages are pumped when the percent rises or after more than 100 calls without reset,
        ' so the UI stays responsive during long runs of unchanged percentages.
        If int > _LastPercentMaster Or _CountStepMaster > 100 Then Application.DoEvents()

        _LastPercentMaster = int
        If _CountStepMaster > 100 Then _CountStepMaster = 0

        ' Only the master bar reports Progress when it is enabled; DisplayProzent stays silent in
        ' that mode.
        If _IsWithMaster Then RaiseEvent Progress(CSng(_LastPercentMaster))
    End Sub

    Private Sub DisplayProzent()
        Dim aktProzent As Double = 0.0
        Dim OldProzentText As String = Me.txtProzent.Text & ""
        Dim NewProzentText As String = ""

        ' Hidden forms skip all updates, including the Progress event, so values set before Show
        ' are not reported.
        If Me.Visible = False Then Exit Sub

        If _LastPercent = -1 Then
            Application.DoEvents()
        End If

        If _CountStep < 0 Then _CountStep = 0
        _CountStep += 1

        ' A zero range hides the percent text because no meaningful fraction exists.
        If ProgressBar.Minimum = ProgressBar.Maximum Then
            Me.txtProzent.Visible = False
        Else
            Me.txtProzent.Visible = True
        End If

        ' Value 0 shortcuts to "0 %" regardless of Minimum, and aktProzent stays 0.
        If ProgressBar.Value = 0 Then
            NewProzentText = "0 %"
        Else
            ' Raw percent of the range, passed through CDbl_DE before it is clamped to 0..100.
            aktProzent = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(CDbl((100 * (ProgressBar.Value - ProgressBar.Minimum)) / (ProgressBar.Maximum - ProgressBar.Minimum)))
            If aktProzent < 0 Then aktProzent = 0
            If aktProzent > 100 Then aktProzent = 100
            If _IsShowPercent Then
                ' Decimal places grow with the range so small steps still change the text. Range
                ' 500 and offset 123 give 24.6, shown as "25 %"; range 5000 and offset 1234 give
                ' "24.7 %"; range 20000 and offset 1234 give "6.17 %".
                Select Case (ProgressBar.Maximum - ProgressBar.Minimum)
                    Case Is < 1000
                        aktProzent = Math.Round(aktProzent, 0)
                        NewProzentText = aktProzent.ToString("0", System.Globalization.CultureInfo.InvariantCulture) & " %"
                    Case Is < 10000
                        aktProzent = Math.Round(aktProzent, 1)
                        NewProzentText = aktProzent.ToString("0.0", System.Globalization.CultureInfo.InvariantCulture) & " %"
                    Case Else
                        aktProzent = Math.Round(aktProzent, 2)
                        NewProzentText = aktProzent.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture) & " %"
                End Select
            Else
                ' Without percent display the value is still rounded, so the rise test below
                ' ignores fractional changes.
                aktProzent = Math.Round(aktProzent, 0)
            End If
        End If

        ' Only a changed text is written and repainted, which avoids a redraw on every step.
        If NewProzentText.Trim <> OldProzentText.Trim And _IsShowPercent Then
            OldProzentText = NewProzentText
            txtProzent.Text = NewProzentText
            txtProzent.Refresh()
        End If

        ' _LastPercent and the counter change only here, so Progress below reports the percent
        ' from the last message pump, not necessarily the current one.
        If _CountStep > 100 Or _CountStep > _MinDoEventsSteps Or aktProzent > _LastPercent Then
            _LastPercent = aktProzent
            _CountStep = 0
            Application.DoEvents()
        End If

        ProgressBar.Refresh()
        ProgressBar.Invalidate()

        If _IsWithMaster = False Then
            RaiseEvent Progress(CSng(_LastPercent))
        End If
    End Sub

    Private Sub btn_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancel.Click
        ' The caption is the only state that tells apart close after completion, set by
        ' HasFinished, and a cancel request.
        If btn_Cancel.Text = "Schließen" Then
            Me.Close()
        Else
            ' The form does not stop any work itself; the caller must read IsCancelClicked or
            ' handle CancelClicked.
            _CancelClicked = True
            RaiseEvent CancelClicked()
        End If
    End Sub

    Public Sub AddLogText(ByVal LogText As String, ByVal Type As LogType)
        Dim intRowIndex As Integer
        Dim rNumberOfChangedRows As Integer
        Dim objRessourcen = New NORNERIO.Standard.RessourcenFiles.clsRessourcen()

        ' Log calls are ignored entirely when the form was built without logs.
        If _IsWithLogs Then
            '#Datensatz hinzufügen
            intRowIndex = GridViewLogs.Rows.Add()
            ' The cells are addressed by column name, so the designer grid must define Uhrzeit,
            ' Log, Img and Type.
            GridViewLogs.Rows(intRowIndex).Cells("Uhrzeit").Value = Format(Now(), "HH:mm:ss")
            GridViewLogs.Rows(intRowIndex).Cells("Log").Value = LogText

            ' Type labels are padded to equal width so the saved log lines align. A LogType value
            ' outside the three cases leaves Img and Type unset.
            Select Case Type
                Case Is = LogType.eInfo
                    GridViewLogs.Rows(intRowIndex).Cells("Img").Value = objRessourcen.GetArray(NORNERIO.Standard.RessourcenFiles.eIcons.information, System.Drawing.Imaging.ImageFormat.Png)
                    GridViewLogs.Rows(intRowIndex).Cells("Type").Value = "Info    :"
                Case Is = LogType.eWarning
                    GridViewLogs.Rows(intRowIndex).Cells("Img").Value = objRessourcen.GetArray(NORNERIO.Standard.RessourcenFiles.eIcons16.Warning, System.Drawing.Imaging.ImageFormat.Png)
                    GridViewLogs.Rows(intRowIndex).Cells("Type").Value = "Warnung :"
                Case Is = LogType.eError
                    GridViewLogs.Rows(intRowIndex).Cells("Img").Value = objRessourcen.GetArray(NORNERIO.Standard.RessourcenFiles.eIcons16.Shield_Error, System.Drawing.Imaging.ImageFormat.Png)
                    GridViewLogs.Rows(intRowIndex).Cells("Type").Value = "Error   :"
            End Select

            rNumberOfChangedRows = GridViewLogs.DisplayedRowCount(False)
            If rNumberOfChangedRows < 1 Then rNumberOfChangedRows = 1
            ' This scrolls so that the new row is the last fully visible one. For example, a new
            ' row at index 20 with 10 rows displayed puts row 11 at the top. The displayed count
            ' never exceeds index + 1, so the result is never negative; no displayed row (form
            ' not yet shown) counts as 1, so the result is never past the new row.
            intRowIndex = intRowIndex - rNumberOfChangedRows + 1
            GridViewLogs.FirstDisplayedCell = GridViewLogs.Rows(intRowIndex).Cells(0)
            GridViewLogs.Refresh()
            ' Pumps messages so the new row paints while the caller's work continues on the UI
            ' thread.
            Application.DoEvents()
        End If
    End Sub

    Private Sub frmProgress_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' After HasFinished every close passes; before it, each close is turned into a cancel
        ' request and vetoed, whatever the button state.
        If HasFinished Then Exit Sub
        If Me.btn_Cancel.Enabled = False Then
            e.Cancel = True
        End If
        _CancelClicked = True
        RaiseEvent CancelClicked()
        e.Cancel = True
    End Sub

    Private Sub btn_SaveLogs_Click(sender As System.Object, e As System.EventArgs) Handles btn_SaveLogs.Click
        Dim objDialog As New System.Windows.Forms.SaveFileDialog()
        Dim tFileName As String
        Dim tLine As String

        With objDialog
            .Filter = "Log Datei (*.log)|*.log"
            .FilterIndex = 1
            .Title = "Log Datei speichern"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.log"

            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Application.DoEvents()
                tFileName = .FileName
                ' An empty name after OK ends the save without writing anything.
                If tFileName = "" Then Exit Sub
            Else
                Exit Sub
            End If

        End With

        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(tFileName)) = False Then
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(tFileName))
        End If

        ' An existing file is deleted first because rows are appended below. If it survives the
        ' delete, the save stops with a message.
        If System.IO.File.Exists(tFileName) Then
            System.IO.File.Delete(tFileName)
            If System.IO.File.Exists(tFileName) Then
                MessageBox.Show("Die Log Datei konnte nicht gespeichert werden, da bereits eine Datei mit diesem Namen vorhanden ist.", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If

        ' Each row becomes "HH:mm:ss - Type label Text" plus a newline, encoded as UTF-8, and is
        ' written by reopening the file. The first row creates the file and later rows append.
        For intI As Integer = 0 To Me.GridViewLogs.Rows.Count - 1
            tLine = Me.GridViewLogs.Rows(intI).Cells("Uhrzeit").Value.ToString & " - "
            tLine &= Me.GridViewLogs.Rows(intI).Cells("Type").Value.ToString & " "
            tLine &= Me.GridViewLogs.Rows(intI).Cells("Log").Value.ToString & vbNewLine

            If System.IO.File.Exists(tFileName) Then
                Dim file2 As New System.IO.FileStream(tFileName, IO.FileMode.Append)
                Dim text2 As Byte() = (New System.Text.UTF8Encoding()).GetBytes(tLine)
                file2.Write(text2, 0, text2.Length)
                file2.Close()
            Else
                Dim file2 As New System.IO.FileStream(tFileName, IO.FileMode.OpenOrCreate)
                Dim text2 As Byte() = (New System.Text.UTF8Encoding()).GetBytes(tLine)
                file2.Write(text2, 0, text2.Length)
                file2.Close()
            End If

        Next


        ' Success is judged only by the file existing. With zero log rows nothing is written, so
        ' the failure message is shown.
        If System.IO.File.Exists(tFileName) = False Then
            MessageBox.Show("Die Log Datei konnte nicht gespeichert werden.", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show("Die Log Datei wurde gespeichert.", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

#End Region

#Region "Public"

    ''' <summary>
    ''' Demo => frmProgress.ShowAsChild(Me.Handle.ToInt32)
    ''' </summary>
    ''' <param name="hWndOwner">Handle of the window that owns the form</param>
    Public Sub ShowAsChild(ByVal hWndOwner As Integer)
        ' Control.FromHandle finds only windows owned by WinForms controls in this process; for
        ' any other handle the form is shown without an owner.
        Dim owner As IWin32Window = Control.FromHandle(New IntPtr(hWndOwner))
        If owner Is Nothing Then
            Show()
        Else
            Show(owner)
        End If
    End Sub

#End Region

End Class
End Namespace
