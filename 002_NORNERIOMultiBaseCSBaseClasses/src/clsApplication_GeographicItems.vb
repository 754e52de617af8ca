' Maintains a cached shapefile of geographic areas and finds which areas contain a given point.
' Init hands off to ResetItems, which checks the cache via ExistsShapeFile. If the cache is
' missing or stale, it rebuilds it from tblGeographicItems rows with a progress form; otherwise it
' copies the saved shapefile into memory. GetGeographicItems filters the in-memory FeatureSet for
' polygons containing the point, and the other public lookups shape that list. _IsInit and
' _InitInProgress are shared guards: lookups return empty results until a load succeeds, and Clear
' does nothing while a load runs.
Imports NORNERIO.Standard.BaseClasses
Imports System.Windows.Forms
Imports System.Windows.Forms.Form
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Data
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data
Imports GeoAPI.Geometries
Imports System.IO

Public Class clsApplication_GeographicItems

	Private _App As clsApplication
	''' <summary>
	''' Uses CommonApplicationData below OS major version 6, otherwise the %PUBLIC% folder, then a
	''' fixed subfolder. The path always ends in a backslash so file names can be appended directly.
	''' </summary>
	Private ReadOnly Property ShapeFilePath As String
		Get
			Dim pth As String

			If Environment.OSVersion.Version.Major < 6 Then
				pth = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString & "\melrevik GmbH\MultiBaseCS"
			Else
				pth = Environment.ExpandEnvironmentVariables("%PUBLIC%\melrevik GmbH\MultiBaseCS").ToString
			End If

			If pth.EndsWith("\") = False Then
				pth = pth & "\"
			End If

			Return pth
		End Get
	End Property
	Private _FeatureSet As FeatureSet = Nothing
	Private _DataTable_GeographicItems As DataTable

	''' <summary>
	''' Reading this property can delete the cache. The .version file holds the highest ID_Version
	''' used for the last build. If that number is lower than the database's DMax, the shapefile is
	''' removed. Example: file says 3, table max is 5, so the file is deleted and False is returned.
	''' </summary>
	Public ReadOnly Property ExistsShapeFile As Boolean
		Get
			Dim RevVersionFile As String = ""
			Dim RevVersionFileInt As Int32 = 0
			Dim RevVersionDatabase As Int32

			If File.Exists(ShapeFilePath & "GeographicItems.shp") = False Then
				Return False
			End If

			If File.Exists(ShapeFilePath & "GeographicItems.version") = True Then
				RevVersionFile = File.ReadAllText(ShapeFilePath & "GeographicItems.version").Trim
			End If

			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(RevVersionFile) = True Then
				RevVersionFileInt = CType(RevVersionFile, Int32)
			End If

			' When the table does not exist, RevVersionDatabase stays 0 and no deletion happens.
			If _App.NetObjects.Access.ExistTable(_App.Database.OLEDBConnection, "tblGeographicItems", _App.Database.OLEDBTransaction, False) = True Then
				RevVersionDatabase = NZ(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Version", "tblGeographicItems", "", 0, _App.Database.OLEDBTransaction, True), 0)
			End If

			If RevVersionFileInt < RevVersionDatabase Then
				_App.NetObjects.GISFunctions.DeleteShapeFile_Ex(ShapeFilePath & "GeographicItems.shp")
			End If

			Return File.Exists(ShapeFilePath & "GeographicItems.shp")

		End Get
	End Property

	Private _IsInit As Boolean = False
	Public ReadOnly Property IsInit As Boolean
		Get
			Return _IsInit
		End Get
	End Property
	Private _InitInProgress As Boolean = False
	''' <summary>
	''' Yields Nothing until a load has succeeded, so lookups never see a half-built set.
	''' </summary>
	Private ReadOnly Property FeatureSet As FeatureSet
		Get
			If IsInit = False Then
				Return Nothing
			Else
				Return _FeatureSet
			End If
		End Get
	End Property
	''' <summary>
	''' Builds a private clsApplication for this class. It copies the caller's version numbers and
	''' connects to the same database, preferring the connection string over the database path.
	''' </summary>
	Public Sub New(ByVal Application As clsApplication)

		_App = New clsApplication
		With _App
			.Version.Version_Major = Application.Version.Version_Major
			.Version.Version_Minor = Application.Version.Version_Minor
			.Version.Version_Revision = Application.Version.Version_Revision

			.Database.CommandTimeOut = 300
			.Database.MaxTryConnectDataBase = 3
			If Application.Database.ConnectionString.Trim <> "" Then
				.Database.ConnectDataBaseConnectionString(Application.Database.ConnectionString, False, False, "", True)
			ElseIf Application.Database.DataBasePath.Trim <> "" Then
				.Database.ConnectDataBase(Application.Database.DataBasePath, False, False, "", True)
			End If
			.Version.AppType = clsEnums.eAppType.Server

			.User.LoadAdmin()
		End With

	End Sub

	Public Function Init() As Boolean
		If IsInit = True Then
			Return True
		Else
			Return ResetItems()
		End If
	End Function

	''' <summary>
	''' Has no effect during a load, so ResetItems keeps ownership of _FeatureSet while it builds.
	''' </summary>
	Public Sub Clear()
		If _InitInProgress = True Then Exit Sub
		_IsInit = False
		If _FeatureSet IsNot Nothing Then
			_FeatureSet?.Dispose()
			_FeatureSet = Nothing
		End If
	End Sub

	''' <summary>
	''' A re-entrant call returns Nothing, which as a Boolean is False.
	''' </summary>
	Private Function ResetItems() As Boolean

		Dim DataSet As DataSet
		Dim dr As DataRow
		Dim ft As DotSpatial.Data.IFeature
		Dim fsTemp As FeatureSet
		Dim pg As IGeometry
		Dim WKT As String
		Dim GeographicItem As String
		Dim ID_GeographicItemGroup As Int32
		Dim ID_GeographicItem As Int32

		Dim frm As frmProgress = Nothing
		Dim ExistsShapeFile As Boolean
		Dim cnt As Integer = 0
		Dim RevVersion As Int32 = 0

		Try
			If _InitInProgress = True Then
				Return Nothing
			End If

			_InitInProgress = True
			' Evaluated first so a stale shapefile is already deleted before the File.Exists check
			' below decides whether to rebuild.
			ExistsShapeFile = Me.ExistsShapeFile

			If _FeatureSet IsNot Nothing Then
				_FeatureSet?.Dispose()
				_FeatureSet = Nothing
			End If

			If File.Exists(ShapeFilePath & "GeographicItems.shp") = False Then
				DataSet = _App.Database.GetDataset("SELECT WKT AS WKT, GeographicItem AS GeographicItem, ID_GeographicItemGroup AS ID_GeographicItemGroup, ID_GeographicItem AS ID_GeographicItem, ID_Version AS ID_Version FROM tblGeographicItems WHERE Flag_Deleted=0")
				frm = New frmProgress(False, "MultiBaseCS")
				With frm
					.MinValue = 0
					.MaxValue = DataSet.Tables(0).Rows.Count
					.Value = 0
					.Increment = 1
					.InfoText = "Initialisiere geographische Elemente... Bitte warten..."
					.AllowCancel = True
					.Show(_App.System.MainWindow)
				End With

				RevVersion = 0
				_FeatureSet = New DotSpatial.Data.FeatureSet()
				With _FeatureSet
					.DataTable.Columns.Add("Item", Type.GetType("System.String"))
					.DataTable.Columns.Add("ID_Group", Type.GetType("System.Int32"))
					.DataTable.Columns.Add("ID_Item", Type.GetType("System.Int32"))

					' Suspending feature events avoids per-feature notifications during the bulk
					' add; they are resumed after the loop, including after a cancel.
					.Features.SuspendEvents()

					Application.DoEvents()
					For Each dr In DataSet.Tables(0).Rows
						If frm.IsCancelClicked = True Then
							ExistsShapeFile = False
							Exit For
						End If
						' The highest version is taken before the validity checks, so skipped rows
						' still count toward the version written to the file.
						If NZ(dr.Item("ID_Version"), 0) > RevVersion Then RevVersion = NZ(dr.Item("ID_Version"), 0)
						WKT = NZ(dr.Item("WKT"), "")
						GeographicItem = NZ(dr.Item("GeographicItem"), "")
						ID_GeographicItemGroup = NZ(dr.Item("ID_GeographicItemGroup"), 0)
						ID_GeographicItem = NZ(dr.Item("ID_GeographicItem"), 0)

						' Rows without geometry text, without a name, or with a zero group or item
						' ID are left out of the shapefile.
						If WKT.Trim = "" Then
							Continue For
						End If
						If GeographicItem.Trim = "" Then
							Continue For
						End If
						If ID_GeographicItemGroup = 0 Then
							Continue For
						End If
						If ID_GeographicItem = 0 Then
							Continue For
						End If

						pg = _App.NetObjects.GISFunctions.WKTToGeometry(WKT)
						ft = _FeatureSet.AddFeature(pg)
						With ft
							.DataRow.Item("Item") = GeographicItem
							.DataRow.Item("ID_Group") = ID_GeographicItemGroup
							.DataRow.Item("ID_Item") = ID_GeographicItem
						End With
						frm.PerformStep()
						cnt = cnt + 1
						' Yields to the UI once every 31 added features, keeping the progress form
						' and its cancel button responsive.
						If cnt > 30 Then
							Application.DoEvents()
							cnt = 0
						End If
					Next
					.Features.ResumeEvents()
					' A cancelled build saves neither file, so the next ExistsShapeFile check
					' finds no cache and triggers a new build.
					If frm.IsCancelClicked = False Then
						.SaveAs(ShapeFilePath & "GeographicItems.shp", True)

						Application.DoEvents()
						Application.DoEvents()
						Application.DoEvents()

						File.WriteAllText(ShapeFilePath & "GeographicItems.version", RevVersion)
					End If
				End With
				frm.CloseProgress()
				frm = Nothing
				Application.DoEvents()

			Else

				' The opened file is copied into a separate FeatureSet so the file handle can be
				' closed at once.
				fsTemp = DotSpatial.Data.FeatureSet.OpenFile(ShapeFilePath & "GeographicItems.shp")
				_FeatureSet = _App.NetObjects.GISFunctions.CopyFeatureSet(fsTemp)
				fsTemp.Close()
				fsTemp?.Dispose()

			End If
			' The outcome follows the value read at the start. A call that had to build the file
			' keeps that False, returns False and drops the set. A later Init then loads the saved
			' file.
			_IsInit = ExistsShapeFile
			If ExistsShapeFile = False Then
				_FeatureSet?.Dispose()
				_FeatureSet = Nothing
			End If
			Return ExistsShapeFile

		Catch ex As Exception
			Throw New Exception("Die Geographischen Elemente konnten nicht geladen werden.", ex)
		Finally

			' Closes the progress form also when an exception interrupted the build.
			If frm IsNot Nothing Then
				frm.CloseProgress()
				frm = Nothing
			End If

			_InitInProgress = False
		End Try
	End Function


	''' <summary>
	''' Returns the name of the first containing item whose group matches, in feature order. Returns
	''' an empty string when there is no match or no load.
	''' </summary>
	Public Function GetGeographicItem(ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal ID_GeographicItemGroup As clsEnums.eGeographicItemGroup) As String
		If IsInit = False Then Return ""

		Dim Items As List(Of clsGeographicItem)
		Items = GetGeographicItems(xWGS84, yWGS84)

		For Each item As clsGeographicItem In Items
			If item.ID_GeographicItemGroup = ID_GeographicItemGroup Then
				Return item.GeographicItem
			End If
		Next

		Return ""
	End Function

	''' <summary>
	''' The previous table is disposed and a fresh one built on every call, so callers should not
	''' keep an older returned table.
	''' </summary>
	Public Function GetGeographicItemsTable(ByVal xWGS84 As Double, ByVal yWGS84 As Double) As DataTable
		If _DataTable_GeographicItems Is Nothing = False Then
			_DataTable_GeographicItems?.Dispose()
			_DataTable_GeographicItems = Nothing
		End If

		_DataTable_GeographicItems = New DataTable
		_DataTable_GeographicItems.Columns.Add("Typ", Type.GetType("System.String"))
		_DataTable_GeographicItems.Columns.Add("Wert", Type.GetType("System.String"))
		_DataTable_GeographicItems.Columns.Add("ID_Sort", Type.GetType("System.Int32"))

		' When not loaded, the caller gets an empty table with the three columns rather than
		' Nothing.
		If IsInit = False Then Return _DataTable_GeographicItems

		Dim Items As List(Of clsGeographicItem)
		Items = GetGeographicItems(xWGS84, yWGS84)
		If Items Is Nothing Then Return Nothing


		Dim dr As DataRow
		Dim SortID As Int32
		For Each item As clsGeographicItem In Items
			SortID = 0
			' ID_Sort only gives a display rank: Kreis 1, Gemeinde 2, OrtsNetzKennzahl 3,
			' Landesgrenzen 4, others 100. The rows themselves stay in feature order.
			Select Case item.ID_GeographicItemGroup
				Case clsEnums.eGeographicItemGroup.Kreis
					SortID = 1
				Case clsEnums.eGeographicItemGroup.Gemeinde
					SortID = 2
				Case clsEnums.eGeographicItemGroup.OrtsNetzKennzahl
					SortID = 3
				Case clsEnums.eGeographicItemGroup.Landesgrenzen
					SortID = 4
				Case Else
					SortID = 100
			End Select
			dr = _DataTable_GeographicItems.NewRow
			With dr
				' The Typ label is looked up in memory data by the group enum value as a string,
				' in German.
				.Item("Typ") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CType(item.ID_GeographicItemGroup, String), clsEnums.eSprache.German)
				.Item("Wert") = item.GeographicItem
				.Item("ID_Sort") = SortID
			End With
			_DataTable_GeographicItems.Rows.Add(dr)
		Next
		Items.Clear()
		Items = Nothing
		Return _DataTable_GeographicItems
	End Function
	Public Function GetGeographicItems(ByVal xWGS84 As Double, ByVal yWGS84 As Double) As List(Of clsGeographicItem)
		If IsInit = False Then Return Nothing

		Dim fs As FeatureSet
		Dim Features As List(Of IFeature)
		Dim Items As New List(Of clsGeographicItem)
		fs = FeatureSet
		If fs Is Nothing Then Return Nothing

		' A ±1 box around the point is a cheap prefilter. Example: x=8.5, y=50.1 selects features
		' overlapping 7.5–9.5 by 49.1–51.1.
		Features = fs.Select(New Extent(xWGS84 - 1, yWGS84 - 1, xWGS84 + 1, yWGS84 + 1))
		If Features.Count = 0 Then
			Return Items
		End If

		Dim item As clsGeographicItem
		Dim d As Double

		For Each ft As DotSpatial.Data.IFeature In Features
			' Geometries that are neither polygons nor multipolygons keep 9999 and are never
			' returned.
			d = 9999
			If TypeOf ft.Geometry Is IPolygon Then
				Dim p As IPolygon
				p = ft.Geometry
				d = p.Distance(_App.NetObjects.CreatePoint(xWGS84, yWGS84))
			End If

			If TypeOf ft.Geometry Is IMultiPolygon Then
				Dim p As IMultiPolygon
				p = ft.Geometry
				d = p.Distance(_App.NetObjects.CreatePoint(xWGS84, yWGS84))
			End If

			' A distance of exactly 0 means the point lies inside or on the boundary of the area.
			If d = 0 Then
				item = New clsGeographicItem(_App)
				item.SetData(NZ(ft.DataRow.Item("ID_Item"), 0), NZ(ft.DataRow.Item("ID_Group"), 0), ft.Geometry, NZ(ft.DataRow.Item("Item"), ""), False)
				Items.Add(item)
			End If
		Next

		Return Items

	End Function

End Class
