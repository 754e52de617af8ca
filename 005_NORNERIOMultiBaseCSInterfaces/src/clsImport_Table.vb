' Copies rows from a table storage, reached through the application's proxy, into the
' application's database, one destination table at a time. A caller constructs the class with an
' application, sets Properties, then calls StartImport. StartImport checks the storage access code
' and its table type, sizes an optional progress form and runs ImportData. ImportData pages the
' source rows of each table, turns each into a new row through AddNewDataRow, deletes any
' destination row with the same key and writes the new row through a provider-specific data
' adapter. WorkState is shared with the progress form's cancel handler, which is how a cancel
' request reaches the paging loop; WorkDone or WorkCanceled is raised at the end.
Imports System.Data
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses


Public Class clsImport_Table

  ' ##### object for storage access #####
  Private _Storage As clsTableStorage = Nothing

  ''' <summary>
  ''' Created on first use and bound to the application's proxy, so Application must be set before
  ''' any member reads Storage; the constructor sets it.
  ''' </summary>
  Private ReadOnly Property Storage() As clsTableStorage
    Get
      If _Storage Is Nothing Then
        _Storage = New clsTableStorage
        _Storage.Proxy = Me.Application.Proxy.Proxy
      End If
      Return _Storage
    End Get
  End Property

  ' ##### events #####
  Public Event WorkDone()
  Public Event WorkCanceled()

  ' ##### public properties #####
  Public Property Application() As clsApplication
  Public Property Properties() As clsImport_Table_Properties
  ''' <summary>
  ''' When False, no progress form is created. Progress updates are then skipped and the cancel
  ''' handler can never run, so the import always goes through to the end.
  ''' </summary>
  Public Property ShowProgress As Boolean = True
  ''' <summary>
  ''' Declared WithEvents so that its CancelClicked event reaches _Progress_CancelClicked; it lives
  ''' only for one StartImport call.
  ''' </summary>
  Private WithEvents _Progress As frmProgress

  Dim _NumToWork As Integer = 0
  ''' <summary>
  ''' Taken from the storage's row count for the table type; it is used only as the progress
  ''' maximum.
  ''' </summary>
  Public ReadOnly Property NumToWork() As Integer
    Get
      Return _NumToWork
    End Get
  End Property

  Dim _NumWorkDone As Integer = 0
  ''' <summary>
  ''' Counts every fetched source row, including rows skipped for an empty key or rejected by
  ''' AddNewDataRow, so it can reach NumToWork even when fewer rows were written.
  ''' </summary>
  Public ReadOnly Property NumWorkDone() As Integer
    Get
      Return _NumWorkDone
    End Get
  End Property


  ''' <summary>
  ''' Set to InProgress inside ImportData and to CancelQuestioned by the cancel handler; it goes
  ''' back to NoImport on finish, cancel or error.
  ''' </summary>
  Public Property WorkState() As clsEnums.eImportState = clsEnums.eImportState.NoImport

  ' Set when ImportData leaves through its cancel path.
  Private _Canceled As Boolean = False

  Public Function StartImport() As clsEnums.eImportResult
    Try
      ' Any state other than NoImport means an import is already running, for example a second
      ' call made while DoEvents is processing messages, so that call is refused.
      If Me.WorkState <> clsEnums.eImportState.NoImport Then Return clsEnums.eImportResult.Cancel

      If Me.Application.Database.OLEDBConnection Is Nothing Then Return clsEnums.eImportResult.Cancel
      If Me.Properties.Storage_ID_Storage.Trim = "" Then
        MessageBox.Show("Es ist kein Zugriffscode für den MultiBaseCS Tabellenspeicher angegeben.", Me.Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return clsEnums.eImportResult.Cancel
      End If
      ' The access code must exist and its stored table type must equal Properties.Table_Type;
      ' both failures show the same warning.
      If Storage.ExistStorage(Me.Properties.Storage_ID_Storage.Trim) = False Then
        MessageBox.Show("Der angegebene Zugriffscode ist ungültig.", Me.Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return clsEnums.eImportResult.Cancel
      End If
      If Storage.GetIDTableType(Me.Properties.Storage_ID_Storage.Trim) <> Me.Properties.Table_Type Then
        MessageBox.Show("Der angegebene Zugriffscode ist ungültig.", Me.Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return clsEnums.eImportResult.Cancel
      End If

      ' ##### Anzahl Zieldatensätze bestimmen #####
      Me._NumToWork = Me.Storage.GetCountDataForTableType(Me.Properties.Storage_ID_Storage.Trim, Me.Properties.Table_Type)
      Me._NumWorkDone = 0

      ' ##### Progressbar #####
      If Me.ShowProgress Then
        Me._Progress = New frmProgress(False)
        With Me._Progress
          .AllowCancel = True
          .Title = Me.Application.Version.AppTitle
          .MinValue = 0
          .MaxValue = Me.NumToWork
          .Value = 0
          .Increment = 1
          .InfoText = "Daten werden importiert... Bitte warten..."
          .Show(Me.Application.System.MainWindow)
          .Refresh()
        End With
        ' Lets the form paint before the import occupies the thread.
        System.Windows.Forms.Application.DoEvents()
      End If

      ' ##### start Work #####
      Me._Canceled = False
      Me.ImportData()
      ' ImportData returns normally on cancel, so _Canceled is the only way to tell a cancel apart
      ' from a success here.
      If Me._Canceled Then Return clsEnums.eImportResult.Cancel

      Return clsEnums.eImportResult.Successful
    Catch ex As Exception
      ' ImportData wraps its errors in an exception, so any failure, including one inside
      ' ImportData, is shown to the user and reported here as Cancel.
      MessageBox.Show(ex.Message & If(ex.InnerException Is Nothing, "", Environment.NewLine & ex.InnerException.Message), Me.Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return clsEnums.eImportResult.Cancel
    Finally
      Me._Progress?.CloseProgress()
      Me._Progress?.Dispose()
      Me._Progress = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Builds one new row in oDataset.Tables(0) from a source row and returns True. It returns False
  ''' when a correction element is rejected, and the caller then skips the delete and the update for
  ''' that row.
  ''' </summary>
  Private Function AddNewDataRow(ByVal oTable As clsTableStorageTable, ByVal oRow As DataRow, ByRef oDataset As DataSet) As Boolean
    Dim bIgnore As Boolean = False

    ' Table names are lowercased on both sides, so the match ignores case. Every other table falls
    ' to Case Else and is always copied.
    Select Case oTable.TableName.Trim.ToLower()
      Case "tblKorrekturElemente".ToLower
        If bIgnore = False Then
          ' Löschen der Korrekturelemente, bei denen nun beide Objekte (Ort und Daten) gelöscht wurden (nach Sammelimport)
          Dim DatenGUID As String = clsGlobalFunctions.NZ(oRow("GUID_Daten"), "").ToString
          If clsGlobalFunctions.GUID_Empty(DatenGUID) = False Then
            ' The two counts are added, so a single match in either tblDaten or tblTrash sets
            ' bIgnore. Both counts run inside the application's current transaction.
            If Me.Application.NetObjects.Access.DCount(Me.Application.Database.OLEDBConnection, "*", "tblDaten", "GUID_Daten=" + clsGlobalFunctions.FormatGUID(DatenGUID, Me.Application.Database.OLEDBConnection, ",", True), Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) + Me.Application.NetObjects.Access.DCount(Me.Application.Database.OLEDBConnection, "*", "tblTrash", "GUID_Daten=" + clsGlobalFunctions.FormatGUID(DatenGUID, Me.Application.Database.OLEDBConnection, ",", True), Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) > 0 Then
              bIgnore = True
            End If
          End If
        End If
        If bIgnore = False Then
          Dim OrtGUID As String = clsGlobalFunctions.NZ(oRow("GUID_Ort"), "").ToString
          If clsGlobalFunctions.GUID_Empty(OrtGUID) = False Then
            ' Checked only when no data record was found; a matching tblGeometrie row for the
            ' location also sets bIgnore.
            If Me.Application.NetObjects.Access.DCount(Me.Application.Database.OLEDBConnection, "*", "tblGeometrie", "GUID_Ort=" + clsGlobalFunctions.FormatGUID(OrtGUID, Me.Application.Database.OLEDBConnection, ",", True), Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) > 0 Then
              bIgnore = True
            End If
          End If
        End If
        ' At this point bIgnore = True means that a referenced object exists, and the row is kept.
        ' Example: GUID_Daten empty and GUID_Ort found in tblGeometrie gives True, so the row is
        ' copied; both empty, or neither found, gives False and the row is skipped.
        If bIgnore = False Then Return False
      Case Else
    End Select

    Dim oDataRow As DataRow = oDataset.Tables(0).NewRow()
    ' ##### erzeuge einen neuen Datensatz #####
    For Each oColumn As DataColumn In oDataRow.Table.Columns
      ' Columns are matched by name. Destination columns missing from the source keep their
      ' default value, and extra source columns are dropped.
      If oRow.Table.Columns.Contains(oColumn.ColumnName) Then
        Select Case Me.Application.Database.DBMS
          Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
            If oRow(oColumn.ColumnName) Is DBNull.Value Then
              oDataRow(oColumn.ColumnName) = oRow(oColumn.ColumnName)
            Else
              ' Only for PostgreSQL are the non-null values of columns whose name starts with
              ' GUID_ (in any case) reformatted with FormatGUID_Std; DBNull values and other
              ' columns are copied unchanged.
              If oColumn.ColumnName.Trim.ToUpper.StartsWith("GUID_") Then
                oDataRow(oColumn.ColumnName) = clsGlobalFunctions.FormatGUID_Std(oRow(oColumn.ColumnName).ToString)
              Else
                oDataRow(oColumn.ColumnName) = oRow(oColumn.ColumnName)
              End If
            End If
          Case Else
            oDataRow(oColumn.ColumnName) = oRow(oColumn.ColumnName)
        End Select

      End If
    Next
    ' Added rows pile up in one DataTable for the whole table. DataAdapter.Update accepts its
    ' changes after writing them, so each later Update sends only the newest row.
    oDataset.Tables(0).Rows.Add(oDataRow)
    Return True
  End Function

  ''' <summary>
  ''' Imports every storage table of the configured table type. Any error is wrapped in a new
  ''' exception and rethrown to StartImport.
  ''' </summary>
  Private Sub ImportData()

    Dim sLastGUID_Data As String = ""

    Dim adpDestinationSQL As System.Data.SqlClient.SqlDataAdapter = Nothing
    Dim cmBuilderSQL As System.Data.SqlClient.SqlCommandBuilder
    Dim adpDestinationOra As Oracle.ManagedDataAccess.Client.OracleDataAdapter = Nothing
    Dim cmBuilderOra As Oracle.ManagedDataAccess.Client.OracleCommandBuilder
    Dim adpDestinationPostgreSQL As Npgsql.NpgsqlDataAdapter = Nothing
    Dim cmBuilderPostgreSQL As Npgsql.NpgsqlCommandBuilder
    Dim adpDestinationSQLCE As System.Data.SqlServerCe.SqlCeDataAdapter = Nothing
    Dim cmBuilderSQLCE As System.Data.SqlServerCe.SqlCeCommandBuilder
    Dim adpDestinationOleDB As System.Data.OleDb.OleDbDataAdapter = Nothing
    Dim cmBuilderOleDB As System.Data.OleDb.OleDbCommandBuilder

    Try

      Me.WorkState = clsEnums.eImportState.InProgress

      Dim oTables As List(Of clsTableStorageTable) = Storage.GetTables(Me.Properties.Table_Type)

      ' sLastGUID_Data is reset for each table, so the paging of every table starts from its
      ' beginning.
      For Each oTable As clsTableStorageTable In oTables
        Dim oDataset As New DataSet
        sLastGUID_Data = ""

        ' The runtime type of the connection picks the provider. With WHERE 1=0 no rows come back,
        ' so Fill loads only the destination table's schema into oDataset, and the command builder
        ' derives the INSERT command that Update uses.
        If TypeOf (Me.Application.Database.OLEDBConnection) Is SqlClient.SqlConnection Then
          adpDestinationSQL = New SqlClient.SqlDataAdapter("SELECT * FROM " & oTable.TableName & " WHERE 1=0", CType(Me.Application.Database.OLEDBConnection, SqlClient.SqlConnection))
          cmBuilderSQL = New SqlClient.SqlCommandBuilder(adpDestinationSQL)
          adpDestinationSQL.Fill(oDataset)
        ElseIf TypeOf (Me.Application.Database.OLEDBConnection) Is Oracle.ManagedDataAccess.Client.OracleConnection Then
          adpDestinationOra = New Oracle.ManagedDataAccess.Client.OracleDataAdapter("SELECT * FROM " & oTable.TableName & " WHERE 1=0", CType(Me.Application.Database.OLEDBConnection, Oracle.ManagedDataAccess.Client.OracleConnection))
          cmBuilderOra = New Oracle.ManagedDataAccess.Client.OracleCommandBuilder(adpDestinationOra)
          adpDestinationOra.Fill(oDataset)
        ElseIf TypeOf (Me.Application.Database.OLEDBConnection) Is Npgsql.NpgsqlConnection Then
          adpDestinationPostgreSQL = New Npgsql.NpgsqlDataAdapter("SELECT * FROM " & oTable.TableName & " WHERE 1=0", CType(Me.Application.Database.OLEDBConnection, Npgsql.NpgsqlConnection))
          cmBuilderPostgreSQL = New Npgsql.NpgsqlCommandBuilder(adpDestinationPostgreSQL)
          adpDestinationPostgreSQL.Fill(oDataset)
        ElseIf TypeOf (Me.Application.Database.OLEDBConnection) Is System.Data.SqlServerCe.SqlCeConnection Then
          adpDestinationSQLCE = New System.Data.SqlServerCe.SqlCeDataAdapter("SELECT * FROM " & oTable.TableName & " WHERE 1=0", CType(Me.Application.Database.OLEDBConnection, System.Data.SqlServerCe.SqlCeConnection))
          cmBuilderSQLCE = New System.Data.SqlServerCe.SqlCeCommandBuilder(adpDestinationSQLCE)
          adpDestinationSQLCE.Fill(oDataset)
        ElseIf TypeOf (Me.Application.Database.OLEDBConnection) Is System.Data.OleDb.OleDbConnection Then
          adpDestinationOleDB = New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM " & oTable.TableName & " WHERE 1=0", CType(Me.Application.Database.OLEDBConnection, System.Data.OleDb.OleDbConnection))
          cmBuilderOleDB = New System.Data.OleDb.OleDbCommandBuilder(adpDestinationOleDB)
          adpDestinationOleDB.Fill(oDataset)
        End If

        Dim oDataSourceSet As DataSet
        Do
          ' Fetches pages of 100 rows, using the last key seen as the continuation point. The
          ' loop ends on a null or empty page or after a confirmed cancel.
          oDataSourceSet = Me.Storage.GetData(Me.Properties.Storage_ID_Storage.Trim, oTable.TableName, oTable.ImportWhereClause, oTable.KeyFieldName, 100, sLastGUID_Data)
          ' A null result or an empty first table ends paging for the current table, and the
          ' import moves on to the next table.
          If oDataSourceSet Is Nothing Then Exit Do
          If oDataSourceSet.Tables(0).Rows.Count = 0 Then Exit Do

          For Each oDataRow_Source As DataRow In oDataSourceSet.Tables(0).Rows

            ' ##### show progression #####
            Me._NumWorkDone += 1
            If Not Me._Progress Is Nothing Then
              Me._Progress.Value = Me.NumWorkDone
              System.Windows.Forms.Application.DoEvents()
            End If

            ' Rows with an empty key are counted but are neither imported nor used as the
            ' continuation key.
            If clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(oDataRow_Source(oTable.KeyFieldName), "").ToString) Then
              Continue For
            End If

            ' The key is recorded before AddNewDataRow runs, so the next page also moves past
            ' rejected rows.
            sLastGUID_Data = clsGlobalFunctions.NZ(oDataRow_Source(oTable.KeyFieldName), "").ToString
            If Me.AddNewDataRow(oTable, oDataRow_Source, oDataset) = False Then Continue For

            ' Deleting first lets the following insert replace an existing destination row with
            ' the same key. For rejected rows nothing is deleted.
            Me.Application.Database.Execute("DELETE FROM " & oTable.TableName & " WHERE " & oTable.KeyFieldName & "=" & clsGlobalFunctions.FormatGUID(sLastGUID_Data, Me.Application.Database.OLEDBConnection, ",", True))

            ' The adapter variables live outside the table loop, but only the one matching the
            ' connection type is ever assigned, so only that adapter writes.
            If adpDestinationSQL Is Nothing = False Then adpDestinationSQL.Update(oDataset)
            If adpDestinationOra Is Nothing = False Then adpDestinationOra.Update(oDataset)
            If adpDestinationPostgreSQL Is Nothing = False Then adpDestinationPostgreSQL.Update(oDataset)
            If adpDestinationSQLCE Is Nothing = False Then adpDestinationSQLCE.Update(oDataset)
            If adpDestinationOleDB Is Nothing = False Then adpDestinationOleDB.Update(oDataset)

          Next

        Loop Until Me.WorkState = clsEnums.eImportState.CancelQuestioned
        ' Cancel is checked only after a whole page, so up to 100 more rows can be processed after
        ' the user confirms. The table loop then stops too, and later tables are not imported.
        If Me.WorkState = clsEnums.eImportState.CancelQuestioned Then Exit For

      Next

      ' On cancel the state is reset, _Canceled tells StartImport to return Cancel, and
      ' WorkCanceled is raised instead of WorkDone.
      If WorkState = clsEnums.eImportState.CancelQuestioned Then
        Me.WorkState = clsEnums.eImportState.NoImport
        Me._Canceled = True
        Me._Progress?.CloseProgress()
        Me._Progress = Nothing
        RaiseEvent WorkCanceled()
        Exit Sub
      End If

      ' ##### show progression #####
      If Not Me._Progress Is Nothing Then
        Me._Progress.Value = Me.NumWorkDone
        System.Windows.Forms.Application.DoEvents()
      End If

      ' =================================================================================================================================================================
      ' ##### Finish import #####
      If Me.WorkState <> clsEnums.eImportState.NoImport Then
        ' WorkDone is raised only when the run ended in a state other than NoImport, which after a
        ' completed table loop is InProgress.
        Me.WorkState = clsEnums.eImportState.NoImport

        ' Progressbar schließen
        Me._Progress?.CloseProgress()
        Me._Progress = Nothing

        RaiseEvent WorkDone()
      End If

    Catch ex As Exception
      Me.WorkState = clsEnums.eImportState.NoImport
      ' Progressbar schließen
      Me._Progress?.CloseProgress()
      ' StartImport shows this message with the message of the original error on a second line.
      Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
    Finally
      ' Progressbar schließen
      Me._Progress?.CloseProgress()
      Me._Progress?.Dispose()
      Me._Progress = Nothing
    End Try
  End Sub

  ''' <summary>
  ''' Application must be supplied here because Storage and every check in StartImport read from it.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    Me.Application = Application
  End Sub

  Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
    ' Runs on the UI thread during the DoEvents calls inside the row loop. Yes only flags the
    ' request, and the paging loop acts on it after the current page.
    If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", Me.Application.Version.AppTitle, MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = DialogResult.Yes Then
      ' Import soll nach letztem Datensatz abbrechen
      Me.WorkState = clsEnums.eImportState.CancelQuestioned
    End If
  End Sub
End Class
