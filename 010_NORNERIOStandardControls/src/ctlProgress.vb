' A progress display with a main bar, an optional master bar, a percentage text, an info text, a
' footer and an optional log grid, and it reports when the user cancels. Callers set the range
' through MinValue, MaxValue and Increment or the five-argument constructor, then advance it with
' PerformStep or Value. Both paths end in DisplayProzent, which formats the percentage, decides
' when to pump the message loop and raises Progress. The master bar follows the same path through
' PerformStepMaster or ValueMaster and DisplayProzentMaster. RefreshDesign reads the shared
' IsWithMaster, IsWithLogs and marquee flags to set height, panel visibility and bar styles.
Imports System.IO
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.RessourcenFiles

Public Class ctlProgress

#Region "Events"
    Public Event CancelClicked()
    Public Event CloseClicked()
    Public Event Progress(ByVal value As Single)
    Enum LogType
        eInfo = 1
        eError = 2
        eWarning = 3
    End Enum
#End Region

#Region "Felder"
    Private _CancelClicked As Boolean = False
    Private _HasFinished As Boolean = False
    Private _IsWithLogs As Boolean = False
    Private _IsWithMaster As Boolean = False
    ''' <summary>
    ''' Rounded main percentage recorded at the last message-loop pump. DisplayProzent pumps again
    ''' once the current percentage rises above it.
    ''' </summary>
    Private _LastPercent As Double = 0
    ''' <summary>
    ''' The -1 start value makes DisplayProzentMaster call DoEvents on its first call, before any
    ''' percentage has been recorded.
    ''' </summary>
    Private _LastPercentMaster As Double = -1
    ''' <summary>
    ''' Counts DisplayProzent calls since the last pump and is reset to 0 whenever it pumps.
    ''' </summary>
    Private _CountStep As Integer = 0
    Private _CountStepMaster As Integer = -1
    ''' <summary>
    ''' The main bar pumps once _CountStep exceeds this value. With the default 1, a pump happens at
    ''' least every second call even when the percentage does not change.
    ''' </summary>
    Private _MinDoEventsSteps As Integer = 1
    Private _IsShowPercent As Boolean = True
    Private _IsDoEvents As Boolean = False
    Private _IsShowMarquee As Boolean = False
    Private _IsShowMarqueeMaster As Boolean = False
#End Region

#Region "Eigenschaften"
    Public Property IsShowMarqueeMaster() As Boolean
        Get
            Return _IsShowMarqueeMaster
        End Get
        Set(ByVal value As Boolean)
            ' An unchanged value returns early so RefreshDesign does not relayout for nothing.
            If _IsShowMarqueeMaster = value Then Exit Property
            _IsShowMarqueeMaster = value
            RefreshDesign()
        End Set
    End Property

    Public Property IsShowMarquee() As Boolean
        Get
            Return _IsShowMarquee
        End Get
        Set(ByVal value As Boolean)
            If _IsShowMarquee = value Then Exit Property
            _IsShowMarquee = value
            RefreshDesign()
        End Set
    End Property

    Public Property IsShowPercent() As Boolean
        Get
            Return _IsShowPercent
        End Get
        Set(ByVal value As Boolean)
            ' DisplayProzent later sets txtProzent.Visible again from whether the bar range is
            ' empty. The flag itself still stops the text from being rewritten there.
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
    ''' Counts grid rows whether or not IsWithLogs is currently set.
    ''' </summary>
    Public ReadOnly Property HasLogs() As Boolean
        Get
            If GridViewLogs.Rows.Count > 0 Then Return True
            Return False
        End Get
    End Property

    Public Property AllowCancel() As Boolean
        Get
            Return cmdCancel.Enabled
        End Get
        Set(ByVal value As Boolean)
            cmdCancel.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' cmdCancel_Click sets this flag. Callers poll it from their work loop and may clear it again.
    ''' </summary>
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
            ' Unlike the marquee setters, this setter always relayouts, even when the value is
            ' unchanged.
            _IsWithMaster = value
            RefreshDesign()
        End Set
    End Property

    Public Property IsWithLogs() As Boolean
        Get
            Return _IsWithLogs
        End Get
        Set(ByVal value As Boolean)
            _IsWithLogs = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' With logs shown, finishing turns the cancel button into an enabled "Schließen" button so the
    ''' log can still be read and saved. Without logs the button is left as it is. Setting false
    ''' restores the caption but does not touch Enabled.
    ''' </summary>
    Public Property HasFinished() As Boolean
        Get
            Return _HasFinished
        End Get
        Set(ByVal Value As Boolean)
            _HasFinished = Value
            If _HasFinished = True Then
                If _IsWithLogs Then
                    cmdCancel.Text = "Schließen"
                    cmdCancel.Enabled = True
                End If
            Else
                cmdCancel.Text = "Abbrechen"
            End If
        End Set
    End Property

    Public Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            ' A blank title falls back to the default caption. The value is trimmed before it
            ' becomes the window text.
            If Value.Trim = "" Then Value = "Fortschrittsanzeige"
            Me.Text = Value.Trim
        End Set
    End Property

    Public Property MinValue() As Integer
        Get
            Return ProgressBar.Minimum
        End Get
        Set(ByVal Value As Integer)
            ProgressBar.Minimum = Value
        End Set
    End Property

    Public Property MinValueMaster() As Integer
        Get
            Return ProgressBarMaster.Minimum
        End Get
        Set(ByVal Value As Integer)
            ProgressBarMaster.Minimum = Value
        End Set
    End Property

    Public Property MaxValue() As Integer
        Get
            Return ProgressBar.Maximum
        End Get
        Set(ByVal Value As Integer)
            ProgressBar.Maximum = Value
        End Set
    End Property

    Public Property MaxValueMaster() As Integer
        Get
            Return ProgressBarMaster.Maximum
        End Get
        Set(ByVal Value As Integer)
            ProgressBarMaster.Maximum = Value
        End Set
    End Property

    Public Property InfoText() As String
        Get
            Return txtInfoText.Text
        End Get
        Set(ByVal Value As String)
            ' Refresh paints the new text at once, because the caller's work loop may not return
            ' to the message loop for a while.
            txtInfoText.Text = Value.Trim
            txtInfoText.Refresh()
        End Set
    End Property

    Public Property FooterText() As String
        Get
            Return lblExtra.Text
        End Get
        Set(ByVal Value As String)
            lblExtra.Text = Value.Trim
            lblExtra.Refresh()
        End Set
    End Property

    Public Property StatusImage() As Image
        Get
            Return picStatus.Image
        End Get
        Set(ByVal Value As Image)
            picStatus.Image = Value
            picStatus.Refresh()
        End Set
    End Property

    Public Property IsShowStatusImage() As Boolean
        Get
            Return picStatus.Visible
        End Get
        Set(ByVal Value As Boolean)
            picStatus.Visible = Value
            picStatus.Refresh()
        End Set
    End Property

    Public Property IsShowFooterText() As Boolean
        Get
            Return lblExtra.Visible
        End Get
        Set(ByVal Value As Boolean)
            lblExtra.Visible = Value
            lblExtra.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Step width added by PerformStep. It is not used when Value is set directly.
    ''' </summary>
    Public Property Increment() As Integer
        Get
            Return ProgressBar.Step
        End Get
        Set(ByVal Value As Integer)
            ProgressBar.Step = Value
        End Set
    End Property

    Public Property IncrementMaster() As Integer
        Get
            Return ProgressBarMaster.Step
        End Get
        Set(ByVal Value As Integer)
            ProgressBarMaster.Step = Value
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return ProgressBar.Value
        End Get
        Set(ByVal Value As Integer)
            ' Values outside Minimum..Maximum are dropped silently: no exception is thrown and the
            ' display is not updated.
            If Value < ProgressBar.Minimum Then Exit Property
            If Value > ProgressBar.Maximum Then Exit Property
            ProgressBar.Value = Value
            DisplayProzent()
        End Set
    End Property

    Public ReadOnly Property Percent() As Single
        Get
            ' Example: Min 0, Max 200, Value 50 gives 100*50/200 = 25. The result is capped at 100
            ' but not floored at 0.
            Dim Prozent As Single = CType(100 * (ProgressBar.Value - ProgressBar.Minimum) / (ProgressBar.Maximum - ProgressBar.Minimum), Single)
            If Prozent > 100 Then Prozent = 100
            Return Prozent
        End Get
    End Property

    Public ReadOnly Property PercentMaster() As Single
        Get
            Dim Prozent As Single = CType(100 * (ProgressBarMaster.Value - ProgressBarMaster.Minimum) / (ProgressBarMaster.Maximum - ProgressBarMaster.Minimum), Single)
            If Prozent > 100 Then Prozent = 100
            Return Prozent
        End Get
    End Property

    Public Property ValueMaster() As Integer
        Get
            Return ProgressBarMaster.Value
        End Get
        Set(ByVal Value As Integer)
            ' Same silent range check as Value, applied to the master bar.
            If Value < ProgressBarMaster.Minimum Then Exit Property
            If Value > ProgressBarMaster.Maximum Then Exit Property
            ProgressBarMaster.Value = Value
            DisplayProzentMaster()
        End Set
    End Property
#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' Assigns the field instead of the property so that RefreshDesign runs only once, at the end.
    ''' </summary>
    Public Sub New(ByVal IsWithLogs As Boolean)
        MyBase.new()
        InitializeComponent()
        Me.txtInfoText.Text = ""
        txtProzent.Text = ""
        cmdCancel.Enabled = True
        cmdSaveLogs.Visible = False
        Me._IsWithLogs = IsWithLogs
        Me.GridViewLogs.Rows.Clear()
        RefreshDesign()
    End Sub

    Public Sub New(ByVal IsWithLogs As Boolean, ByVal Title As String, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal Increment As Integer)
        MyBase.new()
        InitializeComponent()
        ' Trims directly without the Title property, so a blank title stays blank here.
        Me.Text = Title.Trim
        Me.txtInfoText.Text = ""
        txtProzent.Text = ""
        cmdCancel.Enabled = True
        cmdSaveLogs.Visible = False
        ' Minimum is assigned before Maximum and Step from the given arguments, then the layout is
        ' applied.
        Me.MinValue = MinValue
        Me.MaxValue = MaxValue
        Me.Increment = Increment
        Me._IsWithLogs = IsWithLogs
        Me.GridViewLogs.Rows.Clear()
        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Only builds the designer layout. The fields keep their defaults and RefreshDesign does not
    ''' run until a flag setter calls it.
    ''' </summary>
    Public Sub New()
        MyBase.new()
        InitializeComponent()
    End Sub
#End Region

    Private Sub RefreshDesign()
        ' Base height 140, plus 29 for the master panel and 260 for the log panel. With both shown
        ' the height is 429.
        Dim Height As Integer = 140
        If IsWithMaster Then
            Me.PanelMaster.Visible = True
            Height += 29
        Else
            Me.PanelMaster.Visible = False
        End If
        If IsWithLogs Then
            Height += 260
            Me.PanelLogs.Visible = True
        Else
            Me.PanelLogs.Visible = False
        End If
        Me.Height = Height
        ' Save button and log panel visibility both follow _IsWithLogs. The panel's visibility is
        ' set again here from the same flag.
        Me.cmdSaveLogs.Visible = _IsWithLogs
        Me.PanelLogs.Visible = _IsWithLogs
        ' Marquee mode animates at speed 25 and ignores the bar's Value. Continuous mode shows
        ' Value.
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
        ' Clamps the new value into range. For example Value 95, Step 10, Max 100 gives 100, and a
        ' negative step stops at Minimum. Unlike the Value setter, the display is always
        ' refreshed.
        Dim NeuerValue As Integer = ProgressBar.Value + ProgressBar.Step
        If NeuerValue >= ProgressBar.Maximum Then NeuerValue = ProgressBar.Maximum
        If NeuerValue <= ProgressBar.Minimum Then NeuerValue = ProgressBar.Minimum
        ProgressBar.Value = NeuerValue
        DisplayProzent()
    End Sub

    Public Sub PerformStepMaster()
        Dim NeuerValue As Integer = ProgressBarMaster.Value + ProgressBarMaster.Step
        If NeuerValue >= ProgressBarMaster.Maximum Then NeuerValue = ProgressBarMaster.Maximum
        If NeuerValue <= ProgressBarMaster.Minimum Then NeuerValue = ProgressBarMaster.Minimum
        ProgressBarMaster.Value = NeuerValue
        DisplayProzentMaster()
    End Sub

    ''' <summary>
    ''' Does not hide or close anything. It marks the work finished and pumps messages once so the
    ''' caption change paints.
    ''' </summary>
    Public Sub CloseProgress()

        HasFinished = True

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Repaints the master bar, then pumps messages when the integer percentage has risen or after
    ''' more than 100 calls. For example, Max 10 with Step 1 pumps on every step. Progress is raised
    ''' here only when IsWithMaster is set.
    ''' </summary>
    Private Sub DisplayProzentMaster()

        Dim ProzForm As Integer = 0

        ProgressBarMaster.Refresh()
        ProgressBarMaster.Invalidate()
        If _LastPercentMaster = -1 Then Application.DoEvents()
        _CountStepMaster += 1

        ' An empty range leaves the percentage at 0, which avoids dividing by zero.
        If ProgressBarMaster.Maximum <> ProgressBarMaster.Minimum Then
            ProzForm = CInt(100 * (ProgressBarMaster.Value - ProgressBarMaster.Minimum) / (ProgressBarMaster.Maximum - ProgressBarMaster.Minimum))
        End If
        If ProzForm < 0 Then ProzForm = 0
        If ProzForm > 100 Then ProzForm = 100
        If ProzForm > _LastPercentMaster Or _CountStepMaster > 100 Then Application.DoEvents()

        _LastPercentMaster = ProzForm
        If _CountStepMaster > 100 Then _CountStepMaster = 0

        If _IsWithMaster Then
            RaiseEvent Progress(CSng(_LastPercentMaster))
        End If

    End Sub

    ''' <summary>
    ''' Returns without updating anything or raising Progress while the control is hidden. The
    ''' number of decimals shown depends on the bar range.
    ''' </summary>
    Private Sub DisplayProzent()

        Dim ProzForm As Double = 0
        ' Concatenating with "" turns a Nothing text into an empty string before the later Trim.
        Dim Text As String = txtProzent.Text & ""
        Dim Prozent As String = ""

        If Me.Visible = False Then Exit Sub

        If _LastPercent = -1 Then Application.DoEvents()

        If _CountStep < 0 Then _CountStep = 0

        _CountStep += 1

        If ProgressBar.Minimum = ProgressBar.Maximum Then
            txtProzent.Visible = False
        Else
            txtProzent.Visible = True
        End If

        ' A value of 0 shows "0 %" directly and leaves ProzForm at 0.
        If ProgressBar.Value = 0 Then
            Prozent = "0 %"
        Else
            ' Example: Min 0, Max 5000, Value 1234 gives 24.68. The range is below 10000, so one
            ' decimal is used and the text is "24.7 %". The invariant culture always uses a dot as
            ' the decimal separator.
            ProzForm = CDbl_DE(100 * (ProgressBar.Value - ProgressBar.Minimum) / (ProgressBar.Maximum - ProgressBar.Minimum))
            If ProzForm < 0 Then ProzForm = 0
            If ProzForm > 100 Then ProzForm = 100
            If _IsShowPercent Then
                Select Case ProgressBar.Maximum - ProgressBar.Minimum
                    Case Is < 1000
                        ProzForm = Math.Round(ProzForm, 0)
                        Prozent = ProzForm.ToString("0", System.Globalization.CultureInfo.InvariantCulture) & " %"
                    Case Is < 10000
                        ProzForm = Math.Round(ProzForm, 1)
                        Prozent = ProzForm.ToString("0.0", System.Globalization.CultureInfo.InvariantCulture) & " %"
                    Case Else
                        ProzForm = Math.Round(ProzForm, 2)
                        Prozent = ProzForm.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture) & " %"
                End Select
            Else
                ProzForm = Math.Round(ProzForm, 0)
            End If
        End If

        ' The label is rewritten only when the text differs, which avoids needless repaints on
        ' calls that do not change the visible percentage.
        If Prozent.Trim <> Text.Trim And _IsShowPercent Then
            Text = Prozent
            txtProzent.Text = Prozent
            txtProzent.Refresh()
        End If

        ' Pumps when more than MinDoEventsSteps calls have passed, or when the rounded percentage
        ' rose. That percentage is then recorded and the counter is reset.
        If _CountStep > 100 Or _CountStep > _MinDoEventsSteps Or ProzForm > _LastPercent Then
            _LastPercent = ProzForm
            _CountStep = 0
            Application.DoEvents()
        End If

        ProgressBar.Refresh()
        ProgressBar.Invalidate()
        ' Progress reports _LastPercent, the value recorded at the last pump, which can lag behind
        ' the current one. With a master bar, only the master percentage is reported.
        If Not _IsWithMaster Then
            RaiseEvent Progress(CSng(_LastPercent))
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' When the button shows "Schließen", a click neither sets the cancel flag nor raises
        ' CancelClicked.
        If cmdCancel.Text = "Schließen" Then
        Else
            _CancelClicked = True
            RaiseEvent CancelClicked()
        End If
    End Sub

    ''' <summary>
    ''' Ignored unless logs are enabled. Each entry fills the Uhrzeit, Log, Img and Type columns,
    ''' with the icon stored as a PNG byte array from clsRessourcen. A LogType value outside the
    ''' three members leaves Img and Type unset.
    ''' </summary>
    Public Sub AddLogText(ByVal LogText As String, ByVal Type As LogType)

        Dim newRow As Integer
        Dim displayed As Integer
        Dim Ress As New clsRessourcen

        If _IsWithLogs = True Then
            newRow = GridViewLogs.Rows.Add
            GridViewLogs.Rows(newRow).Cells.Item("Uhrzeit").Value = Format(Now, "HH:mm:ss")
            GridViewLogs.Rows(newRow).Cells.Item("Log").Value = LogText
            Select Case Type
                Case LogType.eInfo
                    GridViewLogs.Rows(newRow).Cells.Item("Img").Value = Ress.GetArray(eIcons16.Information_2, Imaging.ImageFormat.Png)
                    GridViewLogs.Rows(newRow).Cells.Item("Type").Value = "Info    :"
                Case LogType.eWarning
                    GridViewLogs.Rows(newRow).Cells.Item("Img").Value = Ress.GetArray(eIcons16.Warning, Imaging.ImageFormat.Png)
                    GridViewLogs.Rows(newRow).Cells.Item("Type").Value = "Warnung :"
                Case LogType.eError
                    GridViewLogs.Rows(newRow).Cells.Item("Img").Value = Ress.GetArray(eIcons16.Sign_Error, Imaging.ImageFormat.Png)
                    GridViewLogs.Rows(newRow).Cells.Item("Type").Value = "Error   :"
            End Select
            ' Scrolls so that the new row is the last visible one. For example, row 25 with 10
            ' rows displayed sets the first displayed row to 16. The count is clamped to 1 and the
            ' start index to 0.
            displayed = GridViewLogs.DisplayedRowCount(False)
            If displayed < 1 Then displayed = 1
            newRow = newRow - displayed + 1
            If newRow < 0 Then newRow = 0
            Me.GridViewLogs.FirstDisplayedCell = GridViewLogs.Rows(newRow).Cells(0)
            GridViewLogs.Refresh()
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Writes every grid row as "Uhrzeit - Type Log" followed by a line break, UTF-8 encoded. Any
    ''' existing file is deleted first, and each row is appended by reopening the file. An empty
    ''' grid creates no file, so the failure message is shown.
    ''' </summary>
    Private Sub cmdSaveLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveLogs.Click

        Dim OpenFileDialog As New System.Windows.Forms.SaveFileDialog
        Dim Title As String
        Dim Text As String

        With OpenFileDialog
            .Filter = "Log Datei (*.log)|*.log"
            .FilterIndex = 1
            .Title = "Log Datei speichern"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.log"
            If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            Application.DoEvents()
            Title = .FileName
            If Title = "" Then Exit Sub
        End With
        ' Creates the target folder if it is missing, so that the first FileStream can create the
        ' file.
        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Title)) = False Then
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(Title))
        End If
        If System.IO.File.Exists(Title) Then
            System.IO.File.Delete(Title)
            ' If the file still exists after Delete, the save stops so that old content is not
            ' kept and appended to.
            If System.IO.File.Exists(Title) Then
                MessageBox.Show("Die Log Datei konnte nicht gespeichert werden, da bereits eine Datei mit diesem Namen vorhanden ist.", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If

        For i As Integer = 0 To GridViewLogs.Rows.Count - 1
            Text = GridViewLogs.Rows(i).Cells.Item("Uhrzeit").Value.ToString & " - "
            Text = Text & GridViewLogs.Rows(i).Cells.Item("Type").Value.ToString & " "
            Text = Text & GridViewLogs.Rows(i).Cells.Item("Log").Value.ToString & vbNewLine
            ' The first row creates the file with OpenOrCreate. Every later row reopens it in
            ' Append mode.
            If System.IO.File.Exists(Title) Then
                Using writeFile As New System.IO.FileStream(Title, System.IO.FileMode.Append)
                    Dim myByte() As Byte = (New System.Text.UTF8Encoding).GetBytes(Text)
                    writeFile.Write(myByte, 0, myByte.Length)
                    writeFile.Close()
                End Using
            Else
                Using writeFile As New System.IO.FileStream(Title, System.IO.FileMode.OpenOrCreate)
                    Dim myByte() As Byte = (New System.Text.UTF8Encoding).GetBytes(Text)
                    writeFile.Write(myByte, 0, myByte.Length)
                    writeFile.Close()
                End Using
            End If

        Next i

        If Not System.IO.File.Exists(Title) Then
            MessageBox.Show("Die Log Datei konnte nicht gespeichert werden.", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show("Die Log Datei wurde gespeichert.", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Goes through the Value and ValueMaster setters, so 0 is ignored when it lies below a bar's
    ''' Minimum. The cancel flag and HasFinished are not reset.
    ''' </summary>
    Public Sub Reset()
        txtInfoText.Text = ""
        txtProzent.Text = ""
        cmdCancel.Enabled = True
        GridViewLogs.Rows.Clear()
        Value = 0
        ValueMaster = 0
        RefreshDesign()
    End Sub

End Class
