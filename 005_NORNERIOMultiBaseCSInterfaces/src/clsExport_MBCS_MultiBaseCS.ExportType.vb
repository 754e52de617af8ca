' Declares the nested export-type enumeration with explicit values 2, 4, 5 and 6.
Partial Friend Class clsExport_MBCS_MultiBaseCS

    Public Enum eExportType

        MBCE = 2
        MBCEX = 4
        ONLINE = 5
        XML = 6

    End Enum

End Class
