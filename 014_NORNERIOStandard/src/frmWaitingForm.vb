''' <summary>
''' Defines a captioned wait form with a drop shadow whose message can be updated while it is shown.
''' </summary>
Public Class frmWaitingForm

    Private Const CS_DROPSHADOW As Integer = &H20000

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Adds the drop-shadow bit to the window class style without clearing the other bits.
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property

    Public Property InfoText() As String
        Get
            Return Me.lblInfoText.Text
        End Get
        Set(ByVal value As String)
            ' The value must not be Nothing, since Trim is called on it. Refresh repaints the
            ' label at once instead of waiting for the next paint cycle.
            Me.lblInfoText.Text = value.Trim
            Me.lblInfoText.Refresh()
        End Set
    End Property

    Public Property Title() As String
        Get
            Return Text
        End Get
        Set(ByVal value As String)
            ' Trims the caption, so a Nothing title passed to the constructor throws.
            Text = value.Trim
        End Set
    End Property

    Sub New(ByVal Title As String)
        InitializeComponent()
        Me.Title = Title
    End Sub

End Class
