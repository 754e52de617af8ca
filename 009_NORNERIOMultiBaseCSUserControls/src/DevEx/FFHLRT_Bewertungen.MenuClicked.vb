' Handles the context-menu commands of the FFHLRT_Bewertungen control and the dialogs and data
' changes they lead to. Menu_Clicked reads the numeric Tag of the clicked DXMenuItem and matches
' it to an eMenu_Main value. It checks that exactly one grid row is selected and, for commands
' that change data, that CanEdit is set, then passes the selected row index to a worker method.
' The workers read row values such as ID_KBSLRT and GUID_Bewertung from DataGrid_Bewertungen, load
' a clsFFHKBSLRTItem or clsFFHLRTBewertung, and then show information, write back to the grid or
' the IDs_LRTArten dictionary, or change stored records. Showing and editing Ort_UG or Ort_TF is
' not done here but raised as events for the host.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx

	Partial Public Class FFHLRT_Bewertungen
		Inherits ctlBase

		''' <summary>
		''' One handler serves every menu item. If the sender is not a DXMenuItem, ID stays Nothing
		''' and the IsNumber check below ends the method without doing anything.
		''' </summary>
		Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
			Dim ID As Object = Nothing

			Dim tsmi As DevExpress.Utils.Menu.DXMenuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)

			If tsmi IsNot Nothing Then
				ID = tsmi.Tag
			End If

			' The Tag must be numeric before CType can turn it into an Integer for the Select
			' Case.
			If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID) Then Exit Sub

			Select Case CType(ID, Integer)

				' The four Ort cases only raise ShowInMap or EditOrt. When the matching Ort_UG or
				' Ort_TF is Nothing, nothing is raised, so handlers never receive Nothing.
				Case eMenu_Main.Ort_Zeigen_UG
					If Ort_UG Is Nothing Then Exit Sub
					RaiseEvent ShowInMap(Ort_UG)

				Case eMenu_Main.Ort_Zeigen_TF
					If Ort_TF Is Nothing Then Exit Sub
					RaiseEvent ShowInMap(Ort_TF)

				Case eMenu_Main.Ort_Bearbeiten_UG
					If Ort_UG Is Nothing Then Exit Sub
					RaiseEvent EditOrt(Ort_UG)

				Case eMenu_Main.Ort_Bearbeiten_TF
					If Ort_TF Is Nothing Then Exit Sub
					RaiseEvent EditOrt(Ort_TF)

				Case eMenu_Main.Bemerkung_Bearbeiten
					' Row-based commands need exactly one selected row. With zero or several
					' selected they do nothing, which also makes AusgewaehlterZeilenindex(0) the
					' one selected row.
					If DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub
					If Not CanEdit Then
						_App.ShowMsgBox_Error("Keine Berechtigung",
											  "Sie besitzen keine Berechtigung für diese Aktion.")
						Exit Sub
					End If

					EditBemerkung(DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

				Case eMenu_Main.Gutachterlich_Begruendung_Bearbeiten
					If DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub
					If Not CanEdit Then
						_App.ShowMsgBox_Error("Keine Berechtigung",
											  "Sie besitzen keine Berechtigung für diese Aktion.")
						Exit Sub
					End If
					EditGutachterlichBegruendung(DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

				' No CanEdit check here: EditArten passes CanEdit on to its dialog and drops the
				' dialog's result when it is False, so the species list can still be opened to
				' read.
				Case eMenu_Main.Arten_Bearbeiten
					If DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub
					EditArten(DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

				Case eMenu_Main.Merkmalsgruppe_Edit
					If DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub
					If Not CanEdit Then
						_App.ShowMsgBox_Error("Keine Berechtigung",
											  "Sie besitzen keine Berechtigung für diese Aktion.")
						Exit Sub
					End If

					EditGroup(DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

				' Both info commands only display data and need no permission.
				Case eMenu_Main.Merkmal_Details_Info
					If DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub
					ShowParameterInfos(DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

				Case eMenu_Main.Merkmal_Bewertungsinfo
					If DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub
					ShowParameterBewertungsInfo(DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

				' DeleteBewertung checks CanEdit again itself, so it also stays guarded when
				' called from elsewhere.
				Case eMenu_Main.Bewertung_Loeschen
					If DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub
					If Not CanEdit Then
						_App.ShowMsgBox_Error("Keine Berechtigung",
											  "Sie besitzen keine Berechtigung für diese Aktion.")
						Exit Sub
					End If

					DeleteBewertung(DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

				' Unlike the other row commands, this one takes its selection from
				' DataGrid_Gesamtbewertung.
				Case eMenu_Main.Gutachterlich_Begruendung_Bewertung
					If DataGrid_Gesamtbewertung.AnzahlAusgewaehlt <> 1 Then Exit Sub
					If Not CanEdit Then
						_App.ShowMsgBox_Error("Keine Berechtigung",
											  "Sie besitzen keine Berechtigung für diese Aktion.")
						Exit Sub
					End If
					EditGutachterlichBegruendungGesamtbewertung(DataGrid_Gesamtbewertung.AusgewaehlterZeilenindex(0))

				Case eMenu_Main.ShowKBSLogs
					If DataGrid_Bewertungen.AnzahlAusgewaehlt <> 1 Then Exit Sub
					ShowKBSLogs(DataGrid_Bewertungen.AusgewaehlterZeilenindex(0))

			End Select

		End Sub

		''' <summary>
		''' Builds an HTML page for the criterion of the given row and shows it in a non-modal
		''' frmShowMsg. It returns silently when the row's ID_KBSLRT is empty or not numeric, or
		''' when the loaded item reports ID_KBSLRT 0.
		''' </summary>
		Private Sub ShowParameterBewertungsInfo(ByVal Zeilennummer As Integer)
			Dim ID_LRTItem As Integer
			Dim lrt As clsFFHKBSLRTItem
			Dim s As New System.Text.StringBuilder

			If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBSLRT"), "")) Then Exit Sub
			' NZ maps a Null cell to "", which the IsNumber check above rejects, so only numeric
			' values reach this assignment.
			ID_LRTItem = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBSLRT"), "")

			lrt = New clsFFHKBSLRTItem(_App, ID_LRTItem)
			' A loaded item whose ID_KBSLRT is 0 is treated as not found.
			If lrt.ID_KBSLRT = 0 Then Exit Sub


			s.Append("<html lang=""de"">")
			s.Append("<head>")
			s.Append("<meta charset=""UTF-8"" />")
			s.Append("<style>")
			s.Append("body {" & "font-family: Arial, sans-serif;" & "background: #f7f7f7;" & "margin: 5;" & "padding: 5;" & "color: #333;" & "}")
			s.Append("header {" & "background: #2c3e50;" & "color: white;" & "padding: 2rem;" & "text-align: center;" & "}")
			s.Append("h1 {" & "margin: 0;" & "font-size: 14pt;" & "}")
			s.Append(".container {" & "max-width: 800px;" & "margin: 2rem auto;" & "padding: 1rem;" & "}")
			s.Append(".card {" & "background: white;" & "border-radius: 12px;" & "padding: 1.5rem;" & "margin-bottom: 1.5rem;" & "box-shadow: 0 4px 10px rgba(0, 0, 0, 0.1);" & "}")
			s.Append(".label {" & "font-size: 1.6rem;" & "font-weight: bold;" & "color: #2c3e50;" & "margin-bottom: 0.5rem;" & "}")
			s.Append("p {" & "line-height: 1.6;" & "margin: 0.3rem 0 0;" & "}")
			s.Append("</style>")
			s.Append("</head>")
			s.Append("<body>")
			s.Append("<div class=""container"">")

			s.Append("<div class=""card"">")
			s.Append("<div class=""label"">" & lrt.Kriterium & "</div>")
			s.Append("<p>")
			' The data type is shown by its enum description, with the note about a required
			' Begründung added only when Flag_Begruendung is True.
			If lrt.Flag_Begruendung = True Then
				s.Append("Bewertungstyp: " & clsEnums.GetEnumDescription(lrt.ID_DataType) & ", zusätzlich ist eine Begründung notwendig<br/>")
			Else
				s.Append("Bewertungstyp: " & clsEnums.GetEnumDescription(lrt.ID_DataType) & "<br/>")
			End If

			' Pflichtangabe shows Ja whenever IDs_Required_Text has any non-blank content; the IDs
			' themselves are not listed.
			If lrt.IDs_Required_Text.Trim <> "" Then
				s.Append("Pflichtangabe: Ja<br/>")
			Else
				s.Append("Pflichtangabe: Nein<br/>")
			End If
			s.Append("</p>")
			' The info card is added only if Kriterium_Info or Description is non-blank, and each
			' of the two is then added only if it is non-blank itself.
			If lrt.Kriterium_Info.Trim <> "" OrElse lrt.Description.Trim <> "" Then
				s.Append("<div class=""card"">")
				s.Append("<div class=""label"">Info zum Merkmal</div>")
				If lrt.Kriterium_Info.Trim <> "" Then
					s.Append("<p>" & lrt.Kriterium_Info & "</p>")
				End If
				If lrt.Description.Trim <> "" Then
					s.Append("<p>" & lrt.Description & "</p>")
				End If
				s.Append("</div>")

			End If

			s.Append("</div>")

			' Data types whose enum value lies between Bewertung_Arten_ABC and
			' Bewertung_Begruendung get no A/B/C cards; every other type shows the A, B and C
			' texts in that order. The range depends on the numeric order of the enum, so adding
			' members between those two changes which types fall into it.
			Select Case lrt.ID_DataType
				Case clsEnums.eFFHDataType.Bewertung_Arten_ABC To clsEnums.eFFHDataType.Bewertung_Begruendung
					' Hier kann es sein, dass ein sehr großer Satz an Arten angezeigt werden muss. Deswegen wird hier die Info nicht angezeigt
					' Bei der Bewertung von Bestand wird nach A, B oder C differenziert. Da aber die unterschiede nicht dargestellt,
					' werden müssen, d.h. die Arten sind egal, muss hier eine ingo angezeigt werden
				Case Else
					s.Append("<div class=""card"">")
					s.Append("<div class=""label"">A</div>")
					s.Append("<p>" & lrt.A & "</p>")
					s.Append("</div>")
					s.Append("<div class=""card"">")
					s.Append("<div class=""label"">B</div>")
					s.Append("<p>" & lrt.B & "</p>")
					s.Append("</div>")

					s.Append("<div class=""card"">")
					s.Append("<div class=""label"">C</div>")
					s.Append("<p>" & lrt.C & "</p>")
					s.Append("</div>")
			End Select

			s.Append("</div>")
			s.Append("</body>")
			s.Append("</html>")
			' Only one info window is kept in _FormInfo. An open one is closed before the new one
			' takes its place, so repeated clicks do not stack windows.
			If _FormInfo IsNot Nothing Then _FormInfo.Close()

			_FormInfo = New frmShowMsg()
			With _FormInfo
				.Text = "Bewertungskriterium"
				.ShowIcon = False
				.MessageIcon = frmShowMsg.eIcon.None
				.ShowInTaskbar = False
				.MessageText = s.ToString
				.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
				.Size = New System.Drawing.Size(700, 800)
				.Owner = Application.System.MainWindow
				.FormFooter.OKButtonVisible = False
				.FormFooter.CancelButtonText = "&Schließen"
				' Show is non-modal, so the method returns while the window stays open and remains
				' referenced by _FormInfo.
				.Show(Application.System.MainWindow)
			End With


		End Sub


		''' <summary>
		''' Lists the stored properties of the row's criterion as read-only rows in one category of
		''' a modal property grid. It uses the same guards as ShowParameterBewertungsInfo.
		''' </summary>
		Private Sub ShowParameterInfos(ByVal Zeilennummer As Integer)
			Dim ID_LRTItem As Integer
			Dim lrt As clsFFHKBSLRTItem
			Dim Inhalt As String

			If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBSLRT"), "")) Then Exit Sub
			ID_LRTItem = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBSLRT"), "")

			lrt = New clsFFHKBSLRTItem(_App, ID_LRTItem)
			If lrt.ID_KBSLRT = 0 Then Exit Sub


			Using frm As New frmShowProperties()
				With frm
					.IsDescriptionVisible = False
					.Heading = If(lrt.Kriterium.Trim = "", "Merkmal", lrt.Kriterium.Trim)
					.Text = "Merkmalsinformationen"
					.Size = New System.Drawing.Size(650, 700)
					.ShowInTaskbar = False
					.Owner = Application.System.MainWindow
				End With

				With frm.PropertyGridEx
					.ClearRows()
					.Font = _App.Optionen.ViewSettings.ListFont

					.AddRow("ID_KBSLRT", lrt.ID_KBSLRT, True, "Merkmalsinformationen", "", True)
					' An ID_Mapping above 0 marks a BfN criterion and adds the mapped ID as an
					' extra row; otherwise only "BfN Merkmal: Nein" is shown.
					If lrt.ID_Mapping > 0 Then
						.AddRow("ID_KBSLRT (BfN)", lrt.ID_Mapping, True, "Merkmalsinformationen", "", True)
						.AddRow("BfN Merkmal", "Ja", True, "Merkmalsinformationen", "", True)
					Else
						.AddRow("BfN Merkmal", "Nein", True, "Merkmalsinformationen", "", True)

					End If
					.AddRow("ID_LRT", lrt.ID_LRT, True, "Merkmalsinformationen", "", True)
					.AddRow("ID_DataType", lrt.ID_DataType, True, "Merkmalsinformationen", "", True)
					.AddRow("Datentyp", clsEnums.GetEnumDescription(lrt.ID_DataType), True, "Merkmalsinformationen", "", True)
					.AddRow("Kategorie", lrt.KBSLRTGruppe, True, "Merkmalsinformationen", "", True)
					' Years of 0 or less count as unset, and their rows are left out.
					If lrt.JahrVon > 0 Then .AddRow("Gültig ab", lrt.JahrVon, True, "Merkmalsinformationen", "", True)
					If lrt.JahrBis > 0 Then .AddRow("Gültig bis", lrt.JahrBis, True, "Merkmalsinformationen", "", True)

					.AddRow("Grenzwert A", lrt.Grenze_A, True, "Merkmalsinformationen", "", True)

					.AddRow("Grenzwert C", lrt.Grenze_C, True, "Merkmalsinformationen", "", True)

					.AddRow("Einheit", lrt.Einheit, True, "Merkmalsinformationen", "", True)
					.AddRow("ID_Sort", lrt.ID_Sort, True, "Merkmalsinformationen", "", True)

					.AddRow("ID_LRTArtenliste", lrt.ID_LRTArtenliste, True, "Merkmalsinformationen", "", True)
					.AddRow("Kriterium", lrt.Kriterium, True, "Merkmalsinformationen", "", True)
					.AddRow("Kriterium Info", lrt.Kriterium_Info, True, "Merkmalsinformationen", "", True)
					.AddRow("Wert A", lrt.A, True, "Merkmalsinformationen", "", True)
					.AddRow("Wert B", lrt.B, True, "Merkmalsinformationen", "", True)
					.AddRow("Wert C", lrt.C, True, "Merkmalsinformationen", "", True)
					.AddRow("Pflichtangaben", lrt.IDs_Required_Text, True, "Merkmalsinformationen", "", True)

					.AddRow("Begründung notwendig", IIf(lrt.Flag_Begruendung = True, "Ja", "Nein"), True, "Merkmalsinformationen", "", True)

					' For a criterion with a species list, the three query columns of its
					' tblFFHLRTArtenListen record are read with separate DLookups. A Null result
					' becomes an empty, trimmed value.
					If lrt.ID_LRTArtenliste > 0 Then
						Inhalt = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(
																_App.Database.OLEDBConnection,
																		   "QueryArten",
																		   "tblFFHLRTArtenListen",
																		   "ID_LRTArtenliste=" & lrt.ID_LRTArtenliste,
																		   0, Nothing, True), "")
						.AddRow("LRTArtenliste: QueryArten", Inhalt.Trim, True, "Merkmalsinformationen", "", True)


						Inhalt = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(
																_App.Database.OLEDBConnection,
																		   "QueryLRTArten",
																		   "tblFFHLRTArtenListen",
																		   "ID_LRTArtenliste=" & lrt.ID_LRTArtenliste,
																		   0, Nothing, True), "")
						.AddRow("LRTArtenliste: QueryLRTArten", Inhalt.Trim, True, "Merkmalsinformationen", "", True)

						Inhalt = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(
																_App.Database.OLEDBConnection,
																		   "QueryAdditional_ID_LRT",
																		   "tblFFHLRTArtenListen",
																		   "ID_LRTArtenliste=" & lrt.ID_LRTArtenliste,
																		   0, Nothing, True), "")
						.AddRow("LRTArtenliste: QueryAdditional_ID_LRT", Inhalt.Trim, True, "Merkmalsinformationen", "", True)

					End If

					' The GUID_Bewertung row appears only when the grid row holds a non-empty
					' GUID.
					If Not clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "GUID_Bewertung"), "").ToString) Then
						.AddRow("GUID_Bewertung", clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "GUID_Bewertung"), "")), True, "Merkmalsinformationen", "", True)
					End If

					.Refresh()
				End With

				' The dialog is modal, and the Using block disposes it after it closes.
				frm.ShowDialog(Me)
			End Using

		End Sub


		''' <summary>
		''' Deletes the stored assessment behind the row after the user confirms. It returns without
		''' any change when CanEdit is False, when the row has no GUID_Bewertung, or when the answer
		''' is anything but Yes.
		''' </summary>
		Private Sub DeleteBewertung(ByVal Zeilennummer As Integer)
			Dim GUID_Group As String
			Dim lrt_Bew As clsFFHLRTBewertung

			If Not CanEdit Then Exit Sub

			GUID_Group = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "GUID_Bewertung"), "").ToString
			If clsGlobalFunctions.GUID_Empty(GUID_Group) Then Exit Sub

			If clsTaskDialog.ZeigeMeldung(Nothing,
									   "Bewertung löschen?",
									   "Möchten Sie die ausgewählte Bewertung wirklich löschen?",
									   _App.Version.AppTitle,
									   MessageBoxButtons.YesNo,
									   MessageBoxIcon.Question,
									   MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
				Exit Sub
			End If

			' The order is Store(False), then Delete on the GUID read from the grid, then
			' ReloadData_Bewertungen(True), so the grid is refreshed only after the record is
			' gone.
			Store(False)
			lrt_Bew = New clsFFHLRTBewertung(_App, GUID_Group)
			lrt_Bew.Delete()
			ReloadData_Bewertungen(True)

		End Sub
		''' <summary>
		''' Makes sure that every species chosen for the row's criterion has an observation record
		''' in that criterion's assessment group, then raises ShowGroup with the group GUID.
		''' </summary>
		Private Sub EditGroup(ByVal Zeilennummer As Integer)
			Dim GUID_Daten_Art As String
			Dim GUID_Daten_FirstArt As String

			Dim Beobachtung As clsBeobachtung = Nothing
			Dim Beobachtung_Art As clsBeobachtung = Nothing

			Dim IDs_LRTArt_Existing As List(Of Integer)
			Dim ID_LRTArt As Integer
			Dim ID_Art As Integer

			Dim ID_LRTItem As Integer
			Dim GUID_Group As String

			ID_LRTItem = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBSLRT"), "")
			' An ID of 0 means the row has no criterion, so there is nothing to group.
			If ID_LRTItem = 0 Then Exit Sub

			' Store(True) runs before the group GUID is read back from the grid.
			Store(True)


			GUID_Group = ""
			' Scans all rows for the same ID_KBSLRT. If several rows match, the last one's
			' GUID_Bewertung wins, and an empty result ends the method.
			For i = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
				If clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "ID_KBSLRT"), 0) = ID_LRTItem Then
					GUID_Group = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "GUID_Bewertung"), "").ToString
				End If
			Next i
			If clsGlobalFunctions.GUID_Empty(GUID_Group) Then Exit Sub

			IDs_LRTArt_Existing = New List(Of Integer)
			If IDs_LRTArten.ContainsKey(ID_LRTItem) Then
				' The dictionary's list is copied, so the loop below works on a snapshot and not
				' on the stored list.
				IDs_LRTArt_Existing = New List(Of Integer)(IDs_LRTArten.Item(ID_LRTItem).ToArray)
			End If

			' The group's first observation, if there is one, serves as the template for new group
			' items.
			GUID_Daten_FirstArt = clsGlobalFunctions.NZ(_App.NetObjects.Functions.GetFirstGUID_Daten_From_GUID_Group(_App, GUID_Group), "")

			If Not clsGlobalFunctions.GUID_Empty(GUID_Daten_FirstArt) Then
				Beobachtung = New clsBeobachtung(_App, GUID_Daten_FirstArt)
			End If


			' For each ID_LRTArt, the species ID is read from tblFFHLRTArten, then tblDaten is
			' searched for a row with that species in the group. On Access the comparison uses
			' UPPER(GUID_Group); other database systems compare GUID_Group directly.
			For Each ID_LRTArt In IDs_LRTArt_Existing
				ID_Art = _App.Database.DLookup("ID_Art", "tblFFHLRTArten", "ID_LRTArt=" & ID_LRTArt)
				GUID_Daten_Art = ""

				Select Case _App.Database.DBMS
					Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
						GUID_Daten_Art = clsGlobalFunctions.NZ(_App.Database.DLookup("GUID_Daten", "tblDaten", "ID_Art=" & ID_Art & " AND UPPER(GUID_Group)=" & clsGlobalFunctions.FormatGUID(GUID_Group, _App.Database.OLEDBConnection, ",", True)), "").ToString

					Case Else
						GUID_Daten_Art = clsGlobalFunctions.NZ(_App.Database.DLookup("GUID_Daten", "tblDaten", "ID_Art=" & ID_Art & " AND GUID_Group=" & clsGlobalFunctions.FormatGUID(GUID_Group, _App.Database.OLEDBConnection, ",", True)), "").ToString

				End Select

				' Without a template, a clsBeobachtung is built from GUID_Daten_Art (empty or
				' not), filled with group, Jahr, observer, species and GUID_Ort_UG plus optional
				' defaults, and stored. With a template, only species that have no row yet get a
				' new item from CreateNewGroupItem; existing ones are left unchanged.
				If Beobachtung Is Nothing Then
					Beobachtung_Art = New clsBeobachtung(_App, GUID_Daten_Art)
					With Beobachtung_Art
						.GUID_Group = GUID_Group
						.Jahr = Jahr
						.GUID_Beobachter = Me.GUID_Beobachter
						.ID_Art = ID_Art
					End With

					Beobachtung_Art.Set_GUID_Ort(GUID_Ort_UG, False)
					If _App.Optionen.Actions.UseDefaultBestimmer Then
						' The default Bestimmer is assigned only if tblBeobachter contains at
						' least one row with that GUID.
						If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection,
													 "*",
													 "tblBeobachter",
													 "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(_App.Optionen.Actions.GUID_DefaultBestimmer, _App.Database.OLEDBConnection, ",", True),
													_App.Database.CommandTimeOut,
													_App.Database.OLEDBTransaction, True) > 0 Then
							Beobachtung_Art.GUID_Bestimmer = _App.Optionen.Actions.GUID_DefaultBestimmer.Trim
						End If
					End If
					If _App.Optionen.Actions.UseDefaultFlagService Then
						Beobachtung_Art.Flag_Service = _App.Optionen.Actions.DefaultFlagService
					End If
					Beobachtung_Art.Store(True)

				ElseIf clsGlobalFunctions.GUID_Empty(GUID_Daten_Art) Then
					Beobachtung_Art = Beobachtung.CreateNewGroupItem
					With Beobachtung_Art
						.ID_Art = ID_Art
					End With
					Beobachtung_Art.Store(True)
				End If
			Next
			RaiseEvent ShowGroup(GUID_Group)
		End Sub


		''' <summary>
		''' Opens frmEditFFHLRTArten with the current species IDs for the row's criterion. On OK,
		''' and only when CanEdit is set, the dialog's list replaces the entry in IDs_LRTArten;
		''' nothing is written to the database here.
		''' </summary>
		Private Sub EditArten(ByVal Zeilennummer As Integer)
			Dim ID_LRTArtenliste As Integer
			Dim ID_LRTItem As Integer
			Dim IDs As List(Of Integer)
			Dim QueryArten As String = ""
			Dim BioGeoRegion As clsEnums.eBioGeogrRegion = Nothing

			ID_LRTArtenliste = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "ID_LRTArtenliste"), 0)
			ID_LRTItem = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "ID_KBSLRT"), 0)

			' Both IDs are required, and a Null cell counts as 0 through NZ.
			If ID_LRTArtenliste = 0 Then Exit Sub
			If ID_LRTItem = 0 Then Exit Sub


			If IDs_LRTArten.ContainsKey(ID_LRTItem) Then
				IDs = New List(Of Integer)(IDs_LRTArten.Item(ID_LRTItem).ToArray)
			Else
				IDs = New List(Of Integer)
			End If
			BioGeoRegion = Ort.BioGeoReg_ID_Ort_FFH_BfN
			' The region from the FFH BfN assignment is used first. When it is Nothing, which is
			' the enum's default value, the region derived from the coordinates is used instead.
			If BioGeoRegion = Nothing Then BioGeoRegion = Ort.BioGeoReg_Coords

			Using frm As New frmEditFFHLRTArten()
				With frm
					.Application = Application
					.Bundesland = Application.System.Bundesland
					.GUID_Ort = GUID_Ort
					.ID_KBSLRT = ID_LRTItem
					.BioGeoRegion = BioGeoRegion
					.ID_LRTArtenliste = ID_LRTArtenliste
					.IDs_LRTArt = IDs
					.ID_LRT = Me.ID_LRT
					.Jahr = Me.Jahr
					.CanEdit = CanEdit
					.RefreshForm()
				End With
				' Leaving the method inside Using still disposes the dialog.
				If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
				If Not CanEdit Then Exit Sub


				If IDs_LRTArten.ContainsKey(ID_LRTItem) Then
					' The existing key is removed first because Dictionary.Add throws for a key
					' that is already present.
					IDs_LRTArten.Remove(ID_LRTItem)
				End If

				IDs_LRTArten.Add(ID_LRTItem, frm.IDs_LRTArt)

			End Using

			' RefreshRowStyle(False) runs after the dictionary has changed, so the row styling is
			' based on the new list.
			RefreshRowStyle(False)


		End Sub

		''' <summary>
		''' Edits the justification text of a row in the grid cell only. This requires CanEdit and a
		''' non-zero Bewertung_Gutachterlich_Grid; when that value is 0 or Null, an info message is
		''' shown instead.
		''' </summary>
		Private Sub EditGutachterlichBegruendung(ByVal Zeilennummer As Integer)
			Dim Value As String

			If Not CanEdit Then Exit Sub

			If clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "Bewertung_Gutachterlich_Grid"), 0) = 0 Then
				_App.ShowMsgBox_Info("Keine gutachterliche Abweichung",
									 "Es wurde bisher keine gutachterliche Abweichung für dieses Merkmal erfasst.")
				Exit Sub
			End If


			' The dialog starts with the current cell text, and a Null cell is shown as empty.
			Using frm As New frmInputExt(_App.Version.AppTitle, "Begründung:",
										 clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(Zeilennummer, "Gutachterlich_Begruendung_Grid"), ""))
				With frm
					.IsShowHeader = True
					.HeaderText = "Begründung für gutachterliche Bewertung bearbeiten"
					.Height = 250
					' MaxLength limits the justification to 4000 characters.
					.MaxLength = 4000
				End With
				If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

				' The new text goes only into the grid cell; the following refreshes update the
				' row style and the status bar, and no store call is made here.
				DataGrid_Bewertungen.Wert(Zeilennummer, "Gutachterlich_Begruendung_Grid") = frm.Value

			End Using
			RefreshRowStyle(False)
			RefreshStatusBar()
		End Sub



	End Class

End Namespace
