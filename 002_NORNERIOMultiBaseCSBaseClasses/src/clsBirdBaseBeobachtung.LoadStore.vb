' Loads and stores one BirdBase observation. FromGUID_Daten queries it by key and hands the row to
' FromRow, which copies the columns into the private fields; both begin with ClearData, so values
' from a previously loaded record do not carry over. Store pushes the fields into a clsBeobachtung
' that is created on first use and then kept, together with its Zusatz part. When no Aktenzeichen
' exists it may derive a new case number inside its own transaction. It saves only when that
' object reports changes, then saves the special marking through StoreSonderkennzeichen and
' refreshes ring-level status. SetVector and SetKoords keep the fix point and its bearing/distance
' vector relative to the Ort consistent, one from the vector and one from the coordinates.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses

Partial Public Class clsBirdBaseBeobachtung


#Region "Public Functions"

#Region "Verweise"

    ''' <summary>
    ''' Drops the cached reference list and its DataTable. ClearData calls it so a newly loaded
    ''' record does not keep the references of the previous one. Each part is checked on its own, so
    ''' calling it with nothing cached leaves the object unchanged.
    ''' </summary>
    Public Sub ResetVerweise()
        Dim blnChanged As Boolean = False

        If _ListVerweise IsNot Nothing Then
            ' Clearing before releasing also empties the list for any other holder of the same
            ' list instance.
            _ListVerweise.Clear()
            _ListVerweise = Nothing

            blnChanged = True
        End If

        ' The DataTable is disposed before the field is released.
        If _DataTableVerweise IsNot Nothing Then
            _DataTableVerweise?.Dispose()
            _DataTableVerweise = Nothing

            blnChanged = True
        End If
    End Sub

#End Region

#End Region

#Region "Private Functions"

#Region "1. Generelle Functions / Laden / Speichern"

    ''' <summary>
    ''' Resets the record's fields to neutral values. Several ID fields get a specific enum member
    ''' rather than 0, and _GUID_Daten is not touched here; FromRow overwrites it.
    ''' </summary>
    Private Sub ClearData()
        _GUID_Beobachter_Ring = "####"

        _GUID_Daten_Insert = ""
        _GUID_Datenbankherkunft = ""
        _ID_Verweistyp_Neu = clsEnums.eVerweisTyp.keiner
        _Ringnummer = ""
        _Zentrale = ""
        _Ringserie = ""
        _Datum = Nothing
        _DatumWiedervorlage = Nothing
        _ID_Art = 0
        _ID_Alter = 0
        _ID_GenauigkeitDatum = clsEnums.eGenauigkeit_Datum.InnerhalbEinigerJahreOderUnbekannt
        _ID_GenauigkeitAnzahl = 0
        _ID_Art_Wirtsvogel = 0
        _ID_BStatus_1 = 0
        _ID_BStatus_2 = 0
        _ID_BStatus_3 = 0
        _ID_BStatus_4 = 0
        _ID_Fundstatus = 0
        _ID_Bearbeitungsstatus = clsEnums.eBearbeitungsstatus.NonDefiniert
        ' An unset record counts as a ringing record, which in Store selects the
        ' CheckRingVerwendet path when bUpdateZusatzData is False.
        _ID_FundTyp = clsEnums.eFundTyp.Beringung
        _ID_Fundursache = 0
        _ID_Fundzustand = 0
        _ID_Geschlecht = clsEnums.eGeschlecht.Unbekannt
        _ID_VerifikationRing = 0
        _ID_ArtSonderkennzeichen = 0
        _ID_InhaltSonderkennzeichen = 0
        _ID_Toleranz = clsEnums.eToleranz.unbekannt
        _ID_Vorgang = 0
        _ID_Qualitaet = 0
        _NumWiederfund = 0
        _Teilfederlaenge = Nothing
        _Fluegellaenge = Nothing
        _Gewicht = Nothing
        _AnzahlUnberingt = Nothing
        _Brutnummer = Nothing

        _GUID_Ort = ""
        _GUID_Beobachter = ""
        _GUID_Herkunft = ""
        _GUID_RingnummerAlias = ""
        _GUID_Nest = ""
        ' Marks the nest key as not loaded; FromRow sets it to True even when the column is null.
        _GUID_Nest_IsSet = False
        _xWGS84 = 0
        _yWGS84 = 0
        _Vector_Grad = 0
        _Vector_Meter = 0

        _Bemerkung = ""
        _Sonderkennzeichen = ""
        _Ortsbezeichnung = ""
        _Aktenzeichen = ""

        _Flag_LastImport = False
        _Flag_CoordsLocked = False
        _Flag_DruckstatusValid = False
        _Flag_KorrekturDataValid = False
        _Flag_DataValid = False

        _CountErrors = 0
        _CountDruckpflicht = 0

        _Beobachtung = Nothing
        _Art = Nothing

        ' Aliases and references are reset together with the scalar fields.
        ResetAlias()
        ResetVerweise()

        ' Cleared after the resets, so the object starts out as unchanged.
        _HasChanges = False
        _HasChangesSonderkennzeichen = False
    End Sub

    ''' <summary>
    ''' Appends a WHERE clause on tblDaten.GUID_Daten to the shared observation SELECT, runs it and
    ''' passes the first row to FromRow. It returns False when no DataSet or no row comes back. Only
    ''' a FromRow failure is written to the error log, together with the SQL text. ClearData runs
    ''' first, so a failed lookup leaves the object reset rather than holding the previous record.
    ''' </summary>
    Public Function FromGUID_Daten(GUID_Daten As String) As Boolean
        Dim ws As New Text.StringBuilder
        Dim oFunctions As New clsBirdBaseFunctions(_App)
        Dim ds As DataSet

        ClearData()

        ws.Append(oFunctions.GetBeobachtungenSQL(True))
        ws.Append("WHERE ")
        ' The key literal is built by FormatGUID with the OLE DB connection rather than
        ' concatenated as given.
        ws.Append("tblDaten.GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True))

        ds = _App.Database.GetDataset(ws.ToString())
        If ds Is Nothing Then Return False
        ' Only the first row is used; any further matching rows are ignored.
        If ds.Tables(0).Rows.Count = 0 Then Return False

        If FromRow(ds.Tables(0).Rows(0)) = True Then
            Return True
        Else
            _App.AddErrorLog("Fehler beim Erstellen des Beobachtungs-Objektes.", "NORNERIO.MultiBaseCS.BaseClasses", "clsBirdBaseBeobachtung", "FromGUID_Daten", 0, 0, ws.ToString(), False)
            Return False
        End If
    End Function


    ''' <summary>
    ''' Copies one row of the observation query into the fields and marks the object unchanged.
    ''' Columns are read by name, so a row missing any column other than CountFehler and
    ''' CountDruckpflicht fails with an exception from the DataRow indexer instead of returning
    ''' False. The only return statement returns True.
    ''' </summary>
    Public Function FromRow(oRow As DataRow) As Boolean
        ClearData()

        _Zentrale = NZ(oRow("Zentrale"), "")
        _Ringserie = NZ(oRow("Ringserie"), "")
        _Ringnummer = NZ(oRow("Ringnummer"), "")
        _GUID_Daten = NZ(oRow("GUID_Daten"), "").ToString()
        _GUID_Ort = NZ(oRow("GUID_Ort"), "").ToString()
        _GUID_Herkunft = NZ(oRow("GUID_Herkunft"), "").ToString()
        _GUID_Beobachter = NZ(oRow("GUID_Beobachter"), "").ToString()
        _GUID_Datenbankherkunft = NZ(oRow("GUID_Datenbankherkunft"), "").ToString()
        _GUID_RingnummerAlias = NZ(oRow("GUID_RingnummerAlias"), "").ToString()

        _GUID_Nest = NZ(oRow("GUID_Nest"), "").ToString()
        ' Set even when the column is null, so after loading the nest key counts as known,
        ' possibly empty.
        _GUID_Nest_IsSet = True
        _Vector_Grad = NZ(oRow("Vector_Grad"), 0)
        _Vector_Meter = NZ(oRow("Vector_Meter"), 0)

        _ID_Art = NZ(oRow("ID_Art"), 0)
        _ID_Art_Wirtsvogel = NZ(oRow("ID_Art_Wirtsvogel"), 0)
        _ID_Alter = NZ(oRow("ID_Alter"), 0)
        _ID_BStatus_1 = NZ(oRow("ID_BStatus_1"), 0)
        _ID_BStatus_2 = NZ(oRow("ID_BStatus_2"), 0)
        _ID_BStatus_3 = NZ(oRow("ID_BStatus_3"), 0)
        _ID_BStatus_4 = NZ(oRow("ID_BStatus_4"), 0)
        _ID_Fundstatus = NZ(oRow("ID_Fundstatus"), 0)
        _ID_Bearbeitungsstatus = NZ(oRow("ID_Bearbeitungsstatus"), 0)
        _ID_FundTyp = NZ(oRow("ID_FundTyp"), 0)
        _ID_Fundursache = NZ(oRow("ID_Fundursache"), 0)
        _ID_Fundzustand = NZ(oRow("ID_Fundzustand"), 0)
        _ID_Vorgang = NZ(oRow("ID_Vorgang"), 0)
        _ID_Qualitaet = NZ(oRow("ID_Qualitaet"), 0)
        _ID_Geschlecht = NZ(oRow("ID_Geschlecht"), 0)
        _ID_GenauigkeitDatum = NZ(oRow("ID_GenauigkeitDatum"), 0)
        _ID_GenauigkeitAnzahl = NZ(oRow("ID_GenauigkeitAnzahl"), 0)
        _ID_VerifikationRing = NZ(oRow("ID_VerifikationRing"), 0)
        _ID_Toleranz = NZ(oRow("ID_Toleranz"), 0)
        _Flag_LastImport = NZ(oRow("Flag_LastImport"), 0)
        _Flag_Gedruckt = NZ(oRow("Flag_Gedruckt"), 0)

        _Flag_CoordsLocked = NZ(oRow("Flag_CoordsLocked"), 0)
        ' Of the free-text columns, only Bemerkung is passed through RemoveInvalidChars.
        _Bemerkung = RemoveInvalidChars(NZ(oRow("Bemerkung"), ""))
        _Ortsbezeichnung = NZ(oRow("Ortsbezeichnung"), "")

        _xWGS84 = DBValueToDouble(oRow("xWGS84"))
        _yWGS84 = DBValueToDouble(oRow("yWGS84"))
        _Datum = DBValueToNullableDate(oRow("Datum"), True)
        _DatumWiedervorlage = DBValueToNullableDate(oRow("DatumWiedervorlage"), True)
        ' The column names differ from the field names here: Masse feeds Gewicht, LenTeilfeder
        ' feeds Teilfederlaenge and LenFluegel feeds Fluegellaenge.
        _Gewicht = DBValueToNullableDouble(oRow("Masse"))
        _Teilfederlaenge = DBValueToNullableDouble(oRow("LenTeilfeder"))
        _Fluegellaenge = DBValueToNullableDouble(oRow("LenFluegel"))
        _Fett = DBValueToNullableInteger(oRow("Fett"))
        _Muskel = DBValueToNullableInteger(oRow("Muskel"))

        _ID_ArtSonderkennzeichen = NZ(oRow("ID_ArtSonderkennzeichen"), 0)
        _ID_InhaltSonderkennzeichen = NZ(oRow("ID_InhaltSonderkennzeichen"), 0)
        ' The marking is kept upper-case whatever casing the database holds.
        _Sonderkennzeichen = NZ(oRow("Sonderkennzeichen"), "").ToString().ToUpper()
        _Aktenzeichen = NZ(oRow("Aktenzeichen"), "")

        ' The value is turned into text and any dot is replaced by a comma before CDbl_DE parses
        ' it, so 12.5 is handed over as "12,5".
        _Flugstrecke = CDbl_DE(NZ(oRow("Flugstrecke"), 0).ToString.Replace(".", ","))
        _wwFlugstrecke = CDbl_DE(NZ(oRow("wwFlugstrecke"), 0).ToString.Replace(".", ","))
        _Tagesdifferenz = NZ(oRow("Tagesdifferenz"), 0)
        _wwTagesdifferenz = NZ(oRow("wwTagesdifferenz"), 0)
        _Flugrichtung = NZ(oRow("Flugrichtung"), "")
        _wwFlugrichtung = NZ(oRow("wwFlugrichtung"), "")
        _Zeitdifferenz = NZ(oRow("Zeitdifferenz"), "")
        _wwZeitdifferenz = NZ(oRow("wwZeitdifferenz"), "")

        _Brutnummer = DBValueToNullableInteger(oRow("Brutnummer"))
        _AnzahlUnberingt = DBValueToNullableInteger(oRow("AnzahlUnberingt"))

        _Flag_KorrekturDataValid = NZ(oRow("Flag_KorrekturDataValid"), 0)
        _Flag_DataValid = NZ(oRow("Flag_DataValid"), 0)
        _Flag_DruckstatusValid = NZ(oRow("Flag_DruckstatusValid"), 0)

        ' These counters exist only in some query variants; without the column the value 0 set by
        ' ClearData remains.
        If oRow.Table.Columns().Contains("CountFehler") = True Then
            _CountErrors = NZ(oRow("CountFehler"), 0)
        End If

        If oRow.Table.Columns().Contains("CountDruckpflicht") = True Then
            _CountDruckpflicht = NZ(oRow("CountDruckpflicht"), 0)
        End If

        ' Reset last, so a freshly loaded object reports no pending changes.
        _HasChanges = False
        _HasChangesSonderkennzeichen = False

        Return True
    End Function


    ''' <summary>
    ''' Saves the special marking as an alias of type Sonderkennzeichen, but only when it was
    ''' changed. The alias is opened through the current GUID_RingnummerAlias, filled with the
    ''' observation key and marking values, and stored; its GUID is then copied back so the
    ''' observation points to the stored alias. If the alias store fails, the function returns False
    ''' and the change flag stays set, so a later Store tries again.
    ''' </summary>
    Private Function StoreSonderkennzeichen(UpdateChangeDate As Boolean) As Boolean
        ' Sonderkennzeichen überprüfen und (ggf.) speichern
        If HasChangesSonderkennzeichen = False Then Return True

        Dim oAlias As New clsRingnummerAlias(_App, GUID_RingnummerAlias)

        With oAlias
            .GUID_Daten = Me.GUID_Daten
            .ID_AliasTyp = clsEnums.eAliasTyp.Sonderkennzeichen
            .ID_ArtSonderkennzeichen = ID_ArtSonderkennzeichen
            .ID_InhaltSonderkennzeichen = ID_InhaltSonderkennzeichen
            .Sonderkennzeichen = Me.Sonderkennzeichen

            ' Alias-Objekt updaten
            If .Store(True) = False Then Return False

            ' Neues Alias-Objekt in der Beobachtung setzen
            GUID_RingnummerAlias = .GUID_RingnummerAlias

            ' Sonderkennzeichen neu gespeichert
            HasChangesSonderkennzeichen = False
        End With

        Return True
    End Function


    ''' <summary>
    ''' Writes this observation through clsBeobachtung. It returns False when CanStore is False,
    ''' when no case number can be derived or when the main store fails; otherwise the result also
    ''' includes the special-marking store. bUpdateZusatzData chooses between a full status update
    ''' for the ring number and the lighter ring-used check for ringing records. bStoreAlias and
    ''' bStoreVerweise add alias and reference saving, which only runs when the earlier steps
    ''' succeeded.
    ''' </summary>
    Public Function Store(Optional bUpdateZusatzData As Boolean = True _
                          , Optional bStoreAlias As Boolean = False _
                          , Optional bStoreVerweise As Boolean = False) As Boolean

        Dim bUseOwnTransaction As Boolean = False
        ' Stays True unless the main record was actually stored; it is passed on to
        ' StoreSonderkennzeichen.
        Dim bUpdateTranslation As Boolean = True
        Dim bMainOK As Boolean = True
        Dim bHasNewVorgang As Boolean = False

        If Me.CanStore = False Then Return False

        ' The clsBeobachtung is kept between calls; if this object's key has changed since, for
        ' example after loading another row, the existing object is re-pointed to the new key.
        If _Beobachtung Is Nothing Then
            _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)
        Else
            ' Sicherstellen, dass das Beobachtungs-Objekt synchron ist
            If GUID_Equal(_Beobachtung.GUID_Daten, _GUID_Daten) = False Then
                _Beobachtung.GUID_Daten = _GUID_Daten
            End If
        End If

        With _Beobachtung
            .GUID_Daten_Insert = _GUID_Daten_Insert
            ' The insert key is handed over once and then cleared, so a second Store on the same
            ' object does not pass it again.
            _GUID_Daten_Insert = "" ' nur einmal!


            ' Wirbeldatenbank muss hier gesetzt werden, bevor die Brutnummer gesetzt wird
            .AddIn = clsEnums.eAddInType.Birdbase
            ' The database origin first gets a fixed default and is replaced only when this record
            ' carries its own origin.
            .GUID_Datenbankherkunft = FormatGUID_Std("{0EB41DBA-FB87-4AD6-B2F3-F9601B25DFE8}")

            If GUID_Empty(_GUID_Datenbankherkunft) = False Then
                .GUID_Datenbankherkunft = _GUID_Datenbankherkunft
            End If

            .Ringnummer = Ringnummer
            .Ringserie = Ringserie
            .Zentrale = Zentrale
            .Datum = Datum
            .Masse = Gewicht

            .Bemerkung = Bemerkung.Trim()
            .Ortsbezeichnung = Ortsbezeichnung.Trim()

            .GUID_Beobachter = GUID_Beobachter
            .GUID_Herkunft = GUID_Herkunft
            .GUID_Group = ""
            .Set_GUID_Ort(GUID_Ort, True)

            .ID_Art = ID_Art
            .ID_Alter = ID_Alter

            .ID_FundTyp = ID_FundTyp
            .ID_GenauigkeitDatum = ID_GenauigkeitDatum
            .ID_GenauigkeitAnzahl = ID_GenauigkeitAnzahl
            .ID_Toleranz = ID_Toleranz

            .ID_Qualitaet = ID_Qualitaet

            ' Geänderte Fundkoordinate (es sind in der Beobachtung identische Koordinaten zum Ort!)
            If _Beobachtung.xWGS84 <> xWGS84 Or _Beobachtung.yWGS84 <> yWGS84 Then
                ' Bei Änderung der Toleranz Kontrolle der Zeit- und Strecken-Differenz notwendig
                .SetNewFundpunkt(xWGS84, yWGS84, 4326, ID_Toleranz)
            End If

            ' eingegebener Vector überschreibt die Koordinaten
            .Vector_Grad = Vector_Grad
            .Vector_Meter = Vector_Meter

            .Flag_LastImport = Flag_LastImport

            ' *** Zusatzdaten ***
            .Zusatz.Geschlecht = ID_Geschlecht
            .Zusatz.ID_Art_Wirtsvogel = ID_Art_Wirtsvogel
            .Zusatz.ID_Fundzustand = ID_Fundzustand
            .Zusatz.ID_Fundursache = ID_Fundursache
            .Zusatz.ID_Fundstatus = ID_Fundstatus
            .Zusatz.ID_Bearbeitungsstatus = ID_Bearbeitungsstatus
            .Zusatz.ID_BStatus_1 = ID_BStatus_1
            .Zusatz.ID_BStatus_2 = ID_BStatus_2
            .Zusatz.ID_BStatus_3 = ID_BStatus_3
            .Zusatz.ID_BStatus_4 = ID_BStatus_4

            .Zusatz.ID_VerifikationRing = ID_VerifikationRing

            .Zusatz.LenFluegel = Fluegellaenge
            .Zusatz.LenTeilfeder = Teilfederlaenge
            .Zusatz.Fett = Fett
            .Zusatz.Muskel = Muskel
            .Zusatz.LenTeilfeder = Teilfederlaenge
            .Zusatz.AnzahlUnberingt = AnzahlUnberingt
            .Zusatz.Brutnummer = Brutnummer
            .Zusatz.Flag_Benachrichtigt = Flag_Gedruckt

            .Zusatz.Flag_CoordsLocked = Flag_CoordsLocked
            .Zusatz.DatumWiedervorlage = DatumWiedervorlage

            If Aktenzeichen.Trim() = "" Then
                ' Beobachtungen ohne Aktenzeichen nur in BirdBase bzw. bei speziellen 
                ' Benutzerrechten (AllowEditBirdBaseOrte) mit dem hier angegebenen Aktenzeichen
                If _App.UserRights.AllowEditBirdBaseOrte OrElse _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                    ' A transaction is opened only when none is running, and bUseOwnTransaction
                    ' records that this call owns it. Every commit or rollback below checks that
                    ' flag, so a transaction started by the caller is not ended here.
                    If _App.Database.HasTransaction = False Then
                        bUseOwnTransaction = True
                        _App.Database.BeginTransaction()
                    End If

                    If ID_Vorgang = 0 Then
                        ' Kein existierendes Aktenzeichen gefunden
                        ' --> neue Vorgangs-ID auslesen
                        ID_Vorgang = Functions.GetNextID_Vorgang(Zentrale, ID_FundTyp)
                        bHasNewVorgang = True
                    End If

                    ' Eigentliches Setzen des Aktenzeichen-Wertes (immer!)
                    .Zusatz.ID_Vorgang = ID_Vorgang
                    ' The Aktenzeichen is always rebuilt from ID_Vorgang, Zentrale and FundTyp,
                    ' including when a Vorgang already existed.
                    Aktenzeichen = Functions.GetAktenzeichen(ID_Vorgang, Zentrale, ID_FundTyp)
                    .Zusatz.Aktenzeichen = Aktenzeichen

                    ' An ID still 0 here means GetNextID_Vorgang returned 0. The call rolls back
                    ' its own transaction and returns before anything is saved.
                    If ID_Vorgang = 0 Then
                        ' Fehler: Es konnte nicht das Aktenzeichen ermittelt werden.
                        If _App.Database.HasTransaction = True And bUseOwnTransaction = True Then
                            _App.Database.RollbackTransaction()
                        End If
                        Return False
                    End If
                End If
            End If


            ' Nur speichern, wenn sich auch etwas geändert hat.
            If .HasChanges = True Or .HasChangesDetails = True Or .Zusatz.HasChanges = True Then
                ' Zwingend, damit auch alle anderen Felder aktualisiert werden
                .Zusatz.Flag_DataValid = False
                ' The validity flags are reset on every real save so that the dependent status
                ' fields are recalculated.
                .Zusatz.Flag_KorrekturDataValid = False
                .Zusatz.Flag_DruckstatusValid = False

                ' The outcome decides both the commit or rollback and whether the case counter is
                ' advanced.
                bMainOK = .Store(True)

                If bHasNewVorgang = True And bMainOK = True Then
                    Functions.SetLastID_Vorgang(Zentrale, ID_FundTyp, ID_Vorgang)
                End If

                ' For a new record, the key created by clsBeobachtung is adopted, so later stores
                ' update that row.
                If _GUID_Daten.Trim() = "" Then
                    _GUID_Daten = .GUID_Daten
                End If

                If _App.Database.HasTransaction = True And bUseOwnTransaction = True Then
                    If bMainOK = True Then
                        _App.Database.CommitTransaction()
                    Else
                        _App.Database.RollbackTransaction()
                    End If
                End If

                ' Cleared even when the store failed; the function returns False right after in
                ' that case.
                HasChanges = False
                bUpdateTranslation = False
            End If
        End With


        ' A failed main store skips the special marking, the ring updates, the aliases and the
        ' references.
        If bMainOK = False Then Return False

        ' Sonderkennzeichen überprüfen und (ggf.) speichern
        bMainOK = bMainOK And StoreSonderkennzeichen(bUpdateTranslation)


        ' The full update recalculates the status of every observation with this Zentrale,
        ' Ringserie and Ringnummer.
        If bUpdateZusatzData = True Then
            ' Vollständiges Update: Datensatzstatus der einzelnen Beobachtungen updaten
            FunctionsUpdateZusatzData.UpdateZusatzDataRingnummer(Zentrale, Ringserie, Ringnummer)
        Else
            ' Unvollständiges Update: Datensatzstatus prüfen
            Select Case ID_FundTyp
                ' Only ringing records get the ring-used check; other find types get no status
                ' update in this path.
                Case clsEnums.eFundTyp.Beringung
                    Functions.CheckRingVerwendet(Zentrale, Ringserie, Ringnummer)
            End Select
        End If

        If bMainOK = True Then
            ' Alle Aliases speichern
            If bStoreAlias = True Then StoreAlias()
            ' The references are saved with the current count of unringed birds.
            If bStoreVerweise = True Then StoreVerweise(AnzahlUnberingt)
        End If

        Return bMainOK
    End Function


    ''' <summary>
    ''' Computes the fix point from the Ort position plus a bearing and distance via
    ''' GISFunctions.GetVectorPoint. It stores the returned X/Y as WGS84 coordinates, keeps the
    ''' vector and copies the Ort's tolerance. When no Ort is set or no point comes back, it returns
    ''' False and nothing is changed.
    ''' </summary>
    Public Function SetVector(VectorGrad As Integer, VectorMeter As Integer) As Boolean
        If GUID_Empty(GUID_Ort) = True Then Return False

        Dim oVector As NetTopologySuite.Geometries.Coordinate = _App.NetObjects.GISFunctions.GetVectorPoint(Ort.xWGS84, Ort.yWGS84, VectorGrad, VectorMeter)
        If oVector Is Nothing Then Return False

        xWGS84 = oVector.X
        yWGS84 = oVector.Y

        Vector_Grad = VectorGrad
        Vector_Meter = VectorMeter

        ID_Toleranz = Ort.ID_Toleranz

        Return True
    End Function


    ''' <summary>
    ''' The inverse of SetVector: it sets the fix point directly and recomputes the vector from the
    ''' Ort. The length comes from GetLengthFromWGS84, and the angle is computed only when the
    ''' length exceeds 1; shorter distances count as the Ort itself and give vector 0/0. Example: a
    ''' length of 250.4 at an angle of 89.6 stores Vector_Meter 250 and Vector_Grad 90 after CInt
    ''' rounding, while a length of 0.6 stores 0 and 0.
    ''' </summary>
    Public Function SetKoords(xWGS84 As Double, yWGS84 As Double, Optional ID_Toleranz As clsEnums.eToleranz = clsEnums.eToleranz.unbekannt) As Boolean
        Dim dLen As Double
        Dim dAngle As Double = 0

        If GUID_Empty(GUID_Ort) = True Then Return False

        dLen = _App.NetObjects.GISFunctions.GetLengthFromWGS84(Ort.xWGS84, Ort.yWGS84, xWGS84, yWGS84)

        If dLen > 1 Then
            dAngle = _App.NetObjects.GISFunctions.GetAngle(Ort.xWGS84, Ort.yWGS84, xWGS84, yWGS84)
        Else
            dLen = 0
        End If

        ' Me. is required because the parameters have the same names as the properties.
        Me.xWGS84 = xWGS84
        Me.yWGS84 = yWGS84

        ' A caller that passes no tolerance gets genau_bis_100_m instead of unbekannt.
        If ID_Toleranz = clsEnums.eToleranz.unbekannt Then
            ID_Toleranz = clsEnums.eToleranz.genau_bis_100_m
        End If
        Me.ID_Toleranz = ID_Toleranz

        Vector_Grad = CInt(dAngle)
        Vector_Meter = CInt(dLen)

        Return True
    End Function


#End Region

#End Region

End Class
