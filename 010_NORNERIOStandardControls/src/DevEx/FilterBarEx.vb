' A filter editor lets the user type an SQL WHERE clause or a command, either in the plain
' txtFilter box or in a Syncfusion syntax editor. It turns the text into events for the host.
' Apply, by button or by Enter, sorts the text by its leading word: CMD text goes to
' ExecuteCommand, full SQL statements to ExecuteSQLCommand, and anything else to
' ApplyFilterClicked without a leading WHERE. The host fills dictionaries for context prompts,
' column choices and table names through the Add and Clear methods, and the editor's popup events
' read them using the lexem before the caret. _IsUseEditControl decides which editor FilterText,
' Ctrl+A and AddFilterText use, and the flag fields keep the key and text handlers from fighting
' each other.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions
Imports NORNERIO.Standard.RessourcenFiles
Imports Syncfusion.Windows.Forms.Edit
Imports Syncfusion.Windows.Forms.Edit.Enums
Imports Syncfusion.Windows.Forms.Edit.Implementation.Config
Imports Syncfusion.Windows.Forms.Edit.Implementation.Formatting
Imports Syncfusion.Windows.Forms.Edit.Implementation.Handlers
Imports Syncfusion.Windows.Forms.Edit.Interfaces
Imports Syncfusion.Windows.Forms.Edit.Utils
Imports Syncfusion.Windows.Forms.Tools

Namespace DevEx
Public Class FilterBarEx

#Region "Declarations"

    ''' <summary>
    ''' Enumerations
    ''' </summary>
    Enum eFontSize
        ''' <summary>
        ''' RefreshFont maps Small, Medium and Large to 12, 14 and 18 points; any other value leaves
        ''' the size at its default.
        ''' </summary>
        Small = 1
        Medium = 2
        Large = 3
    End Enum

    ''' <summary>
    ''' Passed with ExecuteSQLCommand to tell which statement word the text began with;
    ''' cmd_Apply_Click picks it from a leading SELECT, UPDATE, INSERT or DELETE.
    ''' </summary>
    Enum eCommandType
        SQL_Select = 1
        SQL_Update = 2
        SQL_Insert = 3
        SQL_Delete = 4
    End Enum

    ''' <summary>
    ''' Column items get the Spalte image in the choice list; Unknown items are listed without an
    ''' image.
    ''' </summary>
    Enum eContextChoiseType
        Unknown = 0
        Column = 1
    End Enum

    ''' <summary>
    ''' Delegates
    ''' </summary>
    Public Delegate Sub SyntaxClickedEventHandler(ShortText As String, Tag As Object)
    Public Delegate Sub SyntaxAddedEventHandler(ShortText As String, Tag As Object)
    Public Delegate Sub ApplyFilterClickedEventHandler(FilterText As String)
    Public Delegate Sub CheckFilterClickedEventHandler(FilterText As String)
    Public Delegate Sub LoadFilterClickedEventHandler()
    Public Delegate Sub SaveFilterClickedEventHandler()
    Public Delegate Sub ExecuteSQLCommandEventHandler(CommandType As eCommandType, Command As String)
    Public Delegate Sub ExecuteCommandEventHandler(Command As String)
    Public Delegate Sub TextFontChangedEventHandler(Font As Font)
    Public Delegate Sub SplitterMovedEventHandler(SplitterWidth As Integer)

    ''' <summary>
    ''' Events
    ''' </summary>
    Public Event ApplyFilterClicked As ApplyFilterClickedEventHandler
    Public Event CheckFilterClicked As CheckFilterClickedEventHandler
    Public Event LoadFilterClicked As LoadFilterClickedEventHandler
    Public Event SaveFilterClicked As SaveFilterClickedEventHandler
    ''' <summary>
    ''' Raised by cmd_Apply_Click with the full, unchanged text when it starts with SELECT, UPDATE,
    ''' INSERT or DELETE.
    ''' </summary>
    Public Event ExecuteSQLCommand As ExecuteSQLCommandEventHandler
    ''' <summary>
    ''' Raised for text starting with CMD: or CMD.; the argument is the whole text upper-cased, with
    ''' that prefix removed and trimmed.
    ''' </summary>
    Public Event ExecuteCommand As ExecuteCommandEventHandler
    ''' <summary>
    ''' Raised after a syntax help entry marked #ADDTOFILTER# has been inserted into the filter,
    ''' carrying the inserted text without the marker.
    ''' </summary>
    Public Event SyntaxAdded As SyntaxAddedEventHandler
    ''' <summary>
    ''' Raised for syntax help entries that are not inserted; the Tag is the item's value, which may
    ''' be any object, not only a string.
    ''' </summary>
    Public Event SyntaxClicked As SyntaxClickedEventHandler
    Public Event TextFontChanged As TextFontChangedEventHandler
    ''' <summary>
    ''' Not raised while SplitterDistance is being set from code.
    ''' </summary>
    Public Event SplitterMoved As SplitterMovedEventHandler

    ''' <summary>
    ''' Text of the separator entries in the syntax help list; picking an entry whose text equals it
    ''' resets the list to its caption and nothing else happens.
    ''' </summary>
    Public Const cTrennlinie As String = "----------------------------------------"

    ''' <summary>
    ''' Properties
    ''' </summary>
    Public Property IsSyntaxCorrection As Boolean
        Get
            ' When False, txtFilter_TextChanged leaves typed text as it is; when True it
            ' upper-cases the listed SQL words and turns => and =< into >= and <=.
            Return _IsSyntaxCorrection
        End Get
        Set(value As Boolean)
            _IsSyntaxCorrection = value
        End Set
    End Property

    ''' <summary>
    ''' Attributes
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing
    ''' <summary>
    ''' Set only around the programmatic splitter change in SplitterDistance so that SplitterMoved
    ''' is not raised for it.
    ''' </summary>
    Private _NoSplitterMovedEvent As Boolean = False
    ''' <summary>
    ''' Set by KeyDown when Enter has applied the filter, so the KeyPress that follows swallows the
    ''' Enter character; every KeyDown clears it first.
    ''' </summary>
    Private _IsReturnHandled As Boolean = False
    ''' <summary>
    ''' False means the plain txtFilter is active, True the EditControl; FilterText, Ctrl+A,
    ''' AddFilterText and RefreshDesign all follow it.
    ''' </summary>
    Private _IsUseEditControl As Boolean = False
    ''' <summary>
    ''' Seeded from the designer state of cmdLoad in the constructor and afterwards changed only
    ''' through IsLoadSaveVisible.
    ''' </summary>
    Private _IsLoadSaveVisible As Boolean = True
    Private _IsUseFontForEditorControl As Boolean = False
    Private _IsSyntaxCorrection As Boolean = False
    ''' <summary>
    ''' Guards txtFilter_TextChanged against re-entry, because writing the corrected text back
    ''' raises TextChanged again.
    ''' </summary>
    Private _TextReplaceInProgress As Boolean = False
    ''' <summary>
    ''' Set after the first-visible routine in EditControl_VisibleChanged has run, so that routine
    ''' runs only once.
    ''' </summary>
    Private _EditControlInit As Boolean = False
    Private _FontSize As eFontSize = eFontSize.Medium

    ''' <summary>
    ''' Lexem before the caret that opened the current context prompt; set in
    ''' ContextPromptBeforeOpen, read when the prompt opens, cleared when it closes.
    ''' </summary>
    Private _ContextPromptLexem As String = ""
    ''' <summary>
    ''' Lexem before the caret that opened the current choice list, stored trimmed; cleared when the
    ''' list closes.
    ''' </summary>
    Private _ContextChoiseLexem As String = ""
    ''' <summary>
    ''' Prompt entries per lexem, keyed by the trimmed lower-case lexem; one key holds every entry
    ''' added for it, in the order added.
    ''' </summary>
    Private ReadOnly _ContextPromptItems As New Dictionary(Of String, List(Of udtContextPromptItem))
    ''' <summary>
    ''' Choice entries per lexem, keyed like the prompt items; duplicates are kept and listed twice.
    ''' </summary>
    Private ReadOnly _ContextChoiseItems As New Dictionary(Of String, List(Of udtContextChoiseItem))
    ''' <summary>
    ''' Table names keyed by trimmed lower-case name and valued by the trimmed name as first added;
    ''' a later name differing only in case is ignored.
    ''' </summary>
    Private ReadOnly _ContextChoiseTableItems As New Dictionary(Of String, String)
    ''' <summary>
    ''' Lexems after which the choice list offers table names instead of columns; filled in the
    ''' constructor and compared in lower case.
    ''' </summary>
    Private ReadOnly _ContextChoiseTableKeywords As New List(Of String)

    ''' <summary>
    ''' One prompt line: Value and Description are passed to AddPrompt as they were given.
    ''' </summary>
    Private Structure udtContextPromptItem
        Dim Value As String
        Dim Description As String
    End Structure

    ''' <summary>
    ''' One choice line; Type selects the image and Tooltip is shown with the value.
    ''' </summary>
    Private Structure udtContextChoiseItem
        Dim Value As String
        Dim Type As eContextChoiseType
        Dim Tooltip As String
    End Structure

    Private ReadOnly keywords As String() = {"group", "operator", "delete", "from", "where", "select", "absolute", "action", "connection", "begin", "both", "else", "end", "function", "each",
                "distinct", "goto", "table", "rows", "search", "modify", "return", "boolean", "varchar", "varchar2", "declare", "cursor", "loop", "in", "is", "true", "false", "when", "exceptions", "others",
                "then", "and", "not", "for", "next", "if", "group by", "order by", "having", "rownum", "limit", "convert", "date", "smalldatetime", "varchar", "nvarchar", "cast", "as"}

    Private word As String = ""
    Private lastword As String = ""

#End Region

#Region "Public"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Read right after InitializeComponent, so the cached flag starts with the visibility the
        ' designer gave the Load button.
        _IsLoadSaveVisible = cmdLoad.Visible

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Dim ClsRes As New clsRessourcen
        Root.Text = "Benutzerdefinierter Filter"
        Root.CaptionImageOptions.Image = ClsRes.GetImage(eIcons16.FilterIcon)

        ' This header button is the one HeaderDescription reads and writes as CustomHeaderButtons
        ' item 0; it starts without caption.
        Dim btn As New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        btn.ImageOptions.Image = ClsRes.GetImage(eIcons16.SpindleTool)
        btn.Caption = ""
        btn.UseCaption = False
        btn.Visible = True
        LayoutControl1.Root.CustomHeaderButtons.Add(btn)

        SplitContainerControl.SplitterPosition = 250

        cboSyntaxhilfe.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        cboSyntaxhilfe.Properties.Items.Clear()
        cboSyntaxhilfe.Properties.Items.Add(New ComboBoxItem("Syntaxhilfe", "Syntaxhilfe"))
        cboSyntaxhilfe.Properties.Items.Add(New ComboBoxItem(cTrennlinie, cTrennlinie))
        cboSyntaxhilfe.SelectedIndex = 0

        ' configure EditControl
        Dim config As New System.Xml.XmlDocument()
        ' The editor configuration comes from an XML resource; the SQL language is applied only
        ' after that configuration has been opened into the Configurator.
        config.LoadXml(My.Resources.config.ToString)

        With EditControl
            .ApplyConfiguration(KnownLanguages.TestLanguage)
            .Configurator.Open(config)
            .ApplyConfiguration("SQL")

            .ScrollVisualStyle = Syncfusion.Windows.Forms.ScrollBarCustomDrawStyles.VS2008
            .GraphicsTextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            .BorderStyle = System.Windows.Forms.BorderStyle.None
            .AutoIndentMode = AutoIndentMode.None
            .AutoValidate = System.Windows.Forms.AutoValidate.Disable
            .SelectionMode = SelectionModes.Normal

            .ContextChoiceBackColor = SystemColors.Window
            .ContextChoiceBorderColor = SystemColors.ActiveBorder
            .ContextChoiceForeColor = SystemColors.WindowText
            .KeyBinder.BindToCommand(Keys.Control, 32)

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
            .ShowHorizontalScroller = False
            .ShowHorizontalSplitters = False
            .ShowVerticalScroller = True
            .ShowVerticalSplitters = False

            .ShowIndicatorMargin = False
            .ShowLineNumbers = False
            .ShowOutliningCollapsers = False
            .ShowSelectionMargin = False
            .TransparentSelection = True
            .UseXPStyle = False
            .UseXPStyleBorder = False
            .UseAutoreplaceTriggers = True
            .WordWrap = True

            .ContextChoiceController.AddImage("Tabelle", ClsRes.GetImage(eIcons16.DB_Tabelle))
            .ContextChoiceController.AddImage("Spalte", ClsRes.GetImage(eIcons16.TB_Spalte))

            ' Tastenbelegung Umschalt+Strg entfernen
            .KeyBinder.RemoveBinding(Keys.Shift Or Keys.Control)
        End With

        ' Autoreplace-Trigger setzen
        With EditControl.Language
            ' Autoreplace-Trigger resetten
            .AutoReplaceTriggers.Clear()

            ' Autoreplace-Trigger setzen
            .AutoReplaceTriggers.Add(New AutoReplaceTrigger("=>", ">="))
            .AutoReplaceTriggers.Add(New AutoReplaceTrigger("=<", "<="))

            ' Setzen der Trennzeichen (zum Markieren)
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
            .Splits.Add(New Split("-="))
            .Splits.Add(New Split("=-"))
            .Splits.Add(New Split("--"))
            .Splits.Add(New Split("/*"))
            .Splits.Add(New Split("*/"))
            .Splits.Add(New Split("//"))
            .Splits.Add(New Split("#region"))
            .Splits.Add(New Split("#endregion"))
            .Splits.Add(New Split("///"))
        End With

        ' Words after which the choice list offers the registered table names; they are matched
        ' against the trimmed lower-case lexem before the caret.
        _ContextChoiseTableKeywords.Add("from")
        _ContextChoiseTableKeywords.Add("where")
        _ContextChoiseTableKeywords.Add("and")
        _ContextChoiseTableKeywords.Add("or")
        _ContextChoiseTableKeywords.Add("join")
        _ContextChoiseTableKeywords.Add("on")
        _ContextChoiseTableKeywords.Add("not")

        ' The keyword format of every loaded language gets the custom draw handler, so keywords
        ' are painted in upper case whatever their typed case; the stored text stays unchanged.
        For Each format_manager As FormatManager In EditControl.Languages
            Dim format_ As Format = TryCast(format_manager(FormatType.KeyWord), Format)

            If format_ IsNot Nothing Then
                AddHandler format_.OnCustomDraw, AddressOf format_OnCustomDraw_uppercase
            End If
        Next format_manager

        ' FontSize runs RefreshFont, which also re-applies the SQL configuration; FilterText then
        ' writes the start text into both editors, and RefreshDesign shows txtFilter because
        ' IsUseEditControl starts False.
        Me.FontSize = eFontSize.Medium
        Me.FilterText = "WHERE "

        RefreshDesign()

    End Sub

    Private Sub cmd_Save_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        RaiseEvent SaveFilterClicked()
    End Sub
    Private Sub cmd_Load_Click(sender As Object, e As EventArgs) Handles cmdLoad.Click
        RaiseEvent LoadFilterClicked()
    End Sub


    ''' <summary>
    ''' Follows the same prefix order as cmd_Apply_Click, but text starting with CMD:, CMD., UPDATE,
    ''' DELETE, INSERT or SELECT makes it return without any event; only a filter expression reaches
    ''' CheckFilterClicked.
    ''' </summary>
    Private Sub cmd_Check_Click(sender As Object, e As EventArgs) Handles cmdCheck.Click
        Dim sFilter As String = Me.FilterText

        ' Empty text is reset to WHERE in the field as well; the stripping below then turns it
        ' into an empty string for CheckFilterClicked.
        If sFilter = "" Then
            Me.FilterText = "WHERE "
            sFilter = "WHERE "
        End If

        If sFilter.Trim.ToUpper.StartsWith("CMD:") Then
            Return
        End If

        If sFilter.Trim.ToUpper.StartsWith("CMD.") Then
            Return
        End If

        If sFilter.Trim.ToUpper.StartsWith("UPDATE") Then
            Return
        End If

        If sFilter.Trim.ToUpper.StartsWith("DELETE") Then
            Return
        End If

        If sFilter.Trim.ToUpper.StartsWith("INSERT") Then
            Return
        End If

        If sFilter.Trim.ToUpper.StartsWith("SELECT") Then
            Return
        End If

        If sFilter.Trim.ToUpper.StartsWith("WHERE") Then
            ' Example: '  where a = 1 ' trims to 'where a = 1', Substring(5) gives ' a = 1', and
            ' the second Trim gives 'a = 1'.
            sFilter = sFilter.Trim.Substring(5)
            sFilter = sFilter.Trim
        End If

        RaiseEvent CheckFilterClicked(sFilter)
    End Sub

    Private Sub cboSyntaxhilfe_EditValueChanged(sender As Object, e As EventArgs) Handles cboSyntaxhilfe.SelectedValueChanged

        Dim _cbItem As ComboBoxItem
        Dim _Value As String

        ' Index 0 is the Syntaxhilfe caption item; resetting EditValue to it further down raises
        ' this handler again, and this exit ends that nested call.
        Dim _Index As Integer = Me.cboSyntaxhilfe.Properties.Items.IndexOf(Me.cboSyntaxhilfe.EditValue)
        If _Index < 0 Then Exit Sub
        If _Index = 0 Then Exit Sub
        ' A separator entry is not an action, so the list goes back to its caption.
        If Me.cboSyntaxhilfe.Properties.Items(_Index).ToString = cTrennlinie Then
            Me.cboSyntaxhilfe.EditValue = Me.cboSyntaxhilfe.Properties.Items(0)
            Exit Sub
        End If

        ' ClosePopup comes before any event so the list is closed while the host reacts.
        _cbItem = TryCast(Me.cboSyntaxhilfe.Properties.Items(_Index), ComboBoxItem)
        Me.cboSyntaxhilfe.ClosePopup()

        ' Prüfen, ob es ein Item zum Auswählen ist
        If _cbItem Is Nothing Then Exit Sub
        If _cbItem.Value Is Nothing Then Exit Sub

        ' Non-string values go to the host as the Tag, and the filter text is not touched.
        If Not TypeOf _cbItem.Value Is String Then
            RaiseEvent SyntaxClicked(_cbItem.DisplayText, _cbItem.Value)
            Me.cboSyntaxhilfe.EditValue = Me.cboSyntaxhilfe.Properties.Items(0)
            Application.DoEvents()
            Exit Sub
        End If

        _Value = _cbItem.Value.ToString().Trim

        ' The list is reset to its caption before the text is inserted or events are raised;
        ' DoEvents processes pending window messages before continuing.
        Me.cboSyntaxhilfe.EditValue = Me.cboSyntaxhilfe.Properties.Items(0)
        Application.DoEvents()

        ' Example: a value 'AND x = 1 #ADDTOFILTER#' is trimmed, loses the marker and becomes 'AND
        ' x = 1 ', which AddFilterText trims again; SyntaxAdded gets the text without the marker.
        If _Value.Contains("#ADDTOFILTER#") Then

            ' Filter vorbereiten und dem Filter hinzufügen
            _Value = _Value.Replace("#ADDTOFILTER#", "")
            AddFilterText(_Value)

            RaiseEvent SyntaxAdded(_cbItem.DisplayText, _Value)

        Else

            ' Items without the marker only notify the host; the original value object is passed,
            ' not the trimmed copy.
            RaiseEvent SyntaxClicked(_cbItem.DisplayText, _cbItem.Value)

        End If

    End Sub

    ''' <summary>
    ''' One handler serves both editors, as both KeyDown events are wired to it.
    ''' </summary>
    Private Sub txtFilter_KeyDown(sender As Object, e As KeyEventArgs) Handles EditControl.KeyDown, txtFilter.KeyDown

        _IsReturnHandled = False

        Select Case e.KeyCode

            Case Keys.Enter, Keys.Return
                ' Ctrl+Enter and Shift+Enter fall through so the editor handles them itself; while
                ' the EditControl's choice list is visible, plain Enter is left to the editor too.
                If Not e.Control And Not e.Shift Then
                    If Not EditControl.ContextChoiceController.IsVisible Then
                        e.Handled = True
                        _IsReturnHandled = True
                        cmd_Apply_Click(Nothing, Nothing)     ' Return werden Null-Werte beim Click-Ereignis übergeben
                        Exit Sub
                    End If

                End If

            ' Ctrl+A selects all text in whichever editor is active.
            Case Keys.A
                If e.Control Then
                    If Me.IsUseEditControl Then
                        EditControl.SelectAll()
                    Else
                        txtFilter.SelectAll()
                    End If
                End If

        End Select

    End Sub

    Private Sub txtFilter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles EditControl.KeyPress, txtFilter.KeyPress
        ' Swallows the character of an Enter that KeyDown already used to apply the filter; any
        ' other key passes, because KeyDown cleared the flag.
        e.Handled = _IsReturnHandled
    End Sub

    Private Sub SplitContainer_SplitterMoved(sender As Object, e As SplitterEventArgs)
        ' SplitterDistance sets the flag while it moves the splitter, so only user moves reach the
        ' host.
        If _NoSplitterMovedEvent Then Exit Sub
        RaiseEvent SplitterMoved(Me.SplitContainerControl.SplitterPosition)
    End Sub

    Private Sub EditControl_VisibleChanged(sender As Object, e As EventArgs) Handles EditControl.VisibleChanged
        Dim _Text As String = ""
        If EditControl.Visible Then
            ' Runs only the first time EditControl becomes visible: it writes a sample of German
            ' umlauts and ß, repaints, then restores the previous text (Nothing counts as empty)
            ' and repaints again.
            If Not _EditControlInit Then
                If Not EditControl.Text Is Nothing Then _Text = EditControl.Text
                EditControl.Text = "ÄÖÜäöüß"
                EditControl.Refresh()
                EditControl.Text = _Text
                EditControl.Refresh()
                _EditControlInit = True
            End If
        End If
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles EditControl.TextChanged, txtFilter.TextChanged
        Dim _List As New List(Of String)
        Dim _Text As String

        ' Only the plain text box is corrected: the handler exits while its own write-back is
        ' running, when correction is off, or while EditControl is active.
        If _TextReplaceInProgress Then Exit Sub
        If Not _IsSyntaxCorrection Then Exit Sub

        If IsUseEditControl Then Exit Sub

        ' Each entry is matched case-insensitively and replaced by its upper-case form; entries
        ' with spaces at both ends only match words set off by spaces.
        _List.Add(" and ")
        _List.Add(" or ")
        _List.Add(" like ")
        _List.Add("where ")
        _List.Add(" where ")
        _List.Add(" not ")
        _List.Add("select ")
        _List.Add(" select ")
        _List.Add(" from ")
        _List.Add(" in ")
        _List.Add("delete ")
        _List.Add(" delete ")
        _List.Add("drop ")
        _List.Add(" drop ")
        _List.Add("insert")
        _List.Add(" insert ")
        _List.Add("update ")
        _List.Add(" update ")
        _List.Add(" set ")
        _List.Add(" between ")
        _List.Add("not ")
        _List.Add(" not ")

        ' From here until the flag is cleared, the TextChanged raised by the write-back returns at
        ' once.
        _TextReplaceInProgress = True

        If IsUseEditControl Then

            Dim _lineNumber As Integer = EditControl.CurrentLine
            Dim _ColumnNumber As Integer = EditControl.CurrentColumn
            Dim v As Integer

            EditControl.MoveToBeginning()
            EditControl.ReplaceAll("=>", False, ">=")
            EditControl.ReplaceAll("=<", False, "<=")

            For Each item As String In _List
                v = EditControl.Text.IndexOf(item, StringComparison.OrdinalIgnoreCase)
                If v > -1 Then
                    EditControl.ReplaceAll(item, False, False, True, item.ToUpper())
                End If
            Next

            EditControl.FlushChanges()
            EditControl.Refresh()

        Else
            _Text = Me.txtFilter.Text

            _Text = _Text.Replace("=>", ">=")
            _Text = _Text.Replace("=<", "<=")

            Dim SelectionStart As Integer = txtFilter.SelectionStart
            Dim SelectionLength As Integer = txtFilter.SelectionLength

            ' Every replacement keeps the text length, so the saved selection still points at the
            ' same characters afterwards. Quoted literals are kept as they are, and a letter at either
            ' end of an entry must not touch another letter.
            For Each item As String In _List
                ' The first alternative matches a quoted literal from an apostrophe to the next
                ' one or to the end, and the evaluator returns it unchanged; the second matches
                ' the entry, and returns its upper-case form. Example with 'where ': in 'nowhere
                ' x' the o before it blocks the match, while in "where n = 'where '" only the
                ' first one turns into WHERE.
                _Text = Regex.Replace(_Text, "'[^']*(?:'|$)|" & If(Char.IsLetter(item(0)), "(?<!\w)", "") & item & If(Char.IsLetter(item(item.Length - 1)), "(?!\w)", ""), Function(m As Match) If(m.Value.StartsWith("'"), m.Value, item.ToUpper), RegexOptions.IgnoreCase)
            Next

            ' Assigning Text moves the caret, so the saved selection is restored afterwards.
            txtFilter.Text = _Text
            txtFilter.SelectionStart = SelectionStart
            txtFilter.SelectionLength = SelectionLength
        End If

        _TextReplaceInProgress = False

    End Sub

#Region "Refresh Control"

    Private Sub FilterBar_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Becoming visible uses the same forced repaint as a resize.
        Invalidate()
    End Sub

    Public Overloads Sub Invalidate()
        ' Hides the base Invalidate and does nothing while the control is hidden; moving the
        ' splitter one pixel and back, each time followed by Refresh, makes the panels lay out and
        ' repaint.
        If Me.Visible Then
            ' Um die Controls zuerst zu aktualisieren. Da ansonsten der Rahmen nicht sichtbar ist.
            SplitContainerControl.SplitterPosition = SplitContainerControl.SplitterPosition + 1
            Refresh()
            SplitContainerControl.SplitterPosition = SplitContainerControl.SplitterPosition - 1
            Refresh()
        End If
    End Sub

    Private Sub FilterBar_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Wird hier noch zusätzlich gemacht, da ansonsten bei der Größenanpassung die Controls nicht neu gezeichnet werden.
        Invalidate()
    End Sub

#End Region

#Region "Context sections"
    Private Sub EditControl_ContextPromptBeforeOpen(sender As Object, e As CancelEventArgs) Handles EditControl.ContextPromptBeforeOpen
        Dim _CharIndex As Integer
        Dim _LexemLine As ILexemLine = EditControl.GetLine(EditControl.CurrentLine)
        Dim _LexemText As ILexem

        ' The result is the index of the last space or bracket lexem before the caret; the lexem
        ' just before it is the word looked up in the prompt items.
        _CharIndex = Me.GetContextPromptCharIndex(_LexemLine, EditControl.CurrentPosition.X)

        ' Zero or -1 means there is no separator, or nothing stands before it, so no prompt opens.
        If Not (_CharIndex > 0) Then
            e.Cancel = True
            Exit Sub
        End If

        _LexemText = TryCast(_LexemLine.LineLexems(_CharIndex - 1), ILexem)

        If _LexemLine.LineLexems.Count < 2 Then
            e.Cancel = True
            Exit Sub
        End If

        ' The text is lower-cased but not trimmed here, while PopulateContextPromptItems trims it
        ' before the lookup.
        If _ContextPromptItems.ContainsKey(_LexemText.Text.ToLower) Then
            _ContextPromptLexem = _LexemText.Text
            e.Cancel = False
        Else
            e.Cancel = True
        End If

    End Sub

    Private Sub EditControl_ContextPromptClose(sender As Object, e As ContextPromptCloseEventArgs) Handles EditControl.ContextPromptClose
        _ContextPromptLexem = ""
    End Sub

    Private Sub EditControl_ContextPromptOpen(sender As Object, e As ContextPromptUpdateEventArgs) Handles EditControl.ContextPromptOpen
        ' An empty lexem means BeforeOpen did not accept this prompt, so the list is left as the
        ' editor built it.
        If _ContextPromptLexem <> "" Then
            Me.PopulateContextPromptItems(e)
        End If
    End Sub

    Private Sub EditControl_ContextChoiceBeforeOpen(sender As Object, e As CancelEventArgs) Handles EditControl.ContextChoiceBeforeOpen
        Dim _CharIndex As Integer
        Dim _LexemLine As ILexemLine = EditControl.GetLine(EditControl.CurrentLine)
        Dim _LexemText As ILexem

        ' Same approach as the prompt, but dot and colon also count as separators, so 't.' offers
        ' the columns registered for 't'.
        _CharIndex = GetContextChoiceCharIndex(_LexemLine, EditControl.CurrentPosition.X)

        If Not (_CharIndex > 0) Then
            e.Cancel = True
            Exit Sub
        End If

        _LexemText = TryCast(_LexemLine.LineLexems(_CharIndex - 1), ILexem)

        If _LexemLine.LineLexems.Count < 2 Then
            e.Cancel = True
            Exit Sub
        End If

        ' Opens when the lexem has choice entries, or when it is a table keyword and at least one
        ' table name is registered; the trimmed text is kept for PopulateContextChoiseItems.
        If _ContextChoiseItems.ContainsKey(_LexemText.Text.Trim.ToLower) Or (_ContextChoiseTableKeywords.Contains(_LexemText.Text.Trim.ToLower) And _ContextChoiseTableItems.Count > 0) Then
            _ContextChoiseLexem = _LexemText.Text.Trim
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub EditControl_ContextChoiceClose(controller As IContextChoiceController, dialogresult As DialogResult) Handles EditControl.ContextChoiceClose
        _ContextChoiseLexem = ""
    End Sub

    Private Sub EditControl_ContextChoiceOpen(controller As IContextChoiceController) Handles EditControl.ContextChoiceOpen
        PopulateContextChoiseItems(controller)
    End Sub

    ''' <summary>
    ''' Adds up lexem lengths from the line start and stops at the first lexem whose end reaches the
    ''' caret position; that lexem is not tested. Example: lexems 'from' (4) and ' ' (1) with
    ''' position 6 give lengths 4 and 5, so the space at index 1 is the result and the caller reads
    ''' 'from'. Returns -1 when no separator comes before the caret.
    ''' </summary>
    Private Function GetContextPromptCharIndex(line As ILexemLine, position As Integer) As Integer
        Dim result As Integer = -1
        Dim length As Integer
        Dim lastIndex As Integer = line.LineLexems.Count - 1

        For i As Integer = 0 To lastIndex

            Dim lexem As ILexem = TryCast(line.LineLexems(i), ILexem)
            length += lexem.Length

            If length >= position Then
                Exit For
            End If

            If lexem.Text = "(" Then
                result = i
            End If

            If lexem.Text = " " Then
                result = i
            End If

        Next

        Return result
    End Function

    ''' <summary>
    ''' Works like GetContextPromptCharIndex with dot, space, bracket and colon as separators.
    ''' Example: lexems 't' and '.' with position 3 give lengths 1 and 2, return 1, and the caller
    ''' reads 't'.
    ''' </summary>
    Private Function GetContextChoiceCharIndex(line As ILexemLine, position As Integer) As Integer
        Dim result As Integer = -1
        Dim length As Integer
        Dim lastIndex As Integer = line.LineLexems.Count - 1

        For i As Integer = 0 To lastIndex

            Dim lexem As ILexem = TryCast(line.LineLexems(i), ILexem)
            length += lexem.Length

            If length >= position Then
                Exit For
            End If

            If lexem.Text = "." Then
                result = i
            End If

            If lexem.Text = " " Then
                result = i
            End If

            If lexem.Text = "(" Then
                result = i
            End If

            If lexem.Text = ":" Then
                result = i
            End If
        Next

        Return result
    End Function

    Private Sub PopulateContextChoiseItems(controller As IContextChoiceController)
        ' Tabellen
        If _ContextChoiseTableKeywords.Contains(_ContextChoiseLexem.Trim.ToLower) Then
            For Each _Item As String In Me._ContextChoiseTableItems.Keys
                ' The trimmed name as first added is shown, not the lower-case key.
                controller.Items.Add(Me._ContextChoiseTableItems(_Item), EditControl.ContextChoiceController.Images("Tabelle"))
            Next
            Return
        End If

        ' Felder
        If Not _ContextChoiseItems.ContainsKey(_ContextChoiseLexem.Trim.ToLower) Then Exit Sub

        ' Column entries appear in the order they were added for this lexem.
        For Each _Item As udtContextChoiseItem In _ContextChoiseItems(_ContextChoiseLexem.Trim.ToLower)

            Select Case _Item.Type

                Case eContextChoiseType.Column
                    controller.Items.Add(_Item.Value, _Item.Tooltip, EditControl.ContextChoiceController.Images("Spalte"))

                Case eContextChoiseType.Unknown
                    controller.Items.Add(_Item.Value, _Item.Tooltip)

            End Select

        Next

    End Sub

    Private Sub PopulateContextPromptItems(ByVal e As ContextPromptUpdateEventArgs)
        ' The editor's own prompt list is cleared, so only the registered entries for the lexem
        ' are shown.
        e.List.Clear()

        If _ContextPromptItems.ContainsKey(_ContextPromptLexem.Trim.ToLower) Then
            For Each item As udtContextPromptItem In _ContextPromptItems(_ContextPromptLexem.Trim.ToLower)
                e.AddPrompt(item.Value, item.Description)
            Next
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Only the painted text changes: the snippet ends up drawn fully in upper case.
    ''' </summary>
    Private Sub format_OnCustomDraw_uppercase(sender As Object, e As CustomSnippetDrawEventArgs)
        Dim text As String = e.Text
        text = text.ToLower()
        text = text.Substring(0, 1).ToString().ToUpper() & text.Substring(1, text.Length - 1)
        e.Text = text.ToUpper()
    End Sub

    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) _
    Handles Root.CustomButtonClick

    End Sub

#Region "Properties"

    ''' <summary>
    ''' Repaints the editors and buttons and moves the syntax help combo to layout row 1 when Load
    ''' and Save are hidden, else to row 2.
    ''' </summary>
    Sub RefreshWindow()
        Me.txtFilter.Invalidate()
        Me.EditControl.Invalidate()
        Me.TableLayoutPanel.Invalidate()
        Me.cmdApply.Invalidate()
        Me.cmdCheck.Invalidate()
        Me.cmdLoad.Invalidate()
        Me.cboSyntaxhilfe.Invalidate()
        If Not Me.IsLoadSaveVisible Then
            TableLayoutPanel.SetRow(cboSyntaxhilfe, 1)
        Else
            TableLayoutPanel.SetRow(cboSyntaxhilfe, 2)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the font of each named editor format at the new size, keeping its family, style,
    ''' unit and character set, then sets txtFilter to Calibri bold of the same size.
    ''' </summary>
    Sub RefreshFont()

        Dim _Size As Single
        Select Case Me.FontSize
            Case eFontSize.Small
                _Size = 12
            Case eFontSize.Medium
                _Size = 14
            Case eFontSize.Large
                _Size = 18
        End Select


        With EditControl
            .Language("Variable").Font = New Font(.Language("Variable").Font.FontFamily, _Size, .Language("Variable").Font.Style, .Language("Variable").Font.Unit, .Language("Variable").Font.GdiCharSet, .Language("Variable").Font.GdiVerticalFont)
            .Language("Function").Font = New Font(.Language("Function").Font.FontFamily, _Size, .Language("Function").Font.Style, .Language("Function").Font.Unit, .Language("Function").Font.GdiCharSet, .Language("Function").Font.GdiVerticalFont)
            .Language("Text").Font = New Font(.Language("Text").Font.FontFamily, _Size, .Language("Text").Font.Style, .Language("Text").Font.Unit, .Language("Text").Font.GdiCharSet, .Language("Text").Font.GdiVerticalFont)
            .Language("Whitespace").Font = New Font(.Language("Whitespace").Font.FontFamily, _Size, .Language("Whitespace").Font.Style, .Language("Whitespace").Font.Unit, .Language("Whitespace").Font.GdiCharSet, .Language("Whitespace").Font.GdiVerticalFont)
            .Language("KeyWord").Font = New Font(.Language("KeyWord").Font.FontFamily, _Size, .Language("KeyWord").Font.Style, .Language("KeyWord").Font.Unit, .Language("KeyWord").Font.GdiCharSet, .Language("KeyWord").Font.GdiVerticalFont)
            .Language("String").Font = New Font(.Language("String").Font.FontFamily, _Size, .Language("String").Font.Style, .Language("String").Font.Unit, .Language("String").Font.GdiCharSet, .Language("String").Font.GdiVerticalFont)
            .Language("Number").Font = New Font(.Language("Number").Font.FontFamily, _Size, .Language("Number").Font.Style, .Language("Number").Font.Unit, .Language("Number").Font.GdiCharSet, .Language("Number").Font.GdiVerticalFont)
            .Language("Operator").Font = New Font(.Language("Operator").Font.FontFamily, _Size, .Language("Operator").Font.Style, .Language("Operator").Font.Unit, .Language("Operator").Font.GdiCharSet, .Language("Operator").Font.GdiVerticalFont)
            .Language("Comment").Font = New Font(.Language("Comment").Font.FontFamily, _Size, .Language("Comment").Font.Style, .Language("Comment").Font.Unit, .Language("Comment").Font.GdiCharSet, .Language("Comment").Font.GdiVerticalFont)
            .Language("SelectedText").Font = New Font(.Language("SelectedText").Font.FontFamily, _Size, .Language("SelectedText").Font.Style, .Language("SelectedText").Font.Unit, .Language("SelectedText").Font.GdiCharSet, .Language("SelectedText").Font.GdiVerticalFont)
            .Language("CollapsedText").Font = New Font(.Language("CollapsedText").Font.FontFamily, _Size, .Language("CollapsedText").Font.Style, .Language("CollapsedText").Font.Unit, .Language("CollapsedText").Font.GdiCharSet, .Language("CollapsedText").Font.GdiVerticalFont)
            ' The SQL configuration is applied again after the format fonts have been replaced.
            .ApplyConfiguration("SQL")
        End With

        ' All four appearance states get the same font, so the text box does not change size on
        ' focus, read-only or disabled.
        With Me.txtFilter.Properties
            .Appearance.Font = New Drawing.Font("Calibri", _Size, FontStyle.Bold)
            .AppearanceFocused.Font = New Drawing.Font("Calibri", _Size, FontStyle.Bold)
            .AppearanceDisabled.Font = New Drawing.Font("Calibri", _Size, FontStyle.Bold)
            .AppearanceReadOnly.Font = New Drawing.Font("Calibri", _Size, FontStyle.Bold)
        End With

    End Sub

    Public Property FontSize As eFontSize
        Get
            Return _FontSize
        End Get
        Set(value As eFontSize)
            _FontSize = value
            ' Each assignment rebuilds the fonts, even when the value is unchanged.
            RefreshFont()
        End Set
    End Property

    ''' <summary>
    ''' Gibt zurück oder legt fest, ob das Steuerelement EditControl verwendet werden soll, statt dem TextBox-Control
    ''' </summary>
    Public Property IsUseEditControl As Boolean
        Get
            Return _IsUseEditControl
        End Get
        Set(value As Boolean)

            ' Before switching, the text is copied from the editor that was active into the one
            ' that will be active, so the filter is kept.
            If value Then
                EditControl.Text = txtFilter.Text
            Else
                txtFilter.Text = EditControl.Text
            End If

            _IsUseEditControl = value
            RefreshDesign()
        End Set
    End Property

    Public Property ContextMenuHeader As ContextMenuStrip
        Get
            Return _ContextMenu
        End Get
        Set(value As ContextMenuStrip)
            _ContextMenu = value
        End Set
    End Property

    Public Property SplitterDistance As Integer
        Get
            Return SplitContainerControl.SplitterPosition
        End Get
        Set(value As Integer)
            ' The flag stops SplitContainer_SplitterMoved from passing this programmatic change on
            ' to the host.
            _NoSplitterMovedEvent = True
            SplitContainerControl.SplitterPosition = value
            _NoSplitterMovedEvent = False
        End Set
    End Property

    Public Property HeaderIcon As Image
        Get
            Return Root.CaptionImageOptions.Image
        End Get
        Set(ByVal value As Image)
            Root.CaptionImageOptions.Image = value
        End Set
    End Property

    Public Property HeaderTitle As String
        Get
            Return Root.Text
        End Get
        Set(value As String)
            Root.Text = value
        End Set
    End Property

    Public Property HeaderDescription As String
        Get
            ' Reads and writes the first custom header button, the one added in the constructor.
            With LayoutControl1.Root
                Dim Button As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
                Button = .CustomHeaderButtons.Item(0)
                Return Button.Caption
            End With
        End Get
        Set(value As String)
            With LayoutControl1.Root
                Dim Button As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
                Button = .CustomHeaderButtons.Item(0)
                Button.Caption = value
                Button.Enabled = True
                ' An empty description hides the button; any other text shows it with that
                ' caption.
                Button.Visible = IIf(value <> "", True, False)
            End With
        End Set
    End Property

    Public Property Image As Image
        Get
            Return PictureBox.Image
        End Get
        Set(ByVal value As Image)
            PictureBox.Image = value
        End Set
    End Property

    Public ReadOnly Property SyntaxItems As FilterBarSyntaxCollection
        Get
            ' Each read returns a new FilterBarSyntaxCollection over cboSyntaxhilfe; it holds no
            ' state of its own here.
            Dim _Collection As New FilterBarSyntaxCollection(cboSyntaxhilfe)
            Return _Collection
        End Get
    End Property

    Public Property IsLoadSaveVisible As Boolean
        Get
            ' Returns the last value set, also while this control or one of its parents is hidden.
            Return _IsLoadSaveVisible
        End Get
        Set(value As Boolean)
            ' Both buttons are switched together, and RefreshWindow moves the syntax combo to the
            ' matching layout row.
            _IsLoadSaveVisible = value
            cmdLoad.Visible = value
            cmdSave.Visible = value
            RefreshWindow()
        End Set
    End Property

    Public Property IsSyntaxVisible As Boolean
        Get
            Return cboSyntaxhilfe.Visible
        End Get
        Set(value As Boolean)
            ' Unlike IsLoadSaveVisible, this reads the combo's Visible directly, with no cached
            ' value.
            cboSyntaxhilfe.Visible = value
        End Set
    End Property

    Public Property FilterText As String
        Get
            ' Only the active editor is read, even though the setter writes both.
            If IsUseEditControl Then
                Return EditControl.Text
            Else
                Return txtFilter.Text
            End If
        End Get
        Set(value As String)
            ' Both editors get the text so a later switch of IsUseEditControl shows it; the caret
            ' goes to the start in EditControl and to the end in txtFilter.
            EditControl.Text = value
            EditControl.CurrentPosition = New Point(1, 1)
            txtFilter.Text = value
            txtFilter.SelectionStart = Len(txtFilter.Text)
            txtFilter.SelectionLength = 0
        End Set
    End Property

    Public Property BackgroundColor As Color
        Get
            Return Me.BackColor
        End Get
        Set(value As Color)
            ' The given color is used only when IsThemeActivated returns True; otherwise, or if
            ' anything throws, the system control color is used.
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

#End Region

#End Region

#Region "Private"

    Private Sub RefreshDesign()

        ' Exactly one of the two editors is visible, chosen by IsUseEditControl.
        txtFilter.Visible = Not IsUseEditControl
        EditControl.Visible = IsUseEditControl

    End Sub

    ''' <summary>
    ''' Runs for the Apply button and for plain Enter. Prefixes are tested in this order after
    ''' trimming and upper-casing: CMD:, CMD., UPDATE, DELETE, INSERT, SELECT; the first match
    ''' raises its event and ends the method. Anything else is a filter expression and goes to
    ''' ApplyFilterClicked.
    ''' </summary>
    Private Sub cmd_Apply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
        ' Innerhalb eines Filters dürfen die Values nur mit einfachen linken oberen Hochkommas verwendet werden( ' ).
        Dim sFilter As String = Me.FilterText

        ' Empty text is reset to WHERE in the field, and ApplyFilterClicked then gets an empty
        ' string after the stripping below.
        If sFilter = "" Then
            Me.FilterText = "WHERE "
            sFilter = "WHERE "
        End If

        If sFilter.Trim.ToUpper.StartsWith("CMD:") Then
            ' Replace removes every CMD: in the upper-cased text, not only the prefix. Example:
            ' 'cmd: reload' becomes 'RELOAD'.
            sFilter = sFilter.ToUpper.Replace("CMD:", "").Trim
            RaiseEvent ExecuteCommand(sFilter)
            Exit Sub
        End If

        If sFilter.Trim.ToUpper.StartsWith("CMD.") Then
            sFilter = sFilter.ToUpper.Replace("CMD.", "").Trim
            RaiseEvent ExecuteCommand(sFilter)
            Exit Sub
        End If

        ' Full statements keep their original case and spacing.
        If sFilter.Trim.ToUpper.StartsWith("UPDATE") Then
            RaiseEvent ExecuteSQLCommand(eCommandType.SQL_Update, sFilter)
            Exit Sub
        End If

        If sFilter.Trim.ToUpper.StartsWith("DELETE") Then
            RaiseEvent ExecuteSQLCommand(eCommandType.SQL_Delete, sFilter)
            Exit Sub
        End If

        If sFilter.Trim.ToUpper.StartsWith("INSERT") Then
            RaiseEvent ExecuteSQLCommand(eCommandType.SQL_Insert, sFilter)
            Exit Sub
        End If

        If sFilter.Trim.ToUpper.StartsWith("SELECT") Then
            RaiseEvent ExecuteSQLCommand(eCommandType.SQL_Select, sFilter)
            Exit Sub
        End If

        If sFilter.Trim.ToUpper.StartsWith("WHERE") Then
            ' Example: 'WHERE name = 'x'' becomes "name = 'x'", and plain 'WHERE ' becomes an
            ' empty filter.
            sFilter = sFilter.Trim.Substring(5)
            sFilter = sFilter.Trim
        End If

        RaiseEvent ApplyFilterClicked(sFilter)

    End Sub

    ''' <summary>
    ''' Inserts a snippet at the caret of the active editor and always returns True.
    ''' </summary>
    Public Function AddFilterText(sSQL As String) As Boolean

        If Me.IsUseEditControl Then
            ' EditControl gets the snippet with one leading space at the current line and column;
            ' the text is not trimmed.
            EditControl.InsertText(EditControl.CurrentLine, EditControl.CurrentColumn, " " & sSQL)
        Else
            ' The text box is split at the caret, both halves and the snippet are trimmed and
            ' joined with single spaces. Example: 'a = 1' with the caret at 5 and 'AND b = 2'
            ' becomes 'a = 1 AND b = 2', with the caret at 5 + 10 = 15, the end.
            Dim Start As Integer = txtFilter.SelectionStart
            Dim Text1 As String = txtFilter.Text.Substring(0, Start)
            Dim Text2 As String = txtFilter.Text.Substring(Start, txtFilter.Text.Length - Start)

            txtFilter.Text = (Text1.Trim & " " & sSQL.Trim & " " & Text2.Trim).Trim

            txtFilter.Focus()
            txtFilter.SelectionStart = Start + (sSQL.Trim & " ").Length
            txtFilter.SelectionLength = 0
        End If

        Return True

    End Function

    Public Sub AddExtension(strExtension As String)

        ' These add to and clear the current language of EditControl; the text box is not
        ' affected.
        EditControl.Language.Extensions.Add(strExtension)

    End Sub

    Public Sub ClearExtensions()
        EditControl.Language.Extensions.Clear()
    End Sub

    Public Sub AddAutoReplaceTrigger(strFrom As String, strTo As String)

        ' Added triggers keep the two set in the constructor unless ClearAutoReplaceTriggers ran
        ' first.
        EditControl.Language.AutoReplaceTriggers.Add(New AutoReplaceTrigger(strFrom, strTo))

    End Sub

    Public Sub ClearAutoReplaceTriggers()
        EditControl.Language.AutoReplaceTriggers.Clear()
    End Sub
    Public Sub AddSplit(strText As String)
        ' Adds a split to the current EditControl language, next to those set in the constructor.
        EditControl.Language.Splits.Add(New Split(strText))
    End Sub

    Public Sub ClearSplits()
        EditControl.Language.Splits.Clear()
    End Sub

    Public Sub AddContextPromptItem(Key As String, Value As String, Description As String)
        ' Es kann auch mehre Prompt-Items zu einem Lexem geben.

        Dim _Items As List(Of udtContextPromptItem)

        ' Den Key in kleinen Buchstaben zu verarbeiten,
        ' da später auch nur mit kleinen Buchstaben verglichen wird.

        If _ContextPromptItems.ContainsKey(Key.Trim.ToLower) Then
            ' The list for an existing key is taken out and added back under the same key with the
            ' new entry at its end, so entries add up and are not replaced.
            _Items = _ContextPromptItems(Key.Trim.ToLower)
            _ContextPromptItems.Remove(Key.Trim.ToLower)
        Else
            _Items = New List(Of udtContextPromptItem)
        End If

        Dim _Item As New udtContextPromptItem()
        _Item.Value = Value
        _Item.Description = Description
        _Items.Add(_Item)

        _ContextPromptItems.Add(Key.Trim.ToLower, _Items)

    End Sub
    Public Sub ClearContextPromptItems()
        ' Removes all prompt entries for every lexem; an open prompt keeps what it already shows.
        _ContextPromptItems?.Clear()
    End Sub

    Public Sub AddContextChoiseItem(Key As String, Value As String, Type As eContextChoiseType, Optional ToolTip As String = "")
        ' Es kann auch mehre Choise-Items zu einem Lexem geben.

        Dim _Items As List(Of udtContextChoiseItem)

        ' Den Key in kleinen Buchstaben zu verarbeiten,
        ' da später auch nur mit kleinen Buchstaben verglichen wird.

        If _ContextChoiseItems.ContainsKey(Key.Trim.ToLower) Then
            ' Same add-up handling as AddContextPromptItem; the key is trimmed and lower-cased to
            ' match the lookups in BeforeOpen and Populate.
            _Items = _ContextChoiseItems(Key.Trim.ToLower)
            _ContextChoiseItems.Remove(Key.Trim.ToLower)
        Else
            _Items = New List(Of udtContextChoiseItem)
        End If

        Dim _Item As New udtContextChoiseItem()
        _Item.Value = Value
        _Item.Type = Type
        _Item.Tooltip = ToolTip
        _Items.Add(_Item)

        _ContextChoiseItems.Add(Key.Trim.ToLower, _Items)

    End Sub

    Public Sub ClearContextChoiseItems()
        ' Without choice entries, the list can still open after a table keyword while table names
        ' are registered.
        _ContextChoiseItems?.Clear()
    End Sub

    Public Sub AddContextChoiseTableItem(TableName As String)
        ' The first casing of a name is kept; later names differing only in case are ignored.
        If Not _ContextChoiseTableItems.ContainsKey(TableName.Trim.ToLower) Then
            _ContextChoiseTableItems.Add(TableName.Trim.ToLower, TableName.Trim)
        End If
    End Sub

    Public Sub ClearContextChoiseTableItems()
        ' With no table names left, table keywords no longer open the choice list unless they have
        ' column entries.
        _ContextChoiseTableItems?.Clear()
    End Sub

#End Region

End Class
End Namespace
