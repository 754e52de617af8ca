' Builds a sorted set of raster cells for the current federal state and fills them with
' observation records chosen by GUID. DoWork runs the whole job in three steps: it clears the set,
' then InitRasterItems can pre-create an entry for every cell, or sub-cell, that touches the
' state, and then CalculateRasterItems loads the records in batches. For each record,
' CalculateRasterItems applies the usage and release-accuracy filters, finds the cell that holds
' its WGS84 point and adds the record to that cell's entry. WorkState guards against starting a
' second run and carries the cancel request from the progress form's CancelClicked handler into
' the calculation loop. Both steps share one progress form and the _CountDoEvents counter.
Imports System.Text
Imports NORNERIO.MultiBaseCS.Tables
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports System.Collections.Generic
Imports NORNERIO.Standard.Components.Forms

Public Class clsRasterData

	Private _Transaction As System.Data.OleDb.OleDbTransaction = Nothing
	''' <summary>
	''' Keys have the form "&lt;cell value&gt;_&lt;sub-index&gt;", for example "1234_0". Because
	''' this is a SortedList, Item(Index) walks the entries in the keys' string order, and Add
	''' throws if a key already exists.
	''' </summary>
	Private _Dictionary As New SortedList(Of String, clsRasterDataItem)
	Private _GUID_Daten As clsGUIDCollection
	''' <summary>
	''' WithEvents lets _Progress_CancelClicked receive the form's cancel event. The form is created
	''' in either step and is set to Nothing when CalculateRasterItems ends or is cancelled.
	''' </summary>
	Private WithEvents _Progress As frmProgress
	Private _NumToWork As Integer = 0
	Private _NumWorkDone As Integer = 0
	''' <summary>
	''' Counts the progress steps since the last DoEvents call, so PerformProgressStep pumps the
	''' message loop only on every eleventh step.
	''' </summary>
	Private _CountDoEvents As Integer = 0

	Private Const cPROJ4WGS84 As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "
	''' <summary>
	''' The maximum length, in characters, that the comma-separated GUID list may reach before a
	''' batch query is sent.
	''' </summary>
	Private Const cDBQueryLength As Integer = 10000

#Region "Properties"
	Public Property Application As clsApplication
	Public Property FillAllRasters As Boolean = True
	Public Property ShowProgress As Boolean = True

	Public Property IsUseVerwendung As Boolean = True
	Public Property IsExportBehoerdenintern As Boolean = False
	Public Property IsUseHerausgabe As Boolean = True

	Public Property Genauigkeit As clsEnums.eToleranz = clsEnums.eToleranz.Raster_MTB
	Public ReadOnly Property RasterType As NORNERIO.Standard.GIS.clsFunctions.eRasterType = NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_TK_25
	''' <summary>
	''' Maps Genauigkeit to the subdivision depth that GetAllRasterValues and GetRasterValue use.
	''' Depth 0 means the whole cell with no sub-cells, so Raster_Quadrant gives 1 and
	''' genau_100_bis_500_m gives 5.
	''' </summary>
	Private ReadOnly Property RasterLength As Integer
		Get
			Select Case Genauigkeit
				Case clsEnums.eToleranz.genau_100_bis_500_m
					Return 5
				Case clsEnums.eToleranz.genau_500_bis_1000_m
					Return 4
				Case clsEnums.eToleranz.Raster_16tel_Quadrant
					Return 3
				Case clsEnums.eToleranz.Raster_4tel_Quadrant
					Return 2
				Case clsEnums.eToleranz.Raster_Quadrant
					Return 1
				Case clsEnums.eToleranz.Raster_TK25_Quadrant_ungenau, clsEnums.eToleranz.Raster_MTB, clsEnums.eToleranz.ungenau
					Return 0
				Case Else
					Return 0
			End Select
		End Get
	End Property

	Public Property WorkState As eWorkState = eWorkState.NoWork
	Public ReadOnly Property Count As Integer
		Get
			Return _Dictionary.Count
		End Get
	End Property
	''' <summary>
	''' Returns Nothing for an index outside 0 to Count-1 instead of throwing. The position follows
	''' the sorted key order, not the order in which entries were inserted.
	''' </summary>
	Default Public ReadOnly Property Item(Index As Integer) As clsRasterDataItem
		Get
			If Index < 0 Or Index >= Count Then
				Return Nothing
			Else
				Return _Dictionary(_Dictionary.Keys(Index))
			End If
		End Get
	End Property
	Public ReadOnly Property NumToWork As Integer
		Get
			Return _NumToWork
		End Get
	End Property
	Public ReadOnly Property NumWorkDone As Integer
		Get
			Return _NumWorkDone
		End Get
	End Property
	''' <summary>
	''' Both LAEA grid types use the LAEA string and every other type uses TK25. The state geometry
	''' is reprojected into this system before any cell is tested against it.
	''' </summary>
	Private ReadOnly Property RasterFeaturesPROJ4 As String
		Get
			Select Case RasterType
				Case NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_1
					Return clsCoordinateSystems.Proj4_LAEA
				Case NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_10
					Return clsCoordinateSystems.Proj4_LAEA
				Case Else
					Return clsCoordinateSystems.Proj4_TK25
			End Select
		End Get
	End Property
#End Region

#Region "Constructor"
	''' <summary>
	''' The value is assigned to _RasterType, the backing field of the read-only RasterType
	''' property, so the grid type is fixed for the life of the object.
	''' </summary>
	Sub New(Application As clsApplication, RasterType As NORNERIO.Standard.GIS.clsFunctions.eRasterType)
		Me.Application = Application
		_RasterType = RasterType
	End Sub
#End Region


#Region "Funktionen"
	Public Property GUIDs_Daten As clsGUIDCollection
		Get
			Return _GUID_Daten
		End Get
		Set(value As clsGUIDCollection)
			_GUID_Daten = value
		End Set
	End Property
	''' <summary>
	''' Runs the cheap extent test first and the exact geometry test only when that passes. Both
	''' tests use the cell's bounding envelope rather than its polygon, so a cell counts as inside
	''' when its rectangle overlaps the state.
	''' </summary>
	Private Function CheckBundesland(oRasterItem As clsRasterItem, GeometryBundesland As Geometry, GeometryBundeslandExtent As Extent) As Boolean
		If Not GeometryBundeslandExtent.Intersects(oRasterItem.Polygon.Envelope.EnvelopeInternal) Then Return False
		If Not GeometryBundesland.Intersects(oRasterItem.Polygon.Envelope) Then Return False
		Return True
	End Function
	''' <summary>
	''' When FillAllRasters is False, this does nothing, and cells are created only for the cells
	''' that records fall into. Otherwise, if RasterValues is empty, each matching cell gets one
	''' "value_0" entry, and if not, it gets one child-polygon entry per sub-index, for example
	''' "1234_1" to "1234_4" for four values.
	''' </summary>
	Private Sub InitRasterItems()
		Dim oRasterItem As clsRasterItem = Nothing
		Dim oRasterDataItem As clsRasterDataItem = Nothing
		Dim RasterValues As List(Of Integer)
		Dim RasterItems As List(Of clsRasterItem)
		Dim GeometryBundeslandPROJ4String As String
		Dim Index As Integer
		Dim ChildPolygon As Polygon
		Dim InBundesland As Boolean = False
		Dim GeometryBundesland As Geometry
		Dim GeometryBundeslandExtent As Extent

		If Not FillAllRasters Then Return

		RasterValues = Application.NetObjects.GISFunctions.GetAllRasterValues(RasterLength)

		If ShowProgress Then
			_Progress = New frmProgress(False)
			With _Progress
				.AllowCancel = True
				.Title = Application.Version.AppTitle
				.MinValue = 0
				.MaxValue = 100
				.Value = 0
				.Increment = 1
				.InfoText = "Benötigte Raster werden ermittelt... Bitte warten..."
				.Show(Application.System.MainWindow)
				.Refresh()
			End With
			System.Windows.Forms.Application.DoEvents()
		End If

		' Loads every cell of the chosen grid for the state. Each cell is then checked against the
		' state geometry below.
		Select Case RasterType
			Case NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_1
				RasterItems = Application.NetObjects.GISFunctions.GetLAEA1Items(Application.System.Bundesland)
			Case NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_10
				RasterItems = Application.NetObjects.GISFunctions.GetLAEA10Items(Application.System.Bundesland)
			Case Else
				RasterItems = Application.NetObjects.GISFunctions.GetTK25Items(Application.System.Bundesland)
		End Select

		' The form's maximum becomes the number of cells. Each cell advances it once through
		' PerformProgressStep(False), which leaves NumWorkDone unchanged.
		If ShowProgress Then
			_Progress.MaxValue = RasterItems.Count
			_Progress.Refresh()
			System.Windows.Forms.Application.DoEvents()
		End If

		GeometryBundeslandPROJ4String = NORNERIO.Standard.GIS.clsFunctions.GeometryToString(Application.NetObjects.Bundesland.Geometry)
		GeometryBundesland = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(GeometryBundeslandPROJ4String)

		' CoordSys is loaded with the state geometry's PROJ4 string, so the geometry is projected
		' only when that system differs from the grid's system.
		Application.NetObjects.CoordSys.FromPROJ4String(Application.NetObjects.Bundesland.GeometryPROJ4)
		If Not Application.NetObjects.CoordSys.IsEqual(RasterFeaturesPROJ4) Then
			Application.NetObjects.Projection.ProjectGeometry(GeometryBundesland, Application.NetObjects.CoordSys.PROJ4String, Me.RasterFeaturesPROJ4)
		End If
		' The extent is taken after any projection, so the quick pre-filter in CheckBundesland
		' works in the same coordinate system as the cells.
		GeometryBundeslandExtent = New Extent(GeometryBundesland.EnvelopeInternal)

		For Each oRasterItem In RasterItems
			InBundesland = CheckBundesland(oRasterItem, GeometryBundesland, GeometryBundeslandExtent)

			If InBundesland Then
				If RasterValues.Count = 0 Then
					oRasterDataItem = New clsRasterDataItem(oRasterItem.Polygon, oRasterItem.PROJ4, oRasterItem.Value, oRasterItem.Name, 0)
					_Dictionary.Add(oRasterItem.Value & "_0", oRasterDataItem)
				Else
					For Each Index In RasterValues
						ChildPolygon = oRasterItem.ChildPolygon(Index)
						oRasterDataItem = New clsRasterDataItem(ChildPolygon, oRasterItem.PROJ4, oRasterItem.Value, oRasterItem.Name, Index)
						_Dictionary.Add(oRasterItem.Value & "_" & Index.ToString, oRasterDataItem)
					Next
				End If
			End If
			PerformProgressStep(False)
		Next
	End Sub
	''' <summary>
	''' Pass True to also count one processed record. For example, the counter runs 1 to 11,
	''' DoEvents is called on the eleventh step, and the counter resets to 0.
	''' </summary>
	Private Sub PerformProgressStep(AddNumWorkDone As Boolean)
		If AddNumWorkDone Then _NumWorkDone += 1
		If Not (_Progress Is Nothing) Then _Progress.Value += 1
		_CountDoEvents += 1
		If _CountDoEvents > 10 Then
			System.Windows.Forms.Application.DoEvents()
			_CountDoEvents = 0
		End If
	End Sub
	''' <summary>
	''' Returns False without doing any work if a run is already active or the GUID list is empty.
	''' The list must be set before the call, because Count is read on it directly. Returns False
	''' after a cancel, leaving in _Dictionary whatever entries were already added.
	''' </summary>
	Private Function CalculateRasterItems() As Boolean
		Dim sbGUIDs As New StringBuilder
		Dim Ds As DataSet
		Dim Beobachtungen As clsBeobachtungen
		Dim oRasterItem As clsRasterItem = Nothing
		Dim oRasterDataItem As clsRasterDataItem = Nothing
		Dim GUID As String
		Dim ArtDeutsch As String
		Dim ArtWissenschaftlich As String
		Dim IDArt As Integer
		Dim IDHerausgabe As Integer
		Dim IDVerwendung As Integer
		Dim IDToleranz As Integer
		Dim Datum As Nullable(Of Date)
		Dim Jahr As Integer
		Dim xWGS84 As Double
		Dim yWGS84 As Double
		Dim NumContained As Integer
		Dim Key As String
		Dim InBundesland As Boolean = False
		Dim GeometryBundeslandPROJ4String As String = ""
		Dim GeometryBundesland As Geometry
		Dim GeometryBundeslandExtent As Extent

		If WorkState <> eWorkState.NoWork Then Return False
		If _GUID_Daten.Count = 0 Then Return False

		_NumToWork = _GUID_Daten.Count
		WorkState = eWorkState.InProgress

		' Reuses the form that InitRasterItems left open, and creates a new one only if none
		' exists, then resets its range to the number of GUIDs.
		If ShowProgress Then
			If _Progress Is Nothing Then
				_Progress = New frmProgress(False)
				With _Progress
					.Title = Application.Version.AppTitle
					.Increment = 1
					.Show(Application.System.MainWindow)
				End With
			End If
			With _Progress
				.AllowCancel = True
				.MinValue = 0
				.MaxValue = Me.NumToWork
				.Value = 0
				.InfoText = "Rasterdaten werden berechnet... Bitte warten..."
				.Refresh()
			End With
			System.Windows.Forms.Application.DoEvents()
		End If

		GeometryBundeslandPROJ4String = NORNERIO.Standard.GIS.clsFunctions.GeometryToString(Application.NetObjects.Bundesland.Geometry)
		GeometryBundesland = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(GeometryBundeslandPROJ4String)

		Application.NetObjects.CoordSys.FromPROJ4String(Application.NetObjects.Bundesland.GeometryPROJ4)
		If Not Application.NetObjects.CoordSys.IsEqual(RasterFeaturesPROJ4) Then
			Application.NetObjects.Projection.ProjectGeometry(GeometryBundesland, Application.NetObjects.CoordSys.PROJ4String, Me.RasterFeaturesPROJ4)
		End If
		GeometryBundeslandExtent = New Extent(GeometryBundesland.EnvelopeInternal)

		Beobachtungen = New clsBeobachtungen(Application)

		For NumContained = 0 To _GUID_Daten.Count - 1
			' The cancel flag is checked only here, once per GUID, so a batch that is already
			' running finishes its rows before the cancel takes effect.
			If WorkState = eWorkState.CancelQuestioned Then
				If Not (_Progress Is Nothing) Then
					_Progress.CloseProgress()
				End If
				_Progress = Nothing
				WorkState = eWorkState.NoWork
				Return False
			End If

			If sbGUIDs.ToString = "" Then
				sbGUIDs.Append(clsGlobalFunctions.FormatGUID(_GUID_Daten.Item(NumContained), Application.Database.OLEDBConnection, ",", True))
			Else
				sbGUIDs.Append("," & clsGlobalFunctions.FormatGUID(_GUID_Daten.Item(NumContained), Application.Database.OLEDBConnection, ",", True))
			End If
			' A batch is sent once the list grows past the limit or the last GUID has been added.
			' A batch can therefore go over cDBQueryLength by the one GUID that pushed it past.
			If sbGUIDs.ToString.Length > cDBQueryLength Or NumContained = _GUID_Daten.Count - 1 Then
				' With usage filtering, internal exports also accept ID_Verwendung 4, while other
				' exports accept only 0, 1 and 2.
				If IsUseVerwendung Then
					If IsExportBehoerdenintern Then
						Beobachtungen.WhereClause = String.Format("tblDaten.GUID_Daten IN ({0}) AND tblDaten.ID_Verwendung IN (0,1,2,4)", sbGUIDs.ToString)
					Else
						Beobachtungen.WhereClause = String.Format("tblDaten.GUID_Daten IN ({0}) AND tblDaten.ID_Verwendung IN (0,1,2)", sbGUIDs.ToString)
					End If
				Else
					Beobachtungen.WhereClause = String.Format("tblDaten.GUID_Daten IN ({0})", sbGUIDs.ToString)
				End If
				Beobachtungen.DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenRasterCalculation
				Ds = Beobachtungen.Dataset
				If Not (Ds Is Nothing) Then

					For Each Row As DataRow In Ds.Tables(0).Rows
						GUID = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(Row("GUID_Daten"), "").ToString)
						ArtDeutsch = clsGlobalFunctions.NZ(Row("Art_Deutsch"), "").ToString
						ArtWissenschaftlich = clsGlobalFunctions.NZ(Row("Art_Wissenschaftlich"), "").ToString
						IDArt = clsGlobalFunctions.NZ(Row("ID_Art"), 0)
						Datum = clsGlobalFunctions.NZ(Row("Datum"), Nothing)
						IDHerausgabe = clsGlobalFunctions.NZ(Row("ID_Herausgabegenauigkeit"), 0)
						IDVerwendung = clsGlobalFunctions.NZ(Row("ID_Verwendung"), 0)
						IDToleranz = clsGlobalFunctions.NZ(Row("ID_Toleranz"), 1)
						IDArt = clsGlobalFunctions.NZ(Row("ID_Art"), 0)
						' The year comes from Datum when it is present, and otherwise from the
						' Jahr column, which defaults to 0.
						If Datum.HasValue Then
							Jahr = Datum.Value.Year
						Else
							Jahr = clsGlobalFunctions.NZ(Row("Jahr"), 0)
						End If
						xWGS84 = clsGlobalFunctions.NZ(Row("xWGS84"), 0)
						yWGS84 = clsGlobalFunctions.NZ(Row("yWGS84"), 0)

						' Rows with no GUID, or with both coordinates at 0, cannot be placed in a
						' cell, so they only advance the progress.
						If clsGlobalFunctions.NZ(Row("GUID_Daten"), "").ToString = "" Then
							PerformProgressStep(True)
							Continue For
						End If
						If xWGS84 = 0 And yWGS84 = 0 Then
							PerformProgressStep(True)
							Continue For
						End If

						If IsUseVerwendung Then
							' The usage is resolved in this order: the record's own value,
							' then the species default for the federal state, then
							' OhneEinschraenkung.
							If IDVerwendung = 0 Then IDVerwendung = Application.NetObjects.ArtData.ArtDataVerwendung(IDArt).Get_ID_Verwendung(Application.System.Bundesland)
							If IDVerwendung = 0 Then IDVerwendung = clsEnums.eVerwendung.OhneEinschraenkung
							' Internal exports drop only KeineHerausgabe, and the empty If branch
							' keeps every other record. Other exports also drop
							' NurBehoerdenintern.
							If IsExportBehoerdenintern Then
								If IDVerwendung <> clsEnums.eVerwendung.KeineHerausgabe Then
								Else
									PerformProgressStep(True)
									Continue For
								End If
							Else
								If IDVerwendung = clsEnums.eVerwendung.KeineHerausgabe OrElse IDVerwendung = clsEnums.eVerwendung.NurBehoerdenintern Then
									PerformProgressStep(True)
									Continue For
								End If
							End If
						End If

						' Release accuracy is resolved the same way as usage: the record's own
						' value, then the species default for the state, then ungenau. A record is
						' skipped when that value is numerically greater than Genauigkeit.
						If IsUseHerausgabe Then
							If IDHerausgabe = 0 Then IDHerausgabe = Application.NetObjects.ArtData.ArtDataHerausgabe(IDArt).Get_ID_Herausgabegenauigkeit(Application.System.Bundesland)
							If IDHerausgabe = 0 Then IDHerausgabe = clsEnums.eToleranz.ungenau
							If IDHerausgabe > Genauigkeit Then
								PerformProgressStep(True)
								Continue For
							End If
						End If

						' Finds the cell of the chosen grid that contains the WGS84 point. A
						' result of Nothing means the point is in no cell, and the row is skipped.
						Select Case RasterType
							Case NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_1
								oRasterItem = Application.NetObjects.GISFunctions.GetLAEA1Item(xWGS84, yWGS84, cPROJ4WGS84)
							Case NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_10
								oRasterItem = Application.NetObjects.GISFunctions.GetLAEA10Item(xWGS84, yWGS84, cPROJ4WGS84)
							Case Else
								oRasterItem = Application.NetObjects.GISFunctions.GetTK25Item(xWGS84, yWGS84, cPROJ4WGS84)
						End Select

						If oRasterItem Is Nothing Then
							PerformProgressStep(True)
							Continue For
						End If

						InBundesland = CheckBundesland(oRasterItem, GeometryBundesland, GeometryBundeslandExtent)
						If Not InBundesland Then
							PerformProgressStep(True)
							Continue For
						End If

						' Key is the record's sub-cell at the current RasterLength depth. Cells
						' missing from the pre-filled set are created here on first use, so this
						' step also works when FillAllRasters is False.
						Key = oRasterItem.GetRasterValue(xWGS84, yWGS84, cPROJ4WGS84, Me.RasterLength, 1)
						If Not _Dictionary.ContainsKey(oRasterItem.Value & "_" & Key) Then
							If RasterLength = 0 Then
								oRasterDataItem = New clsRasterDataItem(oRasterItem.Polygon, oRasterItem.PROJ4, oRasterItem.Value, oRasterItem.Name, 0)
								_Dictionary.Add(oRasterItem.Value & "_0", oRasterDataItem)
							Else
								oRasterDataItem = New clsRasterDataItem(oRasterItem.ChildPolygon(Key), oRasterItem.PROJ4, oRasterItem.Value, oRasterItem.Name, Key)
								_Dictionary.Add(oRasterItem.Value & "_" & Key.ToString, oRasterDataItem)
							End If
						End If

						' Attaches the record to its cell entry. The cell is looked up by the same
						' value and sub-index key that was built above.
						_Dictionary.Item(oRasterItem.Value & "_" & Key).Add(GUID, IDArt, ArtDeutsch, ArtWissenschaftlich, Datum, Jahr)
					Next
				End If
				' The GUID buffer is emptied after each batch, even when no dataset came back, so
				' the next batch starts fresh.
				sbGUIDs.Clear()
			End If

			PerformProgressStep(True)
		Next

		If Not (_Progress Is Nothing) Then
			_Progress.CloseProgress()
		End If
		_Progress = Nothing

		Return True
	End Function
	''' <summary>
	''' The public entry point. It refuses to start while WorkState is not NoWork, and rebuilds the
	''' dictionary from scratch on each run.
	''' </summary>
	Public Function DoWork() As Boolean
		If WorkState <> eWorkState.NoWork Then Return False
		_Dictionary.Clear()
		InitRasterItems()
		Return CalculateRasterItems()
	End Function
#End Region

#Region "Subs"
	''' <summary>
	''' Sets only the flag, after the user confirms. InitRasterItems never reads it, so a cancel
	''' takes effect only inside the GUID loop of CalculateRasterItems.
	''' </summary>
	Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
		If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", Me.Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
			WorkState = eWorkState.CancelQuestioned
		End If
	End Sub
#End Region

#Region "Enumerations"
	''' <summary>
	''' NoWork allows a run to start, InProgress is set when the calculation begins, and
	''' CancelQuestioned asks the loop to stop at its next check.
	''' </summary>
	Public Enum eWorkState As Integer
		NoWork = 0
		InProgress = 1
		CancelQuestioned = 2
	End Enum
#End Region

End Class
