Option Strict On
Option Explicit On

Partial Class clsEnums
    ''' <summary>
    ''' None (0) is the value for objects that belong to no species or habitat-type relation;
    ''' the other values each name the relation table they use.
    ''' </summary>
    Public Enum eFFHRelType
        None = 0        'Objekt gehört zu keiner bestimmten Art/Lebensraumtyp Relation
        ArtRel = 1      'Art RelObj ([tblFFHArtRelObjekt])
        LRTRel = 2      'Lebensraumtyp RelObj([tblFFHLebensraumtypRelObjekt])
        ArtVGR = 3      'VogelschutzGebietArt RelObj ([tblFFHArtVogelschutzgebietRelObjekt])
    End Enum

    Public Enum eVerbreitungstyp
        X = 1       'Vorkommend
        E = 2       'Erloschen
        I = 3       'unbeständig eingebracht
        C = 4       'potentiell
        NS = 5      'Aktuelle Vorkommen
        NP = 6      'Präsenz nicht bestätigt
    End Enum

    Public Enum eFFHKBSMainType
        Bewertung = 1 'KBS mit Bewertung
        Bewertung_Artikel5 = 2 'KBS mit Umsetzung Artikel5-Bericht
        Million_AdditionalValue = 97 'KBS Teil Million AdditionalValues
        Million_Column = 98 'KBS Teil Million Columns
        Million = 99 'KBS Million
    End Enum

    ''' <summary>
    ''' Values are explicit and not contiguous, so casting an unlisted integer gives an unnamed
    ''' value rather than an error.
    ''' </summary>
    Public Enum eFFHKBSCategory
        Population = 1              'Population
        Habitat = 2                 'Habitat
        Beeintrachtigung_Gefahr = 3 'Beeinträchtigungen / Gefährdungen
        Erhaltungsmassnahmen = 4    'Erhaltungsmaßnahmen
        Teilflaechen = 5            'Teilflächen
        Artikel17 = 10              'Artikel 17-Bericht
        Artikel5 = 15               'Artikel 5-Bericht
        Gesamt = 20                 'Gesamteinschätzung
        Monitoring = 25             'Monitoring
    End Enum

    ''' <summary>
    ''' Two numbered ranges (1 to 6 and 11 to 17) plus 50; a range check must allow for the
    ''' gaps.
    ''' </summary>
    Public Enum eLRTEntwicklungstyp
        InBehandlung = 1
        Pflege = 2
        Entwicklung = 3
        Wiederherstellung = 4
        Neuanlage = 5
        Nutzungsanpassung = 6
        Landwirtschaft_Nutzung_Intensivierung = 11
        Landschaftsgestaltung = 12
        NSG_Schutz = 13
        Abfallbeseitigung = 14
        Forstwirtschaft_keine_Nutzung = 15
        Sonstige_Massnahmen = 16
        Massnahme_Erholung_Tourismus = 17
        Kein_Bedarf = 50
    End Enum

End Class
