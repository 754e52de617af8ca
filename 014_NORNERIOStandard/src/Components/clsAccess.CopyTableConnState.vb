' Collects connection helpers for clsAccess that take a connection as Object and branch on its
' concrete provider type: OLE DB, SQL Server, SQL Server Compact and Oracle, plus MySQL, Npgsql
' and SQLite in some methods. CopyTable streams a whole table between two SQL Server connections
' with SqlBulkCopy. CopyTableRow duplicates rows inside one table by building an INSERT ... SELECT
' statement from the column names returned by GetAllFieldNames and passing it to Execute.
' GetConnState, SetConnState, OpenConnection and CloseConnection read or change the open state of
' a connection, and CreatePrimaryKey sends provider-specific key DDL. CreateUDLFile writes an OLE
' DB data link file; no method keeps state between calls, and CopyTable and CreatePrimaryKey leave
' connections they opened open.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.Data.SqlServerCe
Imports NORNERIO.Standard.Components.Datenbankstrukturen
Imports System.Threading
Imports System.Windows.Forms
Imports DevExpress.XtraBars.Learning
Imports DevExpress.XtraPrinting.Drawing.Native.XlsNumberFormat
Imports NORNERIO.Standard.Helper
Imports System.DirectoryServices.AccountManagement
Imports System.Data.DataSetExtensions
Imports System.Data.Common
Imports Oracle.ManagedDataAccess.Client
Imports DevExpress.Xpo


Namespace Components
Partial Public Class clsAccess

#Region "Suche im DataGrid"

    ''' <summary>
    ''' Reads every row of TableName from the source with SELECT * and bulk-inserts it into the
    ''' table of the same name on the target. Without column mappings, SqlBulkCopy matches columns
    ''' by ordinal, so both tables need the same column order and compatible types. Returns True
    ''' once WriteToServer finishes. An exception from the copy still closes the reader and the bulk
    ''' copy in the Finally block, then reaches the caller.
    ''' </summary>
    Private Function CopyTable(SorceConnection As SqlConnection, TargetConnection As SqlConnection, TableName As String) As Boolean
        Dim TempSqlCommand As SqlCommand = Nothing
        Dim SorceReader As SqlDataReader = Nothing


        ' After this guard both connections are non-null, so each IsNot Nothing check below
        ' passes.
        If SorceConnection Is Nothing OrElse TargetConnection Is Nothing Then Return False


        If SorceConnection IsNot Nothing Then

            ' Only a Closed source is opened. The open reader keeps the source connection busy
            ' until the Finally block closes it, so no other command can run on that connection in
            ' between.
            If SorceConnection.State = ConnectionState.Closed Then SorceConnection.Open()
            TempSqlCommand = New SqlCommand("SELECT * FROM " & TableName, SorceConnection)
            SorceReader = TempSqlCommand.ExecuteReader

        End If

        If TargetConnection IsNot Nothing Then

            ' WriteToServer on a connection handed to the SqlBulkCopy constructor needs that
            ' connection to be open already; the constructor does not open it.
            If TargetConnection.State = ConnectionState.Closed Then TargetConnection.Open()
        End If

        If SorceConnection IsNot Nothing Then

            If TargetConnection.State = ConnectionState.Closed Then TargetConnection.Open()
        End If


        If SorceReader IsNot Nothing Then

            ' CheckConstraints makes the target enforce its constraints, TableLock holds a bulk
            ' update lock for the whole copy, KeepNulls stores source nulls instead of column
            ' defaults, and FireTriggers runs the target's insert triggers. The Nothing argument
            ' means no external transaction is used.
            Dim SqlBulkCopy As SqlBulkCopy = New SqlBulkCopy(TargetConnection, SqlBulkCopyOptions.CheckConstraints Or SqlBulkCopyOptions.TableLock Or SqlBulkCopyOptions.KeepNulls Or SqlBulkCopyOptions.FireTriggers, Nothing)
            Try
            With SqlBulkCopy
                .DestinationTableName = TableName
                ' WriteToServer reads the reader to its end. If it throws, the return below is
                ' skipped.
                .WriteToServer(SorceReader)
            End With
            Finally

            If SorceReader Is Nothing Then
            Else
                SorceReader.Close()
            End If

            ' The reader is closed before the bulk copy. Neither connection is closed here, so
            ' both stay open for the caller.
            If SqlBulkCopy IsNot Nothing Then SqlBulkCopy.Close()
            End Try

            Return True

        Else

            Return False

        End If

    End Function

    ''' <summary>
    ''' Decides whether a comma follows the 1-based field i, taking into account that the identity
    ''' column may be left out. Example with Fields = {Name, City, ID} and IdentityColumn "ID": i=1
    ''' gives True because 1 &lt; 2; i=2 gives False because the last field is the identity column,
    ''' so the list reads "Name,City". With Fields = {ID, Name, City}, i=2 gives True, so the list
    ''' also reads "Name,City". The last field never gets a comma.
    ''' </summary>
    Private Function NeedsComma(i As Integer, Fields As Collection, IdentityColumn As String) As Boolean
        Return i < Fields.Count - 1 OrElse (i = Fields.Count - 1 AndAlso IdentityColumn.Trim.ToUpper <> Fields(Fields.Count).ToString.Trim.ToUpper)
    End Function

    ''' <summary>
    ''' Kopiert einen Datensatz in die gleiche Tabelle
    ''' </summary>
    ''' <param name="Connection"></param>
    ''' <param name="TableName"></param>
    ''' <param name="Criteria"></param>
    ''' <param name="ReplaceValues">Values welche per Copy Command eine Abweichung zur Orginal Datensnatz haben sollen</param>
    ''' <param name="IdentityColumn">Spaltenname einer AutoInrement spalte (optional) welche dann vom Kopieren ausgenommen wer</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CopyTableRow(Connection As Object, TableName As String, Criteria As String, ReplaceValues As Collection, Optional IdentityColumn As String = "", Optional Transaction As Object = Nothing) As Boolean
        ' CopyTableRow builds "INSERT INTO T (cols) SELECT exprs FROM T WHERE Criteria" so that
        ' the database copies matching rows itself. For example, Fields {ID, Name, City},
        ' IdentityColumn "ID", ReplaceValues {"Name=Copy"} and Criteria "ID=5" give "INSERT INTO T
        ' (Name,City) SELECT 'Copy',City FROM T WHERE ID=5". nPos holds the index of the identity
        ' column; it stays 0 when there is none, and then no field is skipped because the indices
        ' start at 1.
        Dim OldValue As String
        Dim NewValue As String
        Dim nPos As Integer = 0

        If TypeOf Connection Is OleDbConnection Then
            Dim OleDbConnection As OleDbConnection = CType(Connection, OleDbConnection)
            Dim oleDbTransaction As OleDbTransaction = TryCast(Transaction, OleDbTransaction)

            ' The reported DBMS decides whether the table name is prefixed with the schema from
            ' GetSchemaName, which is the only place the Transaction argument is used.
            Dim nDBMS As eDBMS = DBMS(OleDbConnection)
            Dim Fields As Collection = GetAllFieldNames(OleDbConnection, TableName, Nothing)
            Dim sqlcommand As Text.StringBuilder = New Text.StringBuilder

            If nDBMS = eDBMS.eAccess Then
                sqlcommand.Append("INSERT INTO " & GetSchemaName(OleDbConnection, "", oleDbTransaction) & "." & TableName & " (")
            Else
                sqlcommand.Append("INSERT INTO " & TableName & " (")
            End If

            ' The identity match ignores case and surrounding spaces. nPos keeps the last matching
            ' index, and the second loop skips that index so the column list and the select list
            ' line up.
            For i = 1 To Fields.Count
                If IdentityColumn.Trim.ToUpper <> Fields(i).ToString.Trim.ToUpper Then
                    sqlcommand.Append(Fields(i))
                    If NeedsComma(i, Fields, IdentityColumn) Then
                        sqlcommand.Append(",")
                    End If
                Else
                    nPos = i
                End If
            Next

            sqlcommand.Append(") SELECT ")

            ' Walks the fields in the same order as the column list. For each one it emits either
            ' a replacement literal or the original column name.
            For i As Integer = 1 To Fields.Count
                If i <> nPos Then
                    NewValue = ""
                    ' Each ReplaceValues entry is read as "Field=Value". Splitting at the first
                    ' '=' only keeps later '=' signs in the value, so "Note=a=b" yields "a=b". An
                    ' entry with no '=' whose whole text equals the field name has no arr(1), so
                    ' reading it throws.
                    For X As Integer = 1 To ReplaceValues.Count
                        'spilt ReplaceValue in der Form 'Adresse=Wert'
                        Dim arr() As String = ReplaceValues(X).ToString.Split(New Char() {"="c}, 2)

                        'prüfen ob unter ReplaceValues ein Key mitgegeben wird
                        OldValue = arr(0).Trim
                        ' This key match trims spaces but is case-sensitive, unlike the identity
                        ' test. Only the first matching entry counts because of Exit For.
                        If OldValue = Fields(i).ToString.Trim Then
                            NewValue = arr(1).Trim
                            ' A replacement is always sent as a string literal. "Qty=5" becomes
                            ' '5', "Name='X'" stays as given, and an empty value becomes ''. Only
                            ' a value that already starts with a quote is left as written.
                            If Not NewValue.StartsWith("'") Then
                                NewValue = "'" & NewValue & "'"
                            End If
                            Exit For
                        End If

                    Next

                    'Falls Fieldname und Replacename nicht gleich waren, muss trotzdem das Originalfeld eingesetzt werden
                    If NewValue = "" Then
                        ' With no replacement, the column name itself goes into the SELECT, so the
                        ' new row takes that value from the source row.
                        sqlcommand.Append(Fields(i))
                    Else
                        sqlcommand.Append(NewValue)
                    End If

                    ' Uses the same comma rule as the column list, so both lists have the same
                    ' number of items.
                    If NeedsComma(i, Fields, IdentityColumn) Then
                        sqlcommand.Append(",")
                    End If
                End If
            Next

            'Bei Access muess in der FROM Klausel auch auf das Schema eingegangen werden
            If nDBMS = eDBMS.eAccess Then
                ' Criteria is added unchanged and must be a valid condition for this database.
                ' Every row it matches is copied, not just one.
                sqlcommand.Append(" FROM " & GetSchemaName(OleDbConnection, "", oleDbTransaction) & "." & TableName & " WHERE " & Criteria)
            Else
                sqlcommand.Append(" FROM " & TableName & " WHERE " & Criteria)
            End If
            ' Execute receives a Nothing transaction. The result is True only when Execute returns
            ' a count above zero, so criteria that match no rows give False.
            If Execute(OleDbConnection, sqlcommand.ToString, 0, Nothing, True) > 0 Then Return True Else Return False


        ElseIf TypeOf Connection Is SqlConnection Then
            ' Builds the same statement as the OLE DB branch, but never adds a schema prefix.
            Dim SqlConnection As SqlConnection = CType(Connection, SqlConnection)

            Dim Fields As Collection = GetAllFieldNames(SqlConnection, TableName, Nothing)
            Dim sqlcommand As Text.StringBuilder = New Text.StringBuilder

            sqlcommand.Append("INSERT INTO " & TableName & " (")

            For i As Integer = 1 To Fields.Count
                If IdentityColumn.Trim.ToUpper <> Fields(i).ToString.Trim.ToUpper Then
                    sqlcommand.Append(Fields(i))
                    If NeedsComma(i, Fields, IdentityColumn) Then
                        sqlcommand.Append(",")
                    End If
                Else
                    nPos = i
                End If
            Next

            sqlcommand.Append(") SELECT ")

            For i As Integer = 1 To Fields.Count
                If i <> nPos Then
                    NewValue = ""
                    For X As Integer = 1 To ReplaceValues.Count
                        'spilt ReplaceValue in der Form 'Adresse=Wert'
                        Dim arr() As String = ReplaceValues(X).ToString.Split(New Char() {"="c}, 2)

                        'prüfen ob unter ReplaceValues ein Key mitgegeben wird
                        OldValue = arr(0).Trim
                        If OldValue = Fields(i).ToString.Trim Then
                            NewValue = arr(1).Trim
                            If Not NewValue.StartsWith("'") Then
                                NewValue = "'" & NewValue & "'"
                            End If
                            Exit For
                        End If

                    Next

                    'Falls Fieldname und Replacename nicht gleich waren, muss trotzdem das Originalfeld eingesetzt werden
                    If NewValue = "" Then
                        sqlcommand.Append(Fields(i))
                    Else
                        sqlcommand.Append(NewValue)
                    End If

                    If NeedsComma(i, Fields, IdentityColumn) Then
                        sqlcommand.Append(",")
                    End If
                End If
            Next

            sqlcommand.Append(" FROM " & TableName & " WHERE " & Criteria)

            If Execute(SqlConnection, sqlcommand.ToString, 0, Nothing, True) > 0 Then Return True Else Return False

        ElseIf TypeOf Connection Is SqlCeConnection Then

            ' SQL Server Compact branch, built the same way with the table name as given.
            Dim SqlCeConnection As SqlCeConnection = CType(Connection, SqlCeConnection)
            Dim Fields As Collection = GetAllFieldNames(SqlCeConnection, TableName, Nothing)
            Dim sqlcommand As Text.StringBuilder = New Text.StringBuilder

            sqlcommand.Append("INSERT INTO " & TableName & " (")

            For i As Integer = 1 To Fields.Count
                If IdentityColumn.Trim.ToUpper <> Fields(i).ToString.Trim.ToUpper Then
                    sqlcommand.Append(Fields(i))
                    If NeedsComma(i, Fields, IdentityColumn) Then
                        sqlcommand.Append(",")
                    End If
                Else
                    nPos = i
                End If
            Next

            sqlcommand.Append(") SELECT ")

            For i As Integer = 1 To Fields.Count
                If i <> nPos Then
                    NewValue = ""
                    For X As Integer = 1 To ReplaceValues.Count
                        'spilt ReplaceValue in der Form 'Adresse=Wert'
                        Dim arr() As String = ReplaceValues(X).ToString.Split(New Char() {"="c}, 2)

                        'prüfen ob unter ReplaceValues ein Key mitgegeben wird
                        OldValue = arr(0).Trim
                        If OldValue = Fields(i).ToString.Trim Then
                            NewValue = arr(1).Trim
                            If Not NewValue.StartsWith("'") Then
                                NewValue = "'" & NewValue & "'"
                            End If
                            Exit For
                        End If

                    Next

                    'Falls Fieldname und Replacename nicht gleich waren, muss trotzdem das Originalfeld eingesetzt werden
                    If NewValue = "" Then
                        sqlcommand.Append(Fields(i))
                    Else
                        sqlcommand.Append(NewValue)
                    End If

                    If NeedsComma(i, Fields, IdentityColumn) Then
                        sqlcommand.Append(",")
                    End If
                End If
            Next

            sqlcommand.Append(" FROM " & TableName & " WHERE " & Criteria)

            If Execute(SqlCeConnection, sqlcommand.ToString, 0, Nothing, True) > 0 Then Return True Else Return False


        ElseIf TypeOf Connection Is OracleConnection Then
            ' Oracle branch, built the same way. The statement passes through Execute just like in
            ' the other branches.
            Dim OracleConnection As OracleConnection = CType(Connection, OracleConnection)
            Dim Fields As Collection = GetAllFieldNames(OracleConnection, TableName, Nothing)
            Dim sqlcommand As Text.StringBuilder = New Text.StringBuilder

            sqlcommand.Append("INSERT INTO " & TableName & " (")

            For i As Integer = 1 To Fields.Count
                If IdentityColumn.Trim.ToUpper <> Fields(i).ToString.Trim.ToUpper Then
                    sqlcommand.Append(Fields(i))
                    If NeedsComma(i, Fields, IdentityColumn) Then
                        sqlcommand.Append(",")
                    End If
                Else
                    nPos = i
                End If
            Next

            sqlcommand.Append(") SELECT ")

            For i As Integer = 1 To Fields.Count
                If i <> nPos Then
                    NewValue = ""
                    For X As Integer = 1 To ReplaceValues.Count
                        'spilt ReplaceValue in der Form 'Adresse=Wert'
                        Dim arr() As String = ReplaceValues(X).ToString.Split(New Char() {"="c}, 2)

                        'prüfen ob unter ReplaceValues ein Key mitgegeben wird
                        OldValue = arr(0).Trim
                        If OldValue = Fields(i).ToString.Trim Then
                            NewValue = arr(1).Trim
                            If Not NewValue.StartsWith("'") Then
                                NewValue = "'" & NewValue & "'"
                            End If
                            Exit For
                        End If

                    Next

                    'Falls Fieldname und Replacename nicht gleich waren, muss trotzdem das Originalfeld eingesetzt werden
                    If NewValue = "" Then
                        sqlcommand.Append(Fields(i))
                    Else
                        sqlcommand.Append(NewValue)
                    End If

                    If NeedsComma(i, Fields, IdentityColumn) Then
                        sqlcommand.Append(",")
                    End If
                End If
            Next

            sqlcommand.Append(" FROM " & TableName & " WHERE " & Criteria)

            If Execute(OracleConnection, sqlcommand.ToString, 0, Nothing, True) > 0 Then Return True Else Return False
        Else
            ' Nothing and any other connection type, including MySQL, Npgsql and SQLite, return
            ' False without running anything.
            Return False
        End If


    End Function

    ''' <summary>
    ''' Returns the State of a recognised connection. Both Nothing and an unrecognised type map to
    ''' Broken, so the result cannot tell a missing connection apart from a broken one.
    ''' </summary>
    Public Function GetConnState(Connection As Object) As ConnectionState
        If Connection Is Nothing Then
            Return ConnectionState.Broken
        ElseIf TypeOf Connection Is OleDbConnection Then
            Dim OleDbConnection As OleDbConnection = CType(Connection, OleDbConnection)
            Return OleDbConnection.State
        ElseIf TypeOf Connection Is SqlConnection Then
            Dim SqlConnection As SqlConnection = CType(Connection, SqlConnection)
            Return SqlConnection.State
        ElseIf TypeOf Connection Is SqlCeConnection Then
            Dim SqlCeConnection As SqlCeConnection = CType(Connection, SqlCeConnection)
            Return SqlCeConnection.State
        ElseIf TypeOf Connection Is OracleConnection Then
            Dim OracleConnection As OracleConnection = CType(Connection, OracleConnection)
            Return OracleConnection.State
        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
            Dim MySqlConnection As MySql.Data.MySqlClient.MySqlConnection = CType(Connection, MySql.Data.MySqlClient.MySqlConnection)
            Return MySqlConnection.State
        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
            Dim NpgsqlConnection As Npgsql.NpgsqlConnection = CType(Connection, Npgsql.NpgsqlConnection)
            Return NpgsqlConnection.State
        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then
            Dim SQLiteConnection As SQLite.SQLiteConnection = CType(Connection, SQLite.SQLiteConnection)
            Return SQLiteConnection.State
        Else
            Return ConnectionState.Broken
        End If
    End Function

    ''' <summary>
    ''' Calls Open or Close for the requested state, then reports whether the connection ended up in
    ''' that state. The connection is disposed only when that check succeeds and DisposeConnection
    ''' is set. Clearing the local variable does not clear the caller's reference, which then points
    ''' to a disposed object.
    ''' </summary>
    Public Function SetConnState(Connection As Object, NewState As ConnectionState, Optional DisposeConnection As Boolean = False) As Boolean
        If Connection Is Nothing Then
            Return False
        ElseIf TypeOf Connection Is OleDbConnection Then
            Dim OleDbConnection As OleDbConnection = CType(Connection, OleDbConnection)
            ' Only Open and Closed cause a call. For any other target state the current state is
            ' just compared, so asking for Broken on an open connection returns False.
            Select Case NewState
                Case ConnectionState.Open : OleDbConnection.Open()
                Case ConnectionState.Closed : OleDbConnection.Close()
            End Select

            If OleDbConnection.State = NewState Then
                If DisposeConnection Then
                    OleDbConnection?.Dispose()
                    OleDbConnection = Nothing
                End If
                Return True
            Else
                Return False
            End If
        ElseIf TypeOf Connection Is SqlConnection Then
            Dim SqlConnection As SqlConnection = CType(Connection, SqlConnection)
            Select Case NewState
                Case ConnectionState.Open : SqlConnection.Open()
                Case ConnectionState.Closed : SqlConnection.Close()
            End Select

            If SqlConnection.State = NewState Then
                If DisposeConnection Then
                    SqlConnection?.Dispose()
                    SqlConnection = Nothing
                End If
                Return True
            Else
                Return False
            End If
        ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then
            Dim SqlCeConnection As SqlServerCe.SqlCeConnection = CType(Connection, SqlServerCe.SqlCeConnection)
            Select Case NewState
                Case ConnectionState.Open : SqlCeConnection.Open()
                Case ConnectionState.Closed : SqlCeConnection.Close()
            End Select

            If SqlCeConnection.State = NewState Then
                If DisposeConnection Then
                    SqlCeConnection?.Dispose()
                    SqlCeConnection = Nothing
                End If
                Return True
            Else
                Return False
            End If

        ElseIf TypeOf Connection Is OracleConnection Then
            Dim OracleConnection As OracleConnection = CType(Connection, OracleConnection)
            Select Case NewState
                Case ConnectionState.Open : OracleConnection.Open()
                Case ConnectionState.Closed : OracleConnection.Close()
            End Select

            If OracleConnection.State = NewState Then
                If DisposeConnection Then
                    OracleConnection?.Dispose()
                    OracleConnection = Nothing
                End If
                Return True
            Else
                Return False
            End If

        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
            Dim MySqlConnection As MySql.Data.MySqlClient.MySqlConnection = CType(Connection, MySql.Data.MySqlClient.MySqlConnection)
            Select Case NewState
                Case ConnectionState.Open : MySqlConnection.Open()
                Case ConnectionState.Closed : MySqlConnection.Close()
            End Select

            If MySqlConnection.State = NewState Then
                If DisposeConnection Then
                    MySqlConnection?.Dispose()
                    MySqlConnection = Nothing
                End If
                Return True
            Else
                Return False
            End If

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
            Dim NpgsqlConnection As Npgsql.NpgsqlConnection = CType(Connection, Npgsql.NpgsqlConnection)
            Select Case NewState
                Case ConnectionState.Open : NpgsqlConnection.Open()
                Case ConnectionState.Closed : NpgsqlConnection.Close()
            End Select

            If NpgsqlConnection.State = NewState Then
                If DisposeConnection Then
                    NpgsqlConnection?.Dispose()
                    NpgsqlConnection = Nothing
                End If
                Return True
            Else
                Return False
            End If
        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then
            Dim SQLiteConnection As SQLite.SQLiteConnection = CType(Connection, SQLite.SQLiteConnection)
            Select Case NewState
                Case ConnectionState.Open : SQLiteConnection.Open()
                Case ConnectionState.Closed : SQLiteConnection.Close()
            End Select

            If SQLiteConnection.State = NewState Then
                If DisposeConnection Then
                    SQLiteConnection?.Dispose()
                    SQLiteConnection = Nothing
                End If

                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Closes a recognised connection unless it is already closed and disposes it when bDispose is
    ''' set. Connection is passed ByVal, so setting it to Nothing here does not clear the caller's
    ''' variable. Nothing and unrecognised types are ignored.
    ''' </summary>
    Public Sub CloseConnection(ByVal Connection As Object, Optional ByVal bDispose As Boolean = False)
        If Connection Is Nothing Then
            Exit Sub
        ElseIf TypeOf Connection Is OleDbConnection Then
            Dim OleDbConnection As OleDbConnection = CType(Connection, OleDbConnection)
            ' GetHashCode on an enum returns its underlying value, so this compares the numeric
            ' state with Closed.
            If OleDbConnection.State.GetHashCode <> ConnectionState.Closed Then
                OleDbConnection.Close()
                ' DoEvents processes the pending Windows Forms messages while the method runs on
                ' the UI thread. Only the OLE DB branch also does this after Close.
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
            End If
            If bDispose Then
                OleDbConnection?.Dispose()
                OleDbConnection = Nothing
                ' Disposes the same object again through the parameter. Under the IDisposable
                ' contract a repeated Dispose has no further effect.
                CType(Connection, OleDbConnection)?.Dispose()
                Connection = Nothing
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()

            End If
        ElseIf TypeOf Connection Is SqlConnection Then
            Dim SqlConnection As SqlConnection = CType(Connection, SqlConnection)
            If SqlConnection.State.GetHashCode <> ConnectionState.Closed Then SqlConnection.Close()

            If bDispose Then
                SqlConnection?.Dispose()
                SqlConnection = Nothing
                CType(Connection, SqlConnection)?.Dispose()
                Connection = Nothing
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
            End If

        ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then
            Dim SqlCeConnection As SqlServerCe.SqlCeConnection = CType(Connection, SqlServerCe.SqlCeConnection)
            If SqlCeConnection.State.GetHashCode <> ConnectionState.Closed Then SqlCeConnection.Close()
            If bDispose Then
                SqlCeConnection?.Dispose()
                SqlCeConnection = Nothing
                CType(Connection, SqlServerCe.SqlCeConnection)?.Dispose()
                Connection = Nothing
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
            End If
        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
            Dim MySqlConnection As MySql.Data.MySqlClient.MySqlConnection = CType(Connection, MySql.Data.MySqlClient.MySqlConnection)
            If MySqlConnection.State.GetHashCode <> ConnectionState.Closed Then MySqlConnection.Close()
            If bDispose Then
                MySqlConnection?.Dispose()
                MySqlConnection = Nothing
                CType(Connection, MySql.Data.MySqlClient.MySqlConnection)?.Dispose()
                Connection = Nothing
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
            End If
        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
            Dim NpgsqlConnection As Npgsql.NpgsqlConnection = CType(Connection, Npgsql.NpgsqlConnection)
            If NpgsqlConnection.State.GetHashCode <> ConnectionState.Closed Then NpgsqlConnection.Close()

            If bDispose Then
                NpgsqlConnection?.Dispose()
                NpgsqlConnection = Nothing
                CType(Connection, Npgsql.NpgsqlConnection)?.Dispose()
                Connection = Nothing
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
            End If
        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then
            Dim SQLiteConnection As SQLite.SQLiteConnection = CType(Connection, SQLite.SQLiteConnection)
            If SQLiteConnection.State.GetHashCode <> ConnectionState.Closed Then SQLiteConnection.Close()
            If bDispose Then
                SQLiteConnection?.Dispose()
                SQLiteConnection = Nothing
                CType(Connection, SQLite.SQLiteConnection)?.Dispose()
                Connection = Nothing
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
            End If
        ElseIf TypeOf Connection Is OracleConnection Then
            Dim OracleConnection As OracleConnection = CType(Connection, OracleConnection)
            If OracleConnection.State.GetHashCode <> ConnectionState.Closed Then OracleConnection.Close()
            If bDispose Then
                OracleConnection?.Dispose()
                OracleConnection = Nothing
                CType(Connection, OracleConnection)?.Dispose()
                Connection = Nothing
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the connection whenever its state is anything other than Open, including Broken.
    ''' Nothing and unrecognised types return silently without an error.
    ''' </summary>
    Public Sub OpenConnection(ByVal Connection As Object)
        If Connection Is Nothing Then
            Exit Sub
        ElseIf TypeOf Connection Is OleDbConnection Then
            Dim OleDbConnection As OleDbConnection = CType(Connection, OleDbConnection)
            If OleDbConnection.State <> ConnectionState.Open Then OleDbConnection.Open()

        ElseIf TypeOf Connection Is SqlConnection Then
            Dim SqlConnection As SqlConnection = CType(Connection, SqlConnection)
            If SqlConnection.State <> ConnectionState.Open Then SqlConnection.Open()

        ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then
            Dim SqlCeConnection As SqlServerCe.SqlCeConnection = CType(Connection, SqlServerCe.SqlCeConnection)
            If SqlCeConnection.State <> ConnectionState.Open Then SqlCeConnection.Open()
        ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
            Dim MySqlConnection As MySql.Data.MySqlClient.MySqlConnection = CType(Connection, MySql.Data.MySqlClient.MySqlConnection)
            If MySqlConnection.State <> ConnectionState.Open Then MySqlConnection.Open()

        ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
            Dim NpgsqlConnection As Npgsql.NpgsqlConnection = CType(Connection, Npgsql.NpgsqlConnection)
            If NpgsqlConnection.State <> ConnectionState.Open Then NpgsqlConnection.Open()

        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then
            Dim SQLiteConnection As SQLite.SQLiteConnection = CType(Connection, SQLite.SQLiteConnection)
            If SQLiteConnection.State <> ConnectionState.Open Then SQLiteConnection.Open()

        ElseIf TypeOf Connection Is OracleConnection Then
            Dim OracleConnection As OracleConnection = CType(Connection, OracleConnection)
            If OracleConnection.State <> ConnectionState.Open Then OracleConnection.Open()

        End If

    End Sub

    ''' <summary>
    ''' Writes the data link file into a temporary .txt next to Path and then copies it to Path. The
    ''' content is UTF-16 text made of an "[oledb]" header, a comment line and a provider string.
    ''' Returns False only when an existing file at Path cannot be removed. Otherwise the result
    ''' shows whether the final file exists.
    ''' </summary>
    Public Function CreateUDLFile(Path As String, UDLType As eUDLType, DataSource As String, Optional InitialCatalog As String = "", Optional IntegratedSecurity As Boolean = True, Optional Username As String = "", Optional Password As String = "", Optional ConnectionTimeOut As Integer = 15) As Boolean
        If System.IO.File.Exists(Path) Then
            System.IO.File.Delete(Path)
            ' If File.Delete left the file in place, the VB FileSystem.DeleteFile call makes a
            ' second attempt before giving up.
            If System.IO.File.Exists(Path) Then Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(Path)
        End If

        If System.IO.File.Exists(Path) Then Return False

        Dim UdlPath As String = Path
        ' The temporary file is opened under the fixed file number 1. That number must not already
        ' be in use by other VB file I/O in the program, or FileOpen fails.
        Path = System.IO.Path.ChangeExtension(Path, ".txt")
        If System.IO.File.Exists(Path) Then System.IO.File.Delete(Path)

        'Speicherort bestimmen und Datei öffnen. Falls Datei nicht existiert wird sie neu erstellt.
        FileOpen(1, Path, OpenMode.Binary, OpenAccess.Write)

        'Unicode-Kopfdaten einfügen (255, 254)
        FilePut(1, CByte(255), 1)
        ' In Binary mode the third FilePut argument is the 1-based byte position, so these two
        ' bytes start the file. Later FilePut calls without a position continue after them.
        FilePut(1, CByte(254), 2)

        'Beginn des UDL-Inhalts
        Dim sContent As String = "[oledb]" & vbNewLine
        ' [Text] zu binärem Array konvertieren
        Dim BuffArray As Byte() = System.Text.Encoding.Unicode.GetBytes(sContent)
        ' Encoding.Unicode produces UTF-16 little-endian bytes, which match the header bytes
        ' written above.
        FilePut(1, BuffArray)
        ' Ende des Inhalts (letze Provider Info wird vom Kommentar gefolgt)
        sContent = "; Everything after this line is an OLE DB initstring" & vbNewLine
        BuffArray = System.Text.Encoding.Unicode.GetBytes(sContent)
        FilePut(1, BuffArray)

        ' For a UDLType not listed here, sContent still holds the comment line, so that line is
        ' written a second time and no provider string follows.
        Select Case UDLType
            Case eUDLType.eAccess
                sContent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DataSource & ";Persist Security Info=False"
            Case eUDLType.eODBC
                sContent = "Provider=MSDASQL.1;Persist Security Info=False;Data Source=" & DataSource
            Case eUDLType.eSQLServer
                If IntegratedSecurity Then
                    sContent = "Provider=SQLOLEDB.1;Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=" & InitialCatalog & ";Data Source=" & DataSource
                Else
                    ' With a SQL login, the user name and password go into the connection string
                    ' stored in the file.
                    sContent = "Provider=SQLOLEDB.1;User ID=" & Username & ";Password=" & Password & ";Persist Security Info=True;Initial Catalog=" & InitialCatalog & ";Data Source=" & DataSource
                End If

                ' The timeout is added only for SQL Server, and only when it differs from 15. So
                ' 30 appends ";Connect Timeout=30", while 15 appends nothing.
                If ConnectionTimeOut <> 15 Then
                    sContent = sContent & ";Connect Timeout=" & ConnectionTimeOut
                End If

        End Select

        BuffArray = System.Text.Encoding.Unicode.GetBytes(sContent)
        FilePut(1, BuffArray)
        FileClose(1)
        ' The temporary file is copied to the requested path and then removed, so only the target
        ' file remains.
        System.IO.File.Copy(Path, UdlPath)
        System.IO.File.Delete(Path)
        If System.IO.File.Exists(UdlPath) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Opens the connection if it is not open and leaves it open afterwards. FieldName may be a
    ''' comma-separated list, which gives a composite key. The Transaction argument is cast to the
    ''' provider's transaction type, and an object of the wrong type becomes Nothing.
    ''' </summary>
    Public Sub CreatePrimaryKey(Connection As Object, TableName As String, FieldName As String, Optional nCommandTimeout As Integer = 0, Optional Transaction As Object = Nothing)

        If TypeOf Connection Is OleDbConnection Then
            Dim OleDbConnection As OleDbConnection = CType(Connection, OleDbConnection)
            Dim OleDbTransaction As OleDbTransaction = TryCast(Transaction, OleDbTransaction)

            If OleDbConnection.State <> ConnectionState.Open Then OleDbConnection.Open()
            Dim nDBMS As eDBMS = DBMS(OleDbConnection)

            Select Case nDBMS
                Case DBMSOther.Firebird
                    ' Commas in the field list become underscores, so "A,B" gives the index name
                    ' "Idx_PK_A_B".
                    Dim IndexName As String = "Idx_PK_" & FieldName
                    IndexName = IndexName.Replace(",", "_")

                    Execute(OleDbConnection, "CREATE INDEX " & IndexName & " ON " & TableName & "(" & FieldName & ") WITH PRIMARY", nCommandTimeout, OleDbTransaction, True)
                ' SQL Server and Access reached through OLE DB accept ALTER TABLE ... ADD PRIMARY
                ' KEY. Any other value reported by DBMS throws.
                Case eDBMS.eSQLServer, eDBMS.eAccess
                    Execute(OleDbConnection, "ALTER TABLE " & TableName & " ADD PRIMARY KEY (" & FieldName & ")", nCommandTimeout, OleDbTransaction, True)
                Case Else
                    Throw New NotImplementedException("Dieses Datenbanksystem wird nicht unterstützt.")
            End Select

        ElseIf TypeOf Connection Is SqlConnection Then
            Dim SqlConnection As SqlConnection = CType(Connection, SqlConnection)
            Dim SqlTransaction As SqlTransaction = TryCast(Transaction, SqlTransaction)
            If SqlConnection.State <> ConnectionState.Open Then SqlConnection.Open()

            Execute(SqlConnection, "ALTER TABLE " & TableName & " ADD PRIMARY KEY (" & FieldName & ")", nCommandTimeout, SqlTransaction, True)

        ElseIf TypeOf Connection Is SqlCeConnection Then
            Dim SqlCeConnection As SqlCeConnection = CType(Connection, SqlCeConnection)
            Dim SqlCeTransaction As SqlCeTransaction = TryCast(Transaction, SqlCeTransaction)
            If SqlCeConnection.State <> ConnectionState.Open Then SqlCeConnection.Open()

            Execute(SqlCeConnection, "ALTER TABLE " & TableName & " ADD PRIMARY KEY (" & FieldName & ")", nCommandTimeout, SqlCeTransaction, True)

        ElseIf TypeOf Connection Is OracleConnection Then
            Dim OracleConnection As OracleConnection = CType(Connection, OracleConnection)
            Dim OracleTransaction As OracleTransaction = TryCast(Transaction, OracleTransaction)
            If OracleConnection.State <> ConnectionState.Open Then OracleConnection.Open()

            Execute(OracleConnection, "ALTER TABLE " & TableName & " ADD PRIMARY KEY (" & FieldName & ")", nCommandTimeout, OracleTransaction, True)

        ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then
            Dim SQLiteConnection As SQLite.SQLiteConnection = CType(Connection, SQLite.SQLiteConnection)
            Dim SQLiteTransaction As SQLite.SQLiteTransaction = TryCast(Transaction, SQLite.SQLiteTransaction)

            If SQLiteConnection.State <> ConnectionState.Open Then SQLiteConnection.Open()
            Execute(SQLiteConnection, "ALTER TABLE " & TableName & " ADD PRIMARY KEY (" & FieldName & ")", nCommandTimeout, SQLiteTransaction, True)

        Else
            ' Nothing, MySQL, Npgsql and any unrecognised type end here with a
            ' NotImplementedException.
            Throw New NotImplementedException("Dieses Datenbanksystem wird nicht unterstützt.")
        End If
    End Sub


#End Region

End Class
End Namespace
