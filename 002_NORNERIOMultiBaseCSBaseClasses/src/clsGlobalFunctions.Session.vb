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
    Public Shared Function UpdateChangeDateByGUID(App As clsApplication, Table As clsCloudTables.eCloudTables, Optional GUID As String = "", Optional InList As String = "") As Integer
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
        Q.AddParameterWithValue("Flag_InService", 0)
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

    ''' <summary>An observation is deleted when it stands in tblTrash.</summary>
    Public Shared Function IsDeleted(GUID_Daten As String, App As clsApplication) As Boolean
        If GUID_Empty(GUID_Daten) Then Return False
        Return App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblTrash", "GUID_Daten=" & FormatGUID(GUID_Daten, App.Database.OLEDBConnection, ",", True), App.Database.CommandTimeOut, App.Database.OLEDBTransaction) > 0
    End Function

    ''' <summary>The user's right to edit a place (eEditOrt), checked against the place's owner.</summary>
    Public Shared Function CanEditOrt(App As clsApplication, GUID_Ort As String, GUID_User As String, ByRef CanEditText As String) As Boolean
        Return App.User.HasRights(clsEnums.eUserRights.eEditOrt, GUID_User, CanEditText)
    End Function

    ''' <summary>The user's right to delete a place (eDeleteOrt), checked against the place's owner.</summary>
    Public Shared Function CanDeleteOrt(App As clsApplication, GUID_Ort As String, GUID_User As String, ByRef CanDeleteText As String) As Boolean
        Return App.User.HasRights(clsEnums.eUserRights.eDeleteOrt, GUID_User, CanDeleteText)
    End Function

    ''' <summary>The user's right to edit a region (general eEdit; there is no region right of its own), checked against the region's owner.</summary>
    Public Shared Function CanEditRegion(App As clsApplication, GUID_Region As String, GUID_User As String, ByRef CanEditText As String) As Boolean
        Return App.User.HasRights(clsEnums.eUserRights.eEdit, GUID_User, CanEditText)
    End Function

    ''' <summary>The user's right to delete a region (general eDelete), checked against the region's owner.</summary>
    Public Shared Function CanDeleteRegion(App As clsApplication, GUID_Region As String, GUID_User As String, ByRef CanDeleteText As String) As Boolean
        Return App.User.HasRights(clsEnums.eUserRights.eDelete, GUID_User, CanDeleteText)
    End Function

    ''' <summary>A species is a bat when it is mapped to the subsystem MBCS_Fledermäuse (tblArtenIDMapping).</summary>
    Public Shared Function IsFledermaus(ID_Art As Integer, App As clsApplication) As Boolean
        If ID_Art = 0 OrElse App.Database.OLEDBConnection Is Nothing Then Return False
        Return App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblArtenIDMapping", "ID_Art=" & ID_Art & " AND ID_SubSystem=" & CInt(clsEnums.eSubSystem.MBCS_Fledermäuse), App.Database.CommandTimeOut, App.Database.OLEDBTransaction) > 0
    End Function

    ''' <summary>
    ''' Month and year from text such as "05.2020", "5/2020", "2020-05" or "Mai 2020"; False when no month 1 to 12
    ''' and four-digit year are found.
    ''' </summary>
    Public Shared Function GetMonatJahrFromText(sText As String, ByRef Monat As Integer, ByRef Jahr As Integer) As Boolean
        Dim Teile = NZ(sText, "").ToString.Trim.Split({"."c, "/"c, "-"c, " "c}, StringSplitOptions.RemoveEmptyEntries)
        If Teile.Length <> 2 Then Return False
        If Teile(0).Length = 4 Then Array.Reverse(Teile)
        Dim m As Integer = 0, j As Integer = 0
        If Not Integer.TryParse(Teile(0), m) Then
            m = Array.FindIndex(Globalization.CultureInfo.GetCultureInfo("de-DE").DateTimeFormat.MonthNames, Function(n) n <> "" AndAlso n.StartsWith(Teile(0), StringComparison.OrdinalIgnoreCase)) + 1
        End If
        If m < 1 OrElse m > 12 OrElse Teile(1).Length <> 4 OrElse Not Integer.TryParse(Teile(1), j) Then Return False
        Monat = m
        Jahr = j
        Return True
    End Function

End Class
