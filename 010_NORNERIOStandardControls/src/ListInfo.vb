' Shows a table in a Syncfusion grouping grid and can export it to Excel or PDF. Callers define
' columns with AddColumn and then feed text lines through AddItem. AddColumn adds a typed
' DataColumn and records the column's caption, width and visibility in three dictionaries that
' share its key. RefreshTable binds the grid to DataTable, and SetGridStyle then applies those
' dictionaries together with fixed read-only, single-selection styling. Clear resets the table and
' dictionaries, and the Load event runs the first RefreshTable.
Option Explicit On

Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Drawing
Imports Syncfusion.GridHelperClasses
Imports Syncfusion.GroupingGridExcelConverter
Imports System.IO
Public Class ListInfo

    ''' <summary>
    ''' Chooses the CLR type of a new column through GetDataType; any value outside these four falls
    ''' back to String there.
    ''' </summary>
    Public Enum eDataTypes
        eString = 1
        eInteger = 2
        eDouble = 3
        eBoolean = 4
    End Enum

    ''' <summary>
    ''' The three dictionaries are keyed by the column key and are filled together in AddColumn, so
    ''' a key is in all of them or in none. SetGridStyle reads them by grid column name.
    ''' </summary>
    Private _ColumnVisibility As Dictionary(Of String, Boolean)
    Private _ColumnWidths As Dictionary(Of String, Integer)
    Private _ColumnName As Dictionary(Of String, String)
    ''' <summary>
    ''' True only while SelectAll is adding records to the selection.
    ''' </summary>
    Private _SelectionInProgress As Boolean = False
    Public Property DataTable As DataTable
    ''' <summary>
    ''' Hover tooltips are shown only while this is True, so the default gives no tooltips.
    ''' </summary>
    Public Property IsToolTipVisible As Boolean = False

    ''' <summary>
    ''' Clear must run here, because AddColumn reads _ColumnName and AddItem reads DataTable, and
    ''' both are Nothing until Clear creates them.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Clear()
    End Sub

    ''' <summary>
    ''' Disposes the old table and empties the old dictionaries before creating new ones. The grid
    ''' stays bound to the disposed table until RefreshTable runs.
    ''' </summary>
    Public Sub Clear()
        If DataTable IsNot Nothing Then
            DataTable.Dispose()
        End If
        If _ColumnVisibility IsNot Nothing Then
            _ColumnVisibility.Clear()
        End If
        If _ColumnWidths IsNot Nothing Then
            _ColumnWidths.Clear()
        End If
        If _ColumnName IsNot Nothing Then
            _ColumnName.Clear()
        End If
        DataTable = New DataTable
        _ColumnVisibility = New Dictionary(Of String, Boolean)
        _ColumnWidths = New Dictionary(Of String, Integer)
        _ColumnName = New Dictionary(Of String, String)
    End Sub

    Private Function GetDataType(ByVal Type As eDataTypes) As Type
        Select Case Type
            Case eDataTypes.eBoolean : Return System.Type.GetType("System.Boolean")
            Case eDataTypes.eDouble : Return System.Type.GetType("System.Double")
            Case eDataTypes.eString : Return System.Type.GetType("System.String")
            Case eDataTypes.eInteger : Return System.Type.GetType("System.Int32")
            Case Else : Return System.Type.GetType("System.String")
        End Select
    End Function

    ''' <summary>
    ''' Returns False and changes nothing when the key is already known. Key becomes the DataColumn
    ''' name and Name its caption. For example, AddColumn("Qty", "Menge", eInteger, 60, True) adds
    ''' an Int32 column "Qty" that is 60 wide and visible.
    ''' </summary>
    Public Function AddColumn(ByVal Key As String, ByVal Name As String, ByVal DataType As eDataTypes, ByVal Width As Integer, ByVal Visible As Boolean) As Boolean
        Dim _Column As DataColumn
        If _ColumnName.ContainsKey(Key) Then
            Return False
        Else
            _Column = New DataColumn(Key)
            With _Column
                .DataType = GetDataType(DataType)
                .Caption = Name
                .AllowDBNull = True
            End With
            DataTable.Columns.Add(_Column)
            _ColumnName.Add(Key, Name)
            _ColumnWidths.Add(Key, Width)
            _ColumnVisibility.Add(Key, Visible)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Fields are matched to columns by position, so columns must be added first. With three
    ''' columns, "a" &amp; vbTab &amp; "b" is accepted and leaves the third field DBNull, while four
    ''' fields return False before any row is made.
    ''' </summary>
    Public Function AddItem(ByVal Zeile As String, Optional ByVal Seperator As String = vbTab) As Boolean
        Dim _values() As String
        Dim _Row As DataRow = Nothing

        _values = Zeile.Split(Seperator)
        If DataTable.Columns.Count < _values.Length Then
            Return False
        End If

        ' The row is filled first and then added. Assigning ItemArray converts each text field
        ' to the DataType of its column.
        _Row = DataTable.NewRow
        ' A field that cannot be converted to its column's type throws here and leaves this method
        ' without adding the row.
        _Row.ItemArray = _values
        DataTable.Rows.Add(_Row)

        ' A row that was added and then flagged with errors is deleted again, yet the method still
        ' returns True. True only means that the field count fitted.
        If _Row.HasErrors Then
            _Row.Delete()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Removes an existing file first and gives up if it is still there afterwards. Success is
    ''' judged only by whether the file exists after the export. The export reads the grid and not
    ''' DataTable, so unrefreshed data is not included.
    ''' </summary>
    Public Function SaveAsXLS(FileName As String) As Boolean
        If File.Exists(FileName) Then
            File.Delete(FileName)
            If File.Exists(FileName) Then
                Return False
            End If
        End If

        Dim converter As Syncfusion.GroupingGridExcelConverter.GroupingGridExcelConverterControl = New Syncfusion.GroupingGridExcelConverter.GroupingGridExcelConverterControl()
        With converter
            .ExportBorders = False
            .ExportGroupPlusMinus = False
            .ExportPreviewRows = False
            .ExportRecordPlusMinus = False
            .ExportStyle = False
            .GroupingGridToExcel(Me.GridControl, FileName, Syncfusion.GridExcelConverter.ConverterOptions.Default)
        End With
        If File.Exists(FileName) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Uses the same delete-then-check pattern as SaveAsXLS. It prints the grid's table control
    ''' with a header, no footer and margins of 25 on every side.
    ''' </summary>
    Public Function SaveAsPDF(FileName As String) As Boolean
        If File.Exists(FileName) Then
            File.Delete(FileName)
            If File.Exists(FileName) Then
                Return False
            End If
        End If

        Dim converter As New GridPDFConverter()
        With converter
            .ShowHeader = True
            .ShowFooter = False
            .Margins.Left = 25
            .Margins.Right = 25
            .Margins.Top = 25
            .Margins.Bottom = 25
        End With
        converter.ExportToPdf(FileName, Me.GridControl.TableControl)

        If File.Exists(FileName) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Setting Nothing first makes the next assignment a change even when DataTable is the same
    ''' instance, so the grid rebinds and picks up columns added since. SetGridStyle must follow,
    ''' because rebinding gives fresh column descriptors.
    ''' </summary>
    Public Sub RefreshTable()
        Me.GridControl.DataSource = Nothing
        Me.GridControl.DataSource = DataTable
        SetGridStyle()
    End Sub

#Region "Form"
    ''' <summary>
    ''' Binds whatever was defined before the control is shown. Anything added later needs another
    ''' RefreshTable.
    ''' </summary>
    Private Sub ListInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshTable()
    End Sub

#End Region

#Region "SetGridStyle"
    ''' <summary>
    ''' Columns with no dictionary entry keep the grid's own visibility and width. Because this sets
    ''' ListBoxSelectionMode to One on every refresh, Ctrl+A only selects all if the mode is
    ''' switched to a multi mode after RefreshTable.
    ''' </summary>
    Private Sub SetGridStyle()
        'Style am Grid einstellen
        With Me.GridControl
            .SuspendLayout()
            For Each item As GridColumnDescriptor In Me.GridControl.TableDescriptor.Columns
                If _ColumnVisibility.ContainsKey(item.Name) Then
                    If _ColumnVisibility(item.Name) Then
                        Me.GridControl.TableDescriptor.VisibleColumns.Add(item.Name)
                    Else
                        Me.GridControl.TableDescriptor.VisibleColumns.Remove(item.Name)
                    End If
                End If

                If _ColumnName.ContainsKey(item.Name) Then
                End If

                If _ColumnWidths.ContainsKey(item.Name) Then
                    item.Width = _ColumnWidths(item.Name)
                Else
                    ' Applies only to columns that did not come through AddColumn, since AddColumn
                    ' always stores a width. Boolean columns of that kind get 70.
                    Select Case item.FieldDescriptor.FieldPropertyType
                        Case System.Type.GetType("System.Boolean") : item.Width = 70
                    End Select
                End If

                Select Case item.FieldDescriptor.FieldPropertyType
                    Case System.Type.GetType("System.Boolean") : item.Appearance.ColumnHeaderCell.HorizontalAlignment = GridHorizontalAlignment.Center
                End Select
            Next
            .TableControl.CellToolTip.UseAnimation = True
            .TableControl.EnableIntelliMouse = True
            .TableControl.HScrollBehavior = GridScrollbarMode.Disabled
            .TableControl.VScrollBehavior = GridScrollbarMode.Automatic

            .TableOptions.GridLineBorder = New GridBorder(GridBorderStyle.Solid, Color.FromArgb(208, 215, 229), GridBorderWeight.Thin)
            .TableOptions.AllowMultiColumnSort = True
            .TableOptions.ShowRowHeader = True

            '***** Selections Einstellungen nur 1 Element auswählen, anstatt von Umschlag+Klick alle Elemente zwischen zwei Klicks
            .TableOptions.ListBoxSelectionMode = SelectionMode.One
            ' Turns off cell-range selection, so selection happens only record by record through
            ' the list-box mode set above.
            .TableOptions.AllowSelection = GridSelectionFlags.None
            .TableOptions.ListBoxSelectionCurrentCellOptions = GridListBoxSelectionCurrentCellOptions.None
            .TableOptions.SelectionBackColor = Color.FromArgb(192, 221, 252)
            .TableOptions.SelectionTextColor = Color.Black


            .TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False
            .TopLevelGroupOptions.ShowCaption = False


            .TableControl.EnableForwardCurrentCellControlKeyMessages(True)


            .Appearance.AlternateRecordFieldCell.Interior = New BrushInfo(Color.FromArgb(255, 255, 225))
            .Appearance.RowHeaderCell.Interior = New BrushInfo(Color.FromArgb(240, 240, 240))
            .Appearance.RowHeaderCell.WrapText = False
            .Appearance.ColumnHeaderCell.Interior = New BrushInfo(Color.FromArgb(240, 240, 240))
            .Appearance.ColumnHeaderCell.WrapText = False
            .Appearance.ColumnHeaderCell.Trimming = StringTrimming.EllipsisCharacter
            .Appearance.ColumnHeaderCell.HorizontalAlignment = GridHorizontalAlignment.Left

            .Appearance.AnyCell.WrapText = False
            .Appearance.AnyCell.Trimming = StringTrimming.EllipsisCharacter
            .Appearance.AnyCell.ReadOnly = True

            .TableModel.TableStyle.Font.Facename = "Arial"
            .TableModel.TableStyle.TextColor = Color.Black
            .TableModel.Options.ShowCurrentCellBorderBehavior = GridShowCurrentCellBorder.WhenGridActive

            .TableModel.ReadOnly = True
            .TableModel.Options.SelectCellsMouseButtonsMask = MouseButtons.Left
            .TableModel.Options.ActivateCurrentCellBehavior = GridCellActivateAction.None
            .ResumeLayout()
            .Refresh()

        End With
    End Sub

    ''' <summary>
    ''' Leaving a cell hides the tooltip that the hover-enter handler may have activated.
    ''' </summary>
    Private Sub GridControl_TableControlCellMouseHoverLeave(ByVal sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellMouseEventArgs) Handles GridControl.TableControlCellMouseHoverLeave
        Me.ToolTip1.Active = False
    End Sub


    Private Sub GridControl_TableControlKeyDown(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlKeyEventArgs) Handles GridControl.TableControlKeyDown
        ' Needs Ctrl+A together with a multi-select list-box mode. In mode One the key press does
        ' nothing here.
        If (e.Inner.KeyCode = Keys.A And e.Inner.Control) And (Me.GridControl.TableOptions.ListBoxSelectionMode = SelectionMode.MultiSimple Or Me.GridControl.TableOptions.ListBoxSelectionMode = SelectionMode.MultiExtended) Then
            Me.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Shows a wait cursor and suspends layout while every record of the grid's table is added to
    ''' SelectedRecords one by one. The flag and cursor are reset at the end.
    ''' </summary>
    Public Sub SelectAll()
        Me.Cursor = Cursors.WaitCursor
        Me.GridControl.SuspendLayout()
        _SelectionInProgress = True
        Dim _enum As Syncfusion.Grouping.RecordsInTableCollectionEnumerator
        Dim _rec As Syncfusion.Grouping.Record
        _enum = (Me.GridControl.Table.Records.GetEnumerator)
        While _enum.MoveNext
            _rec = _enum.Current
            'vorhandener Record wird selektiert
            Me.GridControl.Table.SelectedRecords.Add(_rec)
        End While
        Me.GridControl.ResumeLayout(True)
        _SelectionInProgress = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns ValueIfNull for Nothing or DBNull and the value itself otherwise. For example,
    ''' NZ(DBNull.Value) gives "" and NZ(5) gives 5.
    ''' </summary>
    Private Function NZ(ByVal oValue As Object, Optional ByVal ValueIfNull As Object = "") As Object
        Try
            If oValue Is Nothing Then
                Return ValueIfNull
            Else
                If oValue Is DBNull.Value Then
                    Return ValueIfNull
                Else
                    Return oValue
                End If
            End If
        Catch ex As Exception
            Return ValueIfNull
        End Try
    End Function

    ''' <summary>
    ''' The tooltip is first switched off, so moving onto an empty cell, or having IsToolTipVisible
    ''' False, leaves none showing. Otherwise the cell's text is set on the whole table control and
    ''' activated.
    ''' </summary>
    Private Sub GridControl_TableControlCellMouseHoverEnter(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellMouseEventArgs) Handles GridControl.TableControlCellMouseHoverEnter
        With Me.GridControl.TableControl
            Me.ToolTip1.Active = False
            ' The cell value is turned into text with CStr. An Int32 42 becomes "42" and a Boolean
            ' True becomes "True", while a cell holding only blanks trims to "" and shows nothing.
            Dim _TooltipText As String = CStr(NZ(CType(Me.GridControl.TableModel(e.Inner.RowIndex, e.Inner.ColIndex), GridStyleInfo).CellValue, ""))
            If _TooltipText.Trim = "" Then
                Exit Sub
            End If
            If Me.IsToolTipVisible = False Then
                Exit Sub
            End If
            If Not Me.ToolTip1 Is Nothing Then
                If Me.ToolTip1.Active = True Then
                    Me.ToolTip1.Active = False
                End If
            End If
            If _TooltipText.Trim <> "" Then
                Me.ToolTip1.SetToolTip(Me.GridControl.TableControl, _TooltipText)
                Me.ToolTip1.Active = True
            End If
        End With
    End Sub




#End Region
End Class
