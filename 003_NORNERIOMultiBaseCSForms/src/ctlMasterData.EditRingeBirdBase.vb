' Adds ring-handling, report and single-record edit actions to the master-data grid control. Most
' actions first check Data.Type and the grid selection, then open a dialog or PDF viewer keyed by
' the selected GUID or ID. GetRowIndex and UpdateItem work as a pair: once a record has changed,
' it is reread from the database and written back into its grid row without reloading the whole
' grid. Most lookups go through Column_DataBaseFieldName to turn a database field name into a grid
' column. _App supplies the connection, transaction, title and icons throughout.
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms.BatBase
Imports NORNERIO.MultiBaseCS.Forms.UserControls.Reports
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.RessourcenFiles
Imports System.Windows.Forms

Partial Public Class ctlMasterData
	Inherits System.Windows.Forms.UserControl
#Region "Defines"

#End Region
#Region "MapTools"
#End Region
#Region "Funktionen"
	''' <summary>
	''' Scans the table's Records in order and returns the index of the first record whose key
	''' column matches KeyValue, or -1 if none matches. The match ignores surrounding spaces and
	''' case, so " AbC " finds a key stored as "abc". The index refers to this same Records
	''' collection, which is what UpdateItem indexes into.
	''' </summary>
	Public Function GetRowIndex(KeyValue As String) As Integer
		Dim i As Integer
		Dim intReturn As Integer

		intReturn = -1
		' Linear search: cost grows with the number of records, and Exit For keeps the first match
		' when keys repeat.
		For i = 0 To GridGroupingEx.Table.Records.Count - 1
			If GridGroupingEx.Table.Records(i)(GridGroupingEx.Column_DataBaseFieldName(KeyFieldName)).ToString.Trim.ToLower = KeyValue.Trim.ToLower Then
				intReturn = i
				Exit For
			End If
		Next
		Return intReturn

	End Function
	Private Sub UpdateItem(GUID As String)
		Dim strItem As String
		Dim strField As String = ""
		Dim intRowIndex As Integer
		Dim objMD As clsMasterData
		Dim dsItem As DataSet
		Dim objRecord As Syncfusion.Grouping.Record

		If Me.Data Is Nothing Then Exit Sub
		' An empty key or a key with no grid row leaves the grid untouched.
		If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID) = True Then Exit Sub
		intRowIndex = GetRowIndex(GUID)
		If intRowIndex < 0 Then Exit Sub
		objMD = New clsMasterData(_App)
		With objMD
			.Type = Data.Type
			' Integer keys go into the filter unquoted; every other key type is formatted by
			' FormatGUID for the current OLE DB connection.
			If Data.KeyFieldDataType = System.Type.GetType("System.Int32") Then
				.SQLFilter = Data.DataTableName & "." & Data.KeyFieldName & "=" & GUID
			Else
				.SQLFilter = Data.DataTableName & "." & Data.KeyFieldName & "=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True)
			End If
			' Exclusions are applied after the visible fields, so a field in both lists ends up
			' left out of the dataset.
			For Each strItem In _VisibleFields
				.IsFieldInDataset(strItem) = True
			Next
			For Each strItem In _ExcludeColumns

				.IsFieldInDataset(strItem) = False
			Next
			dsItem = .Dataset
		End With
		If dsItem Is Nothing Then Exit Sub
		' Only exactly one matching row is copied; zero or several rows leave the grid row
		' unchanged.
		If dsItem.Tables(0).Rows.Count <> 1 Then Exit Sub
		objRecord = GridGroupingEx.Table.Records(intRowIndex)
		Try
			If objRecord Is Nothing = False Then
				' Only columns whose mapped name exists in the grid's table descriptor are
				' written. If SetValue fails, the loop stops at that column and earlier columns
				' keep their new values; the message names the failing field.
				For Each objColumn As DataColumn In dsItem.Tables(0).Columns
					strField = GridGroupingEx.Column_DataBaseFieldName(objColumn.ColumnName)
					If GridGroupingEx.TableDescriptor.Columns.Contains(strField) = True Then
						strItem = "100: " & strField
						objRecord.SetValue(strField, dsItem.Tables(0).Rows(0).Item(GridGroupingEx.Column_DataBaseFieldName(objColumn.ColumnName)))
					End If
				Next
			End If
		Catch ex As Exception
			MessageBox.Show(strField & ": " & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try

	End Sub
	''' <summary>
	''' Builds the ring-stock letter for the ring series of the selected rows and shows it in a
	''' non-modal PDF viewer.
	''' </summary>
	Public Sub ShowRingbestandBirdBase()
		Dim objRingserien As List(Of String) = New List(Of String)
		Dim objPDF As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument
		Dim frmPdf As NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF = Nothing

		Cursor.Current = Cursors.WaitCursor
		_App.AddLog(clsEnums.eAction.eOtherLog, "Ringbestandsliste BirdBase anzeigen", "")
		' Collects each Ringserie value once, even when several selected rows share it. With no
		' selection, an empty list is passed on.
		If GridGroupingEx.Table.SelectedRecords.Count > 0 Then
			For Each objSelectedRecord In GridGroupingEx.Table.SelectedRecords
				If objRingserien.Contains(CStr(objSelectedRecord.Record(GridGroupingEx.Column_DataBaseFieldName("Ringserie")))) = False Then
					objRingserien.Add(CStr(objSelectedRecord.Record(GridGroupingEx.Column_DataBaseFieldName("Ringserie"))))
				End If
			Next
		End If
		' Both BriefEditor properties are set here before GetPDFDocument reads them, so they are
		' not taken from an earlier use of BriefEditor.
		BriefEditor.GUID_Beobachter = ""
		BriefEditor.Ringserien = objRingserien
		objPDF = BriefEditor.GetPDFDocument(clsEnums.eBrieftypen.Ringbestandsmeldung)
		frmPdf = New NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
		With frmPdf
			.Text = _App.Version.AppTitle
			.Icon = _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.Report_customer_orders_16)
			.ShowIcon = True
			' The viewer is shown before the document is loaded. Show is non-modal, so the method
			' returns while the viewer stays open.
			.Show()
			.LoadDocument(objPDF)
		End With
		Cursor.Current = Cursors.Default

	End Sub
	''' <summary>
	''' Shows the ring list for the selected observer, but only when that observer's ID_Personentyp
	''' is BirdBase_Beringer.
	''' </summary>
	Public Sub ShowRinglisteBirdBase()
		Dim objPDF As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument
		Dim frmPdf As NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF = Nothing
		Dim strGUIDBeobachter As String = ""
		Dim enumPersonentyp As clsEnums.ePersonentyp
		Dim objBirdBase As clsBirdBaseFunctions

		strGUIDBeobachter = SelectedValues("GUID_Beobachter", "|", False)
		' An empty selection ends the method without any message.
		If strGUIDBeobachter.Trim = "" Then Exit Sub
		' NZ turns a missing observer row or a null type into 0, and that value is then compared
		' with BirdBase_Beringer.
		enumPersonentyp = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Personentyp", "tblBeobachter",
			"GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(strGUIDBeobachter, _App.Database.OLEDBConnection, ",", True),
			_App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0))
		If enumPersonentyp <> clsEnums.ePersonentyp.BirdBase_Beringer Then
			MessageBox.Show("Eine Ringliste kann nur für Beringer angezeigt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If
		Cursor.Current = Cursors.WaitCursor
		objBirdBase = New clsBirdBaseFunctions(_App)
		objPDF = objBirdBase.GetRingliste(strGUIDBeobachter)
		frmPdf = New NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
		With frmPdf
			.Text = _App.Version.AppTitle
			.Icon = _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.Report_customer_orders_16)
			.ShowIcon = True
			.Show()
			.LoadDocument(objPDF)
		End With
		Cursor.Current = Cursors.Default

	End Sub
	''' <summary>
	''' Opens the ring-creation dialog for one ring series, only while the grid lists
	''' BirdBase_Ringserien. The grid is reloaded after the dialog closes, whatever the dialog
	''' result. Callers can pass False to skip the reload and refresh once themselves.
	''' </summary>
	Public Sub EditRingbestandBirdBaseAddRinge(GUID_Ringserie As String, Optional DoRefreshGrid As Boolean = True)
		Dim enumMasterData As eMasterData

		If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ringserie) = True Then Exit Sub
		enumMasterData = Data.Type
		If enumMasterData <> eMasterData.BirdBase_Ringserien Then Exit Sub
		Using objfrmRingbestand As New BirdBase.frmCreateRinge
			With objfrmRingbestand
				.Application = _App
				.GUID_Ringserie = GUID_Ringserie
				.ShowDialog()
				If DoRefreshGrid = True Then
					RefreshGrid(True, True)
				End If
			End With
		End Using
	End Sub
	''' <summary>
	''' Same gate and refresh rule as EditRingbestandBirdBaseAddRinge, but opens the ring-stock
	''' dialog owned by the main window.
	''' </summary>
	Public Sub EditRingbestandBirdBase(GUID_Ringserie As String, Optional DoRefreshGrid As Boolean = True)
		Dim enumMasterData As eMasterData
		If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ringserie) = True Then Exit Sub
		enumMasterData = Data.Type
		If enumMasterData <> eMasterData.BirdBase_Ringserien Then Exit Sub
		Using objfrmRingbestand As New BirdBase.frmRingbestand
			With objfrmRingbestand
				.Application = _App
				.GUID_Ringserie = GUID_Ringserie
				.ShowDialog(_App.System.MainWindow)
				If DoRefreshGrid = True Then
					RefreshGrid(True, True)
				End If
			End With
		End Using
	End Sub
	''' <summary>
	''' Opens the BatBase ring-issue dialog for exactly one selected observer in the Beobachter
	''' list. The grid is not refreshed afterwards.
	''' </summary>
	Public Sub EditRingausgabeBatBase()
		Dim strGUIDBeobachter As String = ""
		Dim enumMasterData As eMasterData

		enumMasterData = Data.Type
		If enumMasterData <> eMasterData.Beobachter Then Exit Sub
		If GridGroupingEx.Table.SelectedRecords.Count <> 1 Then Exit Sub
		strGUIDBeobachter = GridGroupingEx.Table.SelectedRecords(0).Record.GetValue(GridGroupingEx.Column_DataBaseFieldName("GUID_Beobachter")).ToString
		If strGUIDBeobachter.Trim = "" Then Exit Sub
		Using objfrmRingausgabe As New BatBase.frmRingausgabe
			With objfrmRingausgabe
				.Application = _App
				.GUID_Beobachter = strGUIDBeobachter
				.ShowDialog()
			End With
		End Using

	End Sub
	''' <summary>
	''' Opens the BirdBase ring-issue dialog from either list. From the observer list it is preset
	''' with the observer; from the ring-series list it is preset with the series, and the other
	''' GUID stays empty.
	''' </summary>
	Public Sub EditRingausgabeBirdBase()
		Dim strGUID As String
		Dim enumMasterData As eMasterData

		enumMasterData = Data.Type
		Select Case enumMasterData
			Case eMasterData.Beobachter
				If GridGroupingEx.Table.SelectedRecords.Count <> 1 Then Exit Sub
				strGUID = GridGroupingEx.Table.SelectedRecords(0).Record.GetValue(GridGroupingEx.Column_DataBaseFieldName("GUID_Beobachter")).ToString
				If strGUID.Trim = "" Then Exit Sub
				' The count is 0 unless the observer is a ringer whose Zentrale is one of the home
				' centrals. Only the observer path applies this check; the ring-series path does
				' not.
				If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter",
											  "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(strGUID, _App.Database.OLEDBConnection, ",", True) & " AND ID_Personentyp=" & CInt(clsEnums.ePersonentyp.BirdBase_Beringer) & " AND Zentrale IN (" & _App.NetObjects.BirdBaseZentralen.HomeZentraleInSQL & ")", 0) = 0 Then
					MessageBox.Show("Ringe können nur an Beringer der Heimatzentrale herausgegeben werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Sub
				End If
				Using objfrmRingausgabe As New BirdBase.frmRingausgabe
					With objfrmRingausgabe
						.Application = _App
						.Init_GUID_Beobachter = strGUID
						.Init_GUID_Ringserie = ""
						.ShowDialog()
					End With
				End Using
			Case eMasterData.BirdBase_Ringserien
				If GridGroupingEx.Table.SelectedRecords.Count <> 1 Then Exit Sub
				strGUID = GridGroupingEx.Table.SelectedRecords(0).Record.GetValue(GridGroupingEx.Column_DataBaseFieldName("GUID_Ringserie")).ToString
				If strGUID.Trim = "" Then Exit Sub
				Using objfrmRingausgabe As New BirdBase.frmRingausgabe
					With objfrmRingausgabe
						.Application = _App
						.Init_GUID_Beobachter = ""
						.Init_GUID_Ringserie = strGUID
						.ShowDialog()
					End With
				End Using
		End Select

	End Sub
	''' <summary>
	''' Edits the user-defined species name of the single selected species, saves it to tblArten,
	''' then refreshes the row and raises ItemChanged.
	''' </summary>
	Sub EditArtUser()
		Dim strArtUser As String
		Dim ID_Art As Integer = 0
		Dim frmInput As Standard.Components.Forms.frmInput

		If GridGroupingEx.Table.SelectedRecords.Count <> 1 Then Exit Sub
		' A non-numeric or zero ID_Art ends the method silently.
		If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GridGroupingEx.Table.SelectedRecords(0).Record.GetValue(GridGroupingEx.Column_DataBaseFieldName("ID_Art"))) = False Then Exit Sub
		ID_Art = CInt(GridGroupingEx.Table.SelectedRecords(0).Record.GetValue(GridGroupingEx.Column_DataBaseFieldName("ID_Art")))
		If ID_Art = 0 Then Exit Sub
		' The current value is read from the database, not from the grid; a null becomes "".
		strArtUser = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Art_User", "tblArten", "ID_Art=" & ID_Art, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "")
		frmInput = New Standard.Components.Forms.frmInput
		With frmInput
			.Type = 1
			.IsHeaderVisible = True
			.HeaderText = "Benutzerdefinierte Artbezeichnung"
			.Title = _App.Version.AppTitle
			.Value = strArtUser
			If .ShowDialog() = Windows.Forms.DialogResult.OK Then
				' Values are compared after trimming, so a change that only adds or removes
				' surrounding spaces writes nothing.
				If strArtUser.Trim <> .Value.Trim Then
					_App.Database.Execute("UPDATE tblArten SET Art_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(.Value, True, True, , _App.Database.DBMS) & " WHERE ID_Art=" & ID_Art)
					' The grid cell is set straight away, before UpdateItem rereads the whole row
					' from the database.
					GridGroupingEx.Table.SelectedRecords(0).Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("Artbezeichnung (Benutzer)"), .Value)
					' set aside: the name-list types and their combo-box caches below are from another program version;
					' this version has neither, so no cache is rebuilt here.
					' Select Case Data.Type
					' Case eMasterData.Arten, eMasterData.ArtenBirdBase
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Arten)
					' Case eMasterData.Arten_Deutsch
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.NameDeutsch)
					' Case eMasterData.Arten_Englisch
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.NameEnglisch)
					' Case eMasterData.Arten_Franzosisch
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.NameFranzáusisch)
					' Case eMasterData.Arten_Italienisch
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.NameItalienisch)
					' Case eMasterData.Arten_Spanisch
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.NameSpanisch)
					' Case eMasterData.Artschlüssel1950_2008
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Artschlüssel1950_2008)
					' Case eMasterData.Artschlüssel2008_heute
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Artschlüssel2008_heute)
					' Case eMasterData.BTO_2012
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Artschlüssel2012)
					' Case eMasterData.ZentraleArtlisten
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Arten)
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.NameDeutsch)
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.NameEnglisch)
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.NameFranzáusisch)
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.NameItalienisch)
					' _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.NameSpanisch)
					' End Select
					' Passes the integer ID as the key, which takes the unquoted Int32 filter
					' branch in UpdateItem.
					UpdateItem(ID_Art)
					RaiseEvent ItemChanged("", ID_Art)
				End If
			End If

		End With
		' Runs on every path after the dialog, whether or not anything was saved.
		frmInput.Dispose()
	End Sub
	''' <summary>
	''' Bulk edit for the selected users. The first Select Case only gates access; the second does
	''' the work.
	''' </summary>
	Public Sub EditSelectedItemsBulk()
		Dim enumMasterData As eMasterData

		enumMasterData = Data.Type
		Select Case enumMasterData
			Case eMasterData.User
				' Bulk edit exists only for the user list, and only the Datenbankadministrator may use it.
				If _App.User.UserGroup <> clsEnums.eUserGroup.DatenbankAdmin_4 Then
					Exit Sub
				End If
			Case Else
				Exit Sub
		End Select
		If GridGroupingEx.Table.SelectedRecords.Count = 0 Then Exit Sub
		Cursor.Current = Cursors.WaitCursor
		' Lets the wait cursor appear before the dialog is built.
		System.Windows.Forms.Application.DoEvents()

		Select Case Data.Type
			Case eMasterData.User
				_EditDataUser = New frmEditDataUser
				With _EditDataUser
					.Application = _App
					' Passes the GUID_User values of all selected rows to the dialog at once.
					.GUID_User = GridGroupingEx.SelectedValuesList(GridGroupingEx.Column_DataBaseFieldName("GUID_User"))
					' The cursor is reset before ShowDialog so the modal dialog does not open
					' under the wait cursor.
					Cursor.Current = Cursors.Default
					.ShowDialog()
				End With
				' The field is cleared after disposal so later code finds no leftover dialog.
				_EditDataUser?.Dispose()
				_EditDataUser = Nothing
		End Select
		Cursor.Current = Cursors.Default

	End Sub
	''' <summary>
	''' Raises ShowInGMapMap with the ID_GeographicItem values of the selected rows. This happens
	''' only for the GeographischeEinheiten list, and only when that list is not empty.
	''' </summary>
	Public Sub ShowSelectedItemsInMap()
		Dim lstGeographicItems As List(Of String)

		If Me.Type(Nothing) <> eMasterData.GeographischeEinheiten Then Exit Sub
		If GridGroupingEx.Table.SelectedRecords.Count = 0 Then Exit Sub
		' This column name is used as written, without the Column_DataBaseFieldName mapping.
		lstGeographicItems = GridGroupingEx.SelectedValuesList("ID_GeographicItem")
		If lstGeographicItems.Count = 0 Then Exit Sub
		RaiseEvent ShowInGMapMap(lstGeographicItems)

	End Sub

#End Region


End Class
