' Drives the event handling of a bird-record user control built around three Syncfusion grouping
' grids: the main record grid, an alias grid and a reference grid. For the main grid,
' QueryCellStyleInfo picks the text colour, a print-status icon and date formats, and
' QueryCellFormattedText replaces the shown text for dates, coordinates, distances, masses and
' lengths. Double clicks on the grids route to the edit and navigation methods, and the buttons
' route to map, location and duplicate-toggle actions. _DruckIconsField is the state shared across
' style queries; it records which column last received the print icon list. The resize handler
' restores both splitter positions from stored settings and clamps them to the allowed range.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS.Map

Namespace BirdBase
	Partial Public Class ctlBirdBase
		Inherits System.Windows.Forms.UserControl

#Region "Private Constants"
#End Region

#Region "Private Variables"
#End Region


		''' <summary>
		''' Parameterless handler signatures for change notifications; only the profile handler
		''' carries the ID_Art value.
		''' </summary>
		Public Delegate Sub RingnummerChangedEventHandler()
		Public Delegate Sub SelectionChangedEventHandler()
		Public Delegate Sub IsShowDetailsChangedEventHandler()
		Public Delegate Sub ShowArtensteckbriefEventHandler(ByVal ID_Art As Integer)


#Region "GridGroupingControl Events"
		''' <summary>
		''' Styles every cell of the main grid: the text colour comes from the record's quality and
		''' error fields, the first visible column shows a print-status icon, and date columns get
		''' formats chosen by column name.
		''' </summary>
		Private Sub GridGroupingControl_QueryCellStyleInfo(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
			' Despite its name, this holds the text colour; it starts as the current colour so
			' non-flagged rows keep it.
			Dim backColor As Color = e.Style.TextColor

			Dim rdx As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridRecord = e.TableCellIdentity.DisplayElement.ParentRecord


			' Cells without a parent record, such as captions, are skipped before anything else,
			' including the icon list update below.
			If rdx Is Nothing Then Return
			' The image list is assigned only when the first visible column differs from the one
			' remembered in _DruckIconsField, so repeated style queries do not reassign it.
			If Not (FirstVisibleField = _DruckIconsField) Then
				If GridGroupingControl.TableDescriptor.Columns.Contains(FirstVisibleField) Then
					GridGroupingControl.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell.ImageList = ImageListDruckIcons
				End If
				_DruckIconsField = FirstVisibleField
			End If
			' All cells Print
			If e.TableCellIdentity.TableCellType = Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell Or e.TableCellIdentity.TableCellType = Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell Then
				' A null quality becomes 0, and IsNumber guards the CInt so non-numeric text
				' leaves the colour unchanged.
				Dim sValue As String = NZ(rdx.Item("ID_Qualitaet"), 0)
				If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(sValue) Then
					' Quality 1 or 3 turns the row red whatever its error count. Any other quality
					' turns it red only when CountFehler > 0; for example quality 2 with
					' CountFehler 3 is red, and quality 2 with 0 is not.
					Select Case CInt(sValue)
						Case 1, 3
							backColor = Color.Red
						Case Else
							sValue = NZ(rdx.Item("CountFehler"), 0)
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsNumber(sValue) Then
								If CInt(sValue) > 0 Then
									backColor = Color.Red
								End If
							End If
					End Select
				End If

				Select Case e.TableCellIdentity.Column.Name
					Case FirstVisibleField
						' The order sets the priority: a pending print count gives icon 0 even if
						' the row is flagged printed, a printed flag gives 2, and otherwise icon 1
						' is used.
						If CInt(NZ(rdx.Item("CountDruckpflicht"), 0)) > 0 Then
							e.Style.ImageIndex = 0

						ElseIf CBool(NZ(rdx.Item("Flag_Gedruckt"), 0)) Then
							e.Style.ImageIndex = 2

						Else
							e.Style.ImageIndex = 1

						End If

				End Select

				Select Case e.TableCellIdentity.Column.Name
					Case "Datum"
						' Whether to show the time depends on the string form of the value
						' containing "00:00:00", so a midnight time shows the date only.
						Dim sDate As String = e.Style.CellValue.ToString
						If sDate.Contains("00:00:00") Then
							e.Style.Format = "dd/MM/yyyy"
						Else
							e.Style.Format = "dd/MM/yyyy HH:mm"
						End If
					Case "Geburt", "Wiedervorlage", "DatumWiedervorlage"
						e.Style.Format = "dd/MM/yyyy"
					Case "wwZeitdifferenz", "Zeitdifferenz"
						Dim sDate As String = e.Style.CellValue.ToString
						' The cell value itself is replaced by the text from Zeitdifferenz_Text,
						' not just reformatted.
						e.Style.CellValue = _App.NetObjects.Functions.Zeitdifferenz_Text(sDate)
					Case "wwFlugstrecke", "Flugstrecke"
						Dim sDate As String = e.Style.CellValue.ToString
						e.Style.CellValue = _App.NetObjects.Functions.Flugstrecke_Text(sDate)
					Case Else
						' Any other DateTime column falls back to a full date and time with
						' seconds.
						If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is Type.GetType("System.DateTime") Then
							' "HH" gives a 24-hour clock.
							e.Style.Format = "dd/MM/yyyy HH:mm:ss"
						End If
				End Select

				' Handled tells the grid to use this style as set here.
				e.Style.TextColor = backColor
				e.Handled = True
			End If

		End Sub

		''' <summary>
		''' Applies only the date format rules of the main grid to the alias grid, without colouring
		''' or icons.
		''' </summary>
		Private Sub GridGroupingControlAlias_QueryCellStyleInfo(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControlAlias.QueryCellStyleInfo
			Dim backColor As Color = e.Style.TextColor
			Dim sFormat As String = e.Style.Format

			If e.TableCellIdentity.TableCellType = Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell Or e.TableCellIdentity.TableCellType = Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell Then
				Select Case e.TableCellIdentity.Column.Name
					Case "Datum"
						Dim sDate As String = e.Style.CellValue.ToString
						If sDate.Contains("00:00:00") Then
							e.Style.Format = "dd/MM/yyyy"
						Else
							e.Style.Format = "dd/MM/yyyy HH:mm"
						End If

					Case Else
						If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is Type.GetType("System.DateTime") Then
							e.Style.Format = "dd/MM/yyyy HH:mm:ss"
						End If
				End Select

				e.Handled = True
			End If
		End Sub

		''' <summary>
		''' Applies the same date format rules to the reference grid, and in addition marks
		''' RingnummerText cells with an icon that depends on whether the record has data.
		''' </summary>
		Private Sub GridGroupingControlVerweise_QueryCellStyleInfo(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControlVerweise.QueryCellStyleInfo
			Dim backColor As Color = e.Style.TextColor
			Dim sFormat As String = e.Style.Format
			Dim rdx As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridRecord = e.TableCellIdentity.DisplayElement.ParentRecord


			If rdx Is Nothing Then Return
			If e.TableCellIdentity.TableCellType = Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell Or e.TableCellIdentity.TableCellType = Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell Then
				Select Case e.TableCellIdentity.Column.Name
					Case "Datum"
						Dim sDate As String = e.Style.CellValue.ToString
						If sDate.Contains("00:00:00") Then
							e.Style.Format = "dd/MM/yyyy"
						Else
							e.Style.Format = "dd/MM/yyyy HH:mm"
						End If

					Case Else
						If e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType Is Type.GetType("System.DateTime") Then
							e.Style.Format = "dd/MM/yyyy HH:mm:ss"
						End If
				End Select

				e.Handled = True
			End If

			' The column can be absent for some cells, so its name is read only after this check.
			If Not e.TableCellIdentity.Column Is Nothing Then
				Select Case e.TableCellIdentity.Column.Name

					Case "RingnummerText"
						' A null GUID_Daten becomes an empty string; an empty GUID gives icon 0
						' and any other value gives icon 1.
						If GUID_Empty(NZ(rdx.Item("GUID_Daten"), "").ToString) Then
							e.Style.ImageIndex = 0
						Else
							e.Style.ImageIndex = 1
						End If
					Case Else

				End Select
			End If

		End Sub

#End Region

#Region "FormLabels Events"
		Private Sub cmdShowInMapBeringung_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShowInMapBeringung.Click
			ShowInMap_Beringung()
		End Sub

		Private Sub cmdShowInMapFlugstrecke_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShowInMapFlugstrecke.Click
			ShowInMap_Flugstrecke()
		End Sub

		''' <summary>
		''' Has no Handles clause, so it runs only where it is attached with AddHandler. Columns 1
		''' to 3 each get a third of the client width minus 18; for example a width of 318 gives 100
		''' each, and other columns keep their size.
		''' </summary>
		Private Sub TableModel_QueryColWidth_Alias(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)
			Select Case e.Index
				Case 1, 2, 3
					e.Size = CInt((Me.GridGroupingControlAlias.ClientSize.Width - 18) * (1 / 3))
					e.Handled = True
			End Select
		End Sub

		Private Sub TableModel_QueryColWidth_Verweise(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)
			Select Case e.Index
				Case 1, 2, 3
					e.Size = CInt((Me.GridGroupingControlVerweise.ClientSize.Width - 18) * (1 / 3))
					e.Handled = True
			End Select
		End Sub
#End Region

#Region "QueryCellFormattedText Events"
		''' <summary>
		''' Replaces the displayed text of main grid record cells; e.Handled is set only for the
		''' columns listed.
		''' </summary>
		Private Sub GridGroupingControl_QueryCellFormattedText(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellTextEventArgs) Handles GridGroupingControl.QueryCellFormattedText
			Dim rrd As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridRecordRow
			Dim cie As Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellViewStyleInfoIdentity

			Dim sText As String = ""
			Dim sFieldname As String = ""

			' Header and filter bar cells keep the grid's own text; the comparison ignores case.
			If e.Style.CellType.Trim.ToLower = "ColumnHeaderCell".ToLower Then Exit Sub
			If e.Style.CellType.Trim.ToLower = "FilterBarCell".ToLower Then Exit Sub

			If TypeOf e.Style.CellIdentity Is Global.Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellViewStyleInfoIdentity Then
				cie = e.Style.CellIdentity
				If TypeOf cie.DisplayElement Is Global.Syncfusion.Windows.Forms.Grid.Grouping.GridRecordRow Then
					rrd = cie.DisplayElement
					If rrd Is Nothing Then Exit Sub
					' The name is lowercased, which is why every Case label below is lowercased
					' too.
					If Not cie.Column Is Nothing Then sFieldname = cie.Column.Name.Trim.ToLower

					Select Case sFieldname

						Case "Datum".ToLower
							' A missing date is shown from Jahr and Monat instead. Monat 5 with
							' Jahr 2010 gives "5/2010", while an empty Monat or "0" gives just
							' "2010".
							If e.Value Is DBNull.Value Then
								sText = (NZ(rrd.ParentRecord("Jahr"), ""))
								If (NZ(rrd.ParentRecord("Monat"), "").ToString.Trim <> "") And (NZ(rrd.ParentRecord("Monat"), "").ToString.Trim <> "0") Then
									sText = NZ(rrd.ParentRecord("Monat"), "") & "/" & CStr(sText)
								End If
								e.Text = sText

								e.Handled = True
							Else
								' The time is appended only when the hour or minute is non-zero;
								' 12 May 2010 14:30 gives "12.05.2010 14:30", and midnight gives
								' "12.05.2010".
								If CDate((NZ(rrd.ParentRecord("Datum"), ""))).Hour > 0 Or CDate((NZ(rrd.ParentRecord("Datum"), ""))).Minute > 0 Then
									sText = CDate(NZ(rrd.ParentRecord("Datum"), "")).ToString("dd.MM.yyyy") & " " & CDate(NZ(rrd.ParentRecord("Datum"), "")).ToString("HH:mm")
								Else
									sText = CDate(NZ(rrd.ParentRecord("Datum"), "")).ToString("dd.MM.yyyy")
								End If
								e.Text = sText

								e.Handled = True
							End If

						Case "x".ToLower, "xWGS84".ToLower

							' Both coordinate columns convert the stored WGS84 pair through
							' GetCoords; the x column shows u.x and the y column shows u.y.
							Dim dx As Double = CDbl_DE(NZ(rrd.ParentRecord("xWGS84"), 0))
							Dim dy As Double = CDbl_DE(NZ(rrd.ParentRecord("yWGS84"), 0))

							Dim u As BaseClasses.clsFunctions.udtCoords = _App.NetObjects.Functions.GetCoords(_App, dx, dy)
							e.Text = u.x
							e.Handled = True

						Case "y".ToLower, "yWGS84".ToLower
							Dim dx As Double = CDbl_DE(NZ(rrd.ParentRecord("xWGS84"), 0))
							Dim dy As Double = CDbl_DE(NZ(rrd.ParentRecord("yWGS84"), 0))

							Dim u As BaseClasses.clsFunctions.udtCoords = _App.NetObjects.Functions.GetCoords(_App, dx, dy)
							e.Text = u.y
							e.Handled = True

						Case "Flugstrecke".ToLower, "wwFlugstrecke".ToLower
							' The stored distance is divided by 1000 and shown with up to four
							' decimals; 12345.6 becomes "12.3456 km". Zero or negative values show
							' an empty cell.
							Dim dTemp As Double = CDbl_DE(NZ(rrd.ParentRecord(cie.Column.Name), 0))

							If dTemp > 0 Then
								dTemp = dTemp / 1000
								e.Text = dTemp.ToString("0.####") & " km"
								e.Handled = True
							Else
								e.Text = ""
								e.Handled = True
							End If

						Case "Masse".ToLower
							' Masses show in grams with up to four decimals; non-positive values
							' show an empty cell, like the length columns below.
							Dim dTemp As Double = CDbl_DE(NZ(rrd.ParentRecord(cie.Column.Name), 0))

							If dTemp > 0 Then
								e.Text = dTemp.ToString("0.####") & " g"
								e.Handled = True
							Else
								e.Text = ""
								e.Handled = True
							End If

						Case "LenUnterarm".ToLower, "Len5Finger".ToLower, "LenDaumen".ToLower, "LenFluegel".ToLower, "LenTeilfeder".ToLower
							Dim dTemp As Double = CDbl_DE(NZ(rrd.ParentRecord(cie.Column.Name), 0))

							If dTemp > 0 Then
								e.Text = dTemp.ToString("0.####") & " mm"
								e.Handled = True
							Else
								e.Text = ""
								e.Handled = True
							End If
					End Select
				End If
			End If
		End Sub

		Private Sub GridGroupingControlAlias_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingControlAlias.CellDoubleClick
			EditSelectedAlias()
		End Sub

		Private Sub GridGroupingControlVerweise_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingControlVerweise.CellDoubleClick
			GotoSelectedNestverweis()
		End Sub

		Private Sub GridGroupingControl_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingControl.CellDoubleClick
			' Editing needs exactly one selected record; with none or several selected, the double
			' click does nothing.
			If Me.GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

			Dim sGUID_Daten As String = FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(0).Record.GetData().Item("GUID_Daten").ToString)

			' A record whose GUID formats to blank is not opened for editing.
			If sGUID_Daten.Trim = "" Then Exit Sub

			Wiederfund_Edit(sGUID_Daten)

		End Sub
#End Region


		''' <summary>
		''' Nothing is restored until _App is set, because the stored settings are read through it.
		''' </summary>
		Private Sub ctlBirdBase_Resize(sender As Object, e As EventArgs) Handles Me.Resize
			If _App Is Nothing Then Exit Sub
			' The largest allowed distance is width minus Panel2MinSize minus SplitterWidth. The
			' stored value counts from the right edge, so width 1000, panel minimum 25, splitter 4
			' and the default of 600 give a maximum of 971 and a distance of 400.
			Dim iMaxLeft As Integer = SplitterEingabeLeft.Width - SplitterEingabeLeft.Panel2MinSize - SplitterEingabeLeft.SplitterWidth
			' The distance is set only when the range is non-empty, since a SplitterDistance
			' outside the panel minimums is rejected by SplitContainer.
			If iMaxLeft >= SplitterEingabeLeft.Panel1MinSize Then SplitterEingabeLeft.SplitterDistance = Math.Max(SplitterEingabeLeft.Panel1MinSize, Math.Min(iMaxLeft, CInt(SplitterEingabeLeft.Width - _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterEingabeLeft", 600))))
			Dim iMaxRight As Integer = SplitterEingabeRight.Width - SplitterEingabeRight.Panel2MinSize - SplitterEingabeRight.SplitterWidth
			If iMaxRight >= SplitterEingabeRight.Panel1MinSize Then SplitterEingabeRight.SplitterDistance = Math.Max(SplitterEingabeRight.Panel1MinSize, Math.Min(iMaxRight, CInt(SplitterEingabeRight.Width - _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterEingabeRight", 300))))
		End Sub

		''' <summary>
		''' When any input box gets focus, the main grid's selection is cleared, so the edit fields
		''' and the grid selection are not both active.
		''' </summary>
		Private Sub txtAlter_GotFocusEx(ByVal Sender As Object) Handles txtAlter.GotFocusEx, txtArt.GotFocusEx, txtBemerkung.GotFocusEx, txtBeringer.GotFocusEx, txtBStatus1.GotFocusEx, txtBStatus2.GotFocusEx, txtBStatus3.GotFocusEx, txtBStatus4.GotFocusEx, txtDatum.GotFocusEx, txtFett.GotFocusEx, txtFluegellaenge.GotFocusEx, txtGenauigkeitDatum.GotFocusEx, txtGeschlecht.GotFocusEx, txtGewicht.GotFocusEx, txtHerkunft.GotFocusEx, txtKoordinaten.GotFocusEx, txtMuskel.GotFocusEx, txtOrt.GotFocusEx, txtOrtsbezeichnung.GotFocusEx, txtQualitaet.GotFocusEx, txtRichtungskorrektur.GotFocusEx, txtRingnummer.GotFocusEx, txtSonderkennzeichen.GotFocusEx, txtSonderkennzeichenArt.GotFocusEx, txtSonderkennzeichenInhalt.GotFocusEx, txtTeilfederlaenge.GotFocusEx, txtToleranz.GotFocusEx, txtWirtsvogel.GotFocusEx
			If Me.GridGroupingControl.Table.SelectedRecords.Count > 0 Then
				Me.GridGroupingControl.Table.SelectedRecords.Clear()
			End If
		End Sub

		Private Sub cmdEditOrt_Click(sender As Object, e As EventArgs) Handles cmdEditOrt.Click
			' Location editing needs loaded observations that include a ringing record, whose
			' location GUID is passed on.
			If Beobachtungen Is Nothing Then Exit Sub
			If Not Beobachtungen.HasBeringung Then Exit Sub
			EditOrt(Beobachtungen.Beringung.GUID_Ort)
		End Sub

		Private Sub cmdRemoveDuplicateVerweise_Click(sender As Object, e As EventArgs) Handles cmdRemoveDuplicateVerweise.Click
			' Each click flips the duplicate-reference setting; the property handles its effect.
			IsRemoveDuplicateVerweise = Not IsRemoveDuplicateVerweise
		End Sub
	End Class
End Namespace
