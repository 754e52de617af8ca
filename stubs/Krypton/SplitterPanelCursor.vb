' Stand-in for ComponentFactory.Krypton.Toolkit, written from this repository's callers: members the FFH-Monitoring controls of part 009 use.
Imports System.Windows.Forms
Namespace ComponentFactory.Krypton.Toolkit
    Partial Public Class KryptonSplitterPanel
        Public Property Cursor As Cursor
            Get
                Return _Panel.Cursor
            End Get
            Set(value As Cursor)
                _Panel.Cursor = value
            End Set
        End Property
        Public Property UseWaitCursor As Boolean
            Get
                Return _Panel.UseWaitCursor
            End Get
            Set(value As Boolean)
                _Panel.UseWaitCursor = value
            End Set
        End Property
    End Class
End Namespace

Namespace ComponentFactory.Krypton.Toolkit
    Partial Public Class KryptonCheckedListBox
        ''' <summary>The palette's border style (callers set a PaletteBorderStyle, not the WinForms one); stored only.</summary>
        Public Shadows Property BorderStyle As PaletteBorderStyle
    End Class
End Namespace
