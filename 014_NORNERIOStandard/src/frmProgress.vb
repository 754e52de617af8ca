' Shows a progress window with a progress bar, a percentage label, an info text and, optionally, a
' grid of timestamped log entries that can be saved to a file. The caller drives it by setting
' Value or calling PerformStep; each update recomputes the percentage, repaints and pumps the
' message loop so the window stays responsive inside the caller's loop. Reaching 100 % sets
' HasFinished, which closes the window without logs or turns the cancel button into a close button
' with logs. A cancel request, by button or by trying to close the window, sets IsCancelClicked
' and raises CancelClicked for the caller to react to. The window refuses to close until
' HasFinished is set.
Imports System
Imports System.Drawing.Imaging

Public Class frmProgress
    'Klasse für Fortschrittsmeldungen

    Public Enum LogType
        eInfo = 1
        eError = 2
        eWarning = 3
    End Enum

    ''' <summary>
    ''' Set by the cancel button or by a close attempt before finishing, and cleared only through
    ''' IsCancelClicked, so a caller polling it sees the request until it resets it.
    ''' </summary>
    Private _CancelClicked As Boolean = False
    Private _HasFinished As Boolean = False
    Private _IsWithLogs As Boolean = False
    ''' <summary>
    ''' Window handle of the intended owner; 0 means none, otherwise it is resolved to a Form when
    ''' the window is shown.
    ''' </summary>
    Private _hWndOwner As Int32 = 0

    Private Declare Function SetParent Lib "user32" (ByVal hWndChild As Int32, ByVal hWndNewParent As Int32) As Int32
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Long


    ''' <summary>
    ''' IsWithLogs fixes the layout for the form's lifetime: 450 pixels high with the Save Logs
    ''' button visible, or 123 pixels without it. AddLogText also depends on this flag.
    ''' </summary>
    Sub New(ByVal IsWithLogs As Boolean)

        ' Required by the W2k Form Designer.
        InitializeComponent()

        txtInfoText.Text = ""
        btn_Cancel.Enabled = True

        If IsWithLogs Then
            Me.Height = 450
        Else
            Me.Height = 123
        End If
        Me._IsWithLogs = IsWithLogs
        btn_SaveLogs.Visible = _IsWithLogs
        GridViewLogs.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Title is trimmed, so passing Nothing throws a NullReferenceException.
    ''' </summary>
    Sub New(ByVal IsWithLogs As Boolean, ByVal Title As String)

        ' Required by the W2k Form Designer.
        InitializeComponent()

        Me.Text = Title.Trim
        txtInfoText.Text = ""
        btn_Cancel.Enabled = True
        If IsWithLogs Then
            Me.Height = 450
        Else
            Me.Height = 123
        End If
        Me._IsWithLogs = IsWithLogs
        btn_SaveLogs.Visible = _IsWithLogs
        GridViewLogs.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Range and step are set before anything is displayed, so the first percentage is computed
    ''' against these bounds.
    ''' </summary>
    Sub New(ByVal IsWithLogs As Boolean, ByVal Title As String, ByVal MinValue As Integer, ByVal MaxValue As Integer, ByVal Increment As Integer)

        ' Required by the W2k Form Designer.
        InitializeComponent()

        Me.Text = Title.Trim
        txtInfoText.Text = ""
        btn_Cancel.Enabled = True
        With ProgressBar
            .Minimum = MinValue
            .Maximum = MaxValue
            .Step = Increment
        End With
        If IsWithLogs Then
            Me.Height = 450
        Else
            Me.Height = 123
        End If
        Me._IsWithLogs = IsWithLogs
        btn_SaveLogs.Visible = _IsWithLogs
        GridViewLogs.Rows.Clear()

    End Sub


    Property hWndOwner() As Int32
        Get
            Return _hWndOwner
        End Get
        Set(ByVal value As Int32)
            _hWndOwner = value
        End Set
    End Property

    ''' <summary>
    ''' True as soon as AddLogText has added at least one row, which only happens when the form was
    ''' built with logs.
    ''' </summary>
    ReadOnly Property HasLogs() As Boolean
        Get
            If GridViewLogs.Rows.Count > 0 Then Return True
            Return False
        End Get
    End Property

    Property AllowCancel() As Boolean
        Get
            Return btn_Cancel.Enabled
        End Get
        Set(ByVal value As Boolean)
            btn_Cancel.Enabled = value
        End Set
    End Property

    Property IsCancelClicked() As Boolean
        Get
            Return _CancelClicked
        End Get
        Set(ByVal value As Boolean)
            _CancelClicked = value
        End Set
    End Property

    ReadOnly Property IsWithLogs() As Boolean
        Get
            Return _IsWithLogs
        End Get
    End Property

    ''' <summary>
    ''' With logs, finishing keeps the window open and relabels the enabled cancel button
    ''' "Schließen" so the user can read or save the log. Without logs, it closes at once, and
    ''' FormClosing lets that close through because the flag is already set. Setting False only
    ''' restores the "Abbrechen" label and does not reopen the window.
    ''' </summary>
    Property HasFinished() As Boolean
        Get
            Return _HasFinished
        End Get
        Set(ByVal value As Boolean)
            _HasFinished = value
            If _HasFinished Then
                If _IsWithLogs Then
                    btn_Cancel.Text = "Schließen"
                    btn_Cancel.Enabled = True
                Else
                    Me.Close()
                End If
            Else
                btn_Cancel.Text = "Abbrechen"
            End If
        End Set
    End Property

    Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value.Trim
        End Set
    End Property

    Property MinValue() As Integer
        Get
            Return ProgressBar.Minimum
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Minimum = value
        End Set
    End Property

    Property MaxValue() As Integer
        Get
            Return ProgressBar.Maximum
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Maximum = value
        End Set
    End Property

    Property InfoText() As String
        Get
            Return txtInfoText.Text
        End Get
        Set(ByVal value As String)
            txtInfoText.Text = value.Trim
            txtInfoText.Refresh()
        End Set
    End Property

    Property Increment() As Integer
        Get
            Return ProgressBar.Step
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Step = value
        End Set
    End Property

    ''' <summary>
    ''' Every assignment goes through DisplayProzent, so setting the maximum value can finish the
    ''' window.
    ''' </summary>
    Property Value() As Integer
        Get
            Return ProgressBar.Value
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Value = value
            DisplayProzent()
        End Set
    End Property

    Sub PerformStep()
        ProgressBar.PerformStep()
        DisplayProzent()
    End Sub

    ''' <summary>
    ''' HasFinished is set first so FormClosing does not cancel the close. Without logs, the setter
    ''' has already closed the form before Close runs.
    ''' </summary>
    Sub CloseProgress()
        Me.HasFinished = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Computes the percentage of the bar's range. Example: Minimum 0, Maximum 200, Value 50 gives
    ''' 100*50/200 = 25 %.
    ''' </summary>
    Private Sub DisplayProzent()
        Dim Proz As Int32

        Dim LastText As String = txtProzent.Text

        Try
            ' VB's / divides as Double, so when Minimum equals Maximum the result is NaN or
            ' Infinity and CInt throws an OverflowException; the Catch then keeps the previous
            ' label text.
            Proz = CInt(100 * (ProgressBar.Value - ProgressBar.Minimum) / (ProgressBar.Maximum - ProgressBar.Minimum))
            If Proz < 0 Then Proz = 0
            If Proz > 100 Then Proz = 100
            ' Fires the HasFinished setter, which without logs closes the window from inside this
            ' update.
            If Proz = 100 Then Me.HasFinished = True
            txtProzent.Text = Proz.ToString & " %"
        Catch ex As Exception
            txtProzent.Text = LastText
        End Try

        ' Focus goes to the cancel button only while it is enabled, so that a keypress cannot
        ' reach a disabled button.
        If (Not Me.AllowCancel) Then
            Me.ProgressBar.Focus()
        Else
            Me.btn_Cancel.Focus()
        End If

        Me.ProgressBar.Refresh()
        Me.txtProzent.Refresh()
        ' Lets clicks on Cancel and repaints be handled while the caller's work loop blocks the UI
        ' thread. Event handlers can therefore run in the middle of a Value update.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' One button serves two roles: after finishing it closes the window; before that it only
    ''' signals cancellation and leaves the window open.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        If Me.HasFinished Then
            Me.Close()
        Else
            _CancelClicked = True
            RaiseEvent CancelClicked()
        End If
    End Sub

    Delegate Sub CancelClickedEventHandler()
    Event CancelClicked As CancelClickedEventHandler

    ''' <summary>
    ''' Does nothing unless the form was created with logs. The new row is scrolled into view as the
    ''' last displayed row. Example: 10 rows displayed and new row index 25 gives a first visible
    ''' row of 25 - 10 + 1 = 16.
    ''' </summary>
    Sub AddLogText(ByVal LogText As String, ByVal Type As LogType)

        Dim clsRes As New Ressourcen16.clsRessources
        Dim RowIndexFirstVisible As Int32
        Dim DispRowCount As Int32
        Dim RowIndex As Int32

        If Not _IsWithLogs Then Exit Sub

        RowIndex = GridViewLogs.Rows.Add
        With GridViewLogs.Rows(RowIndex)
            ' Only the time of day is stored, without a date.
            .Cells("Uhrzeit").Value = Format(Now, "HH:mm:ss")
            .Cells("Log").Value = LogText
            Select Case Type
                Case LogType.eInfo
                    .Cells("Img").Value = clsRes.GetArray(Ressourcen16.eIcons.InformationHS16, ImageFormat.Png)
                    ' The type labels are padded to the same width so that saved log lines line
                    ' up.
                    .Cells("Type").Value = "Info    :"
                Case LogType.eWarning
                    .Cells("Img").Value = clsRes.GetArray(Ressourcen16.eIcons.Hazard, ImageFormat.Png)
                    .Cells("Type").Value = "Warnung :"
                Case LogType.eError
                    .Cells("Img").Value = clsRes.GetArray(Ressourcen16.eIcons.DeleteHS16, ImageFormat.Png)
                    .Cells("Type").Value = "Error   :"
            End Select
        End With
        DispRowCount = GridViewLogs.DisplayedRowCount(False)
        ' With no row displayed (form not yet shown) the new row itself is the first one shown.
        If DispRowCount < 1 Then DispRowCount = 1
        RowIndexFirstVisible = RowIndex - DispRowCount + 1
        GridViewLogs.FirstDisplayedCell = GridViewLogs.Rows(RowIndexFirstVisible).Cells(0)
        Me.GridViewLogs.Refresh()
        System.Windows.Forms.Application.DoEvents()

    End Sub


    ''' <summary>
    ''' Closing is allowed only once finished. With cancel disabled the close is silently refused.
    ''' Otherwise it becomes a cancel request and is still refused, so only the caller, via
    ''' HasFinished or CloseProgress, ends the window.
    ''' </summary>
    Private Sub frmProgress_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Me.HasFinished Then Exit Sub

        If Not btn_Cancel.Enabled Then
            e.Cancel = True
            Exit Sub
        End If

        _CancelClicked = True
        RaiseEvent CancelClicked()

        e.Cancel = True

    End Sub

    ''' <summary>
    ''' Writes each grid row as "time - type text" plus a line break, UTF-8 encoded without a byte
    ''' order mark, to a user-chosen file.
    ''' </summary>
    Private Sub btn_SaveLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SaveLogs.Click

        Dim dlgFilenameOpen As New System.Windows.Forms.SaveFileDialog
        Dim filename As String
        Dim LogZeile As String
        Dim i As Int32
        Dim Fileinfo() As Byte
        Dim Stream As System.IO.FileStream

        With dlgFilenameOpen
            .Filter = "Log Datei (*.log)|*.log"
            .FilterIndex = 1
            .Title = "Log Datei speichern"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.log"

            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
            Application.DoEvents()

            filename = .FileName
            If filename = "" Then Exit Sub

        End With

        ' Missing folders in the chosen path are created before writing.
        If Not IO.Directory.Exists(IO.Path.GetDirectoryName(filename)) Then IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(filename))
        ' An existing file is replaced. If it cannot be deleted, saving is abandoned with a
        ' warning.
        If IO.File.Exists(filename) Then
            IO.File.Delete(filename)
            If IO.File.Exists(filename) Then
                MessageBox.Show("Die Log Datei konnte nicht gespeichert werden, da bereits eine Datei mit diesem Namen vorhanden ist.", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        For i = 0 To GridViewLogs.Rows.Count - 1
            LogZeile = GridViewLogs.Rows(i).Cells("Uhrzeit").Value.ToString & " - "
            LogZeile &= GridViewLogs.Rows(i).Cells("Type").Value.ToString & " "
            LogZeile &= GridViewLogs.Rows(i).Cells("Log").Value.ToString & vbNewLine
            ' The first row creates the file and later rows append. The file is opened and closed
            ' once per row.
            If IO.File.Exists(filename) Then
                Stream = New IO.FileStream(filename, IO.FileMode.Append)

                Fileinfo = New System.Text.UTF8Encoding().GetBytes(LogZeile)

                Stream.Write(Fileinfo, 0, Fileinfo.Length)
                Stream.Close()
            Else
                Stream = New IO.FileStream(filename, IO.FileMode.OpenOrCreate)

                Fileinfo = New System.Text.UTF8Encoding().GetBytes(LogZeile)

                Stream.Write(Fileinfo, 0, Fileinfo.Length)
                Stream.Close()
            End If
        Next

        ' Success is judged only by the file existing. With an empty grid no file is written, so
        ' the failure message appears.
        If IO.File.Exists(filename) Then
            MessageBox.Show("Die Log Datei wurde gespeichert.", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Die Log Datei konnte nicht gespeichert werden.", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub


    ''' <summary>
    ''' Form.FromHandle yields Nothing for a handle that is not a Windows Forms form, which leaves
    ''' the window without an owner. Any exception is ignored, so the window still shows.
    ''' </summary>
    Private Sub frmProgress_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            If _hWndOwner <> 0 Then
                Dim objogwnd As Form
                objogwnd = Form.FromHandle(_hWndOwner)
                Me.Owner = objogwnd
            End If

        Catch ex As Exception

        End Try


    End Sub

End Class
