Namespace Engine

    ''' <summary>
    ''' Schriftfamilien aus den Standardschriften, die jeder PDF-Betrachter mitbringt (Type1) - keine
    ''' Einbettung noetig.
    ''' </summary>
    Public Enum PdfFontFamily
        ''' <summary>
        ''' Underlying values follow declaration order, starting at zero.
        ''' </summary>
        Helvetica
        Courier
        Times
    End Enum

End Namespace
