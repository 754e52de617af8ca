' A user control that lists the timeline table of one location (Ort) in a read-only grid and turns
' context menu picks and double clicks into events for the host form. Setting Application
' configures the grid and builds the menu. Setting Ort or GUID_Ort drops the cached table, so the
' next FillGrid reads _Ort.TimeLine.Tables(0) again; the grid's own refresh request calls FillGrid
' with a reload. The GUIDs of the selected row are normalised and checked before Ort_Edit,
' Ort_Show or Edit_Item is raised. FillGrid does nothing until Application is set and has a
' database connection.
Namespace DevEx
Public Class Zusatzmodule_Dokumentation : Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Declarations"

	Private Const cRegistryName As String = "UserControls.Zusatzmodule_Dokumentation"
	Private _App As BaseClasses.clsApplication = Nothing
	Private _Ort As BaseClasses.clsOrt = Nothing
	''' <summary>
	''' Cached first table of _Ort.TimeLine. The DataTable property fills it on demand, and
	''' ResetDatatable disposes and clears it.
	''' </summary>
	Private _DataTable As DataTable = Nothing


	Private ReadOnly _MenuHelfer As New NORNERIO.Standard.DevEx.clsContextMenu
	Private _ContextMenu_DataGridView As DevExpress.Utils.Menu.DXPopupMenu = Nothing

#Region "Events"

	''' <summary>
	''' Hosts handle these; Edit_Item receives an empty string when a new entry is wanted rather
	''' than an existing one.
	''' </summary>
	Public Event Ort_Edit(GUID_Ort As String)
	Public Event Ort_Show(GUID_Ort As String)
	Public Event Edit_Item(GUID_GeometrieJournal As String)

#End Region 'Events

#Region "Menues"

	''' <summary>
	''' Menu_Clicked matches the clicked item's Tag against these values with Select Case, so each
	''' id must stay unique.
	''' </summary>
	Private Const cMenu_DataGrid_Ort_Show As Integer = 200001
	Private Const cMenu_DataGrid_Ort_Edit As Integer = 200002
	Private Const cMenu_DataGrid_EditItem As Integer = 200003
	Private Const cMenu_DataGrid_AddItem As Integer = 200004

#End Region 'Menues


#End Region 'Declarations

#Region "Constructors"

#End Region 'Constructors

#Region "Properties"

	Public Property IsWriteProtected As Boolean

	''' <summary>
	''' Lazy accessor that returns Nothing while no Ort is set. After a reset, the first read takes
	''' Tables(0) from the Ort's TimeLine, and later reads reuse that table until the next reset.
	''' </summary>
	Private ReadOnly Property DataTable As DataTable
		Get
			If _Ort Is Nothing Then Return Nothing
			If _DataTable Is Nothing Then _DataTable = _Ort.TimeLine.Tables(0)
			Return _DataTable
		End Get
	End Property

	Public Property Application As BaseClasses.clsApplication
		Get
			Return _App
		End Get
		Set(value As BaseClasses.clsApplication)
			' Assigning Nothing is ignored, and the previous application stays in place.
			If value Is Nothing Then Return
			_App = value
			_Ort = Nothing
			' Runs on every assignment, so the grid setup and the context menu are rebuilt each
			' time.
			InitControl()
		End Set
	End Property

	Public Property Ort As BaseClasses.clsOrt
		Get
			Return _Ort
		End Get
		Set(value As BaseClasses.clsOrt)
			_Ort = value
			ResetDatatable()
		End Set
	End Property

	''' <summary>
	''' The getter yields an empty string without an Ort. The setter does nothing until Application
	''' is set. If no Ort exists, it builds one from the GUID. Otherwise it changes the existing
	''' Ort's GUID only when GUID_Equal reports a difference, so setting the same GUID keeps the
	''' cached table. The grid is not refilled here; FillGrid must follow.
	''' </summary>
	Public Property GUID_Ort As String
		Get
			If _Ort Is Nothing Then Return ""
			Return _Ort.GUID_Ort
		End Get
		Set(value As String)
			If _App Is Nothing Then Return
			If _Ort Is Nothing Then
				_Ort = New BaseClasses.clsOrt(_App, value, False)
				ResetDatatable()
			Else
				If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, value) Then
					_Ort.GUID_Ort = value
					ResetDatatable()
				End If
			End If
		End Set
	End Property

#End Region 'Properties

#Region "Methods"

	Private Sub InitControl()
		CreateContextMenu()
		With GridGroupingControl
			.AppTitle = _App.Version.AppTitle
			.RegistryName = cRegistryName
			.IsReadOnly = True
			.IsUseAutoColumnWidths = True
			.InternContextmenuOnHeaders_Enabled = True
			.InternContextmenuOnHeaders_ShowColumnSelector = True
			.InternContextmenuOnHeaders_ShowRemoveColumn = True
			.SelectionBackColor = _App.System.SelectionColor
			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
			.AllowUserResizeRows = False
			.AllowUserResizeColumns = True
			.AllowUserEditColumnPositions = True
			' These columns stay in the table but are hidden from view, because Menu_Clicked and
			' the double-click handler still read GUID_Ort and GUID_GeometrieTimeLine from the
			' selected row.
			.ExcludeColumns.Add("GUID_Ort")
			.ExcludeColumns.Add("GUID_GeometrieTimeLine")
			.ExcludeColumns.Add("ID_TimeLineTyp")
			.ColumnCaptions_Set("TimeLineTyp", "Art der Dokumentation")
		End With
		ResetDatatable()
	End Sub

	Private Sub CreateContextMenu()
		' InitControl calls this only after _App is set, which the menu icons need.
		If _App Is Nothing Then Return
		_ContextMenu_DataGridView = _MenuHelfer.MenueAnlegen(GridGroupingControl)
		_MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_AddItem, "Eintrag hinzufügen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Add_Blue_2019), "Eintrag hinzufügen", AddressOf Menu_Clicked)
		_MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_EditItem, "Eintrag bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Pencil), "Eintrag bearbeiten", AddressOf Menu_Clicked)
		_MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Show, "Ort in Karte anzeigen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Earth_Location), "Ort in Karte anzeigen", AddressOf Menu_Clicked)
		_MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Edit, "Ort bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PropertySheet), "Öffnet den Dialog zum Bearbeiten des Ortes.", AddressOf Menu_Clicked)
		GridGroupingControl.ContextMenuDev = _ContextMenu_DataGridView
	End Sub

	Private Sub Menu_Clicked(sender As Object, e As EventArgs)
		Dim _Tag As Object = Nothing
		Dim _Item As DevExpress.Utils.Menu.DXMenuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
		If _Item IsNot Nothing Then
			_Tag = _Item.Tag
		End If
		' Clicks whose sender is not a DXMenuItem leave the tag as Nothing and end here.
		If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_Tag) Then Exit Sub
		Select Case CInt(_Tag)
			Case cMenu_DataGrid_Ort_Edit
				' Needs exactly one selected row. The value at selection index 0 is passed through
				' NZ to turn null into an empty string, then through FormatGUID_Std, and an empty
				' GUID ends the handler without raising anything.
				If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
				Dim _GUID_Ort As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
				If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_Ort) Then Exit Sub
				RaiseEvent Ort_Edit(_GUID_Ort)
			Case cMenu_DataGrid_Ort_Show
				If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
				Dim _GUID_Ort As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
				If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_Ort) Then Exit Sub
				RaiseEvent Ort_Show(_GUID_Ort)
			Case cMenu_DataGrid_EditItem
				If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
				Dim _GUID_TimeLine As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_GeometrieTimeLine"), "").ToString)
				If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_TimeLine) Then Exit Sub
				RaiseEvent Edit_Item(_GUID_TimeLine)
			Case cMenu_DataGrid_AddItem
				' No selection is needed; the empty GUID tells the host to create a new entry.
				RaiseEvent Edit_Item("")
		End Select
	End Sub

	''' <summary>
	''' Only drops the cache. The next read of the DataTable property fetches the table from _Ort
	''' again.
	''' </summary>
	Private Sub ResetDatatable()
		If _DataTable IsNot Nothing Then _DataTable.Dispose()
		_DataTable = Nothing
	End Sub

	''' <summary>
	''' Re-applied on every fill, so changes to the application options show up without rebuilding
	''' the control.
	''' </summary>
	Private Sub SetGridOptions()
		With GridGroupingControl
			.IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
			.IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
		End With
	End Sub

	Public Sub FillGrid(Optional ReloadDataset As Boolean = False)
		If _App Is Nothing Then Return
		If _App.Database.OLEDBConnection Is Nothing Then Return
		' The wait cursor is set and DoEvents is called so the cursor is painted before the
		' binding work starts.
		UseWaitCursor = True
		Cursor = Cursors.WaitCursor
		System.Windows.Forms.Application.DoEvents()
		' Passing True makes the DataTable property read the table from the Ort again instead of
		' reusing the cached one.
		If ReloadDataset Then
			ResetDatatable()
		End If
		SetGridOptions()
		With GridGroupingControl
			' BeginUpdate and EndUpdate bracket the binding so the grid redraws once. Column
			' widths are then fitted, with 400 as the cap.
			.BeginUpdate()
			.SetDataSource(DataTable, False, True)
		End With
		GridGroupingControl.EndUpdate(True)
		GridGroupingControl.SpaltenbreitenAutomatischAnpassen(400)
		GridGroupingControl.Refresh()
		Cursor = Cursors.Default
		UseWaitCursor = False
		System.Windows.Forms.Application.DoEvents()
	End Sub

	Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer)
		GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
	End Sub

	Private Sub GridGroupingControl_ZelleFormatieren(e As NORNERIO.Standard.Controls.DevEx.ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
		' DateTime columns are shown as day/month/year, without a time part.
		If e.Spaltentyp Is System.Type.GetType("System.DateTime") Then
			e.Format = "dd/MM/yyyy"
		End If
	End Sub

	Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet
		' The enabled states mirror the checks in Menu_Clicked. Both location items need exactly
		' one selected row. The add and edit entry items are also disabled under IsWriteProtected,
		' which Menu_Clicked itself does not check.
		_MenuHelfer.Eintrag(cMenu_DataGrid_Ort_Edit).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
		_MenuHelfer.Eintrag(cMenu_DataGrid_Ort_Show).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
		_MenuHelfer.Eintrag(cMenu_DataGrid_EditItem).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1 AndAlso Not IsWriteProtected
		_MenuHelfer.Eintrag(cMenu_DataGrid_AddItem).Enabled = Not IsWriteProtected
	End Sub

	Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
		GridGroupingControl.ShowColumnSelectorIntern()
	End Sub

	''' <summary>
	''' A refresh requested from the grid always reloads the table rather than rebinding the cached
	''' copy.
	''' </summary>
	Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
		FillGrid(True)
	End Sub

	Private Sub GridGroupingControl_RemoveColumn(ColumnName As String) Handles GridGroupingControl.RemoveColumn
		GridGroupingControl.RemoveColumnIntern(ColumnName)
	End Sub

	Private Sub GridGroupingControl_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
		' Works like the edit entry menu item, but also checks write protection here, because no
		' menu state guards a double click.
		If IsWriteProtected Then Exit Sub
		If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
		Dim _GUID_Timeline As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_GeometrieTimeLine"), "").ToString)
		If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_Timeline) Then Exit Sub
		RaiseEvent Edit_Item(_GUID_Timeline)
	End Sub

#End Region 'Methods

End Class
End Namespace
