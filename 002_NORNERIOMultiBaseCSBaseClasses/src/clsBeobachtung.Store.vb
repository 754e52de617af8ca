' Saves one observation record to the database as a single INSERT or UPDATE built as SQL text,
' then writes its dependent data. Store first normalises placeholder and range values, returns
' early when nothing changed, and decides between insert and update from _GUID_Daten and a
' row-count check. The trash flag selects tblTrash or tblDaten as the target, and a changed trash
' flag removes the row from the other table. On Oracle, long remarks are queued through
' OracleUpdateCLOB_Add and applied after the main statement. After a successful write, it calls
' StoreZusatz, StoreDetails, StoreUserDetails, StoreGroupData, StoreMappingLiteratur and
' ClearJoinData in a fixed order.
Imports NORNERIO.Standard.Components

Partial Public Class clsBeobachtung


    ''' <summary>
    ''' Returns True when the record was written or there was nothing to save. Returns False when
    ''' there is no connection, when CanStore rejects the data, or when the statement affects no
    ''' rows; the reasons are left in _CanStoreErrors. Passing False for DoCheckVisibleStatusJoins
    ''' skips only the final CheckVisibleStatusJoins call.
    ''' </summary>
    Public Function Store(Optional ByVal DoCheckVisibleStatusJoins As Boolean = True) As Boolean

        Dim Statement As New System.Text.StringBuilder
        ' These hold ready-to-splice SQL fragments, not raw values: a bare NULL literal, a number,
        ' or a formatted date. The same strings are later passed to StoreGroupData, so both writes
        ' see identical values.
        Dim sMTB, sMTBQ, sRaster, sxWGS84, syWGS84, sLAEA1CellCode, sDatum, sdate_insert, sDatum_GeprueftAm As String
        Dim sTable, sTrashDelStatement As String
        ' Set to True when a new GUID is created below, or when an update finds no existing row in
        ' the target table.
        Dim IsInsert As Boolean = False

        If _App.Database.OLEDBConnection Is Nothing Then
            ' Only this path clears earlier messages before adding its own; the failure path near
            ' the end appends to whatever CanStore collected.
            _CanStoreErrors.Clear()
            _CanStoreErrors.Add("Die Verbindung zur Datenbank ist nicht vorhanden.")
            Return False
        End If

        ' The combo placeholder text "- keine Auswahl-" is compared trimmed and case-insensitively
        ' and stored as an empty string, so the placeholder never reaches the database or the
        ' reference check at the end.
        If Region.Trim.Equals("- keine Auswahl-", StringComparison.OrdinalIgnoreCase) Then
            Region = ""
        End If
        If Quelle.Trim.Equals("- keine Auswahl-", StringComparison.OrdinalIgnoreCase) Then
            Quelle = ""
        End If
        If Merkmal.Trim.Equals("- keine Auswahl-", StringComparison.OrdinalIgnoreCase) Then
            Merkmal = ""
        End If
        If Biotop.Trim.Equals("- keine Auswahl-", StringComparison.OrdinalIgnoreCase) Then
            Biotop = ""
        End If

        ' A maximum count only makes sense for a range. For any other accuracy type a non-zero
        ' AnzahlMax is dropped; a value of exactly 0 is left unchanged.
        If Not GenauigkeitAnzahl = clsEnums.eGenauigkeit_Anzahl.Bereich Then
            If Me.AnzahlMax Is Nothing = False Then
                If CInt(Me.AnzahlMax) <> 0 Then
                    Me.AnzahlMax = Nothing
                End If
            End If
        End If

        ' This runs after the normalisations above, so those edits stay on the object even when no
        ' SQL is issued and True is returned.
        If HasChanges = False AndAlso _
            HasChangesAutoData = False AndAlso _
            HasChangesDetails = False AndAlso _
            HasChangesMappingLiteratur = False AndAlso _
            HasChangesZusatz = False Then
            Return True
        End If

        'Userinformationen mitspeichern
        If _GUID_User.Trim = "" Then
            ' The current user is filled in only when no user GUID is set yet, so an update keeps
            ' the GUID already stored on the object.
            _GUID_User = clsGlobalFunctions.FormatGUID_Std(_App.User.GUID_User)
        End If

        'Init Group
        CheckGroupData()

        ' Each fragment starts as the literal text NULL and is replaced only by a value that
        ' passes IsNumber, so non-numeric input is written as SQL NULL.
        sMTB = "NULL"
        sMTBQ = "NULL"
        sRaster = "NULL"
        sxWGS84 = "NULL"
        syWGS84 = "NULL"
        sLAEA1CellCode = "NULL"
        sDatum = "NULL"
        sDatum_GeprueftAm = "NULL"


        ' Not binds looser than =, so this reads Not (IsNumber(MTB) = False), which is simply
        ' IsNumber(MTB). MTBQ and Raster are taken only when MTB itself is numeric; with MTB "abc"
        ' all three stay NULL.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MTB) = False Then
            sMTB = MTB
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MTBQ) = False Then
                sMTBQ = MTBQ
            End If
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Raster) = False Then
                sRaster = Raster
            End If
        End If


        ' Despite their names, syWGS84 carries LAEACellCode and sxWGS84 carries LAEARaster, and
        ' both SQL statements map them to those columns. The actual coordinates come straight from
        ' _xWGS84 and _yWGS84.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(LAEACellCode) = False Then
            syWGS84 = LAEACellCode
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(LAEARaster) = False Then
                sxWGS84 = LAEARaster
            End If
        End If

        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(LAEA1CellCode) = False Then
            sLAEA1CellCode = LAEA1CellCode
        End If

        ' Raster is written through FormatValue as text rather than spliced bare, so both 0 and
        ' the NULL placeholder are turned into an empty string before formatting.
        If sRaster.Trim = "0" Then
            sRaster = ""
        End If
        If sRaster.Trim.ToUpper = "NULL" Then
            sRaster = ""
        End If

        ' The LAEARaster fragment gets the same treatment: 0 or NULL becomes an empty string.
        If sxWGS84.Trim = "0" Then
            sxWGS84 = ""
        End If
        If sxWGS84.Trim.ToUpper = "NULL" Then
            sxWGS84 = ""
        End If

        ' A date is formatted for the current connection only when IsDate accepts it; otherwise
        ' the bare NULL literal from above is kept.
        If IsDate(_Datum) Then
            sDatum = clsGlobalFunctions.FormatDate(_Datum, _App.Database.OLEDBConnection, False)
        End If
        If IsDate(_Datum_GeprueftAm) Then
            sDatum_GeprueftAm = clsGlobalFunctions.FormatDate(_Datum_GeprueftAm, _App.Database.OLEDBConnection, False)
        End If
        ' A single timestamp is reused for Date_Create, Date_Insert and Date_Changed, so all three
        ' match within one save.
        sdate_insert = clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False)

        ' The trash flag decides which of the two tables with the same columns receives the row.
        If _Flag_Trash = True Then
            sTable = "tblTrash"
        Else
            sTable = "tblDaten"
        End If

        sTrashDelStatement = ""
        ' A non-empty _GUID_Daten means the record is treated as existing. An empty one means a
        ' GUID is created here for the insert.
        If _GUID_Daten.Trim <> "" Then
            'Update
            If HasChangesTrash = True Then
                ' Moving a record is done as a write to the new table plus a delete from the old
                ' one. For example, when a stored record is trashed, sTable becomes tblTrash, the
                ' row-count check finds nothing there and turns this into an insert, and the
                ' tblDaten row is deleted afterwards.
                If _Flag_Trash = True Then
                    sTrashDelStatement = "DELETE FROM tblDaten WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True)
                Else
                    sTrashDelStatement = "DELETE FROM tblTrash WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True)
                End If
            End If
        Else
            'Insert
            Dim NewGUID As String
            ' A GUID prepared in _GUID_Daten_Insert is used once and then cleared, so a second
            ' insert gets a fresh GUID.
            If clsGlobalFunctions.GUID_Empty(_GUID_Daten_Insert) = False Then
                NewGUID = _GUID_Daten_Insert
                _GUID_Daten_Insert = ""
            Else
                NewGUID = clsGlobalFunctions.FormatGUID_Std(System.Guid.NewGuid.ToString)
            End If
            ' The additional data is re-keyed to the new GUID before _GUID_Daten is set, so
            ' StoreZusatz later writes under the same key as the main row.
            Zusatz.Change_GUID_Daten(NewGUID)
            _GUID_Daten = NewGUID
            IsInsert = True
        End If

        ' This runs after a new GUID has already been assigned. If validation fails, the next call
        ' therefore takes the update branch, and the row-count check below turns it back into an
        ' insert.
        If Not CanStore Then
            'Prüfungen gefailed -> nicht speichern
            Return False
        End If

        ' StoreJoinData runs before the main statement; ClearJoinData is only reached on the
        ' success path at the very end.
        Me.StoreJoinData()

        'Erfassungsname überprüfen
        If _Erfassungsname.Trim = "" Then
            ' An empty capture name is derived from the species data. Dummy species use the
            ' trimmed dummy-species detail text, and negative or not-mapped entries leave it
            ' empty.
            If Not ArtData Is Nothing Then
                If ArtData.IsDummyArt = True Then
                    _Erfassungsname = _Detail_DummyArt.Trim
                ElseIf ArtData.IsNegativNachweis = False And ArtData.IsNichtKartiert = False Then
                    _Erfassungsname = ArtData.Erfassungsname
                End If
            End If
        End If

        If IsInsert = False Then
            ' An update is switched to an insert when the GUID has no row in the chosen table.
            ' This covers records that were never written and records moved between tblDaten and
            ' tblTrash.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Daten", sTable, "GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                'nicht vorhanden
                IsInsert = True
            End If
        End If

        'Bemerkung
        Dim sBemerkung As String = _Bemerkung.Trim

        ' On Oracle, the CLOB helper is called once before any new text is queued, and again after
        ' the main statement succeeds.
        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

                ' Remarks longer than 4000 characters are queued in full for the Bemerkung column
                ' and cut to 4000 in the statement itself. A 5000-character remark is therefore
                ' written as its first 4000 characters and then replaced by the queued full text.
                If sBemerkung.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add(sTable, "Bemerkung", sBemerkung, "GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True))
                    sBemerkung = sBemerkung.Substring(0, 4000)
                End If
        End Select

        If IsInsert Then

            ' The new numeric ID is the current maximum in the target table plus one, so a table
            ' whose highest ID_Daten is 41 gives 42. The numbering is per table, so a record moved
            ' to trash gets a new ID there.
            _ID_Daten = CInt(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Daten", sTable, "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) + 1)
            ' The creator is set only once, on the first insert, and the UPDATE statement never
            ' touches GUID_Creator.
            If _GUID_Creator.Trim = "" Then
                _GUID_Creator = clsGlobalFunctions.FormatGUID_Std(_App.User.GUID_User)
            End If
            ' The column list below and the VALUES list starting after it are matched by position
            ' only. Any column added, removed or moved must be changed in both lists, in the same
            ' place.
            Statement.Append("INSERT INTO " & sTable & " (")
            Statement.Append("GUID_Daten,ID_Daten,")
            Statement.Append("ID_Kategorie,Ortsbezeichnung,MTB,LAEACellCode,LAEA1CellCode,MTBQ,ID_Toleranz,Datum,Monat,Jahr,ID_Art,ID_Art_Negativnachweis,ID_Art_NichtKartiert,GUID_Beobachter,GUID_GeprueftVon,")
            Statement.Append("ID_Verhalten,ID_Reproduktion,ID_Nachweistyp,GUID_Herkunft,Details,ID_Einheit,")
            Statement.Append("AnzahlMaennl,AnzahlWeibl,AnzahlBluehend,AnzahlNichtBluehend,Allochthonie,")
            Statement.Append("Bemerkung,Merkmal,GUID_Datenbankherkunft,ReferenzNr,RefID,Flag,Flag_Export,")
            Statement.Append("Flag_Filter,GUID_User,GUID_Creator,Date_Create,Date_Insert,Flag_LastImport,GUID_Group,GUID_Ort,")
            Statement.Append("sDBHerkunft,Hoehe,Region,ID_Qualitaet,Quelle,xWGS84,yWGS84,Raster,LAEARaster,Biotop,")
            Statement.Append("GUID_Bestimmer,GUID_Sammlung,Date_Changed,ID_AddIn,ID_Schicht,ID_Deckungsgrad,")
            Statement.Append("AnzahlJuvenil,AnzahlAdult,LenUnterarm,Len5Finger,LenDaumen,Masse,ID_Habitat,ID_Material,")
            Statement.Append("ID_Besatz,ID_Revierstatus,GUID_Kasten,GUID_Atlas,Flag_Service,Flag_Aggregiert,AnzahlTFJuvenil,")
            Statement.Append("AnzahlTFAdult,AnzahlGeschJuvenil,AnzahlGeschAdult,AnzahlGeschGesamt,AnzahlWFMaennl,AnzahlWFWeibl,")
            Statement.Append("ID_Verwendung,ID_Herausgabegenauigkeit,Ringnummer,Ringserie,Anzahl_1,Anzahl_2,Anzahl_3,")
            Statement.Append("Anzahl_4,Anzahl_5,Anzahl_6,Anzahl_7,Anzahl_8,Anzahl_9,Anzahl_10,Anzahl_11,Anzahl_12,Masse_kg_gesamt,")
            Statement.Append("ID_Quartiertyp,ID_Stadium,ID_Substrat,ID_Substratzustand,ID_Traegerbaum,ID_Wuchsstelle,ID_Alter,Zentrale,")
            Statement.Append("Flag_Basisort,Vector_Grad,Vector_Meter,Anzahl_Min,Anzahl_Max,ID_GenauigkeitDatum,Datum_GeprueftAm,Geprueft_Info,")
            Statement.Append("ID_GenauigkeitAnzahl,ID_FundTyp,ID_Nachweissicherheit,GUID_Import,RingnummerText,Erfassungsname")
            Statement.Append(") VALUES (")
            Statement.Append(clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True) & "," & _ID_Daten & ",")
            ' Plain ID fields and the precomputed fragments are spliced in unformatted, while
            ' text, counts, GUIDs and booleans go through the FormatValue, FormatGUID and
            ' FormatBoolean helpers for this connection.
            Statement.Append(_ID_Kategorie & "," & clsGlobalFunctions.FormatValue(_Ortsbezeichnung.Trim, True, True, , _App.Database.DBMS, True) & "," & sMTB & "," & syWGS84 & "," & sLAEA1CellCode & "," & sMTBQ & "," & _ID_Toleranz & "," & sDatum & "," & clsGlobalFunctions.FormatValue(_Monat, , True) & "," & clsGlobalFunctions.FormatValue(_Jahr, , True) & "," & _ID_Art & "," & _ID_Art_Negativnachweis & "," & _ID_Art_NichtKartiert & "," & clsGlobalFunctions.FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatGUID(_GUID_GeprueftVon, _App.Database.OLEDBConnection, ",", True) & ",")
            Statement.Append(_ID_Verhalten & "," & _ID_Reproduktion & "," & _ID_Nachweistyp & "," & clsGlobalFunctions.FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatValue(_AnzahlDetails.Trim, True, True) & "," & _ID_Einheit & ",")
            Statement.Append(clsGlobalFunctions.FormatValue(_AnzahlMaennl, , True) & "," & clsGlobalFunctions.FormatValue(_AnzahlWeibl, , True) & "," & clsGlobalFunctions.FormatValue(_AnzahlBluehend, , True) & "," & clsGlobalFunctions.FormatValue(_AnzahlNichtBluehend, , True) & "," & clsGlobalFunctions.FormatBoolean(_Allochthonie, _App.Database.OLEDBConnection) & ",")
            Statement.Append(clsGlobalFunctions.FormatValue(sBemerkung, True, True) & "," & clsGlobalFunctions.FormatValue(_Merkmal.Trim, True, True) & "," & clsGlobalFunctions.FormatGUID(_GUID_Datenbankherkunft, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatValue(_ReferenzNr.Trim, True, True) & "," & _RefID & "," & clsGlobalFunctions.FormatBoolean(_Flag, _App.Database.OLEDBConnection) & "," & clsGlobalFunctions.FormatBoolean(_Flag_Export, _App.Database.OLEDBConnection) & ",")
            Statement.Append(clsGlobalFunctions.FormatBoolean(_Flag_Filter, _App.Database.OLEDBConnection) & "," & clsGlobalFunctions.FormatGUID(_GUID_User, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatGUID(_GUID_Creator, _App.Database.OLEDBConnection, ",", True) & "," & sdate_insert & "," & sdate_insert & "," & clsGlobalFunctions.FormatBoolean(_Flag_LastImport, _App.Database.OLEDBConnection) & "," & clsGlobalFunctions.FormatGUID(_GUID_Group, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ",")
            Statement.Append(clsGlobalFunctions.FormatValue(_sDBHerkunft.Trim, True, True) & "," & clsGlobalFunctions.FormatValue(_Hoehe, , True) & "," & clsGlobalFunctions.FormatValue(Region.Trim, True, True, , _App.Database.DBMS, True) & "," & _ID_Qualitaet & "," & clsGlobalFunctions.FormatValue(_Quelle.Trim, True, True) & "," & clsGlobalFunctions.FormatValue(_xWGS84, False, , , , False, False) & "," & clsGlobalFunctions.FormatValue(_yWGS84, False, , , , False, False) & "," & clsGlobalFunctions.FormatValue(sRaster, True, True) & "," & clsGlobalFunctions.FormatValue(sxWGS84, True, True) & "," & clsGlobalFunctions.FormatValue(_Biotop.Trim, True, True) & ",")
            Statement.Append(clsGlobalFunctions.FormatGUID(_GUID_Bestimmer, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection, ",", True) & "," & sdate_insert & "," & _ID_AddIn & "," & _ID_Schicht & "," & _ID_Deckungsgrad & ",")
            ' The decimal comma is replaced with a point before formatting, so a German-culture
            ' value of 3,5 is written as 3.5.
            Statement.Append(clsGlobalFunctions.FormatValue(_AnzahlJuvenil, , True) & "," & clsGlobalFunctions.FormatValue(_AnzahlAdult, , True) & "," & clsGlobalFunctions.FormatValue(_LenUnterarm.ToString.Replace(",", "."), , True) & "," & clsGlobalFunctions.FormatValue(_Len5Finger.ToString.Replace(",", "."), , True) & "," & clsGlobalFunctions.FormatValue(_LenDaumen.ToString.Replace(",", "."), , True) & "," & clsGlobalFunctions.FormatValue(_Masse.ToString.Replace(",", "."), , True) & "," & _ID_Habitat & "," & _ID_Material & ",")
            Statement.Append(_ID_Besatz & "," & _ID_Revierstatus & "," & clsGlobalFunctions.FormatGUID(_GUID_Kasten, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatGUID(_GUID_Atlas, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & "," & clsGlobalFunctions.FormatBoolean(_Flag_Aggregiert, _App.Database.OLEDBConnection) & "," & clsGlobalFunctions.FormatValue(_AnzahlTFJuvenil, , True) & ",")
            Statement.Append(clsGlobalFunctions.FormatValue(_AnzahlTFAdult, , True) & "," & clsGlobalFunctions.FormatValue(_AnzahlGeschJuvenil, , True) & "," & clsGlobalFunctions.FormatValue(_AnzahlGeschAdult, , True) & "," & clsGlobalFunctions.FormatValue(_AnzahlGeschGesamt, , True) & "," & clsGlobalFunctions.FormatValue(_AnzahlWFMaennl, , True) & "," & clsGlobalFunctions.FormatValue(_AnzahlWFWeibl, , True) & ",")
            Statement.Append(_ID_Verwendung & "," & _ID_Herausgabegenauigkeit & "," & clsGlobalFunctions.FormatValue(_Ringnummer.Trim, True, True) & "," & clsGlobalFunctions.FormatValue(_Ringserie.Trim, True, True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_1, , True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_2, , True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_3, , True) & ",")
            Statement.Append(clsGlobalFunctions.FormatValue(_Anzahl_4, , True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_5, , True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_6, , True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_7, , True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_8, , True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_9, , True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_10, , True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_11, , True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_12, , True) & "," & clsGlobalFunctions.FormatValue(_Masse_kg_gesamt.ToString.Replace(",", "."), , True) & ",")
            Statement.Append(_ID_Quartiertyp & "," & _ID_Stadium & "," & _ID_Substrat & "," & _ID_Substratzustand & "," & _ID_Traegerbaum & "," & _ID_Wuchsstelle & "," & _ID_Alter & "," & clsGlobalFunctions.FormatValue(_Zentrale, True, True) & ",")
            Statement.Append(clsGlobalFunctions.FormatBoolean(_Flag_Basisort, _App.Database.OLEDBConnection) & "," & clsGlobalFunctions.FormatValue(_Vector_Grad, , True) & "," & clsGlobalFunctions.FormatValue(_Vector_Meter, , True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_Min, , True) & "," & clsGlobalFunctions.FormatValue(_Anzahl_Max, , True) & "," & _ID_GenauigkeitDatum & "," & sDatum_GeprueftAm & "," & clsGlobalFunctions.FormatValue(_Geprueft_Info.Trim, True, True) & ",")
            Statement.Append(_ID_GenauigkeitAnzahl & "," & _ID_FundTyp & "," & _ID_Nachweissicherheit & "," & clsGlobalFunctions.FormatGUID(_GUID_Import, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatValue(RingnummerText, True, True) & "," & clsGlobalFunctions.FormatValue(_Erfassungsname, True, True))
            Statement.Append(")")

            ' The statement is only prepared here; it runs in the shared ExecuteNonQuery call
            ' below, which serves both branches.
            _App.NetObjects.Query.InitQuery(Statement.ToString)

            If _App.Optionen.Options.IsLogForDaten = True Then
                ' The creation entry is only collected here; it is written by DatenLog.Store after
                ' a successful execute.
                _App.NetObjects.DatenLog.AddLog(_GUID_Daten, clsDatenLog.eLogTable.tblDaten, "ID_Daten", "", _ID_Daten, "Datensatz erzeugt", "")
            End If
        Else

            ' The update leaves ID_Daten, GUID_Creator, Date_Create and Date_Insert unchanged and
            ' sets only Date_Changed from the save timestamp.
            Statement.Append("UPDATE " & sTable & " SET ")
            Statement.Append("ID_Kategorie=" & _ID_Kategorie & ",Ortsbezeichnung=" & clsGlobalFunctions.FormatValue(_Ortsbezeichnung.Trim, True, True, , _App.Database.DBMS, True) & ",MTB=" & sMTB & ",LAEACellCode=" & syWGS84 & ",LAEA1CellCode=" & sLAEA1CellCode & ",MTBQ=" & sMTBQ & ",ID_Toleranz=" & _ID_Toleranz & ",Datum=" & sDatum & ",Monat=" & clsGlobalFunctions.FormatValue(_Monat, , True) & ",Jahr=" & clsGlobalFunctions.FormatValue(_Jahr, , True) & ",ID_Art=" & _ID_Art & ",ID_Art_Negativnachweis=" & _ID_Art_Negativnachweis & ",ID_Art_NichtKartiert=" & _ID_Art_NichtKartiert & ",GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ",")
            Statement.Append("ID_Verhalten=" & _ID_Verhalten & ",ID_Reproduktion=" & _ID_Reproduktion & ",ID_Nachweistyp=" & _ID_Nachweistyp & ",GUID_Herkunft=" & clsGlobalFunctions.FormatGUID(_GUID_Herkunft, _App.Database.OLEDBConnection, ",", True) & ",Details=" & clsGlobalFunctions.FormatValue(_AnzahlDetails.Trim, True, True) & ",Geprueft_Info=" & clsGlobalFunctions.FormatValue(_Geprueft_Info.Trim, True, True) & ",ID_Einheit=" & _ID_Einheit & ",")
            Statement.Append("AnzahlMaennl=" & clsGlobalFunctions.FormatValue(_AnzahlMaennl, , True) & ",AnzahlWeibl=" & clsGlobalFunctions.FormatValue(_AnzahlWeibl, , True) & ",AnzahlBluehend=" & clsGlobalFunctions.FormatValue(_AnzahlBluehend, , True) & ",AnzahlNichtBluehend=" & clsGlobalFunctions.FormatValue(_AnzahlNichtBluehend, , True) & ",Allochthonie=" & clsGlobalFunctions.FormatBoolean(_Allochthonie, _App.Database.OLEDBConnection) & ",")
            Statement.Append("Bemerkung=" & clsGlobalFunctions.FormatValue(sBemerkung, True, True) & ",Merkmal=" & clsGlobalFunctions.FormatValue(_Merkmal.Trim, True, True) & ",GUID_Datenbankherkunft=" & clsGlobalFunctions.FormatGUID(_GUID_Datenbankherkunft, _App.Database.OLEDBConnection, ",", True) & ",ReferenzNr=" & clsGlobalFunctions.FormatValue(_ReferenzNr.Trim, True, True) & ",RefID=" & _RefID & ",Flag=" & clsGlobalFunctions.FormatBoolean(_Flag, _App.Database.OLEDBConnection) & ",Flag_Export=" & clsGlobalFunctions.FormatBoolean(_Flag_Export, _App.Database.OLEDBConnection) & ",")
            Statement.Append("Flag_Filter=" & clsGlobalFunctions.FormatBoolean(_Flag_Filter, _App.Database.OLEDBConnection) & ",GUID_User=" & clsGlobalFunctions.FormatGUID(_GUID_User, _App.Database.OLEDBConnection, ",", True) & ",Flag_LastImport=" & clsGlobalFunctions.FormatBoolean(_Flag_LastImport, _App.Database.OLEDBConnection) & ",GUID_Group=" & clsGlobalFunctions.FormatGUID(_GUID_Group, _App.Database.OLEDBConnection, ",", True) & ",GUID_Ort=" & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ",")
            Statement.Append("sDBHerkunft=" & clsGlobalFunctions.FormatValue(_sDBHerkunft.Trim, True, True) & ",Hoehe=" & clsGlobalFunctions.FormatValue(_Hoehe, , True) & ",Region=" & clsGlobalFunctions.FormatValue(_Region.Trim, True, True, , _App.Database.DBMS, True) & ",ID_Qualitaet=" & _ID_Qualitaet & ",Quelle=" & clsGlobalFunctions.FormatValue(_Quelle.Trim, True, True) & ",xWGS84=" & clsGlobalFunctions.FormatValue(_xWGS84, False, , , , False, False) & ",yWGS84=" & clsGlobalFunctions.FormatValue(_yWGS84, False, , , , False, False) & ",Raster=" & clsGlobalFunctions.FormatValue(sRaster, True, True) & ",LAEARaster=" & clsGlobalFunctions.FormatValue(sxWGS84, True, True) & ",Biotop=" & clsGlobalFunctions.FormatValue(_Biotop.Trim, True, True) & ",")
            Statement.Append("GUID_Bestimmer=" & clsGlobalFunctions.FormatGUID(_GUID_Bestimmer, _App.Database.OLEDBConnection, ",", True) & ",GUID_Sammlung=" & clsGlobalFunctions.FormatGUID(_GUID_Sammlung, _App.Database.OLEDBConnection, ",", True) & ",Date_Changed=" & sdate_insert & ",ID_AddIn=" & _ID_AddIn & ",ID_Schicht=" & _ID_Schicht & ",ID_Deckungsgrad=" & _ID_Deckungsgrad & ",")
            Statement.Append("AnzahlJuvenil=" & clsGlobalFunctions.FormatValue(_AnzahlJuvenil, , True) & ",AnzahlAdult=" & clsGlobalFunctions.FormatValue(_AnzahlAdult, , True) & ",LenUnterarm=" & clsGlobalFunctions.FormatValue(_LenUnterarm.ToString.Replace(",", "."), , True) & ",Len5Finger=" & clsGlobalFunctions.FormatValue(_Len5Finger.ToString.Replace(",", "."), , True) & ",LenDaumen=" & clsGlobalFunctions.FormatValue(_LenDaumen.ToString.Replace(",", "."), , True) & ",Masse=" & clsGlobalFunctions.FormatValue(_Masse.ToString.Replace(",", "."), , True) & ",ID_Habitat=" & _ID_Habitat & ",ID_Material=" & _ID_Material & ",")
            Statement.Append("ID_Besatz=" & _ID_Besatz & ",ID_Revierstatus=" & _ID_Revierstatus & ",GUID_Kasten=" & clsGlobalFunctions.FormatGUID(_GUID_Kasten, _App.Database.OLEDBConnection, ",", True) & ",GUID_Atlas=" & clsGlobalFunctions.FormatGUID(_GUID_Atlas, _App.Database.OLEDBConnection, ",", True) & ",Flag_Service=" & clsGlobalFunctions.FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & ",Flag_Aggregiert=" & clsGlobalFunctions.FormatBoolean(_Flag_Aggregiert, _App.Database.OLEDBConnection) & ",AnzahlTFJuvenil=" & clsGlobalFunctions.FormatValue(_AnzahlTFJuvenil, , True) & ",")
            Statement.Append("AnzahlTFAdult=" & clsGlobalFunctions.FormatValue(_AnzahlTFAdult, , True) & ",AnzahlGeschJuvenil=" & clsGlobalFunctions.FormatValue(_AnzahlGeschJuvenil, , True) & ",AnzahlGeschAdult=" & clsGlobalFunctions.FormatValue(_AnzahlGeschAdult, , True) & ",AnzahlGeschGesamt=" & clsGlobalFunctions.FormatValue(_AnzahlGeschGesamt, , True) & ",AnzahlWFMaennl=" & clsGlobalFunctions.FormatValue(_AnzahlWFMaennl, , True) & ",AnzahlWFWeibl=" & clsGlobalFunctions.FormatValue(_AnzahlWFWeibl, , True) & ",")
            Statement.Append("ID_Verwendung=" & _ID_Verwendung & ",ID_Herausgabegenauigkeit=" & _ID_Herausgabegenauigkeit & ",Ringnummer=" & clsGlobalFunctions.FormatValue(_Ringnummer.Trim, True, True) & ",Ringserie=" & clsGlobalFunctions.FormatValue(_Ringserie.Trim, True, True) & ",Anzahl_1=" & clsGlobalFunctions.FormatValue(_Anzahl_1, , True) & ",Anzahl_2=" & clsGlobalFunctions.FormatValue(_Anzahl_2, , True) & ",Anzahl_3=" & clsGlobalFunctions.FormatValue(_Anzahl_3, , True) & ",")
            Statement.Append("Anzahl_4=" & clsGlobalFunctions.FormatValue(_Anzahl_4, , True) & ",Anzahl_5=" & clsGlobalFunctions.FormatValue(_Anzahl_5, , True) & ",Anzahl_6=" & clsGlobalFunctions.FormatValue(_Anzahl_6, , True) & ",Anzahl_7=" & clsGlobalFunctions.FormatValue(_Anzahl_7, , True) & ",Anzahl_8=" & clsGlobalFunctions.FormatValue(_Anzahl_8, , True) & ",Anzahl_9=" & clsGlobalFunctions.FormatValue(_Anzahl_9, , True) & ",Anzahl_10=" & clsGlobalFunctions.FormatValue(_Anzahl_10, , True) & ",Anzahl_11=" & clsGlobalFunctions.FormatValue(_Anzahl_11, , True) & ",Anzahl_12=" & clsGlobalFunctions.FormatValue(_Anzahl_12, , True) & ",Masse_kg_gesamt=" & clsGlobalFunctions.FormatValue(_Masse_kg_gesamt.ToString.Replace(",", "."), , True) & ",")
            Statement.Append("ID_Quartiertyp=" & _ID_Quartiertyp & ",ID_Stadium=" & _ID_Stadium & ",ID_Substrat=" & _ID_Substrat & ",ID_Substratzustand=" & _ID_Substratzustand & ",ID_Traegerbaum=" & _ID_Traegerbaum & ",ID_Wuchsstelle=" & _ID_Wuchsstelle & ",ID_Alter=" & _ID_Alter & ",Zentrale=" & clsGlobalFunctions.FormatValue(_Zentrale, True, True) & ",Datum_GeprueftAm=" & sDatum_GeprueftAm & ",GUID_GeprueftVon=" & clsGlobalFunctions.FormatGUID(_GUID_GeprueftVon, _App.Database.OLEDBConnection, ",", True) & ",")
            Statement.Append("Flag_Basisort=" & clsGlobalFunctions.FormatBoolean(_Flag_Basisort, _App.Database.OLEDBConnection) & ",Vector_Grad=" & clsGlobalFunctions.FormatValue(_Vector_Grad, , True) & ",Vector_Meter=" & clsGlobalFunctions.FormatValue(_Vector_Meter, , True) & ",Anzahl_Min=" & clsGlobalFunctions.FormatValue(_Anzahl_Min, , True) & ",Anzahl_Max=" & clsGlobalFunctions.FormatValue(_Anzahl_Max, , True) & ",ID_GenauigkeitDatum=" & _ID_GenauigkeitDatum & ",")
            Statement.Append("ID_GenauigkeitAnzahl=" & _ID_GenauigkeitAnzahl & ",ID_FundTyp=" & _ID_FundTyp & ",ID_Nachweissicherheit=" & _ID_Nachweissicherheit & ",GUID_Import=" & clsGlobalFunctions.FormatGUID(_GUID_Import, _App.Database.OLEDBConnection, ",", True) & ",RingnummerText=" & clsGlobalFunctions.FormatValue(RingnummerText, True, True) & ",Erfassungsname=" & clsGlobalFunctions.FormatValue(_Erfassungsname, True, True))
            ' Only the row with this record's GUID in the chosen table is updated.
            Statement.Append(" WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, _App.Database.OLEDBConnection, ",", True))

            _App.NetObjects.Query.InitQuery(Statement.ToString)

        End If

        ' Success is judged by the affected row count alone; a count of 0 takes the failure
        ' branch.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then

            If IsInsert Then
                ' For an insert made as a copy of another record, the detail rows are duplicated
                ' from the original GUID to the new one.
                If Not _Zusatz_GUID_Daten_Original.Trim = "" Then
                    _App.NetObjects.Functions.Copy_tblDetails(_App, _Zusatz_GUID_Daten_Original, _GUID_Daten)
                End If
            End If

            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    ' The main row now exists, so the CLOB helper is called again to handle any
                    ' remark queued above.
                    _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End Select

            ' The additional data is saved only after the main row is written, using the GUID set
            ' during the insert path.
            Me.StoreZusatz()

            ' The dummy-species detail is reset only on updates that now have a valid species ID.
            If Me.IsValid_IDArt AndAlso IsInsert = False Then
                Me.Reset_Detail_DummyArt()
            End If

            If sTrashDelStatement.Trim <> "" Then
                ' The delete of the old copy runs only after the new table has accepted the row,
                ' so a failed write never removes the record from both tables.
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sTrashDelStatement.Trim, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            End If
            If Me._HasChangesUserRefData = True Then
                ' New Region or Quelle texts entered by the user are checked against the combo
                ' reference lists only when user reference data changed.
                _App.NetObjects.ComboBoxDatasets.CheckReferenz(Region, clsComboBoxDatasets.eComboDatasetTyp.Region)
                _App.NetObjects.ComboBoxDatasets.CheckReferenz(Quelle, clsComboBoxDatasets.eComboDatasetTyp.Quelle)
            End If

            ' Only these three change flags are reset here; the details, mapping and
            ' additional-data flags are left to their own store methods.
            _HasChanges = False
            _HasChanges_AutoData = False
            _HasChangesUserRefData = False

            ' The collected log entries for tblDaten, including the creation entry above, are
            ' written and then cleared.
            _App.NetObjects.DatenLog.Store(clsDatenLog.eLogTable.tblDaten)
            _App.NetObjects.DatenLog.ClearLogs(clsDatenLog.eLogTable.tblDaten)

        Else
            'Kein Datensatz gespeichert
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    ' The queued long remark is dropped so that it is not applied during a later
                    ' save.
                    _App.NetObjects.Functions.OracleUpdateCLOB_Clear()
            End Select
            ' This message is appended to any errors CanStore already recorded.
            _CanStoreErrors.Add("Das Speichern der Daten war nicht erfolgreich.")
            Return False
        End If

        ' The dependent data is saved only after a successful main write; the failure return above
        ' skips all of it.
        Me.StoreDetails()
        Me.StoreUserDetails()

        ' Group data receives the same SQL fragments as the main statement, including bare NULL
        ' literals and emptied raster values.
        Me.StoreGroupData(sDatum, sMTB, sMTBQ, sRaster, syWGS84, sxWGS84, sLAEA1CellCode, sdate_insert)

        Me.StoreMappingLiteratur()

        If DoCheckVisibleStatusJoins = True Then
            ' Callers that save many records can skip this check by passing False.
            Me.CheckVisibleStatusJoins()
        End If

        ' This releases the data prepared by StoreJoinData before the main statement; the failure
        ' return above leaves that data in place.
        Me.ClearJoinData()

        Return True
    End Function


End Class
