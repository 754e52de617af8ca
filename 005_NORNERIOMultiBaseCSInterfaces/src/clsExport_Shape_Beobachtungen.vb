' Exports a list of observation records as point features into a shapefile or a GeoPackage, chosen
' by the file extension. The caller fills Observations, FileName, Properties and EPSG, calls
' StartExport to validate and open the progress form, then calls DoExport. DoExport builds a
' DotSpatial point FeatureSet with columns from Properties.ShapeFieldList, loads the records in
' GUID batches through clsBeobachtungen, and hands each batch to AddDatasetToFeatureSet, which
' coarsens, projects and attributes every row. StopExport then writes the collected features to
' disk. Cancelling sets WorkState to CancelQuestioned from the progress form, and the loops poll
' that state between GUIDs and rows.
Imports System.IO
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports Microsoft.WindowsAPICodePack.Taskbar

''' <summary>
''' Holds the state of one export run. The counters and raster flags are instance fields shared by
''' all methods, so a run must go through StartExport before DoExport, and a new run may start only
''' once WorkState is back at NoWork.
''' </summary>
Friend Class clsExport_Shape_Beobachtungen
	''' <summary>
	''' Wird bei der erfolgreichen Erstellung der Dateien ausgelöst.
	''' </summary>
	Public Event WorkDone()
	''' <summary>
	''' Wird ausgelöst, wenn die Ausführung abgebrochen wurde.
	''' </summary>
	Public Event WorkCanceled()


	Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

	''' <summary>
	''' Declared WithEvents so that _Progress_CancelClicked receives the form's cancel button. It
	''' stays Nothing when ShowProgress is False and is set to Nothing again once the form is
	''' closed, so every use first checks IsNot Nothing.
	''' </summary>
	Private WithEvents _Progress As frmProgress
	''' <summary>
	''' Only set while SaveFeatureSetToGeoPackage is writing, so that the cancel handler can reach a
	''' running GeoPackage write and set CancelRequested on it.
	''' </summary>
	Private _GeoPackage As clsGeoPackage = Nothing
	Private _FileName As String = ""
	''' <summary>
	''' Created in DoExport, filled row by row in AddDatasetToFeatureSet, then written and disposed
	''' by one of the two save methods called from StopExport.
	''' </summary>
	Private _FeatureSet_Points As FeatureSet = Nothing
	''' <summary>
	''' Chosen in AddFieldsToFeatureSet and passed as DatasetTyp to every batch query in DoExport;
	''' AddDatasetToFeatureSet reads the Ort_WKB column only when it holds
	''' tblDatenWithJoinsAndOrtsdaten.
	''' </summary>
	Private _DatasetType As clsBeobachtungen.eDatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenWithJoins
	Private _GUID_Export As String = ""
	''' <summary>
	''' Number of GUIDs in Observations at StartExport; the progress bar maximum is built from it.
	''' </summary>
	Private _NumToWork As Integer = 0
	''' <summary>
	''' Counts only rows that became a feature with attributes, not rows that were skipped.
	''' </summary>
	Private _NumWorkDone As Integer = 0
	''' <summary>
	''' Each skip counter below is raised at the single point where a row is dropped, so the totals
	''' together with NumWorkDone describe every row that had a GUID_Daten.
	''' </summary>
	Private _NumNoCoordinates As Integer = 0
	Private _NumNoEnoughToleranz As Integer = 0
	Private _NumNoReproject As Integer = 0
	Private _NumNoUsage As Integer = 0
	''' <summary>
	''' Raised when the record's Herausgabegenauigkeit made the output coarser than the level
	''' already chosen.
	''' </summary>
	Private _NumUseHerausgabe As Integer = 0
	Private _NumUseToleranz As Integer = 0
	''' <summary>
	''' The three raster flags are set by AddFieldsToFeatureSet when a matching field is selected
	''' and are handed to CheckDatasetRasters for every batch.
	''' </summary>
	Private _Check_TK25 As Boolean = False
	Private _Check_LAEA As Boolean = False
	Private _Check_LAEA1 As Boolean = False
	''' <summary>
	''' Set when an xCenter or yCenter field is selected; it makes AddDatasetToFeatureSet parse the
	''' place geometry from Ort_WKB for every exported row.
	''' </summary>
	Private _GetOrtCenter As Boolean = False

#Region "Public properties"
	''' <summary>
	''' Liefert den GUID für diesen Export
	''' </summary>
	''' <value>GUID</value>
	''' <returns>GUID</returns>
	Property GUID_Export As String
		Get
			Return _GUID_Export
		End Get
		Set(value As String)
			' Trim is called on the value, so setting Nothing throws instead of storing an empty
			' GUID.
			_GUID_Export = value.Trim
		End Set
	End Property

	''' <summary>
	''' Gibt an, ob der Fortschritt angezeigt werden soll.
	''' </summary>
	''' <value>True/False</value>
	''' <returns>True/False</returns>
	Property ShowProgress As Boolean = True

	''' <summary>
	''' Gibt oder setzt den Koordinatensystemtyp für den Export.
	''' </summary>
	''' <value>Koordinatensystemtyp</value>
	''' <returns>Koordinatensystemtyp</returns>
	Property EPSG As Integer = 4326

	''' <summary>
	''' Liefert die Exporteigenschaften für diesen Export.
	''' </summary>
	''' <value>Exporteigenschaften</value>
	''' <returns>Exporteigenschaften</returns>
	Property Properties As clsExport_Shape_Beobachtungen_Properties = Nothing

	''' <summary>
	''' Liefert oder setzt den Dateinamen für den Export.
	''' </summary>
	''' <value>Dateiname</value>
	''' <returns>Dateiname</returns>
	Property FileName As String
		Get
			Return _FileName
		End Get
		Set(value As String)
			' The extension of this name decides the output format everywhere in the class:
			' ".gpkg" in any letter case means GeoPackage, any other extension goes the shapefile
			' path.
			_FileName = value.Trim
		End Set
	End Property

	''' <summary>
	''' Liefert die Application.
	''' </summary>
	''' <value>Application</value>
	''' <returns>Application</returns>
	ReadOnly Property Application As clsApplication = Nothing

	''' <summary>
	''' Liefert oder setzt eine GUIDCollection der zu exportierenden Beobachtungen.
	''' </summary>
	''' <value>GUIDCollection: Beobachtungen</value>
	''' <returns>GUIDCollection: Beobachtungen</returns>
	Property Observations As clsGUIDCollection = Nothing

	''' <summary>
	''' Liefert den Status des Exports.
	''' </summary>
	Property WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
#End Region

#Region "Public readonly properties"
	''' <summary>
	''' Anzahl der Datensätze, bei denen die fehlende Genauigkeit übernommen wurde.
	''' </summary>
	''' <value>Anzahl</value>
	''' <returns>Anzahl</returns>
	ReadOnly Property NumUseToleranz As Integer
		Get
			Return _NumUseToleranz
		End Get
	End Property
	''' <summary>
	''' Anzahl der Datensätze, bei denen die Herausgabegenauigkeit übernommen wurde.
	''' </summary>
	''' <value>Anzahl</value>
	''' <returns>Anzahl</returns>
	ReadOnly Property NumUseHerausgabe As Integer
		Get
			Return _NumUseHerausgabe
		End Get
	End Property
	''' <summary>
	''' Anzahl der Datensätze, die wegen fehlender Genauigkeit nicht exportiert wurden.
	''' </summary>
	''' <value>Anzahl</value>
	''' <returns>Anzahl</returns>
	ReadOnly Property NumNoEnoughToleranz As Integer
		Get
			Return _NumNoEnoughToleranz
		End Get
	End Property
	''' <summary>
	''' Anzahl der zu verarbeitenden Datensätze.
	''' </summary>
	''' <value>Anzahl</value>
	''' <returns>Anzahl</returns>
	ReadOnly Property NumToWork As Integer
		Get
			Return _NumToWork
		End Get
	End Property
	''' <summary>
	''' Anzahl der zu verarbeitenden Datensätze die nicht reprojiziert werden konnten.
	''' </summary>
	''' <value>Anzahl</value>
	''' <returns>Anzahl</returns>
	ReadOnly Property NumNoReproject As Integer
		Get
			Return _NumNoReproject
		End Get
	End Property
	''' <summary>
	''' Anzahl der zu verarbeitenden Datensätze der nicht exportiert werden dürfen.
	''' </summary>
	''' <value>Anzahl</value>
	''' <returns>Anzahl</returns>
	ReadOnly Property NumNoUsage As Integer
		Get
			Return _NumNoUsage
		End Get
	End Property
	''' <summary>
	''' Anzahl der zu verarbeitenden Datensätze, bei denen keine Koordinaten eingetragen sind.
	''' </summary>
	''' <value>Anzahl</value>
	''' <returns>Anzahl</returns>
	ReadOnly Property NumNoCoordinates As Integer
		Get
			Return _NumNoCoordinates
		End Get
	End Property
	''' <summary>
	''' Anzahl der schon verarbeiteten Datensätze.
	''' </summary>
	''' <value>Anzahl</value>
	''' <returns>Anzahl</returns>
	ReadOnly Property NumWorkDone As Integer
		Get
			Return _NumWorkDone
		End Get
	End Property
#End Region

	Public Sub New(ByVal Application As clsApplication)

		' Writes the backing field of the read-only Application property; it has to come first
		' because the next line passes Application on.
		_Application = Application
		' A fresh empty collection per instance, so a caller that never fills it gets the "no
		' data" warning from StartExport.
		Observations = New clsGUIDCollection(Me.Application)

	End Sub

	''' <summary>
	''' Startet den Export
	''' </summary>
	Public Function StartExport() As Boolean

		' Returns False after showing a warning when the run must not begin, and True once the
		' counters are reset and the progress form is shown; only after True should DoExport be
		' called.
		Try
			' A running export, or one whose cancel is still being handled, blocks a second start
			' on the same instance.
			If (WorkState <> clsEnums.eExportState.NoWork) Then
				Return False
			End If

			' The counters and flags are reset here and not in DoExport, and AddFieldsToFeatureSet
			' only ever sets the flags to True, so skipping StartExport would carry values over
			' from an earlier run.
			_NumToWork = Observations.Count
			_NumWorkDone = 0
			_NumNoCoordinates = 0
			_NumNoUsage = 0
			_NumNoEnoughToleranz = 0
			_NumNoReproject = 0
			_NumUseHerausgabe = 0
			_NumUseToleranz = 0
			_GetOrtCenter = False
			_Check_LAEA = False
			_Check_LAEA1 = False
			_Check_TK25 = False

			' An empty selection is refused before any file or form is touched.
			If _NumToWork = 0 Then
				MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Return False
			End If

			' Only GeoPackage targets are checked here; shapefile targets on network drives are
			' handled later through a temporary file.
			Select Case Path.GetExtension(FileName).Trim.ToLower
				Case ".gpkg"
					' GeoPackage output on a network drive is refused outright, whereas
					' SaveFeatureSetToShape works around network targets.
					If IsOnNetworkDrive(FileName) Then
						MessageBox.Show("Der Export von GeoPackages auf Netzlaufwerke ist nicht möglich.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
						Return False
					End If

					' Properties must already be assigned; an empty or blank layer name is refused
					' here.
					If Properties.Geopackage_LayerName.Trim = "" Then
						MessageBox.Show("Es wurde kein Layername für den Export angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
						Return False
					End If

					' The first character is upper-cased and its code compared with 65 to 90, the
					' ASCII range A to Z. For example "7Tiere" starts with code 55 and is refused,
					' "_Punkte" starts with 95 and is refused, "punkte" becomes "P" (80) and
					' passes.
					If Asc(Properties.Geopackage_LayerName.Substring(0, 1).ToUpper) < 65 Or Asc(Properties.Geopackage_LayerName.Substring(0, 1).ToUpper) > 90 Then
						MessageBox.Show("Der Layername für den Export muss mit einem Buchstaben beginnen.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
						Return False
					End If
				' Shapefiles and any other extension are not validated here.
				Case Else
					'' Datei wurde nicht geprüft, ZIP, KML, ...
			End Select


			' The taskbar shows an indeterminate state while the form is built and switches to
			' Normal once it is visible.
			If ShowProgress = True Then
				TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Indeterminate, Application.System.MainWindow.Handle)

				_Progress = New frmProgress(False)
				With _Progress
					.AllowCancel = True
					.Title = Application.Version.AppTitle
					.MinValue = 0
					' Twice the GUID count because DoExport steps once per GUID and
					' AddDatasetToFeatureSet steps once per returned row. For example 500
					' observations give a maximum of 1000, reached exactly when every GUID returns
					' one row.
					.MaxValue = _NumToWork * 2
					.Value = 0
					.Increment = 1
					.InfoText = "Beobachtungen werden exportiert... Bitte warten..."
					.Show(Application.System.MainWindow)
					.Refresh()
				End With
				' Lets the newly shown form paint before the blocking export work begins on the
				' same thread.
				System.Windows.Forms.Application.DoEvents()
				TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, Application.System.MainWindow.Handle)
			End If

			Return True

		Catch ex As Exception
			' Clears the taskbar state and rethrows with a German message, keeping the original
			' exception as the inner one.
			If ShowProgress = True Then
				TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Application.System.MainWindow.Handle)
			End If

			Throw New Exception("Der Shape-Export konnte nicht erfolgreich gestartet werden.", ex)
		End Try

	End Function

	''' <summary>
	''' Writes the features into one layer of a GeoPackage in the EPSG chosen for the export,
	''' passing the progress form so the write can report progress.
	''' </summary>
	Private Sub SaveFeatureSetToGeoPackage(ByVal oFeatureSet As DotSpatial.Data.FeatureSet, ByVal sFileName As String, ByVal sLayerName As String)

		' Stored in the field instead of a local so the cancel handler can set CancelRequested
		' during AddFeatureSet; Finally disposes and clears it even when the write throws.
		_GeoPackage = New clsGeoPackage(sFileName)
		Try
			_GeoPackage.AddFeatureSet(oFeatureSet, EPSG, sLayerName, _Progress, "")
		Finally
			_GeoPackage.Dispose()
			_GeoPackage = Nothing
		End Try

		' The FeatureSet is closed and disposed after the write, so it cannot be written a second
		' time.
		If oFeatureSet IsNot Nothing Then
			oFeatureSet.Close()
			oFeatureSet.Dispose()
			oFeatureSet = Nothing
		End If

		' Gives the UI a chance to repaint after the possibly long write.
		System.Windows.Forms.Application.DoEvents()
	End Sub

	''' <summary>
	''' Writes the features as a shapefile with a matching .prj file. When DeleteFile is True the
	''' files are written and then removed again, which is how a cancelled run leaves no shapefile
	''' behind.
	''' </summary>
	Private Sub SaveFeatureSetToShape(ByVal oFeatureSet As DotSpatial.Data.FeatureSet, ByVal sFileName As String, ByVal DeleteFile As Boolean)

		Dim oColumn As Field
		Dim iLenght As Integer
		Dim iMaxLenght As Integer
		Dim oCRS As clsCoordinateSystem

		' Narrows every string column to the length of its longest value, since shapefile text
		' fields are limited to 254 characters. A column whose longest value has 37 characters
		' gets length 37; a column with only empty values, or with a value longer than 254, keeps
		' its configured length.
		For Each oColumn In oFeatureSet.DataTable.Columns
			If oColumn.DataType Is Type.GetType("System.String") Then
				iMaxLenght = 0
				For Each oRow As DataRow In oFeatureSet.DataTable.Rows
					' A DBNull value turns into an empty string here and so counts as length 0.
					iLenght = oRow(oColumn.ColumnName).ToString.Length
					If iLenght > iMaxLenght Then
						iMaxLenght = iLenght
					End If
				Next
				If iMaxLenght > 0 Then
					If iMaxLenght <= 254 Then
						oColumn.Length = iMaxLenght
						oColumn.MaxLength = iMaxLenght
					End If
				End If
			End If
		Next

		' For a network target the shapefile is first saved under a local temporary name, the .prj
		' is written next to the target name, and MoveShapeFile is then given the temporary path
		' and the target.
		If IsOnNetworkDrive(sFileName) = True Then
			Dim oFileFunctions As New clsFileFunctions
			Dim sTempFilePath As String = ""
			Dim sTempFileName As String = ""

			' GetTempFileName returns only the file name and fills sTempFilePath by reference; the
			' path gets a trailing backslash before both are joined.
			sTempFileName = oFileFunctions.GetTempFileName(".shp", sTempFilePath, False)
			If sTempFilePath.EndsWith("\") = False Then
				sTempFilePath &= "\"
			End If
			sTempFileName = sTempFilePath & sTempFileName
			' The second argument of SaveAs allows overwriting an existing file with the same
			' name.
			oFeatureSet.SaveAs(sTempFileName, True)

			' A .prj is written only when clsCoordinateSystem reports a positive EPSG for the
			' requested code; an older .prj is deleted first so that no projection from an earlier
			' export stays next to the new data.
			oCRS = New clsCoordinateSystem(EPSG)
			If oCRS.EPSG > 0 Then
				If File.Exists(Path.ChangeExtension(sFileName, ".prj")) = True Then
					File.Delete(Path.ChangeExtension(sFileName, ".prj"))
				End If
				oCRS.WritePRJFile(sFileName)
			End If

			If File.Exists(sTempFileName) = True Then
				Standard.GIS.clsFunctions.MoveShapeFile(sTempFileName, sFileName)
			End If
		Else
			' Local targets are written straight to their final name, followed by the same .prj
			' handling as the network branch.
			oFeatureSet.SaveAs(sFileName, True)

			oCRS = New clsCoordinateSystem(EPSG)
			If oCRS.EPSG > 0 Then
				If File.Exists(Path.ChangeExtension(sFileName, ".prj")) = True Then
					File.Delete(Path.ChangeExtension(sFileName, ".prj"))
				End If
				oCRS.WritePRJFile(sFileName)
			End If
		End If

		' Releases the DotSpatial resources once the data is on disk, before any deletion of the
		' written files.
		If oFeatureSet IsNot Nothing Then
			oFeatureSet.Close()
			oFeatureSet.Dispose()
			oFeatureSet = Nothing
		End If

		' Runs only on cancellation; DeleteShapeFile receives the target name after the shapefile
		' has been written.
		If DeleteFile Then
			If File.Exists(sFileName) = True Then
				Standard.GIS.clsFunctions.DeleteShapeFile(sFileName)
			End If
		End If

	End Sub

	''' <summary>
	''' Writes the collected features when there are any, then closes the progress form. DeleteFile
	''' True marks a cancelled run: the GeoPackage write is skipped entirely, while the shapefile
	''' path writes and then deletes.
	''' </summary>
	Private Sub StopExport(Optional ByVal DeleteFile As Boolean = False)

		' With no features at all, for example when every row lacked coordinates or was filtered
		' out, no output file is created; _FeatureSet_Points must already exist, which DoExport
		' ensures.
		If _FeatureSet_Points.Features.Count > 0 Then
			Select Case Path.GetExtension(FileName).Trim.ToLower
				Case ".gpkg"
					If DeleteFile = False Then
						SaveFeatureSetToGeoPackage(_FeatureSet_Points, FileName, Properties.Geopackage_LayerName)
					End If
				Case Else
					SaveFeatureSetToShape(_FeatureSet_Points, FileName, DeleteFile)
			End Select
		End If


		' Closing here means any later progress call in the same run sees Nothing and is skipped.
		If _Progress IsNot Nothing Then
			_Progress.CloseProgress()
			_Progress = Nothing
		End If

		System.Windows.Forms.Application.DoEvents()

	End Sub

	''' <summary>
	''' Builds the attribute columns of the FeatureSet from the field list and, on the way, decides
	''' which dataset type the batch queries need and which raster and center values must be
	''' prepared. It must run after the FeatureSet is created and before the first batch is read.
	''' </summary>
	Private Sub AddFieldsToFeatureSet()

		' Field names are refreshed right before they are used as column names.
		Properties.ShapeFieldList.RefreshFieldNames()

		' Starts from the base dataset type; any qualifying field below can only raise it to the
		' variant with place data, never lower it.
		_DatasetType = clsBeobachtungen.eDatasetTyp.tblDatenWithJoins

		Dim iLoop As Integer
		For iLoop = 0 To Properties.ShapeFieldList.Count - 1
			' Only standard fields and fields the user made visible get a column;
			' AddDatasetToFeatureSet skips the others for most source types, so both places must
			' agree on this test.
			If Properties.ShapeFieldList.Item(iLoop).IsStandardField = True OrElse Properties.ShapeFieldList.Item(iLoop).IsVisible = True Then
				' Any Aufnahme or Orte field or an xCenter/yCenter field needs the Ortsdaten
				' dataset, which carries the extra columns read later.
				If Properties.ShapeFieldList.Item(iLoop).DataSourceType = clsShapeField.eDataSourceType.AufnahmeDaten OrElse Properties.ShapeFieldList.Item(iLoop).DataSourceType = clsShapeField.eDataSourceType.OrtsDaten Then
					_DatasetType = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
				End If

				' xCenter and yCenter need the place geometry from Ort_WKB, which only the dataset
				' variant with place data carries.
				If Properties.ShapeFieldList.Item(iLoop).DataSourceType = clsShapeField.eDataSourceType.OtherData Then
					If Properties.ShapeFieldList.Item(iLoop).FieldName.Trim.ToLower = "xCenter".Trim.ToLower Then
						_DatasetType = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
					End If
					If Properties.ShapeFieldList.Item(iLoop).FieldName.Trim.ToLower = "yCenter".Trim.ToLower Then
						_DatasetType = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
					End If
				End If

				' GeoPackage columns come from DataTableColumn and shapefile columns from
				' ShapeField; AddDatasetToFeatureSet picks DataColumnFieldName or ShapeFieldName
				' in the same way, so the two switches must stay in step.
				Select Case Path.GetExtension(FileName).Trim.ToLower
					Case ".gpkg"
						_FeatureSet_Points.DataTable.Columns.Add(Properties.ShapeFieldList.Item(iLoop).DataTableColumn(""))
					Case Else
						_FeatureSet_Points.DataTable.Columns.Add(Properties.ShapeFieldList.Item(iLoop).ShapeField(""))
				End Select

				' Field names are compared lower-cased, so "laeacellcode" and "LAEACellCode" both
				' set the LAEA flag.
				Select Case Properties.ShapeFieldList.Item(iLoop).FieldName.Trim.ToLower
					'' Raster checken
					Case "LAEACellCode".ToLower, "LAEACellName".ToLower, "LAEARaster".ToLower
						_Check_LAEA = True
					Case "LAEA1CellCode".ToLower, "LAEA1CellName".ToLower
						_Check_LAEA1 = True
					Case "MTB".ToLower, "MTBQ".ToLower, "Raster".ToLower
						_Check_TK25 = True
					Case "xCenter".ToLower, "yCenter".ToLower
						_GetOrtCenter = True
				End Select
			End If
		Next

	End Sub

	''' <summary>
	''' Turns one batch of observation rows into point features. Returns True when the batch is
	''' done, False when the dataset is missing or a cancel was found during the rows; on an
	''' exception sError gets the message and the exception is rethrown wrapped.
	''' </summary>
	Private Function AddDatasetToFeatureSet(ByVal oBeobachtungen As clsBeobachtungen, ByRef sError As String) As Boolean

		Dim iGenauigkeit As Integer = 0
		Dim oFeature As IFeature
		Dim oPoint As Geometry
		Dim oCenter As Geometry = Nothing
		Dim oFundpunkt As clsFundpunkt
		Dim oShapeField As clsShapeField
		Dim oDataRow As DataRow
		Dim oRasterItem As clsRasterItem
		Dim iRasterValue As Integer = 0
		Dim oTempCoordinate As Coordinate
		Dim oDataSet As System.Data.DataSet
		Dim oBearbeitungenDaten As System.Data.DataSet = Nothing
		Dim oBearbeitungen As clsOrtShapeDatas
		Dim iCellLength As Integer
		Dim sOrtGUID_Actual As String = ""
		Dim sInfoText As String
		Dim dX As Double
		Dim dY As Double
		Dim sOrt_GUID_Daten As String
		Dim sOrt_GUID_Ort As String
		Dim iID_Herausgabegenauigkeit As Integer
		Dim iID_Toleranz As Integer
		Dim iID_Art As Integer
		Dim iID_Verwendung As Integer
		Dim dt_Datum As Date?
		' Collects the GUID_Daten of every row that became a feature; the list is registered with
		' the export GUID once the whole batch is done.
		Dim aGUIDs_Out As New List(Of String)
		Dim sFeld As String = ""

		Try
			'' 0.) Dataset auslesen
			oDataSet = oBeobachtungen.Dataset
			' A missing dataset ends the batch with False, and DoExport then stops the whole run
			' without writing a file.
			If oDataSet Is Nothing Then
				'' nun sollte nichts mehr exportiert werden
				Return False
			End If

			'' 1.) Prüfen ob alle Spalten vorhanden sind
			Application.NetObjects.Functions.CheckDatasetRasters(oDataSet, _Check_TK25, _Check_LAEA, _Check_LAEA1)

			'' 3.) Geometrien in die FeatureTable übernehmen
			For Each oDataRow In oDataSet.Tables(0).Rows
				' The step happens before any skip test, so every row moves the bar, whether or
				' not it is exported.
				If _Progress IsNot Nothing Then
					_Progress.PerformStep()
				End If

				' Reset for each row so that a previous row's place geometry never ends up in this
				' row's center fields.
				oFundpunkt = Nothing
				oCenter = Nothing

				' Rows without GUID_Daten are dropped silently and do not appear in any counter.
				If NZ(oDataRow("GUID_Daten"), "").ToString = "" Then
					Continue For
				End If

				sOrt_GUID_Daten = NZ(oDataRow("GUID_Daten"), "").ToString
				sOrt_GUID_Ort = NZ(oDataRow("GUID_Ort"), "").ToString

				' Null coordinates become 0, and a pair of zeros is treated as "no coordinates"
				' further down.
				dX = CDbl_DE(NZ(oDataRow("xWGS84"), 0))
				dY = CDbl_DE(NZ(oDataRow("yWGS84"), 0))

				' A missing Toleranz defaults to 1, while missing Herausgabegenauigkeit and
				' Verwendung default to 0 so that they can fall back to the species values below.
				iID_Herausgabegenauigkeit = NZ(oDataRow("ID_Herausgabegenauigkeit"), 0)
				iID_Toleranz = NZ(oDataRow("ID_Toleranz"), 1)
				iID_Art = NZ(oDataRow("ID_Art"), 0)
				iID_Verwendung = NZ(oDataRow("ID_Verwendung"), 0)
				' A Verwendung of 0 is replaced by the species default for the configured
				' Bundesland, and if that is also 0, by 1.
				If iID_Verwendung = 0 Then
					iID_Verwendung = Application.NetObjects.ArtData.ArtDataVerwendung(iID_Art).Get_ID_Verwendung(Application.System.Bundesland)
				End If
				If iID_Verwendung = 0 Then
					iID_Verwendung = 1
				End If
				' The same two-step fallback applies to the Herausgabegenauigkeit: species value
				' for the Bundesland first, then 1.
				If iID_Herausgabegenauigkeit = 0 Then
					iID_Herausgabegenauigkeit = Application.NetObjects.ArtData.ArtDataHerausgabe(iID_Art).Get_ID_Herausgabegenauigkeit(Application.System.Bundesland)
				End If
				If iID_Herausgabegenauigkeit = 0 Then
					iID_Herausgabegenauigkeit = 1
				End If
				' Toleranz values 1, 2 and 3 are all treated as 1, so such records never count as
				' less accurate than a requested level of 1 or higher. For example a stored 3
				' compared with an export level of 2 causes no missing-accuracy handling.
				Select Case iID_Toleranz
					Case 1, 2, 3
						iID_Toleranz = 1
				End Select

				' Only when usage rules are switched on: Verwendung 3 is always dropped, and
				' Verwendung 4 is dropped unless the export is marked as internal to authorities;
				' both count in NumNoUsage.
				If Properties.IsUseVerwendung = True Then
					Select Case iID_Verwendung
						Case 3
							_NumNoUsage += 1
							Continue For
						Case 4
							If Properties.IsExportBehoerdenintern = False Then
								_NumNoUsage += 1
								Continue For
							End If
					End Select
				End If

				' Only the exact pair 0/0 counts as missing; a point with one zero coordinate is
				' still exported.
				If dX = 0 AndAlso dY = 0 Then
					_NumNoCoordinates += 1
					Continue For
				Else
					' The level starts at the export's requested accuracy. Larger level numbers
					' select shallower raster depths and shorter cell codes below, so a larger
					' number means a coarser output.
					iGenauigkeit = Properties.Genauigkeit

					' When the record is coarser than requested: NoExport drops it,
					' UseGenauigkeitFromExport keeps the export level, and
					' UseToleranzFromBeobachtung adopts the record's value. For example level 2
					' and Toleranz 5 give either a skip or level 5.
					If iID_Toleranz > iGenauigkeit Then
						Select Case Properties.FehlendeGenauigkeit
							Case Assistents.DevEx.frmAssiExportShape.eRasterFehlendeGenauigkeit.NoExport
								_NumNoEnoughToleranz += 1
								Continue For
							Case Assistents.DevEx.frmAssiExportShape.eRasterFehlendeGenauigkeit.UseGenauigkeitFromExport
							Case Assistents.DevEx.frmAssiExportShape.eRasterFehlendeGenauigkeit.UseToleranzFromBeobachtung
								iGenauigkeit = iID_Toleranz
								_NumUseToleranz += 1
						End Select
					End If

					' The release accuracy can only make the level coarser: level 2 with
					' Herausgabegenauigkeit 4 becomes 4, while Herausgabegenauigkeit 1 leaves it
					' at 2.
					If Properties.IsUseHerausgabe = True Then
						If iID_Herausgabegenauigkeit > iGenauigkeit Then
							iGenauigkeit = iID_Herausgabegenauigkeit
							_NumUseHerausgabe += 1
						End If
					End If

					' A level of 0 is treated as 1, the case in which the point is neither snapped
					' nor its codes shortened.
					If iGenauigkeit = 0 Then
						iGenauigkeit = 1
					End If

					' The per-row cancel check is reached only by rows that passed the skip tests.
					' It discards the output through StopExport(True), resets the state, raises
					' WorkCanceled and returns False, which DoExport takes as the end of the run.
					If WorkState = clsEnums.eExportState.CancelQuestioned Then
						Call StopExport(True)
						WorkState = clsEnums.eExportState.NoWork
						RaiseEvent WorkCanceled()

						Return False
					End If

					' Levels above 1 move the point to the center of a grid cell: EPSG 3035 uses
					' the LAEA 10 km grid item, every other EPSG the TK25 sheet. Levels 2 to 5 ask
					' for subdivision depths 5 down to 2, levels 6 and 7 for depth 1, levels 8 and
					' 9 for depth 0. Level 4, for example, asks for depth 3 and replaces dX and dY
					' with that cell's center.
					If iGenauigkeit > 1 Then
						Select Case EPSG
							Case 3035
								oRasterItem = Application.NetObjects.GISFunctions.GetLAEA10Item(dX, dY, clsCoordinateSystems.Proj4_WGS84)
							Case Else
								oRasterItem = Application.NetObjects.GISFunctions.GetTK25Item(dX, dY, clsCoordinateSystems.Proj4_WGS84)
						End Select

						' Without a grid item for the point the coordinates stay as they are.
						If oRasterItem IsNot Nothing Then
							Select Case iGenauigkeit
								Case 2
									iRasterValue = oRasterItem.GetRasterValue(dX, dY, clsCoordinateSystems.Proj4_WGS84, 5, 1)
								Case 3
									iRasterValue = oRasterItem.GetRasterValue(dX, dY, clsCoordinateSystems.Proj4_WGS84, 4, 1)
								Case 4
									iRasterValue = oRasterItem.GetRasterValue(dX, dY, clsCoordinateSystems.Proj4_WGS84, 3, 1)
								Case 5
									iRasterValue = oRasterItem.GetRasterValue(dX, dY, clsCoordinateSystems.Proj4_WGS84, 2, 1)
								Case 6, 7
									iRasterValue = oRasterItem.GetRasterValue(dX, dY, clsCoordinateSystems.Proj4_WGS84, 1, 1)
								Case 8, 9
									iRasterValue = oRasterItem.GetRasterValue(dX, dY, clsCoordinateSystems.Proj4_WGS84, 0, 1)
							End Select

							oTempCoordinate = oRasterItem.GetRasterCenter(iRasterValue, clsCoordinateSystems.Proj4_WGS84)
							dX = oTempCoordinate.X
							dY = oTempCoordinate.Y
						End If
					End If


					' The text cell codes are cut with the same level mapping, so that they do not
					' reveal more than the snapped point. Level 3, for example, keeps 4
					' characters, turning a Raster value "3546142" into "3546"; levels 8 and 9
					' clear Raster and LAEARaster and set MTBQ to null. The edits change oDataRow
					' itself, so the attribute copy below sees the shortened values.
					If iGenauigkeit > 1 Then
						Select Case iGenauigkeit
							Case 2
								iCellLength = 5
							Case 3
								iCellLength = 4
							Case 4
								iCellLength = 3
							Case 5
								iCellLength = 2
							Case 6, 7
								iCellLength = 1
							Case 8, 9
								iCellLength = 0
						End Select

						If iCellLength > 0 Then
							If NZ(oDataRow("Raster"), "").ToString.Trim.Length > iCellLength Then
								oDataRow("Raster") = NZ(oDataRow("Raster"), "").ToString.Trim.Substring(0, iCellLength)
							End If
							If NZ(oDataRow("LAEARaster"), "").ToString.Trim.Length > iCellLength Then
								oDataRow("LAEARaster") = NZ(oDataRow("LAEARaster"), "").ToString.Trim.Substring(0, iCellLength)
							End If
						Else
							oDataRow("Raster") = ""
							oDataRow("LAEARaster") = ""
							oDataRow("MTBQ") = DBNull.Value
						End If
					End If

					' The snapping above works in WGS84 (EPSG 4326); only then is the point
					' converted into the target system, and a failed conversion drops the row and
					' counts it in NumNoReproject.
					If EPSG <> 4326 Then
						If Application.NetObjects.Projection.ProjectPoint(dX, dY, 4326, EPSG) = False Then
							_NumNoReproject += 1
							Continue For
						End If
					End If

					' A point that cannot be built is counted in the same NumNoReproject total.
					oPoint = Application.NetObjects.CreatePoint(dX, dY)
					If oPoint Is Nothing Then
						_NumNoReproject += 1
						Continue For
					End If

					' The GUID is recorded only once a point exists, so rows dropped above are
					' never registered with the export.
					aGUIDs_Out.Add(sOrt_GUID_Daten)

					'' Center bearbeiten für VB
					If _GetOrtCenter = True Then
						If _DatasetType = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten Then
							If NZ(oDataRow("Ort_WKB"), "").ToString.Trim <> "" Then
								oCenter = BaseClasses.clsFunctions.BinaryToGeometry(oDataRow("Ort_WKB"))
							End If
							If oCenter IsNot Nothing Then
								If EPSG <> 4326 Then
									Call Application.NetObjects.Projection.ProjectGeometry(oCenter, "4326", CStr(EPSG))
								End If
							End If
						End If
					End If


					' The feature is added before its attributes are set; the loop then runs over
					' every field in the list, and each source type decides on its own whether to
					' skip a field.
					oFeature = _FeatureSet_Points.AddFeature(oPoint)
					For iLoop As Integer = 0 To Properties.ShapeFieldList.Count - 1
						oShapeField = Properties.ShapeFieldList.Item(iLoop)
						' Uses the same per-format column name that AddFieldsToFeatureSet used
						' when creating the column.
						Select Case Path.GetExtension(FileName).Trim.ToLower
							Case ".gpkg"
								sFeld = oShapeField.DataColumnFieldName
							Case Else
								sFeld = oShapeField.ShapeFieldName
						End Select

						Select Case oShapeField.DataSourceType
							' These source types are read straight from columns of the observation
							' row.
							Case clsShapeField.eDataSourceType.Daten, clsShapeField.eDataSourceType.Arten, clsShapeField.eDataSourceType.OrtsDaten, clsShapeField.eDataSourceType.Herkunft, clsShapeField.eDataSourceType.AufnahmeDaten, clsShapeField.eDataSourceType.Sonderfunktion, clsShapeField.eDataSourceType.NetzCode, clsShapeField.eDataSourceType.VorkommenIDs, clsShapeField.eDataSourceType.Favoriten
								' Unselected fields are skipped, matching the column test in
								' AddFieldsToFeatureSet.
								If oShapeField.IsVisible = False AndAlso oShapeField.IsStandardField = False Then
									Continue For
								End If
								Select Case oShapeField.FieldName.Trim.ToLower
									Case "LAEACellName".ToLower
										' The cell name is derived from the numeric cell code and
										' is left empty when the code is not a number.
										If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("LAEACellCode"), "")) Then oFeature.DataRow(sFeld) = Application.NetObjects.GISFunctions.GetLAEA10CellName(NZ(oDataRow("LAEACellCode"), ""))
									Case "LAEA1CellName".ToLower
										If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("LAEA1CellCode"), "")) Then oFeature.DataRow(sFeld) = Application.NetObjects.GISFunctions.GetLAEA1CellName(NZ(oDataRow("LAEA1CellCode"), ""))
									Case "Ortsbezeichnung".ToLower
										' With usage rules on and Verwendung 2, the place
										' description is replaced by a note saying it was removed
										' for the export, then cut to 254 characters.
										sInfoText = NZ(oDataRow(oShapeField.FieldName), "").ToString
										If Properties.IsUseVerwendung = True Then
											If iID_Verwendung = 2 Then
												sInfoText = oShapeField.FieldName & " bei Export gelöscht"
											End If
										End If
										If sInfoText.Length > 254 Then
											sInfoText = sInfoText.Substring(0, 254)
										End If
										oFeature.DataRow(sFeld) = sInfoText
									' The same replacement applies to Bemerkung; the text is cut
									' to 65535 characters for GeoPackage and to 254 for shapefile.
									Case "Bemerkung".ToLower
										sInfoText = NZ(oDataRow(oShapeField.FieldName), "").ToString
										If Properties.IsUseVerwendung = True Then
											If iID_Verwendung = 2 Then
												sInfoText = oShapeField.FieldName & " bei Export gelöscht"
											End If
										End If
										Select Case Path.GetExtension(FileName).Trim.ToLower
											Case ".gpkg"
												If sInfoText.Length > 65535 Then
													sInfoText = sInfoText.Substring(0, 65535)
												End If
											Case Else
												If sInfoText.Length > 254 Then
													sInfoText = sInfoText.Substring(0, 254)
												End If
										End Select
										oFeature.DataRow(sFeld) = sInfoText
									Case "Herausgabegenauigkeit".ToLower
										' Writes the text for the level actually applied to this
										' row, not the record's stored release accuracy.
										oFeature.DataRow(sFeld) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.DataAccuracy, iGenauigkeit, BaseClasses.clsEnums.eSprache.KeineAuswahl)
									Case "Geschlecht".ToLower
										' Maps the sex ID to German text; any other value,
										' including null, writes an empty string.
										Select Case NZ(oDataRow("ID_Geschlecht"), 0)
											Case BaseClasses.clsEnums.eGeschlecht.Maennlich
												oFeature.DataRow(sFeld) = "männlich"
											Case BaseClasses.clsEnums.eGeschlecht.Weiblich
												oFeature.DataRow(sFeld) = "weiblich"
											Case BaseClasses.clsEnums.eGeschlecht.Unbekannt
												oFeature.DataRow(sFeld) = "unbekannt"
											Case Else
												oFeature.DataRow(sFeld) = ""
										End Select
									Case "Art_Wirtsvogel".ToLower
										' A host bird ID of 0 or null gives an empty string, any
										' other ID the scientific name with author.
										Select Case NZ(oDataRow("ID_Art_Wirtsvogel"), 0)
											Case 0
												oFeature.DataRow(sFeld) = ""
											Case Else
												oFeature.DataRow(sFeld) = Application.NetObjects.ArtData.ArtData(NZ(oDataRow("ID_Art_Wirtsvogel"), 0)).Art_Wissenschaftlich_Autor
										End Select
									Case "Fundzustand".ToLower
										' The lookup fields below write a value only when the
										' stored ID is numeric; otherwise the attribute stays
										' unset.
										If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("ID_Fundzustand"), "")) Then
											oFeature.DataRow(sFeld) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundzustand, CInt(NZ(oDataRow("ID_Fundzustand"), 0)), BaseClasses.clsEnums.eSprache.KeineAuswahl)
										End If
									Case "Fundursache".ToLower
										If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("ID_Fundursache"), "")) Then
											oFeature.DataRow(sFeld) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundursache, CInt(NZ(oDataRow("ID_Fundursache"), 0)), BaseClasses.clsEnums.eSprache.KeineAuswahl)
										End If
									Case "Fundstatus".ToLower
										If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("ID_Fundstatus"), "")) Then
											oFeature.DataRow(sFeld) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundstatus, CInt(NZ(oDataRow("ID_Fundstatus"), 0)), BaseClasses.clsEnums.eSprache.KeineAuswahl)
										End If
									Case "BStatus_1".ToLower
										If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("ID_BStatus_1"), "")) Then
											oFeature.DataRow(sFeld) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BStatus1, CInt(NZ(oDataRow("ID_BStatus_1"), 0)), BaseClasses.clsEnums.eSprache.KeineAuswahl)
										End If
									Case "BStatus_2".ToLower
										If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("ID_BStatus_2"), "")) Then
											oFeature.DataRow(sFeld) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Brutstatus, CInt(NZ(oDataRow("ID_BStatus_2"), 0)), BaseClasses.clsEnums.eSprache.KeineAuswahl)
										End If
									Case "BStatus_3".ToLower
										If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("ID_BStatus_3"), "")) Then
											oFeature.DataRow(sFeld) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BStatus3, CInt(NZ(oDataRow("ID_BStatus_3"), 0)), BaseClasses.clsEnums.eSprache.KeineAuswahl)
										End If
									Case "BStatus_4".ToLower
										If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("ID_BStatus_4"), "")) Then
											oFeature.DataRow(sFeld) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BStatus4, CInt(NZ(oDataRow("ID_BStatus_4"), 0)), BaseClasses.clsEnums.eSprache.KeineAuswahl)
										End If
									Case "VerifikationRing".ToLower
										If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("ID_VerifikationRing"), "")) Then
											oFeature.DataRow(sFeld) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.VerifikationRingnummer, CInt(NZ(oDataRow("ID_VerifikationRing"), 0)), BaseClasses.clsEnums.eSprache.KeineAuswahl)
										End If
									Case "Modultyp".ToLower
										' Writes the description of the add-in type enum member
										' for ID_AddIn; a null ID is converted as 0.
										oFeature.DataRow(sFeld) = BaseClasses.clsEnums.GetEnumDescription(CType(NZ(oDataRow("ID_AddIn"), 0), BaseClasses.clsEnums.eAddInType))
									Case "Datum".ToLower
										' Each date-derived field below is written only when Datum
										' parses as a date.
										If IsDate(NZ(oDataRow("Datum"), "")) Then
											oFeature.DataRow(sFeld) = CDate(NZ(oDataRow("Datum"), ""))
										End If
									Case "DatumOhneUhrzeit".ToLower
										If IsDate(NZ(oDataRow("Datum"), "")) Then
											oFeature.DataRow(sFeld) = CDate(NZ(oDataRow("Datum"), "")).Date.ToString("dd.MM.yyyy")
										End If
									Case "DatumText".ToLower
										If IsDate(NZ(oDataRow("Datum"), "")) Then
											' Full dates give yyyy-MM-dd; otherwise month and year
											' fill in with "00" for the unknown parts. For example
											' Monat 7 with a year gives "YYYY-07-00", and a year
											' alone gives "YYYY-00-00"; a value of "0" counts as
											' unknown.
											oFeature.DataRow(sFeld) = CDate(NZ(oDataRow("Datum"), "")).Date.ToString("yyyy-MM-dd")
										ElseIf Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("Monat"), "").ToString.Trim) AndAlso Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("Jahr"), "").ToString.Trim) AndAlso NZ(oDataRow("Monat"), "").ToString.Trim <> "0" AndAlso NZ(oDataRow("Jahr"), "").ToString.Trim <> "0" Then
											oFeature.DataRow(sFeld) = NZ(oDataRow("Jahr"), "").ToString.Trim & "-" & CInt(NZ(oDataRow("Monat"), "").ToString.Trim).ToString("00") & "-00"
										ElseIf Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("Jahr"), "").ToString.Trim) AndAlso NZ(oDataRow("Jahr"), "").ToString.Trim <> "0" Then
											oFeature.DataRow(sFeld) = NZ(oDataRow("Jahr"), "").ToString.Trim & "-00-00"
										End If
									Case "Tag".ToLower
										If IsDate(NZ(oDataRow("Datum"), "")) Then
											oFeature.DataRow(sFeld) = CDate(NZ(oDataRow("Datum"), "")).Day
										End If
									Case "Uhrzeit".ToLower
										If IsDate(NZ(oDataRow("Datum"), "")) Then
											oFeature.DataRow(sFeld) = CDate(NZ(oDataRow("Datum"), "")).ToString("HH:mm")
										End If
									Case "GenauigkeitAnzahl".ToLower
										If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("ID_GenauigkeitAnzahl"), "")) Then
											oFeature.DataRow(sFeld) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, CInt(NZ(oDataRow("ID_GenauigkeitAnzahl"), 0)), BaseClasses.clsEnums.eSprache.KeineAuswahl)
										End If
									Case "GenauigkeitDatum".ToLower
										If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("ID_GenauigkeitDatum"), "")) Then
											oFeature.DataRow(sFeld) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitDatum, CInt(NZ(oDataRow("ID_GenauigkeitDatum"), 0)), BaseClasses.clsEnums.eSprache.KeineAuswahl)
										End If
									Case "EPSG".ToLower
										oFeature.DataRow(sFeld) = EPSG
									Case "Ortszuordnung (Typ)".ToLower
										' Rows without a place always get "keine Ortszuordnung",
										' even for an invisible standard field; with a place the
										' value is written only for a visible field, and
										' Flag_Basisort chooses between the other two texts.
										If (CStr(sOrt_GUID_Ort).Trim = "") Then
											oFeature.DataRow(sFeld) = "keine Ortszuordnung"
											Exit Select
										Else
											If oShapeField.IsVisible = False Then
												Exit Select
											End If

											If CBool(NZ(oDataRow("Flag_Basisort"), 0)) = True Then
												oFeature.DataRow(sFeld) = "Basisort"
											Else
												oFeature.DataRow(sFeld) = "feste Ortszuordnung"
											End If
										End If

									Case Else
										' Other fields are written by declared type. Boolean
										' source columns become 1 for "1", "ja", "true" or "wahr"
										' and 0 otherwise; numeric fields copy the value only when
										' it is numeric.
										Select Case oShapeField.ShapeFieldType
											Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
												If oDataRow.Table.Columns(oShapeField.FieldName).DataType.Name.ToString.Trim.ToLower = "Boolean".ToLower Then
													Select Case NZ(oDataRow(oShapeField.FieldName), "").ToString.Trim.ToLower
														Case "1", "ja", "true", "wahr"
															oFeature.DataRow(sFeld) = 1
														Case Else
															oFeature.DataRow(sFeld) = 0
													End Select
												Else
													If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow(oShapeField.FieldName), "")) = True Then
														oFeature.DataRow(sFeld) = NZ(oDataRow(oShapeField.FieldName), DBNull.Value)
													End If
												End If
											Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
												If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow(oShapeField.FieldName), "")) = True Then
													oFeature.DataRow(sFeld) = NZ(oDataRow(oShapeField.FieldName), DBNull.Value)
												End If
											' Text fields whose name contains "GUID" lose their
											' braces and, when 36 characters remain, are
											' reformatted by FormatGUID_Std. All text is cut to
											' 254 characters, and in GeoPackage a blank value is
											' stored as null instead of an empty string.
											Case Else
												sInfoText = NZ(oDataRow(oShapeField.FieldName), "").ToString
												If oShapeField.FieldName.ToUpper.Contains("GUID") = True Then
													sInfoText = sInfoText.Replace("{", "").Replace("}", "")
													If sInfoText.Length = 36 Then
														sInfoText = FormatGUID_Std(sInfoText)
													End If
												End If
												If sInfoText.Length > 254 Then
													sInfoText = sInfoText.Substring(0, 254)
												End If
												Select Case Path.GetExtension(FileName).Trim.ToLower
													Case ".gpkg"
														If sInfoText.Trim = "" Then
															oFeature.DataRow(sFeld) = DBNull.Value
														Else
															oFeature.DataRow(sFeld) = sInfoText
														End If
													Case Else
														oFeature.DataRow(sFeld) = sInfoText
												End Select
										End Select

								End Select
							' Additional fields are looked up per observation and field name in
							' oBeobachtungen.Details; an empty result leaves the attribute unset.
							Case clsShapeField.eDataSourceType.Zusatzfelder
								If sOrt_GUID_Daten.Trim = "" Then
									Continue For
								End If

								If oShapeField.IsVisible = False Then
									Continue For
								End If

								sInfoText = oBeobachtungen.Details.Value_Detail_Text(sOrt_GUID_Daten, oShapeField.FieldName)

								''bei Verwendung = Text für Wegfall
								If sInfoText.Trim <> "" Then
									Select Case oShapeField.ShapeFieldType
										Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
											If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
												oFeature.DataRow(sFeld) = CInt(sInfoText)
											End If
										Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
											If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
												' Dots are turned into commas before CDbl_DE, so a
												' stored "12.5" is passed on as "12,5".
												oFeature.DataRow(sFeld) = CDbl_DE(sInfoText.Replace(".", ","))
											End If
										Case Else
											If sInfoText.Length > 254 Then
												sInfoText = sInfoText.Substring(0, 254)
											End If
											oFeature.DataRow(sFeld) = NZ(sInfoText, "")
									End Select
								End If

							' A numeric field name is an ID passed to Value_Anzahl, and a count of
							' "0" leaves the attribute empty; a non-numeric name is read as a
							' column of the observation row.
							Case clsShapeField.eDataSourceType.Anzahlen
								If sOrt_GUID_Daten.Trim = "" Then
									Continue For
								End If

								If oShapeField.IsVisible = False Then
									Continue For
								End If

								sInfoText = ""
								If Standard.Components.clsGlobalFunctions.IsNumber(oShapeField.FieldName) = True Then
									sInfoText = oBeobachtungen.Details.Value_Anzahl(sOrt_GUID_Daten, CInt(oShapeField.FieldName))
									If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
										If sInfoText.Trim <> "0" Then
											oFeature.DataRow(sFeld) = CInt(sInfoText)
										End If
									End If
								Else
									If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow(oShapeField.FieldName), "")) = True Then
										oFeature.DataRow(sFeld) = NZ(oDataRow(oShapeField.FieldName), DBNull.Value)
									End If
								End If

							' Monitoring values are looked up only for numeric field names; zeros
							' are left empty for both integer and double fields.
							Case clsShapeField.eDataSourceType.Monitoringdaten
								If sOrt_GUID_Daten.Trim = "" Then
									Continue For
								End If

								If oShapeField.IsVisible = False Then
									Continue For
								End If

								sInfoText = ""
								If Standard.Components.clsGlobalFunctions.IsNumber(oShapeField.FieldName) = True Then sInfoText = oBeobachtungen.Details.Value_Monitoringdaten(sOrt_GUID_Daten, CInt(oShapeField.FieldName))

								''bei Verwendung = Text für Wegfall
								If sInfoText.Trim <> "" Then
									Select Case oShapeField.ShapeFieldType
										Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
											If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
												If sInfoText.Trim <> "0" Then
													oFeature.DataRow(sFeld) = CInt(sInfoText)
												End If
											End If
										Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
											If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
												If sInfoText.Trim <> "0" Then
													oFeature.DataRow(sFeld) = CDbl_DE(sInfoText.Replace(".", ","))
												End If
											End If
										Case Else
											If sInfoText.Length > 254 Then
												sInfoText = sInfoText.Substring(0, 254)
											End If
											oFeature.DataRow(sFeld) = NZ(sInfoText, "")
									End Select
								End If
							' Unlike the neighbouring detail types there is no empty-GUID test
							' here, and the field name is always converted to an integer ID.
							Case clsShapeField.eDataSourceType.Aufnahmedetails
								If oShapeField.IsVisible = False Then
									Continue For
								End If

								sInfoText = oBeobachtungen.Details.Value_AufnahmeDetail(sOrt_GUID_Daten, CInt(oShapeField.FieldName))

								''bei Verwendung = Text für Wegfall
								If sInfoText.Trim <> "" Then
									Select Case oShapeField.ShapeFieldType
										Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
											If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
												oFeature.DataRow(sFeld) = CInt(sInfoText)
											End If
										Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
											If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
												oFeature.DataRow(sFeld) = CDbl_DE(sInfoText.Replace(".", ","))
											End If
										Case Else
											If sInfoText.Length > 254 Then
												sInfoText = sInfoText.Substring(0, 254)
											End If
											oFeature.DataRow(sFeld) = NZ(sInfoText, "")
									End Select
								End If

							' Place details are keyed by GUID_Ort, so rows without a place skip
							' them.
							Case clsShapeField.eDataSourceType.OrtsDetails
								If sOrt_GUID_Ort.Trim = "" Then
									Continue For
								End If

								If oShapeField.IsVisible = False Then
									Continue For
								End If

								sInfoText = oBeobachtungen.Details.Value_OrtsDetail(sOrt_GUID_Ort, CInt(oShapeField.FieldName))

								''bei Verwendung = Text für Wegfall
								If sInfoText.Trim <> "" Then
									Select Case oShapeField.ShapeFieldType
										Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
											If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
												oFeature.DataRow(sFeld) = CInt(sInfoText)
											End If
										Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
											If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
												oFeature.DataRow(sFeld) = CDbl_DE(sInfoText.Replace(".", ","))
											End If
										Case Else
											If sInfoText.Length > 254 Then
												sInfoText = sInfoText.Substring(0, 254)
											End If
											oFeature.DataRow(sFeld) = NZ(sInfoText, "")
									End Select
								End If

							' Species details are keyed by the species ID; rows with ID 0 skip
							' them.
							Case clsShapeField.eDataSourceType.ArtenDetails
								If iID_Art = 0 Then Continue For

								If oShapeField.IsVisible = False Then
									Continue For
								End If

								sInfoText = oBeobachtungen.Details.Value_ArtenDetail(CStr(iID_Art), oShapeField.FieldName)

								''bei Verwendung = Text für Wegfall
								If sInfoText.Trim <> "" Then
									Select Case oShapeField.ShapeFieldType
										Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
											If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
												oFeature.DataRow(sFeld) = CInt(sInfoText)
											End If
										Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
											If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
												oFeature.DataRow(sFeld) = CDbl_DE(sInfoText.Replace(".", ","))
											End If
										Case Else
											If sInfoText.Length > 254 Then
												sInfoText = sInfoText.Substring(0, 254)
											End If
											oFeature.DataRow(sFeld) = NZ(sInfoText, "")
									End Select
								End If

							' Edit values are loaded once per place and reused while consecutive
							' rows share the same GUID_Ort. Because DoExport orders each batch by
							' GUID_Ort, ten observations at one place cause a single load.
							Case clsShapeField.eDataSourceType.Bearbeitungen
								If sOrt_GUID_Ort.Trim = "" Then
									Continue For
								End If

								If oShapeField.IsVisible = False Then
									Continue For
								End If

								If oBearbeitungenDaten Is Nothing = True Or sOrtGUID_Actual <> sOrt_GUID_Ort Then
									sOrtGUID_Actual = sOrt_GUID_Ort
									oBearbeitungen = New clsOrtShapeDatas(Application, sOrtGUID_Actual)
									oBearbeitungenDaten = oBearbeitungen.Dataset(oDataRow("GUID_Ort").ToString)
								End If

								' The first edit row whose FieldName matches wins; later matches
								' are ignored.
								For Each oBearbeitungDaten As DataRow In oBearbeitungenDaten.Tables(0).Rows
									If NZ(oBearbeitungDaten("FieldName"), "") = oShapeField.FieldName Then
										sInfoText = NZ(oBearbeitungDaten("Value"), "").ToString

										Select Case oShapeField.ShapeFieldType
											Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
												If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
													oFeature.DataRow(sFeld) = CInt(sInfoText)
												End If
											Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
												If Standard.Components.clsGlobalFunctions.IsNumber(sInfoText) = True Then
													oFeature.DataRow(sFeld) = CDbl_DE(sInfoText.Replace(".", ","))
												End If
											Case Else
												If sInfoText.Length > 254 Then
													sInfoText = sInfoText.Substring(0, 254)
												End If
												oFeature.DataRow(sFeld) = NZ(sInfoText, "")
										End Select

										Exit For
									End If
								Next

							' Here the test uses And rather than OrElse; both operands are plain
							' property reads.
							Case clsShapeField.eDataSourceType.OtherData
								If oShapeField.IsVisible = False And oShapeField.IsStandardField = False Then
									Continue For
								End If

								Select Case oShapeField.FieldName.Trim.ToLower
									Case "EPSG".ToLower
										oFeature.DataRow(sFeld) = EPSG
									' X and Y write dX and dY as they stand at this point, after
									' any grid snapping.
									Case "X".ToLower
										oFeature.DataRow(sFeld) = NZ(dX, DBNull.Value)
									Case "Y".ToLower
										oFeature.DataRow(sFeld) = NZ(dY, DBNull.Value)
									' A single-point place geometry gives its coordinate, any
									' other geometry its centroid; without a geometry the
									' observation point itself is used. yCenter below follows the
									' same rule.
									Case "xCenter".ToLower
										If oCenter IsNot Nothing Then
											If oCenter.NumPoints = 1 Then
												oFeature.DataRow(sFeld) = NZ(oCenter.Coordinates(0).X, DBNull.Value)
											Else
												oFeature.DataRow(sFeld) = NZ(oCenter.Centroid.X, DBNull.Value)
											End If
										Else
											oFeature.DataRow(sFeld) = NZ(dX, DBNull.Value)
										End If
									Case "yCenter".ToLower
										If oCenter IsNot Nothing Then
											If oCenter.NumPoints = 1 Then
												oFeature.DataRow(sFeld) = NZ(oCenter.Coordinates(0).Y, DBNull.Value)
											Else
												oFeature.DataRow(sFeld) = NZ(oCenter.Centroid.Y, DBNull.Value)
											End If
										Else
											oFeature.DataRow(sFeld) = NZ(dY, DBNull.Value)
										End If
									Case "Ortstypen".ToLower
										If sOrt_GUID_Ort.Trim = "" Then
											Continue For
										End If

										If oShapeField.IsVisible = False Then
											Continue For
										End If

										' Place types come as one text per place and are cut to
										' 254 characters.
										sInfoText = oBeobachtungen.Ortstypen.Value_OrtsTypen(sOrt_GUID_Ort)
										If sInfoText.Trim <> "" Then
											If sInfoText.Length > 254 Then
												sInfoText = sInfoText.Substring(0, 254)
											End If
											oFeature.DataRow(sFeld) = sInfoText
										End If
									' The wolf year comes from the full date when there is one,
									' otherwise from Monat and Jahr; an empty result leaves the
									' attribute unset.
									Case "Wolfsjahr".ToLower
										sInfoText = ""
										dt_Datum = DBValueToNullableDate(oDataRow("Datum"), False)
										If dt_Datum.HasValue Then
											sInfoText = Application.NetObjects.Functions.GetWolfsjahr(dt_Datum)
										Else
											If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("Monat"), 0)) And Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow("Jahr"), 0)) Then
												sInfoText = Application.NetObjects.Functions.GetWolfsjahr(CInt(NZ(oDataRow("Monat"), 0)), CInt(NZ(oDataRow("Jahr"), 0)))
											End If
										End If
										If sInfoText.Trim <> "" Then
											oFeature.DataRow(sFeld) = sInfoText
										End If
									Case Else
										Select Case oShapeField.ShapeFieldType
											Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
												If oDataRow.Table.Columns(oShapeField.FieldName).DataType.Name.ToString.Trim.ToLower = "Boolean".ToLower Then
													Select Case NZ(oDataRow(oShapeField.FieldName), "").ToString.Trim.ToLower
														Case "1", "ja", "true", "wahr"
															oFeature.DataRow(sFeld) = 1
														Case Else
															oFeature.DataRow(sFeld) = 0
													End Select
												Else
													If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow(oShapeField.FieldName), "")) = True Then
														oFeature.DataRow(sFeld) = NZ(oDataRow(oShapeField.FieldName), DBNull.Value)
													End If
												End If
											Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
												If Standard.Components.clsGlobalFunctions.IsNumber(NZ(oDataRow(oShapeField.FieldName), "")) = True Then
													oFeature.DataRow(sFeld) = NZ(oDataRow(oShapeField.FieldName), DBNull.Value)
												End If
											Case Else
												sInfoText = NZ(oDataRow(oShapeField.FieldName), "").ToString
												If oShapeField.FieldName.ToUpper.Contains("GUID") = True Then
													sInfoText = sInfoText.Replace("{", "").Replace("}", "")
													If sInfoText.Length = 36 Then
														sInfoText = FormatGUID_Std(sInfoText)
													End If
												End If
												If sInfoText.Length > 254 Then
													sInfoText = sInfoText.Substring(0, 254)
												End If
												oFeature.DataRow(sFeld) = sInfoText
										End Select
								End Select
						End Select
					Next

					' Counted only after every attribute of the feature was handled.
					_NumWorkDone += 1
				End If
			Next

			' Links the GUIDs exported from this batch to the export GUID, once per batch rather
			' than once per row.
			Call Application.NetObjects.Functions.AddGUIDsDatenToExport(Application, aGUIDs_Out, _GUID_Export)

			Return True

		Catch ex As Exception
			' sError is filled before rethrowing, so DoExport's caller sees the inner message even
			' though the wrapping message is generic.
			sError = ex.Message
			Throw New Exception("AddDatasetToFeatureSet war nicht erfolgreich.", ex)
		End Try

	End Function

	''' <summary>
	''' Runs the export set up by StartExport: fills the FeatureSet batch by batch, writes it
	''' through StopExport and raises WorkDone, or WorkCanceled on cancel. Returns True only on
	''' success; on an exception WorkState goes back to NoWork and the exception is rethrown
	''' wrapped.
	''' </summary>
	Public Function DoExport(ByRef sError As String) As Boolean

		Dim oBeobachtungenGUID As New Text.StringBuilder
		Dim oBeobachtungen As clsBeobachtungen
		Dim iLoop As Integer

		Try

			' From here on a second StartExport is refused until the state returns to NoWork.
			WorkState = clsEnums.eExportState.InProgress

			If ShowProgress = True Then
				TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, Application.System.MainWindow.Handle)
			End If

			'' Initialisierungen
			oBeobachtungen = New clsBeobachtungen(Application)

			'' FeatureSet
			_FeatureSet_Points = New FeatureSet(FeatureType.Point)

			' The column layout and the dataset type must be settled before the first batch query,
			' which uses _DatasetType.
			Properties.ShapeFieldList.RefreshFieldNames()

			Call AddFieldsToFeatureSet()

			' Features
			For iLoop = 0 To Observations.Count - 1
				' A cancel seen between GUIDs ends the run without calling StopExport, so no file
				' is written at all.
				If WorkState = clsEnums.eExportState.CancelQuestioned Then
					WorkState = clsEnums.eExportState.NoWork
					RaiseEvent WorkCanceled()

					Return False
				End If

				If oBeobachtungenGUID.Length > 0 Then
					oBeobachtungenGUID.Append(",")
				End If
				' Each GUID is formatted for the SQL IN list of the current database connection
				' and joined with commas.
				oBeobachtungenGUID.Append(FormatGUID(_Observations.Item(iLoop), Application.Database.OLEDBConnection, ",", True))

				' A batch is sent once the list grows past MaxQueryLength or the last GUID is
				' reached; the check follows the append, so a batch may exceed the limit by one
				' GUID. If every formatted GUID with its comma took 40 characters and the limit
				' were 1000, 26 GUIDs would make 1039 characters and trigger the query.
				If oBeobachtungenGUID.ToString.Length > Application.Database.MaxQueryLength OrElse iLoop = Observations.Count - 1 Then
					'' Menge erreicht
					oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & oBeobachtungenGUID.ToString & ")"
					' Ordering by place lets AddDatasetToFeatureSet reuse the edit data of one
					' place across consecutive rows.
					oBeobachtungen.OrderClause = "tblDaten.GUID_Ort"
					oBeobachtungen.DatasetTyp = _DatasetType

					' False stems from a missing dataset or a cancel inside the rows; in the
					' cancel case WorkCanceled was already raised there, so it is not raised again
					' here.
					If AddDatasetToFeatureSet(oBeobachtungen, sError) = False Then
						If _Progress IsNot Nothing Then
							_Progress.CloseProgress()
							_Progress = Nothing
						End If
						WorkState = clsEnums.eExportState.NoWork
						Return False
					End If

					' Cleared only after a sent batch, so the next GUID starts a new IN list.
					oBeobachtungenGUID.Clear()
				End If

				' The second half of the progress steps, one per GUID; the first half comes from
				' the rows.
				If _Progress IsNot Nothing Then
					_Progress.PerformStep()
				End If
			Next iLoop

			If _Progress IsNot Nothing Then
				' Fills the bar, since skipped GUIDs or missing rows can leave it short of the
				' maximum.
				_Progress.Value = _Progress.MaxValue
				System.Windows.Forms.Application.DoEvents()
			End If

			' A cancel that arrived after the last poll makes StopExport discard the output
			' instead of keeping it.
			Call StopExport(WorkState = clsEnums.eExportState.CancelQuestioned)

			' Catches a cancel that arrived during the final batch or while the file was being
			' written.
			If WorkState = clsEnums.eExportState.CancelQuestioned Then
				WorkState = clsEnums.eExportState.NoWork
				RaiseEvent WorkCanceled()

				Return False
			End If

			WorkState = clsEnums.eExportState.NoWork
			RaiseEvent WorkDone()

			Return True

		Catch ex As Exception
			' The state is reset and the form closed so that the instance can be started again
			' after an error.
			sError = ex.Message
			WorkState = clsEnums.eExportState.NoWork
			If _Progress IsNot Nothing Then
				_Progress.CloseProgress()
				_Progress = Nothing
			End If
			Throw New Exception("DoExport war nicht erfolgreich.", ex)
		Finally
			' Runs on every exit path, including the early returns, and clears the taskbar
			' progress.
			If ShowProgress = True Then
				TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Application.System.MainWindow.Handle)
			End If
		End Try

	End Function

	''' <summary>
	''' Asks for confirmation before cancelling; a Yes only sets WorkState, which DoExport and
	''' AddDatasetToFeatureSet poll, and sets CancelRequested on a GeoPackage write in progress.
	''' </summary>
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
		If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
			WorkState = clsEnums.eExportState.CancelQuestioned
			If _GeoPackage IsNot Nothing Then
				_GeoPackage.CancelRequested = True
			End If

			' The form is closed and disposed right away, so later progress calls in the running
			' export see Nothing and are skipped.
			If _Progress IsNot Nothing Then
				_Progress.CloseProgress()
				_Progress.Dispose()
				_Progress = Nothing
			End If

			' Lets the closed dialog and form disappear from the screen before control returns to
			' the export loop.
			System.Windows.Forms.Application.DoEvents()
		End If
	End Sub

End Class
