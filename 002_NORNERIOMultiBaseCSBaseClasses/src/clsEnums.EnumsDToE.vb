' Defines the enumerations clsEnums uses for data tables, edit actions and the fields an edit
' changes, data types, databases, diagram types and symbols, dummy species, export formats and
' data transfer fields. Every member is a plain integer, and some members carry a German display
' text in a System.ComponentModel Description attribute, which only reflection can read. Many
' names occur in several of these enumerations with different numbers. Examples are the edit field
' sets for observations, places, files and users, and the normal and transposed transfer fields.
' Values therefore have to be matched by name between enumerations. Some enumerations have no
' member 0, while others give 0 to None or to their first choice, so the default of an unassigned
' field differs from type to type.
Imports System.ComponentModel

Partial Public Class clsEnums

    ''' <summary>
    ''' Numbering starts at 1, as in most enumerations of this class. The default value 0 of an
    ''' unassigned variable therefore matches no member.
    ''' </summary>
    Enum eEnumDataTables
        Personentypen = 1
        RegionTypen = 2
        Geschlecht = 3
        Synchronisieren = 4
        JaNein = 5
        UnklareMeldung = 6
        Bundesland = 7
        Korrekturtyp = 8
        JaNeinOhneNull = 9
        LageImFFHGebiet = 10
        KorrekturElementStatus = 11
        UserGroups = 12
        ArtDerBeobachtung = 13
        Benutzer_UseHerkuenfte = 14
        ''' <summary>
        ''' Ja and Nein (15 and 16) are separate members from JaNein (5) and JaNeinOhneNull (9).
        ''' Code that tests for one of the yes/no tables has to name each of these four members it
        ''' wants.
        ''' </summary>
        Ja = 15
        Nein = 16
    End Enum

    ''' <summary>
    ''' Several names also occur in eEditDataField and eEditDataModeOrte with different numbers.
    ''' DataValid is 17 here and 79 in eEditDataField, and SynchronisationOn is 9 here and 2 in
    ''' eEditDataModeOrte. Values must not be cast between these enumerations.
    ''' </summary>
    Enum eEditDataMode
        Daten = 1
        Details = 2
        Bemerkung = 3
        OrteSpeichern = 4
        LockStatus = 5
        OrtszuordnungLoeschen = 6
        OrtszuordnungFest = 7
        BirdBaseReferenzort = 8
        SynchronisationOn = 9
        ResetSyncUpload = 10
        ResetSyncDownload = 11
        DatenGroup = 12

        ''' <summary>
        ''' The three observation types are positive, negative and not mapped, in that order. They
        ''' are 13 to 15 here, 73 to 75 in eEditDataField and 1 to 3 in eArtBeobachtung.
        ''' </summary>
        Beobachtungstyp_Positiv = 13
        Beobachtungstyp_Negativ = 14
        Beobachtungstyp_NichtKartiert = 15
        SynchronisationOff = 16

        DataValid = 17
        KorrekturDataValid = 18
        DruckstatusValid = 19
        ''' <summary>
        ''' This group ends in AllValid, but eEditDataField ends the same group in DataValidAll
        ''' (82). A lookup of AllValid by name in eEditDataField finds nothing.
        ''' </summary>
        AllValid = 20

        Gruppenbeobachtung_Gruppe = 21
        Gruppenbeobachtung_Einzelbeobachtungen = 22
        OrtszuordnungBasisort = 23
        Filtermarkierung = 24
        Exportmarkierung = 25

        Anzahlen = 26

        ''' <summary>
        ''' From here on, members have no explicit value and count on from Anzahlen = 26.
        ''' oeAddToEtiketten is 27, oeSetTaxon is 34, Edit_WithAssi is 50 and Edit_Vorkommen is 70.
        ''' A member inserted or removed anywhere in this run shifts the number of every member
        ''' after it, and stored integers then point to other actions.
        ''' </summary>
        oeAddToEtiketten
        oeRemoveFromEtiketten
        oeSetQuellenAngabeAusLiteratur
        oeSetQuellenAngabe
        oeDeleteQuellenAngabe
        oeSetLiteraturStelle
        oeDeleteLietraturStelle
        oeSetTaxon
        oeSetSKU
        oeSetEuringCodeChange
        oeSetGefährdungskategorie
        oeSetGefährdungskategorieLand
        oeSetGefährdungskategorieEU
        oeSetGefährdungskategorieBuND
        oeSetIUCNRL
        oeSetGeschlecht
        oeSetBeansprucht
        oeSetOGRbesetzt
        oeSetReviewStatus
        oeSetKorrektukStop
        oeSetApproved
        oeSetStatusChecklist
        oeSetStatusFeldliste
        Edit_WithAssi
        Edit_NeuerOrt_Ankunft
        Edit_NeuerOrt_Ankunft_Topo
        Edit_StammdatenKomplett
        Edit_Ortanzahl
        GruppierenUngruppieren
        EditSplitt
        KeinFalsch
        Checken
        KeinFraglich
        Konvertieren
        IstGeschuetztAufheben
        IstGeschuetzt
        Redaktion
        Edit_Beobachtungsdatum_Geschaetzt
        Edit_Verhalten
        Edit_Zaehlerart
        Edit_Vollstaendigkeit
        Edit_Bestimmmungsgrad
        Edit_Genauigkeit
        Edit_Vorkommen
    End Enum

    ''' <summary>
    ''' Members from Export_aktivieren on take implicit values 6 to 10, ending with Texte = 10. No
    ''' member is 0, so an unassigned field matches no action.
    ''' </summary>
    Enum eEditDataModeOrte
        Daten = 1
        SynchronisationOn = 2
        SynchronisationOff = 3
        FilterOn = 4
        FilterOff = 5
        Export_aktivieren
        Export_deaktivieren
        ReloadItems
        ReloadNewItems
        Texte
    End Enum

    ''' <summary>
    ''' Beobachtungen = 1 and OrteUndGebiete = 2 have the same numbers as in eBookmarkEntity, but
    ''' that enumeration also has AddIns = 3, which has no member here.
    ''' </summary>
    Enum eEditableEntity
        Beobachtungen = 1
        OrteUndGebiete = 2
    End Enum

    Enum eEditDataField
        Beobachter = 1
        Bestimmer = 2
        Besitzer = 3
        ''' <summary>
        ''' The count fields run from 4 to 17 as one block, followed by AnzahlDetails at 18.
        ''' Anzahl_Max (50) and Genauigkeit_Anzahl (51) lie far outside it, so a range test over 4
        ''' to 17 misses both.
        ''' </summary>
        Anzahl = 4
        Anzahl_Maennlich = 5
        Anzahl_Weiblich = 6
        Anzahl_Bluehend = 7
        Anzahl_NichtBluehend = 8
        Anzahl_Adult = 9
        Anzahl_Juvenil = 10
        Anzahl_Geschaetzt_Adult = 11
        Anzahl_Geschaetzt_Juvenil = 12
        Anzahl_Geschaetzt_Gesamt = 13
        Anzahl_Totfund_Adult = 14
        Anzahl_Totfund_Juvenil = 15
        Anzahl_Wiederfund_Maennlich = 16
        Anzahl_Wiederfund_Weiblich = 17
        AnzahlDetails = 18
        Art = 19
        Atlas = 20
        Einheit = 21
        Herkunft = 22
        Merkmal = 23
        Nachweistyp = 24
        Qualitaet = 25
        Quartiertyp = 26
        Quelle = 27
        Reproduktion = 28
        Sammlung = 29
        VerhaltenZustand = 30
        Herausgabegenauigkeit = 31
        Verwendung = 32
        Synchronisation = 33
        WeitereBeobachter = 34
        BioTopBatBase = 35
        Habitat = 36
        Zusatzmodul = 37
        Ortsbezeichnung = 38
        Toleranz = 39
        Region = 40
        Hoehe = 41
        Biotop = 42
        Datum = 43
        MonatJahr = 44
        Bemerkung = 45
        OrtszuordnungFest = 46
        Allochthonie = 47
        Filter = 48
        Export = 49
        Anzahl_Max = 50
        Genauigkeit_Anzahl = 51
        Genauigkeit_Datum = 52
        Nachweissicherheit = 53
        Fundpunkt = 54
        Alter = 55
        Geschlecht = 56
        Fluegellaenge = 57
        Teilfederlaenge = 58
        Gewicht = 59
        Brutstatus = 60
        Fundstatus = 61
        Fundzustand = 62
        Fundursache = 63
        B_Status_1 = 64
        B_Status_3 = 65
        B_Status_4 = 66
        Bearbeitungsstatus = 67
        Sonderkennzeichen = 68
        Sonderkennzeichen_Inhalt = 69
        Sonderkennzeichen_Art = 70
        Negativnachweis = 71
        NichtKartiert = 72
        Beobachtungstyp_Positiv = 73
        Beobachtungstyp_Negativ = 74
        Beobachtungstyp_NichtKartiert = 75
        Unterarmlaenge = 76
        Finger5laenge = 77
        Daumenlaenge = 78
        ''' <summary>
        ''' These validity flags take 79 to 82 here, but the same names are 17 to 19 in
        ''' eEditDataMode, so the two enumerations must not share stored integers.
        ''' </summary>
        DataValid = 79
        KorrekturDataValid = 80
        DruckstatusValid = 81
        DataValidAll = 82
        Gruppenbeobachtung_Gruppe = 83
        Gruppenbeobachtung_Einzelbeobachtungen = 84
        Nachweissicherheit_Erstbewertung = 85
        OrtszuordnungBasisort = 86
        GeprueftAm = 87
        GeprueftVon = 88
        GeprueftAll = 89
        GeprueftInfo = 90
        Substrat = 91
        Substratzustand = 92
        Deckungsgrad = 93
        Traegerbaum = 94
        LiteraturMapping = 95
        Ersteller = 96
        VerifikationRingnummer = 97
        Besatz = 98
        Revierstatus = 99
        Fett = 100
        Muskel = 101
        Durchgang = 102
        ArtValid = 103
        txtGefährdungskategorie = 104
        GUID_Ort_Start = 105
        GUID_Ort = 106
        Flag_Fraglich = 107
        ID_Situation = 108
        Flag_Datenschutz = 109
        Flag_DatenschutzAufhebung = 110
        Flag_IstGeschuetzt = 111
        Flag_Redaktion = 112
        Flag_Exakt_Beob = 113
        ID_Zaehlart = 114
        Vollstaendigkeit = 115
        Bestaetigung = 116
        Genauigkeit = 117
        IstSicherkeit = 118
        ''' <summary>
        ''' None is declared last, but its value is 0. [Enum].GetValues sorts by value, so None
        ''' comes first there. The other members run from 1 to 118 without gaps.
        ''' </summary>
        None = 0
    End Enum

    ''' <summary>
    ''' None is 0, so an unassigned file field reads as None. The members run from 0 to 7 without
    ''' gaps.
    ''' </summary>
    Enum eEditDataFieldFile
        None = 0
        Copyright = 1
        Autor = 2
        Freigabe = 3
        AutorOeffentlich = 4
        Auftragnehmer = 5
        Motiv = 6
        MotivInfo = 7
    End Enum

    ''' <summary>
    ''' None is 0, and the members run from 0 to 18 without gaps. Synchronisation is 17 here, 33 in
    ''' eEditDataField and 1 in eEditDataFieldOrte.
    ''' </summary>
    Enum eEditDataFieldUser
        None = 0
        MaxCountListe = 1
        Benutzergruppe = 2
        Abteilung = 3
        UserSQL = 4
        AllowSQLSelect = 5
        AllowSQLUpdate = 6
        AllowDeactivateUserSQL = 7
        AllowDeactivateHerausgabe = 8
        UseHerkuenfte = 9
        AllowEditKorrekturItems = 10
        AllowExport = 11
        AllowImport = 12
        AllowFFHMonitoring = 13
        ShowNoFalse = 14
        ShowNoIntern = 15
        ShowOnlyProtected = 16
        Synchronisation = 17
        AllowExportMBCS = 18
    End Enum

    ''' <summary>
    ''' Several names also occur in eEditDataField with other numbers. Toleranz is 4 here and 39
    ''' there, and Hoehe is 5 here and 41 there, so a cast between the two selects a different
    ''' field.
    ''' </summary>
    Enum eEditDataFieldOrte
        None = 0
        Synchronisation = 1
        Betreuer = 2
        Nummer = 3
        Toleranz = 4
        Hoehe = 5
        Biotop = 6
        Region = 7
        Gewaesser = 8
        Besitzer = 9
        Kastentyp = 10
        Landschaftstyp = 11
        Gewaessertyp = 12
        Bemerkung = 13
        Synonyme = 14
        Qualitaet = 15
        Einzugsgebiet = 16
        Naturraum = 17
        Ortsstatus = 18
        Biberrevierdetail = 19
        Paechter = 20
        Eigentuemer = 21
        Filter = 22
        Bearbeiter = 23
        Schutzwuerdigkeit = 24
        ''' <summary>
        ''' The digit in each of these four names equals the value minus 21. For example,
        ''' Flag_FFHZeitraum_4 is 25 and 25 − 21 = 4, and Flag_FFHZeitraum_7 is 28 and 28 − 21 = 7.
        ''' </summary>
        Flag_FFHZeitraum_4 = 25
        Flag_FFHZeitraum_5 = 26
        Flag_FFHZeitraum_6 = 27
        Flag_FFHZeitraum_7 = 28
    End Enum

    ''' <summary>
    ''' eText is 0, so a variable or field of this type that was never assigned reads as eText.
    ''' </summary>
    Enum eDataType
        eText = 0
        eInteger = 1
        eBoolean = 2
        eDouble = 3
        eGUID = 4
        eMemo = 5
        eAuswahlText = 6
        eAuswahlID = 7
        eAuswahlGUID = 8
        eMultiValuesID = 9
        eMultiValuesGUID = 10
        eMultiValuesText = 11
        eMultiValuesInteger = 12
        eDate = 12
        eBetweenDate = 13
        eBetweenInteger = 14
        eMultiValuesDate = 15
        ''' <summary>
        ''' eNoValue (16) is a member of its own and differs from eText (0). A field that was never
        ''' assigned therefore reads as text, not as having no value.
        ''' </summary>
        eNoValue = 16
    End Enum

    ''' <summary>
    ''' Shares member names with eDataType but not all numbers. eInteger (1) and eBoolean (2) agree,
    ''' while 6 is eDatum here and eAuswahlText in eDataType. A cast between the two types turns a
    ''' date into a selection text.
    ''' </summary>
    Enum eDataTypeGebieteDetails
        eInteger = 1
        eBoolean = 2
        eDatum = 6
        eAuswahlliste = 8
        ''' <summary>
        ''' Text (9) lacks the e prefix of the other members. A name taken from eDataType, such as
        ''' eText, does not parse to a member of this type.
        ''' </summary>
        Text = 9
    End Enum

    ''' <summary>
    ''' No member is 0, so an unassigned database field names none of these databases. The values
    ''' run from 1 to 6 without gaps.
    ''' </summary>
    Enum eDatabase
        Master = 1
        MultiBaseCS = 2
        MultiBaseCS_MapData = 3
        MultiBaseCS_Referenz = 4
        MultiBaseCS_Lizenz = 5
        MultiBaseCS_BirdBaseBeringer = 6
    End Enum

    ''' <summary>
    ''' Members are listed out of numeric order, and the numbers have gaps. DiagrammTyp_Linie is 0
    ''' and is therefore the value of an unassigned variable.
    ''' </summary>
    Enum eDiagrammTyp
        DiagrammTyp_Balken = 5
        DiagrammTyp_Saeulen = 4
        DiagrammTyp_Linie = 0
        DiagrammTyp_Kurve = 1
        ''' <summary>
        ''' A chart type and its stacked form have no fixed offset. Balken goes from 5 to 7, a gap
        ''' of 2, while Saeulen goes from 4 to 12, a gap of 8, so pair them by name.
        ''' </summary>
        DiagrammTyp_Balken_Gestapelt = 7
        DiagrammTyp_Saeulen_Gestapelt = 12
    End Enum

    ''' <summary>
    ''' NichtAnzeigen is 0, so an unassigned symbol means that no symbol is shown. The other members
    ''' run without gaps from 168 to 173.
    ''' </summary>
    Enum eDiagramSymbol
        NichtAnzeigen = 0
        Kreis = 168
        Viertelkreis = 169
        Halbkreis = 170
        Dreiviertelkreis = 171
        Vollkreis = 172
        Plus = 173
    End Enum

    ''' <summary>
    ''' The last digit of each value equals the number in the member name; for example,
    ''' Dummy_3_Saeugetiere is 9999993.
    ''' </summary>
    Enum eDummyArt
        ''' <summary>
        ''' The seven values are consecutive from 9999991 to 9999997. A test for values between
        ''' 9999991 and 9999997 covers every member of this enumeration and nothing else in it.
        ''' </summary>
        Dummy_1_Amphibien = 9999991
        Dummy_2_Fische = 9999992
        Dummy_3_Saeugetiere = 9999993
        Dummy_4_Voegel = 9999994
        Dummy_5_Wirbellose = 9999995
        Dummy_6_Pflanzen = 9999996
        Dummy_7_Pilze = 9999997
    End Enum

    ''' <summary>
    ''' Numbers 1, 2, 17, 20 and 23 have no member. Casting one of them yields a value that
    ''' Enum.IsDefined reports as undefined, and its ToString returns just the digits.
    ''' </summary>
    Enum eExportTypes
        XML_FlorWin = 3
        MBFiles = 4
        ''' <summary>
        ''' Members of one format family are spread over the numbers. The Shape_ members, for
        ''' example, are 5, 6, 7, 9, 11, 13, 47 and 48, so a family cannot be found by a number
        ''' range, only by the name prefix.
        ''' </summary>
        Shape_Beobachtungen = 5
        Shape_Raster = 6
        Shape_Orte = 7
        XML_FloraMV = 8
        Shape_Orte_Transponiert = 9
        XML_BFN_Monitoring_Arten = 10
        Shape_BatBase = 11
        Mark_BatBase = 12
        Shape_Verbreitungsgebiet = 13
        XML_Beobachtungen = 14
        MBCS_MultiBaseCS = 15
        MBCS_Online = 16
        Excel_Beobachtungen = 18
        MDB_BatBase = 19
        BirdBase = 21
        REST_Naturgucker = 22
        MDB_Insectis = 24
        REST_Coleoweb = 25
        XML_Habides_Plus = 26
        MDB_Beobachtungen = 27
        REST_Ornitho = 28
        MDB_Bundeslandvorkommen = 29
        Table = 30
        REST_InSax = 31
        MBCS_Cloud = 32
        REST_Werbeo = 33
        CSV_BatBase = 34
        XML_BFN_Monitoring_LRT = 35
        MBCS_MultiBaseCS_MasterData = 36
        MBCS_Online_MasterData = 37
        CSV_Wolf = 38
        CSV_KBS_Arten = 39
        CSV_KBS_LRT = 40
        XML_BFN_Monitoring_Arten_Bulk = 41
        XML_BFN_Monitoring_LRT_Bulk = 42
        Excel_BFN_Monitoring_Arten_Verbreitung = 43
        GeoPackage_Beobachtungen = 44
        GeoPackage_Orte = 45
        REST_Batlas = 46
        Shape_BFN_Monitoring_Arten = 47
        Shape_BFN_Monitoring_LRT = 48
        Excel_FFH_Bewertungen_Arten = 49
        Excel_FFH_Bewertungen_LRT = 50
        DarwinCore = 51
        PDF_FFH_Arten = 52
        PDF_FFH_LRT = 53
    End Enum

    ''' <summary>
    ''' The values run from 1 to 7, and none is 0, so an unassigned field matches no output type.
    ''' </summary>
    Enum eExport_XML_Beobachtungen_Type
        KML = 1
        GML = 2
        GPX = 3
        XML = 4
        Wirbeltiere = 5
        Beobachtungen = 6
        GeoSparrow_Population = 7
    End Enum

    ''' <summary>
    ''' The descriptions are the texts offered for selection. ToString and Enum.Parse work with the
    ''' member names instead.
    ''' </summary>
    Enum eExport_BirdBase_Type
        <Description("Arten, SDF-Datei")> Arten_SDF = 1
        <Description("Arten, DBF-Datei")> Arten_DBF = 2
        <Description("Referenzorte, SDF-Datei")> Orte_SDF = 3
        <Description("Referenzorte, DBF-Datei")> Orte_DBF = 4
        <Description("Referenzorte, SDF-Datei, BeriHidd 4")> Orte_SDF_4 = 5
        <Description("Referenzorte, DBF-Datei, BeriHidd 4")> Orte_DBF_4 = 6
        <Description("Kreise, SDF-Datei")> Kreise_SDF = 7
        <Description("Kreise, DBF-Datei")> Kreise_DBF = 8
        <Description("Bewegungsdaten, SDF-Datei")> Beobachtungen_SDF = 9
        <Description("Bewegungsdaten, SDF-Datei, BeriHidd 4")> Beobachtungen_SDF_4 = 10
        <Description("Bewegungsdaten, Euring 2000+-Datei")> Beobachtungen_EURING_2000_Plus = 11
        <Description("Microsoft Excel-Datei (Wiederfunde mit Beringungsdaten)")> Beobachtungen_Excel_Wiederfunde_mit_Beringungsdaten = 12
        <Description("Microsoft Excel-Datei (Beobachtungen mit Bundesland-/Landesangabe)")> Beobachtungen_Excel_mit_Bundesland = 13
        <Description("Microsoft Excel-Datei (Beobachtungen mit Familienangaben)")> Beobachtungen_Excel_mit_Familienangaben = 14
        ''' <summary>
        ''' BirdBase (15) and beides (16) have no Description attribute. Reading a display text for
        ''' them through reflection finds no attribute, so a list of descriptions needs another text
        ''' for these two.
        ''' </summary>
        BirdBase = 15
        beides = 16
    End Enum

    ''' <summary>
    ''' Declaration order differs from numeric order: ID_Art (12) sits right after
    ''' Art_Wissenschaftlich (2). Enum.GetValues returns members sorted by value, so a list built
    ''' from it shows ID_Art after Kategorie (11). The Description text is reachable only through
    ''' reflection; ToString yields the member name.
    ''' </summary>
    Enum eDataTransferField
        ''' <summary>
        ''' Each Description is an entity (Art, Beobachtung or Ort), then ": ", then the field
        ''' label. Some labels contain a colon themselves: "Beobachtung: Geprüft: Datum" gives the
        ''' entity "Beobachtung" only when split at the first ": ".
        ''' </summary>
        <Description("Art: Art_Deutsch")> Art_Deutsch = 1
        <Description("Art: Art_Wissenschaftlich")> Art_Wissenschaftlich = 2
        <Description("Art: ID_Art")> ID_Art = 12
        <Description("Beobachtung: Ortsbezeichnung")> Ortsbezeichnung = 3
        <Description("Beobachtung: Datum")> Datum = 4
        <Description("Beobachtung: Monat")> Monat = 5
        <Description("Beobachtung: Jahr")> Jahr = 6
        <Description("Beobachtung: Beobachter")> Beobachter = 7
        <Description("Beobachtung: Bestimmer")> Bestimmer = 8
        <Description("Beobachtung: Weitere Beobachter")> Weitere_Beobachter = 9
        <Description("Art: ID_Kategorie")> ID_Kategorie = 10
        <Description("Art: Kategorie")> Kategorie = 11
        ''' <summary>
        ''' Many ID or GUID fields are one below their text field, as in ID_Verhalten 24 and
        ''' Verhalten 25. This does not hold for all of them: GUID_Beobachter is 13 but Beobachter
        ''' is 7, and ID_Gruppe is 101 but Artengruppe is 103. Pair them by name.
        ''' </summary>
        <Description("Beobachtung: GUID_Beobachter")> GUID_Beobachter = 13
        <Description("Beobachtung: GUID_Bestimmer")> GUID_Bestimmer = 14
        <Description("Beobachtung: MTB")> MTB = 15
        <Description("Beobachtung: MTBQ")> MTBQ = 16
        <Description("Beobachtung: Raster")> Raster = 17
        <Description("Beobachtung: ID_Toleranz")> ID_Toleranz = 18
        <Description("Beobachtung: Toleranz")> Toleranz = 19
        <Description("Beobachtung: Biotop")> Biotop = 20
        <Description("Beobachtung: Hoehe")> Hoehe = 21
        <Description("Beobachtung: Region")> Region = 22
        <Description("Beobachtung: Quelle")> Quelle = 23
        <Description("Beobachtung: ID_Verhalten")> ID_Verhalten = 24
        <Description("Beobachtung: Verhalten")> Verhalten = 25
        <Description("Beobachtung: ID_Reproduktion")> ID_Reproduktion = 26
        <Description("Beobachtung: Reproduktion")> Reproduktion = 27
        <Description("Beobachtung: ID_Nachweistyp")> ID_Nachweistyp = 28
        <Description("Beobachtung: Nachweistyp")> Nachweistyp = 29
        <Description("Beobachtung: ID_Qualitaet")> ID_Qualitaet = 30
        <Description("Beobachtung: Qualitaet")> Qualitaet = 31
        <Description("Beobachtung: ID_Besatz")> ID_Besatz = 32
        <Description("Beobachtung: Besatz")> Besatz = 33
        <Description("Beobachtung: ID_Revierstatus")> ID_Revierstatus = 34
        <Description("Beobachtung: Revierstatus")> Revierstatus = 35
        <Description("Beobachtung: ID_Quartiertyp")> ID_Quartiertyp = 36
        <Description("Beobachtung: Quartiertyp")> Quartiertyp = 37
        <Description("Beobachtung: Details zur Anzahl")> Details = 38
        <Description("Beobachtung: ID_Einheit")> ID_Einheit = 39
        <Description("Beobachtung: Einheit")> Einheit = 40
        <Description("Beobachtung: Anzahl männlich")> AnzahlMaennl = 41
        <Description("Beobachtung: Anzahl weiblich")> AnzahlWeibl = 42
        <Description("Beobachtung: Anzahl blühend")> AnzahlBluehend = 43
        <Description("Beobachtung: Anzahl nicht blühend")> AnzahlNichtBluehend = 44
        <Description("Beobachtung: Bemerkung")> Bemerkung = 45
        <Description("Beobachtung: ID_Herausgabegenauigkeit")> ID_Herausgabegenauigkeit = 46
        <Description("Beobachtung: Herausgabegenauigkeit")> Herausgabegenauigkeit = 47
        <Description("Beobachtung: ID_Verwendung")> ID_Verwendung = 48
        <Description("Beobachtung: Verwendung")> Verwendung = 49
        <Description("Beobachtung: GUID_Sammlung")> GUID_Sammlung = 50
        <Description("Beobachtung: Sammlung")> Sammlung = 51
        <Description("Beobachtung: GUID_Herkunft")> GUID_Herkunft = 52
        <Description("Beobachtung: Herkunft")> Herkunft = 53
        <Description("Beobachtung: GUID_Atlas")> GUID_Atlas = 54
        <Description("Beobachtung: Atlas")> Atlas = 55
        <Description("Beobachtung: GUID_Datenbankherkunft")> GUID_Datenbankherkunft = 56
        <Description("Beobachtung: Datenbankherkunft")> Datenbankherkunft = 57
        <Description("Beobachtung: ID_Alter")> ID_Alter = 58
        <Description("Beobachtung: Alter")> Alter = 59
        ''' <summary>
        ''' Anzahl_Min is labelled plain "Anzahl", while Anzahl_Max carries "(maximum)". Choosing
        ''' "Anzahl" therefore selects the minimum count field.
        ''' </summary>
        <Description("Beobachtung: Anzahl")> Anzahl_Min = 60
        <Description("Beobachtung: Anzahl (maximum)")> Anzahl_Max = 61
        <Description("Beobachtung: ID_GenauigkeitDatum")> ID_GenauigkeitDatum = 62
        <Description("Beobachtung: Genauigkeit (Datum)")> GenauigkeitDatum = 63
        <Description("Beobachtung: ID_GenauigkeitAnzahl")> ID_GenauigkeitAnzahl = 64
        <Description("Beobachtung: Genauigkeit (Anzahl)")> GenauigkeitAnzahl = 65
        <Description("Beobachtung: ID_Nachweissicherheit")> ID_Nachweissicherheit = 66
        <Description("Beobachtung: Nachweissicherheit")> Nachweissicherheit = 67
        <Description("Beobachtung: ID_Art_Negativnachweis")> ID_Art_Negativnachweis = 68
        <Description("Beobachtung: ID_Art_NichtKartiert")> ID_Art_NichtKartiert = 69
        <Description("Beobachtung: Erfassungsname")> Erfassungsname = 70
        <Description("Beobachtung: Flag_Basisort")> Flag_Basisort = 71
        <Description("Beobachtung: Geprüft: Datum")> Datum_GeprueftAm = 72
        <Description("Beobachtung: GUID_GeprueftVon")> GUID_GeprueftVon = 73
        <Description("Beobachtung: Geprüft: von")> GeprueftVon = 74
        <Description("Beobachtung: Geprüft: Info")> Geprueft_Info = 75
        <Description("Beobachtung: ID_Geschlecht")> ID_Geschlecht = 76
        <Description("Beobachtung: Geschlecht")> Geschlecht = 77
        <Description("Beobachtung: Aktenzeichen")> Aktenzeichen = 78
        ''' <summary>
        ''' From Autor (79) to Artengruppe (103), every member is a species field, but species
        ''' fields also sit at 1, 2 and 10 to 12. The entity of a field therefore cannot be read
        ''' from one number range, while its Description prefix names it.
        ''' </summary>
        <Description("Art: Autor")> Autor = 79
        <Description("Art: FFH, Natura 2000")> Natura2000 = 80
        <Description("Art: BNatSchG")> BNatSchG = 81
        ''' <summary>
        ''' The Red List members run from 82 to 98 without gaps. Germany comes first, then the 16
        ''' states in the alphabetical order of their description names, so RL_BY is 82 + 2 = 84.
        ''' </summary>
        <Description("Art: Rote Liste: Deutschland")> RL_DL = 82
        <Description("Art: Rote Liste: Baden Württemberg")> RL_BW = 83
        <Description("Art: Rote Liste: Bayern")> RL_BY = 84
        <Description("Art: Rote Liste: Berlin")> RL_BE = 85
        <Description("Art: Rote Liste: Brandenburg")> RL_BB = 86
        <Description("Art: Rote Liste: Bremen")> RL_HB = 87
        <Description("Art: Rote Liste: Hamburg")> RL_HH = 88
        <Description("Art: Rote Liste: Hessen")> RL_HE = 89
        <Description("Art: Rote Liste: Mecklenburg_Vorpommern")> RL_MV = 90
        <Description("Art: Rote Liste: Niedersachsen")> RL_NI = 91
        <Description("Art: Rote Liste: Nordrhein_Westfalen")> RL_NW = 92
        <Description("Art: Rote Liste: Rheinland_Pfalz")> RL_RP = 93
        <Description("Art: Rote Liste: Saarland")> RL_SL = 94
        <Description("Art: Rote Liste: Sachsen")> RL_SN = 95
        <Description("Art: Rote Liste: Sachsen_Anhalt")> RL_ST = 96
        <Description("Art: Rote Liste: Schleswig_Holstein")> RL_SH = 97
        <Description("Art: Rote Liste: Thueringen")> RL_TH = 98
        <Description("Art: SystemCode")> SystemCode = 99
        <Description("Art: Art-Kürzel")> Art_Kuerzel = 100
        <Description("Art: ID_Gruppe")> ID_Gruppe = 101
        ''' <summary>
        ''' 101 is followed by 103. 102 and 104 have no member, so Enum.IsDefined is False for them.
        ''' </summary>
        <Description("Art: Artengruppe")> Artengruppe = 103
        ''' <summary>
        ''' The place fields run from Gewaesser (105) to Flag_Schutzwuerdigkeit (125) in one block.
        ''' Flag_Schutzwuerdigkeit is the highest value of the enumeration.
        ''' </summary>
        <Description("Ort: Gewässer")> Gewaesser = 105
        <Description("Ort: ID_Kastentyp")> ID_Kastentyp = 106
        <Description("Ort: Kastentyp")> Kastentyp = 107
        <Description("Ort: ID_Landschaftstyp")> ID_Landschaftstyp = 108
        <Description("Ort: Landschaftstyp")> Landschaftstyp = 109
        <Description("Ort: ID_Gewässertyp")> ID_Gewaessertyp = 110
        <Description("Ort: Gewässertyp")> Gewaessertyp = 111
        <Description("Ort: Nummer")> Nummer = 112
        <Description("Ort: Kastennummer")> Kastennummer = 113
        <Description("Ort: Synonyme")> Synonyme = 114
        <Description("Ort: ID_Naturraum")> ID_Naturraum = 115
        <Description("Ort: Naturraum")> Naturraum = 116
        <Description("Ort: ID_Einzugsgebiet")> ID_Einzugsgebiet = 117
        <Description("Ort: Einzugsgebiet")> Einzugsgebiet = 118
        <Description("Ort: GUID_Pächter")> GUID_Paechter = 119
        <Description("Ort: Pächter")> Paechter = 120
        <Description("Ort: GUID_Eigentümer")> GUID_Eigentuemer = 121
        <Description("Ort: Eigentümer")> Eigentuemer = 122
        <Description("Ort: GUID_Bearbeiter")> GUID_Bearbeiter = 123
        <Description("Ort: Bearbeiter")> Bearbeiter = 124
        <Description("Ort: Schutzwürdigkeit")> Flag_Schutzwuerdigkeit = 125
    End Enum

    ''' <summary>
    ''' Numbered on its own from 1 to 49 without gaps, independently of eDataTransferField. The same
    ''' name carries a different number there: Kategorie is 3 here and 11 there. Map between the two
    ''' by name, never by casting the integer.
    ''' </summary>
    Enum eDataTransferFieldTransponiert
        ''' <summary>
        ''' Only text fields appear here. None of the ID_ or GUID_ members of eDataTransferField has
        ''' a counterpart, so a transposed layout carries display values and no keys.
        ''' </summary>
        <Description("Art: Art_Deutsch")> Art_Deutsch = 1
        <Description("Art: Art_Wissenschaftlich")> Art_Wissenschaftlich = 2
        <Description("Art: Kategorie")> Kategorie = 3
        <Description("Beobachtung: Datum")> Datum = 4
        <Description("Beobachtung: Monat")> Monat = 5
        <Description("Beobachtung: Jahr")> Jahr = 6
        <Description("Beobachtung: Beobachter")> Beobachter = 7
        <Description("Beobachtung: Bestimmer")> Bestimmer = 8
        <Description("Beobachtung: Weitere Beobachter")> Weitere_Beobachter = 9
        <Description("Beobachtung: Raster")> Raster = 10
        <Description("Beobachtung: Toleranz")> Toleranz = 11
        <Description("Beobachtung: Biotop")> Biotop = 12
        <Description("Beobachtung: Hoehe")> Hoehe = 13
        <Description("Beobachtung: Region")> Region = 14
        <Description("Beobachtung: Quelle")> Quelle = 15
        <Description("Beobachtung: Verhalten")> Verhalten = 16
        <Description("Beobachtung: Reproduktion")> Reproduktion = 17
        <Description("Beobachtung: Nachweistyp")> Nachweistyp = 18
        <Description("Beobachtung: Qualitaet")> Qualitaet = 19
        <Description("Beobachtung: Besatz")> Besatz = 20
        <Description("Beobachtung: Revierstatus")> Revierstatus = 21
        <Description("Beobachtung: Quartiertyp")> Quartiertyp = 22
        <Description("Beobachtung: Details zur Anzahl")> Details = 23
        <Description("Beobachtung: Einheit")> Einheit = 24
        <Description("Beobachtung: Anzahl männlich")> AnzahlMaennl = 25
        <Description("Beobachtung: Anzahl weiblich")> AnzahlWeibl = 26
        <Description("Beobachtung: Anzahl blühend")> AnzahlBluehend = 27
        <Description("Beobachtung: Anzahl nicht blühend")> AnzahlNichtBluehend = 28
        <Description("Beobachtung: Bemerkung")> Bemerkung = 29
        <Description("Beobachtung: Sammlung")> Sammlung = 30
        <Description("Beobachtung: Herkunft")> Herkunft = 31
        <Description("Beobachtung: Atlas")> Atlas = 32
        <Description("Beobachtung: Alter")> Alter = 33
        <Description("Beobachtung: Anzahl")> Anzahl_Min = 34
        <Description("Beobachtung: Anzahl (maximum)")> Anzahl_Max = 35
        <Description("Beobachtung: Genauigkeit (Datum)")> GenauigkeitDatum = 36
        <Description("Beobachtung: Genauigkeit (Anzahl)")> GenauigkeitAnzahl = 37
        <Description("Beobachtung: Geschlecht")> Geschlecht = 38
        <Description("Beobachtung: Aktenzeichen")> Aktenzeichen = 39
        <Description("Ort: Nummer")> Nummer = 40
        <Description("Ort: Synonyme")> Synonyme = 41
        ''' <summary>
        ''' Spelled KastenNummer here but Kastennummer in eDataTransferField. A case-sensitive name
        ''' lookup, which is the default of Enum.Parse, does not match the two.
        ''' </summary>
        <Description("Ort: KastenNummer")> KastenNummer = 42
        ''' <summary>
        ''' The place fields carry an Ort suffix because Biotop, Hoehe, Region and Bemerkung already
        ''' name the observation fields in this enumeration, and member names must be unique.
        ''' </summary>
        <Description("Ort: Biotop")> BiotopOrt = 43
        <Description("Ort: Hoehe")> HoeheOrt = 44
        <Description("Ort: Region")> RegionOrt = 45
        ''' <summary>
        ''' This Description reads "Ort: Gewaesser", while eDataTransferField uses "Ort: Gewässer"
        ''' with the number 105. A match by display text fails as well as a match by number.
        ''' </summary>
        <Description("Ort: Gewaesser")> Gewaesser = 46
        <Description("Ort: Bemerkung")> BemerkungOrt = 47
        ''' <summary>
        ''' The prefix "Ortsdetails:" occurs only in this enumeration. Baumart and
        ''' BekanntSeit_Erstansiedlung have no counterpart in eDataTransferField.
        ''' </summary>
        <Description("Ortsdetails: Baumart")> Baumart = 48
        <Description("Ortsdetails: Bekannt seit / Erstansiedlung")> BekanntSeit_Erstansiedlung = 49
    End Enum

End Class
