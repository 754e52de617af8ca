' Stand-in for ComponentFactory.Krypton.Toolkit, written from this repository's callers (columns are the Windows Forms twins).
Namespace ComponentFactory.Krypton.Toolkit

    Partial Public Class KryptonDataGridViewTextBoxColumn
        Inherits DataGridViewTextBoxColumn
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>A panel with a primary header on top, a secondary header at the bottom and a content Panel in between.</summary>
    Partial Public Class KryptonHeaderGroup
        Inherits System.Windows.Forms.Panel
        Private ReadOnly _HeaderPrimary As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleLeft, .Font = New Font(Control.DefaultFont, FontStyle.Bold)}
        Private ReadOnly _HeaderSecondary As New Label With {.Dock = DockStyle.Bottom, .Height = 20, .TextAlign = ContentAlignment.MiddleLeft}
        Public ReadOnly Property Panel As New KryptonPanel With {.Dock = DockStyle.Fill}
        Public ReadOnly Property ValuesPrimary As LabelValues
        Public ReadOnly Property ValuesSecondary As LabelValues

        Public Sub New()
            ValuesPrimary = New LabelValues(_HeaderPrimary)
            ValuesSecondary = New LabelValues(_HeaderSecondary)
            Controls.Add(Panel)
            Controls.Add(_HeaderSecondary)
            Controls.Add(_HeaderPrimary)
        End Sub

        Public Property HeaderVisiblePrimary As Boolean
            Get
                Return _HeaderPrimary.Visible
            End Get
            Set(value As Boolean)
                _HeaderPrimary.Visible = value
            End Set
        End Property

        Public Property HeaderVisibleSecondary As Boolean
            Get
                Return _HeaderSecondary.Visible
            End Get
            Set(value As Boolean)
                _HeaderSecondary.Visible = value
            End Set
        End Property
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>A Windows Forms RichTextBox.</summary>
    Public Class KryptonRichTextBox
        Inherits System.Windows.Forms.RichTextBox
    End Class

End Namespace

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>Check state of a button spec; the numbers match ButtonEnabled (True = checked), which ButtonSpecAny.Checked stores.</summary>
    Public Enum ButtonCheckState
        Checked = 0
        Unchecked = 1
    End Enum

End Namespace
