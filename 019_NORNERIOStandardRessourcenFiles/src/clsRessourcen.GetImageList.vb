Partial Public Class clsRessourcen

    ''' <summary>
    ''' A 16x16 image list holding the given icons in the order given, so an icon's index in the
    ''' array is its image index.
    ''' </summary>
    Public Function GetImageList(ByVal Icons As eIcons16()) As Windows.Forms.ImageList
        Dim vList As New Windows.Forms.ImageList With {.ColorDepth = Windows.Forms.ColorDepth.Depth32Bit, .ImageSize = New Size(16, 16)}
        For Each nIcon As eIcons16 In Icons
            vList.Images.Add(nIcon.ToString, GetImage(nIcon))
        Next
        Return vList
    End Function

End Class
