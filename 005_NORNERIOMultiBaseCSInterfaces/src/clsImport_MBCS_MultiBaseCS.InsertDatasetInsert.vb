' Builds SQL INSERT statements from the rows of one DataTable and runs them against one target
' table, using the shared OLE DB connection and transaction. The column list is built once from
' the columns that both the DataTable and the target table know, minus an exclusion list, with
' GUID_Import, Flag_LastImport and Flag_Service added for some tables. Each row's value tuple is
' then built in the same column order. Class-level state carries over between calls: running
' maximum IDs per table, GUIDs already inserted, excluded GUIDs, home ring numbers, geometries for
' later update, counters and information messages. Rows run one by one or in batches, and queued
' Oracle CLOB updates are processed before and after the inserts.
#Region "Imports"

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports System.Data.OleDb
Imports System.Text

#End Region

Partial Public Class clsImport_MBCS_MultiBaseCS


#Region "Insert"

    ''' <summary>
    ''' Returns True when all rows were handled or the table is empty, and False when the user
    ''' cancels during progress steps. Any exception is logged and rethrown wrapped in a new
    ''' exception. UseMultiInsert batches rows into few statements. DeleteExistingRows only affects
    ''' tblDetails, tblDatenAnzahl and tblGeometrieDetails.
    ''' </summary>
    Private Function InsertDataset_Insert(ByVal oTable As clsTables.eTables, ByVal oDataTable As DataTable, ByVal UseMultiInsert As Boolean, ByVal UseProgressSteps As Boolean, ByVal DeleteExistingRows As Boolean) As Boolean
        Dim sIDValue As String = ""
        Dim sCaptionValue As String = ""
        Dim sSQL As New StringBuilder
        Dim sValues As New StringBuilder
        Dim sCommand As New StringBuilder
        Dim rowIndex As Integer = 0
        Dim sDateServiceUpload As String
        Dim dValue As Date
        Dim Icounter As Integer = 0
        Dim IDValue As Integer = 0
        Dim byWKB() As Byte
        Dim oGeom As NetTopologySuite.Geometries.Geometry
        Dim sWKB As String
        Dim iMaxDauer As Integer = 180
        Dim iRows As Integer
        Dim sCommandText As String = ""
        Dim sValue As String
        Dim lstFieldExclude As New List(Of String)
        Dim CB_GUID_Daten As New List(Of String)
        Dim sZentrale As String
        Dim sRingserie As String
        Dim sRingnummer As String
        Dim dtDatum As Date? = Nothing
        Dim dblxWGS84 As Double
        Dim dblyWGS84 As Double
        ' Reset for every row. Set when any bounding box corner of a tblGeometrie row is not a
        ' number or is above 200, which makes all four bounding box columns NULL.
        Dim BoolZahlOutOfBBoxValue As Boolean

        Dim sTest As String = ""

        Try

            ' Returns before any shared state is touched, so an empty table neither clears
            ' _GUIDs_Inserted nor seeds _MaxIDs.
            If oDataTable.Rows.Count = 0 Then
                Return True
            End If

            If Application.Database.CommandTimeOut > iMaxDauer Then iMaxDauer = Application.Database.CommandTimeOut

            ' Entries are lower case because they are compared with trimmed, lower-cased column
            ' names. Listed columns are left out of both the column list and the value tuples.
            ' GUID_Import, Flag_LastImport and Flag_Service are appended again further down with
            ' values set by the import.
            lstFieldExclude.Add("Date_Service_Upload".ToLower)
            lstFieldExclude.Add("Date_Service_Download".ToLower)
            lstFieldExclude.Add("Flag_Service".ToLower)
            lstFieldExclude.Add("UpdateRef".ToLower)
            lstFieldExclude.Add("Flag_DownloadQuery".ToLower)
            lstFieldExclude.Add("Flag_Export".ToLower)
            lstFieldExclude.Add("GUID_Import".ToLower)
            lstFieldExclude.Add("Flag_LastImport".ToLower)
            lstFieldExclude.Add("Flag_Filter".ToLower)

            ' The set of inserted GUIDs survives between calls only while _GUIDs_Inserted_Table
            ' matches oTable. A call for a different table starts with an empty set, so duplicate
            ' detection across calls works per table.
            If _GUIDs_Inserted_Table <> oTable Then
                _GUIDs_Inserted.Clear()
            End If

            ' Formatted once in the database's date syntax and reused for every Date_Insert value,
            ' so all rows of this call share one insert time.
            sDateServiceUpload = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now(), Application.Database.OLEDBConnection, False)

            ' The maximum is read from the database only the first time a table is seen. Later
            ' calls continue from the cached number. For example, if DMax returns 57, the first
            ' row gets 58 and the next gets 59. Tables with a blank IDFieldName get no entry, so
            ' IDValue stays 0 for their rows.
            If Not _MaxIDs.ContainsKey(oTable) Then
                Dim tTable = New clsTable(oTable)
                If tTable.IDFieldName.Trim() <> "" Then
                    IDValue = CInt(Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, tTable.IDFieldName, tTable.TableName, "", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False))
                    _MaxIDs.Add(oTable, IDValue)
                End If
            End If

            ' For the three detail tables, the incoming rows replace all existing rows of the same
            ' parent. The distinct parent keys are collected and every existing row with one of
            ' those keys is deleted in a single statement before anything is inserted.
            If DeleteExistingRows Then

                Select Case oTable
                    Case clsTables.eTables.tblDetails
                        For Each oRow As DataRow In oDataTable.Rows
                            ' FormatGUID returns the GUID as a literal in the syntax of the
                            ' connected database. Duplicates are removed on this formatted text,
                            ' so each key appears once in the IN list.
                            sTest = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_Daten"), "").ToString, Application.Database.OLEDBConnection, ",", True)
                            If Not CB_GUID_Daten.Contains(sTest) Then
                                CB_GUID_Daten.Add(sTest)
                            End If
                        Next
                        sValues.Clear()
                        For Each row In CB_GUID_Daten
                            If sValues.Length > 0 Then
                                sValues.Append(",")
                            End If
                            sValues.Append(row)
                        Next
                        ' Runs inside the same transaction as the inserts that follow.
                        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Daten IN (" & sValues.ToString & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                        sValues.Clear()
                    Case clsTables.eTables.tblDatenAnzahl
                        For Each oRow As DataRow In oDataTable.Rows
                            sTest = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_Daten"), "").ToString, Application.Database.OLEDBConnection, ",", True)
                            If Not CB_GUID_Daten.Contains(sTest) Then
                                CB_GUID_Daten.Add(sTest)
                            End If
                        Next
                        sValues.Clear()
                        For Each row In CB_GUID_Daten
                            If sValues.Length > 0 Then
                                sValues.Append(",")
                            End If
                            sValues.Append(row)
                        Next
                        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDatenAnzahl WHERE GUID_Daten IN (" & sValues.ToString & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                        sValues.Clear()
                    Case clsTables.eTables.tblGeometrieDetails
                        For Each oRow As DataRow In oDataTable.Rows
                            ' tblGeometrieDetails groups its rows by GUID_Ort instead of
                            ' GUID_Daten.
                            sTest = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow("GUID_Ort"), "").ToString, Application.Database.OLEDBConnection, ",", True)
                            If Not CB_GUID_Daten.Contains(sTest) Then
                                CB_GUID_Daten.Add(sTest)
                            End If
                        Next
                        ' sValues is still empty here because nothing has been appended to it
                        ' since it was created.
                        For Each row In CB_GUID_Daten
                            If sValues.Length > 0 Then
                                sValues.Append(",")
                            End If
                            sValues.Append(row)
                        Next
                        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrieDetails WHERE GUID_Ort IN (" & sValues.ToString & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                        sValues.Clear()
                End Select
            End If

            ' Upper-case names of the memo columns. On Oracle, these drive both the row locator at
            ' 297 and the CLOB overflow handling at 647.
            Dim MemoFieldsID = Me(oTable).MemoFields_Upper

            rowIndex = 0

            ' Oracle batches use the INSERT ALL form, so the shared prefix is the "INTO table
            ' (columns) VALUES" part that is repeated for each row. Other systems use one INSERT
            ' with comma-separated tuples. The batch limit is set here. A flush happens when the
            ' counter goes above the limit, so a batch holds 101 rows on Oracle and 301 otherwise.
            If UseMultiInsert Then
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        sSQL.Append("INTO " & Me(oTable).TableName & " (")
                        _MultiImportRows = 100
                    Case Else
                        sSQL.Append("INSERT INTO " & Me(oTable).TableName & " (")
                        _MultiImportRows = 300
                End Select
            Else
                sSQL.Append("INSERT INTO " & Me(oTable).TableName & " (")
            End If

            'Spaltennamen an SQL anhängen
            For Each oColumn As DataColumn In oDataTable.Columns
                ' Every filter in this loop must match the filters in the values loop at 467, or
                ' the values would no longer line up with their columns.
                If Not Me(oTable).Fields.Contains(oColumn.ColumnName) Then
                    Continue For
                End If

                If lstFieldExclude.Contains(oColumn.ColumnName.Trim.ToLower) Then
                    Continue For
                End If

                ' WKB never becomes a column because the geometry is collected into _Orte_Update
                ' instead. Flag_Beringung and Anzahl are dropped for tblDaten.
                Select Case oColumn.ColumnName.Trim.ToLower
                    Case "WKB".ToLower

                        Continue For

                    Case "Flag_Beringung".ToLower, "Anzahl".ToLower

                        Select Case oTable
                            Case clsTables.eTables.tblDaten
                                Continue For
                            Case clsTables.eTables.tblDaten
                                Continue For
                        End Select

                End Select

                ' rowIndex counts the column names written so far. It is used only to decide
                ' whether a comma goes before the next name.
                rowIndex += 1

                If rowIndex = 1 Then
                    sSQL.Append(oColumn.ColumnName)
                Else
                    sSQL.Append("," & oColumn.ColumnName)
                End If

            Next

            'GUID_Import
            Select Case oTable
                ' GUID_Import comes after the data columns for these tables. The value loop
                ' appends the import GUID in the same position for the same list of tables.
                Case clsTables.eTables.tblDaten,
                    clsTables.eTables.tblDaten,
                    clsTables.eTables.tblGeometrie,
                    clsTables.eTables.tblAtlas,
                    clsTables.eTables.tblBeobachter,
                    clsTables.eTables.tblHerkunft,
                    clsTables.eTables.tblAufnahme,
                    clsTables.eTables.tblFFHBewertung,
                    clsTables.eTables.tblFFHLRTBewertung,
                    clsTables.eTables.tblSammlung

                    rowIndex += 1

                    If rowIndex = 1 Then
                        sSQL.Append("GUID_Import")
                    Else
                        sSQL.Append(",GUID_Import")
                    End If

            End Select

            'Flag_LastImport
            Select Case oTable
                ' Flag_LastImport and then Flag_Service follow for tblDaten. Their values are
                ' appended in this order at 689 and 699.
                Case clsTables.eTables.tblDaten
                    rowIndex += 1

                    If rowIndex = 1 Then
                        sSQL.Append("Flag_LastImport")
                    Else
                        sSQL.Append(",Flag_LastImport")
                    End If
            End Select

            'Flag_Service
            Select Case oTable
                Case clsTables.eTables.tblDaten
                    rowIndex += 1

                    If rowIndex = 1 Then
                        sSQL.Append("Flag_Service")
                    Else
                        sSQL.Append(",Flag_Service")
                    End If
            End Select

            ' The prefix ends with "VALUES " so that each row's parenthesised tuple can be
            ' appended directly.
            sSQL.Append(") VALUES ")

            ' Called once before the row loop and again after every INSERT has run. Updates queued
            ' by OracleUpdateCLOB_Add during the loop are therefore processed only after their
            ' rows have been inserted.
            Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)

            ' Empty when the table has no key type. It then selects neither the duplicate check
            ' nor the Oracle row locator.
            Dim sKeyFieldDataType = ""
            If Me(oTable).KeyFieldDataType IsNot Nothing Then
                sKeyFieldDataType = Me(oTable).KeyFieldDataType.Name
            End If

            'DataRows durchlaufen
            For Each oRow As DataRow In oDataTable.Rows

                BoolZahlOutOfBBoxValue = False

                ' Progress and cancellation are checked before each row. On cancellation the
                ' function returns False without flushing, so rows collected in sCommand but not
                ' yet executed are not inserted, while batches already executed stay in the
                ' transaction.
                If UseProgressSteps Then
                    Call PerformProgressStep()
                    If WorkState = clsEnums.eImportState.CancelQuestioned Then
                        WorkState = clsEnums.eImportState.NoImport
                        RaiseEvent WorkCanceled()
                        Return False
                    End If
                End If

                ' The ID is incremented before any skip check, so a row skipped later still uses a
                ' number. With a cached maximum of 57, a skipped row takes 58 and the next
                ' inserted row gets 59.
                If _MaxIDs.ContainsKey(oTable) Then
                    _MaxIDs(oTable) = _MaxIDs(oTable) + 1
                    IDValue = _MaxIDs(oTable)
                End If

                'Duplikate verhindern
                Select Case sKeyFieldDataType.ToLower
                    ' For GUID-keyed tables, each normalized GUID is recorded. A GUID seen earlier
                    ' in this call, or in an earlier call for the same table, skips the row. The
                    ' GUID is recorded before the add-in checks, so a row those checks skip still
                    ' counts as seen.
                    Case "guid".ToLower
                        sValue = FormatGUID_Std(oRow(Me(oTable).GUIDFieldName).ToString)
                        If _GUIDs_Inserted.Contains(sValue) Then
                            Continue For
                        Else
                            _GUIDs_Inserted.Add(sValue)
                        End If
                End Select

                'IDField ermitteln
                sIDValue = ""
                If Me(oTable).KeyFieldDataType IsNot Nothing Then
                    Select Case Me(oTable).KeyFieldDataType.Name.Trim.ToLower
                        Case "GUID".ToLower
                            sIDValue = FormatGUID_Std(NZ(oRow(Me(oTable).GUIDFieldName), "").ToString)
                        Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower
                            sIDValue = NZ(oRow(Me(oTable).KeyFieldName), "").ToString
                    End Select
                End If


                'CaptionField ermitteln
                sCaptionValue = ""

                If Me(oTable).CaptionFieldName.Trim <> "" Then
                    sCaptionValue = NZ(oRow(Me(oTable).CaptionFieldName), "").ToString
                End If

                'Werte für WHERE übergeben:
                'ODBC-Driver bei Oracle funktioniert nicht!!!
                If Application.Database.DBMS = Enums.eDBMS.eOracle Then
                    If MemoFieldsID.Count > 0 Then
                        Select Case sKeyFieldDataType.ToLower
                            Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower
                                sCommandText = Me(oTable).KeyFieldName & "=" & CStr(IDValue)
                            Case "guid".ToLower
                                sCommandText = Me(oTable).GUIDFieldName & "=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow(Me(oTable).GUIDFieldName).ToString, Application.Database.OLEDBConnection, ",", True)
                        End Select
                    End If
                End If

                sValues.Clear()

                ' Called before any value of the row is read, so every GUID it replaces reaches
                ' both the existence checks and the statement.
                Call Functions.ReplaceImportGUIDs(oTable, oRow, _GUIDs_Replace, False)

                'Ist es Beringung
                Select Case oTable
                    Case clsTables.eTables.tblDaten, clsTables.eTables.tblDaten
                        ' A null ID_AddIn becomes 0 and matches neither add-in case, so such rows
                        ' pass without checks.
                        Select Case CType(CInt(NZ(oRow("ID_AddIn"), 0)), eAddInType)
                            Case eAddInType.BatBase
                                If NZ(oRow("Ringnummer"), "").ToString.Trim <> "" Then

                                    ' The normalized ring number is written back to the row only
                                    ' when it is non-blank. The existence checks and the inserted
                                    ' value then both use it.
                                    sRingnummer = GetBatBaseRingnummer(CStr(oRow("Ringnummer")))
                                    If sRingnummer.Trim <> "" Then
                                        oRow("Ringnummer") = sRingnummer
                                    End If

                                    ' ID_Fundtyp 540 goes to the check for an existing Beringung,
                                    ' and every other value goes to ExistOtherBeobachtung. A row
                                    ' found to exist has its GUID_Daten added to
                                    ' _GUIDs_Temp_Exclude, is counted, gets a message, and is
                                    ' skipped before any value or info item is produced.
                                    Select Case NZ(oRow("ID_Fundtyp"), 0)
                                        Case 540
                                            If GetBatBaseExistsBerigung(CStr(oRow("Ringnummer"))) Then
                                                _GUIDs_Temp_Exclude.Add(NZ(oRow("GUID_Daten"), "").ToString)
                                                _Counter_BatBase_Exists_Beringungen += 1
                                                _Informations.Add("Beringung bereits vorhanden, wird nicht importiert (Ringnummer: " & oRow("Ringnummer") & ", GUID_Daten: " & FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString) & ")")
                                                Continue For
                                            End If
                                        Case Else


                                            If BatBaseFunctions.ExistOtherBeobachtung(CStr(NZ(oRow("Ringnummer"), "")), CDate(NZ(oRow("Datum"), "")), NZ(oRow("GUID_Ort"), "").ToString, NZ(oRow("GUID_Beobachter"), "").ToString, CInt(NZ(oRow("ID_Art"), 0)), CInt(NZ(oRow("ID_Fundtyp"), 0)), NZ(oRow("GUID_Daten"), "").ToString) Then
                                                _GUIDs_Temp_Exclude.Add(NZ(oRow("GUID_Daten"), "").ToString)
                                                _Counter_BatBase_Exists_Wiederfunde += 1
                                                ' "Leer" stands in the message when Datum is not a
                                                ' date. Otherwise the date is shown as dd.MM.yyyy.
                                                sValue = "Leer"
                                                If IsDate(NZ(oRow("Datum"), "")) Then
                                                    sValue = CDate(NZ(oRow("Datum"), "")).ToString("dd.MM.yyyy")
                                                End If
                                                _Informations.Add("Wiederfund bereits vorhanden, wird nicht importiert (Ringnummer: " & oRow("Ringnummer") & ", Datum: " & sValue & ", GUID_Daten: " & FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString) & ")")
                                                Continue For
                                            End If
                                    End Select

                                End If
                            Case eAddInType.BirdBase

                                ' BirdBase identifies a ring by the trimmed triple Zentrale,
                                ' Ringserie and Ringnummer, and all of its checks receive that
                                ' triple.
                                sZentrale = NZ(oRow("Zentrale"), "").ToString.Trim
                                sRingserie = NZ(oRow("Ringserie"), "").ToString.Trim
                                sRingnummer = NZ(oRow("Ringnummer"), "").ToString.Trim
                                dtDatum = DBValueToNullableDate(oRow("Datum"), False)
                                dblxWGS84 = DBValueToDouble(oRow("xWGS84"))
                                dblyWGS84 = DBValueToDouble(oRow("yWGS84"))

                                Select Case NZ(oRow("ID_Fundtyp"), 0)
                                    Case 540
                                        ' If no Beringung exists and the Zentrale is the home one,
                                        ' the triple is remembered once under an upper-cased key.
                                        ' For example, Zentrale "abc", Ringserie "x" and
                                        ' Ringnummer "12" give the key "ABC X 12".
                                        If BirdBaseFunctions.ExistBeringung(sZentrale, sRingserie, sRingnummer) Then
                                            _GUIDs_Temp_Exclude.Add(NZ(oRow("GUID_Daten"), "").ToString)
                                            _Counter_BirdBase_Exists_Beringungen += 1
                                            _Informations.Add("Beringung bereits vorhanden, wird nicht importiert (Ringnummer: " & sZentrale & " " & sRingserie & " " & sRingnummer & ", GUID_Daten: " & FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString) & ")")
                                            Continue For
                                        Else
                                            If Application.NetObjects.BirdBaseZentralen.ZentraleByCode(sZentrale).IsHomeZentrale Then
                                                sValue = sZentrale & " " & sRingserie & " " & sRingnummer
                                                If Not _BirdBase_Home_Ringnummern_Beringung.ContainsKey(sValue.Trim.ToUpper) Then
                                                    Dim oRingnummer = New udtRingnummer
                                                    oRingnummer.Zentrale = sZentrale
                                                    oRingnummer.Ringserie = sRingserie
                                                    oRingnummer.Ringnummer = sRingnummer
                                                    _BirdBase_Home_Ringnummern_Beringung.Add(sValue.Trim.ToUpper, oRingnummer)
                                                End If
                                            End If
                                        End If
                                    Case Else
                                        ' A non-blank result from GetAktenzeichenBeobachtung,
                                        ' which is called with the date, the WGS84 coordinates,
                                        ' the observer, the find type and the tolerance
                                        ' 0.0083333333333, counts as an existing find and skips
                                        ' the row.
                                        If BirdBaseFunctions.GetAktenzeichenBeobachtung(sZentrale, sRingserie, sRingnummer, dtDatum, dblxWGS84, dblyWGS84, NZ(oRow("GUID_Beobachter"), "").ToString, CType(CInt(NZ(oRow("ID_Fundtyp"), 0)), eFundTyp), 0.0083333333333).Trim <> "" Then
                                            _GUIDs_Temp_Exclude.Add(NZ(oRow("GUID_Daten"), "").ToString)
                                            _Counter_BirdBase_Exists_Wiederfunde += 1
                                            sValue = "Leer"
                                            If IsDate(NZ(oRow("Datum"), "")) Then
                                                sValue = CDate(NZ(oRow("Datum"), "")).ToString("dd.MM.yyyy")
                                            End If
                                            _Informations.Add("Wiederfund bereits vorhanden, wird nicht importiert (Ringnummer: " & sZentrale & " " & sRingserie & " " & sRingnummer & ", Datum: " & sValue & ", GUID_Daten: " & FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString) & ")")
                                            Continue For
                                        End If
                                End Select
                        End Select
                    ' For ID_AliasTyp 524 or 525, both the main triple and the alias triple are
                    ' registered as home ring numbers when all three parts are non-blank and the
                    ' Zentrale is the home one. Rows are never skipped in this branch.
                    Case clsTables.eTables.tblRingnummerAlias
                        Select Case NZ(oRow("ID_AliasTyp"), 0)
                            Case 524, 525
                                sZentrale = NZ(oRow("Zentrale"), "").ToString.Trim
                                sRingserie = NZ(oRow("Ringserie"), "").ToString.Trim
                                sRingnummer = NZ(oRow("Ringnummer"), "").ToString.Trim
                                If sZentrale.Trim <> "" AndAlso sRingserie.Trim <> "" AndAlso sRingnummer.Trim <> "" Then
                                    If Application.NetObjects.BirdBaseZentralen.ZentraleByCode(sZentrale).IsHomeZentrale Then
                                        sValue = sZentrale & " " & sRingserie & " " & sRingnummer
                                        If Not _BirdBase_Home_Ringnummern_Beringung.ContainsKey(sValue.Trim.ToUpper) Then
                                            Dim oRingnummer = New udtRingnummer
                                            oRingnummer.Zentrale = sZentrale
                                            oRingnummer.Ringserie = sRingserie
                                            oRingnummer.Ringnummer = sRingnummer
                                            _BirdBase_Home_Ringnummern_Beringung.Add(sValue.Trim.ToUpper, oRingnummer)
                                        End If
                                    End If
                                End If
                                sZentrale = NZ(oRow("Alias_Zentrale"), "").ToString.Trim
                                sRingserie = NZ(oRow("Alias_Ringserie"), "").ToString.Trim
                                sRingnummer = NZ(oRow("Alias_Ringnummer"), "").ToString.Trim
                                If sZentrale.Trim <> "" AndAlso sRingserie.Trim <> "" AndAlso sRingnummer.Trim <> "" Then
                                    If Application.NetObjects.BirdBaseZentralen.ZentraleByCode(sZentrale).IsHomeZentrale Then
                                        sValue = sZentrale & " " & sRingserie & " " & sRingnummer
                                        If Not _BirdBase_Home_Ringnummern_Beringung.ContainsKey(sValue.Trim.ToUpper) Then
                                            Dim oRingnummer = New udtRingnummer
                                            oRingnummer.Zentrale = sZentrale
                                            oRingnummer.Ringserie = sRingserie
                                            oRingnummer.Ringnummer = sRingnummer
                                            _BirdBase_Home_Ringnummern_Beringung.Add(sValue.Trim.ToUpper, oRingnummer)
                                        End If
                                    End If
                                End If
                        End Select

                    ' The four corners are checked in order, and once one fails the rest are not
                    ' checked. A blank value (from NULL) or a non-number sets the flag, as does
                    ' any value above 200 after CDbl_DE parsing. For example, xMaxBBox "250" sets
                    ' it, so all four columns are written as NULL at 568.
                    Case clsTables.eTables.tblGeometrie
                        sValue = CStr(NZ(oRow("xMinBBox"), ""))
                        If Not BoolZahlOutOfBBoxValue Then
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
                                BoolZahlOutOfBBoxValue = True
                            Else
                                If CDbl_DE(sValue) > 200 Then
                                    BoolZahlOutOfBBoxValue = True
                                End If
                            End If
                        End If
                        sValue = CStr(NZ(oRow("yMinBBox"), ""))
                        If Not BoolZahlOutOfBBoxValue Then
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
                                BoolZahlOutOfBBoxValue = True
                            Else
                                If CDbl_DE(sValue) > 200 Then
                                    BoolZahlOutOfBBoxValue = True
                                End If
                            End If
                        End If
                        sValue = CStr(NZ(oRow("xMaxBBox"), ""))
                        If Not BoolZahlOutOfBBoxValue Then
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
                                BoolZahlOutOfBBoxValue = True
                            Else
                                If CDbl_DE(sValue) > 200 Then
                                    BoolZahlOutOfBBoxValue = True
                                End If
                            End If
                        End If
                        sValue = CStr(NZ(oRow("yMaxBBox"), ""))
                        If Not BoolZahlOutOfBBoxValue Then
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then
                                BoolZahlOutOfBBoxValue = True
                            Else
                                If CDbl_DE(sValue) > 200 Then
                                    BoolZahlOutOfBBoxValue = True
                                End If
                            End If
                        End If
                End Select

                ' "####" marks that no special value has been chosen yet. Such columns are
                ' formatted by data type at 605.
                For Each oColumn As DataColumn In oDataTable.Columns
                    sValue = "####"

                    If Not Me(oTable).Fields.Contains(oColumn.ColumnName) Then
                        Continue For
                    End If

                    If lstFieldExclude.Contains(oColumn.ColumnName.Trim.ToLower) Then
                        Continue For
                    End If

                    Select Case oColumn.ColumnName.Trim.ToLower
                        ' Matches the exclusion in the column loop at 169, so the tuple keeps the
                        ' same number of entries as the column list.
                        Case "Flag_Beringung".ToLower, "Anzahl".ToLower
                            Select Case oTable
                                Case clsTables.eTables.tblDaten
                                    Continue For
                                Case clsTables.eTables.tblDaten
                                    Continue For
                            End Select

                        Case "Flag_LastImport".ToLower
                            sValue = "1"
                        ' Every row of this call gets the same timestamp formatted at 74.
                        Case "Date_Insert".ToLower
                            sValue = sDateServiceUpload
                        Case "Flag_Service".ToLower

                            sValue = "0"

                            If oTable = clsTables.eTables.tblDaten And Properties.SetFlagSyncToTrue Then
                                sValue = "1"
                            End If

                        ' Both validity flags are always inserted as 0, whatever value the row
                        ' carries.
                        Case "Flag_DataValid".ToLower
                            sValue = "0"
                        Case "Flag_KorrekturDataValid".ToLower
                            sValue = "0"
                        ' The WKB column is never written to the statement, for any table. For
                        ' tblGeometrie, the geometry is built from the row and stored in
                        ' _Orte_Update under the normalized GUID_Ort, and the first entry for a
                        ' key is kept. Rows with an empty GUID, a null WKB, a key already present
                        ' or no geometry add nothing.
                        Case "WKB".ToLower

                            Select Case oTable
                                Case clsTables.eTables.tblGeometrie

                                    sWKB = FormatGUID_Std(NZ(oRow("GUID_Ort"), "").ToString)

                                    If GUID_Empty(sWKB) Then
                                        Continue For
                                    End If

                                    If oRow(oColumn.ColumnName) Is System.DBNull.Value Then
                                        Continue For
                                    End If

                                    If _Orte_Update.ContainsKey(sWKB) Then
                                        Continue For
                                    End If

                                    byWKB = CType(oRow(oColumn.ColumnName), Byte())
                                    oGeom = Functions.GetGeometryFromGeometryDataRow(oRow)
                                    If oGeom Is Nothing Then
                                        Continue For
                                    End If
                                    _Orte_Update.Add(sWKB, oGeom)

                            End Select
                            Continue For
                    End Select

                    'ID_Value in Beziehungen eintragen
                    Select Case oTable
                        Case clsTables.eTables.tblAtlas
                            If oColumn.ColumnName.Trim.ToLower = "ID_Atlas".Trim.ToLower Then
                                sValue = CStr(IDValue)
                            End If
                        Case clsTables.eTables.tblRegionen
                            If oColumn.ColumnName.Trim.ToLower = "ID_Region".Trim.ToLower Then
                                sValue = CStr(IDValue)
                            End If
                        Case clsTables.eTables.tblSammlung
                            If oColumn.ColumnName.Trim.ToLower = "ID_Sammlung".Trim.ToLower Then
                                sValue = CStr(IDValue)
                            End If
                        Case clsTables.eTables.tblHerkunft
                            If oColumn.ColumnName.Trim.ToLower = "ID_Herkunft".Trim.ToLower Then
                                sValue = CStr(IDValue)
                            End If
                        Case clsTables.eTables.tblBeobachter
                            If oColumn.ColumnName.Trim.ToLower = "ID_Beobachter".Trim.ToLower Then
                                sValue = CStr(IDValue)
                            End If
                        Case clsTables.eTables.tblGeometrie
                            Select Case oColumn.ColumnName.Trim.ToLower
                                Case "ID_Ort".ToLower
                                    sValue = CStr(IDValue)
                                Case "ID_Verwendung".ToLower
                                    ' With DisableNewOrte, ID_Verwendung -1 becomes -2 and any
                                    ' other value becomes -3. Without it, the sentinel stays and
                                    ' the incoming value is formatted by type.
                                    If Properties.DisableNewOrte Then
                                        Select Case NZ(oRow("ID_Verwendung"), 0)
                                            Case -1
                                                sValue = (-2).ToString
                                            Case Else
                                                sValue = (-3).ToString
                                        End Select
                                    End If
                                Case "xMinBBox".ToLower, "yMinBBox".ToLower, "xMaxBBox".ToLower, "yMaxBBox".ToLower
                                    If BoolZahlOutOfBBoxValue Then
                                        sValue = "NULL"
                                    Else
                                        ' The comma is replaced by a point so that a decimal comma
                                        ' cannot split the value into two SQL values.
                                        sValue = NZ(oRow(oColumn.ColumnName), "").ToString.Replace(",", ".")
                                    End If
                            End Select
                        Case clsTables.eTables.tblDaten
                            If oColumn.ColumnName.Trim.ToLower = "ID_Daten".Trim.ToLower Then
                                sValue = CStr(IDValue)
                            End If
                        Case clsTables.eTables.tblAufnahme
                            If oColumn.ColumnName.Trim.ToLower = "ID_Aufnahme".Trim.ToLower Then
                                sValue = CStr(IDValue)
                            End If
                        Case clsTables.eTables.tblMonitoringDaten
                            If oColumn.ColumnName.Trim.ToLower = "ID_MonitoringDaten".Trim.ToLower Then
                                sValue = CStr(IDValue)
                            End If
                        Case clsTables.eTables.tblFFHBewertung
                            If oColumn.ColumnName.Trim.ToLower = "ID_Bewertung".Trim.ToLower Then
                                sValue = CStr(IDValue)
                            End If
                        Case clsTables.eTables.tblFFHLRTBewertung
                            If oColumn.ColumnName.Trim.ToLower = "ID_Bewertung".Trim.ToLower Then
                                sValue = CStr(IDValue)
                            End If
                        Case clsTables.eTables.tblLiteratur
                            If oColumn.ColumnName.Trim.ToLower = "ID_Literatur".Trim.ToLower Then
                                sValue = CStr(IDValue)
                            End If
                        ' set aside: eTables declares no Mapping (table of another version): Case clsTables.eTables.Mapping
                            ' If oColumn.ColumnName.Trim.ToLower = "ID_Mapping".Trim.ToLower Then
                                ' sValue = CStr(IDValue)
                            ' End If
                    End Select

                    If sValue = "####" Then
                        Select Case oColumn.DataType.Name.ToLower
                            ' Dates are written in the database's literal syntax, and DBNull
                            ' becomes NULL.
                            Case "Date".ToLower, "DateTime".ToLower, "Time".ToLower
                                If Not oRow(oColumn.ColumnName) Is System.DBNull.Value Then
                                    dValue = CDate(oRow(oColumn.ColumnName))
                                    sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(dValue, Application.Database.OLEDBConnection, False)
                                Else
                                    sValue = "NULL"
                                End If
                            Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower
                                ' DBNull turns into an empty string here and therefore into NULL.
                                ' Replacing the comma keeps a culture-dependent decimal separator
                                ' out of the value list.
                                sValue = oRow(oColumn.ColumnName).ToString.Replace(",", ".")
                                If sValue.Trim = "" Then
                                    sValue = "NULL"
                                End If
                            Case "Double".ToLower, "Single".ToLower, "Decimal".ToLower, "Numeric".ToLower
                                sValue = oRow(oColumn.ColumnName).ToString.Replace(",", ".")
                                If sValue.Trim = "" Then
                                    sValue = "NULL"
                                End If
                            ' A value that contains the GUID literal tested here is blanked. A
                            ' blank GUID_User is then filled with the current user's GUID, and any
                            ' GUID still blank after formatting is written as NULL.
                            Case "guid".ToLower
                                sValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow(oColumn.ColumnName).ToString, ""))
                                If sValue.Contains("00000000-0000-0000-0000-000000000000") Then
                                    sValue = ""
                                End If
                                Select Case oColumn.ColumnName.Trim.ToLower
                                    Case "GUID_User".ToLower
                                        If sValue.Trim = "" Then
                                            sValue = Application.User.GUID_User
                                        End If
                                End Select
                                sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sValue, Application.Database.OLEDBConnection, ",", True)
                                If sValue.Trim = "" Then
                                    sValue = "NULL"
                                End If
                            Case "Boolean".ToLower
                                ' DBNull becomes 0 and so False, which is then written in the
                                ' database's boolean syntax.
                                sValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(CBool(NZ(oRow(oColumn.ColumnName), 0)), Application.Database.OLEDBConnection))
                            Case Else

                                ' Other types are formatted by FormatValue, which receives the
                                ' DBMS and whether the column is a Unicode field. NUL characters
                                ' are then removed from the formatted text.
                                sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oRow(oColumn.ColumnName).ToString, True, False, "", Application.Database.DBMS, Tables.clsFunctions.IsUnicodeField(Me(oTable).TableName, oColumn.ColumnName), False, False)
                                sValue = sValue.Replace(ChrW(0), "")

                                Select Case Application.Database.DBMS
                                    Case Enums.eDBMS.eOracle
                                        ' On Oracle, a memo text longer than 4000 characters is
                                        ' inserted as an empty string and the full text is queued
                                        ' with the row locator from 297. For example, a
                                        ' 5000-character text is written as '' and filled in by
                                        ' OracleUpdateCLOB_DoWork at 779.
                                        If MemoFieldsID.Contains(oColumn.ColumnName.ToUpper) Then
                                            If sValue.Length > 4000 Then
                                                sValue = "''"
                                                Application.NetObjects.Functions.OracleUpdateCLOB_Add(Me(oTable).TableName, oColumn.ColumnName, oRow(oColumn.ColumnName).ToString, sCommandText)
                                            End If
                                        End If
                                End Select

                        End Select
                    End If

                    ' A comma is added only when the tuple already has content, which keeps the
                    ' values in step with the column names.
                    If sValues.ToString.Trim = "" Then
                        sValues.Append(sValue)
                    Else
                        sValues.Append("," & sValue)
                    End If

                Next

                ' The import GUID goes at the same position and for the same list of tables as the
                ' GUID_Import name in the column list.
                Select Case oTable
                    Case clsTables.eTables.tblDaten,
                        clsTables.eTables.tblDaten,
                        clsTables.eTables.tblGeometrie,
                        clsTables.eTables.tblAtlas,
                        clsTables.eTables.tblBeobachter,
                        clsTables.eTables.tblHerkunft,
                        clsTables.eTables.tblAufnahme,
                        clsTables.eTables.tblFFHBewertung,
                        clsTables.eTables.tblFFHLRTBewertung,
                        clsTables.eTables.tblSammlung

                        If sValues.ToString.Trim = "" Then
                            sValues.Append(FormatGUID(GUID_Import, Application.Database.OLEDBConnection, ",", True))
                        Else
                            sValues.Append("," & FormatGUID(GUID_Import, Application.Database.OLEDBConnection, ",", True))
                        End If

                End Select

                'Flag_LastImport
                Select Case oTable
                    ' Flag_LastImport is always 1. Flag_Service below is 1 or 0 depending on
                    ' SetFlagSyncToTrue, in the same order as the column names at 215 and 227.
                    Case clsTables.eTables.tblDaten
                        If sValues.ToString.Trim = "" Then
                            sValues.Append("1")
                        Else
                            sValues.Append(",1")
                        End If
                End Select

                'Flag_Service
                Select Case oTable
                    Case clsTables.eTables.tblDaten
                        If Properties.SetFlagSyncToTrue Then
                            If sValues.ToString.Trim = "" Then
                                sValues.Append("1")
                            Else
                                sValues.Append(",1")
                            End If
                        Else
                            If sValues.ToString.Trim = "" Then
                                sValues.Append("0")
                            Else
                                sValues.Append(",0")
                            End If
                        End If
                End Select

                ' Recorded only for rows that reach this point, so rows skipped as duplicates or
                ' existing finds get no Insert entry. The entry is made before the row's statement
                ' runs.
                Call InfoItems_Add(oTable, sIDValue, sCaptionValue, "Insert", "Datensatz neu hinzugefügt")

                ' Without multi-insert, each row runs as its own statement straight away.
                If Not UseMultiInsert Then

                    sCommand.Clear()
                    sCommand.Append(sSQL.ToString & "(" & sValues.ToString & ")")
                    Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sCommand.ToString, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)

                Else

                    ' On Oracle, each row adds a full "INTO ... VALUES (...)" fragment. Other
                    ' systems add a comma-separated tuple after the shared prefix.
                    Icounter += 1

                    Select Case Application.Database.DBMS

                        Case Enums.eDBMS.eOracle
                            sCommand.Append(sSQL.ToString & "(" & sValues.ToString & ") ")

                        Case Else

                            If Icounter > 1 Then
                                sCommand.Append(",")
                            End If
                            sCommand.Append("(" & sValues.ToString & ")")

                    End Select

                    ' With the counter reset after each flush, 250 Oracle rows are sent as 101
                    ' rows, then 101 rows, and the remaining 48 at 763.
                    If Icounter > _MultiImportRows Then

                        Dim sInsertText As String
                        Select Case Application.Database.DBMS
                            Case Enums.eDBMS.eOracle
                                ' Oracle's INSERT ALL needs a closing query, and SELECT 1 FROM
                                ' DUAL provides it.
                                sInsertText = "INSERT ALL " & sCommand.ToString & " SELECT 1 FROM DUAL"
                            Case Else
                                sInsertText = sSQL.ToString & sCommand.ToString
                        End Select

                        ' Batch statements get at least 150 seconds of timeout, even when
                        ' CommandTimeOut is lower.
                        iRows = Application.Database.CommandTimeOut
                        If iRows < 150 Then iRows = 150
                        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sInsertText, iRows, Application.Database.OLEDBTransaction, True)
                        Icounter = 0
                        sCommand.Clear()

                    End If

                End If

            Next

            ' Sends the rows left over after the last in-loop flush, using the plain
            ' CommandTimeOut without the 150-second minimum. With fewer rows than the batch limit,
            ' this is the only statement that runs.
            If UseMultiInsert AndAlso Icounter > 0 Then

                Dim sInsertText As String
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        sInsertText = "INSERT ALL " & sCommand.ToString & " SELECT 1 FROM DUAL"
                    Case Else
                        sInsertText = sSQL.ToString & sCommand.ToString
                End Select

                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sInsertText, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                Icounter = 0
                sCommand.Clear()

            End If

            Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)

            Return True

        Catch ex As Exception
            ' The null-conditional calls keep logging from throwing when ImportErrors or
            ' Application is Nothing. The rethrown exception keeps the original one as its
            ' InnerException.
            ImportErrors?.Add(New clsLogItem(0, "InsertDataset_Insert", "", ex.Message, 0, True))
            Application?.AddErrorLog(ex.Message, cRegistryName, "clsImport_MBCS_MultiBaseCS", "InsertDataset_Insert", 0, 0, "", False)
            Throw New Exception("Das Einfügen von Daten in die Datenbank war nicht erfolgreich.", ex)

        End Try

    End Function

#End Region

End Class
