' Dialog that collects the settings for importing attribute values from a polygon shapefile into a
' chosen database field. Setting Application fills the database-field list and restores the
' last-used values from the registry, reopening the saved shapefile only if it still exists.
' Choosing a file runs OpenAndCheckShapeFile, which validates the file, sets or guesses its
' coordinate system and lists its attribute columns. OK checks both field selections, saves
' everything under the same registry keys and closes with DialogResult OK, after which callers
' read the choices through the read-only properties.
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data

Public Class frmImportShapeInfos

	Private Const cRegistryName As String = "BaseClasses.frmImportShapeInfos"
	Private _App As clsApplication
	Private _ShapeFile As Shapefile = Nothing
	''' <summary>
	''' Path of the last shapefile that passed every check; it is only assigned on success, so a
	''' file that failed is checked again when chosen again.
	''' </summary>
	Private _ShapeFilePath As String = ""

	Public Sub New()
		' This call is required by the designer.
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
	End Sub

	''' <summary>
	''' InitForm runs from this setter and uses _App, so assign this before showing the form.
	''' </summary>
	Property Application() As clsApplication
		Get
			Return (_App)
		End Get
		Set(ByVal Value As clsApplication)
			_App = Value
			Call InitForm()
		End Set
	End Property

	Public ReadOnly Property ShapeFile() As String
		Get
			Return (txtShapeFile.Value.Trim)
		End Get
	End Property

	Public ReadOnly Property EPSG() As clsCoordinateSystems.eKnownEPSGSystems
		Get
			Return (cboEPSGShape.EPSG)
		End Get
	End Property

	Public ReadOnly Property ShapeFieldName() As String
		Get
			Return (txtShapeField.Value.Trim)
		End Get
	End Property

	Public ReadOnly Property DataBaseField() As clsEnums.eShapeInfoImportField
		Get
			' "0" is the "- keine Auswahl -" entry; the OK handler refuses it, so after OK this is
			' always one of the listed enum values.
			Return (CType(CInt(txtDataBaseField.Value), clsEnums.eShapeInfoImportField))
		End Get
	End Property

	Public ReadOnly Property Praefix() As String
		Get
			Return (txtPraefix.Value.Trim)
		End Get
	End Property

	''' <summary>
	''' A blank detail field falls back to the shape field, so the value saved on OK is never blank
	''' once a shape field was chosen.
	''' </summary>
	Public ReadOnly Property DetailFieldName() As String
		Get
			If txtDetailFieldName.Value.Trim <> "" Then Return (txtDetailFieldName.Value.Trim)
			Return (ShapeFieldName)
		End Get
	End Property

	Public ReadOnly Property ReplaceInfos() As Boolean
		Get
			Return (chkReplaceInfos.Checked)
		End Get
	End Property

	Public ReadOnly Property DataBaseFilter() As String
		Get
			Return (txtDataBaseFilter.Value.Trim)
		End Get
	End Property

	Private Sub InitForm()
		Dim sShapeFile As String = ""

		With txtDataBaseField
			.Clear()
			.AddItem("0", "- keine Auswahl -", "", Nothing)
			.AddItem(CInt(clsEnums.eShapeInfoImportField.Biotop).ToString, "Biotop", "", Nothing)
			.AddItem(CInt(clsEnums.eShapeInfoImportField.Merkmal).ToString, "Merkmal", "", Nothing)
			.AddItem(CInt(clsEnums.eShapeInfoImportField.Region).ToString, "Region", "", Nothing)
			.AddItem(CInt(clsEnums.eShapeInfoImportField.Ortsbezeichnung).ToString, "Ortsbezeichnung", "", Nothing)
			.AddItem(CInt(clsEnums.eShapeInfoImportField.Zusatzfeld).ToString, "Zusatzfeld", "", Nothing)
			.Value = "0"
		End With

		' ShowMsg is False here, so a saved file that no longer opens or passes the checks is
		' dropped silently at startup; the saved field name is passed for preselection.
		If IO.File.Exists(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShapeFile", "")) Then
			sShapeFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShapeFile", "")
			OpenAndCheckShapeFile(sShapeFile, False, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShapeFieldName", ""))
		End If

		' Assigned after the list is filled so the stored number can match an item; CType raises
		' on a non-numeric stored value.
		txtDataBaseField.Value = CType(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseField", "0"), Integer).ToString
		txtPraefix.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Praefix", "")
		txtDataBaseFilter.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseFilter", "")
		txtDetailFieldName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailFieldName", "")
		' Reads back the "1"/"0" string written by the OK handler.
		chkReplaceInfos.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ReplaceInfos", "0"))
	End Sub

	Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean,
																			ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType,
																			ByRef Title As String,
																			ByRef FileFilter As String,
																			ByRef FilterIndex As Integer,
																			ByRef sFileName As String,
																			ByRef OverwritePromt As Boolean) Handles txtShapeFile.FileDialog
		Cancel = False
		DialogType = NORNERIO.Standard.Controls.Eingabe.eDialogType.OpenFileDialog
		Title = "Shape-Datei auswählen ..."
		FileFilter = "ESRI Shape-Datei (*.shp)|*.shp"
		FilterIndex = 1
	End Sub

	Private Sub txtShapeFile_ValueChanged(ByVal Sender As Object) Handles txtShapeFile.ValueChanged
		' ShowMsg is True because this path comes from the user choosing or typing a file.
		OpenAndCheckShapeFile(txtShapeFile.Value, True, "")
	End Sub

	Private Sub OpenAndCheckShapeFile(ByVal ShapeFile As String,
																		ByVal ShowMsg As Boolean,
																		ByVal SelectedField As String)
		Dim sIndex As String = ""

		' Skips a reload when the path is unchanged; this also stops the re-entry caused by
		' writing txtShapeFile.Value further down.
		If (ShapeFile = _ShapeFilePath) Then Exit Sub

		' Reset before any check, so a rejected file leaves the EPSG at Unbekannt and the field
		' list empty and read-only.
		With cboEPSGShape
			.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Unbekannt
			.Enabled = False
		End With
		With txtShapeField
			.Clear()
			.IsReadOnly = True
		End With
		If (ShapeFile.Trim = "") Then Exit Sub

		If (IO.File.Exists(ShapeFile.Trim) = False) Then
			If (ShowMsg) Then MessageBox.Show("Bitte geben Sie eine gültige Shape-Datei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			_ShapeFile = Nothing
			Exit Sub
		Else
			_ShapeFile = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(ShapeFile.Trim)
		End If
		If (_ShapeFile Is Nothing) Then
			If (ShowMsg) Then MessageBox.Show("Die gewählte Shape-Datei kann nicht geöffnet werden." & vbNewLine & "Bitte prüfen Sie, ob die Datei nicht bereits verwendet wird.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			_ShapeFile = Nothing
			Exit Sub
		End If
		If (_ShapeFile.NumRows = 0) Then
			If (ShowMsg) Then MessageBox.Show("Die gewählte Shape-Datei enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			_ShapeFile = Nothing
			Exit Sub
		End If
		If (_ShapeFile.FeatureType <> FeatureType.Polygon) Then
			If (ShowMsg) Then MessageBox.Show("Die gewählte Shape-Datei ist keine Polygon-Shape-Datei.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			_ShapeFile = Nothing
			Exit Sub
		End If
		' Refreshes Extent from the features so the centre calculation below uses current bounds.
		_ShapeFile.UpdateExtent()

		' A .prj file with a known EPSG wins; otherwise the system is guessed from the x centre of
		' the extent. For example, MinX 3400000 and MaxX 3600000 give 3500000, which selects the
		' 3rd Gauss-Krüger strip, a centre of 12.5 selects WGS 84, and 33400000 falls through to
		' UTM zone 33.
		If _App.NetObjects.CoordSys.FromESRIPRJFile(ShapeFile.Trim) AndAlso (_App.NetObjects.CoordSys.EPSG > 0) Then
			cboEPSGShape.EPSG = _App.NetObjects.CoordSys.EPSG
		Else
			Dim dMiddel As Double = (_ShapeFile.Extent.MaxX + _ShapeFile.Extent.MinX) / 2

			If (dMiddel < 180) Then
				cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
			ElseIf (dMiddel < 3000000) Then
				cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
			ElseIf (dMiddel < 4000000) Then
				cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
			ElseIf (dMiddel < 5000000) Then
				cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
			ElseIf (dMiddel < 6000000) Then
				cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
			Else
				cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV
			End If
		End If

		' Stored before txtShapeFile.Value is written, so the ValueChanged event that write may
		' raise exits at the equality check.
		_ShapeFilePath = ShapeFile.Trim
		txtShapeFile.Value = _ShapeFilePath
		cboEPSGShape.Enabled = True
		With txtShapeField
			.AddItem("0", "- keine Auswahl -", "", Nothing)
			sIndex = "0"
			' Column names are the item values and captions the labels; the saved field is matched
			' trimmed and case-insensitively, and "0" stays selected when nothing matches.
			For Each col As DataColumn In _ShapeFile.GetColumns
				.AddItem(col.ColumnName, col.Caption, "", Nothing)
				If (SelectedField.Trim.ToLower = col.ColumnName.Trim.ToLower) Then sIndex = col.ColumnName
			Next
			.Value = sIndex
		End With
		txtShapeField.IsReadOnly = False
		' With a single feature and a matched field, the field choice is locked.
		If (_ShapeFile.Features.Count = 1 AndAlso sIndex <> "0") Then txtShapeField.IsReadOnly = True
	End Sub

	Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
		' Checks run in this order and the dialog stays open on a failed check, so nothing is
		' saved until both selections are made.
		If (txtShapeField.Value = "0") Then
			MessageBox.Show("Bitte wählen Sie ein Attributfeld aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		ElseIf (txtDataBaseField.Value = "0") Then
			MessageBox.Show("Bitte wählen Sie ein Datenbankfeld aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		Else
			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShapeFile", ShapeFile)
			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShapeFieldName", ShapeFieldName)
			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseField", CInt(DataBaseField).ToString)
			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Praefix", Praefix)
			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailFieldName", DetailFieldName)
			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseFilter", DataBaseFilter)
			' Stored as "1"/"0" so the CBool in InitForm can read it back.
			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ReplaceInfos", CStr(IIf(ReplaceInfos, "1", "0")))

			DialogResult = Windows.Forms.DialogResult.OK
			Me.Close()
		End If
	End Sub

	''' <summary>
	''' Cancel saves nothing to the registry, so the previous settings stay in place.
	''' </summary>
	Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
		DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

End Class
