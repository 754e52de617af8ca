' A dialog for choosing a polygon shape file, one of its attribute columns, a target database
' field and import options, which restores the last choices from stored form settings and saves
' them again when OK is accepted. Setting Application runs InitForm, which fills the choice lists
' and reopens the remembered file through OpenAndCheckShapeFile. That routine validates the file,
' picks a coordinate system and fills the attribute list. The caller reads the choices through the
' read-only properties after a DialogResult of OK. _ShapeFile and _ShapeFilePath together hold the
' file that last passed every check.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Controls.DevEx

Namespace DevEx
Public Class frmImportShapeInfos
#Region "Member"
	Const cRegistryName As String = "BaseClasses.frmImportShapeInfos"
	Private _App As clsApplication
	''' <summary>
	''' Assigned only by OpenAndCheckShapeFile, and reset to Nothing whenever a check fails; the OK
	''' handler treats Nothing as "no valid file chosen".
	''' </summary>
	Private _ShapeFile As Vektorsatz = Nothing
	''' <summary>
	''' Trimmed path of the last file that passed all checks. It is compared with the incoming path
	''' so the same file is not opened twice, for example if writing txtShapeFile.Value after a
	''' successful open raises ValueChanged again.
	''' </summary>
	Private _ShapeFilePath As String = ""
#End Region

#Region "Konstruktor"
	Public Sub New()
		' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
		' Enter soll auf dem Form keine AcceptButton-Aktion auslösen.
		' Standard-Enter im Textfenster bleibt erhalten
		AutoAcceptButton = False

	End Sub
#End Region

#Region "Properties"
	Public Property Application As clsApplication
		Get
			Return _App
		End Get
		Set
			' InitForm reads the stored settings through _App, so this property must be set before
			' the form is shown; until then _App is Nothing.
			_App = Value
			InitForm()
		End Set
	End Property

	Public ReadOnly Property ShapeFile As String
		Get
			Return txtShapeFile.Value.Trim
		End Get
	End Property

	Public ReadOnly Property EPSG As clsCoordinateSystems.eKnownEPSGSystems
		Get
			Return cboEPSGShape.EPSG
		End Get
	End Property

	Public ReadOnly Property ShapeFieldName As String
		Get
			Return txtShapeField.Value.Trim
		End Get
	End Property

	Public ReadOnly Property DataBaseField As clsEnums.eShapeInfoImportField
		Get
			' The list keys are the enum values written as integer strings, so "0" ("- keine
			' Auswahl -") converts to 0.
			Return CType(CInt(txtDataBaseField.Value), clsEnums.eShapeInfoImportField)
		End Get
	End Property

	Public ReadOnly Property Praefix As String
		Get
			Return txtPraefix.Value.Trim
		End Get
	End Property

	Public ReadOnly Property DetailFieldName As String
		Get
			' An empty detail field falls back to the chosen shape column, so callers always get a
			' column name when one was selected.
			If txtDetailFieldName.Value.Trim <> "" Then
				Return txtDetailFieldName.Value.Trim
			End If

			Return ShapeFieldName
		End Get
	End Property

	Public ReadOnly Property ReplaceInfos As Boolean
		Get
			' Key "1" is the "Ja" entry filled in InitForm.
			Return CStr(cboReplaceInfos.Value) = "1"
		End Get
	End Property

	Public ReadOnly Property DataBaseFilter As String
		Get
			Return txtDataBaseFilter.Value.Trim
		End Get
	End Property

#End Region

#Region "Methoden"
	''' <summary>
	''' The order matters: list items must exist before stored values are assigned to them, and
	''' ZusatzfeldFreigeben runs last so the detail field's enabled state matches the restored
	''' database field.
	''' </summary>
	Private Sub InitForm()
		Dim ShapeFileName As String = ""

		'-----------------------------------------------------------------
		' Felder mit den Auswahlmöglichkeiten (enumerFelder) laden
		'-----------------------------------------------------------------
		With txtDataBaseField
			.Clear()
			.AddItem("0", "- keine Auswahl -", "", Nothing)
			.AddItem(CType(clsEnums.eShapeInfoImportField.Biotop, Integer).ToString, "Biotop", "", Nothing)
			.AddItem(CType(clsEnums.eShapeInfoImportField.Merkmal, Integer).ToString, "Merkmal", "", Nothing)
			.AddItem(CType(clsEnums.eShapeInfoImportField.Region, Integer).ToString, "Region", "", Nothing)
			.AddItem(CType(clsEnums.eShapeInfoImportField.Ortsbezeichnung, Integer).ToString, "Ortsbezeichnung", "", Nothing)
			.AddItem(CType(clsEnums.eShapeInfoImportField.Zusatzfeld, Integer).ToString, "Zusatzfeld", "", Nothing)
			.Value = "0"
		End With

		'-----------------------------------------------------------------
		' Einstellungen aus Registry laden und Shape-Datei öffnen
		'-----------------------------------------------------------------
		If IO.File.Exists(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShapeFile", "")) Then
			ShapeFileName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShapeFile", "")
			OpenAndCheckShapeFile(ShapeFileName, False, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShapeFieldName", ""))
		End If

		' The OK handler stores this value as an integer string, so CInt turns it back into a list
		' key such as "0".
		txtDataBaseField.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseField", "0")).ToString
		txtPraefix.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Praefix", "")
		txtDataBaseFilter.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseFilter", "")
		txtDetailFieldName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailFieldName", "")
		With cboReplaceInfos
			.Clear()
			.AddItem("0", "Nein")
			.AddItem("1", "Ja")
			' "1" and "0" are written by the OK handler; CBool("1") gives True, which selects
			' "Ja".
			.Value = If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ReplaceInfos", "0")), "1", "0")
		End With

		ZusatzfeldFreigeben()
	End Sub

	Private Sub OpenAndCheckShapeFile(ShapeFile As String, ShowMsg As Boolean, SelectedField As String)
		Dim Breite As Double
		Dim FoundFieldName As String = ""

		' Leaving early here keeps the current field list and coordinate system when the path is
		' unchanged.
		If ShapeFile = _ShapeFilePath Then Exit Sub

		' Everything is reset before the checks, so any failed check leaves a disabled coordinate
		' combo, a read-only empty field list and no accepted path.
		With cboEPSGShape
			.EPSG = CType(0, clsCoordinateSystems.eKnownEPSGSystems)
			.Enabled = False
		End With
		With txtShapeField
			.Clear()
			.IsReadOnly = True
		End With
		_ShapeFilePath = ""

		If ShapeFile.Trim = "" Then
			Exit Sub
		End If

		If Not System.IO.File.Exists(ShapeFile.Trim) Then
			If ShowMsg Then clsTaskDialog.ZeigeMeldung(Nothing, "Keine Shape-Datei angegeben", "Bitte geben Sie eine gültige Shape-Datei an.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			_ShapeFile = Nothing
			Exit Sub
		End If

		' Checks run in order: the file exists, it opens, it has rows, and it holds polygons. The
		' first check that fails ends the routine.
		_ShapeFile = clsFunctions.OpenShapeFile(ShapeFile.Trim)
		If _ShapeFile Is Nothing Then
			If ShowMsg Then clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei kann nicht geöffnet werden", "Die gewählte Shape-Datei kann nicht geöffnet werden." & vbNewLine & "Bitte prüfen Sie, ob die Datei nicht bereits verwendet wird.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			_ShapeFile = Nothing
			Exit Sub
		End If

		If _ShapeFile.AnzahlZeilen = 0 Then
			If ShowMsg Then clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei ist leer", "Die gewählte Shape-Datei enthält keine Elemente.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			_ShapeFile = Nothing
			Exit Sub
		End If

		If _ShapeFile.Geometrieart <> Geometrieart.Flaeche Then
			If ShowMsg Then clsTaskDialog.ZeigeMeldung(Nothing, "Keine Polygon-Shape-Datei", "Die gewählte Shape-Datei ist keine Polygon-Shape-Datei.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			_ShapeFile = Nothing
			Exit Sub
		End If

		' The extent is recalculated because the fallback guess below relies on its X bounds.
		_ShapeFile.AusdehnungNeuRechnen()

		Dim PrjRead As Boolean = _App.NetObjects.CoordSys.FromESRIPRJFile(ShapeFile.Trim)
		' A coordinate system read from the .prj file is used only when it yields a positive EPSG
		' code.
		If PrjRead AndAlso _App.NetObjects.CoordSys.EPSG > 0 Then
			cboEPSGShape.EPSG = CType(_App.NetObjects.CoordSys.EPSG, clsCoordinateSystems.eKnownEPSGSystems)
		Else
			' Without one, the centre X of the extent picks the system. For example, MinX
			' 3,400,000 and MaxX 3,500,000 give 3,450,000, which is not below 3,000,000 but is
			' below 4,000,000, so the 3-strip entry is chosen. Any centre below 180, negative ones
			' included, selects WGS 84.
			Breite = (_ShapeFile.Ausdehnung.MaxX + _ShapeFile.Ausdehnung.MinX) / 2
			If Breite < 180 Then
				cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
			ElseIf Breite < 3000000 Then
				cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
			ElseIf Breite < 4000000 Then
				cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
			ElseIf Breite < 5000000 Then
				cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
			ElseIf Breite < 6000000 Then
				cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
			Else
				cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N
			End If
		End If

		_ShapeFilePath = ShapeFile.Trim
		txtShapeFile.Value = _ShapeFilePath
		cboEPSGShape.Enabled = True

		With txtShapeField
			' The "0" entry is always added first and stays selected unless a column matches
			' SelectedField. The match ignores case and surrounding spaces, but the stored value
			' keeps the column's exact name.
			.AddItem("0", "- keine Auswahl -", "", Nothing)
			FoundFieldName = "0"
			For Each Column As DataColumn In _ShapeFile.Sachdaten.Columns
				.AddItem(Column.ColumnName, Column.Caption, "", Nothing)
				If SelectedField.Trim.ToLower = Column.ColumnName.Trim.ToLower Then
					FoundFieldName = Column.ColumnName
				End If
			Next

			.Value = FoundFieldName
		End With

		txtShapeField.IsReadOnly = False
	End Sub

	Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtShapeFile.FileDialog
		Cancel = False
		DialogType = Eingabe.eDialogType.OpenFileDialog
		Title = "Shape-Datei auswählen ..."
		FileFilter = "ESRI Shape-Datei (*.shp)|*.shp"
		FilterIndex = 1
	End Sub

	Private Sub txtShapeFile_ValueChanged(Sender As Object) Handles txtShapeFile.ValueChanged
		' ShowMsg is True because this path comes from the user, so each failed check is reported.
		OpenAndCheckShapeFile(txtShapeFile.Value, True, "")
	End Sub

	Private Sub ZusatzfeldFreigeben()
		' The detail field name is only relevant, and editable, when Zusatzfeld is the chosen
		' database field.
		itemDetailFieldName.Enabled = (txtDataBaseField.Value = CInt(clsEnums.eShapeInfoImportField.Zusatzfeld).ToString)
	End Sub

	Private Sub txtDataBaseField_ValueChanged(Sender As Object) Handles txtDataBaseField.ValueChanged
		ZusatzfeldFreigeben()
	End Sub

	Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
		' Checking _ShapeFile as well covers text that was typed but failed validation.
		If ShapeFile = "" OrElse _ShapeFile Is Nothing Then
			clsTaskDialog.ZeigeMeldung(Nothing, "Keine Shape-Datei ausgewählt", "Bitte wählen Sie eine Polygon-Shape-Datei aus.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If

		If txtShapeField.Value = "0" OrElse txtShapeField.Value = "" Then
			clsTaskDialog.ZeigeMeldung(Nothing, "Kein Attributfeld ausgewählt", "Bitte wählen Sie ein Attributfeld aus.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If

		If txtDataBaseField.Value = "0" Then
			clsTaskDialog.ZeigeMeldung(Nothing, "Kein Datenbankfeld ausgewählt", "Bitte wählen Sie ein Datenbankfeld aus.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If


		' Settings are saved only after every check passes; Cancel saves nothing.
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShapeFile", ShapeFile)
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShapeFieldName", ShapeFieldName)
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseField", CInt(DataBaseField).ToString)
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Praefix", Praefix)
		' When the detail box is empty, this saves the shape column name, so the next InitForm
		' fills the detail box with that name.
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailFieldName", DetailFieldName)
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DataBaseFilter", DataBaseFilter)
		' Stored as "1" or "0" to match the CBool read in InitForm.
		_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ReplaceInfos", CStr(IIf(ReplaceInfos, "1", "0")))

		DialogResult = DialogResult.OK
		Close()
	End Sub

	Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
		DialogResult = DialogResult.Cancel
		Close()
	End Sub

#End Region
End Class
End Namespace
