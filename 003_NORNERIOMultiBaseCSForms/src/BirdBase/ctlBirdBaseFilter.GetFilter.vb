' Builds the SQL condition text for searching bird-ringing records from this control's input
' fields, and handles the control's keys, clear button and option checkboxes. GetFilter reads
' every field and turns each one that holds a non-default selection into a condition on tblDaten,
' tblDatenZusatz, tblRingnummerAlias or tblFilterOrte, collecting them in a clsQueryBuilder. If
' nothing was chosen, it warns the user and returns an empty string. Ctrl+Enter in any handled
' field calls DoSetFilter, Delete resets the sending field, and ClearFilters resets all fields at
' once. The two checkboxes control alias searching and ring expansion in GetFilter, and each
' change is saved to the registry settings.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Assistents.BirdBaseImportSupport
Imports System.Text
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Namespace BirdBase
	Partial Public Class ctlBirdBaseFilter
		Inherits System.Windows.Forms.UserControl

#Region " Felder "

#End Region

#Region " Typen "
		''' <summary>
		''' Signature for handlers that receive the finished query text as a single string.
		''' </summary>
		Public Delegate Sub SetFilterEventHandler(ByVal QueryText As String)

		''' <summary>
		''' Coarse find-type choice read from txtFundtyp: Alle adds no condition, while the other
		''' two members restrict ID_Fundtyp to, or away from, the Beringung value.
		''' </summary>
		Private Enum eFundtypGrob As Integer
			Alle = 1
			NurBeringungen = 2
			NurWiederfunde = 3
		End Enum

		''' <summary>
		''' Read from txtZentralenTyp only when no single Zentrale is selected; Alle matches no Case
		''' in GetFilter, so no Zentrale condition is added.
		''' </summary>
		Private Enum eZentralenTyp As Integer
			Alle = 1
			NurHeimat = 2
			NurAusland = 3
		End Enum

#End Region

#Region " Methoden "
#Region " Private "
		''' <summary>
		''' Returns the filter as SQL condition text, or "" after a warning when no criterion is
		''' set. Free text is escaped by doubling single quotes, and '*' becomes the SQL wildcard
		''' '%'. For Access and SQL Server, both sides are wrapped in UPPER so matching ignores
		''' case; other databases compare values as stored. Without expansion, the result names
		''' columns of tblDaten, tblDatenZusatz, tblFilterOrte and tblRingnummerAlias directly, so
		''' it only works inside a query that joins these tables, as the expanded subquery below
		''' does.
		''' </summary>
		Private Function GetFilter() As String
			Dim RingnummerFilter As New clsQueryBuilder
			Dim SonderkennzeichenFilter As New clsQueryBuilder
			Dim FilterOrte As clsSpatialQuery_Orte
			Dim Region As clsRegion
			Dim FilterEditor As New clsEditDataOrt
			Dim Sep As String()
			Dim RingnummerFilterTemp As String = ""
			Dim RingnummerAliasFilterTemp As String = ""
			Dim tmpRingnummer As New StringBuilder
			Dim tmpRingnummerAlias As New StringBuilder
			Dim listGUIDs_Ort As New List(Of String)
			Dim ZentraleFilter As String = ""
			Dim Ringserie As String = ""
			Dim Ringnummer As String = ""

			' Quotes are doubled before the placeholder check below; the placeholder contains no
			' quote, so that check is unaffected.
			If txtRingnummer.Value.Trim <> "" Then Ringnummer = txtRingnummer.Value.Trim.Replace("'", "''")
			If txtRingserie.Text.Trim <> "" Then Ringserie = txtRingserie.Text.Trim.Replace("'", "''")

			' Keine Ringserien auswahl -> kein Filter
			If Ringserie.Trim.ToLower = "- keine Auswahl -".ToLower Then Ringserie = ""
			' Example: a ring number typed as '- Keine Auswahl -' in any letter case is treated as
			' empty and adds no condition.
			If Ringnummer.Trim.ToLower = "- keine Auswahl -".ToLower Then Ringnummer = ""

			' Filter Zentrale
			If GUID_Empty(txtZentrale.Value) = False Then 'Zentrale im ComboBox ausgewählt 
				' A selected Zentrale takes precedence, and the Zentralen type is then ignored.
				' The returned text is placed unchanged inside IN (...) below.
				ZentraleFilter = Application.NetObjects.BirdBaseZentralen.ZentraleByGUID(txtZentrale.Value).Zentrale_Alias_InSQL(True)
			Else
				' With no Zentrale selected, Alle or any other value leaves ZentraleFilter empty.
				Select Case txtZentralenTyp.Value
					Case eZentralenTyp.NurAusland
						ZentraleFilter = Application.NetObjects.BirdBaseZentralen.NotHomeZentraleInSQL
					Case eZentralenTyp.NurHeimat
						ZentraleFilter = Application.NetObjects.BirdBaseZentralen.HomeZentraleInSQL
				End Select
			End If
			tmpRingnummer.Clear()
			If Ringnummer <> "" Then
				Select Case Application.Database.DBMS
					Case eDBMS.eAccess, eDBMS.eSQLServer
						' Example: input 'ab12*' gives UPPER(tblDaten.Ringnummer) LIKE
						' UPPER('ab12%'), which matches every ring number starting with AB12 in
						' any case.
						tmpRingnummer.Append("UPPER(tblDaten.Ringnummer) LIKE UPPER('" & Ringnummer.Replace("*", "%") & "')")
					Case Else
						tmpRingnummer.Append("tblDaten.Ringnummer LIKE '" & Ringnummer.Replace("*", "%") & "'")
				End Select
			End If
			If Ringserie <> "" Then
				' The ring number, ring series and Zentrale conditions on tblDaten are joined with
				' AND into one group, which is kept in RingnummerFilterTemp.
				If tmpRingnummer.Length > 0 Then tmpRingnummer.Append(" AND ")
				Select Case Application.Database.DBMS
					Case eDBMS.eAccess, eDBMS.eSQLServer
						tmpRingnummer.Append("UPPER(tblDaten.Ringserie) LIKE UPPER('" & Ringserie.Replace("*", "%") & "')")
					Case Else
						tmpRingnummer.Append("tblDaten.Ringserie LIKE '" & Ringserie.Replace("*", "%") & "'")
				End Select
			End If
			If ZentraleFilter <> "" Then
				If tmpRingnummer.Length > 0 Then tmpRingnummer.Append(" AND ")
				Select Case Application.Database.DBMS
					Case eDBMS.eAccess, eDBMS.eSQLServer
						' The whole value list is upper-cased to match the UPPER applied to the
						' column.
						tmpRingnummer.Append("UPPER(tblDaten.Zentrale) IN (" & ZentraleFilter.ToUpper & ")")
					Case Else
						tmpRingnummer.Append("tblDaten.Zentrale IN (" & ZentraleFilter & ")")
				End Select
			End If

			RingnummerFilterTemp = tmpRingnummer.ToString
			' The builder is emptied here because it is reused for the alias conditions.
			tmpRingnummer.Clear()
			tmpRingnummerAlias.Clear()
			' Der Filter in der SQL Anweisung für den Alias
			If chkSearchAliasRingnummern.Checked Then
				If Ringnummer <> "" Then
					Select Case Application.Database.DBMS
						Case eDBMS.eAccess, eDBMS.eSQLServer
							tmpRingnummer.Append("UPPER(tblRingnummerAlias.Ringnummer) LIKE UPPER('" & Ringnummer.Replace("*", "%") & "')")
							tmpRingnummerAlias.Append("UPPER(tblRingnummerAlias.Alias_Ringnummer) LIKE UPPER('" & Ringnummer.Replace("*", "%") & "')")
						Case Else
							tmpRingnummer.Append("tblRingnummerAlias.Ringnummer LIKE '" & Ringnummer.Replace("*", "%") & "'")
							tmpRingnummerAlias.Append("tblRingnummerAlias.Alias_Ringnummer LIKE '" & Ringnummer.Replace("*", "%") & "'")
					End Select
				End If
				If Ringserie <> "" Then
					Select Case Application.Database.DBMS
						Case eDBMS.eAccess, eDBMS.eSQLServer
							If tmpRingnummer.Length > 0 Then tmpRingnummer.Append(" AND ")
							tmpRingnummer.Append("UPPER(tblRingnummerAlias.Ringserie) LIKE UPPER('" & Ringserie.Replace("*", "%") & "')")
							If tmpRingnummerAlias.Length > 0 Then tmpRingnummerAlias.Append(" AND ")
							tmpRingnummerAlias.Append("UPPER(tblRingnummerAlias.Alias_Ringserie) LIKE UPPER('" & Ringserie.Replace("*", "%") & "')")
						Case Else
							If tmpRingnummer.Length > 0 Then tmpRingnummer.Append(" AND ")
							tmpRingnummer.Append("tblRingnummerAlias.Ringserie LIKE '" & Ringserie.Replace("*", "%") & "'")
							If tmpRingnummerAlias.Length > 0 Then tmpRingnummerAlias.Append(" AND ")
							tmpRingnummerAlias.Append("tblRingnummerAlias.Alias_Ringserie LIKE '" & Ringserie.Replace("*", "%") & "'")
					End Select
				End If
				If ZentraleFilter <> "" Then
					Select Case Application.Database.DBMS
						Case eDBMS.eAccess, eDBMS.eSQLServer
							If tmpRingnummer.Length > 0 Then tmpRingnummer.Append(" AND ")
							tmpRingnummer.Append("UPPER(tblRingnummerAlias.Zentrale) IN (" & ZentraleFilter.ToUpper & ")")
							If tmpRingnummerAlias.Length > 0 Then tmpRingnummerAlias.Append(" AND ")
							tmpRingnummerAlias.Append("UPPER(tblRingnummerAlias.Alias_Zentrale) IN (" & ZentraleFilter.ToUpper & ")")
						Case Else
							If tmpRingnummer.Length > 0 Then tmpRingnummer.Append(" AND ")
							tmpRingnummer.Append("tblRingnummerAlias.Zentrale IN (" & ZentraleFilter & ")")
							If tmpRingnummerAlias.Length > 0 Then tmpRingnummerAlias.Append(" AND ")
							tmpRingnummerAlias.Append("tblRingnummerAlias.Alias_Zentrale IN (" & ZentraleFilter & ")")
					End Select
				End If
				' RingnummerAliasFilterTemp is only tested below; the combining step builds the
				' subquery again from tmpRingnummer and tmpRingnummerAlias, which still hold this
				' text at that point.
				If tmpRingnummer.Length > 0 Then RingnummerAliasFilterTemp = "tblDaten.GUID_Daten IN (SELECT tblRingnummerAlias.GUID_Daten FROM tblRingnummerAlias WHERE (" & tmpRingnummer.ToString & ") OR (" & tmpRingnummerAlias.ToString & "))"
			End If


			' The direct group and the alias group come from the same three inputs, so they are
			' empty or non-empty together. Example: ring number 'X1' with alias search on gives
			' ((direct condition) OR (GUID_Daten IN alias subquery)), added as a single query
			' entry.
			If RingnummerFilterTemp.Trim <> "" Then
				If RingnummerAliasFilterTemp.Trim = "" Then
					RingnummerFilter.AddQuery(RingnummerFilterTemp)
				Else
					RingnummerFilter.AddQuery("((" & RingnummerFilterTemp & ") OR (tblDaten.GUID_Daten IN (SELECT tblRingnummerAlias.GUID_Daten FROM tblRingnummerAlias WHERE (" & tmpRingnummer.ToString & ") OR (" & tmpRingnummerAlias.ToString & "))))")
				End If
			End If

			Select Case Application.Database.DBMS
				Case eDBMS.eAccess, eDBMS.eSQLServer
					' Aktenzeichen and Ortsbezeichnung each become their own query entry, using
					' the same case handling as the ring number.
					If txtAktenzeichen.Value.Trim <> "" Then RingnummerFilter.AddQuery("UPPER(tblDatenZusatz.Aktenzeichen) LIKE UPPER('" & txtAktenzeichen.Value.Replace("*", "%").Replace("'", "''") & "')")
					If txtOrtsbezeichnung.Value.Trim <> "" Then RingnummerFilter.AddQuery("UPPER(tblDaten.Ortsbezeichnung) LIKE UPPER('" & txtOrtsbezeichnung.Value.Replace("*", "%").Replace("'", "''") & "')")
				Case Else
					If txtAktenzeichen.Value.Trim <> "" Then RingnummerFilter.AddQuery("tblDatenZusatz.Aktenzeichen LIKE '" & txtAktenzeichen.Value.Replace("*", "%").Replace("'", "''") & "'")
					If txtOrtsbezeichnung.Value.Trim <> "" Then RingnummerFilter.AddQuery("tblDaten.Ortsbezeichnung LIKE '" & txtOrtsbezeichnung.Value.Replace("*", "%").Replace("'", "''") & "'")
			End Select
			' A combo value of "0" means no selection; any other value is inserted as a bare
			' number without quotes.
			If txtSonderkennzeichenArt.Value.Trim <> "0" Then SonderkennzeichenFilter.AddQuery("tblRingnummerAlias.ID_ArtSonderkennzeichen=" & txtSonderkennzeichenArt.Value)
			If txtSonderkennzeichenInhalt.Value.Trim <> "0" Then SonderkennzeichenFilter.AddQuery("tblRingnummerAlias.ID_InhaltSonderkennzeichen=" & txtSonderkennzeichenInhalt.Value)

			Select Case Application.Database.DBMS
				Case eDBMS.eAccess, eDBMS.eSQLServer
					If txtSonderkennzeichen.Value.Trim <> "" Then SonderkennzeichenFilter.AddQuery("UPPER(tblRingnummerAlias.Sonderkennzeichen) LIKE UPPER('" & txtSonderkennzeichen.Value.Replace("*", "%").Replace("'", "''") & "')")
				Case Else
					If txtSonderkennzeichen.Value.Trim <> "" Then SonderkennzeichenFilter.AddQuery("tblRingnummerAlias.Sonderkennzeichen LIKE '" & txtSonderkennzeichen.Value.Replace("*", "%").Replace("'", "''") & "'")
			End Select
			' All Sonderkennzeichen conditions are placed inside one subquery on
			' tblRingnummerAlias, so together they are tested against the same alias row.
			If SonderkennzeichenFilter.CountQuerys > 0 Then RingnummerFilter.AddQuery("tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblRingnummerAlias WHERE " & SonderkennzeichenFilter.QueryText & ")")
			' Beringer and Herkunft hold GUIDs, and the empty GUID means no selection; FormatGUID
			' builds the literal for the current connection.
			If GUID_Empty(txtBeringer.Value.Trim) = False Then RingnummerFilter.AddQuery("tblDaten.GUID_Beobachter=" & FormatGUID(txtBeringer.Value, Application.Database.OLEDBConnection, ",", True))
			If GUID_Empty(txtHerkunft.Value.Trim) = False Then RingnummerFilter.AddQuery("tblDaten.GUID_Herkunft=" & FormatGUID(txtHerkunft.Value, Application.Database.OLEDBConnection, ",", True))
			If txtArt.Value.Trim <> "0" Then RingnummerFilter.AddQuery("tblDaten.ID_Art=" & txtArt.Value)
			If txtFundTypDetail.Value.Trim <> "0" Then RingnummerFilter.AddQuery("tblDaten.ID_Fundtyp=" & txtFundTypDetail.Value)
			If txtFundursache.Value.Trim <> "0" Then RingnummerFilter.AddQuery("tblDatenZusatz.ID_Fundursache=" & txtFundursache.Value)
			If txtFundzustand.Value.Trim <> "0" Then RingnummerFilter.AddQuery("tblDatenZusatz.ID_Fundzustand=" & txtFundzustand.Value)
			' Matches records that have at least one tblKorrekturInformationen entry of the chosen
			' correction type.
			If txtErrorCode.Value.Trim <> "0" Then RingnummerFilter.AddQuery("tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblKorrekturInformationen WHERE ID_Korrekturtyp=" & txtErrorCode.Value.Trim & ")")
			' Example: NurWiederfunde keeps every record whose ID_Fundtyp differs from the
			' Beringung value, and it can be combined with a detailed find type from
			' txtFundTypDetail.
			Select Case txtFundtyp.Value
				Case eFundtypGrob.NurBeringungen
					RingnummerFilter.AddQuery("tblDaten.ID_Fundtyp=" & BaseClasses.clsEnums.eFundTyp.Beringung)
				Case eFundtypGrob.NurWiederfunde
					RingnummerFilter.AddQuery("tblDaten.ID_Fundtyp <> " & BaseClasses.clsEnums.eFundTyp.Beringung)
			End Select
			' The chosen place's GUID is kept in Tag, not in the displayed text, which holds a
			' name or the placeholder.
			If txtReferenzort.Tag IsNot Nothing Then
				If GUID_Empty(txtReferenzort.Tag.ToString.Trim) = False Then RingnummerFilter.AddQuery("tblDaten.GUID_Ort=" & FormatGUID(txtReferenzort.Tag.ToString, Application.Database.OLEDBConnection, ",", True))
			End If
			' Administrativer Ort
			If txtAdministrativeEinheit.Tag IsNot Nothing Then
				' The region's places, including those of all child regions, arrive as a
				' comma-separated GUID list; RingnummerFilterTemp is reused to hold it, because
				' its earlier content is already in RingnummerFilter. The filter table is then
				' cleared, and clsEditDataOrt runs over these GUIDs in FilterOn mode. Only if
				' EditData returns True is the Flag_Filter condition added; otherwise the region
				' criterion is dropped without a message.
				If GUID_Empty(txtAdministrativeEinheit.Tag.ToString.Trim) = False Then
					Region = New clsRegion(Application, txtAdministrativeEinheit.Tag.ToString)
					RingnummerFilterTemp = Region.AllOrteAllChildRegionen
					listGUIDs_Ort = StringToStringList(RingnummerFilterTemp, ",")
					FilterOrte = New clsSpatialQuery_Orte(Application)
					FilterOrte.ClearFilterTable()
					With FilterEditor
						.Application = Application
						.GUIDs_Ort = listGUIDs_Ort
						.EditMode = eEditDataModeOrte.FilterOn
						If .EditData Then RingnummerFilter.AddQuery("tblFilterOrte.Flag_Filter=1")
					End With
				End If
			End If
			' Example: a parseable date gives Datum >= that day AND Datum < the next day, covering
			' the whole day; a value IsNumber accepts is compared with tblDaten.Jahr.
			If txtDatum.Value.Trim <> "" Then
				If IsDate(txtDatum.Value) Then
					RingnummerFilter.AddQuery("(tblDaten.Datum >= " & FormatDate(CDate(txtDatum.Value), Application.Database.OLEDBConnection) & " AND tblDaten.Datum < " & FormatDate(CDate(txtDatum.Value).AddDays(1), Application.Database.OLEDBConnection) & ")")
				Else
					If IsNumber(txtDatum.Value) Then
						RingnummerFilter.AddQuery("tblDaten.Jahr=" & txtDatum.Value)
					Else
						' Otherwise the text is split at '-': 'a - b' gives Datum >= a and Datum <
						' the day after b, while 'a -' or '- b' gives only the bound that parses.
						' More than one '-', or parts that are not dates, add no condition.
						Sep = txtDatum.Value.Trim.Split("-"c) ' Datumsintervall angegeben?
						Select Case Sep.Length
							Case 1
								If IsDate(Sep(0).Trim) Then RingnummerFilter.AddQuery("tblDaten.Datum >= " & FormatDate(CDate(Sep(0).Trim), Application.Database.OLEDBConnection))
							Case 2
								If IsDate(Sep(1).Trim) Then RingnummerFilter.AddQuery("tblDaten.Datum < " & FormatDate(CDate(Sep(1).Trim).AddDays(1), Application.Database.OLEDBConnection))
								If IsDate(Sep(0).Trim) Then RingnummerFilter.AddQuery("tblDaten.Datum >= " & FormatDate(CDate(Sep(0).Trim), Application.Database.OLEDBConnection))
						End Select
					End If
				End If
			End If
			' ID_AddIn is added only after this check, so on its own it never counts as a user
			' criterion.
			If RingnummerFilter.CountQuerys = 0 Then
				MessageBox.Show("Bitte wählen Sie die Suchkriterien für Ihre Suche aus.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Return ""
			Else
				RingnummerFilter.AddQuery("tblDaten.ID_AddIn=" & cID_Modul)
				' Expanded mode wraps the whole filter in a subquery that joins the tables the
				' filter refers to. It then returns every record whose RingnummerText occurs among
				' the matches, so all finds of a matched ring are included.
				If chkExpandRingnummern.Checked Then
					tmpRingnummer.Clear()
					tmpRingnummer.Append("RingnummerText IN (")
					tmpRingnummer.Append("SELECT DISTINCT tblDaten.RingnummerText FROM tblDaten ")
					tmpRingnummer.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
					tmpRingnummer.Append("LEFT OUTER JOIN tblFilterOrte ON tblDaten.GUID_Ort=tblFilterOrte.GUID_Ort ")
					tmpRingnummer.Append("LEFT OUTER JOIN tblRingnummerAlias ON tblDaten.GUID_Daten=tblRingnummerAlias.GUID_Daten AND tblRingnummerAlias.ID_AliasTyp=523 ")
					tmpRingnummer.Append("WHERE " & RingnummerFilter.QueryText & ")")
					Return tmpRingnummer.ToString
				Else
					Return RingnummerFilter.QueryText
				End If
			End If
		End Function
		''' <summary>
		''' Resets the selection fields to their no-selection values: "0", the empty GUID or the
		''' placeholder text, the ring number to empty and the find type to Alle. Both checkboxes are
		''' left unchanged.
		''' </summary>
		Private Sub ClearFilters()
			txtZentralenTyp.Value = CStr(eZentralenTyp.Alle)
			FillZentralen()
			txtRingnummer.Value = ""
			txtFundtyp.Value = CStr(eFundtypGrob.Alle)
			txtAktenzeichen.Value = ""
			' Tag is cleared along with the text because GetFilter reads the place GUID from Tag.
			txtReferenzort.Value = "- keine Auswahl -"
			txtReferenzort.Tag = Nothing
			txtAdministrativeEinheit.Value = "- keine Auswahl -"
			txtAdministrativeEinheit.Tag = Nothing
			CheckCombo(txtArt, "0")
			CheckCombo(txtBeringer, System.Guid.Empty.ToString)
			CheckCombo(txtHerkunft, System.Guid.Empty.ToString)
			CheckCombo(txtSonderkennzeichenArt, "0")
			CheckCombo(txtSonderkennzeichenInhalt, "0")
			CheckCombo(txtFundTypDetail, "0")
			CheckCombo(txtFundursache, "0")
			CheckCombo(txtFundzustand, "0")
			CheckCombo(txtErrorCode, "0")
			txtSonderkennzeichen.Value = ""
			txtDatum.Value = ""
			txtOrtsbezeichnung.Value = ""
		End Sub
#End Region

#Region " Events "
		''' <summary>
		''' Ctrl+Enter applies the filter from any handled field, while plain Enter is left
		''' unhandled. Delete resets only the sender to its no-selection value: "0" for ID combos,
		''' the empty GUID for GUID combos, the placeholder text with a cleared Tag for the two
		''' place fields, and "1" (Alle) for the Zentralen type.
		''' </summary>
		Private Sub ctlBirdBaseFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, txtRingnummer.ControlKeyDown, txtAktenzeichen.ControlKeyDown,
												txtZentrale.ControlKeyDown, txtSonderkennzeichenInhalt.ControlKeyDown, txtSonderkennzeichen.ControlKeyDown, PanelDaten.KeyDown,
												txtBeringer.ControlKeyDown, txtSonderkennzeichenArt.ControlKeyDown, txtZentralenTyp.ControlKeyDown, txtRingserie.ControlKeyDown,
												txtErrorCode.ControlKeyDown, txtFundTypDetail.ControlKeyDown, txtArt.ControlKeyDown, txtAdministrativeEinheit.ControlKeyDown,
												txtHerkunft.ControlKeyDown, txtDatum.ControlKeyDown, panButton.KeyDown, txtReferenzort.ControlKeyDown, txtFundursache.ControlKeyDown, txtOrtsbezeichnung.ControlKeyDown,
												txtFundzustand.ControlKeyDown

			Select Case e.KeyCode
				Case Keys.Enter
					If e.Control Then
						DoSetFilter()
						e.Handled = True
					End If
					Exit Sub
				Case Keys.Delete
					If sender Is txtReferenzort Then
						txtReferenzort.Value = "- keine Auswahl -"
						txtReferenzort.Tag = Nothing
						e.Handled = True
					End If
					If sender Is txtAdministrativeEinheit Then
						txtAdministrativeEinheit.Value = "- keine Auswahl -"
						txtAdministrativeEinheit.Tag = Nothing
						e.Handled = True
					End If
					If sender Is txtArt Then
						txtArt.Value = "0"
						txtArt.Tag = Nothing
						e.Handled = True
					End If
					If sender Is txtBeringer Then
						txtBeringer.Value = System.Guid.Empty.ToString
						e.Handled = True
					End If
					If sender Is txtZentrale Then
						txtZentrale.Value = System.Guid.Empty.ToString
						e.Handled = True
					End If
					If sender Is txtSonderkennzeichenArt Then
						txtSonderkennzeichenArt.Value = "0"
						e.Handled = True
					End If
					If sender Is txtSonderkennzeichenInhalt Then
						txtSonderkennzeichenInhalt.Value = "0"
						e.Handled = True
					End If
					If sender Is txtHerkunft Then
						txtHerkunft.Value = System.Guid.Empty.ToString
						e.Handled = True
					End If
					If sender Is txtFundTypDetail Then
						txtFundTypDetail.Value = "0"
						e.Handled = True
					End If
					If sender Is txtFundursache Then
						txtFundursache.Value = "0"
						e.Handled = True
					End If
					If sender Is txtFundzustand Then
						txtFundzustand.Value = "0"
						e.Handled = True
					End If
					If sender Is txtErrorCode Then
						txtErrorCode.Value = "0"
						e.Handled = True
					End If
					If sender Is txtZentrale Then
						txtZentrale.Value = System.Guid.Empty.ToString
						e.Handled = True
					End If
					If sender Is txtZentralenTyp Then
						txtZentralenTyp.Value = "1"
						e.Handled = True
					End If
					If sender Is txtRingserie Then
						' txtRingserie can be a drop-down list or a free entry, so its reset value
						' depends on its type; the placeholder is what GetFilter treats as no
						' series.
						Select Case txtRingserie.Type
							Case FilterTextBox.eType.DropDownList
								txtRingserie.Value = System.Guid.Empty.ToString
							Case FilterTextBox.eType.Entry
								txtRingserie.Value = "- keine Auswahl -"
						End Select
						e.Handled = True
					End If
					Exit Sub
			End Select
		End Sub
		Private Sub cmdClearFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearFilter.Click
			ClearFilters()
		End Sub
		Private Sub chkExpandRingnummern_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExpandRingnummern.CheckedChanged
			If Application Is Nothing Then Exit Sub
			' Stores "1" or "0" under ExpandRingnummern in this control's registry settings;
			' nothing is saved while Application is Nothing.
			Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ExpandRingnummern", CStr(IIf(chkExpandRingnummern.Checked, "1", "0")))
		End Sub
		Private Sub chkSearchAliasRingnummern_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSearchAliasRingnummern.CheckedChanged
			If Application Is Nothing Then Exit Sub
			' Stores "1" or "0" under SearchAliasRingnummern, with the same Application guard as
			' the expand option.
			Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SearchAliasRingnummern", CStr(IIf(chkSearchAliasRingnummern.Checked, "1", "0")))
		End Sub

#End Region

#End Region

	End Class
End Namespace
