Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
''' <summary>
''' Dialog zur Anzeige der Inhaltsangabe unter Anderem des Wms-Dienstes "GetCapabilities",
''' der Wmts-Dienste oder Tile-Dienste.
''' </summary>
Public Class frmShowWMSServiceCapabilities
    ''' <summary>
    ''' Die Überschrift des Dialoges.
    ''' </summary>
    ''' <returns></returns>
    Public Property Heading As String
        Get
            Return Root.Text
        End Get
        Set(value As String)
            ' This is the layout group caption above the browser, not the window title.
            Root.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Der Inhalt der Antwort.
    ''' </summary>
    ''' <returns></returns>
    Public Property Inhalt As String
        Get
            Return WebBrowser.DocumentText
        End Get
        Set(value As String)
            ' Setting DocumentText loads asynchronously, so reading Inhalt right after setting it
            ' may not return the new value yet.
            WebBrowser.DocumentText = value
        End Set
    End Property

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.Close()
    End Sub
End Class

End Namespace
