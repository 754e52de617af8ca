' Checks observations of ringed animals (a ringing or a refind) against every database record
' carrying the same ring number and against per-species measurement ranges, and gathers correction
' notes for whatever fails. Either public check overload loads the ring's records in date order
' and hands each observation, together with that shared table, to CheckBatBaseBeobachtungInt,
' which raises notes through AddKorrekturData. Notes and the GUIDs of checked records build up in
' KorrekturData and _GUIDs_Daten across calls until Reset runs. Disabled correction types are kept
' separately and survive Reset. With StoreData set, a run starts from a Reset and ends by writing
' its notes through StoreKorrekturData.
Option Explicit On

Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components

Public Class clsCheckBatBaseBeobachtung

  Private _App As clsApplication = Nothing
  ''' <summary>
  ''' Correction notes collected so far. AddKorrekturData keeps at most one entry per pair of record
  ''' GUID and correction type.
  ''' </summary>
  Private _KorrekturData As New List(Of clsKorrekturInformationenItem)
  ''' <summary>
  ''' Correction types to suppress; AddKorrekturData drops any note of these types. Only
  ''' ResetDisabledKorrekturTyp empties this list, and Reset leaves it alone.
  ''' </summary>
  Private _DisabledKorrekturTyp As New List(Of eKorrekturTyp)
  Private _Functions As clsBatBaseFunctions = Nothing
  ''' <summary>
  ''' GUID of every observation passed through CheckBatBaseBeobachtungInt, including those that got
  ''' no note, so StoreKorrekturData can clear and re-mark all of them.
  ''' </summary>
  Private _GUIDs_Daten As New List(Of String)

  Private ReadOnly Property Functions As clsBatBaseFunctions
    Get
      ' Built lazily on first use with whatever application is set at that moment; replacing
      ' Application afterwards keeps this same instance.
      If _Functions Is Nothing Then _Functions = New clsBatBaseFunctions(_App)

      Return _Functions
    End Get
  End Property

  Public ReadOnly Property KorrekturData As List(Of clsKorrekturInformationenItem)
    Get
      Return _KorrekturData
    End Get
  End Property

  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value

      ' Assigning an application, the constructor included, drops collected notes and checked
      ' GUIDs while the disabled types stay.
      Reset()
    End Set
  End Property

  Public Sub New(ByVal Application As clsApplication)
    Me.Application = Application
  End Sub

  Public Sub Reset()
    _KorrekturData?.Clear()
    _GUIDs_Daten?.Clear()
  End Sub

  Public Sub ResetDisabledKorrekturTyp()
    _DisabledKorrekturTyp?.Clear()
  End Sub

  ''' <summary>
  ''' Idempotent switch: disabling a type already in the list or enabling one not in it changes
  ''' nothing, so the list never holds duplicates.
  ''' </summary>
  Public Sub DisabledKorrekturTyp(ByVal ID_KorrekturTyp As eKorrekturTyp, ByVal IsDisabled As Boolean)
    If IsDisabled Then
      If Not _DisabledKorrekturTyp.Contains(ID_KorrekturTyp) Then _DisabledKorrekturTyp.Add(ID_KorrekturTyp)
    Else
      If _DisabledKorrekturTyp.Contains(ID_KorrekturTyp) Then _DisabledKorrekturTyp.Remove(ID_KorrekturTyp)
    End If
  End Sub

  ''' <summary>
  ''' Central sink for all notes. A disabled type is dropped, and a second note for the same record
  ''' and type is ignored, so the first note's Bemerkung is the one kept; for example, a second
  ''' BatBase_Masse_Not_Valid for the same GUID adds nothing.
  ''' </summary>
  Private Sub AddKorrekturData(ByVal ID_KorrekturTyp As eKorrekturTyp, ByVal GUID_Daten As String, Optional ByVal Bemerkung As String = "")
    Dim oKorrekturData As New clsKorrekturInformationenItem

    If _DisabledKorrekturTyp.Contains(ID_KorrekturTyp) Then Return

    For Each aKorrekturData As clsKorrekturInformationenItem In _KorrekturData
      If GUID_Equal(aKorrekturData.GUID_Daten, GUID_Daten) And aKorrekturData.ID_KorrekturTyp = ID_KorrekturTyp Then Return
    Next

    With oKorrekturData
      .GUID_Daten = GUID_Daten
      .ID_KorrekturTyp = ID_KorrekturTyp
      .Bemerkung = Bemerkung
    End With

    _KorrekturData.Add(oKorrekturData)
  End Sub

  ''' <summary>
  ''' Common SELECT for the ring's records, without WHERE or ORDER BY, which callers append. The
  ''' LEFT JOIN keeps records that have no tblDatenZusatz row; their ID_Geschlecht comes back null
  ''' and the checks read it as 0 through NZ.
  ''' </summary>
  Private Function GetFieldSQL() As String
    Dim oSB As New Text.StringBuilder

    oSB.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.ID_FundTyp AS ID_FundTyp, tblDaten.ID_Art AS ID_Art, tblDaten.GUID_Beobachter AS GUID_Beobachter, ")
    oSB.Append("tblDatenZusatz.ID_Geschlecht AS ID_Geschlecht, tblDaten.ID_Alter AS ID_Alter, tblDaten.ID_Nachweistyp AS ID_Nachweistyp, ")
    oSB.Append("tblDaten.Datum AS Datum, tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.GUID_Ort AS GUID_Ort, tblDaten.Vector_Meter AS Vector_Meter ")
    oSB.Append("FROM tblDaten ")
    oSB.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")

    GetFieldSQL = oSB.ToString
  End Function

  ''' <summary>
  ''' Writes the collected notes in three statements whose order matters: first delete the old notes
  ''' for every checked record, then insert the new ones, then mark those records as checked.
  ''' Deleting first stops a record that is now correct from keeping stale notes. Returns True on
  ''' every path that finishes.
  ''' </summary>
  Private Function StoreKorrekturData() As Boolean
    Dim oSB_IN As New System.Text.StringBuilder
    Dim oSB As New System.Text.StringBuilder
    Dim sSQL As String

    ' Im Vorfeld die Korrekturen für die Daten löschen
    For Each sGUID In _GUIDs_Daten
      If oSB_IN.Length > 0 Then oSB_IN.Append(",")
      oSB_IN.Append(FormatGUID(sGUID, _App.Database.OLEDBConnection, ",", True))
    Next

    ' Only corrections whose type lies between 101 and 199 are removed, so other correction rows
    ' on the same records stay. The delete is skipped entirely when no record was checked.
    If oSB_IN.Length > 0 Then _App.Database.Execute("DELETE FROM tblKorrekturInformationen WHERE GUID_Daten IN (" & oSB_IN.ToString & ") AND ID_KorrekturTyp BETWEEN 101 AND 199")

    oSB.Clear()
    ' Notes whose record GUID is empty are left out. Each remaining note becomes one VALUES tuple
    ' with a freshly generated key, and all tuples go out as a single multi-row INSERT.
    For Each oInfo In KorrekturData
      If GUID_Empty(oInfo.GUID_Daten) Then Continue For

      If oSB.Length > 0 Then oSB.Append(",")
      oSB.Append("(" & FormatGUID(Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(oInfo.GUID_Daten, _App.Database.OLEDBConnection, ",", True) & "," & oInfo.ID_KorrekturTyp & "," & FormatValue(oInfo.Bemerkung) & ")")
    Next

    ' DatenZusatz nachtragen
    If oSB.Length > 0 Then
      sSQL = "INSERT INTO tblKorrekturInformationen (GUID_KorrekturInformationen,GUID_Daten,ID_KorrekturTyp,Bemerkung) VALUES " & oSB.ToString

      _App.Database.Execute(sSQL)
    End If

    ' Every checked record gets the valid flag, including records that produced no note; only rows
    ' whose flag is 0 are changed.
    If oSB_IN.ToString.Trim <> "" Then _App.Database.Execute("UPDATE tblDatenZusatz SET Flag_KorrekturDataValid=1 WHERE GUID_Daten IN (" & oSB_IN.ToString & ") AND Flag_KorrekturDataValid=0")

    Return True
  End Function

  ''' <summary>
  ''' Entry by record GUID: reads that record's ring number and checks the whole observation set of
  ''' that ring. Returns silently, with nothing reset or stored, when no record has this GUID; a
  ''' null ring number becomes an empty string.
  ''' </summary>
  Public Sub CheckBatBaseBeobachtungen(ByVal GUID_Daten As String, Optional ByVal StoreData As Boolean = False)
    Dim ds As DataSet = _App.Database.GetDataset("SELECT Ringnummer AS Ringnummer FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True))
    Dim oBeobachtungen As clsBatBaseBeobachtungen

    If ds.Tables(0).Rows.Count = 0 Then Return
    oBeobachtungen = New clsBatBaseBeobachtungen(_App, NZ(ds.Tables(0).Rows(0).Item("Ringnummer"), ""))
    CheckBatBaseBeobachtungen(oBeobachtungen, StoreData)
  End Sub

  Public Sub CheckBatBaseBeobachtungen(ByVal oBeobachtungen As clsBatBaseBeobachtungen, Optional ByVal StoreData As Boolean = False)
    Dim oDataTable As DataTable
    Dim oSB As New System.Text.StringBuilder

    ' Without StoreData, notes from earlier calls are kept, which lets a caller collect several
    ' rings before reading KorrekturData.
    If StoreData = True Then Reset()

    oSB.Append(GetFieldSQL)
    ' Matching uses the trimmed, upper-cased ring number with single quotes doubled, so the table
    ' holds every record of this ring, including the observations checked below.
    oSB.Append("WHERE UPPER(tblDaten.Ringnummer) IN ('" & oBeobachtungen.Ringnummer.Trim.ToUpper.Replace("'", "''") & "')")
    oSB.Append("ORDER BY tblDaten.Datum, tblDaten.ID_Fundtyp")
    oDataTable = _App.Database.GetDataset(oSB.ToString).Tables(0)
    Functions.MoveNullDatumToEnd(oDataTable)

    ' The ringing is checked first, then each refind in index order, all against this one table.
    ' Because the duplicate-ringing pass rewrites rows in the table, the effects of an earlier
    ' check carry into later ones.
    If oBeobachtungen.HasBeringung Then CheckBatBaseBeobachtungInt(oBeobachtungen.Beringung_Data, oDataTable)

    For tmp = 0 To oBeobachtungen.Wiederfunde_Count - 1
      CheckBatBaseBeobachtungInt(oBeobachtungen.Wiederfund_Data(tmp), oDataTable)
    Next

    If StoreData = True Then StoreKorrekturData()
  End Sub

  ''' <summary>
  ''' Same flow as the ring-set overload, applied to a single observation.
  ''' </summary>
  Public Sub CheckBatBaseBeobachtung(ByVal oBeobachtung As clsBatBaseBeobachtung, Optional ByVal StoreData As Boolean = False)
    Dim oDataTable As DataTable
    Dim oSB As New System.Text.StringBuilder

    If StoreData = True Then Reset()

    oSB.Append(GetFieldSQL)
    oSB.Append("WHERE UPPER(tblDaten.Ringnummer) IN ('" & oBeobachtung.Ringnummer.Trim.ToUpper.Replace("'", "''") & "')")
    oSB.Append("ORDER BY tblDaten.Datum, tblDaten.ID_Fundtyp")
    oDataTable = _App.Database.GetDataset(oSB.ToString).Tables(0)
    Functions.MoveNullDatumToEnd(oDataTable)

    CheckBatBaseBeobachtungInt(oBeobachtung, oDataTable)

    If StoreData = True Then StoreKorrekturData()
  End Sub

  ''' <summary>
  ''' Runs every check for one observation against the ring's records in oDataTable and reports
  ''' through AddKorrekturData. A missing or invalid date ends the checks early. Otherwise it tests
  ''' coordinates, place, observer, species, duplicate ringings, the order of ringing and refinds,
  ''' species measurement ranges, and compares sex and species with earlier records and with the
  ''' ringing.
  ''' </summary>
  Private Sub CheckBatBaseBeobachtungInt(ByVal oBeobachtung As clsBatBaseBeobachtung, ByVal oDataTable As DataTable)
    Dim oSB As New System.Text.StringBuilder
    Dim sGUID_Daten As String
    Dim bFehler As Boolean = False
    Dim dDatum As Date
    Dim bExistsBeringung As Boolean = False
    Dim bExistsVorherigeBeobachtung As Boolean = False
    Dim bExistsBeobachtung As Boolean = False
    Dim bBeobachtungExistsTotfund As Boolean = False
    Dim iGeschlecht As Integer = 0
    Dim iGeschlecht_Beringung As Integer = 0
    Dim iAlter_Last As Integer = 0
    Dim iArt_Last As Integer = 0
    Dim iArt_Beringung As Integer = 0
    Dim oNullableDatum As New Nullable(Of Date)
    Dim oArtData As clsArtDataBiometric
    Dim sGUID As String
    Dim bMasseKorDone As Boolean
    Dim iFundtyp As Integer

    ' Recorded before any early return, so even an observation stopped by a bad date has its old
    ' notes cleared and its flag set when stored.
    If Not _GUIDs_Daten.Contains(oBeobachtung.GUID_Daten) Then _GUIDs_Daten.Add(oBeobachtung.GUID_Daten)

    sGUID_Daten = oBeobachtung.GUID_Daten
    iFundtyp = 0

    ' Korrekturen gelten nicht für MGP-EXcel Recherche Foldermatching
    Select Case oBeobachtung.ID_Qualitaet
      ' set aside: no eRecherche_Qualitaet in this version: Case eRecherche_Qualitaet.BeringungsFotoAlsBeringung, eRecherche_Qualitaet.Bruecken_Beobachtung
        ' Überprüfungen erfolgen nicht
      Case Else
        ' Erstmal das Datum prüfen
        If oBeobachtung.Datum Is Nothing Then
          Call AddKorrekturData(eKorrekturTyp.BatBase_Datum_Not_Set, sGUID_Daten)

          bFehler = True
        ElseIf oBeobachtung.Datum.Value.Year < 1753 OrElse oBeobachtung.Datum > Now Then
          Call AddKorrekturData(eKorrekturTyp.BatBase_Datum_Not_Valid, sGUID_Daten, "Jahresangabe: " & oBeobachtung.Datum.Value.Year)

          bFehler = True
        End If

        ' Nothing else is checked for an observation without a usable date, which lets the later
        ' date comparisons assume Datum has a value.
        If bFehler Then Return

        If oDataTable Is Nothing Then Return

        ' Coordinates count as unset only when both are exactly zero.
        If oBeobachtung.xWGS84 = 0 AndAlso oBeobachtung.yWGS84 = 0 Then Call AddKorrekturData(eKorrekturTyp.BatBase_Coords_Not_Set, sGUID_Daten)
        If GUID_Empty(oBeobachtung.GUID_Ort) Then Call AddKorrekturData(eKorrekturTyp.BatBase_Ort_Not_Set, sGUID_Daten)

        ' The missing-person note depends on find type: a ringing reports a missing ringer, and
        ' any other type reports a missing finder.
        Select Case oBeobachtung.ID_FundTyp
          Case eFundTyp.Beringung
            If GUID_Empty(oBeobachtung.GUID_Beobachter) Then Call AddKorrekturData(eKorrekturTyp.BatBase_Beringer_Not_Set, sGUID_Daten)
          Case Else
            If GUID_Empty(oBeobachtung.GUID_Beobachter) Then Call AddKorrekturData(eKorrekturTyp.BatBase_Finder_Not_Set, sGUID_Daten)
        End Select

        If oBeobachtung.ID_Art = 0 Then Call AddKorrekturData(eKorrekturTyp.BatBase_Art_Not_Set, sGUID_Daten)

        ' Beringunstyp prüfen und von Totfund auf Wiederfund ändern, falls ein doppelter Beringungs-Eintrag in der DB vorhanden ist
        bExistsBeringung = False
        ' Counts ringing rows. Every ringing after the first is rewritten in the loaded table to a
        ' refind, so later scans, and later calls sharing the same table, see a single ringing.
        ' The duplicate note therefore goes only to the observation being checked when the
        ' duplicate is first met; with two ringing rows, just the first checked observation gets
        ' BatBase_More_than_One_Beringung.
        For Each r As DataRow In oDataTable.Rows
          Select Case NZ(r.Item("ID_Fundtyp"), 0)
            Case eFundTyp.Beringung
              If bExistsBeringung = True Then
                ' Doppelte Beringung in der DB
                ' Beringung auf Wiederfund ändern, damit keine Korrektur ausgelöst wird
                r.Item("ID_Fundtyp") = eFundTyp.Wiederfund

                Call AddKorrekturData(eKorrekturTyp.BatBase_More_than_One_Beringung, sGUID_Daten)
              Else
                bExistsBeringung = True
              End If
          End Select
        Next

        Select Case oBeobachtung.ID_FundTyp
          Case eFundTyp.Wiederfund ' set aside: no eFundTyp.Mangelerfassung in this version
            ' Prüfung ob bereits eine Beringung/Wiederfund/Mangelerfassung erfolgt ist.
            If bExistsBeringung = False Then Call AddKorrekturData(eKorrekturTyp.BatBase_Wiederfund_Without_Beringung, sGUID_Daten)

            ' Beringung suchen
            For Each r As DataRow In oDataTable.Rows
              Select Case NZ(r.Item("ID_Fundtyp"), 0)
                Case eFundTyp.Beringung
                  ' Takes species, sex and date from the first ringing row in table order and
                  ' stops there. Species or sex values of zero leave the running value at 0.
                  If iArt_Beringung = 0 AndAlso NZ(r.Item("ID_Art"), 0) > 0 Then iArt_Beringung = NZ(r.Item("ID_Art"), 0)
                  If iGeschlecht_Beringung = 0 AndAlso NZ(r.Item("ID_Geschlecht"), 0) > 0 Then iGeschlecht_Beringung = NZ(r.Item("ID_Geschlecht"), 0)

                  If oNullableDatum Is Nothing AndAlso IsDate(NZ(r.Item("Datum"), "")) Then oNullableDatum = CDate(NZ(r.Item("Datum"), ""))

                  Exit For
              End Select
            Next

            If oBeobachtung.Datum IsNot Nothing AndAlso oNullableDatum IsNot Nothing Then
              ' When both dates carry a time of day, the full timestamps are compared; if either
              ' sits at midnight, only the calendar days are. Example: a ringing on 1 May at 22:00
              ' and a refind on 1 May at 21:00 are flagged, but a refind entered as 1 May without
              ' a time is not.
              If oBeobachtung.Datum.Value.Date.Ticks <> oBeobachtung.Datum.Value.Ticks AndAlso oNullableDatum.Value.Date.Ticks <> oNullableDatum.Value.Ticks Then
                If oBeobachtung.Datum < oNullableDatum Then
                  Call AddKorrekturData(eKorrekturTyp.BatBase_Wiederfund_Before_Beringung, sGUID_Daten, "Datum Beringung: " & oNullableDatum.Value.ToString("dd.MM.yyyy") & ", Datum Wiederfund: " & oBeobachtung.Datum.Value.ToString("dd.MM.yyyy"))
                End If
              Else
                If oBeobachtung.Datum.Value.Date < oNullableDatum.Value.Date Then
                  Call AddKorrekturData(eKorrekturTyp.BatBase_Wiederfund_Before_Beringung, sGUID_Daten, "Datum Beringung: " & oNullableDatum.Value.ToString("dd.MM.yyyy") & ", Datum Wiederfund: " & oBeobachtung.Datum.Value.ToString("dd.MM.yyyy"))
                End If
              End If
            End If
          ' For a ringing or any other non-refind, each refind row dated earlier than this
          ' observation is reported. The note gives this observation's date as the ringing date,
          ' and the same time-of-day rule as above chooses between a timestamp and a day
          ' comparison.
          Case Else
            ' Prüfung ob es andere Wiederfunde/Mangelerfassungen zum Datum gibt
            If oBeobachtung.Datum IsNot Nothing Then
              ' Wiederfunde/Mangelerfassungen suchen
              For Each r As DataRow In oDataTable.Rows
                Select Case NZ(r.Item("ID_Fundtyp"), 0)
                  Case eFundTyp.Wiederfund ' set aside: no eFundTyp.Mangelerfassung in this version
                    If IsDate(NZ(r.Item("Datum"), "")) Then
                      dDatum = NZ(r.Item("Datum"), "")

                      If oBeobachtung.Datum.Value.Date.Ticks <> oBeobachtung.Datum.Value.Ticks AndAlso dDatum.Date.Ticks <> dDatum.Ticks Then
                        If dDatum < oBeobachtung.Datum Then
                          Call AddKorrekturData(eKorrekturTyp.BatBase_Wiederfund_Before_Beringung, sGUID_Daten, "Datum Beringung: " & oBeobachtung.Datum.Value.ToString("dd.MM.yyyy") & ", Datum Wiederfund: " & dDatum.ToString("dd.MM.yyyy"))
                        End If
                      Else
                        If dDatum.Date < oBeobachtung.Datum.Value.Date Then
                          Call AddKorrekturData(eKorrekturTyp.BatBase_Wiederfund_Before_Beringung, sGUID_Daten, "Datum Beringung: " & oBeobachtung.Datum.Value.ToString("dd.MM.yyyy") & ", Datum Wiederfund: " & dDatum.ToString("dd.MM.yyyy"))
                        End If
                      End If
                    End If
                End Select
              Next
            End If
        End Select

        ' Species ranges are looked up for the observation's species even when ID_Art is 0.
        oArtData = _App.NetObjects.ArtData.ArtDataBiometric(oBeobachtung.ID_Art)

        ' Each measure gets at most one note. Below the minimum is tested first, then above the
        ' maximum; with no maximum set, anything above 100 is flagged without a bound in the text.
        ' A value of 0 counts as not entered. Example: a mass of 3 with a minimum of 5 gives
        ' "Gewicht: 3 g, Minimalwert: 5 g", and a mass of 120 with no maximum gives "Gewicht: 120
        ' g".
        bMasseKorDone = False
        If oBeobachtung.Masse Is Nothing Then
          ' keine Beringungsdaten eingegeben
        Else
          ' Korrektur der Gewichte
          If oArtData.Masse_BatBase_Min > 0 And bMasseKorDone = False Then
            If oBeobachtung.Masse <> 0 AndAlso oBeobachtung.Masse < oArtData.Masse_BatBase_Min Then
              Call AddKorrekturData(eKorrekturTyp.BatBase_Masse_Not_Valid, sGUID_Daten, "Gewicht: " & oBeobachtung.Masse & " g, Minimalwert: " & oArtData.Masse_BatBase_Min & " g")

              bMasseKorDone = True
            End If
          End If
          If oArtData.Masse_BatBase_Max > 0 And bMasseKorDone = False Then
            If oBeobachtung.Masse <> 0 AndAlso oBeobachtung.Masse > oArtData.Masse_BatBase_Max Then
              Call AddKorrekturData(eKorrekturTyp.BatBase_Masse_Not_Valid, sGUID_Daten, "Gewicht: " & oBeobachtung.Masse & " g, Maximalwert: " & oArtData.Masse_BatBase_Max & " g")

              bMasseKorDone = True
            End If
          End If
          If oArtData.Masse_BatBase_Max = 0 And bMasseKorDone = False Then
            If oBeobachtung.Masse <> 0 AndAlso oBeobachtung.Masse > 100 Then Call AddKorrekturData(eKorrekturTyp.BatBase_Masse_Not_Valid, sGUID_Daten, "Gewicht: " & oBeobachtung.Masse & " g") : bMasseKorDone = True
          End If
        End If

        ' The same flag is reused for the forearm length, with the same minimum, maximum and
        ' over-100 rules, measured in mm.
        bMasseKorDone = False
        If oBeobachtung.LenUnterarm Is Nothing Then
          ' keine Beringungsdaten eingegeben
        Else
          ' Korrektur der Unterarmlänge
          If oArtData.Unterarmlaenge_Min > 0 And bMasseKorDone = False Then
            If oBeobachtung.LenUnterarm <> 0 AndAlso oBeobachtung.LenUnterarm < oArtData.Unterarmlaenge_Min Then
              Call AddKorrekturData(eKorrekturTyp.BatBase_Unterarm_Not_Valid, sGUID_Daten, "Länge Unterarm: " & oBeobachtung.LenUnterarm & " mm, Minimalwert: " & oArtData.Unterarmlaenge_Min & " mm")

              bMasseKorDone = True
            End If
          End If
          If oArtData.Unterarmlaenge_Max > 0 And bMasseKorDone = False Then
            If oBeobachtung.LenUnterarm <> 0 AndAlso oBeobachtung.LenUnterarm > oArtData.Unterarmlaenge_Max Then
              Call AddKorrekturData(eKorrekturTyp.BatBase_Unterarm_Not_Valid, sGUID_Daten, "Länge Unterarm: " & oBeobachtung.LenUnterarm & " mm, Maximalwert: " & oArtData.Unterarmlaenge_Max & " mm")

              bMasseKorDone = True
            End If
          End If
          If oArtData.Unterarmlaenge_Max = 0 And bMasseKorDone = False Then
            If oBeobachtung.LenUnterarm <> 0 AndAlso oBeobachtung.LenUnterarm > 100 Then Call AddKorrekturData(eKorrekturTyp.BatBase_Unterarm_Not_Valid, sGUID_Daten, "Länge Unterarm: " & oBeobachtung.LenUnterarm & " mm") : bMasseKorDone = True
          End If
        End If

        ' The same rules apply again to the fifth finger length.
        bMasseKorDone = False
        If oBeobachtung.Len5Finger Is Nothing Then
          ' keine Beringungsdaten eingegeben
        Else
          ' Korrektur der Länge 5. Finger
          If oArtData.Laenge5Finger_Min > 0 And bMasseKorDone = False Then
            If oBeobachtung.Len5Finger <> 0 AndAlso oBeobachtung.Len5Finger < oArtData.Laenge5Finger_Min Then
              Call AddKorrekturData(eKorrekturTyp.BatBase_5Finger_Not_Valid, sGUID_Daten, "Länge 5. Finger: " & oBeobachtung.Len5Finger & " mm, Minimalwert: " & oArtData.Laenge5Finger_Min & " mm")

              bMasseKorDone = True
            End If
          End If
          If oArtData.Laenge5Finger_Max > 0 And bMasseKorDone = False Then
            If oBeobachtung.Len5Finger <> 0 AndAlso oBeobachtung.Len5Finger > oArtData.Laenge5Finger_Max Then
              Call AddKorrekturData(eKorrekturTyp.BatBase_5Finger_Not_Valid, sGUID_Daten, "Länge 5. Finger: " & oBeobachtung.Len5Finger & " mm, Maximalwert: " & oArtData.Laenge5Finger_Max & " mm")

              bMasseKorDone = True
            End If
          End If
          If oArtData.Laenge5Finger_Max = 0 And bMasseKorDone = False Then
            If oBeobachtung.Len5Finger <> 0 AndAlso oBeobachtung.Len5Finger > 100 Then Call AddKorrekturData(eKorrekturTyp.BatBase_5Finger_Not_Valid, sGUID_Daten, "Länge 5. Finger: " & oBeobachtung.Len5Finger & " mm") : bMasseKorDone = True
          End If
        End If

        ' Walks the date-ordered rows until it reaches this observation's own record or a row
        ' dated after it. Each row passed, including rows whose date cannot be read, counts as an
        ' earlier observation. Its non-zero sex, age and species overwrite the running values, so
        ' the latest earlier value wins. A row on the same date, with coordinates equal after
        ' rounding to two decimals and the same find type, marks this observation as already
        ' present, and that row still counts as earlier.
        For Each r As DataRow In oDataTable.Rows
          sGUID = NZ(r.Item("GUID_Daten"), "").ToString
          If GUID_Equal(sGUID, sGUID_Daten) Then
            Exit For
          ElseIf IsDate(NZ(r.Item("Datum"), "")) AndAlso CDate(NZ(r.Item("Datum"), "")) > oBeobachtung.Datum Then
            Exit For    ' Die Datensätze haben nach dem Sort die richtige zeitliche Reihenfolge
          ElseIf IsDate(NZ(r.Item("Datum"), "")) AndAlso CDate(NZ(r.Item("Datum"), "")) = oBeobachtung.Datum Then
            If Math.Round(oBeobachtung.xWGS84, 2) = Math.Round(NZ(r.Item("xWGS84"), 0), 2) And Math.Round(oBeobachtung.yWGS84, 2) = Math.Round(NZ(r.Item("yWGS84"), 0), 2) Then
              If oBeobachtung.ID_FundTyp = CInt(NZ(r.Item("ID_Fundtyp"), 0)) Then
                iFundtyp = NZ(r.Item("ID_Fundtyp"), 0)

                bExistsBeobachtung = True
              End If
            End If
          End If

          bExistsVorherigeBeobachtung = True
          If NZ(r.Item("ID_Geschlecht"), 0) > 0 Then iGeschlecht = NZ(r.Item("ID_Geschlecht"), 0)
          If NZ(r.Item("ID_Alter"), 0) > 0 Then iAlter_Last = NZ(r.Item("ID_Alter"), 0)
          If NZ(r.Item("ID_Art"), 0) > 0 Then iArt_Last = NZ(r.Item("ID_Art"), 0)

          ' Any earlier dead find makes every later non-dead record for this ring get a note.
          ' set aside: no eKat (Nachweistyp) in this version: Select Case NZ(r.Item("ID_Nachweistyp"), 0)
            ' set aside: no eKat (Nachweistyp) in this version: Case eKat.Tot, eKat.TotUnbekannt, eKat.TotZufallsfund
              ' set aside: no eKat (Nachweistyp) in this version: bBeobachtungExistsTotfund = True
          ' set aside: no eKat (Nachweistyp) in this version: End Select
        Next

        ' Every comparison below needs at least one earlier record, so an observation with none
        ' gets no duplicate, sex or species note.
        If bExistsVorherigeBeobachtung = True Then
          If bBeobachtungExistsTotfund = True Then
            Select Case oBeobachtung.ID_Nachweistyp
              ' set aside: no eKat (Nachweistyp) in this version: Case eKat.Tot, eKat.TotUnbekannt, eKat.TotZufallsfund
                ' Totfund nach Totfund
              Case Else
                Call AddKorrekturData(eKorrekturTyp.BatBase_Wiederfund_After_Totfund, sGUID_Daten)
            End Select
          End If

          ' A duplicate ringing and a duplicate refind are reported under different correction
          ' types.
          If bExistsBeobachtung = True Then
            If oBeobachtung.ID_FundTyp = iFundtyp Then
              Select Case oBeobachtung.ID_FundTyp
                Case eFundTyp.Beringung
                  Call AddKorrekturData(eKorrekturTyp.BatBase_Beringung_In_DataBase, sGUID_Daten)
                Case Else
                  Call AddKorrekturData(eKorrekturTyp.BatBase_Wiederfund_In_DataBase, sGUID_Daten)
              End Select
            End If
          End If

          ' Sex is compared only when both this observation and the compared value are male or
          ' female, so an unknown or zero value on either side raises no note. Two separate notes
          ' compare against the last earlier record and against the ringing.
          Select Case oBeobachtung.Zusatz.Geschlecht
            Case clsEnums.eGeschlecht.Maennlich, clsEnums.eGeschlecht.Weiblich
              If iGeschlecht = clsEnums.eGeschlecht.Maennlich OrElse iGeschlecht = clsEnums.eGeschlecht.Weiblich Then
                If oBeobachtung.Zusatz.Geschlecht <> iGeschlecht Then
                  oSB.Clear()

                  oSB.Append("Geschlecht letzte Beobachtung: ")
                  Select Case iGeschlecht
                    Case clsEnums.eGeschlecht.Maennlich : oSB.Append("männlich")
                    Case clsEnums.eGeschlecht.Weiblich : oSB.Append("weiblich")
                    Case clsEnums.eGeschlecht.Unbekannt : oSB.Append("unbekannt")
                  End Select
                  oSB.Append(", Geschlecht Beobachtung: ")
                  Select Case oBeobachtung.Zusatz.Geschlecht
                    Case clsEnums.eGeschlecht.Maennlich : oSB.Append("männlich")
                    Case clsEnums.eGeschlecht.Weiblich : oSB.Append("weiblich")
                    Case clsEnums.eGeschlecht.Unbekannt : oSB.Append("unbekannt")
                  End Select

                  Call AddKorrekturData(eKorrekturTyp.BatBase_Geschlecht_Changed_Last, sGUID_Daten, oSB.ToString)
                End If
              End If

              If iGeschlecht_Beringung = clsEnums.eGeschlecht.Maennlich OrElse iGeschlecht_Beringung = clsEnums.eGeschlecht.Weiblich Then
                If oBeobachtung.Zusatz.Geschlecht <> iGeschlecht_Beringung Then
                  oSB.Clear()

                  oSB.Append("Geschlecht Beringung: ")
                  Select Case iGeschlecht_Beringung
                    Case clsEnums.eGeschlecht.Maennlich : oSB.Append("männlich")
                    Case clsEnums.eGeschlecht.Weiblich : oSB.Append("weiblich")
                    Case clsEnums.eGeschlecht.Unbekannt : oSB.Append("unbekannt")
                  End Select
                  oSB.Append(", Geschlecht Beobachtung: ")
                  Select Case oBeobachtung.Zusatz.Geschlecht
                    Case clsEnums.eGeschlecht.Maennlich : oSB.Append("männlich")
                    Case clsEnums.eGeschlecht.Weiblich : oSB.Append("weiblich")
                    Case clsEnums.eGeschlecht.Unbekannt : oSB.Append("unbekannt")
                  End Select

                  Call AddKorrekturData(eKorrekturTyp.BatBase_Geschlecht_Changed_Beringung, sGUID_Daten, oSB.ToString)
                End If
              End If
          End Select

          ' Species is compared only when this observation has one, and an earlier or ringing
          ' species of 0 raises nothing. The note names both species by their display text.
          If oBeobachtung.ID_Art > 0 Then
            If iArt_Last > 0 AndAlso oBeobachtung.ID_Art <> iArt_Last Then
              oSB.Clear()

              oSB.Append("Art letzte Beobachtung: " & _App.NetObjects.ArtData.ArtData(iArt_Last).DisplayText)
              oSB.Append(", Art Beobachtung: " & _App.NetObjects.ArtData.ArtData(oBeobachtung.ID_Art).DisplayText)

              Call AddKorrekturData(eKorrekturTyp.BatBase_Art_Changed_Last, sGUID_Daten, oSB.ToString)
            End If

            If iArt_Beringung > 0 AndAlso oBeobachtung.ID_Art <> iArt_Beringung Then
              oSB.Clear()

              oSB.Append("Art Beringung: " & _App.NetObjects.ArtData.ArtData(iArt_Beringung).DisplayText)
              oSB.Append(", Art Beobachtung: " & _App.NetObjects.ArtData.ArtData(oBeobachtung.ID_Art).DisplayText)

              Call AddKorrekturData(eKorrekturTyp.BatBase_Art_Changed_Beringung, sGUID_Daten, oSB.ToString)
            End If
          End If
        End If
    End Select
  End Sub

End Class
