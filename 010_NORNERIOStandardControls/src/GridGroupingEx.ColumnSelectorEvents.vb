' Exports the grid to PDF, manages which columns are shown, handles the grid's context menus and
' mouse events, and loads dropped dBASE files as the data source. Column visibility is stored in
' the form setting "Columns" as a pipe-separated list of trimmed, upper-cased column names, with
' StandardColumns as the default when nothing is stored. RemoveColumnIntern and the column
' selector's Apply handler rewrite that list, and the schema methods copy it, with the position,
' width and caption settings, to and from named subkeys under RegistryName\ColumnSchema. Schema
' loading and the Apply handler raise RefreshGrid rather than rebuilding the grid themselves. Two
' menus cooperate: _ContextMenu_Opening decides whether the internal menu _ContextMenuInt opens
' instead, and _ContextMenuInt_Opening sets which of its items are shown.
Option Explicit On 

Imports System
Imports System.IO
Imports System.Linq
Imports System.Text
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading
Imports DevExpress.Utils

Imports Syncfusion.GridHelperClasses
Imports Syncfusion
Imports Syncfusion.Grouping
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.Strings
Imports System.Collections.Generic

Partial Public Class GridGroupingEx
	Inherits GridGroupingControl


#Region "Export PDF"

	''' <summary>
	''' Returns False with _LastErrorMessage set when the record limit is exceeded, no file name is
	''' given or an existing file cannot be deleted, and returns False without a message when the
	''' dialog is cancelled. A blank FileName opens a save dialog prefilled from the stored
	''' LastExportPDFFile setting; an explicit FileName skips the dialog and is not stored.
	''' </summary>
	Public Function ExportToPDF(FileName As String, Optional DefaultFileName As String = "") As Boolean
		ResetLastErrorMessage()

		' Counts FilteredRecords, so rows hidden by a filter do not count: 20000 rows pass, 20001
		' are refused.
		If Table.FilteredRecords.Count > 20000 Then
			_LastErrorMessage = "Sie können maximal 20.000 Einträge mit dieser Funktion exportieren."
			Return False
		End If

		If FileName.Trim = "" Then
			Dim fd As New SaveFileDialog
			With fd
				.Filter = "Adobe PDF-Dateien (*.pdf)|*.pdf"
				.FilterIndex = 1

				' FileName is reused here to hold the stored path; an empty setting leaves the
				' dialog's own defaults.
				FileName = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("LastExportPDFFile"), "")
				If FileName.Trim <> "" Then
					.InitialDirectory = IO.Path.GetDirectoryName(FileName)
					.FileName = IO.Path.GetFileName(FileName)
				End If

				' DefaultFileName replaces only the file name; the initial directory taken from
				' the stored path stays.
				If DefaultFileName.Trim <> "" Then
					.FileName = DefaultFileName
				End If

				.Title = "Daten exportieren"
				.CheckPathExists = True
				.RestoreDirectory = True
				.DefaultExt = "pdf"
				If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
					Return False
				Else
					FileName = .FileName
					If FileName = "" Then
						_LastErrorMessage = "Es wurde kein Dateiname angegeben."
						Return False
					End If
				End If
			End With

			Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("LastExportPDFFile"), FileName)
		End If

		' Deleting first makes the existence check after the export reflect this export and not an
		' older file. IO and access errors are swallowed here, and the second existence check
		' turns a failed delete into an error message.
		If System.IO.File.Exists(FileName) Then
			Try
				System.IO.File.Delete(FileName)
			Catch ex As IOException
			Catch ex As UnauthorizedAccessException
			End Try
			If System.IO.File.Exists(FileName) Then
				_LastErrorMessage = "Die bereits vorhandene Datei konnte nicht gelöscht werden."
				Return False
			End If
		End If

		' The Finally block below restores the cursor even when ExportToPdf throws; the exception
		' itself still reaches the caller.
		UseWaitCursor = True
		Cursor = Cursors.WaitCursor

		Dim cvt As New GridPDFConverter()
		With cvt
			.ShowHeader = True
			.ShowFooter = False

			.Margins.Left = 25
			.Margins.Right = 25
			.Margins.Top = 25
			.Margins.Bottom = 25
		End With

		Try
			cvt.ExportToPdf(FileName, TableControl)
		Finally
			UseWaitCursor = False
			Cursor = Cursors.Default
		End Try

		' Success is judged only by whether the file exists after the export.
		If System.IO.File.Exists(FileName) Then
			Return True
		Else
			Return False
		End If
	End Function


#End Region

#Region "Column Selector"

	''' <summary>
	''' Returns False only for an always-visible column. A name not in the stored list returns True
	''' without writing anything or touching the grid.
	''' </summary>
	Public Function RemoveColumnIntern(ColumnName As String) As Boolean
		Dim sColumns As String
		Dim sb As New StringBuilder
		Dim c() As String
		Dim DidIt As Boolean = False

		If IsAllwaysVisibleColumn(ColumnName) Then Return False

		For Each dsi In StandardColumns
			If sb.Length > 0 Then sb.Append("|")
			sb.Append(dsi.Trim.ToUpper)
		Next

		' Falls back to StandardColumns joined the same way, so the first removal starts from the
		' default set.
		sColumns = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("Columns"), sb.ToString)

		sb.Clear()
		' Example: stored "NAME||CITY" with ColumnName " city " gives "NAME"; empty entries are
		' dropped and names are compared trimmed and upper-cased.
		c = sColumns.Split(New Char() {"|"c})
		For Each cp In c
			If cp.Trim = "" Then
				' nichts
			ElseIf cp.Trim.ToUpper = ColumnName.Trim.ToUpper Then
				DidIt = True
			Else
				If sb.Length > 0 Then sb.Append("|")
				sb.Append(cp.Trim.ToUpper)
			End If
		Next

		If DidIt = False Then Return True

		Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("Columns"), sb.ToString)

		' The grid is reapplied only with a non-blank RegistryName, while the filter bar is
		' updated in either case.
		If RegistryName.Trim <> "" Then
			ApplyColumnPropertiesToGrid()
		End If

		UpdateFilterBar()

		Return True
	End Function

	''' <summary>
	''' Lists every column of AllColumns under the single type "Beobachtungen", checked when its
	''' name is in the stored Columns list; blank, always-visible and excluded columns are left out.
	''' The dialog object is kept between calls, so ClearTypes removes the previous entries before
	''' they are rebuilt.
	''' </summary>
	Public Sub ShowColumnSelectorIntern()
		If _ColSelection Is Nothing Then
			_ColSelection = New frmColumnSelection()
		End If

		With _ColSelection
			.AlternatingRowColor = AlternatingRowColor
			.SelectionBackColor = SelectionBackColor
		End With

		Me.Cursor = Cursors.WaitCursor
		' Refresh lets the wait cursor appear before the list is built.
		Refresh()

		_ColSelection.ClearTypes()

		Dim sb As New StringBuilder
		Dim sColumns As String
		Dim c() As String

		For Each ac In StandardColumns
			If sb.Length > 0 Then sb.Append("|")
			sb.Append(ac.Trim.ToUpper)
		Next

		sColumns = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("Columns"), sb.ToString)
		c = sColumns.Split(New Char() {"|"c})

		With _ColSelection
			.AddType("Beobachtungen", Nothing)
			For Each s In AllColumns
				If s.Trim = "" Then
					' nix
				Else
					If IsAllwaysVisibleColumn(s) Then Continue For
					If IsExcludeColumn(s) Then Continue For

					Dim DidIt As Boolean = False
					For Each z In c
						' Each column is looked up by a linear scan of the stored list, comparing
						' trimmed upper-case names.
						If z.Trim.ToUpper = s.Trim.ToUpper Then
							DidIt = True
							Exit For
						End If
					Next

					' The header text is shown to the user while the trimmed column name is passed
					' as the entry's key.
					.AddTypeColumn("Beobachtungen", GetColumnHeaderText(s, ""), s.Trim, DidIt)
				End If
			Next
		End With

		With _ColSelection
			.FillTypes()
			.SelectedType = "Beobachtungen"
		End With

		' The cursor is reset before the modal dialog opens, so the user does not choose columns
		' under a wait cursor.
		UseWaitCursor = False
		Cursor = Cursors.Default

		' While this modal dialog is open, its Apply button is handled by
		' _ColSelection_ApplyButtonClick.
		_ColSelection.ShowDialog()

		Me.Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' Rebuilds the Columns list as the always-visible columns followed by the checked items, each
	''' trimmed and upper-cased. Checked always-visible columns are skipped so they do not appear
	''' twice; the grid itself is left to whoever handles RefreshGrid.
	''' </summary>
	Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
		Dim sb As New StringBuilder
		Dim items As List(Of String)

		items = _ColSelection.CheckedItems

		For Each s In AllwaysVisibleColumns
			If sb.Length > 0 Then sb.Append("|")
			sb.Append(s.Trim.ToUpper)
		Next

		For Each di In items
			If IsAllwaysVisibleColumn(di) Then Continue For

			If sb.Length > 0 Then sb.Append("|")
			sb.Append(di.Trim.ToUpper)
		Next

		Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("Columns"), sb.ToString)

		RaiseEvent RefreshGrid()
	End Sub

	''' <summary>
	''' Comparison ignores case and surrounding spaces; IsExcludeColumn below works the same way on
	''' ExcludeColumns.
	''' </summary>
	Private Function IsAllwaysVisibleColumn(ColumnName As String) As Boolean
		For Each chk In AllwaysVisibleColumns
			If chk.Trim.ToUpper = ColumnName.Trim.ToUpper Then Return True
		Next

		Return False
	End Function

	Private Function IsExcludeColumn(ColumnName As String) As Boolean
		For Each chk In ExcludeColumns
			If chk.Trim.ToUpper = ColumnName.Trim.ToUpper Then Return True
		Next

		Return False
	End Function

#End Region

#Region "Designer"

	Private Sub InitializeComponent()
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'GridGroupingEx
		'
		Me.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
		Me.TableDescriptor.AllowNew = False
		Me.TableDescriptor.TableOptions.CaptionRowHeight = 22
		Me.TableDescriptor.TableOptions.ColumnHeaderRowHeight = 28
		Me.TableDescriptor.TableOptions.RecordRowHeight = 28
		Me.TableOptions.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
		Me.TableOptions.SelectionTextColor = System.Drawing.SystemColors.HighlightText
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

#End Region

#Region "ColumnSchema"

	''' <summary>
	''' Copies the current settings into RegistryName\ColumnSchema\&lt;SchemaName&gt;; with
	''' RegistryType "A", schema "Standard" is stored as "Standard_A". Only categories whose IsSet
	''' flag is true are copied, so others keep whatever the schema already held. A blank AppTitle,
	''' RegistryName or SchemaName returns False and writes nothing.
	''' </summary>
	Public Function SaveColumnSchemaIntern(SchemaName As String) As Boolean
		Dim value As String

		If AppTitle.Trim = "" Then Return False
		If RegistryName.Trim = "" Then Return False
		If SchemaName.Trim = "" Then Return False

		If RegistryType.Trim <> "" Then SchemaName = SchemaName & "_" & RegistryType

		If IsSetVisibleColumns Then
			' A missing current setting is read as an empty string and written to the schema as
			' such.
			value = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("Columns"), "")
			Registry.Save34uFormSetting(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName, "Columns", value)
		End If
		If IsSetColumnsPosition Then
			value = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsPosition"), "")
			Registry.Save34uFormSetting(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName, "ColumnsPosition", value)
		End If
		If IsSetColumnsWidth Then
			value = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsWidth"), "")
			Registry.Save34uFormSetting(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName, "ColumnsWidth", value)
		End If
		If IsSetColumnsCaptions Then
			value = Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsCaptions"), "")
			Registry.Save34uFormSetting(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName, "ColumnsCaptions", value)
		End If

		Return True
	End Function

	''' <summary>
	''' A schema counts only if it holds a Columns value; otherwise False is returned and nothing
	''' changes. All four values are then copied back, and a value missing from the schema is
	''' written to the current settings as an empty string.
	''' </summary>
	Public Function LoadColumnSchemaIntern(SchemaName As String) As Boolean
		Dim retValue As String
		Dim sl As List(Of String)

		If AppTitle.Trim = "" Then Return False
		If RegistryName.Trim = "" Then Return False
		If SchemaName.Trim = "" Then Return False

		If RegistryType.Trim <> "" Then SchemaName = SchemaName & "_" & RegistryType

		sl = Registry.Get34uFormSettingKeys(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName)
		If sl.Contains("Columns") = False Then
			Return False
		End If

		retValue = Registry.Get34uFormSetting(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName, "Columns", "")
		Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("Columns"), retValue)

		retValue = Registry.Get34uFormSetting(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName, "ColumnsPosition", "")
		Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsPosition"), retValue)

		retValue = Registry.Get34uFormSetting(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName, "ColumnsWidth", "")
		Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsWidth"), retValue)

		retValue = Registry.Get34uFormSetting(AppTitle, RegistryName & "\ColumnSchema\" & SchemaName, "ColumnsCaptions", "")
		Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsCaptions"), retValue)

		' Subscribers to RefreshGrid are expected to apply the copied settings to the grid.
		RaiseEvent RefreshGrid()

		Return True
	End Function

	''' <summary>
	''' Removes the whole schema subkey, using the same name suffix rule as saving; True is returned
	''' without checking the outcome of DeleteSubKey.
	''' </summary>
	Public Function DeleteColumnSchemaIntern(SchemaName As String) As Boolean
		If AppTitle.Trim = "" Then Return False
		If RegistryName.Trim = "" Then Return False
		If SchemaName.Trim = "" Then Return False

		If RegistryType.Trim <> "" Then SchemaName = SchemaName & "_" & RegistryType

		Registry.DeleteSubKey(NORNERIO.Standard.BaseClasses.clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\FormSettings\" & RegistryName & "\ColumnSchema", SchemaName)

		Return True
	End Function

	''' <summary>
	''' Lists schema names that hold a Columns value. Returns an empty list when AppTitle or
	''' RegistryName is blank. With a RegistryType set, only subkeys ending in "_" and that type
	''' are considered, and they are listed without that suffix.
	''' </summary>
	Public Function GetColumnSchemas() As List(Of String)
		Dim lst As New List(Of String)
		Dim sl, sl2 As List(Of String)

		If AppTitle.Trim = "" Then Return lst
		If RegistryName.Trim = "" Then Return lst

		sl = Registry.Get34uFormSettingSubKeys(AppTitle, RegistryName & "\ColumnSchema")
		For Each s In sl
			' sKey keeps the full subkey name for the lookup below, because s is shortened when a
			' RegistryType is set.
			Dim sKey As String = s
			If RegistryType.Trim <> "" Then
				If s.EndsWith("_" & RegistryType) = False Then Continue For
				' Example: "Standard_A" with RegistryType "A" has length 10, cut to 10 - 1 - 1 = 8
				' characters, giving "Standard".
				s = s.Substring(0, s.Length - RegistryType.Length - 1)
			End If

			sl2 = Registry.Get34uFormSettingKeys(AppTitle, RegistryName & "\ColumnSchema\" & sKey)
			If sl2.Contains("Columns") = False Then Continue For

			lst.Add(s)
		Next

		Return lst
	End Function

#End Region

#Region "Contextmenu"

	''' <summary>
	''' A row index of -99 cancels the standard menu. On a column header with any internal header
	''' feature enabled, the standard menu is cancelled and _ContextMenuInt is shown at the mouse
	''' position instead.
	''' </summary>
	Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening
		If _LastContextMenuRowIndex = -99 Then
			e.Cancel = True
		End If

		If IsShowFilterBar = True Then
			If IsColumnFilterRow(_LastContextMenuRowIndex) Then
				e.Cancel = True
			End If
		End If

		If IsColumnHeaderRow(_LastContextMenuRowIndex) Then
			If InternContextmenuOnHeaders_Enabled Or IsUseInternColumnRemove Or IsUseInternColumnSelection Then
				e.Cancel = True
				_ContextMenuInt.Show(MousePosition)
			End If
		End If
	End Sub

	''' <summary>
	''' Three cases follow from the stored indexes: a data cell (row 0 or more), a column header
	''' (negative row, column 0 or more) and no column (both negative). blnNoColIndex can only be
	''' true when the row is negative as well.
	''' </summary>
	Private Sub _ContextMenuInt_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenuInt.Opening
		Dim blnNoRowIndex As Boolean = False
		Dim blnNoColIndex As Boolean = False
		Dim sColumnName As String
		Dim blnColumnVisible As Boolean = True

		If Me.LastContextMenuRowIndex < 0 Then blnNoRowIndex = True
		If blnNoRowIndex = True And LastContextMenuColIndex < 0 Then blnNoColIndex = True

		If blnNoColIndex = True Then
			' Without a column the menu opens only if one of the column selector options is
			' enabled.
			If InternContextmenuOnHeaders_ShowColumnSelector = False And IsUseInternColumnSelection = False Then
				e.Cancel = True
			End If
		End If

		If blnNoRowIndex = True And blnNoColIndex = False Then
			' A column index outside VisibleColumns gets generic labels and clears
			' blnColumnVisible, which hides the remove and rename items below.
			If LastContextMenuColIndex > -1 And LastContextMenuColIndex < TableDescriptor.VisibleColumns.Count Then
				sColumnName = TableDescriptor.VisibleColumns(LastContextMenuColIndex).Name
				_ContextMenuInt.Items(cCMenu_List_RemoveColumn.ToString).Text = "Spalte [" & GetColumnHeaderText(sColumnName, "") & "] ausblenden"
				_ContextMenuInt.Items(cCMenu_List_RenameColumn.ToString).Text = "Spalte [" & GetColumnHeaderText(sColumnName, "") & "] umbenennen"
			Else
				_ContextMenuInt.Items(cCMenu_List_RemoveColumn.ToString).Text = "Spalte ausblenden"
				_ContextMenuInt.Items(cCMenu_List_RenameColumn.ToString).Text = "Spalte ausblenden"
				blnColumnVisible = False
			End If
		End If

		' Sort items appear only on a column header.
		_ContextMenuInt.Items(cCMenu_List_Sort_ASC.ToString).Visible = blnNoRowIndex And blnNoColIndex = False
		_ContextMenuInt.Items(cCMenu_List_Sort_DESC.ToString).Visible = blnNoRowIndex And blnNoColIndex = False
		_ContextMenuInt.Items(cCMenu_List_Sort_Seperator.ToString).Visible = blnNoRowIndex And blnNoColIndex = False And (InternContextmenuOnHeaders_ShowRemoveColumn Or IsUseInternColumnRemove)
		_ContextMenuInt.Items(cCMenu_List_RemoveColumn.ToString).Visible = blnColumnVisible And blnNoRowIndex And blnNoColIndex = False And (InternContextmenuOnHeaders_ShowRemoveColumn Or IsUseInternColumnRemove)
		_ContextMenuInt.Items(cCMenu_List_RenameColumn.ToString).Visible = blnColumnVisible And blnNoRowIndex And blnNoColIndex = False And InternContextmenuOnHeaders_ShowRenameColumn
		_ContextMenuInt.Items(cCMenu_List_RemoveColumn_Seperator.ToString).Visible = blnColumnVisible And blnNoRowIndex And blnNoColIndex = False And (InternContextmenuOnHeaders_ShowRemoveColumn Or IsUseInternColumnRemove Or InternContextmenuOnHeaders_ShowRenameColumn)
		' The column selector and column width items appear on a header or in the no-column case.
		_ContextMenuInt.Items(cCMenu_List_ShowColumnSelector.ToString).Visible = (blnNoRowIndex Or blnNoColIndex) And (InternContextmenuOnHeaders_ShowColumnSelector Or IsUseInternColumnSelection)
		_ContextMenuInt.Items(cCMenu_List_SetColumnWidths.ToString).Visible = (blnNoRowIndex Or blnNoColIndex) And (InternContextmenuOnHeaders_ShowColumnSelector Or IsUseInternColumnSelection)

		' The menu object is reused, so the filter bar and query items are hidden first and then
		' shown only for the current case.
		_ContextMenuInt.Items(cCMenu_List_FilterBarEnabled.ToString).Visible = False
		_ContextMenuInt.Items(cCMenu_List_FilterBarEnabled_Seperator.ToString).Visible = False
		If (blnNoRowIndex Or blnNoColIndex) And InternContextmenuOnHeaders_ShowEnableFilterBar Then
			_ContextMenuInt.Items(cCMenu_List_FilterBarEnabled.ToString).Visible = True
			CType(_ContextMenuInt.Items(cCMenu_List_FilterBarEnabled.ToString), ToolStripMenuItem).Checked = IsShowFilterBar
			_ContextMenuInt.Items(cCMenu_List_FilterBarEnabled_Seperator.ToString).Visible = True
		End If

		_ContextMenuInt.Items(cCMenu_List_Items_AddToQuery.ToString).Visible = False
		_ContextMenuInt.Items(cCMenu_List_Items_ClearQuery.ToString).Visible = False
		_ContextMenuInt.Items(cCMenu_List_Items_ClearAllQuery.ToString).Visible = False
		_ContextMenuInt.Items(cCMenu_List_Items_Copy.ToString).Visible = False
		_ContextMenuInt.Items(cCMenu_List_Items_Query_Seperator.ToString).Visible = False
		If blnNoRowIndex = False And blnNoColIndex = False Then
			_ContextMenuInt.Items(cCMenu_List_Items_Copy.ToString).Visible = True
			' Copy is offered on a data cell and enabled only with exactly one selected record.
			_ContextMenuInt.Items(cCMenu_List_Items_Copy.ToString).Enabled = Table.SelectedRecords.Count = 1
		End If

		' With the filter bar shown, "clear all" appears in every case, and on a data cell
		' AddToQuery is added, enabled only for exactly one selected record; ClearQuery stays
		' hidden in every branch.
		If IsShowFilterBar Then
			If blnNoColIndex Then
				_ContextMenuInt.Items(cCMenu_List_Items_ClearAllQuery.ToString).Visible = True
				_ContextMenuInt.Items(cCMenu_List_Items_Query_Seperator.ToString).Visible = True
			ElseIf blnNoRowIndex Then
				_ContextMenuInt.Items(cCMenu_List_Items_ClearAllQuery.ToString).Visible = True
				_ContextMenuInt.Items(cCMenu_List_Items_ClearQuery.ToString).Visible = False
				_ContextMenuInt.Items(cCMenu_List_Items_Query_Seperator.ToString).Visible = True
			Else
				_ContextMenuInt.Items(cCMenu_List_Items_ClearAllQuery.ToString).Visible = True
				_ContextMenuInt.Items(cCMenu_List_Items_AddToQuery.ToString).Visible = True
				_ContextMenuInt.Items(cCMenu_List_Items_ClearQuery.ToString).Visible = False
				_ContextMenuInt.Items(cCMenu_List_Items_AddToQuery.ToString).Enabled = Table.SelectedRecords.Count = 1
				_ContextMenuInt.Items(cCMenu_List_Items_Query_Seperator.ToString).Visible = True
			End If
		End If

		If InternContextmenuOnHeaders_ShowColumnSchema And (blnNoRowIndex Or blnNoColIndex) Then
			_ContextMenuInt.Items(cCMenu_List_ColumnSchema.ToString).Visible = True
		Else
			_ContextMenuInt.Items(cCMenu_List_ColumnSchema.ToString).Visible = False
		End If
	End Sub

#End Region

#Region "Events"

	''' <summary>
	''' Indexes go through TableModelIndex2TableIndex before use. A non-negative row raises
	''' CellClick with the cell value, and a negative row raises HeaderCellClick with only the
	''' column.
	''' </summary>
	Private Sub GridGroupingEx_TableControlCellClick(sender As Object, e As GridTableControlCellClickEventArgs) Handles Me.TableControlCellClick
		Dim r As Integer = e.Inner.RowIndex
		Dim c As Integer = e.Inner.ColIndex

		TableModelIndex2TableIndex(r, c)

		If r >= 0 Then
			RaiseEvent CellClick(e.Inner.MouseEventArgs.Button, r, c, CellValue(r, c))
		ElseIf r < 0 Then
			RaiseEvent HeaderCellClick(e.Inner.MouseEventArgs.Button, c)
		End If
	End Sub

	Private Sub GridGroupingEx_TableControlCellDoubleClick(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellClickEventArgs) Handles Me.TableControlCellDoubleClick
		Dim r As Integer = e.Inner.RowIndex
		Dim c As Integer = e.Inner.ColIndex

		TableModelIndex2TableIndex(r, c)

		' Only row -1 is skipped here, so a double-click on it raises no event.
		If r = -1 Then
			Return
		End If

		RaiseEvent CellDoubleClick(e.Inner.MouseEventArgs.Button, r, c, CellValue(r, c))
	End Sub

	''' <summary>
	''' The double-click comes from the control embedded in the current cell, which gives no mouse
	''' arguments, so the left button is reported.
	''' </summary>
	Private Sub GridGroupingEx_TableControlCurrentCellControlDoubleClick(sender As Object, e As GridTableControlControlEventArgs) Handles Me.TableControlCurrentCellControlDoubleClick
		Dim r As Integer = e.TableControl.CurrentCell.RowIndex
		Dim c As Integer = e.TableControl.CurrentCell.ColIndex

		TableModelIndex2TableIndex(r, c)

		If r = -1 Then Return
		RaiseEvent CellDoubleClick(Windows.Forms.MouseButtons.Left, r, c, CellValue(r, c))
	End Sub

	''' <summary>
	''' Changes made while _SelectionInProgress is set are ignored. The timer is created once with
	''' 100 ms; each later change stops and restarts it, so a burst of changes keeps restarting the
	''' countdown from the full interval.
	''' </summary>
	Private Sub GridGroupingEx_SelectedRecordsChanged(sender As Object, e As SelectedRecordsChangedEventArgs) Handles Me.SelectedRecordsChanged
		If _SelectionInProgress Then
			Return
		End If

		If _TimerSelction Is Nothing Then
			_TimerSelction = New System.Windows.Forms.Timer
			With _TimerSelction
				.Enabled = True
				.Interval = 100
				.Start()
			End With
		Else
			With _TimerSelction
				.Enabled = False
				.Interval = 200
				.Interval = 100
				.Enabled = True
				.Start()
			End With
		End If
	End Sub

	Private Sub GridGroupingEx_TableControlResizingRows(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlResizingRowsEventArgs) Handles Me.TableControlResizingRows
		' Row resizing is cancelled through the inner CancelEventArgs.
		If AllowUserResizeRows = False Then
			CType(e.Inner, CancelEventArgs).Cancel = True
		End If
	End Sub

	''' <summary>
	''' The data source is disposed when it implements IDisposable and is then detached from the
	''' grid.
	''' </summary>
	Private Sub GridGroupingEx_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
		Dim obj As Object

		obj = Me.DataSource

		If TypeOf obj Is IDisposable Then
			DirectCast(obj, IDisposable).Dispose()
		End If
		Me.DataSource = Nothing

		GC.Collect()
	End Sub

	''' <summary>
	''' The copy effect is set only for exactly one dropped file whose trimmed extension is ".dbf"
	''' in any letter case; any other payload leaves the effect untouched.
	''' </summary>
	Private Sub GridGroupingEx_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
		If AllowDropDBFFiles = False Then Return

		Dim files() As Object
		Dim FileType As String

		files = e.Data.GetData(DataFormats.FileDrop)
		If files Is Nothing Then Exit Sub

		If files.Length <> 1 Then Exit Sub
		FileType = IO.Path.GetExtension(files(0).ToString.Trim).Trim.ToLower
		If FileType <> ".dbf" Then Exit Sub

		e.Effect = DragDropEffects.Copy
	End Sub

	''' <summary>
	''' Repeats the DragEnter checks on the dropped data and ignores the result of LoadDBFFile.
	''' </summary>
	Private Sub GridGroupingEx_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
		If AllowDropDBFFiles = False Then Return

		Dim files() As Object
		Dim FileType As String

		files = e.Data.GetData(DataFormats.FileDrop)
		If files Is Nothing Then Exit Sub

		If files.Length <> 1 Then Exit Sub
		FileType = IO.Path.GetExtension(files(0).ToString.Trim).Trim.ToLower
		If FileType <> ".dbf" Then Exit Sub

		LoadDBFFile(files(0).ToString.Trim)
	End Sub

	''' <summary>
	''' Reads the file with dBASE.NET into a DataTable named after the file without its extension
	''' and hands it to SetDataSource. Returns False when the file does not exist or SetDataSource
	''' fails; DFBFileLoaded is raised only on success, and read errors propagate to the caller.
	''' </summary>
	Public Function LoadDBFFile(FileName As String, Optional oEncoding As System.Text.Encoding = Nothing) As Boolean
		If File.Exists(FileName) = False Then Return False

		' Code page 1252 is used when no encoding is given.
		If oEncoding Is Nothing Then oEncoding = System.Text.Encoding.GetEncoding(1252)

		Dim dbf As New dBASE.NET.Dbf(oEncoding)
		dbf.Read(FileName)

		Dim dt As New DataTable(IO.Path.GetFileNameWithoutExtension(FileName))

		For Each t In dbf.Fields
			Dim dc As DataColumn

			Select Case t.Type
				Case dBASE.NET.DbfFieldType.Currency
					dc = New DataColumn(t.Name, GetType(Decimal))

				Case dBASE.NET.DbfFieldType.Date, dBASE.NET.DbfFieldType.DateTime
					dc = New DataColumn(t.Name, GetType(DateTime))

				Case dBASE.NET.DbfFieldType.Double, dBASE.NET.DbfFieldType.Float
					dc = New DataColumn(t.Name, GetType(Double))

				Case dBASE.NET.DbfFieldType.Integer
					dc = New DataColumn(t.Name, GetType(Integer))

				Case dBASE.NET.DbfFieldType.Numeric
					' A numeric field with 2 decimals becomes Double and one with 0 decimals
					' becomes Integer.
					If t.Precision > 0 Then
						dc = New DataColumn(t.Name, GetType(Double))
					Else
						dc = New DataColumn(t.Name, GetType(Integer))
					End If

				Case dBASE.NET.DbfFieldType.Logical
					dc = New DataColumn(t.Name, GetType(Boolean))

				' Every field type not listed above is loaded as String.
				Case Else
					dc = New DataColumn(t.Name, GetType(String))
			End Select

			dt.Columns.Add(dc)
		Next

		For Each r In dbf.Records
			Dim dr As DataRow

			dr = dt.NewRow

			' Values are copied by field position, so column i of the table matches field i of the
			' file; a missing value is stored as DBNull.
			For i = 0 To dbf.Fields.Count - 1
				Dim value As Object

				value = r.Data(i)
				If value Is Nothing Then
					dr(i) = DBNull.Value
				Else
					dr(i) = value
				End If
			Next

			dt.Rows.Add(dr)
		Next

		If SetDataSource(dt, True, False) Then
			RaiseEvent DFBFileLoaded(FileName)
			Return True
		Else
			Return False
		End If
	End Function

#End Region

End Class
