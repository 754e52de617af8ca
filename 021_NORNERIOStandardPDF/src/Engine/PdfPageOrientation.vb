' Names the two page orientations: Portrait and Landscape.
Namespace Engine

    Public Enum PdfPageOrientation
        Portrait
        Landscape
    End Enum

End Namespace
