''' <summary>
''' User control that lists a species' per-state occurrence rows in a read-only grid and lets the
''' user set selected states to occurring or not occurring through a right-click menu. The menu is
''' built only once both Application and ReferenzEditor are set, in either order, and RefreshData
''' then loads the state table from the ReferenzEditor. Menu clicks go through Menu_Clicked to
''' EditSelectedItems, which writes one value per selected row, stores the ArtData table, reloads
''' the grid and raises DataStored and RefreshButtons. Before the menu opens, its items are enabled
''' only when rows are selected and ArtNode is present, is not a synonym and is editable.
''' </summary>
Public Class ctlReferenzEditArtDataVorkommen

	''' <summary>
	''' Handed to the grid as its registry name on every RefreshData call.
	''' </summary>
	Const cRegistryName As String = "Forms.ctlReferenzEditArtDataVorkommen"

	Private _App As BaseClasses.clsApplication
	Private _RefEditor As BaseClasses.clsReferenzEditor = Nothing
	Private _ArtNode As BaseClasses.clsArtNodeData = Nothing
	''' <summary>
	''' Declared WithEvents so the Opening handler can attach, and disposed explicitly when the
	''' control is disposed.
	''' </summary>
	Private WithEvents _ContextMenu_List As New ContextMenuStrip

	Public Event DataStored()
	Public Event RefreshButtons()

#Region " Constants "

	''' <summary>
	''' These IDs act both as the menu items' name keys (via ToString) and as their numeric tags.
	''' The Opening handler looks items up by the key and Menu_Clicked switches on the tag, so both
	''' rely on these values.
	''' </summary>
	Const cCMenu_SetOn As Integer = 1001
	Const cCMenu_SetOff As Integer = 1002

#End Region


#Region " Public Properties "

    <System.ComponentModel.Browsable(False)>
    Public Property ArtNode As BaseClasses.clsArtNodeData
		Get
			Return Me._ArtNode
		End Get
		Set(value As BaseClasses.clsArtNodeData)
			Me._ArtNode = value
		End Set
	End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Application As BaseClasses.clsApplication
		Get
			Return _App
		End Get
		Set(value As BaseClasses.clsApplication)
			' Nothing is ignored, so the property cannot be cleared. Each non-null assignment
			' calls InitControl and may rebuild the menu.
			If value Is Nothing Then Return
			_App = value
			InitControl()
		End Set
	End Property

    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor As BaseClasses.clsReferenzEditor
		Get
			Return _RefEditor
		End Get
		Set(value As BaseClasses.clsReferenzEditor)
			If (value Is Nothing) Then Return
			_RefEditor = value
			InitControl()
		End Set
	End Property

#End Region


#Region "Methods and Prozeduren"


	''' <summary>
	''' Returns silently until both Application and ReferenzEditor are set. Repeated calls are
	''' harmless because ContextMenu_Init clears the items before adding them again.
	''' </summary>
	Public Sub InitControl()

		If _App Is Nothing Then Return
		If _RefEditor Is Nothing Then Return

		ContextMenu_Init()

	End Sub


	Private Sub ContextMenu_Init()

		Dim oControls As New NORNERIO.Standard.Components.clsControls

		With Me._ContextMenu_List
			.Items.Clear()
			.DropShadowEnabled = True
			.LayoutStyle = ToolStripLayoutStyle.Table
			.ShowImageMargin = True
			.ShowItemToolTips = True
		End With

		oControls.AddToolStripMenuItem(Me._ContextMenu_List, cCMenu_SetOn.ToString, "Vorkommen im Bundesland",
				  cCMenu_SetOn, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.bluedot), "Vorkommen im Bundesland",
				 ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
		oControls.AddToolStripMenuItem(Me._ContextMenu_List, cCMenu_SetOff.ToString, "Kein Vorkommen im Bundesland",
				  cCMenu_SetOff, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.reddot), "Kein Vorkommen im Bundesland",
				 ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

		' Attaching the menu to the grid means a right-click anywhere on the grid opens it.
		Me.GridGroupingEx.ContextMenuStrip = Me._ContextMenu_List

	End Sub


	''' <summary>
	''' Reads settings through _App. RefreshData checks only ReferenzEditor, so Application must
	''' also be set, or this call fails inside RefreshData's Try block and the error is rethrown
	''' wrapped.
	''' </summary>
	Private Sub SetGridOptions()

		With Me.GridGroupingEx

			.InternContextmenuOnHeaders_ShowColumnSelector = False
			.InternContextmenuOnHeaders_ShowRemoveColumn = False
			.InternContextmenuOnHeaders_Enabled = False
			.MultiSelect = True
			.IsUseAlternatingRowColor = Me._App.Optionen.AppSettings.IsShowGrid2Farbig
			.IsUseGridLines = Me._App.Optionen.AppSettings.IsShowGridLines
			' The grid stays read-only, so the context menu is the only way to change occurrence
			' values here.
			.IsReadOnly = True
			.AllowUserResizeRows = False
			.AllowUserResizeColumns = False

			.ShowColumnHeaders = True
			.ShowRowHeaders = False
			.TableOptions.AllowSortColumns = False
			.TableControl.HScroll = True
			.TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic
			.TableControl.VScroll = True
			.TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic

			.ListItemSize = Me.Application.Optionen.ViewSettings.ListItemSize
			.ListItemFont = Me.Application.Optionen.ViewSettings.ListItemFont
			.SelectionBackColor = _App.System.SelectionColor
			.AlternatingRowColor = _App.System.AlternatingRowColor

		End With

	End Sub


	''' <summary>
	''' Returns False when no ReferenzEditor is set. Otherwise it returns True or throws a wrapping
	''' exception, and the Finally block always resets the cursor.
	''' </summary>
	Public Function RefreshData() As Boolean
		Try

			If Me.ReferenzEditor Is Nothing Then Return False

			SetGridOptions()

			With GridGroupingEx
				.AppTitle = Me._App.Version.AppTitle
				.RegistryName = cRegistryName

				.BeginUpdate()
				.SetDataSource(Me.ReferenzEditor.Arten_BundeslandTable(), False, True)
				' The column is only hidden and stays in the data, because EditSelectedItems reads
				' the selected IDs from it.
				.TableDescriptor.VisibleColumns.Remove("ID_Bundesland")
				.SortColumn("Bundesland", False)

			End With

			Me.Header.Text = "Bundeslandvorkommen"

			Dim sFlag As String = Me.ReferenzEditor.Arten_GetValue(BaseClasses.clsReferenzEditor.eArtenTables.ArtData, "Flag_Sync",
			   Standard.BaseClasses.Enums.eBundeslaender.Baden_Wuerttemberg)
			' For example, "nein" shows the check image, while "1" or an empty string clears the
			' image.
			If sFlag = "0" OrElse sFlag = "nein" OrElse sFlag = "False" Then
				Me.Header.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.gb_richtig)
			Else
				Me.Header.Values.Image = Nothing
			End If

			Return True

		Catch ex As Exception
			Me.Cursor = Cursors.Default
			Me.UseWaitCursor = False
			Throw New Exception("Die Artenvorkommen konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)

		Finally
			Me.GridGroupingEx.EndUpdate(True)
			Me.GridGroupingEx.Refresh()
			Me.Cursor = Cursors.Default
			Me.UseWaitCursor = False

		End Try

	End Function


	''' <summary>
	''' When sTag is blank, the command comes from the sender's Tag. Non-numeric input exits, and
	''' numbers other than the two command IDs fall through the Select and do nothing.
	''' </summary>
	Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional ByVal sTag As String = "")

		Dim oo As Object = Nothing
		Dim oT As ToolStripMenuItem

		If sTag.Trim = "" Then
			oT = TryCast(sender, ToolStripMenuItem)
			If Not oT Is Nothing Then oo = oT.Tag

			If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oo) Then Exit Sub

		Else
			If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
			oo = sTag
		End If

		System.Windows.Forms.Application.DoEvents()

		Select Case CInt(oo)

			Case cCMenu_SetOff
				EditSelectedItems(False)

			Case cCMenu_SetOn
				EditSelectedItems(True)

		End Select

	End Sub

#End Region


#Region "Constructors"

	Public Sub New()
		InitializeComponent()
		AddHandler Me.GridGroupingEx.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth
	End Sub


#End Region



#Region "Events"


	''' <summary>
	''' Column 1 fills the client width minus 120 and column 2 is fixed at 120. Every other column
	''' gets width 0 and is hidden. With a client width of 400, for example, the widths are 280 and
	''' 120.
	''' </summary>
	Private Sub TableModel_QueryColWidth(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)

		Select Case e.Index
			Case 1
				e.Size = Me.GridGroupingEx.ClientSize.Width - 120
				e.Handled = True
			Case 2
				e.Size = 120
				e.Handled = True
			Case Else
				e.Size = 0
				e.Handled = True
		End Select

	End Sub

	Private Sub ctlReferenzEditArtDataVorkommen_DisposeContextMenu(sender As Object, e As EventArgs) Handles Me.Disposed
		Me._ContextMenu_List.Dispose()
	End Sub

	Private Sub _ContextMenu_List_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_List.Opening

		Dim enable As Boolean = True
		If Me.ArtNode Is Nothing Then
			enable = False
		Else
			If Me.ArtNode.ID_TaxaStatus = BaseClasses.clsEnums.eTaxaStatus.TaxaSynonym Then enable = False
			If enable = True Then
				enable = Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False)
			End If
		End If

		' Evaluated each time the menu opens, so the enabled state follows the current selection
		' and the current ArtNode.
		Me._ContextMenu_List.Items(cCMenu_SetOff.ToString).Enabled = (GridGroupingEx.Table.SelectedRecords.Count > 0) And enable
		Me._ContextMenu_List.Items(cCMenu_SetOn.ToString).Enabled = (GridGroupingEx.Table.SelectedRecords.Count > 0) And enable

	End Sub


	''' <summary>
	''' Unlike the Opening handler, this method does not check whether ArtNode is Nothing, so
	''' callers must set ArtNode first. The edit is abandoned if Arten_SetItem fails.
	''' </summary>
	Public Sub EditSelectedItems(NewValue As Boolean)
		Dim strLst As List(Of String)

		If Me.ArtNode.ID_TaxaStatus = BaseClasses.clsEnums.eTaxaStatus.TaxaSynonym Then Exit Sub
		If Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False) = False Then Exit Sub

		If Me.ReferenzEditor.Arten_SetItem(Me.ArtNode.ID_Art) = False Then Exit Sub

		strLst = GridGroupingEx.SelectedValuesList("ID_Bundesland")

		For Each str As String In strLst
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(str) = False Then
			Else
				' The field name is "BL" plus the state ID, and the value is CStr of the Boolean.
				' Selected IDs "3" and "7" with True therefore set BL3 and BL7 to "True".
				Me.ReferenzEditor.Arten_SetValue(BaseClasses.clsReferenzEditor.eArtenTables.ArtData, "BL" & str, CStr(NewValue),
				   Standard.BaseClasses.Enums.eBundeslaender.Baden_Wuerttemberg)
			End If
		Next

		' Stored once after all selected values have been set, rather than once per row.
		Me.ReferenzEditor.Arten_Store(BaseClasses.clsReferenzEditor.eArtenTables.ArtData,
		   Standard.BaseClasses.Enums.eBundeslaender.Baden_Wuerttemberg)


		' The grid is reloaded before the events are raised, so listeners see the stored state.
		RefreshData()

		RaiseEvent DataStored()
		RaiseEvent RefreshButtons()

	End Sub

#End Region


End Class
