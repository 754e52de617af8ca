''' <summary>
''' Provides a wait dialog with a selectable animated picture and a message. The dialog widens
''' itself to fit the text and can be shown with another window as its owner. Setting InfoText
''' resizes the form, so set it after the label's position is final. ShowAsChild looks up a .NET
''' control from a raw window handle and uses it as the owner.
''' </summary>
Public Class frmWait

    Public Enum ePictureStyle
        Style1 = 1
        Style2 = 2
        Style3 = 3
    End Enum

#Region "API-Declarations since .NET cannot set the owner of a new modeless form"

    Private Declare Function SetParent Lib "user32" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Long

#End Region

    ''' <summary>
    ''' The default message is set after InitializeComponent, because the label does not exist
    ''' before that call.
    ''' </summary>
    Public Sub New()

        _hWndOwner = 0

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        lblText.Text = "Bitte warten ..."

    End Sub

    Public WriteOnly Property PictureStyle() As ePictureStyle
        Set(ByVal value As ePictureStyle)
            ' Values outside Style1 to Style3 leave the current image unchanged.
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

    Public WriteOnly Property InfoText() As String
        Set(ByVal value As String)
            lblText.Text = value
            ' Keeps a 20-pixel margin right of the label; a label at Left 60 and Width 200 gives a
            ' form width of 280.
            Me.Width = lblText.Left + lblText.Width + 20
        End Set
    End Property

    Private _hWndOwner As Integer
    Public Property hWndOwner() As Integer
        Get
            Return _hWndOwner
        End Get
        Set(ByVal Value As Integer)
            _hWndOwner = Value
        End Set
    End Property

    Private Sub frmWait_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Workaournd for GIF Picturebox Animation issue:
        Me.Refresh()
        Me.Refresh()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The parameter shadows the hWndOwner property, and the stored _hWndOwner is not used here.
    ''' Errors while showing are swallowed.
    ''' </summary>
    Public Sub ShowAsChild(ByVal hWndOwner As Integer)
        Try
            Dim parentHandle As IWin32Window
            parentHandle = Control.FromHandle(New IntPtr(hWndOwner))
            Me.Show(parentHandle)
        Catch ex As Exception

        End Try
    End Sub

End Class
