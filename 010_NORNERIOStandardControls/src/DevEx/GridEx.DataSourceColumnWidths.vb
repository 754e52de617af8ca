' Adds the data-binding, column-width and lookup part of the DevExpress-based grid control.
' SetDataSource funnels into SetDataSourceDev, which rebinds the view, applies saved column lists
' and widths, asks the host for widths through the SpaltenbreiteGesucht event, then stretches the
' last visible column to fill leftover space. Per-name and per-type width dictionaries feed
' DevMindestbreite and DevFesteBreite. Boolean and date columns get a computed fixed width that
' the fill and width-request steps leave alone. The fill is recorded in
' _AufgefuellteSpalte/_AufgefuelltUm so it can be undone before being recomputed, and it is re-run
' once after layout through BeginInvoke because panel widths are only final then.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Text
Imports System.ComponentModel
Imports DevExpress.Data
Imports DevExpress.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
	Partial Public Class GridEx
		Inherits ctlBase
		Implements System.ComponentModel.ISupportInitialize

#Region "Public Interface"
#Region "Properties / Members"
		''' <summary>
		''' Uses the current entry count as the key, so styles are stored in the order they were
		''' added; color and style are only copied when they differ from their default value.
		''' </summary>
		Public Sub AddStyle(ByVal FieldName As String, ByVal FieldValue As String, Optional ByVal FontColor As Color = Nothing, Optional ByVal FontStyle As FontStyle = Nothing)
			Dim oCellStyleInfo As clsCellStyle = New clsCellStyle
			With oCellStyleInfo
				.FieldName = FieldName
				.FieldValue = FieldValue
				If FontColor <> Nothing Then .FontColor = FontColor
				If FontStyle <> Nothing Then .FontStyle = FontStyle
			End With
			_CellStyles.Add(_CellStyles.Count, oCellStyleInfo)
		End Sub
		''' <summary>
		''' The grid uses row index -1 for the column header row.
		''' </summary>
		Public Function IsColumnHeaderRow(RowIndex As Integer) As Boolean
			Return RowIndex = -1
		End Function
		''' <summary>
		''' Builds registry key names per registry type, e.g. "Columns" with RegistryType "A" gives
		''' "Columns_A"; a blank type keeps the plain name.
		''' </summary>
		Private Function KeyNameInt(BasisName As String) As String
			If RegistryType.Trim = "" Then Return BasisName
			Return BasisName & "_" & RegistryType
		End Function
		Public Sub ColumnCaptions_Clear()
			ColumnCaptions.Clear()
		End Sub
		''' <summary>
		''' Replaces any existing caption for the name; a blank caption just removes the entry, so
		''' passing "" resets the column to its default header.
		''' </summary>
		Public Sub ColumnCaptions_Set(ColumnName As String, ColumnCaption As String)
			If ColumnCaptions.ContainsKey(ColumnName) Then ColumnCaptions.Remove(ColumnName)
			If ColumnCaption.Trim <> "" Then
				ColumnCaptions.Add(ColumnName, ColumnCaption.Trim)
			End If
		End Sub
		Public Sub FixedColumnWidths_Clear()
			_FixedColumnWidths.Clear()
		End Sub
		Public Sub MinimumColumnWidths_Clear()
			_MinimumColumnWidths.Clear()
		End Sub
		''' <summary>
		''' Same replace-or-remove pattern: a width of 0 or less deletes the override instead of
		''' storing it.
		''' </summary>
		Public Sub FixedColumnWidths_Set(ByVal ColumnName As String, ByVal ColumnWidth As Integer)
			If _FixedColumnWidths.ContainsKey(ColumnName) Then _FixedColumnWidths.Remove(ColumnName)
			If ColumnWidth > 0 Then
				_FixedColumnWidths.Add(ColumnName, ColumnWidth)
			End If
		End Sub
		''' <summary>
		''' Integer functions return 0 for Nothing, so 0 means "no fixed width registered" to
		''' callers.
		''' </summary>
		Public Function GetFixedColumnWidth(ByVal ColumnName As String) As Integer
			If _FixedColumnWidths.ContainsKey(ColumnName) Then
				Return _FixedColumnWidths(ColumnName)
			End If
			Return Nothing
		End Function
		Public Sub MinimumColumnWidths_Set(ByVal ColumnName As String, ByVal ColumnWidth As Integer)
			If _MinimumColumnWidths.ContainsKey(ColumnName) Then _MinimumColumnWidths.Remove(ColumnName)
			If ColumnWidth > 0 Then
				_MinimumColumnWidths.Add(ColumnName, ColumnWidth)
			End If
		End Sub
		Public Function GetMinimumColumnWidths(ByVal ColumnName As String) As Integer
			If _MinimumColumnWidths.ContainsKey(ColumnName) Then
				Return _MinimumColumnWidths(ColumnName)
			End If
			Return Nothing
		End Function
		Public Sub FixedColumnWidthsType_Clear()
			_FixedColumnWidthsType.Clear()
		End Sub
		''' <summary>
		''' Type-based widths apply to every column whose data type matches; a Nothing type is
		''' ignored rather than throwing.
		''' </summary>
		Public Sub FixedColumnWidthsType_Set(ByVal Type As Type, ByVal ColumnWidth As Integer)
			If Type Is Nothing Then Exit Sub
			If _FixedColumnWidthsType.ContainsKey(Type) Then _FixedColumnWidthsType.Remove(Type)
			If ColumnWidth > 0 Then
				_FixedColumnWidthsType.Add(Type, ColumnWidth)
			End If
		End Sub
		Public Function Get_FixedColumnWidthType(ByVal Type As Type) As Integer
			If _FixedColumnWidthsType.ContainsKey(Type) Then
				Return _FixedColumnWidthsType(Type)
			End If
			Return Nothing
		End Function
		Public Sub MinimumColumnWidthsType_Clear()
			_MinimumColumnWidthsType.Clear()
		End Sub
		Public Sub MinimumColumnWidthsType_Set(ByVal Type As Type, ByVal ColumnWidth As Integer)
			If Type Is Nothing Then Exit Sub
			If _MinimumColumnWidthsType.ContainsKey(Type) Then _MinimumColumnWidthsType.Remove(Type)
			If ColumnWidth > 0 Then
				_MinimumColumnWidthsType.Add(Type, ColumnWidth)
			End If
		End Sub
		Public Function Get_MinimumColumnWidthsType(ByVal Type As Type) As Integer
			If _MinimumColumnWidthsType.ContainsKey(Type) Then
				Return _MinimumColumnWidthsType(Type)
			End If
			Return Nothing
		End Function
#End Region

#Region "Methods"
		''' <summary>
		''' Rebuilds the list from scratch on each call; the result is always True.
		''' </summary>
		Public Function SetAllColumns(ByVal AllColumns As Collection) As Boolean
			_AllColumns.Clear()
			For Each xColumn As String In AllColumns
				clsGlobalFunctions.AddItem(_AllColumns, xColumn, True)
			Next
			Return True
		End Function
		Public Sub ResetLastErrorMessage()
			_LastErrorMessage = ""
		End Sub
		''' <summary>
		''' The flag lets callers that already run inside a load, such as
		''' DevAnwenderlayoutGespeichert, skip the loading check; both registry identifiers must be
		''' non-blank for settings to be read.
		''' </summary>
		Private Function CanRestoreColumnProperties(ByVal CancelOnLoadingInProgress As Boolean) As Boolean
			If LoadingInProgress And CancelOnLoadingInProgress Then Return False
			If AppTitle.Trim = "" Then Return False
			If RegistryName.Trim = "" Then Return False
			Return True
		End Function
		Public Function SetStdColumns(ByVal StdColumns As Collection) As Boolean
			_StandardColumns.Clear()
			For Each xColumn As String In StdColumns
				clsGlobalFunctions.AddItem(_StandardColumns, xColumn, True)
			Next
			Return True
		End Function
		''' <summary>
		''' Stores the visible column list as uppercase names joined by "|", always-visible columns
		''' first. With always-visible ["ID"] and VisibleColumns ["Name","Ort"] the saved value is
		''' "ID|NAME|ORT". The list is saved before it is applied, because the two Dev methods
		''' afterwards apply it to the grid.
		''' </summary>
		Public Function SetVisibleColumns(ByVal VisibleColumns As List(Of String)) As Boolean
			Dim sValue As New StringBuilder
			Dim xName As String
			If AppTitle = "" Then Return False
			If RegistryName = "" Then Return False
			For Each xName In AllwaysVisibleColumns
				If sValue.Length > 0 Then sValue.Append("|")
				sValue.Append(xName.Trim.ToUpper)
			Next
			For Each xName In VisibleColumns
				' Skips always-visible names here so they are not written twice.
				If IsAllwaysVisibleColumn(xName) Then Continue For
				If sValue.Length > 0 Then sValue.Append("|")
				sValue.Append(xName.Trim.ToUpper)
			Next
			Registry.Save34uFormSetting(AppTitle, RegistryName, KeyNameInt("Columns"), sValue.ToString)
			DevSpaltenlisteAnwenden()
			DevSpaltenreihenfolgeAnwenden()
			Return True
		End Function
		Public Function ZoomToRow(ByVal RowIndex As Integer) As Boolean
			ZuZeileScrollen(RowIndex)
			Return True
		End Function
		''' <summary>
		''' Clamps the index into the filtered row range (10 filtered rows, index 12 selects row 9;
		''' -3 selects row 0) and then maps it from filtered position to the row number expected by
		''' ZeileAuswaehlen.
		''' </summary>
		Public Function SelectRow(ByVal RowIndex As Integer) As Boolean
			Dim xCount As Integer
			If _ViewDev Is Nothing Then Return False
			xCount = AnzahlZeilenGefiltert
			If xCount <= 0 Then Return False
			If RowIndex > xCount - 1 Then RowIndex = xCount - 1
			If RowIndex < 0 Then RowIndex = 0
			ZeileAuswaehlen(ZeilennummerAusGefilterter(RowIndex), False)
			Return True
		End Function
		''' <summary>
		''' Finds the first row whose field value matches CellValue and selects and scrolls to it.
		''' Guid columns are compared after normalising both sides with FormatGUID_Std, so different
		''' GUID spellings can match. Other types are compared as trimmed, lower-cased text, with
		''' null treated as "". xIndex counts every enumerated row, including rows whose table lacks
		''' the field.
		''' </summary>
		Public Function SelectRow(ByVal ColumnName As String, ByVal CellValue As String) As Boolean
			Dim xFieldName As String
			Dim xFieldType As Type
			Dim xIsGuid As Boolean
			Dim xRowIndex As Integer
			Dim xIndex As Integer
			If _ViewDev Is Nothing Then Return False
			xFieldName = Column_DataBaseFieldName(ColumnName)
			xFieldType = DevSpaltentyp(xFieldName)
			xIsGuid = xFieldType IsNot Nothing AndAlso xFieldType Is GetType(Guid)
			xRowIndex = -1
			xIndex = 0
			For Each xRowView As DataRowView In Zeilen
				If xRowView.Row.Table.Columns.Contains(xFieldName) Then
					If xIsGuid Then
						If clsFunctions.FormatGUID_Std(clsFunctions.NZ(xRowView(xFieldName), "").ToString) = clsFunctions.FormatGUID_Std(CellValue) Then
							xRowIndex = xIndex
							Exit For
						End If
					ElseIf clsFunctions.NZ(xRowView(xFieldName), "").ToString.Trim.ToLower = CellValue.Trim.ToLower Then
						xRowIndex = xIndex
						Exit For
					End If
				End If
				xIndex = xIndex + 1
			Next
			If xRowIndex < 0 Then Return False
			ZeileAuswaehlen(xRowIndex, False)
			ZuZeileScrollen(xRowIndex)
			Return True
		End Function
		Public Function SetDataSource(ByVal oDataTable As DataTable, Optional ByVal LockUpdate As Boolean = True, Optional ByVal UseRegistryValues As Boolean = True) As Boolean
			Return SetDataSourceDev(oDataTable, LockUpdate, UseRegistryValues)
		End Function
		Public Function SetDataSource(ByVal oBindingSource As BindingSource, Optional ByVal LockUpdate As Boolean = True, Optional ByVal UseRegistryValues As Boolean = True) As Boolean
			Return SetDataSourceDev(oBindingSource, LockUpdate, UseRegistryValues)
		End Function
		''' <summary>
		''' Returns the stored spelling of a matching database column, e.g. "kunde" gives "Kunde"
		''' when that column exists; unknown names come back unchanged, and null or blank gives "".
		''' </summary>
		Public Function Column_DataBaseFieldName(ByVal ColumnName As String) As String
			If ColumnName Is Nothing Then Return ""
			If ColumnName.Trim = "" Then Return ""
			For Each xColumn As String In _DataBaseColumns
				If xColumn.ToUpper.Trim = ColumnName.ToUpper.Trim Then Return xColumn
			Next
			Return ColumnName
		End Function
		''' <summary>
		''' Position is counted in the view's visible-column order, not data-source order; any
		''' out-of-range value gives "".
		''' </summary>
		Public Function SpaltennameAnPosition(ByVal Position As Integer) As String
			If Position < 0 Then Return ""
			If _ViewDev Is Nothing Then Return ""
			If Position >= _ViewDev.VisibleColumns.Count Then Return ""
			Return _ViewDev.VisibleColumns(Position).FieldName
		End Function
		Public Function Column_Contains(ByVal ColumnName As String) As Boolean
			If ColumnName Is Nothing Then Return False
			For Each xColumn As String In _DataBaseColumns
				If xColumn.ToUpper.Trim = ColumnName.ToUpper.Trim Then Return True
			Next
			Return False
		End Function
		''' <summary>
		''' Caption priority: user captions, then ColumnCaptions (both matched by trimmed,
		''' case-insensitive name), then SpalteUeberschrift when no header text was passed and it
		''' yields something other than the name itself. The two WGS84 names are kept verbatim, then
		''' a supplied header that differs from the name, and finally clsFunctions.GetColumnHeader
		''' of the name. Example: "Kunde" with no captions and an empty header falls through to
		''' GetColumnHeader("Kunde").
		''' </summary>
		Public Function GetColumnHeaderText(ByVal ColumnName As String, ByVal ColumnHeaderText As String) As String
			Dim xKey As String
			If _ColumnCaptionsUser IsNot Nothing Then
				For Each xKey In _ColumnCaptionsUser.Keys
					If xKey.Trim.ToUpper = ColumnName.Trim.ToUpper Then
						Return _ColumnCaptionsUser(xKey)
					End If
				Next
			End If
			If ColumnCaptions IsNot Nothing Then
				For Each xKey In ColumnCaptions.Keys
					If xKey.Trim.ToUpper = ColumnName.Trim.ToUpper Then
						Return ColumnCaptions(xKey)
					End If
				Next
			End If
			If ColumnHeaderText.Trim = "" Then
				Dim xUeberschriftNachZeile8 As String = SpalteUeberschrift(ColumnName)
				If xUeberschriftNachZeile8.Trim <> "" AndAlso Not String.Equals(xUeberschriftNachZeile8.Trim, ColumnName.Trim, StringComparison.OrdinalIgnoreCase) Then Return xUeberschriftNachZeile8
			End If
			Select Case ColumnName.Trim.ToUpper
				Case "xWGS84".ToUpper
					Return "xWGS84"
				Case "yWGS84".ToUpper
					Return "yWGS84"
			End Select
			If ColumnHeaderText.Trim = "" Then ColumnHeaderText = ColumnName
			' This comparison is case-sensitive, so a header that only differs in case from the
			' name is returned as is.
			If ColumnHeaderText.Trim <> ColumnName.Trim Then Return ColumnHeaderText
			Return clsFunctions.GetColumnHeader(ColumnHeaderText)
		End Function
		''' <summary>
		''' Scrolls the view back to its leftmost horizontal position.
		''' </summary>
		Public Sub BildlaufNachLinks()
			If _ViewDev Is Nothing Then Exit Sub
			_ViewDev.LeftCoord = 0
		End Sub
#End Region
#End Region

#Region "Private / Internal"
		''' <summary>
		''' Rebinds the grid and rebuilds columns in a fixed order. Columns are cleared before the
		''' new source is set and regenerated with PopulateColumns, then set up, then the saved list
		''' and widths are applied when UseRegistryValues is set. Host width requests come next,
		''' then sorting, then filling the remaining width. The horizontal scroll position is read
		''' before rebinding so it can be restored afterwards.
		''' </summary>
		Private Function SetDataSourceDev(ByVal oDataSource As Object, Optional ByVal LockUpdate As Boolean = True, Optional ByVal UseRegistryValues As Boolean = True) As Boolean
			If _GridDev Is Nothing OrElse _ViewDev Is Nothing Then Return False
			Dim aLeftCoord As Integer = _ViewDev.LeftCoord
			' A re-entrant call returns here, before the Try, so the Finally block does not reset
			' the flag or end an update that belongs to the outer call.
			If _LoadingInProgress Then Return False
			Try
				_LoadingInProgress = True
				If LockUpdate Then _ViewDev.BeginUpdate()
				ZellzustaendeLeeren()
				_ViewDev.Columns.Clear()
				_GridDev.DataSource = oDataSource
				_ViewDev.PopulateColumns()
				_RegistryNameGebunden = RegistryName
				DevNachBindungEinrichten()
				If UseRegistryValues Then
					DevSpaltenlisteAnwenden()
					DevSpaltenbreitenAnwenden()
				End If
				DevSpaltenbreitenErfragen()
				DevSortierungAnwenden()
				DevRestbreiteVerteilen()
				UpdateFilterBar()
				Return True
			Catch ex As Exception
				RaiseEvent AddTraceLog("SetDataSourceDev: " & ex.Message)
				Return False
			Finally
				' Runs on success and failure. It ends the batch update begun above and restores a
				' scroll position that was right of 0, then queues a fill pass after layout.
				' Explicit widths are dropped, and post-binding width adjustment is deferred by
				' flag while _Sperrtiefe shows an update lock is still held.
				_LoadingInProgress = False
				If LockUpdate Then _ViewDev.EndUpdate()
				If aLeftCoord > 0 Then _ViewDev.LeftCoord = aLeftCoord
				DevRestbreiteNachLayout()
				_AusdruecklicheBreiten.Clear()
				If _Sperrtiefe > 0 Then
					_BreitenNachEndUpdate = True
				Else
					BreitenNachBindungAnpassen()
				End If
			End Try
		End Function
		''' <summary>
		''' Called once per binding after PopulateColumns, so the snapshot and the reset of
		''' _FesteBreitenGesetzt see the freshly generated columns before font, zebra, grid-line and
		''' column setup run.
		''' </summary>
		Private Sub DevNachBindungEinrichten()
			_IsInit = True
			DevSpaltenSchnappschuss()
			_FesteBreitenGesetzt.Clear()
			DevSchriftAnwenden()
			DevZebraAnwenden()
			DevGitterlinienAnwenden()
			DevSpaltenEinrichten()
		End Sub
		''' <summary>
		''' Without automatic widths every column gets ColumnMinWidth. Otherwise the first hit wins
		''' in this order: fixed width by name, fixed width by data type, minimum by name, minimum
		''' by data type, then ColumnMinWidth. Names are compared trimmed and case-insensitively.
		''' </summary>
		Private Function DevMindestbreite(Feldname As String) As Integer
			If Not IsUseAutoColumnWidths Then Return ColumnMinWidth

			For Each xMinimumColumnWidth As KeyValuePair(Of String, Integer) In _FixedColumnWidths
				If String.Equals(xMinimumColumnWidth.Key.Trim, Feldname.Trim, StringComparison.OrdinalIgnoreCase) Then Return xMinimumColumnWidth.Value
			Next

			Dim xFieldType As Type = DevSpaltentyp(Feldname)
			If xFieldType IsNot Nothing AndAlso _FixedColumnWidthsType.ContainsKey(xFieldType) Then Return _FixedColumnWidthsType(xFieldType)

			For Each xMinimumColumnWidth As KeyValuePair(Of String, Integer) In _MinimumColumnWidths
				If String.Equals(xMinimumColumnWidth.Key.Trim, Feldname.Trim, StringComparison.OrdinalIgnoreCase) Then Return xMinimumColumnWidth.Value
			Next
			If xFieldType IsNot Nothing AndAlso _MinimumColumnWidthsType.ContainsKey(xFieldType) Then Return _MinimumColumnWidthsType(xFieldType)

			Return ColumnMinWidth

		End Function
		''' <summary>
		''' Widens only the last visible column by the unused panel width. Example: panel 800,
		''' columns totalling 650, so the last column grows by 150 and that amount is remembered.
		''' Nothing happens when fill weights exist, in Nie and Verteilt modes, in BeiEinerSpalte
		''' mode with more than one column, or in Immer mode when a user-saved width layout exists
		''' unless Erzwingen is set. It also does nothing when the columns already fill the panel or
		''' the last column has a fixed width.
		''' </summary>
		Private Sub DevRestbreiteVerteilen(Optional ByVal Erzwingen As Boolean = False)
			Dim xUsedWidth As Integer = 0
			Dim xLastColumn As GridColumn = Nothing

			If _ViewDev Is Nothing Then Exit Sub
			If _ViewDev.VisibleColumns.Count = 0 Then Exit Sub
			If _DevFuellgewichte.Count > 0 Then Exit Sub

			Select Case BreiteAusfuellen
				Case eBreiteAusfuellen.Nie
					Exit Sub
				Case eBreiteAusfuellen.BeiEinerSpalte
					If _ViewDev.VisibleColumns.Count > 1 Then Exit Sub
				Case eBreiteAusfuellen.Immer
					If Not Erzwingen Then

						If DevAnwenderlayoutGespeichert() Then
							Exit Sub
						End If

					End If
				Case eBreiteAusfuellen.Verteilt
					Exit Sub
			End Select

			' Undoes the previous fill first so the used width below reflects the real column
			' widths and repeated calls do not keep growing the column.
			DevAuffuellungZuruecknehmen()

			Dim xAvailableWidth As Integer = DevSpaltenflaeche()

			If xAvailableWidth <= 0 Then Exit Sub

			For Each xColumn As GridColumn In _ViewDev.VisibleColumns
				xUsedWidth += xColumn.Width
				xLastColumn = xColumn
			Next
			If xLastColumn Is Nothing Then Exit Sub

			If xUsedWidth >= xAvailableWidth Then Exit Sub
			If DevFesteBreite(xLastColumn.FieldName) > 0 Then Exit Sub

			Dim xVorherAutomatisch As Boolean = _BreitenAutomatisch
			Dim xVorherBreite As Integer = xLastColumn.Width
			' Marks the width change as automatic while it happens; the Finally restores the
			' previous value even if setting Width throws.
			_BreitenAutomatisch = True
			Try
				xLastColumn.Width += (xAvailableWidth - xUsedWidth)
			Finally
				_BreitenAutomatisch = xVorherAutomatisch
			End Try

			_AufgefuellteSpalte = xLastColumn
			_AufgefuelltUm = xLastColumn.Width - xVorherBreite

		End Sub
		''' <summary>
		''' Clears the recorded fill before anything else so it is never undone twice. It then
		''' shrinks the column by the recorded amount, but not below its MinWidth, e.g. 250 wide,
		''' filled by 150, MinWidth 20 gives 100. A column no longer visible is left as is.
		''' </summary>
		Private Sub DevAuffuellungZuruecknehmen()
			Dim xAufgefuellteSpalte As GridColumn = _AufgefuellteSpalte
			Dim xAufgefuelltUm As Integer = _AufgefuelltUm
			_AufgefuellteSpalte = Nothing
			_AufgefuelltUm = 0

			If xAufgefuellteSpalte Is Nothing OrElse xAufgefuelltUm <= 0 Then Exit Sub
			If Not _ViewDev.VisibleColumns.Contains(xAufgefuellteSpalte) Then Exit Sub

			Dim xVorherAutomatisch As Boolean = _BreitenAutomatisch
			_BreitenAutomatisch = True
			Try
				xAufgefuellteSpalte.Width = Math.Max(xAufgefuellteSpalte.Width - xAufgefuelltUm, xAufgefuellteSpalte.MinWidth)
			Finally
				_BreitenAutomatisch = xVorherAutomatisch
			End Try

		End Sub

		''' <summary>
		''' Posts one fill pass to the message loop so it runs after the grid has laid out and panel
		''' widths are current. The flag keeps repeated calls from queuing more than one pass, and
		''' without a window handle nothing is queued.
		''' </summary>
		Private Sub DevRestbreiteNachLayout()
			If _RestbreiteVorgemerkt Then Exit Sub
			If _GridDev Is Nothing OrElse Not _GridDev.IsHandleCreated Then Exit Sub

			_RestbreiteVorgemerkt = True
			_GridDev.BeginInvoke(New MethodInvoker(AddressOf DevRestbreiteNachLayoutAusfuehren))

		End Sub

		''' <summary>
		''' Clears the pending flag first so a later call can queue again. It skips while a load is
		''' running or a pass is already in progress, since width changes made here can cause this
		''' path to be entered again.
		''' </summary>
		Private Sub DevRestbreiteNachLayoutAusfuehren()
			_RestbreiteVorgemerkt = False
			If _ViewDev Is Nothing OrElse _GridDev Is Nothing OrElse _GridDev.IsDisposed Then Exit Sub
			If _LoadingInProgress OrElse _RestbreiteLaeuft Then Exit Sub

			_RestbreiteLaeuft = True
			Try
				DevRestbreiteVerteilen()
			Finally
				_RestbreiteLaeuft = False
			End Try

		End Sub

		''' <summary>
		''' Prefers the column panel width, falling back to the client width, minus the row
		''' indicator, e.g. panel 820 and indicator 20 give 800. The view rectangle is used only
		''' when no usable view info exists.
		''' </summary>
		Private Function DevSpaltenflaeche() As Integer
			Dim xViewInfo As GridViewInfo = TryCast(_ViewDev.GetViewInfo, GridViewInfo)
			If xViewInfo IsNot Nothing Then
				Dim xAvailableWidth As Integer = xViewInfo.ViewRects.ColumnPanel.Width
				If xAvailableWidth <= 0 Then xAvailableWidth = xViewInfo.ViewRects.Client.Width
				If xAvailableWidth > 0 Then Return xAvailableWidth - Math.Max(xViewInfo.ViewRects.IndicatorWidth, 0)
			End If

			Return _ViewDev.ViewRect.Width
		End Function
		Private Function DevKopfbreiteNachName(Feldname As String) As Integer
			If _ViewDev Is Nothing OrElse _GridDev Is Nothing Then Return 0

			Dim xColumn As GridColumn = DevSpalte(Feldname)
			If xColumn Is Nothing Then Return 0
			Return DevKopfbreite(xColumn)
		End Function
		''' <summary>
		''' Header width is the caption measured in the header font plus 28 pixels scaled by DPI,
		''' e.g. at 144 DPI the padding is 42, so a 60-pixel caption needs 102.
		''' </summary>
		Private Function DevKopfbreite(oSpalte As GridColumn) As Integer
			Dim xHeaderFont As Font = _ViewDev.Appearance.HeaderPanel.GetFont
			Dim xPaddingPixel As Integer = CInt(28 * _GridDev.DeviceDpi / 96)
			Dim xHeaderTextWidth As Integer = TextRenderer.MeasureText(oSpalte.GetCaption(), xHeaderFont).Width

			Return xHeaderTextWidth + xPaddingPixel

		End Function
		''' <summary>
		''' True only when users may resize columns, widths are meant to be saved, registry names
		''' are set and a non-blank "ColumnsWidth" value is already stored. It passes False so the
		''' check still works during a load.
		''' </summary>
		Private Function DevAnwenderlayoutGespeichert() As Boolean
			If Not AllowUserResizeColumns Then Return False
			If Not IsSetColumnsWidth Then Return False
			If Not CanRestoreColumnProperties(False) Then Return False

			Return Registry.Get34uFormSetting(AppTitle, RegistryName, KeyNameInt("ColumnsWidth"), "").Trim <> ""
		End Function
		''' <summary>
		''' Asks the host for a width for each visible column that has no fixed width. The event
		''' receives the column's position among visible columns (fixed columns still count toward
		''' it) and the control's client width. A width is applied only when the handler sets
		''' Behandelt and a positive Breite.
		''' </summary>
		Private Sub DevSpaltenbreitenErfragen()
			If _ViewDev Is Nothing Then Exit Sub

			Dim xVisibleAreaWidth As Integer = ClientSize.Width

			If xVisibleAreaWidth <= 0 Then Exit Sub

			Dim iOrderIndex As Integer = 0
			For Each oColumn As GridColumn In DevSichtbareSpalten()
				If DevFesteBreite(oColumn.FieldName) > 0 Then
					iOrderIndex += 1

					Continue For
				End If
				Dim eGetColEventArgs As New SpaltenbreiteEventArgs(iOrderIndex, oColumn.FieldName, xVisibleAreaWidth)
				RaiseEvent SpaltenbreiteGesucht(eGetColEventArgs)
				If eGetColEventArgs.Behandelt Then
					If eGetColEventArgs.Breite > 0 Then
						If oColumn.Width <> eGetColEventArgs.Breite Then
							oColumn.Width = eGetColEventArgs.Breite
						End If
					End If
				End If

				iOrderIndex += 1
			Next

		End Sub
		''' <summary>
		''' A positive result makes a column fixed, and the width request and fill steps then skip
		''' it. Explicit entries in _DevFesteBreiten (trimmed, uppercase key) win, and fill-weighted
		''' columns are never fixed. Boolean and Date columns get their content width plus any icon
		''' width, but never less than their header width. All other types return 0.
		''' </summary>
		Private Function DevFesteBreite(Feldname As String) As Integer
			If _DevFesteBreiten.Count > 0 AndAlso Not String.IsNullOrEmpty(Feldname) Then
				Dim xBreite As Integer = 0
				If _DevFesteBreiten.TryGetValue(Feldname.Trim.ToUpper, xBreite) Then Return xBreite
			End If
			If DevFuellgewicht(Feldname) > 0 Then Return 0

			Dim xFieldType As Type = DevSpaltentyp(Feldname)
			If xFieldType Is Nothing Then Return 0

			If xFieldType Is GetType(Boolean) Then Return Math.Max(cBreiteJaNein + DevSymbolbreite(Feldname), DevKopfbreiteNachName(Feldname))

			If xFieldType Is GetType(Date) Then
				Dim xFormat As String = ""
				If Not _SpaltenFormate.TryGetValue(Feldname, xFormat) Then xFormat = ""
				Return Math.Max(DevDatumsbreite(xFormat) + DevSymbolbreite(Feldname), DevKopfbreiteNachName(Feldname))
			End If

			Return 0

		End Function
		''' <summary>
		''' Adds the image width plus 6 pixels when an image list is registered for the column, e.g.
		''' 16-pixel images need 22; otherwise 0.
		''' </summary>
		Private Function DevSymbolbreite(Feldname As String) As Integer
			If _DevBildlisten.Count = 0 Then Return 0
			If String.IsNullOrEmpty(Feldname) Then Return 0

			Dim xKey As String = Feldname.Trim.ToUpper
			If Not _DevBildlisten.ContainsKey(xKey) Then Return 0

			Dim xBildliste As ImageList = _DevBildlisten(xKey)
			If xBildliste Is Nothing Then Return 0

			Return xBildliste.ImageSize.Width + 2 + 4

		End Function
		''' <summary>
		''' Measures a fixed sample date in the column's format in the row font, falling back to the
		''' control font, and adds 20 pixels. An empty format uses dd/MM/yyyy. A format that makes
		''' ToString throw also falls back to it.
		''' </summary>
		Private Function DevDatumsbreite(Format As String) As Integer
			Dim xFormat As String = Format
			If String.IsNullOrEmpty(xFormat) Then xFormat = "dd/MM/yyyy"
			Dim xSampleDate As Date = New Date(2026, 12, 31, 23, 59, 59)
			Dim xSampleDateString As String

			Try
				xSampleDateString = xSampleDate.ToString(xFormat)
			Catch
				xSampleDateString = xSampleDate.ToString("dd/MM/yyyy")
			End Try

			Dim xFont As Font = Nothing
			If _ViewDev IsNot Nothing AndAlso _ViewDev.Appearance IsNot Nothing Then xFont = _ViewDev.Appearance.Row.Font
			If xFont Is Nothing Then xFont = Me.Font
			If xFont Is Nothing Then Return 0

			Return TextRenderer.MeasureText(xSampleDateString, xFont).Width + 20

		End Function
		''' <summary>
		''' True when the format contains any of H, h, m, s or t: "dd.MM.yyyy HH:mm" gives True,
		''' "dd.MM.yyyy" gives False because uppercase M is not in the set.
		''' </summary>
		Private Shared Function FormatZeigtUhrzeit(Format As String) As Boolean
			If String.IsNullOrEmpty(Format) Then Return False

			Return Format.IndexOfAny("Hhmst".ToCharArray) >= 0

		End Function
		''' <summary>
		''' Applies only non-empty formats that differ from the current string. Date columns get the
		''' DateTime format type so the string is used as a date pattern; all other types get
		''' Custom.
		''' </summary>
		Private Sub DevSpaltenformateAnwenden()
			If _ViewDev Is Nothing Then Exit Sub

			For Each xColumn As GridColumn In _ViewDev.Columns
				Dim xFormat As String = ""
				If Not _SpaltenFormate.TryGetValue(xColumn.FieldName, xFormat) Then
					'Spalte ohne eigenen Formatstring
				Else
					If String.IsNullOrEmpty(xFormat) Then
						' Kein Format
					ElseIf String.Equals(xColumn.DisplayFormat.FormatString, xFormat, StringComparison.Ordinal) Then
						' Format steht bereits
					Else
						Dim xValueType As Type = DevSpaltentyp(xColumn.FieldName)

						If xValueType Is GetType(Date) Then
							xColumn.DisplayFormat.FormatType = FormatType.DateTime
						Else
							xColumn.DisplayFormat.FormatType = FormatType.Custom
						End If
						xColumn.DisplayFormat.FormatString = xFormat
					End If
				End If
			Next
		End Sub

		Private Sub DevRahmenAnwenden()
			If _ViewDev Is Nothing Then Exit Sub

			If _RahmenSichtbar Then
				_ViewDev.BorderStyle = BorderStyles.Simple
			Else
				_ViewDev.BorderStyle = BorderStyles.NoBorder
			End If

		End Sub
		''' <summary>
		''' Writes ShowFooter only when the value actually changes.
		''' </summary>
		Private Sub DevFusszeileAnwenden()
			If _ViewDev Is Nothing Then Exit Sub
			If _ViewDev.OptionsView.ShowFooter = _FusszeileSichtbar Then Exit Sub

			_ViewDev.OptionsView.ShowFooter = _FusszeileSichtbar
		End Sub
		''' <summary>
		''' Draws the default footer first and marks the event handled, then overlays
		''' _Fusszeilentext left-aligned and vertically centred. Horizontal padding is a third of
		''' the font height, at least 1 pixel, e.g. font height 15 gives 5, so a 300-pixel footer
		''' leaves 290 for text. Text that does not fit wraps and is cut with an ellipsis.
		''' </summary>
		Private Sub _ViewDev_CustomDrawFooter(ByVal sender As Object, ByVal e As RowObjectCustomDrawEventArgs) Handles _ViewDev.CustomDrawFooter
			Dim xPaddingHorizontal As Integer

			If e.Bounds.Width <= 0 OrElse e.Bounds.Height <= 0 Then Exit Sub

			e.DefaultDraw()
			e.Handled = True

			If _Fusszeilentext = "" Then Exit Sub

			xPaddingHorizontal = Math.Max(1, CInt(e.Appearance.Font.Height / 3))
			Dim xTextBounds As New Rectangle(e.Bounds.Left + xPaddingHorizontal, e.Bounds.Top, e.Bounds.Width - 2 * xPaddingHorizontal, e.Bounds.Height)
			If xTextBounds.Width <= 0 Then Exit Sub

			With e.Appearance.TextOptions
				.HAlignment = HorzAlignment.Near
				.VAlignment = VertAlignment.Center
				.WordWrap = WordWrap.Wrap
				.Trimming = Trimming.EllipsisCharacter
			End With

			e.Appearance.DrawString(e.Cache, _Fusszeilentext, xTextBounds)

		End Sub
#End Region

#Region "Structures / Classes / Enums"
#End Region

	End Class


End Namespace
