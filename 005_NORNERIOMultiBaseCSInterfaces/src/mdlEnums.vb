''' <summary>
''' Declares the project's public enumerations: source data formats, a checking status, run states
''' for import and export, an import result and an Insectis/Mykis choice. Every member has an
''' explicit value.
''' </summary>
Public Module mdlEnums

    ''' <summary>
    ''' No member is 0, so a variable of this type that was never assigned holds a value outside the
    ''' enum.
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
        Geese_Beringungen_XLSX = 11
        Geese_Wiederfunde_XLSX = 12
        Larus_Beringungen_XLSX = 13
        Larus_Wiederfunde_XLSX = 14
    End Enum

    Public Enum eTypeBirdBaseStatus
        Ungeprueft = 1
        Geprueft_OK = 2
        Geprueft_Fehlerhaft = 3
        Importiert = 4
    End Enum

    Public Enum eImportState
        NoImport = 0
        InProgress = 1
        CancelQuestioned = 2
    End Enum

    Public Enum eExportState
        NoWork = 0
        InProgress = 1
        CancelQuestioned = 2
    End Enum

    Public Enum eImportResult
        Cancel = 0
        Successful = 1
        ImportError = 2
    End Enum

    Public Enum eTypeInsectis
        Insectis = 0
        Mykis = 1
    End Enum

End Module
