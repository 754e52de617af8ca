' Extends the shared base enums with codes for BirdBase SDF source formats, insect data kinds,
' import and export state, and import results. Callers reach both sets through one class name.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Public Class clsEnums
    Inherits NORNERIO.MultiBaseCS.BaseClasses.clsEnums

    ''' <summary>
    ''' Values run from 1 to 28 with no 0 member, so a value of 0 matches no format.
    ''' </summary>
    Public Enum eTypeBirdBaseSDF
        BeriHidd_Wiederfunde = 1
        BeriHidd_Beringungen = 2
        BeriHidd_Wiederfunde_DOS = 3
        GreifswalderOie_Beringungen = 4
        EURING_2000_Plus = 5
        BeriHidd_4_Wiederfunde = 6
        BeriHidd_4_Beringungen = 7
        XML_Online = 8
        GreifswalderOie_Wiederfunde = 9
        ICora_CSV = 10
        ''' <summary>
        ''' BirdBase-XLSX: Import, SDF-Export
        ''' </summary>
        Geese_Beringungen_XLSX = 11
        ''' <summary>
        ''' BirdBase-XLSX: Import
        ''' </summary>
        Geese_Wiederfunde_XLSX = 12
        ''' <summary>
        ''' BirdBase-XLSX-Standard: Import, SDF-Export
        ''' </summary>
        Larus_Beringungen_XLSX = 13
        ''' <summary>
        ''' BirdBase-XLSX-Standard: Import
        ''' </summary>
        Larus_Wiederfunde_XLSX = 14
        ''' <summary>
        ''' BirdBase-CSV: Import, SDF-Export
        ''' </summary>
        Larus_Klein_Beringungen_CSV = 15
        ''' <summary>
        ''' BirdBase-CSV: Import
        ''' </summary>
        Larus_Klein_Wiederfunde_CSV = 16
        Larus_Ridibundus_Beringungen_XLSX = 17
        Larus_Ridibundus_Wiederfunde_XLSX = 18
        Grosstrappe_Wiederfunde_XLSX = 19
        Mandarinente_Wiederfunde_XLSX = 20
        Zwergseeschwalbe_XLSX = 21
        Buntfußsturmschwalbe_XLSX = 22
        DoProgeBinDaten = 23
        BirdringerDaten = 24
        Kopenhagen = 25
        Kopenhagen_Neunredder_Exporte = 26
        Seevoegel_Beringungen_XLSX = 27
        Seevoegel_Wiederfunde_XLSX = 28
    End Enum

    Public Enum eTypeInsectis
        ''' <summary>
        ''' Insectis is 0, so an unset value of this type reads as Insectis.
        ''' </summary>
        Insectis = 0
        Mykis = 1
    End Enum

    Public Enum eTypeBirdBaseStatus
        Ungeprueft = 1
        Geprueft_OK = 2
        Geprueft_Fehlerhaft = 3
        Importiert = 4
    End Enum

    ''' <summary>
    ''' eImportState and eExportState share the same 0, 1, 2 layout, and 0 is what an unset field
    ''' holds.
    ''' </summary>
    Public Enum eImportState As Integer
        NoImport = 0
        InProgress = 1
        CancelQuestioned = 2
    End Enum

    Public Enum eExportState As Integer
        NoWork = 0
        InProgress = 1
        CancelQuestioned = 2
    End Enum

    Public Enum eImportResult As Integer
        ''' <summary>
        ''' Cancel is 0, so an eImportResult that was never assigned reads as Cancel rather than as
        ''' an error.
        ''' </summary>
        Cancel = 0
        Successful = 1
        ImportError = 2
        NoImportData = 3
    End Enum

End Class
