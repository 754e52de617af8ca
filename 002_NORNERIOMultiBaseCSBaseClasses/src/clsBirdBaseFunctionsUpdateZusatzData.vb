' Maintains derived data for bird ring records in two passes, each run once per ring number and
' driven by batch loops. UpdateZusatzDataRingnummer reads every unlocked record of a ring in date
' order and fills tblDatenZusatz with time spans, distances and directions. It also corrects find
' types, folds all ring numbers of the bird onto the earliest one through tblRingnummerAlias, and
' sets ring usage in tblRinge. UpdateDruckstatusRingnummer plans the letters each find needs and
' drops those without print duty or already printed. It then deletes stale unprinted rows in
' tblBriefe, stores the missing ones and marks the records' print status valid.
' UpdateZusatzDataNonValid and UpdateDruckstatusNonValid select records whose flag is 0, call the
' matching ring method once per distinct ring and report through LogAction.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' Holds one clsApplication whose connection, transaction and helper objects every query here uses.
''' The cancel state is shared by the two batch loops.
''' </summary>
Public Class clsBirdBaseFunctionsUpdateZusatzData
	''' <summary>
	''' Raised only by the batch loops: after each batch, on a user cancel, and when MaxItems is
	''' exceeded.
	''' </summary>
	Public Event LogAction(LogMsg As String)


	''' <summary>
	''' Reset at the start of each batch loop and set True whenever a loop returns because of a
	''' cancel or the MaxItems limit.
	''' </summary>
	Private _IsCanceled As Boolean = False
	Private _Functions As clsBirdBaseFunctions = Nothing

	Public Property Application As clsApplication
	''' <summary>
	''' Polled once at the top of every batch round, not per ring, so a request takes effect only
	''' after the current batch has been worked through.
	''' </summary>
	Public Property CancelRequested As Boolean = False

	''' <summary>
	''' Created on first use from the Application value at that moment. A later change to
	''' Application does not reach the cached instance.
	''' </summary>
	Private ReadOnly Property Functions As clsBirdBaseFunctions
		Get
			If (_Functions Is Nothing) Then _Functions = New clsBirdBaseFunctions(Application)
			Return _Functions
		End Get
	End Property

	Public Sub New(Application As clsApplication)
		Me.Application = Application
	End Sub

	''' <summary>
	''' Wraps the three ring parts in a clsBirdBaseRingnummer and delegates, returning whatever the
	''' object overload returns.
	''' </summary>
	Public Function UpdateDruckstatusRingnummer(Zentrale As String, Ringserie As String, Ringnummer As String) As Boolean
		Dim oRingnummer As New clsBirdBaseRingnummer(Application)

		With oRingnummer
			.Zentrale = Zentrale
			.Ringserie = Ringserie
			.Ringnummer = Ringnummer
		End With

		Return UpdateDruckstatusRingnummer(oRingnummer)
	End Function

	''' <summary>
	''' Rebuilds the letter plan for one ring from scratch and reconciles it with tblBriefe. Returns
	''' False only when there is no OLE DB connection. Every other exit, including empty or failed
	''' reads, returns True, but only a full run reaches the final Flag_DruckstatusValid update.
	''' </summary>
	Public Function UpdateDruckstatusRingnummer(oRingnummer As clsBirdBaseRingnummer) As Boolean
		Dim RingnummerNTextInSQL As String = ""
		Dim ds As DataSet
		Dim dtDaten As DataTable
		Dim dtAlias As DataTable
		Dim strSQL As New StringBuilder
		Dim Briefe As New List(Of udtBrief)
		Dim BriefeBeringer As New List(Of udtBrief)
		Dim Brief As udtBrief

		Dim oBrief As clsBrief = Nothing
		Dim oOrt As clsOrt = Nothing

		Dim lng_ID_Fundtyp As Integer = 0
		Dim bln_UeberfliegungsmeldungVorhanden As Boolean = False
		Dim bln_FundmeldungVorhanden As Boolean = False
		' Ring texts found on banding rows or entered aliases. A find carrying one of these texts
		' never triggers a request letter.
		Dim lst_Ringnummern_Beringer As New List(Of String)
		' Ring texts that already produced a request letter in this run, so later finds with the
		' same text add none.
		Dim lst_Ringnummern_VerschickterBrief As New List(Of String)
		' First GUID met on a banding row: the observer under a home central, otherwise the
		' foreign central's GUID. It is later passed to GetHasDruckpflicht for confirmations.
		Dim str_HomeZentraleGefunden As String = ""
		' Observer GUIDs from banding rows and entered aliases under a home central. Each one
		' receives a Beringerbrief for every eligible find.
		Dim lst_BeobachterZentraleGUIDs As New List(Of String)
		' GUIDs of foreign centrals seen on banding rows or entered aliases. Each gets a
		' FundmeldungNotHomeZentraleByRing per eligible find unless an invitation letter was
		' printed.
		Dim lst_VerarbeiteteGUID_Zentralen As New List(Of String)
		' Collects the GUID_Daten of every record read by the first query, banding or not. The
		' final Flag_DruckstatusValid update uses this list.
		Dim lst_alleZentralen As New List(Of String)
		Dim lst_ZentralenByOrt As New Dictionary(Of String, String) 'Key=GUID_Ort, Value=Zentrale
		' Keys of tblBriefe rows that are kept. It is first filled from printed rows, then
		' extended by surviving unprinted rows, so a second row with the same key gets deleted.
		Dim lst_BearbeiteteKeys As New List(Of String)
		Dim fund_RingnummerText As String = ""
		Dim str_GUID_Daten As String = ""
		Dim str_GUID_Beobachter As String = ""
		Dim str_GUID_Ort As String = ""
		Dim str_GUID_RingnummerAlias As String = ""
		Dim lng_ID_Adressierung As Integer = 0
		Dim lng_ID_Personentyp As Integer = 0
		Dim dr As DataRow()
		Dim str_Zentrale As String
		Dim str_Ringserie As String
		Dim str_Ringnummer As String
		Dim fund_Zentrale As String
		Dim fund_Ringserie As String
		Dim fund_Ringnummer As String
		Dim fund_ID_Fundtyp As Integer
		Dim bln_BriefVorhanden As Boolean = True
		Dim bln_AddressieungsBriefVorgemerkt As Boolean = False
		Dim str_KeyFund As String
		Dim str_KeyBrief As String
		Dim strUpdateSQL As String = ""
		Dim bln_FundbestaetigungBereitsVorhanden As Boolean = False
		Dim bln_HasBrief_Beringer As Boolean = False

		' Every query below runs on this connection and its current transaction; without it
		' nothing is read or written.
		If Application.Database.OLEDBConnection Is Nothing Then Return False

		oRingnummer.ResetRingnummern()
		RingnummerNTextInSQL = oRingnummer.RingnummernTextInSQL

		' Each record of the ring is joined with its zusatz flag, its observer's addressing data
		' and the print date of the Beringerbrief tied to the record's import. Because of the left
		' join, a record with several such letters appears once per letter.
		strSQL.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.Datum AS Datum, tblDaten.GUID_Beobachter AS GUID_Beobachter, tblDaten.GUID_Ort AS GUID_Ort, ")
		strSQL.Append("tblDaten.ID_FundTyp AS ID_FundTyp, tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.RingnummerText AS RingnummerText, ")
		strSQL.Append("tblDaten.Zentrale AS Zentrale, tblDaten.Ringserie AS Ringserie, tblDaten.Ringnummer AS Ringnummer, tblDatenZusatz.Flag_Benachrichtigt AS Flag_Benachrichtigt, ")
		strSQL.Append("tblBeobachter.ID_Adressierung AS ID_Adressierung, tblBeobachter.ID_Personentyp AS ID_Personentyp, tblBeobachter.GUID_VerweisBeobachter AS GUID_VerweisBeobachter, tblBeobachter.Code_Beringer AS Code_Beringer, ")
		strSQL.Append("tblImporte.GUID_Import AS GUID_Import, tblBriefe.Date_Druck AS Date_Druck ")
		strSQL.Append("FROM tblDaten ")
		strSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
		strSQL.Append("LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
		strSQL.Append("LEFT OUTER JOIN tblImporte ON tblDaten.GUID_Import=tblImporte.GUID_Import ")
		strSQL.Append("LEFT OUTER JOIN tblBriefe ON tblImporte.GUID_Import=tblBriefe.GUID_Import AND ID_Brieftyp=" & CInt(eBrieftypen.Beringerbrief) & " ")
		strSQL.Append("WHERE tblDaten.ID_AddIn=14 ")
		' The central filter includes the codes produced by Zentrale_Alias_InSQL, so records
		' stored under another code of the same central are also found. Quotes in series and
		' number are doubled for the SQL literals.
		strSQL.Append("AND tblDaten.Zentrale IN (" & Application.NetObjects.BirdBaseZentralen(oRingnummer.Zentrale).Zentrale_Alias_InSQL(True) & ") ")
		strSQL.Append("AND tblDaten.Ringserie='" & oRingnummer.Ringserie.Replace("'", "''") & "' AND tblDaten.Ringnummer='" & oRingnummer.Ringnummer.Replace("'", "''") & "' ")
		strSQL.Append("ORDER BY Datum,ID_FundTyp")

		' The join text is rewritten to LEFT JOIN when the connection is Access; other systems
		' receive the query as built.
		Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
			Case eDBMS.eAccess
				strSQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
		End Select

		ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
																	 strSQL.ToString(),
																	 Application.Database.CommandTimeOut,
																	 False,
																	 Application.Database.OLEDBTransaction, True, 0)
		' A failed read returns True without touching tblBriefe or the flags. These records stay
		' invalid, and a batch loop meets them again.
		If ds Is Nothing Then Return True

		dtDaten = ds.Tables(0)

		' With no matching records there is nothing to plan, and no flag is set.
		If dtDaten.Rows.Count = 0 Then Return True

		' Applied to the table before the loops below walk it in row order.
		Functions.MoveNullDatumToEnd(dtDaten)


		'Alle relevanten Zentralen ermitteln (Funde, VerschickteBriefe)
		strSQL.Clear()
		' Alias rows that point at this ring, limited to the entered and observer-reference types,
		' each with the observer of its data record. A failed read ends the method with True
		' before any write.
		strSQL.Append("SELECT tblRingnummerAlias.GUID_Daten AS GUID_Daten, GUID_RingnummerAlias AS GUID_RingnummerAlias, tblDaten.GUID_Beobachter AS GUID_Beobachter, ARNText AS ARNText, ID_AliasTyp AS ID_AliasTyp, ")
		strSQL.Append("Alias_Zentrale AS Alias_Zentrale, Alias_Ringserie AS Alias_Ringserie, Alias_Ringnummer AS Alias_Ringnummer ")
		strSQL.Append("FROM tblRingnummerAlias ")
		strSQL.Append("INNER JOIN tblDaten ON tblRingnummerAlias.GUID_Daten = tblDaten.GUID_Daten ")
		strSQL.Append("WHERE tblRingnummerAlias.Zentrale IN (" & Application.NetObjects.BirdBaseZentralen(oRingnummer.Zentrale).Zentrale_Alias_InSQL(True) & ") ")
		strSQL.Append("AND tblRingnummerAlias.Ringserie='" & oRingnummer.Ringserie.Replace("'", "''") & "' AND tblRingnummerAlias.Ringnummer='" & oRingnummer.Ringnummer.Replace("'", "''") & "'")
		strSQL.Append("AND ID_AliasTyp IN (" & CInt(eAliasTyp.EingetraeneAlias) & "," & CInt(eAliasTyp.VerweisBeobachter) & ")")

		ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
																	 strSQL.ToString(),
																	 Application.Database.CommandTimeOut,
																	 False,
																	 Application.Database.OLEDBTransaction, True, 0)
		If ds Is Nothing Then Return True

		dtAlias = ds.Tables(0)


		'Zentralen der Funde in allen Datenzeilen suchen
		For Each dr_Daten As DataRow In dtDaten.Rows
			' Observer GUIDs are normalized with FormatGUID_Std, so the Contains checks compare a
			' single format.
			str_GUID_Beobachter = FormatGUID_Std(NZ(dr_Daten("GUID_Beobachter"), "").ToString)
			str_Zentrale = NZ(dr_Daten("Zentrale"), "").ToString.Trim.ToUpper
			fund_RingnummerText = NZ(dr_Daten("RingnummerText"), "").ToString.Trim.ToUpper

			' Only banding rows feed the lists here; finds are handled in the main loop below.
			Select Case CInt(NZ(dr_Daten("ID_FundTyp"), 0))
				Case eFundTyp.Beringung
					If (Not lst_Ringnummern_Beringer.Contains(fund_RingnummerText)) Then
						lst_Ringnummern_Beringer.Add(fund_RingnummerText)
					End If

					' For a home central the banding observer is remembered. For a foreign central
					' the central's GUID replaces the observer and duplicates are skipped, so each
					' foreign central is listed once.
					If (Application.NetObjects.BirdBaseZentralen(str_Zentrale).IsHomeZentrale) Then
						If Not lst_BeobachterZentraleGUIDs.Contains(str_GUID_Beobachter) Then
							lst_BeobachterZentraleGUIDs.Add(str_GUID_Beobachter)
						End If
					Else
						'Zentrale ist fremd --> Beobachter auf die GUID seiner Zentrale umstellen (nur einmal)
						str_GUID_Beobachter = Application.NetObjects.BirdBaseZentralen(str_Zentrale).GUID_Zentrale

						If Not lst_VerarbeiteteGUID_Zentralen.Contains(str_GUID_Beobachter) Then
							lst_VerarbeiteteGUID_Zentralen.Add(str_GUID_Beobachter)
						End If
					End If

					' Only the first banding row sets this value. The GUID_Empty test keeps later
					' rows from overwriting it.
					If GUID_Empty(str_HomeZentraleGefunden) Then str_HomeZentraleGefunden = str_GUID_Beobachter
			End Select
		Next


		'Zentralen der verschickten Briefe
		For Each dr_Alias As DataRow In dtAlias.Rows
			' Alias rows without ARNText are skipped entirely.
			If NZ(dr_Alias("ARNText"), "").ToString.Trim = "" Then
			Else
				str_GUID_Beobachter = FormatGUID_Std(NZ(dr_Alias("GUID_Beobachter"), "").ToString)
				str_Zentrale = NZ(dr_Alias("Alias_Zentrale"), "").ToString.Trim.ToUpper
				fund_RingnummerText = NZ(dr_Alias("ARNText"), "").ToString.Trim.ToUpper

				' Only entered aliases count as banding here. Observer-reference aliases are
				' handled per find in the main loop.
				Select Case CInt(NZ(dr_Alias("ID_AliasTyp"), 0))
					Case eAliasTyp.EingetraeneAlias
						If (Not lst_Ringnummern_Beringer.Contains(fund_RingnummerText)) Then
							lst_Ringnummern_Beringer.Add(fund_RingnummerText)
						End If

						If (Application.NetObjects.BirdBaseZentralen(str_Zentrale).IsHomeZentrale) Then
							If Not lst_BeobachterZentraleGUIDs.Contains(str_GUID_Beobachter) Then
								lst_BeobachterZentraleGUIDs.Add(str_GUID_Beobachter)
							End If
						Else
							'Zentrale ist fremd --> Beobachter auf die GUID seiner Zentrale umstellen (nur einmal)
							str_GUID_Beobachter = Application.NetObjects.BirdBaseZentralen(str_Zentrale).GUID_Zentrale

							If Not lst_VerarbeiteteGUID_Zentralen.Contains(str_GUID_Beobachter) Then
								lst_VerarbeiteteGUID_Zentralen.Add(str_GUID_Beobachter)
							End If
						End If
				End Select
			End If
		Next


		'Ort- und Fundgeschichte ermitteln
		For Each dr_Daten As DataRow In dtDaten.Rows
			' Main loop: each non-banding record that has not been notified collects the letters
			' it needs in Briefe. Nothing is written to the database in this loop.
			lng_ID_Fundtyp = CInt(NZ(dr_Daten("ID_FundTyp"), 0))
			lng_ID_Personentyp = CInt(NZ(dr_Daten("ID_Personentyp"), 0))
			lng_ID_Adressierung = CInt(NZ(dr_Daten("ID_Adressierung"), 0))
			fund_RingnummerText = NZ(dr_Daten("RingnummerText"), "").ToString.Trim.ToUpper
			str_GUID_Daten = FormatGUID_Std(NZ(dr_Daten("GUID_Daten"), "").ToString)
			str_GUID_Beobachter = FormatGUID_Std(NZ(dr_Daten("GUID_Beobachter"), "").ToString)
			str_GUID_Ort = FormatGUID_Std(NZ(dr_Daten("GUID_Ort"), "").ToString)
			str_Zentrale = NZ(dr_Daten("Zentrale"), "").ToString.Trim.ToUpper
			str_Ringserie = NZ(dr_Daten("Ringserie"), "").ToString.Trim.ToUpper
			str_Ringnummer = NZ(dr_Daten("Ringnummer"), "").ToString.Trim.ToUpper
			bln_FundbestaetigungBereitsVorhanden = False

			' A printed Beringerbrief on the record's import marks the confirmation as already
			' done. The exception is an observer whose Code_Beringer is "0001"; for that observer
			' the flag stays False.
			If NZ(dr_Daten("Code_Beringer"), "").ToString.Trim = "0001" Then
			Else
				If NZ(dr_Daten("Date_Druck"), "").ToString.Trim = "" Then
				Else
					bln_FundbestaetigungBereitsVorhanden = True
				End If
			End If

			' Every record read is collected for the final flag update, including banding rows.
			If (Not lst_alleZentralen.Contains(str_GUID_Daten)) Then
				lst_alleZentralen.Add(str_GUID_Daten)
			End If

			Select Case lng_ID_Fundtyp
				Case CInt(eFundTyp.Beringung) And CInt(Not bln_FundmeldungVorhanden)
					bln_UeberfliegungsmeldungVorhanden = True
				Case Else
					If DBValueToNullableDate(dr_Daten("Datum"), False).HasValue Then bln_FundmeldungVorhanden = True
			End Select

			If lng_ID_Fundtyp = eFundTyp.Beringung Then
				'Keine Benachrichtigung für die Beringung
			Else
				If CBool(NZ(dr_Daten("Flag_Benachrichtigt"), 0)) Then
					'wenn Flag_Benachrichtigt, so wurde ausschliesslich die Nachricht an den Homebeobachter geschickt; sämtliche anderen Nachrichten wurden NICHT verschickt
				Else
					' Reset for each record. It is set only when a printed EingeladenerFund letter
					' exists for this foreign-central record. It then suppresses the ring-based
					' central notice and the confirmation addressed to the central itself.
					bln_AddressieungsBriefVorgemerkt = False
					If Not Application.NetObjects.BirdBaseZentralen(str_Zentrale).IsHomeZentrale Then
						'Funde von nicht-homezentralen können, wenn Sie eingetragen werden, 
						'unter bestimmten Bedingungen verschickt werden (Druckpflicht)
						strSQL.Clear()
						strSQL.Append("ID_Brieftyp=" & CInt(eBrieftypen.EingeladenerFund) & " AND ")
						' DCount on tblBriefe uses the GUID formatted for this connection; any
						' count above zero sets the flag.
						strSQL.Append("NOT Date_Druck IS NULL AND GUID_Daten=" & FormatGUID(str_GUID_Daten, Application.Database.OLEDBConnection, ",", True))
						If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection,
																						"*",
																						"tblBriefe",
																						strSQL.ToString(),
																						0,
																						Nothing, True) > 0 Then
							bln_AddressieungsBriefVorgemerkt = True
						End If
					End If


					' A request letter is built only when the record's ring text is neither a
					' banding ring nor already served. The text is recorded after the first
					' letter, so several finds with the same text produce one request.
					If ((Not lst_Ringnummern_Beringer.Contains(fund_RingnummerText)) And (Not lst_Ringnummern_VerschickterBrief.Contains(fund_RingnummerText))) Then
						' GetBrief_Beringer returns KeinBrief when a home central has no banding
						' observer for the ring; such results are not added.
						Brief = GetBrief_Beringer(str_Zentrale, str_Ringserie, str_Ringnummer, str_GUID_Daten, "")
						If (Not Brief.ID_Brieftyp = eBrieftypen.KeinBrief) Then
							Briefe.Add(Brief)
							lst_Ringnummern_VerschickterBrief.Add(fund_RingnummerText)
						End If
					End If


					' Observer-reference aliases of this record each ask for their own request
					' letter, keyed by ARNText. The letter carries the alias GUID so the stored
					' row is tied to that alias.
					dr = dtAlias.Select("GUID_Daten='" & FormatGUID_DataTable(str_GUID_Daten, Application.Database.DBMS) & "' AND ARNText <> '' AND ID_AliasTyp=" & CInt(eAliasTyp.VerweisBeobachter))
					For Each fund_Alias As DataRow In dr
						'Für alle Anrede-Aliase
						If (Not lst_Ringnummern_Beringer.Contains(CStr(NZ(fund_Alias("ARNText"), "")))) And (Not lst_Ringnummern_VerschickterBrief.Contains(CStr(NZ(fund_Alias("ARNText"), "")))) Then
							fund_Zentrale = CStr(NZ(fund_Alias("Alias_Zentrale"), ""))
							fund_Ringserie = CStr(NZ(fund_Alias("Alias_Ringserie"), ""))
							fund_Ringnummer = CStr(NZ(fund_Alias("Alias_Ringnummer"), ""))

							Brief = GetBrief_Beringer(fund_Zentrale, fund_Ringserie, fund_Ringnummer, str_GUID_Daten, NZ(fund_Alias("GUID_RingnummerAlias"), "").ToString)
							If (Not Brief.ID_Brieftyp = eBrieftypen.KeinBrief) Then
								Briefe.Add(Brief)
								lst_Ringnummern_VerschickterBrief.Add(CStr(NZ(fund_Alias("ARNText"), "")))
							End If
						End If
					Next


					' Every home banding observer gets a Beringerbrief for this find, with the
					' finder in GUID_Beobachter_Beobachtung. Addressing and person type are looked
					' up in tblBeobachter and default to 0 when missing.
					For Each HomeZentrale As String In lst_BeobachterZentraleGUIDs
						Brief = New udtBrief
						Brief.ID_Brieftyp = eBrieftypen.Beringerbrief
						Brief.GUID_Daten = str_GUID_Daten
						Brief.GUID_Beobachter_Adressat = HomeZentrale
						Brief.GUID_Beobachter_Adressat_Old = HomeZentrale
						Brief.GUID_Beobachter_Beobachtung = str_GUID_Beobachter
						Brief.GUID_RingnummerAlias = ""
						Brief.ID_Adressierung = CInt(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Adressierung", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(HomeZentrale, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
						Brief.ID_Personentyp = CInt(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Personentyp", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(HomeZentrale, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
						Briefe.Add(Brief)
					Next


					' Each foreign banding central is notified by ring unless a printed invitation
					' letter exists for this record.
					For Each ZentraleGUID As String In lst_VerarbeiteteGUID_Zentralen
						If Not bln_AddressieungsBriefVorgemerkt Then
							Brief = New udtBrief
							Brief.ID_Brieftyp = eBrieftypen.FundmeldungNotHomeZentraleByRing
							Brief.GUID_Daten = str_GUID_Daten
							Brief.GUID_Beobachter_Adressat = ZentraleGUID
							Brief.GUID_Beobachter_Adressat_Old = ZentraleGUID
							Brief.GUID_Beobachter_Beobachtung = str_GUID_Beobachter
							Brief.GUID_RingnummerAlias = ""
							Brief.ID_Adressierung = CInt(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Adressierung", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(ZentraleGUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
							Brief.ID_Personentyp = CInt(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Personentyp", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(ZentraleGUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
							Briefe.Add(Brief)
						End If
					Next


					' bln_UeberfliegungsmeldungVorhanden is never reset inside the loop, so once
					' an earlier row sets it, it stays set for all later rows. While it is unset,
					' the finder gets an Entschuldigungsschreiben. Once it is set, the finder gets
					' a Fundbestaetigung unless the import's Beringerbrief was already printed.
					If Not bln_UeberfliegungsmeldungVorhanden Then
						Brief = New udtBrief
						Brief.ID_Brieftyp = eBrieftypen.Entschuldigungsschreiben
						Brief.GUID_Daten = str_GUID_Daten
						Brief.GUID_Beobachter_Adressat = str_GUID_Beobachter
						Brief.GUID_Beobachter_Adressat_Old = str_GUID_Beobachter
						Brief.GUID_Beobachter_Beobachtung = ""
						Brief.GUID_RingnummerAlias = ""
						Brief.ID_Adressierung = lng_ID_Adressierung
						Brief.ID_Personentyp = lng_ID_Personentyp
						Briefe.Add(Brief)
					Else
						If (Not bln_FundbestaetigungBereitsVorhanden) Then
							' When the finder is the record's central itself, the confirmation
							' also yields to a printed invitation letter; any other finder gets it
							' regardless.
							If GUID_Equal(str_GUID_Beobachter, Application.NetObjects.BirdBaseZentralen(str_Zentrale).GUID_Zentrale) Then
								If (Not bln_AddressieungsBriefVorgemerkt) Then
									Brief = New udtBrief
									Brief.ID_Brieftyp = eBrieftypen.Fundbestaetigung
									Brief.GUID_Daten = str_GUID_Daten
									Brief.GUID_Beobachter_Adressat = str_GUID_Beobachter
									Brief.GUID_Beobachter_Adressat_Old = str_GUID_Beobachter
									Brief.GUID_Beobachter_Beobachtung = ""
									Brief.GUID_RingnummerAlias = ""
									Brief.ID_Adressierung = lng_ID_Adressierung
									Brief.ID_Personentyp = lng_ID_Personentyp
									Briefe.Add(Brief)
								End If
							Else
								'Fundbestätigung: Beobachter ist nicht die Zentrale
								Brief = New udtBrief
								Brief.ID_Brieftyp = eBrieftypen.Fundbestaetigung
								Brief.GUID_Daten = str_GUID_Daten
								Brief.GUID_Beobachter_Adressat = str_GUID_Beobachter
								Brief.GUID_Beobachter_Adressat_Old = str_GUID_Beobachter
								Brief.GUID_Beobachter_Beobachtung = ""
								Brief.GUID_RingnummerAlias = ""
								Brief.ID_Adressierung = lng_ID_Adressierung
								Brief.ID_Personentyp = lng_ID_Personentyp
								Briefe.Add(Brief)
							End If
						End If
					End If


					' For finds under a home central, the central of the find's place is checked.
					' Each place is resolved with clsOrt once per call and cached under its
					' normalized GUID.
					If Application.NetObjects.BirdBaseZentralen(str_Zentrale).IsHomeZentrale Then
						If lst_ZentralenByOrt.ContainsKey(FormatGUID_Std(str_GUID_Ort)) Then
							' This overwrites str_Zentrale for the rest of the iteration; the next
							' iteration reads it fresh from its row.
							str_Zentrale = lst_ZentralenByOrt.Item(FormatGUID_Std(str_GUID_Ort))
						Else
							oOrt = New clsOrt(Application, str_GUID_Ort, False)
							str_Zentrale = oOrt.Zentrale
							lst_ZentralenByOrt.Add(FormatGUID_Std(str_GUID_Ort), str_Zentrale)
						End If

						' An empty place central or a home one adds nothing. A foreign one gets a
						' FundmeldungNotHomeZentraleByLocation addressed to its GUID, with
						' addressing data looked up for that GUID.
						If (Not str_Zentrale.Trim = "") Then
							If (Not Application.NetObjects.BirdBaseZentralen(str_Zentrale.Trim).IsHomeZentrale) Then
								Brief = New udtBrief
								Brief.ID_Brieftyp = eBrieftypen.FundmeldungNotHomeZentraleByLocation
								Brief.GUID_Daten = str_GUID_Daten
								Brief.GUID_Beobachter_Adressat = Application.NetObjects.BirdBaseZentralen(str_Zentrale.Trim).GUID_Zentrale
								Brief.GUID_Beobachter_Adressat_Old = Application.NetObjects.BirdBaseZentralen(str_Zentrale.Trim).GUID_Zentrale
								Brief.GUID_Beobachter_Beobachtung = ""
								Brief.GUID_RingnummerAlias = ""
								Brief.ID_Adressierung = CInt(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Adressierung", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(Brief.GUID_Beobachter_Adressat, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
								Brief.ID_Personentyp = CInt(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Personentyp", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(Brief.GUID_Beobachter_Adressat, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))

								Briefe.Add(Brief)
							End If
						End If
					End If
				End If
			End If
		Next


		'Nun müssen alle vorgesehenen Fundmeldungen (für Beringer) herausgefiltert werden, bei welchen keine Druckpflicht besteht
		BriefeBeringer.Clear()

		' Filter pass. udtBrief is a structure, so Brief is a copy: the remapped addressee goes
		' only into BriefeBeringer. Briefe keeps the unmapped values, which the inner scan below
		' reads.
		For i As Integer = 0 To Briefe.Count - 1
			Brief = Briefe(i)
			' GetGUID_Beobachter_Adressat may map the addressee to another GUID. The planned GUID
			' stays in GUID_Beobachter_Adressat_Old, and both are checked for print duty when they
			' differ.
			Brief.GUID_Beobachter_Adressat = Functions.GetGUID_Beobachter_Adressat(Brief.GUID_Beobachter_Adressat)

			' Letters whose mapped addressee is empty are dropped.
			If GUID_Empty(Brief.GUID_Beobachter_Adressat) Then
			Else
				Select Case Brief.ID_Brieftyp
					Case eBrieftypen.Fundbestaetigung
						' Confirmations pass str_HomeZentraleGefunden as the last argument, while
						' other types pass the finder GUID. If the addressee was remapped, the new
						' and the old addressee both need print duty for the letter to stay.
						If Not Functions.GetHasDruckpflicht(Brief.GUID_Beobachter_Adressat, CType(Brief.ID_Personentyp, ePersonentyp), CType(Brief.ID_Adressierung, eAdressierung), Brief.ID_Brieftyp, str_HomeZentraleGefunden) Then Continue For

						If (Not GUID_Equal(Brief.GUID_Beobachter_Adressat, Brief.GUID_Beobachter_Adressat_Old)) Then
							If Not Functions.GetHasDruckpflicht(Brief.GUID_Beobachter_Adressat_Old, CType(Brief.ID_Personentyp, ePersonentyp), CType(Brief.ID_Adressierung, eAdressierung), Brief.ID_Brieftyp, str_HomeZentraleGefunden) Then Continue For
						End If
					' A location notice is dropped when any planned confirmation, once its
					' addressee is mapped, goes to the same central. The scan covers all of
					' Briefe, including confirmations this pass drops. Example: a finder who is
					' also the place's central gets only the confirmation.
					Case eBrieftypen.FundmeldungNotHomeZentraleByLocation
						bln_HasBrief_Beringer = False

						For Y As Integer = Briefe.Count - 1 To 0 Step -1
							Select Case Briefe(Y).ID_Brieftyp
								Case eBrieftypen.Fundbestaetigung 'Nicht alle Fundmeldungen verschicken (Unique nach Zentrale)
									If GUID_Equal(Brief.GUID_Beobachter_Adressat, Functions.GetGUID_Beobachter_Adressat(Briefe(Y).GUID_Beobachter_Adressat)) Then
										bln_HasBrief_Beringer = True
									End If
							End Select
						Next

						If bln_HasBrief_Beringer Then Continue For
					Case Else
						If (Not Functions.GetHasDruckpflicht(Brief.GUID_Beobachter_Adressat, CType(Brief.ID_Personentyp, ePersonentyp), CType(Brief.ID_Adressierung, eAdressierung), Brief.ID_Brieftyp, Brief.GUID_Beobachter_Beobachtung)) Then
							Continue For
						Else
							If (Not GUID_Equal(Brief.GUID_Beobachter_Adressat, Brief.GUID_Beobachter_Adressat_Old)) Then
								If Not Functions.GetHasDruckpflicht(Brief.GUID_Beobachter_Adressat_Old, CType(Brief.ID_Personentyp, ePersonentyp), CType(Brief.ID_Adressierung, eAdressierung), Brief.ID_Brieftyp, Brief.GUID_Beobachter_Beobachtung) Then
									Continue For
								End If
							End If
						End If
				End Select

				BriefeBeringer.Add(Brief)
			End If
		Next

		' From here on, Briefe holds only letters with print duty and a non-empty addressee.
		Briefe = BriefeBeringer


		'Bereits verschickte Briefe entfernen
		strSQL.Clear()
		' Reads every tblBriefe row attached to this ring's records, printed or not. This single
		' snapshot serves the removal, deletion and insert checks below.
		strSQL.Append("SELECT tblBriefe.GUID_Brief AS GUID_Brief, tblBriefe.ID_Brieftyp AS ID_Brieftyp, tblBriefe.GUID_Daten AS GUID_Daten, ")
		strSQL.Append("tblBriefe.Date_Druck AS Date_Druck, tblBriefe.GUID_Beobachter AS GUID_Beobachter, tblBriefe.GUID_RingnummerAlias AS GUID_RingnummerAlias, ")
		strSQL.Append("tblBeobachter.GUID_VerweisBeobachter AS GUID_VerweisBeobachter, tblBeobachter.ID_Adressierung AS ID_Adressierung, tblBeobachter.ID_Personentyp AS ID_Personentyp ")
		strSQL.Append("FROM tblBriefe ")
		strSQL.Append("LEFT OUTER JOIN tblDaten ON tblBriefe.GUID_Daten = tblDaten.GUID_Daten ")
		strSQL.Append("LEFT OUTER JOIN tblBeobachter ON tblBriefe.GUID_Beobachter = tblBeobachter.GUID_Beobachter ")
		strSQL.Append("WHERE tblDaten.ID_AddIn=14 ")
		strSQL.Append("AND tblDaten.Zentrale IN (" & Application.NetObjects.BirdBaseZentralen(oRingnummer.Zentrale).Zentrale_Alias_InSQL(True) & ") ")
		strSQL.Append("AND tblDaten.Ringserie='" & oRingnummer.Ringserie.Replace("'", "''") & "' AND tblDaten.Ringnummer='" & oRingnummer.Ringnummer.Replace("'", "''") & "' ")

		ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
																	 strSQL.ToString(),
																	 Application.Database.CommandTimeOut,
																	 False,
																	 Application.Database.OLEDBTransaction, True, 0)
		If ds Is Nothing Then Return True

		dtDaten = ds.Tables(0)

		' Runs backwards so RemoveAt does not shift entries still to be visited. A planned letter
		' is dropped when a printed row matches its type, data record and alias (NULL when empty),
		' and either its mapped or its old addressee. Braces are stripped before comparing with
		' the DataTable's GUID columns.
		For i As Integer = Briefe.Count - 1 To 0 Step -1
			With Briefe(i)
				strSQL.Clear()
				strSQL.Append("ID_Brieftyp=" & CInt(.ID_Brieftyp) & " AND ")
				strSQL.Append("(GUID_Beobachter='" & FormatGUID_Std(.GUID_Beobachter_Adressat).Replace("{", "").Replace("}", "").Trim & "' OR GUID_Beobachter='" & FormatGUID_Std(.GUID_Beobachter_Adressat_Old).Replace("{", "").Replace("}", "").Trim & "') AND ")
				strSQL.Append("GUID_Daten='" & FormatGUID_Std(.GUID_Daten).Replace("{", "").Replace("}", "").Trim & "' AND ")
				If GUID_Empty(.GUID_RingnummerAlias) Then
					strSQL.Append("GUID_RingnummerAlias IS NULL AND ")
				Else
					strSQL.Append("GUID_RingnummerAlias='" & FormatGUID_Std(.GUID_RingnummerAlias).Replace("{", "").Replace("}", "").Trim & "' AND ")
				End If
				strSQL.Append("NOT Date_Druck IS NULL") 'Nur verschickte Briefe entfernen
			End With
			If dtDaten.Select(strSQL.ToString).Length > 0 Then
				Briefe.RemoveAt(i)
			End If
		Next


		'Unbearbeitete Briefe löschen (nicht mehr vorgesehen)
		lst_BearbeiteteKeys.Clear()

		' Keys of printed rows are collected first, so an unprinted row with the same key is
		' deleted below as a duplicate. The key is
		' |type|GUID_Daten|GUID_Beobachter|GUID_RingnummerAlias| with each GUID normalized.
		For Each dr_Brief As DataRow In dtDaten.Rows
			If NZ(dr_Brief("Date_Druck"), "").ToString = "" Then
			Else
				fund_ID_Fundtyp = CInt(NZ(dr_Brief("ID_Brieftyp"), 0))
				str_GUID_Daten = NZ(dr_Brief("GUID_Daten"), "").ToString
				str_GUID_Beobachter = NZ(dr_Brief("GUID_Beobachter"), "").ToString
				str_GUID_RingnummerAlias = NZ(dr_Brief("GUID_RingnummerAlias"), "").ToString
				str_KeyFund = "|" & fund_ID_Fundtyp & "|" & FormatGUID_Std(str_GUID_Daten) & "|" & FormatGUID_Std(str_GUID_Beobachter) & "|" & FormatGUID_Std(str_GUID_RingnummerAlias) & "|"
				lst_BearbeiteteKeys.Add(str_KeyFund)
			End If
		Next

		' Unprinted rows are deleted when they have no addressee or no planned letter with the
		' same key. Otherwise the first row per key is kept and later ones are deleted. Printed
		' rows are never deleted here.
		For Each dr_Brief As DataRow In dtDaten.Rows
			If NZ(dr_Brief("Date_Druck"), "").ToString <> "" Then
				'Gedruckte Briefe bleiben bestehen
			Else
				fund_ID_Fundtyp = CInt(NZ(dr_Brief("ID_Brieftyp"), 0))
				str_GUID_Daten = NZ(dr_Brief("GUID_Daten"), "").ToString
				str_GUID_Beobachter = NZ(dr_Brief("GUID_Beobachter"), "").ToString
				str_GUID_RingnummerAlias = NZ(dr_Brief("GUID_RingnummerAlias"), "").ToString

				If GUID_Empty(str_GUID_Beobachter) Then
					Application.Database.Execute("DELETE FROM tblBriefe WHERE GUID_Brief=" & FormatGUID(NZ(dr_Brief("GUID_Brief"), "").ToString, Application.Database.OLEDBConnection, ",", True))
				Else
					str_KeyFund = "|" & fund_ID_Fundtyp & "|" & FormatGUID_Std(str_GUID_Daten) & "|" & FormatGUID_Std(str_GUID_Beobachter) & "|" & FormatGUID_Std(str_GUID_RingnummerAlias) & "|"
					bln_BriefVorhanden = False

					For Each Brief In Briefe
						' Planned letters are keyed by their mapped addressee. An unprinted row
						' stored under the old addressee therefore finds no match, is deleted, and
						' is stored again under the mapped one below.
						str_KeyBrief = "|" & CInt(Brief.ID_Brieftyp) & "|" & FormatGUID_Std(Brief.GUID_Daten) & "|" & FormatGUID_Std(Brief.GUID_Beobachter_Adressat) & "|" & FormatGUID_Std(Brief.GUID_RingnummerAlias) & "|"

						If str_KeyBrief = str_KeyFund Then bln_BriefVorhanden = True
					Next

					If Not bln_BriefVorhanden Then
						Application.Database.Execute("DELETE FROM tblBriefe WHERE GUID_Brief=" & FormatGUID(NZ(dr_Brief("GUID_Brief"), "").ToString, Application.Database.OLEDBConnection, ",", True))
					Else
						If lst_BearbeiteteKeys.Contains(str_KeyFund) Then
							'Bereits ein gleicher (identischer) Brief vorgemerkt (DoppelBarcode)
							Application.Database.Execute("DELETE FROM tblBriefe WHERE GUID_Brief=" & FormatGUID(NZ(dr_Brief("GUID_Brief"), "").ToString, Application.Database.OLEDBConnection, ",", True))
						Else
							lst_BearbeiteteKeys.Add(str_KeyFund)
						End If
					End If
				End If
			End If
		Next


		'Noch nicht verschickte fehlende Briefe eintragen
		For Each Brief In Briefe
			strSQL.Clear()
			strSQL.Append("ID_Brieftyp=" & CInt(Brief.ID_Brieftyp) & " AND ")
			strSQL.Append("GUID_Beobachter='" & FormatGUID_Std(Brief.GUID_Beobachter_Adressat).Replace("{", "").Replace("}", "").Trim & "' AND ")
			strSQL.Append("GUID_Daten='" & FormatGUID_Std(Brief.GUID_Daten).Replace("{", "").Replace("}", "").Trim & "' AND ")

			If GUID_Empty(Brief.GUID_RingnummerAlias) Then
				strSQL.Append("GUID_RingnummerAlias IS NULL")
			Else
				strSQL.Append("GUID_RingnummerAlias='" & FormatGUID_Std(Brief.GUID_RingnummerAlias).Replace("{", "").Replace("}", "").Trim & "'")
			End If

			If dtDaten.Select(strSQL.ToString).Length = 0 Then
				' Only the record, addressee, alias and type are set before Store.
				oBrief = New clsBrief(Application)
				With oBrief
					.GUID_Daten = Brief.GUID_Daten
					.GUID_Beobachter = Brief.GUID_Beobachter_Adressat
					.GUID_RingnummerAlias = Brief.GUID_RingnummerAlias
					.ID_Brieftyp = Brief.ID_Brieftyp
					.Store()
				End With
			End If
		Next


		'Update DruckstatusValid in tblDatenzusatz
		strSQL.Clear()
		' GUIDs are joined into IN lists. A statement runs when the list passes MaxQueryLength or
		' at the last GUID, so the test after each append lets one entry exceed the limit.
		' Example: with a limit of 100 and 40 characters per formatted GUID, the third GUID brings
		' the list to 122 characters and triggers the first update.
		For i As Integer = 0 To lst_alleZentralen.Count - 1
			If strSQL.Length > 0 Then strSQL.Append(",")
			strSQL.Append(FormatGUID(lst_alleZentralen(i), Application.Database.OLEDBConnection, ",", True))

			If strSQL.Length > Application.Database.MaxQueryLength OrElse i = lst_alleZentralen.Count - 1 Then
				strUpdateSQL = "UPDATE tblDatenZusatz SET Flag_DruckstatusValid=" & FormatBoolean(True, Application.Database.OLEDBConnection) & " WHERE GUID_Daten IN (" & strSQL.ToString & ")"
				Application.Database.Execute(strUpdateSQL)
				strSQL.Clear()
			End If
		Next

		Return True
	End Function

	''' <summary>
	''' One planned letter. GUID_Beobachter_Adressat is the addressee and is remapped in the filter
	''' pass; GUID_Beobachter_Adressat_Old keeps the GUID it was planned for.
	''' GUID_Beobachter_Beobachtung is the finder passed to the print-duty check. The two ID fields
	''' are the addressee's values at planning time.
	''' </summary>
	Private Structure udtBrief
		Public GUID_Daten As String
		Public GUID_Beobachter_Adressat As String
		Public GUID_Beobachter_Adressat_Old As String
		Public GUID_Beobachter_Beobachtung As String
		Public ID_Brieftyp As eBrieftypen
		Public GUID_RingnummerAlias As String
		Public ID_Adressierung As Integer
		Public ID_Personentyp As Integer
	End Structure

	''' <summary>
	''' Für eine gegebene Ringnummer die Briefe verfassen
	''' </summary>
	Private Function GetBrief_Beringer(Zentrale As String, Ringserie As String, Ringnummer As String, GUID_Daten As String, GUID_RingnummerAlias As String) As udtBrief
		Dim Brief As udtBrief
		Dim strGUID_Beobachter As String

		Brief = New udtBrief
		Brief.ID_Brieftyp = eBrieftypen.KeinBrief
		Brief.GUID_Beobachter_Adressat = ""
		Brief.GUID_Beobachter_Adressat_Old = ""
		Brief.GUID_Daten = ""
		Brief.GUID_RingnummerAlias = ""
		Brief.ID_Adressierung = 0
		Brief.ID_Personentyp = 0

		If Application.NetObjects.BirdBaseZentralen(Zentrale).IsHomeZentrale Then
			'Beobachter für die Ringserie suchen
			strGUID_Beobachter = Functions.GetGUID_BeobachterFromRing(Zentrale, Ringserie, Ringnummer)
			If GUID_Empty(strGUID_Beobachter) Then
				'Keine Beringer gefunden --> Keine Fundmeldung an Beringer
				Return Brief
			End If

			Brief.ID_Brieftyp = eBrieftypen.AnforderungBeringer
			Brief.GUID_Daten = GUID_Daten
			Brief.GUID_Beobachter_Beobachtung = ""
			Brief.GUID_Beobachter_Adressat = FormatGUID_Std(strGUID_Beobachter)
			Brief.GUID_Beobachter_Adressat_Old = FormatGUID_Std(strGUID_Beobachter)
			Brief.GUID_RingnummerAlias = FormatGUID_Std(GUID_RingnummerAlias)
			Brief.ID_Adressierung = CInt(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Adressierung", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(strGUID_Beobachter, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
			Brief.ID_Personentyp = CInt(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Personentyp", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(strGUID_Beobachter, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
		Else
			Brief.ID_Brieftyp = eBrieftypen.AnforderungZentrale
			Brief.GUID_Daten = GUID_Daten
			Brief.GUID_Beobachter_Beobachtung = ""
			Brief.GUID_Beobachter_Adressat = FormatGUID_Std(Application.NetObjects.BirdBaseZentralen(Zentrale).GUID_Zentrale)
			Brief.GUID_Beobachter_Adressat_Old = FormatGUID_Std(Application.NetObjects.BirdBaseZentralen(Zentrale).GUID_Zentrale)
			Brief.GUID_RingnummerAlias = FormatGUID_Std(GUID_RingnummerAlias)
			Brief.ID_Adressierung = CInt(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Adressierung", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(Brief.GUID_Beobachter_Adressat, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
			Brief.ID_Personentyp = CInt(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Personentyp", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(Brief.GUID_Beobachter_Adressat, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0))
		End If

		Return Brief
	End Function

	''' <summary>
	''' Same wrapping as the print-status overload, here for the data pass.
	''' </summary>
	Public Function UpdateZusatzDataRingnummer(Zentrale As String, Ringserie As String, Ringnummer As String) As Boolean
		Dim oRingnummer As New clsBirdBaseRingnummer(Application)

		With oRingnummer
			.Zentrale = Zentrale
			.Ringserie = Ringserie
			.Ringnummer = Ringnummer
		End With

		Return UpdateZusatzDataRingnummer(oRingnummer)
	End Function

	''' <summary>
	''' Recomputes the derived data for all records sharing the ring texts of oRingnummer. The steps
	''' run in a fixed order: find the earliest ring, write tblDatenZusatz and find-type corrections
	''' per row, add missing aliases, re-point aliases at the earliest ring, then rewrite tblDaten
	''' and tblRinge. Returns False without a connection or when an alias read fails; the latter
	''' happens after the per-row writes, otherwise it returns True.
	''' </summary>
	Public Function UpdateZusatzDataRingnummer(oRingnummer As clsBirdBaseRingnummer) As Boolean
		Dim strRingnummerNText As String = ""
		Dim ds As DataSet
		Dim dtDaten As DataTable
		Dim dt_DataAlias As DataTable
		Dim SQL As New StringBuilder
		Dim GUIDs As New clsGUIDCollection(Application)
		Dim lst_UpdatedRingnummern As New List(Of udtUpdateRingnummer)
		Dim oUpdateRingnummer As udtUpdateRingnummer
		Dim lst_ZentralenBearbeitet As New List(Of String)
		Dim dbl_LastX As Double = 0
		Dim dbl_LastY As Double = 0
		Dim dblEntfernungLastFund As Double = 0
		Dim dblEntfernung As Double = 0
		Dim strZeitdifferenzVorfund As String = "000000"
		Dim strZeitdifferenzLetzterFund As String = "000000"
		Dim lngTagesdifferenzVorfund As Integer = 0
		Dim lngTagesdifferenzLetzterFund As Integer = 0
		Dim strFlugrichtungVorfund As String = ""
		Dim strFlugrichtungLetzterFund As String = ""
		' Set once a dated banding row has been seen. From then on, later banding rows count as
		' Wiederfund, and distances, directions and time spans are measured from the banding
		' point.
		Dim bln_mitSchlupf As Boolean = False
		Dim bln_EierEntnahme As Boolean = False
		Dim dat_Fund As Date? = Nothing
		Dim lng_Fortpflanzung_ID_Art As Integer = 0
		Dim lng_Fortpflanzung_ID_Alter As Integer = 0
		Dim dat_ErstfundBeringt As Date? = Nothing
		Dim dbl_BeringungX As Double = 0
		Dim dbl_BeringungY As Double = 0
		Dim rngFirstRingnummer As String = ""
		Dim rngFirstRingserie As String = ""
		Dim rngFirstZentrale As String = ""
		Dim dat_Erstfund As Date? = Nothing
		Dim strTempRingnummer As String = ""
		Dim strTempRingserie As String = ""
		Dim strTempZentrale As String = ""
		Dim strTempGUID_Beobachter As String = ""
		Dim strTempGUID_Daten As String = ""
		Dim lngID_Fundtyp As Integer = 0
		Dim lngID_Fundtyp_Optimized As Integer = 0
		Dim lngID_AliasTyp As Integer = 0
		Dim dat_Letztfund As Date? = Nothing
		Dim dat_Vorfund As Date? = Nothing
		Dim dbl_LastLongitude As Double = 0
		Dim dbl_LastLatitude As Double = 0
		Dim strZentraleNachverschoben As String = ""
		Dim strRingnummerAliasKey As String = ""
		Dim blnNachverschiebungDurchgeführt As Boolean = False
		Dim bln_RingnummerAenderung As Boolean = False
		Dim bln_EinträgeVorhanden As Boolean = False
		Dim lngAnzahlDatensaetze As Integer = 0

		If Application.Database.OLEDBConnection Is Nothing Then Return False


		oRingnummer.ResetRingnummern()
		strRingnummerNText = oRingnummer.RingnummernTextInSQL

		SQL.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.Ringnummer AS Ringnummer, ")
		SQL.Append("tblDaten.Ringserie AS Ringserie, tblDaten.Zentrale AS Zentrale, ")
		SQL.Append("tblDaten.ID_FundTyp AS ID_FundTyp, tblDaten.Datum AS Datum, tblDaten.ID_Alter AS ID_Alter, ")
		SQL.Append("tblDaten.ID_Art AS ID_Art, tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, ")
		SQL.Append("tblDatenZusatz.GUID_Daten AS GUID_Daten_DatenZusatz ")
		SQL.Append("FROM tblDaten ")
		SQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
		SQL.Append("LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
		' Locked records (a non-zero ID_LockType) are not read, so they are neither recomputed nor
		' renumbered.
		SQL.Append("WHERE tblDaten.ID_AddIn=14 AND (tblLockStatus.ID_LockType=0 OR tblLockStatus.ID_LockType IS NULL) ")
		' All ring texts supplied by RingnummernTextInSQL are read together, so records filed
		' under different numbers are processed in one run.
		SQL.Append("AND tblDaten.RingnummerText IN (" & strRingnummerNText & ") ")
		SQL.Append("ORDER BY tblDaten.Datum,tblDaten.ID_FundTyp ")

		Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
			Case eDBMS.eAccess
				SQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
		End Select

		ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
																	 SQL.ToString(),
																	 Application.Database.CommandTimeOut,
																	 False,
																	 Application.Database.OLEDBTransaction, True, 0)
		If ds Is Nothing Then Return True
		dtDaten = ds.Tables(0)

		' Applied before the two row-order loops below.
		Functions.MoveNullDatumToEnd(dtDaten)

		'Erste Ringnummer (frühestes Datum) ermitteln
		For Each dr As DataRow In dtDaten.Rows
			dat_Letztfund = DBValueToNullableDate(dr.Item("Datum"), False)

			If Not dat_Erstfund.HasValue Then dat_Erstfund = dat_Letztfund

			If dat_Letztfund > dat_Erstfund Then Exit For

			strTempRingnummer = NZ(dr.Item("Ringnummer"), "").ToString.Trim.ToUpper
			strTempRingserie = NZ(dr.Item("Ringserie"), "").ToString.Trim.ToUpper
			strTempZentrale = NZ(dr.Item("Zentrale"), "").ToString.Trim.ToUpper

			If rngFirstRingnummer.Trim = "" Then
				rngFirstRingnummer = strTempRingnummer
				rngFirstRingserie = strTempRingserie
				rngFirstZentrale = strTempZentrale
			End If
		Next


		'Assoziierungen ermitteln und rückverschieben
		For Each dr As DataRow In dtDaten.Rows
			strTempGUID_Daten = NZ(dr.Item("GUID_Daten"), "").ToString
			strTempRingnummer = NZ(dr.Item("Ringnummer"), "").ToString.Trim.ToUpper
			strTempRingserie = NZ(dr.Item("Ringserie"), "").ToString.Trim.ToUpper
			strTempZentrale = NZ(dr.Item("Zentrale"), "").ToString.Trim.ToUpper

			lngID_Fundtyp = CInt(NZ(dr.Item("ID_FundTyp"), 0))
			dat_Letztfund = DBValueToNullableDate(dr.Item("Datum"), False)
			dbl_LastLongitude = DBValueToDouble(dr.Item("xWGS84"))
			dbl_LastLatitude = DBValueToDouble(dr.Item("yWGS84"))
			' Counts rows in date order, so only the very first row can be promoted from
			' Wiederfund.
			lngAnzahlDatensaetze = lngAnzahlDatensaetze + 1

			' Optimized find type. Example: rows Wiederfund (dated), Beringung, Wiederfund become
			' Beringung, Wiederfund, Wiederfund. The first is promoted because it is row 1, its
			' date then sets bln_mitSchlupf, and that turns the later Beringung into a Wiederfund.
			lngID_Fundtyp_Optimized = lngID_Fundtyp

			Select Case lngID_Fundtyp
				Case eFundTyp.Beringung
					If bln_mitSchlupf Then
						lngID_Fundtyp_Optimized = eFundTyp.Wiederfund
					End If
				Case eFundTyp.Wiederfund
					If lngAnzahlDatensaetze = 1 Then
						lngID_Fundtyp_Optimized = eFundTyp.Beringung
					End If
			End Select

			' Rows whose ring differs from the first ring are queued for an alias and for the
			' tblDaten rewrite. Rows originally typed Beringung or Wiederfund get
			' EingetraeneAlias; all others get VerweisBeobachter.
			If (strTempRingnummer <> rngFirstRingnummer OrElse strTempRingserie <> rngFirstRingserie) OrElse strTempZentrale <> rngFirstZentrale Then
				'Aliasdatensätze
				Select Case lngID_Fundtyp_Optimized
					Case eFundTyp.Beringung
						lngID_AliasTyp = eAliasTyp.EingetraeneAlias
					Case eFundTyp.Wiederfund
						lngID_AliasTyp = eAliasTyp.EingetraeneAlias
					Case Else
						lngID_AliasTyp = eAliasTyp.VerweisBeobachter
				End Select

				' Collects these records for the batched tblDaten update at the end.
				GUIDs.Add(strTempGUID_Daten)

				oUpdateRingnummer = New udtUpdateRingnummer
				oUpdateRingnummer.Zentrale = strTempZentrale
				oUpdateRingnummer.Ringserie = strTempRingserie
				oUpdateRingnummer.Ringnummer = strTempRingnummer
				oUpdateRingnummer.GUID_Daten = strTempGUID_Daten
				Select Case lngID_Fundtyp
					Case eFundTyp.Beringung, eFundTyp.Wiederfund
						oUpdateRingnummer.ID_AliasTyp = lngID_AliasTyp
					Case Else
						oUpdateRingnummer.ID_AliasTyp = eAliasTyp.VerweisBeobachter
				End Select

				lst_UpdatedRingnummern.Add(oUpdateRingnummer)
			End If

			' A row that is Beringung after optimization sets the reference point for Flugstrecke.
			' With a date it also turns on bln_mitSchlupf and becomes the start for Zeitdifferenz.
			' An undated banding row still overwrites dat_ErstfundBeringt with no value.
			Select Case lngID_Fundtyp_Optimized
				Case eFundTyp.Beringung
					dbl_BeringungX = dbl_LastLongitude
					dbl_BeringungY = dbl_LastLatitude

					dat_ErstfundBeringt = DBValueToNullableDate(dr.Item("Datum"), False)

					If dat_ErstfundBeringt.HasValue Then
						bln_mitSchlupf = True
						lng_Fortpflanzung_ID_Art = CInt(NZ(dr.Item("ID_Art"), 0))
						lng_Fortpflanzung_ID_Alter = CInt(NZ(dr.Item("ID_Alter"), 0))
					End If
				Case Else
					dat_Fund = DBValueToNullableDate(dr.Item("Datum"), False)

					If dat_Fund.HasValue Then bln_EierEntnahme = True
			End Select

			'Flugstrecke
			dblEntfernung = 0
			dblEntfernungLastFund = 0


			' For the banding row itself the reference point is its own position, so its distance
			' is 0.
			If bln_mitSchlupf AndAlso dbl_LastLongitude <> 0 AndAlso dbl_LastLatitude <> 0 Then
				dblEntfernung = Application.NetObjects.GISFunctions.GetLengthFromWGS84(dbl_BeringungX, dbl_BeringungY, dbl_LastLongitude, dbl_LastLatitude)
			End If

			' A previous or current coordinate of exactly 0 counts as missing. The row then keeps ww
			' distance 0 and an empty direction.
			If dbl_LastX <> 0 AndAlso dbl_LastY <> 0 AndAlso dbl_LastLongitude <> 0 AndAlso dbl_LastLatitude <> 0 Then
				dblEntfernungLastFund = Application.NetObjects.GISFunctions.GetLengthFromWGS84(dbl_LastX, dbl_LastY, dbl_LastLongitude, dbl_LastLatitude)
			End If

			' Math.Round's default rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4.
			dblEntfernung = Math.Round(dblEntfernung, 0)
			dblEntfernungLastFund = Math.Round(dblEntfernungLastFund, 0)

			'Flugrichtung
			strFlugrichtungVorfund = ""
			strFlugrichtungLetzterFund = ""

			' Directions follow the same coordinate conditions as the distances above.
			If bln_mitSchlupf AndAlso dbl_LastLongitude <> 0 AndAlso dbl_LastLatitude <> 0 Then
				strFlugrichtungVorfund = GetFlugrichtung(dbl_BeringungX, dbl_BeringungY, dbl_LastLongitude, dbl_LastLatitude)
			End If

			If dbl_LastX <> 0 AndAlso dbl_LastY <> 0 AndAlso dbl_LastLongitude <> 0 AndAlso dbl_LastLatitude <> 0 Then
				strFlugrichtungLetzterFund = GetFlugrichtung(dbl_LastX, dbl_LastY, dbl_LastLongitude, dbl_LastLatitude)
			End If

			'Zeitdifferenz und Tagesdifferenz
			strZeitdifferenzVorfund = ""
			lngTagesdifferenzVorfund = 0
			strZeitdifferenzLetzterFund = ""
			lngTagesdifferenzLetzterFund = 0

			' Zeitdifferenz runs from the last banding date, and wwZeitdifferenz from the previous
			' row's date. If a date is missing, the text stays empty and the day count stays 0.
			If dat_ErstfundBeringt.HasValue AndAlso dat_Letztfund.HasValue Then strZeitdifferenzVorfund = GetZeitDifferenz(dat_ErstfundBeringt.Value, dat_Letztfund.Value)
			If dat_ErstfundBeringt.HasValue AndAlso dat_Letztfund.HasValue Then lngTagesdifferenzVorfund = GetTageDifferenz(dat_ErstfundBeringt.Value, dat_Letztfund.Value)
			If dat_Vorfund.HasValue AndAlso dat_Letztfund.HasValue Then strZeitdifferenzLetzterFund = GetZeitDifferenz(dat_Vorfund.Value, dat_Letztfund.Value)
			If dat_Vorfund.HasValue AndAlso dat_Letztfund.HasValue Then lngTagesdifferenzLetzterFund = GetTageDifferenz(dat_Vorfund.Value, dat_Letztfund.Value)


			' The previous-row values move forward even when they are zero or null, so a row
			' without coordinates or date leaves the next row without ww values.
			dbl_LastX = dbl_LastLongitude
			dbl_LastY = dbl_LastLatitude

			dat_Vorfund = dat_Letztfund


			strTempGUID_Beobachter = "NULL"

			' A missing tblDatenZusatz row is inserted with Flag_DataValid 1 and the correction
			' and print-status flags 0, which puts it into the print pass. An existing row is
			' updated with only Flag_DataValid set, and its other flags keep their values.
			SQL.Clear()
			'Insert/Update tblDatenZusatz
			If NZ(dr.Item("GUID_Daten_DatenZusatz"), "").ToString.Trim = "" Then
				SQL.Append("INSERT INTO tblDatenZusatz (")
				SQL.Append("GUID_Daten,")
				SQL.Append("Zeitdifferenz,Tagesdifferenz,Flugstrecke,Flugrichtung,")
				SQL.Append("wwZeitdifferenz,wwTagesdifferenz,wwFlugstrecke,wwFlugrichtung,")
				SQL.Append("Flag_DataValid,Flag_KorrekturDataValid,Flag_DruckstatusValid")
				SQL.Append(") VALUES (")
				SQL.Append(FormatGUID(strTempGUID_Daten, Application.Database.OLEDBConnection, ",", True) & ",")
				SQL.Append(FormatValue(strZeitdifferenzVorfund, True, True, "", Nothing, False, False, False) & "," & FormatValue(lngTagesdifferenzVorfund, False, False, "", Nothing, False, False, False) & "," & FormatValue(dblEntfernung, False, False, "", Nothing, False, False, False) & "," & FormatValue(strFlugrichtungVorfund, True, True, "", Nothing, False, False, False) & ",")
				SQL.Append(FormatValue(strZeitdifferenzLetzterFund, True, True, "", Nothing, False, False, False) & "," & FormatValue(lngTagesdifferenzLetzterFund, False, False, "", Nothing, False, False, False) & "," & FormatValue(dblEntfernungLastFund, False, False, "", Nothing, False, False, False) & "," & FormatValue(strFlugrichtungLetzterFund, True, True, "", Nothing, False, False, False) & ",")
				SQL.Append("1,0,0")
				SQL.Append(")")
				Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
																	 SQL.ToString(),
																	 Application.Database.CommandTimeOut,
																	 Application.Database.OLEDBTransaction, True)
			Else
				'Update
				SQL.Append("UPDATE tblDatenZusatz SET ")
				SQL.Append("Zeitdifferenz=" & FormatValue(strZeitdifferenzVorfund, True, True, "", Nothing, False, False, False) & ",Tagesdifferenz=" & FormatValue(lngTagesdifferenzVorfund, False, False, "", Nothing, False, False, False) & ",Flugstrecke=" & FormatValue(dblEntfernung, False, False, "", Nothing, False, False, False) & ",Flugrichtung=" & FormatValue(strFlugrichtungVorfund, True, True, "", Nothing, False, False, False) & ",")
				SQL.Append("wwZeitdifferenz=" & FormatValue(strZeitdifferenzLetzterFund, True, True, "", Nothing, False, False, False) & ",wwTagesdifferenz=" & FormatValue(lngTagesdifferenzLetzterFund, False, False, "", Nothing, False, False, False) & ",wwFlugstrecke=" & FormatValue(dblEntfernungLastFund, False, False, "", Nothing, False, False, False) & ",wwFlugrichtung=" & FormatValue(strFlugrichtungLetzterFund, True, True, "", Nothing, False, False, False) & ",")
				SQL.Append("Flag_DataValid=1 ")
				SQL.Append("WHERE GUID_Daten=" & FormatGUID(strTempGUID_Daten, Application.Database.OLEDBConnection, ",", True))

				Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
																	 SQL.ToString(),
																	 Application.Database.CommandTimeOut,
																	 Application.Database.OLEDBTransaction, True)
			End If

			' Only rows whose type changed are rewritten, and Date_Changed is set to now on them.
			If lngID_Fundtyp = lngID_Fundtyp_Optimized Then
			Else
				'Benötigte Änderung des Fundtyps wird hier vorgenommen
				SQL.Clear()
				SQL.Append("UPDATE tblDaten SET ID_FundTyp=" & lngID_Fundtyp_Optimized & ", Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, True) & " ")
				SQL.Append("WHERE GUID_Daten=" & FormatGUID(strTempGUID_Daten, Application.Database.OLEDBConnection, ",", True))
				Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
																	 SQL.ToString(),
																	 Application.Database.CommandTimeOut,
																	 Application.Database.OLEDBTransaction, True)
			End If
		Next


		'Alias-Zentralen eintragen (neu)
		bln_RingnummerAenderung = False

		' Alias rows are read after the per-row writes, so a failed read returns False after
		' tblDatenZusatz and the find types have already been written.
		dt_DataAlias = GetDataTableAlias(strRingnummerNText)
		If dt_DataAlias Is Nothing Then Return False

		' A queued ring gets a new alias unless an alias row of the same record already holds it
		' on either side. Example: record R is queued with ring B, and R already has an alias row
		' from A to B, so nothing is inserted. Otherwise a row from the first ring to the queued
		' ring is added, with RNText and ARNText as "Zentrale Ringserie Ringnummer".
		For Each oUpdate As udtUpdateRingnummer In lst_UpdatedRingnummern
			bln_EinträgeVorhanden = False

			For Each dr_ak As DataRow In dt_DataAlias.Rows
				If GUID_Equal(NZ(dr_ak.Item("GUID_Daten"), "").ToString, oUpdate.GUID_Daten) Then
					strRingnummerAliasKey = oUpdate.Zentrale.Trim.ToUpper & " " & oUpdate.Ringserie.Trim.ToUpper & " " & oUpdate.Ringnummer.Trim.ToUpper
					strZentraleNachverschoben = NZ(dr_ak.Item("Alias_Zentrale"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Alias_Ringserie"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Alias_Ringnummer"), "").ToString.Trim.ToUpper

					If strZentraleNachverschoben = strRingnummerAliasKey Then
						bln_EinträgeVorhanden = True
						Exit For
					End If

					strZentraleNachverschoben = NZ(dr_ak.Item("Zentrale"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Ringserie"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Ringnummer"), "").ToString.Trim.ToUpper

					If strZentraleNachverschoben = strRingnummerAliasKey Then
						bln_EinträgeVorhanden = True
						Exit For
					End If
				End If
			Next

			If bln_EinträgeVorhanden Then
			Else
				'Neuen Alias eintragen
				SQL.Clear()
				SQL.Append("INSERT INTO tblRingnummerAlias ")
				SQL.Append("(GUID_RingnummerAlias, GUID_Daten, Zentrale, Ringserie, Ringnummer, Alias_Zentrale, Alias_Ringserie, Alias_Ringnummer, ID_AliasTyp, RNText, ARNText) VALUES ")
				SQL.Append("(" & FormatGUID(Guid.NewGuid.ToString, Application.Database.OLEDBConnection, ",", True) & "," & FormatGUID(oUpdate.GUID_Daten, Application.Database.OLEDBConnection, ",", True) & "," & FormatValue(rngFirstZentrale, True, True, "", Nothing, False, False, False) & "," & FormatValue(rngFirstRingserie, True, True, "", Nothing, False, False, False) & "," & FormatValue(rngFirstRingnummer, True, True, "", Nothing, False, False, False) & "," & FormatValue(oUpdate.Zentrale.Trim.ToUpper, True, True, "", Nothing, False, False, False) & "," & FormatValue(oUpdate.Ringserie.Trim.ToUpper, True, True, "", Nothing, False, False, False) & "," & FormatValue(oUpdate.Ringnummer.Trim.ToUpper, True, True, "", Nothing, False, False, False) & "," & FormatValue(oUpdate.ID_AliasTyp, False, True, "0", Nothing, False, False, False) & "," & FormatValue(rngFirstZentrale & " " & rngFirstRingserie & " " & rngFirstRingnummer, True, True, "", Nothing, False, False, False) & "," & FormatValue(oUpdate.Zentrale.Trim.ToUpper & " " & oUpdate.Ringserie.Trim.ToUpper & " " & oUpdate.Ringnummer.Trim.ToUpper, True, True, "", Nothing, False, False, False) & ")")

				Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
																	 SQL.ToString(),
																	 Application.Database.CommandTimeOut,
																	 Application.Database.OLEDBTransaction, True)
				bln_RingnummerAenderung = True
			End If
		Next

		' The table is reloaded only if something was inserted, so the re-pointing below sees the
		' new rows.
		If bln_RingnummerAenderung Then
			dt_DataAlias = GetDataTableAlias(strRingnummerNText)
			If dt_DataAlias Is Nothing Then Return False
		End If

		'Nachverschiebung durchführen
		lst_ZentralenBearbeitet.Clear()
		bln_RingnummerAenderung = False

		For Each dr_ak As DataRow In dt_DataAlias.Rows
			'Parallel=X
			If NZ(dr_ak.Item("Ringnummer"), "").ToString.Trim.ToUpper = rngFirstRingnummer And NZ(dr_ak.Item("Ringserie"), "").ToString.Trim.ToUpper = rngFirstRingserie And NZ(dr_ak.Item("Zentrale"), "").ToString.Trim.ToUpper = rngFirstZentrale Then
				strZentraleNachverschoben = NZ(dr_ak.Item("Alias_Zentrale"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Alias_Ringserie"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Alias_Ringnummer"), "").ToString.Trim.ToUpper

				If Not lst_ZentralenBearbeitet.Contains(strZentraleNachverschoben) Then lst_ZentralenBearbeitet.Add(strZentraleNachverschoben)

				blnNachverschiebungDurchgeführt = False

				If Not blnNachverschiebungDurchgeführt Then
					If NZ(dr_ak.Item("RNText"), "").ToString.Trim = "" Then blnNachverschiebungDurchgeführt = True
				End If
				If Not blnNachverschiebungDurchgeführt Then
					If NZ(dr_ak.Item("ARNText"), "").ToString.Trim = "" Then blnNachverschiebungDurchgeführt = True
				End If

				If Not blnNachverschiebungDurchgeführt Then Continue For

				SQL.Clear()
				SQL.Append("UPDATE tblRingnummerAlias SET ")
				SQL.Append("RNText=" & FormatValue(rngFirstZentrale & " " & rngFirstRingserie & " " & rngFirstRingnummer, True, True, "", Nothing, False, False, False) & ",")
				SQL.Append("ARNText=" & FormatValue(NZ(dr_ak.Item("Alias_Zentrale"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Alias_Ringserie"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Alias_Ringnummer"), "").ToString.Trim.ToUpper, True, True, "", Nothing, False, False, False) & " ")
				SQL.Append("WHERE GUID_RingnummerAlias=" & FormatGUID(NZ(dr_ak.Item("GUID_RingnummerAlias"), "").ToString, Application.Database.OLEDBConnection, ",", True))

				Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
																	 SQL.ToString(),
																	 Application.Database.CommandTimeOut,
																	 Application.Database.OLEDBTransaction, True)
			Else
				' Case 2: the row points at the first ring. Its sides are swapped, so the first
				' ring becomes the main side and the old main ring becomes the alias.
				If NZ(dr_ak.Item("Alias_Ringnummer"), "").ToString.Trim.ToUpper = rngFirstRingnummer And NZ(dr_ak.Item("Alias_Ringserie"), "").ToString.Trim.ToUpper = rngFirstRingserie And NZ(dr_ak.Item("Alias_Zentrale"), "").ToString.Trim.ToUpper = rngFirstZentrale Then
					'X=Parallel
					strZentraleNachverschoben = NZ(dr_ak.Item("Zentrale"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Ringserie"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Ringnummer"), "").ToString.Trim.ToUpper
					If Not lst_ZentralenBearbeitet.Contains(strZentraleNachverschoben) Then lst_ZentralenBearbeitet.Add(strZentraleNachverschoben)

					SQL.Clear()
					SQL.Append("UPDATE tblRingnummerAlias SET ")
					SQL.Append("Zentrale=" & FormatValue(rngFirstZentrale, True, True, "", Nothing, False, False, False) & ",Ringserie=" & FormatValue(rngFirstRingserie, True, True, "", Nothing, False, False, False) & ",Ringnummer=" & FormatValue(rngFirstRingnummer, True, True, "", Nothing, False, False, False) & ",")
					SQL.Append("Alias_Zentrale=" & FormatValue(NZ(dr_ak.Item("Zentrale"), "").ToString.Trim.ToUpper, True, True, "", Nothing, False, False, False) & ",Alias_Ringserie=" & FormatValue(NZ(dr_ak.Item("Ringserie"), "").ToString.Trim.ToUpper, True, True, "", Nothing, False, False, False) & ",Alias_Ringnummer=" & FormatValue(NZ(dr_ak.Item("Ringnummer"), "").ToString.Trim.ToUpper, True, True, "", Nothing, False, False, False) & ",")
					SQL.Append("RNText=" & FormatValue(rngFirstZentrale & " " & rngFirstRingserie & " " & rngFirstRingnummer, True, True, "", Nothing, False, False, False) & ",")
					SQL.Append("ARNText=" & FormatValue(NZ(dr_ak.Item("Zentrale"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Ringserie"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Ringnummer"), "").ToString.Trim.ToUpper, True, True, "", Nothing, False, False, False) & " ")
					SQL.Append("WHERE GUID_RingnummerAlias=" & FormatGUID(NZ(dr_ak.Item("GUID_RingnummerAlias"), "").ToString, Application.Database.OLEDBConnection, ",", True))
					Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
																		 SQL.ToString(),
																		 Application.Database.CommandTimeOut,
																		 Application.Database.OLEDBTransaction, True)
				Else
					' Case 3: neither side is the first ring. A new main ring turns the row into
					' first ring to old main ring. If only the alias ring is new, just the main
					' side is set to the first ring, and if both were seen the row stays as is.
					' Example: with A first, rows B to C and then B to D become A to B and A to D.
					strZentraleNachverschoben = NZ(dr_ak.Item("Zentrale"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Ringserie"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Ringnummer"), "").ToString.Trim.ToUpper
					strRingnummerAliasKey = NZ(dr_ak.Item("Alias_Zentrale"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Alias_Ringserie"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Alias_Ringnummer"), "").ToString.Trim.ToUpper

					If Not lst_ZentralenBearbeitet.Contains(strZentraleNachverschoben) Then
						lst_ZentralenBearbeitet.Add(strZentraleNachverschoben)

						SQL.Clear()
						SQL.Append("UPDATE tblRingnummerAlias SET ")
						SQL.Append("Zentrale=" & FormatValue(rngFirstZentrale, True, True, "", Nothing, False, False, False) & ",Ringserie=" & FormatValue(rngFirstRingserie, True, True, "", Nothing, False, False, False) & ",Ringnummer=" & FormatValue(rngFirstRingnummer, True, True, "", Nothing, False, False, False) & ",")
						SQL.Append("Alias_Zentrale=" & FormatValue(NZ(dr_ak.Item("Zentrale"), "").ToString.Trim.ToUpper, True, True, "", Nothing, False, False, False) & ",Alias_Ringserie=" & FormatValue(NZ(dr_ak.Item("Ringserie"), "").ToString.Trim.ToUpper, True, True, "", Nothing, False, False, False) & ",Alias_Ringnummer=" & FormatValue(NZ(dr_ak.Item("Ringnummer"), "").ToString.Trim.ToUpper, True, True, "", Nothing, False, False, False) & ",")
						SQL.Append("RNText=" & FormatValue(rngFirstZentrale & " " & rngFirstRingserie & " " & rngFirstRingnummer, True, True, "", Nothing, False, False, False) & ",")
						SQL.Append("ARNText=" & FormatValue(NZ(dr_ak.Item("Zentrale"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Ringserie"), "").ToString.Trim.ToUpper & " " & NZ(dr_ak.Item("Ringnummer"), "").ToString.Trim.ToUpper, True, True, "", Nothing, False, False, False) & " ")
						SQL.Append("WHERE GUID_RingnummerAlias=" & FormatGUID(NZ(dr_ak.Item("GUID_RingnummerAlias"), "").ToString, Application.Database.OLEDBConnection, ",", True))
						Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
																			 SQL.ToString(),
																			 Application.Database.CommandTimeOut,
																			 Application.Database.OLEDBTransaction, True)
					Else
						If Not lst_ZentralenBearbeitet.Contains(strRingnummerAliasKey) Then
							lst_ZentralenBearbeitet.Add(strRingnummerAliasKey)

							SQL.Clear()
							SQL.Append("UPDATE tblRingnummerAlias SET ")
							SQL.Append("Zentrale=" & FormatValue(rngFirstZentrale, True, True, "", Nothing, False, False, False) & ",Ringserie=" & FormatValue(rngFirstRingserie, True, True, "", Nothing, False, False, False) & ",Ringnummer=" & FormatValue(rngFirstRingnummer, True, True, "", Nothing, False, False, False) & ",")
							SQL.Append("RNText=" & FormatValue(rngFirstZentrale & " " & rngFirstRingserie & " " & rngFirstRingnummer, True, True, "", Nothing, False, False, False) & " ")
							SQL.Append("WHERE GUID_RingnummerAlias=" & FormatGUID(NZ(dr_ak.Item("GUID_RingnummerAlias"), "").ToString, Application.Database.OLEDBConnection, ",", True))
							Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
																				 SQL.ToString(),
																				 Application.Database.CommandTimeOut,
																				 Application.Database.OLEDBTransaction, True)
						Else
							'Dieser Alias wurde bereits von einem anderen Datensatz bearbeitet -> Alle Anderungen gehen vom Datensatz "Parallel=X" aus, und gelten auch für alle anderen Aliase (X=Parallel sowie Y=X)
						End If
					End If
				End If
			End If
		Next

		'Aliase, die auf sich selbst verweisen, entfernen
		SQL.Clear()
		' Entered aliases whose two sides are equal are deleted across the whole table, not only
		' for this ring.
		SQL.Append("DELETE FROM tblRingnummerAlias ")
		SQL.Append("WHERE Zentrale=Alias_Zentrale AND Ringserie=Alias_Ringserie AND Ringnummer=Alias_Ringnummer AND ID_AliasTyp=" & CInt(eAliasTyp.EingetraeneAlias))
		Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
																			 SQL.ToString(),
																			 Application.Database.CommandTimeOut,
																			 Application.Database.OLEDBTransaction, True)

		'Update Ringnummern
		For Each strUpdateRingnummer As String In GUIDs.Querys
			SQL.Clear()
			SQL.Append("UPDATE tblDaten SET Zentrale='" & rngFirstZentrale.Replace("'", "''") & "', Ringserie='" & rngFirstRingserie.Replace("'", "''") & "', ")
			SQL.Append("Ringnummer='" & rngFirstRingnummer.Replace("'", "''") & "', RingnummerText='" & (rngFirstZentrale & " " & rngFirstRingserie & " " & rngFirstRingnummer).Replace("'", "''") & "', ")
			SQL.Append("Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, True) & " ")
			SQL.Append("WHERE GUID_Daten IN (" & strUpdateRingnummer & ") ")

			Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
																 SQL.ToString(),
																 Application.Database.CommandTimeOut,
																 Application.Database.OLEDBTransaction, True)
		Next

		GUIDs.Clear()


		'Ringverwendungstyp entsprechend dem an diesem Ort beringter Ring setzen
		If bln_mitSchlupf Then
			SQL.Clear()
			SQL.Append("UPDATE tblRinge SET ID_Ringverwendung=" & CInt(eRingverwendung.Verwendet) & " ")
			SQL.Append("WHERE GUID_Ringserie IN (SELECT GUID_Ringserie FROM tblRingserien WHERE ")
			SQL.Append("tblRingserien.Zentrale=" & FormatValue(rngFirstZentrale, True, True, "", Nothing, False, False, False) & " AND tblRingserien.Ringserie=" & FormatValue(rngFirstRingserie, True, True, "", Nothing, False, False, False) & ") ")
			SQL.Append("AND tblRinge.Ringnummer=" & FormatValue(rngFirstRingnummer, True, True, "", Nothing, False, False, False) & " AND (ID_Ringverwendung <> " & CInt(eRingverwendung.Verwendet) & " OR ID_Ringverwendung IS NULL)")

			Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
																 SQL.ToString(),
																 Application.Database.CommandTimeOut,
																 Application.Database.OLEDBTransaction, True)
		Else
			'Ring-Typzurücksetzung
			SQL.Clear()
			SQL.Append("UPDATE tblRinge SET ID_Ringverwendung=0 ")
			SQL.Append("WHERE GUID_Ringserie IN (SELECT GUID_Ringserie FROM tblRingserien WHERE ")
			SQL.Append("tblRingserien.Zentrale=" & FormatValue(rngFirstZentrale, True, True, "", Nothing, False, False, False) & " AND tblRingserien.Ringserie=" & FormatValue(rngFirstRingserie, True, True, "", Nothing, False, False, False) & ") ")
			SQL.Append("AND tblRinge.Ringnummer=" & FormatValue(rngFirstRingnummer, True, True, "", Nothing, False, False, False) & " AND ID_Ringverwendung = " & CInt(eRingverwendung.Verwendet))
			Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
																 SQL.ToString(),
																 Application.Database.CommandTimeOut,
																 Application.Database.OLEDBTransaction, True)
		End If


		' Rings on the alias side of an entered or LetzteNachverschiebungParallel alias of the
		' first ring are marked Verwendet as well, whatever bln_mitSchlupf is.
		SQL.Clear()
		SQL.Append("UPDATE tblRinge SET ID_Ringverwendung=" & CInt(eRingverwendung.Verwendet) & " ")
		SQL.Append("WHERE GUID_Ring IN (")
		SQL.Append("SELECT GUID_Ring FROM tblRinge ")
		SQL.Append("INNER JOIN tblRingserien ON tblRinge.GUID_Ringserie = tblRingserien.GUID_Ringserie ")
		SQL.Append("INNER JOIN tblRingnummerAlias ON tblRingserien.Zentrale = tblRingnummerAlias.Alias_Zentrale AND tblRingserien.Ringserie = tblRingnummerAlias.Alias_Ringserie AND tblRinge.Ringnummer = tblRingnummerAlias.Alias_Ringnummer ")
		SQL.Append("WHERE ")
		SQL.Append("(ID_Ringverwendung <> " & CInt(eRingverwendung.Verwendet) & " OR ID_Ringverwendung IS NULL) AND tblRingnummerAlias.Zentrale=" & FormatValue(rngFirstZentrale, True, True, "", Nothing, False, False, False) & " AND tblRingnummerAlias.Ringserie=" & FormatValue(rngFirstRingserie, True, True, "", Nothing, False, False, False) & " AND tblRingnummerAlias.Ringnummer=" & FormatValue(rngFirstRingnummer, True, True, "", Nothing, False, False, False) & " AND ID_AliasTyp IN (" & CInt(eAliasTyp.EingetraeneAlias) & "," & CInt(eAliasTyp.LetzteNachverschiebungParallel) & "))")
		Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
															 SQL.ToString(),
															 Application.Database.CommandTimeOut,
															 Application.Database.OLEDBTransaction, True)

		Return True
	End Function

	''' <summary>
	''' Returns alias rows of unlocked records whose RingnummerText is in the list, limited to three
	''' alias types and to rows with a Zentrale, in record date order. That order decides which
	''' alias row wins in the re-pointing pass. Returns Nothing when the query fails.
	''' </summary>
	Private Function GetDataTableAlias(RingnummernInSQL As String) As DataTable
		Dim SQL As New StringBuilder
		Dim ds As DataSet

		SQL.Append("SELECT tblRingnummerAlias.* FROM tblDaten ")
		SQL.Append("INNER JOIN tblRingnummerAlias ON tblDaten.GUID_Daten=tblRingnummerAlias.GUID_Daten ")
		SQL.Append("LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
		SQL.Append("WHERE tblDaten.ID_AddIn=14 AND (tblLockStatus.ID_LockType=0 OR tblLockStatus.ID_LockType IS NULL) ")
		SQL.Append("AND tblDaten.RingnummerText IN (" & RingnummernInSQL & ") AND NOT tblRingnummerAlias.Zentrale IS NULL AND tblRingnummerAlias.ID_AliasTyp IN (" & CInt(eAliasTyp.LetzteNachverschiebungParallel) & "," & CInt(eAliasTyp.EingetraeneAlias) & "," & CInt(eAliasTyp.VerweisBeobachter) & ") ")
		SQL.Append("ORDER BY tblDaten.Datum ")

		ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
																 SQL.ToString(),
																 Application.Database.CommandTimeOut,
																 False,
																 Application.Database.OLEDBTransaction, True, 0)

		If ds Is Nothing Then Return Nothing

		Return ds.Tables(0)
	End Function

	''' <summary>
	''' Works through invalid records in batches of 5000 until none are left. The loop ends when
	''' the query returns no rows, or when a batch holds only rings already processed in this call
	''' (their records kept Flag_DataValid=0).
	''' </summary>
	Public Function UpdateZusatzDataNonValid(Optional ByVal ShowProgress As Boolean = False, Optional ByVal UpdateChangeDate As Boolean = True, Optional ByVal oProgress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing,
														  Optional ByVal WhereClause As String = "", Optional ByVal MaxItems As Integer = 0) As Boolean
		Dim ds As DataSet
		Dim SQL As New System.Text.StringBuilder
		Dim rc As Boolean = True

		Dim strItem As String
		Dim intDone As Integer = 0
		Dim c1 As Integer = 0
		Dim intCount As Integer
		Dim lst_BearbeiteteRingnummern As New List(Of String)
		Dim bln_NeueRingnummer As Boolean = False

		' WhereClause is pasted verbatim into both the count and the batch query, so it may
		' reference tblDaten and tblDatenZusatz columns. A count of zero skips all work.
		If WhereClause.Trim <> "" Then
			intCount = Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten",
																		 "tblDatenZusatz.Flag_DataValid=0 AND tblDaten.ID_AddIn=14 AND (" & WhereClause & ") AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
																		 Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
		Else
			intCount = Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten",
																		 "tblDatenZusatz.Flag_DataValid=0 AND tblDaten.ID_AddIn=14 AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
																		 Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
		End If
		If intCount = 0 Then Return True


		_IsCanceled = False

		Do
			If CancelRequested Then
				RaiseEvent LogAction("Datenpflege abgebrochen (Benutzerabbruch)")
				_IsCanceled = True
				Return True
			End If

			SQL.Clear()

			' Batch size 5000, applied through TOP for Access and SQL Server, LIMIT for SQLite and
			' ROWNUM for Oracle. Any other DBMS reads all matching rows at once.
			SQL.Append("SELECT ")
			Select Case Application.Database.DBMS
				Case eDBMS.eAccess, eDBMS.eSQLServer, eDBMS.eSQLServer
					SQL.Append("TOP (5000) ")
			End Select

			' Rows are not distinct, so a ring with many invalid records appears many times in one
			' batch.
			SQL.Append("tblDaten.Zentrale AS Zentrale, tblDaten.Ringserie AS Ringserie, tblDaten.Ringnummer AS Ringnummer ")
			SQL.Append("FROM tblDaten ")
			SQL.Append("INNER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
			SQL.Append("LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
			SQL.Append("WHERE tblDaten.ID_AddIn= 14 AND ")

			If (Not WhereClause.Trim = "") Then SQL.Append("(" & WhereClause & ") AND ")

			SQL.Append("tblDatenZusatz.Flag_DataValid=0 AND (tblLockStatus.ID_LockType=0 OR tblLockStatus.ID_Locktype IS NULL)")

			Select Case Application.Database.DBMS
				Case eDBMS.eSQLite
					SQL.Append(" LIMIT 5000")
				Case eDBMS.eOracle
					SQL.Append(" AND ROWNUM < 5001")
			End Select

			ds = Application.Database.GetDataset(SQL.ToString)

			If ds.Tables(0).Rows.Count = 0 Then Exit Do

			For Each dr As DataRow In ds.Tables(0).Rows

				If ShowProgress Then
					If oProgress.IsCancelClicked Then
						' A declined cancel clears IsCancelClicked and carries on; a confirmed one
						' closes the dialog and returns True.
						If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
							If Not oProgress Is Nothing Then oProgress.CloseProgress()
							_IsCanceled = True
							Return True
						Else
							oProgress.IsCancelClicked = False
						End If
					End If
				End If

				If ShowProgress Then
					intDone = intDone + 1
					' DoEvents runs on every 21st row, because intDone resets only after exceeding
					' 20. Progress still steps once per row, including rows skipped as duplicates.
					If intDone > 20 Then
						System.Windows.Forms.Application.DoEvents()
						intDone = 0
					End If
					oProgress.PerformStep()
				End If

				'Nur eindeutige Ringnummern bearbeiten; sämtliche Ringnummern werden gebündelt bearbeitet
				strItem = NZ(dr("Zentrale"), "").ToString.Trim & " " & NZ(dr("Ringserie"), "").ToString.Trim & " " & NZ(dr("Ringnummer"), "").ToString.Trim

				' strItem is trimmed but not upper-cased, so ring texts that differ only in case
				' are processed separately. The list spans all batches of this call.
				If lst_BearbeiteteRingnummern.Contains(strItem) Then
					Continue For
				End If

				' VB's And does not short-circuit, so every ring is processed even after a
				' failure. rc stays False once any ring has returned False.
				rc = rc And UpdateZusatzDataRingnummer(CStr(NZ(dr("Zentrale"), "")), CStr(NZ(dr("Ringserie"), "")), CStr(NZ(dr("Ringnummer"), "")))
				bln_NeueRingnummer = True
				lst_BearbeiteteRingnummern.Add(strItem)

				If _IsCanceled Then
					Return rc
				End If

				c1 = c1 + 1
				' MaxItems 0 disables the limit. The test comes after the increment, so with
				' MaxItems 10 the eleventh ring is processed before the method returns True.
				If MaxItems > 0 And c1 > MaxItems Then
					RaiseEvent LogAction("Datenpflege abgebrochen (Maximale Anzahl an Berechnungsdurchgängen erreicht)")
					_IsCanceled = True
					Return True
				End If
			Next


			' Lets the UI process messages once per batch, even when no progress dialog is shown.
			System.Windows.Forms.Application.DoEvents()

			SQL.Clear()
			' After each batch, entered aliases that point at themselves are removed across the
			' table, as in the ring method.
			SQL.Append("DELETE FROM tblRingnummerAlias WHERE GUID_RingnummerAlias IN (SELECT GUID_RingnummerAlias FROM tblRingnummerAlias ")
			SQL.Append("WHERE Zentrale=Alias_Zentrale AND Ringserie=Alias_Ringserie AND Ringnummer=Alias_Ringnummer AND ID_AliasTyp=" & CInt(eAliasTyp.EingetraeneAlias) & ")")

			Application.NetObjects.Access.Execute(
				Application.Database.OLEDBConnection,
				SQL.ToString(),
				Application.Database.CommandTimeOut,
				Application.Database.OLEDBTransaction, True)

			' c1 is the running total over all batches of this call.
			RaiseEvent LogAction("Datenpflege: DoWork_BirdBase (" & c1 & " Ringnummern bearbeitet)")
			If Not bln_NeueRingnummer Then Exit Do
			bln_NeueRingnummer = False
		Loop
		Return rc
	End Function


	''' <summary>
	''' Uses the same batch scheme as UpdateZusatzDataNonValid, but for Flag_DruckstatusValid, with
	''' batches of 1000, banding rows excluded, and no alias cleanup between batches. A ring whose
	''' print run returns early keeps its flags at 0. The ring list then skips it, and a batch
	''' holding only such rings ends the loop.
	''' </summary>
	Public Function UpdateDruckstatusNonValid(Optional ByVal ShowProgress As Boolean = False, Optional ByVal UpdateChangeDate As Boolean = True, Optional ByVal oProgress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing,
														  Optional ByVal WhereClause As String = "", Optional ByVal MaxItems As Integer = 0) As Boolean
		Dim ds As DataSet
		Dim SQL As New System.Text.StringBuilder
		Dim rc As Boolean = True

		Dim strItem As String
		Dim intDone As Integer = 0
		Dim c1 As Integer = 0
		Dim lst_BearbeiteteRingnummern As New List(Of String)
		Dim bln_NeueRingnummer As Boolean = False

		If WhereClause.Trim <> "" Then
			If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten",
																		 "tblDatenZusatz.Flag_DruckstatusValid=0 AND tblDaten.ID_Fundtyp <> " & CInt(eFundTyp.Beringung) & " AND tblDaten.ID_AddIn=14 AND (" & WhereClause & ") AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
																		 Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then Return True
		Else
			If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten",
																		 "tblDatenZusatz.Flag_DruckstatusValid=0 AND tblDaten.ID_Fundtyp <> " & CInt(eFundTyp.Beringung) & " AND tblDaten.ID_AddIn=14 AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
																		 Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then Return True
		End If

		_IsCanceled = False

		Do
			If CancelRequested Then
				RaiseEvent LogAction("Datenpflege abgebrochen (Benutzerabbruch)")
				_IsCanceled = True
				Return True
			End If

			SQL.Clear()
			SQL.Append("SELECT ")
			Select Case Application.Database.DBMS
				Case eDBMS.eAccess, eDBMS.eSQLServer, eDBMS.eSQLServer
					SQL.Append("TOP (1000) ")
			End Select

			SQL.Append("tblDaten.Zentrale AS Zentrale, tblDaten.Ringserie AS Ringserie, tblDaten.Ringnummer AS Ringnummer ")
			SQL.Append("FROM tblDaten ")
			SQL.Append("INNER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
			SQL.Append("LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
			SQL.Append("WHERE ")
			SQL.Append("tblDaten.ID_AddIn = 14 AND tblDaten.ID_Fundtyp <> " & CInt(eFundTyp.Beringung) & " AND ")
			If (Not WhereClause.Trim = "") Then SQL.Append("(" & WhereClause & ") AND ")
			' Records with Zentrale 'ZZZ' are left out of the batch query, though the preliminary
			' count includes them. If only such records are invalid, the first batch is empty and
			' the method returns True.
			SQL.Append("tblDaten.Zentrale <> 'ZZZ' AND tblDatenZusatz.Flag_DruckstatusValid = 0 AND ")
			SQL.Append("(tblLockStatus.ID_Locktype=0 OR tblLockStatus.ID_Locktype IS NULL)")

			Select Case Application.Database.DBMS
				Case eDBMS.eSQLite
					SQL.Append(" LIMIT 1000")
				Case eDBMS.eOracle
					SQL.Append(" AND ROWNUM < 1001")
			End Select

			ds = Application.Database.GetDataset(SQL.ToString)

			If ds.Tables(0).Rows.Count = 0 Then Exit Do

			For Each dr As DataRow In ds.Tables(0).Rows

				If ShowProgress Then
					If oProgress.IsCancelClicked Then
						If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
							If Not oProgress Is Nothing Then oProgress.CloseProgress()
							_IsCanceled = True
							Return True
						Else
							oProgress.IsCancelClicked = False
						End If
					End If
				End If

				If ShowProgress Then
					intDone = intDone + 1
					If intDone > 20 Then
						System.Windows.Forms.Application.DoEvents()
						intDone = 0
					End If
					oProgress.PerformStep()
				End If

				'Nur eindeutige Ringnummern bearbeiten; sämtliche Ringnummern werden gebündelt bearbeitet
				strItem = NZ(dr("Zentrale"), "").ToString.Trim & " " & NZ(dr("Ringserie"), "").ToString.Trim & " " & NZ(dr("Ringnummer"), "").ToString.Trim

				If lst_BearbeiteteRingnummern.Contains(strItem) Then
					Continue For
				End If

				' Each distinct ring goes to UpdateDruckstatusRingnummer, which rebuilds letters
				' for all records of that ring, not only the invalid ones.
				rc = rc And UpdateDruckstatusRingnummer(CStr(NZ(dr("Zentrale"), "")), CStr(NZ(dr("Ringserie"), "")), CStr(NZ(dr("Ringnummer"), "")))
				bln_NeueRingnummer = True
				lst_BearbeiteteRingnummern.Add(strItem)

				If _IsCanceled Then
					Return rc
				End If

				c1 = c1 + 1
				If MaxItems > 0 And c1 > MaxItems Then
					RaiseEvent LogAction("Datenpflege abgebrochen (Maximale Anzahl an Berechnungsdurchgängen erreicht)")
					_IsCanceled = True
					Return True
				End If
			Next

			' c1 is the running total over all batches of this call.
			RaiseEvent LogAction("Datenpflege: DoWork_BirdBase_Druckstatus (" & c1 & " Ringnummern bearbeitet)")
			If Not bln_NeueRingnummer Then Exit Do
			bln_NeueRingnummer = False
		Loop
		Return rc
	End Function

#Region "Flugstreckenberechnungen"
	Private Function GetGeburtsZeitpunkt(Beringungsdatum As Date, Geburtszeitpunkt As String, ID_Alter As Integer) As Date
		Dim dat_get As Date
		If Geburtszeitpunkt.Trim = "" Or ID_Alter = 0 Then
			Return Nothing
		Else
			If Not IsDate(Geburtszeitpunkt & "2000") Then
				Return Nothing
			Else
				dat_get = CDate(Geburtszeitpunkt & "2000")

				Select Case ID_Alter
					Case eAlter.Mauser, eAlter.KeineAngabe, eAlter.Juvenil, eAlter.RufusNestling, eAlter.ThreeWeekOld 'Noch nicht geflügelt
						If Beringungsdatum.Month < 6 Then
							Return New Date(Year(Beringungsdatum) - 1, dat_get.Month, dat_get.Day)
						Else
							If Month(Beringungsdatum) > 5 Then
								Return New Date(Year(Beringungsdatum) - 1, dat_get.Month, dat_get.Day)
							End If
						End If
					Case eAlter.FirstYear, eAlter.SecondYear, eAlter.ThirdYear, eAlter.FourthYear, eAlter.Flugjungvogel, eAlter.Kummervogel 'geflügelt
						If Beringungsdatum.Month < 6 Then
							Return New Date(Year(Beringungsdatum) - 1, dat_get.Month, dat_get.Day)
						Else
							If Month(Beringungsdatum) > 5 Then
								Return New Date(Year(Beringungsdatum), dat_get.Month, dat_get.Day)
							End If
						End If
					Case eAlter.UnknownPlumageEuringCode, eAlter.JuvenilePlumageEuringCode 'Aus praktischen Gründen nicht zur Rückrechnung verwenden
						Return Nothing
					Case Else
						Return Nothing
				End Select

				Return Nothing
			End If
		End If
	End Function

	''' <summary>
	''' Returns the span between two dates as a year, month and day text, each part padded to two
	''' digits. Time of day is dropped, and the argument order does not matter. Example: 1 year, 2
	''' months and 5 days gives "010205". A year count of 100 or more yields three digits.
	''' </summary>
	Private Function GetZeitDifferenz(Date1 As Date, Date2 As Date) As String
		Dim dtSmall As Date
		Dim dtBig As Date

		Date1 = New Date(Date1.Year, Date1.Month, Date1.Day)
		Date2 = New Date(Date2.Year, Date2.Month, Date2.Day)

		If Date1 < Date2 Then
			dtSmall = Date1
			dtBig = Date2
		Else
			dtSmall = Date2
			dtBig = Date1
		End If

		Dim Tag As Integer
		Dim Monat As Integer
		Dim Jahr As Integer

		' DateDiff by year counts calendar-year boundaries, so the count is reduced by one when
		' adding it overshoots; months are handled the same way. Example: day 20 of month 12 to
		' day 10 of month 1 of the next year gives 0 years, 0 months, 21 days, that is "000021".
		Jahr = CInt(Math.Abs(DateDiff(DateInterval.Year, dtSmall, dtBig)))
		If DateAdd(DateInterval.Year, Jahr, dtSmall) > dtBig Then
			Jahr = Jahr - 1
		End If
		dtSmall = DateAdd(DateInterval.Year, Jahr, dtSmall)

		Monat = CInt(Math.Abs(DateDiff(DateInterval.Month, dtSmall, dtBig)))
		If DateAdd(DateInterval.Month, Monat, dtSmall) > dtBig Then
			Monat = Monat - 1
		End If
		dtSmall = DateAdd(DateInterval.Month, Monat, dtSmall)

		Tag = CInt(Math.Abs(DateDiff(DateInterval.Day, dtSmall, dtBig)))

		Dim strTag As String = Tag.ToString
		Dim strMonat As String = Monat.ToString
		Dim strJahr As String = Jahr.ToString

		If strTag.Length < 2 Then strTag = "0" & strTag
		If strMonat.Length < 2 Then strMonat = "0" & strMonat
		If strJahr.Length < 2 Then strJahr = "0" & strJahr

		Return strJahr & strMonat & strTag
	End Function

	''' <summary>
	''' Whole calendar days between the two dates, with time dropped and the result always
	''' non-negative. Example: 23:00 on one day to 01:00 the next gives 1.
	''' </summary>
	Private Function GetTageDifferenz(Date1 As Date, Date2 As Date) As Integer
		Date1 = New Date(Date1.Year, Date1.Month, Date1.Day)
		Date2 = New Date(Date2.Year, Date2.Month, Date2.Day)

		Return CInt(Math.Abs(DateDiff(DateInterval.Day, Date1, Date2)))
	End Function

	''' <summary>
	''' Direction text from GISFunctions for the angle between two points. An angle of exactly 0
	''' yields "-" instead.
	''' </summary>
	Private Function GetFlugrichtung(xStart As Double, yStart As Double, xEnde As Double, yEnde As Double) As String
		Dim Winkel As Double = Application.NetObjects.GISFunctions.GetAngle(xStart, yStart, xEnde, yEnde)
		If Winkel = 0 Then Return "-"
		Return Application.NetObjects.GISFunctions.GetDirectionText(Winkel, False)
	End Function

	''' <summary>
	''' One record whose ring differs from the first ring, with the alias type to use if a new alias
	''' row must be inserted for it.
	''' </summary>
	Private Structure udtUpdateRingnummer
		Public Zentrale As String
		Public Ringnummer As String
		Public Ringserie As String
		Public GUID_Daten As String
		Public ID_AliasTyp As Integer
	End Structure
#End Region

End Class
