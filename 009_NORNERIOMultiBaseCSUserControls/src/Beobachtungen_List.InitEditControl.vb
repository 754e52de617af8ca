' Fills the user control's filter bar once with its editing aids. These are an extra extension,
' auto-replace triggers that map lowercase database, table and column names to their registered
' spelling, prompt items with ready-made filter expressions and help texts, a table and column
' choice tree, and query commands. The column lists for four tables are read at run time from
' clsTable field metadata; every other entry is a fixed string in this method. InitEditControl
' needs the _FilterBar field to be assigned first, and it shares the _IsInitEditControl flag with
' the rest of the partial class so that a second call registers nothing again.
Imports NORNERIO.Standard.Controls

Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class Beobachtungen_List
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Performs all registrations inside one With block on _FilterBar. Once a run has finished, any
    ''' later call returns immediately, so this method can be called from several places without
    ''' duplicating entries.
    ''' </summary>
    Private Sub InitEditControl()

        ' Returning here leaves _IsInitEditControl False, so a later call made after _FilterBar
        ' has been assigned still performs the full setup.
        If _FilterBar Is Nothing Then Exit Sub
        ' Guards against double registration; the flag is set only at the very end of the method.
        If _IsInitEditControl = True Then Exit Sub

        ' Every Add call below goes to the same filter bar instance, and the entries of each kind
        ' are passed in the order written here.
        With _FilterBar
            '  Spezielle Erweiterung für NORNERIO.MultiBaseCS. 
            .AddExtension("sql")

            ' Hinzufügen verschiedener AutoReplace-Trigger
            .AddAutoReplaceTrigger("multibasecs", "MultiBaseCS")
            ' Each pair maps a lowercase trigger to its replacement; for example, multibasecs_home
            ' is paired with MultiBaseCS_Home.
            .AddAutoReplaceTrigger("multibasecs_home", "MultiBaseCS_Home")
            .AddAutoReplaceTrigger("multibasecs_birdbaseberinger", "MultiBaseCS_BirdBaseBeringer")

            ' Table names follow the same pattern, and only the capitalisation differs between
            ' trigger and replacement, e.g. tblartendetailtyp and tblArtenDetailTyp.
            .AddAutoReplaceTrigger("tblalter", "tblAlter")
            .AddAutoReplaceTrigger("tblapplicationconfig", "tblApplicationConfig")
            .AddAutoReplaceTrigger("tblarten", "tblArten")
            .AddAutoReplaceTrigger("tblartendetailgruppen", "tblArtenDetailGruppen")
            .AddAutoReplaceTrigger("tblartendetailreferenz", "tblArtenDetailReferenz")
            .AddAutoReplaceTrigger("tblartendetails", "tblArtenDetails")
            .AddAutoReplaceTrigger("tblartendetailtyp", "tblArtenDetailTyp")
            .AddAutoReplaceTrigger("tblartengruppen", "tblArtengruppen")
            .AddAutoReplaceTrigger("tblartengruppenmapping", "tblArtengruppenMapping")
            .AddAutoReplaceTrigger("tblartenidmapping", "tblArtenIDMapping")
            .AddAutoReplaceTrigger("tblartenimages", "tblArtenImages")
            .AddAutoReplaceTrigger("tblartenmemos", "tblArtenMemos")
            .AddAutoReplaceTrigger("tblartenmemosbundesland", "tblArtenMemosBundesland")
            .AddAutoReplaceTrigger("tblartenphaenogramm", "tblArtenPhaenogramm")
            .AddAutoReplaceTrigger("tblartenphaenogrammtyp", "tblArtenPhaenogrammTyp")
            .AddAutoReplaceTrigger("tblartenregion", "tblArtenRegion")
            .AddAutoReplaceTrigger("tblartenRegionmapping", "tblArtenRegionMapping")
            .AddAutoReplaceTrigger("tblartenregiontyp", "tblArtenRegionTyp")
            .AddAutoReplaceTrigger("tblartensecundum", "tblArtenSecundum")
            .AddAutoReplaceTrigger("tblartentyp", "tblArtenTyp")
            .AddAutoReplaceTrigger("tblatlas", "tblAtlas")
            .AddAutoReplaceTrigger("tblaufnahme", "tblAufnahme")
            .AddAutoReplaceTrigger("tblaufnahmedetails", "tblAufnahmeDetails")
            .AddAutoReplaceTrigger("tblbeobachter", "tblBeobachter")
            .AddAutoReplaceTrigger("tblbeobachterlizenzen", "tblBeobachterLizenzen")
            .AddAutoReplaceTrigger("tblbeobachtermapping", "tblBeobachterMapping")
            .AddAutoReplaceTrigger("tblbesatz", "tblBesatz")
            .AddAutoReplaceTrigger("tblbiotop", "tblBiotop")
            .AddAutoReplaceTrigger("tblbiotopreferenz", "tblBiotopReferenz")
            .AddAutoReplaceTrigger("tblbriefe", "tblBriefe")
            .AddAutoReplaceTrigger("tblconfigwms", "tblConfigWMS")
            .AddAutoReplaceTrigger("tblconfigwmts", "tblConfigWMTS")
            .AddAutoReplaceTrigger("tbldetails", "tblDetails")
            .AddAutoReplaceTrigger("tbldaten", "tblDaten")
            .AddAutoReplaceTrigger("tbldatenzusatz", "tblDatenZusatz")
            .AddAutoReplaceTrigger("tblgeometrie", "tblGeometrie")
            .AddAutoReplaceTrigger("tblgeometriedetails", "tblGeometrieDetails")
            .AddAutoReplaceTrigger("tblgeometriegeometrie", "tblGeometrieGeometrie")
            .AddAutoReplaceTrigger("tblgeometrieortstypen", "tblGeometrieOrtstypen")
            .AddAutoReplaceTrigger("tblgeometriereferenzen", "tblGeometrieReferenzen")
            .AddAutoReplaceTrigger("tblgeometrieregionmapping", "tblGeometrieRegionMapping")
            .AddAutoReplaceTrigger("tblgeometrieshapedata", "tblGeometrieShapeData")
            .AddAutoReplaceTrigger("tblgeometrietimeline", "tblGeometrieTimeLine")
            .AddAutoReplaceTrigger("tblgeometriejournal", "tblGeometrieJournal")
            .AddAutoReplaceTrigger("tblgeometriezusatzinfo", "tblGeometrieZusatzinfo")
            .AddAutoReplaceTrigger("tblherkunft", "tblHerkunft")


            ' Hinzufügen verschiedener AutoReplace-Trigger
            ' Ausdehnung: Integration von Feldnamen der DB/?.Filter
            .AddAutoReplaceTrigger("art_deutsch", "Art_deutsch")
            ' Column triggers work the same way and mostly change capitalisation only, e.g.
            ' bnatschg to BNatschG and guid_datenbankherkunft to GUID_Datenbankherkunft.
            .AddAutoReplaceTrigger("art_wissenschaftlich", "Art_wissenschaftlich")
            .AddAutoReplaceTrigger("beobachter", "Beobachter")
            .AddAutoReplaceTrigger("bestimmer", "Bestimmer")
            .AddAutoReplaceTrigger("biotop", "Biotop")
            .AddAutoReplaceTrigger("bnatschg", "BNatschG")
            .AddAutoReplaceTrigger("datum", "Datum")
            .AddAutoReplaceTrigger("einheit", "Einheit")
            .AddAutoReplaceTrigger("ffh", "FFH")
            .AddAutoReplaceTrigger("flag", "Flag")
            .AddAutoReplaceTrigger("flag_aggregiert", "Flag_Aggregiert")
            .AddAutoReplaceTrigger("flag_basisort", "Flag_Basisort")
            .AddAutoReplaceTrigger("flag_beringung", "Flag_Beringung")
            .AddAutoReplaceTrigger("flag_downloadQuery", "Flag_DownloadQuery")
            .AddAutoReplaceTrigger("flag_export", "Flag_Export")
            .AddAutoReplaceTrigger("flag_filter", "Flag_Filter")
            .AddAutoReplaceTrigger("flag_lastimport", "Flag_LastImport")
            .AddAutoReplaceTrigger("flag_service", "Flag_Service")
            .AddAutoReplaceTrigger("guid_atlas", "GUID_Atlas")
            .AddAutoReplaceTrigger("guid_beobachter", "GUID_Beobachter")
            .AddAutoReplaceTrigger("guid_bestimmer", "GUID_Bestimmer")
            .AddAutoReplaceTrigger("guid_daten", "GUID_Daten")
            .AddAutoReplaceTrigger("guid_datenbankherkunft", "GUID_Datenbankherkunft")
            .AddAutoReplaceTrigger("guid_geprueftVon", "GUID_GeprueftVon")
            .AddAutoReplaceTrigger("guid_group", "GUID_Group")
            .AddAutoReplaceTrigger("guid_herkunft", "GUID_Herkunft")
            .AddAutoReplaceTrigger("guid_import", "GUID_Import")
            .AddAutoReplaceTrigger("guid_kasten", "GUID_Kasten")
            .AddAutoReplaceTrigger("guid_ort", "GUID_Ort")
            .AddAutoReplaceTrigger("guid_sammlung", "GUID_Sammlung")
            .AddAutoReplaceTrigger("guid_user", "GUID_User")
            .AddAutoReplaceTrigger("herkunft", "Herkunft")
            .AddAutoReplaceTrigger("id_art", "ID_Art")
            .AddAutoReplaceTrigger("id_daten", "ID_Daten")
            .AddAutoReplaceTrigger("id_einheit", "ID_Einheit")
            .AddAutoReplaceTrigger("id_fundtyp", "ID_Fundtyp")
            .AddAutoReplaceTrigger("id_gruppe", "ID_Gruppe")
            .AddAutoReplaceTrigger("id_nachweistyp", "ID_Nachweistyp")
            .AddAutoReplaceTrigger("id_qualitaet", "ID_Qualitaet")
            .AddAutoReplaceTrigger("id_toleranz", "ID_Toleranz")
            .AddAutoReplaceTrigger("jahr", "Jahr")
            .AddAutoReplaceTrigger("monat", "Monat")
            .AddAutoReplaceTrigger("mtb", "MTB")
            .AddAutoReplaceTrigger("mtbq", "MTBQ")
            .AddAutoReplaceTrigger("nachweistyp", "Nachweistyp")
            .AddAutoReplaceTrigger("natura2000", "Natura2000")
            ' Three triggers lead to the same column: ort, Ort and ortsbezeichnung are all paired
            ' with Ortsbezeichnung, so the short form and the full name end up as the same column
            ' name.
            .AddAutoReplaceTrigger("ort", "Ortsbezeichnung")
            .AddAutoReplaceTrigger("Ort", "Ortsbezeichnung")
            .AddAutoReplaceTrigger("ortsbezeichnung", "Ortsbezeichnung")
            .AddAutoReplaceTrigger("qualitaet", "Qualitaet")
            .AddAutoReplaceTrigger("region", "Region")
            .AddAutoReplaceTrigger("ringnummer", "Ringnummer")
            .AddAutoReplaceTrigger("ringnummertext", "RingnummerText")
            .AddAutoReplaceTrigger("ringserie", "Ringserie")
            .AddAutoReplaceTrigger("reproduktion", "Reproduktion")
            .AddAutoReplaceTrigger("toleranz", "Toleranz")
            .AddAutoReplaceTrigger("verhalten", "Verhalten")
            .AddAutoReplaceTrigger("verwendung", "Verwendung")
            .AddAutoReplaceTrigger("xwgs84", "xWGS84")
            .AddAutoReplaceTrigger("ywgs84", "yWGS84")
            ' These two are keywords rather than names. like is paired with the LIKE operator
            ' followed by an empty quoted pattern for the value, and not is paired with NOT.
            .AddAutoReplaceTrigger("like", "LIKE ''")
            .AddAutoReplaceTrigger("not", "NOT")

            ' Es folgen die Hinweise im Filter-TAB gruppiert in der Query-Box
            ' Damit diese Daten nicht auf der Platte liegen, sonder im UC enthalten sind
            ' sind es hier Konstanten im Quelltext
            ' Hinweis: Ist der erste Parameter bei allen Einträgen gleich, erfolgt eine entsprechende Gruppierung
            .AddContextPromptItem("Art_deutsch", "Art_deutsch LIKE 'Abendsegler'", "Findet alle Beobachtungen des Abendseglers.")
            ' Each prompt item takes a group key, the offered expression and a help text, and
            ' vbNewLine splits the help text into lines. The three Art_deutsch entries show the
            ' LIKE forms: without % the pattern must match the whole name, 'Feld%' matches names
            ' starting with Feld, and '%fuchs%' matches the string anywhere in the name.
            .AddContextPromptItem("Art_deutsch", "Art_deutsch LIKE 'Feld%'", "Findet alle Beobachtungen von Arten, deren Artname mit 'Feld' beginnt." & vbNewLine & "Zum Beispiel 'Feldhamster', 'Feldhase', 'Feldmaus'.")
            ' A pattern that starts with % cannot use an index on the column in common SQL
            ' databases, so the query has to scan every row; the help text therefore limits
            ' leading wildcards to exceptional cases.
            .AddContextPromptItem("Art_deutsch", "Art_deutsch LIKE '%fuchs%'", "Findet alle Beobachtungen von Arten, deren Artname die Zeichenkette 'fuchs' enthält." & vbNewLine & "Zum Beispiel 'Eisfuchs', 'Rotfuchs', 'Fuchshörnchen'." & vbNewLine & "Bitte nutzen Sie Platzhalterzeichen am Anfang des Suchbegriffs nur in Ausnahmefällen!")


            ' These are the same three LIKE forms for the scientific name: an exact species, a
            ' genus prefix with 'Myotis%', and a substring search.
            .AddContextPromptItem("Art_wissenschaftlich", "Art_wissenschaftlich LIKE 'Myotis myotis'", "Findet alle Beobachtungen des 'Großen Mausohrs'.")
            .AddContextPromptItem("Art_wissenschaftlich", "Art_wissenschaftlich LIKE 'Myotis%'", "Findet alle Beobachtungen mit Arten der Gattung 'Myotis'.")
            .AddContextPromptItem("Art_wissenschaftlich", "Art_wissenschaftlich LIKE '%mysta%'", "Findet alle Beobachtungen von Arten, deren Artname die Zeichenkette 'mysta' enthält." & vbNewLine & "Bitte nutzen Sie Platzhalterzeichen am Anfang des Suchbegriffs nur in Ausnahmefällen!")

            ' IN ('BG', 'SG') matches either code, so the third entry returns the union of the
            ' first two.
            .AddContextPromptItem("BNatschG", "BNatschG LIKE 'BG'", "besonders geschützt")
            .AddContextPromptItem("BNatschG", "BNatschG LIKE 'SG'", "streng geschützt")
            .AddContextPromptItem("BNatschG", "BNatschG IN ('BG', 'SG')", "besonders und streng geschützt")

            ' The Datum prompts use the SQL Server CONVERT function with style 102, which reads
            ' the text as year, month and day. 'JJJJ-MM-TT' is a template that the user replaces
            ' with real digits.
            .AddContextPromptItem("Datum", "tblDaten.Datum = CONVERT(DATETIME, 'JJJJ-MM-TT', 102)", "Findet Beobachtungen mit dem angegebenen Datum und der Uhrzeit 00:00")
            .AddContextPromptItem("Datum", "tblDaten.Datum > CONVERT(DATETIME, 'JJJJ-MM-TT', 102)", "Findet Beobachtungen nach dem angegebenen Datum")
            ' Plain equality against tblDaten.Datum only hits rows whose time part is exactly
            ' midnight. Casting to DATE first drops the time, so an observation at 14:30 on the
            ' given day matches this entry but not the first one.
            .AddContextPromptItem("Datum", "CAST(tblDaten.Datum AS DATE) = CONVERT(DATETIME, 'JJJJ-MM-TT', 102)", "Findet Beobachtungen mit dem angegebenen Datum und beliebiger Uhrzeit")
            ' This entry is offered as an alternative syntax: TO_DATE parses the text using the
            ' format mask given as its second argument.
            .AddContextPromptItem("Datum", "Datum = TO_DATE('27.05.2021','DD.MM.YYYY')", "Syntax unter Oracle und PostgreSQL")

            .AddContextPromptItem("Ortsbezeichnung", "Ortsbezeichnung LIKE 'Dresden'", "Findet alle Beobachtungen mit der Ortsbezeichnung 'Dresden'.")
            .AddContextPromptItem("Ortsbezeichnung", "Ortsbezeichnung LIKE 'Dresden%'", "Findet alle Beobachtungen, die mit der Ortsbezeichnung 'Dresden' beginnen." & vbNewLine & "Zum Beispiel 'Dresden, Großer Garten'.")
            .AddContextPromptItem("Ortsbezeichnung", "Ortsbezeichnung LIKE '%Dresden%'", "Findet alle Beobachtungen, deren Ortsbezeichnung die Zeichenkette 'Dresden' enthält." & vbNewLine & "Zum Beispiel '01309 Dresden, Großer Garten'." & vbNewLine & "Bitte nutzen Sie Platzhalterzeichen am Anfang des Suchbegriffs nur in Ausnahmefällen!")

            ' Jahr is compared as a number, so no quotes are needed. Jahr < 2000 excludes 2000
            ' itself, while Jahr >= 2000 includes it, so the two entries split the data without
            ' overlap.
            .AddContextPromptItem("Jahr", "Jahr = 2015", "Findet alle Beobachtungen im Jahr 2015.")
            .AddContextPromptItem("Jahr", "Jahr < 2000", "Findet alle Beobachtungen vor dem Jahr 2000.")
            .AddContextPromptItem("Jahr", "Jahr >= 2000", "Findet alle Beobachtungen ab dem Jahr 2000.")
            .AddContextPromptItem("Jahr", "Jahr IN (2000, 2005, 2010)", "Findet alle Beobachtungen in den Jahren 2000, 2005 und 2010.")

            ' The expressions filter on fixed numeric IDs, and the help texts are the only place
            ' in this code that gives their meaning.
            .AddContextPromptItem("ID_Fundtyp", "ID_Fundtyp = 540", "Beringungen")
            .AddContextPromptItem("ID_Fundtyp", "ID_Fundtyp = 541", "Umberingungen")
            .AddContextPromptItem("ID_Fundtyp", "ID_Fundtyp = 542", "Wiederfunde")

            ' ID_Personentyp is also registered below as a hand-added column of tblBeobachter. Its
            ' codes 1 to 8 are listed here, each with its meaning as the help text.
            .AddContextPromptItem("ID_Personentyp", "ID_Personentyp = 1", "BatBase: Beringer")
            .AddContextPromptItem("ID_Personentyp", "ID_Personentyp = 2", "BatBase: Finder")
            .AddContextPromptItem("ID_Personentyp", "ID_Personentyp = 3", "BirdBase: Beringungszentrale")
            .AddContextPromptItem("ID_Personentyp", "ID_Personentyp = 4", "BirdBase: Beringer")
            .AddContextPromptItem("ID_Personentyp", "ID_Personentyp = 5", "BirdBase: Finder")
            .AddContextPromptItem("ID_Personentyp", "ID_Personentyp = 6", "BirdBase: Behörde")
            .AddContextPromptItem("ID_Personentyp", "ID_Personentyp = 7", "BirdBase: Beringergruppe")
            .AddContextPromptItem("ID_Personentyp", "ID_Personentyp = 8", "BirdBase: EWF-Gruppe")

            ' The five quality codes can be combined with an IN list in the same way as the Jahr
            ' example, e.g. ID_Qualitaet IN (2, 4).
            .AddContextPromptItem("ID_Qualitaet", "ID_Qualitaet = 1", "unsicher")
            .AddContextPromptItem("ID_Qualitaet", "ID_Qualitaet = 2", "Geprüft: sicher")
            .AddContextPromptItem("ID_Qualitaet", "ID_Qualitaet = 3", "Geprüft: falsch")
            .AddContextPromptItem("ID_Qualitaet", "ID_Qualitaet = 4", "Geprüft: plausibel")
            .AddContextPromptItem("ID_Qualitaet", "ID_Qualitaet = 5", "nicht geprüft")


            ' Es folgen die Hinweise im Filter-TAB für die Übersicht der Tabellen und Felder
            ' Der .AddContextChoiseTableItem-Befehl legt den Eintrag für die Tabelle an dessen Wert einmal bei 
            '   .AddContextChoiseItem übernommen wird.
            ' ACHTUNG: Die Reihnfolge bestimmt die Reihenfolge in der Darstellung. Dabei gibt es doch Abweichungen
            '   von der Reihenfolge der eTabelles-Enum, was zwischen sachlogischen und datenbanktechnische Gründen begründet ist.

            .AddContextChoiseTableItem("tblArten")
            ' tblBeobachter gets columns from two sources: the metadata loop below and the
            ' explicit list after it.
            .AddContextChoiseTableItem("tblBeobachter")

            ' tblDatenZusatz is registered as a table here, but no method call in this code adds
            ' columns to it.
            .AddContextChoiseTableItem("tblDaten")
            .AddContextChoiseTableItem("tblDatenZusatz")
            .AddContextChoiseTableItem("tblDetails")

            ' tblHerkunft and tblNachweistyp are not handled by the metadata loop, so their
            ' columns are only the ones added by hand after it.
            .AddContextChoiseTableItem("tblHerkunft")
            .AddContextChoiseTableItem("tblNachweistyp")

            ' The bound of four matches the four Case branches, so adding a table needs both a
            ' higher bound and a matching Case.
            For I As Integer = 1 To 4

                ' Hier wird je Tabelle eine TableClass eingebunden, um die Feldnamen einlesen zu können
                Dim thisTable As clsTable
                Dim TableEnum As clsTables.eTables

                ' The loop index maps to a table as follows: 1 to tblArten, 2 to tblBeobachter, 3
                ' to tblDaten and 4 to tblDetails. The choice items are keyed by
                ' thisTable.TableName, the same kind of name passed to AddContextChoiseTableItem
                ' above.
                Select Case I
                    Case 1
                        TableEnum = clsTables.eTables.tblArten
                    Case 2
                        TableEnum = clsTables.eTables.tblBeobachter
                    Case 3
                        TableEnum = clsTables.eTables.tblDaten
                    Case 4
                        TableEnum = clsTables.eTables.tblDetails
                End Select

                ' A new clsTable is built in each pass from the enum value; only its TableName and
                ' Fields are used.
                thisTable = New clsTable(TableEnum)
                ' Hier wird je Tabelle eine Liste der Felder erstellt, die auch im Filter verfügbar sind
                For J As Integer = 0 To thisTable.Fields.Count - 1
                    ' Only fields flagged SQLField are offered. For example, a table with 12
                    ' fields of which 9 are flagged yields 9 choice entries.
                    If thisTable.Fields.Field(J).SQLField = True Then
                        ' Each field is registered as the Column type with an empty description,
                        ' unlike the commands at the end, which carry a help text.
                        .AddContextChoiseItem(thisTable.TableName, thisTable.Fields.Field(J).FieldName, NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
                    End If
                Next
            Next

            ' Es folgen die wichtigstend Felder, welche in der Hauptabfrage direkt abgerufen werden
            .AddContextChoiseItem("tblBeobachter", "GUID_Beobachter", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblBeobachter", "Beobachter", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblBeobachter", "Vorname", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblBeobachter", "Nachname", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblBeobachter", "PLZ", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblBeobachter", "Ort", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblBeobachter", "Strasse", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblBeobachter", "Institution", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblBeobachter", "Bemerkung", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblBeobachter", "ID_Personentyp", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")

            ' All of tblHerkunft's entries come from these ten calls.
            .AddContextChoiseItem("tblHerkunft", "GUID_Herkunft", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblHerkunft", "Herkunft", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblHerkunft", "Kontakt", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblHerkunft", "Erfassungstyp", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblHerkunft", "Artengruppe", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblHerkunft", "Vollstaendigkeit", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblHerkunft", "Erfassungsmethodik", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblHerkunft", "Erfassungszeitraum", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblHerkunft", "Anzahl", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            .AddContextChoiseItem("tblHerkunft", "Bemerkung", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")

            .AddContextChoiseItem("tblNachweistyp", "ID_Nachweistyp", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "")
            ' Nachweistyp is the only hand-added column that has a description; every other column
            ' passes an empty string.
            .AddContextChoiseItem("tblNachweistyp", "Nachweistyp", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.Column, "Nachweistypen, Fangmethoden")

            ' Und abschließend die Query-Commands
            .AddContextChoiseItem("cmd", "ShowTables", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.QueryCommand, "Listet alle Tabellen in der Datenbank auf.")
            ' The commands are grouped under the key "cmd" and use the QueryCommand type.
            ' <TabellenName> in the name is a placeholder for the table.
            .AddContextChoiseItem("cmd", "ShowTable(<TabellenName>)", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.QueryCommand, "Zeigt die Feldstruktur einer Tabelle an.")
            ' According to its help text, ShowData returns at most the first 1,000 rows of the
            ' named table.
            .AddContextChoiseItem("cmd", "ShowData(<TabellenName>)", NORNERIO.Standard.Controls.FilterBar.eContextChoiseType.QueryCommand, "Zeigt die ersten 1.000 Datensätze einer Tabelle an.")



        End With

        ' The flag is set only after every registration has run. If any call above throws, the
        ' flag stays False, and the next call starts again from the top and registers the earlier
        ' entries a second time.
        _IsInitEditControl = True

    End Sub


End Class
