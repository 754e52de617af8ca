' BirdBase codes the movement-data converter (clsConverter_BirdBase) and ctlImportBirdBase set.
' Written from their callers; the numbers continue the reference-list IDs the readers already use
' literally (Fundzustand 403, Fundursache 328, Sonderkennzeichen 486/499).
Partial Public Class clsEnums

    Public Enum eToleranzNumeric
        unbekannt = 0
    End Enum

    Public Enum eVerifikationRing
        abgelesen = 560
        nicht_abgelesen = 561
    End Enum

    Public Enum eFundzustand
        Fund_Funktion_vorhanden_entfernt = 404
    End Enum

    Public Enum eFundursache
        Vom_Ring_entfernt = 329
    End Enum

    Public Enum eArt
        Großtrappe = 176
    End Enum

    Public Enum eBrutstatus_2
        Brutzeitnachweis_einer_Art = 570
        Revier = 571
    End Enum

End Class
