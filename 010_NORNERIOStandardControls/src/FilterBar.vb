' An SQL filter entry control that keeps its text either in a plain text box (txt_Filter) or in a
' Syncfusion edit control with SQL highlighting, and FilterText always reads whichever one is
' active. Apply or Enter sorts the text by its start: CMD: and CMD. go to ExecuteCommand, UPDATE,
' DELETE, INSERT and SELECT go to ExecuteSQLCommand, and anything else loses a leading WHERE and
' goes to ApplyFilterClicked. The Check button only reports plain conditions. The host fills
' dictionaries of prompt, choice and table entries, and the edit control's context prompt and
' context choice events look these up by the word before the caret. The syntax combo box either
' inserts tagged text into the filter or hands the selection back to the host, and the text box
' can optionally uppercase SQL keywords as the user types.
Imports System.Xml
Imports System.Collections.Generic
Imports Syncfusion.Windows.Forms.Edit
Imports Syncfusion.Windows.Forms.Edit.Implementation.Config
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms.Edit.Utils
Imports Syncfusion.Windows.Forms.Edit.Interfaces
Imports Syncfusion.Windows.Forms.Edit.Enums
Imports NORNERIO.Standard.RessourcenFiles


Public Class FilterBar

#Region "Declarations"

    ''' <summary>
    ''' Supplies the images used for cmd_Menu and for the "Tabelle" and "Spalte" entries of the
    ''' context choice list.
    ''' </summary>
    Dim _Res As New clsRessourcen
    ''' <summary>Das ContextMenu des FilterBars</summary>
    ''' <remarks></remarks>
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing

    ''' <summary>
    ''' The first four members are numbered 1 to 4, and the later ones continue from there, so Show
    ''' is 5 and NonQuery is 12. This class itself raises only the four SQL_ members, from
    ''' cmd_Apply_Click.
    ''' </summary>
    Enum eCommandType
        SQL_Select = 1
        SQL_Update = 2
        SQL_Insert = 3
        SQL_Delete = 4
        Show
        Copy
        Paste
        Cut
        View
        Recordset
        Scalar
        NonQuery
    End Enum

#End Region

    ''' <summary>
    ''' RefreshFont turns these three steps into font sizes 12, 14 and 18.
    ''' </summary>
    Enum eFontSize
        Small = 1
        Medium = 2
        Large = 3
    End Enum

#Region "KeyEvents"

    ''' <summary>
    ''' Set while SplitterDistance is assigned from code. If the container reports that move,
    ''' SplitContainer_SplitterMoved stays silent, so only user drags reach the host through
    ''' SplitterMoved.
    ''' </summary>
    Private _NoSplitterMovedEvent As Boolean = False
    ''' <summary>
    ''' Set by KeyDown when Enter has triggered Apply, then read by the following KeyPress to
    ''' swallow the Enter character. Each KeyDown resets it, so it never outlives one key stroke.
    ''' </summary>
    Private _IsReturnHandled As Boolean = False
    Private _IsUseEditControl As Boolean = False
    Private _IsUseFontForEditorControl As Boolean = False
    Private _IsSyntaxCorrection As Boolean = False
    ''' <summary>
    ''' Guards txt_Filter_TextChanged against itself, because writing txt_Filter.Text inside that
    ''' handler raises TextChanged again.
    ''' </summary>
    Private _TextReplaceInProgress As Boolean = False
    ''' <summary>
    ''' Makes the text swap in EditControl_VisibleChanged happen only the first time the edit
    ''' control becomes visible.
    ''' </summary>
    Private _EditControlInit As Boolean = False
    Private _FontSize As eFontSize = eFontSize.Medium

    Public Event ApplyFilterClicked(ByVal FilterText As String)
    Public Event CheckFilterClicked(ByVal FilterText As String)

    Public Event LoadFilterClicked()
    Public Event SaveFilterClicked()

    ''' <summary>
    ''' Carries the full, untrimmed statement text. The type is one of the SQL_ members, chosen from
    ''' the statement's first word.
    ''' </summary>
    Public Event ExecuteSQLCommand(ByVal CommandType As eCommandType, ByVal Command As String)
    ''' <summary>
    ''' Receives the text after the CMD: or CMD. prefix, trimmed and in upper case.
    ''' </summary>
    Public Event ExecuteCommand(ByVal Command As String)
    Public Event SyntaxAdded(ByVal ShortText As String, ByVal Tag As Object)
    Public Event SyntaxClicked(ByVal ShortText As String, ByVal Tag As Object)
    Public Event TextFontChanged(ByVal Font As Font)
    Public Event SplitterMoved(ByVal SplitterWidth As Integer)

    Public Property IsSyntaxCorrection() As Boolean
        Get
            Return _IsSyntaxCorrection
        End Get
        Set(ByVal Value As Boolean)
            _IsSyntaxCorrection = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a new size immediately rebuilds every font through RefreshFont, so the
    ''' constructor's assignment of Medium also sets the initial fonts.
    ''' </summary>
    Public Property FontSize() As eFontSize
        Get
            Return _FontSize
        End Get
        Set(ByVal Value As eFontSize)
            _FontSize = Value
            RefreshFont()
        End Set
    End Property

    ''' <summary>
    ''' The text is copied from the editor that is being left to the one being switched to before
    ''' the flag changes. RefreshDesign then swaps their visibility, so the user keeps the same
    ''' filter across the switch.
    ''' </summary>
    Public Property IsUseEditControl() As Boolean
        Get
            Return _IsUseEditControl
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                EditControl.Text = txt_Filter.Text
            Else
                txt_Filter.Text = EditControl.Text
            End If
            _IsUseEditControl = Value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' The menu button is shown only while a menu is assigned. This keeps cmd_Menu_Click from
    ''' running with no menu.
    ''' </summary>
    Public Property ContextMenuHeader() As ContextMenuStrip
        Get
            Return _ContextMenu
        End Get
        Set(ByVal Value As ContextMenuStrip)
            _ContextMenu = Value
            cmd_Menu.Visible = Not _ContextMenu Is Nothing
        End Set
    End Property

    ''' <summary>
    ''' The getter reads the live container value. The setter raises the suppression flag around the
    ''' assignment.
    ''' </summary>
    Public Property SplitterDistance As Integer
        Get
            Return Me.SplitContainer.SplitterDistance()
        End Get
        Set(ByVal value As Integer)
            _NoSplitterMovedEvent = True
            Me.SplitContainer.SplitterDistance() = value
            _NoSplitterMovedEvent = False
        End Set
    End Property

    Public Property HeaderIcon() As Image
        Get
            Return Me.Header.Values.Image
        End Get
        Set(ByVal value As Image)
            Me.Header.Values.Image = value
        End Set
    End Property

    Public Property HeaderTitle() As String
        Get
            Return Me.Header.Values.Heading
        End Get
        Set(ByVal value As String)
            Me.Header.Values.Heading = value
        End Set
    End Property

    Public Property HeaderDescription() As String
        Get
            Return Me.Header.Values.Description
        End Get
        Set(ByVal value As String)
            Me.Header.Values.Description = value
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return Me.PictureBox.Image
        End Get
        Set(ByVal value As Image)
            Me.PictureBox.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new wrapper around cbo_Syntaxhilfe, so the items live in the combo box
    ''' itself and not in the returned object.
    ''' </summary>
    Public ReadOnly Property SyntaxItems() As FilterBarSyntaxCollection
        Get
            Dim Result As New FilterBarSyntaxCollection(cbo_Syntaxhilfe)

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Load and Save are always shown or hidden together, and the getter reports only cmd_Load.
    ''' </summary>
    Public Property IsLoadSaveVisible() As Boolean
        Get
            Return cmd_Load.Visible
        End Get
        Set(ByVal value As Boolean)
            cmd_Load.Visible = value
            cmd_Save.Visible = value
        End Set
    End Property

    Public Property IsSyntaxVisible() As Boolean
        Get
            Return Me.cbo_Syntaxhilfe.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.cbo_Syntaxhilfe.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' The setter writes both editors so that they stay in step whichever one is active. It puts
    ''' the edit control's caret at (1, 1) and the text box caret after the last character, with no
    ''' selection.
    ''' </summary>
    Public Property FilterText() As String
        Get
            If IsUseEditControl = True Then
                Return EditControl.Text
            Else
                Return txt_Filter.Text
            End If
        End Get
        Set(ByVal value As String)
            EditControl.Text = value
            EditControl.CurrentPosition = New System.Drawing.Point(1, 1)
            txt_Filter.Text = value
            txt_Filter.SelectionStart = Len(txt_Filter.Text)
            txt_Filter.SelectionLength = 0
        End Set
    End Property

    ''' <summary>
    ''' When IsThemeActivated reports no active theme, the assigned colour is ignored and the
    ''' control colour is used instead. The same fallback applies if anything in the check throws.
    ''' </summary>
    Public Overloads Property BackgroundColor() As Color
        Get
            Return Me.BackColor
        End Get
        Set(ByVal value As Color)
            Try
                If Not IsThemeActivated() Then
                    Me.BackColor = Color.FromKnownColor(KnownColor.Control)
                Else
                    Me.BackColor = value
                End If
            Catch ex As Exception
                Me.BackColor = Color.FromKnownColor(KnownColor.Control)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Repaints each child control one by one. Unlike the Invalidate override further down, it does
    ''' not touch the splitter.
    ''' </summary>
    Public Overloads Sub RefreshWindow()
        Me.txt_Filter.Invalidate()
        Me.EditControl.Invalidate()
        Me.PanelTextBox.Invalidate()
        Me.TableLayoutPanel.Invalidate()
        Me.cmd_Apply.Invalidate()
        Me.cmd_Check.Invalidate()
        Me.cmd_Load.Invalidate()
        Me.cbo_Syntaxhilfe.Invalidate()
    End Sub

    ''' <summary>
    ''' If the property holds a number outside the three enum members, the local size stays 0. The
    ''' Font constructor then rejects it with an ArgumentException.
    ''' </summary>
    Public Overloads Sub RefreshFont()
        Dim FontSize As Single

        Select Case Me.FontSize
            Case eFontSize.Small
                FontSize = 12
            Case eFontSize.Medium
                FontSize = 14
            Case eFontSize.Large
                FontSize = 18
        End Select

        ' Each named format keeps its family, style, unit, character set and vertical flag, and
        ' only its size changes. The unit is kept from the existing font, so the new size is
        ' measured in that unit. The SQL configuration is applied again only after all eleven
        ' formats have been rebuilt.
        With EditControl
            .Language("Variable").Font = New Font(.Language("Variable").Font.FontFamily, FontSize, .Language("Variable").Font.Style, .Language("Variable").Font.Unit, .Language("Variable").Font.GdiCharSet, .Language("Variable").Font.GdiVerticalFont)
            .Language("Function").Font = New Font(.Language("Function").Font.FontFamily, FontSize, .Language("Function").Font.Style, .Language("Function").Font.Unit, .Language("Function").Font.GdiCharSet, .Language("Function").Font.GdiVerticalFont)
            .Language("Text").Font = New Font(.Language("Text").Font.FontFamily, FontSize, .Language("Text").Font.Style, .Language("Text").Font.Unit, .Language("Text").Font.GdiCharSet, .Language("Text").Font.GdiVerticalFont)
            .Language("Whitespace").Font = New Font(.Language("Whitespace").Font.FontFamily, FontSize, .Language("Whitespace").Font.Style, .Language("Whitespace").Font.Unit, .Language("Whitespace").Font.GdiCharSet, .Language("Whitespace").Font.GdiVerticalFont)
            .Language("KeyWord").Font = New Font(.Language("KeyWord").Font.FontFamily, FontSize, .Language("KeyWord").Font.Style, .Language("KeyWord").Font.Unit, .Language("KeyWord").Font.GdiCharSet, .Language("KeyWord").Font.GdiVerticalFont)
            .Language("String").Font = New Font(.Language("String").Font.FontFamily, FontSize, .Language("String").Font.Style, .Language("String").Font.Unit, .Language("String").Font.GdiCharSet, .Language("String").Font.GdiVerticalFont)
            .Language("Number").Font = New Font(.Language("Number").Font.FontFamily, FontSize, .Language("Number").Font.Style, .Language("Number").Font.Unit, .Language("Number").Font.GdiCharSet, .Language("Number").Font.GdiVerticalFont)
            .Language("Operator").Font = New Font(.Language("Operator").Font.FontFamily, FontSize, .Language("Operator").Font.Style, .Language("Operator").Font.Unit, .Language("Operator").Font.GdiCharSet, .Language("Operator").Font.GdiVerticalFont)
            .Language("Comment").Font = New Font(.Language("Comment").Font.FontFamily, FontSize, .Language("Comment").Font.Style, .Language("Comment").Font.Unit, .Language("Comment").Font.GdiCharSet, .Language("Comment").Font.GdiVerticalFont)
            .Language("SelectedText").Font = New Font(.Language("SelectedText").Font.FontFamily, FontSize, .Language("SelectedText").Font.Style, .Language("SelectedText").Font.Unit, .Language("SelectedText").Font.GdiCharSet, .Language("SelectedText").Font.GdiVerticalFont)
            .Language("CollapsedText").Font = New Font(.Language("CollapsedText").Font.FontFamily, FontSize, .Language("CollapsedText").Font.Style, .Language("CollapsedText").Font.Unit, .Language("CollapsedText").Font.GdiCharSet, .Language("CollapsedText").Font.GdiVerticalFont)

            .ApplyConfiguration(KnownLanguages.SQL)
        End With

        ' The text box always uses bold Calibri at the chosen size in points. The same font is set
        ' for every visual state, so focus or disabling does not change the text size.
        With txt_Filter
            .Font = (New Font("Calibri", FontSize, FontStyle.Bold))
            .StateActive.Content.Font = (New Font("Calibri", FontSize, FontStyle.Bold))
            .StateCommon.Content.Font = (New Font("Calibri", FontSize, FontStyle.Bold))
            .StateDisabled.Content.Font = (New Font("Calibri", FontSize, FontStyle.Bold))
            .StateNormal.Content.Font = (New Font("Calibri", FontSize, FontStyle.Bold))
        End With

    End Sub

    ''' <summary>
    ''' Exactly one of the two editors is visible at a time. Their shared panel is always shown.
    ''' </summary>
    Private Sub RefreshDesign()
        txt_Filter.Visible = Not IsUseEditControl
        EditControl.Visible = IsUseEditControl
        PanelTextBox.Visible = True
    End Sub

    ''' <summary>
    ''' Decision order matters: command prefixes are tested first, then the four statement words,
    ''' and only then the WHERE prefix. For example, "cmd: reload" raises ExecuteCommand("RELOAD"),
    ''' "select * from t" raises ExecuteSQLCommand(SQL_Select, "select * from t"), and "where a = 1"
    ''' raises ApplyFilterClicked("a = 1").
    ''' </summary>
    Private Sub cmd_Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Apply.Click
        Dim FilterText As String = Me.FilterText

        ' An empty filter is shown to the user as "WHERE " and handled as that text, so the host
        ' receives an empty condition, never an unprocessed empty box.
        If FilterText = "" Then
            Me.FilterText = "WHERE "
            FilterText = "WHERE "
        End If

        'Befehlsausführung?
        If FilterText.Trim.ToUpper.StartsWith("CMD:") Then
            ' The whole text is uppercased before the prefix is removed, so the command name
            ' always reaches the host in upper case. Every occurrence of the prefix is removed,
            ' not only the first one.
            FilterText = FilterText.ToUpper.Replace("CMD:", "").Trim
            RaiseEvent ExecuteCommand(FilterText)
            Exit Sub
        End If

        If FilterText.Trim.ToUpper.StartsWith("CMD.") Then
            FilterText = FilterText.ToUpper.Replace("CMD.", "").Trim
            RaiseEvent ExecuteCommand(FilterText)
            Exit Sub
        End If

        'Update-Statement?
        If FilterText.Trim.ToUpper.StartsWith("UPDATE") Then
            RaiseEvent ExecuteSQLCommand(eCommandType.SQL_Update, FilterText)
            Exit Sub
        End If
        If FilterText.Trim.ToUpper.StartsWith("DELETE") Then
            RaiseEvent ExecuteSQLCommand(eCommandType.SQL_Delete, FilterText)
            Exit Sub
        End If
        If FilterText.Trim.ToUpper.StartsWith("INSERT") Then
            RaiseEvent ExecuteSQLCommand(eCommandType.SQL_Insert, FilterText)
            Exit Sub
        End If
        If FilterText.Trim.ToUpper.StartsWith("SELECT") Then
            RaiseEvent ExecuteSQLCommand(eCommandType.SQL_Select, FilterText)
            Exit Sub
        End If

        ' Substring(5) drops the word WHERE so the host gets the bare condition. An empty box
        ' therefore yields "": "WHERE " is trimmed to "WHERE", and Substring(5) leaves "".
        If FilterText.Trim.ToUpper.StartsWith("WHERE") Then
            FilterText = FilterText.Trim.Substring(5)
            FilterText = FilterText.Trim
        End If

        RaiseEvent ApplyFilterClicked(FilterText)
    End Sub

    ''' <summary>
    ''' Fügt einen Filtertext in den Filter ein
    ''' </summary>
    ''' <param name="sSQL"></param>
    ''' <remarks></remarks>
    Public Function AddFilterText(ByVal sSQL As String) As Boolean
        If IsUseEditControl Then
            EditControl.InsertText(EditControl.CurrentLine, EditControl.CurrentColumn, " " & sSQL)
        Else
            Dim Pos As Integer = txt_Filter.SelectionStart
            Dim Anfang As String = txt_Filter.Text.Substring(0, Pos)
            Dim Ende As String = txt_Filter.Text.Substring(Pos, txt_Filter.Text.Length - Pos)

            txt_Filter.Text = (Anfang.Trim & " " & sSQL.Trim & " " & Ende.Trim).Trim
            txt_Filter.Focus()
            txt_Filter.SelectionStart = Pos + (sSQL.Trim & " ").Length
            txt_Filter.SelectionLength = 0
        End If

        Return True
    End Function

    ''' <summary>
    ''' These helpers change the edit control's language directly. They affect only the edit
    ''' control, never the plain text box path.
    ''' </summary>
    Public Sub AddExtension(ByVal strExtension As String)
        EditControl.Language.Extensions.Add(strExtension)
    End Sub

    Public Sub ClearExtensions()
        EditControl.Language.Extensions.Clear()
    End Sub

    Public Sub AddAutoReplaceTrigger(ByVal strFrom As String, ByVal strTo As String)
        EditControl.Language.AutoReplaceTriggers.Add(New AutoReplaceTrigger(strFrom, strTo))
    End Sub

    Public Sub ClearAutoReplaceTriggers()
        EditControl.Language.AutoReplaceTriggers.Clear()
    End Sub

    Public Sub AddSplit(ByVal strText As String)
        EditControl.Language.Splits.Add(New Split(strText))
    End Sub

    Public Sub ClearSplits()
        EditControl.Language.Splits.Clear()
    End Sub

#End Region

#Region "Prompt and Choise"

    Public Enum eContextChoiseType
        Unknown = 0
        Column = 1
        QueryCommand
    End Enum

    Private Structure udtContextPromptItem
        Dim Value As String
        Dim Description As String
    End Structure

    Private Structure udtContextChoiseItem
        Dim Value As String
        Dim Type As eContextChoiseType
        Dim Tooltip As String
    End Structure

    Private _ContextPromptLexem As String = ""
    Private _ContextChoiseLexem As String = ""
    Private _ContextPromptItems As New Dictionary(Of String, List(Of udtContextPromptItem))
    Private _ContextChoiseItems As New Dictionary(Of String, List(Of udtContextChoiseItem))
    Private _ContextChoiseTableItems As New Dictionary(Of String, String)
    Private _ContextChoiseTableKeywords As New List(Of String)

    ''' <summary>
    ''' Keys are stored trimmed and in lower case, so "Count " and "COUNT" share one list. Adding to
    ''' an existing key appends to its list, and duplicate values are kept. Key must not be Nothing,
    ''' because Trim is called on it.
    ''' </summary>
    Public Sub AddContextPromptItem(ByVal Key As String, ByVal Value As String, ByVal Description As String)
        Dim Items As List(Of udtContextPromptItem)

        If _ContextPromptItems.ContainsKey(Key.Trim.ToLower) Then
            Items = _ContextPromptItems(Key.Trim.ToLower)
            ' The list is taken out and added back under the same key, which keeps every earlier
            ' entry and adds the new one at the end.
            _ContextPromptItems.Remove(Key.Trim.ToLower)
        Else
            Items = New List(Of udtContextPromptItem)
        End If

        Items.Add(New udtContextPromptItem With {.Value = Value, .Description = Description})
        _ContextPromptItems.Add(Key.Trim.ToLower, Items)
    End Sub

    Public Sub ClearContextPromptItems()
        _ContextPromptItems?.Clear()
    End Sub

    ''' <summary>
    ''' Uses the same trimmed, lower-case keying and appending as AddContextPromptItem. The optional
    ''' tooltip defaults to an empty string.
    ''' </summary>
    Public Sub AddContextChoiseItem(ByVal Key As String, ByVal Value As String, ByVal Type As eContextChoiseType, Optional ByVal ToolTip As String = "")
        Dim Items As List(Of udtContextChoiseItem)

        If _ContextChoiseItems.ContainsKey(Key.Trim.ToLower) Then
            Items = _ContextChoiseItems(Key.Trim.ToLower)
            _ContextChoiseItems.Remove(Key.Trim.ToLower)
        Else
            Items = New List(Of udtContextChoiseItem)
        End If

        Items.Add(New udtContextChoiseItem With {.Value = Value, .Type = Type, .Tooltip = ToolTip})
        _ContextChoiseItems.Add(Key.Trim.ToLower, Items)
    End Sub

    Public Sub ClearContextChoiseItems()
        _ContextChoiseItems?.Clear()
    End Sub

    ''' <summary>
    ''' Table names are deduplicated without regard to case, and the first trimmed spelling wins.
    ''' Adding "Kunden " and then "kunden" keeps one entry, shown as "Kunden".
    ''' </summary>
    Public Sub AddContextChoiseTableItem(ByVal TableName As String)
        If Not _ContextChoiseTableItems.ContainsKey(TableName.Trim.ToLower) Then
            _ContextChoiseTableItems.Add(TableName.Trim.ToLower, TableName.Trim)
        End If
    End Sub

    Public Sub ClearContextChoiseTableItems()
        _ContextChoiseTableItems?.Clear()
    End Sub

#End Region

#Region "User Control"

    ''' <summary>
    ''' Setup order: the combo box placeholders come first, then the editor configuration from the
    ''' XML resource, then the keyword and custom-draw wiring. Last of all come the font, the
    ''' initial "WHERE " text and the visibility, and assigning FontSize there already runs
    ''' RefreshFont.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        If Not IsThemeActivated() Then Me.BackgroundColor = Color.FromKnownColor(KnownColor.Control)

        cmd_Menu.Image = _Res.GetImage(eIcons16.cmd_Menu)

        ' Index 0 ("Syntaxhilfe") and index 1 (the dash line) have a Nothing tag, so the selection
        ' handler ignores them. It always jumps back to index 0 after a real choice.
        Dim Item As New System.Windows.Forms.ListViewItem
        cbo_Syntaxhilfe.Items.Clear()
        Dim XDoc As XmlDocument

        With Item
            .Tag = Nothing
            .Text = "Syntaxhilfe"
        End With
        cbo_Syntaxhilfe.Items.Add(Item)

        Item = New System.Windows.Forms.ListViewItem
        With Item
            .Tag = Nothing
            .Text = "--------------------"
        End With
        cbo_Syntaxhilfe.Items.Add(Item)

        cbo_Syntaxhilfe.DisplayMember = "Text"

        XDoc = New XmlDocument
        ' The built-in SQL language is applied first. The language named "SQL" from the XML
        ' resource is then opened and applied on top of it.
        XDoc.LoadXml(My.Resources.Resources.config.ToString)

        With EditControl
            .ApplyConfiguration(KnownLanguages.SQL)
            .Configurator.Open(XDoc)
            .ApplyConfiguration("SQL")
            ' General settings
            .ScrollVisualStyle = Syncfusion.Windows.Forms.ScrollBarCustomDrawStyles.Office2016
            .GraphicsTextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            .BorderStyle = BorderStyle.None
            .AutoIndentMode = AutoIndentMode.None
            .AutoValidate = System.Windows.Forms.AutoValidate.Disable
            .SelectionMode = SelectionModes.Stream

            ' ContextChoice look and feel properties
            .ContextChoiceBackColor = SystemColors.Window
            .ContextChoiceBorderColor = SystemColors.ActiveBorder
            .ContextChoiceForeColor = SystemColors.WindowText

            ' Key bindings
            .KeyBinder.BindToCommand(Keys.Control, CStr(32))

            ' Features
            .AllowDeleteReadOnlyRegion = False
            .AllowDrop = False
            .AutoCompleteSingleLexem = False
            .AutoSave = False
            .ContextMenuEnabled = False
            .EnableBlockSelection = False
            .FilterAutoCompleteItems = True
            .InsertDroppedFileIntoText = False
            .MarkLineWrapping = False
            .SaveOnClose = False
            ' No horizontal splitters
            .ShowHorizontalScroller = False
            .ShowHorizontalSplitters = False
            .ShowVerticalScroller = True
            .ShowVerticalSplitters = False
            ' No visual indicator margin
            .ShowIndicatorMargin = False
            ' No visual line numbers margin
            .ShowLineNumbers = False
            .ShowOutliningCollapsers = False
            ' No visual selection margin
            .ShowSelectionMargin = False
            .TransparentSelection = True
            .UseXPStyle = False
            .UseXPStyleBorder = False
            .UseAutoreplaceTriggers = True
            .WordWrap = True

            .ContextChoiceController.AddImage("Tabelle", _Res.GetImage(eIcons16.nav_OpenItem))
            .ContextChoiceController.AddImage("Spalte", _Res.GetImage(eIcons16.tp_info))

            .KeyBinder.RemoveBinding(Keys.Control Or Keys.Shift)
        End With

        ' The same two operator rewrites, "=>" to ">=" and "=<" to "<=", are done by hand for the
        ' text box in txt_Filter_TextChanged.
        With EditControl.Language
            .AutoReplaceTriggers.Clear()
            .AutoReplaceTriggers.Add(New AutoReplaceTrigger("=>", ">="))
            .AutoReplaceTriggers.Add(New AutoReplaceTrigger("=<", "<="))

            ' Split line into different lines by checking for existence of Splits
            .Splits.Clear()
            .Splits.Add(New Split("end if"))
            .Splits.Add(New Split("end loop"))
            .Splits.Add(New Split("/*"))
            .Splits.Add(New Split("*/"))
            .Splits.Add(New Split("--"))
            .Splits.Add(New Split("@@"))
            .Splits.Add(New Split("@&quot;"))
            .Splits.Add(New Split("+="))
            .Splits.Add(New Split("/="))
            .Splits.Add(New Split("=/"))
            .Splits.Add(New Split("*="))
            .Splits.Add(New Split("=*"))
            .Splits.Add(New Split("=="))
            .Splits.Add(New Split("!="))
            .Splits.Add(New Split("=+"))
            .Splits.Add(New Split("-="))
            .Splits.Add(New Split("++"))
            .Splits.Add(New Split("=-"))
            .Splits.Add(New Split("//"))
            .Splits.Add(New Split("#region"))
            .Splits.Add(New Split("#endregion"))
            .Splits.Add(New Split("///"))
        End With

        ' After one of these words, the context choice list shows the registered table names
        ' instead of a keyed entry list.
        _ContextChoiseTableKeywords.Add("from")
        _ContextChoiseTableKeywords.Add("where")
        _ContextChoiseTableKeywords.Add("and")
        _ContextChoiseTableKeywords.Add("or")
        _ContextChoiseTableKeywords.Add("join")
        _ContextChoiseTableKeywords.Add("on")
        _ContextChoiseTableKeywords.Add("not")

        ' Every loaded language whose Text format exists has that format drawn in upper case
        ' through format_OnCustomDraw_uppercase.
        For Each f As Syncfusion.Windows.Forms.Edit.Implementation.Formatting.FormatManager In EditControl.Languages
            Dim formm_SQL As Syncfusion.Windows.Forms.Edit.Implementation.Formatting.Format = TryCast(f(FormatType.Text), Syncfusion.Windows.Forms.Edit.Implementation.Formatting.Format)
            If formm_SQL IsNot Nothing Then
                AddHandler formm_SQL.OnCustomDraw, AddressOf format_OnCustomDraw_uppercase
            End If
        Next

        ' _IsUseEditControl is still False here, so RefreshDesign starts the control with the
        ' plain text box visible.
        FontSize = eFontSize.Medium
        FilterText = "WHERE "
        RefreshDesign()
    End Sub

    Private Sub cmd_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Save.Click
        RaiseEvent SaveFilterClicked()
    End Sub

    Private Sub cmd_Load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Load.Click
        RaiseEvent LoadFilterClicked()
    End Sub

    ''' <summary>
    ''' Uses the same classification as cmd_Apply_Click, but commands and full statements end
    ''' silently. Only a plain condition, stripped of a leading WHERE, reaches CheckFilterClicked,
    ''' and an empty box sends "".
    ''' </summary>
    Private Sub cmd_Check_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Check.Click

        Dim FilterText As String = Me.FilterText

        If FilterText = "" Then
            Me.FilterText = "WHERE "
            FilterText = "WHERE "
        End If

        'Befehlsausführung?
        If FilterText.Trim.ToUpper.StartsWith("CMD:") Then Exit Sub
        If FilterText.Trim.ToUpper.StartsWith("CMD.") Then Exit Sub

        'Update-Statement?
        If FilterText.Trim.ToUpper.StartsWith("UPDATE") Then Exit Sub
        If FilterText.Trim.ToUpper.StartsWith("DELETE") Then Exit Sub
        If FilterText.Trim.ToUpper.StartsWith("INSERT") Then Exit Sub
        If FilterText.Trim.ToUpper.StartsWith("SELECT") Then Exit Sub

        If FilterText.Trim.ToUpper.StartsWith("WHERE") Then
            FilterText = FilterText.Trim.Substring(5)
            FilterText = FilterText.Trim
        End If

        RaiseEvent CheckFilterClicked(FilterText)
    End Sub

#End Region


#Region "Syntaxhilfe"

    ''' <summary>
    ''' A non-string tag goes back unchanged through SyntaxClicked. A string tag containing
    ''' "#ADDTOFILTER#" loses the marker, is inserted at the caret and is reported through
    ''' SyntaxAdded. Any other string goes through SyntaxClicked with its original tag. Placeholder
    ''' rows, which have a Nothing tag, do nothing.
    ''' </summary>
    Private Sub cbo_Syntaxhilfe_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_Syntaxhilfe.SelectionChangeCommitted
        Dim Item As System.Windows.Forms.ListViewItem = TryCast(cbo_Syntaxhilfe.Items(cbo_Syntaxhilfe.SelectedIndex), System.Windows.Forms.ListViewItem)

        cbo_Syntaxhilfe.DroppedDown = False

        If Item Is Nothing Then Exit Sub
        If Item.Tag Is Nothing Then Exit Sub

        If Not TypeOf (Item.Tag) Is String Then
            RaiseEvent SyntaxClicked(Item.Text, Item.Tag)
            ' The combo box is reset to the "Syntaxhilfe" entry, and pending messages are
            ' processed before any text changes or events run.
            cbo_Syntaxhilfe.SelectedIndex = 0
            Application.DoEvents()
        Else
            Dim Tag As String = Item.Tag.ToString.Trim

            cbo_Syntaxhilfe.SelectedIndex = 0
            Application.DoEvents()

            If Tag.Contains("#ADDTOFILTER#") Then
                Tag = Tag.Replace("#ADDTOFILTER#", "")
                AddFilterText(Tag)

                RaiseEvent SyntaxAdded(Item.Text, Tag)
            Else
                RaiseEvent SyntaxClicked(Item.Text, Item.Tag)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Shared by both editors. Enter without Ctrl or Shift runs Apply, unless the edit control's
    ''' choice list is open, where Enter must stay with the list. Ctrl+A selects all in whichever
    ''' editor is active.
    ''' </summary>
    Private Sub txt_Filter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filter.KeyDown, EditControl.KeyDown
        Me._IsReturnHandled = False

        Select Case e.KeyCode

            Case Keys.Enter
                If Not e.Control And Not e.Shift Then
                    If Not EditControl.ContextChoiceController.IsVisible Then
                        e.Handled = True
                        Me._IsReturnHandled = True

                        cmd_Apply_Click(Nothing, Nothing)
                    End If
                End If

            Case Keys.A
                If e.Control Then
                    If IsUseEditControl Then
                        EditControl.SelectAll()
                    Else
                        txt_Filter.SelectAll()
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Uses the flag that the preceding KeyDown set, so the Enter that triggered Apply never
    ''' inserts a line break.
    ''' </summary>
    Private Sub txt_Filter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filter.KeyPress, EditControl.KeyPress
        e.Handled = Me._IsReturnHandled
    End Sub

    Private Sub SplitContainer_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer.SplitterMoved
        If _NoSplitterMovedEvent Then Exit Sub
        RaiseEvent SplitterMoved(SplitContainer.SplitterDistance)
    End Sub

    ''' <summary>
    ''' The menu opens above and to the left of a point 5 pixels inside the header's right edge and
    ''' 24 pixels below its top, converted to screen coordinates.
    ''' </summary>
    Private Sub cmd_Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Menu.Click
        Dim P As New System.Drawing.Point(Me.Header.Left + Me.Header.Width - 5, Me.Header.Top + 24)

        P = Me.Header.PointToScreen(P)
        _ContextMenu.Show(P, ToolStripDropDownDirection.AboveLeft)
    End Sub

    ''' <summary>
    ''' Only on the first time the control becomes visible, the text is swapped for a fixed string,
    ''' refreshed, and then restored and refreshed again. A Nothing text is restored as an empty
    ''' string.
    ''' </summary>
    Private Sub EditControl_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditControl.VisibleChanged
        Dim str As String = ""

        If EditControl.Visible Then
            If Not _EditControlInit Then
                If Not EditControl.Text Is Nothing Then str = EditControl.Text
                EditControl.Text = "ÄÖÜäöüß"
                EditControl.Refresh()
                EditControl.Text = str
                EditControl.Refresh()
                _EditControlInit = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only when IsSyntaxCorrection is on, the plain text box is in use, and no rewrite from
    ''' this handler is already running.
    ''' </summary>
    Private Sub txt_Filter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Filter.TextChanged, EditControl.TextChanged
        Dim FilterText As String
        Dim li As New List(Of String)
        Dim Pos, Len As Integer

        If _TextReplaceInProgress Then Exit Sub
        If Not _IsSyntaxCorrection Then Exit Sub
        If IsUseEditControl Then Exit Sub

        ' Entries with a leading space only match after a space. Entries such as "where " and
        ' "select " have both forms so that they also match at the very start of the text.
        li.Add(" and ")
        li.Add(" or ")
        li.Add(" like ")
        li.Add("where ")
        li.Add(" where ")
        li.Add(" not ")
        li.Add("select ")
        li.Add(" select ")
        li.Add(" from ")
        li.Add(" in ")
        li.Add("delete ")
        li.Add(" delete ")
        li.Add("drop ")
        li.Add(" drop ")
        li.Add("insert")
        li.Add(" insert ")
        li.Add("update ")
        li.Add(" update ")
        li.Add(" set ")
        li.Add(" between ")
        li.Add("not ")

        _TextReplaceInProgress = True

        If IsUseEditControl Then
            Dim StrPos As Integer
            Dim CurLine As Integer
            Dim CurPos As Integer

            CurLine = EditControl.CurrentLine
            CurPos = EditControl.CurrentColumn

            EditControl.MoveToBeginning()

            EditControl.ReplaceAll("=>", False, ">=")
            EditControl.ReplaceAll("=<", False, "<=")

            For Each lity As String In li
                StrPos = EditControl.Text.IndexOf(lity, System.StringComparison.OrdinalIgnoreCase)

                If StrPos > -1 Then
                    EditControl.ReplaceAll(lity, False, False, True, lity.ToUpper)
                End If
            Next

            EditControl.FlushChanges()
            EditControl.Refresh()
        Else
            FilterText = txt_Filter.Text
            FilterText = FilterText.Replace("=>", ">=")
            FilterText = FilterText.Replace("=<", "<=")

            ' Every rewrite in this branch keeps the text the same length, since both operator
            ' swaps and the uppercasing keep their lengths. Putting back the old selection start
            ' and length therefore leaves the caret where the user had it.
            Pos = txt_Filter.SelectionStart
            Len = txt_Filter.SelectionLength

            For Each lity As String In li
                ' The list entries contain no regex metacharacters, so each pattern matches
                ' literally and case-insensitively. Quoted literals are matched first and kept
                ' as they are, and a letter at either end of an entry must not touch another letter.
                Dim Pattern As String = "'[^']*'?|" & If(Char.IsLetter(lity(0)), "(?<!\w)", "") & lity & If(Char.IsLetter(lity(lity.Length - 1)), "(?!\w)", "")
                ' Example: "a=>1 and b like 'x and y'" becomes "a>=1 AND b LIKE 'x and y'". The
                ' quoted part is consumed by the first alternative and returned unchanged.
                FilterText = System.Text.RegularExpressions.Regex.Replace(FilterText, Pattern, Function(m As System.Text.RegularExpressions.Match) If(m.Value.StartsWith("'"), m.Value, m.Value.ToUpper), System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Next

            txt_Filter.Text = FilterText
            txt_Filter.SelectionStart = Pos
            txt_Filter.SelectionLength = Len
        End If

        ' Reset only after txt_Filter.Text has been written, so the TextChanged raised by that
        ' write returns at the first guard.
        _TextReplaceInProgress = False

    End Sub

    Private Sub FilterBar_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Invalidate()
    End Sub

    ''' <summary>
    ''' Hides the base parameterless Invalidate. While the control is visible, it moves the splitter
    ''' by one pixel and back, refreshing after each step, so the layout is recalculated and the
    ''' splitter ends where it started. Both the VisibleChanged and the Resize handlers call it.
    ''' </summary>
    Public Overloads Sub Invalidate()
        If Not Me.Visible Then Exit Sub

        Me.SplitContainer.SplitterDistance = Me.SplitContainer.SplitterDistance + 1
        Me.Refresh()

        Me.SplitContainer.SplitterDistance = Me.SplitContainer.SplitterDistance - 1
        Me.Refresh()
    End Sub

    Private Sub FilterBar_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Invalidate()
    End Sub

    ''' <summary>
    ''' Finds the last "(" or space before the caret. The word just before it must be a registered
    ''' prompt key, otherwise the prompt is cancelled. Example: "count(" with the caret after "("
    ''' gives index 1, so the key looked up is "count". The word is lowercased but not trimmed
    ''' before the lookup.
    ''' </summary>
    Private Sub EditControl_ContextPromptBeforeOpen(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles EditControl.ContextPromptBeforeOpen
        Dim lexem As Interfaces.ILexem
        Dim Line As ILexemLine = _
            EditControl.GetLine(EditControl.CurrentLine)
        Dim position As Integer = _
            GetContextPromptCharIndex(Line, EditControl.CurrentPosition.X)

        ' An index of -1 means that no separator was found, and 0 means the separator is the first
        ' lexem. In both cases there is no word before it, so the prompt stays closed.
        If position > 0 Then
            lexem = TryCast(Line.LineLexems(position - 1), Interfaces.ILexem)
        Else
            e.Cancel = True
            Exit Sub
        End If

        If Line.LineLexems.Count < 2 OrElse _
        Not _ContextPromptItems.ContainsKey(lexem.Text.ToLower) Then
            e.Cancel = True
            Exit Sub
        End If

        _ContextPromptLexem = lexem.Text
        e.Cancel = False
    End Sub
    ''' <summary>
    ''' Clearing the word ends the BeforeOpen, Open and Close cycle, so a later Open without a fresh
    ''' BeforeOpen adds no prompts.
    ''' </summary>
    Private Sub EditControl_ContextPromptClose(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Edit.ContextPromptCloseEventArgs) Handles EditControl.ContextPromptClose
        _ContextPromptLexem = ""
    End Sub

    Private Sub EditControl_ContextPromptOpen(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Edit.ContextPromptUpdateEventArgs) Handles EditControl.ContextPromptOpen
        If _ContextPromptLexem = "" Then
            Exit Sub
        End If
        PopulateContextPromptItems(e)
    End Sub

    ''' <summary>
    ''' The choice list opens when the word before the last ".", space, "(" or ":" is either a key
    ''' with choice entries, or a table keyword while at least one table is registered. Example:
    ''' "select * from " looks up "from" and lists the tables.
    ''' </summary>
    Private Sub EditControl_ContextChoiceBeforeOpen(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles EditControl.ContextChoiceBeforeOpen
        Dim lexem As Interfaces.ILexem
        Dim Line As ILexemLine = _
            EditControl.GetLine(EditControl.CurrentLine)
        Dim position As Integer = _
            GetContextChoiceCharIndex(Line, EditControl.CurrentPosition.X)

        If position > 0 Then
            lexem = TryCast(Line.LineLexems(position - 1), Interfaces.ILexem)
        Else
            e.Cancel = True
            Exit Sub
        End If

        If Line.LineLexems.Count < 2 OrElse _
        Not (_ContextChoiseItems.ContainsKey(lexem.Text.Trim.ToLower) Or _
        (_ContextChoiseTableKeywords.Contains(lexem.Text.Trim.ToLower) And _ContextChoiseTableItems.Count > 0)) Then

            e.Cancel = True
            Exit Sub
        End If

        _ContextChoiseLexem = lexem.Text.Trim
        e.Cancel = False
    End Sub
    Private Sub EditControl_ContextChoiceClose(ByVal controller As Interfaces.IContextChoiceController, _
                                         ByVal dialogresult As System.Windows.Forms.DialogResult) Handles EditControl.ContextChoiceClose
        _ContextChoiseLexem = ""
    End Sub

    ''' <summary>
    ''' Fills the list from the word stored by ContextChoiceBeforeOpen, which ContextChoiceClose
    ''' clears again.
    ''' </summary>
    Private Sub EditControl_ContextChoiceOpen(ByVal controller As Interfaces.IContextChoiceController) Handles EditControl.ContextChoiceOpen
        PopulateContextChoiseItems(controller)
    End Sub
    ''' <summary>
    ''' Adds up lexem lengths until the total reaches the caret column. It returns the index of the
    ''' last "(" or space passed before that point, or -1 if there is none. A separator whose end
    ''' reaches the caret column is not counted.
    ''' </summary>
    Private Function GetContextPromptCharIndex(ByVal line As ILexemLine, _
            ByVal position As Integer) As Integer
        Dim columnIndex As Integer = -1
        Dim length As Integer = 0

        For i As Integer = 0 To line.LineLexems.Count - 1
            Dim LexemX As Interfaces.ILexem = _
                TryCast(line.LineLexems(i), Interfaces.ILexem)
            length += LexemX.Length
            If length >= position Then
                ' position reached
                Exit For
            End If
            If LexemX.Text = "(" Then
                columnIndex = i
            End If
            If LexemX.Text = " " Then
                columnIndex = i
            End If
        Next

        Return columnIndex
    End Function
    ''' <summary>
    ''' Works like GetContextPromptCharIndex, but "." and ":" also count as separators, so "t.col"
    ''' prompts on "t" and "cmd:x" prompts on "cmd".
    ''' </summary>
    Private Function GetContextChoiceCharIndex(ByVal line As ILexemLine, _
           ByVal position As Integer) As Integer
        Dim columnIndex As Integer = -1
        Dim length As Integer = 0

        For i As Integer = 0 To line.LineLexems.Count - 1
            Dim LexemX As Interfaces.ILexem = _
                TryCast(line.LineLexems(i), Interfaces.ILexem)
            length += LexemX.Length
            If length >= position Then
                ' position reached
                Exit For
            End If
            If LexemX.Text = "." Then
                columnIndex = i
            End If
            If LexemX.Text = " " Then
                columnIndex = i
            End If
            If LexemX.Text = "(" Then
                columnIndex = i
            End If
            If LexemX.Text = ":" Then
                columnIndex = i
            End If
        Next

        Return columnIndex
    End Function

    ''' <summary>
    ''' A table keyword takes priority: it lists every registered table with the "Tabelle" image and
    ''' ignores any keyed entries for the same word. Otherwise, Column entries get the "Spalte"
    ''' image, Unknown entries get no image, and QueryCommand entries are not added.
    ''' </summary>
    Private Sub PopulateContextChoiseItems(ByVal controller As IContextChoiceController)
        If _ContextChoiseTableKeywords.Contains(_ContextChoiseLexem.Trim.ToLower) Then
            For Each key As String In _ContextChoiseTableItems.Keys
                controller.Items.Add(_ContextChoiseTableItems(key), EditControl.ContextChoiceController.Images("Tabelle"))
            Next

            Exit Sub
        End If

        If Not _ContextChoiseItems.ContainsKey(_ContextChoiseLexem.Trim.ToLower) Then
            Exit Sub
        End If

        For Each uItem As udtContextChoiseItem In _ContextChoiseItems(_ContextChoiseLexem.Trim.ToLower)
            Select Case uItem.Type
                Case eContextChoiseType.Column
                    controller.Items.Add(uItem.Value, uItem.Tooltip, EditControl.ContextChoiceController.Images("Spalte"))
                Case eContextChoiseType.Unknown
                    controller.Items.Add(uItem.Value, uItem.Tooltip)
            End Select

        Next
    End Sub

    ''' <summary>
    ''' The list is cleared first, so an unknown key leaves the prompt empty. Each stored value is
    ''' added with its description, in the order it was registered.
    ''' </summary>
    Private Sub PopulateContextPromptItems(ByVal e As Syncfusion.Windows.Forms.Edit.ContextPromptUpdateEventArgs)
        e.List.Clear()

        If Not _ContextPromptItems.ContainsKey(_ContextPromptLexem.Trim.ToLower) Then
            Exit Sub
        End If

        For Each uItem As udtContextPromptItem In _ContextPromptItems(_ContextPromptLexem.Trim.ToLower)
            e.AddPrompt(uItem.Value, uItem.Description)
        Next
    End Sub
    ''' <summary>
    ''' Attached to the Text format of every language in the constructor. It changes the text handed
    ''' to drawing, so plain text always appears in upper case.
    ''' </summary>
    Private Sub format_OnCustomDraw_uppercase(ByVal sender As Object, _
    ByVal e As Syncfusion.Windows.Forms.Edit.CustomSnippetDrawEventArgs)
        e.Text = e.Text.ToUpper()
    End Sub

#Region "Syntax-Correction"

    Private keywords As String() = {"group", "operator", "delete", "from", "where", "select", "absolute", "action", "connection", "begin", "both", "else", "end", "function", "each", "distinct", "goto", "table", "rows", "search", "modify", "return", "boolean", "varchar", "varchar2", "declare", "cursor", "loop", "in", "is", "true", "false", "when", "exceptions", "others", "then", "and", "not", "for", "next", "if", "group by", "order by", "having", "rownum", "limit", "convert", "date", "smalldatetime", "varchar", "nvarchar", "cast", "as"}
    Private word As String = ""
    Private lastword As String = ""

#End Region


End Class
