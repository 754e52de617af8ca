Imports NORNERIO.Standard.BaseClasses.Enums

Namespace NORNERIO.MultiBaseCS.Tables
    ''' <summary>
    ''' DBMS values the table definitions name but eDBMS does not list. Any marks an entry meant
    ''' for every database system; DBMS() never returns either value.
    ''' </summary>
    Public Module DBMSTables
        Public Const Any As eDBMS = CType(100, eDBMS)
        Public Const azureSQL As eDBMS = CType(107, eDBMS)
    End Module
End Namespace
