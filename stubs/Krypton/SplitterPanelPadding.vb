' Stand-in for ComponentFactory.Krypton (splitter panel padding), written from this repository's callers.
Imports System.Windows.Forms

Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class KryptonSplitterPanel
        Public Property Padding As Padding
            Get
                Return _Panel.Padding
            End Get
            Set(value As Padding)
                _Panel.Padding = value
            End Set
        End Property
    End Class

End Namespace
