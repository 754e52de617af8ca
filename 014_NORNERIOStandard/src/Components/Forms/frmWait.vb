' A Krypton wait dialog that shows a text label and one of three animated pictures. Setting the
' text also resizes the form so it fits the label. The form can be shown owned by another window,
' given that window's handle.
Namespace Components.Forms
Public Class frmWait
  Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

  Public Sub New()

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    lblText.Text = "Bitte warten ..."
  End Sub
  Public WriteOnly Property PictureStyle As ePictureStyle
    Set(ByVal value As ePictureStyle)
      ' A value outside 1–3 leaves the current image unchanged.
      Select Case value
        Case ePictureStyle.Style1
          PictureBox.Image = My.Resources.wait
        Case ePictureStyle.Style2
          PictureBox.Image = My.Resources.waiting
        Case ePictureStyle.Style3
          PictureBox.Image = My.Resources.waiting_gif
      End Select
    End Set
  End Property
  Public WriteOnly Property InfoText As String
    Set(ByVal value As String)
      lblText.Text = value
      ' The width is the label's right edge plus a 20-pixel margin; for example, Left 60 and Width
      ' 200 give 280.
      Me.Width = lblText.Left + lblText.Width + 20
    End Set
  End Property

#Region "NEU AB 01.08.08"
  Private _hWndOwner As Int32 = 0
  Private Declare Function SetParent Lib "user32" (ByVal hWndChild As Int32, ByVal hWndNewParent As Int32) As Int32
  Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Long

  Public Property hWndOwner() As Int32
    Get
      Return _hWndOwner
    End Get
    Set(ByVal value As Int32)
      _hWndOwner = value
    End Set
  End Property

  Public Enum ePictureStyle
    Style1 = 1
    Style2 = 2
    Style3 = 3
  End Enum
#End Region

  Public Sub ShowAsChild(ByVal hWndOwner As Integer)
    ' Any failure while showing is ignored, so the form may simply not appear.
    Try
      ' FromHandle returns Nothing for a handle that is not a .NET control of this process, and
      ' the form is then shown without an owner.
      Dim objChild As IWin32Window = Control.FromHandle(hWndOwner)
      Me.Show(objChild)
    Catch ex As Exception

    End Try
  End Sub

  Private Sub frmWait_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    ' Repaints the form at once after it is first shown.
    Me.Refresh()
    Me.Refresh()
    Me.Refresh()
  End Sub

End Class
End Namespace
