Imports NORNERIO.Standard.BaseClasses.Enums

Namespace Components
    ''' <summary>
    ''' Database systems the access code names in its Select Case branches but eDBMS does not list.
    ''' DBMS() never returns these values, so their branches stay dormant.
    ''' </summary>
    Public Module DBMSOther
        Public Const Sybase As eDBMS = CType(101, eDBMS)
        Public Const Empress As eDBMS = CType(102, eDBMS)
        Public Const Paradox As eDBMS = CType(103, eDBMS)
        Public Const IBM_DB2 As eDBMS = CType(104, eDBMS)
        Public Const Firebird As eDBMS = CType(105, eDBMS)
        Public Const ODBC As eDBMS = CType(106, eDBMS)
    End Module
End Namespace
