' Sets up and refreshes a coordinate-entry wizard form whose tab pages cover a local coordinate
' system, WGS84 geographic coordinates, the 1:25000 map grid and the LAEA grid. On load it fills
' the combo boxes and input restrictions, reads the saved input type, both EPSG codes and the last
' tab from the registry, and calls SelectPage to show the remembered tab. SelectPage and the
' tab-change handler both save the tab index and call RefreshForm. RefreshForm converts the stored
' WGS84 point (xWGS84, yWGS84) through Fundpunkt into the page's system and writes it into that
' page's fields. The _IsSelectingPage flag stops a programmatic tab change from refreshing twice.
Imports System.Globalization
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Controls.DevEx
Imports DevExpress.XtraLayout

Namespace DevEx
Partial Public Class frmKoordinaten
	Inherits NORNERIO.Standard.Controls.DevEx.frmBase

	Private Sub frmKoordinaten_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		WizardControl.FertigText = "&Übernehmen"
		WizardControl.WeiterSichtbar = False 'Wizard Steuerelemente verstecken
		WizardControl.ZurueckSichtbar = False
		WizardControl.HilfeSichtbar = True

		'=======================================================================================
		'Raster 25
		txtTK25MTB.AllowedChars = "1234567890"
		' The map sheet number is digits only, up to four characters; the grid field accepts only
		' the quadrant digits 1 to 4.
		txtTK25MTB.MaxLength = 4
		txtTK25Raster.AllowedChars = "1234"
		txtTK25Raster.MaxLength = 5

		'=======================================================================================
		'Rechtswert/Hochwert
		txtRechtswert.AllowedChars = "1234567890,.-"
		txtHochwert.AllowedChars = "1234567890,.-"
		txtRechtswert.IsCheckForNumericFormat = True
		txtHochwert.IsCheckForNumericFormat = True

		With cboTK25MTBQ
			.Clear()
			.AddItem(0, "Keine Auswahl")
			.AddItem(1, "NW")
			.AddItem(2, "NO")
			.AddItem(3, "SW")
			.AddItem(4, "SO")
			.Value = CStr(0)
		End With

		With cboTK25MinutenrasterMTBQ
			.Clear()
			.AddItem(0, "Keine Auswahl")
			.AddItem(1, "1 - NW")
			.AddItem(2, "2 - NO")
			.AddItem(3, "3 - SW")
			.AddItem(4, "4 - SO")
			.Value = CStr(0)
		End With

		With cboLAEAQuadrant
			.Clear()
			.AddItem(0, "Keine Auswahl")
			.AddItem(1, "NW")
			.AddItem(2, "NO")
			.AddItem(3, "SW")
			.AddItem(4, "SO")
			.Value = CStr(0)
		End With

		With cboTK25MinutenRaster
			.Clear()
			.AddItem(0, "Keine Auswahl")
			For j As Integer = 1 To 15
				.AddItem(j, j.ToString)
			Next
			.Value = CStr(0)
		End With

		With cboTK25MinutenRasterModus
			.Clear()
			.AddItem(0, "Mittelpunkt")
			.AddItem(1, "Nord")
			.AddItem(2, "Süd")
			.Value = CStr(0)
		End With

		With cboEingabeTyp
			.Clear()
			.AddItem(1, "Dezimalgrad (000 , 0000 °)")
			.AddItem(2, "Grad, Dezimalminute (000 ° 00 , 0000)")
			.AddItem(3, "Grad, Minute, Dezimalsekunde (000 ° 00 ' 00 , 0000)")
			.AddItem(4, "Grad, Minute, Sekunde (000 ° 00 ' 00 '')")

			' The stored input type is read as text and round-tripped through CInt; with no saved
			' value it defaults to 1 (decimal degrees).
			.Value = CStr(CInt(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "EingabeTyp", CStr(1))))
		End With

		'=======================================================================================
		'Eingabeart WGS84
		txtBreite.Properties.Mask.EditMask = Mask_Breite
		txtLaenge.Properties.Mask.EditMask = Mask_Laenge

		'=======================================================================================
		'Eingabeart lokales Koordinatensystem
		cboEPSG1.NotAllowedSystems = "4326,4314,4258,4178"
		cboEPSG2.AllowedSystems = "4326,4314,4258,4178"
		' Defaults when nothing is saved: 31467 for the local system and 4326 (WGS 84) for the
		' geographic one.
		cboEPSG1.EPSG = CInt(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "EPSG1", CStr(31467)))
		cboEPSG2.EPSG = CInt(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "EPSG2", CStr(4326)))

		Dim lngTab As Integer = CInt(Application.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "LastLoadedTabIndex", CStr(0)))
		' A saved index of 4 is not restored; the form opens on the first page instead.
		If lngTab = 4 Then lngTab = 0
		SelectPage(lngTab)
	End Sub

	Private Sub FillData()
		' Nothing is filled for the point 0,0 or for a longitude outside -180..180 or a latitude
		' outside -90..90.
		If Me.xWGS84 = 0 AndAlso Me.yWGS84 = 0 Then Exit Sub
		If Me.xWGS84 < -180 OrElse Me.xWGS84 > 180 Then Exit Sub
		If Me.yWGS84 < -90 OrElse Me.yWGS84 > 90 Then Exit Sub

		_IsLoading = True

		optLAEARasterKein.Checked = True

		With Me.Fundpunkt
			.SetNewFundpunkt(xWGS84, yWGS84, 4326)
			Dim Coord = Fundpunkt.GetCoordinate(cboEPSG2.EPSG)

			txtTK25MTB.Value = CStr(Fundpunkt.TK25Raster)
			' A sheet number of 0 means no sheet and is shown as an empty field.
			If txtTK25MTB.Value.Trim = "0" Then txtTK25MTB.Value = ""

			' Raster 25
			optTK25RasterKein.Checked = True

			If Fundpunkt.TK25Raster > 0 Then
				If clsGlobalFunctions.IsNumber(Me.Raster) Then
					If Fundpunkt.TK25Quadrant > 0 Then
						cboTK25MTBQ.Value = CStr(Fundpunkt.TK25Quadrant)
						optTK25RasterQuadrant.Checked = True
					End If

					' The stored Raster text is kept only if no quadrant is selected or it begins
					' with the quadrant digit. For example, quadrant 2 keeps "2341" but clears
					' "1341".
					If CStr(cboTK25MTBQ.Value) = "0" Or Me.Raster.StartsWith(CStr(cboTK25MTBQ.Value)) Then
						txtTK25Raster.Value = Me.Raster.Trim
						If txtTK25Raster.Value.Trim = "0" Then txtTK25Raster.Value = ""
					Else
						txtTK25Raster.Value = ""
					End If

					' The grid option is chosen only for a numeric value longer than one
					' character; a single digit leaves the quadrant or no-grid option in place.
					If clsGlobalFunctions.IsNumber(txtTK25Raster.Value) And txtTK25Raster.Value.Length > 1 Then
						optTK25RasterRaster.Checked = True
					End If
				End If
			End If
		End With

		_IsLoading = False
	End Sub

	''' <summary>
	''' Zero-pads a number to Length characters with any minus sign counted in the width, e.g.
	''' GetText("7", 3) gives "007" and GetText("-7", 3) gives "-07". Longer input is returned
	''' unpadded.
	''' </summary>
	Private Function GetText(ByVal sText As String, ByVal Length As Integer) As String
		If sText.StartsWith("-") Then
			Return "-" & sText.Substring(1).PadLeft(Length - 1, "0"c)
		Else
			Return sText.PadLeft(Length, "0"c)
		End If
	End Function

	''' <summary>
	''' Decimal separators are allowed in the easting and northing fields only when the local system
	''' uses decimal values.
	''' </summary>
	Private Sub SetzeErlaubteZeichen(ByVal HasDecimals As Boolean)
		Dim sErlaubt As String

		If HasDecimals Then
			sErlaubt = "1234567890,.-"
		Else
			sErlaubt = "1234567890-"
		End If

		txtRechtswert.AllowedChars = sErlaubt
		txtHochwert.AllowedChars = sErlaubt
	End Sub

	''' <summary>
	''' Builds the text for the degree masks. The integer part is padded to Stellen characters
	''' including the sign, and ten decimals are written in invariant culture. For example, -7.5
	''' with 4 places gives "-007.5000000000", and 52.1 with 3 gives "052.1000000000".
	''' </summary>
	Private Function DezimalgradFuerMaske(ByVal Wert As Double, ByVal Stellen As Integer) As String
		Dim sVZ As String = ""
		Dim nStellen As Integer = Stellen
		If Wert < 0 Then
			sVZ = "-"
			nStellen -= 1
		End If

		Dim s As String = System.Math.Abs(Wert).ToString("0.0000000000", CultureInfo.InvariantCulture)
		Dim idx As Integer = s.IndexOf("."c)
		Return sVZ & s.Substring(0, idx).PadLeft(nStellen, "0"c) & "." & s.Substring(idx + 1)
	End Function

	Private Sub UebernehmeGeoKoordinaten(ByVal X As Double, ByVal Y As Double)
		' Switches the WGS84 page to EPSG 4326 and decimal degrees before writing Y as latitude (3
		' digits) and X as longitude (4 digits).
		cboEPSG2.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
		cboEingabeTyp.Value = CStr(1)
		txtBreite.Text = DezimalgradFuerMaske(Y, 3)
		txtLaenge.Text = DezimalgradFuerMaske(X, 4)
	End Sub

	Private Sub OrdneKoordinatenzeilen()
		lcKoordinaten.BeginUpdate()
		grpKoordinaten.Items.Clear()
		' When the X label reads "Länge", the Hochwert row is placed above the Rechtswert row.
		' BeginUpdate and EndUpdate apply the reordering as one layout change.
		If itemRechtswert.Text.Contains("Länge") Then
			grpKoordinaten.Items.AddRange(New BaseLayoutItem() {itemEPSG1, itemHochwert, itemRechtswert, leerKoordinaten})
		Else
			grpKoordinaten.Items.AddRange(New BaseLayoutItem() {itemEPSG1, itemRechtswert, itemHochwert, leerKoordinaten})
		End If
		lcKoordinaten.EndUpdate()
	End Sub

	Private Sub RefreshForm()
		If _App Is Nothing Then Exit Sub

		' Allowed characters follow the local system on every page, not only the local one.
		SetzeErlaubteZeichen(_App.NetObjects.CoordSystems.HasDecimals(cboEPSG1.EPSG))

		Select Case TabEingabeart.SelectedPageIndex
			Case 0 'Lokales Koordinatensystem
				Dim nEPSG1 As Integer = CInt(cboEPSG1.EPSG)
				_System.FromEPSG(nEPSG1)

				itemRechtswert.Text = _App.NetObjects.CoordSystems.GetLabelX(nEPSG1)
				itemHochwert.Text = _App.NetObjects.CoordSystems.GetLabelY(nEPSG1)
				OrdneKoordinatenzeilen()

				Dim coord As NetTopologySuite.Geometries.Coordinate
				Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
				' The point is reset from the stored WGS84 values on each refresh, so the fields
				' always show the same point in the newly chosen system.
				coord = Fundpunkt.GetCoordinate(nEPSG1, _System)

				If _System.HasDecimals Then
					txtRechtswert.Value = CStr(coord.X)
					txtHochwert.Value = CStr(coord.Y)
				Else
					' Systems without decimals show whole units, e.g. 3512345.67 becomes 3512346.
					txtRechtswert.Value = CStr(System.Math.Round(coord.X, 0))
					txtHochwert.Value = CStr(System.Math.Round(coord.Y, 0))
				End If
				txtRechtswert.Focus()

			Case 1 'WGS84
				Dim nEPSG2 As Integer = CInt(cboEPSG2.EPSG)
				Dim grad As Integer
				Dim minute As Integer
				Dim sekunde As Integer
				Dim dsekunde As Integer
				Dim sTextWGS84x As String
				Dim sTextWGS84y As String
				Dim sAddMin As String

				Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
				Dim coord = Fundpunkt.GetCoordinate(nEPSG2)

				Select Case CStr(cboEingabeTyp.Value)

					Case CStr(1)

						' A converted point of exactly 0,0 is treated as no point and both fields
						' are cleared; the other formats do the same.
						If coord.X <> 0 Or coord.Y <> 0 Then
							txtBreite.Text = DezimalgradFuerMaske(coord.Y, 3)
							txtLaenge.Text = DezimalgradFuerMaske(coord.X, 4)
						Else
							txtBreite.Text = ""
							txtLaenge.Text = ""
						End If

					Case CStr(2)
						If coord.X <> 0 Or coord.Y <> 0 Then
							NORNERIO.Standard.GIS.clsFunctions.Dezimalgrad2Grad(coord.Y, grad, minute, sekunde, dsekunde)

							Dim dMinuten As Double
							' Folds seconds and dsekunde into fractional minutes, padded to two
							' integer digits with "." spaced out for the mask. For example, 52°,
							' 7', 30" and dsekunde 0 gives 7.5 and "052 ° 07 . 5".
							dMinuten = minute + sekunde / 60 + dsekunde / 3600
							If dMinuten < 10 Then
								sAddMin = "0" & dMinuten.ToString(CultureInfo.InvariantCulture)
							Else
								sAddMin = dMinuten.ToString(CultureInfo.InvariantCulture)
							End If

							sTextWGS84x = GetText(CStr(grad), 3) & " ° " & sAddMin.Replace(".", " . ")
							txtBreite.Text = sTextWGS84x

							NORNERIO.Standard.GIS.clsFunctions.Dezimalgrad2Grad(coord.X, grad, minute, sekunde, dsekunde)

							dMinuten = minute + sekunde / 60 + dsekunde / 3600
							If dMinuten < 10 Then
								sAddMin = "0" & dMinuten.ToString(CultureInfo.InvariantCulture)
							Else
								sAddMin = dMinuten.ToString(CultureInfo.InvariantCulture)
							End If

							sTextWGS84y = GetText(CStr(grad), 4) & " ° " & sAddMin.Replace(".", " . ")
							txtLaenge.Text = sTextWGS84y
						Else
							txtBreite.Text = ""
							txtLaenge.Text = ""
						End If

					Case CStr(3)
						If coord.X <> 0 Or coord.Y <> 0 Then
							NORNERIO.Standard.GIS.clsFunctions.Dezimalgrad2Grad(coord.Y, grad, minute, sekunde, dsekunde)

							sTextWGS84y = GetText(CStr(grad), 3)
							sTextWGS84y = sTextWGS84y & " ° " & GetText(CStr(minute), 2) & " ' " & GetText(CStr(sekunde), 2) & " . "
							' The seconds fraction is dsekunde/60 scaled to two digits, e.g.
							' dsekunde 30 gives "50" and "052 ° 07 ' 30 . 50".
							sAddMin = CInt(Math.Round(((dsekunde / 60) * 100), 0)).ToString("00")
							sTextWGS84y = sTextWGS84y & sAddMin
							txtBreite.Text = sTextWGS84y

							NORNERIO.Standard.GIS.clsFunctions.Dezimalgrad2Grad(coord.X, grad, minute, sekunde, dsekunde)

							sTextWGS84x = GetText(CStr(grad), 4)
							sTextWGS84x = sTextWGS84x & " ° " & GetText(CStr(minute), 2) & " ' " & GetText(CStr(sekunde), 2) & " . "
							sAddMin = CInt(Math.Round(((dsekunde / 60) * 100), 0)).ToString("00")
							sTextWGS84x = sTextWGS84x & sAddMin
							txtLaenge.Text = sTextWGS84x
						Else
							txtBreite.Text = ""
							txtLaenge.Text = ""
						End If


					Case CStr(4)
						If coord.X <> 0 Or coord.Y <> 0 Then
							NORNERIO.Standard.GIS.clsFunctions.Dezimalgrad2Grad(coord.Y, grad, minute, sekunde, dsekunde)
							' Whole-second format rounds up when dsekunde exceeds 29 and carries
							' overflow into minutes and then degrees, away from zero for negative
							' degrees. For example, 52° 59' 59" with dsekunde 40 becomes "053 ° 00
							' ' 00 ''".
							If dsekunde > 29 Then sekunde += 1
							If sekunde > 59 Then
								sekunde = 0
								minute = minute + 1
							End If
							If minute > 59 Then
								minute = 0
								If grad < 0 Then
									grad -= 1
								Else
									grad += 1
								End If
							End If

							sTextWGS84y = GetText(CStr(grad), 3)
							sTextWGS84y = sTextWGS84y & " ° " & GetText(CStr(minute), 2) & " ' " & GetText(CStr(sekunde), 2) & " ''"
							txtBreite.Text = sTextWGS84y

							NORNERIO.Standard.GIS.clsFunctions.Dezimalgrad2Grad(coord.X, grad, minute, sekunde, dsekunde)
							' Same rounding and carry as for latitude, applied to the longitude.
							If dsekunde > 29 Then sekunde += 1
							If sekunde > 59 Then
								sekunde = 0
								minute = minute + 1
							End If
							If minute > 59 Then
								minute = 0
								If grad < 0 Then
									grad -= 1
								Else
									grad += 1
								End If
							End If

							sTextWGS84x = GetText(CStr(grad), 4)
							sTextWGS84x = sTextWGS84x & " ° " & GetText(CStr(minute), 2) & " ' " & GetText(CStr(sekunde), 2) & " ''"
							txtLaenge.Text = sTextWGS84x
						Else
							txtBreite.Text = ""
							txtLaenge.Text = ""
						End If

				End Select

				txtBreite.Focus()

			' The grid pages are not filled from the point here; only focus moves to their first
			' field.
			Case 2 'Raster 1: 25000
				txtTK25MTB.Focus()

			Case 3 'LAEA-Raster
				txtLAEAValue.Focus()
		End Select
	End Sub

	Private Sub TabEingabeart_SelectedPageChanged(sender As Object, e As DevExpress.XtraBars.Navigation.SelectedPageChangedEventArgs) Handles TabEingabeart.SelectedPageChanged
		' SelectPage sets this flag while it changes the index because it saves and refreshes
		' itself; without the check the page would refresh twice.
		If _IsSelectingPage Then Exit Sub
		If _App Is Nothing Then Exit Sub

		' Saving the index lets the next load reopen this page.
		Application.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "LastLoadedTabIndex", CStr(TabEingabeart.SelectedPageIndex))
		RefreshForm()
	End Sub

	Public Sub SelectPage(ByVal Index As Integer)
		Dim nTab As Integer = Index
		' An index outside the page range falls back to the first page.
		If nTab < 0 OrElse nTab > TabEingabeart.Pages.Count - 1 Then nTab = 0

		_IsSelectingPage = True
		TabEingabeart.SelectedPageIndex = nTab
		_IsSelectingPage = False
		Application.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "LastLoadedTabIndex", CStr(nTab))

		RefreshForm()
	End Sub

End Class
End Namespace
