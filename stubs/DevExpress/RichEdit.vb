' Stand-in for DevExpress (the rich text editor, its bar commands, check buttons and bar dock controls), written from this repository's callers.
Imports System.Text.RegularExpressions

Namespace DevExpress.XtraBars

    Partial Public Class BarManager
        Implements DevExpress.Utils.Menu.IDXMenuManager, System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
        Public ReadOnly Property DockControls As New List(Of BarDockControl)
        Public Property MaxItemId As Integer
        Public Sub ShowPopupMenu(menu As DevExpress.Utils.Menu.DXPopupMenu, control As Control, pos As Point) Implements DevExpress.Utils.Menu.IDXMenuManager.ShowPopupMenu
            DevExpress.Utils.Menu.StandardMenuManager.Default.ShowPopupMenu(menu, control, pos)
        End Sub
    End Class

    ''' <summary>The place at a form's edge where bars dock.</summary>
    Public Class BarDockControl
        Inherits Control
        Public Property Manager As BarManager
    End Class

    ''' <summary>Whether a bar link starts a group, as the designer stores it.</summary>
    Public Class LinkPersistInfo
        Private ReadOnly _Link As BarItemLink
        Friend Sub New(link As BarItemLink)
            _Link = link
        End Sub
        Public Property BeginGroup As Boolean
            Get
                Return _Link.BeginGroup
            End Get
            Set(value As Boolean)
                _Link.BeginGroup = value
            End Set
        End Property
    End Class

    Partial Public Class Bar
        Public Sub New()
            Me.New(Nothing, "")
        End Sub
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property Text As String = ""
        ''' <summary>
        ''' Each call builds a new list of wrappers over the current links, so items added to the
        ''' returned list reach no bar. Only BeginGroup set through a wrapper from this list reaches
        ''' its link. This is unlike DevExpress, whose LinksPersistInfo collection adds the links
        ''' given to it.
        ''' </summary>
        Public ReadOnly Property LinksPersistInfo As List(Of LinkPersistInfo)
            Get
                Return ItemLinks.Select(Function(l) New LinkPersistInfo(l)).ToList()
            End Get
        End Property
    End Class

    Partial Public Class BarItemLinkCollection
        Public Overloads Function Add(item As BarItem, beginGroup As Boolean) As BarItemLink
            Dim link = Add(item)
            link.BeginGroup = beginGroup
            Return link
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>A button that stays pressed; buttons with the same GroupIndex (not 0) in one parent exclude each other.</summary>
    Public Class CheckButton
        Inherits SimpleButton
        Private _Checked As Boolean
        Public Property GroupIndex As Integer
        Public Event CheckedChanged As EventHandler

        Public Property Checked As Boolean
            Get
                Return _Checked
            End Get
            Set(value As Boolean)
                If value = _Checked Then Return
                _Checked = value
                FlatStyle = If(value, FlatStyle.Flat, FlatStyle.Standard)
                If value AndAlso GroupIndex <> 0 AndAlso Parent IsNot Nothing Then
                    For Each other In Parent.Controls.OfType(Of CheckButton)()
                        If other IsNot Me AndAlso other.GroupIndex = GroupIndex Then other.Checked = False
                    Next
                End If
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            Checked = If(GroupIndex <> 0, True, Not Checked)
            MyBase.OnClick(e)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraRichEdit.Export.Html
    Public Enum ExportRootTag
        Html
        Body
    End Enum
    Public Enum CssPropertiesExportType
        Style
        Link
        Inline
    End Enum
    Public Enum HtmlNumberingListExportFormat
        HtmlFormat
        PlainTextFormat
    End Enum
End Namespace

Namespace DevExpress.XtraRichEdit.Export
    Public Class HtmlDocumentExporterOptions
        Public Property ExportRootTag As Html.ExportRootTag = Html.ExportRootTag.Html
        Public Property CssPropertiesExportType As Html.CssPropertiesExportType = Html.CssPropertiesExportType.Style
        Public Property HtmlNumberingListExportFormat As Html.HtmlNumberingListExportFormat = Html.HtmlNumberingListExportFormat.HtmlFormat
        Public Property DefaultCharacterPropertiesExportToCss As Boolean = True
    End Class
End Namespace

Namespace DevExpress.XtraRichEdit

    Public Enum RichEditRulerVisibility
        Auto
        Visible
        Hidden
    End Enum

    Public Enum RichEditViewType
        Simple
        Draft
        PrintLayout
    End Enum

    Public Class RulerOptions
        Public Property Visibility As RichEditRulerVisibility = RichEditRulerVisibility.Auto
    End Class

    Public Class ExportOptions
        Public ReadOnly Property Html As New Export.HtmlDocumentExporterOptions
    End Class

    Public Class RichEditControlOptions
        Public ReadOnly Property HorizontalRuler As New RulerOptions
        Public ReadOnly Property VerticalRuler As New RulerOptions
        Public ReadOnly Property Export As New ExportOptions
    End Class

    ''' <summary>A rich text editor on RichTextBox. HtmlText shows the HTML's text (paragraphs and line breaks kept);
    ''' while the text is unchanged it returns the HTML that was set, after an edit it is built from the paragraphs.</summary>
    Public Class RichEditControl
        Inherits RichTextBox
        Private _Html As String = ""
        Private _HtmlAlsText As String = ""

        ''' <summary>
        ''' The ruler options and ActiveViewType below only hold their values: the RichTextBox shows
        ''' neither rulers nor a page layout, unlike DevExpress, which draws them.
        ''' </summary>
        Public ReadOnly Property Options As New RichEditControlOptions
        Public Property MenuManager As DevExpress.Utils.Menu.IDXMenuManager
        Public Property ActiveViewType As RichEditViewType = RichEditViewType.PrintLayout

        ''' <summary>
        ''' Only ExportRootTag of the export options is read. After an edit the HTML holds plain
        ''' paragraphs, so bold, italic, underline, bullets and indents set with the command items
        ''' are lost. This is unlike DevExpress, which exports that formatting as
        ''' CssPropertiesExportType chooses.
        ''' </summary>
        Public Property HtmlText As String
            Get
                If Text <> _HtmlAlsText Then
                    _Html = String.Concat(Text.Replace(vbCr, "").Split(ChrW(10)).Select(Function(z) "<p>" & Net.WebUtility.HtmlEncode(z) & "</p>"))
                    _HtmlAlsText = Text
                End If
                Dim body = Regex.Match(_Html, "<body[^>]*>(.*)</body>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                Dim inhalt = If(body.Success, body.Groups(1).Value, _Html)
                If Options.Export.Html.ExportRootTag = Export.Html.ExportRootTag.Body Then Return "<body>" & inhalt & "</body>"
                Return "<html><head></head><body>" & inhalt & "</body></html>"
            End Get
            Set(value As String)
                _Html = If(value, "")
                Dim t = Regex.Replace(_Html, "<head.*?</head>|<script.*?</script>|<style.*?</style>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                t = Regex.Replace(t, "[\r\n]+", " ")
                t = Regex.Replace(t, "<br\s*/?>|</p>|</div>|</li>|</h\d>", vbLf, RegexOptions.IgnoreCase)
                t = Net.WebUtility.HtmlDecode(Regex.Replace(t, "<[^>]+>", "")).TrimEnd(ChrW(10))
                Text = t
                _HtmlAlsText = Text
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraRichEdit.UI

    ''' <summary>A bar button that runs an editing command on the controller's editor.</summary>
    Public MustInherit Class RichEditCommandBarItem
        Inherits DevExpress.XtraBars.BarButtonItem
        Protected Sub New(manager As DevExpress.XtraBars.BarManager, caption As String)
            MyBase.New(manager, caption)
        End Sub
        Public Property Control As RichEditControl
        Protected MustOverride Sub Ausfuehren(editor As RichEditControl)
        Public Overrides Sub PerformClick()
            MyBase.PerformClick()
            If Enabled AndAlso Control IsNot Nothing Then Ausfuehren(Control)
        End Sub
        Protected Shared Sub Schalte(editor As RichEditControl, stil As FontStyle)
            ' When the selection mixes fonts, the whole selection takes the control's font with
            ' the one style flipped. This is unlike DevExpress, which toggles the style and keeps
            ' each run's own font.
            Dim f = If(editor.SelectionFont, editor.Font)
            editor.SelectionFont = New Font(f, f.Style Xor stil)
        End Sub
    End Class

    Public Class UndoItem
        Inherits RichEditCommandBarItem
        Public Sub New(manager As DevExpress.XtraBars.BarManager)
            MyBase.New(manager, "Undo")
        End Sub
        Protected Overrides Sub Ausfuehren(editor As RichEditControl)
            editor.Undo()
        End Sub
    End Class

    Public Class RedoItem
        Inherits RichEditCommandBarItem
        Public Sub New(manager As DevExpress.XtraBars.BarManager)
            MyBase.New(manager, "Redo")
        End Sub
        Protected Overrides Sub Ausfuehren(editor As RichEditControl)
            editor.Redo()
        End Sub
    End Class

    Public Class ToggleFontBoldItem
        Inherits RichEditCommandBarItem
        Public Sub New(manager As DevExpress.XtraBars.BarManager)
            MyBase.New(manager, "Bold")
        End Sub
        Protected Overrides Sub Ausfuehren(editor As RichEditControl)
            Schalte(editor, FontStyle.Bold)
        End Sub
    End Class

    Public Class ToggleFontItalicItem
        Inherits RichEditCommandBarItem
        Public Sub New(manager As DevExpress.XtraBars.BarManager)
            MyBase.New(manager, "Italic")
        End Sub
        Protected Overrides Sub Ausfuehren(editor As RichEditControl)
            Schalte(editor, FontStyle.Italic)
        End Sub
    End Class

    Public Class ToggleFontUnderlineItem
        Inherits RichEditCommandBarItem
        Public Sub New(manager As DevExpress.XtraBars.BarManager)
            MyBase.New(manager, "Underline")
        End Sub
        Protected Overrides Sub Ausfuehren(editor As RichEditControl)
            Schalte(editor, FontStyle.Underline)
        End Sub
    End Class

    Public Class ToggleBulletedListItem
        Inherits RichEditCommandBarItem
        Public Sub New(manager As DevExpress.XtraBars.BarManager)
            MyBase.New(manager, "Bullets")
        End Sub
        Protected Overrides Sub Ausfuehren(editor As RichEditControl)
            editor.SelectionBullet = Not editor.SelectionBullet
        End Sub
    End Class

    ''' <summary>
    ''' Numbering toggles bullets here, since it inherits the bulleted command, unlike DevExpress,
    ''' which makes a numbered list.
    ''' </summary>
    Public Class ToggleNumberingListItem
        Inherits ToggleBulletedListItem
        Public Sub New(manager As DevExpress.XtraBars.BarManager)
            MyBase.New(manager)
            Caption = "Numbering"
        End Sub
    End Class

    Public Class IncreaseIndentItem
        Inherits RichEditCommandBarItem
        Public Sub New(manager As DevExpress.XtraBars.BarManager)
            MyBase.New(manager, "Increase Indent")
        End Sub
        Protected Overrides Sub Ausfuehren(editor As RichEditControl)
            editor.SelectionIndent += 20
        End Sub
    End Class

    Public Class DecreaseIndentItem
        Inherits RichEditCommandBarItem
        Public Sub New(manager As DevExpress.XtraBars.BarManager)
            MyBase.New(manager, "Decrease Indent")
        End Sub
        Protected Overrides Sub Ausfuehren(editor As RichEditControl)
            editor.SelectionIndent = Math.Max(0, editor.SelectionIndent - 20)
        End Sub
    End Class

    ''' <summary>Asks for an address and puts it in place of the selection.</summary>
    Public Class InsertHyperlinkItem
        Inherits RichEditCommandBarItem
        Public Sub New(manager As DevExpress.XtraBars.BarManager)
            MyBase.New(manager, "Hyperlink")
        End Sub
        ''' <summary>
        ''' The typed address replaces the selection as plain text, unlike DevExpress, which opens
        ''' its hyperlink dialog and inserts a link that keeps the selected text.
        ''' </summary>
        Protected Overrides Sub Ausfuehren(editor As RichEditControl)
            Dim adresse = Microsoft.VisualBasic.Interaction.InputBox("Adresse:", Caption, editor.SelectedText)
            If adresse <> "" Then editor.SelectedText = adresse
        End Sub
    End Class

    Public Class ClearFormattingItem
        Inherits RichEditCommandBarItem
        Public Sub New(manager As DevExpress.XtraBars.BarManager)
            MyBase.New(manager, "Clear Formatting")
        End Sub
        Protected Overrides Sub Ausfuehren(editor As RichEditControl)
            editor.SelectionFont = editor.Font
            editor.SelectionBullet = False
            editor.SelectionIndent = 0
        End Sub
    End Class

    ''' <summary>Binds command bar items to an editor.</summary>
    Public Class RichEditBarController
        Inherits System.ComponentModel.Component
        Private _Control As RichEditControl

        Public Sub New(container As System.ComponentModel.IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property BarItems As New List(Of DevExpress.XtraBars.BarItem)

        Public Property Control As RichEditControl
            Get
                Return _Control
            End Get
            Set(value As RichEditControl)
                _Control = value
                For Each item In BarItems.OfType(Of RichEditCommandBarItem)()
                    item.Control = value
                Next
            End Set
        End Property
    End Class

End Namespace
