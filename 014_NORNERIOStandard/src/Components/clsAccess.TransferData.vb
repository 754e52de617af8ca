' Copies the rows of an in-memory DataTable into an existing table of an external database, and
' adds a SQL Server default constraint to a column when none exists yet. TransferData checks the
' target with ExistTable and reads its column list through an empty GetDataSet query. It then
' builds one INSERT over the columns both tables share and runs it once per row, choosing the
' command, placeholder syntax and transaction type from the connection's concrete provider class.
' AddDefaultValue asks ExistDefaultValue first, then uses DBMS to decide whether to send the ALTER
' TABLE through Execute.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.ServiceProcess
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports PgsqlTypes = NpgsqlTypes
Imports System.Management
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.modDbColumn
Imports System.Text
Imports NORNERIO.Standard.Components.Classes
Imports Newtonsoft.Json
Imports NORNERIO.Standard.Components.Forms

Namespace Components
Partial Public Class clsAccess

	''' <summary>
	''' Kopiert den Inhalt des DataTable in die Tabelle gleichen namens in einer externen Datenbank (HALT, KEIN COREDBMS!). 
	''' </summary>
	''' <param name="oDataTable">Datatable mit dem Inhalt der eingefügt werden soll.</param>
	''' <param name="Connection">Verbindung zur Datenbank.</param>
	''' <param name="Tablename">Name der Tabelle in die der Inhalt eingefügt werden soll.</param>
	''' <param name="Transaction">Wenn nicht null, dann werden die Querys mit dieser Transaktion durchgeführt.</param>
	Public Function TransferData(ByVal oDataTable As DataTable, ByVal Connection As Object, ByVal Tablename As String, Optional ByVal Transaction As Object = Nothing, Optional ByVal Progress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing,
	Optional ByVal ExcludeColumns As List(Of String) = Nothing) As Boolean

		' Target column names, trimmed and lower-cased, so DataTable columns are matched to them
		' without regard to case or surrounding spaces.
		Dim sFields As New List(Of String)
		Dim oDataSet As DataSet
		Dim sbSQLInsert As New StringBuilder
		Dim sbSQLValues As New StringBuilder
		' Set only when this method opens the connection itself, so the Finally block closes what
		' it opened and leaves a caller's open connection open.
		Dim blnCloseConnection As Boolean = False

		'Prüfen ob die Zieltabelle existiert.
		If Not ExistTable(Connection, Tablename, Transaction, False) Then Return False

		'Dataset für Ziel erzeugen
		oDataSet = GetDataSet(Connection, "SELECT * FROM " & Tablename & " WHERE 1=0", 0, False, Transaction, False, 0)
		' The WHERE 1=0 query returns the target's schema but no rows; a failed query yields
		' Nothing, and nothing is inserted.
		If oDataSet Is Nothing Then Return False
		For Each col As DataColumn In oDataSet.Tables(0).Columns
			sFields.Add(col.ColumnName.Trim.ToLower)
		Next
		oDataSet?.Dispose()
		oDataSet = Nothing

		' Lets the UI process pending messages after the schema query, before the column list is
		' built and the row loop starts.
		Application.DoEvents()

		' Builds the column list and the matching placeholder list in DataTable column order.
		' Example: target columns ID, Name, Qty; DataTable columns Id, NAME, Extra, Qty;
		' ExcludeColumns {"Qty"}. Extra is not in the target, and Qty is excluded, so sbSQLInsert
		' becomes "Id,NAME" and sbSQLValues becomes "?,?". The per-row parameter loops below use
		' the same two filters, so parameters are added in this same order.
		For Each col As DataColumn In oDataTable.Columns
			If Not sFields.Contains(col.ColumnName.Trim.ToLower) Then Continue For
			' The exclusion test compares the untrimmed name exactly and is case-sensitive, unlike
			' the target match on the line above, so "qty" in ExcludeColumns would not skip a
			' column named "Qty".
			If ExcludeColumns IsNot Nothing AndAlso ExcludeColumns.Contains(col.ColumnName) Then
				Continue For
			End If
			If sbSQLInsert.Length > 0 Then sbSQLInsert.Append(",")
			If sbSQLValues.Length > 0 Then sbSQLValues.Append(",")
			' The DataTable's own spelling of the name is written into the SQL, not the
			' lower-cased form kept in sFields.
			sbSQLInsert.Append(col.ColumnName)
			sbSQLValues.Append("?")
		Next

		If Progress IsNot Nothing Then
			With Progress
				.IsShowMarquee = False
				.MinValue = 0
				' One PerformStep per row in the loops below, so a full transfer brings the bar
				' from 0 to the row count.
				.MaxValue = oDataTable.Rows.Count
				.Value = 0
				.InfoText = "Übertrage Tabelle: " & Tablename & "... Bitte warten..."
				.Refresh()
			End With
		End If


		Try
		' Each branch casts Transaction to its provider's transaction type; a Nothing Transaction
		' casts to Nothing, and the commands then run without one.
		If TypeOf Connection Is OleDbConnection Then
			Dim oConnection As OleDbConnection = DirectCast(Connection, OleDbConnection)
			Dim oTransaction As OleDbTransaction = DirectCast(Transaction, OleDbTransaction)

			' The flag is set before Open so the Finally block also closes the connection when an
			' insert throws.
			If oConnection.State <> ConnectionState.Open Then blnCloseConnection = True
			If oConnection.State <> ConnectionState.Open Then oConnection.Open()

			' One command is reused for every row; only its parameters change.
			Using oCmd As New OleDbCommand
				With oCmd
					' OleDb binds "?" placeholders by position, so the parameter names added below
					' do not matter, but their order must match sbSQLInsert.
					.CommandText = "INSERT INTO " & Tablename & " (" & sbSQLInsert.ToString & ") VALUES (" & sbSQLValues.ToString & ")"
					.Connection = oConnection
					.Transaction = oTransaction
				End With

				For Each row As DataRow In oDataTable.Rows
					' Cancellation is checked before each row's insert. Answering Yes returns
					' False, and rows already inserted stay unless the caller rolls back its
					' transaction. Answering No resets the flag so the loop continues.
					If Progress IsNot Nothing Then
						Progress?.PerformStep()
						Application.DoEvents()
						If Progress.IsCancelClicked Then
							If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
								Return False
							Else
								Progress.IsCancelClicked = False
							End If
						End If
					End If

					' Without clearing, each row would add a second set of parameters to the
					' reused command.
					oCmd.Parameters.Clear()

					For Each col As DataColumn In oDataTable.Columns
						If Not sFields.Contains(col.ColumnName.Trim.ToLower) Then Continue For
						If ExcludeColumns IsNot Nothing AndAlso ExcludeColumns.Contains(col.ColumnName) Then
							Continue For
						End If
						' A DBNull in the row is passed through as the parameter value.
						oCmd.Parameters.AddWithValue("@" & col.ColumnName, row.Item(col))
					Next
					oCmd.ExecuteNonQuery()
				Next
			End Using

			' An empty DataTable reaches this point with no INSERT executed and still returns
			' True.
			Return True

		ElseIf TypeOf Connection Is SqlConnection Then
			Dim oConnection As SqlConnection = DirectCast(Connection, SqlConnection)
			Dim oTransaction As SqlTransaction = DirectCast(Transaction, SqlTransaction)

			If oConnection.State <> ConnectionState.Open Then blnCloseConnection = True
			If oConnection.State <> ConnectionState.Open Then oConnection.Open()

			Using oCmd As New SqlCommand
				With oCmd
					' Named placeholders are made by prefixing each column name with "@". With the
					' example list, "Id,NAME" becomes "VALUES (@Id,@NAME)", which matches the "@"
					' & ColumnName parameter names added per row.
					.CommandText = "INSERT INTO " & Tablename & " (" & sbSQLInsert.ToString & ") VALUES (@" & sbSQLInsert.ToString.Replace(",", ",@") & ")"
					.Connection = oConnection
					.Transaction = oTransaction
				End With

				For Each row As DataRow In oDataTable.Rows
					If Progress IsNot Nothing Then
						Progress?.PerformStep()
						Application.DoEvents()
						If Progress.IsCancelClicked Then
							If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
								Return False
							Else
								Progress.IsCancelClicked = False
							End If
						End If
					End If

					oCmd.Parameters.Clear()

					For Each col As DataColumn In oDataTable.Columns
						If Not sFields.Contains(col.ColumnName.Trim.ToLower) Then Continue For
						If ExcludeColumns IsNot Nothing AndAlso ExcludeColumns.Contains(col.ColumnName) Then
							Continue For
						End If
						oCmd.Parameters.AddWithValue("@" & col.ColumnName, row.Item(col))
					Next
					oCmd.ExecuteNonQuery()
				Next

			End Using

			Return True

		ElseIf TypeOf Connection Is SqlCeConnection Then
			Dim oConnection As SqlCeConnection = DirectCast(Connection, SqlCeConnection)
			Dim oTransaction As SqlCeTransaction = DirectCast(Transaction, SqlCeTransaction)

			If oConnection.State <> ConnectionState.Open Then blnCloseConnection = True
			If oConnection.State <> ConnectionState.Open Then oConnection.Open()

			Using oCmd As New SqlCeCommand
				With oCmd
					' Uses the same "?" placeholder list as the OleDb branch; the parameters are
					' still named "@" & ColumnName.
					.CommandText = "INSERT INTO " & Tablename & " (" & sbSQLInsert.ToString & ") VALUES (" & sbSQLValues.ToString & ")"
					.Connection = oConnection
					.Transaction = oTransaction
				End With

				For Each row As DataRow In oDataTable.Rows
					If Progress IsNot Nothing Then
						Progress?.PerformStep()
						Application.DoEvents()
						If Progress.IsCancelClicked Then
							If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
								Return False
							Else
								Progress.IsCancelClicked = False
							End If
						End If
					End If

					oCmd.Parameters.Clear()

					For Each col As DataColumn In oDataTable.Columns
						If Not sFields.Contains(col.ColumnName.Trim.ToLower) Then Continue For
						If ExcludeColumns IsNot Nothing AndAlso ExcludeColumns.Contains(col.ColumnName) Then
							Continue For
						End If
						oCmd.Parameters.AddWithValue("@" & col.ColumnName, row.Item(col))
					Next
					oCmd.ExecuteNonQuery()
				Next

			End Using

			Return True

		ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then
			Dim oConnection As MySql.Data.MySqlClient.MySqlConnection = DirectCast(Connection, MySql.Data.MySqlClient.MySqlConnection)
			Dim oTransaction As MySql.Data.MySqlClient.MySqlTransaction = DirectCast(Transaction, MySql.Data.MySqlClient.MySqlTransaction)

			If oConnection.State <> ConnectionState.Open Then blnCloseConnection = True
			If oConnection.State <> ConnectionState.Open Then oConnection.Open()

			Using oCmd As New MySql.Data.MySqlClient.MySqlCommand
				With oCmd
					' Also uses the "?" placeholder list, with parameters named "@" & ColumnName.
					.CommandText = "INSERT INTO " & Tablename & " (" & sbSQLInsert.ToString & ") VALUES (" & sbSQLValues.ToString & ")"
					.Connection = oConnection
					.Transaction = oTransaction
				End With

				For Each row As DataRow In oDataTable.Rows
					If Progress IsNot Nothing Then
						Progress?.PerformStep()
						Application.DoEvents()
						If Progress.IsCancelClicked Then
							If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
								Return False
							Else
								Progress.IsCancelClicked = False
							End If
						End If
					End If

					oCmd.Parameters.Clear()

					For Each col As DataColumn In oDataTable.Columns
						If Not sFields.Contains(col.ColumnName.Trim.ToLower) Then Continue For
						If ExcludeColumns IsNot Nothing AndAlso ExcludeColumns.Contains(col.ColumnName) Then
							Continue For
						End If
						oCmd.Parameters.AddWithValue("@" & col.ColumnName, row.Item(col))
					Next
					oCmd.ExecuteNonQuery()
				Next

			End Using

			Return True

		ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
			Dim oConnection As Npgsql.NpgsqlConnection = DirectCast(Connection, Npgsql.NpgsqlConnection)
			Dim oTransaction As Npgsql.NpgsqlTransaction = DirectCast(Transaction, Npgsql.NpgsqlTransaction)

			If oConnection.State <> ConnectionState.Open Then blnCloseConnection = True
			If oConnection.State <> ConnectionState.Open Then oConnection.Open()

			Using oCmd As New Npgsql.NpgsqlCommand
				With oCmd
					' Same "@"-prefixed named placeholders as the SqlConnection branch.
					.CommandText = "INSERT INTO " & Tablename & " (" & sbSQLInsert.ToString & ") VALUES (@" & sbSQLInsert.ToString.Replace(",", ",@") & ")"
					.Connection = oConnection
					.Transaction = oTransaction
				End With

				For Each row As DataRow In oDataTable.Rows
					If Progress IsNot Nothing Then
						Progress?.PerformStep()
						Application.DoEvents()
						If Progress.IsCancelClicked Then
							If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
								Return False
							Else
								Progress.IsCancelClicked = False
							End If
						End If
					End If

					oCmd.Parameters.Clear()

					For Each col As DataColumn In oDataTable.Columns
						If Not sFields.Contains(col.ColumnName.Trim.ToLower) Then Continue For
						If ExcludeColumns IsNot Nothing AndAlso ExcludeColumns.Contains(col.ColumnName) Then
							Continue For
						End If
						oCmd.Parameters.AddWithValue("@" & col.ColumnName, row.Item(col))
					Next
					oCmd.ExecuteNonQuery()
				Next

			End Using

			Return True

		ElseIf TypeOf Connection Is SQLite.SQLiteConnection Then

			Dim oConnection As SQLite.SQLiteConnection = DirectCast(Connection, SQLite.SQLiteConnection)
			Dim oTransaction As SQLite.SQLiteTransaction = DirectCast(Transaction, SQLite.SQLiteTransaction)

			If oConnection.State <> ConnectionState.Open Then blnCloseConnection = True
			If oConnection.State <> ConnectionState.Open Then oConnection.Open()

			Using oCmd As New SQLite.SQLiteCommand
				With oCmd
					' Uses the "?" placeholder list, with parameters named "@" & ColumnName.
					.CommandText = "INSERT INTO " & Tablename & " (" & sbSQLInsert.ToString & ") VALUES (" & sbSQLValues.ToString & ")"
					.Connection = oConnection
					.Transaction = oTransaction
				End With

				For Each row As DataRow In oDataTable.Rows
					If Progress IsNot Nothing Then
						Progress?.PerformStep()
						Application.DoEvents()
						If Progress.IsCancelClicked Then
							If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
								Return False
							Else
								Progress.IsCancelClicked = False
							End If
						End If
					End If

					oCmd.Parameters.Clear()

					For Each col As DataColumn In oDataTable.Columns
						If Not sFields.Contains(col.ColumnName.Trim.ToLower) Then Continue For
						If ExcludeColumns IsNot Nothing AndAlso ExcludeColumns.Contains(col.ColumnName) Then
							Continue For
						End If
						oCmd.Parameters.AddWithValue("@" & col.ColumnName, row.Item(col))
					Next
					oCmd.ExecuteNonQuery()
				Next

			End Using

			Return True

		ElseIf TypeOf Connection Is Oracle.ManagedDataAccess.Client.OracleConnection Then

			Dim oConnection As Oracle.ManagedDataAccess.Client.OracleConnection = DirectCast(Connection, Oracle.ManagedDataAccess.Client.OracleConnection)
			Dim oTransaction As Oracle.ManagedDataAccess.Client.OracleTransaction = DirectCast(Transaction, Oracle.ManagedDataAccess.Client.OracleTransaction)

			If oConnection.State <> ConnectionState.Open Then blnCloseConnection = True
			If oConnection.State <> ConnectionState.Open Then oConnection.Open()

			Using oCmd As New Oracle.ManagedDataAccess.Client.OracleCommand
				With oCmd
					' Oracle placeholders use a ":" prefix: "Id,NAME" becomes "VALUES
					' (:Id,:NAME)".
					.CommandText = "INSERT INTO " & Tablename & " (" & sbSQLInsert.ToString & ") VALUES (:" & sbSQLInsert.ToString.Replace(",", ",:") & ")"
					.Connection = oConnection
					.Transaction = oTransaction
				End With

				For Each row As DataRow In oDataTable.Rows

					If Progress IsNot Nothing Then
						Progress?.PerformStep()
						Application.DoEvents()
						If Progress.IsCancelClicked Then
							If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
								Return False
							Else
								Progress.IsCancelClicked = False
							End If
						End If
					End If

					oCmd.Parameters.Clear()

					For Each col As DataColumn In oDataTable.Columns
						If Not sFields.Contains(col.ColumnName.Trim.ToLower) Then Continue For
						If ExcludeColumns IsNot Nothing AndAlso ExcludeColumns.Contains(col.ColumnName) Then
							Continue For
						End If
						' Parameters are created with the bare column name, without the ":" prefix
						' used in the SQL text.
						oCmd.Parameters.Add(New Oracle.ManagedDataAccess.Client.OracleParameter(col.ColumnName, row.Item(col)))
					Next
					oCmd.ExecuteNonQuery()
				Next

			End Using

			Return True

		Else

			' A connection of any other provider type writes nothing and returns False; the
			' Finally block still runs, but the flag is still False here.
			Return False

		End If
		Finally
			' Runs on every exit path, including a cancel and an exception. The cast to
			' IDbConnection is valid for each provider handled above.
			If blnCloseConnection Then DirectCast(Connection, IDbConnection).Close()
		End Try

	End Function

	''' <summary>
	''' Legt einen Standardwert für ein Feld an, sofern noch keiner existiert.
	''' </summary>
	Public Function AddDefaultValue(ByVal Connection As Object, ByVal TableName As String, ByVal FieldName As String, ByVal DefaultValue As String, Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As Integer

		' Returns 0 both for a missing connection and when a default already exists
		' (ExistDefaultValue returns a non-empty string), so callers cannot tell these cases from
		' a non-SQL-Server target.
		If Connection Is Nothing Then Return 0
		If ExistDefaultValue(Connection, TableName, FieldName, nCommandTimeout, Transaction) <> "" Then Return 0

		Dim enmDBMS As eDBMS
		Dim sSQL As String

		' Only OleDb and SqlClient connections are considered. For other provider types the method
		' falls through to the final Return 0.
		If TypeOf Connection Is OleDbConnection Then
			Dim oConnection As OleDbConnection = TryCast(Connection, OleDbConnection)
			enmDBMS = DBMS(oConnection)
			' The connection is opened if it was closed, and it is left open afterwards.
			If oConnection.State = ConnectionState.Closed Then oConnection.Open()

			' An OleDb connection may point at several database systems, so the constraint is only
			' sent when DBMS reports SQL Server. Otherwise the method returns 0 without changing
			' anything.
			If enmDBMS = eDBMS.eSQLServer Then
				' Builds the constraint name from table and field. Example: TableName "Orders",
				' FieldName "Qty", DefaultValue "0" gives "ALTER TABLE Orders ADD CONSTRAINT
				' DEFAULT_Orders_Qty DEFAULT 0 FOR Qty". DefaultValue is inserted as written, so a
				' text default must include its own quotes, such as "'N'".
				sSQL = "ALTER TABLE " & TableName & " ADD CONSTRAINT DEFAULT_" & TableName & "_" & FieldName & " DEFAULT " & DefaultValue & " FOR " & FieldName
				' The result is whatever Execute returns for the statement.
				Return Execute(Connection, sSQL, nCommandTimeout, Transaction, True)
			End If
			Return 0

		ElseIf TypeOf Connection Is SqlConnection Then
			Dim oConnection As SqlConnection = TryCast(Connection, SqlConnection)
			' Same check as the OleDb branch: the constraint is only sent when DBMS reports SQL
			' Server.
			enmDBMS = DBMS(oConnection)
			If oConnection.State = ConnectionState.Closed Then oConnection.Open()

			If enmDBMS = eDBMS.eSQLServer Then
				' Same statement as the OleDb branch, sent through the SqlConnection.
				sSQL = "ALTER TABLE " & TableName & " ADD CONSTRAINT DEFAULT_" & TableName & "_" & FieldName & " DEFAULT " & DefaultValue & " FOR " & FieldName
				Return Execute(Connection, sSQL, nCommandTimeout, Transaction, True)
			End If
			Return 0

		End If

		' Reached for any connection type other than OleDb or SqlClient.
		Return 0

	End Function

End Class
End Namespace
