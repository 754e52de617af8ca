' Declares, inside clsMemoryData, the enum that names each category of lookup data held in memory.
' Each category is a fixed integer from 1 to 68, so code that stores or compares these values by
' number keeps meaning the same category however the members are ordered.
Partial Public Class clsMemoryData

#Region " Member enum eMemoryDataType - Daten, die im Speicher gehalten werden "
    ''' <summary>
    ''' Each category of in-memory lookup data has an explicit number, so adding a member never
    ''' shifts the others. The number 21 is not assigned.
    ''' </summary>
    Public Enum eMemoryDataType
        ''' <summary>
        ''' Numbering starts at 1, so the default value 0 of an unset eMemoryDataType variable
        ''' matches no member, and an unset category can be told apart from every real one.
        ''' </summary>
        IDKategorieFromIDArt = 1
        Toleranz = 2
        Gewaessertyp = 3
        Landschaftstyp = 4
        Beobachter = 5
        Kastentyp = 6
        Ortstyp = 7
        GeometrieReferenzen = 8
        Herkunft = 9
        Sammlung = 10
        Nachweistyp = 11
        Verhalten = 12
        Reproduktion = 13
        Quartiertyp = 14
        Einheit = 15
        UserFields = 16
        BatBaseKuerzel = 17
        Biotoplisten = 18
        Kategorien = 19
        Artengruppen = 20
        FundTyp = 22
        Secundum = 23
        ArtenTyp = 24
        GenauigkeitAnzahl = 25
        UserRefList = 26
        GeometrieZusatzinfo = 27
        GeometrieZusatzinfoKategorie = 28
        Ort = 29
        GenauigkeitDatum = 30
        Alter = 31
        BStatus1 = 32
        Brutstatus = 33
        BStatus3 = 34
        BStatus4 = 35
        Qualitaet = 36
        SonderkennzeichenArt = 37
        SonderkennzeichenInhalt = 38
        Fundzustand = 39
        Fundursache = 40
        Fundstatus = 41
        AliasTyp = 42
        Verweistyp = 43
        BeobachterBirdBase = 44
        MonitoringTyp = 45
        Habitat = 46
        Nachweissicherheit = 47
        Atlas = 48
        SpezielleArtengruppen = 49
        Besatz = 50
        Revierstatus = 51
        Anrede = 52
        AnzahlTyp = 53
        LRT = 54
        VerifikationRingnummer = 55
        LRTwithCode = 56
        Verwendung = 57
        Herausgabe = 58
        LRTArtenListe = 59

        Bearbeiter = 60
        MappingType = 61
        Artliste = 62
        DataAccuracy = 63
        Detailfelder = 64
        NachweisGenauigkeit = 65
        Collections_BeiTrap_Regionen_List = 66
        ''' <summary>
        ''' Owner, at 68, holds the highest value in use.
        ''' </summary>
        Territorienbezeichnung = 67
        ''' <summary>Name of the owner (eOwner) of an official record, by ID_Owner.</summary>
        Owner = 68
    End Enum
#End Region

End Class
