' Nested enumerations under clsEnums give named integer codes, so callers write
' clsEnums.eName.Member. Every member has an explicit value, so reordering members leaves their
' numbers unchanged, but changing a number changes what any integer conversion of that member
' yields. Many members carry a System.ComponentModel DescriptionAttribute with a display text,
' mostly German, that reflection can read; members without one carry no text. Option Strict On
' means an Integer must be converted explicitly, for example with CType, before it can be used as
' one of these enum types.
Option Explicit On
Option Strict On

Imports System.ComponentModel

Partial Public Class clsEnums
  ''' <summary>
  ''' DoNotUse has value 0, so an uninitialised variable of this type holds DoNotUse.
  ''' </summary>
  Public Enum eModeHerkunft
    <Description("Nicht verwenden")> DoNotUse = 0
    <Description("Rechte erweitern")> ExpandRights = 1
    <Description("Rechte einschränken")> ReduceRights = 2
    ''' <summary>
    ''' ReduceRightsBasicRole shares value 2 with ReduceRights, so the two compare equal and turning
    ''' 2 back into a name with ToString or Enum.GetName yields only one of them; unlike
    ''' ReduceRights it has no Description.
    ''' </summary>
    ReduceRightsBasicRole = 2
  End Enum

  ''' <summary>
  ''' BundeslandNachDeutschland is 0 and therefore the default value of this type.
  ''' </summary>
  Public Enum eModusArtenMemoBundesland
    <Description("Deutschland und Bundesland")> BundeslandNachDeutschland = 0
    <Description("Nur Deutschland")> NurDeutschland = 1
    <Description("Nur Bundesland")> NurBundesland = 2
  End Enum

  ''' <summary>
  ''' No member has value 0, so a default-initialised variable of this type holds a value that
  ''' matches no named member.
  ''' </summary>
  Public Enum eMonitoringDataType
    Auswahlliste_Mehrfach = 1
    Auswahlliste_Einfach = 2
    Text = 3
    Zahl = 4
    JaNein = 5
    Auswahlliste_Mehrfach_Bemerkung_Zahl = 6
    Auswahlliste_Einfach_Bemerkung_Zahl = 7
    JaNein_Bemerkung_Zahl = 8
    Extended_Wolf_GangArt = 9
    Extended_Fischotter_Losung = 10
  End Enum

  ''' <summary>
  ''' Values run downward from 224 to 217 in declaration order, then Alter_Unbekannt is 226 and no
  ''' member has 225, so a member's number cannot be worked out from its position.
  ''' </summary>
  Public Enum eMonitoringWolfAnzahl
    Juvenil = 224
    SubAdult = 223
    Adult = 222
    SubAdult_Weiblich = 221
    SubAdult_Maennlich = 220
    Adult_Weiblich = 219
    Adult_Maennlich = 218
    Geschlecht_Unbekannt = 217
    Alter_Unbekannt = 226
  End Enum
  ''' <summary>
  ''' Values 93 to 100 are contiguous, but the later members jump to 162 to 164, 178 and 215, so
  ''' code should use the members rather than assume a continuous range.
  ''' </summary>
  Public Enum eMonitoringWolfGenetik
    Genetikprobe = 93
    Elterntier_Vater = 94
    Elterntier_Mutter = 95
    Individuum = 96
    Ergebnis = 97
    Haplotyp = 98
    Genetik_ID = 99
    Protokoll_Nr = 100
    Bemerkung = 162
    Koerperstellen = 163
    Anzahl_Proben = 164
    Institut = 178
    MaterialGenetikprobe = 215 'Kotprobe- oder Wollprobe
  End Enum

  ''' <summary>
  ''' As with eMonitoringDataType, there is no zero member, so the default value names no page type.
  ''' </summary>
  Public Enum eMultiBaseCSBrowserSeitenTyp
    Infos = 1
    InfosArchiv = 2
    News = 3
    NewsArchiv = 4
  End Enum

  ''' <summary>
  ''' C1 to C3 are 264 to 266, the lettered subgrades run backwards from C1A at 1309 to C3B at 1304,
  ''' and C3C is 1612, so comparing the numbers does not follow the order of the names.
  ''' </summary>
  Public Enum eNachweissicherheit
    C1 = 264
    C2 = 265
    C3 = 266
    C1A = 1309
    C1B = 1308
    C2A = 1307
    C2B = 1306
    C3A = 1305
    C3B = 1304
    C3C = 1612
    KeineBewertung = 1424
    Falsch = 1614
  End Enum

  Public Enum eNavigation
    PrevItem = 1
    NextItem = 2
    FirstItem = 3
    LastItem = 4
    NewItem = 5
  End Enum

  ''' <summary>
  ''' Each value is 10000000 plus the digit in the member name, for example Negativ_3_Saeugetiere is
  ''' 10000003, running from Amphibien at 1 to Pilze at 7.
  ''' </summary>
  Public Enum eNegativnachweis
    Negativ_1_Amphibien = 10000001
    Negativ_2_Fische = 10000002
    Negativ_3_Saeugetiere = 10000003
    Negativ_4_Voegel = 10000004
    Negativ_5_Wirbellose = 10000005
    Negativ_6_Pflanzen = 10000006
    Negativ_7_Pilze = 10000007
  End Enum

  ''' <summary>
  ''' Nein is the only member and is 0, the default value of the type.
  ''' </summary>
  Public Enum eNein
    <Description("Nein")> Nein = 0
  End Enum

  ''' <summary>
  ''' These are the same seven groups as eNegativnachweis, offset by ten, for example
  ''' NichtKartiert_4_Voegel is 10000014, so the two enums never share a value.
  ''' </summary>
  Public Enum eNichtKartiert
    NichtKartiert_1_Amphibien = 10000011
    NichtKartiert_2_Fische = 10000012
    NichtKartiert_3_Saeugetiere = 10000013
    NichtKartiert_4_Voegel = 10000014
    NichtKartiert_5_Wirbellose = 10000015
    NichtKartiert_6_Pflanzen = 10000016
    NichtKartiert_7_Pilze = 10000017
  End Enum

  Public Enum eOffiziellesElement
    OeffentlichesVerzeichnis = 1511
  End Enum

  Public Enum eOrtJournalType
    Gefaehrung = 1
    Konflikt = 2
    Massnahme = 3
  End Enum
  Public Enum eOrteDisplayType
    Tree = 1
    List = 2
  End Enum
  ''' <summary>
  ''' Values do not follow declaration order: the BirdBase members 28 and 29 are declared after
  ''' FFH_Managementplanung at 44.
  ''' </summary>
  Public Enum eOrtstypen
    FFH_Monitoring_Untersuchungsgebiet = 12
    FFH_Monitoring_Teilflaeche = 13
    FFH_Monitoring_Probeflaeche = 14
    FFH_Managementplanung = 44
    BirdBase_Referenzort = 28
    BirdBase_Fundort = 29
  End Enum
  ''' <summary>ID_Qualitaet of a place; 2 marks a checked place.</summary>
  Public Enum eOrtsstatus
    Kontrolliert = 2
  End Enum

  ''' <summary>
  ''' For most members the Description repeats the member name. Values 6 to 14, 17 to 19, 24 to 30
  ''' and 51 to 56 have no member, so a new member needs a value checked against those already
  ''' present.
  ''' </summary>
  Public Enum eParameter
    <Description("Basis-URL Artenbilder")> Basis_URL_Artenbilder = 1
    <Description("Basis-URL Phänogramme")> Basis_URL_Phaenogramme = 2
    <Description("Basis-URL Schutzkarten")> Basis_URL_Schutzkarten = 3
    <Description("Basis-URL Verbreitungskarten")> Basis_URL_Verbreitungskarten = 4
    <Description("Basis-URL Vorkommenskarten")> Basis_URL_Vorkommenskarten = 5
    <Description("ServerInstanz")> ServerInstanz = 15
    <Description("WebTileServerCache")> WebTileServerCache = 16
    <Description("NoCheckWebConnection")> NoCheckWebConnection = 20
    <Description("MaxKachelAge")> MaxKachelAge = 21
    <Description("MaxKachelCount")> MaxKachelCount = 22
    <Description("BiotopTyp")> BiotopTyp = 23
    <Description("HasIndexes")> HasIndexes = 31
    <Description("HasReferences")> HasReferences = 32
    <Description("DataBaseName")> DataBaseName = 33
    <Description("LastDataBaseBackup")> LastDataBaseBackup = 34
    <Description("RefListDate")> RefListDate = 35
    <Description("LastRefListCheck")> LastRefListCheck = 36
    <Description("BirdBasePraefixBeringungHome")> BirdBasePraefixBeringungHome = 37
    <Description("BirdBasePraefixWiederfundHome")> BirdBasePraefixWiederfundHome = 38
    <Description("BirdBasePraefixBeringungNotHome")> BirdBasePraefixBeringungNotHome = 39
    <Description("BirdBasePraefixWiederfundNotHome")> BirdBasePraefixWiederfundNotHome = 40
    <Description("BirdBaseUseKAForNotHomeZentrale")> BirdBaseUseKAForNotHomeZentrale = 41
    <Description("WebTileFileCache")> WebTileFileCache = 42
    <Description("BirdBaseIDVorgangBeringungHome")> BirdBaseIDVorgangBeringungHome = 43
    <Description("BirdBaseIDVorgangWiederfundHome")> BirdBaseIDVorgangWiederfundHome = 44
    <Description("BirdBaseIDVorgangBeringungNotHome")> BirdBaseIDVorgangBeringungNotHome = 45
    <Description("BirdBaseIDVorgangWiederfundNotHome")> BirdBaseIDVorgangWiederfundNotHome = 46
    <Description("BirdBaseIDVorgangJahr")> BirdBaseIDVorgangJahr = 47
    <Description("ID_Biotop")> ID_Biotop = 48
    <Description("Bundesland")> Bundesland = 49
    <Description("LogForDaten")> LogForDaten = 50
    <Description("Pfad für Bilder und Dokumente")> PicturePath = 57
    <Description("WerbeoExportLastWorkDate")> WerbeoExportLastWorkDate = 58
    <Description("WerbeoImportLastWorkDate")> WerbeoImportLastWorkDate = 59
    <Description("DataMaintenanceRequired")> DataMaintenanceRequired = 60
  End Enum

  ''' <summary>
  ''' KeineAuswahl is declared last but is 0, so it is the default value; it has no Description.
  ''' </summary>
  Public Enum ePersonentyp
    <Description("BatBase: Beringer")> BatBase_Beringer = 1
    <Description("BatBase: Finder")> BatBase_Finder = 2
    <Description("BirdBase: Zentrale")> BirdBase_Zentrale = 3
    <Description("BirdBase: Beringer")> BirdBase_Beringer = 4
    <Description("BirdBase: Finder")> BirdBase_Finder = 5
    <Description("Behörde")> Behoerde = 6                           'Behörde, Projektmitarbeiter, Freiwillige etc. 
    <Description("BirdBase: Gruppe")> BirdBase_BeringerGruppe = 7   'Beringergruppe
    <Description("BirdBase: EWF-Gruppe")> BirdBase_EWFBeringerGruppe = 8   'Standard-EWF-Finder für BirdBase-EWF-Wiederfunde
    <Description("BirdBase: Helfer")> BirdBase_Helfer = 9
    <Description("Privat")> Privat = 10
    KeineAuswahl = 0
  End Enum

  Public Enum eRasterType
    <Description("TK_25")> TK25 = 1
    <Description("LAEA_10")> LAEA10 = 2
  End Enum
  ''' <summary>
  ''' The number in a name is not its value: Intersects_50 is 3, so
  ''' CInt(eRasterfrequenzIntersectsMode.Intersects_50) gives 3, not 50.
  ''' </summary>
  Public Enum eRasterfrequenzIntersectsMode
    Intersects = 1
    Intersects_25 = 2
    Intersects_50 = 3
    Intersects_75 = 4
    Intersects_100 = 5
  End Enum
  ''' <summary>
  ''' Descriptions put each member in an Allgemein or a Bundesland group. Beschreibung is 3 and
  ''' falls between the Allgemein values 2 and 4, yet its Description places it in the Bundesland
  ''' group. None is 0, the default, and has no Description.
  ''' </summary>
  Public Enum eReferenzArtEditMode
    <Description("Allgemein: Schutzstatus & Vorkommen")> SchutzstatusBundeslandvorkommen = 1
    <Description("Allgemein: andere Schreibweisen")> Synonyme = 2
    <Description("Allgemein: Weitere Daten")> Data = 4
    <Description("Allgemein: Phänogramm")> Phaenogramm = 5
    <Description("Allgemein: Artenbilder")> Artenbilder = 6
    <Description("Allgemein: Änderungslogs")> ChangeLog = 7
    <Description("Allgemein: ID-Mapping")> IDMapping = 8
    <Description("Bundesland: Beschreibung")> Beschreibung = 3
    <Description("Bundesland: Details")> Bundesland_Details = 9
    <Description("Bundesland: Verbreitungskarte")> Bundesland_Verbreitung = 10
    <Description("Bundesland: Karte Schutzstrategie")> Bundesland_Schutzstrategie = 11
    <Description("Bundesland: Vorkommenskarte")> Bundesland_Vorkommenskarte = 12
    <Description("Bundesland: Beschreibung (Phänologie)")> Beschreibung_Phaenologie = 13
    None = 0
  End Enum
  ''' <summary>
  ''' None is 0, the default, and has no Description.
  ''' </summary>
  Public Enum eReferenzArtImageType
    <Description("Artenbilder")> Artenbilder = 1
    <Description("Phänogramm")> Phaenogramm = 2
    <Description("Landkreise")> Landkreise = 3
    <Description("Naturräume")> Naturraeume = 4
    <Description("Verbreitung")> Verbreitung = 5
    <Description("Schutzstrategie")> Schutzstrategie = 6
    None = 0
  End Enum
  ''' <summary>
  ''' Region continues at 9 and EURing_SF at 10; EURing_SF has no Description.
  ''' </summary>
  Public Enum eRegionTyp
    <Description("Kontinent")> Kontinent = 1
    <Description("Land")> Land = 2
    <Description("Bundesland")> Bundesland = 3
    <Description("Regierungsbezirk")> Regierungsbezirk = 4
    <Description("Kreis")> Kreis = 5
    <Description("Gemeinde")> Gemeinde = 6
    <Description("Gemarkung")> Gemarkung = 7
    <Description("EURING-Region")> EuringRegion = 8
        <Description("Region (Kreisschlüssel)")> Region = 9
        EURing_SF = 10
  End Enum
  ''' <summary>
  ''' Each negated relation follows its positive form at the next value: Gleich 1 and Ungleich 2,
  ''' Enthaelt 7 and EnthaeltNicht 8, BeginntMit 9 and BeginntNichtMit 10.
  ''' </summary>
  Public Enum eRelation
    Gleich = 1
    Ungleich = 2
    Kleiner = 3
    Groesser = 4
    KleinerGleich = 5
    GroesserGleich = 6
    Enthaelt = 7
    EnthaeltNicht = 8
    BeginntMit = 9
    BeginntNichtMit = 10
  End Enum

  ''' <summary>
  ''' ErsterRing is 532, apart from the contiguous 439 to 441 of the other ring types.
  ''' </summary>
  Public Enum eRingTyp
    AktuellerRing = 439
    ZusaetzlicherRing = 440
    GewechselterRing = 441
    ErsterRing = 532
  End Enum
  Public Enum eRingverwendung
    Verloren = 521
    Verwendet = 522
  End Enum

  Public Enum eSPAAuswertungModus
    SummaryShort = 1
    SummaryFull = 2
    DataShort = 3
    DataFull = 4
  End Enum

  Public Enum eSaveOptionMapParams
    XMLFile = 1
    DataBase = 2
  End Enum
  Public Enum eSearchSpatialOrte
    Identical = 1
    Contains = 2
    Intersects = 3
    Near = 4
  End Enum

  Public Enum eShapeInfoImportField
    Merkmal = 1
    Region = 2
    Zusatzfeld = 3
    Ortsbezeichnung = 4
    Biotop = 5
  End Enum
  Public Enum eShapeInfoStdField
    KeinStandardwert = 1
    Region = 2
    Merkmal = 3
  End Enum
  ''' <summary>
  ''' KeineAuswahl is 0, the default. Original 5 and GIS 6 follow the four languages 1 to 4.
  ''' </summary>
  Public Enum eSprache
    French = 1
    Spanish = 2
    English = 3
    German = 4
    KeineAuswahl = 0
        Original = 5
        GIS = 6
  End Enum

  ''' <summary>
  ''' Undefiniert is 0, the default. GermanSL is 14 and has no Description, and it is a different
  ''' value from GermanSL_TaxonID at 4.
  ''' </summary>
  Public Enum eSubSystem
    <Description("MBCS: Beutegreifer")> MBCS_Beutegreifer = 1
    <Description("MBCS: Fledermäuse")> MBCS_Fledermäuse = 2
    <Description("MBCS: Pilzwirte")> MBCS_Pilzwirte = 3
    <Description("GermanSL: TaxonID")> GermanSL_TaxonID = 4
    <Description("MykIS: ID_Art")> MykIS_ID_Art = 5
    <Description("Naturgucker: fiart")> Naturgucker_fiart = 6
    <Description("Fischartenkataster Sachsen: fpFischart")> FischartenkatasterSachsen_fpFischart = 7
    <Description("Ornitho: species_id")> Ornitho_species_id = 8
    <Description("BioKataster: TaxonID")> BioKataster_TaxonID = 9
    <Description("MBCS: Trägerbäume")> MBCS_Traegerbaeume = 10
    <Description("Florenliste: Name_ID")> Florenliste_Name_ID = 11
    <Description("BfN_Code (zusätzlich)")> BFN_Code_Additional = 12
    <Description("Biofliege: WRRL_DV_NR")> Biofliege_WRRL_DV_NR = 13
    Undefiniert = 0
        GermanSL = 14
  End Enum

  ''' <summary>
  ''' NichtSynchronisieren is 0, so a default-initialised value of this type reads as not
  ''' synchronising.
  ''' </summary>
  Public Enum eSynchronisieren
    <Description("Synchronisieren")> Synchronisieren = 1
    <Description("nicht Synchronisieren")> NichtSynchronisieren = 0
  End Enum

  ''' <summary>
  ''' TaxaGueltig is 0, so an unset status of this type reads as a valid taxon.
  ''' </summary>
  Public Enum eTaxaStatus
    <Description("Gültiges Taxon")> TaxaGueltig = 0
    <Description("Ungültiges Taxon")> TaxaUngueltig = 1
    <Description("Synonym")> TaxaSynonym = 2
    <Description("Unterart")> Unterart = 3
  End Enum

  Public Enum eTempTableType
    FilterDaten = 1
    FilterOrte = 2
  End Enum

  ''' <summary>
  ''' Genau shares value 1 with genau_bis_100_m, so they compare equal and converting 1 back to a
  ''' name yields only one of them. No member has 16, and no member from 10 onward has a
  ''' Description.
  ''' </summary>
  Public Enum eToleranz
    unbekannt = 0
    <Description("genau (bis 100m)")> genau_bis_100_m = 1
    <Description("genau (100m bis 500m)")> genau_100_bis_500_m = 2
    <Description("genau (500m bis 1000m)")> genau_500_bis_1000_m = 3
    <Description("Raster (16tel Quadrant)")> Raster_16tel_Quadrant = 4
    <Description("Raster (4tel Quadrant)")> Raster_4tel_Quadrant = 5
    <Description("Raster (Quadrant)")> Raster_Quadrant = 6
    <Description("Raster (MTB, ungenau)")> Raster_TK25_Quadrant_ungenau = 7
    <Description("Raster (MTB)")> Raster_MTB = 8
    <Description("ungenau")> ungenau = 9
        Arten_Raster_50 = 10
        Heimisch = 11
        ToleranzNiedrig = 12
        ohneUnterpunkte = 13
        Gefunden = 14
        Metergenau = 15
        Genau = 1
        GrobeFeinkoordinaten = 17
        Top50 = 18
        bis_25_km = 19
        Bis_2000_Meter = 20
        Koordinate_nicht_verifiziert = 21
  End Enum
  ''' <summary>
  ''' Members reuse the names and values of eToleranz but with grid-fraction descriptions.
  ''' Converting an eToleranz value through Integer therefore lands on the same-named member, for
  ''' example Raster_MTB is 8 in both. Values 0, 7 and anything above 8 match no member here.
  ''' </summary>
  Public Enum eToleranz_Fundpunktkarte
    <Description("genau")> genau_bis_100_m = 1
    <Description("256-tel Quadrant")> genau_100_bis_500_m = 2
    <Description("64-tel Quadrant")> genau_500_bis_1000_m = 3
    <Description("16-tel Quadrant")> Raster_16tel_Quadrant = 4
    <Description("4-tel Quadrant")> Raster_4tel_Quadrant = 5
    <Description("Quadrant")> Raster_Quadrant = 6
    <Description("Rasterelement (MTB)")> Raster_MTB = 8
  End Enum

  Public Enum eUnklareMeldung
    <Description("Zeit unklar")> Zeit = 1
    <Description("Ort unklar")> Ort = 2
    <Description("Sonstiges unklar")> Sonstiges = 3
  End Enum

  ''' <summary>
  ''' Each member name ends in its own value, for example Admin_3 is 3. Benutzerverwaltung_0 is the
  ''' default.
  ''' </summary>
  Public Enum eUserGroup
    <Description("Benutzerverwaltung")> Benutzerverwaltung_0 = 0
    <Description("Gast")> Gast_1 = 1
    <Description("Erfasser")> Erfasser_2 = 2
    <Description("Admin")> Admin_3 = 3
    <Description("Datenbankadministrator")> DatenbankAdmin_4 = 4
  End Enum

  Public Enum eUserGroupDefaultData
    Import = 1
    Export = 2
    EditKorrekturItems = 3
    OnlyProtected = 4
    NoIntern = 5
    DisableHerausgabe = 6
    FFHMonitoring = 7
    UseHerkuenfte = 8
    ChangePWD = 9
    ExportMBCS = 10
    SQLUpdate = 11
    SQLSelect = 12
    NoFalse = 13
  End Enum

  ''' <summary>
  ''' Values come in blocks of ten with gaps between them: 1 to 3 for the plain rights, 11 to 14 for
  ''' the Ort rights and 21 to 25 for the rest.
  ''' </summary>
  Public Enum eUserRights
    eAddNew = 1
    eEdit = 2
    eDelete = 3
    eAddNewOrt = 11
    eEditOrt = 12
    eDeleteOrt = 13
    eMoveOrt = 14
    eImportData = 21
    eExportData = 22
    eEditLockStatus = 23
    eEditOffiziellStatus = 24
    eExportDataMBCS = 25
  End Enum
  ''' <summary>
  ''' Alle is declared last but is 0, so it is the default value.
  ''' </summary>
  Public Enum eUserSQLTableType
    tblDaten = 1
    tblMasterData_Arten = 2
    tblOrte = 3
    tblMasterData_Beobachter = 4
        Alle = 0
  End Enum
  Public Enum eVerknuepfungsmodus
    Ortszuordnung = 1
    Basisort = 2
    NurWerte = 3
  End Enum
  Public Enum eVersion
    <Description("Version")> Version = 1
    <Description("RefVersion")> RefVersion = 2
    <Description("StdEPSG")> StdEPSG = 3
  End Enum
  ''' <summary>
  ''' keiner is 0, the default; the other members are fixed codes 515 to 517.
  ''' </summary>
  Public Enum eVerweisTyp 'für BirdBase
    Altvogel = 515
    Nestgeschwister = 516
    Jungvogel = 517
    keiner = 0
  End Enum
  ''' <summary>
  ''' No member has value 0, so the default value of this type names no usage level.
  ''' </summary>
  Public Enum eVerwendung
    OhneEinschraenkung = 1
    ReduzierteInformationen = 2
    KeineHerausgabe = 3
    NurBehoerdenintern = 4
        nach_Genehmigung = 5
        selektiv = 6
  End Enum

  ''' <summary>
  ''' All values are negative, -1 to -3, so they can never equal a zero or positive value.
  ''' </summary>
  Public Enum eVerwendung_Orte
    Gliederungsebene = -1
    Gliederungsebene_Disabled = -2
    Disabled = -3
  End Enum

  ''' <summary>
  ''' Pending is 0, so a status that is never assigned reads as Pending.
  ''' </summary>
  Public Enum eWorkerItemStatus
    <Description("Geplant")> Pending = 0
    <Description("In Arbeit")> InWork = 1
    <Description("Fertiggestellt")> HasDone = 2
    <Description("Fehlerhaft")> HasError = 3
  End Enum
  ''' <summary>
  ''' No member has value 0, so a default-initialised item type matches no member.
  ''' </summary>
  Public Enum eWorkerItemType
    <Description("Import, MultiBaseCS Datenbank")> Import_MBCS_File = 1
    <Description("Import, MultiBaseCS Online-Speicher")> Import_MBCS_Online = 2
    <Description("Export, MultiBaseCS Datenbank")> Export_MBCS_File = 3
    <Description("Export, Shape-Datei (Beobachtungen)")> Export_Shape_Beobachtungen = 4
    <Description("Export, Excel-Datei (Beobachtungen)")> Export_Excel_Beobachtungen = 5
  End Enum

End Class
