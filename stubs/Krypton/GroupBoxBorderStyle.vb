' Stand-in for the Krypton toolkit (part 3, label page): the group box's border style, kept as set.
Namespace ComponentFactory.Krypton.Toolkit
    Partial Public Class KryptonGroupBox
        Public Property GroupBorderStyle As PaletteBorderStyle
    End Class
End Namespace
