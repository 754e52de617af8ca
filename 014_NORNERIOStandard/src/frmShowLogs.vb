' Shows entries from a database log table in a filterable grid, with a list on the left for
' choosing an event category. The constructor stores the connection, table name and application
' title, restores the window and splitter layout, and fills the category list. The grid is first
' loaded in the Shown event. After that, each category selection sets mShowLogType and calls
' FillDataGridLogs again. Selecting a grid row writes that entry's text, object and function into
' the details box. Window and splitter layout is saved on ResizeEnd and FormClosing, and column
' order and widths are saved only while the grid's Tag is set.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.DataTable
Imports System.Data.DataColumn
Imports System.Data.DataRowView
Imports System.Data.DataRow
Imports System.Data.SqlClient

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Ressourcen16
Imports NORNERIO.Standard.Components

Public Class frmShowLogs
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Typed as Object and passed unchanged to clsAccess, which decides the SQL dialect and runs
	''' the query.
	''' </summary>
	Private mConnection As Object
	Private mLogTableName As String
	Private mAppTitle As String
	''' <summary>
	''' -1 stands for all categories; the Shown handler and the list selection set it, and
	''' FillDataGridLogs reads it both for the query filter and for the header.
	''' </summary>
	Private mShowLogType As eLogType

	''' <summary>
	''' The setter trims the value but triggers nothing else; the saved layout and grid settings
	''' pick up the new title only on their next read or write.
	''' </summary>
	Property AppTitle() As String
		Get
			Return mAppTitle
		End Get
		Set(ByVal value As String)
			mAppTitle = value.Trim
		End Set
	End Property

	Property LogTableName() As String
		Get
			Return mLogTableName
		End Get
		Set(ByVal value As String)
			mLogTableName = value.Trim
		End Set
	End Property

	Property Connection() As Object
		Get
			Return mConnection
		End Get
		Set(ByVal value As Object)
			mConnection = value
		End Set
	End Property

	''' <summary>
	''' The optional help file and topic default to empty, and in that case no help is attached.
	''' </summary>
	Public Sub New(ByVal Connection As Object, ByVal LogTableName As String, ByVal AppTitle As String, Optional ByVal AppHelpPath As String = "", Optional ByVal HelpTopicId As String = "")

		' Dieser Aufruf ist für den Designer erforderlich.
		Me.InitializeComponent()

		' The help provider is wired only when the file actually exists, so a missing help file
		' leaves the form without F1 help instead of failing.
		If IO.File.Exists(AppHelpPath) Then
			With HelpProvider
				.HelpNamespace = AppHelpPath
				.SetHelpNavigator(Me, HelpNavigator.TopicId)
				.SetHelpKeyword(Me, HelpTopicId)
			End With
		End If

		mConnection = Connection
		mLogTableName = LogTableName.Trim
		mAppTitle = AppTitle.Trim

		Dim Controls As New clsControls
		' Falls back to a 1000 by 600 window, centred and in normal state, when nothing is stored
		' for this title.
		Controls.RestoreFormStatus(Me, mAppTitle, 1000, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

		Dim Registry As New clsRegistry
		Me.Splitter.SplitterDistance = Registry.Get34uFormSetting(mAppTitle, Me.Name, "Splitter", "200")
		' Splitter must be positioned first, because this default is derived from the resulting
		' height of Splitter's second panel.
		Me.Splitter2.SplitterDistance = Registry.Get34uFormSetting(mAppTitle, Me.Name, "Splitter2", Me.Splitter.Panel2.Height - 100)

		Dim Ressources As New clsRessources
		Me.Icon = Ressources.GetIcon(eIcons.Clipboard)

		' Only the category list is filled here; the grid waits for the Shown event.
		FillLogItems()

	End Sub

	''' <summary>
	''' The five items are added in a fixed order. Each Tag holds the numeric category that the
	''' selection handler copies into mShowLogType.
	''' </summary>
	Private Sub FillLogItems(Optional ByVal lSelIndex As Integer = 0)
		Dim Ressources As New clsRessources
		Dim NewListItem As ListViewItem

		Me.lst_LogTypes.Items.Clear()

		NewListItem = New ListViewItem
		With NewListItem
			' -1 matches no named category, so FillDataGridLogs and GetImageKey fall through to
			' their catch-all branches.
			.Tag = -1
			.Text = "Alle Ereignisse"
			.ImageKey = Me.GetImageKey(CType(-1, eLogType))
		End With
		Me.lst_LogTypes.Items.Add(NewListItem)

		NewListItem = New ListViewItem
		With NewListItem
			.Tag = eLogType.LoginUser
			.Text = "Benutzeranmeldung"
			.ImageKey = Me.GetImageKey(eLogType.LoginUser)
		End With
		Me.lst_LogTypes.Items.Add(NewListItem)

		NewListItem = New ListViewItem
		With NewListItem
			.Tag = eLogType.Information
			.Text = "Informationen"
			.ImageKey = Me.GetImageKey(eLogType.Information)
		End With
		Me.lst_LogTypes.Items.Add(NewListItem)

		NewListItem = New ListViewItem
		With NewListItem
			.Tag = eLogType.Alert
			.Text = "Warnmeldungen"
			.ImageKey = Me.GetImageKey(eLogType.Alert)
		End With
		Me.lst_LogTypes.Items.Add(NewListItem)

		NewListItem = New ListViewItem
		With NewListItem
			.Tag = eLogType.ErrorMsg
			.Text = "Fehlermeldungen"
			.ImageKey = Me.GetImageKey(eLogType.ErrorMsg)
		End With
		Me.lst_LogTypes.Items.Add(NewListItem)

	End Sub

	Private Sub lst_LogTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_LogTypes.SelectedIndexChanged
		Dim NewListItem As ListViewItem

		If Me.lst_LogTypes.SelectedItems.Count = 0 Then Exit Sub

		NewListItem = Me.lst_LogTypes.SelectedItems(0)

		Me.Cursor = Cursors.WaitCursor
		' A non-numeric Tag is skipped, so the grid and mShowLogType stay unchanged.
		If NewListItem IsNot Nothing AndAlso IsNumeric(NewListItem.Tag) Then
			Me.mShowLogType = CType(NewListItem.Tag, Integer)
			Me.FillDataGridLogs()
		End If
		Me.Cursor = Cursors.Default

	End Sub

	''' <summary>
	''' Rebuilds the grid completely on each call: it queries at most 10000 of the newest rows for
	''' the current category, copies them into a new local DataTable, rebinds the grid and updates
	''' both header lines.
	''' </summary>
	Private Sub FillDataGridLogs()
		Dim Access As New clsAccess
		Dim LogTable As New DataTable
		Dim DataSet As DataSet
		Dim NewColumn As DataColumn
		Dim NewRow As DataRow
		Dim row As Integer
		Dim Ressources As New clsRessources
		Dim DataGrid As clsDataGridView
		Dim FileFunctions As New clsFileFunctions
		Dim FilterString As String
		Dim SQLCommand As String
		Dim DBMS As eDBMS

		Me.Cursor = Cursors.WaitCursor

		' The filter extender is detached during the rebuild and attached again once the new table
		' is bound.
		Me.DataGridFilterExtender.DataGridView = Nothing

		NewColumn = New DataColumn("Img")
		NewColumn.DataType = System.Type.GetType("System.Byte[]")
		LogTable.Columns.Add(NewColumn)

		NewColumn = New DataColumn("Datum")
		NewColumn.DataType = System.Type.GetType("System.DateTime")
		LogTable.Columns.Add(NewColumn)

		NewColumn = New DataColumn("Uhrzeit")
		NewColumn.DataType = System.Type.GetType("System.String")
		LogTable.Columns.Add(NewColumn)

		NewColumn = New DataColumn("User")
		NewColumn.DataType = System.Type.GetType("System.String")
		LogTable.Columns.Add(NewColumn)

		NewColumn = New DataColumn("LogText")
		NewColumn.DataType = System.Type.GetType("System.String")
		LogTable.Columns.Add(NewColumn)

		NewColumn = New DataColumn("IDLog")
		NewColumn.DataType = System.Type.GetType("System.Double")
		LogTable.Columns.Add(NewColumn)

		NewColumn = New DataColumn("Obj")
		NewColumn.DataType = System.Type.GetType("System.String")
		LogTable.Columns.Add(NewColumn)

		NewColumn = New DataColumn("Func")
		NewColumn.DataType = System.Type.GetType("System.String")
		LogTable.Columns.Add(NewColumn)

		' The list shows four categories but six types are stored: Information also includes
		' UpdateInfo, LoginUser also includes LoginError, and the catch-all (-1) lists all six.
		' Concatenating an enum value with a string yields its number, which produces a
		' comma-separated list for the IN clause.
		Select Case Me.mShowLogType
			Case eLogType.Information
				FilterString = eLogType.Information & "," & eLogType.UpdateInfo
			Case eLogType.LoginUser
				FilterString = eLogType.LoginUser & "," & eLogType.LoginError
			Case eLogType.Alert
				FilterString = eLogType.Alert
			Case eLogType.ErrorMsg
				FilterString = eLogType.ErrorMsg
			Case Else
				FilterString = eLogType.Information & "," & eLogType.UpdateInfo & "," & eLogType.LoginError & "," & eLogType.LoginUser & "," & eLogType.Alert & "," & eLogType.ErrorMsg
		End Select

		' Only the row-limit syntax differs: PostgreSQL uses a trailing LIMIT, SQL Server Compact
		' uses TOP with parentheses, and every other engine uses plain TOP.
		DBMS = Access.DBMS(Me.mConnection)
		If DBMS = eDBMS.ePostGreSQL Then
			SQLCommand = "SELECT ID_Type,Date,LogText,Username,ID_Log,Obj,Func FROM " & mLogTableName & " WHERE ID_Type IN (" & FilterString & ") ORDER BY Date DESC LIMIT 10000"
		ElseIf DBMS = eDBMS.eSQLServerCompact Then
			SQLCommand = "SELECT TOP(10000) ID_Type,Date,LogText,Username,ID_Log,Obj,Func FROM " & mLogTableName & " WHERE ID_Type IN (" & FilterString & ") ORDER BY Date DESC"
		Else
			SQLCommand = "SELECT TOP 10000 ID_Type,Date,LogText,Username,ID_Log,Obj,Func FROM " & mLogTableName & " WHERE ID_Type IN (" & FilterString & ") ORDER BY Date DESC"
		End If

		DataSet = Access.GetDataSet(Me.mConnection, SQLCommand, 0, False, Nothing)
		For row = 0 To DataSet.Tables(0).Rows.Count - 1
			' An empty row is added first and then filled column by column by name.
			NewRow = LogTable.Rows.Add(New Object() {})

			' LoginError shares the error icon and UpdateInfo shares the information icon, so the
			' grid shows six stored types with four distinct images plus the clipboard fallback.
			Select Case CInt(DataSet.Tables(0).Rows(row).Item("ID_Type"))
				Case eLogType.Alert
					NewRow.Item("Img") = Ressources.GetArray(eIcons.Hazard, Drawing.Imaging.ImageFormat.Png)
				Case eLogType.ErrorMsg
					NewRow.Item("Img") = Ressources.GetArray(eIcons.[Error], Drawing.Imaging.ImageFormat.Png)
				Case eLogType.LoginUser
					NewRow.Item("Img") = Ressources.GetArray(eIcons.LicenseKey, Drawing.Imaging.ImageFormat.Png)
				Case eLogType.LoginError
					NewRow.Item("Img") = Ressources.GetArray(eIcons.[Error], Drawing.Imaging.ImageFormat.Png)
				Case eLogType.Information
					NewRow.Item("Img") = Ressources.GetArray(eIcons.InformationHS16, Drawing.Imaging.ImageFormat.Png)
				Case eLogType.UpdateInfo
					NewRow.Item("Img") = Ressources.GetArray(eIcons.InformationHS16, Drawing.Imaging.ImageFormat.Png)
				Case Else
					NewRow.Item("Img") = Ressources.GetArray(eIcons.Clipboard, Drawing.Imaging.ImageFormat.Png)
			End Select

			' The short date string is converted back into the DateTime column, so the time part
			' is dropped here and kept only as text in Uhrzeit.
			NewRow.Item("Datum") = CDate(DataSet.Tables(0).Rows(row).Item("Date")).ToShortDateString
			NewRow.Item("Uhrzeit") = CDate(DataSet.Tables(0).Rows(row).Item("Date")).ToShortTimeString
			NewRow.Item("User") = DataSet.Tables(0).Rows(row).Item("Username").ToString.Trim
			NewRow.Item("LogText") = DataSet.Tables(0).Rows(row).Item("LogText").ToString.Trim
			NewRow.Item("IDLog") = DataSet.Tables(0).Rows(row).Item("ID_Log")
			NewRow.Item("Obj") = DataSet.Tables(0).Rows(row).Item("Obj").ToString.Trim
			NewRow.Item("Func") = DataSet.Tables(0).Rows(row).Item("Func").ToString.Trim
		Next

		DataGrid = New clsDataGridView
		With Me.DataGridViewLogs
			' Clearing Tag disables the column-position and width save handlers while the grid is
			' rebound and restored, so the events raised by this rebuild do not overwrite the
			' user's stored layout.
			.Tag = Nothing

			.DataSource = LogTable
			.ScrollBars = ScrollBars.Both
			.AllowUserToAddRows = False
			.AllowUserToDeleteRows = False
			.AllowUserToResizeRows = False
			.AllowUserToResizeColumns = True
			.AllowUserToOrderColumns = True
			.RowHeadersVisible = False
			.MultiSelect = True
			.ReadOnly = True
			.AutoSize = True
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
			.SelectionMode = DataGridViewSelectionMode.FullRowSelect
			' Saved order and weights can only be restored after DataSource is set, because the
			' columns exist only from that point.
			DataGrid.RestoreUserGridColumnPosition(Me.DataGridViewLogs, Me.Name, Me.mAppTitle, "")
			DataGrid.RestoreUserGridColumnWeights(Me.DataGridViewLogs, Me.Name, Me.mAppTitle, "")

			' These settings are applied after the restore and therefore override any stored width
			' for the image column.
			.Columns("Img").HeaderText = ""
			.Columns("Img").FillWeight = 1
			.Columns("Img").MinimumWidth = 30
			.Columns("User").HeaderText = "Benutzer"
			.Columns("LogText").HeaderText = "Ereignis"
			.Columns("IDLog").Visible = False
			.Columns("Obj").Visible = False
			.Columns("Func").Visible = False

			' From here on, user moves and resizes of columns are saved again.
			.Tag = "DataGridViewLogs"
		End With

		Me.DataGridFilterExtender.DataGridView = Me.DataGridViewLogs

		Select Case Me.mShowLogType
			Case eLogType.LoginUser
				Me.HeaderGroupLogs.ValuesPrimary.Heading = "Benutzeranmeldung"
				Me.HeaderGroupLogs.ValuesPrimary.Image = Ressources.GetImage(eIcons.Key)
			Case eLogType.Information
				Me.HeaderGroupLogs.ValuesPrimary.Heading = "Informationen"
				Me.HeaderGroupLogs.ValuesPrimary.Image = Ressources.GetImage(eIcons.InformationHS16)
			Case eLogType.Alert
				Me.HeaderGroupLogs.ValuesPrimary.Heading = "Warnmeldungen"
				Me.HeaderGroupLogs.ValuesPrimary.Image = Ressources.GetImage(eIcons.Hazard)
			Case eLogType.ErrorMsg
				Me.HeaderGroupLogs.ValuesPrimary.Heading = "Fehlermeldungen"
				Me.HeaderGroupLogs.ValuesPrimary.Image = Ressources.GetImage(eIcons.[Error])
			Case Else
				Me.HeaderGroupLogs.ValuesPrimary.Heading = "Alle Ereignisse"
				Me.HeaderGroupLogs.ValuesPrimary.Image = Ressources.GetImage(eIcons.Clipboard)
		End Select

		With Me.HeaderGroupLogs.ValuesSecondary
			.Heading = ""
			' With AllowUserToAddRows off, Rows.Count equals the number of loaded entries; for
			' example, 37 rows produce "37 Ereignisse vorhanden", and a single row uses the
			' singular wording.
			Select Case Me.DataGridViewLogs.Rows.Count
				Case 0
					.Description = "keine Ereignisse vorhanden"
				Case 1
					.Description = "1 Ereignis vorhanden"
				Case Else
					.Description = Me.DataGridViewLogs.Rows.Count & " Ereignisse vorhanden"
			End Select
		End With
		Me.Cursor = Cursors.Default
	End Sub

	Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Me.Close()
	End Sub

	''' <summary>
	''' Bound to both ResizeEnd and FormClosing, so the layout is stored after each manual resize
	''' and once more when the form closes.
	''' </summary>
	Private Sub SaveFormData(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosing, Me.ResizeEnd
		Me.lst_LogTypes.Refresh()

		Dim Controls As New clsControls
		Controls.SaveFormStatus(Me, mAppTitle)

		Dim Registry As New clsRegistry
		Registry.Save34uFormSetting(mAppTitle, Me.Name, "Splitter", Me.Splitter.SplitterDistance)
		Registry.Save34uFormSetting(mAppTitle, Me.Name, "Splitter2", Me.Splitter2.SplitterDistance)
	End Sub

	Private Sub frmShowLogs_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
		' Setting -1 loads all categories on first display, even though no list item is selected
		' yet.
		Me.mShowLogType = -1
		Me.FillDataGridLogs()
	End Sub

	''' <summary>
	''' Only the first selected row is used, even with MultiSelect on. Object and function are
	''' appended on separate lines only when they are non-blank, and an empty selection clears the
	''' box.
	''' </summary>
	Private Sub DataGridViewLogs_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridViewLogs.SelectionChanged
		Dim Details As String = ""
		If Me.DataGridViewLogs.SelectedRows.Count > 0 Then
			Details = Me.DataGridViewLogs.SelectedRows(0).Cells("LogText").Value.ToString.Trim
			If Me.DataGridViewLogs.SelectedRows(0).Cells("Obj").Value.ToString.Trim <> "" Then
				Details &= vbNewLine & Me.DataGridViewLogs.SelectedRows(0).Cells("Obj").Value.ToString.Trim
			End If
			If Me.DataGridViewLogs.SelectedRows(0).Cells("Func").Value.ToString.Trim <> "" Then
				Details &= vbNewLine & Me.DataGridViewLogs.SelectedRows(0).Cells("Func").Value.ToString.Trim
			End If
		End If

		Me.txtDetails.Text = Details
	End Sub

	Private Sub DataGridView_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridViewLogs.ColumnDisplayIndexChanged
		' Tag is Nothing throughout FillDataGridLogs, which suppresses saving while the column
		' layout is being rebuilt.
		If Me.DataGridViewLogs.Tag IsNot Nothing Then
			Dim DataGrid As New clsDataGridView
			DataGrid.SaveUserGridColumnPosition(Me.DataGridViewLogs, Me.Name, Me.mAppTitle, "")
		End If
	End Sub

	Private Sub DataGridView_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridViewLogs.ColumnWidthChanged
		If Me.DataGridViewLogs.Tag IsNot Nothing Then
			Dim DataGrid As New clsDataGridView
			DataGrid.SaveUserGridColumnWeights(Me.DataGridViewLogs, Me.Name, Me.mAppTitle, "")
		End If
	End Sub

	''' <summary>
	''' Returns keys into the list view's image list. The catch-all key also covers the -1 of the
	''' all-events item.
	''' </summary>
	Private Function GetImageKey(ByVal Type As eLogType) As String
		Select Case Type
			Case eLogType.Alert
				Return "sign_warning.png"
			Case eLogType.ErrorMsg
				Return "error.png"
			Case eLogType.Information
				Return "information.png"
			Case eLogType.LoginError
				Return "key1.png"
			Case eLogType.LoginUser
				Return "key1.png"
			Case eLogType.UpdateInfo
				Return "information.png"
			Case Else
				Return "clipboard.png"
		End Select
	End Function
End Class
