' Holds, in this part of the partial class clsEnums, the enumeration eMenuConstants, which gives
' each cRibbon_ and cMenu_ constant, plus a few unprefixed ones at the end, a fixed integer
' identifier. The members are laid out in numeric blocks, one per area of the program. Most blocks
' start at an explicit initializer and count upward by one for each following member that has
' none. Unused numbers between most blocks let a member be appended to a block without reaching
' the next one. The enum has no methods and holds no state; it only supplies named constants.
Partial Public Class clsEnums
    ''' <summary>
    ''' With no As clause the underlying type is Integer; every value here, from the negative -10000
    ''' and -1000 up to 519901, fits that range. A member without an initializer takes the previous
    ''' member's value plus one, so its place in the source sets its number. Inserting a line in the
    ''' middle of a run renumbers every implicit member after it, up to the next explicit
    ''' initializer. The blocks also do not appear in ascending numeric order: the Browser members
    ''' at 1001 come after the ones at 19000.
    ''' </summary>
    Public Enum eMenuConstants
        'Ribbon Menü
        cRibbon_Group_Browser_Modulauswahl = 101
        ''' <summary>
        ''' Counts on from the explicit 101 to 102, and cRibbon_Group_Browser_Navigation gets 103,
        ''' leaving 104 and 105 unused before the jump to 106.
        ''' </summary>
        cRibbon_Group_Browser_Favoriten
        cRibbon_Group_Browser_Navigation
        ''' <summary>
        ''' The four Hilfe groups take 106 to 109, and 110 stays free before the Eingabe groups
        ''' restart at 111.
        ''' </summary>
        cRibbon_Group_Hilfe_Hilfe = 106
        cRibbon_Group_Hilfe_Informationen
        cRibbon_Group_Hilfe_Entwicklung
        cRibbon_Group_Hilfe_Modulauswahl
        ''' <summary>
        ''' The nine Eingabe groups run 111 to 119 with no gap. cRibbon_Group_Eingabe_Zusatzfelder
        ''' lands on 119, one below the explicit 120 of cRibbon_Group_Orte_Edit, so a tenth implicit
        ''' member added here would take 120 as well.
        ''' </summary>
        cRibbon_Group_Eingabe_Modulauswahl = 111
        cRibbon_Group_Eingabe_Neu
        cRibbon_Group_Eingabe_NeueBeobachtung
        cRibbon_Group_Eingabe_Edit
        cRibbon_Group_Eingabe_Tools
        cRibbon_Group_Eingabe_Lesezeichen
        cRibbon_Group_Eingabe_Einstellungen
        cRibbon_Group_Eingabe_Navigation
        cRibbon_Group_Eingabe_Zusatzfelder
        ''' <summary>
        ''' The Orte groups take 120 to 126 and the Regionen groups follow directly at 127 to 129,
        ''' so these two blocks sit back to back with no spare number between them.
        ''' </summary>
        cRibbon_Group_Orte_Edit = 120
        cRibbon_Group_Orte_Tools
        cRibbon_Group_Orte_Einstellungen
        cRibbon_Group_Orte_Ansicht
        cRibbon_Group_Orte_Filteransicht
        cRibbon_Group_Orte_Filter
        cRibbon_Group_Orte_Zusatzfelder
        cRibbon_Group_Regionen_Edit = 127
        cRibbon_Group_Regionen_Tools
        cRibbon_Group_Regionen_Ansicht
        ''' <summary>
        ''' The Gruppe groups take 130 to 135, and the explicit 140 of the single Etiketten group
        ''' leaves 136 to 139 unused.
        ''' </summary>
        cRibbon_Group_Gruppe_Edit = 130
        cRibbon_Group_Gruppe_Tools
        cRibbon_Group_Gruppe_NeueBeobachtung
        cRibbon_Group_Gruppe_Ort
        cRibbon_Group_Gruppe_Navigation
        cRibbon_Group_Gruppe_Zusatzfelder
        cRibbon_Group_Etiketten_Aktionen = 140
        ''' <summary>
        ''' The Monitoring groups take 145 to 150, which ends directly below the explicit 151 of the
        ''' Stammdaten block.
        ''' </summary>
        cRibbon_Group_Monitoring_Ort = 145
        cRibbon_Group_Monitoring_Tools
        cRibbon_Group_Monitoring_Bewertung
        cRibbon_Group_Monitoring_Modus
        cRibbon_Group_Monitoring_Navigation
        cRibbon_Group_Monitoring_Ansicht
        ''' <summary>
        ''' The ten Stammdaten groups fill 151 to 160 and the nine Liste groups fill 161 to 169, so
        ''' both blocks are full up to the next explicit value.
        ''' </summary>
        cRibbon_Group_Stammdaten_Modulauswahl = 151
        cRibbon_Group_Stammdaten_Aktionen
        cRibbon_Group_Stammdaten_Tools
        cRibbon_Group_Stammdaten_Exportieren
        cRibbon_Group_Stammdaten_Filteransicht
        cRibbon_Group_Stammdaten_BirdBase_Ringbestand
        cRibbon_Group_Stammdaten_BirdBase_Ringausgabe
        cRibbon_Group_Stammdaten_Artensuche
        cRibbon_Group_Stammdaten_Weitergabe
        cRibbon_Group_Stammdaten_Einstellungen
        cRibbon_Group_Liste_Aktionen = 161
        cRibbon_Group_Liste_Tools
        cRibbon_Group_Liste_Filteransicht
        cRibbon_Group_Liste_Filterfunktionen
        cRibbon_Group_Liste_Einstellungen
        cRibbon_Group_Liste_Einschraenkungen
        cRibbon_Group_Liste_Ansicht
        cRibbon_Group_Liste_Benutzerschema
        cRibbon_Group_Liste_Zusatzfelder
        cRibbon_Group_Erweiterungen_Tools = 170
        cRibbon_Group_Erweiterungen_Ort
        cRibbon_Group_Erweiterungen_Navigation
        cRibbon_Group_Erweiterungen_Zusatzfelder
        cRibbon_Group_Erweiterungen_Ansicht
        cRibbon_Group_Wolf_Tools = 175
        cRibbon_Group_Wolf_Ort
        cRibbon_Group_Wolf_Speichern
        cRibbon_Group_Wolf_Ansicht
        cRibbon_Group_Wolf_Navigation
        ''' <summary>
        ''' Export groups count 180 to 184. The explicit 186 skips 185, cRibbon_Group_Export_Exporte
        ''' then takes 187, and the explicit 189 skips 188 and sits directly below the BatBase
        ''' groups at 190.
        ''' </summary>
        cRibbon_Group_Export_Modulauswahl = 180
        cRibbon_Group_Export_Standard
        cRibbon_Group_Export_ShapeFiles
        cRibbon_Group_Export_BatBase
        cRibbon_Group_Export_GeoXML
        cRibbon_Group_Export_BirdBase = 186
        cRibbon_Group_Export_Exporte
        cRibbon_Group_Export_MasterData = 189
        cRibbon_Group_BatBase_Aktionen = 190
        cRibbon_Group_BatBase_Tools
        cRibbon_Group_BatBase_NochWas
        cRibbon_Group_BatBase_NeueBeobachtung
        cRibbon_Group_BatBase_Einstellungen
        cRibbon_Group_BatBase_Navigation
        ''' <summary>
        ''' The Karte groups take 200 to 206. The explicit 208 of the ExportMap groups leaves 207
        ''' unused, and ExportMap_Speichern at 209 ends directly below the Import groups at 210.
        ''' </summary>
        cRibbon_Group_Karte_Gestaltung = 200
        cRibbon_Group_Karte_Kartenauswahl
        cRibbon_Group_Karte_Bundeslandauswahl
        cRibbon_Group_Karte_Kartentyp
        cRibbon_Group_Karte_TK25Gitter
        cRibbon_Group_Karte_Speichern
        cRibbon_Group_Karte_EigeneKarten
        cRibbon_Group_ExportMap_Tools = 208
        cRibbon_Group_ExportMap_Speichern
        cRibbon_Group_Import_Modulauswahl = 210
        cRibbon_Group_Import_MultiBaseCS
        cRibbon_Group_Import_Importvorlagen
        cRibbon_Group_Import_Importe
        ''' <summary>
        ''' The explicit 217 leaves 214 to 216 unused after cRibbon_Group_Import_Importe at 213; the
        ''' run then counts up to cRibbon_Group_Import_Portale at 221.
        ''' </summary>
        cRibbon_Group_Import_BirdBase = 217
        cRibbon_Group_Import_Referenzlistenpflege
        cRibbon_Group_Import_Verzeichnisse
        cRibbon_Group_Import_Aktionen
        cRibbon_Group_Import_Portale
        cRibbon_Group_Extras_Extras = 225
        cRibbon_Group_Extras_Modulauswahl
        cRibbon_Group_Extras_Weiteres
        ''' <summary>
        ''' Auswertungen_1 to _3 take 240 to 242, and the six Auswertung groups continue at 243 to
        ''' 248, leaving 249 unused before 250.
        ''' </summary>
        cRibbon_Group_Auswertungen_1 = 240
        cRibbon_Group_Auswertungen_2
        cRibbon_Group_Auswertungen_3
        cRibbon_Group_Auswertung_Speichern
        cRibbon_Group_Auswertung_Entwurf
        cRibbon_Group_Auswertung_Layout
        cRibbon_Group_Auswertung_Format
        cRibbon_Group_Auswertung_Beschriftung
        cRibbon_Group_Auswertung_Pruefung
        cRibbon_Group_ReferenzPflege_Modus = 250
        cRibbon_Group_ReferenzPflege_Tools
        cRibbon_Group_ReferenzPflege_Listenauswahl
        cRibbon_Group_ReferenzPflege_UpdateSend
        cRibbon_Group_ReferenzPflege_Artensuche
        cRibbon_Group_ReferenzPflege_Artenauswahl
        ''' <summary>
        ''' Although its name has no Group part, this member still counts on inside the
        ''' ReferenzPflege run and takes 256. It pushes Bearbeitung_Art to 257, Artensteckbrief to
        ''' 258 and Tools_Arten to 259, the last value before the explicit 260.
        ''' </summary>
        cRibbon_Tripple_ToggleArt
        cRibbon_Group_ReferenzPflege_Bearbeitung_Art
        cRibbon_Group_ReferenzPflege_Artensteckbrief
        cRibbon_Group_ReferenzPflege_Tools_Arten
        cRibbon_Group_WebTileKarte_MapModus = 260
        cRibbon_Group_WebTileKarte_Tools
        cRibbon_Group_WebTileKarte_KartenTyp
        cRibbon_Group_WebTileKarte_SelectedLayer
        ''' <summary>
        ''' The single Briefe group at 265 stands alone; the BirdBase groups that follow start at
        ''' 280 and run to 284.
        ''' </summary>
        cRibbon_Group_Briefe_Filter = 265
        cRibbon_Group_BirdBase_Aktionen = 280
        cRibbon_Group_BirdBase_Tools
        cRibbon_Group_BirdBase_Druck
        cRibbon_Group_BirdBase_Store
        cRibbon_Group_BirdBase_Einstellungen
        cRibbon_Group_Importe_Tools = 290
        cRibbon_Group_Importe_Filter
        cRibbon_Group_FileManager_Tools = 295
        ''' <summary>
        ''' The Fischotter groups take 300 to 304. The single KorrekturElemente group sits at 310,
        ''' and the Fischkataster groups run from 315 to 320.
        ''' </summary>
        cRibbon_Group_Fischotter_Ort = 300
        cRibbon_Group_Fischotter_Tools
        cRibbon_Group_Fischotter_Speichern
        cRibbon_Group_Fischotter_Ansicht
        cRibbon_Group_Fischotter_Navigation
        cRibbon_Group_KorrekturElemente_Filter = 310
        cRibbon_Group_Fischkataster_Ort = 315
        cRibbon_Group_Fischkataster_Tools
        cRibbon_Group_Fischkataster_Speichern
        cRibbon_Group_Fischkataster_Ansicht
        cRibbon_Group_Fischkataster_Navigation
        cRibbon_Group_Fischkataster_Zusatzfelder
        ''' <summary>
        ''' The three Monitoring_LRT groups at 330 to 332 are the last cRibbon_Group values before
        ''' the Menüs block restarts at 370.
        ''' </summary>
        cRibbon_Group_Monitoring_LRT_Ort = 330
        cRibbon_Group_Monitoring_LRT_Extras
        cRibbon_Group_Monitoring_LRT_Bewertung

        'Menüs
        cMenu_Modul_Close = 370
        ''' <summary>
        ''' The four module menu entries take 370 to 373.
        ''' </summary>
        cMenu_Modul_Back
        cMenu_Modul_Reset
        cMenu_Modul_Function

        'Hilfemenu (380 ~ 399)
        cMenu_Hilfe_Datenbankinformationen = 384
        cMenu_Hilfe_Fehlerprotokoll
        cMenu_Hilfe_Aktionsprotokoll
        cMenu_Hilfe_InfoZuMultiBaseCS
        cMenu_Hilfe_CreateMissingSpecies
        ''' <summary>
        ''' The commented value matches the count: from 384, Fehlerprotokoll is 385,
        ''' Aktionsprotokoll 386, InfoZuMultiBaseCS 387, CreateMissingSpecies 388, and this entry
        ''' 389, all inside the 380 to 399 range named above.
        ''' </summary>
        cMenu_Hilfe_Fehlerprotokoll_Send '= 389

        'Testmenu (400 ~ 449)
        cMenu_Test = 400
        cMenu_Testlauf

        ''' <summary>
        ''' The four header entries take 450 to 453, the first numbers above the test range.
        ''' </summary>
        cMenu_AppMenu_Header_Datenbank = 450
        cMenu_AppMenu_Header_Benutzerkonto
        cMenu_AppMenu_Header_Hilfe
        cMenu_AppMenu_Header_Extras

        ''' <summary>
        ''' Counts 500 to 503, which matches the trailing comment on
        ''' cMenu_AppMenu_Benutzerverwaltung.
        ''' </summary>
        cMenu_AppMenu_Datenbank_wechseln = 500
        cMenu_AppMenu_Benutzer_wechseln
        cMenu_AppMenu_Kennwort_aendern
        cMenu_AppMenu_Benutzerverwaltung '= 503

        ''' <summary>
        ''' The explicit 504 equals what counting on from 503 would give, so this initializer only
        ''' pins the value. The run continues to cMenu_AppMenu_Beenden at 509, directly below the
        ''' explicit 510 that follows.
        ''' </summary>
        cMenu_AppMenu_Datenbank_Separator = 504
        cMenu_AppMenu_Optionen
        cMenu_AppMenu_BackupDataBase
        cMenu_AppMenu_Dienstprogramme
        cMenu_AppMenu_CompressDataBase
        cMenu_AppMenu_Beenden


        ''' <summary>
        ''' The three database entries take 510 to 512, and the help entries at 513 to 515 follow
        ''' without a gap, since the explicit 513 again matches the running count.
        ''' </summary>
        cMenu_AppMenu_CreateDataBase = 510
        cMenu_AppMenu_CreateDataBase_LocalDB
        cMenu_AppMenu_InitDataBase

        cMenu_AppMenu_Hilfe = 513
        cMenu_AppMenu_OnlineSupportTV
        cMenu_AppMenu_OnlineSupportRD

        'Moduleauswahl
        cMenu_Modulauswahl_AnzeigenAusblenden = 550
        cMenu_Modulauswahl_Browser
        cMenu_Modulauswahl_Explorer
        cMenu_Modulauswahl_Stammdaten
        cMenu_Modulauswahl_OrteGebiete
        cMenu_Modulauswahl_Eingabe
        cMenu_Modulauswahl_ExportMap
        cMenu_Modulauswahl_Gruppenansicht
        cMenu_Modulauswahl_Liste
        cMenu_Modulauswahl_Karte
        cMenu_Modulauswahl_Auswertung
        cMenu_Modulauswahl_Etikettendruck
        ''' <summary>
        ''' The explicit 563 leaves 562 unused. Counting from here,
        ''' cMenu_Modulauswahl_Referenzpflege is 569, its separator is 571 and
        ''' cMenu_Modulauswahl_Fischkataster is 577, which stays below the Bundeslandauswahl start
        ''' at 590.
        ''' </summary>
        cMenu_Modulauswahl_WebTileKarte = 563
        cMenu_Modulauswahl_BatBase
        cMenu_Modulauswahl_BirdBase
        cMenu_Modulauswahl_Erweiterungen
        cMenu_Modulauswahl_MonitoringWolf
        cMenu_Modulauswahl_FFHMonitoring
        cMenu_Modulauswahl_Referenzpflege
        cMenu_Modulauswahl_Anpassen
        cMenu_Modulauswahl_Separator_Referenzpflege
        cMenu_Modulauswahl_Regionen
        cMenu_Modulauswahl_FileManager
        cMenu_Modulauswahl_Briefe
        cMenu_Modulauswahl_Importe
        cMenu_Modulauswahl_KorrekturElemente
        cMenu_Modulauswahl_Fischkataster

        'Bundeslandauswahl
        cMenu_Bundeslandauswahl_Eingabe = 590
        cMenu_Bundeslandauswahl_Gruppenansicht
        cMenu_Bundeslandauswahl_Liste
        cMenu_Bundeslandauswahl_Karte
        cMenu_Bundeslandauswahl_FFHMonitoring
        cMenu_Bundeslandauswahl_Referenz
        cMenu_Bundeslandauswahl_ExportMap


        'Extras (900 ~ 999)
        cMenu_Extras_Dienstprogramme = 901
        cMenu_Extras_Optionen
        cMenu_Extras_FesteFenstergroesse
        cMenu_Extras_WebTileServerCache
        cMenu_Extras_ApplicationConfig
        cMenu_Extras_WenigerBedienelemente

        cMenu_Extras_ApplicationConfig_LoadXML = 907
        cMenu_Extras_ApplicationConfig_SaveXML

        cMenu_Extras_OpenFolder_AllUsersMultiBaseCS = 909
        cMenu_Extras_OpenFolder_Images

        ''' <summary>
        ''' Follows cMenu_Extras_OpenFolder_Images at 910, so it is 911 as the trailing comment
        ''' says.
        ''' </summary>
        cMenu_Extras_EditIniFile '= 911

        'Dynamische Menuepunkte
        cMenu_Dynamic_Module = 16000
        cMenu_Dynamic_Artengruppe = 17000
        cMenu_Dynamic_SpezielleArtengruppe = 19000


        'Browser
        cMenu_Page_Browser_Modulauswahl = 1001
        cMenu_Page_Browser_HerzlichWillkommen
        cMenu_Page_Browser_Blog
        cMenu_Page_Browser_Archiv
        cMenu_Page_Browser_Aktuelles
        cMenu_Page_Browser_MultiBaseCS
        cMenu_Page_Browser_Cloud
        cMenu_Page_Browser_Artensteckbrief
        cMenu_Page_Browser_OnlineHilfe = 1010
        cMenu_Page_Browser_BeringungszentraleHiddensee = 1013
        ''' <summary>
        ''' The explicit 1014 equals the count after 1013. The navigation entries then restart at
        ''' 1020 and run to cMenu_Browser_GoForward at 1023.
        ''' </summary>
        cMenu_Page_Browser_TaxaInfos = 1014
        cMenu_Browser_Navigation = 1020
        cMenu_Browser_Reload
        cMenu_Browser_GoBack
        cMenu_Browser_GoForward

        'Eingabe
        cMenu_Eingabe_Modulauswahl = 2000
        cMenu_Eingabe_Amphibien
        cMenu_Eingabe_Fische
        cMenu_Eingabe_Saeugetiere
        cMenu_Eingabe_Voegel
        cMenu_Eingabe_Wirbellose
        cMenu_Eingabe_Pflanzen
        cMenu_Eingabe_Pilze '= 2007

        ''' <summary>
        ''' Same seven categories in the same order at 2101 to 2107, so each member here is its
        ''' counterpart from the run above plus 100. cMenu_Eingabe_Voegel is 2004 and
        ''' cMenu_Eingabe_Voegel_Weitere_Gruppen is 2104.
        ''' </summary>
        cMenu_Eingabe_Amphibien_Weitere_Gruppen = 2101
        cMenu_Eingabe_Fische_Weitere_Gruppen
        cMenu_Eingabe_Saeugetiere_Weitere_Gruppen
        cMenu_Eingabe_Voegel_Weitere_Gruppen
        cMenu_Eingabe_Wirbellose_Weitere_Gruppen
        cMenu_Eingabe_Pflanzen_Weitere_Gruppen
        cMenu_Eingabe_Pilze_Weitere_Gruppen '= 2107

        ''' <summary>
        ''' The ten record actions take 2201 to 2210, ending at cMenu_Eingabe_Artensteckbrief,
        ''' directly below the explicit 2211.
        ''' </summary>
        cMenu_Eingabe_SaveData = 2201
        cMenu_Eingabe_Cancel
        cMenu_Eingabe_Duplizieren
        cMenu_Eingabe_Undo
        cMenu_Eingabe_Delete
        cMenu_Eingabe_Refresh
        cMenu_Eingabe_OrteGebiete
        cMenu_Eingabe_Kartenanzeige
        cMenu_Eingabe_Zusatzfelder
        cMenu_Eingabe_Artensteckbrief

        ''' <summary>
        ''' Counts 2211 to 2217. The explicit 2219 skips 2218, the run continues to
        ''' cMenu_Eingabe_Kartenanzeige_Reset at 2221, and the explicit 2223 then skips 2222.
        ''' </summary>
        cMenu_Eingabe_Bookmark = 2211
        cMenu_Eingabe_Bookmark_Delete
        cMenu_Eingabe_BookmarkLast
        cMenu_Eingabe_BookmarkNext
        cMenu_Eingabe_Kartenanzeige_Einstellungen
        cMenu_Eingabe_Kartenanzeige_ArcReader
        cMenu_Eingabe_Kartenanzeige_DateibasierteKarten
        cMenu_Eingabe_Kartenanzeige_WebTileServer = 2219
        cMenu_Eingabe_Kartenanzeige_WMS
        cMenu_Eingabe_Kartenanzeige_Reset
        ''' <summary>
        ''' From 2223 the run reaches cMenu_Eingabe_AnsichtArtenauswahl at 2228. The explicit 2229
        ''' that follows equals the running count, so there is no gap.
        ''' </summary>
        cMenu_Eingabe_Kartenanzeige_Change_EPSG = 2223
        cMenu_Eingabe_cboEPSG
        cMenu_Eingabe_txtSuche
        cMenu_Eingabe_Schreibschutz
        cMenu_Eingabe_ChangeKategorie
        cMenu_Eingabe_AnsichtArtenauswahl

        cMenu_Eingabe_SichtbarkeitEingabefelder = 2229
        cMenu_Eingabe_AnsichtZusatzfelder
        cMenu_Eingabe_PreserveEingabefelder

        ''' <summary>
        ''' The four navigation entries take 2250 to 2253, matching the trailing comment.
        ''' </summary>
        cMenu_Eingabe_Navigation_First = 2250
        cMenu_Eingabe_Navigation_Previous
        cMenu_Eingabe_Navigation_Next
        cMenu_Eingabe_Navigation_Last '= 2253

        'Gruppe
        cMenu_Gruppe_NeueGruppe = 1999

        'Stammdaten
        cMenu_Stammdaten_Arten = 3001
        cMenu_Stammdaten_Artengruppen
        cMenu_Stammdaten_SpezielleArtengruppen = 3004

        ''' <summary>
        ''' From 3005 the run of 44 members ends at cMenu_Stammdaten_FFH_KBSLRT on 3048, which
        ''' agrees with its trailing comment.
        ''' </summary>
        cMenu_Stammdaten_Alter = 3005
        cMenu_Stammdaten_BatBase_Biotoptypen
        cMenu_Stammdaten_BatBase_Zentralen
        cMenu_Stammdaten_Biotoptypen
        cMenu_Stammdaten_Beobachter
        cMenu_Stammdaten_Einheiten
        cMenu_Stammdaten_Habitate
        cMenu_Stammdaten_Herkunft
        cMenu_Stammdaten_Nachweistypen
        cMenu_Stammdaten_Ortstypen
        cMenu_Stammdaten_Ortsdetails
        cMenu_Stammdaten_Qualitaet
        cMenu_Stammdaten_Quartiertypen
        cMenu_Stammdaten_Quellen
        cMenu_Stammdaten_Regionen
        cMenu_Stammdaten_Reproduktion
        cMenu_Stammdaten_BatBase_Ringfarben
        cMenu_Stammdaten_Sammlungen
        cMenu_Stammdaten_Stadium
        cMenu_Stammdaten_Substrat
        cMenu_Stammdaten_Substratzustand
        cMenu_Stammdaten_Toleranz
        cMenu_Stammdaten_Verhalten
        cMenu_Stammdaten_Verletzung_ArtVerletzung
        cMenu_Stammdaten_Verletzung_Koerperseite
        cMenu_Stammdaten_Verletzung_AktuellerZustand
        cMenu_Stammdaten_Wuchsstelle
        cMenu_Stammdaten_Literatur
        cMenu_Stammdaten_OrteGebiete
        cMenu_Stammdaten_Zusatzfelder
        cMenu_Stammdaten_Referenzlisteneintraege
        cMenu_Stammdaten_SQLStatements
        cMenu_Stammdaten_Atlanten
        cMenu_Stammdaten_Datenbankherkunft
        cMenu_Stammdaten_Benutzerverwaltung
        cMenu_Stammdaten_GeometrieRegionen
        cMenu_Stammdaten_Ortsdetail_Referenzen
        cMenu_Stammdaten_GeographicItems
        cMenu_Stammdaten_Gewaesser
        cMenu_Stammdaten_WMS
        cMenu_Stammdaten_WMTS
        cMenu_Stammdaten_FFH_LRT
        cMenu_Stammdaten_FFH_KBS
        cMenu_Stammdaten_FFH_KBSLRT '= 3048

        ''' <summary>
        ''' Counts 3050 to 3057. The explicit 3059 then skips 3058, and the run reaches
        ''' cMenu_Stammdaten_BirdBase_Verweistyp at 3069, as its trailing comment says.
        ''' </summary>
        cMenu_Stammdaten_BirdBase_BeringerStatus = 3050
        cMenu_Stammdaten_BirdBase_Brieftypen
        cMenu_Stammdaten_BirdBase_Ringserien
        cMenu_Stammdaten_BirdBase_Zentralen
        cMenu_Stammdaten_BirdBase_Ringfarbe
        cMenu_Stammdaten_BirdBase_Fundursachen
        cMenu_Stammdaten_BirdBase_Fundzustand
        cMenu_Stammdaten_BirdBase_Mitteilungen
        cMenu_Stammdaten_BirdBase_Ringmaterial = 3059
        cMenu_Stammdaten_BirdBase_Aliastypen
        cMenu_Stammdaten_BirdBase_BStatus1
        cMenu_Stammdaten_BirdBase_BStatus2
        cMenu_Stammdaten_BirdBase_BStatus3
        cMenu_Stammdaten_BirdBase_BStatus4
        cMenu_Stammdaten_BirdBase_Sonderkennzeichen_Art
        cMenu_Stammdaten_BirdBase_Sonderkennzeichen_Inhalt
        cMenu_Stammdaten_BirdBase_Fundstatus
        cMenu_Stammdaten_BirdBase_VerifikationRing
        cMenu_Stammdaten_BirdBase_Verweistyp '= 3069
        ''' <summary>
        ''' Counts on from 3069 without the BirdBase part in its name, so this member is 3070 and
        ''' cMenu_Stammdaten_WorkerItems is 3071. Both stay below the explicit 3080.
        ''' </summary>
        cMenu_Stammdaten_Zusatzfeld_Referenzen
        cMenu_Stammdaten_WorkerItems

        ''' <summary>
        ''' The three entries take 3080 to 3082. The single entry at 3085 leaves 3083 and 3084
        ''' unused.
        ''' </summary>
        cMenu_Stammdaten_WeitereStammdaten = 3080
        cMenu_Stammdaten_WeitereStammdatenBatBase
        cMenu_Stammdaten_WeitereStammdatenBirdBase '= 3082

        cMenu_Stammdaten_Aktionen = 3085

        ''' <summary>
        ''' The six entry actions take 3101 to 3106, directly below the explicit 3107.
        ''' </summary>
        cMenu_Stammdaten_Modulauswahl = 3101
        cMenu_Stammdaten_EintragNeu
        cMenu_Stammdaten_EintragBearbeiten
        cMenu_Stammdaten_EintragLoeschen
        cMenu_Stammdaten_EintragAnzeigen
        cMenu_Stammdaten_EintragAusblenden

        ''' <summary>
        ''' Counts 3107 to 3111. The explicit 3113 skips 3112, and the filter entries continue at
        ''' 3114 to 3118.
        ''' </summary>
        cMenu_Stammdaten_Spaltenkonfiguration = 3107
        cMenu_Stammdaten_Spaltenbreiten_anpassen
        cMenu_Stammdaten_ExcelExport
        cMenu_Stammdaten_XML_Export
        cMenu_Stammdaten_Artensteckbrief
        cMenu_Stammdaten_Literaturzitate = 3113

        cMenu_Stammdaten_Filterzeile = 3114
        cMenu_Stammdaten_Filterzeile_Loeschen
        cMenu_Stammdaten_Filter_entfernen
        cMenu_Stammdaten_Filter_SQL
        cMenu_Stammdaten_FilterAssistent

        ''' <summary>
        ''' The six ring entries take 3119 to 3124, and the two transfer entries at 3125 and 3126
        ''' follow without a gap.
        ''' </summary>
        cMenu_Stammdaten_BirdBase_Ringe_anlegen = 3119
        cMenu_Stammdaten_BirdBase_Ringausgabe
        cMenu_Stammdaten_BirdBase_Ringliste
        cMenu_Stammdaten_BirdBase_Ringbestand
        cMenu_Stammdaten_BirdBase_Ringbestand_Zentrale
        cMenu_Stammdaten_BatBase_Ringausgabe

        cMenu_Stammdaten_XMLWeitergabeExport = 3125
        cMenu_Stammdaten_XMLWeitergabeImport '= 3126

        ''' <summary>
        ''' Counts 3201 to 3207 in the same category order as the Eingabe entries, with
        ''' cMenu_Stammdaten_Arten_Alle at 3208. cMenu_Stammdaten_Arten_Voegel is therefore 3204.
        ''' </summary>
        cMenu_Stammdaten_Arten_Amphibien = 3201
        cMenu_Stammdaten_Arten_Fische
        cMenu_Stammdaten_Arten_Saeugetiere
        cMenu_Stammdaten_Arten_Voegel
        cMenu_Stammdaten_Arten_Wirbellose
        cMenu_Stammdaten_Arten_Pflanzen
        cMenu_Stammdaten_Arten_Pilze
        cMenu_Stammdaten_Arten_Alle

        cMenu_Stammdaten_Artenbaum = 3209

        ''' <summary>
        ''' The search entry itself is 3210, and its categories follow at 3211 to 3217, exactly ten
        ''' above the cMenu_Stammdaten_Arten_ members. cMenu_Stammdaten_Artensuche_Voegel is 3214
        ''' against 3204.
        ''' </summary>
        cMenu_Stammdaten_Artensuche = 3210
        cMenu_Stammdaten_Artensuche_Amphibien
        cMenu_Stammdaten_Artensuche_Fische
        cMenu_Stammdaten_Artensuche_Saeugetiere
        cMenu_Stammdaten_Artensuche_Voegel
        cMenu_Stammdaten_Artensuche_Wirbellose
        cMenu_Stammdaten_Artensuche_Pflanzen
        cMenu_Stammdaten_Artensuche_Pilze '= 3217


        'Explorer
        cMenu_Explorer_Modulauswahl = 3500


        'Orte
        cMenu_Orte_Modulauswahl = 4000
        cMenu_Orte_NeuerOrt
        cMenu_Orte_OrtBearbeiten
        cMenu_Orte_Delete
        cMenu_Orte_Kartenanzeige
        cMenu_Orte_Suchen

        cMenu_Orte_Zusatzfelder = 4006
        cMenu_Orte_Filter_entfernen
        cMenu_Orte_Refresh
        cMenu_Orte_FilterAssistent

        cMenu_Orte_DisplayType_List = 4010
        cMenu_Orte_DisplayType_Tree
        cMenu_Orte_DisplayType

        cMenu_Orte_Filterzeile = 4013
        cMenu_Orte_Filterzeile_Loeschen
        cMenu_Orte_Filter_SQL

        cMenu_Orte_Spaltenkonfiguration = 4016
        cMenu_Orte_Spaltenbreiten_anpassen
        cMenu_Orte_Biberrevierkarte
        cMenu_Orte_OrdnerOben
        cMenu_Orte_AnsichtZusatzfelder
        cMenu_Orte_FilterGeometrietyp '= 4021

        ''' <summary>
        ''' The four geometry type filters take 4022 to 4025, ending at
        ''' cMenu_Orte_FilterGeometrietypFlaeche as commented.
        ''' </summary>
        cMenu_Orte_FilterGeometrietypKeineAuswahl = 4022
        cMenu_Orte_FilterGeometrietypPunkt
        cMenu_Orte_FilterGeometrietypLinie
        cMenu_Orte_FilterGeometrietypFlaeche '= 4025


        'Regionen/Stammdaten Gebiete
        cMenu_Regionen_Details = 4201
        cMenu_Regionen_NeueRegion
        cMenu_Regionen_RegionBearbeiten
        cMenu_Regionen_Delete
        cMenu_Regionen_Suchen
        cMenu_Regionen_Refresh '= 4206

        'Briefe
        cMenu_Briefe_Filter_All = 4251
        cMenu_Briefe_Filter_Gedruckt
        cMenu_Briefe_Filter_Nicht_Gedruckt '= 4253

        'Gruppe
        cMenu_Gruppe_Modulauswahl = 4500
        cMenu_Gruppe_Schreibschutz
        cMenu_Gruppe_Duplizieren
        cMenu_Gruppe_SaveData
        cMenu_Gruppe_Cancel
        cMenu_Gruppe_SeachOrt
        cMenu_Gruppe_EditOrt
        cMenu_Gruppe_Spaltenkonfiguration
        cMenu_Gruppe_Zusatzfelder
        cMenu_Gruppe_SichtbarkeitEingabefelder
        cMenu_Gruppe_AnsichtZusatzfelder '= 4510

        'Liste
        cMenu_Liste_Modulauswahl = 5000

        ''' <summary>
        ''' Starts at 5010, so cMenu_Liste_EintragBearbeiten is 5011 and
        ''' cMenu_Liste_Spaltenkonfiguration is 5016.
        ''' </summary>
        cMenu_Liste_MaxListeCombo = 5010
        cMenu_Liste_EintragBearbeiten
        cMenu_Liste_EintragLoeschen
        cMenu_Liste_Refresh
        cMenu_Liste_Artensteckbrief
        cMenu_Liste_Kartenanzeige
        cMenu_Liste_Spaltenkonfiguration
        cMenu_Liste_Spaltenbreiten_anpassen = 2017
        cMenu_Liste_GruppierteArtenliste = 5018

        ''' <summary>
        ''' Takes 5116, and cMenu_Liste_Filter_Lesezeichen_Remove takes 5117. The explicit 5118
        ''' below equals the running count.
        ''' </summary>
        cMenu_Liste_Filter_Lesezeichen_2 = 5116
        cMenu_Liste_Filter_Lesezeichen_Remove

        ''' <summary>
        ''' Counts 5118 to 5122. The explicit 5124 then leaves 5123 unused, and the run continues to
        ''' cMenu_Liste_RaeumlicheFilter at 5129.
        ''' </summary>
        cMenu_Liste_Filterzeile = 5118
        cMenu_Liste_Filterzeile_Loeschen
        cMenu_Liste_Filter_entfernen
        cMenu_Liste_Filter_SQL
        cMenu_Liste_SpezielleFilter '= 5122
        cMenu_Liste_Menu_Duplikatsuche = 5124
        cMenu_Liste_Filter_Lesezeichen
        cMenu_Liste_Filter_ZuletztErfasste
        cMenu_Liste_Filter_ZuletztImportierte
        cMenu_Liste_FilterAssistent
        cMenu_Liste_RaeumlicheFilter

        ''' <summary>
        ''' The long filter run starts here at 5132 and counts without gaps to
        ''' cMenu_Liste_Schema_loeschen at 5188. For example, cMenu_Liste_Filter_Papierkorb lands on
        ''' 5161.
        ''' </summary>
        cMenu_Liste_Filter_Art = 5132
        cMenu_Liste_Filter_Artengruppe
        cMenu_Liste_Filter_Rote_Liste
        cMenu_Liste_Filter_Natura2000
        cMenu_Liste_Filter_Kategorie
        cMenu_Liste_Filter_Besitzer
        cMenu_Liste_Filter_Beobachter
        cMenu_Liste_Filter_Bestimmer
        cMenu_Liste_Filter_Herkunft
        cMenu_Liste_Filter_Quelle
        cMenu_Liste_Filter_Sammlung
        cMenu_Liste_Filter_Nachweistyp
        cMenu_Liste_Filter_Verhalten
        cMenu_Liste_Filter_Reproduktion
        cMenu_Liste_Filter_DisableUserSQL
        cMenu_Liste_Filter_NoIntern
        cMenu_Liste_Filter_NoFalse
        cMenu_Liste_Filter_OnlyProtected
        cMenu_Liste_Filter_BNatSchG
        cMenu_Liste_StammdatenFilter
        cMenu_Liste_Filter_Details
        cMenu_Liste_Filter_Datenbankherkunft
        cMenu_Liste_Filter_Zusatzmodul
        cMenu_Liste_Filter_EigeneBeobachtungen
        cMenu_Liste_Filter_MTB_MTBQ
        cMenu_Liste_Filter_Exportmarkierung
        cMenu_Liste_Filter_Exportmarkierung_Reset
        cMenu_Liste_Filter_Filtermarkierung
        cMenu_Liste_Filter_Filtermarkierung_Reset
        cMenu_Liste_Filter_Papierkorb
        cMenu_Liste_Filter_Atlas
        cMenu_Liste_Filter_Quartiertyp
        cMenu_Liste_Filter_Stadium
        cMenu_Liste_Filter_Substrat
        cMenu_Liste_Filter_Substratzustand
        cMenu_Liste_Filter_Wuchsstelle
        cMenu_Liste_Filter_Herausgabegenauigkeit
        cMenu_Liste_Filter_Verwendung
        cMenu_Liste_Filter_Merkmal
        cMenu_Liste_Filter_Bemerkung
        cMenu_Liste_Filter_Duplikate
        cMenu_Liste_Filter_Rote_Liste_Deutschland
        cMenu_Liste_FilterAssistent_BatBase
        cMenu_Liste_FilterAssistent_BirdBase
        cMenu_Liste_Filter_Mediendaten
        cMenu_Liste_Filter_Geschlecht
        cMenu_Liste_Filter_Korrekturtyp
        ''' <summary>
        ''' The detail mode entry is 5179, with its three choices Keine, Details and BirdbaseFilter
        ''' at 5180 to 5182.
        ''' </summary>
        cMenu_Liste_DetailModus
        cMenu_Liste_DetailModus_Keine
        cMenu_Liste_DetailModus_Details
        cMenu_Liste_DetailModus_BirdbaseFilter
        cMenu_Liste_Zusatzfelder
        cMenu_Liste_BirdBaseFilter
        cMenu_Liste_Benutzerschemas
        cMenu_Liste_Schema_Laden
        cMenu_Liste_Schema_speichern
        cMenu_Liste_Schema_loeschen

        ''' <summary>
        ''' The explicit 5189 equals the count after 5188. Wiedervorlage then takes 5190 and
        ''' Druckpflicht 5191, and the explicit 5193 skips 5192. From there the run reaches
        ''' cMenu_Liste_Menu_Duplikatsuche_Separator at 5199.
        ''' </summary>
        cMenu_Liste_Filter_Form = 5189
        cMenu_Liste_Filter_Wiedervorlage
        cMenu_Liste_Filter_Druckpflicht
        cMenu_Liste_Filter_ZuletztErfasste_Benutzer = 5193
        cMenu_Liste_RangeListe
        cMenu_Liste_AnsichtZusatzfelder
        cMenu_Liste_Filter_Ersteller
        cMenu_Liste_Filter_DisableHerausgabe
        cMenu_Liste_Filter_Datumsbereich
        cMenu_Liste_Menu_Duplikatsuche_Separator
        cMenu_Liste_Filter_Korrektureintrag = 519901

        'Export
        cMenu_Export_Modulauswahl = 5200
        cMenu_Export_MBCE
        cMenu_Export_OnlineSpeicher
        cMenu_Export_XLSX
        cMenu_Export_Herausgabeassistent
        cMenu_Export_PictureDocuments
        cMenu_Export_MDB
        cMenu_Export_KorrekturElemente
        cMenu_Export_MBCE_MasterData
        cMenu_Export_OnlineSpeicher_MasterData
        cMenu_Export_InsectIS
        cMenu_Export_MykIS
        cMenu_Export_Bundeslandvorkommen
        cMenu_Export_Wolf_CSV
        cMenu_Export_KBS_CSV_Arten
        cMenu_Export_KBS_CSV_LRT
        cMenu_Export_FFH_Verbreitung_Arten
        cMenu_Export_GeoPackage
        cMenu_Export_FFH_Excel_Arten
        cMenu_Export_FFH_Excel_LRT
        cMenu_Export_Shape_ShapeFile
        cMenu_Export_Shape_TransponierteListe
        cMenu_Export_Shape_RasterShapeFile
        cMenu_Export_Shape_Verbreitungsgebiet
        cMenu_Export_DarwinCore
        cMenu_Export_FFH_PDF_Arten
        cMenu_Export_FFH_PDF_LRT '= 5226

        ''' <summary>
        ''' The four BatBase export entries take 5230 to 5233, and the KML, GML and GPX entries
        ''' follow at 5240 to 5242.
        ''' </summary>
        cMenu_Export_BatBase_ShapeFile = 5230
        cMenu_Export_BatBase_Mark
        cMenu_Export_BatBase_MDB
        cMenu_Export_BatBase_CSV '= 5233

        cMenu_Export_KML = 5240
        cMenu_Export_GML
        cMenu_Export_GPX

        ''' <summary>
        ''' Gives 5250 and 5251. The explicit 5253 skips 5252, and FloraMV at 5254 matches the
        ''' count. InSax at 5257, SDF at 5259 and Coleoweb at 5264 each skip one number, and the run
        ''' ends at 5276.
        ''' </summary>
        cMenu_Export_XML_XML = 5250
        cMenu_Export_XML_Artenliste
        cMenu_Export_XML_FFH_Monitoring_Arten = 5253
        cMenu_Export_XML_FloraMV = 5254
        cMenu_Export_XML_FlorWin
        cMenu_Export_REST_InSax = 5257
        cMenu_Export_SDF = 5259
        cMenu_Export_Euring
        cMenu_Export_ReferenzlistenBirdBase
        cMenu_Export_REST_Naturgucker
        cMenu_Export_REST_Coleoweb = 5264
        cMenu_Export_XML_Habides_Plus
        cMenu_Export_REST_Ornitho
        cMenu_Export_Cloud
        cMenu_Export_REST_Werbeo
        cMenu_Export_XML_FFH_Monitoring_LRT '= 5269
        cMenu_Export_XML_Textbausteine
        cMenu_Export_BriefIni
        cMenu_Export_XML_FFH_Monitoring_Arten_Bulk
        cMenu_Export_XML_FFH_Monitoring_LRT_Bulk
        cMenu_Export_REST_Batlas
        cMenu_Export_Shape_FFH_Monitoring_Arten
        cMenu_Export_Shape_FFH_Monitoring_LRT '5276

        ''' <summary>
        ''' The four dropdown entries take 5280 to 5283.
        ''' </summary>
        cMenu_Export_Dropdown_Online = 5280
        cMenu_Export_Dropdown_Fremdformate
        cMenu_Export_Dropdown_XML
        cMenu_Export_Dropdown_FFH '= 5283

        ' Karte
        cMenu_Karte_Modulauswahl = 5500
        cMenu_Karte_Btn_Rasterweite
        cMenu_Karte_Btn_Anzahlkarten = 5002
        cMenu_Karte_Btn_Zeitraumkarten
        cMenu_Karte_Btn_Fundpunktgroesse
        cMenu_Karte_Btn_Fundpunktfarbe
        cMenu_Karte_Btn_Nachweissicherheit

        cMenu_Karte_Menu_Rasterweite = 5504
        cMenu_Karte_Menu_Anzahlkarten
        cMenu_Karte_Menu_Zeitraumkarten
        ''' <summary>
        ''' These two negative values lie below every other member. The next member sets 5507
        ''' explicitly, so no implicit value is counted on from -10000.
        ''' </summary>
        cMenu_Karte_Menu_Kartenauswahl = -1000
        cMenu_Karte_Menu_EigeneKarten = -10000

        ''' <summary>
        ''' Counts 5507 to 5513 in the order Punktgenau, 256, 64, 16, 4, Quadrant, MTB.
        ''' </summary>
        cMenu_Karte_Rasterweite_Punktgenau = 5507
        cMenu_Karte_Rasterweite_256
        cMenu_Karte_Rasterweite_64
        cMenu_Karte_Rasterweite_16
        cMenu_Karte_Rasterweite_4
        cMenu_Karte_Rasterweite_Quadrant
        cMenu_Karte_Rasterweite_MTB

        ''' <summary>
        ''' The map type choices fill 5514 to 5524 in three back-to-back runs of four, four and
        ''' three, ending at cMenu_Karte_Nachweissicherheit_MTB.
        ''' </summary>
        cMenu_Karte_Anzahlkarten_ArtenProMTB = 5514
        cMenu_Karte_Anzahlkarten_ArtenProMTBQ
        cMenu_Karte_Anzahlkarten_BeobachtungenProMTB
        cMenu_Karte_Anzahlkarten_BeobachtungenProMTBQ

        cMenu_Karte_Zeitraumkarten_MTB = 5518
        cMenu_Karte_Zeitraumkarten_MTBQ
        cMenu_Karte_Zeitraumkarten_MTBfarbig
        cMenu_Karte_Zeitraumkarten_MTBQfarbig

        cMenu_Karte_Nachweissicherheit_genau = 5522
        cMenu_Karte_Nachweissicherheit_MTBQ
        cMenu_Karte_Nachweissicherheit_MTB '= 5524

        ''' <summary>
        ''' Every member in this run has an explicit value of 5600 plus the number in its name.
        ''' cMenu_Karte_Fundpunktgroesse_24 is 5624 and _0 is 5600, so subtracting 5600 gives the
        ''' size, and the order of these lines does not affect the values.
        ''' </summary>
        cMenu_Karte_Fundpunktgroesse_0 = 5600
        cMenu_Karte_Fundpunktgroesse_8 = 5608
        cMenu_Karte_Fundpunktgroesse_10 = 5610
        cMenu_Karte_Fundpunktgroesse_12 = 5612
        cMenu_Karte_Fundpunktgroesse_14 = 5614
        cMenu_Karte_Fundpunktgroesse_16 = 5616
        cMenu_Karte_Fundpunktgroesse_18 = 5618
        cMenu_Karte_Fundpunktgroesse_20 = 5620
        cMenu_Karte_Fundpunktgroesse_24 = 5624
        cMenu_Karte_Fundpunktgroesse_28 = 5628
        cMenu_Karte_Fundpunktgroesse_32 = 5632
        cMenu_Karte_Fundpunktgroesse_36 = 5636
        cMenu_Karte_Fundpunktgroesse_40 = 5640
        cMenu_Karte_Fundpunktgroesse_44 = 5644
        cMenu_Karte_Fundpunktgroesse_50 = 5650

        ''' <summary>
        ''' The five commented values restate the implicit count 5701 to 5705. The explicit 5707 and
        ''' 5709 then skip 5706 and 5708, Dunkelgrau and Grau take 5710 and 5711, and Schwarz at
        ''' 5713 skips 5712. Unlike the size entries, these names carry no number, so value minus
        ''' 5700 is only a position.
        ''' </summary>
        cMenu_Karte_FundpunktFarbe_0 = 5700
        cMenu_Karte_FundpunktFarbe_Blau '= 5701
        cMenu_Karte_FundpunktFarbe_Hellblau '= 5702
        cMenu_Karte_FundpunktFarbe_Rot '= 5703
        cMenu_Karte_FundpunktFarbe_Hellrot '= 5704
        cMenu_Karte_FundpunktFarbe_Violett '= 5705
        cMenu_Karte_FundpunktFarbe_Orange = 5707
        cMenu_Karte_FundpunktFarbe_Gruen = 5709
        cMenu_Karte_FundpunktFarbe_Dunkelgrau
        cMenu_Karte_FundpunktFarbe_Grau
        cMenu_Karte_FundpunktFarbe_Schwarz = 5713
        cMenu_Karte_FundpunktFarbe_SachsenGruen

        ''' <summary>
        ''' Counts 5750 to 5752. The map selection entries take 5760 to 5765, and the reset
        ''' separator and entry follow at 5766 and 5767.
        ''' </summary>
        cMenu_Karte_TK25Gitter = 5750
        cMenu_Karte_Farbverlauf
        cMenu_Karte_Speichern

        cMenu_Karte_Kartenauswahl = 5760
        cMenu_Karte_Bundeslandkarte_farbig
        cMenu_Karte_Bundeslandkarte_grau
        cMenu_Karte_Bundeslandkarte_Raster_TK25
        cMenu_Karte_Bundeslandkarte_Raster_LAEA
        cMenu_Karte_KarteHinzufuegen

        cMenu_Karte_Separator_ResetMenu = 5766
        cMenu_Karte_ResetMenu

        'Export Map
        cMenu_ExportMap_MapFromBeobachtungen = 5901
        cMenu_ExportMap_MapFromDataBase
        cMenu_ExportMap_Speichern = 5910
        cMenu_ExportMap_TemplateFolder
        cMenu_ExportMap_TemplateImport
        cMenu_ExportMap_TemplateCreate
        cMenu_ExportMap_TemplateEdit

        ' Auswertung
        cMenu_Auswertung_Modulauswahl = 6000

        ''' <summary>
        ''' The blank line above does not interrupt the count, so this member is 6001 and the run
        ''' continues without gaps. cMenu_Auswertung_DiagrammTyp lands on 6030, with its six chart
        ''' types at 6031 to 6036.
        ''' </summary>
        cMenu_Auswertung_BatBase
        cMenu_Auswertung_GruppierteArtenliste
        cMenu_Auswertung_Funde_Jahr
        cMenu_Auswertung_Funde_MTB
        cMenu_Auswertung_Funde_MTBQ
        cMenu_Auswertung_Orogramm
        cMenu_Auswertung_Phaenogramme
        cMenu_Auswertung_Phaenogramm_Monat
        cMenu_Auswertung_Phaenogramm_Dekade
        cMenu_Auswertung_Phaenogramm_Pentade
        cMenu_Auswertung_Rasterfrequenz
        cMenu_Auswertung_Biotopfrequenz
        cMenu_Auswertung_Biberbestandserfassung
        cMenu_Auswertung_Biberrevierliste
        cMenu_Auswertung_Benutzer
        cMenu_Auswertung_Speichern
        cMenu_Auswertung_Balkenfarbe
        cMenu_Auswertung_Hintergrundfarbe
        cMenu_Auswertung_VerlaufHintergrund
        cMenu_Auswertung_Legende
        cMenu_Auswertung_Symbolleiste
        cMenu_Auswertung_EditLegendenText
        cMenu_Auswertung_Keine_Legende
        cMenu_Auswertung_Legende_Innen_Oben_Links
        cMenu_Auswertung_Legende_Innen_Oben_Rechts
        cMenu_Auswertung_Legende_Aussen_Unten
        cMenu_Auswertung_Legende_Aussen_Rechts
        cMenu_Auswertung_Diagrammtitel
        cMenu_Auswertung_Diagrammbeschriftung
        cMenu_Auswertung_DiagrammTyp
        cMenu_Auswertung_DiagrammTyp_Balken
        cMenu_Auswertung_DiagrammTyp_Saeulen
        cMenu_Auswertung_DiagrammTyp_Linie
        cMenu_Auswertung_DiagrammTyp_Kurve
        cMenu_Auswertung_DiagrammTyp_Balken_Gestapelt
        cMenu_Auswertung_DiagrammTyp_Saeulen_Gestapelt
        cMenu_Auswertung_Umrandungsfarbe
        cMenu_Auswertung_Umrandungsstaerke
        ''' <summary>
        ''' These five take 6039 to 6043, so value minus 6039 gives the border number in the name:
        ''' cMenu_Auswertung_Diagramm_Umrandung_3 is 6042.
        ''' </summary>
        cMenu_Auswertung_Diagramm_Umrandung_0
        cMenu_Auswertung_Diagramm_Umrandung_1
        cMenu_Auswertung_Diagramm_Umrandung_2
        cMenu_Auswertung_Diagramm_Umrandung_3
        cMenu_Auswertung_Diagramm_Umrandung_4
        ''' <summary>
        ''' The grid line menu is 6044, and its four line kinds follow at 6045 to 6048.
        ''' </summary>
        cMenu_Auswertung_Gitterlinien_Menu
        cMenu_Auswertung_Gitterlinien_PrimaryHorizontal
        cMenu_Auswertung_Gitterlinien_SecondaryHorizontal
        cMenu_Auswertung_Gitterlinien_PrimaryVertical
        cMenu_Auswertung_Gitterlinien_SecondaryVertical
        cMenu_Auswertung_MenuPrint
        cMenu_Auswertung_Print
        cMenu_Auswertung_SelectPrinter
        cMenu_Auswertung_PrintPreview
        cMenu_Auswertung_ChartSeriesVisible
        cMenu_Auswertung_Rasterliste
        cMenu_Auswertung_Standard
        cMenu_Auswertung_Biber
        cMenu_Auswertung_Wolf
        cMenu_Auswertung_Wolf_Nachweisarten
        cMenu_Auswertung_Wolf_Nutztierrisse
        cMenu_Auswertung_Wolf_Rasterliste
        cMenu_Auswertung_Datenpruefung
        cMenu_Auswertung_Spaltenbreiten_anpassen
        cMenu_Auswertung_Speichern_ChartData
        cMenu_Auswertung_Font_Increase
        cMenu_Auswertung_Font_Decrease
        cMenu_Auswertung_Gebietsliste
        cMenu_Auswertung_XAchse
        cMenu_Auswertung_YAchse
        cMenu_Auswertung_Anzahlliste
        cMenu_Auswertung_BirdBase
        cMenu_Auswertung_BirdBase_BeringerStatistik
        cMenu_Auswertung_SPABrutbestandszahlen
        ''' <summary>
        ''' The six check entries take 6073 to 6078.
        ''' </summary>
        cMenu_Auswertung_Pruefung_ShowDetails
        cMenu_Auswertung_Pruefung_Pruefbericht
        cMenu_Auswertung_Pruefung_AddKorrekturListe
        cMenu_Auswertung_Pruefung_ClearKorrekturListe
        cMenu_Auswertung_Pruefung_Pruefbericht_Short
        cMenu_Auswertung_Pruefung_Pruefbericht_Details

        ''' <summary>
        ''' The blank line above does not restart the count: this member is 6079 and
        ''' cMenu_Auswertung_Rasterliste_Summary is 6080, both below the explicit 6500 that follows.
        ''' </summary>
        cMenu_Auswertung_Rasterliste_Jahre
        cMenu_Auswertung_Rasterliste_Summary
        ' FFH-Monitoring
        cMenu_FFHMonitoring_Modulauswahl = 6500

        ' Etikettendruck
        cMenu_Etiketten_Modulauswahl = 7000
        ''' <summary>
        ''' The five label entries take 7001 to 7005 after the explicit 7000.
        ''' </summary>
        cMenu_Etiketten_ExportPDF
        cMenu_Etiketten_SaveAsFile
        cMenu_Etiketten_OpenFile
        cMenu_Etiketten_AddEtikett
        cMenu_Etiketten_DeleteEtikett

        ' BatBase
        cMenu_BatBase_Modulauswahl = 8000
        ''' <summary>
        ''' Counts on from 8000, so the nineteen BatBase entries run to cMenu_BatBase_Spaltenbreiten
        ''' at 8019.
        ''' </summary>
        cMenu_BatBase_NeueBeringung
        cMenu_BatBase_NeuerWiederfund
        cMenu_BatBase_NeuerWiederfundOhneRingnummer
        cMenu_BatBase_AktionenBeringung
        cMenu_BatBase_AktionenWiederfund
        cMenu_BatBase_LiteraturzitatAnzeigen
        cMenu_BatBase_Refresh
        cMenu_BatBase_Delete
        cMenu_BatBase_Zusatzfelder
        cMenu_BatBase_OrteGebiete
        cMenu_BatBase_Kartenanzeige
        cMenu_BatBase_Flugstrecke
        cMenu_BatBase_Schreibschutz
        cMenu_BatBase_Cancel
        cMenu_BatBase_SaveData
        cMenu_BatBase_ClearFilter
        cMenu_BatBase_Umberingung
        cMenu_BatBase_ToggleArt
        cMenu_BatBase_Spaltenbreiten

        ' Erweiterungen
        cMenu_Erweiterungen_Modulauswahl = 8500

        ''' <summary>
        ''' Counts 8501 to 8507, as the trailing comment on cMenu_Erweiterungen_Fischotter says. The
        ''' explicit 8600 then starts the next run, which ends at
        ''' cMenu_Erweiterungen_AnsichtZusatzfelder on 8606.
        ''' </summary>
        cMenu_Erweiterungen_Biber
        cMenu_Erweiterungen_Fische
        cMenu_Erweiterungen_Fledermaeuse
        cMenu_Erweiterungen_Gewoelle
        cMenu_Erweiterungen_Grossvoegel
        cMenu_Erweiterungen_Haselmaeuse
        cMenu_Erweiterungen_Fischotter '= 8507

        cMenu_Erweiterungen_AlleArten = 8600
        cMenu_Erweiterungen_Schreibschutz
        cMenu_Erweiterungen_SeachOrt
        cMenu_Erweiterungen_EditOrt
        cMenu_Erweiterungen_ShowOrtInMap '= 8604
        cMenu_Erweiterungen_Zusatzfelder
        cMenu_Erweiterungen_AnsichtZusatzfelder

        cMenu_Erweiterungen_Biberrevierkarte = 8610
        cMenu_Erweiterungen_Spaltenkonfiguration
        cMenu_Erweiterungen_Spaltenbreiten_anpassen
        cMenu_Erweiterungen_Quartierbogen

        ''' <summary>
        ''' The eleven detail modes from Karte to Massnahmen take 8621 to 8631. The explicit 8633
        ''' leaves 8632 unused, and Dokumentation takes 8634 before the lone 8640.
        ''' </summary>
        cMenu_Erweiterungen_DetailMode_Karte = 8621
        cMenu_Erweiterungen_DetailMode_Ortsdaten
        cMenu_Erweiterungen_DetailMode_Biberrevierkarte
        cMenu_Erweiterungen_DetailMode_Biberrevierdetails
        cMenu_Erweiterungen_DetailMode_Details_Biber
        cMenu_Erweiterungen_DetailMode_Details_Fische
        cMenu_Erweiterungen_DetailMode_Details_Gewoelle
        cMenu_Erweiterungen_DetailMode_Details_Grossvoegel
        cMenu_Erweiterungen_DetailMode_Gefaehrdungen
        cMenu_Erweiterungen_DetailMode_Konflikte
        cMenu_Erweiterungen_DetailMode_Massnahmen
        cMenu_Erweiterungen_DetailMode_Details_Fledermaeuse = 8633
        cMenu_Erweiterungen_DetailMode_Dokumentation
        cMenu_Erweiterungen_Druckbereich_festlegen = 8640

        ' Monitoring Wolf
        cMenu_MonitoringWolf_Modulauswahl = 9000
        ''' <summary>
        ''' Counts 9001 to 9012 for the observation types. The MonitoringTyp entries repeat the same
        ''' eleven types in the same order at 9021 to 9031, so each is its AddBeobachtung
        ''' counterpart plus 19: Losung is 9004 here and 9023 there. This holds only while both
        ''' lists keep the same order.
        ''' </summary>
        cMenu_MonitoringWolf_AddBeobachtung
        cMenu_MonitoringWolf_AddBeobachtung_Heulen
        cMenu_MonitoringWolf_AddBeobachtung_Kadaverfund_Wildtier
        cMenu_MonitoringWolf_AddBeobachtung_Losung
        cMenu_MonitoringWolf_AddBeobachtung_Sichtbeobachtung
        cMenu_MonitoringWolf_AddBeobachtung_Spur
        cMenu_MonitoringWolf_AddBeobachtung_Fotofalle
        cMenu_MonitoringWolf_AddBeobachtung_Haare_Gewebe
        cMenu_MonitoringWolf_AddBeobachtung_Kadaverfund_Nutztier
        cMenu_MonitoringWolf_AddBeobachtung_Lebendfang
        cMenu_MonitoringWolf_AddBeobachtung_Totfund
        cMenu_MonitoringWolf_AddBeobachtung_Urin_Oestrusblut
        cMenu_MonitoringWolf_SichtbarkeitEingabefelder

        cMenu_MonitoringWolf_MonitoringTyp = 9020
        cMenu_MonitoringWolf_MonitoringTyp_Heulen
        cMenu_MonitoringWolf_MonitoringTyp_Kadaverfund_Wildtier
        cMenu_MonitoringWolf_MonitoringTyp_Losung
        cMenu_MonitoringWolf_MonitoringTyp_Sichtbeobachtung
        cMenu_MonitoringWolf_MonitoringTyp_Spur
        cMenu_MonitoringWolf_MonitoringTyp_Fotofalle
        cMenu_MonitoringWolf_MonitoringTyp_Haare_Gewebe
        cMenu_MonitoringWolf_MonitoringTyp_Kadaverfund_Nutztier
        cMenu_MonitoringWolf_MonitoringTyp_Lebendfang
        cMenu_MonitoringWolf_MonitoringTyp_Totfund
        cMenu_MonitoringWolf_MonitoringTyp_Urin_Oestrusblut '= 9031

        ''' <summary>
        ''' The edit entries take 9040 to 9046. The display mode entries take 9060 to 9066.
        ''' </summary>
        cMenu_MonitoringWolf_Schreibschutz = 9040
        cMenu_MonitoringWolf_SaveData
        cMenu_MonitoringWolf_Cancel_New
        cMenu_MonitoringWolf_SeachOrt
        cMenu_MonitoringWolf_EditOrt
        cMenu_MonitoringWolf_ShowOrtInMap
        cMenu_MonitoringWolf_Cancel_Edit '= 9046

        cMenu_MonitoringWolf_DisplayMode = 9060
        cMenu_MonitoringWolf_DisplayMode_Map
        cMenu_MonitoringWolf_DisplayMode_GeoItems
        cMenu_MonitoringWolf_DisplayMode_Genetik
        cMenu_MonitoringWolf_DisplayMode_Files
        cMenu_MonitoringWolf_DisplayMode_Anzahl
        cMenu_MonitoringWolf_Navigate_Preserve_Ort '= 9066

        'KorrekturElemente
        cMenu_KorrekturElemente_Filter_Clear = 9250
        cMenu_KorrekturElemente_Filter_Offen
        cMenu_KorrekturElemente_Filter_Bearbeitet
        cMenu_KorrekturElemente_Filter_Abgeschlossen
        cMenu_KorrekturElemente_Spaltenkonfiguration = 9260
        cMenu_KorrekturElemente_Spaltenbreiten_anpassen '=9261

        'Fischkataster
        cMenu_Fischkataster_Navigate_Preserve_Ort = 9301
        cMenu_Fischkataster_ShowOrtInMap
        cMenu_Fischkataster_SeachOrt
        cMenu_Fischkataster_EditOrt

        cMenu_Fischkataster_AddBeobachtung = 9321
        cMenu_Fischkataster_Schreibschutz
        cMenu_Fischkataster_SaveData
        cMenu_Fischkataster_Cancel_New
        cMenu_Fischkataster_Spaltenkonfiguration
        cMenu_Fischkataster_Zusatzfelder
        cMenu_Fischkataster_AnsichtZusatzfelder
        ''' <summary>
        ''' Here AdditionalFields, Details, KorrekturElemente and Dokumente take 9328 to 9331, and
        ''' Map and GeographischeElemente take 9339 and 9340. These do not follow the 30x01 to 30x06
        ''' layout used for the same names further down.
        ''' </summary>
        cMenu_Fischkataster_AnsichtZusatzfelder_AdditionalFields
        cMenu_Fischkataster_AnsichtZusatzfelder_Details
        cMenu_Fischkataster_AnsichtZusatzfelder_KorrekturElemente
        cMenu_Fischkataster_AnsichtZusatzfelder_Dokumente
        cMenu_Fischkataster_DetailMode_Karte
        cMenu_Fischkataster_DetailMode_Ortsdaten
        cMenu_Fischkataster_DetailMode_DefaultValues
        cMenu_Fischkataster_Cancel_Edit
        cMenu_Fischkataster_Add_New
        cMenu_Fischkataster_Refresh
        cMenu_Fischkataster_SearchAufnahme
        cMenu_Fischkataster_AnsichtZusatzfelder_Map
        cMenu_Fischkataster_AnsichtZusatzfelder_GeographischeElemente '= 9340

        'Import
        cMenu_Import_MBCE = 9501
        cMenu_Import_Online
        cMenu_Import_Convert_MBCX
        cMenu_Import_PictureDocuments
        cMenu_Import_MBREF
        cMenu_Import_Access_Vorlage
        cMenu_Import_XLSX_VorlageBeobachtungen = 9508
        cMenu_Import_XLSX_VorlageOrteGebiete
        cMenu_Import_XLSX_VorlageBatBase
        cMenu_Import_XLSX_BatBase = 9512
        cMenu_Import_CheckDataBase
        cMenu_Import_SDF
        cMenu_Import_Euring
        cMenu_Import_Bilder
        cMenu_Import_FischartenKataster
        cMenu_Import_InsectIS
        cMenu_Import_MykIS
        cMenu_Import_Natis
        cMenu_Import_WinArt
        cMenu_Import_REST_Naturgucker
        cMenu_Import_REST_Ornitho
        cMenu_Import_REST_InSax
        cMenu_Import_XML_MultiBaseCS
        cMenu_Import_XML_FloraMV
        cMenu_Import_XML_FlorWin
        cMenu_Import_XML_Ornitho

        ''' <summary>
        ''' The blank line before this member does not restart the count. It follows
        ''' cMenu_Import_XML_Ornitho at 9528 and is 9529, and the run reaches cMenu_Import_Biofliege
        ''' at 9536 as commented.
        ''' </summary>
        cMenu_Import_MBCE_Files
        cMenu_Import_RefOnline
        cMenu_Import_KorrekturElemente
        cMenu_Import_File_Beobachtungen
        cMenu_Import_Cloud
        cMenu_Import_REST_Werbeo
        cMenu_Import_XML_FFH_Monitoring
        cMenu_Import_Biofliege '= 9536
        cMenu_Import_DarwinCore
        cMenu_Import_REST_Artenfinder
        cMenu_Import_XML_Textbausteine
        cMenu_Import_BriefIni
        ''' <summary>
        ''' The four folder status entries take 9541 to 9544. The three actions after them end at
        ''' cMenu_Import_BirdBase_OpenFolder on 9547.
        ''' </summary>
        cMenu_Import_BirdBase_Folders_Files_Unchecked
        cMenu_Import_BirdBase_Folders_Files_Checked_OK
        cMenu_Import_BirdBase_Folders_Files_Checked_False
        cMenu_Import_BirdBase_Folders_Files_Imported
        cMenu_Import_BirdBase_CheckFiles
        cMenu_Import_BirdBase_ImportFiles
        cMenu_Import_BirdBase_OpenFolder '= 9547

        ''' <summary>
        ''' The three dropdown entries take 9560 to 9562.
        ''' </summary>
        cMenu_Import_DropDown_Online = 9560
        cMenu_Import_DropDown_XML
        cMenu_Import_DropDown_Fremdformate

        ' Monitoring FFH
        cMenu_Monitoring_ShowOrt = 9600
        cMenu_Monitoring_EditOrt
        cMenu_Monitoring_ShowPDF
        cMenu_Monitoring_Undo
        cMenu_Monitoring_SaveAll
        cMenu_Monitoring_CopyData
        cMenu_Monitoring_ShowExtendetData
        cMenu_Monitoring_ShowAggregateData
        cMenu_Monitoring_ShowParameterInfo
        ''' <summary>
        ''' Counting from cMenu_Monitoring_ShowOrt at 9600, the two mode entries are 9609 and 9610.
        ''' The run ends at cMenu_Monitoring_ShowEmptyData on 9619.
        ''' </summary>
        cMenu_Monitoring_Modus_Arten
        cMenu_Monitoring_Modus_LRT
        cMenu_Monitoring_ShowZusatzData
        cMenu_Monitoring_Schreibschutz
        cMenu_Monitoring_ExportXML
        cMenu_Monitoring_ShowRegistrationForm
        cMenu_Monitoring_EditPDFMapType
        cMenu_Monitoring_NavigationPrev
        cMenu_Monitoring_NavigationNext
        cMenu_Monitoring_ShowOrtsdaten
        cMenu_Monitoring_ShowEmptyData '= 9619

        ' BirdBase
        cMenu_BirdBase_Modulauswahl = 10000
        ''' <summary>
        ''' Counts on from 10000, so the BirdBase entries run to cMenu_BirdBase_Spaltenbreiten at
        ''' 10021.
        ''' </summary>
        cMenu_BirdBase_NeueBeringung_Home
        cMenu_BirdBase_NeueBeringung_NotHome
        cMenu_BirdBase_NeuerWiederfund_Home
        cMenu_BirdBase_NeuerWiederfund_NotHome
        cMenu_BirdBase_AktionenBeringung
        cMenu_BirdBase_AktionenWiederfund
        cMenu_BirdBase_Refresh
        cMenu_BirdBase_Delete
        cMenu_BirdBase_Zusatzfelder
        cMenu_BirdBase_OrteGebiete
        cMenu_BirdBase_Kartenanzeige
        cMenu_BirdBase_Flugstrecke
        cMenu_BirdBase_EditBeringung
        cMenu_BirdBase_ClearFilter
        cMenu_BirdBase_SearchRingnummer
        cMenu_BirdBase_OpenZusammenfassungBeringung
        cMenu_BirdBase_OpenZusammenfassungWiederfund
        cMenu_BirdBase_OpenLebensgeschichte
        cMenu_BirdBase_OpenDruckausgabe
        cMenu_BirdBase_Fehlerpruefung
        cMenu_BirdBase_Spaltenbreiten

        'Referenzpflege
        cMenu_Referenzpflege_Modulauswahl = 10500

        ''' <summary>
        ''' The blank line above does not interrupt the count: this member is 10501, and the run
        ''' reaches cMenu_Referenzpflege_ImportData at 10514. The explicit 10516 below leaves 10515
        ''' unused.
        ''' </summary>
        cMenu_Referenzpflege_Modus_Listen
        cMenu_Referenzpflege_Modus_Arten
        cMenu_Referenzpflege_Spaltenkonfiguration

        cMenu_Referenzpflege_Listenauswahl
        cMenu_Referenzpflege_Biotopauswahl
        cMenu_Referenzpflege_UserRefAuswahl
        cMenu_Referenzpflege_DoUpdate
        cMenu_Referenzpflege_DoSend

        cMenu_Referenzpflege_Artensuche
        cMenu_Referenzpflege_ArtenModusauswahl
        cMenu_Referenzpflege_ArtenDetailsAuswahl
        cMenu_Referenzpflege_ShowLogs
        cMenu_Referenzpflege_ShowMissingSpecies
        cMenu_Referenzpflege_ImportData
        cMenu_Referenzpflege_AddEUNomen = 10516
        cMenu_Referenzpflege_AddGeographicItems
        cMenu_Referenzpflege_AddRedListItems
        cMenu_Referenzpflege_AddArtenLog
        cMenu_Referenzpflege_ImportRoteListe

        ''' <summary>
        ''' The all-species entry is 10530, and the seven categories follow at 10531 to 10537 in the
        ''' Eingabe order. cMenu_Referenzpflege_Artensuche_Voegel is 10534.
        ''' </summary>
        cMenu_Referenzpflege_Artensuche_Alle_Arten = 10530
        cMenu_Referenzpflege_Artensuche_Amphibien
        cMenu_Referenzpflege_Artensuche_Fische
        cMenu_Referenzpflege_Artensuche_Saeugetiere
        cMenu_Referenzpflege_Artensuche_Voegel
        cMenu_Referenzpflege_Artensuche_Wirbellose
        cMenu_Referenzpflege_Artensuche_Pflanzen
        cMenu_Referenzpflege_Artensuche_Pilze

        ''' <summary>
        ''' Counts 10540 to 10550, ending at
        ''' cMenu_Referenzpflege_ApplicationConfig_SaveConfig_Excel.
        ''' </summary>
        cMenu_Referenzpflege_Modus_ApplicationConfig = 10540
        cMenu_Referenzpflege_ApplicationConfig_LoadConfig
        cMenu_Referenzpflege_ApplicationConfig_SaveConfig
        cMenu_Referenzpflege_ApplicationConfig_SetDataAll
        cMenu_Referenzpflege_ApplicationConfig_SetDataChecked
        cMenu_Referenzpflege_AnsichtArtenauswahl
        cMenu_Referenzpflege_AddOrtssucheItems
        cMenu_Referenzpflege_ApplicationConfig_LoadConfig_XML
        cMenu_Referenzpflege_ApplicationConfig_SaveConfig_XML
        cMenu_Referenzpflege_ApplicationConfig_LoadConfig_Excel
        cMenu_Referenzpflege_ApplicationConfig_SaveConfig_Excel

        cMenu_Referenzpflege_AddArtFromEOL = 10560

        ''' <summary>
        ''' The five reset entries take 10570 to 10574. The two species profile entries count on to
        ''' 10575 and 10576, below the explicit 10580.
        ''' </summary>
        cMenu_Referenzpflege_RefReset_Arten = 10570
        cMenu_Referenzpflege_RefReset_ArtenSonstiges
        cMenu_Referenzpflege_RefReset_Tabelle
        cMenu_Referenzpflege_RefReset_DoUpdate
        cMenu_Referenzpflege_RefReset_All

        cMenu_Referenzpflege_ShowArtensteckbrief
        cMenu_Referenzpflege_CopyArtensteckbrief

        cMenu_Referenzpflege_Modus_Browser = 10580

        'WebTileKarte
        cMenu_WebTileKarte_Modulauswahl = 11000
        cMenu_WebTileKarte_ZoomIn
        cMenu_WebTileKarte_ZoomOut
        cMenu_WebTileKarte_ZoomPan
        cMenu_WebTileKarte_MenuKartentypen
        cMenu_WebTileKarte_Zoom2Geometrie
        cMenu_WebTileKarte_KarteRefresh
        cMenu_WebTileKarte_SaveKarte
        cMenu_WebTileKarte_ShowRaster
        cMenu_WebTileKarte_SelectedLayer_SetVisible
        cMenu_WebTileKarte_SelectedLayer_SetBeschriftung
        cMenu_WebTileKarte_SelectedLayer_SetCenterPoints
        cMenu_WebTileKarte_SelectedLayer_Properties
        cMenu_WebTileKarte_Ortssuche
        cMenu_WebTileKarte_Zoom2All
        cMenu_WebTileKarte_MenuOverlays
        cMenu_WebTileKarte_ShowKachelgrenzen
        cMenu_WebTileKarte_Identify
        cMenu_WebTileKarte_AddPointForCoordSystems
        cMenu_WebTileKarte_GetPointForCoordSystems
        cMenu_WebTileKarte_SelectedLayer_SetBeschriftungField
        cMenu_WebTileKarte_Meassure
        cMenu_WebTileKarte_IdentifyWMS
        cMenu_WebTileKarte_OverlayLayers '= 11023

        'Importe
        cMenu_Importe_Spaltenkonfiguration = 11101
        cMenu_Importe_Spaltenbreiten_anpassen
        cMenu_Importe_Refresh = 11105

        'Dateimanager
        cMenu_FileManager_Refresh = 11150
        cMenu_FileManager_Spaltenkonfiguration
        cMenu_FileManager_Spaltenbreiten_anpassen
        cMenu_FileManager_RemoveFilter
        cMenu_FileManager_ExportFileList '= 11154

        'Sichtbarkeit - dynamisch eintragen (Zahl ab 30000)

        cMenu_Sichtbarkeit_Fields_Eingabe_Header_AllgemeineAngaben = 30000
        cMenu_Sichtbarkeit_Fields_Eingabe_Header_Ortsangaben
        cMenu_Sichtbarkeit_Fields_Eingabe_Header_ArtspezifischeAngaben
        cMenu_Sichtbarkeit_Fields_Eingabe_Header_WeitereFelder

        ''' <summary>
        ''' From 30011 the field entries count without gaps to
        ''' cMenu_Sichtbarkeit_Fields_Eingabe_SynonymeNummer at 30047. Each explicit initializer
        ''' below (30021, 30024, 30038, 30042, 30045, 30047) equals the running count.
        ''' </summary>
        cMenu_Sichtbarkeit_Fields_Eingabe_Bestimmer = 30011
        cMenu_Sichtbarkeit_Fields_Eingabe_Sammlung
        cMenu_Sichtbarkeit_Fields_Eingabe_Quelle
        cMenu_Sichtbarkeit_Fields_Eingabe_Herkunft
        cMenu_Sichtbarkeit_Fields_Eingabe_Synchronisation
        cMenu_Sichtbarkeit_Fields_Eingabe_Herausgabe
        cMenu_Sichtbarkeit_Fields_Eingabe_Verwendung
        cMenu_Sichtbarkeit_Fields_Eingabe_WeitereBeobachter
        cMenu_Sichtbarkeit_Fields_Eingabe_Datumsgenauigkeit
        cMenu_Sichtbarkeit_Fields_Eingabe_Literatur

        cMenu_Sichtbarkeit_Fields_Eingabe_Region = 30021
        cMenu_Sichtbarkeit_Fields_Eingabe_Hoehe
        cMenu_Sichtbarkeit_Fields_Eingabe_Biotop

        cMenu_Sichtbarkeit_Fields_Eingabe_ShapeInfo = 30024
        cMenu_Sichtbarkeit_Fields_Eingabe_Qualitaet
        cMenu_Sichtbarkeit_Fields_Eingabe_Allochthonie
        cMenu_Sichtbarkeit_Fields_Eingabe_Einheit
        cMenu_Sichtbarkeit_Fields_Eingabe_AnzahlMW
        cMenu_Sichtbarkeit_Fields_Eingabe_AnzahlBNB
        cMenu_Sichtbarkeit_Fields_Eingabe_Details
        cMenu_Sichtbarkeit_Fields_Eingabe_Nachweissicherheit
        cMenu_Sichtbarkeit_Fields_Eingabe_Alter
        cMenu_Sichtbarkeit_Fields_Eingabe_WeitereFelder
        cMenu_Sichtbarkeit_Fields_Eingabe_Substrat
        cMenu_Sichtbarkeit_Fields_Eingabe_Substratzustand
        cMenu_Sichtbarkeit_Fields_Eingabe_Traegerbaum
        cMenu_Sichtbarkeit_Fields_Eingabe_Deckungsgrad


        cMenu_Sichtbarkeit_Fields_Eingabe_Len5Finger = 30038
        cMenu_Sichtbarkeit_Fields_Eingabe_LenDaumen
        cMenu_Sichtbarkeit_Fields_Eingabe_LenUnterarm
        cMenu_Sichtbarkeit_Fields_Eingabe_Masse

        cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftAm = 30042
        cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftVon
        cMenu_Sichtbarkeit_Fields_Eingabe_GeprueftInfo

        cMenu_Sichtbarkeit_Fields_Eingabe_Merkmal = 30045
        cMenu_Sichtbarkeit_Fields_Eingabe_Durchgang

        cMenu_Sichtbarkeit_Fields_Eingabe_SynonymeNummer = 30047

        ''' <summary>
        ''' The Gruppe headers take 30100 to 30102. The fields run from 30111 to 30136 without gaps,
        ''' because the explicit 30130 and 30133 match the running count.
        ''' </summary>
        cMenu_Sichtbarkeit_Fields_Gruppe_Header_AllgemeineAngaben = 30100
        cMenu_Sichtbarkeit_Fields_Gruppe_Header_Ortsangaben
        cMenu_Sichtbarkeit_Fields_Gruppe_Header_DialogFelder

        cMenu_Sichtbarkeit_Fields_Gruppe_Quelle = 30111
        cMenu_Sichtbarkeit_Fields_Gruppe_Herkunft
        cMenu_Sichtbarkeit_Fields_Gruppe_WeitereBeobachter
        cMenu_Sichtbarkeit_Fields_Gruppe_Herausgabe
        cMenu_Sichtbarkeit_Fields_Gruppe_Verwendung
        cMenu_Sichtbarkeit_Fields_Gruppe_Synchronisation
        cMenu_Sichtbarkeit_Fields_Gruppe_GenauigkeitDatum
        cMenu_Sichtbarkeit_Fields_Gruppe_Qualitaet
        cMenu_Sichtbarkeit_Fields_Gruppe_Allochthonie
        cMenu_Sichtbarkeit_Fields_Gruppe_Einheit
        cMenu_Sichtbarkeit_Fields_Gruppe_AnzahlMW
        cMenu_Sichtbarkeit_Fields_Gruppe_AnzahlBNB
        cMenu_Sichtbarkeit_Fields_Gruppe_Details
        cMenu_Sichtbarkeit_Fields_Gruppe_ShowAutor
        cMenu_Sichtbarkeit_Fields_Gruppe_Nachweistyp
        cMenu_Sichtbarkeit_Fields_Gruppe_Verhalten
        cMenu_Sichtbarkeit_Fields_Gruppe_Reproduktion
        cMenu_Sichtbarkeit_Fields_Gruppe_Anzahl
        cMenu_Sichtbarkeit_Fields_Gruppe_Nachweissicherheit

        cMenu_Sichtbarkeit_Fields_Gruppe_Region = 30130
        cMenu_Sichtbarkeit_Fields_Gruppe_Hoehe
        cMenu_Sichtbarkeit_Fields_Gruppe_Biotop


        cMenu_Sichtbarkeit_Fields_Gruppe_Bestimmer = 30133
        cMenu_Sichtbarkeit_Fields_Gruppe_ShapeInfo
        cMenu_Sichtbarkeit_Fields_Gruppe_Sammlung
        cMenu_Sichtbarkeit_Fields_Gruppe_SynonymeNummer

        ''' <summary>
        ''' Counts 30201 to 30212. The Fischotter entries below start 50 higher, but they lack
        ''' Territorium and Aktenzeichen. Shape_Info is 30210 here but 30259 there, so the offset of
        ''' 50 holds only for the first eight entries.
        ''' </summary>
        cMenu_Sichtbarkeit_Fields_Wolf_Bestimmer = 30201
        cMenu_Sichtbarkeit_Fields_Wolf_Sammlung
        cMenu_Sichtbarkeit_Fields_Wolf_Quelle
        cMenu_Sichtbarkeit_Fields_Wolf_Herkunft
        cMenu_Sichtbarkeit_Fields_Wolf_Herausgabe
        cMenu_Sichtbarkeit_Fields_Wolf_Verwendung
        cMenu_Sichtbarkeit_Fields_Wolf_WeitereBeobachter
        cMenu_Sichtbarkeit_Fields_Wolf_Koordinaten
        cMenu_Sichtbarkeit_Fields_Wolf_Territorium
        cMenu_Sichtbarkeit_Fields_Wolf_Shape_Info
        cMenu_Sichtbarkeit_Fields_Wolf_Qualitaet
        cMenu_Sichtbarkeit_Fields_Wolf_Aktenzeichen '= 30212

        cMenu_Sichtbarkeit_Fields_Fischotter_Bestimmer = 30251
        cMenu_Sichtbarkeit_Fields_Fischotter_Sammlung
        cMenu_Sichtbarkeit_Fields_Fischotter_Quelle
        cMenu_Sichtbarkeit_Fields_Fischotter_Herkunft
        cMenu_Sichtbarkeit_Fields_Fischotter_Herausgabe
        cMenu_Sichtbarkeit_Fields_Fischotter_Verwendung
        cMenu_Sichtbarkeit_Fields_Fischotter_WeitereBeobachter
        cMenu_Sichtbarkeit_Fields_Fischotter_Koordinaten
        cMenu_Sichtbarkeit_Fields_Fischotter_Shape_Info
        cMenu_Sichtbarkeit_Fields_Fischotter_Qualitaet '= 30260


        'Ansichtartenauswahl
        cMenu_AnsichtArtenauswahl_ArtDeutsch = 30301
        cMenu_AnsichtArtenauswahl_ArtWissenschaftlich
        cMenu_AnsichtArtenauswahl_ArtWissenschaftlichAutor
        cMenu_AnsichtArtenauswahl_ArtSubgenus
        cMenu_AnsichtArtenauswahl_ArtSubgenusAutor
        cMenu_AnsichtArtenauswahl_ArtGerman
        cMenu_AnsichtArtenauswahl_ArtBirdBase '= 30307

        'Eingabe
        cMenu_Eingabe_AnsichtZusatzfelder_Details = 30401
        cMenu_Eingabe_AnsichtZusatzfelder_AdditionalFields
        cMenu_Eingabe_AnsichtZusatzfelder_Dokumente
        cMenu_Eingabe_AnsichtZusatzfelder_KorrekturElemente
        cMenu_Eingabe_AnsichtZusatzfelder_Map
        cMenu_Eingabe_AnsichtZusatzfelder_GeographischeElemente '= 30406

        'Gruppe
        cMenu_Gruppe_AnsichtZusatzfelder_Details = 30501
        cMenu_Gruppe_AnsichtZusatzfelder_AdditionalFields
        cMenu_Gruppe_AnsichtZusatzfelder_Dokumente
        cMenu_Gruppe_AnsichtZusatzfelder_KorrekturElemente
        cMenu_Gruppe_AnsichtZusatzfelder_Map
        cMenu_Gruppe_AnsichtZusatzfelder_GeographischeElemente '= 30506

        'Liste
        cMenu_Liste_AnsichtZusatzfelder_Details = 30601
        cMenu_Liste_AnsichtZusatzfelder_AdditionalFields
        cMenu_Liste_AnsichtZusatzfelder_Dokumente
        cMenu_Liste_AnsichtZusatzfelder_KorrekturElemente
        cMenu_Liste_AnsichtZusatzfelder_Map
        cMenu_Liste_AnsichtZusatzfelder_GeographischeElemente '= 30606

        'Erweiterungen
        cMenu_Erweiterungen_AnsichtZusatzfelder_Details = 30701
        cMenu_Erweiterungen_AnsichtZusatzfelder_AdditionalFields
        cMenu_Erweiterungen_AnsichtZusatzfelder_Dokumente
        cMenu_Erweiterungen_AnsichtZusatzfelder_KorrekturElemente
        cMenu_Erweiterungen_AnsichtZusatzfelder_Map
        cMenu_Erweiterungen_AnsichtZusatzfelder_GeographischeElemente '= 30706

        'Preserve Fields
        cMenu_Preserve_Fields_Eingabe_Beobachter = 30800
        cMenu_Preserve_Fields_Eingabe_Bestimmer
        cMenu_Preserve_Fields_Eingabe_Datum
        cMenu_Preserve_Fields_Eingabe_Ortsdaten
        cMenu_Preserve_Fields_Eingabe_WeitereBeobachter
        cMenu_Preserve_Fields_Eingabe_Sammlung
        cMenu_Preserve_Fields_Eingabe_Quelle
        cMenu_Preserve_Fields_Eingabe_Herkunft

        cMenu_Preserve_Fields_Eingabe_Art = 30808
        cMenu_Preserve_Fields_Eingabe_Nachweistyp
        cMenu_Preserve_Fields_Eingabe_Verhalten
        cMenu_Preserve_Fields_Eingabe_Reproduktion
        cMenu_Preserve_Fields_Eingabe_Anzahl
        cMenu_Preserve_Fields_Eingabe_Einheit
        cMenu_Preserve_Fields_Eingabe_Bemerkung
        cMenu_Preserve_Fields_Eingabe_Substrat
        cMenu_Preserve_Fields_Eingabe_Substratzustand
        cMenu_Preserve_Fields_Eingabe_Traegerbaum

        cMenu_Preserve_Fields_Eingabe_Deckungsgrad = 30818
        cMenu_Preserve_Fields_Eingabe_Ortsbezeichnung
        cMenu_Preserve_Fields_Eingabe_Region
        cMenu_Preserve_Fields_Eingabe_Biotop
        cMenu_Preserve_Fields_Eingabe_Quartiertyp

        cMenu_Preserve_Fields_Eingabe_SetData = 30823
        cMenu_Preserve_Fields_Gruppe_SetData '= 30824

        'Orte gefiltert
        cMenu_Orte_AnsichtZusatzfelder_Ortsdaten = 30902
        cMenu_Orte_AnsichtZusatzfelder_Dokumente
        cMenu_Orte_AnsichtZusatzfelder_KorrekturElemente
        cMenu_Orte_AnsichtZusatzfelder_Map
        cMenu_Orte_AnsichtZusatzfelder_GeographischeElemente '=30906

        'Bundesländer
        cMenu_Bundesland_Baden_Wuerttemberg = 20001
        cMenu_Bundesland_Bayern
        cMenu_Bundesland_Brandenburg
        cMenu_Bundesland_Bremen
        cMenu_Bundesland_Hamburg
        cMenu_Bundesland_Hessen
        cMenu_Bundesland_Mecklenburg_Vorpommern
        cMenu_Bundesland_Niedersachsen
        cMenu_Bundesland_Nordrhein_Westfalen
        cMenu_Bundesland_Rheinland_Pfalz
        cMenu_Bundesland_Saarland
        cMenu_Bundesland_Sachsen
        cMenu_Bundesland_Sachsen_Anhalt
        cMenu_Bundesland_Schleswig_Holstein
        cMenu_Bundesland_Thueringen
        cMenu_Bundesland_Deutschland
        ''' <summary>
        ''' Counts on after cMenu_Bundesland_Deutschland at 20016, so it is 20017 even though the
        ''' names before it run alphabetically.
        ''' </summary>
        cMenu_Bundesland_Berlin

        ''' <summary>
        ''' Counts 27001 to 27011, ending at cMenu_Help.
        ''' </summary>
        cRibbon_Group_Config = 27001
        cRibbon_Group_ImExport
        cMenu_SelectDataBase
        cMenu_SelectDataBaseConnection
        cMenu_CheckDataBase
        cMenu_ProxySettings
        cMenu_ExportLizenzdaten
        cMenu_ImportLizenzdatenWeb
        cMenu_ImportLizenzdatenFile
        cMenu_RefreshLizenz
        cMenu_Help
        ''' <summary>
        ''' Each of these thirteen members has its own explicit value from 29001 to 29013, so moving
        ''' or inserting lines here changes none of them.
        ''' </summary>
        AnsichtBatBase = 29001
        NeuDatensatz = 29002
        Speichern = 29003
        EDV_Getrennt = 29004
        GebietHeruntladen = 29005
        StammdatenTools = 29006
        BatBase_Ring_MnuAktion = 29007
        BatBase_Refound_MnuAktion = 29008
        BatBase_BelegShowhide = 29009
        cmd_Page_Eingabe_NewGroup = 29010
        cmd_Page_Eingabe_NewLand = 29011
        cmd_Page_Gruppenansicht_Link_Neue_Gruppe = 29012
        cmd_Page_Recherche_Link_Report = 29013
    End Enum


End Class
