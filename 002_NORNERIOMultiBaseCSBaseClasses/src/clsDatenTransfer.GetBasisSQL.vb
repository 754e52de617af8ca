' Assembles the column list and FROM/JOIN part of an SQL query over tblDaten, switching each
' optional output column on when its eDataTransferField member is in AttributFields. GetBasisSQL
' works in two passes. First it appends the selected columns and sets Boolean flags for shared
' tables such as tblArten, tblDatenZusatz and tblGeometrie. Then it appends a LEFT OUTER JOIN for
' each needed table, reading those flags and checking AttributFields again for the single-use
' lookups. Column order in the result follows the order of the checks in the code, not the order
' of AttributFields.
Imports System.Text

Partial Public Class clsDatenTransfer


#Region "Konstruktor und Methoden"

	''' <summary>
	''' Schema is concatenated directly in front of every table name in FROM and JOIN, while column
	''' references use the bare table name or an alias. The result has the shape 'tblDaten.ID_Daten
	''' AS ID_Daten, ... tblDaten.Date_Insert AS Date_Insert FROM &lt;Schema&gt;tblDaten LEFT OUTER
	''' JOIN ...'. When AttributFields holds none of the checked members, the output is just the
	''' fixed columns, the two date columns and the FROM clause, with no join.
	''' </summary>
	Private Function GetBasisSQL(ByVal Schema As String) As String
		Dim sBuilder As New StringBuilder
		' Holds the red-list field matched to the current loop value; it is reassigned on every
		' pass, since each value from 20001 to 20017 has its own Case.
		Dim eDTF As clsEnums.eDataTransferField
		' These flags collect which shared tables the chosen columns need, so a table used by
		' several fields is joined once, however many of those fields are selected. They are set
		' in the column pass and read only after the column list is closed, because the joins must
		' follow the FROM clause.
		Dim bjoinArten As Boolean = False
		Dim bJoinArtDummy As Boolean = False
		Dim bJoinTblDatenZusatz As Boolean = False
		Dim bJoinTblGeometrie As Boolean = False
		Dim bJoinArtengruppen As Boolean = False

		' These columns come out on every call, whatever AttributFields holds; sFeature is an
		' empty text literal, not a table column. Like every optional column below, each entry
		' ends in ', ', so the list only becomes valid once the fixed tail with Date_Changed and
		' Date_Insert is appended.
		sBuilder.Append("tblDaten.ID_Daten AS ID_Daten, tblDaten.GUID_Daten AS GUID_Daten, tblDaten.ID_Art, tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, '' AS sFeature, ")

		' Each species attribute is read three times: from the record's own species, from the
		' species in ID_Art_Negativnachweis (suffix _Negativ) and from the species in
		' ID_Art_NichtKartiert (suffix _NichtKart). Selecting Art_Deutsch alone thus adds three
		' columns, and any of these fields sets bjoinArten so that all three tblArten joins are
		' added later.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Art_Deutsch) = True Then
			sBuilder.Append("tblArten.Art_Deutsch AS Art_Deutsch, ")
			sBuilder.Append("tblArtenNegativ.Art_Deutsch AS Art_Deutsch_Negativ, ")
			sBuilder.Append("tblArtenNichtKart.Art_Deutsch AS Art_Deutsch_NichtKart, ")
			bjoinArten = True
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Art_Wissenschaftlich) = True Then
			sBuilder.Append("tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, ")
			sBuilder.Append("tblArtenNegativ.Art_Wissenschaftlich AS Art_Wissenschaftlich_Negativ, ")
			sBuilder.Append("tblArtenNichtKart.Art_Wissenschaftlich AS Art_Wissenschaftlich_NichtKart, ")
			bjoinArten = True
		End If


		' Art_Dummy is added once when either species name is requested; its join reads tblDetails
		' rather than tblArten, so it has its own flag.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Art_Deutsch) = True OrElse Me.AttributFields.Contains(clsEnums.eDataTransferField.Art_Wissenschaftlich) = True Then
			sBuilder.Append("tblArtenDummy.Wert AS Art_Dummy, ")
			bJoinArtDummy = True
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Autor) = True Then
			sBuilder.Append("tblArten.Autor AS Autor, ")
			sBuilder.Append("tblArtenNegativ.Autor AS Autor_Negativ, ")
			sBuilder.Append("tblArtenNichtKart.Autor AS Autor_NichtKart, ")
			bjoinArten = True
		End If


		' The member is Natura2000, but the columns read and returned are named FFH, FFH_Negativ
		' and FFH_NichtKart.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Natura2000) Then
			sBuilder.Append("tblArten.FFH AS FFH, ")
			sBuilder.Append("tblArtenNegativ.FFH AS FFH_Negativ, ")
			sBuilder.Append("tblArtenNichtKart.FFH AS FFH_NichtKart, ")
			bjoinArten = True
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.BNatSchG) = True Then
			sBuilder.Append("tblArten.BNatSchG AS BNatSchG, ")
			sBuilder.Append("tblArtenNegativ.BNatSchG AS BNatSchG_Negativ, ")
			sBuilder.Append("tblArtenNichtKart.BNatSchG AS BNatSchG_NichtKart, ")
			bjoinArten = True
		End If
		' The loop value does double duty: the Select Case maps it to a red-list field, and the
		' same number is spliced into the column names. For i = 20003 the field is RL_BB, and if
		' it is selected the query gets tblArten.RL20003 AS RL20003, tblArtenNegativ.RL20003 AS
		' RL20003_Negativ and tblArtenNichtKart.RL20003 AS RL20003_NichtKart. The enum's own
		' numeric value plays no part, so the Case table is the only link between a field and its
		' column number.
		For i As Integer = 20001 To 20017
			' The loop bounds match the Case list exactly, so every pass assigns eDTF before it is
			' tested.
			Select Case i
				Case 20001
					eDTF = clsEnums.eDataTransferField.RL_BW
				Case 20002
					eDTF = clsEnums.eDataTransferField.RL_BY
				Case 20003
					eDTF = clsEnums.eDataTransferField.RL_BB
				Case 20004
					eDTF = clsEnums.eDataTransferField.RL_HB
				Case 20005
					eDTF = clsEnums.eDataTransferField.RL_HH
				Case 20006
					eDTF = clsEnums.eDataTransferField.RL_HE
				Case 20007
					eDTF = clsEnums.eDataTransferField.RL_MV
				Case 20008
					eDTF = clsEnums.eDataTransferField.RL_NI
				Case 20009
					eDTF = clsEnums.eDataTransferField.RL_NW
				Case 20010
					eDTF = clsEnums.eDataTransferField.RL_RP
				Case 20011
					eDTF = clsEnums.eDataTransferField.RL_SL
				Case 20012
					eDTF = clsEnums.eDataTransferField.RL_SN
				Case 20013
					eDTF = clsEnums.eDataTransferField.RL_ST
				Case 20014
					eDTF = clsEnums.eDataTransferField.RL_SH
				Case 20015
					eDTF = clsEnums.eDataTransferField.RL_TH
				Case 20016
					eDTF = clsEnums.eDataTransferField.RL_DL
				Case 20017
					eDTF = clsEnums.eDataTransferField.RL_BE
			End Select


			' Red-list columns appear in loop order, 20001 first, regardless of the order in which
			' those fields were added to AttributFields.
			If Me.AttributFields.Contains(eDTF) = True Then
				sBuilder.Append("tblArten.RL" & i.ToString & " AS RL" & i.ToString & ", ")
				sBuilder.Append("tblArtenNegativ.RL" & i.ToString & " AS RL" & i.ToString & "_Negativ, ")
				sBuilder.Append("tblArtenNichtKart.RL" & i.ToString & " AS RL" & i.ToString & "_NichtKart, ")
				bjoinArten = True
			End If
		Next

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.SystemCode) = True Then
			sBuilder.Append("tblArten.SystemCode AS SystemCode, ")
			sBuilder.Append("tblArtenNegativ.SystemCode AS SystemCode_Negativ, ")
			sBuilder.Append("tblArtenNichtKart.SystemCode AS SystemCode_NichtKart, ")
			bjoinArten = True
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Art_Kuerzel) = True Then
			sBuilder.Append("tblArten.Art_Kuerzel AS Art_Kuerzel, ")
			sBuilder.Append("tblArtenNegativ.Art_Kuerzel AS Art_Kuerzel_Negativ, ")
			sBuilder.Append("tblArtenNichtKart.Art_Kuerzel AS Art_Kuerzel_NichtKart, ")
			bjoinArten = True
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Gruppe) = True Then
			sBuilder.Append("tblArten.ID_Gruppe AS ID_Gruppe, ")
			sBuilder.Append("tblArtenNegativ.ID_Gruppe AS ID_Gruppe_Negativ, ")
			sBuilder.Append("tblArtenNichtKart.ID_Gruppe AS ID_Gruppe_NichtKart, ")
			bjoinArten = True
		End If


		' The group tables are joined on ID_Gruppe of the three tblArten aliases, so this field
		' must set bjoinArten as well. Without the species joins, the group joins would refer to
		' aliases that do not exist in the FROM clause.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Artengruppe) = True Then
			sBuilder.Append("tblArtengruppen.Gruppe AS Gruppe, ")
			sBuilder.Append("tblArtengruppen.Gruppe_wiss AS Gruppe_wiss, ")
			sBuilder.Append("tblArtengruppenNegativ.Gruppe AS Gruppe_Negativ, ")
			sBuilder.Append("tblArtengruppenNegativ.Gruppe_wiss AS Gruppe_wiss_Negativ, ")
			sBuilder.Append("tblArtengruppenNichtKart.Gruppe AS Gruppe_NichtKart, ")
			sBuilder.Append("tblArtengruppenNichtKart.Gruppe_wiss AS Gruppe_wiss_NichtKart, ")
			bjoinArten = True
			bJoinArtengruppen = True
		End If


		' Beobachter and Bestimmer both come from tblBeobachter, joined twice under the aliases
		' tblBeobachter and tblBestimmer on GUID_Beobachter and GUID_Bestimmer; the returned
		' column names tell them apart.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Beobachter) = True Then
			sBuilder.Append("tblBeobachter.Beobachter AS Beobachter, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Bestimmer) = True Then
			sBuilder.Append("tblBestimmer.Beobachter AS Bestimmer, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Datum) = True Then
			sBuilder.Append("tblDaten.Datum AS Datum, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Monat) = True Then
			sBuilder.Append("tblDaten.Monat AS Monat, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Jahr) = True Then
			sBuilder.Append("tblDaten.Jahr AS Jahr, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GUID_Beobachter) = True Then
			sBuilder.Append("tblDaten.GUID_Beobachter AS GUID_Beobachter, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GUID_Bestimmer) = True Then
			sBuilder.Append("tblDaten.GUID_Bestimmer AS GUID_Bestimmer, ")
		End If

		' Most lookups have an ID field and a name field. The ID comes straight from tblDaten and
		' needs no join. The name reads the lookup table, whose join is added further down by a
		' second check of the same member. Selecting only ID_Kategorie adds no join, while
		' selecting Kategorie adds tblKategorie.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Kategorie) = True Then
			sBuilder.Append("tblDaten.ID_Kategorie AS ID_Kategorie, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Kategorie) = True Then
			sBuilder.Append("tblKategorie.Kategorie AS Kategorie, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Ortsbezeichnung) = True Then
			sBuilder.Append("tblDaten.Ortsbezeichnung AS Ortsbezeichnung, ")
		End If

		' Columns from tblDatenZusatz set bJoinTblDatenZusatz; that table is joined on GUID_Daten.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Weitere_Beobachter) = True Then
			bJoinTblDatenZusatz = True
			sBuilder.Append("tblDatenZusatz.WeitereBeobachter AS Weitere_Beobachter, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.MTB) = True Then
			sBuilder.Append("tblDaten.MTB AS MTB, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.MTBQ) = True Then
			sBuilder.Append("tblDaten.MTBQ AS MTBQ, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Raster) = True Then
			sBuilder.Append("tblDaten.Raster AS Raster, ")
		End If


		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Toleranz) = True Then
			sBuilder.Append("tblDaten.ID_Toleranz AS ID_Toleranz, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Toleranz) = True Then
			sBuilder.Append("tblToleranz.Toleranz AS Toleranz, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Biotop) = True Then
			sBuilder.Append("tblDaten.Biotop AS Biotop, ")
		End If


		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Hoehe) = True Then
			sBuilder.Append("tblDaten.Hoehe AS Hoehe, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Region) = True Then
			sBuilder.Append("tblDaten.Region AS Region, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Quelle) = True Then
			sBuilder.Append("tblDaten.Quelle AS Quelle, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Verhalten) = True Then
			sBuilder.Append("tblDaten.ID_Verhalten AS ID_Verhalten, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Verhalten) = True Then
			sBuilder.Append("tblVerhalten.Verhalten AS Verhalten, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Reproduktion) = True Then
			sBuilder.Append("tblDaten.ID_Reproduktion AS ID_Reproduktion, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Reproduktion) = True Then
			sBuilder.Append("tblReproduktion.Reproduktion AS Reproduktion, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Nachweistyp) = True Then
			sBuilder.Append("tblDaten.ID_Nachweistyp AS ID_Nachweistyp, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Nachweistyp) = True Then
			sBuilder.Append("tblNachweistyp.Nachweistyp AS Nachweistyp, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Qualitaet) = True Then
			sBuilder.Append("tblDaten.ID_Qualitaet AS ID_Qualitaet, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Qualitaet) = True Then
			sBuilder.Append("tblQualitaet.Qualitaet AS Qualitaet, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Besatz) = True Then
			sBuilder.Append("tblDaten.ID_Besatz AS ID_Besatz, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Besatz) = True Then
			sBuilder.Append("tblBesatz.Besatz AS Besatz, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Revierstatus) = True Then
			sBuilder.Append("tblDaten.ID_Revierstatus AS ID_Revierstatus, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Revierstatus) = True Then
			sBuilder.Append("tblRevierstatus.Revierstatus AS Revierstatus, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Quartiertyp) = True Then
			sBuilder.Append("tblDaten.ID_Quartiertyp AS ID_Quartiertyp, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Quartiertyp) = True Then
			sBuilder.Append("tblQuartiertyp.Quartiertyp AS Quartiertyp, ")
		End If


		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Details) = True Then
			sBuilder.Append("tblDaten.Details AS Details, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Einheit) = True Then
			sBuilder.Append("tblDaten.ID_Einheit AS ID_Einheit, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Einheit) = True Then
			sBuilder.Append("tblEinheiten.Einheit AS Einheit, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.AnzahlMaennl) = True Then
			sBuilder.Append("tblDaten.AnzahlMaennl AS AnzahlMaennl, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.AnzahlWeibl) = True Then
			sBuilder.Append("tblDaten.AnzahlWeibl AS AnzahlWeibl, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.AnzahlBluehend) = True Then
			sBuilder.Append("tblDaten.AnzahlBluehend AS AnzahlBluehend, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.AnzahlNichtBluehend) = True Then
			sBuilder.Append("tblDaten.AnzahlNichtBluehend AS AnzahlNichtBluehend, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Bemerkung) = True Then
			sBuilder.Append("tblDaten.Bemerkung AS Bemerkung, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Herausgabegenauigkeit) = True Then
			sBuilder.Append("tblDaten.ID_Herausgabegenauigkeit AS ID_Herausgabegenauigkeit, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Herausgabegenauigkeit) = True Then
			sBuilder.Append("tblHerausgabegenauigkeit.Herausgabegenauigkeit AS Herausgabegenauigkeit, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Verwendung) = True Then
			sBuilder.Append("tblDaten.ID_Verwendung AS ID_Verwendung, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Verwendung) = True Then
			sBuilder.Append("tblVerwendung.Verwendung AS Verwendung, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GUID_Sammlung) = True Then
			sBuilder.Append("tblDaten.GUID_Sammlung AS GUID_Sammlung, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Sammlung) = True Then
			sBuilder.Append("tblSammlung.Sammlung AS Sammlung, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GUID_Herkunft) = True Then
			sBuilder.Append("tblDaten.GUID_Herkunft AS GUID_Herkunft, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Herkunft) = True Then
			sBuilder.Append("tblHerkunft.Herkunft AS Herkunft, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GUID_Atlas) = True Then
			sBuilder.Append("tblDaten.GUID_Atlas AS GUID_Atlas, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Atlas) = True Then
			sBuilder.Append("tblAtlas.Atlas AS Atlas, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GUID_Datenbankherkunft) = True Then
			sBuilder.Append("tblDaten.GUID_Datenbankherkunft AS GUID_Datenbankherkunft, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Datenbankherkunft) = True Then
			sBuilder.Append("tblDatenbankherkunft.Datenbankherkunft AS Datenbankherkunft, ")
		End If


		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Alter) = True Then
			sBuilder.Append("tblDaten.ID_Alter AS ID_Alter, ")
		End If
		' The returned column is named Altersdefinition, after the column of tblAlter, not Alter
		' like the member.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Alter) = True Then
			sBuilder.Append("tblAlter.Altersdefinition AS Altersdefinition, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Anzahl_Min) = True Then
			sBuilder.Append("tblDaten.Anzahl_Min AS Anzahl_Min, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Anzahl_Max) = True Then
			sBuilder.Append("tblDaten.Anzahl_Max AS Anzahl_Max, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_GenauigkeitDatum) = True Then
			sBuilder.Append("tblDaten.ID_GenauigkeitDatum AS ID_GenauigkeitDatum, ")
		End If
		' GenauigkeitDatum, GenauigkeitAnzahl and Nachweissicherheit all read ItemValue from
		' tblUserRefList, each through its own alias so that the three joins do not clash.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GenauigkeitDatum) = True Then
			sBuilder.Append("tblGenauigkeitDatum.ItemValue AS GenauigkeitDatum, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_GenauigkeitAnzahl) = True Then
			sBuilder.Append("tblDaten.ID_GenauigkeitAnzahl AS ID_GenauigkeitAnzahl, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GenauigkeitAnzahl) = True Then
			sBuilder.Append("tblGenauigkeitAnzahl.ItemValue AS GenauigkeitAnzahl, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Nachweissicherheit) = True Then
			sBuilder.Append("tblDaten.ID_Nachweissicherheit AS ID_Nachweissicherheit, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Nachweissicherheit) = True Then
			sBuilder.Append("tblNachweissicherheit.ItemValue AS Nachweissicherheit, ")
		End If

		' Only the IDs of the negative and not-mapped species are selected here; their names and
		' attributes come through the _Negativ and _NichtKart columns above.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Art_Negativnachweis) = True Then
			sBuilder.Append("tblDaten.ID_Art_Negativnachweis AS ID_Art_Negativnachweis, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Art_NichtKartiert) = True Then
			sBuilder.Append("tblDaten.ID_Art_NichtKartiert AS ID_Art_NichtKartiert, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Erfassungsname) = True Then
			sBuilder.Append("tblDaten.Erfassungsname AS Erfassungsname, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Flag_Basisort) = True Then
			sBuilder.Append("tblDaten.Flag_Basisort AS Flag_Basisort, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Datum_GeprueftAm) = True Then
			sBuilder.Append("tblDaten.Datum_GeprueftAm AS Datum_GeprueftAm, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GUID_GeprueftVon) = True Then
			sBuilder.Append("tblDaten.GUID_GeprueftVon AS GUID_GeprueftVon, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GeprueftVon) = True Then
			sBuilder.Append("tblGeprueftVon.Beobachter AS GeprueftVon, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Geprueft_Info) = True Then
			sBuilder.Append("tblDaten.Geprueft_Info AS Geprueft_Info, ")
		End If


		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Geschlecht) = True Then
			bJoinTblDatenZusatz = True
			sBuilder.Append("tblDatenZusatz.ID_Geschlecht AS ID_Geschlecht, ")
		End If

		' Geschlecht is returned as an empty text literal under that name, not read from a table;
		' the flag still causes tblDatenZusatz to be joined.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Geschlecht) = True Then
			bJoinTblDatenZusatz = True
			sBuilder.Append("'' AS Geschlecht, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Aktenzeichen) = True Then
			bJoinTblDatenZusatz = True
			sBuilder.Append("tblDatenZusatz.Aktenzeichen AS Aktenzeichen, ")
		End If

		'Geometrie
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Gewaesser) = True Then
			' Location attributes come from tblGeometrie, joined on GUID_Ort. The fields from
			' Gewaesser through Bearbeiter set this flag, including the name lookups whose
			' joins go through tblGeometrie.
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.Gewaesser AS Gewaesser, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Kastentyp) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.ID_Kastentyp AS ID_Kastentyp, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Landschaftstyp) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.ID_Landschaftstyp AS ID_Landschaftstyp, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Gewaessertyp) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.ID_Gewaessertyp AS ID_Gewaessertyp, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Flag_Schutzwuerdigkeit) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.Flag_Schutzwuerdigkeit AS Flag_Schutzwuerdigkeit, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Nummer) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.Nummer AS Nummer, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Kastennummer) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.Kastennummer AS Kastennummer, ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Synonyme) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.Synonyme AS Synonyme, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Naturraum) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.ID_Naturraum AS ID_Naturraum, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.ID_Einzugsgebiet) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.ID_Einzugsgebiet AS ID_Einzugsgebiet, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GUID_Paechter) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.GUID_Paechter AS GUID_Paechter, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GUID_Eigentuemer) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.GUID_Eigentuemer AS GUID_Eigentuemer, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GUID_Bearbeiter) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGeometrie.GUID_Bearbeiter AS GUID_Bearbeiter, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Kastentyp) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblKastentyp.Kastentyp AS Kastentyp, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Landschaftstyp) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblLandschaftstyp.Landschaftstyp AS Landschaftstyp, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Gewaessertyp) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblGewaessertyp.Gewaessertyp AS Gewaessertyp, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Naturraum) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblNaturraum.ItemValue AS Naturraum, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Einzugsgebiet) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblEinzugsgebiet.ItemValue AS Einzugsgebiet, ")

		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Paechter) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblPaechter.Beobachter AS Paechter, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Eigentuemer) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblEigentuemer.Beobachter AS Eigentuemer, ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Bearbeiter) = True Then
			bJoinTblGeometrie = True
			sBuilder.Append("tblBearbeiter.Beobachter AS Bearbeiter, ")
		End If


		' This fixed pair closes the column list and is the only entry without a trailing comma,
		' so it must stay last. Any new optional column has to be appended before this line and
		' end in ', ' like the others.
		sBuilder.Append("tblDaten.Date_Changed AS Date_Changed, tblDaten.Date_Insert AS Date_Insert ")
		' Schema is concatenated without a separator, so it must carry its own trailing dot: with
		' 'dbo.' this yields FROM dbo.tblDaten. Column references elsewhere use the bare name
		' tblDaten, since the table gets no alias here.
		sBuilder.Append("FROM " & Schema & "tblDaten ")

		' All joins are LEFT OUTER, so a record in tblDaten is never dropped for lacking a match;
		' the columns from the missing table come back as NULL.
		If bJoinTblDatenZusatz = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
		End If

		' tblArten is joined three times: unaliased for the record's own ID_Art, as
		' tblArtenNegativ for ID_Art_Negativnachweis and as tblArtenNichtKart for
		' ID_Art_NichtKartiert. All three are added together whenever any species attribute was
		' selected, because each of those attributes reads all three aliases.
		If bjoinArten = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblArten tblArtenNegativ ON tblDaten.ID_Art_Negativnachweis=tblArtenNegativ.ID_Art ")
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblArten tblArtenNichtKart ON tblDaten.ID_Art_NichtKartiert=tblArtenNichtKart.ID_Art ")
		End If
		If bJoinArtDummy = True Then
			' The ID_UF=3 condition sits in the ON clause, not in a WHERE, so records without such
			' a tblDetails row are kept and get NULL in Art_Dummy.
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblDetails tblArtenDummy ON tblDaten.GUID_Daten=tblArtenDummy.GUID_Daten AND tblArtenDummy.ID_UF=3 ")
		End If

		' These ON clauses refer to tblArten, tblArtenNegativ and tblArtenNichtKart, so they have
		' to come after the species joins. An ON clause can only use tables introduced earlier in
		' the FROM clause.
		If bJoinArtengruppen = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblArtengruppen ON tblArten.ID_Gruppe=tblArtengruppen.ID_Gruppe ")
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblArtengruppen tblArtengruppenNegativ ON tblArtenNegativ.ID_Gruppe=tblArtengruppenNegativ.ID_Gruppe ")
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblArtengruppen tblArtengruppenNichtKart ON tblArtenNichtKart.ID_Gruppe=tblArtengruppenNichtKart.ID_Gruppe ")
		End If
		' The location lookups at the end of the method join on columns of tblGeometrie, so this
		' join must stay ahead of them.
		If bJoinTblGeometrie = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")
		End If

		' From here on, each lookup join is driven by the same member as its name column above. If
		' the two checks used different members, the query would either refer to an alias that was
		' never joined or join a table nothing reads. Each check appears once, so a member listed
		' twice in AttributFields still yields a single join.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Kategorie) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblKategorie ON tblDaten.ID_Kategorie=tblKategorie.ID_Kategorie ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Beobachter) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Bestimmer) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblBeobachter tblBestimmer ON tblDaten.GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
		End If
		' tblBeobachter is joined once more, as tblGeprueftVon, on GUID_GeprueftVon.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GeprueftVon) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblBeobachter tblGeprueftVon ON tblDaten.GUID_GeprueftVon=tblGeprueftVon.GUID_Beobachter ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Toleranz) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblToleranz ON tblDaten.ID_Toleranz=tblToleranz.ID_Toleranz ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Verhalten) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblVerhalten ON tblDaten.ID_Verhalten=tblVerhalten.ID_Verhalten ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Reproduktion) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Nachweistyp) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Qualitaet) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Besatz) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblBesatz ON tblDaten.ID_Besatz=tblBesatz.ID_Besatz ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Revierstatus) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblRevierstatus ON tblDaten.ID_Revierstatus=tblRevierstatus.ID_Revierstatus ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Quartiertyp) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblQuartiertyp ON tblDaten.ID_Quartiertyp=tblQuartiertyp.ID_Quartiertyp ")
		End If


		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Einheit) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Herausgabegenauigkeit) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblHerausgabegenauigkeit ON tblDaten.ID_Herausgabegenauigkeit=tblHerausgabegenauigkeit.ID_Herausgabegenauigkeit ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Verwendung) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblVerwendung ON tblDaten.ID_Verwendung=tblVerwendung.ID_Verwendung ")
		End If
		' Sammlung, Herkunft, Atlas and Datenbankherkunft are keyed by GUID columns of tblDaten
		' rather than by integer IDs.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Sammlung) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblSammlung ON tblDaten.GUID_Sammlung=tblSammlung.GUID_Sammlung ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Herkunft) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Atlas) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblAtlas ON tblDaten.GUID_Atlas=tblAtlas.GUID_Atlas ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Datenbankherkunft) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblDatenbankherkunft ON tblDaten.GUID_Datenbankherkunft=tblDatenbankherkunft.GUID_Datenbankherkunft ")
		End If

		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Alter) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblAlter ON tblDaten.ID_Alter=tblAlter.ID_Alter ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GenauigkeitDatum) = True Then
			' tblUserRefList is joined once per field under a field-specific alias on ID_URef,
			' each time against a different ID column of tblDaten.
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblUserRefList tblGenauigkeitDatum ON tblDaten.ID_GenauigkeitDatum=tblGenauigkeitDatum.ID_URef ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.GenauigkeitAnzahl) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblUserRefList tblGenauigkeitAnzahl ON tblDaten.ID_GenauigkeitAnzahl=tblGenauigkeitAnzahl.ID_URef ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Nachweissicherheit) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblUserRefList tblNachweissicherheit ON tblDaten.ID_Nachweissicherheit=tblNachweissicherheit.ID_URef ")
		End If


		' These ON clauses use tblGeometrie, which is joined only because the matching fields set
		' bJoinTblGeometrie in the column pass. A new geometry lookup needs both that flag and a
		' place after the tblGeometrie join.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Kastentyp) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblKastentyp ON tblGeometrie.ID_Kastentyp=tblKastentyp.ID_Kastentyp ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Landschaftstyp) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblLandschaftstyp ON tblGeometrie.ID_Landschaftstyp=tblLandschaftstyp.ID_Landschaftstyp ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Gewaessertyp) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblGewaessertyp ON tblGeometrie.ID_Gewaessertyp=tblGewaessertyp.ID_Gewaessertyp ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Naturraum) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblUserRefList tblNaturraum ON tblGeometrie.ID_Naturraum=tblNaturraum.ID_URef ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Einzugsgebiet) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblUserRefList tblEinzugsgebiet ON tblGeometrie.ID_Einzugsgebiet=tblEinzugsgebiet.ID_URef ")
		End If
		' Paechter, Eigentuemer and Bearbeiter read tblBeobachter again, this time keyed by GUID
		' columns of tblGeometrie rather than tblDaten.
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Paechter) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblBeobachter tblPaechter ON tblGeometrie.GUID_Paechter=tblPaechter.GUID_Beobachter ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Eigentuemer) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblBeobachter tblEigentuemer ON tblGeometrie.GUID_Eigentuemer=tblEigentuemer.GUID_Beobachter ")
		End If
		If Me.AttributFields.Contains(clsEnums.eDataTransferField.Bearbeiter) = True Then
			sBuilder.Append("LEFT OUTER JOIN " & Schema & "tblBeobachter tblBearbeiter ON tblGeometrie.GUID_Bearbeiter=tblBearbeiter.GUID_Beobachter ")
		End If

		' The string ends after the last join with a trailing space. It holds no SELECT keyword,
		' WHERE or ORDER BY, so anything of that kind has to be added around it before it forms a
		' complete statement.
		Return sBuilder.ToString
	End Function
#End Region

End Class
