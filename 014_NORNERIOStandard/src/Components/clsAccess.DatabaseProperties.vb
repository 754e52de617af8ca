' Finds and drops a table's foreign-key constraints on several database providers, and works out
' connection settings for an application by trying each settings source in turn. DeleteForeignKey
' branches on the runtime type of the connection object, and for OLE DB also on the backend that
' DBMS reports. It reads constraint names from that backend's catalog and drops each one through
' Execute, using the same connection and transaction. DatabaseProperties tries per-user registry
' settings first, then an INI file, then a connection dialog that repeats until a connection works
' or the user cancels. Settings that connect are saved back to the registry. The SqlConnection
' overload wraps the Object overload and hands the result to the SQL Server or SQL CE out
' parameter.
Imports System.Data.OleDb
Imports System.IO
Imports Npgsql
Imports System.Data.SqlClient
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports Oracle.ManagedDataAccess.Client
Imports System.Data.SqlServerCe

Namespace Components
Partial Public Class clsAccess

#Region "Methods of clsAccess"

#Region "ForeignKey"
    ''' <summary>
    ''' Returns True when the catalog lookup worked, whether it found no constraints or passed each
    ''' found name to Execute. Returns False when the lookup gives Nothing or the provider or
    ''' backend is not handled. Execute's return value is not read, so True means the drops were
    ''' issued. A closed connection is opened here and left open. Transaction must be Nothing or the
    ''' transaction type that matches the connection, because each branch converts it with CType.
    ''' </summary>
    Public Function DeleteForeignKey(ByVal Connection As Object, ByVal TableName As String,
                                     Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As Boolean
        Dim sSQL As String
        Dim dsSet As DataSet
        Dim dtSchema As DataTable
        ' Holds distinct names, so a constraint or index that shows up on several schema rows is
        ' dropped only once.
        Dim lstIndex As New List(Of String)

        If TypeOf Connection Is OleDbConnection Then
            Dim odbcConnection As OleDbConnection = CType(Connection, OleDbConnection)
            ' CType of Nothing gives Nothing, so the Transaction argument can be left out.
            Dim odbcTransaction As OleDbTransaction = CType(Transaction, OleDbTransaction)

            If odbcConnection.State <> ConnectionState.Open Then
                odbcConnection.Open()
            End If

            ' One OLE DB connection can reach different backends, so the catalog query and DROP
            ' syntax depend on which backend DBMS reports.
            Select Case DBMS(Connection)
                Case eDBMS.eAccess
                    ' In the Table_Constraints rowset, column 5 is TABLE_NAME and column 2 is
                    ' CONSTRAINT_NAME. The table name is compared trimmed and case-insensitively.
                    ' Only constraint names containing "_FK" are picked up, so a foreign key named
                    ' any other way is left in place.
                    dtSchema = odbcConnection.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Table_Constraints, Nothing)

                    For Each dRow As DataRow In dtSchema.Rows
                        If dRow(5).ToString.ToLower.Trim = TableName.ToLower.Trim AndAlso dRow(2).ToString.Contains("_FK") Then
                            If Not lstIndex.Contains(dRow(2).ToString) Then
                                lstIndex.Add(dRow(2).ToString)
                            End If
                        End If
                    Next

                    For Each sIndex As String In lstIndex
                        ' For example, table Orders with constraint Orders_FK1 gives "ALTER TABLE
                        ' Orders DROP CONSTRAINT Orders_FK1". The table name goes into the SQL
                        ' unquoted, so names with spaces or reserved words need brackets from the
                        ' caller.
                        Me.Execute(odbcConnection, "ALTER TABLE " & TableName & " DROP CONSTRAINT " & sIndex, nCommandTimeout, odbcTransaction, True)
                    Next

                    ' The list is cleared so the constraint names already handled are not dropped
                    ' again as indexes. Next come the indexes whose names contain "_FK".
                    lstIndex.Clear()
                    ' In the Indexes schema collection, column 2 is TABLE_NAME and column 5 is
                    ' INDEX_NAME, which is why the columns here differ from the loop above.
                    dtSchema = odbcConnection.GetSchema("Indexes", Nothing)

                    For Each dRow As DataRow In dtSchema.Rows
                        If dRow(2).ToString.ToLower.Trim = TableName.ToLower.Trim AndAlso dRow(5).ToString.Contains("_FK") Then
                            If Not lstIndex.Contains(dRow(5).ToString) Then
                                lstIndex.Add(dRow(5).ToString)
                            End If
                        End If
                    Next

                    For Each sIndex As String In lstIndex
                        ' Access uses "DROP INDEX name ON table" rather than ALTER TABLE, e.g.
                        ' "DROP INDEX Orders_FK1 ON Orders".
                        Me.Execute(odbcConnection, "DROP INDEX " & sIndex & " ON " & TableName, nCommandTimeout, odbcTransaction, True)
                    Next

                    Return True
                Case eDBMS.eSQLServer
                    ' sys.foreign_keys is joined to sys.tables so keys can be filtered by the
                    ' owning table's name. Quotes in TableName are doubled so the name stays
                    ' inside the string literal. The match is on t.name only, with no schema.
                    sSQL = "SELECT k.name AS CONSTRAINT_NAME FROM sys.foreign_keys AS k join sys.tables AS t ON t.object_id = k.parent_object_id WHERE k.type='F' AND t.name='" & TableName.Replace("'", "''") & "'"
                    dsSet = Me.GetDataSet(odbcConnection, sSQL, nCommandTimeout, False, odbcTransaction, True, 0)

                    If dsSet Is Nothing Then
                        Return False
                    Else
                        ' An empty result means there is nothing to drop, and that counts as
                        ' success.
                        If dsSet.Tables(0).Rows.Count = 0 Then
                            Return True
                        End If
                    End If

                    For Each dRow As DataRow In dsSet.Tables(0).Rows
                        Me.Execute(odbcConnection, "ALTER TABLE " & TableName & " DROP CONSTRAINT " & dRow(0).ToString, nCommandTimeout, odbcTransaction, True)
                    Next

                    Return True
                Case eDBMS.eOracle
                    ' Oracle stores unquoted identifiers in upper case, so the table name is
                    ' upper-cased before it is compared. user_constraints only covers the
                    ' connected user's schema, and constraint_type 'R' selects referential
                    ' (foreign-key) constraints.
                    sSQL = "SELECT user_constraints.constraint_name FROM user_constraints LEFT OUTER JOIN user_cons_columns ON user_constraints.constraint_name = user_cons_columns.constraint_name WHERE user_constraints.table_name='" & TableName.ToUpper.Replace("'", "''") & "' AND user_constraints.constraint_type='R'"
                    dsSet = Me.GetDataSet(odbcConnection, sSQL, nCommandTimeout, False, odbcTransaction, True, 0)

                    If dsSet Is Nothing Then
                        Return False
                    Else
                        If dsSet.Tables(0).Rows.Count = 0 Then
                            Return True
                        End If
                    End If

                    For Each dRow As DataRow In dsSet.Tables(0).Rows
                        ' The table and constraint names are upper-cased again here so the DROP
                        ' addresses them the same way the lookup found them.
                        Me.Execute(odbcConnection, "ALTER TABLE " & TableName.ToUpper & " DROP CONSTRAINT " & dRow(0).ToString.ToUpper, nCommandTimeout, odbcTransaction, True)
                    Next

                    Return True
                Case Else
                    Return False
            End Select
        ElseIf TypeOf Connection Is SqlConnection Then
            Dim SQLConnection As SqlConnection = CType(Connection, SqlConnection)
            Dim SQLTransaction As SqlTransaction = CType(Transaction, SqlTransaction)

            If SQLConnection.State <> ConnectionState.Open Then
                SQLConnection.Open()
            End If

            sSQL = "SELECT k.name AS CONSTRAINT_NAME FROM sys.foreign_keys AS k join sys.tables AS t ON t.object_id = k.parent_object_id WHERE k.type='F' AND t.name='" & TableName.Replace("'", "''") & "'"
            dsSet = Me.GetDataSet(SQLConnection, sSQL, nCommandTimeout, False, SQLTransaction, True, 0)

            If dsSet Is Nothing Then
                Return False
            Else
                If dsSet.Tables(0).Rows.Count = 0 Then
                    Return True
                End If
            End If

            For Each dRow As DataRow In dsSet.Tables(0).Rows
                Me.Execute(SQLConnection, "ALTER TABLE " & TableName & " DROP CONSTRAINT " & dRow(0).ToString, nCommandTimeout, SQLTransaction, True)
            Next

            Return True
        ElseIf TypeOf Connection Is OracleConnection Then
            Dim OraConnection As OracleConnection = CType(Connection, OracleConnection)
            Dim OraTransaction As OracleTransaction = CType(Transaction, OracleTransaction)

            If OraConnection.State <> ConnectionState.Open Then
                OraConnection.Open()
            End If

            sSQL = "SELECT user_constraints.constraint_name FROM user_constraints LEFT OUTER JOIN user_cons_columns ON user_constraints.constraint_name = user_cons_columns.constraint_name WHERE user_constraints.table_name='" & TableName.ToUpper.Replace("'", "''") & "' AND user_constraints.constraint_type='R'"
            dsSet = Me.GetDataSet(OraConnection, sSQL, nCommandTimeout, False, OraTransaction, True, 0)

            If dsSet Is Nothing Then
                Return False
            Else
                If dsSet.Tables(0).Rows.Count = 0 Then
                    Return True
                End If
            End If

            For Each dRow As DataRow In dsSet.Tables(0).Rows
                Me.Execute(OraConnection, "ALTER TABLE " & TableName.ToUpper & " DROP CONSTRAINT " & dRow(0).ToString.ToUpper, nCommandTimeout, OraTransaction, True)
            Next

            Return True
        ElseIf TypeOf Connection Is NpgsqlConnection Then
            Dim PGConnection As NpgsqlConnection = CType(Connection, NpgsqlConnection)
            Dim PGTransaction As NpgsqlTransaction = CType(Transaction, NpgsqlTransaction)
            Dim pTable As String()

            If PGConnection.State <> ConnectionState.Open Then
                PGConnection.Open()
            End If

            ' A dotted name is split into schema and table. For example, "sales.orders" compares
            ' UPPER(tc.table_schema) to 'SALES' and UPPER(tc.table_name) to UPPER('orders'). With
            ' more than one dot, only the first two parts are used. Without a dot, the search is
            ' limited to current_schema().
            If TableName.Contains(".") Then
                pTable = TableName.Split("."c)

                sSQL = "SELECT tc.table_schema, tc.constraint_name, tc.table_name, kcu.column_name, ccu.table_schema AS foreign_table_schema, ccu.table_name AS foreign_table_name, ccu.column_name AS foreign_column_name FROM information_schema.table_constraints AS tc JOIN information_schema.key_column_usage AS kcu ON tc.constraint_name = kcu.constraint_name JOIN information_schema.constraint_column_usage AS ccu ON ccu.constraint_name = tc.constraint_name WHERE constraint_type = 'FOREIGN KEY' AND UPPER(tc.table_name)=UPPER('" & pTable(1).Replace("'", "''") & "') AND UPPER(tc.table_schema)='" & pTable(0).ToUpper.Replace("'", "''") & "'"
            Else
                sSQL = "SELECT tc.table_schema, tc.constraint_name, tc.table_name, kcu.column_name, ccu.table_schema AS foreign_table_schema, ccu.table_name AS foreign_table_name, ccu.column_name AS foreign_column_name FROM information_schema.table_constraints AS tc JOIN information_schema.key_column_usage AS kcu ON tc.constraint_name = kcu.constraint_name JOIN information_schema.constraint_column_usage AS ccu ON ccu.constraint_name = tc.constraint_name WHERE constraint_type = 'FOREIGN KEY' AND UPPER(tc.table_name)=UPPER('" & TableName.Replace("'", "''") & "') AND tc.table_schema=current_schema()"
            End If

            dsSet = Me.GetDataSet(PGConnection, sSQL, nCommandTimeout, False, PGTransaction, True, 0)

            If dsSet Is Nothing Then
                Return False
            Else
                If dsSet.Tables(0).Rows.Count = 0 Then
                    Return True
                End If
            End If

            ' The constraint name is in column 1. The joins to the key and column usage views
            ' return one row per column pair, so a multi-column key shows up several times. IF
            ' EXISTS makes the repeated drops of the same name harmless.
            For Each dRow As DataRow In dsSet.Tables(0).Rows
                Me.Execute(PGConnection, "ALTER TABLE " & TableName & " DROP CONSTRAINT IF EXISTS " & dRow(1).ToString, nCommandTimeout, PGTransaction, True)
            Next

            Return True
        ElseIf TypeOf Connection Is SqlCeConnection Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "Database Properties Functions"

    ''' <summary>
    ''' Runs the Object overload, which never asks for SQL CE here, and then stores the connection
    ''' in whichever ByRef parameter matches its runtime type. The other parameter is set to
    ''' Nothing. On failure both are set to Nothing. Properties is passed through and comes back
    ''' filled.
    ''' </summary>
    Public Function DatabaseProperties(ByVal AppTitle As String, ByRef Connection As SqlClient.SqlConnection, ByRef Properties As DataBaseConnectionProperties, Optional ByVal CheckForTable As String = "", Optional ByVal sIniPath As String = "", Optional ByRef CeConnection As SqlCeConnection = Nothing) As Boolean
        Dim AnyConnection As Object = Nothing

        If DatabaseProperties(AppTitle, AnyConnection, Properties, CheckForTable, sIniPath) = True Then
            If TypeOf AnyConnection Is SqlClient.SqlConnection Then
                Connection = CType(AnyConnection, SqlClient.SqlConnection)

                CeConnection = Nothing
            ElseIf TypeOf AnyConnection Is SqlCeConnection Then
                CeConnection = CType(AnyConnection, SqlCeConnection)

                Connection = Nothing
            End If

            DatabaseProperties = True
        Else
            Connection = Nothing
            CeConnection = Nothing

            DatabaseProperties = False
        End If
    End Function

    ''' <summary>
    ''' Tries the registry, then the INI file at sIniPath, then the dialog, and returns True at the
    ''' first source that gives a usable connection. Properties is always replaced with a new
    ''' instance, so the caller's incoming values are ignored. False comes back only when the user
    ''' cancels the dialog.
    ''' </summary>
    Public Function DatabaseProperties(ByVal AppTitle As String, ByRef Connection As Object, ByRef Properties As DataBaseConnectionProperties, Optional ByVal CheckForTable As String = "", Optional ByVal sIniPath As String = "") As Boolean
        Dim Registry As New clsRegistry

        Dim sServer As String, sDatabase As String, bIntegrated As Boolean, sUsername As String, sPassword As String

        Properties = New DataBaseConnectionProperties

        ' All five values come from one per-user key built from AppTitle. IntegratedSecurity
        ' defaults to "1", and CBool("1") is True. CBool also reads the "True" or "False" text
        ' that CStr writes back when the settings are saved.
        sServer = Registry.GetSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_ServerName", "")
        sDatabase = Registry.GetSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_InitialCatalog", "")
        bIntegrated = CBool(Registry.GetSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_IntegratedSecurity", "1"))
        sUsername = Registry.GetSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_UserID", "")
        sPassword = Registry.GetSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_Password", "")

        ' A connection is tried only when both server and database are filled in. Otherwise this
        ' source is skipped with no message.
        If sServer <> "" AndAlso sDatabase <> "" Then
            Properties.ServerName = sServer
            Properties.InitialCatalog = sDatabase
            Properties.IntegratedSecurity = bIntegrated
            Properties.UserID = sUsername
            Properties.Password = sPassword

            Connection = Me.ConnectDataBase_Properties(Properties, False)

            ' When CheckForTable is given, a connection counts only if that table exists in it. A
            ' connection that fails this test is disposed and cleared, so the next source is
            ' tried.
            If CheckForTable.Trim <> "" Then
                If Not Me.ExistTable(Connection, CheckForTable, Nothing, False) Then
                    If TypeOf Connection Is IDisposable Then CType(Connection, IDisposable).Dispose()
                    Connection = Nothing
                End If
            End If

            If Not Connection Is Nothing Then
                Return True
            Else
                ' The failed values are cleared so the INI step or the dialog starts from empty
                ' fields, with integrated security on by default.
                Properties.ServerName = ""
                Properties.InitialCatalog = ""
                Properties.IntegratedSecurity = True
                Properties.UserID = ""
                Properties.Password = ""
            End If
        End If

        ' File.Exists returns False for an empty or missing path, so the default sIniPath of ""
        ' skips straight to the dialog.
        If File.Exists(sIniPath) Then
            Dim iniDB As New clsINIFile(sIniPath)

            ' The INI file uses the same key names as the registry, in its "Settings" section.
            sServer = iniDB.GetSetting("Settings", "DataBase_ServerName", "", 4096)
            sDatabase = iniDB.GetSetting("Settings", "DataBase_InitialCatalog", "", 4096)
            bIntegrated = CBool(iniDB.GetSetting("Settings", "DataBase_IntegratedSecurity", "1", 4096))
            sUsername = iniDB.GetSetting("Settings", "DataBase_UserID", "", 4096)
            sPassword = iniDB.GetSetting("Settings", "DataBase_Password", "", 4096)

            If sServer <> "" AndAlso sDatabase <> "" Then
                Properties.ServerName = sServer
                Properties.InitialCatalog = sDatabase
                Properties.IntegratedSecurity = bIntegrated
                Properties.UserID = sUsername
                Properties.Password = sPassword

                Connection = Me.ConnectDataBase_Properties(Properties, False)

                If CheckForTable.Trim <> "" Then
                    If Not Me.ExistTable(Connection, CheckForTable, Nothing, False) Then
                        If TypeOf Connection Is IDisposable Then CType(Connection, IDisposable).Dispose()
                        Connection = Nothing
                    End If
                End If

                ' INI settings that work are copied into the registry, so the next call succeeds
                ' at the first step without reading the file.
                If Not Connection Is Nothing Then
                    Registry.SaveSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_ServerName", sServer)
                    Registry.SaveSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_InitialCatalog", sDatabase)
                    Registry.SaveSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_IntegratedSecurity", CStr(bIntegrated))
                    Registry.SaveSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_UserID", sUsername)
                    Registry.SaveSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_Password", sPassword)

                    Return True
                Else
                    Properties.ServerName = ""
                    Properties.InitialCatalog = ""
                    Properties.IntegratedSecurity = True
                    Properties.UserID = ""
                    Properties.Password = ""
                End If
            End If
        End If

        Dim bContinue As Boolean = False
        ' One dialog instance is reused across retries. Its fields are refilled each pass from
        ' Properties, which holds the last values the user entered.
        Dim frmNewConnection As New frmDialogDataBaseConnection

        Do While bContinue = False
            ' Raised on every pass, before the modal dialog is shown.
            RaiseEvent HideSplash()
            With frmNewConnection
                .Values = Properties
                .AllowSDFDatabase = False
                .SDFInitTableName = CheckForTable

                .ShowDialog()

                If .DialogResult = DialogResult.OK Then
                    ' The dialog's values replace Properties even if they fail, so the next pass
                    ' shows the user their last entry again.
                    Properties = .Values

                    ' Confirming with an empty server or database makes no attempt and shows no
                    ' message. The loop simply shows the dialog again.
                    If Properties.ServerName <> "" AndAlso Properties.InitialCatalog <> "" Then
                        Connection = Me.ConnectDataBase_Properties(Properties, False)

                        If CheckForTable.Trim <> "" Then
                            If Not Me.ExistTable(Connection, CheckForTable, Nothing, False) Then
                                If TypeOf Connection Is IDisposable Then CType(Connection, IDisposable).Dispose()
                                Connection = Nothing
                            End If
                        End If

                        ' Only values that pass both the connect and the table check are written
                        ' to the registry, with IntegratedSecurity stored as "True" or "False".
                        If Not Connection Is Nothing Then
                            Registry.SaveSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_ServerName", Properties.ServerName)
                            Registry.SaveSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_InitialCatalog", Properties.InitialCatalog)
                            Registry.SaveSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_IntegratedSecurity", CStr(Properties.IntegratedSecurity))
                            Registry.SaveSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_UserID", Properties.UserID)
                            Registry.SaveSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\melrevik GmbH\" & AppTitle & "\Settings", "DataBase_Password", Properties.Password)

                            bContinue = True
                        Else
                            Connection = Nothing

                            ' Tells the user in German that the connection failed and asks them to
                            ' pick another database. The loop then shows the dialog again.
                            MsgBox("Es konnte keine Verbindung zu der angegebenen Datenbank hergestellt werden." & vbCrLf & "Bitte wählen Sie eine andere Datenbank aus.", MsgBoxStyle.Critical, AppTitle)
                        End If
                    End If
                Else
                    ' On cancel, the dialog is closed and disposed here because the method returns
                    ' before the cleanup after the loop.
                    .Close()
                    .Dispose()

                    Return False
                End If
            End With
        Loop

        ' The loop ends only after a successful connect has set bContinue, so the dialog is
        ' disposed here before returning True.
        If bContinue = True Then
            frmNewConnection.Close()
            frmNewConnection.Dispose()

            Return True
        Else

        End If

    End Function

#End Region

#End Region

End Class
End Namespace
