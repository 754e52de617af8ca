Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

''' <summary>
''' Written in the rebuild (declared nowhere): creating the MultiBaseCS exchange file that the MBCS export fills,
''' called as Functions.Create_MBCS. The file is an empty SQL Server Compact database with the marker table, whose
''' schema is then created by the program's own database update, as for a new database.
''' </summary>
Friend Module mdlCreateMBCS

    <Runtime.CompilerServices.Extension>
    Friend Function Create_MBCS(Functions As clsFunctions, FileName As String, CreateIndexes As Boolean, ShowProgress As Boolean) As Boolean
        Dim Access As New NORNERIO.Standard.Components.clsAccess
        If Not Access.CreateDatabase(FileName, eDBMS.eSQLServerCompact) Then Return False
        Using c As New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & FileName)
            c.Open()
            Using cmd As New System.Data.SqlServerCe.SqlCeCommand("CREATE TABLE MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim xApp As New clsApplication
        Dim ErrorMsg As String = ""
        With xApp.Database
            .ConnectDataBase(FileName, True, ShowProgress, ErrorMsg, True)
            If ErrorMsg <> "" Then Return False
            Dim Done As Boolean = .Version.UpdateDataBase(CreateIndexes, ErrorMsg, True)
            .CloseConnection()
            Return Done
        End With
    End Function

End Module

Partial Friend Class clsExport_MBCS_MultiBaseCS

    ''' <summary>The two-letter code of a federal state as it stands in BfN site codes (the reverse of clsFunctions.GetBundeslandFromFFHCode).</summary>
    Private Function GetFFHBundeslandCode(Bundesland As eBundeslaender) As String
        For Each Code In {"BW", "BY", "BE", "BB", "HB", "HH", "HE", "MV", "NI", "NW", "RP", "SL", "SN", "ST", "SH", "TH"}
            If _App.NetObjects.Functions.GetBundeslandFromFFHCode(Code) = Bundesland Then Return Code
        Next
        Return ""
    End Function

End Class
