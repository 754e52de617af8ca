' Stand-in for ComponentFactory.Krypton.Toolkit, written from this repository's callers: members the forms of part 015 set.
Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class KryptonHeaderGroup
        Public Property HeaderStylePrimary As HeaderStyle = HeaderStyle.Primary
    End Class

End Namespace
