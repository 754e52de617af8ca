Imports System.Data.Common
Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class clsFunctions

    ''' <summary>
    ''' Marks the given records for the filter ("Filtermarkierung einschalten" in 003 ctlAnalysis), the
    ''' counterpart of Reset_Flag_Filter: on MySQL and SQL Server the Flag_Filter column of tblDaten is set,
    ''' on every other DBMS each record gets a row in the filter table unless it has one already.
    ''' </summary>
    Public Sub Set_Flag_Filter(Application As clsApplication, GUIDs_Daten As List(Of String))
        Dim SQL As String
        Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
            Case eDBMS.eMySQL, eDBMS.eSQLServer
                SQL = "UPDATE tblDaten SET Flag_Filter=1 WHERE GUID_Daten=@GUID"
            Case Else
                Dim Table = Application.Database.FilterTable
                SQL = "INSERT INTO " & Table & " (GUID_Daten,Flag_Filter) SELECT @GUID,1 WHERE NOT EXISTS (SELECT 1 FROM " & Table & " WHERE GUID_Daten=@GUID)"
        End Select
        Using Command = CType(Application.Database.OLEDBConnection, DbConnection).CreateCommand
            Command.CommandText = SQL
            Command.CommandTimeout = Application.Database.CommandTimeOut
            Command.Transaction = TryCast(Application.Database.OLEDBTransaction, DbTransaction)
            Dim GUID = Command.CreateParameter
            GUID.ParameterName = "@GUID"
            Command.Parameters.Add(GUID)
            For Each GUID_Daten In GUIDs_Daten
                GUID.Value = New Guid(GUID_Daten)
                Command.ExecuteNonQuery()
            Next
        End Using
    End Sub

End Class
