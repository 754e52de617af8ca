Imports NORNERIO.Standard.Components

''' <summary>The MultiBaseCS helpers that need the session (clsApplication).</summary>
Partial Public Class clsGlobalFunctions

    Private Shared Function ParamPrefix(App As clsApplication) As String
        Return If(App.Database.DBMS = eDBMS.eOracle, ":", "@")
    End Function

    ''' <summary>
    ''' Sets Date_Changed to now on the record GUID of a synchronised table, so the cloud sync sends it again.
    ''' With an empty GUID, InList names the records: a comma list of formatted GUIDs or a sub-select of GUIDs.
    ''' </summary>
    Public Shared Function UpdateChangeDateByGUID(App As clsApplication, Table As clsCloudTables.eCloudTables, GUID As String, Optional InList As String = "") As Integer
        Dim oTable As New clsCloudTable(App, Table)
        If oTable.TableName = "" OrElse oTable.GUID_FieldName = "" Then Return 0
        If GUID_Empty(GUID) = False Then
            Return UpdateChangeDateByWhereClause(App, Table, oTable.GUID_FieldName & "=" & FormatGUID(GUID, App.Database.OLEDBConnection, ",", True))
        ElseIf InList.Trim <> "" Then
            Return UpdateChangeDateByWhereClause(App, Table, oTable.GUID_FieldName & " IN (" & InList & ")")
        End If
        Return 0
    End Function

    ''' <summary>Sets Date_Changed to now on the rows of a synchronised table that WhereClause selects; returns the row count.</summary>
    Public Shared Function UpdateChangeDateByWhereClause(App As clsApplication, Table As clsCloudTables.eCloudTables, WhereClause As String, Optional IsInsertUpdateLock As Boolean = True) As Integer
        Dim oTable As New clsCloudTable(App, Table)
        If oTable.TableName = "" OrElse App.Database.OLEDBConnection Is Nothing Then Return 0
        Dim SQL As String = "UPDATE " & oTable.TableName & " SET Date_Changed=" & ParamPrefix(App) & "Date_Changed" & If(WhereClause.Trim <> "", " WHERE " & WhereClause, "")
        ' As clsAccess.Execute does: the lock hints of the DBMS go into the statement unless switched off.
        If IsInsertUpdateLock Then App.NetObjects.Access.InsertUpdateLock(App.Database.OLEDBConnection, SQL)
        Dim Q = App.NetObjects.Query
        Q.InitQuery(SQL)
        Q.AddParameterWithValue("Date_Changed", Now)
        Return Q.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' Records a deleted GUID in tblDeletedRecords (not yet sent: Flag_InService=0), so the cloud sync
    ''' deletes it on the server too. A GUID already recorded is marked as not sent again.
    ''' </summary>
    Public Shared Function InsertToDeletedRecords(App As clsApplication, GUID As String, Ref_ID As Integer) As Boolean
        If App.Database.OLEDBConnection Is Nothing OrElse GUID_Empty(GUID) Then Return False
        Dim Cnn As Object = App.Database.OLEDBConnection
        Dim P As String = ParamPrefix(App)
        Dim ID_DR As Integer = CInt(NZ(App.NetObjects.Access.DLookup(Cnn, "ID_DR", "tblDeletedRecords", "GUID_DR=" & FormatGUID(GUID, Cnn, ",", True), App.Database.CommandTimeOut, App.Database.OLEDBTransaction), 0))
        Dim Q = App.NetObjects.Query
        If ID_DR = 0 Then
            ID_DR = CInt(NZ(App.NetObjects.Access.DMax(Cnn, "ID_DR", "tblDeletedRecords", "", App.Database.CommandTimeOut, App.Database.OLEDBTransaction), 0)) + 1
            Q.InitQuery("INSERT INTO tblDeletedRecords (ID_DR,GUID_DR,Ref_ID,Flag_InService,Delete_Date) VALUES (" & ID_DR & "," & FormatGUID(GUID, Cnn, ",", True) & "," &
                        P & "Ref_ID," & P & "Flag_InService," & P & "Delete_Date)")
        Else
            Q.InitQuery("UPDATE tblDeletedRecords SET Ref_ID=" & P & "Ref_ID,Flag_InService=" & P & "Flag_InService,Delete_Date=" & P & "Delete_Date WHERE ID_DR=" & ID_DR)
        End If
        Q.AddParameterWithValue("Ref_ID", Ref_ID)
        Q.AddParameterWithValue("Flag_InService", False)
        Q.AddParameterWithValue("Delete_Date", Now)
        Return Q.ExecuteNonQuery() > 0
    End Function

    ''' <summary>InsertToDeletedRecords for the GUID in column GUIDColumn of every row of the first table.</summary>
    Public Shared Function InsertToDeletedRecordsDataset(App As clsApplication, Data As DataSet, GUIDColumn As String) As Boolean
        If Data Is Nothing OrElse Data.Tables.Count = 0 OrElse Not Data.Tables(0).Columns.Contains(GUIDColumn) Then Return False
        For Each R As DataRow In Data.Tables(0).Rows
            InsertToDeletedRecords(App, NZ(R.Item(GUIDColumn), "").ToString, 0)
        Next
        Return True
    End Function

End Class
