' Creates empty database files for SQL Server Compact, dBase and Access, switches secondary
' indexes and triggers off and on for SQL Server-family connections, and writes one large text or
' binary value into a column with a parameterized UPDATE. Each public method takes the connection
' as Object, branches on its runtime provider type, and casts the transaction to that provider's
' type. A closed connection is opened and then left open. Index and trigger statements go through
' the class's GetDataSet and Execute helpers. For OleDb connections, the class's DBMS method
' decides whether the target is SQL Server. DisableIndexes and EnableIndexes form a pair: disable
' before a bulk transfer, rebuild afterwards.
Imports System.Text
Imports System.ServiceProcess
Imports Newtonsoft.Json
Imports MetadataExtractor
Imports System.Web
Imports WizardBase
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.OleDb.OleDbConnection
Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports Microsoft.mshtml
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports DbfTypes = dBASE.NET.DataTypes.Types

Namespace Components
Partial Public Class clsAccess
    Implements NORNERIO.Standard.BaseClasses.Interfaces.IDbAccess

#Region "Datenbank anlegen"

    ''' <summary>
    ''' The target format comes from a substring match on the lower-cased file name or from the DBMS
    ''' argument. Branches are tried in order: SQL Server Compact, then dBase, then Access. Because
    ''' Contains is used rather than a suffix test, a name such as "data.sdf.bak" still selects the
    ''' Compact branch. If the Compact or dBase branch fails to produce a file, control falls
    ''' through to the later checks instead of returning.
    ''' </summary>
    Public Function CreateDatabase(ByVal FileName As String, Optional ByVal DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS = Nothing, Optional ByVal Password As String = "") As Boolean
        ' Any existing file is removed before anything is created. An old database is therefore
        ' lost even if creation later fails, and every File.Exists check below can only see a
        ' newly written file.
        If System.IO.File.Exists(FileName) Then
            System.IO.File.Delete(FileName)
        End If

        'SQL-Server Compact
        If FileName.ToLower().Contains(".sdf") OrElse FileName.ToLower().Contains(".mbce") OrElse DBMS = eDBMS.eSQLServerCompact Then
            ' Compact database files are refused on network drives before the engine is touched.
            ' The exception leaves the old file already deleted.
            If clsGlobalFunctions.IsOnNetworkDrive(FileName) Then
                Throw New Exception("MBCE-Datenbanken können nicht auf Netzlaufwerken angelegt werden. Bitte verwenden Sie ein lokales Laufwerk.")
            End If

            ' Max Database Size is given in megabytes. 4091 is the largest size SQL Server Compact
            ' accepts, so the new file can grow to almost 4 GB.
            Using epEngine = New System.Data.SqlServerCe.SqlCeEngine("Data Source=" & FileName & "; Max Database Size=4091;")
                epEngine.CreateDatabase()
            End Using

            ' Opening and closing a connection proves the file the engine wrote can be used. True
            ' is returned only after that open succeeds.
            If System.IO.File.Exists(FileName) Then
                Using conNEW As System.Data.SqlServerCe.SqlCeConnection = New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & FileName & "; Max Database Size=4091; Persist Security Info=False;")
                    conNEW?.Open()
                    conNEW?.Close()
                End Using
                Return True
            End If
        End If

        'dBase Datei
        If FileName.ToLower().Contains(".dbf") OrElse DBMS = eDBMS.eDBase OrElse DBMS = eDBMS.eDBF Then
            ' Code page 1252 is the Windows Western European encoding for text in the file.
            ' Writing a Dbf with no fields or records produces a file that only has a header.
            Dim myDbf = New dBASE.NET.Dbf(System.Text.Encoding.GetEncoding(1252))
            myDbf.Write(FileName, dBASE.NET.DbfVersion.Unknown)
            If System.IO.File.Exists(FileName) Then
                Return True
            End If
        End If

        'MS Access
        If FileName.ToLower().Contains(".mdb") OrElse FileName.ToLower().Contains(".mbcs") OrElse DBMS = eDBMS.eAccess Then
            ' The trimmed password chooses how the Access file is made. An empty password copies
            ' the embedded unprotected template. The one fixed value in the second Case copies the
            ' embedded protected template. Any other password builds a new file through ADOX with
            ' that password.
            Select Case Password.Trim()
                Case ""
                    Dim clsFiles = New NORNERIO.Standard.BaseClasses.clsFileFunctions
                    ' The resource bytes are written under the directory and file name split from
                    ' FileName, so the template ends up exactly at the requested path.
                    clsFiles.ArrayToFile(My.Resources.Database, Path.GetDirectoryName(FileName), Path.GetFileName(FileName), "")
                Case "<TEMPLATE_DATABASE_PASSWORD>"
                    Dim clsFiles = New NORNERIO.Standard.BaseClasses.clsFileFunctions
                    clsFiles.ArrayToFile(My.Resources.DatabasePW, Path.GetDirectoryName(FileName), Path.GetFileName(FileName), "")
                Case Else
                    Dim adoCat As New ADOX.Catalog
                    ' Engine Type=5 is the Jet 4.0 file format, matching the Jet provider used to
                    ' open the file afterwards.
                    adoCat.Create("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & FileName & ";Jet OLEDB:Engine Type=5;Jet OLEDB:Database Password=" & Password & ";")
            End Select

            ' The file is opened with the same password choice used to create it. Open throws if
            ' the provider or password does not fit, so reaching the final return means the file
            ' is readable.
            If System.IO.File.Exists(FileName) Then
                Dim connS As New System.Data.OleDb.OleDbConnection

                If Environment.Is64BitProcess Then    'Im 64-bit - Modus läuft Jet OLE DB jetzt unter dem neuem Provider-Name: Microsoft.ACE.OLEDB.12.0   statt Microsoft.Jet.OLEDB.4.0
                    If Password.Trim() = "" Then
                        connS.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & FileName & ";" 'und einer Passwort-Option mehr
                    Else
                        connS.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & FileName & ";Jet OLEDB:Database Password=" & Password
                    End If
                Else
                    If Password.Trim() = "" Then
                        connS.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & FileName & ";"
                    Else
                        connS.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & FileName & ";Jet OLEDB:Database Password=" & Password
                    End If
                End If
                ' Open followed at once by Close is only a check. The connection is disposed and
                ' cleared so that no handle keeps the new file locked.
                connS?.Open()
                connS?.Close()
                connS?.Dispose()
                connS = Nothing
            End If
            ' The result tells the caller whether a file was produced.
            Return System.IO.File.Exists(FileName)
        End If
        ' Reached when neither the file name nor DBMS selected any branch, or when the Compact or
        ' dBase branch wrote no file and Access was not selected.
        Return False
    End Function

#End Region

#Region "Indexe"

    ''' <summary>
    ''' Only an OleDb connection to SQL Server or a SqlClient connection does anything. True means the index list was read and
    ''' every listed index rebuilt, even when the list was empty. False means no statement was run.
    ''' </summary>
    Public Function EnableIndexes(ByVal Connection As Object, ByVal TableName As String, Optional nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As Boolean _
        Implements NORNERIO.Standard.BaseClasses.Interfaces.IDbAccess.EnableIndexes

        ' For OleDb connections the provider alone does not say which server is behind it, so the
        ' class's DBMS method is asked. Only eSQLServer leads to a rebuild. Access and every other
        ' result return False without running a statement.
        If TypeOf Connection Is System.Data.OleDb.OleDbConnection Then
            Dim conn As System.Data.OleDb.OleDbConnection = TryCast(Connection, System.Data.OleDb.OleDbConnection)
            Dim transaction1 As System.Data.OleDb.OleDbTransaction = TryCast(Transaction, System.Data.OleDb.OleDbTransaction)

            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim retVal As eDBMS = Me.DBMS(conn)


            Select Case retVal
                Case eDBMS.eAccess
                    Return False
                Case eDBMS.eSQLServer

                    ' Lists the indexes of the named table, excluding primary keys and unique
                    ' constraints. Because of the joins to the column views there is one row per
                    ' indexed column. An index on (A, B) gives two rows and is rebuilt twice. A
                    ' heap entry has no index columns, so the inner join drops it. The name is
                    ' compared across all schemas, and its single quotes are doubled for the
                    ' literal: O'Neil becomes 'O''Neil'.
                    Dim SQL As String = "SELECT i.name FROM SYS.INDEXES AS i WITH (NOLOCK)" &
                                        " INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id]" &
                                        " INNER JOIN SYS.INDEX_COLUMNS AS ic WITH (NOLOCK) ON i.[object_id] = ic.[object_id] AND i.index_id = ic.index_id" &
                                        " INNER JOIN SYS.columns AS c WITH (NOLOCK) ON i.[object_id] = c.[object_id] AND ic.column_id = c.column_id" &
                                        " WHERE t.name = '" & Replace(TableName, "'", "''") & "' and i.is_primary_key = 0 and i.is_unique_constraint = 0"

                    ' The third argument is the close flag, passed as False so that the connection
                    ' is still open for the ALTER statements in the loop.
                    Dim dset As DataSet = Me.GetDataSet(conn, SQL, nCommandTimeout, False, transaction1, False, 0)
                    For Each rw As System.Data.DataRow In dset.Tables(0).Rows
                        ' Closing brackets in both names are doubled so that each stays one
                        ' bracketed identifier; a table named a]b becomes [a]]b]. Clustered
                        ' indexes are not filtered out here, so a rebuild also covers indexes
                        ' DisableIndexes left alone.
                        SQL = "ALTER INDEX [" & rw("name").ToString.Replace("]", "]]") & "] ON [" & Replace(TableName, "]", "]]") & "] REBUILD PARTITION = ALL WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON)"
                        Me.Execute(conn, SQL, nCommandTimeout, transaction1, False)
                    Next
                    ' True is returned even when the query finds no index.
                    Return True
                Case Else
                    Return False
            End Select
        ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then
            ' A SqlClient connection always targets SQL Server, so no DBMS check is needed; the
            ' statements match the OleDb branch.
            Dim conn As System.Data.SqlClient.SqlConnection = TryCast(Connection, System.Data.SqlClient.SqlConnection)
            Dim transaction1 As System.Data.SqlClient.SqlTransaction = TryCast(Transaction, System.Data.SqlClient.SqlTransaction)

            If conn.State <> ConnectionState.Open Then conn.Open()

            Dim SQL As String = "SELECT i.name FROM SYS.INDEXES AS i WITH (NOLOCK)" &
                                " INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id]" &
                                " INNER JOIN SYS.INDEX_COLUMNS AS ic WITH (NOLOCK) ON i.[object_id] = ic.[object_id] AND i.index_id = ic.index_id" &
                                " INNER JOIN SYS.columns AS c WITH (NOLOCK) ON i.[object_id] = c.[object_id] AND ic.column_id = c.column_id" &
                                " WHERE t.name = '" & Replace(TableName, "'", "''") & "' and i.is_primary_key = 0 and i.is_unique_constraint = 0"

            Dim dset As DataSet = Me.GetDataSet(conn, SQL, nCommandTimeout, False, transaction1, False, 0)
            For Each rw As System.Data.DataRow In dset.Tables(0).Rows
                SQL = "ALTER INDEX [" & rw("name").ToString.Replace("]", "]]") & "] ON [" & Replace(TableName, "]", "]]") & "] REBUILD PARTITION = ALL WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON)"
                Me.Execute(conn, SQL, nCommandTimeout, transaction1, False)
            Next
            Return True
        Else
            ' Any other connection type returns False without running anything. This includes
            ' SqlCeConnection, so indexes DisableIndexes switched off through such a connection
            ' are not rebuilt here.
            Return False
        End If
    End Function

    ''' <summary>
    ''' aktivieren eines bestehenden Triggers
    ''' </summary>
    Public Function EnableTrigger(ByVal Connection As Object, ByVal TableName As String, ByVal TriggerName As String, Optional nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As Boolean
        ' Trigger and table names are inserted without quoting or escaping. The caller must pass
        ' them already in valid T-SQL form, for example schema-qualified or in brackets. OleDb
        ' runs the statement only when DBMS reports SQL Server.
        If TypeOf Connection Is System.Data.OleDb.OleDbConnection Then
            Dim conn As System.Data.OleDb.OleDbConnection = TryCast(Connection, System.Data.OleDb.OleDbConnection)
            Dim transaction1 As System.Data.OleDb.OleDbTransaction = TryCast(Transaction, System.Data.OleDb.OleDbTransaction)

            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim retVal As eDBMS = Me.DBMS(conn)

            Select Case retVal
                Case eDBMS.eAccess
                    Return False
                Case eDBMS.eSQLServer
                    Dim SQL As String
                    SQL = "ENABLE TRIGGER " & TriggerName & " ON " & TableName
                    ' True follows as soon as Execute returns. No check confirms that a trigger of
                    ' that name exists on the table.
                    Me.Execute(conn, SQL, nCommandTimeout, transaction1, True)
                    Return True
                Case Else
                    Return False
            End Select
        ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then
            Dim conn As System.Data.SqlClient.SqlConnection = TryCast(Connection, System.Data.SqlClient.SqlConnection)
            Dim transaction1 As System.Data.SqlClient.SqlTransaction = TryCast(Transaction, System.Data.SqlClient.SqlTransaction)

            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim SQL As String
            SQL = "ENABLE TRIGGER " & TriggerName & " ON " & TableName
            Me.Execute(conn, SQL, nCommandTimeout, transaction1, True)
            Return True

        ElseIf TypeOf Connection Is System.Data.SqlServerCe.SqlCeConnection Then
            Dim conn As System.Data.SqlServerCe.SqlCeConnection = TryCast(Connection, System.Data.SqlServerCe.SqlCeConnection)
            Dim transaction1 As System.Data.SqlServerCe.SqlCeTransaction = TryCast(Transaction, System.Data.SqlServerCe.SqlCeTransaction)

            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim SQL As String
            SQL = "ENABLE TRIGGER " & TriggerName & " ON " & TableName
            Me.Execute(conn, SQL, nCommandTimeout, transaction1, True)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True when the index list was read and the loop ran, even with no rows. It returns
    ''' False for Access, other OleDb targets and unknown connection types.
    ''' </summary>
    Public Function DisableIndexes(ByVal Connection As Object, ByVal TableName As String, Optional nCommandTimeout As Integer = 0, Optional ByVal CloseConnection As Boolean = False, Optional ByVal Transaction As Object = Nothing) As Boolean _
        Implements NORNERIO.Standard.BaseClasses.Interfaces.IDbAccess.DisableIndexes
        'INDEX Disable vor einer Datenübertragung
        'INDEX REBUILD nach der Übertragung ausführen

        If TypeOf Connection Is System.Data.OleDb.OleDbConnection Then
            Dim conn As System.Data.OleDb.OleDbConnection = TryCast(Connection, System.Data.OleDb.OleDbConnection)
            Dim transaction1 As System.Data.OleDb.OleDbTransaction = TryCast(Transaction, System.Data.OleDb.OleDbTransaction)

            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim retVal As eDBMS = Me.DBMS(conn)

            Select Case retVal
                Case eDBMS.eAccess
                    Return False
                Case eDBMS.eSQLServer

                    ' The added condition i.type <> 1 leaves the clustered index enabled.
                    ' Disabling a clustered index makes the table's data unreachable until it is
                    ' rebuilt, which would make the later transfer fail.
                    Dim SQL As String = "SELECT i.name FROM SYS.INDEXES AS i WITH (NOLOCK)" &
                                        " INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id]" &
                                        " INNER JOIN SYS.INDEX_COLUMNS AS ic WITH (NOLOCK) ON i.[object_id] = ic.[object_id] AND i.index_id = ic.index_id" &
                                        " INNER JOIN SYS.columns AS c WITH (NOLOCK) ON i.[object_id] = c.[object_id] AND ic.column_id = c.column_id" &
                                        " WHERE t.name = '" & Replace(TableName, "'", "''") & "' and i.is_primary_key = 0 and i.is_unique_constraint = 0 and i.type <> 1"

                    ' The caller's CloseConnection flag is passed only to the list query; the
                    ' ALTER statements that follow reuse conn.
                    Dim dset As DataSet = Me.GetDataSet(conn, SQL, nCommandTimeout, CloseConnection, transaction1, False, 0)
                    For Each rw As System.Data.DataRow In dset.Tables(0).Rows
                        ' A disabled nonclustered index is no longer maintained during inserts. It
                        ' stays unusable until EnableIndexes issues ALTER INDEX ... REBUILD for
                        ' it.
                        SQL = "ALTER INDEX [" & rw("name").ToString.Replace("]", "]]") & "] ON [" & Replace(TableName, "]", "]]") & "] DISABLE"
                        Me.Execute(conn, SQL, nCommandTimeout, transaction1, True)
                    Next
                    Return True
                Case Else
                    Return False
            End Select
        ElseIf TypeOf Connection Is System.Data.SqlClient.SqlConnection Then
            Dim conn As System.Data.SqlClient.SqlConnection = TryCast(Connection, System.Data.SqlClient.SqlConnection)
            Dim transaction1 As System.Data.SqlClient.SqlTransaction = TryCast(Transaction, System.Data.SqlClient.SqlTransaction)

            If conn.State <> ConnectionState.Open Then conn.Open()

            ' Same query as the OleDb SQL Server case, again with clustered indexes excluded.
            Dim SQL As String = "SELECT i.name FROM SYS.INDEXES AS i WITH (NOLOCK)" &
                                " INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id]" &
                                " INNER JOIN SYS.INDEX_COLUMNS AS ic WITH (NOLOCK) ON i.[object_id] = ic.[object_id] AND i.index_id = ic.index_id" &
                                " INNER JOIN SYS.columns AS c WITH (NOLOCK) ON i.[object_id] = c.[object_id] AND ic.column_id = c.column_id" &
                                " WHERE t.name = '" & Replace(TableName, "'", "''") & "' and i.is_primary_key = 0 and i.is_unique_constraint = 0 and i.type <> 1"

            Dim dset As DataSet = Me.GetDataSet(conn, SQL, nCommandTimeout, CloseConnection, transaction1, False, 0)
            For Each rw As System.Data.DataRow In dset.Tables(0).Rows
                SQL = "ALTER INDEX [" & rw("name").ToString.Replace("]", "]]") & "] ON [" & Replace(TableName, "]", "]]") & "] DISABLE"
                Me.Execute(conn, SQL, nCommandTimeout, transaction1, True)
            Next
            Return True

        ElseIf TypeOf Connection Is System.Data.SqlServerCe.SqlCeConnection Then
            Dim conn As System.Data.SqlServerCe.SqlCeConnection = TryCast(Connection, System.Data.SqlServerCe.SqlCeConnection)
            Dim transaction1 As System.Data.SqlServerCe.SqlCeTransaction = TryCast(Transaction, System.Data.SqlServerCe.SqlCeTransaction)

            If conn.State <> ConnectionState.Open Then conn.Open()

            ' This SqlCe query has no i.type filter, so clustered index names are included in the
            ' DISABLE loop here.
            Dim SQL As String = "SELECT i.name FROM SYS.INDEXES AS i WITH (NOLOCK)" &
                                " INNER JOIN SYS.TABLES AS t WITH (NOLOCK) ON i.[object_id] = t.[object_id]" &
                                " INNER JOIN SYS.INDEX_COLUMNS AS ic WITH (NOLOCK) ON i.[object_id] = ic.[object_id] AND i.index_id = ic.index_id" &
                                " INNER JOIN SYS.columns AS c WITH (NOLOCK) ON i.[object_id] = c.[object_id] AND ic.column_id = c.column_id" &
                                " WHERE t.name = '" & Replace(TableName, "'", "''") & "' and i.is_primary_key = 0 and i.is_unique_constraint = 0"

            Dim dset As DataSet = Me.GetDataSet(conn, SQL, nCommandTimeout, CloseConnection, transaction1, False, 0)
            For Each rw As System.Data.DataRow In dset.Tables(0).Rows
                SQL = "ALTER INDEX [" & rw("name").ToString.Replace("]", "]]") & "] ON [" & Replace(TableName, "]", "]]") & "] DISABLE"
                Me.Execute(conn, SQL, nCommandTimeout, transaction1, True)
            Next
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Trigger"

    ''' <summary>
    ''' deaktivieren eines bestehenden Triggers
    ''' </summary>
    Public Function DisableTrigger(ByVal Connection As Object, ByVal TableName As String, ByVal TriggerName As String, Optional nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As Boolean
        ' Only OleDb connections whose DBMS is SQL Server run the statement. SqlClient and SqlCe
        ' connections fall to the final Else and return False, unlike EnableTrigger, which handles
        ' both.
        If TypeOf Connection Is System.Data.OleDb.OleDbConnection Then
            Dim conn As System.Data.OleDb.OleDbConnection = TryCast(Connection, System.Data.OleDb.OleDbConnection)
            Dim transaction1 As System.Data.OleDb.OleDbTransaction = TryCast(Transaction, System.Data.OleDb.OleDbTransaction)

            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim retVal As eDBMS = Me.DBMS(conn)

            Select Case retVal
                Case eDBMS.eAccess
                    Return False
                Case eDBMS.eSQLServer
                    Dim SQL As String
                    ' As in EnableTrigger, both names are inserted verbatim and must already be
                    ' valid identifiers.
                    SQL = "DISABLE TRIGGER " & TriggerName & " ON " & TableName
                    Me.Execute(conn, SQL, nCommandTimeout, transaction1, True)

                    Return True
                Case Else
                    Return False
            End Select
        Else
            Return False
        End If
    End Function

#End Region

#Region "CLOB / BINARY"

    ''' <summary>
    ''' update einer Tabellenspalte, Test "Blob" (bzw. Memo)
    ''' </summary>
    ''' <param name="Connection">Verbindungsobjekt</param>
    ''' <param name="TableName">Table in DB</param>
    ''' <param name="CLOBColumn">Field in Table</param>
    ''' <param name="Value">the composed String from BlobColList... used for update</param>
    ''' <param name="FilterExpression">whatever KeyValue list or Filterexpression</param>
    Public Sub UpdateTableCLOBItem(ByVal Connection As Object, ByVal TableName As String, ByVal CLOBColumn As String, ByVal Value As String,
                               Optional ByVal FilterExpression As String = "", Optional nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing, Optional ByVal UpdateZusatz As String = "") Implements NORNERIO.Standard.BaseClasses.Interfaces.IDbAccess.UpdateTableCLOBItem
        'unterstützt aktuell für Oracle
        'jedoch keine Parameter ... kann auch direkt im SQL Befehl formuliert werden
        'oder siehe nachfolgende Funktion für "UpdateTableBinaryItem" (denn für Blob kann man Parameter verwenden!)

        If Connection Is Nothing Then Return
        ' Blank table or column names end the call silently, as does a null connection. Every
        ' non-Oracle connection also does nothing, because only the Oracle branch exists.
        If TableName.Trim() = "" Then Return
        If CLOBColumn.Trim() = "" Then Return

        If TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim conn As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim transaction1 As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)
            Dim nudAffected As Integer

            ' Only a Closed state triggers Open here, and the connection is left open when the
            ' method ends.
            If conn.State = ConnectionState.Closed Then conn.Open()


            'Jetzt kommmt der Datenbank Typ ORACLE
            Dim command = conn.CreateCommand()
            If Transaction IsNot Nothing Then command.Transaction = transaction1
            ' UpdateZusatz holds further SET assignments. A leading comma is added so that
            ' "STATUS=1" yields "UPDATE T SET COL=:CLOBValue ,STATUS=1 WHERE ...".
            If UpdateZusatz.Trim() <> "" Then UpdateZusatz = "," & UpdateZusatz
            'oracle hat kein [ ]
            If FilterExpression <> "" Then
                ' Table and column names are upper-cased because unquoted Oracle identifiers are
                ' stored in upper case. FilterExpression and UpdateZusatz are inserted exactly as
                ' given.
                command.CommandText = "UPDATE " & TableName.ToUpper() & " SET " & CLOBColumn.ToUpper() & "=:CLOBValue " & UpdateZusatz & " WHERE " & FilterExpression
            Else
                command.CommandText = "UPDATE " & TableName.ToUpper() & " SET " & CLOBColumn.ToUpper() & "=:CLOBValue" & UpdateZusatz
            End If

            ' Only the value goes in as a parameter, typed as a CLOB so that long text is not
            ' limited by a VARCHAR2 bind.
            command.Parameters.Add("CLOBValue", Oracle.ManagedDataAccess.Client.OracleDbType.Clob)
            ' BindByName makes ODP.NET match :CLOBValue by name instead of by position, so
            ' placeholders inside UpdateZusatz or the filter cannot shift the binding.
            command.BindByName = True
            ' A Nothing value writes SQL NULL; an empty string is sent as a value.
            If Value Is Nothing Then
                command.Parameters("CLOBValue").Value = DBNull.Value
            Else
                command.Parameters("CLOBValue").Value = Value
            End If

            If nCommandTimeout > 0 Then command.CommandTimeout = nCommandTimeout
            ' The affected-row count is stored but not returned, so a caller cannot tell whether
            ' the filter matched any row.
            nudAffected = command.ExecuteNonQuery()
        End If
    End Sub


    ''' <summary>
    ''' update einer Tabellenspalte, Test "Blob" (bzw. Memo)
    ''' </summary>
    ''' <param name="Connection">Verbindungsobjekt</param>
    ''' <param name="TableName">Table in DB</param>
    ''' <param name="BinaryColumn">Field in Table</param>
    ''' <param name="BinaryValue">the composed String from BlobColList... used for update</param>
    ''' <param name="FilterExpression">whatever KeyValue list or Filterexpression</param>
    Public Function UpdateTableBinaryItem(ByVal Connection As Object, ByVal TableName As String, ByVal BinaryColumn As String, ByVal BinaryValue As Byte(),
                               Optional ByVal FilterExpression As String = "", Optional nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing,
                               Optional ByVal UpdateZusatz As String = "", Optional ByVal IsInsertUpdateLock As Boolean = True) As Integer Implements NORNERIO.Standard.BaseClasses.Interfaces.IDbAccess.UpdateTableBinaryItem
        'unterstützt aktuell für MS Access, SQL Server, MySQL, PostgeSQL, Oracle und SQLite

        If Connection Is Nothing Then Return -1
        ' The result is -1 for invalid input or an unsupported connection type. Otherwise it is
        ' the row count from ExecuteNonQuery, so 0 means the filter matched no row.
        If TableName.Trim() = "" Then Return -1
        If BinaryColumn.Trim() = "" Then Return -1

        If TypeOf Connection Is System.Data.OleDb.OleDbConnection Then
            Dim conn As OleDbConnection = TryCast(Connection, OleDbConnection)
            Dim transaction1 As OleDbTransaction = TryCast(Transaction, OleDbTransaction)
            Dim nudAffected As Integer

            If conn.State = ConnectionState.Closed Then conn.Open()

            Dim command = conn.CreateCommand()
            ' The test uses the original Transaction object. If it is not an OleDbTransaction, the
            ' cast gives Nothing and the command runs without a transaction.
            If Transaction IsNot Nothing Then command.Transaction = transaction1
            If UpdateZusatz.Trim() <> "" Then UpdateZusatz = "," & UpdateZusatz
            If FilterExpression <> "" Then
                ' OleDb binds parameters by position to '?'. The name "@BinValue" is only the key
                ' for finding the parameter in the collection, and the single value fills the
                ' first '?' in the text.
                command.CommandText = "UPDATE " & TableName & " SET " & BinaryColumn & "=? " & UpdateZusatz & "  WHERE " & FilterExpression
            Else
                command.CommandText = "UPDATE " & TableName & " SET " & BinaryColumn & "=? " & UpdateZusatz
            End If

            ' The declared size is Integer.MaxValue - 1, or 2147483646 bytes, so any byte array
            ' the caller can hold fits.
            command.Parameters.Add("@BinValue", OleDbType.Binary, Integer.MaxValue - 1)
            If BinaryValue Is Nothing Then
                command.Parameters("@BinValue").Value = DBNull.Value
            Else
                command.Parameters("@BinValue").Value = BinaryValue
            End If

            If nCommandTimeout > 0 Then command.CommandTimeout = nCommandTimeout
            nudAffected = command.ExecuteNonQuery()
            command?.Dispose()

            Return nudAffected
        End If

        If TypeOf Connection Is System.Data.SqlClient.SqlConnection Then
            Dim conn As SqlConnection = TryCast(Connection, SqlConnection)
            Dim transaction1 As SqlTransaction = TryCast(Transaction, SqlTransaction)
            Dim nudAffected As Integer
            Dim strSQL As String

            If conn.State = ConnectionState.Closed Then conn.Open()

            ' This branch alone disposes its command through Using. The transaction is assigned
            ' only when the cast succeeded.
            Using command = conn.CreateCommand()
                If transaction1 IsNot Nothing Then command.Transaction = transaction1
                If nCommandTimeout > 0 Then command.CommandTimeout = nCommandTimeout

                If UpdateZusatz.Trim() <> "" Then UpdateZusatz = "," & UpdateZusatz
                If FilterExpression <> "" Then
                    strSQL = "UPDATE " & TableName & " SET " & BinaryColumn & "=@BinValue " & UpdateZusatz & "  WHERE " & FilterExpression
                Else
                    strSQL = "UPDATE " & TableName & " SET " & BinaryColumn & "=@BinValue" & UpdateZusatz
                End If

                ' The SqlClient branch is the only one that honours IsInsertUpdateLock.
                ' InsertUpdateLock receives the composed text before it is assigned to the
                ' command; passing False skips that call.
                If IsInsertUpdateLock = True Then InsertUpdateLock(Connection, strSQL)

                command.CommandText = strSQL
                command.Parameters.Add("@BinValue", SqlDbType.VarBinary, Integer.MaxValue - 1)
                ' Prepare requires an explicit size for a variable-length parameter, which is why
                ' VarBinary is declared with a size just above. The value is assigned after
                ' Prepare and used at execution.
                command.Prepare()
                If BinaryValue Is Nothing Then
                    command.Parameters("@BinValue").Value = DBNull.Value
                Else
                    command.Parameters("@BinValue").Value = BinaryValue
                End If

                nudAffected = command.ExecuteNonQuery()
            End Using

            Return nudAffected
        End If

        If TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
            Dim conn As MySql.Data.MySqlClient.MySqlConnection = TryCast(Connection, MySql.Data.MySqlClient.MySqlConnection)
            Dim transaction1 As MySql.Data.MySqlClient.MySqlTransaction = TryCast(Transaction, MySql.Data.MySqlClient.MySqlTransaction)
            Dim nudAffected As Integer

            If conn.State = ConnectionState.Closed Then conn.Open()

            ' MySQL uses the same named @BinValue placeholder as SqlClient. The command is
            ' prepared before the value is set, and the count is returned.
            Dim command = conn.CreateCommand()
            If Transaction IsNot Nothing Then command.Transaction = transaction1
            If UpdateZusatz.Trim() <> "" Then UpdateZusatz = "," & UpdateZusatz
            If FilterExpression <> "" Then
                command.CommandText = "UPDATE " & TableName & " SET " & BinaryColumn & "=@BinValue " & UpdateZusatz & "  WHERE " & FilterExpression
            Else
                command.CommandText = "UPDATE " & TableName & " SET " & BinaryColumn & "=@BinValue" & UpdateZusatz
            End If

            command.Parameters.Add("@BinValue", CType(753, MySql.Data.MySqlClient.MySqlDbType), Integer.MaxValue - 1)
            command.Prepare()
            If BinaryValue Is Nothing Then
                command.Parameters("@BinValue").Value = DBNull.Value
            Else
                command.Parameters("@BinValue").Value = BinaryValue
            End If

            If nCommandTimeout > 0 Then command.CommandTimeout = nCommandTimeout
            nudAffected = command.ExecuteNonQuery()

            Return nudAffected
        End If

        If TypeOf Connection Is Npgsql.NpgsqlConnection Then
            Dim conn As Npgsql.NpgsqlConnection = TryCast(Connection, Npgsql.NpgsqlConnection)
            Dim transaction1 As Npgsql.NpgsqlTransaction = TryCast(Transaction, Npgsql.NpgsqlTransaction)
            Dim nudAffected As Integer

            If conn.State = ConnectionState.Closed Then conn.Open()

            Dim command = conn.CreateCommand()
            If Transaction IsNot Nothing Then command.Transaction = transaction1
            If UpdateZusatz.Trim() <> "" Then UpdateZusatz = "," & UpdateZusatz

            ' Only the PostgreSQL branch passes the filter through UpdateQueryForDBMS_ISNULL, and
            ' it does so before the UPDATE text is composed from it.
            UpdateQueryForDBMS_ISNULL(FilterExpression, eDBMS.ePostGreSQL)

            If FilterExpression <> "" Then
                command.CommandText = "UPDATE " & TableName & " SET " & BinaryColumn & "=@BinValue " & UpdateZusatz & "  WHERE " & FilterExpression
            Else
                command.CommandText = "UPDATE " & TableName & " SET " & BinaryColumn & "=@BinValue" & UpdateZusatz
            End If

            ' Bytea is PostgreSQL's binary column type. The same size bound as the other providers
            ' is declared.
            command.Parameters.Add("@BinValue", NpgsqlTypes.NpgsqlDbType.Bytea, Integer.MaxValue - 1)
            command.Prepare()
            If BinaryValue Is Nothing Then
                command.Parameters("@BinValue").Value = DBNull.Value
            Else
                command.Parameters("@BinValue").Value = BinaryValue
            End If

            If nCommandTimeout > 0 Then command.CommandTimeout = nCommandTimeout
            nudAffected = command.ExecuteNonQuery()

            Return nudAffected
        End If

        If TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then
            Dim conn As Oracle.ManagedDataAccess.Client.OracleConnection = TryCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
            Dim transaction1 As Oracle.ManagedDataAccess.Client.OracleTransaction = TryCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)
            Dim nudAffected As Integer

            If conn.State = ConnectionState.Closed Then conn.Open()

            'Jetzt kommmt der Datenbank Typ ORACLE
            Dim command = conn.CreateCommand()
            If Transaction IsNot Nothing Then command.Transaction = transaction1
            If UpdateZusatz.Trim() <> "" Then UpdateZusatz = "," & UpdateZusatz
            'oracle hat kein [ ]
            If FilterExpression <> "" Then
                ' As in the CLOB method, Oracle names are upper-cased and the value uses a colon
                ' placeholder bound by name.
                command.CommandText = "UPDATE " & TableName.ToUpper() & " SET " & BinaryColumn.ToUpper() & "=:BinValue " & UpdateZusatz & " WHERE " & FilterExpression
            Else
                command.CommandText = "UPDATE " & TableName.ToUpper() & " SET " & BinaryColumn.ToUpper() & "=:BinValue" & UpdateZusatz
            End If

            ' The BLOB type lets the byte array exceed the size limit of a RAW bind.
            command.Parameters.Add("BinValue", Oracle.ManagedDataAccess.Client.OracleDbType.Blob)
            command.BindByName = True
            If BinaryValue Is Nothing Then
                command.Parameters("BinValue").Value = DBNull.Value
            Else
                command.Parameters("BinValue").Value = BinaryValue
            End If

            If nCommandTimeout > 0 Then command.CommandTimeout = nCommandTimeout
            nudAffected = command.ExecuteNonQuery()

            Return nudAffected
        End If

        If TypeOf Connection Is System.Data.SQLite.SQLiteConnection Then
            Dim conn As System.Data.SQLite.SQLiteConnection = TryCast(Connection, System.Data.SQLite.SQLiteConnection)
            Dim transaction1 As System.Data.SQLite.SQLiteTransaction = TryCast(Transaction, System.Data.SQLite.SQLiteTransaction)
            Dim nudAffected As Integer

            If conn.State = ConnectionState.Closed Then conn.Open()

            Dim command = conn.CreateCommand()
            If Transaction IsNot Nothing Then command.Transaction = transaction1
            If UpdateZusatz.Trim() <> "" Then UpdateZusatz = "," & UpdateZusatz
            If FilterExpression <> "" Then
                command.CommandText = "UPDATE " & TableName & " SET " & BinaryColumn & "=@BinValue " & UpdateZusatz & "  WHERE " & FilterExpression
            Else
                command.CommandText = "UPDATE " & TableName & " SET " & BinaryColumn & "=@BinValue" & UpdateZusatz
            End If

            ' SQLite gets a generic DbType.Binary parameter with the same name and size pattern as
            ' the other named-placeholder branches.
            command.Parameters.Add("@BinValue", System.Data.DbType.Binary, Integer.MaxValue - 1)
            command.Prepare()
            If BinaryValue Is Nothing Then
                command.Parameters("@BinValue").Value = DBNull.Value
            Else
                command.Parameters("@BinValue").Value = BinaryValue
            End If

            If nCommandTimeout > 0 Then command.CommandTimeout = nCommandTimeout
            nudAffected = command.ExecuteNonQuery()

            Return nudAffected
        End If

        ' Reached for any connection type without a branch, such as SqlCeConnection, and reported
        ' like invalid input.
        Return -1
    End Function

#End Region


End Class
End Namespace
