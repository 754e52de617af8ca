' Stand-in for the Syncfusion EditControl (code editor), written from this repository's callers (part 010 FilterBar/FilterBarEx); a RichTextBox does the editing.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms.Edit.Enums
Imports Syncfusion.Windows.Forms.Edit.Implementation.Config
Imports Syncfusion.Windows.Forms.Edit.Implementation.Formatting
Imports Syncfusion.Windows.Forms.Edit.Interfaces

Namespace Syncfusion.Windows.Forms
    Public Enum Office2007Theme
        Blue
        Silver
        Black
        Managed
    End Enum
    Public Enum Office2010Theme
        Blue
        Silver
        Black
        Managed
    End Enum
    Public Enum ScrollBarCustomDrawStyles
        None
        Office2007
        Office2010
        Metro
        VS2008
        Office2016
    End Enum
End Namespace

Namespace Syncfusion.Windows.Forms.Tools.Controls.StatusBar
    Public Enum VisualStyle
        [Default]
        Office2007
        Office2010
        Metro
    End Enum
End Namespace

Namespace Syncfusion.Windows.Forms.Edit.Enums
    Public Enum KnownLanguages
        Text
        SQL
        TestLanguage
    End Enum
    Public Enum AutoIndentMode
        None
        Block
        Smart
    End Enum
    Public Enum SelectionModes
        Normal
        Stream
        Block
    End Enum
    Public Enum FormatType
        Text
        Whitespace
        KeyWord
        [String]
        Number
        [Operator]
        Comment
        Variable
        [Function]
    End Enum
End Namespace

Namespace Syncfusion.Windows.Forms.Edit.Interfaces
    Public Interface ILexem
        ReadOnly Property Text As String
        ReadOnly Property Length As Integer
    End Interface
    Public Interface ILexemLine
        ReadOnly Property LineLexems As IList
    End Interface
    Public Interface IContextChoiceController
        ReadOnly Property Items As ContextChoiceItems
        ReadOnly Property IsVisible As Boolean
        ReadOnly Property Images As Dictionary(Of String, Image)
    End Interface

    Public Class ContextChoiceItem
        Public Property Text As String
        Public Property Tooltip As String
        Public Property Image As Image
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class ContextChoiceItems
        Inherits List(Of ContextChoiceItem)
        Public Overloads Sub Add(text As String, Optional image As Image = Nothing)
            Add(text, "", image)
        End Sub
        Public Overloads Sub Add(text As String, tooltip As String, Optional image As Image = Nothing)
            MyBase.Add(New ContextChoiceItem With {.Text = text, .Tooltip = tooltip, .Image = image})
        End Sub
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Edit.Implementation.Formatting
    ''' <summary>How one kind of snippet is drawn; OnCustomDraw lets the caller change the drawn text.</summary>
    Public Class Format
        Public Property Name As String
        Public Property Font As Font = New Font("Courier New", 10)
        Public Property ForeColor As Color = Color.Black
        Public Event OnCustomDraw(sender As Object, e As CustomSnippetDrawEventArgs)
        Friend Function Draw(text As String) As String
            Dim e As New CustomSnippetDrawEventArgs With {.Text = text}
            RaiseEvent OnCustomDraw(Me, e)
            Return e.Text
        End Function
    End Class

    ''' <summary>The formats of one language, by kind.</summary>
    Public Class FormatManager
        Private ReadOnly _Formats As New Dictionary(Of String, Format)(StringComparer.OrdinalIgnoreCase)
        Public Property Name As String
        Default Public ReadOnly Property Item(kind As FormatType) As Format
            Get
                Return Item(kind.ToString())
            End Get
        End Property
        Default Public ReadOnly Property Item(name As String) As Format
            Get
                Dim f As Format = Nothing
                If Not _Formats.TryGetValue(name, f) Then
                    f = New Format With {.Name = name}
                    _Formats.Add(name, f)
                End If
                Return f
            End Get
        End Property
        Friend Function Has(name As String) As Boolean
            Return _Formats.ContainsKey(name)
        End Function
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Edit.Implementation.Config
    Public Class AutoReplaceTrigger
        Public Sub New(from As String, [to] As String)
            Me.From = from : Me.To = [to]
        End Sub
        Public ReadOnly Property From As String
        Public ReadOnly Property [To] As String
    End Class

    Public Class Split
        Public Sub New(text As String)
            Me.Text = text
        End Sub
        Public ReadOnly Property Text As String
    End Class

    ''' <summary>A language: its formats (by name), file extensions, auto-replace triggers and splits.</summary>
    Public Class ConfigLanguage
        Inherits FormatManager
        Public ReadOnly Property Extensions As New List(Of String)
        Public ReadOnly Property AutoReplaceTriggers As New List(Of AutoReplaceTrigger)
        Public ReadOnly Property Splits As New List(Of Split)
        Public ReadOnly Property Keywords As New List(Of String)
    End Class

    ''' <summary>Holds the languages read from a configuration XML (&lt;ConfigLanguage name=...&gt; with &lt;format name=... Font=... FontColor=...&gt; and &lt;lexem BeginBlock=... Type="KeyWord"&gt;).</summary>
    Public Class Config
        Friend ReadOnly Languages As New Dictionary(Of String, ConfigLanguage)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' Only format fonts, format colours and the BeginBlock text of KeyWord lexems are read;
        ''' the rest of the lexem grammar is ignored. Only ApplyConfiguration takes anything from a
        ''' format here: the "Text" format's font. No text is ever coloured by kind, whereas
        ''' Syncfusion's configuration drives the editor's syntax highlighting.
        ''' </summary>
        Public Sub Open(doc As System.Xml.XmlDocument)
            For Each ln As System.Xml.XmlElement In doc.GetElementsByTagName("ConfigLanguage")
                Dim lang As New ConfigLanguage With {.Name = ln.GetAttribute("name")}
                For Each fe As System.Xml.XmlElement In ln.GetElementsByTagName("format")
                    Dim f = lang(fe.GetAttribute("name"))
                    Dim family = fe.GetAttribute("Font"), size = fe.GetAttribute("FontSize"), col = fe.GetAttribute("FontColor")
                    Dim sz As Single = 10
                    If size <> "" Then Single.TryParse(size, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, sz)
                    If family <> "" Then f.Font = New Font(family, sz)
                    If col <> "" Then
                        Try
                            f.ForeColor = ColorTranslator.FromHtml(col)
                        Catch ex As Exception
                        End Try
                    End If
                Next
                For Each le As System.Xml.XmlElement In ln.GetElementsByTagName("lexem")
                    If String.Equals(le.GetAttribute("Type"), "KeyWord", StringComparison.OrdinalIgnoreCase) AndAlso le.GetAttribute("BeginBlock") <> "" Then lang.Keywords.Add(le.GetAttribute("BeginBlock"))
                Next
                Languages(lang.Name) = lang
            Next
        End Sub

        Friend Function GetLanguage(name As String) As ConfigLanguage
            Dim l As ConfigLanguage = Nothing
            If Not Languages.TryGetValue(name, l) Then
                l = New ConfigLanguage With {.Name = name}
                Languages.Add(name, l)
            End If
            Return l
        End Function
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Edit
    Public Enum ScrollMode
        Disabled
        Enabled
        Auto
        Immediate
    End Enum

    Public Class CustomSnippetDrawEventArgs
        Inherits EventArgs
        Public Property Text As String
    End Class

    Public Class ContextPromptCloseEventArgs
        Inherits EventArgs
        Public Property Selected As Boolean
    End Class

    Public Class ContextPromptUpdateEventArgs
        Inherits EventArgs
        Public ReadOnly Property List As New List(Of KeyValuePair(Of String, String))
        Public Sub AddPrompt(prompt As String, description As String)
            List.Add(New KeyValuePair(Of String, String)(prompt, description))
        End Sub
    End Class

    Public Class KeyBinder
        Private ReadOnly _Bindings As New Dictionary(Of Keys, String)
        ''' <summary>
        ''' Bindings here are only recorded. No key handling in this stub looks them up, so a bound
        ''' key runs no command, unlike Syncfusion's KeyBinder, which runs the command bound to the
        ''' key.
        ''' </summary>
        Public Sub BindToCommand(keys As Keys, command As String)
            _Bindings(keys) = command
        End Sub
        Public Sub RemoveBinding(keys As Keys)
            _Bindings.Remove(keys)
        End Sub
        Public Function IsBound(keys As Keys) As Boolean
            Return _Bindings.ContainsKey(keys)
        End Function
    End Class

    Public Class StatusBarPanelSettings
        Public Property Width As Integer
    End Class

    Public Class StatusBarSettings
        Public ReadOnly Property CoordsPanel As New StatusBarPanelSettings
        Public ReadOnly Property EncodingPanel As New StatusBarPanelSettings
        Public ReadOnly Property FileNamePanel As New StatusBarPanelSettings
        Public ReadOnly Property InsertPanel As New StatusBarPanelSettings
        Public ReadOnly Property StatusPanel As New StatusBarPanelSettings
        Public ReadOnly Property TextPanel As New StatusBarPanelSettings
        Public Property Offcie2007ColorScheme As Office2007Theme
        Public Property Offcie2010ColorScheme As Office2010Theme
        Public Property VisualStyle As Syncfusion.Windows.Forms.Tools.Controls.StatusBar.VisualStyle
    End Class

    Friend Class Lexem
        Implements ILexem
        Public Sub New(text As String)
            Me.Text = text
        End Sub
        Public ReadOnly Property Text As String Implements ILexem.Text
        Public ReadOnly Property Length As Integer Implements ILexem.Length
            Get
                Return Text.Length
            End Get
        End Property
    End Class

    Friend Class LexemLine
        Implements ILexemLine
        Public ReadOnly Property LineLexems As IList Implements ILexemLine.LineLexems
        Public Sub New(text As String)
            Dim l As New ArrayList
            ' Lexems here are runs of word characters plus every other single character, a space
            ' included, whatever the language configuration says. Syncfusion's lexems follow the
            ' lexer rules of the configured language.
            For Each m As Match In Regex.Matches(text, "\w+|.", RegexOptions.Singleline)
                l.Add(New Lexem(m.Value))
            Next
            LineLexems = l
        End Sub
    End Class

    ''' <summary>The completion list: a list box dropped below the caret; a pick replaces the word being typed.</summary>
    Public Class ContextChoiceController
        Implements IContextChoiceController
        Private ReadOnly _Edit As EditControl
        Private _Drop As ChoiceDropDown
        Private _List As ListBox
        Friend Sub New(edit As EditControl)
            _Edit = edit
        End Sub
        Public ReadOnly Property Items As New ContextChoiceItems Implements IContextChoiceController.Items
        Public ReadOnly Property Images As New Dictionary(Of String, Image) Implements IContextChoiceController.Images
        Public ReadOnly Property IsVisible As Boolean Implements IContextChoiceController.IsVisible
            Get
                Return _Drop IsNot Nothing AndAlso _Drop.Visible
            End Get
        End Property
        Public Sub AddImage(key As String, image As Image)
            Images(key) = image
        End Sub
        Friend Sub Show()
            Close(DialogResult.None)
            If Items.Count = 0 Then Return
            _List = New ListBox With {.IntegralHeight = True, .Width = 200, .Height = Math.Min(10, Items.Count) * 16 + 4}
            ' The list box shows only each item's text (ToString). Item images, the Images
            ' dictionary and tooltips are never displayed, whereas Syncfusion's completion list
            ' shows item images and tooltips.
            _List.Items.AddRange(Items.ToArray())
            _List.SelectedIndex = 0
            AddHandler _List.DoubleClick, Sub() Pick()
            AddHandler _List.KeyDown, Sub(o, e)
                                          If e.KeyCode = Keys.Enter Then Pick() : e.Handled = True
                                          If e.KeyCode = Keys.Escape Then Close(DialogResult.Cancel)
                                      End Sub
            AddHandler _List.KeyPress, Sub(o, e) Weiterschreiben(e)
            _Drop = New ChoiceDropDown With {.AutoClose = True}
            _Drop.Items.Add(New ToolStripControlHost(_List) With {.AutoSize = False, .Size = _List.Size})
            ' below the caret's line, or above it where the screen ends below (the list would cover the line typed in)
            Dim Caret = _Edit.GetPositionFromCharIndex(_Edit.SelectionStart)
            If _Edit.PointToScreen(Caret).Y + _Edit.Font.Height + _List.Height + 4 <= Screen.FromControl(_Edit).WorkingArea.Bottom Then
                _Drop.Show(_Edit, Caret + New Size(0, _Edit.Font.Height))
            Else
                _Drop.Show(_Edit, Caret, ToolStripDropDownDirection.AboveRight)
            End If
            _List.Focus()
        End Sub
        ''' <summary>Typing goes on in the editor while the list is open: the list selects the first item that starts with
        ''' the word; a character that ends the word closes it (and "." or a space asks anew, as in the editor).</summary>
        Private Sub Weiterschreiben(e As KeyPressEventArgs)
            If Char.IsControl(e.KeyChar) AndAlso e.KeyChar <> ChrW(Keys.Back) Then Return
            e.Handled = True
            If e.KeyChar <> ChrW(Keys.Back) Then
                _Edit.SelectedText = e.KeyChar
            ElseIf _Edit.SelectionStart > 0 Then
                _Edit.Select(_Edit.SelectionStart - 1, 1)
                _Edit.SelectedText = ""
            End If
            If Not (Char.IsLetterOrDigit(e.KeyChar) OrElse e.KeyChar = "_"c OrElse e.KeyChar = ChrW(Keys.Back)) Then
                Close(DialogResult.Cancel)
                If e.KeyChar = "."c OrElse e.KeyChar = " "c Then _Edit.BeginInvoke(New Action(AddressOf _Edit.ShowContextChoice))
                Return
            End If
            Dim word = _Edit.Text.Substring(_Edit.CurrentWordStart, _Edit.SelectionStart - _Edit.CurrentWordStart)
            Dim i = Items.FindIndex(Function(it) it.Text.StartsWith(word, StringComparison.OrdinalIgnoreCase))
            If i >= 0 Then _List.SelectedIndex = i
        End Sub
        Friend Sub Pick()
            Dim it = TryCast(_List?.SelectedItem, ContextChoiceItem)
            If it IsNot Nothing Then _Edit.ReplaceCurrentWord(it.Text)
            Close(If(it Is Nothing, DialogResult.Cancel, DialogResult.OK))
        End Sub
        Friend Sub Close(result As DialogResult)
            If _Drop Is Nothing Then Return
            Dim d = _Drop
            _Drop = Nothing
            d.Release()
            d.Close()
            ' Disposed once the key that closed it is handled (its char and key-up still go to the list); typing goes on in the editor.
            _Edit.BeginInvoke(New Action(AddressOf d.Dispose))
            _Edit.Focus()
            _Edit.OnChoiceClosed(Me, result)
        End Sub
        ''' <summary>The drop-down holds the keyboard while open (Mono): it leaves the list's keys to the list, whose Enter picks;
        ''' closing lets the keyboard go (Mono keeps it on a drop-down closed by Close, and a disposed one ended the program).</summary>
        Private Class ChoiceDropDown
            Inherits ToolStripDropDown
            Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
                If {Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Enter, Keys.Escape}.Contains(keyData) Then Return False
                Return MyBase.ProcessDialogKey(keyData)
            End Function
            Friend Sub Release()
                MyBase.ProcessDialogKey(Keys.Escape)
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' Code editor over a RichTextBox. Lines and columns are 1-based like the callers use them;
    ''' Ctrl+Space or a typed "." / space asks for the completion list, "(" for the prompt.
    ''' </summary>
    Public Class EditControl
        Inherits RichTextBox
        Implements ISupportInitialize

        Private _Config As New Config
        Private _Language As ConfigLanguage
        Private ReadOnly _Tip As New ToolTip

        Public Event ContextChoiceBeforeOpen(sender As Object, e As CancelEventArgs)
        Public Event ContextChoiceOpen(controller As IContextChoiceController)
        Public Event ContextChoiceClose(controller As IContextChoiceController, dialogResult As DialogResult)
        Public Event ContextPromptBeforeOpen(sender As Object, e As CancelEventArgs)
        Public Event ContextPromptOpen(sender As Object, e As ContextPromptUpdateEventArgs)
        Public Event ContextPromptClose(sender As Object, e As ContextPromptCloseEventArgs)

        Public Sub New()
            AcceptsTab = True
            DetectUrls = False
            ContextChoiceController = New ContextChoiceController(Me)
            _Language = _Config.GetLanguage("Text")
        End Sub

        Public ReadOnly Property ContextChoiceController As ContextChoiceController
        Public ReadOnly Property KeyBinder As New KeyBinder
        Public ReadOnly Property StatusBarSettings As New StatusBarSettings

        Public Property Configurator As Config
            Get
                Return _Config
            End Get
            Set(value As Config)
                _Config = If(value, New Config)
            End Set
        End Property

        Public ReadOnly Property Language As ConfigLanguage
            Get
                Return _Language
            End Get
        End Property

        Public ReadOnly Property Languages As IEnumerable(Of FormatManager)
            Get
                Return _Config.Languages.Values.Cast(Of FormatManager)().ToList()
            End Get
        End Property

        Public Sub ApplyConfiguration(language As KnownLanguages)
            ApplyConfiguration(language.ToString())
        End Sub

        Public Sub ApplyConfiguration(name As String)
            _Language = _Config.GetLanguage(name)
            Dim f = _Language("Text")
            If f IsNot Nothing AndAlso f.Font IsNot Nothing Then Font = f.Font
        End Sub

#Region "caret and text"
        Public ReadOnly Property CurrentLine As Integer
            Get
                Return GetLineFromCharIndex(SelectionStart) + 1
            End Get
        End Property

        Public ReadOnly Property CurrentColumn As Integer
            Get
                Return SelectionStart - GetFirstCharIndexFromLine(CurrentLine - 1) + 1
            End Get
        End Property

        ''' <summary>X = column, Y = line, both 1-based.</summary>
        Public Property CurrentPosition As Point
            Get
                Return New Point(CurrentColumn, CurrentLine)
            End Get
            Set(value As Point)
                SelectionStart = CharIndex(value.Y, value.X)
                SelectionLength = 0
            End Set
        End Property

        Private Function CharIndex(line As Integer, column As Integer) As Integer
            Dim ln = Math.Max(0, Math.Min(line - 1, Math.Max(0, Lines.Length - 1)))
            Dim first = GetFirstCharIndexFromLine(ln)
            If first < 0 Then Return TextLength
            Dim len = If(ln < Lines.Length, Lines(ln).Length, 0)
            Return first + Math.Max(0, Math.Min(column - 1, len))
        End Function

        Public Sub InsertText(line As Integer, column As Integer, text As String)
            Ersetzen(CharIndex(line, column), 0, text)
        End Sub

        ''' <summary>Replaces a stretch of the text and puts the caret after the new part.</summary>
        Private Sub Ersetzen(start As Integer, length As Integer, neu As String)
            Text = Text.Remove(start, length).Insert(start, neu)
            SelectionStart = start + neu.Length
            SelectionLength = 0
        End Sub

        Public Sub MoveToBeginning()
            SelectionStart = 0
            SelectionLength = 0
        End Sub

        Public Function GetLine(line As Integer) As ILexemLine
            Dim ln = line - 1
            Return New LexemLine(If(ln >= 0 AndAlso ln < Lines.Length, Lines(ln), ""))
        End Function

        Public Sub ReplaceAll(find As String, matchCase As Boolean, replaceWith As String)
            ReplaceAll(find, matchCase, False, False, replaceWith)
        End Sub

        Public Sub ReplaceAll(find As String, matchCase As Boolean, matchWholeWord As Boolean, searchHiddenText As Boolean, replaceWith As String)
            If String.IsNullOrEmpty(find) Then Return
            Dim pattern = Regex.Escape(find)
            If matchWholeWord Then pattern = "\b" & pattern & "\b"
            Dim caret = SelectionStart
            Dim result = Regex.Replace(Text, pattern, replaceWith.Replace("$", "$$"), If(matchCase, RegexOptions.None, RegexOptions.IgnoreCase))
            If result <> Text Then
                Text = result
                SelectionStart = Math.Min(caret, TextLength)
            End If
        End Sub

        Public Sub FlushChanges()
        End Sub

        Friend Sub ReplaceCurrentWord(word As String)
            Dim start = CurrentWordStart
            Ersetzen(start, CurrentWordEnd(start) - start, word)
        End Sub

        Friend Function CurrentWordStart() As Integer
            Dim start = SelectionStart
            Do While start > 0 AndAlso (Char.IsLetterOrDigit(Text(start - 1)) OrElse Text(start - 1) = "_"c)
                start -= 1
            Loop
            Return start
        End Function

        Private Function CurrentWordEnd(start As Integer) As Integer
            Dim e = start
            Do While e < TextLength AndAlso (Char.IsLetterOrDigit(Text(e)) OrElse Text(e) = "_"c)
                e += 1
            Loop
            Return e
        End Function

        Friend Sub OnChoiceClosed(controller As ContextChoiceController, result As DialogResult)
            RaiseEvent ContextChoiceClose(controller, result)
        End Sub
#End Region

#Region "completion and prompts"
        ''' <summary>Asks the host whether to open the completion list at the caret, and opens it with the items the host adds.</summary>
        Public Sub ShowContextChoice()
            Dim e As New CancelEventArgs(False)
            RaiseEvent ContextChoiceBeforeOpen(Me, e)
            If e.Cancel Then Return
            ContextChoiceController.Items.Clear()
            RaiseEvent ContextChoiceOpen(ContextChoiceController)
            ContextChoiceController.Show()
        End Sub

        ''' <summary>Asks the host for prompts for the word before the caret and shows them as a tip.</summary>
        Public Sub ShowContextPrompt()
            Dim e As New CancelEventArgs(False)
            RaiseEvent ContextPromptBeforeOpen(Me, e)
            If e.Cancel Then Return
            Dim u As New ContextPromptUpdateEventArgs
            RaiseEvent ContextPromptOpen(Me, u)
            If u.List.Count = 0 Then Return
            ' Prompts appear as a plain tooltip under the caret that hides itself after five
            ' seconds. Syncfusion shows them in a context prompt popup instead.
            _Tip.Show(String.Join(Environment.NewLine, u.List.Select(Function(p) p.Key & If(p.Value = "", "", " - " & p.Value))), Me, GetPositionFromCharIndex(SelectionStart) + New Size(0, Font.Height), 5000)
        End Sub

        ''' <summary>A click gives the editor the keyboard focus, as the editor does. Mono sets none on a click when the
        ''' editor is already its container's active control (so after a message box, typed keys reached no control).</summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If Not Focused Then
                Dim Caret = SelectionStart
                Focus()
                ' The first focus selects the whole text (TextBoxBase); the click keeps the caret where it put it.
                Me.Select(Caret, 0)
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.Space AndAlso e.Control Then
                e.Handled = True
                e.SuppressKeyPress = True
                ShowContextChoice()
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled Then Return
            If e.KeyChar = "("c Then
                BeginInvoke(New Action(AddressOf ShowContextPrompt))
            ElseIf e.KeyChar = "."c OrElse e.KeyChar = " "c Then
                _Tip.Hide(Me)
                Dim closing As New ContextPromptCloseEventArgs
                RaiseEvent ContextPromptClose(Me, closing)
                BeginInvoke(New Action(AddressOf ShowContextChoice))
            End If
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If UseAutoreplaceTriggers AndAlso _Language IsNot Nothing AndAlso Not _Replacing Then
                For Each t In _Language.AutoReplaceTriggers
                    Dim i = SelectionStart - t.From.Length
                    If i >= 0 AndAlso i + t.From.Length <= TextLength AndAlso Text.Substring(i, t.From.Length) = t.From Then
                        _Replacing = True
                        Ersetzen(i, t.From.Length, t.To)
                        _Replacing = False
                        Exit For
                    End If
                Next
            End If
            MyBase.OnTextChanged(e)
        End Sub
        Private _Replacing As Boolean
#End Region

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region "look and options (kept as set)"
        ''' <summary>
        ''' Properties in this region are only stored and returned; nothing in this stub reads them,
        ''' except UseAutoreplaceTriggers. ShowLineNumbers therefore draws no line numbers,
        ''' ScrollPosition does not scroll, and the ContextChoice colours leave the list's default
        ''' colours unchanged, whereas Syncfusion's control renders each of these settings.
        ''' </summary>
        Public Property AllowZoom As Boolean
        Public Property AutoValidate As AutoValidate
        Public Property ChangedLinesMarkingLineColor As Color
        Public Property CodeSnipptSize As Size
        Public Property ContextChoiceBackColor As Color
        Public Property ContextChoiceBorderColor As Color
        Public Property ContextChoiceForeColor As Color
        Public Property ContextPromptBackgroundBrush As Syncfusion.Drawing.BrushInfo
        Public Property ContextTooltipBackgroundBrush As Syncfusion.Drawing.BrushInfo
        Public Property IndicatorMarginBackColor As Color
        Public Property LineNumbersColor As Color
        Public Property LineNumbersFont As Font
        Public Property MarkChangedLines As Boolean
        Public Property RenderRightToLeft As Boolean
        Public Property ScrollPosition As Point
        Public Property SelectionTextColor As Color
        Public Property ShowEndOfLine As Boolean
        Public Property UseXPStyleBorder As Boolean
        Public Property UseXPStyle As Boolean
        Public Property VisualColumn As Integer
        Public Property VScrollMode As ScrollMode = ScrollMode.Enabled
        Public Property ScrollVisualStyle As ScrollBarCustomDrawStyles
        Public Property GraphicsTextRenderingHint As System.Drawing.Text.TextRenderingHint
        Public Property AutoIndentMode As AutoIndentMode
        Public Property SelectionMode As SelectionModes
        Public Property AllowDeleteReadOnlyRegion As Boolean
        Public Property AutoCompleteSingleLexem As Boolean
        Public Property AutoSave As Boolean
        Public Property ContextMenuEnabled As Boolean = True
        Public Property EnableBlockSelection As Boolean
        ''' <summary>
        ''' Stored only. Typing while the list is open moves the selection to the first item that
        ''' starts with the word, and never hides items that don't match. Syncfusion's control
        ''' filters the list down to the matching items when this is set.
        ''' </summary>
        Public Property FilterAutoCompleteItems As Boolean
        Public Property InsertDroppedFileIntoText As Boolean
        Public Property MarkLineWrapping As Boolean
        Public Property SaveOnClose As Boolean
        Public Property ShowHorizontalScroller As Boolean
        Public Property ShowHorizontalSplitters As Boolean
        Public Property ShowVerticalScroller As Boolean = True
        Public Property ShowVerticalSplitters As Boolean
        Public Property ShowIndicatorMargin As Boolean
        Public Property ShowLineNumbers As Boolean
        Public Property ShowOutliningCollapsers As Boolean
        Public Property ShowSelectionMargin As Boolean
        Public Property TransparentSelection As Boolean
        Public Property UseAutoreplaceTriggers As Boolean
#End Region
    End Class
End Namespace
