' Downloads public, approved sighting records page by page from the Artenfinder REST service set
' in My.Settings.ArtenfinderURL and turns each JSON row into a clsREST_Artenfinder_Beobachtung.
' GetBeobachtungen drives everything: it logs in through CheckLoginData and builds the first page
' URL. For every page it first calls AddQSItems, which loads the quality-check history for each
' recorder uid into instance caches, and only then converts the rows and attaches the earliest
' decisive QS entry. Rows lacking stage or activity details trigger AddMappingItems, which fetches
' that single record as XML. The caches and the CancelRequested flag live on the instance, so
' repeated calls on one object reuse earlier QS and expert lookups.
Imports NORNERIO.Standard
Imports System.Web
Imports System.Web.Services

Public Class clsREST_Artenfinder

	'Momentan kein vollständiger Import. Das Ganze kann benötigt werden,
	'wenn es darum geht, die Arten-Experten den Beobachtungsdaten zuordnen zu können...

	Private _QSQuery_UIDs As New List(Of Integer)
	''' <summary>
	''' QS history per observation id, each list keyed and sorted by the entry's date and time;
	''' AddQSItems fills it and GetBeobachtungen reads it. Next to it, _QSQuery_UIDs holds the
	''' recorder uids whose QS list has already been requested, so each uid is fetched at most once
	''' per instance.
	''' </summary>
	Private _QSItems As New Dictionary(Of Integer, SortedList(Of DateTime, clsREST_Artenfinder_QSItem))

	''' <summary>
	''' Cache from expert uid to display name, so each expert is looked up once; an empty string is
	''' stored when the lookup was skipped or returned nothing.
	''' </summary>
	Private _Experten As New Dictionary(Of Integer, String)
	''' <summary>
	''' Set once any GetUserName call throws; from then on AddQSItems stores empty names for new
	''' experts instead of calling the user endpoint again.
	''' </summary>
	Private _GetUserName_HasNoRights As Boolean = False


	''' <summary>
	''' Stage ids the caller treats as known; an observation whose stage id is in this list but has
	''' no stage text does not get the extra per-record request in GetBeobachtungen.
	''' </summary>
	Public Property ValidIDs_Stadium() As New List(Of Integer)
	Public Property ValidIDs_Aktivitaet() As New List(Of Integer)

	Public Property Application As clsApplication
	Public Property Progress As Standard.Components.Forms.frmProgress = Nothing
	''' <summary>
	''' Polled between rows and pages; when set during GetBeobachtungen, it returns Nothing instead
	''' of the partial list. GetBeobachtungen and AddQSItems both clear it on entry.
	''' </summary>
	Public Property CancelRequested As Boolean = False


	Public Sub New(Application As clsApplication)
		Me.Application = Application
	End Sub


	''' <summary>
	''' Returns the token from the first row of the login response, or an empty string when there is
	''' no response or no row; every caller treats empty as a failed login and stops.
	''' </summary>
	Public Function CheckLoginData(LoginName$, PasswordSHA1$) As String
		Dim strURL$ = String.Format(My.Settings.ArtenfinderURL & "login?loginname={0}&password={1}", LoginName, PasswordSHA1)
		Dim dt As DataTable

		dt = Application.NetObjects.RESTFunctions.GetResponse_JSON(strURL)
		If dt Is Nothing Then Return ""
		If dt.Rows.Count = 0 Then Return ""

		Return dt.Rows(0)("token").ToString.Trim
	End Function

	''' <summary>
	''' Builds the first page URL with 100 records per page and the public area and approved status
	''' fixed. Artentyp 1 restricts to animals, 2 to non-animals, and any other value adds no
	''' filter.
	''' </summary>
	Private Function GetBeobachtungen_URL(Bundesland As Standard.BaseClasses.Enums.eBundeslaender, StartDatum As DateTime?, EndDatum As DateTime?, Artentyp As Integer) As String
		Dim strURL As New Text.StringBuilder

		strURL.Append(My.Settings.ArtenfinderURL & "sichtbeobachtungen?format=json&limit=100")

		strURL.Append("&bereich=oeffentlich")
		strURL.Append("&status=freigegeben")

		Select Case Artentyp
			Case 1
				strURL.Append("&is_animal=true")
			Case 2
				strURL.Append("&is_animal=false")
		End Select
		' Deutschland means no mandant filter; any other state adds its abbreviation.
		If Bundesland <> Standard.BaseClasses.Enums.eBundeslaender.Deutschland Then strURL.Append("&mandant=" & Standard.Components.clsGlobalFunctions.GetBundeslandKuerzel(Bundesland))

		If StartDatum.HasValue Then
			' Dates go out as day.month.four-digit year; a missing start or end date simply leaves
			' that bound open.
			If IsDate(StartDatum.Value) Then strURL.Append("&datum_von=" & StartDatum.Value.ToString("dd.MM.yyyy"))
		End If

		If EndDatum.HasValue Then
			If IsDate(EndDatum.Value) Then strURL.Append("&datum_bis=" & EndDatum.Value.ToString("dd.MM.yyyy"))
		End If

		Return strURL.ToString
	End Function

	''' <summary>
	''' A uid of 0 or less omits the uid filter, so the request covers QS entries of all recorders;
	''' each page holds up to 1000 entries.
	''' </summary>
	Private Function GetQS_URL(uid As Integer) As String
		Dim strURL As New Text.StringBuilder
		strURL.Append(My.Settings.ArtenfinderURL & "qs?format=json&limit=1000")
		If uid > 0 Then strURL.Append("&uid=" & (uid))

		Return strURL.ToString
	End Function

	''' <summary>
	''' Returns the kept observations, an empty list when login fails, or Nothing when
	''' CancelRequested is set during the download. MaxItems 0 means no limit.
	''' </summary>
	Public Function GetBeobachtungen(LoginName$, PasswordSHA1$,
			Optional Bundesland As Standard.BaseClasses.Enums.eBundeslaender = Standard.BaseClasses.Enums.eBundeslaender.Deutschland,
			Optional StartDatum As DateTime? = Nothing, Optional EndDatum As DateTime? = Nothing,
			Optional Artentyp As Integer = 0, Optional MaxItems As Integer = 0,
			Optional oProgress As Standard.Components.Forms.frmProgress = Nothing) As List(Of clsREST_Artenfinder_Beobachtung)

		Dim strURL$ = "", strReturn$ = ""
		Dim dt As DataTable
		Dim Results As New List(Of clsREST_Artenfinder_Beobachtung)
		Dim oBeobachtung As clsREST_Artenfinder_Beobachtung
		Dim Token$
		Dim Headers As New SortedList(Of String, String)
		Dim sAnzahl$ = ""

		Dim QSItems As New Dictionary(Of Integer, List(Of clsREST_Artenfinder_QSItem))
		Dim progresscount% = 0, qs_readed As Boolean = False

		Token = CheckLoginData(LoginName, PasswordSHA1)
		If Token.Trim = "" Then Return Results

		CancelRequested = False

		' Every page request in the loop below carries the login name and token as X-Auth headers.
		Headers.Add("X-Auth-User", LoginName)
		Headers.Add("X-Auth-Token", Token)

		strURL = GetBeobachtungen_URL(Bundesland, StartDatum, EndDatum, Artentyp)
		' Each call fills strReturn with the next page's URL, with a 60000 ms timeout; the loop
		' follows it until it comes back empty. A missing or empty page ends the download with
		' what was collected so far.
		Do
			strReturn = ""
			dt = Application.NetObjects.RESTFunctions.GetResponse_JSON(strURL, strReturn, , , 60000, , Headers, True)
			If dt Is Nothing Then Return Results
			If dt.Rows.Count = 0 Then Return Results
			If CancelRequested Then Return Nothing

			' QS data for the whole page is loaded before the rows are converted, because the
			' lookup further down reads _QSItems by observation id.
			AddQSItems(LoginName, PasswordSHA1, dt)

			For Each row As DataRow In dt.Rows
				Dim Status As String = Standard.Components.clsGlobalFunctions.NZ(row("status"), "").ToString.Trim.ToUpper

				' Only rows whose status reads Freigegeben, ignoring case and surrounding spaces,
				' are kept, even though the URL already asks for approved records.
				If Status = "Freigegeben".ToUpper Then
					'Wir schließen Nicht-freigegebene Items aus
				Else
					Continue For
				End If

				oBeobachtung = New clsREST_Artenfinder_Beobachtung
				With oBeobachtung
					.guid = Standard.Components.clsGlobalFunctions.NZ(row("guid"), "")
					' Numeric fields are only assigned when the text is a number, so missing or
					' malformed values leave the property at its default instead of failing the
					' conversion.
					If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(row("id"), "")) Then
						.id = Standard.Components.clsGlobalFunctions.NZ(row("id"), "")
					End If

					If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(row("art"), "")) Then
						.art = Standard.Components.clsGlobalFunctions.NZ(row("art"), "")
					End If

					.status = Standard.Components.clsGlobalFunctions.NZ(row("status"), "")

					' -1 marks an id the response did not supply; it steers the mapping check
					' below and is turned into 0 before the object is added.
					.id_stadium = -1
					.id_aktivitaet = -1
					.stadium = ""
					.aktivitaet = ""

					' Optional columns are checked with Columns.Contains because the table only
					' has the columns the service returned, and reading an absent column would
					' throw.
					If row.Table.Columns.Contains("stadium_id") Then
						If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(row("stadium_id"), "")) Then
							.id_stadium = Standard.Components.clsGlobalFunctions.NZ(row("stadium_id"), "")
						End If
					End If
					If row.Table.Columns.Contains("aktivitaet_id") Then
						If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(row("aktivitaet_id"), "")) Then
							.id_aktivitaet = Standard.Components.clsGlobalFunctions.NZ(row("aktivitaet_id"), "")
						End If
					End If

					If row.Table.Columns.Contains("stadium") Then
						.stadium = Standard.Components.clsGlobalFunctions.NZ(row("stadium"), "")
					End If
					If row.Table.Columns.Contains("aktivitaet") Then
						.aktivitaet = Standard.Components.clsGlobalFunctions.NZ(row("aktivitaet"), "")
					End If

					.bereich = Standard.Components.clsGlobalFunctions.NZ(row("bereich"), "")

					If row.Table.Columns.Contains("phaenogramm") Then
						Dim phaenogramm As String = Standard.Components.clsGlobalFunctions.NZ(row("phaenogramm"), "").ToString.Trim.ToLower
						' Flags accept 1, true, ja or wahr in any case; any other value leaves
						' them False.
						If phaenogramm = "1" OrElse phaenogramm = "true" OrElse phaenogramm = "ja" OrElse phaenogramm = "wahr" Then
							.phaenogramm = True
						End If
					End If

					'WIRD NICHT MEHR ZURÜCKGELIEFERT
					If row.Table.Columns.Contains("erfasser") Then
						.erfasser = Standard.Components.clsGlobalFunctions.NZ(row("erfasser"), "")
					End If
					If row.Table.Columns.Contains("uid") Then
						If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(row("uid"), "")) Then
							.erfasser_uid = Standard.Components.clsGlobalFunctions.NZ(row("uid"), "")
						End If
					End If

					sAnzahl = Standard.Components.clsGlobalFunctions.NZ(row("anzahl"), "")
					' Strips the CDATA opening marker and double closing brackets the service can
					' wrap around free text; remarks and expert text below get the same clean-up.
					sAnzahl = sAnzahl.Replace("<![CDATA[", "").Replace("]]", "").Trim
					.anzahl = sAnzahl

					If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(row("lat"), "")) Then
						' The decimal point is swapped for a comma before CDbl_DE parses it, so
						' 51.5 becomes 51,5 and reads as 51.5 under German number rules.
						.lat = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(row("lat").ToString.Replace(".", ","), ""))
					End If
					If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(row("lon"), "")) Then
						.lon = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(row("lon").ToString.Replace(".", ","), ""))
					End If

					If row.Table.Columns.Contains("is_rasterized") Then
						Dim val As String = Standard.Components.clsGlobalFunctions.NZ(row("is_rasterized"), "").ToString.Trim.ToLower
						If val = "1" OrElse val = "true" OrElse val = "ja" OrElse val = "wahr" Then
							.is_rasterized = True
						End If
					End If

					If row.Table.Columns.Contains("sensibel") Then
						Dim val As String = Standard.Components.clsGlobalFunctions.NZ(row("sensibel"), "").ToString.Trim.ToLower
						If val = "1" OrElse val = "true" OrElse val = "ja" OrElse val = "wahr" Then
							.sensibel = True
						End If
					End If

					If IsDate(Standard.Components.clsGlobalFunctions.NZ(row("datum"), "")) Then
						.datum = Standard.Components.clsGlobalFunctions.NZ(row("datum"), "")
					End If

					.titel_deutsch = Standard.Components.clsGlobalFunctions.NZ(row("titel_deutsch"), "")
					.titel_wissenschaftlich = Standard.Components.clsGlobalFunctions.NZ(row("titel_wissenschaftlich"), "")

					If row.Table.Columns.Contains("bemerkung") Then
						sAnzahl = Standard.Components.clsGlobalFunctions.NZ(row("bemerkung"), "")
						sAnzahl = sAnzahl.Replace("<![CDATA[", "").Replace("]]", "").Trim
						.bemerkung = sAnzahl
					End If
					If row.Table.Columns.Contains("bemerkung_experte") Then
						sAnzahl = Standard.Components.clsGlobalFunctions.NZ(row("bemerkung_experte"), "")
						sAnzahl = sAnzahl.Replace("<![CDATA[", "").Replace("]]", "").Trim
						.bemerkung_experte = sAnzahl
					End If
					If row.Table.Columns.Contains("experte") Then
						sAnzahl = Standard.Components.clsGlobalFunctions.NZ(row("experte"), "")
						sAnzahl = sAnzahl.Replace("<![CDATA[", "").Replace("]]", "").Trim
						.experte = sAnzahl
					End If

					If row.Table.Columns.Contains("foto") Then
						.foto = Standard.Components.clsGlobalFunctions.NZ(row("foto"), "")
					End If
					If row.Table.Columns.Contains("foto_2") Then
						.foto_2 = Standard.Components.clsGlobalFunctions.NZ(row("foto_2"), "")
					End If
					If row.Table.Columns.Contains("foto_3") Then
						.foto_3 = Standard.Components.clsGlobalFunctions.NZ(row("foto_3"), "")
					End If
					If row.Table.Columns.Contains("biotopfoto") Then
						.biotopfoto = Standard.Components.clsGlobalFunctions.NZ(row("biotopfoto"), "")
					End If
					If row.Table.Columns.Contains("audio") Then
						.audio = Standard.Components.clsGlobalFunctions.NZ(row("audio"), "")
					End If

					'Falls es einen Status in QS gibt...
					If _QSItems.ContainsKey(.id) Then
						For Each kvp As KeyValuePair(Of DateTime, clsREST_Artenfinder_QSItem) In _QSItems(.id)
							If kvp.Value.status_aenderung.Trim.ToLower.Contains("freigegeben") Then

								.qs_geprueft_am = kvp.Value.datum
								.qs_experte_uid = kvp.Value.experte_uid
								.qs_status = kvp.Value.status_aenderung
								.qs_experte = kvp.Value.experte_name
								Exit For
							ElseIf kvp.Value.status_aenderung.Trim.ToLower.Contains("hinweis") Then

								.qs_geprueft_am = kvp.Value.datum
								.qs_experte_uid = kvp.Value.experte_uid
								.qs_status = kvp.Value.status_aenderung
								.qs_experte = kvp.Value.experte_name
								Exit For
							ElseIf kvp.Value.status_aenderung.Trim.ToLower.Contains("abgelehnt") Then

								.qs_geprueft_am = kvp.Value.datum
								.qs_experte_uid = kvp.Value.experte_uid
								.qs_status = kvp.Value.status_aenderung
								.qs_experte = kvp.Value.experte_name
								Exit For
							End If
						Next
					End If

					'Wir haben leider nicht bei jedem Datensatz eine Beobachtungs-ID.
					Dim NeedsMapping As Boolean = False
					' An extra per-record request is needed when an id is present without text and
					' is not listed as valid, or when both id and text are missing. Example:
					' id_stadium 3 with empty stadium text and 3 not in ValidIDs_Stadium triggers
					' it; with 3 in the list it does not.
					If .id_aktivitaet > 0 AndAlso .aktivitaet.Trim = "" Then
						If Not ValidIDs_Aktivitaet.Contains(.id_aktivitaet) Then
							NeedsMapping = True
						End If
					End If
					If .id_stadium > 0 AndAlso .stadium.Trim = "" Then
						If Not ValidIDs_Stadium.Contains(.id_stadium) Then
							NeedsMapping = True
						End If
					End If

					'Wir wollen erst einmal alle Felder füllen
					If .id_aktivitaet < 1 AndAlso .aktivitaet.Trim = "" Then
						NeedsMapping = True
					End If
					If .id_stadium < 1 AndAlso .stadium.Trim = "" Then
						NeedsMapping = True
					End If

					If NeedsMapping Then
						AddMappingItems(LoginName, PasswordSHA1, oBeobachtung)
					End If

					' Ids still at -1 after the mapping attempt become 0 for consumers.
					If .id_aktivitaet < 0 Then .id_aktivitaet = 0
					If .id_stadium < 0 Then .id_stadium = 0

				End With

				Results.Add(oBeobachtung)
				If CancelRequested Then Return Nothing

				' Clearing strReturn makes the outer loop stop after this page once MaxItems
				' records are collected.
				If MaxItems > 0 AndAlso Results.Count >= MaxItems Then
					strReturn = ""
					Exit For
				End If

				progresscount += 1
				' Every fifth kept row updates the progress footer and pumps the message loop so
				' the form can repaint and react while the download runs.
				If progresscount >= 5 Then
					If oProgress IsNot Nothing Then
						oProgress.IsShowFooterText = True
						oProgress.FooterText = Results.Count & " Beobachtungen heruntergeladen"
					End If
					System.Windows.Forms.Application.DoEvents()
					progresscount = 0
				End If
			Next


			If oProgress IsNot Nothing Then
				oProgress.IsShowFooterText = True
				oProgress.FooterText = Results.Count & " Beobachtungen heruntergeladen"
			End If
			System.Windows.Forms.Application.DoEvents()
			If strReturn.Trim = "" Then Exit Do
			strURL = strReturn
		Loop
		' The footer is hidden once all pages are processed.
		If oProgress IsNot Nothing Then oProgress.IsShowFooterText = False
		System.Windows.Forms.Application.DoEvents()

		Return Results
	End Function

	''' <summary>
	''' Fetches one observation by id as XML and fills in stage and activity. Records with id 0 are
	''' skipped, and each call logs in again to get a token.
	''' </summary>
	Private Sub AddMappingItems(LoginName$, PasswordSHA1$, ByRef oBeobachtung As clsREST_Artenfinder_Beobachtung)
		Dim Token$
		Dim Headers As New SortedList(Of String, String)
		Dim strURL$
		Dim xmlDoc As Xml.XmlDocument
		Dim val$ = ""

		If oBeobachtung.id = 0 Then Exit Sub

		Token = CheckLoginData(LoginName, PasswordSHA1)
		If Token.Trim = "" Then Exit Sub

		Headers.Add("X-Auth-User", LoginName)
		Headers.Add("X-Auth-Token", Token)

		strURL = String.Format(My.Settings.ArtenfinderURL & "sichtbeobachtungen/{0}?format=xml", oBeobachtung.id)
		xmlDoc = Application.NetObjects.RESTFunctions.GetResponse_XML(strURL, "GET", "", 60000, "application/xml", Headers)
		If xmlDoc Is Nothing Then Exit Sub

		' Text fields take whatever the XML holds, empty values included, while the ids only
		' change when the returned value is numeric.
		oBeobachtung.stadium = Standard.Components.clsGlobalFunctions.GetXMLChildValue(Standard.Components.clsGlobalFunctions.GetFirstXmlNode(xmlDoc, "xml"), "stadium")
		oBeobachtung.aktivitaet = Standard.Components.clsGlobalFunctions.GetXMLChildValue(Standard.Components.clsGlobalFunctions.GetFirstXmlNode(xmlDoc, "xml"), "aktivitaet")

		val = Standard.Components.clsGlobalFunctions.GetXMLChildValue(Standard.Components.clsGlobalFunctions.GetFirstXmlNode(xmlDoc, "xml"), "stadium_id")

		If Standard.BaseClasses.clsGlobalFunctions.IsNumber(val.Trim) Then
			oBeobachtung.id_stadium = val.Trim
		End If
		val = Standard.Components.clsGlobalFunctions.GetXMLChildValue(Standard.Components.clsGlobalFunctions.GetFirstXmlNode(xmlDoc, "xml"), "aktivitaet_id")
		If Standard.BaseClasses.clsGlobalFunctions.IsNumber(val.Trim) Then
			oBeobachtung.id_aktivitaet = val.Trim
		End If

	End Sub

	''' <summary>
	''' For each row of a page, loads the QS history of the row's recorder uid unless it was already
	''' requested, following page links, and stores each entry under its observation id. Entries
	''' without a numeric id or with an unparsable date and time are skipped, and a second entry
	''' with the same timestamp for one observation is dropped.
	''' </summary>
	Private Sub AddQSItems(LoginName$, PasswordSHA1$, oDatatable As DataTable)
		Dim strURL$ = "", strReturn$ = ""
		Dim dt As DataTable
		Dim Token$
		Dim Headers As New SortedList(Of String, String)
		Dim uid As Integer = 0
		Dim BeobachtungID As Integer = 0
		Dim QSItem As New clsREST_Artenfinder_QSItem

		Token = CheckLoginData(LoginName, PasswordSHA1)
		If Token.Trim = "" Then Return

		CancelRequested = False

		Headers.Add("X-Auth-User", LoginName)
		Headers.Add("X-Auth-Token", Token)

		For Each row As DataRow In oDatatable.Rows
			If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(row("uid"), "")) Then
				uid = Standard.Components.clsGlobalFunctions.NZ(row("uid"), "")
			End If
			If _QSQuery_UIDs.Contains(uid) Then

			Else
				strURL = GetQS_URL(uid)
				' The uid is recorded before its pages are fetched, so an empty or failed response
				' is not retried on later pages or calls.
				_QSQuery_UIDs.Add(uid)

				System.Windows.Forms.Application.DoEvents()

				Do
					strReturn = ""
					dt = Application.NetObjects.RESTFunctions.GetResponse_JSON(strURL, strReturn, , , 60000, , Headers, True)

					If dt Is Nothing Then Exit Do
					If dt.Rows.Count = 0 Then Exit Do
					' A cancel stops all further QS loading for this page while keeping the
					' entries gathered so far.
					If CancelRequested Then Return

					System.Windows.Forms.Application.DoEvents()

					For Each row1 As DataRow In dt.Rows
						BeobachtungID = 0

						If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(row1("id"), "")) Then
							BeobachtungID = Standard.Components.clsGlobalFunctions.NZ(row1("id"), "")
						End If
						If BeobachtungID = 0 Then Continue For

						' Date and time columns are joined with a space and must parse together,
						' because the combined value becomes the sort key of the observation's
						' history.
						If Not IsDate(Standard.Components.clsGlobalFunctions.NZ(row1("datum"), "") & " " & Standard.Components.clsGlobalFunctions.NZ(row1("uhrzeit"), "")) Then
							Continue For
						End If
						QSItem = New clsREST_Artenfinder_QSItem
						With QSItem
							.datum = Standard.Components.clsGlobalFunctions.NZ(row1("datum"), "") & " " & Standard.Components.clsGlobalFunctions.NZ(row1("uhrzeit"), "")

							If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(row1("experte_uid"), "")) Then
								.experte_uid = Standard.Components.clsGlobalFunctions.NZ(row1("experte_uid"), "")
							End If

							.status_aenderung = Standard.Components.clsGlobalFunctions.NZ(row1("status_aenderung"), "")
						End With

						' Names come through the _Experten cache; a uid of 0 leaves experte_name
						' unset.
						If QSItem.experte_uid > 0 Then
							If Not _Experten.ContainsKey(QSItem.experte_uid) Then
								If _GetUserName_HasNoRights Then
									_Experten.Add(QSItem.experte_uid, "")
								Else
									_Experten.Add(QSItem.experte_uid, GetUserName(LoginName, PasswordSHA1, QSItem.experte_uid))
								End If
							End If
							QSItem.experte_name = _Experten(QSItem.experte_uid)
						End If

						If Not _QSItems.ContainsKey(BeobachtungID) Then
							_QSItems.Add(BeobachtungID, New SortedList(Of DateTime, clsREST_Artenfinder_QSItem))
						End If
						If Not _QSItems(BeobachtungID).ContainsKey(QSItem.datum) Then
							_QSItems(BeobachtungID).Add(QSItem.datum, QSItem)
						End If

					Next

					If strReturn.Trim = "" Then Exit Do
					strURL = strReturn
				Loop
			End If

		Next

	End Sub

	''' <summary>
	''' Returns the surname and first name joined by a comma and space, or empty for uid 0, no
	''' response or no row. Any exception sets _GetUserName_HasNoRights so AddQSItems stops asking.
	''' This request sends no auth headers.
	''' </summary>
	Private Function GetUserName(LoginName$, PasswordSHA1$, uid As Integer) As String
		Dim strURL$
		Dim dt As DataTable

		If uid = 0 Then Return ""
		strURL = String.Format(My.Settings.ArtenfinderURL & "nutzer/{0}", uid)

		Try
			dt = Application.NetObjects.RESTFunctions.GetResponse_JSON(strURL)
			If dt Is Nothing Then Return ""
			If dt.Rows.Count = 0 Then Return ""

			Return Standard.Components.clsGlobalFunctions.NZ(dt.Rows(0)("nachname"), "") & ", " & Standard.Components.clsGlobalFunctions.NZ(dt.Rows(0)("vorname"), "")
		Catch ex As Exception
			_GetUserName_HasNoRights = True
			Return ""
		End Try
	End Function

	''' <summary>
	''' Looks up the species group for a scientific name through the name_regexp_ci filter with
	''' limit 1, so only the first returned row's artengruppe counts. Blank input returns empty
	''' without a request, and the name is inserted into the URL as given.
	''' </summary>
	Public Function GetArtengruppe(Art_Wissenschaftlich As String) As String
		Dim strURL$
		Dim dt As DataTable
		Dim Token$

		If Art_Wissenschaftlich.Trim = "" Then Return ""

		strURL = $"{My.Settings.ArtenfinderURL}arten?name_regexp_ci={Art_Wissenschaftlich}&limit=1"

		dt = Application.NetObjects.RESTFunctions.GetResponse_JSON(strURL, , , , 60000, , , True)
		If dt Is Nothing Then Return ""
		If dt.Rows.Count = 0 Then Return ""

		Return Standard.Components.clsGlobalFunctions.NZ(dt.Rows(0)("artengruppe"), "")
	End Function

End Class
