' Stand-in for ComponentFactory Krypton Toolkit, written from the place search of part 009; not the vendor's code.

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>An item that gives a Krypton list its text, description and picture.</summary>
    Public Interface IContentValues
        Function GetShortText() As String
        Function GetLongText() As String
        Function GetImage(state As PaletteState) As Image
        Function GetImageTransparentColor(state As PaletteState) As Color
    End Interface

End Namespace
