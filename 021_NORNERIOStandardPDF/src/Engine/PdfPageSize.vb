Namespace Engine

    ''' <summary>
    ''' Die gebraeuchlichsten Papierformate.
    ''' </summary>
    Public Enum PdfPageSize
        ''' <summary>
        ''' Declaration order sets the values: A3 is 0, A4 is 1, A5 is 2.
        ''' </summary>
        A3
        A4
        A5
    End Enum

End Namespace
