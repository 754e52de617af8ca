' Stand-in for DevExpress (XtraLayout), written from this repository's callers.
Namespace DevExpress.XtraLayout

    Partial Public Class LayoutControlItem
        Private _Enabled As Boolean = True
        ''' <summary>Enables or disables the item; hands on to the control it holds.</summary>
        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(value As Boolean)
                _Enabled = value
                If _Control IsNot Nothing Then _Control.Enabled = value
            End Set
        End Property
    End Class

End Namespace
