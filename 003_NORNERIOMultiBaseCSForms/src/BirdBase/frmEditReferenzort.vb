' Collects a new reference place for bird records, plus a position relative to it, into one shared
' UpdateData object. The position can come from a map dialog, a coordinate or raster assistant, or
' a direction and distance from the place. The place itself comes from a search dialog. Each input
' path writes into UpdateData, through SetKoordsInt or SetVectorInt when coordinates change, and
' then ReloadDataOrt copies that state back into the controls. Application must be set first, with
' an open OLE DB connection, because Init and almost every member read _App. OK closes the form
' only once a place GUID is set.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NetTopologySuite.Geometries

Namespace BirdBase
Public Class frmEditReferenzort

#Region " Default "

	''' <summary>
	''' Module id passed to StdDataTable when the tolerance dropdown data is built.
	''' </summary>
	Private Const cID_Modul As Integer = 14
	''' <summary>
	''' Handed to the search form as ParentRegistryName.
	''' </summary>
	Private Const cRegistryName As String = "Forms.BirdBase.frmEditReferenzort"

	Private _App As clsApplication = Nothing
	Private _Functions As clsBirdBaseFunctions = Nothing
	Private _IsInit As Boolean = False
	Private _UpdateData As clsBirdBaseUpdateReferencePlaceData = Nothing
	Private _frmSearchOrte As NORNERIO.MultiBaseCS.UserControls.frmSearchOrte = Nothing


#End Region

#Region " Eigenschaften "

#Region " Public "

	''' <summary>
	''' Created on first access. It is also rebuilt whenever its Application is Nothing while _App
	''' is set, so an instance made before Application was assigned is replaced by a new one, and
	''' any values stored in the old instance are dropped.
	''' </summary>
	Public ReadOnly Property UpdateData() As clsBirdBaseUpdateReferencePlaceData
		Get
			If _UpdateData Is Nothing Then
				_UpdateData = New clsBirdBaseUpdateReferencePlaceData(_App)
			End If
			If _UpdateData.Application Is Nothing And _App IsNot Nothing Then
				_UpdateData = New clsBirdBaseUpdateReferencePlaceData(_App)
			End If
			Return _UpdateData
		End Get
	End Property

#End Region

#Region " Private "

	Private ReadOnly Property KoordinatenText As String
		Get
			' A coordinate pair of exactly 0/0 counts as "no coordinates" and shows as empty text.
			' Both values must be zero for this.
			If UpdateData.xWGS84 = 0 And UpdateData.yWGS84 = 0 Then
				Return ""
			Else
				Return Functions.GetKoordinatenText(UpdateData.xWGS84, UpdateData.yWGS84, _App.Optionen.ViewSettings.Notation, False)
			End If
		End Get
	End Property

	''' <summary>
	''' Three cases: empty text when no place is chosen, a fixed "no correction" text when the
	''' distance is 0, and otherwise text formatted according to the user's metre/degree display
	''' options.
	''' </summary>
	Private ReadOnly Property VectorText As String
		Get
			If clsGlobalFunctions.GUID_Empty(UpdateData.GUID_Ort) Then
				Return ""

			ElseIf UpdateData.Vector_Meter = 0 Then
				Return "- keine Richtungskorrektur -"

			Else
				Return Functions.GetVectorText(UpdateData.Vector_Meter, UpdateData.Vector_Grad, _App.Optionen.BirdBaseSettings.IsShowVectorAsMeter, _App.Optionen.BirdBaseSettings.IsShowVectorAsGrad, False)
			End If
		End Get
	End Property

	Private ReadOnly Property Functions() As clsBirdBaseFunctions
		Get
			If _Functions Is Nothing Then
				_Functions = New clsBirdBaseFunctions(_App)
			End If
			Return _Functions
		End Get
	End Property

	''' <summary>
	''' The search form is shared through _App.Objects and created only if no instance exists there
	''' yet. Its filters (place types "28,29", single selection) are written on every access, so
	''' settings another caller left on the shared instance are overwritten before use.
	''' </summary>
	Private ReadOnly Property SearchOrte() As frmSearchOrte
		Get
			Dim frm As frmSearchOrte

			If _frmSearchOrte Is Nothing Then
				If Not (_App.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt)) Then
					frm = New frmSearchOrte(_App, "", "")
					_App.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, frm)
				End If
				_frmSearchOrte = CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt), frmSearchOrte)
			End If

			With _frmSearchOrte
				.Include_Regionen = True
				.Include_Ortstypen = True
				.Include_Gliederung = False
				.Include_ID_Ortstypen_Set("28,29")
				.Filter_ID_Ortstypen_Set("28,29")
				.Filter_Ortstyp_Enabled = True

				.MultiSelect = False
				.Enabled = True

				.ParentRegistryName = cRegistryName
			End With

			Return _frmSearchOrte
		End Get
	End Property

	''' <summary>
	''' The map is shared through _App.Objects as well. It is configured only when first created
	''' here.
	''' </summary>
	Private ReadOnly Property Map As clsMap
		Get
			If Not (_App.Objects.Exists(clsApplication_Objects.eObjects.Map)) Then
				Dim oMap As New clsMap

				With oMap
					.Application = Application
					.Result_RasterValueLength = 5
				End With

				_App.Objects.AddObject(clsApplication_Objects.eObjects.Map, oMap)
			End If

			Return CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.Map), clsMap)
		End Get
	End Property

	''' <summary>
	''' Nothing is ignored. A new application clears _IsInit so that Init runs again and reloads the
	''' button images.
	''' </summary>
	Public Property Application() As clsApplication
		Get
			Return _App
		End Get
		Set(ByVal Value As clsApplication)
			If Value Is Nothing Then
				Exit Property
			End If

			_App = Value
			_IsInit = False
			Init()
		End Set
	End Property

#End Region

#End Region

#Region " Methoden "

#Region " Öffentlich "

	''' <summary>
	''' Exits without marking itself done when there is no application or no connection, so a later
	''' call can still complete. Once done, repeated calls do nothing.
	''' </summary>
	Public Sub Init()
		If _App Is Nothing Then
			Exit Sub
		End If

		If _App.Database.OLEDBConnection Is Nothing Then
			Exit Sub
		End If

		If _IsInit = True Then
			Exit Sub
		End If

		cmdShowRasterAssistent.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Koordinaten_Eingabe)
		cmdEditInMapBeringung.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Modul_GIS_Eingabe)
		cmdSearchReferenzOrt.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Ort_suchen)
		cmdSetVector.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Richtung_eingabe)

		_IsInit = True
	End Sub

	''' <summary>
	''' Clears all four geometry types and seeds the marker with the current point in EPSG 4326, but
	''' only if that point is not 0/0. After the dialog, a changed point is reprojected to 4326 when
	''' the map returned another EPSG code.
	''' </summary>
	Public Sub EditInMap_Beringung()
		Cursor = Cursors.WaitCursor
		UseWaitCursor = True

		Dim dblX As Double
		Dim dblY As Double

		With Map
			.AllowEdit = True
			.MapControlModus = clsMap.eMapControlModus.Digitalisierung
			.ClearGeometries(clsMap.eGeometrieTypes.Lines)
			.ClearGeometries(clsMap.eGeometrieTypes.Fundpunkt)
			.ClearGeometries(clsMap.eGeometrieTypes.Polygons)
			.ClearGeometries(clsMap.eGeometrieTypes.Points)

			If Not (UpdateData.xWGS84 = 0) Or Not (UpdateData.yWGS84 = 0) Then .SetFundpunkt(UpdateData.xWGS84, UpdateData.yWGS84, 4326)

			If .ShowDialog(Nothing) Then
				If .AllowEdit Then
					' Nothing is stored when the dialog returns the same point that is already in
					' UpdateData.
					If Not (.Fundpunkt_X = UpdateData.xWGS84) Or Not (.Fundpunkt_Y = UpdateData.yWGS84) Then
						dblX = .Fundpunkt_X
						dblY = .Fundpunkt_Y

						If Not (.Fundpunkt_EPSG = 4326) Then
							Dim oPro As New clsProjection

							' A failed projection sets the point to 0/0, which the next test
							' treats as "no point", so SetKoordsInt is skipped. ReloadDataOrt
							' still refreshes the controls.
							If Not (oPro.ProjectPoint(dblX, dblY, CStr(.Fundpunkt_EPSG), "4326")) Then
								dblX = 0
								dblY = 0
							End If
						End If

						If Not (dblX = 0) Or Not (dblY = 0) Then SetKoordsInt(dblX, dblY)

						ReloadDataOrt()
					End If
				End If
			End If
		End With

		Cursor = Cursors.Default
		UseWaitCursor = False
	End Sub

	''' <summary>
	''' A result is taken only when exactly one place is selected. Changing GUID_Ort here leaves the
	''' stored coordinates and vector as they are.
	''' </summary>
	Public Sub SetNewBasisort()
		Dim _Ort_GUID As String = ""


		Cursor = Cursors.WaitCursor
		UseWaitCursor = True
		With SearchOrte
			If .ShowDialog() = Windows.Forms.DialogResult.OK Then
				If .Selected_GUIDs_Ort.Count = 1 Then _Ort_GUID = .Selected_GUIDs_Ort(0).ToString()
			End If

		End With

		If _Ort_GUID.Trim() <> "" Then
			UpdateData.GUID_Ort = _Ort_GUID
			ReloadDataOrt()

		End If
		Cursor = Cursors.Default
		UseWaitCursor = False
	End Sub

	''' <summary>
	''' Needs a place, because the vector is measured from that place's coordinates. The editor is
	''' preloaded with the current values, and cancelling leaves UpdateData unchanged.
	''' </summary>
	Public Sub SetVector()
		If clsGlobalFunctions.GUID_Empty(UpdateData.GUID_Ort) Then
			MessageBox.Show("Bitte wählen Sie zunächst einen Ort aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If

		Dim frm As New frmEditVector(_App)
		With frm
			.Vector_Grad = UpdateData.Vector_Grad
			.Vector_Meter = UpdateData.Vector_Meter
			If Not (.ShowDialog() = DialogResult.OK) Then Exit Sub

			SetVectorInt(.Vector_Grad, .Vector_Meter)

			ReloadDataOrt()
		End With
	End Sub


	''' <summary>
	''' Plain or geographic coordinates are stored directly. A raster result derives the tolerance
	''' from the length of the raster string.
	''' </summary>
	Public Sub ShowRasterAssistent()
		Dim frm As New UserControls.DevEx.frmKoordinaten
		Dim eToleranz As BaseClasses.clsEnums.eToleranz
		Dim i As Integer = 0


		With frm
			.Application = _App
			.xWGS84 = UpdateData.xWGS84
			.yWGS84 = UpdateData.yWGS84
			If (.ShowDialog() = Windows.Forms.DialogResult.OK) Then
				Select Case .Result
					Case UserControls.DevEx.frmKoordinaten.Result_frmAssiKoordinaten.Koordinaten, UserControls.DevEx.frmKoordinaten.Result_frmAssiKoordinaten.GeoGrKoordinaten
						SetKoordsInt(.xWGS84, .yWGS84)

						ReloadDataOrt()
					Case UserControls.DevEx.frmKoordinaten.Result_frmAssiKoordinaten.Raster
						i = .Raster.Length
						' A single "0" counts as length 0. Examples: "0" gives Unbekannt, "123"
						' gives Raster_4tel_Quadrant, and a string of 6 or more characters gives
						' genau_bis_100_m.
						If i = 1 And (.Raster.Trim = "0") Then i = 0

						Select Case i
							Case 0
								eToleranz = BaseClasses.clsEnums.eToleranz.Unbekannt
							Case 1
								eToleranz = BaseClasses.clsEnums.eToleranz.Raster_MTB
							Case 2
								eToleranz = BaseClasses.clsEnums.eToleranz.Raster_Quadrant
							Case 3
								eToleranz = BaseClasses.clsEnums.eToleranz.Raster_4tel_Quadrant
							Case 4
								eToleranz = BaseClasses.clsEnums.eToleranz.Raster_16tel_Quadrant
							Case 5
								eToleranz = BaseClasses.clsEnums.eToleranz.genau_500_bis_1000_m
							Case Else
								eToleranz = BaseClasses.clsEnums.eToleranz.genau_bis_100_m
						End Select

						SetKoordsInt(.xWGS84, .yWGS84)
						' Must come after SetKoordsInt, because that call resets ID_Toleranz to 1
						' and would overwrite the raster tolerance.
						UpdateData.ID_Toleranz = eToleranz

						ReloadDataOrt()
				End Select
			End If
		End With
	End Sub

	''' <summary>
	''' Computes the new point from the place's WGS84 coordinates, the angle and the distance. If no
	''' point can be computed, a message is shown and nothing in UpdateData changes.
	''' </summary>
	Private Sub SetVectorInt(ByVal Vector_Grad As Integer, ByVal Vector_Meter As Integer)
		Dim _xKorrektur As Integer = 0
		Dim _yKorrektur As Integer = 0

		Dim Coord As NetTopologySuite.Geometries.Coordinate


		If clsGlobalFunctions.GUID_Empty(UpdateData.GUID_Ort) Then
			Exit Sub
		End If

		Coord = _App.NetObjects.GISFunctions.GetVectorPoint(UpdateData.Ort.xWGS84, UpdateData.Ort.yWGS84, Vector_Grad, Vector_Meter)

		If Coord Is Nothing Then
			MessageBox.Show("Die Koordinaten konnten nicht ermittelt werden.")

			Exit Sub

		Else
			UpdateData.xWGS84 = Coord.X
			UpdateData.yWGS84 = Coord.Y
			UpdateData.Vector_Grad = Vector_Grad
			UpdateData.Vector_Meter = Vector_Meter

			If UpdateData.Ort IsNot Nothing Then
				' The fourth argument receives an output value for each of the place's
				' coordinates. When both outputs are 0, ID_Toleranz is set to 4.
				_App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(UpdateData.Ort.xWGS84, 0, 0, _xKorrektur, 0)
				_App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(UpdateData.Ort.yWGS84, 0, 0, _yKorrektur, 0)

				If _xKorrektur = 0 And _yKorrektur = 0 Then
					UpdateData.ID_Toleranz = 4

				End If
			End If

			ReloadDataOrt()

		End If
	End Sub

	''' <summary>
	''' Stores the point with tolerance 1, then looks up the nearest place, passing the current
	''' place GUID when there is one.
	''' </summary>
	Private Sub SetKoordsInt(ByVal xWGS84 As Double, ByVal yWGS84 As Double)
		Dim _Ort_GUID As String

		Dim _Vector As Double
		Dim _Degree As Integer


		UpdateData.xWGS84 = xWGS84
		UpdateData.yWGS84 = yWGS84
		UpdateData.ID_Toleranz = 1

		If Not (clsGlobalFunctions.GUID_Empty(UpdateData.GUID_Ort)) Then
			_Ort_GUID = Functions.GetNearGUID_Ort(xWGS84, yWGS84, UpdateData.GUID_Ort, False, False)
		Else
			_Ort_GUID = Functions.GetNearGUID_Ort(xWGS84, yWGS84, "", False, False)
		End If

		' With a place already chosen, a different nearest place replaces it only if the user
		' answers Yes to the generated question; empty question text means no prompt and no
		' change. Without a chosen place, the nearest one is taken as it is.
		If Not (clsGlobalFunctions.GUID_Empty(UpdateData.GUID_Ort)) Then
			If Not (clsGlobalFunctions.GUID_Equal(_Ort_GUID, UpdateData.GUID_Ort)) Then
				Dim strText As String

				strText = Functions.GetQueryTextNewOrt(_App, Nothing, Nothing, UpdateData.GUID_Ort, _Ort_GUID)

				If strText.Trim() <> "" Then
					If MessageBox.Show(strText, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then UpdateData.GUID_Ort = _Ort_GUID
				End If
			End If
		Else
			UpdateData.GUID_Ort = _Ort_GUID
		End If


		' The vector is measured from whichever place is current after the step above. A length of
		' 1 or less is stored as 0 with angle 0. A length of 250.4 is stored as 250, with the
		' angle rounded by CInt.
		_Vector = _App.NetObjects.GISFunctions.GetLengthFromWGS84(UpdateData.Ort.xWGS84, UpdateData.Ort.yWGS84, xWGS84, yWGS84)
		If _Vector > 1 Then
			_Degree = CInt(_App.NetObjects.GISFunctions.GetAngle(UpdateData.Ort.xWGS84, UpdateData.Ort.yWGS84, xWGS84, yWGS84))

		Else
			_Vector = 0
		End If

		UpdateData.Vector_Grad = _Degree
		UpdateData.Vector_Meter = CInt(_Vector)
	End Sub

	''' <summary>
	''' Setting Checked on a radio button raises optModus1_CheckedChanged, which writes the same
	''' mode back into UpdateData.
	''' </summary>
	Private Sub ReloadDataOrt()
		Select Case UpdateData.UpdateMode

			Case BaseClasses.clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrtPreserveCoords
				optModus1.Checked = True
			Case BaseClasses.clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrtPreserveVector
				optModus4.Checked = True
			Case BaseClasses.clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrt
				optModus2.Checked = True
			Case BaseClasses.clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrtNewDirectionCorrectur
				optModus3.Checked = True
		End Select

		' The tolerance id is passed as text so that CheckCombo can add it to the dropdown list if
		' it is missing.
		CheckCombo(txtToleranz, CStr(UpdateData.ID_Toleranz))

		If clsGlobalFunctions.GUID_Empty(UpdateData.GUID_Ort) Then
			txtReferenzort.Value = "- keine Auswahl -"
		Else
			txtReferenzort.Value = UpdateData.Ort.Ortsbezeichnung
		End If

		txtOrtsbezeichnung.Value = UpdateData.Ortsbezeichnung
		txtKoordinaten.Value = KoordinatenText
		txtRichtungskorrektur.Value = VectorText
	End Sub

	''' <summary>
	''' Acts only on txtToleranz. The data table is built when the control has none or the shared
	''' dataset is not cached; otherwise only its values are cleared.
	''' </summary>
	Private Sub CheckCombo(ByVal Control As Object, Optional ByVal sValue As String = "")
		Dim _SortBy As New List(Of String)

		If Control Is txtToleranz Then
			If txtToleranz.DataTable Is Nothing Or Not (_App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Toleranz)) Then
				_SortBy.Clear()
				_SortBy.Add(CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz)))

				With txtToleranz
					.Type = FilterTextBox.eType.DropDownList
					.OwnerForm = ParentForm
					.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Toleranz, True, 0, cID_Modul, "", ""), CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz)), CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz)), _SortBy)
					.IsShowAllIfOnlyOneLeft = True
				End With
			Else
				_App.NetObjects.ComboBoxDatasets.ClearValues(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz)
			End If

			' The value is added to the list before it is assigned, so a dropdown-list control can
			' display it.
			If Not (_App.NetObjects.ComboBoxDatasets.ContainsValue(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue)) Then
				_App.NetObjects.ComboBoxDatasets.AddValue(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue)
			End If

			If txtToleranz.MustRefresh Then txtToleranz.Refresh()
			txtToleranz.Value = sValue
		End If
	End Sub

	Private Sub cmdEditInMapBeringung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditInMapBeringung.Click
		EditInMap_Beringung()
	End Sub

	Private Sub cmdSetVector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetVector.Click
		SetVector()
	End Sub

	Private Sub cmdShowRasterAssistent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowRasterAssistent.Click
		ShowRasterAssistent()
	End Sub

	Private Sub cmdSearchReferenzOrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearchReferenzOrt.Click
		SetNewBasisort()
	End Sub

	Private Sub txtReferenzort_ButtonClick(ByVal Sender As Object) Handles txtReferenzort.ButtonClick
		SetNewBasisort()
	End Sub

	''' <summary>
	''' Without a place the form stays open. Every other field may be empty.
	''' </summary>
	Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
		If clsGlobalFunctions.GUID_Empty(UpdateData.GUID_Ort) Then
			MessageBox.Show("Bitte wählen Sie einen neuen Ort aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub
		End If

		DialogResult = DialogResult.OK
		Close()
	End Sub

	Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
		DialogResult = DialogResult.Cancel
		Close()
	End Sub

	Private Sub chkUseOrtsbezeichnung_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseOrtsbezeichnung.CheckedChanged
		UpdateData.UseNewOrtsbezeichnung = chkUseOrtsbezeichnung.Checked
	End Sub

	Private Sub chkUseToleranz_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseToleranz.CheckedChanged
		UpdateData.UseNewToleranz = chkUseToleranz.Checked
	End Sub

	''' <summary>
	''' One handler serves all four buttons. Both the unchecked and the checked button raise it, and
	''' each time the currently checked one decides the mode.
	''' </summary>
	Private Sub optModus1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModus1.CheckedChanged, optModus2.CheckedChanged, optModus3.CheckedChanged, optModus4.CheckedChanged
		If optModus1.Checked Then UpdateData.UpdateMode = BaseClasses.clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrtPreserveCoords
		If optModus2.Checked Then UpdateData.UpdateMode = BaseClasses.clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrt
		If optModus3.Checked Then UpdateData.UpdateMode = BaseClasses.clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrtNewDirectionCorrectur
		If optModus4.Checked Then UpdateData.UpdateMode = BaseClasses.clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrtPreserveVector
	End Sub

	''' <summary>
	''' Text edits go straight into UpdateData. Whether they are used later depends on
	''' UseNewOrtsbezeichnung, which is set by chkUseOrtsbezeichnung.
	''' </summary>
	Private Sub txtOrtsbezeichnung_ValueChanged(ByVal Sender As Object) Handles txtOrtsbezeichnung.ValueChanged
		UpdateData.Ortsbezeichnung = txtOrtsbezeichnung.Value
	End Sub

#End Region

#End Region
End Class
End Namespace
