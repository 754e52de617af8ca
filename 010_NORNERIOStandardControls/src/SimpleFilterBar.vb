' Provides a filter bar control that turns a search text and an optional chosen column into a
' filter over a DataTable. The filter comes in two forms: a DataView filter on a BindingSource, or
' an SQL WHERE fragment for the configured DBMS. Typing restarts a 700 ms timer. The tick, Enter,
' the text box button, a wildcard menu choice and property changes all go through SetNewFilterInt,
' which raises FilterChanged. The control handles its own FilterChanged by rebuilding _Binding
' through SetBindingSource and then raising BindingSourceChanged. SetDataTable must be called
' first: it stores the table and fills the field combo, and until then the _IsLoading flag
' suppresses every filter event. GetWhereClause holds the shared rules for numeric, boolean, Guid
' and text columns.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.Standard.BaseClasses

''' <summary>
''' Composite control whose field combo lists column captions rather than column names; GetFieldName
''' maps the chosen caption back to a column name whenever a clause is built.
''' </summary>
Public Class SimpleFilterBar

    ''' <summary>
    ''' Carries the trimmed search text and the selected combo text, which is empty when all fields
    ''' are selected; the control also handles this event itself in SimpleFilterBar_FilterChanged.
    ''' </summary>
    Public Event FilterChanged(FilterText As String, FilterField As String)
    ''' <summary>
    ''' Raised only after SetBindingSource has succeeded, carrying the freshly built _Binding; a
    ''' subscriber should not keep an older instance, because the next rebuild disposes it.
    ''' </summary>
    Public Event BindingSourceChanged(BindingSource As BindingSource)

#Region "Member-Variablen"

    '#########################################################################
    '#########################################################################
    '### Member-Variablen

    Public Enum eWildCardModus
        ''' <summary>
        ''' Keine puts no '%' around the text, so LIKE must match the whole value. Vorn prepends '%'
        ''' (ends with), Hinten appends it (begins with), and VornUndHinten does both (contains).
        ''' For the text ab this gives 'ab', '%ab', 'ab%' and '%ab%' respectively.
        ''' </summary>
        Keine = 1
        Vorn = 2
        Hinten = 3
        VornUndHinten = 4
    End Enum

    ''' <summary>
    ''' Starts True so that no filter event fires before InitDataTable has filled the combo;
    ''' SetNewFilterInt, ApplyFilterText and the combo TextChanged handler all return at once while
    ''' it is set.
    ''' </summary>
    Private _IsLoading As Boolean = True
    Private _AppTitle As String
    Private _DataTable As DataTable
    ''' <summary>
    ''' Keyed by the DataType full names added in New; IsColNumeric tests a column by checking
    ''' whether its type name is one of these keys.
    ''' </summary>
    Private _NumericColumns As New Collection
    Private _ShowFieldSelector As Boolean = True
    ''' <summary>
    ''' Extra DataView filter that SetBindingSource ANDs with the generated clause; the property
    ''' setter keeps it trimmed.
    ''' </summary>
    Private _BindingSourceAdditionalFilter As String = ""
    ''' <summary>
    ''' Current filtered view over _DataTable; every rebuild in SetBindingSource disposes the
    ''' previous instance before creating a new one.
    ''' </summary>
    Private _Binding As BindingSource = Nothing
    ''' <summary>
    ''' Default mode adds '%' on both sides, which means a contains search.
    ''' </summary>
    Private _WildCardModus As eWildCardModus = eWildCardModus.VornUndHinten
    Private _AllowChangeWildCardModus As Boolean = False
    Private _AutoStartSearch As Boolean = True
    ''' <summary>
    ''' Wildcard mode menu shown by cmdWildCardModus; its four items are added in New, and their
    ''' check marks are refreshed each time it opens.
    ''' </summary>
    Private WithEvents _ContextMenuStrip As New ContextMenuStrip
    ''' <summary>
    ''' Column names compared trimmed and ignoring case; matching columns are left out of the combo
    ''' and out of the all-fields search.
    ''' </summary>
    Private _ExcludeColumns As New List(Of String)
    ''' <summary>
    ''' Maps column name to display caption; keys are matched ignoring case, both when captions are
    ''' shown and when a caption is mapped back.
    ''' </summary>
    Private _FieldCaptions As New Dictionary(Of String, String)
    ''' <summary>
    ''' Maps column name to the database column name, used only when the clause is built for the
    ''' database through WhereClause.
    ''' </summary>
    Private _DataBaseFieldNames As New Dictionary(Of String, String)
    ''' <summary>
    ''' Column names searched with the numeric rules even when their DataType is not one of the
    ''' numeric types in _NumericColumns.
    ''' </summary>
    Private _NumericFields As New List(Of String)
    ''' <summary>
    ''' These values serve as both the Tag and the Name of the four menu items; Menu_Clicked maps a
    ''' Tag back to a mode, and the Opening handler finds items by the string form of these values.
    ''' </summary>
    Const cCMenu_Wildcard_Keine As Integer = 10001
    Const cCMenu_Wildcard_Vorn As Integer = 10002
    Const cCMenu_Wildcard_Hinten As Integer = 10003
    Const cCMenu_Wildcard_VornUndHinten As Integer = 10004

#End Region

    ''' <summary>
    ''' Picks dialect details for the database form only: the boolean literal in FormatBoolean, the
    ''' Guid literal in FormatGUID, and whether LIKE compares through UPPER.
    ''' </summary>
    Public Property DBMS As Enums.eDBMS = Enums.eDBMS.eUnbekannt

    Public Property KeyFieldName As String = ""

    ''' <summary>
    ''' When False, curly braces are stripped from the text handed out as the FilterChanged
    ''' argument; the control's own handler reads the text box directly, so its BindingSource filter
    ''' still sees them.
    ''' </summary>
    Public Property AllowKlammern As Boolean = True

    Property MaxRows As Integer = 0

    ''' <summary>
    ''' When False, SetBindingSource only disposes the old view and returns False, so the
    ''' BindingSource property returns Nothing and BindingSourceChanged is never raised.
    ''' </summary>
    Public Property ReturnBindingSource As Boolean = True

    <Browsable(False)>
    Public Property ExcludeColumns As List(Of String)
        Get
            ' Recreated on read if a caller assigned Nothing, so the loops in InitDataTable and
            ' GetWhereClause always get a list to iterate.
            If _ExcludeColumns Is Nothing Then
                _ExcludeColumns = New List(Of String)
            End If
            Return _ExcludeColumns
        End Get
        Set(ByVal value As List(Of String))
            _ExcludeColumns = value
        End Set
    End Property


    <Browsable(False)>
    Public Property NumericFields As List(Of String)
        Get
            ' Same lazy recreation as ExcludeColumns, so the Contains check in GetWhereClause
            ' never receives a null list.
            If _NumericFields Is Nothing Then
                _NumericFields = New List(Of String)
            End If
            Return _NumericFields
        End Get
        Set(ByVal value As List(Of String))
            _NumericFields = value
        End Set
    End Property

    <Browsable(False)>
    Public Property FieldCaptions As Dictionary(Of String, String)
        Get
            ' Lazily recreated so GetFieldName and GetFieldCaptionText can always enumerate the
            ' keys.
            If _FieldCaptions Is Nothing Then
                _FieldCaptions = New Dictionary(Of String, String)
            End If
            Return _FieldCaptions
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _FieldCaptions = value
        End Set
    End Property

    <Browsable(False)>
    Public Property DataBaseFieldNames As Dictionary(Of String, String)
        Get
            ' Lazily recreated so GetWhereClauseColumnName can always enumerate the keys.
            If _DataBaseFieldNames Is Nothing Then
                _DataBaseFieldNames = New Dictionary(Of String, String)
            End If
            Return _DataBaseFieldNames
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _DataBaseFieldNames = value
        End Set
    End Property


    Public Property BindingSourceAdditionalFilter As String
        Get
            Return _BindingSourceAdditionalFilter
        End Get
        Set(ByVal value As String)
            ' Compares trimmed values, so a value that differs only in surrounding spaces does not
            ' refilter; a real change stores the trimmed text and refilters at once through
            ' SetNewFilterInt.
            If value.Trim = _BindingSourceAdditionalFilter.Trim Then
                Exit Property
            End If
            _BindingSourceAdditionalFilter = value.Trim
            SetNewFilterInt()
        End Set
    End Property


    Public Property AutoStartSearch As Boolean
        Get
            Return _AutoStartSearch
        End Get
        Set(ByVal value As Boolean)
            _AutoStartSearch = value
            ' The search button shows only when typing does not start the search by itself, so the
            ' user still has a way to trigger the search.
            txtSuchtext.IsButtonVisible = Not _AutoStartSearch
        End Set
    End Property

    Public Property AllowChangeWildCardModus As Boolean
        Get
            Return _AllowChangeWildCardModus
        End Get
        Set(ByVal value As Boolean)
            _AllowChangeWildCardModus = value
            ' The button that opens the wildcard menu is visible only while changing the mode is
            ' allowed.
            cmdWildCardModus.Visible = _AllowChangeWildCardModus
        End Set
    End Property

    Public Property WildCardModus As eWildCardModus
        Get
            Return _WildCardModus
        End Get
        Set(ByVal value As eWildCardModus)
            ' Assigning the current mode again does nothing; a different mode refilters
            ' immediately unless the control is still loading.
            If _WildCardModus = value Then
                Exit Property
            End If
            _WildCardModus = value
            SetNewFilterInt()
        End Set
    End Property

    Public Property ShowFieldSelector As Boolean
        Get
            Return _ShowFieldSelector
        End Get
        Set(ByVal value As Boolean)
            _ShowFieldSelector = value
            ' The combo and its label are hidden together; the all-fields text is still in the
            ' combo, so searches then run over every column.
            cboSuchfeld.Visible = _ShowFieldSelector
            lblFilterField.Visible = _ShowFieldSelector
        End Set
    End Property

    Public ReadOnly Property DataTable As DataTable
        Get
            Return _DataTable
        End Get
    End Property

    Public Property HeaderIcon As Image
        Get
            Return Header.Values.Image
        End Get
        Set(ByVal value As Image)
            Header.Values.Image = value
        End Set
    End Property

    Public Property HeaderTitle As String
        Get
            Return Header.Values.Heading
        End Get
        Set(ByVal value As String)
            Header.Values.Heading = value
        End Set
    End Property

    Public Property BackgroundColor As Color
        Get
            Return Me.BackColor
        End Get
        Set(ByVal value As Color)
            ' Without an active theme the passed color is ignored and the system Control color is
            ' used, so the control matches the standard form background.
            If Not mdlFunctions.IsThemeActivated() Then
                Me.BackColor = Color.FromKnownColor(KnownColor.Control)
            Else
                Me.BackColor = value
            End If
        End Set
    End Property

    Public Property HeaderDescription As String
        Get
            Return Header.Values.Description
        End Get
        Set(ByVal value As String)
            Header.Values.Description = value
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

    Public Property FilterText As String
        Get
            Return txtSuchtext.Value
        End Get
        Set(ByVal value As String)
            txtSuchtext.Value = value
        End Set
    End Property

    Public ReadOnly Property BindingSource As BindingSource
        Get
            ' Each read rebuilds the view from the current text and field, disposing any view
            ' handed out earlier; it returns Nothing when no table is set or ReturnBindingSource
            ' is False.
            Dim sFieldname As String = ""
            If cboSuchfeld.Text.Trim <> "- Alle Felder -" Then
                sFieldname = cboSuchfeld.Text.Trim
            End If
            If SetBindingSource(txtSuchtext.Value, sFieldname) Then
                Return _Binding
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property WhereClause As String
        Get
            ' Builds the database form of the clause: no square brackets, column names mapped
            ' through DataBaseFieldNames, and DBMS-specific LIKE, boolean and Guid literals.
            Dim sFieldname As String = ""
            If cboSuchfeld.Text.Trim <> "- Alle Felder -" Then
                sFieldname = cboSuchfeld.Text.Trim
            End If
            Return GetWhereClause(txtSuchtext.Value, sFieldname, True)
        End Get
    End Property

    Private Sub AdjustWidthComboBox_DropDown(sender As Object, e As EventArgs) Handles cboSuchfeld.DropDown
        ' Widens the drop-down when it opens so long captions are not cut off.
        clsFunctions.AdjustWidthComboBox(sender)
    End Sub

    Private Function AddToolStripMenuItem(ByRef Menu As ContextMenuStrip, ByVal Name As String, Optional ByVal Text As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipText As String = "", Optional ByVal DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText, Optional ByRef ClickHandler As EventHandler = Nothing) As System.Windows.Forms.ToolStripMenuItem
        ' The item is added and its click handler wired only when the helper returns an item;
        ' otherwise Nothing is returned and the menu stays unchanged.
        Dim MenuItem As ToolStripMenuItem = mdlFunctions.CreateToolStripMenuItem(Name, Text, Tag, Image, ToolTipText, DisplayStyle)
        If MenuItem IsNot Nothing Then
            Menu.Items.Add(MenuItem)

            If ClickHandler IsNot Nothing Then
                AddHandler MenuItem.Click, ClickHandler
            End If

            Return MenuItem
        Else
            Return Nothing
        End If

    End Function

    Private Function GetFieldName(ByVal FieldCaption As String) As String
        ' Maps the caption shown in the combo back to the FieldCaptions key whose caption matches,
        ' ignoring case and surrounding spaces. For example, with Col1 captioned Caption 1, the
        ' input caption 1 yields Col1. Text with no matching caption is returned unchanged, and
        ' blank text gives an empty string.
        If FieldCaption.Trim = "" Then
            Return ""
        End If
        For Each Key As String In FieldCaptions.Keys
            If FieldCaptions(Key).Trim.ToLower = FieldCaption.Trim.ToLower Then
                Return Key
            End If
        Next
        Return FieldCaption
    End Function

    Private Function FormatBoolean(ByVal Value As String) As Integer
        ' Normalises the yes/true words and 1 to true and everything else to false. GetWhereClause
        ' passes only 1 or 0, so 1 yields -1 on SQL Server Compact and 1 elsewhere, while 0 always
        ' yields 0.
        Select Case Value.Trim.ToLower
            Case "ja", "true", "wahr", "1"
                Value = "true"
            Case Else
                Value = "false"
        End Select
        Dim xValue As Boolean
        ' Value is now either true or false, so the parse succeeds; the False fallback only guards
        ' it.
        If Not Boolean.TryParse(Value, xValue) Then
            xValue = False
        End If
        Select Case DBMS
            Case Enums.eDBMS.eSQLServerCompact
                If xValue Then
                    Return -1
                Else
                    Return 0
                End If
            Case Else
                If xValue Then
                    Return 1
                Else
                    Return 0
                End If
        End Select
    End Function

    Private Sub Menu_Clicked(sender As Object, ByVal e As System.EventArgs)
        Dim Tag As Object = Nothing
        Dim MenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If MenuItem IsNot Nothing Then
            Tag = MenuItem.Tag
        End If
        ' Only a sender whose Tag passes the number check goes further, and any number other than
        ' the four menu constants is ignored; the WildCardModus setter refilters only when the
        ' mode really changes.
        If Not clsGlobalFunctions.IsNumber(Tag) Then
            Exit Sub
        End If
        Select Case CInt(Tag)
            Case cCMenu_Wildcard_Keine
                WildCardModus = eWildCardModus.Keine
            Case cCMenu_Wildcard_Vorn
                WildCardModus = eWildCardModus.Vorn
            Case cCMenu_Wildcard_Hinten
                WildCardModus = eWildCardModus.Hinten
            Case cCMenu_Wildcard_VornUndHinten
                WildCardModus = eWildCardModus.VornUndHinten
        End Select
    End Sub

    Private Sub cmdWildCardModus_Click(sender As Object, e As EventArgs) Handles cmdWildCardModus.Click
        ' Anchors the menu at the header's right edge, 27 pixels below its top, converted to
        ' screen coordinates so it opens down and to the left of that point.
        Dim p As New Point(Header.Left + Header.Width - 2, Header.Top + 27)
        p = PointToScreen(p)
        _ContextMenuStrip.Show(p, ToolStripDropDownDirection.BelowLeft)
    End Sub

    Private Sub _ContextMenuStrip_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenuStrip.Opening
        Dim Item As ToolStripMenuItem

        ' Items are found by the Name they were added under in New, the constant's string form;
        ' each item is checked only when its mode equals the current _WildCardModus.
        Item = CType(_ContextMenuStrip.Items(cCMenu_Wildcard_VornUndHinten.ToString), ToolStripMenuItem)
        Item.Checked = _WildCardModus = eWildCardModus.VornUndHinten

        Item = CType(_ContextMenuStrip.Items(cCMenu_Wildcard_Vorn.ToString), ToolStripMenuItem)
        Item.Checked = _WildCardModus = eWildCardModus.Vorn

        Item = CType(_ContextMenuStrip.Items(cCMenu_Wildcard_Hinten.ToString), ToolStripMenuItem)
        Item.Checked = _WildCardModus = eWildCardModus.Hinten

        Item = CType(_ContextMenuStrip.Items(cCMenu_Wildcard_Keine.ToString), ToolStripMenuItem)
        Item.Checked = _WildCardModus = eWildCardModus.Keine
    End Sub

#Region "DataTable"

    ''' <summary>
    ''' die Funktion löscht die Datatable
    ''' </summary>
    Public Sub ClearDataTable()
        ' Disposes the table and drops the reference; the combo and _Binding are left as they are,
        ' and later calls to SetBindingSource return False because they need a table.
        If _DataTable IsNot Nothing Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the field combo for _DataTable while _IsLoading blocks filter events. When
    ''' PreserveFilters is True, the earlier selection is restored if a column with that caption
    ''' still exists, and the earlier search text is always written back.
    ''' </summary>
    Private Sub InitDataTable(ByVal PreserveFilters As Boolean)
        Dim FieldCaptionsToAdd As New SortedList
        Dim SelectedFieldCaptionFound As Boolean = False

        _IsLoading = True

        Dim AktSelectedField As String = ""
        Dim AktSelectedFilterText As String = ""

        ' Without PreserveFilters both saved values stay empty, so the combo falls back to all
        ' fields and the text box is cleared.
        If PreserveFilters Then
            AktSelectedField = cboSuchfeld.Text.Trim
            AktSelectedFilterText = txtSuchtext.Value.Trim
        End If

        With cboSuchfeld
            ' The all-fields entry is always first, and its exact text is compared in several
            ' places to mean that no field is selected.
            .Items.Clear()
            .Items.Add("- Alle Felder -")
        End With

        ' Without a table, the combo keeps only the all-fields entry and the method returns here
        ' with _IsLoading still True.
        If _DataTable Is Nothing Then
            Exit Sub
        End If

        For Each oColumn As DataColumn In _DataTable.Columns
            ' Datums-Felder nicht verfügbar machen
            If Not IsColDate(oColumn) Then
                Dim ColExcluded As Boolean = False
                For Each ExcludedColumn As String In ExcludeColumns
                    If ExcludedColumn.Trim.ToUpper = oColumn.ColumnName.Trim.ToUpper Then
                        ColExcluded = True
                        Exit For
                    End If
                Next
                If ColExcluded Then
                    Continue For
                End If

                Dim FieldCaption As String = GetFieldCaptionText(oColumn.ColumnName)
                ' The SortedList is keyed by column name, so the combo lists captions in
                ' column-name order rather than caption order.
                FieldCaptionsToAdd.Add(oColumn.ColumnName, FieldCaption)
                ' The earlier selection is remembered by caption and compared ignoring case, so it
                ' survives a new table only if some column's caption matches.
                If FieldCaption.Trim.ToUpper = AktSelectedField.Trim.ToUpper Then
                    SelectedFieldCaptionFound = True
                End If
            End If
        Next

        For Each Entry As DictionaryEntry In FieldCaptionsToAdd
            cboSuchfeld.Items.Add(Entry.Value)
        Next

        If SelectedFieldCaptionFound Then
            cboSuchfeld.Text = AktSelectedField
        Else
            cboSuchfeld.Text = "- Alle Felder -"
        End If

        ' AutoStartSearch is switched off while the saved text is written back, so the
        ' ValueChanged handler does not start the search timer; the old setting, and with it the
        ' button visibility, is restored afterwards.
        Dim TempAutoStartSearch As Boolean = AutoStartSearch
        AutoStartSearch = False
        txtSuchtext.Value = AktSelectedFilterText
        AutoStartSearch = TempAutoStartSearch

        ' Only from here on do text, combo and property changes raise FilterChanged.
        _IsLoading = False
    End Sub

    Private Function GetFieldCaptionText(ByVal ColumnName As String) As String
        ' Returns the caption for a column. A FieldCaptions entry matched ignoring case and spaces
        ' wins. Otherwise the two names xWGS84 and yWGS84 come back unchanged, and any other name
        ' gets clsFunctions.GetColumnHeader's result.
        For Each Key As String In FieldCaptions.Keys
            If Key.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                Return FieldCaptions(Key)
            End If
        Next
        Select Case ColumnName.Trim.ToUpper
            Case "xWGS84".ToUpper
                Return "xWGS84"
            Case "yWGS84".ToUpper
                Return "yWGS84"
            Case Else
                Return clsFunctions.GetColumnHeader(ColumnName)
        End Select
    End Function

    Public Sub ApplyFilterText()
        ' Public trigger that raises FilterChanged without the timer; it does nothing while
        ' loading.
        If _IsLoading Then
            Exit Sub
        End If

        Dim sFilterField As String = ""
        If cboSuchfeld.Text.Trim <> "- Alle Felder -" Then
            ' The field argument here is the combo's caption passed through GetFieldCaptionText,
            ' unlike SetNewFilterInt, which passes the combo text as is; braces are also not
            ' stripped here.
            sFilterField = GetFieldCaptionText(cboSuchfeld.Text.Trim)
        End If

        RaiseEvent FilterChanged(txtSuchtext.Value.Trim, sFilterField)
    End Sub

    Public Sub SetDataTable(ByVal NewDataTable As DataTable, ByVal PreserveFilters As Boolean)
        ' Clearing the additional filter runs before the new table is stored, so a refilter
        ' triggered by that clear still works on the previous table.
        If Not PreserveFilters Then
            Me.BindingSourceAdditionalFilter = ""
        End If

        _DataTable = NewDataTable
        ' InitDataTable ends with _IsLoading False whenever a table was passed, which enables
        ' filtering.
        InitDataTable(PreserveFilters)
    End Sub

    Private Function IsColNumeric(ByVal col As DataColumn) As Boolean
        If col Is Nothing Then
            Return False
        End If
        ' Nothing yields False; otherwise the column's DataType name must be one of the keys added
        ' in New.
        Return _NumericColumns.Contains(col.DataType.ToString)
    End Function

    Private Function IsColDate(ByVal col As DataColumn) As Boolean
        If col Is Nothing Then
            Return False
        End If
        ' Only DateTime columns count as dates; the lowercased type names are compared.
        Dim sType As String = col.DataType.ToString.Trim.ToLower
        If sType = GetType(DateTime).ToString.Trim.ToLower Then
            Return True
        End If
        Return False
    End Function

#End Region

    Private Sub SimpleFilterBar_FilterChanged(ByVal FilterText As String, ByVal FilterField As String) Handles Me.FilterChanged
        '########################################################################
        ' Binding Erzeugen
        '########################################################################
        Dim sFieldname As String = ""
        ' The event arguments are not used: the combo and the text box are read again, so the
        ' argument differences between ApplyFilterText and SetNewFilterInt do not change the view.
        If cboSuchfeld.Text.Trim <> "- Alle Felder -" Then
            sFieldname = cboSuchfeld.Text.Trim
        End If
        ' When no table is set or ReturnBindingSource is False, subscribers get no
        ' BindingSourceChanged.
        If Not SetBindingSource(txtSuchtext.Value, sFieldname) Then
            Exit Sub
        End If
        RaiseEvent BindingSourceChanged(_Binding)
    End Sub

    Private Function GetWhereClauseColumnName(ByVal ColumnName As String, ByVal IsUseForDataBase As Boolean) As String
        ' In DataView form the column name is used unchanged; in database form DataBaseFieldNames
        ' maps it ignoring case, and an unmapped name is returned as it is.
        If Not IsUseForDataBase Then
            Return ColumnName
        End If
        For Each Key As String In DataBaseFieldNames.Keys
            If Key.Trim.ToLower = ColumnName.Trim.ToLower Then
                Return DataBaseFieldNames(Key)
            End If
        Next
        Return ColumnName
    End Function

    Private Function GetWhereClause(ByVal sFilterText As String, ByVal sFilterField As String, ByVal IsUseForDataBase As Boolean) As String
        ' Returns an empty string for empty text. With no field, every non-excluded column can add
        ' an equality, comparison, range or LIKE term, and all terms are joined by OR; with a
        ' field, only that column can add one.
        Dim WhereClause As New StringBuilder
        Dim WhereClausePart As String
        Dim LeftClauseBracket As String = "["
        Dim RightClauseBracket As String = "]"
        Dim sGreaterFilterText As String = ""

        ' The field arrives as a combo caption and is turned back into a column name before any
        ' column is looked up.
        sFilterField = GetFieldName(sFilterField)
        ' Single quotes are doubled before any literal is built, so it's becomes it''s inside the
        ' quoted value.
        sFilterText = sFilterText.Replace("'", "''")

        ' Square brackets around column names are used only in the DataView form; the database
        ' form writes bare or mapped names.
        If IsUseForDataBase Then
            LeftClauseBracket = ""
            RightClauseBracket = ""
        End If

        ' The all-fields branch indexes _DataTable.Columns directly, so a table must be set before
        ' it runs.
        If sFilterText <> "" And sFilterField = "" Then
            '########################################################################
            ' Suchwert aber kein Feld angegeben, also über alle Felder suchen
            '########################################################################
            For Column As Integer = 0 To _DataTable.Columns.Count - 1
                Dim ColDoNotUse As Boolean = False
                ' Excluded columns are skipped here with the same trimmed, case-insensitive
                ' comparison that InitDataTable uses.
                For Each ExcludedColumn As String In ExcludeColumns
                    If ExcludedColumn.Trim.ToUpper = _DataTable.Columns(Column).ColumnName.Trim.ToUpper Then
                        ColDoNotUse = True
                        Exit For
                    End If
                Next
                If ColDoNotUse Then
                    Continue For
                End If

                ' A column takes the numeric rules if its DataType is numeric or its name is
                ' listed in NumericFields.
                If (IsColNumeric(_DataTable.Columns(Column))) Or (clsGlobalFunctions.Contains(_NumericFields, _DataTable.Columns(Column).ColumnName, True)) Then
                    '########################################################################
                    ' Numerisches Feld
                    '########################################################################
                    If IsZahl(sFilterText) Then
                        '########################################################################
                        ' Bindingsource erstellen (gleiche Zahl gesucht )
                        '########################################################################
                        If WhereClause.Length > 0 Then
                            WhereClause.Append(" OR ")
                        End If
                        ' A plain number gives an exact match; for example, 42 on column Qty gives
                        ' [Qty] = 42 in DataView form.
                        WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & RightClauseBracket & " = " & sFilterText)
                    Else
                        '########################################################################
                        ' Bindingsource erstellen (größer oder kleiner gesucht)
                        '########################################################################
                        If sFilterText.StartsWith("<") Then
                            ' After a leading <, every < character is removed and the rest
                            ' trimmed, so < 10 gives [Qty] < 10; a non-numeric remainder adds no
                            ' term for this column.
                            sGreaterFilterText = sFilterText.Replace("<", "").Trim
                            If IsZahl(sGreaterFilterText) Then
                                If WhereClause.Length > 0 Then
                                    WhereClause.Append(" OR ")
                                End If
                                WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & RightClauseBracket & " < " & sGreaterFilterText)
                            End If
                        ElseIf sFilterText.StartsWith(">") Then
                            ' The same rule for a leading >: > 10 gives [Qty] > 10, and any other
                            ' remainder adds nothing.
                            sGreaterFilterText = sFilterText.Replace(">", "").Trim
                            If IsZahl(sGreaterFilterText) Then
                                If WhereClause.Length > 0 Then
                                    WhereClause.Append(" OR ")
                                End If
                                WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & RightClauseBracket & " > " & sGreaterFilterText)
                            End If
                        Else
                            '########################################################################
                            ' Ist der Suchtext per "-"-Zeichen unterteilt, dann handelt es sich möglicherweise
                            ' um die "VON-BIS"-Einstellung
                            '########################################################################
                            Dim Searchtexts() As String = sFilterText.Split(CChar("-"))
                            ' Splitting on '-' decides between a single value and a range. A
                            ' leading minus, as in -5, leaves an empty first part that fails the
                            ' number check, and three or more parts add nothing.
                            Select Case Searchtexts.Length
                                Case 1
                                    If IsZahl(Searchtexts(0)) Then
                                        '########################################################################
                                        ' Bindingsource erstellen (gleiche Zahl gesucht )
                                        '########################################################################
                                        If WhereClause.Length > 0 Then
                                            WhereClause.Append(" OR ")
                                        End If
                                        WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & RightClauseBracket & " = " & sGreaterFilterText)
                                    End If
                                Case 2
                                    If IsZahl(Searchtexts(0)) And IsZahl(Searchtexts(1)) Then
                                        '########################################################################
                                        ' Bindingsource erstellen (zwischen gesucht)
                                        '########################################################################
                                        If WhereClause.Length > 0 Then
                                            WhereClause.Append(" OR ")
                                        End If
                                        ' Two numeric parts give an inclusive range; for example,
                                        ' 10-20 gives ([Qty] >= 10 AND [Qty] <= 20).
                                        WhereClause.Append("(" & LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & RightClauseBracket & " >= " & Searchtexts(0) & " AND " & LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & RightClauseBracket & " <= " & Searchtexts(1) & ")")
                                    End If
                            End Select
                        End If
                    End If
                Else
                    '########################################################################
                    ' Kein numerisches Feld
                    '########################################################################
                    Dim OperandValue As String
                    ' Non-numeric columns are told apart by their DataType full name.
                    Select Case _DataTable.Columns(Column).DataType.ToString
                        Case GetType(Boolean).ToString
                            ' The yes/true words map to 1 and the no/false words to 0; any other
                            ' text adds no term for a boolean column, so an ordinary word search
                            ' skips it.
                            Select Case sFilterText.ToLower.Trim
                                Case "ja", "true", "wahr", "1"
                                    OperandValue = "1"
                                Case "nein", "false", "falsch", "0"
                                    OperandValue = "0"
                                Case Else
                                    OperandValue = ""
                            End Select
                            If OperandValue <> "" Then
                                ' In database form the 1 or 0 is turned into the DBMS value by
                                ' FormatBoolean; for example, 1 becomes -1 on SQL Server Compact.
                                If IsUseForDataBase Then
                                    OperandValue = CStr(FormatBoolean(OperandValue))
                                End If
                                ' The first term is written without OR; later terms are prefixed
                                ' with it.
                                If WhereClause.ToString = "" Then
                                    WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & RightClauseBracket & " = " & OperandValue)
                                Else
                                    WhereClause.Append(" OR " & LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & RightClauseBracket & " = " & OperandValue)
                                End If
                            End If
                        Case GetType(System.Guid).ToString
                            ' Only text that is exactly 36 characters after trimming is tried
                            ' against Guid columns. In database form FormatGUID supplies the
                            ' literal and no square brackets are written.
                            If sFilterText.Trim.Length = 36 Then
                                If IsUseForDataBase Then
                                    OperandValue = FormatGUID(sFilterText, DBMS)
                                    If WhereClause.ToString = "" Then
                                        WhereClause.Append(GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & " = " & OperandValue)
                                    Else
                                        WhereClause.Append(" OR " & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & " = " & OperandValue)
                                    End If
                                Else
                                    ' In DataView form the Guid text is compared as a quoted
                                    ' string literal.
                                    OperandValue = "'" & sFilterText & "'"
                                    If WhereClause.ToString = "" Then
                                        WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & RightClauseBracket & " = " & OperandValue)
                                    Else
                                        WhereClause.Append(" OR " & LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & RightClauseBracket & " = " & OperandValue)
                                    End If
                                End If
                            End If
                        ' Byte array columns add no term.
                        Case GetType(Byte()).ToString
                            ' Binary columns cannot be compared with LIKE.
                        Case Else
                            ' DateTime columns never add a term, whatever the text.
                            If Not IsColDate(_DataTable.Columns(Column)) Then
                                If IsUseForDataBase Then
                                    Select Case DBMS
                                        ' Access and SQL Server: both sides are wrapped in UPPER.
                                        ' For example, contains ab gives UPPER(Name) LIKE
                                        ' UPPER('%ab%').
                                        Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer
                                            Select Case _WildCardModus
                                                Case eWildCardModus.Keine
                                                    OperandValue = " LIKE UPPER('" & sFilterText & "')"
                                                Case eWildCardModus.Hinten
                                                    OperandValue = " LIKE UPPER('" & sFilterText & "%')"
                                                Case eWildCardModus.Vorn
                                                    OperandValue = " LIKE UPPER('%" & sFilterText & "')"
                                                Case Else
                                                    OperandValue = " LIKE UPPER('%" & sFilterText & "%')"
                                            End Select
                                            If WhereClause.ToString = "" Then
                                                WhereClause.Append("UPPER(" & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & ")" & OperandValue)
                                            Else
                                                WhereClause.Append(" OR " & "UPPER(" & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & ")" & OperandValue)
                                            End If
                                        Case Else
                                            ' Other DBMS values get a plain LIKE without UPPER, so
                                            ' case handling follows the database.
                                            Select Case _WildCardModus
                                                Case eWildCardModus.Keine
                                                    OperandValue = " LIKE '" & sFilterText & "'"
                                                Case eWildCardModus.Hinten
                                                    OperandValue = " LIKE '" & sFilterText & "%'"
                                                Case eWildCardModus.Vorn
                                                    OperandValue = " LIKE '%" & sFilterText & "'"
                                                Case Else
                                                    OperandValue = " LIKE '%" & sFilterText & "%'"
                                            End Select
                                            If WhereClause.ToString = "" Then
                                                WhereClause.Append(GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & OperandValue)
                                            Else
                                                WhereClause.Append(" OR " & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & OperandValue)
                                            End If
                                    End Select
                                Else
                                    ' DataView LIKE with '%' wildcards. Case handling follows
                                    ' DataTable.CaseSensitive. Typed wildcards and brackets are taken literally.
                                    Dim sLikeText As String = sFilterText.Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
                                    ' '[' is replaced first, so the brackets added for * and % are
                                    ' not escaped a second time. For example, 5%[a] becomes
                                    ' 5[%][[]a] before the mode's wildcards are added.
                                    Select Case _WildCardModus
                                        Case eWildCardModus.Keine
                                            OperandValue = " LIKE '" & sLikeText & "'"
                                        Case eWildCardModus.Hinten
                                            OperandValue = " LIKE '" & sLikeText & "%'"
                                        Case eWildCardModus.Vorn
                                            OperandValue = " LIKE '%" & sLikeText & "'"
                                        Case Else
                                            OperandValue = " LIKE '%" & sLikeText & "%'"
                                    End Select
                                    ' As in the other branches, only the first term is written
                                    ' without a leading OR.
                                    If WhereClause.ToString = "" Then
                                        WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & RightClauseBracket & OperandValue)
                                    Else
                                        WhereClause.Append(" OR " & LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(Column).ColumnName, IsUseForDataBase) & RightClauseBracket & OperandValue)
                                    End If
                                End If
                            End If
                    End Select
                End If
            Next
        ElseIf sFilterText <> "" And sFilterField <> "" Then
            '########################################################################
            ' Suchtext und Suchfeld angegeben, also eine spezielle Spalte durchsuchen
            '########################################################################
            If (IsColNumeric(_DataTable.Columns(sFilterField))) Or (clsGlobalFunctions.Contains(_NumericFields, _DataTable.Columns(sFilterField).ColumnName, True)) Then
                '########################################################################
                ' Numerisches Feld
                '########################################################################
                If IsZahl(sFilterText) Then
                    '########################################################################
                    ' Binding erstellen (gleich)
                    '########################################################################
                    WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(sFilterField, IsUseForDataBase) & RightClauseBracket & " = " & sFilterText)
                Else
                    '########################################################################
                    ' Binding erstellen (größer oder kleiner)
                    '########################################################################
                    If sFilterText.StartsWith("<") Then
                        ' The single-field branch applies the same numeric rules to one column;
                        ' WhereClause is still empty here, so the OR checks never add a separator.
                        sGreaterFilterText = sFilterText.Replace("<", "").Trim
                        If IsZahl(sGreaterFilterText) Then
                            If WhereClause.Length > 0 Then
                                WhereClause.Append(" OR ")
                            End If
                            WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(sFilterField, IsUseForDataBase) & RightClauseBracket & " < " & sGreaterFilterText)
                        End If
                    ElseIf sFilterText.StartsWith(">") Then
                        sGreaterFilterText = sFilterText.Replace(">", "").Trim
                        If IsZahl(sGreaterFilterText) Then
                            If WhereClause.Length > 0 Then
                                WhereClause.Append(" OR ")
                            End If
                            WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(sFilterField, IsUseForDataBase) & RightClauseBracket & " > " & sGreaterFilterText)
                        End If
                    Else
                        '########################################################################
                        ' Ist der Suchtext per "-"-Zeichen unterteilt, dann handelt es sich möglicherweise
                        ' um die "VON-BIS"-Einstellung
                        '########################################################################
                        Dim Searchtexts() As String = sFilterText.Split(CChar("-"))
                        ' The range rule again for one column; for example, 10-20 on Qty gives
                        ' ([Qty] >= 10 AND [Qty] <= 20), and more than two parts add nothing.
                        Select Case Searchtexts.Length
                            Case 1
                                If IsZahl(Searchtexts(0)) Then
                                    '########################################################################
                                    ' Binding erstellen (gleich)
                                    '########################################################################
                                    If WhereClause.Length > 0 Then
                                        WhereClause.Append(" OR ")
                                    End If
                                    WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(sFilterField, IsUseForDataBase) & RightClauseBracket & " = " & sGreaterFilterText)
                                End If
                            Case 2
                                If IsZahl(Searchtexts(0)) And IsZahl(Searchtexts(1)) Then
                                    '########################################################################
                                    ' Binding erstellen (von-bis)
                                    '########################################################################
                                    If WhereClause.Length > 0 Then
                                        WhereClause.Append(" OR ")
                                    End If
                                    WhereClause.Append("(" & LeftClauseBracket & GetWhereClauseColumnName(sFilterField, IsUseForDataBase) & RightClauseBracket & " >= " & Searchtexts(0) & " AND " & LeftClauseBracket & GetWhereClauseColumnName(sFilterField, IsUseForDataBase) & RightClauseBracket & " <= " & Searchtexts(1) & ")")
                                End If
                        End Select
                    End If
                End If
            Else
                '########################################################################
                ' Kein numerisches Feld
                '########################################################################
                Dim OperandValue As String
                ' The column is looked up by name from the combo; ExcludeColumns is not consulted
                ' in this branch.
                Select Case _DataTable.Columns(sFilterField).DataType.ToString
                    Case GetType(Boolean).ToString
                        Select Case sFilterText.ToLower.Trim
                            Case "ja", "true", "wahr", "1"
                                OperandValue = "1"
                            Case "nein", "false", "falsch", "0"
                                OperandValue = "0"
                            Case Else
                                OperandValue = ""
                        End Select
                        ' Text that is not one of the boolean words leaves OperandValue empty, so
                        ' no clause is written.
                        If IsUseForDataBase And OperandValue <> "" Then
                            OperandValue = CStr(FormatBoolean(OperandValue))
                        End If
                        If OperandValue <> "" Then
                            WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(sFilterField).ColumnName, IsUseForDataBase) & RightClauseBracket & " = " & OperandValue)
                        End If
                    Case GetType(Guid).ToString
                        ' The same 36-character rule as the all-fields branch; only the literal
                        ' differs between the two forms.
                        If sFilterText.Trim.Length = 36 Then
                            If IsUseForDataBase Then
                                OperandValue = FormatGUID(sFilterText, DBMS)
                            Else
                                OperandValue = "'" & sFilterText & "'"
                            End If
                            WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(sFilterField).ColumnName, IsUseForDataBase) & RightClauseBracket & " = " & OperandValue)
                        End If
                    ' Byte array columns add no term here either.
                    Case GetType(Byte()).ToString
                        ' Binary columns cannot be compared with LIKE.
                    Case Else
                        '########################################################################
                        ' Binding erstellen
                        '########################################################################
                        If Not IsColDate(_DataTable.Columns(sFilterField)) Then
                            ' Database form: the same UPPER rule for Access and SQL Server and
                            ' plain LIKE elsewhere as in the all-fields branch.
                            If IsUseForDataBase Then
                                Select Case DBMS
                                    Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer
                                        Select Case _WildCardModus
                                            Case eWildCardModus.Keine
                                                OperandValue = " LIKE UPPER('" & sFilterText & "')"
                                            Case eWildCardModus.Hinten
                                                OperandValue = " LIKE UPPER('" & sFilterText & "%')"
                                            Case eWildCardModus.Vorn
                                                OperandValue = " LIKE UPPER('%" & sFilterText & "')"
                                            Case Else
                                                OperandValue = " LIKE UPPER('%" & sFilterText & "%')"
                                        End Select
                                        WhereClause.Append("UPPER(" & GetWhereClauseColumnName(_DataTable.Columns(sFilterField).ColumnName, IsUseForDataBase) & ")" & OperandValue)
                                    Case Else
                                        Select Case _WildCardModus
                                            Case eWildCardModus.Keine
                                                OperandValue = " LIKE '" & sFilterText & "'"
                                            Case eWildCardModus.Hinten
                                                OperandValue = " LIKE '" & sFilterText & "%'"
                                            Case eWildCardModus.Vorn
                                                OperandValue = " LIKE '%" & sFilterText & "'"
                                            Case Else
                                                OperandValue = " LIKE '%" & sFilterText & "%'"
                                        End Select
                                        WhereClause.Append(GetWhereClauseColumnName(_DataTable.Columns(sFilterField).ColumnName, IsUseForDataBase) & OperandValue)
                                End Select
                            Else
                                ' The same DataView escaping, with '[' replaced first so the added
                                ' brackets stay intact.
                                Dim sLikeText As String = sFilterText.Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
                                Select Case _WildCardModus
                                    Case eWildCardModus.Keine
                                        OperandValue = " LIKE '" & sLikeText & "'"
                                    Case eWildCardModus.Hinten
                                        OperandValue = " LIKE '" & sLikeText & "%'"
                                    Case eWildCardModus.Vorn
                                        OperandValue = " LIKE '%" & sLikeText & "'"
                                    Case Else
                                        OperandValue = " LIKE '%" & sLikeText & "%'"
                                End Select
                                WhereClause.Append(LeftClauseBracket & GetWhereClauseColumnName(_DataTable.Columns(sFilterField).ColumnName, IsUseForDataBase) & RightClauseBracket & OperandValue)
                            End If
                        End If

                End Select
            End If
        End If
        ' An empty result means no column accepted the text; SetBindingSource turns that into a
        ' filter that matches no rows.
        Return WhereClause.ToString
    End Function

    Private Function IsZahl(ByVal sText As String) As Boolean
        ' Needs non-blank text that passes clsGlobalFunctions.IsNumber as a whole and character by
        ' character, so text passes only when every single character passes that check too.
        If sText.Trim = "" Then
            Return False
        ElseIf Not clsGlobalFunctions.IsNumber(sText) Then
            Return False
        Else
            For Position As Integer = 0 To sText.Length - 1
                If Not clsGlobalFunctions.IsNumber(sText.Substring(Position, 1)) Then
                    Return False
                End If
            Next
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds a database Guid literal for each separator-delimited part and joins the parts with
    ''' the separator. With the default arguments, a braced Guid on a server other than SQL Server
    ''' Compact becomes '{...}' in upper case, and on SQL Server Compact {...} without quotes.
    ''' </summary>
    Private Function FormatGUID(ByVal sGUID As String, ByVal oDBMS As Enums.eDBMS, Optional ByVal Seperator As String = ",", Optional ByVal SetNULLValue As Boolean = True) As String
        Dim NewValue As New System.Text.StringBuilder
        ' Only the first character of Seperator is used for the split.
        Dim strTemp() As String = sGUID.Split(Chr(Asc(Seperator)))

        For Each sTemp As String In strTemp
            Dim s As String = sTemp
            ' A blank part, or one equal to Guid.Empty's text, becomes NULL when SetNULLValue is
            ' True; when it is False such parts are dropped from the output.
            If s.Trim = "" Or s.Trim.ToLower = System.Guid.Empty.ToString.Trim.ToLower Then
                If SetNULLValue Then
                    Select Case oDBMS
                        Case Enums.eDBMS.eSQLServerCompact
                            s = "NULL"
                        Case Else
                            s = "NULL"
                    End Select
                    If NewValue.ToString = "" Then
                        NewValue.Append(s)
                    Else
                        NewValue.Append(Seperator & s)
                    End If
                End If
            Else
                ' Braces and quotes are removed first, so input with or without them ends up
                ' wrapped exactly once.
                s = s.Replace("{", "")
                s = s.Replace("}", "")
                s = s.Replace("'", "")
                Select Case oDBMS
                    Case Enums.eDBMS.eSQLServerCompact
                        s = "{" & s & "}"
                    Case Else
                        s = "'{" & s & "}'"
                End Select
                If NewValue.ToString = "" Then
                    NewValue.Append(s)
                Else
                    NewValue.Append(Seperator & s)
                End If
            End If
        Next

        ' The whole output is upper-cased, including the NULL markers and the Guid hex digits.
        Return NewValue.ToString.ToUpper
    End Function

    Private Function SetBindingSource(ByVal sFilterText As String, ByVal sFilterField As String) As Boolean

        ' The previous view is disposed on every call, even when the method then returns False and
        ' leaves _Binding Nothing.
        If _Binding IsNot Nothing Then
            _Binding.Dispose()
        End If
        _Binding = Nothing

        If _DataTable Is Nothing Then
            Return False
        End If

        If Not ReturnBindingSource Then
            Return False
        End If

        ' The DataView form is used: square-bracketed column names and escaped LIKE text.
        Dim xWhereClause As String = GetWhereClause(sFilterText, sFilterField, False)

        _Binding = New BindingSource
        _Binding.DataSource = _DataTable

        '########################################################################
        ' Tritt eine Bedingung nicht ein,  müssen auch die Daten-Zellen ausgeschlossen werden,
        ' die das Feld nicht haben.
        '########################################################################
        If sFilterText <> "" And xWhereClause = "" Then
            ' Text was entered but no column produced a term, so a self-contradictory condition on
            ' the first column keeps every row out, for example [Id] < 0 AND [Id] > 0; a date
            ' first column gets no such condition.
            If IsColNumeric(_DataTable.Columns(0)) Then
                xWhereClause = "[" & _DataTable.Columns(0).ColumnName & "] < 0 AND [" & _DataTable.Columns(0).ColumnName & "] > 0"
            ElseIf IsColDate(_DataTable.Columns(0)) Then
            ElseIf _DataTable.Columns(0).DataType.ToString = GetType(Boolean).ToString Then
                xWhereClause = "[" & _DataTable.Columns(0).ColumnName & "] = 0 AND [" & _DataTable.Columns(0).ColumnName & "] <> 0"
            ElseIf _DataTable.Columns(0).DataType.ToString = GetType(Byte).ToString Then
            Else
                xWhereClause = "[" & _DataTable.Columns(0).ColumnName & "] = '' AND [" & _DataTable.Columns(0).ColumnName & "] <> ''"
            End If
        End If
        ' Both parts are parenthesised before being ANDed, so the ORs inside the generated clause
        ' cannot bind with the extra filter; for example, this gives ([Qty] = 5 OR [Name] LIKE
        ' '%5%') AND (Active = 1).
        If BindingSourceAdditionalFilter.Trim <> "" And xWhereClause.Trim <> "" Then
            _Binding.Filter = "(" & xWhereClause.Trim & ") AND (" & _BindingSourceAdditionalFilter & ")"
        ElseIf BindingSourceAdditionalFilter.Trim <> "" Then
            _Binding.Filter = _BindingSourceAdditionalFilter.Trim
        ElseIf xWhereClause.Trim <> "" Then
            _Binding.Filter = xWhereClause.Trim
        Else
            _Binding.Filter = ""
        End If
        Return True
    End Function

    Private Sub SetNewFilterInt()
        ' No filter event while InitDataTable runs or before a table is set.
        If _IsLoading Then
            Exit Sub
        End If

        Dim sFilterField As String = ""
        If cboSuchfeld.Text.Trim <> "- Alle Felder -" Then
            sFilterField = cboSuchfeld.Text.Trim
        End If

        ' The text is trimmed in both cases; without AllowKlammern, curly braces are also removed
        ' from the event argument.
        If AllowKlammern Then
            RaiseEvent FilterChanged(txtSuchtext.Value.Trim, sFilterField)
        Else
            RaiseEvent FilterChanged(txtSuchtext.Value.Trim.Replace("{", "").Replace("}", ""), sFilterField)
        End If

    End Sub

    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        ' With AutoStartSearch off, the tick returns before Stop and no search starts.
        If Not AutoStartSearch Then
            Exit Sub
        End If
        ' The timer is stopped first, so a pause in typing triggers exactly one search.
        Timer.Stop()
        SetNewFilterInt()
    End Sub

    Private Sub cboSuchfeld_TextChanged(sender As Object, e As EventArgs) Handles cboSuchfeld.TextChanged
        ' A field change searches at once without the timer delay, using the same arguments as
        ' SetNewFilterInt.
        If _IsLoading Then
            Exit Sub
        End If

        Dim sFilterField As String = ""
        If cboSuchfeld.Text.Trim <> "- Alle Felder -" Then
            sFilterField = cboSuchfeld.Text.Trim
        End If

        If AllowKlammern Then
            RaiseEvent FilterChanged(txtSuchtext.Value.Trim, sFilterField)
        Else
            RaiseEvent FilterChanged(txtSuchtext.Value.Trim.Replace("{", "").Replace("}", ""), sFilterField)
        End If

    End Sub

    Private Sub SimpleFilterBar_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Focus goes to the search text when the control loads, so the user can type at once.
        txtSuchtext.Focus()
    End Sub

    Public Sub SetFocusToFilterText()
        txtSuchtext.Focus()
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Calling the property keeps the theme check in one place; without a theme the system
        ' Control color is used.
        If Not mdlFunctions.IsThemeActivated() Then
            Me.BackgroundColor = Color.FromKnownColor(KnownColor.Control)
        End If

        ' Registers each numeric CLR type name as both key and value, so IsColNumeric's Contains
        ' looks up the key.
        _NumericColumns.Clear()
        _NumericColumns.Add(GetType(Byte).ToString, GetType(Byte).ToString)
        _NumericColumns.Add(GetType(Decimal).ToString, GetType(Decimal).ToString)
        _NumericColumns.Add(GetType(Double).ToString, GetType(Double).ToString)
        _NumericColumns.Add(GetType(Int16).ToString, GetType(Int16).ToString)
        _NumericColumns.Add(GetType(Int32).ToString, GetType(Int32).ToString)
        _NumericColumns.Add(GetType(Int64).ToString, GetType(Int64).ToString)
        _NumericColumns.Add(GetType(SByte).ToString, GetType(SByte).ToString)
        _NumericColumns.Add(GetType(Single).ToString, GetType(Single).ToString)
        _NumericColumns.Add(GetType(UInt16).ToString, GetType(UInt16).ToString)
        _NumericColumns.Add(GetType(UInt32).ToString, GetType(UInt32).ToString)
        _NumericColumns.Add(GetType(UInt64).ToString, GetType(UInt64).ToString)

        ' The menu is built once here; only its check marks change later.
        With _ContextMenuStrip
            .Items.Clear()

            '**************************************************************************************************
            '*** Appearance-Options
            '**************************************************************************************************
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True

        End With

        ' Each item uses its constant both as Name, for the Opening lookup, and as Tag, for
        ' Menu_Clicked.
        AddToolStripMenuItem(_ContextMenuStrip, cCMenu_Wildcard_Keine.ToString, "entspricht", cCMenu_Wildcard_Keine, Nothing, _
                            "Sucht nach Elementen, die dem angegebenen Wert entsprechen", _
                            ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

        ' The Hinten mode puts the wildcard after the text, which is why it is labelled as begins
        ' with.
        AddToolStripMenuItem(_ContextMenuStrip, cCMenu_Wildcard_Hinten.ToString, "beginnt mit", cCMenu_Wildcard_Hinten, Nothing, _
                            "Sucht nach Elementen, die mit dem angegebenen Wert beginnen", _
                            ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

        ' The Vorn mode puts the wildcard before the text, so matches end with the value.
        AddToolStripMenuItem(_ContextMenuStrip, cCMenu_Wildcard_Vorn.ToString, "endet mit", cCMenu_Wildcard_Vorn, Nothing, _
                            "Sucht nach Elementen, die mit dem angegebenen Wert enden", _
                            ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

        ' The default mode wraps the text on both sides, which makes it a contains search.
        AddToolStripMenuItem(_ContextMenuStrip, cCMenu_Wildcard_VornUndHinten.ToString, "enthält", cCMenu_Wildcard_VornUndHinten, Nothing, _
                            "Sucht nach Elementen, die den angegebenen Wert enthalten", _
                            ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
    End Sub


#Region "Keydown"


    Private Sub txtSuchtext_ButtonClick(Sender As Object) Handles txtSuchtext.ButtonClick
        ' The button is visible only without AutoStartSearch and starts the search immediately.
        SetNewFilterInt()
    End Sub

    Private Sub txtSuchtext_ValueChanged(Sender As Object) Handles txtSuchtext.ValueChanged
        ' Each change restarts the timer, so the search runs 700 ms after the last keystroke
        ' rather than on every keystroke.
        If AutoStartSearch Then
            Timer.Enabled = False
            Timer.Stop()
            Timer.Interval = 700
            Timer.Enabled = True
            Timer.Start()
        End If
    End Sub

    Private Sub txtSuchtext_ControlKeyDown(Sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSuchtext.ControlKeyDown
        ' Enter searches immediately, bypassing the timer whether or not AutoStartSearch is on.
        Select Case e.KeyCode
            Case Keys.Enter
                SetNewFilterInt()
        End Select
    End Sub

#End Region

End Class
