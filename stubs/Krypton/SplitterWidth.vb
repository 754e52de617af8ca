' Stand-in (own code): Krypton's split container takes a splitter width of 0 (003 BatBase.ctlBatBaseDetails sets it);
' the Windows Forms splitter it is built on needs at least 1, so 0 is kept as the value and 1 is drawn.
Namespace ComponentFactory.Krypton.Toolkit
    Partial Public Class KryptonSplitContainer
        Public Shadows Property SplitterWidth As Integer
            Get
                Return MyBase.SplitterWidth
            End Get
            Set(value As Integer)
                MyBase.SplitterWidth = Math.Max(1, value)
            End Set
        End Property
    End Class
End Namespace
