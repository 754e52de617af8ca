' Loads one observation row from the database into this object's private fields. The row is found
' either by its data GUID or by the pair of origin-database GUID and RefID. Each key is looked up
' first in tblDaten and then in tblTrash, and the table where it is found sets _Flag_Trash. Once
' an ID is resolved, the query from SelectSQL fills the fields, and change flags, the tblDaten log
' and the detail, count, join and user data are reset. If no row can be resolved, ClearData
' empties the object instead.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsBeobachtung

    ''' <summary>
    ''' Before calling, either _GUID_Daten or both _RefID and _GUID_Datenbankherkunft must be set.
    ''' They are the only inputs that decide which row is read. The result is left in the fields,
    ''' not returned.
    ''' </summary>
    Private Sub ReadFromDatabase()

        ' Without a connection object the method returns at once. Nothing is read or cleared, so
        ' every field keeps its current value.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        ' Neither key is usable here: there is no data GUID, and the RefID pair is incomplete. For
        ' example, an empty GUID with RefID 5 and a blank origin GUID ends in ClearData without
        ' any query.
        If _GUID_Daten = "" AndAlso (_RefID = 0 OrElse _GUID_Datenbankherkunft.Trim = "") Then
            ClearData()
        Else

            ' The connection is opened only when its state is Closed, and this method does not
            ' close it again.
            If _App.Database.OLEDBConnection.State = ConnectionState.Closed Then _App.Database.OLEDBConnection.Open()


            Dim DS As DataSet
            Dim r As Integer

            ' The data GUID takes precedence, so the RefID pair is used only when no GUID is
            ' given.
            If _GUID_Daten.Trim <> "" Then
                ' This is reset first so that a miss in both tables leaves 0, which sends control
                ' to ClearData further down.
                _ID_Daten = 0
                ' The live table is searched before the trash, so a record present in both
                ' resolves to the live row. NZ turns a missing lookup result into 0. FormatGUID
                ' renders the GUID as a literal suited to this connection.
                r = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Daten", "tblDaten", "GUID_Daten=" & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                If r > 0 Then
                    _ID_Daten = r
                    _Flag_Trash = False
                Else
                    ' This runs only when the live table had no match. A hit here marks the loaded
                    ' record as coming from the trash.
                    r = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Daten", "tblTrash", "GUID_Daten=" & FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    If r > 0 Then
                        _ID_Daten = r
                        _Flag_Trash = True
                    End If
                End If
            ElseIf _GUID_Datenbankherkunft.Trim <> "" And _RefID > 0 Then
                r = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Daten", "tblDaten", "GUID_Datenbankherkunft=" & FormatGUID(_GUID_Datenbankherkunft, _App.Database.OLEDBConnection, ",", True) & " AND RefID=" & _RefID, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                If r > 0 Then
                    _ID_Daten = r
                    _Flag_Trash = False
                    ' In this branch the data GUID was not known, so it is fetched from the same
                    ' table by the found ID. That way both identifiers are filled before the full
                    ' query runs.
                    _GUID_Daten = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Daten=" & _ID_Daten, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                Else
                    r = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Daten", "tblTrash", "GUID_Datenbankherkunft=" & FormatGUID(_GUID_Datenbankherkunft, _App.Database.OLEDBConnection, ",", True) & " AND RefID=" & _RefID, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                    If r > 0 Then
                        _ID_Daten = r
                        _Flag_Trash = True
                        ' The GUID is read from tblTrash here, matching the table in which the ID
                        ' was found.
                        _GUID_Daten = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblTrash", "ID_Daten=" & _ID_Daten, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                    Else
                        ' With no match in either table the ID is forced to 0, so the record is
                        ' cleared rather than read.
                        _ID_Daten = 0
                    End If
                End If
            End If

            ' At this point 0 means no row was resolved by either key. That also covers the case
            ' of a GUID not found in either table.
            If _ID_Daten = 0 Then
                ClearData()
            Else

                ' The full row is read with the query text from SelectSQL. The call passes the
                ' shared connection, its timeout and the current transaction.
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SelectSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If Not DS Is Nothing Then
                    ' Fields are filled only when exactly one row comes back. For zero or several
                    ' rows the fields keep their previous values, but the flags and caches below
                    ' are still reset.
                    If DS.Tables(0).Rows.Count = 1 Then

                        ' GUIDs read from the row go through FormatGUID_Std, so they are held in
                        ' one text form regardless of how the database returns them.
                        _GUID_Daten = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Daten").ToString, ""))
                        _ID_Daten = NZ(DS.Tables(0).Rows(0).Item("ID_Daten"), 0)
                        ' A null category becomes 0 and is then cast to the eKategorie enum.
                        _ID_Kategorie = CType(NZ(DS.Tables(0).Rows(0).Item("ID_Kategorie"), 0), clsEnums.eKategorie)
                        _Ortsbezeichnung = NZ(DS.Tables(0).Rows(0).Item("Ortsbezeichnung"), "")
                        _ID_Toleranz = NZ(DS.Tables(0).Rows(0).Item("ID_Toleranz"), 0)
                        ' Nullable helpers keep a DBNull as Nothing instead of 0, so "no value"
                        ' stays distinct from a recorded zero.
                        _Monat = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Monat"))
                        _Jahr = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Jahr"))
                        _Datum = DBValueToNullableDate(DS.Tables(0).Rows(0).Item("Datum"), True)
                        _Datum_GeprueftAm = DBValueToNullableDate(DS.Tables(0).Rows(0).Item("Datum_GeprueftAm"), True)
                        _ID_Art = NZ(DS.Tables(0).Rows(0).Item("ID_Art"), 0)
                        _ID_Art_Negativnachweis = NZ(DS.Tables(0).Rows(0).Item("ID_Art_Negativnachweis"), 0)
                        _ID_Art_NichtKartiert = NZ(DS.Tables(0).Rows(0).Item("ID_Art_NichtKartiert"), 0)
                        _GUID_Beobachter = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Beobachter").ToString, ""))
                        _GUID_GeprueftVon = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_GeprueftVon").ToString, ""))
                        _GUID_Datenbankherkunft = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Datenbankherkunft").ToString, ""))
                        _ID_Verhalten = NZ(DS.Tables(0).Rows(0).Item("ID_Verhalten"), 0)
                        _ID_Reproduktion = NZ(DS.Tables(0).Rows(0).Item("ID_Reproduktion"), 0)
                        _ID_Nachweistyp = NZ(DS.Tables(0).Rows(0).Item("ID_Nachweistyp"), 0)
                        _GUID_Herkunft = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Herkunft").ToString, ""))
                        _GUID_Import = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Import").ToString, ""))
                        ' The column is named Details but fills _AnzahlDetails. A null becomes an
                        ' empty string.
                        _AnzahlDetails = NZ(DS.Tables(0).Rows(0).Item("Details"), "")
                        _Geprueft_Info = NZ(DS.Tables(0).Rows(0).Item("Geprueft_Info"), "")
                        _ID_Einheit = NZ(DS.Tables(0).Rows(0).Item("ID_Einheit"), 0)
                        _AnzahlMaennl = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlMaennl"))
                        _AnzahlWeibl = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlWeibl"))
                        _AnzahlBluehend = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlBluehend"))
                        _AnzahlNichtBluehend = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlNichtBluehend"))
                        _Anzahl_Min = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_Min"))
                        _Anzahl_Max = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_Max"))
                        _Vector_Grad = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Vector_Grad"))
                        _Vector_Meter = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Vector_Meter"))
                        _Allochthonie = NZ(DS.Tables(0).Rows(0).Item("Allochthonie"), 0)
                        ' The remark text is passed through RemoveInvalidChars before it is
                        ' stored.
                        _Bemerkung = RemoveInvalidChars(NZ(DS.Tables(0).Rows(0).Item("Bemerkung"), ""))
                        _Merkmal = NZ(DS.Tables(0).Rows(0).Item("Merkmal"), "")
                        _ReferenzNr = NZ(DS.Tables(0).Rows(0).Item("ReferenzNr"), "")
                        _RefID = NZ(DS.Tables(0).Rows(0).Item("RefID"), 0)
                        _Flag = NZ(DS.Tables(0).Rows(0).Item("Flag"), 0)
                        _Flag_Export = NZ(DS.Tables(0).Rows(0).Item("Flag_Export"), 0)
                        _Flag_Filter = NZ(DS.Tables(0).Rows(0).Item("Flag_Filter"), 0)
                        _Flag_Basisort = NZ(DS.Tables(0).Rows(0).Item("Flag_Basisort"), 0)
                        _GUID_User = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_User").ToString, ""))
                        _GUID_Creator = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Creator").ToString, ""))
                        ' A null creation date is first read as Date(0) and then replaced by the
                        ' current time. For example, DBNull becomes Now.
                        _Date_Create = NZ(DS.Tables(0).Rows(0).Item("Date_Create"), New Date(0))
                        If _Date_Create = New Date(0) Then _Date_Create = Now()
                        ' Date_Insert is read only if the query returned that column. Otherwise
                        ' _Date_Insert keeps whatever it held before.
                        If DS.Tables(0).Columns.Contains("Date_Insert") Then _Date_Insert = DBValueToNullableDate(DS.Tables(0).Rows(0).Item("Date_Insert"), False)
                        _Flag_LastImport = NZ(DS.Tables(0).Rows(0).Item("Flag_LastImport"), 0)
                        _GUID_Group = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Group").ToString, ""))
                        _GUID_Ort = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Ort").ToString, ""))
                        _sDBHerkunft = NZ(DS.Tables(0).Rows(0).Item("sDBHerkunft").ToString, "")
                        _Hoehe = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Hoehe"))
                        _Region = NZ(DS.Tables(0).Rows(0).Item("Region").ToString, "")
                        _ID_Qualitaet = NZ(DS.Tables(0).Rows(0).Item("ID_Qualitaet"), 0)
                        _Quelle = NZ(DS.Tables(0).Rows(0).Item("Quelle").ToString, "")
                        ' The coordinates use the non-nullable DBValueToDouble, unlike the
                        ' nullable measurements further down.
                        _xWGS84 = DBValueToDouble(DS.Tables(0).Rows(0).Item("xWGS84"))
                        _yWGS84 = DBValueToDouble(DS.Tables(0).Rows(0).Item("yWGS84"))
                        _MTB = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("MTB"))
                        _LAEACellCode = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("LAEACellCode"))
                        _LAEA1CellCode = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("LAEA1CellCode"))
                        _MTBQ = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("MTBQ"))
                        _Raster = NZ(DS.Tables(0).Rows(0).Item("Raster"), "")
                        ' A raster text of "NULL" or "0", ignoring surrounding spaces and case, is
                        ' treated as empty. For example, " null " becomes "".
                        If _Raster.Trim.ToUpper = "NULL" Then _Raster = ""
                        If _Raster.Trim.ToUpper = "0" Then _Raster = ""
                        _LAEARaster = NZ(DS.Tables(0).Rows(0).Item("LAEARaster"), "")
                        ' The same normalisation is applied to the LAEA raster text.
                        If _LAEARaster.Trim.ToUpper = "NULL" Then _LAEARaster = ""
                        If _LAEARaster.Trim.ToUpper = "0" Then _LAEARaster = ""
                        _Biotop = NZ(DS.Tables(0).Rows(0).Item("Biotop"), "")
                        _GUID_Bestimmer = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Bestimmer").ToString, ""))
                        _GUID_Sammlung = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Sammlung").ToString, ""))
                        ' A null change date is replaced by the current time, just as the creation
                        ' date is.
                        _Date_Changed = NZ(DS.Tables(0).Rows(0).Item("Date_Changed"), New Date(0))
                        If _Date_Changed = New Date(0) Then _Date_Changed = Now()
                        _ID_AddIn = NZ(DS.Tables(0).Rows(0).Item("ID_AddIn"), 0)
                        _ID_Schicht = NZ(DS.Tables(0).Rows(0).Item("ID_Schicht"), 0)
                        _ID_Deckungsgrad = NZ(DS.Tables(0).Rows(0).Item("ID_Deckungsgrad"), 0)
                        _AnzahlJuvenil = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlJuvenil"))
                        _AnzahlAdult = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlAdult"))
                        _LenUnterarm = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("LenUnterarm"))
                        _Len5Finger = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("Len5Finger"))
                        _LenDaumen = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("LenDaumen"))
                        _Masse = DBValueToNullableDouble(DS.Tables(0).Rows(0).Item("Masse"))
                        _ID_Habitat = NZ(DS.Tables(0).Rows(0).Item("ID_Habitat"), 0)
                        _ID_Material = NZ(DS.Tables(0).Rows(0).Item("ID_Material"), 0)
                        _ID_Besatz = NZ(DS.Tables(0).Rows(0).Item("ID_Besatz"), 0)
                        _ID_Revierstatus = NZ(DS.Tables(0).Rows(0).Item("ID_Revierstatus"), 0)
                        _ID_Nachweissicherheit = NZ(DS.Tables(0).Rows(0).Item("ID_Nachweissicherheit"), 0)
                        _ID_GenauigkeitAnzahl = NZ(DS.Tables(0).Rows(0).Item("ID_GenauigkeitAnzahl"), 0)
                        _ID_GenauigkeitDatum = NZ(DS.Tables(0).Rows(0).Item("ID_GenauigkeitDatum"), 0)
                        _ID_FundTyp = NZ(DS.Tables(0).Rows(0).Item("ID_FundTyp"), 0)
                        _GUID_Kasten = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Kasten").ToString, ""))
                        _GUID_Atlas = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Atlas").ToString, ""))
                        ' Service dates that are null stay at Date(0) and are not replaced by Now,
                        ' so Date(0) is what remains for them.
                        _Date_Service_Upload = NZ(DS.Tables(0).Rows(0).Item("Date_Service_Upload"), New Date(0))
                        If _Date_Service_Upload = New Date(0) Then _Date_Service_Upload = New Date(0)
                        _Date_Service_Download = NZ(DS.Tables(0).Rows(0).Item("Date_Service_Download"), New Date(0))
                        If _Date_Service_Download = New Date(0) Then _Date_Service_Download = New Date(0)
                        _Flag_Service = NZ(DS.Tables(0).Rows(0).Item("Flag_Service"), 0)
                        _Flag_Aggregiert = NZ(DS.Tables(0).Rows(0).Item("Flag_Aggregiert"), 0)
                        _AnzahlTFJuvenil = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlTFJuvenil"))
                        _AnzahlTFAdult = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlTFAdult"))
                        _AnzahlGeschJuvenil = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlGeschJuvenil"))
                        _AnzahlGeschAdult = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlGeschAdult"))
                        _AnzahlGeschGesamt = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlGeschGesamt"))
                        _AnzahlWFMaennl = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlWFMaennl"))
                        _AnzahlWFWeibl = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("AnzahlWFWeibl"))
                        _ID_Verwendung = NZ(DS.Tables(0).Rows(0).Item("ID_Verwendung"), 0)
                        _ID_Herausgabegenauigkeit = NZ(DS.Tables(0).Rows(0).Item("ID_Herausgabegenauigkeit"), 0)
                        _Ringnummer = NZ(DS.Tables(0).Rows(0).Item("Ringnummer"), "")
                        _Ringserie = NZ(DS.Tables(0).Rows(0).Item("Ringserie"), "")
                        _Zentrale = NZ(DS.Tables(0).Rows(0).Item("Zentrale"), "")
                        _Anzahl_1 = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_1"))
                        _Anzahl_2 = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_2"))
                        _Anzahl_3 = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_3"))
                        _Anzahl_4 = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_4"))
                        _Anzahl_5 = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_5"))
                        _Anzahl_6 = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_6"))
                        _Anzahl_7 = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_7"))
                        _Anzahl_8 = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_8"))
                        _Anzahl_9 = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_9"))
                        _Anzahl_10 = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_10"))
                        _Anzahl_11 = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_11"))
                        _Anzahl_12 = DBValueToNullableInteger(DS.Tables(0).Rows(0).Item("Anzahl_12"))
                        _Masse_kg_gesamt = DBValueToNullableDouble(NZ(DS.Tables(0).Rows(0).Item("Masse_kg_gesamt"), ""))
                        _ID_Quartiertyp = NZ(DS.Tables(0).Rows(0).Item("ID_Quartiertyp"), 0)
                        _ID_Stadium = NZ(DS.Tables(0).Rows(0).Item("ID_Stadium"), 0)
                        _ID_Substrat = NZ(DS.Tables(0).Rows(0).Item("ID_Substrat"), 0)
                        _ID_Substratzustand = NZ(DS.Tables(0).Rows(0).Item("ID_Substratzustand"), 0)
                        _ID_Traegerbaum = NZ(DS.Tables(0).Rows(0).Item("ID_Traegerbaum"), 0)
                        _ID_Wuchsstelle = NZ(DS.Tables(0).Rows(0).Item("ID_Wuchsstelle"), 0)
                        _ID_Alter = NZ(DS.Tables(0).Rows(0).Item("ID_Alter"), 0)
                        _Erfassungsname = NZ(DS.Tables(0).Rows(0).Item("Erfassungsname").ToString, "")
                        ' The columns GUID_Daten_Copy, GUID_Daten_Original and WeitereBeobachter
                        ' fill the _Zusatz_ fields, whose names differ from the columns.
                        _Zusatz_GUID_Daten_Copy = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Daten_Copy").ToString, ""))
                        _Zusatz_GUID_Daten_Original = FormatGUID_Std(NZ(DS.Tables(0).Rows(0).Item("GUID_Daten_Original").ToString, ""))
                        _Zusatz_WeitereBeobachter = NZ(DS.Tables(0).Rows(0).Item("WeitereBeobachter").ToString, "")
                        ' The raster-value flag is reset so the freshly loaded row does not count
                        ' as already calculated.
                        _IsRasterValuesCalc = False

                    End If
                End If
                ' All change flags are cleared so the loaded state counts as unchanged. This
                ' happens for every resolved ID, even when the dataset was Nothing or did not hold
                ' exactly one row.
                _HasChanges = False
                _HasChanges_Trash = False
                _HasChanges_AutoData = False
                _HasChanges_Zusatz = False
                _HasChanges_MappingLiteratur = False
                _HasChangesUserRefData = False

                ' Logged changes held for tblDaten are discarded, so they do not carry over to the
                ' newly loaded record.
                _App.NetObjects.DatenLog.ClearLogs(clsDatenLog.eLogTable.tblDaten)

                ' User details and counts held from a previous record are cleared here.
                ClearUserDetails()

                ClearAnzahlen()

                ' Detail, join-change and join data are cleared so that none of them belong to a
                ' previously loaded record.
                ClearDetailData()
                ClearJoinChanges()
                ClearJoinData()

                ' The dataset is disposed only if the query returned one, because DS stays Nothing
                ' otherwise.
                If DS IsNot Nothing Then DS.Dispose()

                ' The literature mapping is dropped, so it no longer refers to a previous record.
                _Mapping_Literatur = Nothing

            End If

        End If

    End Sub

End Class
