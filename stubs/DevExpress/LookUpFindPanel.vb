' Stand-in for DevExpress WinForms (grid look-up popup options, find panel, radio glyph, layout item text mode), written from this repository's callers (part 003); not the vendor's code.

Namespace DevExpress.XtraEditors

    Public Enum PopupFilterMode
        [Default]
        StartsWith
        Contains
    End Enum

    Partial Public Class GridLookUpEdit
        Public ReadOnly Property IsPopupOpen As Boolean
            Get
                Return CType(Inner, ComboBox).DroppedDown
            End Get
        End Property

        Public Sub ClosePopup()
            CType(Inner, ComboBox).DroppedDown = False
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Public Enum GridLookUpSearchMode
        AutoFilter
        AutoSearch
        AutoSuggest
    End Enum

    Partial Public Class RepositoryItemLookUpEditBase
        ''' <summary>The drop-down width in pixels goes to the list; the height is kept.</summary>
        Public Property PopupFormSize As Size
            Get
                Return New Size(Combo.DropDownWidth, Combo.DropDownHeight)
            End Get
            Set(value As Size)
                If value.Width > 0 Then Combo.DropDownWidth = value.Width
                If value.Height > 0 Then Combo.DropDownHeight = value.Height
            End Set
        End Property
        ''' <summary>
        ''' These five options are only stored and nothing in this stub reads them, while in
        ''' DevExpress they set the popup's view, filtering, footer and opening.
        ''' </summary>
        Public Property PopupView As DevExpress.XtraGrid.Views.Grid.GridView
        Public Property PopupFilterMode As DevExpress.XtraEditors.PopupFilterMode
        Public Property ImmediatePopup As Boolean
        Public Property ShowFooter As Boolean
        Public Property SearchMode As GridLookUpSearchMode
    End Class

    Partial Public Class RepositoryItemRadioGroup
        Public Property GlyphAlignment As DevExpress.Utils.HorzAlignment
    End Class

End Namespace

Namespace DevExpress.Data.Filtering
    Public Enum FindPanelParserKind
        [Default]
        Exact
        [Or]
        [And]
    End Enum
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Class ColumnViewOptionsFind
        Public Property ParserKind As DevExpress.Data.Filtering.FindPanelParserKind
    End Class

    Partial Public Class GridView
        Public ReadOnly Property OptionsFind As New ColumnViewOptionsFind
    End Class

End Namespace

Namespace DevExpress.XtraLayout
    Partial Public Class LayoutControlItem
        Public Property TextAlignMode As TextAlignModeItem = TextAlignModeItem.UseParentOptions
    End Class
End Namespace

Namespace DevExpress.XtraLayout
    Partial Public Class LayoutControlGroup
        Public ReadOnly Property OptionsToolTip As New LayoutItemToolTipOptions
    End Class
End Namespace

Namespace DevExpress.Utils
    Partial Public Class ToolTipItemCollection
        Public Function AddSeparator() As ToolTipItem
            ' Adds a plain text item with empty text, where DevExpress adds a separator item.
            Return Add("")
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Partial Public Class CheckEdit
        Private _SuperTip As DevExpress.Utils.SuperToolTip
        Private _SuperTipAnzeige As ToolTip

        ''' <summary>The tooltip's texts show as the check box's WinForms tooltip.</summary>
        Public Property SuperTip As DevExpress.Utils.SuperToolTip
            Get
                Return _SuperTip
            End Get
            Set(value As DevExpress.Utils.SuperToolTip)
                _SuperTip = value
                If _SuperTipAnzeige Is Nothing Then _SuperTipAnzeige = New ToolTip
                _SuperTipAnzeige.SetToolTip(_Box, If(value Is Nothing, "", value.ToString()))
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraLayout
    Partial Public Class BaseLayoutItem
        Public ReadOnly Property Y As Integer
            Get
                Return Location.Y
            End Get
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Partial Public Class CheckEdit
        ''' <summary>The size the check box with its caption needs.</summary>
        Public Function CalcBestSize() As Size
            Return _Box.GetPreferredSize(Size.Empty)
        End Function
    End Class
End Namespace
