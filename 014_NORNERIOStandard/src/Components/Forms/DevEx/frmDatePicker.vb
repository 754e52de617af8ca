Imports System.ComponentModel
Imports DevExpress.XtraEditors

Namespace Components.Forms.DevEx
''' <summary>
''' Neues frmDatePicker. Das alte verwendet nur ein Monatsanzeige und es dauerte ewig, bis ein Monat gewechselt wurde.
''' </summary>
''' <remarks></remarks>
Public Class frmDatePicker

    ''' <summary>
    ''' Virtual-key code polled in Timer_Tick.
    ''' </summary>
    Private Const VK_ESCAPE As Integer = &H1B

#Region "API für Tastaturabfrage, da Escape-Taste vom DateTimePicker abgefangen wird"

    ' Deklaration der API-Funktion GetAsyncKeyState
    ' Dient zur Abfrage des Tastaturstatus
    Private Declare Function GetAsyncKeyState Lib "User32" (ByVal vKey As Integer) As Short

#End Region


#Region " Felder "

    Private _MinDate As Date = #1/1/1900#
    ''' <summary>
    ''' Evaluated when the instance is created, so by default no date after that day can be picked.
    ''' </summary>
    Private _MaxDate As Date = Now.Date

    Private _IstAngezeigt As Boolean = False

#End Region


    ''' <summary>
    ''' Erzeugt ein Formular zur Auswahl eines Datums.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Das kleinste wählbare Datum.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MinDate() As Date
        Get
            Return _MinDate
        End Get
        Set(ByVal Value As Date)
            ' The value is only stored and is applied to the calendar in OnLoad. There is no check
            ' against MaxDate.
            _MinDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Das größte wählbare Datum.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MaxDate() As Date
        Get
            Return _MaxDate
        End Get
        Set(ByVal Value As Date)
            ' Like MinDate, this takes effect only if set before the form loads.
            _MaxDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Das ausgewählte Datum.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Datum() As Date
        Get
            ' The time part is dropped.
            Return Kalender.DateTime.Date
        End Get
        Set(ByVal Value As Date)
            Kalender.DateTime = Value
        End Set
    End Property

    ''' <summary>
    ''' KeyPreview is set in the designer, so the form sees these keys before the calendar does.
    ''' </summary>
    Private Sub frmDatePicker_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                DialogResult = System.Windows.Forms.DialogResult.Cancel
                Close()

            Case Keys.Enter
                DialogResult = System.Windows.Forms.DialogResult.OK
                Close()
        End Select
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Kalender.MinValue = _MinDate.Date
        ' .Date makes the whole last day selectable.
        Kalender.MaxValue = _MaxDate.Date

        ' The size is set first so that the clamping below uses the final Width and Height.
        ClientSize = Kalender.CalcBestSize
        MyBase.OnLoad(e)

        Select Case StartPosition
            Case FormStartPosition.Manual
                ' Formular innerhalb der Arbeitsfläche des Bildschirms halten.
                Dim ArbeitsflächeBildschirm As Rectangle = Screen.FromPoint(Location).WorkingArea
                ' Example: working area 0–1920, Width 250, Left 1800 gives 1670. If the form is
                ' wider than the area, the left edge wins.
                Left = Math.Max(ArbeitsflächeBildschirm.Left, Math.Min(Left, ArbeitsflächeBildschirm.Right - Width))
                Top = Math.Max(ArbeitsflächeBildschirm.Top, Math.Min(Top, ArbeitsflächeBildschirm.Bottom - Height))

            Case FormStartPosition.CenterScreen
                CenterToScreen()

            Case FormStartPosition.CenterParent
                CenterToParent()
        End Select

    End Sub

    Private Sub frmDatePicker_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        Timer.Interval = 100
        ' Only a key that is currently held down closes the form.
        Timer.Enabled = True

        ' From now on a calendar commit closes the form. Setting Datum before this does not.
        _IstAngezeigt = True
    End Sub

    Private Sub frmDatePicker_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Deactivate
        Timer.Enabled = False
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        If (GetAsyncKeyState(VK_ESCAPE) And &H8000) <> 0 Then
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Diese Routine verhindert das frühzeitige Schließen, solange das Formular noch nicht angezeigt ist.
    ''' </summary>
    ''' <param name="sender">Der auslösende Kalender.</param>
    ''' <param name="e">Die Eventargumente.</param>
    ''' <remarks></remarks>
    Private Sub Kalender_DateTimeCommit(ByVal sender As Object, ByVal e As EventArgs) Handles Kalender.DateTimeCommit
        If _IstAngezeigt = False Then Exit Sub      ' Sollte nur wirken, wenn das Formular ganz angezeigt ist.

        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub


End Class
End Namespace
