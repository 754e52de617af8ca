' A wait dialog that is driven by polling rather than by calls. Other code sets InfoText, Title,
' TextAlignment and CloseWait, and a 100 ms timer copies them into the labels and caption. Both
' labels get the same text, and the alignment decides which one is visible. Setting CloseWait
' hides the form and releases the timer. The window class adds a drop shadow.
Imports System.ComponentModel

Namespace Components.Forms
Public Class frmWaitingForm
  Inherits ComponentFactory.Krypton.Toolkit.KryptonForm
  Public Property CloseWait As Boolean = False
  Public Property InfoText As String = ""
  Private _Title As String = ""
  Public Property Title As String
    Get
      Return _Title
    End Get
    Set(ByVal value As String)
      ' The setter trims the title, but the constructor assigns _Title directly, so a title passed
      ' there is kept untrimmed.
      _Title = value.Trim()
    End Set
  End Property
  Public Property TextAlignment As LeftRightAlignment = LeftRightAlignment.Right
  Private WithEvents _Timer As Timer
  Private Const CS_DROPSHADOW As Integer = &H20000

  Protected Overrides ReadOnly Property CreateParams As CreateParams
    Get
      Dim cp As CreateParams = MyBase.CreateParams
      cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
      Return cp
    End Get
  End Property

  Public Sub New(ByVal Title As String)
    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    _Title = Title
  End Sub
  Public Sub New()
    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()
  End Sub

  Private Sub frmWaitingForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    ' Resetting the flag stops a CloseWait left over from an earlier use from hiding the form on
    ' its first tick.
    Me.CloseWait = False
    Me.TopMost = True
    Me.lblLeft.Text = Me.InfoText
    Me.lblLeft.Refresh()
    Me.lblRight.Text = Me.InfoText
    Me.lblRight.Refresh()
    ' LeftRightAlignment has only these two values, so exactly one label is visible.
    Select Case Me.TextAlignment
      Case LeftRightAlignment.Left
        Me.lblLeft.Visible = True
        Me.lblRight.Visible = False
      Case LeftRightAlignment.Right
        Me.lblLeft.Visible = False
        Me.lblRight.Visible = True
    End Select
    Me.Text = Me.Title
    ' The Shown handler fills the labels at once, so the text appears before the first tick.
    _Timer = New Timer
    _Timer.Interval = 100
    _Timer.Enabled = True
    _Timer.Start()
  End Sub

  Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
    Me.lblLeft.Text = Me.InfoText
    Me.lblLeft.Refresh()
    Me.lblRight.Text = Me.InfoText
    Me.lblRight.Refresh()
    Select Case Me.TextAlignment
      Case LeftRightAlignment.Left
        Me.lblLeft.Visible = True
        Me.lblRight.Visible = False
      Case LeftRightAlignment.Right
        Me.lblLeft.Visible = False
        Me.lblRight.Visible = True
    End Select
    Me.Text = Me.Title
    ' CloseWait only hides the form and stops the updates; it does not close it.
    If Me.CloseWait = True Then
      Me.Visible = False
      If _Timer IsNot Nothing Then
        _Timer.Dispose()
      End If
      _Timer = Nothing
    End If
  End Sub

  ''' <summary>
  ''' This handles both FormClosed and Disposed, so the timer is released either way; a second call
  ''' finds it already Nothing.
  ''' </summary>
  Private Sub frmWaitingForm_FormClosed(sender As Object, e As EventArgs) Handles Me.FormClosed, Me.Disposed
    If _Timer IsNot Nothing Then
      _Timer.Stop()
      _Timer.Dispose()
    End If
    _Timer = Nothing
  End Sub

End Class
End Namespace
