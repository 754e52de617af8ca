' Stand-in (own code): tab order of a split side, as 003 BirdBase.frmEditBeobachtung sets it; passed to the wrapped SplitterPanel.
Imports System.Windows.Forms

Namespace ComponentFactory.Krypton.Toolkit
    Partial Public Class KryptonSplitterPanel
        Public Property TabIndex As Integer
            Get
                Return _Panel.TabIndex
            End Get
            Set(value As Integer)
                _Panel.TabIndex = value
            End Set
        End Property
        Public Property TabStop As Boolean
            Get
                Return _Panel.TabStop
            End Get
            Set(value As Boolean)
                _Panel.TabStop = value
            End Set
        End Property
    End Class
End Namespace
