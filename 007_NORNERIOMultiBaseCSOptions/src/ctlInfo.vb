Public Class ctlInfo

#Region "Bild laden"

    ' Gibt eine zufällige Zahl zurück
    Private Function Zufall() As Integer

        ' Zufallsgenerator
        Dim zZ As New Random

        ' Zufallszahl zurückgeben (begrenzt zwischen 0 und 3)
        Return zZ.Next(0, 4)

    End Function

    ''' <summary>
    ''' Any failure here is swallowed silently, leaving the designer image shown centered.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Try
            ' Abhängig von Zufallszahl zufälliges Bild in picMain anzeigen
            Select Case Me.Zufall
                ' Zufall yields 0 to 3, since the upper bound of Next is exclusive, so exactly one
                ' of the four images is always chosen.
                Case 0 : picMain.Image = My.Resources.IMG_2453_web
                Case 1 : picMain.Image = My.Resources.IMG_3136_web
                Case 2 : picMain.Image = My.Resources.IMG_3982_web
                Case 3 : picMain.Image = My.Resources.IMG_8354_web
            End Select

            ' Anzeige anpassen
            picMain.SizeMode = PictureBoxSizeMode.Zoom
        Catch ex As Exception

        End Try

    End Sub

    Private Sub picMain_Resize(sender As Object, e As EventArgs) Handles picMain.Resize

        ' Zoom applies while the box is narrower than 1000 or lower than 667 pixels.
        Try

            ' Größe zu klein
            If picMain.Width < 1000 Or picMain.Height < 667 Then

                ' Optimale Anzeigegröße setzen
                picMain.SizeMode = PictureBoxSizeMode.Zoom
            Else
                picMain.SizeMode = PictureBoxSizeMode.CenterImage
            End If

        Catch ex As Exception
            MessageBox.Show("Es ist eine Ausnahme aufgetreten." & vbCrLf & vbCrLf & "In Prozedur:" & vbTab & "picMain_Resize" & vbCrLf & "Beschreibung:" & vbTab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

End Class
