Namespace NORNERIO.MultiBaseCS.Tables
Partial Public Class clsTables

    ''' <summary>
    ''' Names of the fields that the reference update treats specially: the flags the user may
    ''' edit and the per-DBMS SQL texts of tblSQL. Callers compare them in lower case.
    ''' </summary>
    Public Class Table_Field_Access
        Public Const Flag_Visible As String = "Flag_Visible"
        Public Const Flag_Deleted As String = "Flag_Deleted"
        Public Const Flag_Sync As String = "Flag_Sync"
        Public Const Flag_DownloadQuery As String = "Flag_DownloadQuery"
        Public Const sSQLAccess As String = "sSQLAccess"
        Public Const sSQLServer As String = "sSQLServer"
        Public Const sSQLOracle As String = "sSQLOracle"
        Public Const sSQLPostgreSQL As String = "sSQLPostgreSQL"
        Public Const sSQLMySQL As String = "sSQLMySQL"
    End Class

End Class
End Namespace
