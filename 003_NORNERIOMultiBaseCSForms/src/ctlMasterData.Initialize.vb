' Sets up and drives a master-data list control that shows either a grid or a species tree,
' depending on the master-data type. The type comes from SetType, which passes it to the data
' object, restores the saved SQL filter from the registry and refreshes the design. RefreshGrid
' optionally reloads the dataset and then calls FillGrid. FillGrid applies the grid options,
' visible columns and filter before binding data, and it raises DataSetChanged. Most properties
' are thin pass-throughs to the data object or to GridGroupingEx, so Data must be assigned before
' they are read.
Imports System.Text

Imports ComponentFactory.Krypton.Toolkit
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports Syncfusion.Grouping

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components

Partial Public Class ctlMasterData
	Inherits System.Windows.Forms.UserControl

#Disable Warning IDE1006 ' Benennungsstile
	''' <summary>
	''' Registry section used for the saved SQL filter texts in SetType. FillGrid also hands it to
	''' the grid as its RegistryName, so changing it loses the settings that users have already
	''' stored.
	''' </summary>
	Private Const cRegistryName As String = "Forms.ctlMasterData"
#Enable Warning IDE1006 ' Benennungsstile

#Region "Declarations"

#Region "Datatypes"

#End Region

#End Region


#Region "Controls"

#End Region


#Region "Properties"

	Private _ShowSQLFilter As Boolean = False

	Private _IsContextMenuEnabled As Boolean = True
	Private _DisableContextMenuIntern As Boolean = False

	''' <summary>
	''' Set by FillGrid to the first visible field for species types; the category icon image list
	''' is attached to that column.
	''' </summary>
	Private _KategorieIconsField As String = ""
	Private _IsShowArtenAsTree As Boolean = False
	Private _LastRect_WKT As String = ""
	Private _LastRect_Rect As New udtRect

	Private _SelectionInProgress As Boolean = False

	Private _InitFormInProgress As Boolean = True
	Private _IsFirstLoad As Boolean = True
	Private _VisibleFields As New Collection
	Private _ExcludeColumns As New Collection

	''' <summary>
	''' Joins the data object's full field list with "|" and strips the final separator. For
	''' example, ID, Name becomes "ID|Name".
	''' </summary>
	Public ReadOnly Property AllFields As String
		Get
			Dim colFields As Collection = Data.AllFields
			Dim sb As New StringBuilder

			For Each sField As String In colFields
				sb.Append(sField & "|")
			Next
			sb.Remove(sb.Length - 1, 1)

			Return sb.ToString
		End Get
	End Property

	''' <summary>
	''' Same joining as AllFields, but over the standard field list only.
	''' </summary>
	Public ReadOnly Property StdFields As String
		Get
			Dim colFields As Collection = Data.StdFields
			Dim sb As New StringBuilder

			For Each sField As String In colFields
				sb.Append(sField & "|")
			Next
			sb.Remove(sb.Length - 1, 1)

			Return sb.ToString
		End Get
	End Property

	''' <summary>
	''' Joins the additional fields with "|". Any exception gives an empty string, including the one
	''' thrown by removing the trailing separator when the list is empty.
	''' </summary>
	Public ReadOnly Property AdditionalFields As String
		Get
			Dim sResult As String
			Dim colFields As Collection
			Dim sb As StringBuilder

			Try
				colFields = Data.AdditionalFields
				sb = New StringBuilder

				For Each sField As String In colFields
					sb.Append(sField & "|")
				Next
				sb.Remove(sb.Length - 1, 1)

				sResult = sb.ToString
			Catch ex As Exception
				sResult = ""
			End Try

			Return sResult
		End Get
	End Property

	Public ReadOnly Property IsFieldInAdditionalFields(FieldName As String) As Boolean
		Get
			Return Data.IsFieldInAdditionalFields(FieldName)
		End Get
	End Property

	Public ReadOnly Property CanEditData As Boolean
		Get
			Return Data.CanEditData
		End Get
	End Property

	''' <summary>
	''' True only for the seven listed types; every other type cannot export.
	''' </summary>
	Public ReadOnly Property CanExportXMLStammdaten As Boolean
		Get
			Select Case Type
				Case eMasterData.Gebiete, eMasterData.ZentraleDaten, eMasterData.Beobachter, eMasterData.Projekte, eMasterData.Fundorte, eMasterData.Quelle, eMasterData.Habitat
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Mirrors CanExportXMLStammdaten with the same seven types.
	''' </summary>
	Public ReadOnly Property CanImportXMLStammdaten As Boolean
		Get
			Select Case Type
				Case eMasterData.Gebiete, eMasterData.ZentraleDaten, eMasterData.Beobachter, eMasterData.Projekte, eMasterData.Fundorte, eMasterData.Quelle, eMasterData.Habitat
					Return True
			End Select
			Return False
		End Get
	End Property

	Public ReadOnly Property IsFieldInStdFields(FieldName As String) As Boolean
		Get
			Return Data.IsFieldInStdFields(FieldName)
		End Get
	End Property

	Public ReadOnly Property IsFieldInDataset(FieldName As String) As Boolean
		Get
			Return Data.IsFieldInDataset(FieldName)
		End Get
	End Property

	''' <summary>
	''' Counts all records in the grid table, whereas NumFilteredRows counts only those that pass
	''' the grid filters.
	''' </summary>
	Public ReadOnly Property NumRows As Integer
		Get
			Return GridGroupingEx.Table.Records.Count
		End Get
	End Property

	Public ReadOnly Property NumColumns As Integer
		Get
			Return GridGroupingEx.AllColumns.Count
		End Get
	End Property

	Public ReadOnly Property NumFilteredRows As Integer
		Get
			Return GridGroupingEx.Table.FilteredRecords.Count
		End Get
	End Property

	Public ReadOnly Property NumSelected As Integer
		Get
			Return GridGroupingEx.Table.SelectedRecords.Count
		End Get
	End Property

	''' <summary>
	''' Pipe-separated values of one field over the grid rows, without SQL quoting.
	''' </summary>
	Public ReadOnly Property Values(FieldName As String) As String
		Get
			Return GridGroupingEx.Values(FieldName, "|", False)
		End Get
	End Property

	Public ReadOnly Property SelectedValues(FieldName As String, Optional Seperator As String = "|", Optional AddSQLTextSigns As Boolean = False) As String
		Get
			Return GridGroupingEx.SelectedValues(FieldName, Seperator, AddSQLTextSigns)
		End Get
	End Property

	Public ReadOnly Property HasVisibleFlag As Boolean
		Get
			If Data Is Nothing Then
				Return False
			Else
				Return Data.HasVisibleFlag
			End If
		End Get
	End Property

	''' <summary>
	''' A field counts as visible only when it is part of the dataset and is also among the grid's
	''' visible columns. Without a data object the getter returns False and the setter does nothing.
	''' </summary>
	Public Property FieldVisible(FieldName As String) As Boolean
		Get
			If Data Is Nothing Then
				Return False
			ElseIf Data.IsFieldInDataset(FieldName) Then
				Return GridGroupingEx.TableDescriptor.VisibleColumns.Contains(FieldName)
			Else
				Return False
			End If
		End Get
		Set(value As Boolean)
			' Showing a field that is not in the dataset only adds it to the dataset; it is not
			' added to VisibleColumns on this pass. Hiding a non-standard field removes it from
			' the dataset. Standard fields stay in the dataset and are only removed from the
			' grid's visible columns.
			If Not Data Is Nothing Then
				If value Then
					If Not Data.IsFieldInDataset(FieldName) Then
						Data.IsFieldInDataset(FieldName) = True
					Else
						GridGroupingEx.TableDescriptor.VisibleColumns.Add(FieldName)
					End If
				Else
					If Not Data.IsFieldInStdFields(FieldName) Then
						Data.IsFieldInDataset(FieldName) = False
					Else
						GridGroupingEx.TableDescriptor.VisibleColumns.Remove(FieldName)
					End If
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' BirdBase_Zentralen always uses "GUID_Zentrale" as its key, whatever the data object reports.
	''' Every other type takes the data object's key field.
	''' </summary>
	Public ReadOnly Property KeyFieldName As String
		Get
			If Data Is Nothing Then
				Return ""
			Else
				Select Case Data.Type
					Case eMasterData.BirdBase_Zentralen
						Return "GUID_Zentrale"
				End Select
				Return Data.KeyFieldName
			End If
		End Get
	End Property

	Public ReadOnly Property DataTableName As String
		Get
			If Data Is Nothing Then
				Return ""
			Else
				Return Data.DataTableName
			End If
		End Get
	End Property

	''' <summary>
	''' Comma-joined key values of the selected rows, meant for an SQL IN list; UseAsText is passed
	''' as the text-sign flag. For example, keys 3 and 7 give "3,7" without text signs.
	''' </summary>
	Public ReadOnly Property SelectedValuesKeyValueInSQL(Optional UseAsText As Boolean = True) As String
		Get
			Return GridGroupingEx.SelectedValues(KeyFieldName, ",", UseAsText)
		End Get
	End Property

	Public ReadOnly Property SelectedValuesKeyValuesList As List(Of String)
		Get
			Return GridGroupingEx.SelectedValuesList(KeyFieldName)
		End Get
	End Property

	''' <summary>
	''' The setter trims the value, so reading it back may differ from what was assigned.
	''' </summary>
	Public Property SimpleFilterText As String
		Get
			Return SimpleFilterBar.FilterText
		End Get
		Set(value As String)
			SimpleFilterBar.FilterText = value.Trim
		End Set
	End Property

	Public Property FilterText As String
		Get
			Return FilterBar.FilterText
		End Get
		Set(value As String)
			FilterBar.FilterText = value.Trim
		End Set
	End Property

#End Region


#Region "Initialize"
	''' <summary>
	''' The designer call must come first, because FilterBar and SimpleFilterBar only exist after
	''' it.
	''' </summary>
	Public Sub New()

		' Dieser Aufruf ist für den Designer erforderlich.
		InitializeComponent()

		With FilterBar
			.Dock = DockStyle.Fill
			.HeaderDescription = " "

			.HeaderTitle = "Benutzerdefinierter SQL-Filter"
			.HeaderIcon = Nothing
		End With
		With SimpleFilterBar
			.Dock = DockStyle.Fill
			.HeaderDescription = " "

			.HeaderTitle = "In Liste suchen"
			.HeaderIcon = Nothing
		End With

		' The SQL filter panel starts hidden; the simple list search is the default.
		IsShowSQLFilter = False

		SimpleFilterBar.BackgroundColor = Color.White
		FilterBar.BackgroundColor = Color.White

		SimpleFilterBar.Dock = DockStyle.Fill
		FilterBar.Dock = DockStyle.Fill

	End Sub
	''' <summary>
	''' Drops the reference to the data object and forces a garbage collection.
	''' </summary>
	Public Overloads Sub Dispose()
		_Data = Nothing
		GC.Collect()
	End Sub


	Public Sub ClearGrid()
		GridGroupingEx.DataSource = Nothing
	End Sub

	''' <summary>
	''' With OnlyVisibleRows, only the rows between the current top and bottom row indexes are
	''' measured. Otherwise the widths are fitted over all rows.
	''' </summary>
	Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer, OnlyVisibleRows As Boolean)
		If OnlyVisibleRows Then
			GridGroupingEx.SetColumnWidthsResizeToFit(MaxColumnWidth, GridGroupingEx.TopRowIndex, GridGroupingEx.BottomRowIndex)
		Else
			GridGroupingEx.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
		End If
	End Sub

	Public Sub ArtenTree_GotoArt(sSystemCode As String, ID_Art As Integer)
		Arten_Tree.GotoArt(sSystemCode, ID_Art)
	End Sub

	''' <summary>
	''' The selection is read before anything changes so it can be restored after InitTree rebuilds
	''' the tree. Nothing happens while the tree panel is hidden.
	''' </summary>
	Public Sub RefreshTree(bForce As Boolean, bGoToLastNode As Boolean)
		Dim LastID_Art As Integer = Arten_Tree.ID_Art_Selected
		Dim LastSystemCode As String = Arten_Tree.SystemCode_Selected

		If Not PanelArtenTree.Visible Then
			Exit Sub
		End If

		' Maps each species type to its tree root category. Other types leave the root category
		' unchanged.
		Select Case Type
			Case eMasterData.AlleArten
				Arten_Tree.Init_Root_Kategorie = eKategorie.Alle
			Case eMasterData.Amphibien_Reptilien
				Arten_Tree.Init_Root_Kategorie = eKategorie.Amphibien_Reptilien
			Case eMasterData.Fische
				Arten_Tree.Init_Root_Kategorie = eKategorie.Fische
			Case eMasterData.Saeugetiere
				Arten_Tree.Init_Root_Kategorie = eKategorie.Saeugetiere
			Case eMasterData.Voegel
				Arten_Tree.Init_Root_Kategorie = eKategorie.Voegel
			Case eMasterData.Wirbellose
				Arten_Tree.Init_Root_Kategorie = eKategorie.Wirbellose
			Case eMasterData.Pflanzen
				Arten_Tree.Init_Root_Kategorie = eKategorie.Pflanzen
			Case eMasterData.Pilze
				Arten_Tree.Init_Root_Kategorie = eKategorie.Pilze
		End Select

		' The tree is rebuilt only when the requested root differs from the loaded one or when
		' bForce is set. For example, switching from Fische to Voegel rebuilds it, while Fische to
		' Fische rebuilds only if forced.
		If Not Arten_Tree.Init_Root_Kategorie = Arten_Tree.Loaded_Root_Kategorie Or bForce Then
			Arten_Tree.InitTree()
		End If

		If bGoToLastNode Then
			Arten_Tree.GotoArt(LastSystemCode, LastID_Art)
		End If
	End Sub

	Public Sub RefreshGrid(ReloadData As Boolean, PreserveFilter As Boolean)
		' "Fische To Pilze" matches every enum value between those two, so reordering eMasterData
		' changes which types skip the grid here. Species types shown as a tree return without
		' loading anything.
		Select Case Type
			Case eMasterData.AlleArten, eMasterData.Amphibien_Reptilien, eMasterData.Fische To eMasterData.Pilze
				If IsShowArtenAsTree Then
					Exit Sub
				End If
		End Select

		' The data is reloaded only on request and only when a data object exists. FillGrid still
		' runs in both cases and rebinds the current dataset.
		If ReloadData And Not Data Is Nothing Then
			Data.RefreshDataset
		End If
		FillGrid(PreserveFilter)
	End Sub
	''' <summary>
	''' Only works in tree mode; when the grid is visible the call returns at once. An empty
	''' SystemCode from the dialog means the search was cancelled or nothing usable was chosen.
	''' </summary>
	Public Sub SearchArt(Optional ID_Kategorie As eKategorie = eKategorie.Unbekannt)
		If IsGridVisible Then
			Exit Sub
		End If

		Dim udtResult As udtSearchResult = SearchArtEx(Title:="Art suchen", ID_Kategorie:=ID_Kategorie)
		If udtResult.SystemCode.Trim = "" Then
			Exit Sub
		End If

		Arten_Tree.GotoArt(udtResult.SystemCode, udtResult.ID_Art)
	End Sub
	''' <summary>
	''' Opens a single-select search dialog over the species table and returns SystemCode and
	''' ID_Art. The result is an empty SystemCode and ID_Art 0 unless the dialog ends with OK and a
	''' selection passes the number checks. Every return path disposes the dialog.
	''' </summary>
	Private Function SearchArtEx(Optional ExcludeIDArt As Integer = 0, Optional Title As String = "Art suchen", Optional ID_Kategorie As eKategorie = eKategorie.Unbekannt, Optional IsOnlyPublicArten As Boolean = False) As udtSearchResult

		Dim mfrm As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
		Dim udtResult as udtSearchResult
		udtResult =  New udtSearchResult

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		udtResult.ID_Art = 0
		udtResult.SystemCode = ""

		_App.NetObjects.Functions.SetStyle_ListSearch(mfrm, _App)

		With mfrm
			' Internal key, group, category, flag and type columns are kept out of the text
			' search. Only the scientific name with author is searched, not the bare name.
			.ExcludeSearchColumns.Clear()
			.ExcludeSearchColumns.Add("STDTableRow")
			.ExcludeSearchColumns.Add("ID_Gruppe")
			.ExcludeSearchColumns.Add("ID_Kategorie")
			.ExcludeSearchColumns.Add("Flag_Visible")
			.ExcludeSearchColumns.Add("ID_ArtenTyp")
			.ExcludeSearchColumns.Add("Art_Wissenschaftlich") 'Statt dessen Art_Wissenschaftlich_Autor

			' The ID to leave out of the list is passed as text; the default 0 is passed as "0".
			.Exclude = ExcludeIDArt.ToString

			.Datatable = Arten_GetDataTable_Artensuche(ID_Kategorie)

			.IndexColumn = "ID_Art"
			.HeaderTitle = Title
			.Text = "MultiBaseCS"

			.ShowIndexColumn = False

			.VisibleColumns.Clear()
			.VisibleColumns.Add("Art_Deutsch")
			.VisibleColumns.Add("Art_Wissenschaftlich_Autor")
			.VisibleColumns.Add("Synonyme")
			.VisibleColumns.Add("Art_Kuerzel")

			' Captions are also set for columns that are not visible by default, so they read
			' properly if the user shows them.
			.ColumnCaptions.Add("Art_Deutsch", "Art (deutsch)")
			.ColumnCaptions.Add("Art_Wissenschaftlich_Autor", "Art (wissenschaftlich)")
			.ColumnCaptions.Add("Synonyme", "Andere Schreibweise")
			.ColumnCaptions.Add("Art_Kuerzel", "Kürzel")
			.ColumnCaptions.Add("Code_EU", "EU-Code")
			.ColumnCaptions.Add("Syscode", "SysCode")
			.ColumnCaptions.Add("Wwsyscode", "SysCode weltweit")
			.ColumnCaptions.Add("Systemcode", "SystemCode")
			.ColumnCaptions.Add("Bfncode", "BfN-Code")


			.MultiSelect = False
		End With

		System.Windows.Forms.Cursor.Current = Cursors.Default
		Dim sID as String

		If Not mfrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
			System.Windows.Forms.Cursor.Current = Cursors.Default
			mfrm.Dispose()
			Return udtResult
		ElseIf Not mfrm.SelectedValues.Count > 0 Then
			mfrm.Dispose()
			Return udtResult
		ElseIf Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(mfrm.SelectedValue) Then
			mfrm.Dispose()
			Return udtResult
		Else
			udtResult.SystemCode = CStr(mfrm.SelectedValue("SystemCode"))
			sID = CStr(mfrm.SelectedValue("ID_Art"))
			' A non-numeric ID falls back to 0 while SystemCode is still returned. Callers such as
			' SearchArt therefore test SystemCode rather than the ID.
			If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sID) Then udtResult.ID_Art = CInt(sID) Else udtResult.ID_Art = 0

			mfrm?.Dispose()
			mfrm = Nothing
			System.Windows.Forms.Cursor.Current = Cursors.Default

			Return udtResult
		End If


	End Function

	''' <summary>
	''' Builds and runs the species query for the search dialog. The previous result table is
	''' disposed first, so only the most recent table is held in the field.
	''' </summary>
	Private Function Arten_GetDataTable_Artensuche(ID_Kategorie As eKategorie) As DataTable
		Dim StrSQL As New StringBuilder

		If _DataTable_Artensuche IsNot Nothing Then
			_DataTable_Artensuche.Dispose
			_DataTable_Artensuche = Nothing
		End If

		' The two branches differ only in string concatenation: PostgreSQL and SQLite use ||, and
		' all other systems use +.
		Select Case _App.Database.DBMS

			Case eDBMS.ePostGreSQL, eDBMS.eSQLite

				StrSQL.Append("SELECT tblArten.ID_Art AS ID_Art, Art_Deutsch AS Art_Deutsch, Art_Wissenschaftlich AS Art_Wissenschaftlich, ")

				StrSQL.Append("Art_wissenschaftlich || ' ' || Autor AS Art_Wissenschaftlich_Autor, ID_Kategorie AS ID_Kategorie, ID_Gruppe AS ID_Gruppe, ")

				StrSQL.Append("Synonyme AS Synonyme, wwSysCode AS wwSysCode, Art_Kuerzel AS Art_Kuerzel, SysCode AS SysCode, ")
				StrSQL.Append("BfN_Code AS BfNCode, Code_EU AS Code_EU, Euring AS Euring, SystemCode AS SystemCode, ID_ArtenTyp AS ID_ArtenTyp ")

				StrSQL.Append("FROM tblArten ")
				StrSQL.Append("LEFT OUTER JOIN tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art ")
				StrSQL.Append("WHERE ")

				' Leaves out IDs at or above 9999990 and any ID listed in tblDeletedArten with
				' Flag_Deleted=0.
				StrSQL.Append("tblArten.ID_Art < 9999990 AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0) ")

				' The category restriction is appended only for category values greater than zero;
				' otherwise all categories are returned.
				If ID_Kategorie > 0 Then
					StrSQL.Append("AND tblArten.ID_Kategorie=" & CInt(ID_Kategorie))
				End If

			Case Else

				StrSQL.Append("SELECT tblArten.ID_Art AS ID_Art, Art_Deutsch AS Art_Deutsch, Art_Wissenschaftlich AS Art_Wissenschaftlich, ")
				StrSQL.Append("Art_wissenschaftlich + ' ' + Autor AS Art_Wissenschaftlich_Autor, ID_Kategorie AS ID_Kategorie, ID_Gruppe AS ID_Gruppe, ")

				StrSQL.Append("Synonyme AS Synonyme, wwSysCode AS wwSysCode, Art_Kuerzel AS Art_Kuerzel, SysCode AS SysCode, ")
				StrSQL.Append("BfN_Code AS BfNCode, Code_EU AS Code_EU, Euring AS Euring, SystemCode AS SystemCode, ID_ArtenTyp AS ID_ArtenTyp ")

				StrSQL.Append("FROM tblArten ")
				StrSQL.Append("LEFT OUTER JOIN tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art ")
				StrSQL.Append("WHERE ")

				StrSQL.Append("tblArten.ID_Art < 9999990 AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0) ")

				If ID_Kategorie > 0 Then
					StrSQL.Append("AND tblArten.ID_Kategorie=" & CInt(ID_Kategorie))
				End If

		End Select

		' Only the first table of the returned DataSet is kept. It is also stored in the field so
		' the next call can dispose it.
		Dim dsList As System.Data.DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, StrSQL.ToString, 0, False, Nothing, True, 0)
		_DataTable_Artensuche = dsList.Tables(0)

		dsList?.Dispose()
		Return _DataTable_Artensuche
	End Function


	Public Function ZoomToRow(RowIndex As Integer) As Boolean
		Return GridGroupingEx.ZoomToRow(RowIndex)
	End Function
	Public Sub SelectAll()
		GridGroupingEx.SelectAll
	End Sub


	''' <summary>
	''' Does nothing without a data object. The type is set first, because the saved filter is
	''' looked up by the data object's type afterwards.
	''' </summary>
	Public Sub SetType(NewType As eMasterData, Optional Tag As Object = Nothing, Optional sWhereClause As String = "", Optional bRefreshDesign As Boolean = True)
		If Data Is Nothing Then
			Exit Sub
		End If

		' Users below Admin_3 or DatenbankAdmin_4 who request Bearbeiter get ZentraleDaten
		' instead.
		If NewType = eMasterData.Bearbeiter Then
			If Not _App.User.UserGroup = eUserGroup.Admin_3 AndAlso Not _App.User.UserGroup = eUserGroup.DatenbankAdmin_4 Then
				NewType = eMasterData.ZentraleDaten
			End If
		End If

		Data.Type(Tag) = NewType
		Data.MaxRows = MaxListCount

		RefreshSplitContainer
		SimpleFilterBar.ClearDataTable
		SimpleFilterBar.FilterText = ""

		' The saved filter is stored without its "WHERE " prefix, under a key built from the
		' numeric type. For example, type 5 reads "FilterText_5". A non-empty sWhereClause is then
		' applied through SetFilter.
		FilterBar.FilterText = "WHERE " & _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FilterText_" & CInt(Data.Type).ToString, "")
		If Not sWhereClause = "" Then SetFilter(sWhereClause)

		If bRefreshDesign Then RefreshDesign

		Refresh
	End Sub

	Public Function SelectRow(RowIndex As Integer) As Boolean
		Return GridGroupingEx.SelectRow(RowIndex)
	End Function


	''' <summary>
	''' With bClearSQLText False, the SQL text stays in the filter bar but is still cleared on the
	''' data object. The data is then reloaded unfiltered.
	''' </summary>
	Public Sub ClearFilter(Optional bClearSQLText As Boolean = True)

		If bClearSQLText Then FilterBar.FilterText = "WHERE "

		SimpleFilterBar.FilterText = ""
		SetVisibleColumns()

		Data.SQLFilter = ""
		RefreshGrid(True, False)
	End Sub
	''' <summary>
	''' Clears only the grid's own record filters; the SQL and simple filters are left as they are.
	''' </summary>
	Public Sub ClearFilterBarFilters()
		GridGroupingEx.TableDescriptor.RecordFilters.Clear
	End Sub

	Private Sub SetGridOptions()
		With GridGroupingEx
			.IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
			.IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
		End With
	End Sub
	''' <summary>
	''' The order matters: visible columns are set and pushed to the data object, and the filter is
	''' prepared, before the column lists and data source are bound.
	''' </summary>
	Private Sub FillGrid(Optional PreserveFilter As Boolean = False)
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		SetGridOptions
		SetVisibleColumns()
		ApplyVisibleColumnsToDataObject()
		PrepareFilter(PreserveFilter)

		' The grid takes its registry name and the numeric type as registry type, so its layout is
		' kept per master-data type.
		With GridGroupingEx
			.AllColumns = Data.AllFieldsList
			.StandardColumns = Data.StdFieldsList

			.ColumnCaptions = Data.ColumnCaptions

			.AppTitle = _App.Version.AppTitle
			.RegistryName = cRegistryName
			.RegistryType = CInt(Data.Type).ToString

			.IsReadOnly = True

			.SelectionBackColor = _App.System.SelectionColor

			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont

			' Binding happens between BeginUpdate and EndUpdate(True), so the grid redraws once at
			' the end.
			.BeginUpdate()

			' The simple search's binding source is bound only when that bar is visible and
			' supplies one. Otherwise the first table of the dataset is bound.
			If SimpleFilterBar.Visible AndAlso SimpleFilterBar.ReturnBindingSource Then
				.SetDataSource(SimpleFilterBar.BindingSource, False, True)
			Else
				.SetDataSource(Data.Dataset.Tables(0), False, True)
			End If
		End With

		ContextMenu_Init()

		' Species types get category icons in their first visible column, but only if that column
		' exists in the grid.
		Select Case Type
			Case eMasterData.AlleArten, eMasterData.SpezielleArtengruppe, _
				 eMasterData.Amphibien_Reptilien, eMasterData.Fische To eMasterData.Pilze
				_KategorieIconsField = FirstVisibleField
				If GridGroupingEx.TableDescriptor.Columns.Contains(_KategorieIconsField) Then
					GridGroupingEx.TableDescriptor.Columns(_KategorieIconsField).Appearance.AnyRecordFieldCell.ImageList = _ImageList_KategorieIcons
				End If
		End Select

		' Hit count with thousands grouping, taken from all grid records rather than the filtered
		' ones.
		FilterBar.HeaderDescription = Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(NumRows) & " Treffer"


		' SpezielleArtengruppe raises DataSetChanged with a tag; all other types raise it with an
		' empty string.
		Select Case Type
			Case eMasterData.SpezielleArtengruppe
				RaiseEvent DataSetChanged("MasterData:SpezielleArtengruppen")
			Case Else
				RaiseEvent DataSetChanged("")
		End Select

		GridGroupingEx.EndUpdate(True)
		GridGroupingEx.Refresh

		System.Windows.Forms.Cursor.Current = Cursors.Default
	End Sub

#End Region


End Class
