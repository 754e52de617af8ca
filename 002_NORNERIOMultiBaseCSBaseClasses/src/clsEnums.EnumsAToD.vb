' Declares lookup enumerations nested in the partial class clsEnums, so other code names them as
' clsEnums.eName. Many members carry a DescriptionAttribute from System.ComponentModel with German
' display text that can be read back by reflection; members without the attribute have no such
' text. Apart from the tail of eAppEdition, every member has an explicit number, so reordering
' members leaves their stored integer values unchanged. Several enums reuse the same integers (528
' to 530 appear in both eAdressierung and eAliasTyp), so converting a value through Integer from
' one enum to another silently changes its meaning.
Imports System.ComponentModel

Partial Public Class clsEnums

    ''' <summary>
    ''' Values run without gaps from 0 to 67, so a new member would take 68. Unbekannt (0) is the
    ''' default of an uninitialised variable, and its display text reads as the all-species choice.
    ''' </summary>
    Public Enum eAddInType
        <Description("Alle Arten")>
        Unbekannt = 0
        <Description("Biber")>
        Biber = 1
        <Description("Fledermäuse")>
        Fledermaus = 2
        <Description("Haselmäuse")>
        Haselmaus = 3
        <Description("Fische")>
        Fische = 4
        <Description("Gewölle")>
        Gewoelle = 5
        ''' <summary>
        ''' Grossvoegel_Brutplatz (6) and Grossvoegel_Rastplatz (7) share the same description text,
        ''' so looking a member up by its description cannot tell the two apart.
        ''' </summary>
        <Description("Großvögel")>
        Grossvoegel_Brutplatz = 6
        <Description("Großvögel")>
        Grossvoegel_Rastplatz = 7
        <Description("Monitoring Wolf: Heulen")>
        Wolf_Heulen = 8
        <Description("Monitoring Wolf: Kadaverfund/ Riss Wildtier")>
        Wolf_Kadaverfund_Wildtier = 9
        <Description("Monitoring Wolf: Losung")>
        Wolf_Losung = 10
        <Description("Monitoring Wolf: Sichtbeobachtung")>
        Wolf_Sichtbeobachtung = 11
        <Description("Monitoring Wolf: Spur")>
        Wolf_Spur = 12
        <Description("BatBase")>
        BatBase = 13
        <Description("BirdBase")>
        Birdbase = 14
        <Description("Monitoring Fischotter")>
        Fischotter_Monitoring = 15
        <Description("Monitoring Wolf: Fotofallenbild")>
        Wolf_Fotofalle = 16
        <Description("Monitoring Wolf: Kadaverfund/ Riss Nutztier")>
        Wolf_Kadaverfund_Nutztier = 17
        <Description("Monitoring Wolf: Urin/ Östrusblut")>
        Wolf_Urin_Oestrusblut = 18
        <Description("Monitoring Wolf: Totfund")>
        Wolf_Totfund = 19
        <Description("Monitoring Wolf: Haare/ Gewebe")>
        Wolf_Haare_Gewebe = 20
        <Description("Monitoring Wolf: Lebendfang")>
        Wolf_Lebendfang = 21
        <Description("Monitoring Wolf: Genetik")>
        Wolf_Genetik = 22
        <Description("Monitoring Wolf: Anzahl")>
        Wolf_Anzahl = 23
        <Description("Fischkataster")>
        Fischkataster = 24
        <Description("Fischotter")>
        Fischotter = 25
        <Description("Fischkataster (Beifänge)")>
        Fischkataster_Beifaenge = 26
        ''' <summary>
        ''' From Riss (27) to the end, members have no DescriptionAttribute, so a reflection lookup
        ''' of their description finds nothing and must fall back to another text, such as the
        ''' member name.
        ''' </summary>
        Riss = 27
        RissTat = 28
        Besenderung = 29
        Fotofallen = 30
        Gencheck = 31
        Losungsbeobachtung = 32
        Sichtbeobachtung = 33
        Spur = 34
        Stuetzpunkte = 35
        Tierkadaver = 36
        Tierkot = 37
        Foto = 38
        Losung = 39
        MolSample = 40
        MorphoMaterial = 41
        Sicht = 42
        Telemetrie = 43
        Totfund = 44
        Verbreitung = 45
        Vorkommen = 46
        Vorkommen_CH = 47
        ' species and sample types of the monitoring page (009 Monitoring)
        Wolf = 48 : Luchs = 49 : Goldschakal = 50 : Braunbaer = 51 : Wildkatze = 52 : Feldhamster = 53 : Elch = 54
        ''' <summary>
        ''' The colon is the VB statement separator; each member on this line still takes the
        ''' explicit value written beside it.
        ''' </summary>
        FledermausException = 55 : FledermausVorkommen = 56 : Molch = 57 : DBU_VSP = 58 : Schiffshalter = 59 : Quappen = 60
        Tagfalter = 61 : Insekten = 62 : ProbeGamsBaer = 63 : ProbeLuchs = 64 : ProbeWildkatze = 65 : ProbeFischotter = 66
        Wolf_HaeufigRastplatz = 67
    End Enum

    ''' <summary>
    ''' Numbering starts at 528 rather than 1; KeineAuswahl (0) is the default. These same numbers
    ''' stand for VerweisBeobachter, Historienummer and Neuberingung in eAliasTyp.
    ''' </summary>
    Public Enum eAdressierung
        KeineAuswahl = 0
        Beobachter = 528
        Verweis = 529
        KeinBriefdruck = 530
    End Enum

    ''' <summary>
    ''' Values run without gaps from 523 to 536 and have no zero member, so a default-initialised
    ''' variable holds 0, which matches no name here.
    ''' </summary>
    Public Enum eAliasTyp
        Sonderkennzeichen = 523
        Zusatzring = 524
        Umberingung = 525
        Ringablesung_Wiederfund = 526
        EingetraeneAlias = 527
        VerweisBeobachter = 528
        Historienummer = 529
        Neuberingung = 530
        LetzteNachverschiebungParallel = 531
        toFixLaterringnummer = 532
        Hilfsnummer = 533 : Alt_Hilfsnummer = 534 : PrivatNNummer = 535
        Vorberingung = 536
    End Enum

    Public Enum eAnalysisType
        Nicht_Festgelegt = 0
        Phaenogramm_Monat = 1
        Phaenogramm_Dekade = 2
        Phaenogramm_Pentade = 3
        Orogramm = 4
        Funde_pro_Jahr = 5
        Funde_pro_MTB = 6
        Funde_pro_MTBQ = 7
        Rasterfrequenz = 8
        Biotopfrequenz = 9
        Biberbestandserfassung = 10
        Biberrevierliste = 11
        Verwendete_Benutzer = 12
        GruppierteArtenliste = 13
        RangeListe = 14
        WolfNachweisarten = 15
        WolfNutztierrisse = 16
        WolfRasterliste = 17
        CheckDatabase_Extern = 18
        CheckDatabase_Intern = 19
        Gebietsliste = 20
        Anzahlliste = 21
        BirdBaseBeringerStatistik = 22
        SPABrutbestandszahlen = 23
        RangeListeJahr = 24
        Wolf = 25
    End Enum

    ''' <summary>
    ''' Each member has a description, and values run from 0 to 19 without gaps; Nicht_Festgelegt
    ''' (0) is the default.
    ''' </summary>
    Public Enum eAnalysisTypeBatBase
        <Description("Nicht festgelegt")>
        Nicht_Festgelegt = 0
        <Description("BatBase-Matrix")>
        BatBaseMatrix = 1
        <Description("Wiederfundraten nach Art")>
        Wiederfunde_Art = 2
        <Description("Wiederfundraten nach Jahren")>
        Wiederfunde_Jahr = 3
        <Description("Beringungen nach Jahren")>
        Beringungen_Jahr = 4
        ''' <summary>
        ''' This description text ends with a trailing space, so an exact string comparison against
        ''' it must include that space.
        ''' </summary>
        <Description("Beringungen nach Zeiträumen ")>
        Beringungen_Zeitraeume = 5
        <Description("Wiederfunde nach Zeiträumen")>
        Wiederfunde_Zeitraeume = 6
        <Description("Wiederfunde nach Zeiträumen (Individuen)")>
        Wiederfunde_Zeitraeume_Tiere = 7
        <Description("Beringungen nach Sommer/Winter")>
        Beringungen_Sommer_Winter = 8
        <Description("Wiederfunde nach Sommer/Winter")>
        Wiederfunde_Sommer_Winter = 9
        <Description("Wiederfunde nach Sommer/Winter (Individuen)")>
        Wiederfunde_Sommer_Winter_Tiere = 10
        <Description("Beringungen nach Alter/Geschlecht")>
        Beringungen_Alter_Geschlecht = 11
        <Description("Wiederfunde nach Alter/Geschlecht")>
        Wiederfunde_Alter_Geschlecht = 12
        <Description("Wiederfunde nach Alter/Geschlecht (Individuen)")>
        Wiederfunde_Alter_Geschlecht_Tiere = 13
        <Description("Länder-Auswertung")>
        Laender_Auswertung = 14
        <Description("Habides-Auswertung (Details, nach Bundesländern)")>
        Habides_Auswertung_Details_BL = 15
        <Description("Habides-Auswertung (Details, nach Shape-Datei)")>
        Habides_Auswertung_Details_Shape = 16
        <Description("Habides-Auswertung (Zusammengefasst, nach Bundesländern)")>
        Habides_Auswertung_Zusammengefasst_BL = 17
        <Description("Habides-Auswertung (Zusammengefasst, nach Shape-Datei)")>
        Habides_Auswertung_Zusammengefasst_Shape = 18
        <Description("Entfernungs-Auswertung")>
        Entfernungsauswertung = 19
    End Enum

    ''' <summary>
    ''' Only the first three members are numbered explicitly; each later one is the previous value
    ''' plus one. For example, Exchange is 3, privivio is 5, eCore is 9 and TestsetGenerator is 12.
    ''' Inserting a member anywhere after PreventionEdition therefore shifts the value of every
    ''' member below it.
    ''' </summary>
    Public Enum eAppEdition
        NoSpecificEdition = 0
        BirdBase = 1
        PreventionEdition = 2
        Exchange
        Testversion
        ''' <summary>Editions of other products the shared place search asks for; never the AppEdition of this program.</summary>
        privivio
        BaseBasicPlus
        Environment
        V_PLUS
        ''' <summary>Editions of other versions the place edit dialog (003 frmEditOrt) asks for.</summary>
        eCore
        eGIS
        ArtenDB
        TestsetGenerator
    End Enum

    ''' <summary>
    ''' Declaration order is not numeric order: sorted by value, the sequence is OhneKarte 1,
    ''' Entwickler_ACCESS_Runtime 10, ArchaeoFlash 50, TransApp 100, then Home 200 up to
    ''' Atlas_Kartierung 1300. Comparisons such as "greater than" use these numbers, not the
    ''' position in the list. For example, Home (200) &gt; OhneKarte (1) is True. There is no zero
    ''' member.
    ''' </summary>
    Public Enum eAppType
        Home = 200
        Professional = 300
        Server = 400
        WetNet = 500
        BirdData = 600
        TransApp = 100
        ''' <summary>Editions of other products the shared controls ask for; never the AppType of this program.</summary>
        ArchaeoFlash = 50
        ProtectedSites = 700
        BART = 800
        BiberWattStelle = 900
        BatBaseCS_DB = 1000
        ''' <summary>The developer runtime of the Access version, below every product type.</summary>
        Entwickler_ACCESS_Runtime = 10
        ''' <summary>The version without a map, below every product type: a type above it has the map.</summary>
        OhneKarte = 1
        ''' <summary>The document and web editions, which offer spreadsheets only in the universal import.</summary>
        Docs = 1100
        BaseWebFX = 1200
        Atlas_Kartierung = 1300
    End Enum

    ''' <summary>
    ''' Values 1 to 21 carry descriptions; NichtDefiniert takes 0 and is declared last. It is still
    ''' the default value, but it has no display text.
    ''' </summary>
    Public Enum eApplicationConfigGroup
        <Description("Optionen: Pflichtfelder")>
        RequiredFields = 1
        <Description("Steuerelement: Listenansicht")>
        Beobachtungen_List = 2
        <Description("Optionen: Allgemeine Einstellungen")>
        Settings = 3
        <Description("Optionen: Sichtbarkeit von Eingabefeldern")>
        ViewControlSettings = 4
        <Description("Optionen: Kartenansicht")>
        MapViewSettings = 5
        <Description("Optionen: Erweiterungen & Module")>
        AddInSettings = 6
        <Description("Steuerelement: Eingabe")>
        Beobachtung = 7
        <Description("Optionen: Sichtbarkeit von weiteren Eingabefeldern")>
        ViewControlSettingsAdditionalFields = 8
        <Description("Optionen: Aktionen und Pfadangaben")>
        Actions = 9
        <Description("Optionen: Ansicht")>
        ViewSettings = 10
        <Description("Optionen: Sichtbarkeit bei Gruppeneingabe")>
        ViewControlSettingsGroup = 11
        <Description("Optionen: Sichtbarkeit im Modul Wolf")>
        ViewControlSettingsWolf = 12
        <Description("Optionen: Suchfelder für die Artenauswahl")>
        SearchFieldsArten = 13
        <Description("Optionen: Fundpunktverortung")>
        LocalizationSettings = 14
        <Description("Optionen: Proxy-Einstellungen")>
        ProxySettings = 15
        <Description("Benutzereinstellungen")>
        UserSettings = 16
        <Description("Steuerelement: Orte & Gebiete")>
        OrteUndGebiete = 17
        <Description("Steuerelement: Zusatzfelder")>
        DatenDetails = 18
        <Description("Optionen: Sichtbarkeit bei Ortsbearbeitung")>
        ViewControlSettingsOrte = 19
        <Description("Optionen: Zu erhaltene Felder")>
        NewDataPreserveFields = 20
        <Description("Optionen: Kontextmenü-Einträge")>
        ContextMenuItems = 21
        NichtDefiniert = 0
    End Enum

    ''' <summary>
    ''' No member is 0, so an unassigned variable of this type holds a value with no name.
    ''' </summary>
    Public Enum eApplicationConfigType
        AppSetting = 1
        FormSetting = 2
        Parameter = 3
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so the default 0 is none of the three kinds of observation.
    ''' </summary>
    Public Enum eArtBeobachtung
        <Description("Positivnachweis")>
        Positivnachweis = 1
        <Description("Negativnachweis")>
        Negativnachweis = 2
        <Description("Nicht kartierte Art")>
        NichtKartierteArt = 3
    End Enum

    ''' <summary>
    ''' Values 1 to 7 have no gaps; there is no zero member, so the default value maps to no display
    ''' mode.
    ''' </summary>
    Public Enum eArtDisplayModus
        <Description("Deutsche Artbezeichnung")>
        Art_Deutsch = 1
        <Description("Wissenschaftliche Artbezeichnung")>
        Art_Wissenschaftlich = 2
        <Description("Wissenschaftliche Artbezeichnung mit Autor")>
        Art_Wissenschaftlich_Autor = 3
        <Description("Wissenschaftliche Artbezeichnung mit Untergattung")>
        Art_Subgenus = 4
        <Description("Wissenschaftliche Artbezeichnung mit Untergattung und Autor")>
        Art_Subgenus_Autor = 5
        <Description("Deutsche Artbezeichnung (BirdBase)")>
        Art_German = 6
        <Description("Wissenschaftliche Artbezeichnung (BirdBase)")>
        Art_BirdBase = 7
    End Enum

    ''' <summary>
    ''' BeringungenUndWiederfunde (3) is its own member and not a flag combination: the enum has no
    ''' Flags attribute, so ToString of 3 gives this name and not a joined pair.
    ''' </summary>
    Public Enum eBatBaseFilterModus
        Beringungen = 1
        Wiederfunde = 2
        BeringungenUndWiederfunde = 3
    End Enum

    Public Enum eBatBaseModusCSVAusgabe
        Datenausgabe = 1
        WiederfundHistorie = 2
        Winterquartiere = 3
    End Enum

    ''' <summary>
    ''' Sommer_und_Winter (0) is the default. WiederfundZukünftig uses an umlaut, which VB accepts
    ''' in identifiers; code must spell the name exactly, with that character.
    ''' </summary>
    Public Enum eBatBaseZeitraum
        Sommer_und_Winter = 0
        Sommer = 1
        Winter = 2
        Jahr = 3
        WiederfundDeadline = 4
        WiederfundZukünftig = 5
        Halbjahre = 6
    End Enum

    ''' <summary>
    ''' Alle is 0 and therefore the default, while None is 4. An uninitialised variable means Alle,
    ''' not None.
    ''' </summary>
    Public Enum eBatBaseZeitraumModusBeriWF
        Alle = 0
        Gleicher_Zeitraum = 1
        Anderer_Zeitraum = 2
        Datum = 3
        None = 4
        Winter = 5
        Sommer = 6
    End Enum

    ''' <summary>
    ''' Values 1 to 4, with no zero member.
    ''' </summary>
    Public Enum eBatBaseZeitraumModusWinterquartier
        Starre_Daten = 1
        Artensteckbrief = 2
        Benutzerdefinierte_Daten = 3
        Winter = 4
    End Enum

    ''' <summary>
    ''' Three explicit values, 1665 to 1667, with no zero member and no default name.
    ''' </summary>
    Public Enum eBatlasValidItems
        Habitat = 1665
        Ortstyp = 1666
        Quartiertyp = 1667
    End Enum

    ''' <summary>
    ''' Members are declared out of numeric order: 539 comes first, then 535 to 538. NonDefiniert
    ''' (0) is the default. Values 535 and 536 overlap PrivatNNummer and Vorberingung in eAliasTyp.
    ''' </summary>
    Public Enum eBearbeitungsstatus
        DatensatzVollstaendig = 539
        AuslandsdatensatzBeringungNichtAngefordert = 535
        AuslandsdatensatzBeringungAngefordert = 536
        InlandsdatensatzBeringungNichtAngefordert = 537
        InlandsdatensatzBeringungAngefordert = 538
        NonDefiniert = 0
    End Enum

    ''' <summary>
    ''' Values jump from 844 to 1516; 1517 to 1519 are unused. Bau_besetzt (1522) is declared before
    ''' Bau_unbesetzt (1521), so sorting by value differs from declaration order. There is no zero
    ''' member.
    ''' </summary>
    Public Enum eBiberrevierdetail
        Fraßplatz_am_Ufer = 832
        Schnittplatz_gefällter_Gehölze = 833
        Biberausstieg_Wechsel = 834
        Markierungsstelle = 835
        Biberdamm_Hauptdamm = 836
        benutzte_Sasse = 837
        einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_besetzt = 838
        einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_unbesetzt = 839
        mit_Reisig_abgedeckter_Erdbau_besetzt = 840
        mit_Reisig_abgedeckter_Erdbau_unbesetzt = 841
        frei_im_Wasser_stehende_Burg_besetzt = 842
        frei_im_Wasser_stehende_Burg_unbesetzt = 843
        Reviergrenze = 844
        Druckbereich = 1516
        Biberdamm_Nebendamm = 1520
        Bau_besetzt = 1522
        Bau_unbesetzt = 1521
        Maßnahmeelement = 1523
        Konfliktelement = 1524
        Gefaehrdungselement = 1525
    End Enum

    ''' <summary>
    ''' Nicht_Erkannt (0) is the default. Alle is 4, declared last, so a check for "all regions"
    ''' must test for 4 and not for 0.
    ''' </summary>
    Public Enum eBioGeogrRegion
        Atlantisch = 1
        Kontinental = 2
        Alpin = 3
        Nicht_Erkannt = 0
        Alle = 4
    End Enum

    ''' <summary>
    ''' Values 1 to 4, with no zero member.
    ''' </summary>
    Public Enum eBirdBaseUpdateReferencePlaceUpdateMode
        NewGUIDOrtPreserveCoords = 1
        NewGUIDOrtPreserveVector = 2
        NewGUIDOrt = 3
        NewGUIDOrtNewDirectionCorrectur = 4
    End Enum

    ''' <summary>
    ''' Values 1 to 3, with no zero member; the names echo groups in eApplicationConfigGroup, but
    ''' the numbers differ from theirs.
    ''' </summary>
    Public Enum eBookmarkEntity
        Beobachtungen = 1
        OrteUndGebiete = 2
        AddIns = 3
    End Enum

    ''' <summary>
    ''' KeinBrief (0) is the default. The other values fall in the blocks 280 to 287, 534, 569 and
    ''' 571 to 578, then 861 to 864; 570 is absent.
    ''' </summary>
    Public Enum eBrieftypen
        KeinBrief = 0
        Beringerbrief = 280
        AnforderungBeringer = 281
        AnforderungZentrale = 282
        Fundbestaetigung = 283
        FundmeldungNotHomeZentraleByLocation = 284
        FundmeldungNotHomeZentraleByRing = 285
        Entschuldigungsschreiben = 286
        Ringbestandsmeldung = 287
        ''' <summary>
        ''' 534 is also the value of Alt_Hilfsnummer in eAliasTyp.
        ''' </summary>
        Kontrollliste = 534
        EMailRingbestand = 569
        EMailImportMitRingbestand = 571
        EMailEntschuldigungsschreiben = 572
        EMailFundmeldungNotHomeZentraleByRing = 573
        EMailFundmeldungNotHomeZentraleByLocation = 574
        EMailFundbestaetigung = 575
        EMailAnforderungZentrale = 576
        EMailAnforderungBeringer = 577
        EMailBeringerbrief = 578
        EMailImportOhneRingbestand = 861
        NachtrageAnZentrale = 862
        NachtrageAnBeringer = 863
        EingeladenerFund = 864
    End Enum

    ''' <summary>
    ''' Values 1 to 3, with no zero member.
    ''' </summary>
    Public Enum eCanLoginStatus
        CanLogin = 1
        HasExclusiveConnection = 2
        HasImport = 3
    End Enum

    ''' <summary>
    ''' Values 1 to 13 carry descriptions. Fehler (14) does not, so a description lookup for it
    ''' finds no text.
    ''' </summary>
    Public Enum eCheckMBCSItemType
        <Description("Standard Datenprüfung")>
        Standard = 1
        <Description("Fehlende Angaben in Pflichtfeldern")>
        RequiredFields = 2
        <Description("Geänderte Datensätze")>
        ChangedItems = 3
        <Description("Räumliche Lage nicht im ausgewähten Bundesland")>
        PlaceNotInTheState = 4
        <Description("Verwendung von Synonymen oder ungültigen Arten")>
        SynonymOrInvalidSpecies = 5
        <Description("Verwendung von ungültigen Referenzlistenwerten")>
        InvalidRefListValues = 6
        <Description("Biometrische Daten außerhalb des Gültigkeitsbereiches")>
        InvalidBiometricData = 7
        <Description("Benutzerdefinierte Prüfungen (Beobachtungen)")>
        UserChecks_Beobachtungen = 8
        <Description("Benutzerdefinierte Prüfungen (Orte)")>
        UserChecks_Orte = 9
        <Description("Datei nicht vorhanden")>
        FileMissing = 10
        <Description("Beobachtung in Vergleichsdatenbank bereits vorhanden")>
        Compare_BeobachtungExists = 11
        <Description("Keine Artbeobachtung in den letzten 10 Jahren in Vergleichsdatenbank vorhanden")>
        Compare_ArtMissing = 12
        <Description("Beobachter in Vergleichsdatenbank bereits vorhanden")>
        Compare_BeobachterExists = 13
        Fehler = 14
    End Enum

    ''' <summary>
    ''' Values 1 to 7 have descriptions. The members on the colon-separated line, 8 to 14, do not,
    ''' and there is no zero member.
    ''' </summary>
    Public Enum eClearRegistry
        <Description("Assistent: Räumlicher Filter")>
        Assistents_frmAssiGeometryFilter = 1
        <Description("MultiBaseCS: Form Settings")>
        MultiBaseCS_FormSettings = 2
        <Description("MultiBaseCS: Settings")>
        MultiBaseCS_Settings = 3
        <Description("MultiBaseCS: Alle Werte")>
        MultiBaseCS_All = 4
        <Description("Liste: Zusatz- und Detailfelder entfernen")>
        Liste_RemoveDetails = 5
        <Description("Liste: Komplett zurücksetzen")>
        Liste_ResetAll = 6
        <Description("Assistent: Shape-Export")>
        Assistents_frmAssiShapeExport = 7
        Suchfilter = 8 : ShapdateiErzeugen = 9 : AlleEinstellungen = 10 : nurFormPositionen = 11 : nurNutzereinstellungen = 12 : nurFilterung = 13 : SpaltenEinstellungen = 14
    End Enum

    ''' <summary>
    ''' Values 1 and 2, with no zero member, so the default is neither Sync nor Import.
    ''' </summary>
    Public Enum eCloudWorkModus
        Sync = 1
        Import = 2
    End Enum

    Public Enum eConnectionType
        ' Not chosen yet (clsApplication_Database_Background starts with it).
        Unbekannt = 0
        File = 1
        UDLFile = 2
        ConnectionString = 3
    End Enum

    ''' <summary>
    ''' Values 1 and 2, with no zero member.
    ''' </summary>
    Public Enum eCreateDataBaseType
        SQLServer = 1
        SQLExpressLocalDB = 2
    End Enum

    ''' <summary>
    ''' Keine is 1, not 0, so an uninitialised variable does not equal Keine. Values run from 1 to
    ''' 9.
    ''' </summary>
    Public Enum eCreateOrtszuordnung
        Keine = 1
        Fest = 2
        Basisort = 3
        Zuordnen = 4
        Erstellen = 5
        KeinePruefung = 6
        Point = 7
        Ort_Update = 8
        Ort_CreateIfNotExistDontUpdate = 9
    End Enum

    ''' <summary>
    ''' CC_0 is the zero member and so the default. An uninitialised license therefore reads as
    ''' CC_0, not as None (7), and None has no description.
    ''' </summary>
    Public Enum eCreativeCommonsLicense
        <Description("CC-0: Kein Urheberrechtsschutz")>
        CC_0 = 0
        <Description("CC-BY: Namensnennung")>
        CC_BY = 1
        <Description("CC-BY-SA: Namensnennung, Weitergabe gleiche Bedingungen")>
        CC_BY_SA = 2
        <Description("CC-BY-ND: Namensnennung, keine Bearbeitung")>
        CC_BY_ND = 3
        <Description("CC-BY-NC: Namensnennung, nicht kommerziell")>
        CC_BY_NC = 4
        <Description("CC-BY-NC-SA: Namensnennung, nicht kommerziell, Weitergabe gleiche Bedingungen")>
        CC_BY_NC_SA = 5
        <Description("CC-BY-NC-ND: Namensnennung, nicht kommerziell, keine Bearbeitung")>
        CC_BY_NC_ND = 6
        None = 7
    End Enum

    ''' <summary>
    ''' Numbering starts at 2, so both 0 (the default) and 1 match no name.
    ''' </summary>
    Public Enum eDataSourceMode
        DataBase = 2
        ActiveFilter = 3
        EmptyDataBase = 4
        SelectedEntrys = 5
    End Enum

    ''' <summary>
    ''' Values 1 to 4, with no zero member; InTrash and Deleted are separate members with different
    ''' numbers.
    ''' </summary>
    Public Enum eDataStatus
        InTable = 1
        InTrash = 2
        NotInDataBase = 3
        Deleted = 4
    End Enum

End Class
