' Buffers change records for user data as preformatted SQL value tuples, one list per log table,
' and later writes them to tblUserLog as multi-row INSERT statements. AddLogIfChanged reads the
' stored field value and passes only real differences to AddLog, which truncates and formats
' eleven values and appends the tuple to the table's list in _SQLs. Store splits the buffered
' tuples into batches that fit the database's query length limit, runs each through StoreLogs, and
' empties the buffer only when every batch succeeds. Recording happens only for server
' applications with login enabled, and assigning a new Application discards any pending tuples.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.Text

Public Class clsUserLog

#Region "Enums"

    Public Enum eLogTable
        tblUser = 1
    End Enum

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns False when no application is set, when the app type is not Server, or when login is
    ''' switched off; the Add methods then record nothing and Store reports success without writing.
    ''' </summary>
    Private ReadOnly Property LogData() As Boolean
        Get
            If _App Is Nothing = True Then Return False
            If _App.Version.AppType <> clsEnums.eAppType.Server Then Return False
            If _App.Optionen.UserManagementSettings.UseLogin = False Then Return False
            Return True
        End Get
    End Property

    Private _App As clsApplication
    Public Property Application() As clsApplication
        Set(ByVal value As clsApplication)
            _App = value
            ' Pending tuples were formatted for the previous application's connection, so they are
            ' dropped rather than written through the new one.
            _SQLs.Clear()
        End Set
        Get
            Return _App
        End Get
    End Property
    Public ReadOnly Property CountLogs(ByVal Table As eLogTable) As Integer
        Get
            If Not _SQLs.ContainsKey(Table) Then Return 0
            Return GetItems(Table).Count
        End Get
    End Property
    ''' <summary>
    ''' Total number of buffered tuples across all tables.
    ''' </summary>
    Public ReadOnly Property CountLogs() As Integer
        Get
            Dim lCount As Integer = 0
            For Each liTable As String In _SQLs.Keys
                lCount += _SQLs(liTable).Count
            Next
            Return lCount
        End Get
    End Property

    ''' <summary>
    ''' Keyed by the eLogTable value; each entry is a value list without surrounding parentheses, in
    ''' cInsertPrefix column order.
    ''' </summary>
    Private _SQLs As New Dictionary(Of Integer, List(Of String))
    ''' <summary>
    ''' For an unknown table this returns a new empty list that is not stored, so callers must pass
    ''' it to SetItems to keep additions.
    ''' </summary>
    Private Function GetItems(ByVal Table As eLogTable) As List(Of String)
        If Not _SQLs.ContainsKey(Table) Then Return New List(Of String)
        Return _SQLs(Table)
    End Function
    Private Function SetItems(ByVal Table As eLogTable, ByVal Items As List(Of String)) As Boolean
        If _SQLs.ContainsKey(Table) = True Then _SQLs.Remove(Table)
        _SQLs.Add(Table, Items)
        Return True
    End Function

#End Region

#Region "Create"

    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
    End Sub

#End Region

#Region "Delete"

    Public Sub ClearLogs(ByVal Table As eLogTable)
        If _SQLs.ContainsKey(Table) = True Then
            _SQLs.Remove(Table)
        End If
    End Sub

#End Region

#Region "Add"

    ''' <summary>
    ''' Returns True without logging when the value is unchanged, False when a guard rejects the
    ''' call, and otherwise AddLog's result.
    ''' </summary>
    Public Function AddLogIfChanged(ByVal GUID_User As String,
                                    ByVal Table As eLogTable, ByVal FieldName As String,
                                    ByVal ValueNew As String,
                                    Optional ByVal Description As String = "",
                                    Optional ByVal LogText As String = "") As Boolean
        Dim lSQL As String = ""

        If _App.Version.AppType < 400 Then Return False
        If LogData = False Then Return False
        If GUID_User.Trim = "" Then Return False
        ' Blank or all-zero user GUIDs are rejected.
        If Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_User, Guid.empty.ToString) = True Then Return False

        Dim lValueOld As String
        ' Only tblUser maps to a name, and lSQL carries that table name rather than a statement.
        Select Case Table
            Case eLogTable.tblUser
                lSQL = "tblUser"
        End Select

        ' Reads FieldName from the row whose GUID_User matches; NZ turns a null result into "", so
        ' a missing row compares as an empty old value.
        lValueOld = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                                         FieldName,
                                                                         lSQL,
                                                                         "GUID_User=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_User, _App.Database.OLEDBConnection), 0, Nothing, True), "").ToString
        ' GUID-shaped stored values are compared with GUID_Equal; all others use Is_Equal.
        If Standard.Components.clsGlobalFunctions.IsGUID(lValueOld) = True Then
            'Es handelt sich mindestens bei diesem Wert um ein GUID
            If Standard.Components.clsGlobalFunctions.GUID_Equal(lValueOld, ValueNew) = True Then Return True
        Else
            If Standard.Components.clsGlobalFunctions.Is_Equal(lValueOld, ValueNew) = True Then Return True
        End If

        Return AddLog(GUID_User, Table, FieldName, lValueOld, ValueNew, Description, LogText)
    End Function

    Public Function AddLog(ByVal GUID_User As String,
                           ByVal Table As eLogTable, ByVal FieldName As String,
                           ByVal ValueOld As String, ByVal ValueNew As String,
                           Optional ByVal Description As String = "",
                           Optional ByVal LogText As String = "") As Boolean
        Dim sbSQL As New StringBuilder
        Dim lTableName As String = ""
        If _App.Version.AppType < 400 Then Return False
        If LogData = False Then Return False
        If GUID_User.Trim = "" Then Return False
        If Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_User, Guid.empty.ToString) = True Then Return False
        ' Values that differ only in case or surrounding blanks count as unchanged, e.g. "Abc "
        ' and "abc" return False.
        If ValueOld.Trim.ToLower = ValueNew.Trim.ToLower Then Return False
        Select Case Table
            Case eLogTable.tblUser
                lTableName = "tblUser"
        End Select

        Dim lWinUM As New clsWindowsUserManagement

        ' Column limits: 255 characters for values and description, 50 for field and table name; a
        ' 300-character value keeps its first 255.
        If ValueOld.Length > 255 Then ValueOld = ValueOld.Substring(0, 255)
        If ValueNew.Length > 255 Then ValueNew = ValueNew.Substring(0, 255)
        If FieldName.Length > 50 Then FieldName = FieldName.Substring(0, 50)
        If lTableName.Length > 50 Then lTableName = lTableName.Substring(0, 50)
        If Description.Length > 255 Then Description = Description.Substring(0, 255)

        ' Values are appended in the exact column order of cInsertPrefix, each followed by a comma
        ' except the final LogText, so any column change must update both places.
        sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Guid.NewGuid.ToString, _App.Database.OLEDBConnection) & ",")              '   GUID_UserLog
        sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatGUID(GUID_User, _App.Database.OLEDBConnection) & ",")                          '   GUID_User
        sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(lTableName) & ",")                                                       '   Tablename
        sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(FieldName) & ",")                                                        '   Fieldname
        sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(ValueOld) & ",")                                                         '   ValueOld
        sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(ValueNew) & ",")                                                         '   ValueNew
        sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(Description) & ",")                                                      '   Description
        ' GUID_UserEdit is the logged-in application user, while DomainUser is the Windows account
        ' name.
        sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection) & ",")                '   GUID_UserEdit
        sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(lWinUM.GetCurrentUserName) & ",")                                        '   DomainUser
        sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, True) & ",")                          '   ChangeDate
        ' Only on SQL Server is LogText cut to 4000 characters; other systems receive it whole.
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eSQLServer
                If LogText.Length > 4000 Then
                    sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(LogText.Substring(0, 4000)))                                '   TextLog
                Else
                    sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(LogText))                                                '   TextLog
                End If
            Case Else
                sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(LogText))
        End Select


        ' SetItems registers the list, which matters when GetItems returned a new one for a table
        ' with no entries yet.
        Dim lSQLs As List(Of String) = GetItems(Table)
        lSQLs.Add(sbSQL.ToString)
        SetItems(Table, lSQLs)

        Return True
    End Function

#End Region

#Region "Store"

    ''' <summary>
    ''' Shared by Store, which counts its length toward the batch limit, and by StoreLogs, which
    ''' prefixes each batch with it.
    ''' </summary>
    Private Const cInsertPrefix As String = "INSERT INTO tblUserLog " &
        "(GUID_UserLog,GUID_User,Tablename,Fieldname,ValueOld,ValueNew,Description,GUID_UserEdit,DomainUser,ChangeDate,LogText) " &
        "VALUES "

    ''' <summary>
    ''' Returns True with nothing to do when logging is off, the app type is below 400, or the table
    ''' has no tuples; returns False for other database systems and on any failed batch, leaving the
    ''' buffer intact.
    ''' </summary>
    Public Function Store(ByVal Table As eLogTable) As Boolean
        Dim lNext As Boolean = False
        Dim sbSQL As New StringBuilder

        If LogData = False Then Return True
        If _App.Version.AppType < 400 Then Return True
        If Me.CountLogs(Table) = 0 Then Return True

        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL
                lNext = True
        End Select
        If lNext = False Then Return False

        For Each liSQL As String In GetItems(Table)
            ' Before adding a tuple, the current batch is sent if prefix, batch, tuple and 3
            ' characters for comma and parentheses would exceed MaxQueryLength minus 100. With a
            ' limit of 8000, a prefix plus batch of 7700 and a 200-character tuple give 7903,
            ' which exceeds 7900, so the batch goes first. A lone oversized tuple is still sent by
            ' itself.
            If sbSQL.Length > 0 AndAlso cInsertPrefix.Length + sbSQL.Length + liSQL.Length + 3 > _App.Database.MaxQueryLength - 100 Then
                If StoreLogs(sbSQL.ToString) = False Then Return False
                sbSQL.Clear()
            End If

            If sbSQL.Length > 0 Then sbSQL.Append(",")
            sbSQL.Append("(" & liSQL & ")")
        Next
        ' Sends the last, partly filled batch.
        If sbSQL.Length > 0 AndAlso StoreLogs(sbSQL.ToString) = False Then Return False

        ' Reached only after every batch succeeded.
        ClearLogs(Table)

        Return True
    End Function

    Private Function StoreLogs(ByVal sLogs As String) As Boolean
        Dim sb As New StringBuilder
        '                                 Guid, Guid,    Tabl,  Fiel,  Valu,  Valu,  Desc,  Guid,  User,  Chan,  LogT
        sb.Append(cInsertPrefix)
        sb.Append(sLogs)

        ' Runs inside the application's current transaction; a result of 0 affected rows counts as
        ' failure.
        If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, sb.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
            Return False
        End If

        Return True
    End Function

#End Region

    Private _LogDataTable As DataTable = Nothing

End Class
