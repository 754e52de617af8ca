' Declares the enumerations nested in clsEnums that name master-data tables, map display options,
' license states, correction notices for bird and bat ringing records, species categories, Natura
' 2000 rating groups and header-data source modes. The file holds no state and no methods; other
' code reaches each set as clsEnums plus the enum name. Many members carry a System.ComponentModel
' Description attribute whose German text is a readable label, which can be read only through
' reflection on the member. The integer values carry meaning, and members without an explicit
' value count up from the previous one. Option Strict Off lets an Integer be assigned to any of
' these enum types without an explicit conversion, and such an assignment does not check that the
' number matches a member.
Option Strict Off
Option Explicit On

Imports System.ComponentModel

Partial Public Class clsEnums

  ' Parameter für "GetAllEnumValues"
  '==================================
  '--------------------------------Table-----------------------------------------
  Public Enum eMasterData

    ''' <summary>
    ''' Amphibien_Reptilien fixes the start at 1, and every later member takes the previous value
    ''' plus one. So Artengruppe is 2, WorkerItems is 84, Observations is 85 and
    ''' Pflanzengemeinschaft is 112. Inserting or removing a member shifts every value below it,
    ''' which changes the meaning of any number stored or compared elsewhere. Add new members at the
    ''' end instead.
    ''' </summary>
    Amphibien_Reptilien = 1
    Artengruppe
    SpezielleArtengruppe
    Beobachter
    Biotoptyp
    Einheit
    Herkunft
    Nachweistyp
    Qualitaet
    Reproduktionsstadium
    Sammlung
    Toleranz
    Verhalten
    Merkmal
    Vordefiniertes_Zusatzfeld
    Vordefiniertes_Zusatzfeld_Wert
    Benutzerdefiniertes_SQL_Statement
    Atlas
    Datenbankherkunft
    Quelle
    Region
    Literatur
    User
    ErrorLog
    ActionLog
    SpezielleArtengruppe_Arten
    Stadium
    Substrat
    Substratzustand
    Wuchsstelle
    Quartiertyp
    Ortstyp
    Ortsdetails
    Alter
    Verletzung_Koerperseite
    Verletzung_Art
    Verletzung_Aktueller_Zustand
    BatBase_Ringfarben
    BatBase_Beringungszentralen
    Habitat
    BatBase_Biotope
    VorkommenNatürlicherFeinde
    GenauigkeitAnzahl
    GenauigkeitDatum
    FundTyp
    Nachweissicherheit
    BirdBase_Beobachter_Ausgeschieden
    BirdBase_BeringerStatus
    BirdBase_Brieftypen
    BirdBase_Ringfarbe
    BirdBase_Fundursachen
    BirdBase_Fundzustand
    BirdBase_Mitteilungen
    BirdBase_Ringmaterial
    BirdBase_AliasTyp
    BirdBase_BStatus_1
    BirdBase_BStatus_2
    BirdBase_BStatus_3
    BirdBase_BStatus_4
    BirdBase_Sonderkennzeichen_Art
    BirdBase_Sonderkennzeichen_Inhalt
    BirdBase_Fundstatus
    BirdBase_Verifikation_Ring
    BirdBase_Verweistyp
    BirdBase_Ringserien
    BirdBase_Zentralen
    Sprache
    ''' <summary>
    ''' Fische here is 68 (Pflanzen 72, Pilze 73, AlleArten 74), while eKategorie uses 2, 6, 7 and 0
    ''' for the same groups. Only Amphibien_Reptilien has the value 1 in both, so a category cannot
    ''' be turned into a master-data table by a numeric cast.
    ''' </summary>
    Fische
    Saeugetiere
    Voegel
    Wirbellose
    Pflanzen
    Pilze
    AlleArten
    Ortsdetail_Referenzen
    Artenbaum
    GeographischeEinheiten
    Gewaesser
    WMS
    WMTS
    FFHLRT
    FFHKBS
    FFHKBSLRT
    WorkerItems
    ''' <summary>Types the master data page (ctlMasterData) names from another program version: no menu selects them
    ''' and clsMasterData has no table for them, so their branches are not reached.</summary>
    Observations
    TaxaDetail
    Images
    ParameterValues
    ParameterTable
    ParameterTable2
    MitParameterTable1
    MitParameterTable2
    HeaderSortNummer
    Favoriten
    Gebiete
    Fundorte
    Projekte
    ZentraleDaten
    Bearbeiter
    mdTaxons
    mdEvents
    mdExsiccatae
    mdPredefinedQueries
    mdPropStatusWerte
    mdSources
    mdSpecimens
    mdTaxaLists
    Magerrasenausprägung
    SpeziellerArtenfilter
    Pflanzenlisten
    Priorisierung
    Pflanzengemeinschaft

  End Enum

  '--------------------------------Maps-----------------------------------------
  Public Enum eMapImageWMSServiceGroup

    TopographischeKarte = 1
    Luftbild = 2

  End Enum
  ''' <summary>
  ''' Members are declared out of numeric order: GrObMap is 2 although it is listed last, and no
  ''' member has the value 3. The numbers, not the order, define each member, so Enum.GetValues
  ''' yields Images, GrObMap, WMS, WebTileServer.
  ''' </summary>
  Public Enum eMapTypes
    Images = 1
    WMS = 4
    WebTileServer = 5

    GrObMap = 2
  End Enum
  ''' <summary>
  ''' WMS and WebTileServer have other values here (3 and 2) than in eMapTypes (4 and 5), so
  ''' translating between the two types must go by member name, not by number. No member has the
  ''' value 0 or 1.
  ''' </summary>
  Public Enum eMapImageModus

    WebTileServer = 2
    WMS = 3
  End Enum
  Public Enum eLegendenPosition

    ''' <summary>
    ''' Keine_Legende is 0, so a variable of this type that was never set means no legend. The
    ''' positions that follow count up implicitly to 4 for Legende_Aussen_Rechts.
    ''' </summary>
    Keine_Legende = 0
    Legende_Innen_Oben_Links
    Legende_Innen_Oben_Rechts
    Legende_Aussen_Unten
    Legende_Aussen_Rechts

  End Enum
  Public Enum eMapServiceIcon

    Kreis = 1
    Viereck = 2
    Dreieck_Spitze = 3
    Dreieck_Basis = 4

  End Enum
  Public Enum eMapServiceLayerGeometrieType

    ''' <summary>
    ''' Only the values 1, 3 and 5 are members. A 2 or 4 converted to this type raises no error but
    ''' matches no member.
    ''' </summary>
    Punkt = 1
    Linie = 3
    Polygon = 5

  End Enum
  Public Enum eMapServiceLayerType

    Beobachtungen = 1
    OrteUndGebiete = 2

  End Enum

  Public Enum eMapType
    ''' <summary>No map type chosen (the default of a layer properties window).</summary>
    None_ = 0

    ''' <summary>
    ''' ToString returns the member name, such as Anzahl_Beobachtungen, not the Description text.
    ''' The label with spaces and brackets is available only by reading the attribute from the enum
    ''' field.
    ''' </summary>
    <Description("Fundpunktkarte")> Fundpunktkarte = 1
    <Description("Anzahl-Beobachtungen")> Anzahl_Beobachtungen = 2
    <Description("Anzahl-Arten")> Anzahl_Arten = 3
    <Description("Zeitraumkarte (Diagramme)")> Zeitraumkarte_Diagramm = 4
    <Description("Zeitraumkarte (Icons)")> Zeitraumkarte_Icons = 5
    <Description("Nachweissicherheit")> Nachweissicherheit = 6
    <Description("Einzelpunktkarte mit Beschriftung")> Einzelpunktkarte_mit_Beschriftung = 7
  End Enum
  '--------------------------------------------------------------------------------

#Region "Properties -> nach der Art der Vorgabe in der Datenbank"

  ''' <summary>
  ''' Beim Start die Anwendung verwendet wird festgestellt (Table: clsSchlüssel).
  ''' </summary>
  Public Enum eLicenseStatus
    ''' <summary>
    ''' The values start at 1, so a default-initialised eLicenseStatus holds 0, which is none of the
    ''' three states. A test for NoLicense (3) will not catch it.
    ''' </summary>
    IsActivated = 1
    IsDemoversion
    NoLicense
  End Enum

  Public Enum eLRTArten_Listentyp
    ''' <summary>
    ''' Implicit numbering gives LRTArten 1, LRTPflanzen 2, LRTTiere 3 and LRTMeeresarten 4.
    ''' </summary>
    LRTArten = 1
    LRTPflanzen
    LRTTiere
    LRTMeeresarten
  End Enum

  Public Enum eLRTArten_Lebensform
    G = 1 'Gesellschaften
  End Enum

  Public Enum eLRTArten_Meer
    ''' <summary>
    ''' Beide takes 3 implicitly and is its own value. The enum has no Flags attribute, so it is not
    ''' built by combining Nordsee and Ostsee.
    ''' </summary>
    Nordsee = 1
    Ostsee
    Beide
  End Enum


#End Region '"Properteies -> nach der Art der Vorgabe in der Datenbank"

  Public Enum eLockEntity
    ''' <summary>
    ''' Beobachtungen is 1, OrteUndGebiete 2, Beobachter 3 and Herkunft 4. The first two have the
    ''' same numbers as in eMapServiceLayerType, but the two are separate types and need an explicit
    ''' conversion.
    ''' </summary>
    Beobachtungen = 1
    OrteUndGebiete
    Beobachter
    Herkunft
  End Enum
  Public Enum eLand
    ''' <summary>
    ''' Nicht_erkannt is 0 although it is listed second, so an unset eLand means not recognised
    ''' rather than Deutschland.
    ''' </summary>
    Deutschland = 1
    Nicht_erkannt = 0
  End Enum

  Public Enum eKorrekturTyp

    ''' <summary>
    ''' Codes are grouped by number range: BirdBase checks use 1 to 40 (2 is not assigned), BatBase
    ''' checks use 101 to 120, and the remaining notices use 201 to 226. Each member's meaning is
    ''' bound to its number, so new codes belong in the matching range and existing numbers should
    ''' not be reused.
    ''' </summary>
    <Description("Das Alter des Vogels wurde im Vergleich zur letzten Beobachtung jünger angegeben.")> BirdBase_Alter_Not_Valid = 1
    <Description("Das Geschlecht des Vogels wurde im Vergleich zur letzten Beobachtung geändert.")> BirdBase_Geschlecht_Changed_Last = 3
    <Description("Das Gewicht wurde außerhalb des zugelassenen Bereiches angegeben.")> BirdBase_Gewicht_Not_Valid = 4
    <Description("Die Anzahl angegebener Nestgeschwister im Status stimmt nicht mit den angegebenen Nestgeschwistern überein.")> BirdBase_Nestgeschwister_Not_Valid = 5
    <Description("Die Daten wurden unvollständig übernommen. Bitte Bemerkung ansehen.")> BirdBase_Import_Not_Complete = 6
    <Description("Die Flügellänge wurde außerhalb des zugelassenen Bereiches angegeben.")> BirdBase_Fluegellaenge_Not_Valid = 7
    <Description("Die Teilfederlänge wurde außerhalb des zugelassenen Bereiches angegeben.")> BirdBase_Teilfederlaenge_Not_Valid = 8
    <Description("Die Vogelart wurde im Vergleich zur letzten Beobachtung geändert.")> BirdBase_Art_Changed_Last = 9
    <Description("Ein Status weist den Vogel als Brutvogel aus. Er ist aber noch nicht geschlechtsreif.")> BirdBase_Brutvogel_Not_Valid = 10

    <Description("Das Datum wurde nicht angegeben.")> BirdBase_Datum_Not_Set = 11
    <Description("Das angegebene Datum ist nicht gültig.")> BirdBase_Datum_Not_Valid = 12
    <Description("Die Ringnummer wurde nicht angegeben.")> BirdBase_Ringnummer_Not_Set = 13
    <Description("Die angegebene Ringnummer ist nicht gültig.")> BirdBase_Ringnummer_Not_Valid = 14
    <Description("Das Alter wurde nicht angegeben.")> BirdBase_Alter_Not_Set = 15
    <Description("Der Beringer wurde nicht angegeben.")> BirdBase_Beringer_Not_Set = 16
    <Description("Der Finder wurde nicht angegeben.")> BirdBase_Finder_Not_Set = 17
    <Description("Die angegebene Zentrale ist unbekannt.")> BirdBase_Ringnummer_Zentrale_Not_Valid = 18
    <Description("Die angegebene Ringserie ist unbekannt.")> BirdBase_Ringnummer_Ringserie_Not_Valid = 19
    <Description("Die angegebene Ringnummer ist nicht dem angegebenen Beringer zugeordnet.")> BirdBase_Ringnummer_Not_For_Beobachter = 20
    <Description("Die angegebene Ringnummer (Umberingung) ist nicht dem angegebenen Beringer zugeordnet.")> BirdBase_Ringnummer_Umberingung_Not_For_Beobachter = 21
    <Description("Die angegebene Ringnummer (Zusatzring) ist nicht dem angegebenen Beringer zugeordnet.")> BirdBase_Ringnummer_Zusatzring_Not_For_Beobachter = 22
    <Description("Die Vogelart wurde nicht angegeben.")> BirdBase_Art_Not_Set = 23
    <Description("Die Koordinate des Fundpunktes wurde nicht angegeben.")> BirdBase_Coords_Not_Set = 24
    <Description("Der Fundort des Fundpunktes wurde nicht angegeben.")> BirdBase_Ort_Not_Set = 25
    <Description("Es wurde ein Partner angegeben, aber der Vogel ist nicht adult.")> BirdBase_Partner_Not_Valid = 26
    <Description("Es wurde ein Wiederfund nach einem Totfund gemeldet.")> BirdBase_Wiederfund_After_Totfund = 27
    <Description("Es wurde mindestens ein Kind angegeben, aber der Vogel ist nicht adult.")> BirdBase_Kinder_Not_Valid = 28
    <Description("Es wurde zu diesem Zeitpunkt an diesem Ort bereits ein Wiederfund gemeldet.")> BirdBase_Wiederfund_In_DataBase = 29
    <Description("Es wurde ein Wiederfund vor einer Beringung gemeldet.")> BirdBase_Wiederfund_Before_Beringung = 30

    <Description("Es wurde zu diesem Zeitpunkt an diesem Ort bereits eine Beringung gemeldet.")> BirdBase_Beringung_In_DataBase = 31
    <Description("Die Vogelart wurde im Vergleich zur Beringung geändert.")> BirdBase_Art_Changed_Beringung = 32
    <Description("Das Geschlecht des Vogels wurde im Vergleich zur Beringung geändert.")> BirdBase_Geschlecht_Changed_Beringung = 33
    <Description("Der Abstand zum gewählten Fundort beträgt mehr als 10 km.")> BirdBase_Vector_Ort_Over_10000 = 34
    <Description("Es wurde das Gewicht des Vogels angegeben, jedoch fehlt die Angabe der Uhrzeit.")> BirdBase_Gewicht_Without_Time = 35
    <Description("Ein Status weist den Vogel als Jungvogel aus. Er ist jedoch adult.")> BirdBase_Jungvogel_Not_Valid = 36
    <Description("Es wurde zu diesem Zeitpunkt an diesem Ort bereits ein Wiederfund mit anderer Genauigkeit gemeldet.")> BirdBase_Wiederfund_In_DataBase_Minutengenau = 37
    <Description("Es wurde zu diesem Zeitpunkt an diesem Ort bereits eine Beringung mit anderer Genauigkeit gemeldet.")> BirdBase_Beringung_In_DataBase_Minutengenau = 38
    <Description("Es wurde zu diesem Zeitpunkt bereits ein Wiederfund mit ähnlichen Koordinaten gemeldet.")> BirdBase_Wiederfund_In_DataBase_Near = 39
    <Description("Es wurde zu diesem Zeitpunkt bereits eine Bertingung mit ähnlichen Koordinaten gemeldet.")> BirdBase_Beringung_In_DataBase_Near = 40

    ''' <summary>
    ''' Several BatBase descriptions repeat a BirdBase text word for word, as BatBase_Datum_Not_Set
    ''' does with BirdBase_Datum_Not_Set. So a description cannot identify a single code, and
    ''' lookups have to compare by value or by name.
    ''' </summary>
    <Description("Das Datum wurde nicht angegeben.")> BatBase_Datum_Not_Set = 101
    <Description("Das angegebene Datum ist nicht gültig.")> BatBase_Datum_Not_Valid = 102
    <Description("Die Koordinate des Fundpunktes wurde nicht angegeben.")> BatBase_Coords_Not_Set = 103
    <Description("Der Beringungs- bzw. Fundort wurde nicht angegeben.")> BatBase_Ort_Not_Set = 104
    <Description("Der Beringer wurde nicht angegeben.")> BatBase_Beringer_Not_Set = 105
    <Description("Der Beobachter wurde nicht angegeben.")> BatBase_Finder_Not_Set = 106
    <Description("Es wurde ein Wiederfund vor einer Beringung gemeldet.")> BatBase_Wiederfund_Before_Beringung = 107
    <Description("Es wurde ein Wiederfund nach einem Totfund gemeldet.")> BatBase_Wiederfund_After_Totfund = 108
    <Description("Es wurde zu diesem Zeitpunkt an diesem Ort bereits eine Beringung gemeldet.")> BatBase_Beringung_In_DataBase = 109
    <Description("Es wurde zu diesem Zeitpunkt an diesem Ort bereits ein Wiederfund gemeldet.")> BatBase_Wiederfund_In_DataBase = 110
    <Description("Die Fledermausart wurde im Vergleich zur letzten Beobachtung geändert.")> BatBase_Art_Changed_Last = 111
    <Description("Die Fledermausart wurde im Vergleich zur Beringung geändert.")> BatBase_Art_Changed_Beringung = 112
    <Description("Das Gewicht wurde außerhalb des zugelassenen Bereiches angegeben.")> BatBase_Masse_Not_Valid = 113
    <Description("Die Unterarmlänge wurde außerhalb des zugelassenen Bereiches angegeben.")> BatBase_Unterarm_Not_Valid = 114
    <Description("Die Länge des 5. Fingers wurde außerhalb des zugelassenen Bereiches angegeben.")> BatBase_5Finger_Not_Valid = 115
    <Description("Die Fledermausart wurde nicht angegeben.")> BatBase_Art_Not_Set = 116
    <Description("Zu diesem Wiederfund ist keine Beringung vorhanden.")> BatBase_Wiederfund_Without_Beringung = 117
    <Description("Das Geschlecht des Tieres wurde im Vergleich zur letzten Beobachtung geändert.")> BatBase_Geschlecht_Changed_Last = 118
    <Description("Das Geschlecht des Tieres wurde im Vergleich zur Beringung geändert.")> BatBase_Geschlecht_Changed_Beringung = 119
    <Description("Es ist bereits eine Beringung zu dieser Ringnummer vorhanden.")> BatBase_More_than_One_Beringung = 120
    ''' <summary>
    ''' From 201 on, the names carry no BirdBase or BatBase prefix, and the numbers follow on
    ''' without gaps up to 226.
    ''' </summary>
    <Description("Das Aktenzeichen des Wiederfundes ist ungültig.")> SDF_Refinde_Invalid_Akte = 201
    <Description("Das erwartete Feld des Wiederfundes ist ungültig.")> SDF_Refinde_Invalid_Erwartet = 202
    <Description("Die Region des Wiederfundes ist ungültig.")> SDF_Refinde_Invalid_Region = 203
    <Description("Das Aktenzeichen (Muster) ist ungültig.")> SDF_Muster_Invalid_Akte = 204
    <Description("Das erwartete Feld (Muster) ist ungültig.")> SDF_Muster_Invalid_Erwartet = 205
    <Description("Die Region (Muster) ist ungültig.")> SDF_Muster_Invalid_Region = 206
    <Description("Nachricht der Landesringzentrale.")> Nachricht_LRZS = 207
    <Description("Die Angabe der Landesringzentrale ist ungültig.")> LRZS_Invalid = 208
    <Description("Der Beringercode ist ungültig.")> SDF_BeringerCode_Invalid = 209
    <Description("Der Beringercode fehlt.")> SDF_BeringerCode_Missing = 210
    <Description("Der Beringercode enthält keine Nummer.")> SDF_BeringerCode_Without_Nummer = 211
    <Description("Die Beringung ist identisch vorhanden und wird aktualisiert.")> BeringungEsIstExaktIdenitischVorhanden_AberEsWirdAktualisiert = 212
    <Description("Die Beringung ist mit anderer Genauigkeit vorhanden und wird aktualisiert.")> BeringungEsIstMitAndererGenauigkeitVorhanden_AberEsWirdAktualisiert = 213
    <Description("Die Beringung ist mit ähnlicher Koordinate vorhanden und wird aktualisiert.")> BeringungEsIstMitAehnlicherKoordinateVorhanden_AberEsWirdAktualisiert = 214
    <Description("Der Wiederfund ist identisch vorhanden und wird aktualisiert.")> WiederfundEsIstExaktIdenitischVorhanden_AberEsWirdAktualisiert = 215
    <Description("Der Wiederfund ist mit anderer Genauigkeit vorhanden und wird aktualisiert.")> WiederfundEsIstMitAndererGenauigkeitVorhanden_AberEsWirdAktualisiert = 216
    <Description("Der Wiederfund ist mit ähnlicher Koordinate vorhanden und wird aktualisiert.")> WiederfundEsIstMitAehnlicherKoordinateVorhanden_AberEsWirdAktualisiert = 217
    <Description("Es wurde nur eine der Uhrzeiten angegeben.")> FelderNurDieEineUhrzeitAngegeben = 218
    <Description("Es wurde keine Uhrzeit angegeben.")> FelderKeineUhrzeitAngegeben = 219
    <Description("Die Uhrzeit ist ungenau.")> FelderUhrzeitUngenau = 220
    <Description("Die Uhrzeit ist nicht plausibel.")> FelderUhrzeitNichtPlausibel = 221
    <Description("Die Art wurde automatisch angepasst.")> BeobachtungDieArtwrdeAutomatischAngepasst = 222
    <Description("Die Beobachtung ist bereits vorhanden.")> BeobachtungVorhanden = 223
    <Description("Der Beringer ist in der Beringererweiterung eingetragen.")> Beringer_in_Beringererweiterung = 224
    <Description("Der Beringer ist nicht in der Datenbank vorhanden.")> Beringer_nicht_im_NDB_vorhanden = 225
    <Description("Das Beringerfeld ist fehlerhaft.")> FehlerhaftesBeringer_Feld = 226

  End Enum
  Public Enum eKorrekturElementStatus

    ''' <summary>
    ''' Offen is 0, so a status that was never set reads as open. The values rise in the order
    ''' Offen, Bearbeitet, Abgeschlossen.
    ''' </summary>
    <Description("Offen")> Offen = 0
    <Description("Bearbeitet")> Bearbeitet = 1
    <Description("Abgeschlossen")> Abgeschlossen = 2

  End Enum

  Public Enum eKategorie

    ''' <summary>
    ''' Alle is 0 and therefore the default of any unset eKategorie. Values 1 to 7 are the species
    ''' groups that have display labels.
    ''' </summary>
    <Description("Alle Arten")> Alle = 0

    <Description("Amphibien/Reptilien")> Amphibien_Reptilien = 1
    <Description("Fische")> Fische = 2
    <Description("Säugetiere")> Saeugetiere = 3
    <Description("Vögel")> Voegel = 4
    <Description("Wirbellose")> Wirbellose = 5
    <Description("Pflanzen")> Pflanzen = 6
    <Description("Pilze")> Pilze = 7

        ''' <summary>
        ''' Unbekannt to Sonstiges (8 to 14) have no Description attribute, so reading that
        ''' attribute for them finds nothing and any label has to come from the member name.
        ''' </summary>
        Unbekannt = 8
        NotKartiert = 9
        Planzensoziologie = 10
        Biologie = 11
        MyWork = 12
        Keine = 13
        Sonstiges = 14
  End Enum

#Region "Bewertung nach Natura2000"
  Public Enum eLageImFFHGebiet

    ''' <summary>
    ''' Ja, Teilweise and Nein are 1 to 3. Because 0 is not a member, an unset value names no
    ''' position relative to an FFH area.
    ''' </summary>
    <Description("Ja")> Ja = 1
    <Description("Teilweise")> Teilweise = 2
    <Description("Nein")> Nein = 3

  End Enum

  Public Enum eKBSLRTGruppe

    ''' <summary>
    ''' The values split into two blocks: 1 to 4 are Gesamtbewertung entries and 5 to 7 are
    ''' Zusatzinfo entries. Renumbering would break any code that tells the blocks apart by number.
    ''' </summary>
    Gesamtbewertung_Habitatstrukturen = 1
    Gesamtbewertung_Arteninventar = 2
    Gesamtbewertung_Beeinträchtigungen = 3
    Gesamtbewertung_Jahr = 4
    Zusatzinfo_Begang = 5
    Zusatzinfo_LRT_Flaeche = 6
    Zusatzinfo_Bemerkungen = 7

  End Enum


#End Region 'Bewertung nach Natura2000

#Region "Bearbeiten der Kopfdaten"
  Public Enum eMBCEDataSourceModus

    ''' <summary>
    ''' none is 0, so a variable of this type that was never assigned holds none. Dataset, Online
    ''' and DataBase are 1 to 3.
    ''' </summary>
    none = 0
    Dataset = 1
    Online = 2
    DataBase = 3

  End Enum

#End Region 'Bearbeiten der Kopfdaten

End Class
