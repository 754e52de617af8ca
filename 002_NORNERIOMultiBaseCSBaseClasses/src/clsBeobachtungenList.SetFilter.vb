' Turns a filter mode and a value into the SQL WHERE and ORDER BY text that drives the observation
' list, plus a readable description of the filter. SetFilter first splits any trailing ORDER BY
' off the value. A large Select Case then builds the condition and its label for the chosen mode,
' looking up display names in the database or in the species data where needed. Any non-empty
' condition must pass CheckWhereClause and return rows. Only then are the list's shared fields
' (_WhereClause, _OrderClause, _FilterModus, _FilterDescription) replaced and FilterChanged
' raised. An empty string means success or no change; any other return value is a German error or
' no-hits message, and the current filter is then left unchanged.
Imports System.IO
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class clsBeobachtungenList

#Region "Filterungs-Methoden"

    ''' <summary>
    ''' Erstellt den WHERE-Clause der für das Recordset der Liste bestimmend ist
    ''' </summary>
    ''' <remarks>Ist Force=True wird der Filter auch dann ausgeführt, wenn die Filterbedingung identisch mit der bereits vorhandenen ist</remarks>
    Public Function SetFilter(ByVal FilterModus As eFilterModus, ByVal FilterValue As String, Optional ByVal Force As Boolean = False, Optional ByVal FilterOrderClause As String = "", Optional ByRef sExceptionSQL As String = "") As String
        ' sFilter collects the WHERE condition and sSpezRangeCondition the label text that later
        ' becomes _FilterDescription. Both start empty, so a mode that sets neither ends up
        ' clearing the filter. Filtert starts False and only becomes True if CheckWhereClause
        ' reports that the condition yields rows.
        Dim sFilter As String = ""
        Dim sOrderClause As String = ""
        Dim sTempRangeCondition As String = ""
        Dim sCheckResult As String
        Dim sSpezRangeCondition As String = ""
        Dim Filtert As Boolean = False

        ' Everything runs inside one Try, including the recursive call for system codes and every
        ' database or species lookup. A thrown exception therefore becomes a returned message
        ' instead of escaping to the caller, and the list's fields are never left half-updated,
        ' because they are assigned only near the end.
        Try
            'Ist OrderClause im FilterValue?
            If FilterValue.ToUpper.Contains(" ORDER BY ") Then
                Dim lPos As Integer
                lPos = FilterValue.ToUpper.IndexOf(" ORDER BY ")
                ' Adding 10 skips the length of " ORDER BY ". Example: for "ID_Art=5 ORDER BY
                ' Datum DESC" the match is at index 8, so lPos becomes 18, sOrderClause becomes
                ' "Datum DESC", and FilterValue is cut back to its first 8 characters, "ID_Art=5".
                ' The index from the upper-cased copy is applied to the original string, which
                ' relies on ToUpper keeping the length.
                lPos = lPos + 10
                sOrderClause = FilterValue.Substring(lPos)
                FilterValue = FilterValue.Substring(0, lPos - 10)
            End If
            ' An ORDER BY found inside FilterValue takes precedence over the FilterOrderClause
            ' argument, which is used only when the value held none. Several modes below
            ' (Last_Beobachtungen, Duplikate, Wiedervorlage, Druckpflicht) overwrite sOrderClause
            ' anyway, so neither source reaches the result for those modes.
            If sOrderClause.Trim = "" Then sOrderClause = FilterOrderClause

            'RangeCondition prüfen
            Select Case FilterModus
                Case eFilterModus.DBFFileLoaded
                    sFilter = ""
                    ' For a loaded DBF file, FilterValue carries a file path. Only its file name
                    ' goes into the label, and the WHERE text stays empty, so CheckWhereClause is
                    ' skipped. Clearing FilterValue keeps the path out of anything that reads
                    ' FilterValue later in the method.
                    sSpezRangeCondition = "DBF-Datei: " & Path.GetFileName(FilterValue)
                    FilterValue = ""
                Case eFilterModus.BenutzerSQL
                    ' The user's own SQL is taken verbatim as the condition. Its only check is the
                    ' later CheckWhereClause call, and any ORDER BY part has already been split
                    ' off above. The label stays empty, because this mode gets a fixed description
                    ' at the end.
                    sFilter = FilterValue
                Case eFilterModus.FilterForm
                    sFilter = FilterValue
                    sSpezRangeCondition = "Filter-Bereich"
                Case eFilterModus.DetailsSQL
                    sFilter = FilterValue
                    sSpezRangeCondition = "Zusatzfelder"
                Case eFilterModus.BirdBase
                    sFilter = FilterValue
                    sSpezRangeCondition = "BirdBase-Filter"
                Case eFilterModus.BatBase
                    sFilter = FilterValue
                    sSpezRangeCondition = "BatBase-Filter"
                Case eFilterModus.Bookmarks
                    ' Bookmarks come from the user settings, not from FilterValue, so whatever
                    ' value the caller passes is ignored for this mode. A blank setting, or one
                    ' that is only "|", returns the no-hits message at once without touching the
                    ' current filter.
                    sFilter = _App.User.UserSettings.Bookmarks
                    If sFilter.Trim = "" Or sFilter.Trim = "|" Then
                        Return "Dieser Filter lieferte keine Treffer."
                    End If
                    ' The bookmark string passes through FormatGUID with the active DBMS and ","
                    ' as separator. Its result is placed directly inside IN ( ... ), so it must
                    ' already be a complete, comma-separated list of literals.
                    sFilter = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sFilter, _App.Database.DBMS, ",", True)
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            ' On Oracle both the column and the literal list are upper-cased, so
                            ' the GUID match does not depend on letter case. Other DBMS compare
                            ' the column with the list as FormatGUID produced it.
                            sFilter = "UPPER(tblDaten.GUID_Daten) IN (" & sFilter.ToUpper & ")"
                        Case Else
                            sFilter = "tblDaten.GUID_Daten IN (" & sFilter & ")"
                    End Select
                    sSpezRangeCondition = "Datensätze mit Lesezeichen"
                Case eFilterModus.Mediendaten
                    ' Selects records that appear as GUID_Parent in tblFilesMapping. The condition
                    ' has no parameter, so it is the same on every call; unless Force is set,
                    ' repeating the mode is caught by the unchanged-filter check below.
                    sFilter = "tblDaten.GUID_Daten IN (SELECT GUID_Parent FROM tblFilesMapping)"
                    sSpezRangeCondition = "Datensätze mit Mediendaten"
                Case eFilterModus.Last_Import
                    ' A fixed condition on Flag_LastImport=1. Which records carry that flag is
                    ' decided wherever the flag is written, not here.
                    sFilter = "tblDaten.Flag_LastImport=1"
                    sSpezRangeCondition = "Zuletzt importierte Datensätze"
                Case eFilterModus.Last_Beobachtungen
                    ' The condition ID_Daten > 0 is a nominal, non-empty filter, so it still runs
                    ' through CheckWhereClause. The forced ORDER BY ID_Daten DESC, which replaces
                    ' any caller-supplied order, puts the highest IDs first.
                    sFilter = "tblDaten.ID_Daten > 0"
                    sOrderClause = "ID_Daten DESC"
                    sSpezRangeCondition = "Zuletzt erfasste Beobachtungen"
                Case eFilterModus.Last_Beobachtungen_User
                    ' Here FilterValue is the user's GUID. An empty value returns the no-hits
                    ' message. Otherwise the GUID is formatted by FormatGUID and compared with
                    ' tblDaten.GUID_User, case-insensitively on Oracle, on top of the ID_Daten > 0
                    ' condition.
                    sFilter = FilterValue
                    If sFilter.Trim = "" Then Return "Dieser Filter lieferte keine Treffer."
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sFilter = "tblDaten.ID_Daten > 0" & " AND UPPER(tblDaten.GUID_User)=UPPER(" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sFilter, _App.Database.DBMS, ",", True) & ")"
                        Case Else
                            sFilter = "tblDaten.ID_Daten > 0" & " AND tblDaten.GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sFilter, _App.Database.DBMS, ",", True)
                    End Select
                    sOrderClause = "ID_Daten DESC"
                    sSpezRangeCondition = "Meine zuletzt erfassten Beobachtungen"
                Case eFilterModus.Datum_Aenderung
                    ' The four date modes take FilterValue verbatim as the condition, so the
                    ' caller must supply a complete date expression valid for the active DBMS.
                    ' Only emptiness is checked here, and it returns the no-hits message rather
                    ' than a validation error.
                    sFilter = FilterValue
                    If sFilter.Trim = "" Then Return "Dieser Filter lieferte keine Treffer."
                    sSpezRangeCondition = "Nach Änderungsdatum"
                Case eFilterModus.Datum_Beobachtung
                    sFilter = FilterValue
                    If sFilter.Trim = "" Then Return "Dieser Filter lieferte keine Treffer."
                    sSpezRangeCondition = "Nach Beobachtungsdatum"
                Case eFilterModus.Datum_Erstellung
                    sFilter = FilterValue
                    If sFilter.Trim = "" Then Return "Dieser Filter lieferte keine Treffer."
                    sSpezRangeCondition = "Nach Erstellungsdatum"
                Case eFilterModus.Datum_Insert
                    sFilter = FilterValue
                    If sFilter.Trim = "" Then Return "Dieser Filter lieferte keine Treffer."
                    sSpezRangeCondition = "Nach Einfügedatum"
                Case eFilterModus.Flag_Filter, eFilterModus.SpatialQuery
                    ' Flag_Filter and SpatialQuery share this branch. The value must be numeric
                    ' and between -1 and 1 inclusive; otherwise a validation message is returned.
                    ' A numeric value too large for Integer makes CInt throw, and the Catch
                    ' returns that message instead.
                    If IsNumber(FilterValue) = False Then Return "Kein gültiger Wert für das Feld Flag_Filter"
                    If CInt(FilterValue) > 1 Then Return "Kein gültiger Wert für das Feld Flag_Filter"
                    If CInt(FilterValue) < -1 Then Return "Kein gültiger Wert für das Feld Flag_Filter"
                    ' The match compares strings, not numbers: only the exact text "0" selects
                    ' Flag_Filter=0. Both "1" and "-1" fall to Case Else and produce Flag_Filter=1
                    ' with the label "Filter: Ja".
                    Select Case FilterValue
                        Case "0"
                            sSpezRangeCondition = "Filter: Nein"
                            Select Case _App.Database.DBMS
                                Case eDBMS.eSQLServer, eDBMS.eOracle, eDBMS.ePostGreSQL, eDBMS.eMySQL
                                    ' For SQL Server, Oracle, PostgreSQL and MySQL, the flag
                                    ' column is qualified with _App.Database.FilterTable. Every
                                    ' other DBMS uses tblDaten.Flag_Filter. The list query must
                                    ' therefore expose whichever table FilterTable names.
                                    sFilter = _App.Database.FilterTable & ".Flag_Filter=0"
                                Case Else
                                    sFilter = "tblDaten.Flag_Filter=0"
                            End Select
                        Case Else
                            sSpezRangeCondition = "Filter: Ja"
                            Select Case _App.Database.DBMS
                                Case eDBMS.eSQLServer, eDBMS.eOracle, eDBMS.ePostGreSQL, eDBMS.eMySQL
                                    sFilter = _App.Database.FilterTable & ".Flag_Filter=1"
                                Case Else
                                    sFilter = "tblDaten.Flag_Filter=1"
                            End Select
                    End Select
                Case eFilterModus.Flag_Export
                    ' Same range rule as Flag_Filter, -1 to 1. Only the string "0" maps to
                    ' Flag_Export=0; "1" and "-1" both give Flag_Export=1. The column is always
                    ' tblDaten, whatever the DBMS.
                    If IsNumber(FilterValue) = False Then Return "Kein gültiger Wert für das Feld Flag_Export"
                    If CInt(FilterValue) > 1 Then Return "Kein gültiger Wert für das Feld Flag_Export"
                    If CInt(FilterValue) < -1 Then Return "Kein gültiger Wert für das Feld Flag_Export"
                    Select Case FilterValue
                        Case "0"
                            sSpezRangeCondition = "Export: Nein"
                            sFilter = "tblDaten.Flag_Export=0"
                        Case Else
                            sSpezRangeCondition = "Export: Ja"
                            sFilter = "tblDaten.Flag_Export=1"
                    End Select
                Case eFilterModus.SystemCode
                    ' A blank system code is rejected. The trimmed check applies only to this
                    ' test: later code uses FilterValue unchanged, including any surrounding
                    ' spaces, in both the label and the SQL literal.
                    If FilterValue.Trim = "" Then Return "Kein gültiger System-Code"
                    sSpezRangeCondition = FilterValue
                    ' When StringCount finds fewer than three "." in the code, the call is handed
                    ' to the SystemCodeWithChilds mode, so shorter codes also match their
                    ' sub-codes. The recursive call passes only the mode and value, so Force,
                    ' FilterOrderClause and sExceptionSQL from this call do not reach it. Its
                    ' return value is passed straight back.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.StringCount(sSpezRangeCondition, ".") < 3 Then Return SetFilter(eFilterModus.SystemCodeWithChilds, FilterValue)
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "System-Code: " & sSpezRangeCondition
                    ' With three or more dots the code is matched exactly. Single quotes are
                    ' doubled so the value stays inside the SQL string literal; for example O'x
                    ' becomes 'O''x'.
                    sFilter = "tblArten.SystemCode = '" & FilterValue.Replace("'", "''") & "'"
                Case eFilterModus.SystemCodeWithChilds
                    If FilterValue.Trim = "" Then Return "Kein gültiger System-Code"
                    sSpezRangeCondition = FilterValue
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "System-Code: " & sSpezRangeCondition & ".*"
                    ' Matches the code itself or any code that continues with a dot. Example: for
                    ' 10.20 the condition is SystemCode = '10.20' OR SystemCode LIKE '10.20.%'.
                    ' That matches 10.20 and 10.20.5 but not 10.200, because the LIKE pattern
                    ' requires the dot. The label gets ".*" appended to show this.
                    sFilter = "tblArten.SystemCode = '" & FilterValue.Replace("'", "''") & "' OR " & "tblArten.SystemCode LIKE '" & FilterValue.Replace("'", "''") & ".%'"
                Case eFilterModus.KorrekturElemente
                    If IsNumber(FilterValue) = False Then Return "Keine gültige Statusangabe"
                    ' The value -1 means any record that has at least one entry in
                    ' tblKorrekturElemente. Any other number is used both as an ID_Status in the
                    ' subquery and as a member of eKorrekturElementStatus for the label.
                    If CInt(FilterValue) = -1 Then
                        sSpezRangeCondition = "Alle Korrektureinträge"
                        sFilter = "tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblKorrekturElemente)"
                    Else
                        sSpezRangeCondition = clsEnums.GetEnumDescription(CType(CInt(FilterValue), clsEnums.eKorrekturElementStatus))
                        sFilter = "tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblKorrekturElemente WHERE ID_Status=" & FilterValue & ")"
                    End If
                    ' If GetEnumDescription returns an empty or blank text, the label falls back
                    ' to the raw number. For -1 the label always reads "Korrekturelemente: Alle
                    ' Korrektureinträge".
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Korrekturelemente: " & sSpezRangeCondition Else sSpezRangeCondition = "Korrekturelemente: " & FilterValue
                Case eFilterModus.ID_AddIn
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_AddIn"
                    Dim oEnum As New clsEnums
                    ' Two add-in types get fixed labels here instead of their enum descriptions.
                    ' Every other number is cast to eAddInType and described. The SQL condition is
                    ' the same plain ID_AddIn comparison whichever label is chosen.
                    Select Case CInt(FilterValue)
                        Case clsEnums.eAddInType.Grossvoegel_Brutplatz
                            sSpezRangeCondition = "Großvögel (Brutplatz)"
                        Case clsEnums.eAddInType.Grossvoegel_Rastplatz
                            sSpezRangeCondition = "Großvögel (Rastplatz)"
                        Case Else
                            sSpezRangeCondition = clsEnums.GetEnumDescription(CType(CInt(FilterValue), clsEnums.eAddInType))
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "AddIn: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_AddIn: " & FilterValue
                    sFilter = "tblDaten.ID_AddIn=" & FilterValue
                Case eFilterModus.ID_Art
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Art"
                    ' The label is read from the in-memory species data, indexed by the integer
                    ' ID. If that lookup throws for an unknown ID, the Catch block returns the
                    ' exception message and no filter is set.
                    sSpezRangeCondition = _App.NetObjects.ArtData.ArtData(CInt(FilterValue)).Art_Wissenschaftlich_Autor
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Art: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Art: " & FilterValue
                    ' The match goes through the species' SystemCode, not its ID. Every tblArten
                    ' row that shares the SystemCode of the given ID_Art therefore matches, so
                    ' records entered under another ID with the same code are included too.
                    sFilter = "tblArten.SystemCode=(SELECT SystemCode FROM tblArten WHERE ID_Art=" & FilterValue & ")"
                Case eFilterModus.ID_Art_Negativnachweis
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Art für den Negativnachweis"
                    sSpezRangeCondition = _App.NetObjects.ArtData.ArtData(CInt(FilterValue)).Art_Wissenschaftlich_Autor
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Negativnachweis: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Art: " & FilterValue
                    ' The negative-record column is matched against all ID_Art values that share
                    ' the SystemCode of the given species. This is wider than a plain equality on
                    ' the ID.
                    sFilter = "tblDaten.ID_Art_Negativnachweis IN (SELECT ID_Art FROM tblArten WHERE SystemCode=(SELECT SystemCode FROM tblArten WHERE ID_Art=" & FilterValue & "))"
                Case eFilterModus.ID_Art_NichtKartiert
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Art für Nicht kartiert"
                    sSpezRangeCondition = _App.NetObjects.ArtData.ArtData(CInt(FilterValue)).Art_Wissenschaftlich_Autor
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Nicht kartierte Art: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Art: " & FilterValue
                    ' The same SystemCode expansion as for negative records, applied to
                    ' tblDaten.ID_Art_NichtKartiert.
                    sFilter = "tblDaten.ID_Art_NichtKartiert IN (SELECT ID_Art FROM tblArten WHERE SystemCode=(SELECT SystemCode FROM tblArten WHERE ID_Art=" & FilterValue & "))"
                Case eFilterModus.ID_Art_Wirtsvogel
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Art für den Wirtsvogel"
                    sSpezRangeCondition = _App.NetObjects.ArtData.ArtData(CInt(FilterValue)).Art_Wissenschaftlich_Autor
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Art (Wirtsvogel): " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Art_Wirtsvogel: " & FilterValue
                    ' The host-bird column is matched against every species ID with the same
                    ' SystemCode as the given one. The label uses the scientific name with author
                    ' from the species data.
                    sFilter = "tblDaten.ID_Art_Wirtsvogel IN (SELECT ID_Art FROM tblArten WHERE SystemCode=(SELECT SystemCode FROM tblArten WHERE ID_Art=" & FilterValue & "))"
                Case eFilterModus.ID_Geschlecht
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Geschlecht"
                    ' The number is cast to eGeschlecht only to build the label. The condition is
                    ' on tblDatenZusatz, so the list query must join that table for the clause to
                    ' be valid SQL.
                    sSpezRangeCondition = clsEnums.GetEnumDescription(CType(CInt(FilterValue), clsEnums.eGeschlecht))
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Geschlecht: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Geschlecht: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_Geschlecht=" & FilterValue
                Case eFilterModus.ID_Korrekturtyp
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Korrekturtyp"
                    sSpezRangeCondition = clsEnums.GetEnumDescription(CType(CInt(FilterValue), clsEnums.eKorrekturTyp))
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Korrekturtyp: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Korrekturtyp: " & FilterValue
                    ' Selects records that have at least one entry of the given correction type in
                    ' tblKorrekturInformationen. The label comes from the eKorrekturTyp
                    ' description.
                    sFilter = "tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblKorrekturInformationen WHERE ID_KorrekturTyp=" & FilterValue & ")"
                Case eFilterModus.ID_Bearbeitungsstatus
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Bearbeitungsstatus"
                    ' The label text is read with DLookup: column ItemValue from tblUserRefList,
                    ' row ID_URef equal to the value. The result goes through NZ with "" before
                    ' Trim is used. When nothing usable comes back, the label falls back to
                    ' "ID_Bearbeitungsstatus: " plus the number. The condition is on
                    ' tblDatenZusatz.
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Bearbeitungsstatus: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Bearbeitungsstatus: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_Bearbeitungsstatus=" & FilterValue
                Case eFilterModus.ID_Gruppe
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Gruppe"
                    ' The group name is read from tblArtengruppen.Gruppe_wiss. The condition
                    ' selects records whose species belongs to that group in tblArten, through a
                    ' subquery on ID_Art.
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Gruppe_wiss", "tblArtengruppen", "ID_Gruppe=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Artengruppe: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Gruppe: " & FilterValue
                    sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Gruppe=" & FilterValue & ")"
                Case eFilterModus.ID_Herausgabegenauigkeit
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Herausgabegenauigkeit"
                    ' The DLookup reads tblHerausgabegenauigkeit only for the label; the condition
                    ' is a direct comparison on tblDaten. This lookup-then-compare pattern repeats
                    ' for Kategorie, Nachweistyp, Quartiertyp, Reproduktion and Deckungsgrad, each
                    ' with its own lookup table and label prefix.
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Herausgabegenauigkeit", "tblHerausgabegenauigkeit", "ID_Herausgabegenauigkeit=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Herausgabegenauigkeit: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Herausgabegenauigkeit: " & FilterValue
                    sFilter = "tblDaten.ID_Herausgabegenauigkeit=" & FilterValue
                Case eFilterModus.ID_Kategorie
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Kategorie"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Kategorie", "tblKategorie", "ID_Kategorie=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Kategorie: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Kategorie: " & FilterValue
                    sFilter = "tblDaten.ID_Kategorie=" & FilterValue
                Case eFilterModus.ID_Nachweistyp
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Nachweistyp"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Nachweistyp", "tblNachweistyp", "ID_Nachweistyp=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Nachweistyp: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Nachweistyp: " & FilterValue
                    sFilter = "tblDaten.ID_Nachweistyp=" & FilterValue
                Case eFilterModus.ID_Quartiertyp
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Quartiertyp"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Quartiertyp", "tblQuartiertyp", "ID_Quartiertyp=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Quartiertyp: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Quartiertyp: " & FilterValue
                    sFilter = "tblDaten.ID_Quartiertyp=" & FilterValue
                Case eFilterModus.ID_Reproduktion
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Reproduktion"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Reproduktion", "tblReproduktion", "ID_Reproduktion=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Reproduktion: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Reproduktion: " & FilterValue
                    sFilter = "tblDaten.ID_Reproduktion=" & FilterValue
                Case eFilterModus.ID_Deckungsgrad
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Deckungsgrad"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Deckungsgrad", "tblDeckungsgrad", "ID_Deckungsgrad=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Deckungsgrad: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Deckungsgrad: " & FilterValue
                    sFilter = "tblDaten.ID_Deckungsgrad=" & FilterValue
                Case eFilterModus.ID_Traegerbaum
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Traegerbaum"
                    ' Unlike the other ID modes, the label comes from the species data's
                    ' DisplayText for that ID rather than from a database lookup. The condition
                    ' compares ID_Traegerbaum directly, with no SystemCode expansion.
                    sSpezRangeCondition = _App.NetObjects.ArtData.ArtData(CInt(FilterValue)).DisplayText
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Trägerbaum: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Traegerbaum: " & FilterValue
                    sFilter = "tblDaten.ID_Traegerbaum=" & FilterValue
                Case eFilterModus.ID_Verhalten
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Verhalten"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Verhalten", "tblVerhalten", "ID_Verhalten=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Verhalten: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Verhalten: " & FilterValue
                    sFilter = "tblDaten.ID_Verhalten=" & FilterValue
                Case eFilterModus.ID_SpezielleGruppe
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_SpezielleGruppe"
                    ' The group name comes from tblSpezielleArtengruppen.Artengruppe. Records
                    ' match when their species is mapped to the group in tblArtengruppenMapping.
                    ' Only direct mappings count here; the _WithChilds mode below also includes
                    ' species below them.
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Spezielle Artengruppe: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_SpezielleGruppe: " & FilterValue
                    sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe=" & FilterValue & ")"
                Case eFilterModus.ID_SpezielleGruppe_WithChilds
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_SpezielleGruppe"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Spezielle Artengruppe: " & sSpezRangeCondition & " (incl. untergeordnete Elemente)" Else sSpezRangeCondition = "ID_SpezielleGruppe: " & FilterValue & " (incl. untergeordnete Elemente)"
                    ' The two branches differ only in string concatenation: || for Oracle and
                    ' PostgreSQL, + for the rest. The query joins every species whose SystemCode
                    ' starts with the code of a mapped species. Example: a mapped species with
                    ' code 10.20 pulls in 10.20, 10.20.3 and also 10.205, since the pattern is a
                    ' plain prefix with no dot.
                    Select Case Application.Database.DBMS
                        Case eDBMS.eOracle, eDBMS.ePostGreSQL
                            sFilter = "tblDaten.ID_Art IN (" &
                                 "SELECT a.ID_Art " &
                                 "FROM tblArten a JOIN " &
                                    "(SELECT tblArten.SystemCode " &
                                     "FROM tblArten " &
                                     "WHERE tblArten.ID_Art IN " &
                                        "(SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & FilterValue & ")" &
                                    ") basis ON a.SystemCode LIKE basis.SystemCode || '%'" &
                           ")"
                        Case Else
                            sFilter = "tblDaten.ID_Art IN (" &
                                 "SELECT a.ID_Art " &
                                 "FROM tblArten a JOIN " &
                                    "(SELECT tblArten.SystemCode " &
                                     "FROM tblArten " &
                                     "WHERE tblArten.ID_Art IN " &
                                        "(SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & FilterValue & ")" &
                                    ") basis ON a.SystemCode LIKE basis.SystemCode + '%'" &
                           ")"
                    End Select
                Case eFilterModus.ID_Stadium
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Stadium"
                    ' The lookup-then-compare pattern continues for Stadium, Substrat,
                    ' Substratzustand, Verwendung and Wuchsstelle. Each reads the column named
                    ' after the field from its own table and compares the matching tblDaten column
                    ' directly.
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Stadium", "tblStadium", "ID_Stadium=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Stadium: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Stadium: " & FilterValue
                    sFilter = "tblDaten.ID_Stadium=" & FilterValue
                Case eFilterModus.ID_Substrat
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Substrat"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Substrat", "tblSubstrat", "ID_Substrat=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Substrat: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Substrat: " & FilterValue
                    sFilter = "tblDaten.ID_Substrat=" & FilterValue
                Case eFilterModus.ID_Substratzustand
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Substratzustand"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Substratzustand", "tblSubstratzustand", "ID_Substratzustand=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Substratzustand: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Substratzustand: " & FilterValue
                    sFilter = "tblDaten.ID_Substratzustand=" & FilterValue
                Case eFilterModus.ID_Verwendung
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Verwendung"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Verwendung", "tblVerwendung", "ID_Verwendung=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Verwendung: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Verwendung: " & FilterValue
                    sFilter = "tblDaten.ID_Verwendung=" & FilterValue
                Case eFilterModus.ID_Wuchsstelle
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Wuchsstelle"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Wuchsstelle", "tblWuchsstelle", "ID_Wuchsstelle=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Wuchsstelle: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Wuchsstelle: " & FilterValue
                    sFilter = "tblDaten.ID_Wuchsstelle=" & FilterValue
                Case eFilterModus.ID_Biotop
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Biotop"
                    ' The label comes from the shared tblUserRefList, as for Bearbeitungsstatus,
                    ' and the condition targets tblDatenZusatz. Here the label prefix is
                    ' "BatBase-Biotop".
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "BatBase-Biotop: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Biotop: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_Biotop=" & FilterValue
                Case eFilterModus.ID_AktuellerZustand
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_AktuellerZustand"
                    ' This is the same tblUserRefList label lookup, but the condition is on
                    ' tblDatenZusatz.ID_AktuellerZustand; the following Verletzung mode works the
                    ' same way.
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Aktueller Zustand: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_AktuellerZustand: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_AktuellerZustand=" & FilterValue
                Case eFilterModus.ID_Verletzung
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Verletzung"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Verletzung: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Verletzung: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_Verletzung=" & FilterValue
                Case eFilterModus.ID_Nachweissicherheit
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Nachweissicherheit"
                    ' The label again comes from tblUserRefList. Nachweissicherheit compares a
                    ' tblDaten column, while the Erstbewertung variant below compares
                    ' tblDatenZusatz.ID_Nachweissicherheit_Erst, so the two modes filter different
                    ' tables.
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Nachweissicherheit: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Nachweissicherheit: " & FilterValue
                    sFilter = "tblDaten.ID_Nachweissicherheit=" & FilterValue
                Case eFilterModus.ID_Nachweissicherheit_Erstbewertung
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Nachweissicherheit"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Nachweissicherheit (Erstbewertung): " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Nachweissicherheit_Erst: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_Nachweissicherheit_Erst=" & FilterValue
                Case eFilterModus.ID_FundTyp
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_FundTyp"
                    ' FundTyp and the two accuracy modes take their label from tblUserRefList and
                    ' compare a tblDaten column.
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "FundTyp: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_FundTyp: " & FilterValue
                    sFilter = "tblDaten.ID_FundTyp=" & FilterValue
                Case eFilterModus.ID_GenauigkeitDatum
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_GenauigkeitDatum"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Genauigkeit (Datum): " & sSpezRangeCondition Else sSpezRangeCondition = "ID_GenauigkeitDatum: " & FilterValue
                    sFilter = "tblDaten.ID_GenauigkeitDatum=" & FilterValue
                Case eFilterModus.ID_GenauigkeitAnzahl
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_GenauigkeitAnzahl"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Genauigkeit (Anzahl): " & sSpezRangeCondition Else sSpezRangeCondition = "ID_GenauigkeitAnzahl: " & FilterValue
                    sFilter = "tblDaten.ID_GenauigkeitAnzahl=" & FilterValue
                Case eFilterModus.ID_Koerperseite
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Koerperseite"
                    ' Körperseite takes its label from tblUserRefList but filters on
                    ' tblDatenZusatz.
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Körperseite: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Koerperseite: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_Koerperseite=" & FilterValue
                Case eFilterModus.ID_Habitat
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Habitat"
                    ' Habitat and Alter read their labels from their own tables, tblHabitat and
                    ' tblAlter, rather than from tblUserRefList.
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Habitat", "tblHabitat", "ID_Habitat=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Habitat: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Habitat: " & FilterValue
                    sFilter = "tblDaten.ID_Habitat=" & FilterValue
                Case eFilterModus.ID_Alter
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Alter"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Alter", "tblAlter", "ID_Alter=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Alter: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Alter: " & FilterValue
                    sFilter = "tblDaten.ID_Alter=" & FilterValue
                Case eFilterModus.ID_BStatus1
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_BStatus1"
                    ' The four BStatus modes share the tblUserRefList label lookup. Their
                    ' conditions use columns spelled with an extra underscore, ID_BStatus_1 to
                    ' ID_BStatus_4, on tblDatenZusatz, while the mode and label use ID_BStatus1 to
                    ' ID_BStatus4.
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "BStatus1: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_BStatus1: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_BStatus_1=" & FilterValue
                Case eFilterModus.ID_BStatus2
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_BStatus2"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "BStatus2: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_BStatus2: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_BStatus_2=" & FilterValue
                Case eFilterModus.ID_BStatus3
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_BStatus3"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "BStatus3: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_BStatus3: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_BStatus_3=" & FilterValue
                Case eFilterModus.ID_BStatus4
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_BStatus4"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "BStatus4: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_BStatus4: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_BStatus_4=" & FilterValue
                Case eFilterModus.ID_Fundstatus
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Fundstatus"
                    ' Fundstatus, Fundursache, Fundzustand and VerifikationRing all take the
                    ' tblUserRefList label and compare the column of the same name on
                    ' tblDatenZusatz.
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Fundstatus: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Fundstatus: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_Fundstatus=" & FilterValue
                Case eFilterModus.ID_Fundursache
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Fundursache"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Fundursache: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Fundursache: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_Fundursache=" & FilterValue
                Case eFilterModus.ID_Fundzustand
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_Fundzustand"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Fundzustand: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_Fundzustand: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_Fundzustand=" & FilterValue
                Case eFilterModus.ID_VerifikationRing
                    If IsNumber(FilterValue) = False Then Return "Keine gültige ID_VerifikationRing"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & FilterValue, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "VerifikationRing: " & sSpezRangeCondition Else sSpezRangeCondition = "ID_VerifikationRing: " & FilterValue
                    sFilter = "tblDatenZusatz.ID_VerifikationRing=" & FilterValue
                Case eFilterModus.GUID_Atlas
                    ' A blank GUID is rejected. The label is looked up from tblAtlas. If the
                    ' lookup yields nothing, the fallback label shows the GUID as formatted by
                    ' FormatGUID_Std instead of the raw input.
                    If FilterValue.Trim = "" Then Return "Keine gültige GUID_Atlas"
                    sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Atlas", "tblAtlas", "GUID_Atlas=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Atlas: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_Atlas: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(FilterValue)
                    ' On Oracle, both the column and the formatted GUID literal are upper-cased,
                    ' so the match ignores letter case. The GUID_* modes below repeat this
                    ' Oracle/other split for both the label lookup and the condition.
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sFilter = "UPPER(tblDaten.GUID_Atlas)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper
                        Case Else
                            sFilter = "tblDaten.GUID_Atlas=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True)
                    End Select
                Case eFilterModus.GUID_Beobachter
                    If FilterValue.Trim = "" Then Return "Keine gültige GUID_Beobachter"
                    ' The observer's name is looked up from tblBeobachter with the same case
                    ' handling the condition uses, so the label and the filter resolve the GUID
                    ' the same way.
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "UPPER(GUID_Beobachter)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Beobachter: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_Beobachter: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(FilterValue)
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sFilter = "UPPER(tblDaten.GUID_Beobachter)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper
                        Case Else
                            sFilter = "tblDaten.GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True)
                    End Select
                Case eFilterModus.GUID_GeprueftVon
                    If FilterValue.Trim = "" Then Return "Keine gültige GUID_GeprueftVon"
                    ' The person who checked the record is resolved from tblBeobachter, the same
                    ' table used for observers, and only the compared column changes to
                    ' GUID_GeprueftVon.
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "UPPER(GUID_Beobachter)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Geprüft von: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_GeprueftVon: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(FilterValue)
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sFilter = "UPPER(tblDaten.GUID_GeprueftVon)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper
                        Case Else
                            sFilter = "tblDaten.GUID_GeprueftVon=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True)
                    End Select
                Case eFilterModus.GUID_Bestimmer
                    If FilterValue.Trim = "" Then Return "Keine gültige GUID_Bestimmer"
                    ' The identifier (Bestimmer) is also resolved from tblBeobachter. The
                    ' condition compares tblDaten.GUID_Bestimmer.
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "UPPER(GUID_Beobachter)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Bestimmer: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_Bestimmer: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(FilterValue)
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sFilter = "UPPER(tblDaten.GUID_Bestimmer)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper
                        Case Else
                            sFilter = "tblDaten.GUID_Bestimmer=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True)
                    End Select
                Case eFilterModus.GUID_Import
                    If FilterValue.Trim = "" Then Return "Keine gültige GUID_Import"
                    ' FilterValue goes directly into IN ( ... ) without FormatGUID, so the caller
                    ' must pass one or more already-quoted GUID literals separated by commas. The
                    ' label shows the FileName that the tblImporte lookup returns. If it is blank,
                    ' the label repeats the IN list instead.
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "FileName", "tblImporte", "UPPER(GUID_Import) IN (" & FilterValue.ToUpper & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "FileName", "tblImporte", "GUID_Import IN (" & FilterValue & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Import: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_Import IN (" & FilterValue & ")"
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            ' On Oracle, only the column is upper-cased in the condition, and
                            ' FilterValue is inserted as given. The label lookup above, by
                            ' contrast, upper-cases both the column and FilterValue.
                            sFilter = "UPPER(tblDaten.GUID_Import) IN (" & FilterValue & ")"
                        Case Else
                            sFilter = "tblDaten.GUID_Import IN (" & FilterValue & ")"
                    End Select
                Case eFilterModus.GUID_Import_Ringnummern
                    If FilterValue.Trim = "" Then Return "Keine gültige GUID_Import"
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "FileName", "tblImporte", "UPPER(GUID_Import) IN (" & FilterValue.ToUpper & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "FileName", "tblImporte", "GUID_Import IN (" & FilterValue & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Import: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_Import IN (" & FilterValue & ")"
                    ' Selects every record whose RingnummerText also occurs among the records of
                    ' the given imports. Records from other imports that share one of those ring
                    ' numbers are included as well.
                    sFilter = "tblDaten.RingnummerText IN (SELECT RingnummerText FROM tblDaten WHERE tblDaten.GUID_Import IN (" & FilterValue & "))"
                Case eFilterModus.GUID_Import_KorrekturInformationen
                    If FilterValue.Trim = "" Then Return "Keine gültige GUID_Import"
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "FileName", "tblImporte", "UPPER(GUID_Import) IN (" & FilterValue.ToUpper & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "FileName", "tblImporte", "GUID_Import IN (" & FilterValue & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Import: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_Import IN (" & FilterValue & ")"
                    ' Limits the given imports to records that have at least one entry in
                    ' tblKorrekturInformationen. The following mode does the same with
                    ' tblKorrekturElemente.
                    sFilter = "tblDaten.GUID_Import IN (" & FilterValue & ") AND " & "tblDaten.GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblKorrekturInformationen)"
                Case eFilterModus.GUID_Import_KorrekturElemente
                    If FilterValue.Trim = "" Then Return "Keine gültige GUID_Import"
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "FileName", "tblImporte", "UPPER(GUID_Import) IN (" & FilterValue.ToUpper & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "FileName", "tblImporte", "GUID_Import IN (" & FilterValue & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Import: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_Import IN (" & FilterValue & ")"
                    sFilter = "tblDaten.GUID_Import IN (" & FilterValue & ") AND " & "tblDaten.GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblKorrekturElemente)"
                Case eFilterModus.GUID_Datenbankherkunft
                    If FilterValue.Trim = "" Then Return "Keine gültige GUID_Datenbankherkunft"
                    ' The origin name comes from tblDatenbankherkunft. The label falls back to the
                    ' standard-formatted GUID when nothing is found.
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Datenbankherkunft", "tblDatenbankherkunft", "UPPER(GUID_Datenbankherkunft)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Datenbankherkunft", "tblDatenbankherkunft", "GUID_Datenbankherkunft=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Datenbankherkunft: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_Datenbankherkunft: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(FilterValue)
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sFilter = "UPPER(tblDaten.GUID_Datenbankherkunft)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper
                        Case Else
                            sFilter = "tblDaten.GUID_Datenbankherkunft=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True)
                    End Select
                Case eFilterModus.GUID_Herkunft
                    If FilterValue.Trim = "" Then Return "Keine gültige GUID_Herkunft"
                    ' Herkunft follows the same pattern against tblHerkunft, and Sammlung below
                    ' against tblSammlung.
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Herkunft", "tblHerkunft", "UPPER(GUID_Herkunft)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Herkunft", "tblHerkunft", "GUID_Herkunft=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Herkunft: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_Herkunft: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(FilterValue)
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sFilter = "UPPER(tblDaten.GUID_Herkunft)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper
                        Case Else
                            sFilter = "tblDaten.GUID_Herkunft=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True)
                    End Select
                Case eFilterModus.GUID_Sammlung
                    If FilterValue.Trim = "" Then Return "Keine gültige GUID_Sammlung"
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Sammlung", "tblSammlung", "UPPER(GUID_Sammlung)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Sammlung", "tblSammlung", "GUID_Sammlung=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Sammlung: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_Sammlung: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(FilterValue)
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sFilter = "UPPER(tblDaten.GUID_Sammlung)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper
                        Case Else
                            sFilter = "tblDaten.GUID_Sammlung=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True)
                    End Select
                Case eFilterModus.GUID_Ort
                    If FilterValue.Trim = "" Then Return "Keine gültige GUID_Ort"
                    ' The place label is read from tblGeometrie.Ortsbezeichnung. The condition
                    ' compares tblDaten.GUID_Ort.
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "UPPER(GUID_Ort)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Ort: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_Ort: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(FilterValue)
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sFilter = "UPPER(tblDaten.GUID_Ort)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper
                        Case Else
                            sFilter = "tblDaten.GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True)
                    End Select
                Case eFilterModus.GUID_User
                    ' This mode has no blank-value check before the lookup. The name comes from
                    ' tblUser.UserName and is labelled "Besitzer" (owner), and the condition
                    ' compares the record's GUID_User.
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "UserName", "tblUser", "UPPER(GUID_User)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "UserName", "tblUser", "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Besitzer: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_User: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(FilterValue)
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sFilter = "UPPER(tblDaten.GUID_User)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper
                        Case Else
                            sFilter = "tblDaten.GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True)
                    End Select
                Case eFilterModus.GUID_Creator
                    ' Creator lookups also use tblUser. The condition targets
                    ' tblDaten.GUID_Creator, and the label prefix is "Ersteller".
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "UserName", "tblUser", "UPPER(GUID_User)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        Case Else
                            sSpezRangeCondition = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "UserName", "tblUser", "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                    End Select
                    If sSpezRangeCondition.Trim <> "" Then sSpezRangeCondition = "Ersteller: " & sSpezRangeCondition Else sSpezRangeCondition = "GUID_Creator: " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(FilterValue)
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle
                            sFilter = "UPPER(tblDaten.GUID_Creator)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True).ToUpper
                        Case Else
                            sFilter = "tblDaten.GUID_Creator=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(FilterValue, _App.Database.OLEDBConnection, ",", True)
                    End Select
                Case eFilterModus.BNatschG
                    If FilterValue.Trim = "" Then Return "Kein gültiger Wert für das Feld BNatschG"
                    ' There are three input forms. The exact text "NULL" selects species whose
                    ' BNatschG is empty. A value containing ',' is treated as a ready, quoted list
                    ' and inserted into IN ( ... ) as it stands. Anything else becomes a substring
                    ' LIKE with its quotes doubled. Natura2000 and both Rote Liste modes below use
                    ' the same three forms.
                    If FilterValue = "NULL" Then
                        sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE BNatschG IS NULL)"
                        sSpezRangeCondition = "BNatschG: ohne Schutzstatus"
                    ElseIf FilterValue.Contains("','") Then
                        Select Case _App.Database.DBMS
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                ' On Oracle and PostgreSQL, both the column and the list are
                                ' upper-cased for a case-insensitive match. Example: 'a','b'
                                ' becomes IN ('A','B'), and the label reads "BNatschG: a,b",
                                ' because all quotes are removed.
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE UPPER(BNatschG) IN (" & FilterValue.Trim.ToUpper & "))"
                            Case Else
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE BNatschG IN (" & FilterValue.Trim & "))"
                        End Select
                        sSpezRangeCondition = "BNatschG: " & FilterValue.Trim.Replace("'", "")
                    Else
                        Select Case _App.Database.DBMS
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                ' Example: b gives BNatschG LIKE '%b%'. On Oracle and PostgreSQL
                                ' both sides are upper-cased. A % or _ typed by the user also acts
                                ' as a LIKE wildcard.
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE UPPER(BNatschG) LIKE UPPER('%" & FilterValue.Trim.Replace("'", "''") & "%'))"
                            Case Else
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE BNatschG LIKE '%" & FilterValue.Trim.Replace("'", "''") & "%')"
                        End Select
                        sSpezRangeCondition = "BNatschG: " & FilterValue.Trim
                    End If
                Case eFilterModus.Flag_Service
                    ' Flag_Service uses the same -1 to 1 rule as the other flags. Only the string
                    ' "0" selects Flag_Service=0; "1" and "-1" both select 1, labelled
                    ' "Synchronisation: Ja".
                    If IsNumber(FilterValue) = False Then Return "Kein gültiger Wert für das Feld Flag_Service"
                    If CInt(FilterValue) > 1 Then Return "Kein gültiger Wert für das Feld Flag_Service"
                    If CInt(FilterValue) < -1 Then Return "Kein gültiger Wert für das Feld Flag_Service"
                    Select Case FilterValue
                        Case "0"
                            sSpezRangeCondition = "Synchronisation: Nein"
                            sFilter = "tblDaten.Flag_Service=0"
                        Case Else
                            sSpezRangeCondition = "Synchronisation: Ja"
                            sFilter = "tblDaten.Flag_Service=1"
                    End Select
                Case eFilterModus.Merkmal
                    If FilterValue.Trim = "" Then Return "Kein gültiger Wert für das Feld Merkmal"
                    sSpezRangeCondition = "Merkmal: " & FilterValue.Trim
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle, eDBMS.ePostGreSQL
                            ' A contains-search on Merkmal with quotes doubled. Oracle and
                            ' PostgreSQL upper-case both sides so letter case does not matter; the
                            ' other DBMS use the plain column comparison. Ringnummer and Quelle
                            ' below are built the same way.
                            sFilter = "UPPER(tblDaten.Merkmal) LIKE UPPER('%" & FilterValue.Trim.Replace("'", "''") & "%')"
                        Case Else
                            sFilter = "tblDaten.Merkmal LIKE '%" & FilterValue.Trim.Replace("'", "''") & "%'"
                    End Select
                Case eFilterModus.Ringnummer
                    If FilterValue.Trim = "" Then Return "Kein gültiger Wert für das Feld Ringnummer"
                    sSpezRangeCondition = "Ringnummer: " & FilterValue.Trim
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle, eDBMS.ePostGreSQL
                            sFilter = "UPPER(tblDaten.Ringnummer) LIKE UPPER('%" & FilterValue.Trim.Replace("'", "''") & "%')"
                        Case Else
                            sFilter = "tblDaten.Ringnummer LIKE '%" & FilterValue.Trim.Replace("'", "''") & "%'"
                    End Select
                Case eFilterModus.MTB
                    If IsNumber(FilterValue) = False Then Return "Kein gültiger Wert für das Feld MTB"
                    ' An MTB value must be numeric and between 900 and 9999 inclusive. Example:
                    ' 850 and 10000 return the validation message, while 3527 gives
                    ' tblDaten.MTB=3527.
                    If CInt(FilterValue) < 900 Then Return "Kein gültiger Wert für das Feld MTB"
                    If CInt(FilterValue) > 9999 Then Return "Kein gültiger Wert für das Feld MTB"
                    sSpezRangeCondition = "MTB: " & FilterValue.Trim
                    sFilter = "tblDaten.MTB=" & FilterValue.Trim
                Case eFilterModus.Natura2000
                    If FilterValue.Trim = "" Then Return "Kein gültiger Wert für das Feld Natura2000"
                    ' Natura2000 applies the three input forms ("NULL", quoted list, substring) to
                    ' the FFH column of tblArten.
                    If FilterValue = "NULL" Then
                        sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE FFH IS NULL)"
                        sSpezRangeCondition = "Natura2000: ohne Schutzstatus"
                    ElseIf FilterValue.Contains("','") Then
                        Select Case _App.Database.DBMS
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE UPPER(FFH) IN (" & FilterValue.Trim.ToUpper & "))"
                            Case Else
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE FFH IN (" & FilterValue.Trim & "))"
                        End Select
                        sSpezRangeCondition = "Natura2000: " & FilterValue.Trim.Replace("'", "")
                    Else
                        Select Case _App.Database.DBMS
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE UPPER(FFH) LIKE UPPER('%" & FilterValue.Trim.Replace("'", "''") & "%'))"
                            Case Else
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE FFH LIKE '%" & FilterValue.Trim.Replace("'", "''") & "%')"
                        End Select
                        sSpezRangeCondition = "Natura2000: " & FilterValue.Trim
                    End If
                Case eFilterModus.Quelle
                    If FilterValue.Trim = "" Then Return "Kein gültiger Wert für das Feld Quelle"
                    sSpezRangeCondition = "Quelle: " & FilterValue.Trim
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle, eDBMS.ePostGreSQL
                            sFilter = "UPPER(tblDaten.Quelle) LIKE UPPER('%" & FilterValue.Trim.Replace("'", "''") & "%')"
                        Case Else
                            sFilter = "tblDaten.Quelle LIKE '%" & FilterValue.Trim.Replace("'", "''") & "%'"
                    End Select
                Case eFilterModus.RoteListe
                    If FilterValue.Trim = "" Then Return "Kein gültiger Wert für das Feld Rote Liste"
                    If FilterValue = "NULL" Then
                        ' The column name is built from "RL" plus _App.System.Bundesland, so the
                        ' configured state decides which tblArten column is read. The label uses
                        ' GetBundeslandName for the same value.
                        sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE RL" & _App.System.Bundesland & " IS NULL)"
                        sSpezRangeCondition = "Rote Liste " & GetBundeslandName(_App.System.Bundesland) & ": ohne Schutzstatus"
                    ElseIf FilterValue.Contains("','") Then
                        Select Case _App.Database.DBMS
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE UPPER(RL" & _App.System.Bundesland & ") IN (" & FilterValue.Trim.ToUpper & "))"
                            Case Else
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE RL" & _App.System.Bundesland & " IN (" & FilterValue.Trim & "))"
                        End Select
                        sSpezRangeCondition = "Rote Liste " & GetBundeslandName(_App.System.Bundesland) & ": " & FilterValue.Trim.Replace("'", "")
                    Else
                        Select Case _App.Database.DBMS
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE UPPER(RL" & _App.System.Bundesland & ") LIKE UPPER('%" & FilterValue.Trim.Replace("'", "''") & "%'))"
                            Case Else
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE RL" & _App.System.Bundesland & " LIKE '%" & FilterValue.Trim.Replace("'", "''") & "%')"
                        End Select
                        sSpezRangeCondition = "Rote Liste " & GetBundeslandName(_App.System.Bundesland) & ": " & FilterValue.Trim
                    End If
                Case eFilterModus.RoteListeDeutschland
                    If FilterValue.Trim = "" Then Return "Kein gültiger Wert für das Feld Rote Liste"
                    If FilterValue = "NULL" Then
                        ' The Germany-wide list always uses the fixed column RL20016, whatever the
                        ' configured state.
                        sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE RL20016 IS NULL)"
                        sSpezRangeCondition = "Rote Liste Deutschland: ohne Schutzstatus"
                    ElseIf FilterValue.Contains("','") Then
                        Select Case _App.Database.DBMS
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE UPPER(RL20016) IN (" & FilterValue.Trim.ToUpper & "))"
                            Case Else
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE RL20016 IN (" & FilterValue.Trim & "))"
                        End Select
                        sSpezRangeCondition = "Rote Liste Deutschland: " & FilterValue.Trim.Replace("'", "")
                    Else
                        Select Case _App.Database.DBMS
                            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE UPPER(RL20016) LIKE UPPER('%" & FilterValue.Trim.Replace("'", "''") & "%'))"
                            Case Else
                                sFilter = "tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE RL20016 LIKE '%" & FilterValue.Trim.Replace("'", "''") & "%')"
                        End Select
                        sSpezRangeCondition = "Rote Liste Deutschland: " & FilterValue.Trim
                    End If
                Case eFilterModus.Papierkorb
                    ' Papierkorb and KeinFilter both leave the condition empty. Setting Force
                    ' makes them bypass the unchanged-filter check. Without it, switching from one
                    ' to the other, or re-applying either one, would return without resetting the
                    ' list or raising FilterChanged.
                    Force = True
                    sFilter = ""
                    sSpezRangeCondition = "Papierkorb"
                Case eFilterModus.KeinFilter
                    Force = True
                    sFilter = ""
                    sSpezRangeCondition = ""
                Case eFilterModus.Duplikate
                    Force = True
                    ' Keeps only rows with a duplicate ID. Ordering by ID_Duplikat puts records of
                    ' the same duplicate group next to each other. The clause refers to
                    ' tblDatenDuplikate, so the list query must contain that table.
                    sFilter = "NOT tblDatenDuplikate.ID_Duplikat IS NULL"
                    sSpezRangeCondition = "Duplikate"
                    sOrderClause = "tblDatenDuplikate.ID_Duplikat ASC"
                Case eFilterModus.Wiedervorlage
                    Force = True
                    ' Selects follow-ups whose date is set and not later than the current moment.
                    ' FormatDate turns Now into a literal for the current connection. The trailing
                    ' space in the order clause is removed by the Trim when _OrderClause is
                    ' stored.
                    sFilter = "NOT tblDatenZusatz.DatumWiedervorlage IS NULL AND tblDatenZusatz.DatumWiedervorlage <= " & FormatDate(Now(), _App.Database.OLEDBConnection, False)
                    sOrderClause = "tblDatenZusatz.DatumWiedervorlage "
                    sSpezRangeCondition = "Wiedervorlage"
                Case eFilterModus.Druckpflicht
                    Force = True
                    ' Selects records with a letter in tblBriefe that has no print date yet,
                    ' sorted by ring-number text.
                    sFilter = "tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblBriefe WHERE Date_Druck IS NULL)"
                    sOrderClause = "tblDaten.RingnummerText"
                    sSpezRangeCondition = "Druckpflichtige Beobachtungen"
            End Select

            ' The comparison ignores case and surrounding spaces. When the new condition equals
            ' the active one and Force is False, the method returns "" just as it does on success,
            ' but it does not reset the list, write a log entry, change the description or raise
            ' FilterChanged.
            If sFilter.Trim.ToLower = _WhereClause.Trim.ToLower And Force = False Then Return ""

            'Filterbedingung prüfen
            If sFilter.Trim <> "" Then
                ' Only a non-empty condition is checked. An empty one (no filter, recycle bin, DBF
                ' file, empty user SQL) goes straight to the reset. A non-empty message from
                ' CheckWhereClause is returned as it stands, and sExceptionSQL is passed along so
                ' the check can fill it for the caller.
                sCheckResult = CheckWhereClause(sFilter, FilterModus, Filtert, sTempRangeCondition, sExceptionSQL)
                If sCheckResult.Trim <> "" Then
                    Return sCheckResult
                End If
                ' A condition that passes the check but leaves Filtert False is rejected with the
                ' no-hits message. The list therefore never switches to a filter that would show
                ' no rows.
                If Filtert = False Then
                    Return "Dieser Filter lieferte keine Treffer."
                End If
            End If

            'Falls neue Filterkriterien vorhanden sind (oder der Filter gelöscht wurde) alles zurücksetzen
            Reset()
            ' Reaching this point means the condition is accepted, so Reset and the assignments
            ' below run only for a filter that will actually be used. Every earlier return leaves
            ' the previous filter in place. The log entry records the trimmed SQL.
            _App.AddLog(clsEnums.eAction.eFilterSQL, "SQL-Filter (Beobachtungen)", sFilter.Trim, -1, -1)

            _WhereClause = sFilter.Trim
            _OrderClause = sOrderClause.Trim
            ' The mode is stored before the description is chosen, because the Select below
            ' switches on the stored field, not on the parameter.
            _FilterModus = FilterModus
            ' User SQL gets a fixed description. A DBF file uses its "DBF-Datei: " label as it
            ' stands, and no filter gets an empty description. Every other mode is prefixed with
            ' "Filter nach: ", so for example the recycle bin becomes "Filter nach: Papierkorb".
            Select Case _FilterModus
                Case eFilterModus.BenutzerSQL
                    _FilterDescription = "Benutzer-SQL-Filter"
                Case eFilterModus.DBFFileLoaded
                    _FilterDescription = sSpezRangeCondition
                Case eFilterModus.KeinFilter
                    _FilterDescription = ""
                Case Else
                    _FilterDescription = "Filter nach: " & sSpezRangeCondition
            End Select

            ' The event is raised only after all four fields hold the new values, so handlers that
            ' read them see a consistent state. The empty return signals success.
            RaiseEvent FilterChanged()
            Return ""

        Catch ex As Exception
            ' The error log receives the condition built so far, which is still empty if the
            ' exception came before any branch set it. sExceptionSQL is filled from the exception
            ' so the caller can show the failing SQL, and the exception message is returned in
            ' place of a filter result.
            _App.AddErrorLog(ex.Message, "MultiBaseCS.BaseClasses", "clsBeobachtungenList", "SetFilter", 0, 0, sFilter.Trim, False)
            sExceptionSQL = NORNERIO.Standard.Components.clsGlobalFunctions.GetExceptionSQL(ex)
            Return ex.Message
        End Try

    End Function

#End Region

End Class
