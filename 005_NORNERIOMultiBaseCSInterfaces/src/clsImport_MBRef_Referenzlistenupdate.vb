' Imports a reference-list update file into the current database and replaces the contents of the
' tables that SetTables selects. StartImport checks the file, unpacks the password-protected
' .mbrefx archive into a DataSet, counts its rows and opens a progress window. DoImport then saves
' user-specific state (hidden items, user type names, and on SQL Server Compact the types in use),
' empties the tables, refills each one by bulk copy or by generated INSERT statements, commits,
' and refreshes application state. The saved state is written back into the imported rows, so it
' must be read before ClearTables runs. WorkState stops a second import from starting while one is
' running, and CloseProgress resets it.
Imports System.IO
Imports System.ComponentModel
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Public Class clsImport_MBRef_Referenzlistenupdate
    ''' <summary>
    ''' Created by StartImport only when ShowProgress is set. Every progress call in the class goes
    ''' through the null-conditional operator, so all steps also run without a window. WithEvents
    ''' lets the CancelClicked handler below receive the window's cancel button.
    ''' </summary>
    Private WithEvents _Progress As NORNERIO.Standard.Components.Forms.frmProgress
    Private _FileName As String
    ''' <summary>
    ''' Holds the tables read from an .mbrefx archive, pruned to the work tables. It is disposed and
    ''' cleared after DoImport returns.
    ''' </summary>
    Private _DataSet_Referenz As DataSet = Nothing
    ''' <summary>
    ''' Source connection for the .mbref path. DoImport's Finally closes, disposes and clears it.
    ''' </summary>
    Private _Cnn_Referenz As OleDb.OleDbConnection = Nothing
    ''' <summary>
    ''' SetTables fills this list and the next one in parallel: the table definitions to import, and
    ''' their names. The names are used to drop archive tables that are not imported.
    ''' </summary>
    Private _Work_Tables As New List(Of clsTable)
    Private _Work_TablesNames As New List(Of String)
    ''' <summary>
    ''' Entries of the form "TableName#KeyValue" for rows that were hidden before the import, so the
    ''' refilled rows can get Flag_Visible false again.
    ''' </summary>
    Private _InVisibleItems As List(Of String)
    ''' <summary>
    ''' User-defined type names keyed by ID_Art. They are saved before the tables are cleared and
    ''' written back into the Art_User column of the imported rows.
    ''' </summary>
    Private _Art_User As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Distinct ID_Art values found in tblDaten. The list is filled on SQL Server Compact only and
    ''' is used there to skip imported rows of unused types.
    ''' </summary>
    Private _ID_Arts As List(Of Integer)
    ''' <summary>
    ''' On non-Oracle databases a multi-row INSERT is sent once more than this many rows are
    ''' buffered, that is, at the 301st row.
    ''' </summary>
    Private Const cMultiImportRows As Integer = 300

    Public Event WorkDone()
    Public Event WorkCanceled()
    Public Event ShowWaitBar(ByVal sText As String)
    Public Event CloseWaitBar()
    Public Property ShowImportResultMsgBox As Boolean = True
    Public Property UseTruncateTable As Boolean = True
    Public Property UseTransaction As Boolean = True
    Public Property ShowProgress As Boolean = True
    Public ReadOnly Property ImportErrors As New List(Of Standard.Components.clsLogItem)
    Public ReadOnly Property ImportStat As New clsImportStat
    Public Property Application As New clsApplication()
    ''' <summary>
    ''' NoImport means idle. DoImport sets InProgress, the cancel handler sets CancelQuestioned, and
    ''' CloseProgress resets the state to NoImport. StartImport runs only from NoImport.
    ''' </summary>
    Public Property WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport

    Private ReadOnly Property ImportType As eImportType
        Get
            ' The extension is trimmed and lower-cased before the comparison, so "Data.MBREFX"
            ' gives MBRefX.
            Select Case IO.Path.GetExtension(_FileName).Trim.ToLower
                Case ".mbref" : Return eImportType.MBRef
                Case ".mbrefx" : Return eImportType.MBRefX
            End Select
            ' Any other extension returns the enum's zero value, which matches neither member, so
            ' StartImport's Case Else rejects the file.
            Return Nothing
        End Get
    End Property

    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            ' Leading and trailing blanks are removed from the path before File.Exists and ZipFile
            ' see it.
            _FileName = value.Trim
        End Set
    End Property

    Public ReadOnly Property NumToWork As Integer
        Get
            ' StartImport sets this counter from GetItemsImport. NumDone grows by one for each row
            ' that InsertDataset_Insert processes, through ImportStat.WorkStep.
            Return ImportStat.NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return ImportStat.NumDone
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds both work lists from clsTables on every call and takes only tables flagged as
    ''' reference-database tables. On SQL Server Compact, tables flagged IsExcludeReferenzOnSDF are
    ''' left out, so they are neither cleared nor filled.
    ''' </summary>
    Private Sub SetTables()
        Dim oTables As New clsTables
        Dim lIndex As Integer

        _Work_Tables.Clear()
        _Work_TablesNames.Clear()
        For lIndex = 0 To oTables.Count - 1
            If oTables(lIndex).IsReferenzDBTable Then
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eSQLServerCompact, Enums.eDBMS.eSQLServerCompact
                        If oTables(lIndex).IsExcludeReferenzOnSDF Then Continue For
                End Select
                _Work_Tables.Add(oTables(lIndex))
                _Work_TablesNames.Add(oTables(lIndex).TableName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts the source rows of the work tables. An empty TableName counts all of them; otherwise
    ''' only the table whose name matches case-insensitively is counted. For .mbref the count is
    ''' queried over the source connection; for .mbrefx it is the row count of the loaded DataTable,
    ''' and work tables missing from the archive add nothing.
    ''' </summary>
    Private Function GetItemsImport(Optional TableName As String = "") As Integer
        Dim lCount As Integer = 0
        For Each oTable As clsTable In _Work_Tables
            If oTable.TableName.Trim.ToLower = TableName.Trim.ToLower Or TableName = "" Then
                Select Case ImportType
                    Case eImportType.MBRef
                        lCount += Application.NetObjects.Access.DCount(_Cnn_Referenz, "*", oTable.TableName, "", 0, Nothing, True)
                    Case eImportType.MBRefX
                        If _DataSet_Referenz.Tables.Contains(oTable.TableName) = False Then Continue For
                        lCount += _DataSet_Referenz.Tables(oTable.TableName).Rows.Count
                End Select
            End If
        Next

        Return lCount
    End Function

    ''' <summary>
    ''' Returns Cancel without importing when an import is already running, when the file is missing
    ''' or not a valid archive, or when it holds no rows. FileName and Application must be set
    ''' first. Any exception closes the wait bar and the progress window, is shown in a message box
    ''' and is rethrown wrapped.
    ''' </summary>
    Public Function StartImport() As clsEnums.eImportResult
        Dim oZipFile As ZipFile = Nothing
        Dim oZipEntry As ZipEntry = Nothing
        Dim oFileStream As Stream = Nothing
        Dim oFileFunctions As clsFileFunctions = Nothing
        Dim oBuffer(4095) As Byte
        Dim sFileName As String = ""
        Dim sPath As String = ""

        Try
            ' Reentrancy guard: WorkState stays InProgress until CloseProgress runs at the end of
            ' DoImport.
            If WorkState <> clsEnums.eImportState.NoImport Then Return clsEnums.eImportResult.Cancel

            If File.Exists(FileName) = False Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die angegebene Importdatei ist nicht vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return clsEnums.eImportResult.Cancel
            End If

            ' Must run before the archive is pruned and before GetItemsImport, because both read
            ' the work lists.
            SetTables()

            Select Case ImportType
                Case eImportType.MBRefX
                    ' Import Daten aus MBRefX
                    oFileFunctions = New Standard.BaseClasses.clsFileFunctions
                    ' The temp folder is taken from sPath after this call. A trailing backslash is
                    ' added so that joining it with the returned name gives a full path; the
                    ' schema later uses the same path with .xsd.
                    sFileName = oFileFunctions.GetTempFileName(".xml", sPath, False)
                    If sPath.EndsWith("\") = False Then sPath &= "\"
                    sFileName = sPath & sFileName

                    ' The archive is password-protected. The password is decoded from Base64
                    ' before any entry stream is opened.
                    oZipFile = New ZipFile(_FileName, Nothing)
                    oZipFile.Password = Standard.Components.clsGlobalFunctions.FromBase64("<ZIP_PASSWORD_BASE64>")

                    'Datei überprüfen...
                    If oZipFile.Count <> 2 Then
                        MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die angegebene Importdatei ist keine gültige Referenzlistendatei.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return clsEnums.eImportResult.Cancel
                    Else
                        RaiseEvent ShowWaitBar("Der Referenzlistenimport wird vorbereitet... Bitte warten...")

                        For lIndex As Integer = 0 To 1
                            oZipEntry = oZipFile(lIndex)

                            If oZipEntry.IsFile Then
                                ' Entry names are compared case-insensitively. Other names are
                                ' ignored; if either expected file is then missing, reading the
                                ' schema or the data below throws and the Catch reports it.
                                Select Case oZipEntry.Name.Trim.ToLower
                                    Case "MBRefX.xml".ToLower
                                        ' The previous entry's stream is released before the next
                                        ' entry is opened; the last one is released in Finally.
                                        oFileStream?.Dispose()
                                        oFileStream = oZipFile.GetInputStream(oZipEntry)

                                        ' Datei kopieren
                                        Using str As FileStream = File.Create(sFileName)
                                            StreamUtils.Copy(oFileStream, str, oBuffer)
                                        End Using
                                    Case "MBRefX.xsd".ToLower
                                        oFileStream?.Dispose()
                                        oFileStream = oZipFile.GetInputStream(oZipEntry)

                                        ' Datei kopieren
                                        Using str As FileStream = File.Create(sFileName.Replace(".xml", ".xsd"))
                                            StreamUtils.Copy(oFileStream, str, oBuffer)
                                        End Using
                                End Select
                            End If
                        Next
                    End If

                    ' The schema is read first so that ReadXml loads typed columns. BeginLoadData
                    ' suspends notifications, index maintenance and constraints during the load,
                    ' and EndLoadData restores them and checks the constraints.
                    _DataSet_Referenz = New DataSet
                    _DataSet_Referenz.ReadXmlSchema(sFileName.Replace(".xml", ".xsd"))
                    For Each oTable As DataTable In _DataSet_Referenz.Tables
                        oTable.BeginLoadData()
                    Next
                    _DataSet_Referenz.ReadXml(sFileName)
                    For Each oTable As DataTable In _DataSet_Referenz.Tables
                        oTable.EndLoadData()
                    Next

                    ' Überflüssige Tabellen entfernen
                    For lIndex As Integer = _DataSet_Referenz.Tables.Count - 1 To 0 Step -1
                        If _Work_TablesNames.Contains(_DataSet_Referenz.Tables(lIndex).TableName) = False Then
                            _DataSet_Referenz.Tables.RemoveAt(lIndex)
                        End If
                    Next

                    ' The temporary XML and XSD files are deleted once their contents are in
                    ' memory.
                    If File.Exists(sFileName) = True Then File.Delete(sFileName)
                    If File.Exists(sFileName.Replace(".xml", ".xsd")) = True Then File.Delete(sFileName.Replace(".xml", ".xsd"))
                Case Else
                    MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die angegebene Importdatei ist keine gültige Referenzlistendatei.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return clsEnums.eImportResult.Cancel
            End Select

            ' The row count becomes NumToWork, and NumDone starts at zero for this run.
            ImportStat.NumToWork = GetItemsImport("")
            ImportStat.NumDone = 0

            RaiseEvent CloseWaitBar()

            ' Übertrage Daten...
            If ImportStat.NumToWork = 0 Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die Importdatei enthält keine Elemente.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return clsEnums.eImportResult.Cancel
            Else
                ' The transaction opens only when UseTransaction is set. DoImport commits it after
                ' all tables are filled, or rolls it back on an exception.
                If UseTransaction Then Application.Database.BeginTransaction()

                ' SQL Server and PostgreSQL get a single bar that moves once per table in each
                ' pass. Other DBMS get a master bar for the table steps plus an inner bar that
                ' each fill resets to the table's row count and steps once per row.
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eSQLServer, Enums.eDBMS.ePostGreSQL
                        If ShowProgress Then
                            _Progress = New Forms.frmProgress(False)
                            With _Progress
                                .IsShowPercent = False
                                .AllowCancel = False
                                .Title = "MultiBaseCS Referenzlistenupdate"
                                .MinValue = 0
                                ' Each table is stepped in three passes (GetInvisibleItems,
                                ' ClearTables and the fill), so 10 tables give a maximum of 30.
                                .MaxValue = _Work_Tables.Count * 3
                                .Value = 0
                                .Increment = 1
                                .InfoText = "MultiBaseCS-Referenzlistenupdate wird importiert... Bitte warten..."
                                .IsWithMaster = False
                                .FooterText = ""
                                .IsShowFooterText = True
                                .Show(Application.System.MainWindow)
                            End With
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    Case Else
                        If ShowProgress Then
                            _Progress = New Forms.frmProgress(False)
                            With _Progress
                                .IsShowPercent = False
                                .AllowCancel = False
                                .Title = Application.Version.AppTitle
                                .MinValue = 0
                                .MaxValue = 100
                                .Value = 0
                                .Increment = 1
                                .InfoText = "MultiBaseCS-Referenzlistenupdate wird importiert... Bitte warten..."
                                .IsWithMaster = True
                                .MinValueMaster = 0
                                .MaxValueMaster = _Work_Tables.Count * 3
                                .IncrementMaster = 1
                                .ValueMaster = 0
                                .FooterText = ""
                                .IsShowFooterText = True
                                .Show(Application.System.MainWindow)
                            End With
                            System.Windows.Forms.Application.DoEvents()
                        End If
                End Select

                ' DoImport does the whole write. False means a step stopped early or the user
                ' cancelled.
                Dim bRet As Boolean = DoImport()

                ' Aufräumen...
                If _DataSet_Referenz IsNot Nothing Then
                    _DataSet_Referenz.Dispose()
                    _DataSet_Referenz = Nothing
                End If

                If oFileStream IsNot Nothing Then
                    oFileStream.Dispose()
                    oFileStream = Nothing
                End If

                ' Forces a collection after the possibly large reference DataSet has been
                ' released.
                GC.Collect()

                If bRet Then Return clsEnums.eImportResult.Successful
                Return clsEnums.eImportResult.Cancel
            End If
        Catch E As Exception
            ' On failure the wait bar and the progress window are closed here, because DoImport's
            ' cleanup may not have run.
            RaiseEvent CloseWaitBar()

            _Progress?.CloseProgress()
            _Progress?.Dispose()
            _Progress = Nothing

            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & E.Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Throw New Exception("Der Import des Referenzlisten-Updates war nicht erfolgreich.", E)
        Finally
            oFileStream?.Dispose()
            oFileStream = Nothing
            oZipFile?.Close()
            oZipFile = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the import inside the transaction StartImport opened. The order matters: hidden items,
    ''' user type names and used types must be read before ClearTables empties the tables, because
    ''' the fill methods write them back. Returns False when a step returns False or the user
    ''' cancels during row inserts. Any exception rolls back and is rethrown wrapped.
    ''' </summary>
    Private Function DoImport() As Boolean
        Dim oTableParameter As DataTable = Nothing
        Dim bRet As Boolean = True
        Try
            ' Marks the import as running. CloseProgress resets this at the end.
            _WorkState = clsEnums.eImportState.InProgress

            If GetInvisibleItems() = False Then Return False

            ' Benutzerartbezeichnung speichern...
            If GetArtUser() = False Then Return False

            ' Arten besorgen (nur bei SDF)...
            If GetArten() = False Then Return False

            ' Tabellen leeren...
            If ClearTables() = False Then Return False

            ' The bulk path sends the whole table in one call on SQL Server, Oracle and
            ' PostgreSQL. SQL Server Compact skips tables flagged IsExcludeReferenzOnSDF and fills
            ' the rest row by row. All other DBMS also use FillTable. bRet And keeps False once
            ' any table reports it.
            For Each oTable As clsTable In _Work_Tables
                Select Case oTable.Table
                    ' These two tables always go through row-wise INSERT statements, never bulk
                    ' copy. tblStrukturelement is bulk copied in batches of 25000. Other tables
                    ' are bulk copied in one call on SQL Server, Oracle and PostgreSQL.
                    ' set aside: eTables declares no tblAlterhx_Ref/tblErhaltungszustand_Ref/tblStrukturelement (tables of another version; they fall to Case Else): Case clsTables.eTables.tblAlterhx_Ref, clsTables.eTables.tblErhaltungszustand_Ref
                        ' Select Case Application.Database.DBMS
                            ' Case Enums.eDBMS.eSQLServerCompact
                                ' If oTable.IsExcludeReferenzOnSDF Then Continue For
                                ' bRet = bRet And FillTable(oTable)
                            ' Case Else
                                ' bRet = bRet And FillTable(oTable)
                        ' End Select
                    ' set aside: eTables declares no tblAlterhx_Ref/tblErhaltungszustand_Ref/tblStrukturelement (tables of another version; they fall to Case Else): Case clsTables.eTables.tblStrukturelement
                        ' Select Case Application.Database.DBMS
                            ' Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle
                                ' bRet = bRet And FillTableSQLBulk(oTable, 25000)
                            ' Case Enums.eDBMS.eSQLServerCompact
                                ' If oTable.IsExcludeReferenzOnSDF Then Continue For
                                ' bRet = bRet And FillTable(oTable)
                            ' Case Enums.eDBMS.ePostGreSQL
                                ' bRet = bRet And FillTableSQLBulk(oTable, 25000)
                            ' Case Else
                                ' bRet = bRet And FillTable(oTable)
                        ' End Select
                    Case Else
                        Select Case Application.Database.DBMS
                            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                                bRet = bRet And FillTableSQLBulk(oTable, 0)
                            Case Enums.eDBMS.eSQLServerCompact
                                If oTable.IsExcludeReferenzOnSDF Then Continue For
                                bRet = bRet And FillTable(oTable)
                            Case Else
                                bRet = bRet And FillTable(oTable)
                        End Select
                End Select
            Next

            ' Commits only after every table has been cleared and refilled, so on the transaction
            ' path the old reference data stays until everything succeeded.
            Application.Database.CommitTransaction()

            ' Closes the progress window and resets WorkState before WorkDone is raised, so
            ' handlers see the import as finished.
            CloseProgress()

            RaiseEvent WorkDone()

            'Parameter setzen
            Application.Database.Parameter.HasReferences = True

            'IDSumVersion löschen, um Version zu aktualisieren
            Application.ResetSumIDVersion()

            'MBApp_Versions Parameter setzen
            If _DataSet_Referenz.Tables.Contains("tblParameter") Then
                oTableParameter = _DataSet_Referenz.Tables("tblParameter")
                For Each oRow As DataRow In oTableParameter.Rows
                    ' set aside: eParameter declares no CurrentMBAppVersion (MBApp version parameter of another version): If NZ(oRow("ID_Parameter"), 0) = BaseClasses.clsEnums.eParameter.CurrentMBAppVersion Then
                        ' Application.Database.Parameter.SetParameter(BaseClasses.clsEnums.eParameter.CurrentMBAppVersion, NZ(oRow("Wert"), ""))
                        ' Exit For
                    ' End If
                Next
            End If

            ' Reloads the cached combo-box data sets so that selection lists show the new
            ' reference data.
            Application.NetObjects.ComboBoxDatasets.Refresh()

            Return bRet
        Catch E As Exception
            ' Any failure after clearing undoes the deletes and inserts of this run.
            Application.Database.RollbackTransaction()
            Throw New Exception("Der Import des Referenzlisten-Updates war nicht erfolgreich.", E)
        Finally
            ' Runs again after the normal path. Repeated calls do nothing further because
            ' _Progress is cleared on the first call.
            CloseProgress()

            If oTableParameter IsNot Nothing Then
                oTableParameter.Dispose()
                oTableParameter = Nothing
            End If

            _Cnn_Referenz?.Close()
            _Cnn_Referenz?.Dispose()
            _Cnn_Referenz = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Empties each work table inside the transaction and steps the progress once per table. With
    ''' UseTruncateTable on SQL Server, Oracle and PostgreSQL, every table except tblUserFields is
    ''' truncated first. DeleteRows then runs for every table, so tblUserFields and all tables on
    ''' other DBMS are emptied by deleting rows.
    ''' </summary>
    Private Function ClearTables() As Boolean
        For Each oTable As clsTable In _Work_Tables

            SetProgressText("Leere Tabelle: " & oTable.TableName & "... Bitte warten...")
            If _Progress?.IsWithMaster Then
                _Progress?.PerformStepMaster()
                _Progress?.Refresh()
            Else
                _Progress?.PerformStep()
                _Progress?.Refresh()
            End If
            ' Two DoEvents calls let the window repaint the new text and step before the delete
            ' blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()

            Select Case Application.Database.DBMS
                Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    If UseTruncateTable Then
                        'Kein TRUNCATE bei unten angeführten Tabellen und Datenbanken, da nur Delete Datensätze umfasst!
                        Select Case oTable.TableName.Trim.ToLower
                            Case "tblUserFields".ToLower
                            Case Else
                                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "TRUNCATE TABLE " & oTable.TableName, 0, Application.Database.OLEDBTransaction, True)
                        End Select
                    End If
            End Select

            Application.NetObjects.Access.DeleteRows(Application.Database.OLEDBConnection, oTable.TableName, "", 1000, 0, Application.Database.OLEDBTransaction, Nothing, False, True, False)
        Next

        Return True
    End Function

    ''' <summary>
    ''' On SQL Server Compact only, collects the distinct ID_Art values of tblDaten. NZ maps NULL to
    ''' 0, and the Contains check keeps the list free of duplicates. On other DBMS the list stays
    ''' empty; InsertDataset_Insert reads it only on SQL Server Compact.
    ''' </summary>
    Private Function GetArten() As Boolean
        Dim oDataSet As DataSet = Nothing

        _ID_Arts = New List(Of Integer)
        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eSQLServerCompact, Enums.eDBMS.eSQLServerCompact
                oDataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT DISTINCT ID_Art AS ID_Art FROM tblDaten", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    If _ID_Arts.Contains(NZ(oRow("ID_Art"), 0)) Then Continue For
                    _ID_Arts.Add(NZ(oRow("ID_Art"), 0))
                Next
        End Select

        If oDataSet IsNot Nothing Then
            oDataSet.Dispose()
            oDataSet = Nothing
        End If

        Return True
    End Function

    ''' <summary>
    ''' Saves the non-empty user type names of tblArten, keyed by ID_Art, so the fill methods can
    ''' restore them after the tables are cleared. Steps the progress once. Dictionary.Add throws if
    ''' an ID_Art appears twice, which ends the import through DoImport's Catch.
    ''' </summary>
    Private Function GetArtUser() As Boolean
        Dim oDataSet As DataSet = Nothing

        _Art_User = New Dictionary(Of Integer, String)

        SetProgressText("Speichere Benutzer Artbezeichnungen")
        If _Progress?.IsWithMaster Then
            _Progress?.PerformStepMaster()
            _Progress?.Refresh()
        Else
            _Progress?.PerformStep()
            _Progress?.Refresh()
        End If
        Dim sSQL As String = "SELECT ID_Art AS ID_Art, Art_User AS Art_User FROM tblArten WHERE NOT Art_User IS NULL AND Art_User <> ''"
        oDataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        For Each oRow As DataRow In oDataSet.Tables(0).Rows
            _Art_User.Add(oRow("ID_Art"), oRow("Art_User"))
        Next

        If oDataSet IsNot Nothing Then
            oDataSet.Dispose()
            oDataSet = Nothing
        End If

        Return True
    End Function

    ''' <summary>
    ''' For each work table with a visibility flag, records the key of every row whose Flag_Visible
    ''' is 0 or NULL as "TableName#Key", for example "tblX#42". The progress is stepped once per
    ''' work table, whether or not that table is queried.
    ''' </summary>
    Private Function GetInvisibleItems() As Boolean
        Dim oDataSet As DataSet = Nothing
        Dim sSQL As String

        _InVisibleItems = New List(Of String)()

        For Each oTable As clsTable In _Work_Tables
            SetProgressText("Speichere Sichtbarkeitsstatus Tabelle: " & oTable.TableName)
            If _Progress?.IsWithMaster Then
                _Progress?.PerformStepMaster()
                _Progress?.Refresh()
            Else
                _Progress?.PerformStep()
                _Progress?.Refresh()
            End If

            If oTable.HasFlagVisible Then
                sSQL = "SELECT " & oTable.KeyFieldName & " FROM " & oTable.TableName & " WHERE Flag_Visible=0 OR Flag_Visible IS NULL"
                oDataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                For Each oRow As DataRow In oDataSet.Tables(0).Rows
                    _InVisibleItems.Add(oTable.TableName & "#" & oRow(oTable.KeyFieldName))
                Next
            End If
        Next

        If oDataSet IsNot Nothing Then
            oDataSet.Dispose()
            oDataSet = Nothing
        End If

        Return True
    End Function

    ''' <summary>
    ''' Row-wise fill: reads the source table, sets the inner progress bar to its row count when a
    ''' master bar is shown, and passes the rows to InsertDataset_Insert. Multi-row INSERT is
    ''' requested only on SQL Server and Oracle, and per-row progress only when a master bar exists.
    ''' </summary>
    Private Function FillTable(ByVal oTable As clsTable) As Boolean
        Dim oDataSet As DataSet = Nothing
        Dim oTableData As DataTable = Nothing
        Dim oSb As New Text.StringBuilder

        SetProgressText("Importiere Tabelle: " & oTable.TableName)
        If _Progress?.IsWithMaster Then
            _Progress?.PerformStepMaster()
            _Progress?.Refresh()
        Else
            _Progress?.PerformStep()
            _Progress?.Refresh()
        End If
        System.Windows.Forms.Application.DoEvents()

        ' Referenzdaten lesen
        Select Case ImportType
            Case eImportType.MBRef
                oDataSet = Application.NetObjects.Access.GetDataSet(_Cnn_Referenz, "SELECT * FROM " & oTable.TableName, 0, False, Nothing, True, 0)
                oTableData = oDataSet.Tables(0)
            Case eImportType.MBRefX
                ' If the archive lacks this table, the target stays empty after clearing and the
                ' method still reports success.
                If _DataSet_Referenz.Tables.Contains(oTable.TableName) = False Then Return True
                oTableData = _DataSet_Referenz.Tables(oTable.TableName)
        End Select

        If oTableData Is Nothing Then Return True

        If _Progress?.IsWithMaster Then SetProgressValues(oTableData.Rows.Count, 0)

        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle
                InsertDataset_Insert(oTable, oTableData, True, _Progress IsNot Nothing AndAlso _Progress.IsWithMaster)
            Case Else
                InsertDataset_Insert(oTable, oTableData, False, _Progress IsNot Nothing AndAlso _Progress.IsWithMaster)
        End Select

        If oDataSet IsNot Nothing Then
            oDataSet.Dispose()
            oDataSet = Nothing
        End If

        If oTableData IsNot Nothing Then
            oTableData.Dispose()
            oTableData = Nothing
        End If

        Return True
    End Function

    ''' <summary>
    ''' Bulk fill: copies each source row into an empty DataTable shaped like the target table,
    ''' restores Flag_Visible and Art_User from the saved state, normalises GUID columns, and passes
    ''' the table to the DBMS-specific bulk insert. With lMaxBulkRows 0 all rows go in one call
    ''' after the loop; with a positive limit they go in batches. These rows do not pass through
    ''' ImportStat.WorkStep.
    ''' </summary>
    Private Function FillTableSQLBulk(ByVal oTable As clsTable, Optional ByVal lMaxBulkRows As Integer = 0) As Boolean
        Dim oDataSet As DataSet = Nothing
        Dim oTableRef As DataTable = Nothing
        Dim oTableDataBulk As DataTable = Nothing
        Dim oRowTarget As DataRow
        Dim oRowSource As DataRow
        Dim sKeyValue As String = ""

        SetProgressText("Verarbeite Tabelle: " & oTable.TableName & "... Bitte warten...")
        If _Progress?.IsWithMaster Then
            _Progress?.PerformStepMaster()
            _Progress?.Refresh()
        Else
            _Progress?.PerformStep()
            _Progress?.Refresh()
        End If
        System.Windows.Forms.Application.DoEvents()

        Select Case ImportType
            Case eImportType.MBRef
                oDataSet = Application.NetObjects.Access.GetDataSet(_Cnn_Referenz, "SELECT * FROM " & oTable.TableName, 0, False, Nothing, True, 0)
                oTableRef = oDataSet.Tables(0)
            Case eImportType.MBRefX
                If _DataSet_Referenz.Tables.Contains(oTable.TableName) = False Then Return True
                oTableRef = _DataSet_Referenz.Tables(oTable.TableName)
        End Select

        If oTableRef Is Nothing Then Return True

        'LeererReferenztable
        oTableDataBulk = Application.NetObjects.Access.GetEmptyDataTable(Application.Database.OLEDBConnection, oTable.TableName, 0, Application.Database.OLEDBTransaction)

        If _Progress?.IsWithMaster Then SetProgressValues(oTableRef.Rows.Count, 0)

        For lRowRefIndex As Integer = 0 To oTableRef.Rows.Count - 1
            oRowSource = oTableRef.Rows(lRowRefIndex)
            ' The key is captured only for tables with a visibility flag. Both the Flag_Visible
            ' and the Art_User lookups below use it.
            If oTable.HasFlagVisible Then
                sKeyValue = NZ(oRowSource.Item(oTable.KeyFieldName), "")
            End If
            oRowTarget = oTableDataBulk.NewRow()
            For Each oColumnSource As DataColumn In oTableRef.Columns
                If oTableDataBulk.Columns.Contains(oColumnSource.ColumnName) = False Then Continue For
                Select Case oColumnSource.ColumnName.Trim.ToLower
                    Case "Flag_Visible".ToLower
                        If _InVisibleItems.Contains(oTable.TableName & "#" & sKeyValue) Then
                            oRowTarget(oColumnSource.ColumnName) = False
                        Else
                            oRowTarget(oColumnSource.ColumnName) = True
                        End If
                    Case "Art_User".ToLower
                        ' Looks up the saved name with the key captured above. When none is found,
                        ' the column gets an empty string, not the value from the archive.
                        If _Art_User.ContainsKey(sKeyValue) Then
                            oRowTarget(oColumnSource.ColumnName) = _Art_User.Item(sKeyValue)
                        Else
                            oRowTarget(oColumnSource.ColumnName) = ""
                        End If
                    Case Else
                        ' Any column whose name contains "guid", such as GUID_User, is rewritten
                        ' from its string form by FormatGUID_Std.
                        If oColumnSource.ColumnName.Trim.ToLower.Contains("guid") Then
                            oRowTarget(oColumnSource.ColumnName) = clsGlobalFunctions.FormatGUID_Std(oRowSource.Item(oColumnSource.ColumnName).ToString)
                        Else
                            oRowTarget(oColumnSource.ColumnName) = oRowSource(oColumnSource.ColumnName)
                        End If

                End Select
            Next
            oTableDataBulk.Rows.Add(oRowTarget)

            ' A batch is sent when the buffer grows past lMaxBulkRows or at the last source row,
            ' so a limit of 25000 sends at 25001 rows. A fresh empty table then replaces the one
            ' that was sent.
            If lMaxBulkRows > 0 Then
                If oTableDataBulk.Rows.Count > lMaxBulkRows Or lRowRefIndex = oTableRef.Rows.Count - 1 Then
                    ' The bulk method is chosen from the DBMS of the open connection.
                    Select Case DBMS(Application.Database.OLEDBConnection)
                        Case Enums.eDBMS.eSQLServer
                            Application.NetObjects.Access.SQLBulkInsert(Application.Database.OLEDBConnection, oTable.TableName, oTableDataBulk, 0, Application.Database.OLEDBTransaction, 0, oTable.BulkRemoveDoubleQuotes)
                        Case Enums.eDBMS.eOracle
                            Application.NetObjects.Access.OracleBulkInsert(Application.Database.OLEDBConnection, oTable.TableName, oTableDataBulk, 0, Nothing, 0, oTable.BulkRemoveDoubleQuotes)
                        Case Enums.eDBMS.ePostGreSQL
                            Application.NetObjects.Access.PostgreSQLBulkInsert(Application.Database.OLEDBConnection, oTable.TableName, oTableDataBulk, oTable.BulkRemoveDoubleQuotes)
                    End Select

                    oTableDataBulk = Application.NetObjects.Access.GetEmptyDataTable(Application.Database.OLEDBConnection, oTable.TableName, 0, Application.Database.OLEDBTransaction)
                End If
            End If
        Next

        ' Single-call path: the buffer holds every source row at this point.
        If lMaxBulkRows = 0 Then
            Select Case DBMS(Application.Database.OLEDBConnection)
                Case Enums.eDBMS.eSQLServer
                    Application.NetObjects.Access.SQLBulkInsert(Application.Database.OLEDBConnection, oTable.TableName, oTableDataBulk, 0, Application.Database.OLEDBTransaction, 0, oTable.BulkRemoveDoubleQuotes)
                Case Enums.eDBMS.eOracle
                    Application.NetObjects.Access.OracleBulkInsert(Application.Database.OLEDBConnection, oTable.TableName, oTableDataBulk, 0, Nothing, 0, oTable.BulkRemoveDoubleQuotes)
                Case Enums.eDBMS.ePostGreSQL
                    Application.NetObjects.Access.PostgreSQLBulkInsert(Application.Database.OLEDBConnection, oTable.TableName, oTableDataBulk, oTable.BulkRemoveDoubleQuotes)
            End Select
        End If

        If oDataSet IsNot Nothing Then
            oDataSet.Dispose()
            oDataSet = Nothing
        End If

        If oTableRef IsNot Nothing Then
            oTableRef.Dispose()
            oTableRef = Nothing
        End If

        If oTableDataBulk IsNot Nothing Then
            oTableDataBulk.Dispose()
            oTableDataBulk = Nothing
        End If

        Return True
    End Function

    Private Enum eImportType
        MBRef = 1
        MBRefX = 2
    End Enum

    ''' <summary>
    ''' Writes the rows of oDataTable into the target table as INSERT statements with literal
    ''' values, formatted per data type for the target DBMS. The column list is built once from the
    ''' columns that exist in oTable.Fields. With UseMultiInsert, Oracle batches rows into INSERT
    ''' ALL and other DBMS into multi-row VALUES, and the remainder is sent after the loop. Returns
    ''' False only when a cancel is seen during per-row progress.
    ''' </summary>
    Private Function InsertDataset_Insert(ByVal oTable As clsTable, ByVal oDataTable As DataTable, ByVal UseMultiInsert As Boolean, ByVal UseProgressSteps As Boolean) As Boolean
        Dim oBufferFields As New Text.StringBuilder
        Dim oBufferValuesSQL As New Text.StringBuilder
        Dim oBufferSQL As New Text.StringBuilder
        Dim sSQL As String
        Dim sValue As String
        Dim dDate As Date
        Dim lMultiInsertRowCount As Integer = 0
        Dim sKeyValue As String = ""
        Dim sKeyWork As String = ""
        Dim lMemoFields As List(Of String)
        Dim lIndex As Integer
        Dim lMultiInsertCount_LokalDB As Integer
        Dim sColumn As String = ""

        If oDataTable.Rows.Count = 0 Then Return True

        ' Rows per Oracle INSERT ALL. For example, 12 columns give Floor(1000 / 12) = 83 rows. All
        ' source columns count here, including those the target lacks.
        lMultiInsertCount_LokalDB = CInt(Math.Floor(1000 / oDataTable.Columns.Count))
        lIndex = 0
        lMemoFields = oTable.MemoFields_Upper
        For Each oDataColumn As DataColumn In oDataTable.Columns
            ' Prüfen, ob Spalte in Tabelle vorhanden ist...
            If oTable.Fields.Contains(oDataColumn.ColumnName) = False Then Continue For

            sColumn = oDataColumn.ColumnName

            Select Case Application.Database.DBMS
                Case Enums.eDBMS.eSQLServerCompact
                    ' On SQL Server Compact a column named password is written in brackets so that
                    ' it is read as an identifier.
                    If sColumn.Trim.ToLower = "password" Then sColumn = "[Password]"
            End Select

            lIndex += 1
            If lIndex = 1 Then
                oBufferFields.Append(sColumn)
            Else
                oBufferFields.Append("," & sColumn)
            End If
        Next

        ' The same call after the loop applies the CLOB updates that OracleUpdateCLOB_Add queues
        ' for this table's rows.
        Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)

        For Each oRow As DataRow In oDataTable.Rows

            ' The cancel request is polled once per row, and only when per-row progress is on.
            ' Both progress windows here are created with AllowCancel False.
            If UseProgressSteps Then
                PerformProgressStep()
                If (WorkState = clsEnums.eImportState.CancelQuestioned) Then
                    _WorkState = clsEnums.eImportState.NoImport
                    RaiseEvent WorkCanceled()
                    Return False
                End If
            End If

            ' Falls Arten vorhanden sind (nur bei SDF), die für MBApp genutzt werden sollen, diese verwenden, ansonsten zum Nächsten springen...
            Select Case Application.Database.DBMS
                ' On SQL Server Compact, a row that has an ID_Art column is skipped when its
                ' ID_Art (NULL counted as 0) is not among the types used in tblDaten.
                Case Enums.eDBMS.eSQLServerCompact, Enums.eDBMS.eSQLServerCompact
                    If _ID_Arts IsNot Nothing Then
                        If oRow.Table.Columns.Contains("ID_Art") Then
                            If _ID_Arts.Contains(NZ(oRow("ID_Art"), 0)) = False Then
                                Continue For
                            End If
                        End If
                    End If
            End Select
            oBufferValuesSQL.Clear()

            If oTable.HasFlagVisible Then
                sKeyValue = NZ(oRow.Item(oTable.KeyFieldName), "")
            End If

            ' On Oracle tables with memo fields, builds a "KeyField=value" predicate that
            ' identifies this row for a deferred CLOB update. Integer keys get dots for commas and
            ' GUID keys go through FormatGUID; other key types leave sKeyWork as it was.
            If Application.Database.DBMS = Enums.eDBMS.eOracle Then
                If lMemoFields.Count > 0 Then
                    Select Case oTable.KeyFieldDataType.Name.ToLower
                        Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower
                            sKeyWork = oTable.KeyFieldName & "=" & oRow.Item(oTable.KeyFieldName).ToString.Replace(",", ".")
                        Case "guid".ToLower
                            sKeyWork = oTable.KeyFieldName & "=" & clsGlobalFunctions.FormatGUID(oRow.Item(oTable.KeyFieldName).ToString, Application.Database.OLEDBConnection, ",", True)
                    End Select
                End If
            End If

            For Each oDataColumn As DataColumn In oDataTable.Columns
                ' Prüfen, ob Spalte in Tabelle vorhanden ist...
                If oTable.Fields.Contains(oDataColumn.ColumnName) = False Then Continue For

                ' The value is chosen by the lower-cased .NET type name of the source column.
                Select Case oDataColumn.DataType.Name.ToLower
                    Case "Date".ToLower, "DateTime".ToLower, "Time".ToLower
                        If oRow.Item(oDataColumn.ColumnName) IsNot DBNull.Value Then
                            dDate = CDate(oRow(oDataColumn.ColumnName))
                            sValue = clsGlobalFunctions.FormatDate(dDate, Application.Database.OLEDBConnection, False)
                        Else
                            sValue = "NULL"
                        End If
                    Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower
                        ' Depending on the culture, ToString may use a decimal comma; replacing it
                        ' gives an SQL numeric literal, for example "3,5" becomes "3.5". DBNull
                        ' gives an empty string, which becomes NULL.
                        sValue = oRow(oDataColumn.ColumnName).ToString.Replace(",", ".")
                        If sValue.Trim = "" Then sValue = "NULL"
                    Case "Double".ToLower, "Single".ToLower, "Decimal".ToLower, "Numeric".ToLower
                        sValue = oRow.Item(oDataColumn.ColumnName).ToString.Replace(",", ".")
                        If sValue.Trim = "" Then sValue = "NULL"
                    Case "guid".ToLower
                        sValue = NZ(oRow(oDataColumn.ColumnName).ToString, "")
                        ' A GUID consisting of all zeros is cleared. It then becomes NULL, or the
                        ' current user's GUID for GUID_User.
                        If sValue.Contains("00000000-0000-0000-0000-000000000000") Then sValue = ""

                        Select Case oDataColumn.ColumnName.Trim.ToLower
                            Case "GUID_User".ToLower
                                If sValue.Trim = "" Then sValue = Application.User.GUID_User
                        End Select


                        sValue = clsGlobalFunctions.FormatGUID(sValue, Application.Database.OLEDBConnection, ",", True)
                        If sValue.Trim = "" Then sValue = "NULL"
                    Case "Boolean".ToLower
                        Select Case oDataColumn.ColumnName.Trim.ToLower
                            Case "Flag_Visible".ToLower
                                ' Hidden rows saved before clearing get 0 and all others get 1,
                                ' whatever the archive holds.
                                If _InVisibleItems.Contains(oTable.TableName & "#" & sKeyValue) Then
                                    sValue = 0
                                Else
                                    sValue = 1
                                End If
                            Case Else
                                ' NZ turns NULL into 0, so a missing flag is written as False.
                                sValue = clsGlobalFunctions.FormatBoolean(CBool(NZ(oRow.Item(oDataColumn.ColumnName), 0)), Application.Database.OLEDBConnection)
                        End Select
                    Case Else
                        ' Columns that IsColumnGUID recognises get a formatted GUID when the text
                        ' parses as one, and NULL otherwise.
                        If Application.NetObjects.Access.IsColumnGUID(oDataColumn) Then
                            If clsGlobalFunctions.IsGUID(NZ(oRow.Item(oDataColumn.ColumnName), "").ToString) = True Then
                                sValue = clsGlobalFunctions.FormatGUID(NZ(oRow.Item(oDataColumn.ColumnName), "").ToString, Application.Database.OLEDBConnection, ",", True)
                            Else
                                sValue = "NULL"
                            End If
                        Else
                            Select Case oDataColumn.ColumnName.Trim.ToLower
                                Case "Art_User".ToLower
                                    sValue = "''"
                                    ' The saved user type name is reinserted with its quotes
                                    ' doubled; without a saved name the column gets an empty
                                    ' string.
                                    If _Art_User.ContainsKey(sKeyValue) Then
                                        sValue = "'" & _Art_User.Item(sKeyValue).Replace("'", "''") & "'"
                                    End If
                                Case Else
                                    ' Single quotes are doubled inside the literal, so it's
                                    ' becomes 'it''s'.
                                    sValue = "'" & oRow(oDataColumn.ColumnName).ToString.Replace("'", "''") & "'"

                                    If Application.Database.DBMS = Enums.eDBMS.eOracle Then
                                        ' Oracle rejects string literals longer than 4000
                                        ' characters. An over-long memo value is therefore
                                        ' inserted as an empty string, and its full text is queued
                                        ' for a CLOB update keyed by sKeyWork.
                                        If lMemoFields.Contains(oDataColumn.ColumnName.ToUpper) And sValue.Length > 4000 Then
                                            sValue = "''"
                                            Application.NetObjects.Functions.OracleUpdateCLOB_Add(oTable.TableName, oDataColumn.ColumnName, oRow.Item(oDataColumn.ColumnName).ToString.Replace("'", "''"), sKeyWork)
                                        End If
                                    End If
                            End Select
                        End If
                End Select

                ' Comma-separates the values. Every branch yields a non-empty literal or NULL, so
                ' only the first value goes in without a comma.
                If oBufferValuesSQL.ToString.Trim = "" Then
                    oBufferValuesSQL.Append(sValue)
                Else
                    oBufferValuesSQL.Append("," & sValue)
                End If
            Next
            ' Counts the row as done for NumWorkDone, before its INSERT is sent.
            ImportStat.WorkStep(True, False)

            ' Without multi-insert, each row is executed as its own INSERT statement.
            If UseMultiInsert = False Then
                oBufferSQL.Clear()
                oBufferSQL.Append("INSERT INTO " & oTable.TableName & " (" & oBufferFields.ToString & ") VALUES (" & oBufferValuesSQL.ToString & ")")
                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, oBufferSQL.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
            Else
                lMultiInsertRowCount += 1
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        ' Builds INSERT ALL INTO t (cols) VALUES (...) INTO t (cols) VALUES (...)
                        ' ... SELECT 1 FROM DUAL, one INTO clause per row.
                        oBufferSQL.Append("INTO " & oTable.TableName & " ")
                        oBufferSQL.Append("(" & oBufferFields.ToString & ") ")
                        oBufferSQL.Append("VALUES ")
                        oBufferSQL.Append("(" & oBufferValuesSQL.ToString & ") ")
                        ' The batch is flushed at exactly lMultiInsertCount_LokalDB rows, and the
                        ' counter and buffer start over.
                        If lMultiInsertRowCount = lMultiInsertCount_LokalDB Then
                            sSQL = "INSERT ALL " & oBufferSQL.ToString & "SELECT 1 FROM DUAL"
                            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                            lMultiInsertRowCount = 0
                            oBufferSQL.Clear()
                        End If
                    Case Else
                        ' Other DBMS build one INSERT whose VALUES list holds the buffered row
                        ' tuples, separated by commas.
                        If lMultiInsertRowCount > 1 Then oBufferSQL.Append(",")
                        oBufferSQL.Append("(" & oBufferValuesSQL.ToString & ")")

                        If lMultiInsertRowCount > cMultiImportRows Then
                            sSQL = "INSERT INTO " & oTable.TableName & " (" & oBufferFields.ToString & ") VALUES " & oBufferSQL.ToString
                            Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                            lMultiInsertRowCount = 0
                            oBufferSQL.Clear()
                        End If
                End Select
            End If
        Next

        ' Sends the partial batch left after the last flush. Without this, up to one batch of rows
        ' would be lost.
        If UseMultiInsert = True And lMultiInsertRowCount > 0 Then
            Select Case Application.Database.DBMS
                Case Enums.eDBMS.eOracle
                    sSQL = "INSERT ALL " & oBufferSQL.ToString & "SELECT * FROM dual"
                    Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                Case Else
                    sSQL = "INSERT INTO " & oTable.TableName & " (" & oBufferFields.ToString & ") VALUES " & oBufferSQL.ToString
                    Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
            End Select
        End If

        Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)

        Return True
    End Function

    ''' <summary>
    ''' Resets WorkState to idle, then closes and releases the progress window. Calls with no window
    ''' open only reset the state.
    ''' </summary>
    Private Sub CloseProgress()
        _WorkState = clsEnums.eImportState.NoImport

        _Progress?.CloseProgress()
        _Progress?.Dispose()
        _Progress = Nothing
    End Sub

    ''' <summary>
    ''' Steps the inner bar, which is the only bar on SQL Server and PostgreSQL.
    ''' </summary>
    Private Sub PerformProgressStep()
        If ShowProgress Then _Progress?.PerformStep()
    End Sub

    ''' <summary>
    ''' Sets the text only when ShowProgress is on. Two DoEvents calls let the window repaint before
    ''' the next long operation.
    ''' </summary>
    Private Sub SetProgressText(ByVal Text As String)
        If ShowProgress And _Progress IsNot Nothing Then _Progress.InfoText = Text
        _Progress?.Refresh()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Resets the inner bar of the master-style window to a new range, for example 0 of 5000 for a
    ''' table with 5000 rows.
    ''' </summary>
    Private Sub SetProgressValues(ByVal MaxValue As Integer, ByVal Value As Integer)
        If ShowProgress And _Progress IsNot Nothing Then
            _Progress.MaxValue = MaxValue
            _Progress.Value = Value
            _Progress.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the clsApplication that the property initializer created with the caller's
    ''' instance, which all database and UI calls use.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' After the user confirms, sets CancelQuestioned. InsertDataset_Insert sees this at its next
    ''' row, resets the state, raises WorkCanceled and returns False.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _WorkState = clsEnums.eImportState.CancelQuestioned
        End If
    End Sub
End Class
