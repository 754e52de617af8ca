' Stand-in for ComponentFactory.Krypton.Toolkit (members the 007 options pages use), written from this repository's callers.
Namespace ComponentFactory.Krypton.Toolkit
    Partial Public Class KryptonHeader
        Public Property PaletteMode As PaletteMode = PaletteMode.[Global]
    End Class

    Partial Public Class KryptonButton
        Public Property PaletteMode As PaletteMode = PaletteMode.[Global]
    End Class

    Partial Public Class KryptonCheckedListBox
        Public Property PaletteMode As PaletteMode = PaletteMode.[Global]
    End Class

    Partial Public Class KryptonManager
        Public Event GlobalPaletteChanged As EventHandler
    End Class
End Namespace
