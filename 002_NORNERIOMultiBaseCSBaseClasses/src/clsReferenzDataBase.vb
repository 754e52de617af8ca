' Holds one connection to the reference database and an optional open transaction on it, and
' brings that database's schema up to the version described by clsTables. A caller first connects
' through ConnectDataBaseStandard or ConnectDataBase. Each of these disposes of any earlier
' connection, stores the new one and sets IsReferenzDB only when the marker table exists.
' MustCheckDataBaseStructure compares the stored version in tblVersion with
' clsTables.TableVersion. CheckDataBaseStructure runs the full upgrade: deleted-object removal in
' three phases around table, field and index checks, then writing the new version and running the
' data-maintenance statements. All database work goes through Application.NetObjects.Access, using
' the connection and transaction kept in _Cnn and _Trans.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms

Public Class clsReferenzDataBase

    ''' <summary>
    ''' Set True only after a connect call finds the MultiBaseCS_Referenz table, and reset to False
    ''' at the start of every connect attempt.
    ''' </summary>
    Private _IsReferenzDB As Boolean = False
    ''' <summary>
    ''' Receives the argument of ConnectDataBase after that connection succeeds;
    ''' ConnectDataBaseStandard leaves it empty.
    ''' </summary>
    Private _DataBasePath As String = ""
    ''' <summary>
    ''' Only ConnectDataBaseStandard fills this, with the string it builds; ConnectDataBase clears
    ''' it and leaves it empty.
    ''' </summary>
    Private _ConnectionString As String = ""

    ''' <summary>
    ''' Typed as Object and created by the Access helper; when a new connect is attempted it is
    ''' disposed first, but only if it implements IDisposable.
    ''' </summary>
    Private _Cnn As Object = Nothing
    ''' <summary>
    ''' Holds either Nothing or the open transaction. BeginTransaction sets it only when none is
    ''' open, Commit and Rollback clear it, and each connect attempt drops the reference without
    ''' committing or rolling back.
    ''' </summary>
    Private _Trans As Object = Nothing

    ''' <summary>
    ''' Must be set before any other member runs, because every database call goes through
    ''' Application.NetObjects.Access; the constructor assigns it.
    ''' </summary>
    Public Property Application As clsApplication

    Public ReadOnly Property Connection As Object
        Get
            Return _Cnn
        End Get
    End Property

    Public ReadOnly Property Transaction As Object
        Get
            Return _Trans
        End Get
    End Property

    Public ReadOnly Property ConnectionString As String
        Get
            Return _ConnectionString
        End Get
    End Property

    Public ReadOnly Property IsReferenzDB As Boolean
        Get
            Return _IsReferenzDB
        End Get
    End Property

#Region " Tansaktionsmethoden "

    ''' <summary>
    ''' Does nothing without a connection or while a transaction is already open, so repeated calls
    ''' keep the first transaction instead of starting a second one.
    ''' </summary>
    Public Sub BeginTransaction()
        If _Cnn Is Nothing Then
            Exit Sub
        End If

        If _Trans IsNot Nothing Then
            Exit Sub
        End If

        _Trans = Application.NetObjects.Access.BeginTransaction(_Cnn)

    End Sub

    ''' <summary>
    ''' Acts only when both a connection and a transaction exist; clearing _Trans afterwards lets
    ''' BeginTransaction open a new one.
    ''' </summary>
    Public Sub RollbackTransaction()
        If _Cnn Is Nothing Then
            Exit Sub
        End If

        If _Trans Is Nothing Then
            Exit Sub
        End If

        Application.NetObjects.Access.Rollback(_Trans)

        _Trans = Nothing
    End Sub

    ''' <summary>
    ''' Works like RollbackTransaction: commits only when both a connection and a transaction exist,
    ''' then clears _Trans so a later BeginTransaction is not skipped.
    ''' </summary>
    Public Sub CommitTransaction()
        If _Cnn Is Nothing Then
            Exit Sub
        End If

        If _Trans Is Nothing Then
            Exit Sub
        End If

        Application.NetObjects.Access.Commit(_Trans)

        _Trans = Nothing

    End Sub

#End Region

#Region " DataBase-Handling "

    ''' <summary>
    ''' Connects to a named instance on the local machine; for example, on a machine called PC01 the
    ''' Data Source becomes PC01\MULTIBASECS. Returns False if no connection is obtained or the
    ''' marker table is missing. In the second case the connection stays in _Cnn and IsReferenzDB
    ''' stays False.
    ''' </summary>
    Public Function ConnectDataBaseStandard() As Boolean

        Dim strConnectionString As String = "Provider=SQLOLEDB.1;Password=<password>;User ID=MultiBaseCS_HomeUser;Initial Catalog=MultiBaseCS_Referenz;Data Source=" & _
                                            System.Environment.MachineName & "\MULTIBASECS"


        ' Resetting every field first means a failed attempt leaves Connection as Nothing and
        ' IsReferenzDB as False, so nothing from the previous database remains usable.
        _DataBasePath = ""
        _ConnectionString = ""
        _IsReferenzDB = False
        _Trans = Nothing
        If TypeOf _Cnn Is IDisposable Then
            DirectCast(_Cnn, IDisposable).Dispose()
        End If
        _Cnn = Nothing

        ' A Nothing result is the only way a failed connection is detected here.
        Dim cnnTemp As Object = Application.NetObjects.Access.ConnectDataBase_ConnectionString(strConnectionString)

        If cnnTemp Is Nothing Then
            Return False
        End If

        _Cnn = cnnTemp
        _ConnectionString = strConnectionString

        ' A table named MultiBaseCS_Referenz is the marker that this is a reference database;
        ' IsReferenzDB is set only past this check.
        If Not Application.NetObjects.Access.ExistTable(Connection, "MultiBaseCS_Referenz") Then
            Return False
        End If

        _IsReferenzDB = True

        ' Rows with a negative ID_Art_Old are removed on every successful connect. The existence
        ' check lets databases without this table still connect.
        If (Application.NetObjects.Access.ExistTable(Connection, "tblDeletedArten")) Then
            Application.NetObjects.Access.Execute(Connection, "DELETE FROM tblDeletedArten WHERE ID_Art_Old < 0")
        End If
        Return True

    End Function

    ''' <summary>
    ''' Accepts either a file path or a connection string. If a file exists at DataBasePath it is
    ''' opened as a file; otherwise the same text, including an empty string, is passed on as a
    ''' connection string. The argument ends up in _DataBasePath and ConnectionString stays empty;
    ''' the marker check and cleanup then match ConnectDataBaseStandard.
    ''' </summary>
    Public Function ConnectDataBase(ByVal DataBasePath As String) As Boolean

        _DataBasePath = ""
        _ConnectionString = ""
        _IsReferenzDB = False
        _Trans = Nothing
        If TypeOf _Cnn Is IDisposable Then
            DirectCast(_Cnn, IDisposable).Dispose()
        End If
        _Cnn = Nothing

        Dim cnnTemp As Object

        If System.IO.File.Exists(DataBasePath) Then
            cnnTemp = Application.NetObjects.Access.ConnectDataBase_File(DataBasePath)
        Else
            cnnTemp = Application.NetObjects.Access.ConnectDataBase_ConnectionString(DataBasePath)
        End If

        If cnnTemp Is Nothing Then
            Return False
        End If

        _Cnn = cnnTemp
        _DataBasePath = DataBasePath

        If Not Application.NetObjects.Access.ExistTable(Connection, "MultiBaseCS_Referenz") Then
            Return False
        End If

        _IsReferenzDB = True

        If (Application.NetObjects.Access.ExistTable(Connection, "tblDeletedArten")) Then
            Application.NetObjects.Access.Execute(Connection, "DELETE FROM tblDeletedArten WHERE ID_Art_Old < 0")
        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns False when there is no connection, and True when tblVersion is missing or the stored
    ''' version is lower than clsTables.TableVersion. For example, a stored 340 against a
    ''' TableVersion of 345 gives True; a stored 345 runs DoDatenpflege and gives False.
    ''' </summary>
    Public Function MustCheckDataBaseStructure() As Boolean

        Dim intVersion As Integer

        If Connection Is Nothing Then Return False

        If Not Application.NetObjects.Access.ExistTable(Connection, "tblVersion") Then
            Return True
        End If

        Dim oTables As New clsTables

        ' Only the row with ID=1 holds the version, and CheckDataBaseStructure writes that same
        ' row.
        intVersion = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Connection, "Version", "tblVersion", "ID=1"), 0)

        ' An equal or higher stored version counts as current, so the maintenance statements run
        ' on every such check, not only after an upgrade.
        If Not intVersion < oTables.TableVersion Then
            DoDatenpflege()
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Runs both on the current-version path of MustCheckDataBaseStructure and at the end of
    ''' CheckDataBaseStructure, so each statement only touches rows that still match its WHERE
    ''' clause. Repeating it changes nothing further. The first statement sets a null ID_TaxaStatus
    ''' to 0.
    ''' </summary>
    Private Sub DoDatenpflege()

        Application.NetObjects.Access.UpdateFieldValue(Connection, "tblArten", "ID_TaxaStatus", "0", "ID_TaxaStatus IS NULL", 5000, Transaction)
        ' The tblArtenTyp row with ID 999 is removed, and tblArten rows still using 999 are moved
        ' to type 140 with ID_TaxaStatus 2.
        Application.NetObjects.Access.Execute(Connection, "DELETE FROM tblArtenTyp WHERE ID_Artentyp=999")
        Application.NetObjects.Access.Execute(Connection, "UPDATE tblArten SET ID_Artentyp=140, ID_TaxaStatus=2 WHERE ID_Artentyp=999")

        ' CHAR(160) is the non-breaking space. In each of the three name columns it is replaced by
        ' an ordinary space, and Flag_Sync is reset to 0 only on the rows that contained it.
        Application.NetObjects.Access.Execute(Connection, "UPDATE tblArten SET Art_Wissenschaftlich = REPLACE(Art_Wissenschaftlich,CHAR(160),' '), Flag_Sync=0 WHERE Art_Wissenschaftlich LIKE ('%' + CHAR(160) +'%')")
        Application.NetObjects.Access.Execute(Connection, "UPDATE tblArten SET Art_Deutsch = REPLACE(Art_Deutsch,CHAR(160),' '), Flag_Sync=0 WHERE Art_Deutsch LIKE ('%' + CHAR(160) +'%')")
        Application.NetObjects.Access.Execute(Connection, "UPDATE tblArten SET Art_Subgenus = REPLACE(Art_Subgenus,CHAR(160),' '), Flag_Sync=0 WHERE Art_Subgenus LIKE ('%' + CHAR(160) +'%')")

    End Sub

    ''' <summary>
    ''' Runs the upgrade steps in a fixed order under one progress form, which each step resets for
    ''' its own work. Returns True only when every step succeeded and the version row was written.
    ''' </summary>
    Public Function CheckDataBaseStructure() As Boolean

        Dim oTables As New clsTables
        Dim oProgress As frmProgress = Nothing
        Dim IsNewDataBase As Boolean = False
        Dim OldTableVersion As Integer = 0

        ' A missing tblVersion marks the database as new. OldTableVersion then stays 0, so every
        ' deleted-object entry with a TableVersion above 0 applies, and CheckFieldIndexes skips
        ' its index lookups.
        If Not Application.NetObjects.Access.ExistTable(Connection, "tblVersion") Then
            IsNewDataBase = True
        Else
            OldTableVersion = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.ExecuteScalar(_Cnn, "SELECT Version FROM tblVersion WHERE ID=1"), 0)
        End If

        oProgress = New Standard.Components.Forms.frmProgress(False)

        With oProgress
            .MinValue = 0
            .MaxValue = 100
            .Value = 0
            .Increment = 1

            .InfoText = "Tabellenstruktur wird geprüft... Bitte warten..."

            .AllowCancel = False

            .Show(Application.System.MainWindow)

        End With

        ' Objects flagged BeforeTableStrukture are dropped before tables and fields are created,
        ' BeforeCheckIndexes ones before the index pass, and EndCheck ones last. Any failing step
        ' closes the form and returns before tblVersion is updated, so the stored version still
        ' reads as old.
        If Not CheckDataBaseDeletedObjects(oProgress, OldTableVersion, clsDeletedObject.eWorkTime.BeforeTableStrukture) Then oProgress.CloseProgress() : Return False
        If Not CheckTableStructure(oTables, oProgress) Then oProgress.CloseProgress() : Return False
        If Not CheckDataBaseDeletedObjects(oProgress, OldTableVersion, clsDeletedObject.eWorkTime.BeforeCheckIndexes) Then oProgress.CloseProgress() : Return False
        If Not CheckFieldIndexes(oTables, oProgress, IsNewDataBase) Then oProgress.CloseProgress() : Return False

        If Not CheckDataBaseDeletedObjects(oProgress, OldTableVersion, clsDeletedObject.eWorkTime.EndCheck) Then oProgress.CloseProgress() : Return False

        ' A one-time data change for databases coming from a version below 333, which includes new
        ' databases with OldTableVersion 0. FormatBoolean is given the connection to produce the
        ' True literal.
        If OldTableVersion < 333 Then
            Application.NetObjects.Access.Execute(Connection, "UPDATE tblArten SET Flag_DownloadQuery=" & Standard.Components.clsGlobalFunctions.FormatBoolean(True, Connection) & " WHERE ID_Gruppe=42 AND ID_Artentyp >= 140", Transaction)
        End If

        ' Inserts row ID=1 if it is absent and updates it otherwise, so after this step tblVersion
        ' holds clsTables.TableVersion in exactly that row.
        If Application.NetObjects.Access.DCount(Connection, "*", "tblVersion", "ID=1") = 0 Then
            Application.NetObjects.Access.Execute(Connection, "INSERT INTO tblVersion (ID,Version) VALUES (1," & oTables.TableVersion & ")")
        Else
            Application.NetObjects.Access.Execute(Connection, "UPDATE tblVersion SET Version=" & oTables.TableVersion & " WHERE ID=1")
        End If

        ' Runs after the version row is written, which matches the order
        ' MustCheckDataBaseStructure uses for a current database.
        DoDatenpflege()

        If oProgress IsNot Nothing Then
            oProgress.CloseProgress()
        End If
        oProgress = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Walks every table definition, checking only tables flagged IsReferenzDBTable plus
    ''' tblVersion. A missing table is created whole and its fields are not inspected. In an
    ''' existing table each missing field is created. Any create failure returns False at once,
    ''' leaving earlier tables already changed.
    ''' </summary>
    Private Function CheckTableStructure(ByVal oTables As clsTables, ByVal oProgress As frmProgress) As Boolean

        Dim blnNewTable As Boolean = False
        Dim oTable As clsTable
        Dim oFields As clsFields
        Dim oField As clsField
        Dim strDefaultValue As String = ""

        With oProgress
            .MinValue = 0
            ' The bar advances once per definition, including tables skipped below.
            .MaxValue = oTables.Count
            .InfoText = "Tabellenstruktur wird geprüft... Bitte warten..."
            .Value = 0
            .AllowCancel = False
        End With

        For intIndexTable As Integer = 0 To oTables.Count - 1

            If oProgress IsNot Nothing Then
                oProgress.PerformStep()
            End If
            System.Windows.Forms.Application.DoEvents()

            blnNewTable = False

            oTable = oTables.Table(intIndexTable)
            If oTable Is Nothing Then Continue For

            ' The empty branch lets tblVersion, compared trimmed and case-insensitively, go on to
            ' the checks even when it is not flagged as a reference table.
            If oTable.TableName.Trim.ToLower = "tblVersion".ToLower Then
            ElseIf Not oTable.IsReferenzDBTable Then
                Continue For
            End If

            If Not Application.NetObjects.Access.ExistTable(Connection, oTable.TableName) Then
                If Not CreateTable(oTable) Then
                    Return False
                End If
                blnNewTable = True
            End If

            If blnNewTable = False Then

                oFields = oTable.Fields

                For intIndexField As Integer = 0 To oFields.Count - 1

                    oField = oFields.Field(intIndexField)

                    If oField Is Nothing Then Continue For

                    If Not Application.NetObjects.Access.ExistField(Connection, oTable.TableName, oField.FieldName) Then

                        If Not CreateField(oTable, oField) Then
                            Return False
                        End If

                    Else

                        ' Only on SQL Server is an existing field's default value reapplied, and
                        ' only when the trimmed DefaultValue is not empty; fields on other DBMS
                        ' are left as they are.
                        Select Case Application.NetObjects.Access.DBMS(Connection)

                            Case eDBMS.eSQLServer, eDBMS.eSQLServer, eDBMS.eSQLServer

                                strDefaultValue = oField.DefaultValue.Trim

                                If strDefaultValue <> "" Then
                                    Application.NetObjects.Access.SetDefaultFieldValue(Connection, oTable.TableName, oField.FieldName, strDefaultValue)
                                End If
                            Case Else

                        End Select


                    End If
                Next

            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Called once per phase, and builds a fresh clsDeletedObjects list each time. It makes six
    ''' passes, one per type, in this order: triggers, triggers-then-split-functions, indexes,
    ''' stored procedures, fields, tables. Only table, field and index entries cause any change
    ''' here.
    ''' </summary>
    Private Function CheckDataBaseDeletedObjects(ByVal oProgress As frmProgress, ByVal OldTableVersion As Integer, ByVal WorkTime As clsDeletedObject.eWorkTime) As Boolean

        Dim oDeletedObjects As clsDeletedObjects
        Dim oDeletedObject As clsDeletedObject
        Dim oDeletedObjectType As clsDeletedObject.eType
        Dim strTest As String = ""

        oDeletedObjects = New clsDeletedObjects

        With oProgress
            .MinValue = 0
            ' Each entry of one of the six types steps the bar once before the WorkTime filter, so
            ' every phase moves the bar through the whole list.
            .MaxValue = oDeletedObjects.Count
            .Value = 0
            .Increment = 1
            .InfoText = "Gelöschte Objekte werden geprüft... Bitte warten..."
            .AllowCancel = False
        End With

        System.Windows.Forms.Application.DoEvents()

        For index As Integer = 1 To 6

            Select Case index
                Case 1 : oDeletedObjectType = clsDeletedObject.eType.Trigger
                Case 2 : oDeletedObjectType = clsDeletedObject.eType.TriggerThenSplittFunction
                Case 3 : oDeletedObjectType = clsDeletedObject.eType.Index
                Case 4 : oDeletedObjectType = clsDeletedObject.eType.StoredProcedure
                Case 5 : oDeletedObjectType = clsDeletedObject.eType.Field
                Case 6 : oDeletedObjectType = clsDeletedObject.eType.Table
            End Select

            For intIndex As Integer = 0 To oDeletedObjects.Count - 1

                oDeletedObject = oDeletedObjects.DeletedObject(intIndex)
                If oDeletedObject Is Nothing Then Continue For

                If Not (oDeletedObject.Type = oDeletedObjectType) Then Continue For

                If oProgress IsNot Nothing Then
                    oProgress.PerformStep()
                End If
                System.Windows.Forms.Application.DoEvents()

                If Not (oDeletedObject.WorkTime = WorkTime) Then Continue For

                ' An entry applies when the database's old version is lower than the entry's
                ' TableVersion, or on every check when that TableVersion is 0. For example, an
                ' entry at 340 applies to old version 339 but not to 340.
                If (OldTableVersion < oDeletedObject.TableVersion) Or (oDeletedObject.TableVersion = 0) Then

                    Select Case oDeletedObject.Type

                        Case clsDeletedObject.eType.Table

                            ' An entry with DBMS eUnbekannt applies to any DBMS; otherwise it must
                            ' match the connected one.
                            If (oDeletedObject.DBMS = eDBMS.eUnbekannt) Or (oDeletedObject.DBMS = Application.NetObjects.Access.DBMS(_Cnn)) Then

                                If Application.NetObjects.Access.ExistTable(_Cnn, oDeletedObject.Name, _Trans) Then

                                    ' The foreign keys are dropped first, then the primary key,
                                    ' then the table. A failure at any of these stops the whole
                                    ' upgrade, whereas a failed field deletion below is ignored.
                                    If Not Application.NetObjects.Access.DeleteForeignKey(_Cnn, oDeletedObject.Name, 0, _Trans) Then
                                        Return False
                                    End If

                                    If Not Application.NetObjects.Access.DeletePrimaryKey(_Cnn, oDeletedObject.Name, 0, _Trans) Then
                                        Return False
                                    End If

                                    If Not Application.NetObjects.Access.DeleteTable(_Cnn, oDeletedObject.Name, 0, _Trans) Then
                                        Return False
                                    End If

                                End If

                            End If

                        Case clsDeletedObject.eType.Field

                            If (oDeletedObject.DBMS = eDBMS.eUnbekannt) Or (oDeletedObject.DBMS = Application.NetObjects.Access.DBMS(_Cnn)) Then

                                If Application.NetObjects.Access.ExistTable(_Cnn, oDeletedObject.TableName, _Trans) Then

                                    If Application.NetObjects.Access.ExistField(_Cnn, oDeletedObject.TableName, oDeletedObject.Name, _Trans) Then
                                        Application.NetObjects.Access.DeleteField(_Cnn, oDeletedObject.TableName, oDeletedObject.Name, 0, _Trans)
                                    End If

                                End If

                            End If
                        Case clsDeletedObject.eType.Index

                            If (oDeletedObject.DBMS = eDBMS.eUnbekannt) Or (oDeletedObject.DBMS = Application.NetObjects.Access.DBMS(_Cnn)) Then

                                Select Case Application.NetObjects.Access.DBMS(_Cnn)

                                    ' On Oracle the index is first looked up by table and field,
                                    ' and a non-empty result is the name to drop. If that finds
                                    ' nothing, the name generated by GetIndexName, upper-cased, is
                                    ' tried.
                                    Case eDBMS.eOracle, eDBMS.eOracle, eDBMS.eOracle

                                        strTest = Application.NetObjects.Access.ExistIndex(_Cnn, oDeletedObject.TableName, oDeletedObject.Name, 0, _Trans, False)

                                        If Not (strTest.Trim = "") Then
                                            Application.NetObjects.Access.DeleteIndex(_Cnn, oDeletedObject.TableName, strTest, 0, _Trans)
                                        Else
                                            strTest = NORNERIO.MultiBaseCS.Tables.clsFunctions.GetIndexName(oDeletedObject.TableName, oDeletedObject.Name).Trim.ToUpper
                                            If Application.NetObjects.Access.ExistIndexByName(_Cnn, oDeletedObject.TableName, strTest, 0, _Trans) Then
                                                Application.NetObjects.Access.DeleteIndex(_Cnn, oDeletedObject.TableName, strTest, 0, _Trans)
                                            End If
                                        End If

                                    ' On PostgreSQL only the generated, upper-cased index name is
                                    ' tried.
                                    Case eDBMS.ePostGreSQL

                                        strTest = NORNERIO.MultiBaseCS.Tables.clsFunctions.GetIndexName(oDeletedObject.TableName, oDeletedObject.Name).Trim.ToUpper
                                        If Application.NetObjects.Access.ExistIndexByName(_Cnn, oDeletedObject.TableName, strTest, 0, _Trans) Then
                                            Application.NetObjects.Access.DeleteIndex(_Cnn, oDeletedObject.TableName, strTest, 0, _Trans)
                                        End If

                                    ' Other DBMS first try the lookup by field, then treat the
                                    ' entry's Name itself as the index name.
                                    Case Else

                                        strTest = Application.NetObjects.Access.ExistIndex(_Cnn, oDeletedObject.TableName, oDeletedObject.Name, 0, _Trans, False)

                                        If Not (strTest.Trim = "") Then
                                            Application.NetObjects.Access.DeleteIndex(_Cnn, oDeletedObject.TableName, strTest, 0, _Trans)
                                        Else

                                            If Application.NetObjects.Access.ExistIndexByName(_Cnn, oDeletedObject.TableName, oDeletedObject.Name, 0, _Trans) Then
                                                Application.NetObjects.Access.DeleteIndex(_Cnn, oDeletedObject.TableName, oDeletedObject.Name, 0, _Trans)
                                            End If

                                        End If

                                End Select

                            End If

                    End Select

                End If
            Next

        Next

        Return True

    End Function

    ''' <summary>
    ''' Creates a single-field index for each eligible field of every existing reference table that
    ''' lacks one. It skips Memo and LONGBINARY fields, excluded fields, missing fields, the key and
    ''' GUID fields, and fields named in the primary key definition. A failed CreateIndex returns
    ''' False at once.
    ''' </summary>
    Private Function CheckFieldIndexes(ByVal oTables As clsTables, ByVal oProgress As frmProgress, ByVal IsNewDataBase As Boolean) As Boolean

        Dim oTable As clsTable
        Dim oFields As clsFields
        Dim oField As clsField
        Dim blnCheckIndex As Boolean = True
        Dim strIndexName As String = ""
        Dim intFieldCounter As Integer = 0

        ' Sizes the progress bar by summing the field counts of reference tables.
        For intIndex As Integer = 0 To oTables.Count - 1
            If oTables.Table(intIndex).IsReferenzDBTable = False Then
                Continue For
            End If
            intFieldCounter += oTables.Table(intIndex).Fields.Count
        Next

        If oProgress IsNot Nothing Then
            With oProgress
                .MinValue = 0
                .MaxValue = intFieldCounter
                .Value = 0
                .InfoText = "Feld-Indizes werden geprüft und neu organisiert... Bitte warten..."
                .AllowCancel = False
            End With
        End If

        For intIndexTable As Integer = 0 To oTables.Count - 1

            oTable = oTables.Table(intIndexTable)
            If oTable Is Nothing Then Continue For

            If oTable.IsReferenzDBTable = False Then
                Continue For
            End If

            If Not Application.NetObjects.Access.ExistTable(Connection, oTable.TableName) Then Continue For

            oFields = oTable.Fields

            For intIndexField As Integer = 0 To oFields.Count - 1

                If oProgress IsNot Nothing Then
                    oProgress.PerformStep()
                End If
                System.Windows.Forms.Application.DoEvents()

                oField = oFields.Field(intIndexField)
                If oField Is Nothing Then Continue For

                If oField.FieldSQLType.ToLower = "#Memo#".ToLower Then Continue For

                If oField.FieldSQLType.ToLower = "#LONGBINARY#".ToLower Then Continue For

                If oField.ExcludeIndex Then Continue For

                Select Case Application.NetObjects.Access.DBMS(Connection)

                    ' Access and SQL Server Compact honour ExcludeIndexOnAccess, and Oracle
                    ' honours ExcludeIndexOnOracle; other DBMS check only ExcludeIndex.
                    Case eDBMS.eAccess, eDBMS.eAccess, eDBMS.eAccess, eDBMS.eSQLServerCompact
                        If oField.ExcludeIndexOnAccess Then Continue For

                    Case eDBMS.eOracle, eDBMS.eOracle, eDBMS.eOracle
                        If oField.ExcludeIndexOnOracle Then Continue For
                End Select

                If Not Application.NetObjects.Access.ExistField(Connection, oTable.TableName, oField.FieldName) Then
                    Continue For
                End If

                If oTable.KeyFieldName.Trim.ToLower = oField.FieldName.Trim.ToLower Then Continue For

                If oTable.GUIDFieldName.Trim.ToLower = oField.FieldName.Trim.ToLower Then Continue For

                ' The definition text is split into names. Only a field whose name matches
                ' one of them exactly is skipped.
                If (Array.IndexOf(System.Text.RegularExpressions.Regex.Split(oTable.PrimaryKeyDefinition.Trim.ToLower, "\W+"), oField.FieldName.Trim.ToLower) >= 0) Then
                    ' For example, a definition of ID_Art, ID_Gruppe splits into id_art and
                    ' id_gruppe, because \W+ does not treat the underscore as a separator. A field
                    ' ID_Gruppe is therefore skipped, but a field named Gruppe is not.
                    Continue For
                End If

                ' For a new database no lookup is made, so the name stays empty and every eligible
                ' field gets an index created.
                If IsNewDataBase Then
                    strIndexName = ""
                Else
                    strIndexName = Application.NetObjects.Access.ExistIndex(Connection, oTable.TableName, oField.FieldName, 0, Nothing)
                End If

                ' Dropping the index here makes the second lookup below come back empty, so
                ' CreateIndex builds it again.
                If (oField.IsDeleteIndexOnCheck) And (Not (strIndexName = "")) Then
                    Application.NetObjects.Access.DeleteIndex(Connection, oTable.TableName, strIndexName, 0, Nothing)
                End If

                ' The lookup is repeated because the previous step may have dropped the index.
                If IsNewDataBase Then
                    strIndexName = ""
                Else
                    strIndexName = Application.NetObjects.Access.ExistIndex(Connection, oTable.TableName, oField.FieldName, 0, Nothing)
                End If

                If strIndexName = "" Then

                    If Not CreateIndex(oTable, oField) Then
                        Return False
                    End If
                Else
                    ' An existing geometry index is kept, and on Oracle it is rebuilt instead of
                    ' being re-created.
                    If oField.FieldSQLType.Trim.ToLower = "#geometry#".ToLower Then
                        If Application.NetObjects.Access.DBMS(Connection) = eDBMS.eOracle Then
                            Application.NetObjects.Access.Execute(Connection, "ALTER INDEX " & strIndexName & " REBUILD")
                        End If
                    End If
                End If

            Next
        Next

        Return True

    End Function

    ''' <summary>
    ''' These three wrappers pass only the current Connection to the shared table functions, without
    ''' the transaction.
    ''' </summary>
    Private Function CreateTable(ByVal oTable As clsTable) As Boolean
        Return NORNERIO.MultiBaseCS.Tables.clsFunctions.CreateTable(oTable, Connection)
    End Function

    Private Function CreateField(ByVal oTable As clsTable, ByVal oField As clsField) As Boolean
        Return NORNERIO.MultiBaseCS.Tables.clsFunctions.CreateField(oTable, oField, Connection)
    End Function

    Private Function CreateIndex(ByVal oTable As clsTable, ByVal oField As clsField) As Boolean
        Return NORNERIO.MultiBaseCS.Tables.clsFunctions.CreateIndex(oTable, oField, Connection)
    End Function

#End Region

    ''' <summary>
    ''' Only stores the application object; no connection exists until one of the connect methods
    ''' succeeds.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
    End Sub


End Class
