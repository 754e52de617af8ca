' Turns one parsed bird-ringing observation (clsBirdBaseBeobachtung) into rows staged in the
' control's _Bulk_ DataTables for tblDaten, tblDatenZusatz, tblDetails, tblRingnummerAlias,
' tblNestverweise and tblDatenLog. It also queues UPDATE statements for tblRinge in _Update_SQLs.
' For a Wiederfund whose Aktenzeichen matches an existing record, that record is deleted first and
' its GUID_Daten is reused, so the import acts as an update. Nest references are looked up in the
' database first, then in the dictionaries _ListNestverweise and _ListNestverweiseData, which are
' kept between calls so that observations in one import share a nest GUID. Each call records the
' table row counts and list sizes before it starts, and GetRowCount and RemoveRowsFrom use them to
' trim away what the call added when it fails.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Tables
Partial Public Class ctlImportBirdBase
  Inherits System.Windows.Forms.UserControl

#Region "Class_Handling"

#End Region

#Region "Parameters"

#End Region


#Region "Import_Beobachtung"

  ''' <summary>
  ''' Returns True when the observation was staged, and also when it was skipped as a non-Wiederfund
  ''' that carries an Aktenzeichen. Returns False when oBeobachtung is Nothing or an exception was
  ''' caught. The rows are only staged here; nothing in this method writes the bulk tables to the
  ''' database.
  ''' </summary>
  Private Function DoImportBeobachtungToTables(ByVal oBeobachtung As clsBirdBaseBeobachtung, ByVal GUID_Import As String, ByVal Line As String, ByVal ID_ImportFileType As clsEnums.eTypeBirdBaseSDF) As Object

    ' GUID_Daten stays empty unless the Aktenzeichen lookup finds an existing record, and that
    ' emptiness is what the fallback at the GUID selection below tests.
    Dim GUID_Daten As String = ""
    ' Identifier is reused as the loop variable for ListAlias and ListVerweise keys, and also as
    ' the _ListDaten key.
    Dim Identifier As String = ""
    Dim GUID_Nest As String = ""
    Dim ID_VerweisTyp As Integer = 0
    ' Aktenzeichen is written into tblDatenZusatz first and only afterwards reused as a nest
    ' dictionary key. Any step that reads it after the nest section no longer sees the file's
    ' Aktenzeichen.
    Dim Aktenzeichen As String = ""

    ' Set only when an existing record was deleted. It suppresses the nest-reference section and
    ' selects the "(Update)" log text.
    Dim Flag_IsUpdate As Boolean = False

    Dim oKontrolllisteItem As clsKontrolllisteItem

    Dim sb_SQL As New Text.StringBuilder

    ' Snapshot taken before anything is staged. If a table held 10 rows and this call added one
    ' before failing, RemoveRowsFrom(table, 10) removes just that eleventh row.
    Dim Count_tblDaten As Integer = GetRowCount(_Bulk_tblDaten)
    Dim Count_tblDatenZusatz As Integer = GetRowCount(_Bulk_tblDatenZusatz)
    Dim Count_tblDetails As Integer = GetRowCount(_Bulk_tblDetails)
    Dim Count_tblRingnummerAlias As Integer = GetRowCount(_Bulk_tblRingnummerAlias)
    Dim Count_tblNestverweise As Integer = GetRowCount(_Bulk_tblNestverweise)
    Dim Count_tblDatenLog As Integer = GetRowCount(_Bulk_tblDatenLog)
    Dim Count_UpdateSQLs As Integer = _Update_SQLs.Count
    ' Only meaningful when nest references are imported with the observation, because only then
    ' does this call add to _ListDaten.
    Dim Count_ListDaten As Integer = If(_ImportNestverweiseWithBeobachtung, _ListDaten.Count, 0)

    Try

      ' Returning here skips the try's cleanup path, since nothing has been staged yet.
      If oBeobachtung Is Nothing Then Return False

      'prüfen, ob bereits ein Datensatz aufgrund eines Aktenzeichens zur Löschung / Update vorbereitet werden muss

      Aktenzeichen = GetAktenzeichen(oBeobachtung, ID_ImportFileType)

      ' An Aktenzeichen marks a record that may already exist. Only Wiederfund records go on to be
      ' replaced; every other find type returns True without staging anything.
      If Aktenzeichen.Trim <> "" Then

        Select Case oBeobachtung.ID_FundTyp

          Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp.Wiederfund

            ' The lookup syntax depends on the database engine, so it is chosen before the query
            ' text is built.
            Dim ID_DB As NORNERIO.Standard.BaseClasses.Enums.eDBMS = _App.Database.DBMS
            Select Case ID_DB
              Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                ' On SQL Server and SQL Server Compact both sides are wrapped in UPPER so the
                ' match ignores case. Single quotes are doubled so the value stays inside the
                ' string literal.
                GUID_Daten = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDatenZusatz", "UPPER(Aktenzeichen) LIKE UPPER('" & Aktenzeichen.Trim.Replace("'", "''") & "')").ToString()
              Case Else
                ' Other engines get a plain LIKE without UPPER.
                GUID_Daten = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDatenZusatz", "Aktenzeichen LIKE '" & Aktenzeichen.Trim.Replace("'", "''") & "'").ToString()
            End Select

            ' Unlike the staged rows, these deletes run straight away through
            ' _App.Database.Execute. The cleanup in the catch only trims the in-memory tables and
            ' lists.
            If Not clsGlobalFunctions.GUID_Empty(GUID_Daten) Then

              _App.Database.Execute("DELETE FROM tblDatenZusatz WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",") _
                                  )

              _App.Database.Execute("DELETE FROM tblDaten WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",") _
                                  )

              _App.Database.Execute("DELETE FROM tblRingnummerAlias WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",") _
                                  )

              ' GUID_Daten keeps the found value, so the new rows take over the deleted record's
              ' identity.
              Flag_IsUpdate = True


            End If
          Case Else

            ' Returning True counts the observation as handled even though nothing was staged.
            Return True

        End Select

      End If

      ' Collects each distinct plain ring text seen during the import; duplicates are not added.
      If Not _ValidRingnummerText.Contains(oBeobachtung.RingnummerText(False)) Then _ValidRingnummerText.Add(oBeobachtung.RingnummerText(False))

      ' Only Wiederfund and Fund_Ablesung mark rings as used; other find types queue no tblRinge
      ' updates.
      Select Case oBeobachtung.ID_FundTyp

        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp.Wiederfund,
             NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp.Fund_Ablesung

          ' The ring is matched through every alias code of its Zentrale that Zentrale_Alias_InSQL
          ' lists, not just the code itself. The statement is only queued in _Update_SQLs, and the
          ' catch trims it back out on failure.
          _Update_SQLs.Add("UPDATE tblRinge SET ID_Ringverwendung=" & clsEnums.eRingverwendung.Verwendet & " WHERE GUID_Ringserie IN (SELECT GUID_Ringserie FROM tblRingserien WHERE Zentrale IN (" & _App.NetObjects.BirdBaseZentralen.ZentraleByCode(oBeobachtung.Zentrale).Zentrale_Alias_InSQL(True) & ") AND Ringserie=" & clsGlobalFunctions.FormatValue(oBeobachtung.Ringserie, True) & ") AND Ringnummer=" & clsGlobalFunctions.FormatValue(oBeobachtung.Ringnummer, True))

          ' Each alias ring on the observation gets its own UPDATE, using the alias's Zentrale,
          ' Ringserie and Ringnummer.
          For Each Identifier In oBeobachtung.ListAlias.Keys

            _Update_SQLs.Add("UPDATE tblRinge SET " &
                         "ID_Ringverwendung=" & clsEnums.eRingverwendung.Verwendet & " " &
                         "WHERE " &
                         "GUID_Ringserie IN (SELECT GUID_Ringserie FROM tblRingserien WHERE Zentrale IN (" & _App.NetObjects.BirdBaseZentralen.ZentraleByCode(oBeobachtung.ListAlias(Identifier).Alias_Zentrale).Zentrale_Alias_InSQL(True) & ") AND Ringserie=" & clsGlobalFunctions.FormatValue(oBeobachtung.ListAlias(Identifier).Alias_Ringserie, True) & ") AND Ringnummer=" & clsGlobalFunctions.FormatValue(oBeobachtung.ListAlias(Identifier).Alias_Ringnummer, True) _
                       )

          Next

      End Select

      ' Priority for GUID_Daten: first the GUID of a replaced record, then the observation's
      ' preset GUID_Daten_Insert, and only otherwise a fresh GUID.
      If clsGlobalFunctions.GUID_Empty(GUID_Daten) Then

        If Not clsGlobalFunctions.GUID_Empty(oBeobachtung.GUID_Daten_Insert) Then

          GUID_Daten = oBeobachtung.GUID_Daten_Insert

        Else

          GUID_Daten = System.Guid.NewGuid.ToString

        End If


      End If

      ' Sets the point in WGS84 (SRID 4326). This must happen before the MTB, MTBQ and Raster
      ' columns below are read back from the same Fundpunkt object.
      _App.NetObjects.Fundpunkt.SetNewFundpunkt(oBeobachtung.xWGS84, oBeobachtung.yWGS84, 4326)

      Dim oRow As DataRow = _Bulk_tblDaten.NewRow

      With oRow
        .Item("GUID_Daten") = GUID_Daten


        ' Each import file type is stamped with its own fixed origin GUID. Types that are not
        ' listed fall through to the Case Else value.
        Select Case ID_ImportFileType

          Case clsEnums.eTypeBirdBaseSDF.XML_Online

            .Item("GUID_Datenbankherkunft") = "{7E8DF1EB-A6F2-4C2C-846B-425F760B7310}" 'OK_Jedes Datenbankpaket benötigt eine eindeutige Datenbankherkunft

          Case clsEnums.eTypeBirdBaseSDF.ICora_CSV

            .Item("GUID_Datenbankherkunft") = "{2BE84865-0518-4B33-BC4C-9E59B66B2C8A}" 'Jedes Datenbankpaket benötigt eine eindeutige Datenbankherkunft

          Case clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX,
               clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX

            .Item("GUID_Datenbankherkunft") = "{AB3A8B51-3A1A-4B56-B618-1B023E5379A7}" 'Jedes Datenbankpaket benötigt eine eindeutige Datenbankherkunft

          Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX,
               clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX

            .Item("GUID_Datenbankherkunft") = "{C48E333C-C416-4FFF-81F4-E36C0B28DD1E}" 'Jedes Datenbankpaket benötigt eine eindeutige Datenbankherkunft

          Case clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX

            .Item("GUID_Datenbankherkunft") = "{EBACB80D-5B38-4F38-9D7A-7D70C84F1B03}" 'Jedes Datenbankpaket benötigt eine eindeutige Datenbankherkunft

          Case clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX

            .Item("GUID_Datenbankherkunft") = "{56D3DA2D-0E04-4968-A08A-C500CBC9A92B}" 'Jedes Datenbankpaket benötigt eine eindeutige Datenbankherkunft

          Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX

            .Item("GUID_Datenbankherkunft") = "{06ebdef6-87ff-49d3-af81-4307e53a0f1c}" 'Jedes Datenbankpaket benötigt eine eindeutige Datenbankherkunft

          Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX

            .Item("GUID_Datenbankherkunft") = "{0866db8c-4cdd-479b-9469-9d4949dc6ae9}" 'Jedes Datenbankpaket benötigt eine eindeutige Datenbankherkunft

          Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX,
               clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX

            .Item("GUID_Datenbankherkunft") = "{72198A8C-5BDB-4DC3-86EB-28109546139D}"

          Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV,
               clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV

            .Item("GUID_Datenbankherkunft") = "{01C6AA8C-BA8B-4CC4-97F2-F722079E4832}" 'Jedes Datenbankpaket benötigt eine eindeutige Datenbankherkunft

          Case Else

            .Item("GUID_Datenbankherkunft") = "{E1F0FEC3-0A1A-484F-AF95-36F03F7656BF}" 'OK_Jedes Datenbankpaket benötigt eine eindeutige Datenbankherkunft

        End Select

        .Item("GUID_User") = _App.User.GUID_User

        ' Observer and origin default to DBNull and are overwritten further down only when the
        ' observation holds a value that IsGUID accepts.
        .Item("GUID_Herkunft") = System.DBNull.Value
        .Item("GUID_Beobachter") = System.DBNull.Value

        .Item("ID_Kategorie") = CInt(clsEnums.eKategorie.Voegel)

        .Item("ID_AddIn") = CInt(clsEnums.eAddInType.Birdbase)

        .Item("Zentrale") = oBeobachtung.Zentrale

        .Item("Ringserie") = oBeobachtung.Ringserie

        .Item("Ringnummer") = oBeobachtung.Ringnummer

        ' RingnummerText(False) is the same form later compared against the nest partners'
        ' "Zentrale Ringserie Ringnummer" text.
        .Item("RingnummerText") = oBeobachtung.RingnummerText(False)

        .Item("Flag_Export") = False

        .Item("Flag_Filter") = False

        ' Every staged row is flagged as part of the latest import.
        .Item("Flag_LastImport") = True

        .Item("Flag_Service") = False

        .Item("Flag_Beringung") = False

        .Item("Flag_Aggregiert") = False

        .Item("ID_Art") = oBeobachtung.ID_Art

        .Item("GUID_Ort") = System.DBNull.Value

        ' The place link and Flag_Basisort are set together: both come from a valid GUID_Ort,
        ' otherwise the link is DBNull and the flag is False.
        If clsGlobalFunctions.IsGUID(oBeobachtung.GUID_Ort) Then
          .Item("GUID_Ort") = oBeobachtung.GUID_Ort
          .Item("Flag_Basisort") = True
        Else
          .Item("GUID_Ort") = System.DBNull.Value
          .Item("Flag_Basisort") = False
        End If

        If clsGlobalFunctions.IsGUID(oBeobachtung.GUID_Beobachter) Then .Item("GUID_Beobachter") = oBeobachtung.GUID_Beobachter

        If clsGlobalFunctions.IsGUID(oBeobachtung.GUID_Herkunft) Then .Item("GUID_Herkunft") = oBeobachtung.GUID_Herkunft


        .Item("ID_Fundtyp") = CInt(oBeobachtung.ID_FundTyp)

        .Item("Date_Create") = Now

        .Item("Date_Insert") = Now

        .Item("Date_Changed") = Now

        ' Datum, Monat and Jahr all come from Datum.Value, so a row cannot be staged without a
        ' date.
        .Item("Datum") = oBeobachtung.Datum.Value

        .Item("Monat") = oBeobachtung.Datum.Value.Month

        .Item("Jahr") = oBeobachtung.Datum.Value.Year

        ' When both texts are non-empty, Ortsbezeichnung wins because it is assigned second. If
        ' both are blank, the column keeps its default.
        If oBeobachtung.OrtsbezeichnungOrt.Trim <> "" Then .Item("Ortsbezeichnung") = oBeobachtung.OrtsbezeichnungOrt.Trim

        If oBeobachtung.Ortsbezeichnung.Trim <> "" Then .Item("Ortsbezeichnung") = oBeobachtung.Ortsbezeichnung.Trim

        .Item("ID_Toleranz") = oBeobachtung.ID_Toleranz

        .Item("xWGS84") = oBeobachtung.xWGS84

        .Item("yWGS84") = oBeobachtung.yWGS84

        .Item("Vector_Grad") = oBeobachtung.Vector_Grad

        .Item("Vector_Meter") = oBeobachtung.Vector_Meter

        ' Optional measurements are written only when present, so missing values keep the column
        ' default instead of zero.
        If oBeobachtung.Gewicht.HasValue Then .Item("Masse") = oBeobachtung.Gewicht

        .Item("GUID_Import") = GUID_Import

        .Item("ID_GenauigkeitDatum") = CInt(oBeobachtung.ID_GenauigkeitDatum)

        .Item("ID_Alter") = oBeobachtung.ID_Alter

        .Item("Bemerkung") = oBeobachtung.Bemerkung

        ' Reads the map sheet, its quadrant and a five-level raster value computed by the
        ' SetNewFundpunkt call above.
        .Item("MTB") = _App.NetObjects.Fundpunkt.TK25Raster

        .Item("MTBQ") = _App.NetObjects.Fundpunkt.TK25Quadrant

        .Item("Raster") = _App.NetObjects.Fundpunkt.TK25RasterValue(5)

        ' Zero is stored as "not yet validated", per the inline note.
        .Item("ID_Qualitaet") = 0 'Not yet validated

      End With
      _Bulk_tblDaten.Rows.Add(oRow)

      oRow = _Bulk_tblDatenZusatz.NewRow

      With oRow

        ' tblDatenZusatz shares GUID_Daten with the tblDaten row one-to-one.
        .Item("GUID_Daten") = GUID_Daten

        If oBeobachtung.Teilfederlaenge.HasValue Then .Item("LenTeilfeder") = oBeobachtung.Teilfederlaenge

        If oBeobachtung.Fluegellaenge.HasValue Then .Item("LenFluegel") = oBeobachtung.Fluegellaenge

        If oBeobachtung.Fett.HasValue Then .Item("Fett") = oBeobachtung.Fett

        If oBeobachtung.Muskel.HasValue Then .Item("Muskel") = oBeobachtung.Muskel

        .Item("Flag_DataValid") = oBeobachtung.Flag_DataValid

        .Item("Flag_KorrekturDataValid") = oBeobachtung.Flag_KorrekturDataValid

        .Item("Flag_DruckstatusValid") = oBeobachtung.Flag_DruckstatusValid

        ' The printed flag of the source fills the notified column.
        .Item("Flag_Benachrichtigt") = oBeobachtung.Flag_Gedruckt

        .Item("ID_Geschlecht") = CInt(oBeobachtung.ID_Geschlecht)

        .Item("ID_Art_Wirtsvogel") = oBeobachtung.ID_Art_Wirtsvogel

        .Item("ID_BStatus_1") = oBeobachtung.ID_BStatus_1

        .Item("ID_BStatus_2") = oBeobachtung.ID_BStatus_2

        .Item("ID_BStatus_3") = oBeobachtung.ID_BStatus_3

        .Item("ID_BStatus_4") = oBeobachtung.ID_BStatus_4

        .Item("ID_Fundstatus") = oBeobachtung.ID_Fundstatus

        .Item("ID_Fundursache") = oBeobachtung.ID_Fundursache

        .Item("ID_Fundzustand") = oBeobachtung.ID_Fundzustand

        ' This is the original Aktenzeichen from GetAktenzeichen; later reuse of the variable does
        ' not affect this row.
        .Item("Aktenzeichen") = Aktenzeichen

        .Item("ID_Vorgang") = 0

        .Item("ID_VerifikationRing") = oBeobachtung.ID_VerifikationRing



        If oBeobachtung.Brutnummer.HasValue Then .Item("Brutnummer") = oBeobachtung.Brutnummer

        If oBeobachtung.AnzahlUnberingt.HasValue Then .Item("AnzahlUnberingt") = oBeobachtung.AnzahlUnberingt


      End With

      _Bulk_tblDatenZusatz.Rows.Add(oRow)

      'insert data into Nestverweise-List:

      If _ImportNestverweiseWithBeobachtung Then

        ' Key format is the date as dd.MM.yyyy, a colon, then RingnummerText(True). The catch
        ' removes the key again in exactly this format.
        Identifier = oBeobachtung.Datum.Value.ToString("dd.MM.yyyy") & ":" & oBeobachtung.RingnummerText(True)

        _ListDaten.Add(Identifier)

      End If

      'Details bearbeiten:
      If oBeobachtung.Beobachtung.UserDetailsToStore.Count > 0 Then

        ' Each user detail becomes its own tblDetails row with a fresh GUID, linked by GUID_Daten.
        For Each itmDetail As KeyValuePair(Of String, String) In oBeobachtung.Beobachtung.UserDetailsToStore

          oRow = _Bulk_tblDetails.NewRow

          With oRow

            .Item("GUID_Details") = System.Guid.NewGuid.ToString

            .Item("GUID_Daten") = GUID_Daten

            .Item("ID_UF") = 0

            .Item("UserItem") = itmDetail.Key

            .Item("Wert") = itmDetail.Value

          End With

          _Bulk_tblDetails.Rows.Add(oRow)

        Next

      End If

      ' One special-marker alias row is added if any of the marker text, marker kind or marker
      ' content is set.
      If oBeobachtung.Sonderkennzeichen.Trim <> "" Or oBeobachtung.ID_ArtSonderkennzeichen > 0 Or oBeobachtung.ID_InhaltSonderkennzeichen > 0 Then

        oRow = _Bulk_tblRingnummerAlias.NewRow

        With oRow

          .Item("GUID_RingnummerAlias") = System.Guid.NewGuid.ToString

          .Item("GUID_Daten") = GUID_Daten

          .Item("Zentrale") = oBeobachtung.Zentrale

          .Item("Ringserie") = oBeobachtung.Ringserie

          .Item("Ringnummer") = oBeobachtung.Ringnummer

          .Item("ID_ArtSonderkennzeichen") = oBeobachtung.ID_ArtSonderkennzeichen

          .Item("ID_InhaltSonderkennzeichen") = oBeobachtung.ID_InhaltSonderkennzeichen

          ' The marker text is stored trimmed and upper-cased.
          .Item("Sonderkennzeichen") = oBeobachtung.Sonderkennzeichen.Trim.ToUpper

          .Item("ID_AliasTyp") = CInt(clsEnums.eAliasTyp.Sonderkennzeichen)

          .Item("RNText") = oBeobachtung.RingnummerText(False)

        End With

        _Bulk_tblRingnummerAlias.Rows.Add(oRow)

      End If

      ' One alias row per ListAlias entry. ARNText joins the alias Zentrale, Ringserie and
      ' Ringnummer with single spaces.
      If oBeobachtung.ListAlias.Count > 0 Then

        For Each Identifier In oBeobachtung.ListAlias.Keys

          oRow = _Bulk_tblRingnummerAlias.NewRow

          With oRow

            .Item("GUID_RingnummerAlias") = System.Guid.NewGuid.ToString

            .Item("GUID_Daten") = GUID_Daten

            .Item("Zentrale") = oBeobachtung.Zentrale

            .Item("Ringserie") = oBeobachtung.Ringserie

            .Item("Ringnummer") = oBeobachtung.Ringnummer

            .Item("Alias_Zentrale") = oBeobachtung.ListAlias(Identifier).Alias_Zentrale

            .Item("Alias_Ringserie") = oBeobachtung.ListAlias(Identifier).Alias_Ringserie

            .Item("Alias_Ringnummer") = oBeobachtung.ListAlias(Identifier).Alias_Ringnummer

            .Item("ID_AliasTyp") = oBeobachtung.ListAlias(Identifier).ID_AliasTyp

            .Item("ID_VerifikationRing") = oBeobachtung.ListAlias(Identifier).ID_VerifikationRing

            .Item("RNText") = oBeobachtung.RingnummerText(False)

            .Item("ARNText") = oBeobachtung.ListAlias(Identifier).Alias_Zentrale & " " & oBeobachtung.ListAlias(Identifier).Alias_Ringserie & " " & oBeobachtung.ListAlias(Identifier).Alias_Ringnummer

          End With

          _Bulk_tblRingnummerAlias.Rows.Add(oRow)

        Next

      End If

      ' Nest references are skipped for updates, so a replaced record gets no new nest link.
      ' Because And is used, both conditions are always evaluated.
      If oBeobachtung.ListVerweise.Count > 0 And Not Flag_IsUpdate Then

        GUID_Nest = ""

        ID_VerweisTyp = 0

        For Each Identifier In oBeobachtung.ListVerweise.Keys

          ' The filter matches an already stored record on the same day, place and observer for
          ' one partner ring, and returns that record's nest GUID.
          sb_SQL.Clear()
          sb_SQL.Append("DAY(tblDaten.Datum)=" & oBeobachtung.Datum.Value.Day & " ")
          sb_SQL.Append("AND MONTH(tblDaten.Datum)=" & oBeobachtung.Datum.Value.Month & " ")
          sb_SQL.Append("AND YEAR(tblDaten.Datum)=" & oBeobachtung.Datum.Value.Year & " ")
          sb_SQL.Append("AND tblDaten.GUID_Ort=" & clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Ort, _App.Database.OLEDBConnection, ",") & " ")
          sb_SQL.Append("AND tblDaten.GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Beobachter, _App.Database.OLEDBConnection, ",") & " ")
          sb_SQL.Append("AND tblDaten.Zentrale IN (" & _App.NetObjects.BirdBaseZentralen.ZentraleByCode(oBeobachtung.ListVerweise(Identifier).Zentrale).Zentrale_Alias_InSQL(True) & ") ")
          sb_SQL.Append("AND tblDaten.Ringserie='" & oBeobachtung.ListVerweise(Identifier).Ringserie.Replace("'", "''") & "' AND tblDaten.Ringnummer='" & oBeobachtung.ListVerweise(Identifier).Ringnummer.Replace("'", "''") & "'")

          ' NZ turns a missing lookup result into an empty string. The lookup runs inside the
          ' current command timeout and OLEDB transaction.
          GUID_Nest = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                        "GUID_Nest",
                                                        "tblDaten INNER JOIN tblNestVerweise ON tblDaten.GUID_Daten=tblNestVerweise.GUID_Daten",
                                                        sb_SQL.ToString,
                                                        _App.Database.CommandTimeOut,
                                                        _App.Database.OLEDBTransaction), "").ToString

          ' The first partner found in the database decides the nest, and the rest are not
          ' queried.
          If Not clsGlobalFunctions.GUID_Empty(GUID_Nest) Then Exit For

        Next

        ' When the database has no match, partners registered earlier in this import are checked.
        ' Their keys use date plus "Zentrale Ringserie Ringnummer".
        If clsGlobalFunctions.GUID_Empty(GUID_Nest) Then

          'look in memoryData
          For Each Identifier In oBeobachtung.ListVerweise.Keys

            Aktenzeichen = oBeobachtung.Datum.Value.ToString("dd.MM.yyyy") & ":" & oBeobachtung.ListVerweise(Identifier).Zentrale & " " & oBeobachtung.ListVerweise(Identifier).Ringserie & " " & oBeobachtung.ListVerweise(Identifier).Ringnummer

            If _ListNestverweise.ContainsKey(Aktenzeichen) Then

              GUID_Nest = _ListNestverweise.Item(Aktenzeichen)

              Exit For

            End If

          Next

        End If

        ' With no known nest, a new GUID is created and registered under every partner's key. A
        ' later observation of any partner on the same date then finds it in memory.
        If clsGlobalFunctions.GUID_Empty(GUID_Nest) Then

          GUID_Nest = System.Guid.NewGuid.ToString

          For Each Identifier In oBeobachtung.ListVerweise.Keys

            Aktenzeichen = oBeobachtung.Datum.Value.ToString("dd.MM.yyyy") & ":" & oBeobachtung.ListVerweise(Identifier).Zentrale & " " & oBeobachtung.ListVerweise(Identifier).Ringserie & " " & oBeobachtung.ListVerweise(Identifier).Ringnummer

            If Not _ListNestverweise.ContainsKey(Aktenzeichen) Then

              _ListNestverweise.Add(Aktenzeichen, GUID_Nest)

            End If

          Next

        End If

        ' Each partner's reference data is recorded once per key; an existing entry, possibly from
        ' another observation, is left unchanged.
        For Each Identifier In oBeobachtung.ListVerweise.Keys

          Aktenzeichen = oBeobachtung.Datum.Value.ToString("dd.MM.yyyy") & ":" & oBeobachtung.ListVerweise(Identifier).Zentrale & " " & oBeobachtung.ListVerweise(Identifier).Ringserie & " " & oBeobachtung.ListVerweise(Identifier).Ringnummer

          If Not _ListNestverweiseData.ContainsKey(Aktenzeichen) Then

            Dim oND As New udtNestverweisData()

            oND.ID_Verweistyp = oBeobachtung.ListVerweise(Identifier).ID_VerweisTyp
            oND.GUID_Nest = GUID_Nest
            oND.Zentrale = oBeobachtung.ListVerweise(Identifier).Zentrale
            oND.Ringserie = oBeobachtung.ListVerweise(Identifier).Ringserie
            oND.Ringnummer = oBeobachtung.ListVerweise(Identifier).Ringnummer

            _ListNestverweiseData.Add(Aktenzeichen, oND)

          End If

        Next


        'Verweistyp aus SDF File abfragen für Beobachtung

        If _ImportNestverweiseWithBeobachtung Then


          ' The loop picks the reference type of the partner entry whose text equals this
          ' observation's own ring. If several match, the last one wins; if none match, the type
          ' stays 0.
          If GUID_Nest.Trim <> "" Then

            For Each ID_RNText As String In oBeobachtung.ListVerweise.Keys

              If (oBeobachtung.ListVerweise(ID_RNText).Zentrale & " " & oBeobachtung.ListVerweise(ID_RNText).Ringserie & " " & oBeobachtung.ListVerweise(ID_RNText).Ringnummer) = oBeobachtung.RingnummerText(False) Then

                ID_VerweisTyp = CType(oBeobachtung.ListVerweise(ID_RNText).ID_VerweisTyp, Integer)

              End If

            Next

            ' Links this record to the nest. It is only staged when nest references are imported
            ' together with observations.
            oRow = _Bulk_tblNestverweise.NewRow

            With oRow

              .Item("GUID_Verweis") = System.Guid.NewGuid.ToString

              .Item("GUID_Nest") = GUID_Nest

              .Item("GUID_Daten") = GUID_Daten

              .Item("ID_Verweistyp") = ID_VerweisTyp

            End With

            _Bulk_tblNestverweise.Rows.Add(oRow)

          End If

        End If

      End If

      ' A log row is written for every online XML record, and for file imports only when the
      ' source line is not blank.
      If Line.Trim <> "" Or ID_ImportFileType = clsEnums.eTypeBirdBaseSDF.XML_Online Then

        oRow = _Bulk_tblDatenLog.NewRow

        With oRow

          .Item("GUID_Log") = System.Guid.NewGuid.ToString

          .Item("GUID_Daten") = GUID_Daten

          Select Case ID_ImportFileType

            Case clsEnums.eTypeBirdBaseSDF.XML_Online

              .Item("Tablename") = "XML-Import (Online-Eingabe)"

            Case Else

              If Flag_IsUpdate Then

                .Item("Tablename") = "SDF-Import (Update)"

              Else

                .Item("Tablename") = "SDF-Import"

              End If

          End Select

          .Item("GUID_User") = _App.User.GUID_User

          .Item("ChangeDate") = Now

          ' Stores the raw source line, so the log keeps the exact input the record came from.
          .Item("LogText") = Line

        End With

        _Bulk_tblDatenLog.Rows.Add(oRow)

      End If

      ' Dictionary.Add throws if this GUID_Daten is already listed. That ends in the catch, which
      ' takes the rows staged above back out.
      oKontrolllisteItem = oBeobachtung.KontrolllisteItem

      ' The item's GUID and its dictionary key use the same FormatGUID_Std form, so lookups by
      ' either side agree.
      oKontrolllisteItem.GUID_Daten = clsGlobalFunctions.FormatGUID_Std(GUID_Daten)

      _KontrolllisteItems.Add(clsGlobalFunctions.FormatGUID_Std(GUID_Daten), oKontrolllisteItem)

      Return True

    Catch ex As Exception

      ' Each bulk table is trimmed back to its snapshot count, dropping exactly the rows this call
      ' appended.
      RemoveRowsFrom(_Bulk_tblDaten, Count_tblDaten)
      RemoveRowsFrom(_Bulk_tblDatenZusatz, Count_tblDatenZusatz)
      RemoveRowsFrom(_Bulk_tblDetails, Count_tblDetails)
      RemoveRowsFrom(_Bulk_tblRingnummerAlias, Count_tblRingnummerAlias)
      RemoveRowsFrom(_Bulk_tblNestverweise, Count_tblNestverweise)
      RemoveRowsFrom(_Bulk_tblDatenLog, Count_tblDatenLog)

      ' Removes queued UPDATE statements from the end until the list is back to its starting size.
      While _Update_SQLs.Count > Count_UpdateSQLs
        _Update_SQLs.RemoveAt(_Update_SQLs.Count - 1)
      End While

      ' The size check confirms this call actually added the key before removing it by value.
      If _ImportNestverweiseWithBeobachtung AndAlso _ListDaten.Count > Count_ListDaten Then _ListDaten.Remove(oBeobachtung.Datum.Value.ToString("dd.MM.yyyy") & ":" & oBeobachtung.RingnummerText(True))

      System.Diagnostics.Trace.TraceError(ex.ToString)

    End Try

    ' On any exception the rows and queued SQL statements staged by this call are removed again
    ' and the error is traced.
    Return False

  End Function

  ''' <summary>
  ''' A table that was never created counts as 0 rows, so snapshots work before the bulk tables
  ''' exist.
  ''' </summary>
  Private Function GetRowCount(ByVal oTable As DataTable) As Integer
    If oTable Is Nothing Then Return 0
    Return oTable.Rows.Count
  End Function

  ''' <summary>
  ''' Removes from the end until Count rows remain. It does nothing when the table already has Count
  ''' or fewer rows, or is Nothing.
  ''' </summary>
  Private Sub RemoveRowsFrom(ByVal oTable As DataTable, ByVal Count As Integer)
    If oTable Is Nothing Then Return
    While oTable.Rows.Count > Count
      oTable.Rows.RemoveAt(oTable.Rows.Count - 1)
    End While
  End Sub

#End Region

End Class
