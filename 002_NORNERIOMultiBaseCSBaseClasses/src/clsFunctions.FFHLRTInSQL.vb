Partial Public Class clsFunctions

    ''' <summary>The habitat types that have FFH assessment criteria (tblFFHKBSLRT) as a comma list for IN (...); "" (no filter) when none.</summary>
    Public Function GetFFHIDsLRTInSQL(ByVal App As clsApplication) As String
        Return IntegerListInSQL(App, "SELECT DISTINCT ID_LRT FROM tblFFHKBSLRT WHERE ID_LRT > 0 AND Flag_Deleted = 0", "")
    End Function

End Class
