' Exports a set of observation records, chosen by their GUIDs, into one table of an Access
' database file, with one column per configured shape field. A caller sets Properties, FileName
' and Observations, calls StartExport to reset the counters and create the in-memory table and
' progress dialog, and then calls DoExport. DoExport builds the columns through
' AddFieldsToDataTable, loads the observations in batches of GUIDs and hands each batch to
' AddDatasetToDataTable. That method filters rows by usage, coarsens and reprojects coordinates,
' and fills one export row for each kept record. StopExport then writes the table, or on cancel
' only tears down the progress display. Cancellation travels through the shared WorkState, which
' the dialog's cancel handler sets and both loops poll.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DotSpatial.Data
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports NetTopologySuite.Geometries

''' <summary>
''' Holds the state of one export run at a time. StartExport accepts a run only while WorkState is
''' NoWork, and every return path of DoExport sets WorkState back to NoWork, so the same instance
''' can be reused for a later run.
''' </summary>
Friend Class clsExport_MDB_Beobachtungen
	''' <summary>
	''' Name of the table that StopExport writes into the Access file, either as a new table or
	''' appended, depending on Properties.IsAppendDatabase.
	''' </summary>
	Private Const cTableName As String = "Beobachtungen"
	Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

	''' <summary>
	''' Shown by StartExport when Observations is empty, unless Application.TestLauf is True.
	''' </summary>
	Private Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."

	Private _FileName As String = ""
	''' <summary>
	''' Dataset type requested from clsBeobachtungen. AddFieldsToDataTable resets it to
	''' AufnahmeDetails_Shape and switches it to Vogelzug_Shape when a Vogelzug_Kopfdaten field or a
	''' technical xCenter/yCenter field is exported. DoExport passes it on for every batch, and
	''' AddDatasetToDataTable decodes place geometry only for Vogelzug_Shape.
	''' </summary>
	Private _DatasetType As clsBeobachtungen.eDatasetTyp = clsBeobachtungen.eDatasetTyp.AufnahmeDetails_Shape
	''' <summary>
	''' Export identifier, trimmed by its setter. AddGUIDsDatenToExport receives it after each
	''' batch, together with the GUID_Daten of that batch's kept rows.
	''' </summary>
	Private _GUID_Export As String = ""
	''' <summary>
	''' Filled lazily by the ValidAsciiCodes property on first access.
	''' </summary>
	Private _ValidAsciiCodes As List(Of Integer) = Nothing
	''' <summary>
	''' Column names of string fields whose FieldLength is 0, collected by AddFieldsToDataTable and
	''' handed to DataTableToAccessFile as its memo column list.
	''' </summary>
	Private _MemoColumns As List(Of String) = Nothing

	''' <summary>
	''' In-memory result table. StartExport creates it, AddFieldsToDataTable adds the columns,
	''' AddDatasetToDataTable adds the rows and StopExport writes it, so StartExport must run before
	''' DoExport.
	''' </summary>
	Private _DataTable_Export As DataTable

	''' <summary>
	''' StartExport sets _NumToWork from Observations.Count and resets the other counters to zero.
	''' AddDatasetToDataTable raises them once per source row. A row counts in at most one of
	''' NumNoUsage and NumNoReproject, and only rows that reach the export table count in
	''' NumWorkDone.
	''' </summary>
	Private _NumToWork As Integer = 0
	Private _NumWorkDone As Integer = 0
	Private _NumNoUsage As Integer = 0
	Private _NumNoReproject As Integer = 0
	Private _NumUseHerausgabe As Integer = 0

	''' <summary>
	''' Raster flags set by AddFieldsToDataTable from the exported field names. MTB, MTBQ and Raster
	''' set the TK25 flag; LAEACellCode, LAEACellName and LAEARaster set the LAEA flag;
	''' LAEA1CellCode and LAEA1CellName set the LAEA1 flag. CheckDatasetRasters receives all three
	''' for every batch.
	''' </summary>
	Private _Check_TK25 As Boolean = False
	Private _Check_LAEA As Boolean = False
	Private _Check_LAEA1 As Boolean = False
	''' <summary>
	''' True when an xCenter or yCenter field is exported. AddDatasetToDataTable then decodes the
	''' place geometry from Ort_WKB for each row, which the center fields read.
	''' </summary>
	Private _GetOrtCenter As Boolean = False

	''' <summary>
	''' Running count of source rows visited across all batches, including rows that are later
	''' skipped. StartExport does not reset it.
	''' </summary>
	Private _Count As Integer = 0

	''' <summary>
	''' Scheduled if work is done
	''' </summary>
	Public Event WorkDone()
	''' <summary>
	''' Scheduled if work is canceled
	''' </summary>
	Public Event WorkCanceled()

	''' <summary>
	''' Exists only when ShowProgress was True at StartExport. Its CancelClicked and Progress events
	''' are handled in the Progress region, and StopExport closes, disposes and clears it.
	''' </summary>
	Private WithEvents _Progress As NORNERIO.Standard.Components.Forms.frmProgress


#Region "Properties"
	''' <summary>
	''' EPSG-Code for refferenced Reproject
	''' </summary>
	Public Property EPSG() As Integer = 4326
	''' <summary>
	''' Show progressdialog
	''' </summary>
	Public Property ShowProgress() As Boolean = True
	''' <summary>
	''' Exportproperties
	''' </summary>
	Public Property Properties() As clsExport_MDB_Beobachtungen_Properties = Nothing
	''' <summary>
	''' Base-Application
	''' </summary>
	Public ReadOnly Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing

	''' <summary>
	''' Beobachtungsids
	''' </summary>
	Public Property Observations() As clsGUIDCollection = Nothing

	''' <summary>
	''' State
	''' </summary>
	Public Property WorkState() As clsEnums.eExportState = clsEnums.eExportState.NoWork


#End Region

#Region "Private properties"
	''' <summary>
	''' Ascii-Codes for validate the Beobachtungsname
	''' </summary>
	Private ReadOnly Property ValidAsciiCodes() As List(Of Integer)
		Get
			' Built on first access and reused afterwards: the integers 32 through 255, which is
			' 224 values covering every code from the space character upward.
			If _ValidAsciiCodes Is Nothing Then
				_ValidAsciiCodes = New List(Of Integer)
				For i As Integer = 32 To 255
					_ValidAsciiCodes.Add(i)
				Next
			End If

			Return _ValidAsciiCodes
		End Get
	End Property
#End Region

#Region "Public properties"
	Public Property GUID_Export() As String
		Get
			Return _GUID_Export
		End Get
		Set(ByVal value As String)
			' Whitespace at both ends is removed; assigning Nothing raises an exception because
			' Trim is called on the value.
			_GUID_Export = value.Trim()
		End Set
	End Property


	''' <summary>
	''' Name of Exportfile
	''' </summary>
	Public Property FileName() As String
		Get
			Return _FileName
		End Get
		Set(ByVal value As String)
			' Trimmed on assignment. StopExport uses this path as the target Access file.
			_FileName = value.Trim()
		End Set
	End Property


	''' <summary>
	''' Number of Dsatasets to Work
	''' </summary>
	Public ReadOnly Property NumToWork() As Integer
		Get
			Return _NumToWork
		End Get
	End Property

	''' <summary>
	''' Number of Dsatasets were proceed
	''' </summary>
	Public ReadOnly Property NumWorkDone() As Integer
		Get
			' Counts rows added to the export table, not observation GUIDs. Rows skipped for
			' missing GUID_Daten, usage or reprojection are not counted here.
			Return _NumWorkDone
		End Get
	End Property

	''' <summary>
	''' Number of Dsatasets with No usage-Info
	''' </summary>
	Public ReadOnly Property NumNoUsage() As Integer
		Get
			Return _NumNoUsage
		End Get
	End Property


	''' <summary>
	''' Number of Dsatasets with No reproject-Info
	''' </summary>
	Public ReadOnly Property NumNoReproject() As Integer
		Get
			Return _NumNoReproject
		End Get
	End Property

	''' <summary>
	''' Number of Dsatasets with Herausgobegenauigkeit
	''' </summary>
	Public ReadOnly Property NumUseHerausgabe() As Integer
		Get
			Return _NumUseHerausgabe
		End Get
	End Property
#End Region


#Region "Methods"
	''' <summary>
	''' Constructor
	''' </summary>
	''' <param name="Application"></param>
	''' <remarks></remarks>
	Public Sub New(ByVal Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
		' The read-only Application property is set through its backing field before Observations
		' is created, because the clsGUIDCollection constructor receives Me.Application.
		Me._Application = Application
		Observations = New clsGUIDCollection(Me.Application)
	End Sub

	''' <summary>
	''' Start Export
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function StartExport() As Boolean
		' A run that is in progress or awaiting cancellation blocks a new start; the method
		' returns False and leaves the counters untouched.
		If Me.WorkState <> clsEnums.eExportState.NoWork Then Return False

		' The counters are reset before the empty check, so they all read zero after a rejected
		' empty run.
		_NumToWork = Observations.Count
		_NumWorkDone = 0
		_NumNoUsage = 0
		_NumNoReproject = 0
		_NumUseHerausgabe = 0

		' The raster and center flags are cleared here and set again by AddFieldsToDataTable when
		' DoExport runs.
		_Check_TK25 = False
		_Check_LAEA = False
		_Check_LAEA1 = False
		_GetOrtCenter = False

		If _NumToWork = 0 Then
			' No dialog appears in test mode, but the return value is False either way, so callers
			' must not go on to DoExport.
			If Application.TestLauf = False Then System.Windows.Forms.MessageBox.Show(cMsgNoDataForExport, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return False
		Else
			'For Win7-Taskbar
			TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Indeterminate, Application.System.MainWindow.Handle)
			' A fresh table for every run, so columns and rows of an earlier run are not carried
			' over; AddFieldsToDataTable adds its columns to this empty table.
			_DataTable_Export = New DataTable

			If ShowProgress Then
				_Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
				With _Progress
					.AllowCancel = True
					.Title = Application.Version.AppTitle
					.MinValue = 0
					' Two steps are budgeted per observation: DoExport steps once per GUID, and
					' AddDatasetToDataTable steps once per source row. For example, 50 GUIDs that
					' load 50 rows move the bar from 0 to 100.
					.MaxValue = NumToWork * 2
					.Value = 0
					.Increment = 1
					.InfoText = "Beobachtungen werden exportiert... Bitte warten..."
					.Show(Application.System.MainWindow)
					.Refresh()
				End With

				' Lets the dialog paint before the long DoExport work starts on the same thread.
				System.Windows.Forms.Application.DoEvents()
			End If


			'For Win7-Taskbar
			TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, Application.System.MainWindow.Handle)
			' True only means the run is prepared; the caller still has to call DoExport.
			Return True
		End If

	End Function

	''' <summary>
	''' Stop Export
	''' </summary>
	''' <param name="DeleteFile">Delete File</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean
		' With DeleteFile True, as on cancel or when a batch cannot be loaded, the Access write is
		' skipped and only the dialog and taskbar are reset; no file is written or removed here.
		If Not DeleteFile Then
			'Progress
			If _Progress IsNot Nothing Then
				_Progress.InfoText = "Access-Datenbank wird geschrieben... Bitte warten..."
				_Progress.Refresh()
			End If

			' Pumps messages so the new info text is visible during the write, which runs on the
			' calling thread.
			System.Windows.Forms.Application.DoEvents()
			' Writes the whole collected table into table cTableName of FileName. Properties must
			' be set, since IsAppendDatabase is read here.
			Application.NetObjects.Access.DataTableToAccessFile(_DataTable_Export, Me._FileName, cTableName, Nothing, _MemoColumns, Properties.IsAppendDatabase)
		End If

		'End Progress
		If _Progress IsNot Nothing Then _Progress.CloseProgress() : _Progress.Dispose() : _Progress = Nothing

		'For Win7-Taskbar
		TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Application.System.MainWindow.Handle)
		System.Windows.Forms.Application.DoEvents()

		Return True
	End Function

	''' <summary>
	''' Prepare Export (Add Fields to Datatable)
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function AddFieldsToDataTable() As Boolean
		'Daten für die Standardfelder aktualisieren
		Me.Properties.ShapeFieldList.RefreshFieldNames()

		'Feldart des Datasets und Columns-Headlines bestimmen:
		_DatasetType = clsBeobachtungen.eDatasetTyp.AufnahmeDetails_Shape
		' A new list per run, so memo names from an earlier run are dropped.
		_MemoColumns = New List(Of String)

		'Durchlaufen der Liste um die einzelnen Columns zu definieren
		For i As Integer = 0 To Me.Properties.ShapeFieldList.Count - 1
			'prüfen ob Standardfeld oder Sichtbar
			If Me.Properties.ShapeFieldList(i).IsStandardField = False And Me.Properties.ShapeFieldList(i).IsVisible = False Then Continue For

			'Prüfen ob eine Vogelzug-Kopfdaten dabei sind, sobald das eine ist auf Vogelzug-Artdaten setzten
			If Me.Properties.ShapeFieldList(i).DataSourceType = clsShapeField.eDataSourceType.Vogelzug_Kopfdaten Then _DatasetType = clsBeobachtungen.eDatasetTyp.Vogelzug_Shape
			If Me.Properties.ShapeFieldList(i).DataSourceType = clsShapeField.eDataSourceType.TechnischeDaten Then
				'Beim Datenfeld prüfen ob X bzw. Y enthalten ist, dann auf? setzen
				If Me.Properties.ShapeFieldList(i).FieldName.Trim.ToLower = "xCenter".Trim.ToLower Then _DatasetType = clsBeobachtungen.eDatasetTyp.Vogelzug_Shape
				If Me.Properties.ShapeFieldList(i).FieldName.Trim.ToLower = "yCenter".Trim.ToLower Then _DatasetType = clsBeobachtungen.eDatasetTyp.Vogelzug_Shape
			End If

			'Spalte der DataTable_Export hinzufügen
			_DataTable_Export.Columns.Add(Me.Properties.ShapeFieldList(i).DataTableColumn("", Nothing))
			'Feld merken, wenn Memofeld
			If Me.Properties.ShapeFieldList(i).FieldDataType = clsShapeField.eFieldDataType.String AndAlso Me.Properties.ShapeFieldList(i).FieldLength = 0 Then
				' DataTableColumn is called a second time only to read the column name. A string
				' field with FieldLength 0 is listed as a memo column under that name.
				_MemoColumns.Add(Me.Properties.ShapeFieldList(i).DataTableColumn("", Nothing).ColumnName)
			End If

			' Names are compared trimmed and lower-cased, so "LAEACellCode " and "laeacellcode"
			' both set _Check_LAEA. xCenter and yCenter set _GetOrtCenter whatever their data
			' source type is.
			Select Case Me.Properties.ShapeFieldList(i).FieldName.Trim.ToLower
				Case "LAEACellCode".ToLower, "LAEACellName".ToLower, "LAEARaster".ToLower
					_Check_LAEA = True
				Case "LAEA1CellCode".ToLower, "LAEA1CellName".ToLower
					_Check_LAEA1 = True
				Case "MTB".ToLower, "MTBQ".ToLower, "Raster".ToLower
					_Check_TK25 = True
				Case "xCenter".ToLower, "yCenter".ToLower
					_GetOrtCenter = True
			End Select
		Next

		' Always returns True, and DoExport does not read the result.
		Return True
	End Function

	''' <summary>
	''' Add Dataset to DataTableExport
	''' </summary>
	''' <param name="oBeobachtungen">Dataset from BaseClass</param>
	''' <returns>True for OK, False for cancel</returns>
	''' <remarks></remarks>
	Private Function AddDatasetToDataTable(ByVal oBeobachtungen As clsBeobachtungen) As Boolean
		' Processes one batch. For each source row it applies, in order: the GUID check, the usage
		' filter, coarsening by release accuracy, the cancel check, raster snapping, raster text
		' truncation, reprojection and field mapping, then adds the row. It returns False only
		' when the data set is Nothing or the run was cancelled, and in both cases
		' StopExport(True) has already run and WorkState is NoWork.
		Dim oOrtShape As clsOrtShapeDatas = Nothing
		Dim ds As System.Data.DataSet
		Dim dsOrt As System.Data.DataSet = Nothing

		Dim PointGeometry As NetTopologySuite.Geometries.Geometry
		Dim Geometry As NetTopologySuite.Geometries.Geometry = Nothing

		Dim OrtRow As DataRow = Nothing
		Dim Feld As NORNERIO.MultiBaseCS.BaseClasses.clsShapeField = Nothing

		' Cache key for dsOrt. The place data set is reloaded only when a row's GUID_Ort differs
		' from the last one. DoExport orders each batch by GUID_Ort, so consecutive rows of one
		' place share a single load; the cache is local and starts empty for every batch.
		Dim sCurrentOrtGUID As String = ""

		Dim dr As DataRow
		Dim RasterItem As NORNERIO.Standard.GIS.clsRasterItem
		Dim RasterRowNumber As Integer = 0
		Dim RasterPoint As NetTopologySuite.Geometries.Coordinate

		Dim sGUID_Daten As String
		Dim sGUID_Ort As String
		Dim sValue As String
		Dim ArtNr As Integer
		Dim Herausgabegenauigkeit As Integer
		Dim MaxLength As Integer
		Dim ID_Verwendung As Integer
		Dim x As Double
		Dim y As Double
		Dim iziel As Integer
		Dim Datum As Date?

		' Collects the GUID_Daten of rows that passed every filter. After the loop these go to
		' AddGUIDsDatenToExport, so skipped rows are not recorded for the export.
		Dim GUIDsDaten As New List(Of String)

		ds = oBeobachtungen.Dataset

		' A Nothing data set ends the run through StopExport(True) without raising WorkCanceled,
		' so callers see only the False result.
		If ds Is Nothing Then
			StopExport(True)
			Me.WorkState = clsEnums.eExportState.NoWork
			Return False
		End If

		'Prepare Raster for export
		Application.NetObjects.Functions.CheckDatasetRasters(ds, _Check_TK25, _Check_LAEA, _Check_LAEA1)

		For Each dr In ds.Tables(0).Rows
			' One step per source row, taken before any skip, so skipped rows also advance the
			' bar.
			If _Progress IsNot Nothing Then _Progress.PerformStep()

			' Cleared for every row, so xCenter and yCenter of a row without place geometry become
			' DBNull instead of repeating the previous row's values.
			Geometry = Nothing

			_Count = _Count + 1

			'New row with generic data
			Dim row As DataRow = _DataTable_Export.NewRow()

			' Rows without GUID_Daten are dropped without counting in any counter.
			If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("GUID_Daten"), "").ToString = "" Then
				Continue For
			End If

			sGUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("GUID_Daten"), "").ToString
			sGUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("GUID_Ort"), "").ToString
			ArtNr = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Art"), 0)
			' Coordinates come from xWGS84 and yWGS84, with null read as 0. They stay in WGS84
			' through raster snapping, which queries with the WGS84 definition, and are
			' reprojected only afterwards.
			x = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("xWGS84"), 0))
			y = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("yWGS84"), 0))
			Herausgabegenauigkeit = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Herausgabegenauigkeit"), 0)
			iziel = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Toleranz"), 1)


			'bestimmen der Verwendung
			ID_Verwendung = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Verwendung"), 0)
			' Usage falls back in three steps: the row's own ID_Verwendung, then the species
			' default for Application.System.Bundesland, then 1. Herausgabegenauigkeit uses the
			' same fallback just below.
			If ID_Verwendung = 0 Then ID_Verwendung = Application.NetObjects.ArtData.ArtDataVerwendung(ArtNr).Get_ID_Verwendung(Application.System.Bundesland)
			'Standard von Verwendung "Ohne"=1
			If ID_Verwendung = 0 Then ID_Verwendung = 1

			'bestimmen der default-Herausgabegenauigkeit
			If Herausgabegenauigkeit = 0 Then Herausgabegenauigkeit = Application.NetObjects.ArtData.ArtDataHerausgabe(ArtNr).Get_ID_Herausgabegenauigkeit(Application.System.Bundesland)
			'Standard von Herausgabegenauigkeit =1
			If Herausgabegenauigkeit = 0 Then Herausgabegenauigkeit = 1

			'Prüfen der Verwendung
			If Me.Properties.IsUseVerwendung = True Then
				' Applies only when IsUseVerwendung is set. OhneEinschraenkung rows are always
				' skipped, nach_Genehmigung rows are skipped unless IsExportBehoerdenintern is
				' set, and selektiv or any other value passes. Each skip adds one to NumNoUsage;
				' anonymisiert rows pass, and their text fields are replaced later.
				Select Case ID_Verwendung
					'nicht zum Export
					Case clsEnums.eVerwendung.OhneEinschraenkung
						_NumNoUsage = _NumNoUsage + 1
						Continue For
					'nur wenn behördeninterner Export
					Case clsEnums.eVerwendung.nach_Genehmigung
						If Properties.IsExportBehoerdenintern = False Then
							_NumNoUsage = _NumNoUsage + 1
							Continue For
						End If
					'immer exportieren
					Case clsEnums.eVerwendung.selektiv
				End Select
			End If


			'welche Herausgabegenauigkeit.....welches Raster
			iziel = 1
			' iziel is the raster level the coordinate is coarsened to. It stays 1, meaning the
			' exact point, unless IsUseHerausgabe is set and the row's Herausgabegenauigkeit is
			' larger. For example, Herausgabegenauigkeit 3 gives iziel 3 and adds one to
			' NumUseHerausgabe, while a value of 1 changes nothing.
			If Me.Properties.IsUseHerausgabe = True Then
				'Herausgabe-Einstellung berücksichtigen
				If Herausgabegenauigkeit > iziel Then
					iziel = Herausgabegenauigkeit
					_NumUseHerausgabe += 1
				End If
			End If

			'If the Process was canceled return on this Place
			If Me.WorkState = clsEnums.eExportState.CancelQuestioned Then
				' Cancel is polled once per row at this point, after the usage filter, so rows
				' skipped above do not reach the check. StopExport(True) drops the collected table
				' without writing it.
				StopExport(True)
				Me.WorkState = clsEnums.eExportState.NoWork
				RaiseEvent WorkCanceled()
				Return False
			End If


			'Bestimmen des Rasterlayers
			If iziel > 1 Then
				' The grid item depends on the target system: EPSG 3035 uses the LAEA 10 grid, and
				' every other code uses the TK25 grid. Both are queried with the still-WGS84
				' coordinate.
				Select Case Me.EPSG
					Case 3035
						'Standard-Abfrage
						RasterItem = Application.NetObjects.GISFunctions.GetLAEA10Item(x, y, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84)
					Case Else
						'Standard-Abfrage
						RasterItem = Application.NetObjects.GISFunctions.GetTK25Item(x, y, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84)
				End Select
				' When no raster item is returned, x and y are left unchanged and the point is
				' exported without snapping.
				If RasterItem IsNot Nothing Then
					' Maps iziel to the level index passed to GetRasterValue: 2→5, 3→4, 4→3, 5→2,
					' 6 or 7→1, 8 or 9→0. For example, iziel 3 asks for level 4, labelled MTB, and
					' the returned row number then selects the cell whose center is taken.
					Select Case iziel
						Case 2
							RasterRowNumber = RasterItem.GetRasterValue(x, y, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84, 5, 1) 'MTBQ
						Case 3
							RasterRowNumber = RasterItem.GetRasterValue(x, y, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84, 4, 1) 'MTB
						Case 4
							RasterRowNumber = RasterItem.GetRasterValue(x, y, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84, 3, 1) 'TK_25
						Case 5
							RasterRowNumber = RasterItem.GetRasterValue(x, y, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84, 2, 1) 'Lamberts_10
						Case 6, 7
							RasterRowNumber = RasterItem.GetRasterValue(x, y, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84, 1, 1) 'Lamberts_1
						Case 8, 9
							RasterRowNumber = RasterItem.GetRasterValue(x, y, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84, 0, 1) 'Lamberts_01
					End Select

					' From here on x and y hold the center of the chosen raster cell. The X/Y
					' fields and the point geometry therefore carry that center, not the original
					' observation point.
					RasterPoint = RasterItem.GetRasterCenter(RasterRowNumber, NORNERIO.Standard.GIS.clsCoordinateSystems.Proj4_WGS84)
					x = RasterPoint.X
					y = RasterPoint.Y
				End If
			End If

			'Prüfen ob Text zu kürzen ist.....wenn ja .....Länge anpassen
			If iziel > 1 Then
				' The same iziel also limits the length of the raster text columns: 2→5
				' characters, 3→4, 4→3, 5→2, 6 or 7→1, and 8 or 9→0.
				Select Case iziel
					Case 2
						MaxLength = 5 'MTBQ
					Case 3
						MaxLength = 4 'MTB
					Case 4
						MaxLength = 3 'TK_25
					Case 5
						MaxLength = 2 'Lamberts_10
					Case 6, 7
						MaxLength = 1 'Lamberts_1
					Case 8, 9
						MaxLength = 0 'Lamberts_01
				End Select

				If MaxLength > 0 Then
					' Truncation writes back into the source row dr, so fields copied from dr
					' later in this row see the shortened text. For example, with MaxLength 4 a
					' Raster value "123456" becomes "1234".
					If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Raster"), "").ToString.Trim.Length > MaxLength Then dr("Raster") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Raster"), "").ToString.Trim.Substring(0, MaxLength)
					If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("LAEARaster"), "").ToString.Trim.Length > MaxLength Then dr("LAEARaster") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("LAEARaster"), "").ToString.Trim.Substring(0, MaxLength)
				Else
					' MaxLength 0 (iziel 8 or 9) empties both raster texts and sets MTBQ to
					' DBNull.
					dr("Raster") = ""
					dr("LAEARaster") = ""
					dr("MTBQ") = DBNull.Value
				End If
			End If

			' _EPSG is the backing field of the EPSG property. ProjectPoint is given x and y with
			' source 4326 and target EPSG; a False result adds one to NumNoReproject and skips the
			' row.
			If Not _EPSG = 4326 Then
				If Application.NetObjects.Projection.ProjectPoint(x, y, 4326, EPSG) = False Then
					_NumNoReproject = _NumNoReproject + 1
					Continue For
				End If
			End If

			'Geometry erstellen
			PointGeometry = Application.NetObjects.CreatePoint(x, y)

			'geometry null = has problems with projectdefinition, dont take it
			If PointGeometry Is Nothing Then
				' A point that cannot be created is counted as a reprojection failure as well and
				' skipped.
				_NumNoReproject = _NumNoReproject + 1
				Continue For
			End If

			'---------------------------------------------------------------------------------
			GUIDsDaten.Add(sGUID_Daten)

			' The place geometry is decoded only when center fields are exported and the type is
			' Vogelzug_Shape. A non-empty Ort_WKB is read as binary geometry and projected from
			' 4326 to EPSG; otherwise Geometry stays Nothing and the center fields get DBNull.
			If _GetOrtCenter Then
				If _DatasetType = clsBeobachtungen.eDatasetTyp.Vogelzug_Shape Then
					If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Ort_WKB"), "").ToString.Trim <> "" Then
						Geometry = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(dr.Item("Ort_WKB"), Byte()))
					End If
					If Geometry IsNot Nothing Then
						If Not EPSG = 4326 Then
							Application.NetObjects.Projection.ProjectGeometry(Geometry, "4326", CStr(EPSG))
						End If
					End If
				End If
			End If

			' Uses the same skip condition as AddFieldsToDataTable, so values are written only to
			' fields that received a column.
			For i As Integer = 0 To Me.Properties.ShapeFieldList.Count - 1
				'prüfen ob Standardfeld oder Sichtbar
				If Me.Properties.ShapeFieldList(i).IsStandardField = False And Me.Properties.ShapeFieldList(i).IsVisible = False Then Continue For

				Feld = Me.Properties.ShapeFieldList(i)

				' Dispatch by data source. Header sources are read straight from dr, with some
				' field names handled specially. Detail sources are read through
				' oBeobachtungen.Details, and technical fields are computed here. A source type
				' not listed leaves the column at its default.
				Select Case Feld.DataSourceType
					Case clsShapeField.eDataSourceType.Monitoringkopfdaten, clsShapeField.eDataSourceType.AufnahmeKopfdaten, clsShapeField.eDataSourceType.OrtsKopfdaten, clsShapeField.eDataSourceType.ArtsKopfdaten, clsShapeField.eDataSourceType.Vogelzug_Kopfdaten, clsShapeField.eDataSourceType.Amphirept_Kopfdaten, clsShapeField.eDataSourceType.Fledermaus_Kopfdaten
						Select Case Feld.FieldName.Trim.ToLower
							Case "LAEACellName".ToLower
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("LAEACellCode"), "")) Then
									' The cell name is derived from LAEACellCode only when that
									' code is numeric; otherwise the column stays unset.
									' LAEA1CellName below follows the same rule.
									sValue = Application.NetObjects.GISFunctions.GetLAEA10CellName(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("LAEACellCode"), "")))
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
								End If

							Case "LAEA1CellName".ToLower
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("LAEA1CellCode"), "")) Then
									sValue = Application.NetObjects.GISFunctions.GetLAEA1CellName(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("LAEA1CellCode"), "")))
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
								End If

							Case "Ortsbezeichnung".ToLower, "Bemerkung".ToLower
								sValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), "").ToString
								' With usage filtering on, anonymisiert rows get a fixed notice
								' text, for example "Bemerkung bei Export gelöscht", instead of
								' the stored text.
								If Properties.IsUseVerwendung And ID_Verwendung = clsEnums.eVerwendung.anonymisiert Then sValue = Feld.FieldName & " bei Export gelöscht"
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue

							Case "Herausgabegenauigkeit".ToLower
								' Writes the label of iziel, the level actually applied, not the
								' stored value. With IsUseHerausgabe off this is always the label
								' for 1.
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Herausgabegenauigkeit, CStr(iziel), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.Sys)

							Case "Geschlecht".ToLower
								'aus Art_Funddaten/tblDaten
								sValue = ""
								' Only the three known ID_Geschlecht values get a text; any other
								' value, including null read as 0, writes an empty string.
								Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Geschlecht"), 0)
									Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGeschlecht.männlich
										sValue = "männlich"
									Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGeschlecht.weiblich
										sValue = "weiblich"
									Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGeschlecht.unbekannt
										sValue = "unbekannt"
								End Select
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue

							Case "Art_Wirtsvogel".ToLower
								'aus Art_Funddaten/tblDaten
								Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Art_Wirtsvogel"), 0)
									' 0 or null gives an empty string; any other ID writes the
									' scientific name with author from the species data.
									Case 0
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = ""
									Case Else
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = Application.NetObjects.ArtData.ArtData(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Art_Wirtsvogel"), 0))).Art_Wissenschaftlich_Autor
								End Select

							Case "Fundzustand".ToLower 'Art_Funddaten/tblDaten
								' All coded fields follow one pattern: a numeric ID is looked up
								' in MemoryData in system language, and a non-numeric or null ID
								' leaves the column unset.
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Fundzustand"), "")) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundzustand, CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Fundzustand"), 0)).ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.Sys)
								End If

							Case "Fundursache".ToLower 'Art_Funddaten/tblDaten
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Fundursache"), "")) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundursache, CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Fundursache"), 0)).ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.Sys)
								End If

							Case "Fundstatus".ToLower 'Art_Funddaten/tblDaten
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Fundstatus"), "")) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundstatus, CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_Fundstatus"), 0)).ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.Sys)
								End If

							Case "BStatus_1".ToLower 'Art_Funddaten/tblDaten
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_BStatus_1"), "")) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Brutstatus_1, CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_BStatus_1"), 0)).ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.Sys)
								End If

							Case "BStatus_2".ToLower 'Art_Funddaten/tblDaten
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_BStatus_2"), "")) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Brutstatus_2, CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_BStatus_2"), 0)).ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.Sys)
								End If

							Case "BStatus_3".ToLower 'Art_Funddaten/tblDaten
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_BStatus_3"), "")) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Brutstatus_3, CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_BStatus_3"), 0)).ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.Sys)
								End If

							Case "BStatus_4".ToLower 'Art_Funddaten/tblDaten
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_BStatus_4"), "")) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Brutstatus_4, CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_BStatus_4"), 0)).ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.Sys)
								End If

							Case "VerifikationRing".ToLower 'Art_Funddaten/tblDaten
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_VerifikationRing"), "")) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.VerifikationRing, CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_VerifikationRing"), 0)).ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.Sys)
								End If

							Case "Modultyp".ToLower ' tblArten oder tblNatschutzrecht
								' ID_AddIn, with null read as 0, is cast to eAddInType, and the
								' enum's description text is written.
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(CType(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_AddIn"), 0)), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType))

							Case "DatumOhneUhrzeit".ToLower
								If IsDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Datum"), "")) Then
									Dim dDate As Date = CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Datum"), "")).Date
									' DatumOhneUhrzeit uses the dd.MM.yyyy text form, while
									' DatumText below uses ISO order.
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = dDate.ToString("dd.MM.yyyy")
								End If

							' Without a valid Datum, DatumText falls back to partial ISO text,
							' with 00 for unknown parts. A numeric, non-zero Jahr with Monat 3
							' gives "<Jahr>-03-00"; Jahr alone gives "<Jahr>-00-00". If neither is
							' usable, the column stays unset.
							Case "DatumText".ToLower
								If IsDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Datum"), "")) Then
									Dim dDate As Date = CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Datum"), "")).Date
									' Use ISO-Format --> Datum is Text-Field
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = dDate.ToString("yyyy-MM-dd")
								ElseIf NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Monat"), "").ToString.Trim) AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Jahr"), "").ToString.Trim) AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Monat"), "").ToString.Trim <> "0" AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Jahr"), "").ToString.Trim <> "0" Then
									'Date invalid:: handle the year as string
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Jahr"), "").ToString.Trim & "-" & CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Monat"), "").ToString.Trim).ToString("00") & "-00"
								ElseIf NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Jahr"), "").ToString.Trim) AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Jahr"), "").ToString.Trim <> "0" Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Jahr"), "").ToString.Trim & "-00-00"
								End If

							Case "Tag".ToLower
								If IsDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Datum"), "")) Then
									' Writes the day of the month of Datum. Uhrzeit below uses
									' 24-hour HH:mm; both stay unset for an invalid date.
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Datum"), "")).Day
								End If

							Case "Uhrzeit".ToLower
								If IsDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Datum"), "")) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Datum"), "")).ToString("HH:mm")
								End If

							Case "GenauigkeitAnzahl".ToLower
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_GenauigkeitAnzahl"), "")) Then
									sValue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_GenauigkeitAnzahl"), 0)).ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.Sys)
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
								End If

							Case "GenauigkeitDatum".ToLower
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_GenauigkeitDatum"), "")) Then
									sValue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitDatum, CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("ID_GenauigkeitDatum"), 0)).ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.Sys)
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
								End If

							Case "Ortszuordnung (Typ)".ToLower
								' Three-way classification: no GUID_Ort, a base place when
								' Flag_Basisort is true, otherwise a fixed place assignment.
								If sGUID_Ort.Trim = "" Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = "keine Ortszuordnung"
								Else
									If CBool(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Flag_Basisort"), 0)) Then
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = "Basisort"
									Else
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = "feste Ortszuordnung"
									End If
								End If

							Case Else
								' Generic header mapping by field type. GUID text becomes a Guid
								' or DBNull, numeric text is copied or becomes DBNull, GeoPoint is
								' copied as is, and everything else becomes a string with null as
								' empty.
								Select Case Feld.FieldDataType
									Case clsShapeField.eFieldDataType.Guid
										If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), "").ToString) Then
											row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = New Guid(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), 0).ToString)
										Else
											row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
										End If

									Case clsShapeField.eFieldDataType.Smallint, clsShapeField.eFieldDataType.Tinyint, clsShapeField.eFieldDataType.Integer, clsShapeField.eFieldDataType.Bigint, clsShapeField.eFieldDataType.Word, clsShapeField.eFieldDataType.Double, clsShapeField.eFieldDataType.Decimal, clsShapeField.eFieldDataType.Float
										Select Case dr.Table.Columns(Feld.FieldName).DataType.FullName.Trim.ToLower
											' A Boolean source column in a numeric field becomes 1
											' for "1", "ja", "true" or "wahr" (case-insensitive)
											' and 0 for anything else, including null.
											Case "System.Boolean".ToLower
												sValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), "").ToString.Trim.ToLower
												If sValue = "1" OrElse sValue = "ja" OrElse sValue = "true" OrElse sValue = "wahr" Then
													row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = 1
												Else
													row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = 0
												End If
											Case Else
												If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), "")) Then
													row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), 0)
												Else
													row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
												End If
										End Select

									Case clsShapeField.eFieldDataType.GeoPoint
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = dr.Item(Feld.FieldName)

									Case Else
										sValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), "").ToString
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
								End Select
						End Select

					Case clsShapeField.eDataSourceType.Details
						sValue = ""
						' Text details are looked up by GUID_Daten and field name. Numeric field
						' types accept only numeric strings and otherwise get DBNull.
						sValue = oBeobachtungen.Details.Value_Detail_Text(sGUID_Daten, Feld.FieldName)

						Select Case Feld.FieldDataType
							Case clsShapeField.eFieldDataType.Smallint, clsShapeField.eFieldDataType.Tinyint, clsShapeField.eFieldDataType.Integer, clsShapeField.eFieldDataType.Bigint, clsShapeField.eFieldDataType.Word, clsShapeField.eFieldDataType.Double, clsShapeField.eFieldDataType.Decimal, clsShapeField.eFieldDataType.Float
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
								Else
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
								End If
							Case Else
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
						End Select

					Case clsShapeField.eDataSourceType.Artenliste
						sValue = ""
						' A numeric FieldName is a species number whose count comes from
						' Value_Anzahl. A count of "0" or a non-numeric count becomes DBNull, so
						' zero and absence look the same. A non-numeric FieldName is read from dr
						' instead.
						If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Feld.FieldName) Then
							sValue = oBeobachtungen.Details.Value_Anzahl(sGUID_Daten, CInt(Feld.FieldName))
							row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
							If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
								If Not sValue.Trim = "0" Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
								End If
							End If
						Else
							If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), "")) Then
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), 0)
							Else
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
							End If
						End If

					Case clsShapeField.eDataSourceType.Monitoringdaten
						sValue = ""

						' Only numeric field names are looked up. Otherwise sValue stays empty,
						' which gives DBNull for numeric types and an empty string for the rest; a
						' count of "0" is also written as DBNull.
						If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Feld.FieldName) Then
							sValue = oBeobachtungen.Details.Value_Monitoringdaten(sGUID_Daten, CInt(Feld.FieldName))
						End If

						Select Case Feld.FieldDataType
							Case clsShapeField.eFieldDataType.Smallint, clsShapeField.eFieldDataType.Tinyint, clsShapeField.eFieldDataType.Integer, clsShapeField.eFieldDataType.Bigint, clsShapeField.eFieldDataType.Word, clsShapeField.eFieldDataType.Double, clsShapeField.eFieldDataType.Decimal, clsShapeField.eFieldDataType.Float
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
									If Not sValue.Trim = "0" Then
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
									End If
								End If
							Case Else
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
						End Select

					Case clsShapeField.eDataSourceType.AufnahmeDetails
						' Keyed by GUID_Daten and the field name converted with CInt, so FieldName
						' must be numeric for this source.
						sValue = oBeobachtungen.Details.Value_AufnahmeDetail(sGUID_Daten, CInt(Feld.FieldName))
						Select Case Feld.FieldDataType
							Case clsShapeField.eFieldDataType.Smallint, clsShapeField.eFieldDataType.Tinyint, clsShapeField.eFieldDataType.Integer, clsShapeField.eFieldDataType.Bigint, clsShapeField.eFieldDataType.Word, clsShapeField.eFieldDataType.Double, clsShapeField.eFieldDataType.Decimal, clsShapeField.eFieldDataType.Float
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
								Else
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
								End If
							Case Else
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
						End Select

					Case clsShapeField.eDataSourceType.OrtsDetails
						' Keyed by the row's GUID_Ort, so rows of the same place receive the same
						' values.
						sValue = oBeobachtungen.Details.Value_OrtsDetail(sGUID_Ort, CInt(Feld.FieldName))
						Select Case Feld.FieldDataType
							Case clsShapeField.eFieldDataType.Smallint, clsShapeField.eFieldDataType.Tinyint, clsShapeField.eFieldDataType.Integer, clsShapeField.eFieldDataType.Bigint, clsShapeField.eFieldDataType.Word, clsShapeField.eFieldDataType.Double, clsShapeField.eFieldDataType.Decimal, clsShapeField.eFieldDataType.Float
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
								Else
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
								End If
							Case Else
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
						End Select

					Case clsShapeField.eDataSourceType.ArtenDetails
						' Keyed by the species number as text together with the field name.
						sValue = oBeobachtungen.Details.Value_ArtenDetail(CStr(ArtNr), Feld.FieldName)

						Select Case Feld.FieldDataType
							Case clsShapeField.eFieldDataType.Smallint, clsShapeField.eFieldDataType.Tinyint, clsShapeField.eFieldDataType.Integer, clsShapeField.eFieldDataType.Bigint, clsShapeField.eFieldDataType.Word, clsShapeField.eFieldDataType.Double, clsShapeField.eFieldDataType.Decimal, clsShapeField.eFieldDataType.Float
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
								Else
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
								End If
							Case Else
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
						End Select

					Case clsShapeField.eDataSourceType.OrtsInfoDetails
						If sGUID_Ort.Trim = "" Then
							row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
						Else
							' The cache rule from sCurrentOrtGUID: a new clsOrtShapeDatas is built
							' only when the place changes from one row to the next.
							If dsOrt Is Nothing Or sCurrentOrtGUID <> sGUID_Ort Then
								sCurrentOrtGUID = sGUID_Ort
								oOrtShape = New clsOrtShapeDatas(Application, sCurrentOrtGUID)
								dsOrt = oOrtShape.Dataset(dr.Item("GUID_Ort").ToString)
							End If

							' Linear search of the place's FieldName/Value rows. The first match
							' is written and ends the search; no match leaves the column unset.
							For Each OrtRow In dsOrt.Tables(0).Rows
								If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(OrtRow.Item("FieldName"), "") = Feld.FieldName Then
									sValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(OrtRow.Item("Value"), "").ToString
									Select Case Feld.FieldDataType
										Case clsShapeField.eFieldDataType.Smallint, clsShapeField.eFieldDataType.Tinyint, clsShapeField.eFieldDataType.Integer, clsShapeField.eFieldDataType.Bigint, clsShapeField.eFieldDataType.Word, clsShapeField.eFieldDataType.Double, clsShapeField.eFieldDataType.Decimal, clsShapeField.eFieldDataType.Float
											If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
												row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
											Else
												row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
											End If
										Case Else
											row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
									End Select
									Exit For
								End If
							Next
						End If

					Case clsShapeField.eDataSourceType.TechnischeDaten
						Select Case Feld.FieldName.Trim.ToLower
							Case "EPSG".ToLower
								' Writes the target code of the run, which describes the X and Y
								' values written below.
								row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = Me.EPSG
							Case "X".ToLower
								' X and Y carry the value after snapping and reprojection, not the
								' stored WGS84 input.
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(x, "")) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = x
								Else
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
								End If
							Case "Y".ToLower
								If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(y, "")) Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = y
								Else
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
								End If
							Case "xCenter".ToLower
								If Geometry IsNot Nothing Then
									' A single-point geometry yields its own coordinate; any other
									' geometry yields its centroid, for example the center of
									' gravity of a place polygon.
									If Geometry.NumPoints = 1 Then
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Geometry.Coordinates(0).X, DBNull.Value)
									Else
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Geometry.Centroid.X, DBNull.Value)
									End If
								Else
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
								End If
							Case "yCenter".ToLower
								If Geometry IsNot Nothing Then
									If Geometry.NumPoints = 1 Then
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Geometry.Coordinates(0).Y, DBNull.Value)
									Else
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Geometry.Centroid.Y, DBNull.Value)
									End If
								Else
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
								End If
							Case "Ortstypen".ToLower
								If sGUID_Ort.Trim = "" Then
									row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
								Else
									' Written only when the place has non-empty place types;
									' otherwise the column stays at its default.
									sValue = oBeobachtungen.Ortstypen.Value_OrtsTypen(sGUID_Ort)
									If sValue.Trim <> "" Then row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
								End If
							Case "Wolfsjahr".ToLower
								sValue = ""
								' Datum is tried first, then numeric Monat and Jahr. An empty
								' result leaves the column unset.
								Datum = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToNullableDate(dr.Item("Datum"), False)
								If Datum.HasValue Then
									sValue = Application.NetObjects.Functions.GetWolfsjahr(Datum)
								ElseIf NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Monat"), 0)) And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Jahr"), 0)) Then
									sValue = Application.NetObjects.Functions.GetWolfsjahr(CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Monat"), 0)), CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item("Jahr"), 0)))
								End If
								If sValue.Trim <> "" Then row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
							Case Else
								' Same type-based fallback as for header fields, but without the
								' Boolean conversion.
								Select Case Feld.FieldDataType
									Case clsShapeField.eFieldDataType.Guid
										If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), "").ToString) Then
											row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = New Guid(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), 0).ToString)
										Else
											row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
										End If

									Case clsShapeField.eFieldDataType.Smallint, clsShapeField.eFieldDataType.Tinyint, clsShapeField.eFieldDataType.Integer, clsShapeField.eFieldDataType.Bigint, clsShapeField.eFieldDataType.Word, clsShapeField.eFieldDataType.Double, clsShapeField.eFieldDataType.Decimal, clsShapeField.eFieldDataType.Float
										If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), "")) Then
											row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), 0)
										Else
											row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = DBNull.Value
										End If

									Case clsShapeField.eFieldDataType.GeoPoint
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = dr.Item(Feld.FieldName)

									Case Else
										sValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr.Item(Feld.FieldName), "").ToString
										row.Item(Me.Properties.ShapeFieldList(i).DataColumnFieldName) = sValue
								End Select
						End Select
				End Select
			Next


			'save new row in DataTable
			_DataTable_Export.Rows.Add(row)

			' Only rows added to the table count here.
			_NumWorkDone = _NumWorkDone + 1
		Next

		' Runs once per batch, after all of its rows, with only the GUIDs of rows that were kept.
		Application.NetObjects.Functions.AddGUIDsDatenToExport(Application, GUIDsDaten, _GUID_Export)

		' Also returns True when every row of the batch was skipped.
		Return True
	End Function

	''' <summary>
	''' Do Export
	''' </summary>
	Public Function DoExport() As Boolean
		Dim BlockCounter As Integer = 0
		Dim sbQuery As New System.Text.StringBuilder

		' Set before the loop so a cancel click can move the state to CancelQuestioned;
		' StartExport must have run first, because the columns go into the table it created.
		Me.WorkState = clsEnums.eExportState.InProgress

		'For Win7-Taskbar
		TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, Application.System.MainWindow.Handle)

		' One instance is reused for every batch; only its clauses and type change.
		Dim oBeobachtungen As New clsBeobachtungen(Application)

		'Daten für die Standardfelder aktualisieren
		Me.Properties.ShapeFieldList.RefreshFieldNames()

		' Must run before the first batch, because it sets _DatasetType and the raster and center
		' flags the batches use.
		AddFieldsToDataTable()

		For i As Integer = 0 To Me.Observations.Count - 1
			'If the Process was canceled return on this Place
			If Me.WorkState = clsEnums.eExportState.CancelQuestioned Then
				' Cancel is polled once per GUID here, in addition to the per-row check inside
				' AddDatasetToDataTable.
				StopExport(True)
				Me.WorkState = clsEnums.eExportState.NoWork
				RaiseEvent WorkCanceled()
				Return False
			End If

			BlockCounter += 1

			If sbQuery.Length > 0 Then sbQuery.Append(",")
			' Each GUID is formatted for the OLEDB connection, and the entries are joined by
			' commas into one IN list.
			sbQuery.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Observations.Item(i), Application.Database.OLEDBConnection, ",", True))

			' The batch is sent once the list is longer than MaxQueryLength or the last GUID has
			' been appended. The test runs after appending, so with 40-character entries and a
			' limit of 1000 the length is exactly 1000 after 25 entries, not yet longer, and the
			' query goes out with 26 GUIDs.
			If sbQuery.ToString.Length > Application.Database.MaxQueryLength OrElse i = Observations.Count - 1 Then
				oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & sbQuery.ToString & ")"
				' Ordering by GUID_Ort keeps the rows of one place together, which the place-data
				' cache in AddDatasetToDataTable relies on.
				oBeobachtungen.OrderClause = "tblDaten.GUID_Ort"
				oBeobachtungen.DatasetTyp = _DatasetType

				' A False result already went through StopExport(True) and reset WorkState, so
				' DoExport only returns.
				If AddDatasetToDataTable(oBeobachtungen) = False Then Return False
				' The list is emptied so the next batch starts fresh.
				sbQuery.Clear()
			End If

			If _Progress IsNot Nothing Then
				_Progress.PerformStep()
			End If
		Next

		If _Progress IsNot Nothing Then
			' Fills the bar completely whatever the step count reached, since the row count per
			' GUID can vary.
			_Progress.Value = _Progress.MaxValue
			System.Windows.Forms.Application.DoEvents()
		End If

		'End; Datei schreiben und Exit Sub
		StopExport()
		' WorkState is reset before WorkDone is raised, so handlers already see a finished run and
		' may start a new one.
		Me.WorkState = clsEnums.eExportState.NoWork
		RaiseEvent WorkDone()

		'End Progress
		TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Application.System.MainWindow.Handle)

		Return True
	End Function
#End Region


#Region "Progress"
	''' <summary>
	''' If Cancel is clicked scheduled this Event
	''' </summary>
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
		' The taskbar shows paused while the confirmation dialog is open.
		TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Paused, Application.System.MainWindow.Handle)
		If System.Windows.Forms.MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
			' Only the flag is set here; the export loops notice it at their next check and do the
			' cleanup through StopExport(True).
			Me.WorkState = clsEnums.eExportState.CancelQuestioned
			_Progress.CloseProgress()
			TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Application.System.MainWindow.Handle)
			System.Windows.Forms.Application.DoEvents()
		End If
		' Runs in both branches, including after a confirmed cancel; StopExport later sets
		' NoProgress.
		TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, Application.System.MainWindow.Handle)
	End Sub

	''' <summary>
	''' If progress schedules this events
	''' </summary>
	''' <param name="value">actual value</param>
	Private Sub _Progress_Progress(ByVal value As Single) Handles _Progress.Progress
		' The reported value is truncated to an integer and shown as a share of 100. DoEvents
		' keeps the window responsive during long steps.
		TaskbarManager.Instance.SetProgressValue(CInt(value), 100)
		System.Windows.Forms.Application.DoEvents()
	End Sub
#End Region

End Class
