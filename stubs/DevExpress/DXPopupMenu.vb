' Stand-in for DevExpress WinForms (DXPopupMenu items, super tooltips, DPI helper), written from this repository's callers (part 010); not the vendor's code.

Namespace DevExpress.Utils.DPI

    ''' <summary>Scale factors for a control's DPI; the menus take it as an optional helper.</summary>
    Partial Public Class ScaleHelper
    End Class

End Namespace

Namespace DevExpress.Utils

    ''' <summary>A tooltip made of text items.</summary>
    Partial Public Class SuperToolTip
        Public ReadOnly Property Items As New ToolTipItemCollection

        ''' <summary>The items' texts, one a line.</summary>
        Public Overrides Function ToString() As String
            Return String.Join(Environment.NewLine, Items.Select(Function(i) i.Text))
        End Function
    End Class

    Partial Public Class ToolTipItem
        Public Property Text As String = ""
    End Class

    Partial Public Class ToolTipItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of ToolTipItem)

        Public Overloads Function Add(text As String) As ToolTipItem
            Dim item As New ToolTipItem With {.Text = If(text, "")}
            Add(item)
            Return item
        End Function
    End Class

End Namespace

Namespace DevExpress.Utils.Menu

    Partial Public Class DXMenuItem
        Public Property SuperTip As DevExpress.Utils.SuperToolTip
        Public Property Shortcut As Keys = Keys.None
    End Class

    Partial Public Class DXMenuCheckItem
        Public Sub New()
        End Sub

        Public Sub New(caption As String)
            MyBase.New(caption)
        End Sub

        Public Event CheckedChanged As EventHandler

        Private _Checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _Checked
            End Get
            Set(value As Boolean)
                If _Checked = value Then Return
                _Checked = value
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    Partial Public Class DXSubMenuItem
        Public Sub New()
        End Sub

        Public Sub New(caption As String)
            MyBase.New(caption)
        End Sub
    End Class

    Partial Public Class DXPopupMenu
        Public Sub New()
        End Sub

        Public Sub New(owner As Control, scaleHelper As DevExpress.Utils.DPI.ScaleHelper)
            Me.Owner = owner
        End Sub

        Public Property Owner As Control
    End Class

End Namespace
