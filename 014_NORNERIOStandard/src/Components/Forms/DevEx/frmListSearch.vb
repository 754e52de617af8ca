' Shows a DataTable in a DevExpress grid as a modal picker and returns the index-column values of
' the rows the user confirms. The caller sets Datatable, IndexColumn and the optional captions,
' widths, visible columns, exclusions and filter settings before showing the form. The Shown
' handler locates the index column, fills the search-field and value-filter combo boxes, binds the
' table and calls SetFilterText. SetFilterText rebuilds one DataView filter expression from the
' search text, the chosen field, the exclusion list and the dropdown value, then rebinds the grid
' and updates the hit caption, column visibility and widths. Typing in the search box restarts a
' short timer whose tick refilters, and OK, Enter or a double-click copy the selected index values
' into SelectedValue and SelectedValues before closing with DialogResult.OK.
Imports System.ComponentModel
Imports System.IO
Imports System.Text

Imports DevExpress.Data
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.GridGroupingEx
Imports NORNERIO.Standard.RessourcenFiles.clsRessourcen

Namespace Components.Forms.DevEx
''' <summary>
''' After the dialog closes, read DialogResult first, then SelectedValue or SelectedValues. Those
''' two hold the values captured when the selection was confirmed, not the live grid selection.
''' </summary>
Public Class frmListSearch

#Region "Declarations"

    ''' <summary>
    ''' Passed unchanged to both RestoreFormStatus in Init and SaveFormStatus in FormClosing, so the
    ''' two calls address the same stored window state.
    ''' </summary>
    Private Const cRegistryName As String = "Standardkomponenten.frmListSearch"
    Private Const cAppTitle As String = "MultiBaseCS"


    ''' <summary>
    ''' Created on the first keystroke in txtSuchbegriff_TextChanged. Because the field is
    ''' WithEvents, its Tick reaches mTimer_Tick once it is assigned.
    ''' </summary>
    Private WithEvents _Timer As System.Windows.Forms.Timer = Nothing
    ''' <summary>
    ''' Holds the single "Kopieren" item added in Init and is attached to the grid control there.
    ''' </summary>
    Private WithEvents _ContextMenuStrip As New Windows.Forms.ContextMenuStrip()
    ''' <summary>
    ''' Used only to ask whether a DataColumn is numeric or a date, which decides how each filter
    ''' condition is written.
    ''' </summary>
    Private _Acc As New clsAccess()
    ''' <summary>
    ''' Replaced by a new BindingSource on every SetFilterText call, so a filter never carries over
    ''' from one call to the next. It is released in Dispose.
    ''' </summary>
    Private _Binding As BindingSource = Nothing
    Private _SelectedValue As Object
    ''' <summary>
    ''' Position of IndexColumn in Datatable.Columns, found in the Shown handler. It stays 0 when no
    ''' column matches, so column 0 then acts as the index column. It is also used as an index into
    ''' DataGridView.Columns, so it relies on the grid columns being created in table column order.
    ''' </summary>
    Private _IndexColumnIndex As Integer

    Private _FormName As String = ""
    ''' <summary>
    ''' Trimmed search text. It is set from txtSuchbegriff or from FilterText and read by
    ''' SetFilterText.
    ''' </summary>
    Private _SuchText As String = ""
    ''' <summary>
    ''' Comma-separated index values that SetFilterText turns into "&lt;&gt;" conditions on the
    ''' index column.
    ''' </summary>
    Private _Exclude As String = ""
    Private _Icon As Icon
    Private _HeaderTitle As String = ""
    Private _HeaderDescription As String = ""
    Private _MultiSelect As Boolean
    Private _Text As String = ""
    ''' <summary>
    ''' Replaced by a fresh list on every confirmation and set to Nothing by Dispose.
    ''' </summary>
    Private _SelectedValues As New List(Of Object)
    ''' <summary>
    ''' Caption or field name of the column offered in the value dropdown. When it is empty or
    ''' cannot be resolved, the Shown handler hides the dropdown.
    ''' </summary>
    Private _FilterField As String = ""
    Private _FilterFieldCaption As String = "Filter"
    ''' <summary>
    ''' Text placed on the clipboard by the "Kopieren" context-menu item.
    ''' </summary>
    Private _LastContextMenuValue As String = ""
    ''' <summary>
    ''' These style defaults take effect when Init calls SetGridStyle.
    ''' </summary>
    Private _ListItemSize As eListItemSize = eListItemSize.Small
    Private _ListItemFont As eListItemFont = eListItemFont.MicrosoftSansSerif
    Private _IsUseGridLines As Boolean = False
    Private _IsUseAlternatingRowColor As Boolean = False

    Private _AlternatingRowColor As Color = Color.FromArgb(255, 255, 225)
    Private _SelectionBackColor As Color = Color.FromArgb(192, 221, 252)
    Private _SelectionTextColor As Color = Color.Black
    Private _TextColor As Color = Color.Black


#End Region

#Region "Eigenschaften"


#Region "Standard-Eigenschaften"


    ''' <summary>
    ''' Maps field names (keys) to displayed captions (values). Both directions compare the trimmed
    ''' text case-insensitively: GetColumnHeaderText looks up by key and Column_DataBaseFieldName
    ''' looks up by value.
    ''' </summary>
    Public Property ColumnCaptions As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keys are compared with GridColumn.Name, not with FieldName, in GetColumnWidth. Only widths
    ''' greater than 0 are ever applied.
    ''' </summary>
    Public Property ColumnWidths As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' May be a caption or a field name. It is resolved through Column_DataBaseFieldName in the
    ''' Shown handler and sorted ascending; if it cannot be resolved, no sort is set.
    ''' </summary>
    Public Property SortedColumn As String = ""
    ''' <summary>
    ''' Only grid columns whose FieldName appears here stay visible after each SetFilterText. An
    ''' empty list hides every column except the index column, which shows only when ShowIndexColumn
    ''' is True.
    ''' </summary>
    Public Property VisibleColumns As New List(Of String)

    ''' <summary>
    ''' Datentabelle, die als Datenquelle für die Liste verwendet wird.
    ''' </summary>
    ''' <returns></returns>
    Public Property Datatable As DataTable = Nothing

    ''' <summary>
    ''' DB-Feldname, der zum indexieren der Zeilen verwendet wird.
    ''' </summary>
    ''' <returns></returns>
    Public Property IndexColumn As String = ""
    ''' <summary>
    ''' Gibt an, ob die Spalte mit der Indexnummer angezeigt werden soll.
    ''' </summary>
    ''' <returns></returns>
    Public Property ShowIndexColumn As Boolean = False
    ''' <summary>
    ''' Gemeint ist die DB-Spalte, die den Index in der Datentabelle enthält. Diese Spalte wird auch in den Suchfelder verwendet.
    ''' </summary>
    ''' <returns></returns>
    Public Property SearchIndexColumn As Boolean = False
    ''' <summary>
    ''' Liste mit Spaltennamen der Datentabelle, die nicht in die Suche einbezogen werden sollen.
    ''' </summary>
    ''' <returns></returns>
    Public Property ExcludeSearchColumns As New List(Of String)


    ''' <summary>
    ''' Legt fest, ob der Cancel-Button angezeigt wird.
    ''' </summary>
    ''' <returns></returns>
    Public Property CancelButtonVisible() As Boolean
        Get
            ' No local field: the setting lives only on FormFooter.
            Return Me.FormFooter.CancelButtonVisible
        End Get
        Set(ByVal value As Boolean)
            Me.FormFooter.CancelButtonVisible = value
        End Set
    End Property
    ''' <summary>
    ''' Legt fest, welche Beschriftung das Label hat, das neben dem Filter-ComboBox-Control angezeigt wird.
    ''' </summary>
    ''' <returns></returns>
    Public Property FilterFieldCaption() As String
        Get
            Return Me._FilterFieldCaption
        End Get
        Set(ByVal value As String)
            ' The label is updated at once, so setting this after the form is shown also takes
            ' effect.
            Me._FilterFieldCaption = value
            Me.lblFilter.Text = Me._FilterFieldCaption

        End Set
    End Property

    Public Shadows Property Icon() As Icon
        Get
            ' Only forwards to the base form icon. Init sets it to the search icon.
            Return MyBase.Icon
        End Get
        Set(ByVal Value As Icon)
            MyBase.Icon = Value
        End Set
    End Property


    ''' <summary>
    ''' Legt die Hintergrundfarbe fest, wenn die Zeile selektiert ist.
    ''' </summary>
    ''' <returns></returns>
    Public Property SelectionBackColor() As Color
        Get
            Return Me._SelectionBackColor
        End Get
        Set(ByVal value As Color)
            Me._SelectionBackColor = value
            ' Every style setter reruns SetGridStyle, so a change shows immediately on an open
            ' form.
            Me.SetGridStyle()
        End Set
    End Property

    ''' <summary>
    ''' Legt die Hintergrundfarbe fest, wenn die Alternate Rows verwendet werden.
    ''' </summary>
    ''' <returns></returns>
    Public Property AlternatingRowColor() As Color
        Get
            Return Me._AlternatingRowColor
        End Get
        Set(ByVal value As Color)
            Me._AlternatingRowColor = value
            Me.SetGridStyle()
        End Set
    End Property
    ''' <summary>
    ''' Legt die Textfarbe fest, wenn die Zeile selektiert ist.
    ''' </summary>
    ''' <returns></returns>
    Public Property SelectionTextColor() As Color
        Get
            Return Me._SelectionTextColor
        End Get
        Set(ByVal value As Color)
            Me._SelectionTextColor = value
            Me.SetGridStyle()
        End Set
    End Property
    ''' <summary>
    ''' Legt die Textfarbe fest.
    ''' </summary>
    ''' <returns></returns>
    Public Property TextColor() As Color
        Get
            Return Me._TextColor
        End Get
        Set(ByVal value As Color)
            Me._TextColor = value
            Me.SetGridStyle()
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, ob die Gridlines angezeigt werden.
    ''' </summary>
    ''' <returns></returns>
    Public Property IsUseGridLines() As Boolean
        Get
            Return Me._IsUseGridLines
        End Get
        Set(ByVal value As Boolean)
            Me._IsUseGridLines = value
            Me.SetGridStyle()
        End Set
    End Property
    ''' <summary>
    ''' Legt fest, ob die alternierende Zeilenfarbe verwendet wird.
    ''' </summary>
    ''' <returns></returns>
    Public Property IsUseAlternatingRowColor() As Boolean
        Get
            Return Me._IsUseAlternatingRowColor
        End Get
        Set(ByVal value As Boolean)
            Me._IsUseAlternatingRowColor = value
            Me.SetGridStyle()
        End Set
    End Property
    ''' <summary>
    ''' Legt die Grösse der Einträge fest.
    ''' </summary>
    ''' <returns></returns>
    Public Property ListItemSize() As eListItemSize
        Get
            Return Me._ListItemSize
        End Get
        Set(ByVal value As eListItemSize)
            Me._ListItemSize = value
            Me.SetGridStyle()
        End Set
    End Property

    ''' <summary>
    ''' Legt die Font der Einträge fest.
    ''' </summary>
    ''' <returns></returns>
    Public Property ListItemFont() As eListItemFont
        Get
            Return Me._ListItemFont
        End Get
        Set(ByVal value As eListItemFont)
            Me._ListItemFont = value
            Me.SetGridStyle()
        End Set
    End Property

    ''' <summary>
    ''' Titel, der als Überschrift verwendet werden kann.
    ''' </summary>
    ''' <returns></returns>
    Public Property Title() As String
        Get
            Return Me._Text
        End Get
        Set(ByVal value As String)
            ' Value must not be Nothing, because it is trimmed before comparing. The stored text
            ' is always trimmed.
            If Me._Text.Trim <> value.Trim Then
                Me._Text = value.Trim
            End If
        End Set
    End Property

    Public ReadOnly Property LastContextMenuValue() As String
        Get
            ' Normalises Nothing to "", so callers only ever receive a string.
            If Me._LastContextMenuValue Is Nothing Then
                Return ""
            ElseIf Me._LastContextMenuValue.Length > 0 Then
                Return Me._LastContextMenuValue
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Wenn angegeben wird, wird der Text in der Formular-Kopfzeile ausgegeben.
    ''' </summary>
    ''' <value></value>
    Public Property HeaderTitle() As String
        Get
            Return Me._HeaderTitle
        End Get
        Set(ByVal Value As String)
            ' Value must not be Nothing. It is stored trimmed, and only when the trimmed text
            ' differs.
            If Me._HeaderTitle.Trim <> Value.Trim Then
                Me._HeaderTitle = Value.Trim
            End If
        End Set
    End Property

    ''' <summary>
    ''' Wenn angegeben wird, wird der Text als Beschreibung in der Formular-Kopfzeile ausgegeben.
    ''' </summary>
    ''' <value></value>
    Public Property HeaderDescription() As String
        Get
            Return Me._HeaderDescription
        End Get
        Set(ByVal Value As String)
            ' Stored trimmed. Value must not be Nothing.
            Me._HeaderDescription = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Legt die Spalte fest, die für die Anzeige des Filters verwendet werden soll.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FilterComboField() As String
        Get
            Return Me._FilterField
        End Get
        Set(ByVal Value As String)
            ' Read as _FilterField when the form is shown, so it must be set before showing to
            ' affect the dropdown.
            Me._FilterField = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Legt den Suchtext fest bzw. liest diesen aus.
    ''' </summary>
    ''' <value></value>
    Public Property FilterText() As String
        Get
            Return Me._SuchText
        End Get
        Set(ByVal Value As String)
            ' Writes _SuchText directly without touching txtSuchbegriff. It takes effect on the
            ' next SetFilterText call, which the Shown handler makes at its end.
            Me._SuchText = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Durch Komma getrennte Liste der Dattensatz-Ids, die ausgeschlossen werden sollen.
    ''' </summary>
    ''' <value></value>
    Public Property Exclude() As String
        Get
            Return Me._Exclude
        End Get
        Set(ByVal Value As String)
            ' Each comma-separated part is inserted verbatim into the filter expression. For
            ' example, "3,7" with index field ID yields "(ID <> 3 AND ID <> 7)", so the parts must
            ' be literals valid for the index column's type.
            Me._Exclude = Value.Trim
        End Set
    End Property

    Public Property MultiSelect() As Boolean
        Get
            Return Me._MultiSelect
        End Get
        Set(ByVal Value As Boolean)
            Me._MultiSelect = Value
            ' Kept in step with the grid, because OK and double-click read every selected row.
            Me.DataGridView.OptionsSelection.MultiSelect = Value
        End Set
    End Property

    ''' <summary>
    ''' Liefert den Wert der angegebenen Spalte.
    ''' </summary>
    ''' <param name="ColumnName"></param>
    ''' <value></value>
    Public ReadOnly Property SelectedValue(ByVal ColumnName As String) As Object
        Get
            ' Reads the live grid selection and uses only the first selected row handle. It
            ' returns Nothing when no row is selected.
            If Me.DataGridView.GetSelectedRows.Count = 0 Then
                Return Nothing
            Else
                Return Me.DataGridView.GetRowCellValue(Me.DataGridView.GetSelectedRows(0), ColumnName)
            End If
        End Get
    End Property

    Public ReadOnly Property SelectedValue(ByVal Index As Integer, ByVal ColumnName As String) As Object
        Get
            If Me.DataGridView.GetSelectedRows.Count = 0 Then
                Return Nothing
            ElseIf Not Me.DataGridView.GetSelectedRows.Count > Index Then
                Return Nothing
            ElseIf Index < 0 Then
                Return Nothing
            Else
                Return Me.DataGridView.GetRowCellValue(Me.DataGridView.GetSelectedRows(Index), ColumnName)
            End If
        End Get
    End Property

    Public ReadOnly Property SelectedValue() As Object
        Get
            ' Value captured at confirmation. The Cancel path resets it to Nothing.
            Return Me._SelectedValue
        End Get
    End Property

    Public ReadOnly Property SelectedValues() As List(Of Object)
        Get
            ' Returns the list instance itself, which a later confirmation replaces and Dispose
            ' sets to Nothing.
            Return Me._SelectedValues
        End Get
    End Property

    ''' <summary>
    ''' Liefert die Schriftart für die ListItems.
    ''' </summary>
    Private ReadOnly Property ListFont() As Font
        Get
            ' Any size other than Small or Medium falls to the 13-point branch, and any font other
            ' than SegoeUI or MicrosoftSansSerif falls to Calibri. For example, Medium with
            ' SegoeUI gives "Segoe UI" at 10 points. Each call creates a new Font object.
            Select Case Me.ListItemSize
                Case eListItemSize.Small
                    Select Case Me.ListItemFont
                        Case eListItemFont.SegoeUI
                            Return New Font("Segoe UI", 8)
                        Case eListItemFont.MicrosoftSansSerif
                            Return New Font("Microsoft Sans Serif", 8.25)
                        Case Else
                            Return New Font("Calibri", 9)
                    End Select
                Case eListItemSize.Medium
                    Select Case Me.ListItemFont
                        Case eListItemFont.SegoeUI
                            Return New Font("Segoe UI", 10)
                        Case eListItemFont.MicrosoftSansSerif
                            Return New Font("Microsoft Sans Serif", 10.5)
                        Case Else
                            Return New Font("Calibri", 11)
                    End Select
                Case Else
                    Select Case Me.ListItemFont
                        Case eListItemFont.SegoeUI
                            Return New Font("Segoe UI", 13)
                        Case eListItemFont.MicrosoftSansSerif
                            Return New Font("Microsoft Sans Serif", 13)
                        Case Else
                            Return New Font("Calibri", 13)
                    End Select
            End Select
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Disposes the caller-supplied Datatable and the binding, unbinds the grid, then clears and
    ''' releases the lists. Afterwards ColumnCaptions, ColumnWidths, VisibleColumns,
    ''' ExcludeSearchColumns and SelectedValues are all Nothing, so read any results before calling
    ''' this.
    ''' </summary>
    Public Overloads Sub Dispose()
        If Not Me.Datatable Is Nothing Then
            Me.Datatable.Dispose()
            Me.Datatable = Nothing
        End If
        If Not Me._Binding Is Nothing Then
            Me._Binding.Dispose()
            Me._Binding = Nothing
        End If
        If Not Me.DataGrid.DataSource Is Nothing Then
            Me.DataGrid.DataSource = Nothing
        End If
        If Not Me.ExcludeSearchColumns Is Nothing Then
            Me.ExcludeSearchColumns.Clear()
            Me.ExcludeSearchColumns = Nothing
        End If
        If Not Me.ColumnCaptions Is Nothing Then
            Me.ColumnCaptions.Clear()
            Me.ColumnCaptions = Nothing
        End If
        If Not Me.ColumnWidths Is Nothing Then
            Me.ColumnWidths.Clear()
            Me.ColumnWidths = Nothing
        End If
        If Not Me._SelectedValues Is Nothing Then
            Me._SelectedValues.Clear()
            Me._SelectedValues = Nothing
        End If
        If Not Me.VisibleColumns Is Nothing Then
            Me.VisibleColumns.Clear()
            Me.VisibleColumns = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Applies fixed grid behaviour and then the configurable options. It is called from Init and
    ''' from every style setter, so it must be callable before any data is bound.
    ''' </summary>
    Private Sub SetGridStyle()
        With Me.DataGridView
            .Appearance.Row.Font = Me.ListFont
            ' The grid is read-only, so a click only selects and a double-click confirms.
            .OptionsBehavior.Editable = False
            .OptionsView.ShowIndicator = False
            .OptionsSelection.EnableAppearanceFocusedCell = False
            .OptionsSelection.EnableAppearanceFocusedRow = True
            .FocusRectStyle = DrawFocusRectStyle.RowFocus
            .OptionsView.ShowGroupPanel = False
            .OptionsView.ColumnAutoWidth = True
            ' Selection works on whole rows, which matches how GetSelectedRows is read everywhere
            ' in this class.
            .OptionsSelection.MultiSelectMode = GridMultiSelectMode.RowSelect
        End With


        If Me.IsUseGridLines Then
            Me.DataGridView.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
            Me.DataGridView.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[True]
        Else
            Me.DataGridView.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
            Me.DataGridView.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        End If
        ' Turns on the even-row and odd-row appearances so that their background colours are
        ' honoured. When switched off, all rows use the normal row appearance.
        If Me.IsUseAlternatingRowColor Then
            Me.DataGridView.OptionsView.EnableAppearanceEvenRow = True
            Me.DataGridView.OptionsView.EnableAppearanceOddRow = True
            Me.DataGridView.Appearance.EvenRow.Options.UseBackColor = True
            Me.DataGridView.Appearance.OddRow.Options.UseBackColor = True
        Else
            Me.DataGridView.OptionsView.EnableAppearanceEvenRow = False
            Me.DataGridView.OptionsView.EnableAppearanceOddRow = False
        End If
        ' Row height depends only on the size: 20 for Small, 23 for Medium and 27 for Large. The
        ' font branch gives the same value for every listed font, and a combination not listed
        ' leaves RowHeight unchanged.
        Select Case Me.ListItemSize
            Case eListItemSize.Small
                Select Case Me.ListItemFont
                    Case eListItemFont.SegoeUI
                        Me.DataGridView.RowHeight = 20
                    Case eListItemFont.MicrosoftSansSerif
                        Me.DataGridView.RowHeight = 20
                    Case eListItemFont.Calibri
                        Me.DataGridView.RowHeight = 20
                End Select
            Case eListItemSize.Medium
                Select Case Me.ListItemFont
                    Case eListItemFont.SegoeUI
                        Me.DataGridView.RowHeight = 23
                    Case eListItemFont.MicrosoftSansSerif
                        Me.DataGridView.RowHeight = 23
                    Case eListItemFont.Calibri
                        Me.DataGridView.RowHeight = 23
                End Select
            Case eListItemSize.Large
                Select Case Me.ListItemFont
                    Case eListItemFont.SegoeUI
                        Me.DataGridView.RowHeight = 27
                    Case eListItemFont.MicrosoftSansSerif
                        Me.DataGridView.RowHeight = 27
                    Case eListItemFont.Calibri
                        Me.DataGridView.RowHeight = 27
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Builds the searchable view once the form is visible. Without a Datatable it returns and
    ''' leaves the grid empty. The order matters: the index column must be known before the search
    ''' fields are listed, and both combo boxes must be filled before SetFilterText reads their
    ''' text.
    ''' </summary>
    Private Sub frmListSearch_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim strFilterFeld As String = ""

        If Me.Datatable Is Nothing Then
            Exit Sub
        End If

        'Suchen nach der Indexspalte.
        For i As Integer = 0 To Me.Datatable.Columns.Count - 1
            ' Matching is trimmed and case-insensitive. Without a match, _IndexColumnIndex keeps
            ' its previous value.
            If Me.Datatable.Columns(i).ColumnName.Trim.ToUpper = Me.IndexColumn.Trim.ToUpper Then
                Me._IndexColumnIndex = i
                Exit For
            End If
        Next

        ' The configured filter field may be a caption, so it is mapped to the table column name.
        ' A result of "" hides the dropdown below.
        If Me._FilterField.Trim <> "" AndAlso Not Me.Datatable Is Nothing Then
            strFilterFeld = Me.Column_DataBaseFieldName(Me._FilterField)
        End If

        cboFilter.Properties.Items.Clear()

        LayoutControl.AutoSize = True
        LayoutControl.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink

        If strFilterFeld.Trim <> "" Then 'Dropdownfilter aktivieren
            For Each drRow As DataRow In Me.Datatable.Rows
                ' Collects each distinct value of the filter column, with DB nulls turned into ""
                ' by NZ. A value already in the list is skipped.
                If Not Me.cboFilter.Properties.Items.Contains(clsGlobalFunctions.NZ(drRow.Item(strFilterFeld), "")) Then
                    ' Daten aus der DB holen und als Eintrag übergeben,
                    ' Sie werden automatisch in den Containern alphabetisch geordnet
                    Me.cboFilter.Properties.Items.Add(clsGlobalFunctions.NZ(drRow.Item(strFilterFeld), ""))
                End If
            Next

            ' "- Alle Werte -" is the entry SetFilterText treats as "no value filter" (compared
            ' case-insensitively). Item 0 of the list is preselected.
            Me.cboFilter.Properties.Items.Add("- Alle Werte -")
            cboFilter.Properties.Sorted = True
            Me.cboFilter.SelectedItem = Me.cboFilter.Properties.Items(0)

            LayoutControlItem_lblFilter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            LayoutControlItem_cboFilter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

        Else
            LayoutControlItem_lblFilter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            LayoutControlItem_cboFilter.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If

        ' Keeps the user's previous search field across repeated showings. It is kept only if it
        ' still matches a column name or a displayed caption below.
        Dim strSuchFeld As String = Me.cboSuchfeld.Text
        Dim isSuchfeldFound As Boolean = False

        Me.cboSuchfeld.Properties.Items.Clear()

        Dim skipColumn As Boolean
        For i As Integer = 0 To Me.Datatable.Columns.Count - 1
            ' The index column is offered only when SearchIndexColumn is True, "GUID_Firma" is
            ' never offered, and names in ExcludeSearchColumns are matched case-insensitively.
            If i = Me._IndexColumnIndex And Not Me.SearchIndexColumn Then
            Else
                If Me.Datatable.Columns(i).ColumnName.Trim.ToUpper = "GUID_Firma".Trim.ToUpper Then
                Else
                    skipColumn = False
                    For Each strName As String In Me.ExcludeSearchColumns
                        If strName.Trim.ToUpper = Me.Datatable.Columns(i).ColumnName.Trim.ToUpper Then
                            skipColumn = True
                            Exit For
                        End If
                    Next

                    If Not skipColumn Then
                        If strSuchFeld.Trim.ToLower = Me.Datatable.Columns(i).ColumnName.Trim.ToLower Or
                            strSuchFeld.Trim.ToLower = Me.GetColumnHeaderText(Me.Datatable.Columns(i).ColumnName).Trim.ToLower Then
                            isSuchfeldFound = True
                        End If

                        ' The combo box lists displayed captions, so SetFilterText must map the
                        ' chosen text back through Column_DataBaseFieldName.
                        Me.cboSuchfeld.Properties.Items.Add(Me.GetColumnHeaderText(Me.Datatable.Columns(i).ColumnName))
                    End If
                End If
            End If
        Next

        ' An unknown or empty previous choice falls back to searching all fields.
        If Not isSuchfeldFound Then
            strSuchFeld = "- Alle Felder -"
        End If
        Me.cboSuchfeld.Properties.Items.Add("- Alle Felder -")
        Me.cboSuchfeld.Properties.Sorted = True
        Me.cboSuchfeld.Text = strSuchFeld
        Me.cboSuchfeld.SelectedItem = strSuchFeld

        ' The raw table is bound first so that grid columns exist. SetFilterText later replaces
        ' the source with the filtered BindingSource.
        Me.DataGrid.DataSource = Me.Datatable
        Me.DataGrid.Refresh()

        If Me.SortedColumn.Trim <> "" Then
            If Me.Column_DataBaseFieldName(Me.SortedColumn).Trim <> "" Then
                ' The indexer takes the resolved field name. A caption such as "Postleitzahl" is
                ' first turned into "PLZ" by Column_DataBaseFieldName.
                Me.DataGridView.Columns(Me.Column_DataBaseFieldName(Me.SortedColumn)).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            End If
        End If

        ' Focus goes to the search box with its text selected, so typing replaces any preset
        ' search text at once.
        Me.txtSuchbegriff.Focus()
        Me.txtSuchbegriff.SelectAll()

        Me.CheckColumnWidths()

        Me.txtSuchbegriff.Focus()
        Me.txtSuchbegriff.SelectAll()

        Me.cboFilter.Properties.ImmediatePopup = True
        Me.cboFilter.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor

        ' Applies the initial filter, including any text preset through FilterText.
        Me.SetFilterText()
    End Sub

    ''' <summary>
    ''' Without a selection the dialog closes as Cancel. Otherwise the first selected row supplies
    ''' SelectedValue and every selected row, in GetSelectedRows order, supplies SelectedValues. The
    ''' index cell is read even when that column is hidden.
    ''' </summary>
    Private Sub OKButtonClick() Handles FormFooter.OKButtonClick
        If Me.DataGridView.GetSelectedRows.Count = 0 Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Else
            Me._SelectedValue = Me.DataGridView.GetRowCellValue(Me.DataGridView.GetSelectedRows(0), Me.DataGridView.Columns(Me._IndexColumnIndex))

            Me._SelectedValues = New List(Of Object)
            For i As Integer = 0 To Me.DataGridView.GetSelectedRows.Count - 1
                Me._SelectedValues.Add(Me.DataGridView.GetRowCellValue(Me.DataGridView.GetSelectedRows(i), Me.DataGridView.Columns(Me._IndexColumnIndex)))
            Next
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Only SelectedValue is cleared. SelectedValues keeps whatever an earlier confirmation
        ' stored.
        Me._SelectedValue = Nothing
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DataGridView_RowCellClick(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles DataGridView.RowCellClick

        ' A single click only selects. A double-click confirms immediately.
        Select Case e.Clicks
            Case 1
            Case 2
                ' The clicked row supplies SelectedValue, which can differ from the first selected
                ' row when several rows are selected. SelectedValues still comes from the whole
                ' selection.
                Me._SelectedValue = Me.DataGridView.GetRowCellValue(e.RowHandle, Me.DataGridView.Columns(Me._IndexColumnIndex))

                Me._SelectedValues = New List(Of Object)
                For i As Integer = 0 To Me.DataGridView.GetSelectedRows.Count - 1
                    Me._SelectedValues.Add(Me.DataGridView.GetRowCellValue(Me.DataGridView.GetSelectedRows(i), Me.DataGridView.Columns(Me._IndexColumnIndex)))
                Next

                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Builds the filter from scratch on each call: the search part in parentheses, then the
    ''' exclusion part, then the dropdown value, joined with AND, in DataView expression syntax. For
    ''' example, "Meier" over all fields with text columns Name and Ort, and Exclude "5" on ID,
    ''' gives "([Name] LIKE '%Meier%' OR [Ort] LIKE '%Meier%') AND (ID &lt;&gt; 5)".
    ''' </summary>
    Private Sub SetFilterText()
        Dim StrFilter As New StringBuilder
        Dim StrDefault As New StringBuilder
        Dim strExludeFilter As New StringBuilder
        Dim blnNumeric As Boolean
        Dim blnDate As Boolean
        Dim splitArr() As String

        ' Does nothing while no search field is chosen, so the grid keeps its current source.
        If Me.cboSuchfeld.Text = "" Then
            Exit Sub
        End If

        Me._Binding?.Dispose()
        Me._Binding = Nothing

        Me._Binding = New BindingSource()
        Me._Binding.DataSource = Me.Datatable

        ' The all-fields branch runs only with a non-empty search text. Empty text over all fields
        ' falls to the Else branch, where the inner condition is also false, so no search
        ' condition is added and every row passes.
        If Me._SuchText <> "" And Me.cboSuchfeld.Text = "- Alle Felder -" Then
            '######
            '# Filter für alle Felder
            '######

            'Prüfen, ob die angegebene Säule numerisch ist.
            blnNumeric = clsGlobalFunctions.IsNumber(Me._SuchText)
            ' A numeric text may contain at most one dot. For example, "1.5" stays numeric while
            ' "1.2.3" does not, so no numeric column is compared against it.
            If blnNumeric = True Then
                If Me._SuchText.IndexOf(".") > -1 Then
                    If Me._SuchText.IndexOf(".") = Me._SuchText.LastIndexOf(".") Then
                        'Einfacher, erlaubter Punkt.
                    Else
                        'Mehrfacher Punkte.
                        blnNumeric = False
                    End If
                End If
            End If
            'Prüfen, ob die angegebene Säule ein Datum ist.
            blnDate = IsDate(Me._SuchText)

            ' Uses the same index-column and ExcludeSearchColumns skipping as the search-field
            ' list in the Shown handler. Unlike that list, "GUID_Firma" is not skipped here.
            Dim skipColumn As Boolean
            For i As Integer = 0 To Me.Datatable.Columns.Count - 1
                If i = Me._IndexColumnIndex And Not Me.SearchIndexColumn Then
                Else
                    skipColumn = False
                    For Each strName As String In Me.ExcludeSearchColumns
                        If strName.Trim.ToUpper = Me.Datatable.Columns(i).ColumnName.Trim.ToUpper Then
                            skipColumn = True
                            Exit For
                        End If
                    Next

                    If Not skipColumn Then
                        ' Each column adds a condition only if the text fits its type. For "42", a
                        ' numeric column Nr gets "[Nr] = 42" and a text column Name gets "[Name]
                        ' LIKE '%42%'". A date column is skipped unless IsDate accepts the text.
                        If _Acc.IsColumnNumeric(Me.Datatable.Columns(i)) = True Then
                            If blnNumeric = True Then
                                If StrDefault.Length > 0 Then StrDefault.Append(" OR ")


                                StrDefault.Append("[" & Me.Datatable.Columns(i).ColumnName & "] = " & Me._SuchText)
                            End If
                        Else
                            If Me._Acc.IsColumnDate(Me.Datatable.Columns(i)) = True Then
                                If blnDate = True Then
                                    If StrDefault.Length > 0 Then StrDefault.Append(" OR ")

                                    StrDefault.Append("[" & Me.Datatable.Columns(i).ColumnName & "] = '" & Me._SuchText & "'")
                                End If
                            Else
                                If StrDefault.Length > 0 Then StrDefault.Append(" OR ")

                                ' Single quotes are doubled so the text stays inside the literal.
                                ' For example, O'Neil becomes '%O''Neil%'.
                                StrDefault.Append("[" & Me.Datatable.Columns(i).ColumnName & "] LIKE '%" & Me._SuchText.Replace("'", "''") & "%'")
                            End If
                        End If
                    End If
                End If
            Next
        Else
            '######
            '# Filter für einzelnes Felder
            '######

            If Me.cboSuchfeld.Text <> "- Alle Felder -" Then
                'Suchfilter
                blnNumeric = clsGlobalFunctions.IsNumber(Me._SuchText)
                ' Same one-dot rule as in the all-fields branch.
                If blnNumeric = True Then
                    If Me._SuchText.IndexOf(".") > -1 Then
                        If Me._SuchText.IndexOf(".") = Me._SuchText.LastIndexOf(".") Then
                            'Einfacher, erlaubter Punkt.
                        Else
                            'Mehrfacher Punkte.
                            blnNumeric = False
                        End If
                    End If
                End If
                blnDate = IsDate(Me._SuchText)
                ' When the single chosen column's type does not fit the text, "1=0" is added so
                ' that no row matches, rather than dropping the condition and showing everything.
                ' For a text column, empty search text gives LIKE '%%'.
                If Me._Acc.IsColumnNumeric(Me.Datatable.Columns(Me.Column_DataBaseFieldName(Me.cboSuchfeld.Text))) = True Then
                    If blnNumeric = True Then
                        StrDefault.Append("[" & Me.Column_DataBaseFieldName(Me.cboSuchfeld.Text) & "] = " & Me._SuchText)
                    Else
                        StrDefault.Append("1=0")
                    End If
                Else
                    If Me._Acc.IsColumnDate(Me.Datatable.Columns(Me.Column_DataBaseFieldName(Me.cboSuchfeld.Text))) = True Then
                        If blnDate = True Then
                            StrDefault.Append("[" & Me.Column_DataBaseFieldName(Me.cboSuchfeld.Text) & "] = '" & Me._SuchText & "'")
                        Else
                            StrDefault.Append("1=0")
                        End If
                    Else

                        StrDefault.Append("[" & Me.Column_DataBaseFieldName(Me.cboSuchfeld.Text) & "] LIKE '%" & Me._SuchText.Replace("'", "''") & "%'")
                    End If
                End If
            End If
        End If

        ' Parentheses keep the OR conditions from binding with the AND clauses that follow.
        If StrDefault.Length > 0 Then
            StrFilter.Append("(" & StrDefault.ToString & ")")
        End If

        If Me._Exclude <> "" Then
            If StrFilter.Length > 0 Then StrFilter.Append(" AND ")

            ' The parts are not trimmed. Each part becomes "<index field> <> part", and the parts
            ' are joined with AND.
            If Me._Exclude.Contains(",") Then
                splitArr = Me._Exclude.Split(",".ToCharArray())

                For Each strWert As String In splitArr
                    If strExludeFilter.Length > 0 Then strExludeFilter.Append(" AND ")


                    strExludeFilter.Append(Me.Column_DataBaseFieldName(Me.IndexColumn) & " <> " & strWert)
                Next

                StrFilter.Append("(" & strExludeFilter.ToString & ")")
            Else
                StrFilter.Append("(" & Me.Column_DataBaseFieldName(Me.IndexColumn) & " <> " & Me._Exclude & ")")
            End If
        End If

        ' The dropdown adds a condition unless it is empty or shows the "- Alle Werte -" entry. A
        ' numeric column compares the text unquoted; any other column compares it quoted, with
        ' single quotes doubled.
        If Me.cboFilter.Text <> "" And Me.cboFilter.Text.Trim.ToLower <> "- Alle Werte -".ToLower Then
            If StrFilter.Length > 0 Then StrFilter.Append(" AND ")

            If Me._Acc.IsColumnNumeric(Me.Datatable.Columns(Me.Column_DataBaseFieldName(Me._FilterField))) = True Then
                StrFilter.Append("(" & Me.Column_DataBaseFieldName(Me._FilterField) & "=" & Me.cboFilter.Text & ")")
            Else
                StrFilter.Append("(" & Me.Column_DataBaseFieldName(Me._FilterField) & "='" & Me.cboFilter.Text.Replace("'", "''") & "')")
            End If
        End If

        ' When setting the expression throws, the catch falls back to no filter and every row is
        ' shown. The one exact string tested below is also replaced by no filter.
        Try
            If StrFilter.ToString <> "( NOT IN (0))" Then
                Me._Binding.Filter = StrFilter.ToString
            Else
                Me._Binding.Filter = ""
            End If
        Catch
            Me._Binding.Filter = ""
        End Try

        ' With hits, the first row is selected, so Enter or OK confirms the top hit and the
        ' arrow-key handling in txtSuchbegriff_KeyDown has a selected row to start from.
        If Me._Binding.Count > 0 Then
            Me.DataGrid.DataSource = Me._Binding

            Me.DataGrid.Refresh()

            ' The caption uses the view's RowCount, formatted by
            ' clsGlobalFunctions.FormatTausendertrennzeichen.
            Me.SetTrefferText(clsGlobalFunctions.FormatTausendertrennzeichen(Me.DataGridView.RowCount).ToString & " Treffer")

            Me.DataGridView.ClearSelection()
            Me.DataGridView.SelectRow(0)
        Else
            If Me.IndexColumn.Trim <> "" Then
                ' The condition "= '0' AND <> '0'" can never be true, so the view stays empty.
                ' IndexColumn is used here as given, not resolved.
                Me._Binding.Filter = Me.IndexColumn & " = '0' AND " & Me.IndexColumn & " <> '0'"
            End If

            Me.DataGrid.DataSource = Me._Binding

            Me.DataGrid.Refresh()

            ' The caption is written into the layout header button through SetTrefferText.
            Me.SetTrefferText("Keine Treffer")
        End If

        'Spaltensichtbarkeit setzen
        Dim blnVisible As Boolean
        ' Runs after every rebind. Visibility comes from VisibleColumns, then the index column is
        ' overridden by ShowIndexColumn, and visible columns receive their captions from
        ' GetColumnHeaderText.
        For i As Integer = 0 To Me.DataGridView.Columns.Count - 1
            blnVisible = False
            For Each strVisibleColumn As String In Me.VisibleColumns
                If strVisibleColumn.Trim.ToUpper = Me.DataGridView.Columns.Item(i).FieldName.Trim.ToUpper Then
                    blnVisible = True
                    Exit For
                End If
            Next

            If i = Me._IndexColumnIndex Then
                blnVisible = Me.ShowIndexColumn
            End If

            Me.DataGridView.Columns.Item(i).Visible = blnVisible

            If blnVisible Then
                Me.DataGridView.Columns.Item(i).Caption = Me.GetColumnHeaderText(Me.DataGridView.Columns.Item(i).FieldName)
            End If
        Next

        ' Widths configured in ColumnWidths are applied again after each rebind.
        Me.CheckColumnWidths()
    End Sub

    Private Sub SetTrefferText(ByVal sText As String)
        Dim lcg As LayoutControlGroup = LayoutControl.Root
        ' Writes into the caption of the first custom header button of LayoutControl.Root, so at
        ' least one GroupBoxButton must be present there.
        Dim gbBtn As GroupBoxButton = CType(lcg.CustomHeaderButtons(0), GroupBoxButton)
        gbBtn.Caption = sText
    End Sub

    ''' <summary>
    ''' When no key matches, it returns Nothing, which becomes 0 for Integer. CheckColumnWidths
    ''' treats 0 as "leave the width as it is".
    ''' </summary>
    Private Function GetColumnWidth(ByVal Column As GridColumn) As Integer
        For Each strColumnName As String In Me.ColumnWidths.Keys
            If strColumnName.Trim.ToUpper = Column.Name.Trim.ToUpper Then
                Return Me.ColumnWidths(strColumnName)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' ColumnCaptions wins, matched case-insensitively. xWGS84 and yWGS84 are returned in exactly
    ''' this spelling, and every other name goes through clsFunctions.GetColumnHeader.
    ''' </summary>
    Private Function GetColumnHeaderText(ByVal ColumnName As String) As String
        For Each strColumnName As String In Me.ColumnCaptions.Keys
            If strColumnName.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                Return Me.ColumnCaptions(strColumnName)
            End If
        Next

        Select Case ColumnName.Trim.ToUpper
            Case "xWGS84".ToUpper
                Return "xWGS84"
            Case "yWGS84".ToUpper
                Return "yWGS84"
        End Select

        Return clsFunctions.GetColumnHeader(ColumnName)
    End Function


    ''' <summary>
    ''' The help file is attached only when AppHelpPath names an existing file, and HelpTopicId then
    ''' serves as the topic keyword. Both constructors run InitializeComponent before Init, because
    ''' Init uses the designer controls.
    ''' </summary>
    Public Sub New(Optional ByVal AppHelpPath As String = "", Optional ByVal HelpTopicId As String = "")

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        If File.Exists(AppHelpPath) = True Then
            'Hilfedatei festlegen und den Bereich Auswerten angeben
            With Me.HelpProvider
                .HelpNamespace = AppHelpPath
                .SetHelpNavigator(Me, HelpNavigator.TopicId)
                .SetHelpKeyword(Me, HelpTopicId)
            End With
        End If

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Init()
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Init()
    End Sub

    ''' <summary>
    ''' Disabling text editing in both combo boxes limits the user to the listed entries, so their
    ''' text always matches a caption or one of the two "all" entries.
    ''' </summary>
    Private Sub Init()
        Me.cboFilter.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboSuchfeld.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Dim _Ressourcen As New NORNERIO.Standard.RessourcenFiles.clsRessourcen()

        Me.Icon = _Ressourcen.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.Suchen)

        Dim lcg As LayoutControlGroup = Me.Root
        Dim ButtonImageOptions1 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        ButtonImageOptions1.Image = _Ressourcen.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Excel)
        ' Root_CustomButtonClick reacts only to a GroupBoxButton whose Tag is "ExcelExport".
        lcg.CustomHeaderButtons.Add(New GroupBoxButton("", True, ButtonImageOptions1, ButtonStyle.PushButton, "ExcelExport", -1, True, Nothing, False, False, False, Nothing, -1))

        ' The handler is attached in code because the button itself is added in code.
        AddHandler lcg.CustomButtonClick, AddressOf Root_CustomButtonClick

        'Status der Form wiederherstellen
        Dim objCtrl As New NORNERIO.Standard.Components.clsControls
        ' Restores the stored window size and position, using the defaults given in this call when
        ' nothing is stored yet. FormClosing saves it back under the same keys.
        objCtrl.RestoreFormStatus(Me, cAppTitle, cRegistryName, 800, 500, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        ' ContextMenuStrip_ItemClicked compares against this text case-insensitively, so the two
        ' must change together.
        Me._ContextMenuStrip.Items.Add("Kopieren")
        Me.DataGrid.ContextMenuStrip = Me._ContextMenuStrip

        Me.SetGridStyle()

        ' Lets Enter and Esc reach the footer buttons wherever focus is. The search box
        ' additionally handles both keys itself.
        Me.CancelButton = Me.FormFooter.CancelButton
        Me.AcceptButton = Me.FormFooter.AcceptButton

    End Sub


    ''' <summary>
    ''' Refilters only when the trimmed text changes, so typing trailing spaces does nothing. Each
    ''' change restarts the timer, so SetFilterText runs once, 300 ms after the last keystroke.
    ''' </summary>
    Private Sub txtSuchbegriff_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSuchbegriff.TextChanged
        Dim objTimer As System.Windows.Forms.Timer

        If Me._SuchText <> Me.txtSuchbegriff.Text.Trim Then
            Me._SuchText = Me.txtSuchbegriff.Text.Trim

            If Me._Timer Is Nothing Then Me._Timer = New System.Windows.Forms.Timer()
            objTimer = Me._Timer
            With objTimer
                .Stop()
                .Enabled = False
                .Interval = 100
                .Interval = 300
                .Enabled = True
                .Start()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Resolves a caption or field name to the Datatable column name. First, a ColumnCaptions value
    ''' (ignoring case) maps to its key. Then Datatable is searched, then the grid column names, and
    ''' "" is returned if nothing matches. Example: with ColumnCaptions("PLZ") = "Postleitzahl",
    ''' "postleitzahl" returns "PLZ". A caption produced only by clsFunctions.GetColumnHeader is
    ''' mapped back through the Datatable columns. Datatable must be set.
    ''' </summary>
    Public Function Column_DataBaseFieldName(ByVal ColumnName As String) As String
        For Each strColumnName As String In Me.ColumnCaptions.Keys
            If Me.ColumnCaptions(strColumnName).Trim.ToLower = ColumnName.Trim.ToLower Then
                ColumnName = strColumnName
                Exit For
            End If
        Next

        'Datetable prüfen...
        For Each column As DataColumn In Me.Datatable.Columns
            If column.ColumnName.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                Return column.ColumnName
            End If
        Next

        ' Second pass: the text may be a caption that came only from GetColumnHeaderText, so each
        ' table column's caption is compared.
        For Each column As DataColumn In Me.Datatable.Columns
            If Me.GetColumnHeaderText(column.ColumnName).Trim.ToUpper = ColumnName.Trim.ToUpper Then
                Return column.ColumnName
            End If
        Next

        'DataGridView prüfen...
        For Each column As GridColumn In Me.DataGridView.Columns
            If column.Name.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                Return column.Name
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Handles keys while focus stays in the search box. Enter confirms, Esc cancels, Ctrl+A
    ''' selects all grid rows, and Up and Down move the grid selection.
    ''' </summary>
    Private Sub txtSuchbegriff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSuchbegriff.KeyDown

        Dim index As Integer
        Select Case e.KeyValue
            Case 13
                'Die Enter-Taste wurde gedrückt
                Me.OKButtonClick()
            Case 27
                'Die ESC-Taste wurde gedrückt
                Me.CancelButtonClick()
            Case 65
                'Alle Zeilen markieren
                If e.Control Then
                    Me.DataGridView.SelectAll()
                End If

            Case 38
                'Pfeiltaste hoch wurde gedrückt
                If DataGridView.RowCount > 1 Then
                    ' Moves from the first selected row. Without Shift, the selection collapses to
                    ' the new row; with Shift, the new row is added. For example, if handle 3 is
                    ' selected, Up focuses and selects handle 2.
                    index = Me.DataGridView.GetSelectedRows()(0)
                    If index > 0 Then
                        Me.DataGridView.FocusedRowHandle = index - 1
                        If Not e.Shift Then Me.DataGridView.ClearSelection()
                        Me.DataGridView.SelectRow(index - 1)
                    End If


                ElseIf Me.DataGridView.RowCount = 1 Then
                    ' With a single row, the arrow keys only make sure that this row is focused
                    ' and selected.
                    Me.DataGridView.FocusedRowHandle = 0
                    Me.DataGridView.ClearSelection()
                    Me.DataGridView.SelectRow(0)
                End If

            Case 40
                'Pfeiltaste abwärts wurde gedrückt
                If DataGridView.RowCount > 1 Then
                    index = Me.DataGridView.GetSelectedRows()(0)
                    ' The last row is RowCount minus 1. Down stops there instead of wrapping
                    ' around.
                    If index < DataGridView.RowCount - 1 Then
                        Me.DataGridView.FocusedRowHandle = index + 1
                        If Not e.Shift Then Me.DataGridView.ClearSelection()
                        Me.DataGridView.SelectRow(index + 1)
                    End If


                ElseIf Me.DataGridView.RowCount = 1 Then
                    Me.DataGridView.FocusedRowHandle = 0
                    Me.DataGridView.ClearSelection()
                    Me.DataGridView.SelectRow(0)
                End If


        End Select

    End Sub

    ''' <summary>
    ''' Key value 186 confirms the selection, key value 65 is swallowed without action, and Tab
    ''' returns focus to the search box.
    ''' </summary>
    Private Sub DataGridView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyValue
            Case 186
                Me.OKButtonClick()
            Case 65
            Case 9 'TAB-Key

                Me.txtSuchbegriff.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Mirrors the Enter and Esc handling of the search box for the search-field combo box.
    ''' </summary>
    Private Sub cboSuchfeld_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyValue
            Case 13
                'Die Enter-Taste wurde gedrückt
                Me.OKButtonClick()
            Case 27
                'Die ESC-Taste wurde gedrückt
                Me.CancelButtonClick()
        End Select
    End Sub

    Private Sub cboSuchfeld_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Changing the search field refilters immediately, without the typing delay.
        Me.SetFilterText()
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Timer.Tick
        Dim objTimer As System.Windows.Forms.Timer

        objTimer = Me._Timer
        With objTimer
            ' The timer is stopped first, so each pause in typing triggers exactly one filter run.
            .Stop()
            .Enabled = False

        End With

        Me.SetFilterText()
    End Sub

    Private Sub cboFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Changing the dropdown value refilters immediately.
        Me.SetFilterText()
    End Sub

    Private Sub frmListSearch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'Status der Form speichern
        Dim objCtrl As New NORNERIO.Standard.Components.clsControls
        ' Saves window state under the same keys that Init used to restore it.
        objCtrl.SaveFormStatus(Me, cAppTitle, cRegistryName)
    End Sub

    ''' <summary>
    ''' Applies only the widths configured in ColumnWidths. Other columns keep their current width,
    ''' and layout is suspended during the loop.
    ''' </summary>
    Private Sub CheckColumnWidths()
        Dim width As Integer

        Me.DataGrid.SuspendLayout()
        For i As Integer = 0 To Me.DataGridView.Columns.Count - 1
            width = Me.GetColumnWidth(Me.DataGridView.Columns.Item(i))
            If width > 0 Then
                Me.DataGridView.Columns.Item(i).Width = width
            End If
        Next
        Me.DataGrid.ResumeLayout()
    End Sub

    Private Sub frmListSearch_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        ' Resizing may change column widths, so the configured widths are applied again.
        Me.CheckColumnWidths()
    End Sub

    Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs)
        Dim gb As GroupBoxButton = TryCast(e.Button, GroupBoxButton)
        If gb IsNot Nothing AndAlso CType(gb.Tag, String) = "ExcelExport" Then
            Using dialog As New SaveFileDialog()
                dialog.Filter = "Excel-Datei (*.xlsx)|*.xlsx"
                dialog.DefaultExt = "xlsx"
                ' The form's Text is offered as the file name. The export itself is done by the
                ' grid control's ExportToXlsx.
                dialog.FileName = Me.Text.Trim
                dialog.Title = "Excel-Export"

                If dialog.ShowDialog = DialogResult.OK Then
                    Me.DataGrid.ExportToXlsx(dialog.FileName)
                End If
            End Using
        End If
    End Sub

    Private Sub ContextMenuStrip_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        Dim Text As String
        Text = e.ClickedItem.Text.Trim.ToLower

        If Text = "Kopieren".ToLower Then
            ' The clipboard is cleared first, then _LastContextMenuValue is placed on it as text.
            System.Windows.Forms.Clipboard.Clear()
            System.Windows.Forms.Clipboard.SetData(DataFormats.StringFormat, Me._LastContextMenuValue)
        End If
    End Sub

    Private Sub DataGridView_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ' A right-click on a header row (row index below 0) returns at once. Any other button
        ' resets _LastContextMenuValue to "".
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                If e.RowIndex < 0 Then
                    Exit Sub
                End If

            Case Else
                Me._LastContextMenuValue = ""
        End Select
    End Sub
End Class
End Namespace
