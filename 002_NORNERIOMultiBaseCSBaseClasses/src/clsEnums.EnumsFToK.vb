' Declares the enumerations nested in clsEnums that give fixed integer codes their names: FFH
' input data types, sex, filter targets, ring-find types, help topics, yes/no choices, import
' sources and field kinds, accuracy levels, analysis tools, geographic groups and connection
' state. None of them holds behaviour or shared state, and nothing here calls anything else. Each
' enum simply maps a name to an Integer, and many members carry a System.ComponentModel
' Description attribute with German display text, which callers can read through reflection or
' TypeDescriptor. Because Option Strict is on, any stored integer must be cast explicitly into
' these types. Several enums skip numbers, start above zero or repeat a value, so a cast can
' produce an undefined member or a name that is ambiguous.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.Tables.BaseData
Imports NORNERIO.Standard.Enums
Imports NORNERIO.Standard.PAS

''' <summary>
''' File contains all enums used in the Windows application
''' </summary>
''' <remarks></remarks>
Partial Public Class clsEnums
    ''' <summary>
    ''' The values run without a gap from 1 to 26, and each member's Description names its value
    ''' kind and whether a rating goes with it. Because the enum has no member for 0, an unassigned
    ''' eFFHDataType variable holds a value that Enum.IsDefined rejects.
    ''' </summary>
    Enum eFFHDataType
        ''' <summary>
        ''' Codes 1 to 5 are the kinds where both a value and a rating are entered, and DT_Auswahl
        ''' (4) is a pick of a rating alone. The layout of the later blocks is built from this
        ''' order.
        ''' </summary>
        <System.ComponentModel.Description("Zahl (Integer, Wert und Bewertung)")> DT_Integer = 1
        <System.ComponentModel.Description("Zahl (Double, Wert und Bewertung)")> DT_Double = 2
        <System.ComponentModel.Description("Prozent (Wert und Bewertung)")> DT_Prozent = 3
        <System.ComponentModel.Description("Auswahl einer Bewertung")> DT_Auswahl = 4
        <System.ComponentModel.Description("Text (Wert und Bewertung)")> DT_Text = 5
        ''' <summary>
        ''' Codes 6 to 17 are the "Zusatzinfo" kinds, laid out in triples of plain, _UG and _TG. The
        ''' _UG variant is always the base plus 1 and the _TG variant the base plus 2, so text is
        ''' 6/7/8.
        ''' </summary>
        <System.ComponentModel.Description("Zusatzinfo (Text)")> DT_Zusatzinfo = 6
        <System.ComponentModel.Description("Zusatzinfo (Text, nur UG)")> DT_Zusatzinfo_UG = 7
        <System.ComponentModel.Description("Zusatzinfo (Text, nur TG)")> DT_Zusatzinfo_TG = 8

        ''' <summary>
        ''' The integer triple continues the pattern at 9/10/11. The double triple follows at
        ''' 12/13/14, so for example DT_Zusatzinfo_Double_TG is 12 + 2 = 14, and percent follows at
        ''' 15/16/17.
        ''' </summary>
        <System.ComponentModel.Description("Zusatzinfo (Integer)")> DT_Zusatzinfo_Integer = 9
        <System.ComponentModel.Description("Zusatzinfo (Integer, nur UG)")> DT_Zusatzinfo_Integer_UG = 10
        <System.ComponentModel.Description("Zusatzinfo (Integer, nur TG)")> DT_Zusatzinfo_Integer_TG = 11

        <System.ComponentModel.Description("Zusatzinfo (Double)")> DT_Zusatzinfo_Double = 12
        <System.ComponentModel.Description("Zusatzinfo (Double, nur UG)")> DT_Zusatzinfo_Double_UG = 13
        <System.ComponentModel.Description("Zusatzinfo (Double, nur TG)")> DT_Zusatzinfo_Double_TG = 14

        <System.ComponentModel.Description("Zusatzinfo (Prozent)")> DT_Zusatzinfo_Prozent = 15
        <System.ComponentModel.Description("Zusatzinfo (Prozent, nur UG)")> DT_Zusatzinfo_Prozent_UG = 16
        <System.ComponentModel.Description("Zusatzinfo (Prozent, nur TG)")> DT_Zusatzinfo_Prozent_TG = 17

        ''' <summary>
        ''' Codes 18 to 21 repeat the value-only forms of codes 1, 2, 3 and 5 in that order.
        ''' DT_Auswahl has no counterpart here, so DT_Integer 1 maps to 18 and DT_Text 5 maps to 21,
        ''' an offset that is not constant.
        ''' </summary>
        <System.ComponentModel.Description("Zahl (Integer, nur Wert, keine Bewertung)")> DT_Integer_ohne_Bewertung = 18
        <System.ComponentModel.Description("Zahl (Double, nur Wert, keine Bewertung)")> DT_Double_ohne_Bewertung = 19
        <System.ComponentModel.Description("Prozent (nur Wert, keine Bewertung)")> DT_Prozent_ohne_Bewertung = 20
        <System.ComponentModel.Description("Text (nur Wert, keine Bewertung)")> DT_Text_ohne_Bewertung = 21

        ''' <summary>
        ''' This code stands alone between the value-only block and the value-optional block and
        ''' describes a field that takes no input.
        ''' </summary>
        <System.ComponentModel.Description("Keine Eingabe")> DT_Keine_Eingabe = 22

        ''' <summary>
        ''' Codes 23 to 26 again follow the Integer, Double, Prozent, Text order, this time with the
        ''' value optional and the rating kept. DT_Integer_Wert_Optional is therefore 23, and
        ''' DT_Text_Wert_Optional is 26.
        ''' </summary>
        <System.ComponentModel.Description("Zahl (Integer, Wert optional, Bewertung)")> DT_Integer_Wert_Optional = 23
        <System.ComponentModel.Description("Zahl (Double, Wert optional, Bewertung)")> DT_Double_Wert_Optional = 24
        <System.ComponentModel.Description("Prozent (Wert optional, Bewertung)")> DT_Prozent_Wert_Optional = 25
        <System.ComponentModel.Description("Text (Wert optional, Bewertung)")> DT_Text_Wert_Optional = 26
    End Enum
    ''' <summary>
    ''' The values start at 1 and no member is 0, so a default-initialised field is outside the
    ''' defined set, and Unbekannt (3) has to be assigned explicitly.
    ''' </summary>
    Enum eGeschlecht
        <System.ComponentModel.Description("männlich")> Maennlich = 1
        <System.ComponentModel.Description("weiblich")> Weiblich = 2
        <System.ComponentModel.Description("unbekannt")> Unbekannt = 3
    End Enum
    ''' <summary>
    ''' The six codes from 1 to 6 are contiguous and carry no Description attributes, so the member
    ''' names themselves are the only labels available.
    ''' </summary>
    Enum eFilterEntity
        OrteUndGebiete = 1
        Beobachtungen = 2
        Arten = 3
        BatBase = 4
        BirdBase = 5
        Beobachter = 6
    End Enum

    ''' <summary>
    ''' The members are declared out of numeric order. By value, Beringung is 540, Umberingung 541,
    ''' Wiederfund 542, Fund_Ablesung 543, Totfund 544 and Berichtigung 545, so any sorting or range
    ''' checks must use the numbers rather than the declaration order.
    ''' </summary>
    Enum eFundTyp
        Beringung = 540
        Wiederfund = 542
        Umberingung = 541
        ''' <summary>
        ''' Because Unbekannt is 0, it is the value a new eFundTyp variable holds, and it is what
        ''' any unassigned field reads as.
        ''' </summary>
        Unbekannt = 0
        Fund_Ablesung = 543
        Totfund = 544
        Berichtigung = 545
    End Enum

    ''' <summary>
    ''' Each member pairs a topic name with a number. The members are listed roughly alphabetically
    ''' while their numbers are scattered between 1 and 402 with many gaps, so the numeric order
    ''' tells nothing about the topic order. Some numbers are shared by two names.
    ''' </summary>
    Enum eHelpContext
        Aenderungsschutz_Allgemein = 103
        Allgemeines = 1
        ''' <summary>
        ''' Index shares the value 1 with Allgemeines, so both names convert to the same integer and
        ''' Select Case cannot tell them apart. Which of the two names ToString returns for 1 is not
        ''' guaranteed.
        ''' </summary>
        Index = 1
        Allgemeines_Copyright = 5
        Allgemeines_Editionsuebersicht = 137
        Allgemeines_Funktionen = 2
        Allgemeines_Hilfe = 190
        Allgemeines_Lizenzbedingungen_MultiBaseCS_Home = 334
        Allgemeines_Lizenzbedingungen_MultiBaseCS_Professional = 335
        Allgemeines_Lizenzbedingungen_MultiBaseCS_Server = 336
        Allgemeines_Systemvoraussetzungen = 3
        Anwendung_Datenbank_komprimieren = 20
        Anwendung_Explorer = 201
        Anwendung_Modulauswahl = 228
        Anwendung_Schreibschutz = 21
        Anwendung_Uebersicht = 10
        Anwendung_Tastaturbefehle = 272
        Auswertung_Allgemein = 41
        BatBase_Abfragemanager = 101
        BatBase_Allgemein = 114
        BatBase_Auswertung = 112
        BatBase_Berechnungen = 115
        BatBase_Beringung_erfassen = 116
        BatBase_Beringungsorte = 130
        BatBase_Datenaustausch_Fledermausmarkierungszentrale = 117
        BatBase_Eingabehilfen = 118
        BatBase_Erste_Schritte = 119
        BatBase_Exporthinweise_Beringer = 152
        BatBase_Exporthinweise_Beringer_Professional = 153
        BatBase_Flugstrecke_anzeigen = 120
        BatBase_Importhinweise_Beringer = 194
        BatBase_Importhinweise_Beringer_Professional = 195
        BatBase_Importhinweise_Beringungszentrale = 196
        BatBase_Literaturzitate = 122
        BatBase_SQL_Abfragen = 123
        BatBase_Wiederfund_erfassen = 124
        Benutzerverwaltung = 33
        BirdBase_Allgemein = 108
        BirdBase_Briefdruck = 287
        BirdBase_Regionen = 227
        BirdBase_SQL_Abfragen = 154
        BirdBase_Stammdaten_Beringer_und_Finder = 246
        BirdBase_Stammdaten_Briefe = 254
        BirdBase_Stammdaten_EWF_Gruppen = 270
        BirdBase_Stammdaten_Ringliste_anzeigen = 282
        BirdBase_Stammdaten_Ringverwaltung_Ringe_anlegen = 285
        BirdBase_Stammdaten_Ringverwaltung_Ringserien = 286
        Browser_Allgemein = 134
        Bundeslandnummern = 288
        Eingabe = 157
        Eingabe_ArcReader_Kartenanzeige = 106
        Eingabe_Artenauswahlliste_aendern = 107
        Eingabe_Assistent_Fundpunktverortung = 110
        Eingabe_Beobachtung_duplizieren = 17
        Eingabe_Beobachtung_erfassen = 14
        Eingabe_Beobachtung_loeschen = 18
        Eingabe_Fundpunktverortung = 12
        Eingabe_Fundpunktvorschau = 13
        Eingabe_ID_Suche = 26
        Eingabe_Kategorie_aendern = 16
        Eingabe_Koordinatensystem_einstellen = 223
        Eingabe_Lesezeichen = 27
        Eingabe_Referenzsysteme = 263
        Eingabe_Region = 264
        Eingabe_Zusatzfelder = 67
        Eingabe_Zusatzfelder_Benutzerdefinierte_Information_erfassen = 68
        ''' <summary>
        ''' Einstieg and Verwenden_von_MultiBaseCS both equal 351, so either name yields the same
        ''' number, and converting 351 back to a name can return either one.
        ''' </summary>
        Einstieg = 351
        Entwicklerinformationen = 159
        Erweiterungen_Alle_Beobachtungen = 104
        Erweiterungen_Allgemein = 141
        Erweiterungen_Biber = 132
        Erweiterungen_Fischartenkataster = 178
        Erweiterungen_Fledermaeuse = 179
        Erweiterungen_Gewoelle = 185
        Erweiterungen_Grossvoegel = 188
        Erweiterungen_Haselmaeuse = 189
        Erweiterungen_Wolf = 280
        Etikettendruck_Allgemein = 192
        Export_Auswertungsdatenbank_BatBase = 144
        Export_Bewegungsdaten = 352
        Export_CSV_Datei_BatBase = 354
        Export_Darwin_Core = 401
        Export_FloraMV = 147
        Export_FlorWin = 148
        Export_GML_Datei = 82
        Export_KML_Datei = 83
        Export_Mark_Datei_BatBase = 145
        Export_Microsoft_Access = 355
        Export_Microsoft_Excel = 151
        Export_MultiBaseCS_Datenbank = 39
        Export_MultiBaseCS_Online_Speicher = 150
        Export_Ornitho_XML = 149
        ''' <summary>
        ''' Export_Ornitho has the same value, 352, as Export_Bewegungsdaten, so the two names
        ''' cannot be told apart once they are converted to an integer.
        ''' </summary>
        Export_Ornitho = 352
        Export_Raster_Shape_Datei = 51
        Export_Shape_Datei = 32
        Export_Shape_Datei_BatBase = 146
        Export_WerBeo = 353
        Export_XML_Datei = 84
        Exportfunktionen = 160
        FAQ_Fragen_und_Antworten = 170
        FFH_Monitoring_Allgemein = 176
        FFH_Monitoring_Einfuehrung = 358
        FFH_Monitoring_Auflistung_Monitoring_Merkmale = 356
        FFH_Monitoring_Auswertungen = 113
        FFH_Monitoring_Beobachtung_hinzufuegen = 126
        FFH_Monitoring_Beobachtungen_anzeigen = 127
        FFH_Monitoring_Bewertungen_eingeben = 284
        FFH_Monitoring_Bewertungen_exportieren = 357
        FFH_Monitoring_Zusammenfassung = 283
        FFH_Monitoring_FAQ = 359
        FFH_Monitoring_Ort_einrichten = 229
        Hilfe_bei_Installationsproblem = 291
        Gruppenbeobachtung = 77
        Import_Access = 102
        Import_Bewegungsdaten = 292
        Import_Bilder = 133
        Import_Darwin_Core = 402
        Import_Excel_Beobachtungen = 142
        Import_FFH_Bewertungen_Datenbank = 361
        Import_FloraMV = 180
        Import_FlorWin = 181
        Import_InsectIS = 198
        Import_InsektenSachsen = 344
        Import_MultiBaseCS_Austauschformat_konvertieren = 237
        Import_MultiBaseCS_Datenbank = 40
        Import_MultiBaseCS_Online_Speicher = 193
        Import_MykIS = 238
        Import_Natis = 239
        Import_Naturgucker = 173
        Import_Ornitho = 248
        Import_Referenzlisten_Update = 262
        Import_Universal = 290
        Import_WerBeo = 348
        Import_WinArt = 279
        Importfunktionen = 323
        Impressum = 362
        Internetadressen = 364
        Installation = 326
        Installation_Datenbankkomponente = 199
        Installation_Einrichten_Lizenzverwaltung = 49
        Installation_Hilfe_bei_Installationsproblemen = 191
        Installation_Konfiguration_AdminKonfiguration = 327
        Installation_Konfiguration_INI_Datei = 219
        Installation_Lizenzdatenbank = 202
        Installation_Lizenz_umziehen = 363
        Installation_MultiBaseCS_Home = 203
        Installation_MultiBaseCS_Professional = 204
        Installation_MultiBaseCS_Server = 205
        Installation_MultiBaseCS_Server_Vorbereitung = 206
        Installation_Produktaktivierung = 9
        Installation_Vorbereitung_Home = 207
        Installation_Vorbereitung_Professional = 208
        Installation_Windows_8_old = 330
        Karte_Allgemein = 213
        Karte_Anzahlkarten = 105
        Karte_dateibasierte_Karten = 138
        Karte_exportieren = 215
        Karte_Fundpunktkarten = 69
        Karte_Rasterkarten = 70
        Karte_Zeitraumkarten = 281
        Kategorie_aendern = 131
        Kartenexport = 169
        KML_Datei_importieren = 295
        Knigge_Artspezialisten = 296
        Liste = 333
        Liste_Beobachtungen_bearbeiten = 128
        Liste_BirdBase = 299
        Liste_BirdBase_Filter = 300
        Liste_drucken = 224
        Liste_Duplikatsuche = 64
        Liste_Filterassistent = 301
        Liste_Filterassistent_BatBase = 302
        Liste_Filterassistent_BirdBase = 303
        Liste_Filterbereich = 304
        Liste_Filterzeile = 24
        Liste_Home = 225
        Liste_Kontextmenu_und_Funktionen = 25
        Liste_Listenbegrenzung = 22
        Liste_Listenspalten = 23
        Liste_Ortssuche = 255
        Liste_Professional_Server = 226
        Liste_RaeumlicherFilter = 121
        Liste_Spezielle_Filter = 29
        Liste_SQL_Beispiele = 269
        Liste_SQL_Statements = 71
        Liste_SQL_Syntaxhilfe = 79
        Literaturzitat_hinzufgen = 305
        MultiBaseCS_Cloud_Allgemein = 230
        MultiBaseCS_Cloud_Benutzergruppen = 366
        MultiBaseCS_Cloud_Beobachtungen_synchronisieren = 129
        MultiBaseCS_Cloud_Beobachtungsdaten_eingeben = 125
        MultiBaseCS_Cloud_einrichten = 231
        MultiBaseCS_Cloud_Interneteingabe = 212
        MultiBaseCS_Cloud_Kennwort_vergessen = 136
        MultiBaseCS_Cloud_Service_Konfiguration_Dienstkonto = 234
        MultiBaseCS_Cloud_Service_Konfiguration = 235
        MultiBaseCS_Cloud_Service_Tipps_zur_Fehlersuche = 273
        MultiBaseCS_Cloud_Service_Vorbereitung = 236
        MultiBaseCS_Datenbank_importieren_old = 337
        MultiBaseCS_Mobile = 338
        MultiBaseCS_Mobile_Einstellungen = 339
        MultiBaseCS_Mobile_Favoriten = 340
        MultiBaseCS_Mobile_Neue_Beobachtung = 341
        MultiBaseCS_Mobile_Sammelkorb = 342
        MultiBaseCS_Mobile_Weitere_Beobachtungstypen = 343
        MultiBaseCS_Service_Datenpflege = 385
        MultiBaseCS_Service = 370
        MultiBaseCS_Service_Basis_Konfiguration = 383
        MultiBaseCS_Service_Benutzer_SQL = 384
        MultiBaseCS_Service_BirdBase = 309
        MultiBaseCS_Service_BirdBase_Datenpflege = 310
        MultiBaseCS_Service_Datensicherung = 386
        MultiBaseCS_Service_Datentransfer_Beobachtungen = 387
        MultiBaseCS_Service_Datentransfer_Transponierte_Orte = 388
        MultiBaseCS_Service_Fehlercodes = 390
        MultiBaseCS_Service_Export_Werbeo = 389
        MultiBaseCS_Service_Fehlersuche_Synchronisation = 391
        MultiBaseCS_Service_Geofeatures = 392
        MultiBaseCS_Service_Import_Werbeo = 393
        MultiBaseCS_Service_Lokale_Datenbanken = 394
        MultiBaseCS_Service_MultiBaseCS_Cloud = 395
        MultiBaseCS_Service_Protokoll = 396
        MultiBaseCS_Service_Proxy_Einstellungen = 397
        MultiBaseCS_Service_Regionen = 398
        MultiBaseCS_starten = 166
        Optionen_Aktionen = 241
        Optionen_Allgemein = 247
        Optionen_Allgemeine_Einstellungen = 42
        Optionen_Ansicht = 43
        Optionen_BatBase = 242
        Optionen_Benutzerverwaltung = 45
        Optionen_BirdBase = 312
        Optionen_Datenbankbenutzer = 62
        Optionen_Erweiterungen = 243
        Optionen_Fundpunktverortung = 44
        Optionen_Kartenansicht = 76
        Optionen_Kartenexport = 216
        Optionen_Lizenzinformationen = 47
        Optionen_Pflichtfelder = 313
        Optionen_Proxy_Einstellungen = 244
        Optionen_Sichtbarkeit_Eingabefelder = 245
        Optionen_Sichtbarkeit_Gruppeneingabe = 314
        Oracle_11g_Express_Edition = 315
        Oracle_Fehlersuche = 155
        Oracle_Installation_Oracle = 293
        Oracle_Installation_Oracle_Data_Access_Components = 294
        Oracle_Konfiguration_der_Oracle_Datenbank = 297
        Oracle_Konfiguration_des_Listeners = 298
        Oracle_Verbindung_mit_der_Oracle_Datenbank = 324
        Ort_anlegen_bearbeiten = 249
        Orte_Allgemein = 253
        Orte_Excel_Import = 143
        Orte_exportieren = 250
        Orte_filtern = 251
        Orte_GPX_Import = 187
        Orte_Gruppe_anlegen = 252
        Orte_Kontextmenu = 183
        Orte_Kontextmenu_Home = 184
        Orte_Shape_Import = 266
        Referenzlistenpflege_Allgemein = 217
        Referenzlistenpflege_Artspezialisten = 373
        Referenzlistenpflege_einrichten = 316
        Referenzlistenpflege_Ordneroptionen = 317
        Referenzlistenpflege_Verwendung = 318
        Referenzlistenpflege_Zugang = 319
        Ringbestand_anzeigen = 320
        Ringverwaltung = 345
        SQL_Server_Datenbanksicherung = 346
        SQL_Server_Einrichten_SQL_Server_DB_1 = 140
        SQL_Server_Einrichten_SQL_Server_DB_2 = 8
        SQL_Server_Installation = 200
        SQL_Server_Konfiguration_Firewall = 218
        SQL_Server_Konfiguration_Nutzerrechte_Domain = 220
        SQL_Server_Konfiguration_Nutzerrechte_ohne_Domain = 221
        SQL_Server_Konfiguration_SQL_Nutzerrechte = 222
        SQL_Server_MultiBaseCS_Datenbank_anlegen = 161
        SQL_Server_Netzwerkkonfiguration = 240
        SQL_Server_Sicherung_Datenbank = 268
        SQL_Server_Sicherung_Datenbank_per_Dienst = 321
        SQL_Server_Sicherung_Datensicherung_wiederherstellen = 135
        SQL_Server_Sicherung_manuell = 19
        Stammdaten = 347
        Stammdaten_Allgemein = 36
        Stammdaten_Artensteckbrief = 109
        Stammdaten_Artspezialisten_old = 156
        Stammdaten_Beobachter_und_Herkunft = 72
        Stammdaten_Filter_Artensteckbrief = 177
        Stammdaten_Literatur = 271
        Stammdaten_Merkmale = 61
        Stammdaten_Pflege_der_Referenzlisten = 37
        Such_und_Filterfunktionen = 349
        Übersicht_Anwendung_old = 158
        Verwenden_von_MultiBaseCS = 351
        Webservice_Allgemein = 325
        Webservice_CreateSupport_V4 = 289
        Webservice_MBCS_Cloud_Extern = 306
        Webservice_MBCS_Referenz_Extern = 307
        WebTileKarte_Allgemein = 275
        WebTileKarte_Kontextmenu = 276
        WebTileKarte_Layer_Eigenschaften = 277
        Werkzeuge_Dienstprogramme = 278
        WMS_Dienst = 350
        ''' <summary>
        ''' The members from here to the end are not in alphabetical order and their numbers are not
        ''' ascending, so a new topic has to be checked against every existing value to avoid a
        ''' collision.
        ''' </summary>
        QGis = 371
        Orte_FFH_Arbeitskarten_erstellen = 372
        Stammdaten_WMS_Dienste = 374
        MultiBaseCS_Mobile_Installation = 368
        MultiBaseCS_Mobile_PWA = 369
        MultiBaseCS_MapServer = 367
        MultiBaseCS_API = 365
        Video = 376
        Video_Installation_MultiBaseCS = 380
        Video_FFH_Bewertungen_eingeben = 377
        Video_FFH_Datenbank_einrichten = 378
        Video_FFH_Gebietskulisse_anpassen = 379
    End Enum

    ''' <summary>
    ''' This single-member enum defines only Ja as 1. Any other integer, including the default 0,
    ''' has no name.
    ''' </summary>
    Enum eJa
        <System.ComponentModel.Description("Ja")> Ja = 1
    End Enum
    ''' <summary>
    ''' Here Nein is 2 rather than 0, so this enum cannot be converted to and from Boolean directly,
    ''' and a default value of 0 matches neither member.
    ''' </summary>
    Enum eJaNeinOhneNull
        <System.ComponentModel.Description("Ja")> Ja = 1
        <System.ComponentModel.Description("Nein")> Nein = 2
    End Enum

    ''' <summary>
    ''' Nein is 0 and Ja is 1, so CBool works in the enum-to-Boolean direction. The reverse does not
    ''' work directly: in VB, CInt(True) is -1, which is not a member, so mapping from a Boolean
    ''' needs an explicit If rather than a cast.
    ''' </summary>
    Enum eJaNein
        <System.ComponentModel.Description("Ja")> Ja = 1
        <System.ComponentModel.Description("Nein")> Nein = 0
    End Enum

    ''' <summary>
    ''' The codes 1 and 2 name the "or" and "and" ways of combining conditions. Neither member is 0,
    ''' so the default value is undefined.
    ''' </summary>
    Enum eJoinMode
        Oder = 1
        Und = 2
    End Enum

    ''' <summary>
    ''' Codes 1 to 4 are the overall-assessment groups and codes 5 to 7 are additional-information
    ''' groups. The first three line up by value with eFFHKBSGruppe, so a numeric cast from 1, 2 or
    ''' 3 lands on the matching name in both enums.
    ''' </summary>
    Enum eKBSGruppe
        Gesamtbewertung_Zustand_Population = 1
        Gesamtbewertung_Zustand_Habitat = 2
        ''' <summary>
        ''' This identifier uses the letter ä, whereas the other enums spell the same word with ae.
        ''' Member names must be matched exactly, for example in Enum.Parse or when persisted as
        ''' text.
        ''' </summary>
        Gesamtbewertung_Beeinträchtigungen = 3
        Gesamtbewertung_Jahr = 4
        ''' <summary>
        ''' The additional-information groups begin at 5, so a test for value &gt;= 5 separates them
        ''' from the overall assessment groups that come before them.
        ''' </summary>
        Zusatzinfo_Begang = 5
        Zusatzinfo_Habitat_Flaeche = 6
        Zusatzinfo_Bemerkungen = 7
    End Enum

    ''' <summary>
    ''' This enum has the three groups 1 to 3 with Descriptions. Beeintraechtigungen is 3 here, just
    ''' as it is in eFFHKBSGruppe and eKBSGruppe.
    ''' </summary>
    Enum eFFHKBSLRTGruppe
        <System.ComponentModel.Description("Habitatstrukturen")> Habitatstrukturen = 1
        <System.ComponentModel.Description("Arteninventar")> Arteninventar = 2
        <System.ComponentModel.Description("Beeinträchtigungen")> Beeintraechtigungen = 3
    End Enum

    ''' <summary>
    ''' This enum has the three groups 1 to 3, plus kein, which is 0.
    ''' </summary>
    Enum eFFHKBSGruppe
        <System.ComponentModel.Description("Zustand der Population")> ZustandDerPopulation = 1
        <System.ComponentModel.Description("Habitatqualität")> Habitatqualitaet = 2
        <System.ComponentModel.Description("Beeinträchtigungen")> Beeintraechtigungen = 3
        ''' <summary>
        ''' Because kein is 0, it is the default value, so an unassigned eFFHKBSGruppe reads as "no
        ''' group" instead of an undefined value.
        ''' </summary>
        kein = 0
    End Enum

    ''' <summary>
    ''' The codes run from 1 to 45, with no member for 8 or 13 and none for 0. Casting one of those
    ''' numbers gives a value without a name or Description, and Enum.IsDefined returns False for
    ''' it.
    ''' </summary>
    Enum eImportTypes
        <System.ComponentModel.Description("XML, Ornitho.de")> XML_Ornitho = 1
        <System.ComponentModel.Description("XML, Florwin")> XML_FlorWin = 2
        <System.ComponentModel.Description("MBFiles")> MBFiles = 3
        <System.ComponentModel.Description("Shape-Datei / Geo-Package, Orte und Gebiete")> Shape_Orte = 4
        <System.ComponentModel.Description("XML, FloraMV")> XML_FloraMV = 5
        <System.ComponentModel.Description("Excel, Beobachtungen")> Excel_Beobachtungen = 6
        <System.ComponentModel.Description("Excel, Orte")> Excel_Orte = 7
        <System.ComponentModel.Description("Fischartenkataster")> FischartenKataster = 9
        <System.ComponentModel.Description("Excel, BatBase")> Excel_BatBase = 10
        <System.ComponentModel.Description("MultiBaseCS")> MBCS_File = 11
        <System.ComponentModel.Description("Online-Storage")> MBCS_Online = 12
        <System.ComponentModel.Description("Bilder")> Images = 14
        <System.ComponentModel.Description("Access-Datenbank")> MDB_Beobachtungen = 15
        <System.ComponentModel.Description("Referenzlistenupdate")> MBREF_Referenzlistenupdate = 16
        <System.ComponentModel.Description("WinArt")> WinArt = 17
        <System.ComponentModel.Description("Insectis")> Insectis = 18
        <System.ComponentModel.Description("BirdBase, SDF-Datei")> BirdBaseSDF = 19
        <System.ComponentModel.Description("MultiBaseCS, UDL-Datei")> MBCS_UDL = 20
        <System.ComponentModel.Description("MultiBaseCS Datenkonverter (34u GmbH)")> MBCS_Datenkonverter = 21
        <System.ComponentModel.Description("BirdBase, Online-Eingabe")> BirdBaseOnline = 22
        <System.ComponentModel.Description("BirdBase, Euring-Datei")> BirdBaseEuring = 23
        <System.ComponentModel.Description("Webservice, Naturgucker")> REST_Naturgucker = 24
        <System.ComponentModel.Description("Webservice, Ornitho")> REST_Ornitho = 25
        <System.ComponentModel.Description("BirdBase, ICora.de")> BirdBaseICora = 26
        <System.ComponentModel.Description("BirdBase, Geese.org")> BirdBaseGeese = 27
        <System.ComponentModel.Description("Tabelle")> Tables = 28
        <System.ComponentModel.Description("Universalimport, Beobachtungen")> FILE_Beobachtungen = 29
        <System.ComponentModel.Description("BirdBase, Schwarzkopfmöwen")> BirdBaseLarus = 30
        <System.ComponentModel.Description("Webservice, Insekten-Portale")> REST_InSax = 31
        <System.ComponentModel.Description("Webservice, MultiBaseCS-Cloud")> MBCS_Cloud = 32
        <System.ComponentModel.Description("Webservice, Werbeo")> REST_Werbeo = 33
        <System.ComponentModel.Description("BirdBase, Möwendaten Dr.Muster")> BirdBaseLarusKlein = 34
        <System.ComponentModel.Description("XML, FFH-Monitoring")> XML_FFH_Monitoring = 35
        <System.ComponentModel.Description("FFH-Monitoring (MDB)")> FFH_Monitoring_MDB = 36
        <System.ComponentModel.Description("BirdBase, Lachmöwen")> BirdBaseLarusRidibundus = 37
        <System.ComponentModel.Description("BirdBase, Mandarinenten")> BirdBaseAixGalericulata = 38
        <System.ComponentModel.Description("BirdBase, Großtrappen")> BirdBaseOtisTarda = 39
        <System.ComponentModel.Description("Webservice, Artenfinder")> REST_Artenfinder = 40
        <System.ComponentModel.Description("BirdBase, Zwergseeschwalben")> BirdBaseZwergseeschwalbe = 41
        <System.ComponentModel.Description("Biofliege")> Biofliege = 42
        <System.ComponentModel.Description("Darwin Core-Archiv")> DarwinCore = 43
        <System.ComponentModel.Description("MultiBaseCS (Files, Bulk)")> MBCS_Files = 44
        ''' <summary>
        ''' This identifier contains ß, so code that looks up the member by name must use exactly
        ''' this spelling.
        ''' </summary>
        <System.ComponentModel.Description("BirdBase, Buntfußsturmschwalben")> BirdBaseBuntfußsturmschwalben = 45
    End Enum

    ''' <summary>
    ''' There are two codes, 1 and 2, and nothing is defined at 0.
    ''' </summary>
    Enum eImport_Ornitho_Modus
        Webservice = 1
        XMLDatei = 2
    End Enum

    ''' <summary>
    ''' The codes 1 to 3 are contiguous, and the member name Datensätze contains an umlaut.
    ''' </summary>
    Enum eImport_WinArt_Modus
        Standard = 1
        SchleswigHolstein = 2
        Datensätze = 3
    End Enum

    ''' <summary>
    ''' The values fall into three bands. Data_ members are 1 to 9, Zusatz_ members are 10 to 12,
    ''' and Extended_ members are 21 to 29, with nothing between 13 and 20. A check such as value
    ''' &gt;= 21 therefore picks out exactly the Extended_ kinds, and no member is 0.
    ''' </summary>
    Enum eImportTargetFieldType
        ''' <summary>
        ''' Field is a standard boolean data field and only for data 
        ''' </summary>
        ''' <remarks></remarks>
        Data_Boolean = 1
        ''' <summary>
        ''' Field is a standard string data field and only for data 
        ''' </summary>
        ''' <remarks></remarks>
        Data_String = 2
        ''' <summary>
        ''' Field is a standard memo data field and only for data 
        ''' </summary>
        ''' <remarks></remarks>
        Data_Memo = 3
        ''' <summary>
        ''' Field is a standard integer data field and only for data 
        ''' </summary>
        ''' <remarks></remarks>
        Data_Integer = 4
        ''' <summary>
        ''' Field is a standard double data field and only for data 
        ''' </summary>
        ''' <remarks></remarks>
        Data_Double = 5
        ''' <summary>
        ''' Field is a standard datetime data field and only for data 
        ''' </summary>
        ''' <remarks></remarks>
        Data_Date = 6
        ''' <summary>
        ''' Field is a standard guid data field and only for data 
        ''' </summary>
        ''' <remarks></remarks>
        Data_GUID = 7
        ''' <summary>
        ''' Field works as reference or key
        ''' </summary>
        ''' <remarks></remarks>
        Data_With_Reference_ID = 8
        ''' <summary>
        ''' Field works as reference or key
        ''' </summary>
        ''' <remarks></remarks>
        Data_With_Reference_GUID = 9
        ''' <summary>
        ''' Field is a standard and additional user field for data 
        ''' </summary>
        ''' <remarks></remarks>
        Zusatz_UserField = 10
        ''' <summary>
        ''' Field is a standard and additional application field for data 
        ''' </summary>
        ''' <remarks></remarks>
        Zusatz_StandardField = 11
        ''' <summary>
        ''' Field is a standard and additional referenc lists field and workd like a key in a database
        ''' </summary>
        ''' <remarks></remarks>
        Zusatz_StandardField_With_Reference_ID = 12

        ''' <summary>
        ''' additional field for negative observation
        ''' </summary>
        ''' <remarks></remarks>
        Extended_Art_Negativnachweis = 21
        ''' <summary>
        ''' additional field for not recorded observation
        ''' </summary>
        ''' <remarks></remarks>
        Extended_Art_NichtKartiert = 22
        ''' <summary>
        ''' additional field for bird observations
        ''' </summary>
        ''' <remarks></remarks>
        Extended_Art = 23
        ''' <summary>
        ''' additional field for bird observations
        ''' </summary>
        ''' <remarks></remarks>
        Extended_Tag = 24
        ''' <summary>
        ''' additional field for bird observations
        ''' </summary>
        ''' <remarks></remarks>
        Extended_Uhrzeit = 25
        ''' <summary>
        ''' additional field for bird observations
        ''' </summary>
        ''' <remarks></remarks>
        Extended_Stunde = 26
        ''' <summary>
        ''' additional field for bird observations
        ''' </summary>
        ''' <remarks></remarks>
        Extended_Minute = 27

        ''' <summary>
        ''' additional field for group observations
        ''' </summary>
        ''' <remarks></remarks>
        Extended_Gruppenbeobachtung = 28
        ''' <summary>
        ''' additional fields for refrence and targetdatabase GUIDS
        ''' </summary>
        ''' <remarks></remarks>
        Extended_GUID_Daten = 29

    End Enum

    ''' <summary>
    ''' The members are declared out of numeric order. The values are 0 and 10 to 42, with 1 to 9
    ''' and 29 unused, and bewpraed = 0 is the default.
    ''' </summary>
    Enum eFischkatasterFields
        bewpraed = 0
        beeintr = 10
        bewuchs = 11
        struktur = 12
        umland = 13
        wasserstand = 14
        stroemung = 15
        linienfuehrung = 16
        oekowert = 17
        fliessgw = 26
        standgw = 27
        fischreg = 28
        Gewaessertyp = 30
        fangmethode = 31
        ''' <summary>
        ''' fg_elektro shares the value 32 with FangmethodeFanggeraetElektrobefischung, so the two
        ''' names are the same value once converted.
        ''' </summary>
        fg_elektro = 32
        betreff = 36
        erfasskat = 37
        bewirtart = 38
        fg_reuse = 39
        fg_stellnetz = 40
        fg_zugnetz = 41
        Fanggeraet = 42
        ''' <summary>
        ''' Values 18 to 25 are declared here after 42, which fills the block between oekowert (17)
        ''' and fliessgw (26).
        ''' </summary>
        Uferverbauung = 18
        Querverbauung = 19
        GewaesserstrukturMittlereGewaesserbreite = 20
        GewaesserstrukturMittlereGewaessertiefe = 21
        GewaesserstrukturWassertemperatur = 22
        GewaesserstrukturHoehenlage = 23
        GewaesserstrukturBemerkungHoehenlage = 24
        GewaesserstrukturLeitfaehigkeit = 25
        ''' <summary>
        ''' Value 32 is already used by fg_elektro, so converting 32 back to a name can return
        ''' either of the two.
        ''' </summary>
        FangmethodeFanggeraetElektrobefischung = 32
        FangmethodeEffektivBefischteGewaesserstrecke = 33
        FangmethodeEffektivBefischteGewaesserbreite = 34
        FangmethodeGeschaetzteFangquote = 35
    End Enum

    ''' <summary>
    ''' Keine_Angaben is 0, which makes it the default. The other values sit at 256 to 259, with
    ''' Bereich set apart at 319.
    ''' </summary>
    Enum eGenauigkeit_Anzahl
        Keine_Angaben = 0
        Genau = 256
        Minimum = 257
        Schaetzung = 258
        Maximum = 259
        ''' <summary>
        ''' Bereich does not follow 259, so a range check such as 256 to 259 would leave it out.
        ''' </summary>
        Bereich = 319
    End Enum

    ''' <summary>
    ''' The values run from 288 to 297, each one higher than the member before it in declaration
    ''' order. There is no member for 0, so a field that has never been set is undefined.
    ''' </summary>
    Enum eGenauigkeit_Datum
        GenauesDatum = 288
        DatumDerFundmeldung = 289
        Auf7TageGenau = 290
        Auf10TageGenau = 291
        Auf15TageGenau = 292
        Monatsgenau = 293
        Halbjahresgenau = 294
        Saisongenau = 295
        Jahresgenau = 296
        InnerhalbEinigerJahreOderUnbekannt = 297
    End Enum

    ''' <summary>
    ''' Codes 1 to 11 use the same member names as eFFHLRTAnalysisTool apart from the Art/LRT
    ''' prefix. The two enums differ from code 12 onward, so the same number can name different
    ''' tools in each.
    ''' </summary>
    Enum eFFHAnalysisTool
        Art_Jahr_Zeitraum = 1
        Bestandsentwicklung = 2
        Anzahl_UG_Flächen = 3
        Datenqualität = 4
        Datenausgabe = 5
        Doppelte_Bewertungen = 6
        Art_Jahr_Details = 7
        XML_Export_Errors = 8
        Sankey_Bewertungen = 9
        ABC_Auswertung = 10
        Bewertungsverlauf = 11
        ''' <summary>
        ''' Codes 12 to 14 exist only in this enum. In eFFHLRTAnalysisTool the same numbers name
        ''' other tools.
        ''' </summary>
        MASSNAHMENBEARBEITUNG = 12
        MASSNAHMENDOKUMENTATION = 13
        MASSNAHMENAUSWERTUNG = 14
    End Enum

    Enum eFFHLRTAnalysisTool
        LRT_Jahr_Zeitraum = 1
        Bestandsentwicklung = 2
        Anzahl_UG_Flächen = 3
        Datenqualität = 4
        Datenausgabe = 5
        Doppelte_Bewertungen = 6
        LRT_Jahr_Details = 7
        XML_Export_Errors = 8
        Sankey_Bewertungen = 9
        ABC_Auswertung = 10
        Bewertungsverlauf = 11
        ''' <summary>
        ''' Codes 12 to 15 exist only for LRT, and code 15 has no counterpart at all in
        ''' eFFHAnalysisTool.
        ''' </summary>
        LRTArtenListe = 12
        Trendaussage = 13
        Altdatenvergleich = 14
        TrendanalyseLRT = 15
    End Enum

    ''' <summary>
    ''' Codes 1, 2 and 5 share names with eFFHLRTSanKeyMode, while codes 3 and 4 refer to population
    ''' and habitat here.
    ''' </summary>
    Enum eFFHSanKeyMode
        Gesamtbewertung = 1
        Einzelbewertungen = 2
        Zustand_Population = 3
        Zustand_Habitat = 4
        Beeintraechtigungen = 5
    End Enum

    ''' <summary>
    ''' Codes 3 and 4 refer to habitat structures and species inventory here, unlike the population
    ''' and habitat meanings in eFFHSanKeyMode.
    ''' </summary>
    Enum eFFHLRTSanKeyMode
        Gesamtbewertung = 1
        Einzelbewertungen = 2
        Zustand_Habitatstrukturen = 3
        Zustand_Arteninventar = 4
        Beeintraechtigungen = 5
    End Enum
    ''' <summary>
    ''' Alle is 0, so it is the default when no mode has been assigned.
    ''' </summary>
    Enum eFFHMode
        Alle = 0
        FFHMonitoring = 1
        FFHManagement = 2
        N2000_SPA = 3
    End Enum
    ''' <summary>
    ''' The suffix and the value run in opposite directions. FFH_Zeitraum_n equals 1656 - n, so
    ''' FFH_Zeitraum_7 is 1656 - 7 = 1649 and FFH_Zeitraum_3 is 1653.
    ''' </summary>
    Enum eFFHPeriodEdit
        FFH_Zeitraum_7 = 1649
        FFH_Zeitraum_6 = 1650
        FFH_Zeitraum_5 = 1651
        FFH_Zeitraum_4 = 1652
        FFH_Zeitraum_3 = 1653
    End Enum

    ''' <summary>
    ''' The members are declared out of numeric order, covering 1660 to 1662. The values fall into
    ''' the gap between eGeographicItemGroup's 1659 and 1663, so the two enums never share a value.
    ''' </summary>
    Enum eGeographicItemGroupInSQL
        Administrativ = 1661
        Naturraum = 1660
        Andere = 1662
    End Enum

    ''' <summary>
    ''' The values are 854 to 862 with gaps, then 1658 to 1676 except 1660 to 1662. The members are
    ''' not declared in numeric order.
    ''' </summary>
    Enum eGeographicItemGroup
        Land = 855
        Provinz = 854
        Kreis = 856
        Gemeinde = 862
        BioGeoReg = 1659
        Naturraumeinheiten = 1658
        Bundesland = 1663
        Bezirk = 1664
        ''' <summary>
        ''' Landesgrenzen is defined as Land, so it equals 855. Both names therefore produce the
        ''' same number, and converting 855 back to a name can return either one.
        ''' </summary>
        Landesgrenzen = Land
        OrtsNetzKennzahl = 1665
        GeographicItemGroup_Verwaltung = 1666
        GeographicItemGroup_Politisch = 1667
        GeographicItemGroup_Verbandsorgane = 1668
        GeographicItemGroup_Culture = 1669
        GeographicItemGroup_Physical = 1670
        GeographicItemGroup_Weg = 1671
        GeographicItemGroup_Schutzgebiete = 1672
        NameThematischeKarte1 = 1673
        NameThematischeKarte2 = 1674
        NameThematischeKarte3 = 1675
        OrtOD = 1676
    End Enum

    ''' <summary>
    ''' The codes are 1 to 3, and alle is written in lower case, unlike the other members.
    ''' </summary>
    Enum eFFHExportType
        Arten = 1
        LRT = 2
        alle = 3
    End Enum

    ''' <summary>
    ''' The three codes 1 to 3 are contiguous, and none of them is 0.
    ''' </summary>
    Enum eFFHExportPDFType
        Erfassungsbogen = 1
        Zusammenfassung = 2
        BeobachterUndArt = 3
    End Enum

    ''' <summary>
    ''' The three codes 1 to 3 are contiguous, and none of them is 0.
    ''' </summary>
    Enum eInterfaceTableType
        KorrekturElemente = 1
        Beringer = 2
        File_CSV = 3
    End Enum

    ''' <summary>
    ''' No values are given, so VB numbers the members from 0 as Unchecked 0, Connected 1 and
    ''' NotConnected 2. A new field therefore starts as Unchecked.
    ''' </summary>
    Enum eInternetConnectState
        Unchecked
        Connected
        NotConnected
    End Enum
End Class
