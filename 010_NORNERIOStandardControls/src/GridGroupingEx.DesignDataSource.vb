' Binds a DataTable or BindingSource to the grouping grid and applies its look, column widths,
' captions and filter bar. Both public SetDataSource overloads forward to SetDataSourceInt. It
' rebinds, records the source's column names in _DataBaseColumns, applies width and caption rules,
' and calls RefreshGridDesign without a second update lock. It then applies registry column
' settings, updates the filter bar, chooses a context menu and saves the initial column
' properties. _DataBaseColumns is filled only during binding, so Column_Contains and
' Column_DataBaseFieldName see the columns of the last bound source. RefreshGridDesign can also be
' called on its own to reapply the look after properties change.
Imports System.ComponentModel

Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.GridHelperClasses

Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles

Partial Public Class GridGroupingEx
    Inherits GridGroupingControl

#Region "Declarations"


#End Region 'Declarations

#Region "Public Function"

    ''' <summary>
    ''' refresh the grid's design, header, cells, fonts and so on
    ''' </summary>
    ''' <param name="LockUpdate">True if you want that the function LOCK refresh the grid then the update occurs simultaneous or False if you want update the grid independently. In default it is LockUpdate = True</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RefreshGridDesign(Optional ByVal LockUpdate As Boolean = True) As Boolean

        ' The Try ensures that EndUpdate in Finally runs whenever BeginUpdate was called, even if
        ' a setting below throws.
        Try
            ' When LockUpdate is False, the caller is expected to hold its own
            ' BeginUpdate/EndUpdate pair. SetDataSourceInt does this when it calls this method
            ' with False.
            If LockUpdate Then Me.BeginUpdate()

            ' The model's read-only flag follows IsReadOnly. Record cells get the same flag
            ' further down, but filter bar cells do not.
            Me.TableModel.ReadOnly = Me.IsReadOnly

            Me.TableModel.TableStyle.Font.Facename = "Segoe UI"
            Me.TableModel.TableStyle.TextColor = System.Drawing.Color.Black

            ' Editable grids hide the current-cell border and need a double click to activate a
            ' cell. Both branches turn off cell-range selection, so rows are selected through
            ' ListBoxSelectionMode, which is set from MultiSelect further down.
            If Me.IsCanEditCell Then
                Me.TableModel.Options.ShowCurrentCellBorderBehavior = GridShowCurrentCellBorder.HideAlways
                Me.TableModel.Options.ActivateCurrentCellBehavior = GridCellActivateAction.DblClickOnCell
                Me.TableOptions.AllowSelection = GridSelectionFlags.None
                Me.TableOptions.ListBoxSelectionCurrentCellOptions = GridListBoxSelectionCurrentCellOptions.None
            Else
                ' Read-only grids show the current-cell border only when accessibility is off.
                ' Cells never activate in this mode.
                If Me.AccessibilityEnabled = True Then
                    Me.TableModel.Options.ShowCurrentCellBorderBehavior = GridShowCurrentCellBorder.HideAlways
                Else
                    Me.TableModel.Options.ShowCurrentCellBorderBehavior = GridShowCurrentCellBorder.AlwaysVisible
                End If
                Me.TableModel.Options.ActivateCurrentCellBehavior = GridCellActivateAction.None
                Me.TableOptions.AllowSelection = GridSelectionFlags.None
                Me.TableOptions.ListBoxSelectionCurrentCellOptions = GridListBoxSelectionCurrentCellOptions.None
            End If

            Me.TableModel.Options.SelectCellsMouseButtonsMask = MouseButtons.Left

            Me.TableControl.CellToolTip.UseAnimation = True

            Me.TableControl.EnableIntelliMouse = True

            Me.TableControl.HScrollBehavior = GridScrollbarMode.Automatic
            ' The vertical scrollbar is always enabled, while the horizontal one appears only when
            ' the columns overflow.
            Me.TableControl.VScrollBehavior = GridScrollbarMode.Enabled

            ' Drag-resizing of columns and rows at the cell boundaries follows the two
            ' user-permission properties.
            Me.TableControl.AllowColumnResizeUsingCellBoundaries = Me.AllowUserResizeColumns
            Me.TableControl.AllowRowResizeUsingCellBoundaries = Me.AllowUserResizeRows

            Me.TableControl.EnableForwardCurrentCellControlKeyMessages(True)

            ' Fallback font used when ListItemSize or ListItemFont matches none of the cases
            ' below. Every matched case replaces it.
            Me.Font = New System.Drawing.Font("Calibri", 5)
            ' Row height depends only on ListItemSize: Small gives 20, Medium 23 and Large 27. The
            ' font face and size depend on both settings. For example, Medium with Calibri gives
            ' 23-pixel rows and an 11-point font.
            Select Case Me.ListItemSize

                Case eListItemSize.Small

                    Select Case Me.ListItemFont

                        Case eListItemFont.SegoeUI
                            ' The same height is written to TableOptions, TableControl and Table,
                            ' so that all three places the grid reads row height from agree.
                            Me.TableOptions.RecordRowHeight = 20
                            Me.TableControl.DefaultRowHeight = 20
                            Me.Table.DefaultRecordRowHeight = 20
                            Me.Font = New System.Drawing.Font("Segoe UI", 8)
                            ' The top text margin shrinks as the row grows (3, then 2, then 1 for
                            ' Segoe UI), which keeps the larger font inside the taller row.
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Top = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Left = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Right = 3

                        Case eListItemFont.MicrosoftSansSerif
                            Me.TableOptions.RecordRowHeight = 20
                            Me.TableControl.DefaultRowHeight = 20
                            Me.Table.DefaultRecordRowHeight = 20
                            Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Top = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Left = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Right = 3

                        Case eListItemFont.Calibri
                            Me.TableOptions.RecordRowHeight = 20
                            Me.TableControl.DefaultRowHeight = 20
                            Me.Table.DefaultRecordRowHeight = 20
                            Me.Font = New System.Drawing.Font("Calibri", 9)
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Top = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Left = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Right = 3

                    End Select

                Case eListItemSize.Medium

                    Select Case Me.ListItemFont

                        Case eListItemFont.SegoeUI
                            Me.TableOptions.RecordRowHeight = 23
                            Me.TableControl.DefaultRowHeight = 23
                            Me.Table.DefaultRecordRowHeight = 23
                            Me.Font = New System.Drawing.Font("Segoe UI", 10)
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Top = 2
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Left = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Right = 3

                        Case eListItemFont.MicrosoftSansSerif
                            Me.TableOptions.RecordRowHeight = 23
                            Me.TableControl.DefaultRowHeight = 23
                            Me.Table.DefaultRecordRowHeight = 23
                            Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.5!)
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Top = 2
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Left = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Right = 3

                        Case eListItemFont.Calibri
                            Me.TableOptions.RecordRowHeight = 23
                            Me.TableControl.DefaultRowHeight = 23
                            Me.Table.DefaultRecordRowHeight = 23
                            Me.Font = New System.Drawing.Font("Calibri", 11)
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Top = 2
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Left = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Right = 3

                    End Select

                Case eListItemSize.Large

                    Select Case Me.ListItemFont

                        Case eListItemFont.SegoeUI
                            ' For Large, Segoe UI uses a top margin of 1, while Calibri keeps 3
                            ' and Microsoft Sans Serif 2.
                            Me.TableOptions.RecordRowHeight = 27

                            Me.TableControl.DefaultRowHeight = 27
                            Me.Table.DefaultRecordRowHeight = 27
                            Me.Font = New System.Drawing.Font("Segoe UI", 13)
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Top = 1
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Left = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Right = 3

                        Case eListItemFont.MicrosoftSansSerif
                            Me.TableOptions.RecordRowHeight = 27

                            Me.TableControl.DefaultRowHeight = 27
                            Me.Table.DefaultRecordRowHeight = 27
                            Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 13)
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Top = 2
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Left = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Right = 3

                        Case eListItemFont.Calibri
                            Me.TableOptions.RecordRowHeight = 27

                            Me.TableControl.DefaultRowHeight = 27
                            Me.Table.DefaultRecordRowHeight = 27
                            Me.Font = New System.Drawing.Font("Calibri", 13)
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Top = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Left = 3
                            Me.Appearance.AnyRecordFieldCell.TextMargins.Right = 3

                    End Select

            End Select


            ' Set background-color and font-color of the grid
            Me.Appearance.AnyRecordFieldCell.TextColor = Me.TextColor
            Me.Appearance.ColumnHeaderCell.TextColor = Me.HeaderTextColor


            ' Show hide grid lines
            If Me.IsUseGridLines Then
                ' With grid lines on, a solid light-gray line is drawn. Otherwise the border style
                ' is None, so the color given there is not visible.
                Me.TableOptions.GridLineBorder = New GridBorder(GridBorderStyle.Solid, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer)), GridBorderWeight.Medium)
            Else
                Me.TableOptions.GridLineBorder = New GridBorder(GridBorderStyle.None, System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer)), GridBorderWeight.Medium)
            End If


            ' MultiSelect switches row selection between extended multi-row selection (Shift/Ctrl)
            ' and a single row.
            If Me.MultiSelect Then
                Me.TableOptions.ListBoxSelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
            Else
                Me.TableOptions.ListBoxSelectionMode = System.Windows.Forms.SelectionMode.One
            End If
            ' Color of cell selection marked
            Me.TableOptions.SelectionBackColor = Me.SelectionBackColor
            Me.TableOptions.SelectionTextColor = Me.SelectionTextColor

            ' Give possibility to move columns
            Me.TableOptions.AllowDragColumns = Me.AllowUserEditColumnPositions

            ' Allow multi column sort
            Me.TableOptions.AllowMultiColumnSort = True

            ' show a row header
            Me.TableOptions.ShowRowHeader = True

            ' font type
            Me.TableOptions.DrawTextWithGdiInterop = True

            ' Suppress the "AddNewRow"-Row
            Me.TopLevelGroupOptions.ShowAddNewRecordBeforeDetails = False


            ' Hide the groupe-caption
            Me.TopLevelGroupOptions.ShowCaption = False

            ' Show alternating row colors
            If Me.IsUseAlternatingRowColor Then
                ' With alternating colors, plain record rows get AlternatingRowColor and the
                ' alternate rows stay white. Without them, both row kinds are painted white.
                Me.Appearance.AlternateRecordFieldCell.Interior = New BrushInfo(System.Drawing.Color.White)
                Me.Appearance.RecordFieldCell.Interior = New BrushInfo(Me.AlternatingRowColor)
            Else
                Me.Appearance.RecordFieldCell.Interior = New BrushInfo(System.Drawing.Color.White)
                Me.Appearance.AlternateRecordFieldCell.Interior = New BrushInfo(System.Drawing.Color.White)
            End If

            ' Font and appearence of row header
            Me.Appearance.RowHeaderCell.Interior = New BrushInfo(System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(242, Byte), Integer)))

            ' Font and appearence of column header
            Me.Appearance.ColumnHeaderCell.Interior = New BrushInfo(GradientStyle.BackwardDiagonal, System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(254, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(242, Byte), Integer)))
            ' Headers stay on one line and are cut with an ellipsis when the column is too narrow.
            Me.Appearance.ColumnHeaderCell.WrapText = False
            Me.Appearance.ColumnHeaderCell.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
            Me.Appearance.ColumnHeaderCell.HorizontalAlignment = GridHorizontalAlignment.Left
            Me.Appearance.ColumnHeaderCell.Borders.Bottom = New GridBorder(GridBorderStyle.Solid, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer)), GridBorderWeight.Thick)

            ' Font and appearence of row cells
            Me.Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Top
            Me.Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left
            Me.Appearance.AnyCell.WrapText = False
            ' The filter bar stays editable even when the grid is read-only, so users can still
            ' filter a read-only list.
            Me.Appearance.AnyRecordFieldCell.ReadOnly = Me.IsReadOnly
            Me.Appearance.FilterBarCell.ReadOnly = False

            Return True

        Catch ex As Exception
            ' Any failure is rethrown with a German message and the original exception as
            ' InnerException. The Finally block still ends the update lock.
            Throw New Exception("Die Aktualisierung der Darstellung der Liste war nicht erfolgreich.", ex)
        Finally
            If LockUpdate Then Me.EndUpdate(True)
        End Try

    End Function

    ''' <summary>
    ''' Binds a data source to the app and applies the columns
    ''' </summary>
    ''' <param name="oDataTable">DataTable to bind</param>
    ''' <param name="LockUpdate">True if you want that the function LOCK refresh the grid then the update occurs simultaneous or False if you want update the grid independently. In default it is LockUpdate = True</param>
    ''' <returns></returns>
    Public Function SetDataSource(ByVal oDataTable As DataTable, Optional ByVal LockUpdate As Boolean = True, Optional UseRegistryValues As Boolean = True) As Boolean

        ' Forwards with DisposeExistsDataSource left at False, so the previously bound source is
        ' replaced but not disposed.
        Return Me.SetDataSourceInt(oDataTable, LockUpdate, UseRegistryValues)

    End Function


    ''' <summary>
    ''' Binds a data source to the app and applies the columns
    ''' </summary>
    ''' <param name="oBindingSource">BindingSource to bind</param>
    ''' <param name="LockUpdate">True if you want that the function LOCK refresh the grid then the update occurs simultaneous or False if you want update the grid independently. In default it is LockUpdate = True</param>
    ''' <returns></returns>
    Public Function SetDataSource(ByVal oBindingSource As BindingSource, Optional ByVal LockUpdate As Boolean = True, Optional UseRegistryValues As Boolean = True) As Boolean

        ' Same path as the DataTable overload. A BindingSource is assigned to DataSource as is.
        Return Me.SetDataSourceInt(oBindingSource, LockUpdate, UseRegistryValues)

    End Function

    ''' <summary>
    ''' Maps a user-supplied column name to the stored field name, ignoring case and surrounding
    ''' spaces. Bound field names are tried first, then descriptor header texts and names. For
    ''' example, " kunde" returns "Kunde" when "Kunde" was bound. Nothing or a blank name gives "".
    ''' A name with no match is returned unchanged.
    ''' </summary>
    Public Function Column_DataBaseFieldName(ColumnName As String) As String

        If ColumnName Is Nothing Then Return ""
        If ColumnName.Trim = "" Then Return ""

        For Each _DatabaseColumn As String In Me._DataBaseColumns
            If _DatabaseColumn.ToUpper.Trim = ColumnName.ToUpper.Trim Then Return _DatabaseColumn
        Next

        ' A header text match returns the descriptor's Name, not the header, so callers always get
        ' a field name back.
        For Each oColumn As GridColumnDescriptor In Me.TableDescriptor.Columns
            If oColumn.HeaderText.Trim.ToUpper = ColumnName.ToUpper.Trim Then Return oColumn.Name
            If oColumn.Name.Trim.ToUpper = ColumnName.ToUpper.Trim Then Return oColumn.Name
        Next

        Return ColumnName

    End Function

    ''' <summary>
    ''' Check if given column name (Fieldname in the DataTable) exists in the Grid
    ''' </summary>
    ''' <param name="ColumnName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function Column_Contains(ColumnName As String) As Boolean

        ' Looks only at the names gathered during the last binding. Before any data source is set,
        ' it returns False for every name.
        For Each _DatabaseColumn As String In Me._DataBaseColumns

            If _DatabaseColumn.ToUpper.Trim = ColumnName.ToUpper.Trim Then
                Return True
            End If

        Next

        Return False

    End Function


    ''' <summary>
    ''' Return the decriptor of given column name (Fieldname in the DataTable)
    ''' </summary>
    ''' <param name="ColumnName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Column_Descriptor(ColumnName As String) As GridColumnDescriptor

        ' Searches Columns rather than VisibleColumns, so hidden columns are found too.
        For Each oColumn As GridColumnDescriptor In Me.TableDescriptor.Columns
            ' Ignores case and surrounding spaces. Returns Nothing when no column matches.
            If oColumn.Name.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                Return oColumn
            End If
        Next

        Return Nothing

    End Function


    ''' <summary>
    ''' Returns the grid columnheader text of given datatable column name
    ''' </summary>
    ''' <param name="ColumnName">Datatable columnname</param>
    ''' <param name="ColumnHeaderText">Default column header text</param>
    ''' <returns>The column header text of Gridcolumn or the given default columnheadertext</returns>
    ''' <remarks></remarks>
    Public Function GetColumnHeaderText(ColumnName As String, ColumnHeaderText As String) As String

        ' Caption precedence is: user captions, then ColumnCaptions, then the fixed WGS84 names,
        ' then the default header text. The first case-insensitive key match wins.
        If Not Me._ColumnCaptionsUser Is Nothing Then
            For Each sColumnName As String In Me._ColumnCaptionsUser.Keys

                If sColumnName.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                    Return Me._ColumnCaptionsUser(sColumnName)
                End If
            Next
        End If

        If Not Me.ColumnCaptions Is Nothing Then
            For Each sColumnName As String In Me.ColumnCaptions.Keys

                If sColumnName.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                    Return Me.ColumnCaptions(sColumnName)
                End If
            Next
        End If

        Select Case ColumnName.Trim.ToUpper
            ' Keeps the exact spelling for these two coordinate columns. For example, "XWGS84"
            ' becomes "xWGS84".
            Case "xWGS84".ToUpper
                Return "xWGS84"
            Case "yWGS84".ToUpper
                Return "yWGS84"
        End Select

        ' A blank default header falls back to the column name.
        If ColumnHeaderText.Trim = "" Then ColumnHeaderText = ColumnName

        ' A header that already differs from the field name is returned as is. Only headers equal
        ' to the name go through clsFunctions.GetColumnHeader.
        If Not ColumnHeaderText.Trim = ColumnName.Trim Then
            Return ColumnHeaderText
        Else
            Return clsFunctions.GetColumnHeader(ColumnHeaderText)
        End If


    End Function

#End Region 'Public Function

#Region "Private Functions"

    ''' <summary>
    ''' Does the actual binding for both public overloads and always returns True on success.
    ''' </summary>
    Private Function SetDataSourceInt(ByVal oDataSource As Object, Optional ByVal LockUpdate As Boolean = True, Optional UseRegistryValues As Boolean = True, Optional DisposeExistsDataSource As Boolean = False) As Boolean

        ' Re-entry guard. The check sits outside the Try, so a nested call returns False at once
        ' without resetting the flag or saving column properties.
        If Me._LoadingInProgress Then Exit Function

        ' Everything after the flag is set runs inside Try, so Finally always clears
        ' _LoadingInProgress and ends the update lock.
        Try
            Me._LoadingInProgress = True

            If LockUpdate Then Me.BeginUpdate()

            ' DataSet aktive?
            If DisposeExistsDataSource Then
                ' Once a source is disposed, DataSource is set to Nothing, so the later TypeOf
                ' checks fail and only one branch disposes.
                If Not Me.DataSource Is Nothing Then
                    If TypeOf Me.DataSource Is DataSet Then
                        DirectCast(Me.DataSource, DataSet).Dispose()
                        Me.DataSource = Nothing
                    End If
                    If TypeOf Me.DataSource Is DataTable Then
                        DirectCast(Me.DataSource, DataTable).Dispose()
                        Me.DataSource = Nothing
                    End If
                    If TypeOf Me.DataSource Is BindingSource Then
                        DirectCast(Me.DataSource, BindingSource).Dispose()
                        Me.DataSource = Nothing
                    End If
                End If
            End If

            ' Datasource initialisieren
            If Not Me._IsInit Then
                ' Runs once per instance: InitDataSource is bound briefly and then cleared before
                ' the first real source is assigned.
                Me.DataSource = Me.InitDataSource
                Me.DataSource = Nothing
                Me._IsInit = True
            End If

            ' Initialize Columns
            SetColumnCaptionsUser()

            ' Emptied before rebinding, so Column_Contains and the width loops below see only the
            ' new source's columns.
            Me._DataBaseColumns.Clear()

            ' Assign DataSource to Grid
            Me.DataSource = oDataSource

            ' Künftig immer alle Spalten verstecken
            Me.TableDescriptor.Columns.Reset()
            ' Resets both descriptor collections, so the loop below works on the new source's
            ' columns and all of them start visible.
            Me.TableDescriptor.VisibleColumns.Reset()

            ' Feature-Infos von allen Spaltenüberschriften setzen
            For Each oColumn As GridColumnDescriptor In Me.TableDescriptor.Columns

                ' Every column name is recorded, including those without a FieldDescriptor.
                Me._DataBaseColumns.Add(oColumn.Name)

                If Not oColumn.FieldDescriptor Is Nothing Then

                    ' Type-based fixed widths are applied first, then type-based minimums raise
                    ' narrower columns. For example, a Boolean fixed width of 40 with a Boolean
                    ' minimum of 60 ends at 60.
                    If Me._FixedColumnWidthsType.ContainsKey(oColumn.FieldDescriptor.FieldPropertyType) Then
                        oColumn.Width = Me._FixedColumnWidthsType(oColumn.FieldDescriptor.FieldPropertyType)
                    End If

                    If Me._MinimumColumnWidthsType.ContainsKey(oColumn.FieldDescriptor.FieldPropertyType) Then
                        If oColumn.Width < Me._MinimumColumnWidthsType(oColumn.FieldDescriptor.FieldPropertyType) Then
                            oColumn.Width = Me._MinimumColumnWidthsType(oColumn.FieldDescriptor.FieldPropertyType)
                        End If
                    End If

                    ' Column Header ausrichten
                    Select Case oColumn.FieldDescriptor.FieldPropertyType
                        ' Boolean columns get a centered header. DateTime columns get their record
                        ' cell type overwritten.
                        Case System.Type.GetType("System.Boolean")
                            oColumn.Appearance.ColumnHeaderCell.HorizontalAlignment = GridHorizontalAlignment.Center
                        Case System.Type.GetType("System.DateTime")
                            oColumn.Appearance.AnyRecordFieldCell.CellType = ""
                        Case System.Type.GetType("System.Date")
                            oColumn.Appearance.AnyRecordFieldCell.CellType = ""
                    End Select

                    ' Spaltenüberschrift setzen
                    oColumn.HeaderText = Me.GetColumnHeaderText(oColumn.Name, oColumn.HeaderText)

                End If

            Next

            ' Name-based widths run after the type-based ones and so override them. Name-based
            ' minimums run last and can still widen the column.
            For Each oKVP As KeyValuePair(Of String, Integer) In Me._FixedColumnWidths

                If Me.Column_Contains(oKVP.Key) Then
                    Me.Column_Descriptor(oKVP.Key).Width = oKVP.Value
                End If

            Next

            For Each oKVP As KeyValuePair(Of String, Integer) In Me._MinimumColumnWidths

                If Me.Column_Contains(oKVP.Key) Then

                    If Me.Column_Descriptor(oKVP.Key).Width < oKVP.Value Then
                        Me.Column_Descriptor(oKVP.Key).Width = oKVP.Value
                    End If

                End If

            Next

            ' Passes False because this method already holds the update lock when LockUpdate is
            ' True, and its Finally will release it.
            Me.RefreshGridDesign(False)

            ' Select and scroll to first row
            If CType(Me.Table, Syncfusion.Grouping.Table).Records.Count > 0 Then
                CType(Me.Table, Syncfusion.Grouping.Table).SelectedRecords.Add(CType(Me.Table, Syncfusion.Grouping.Table).Records(0))
                Me.TableControl.ScrollInView(CType(Me.Table, Syncfusion.Grouping.Table).Records(0))
            End If

            ' Registry column settings are applied only when a RegistryName is set.
            If UseRegistryValues Then

                ' Fill Columns with Values from Registry
                If Me.RegistryName.Trim <> "" Then
                    Me.ApplyColumnPropertiesToGrid()
                End If

                ' Excluded columns are hidden only when there is no RegistryName or
                ' IsSetVisibleColumns is False.
                If Me.RegistryName.Trim = "" Or Not Me.IsSetVisibleColumns Then
                    For Each oColumn As GridColumnDescriptor In Me.TableDescriptor.Columns
                        If Me.IsExcludeColumn(oColumn.Name) Then
                            Me.TableDescriptor.VisibleColumns.Remove(oColumn.Name)
                        End If
                    Next
                End If

            End If

            ' Auch FilterBar anpassen, weil andere Anzahl an Spalten
            Me.UpdateFilterBar()

            ' Uses _ContextMenu when one is set, otherwise falls back to _ContextMenuInt.
            If Me._ContextMenu Is Nothing Then
                Me.ContextMenuStrip = Me._ContextMenuInt
            Else
                Me.ContextMenuStrip = Me._ContextMenu
            End If

            Return True

        Catch ex As System.Exception
            ' Binding failures are rethrown with a German message and the original exception kept
            ' as InnerException.
            Throw New System.Exception("Die Datenquelle konnte nicht erfolgreich gebunden werden.", ex)

        Finally
            If LockUpdate Then Me.EndUpdate(True)
            Me._LoadingInProgress = False
            ' Runs after both success and failure, and after the loading flag is cleared.
            Me.SaveInitColumnPropertiesToRegistry()
        End Try

    End Function

    ''' <summary>
    ''' Visibility is applied first, then position, width and sort order, each through its own Apply
    ''' method.
    ''' </summary>
    Private Sub ApplyColumnPropertiesToGrid()

        Me.ApplyVisibleColumnsToGrid()
        Me.ApplyColumnsPositionToGrid()

        Me.ApplyColumnsWidthToGrid()

        Me.ApplySortedColumnsToGrid()

    End Sub


    ''' <summary>
    ''' Writes the initial columns, their positions and widths through the three SaveInit methods,
    ''' in that order.
    ''' </summary>
    Private Sub SaveInitColumnPropertiesToRegistry()

        Me.SaveInitColumnsToRegistry()
        Me.SaveInitColumnsPositionsToRegistry()

        Me.SaveInitColumnsWidthsToRegistry()

    End Sub


    ''' <summary>
    ''' Update the filter column text box
    ''' </summary>
    Private Sub UpdateFilterBar()

        ' When the filter bar is switched off, it is hidden and no column filter settings are
        ' changed.
        If Me._IsShowFilterBar Then

            Me.TopLevelGroupOptions.ShowFilterBar = True

            Select Case Me.FilterBarModus

                Case eFilterBarModus.DynamicFilter, eFilterBarModus.DefaultFilter

                    ' In the two dynamic modes, every column may be filtered as long as the record
                    ' count is at most MaxRowsFilterBar. For example, a limit of 5000 with 6000
                    ' records hides the bar instead.
                    If CType(Me.Table, Syncfusion.Grouping.Table).Records.Count <= Me.MaxRowsFilterBar Then
                        ' Grundsätzlich ist eine Filterung der Daten in allen Spalten möglich
                        For i As Integer = 0 To Me.TableDescriptor.Columns.Count - 1
                            Me.TableDescriptor.Columns(i).AllowFilter = True
                        Next
                    Else
                        Me.TopLevelGroupOptions.ShowFilterBar = False
                    End If

                    Select Case Me.FilterBarModus

                        Case eFilterBarModus.DynamicFilter, eFilterBarModus.DefaultFilter

                            ' The dynamic filter is wired even when the bar was just hidden
                            ' because of the row count.
                            Me._DynamicFilter.WireGrid(Me)

                            'Dynamic Filter enabled
                            Me._DynamicFilter.ApplyFilterOnlyOnCellLostFocus = False

                        Case Else
                            Me.TopLevelGroupOptions.ShowFilterBar = False

                    End Select

                Case Else

                    ' In every other mode the bar stays shown, and only visible columns may be
                    ' filtered.
                    For i As Integer = 0 To Me.TableDescriptor.Columns.Count - 1
                        If (Me.TableDescriptor.VisibleColumns.Contains(Me.TableDescriptor.Columns(i).Name) = True) Then
                            Me.TableDescriptor.Columns(i).AllowFilter = True
                        Else
                            Me.TableDescriptor.Columns(i).AllowFilter = False
                        End If
                    Next

            End Select

        Else

            Me.TopLevelGroupOptions.ShowFilterBar = False

        End If

    End Sub

#End Region 'Private Functions

End Class
