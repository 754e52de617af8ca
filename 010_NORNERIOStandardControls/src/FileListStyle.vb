''' <summary>
''' Dateiliste unter dem Namen, mit dem die Style-Formulare sie aufrufen: dasselbe wie FileList.
''' </summary>
Public Class FileListStyle
    Inherits FileList
End Class
