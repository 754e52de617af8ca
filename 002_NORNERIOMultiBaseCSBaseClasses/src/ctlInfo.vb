Public Class ctlInfo
    ''' <summary>
    ''' Gibt einen zufälligen Wert zwischen 0 und 3 zurück
    ''' </summary>
    Private Function Zufall() As Integer
        Dim myGenerator As New Random()

        ' The upper bound is exclusive, so this returns 0 to 3, one per Case.
        Return myGenerator.Next(0, 4)
    End Function

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Select Case Zufall()
            Case 0
                picMain.Image = My.Resources.IMG_2453_web
            Case 1
                picMain.Image = My.Resources.IMG_3136_web
            Case 2
                picMain.Image = My.Resources.IMG_3982_web
            Case 3
                picMain.Image = My.Resources.IMG_8354_web
        End Select
        picMain.SizeMode = PictureBoxSizeMode.Zoom

    End Sub

    Private Sub picMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMain.Resize

        ' Scaled while either side is under 1000 by 667; only a box at least that large in both
        ' directions shows the photo centred at its own size.
        If picMain.Width < 1000 Or picMain.Height < 667 Then
            picMain.SizeMode = PictureBoxSizeMode.Zoom
        Else
            picMain.SizeMode = PictureBoxSizeMode.CenterImage
        End If

    End Sub

End Class
