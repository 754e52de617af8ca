' Builds, for the master-data kind held in _Type, the list of column names in _AllFields and a map
' of display captions in _ColumnCaptions. SetAllFields clears both collections and then fills them
' from one branch of a Select Case on _Type. The result depends on _Type and on settings read
' during the call: the DBMS property, _App.Database.DBMS, the app edition, the BatBase add-in
' option, the system Bundesland, and the rows of _DatasetDetailFields. Most branches add fixed
' comma-separated name lists, while the species branch also adds numbered Rote-Liste columns and
' ASB detail columns built from data rows. Captions are added for only some names, and the rest
' have no entry.
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS.clsKrigingModel
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports DevExpress.Data.Linq.Helpers
Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class clsMasterData

#Region "Private subs/functions"

    ''' <summary>
    ''' Rebuilds both collections from scratch. A value of _Type that no Case matches leaves both
    ''' collections empty, because there is no Case Else. For the species kinds,
    ''' _DatasetDetailFields must be loaded before the call, or no ASB detail columns are produced.
    ''' </summary>
    Private Sub SetAllFields()
        ' Clearing first means a second call replaces the earlier field list and captions instead
        ' of appending to them.
        _AllFields.Clear()
        _ColumnCaptions.Clear()

        ' Each Case fills the collections for one master-data kind. Field names are passed as one
        ' string with "," as the separator, and several names contain spaces, slashes, parentheses
        ' or umlauts.
        Select Case _Type

            ' All nine species kinds share one field layout. SpezielleArtengruppe_Arten differs
            ' only later, where it skips the ASB detail columns read from _DatasetDetailFields.
            Case clsEnums.eMasterData.AlleArten, clsEnums.eMasterData.Wirbellose, clsEnums.eMasterData.Saeugetiere, clsEnums.eMasterData.Amphibien_Reptilien,
                 clsEnums.eMasterData.Fische, clsEnums.eMasterData.Pflanzen, clsEnums.eMasterData.Voegel, clsEnums.eMasterData.Pilze, clsEnums.eMasterData.SpezielleArtengruppe_Arten
                ' Core species columns, added in the order given: identifiers, category, system
                ' codes, names in several languages and variants, group data, remarks and external
                ' codes.
                _AllFields.AddItemsToCollection("ID_Art,ID_Kategorie,Sichtbar,Kategorie,SysCode,wwSysCode," &
                                                "Art_Deutsch,Art_Subgenus,Art_Wissenschaftlich," &
                                                "Art_User,SystemCode,Autor,Art_Kuerzel,Art_Kuerzel_BirdBase," &
                                                "Art_English,Art_German,Art_Spanish,Art_French,Art_BirdBase," &
                                                "Gruppe,Gruppe_Wiss,Bemerkung," &
                                                "Euring,Code_EU,EUNomen,BfN_Code", ",")

                ' Taxonomic-status columns. ID_TaxaStatus and ID_ArtenTyp sit beside the text
                ' columns TaxaStatus and ArtenTyp, which get captions below.
                _AllFields.AddItemsToCollection("ID_TaxaStatus,TaxaStatus,ID_ArtenTyp,ArtenTyp,Secundum,Autor_Valid,Art_Wissenschaftlich_Valid", ",")

                ' Synonyme, FFH and BNatSchG are passed through the same list method even though
                ' Synonyme is a single name with no separator.
                _AllFields.AddItemsToCollection("Synonyme", ",")
                _AllFields.AddItemsToCollection("FFH,BNatSchG", ",")


                ' Each caption maps a field name to its German label. Fields without an entry
                ' here, such as ID_Art or Euring, have no key in _ColumnCaptions.
                _ColumnCaptions.Add("wwSysCode", "SysCode weltweit")
                _ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
                _ColumnCaptions.Add("Art_Wissenschaftlich_Valid", "Artbezeichnung (gültig)")
                _ColumnCaptions.Add("Autor_Valid", "Autor (gültig)")
                _ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung")
                _ColumnCaptions.Add("Art_Subgenus", "Artbezeichnung (mit Untergattung)")
                _ColumnCaptions.Add("Art_Kuerzel", "Artbezeichnung (Kürzel)")
                _ColumnCaptions.Add("Art_User", "Artbezeichnung (Benutzer)")
                _ColumnCaptions.Add("Art_Kuerzel_BirdBase", "Kurzbezeichnung (BirdBase)")
                _ColumnCaptions.Add("Art_English", "Artbezeichnung (englisch)")
                _ColumnCaptions.Add("Art_French", "Artbezeichnung (französisch)")
                _ColumnCaptions.Add("Art_Spanish", "Artbezeichnung (spanisch)")
                _ColumnCaptions.Add("Art_German", "Artbezeichnung (deutsch)")
                _ColumnCaptions.Add("Art_BirdBase", "Artbezeichnung (BirdBase)")
                _ColumnCaptions.Add("Code_EU", "EU-Code")
                _ColumnCaptions.Add("TaxaStatus", "Taxon-Status")
                _ColumnCaptions.Add("ArtenTyp", "Taxon-Typ")
                _ColumnCaptions.Add("EUNomen", "EU-Nomen")
                _ColumnCaptions.Add("BfN_Code", "BfN-Code")
                _ColumnCaptions.Add("Gruppe", "Artengruppe")
                _ColumnCaptions.Add("Gruppe_Wiss", "Artengruppe (wissenschaftlich)")
                _ColumnCaptions.Add("Synonyme", "Artbezeichnung (andere)")
                _ColumnCaptions.Add("FFH", "Natura 2000")

                ' Adds one Rote-Liste column for each number from 20001 to 20017 inclusive, 17
                ' columns in all. Each key is "RL" followed by the number; for example, lCnt =
                ' 20003 gives the field RL20003. Its caption is "Rote Liste " plus whatever
                ' GetBundeslandName returns for that number.
                For lCnt As Integer = 20001 To 20017
                    _AllFields.AddItemToCollection("RL" & lCnt)
                    _ColumnCaptions.Add("RL" & lCnt, "Rote Liste " & GetBundeslandName(lCnt))
                Next

                ' The four general ASB text columns depend on the DBMS property. PostgreSQL gets
                ' none of them, and every other value gets all four with captions.
                Select Case DBMS
                    Case eDBMS.ePostGreSQL

                    Case Else
                        _AllFields.AddItemsToCollection("ASB_BiologieOekologie,ASB_VerbreitungHerkunft,ASB_BemerkungTaxonomie,ASB_Erscheinung", ",")
                        _ColumnCaptions.Add("ASB_BemerkungTaxonomie", "ASB: Bemerkung")
                        _ColumnCaptions.Add("ASB_Erscheinung", "ASB: Kennzeichen")
                        _ColumnCaptions.Add("ASB_BiologieOekologie", "ASB: Biologie und Ökologie")
                        _ColumnCaptions.Add("ASB_VerbreitungHerkunft", "ASB: Verbreitung und Herkunft")
                End Select

                ' Detail columns come from data rows rather than a fixed list. They are skipped
                ' for SpezielleArtengruppe_Arten and whenever _DatasetDetailFields is Nothing.
                ' Only the first table of the dataset is read.
                If _Type <> clsEnums.eMasterData.SpezielleArtengruppe_Arten Then
                    If Not _DatasetDetailFields Is Nothing Then
                        For Each lDataRow As DataRow In _DatasetDetailFields.Tables(0).Rows
                            ' Each row starts out as shown, and the DBMS check below can turn it
                            ' off.
                            Dim lFlagASBShouldBeShown As Boolean = True
                            Select Case DBMS
                                ' Under Access no row adds a column, whatever its contents.
                                Case eDBMS.eAccess
                                    lFlagASBShouldBeShown = False

                                Case Else
                                    ' Flag_MultiValue is read through NZ with 0 as the fallback
                                    ' value, and a nonzero result drops the row.
                                    If NZ(lDataRow("Flag_MultiValue"), 0) Then
                                        lFlagASBShouldBeShown = False
                                    End If
                            End Select

                            ' A row that is still shown adds a column only when its Bundesland is
                            ' 0, Deutschland, or the Bundesland in _App.System. Rows for any other
                            ' Bundesland add nothing.
                            If lFlagASBShouldBeShown Then

                                'Bundesland bei ASB_DE ausgeben:
                                If lDataRow("Bundesland") = 0 Or lDataRow("Bundesland") = eBundeslaender.Deutschland Or lDataRow("Bundesland") = _App.System.Bundesland Then
                                    ' Deutschland rows get a key with the suffix _20016 and a
                                    ' caption ending in "(Deutschland)". This keeps a nationwide
                                    ' row and a state row with the same ID_Referenz in separate
                                    ' columns. For example, ID_Referenz 7 with ArtenDetailTyp
                                    ' "Habitat" gives ASB_7_20016, captioned "ASB: Habitat
                                    ' (Deutschland)".
                                    If lDataRow("Bundesland") = eBundeslaender.Deutschland Then
                                        _AllFields.AddItemToCollection("ASB_" & lDataRow("ID_Referenz") & "_20016")
                                        _ColumnCaptions.Add("ASB_" & lDataRow("ID_Referenz") & "_20016", "ASB: " & lDataRow("ArtenDetailTyp") & " (Deutschland)")
                                    Else

                                        ' Rows with Bundesland 0 or the system Bundesland use the
                                        ' plain key. For example, ID_Referenz 7 gives ASB_7,
                                        ' captioned "ASB: " plus the row's ArtenDetailTyp.
                                        _AllFields.AddItemToCollection("ASB_" & lDataRow("ID_Referenz"))
                                        _ColumnCaptions.Add("ASB_" & lDataRow("ID_Referenz"), "ASB: " & lDataRow("ArtenDetailTyp"))
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If


            ' Species groups have a group ID, German and scientific names, and category. The two
            ' name columns get the same captions as in the species branch.
            Case clsEnums.eMasterData.Artengruppe
                _AllFields.AddItemsToCollection("ID_Gruppe,Gruppe,Gruppe_Wiss,ID_Kategorie,Kategorie", ",")

                _ColumnCaptions.Add("Gruppe", "Artengruppe")
                _ColumnCaptions.Add("Gruppe_Wiss", "Artengruppe (wissenschaftlich)")

            ' Special species groups set no captions, so all five names, including "Anzahl Arten",
            ' have no entry in _ColumnCaptions.
            Case clsEnums.eMasterData.SpezielleArtengruppe
                _AllFields.AddItemsToCollection("ID_SpezielleGruppe,Gruppe,Kategorie,Anzahl Arten,Sichtbar", ",")

            ' Atlas entries are keyed by GUID_Atlas rather than by an integer ID.
            Case clsEnums.eMasterData.Atlas
                _AllFields.AddItemsToCollection("GUID_Atlas,Atlas,Herausgeber,Erscheinungsjahr,Autor,Bemerkung,Sichtbar,Zeitraum,ISBN,Methodik,Synchronisation,Offizielles Element", ",")

            Case clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement
                ' Under Access the list ends at SQL-Statement. Every other DBMS value also gets
                ' ID_User and Benutzer.
                Select Case DBMS
                    Case eDBMS.eAccess
                        _AllFields.AddItemsToCollection("ID_SQL,Tabelle,Bezeichnung,Beschreibung,SQL-Statement", ",")
                    Case Else
                        _AllFields.AddItemsToCollection("ID_SQL,Tabelle,Bezeichnung,Beschreibung,SQL-Statement,ID_User,Benutzer", ",")
                End Select

            ' Observer columns start with one fixed list. Extra columns then depend on database
            ' type, edition and add-in settings.
            Case clsEnums.eMasterData.Beobachter
                _AllFields.AddItemsToCollection("GUID_Beobachter,Beobachter/Bestimmer/Behörde,Bemerkung,Sichtbar,Vorname,Nachname,PLZ,Ort,Straße,Telefon,Mobiltelefon,E-Mail,ID_Personentyp,Personentyp,ID_Sprache,Sprache,Region,Institution,Geburtsdatum,Alternative Adresse,OnlineAuskunft,eMail_OnlineAuskunft,ID_Anrede,Anrede,Synchronisation,Änderungsschutz,Offizielles Element,ExternalKey", ",")

                ' This branch reads _App.Database.DBMS, not the DBMS property used by the species
                ' branch. Access, and any DBMS not listed, gets no extra observer columns. For the
                ' four listed types the BirdBase edition takes precedence and adds eleven BirdBase
                ' columns, including Land. The BatBase block runs only when the edition is not
                ' BirdBase and the BatBase module is shown.
                Select Case _App.Database.DBMS
                    Case eDBMS.ePostGreSQL, eDBMS.eSQLite, eDBMS.eMySQL, eDBMS.eSQLServer
                        If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                            _AllFields.AddItemsToCollection("BirdBase: Beringernummer,BirdBase: Beringer-Status,BirdBase: Aktivität,BirdBase: Mitteilungen,BirdBase: Zentrale", ",")
                            _AllFields.AddItemsToCollection("BirdBase: Verweis,BirdBase: Arten,BirdBase: Informationen,BirdBase: Adressierung,BirdBase: Ansprechberinger,Land", ",")
                        ElseIf _App.Optionen.AddInSettings.IsShowModul_BatBase Then
                            _AllFields.AddItemsToCollection("BatBase_Ansprechberinger_Old, BatBase_Gemeinschaft_Old", ",")
                            _AllFields.AddItemsToCollection("BatBase: Ansprechberinger", ",")
                            _AllFields.AddItemsToCollection("BatBase: ausgegebene Ringe,BatBase: fehlende Ringe", ",")
                            _AllFields.AddItemsToCollection("BatBase: Beringungen,BatBase: Wiederfunde", ",")
                        End If
                End Select

                ' These three captions are added whatever the DBMS or edition. As a result,
                ' _ColumnCaptions can hold keys for names that this call did not add to
                ' _AllFields.
                _ColumnCaptions.Add("BatBase_Ansprechberinger_Old", "BatBase: Ansprechberinger (veraltet)")
                _ColumnCaptions.Add("BatBase_Gemeinschaft_Old", "BatBase: Beringergemeinschaft (veraltet)")
                _ColumnCaptions.Add("BirdBase: Informationen", "BirdBase: Weitere Informationen")

            Case clsEnums.eMasterData.Biotoptyp
                _AllFields.AddItemsToCollection("ID_BiotopTyp,Biotoptyp,Sichtbar", ",")

            Case clsEnums.eMasterData.Datenbankherkunft
                _AllFields.AddItemsToCollection("GUID_Datenbankherkunft,Datenbankherkunft,Bemerkung", ",")

            ' Einheit, Nachweistyp, Reproduktionsstadium and Verhalten share one pattern: a GUID,
            ' an ID, the label, Kürzel, Beschreibung, one column per species group from
            ' Amphibien/Reptilien to Pilze, then Sichtbar and BatBase. Einheit also has
            ' Sortierung.
            Case clsEnums.eMasterData.Einheit
                _AllFields.AddItemsToCollection("GUID_Einheit,ID_Einheit,Einheit,Kürzel,Beschreibung,Amphibien/Reptilien,Fische,Säugetiere,Vögel,Wirbellose,Pflanzen,Pilze,Sichtbar,Sortierung,BatBase", ",")

            ' Origins carry survey metadata columns. They also have the Synchronisation,
            ' Änderungsschutz, Offizielles Element and ExternalKey columns that the observer list
            ' uses.
            Case clsEnums.eMasterData.Herkunft
                _AllFields.AddItemsToCollection("GUID_Herkunft,Herkunft,Kürzel,Bemerkung,Sichtbar,Erfassungstyp,Untersuchungsgebiet,Artengruppe,Erfassungsmethodik,Erfassungszeitraum,Anzahl,Kontakt,Vollständigkeit,OnlineAuskunft,Synchronisation,Änderungsschutz,Offizielles Element,ExternalKey", ",")

            ' Merkmal, Quelle, Gewaesser and Region each yield a single column with no ID column
            ' and no caption.
            Case clsEnums.eMasterData.Merkmal
                _AllFields.AddItemsToCollection("Merkmal", ",")

            Case clsEnums.eMasterData.Nachweistyp
                _AllFields.AddItemsToCollection("GUID_Nachweistyp,ID_Nachweistyp,Nachweistyp,Kürzel,Beschreibung,Amphibien/Reptilien,Fische,Säugetiere,Vögel,Wirbellose,Pflanzen,Pilze,Sichtbar,BatBase", ",")

            ' Qualitaet and Toleranz use integer IDs; Toleranz also has Sortierung.
            Case clsEnums.eMasterData.Qualitaet
                _AllFields.AddItemsToCollection("ID_Qualitaet,Qualität,Beschreibung,Sichtbar", ",")

            Case clsEnums.eMasterData.Reproduktionsstadium
                _AllFields.AddItemsToCollection("GUID_Reproduktion,ID_Reproduktion,Reproduktion,Kürzel,Beschreibung,Amphibien/Reptilien,Fische,Säugetiere,Vögel,Wirbellose,Pflanzen,Pilze,Sichtbar,BatBase", ",")

            ' Collections share the Synchronisation, Offizielles Element and ExternalKey columns
            ' with observers and origins.
            Case clsEnums.eMasterData.Sammlung
                _AllFields.AddItemsToCollection("GUID_Sammlung,Sammlung,Bemerkung,Sichtbar,Synchronisation,Offizielles Element,ExternalKey", ",")

            Case clsEnums.eMasterData.Toleranz
                _AllFields.AddItemsToCollection("ID_Toleranz,Toleranz,Beschreibung,Sichtbar,Sortierung", ",")

            Case clsEnums.eMasterData.Verhalten
                _AllFields.AddItemsToCollection("GUID_Verhalten,ID_Verhalten,Verhalten,Kürzel,Beschreibung,Amphibien/Reptilien,Fische,Säugetiere,Vögel,Wirbellose,Pflanzen,Pilze,Sichtbar,BatBase", ",")

            ' Predefined extra fields list their format and length columns, then the same
            ' species-group and BatBase columns used by the lookup kinds above, then Filterfeld
            ' and Sichtbar.
            Case clsEnums.eMasterData.Vordefiniertes_Zusatzfeld
                _AllFields.AddItemsToCollection("ID_UF,Feldname,Beschreibung,Feldformat,Anzahl Zeichen/Kommastellen,Amphibien/Reptilien,Fische,Säugetiere,Vögel,Wirbellose,Pflanzen,Pilze,BatBase,Filterfeld,Sichtbar", ",")

            ' Values of predefined extra fields are keyed by ID_URef, the same key name that heads
            ' most lookup kinds further down.
            Case clsEnums.eMasterData.Vordefiniertes_Zusatzfeld_Wert
                _AllFields.AddItemsToCollection("ID_URef,Feldname,Eintrag,Beschreibung,Kürzel,Schlüsselwert,Euring,BirdBase,Sichtbar", ",")

            Case clsEnums.eMasterData.Quelle
                _AllFields.AddItemsToCollection("Quelle", ",")

            Case clsEnums.eMasterData.Gewaesser
                _AllFields.AddItemsToCollection("Gewässer", ",")

            Case clsEnums.eMasterData.Region
                _AllFields.AddItemsToCollection("Region", ",")

            ' Literature rows are keyed by GUID_Literatur and set no captions.
            Case clsEnums.eMasterData.Literatur
                _AllFields.AddItemsToCollection("GUID_Literatur,Autor(en),Jahr,Titel,Untertitel,Dokumententyp,Zeitschrift,Jahrgang,Heft,Seiten,Verlag,Dateiname,Signatur,Schlagwort,Vorhanden,Zitat geprüft,Journal,Band-Nr,Vermerk,Sichtbar", ",")

            ' For user accounts, the fixed list is followed by captions. Permission columns get
            ' labels that start with "R: ", while data columns such as UserName, Login or eMail
            ' get plain German labels.
            Case clsEnums.eMasterData.User
                _AllFields.AddItemsToCollection("GUID_User,ID_User,UserName,Login,Abteilung,eMail,Telefon,Benutzergruppe," &
                              "Listenbegrenzung,Export,ExportMBCS,Import,SQLSelect,SQLUpdate,EditKorrekturItems," &
                              "FFHMonitoring,Herkuenfte_Modus,Herkuenfte_Anzahl,OnlyProtect,NoIntern,NoFalse,Synchronisation,DisableUserSQL,UserSQL,DisableHerausgabe,DomainUser", ",")
                _ColumnCaptions.Add("Herkuenfte_Anzahl", "Herkünfte: Anzahl")
                _ColumnCaptions.Add("Herkuenfte_Modus", "Herkünfte: Modus")

                _ColumnCaptions.Add("EditKorrekturItems", "R: Alle Korrekturelemente bearbeiten")
                _ColumnCaptions.Add("OnlyProtect", "R: Nur geschützte Arten anzeigen")
                _ColumnCaptions.Add("SQLUpdate", "R: SQL-UPDATE gestatten")
                _ColumnCaptions.Add("SQLSelect", "R: SQL-SELECT gestatten")
                _ColumnCaptions.Add("FFHMonitoring", "R: FFH-Monitoring gestatten")
                _ColumnCaptions.Add("NoIntern", "R: Keine »Internen« anzeigen")
                _ColumnCaptions.Add("NoFalse", "R: Keine »Falschen« anzeigen")
                _ColumnCaptions.Add("DisableUserSQL", "R: Benutzer SQL-Filter deaktivieren")
                _ColumnCaptions.Add("DisableHerausgabe", "R: Herausgabe deaktivieren")
                _ColumnCaptions.Add("UserSQL", "Benutzer SQL-Filter")
                _ColumnCaptions.Add("UserName", "Vollständiger Name")
                _ColumnCaptions.Add("Login", "Anmeldename")
                _ColumnCaptions.Add("eMail", "E-Mail-Adresse")
                _ColumnCaptions.Add("DomainUser", "Windows-Benutzer")
                _ColumnCaptions.Add("Import", "R: Import gestatten")
                _ColumnCaptions.Add("Export", "R: Export gestatten")
                _ColumnCaptions.Add("ExportMBCS", "R: Export gestatten (MBCS)")

            ' The log kinds list their columns only and set no captions.
            Case clsEnums.eMasterData.ActionLog
                _AllFields.AddItemsToCollection("ID_Log,ID_Action,Datum,Datenbankbenutzer,Aktion,Beschreibung,Neue Datensätze,Geänderte Datensätze", ",")

            Case clsEnums.eMasterData.ErrorLog
                _AllFields.AddItemsToCollection("ID_Err,Version,Fehlernummer,Beschreibung,Fehlerquelle," &
                                                "Datenbankbenutzer,Systembenutzer,Computername,IP-Adresse,Prozedur," &
                                                "DebugInfo,Anwendung,Datenbanktyp,Datum,Ursachen,Aufrufliste", ",")

            ' Stadium through Ortstyp follow an ID, label and Sichtbar pattern. Sprache instead
            ' ends with FieldSuffix and has no Sichtbar.
            Case clsEnums.eMasterData.Stadium
                _AllFields.AddItemsToCollection("ID_Stadium,Stadium,Stadium (kurz),Sichtbar", ",")

            Case clsEnums.eMasterData.Substrat
                _AllFields.AddItemsToCollection("ID_Substrat,Substrat,Sichtbar", ",")

            Case clsEnums.eMasterData.Substratzustand
                _AllFields.AddItemsToCollection("ID_Substratzustand,Substratzustand,Sichtbar", ",")

            Case clsEnums.eMasterData.Sprache
                _AllFields.AddItemsToCollection("ID_Sprache,Sprache,FieldSuffix", ",")

            Case clsEnums.eMasterData.Wuchsstelle
                _AllFields.AddItemsToCollection("ID_Wuchsstelle,Wuchsstelle,Sichtbar", ",")

            Case clsEnums.eMasterData.Quartiertyp
                _AllFields.AddItemsToCollection("ID_Quartiertyp,Quartiertyp,Sichtbar", ",")

            Case clsEnums.eMasterData.Ortstyp
                _AllFields.AddItemsToCollection("ID_Ortstyp,Ortstyp,Sichtbar", ",")

            Case clsEnums.eMasterData.Ortsdetails
                _AllFields.AddItemsToCollection("ID_Zusatzinfo,Kategorie,Kriterium,Kriterium_Info,Sichtbar", ",")

            ' Ortsdetail_Referenzen repeats ID_Zusatzinfo from the Ortsdetails list alongside its
            ' own ID_Referenz.
            Case clsEnums.eMasterData.Ortsdetail_Referenzen
                _AllFields.AddItemsToCollection("ID_Referenz,Referenz,ID_Zusatzinfo,Wert,Beschreibung,Sichtbar", ",")

            ' Age definitions combine the species-group columns with per-language label columns
            ' and with Euring and BirdBase columns.
            Case clsEnums.eMasterData.Alter
                _AllFields.AddItemsToCollection("ID_Alter,Altersdefinition,Kürzel,Beschreibung,Sichtbar,Amphibien/Reptilien,Fische,Säugetiere,Vögel,Wirbellose,Pflanzen,Pilze,Sichtbar,BatBase,BirdBase,Altersdefinition (Deutsch),Altersdefinition (Englisch),Altersdefinition (Französisch),Altersdefinition (Spanisch),Euring", ",")

            ' From here most lookup kinds use ID_URef, a label column and Beschreibung. Habitat is
            ' the exception: it is keyed by ID_Habitat and has Sichtbar.
            Case clsEnums.eMasterData.Verletzung_Koerperseite
                _AllFields.AddItemsToCollection("ID_URef,Körperseite,Beschreibung", ",")

            Case clsEnums.eMasterData.Verletzung_Aktueller_Zustand
                _AllFields.AddItemsToCollection("ID_URef,Zustand,Beschreibung", ",")

            Case clsEnums.eMasterData.Verletzung_Art
                _AllFields.AddItemsToCollection("ID_URef,Verletzungsart,Beschreibung", ",")

            Case clsEnums.eMasterData.BatBase_Beringungszentralen
                _AllFields.AddItemsToCollection("ID_URef,Beringungszentrale,Beschreibung", ",")

            Case clsEnums.eMasterData.BatBase_Ringfarben
                _AllFields.AddItemsToCollection("ID_URef,Ringfarbe,Beschreibung", ",")

            Case clsEnums.eMasterData.BatBase_Biotope
                _AllFields.AddItemsToCollection("ID_URef,Biotop,Beschreibung", ",")

            Case clsEnums.eMasterData.Habitat
                _AllFields.AddItemsToCollection("ID_Habitat,Habitat,Sichtbar", ",")

            Case clsEnums.eMasterData.VorkommenNatürlicherFeinde
                _AllFields.AddItemsToCollection("ID_URef,Vorkommen,Beschreibung", ",")

            ' GenauigkeitAnzahl and GenauigkeitDatum produce identical lists, so the field list
            ' alone does not tell them apart.
            Case clsEnums.eMasterData.GenauigkeitAnzahl
                _AllFields.AddItemsToCollection("ID_URef,Genauigkeit,Beschreibung", ",")

            Case clsEnums.eMasterData.GenauigkeitDatum
                _AllFields.AddItemsToCollection("ID_URef,Genauigkeit,Beschreibung", ",")

            ' FundTyp and all BirdBase_ lookup kinds below use nine names: ID_URef, the label,
            ' Beschreibung, German, English, French and Spanish label variants, Euring and
            ' BirdBase.
            Case clsEnums.eMasterData.FundTyp
                _AllFields.AddItemsToCollection("ID_URef,Fundtyp,Beschreibung,Fundtyp (Deutsch),Fundtyp (Englisch),Fundtyp (Französisch),Fundtyp (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.Nachweissicherheit
                _AllFields.AddItemsToCollection("ID_URef,Nachweissicherheit,Beschreibung", ",")

            Case clsEnums.eMasterData.BirdBase_Beobachter_Ausgeschieden
                _AllFields.AddItemsToCollection("ID_URef,Ausgeschieden,Beschreibung,Ausgeschieden (Deutsch),Ausgeschieden (Englisch),Ausgeschieden (Französisch),Ausgeschieden (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_BeringerStatus
                _AllFields.AddItemsToCollection("ID_URef,BeringerStatus,Beschreibung,BeringerStatus (Deutsch),BeringerStatus (Englisch),BeringerStatus (Französisch),BeringerStatus (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_Brieftypen
                _AllFields.AddItemsToCollection("ID_URef,Brieftyp,Beschreibung,Brieftyp (Deutsch),Brieftyp (Englisch),Brieftyp (Französisch),Brieftyp (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_Ringfarbe
                _AllFields.AddItemsToCollection("ID_URef,Ringfarbe,Beschreibung,Ringfarbe (Deutsch),Ringfarbe (Englisch),Ringfarbe (Französisch),Ringfarbe (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_Fundursachen
                _AllFields.AddItemsToCollection("ID_URef,Fundursache,Beschreibung,Fundursache (Deutsch),Fundursache (Englisch),Fundursache (Französisch),Fundursache (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_Fundzustand
                _AllFields.AddItemsToCollection("ID_URef,Fundzustand,Beschreibung,Fundzustand (Deutsch),Fundzustand (Englisch),Fundzustand (Französisch),Fundzustand (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_Mitteilungen
                _AllFields.AddItemsToCollection("ID_URef,Mitteilung,Beschreibung,Mitteilung (Deutsch),Mitteilung (Englisch),Mitteilung (Französisch),Mitteilung (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_Ringmaterial
                _AllFields.AddItemsToCollection("ID_URef,Ringmaterial,Beschreibung,Ringmaterial (Deutsch),Ringmaterial (Englisch),Ringmaterial (Französisch),Ringmaterial (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_AliasTyp
                _AllFields.AddItemsToCollection("ID_URef,Aliastyp,Beschreibung,Aliastyp (Deutsch),Aliastyp (Englisch),Aliastyp (Französisch),Aliastyp (Spanisch),Euring,BirdBase", ",")

            ' The four B-Status kinds differ only in the digit inside their label names.
            Case clsEnums.eMasterData.BirdBase_BStatus_1
                _AllFields.AddItemsToCollection("ID_URef,B-Status 1,Beschreibung,B-Status 1 (Deutsch),B-Status 1 (Englisch),B-Status 1 (Französisch),B-Status 1 (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_BStatus_2
                _AllFields.AddItemsToCollection("ID_URef,B-Status 2,Beschreibung,B-Status 2 (Deutsch),B-Status 2 (Englisch),B-Status 2 (Französisch),B-Status 2 (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_BStatus_3
                _AllFields.AddItemsToCollection("ID_URef,B-Status 3,Beschreibung,B-Status 3 (Deutsch),B-Status 3 (Englisch),B-Status 3 (Französisch),B-Status 3 (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_BStatus_4
                _AllFields.AddItemsToCollection("ID_URef,B-Status 4,Beschreibung,B-Status 4 (Deutsch),B-Status 4 (Englisch),B-Status 4 (Französisch),B-Status 4 (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Art
                _AllFields.AddItemsToCollection("ID_URef,Sonderkennzeichen (Art),Beschreibung,Sonderkennzeichen (Art) (Deutsch),Sonderkennzeichen (Art) (Englisch),Sonderkennzeichen (Art) (Französisch),Sonderkennzeichen (Art) (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Inhalt
                _AllFields.AddItemsToCollection("ID_URef,Sonderkennzeichen (Inhalt),Beschreibung,Sonderkennzeichen (Inhalt) (Deutsch),Sonderkennzeichen (Inhalt) (Englisch),Sonderkennzeichen (Inhalt) (Französisch),Sonderkennzeichen (Inhalt) (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_Fundstatus
                _AllFields.AddItemsToCollection("ID_URef,Fundstatus,Beschreibung,Fundstatus (Deutsch),Fundstatus (Englisch),Fundstatus (Französisch),Fundstatus (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_Verifikation_Ring
                _AllFields.AddItemsToCollection("ID_URef,Verifikation (Ring),Beschreibung,Verifikation (Ring) (Deutsch),Verifikation (Ring) (Englisch),Verifikation (Ring) (Französisch),Verifikation (Ring) (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.BirdBase_Verweistyp
                _AllFields.AddItemsToCollection("ID_URef,Verweistyp,Beschreibung,Verweistyp (Deutsch),Verweistyp (Englisch),Verweistyp (Französisch),Verweistyp (Spanisch),Euring,BirdBase", ",")

            Case clsEnums.eMasterData.WMS

                ' WMS layer settings cover the service address, layer, scale hints, transparency,
                ' bounding box, authentication, layer type, sorting and opacity.
                _AllFields.AddItemsToCollection("GUID_WMS,Bundesland,BasisURL,SRS,Layer,Titel,Format,ScaleHintMin,ScaleHintMax,UseTransparent," &
                                                "Transparent,Copyright,Gruppe,Styles,Abstract,Fees,AccessConstraints,xMinBBox,yMinBBox,xMaxBBox,yMaxBBox," &
                                                "ID_AuthType,AuthType,Username,Password,MergeLayers,MergeLayersTransparent,ID_LayerType,LayerType,ID_Sort,Opacity,ConfigFile", ",")
                ' Titel here and Caption in the WMTS branch both get the caption Bezeichnung.
                _ColumnCaptions.Add("Titel", "Bezeichnung")
                _ColumnCaptions.Add("LayerType", "Layertyp")
                _ColumnCaptions.Add("AuthType", "Authentifizierung")
                _ColumnCaptions.Add("Username", "Benutzername")
                _ColumnCaptions.Add("Password", "Kennwort")


            Case clsEnums.eMasterData.WMTS
                ' WMTS tile sources cover URL templates, origin, latitude and longitude bounds,
                ' tile matrix settings, zoom range, and the same authentication and layer-type
                ' columns as WMS.
                _AllFields.AddItemsToCollection("GUID_WMTS,Caption,URLFormat,UrlFormatOverlay,OriginX,OriginY,MinLatitude," &
                                                "MaxLatitude,MinLongitude,MaxLongitude,ScaleDenominator,MarixSize,TileSize,Proj4," &
                                                "MinZoom,MaxZoom,InvertedAxisY,ID_AuthType,AuthType,Username,Password,Copyright,ID_LayerType,LayerType,MatrixSize", ",")

                _ColumnCaptions.Add("Caption", "Bezeichnung")
                _ColumnCaptions.Add("LayerType", "Layertyp")
                _ColumnCaptions.Add("AuthType", "Authentifizierung")
                _ColumnCaptions.Add("Username", "Benutzername")
                _ColumnCaptions.Add("Password", "Kennwort")
                _ColumnCaptions.Add("URLFormat", "URL")
                _ColumnCaptions.Add("UrlFormatOverlay", "URL (Overlay)")

            ' Worker items hold a type, a status, GUIDs for the related user, import and export,
            ' three timestamps, a storage ID and two log columns.
            Case clsEnums.eMasterData.WorkerItems
                _AllFields.AddItemsToCollection("GUID_WorkerItem,ID_WorkerTyp,WorkerTyp,ID_Status,Status," &
                                                "FileName,GUID_User,GUID_Import,GUID_Export,DateInsert,DateStarted," &
                                                "DateFinished,ID_Storage,Properties,Logs,LogsErrors", ",")
                _ColumnCaptions.Add("FileName", "Dateiname")
                _ColumnCaptions.Add("Properties", "Eigenschaften")
                _ColumnCaptions.Add("LogsErrors", "Logs (Fehler)")
                _ColumnCaptions.Add("DateInsert", "Datum (Erstellt)")
                _ColumnCaptions.Add("DateStarted", "Datum (Gestartet)")
                _ColumnCaptions.Add("DateFinished", "Datum (Fertiggestellt)")
                _ColumnCaptions.Add("ID_Storage", "Zugriffscode")

            Case clsEnums.eMasterData.BirdBase_Zentralen
                _AllFields.AddItemsToCollection("GUID_Zentrale,Beringungszentrale,Zentrale,Bemerkung,Sichtbar,Euring,Alias_Zentrale,Verweis_Zentrale,Namenszusatz,Straße,PLZ,Ort,Telefon,Fax", ",")
                _AllFields.AddItemsToCollection("Inschrift,Kontakt,Aktuell,Heimatzentrale,E-Mail,Mobiltelefon,Adressierung", ",")
                ' For ringing centres, Land and Sprache are added only for PostgreSQL, SQLite and
                ' MySQL. Unlike the observer branch, SQL Server is not in this list, so it gets
                ' neither column.
                Select Case _App.Database.DBMS
                    Case eDBMS.ePostGreSQL, eDBMS.eSQLite, eDBMS.eMySQL
                        _AllFields.AddItemsToCollection("Land,Sprache", ",")
                End Select

            Case clsEnums.eMasterData.BirdBase_Ringserien
                _AllFields.AddItemsToCollection("GUID_Ringserie,Zentrale,Ringserie,Bemerkung,Stellen (Minimum),Stellen (Maximum),Durchmesser,Höhe", ",")
                ' The four count columns for ring series follow the same DBMS rule as Land and
                ' Sprache above: PostgreSQL, SQLite and MySQL only.
                Select Case _App.Database.DBMS
                    Case eDBMS.ePostGreSQL, eDBMS.eSQLite, eDBMS.eMySQL
                        _AllFields.AddItemsToCollection("Anzahl Ringe,Anzahl verwendet,Anzahl verloren,Anzahl ausgegeben", ",")
                End Select

            Case clsEnums.eMasterData.GeographischeEinheiten
                _AllFields.AddItemsToCollection("ID_GeographicItem,ID_GeographicItemGroup,GeographicItem,ItemValue", ",")
                ' The two ID columns get captions equal to their own names, so each has a key in
                ' _ColumnCaptions with an unchanged label.
                _ColumnCaptions.Add("ID_GeographicItem", "ID_GeographicItem")
                _ColumnCaptions.Add("ID_GeographicItemGroup", "ID_GeographicItemGroup")
                _ColumnCaptions.Add("GeographicItem", "Geographisches Element")
                _ColumnCaptions.Add("ItemValue", "Guppe")

            Case clsEnums.eMasterData.FFHLRT
                _AllFields.AddItemsToCollection("ID_LRT,Bezeichnung,CodeFFH", ",")

            ' FFH assessment criteria per species come in two fixed lists. They are followed by 17
            ' validity flags, Flag_20001 to Flag_20017, each captioned "Gültig in " plus
            ' GetBundeslandName of its number; for example, Nr = 20005 gives Flag_20005.
            Case clsEnums.eMasterData.FFHKBS
                _AllFields.AddItemsToCollection("ID_KBS,ID_Art,ID_KBSGruppe,Kriterium,Kriterium_Info,Einheit,A,B,C,ID_Mapping,Art_Deutsch,Art_Wissenschaftlich", ",")
                _AllFields.AddItemsToCollection("JahrVon,JahrBis,ID_DataType,Grenze_A,Grenze_C,IDs_Required,Flag_Begruendung,BfN_Code", ",")
                ' Nr is declared inside this Case block, so the FFHKBSLRT branch can declare its
                ' own Nr under the same name.
                Dim Nr As Integer
                For Nr = 20001 To 20017
                    _AllFields.AddItemToCollection("Flag_" & Nr)
                    _ColumnCaptions.Add("Flag_" & Nr, "Gültig in " & GetBundeslandName(Nr))
                Next
                ' A, B and C get meaning labels, and Grenze_A and Grenze_C get threshold labels.
                ' BfN_Code reads "Artkürzel (BfN)" here but "BfN-Code" in the species branch. Each
                ' call runs only one branch, so the two captions never compete.
                _ColumnCaptions.Add("Kriterium_Info", "Kriterium (Info)")
                _ColumnCaptions.Add("ID_Mapping", "ID_Mapping (BfN)")
                _ColumnCaptions.Add("JahrVon", "Gültig ab")
                _ColumnCaptions.Add("JahrBis", "Gültig bis")
                _ColumnCaptions.Add("A", "Bedeutung (A)")
                _ColumnCaptions.Add("B", "Bedeutung (B)")
                _ColumnCaptions.Add("C", "Bedeutung (C)")
                _ColumnCaptions.Add("Flag_Begruendung", "Begründung notwendig")
                _ColumnCaptions.Add("Grenze_A", "Grenzwert (A)")
                _ColumnCaptions.Add("Grenze_C", "Grenzwert (C)")
                _ColumnCaptions.Add("BfN_Code", "Artkürzel (BfN)")

            ' Habitat-type counterpart of FFHKBS, keyed by ID_KBSLRT and ID_LRT. It has CodeFFH
            ' and Bezeichnung instead of the species names, the same 17 Flag_ columns, and no
            ' BfN_Code column or caption.
            Case clsEnums.eMasterData.FFHKBSLRT
                _AllFields.AddItemsToCollection("ID_KBSLRT,ID_LRT,ID_KBSLRTGruppe,Kriterium,Kriterium_Info,Einheit,A,B,C,ID_Mapping,CodeFFH,Bezeichnung", ",")
                _AllFields.AddItemsToCollection("JahrVon,JahrBis,ID_DataType,Grenze_A,Grenze_C,IDs_Required,Flag_Begruendung", ",")
                Dim Nr As Integer
                For Nr = 20001 To 20017
                    _AllFields.AddItemToCollection("Flag_" & Nr)
                    _ColumnCaptions.Add("Flag_" & Nr, "Gültig in " & GetBundeslandName(Nr))
                Next
                ' Same captions as in FFHKBS, apart from BfN_Code.
                _ColumnCaptions.Add("Kriterium_Info", "Kriterium (Info)")
                _ColumnCaptions.Add("ID_Mapping", "ID_Mapping (BfN)")
                _ColumnCaptions.Add("JahrVon", "Gültig ab")
                _ColumnCaptions.Add("JahrBis", "Gültig bis")
                _ColumnCaptions.Add("A", "Bedeutung (A)")
                _ColumnCaptions.Add("B", "Bedeutung (B)")
                _ColumnCaptions.Add("C", "Bedeutung (C)")
                _ColumnCaptions.Add("Flag_Begruendung", "Begründung notwendig")
                _ColumnCaptions.Add("Grenze_A", "Grenzwert (A)")
                _ColumnCaptions.Add("Grenze_C", "Grenzwert (C)")


        End Select
    End Sub

#End Region

End Class
