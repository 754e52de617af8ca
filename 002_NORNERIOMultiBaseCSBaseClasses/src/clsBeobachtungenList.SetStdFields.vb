' Builds the catalogue of fields that the observation list can offer. Each field is registered
' through AddField with a key, an SQL expression and a caption. SetStdFields walks the SQL columns
' of tblDaten, tblArten, tblDatenZusatz, tblAufnahme and tblGeometrie and drops names on exclusion
' lists. Those lists differ by app edition (BirdBase or not) and, for tblArten, by app type. It
' then adds lookup, counter and placeholder fields, depending on edition and on whether the
' database is Access/CompactMDB, and calls the helper routines for detail, monitoring, count and
' Aufnahme-detail fields. It ends by refilling _StdFields, _BasisFields and three caption
' overrides in _ColumnCaption.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses.Enums


Partial Public Class clsBeobachtungenList

#Region "Umgebungsfelder (Ereignisse, Member, Eigenschaften, Methoden)"
    ''' <summary>
    ''' Every edition, app-type and DBMS decision below reads _App.Version or _App.Database, so the
    ''' result reflects _App at the time of the call. Fields are registered in the order the tables
    ''' and groups appear here.
    ''' </summary>
    Private Sub SetStdFields()

        ' With no _App the method returns before clearing anything, so any previously built lists
        ' stay as they were.
        If _App Is Nothing Then Return

        ' The ?. operator turns each Clear into a no-op when the collection is Nothing instead of
        ' throwing.
        _AllFields?.Clear()

        _SQLFieldNames?.Clear()

        _ColumnCaption?.Clear()

        'tblDaten
        Dim tblDaten = New clsTable(clsTables.eTables.tblDaten)
        ' clsTable built from the enum supplies the column definitions; the loop visits them by
        ' index, so surviving columns are added in that index order.
        For iField As Integer = 0 To tblDaten.Fields.Count - 1
            ' Columns not flagged as SQL fields are skipped before any name check, so they never
            ' reach AddField whatever the lists below say.
            If Not (tblDaten.Fields(iField).SQLField) Then Continue For
            ' Both the column name and every Case literal are lower-cased, which makes the match
            ' case-insensitive: a column named GUID_ATLAS becomes guid_atlas and hits the
            ' GUID_Atlas case.
            Dim strField = tblDaten.Fields(iField).FieldName.ToLower()
            ' Every Case without a body acts as an exclusion: a matching column leaves the Select
            ' and is not added. Only names reaching Case Else are candidates. This first list
            ' applies to every edition. For several of these keys a readable lookup text is added
            ' further down instead, e.g. Einheit from tblEinheiten or Toleranz from tblToleranz.
            Select Case strField
                Case "GUID_Atlas".ToLower() 'Atlas Datensatz
                Case "GUID_Beobachter".ToLower() 'Beobachter Datensatz
                Case "GUID_GeprueftVon".ToLower() 'Bestimmer Datensatz
                Case "GUID_Bestimmer".ToLower() 'Bestimmer Datensatz
                Case "GUID_Datenbankherkunft".ToLower() 'Datenbankherkunft Datensatz
                Case "GUID_Herkunft".ToLower() 'Herkunft Datensatz
                Case "GUID_Sammlung".ToLower() 'Sammlung Datensatz
                Case "GUID_User".ToLower() 'User Datensatz
                Case "GUID_Creator".ToLower() 'Ersteller
                Case "GUID_Kasten".ToLower()
                Case "GUID_Import".ToLower()
                Case "ID_Alter".ToLower() 'Alter
                Case "ID_Besatz".ToLower() 'Besatz Datensatz
                Case "ID_Deckungsgrad".ToLower() 'Deckungsgrad Datensatz
                Case "ID_Einheit".ToLower() 'Einheiten Datensatz
                Case "ID_GenauigkeitAnzahl".ToLower() 'Genauigkeit (Anzahl)
                Case "ID_GenauigkeitDatum".ToLower() 'Genauigkeit (Datum)
                Case "ID_Habitat".ToLower() 'Habitat
                Case "ID_Herausgabegenauigkeit".ToLower() 'Herausgabegenauigkeit
                Case "ID_Material".ToLower() 'Materialtyp
                Case "ID_Nachweistyp".ToLower() 'Nachweistyp
                Case "ID_Quartiertyp".ToLower() 'Quartiertyp
                Case "ID_Reproduktion".ToLower() 'Reproduktion
                Case "ID_Revierstatus".ToLower() 'Revierstatus
                Case "ID_Schicht".ToLower() 'Schicht
                Case "ID_Stadium".ToLower() 'Stadium
                Case "ID_Substrat".ToLower() 'Substrat
                Case "ID_Substratzustand".ToLower() 'Substratzustand
                Case "ID_Toleranz".ToLower() 'ToleranzWert Datensatz
                Case "ID_Verhalten".ToLower() 'Verhalten
                Case "ID_Verwendung".ToLower() 'Verwendung
                Case "ID_Wuchsstelle".ToLower() 'Wuchsstelle
                Case "ID_Traegerbaum".ToLower() 'Art-ID des Trägerbaums
                Case "Flag_LastImport".ToLower() 'Importkennung (geht durch Editor (PopUp))
                ' Flag_Filter is kept out of the generic pass and registered explicitly further
                ' down with the caption Filtermarkierung, so its caption comes from that call and
                ' not from the table definition.
                Case "Flag_Filter".ToLower()
                ' The Anzahl count columns are hidden in every edition here. Outside BirdBase,
                ' SetAnzahlFields is called at the end of the method.
                Case "AnzahlAdult".ToLower()
                Case "AnzahlGeschAdult".ToLower()
                Case "AnzahlGeschGesamt".ToLower()
                Case "AnzahlGeschJuvenil".ToLower()
                Case "AnzahlJuvenil".ToLower()
                Case "AnzahlTFAdult".ToLower()
                Case "AnzahlTFJuvenil".ToLower()
                Case "AnzahlWFMaennl".ToLower()
                Case "AnzahlWFWeibl".ToLower()
                Case Else
                    ' The second-level exclusion depends on the edition. BirdBase hides a long
                    ' list of general-purpose columns; every other edition hides only the four
                    ' columns in the Else branch.
                    If _App.Version.AppEdition = eAppEdition.BirdBase Then
                        Select Case strField
                            Case "Allochthonie".ToLower()
                            Case "Aktueller Zustand".ToLower()
                            Case "Anzahl_Min".ToLower()
                            Case "Anzahl_Max".ToLower()
                            Case "AnzahlBluehend".ToLower()
                            Case "AnzahlMaennl".ToLower()
                            Case "AnzahlNichtBluehend".ToLower()
                            Case "AnzahlWeibl".ToLower()
                            Case "Len5Finger".ToLower()
                            Case "LenDaumen".ToLower()
                            Case "LenUnterarm".ToLower()
                            Case "Masse_kg_gesamt".ToLower()
                            Case "Region".ToLower()
                            Case "Details".ToLower()
                            Case "Biotop".ToLower()
                            Case "Quelle".ToLower()
                            Case "Raster".ToLower()
                            Case "LAEARaster".ToLower()
                            Case "LAEACellCode".ToLower()
                            Case "LAEA1CellCode".ToLower()
                            Case "Flag_Service".ToLower()
                            Case "Hoehe".ToLower()
                            Case "ReferenzNr".ToLower()
                            Case "Erweiterung".ToLower()
                            Case "Geburt".ToLower() 'nur temporär bis die 210 min upgedatet ist
                            Case "Erweiterung".ToLower()
                            Case "Erfassungsname".ToLower()
                            Case "ID_Owner".ToLower() 'Inhaber
                            Case "Lebensalter".ToLower() 'Alterstext
                            Case "Monat".ToLower() 'Monat
                            Case "Nicht Kartiert".ToLower() 'Wird nur über Link verwendet
                            Case "Quadrant".ToLower() 'Quadrant
                            Case Else
                                ' The key is the raw column name, the SQL expression is the
                                ' table-qualified column and the caption comes from the table
                                ' definition. For example, a column named Abc yields
                                ' AddField("Abc", "tblDaten.Abc", its caption).
                                AddField(tblDaten.Fields(iField).FieldName, String.Concat("tblDaten.", tblDaten.Fields(iField).FieldName), tblDaten.Fields(iField).FieldCaption)
                        End Select
                    Else
                        ' Non-BirdBase editions keep every remaining tblDaten column except the
                        ' two vector forms, the ring-number text and the coordinate lock flag.
                        Select Case strField
                            Case "Vector_Grad".ToLower() 'Vector in WGS84-Grad
                            Case "Vector_Meter".ToLower() 'Vector in UTM-Meter
                            Case "RingnummerText".ToLower()
                            Case "Flag_CoordsLocked".ToLower()
                            Case Else
                                AddField(tblDaten.Fields(iField).FieldName,
                                         String.Concat("tblDaten.", tblDaten.Fields(iField).FieldName), tblDaten.Fields(iField).FieldCaption)
                        End Select
                    End If
            End Select
        Next

        'tblArt
        Dim tblArt = New clsTable(clsTables.eTables.tblArten)
        ' The species table follows the same pattern. Its SQL expressions are qualified with
        ' tblArten, the real table name, not with the local variable name tblArt.
        For iField As Integer = 0 To tblArt.Fields.Count - 1
            If Not (tblArt.Fields(iField).SQLField) Then Continue For
            Dim strField = tblArt.Fields(iField).FieldName.ToLower()
            Select Case strField
                ' Key, type, group, version, status and translation columns of the species table
                ' are hidden for every edition and app type.
                Case "GUID_Art".ToLower() 'Art Datensatz
                Case "ID_ArtenTyp".ToLower() 'Taxon-Typ
                Case "ID_Gruppe".ToLower() 'Gruppe Datensatz
                Case "ID_Kategorie".ToLower() 'FaunaKategorie
                Case "ID_Version".ToLower() 'Taxonomische Version
                Case "ID_Secundum".ToLower() 'Secundum Datensatz
                Case "ID_TaxaStatus".ToLower() 'Taxon-Status Datensatz
                Case "Art_Kuerzel".ToLower()
                Case "Art_English".ToLower()
                Case "Art_French".ToLower()
                Case "Art_Spanish".ToLower()
                Case "Code_EU".ToLower()
                Case "Flag_Sync".ToLower()
                Case "Flag_Deleted".ToLower()
                Case Else
                    ' BirdBase additionally hides FFH, BNatschG and Art_User, the BL and RL
                    ' series, the three system-code names and EUNomen.
                    If _App.Version.AppEdition = eAppEdition.BirdBase Then
                        Select Case strField
                            Case "FFH".ToLower()
                            Case "BNatschG".ToLower()
                            Case "Art_User".ToLower()
                            ' BL20001 to BL20017 and RL20001 to RL20017 are matched one by one. A
                            ' column named BL20018 would therefore fall through to Case Else and
                            ' be added.
                            Case "BL20001".ToLower()
                            Case "BL20002".ToLower()
                            Case "BL20003".ToLower()
                            Case "BL20004".ToLower()
                            Case "BL20005".ToLower()
                            Case "BL20006".ToLower()
                            Case "BL20007".ToLower()
                            Case "BL20008".ToLower()
                            Case "BL20009".ToLower()
                            Case "BL20010".ToLower()
                            Case "BL20011".ToLower()
                            Case "BL20012".ToLower()
                            Case "BL20013".ToLower()
                            Case "BL20014".ToLower()
                            Case "BL20015".ToLower()
                            Case "BL20016".ToLower()
                            Case "BL20017".ToLower()
                            Case "RL20001".ToLower()
                            Case "RL20002".ToLower()
                            Case "RL20003".ToLower()
                            Case "RL20004".ToLower()
                            Case "RL20005".ToLower()
                            Case "RL20006".ToLower()
                            Case "RL20007".ToLower()
                            Case "RL20008".ToLower()
                            Case "RL20009".ToLower()
                            Case "RL20010".ToLower()
                            Case "RL20011".ToLower()
                            Case "RL20012".ToLower()
                            Case "RL20013".ToLower()
                            Case "RL20014".ToLower()
                            Case "RL20015".ToLower()
                            Case "RL20016".ToLower()
                            Case "RL20017".ToLower()
                                'SystemCode ist virtuelle Spalte
                            Case "Sys-Code".ToLower()
                                'SystemCode ist virtuelle Spalte
                            Case "Sys-Code (weltweit)".ToLower()
                                'SystemCode ist virtuelle Spalte
                            Case "SystemCode".ToLower()
                            Case "EUNomen".ToLower()
                            Case Else
                                AddField(tblArt.Fields(iField).FieldName,
                                     String.Concat("tblArten.", tblArt.Fields(iField).FieldName), tblArt.Fields(iField).FieldCaption)
                        End Select
                    Else
                        ' Outside BirdBase the app type decides. Home hides the BL series, the
                        ' system-code names, EUNomen, Art_BirdBase and Art_German. Unlike
                        ' BirdBase, Home does not list the RL series, so those columns are added.
                        If _App.Version.AppType = eAppType.Home Then
                            Select Case strField
                                Case "BL20001".ToLower()
                                Case "BL20002".ToLower()
                                Case "BL20003".ToLower()
                                Case "BL20004".ToLower()
                                Case "BL20005".ToLower()
                                Case "BL20006".ToLower()
                                Case "BL20007".ToLower()
                                Case "BL20008".ToLower()
                                Case "BL20009".ToLower()
                                Case "BL20010".ToLower()
                                Case "BL20011".ToLower()
                                Case "BL20012".ToLower()
                                Case "BL20013".ToLower()
                                Case "BL20014".ToLower()
                                Case "BL20015".ToLower()
                                Case "BL20016".ToLower()
                                Case "BL20017".ToLower()
                                    'SystemCode ist virtuelle Spalte
                                Case "Sys-Code".ToLower()
                                    'SystemCode ist virtuelle Spalte
                                Case "Sys-Code (weltweit)".ToLower()
                                    'SystemCode ist virtuelle Spalte
                                Case "SystemCode".ToLower()
                                Case "EUNomen".ToLower()
                                Case "Art_BirdBase".ToLower()
                                Case "Art_German".ToLower()
                                Case Else
                                    AddField(tblArt.Fields(iField).FieldName,
                                         String.Concat("tblArten.", tblArt.Fields(iField).FieldName), tblArt.Fields(iField).FieldCaption)
                            End Select
                        Else
                            ' Any other app type outside BirdBase has no second-level exclusion:
                            ' every SQL column past the common list is added.
                            AddField(tblArt.Fields(iField).FieldName,
                                     String.Concat("tblArten.", tblArt.Fields(iField).FieldName), tblArt.Fields(iField).FieldCaption)
                        End If
                    End If
            End Select
        Next

        'tblDatenZusatz
        Dim tblDatenZusatz = New clsTable(clsTables.eTables.tblDatenZusatz)
        ' The supplementary observation columns follow the same pattern. The ID_ keys listed first
        ' are hidden everywhere; for BirdBase several of them come back later as lookup texts such
        ' as Fundzustand or BStatus1.
        For iField As Integer = 0 To tblDatenZusatz.Fields.Count - 1
            If Not (tblDatenZusatz.Fields(iField).SQLField) Then Continue For
            Dim strField = tblDatenZusatz.Fields(iField).FieldName.ToLower()
            Select Case strField
                Case "ID_AktuellerZustand".ToLower() 'Aktueller Zustand
                Case "ID_Art_Wirtsvogel".ToLower() 'Art der Mortalität (Wirtsvögel)
                Case "ID_Bearbeitungsstatus".ToLower() 'Monitoring - Bearbeitungsstatus
                Case "ID_Biotop".ToLower() 'Biotop
                Case "ID_BStatus_1".ToLower() 'BStatus1
                Case "ID_BStatus_2".ToLower() 'BStatus2
                Case "ID_BStatus_3".ToLower() 'BStatus3
                Case "ID_BStatus_4".ToLower() 'BStatus4
                Case "ID_Fundstatus".ToLower() 'Fundstatus
                Case "ID_Bearbeitungsstatus".ToLower() 'Bearbeitungsstatus
                Case "ID_Fundursache".ToLower() 'Fundursache
                Case "ID_Fundzustand".ToLower() 'Fundzustand
                Case "ID_Geschlecht".ToLower() 'Geschlecht
                Case "ID_Koerperseite".ToLower() 'Körperseite
                Case "ID_UnklareMeldung".ToLower() 'Verdacht auf Verwechslung
                Case "ID_VerifikationRing".ToLower() 'Verifikation Ring
                Case "ID_Verletzung".ToLower() 'Verletzung
                Case "ID_Vorgang".ToLower() 'Vorgang
                Case Else
                    ' Only BirdBase has extra exclusions for this table; other editions add every
                    ' remaining column through the Else branch.
                    If _App.Version.AppEdition = eAppEdition.BirdBase Then
                        Select Case strField
                            Case "Flag_Benachrichtigt".ToLower()
                                'Lotus-Notes Kennung
                            Case "Flag_Publiziert".ToLower()
                                'wird durch Steuerungsgruppe/Avimap-Manager gesetzt, wenn Datensatz in Publikation/Auswertung verwendet wird
                            Case "WeitereBeobachter".ToLower()
                            Case "Geburt".ToLower() 'nur temporäre Nutzung
                            Case "Erfassungsname".ToLower()
                            Case Else
                                AddField(tblDatenZusatz.Fields(iField).FieldName,
                                         String.Concat("tblDatenZusatz.", tblDatenZusatz.Fields(iField).FieldName), tblDatenZusatz.Fields(iField).FieldCaption)
                        End Select
                    Else
                        AddField(tblDatenZusatz.Fields(iField).FieldName,
                                    String.Concat("tblDatenZusatz.", tblDatenZusatz.Fields(iField).FieldName), tblDatenZusatz.Fields(iField).FieldCaption)
                    End If
            End Select
        Next


        'tblAufnahme
        Dim tblAufnahme = New clsTable(clsTables.eTables.tblAufnahme)
        ' Columns of the recording table get their captions prefixed with "Aufnahme: ", so a
        ' column captioned Abc is listed as "Aufnahme: Abc". This loop has no edition branch.
        For iField As Integer = 0 To tblAufnahme.Fields.Count - 1
            If Not (tblAufnahme.Fields(iField).SQLField) Then Continue For
            Dim strField = tblAufnahme.Fields(iField).FieldName.ToLower()
            Select Case strField
                ' These exclusions hold for every edition. They cover keys, coordinates, the main
                ' text and date columns, and the Flag_, Deckung_ and Hoehe_ blocks.
                Case "ID_Aufnahme".ToLower() 'ID
                Case "ID_Aufnahmetyp".ToLower() 'ID
                Case "ID_Art".ToLower() 'ID
                Case "GUID_Ort".ToLower() 'GUID
                Case "GUID_Beobachter".ToLower() 'GUID
                Case "GUID_User".ToLower() 'GUID
                Case "GUID_Creator".ToLower() 'GUID
                Case "Lage".ToLower()
                Case "Bemerkung".ToLower()
                Case "xWGS84".ToLower()
                Case "yWGS84".ToLower()
                Case "Datum".ToLower()
                Case "Aktenzeichen".ToLower()
                Case "WeitereBeobachter".ToLower()
                Case "Lagebeschreibung".ToLower()
                ' Flag_, Deckung_ and Hoehe_ are excluded for exactly the suffixes listed. A
                ' column with another suffix, e.g. Flag_B4, would reach Case Else and be added.
                Case "Flag_B1".ToLower()
                Case "Flag_B2".ToLower()
                Case "Flag_B3".ToLower()
                Case "Flag_S1".ToLower()
                Case "Flag_S2".ToLower()
                Case "Flag_K1".ToLower()
                Case "Flag_K2".ToLower()
                Case "Flag_M1".ToLower()
                Case "Deckung_B1".ToLower()
                Case "Deckung_B2".ToLower()
                Case "Deckung_B3".ToLower()
                Case "Deckung_S1".ToLower()
                Case "Deckung_S2".ToLower()
                Case "Deckung_K1".ToLower()
                Case "Deckung_K2".ToLower()
                Case "Deckung_M1".ToLower()
                Case "Hoehe_B1".ToLower()
                Case "Hoehe_B2".ToLower()
                Case "Hoehe_B3".ToLower()
                Case "Hoehe_S1".ToLower()
                Case "Hoehe_S2".ToLower()
                Case "Hoehe_K1".ToLower()
                Case "Hoehe_K2".ToLower()
                Case "Hoehe_M1".ToLower()
                Case Else
                    ' Unlike the other tables, the caption is always built by concatenation, so an
                    ' empty table caption still yields "Aufnahme: ".
                    AddField(tblAufnahme.Fields(iField).FieldName,
                                String.Concat("tblAufnahme.", tblAufnahme.Fields(iField).FieldName), String.Concat("Aufnahme: ", tblAufnahme.Fields(iField).FieldCaption))
            End Select
        Next
        ' Seven of the excluded recording columns are re-added under Aufnahme_-prefixed keys. This
        ' keeps them apart from plain keys such as Datum or Bemerkung, both of which appear in
        ' _StdFields below. Their captions are written out here.
        AddField("Aufnahme_Bemerkung", "tblAufnahme.Bemerkung", "Aufnahme: Bemerkung")
        AddField("Aufnahme_xWGS84", "tblAufnahme.xWGS84", "Aufnahme: Koordinate: X")
        AddField("Aufnahme_yWGS84", "tblAufnahme.yWGS84", "Aufnahme: Koordinate: Y")
        AddField("Aufnahme_Datum", "tblAufnahme.Datum", "Aufnahme: Datum")
        AddField("Aufnahme_Aktenzeichen", "tblAufnahme.Aktenzeichen", "Aufnahme: Aktenzeichen")
        AddField("Aufnahme_WeitereBeobachter", "tblAufnahme.WeitereBeobachter", "Aufnahme: Weitere Beobachter")
        AddField("Aufnahme_Lagebeschreibung", "tblAufnahme.Lagebeschreibung", "Aufnahme: Lagebeschreibung")

        'tblGeometrie
        Dim tblGeometrie = New clsTable(clsTables.eTables.tblGeometrie)
        For iField As Integer = 0 To tblGeometrie.Fields.Count - 1
            If Not (tblGeometrie.Fields(iField).SQLField) Then Continue For
            Dim strField = tblGeometrie.Fields(iField).FieldName.ToLower()
            Select Case strField
                Case "GUID_Betreuer".ToLower() 'Betreuer Datensatz
                Case "GUID_Paechter".ToLower() 'Paechter Datensatz
                Case "GUID_Bearbeiter".ToLower() 'Bearbeiter Datensatz
                Case "GUID_Eigentuemer".ToLower() 'Eigentuemer Datensatz
                Case "GUID_Ort".ToLower() 'Ort Datensatz
                Case "ID_Gewaessertyp".ToLower() 'Gewaessertyp Datensatz
                Case "ID_Landschaftstyp".ToLower() 'Landschaftstyp Datensatz
                Case "ID_Kastentyp".ToLower() 'Kastentyp Datensatz
                Case "ID_Naturraum".ToLower() 'Naturraum Datensatz
                Case "ID_Einzugsgebiet".ToLower() 'Einzugsgebiet Datensatz
                Case "ID_Status".ToLower() 'Status Datensatz
                Case "ID_Qualitaet".ToLower() 'Qualitaet Datensatz
                Case "ID_Biberrevierdetail".ToLower() 'Biberrevierdetail Datensatz
                Case "Code_EU".ToLower()
                Case Else
                    If _App.Version.AppEdition = eAppEdition.BirdBase Then
                        Select Case strField
                            Case "Gewaesser".ToLower() 'Ort
                            Case "Nummer".ToLower() 'Ort
                            Case "KastenNummer".ToLower() 'Ort
                            Case "Gueltig_ab".ToLower() 'Ort
                            Case "Gueltig_bis".ToLower() 'Ort
                            Case "ID_Owner".ToLower() 'Inhaber
                            Case Else
                                AddField(tblGeometrie.Fields(iField).FieldName,
                                     String.Concat("tblGeometrie.", tblGeometrie.Fields(iField).FieldName), tblGeometrie.Fields(iField).FieldCaption)
                        End Select
                    Else
                        AddField(tblGeometrie.Fields(iField).FieldName,
                             String.Concat("tblGeometrie.", tblGeometrie.Fields(iField).FieldName), tblGeometrie.Fields(iField).FieldCaption)
                    End If
            End Select
        Next

        'Globale SQL-Felder
        AddField("Herkunft", "tblHerkunft.Herkunft", "") 'Herkunft
        ' An expression of '' is an empty SQL string literal. The query returns a column named
        ' Geschlecht holding empty text, with no table column behind it.
        AddField("Geschlecht", "''", "Geschlecht")

        'Fader+abgeänderte Felder
        AddField("Beobachter", "tblBeobachter.Beobachter", "")
        ' Location fields from tblGeometrie get Ort_ keys and "Ort: " captions, parallel to the
        ' Aufnahme_ fields. Their expressions need tblGeometrie to be present in the list query
        ' under that name.
        AddField("Ort_Ortsbezeichnung", "tblGeometrie.Ortsbezeichnung", "Ort: Ortsbezeichnung")
        AddField("Ort_Synonyme", "tblGeometrie.Synonyme", "Ort: Synonyme")
        AddField("Ort_Nummer", "tblGeometrie.Nummer", "Ort: Nummer")
        AddField("Ort_xWGS84", "tblGeometrie.xWGS84", "Ort: Koordinate: X")
        AddField("Ort_yWGS84", "tblGeometrie.yWGS84", "Ort: Koordinate: Y")
        AddField("Artengruppe", "tblArtengruppen.Gruppe", "")
        ' Änderungsschutz reads ItemValue from tblUserRefList; the same key is also required in
        ' _BasisFields below.
        AddField("Änderungsschutz", "tblUserRefList.ItemValue", "")
        AddField("Datenbankherkunft", "tblDatenbankherkunft.Datenbankherkunft", "")
        ' This is the explicit registration of Flag_Filter, which the tblDaten pass excluded.
        AddField("Flag_Filter", "tblDaten.Flag_Filter", "Filtermarkierung")

        ' Lookup texts for many keys hidden above are added only outside BirdBase. Most pass an
        ' empty caption; a few, such as GeprueftVon, Traegerbaum and Artentyp, supply their own.
        If _App.Version.AppEdition <> eAppEdition.BirdBase Then
            AddField("Atlas", "tblAtlas.Atlas", "") 'Atlas
            AddField("Sammlung", "tblSammlung.Sammlung", "") 'Sammlung
            AddField("Bestimmer", "tblBestimmer.Beobachter", "") 'Bestimmer
            AddField("GeprueftVon", "tblGeprueftVon.Beobachter", "Geprüft von") 'Geprüft von
            AddField("Einheit", "tblEinheiten.Einheit", "") 'Einheit
            AddField("Verhalten", "tblVerhalten.Verhalten", "") 'Verhalten
            AddField("Reproduktion", "tblReproduktion.Reproduktion", "") 'Reproduktion
            AddField("Nachweistyp", "tblNachweistyp.Nachweistyp", "") 'Nachweistyp
            AddField("Kategorie", "tblKategorie.Kategorie", "") 'Kategorie
            AddField("Substrat", "tblSubstrat.Substrat", "") 'Substrat
            AddField("Substratzustand", "tblSubstratzustand.Substratzustand", "") 'Substratzustand
            AddField("Deckungsgrad", "tblDeckungsgrad.Deckungsgrad", "") 'Deckungsgrad
            AddField("Traegerbaum", "tblTraegerbaum.Art_wissenschaftlich", "Trägerbaum") 'Art-ID des Trägerbaums
            ' Erweiterung, Quadrant and TaxaStatus use the '' placeholder, so they return empty
            ' text from the query rather than a table value.
            AddField("Erweiterung", "''", "Erweiterung")
            AddField("Quadrant", "''", "Quadrant")
            AddField("Secundum", "tblArtenSecundum.Secundum", "") 'Secundum
            AddField("Artentyp", "tblArtenTyp.Beschreibung", "Taxon-Typ") 'Taxon-Typ
            AddField("TaxaStatus", "''", "Taxon-Status") 'Taxon-Status
        End If

        'Globale SQL-Felder C/S
        Select Case _App.Database.DBMS

            ' Access and CompactMDB databases get none of the fields in the Case Else branch,
            ' including the counters, Toleranz, FundTyp and GenauigkeitDatum.
            Case eDBMS.eAccess, eDBMS.CompactMDB
                'Nichts
            Case Else
                ' Alter, Qualität, creator and owner lookups are added for every edition once the
                ' database is not Access/CompactMDB.
                AddField("Altersdefinition", "tblAlter.Altersdefinition", "") 'Altersdefinition
                AddField("AlterKuerzel", "tblAlter.Kuerzel", "Alter (Kürzel)") 'Alter
                AddField("Qualitaet", "tblQualitaet.Qualitaet", "Qualität") 'Qualität
                AddField("Ersteller", "tblErsteller.UserName", "Ersteller") 'Ersteller
                AddField("Besitzer", "tblUser.UserName", "Besitzer") 'Besitzer
                ' The location filter table is taken from the database object, so the qualified
                ' column follows the connected database: a FilterTableOrte of Abc gives
                ' Abc.Flag_Filter.
                AddField("Flag_Filter_Ort", String.Concat(_App.Database.FilterTableOrte, ".Flag_Filter"), "Filtermarkierung (Ort)") 'Filterablage (Ort)
                ' This is a correlated subquery. For each observation row it counts the
                ' tblKorrekturInformationen rows with the same GUID_Daten, so tblDaten must appear
                ' in the outer query under that exact name. A row without entries yields 0.
                AddField("CountFehler", "(SELECT COUNT(*) FROM tblKorrekturInformationen WHERE tblKorrekturInformationen.GUID_Daten=tblDaten.GUID_Daten)", "Fehleranzahl")
                Select Case _App.Version.AppEdition
                    Case eAppEdition.BirdBase
                        ' BirdBase reads the tolerance from the BirdBase column and sets its own
                        ' caption; the other editions read the Toleranz column with an empty
                        ' caption.
                        AddField("Toleranz", "tblToleranz.BirdBase", "Toleranz")
                    Case Else
                        AddField("Toleranz", "tblToleranz.Toleranz", "") 'Toleranz
                End Select
                If (_App.Version.AppEdition <> eAppEdition.BirdBase) Then
                    AddField("Besatz", "tblBesatz.Besatz", "") 'Besatz
                    AddField("Verwendung", "tblVerwendung.Verwendung", "") 'Verwendung
                    AddField("Herausgabegenauigkeit", "tblHerausgabegenauigkeit.Herausgabegenauigkeit", "") 'Herausgabegenauigkeit
                    AddField("Revierstatus", "tblRevierstatus.Revierstatus", "") 'Revierstatus
                    AddField("Quartiertyp", "tblQuartiertyp.Quartiertyp", "") 'Quartiertyp
                    AddField("Qualitaet", "tblQualitaet.Qualitaet", "Qualität") 'Qualität
                    AddField("Material", "tblMaterial.Material", "") 'Materialtyp
                    AddField("Habitat", "tblHabitat.Habitat", "") 'Habitat
                    AddField("Betreuer", "tblBetreuer.Beobachter", "Betreuer") 'Betreuer
                    AddField("Paechter", "tblPaechter.Beobachter", "Pächter") 'Pächter
                    AddField("Eigentuemer", "tblEigentuemer.Beobachter", "Eigentümer") 'Eigentümer
                    AddField("Bearbeiter", "tblBearbeiter.Beobachter", "Bearbeiter") 'Bearbeiter
                    ' This counter follows the same correlated pattern keyed on
                    ' tblDaten.GUID_Daten. CountKorrekturinfo additionally leaves out elements
                    ' whose ID_Status is 2.
                    AddField("CountLiteratur", "(SELECT COUNT(*) FROM tblLiteraturMapping WHERE tblLiteraturMapping.GUID_Daten=tblDaten.GUID_Daten)", "Anzahl Literaturzitate")
                    AddField("CountDetails", "(SELECT COUNT(*) FROM tblDetails WHERE tblDetails.GUID_Daten=tblDaten.GUID_Daten)", "Anzahl Zusatzfelder")
                    AddField("CountKorrekturinfo", "(SELECT COUNT(*) FROM tblKorrekturElemente WHERE tblKorrekturElemente.GUID_Daten=tblDaten.GUID_Daten AND ID_Status <> 2)", "Anzahl Korrekturelemente")
                End If
                If _App.Version.AppEdition = eAppEdition.BirdBase Then
                    ' Only tblBriefe rows of the observation with a NULL Date_Druck are counted,
                    ' i.e. documents without a print date.
                    AddField("CountDruckpflicht", "(SELECT COUNT(*) FROM tblBriefe WHERE tblBriefe.GUID_Daten=tblDaten.GUID_Daten AND Date_Druck IS NULL)", "Druckpflichtige Dokumente")
                End If
                If (_App.Version.AppEdition <> eAppEdition.BirdBase) Then
                    ' The user reference lookups each read ItemValue from a tblURef_ table joined
                    ' under the given alias. Gewaessertyp instead reads its own table.
                    AddField("Koerperseite", "tblURef_Koerperseite.ItemValue", "") 'Koerperseite
                    AddField("Verletzung", "tblURef_Verletzung.ItemValue", "") 'Verletzung
                    AddField("AktuellerZustand", "tblURef_AktuellerZustand.ItemValue", "Aktueller Zustand") 'Aktueller Zustand
                    AddField("BatBaseBiotop", "tblURef_BatBaseBiotop.ItemValue", "Biotop (BatBase)") 'Biotop
                    AddField("GenauigkeitAnzahl", "tblURef_GenauigkeitAnzahl.ItemValue", "Genauigkeit (Anzahl)")
                    AddField("Nachweissicherheit", "tblURef_Nachweissicherheit.ItemValue", "") 'Nachweissicherheit
                    AddField("Nachweissicherheit_Erst", "tblURef_NachweissicherheitErst.ItemValue", "Nachweissicherheit (Erstbewertung)") 'Nachweissicherheit (erst)
                    AddField("Naturraum", "tblURef_Naturraum.ItemValue", "") 'Naturraum Datensatz
                    AddField("Biberrevierdetail", "tblURef_Biberrevierdetail.ItemValue", "") 'Biberrevierdetail
                    AddField("Einzugsgebiet", "tblURef_Einzugsgebiet.ItemValue", "") 'Einzugsgebiet Datensatz
                    AddField("Ortsstatus", "tblURef_Ortsstatus.ItemValue", "") 'Ortsstatus Datensatz
                    AddField("Kastentyp", "tblURef_Kastentyp.ItemValue", "") 'Kastentyp Datensatz
                    AddField("Landschaftstyp", "tblURef_Landschaftstyp.ItemValue", "") 'Landschaftstyp Datensatz
                    AddField("Gewaessertyp", "tblGewaessertyp.Gewaessertyp", "Gewässertyp") 'Gewaessertyp Datensatz
                End If

                ' FundTyp and GenauigkeitDatum are the only lookups in this branch added for every
                ' edition.
                AddField("FundTyp", "tblURef_FundTyp.ItemValue", "FundTyp") 'FundTyp 'Standard (ab 5.1.68)

                AddField("GenauigkeitDatum", "tblURef_GenauigkeitDatum.ItemValue", "Genauigkeit (Datum)") 'Genauigkeit des Datums 'Standard (ab 5.1.68)

                If _App.Version.AppEdition = eAppEdition.BirdBase Then
                    ' BirdBase gets each status lookup twice: the ItemValue text, and the short
                    ' form from the BirdBase column under a Kuerzel key.
                    AddField("Fundzustand", "tblURef_Fundzustand.ItemValue", "") 'Fundzustand
                    AddField("FundzustandKuerzel", "tblURef_Fundzustand.BirdBase", "Fundzustand (Kürzel)") 'Fundzustand (Kürzel)
                    AddField("Fundursache", "tblURef_Fundursache.ItemValue", "") 'Fundursache
                    AddField("FundursacheKuerzel", "tblURef_Fundursache.BirdBase", "Fundursache (Kürzel)") 'Fundursache (Kürzel)
                    AddField("Fundstatus", "tblURef_Fundstatus.ItemValue", "") 'Fundstatus (Fundmeldung)
                    AddField("FundstatusKuerzel", "tblURef_Fundstatus.BirdBase", "Fundstatus (Kürzel)") 'Fundstatus (Fundmeldung)
                    AddField("BStatus1", "tblURef_BStatus1.ItemValue", "") 'BStatus1
                    AddField("BStatus1Kuerzel", "tblURef_BStatus1.BirdBase", "BStatus1 (Kürzel)") 'BStatus1
                    AddField("BStatus2", "tblURef_BStatus2.ItemValue", "") 'BStatus2
                    AddField("BStatus2Kuerzel", "tblURef_BStatus2.BirdBase", "BStatus2 (Kürzel)") 'BStatus2
                    AddField("BStatus3", "tblURef_BStatus3.ItemValue", "") 'BStatus3
                    AddField("BStatus3Kuerzel", "tblURef_BStatus3.BirdBase", "BStatus3 (Kürzel)") 'BStatus3
                    AddField("BStatus4", "tblURef_BStatus4.ItemValue", "") 'BStatus4
                    AddField("BStatus4Kuerzel", "tblURef_BStatus4.BirdBase", "BStatus4 (Kürzel)") 'BStatus4
                    AddField("VerifikationRing", "tblURef_VerifikationRing.ItemValue", "") 'Ring-Verifikation
                    AddField("Bearbeitungsstatus", "tblURef_Bearbeitungsstatus.ItemValue", "") 'Bearbeitungsstatus
                End If

                'BirdBase, Sonderkennzeichen-Begutachtung
                If _App.Version.AppEdition = eAppEdition.BirdBase Then
                    ' Sonderkennzeichen comes from tblRingnummerAlias. Its type and content come
                    ' from two tblURef_ tables, again as text and as BirdBase short form.
                    AddField("Sonderkennzeichen", "tblRingnummerAlias.Sonderkennzeichen", "Sonderkennzeichen")
                    AddField("SonderkennzeichenArt", "tblURef_SonderkennzeichenArt.ItemValue", "Sonderkennzeichen (Art)")
                    AddField("SonderkennzeichenInhalt", "tblURef_SonderkennzeichenInh.ItemValue", "Sonderkennzeichen (Inhalt)")
                    AddField("SonderkennzeichenArtKuerzel", "tblURef_SonderkennzeichenArt.BirdBase", "Sonderkennzeichen (Art, Kürzel)")
                    AddField("SonderkennzeichenInhaltKuerzel", "tblURef_SonderkennzeichenInh.BirdBase", "Sonderkennzeichen (Inhalt, Kürzel)")
                End If


        End Select

        'SQL-nicht-sql 
        AddField("X", "''", "")
        ' X, Y, Uhrzeit and the other keys in this group are '' placeholders added for every
        ' edition and DBMS. The query yields no real value for them.
        AddField("Y", "''", "")
        AddField("Uhrzeit", "''", "")
        AddField("Lesezeichen", "''", "")
        AddField("NichtKartiert", "''", "")
        AddField("Negativnachweis", "''", "")
        AddField("DummyArt", "''", "")

        ' The LAEA cell names are placeholders as well, while LAEACellCode and LAEA1CellCode are
        ' listed among the basis keys below.
        AddField("LAEACellName", "''", "LAEA: Cell-Name")
        AddField("LAEA1CellName", "''", "LAEA: Cell-Name (1km)")

        'Globale Felder
        AddField("DatumText", "''", "") 'Datum (temp)

        'Globale Parent-Table Felder
        AddField("Art_Wissenschaftlich_Valid", "TabArtenParent.Art_Wissenschaftlich", "")
        ' Art_Wissenschaftlich_Valid and Autor_Valid read from the alias TabArtenParent, which the
        ' list query must define. Both keys are also basis fields.
        AddField("Autor_Valid", "TabArtenParent.Autor", "")

        ' SetDetailFields runs for every edition; the other three field groups are added only
        ' outside BirdBase. All of them run after the base fields above have been registered.
        SetDetailFields()
        If _App.Version.AppEdition <> eAppEdition.BirdBase Then SetMonitoringFields()
        If _App.Version.AppEdition <> eAppEdition.BirdBase Then SetAnzahlFields()
        If _App.Version.AppEdition <> eAppEdition.BirdBase Then SetAufnahmeDetailFields()

        'Standard-Hauptfelder
        _StdFields.Clear()
        ' AddItemsToCollection splits the string at each comma into nine keys that form the
        ' default main columns of the list.
        _StdFields.AddItemsToCollection("Datum,Art_Deutsch,Art_Wissenschaftlich,Ortsbezeichnung,Beobachter,Nachweistyp,Anzahl_Min,Einheit,Bemerkung", ",")

        'Sonstige Felder, die für die Berechnung der Liste erforderlich sind
        _BasisFields.Clear()
        ' Several of these keys, e.g. GUID_Ort, ID_Art and ID_Toleranz, are excluded from the
        ' selectable fields above. Listing them here keeps them among the fields the list
        ' calculation needs.
        _BasisFields.Add("GUID_Daten")
        _BasisFields.Add("ID_Daten")
        _BasisFields.Add("ID_Art")
        _BasisFields.Add("ID_Qualitaet")
        _BasisFields.Add("ID_Nachweissicherheit")
        _BasisFields.Add("ID_FundTyp")
        _BasisFields.Add("Jahr")
        _BasisFields.Add("ID_Kategorie")
        _BasisFields.Add("GUID_Group")
        _BasisFields.Add("GUID_Ort")
        _BasisFields.Add("ID_AddIn") 'Bedingung für korrekte Ausführung der Monitoring-Querys
        _BasisFields.Add("ID_Qualitaet") 'Für Umfärbung von Teilsummen-Datensätzen
        _BasisFields.Add("Änderungsschutz")
        _BasisFields.Add("MTB")
        _BasisFields.Add("MTBQ")
        _BasisFields.Add("X") 'Berechnete Felder können nicht geordnet werden
        _BasisFields.Add("Y") 'Berechnete Felder können nicht geordnet werden
        _BasisFields.Add("RefID") 'Für Herstellung der Verknüpfung zu Untertabellen z.B. tblTemperatur
        _BasisFields.Add("Flag_Basisort") 'Flag_Basisort für Vergleich mit Kasten
        _BasisFields.Add("Raster")
        _BasisFields.Add("LAEACellCode")
        _BasisFields.Add("LAEARaster")
        _BasisFields.Add("LAEA1CellCode")
        _BasisFields.Add("ID_Toleranz")
        _BasisFields.Add("Art_Deutsch")
        _BasisFields.Add("Art_Wissenschaftlich")
        _BasisFields.Add("Autor")
        _BasisFields.Add("Art_Wissenschaftlich_Valid")
        _BasisFields.Add("Autor_Valid")

        ' These are caption overrides for three placeholder keys registered with empty captions
        ' above. These Adds are not null-guarded like the clears at the top, so _ColumnCaption
        ' must already exist when the method runs.
        _ColumnCaption.Add("NichtKartiert", "Nicht kartierte Art")
        _ColumnCaption.Add("DummyArt", "Nicht eingepflegte Art")
        _ColumnCaption.Add("DatumText", "Datum (Text)")


    End Sub

#End Region

End Class
