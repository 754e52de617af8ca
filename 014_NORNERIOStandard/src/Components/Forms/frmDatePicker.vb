' Implements a modal date-choosing dialog: the caller sets MinDate, MaxDate and Datum, shows the
' form, then reads Datum back when the DialogResult is OK. Enter or picking a date closes with OK,
' and Escape closes with Cancel. While the form is active, a 100 ms timer also polls the physical
' Escape key, and that polling stops on deactivation.
Namespace Components.Forms
Public Class frmDatePicker

    Private _MinDate As New Date(1900, 1, 1)
    ''' <summary>
    ''' Defaults to today's date when the form is created, so later dates can't be chosen unless
    ''' MaxDate is set.
    ''' </summary>
    Private _MaxDate As Date = Now.Date

    Private Declare Function GetAsyncKeyState Lib "User32" (ByVal vKey As Integer) As Short

    Private Const VK_ESCAPE = &H1B
    Private Const VK_RETURN = &HD
    Public Property MinDate() As Date
        Get
            Return _MinDate
        End Get
        Set(ByVal value As Date)
            _MinDate = value
        End Set
    End Property
    Public Property MaxDate() As Date
        Get
            Return _MaxDate
        End Get
        Set(ByVal value As Date)
            _MaxDate = value
        End Set
    End Property
    Public Property Datum() As Date
        Get
            Return MonthCalendar.SelectionStart
        End Get
        Set(ByVal value As Date)
            ' Setting both ends selects exactly one day, and Datum reads only SelectionStart.
            MonthCalendar.SelectionStart = value
            MonthCalendar.SelectionEnd = value
        End Set
    End Property
    Private Sub KryptonMonthCalendar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown, MonthCalendar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Case Keys.Escape
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Runs on every activation, not just the first showing, so the range fields reach the calendar
    ''' only here; a range change while the form is already active applies on the next activation.
    ''' </summary>
    Private Sub frmDatePickerStyle_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Timer.Interval = 100
        Me.Timer.Enabled = True
        Me.MonthCalendar.MaxDate = _MaxDate
        Me.MonthCalendar.MinDate = _MinDate
    End Sub

    Private Sub frmDatePicker_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.Timer.Enabled = False
    End Sub

    ''' <summary>
    ''' GetAsyncKeyState sets bit &amp;H8000 when the key is down at the moment of the call,
    ''' whichever window has focus.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ' Only a key that is currently held down closes the form.
        If (GetAsyncKeyState(VK_ESCAPE) And &H8000) <> 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Fires when a date is picked, so a single pick confirms the dialog and Datum returns that
    ''' date.
    ''' </summary>
    Private Sub MonthCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar.DateSelected
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
End Namespace
