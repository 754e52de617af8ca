Imports System.Windows.Forms

Public Class frmDatePickerStyle
    ''' <summary>
    ''' Polled by Timer_Tick because KeyPreview is left off, so Enter or Escape pressed while the
    ''' calendar has focus need not reach the form's KeyDown handler.
    ''' </summary>
    Private Declare Function GetAsyncKeyState Lib "User32" (ByVal vKey As Integer) As Short
    Private Const VK_ESCAPE As Integer = &H1B
    Private Const VK_RETURN As Integer = &HD

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Das eingestellte beziehungsweise ausgewählte Datum.
    ''' </summary>
    ''' <returns></returns>
    Public Property Datum() As Date
        Get
            Return MonthCalendar.SelectionStart
        End Get
        Set(ByVal value As Date)
            ' Setting both ends leaves exactly one day selected.
            MonthCalendar.SelectionStart = value
            MonthCalendar.SelectionEnd = value
        End Set
    End Property
    ''' <summary>
    ''' Schließt das Fenster nach Betätigung der Escape- bzw. Enter-Taste mit einem entsprechenden Dialog-Ergebnis.
    ''' </summary>
    Private Sub KryptonMonthCalendar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            Case Keys.Return
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
        End Select
    End Sub
    ''' <summary>
    ''' Setzt den Timer und legt das Minimal- und Maximal-Datum fest.
    ''' </summary>
    Private Sub frmDatePickerStyle_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' This handles Activated, so it reruns on every activation. MaxDate is reset to Now each
        ' time, so no future date can be picked.
        Me.Timer.Interval = 100
        Me.Timer.Enabled = True
        Me.MonthCalendar.MaxDate = Now
        Me.MonthCalendar.MinDate = New Date(1900, 1, 1)
    End Sub
    Private Sub frmDatePickerStyle_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.Timer.Enabled = False
    End Sub
    ''' <summary>
    ''' Prüft, ob die Escape- beziehungsweise Enter-Taste gedrückt wurde und schließt den Datepicker, sofern ja.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ' Only a key that is currently held down counts as pressed. Escape is tested first, so with
        ' both keys down the result is Cancel.
        If (GetAsyncKeyState(VK_ESCAPE) And &H8000) <> 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        ElseIf (GetAsyncKeyState(VK_RETURN) And &H8000) <> 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Schließt den Datepicker und gibt OK zurück.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MonthCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar.DateSelected
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
