' Copies the rows of one table's DataSet into the export target that ExportType selects: a
' writable SQL Server Compact result set for MBCE and MBCEX, CopyDataToStorage for ONLINE, or
' CopyDataToXML for XML. A Select on the table enum picks a branch. Branches for keyed tables
' derive a new ID per row from the class indexer and SetMaxID. The link and detail tables and the
' Case Else branch pass no key, and Case Else takes the table name from clsTable. While copying,
' GUIDs of referenced master data are added to class-level collections such as GUIDs_Beobachter,
' mostly gated by MasterData_OnlyUsed properties. Each row checks for cancel and work errors,
' counts, steps progress and periodically yields to the message loop; SendDataRowsToServer follows
' each loop, and gathered intermediate GUIDs go to InsertFileParents.
#Region "Imports"

Imports System.Data.SqlServerCe
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Data.Odbc

Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Assistents

Imports Microsoft.Win32

Imports NORNERIO.Standard.GIS.MapTools

#End Region

#Region "Hilfkassen"

#End Region

Partial Friend Class clsExport_MBCS_MultiBaseCS

#Region "Functions: Datensätze"

    ''' <summary>
    ''' Returns True when the branch for Table ran to its end without _HasWorkError set. Returns
    ''' False when a cancel request is seen or a work error stops the loop. Any exception is wrapped
    ''' and rethrown rather than returned. Only the first table of oDataset is read, so a DataSet
    ''' without tables fails on Tables(0) and ends in the Catch. Neither ByRef argument is
    ''' reassigned in this method. PerformProgressSteps only decides whether processed rows call
    ''' _Progress.PerformStep.
    ''' </summary>
    Private Function CopyDataset_Ex(ByRef oDataset As DataSet, _
                                    ByRef Table As clsTables.eTables, _
                                    ByVal PerformProgressSteps As Boolean) As Boolean
        '09.12.2008


#Region "Dim"

        ' Scratch value reused for every GUID column read in every branch; it is overwritten
        ' before each check, so its content after one block carries no meaning for the next.
        Dim sTemp_GUID As String
        ' Writable result set on the target table, opened once per call and only for the MBCE and
        ' MBCEX export types. It stays Nothing for ONLINE and XML, and the Finally block closes
        ' and disposes it on whichever path leaves the method.
        Dim oResultSet As SqlCeResultSet = Nothing
        ' Holds the record created from oResultSet for the current row; it is replaced at the
        ' start of each row and handed to CopyData together with that same result set, so it only
        ' has meaning within one MBCE or MBCEX row.
        Dim oUpdatableRecord As SqlCeUpdatableRecord = Nothing

        ' Local list of GUIDs gathered from tblDaten, tblGeometrie, tblGeometrieTimeLine and
        ' tblGeometrieJournal rows. After a loop without work error, a non-empty list is passed to
        ' InsertFileParents and then cleared. Being local, nothing collected here carries over to
        ' another call.
        Dim GUIDs_Zwischenergebnisse As New List(Of String)
        '28.06.2008

        Dim sTemp_ID_Table As String
        ' Key value for the current row in branches that generate keys; it stays 0 for the link
        ' and detail tables and the Case Else branch, which pass 0 and an empty key column name to
        ' the copy calls instead.
        Dim new_ID_Table As Integer = 0
        ' Target table name for the shared branch of link and detail tables, set from the enum
        ' before the result set is opened and reused as the XML table name for every row.
        Dim sTable_Temp As String = ""
        ' Only assigned in the Case Else branch, where the clsTable built from the enum supplies
        ' the TableName used both for the result set and for the XML output.
        Dim oTABLE As clsTable
        ' Per-row extra values handed to CopyData. It is cleared at the start of every row.
        ' Without that Clear, Dictionary.Add would throw ArgumentException when the tblGeometrie
        ' branch adds the id_verwendung key for a second row.
        Dim htSpecial As New Dictionary(Of String, String)
        ' Result of the most recent copy call; Counter_Add is only called when it is True, so rows
        ' whose copy reports False are still processed, stepped and checked but not counted.
        Dim bProceed As Boolean = False

        ' Counts processed rows for the message-loop pause. It is local and starts at 0 on each
        ' call, so the first pause comes on the 101st row that reaches the counter. Later pauses
        ' come after each further 101 rows following the reset.
        Dim _Warten As Integer = 0


#End Region

        ' Storage.ClearDataset runs inside the Try before any branch, so its exceptions are also
        ' wrapped by the Catch. The Finally block runs on every exit, including the Return False
        ' of a cancel request and the rethrow of a wrapped exception.
        Try

            '-------------------
            Storage.ClearDataset(Table)
            '-------------------

            '-----------------------
            'Spezielle Reihenfolge
            Select Case Table

                ' tblDaten and tblTrash share one loop and both use ID_Daten as key column. The
                ' inner Select statements pick the target table name, the indexer entry and, for
                ' tblDaten only, the GUID collection.
                Case clsTables.eTables.tblDaten, clsTables.eTables.tblTrash


                    ' A result set is opened only for MBCE and MBCEX. Every later CreateRecord and
                    ' CopyData call sits under the same ExportType cases, so for ONLINE and XML
                    ' the Nothing result set is never dereferenced.
                    Select Case Table
                        Case clsTables.eTables.tblDaten

                            '---------------------------------
                            'Schreiblock auf Zielordner einrichten
                            '    - Anmeldung der Datei am OLE DB Verbundanbieter
                            '    - ResultSet einrichten
                            '---------------------------------

                            Select Case ExportType
                                Case eExportType.MBCE, eExportType.MBCEX
                                    ' The result set returned for the target table serves every
                                    ' row of the loop below and is not closed before Finally, so
                                    ' all rows of this call are written through one open result
                                    ' set.
                                    oResultSet = ResultSet_Target_Table_MBCE("tblDaten")

                            End Select

                        ' tblTrash gets its own result set on the tblTrash target; it is opened
                        ' before the loop, so a failure to open it lands in the Catch before any
                        ' row is read.
                        Case clsTables.eTables.tblTrash

                            '---------------------------------
                            'Schreiblock auf Zielordner einrichten
                            '    - Anmeldung der Datei am OLE DB Verbundanbieter
                            '    - ResultSet einrichten
                            '---------------------------------

                            Select Case ExportType
                                Case eExportType.MBCE, eExportType.MBCEX
                                    oResultSet = ResultSet_Target_Table_MBCE("tblTrash")

                            End Select

                    End Select

                    'Schleife für die aktuell Tabelle
                    '---------------------------------------------
                    For Each oDataRow As DataRow In oDataset.Tables(0).Rows

                        'Neues Datenelement:
                        '-----------------------------------
                        Select Case Table


                            ' The new key is the value the class's default indexer returns for
                            ' table tblDaten and column ID_Daten, plus one, read again for every
                            ' row. For example, a returned 41 gives 42, which SetMaxID receives
                            ' with the table name before the row is copied with that key.
                            Case clsTables.eTables.tblDaten

                                '26.06.2008
                                new_ID_Table = Me("tblDaten", "ID_Daten") + 1
                                ' SetMaxID runs before the cancel check further down, so on a
                                ' cancel it has already been called for a row that is then not
                                ' copied.
                                SetMaxID(new_ID_Table, "tblDaten")


                                ' In MBCE and MBCEX a fresh updatable record is created from the
                                ' open result set for each row; ONLINE and XML create nothing at
                                ' this point and write through their own copy calls.
                                Select Case ExportType
                                    Case eExportType.MBCE, eExportType.MBCEX

                                        '-----------------------------------
                                        'Neuen Datensatz erzeugen.
                                        '--------------------------------------
                                        oUpdatableRecord = oResultSet.CreateRecord()
                                        '---------------------------------------

                                End Select

                            ' The indexer is asked with table name tblTrash, so the key is derived
                            ' per table name even though the column is also called ID_Daten, as in
                            ' tblDaten.
                            Case clsTables.eTables.tblTrash

                                '26.06.2008
                                new_ID_Table = Me("tblTrash", "ID_Daten") + 1
                                SetMaxID(new_ID_Table, "tblTrash")


                                Select Case ExportType
                                    Case eExportType.MBCE, eExportType.MBCEX

                                        '-----------------------------------
                                        'Neuen Datensatz erzeugen.
                                        '--------------------------------------
                                        oUpdatableRecord = oResultSet.CreateRecord()
                                        '---------------------------------------


                                End Select


                        End Select

                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '---------------------------------------

                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then
                            ' On a cancel request, StopExport is called with True, the work state
                            ' is set back to NoWork and WorkCanceled is raised, in that order. In
                            ' MBCE mode the record just created for this row is left unused.
                            StopExport(True)
                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()

                            ' Returning here skips SendDataRowsToServer for this table and skips
                            ' InsertFileParents for GUIDs gathered so far in this call; only the
                            ' Finally block still runs and closes the result set.
                            Return False

                        End If

                        '-------------------------------
                        'Daten verwalten
                        '--------------------------------------------
                        Select Case Table
                            ' GUID collection happens only for tblDaten; tblTrash rows are copied
                            ' without adding to any GUID list, and their GUID_Daten does not reach
                            ' GUIDs_Zwischenergebnisse.
                            Case clsTables.eTables.tblDaten

                                'Zwischenergebnis Cluster erstellen
                                '-------------------------------------------
                                sTemp_GUID = NZ(oDataRow("GUID_Daten"), "").ToString
                                ' A value that is empty or only whitespace after Trim is not
                                ' collected; when it is not blank, the untrimmed string is what
                                ' gets added to the list.
                                If Not sTemp_GUID.Trim = "" Then
                                    GUIDs_Zwischenergebnisse.Add(sTemp_GUID)
                                End If
                                '----------------------------------

                                'Anmeldung Arrays befüllen ...
                                '--------------------------------------
                                sTemp_GUID = NZ(oDataRow("GUID_Group"), "").ToString
                                If Not sTemp_GUID.Trim = "" Then
                                    ' GUID_Group is added to GUIDs_Aufnahme without testing any
                                    ' MasterData_OnlyUsed property, unlike the observer, atlas,
                                    ' origin, collection and place GUIDs below, and no Contains
                                    ' check is made before Add.
                                    GUIDs_Aufnahme.Add(sTemp_GUID)
                                End If

                                ' Observer GUIDs are collected only when
                                ' MasterData_OnlyUsed_Beobachter is True. GUID_Beobachter,
                                ' GUID_Bestimmer and GUID_GeprueftVon all go into the same
                                ' GUIDs_Beobachter collection, so one data row can add up to three
                                ' entries.
                                If Properties.MasterData_OnlyUsed_Beobachter = True Then
                                    sTemp_GUID = NZ(oDataRow("GUID_Beobachter"), "").ToString
                                    If Not sTemp_GUID.Trim = "" Then
                                        GUIDs_Beobachter.Add(sTemp_GUID)
                                    End If

                                    sTemp_GUID = NZ(oDataRow("GUID_Bestimmer"), "").ToString
                                    If Not sTemp_GUID.Trim = "" Then
                                        GUIDs_Beobachter.Add(sTemp_GUID)
                                    End If
                                    sTemp_GUID = NZ(oDataRow("GUID_GeprueftVon"), "").ToString
                                    If Not sTemp_GUID.Trim = "" Then
                                        GUIDs_Beobachter.Add(sTemp_GUID)
                                    End If

                                End If

                                ' Atlas GUIDs follow the same pattern: gated by
                                ' MasterData_OnlyUsed_Atlas and skipped when blank after trimming.
                                If Properties.MasterData_OnlyUsed_Atlas = True Then
                                    sTemp_GUID = NZ(oDataRow("GUID_Atlas"), "").ToString
                                    If Not sTemp_GUID.Trim = "" Then
                                        GUIDs_Atlas.Add(sTemp_GUID)
                                    End If
                                End If

                                ' GUID_Herkunft is collected only under
                                ' MasterData_OnlyUsed_Herkunft; the tblHerkunft branch itself adds
                                ' to GUIDs_OrteUndGebiete instead of this collection.
                                If Properties.MasterData_OnlyUsed_Herkunft = True Then
                                    sTemp_GUID = NZ(oDataRow("GUID_Herkunft"), "").ToString
                                    If Not sTemp_GUID.Trim = "" Then
                                        GUIDs_Herkunft.Add(sTemp_GUID)
                                    End If
                                End If

                                ' The property is tested without comparing to True here; for a
                                ' Boolean this gives the same result as the other checks.
                                If Properties.MasterData_OnlyUsed_Sammlung Then
                                    sTemp_GUID = NZ(oDataRow("GUID_Sammlung"), "").ToString
                                    If Not sTemp_GUID.Trim = "" Then
                                        GUIDs_Sammlung.Add(sTemp_GUID)
                                    End If
                                End If

                                ' GUID_Ort of a data row goes to GUIDs_OrteUndGebiete under the
                                ' place flag. tblAufnahme, both FFH rating tables and tblHerkunft
                                ' add their GUID_Ort to the same collection under the same flag.
                                If Properties.MasterData_OnlyUsed_OrteUndGebiete = True Then
                                    sTemp_GUID = NZ(oDataRow("GUID_Ort"), "").ToString
                                    If Not sTemp_GUID.Trim = "" Then
                                        GUIDs_OrteUndGebiete.Add(sTemp_GUID)
                                    End If
                                End If

                                '02.02.2010 IDs_Art - Array befüllen
                                '-----------------------------
                                If Not IDs_Art.Contains(CInt(NZ(oDataRow("ID_Art"), 0))) Then
                                    ' Unlike the GUID lists, IDs_Art is checked with Contains
                                    ' before Add, so each species ID appears once. It is collected
                                    ' for every tblDaten row regardless of any MasterData_OnlyUsed
                                    ' property. A value CInt cannot convert throws and ends in the
                                    ' Catch.
                                    IDs_Art.Add(CInt(NZ(oDataRow("ID_Art"), 0)))
                                End If

                                '-----------------------------

                        End Select
                        'Daten verwalten
                        '------------------------------


                        'Datensätze kopieren:
                        '----------------------------------------------
                        Select Case ExportType
                            ' CopyData gets the DataSet, the source row, the open result set, the
                            ' newly created record, the key column name and the new key; tblDaten
                            ' and tblTrash pass Nothing for special values.
                            Case eExportType.MBCE, eExportType.MBCEX


                                '12.06.2008
                                bProceed = CopyData(oDataset, oDataRow, oResultSet, oUpdatableRecord, "ID_Daten", new_ID_Table, Nothing)


                            ' The ONLINE path passes the enum itself rather than a table name, and
                            ' uses neither the result set nor the record.
                            Case eExportType.ONLINE


                                '13.06.2008
                                bProceed = CopyDataToStorage(oDataRow, Table, "ID_Daten", new_ID_Table, Nothing)


                            ' For XML the table name is chosen from the enum once more; key column
                            ' and new key are the same ones used by the other export types.
                            Case eExportType.XML

                                Select Case Table
                                    Case clsTables.eTables.tblDaten
                                        bProceed = CopyDataToXML(oDataRow, "tblDaten", "ID_Daten", new_ID_Table, Nothing)

                                    Case clsTables.eTables.tblTrash
                                        bProceed = CopyDataToXML(oDataRow, "tblTrash", "ID_Daten", new_ID_Table, Nothing)
                                End Select

                        End Select


                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------
                        If bProceed = True Then
                            ' Counter_Add counts one for each row of this table whose copy call
                            ' returned True.
                            Counter_Add(Table, 1)
                        End If
                        'Fortschritt:

                        If PerformProgressSteps = True Then
                            ' The progress bar moves once per row that reaches this point, only
                            ' when PerformProgressSteps is True and _Progress exists; rows ended
                            ' by a cancel never step.
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then
                            ' A work error ends the loop but not the branch: SendDataRowsToServer
                            ' below still runs for the rows handled so far, and the method then
                            ' returns False at the check after the Select.
                            Exit For
                        End If
                        '--------------------------

                        'Wenn viele Datensätze zu kopieren sind, sollen diese nicht auf einmal erstellt werden
                        '09.01.2008
                        _Warten += 1
                        ' With the counter starting at 0, rows 1 to 100 only increment it. On the
                        ' 101st row it reaches 101, is reset to 0, and DoEvents lets the Windows
                        ' Forms message loop handle pending messages, keeping the UI responsive
                        ' during long loops. A change to _WorkState made during that time would be
                        ' seen at the next row's cancel check.
                        If _Warten > 100 Then
                            _Warten = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If

                    Next

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)

                    '-------

                Case clsTables.eTables.tblAufnahme

                    '-------
                    Select Case ExportType
                        ' tblAufnahme has its own loop; besides its key ID_Aufnahme it only
                        ' collects observer and place GUIDs.
                        Case eExportType.MBCE, eExportType.MBCEX

                            oResultSet = ResultSet_Target_Table_MBCE("tblAufnahme")

                    End Select


                    'Pro Datensatz:
                    '-------------------------------------------
                    For Each oDataRow As DataRow In oDataset.Tables(0).Rows

                        'Neues Datenelement:
                        '-----------------------------------
                        '26.06.2008
                        new_ID_Table = Me("tblAufnahme", "ID_Aufnahme") + 1
                        ' Key derivation as in the data branch, with table tblAufnahme and column
                        ' ID_Aufnahme; a returned 9 gives 10 for this row.
                        SetMaxID(new_ID_Table, "tblAufnahme")


                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '---------------------------------------
                        Select Case ExportType
                            Case eExportType.MBCE, eExportType.MBCEX


                                '-----------------------------------
                                'Neuen Datensatz erzeugen.
                                '--------------------------------------
                                oUpdatableRecord = oResultSet.CreateRecord()
                                '---------------------------------------


                        End Select
                        '---------------------------------------

                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then
                            ' Here the order is key, record, cancel check, GUID collection, copy;
                            ' a cancel therefore leaves behind a SetMaxID call and a created
                            ' record for a row that is not copied.
                            StopExport(True)
                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()

                            Return False

                        End If
                        '07.02.2008

                        'Anmeldung Arrays befüllen
                        '--------------------------------------

                        If Properties.MasterData_OnlyUsed_Beobachter = True Then
                            ' Only the single GUID_Beobachter column is collected for this table,
                            ' not the determiner or checker columns used for tblDaten.
                            sTemp_GUID = NZ(oDataRow("GUID_Beobachter"), "").ToString
                            If Not sTemp_GUID.Trim = "" Then
                                GUIDs_Beobachter.Add(sTemp_GUID)
                            End If
                        End If

                        '07.07.2008
                        If Properties.MasterData_OnlyUsed_OrteUndGebiete = True Then
                            sTemp_GUID = NZ(oDataRow("GUID_Ort"), "").ToString
                            If Not sTemp_GUID.Trim = "" Then
                                GUIDs_OrteUndGebiete.Add(sTemp_GUID)
                            End If
                        End If

                        '--------------------------------------


                        'Datensätze kopieren:
                        '----------------------------------------------
                        Select Case ExportType
                            ' The key column passed is ID_Aufnahme, the same column used to derive
                            ' new_ID_Table, so the copy writes the derived key into it.
                            Case eExportType.MBCE, eExportType.MBCEX


                                '12.06.2008
                                bProceed = CopyData(oDataset, oDataRow, oResultSet, oUpdatableRecord, "ID_Aufnahme", new_ID_Table, Nothing)


                            Case eExportType.ONLINE


                                '13.06.2008
                                bProceed = CopyDataToStorage(oDataRow, Table, "ID_Aufnahme", new_ID_Table, Nothing)


                            Case eExportType.XML

                                ' XML output for this branch is written under the fixed name
                                ' tblAufnahme.
                                bProceed = CopyDataToXML(oDataRow, "tblAufnahme", "ID_Aufnahme", new_ID_Table, Nothing)

                        End Select


                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------
                        If bProceed = True Then
                            Counter_Add(Table, 1)
                        End If
                        'Fortschritt:

                        If PerformProgressSteps = True Then
                            ' Progress for tblAufnahme steps under the same condition as for the
                            ' data tables: the flag is set and a progress object exists.
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then
                            ' Exit For still leads to SendDataRowsToServer for this table before
                            ' the method returns False after the Select.
                            Exit For
                        End If
                        '--------------------------

                        'Wenn viele Datensätze zu kopieren sind, sollen diese nicht auf einmal erstellt werden
                        '09.01.2008
                        _Warten += 1
                        If _Warten > 100 Then
                            _Warten = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                        '07.02.2008

                    Next
                    '-------------------------------------------

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)
                    '-------

                Case clsTables.eTables.tblFFHBewertung


                    '-------
                    Select Case ExportType

                        Case eExportType.MBCE, eExportType.MBCEX


                            ' tblFFHBewertung is copied like tblAufnahme: its own key, observer
                            ' and place GUIDs, and no special values.
                            oResultSet = ResultSet_Target_Table_MBCE("tblFFHBewertung")
                    End Select


                    'Pro Datensatz:
                    '-------------------------------------------
                    For Each oDataRow As DataRow In oDataset.Tables(0).Rows

                        'Neues Datenelement:
                        '-----------------------------------
                        '26.06.2008
                        new_ID_Table = Me("tblFFHBewertung", "ID_Bewertung") + 1
                        ' Key taken from the indexer for tblFFHBewertung and column ID_Bewertung,
                        ' plus one.
                        SetMaxID(new_ID_Table, "tblFFHBewertung")


                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '---------------------------------------
                        Select Case ExportType

                            Case eExportType.MBCE, eExportType.MBCEX
                                '15.05.2008


                                '-----------------------------------
                                'Neuen Datensatz erzeugen.
                                '--------------------------------------
                                oUpdatableRecord = oResultSet.CreateRecord()
                                '---------------------------------------


                        End Select
                        '---------------------------------------

                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then

                            StopExport(True)

                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()
                            Return False

                        End If

                        '10.07.2006
                        'Anmeldung Arrays befüllen
                        '--------------------------------------

                        If Properties.MasterData_OnlyUsed_Beobachter = True Then
                            sTemp_GUID = NZ(oDataRow("GUID_Beobachter"), "").ToString
                            If Not sTemp_GUID.Trim = "" Then
                                GUIDs_Beobachter.Add(sTemp_GUID)
                            End If
                        End If

                        '07.07.2008
                        If Properties.MasterData_OnlyUsed_OrteUndGebiete = True Then
                            sTemp_GUID = NZ(oDataRow("GUID_Ort"), "").ToString
                            If Not sTemp_GUID.Trim = "" Then
                                GUIDs_OrteUndGebiete.Add(sTemp_GUID)
                            End If
                        End If


                        'Datensätze kopieren:
                        '----------------------------------------------
                        Select Case ExportType

                            Case eExportType.MBCE, eExportType.MBCEX

                                '12.06.2008
                                bProceed = CopyData(oDataset, oDataRow, oResultSet, oUpdatableRecord, "ID_Bewertung", new_ID_Table, Nothing)

                            Case eExportType.ONLINE


                                '13.06.2008
                                bProceed = CopyDataToStorage(oDataRow, Table, "ID_Bewertung", new_ID_Table, Nothing)


                            Case eExportType.XML


                                bProceed = CopyDataToXML(oDataRow, "tblFFHBewertung", "ID_Bewertung", new_ID_Table, Nothing)


                        End Select


                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------
                        If bProceed = True Then
                            ' Counted under the tblFFHBewertung enum value passed in Table.
                            Counter_Add(Table, 1)
                        End If
                        'Fortschritt:

                        If PerformProgressSteps = True Then
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then
                            Exit For
                        End If
                        '--------------------------

                        'Wenn viele Datensätze zu kopieren sind, sollen diese nicht auf einmal erstellt werden
                        '09.01.2008
                        _Warten += 1
                        If _Warten > 100 Then
                            _Warten = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                        '10.07.2006

                    Next
                    '-------------------------------------------

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)
                    '-------

                Case clsTables.eTables.tblFFHLRTBewertung


                    '-------
                    Select Case ExportType

                        Case eExportType.MBCE, eExportType.MBCEX


                            ' tblFFHLRTBewertung uses the same key column name ID_Bewertung as
                            ' tblFFHBewertung, but the indexer and SetMaxID get its own table
                            ' name, so each table's key is derived separately by name.
                            oResultSet = ResultSet_Target_Table_MBCE("tblFFHLRTBewertung")
                    End Select


                    'Pro Datensatz:
                    '-------------------------------------------
                    For Each oDataRow As DataRow In oDataset.Tables(0).Rows

                        'Neues Datenelement:
                        '-----------------------------------
                        '26.06.2008
                        new_ID_Table = Me("tblFFHLRTBewertung", "ID_Bewertung") + 1
                        SetMaxID(new_ID_Table, "tblFFHLRTBewertung")


                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '---------------------------------------
                        Select Case ExportType

                            Case eExportType.MBCE, eExportType.MBCEX
                                '15.05.2008


                                '-----------------------------------
                                'Neuen Datensatz erzeugen.
                                '--------------------------------------
                                oUpdatableRecord = oResultSet.CreateRecord()
                                '---------------------------------------


                        End Select
                        '---------------------------------------

                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then

                            StopExport(True)

                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()
                            Return False

                        End If

                        '10.07.2006
                        'Anmeldung Arrays befüllen
                        '--------------------------------------

                        If Properties.MasterData_OnlyUsed_Beobachter = True Then
                            sTemp_GUID = NZ(oDataRow("GUID_Beobachter"), "").ToString
                            If Not sTemp_GUID.Trim = "" Then
                                GUIDs_Beobachter.Add(sTemp_GUID)
                            End If
                        End If

                        '07.07.2008
                        If Properties.MasterData_OnlyUsed_OrteUndGebiete = True Then
                            sTemp_GUID = NZ(oDataRow("GUID_Ort"), "").ToString
                            If Not sTemp_GUID.Trim = "" Then
                                GUIDs_OrteUndGebiete.Add(sTemp_GUID)
                            End If
                        End If


                        'Datensätze kopieren:
                        '----------------------------------------------
                        Select Case ExportType

                            Case eExportType.MBCE, eExportType.MBCEX

                                '12.06.2008
                                bProceed = CopyData(oDataset, oDataRow, oResultSet, oUpdatableRecord, "ID_Bewertung", new_ID_Table, Nothing)

                            Case eExportType.ONLINE


                                '13.06.2008
                                bProceed = CopyDataToStorage(oDataRow, Table, "ID_Bewertung", new_ID_Table, Nothing)


                            Case eExportType.XML


                                bProceed = CopyDataToXML(oDataRow, "tblFFHLRTBewertung", "ID_Bewertung", new_ID_Table, Nothing)


                        End Select


                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------
                        If bProceed = True Then
                            Counter_Add(Table, 1)
                        End If
                        'Fortschritt:

                        If PerformProgressSteps = True Then
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then
                            Exit For
                        End If
                        '--------------------------

                        'Wenn viele Datensätze zu kopieren sind, sollen diese nicht auf einmal erstellt werden
                        '09.01.2008
                        _Warten += 1
                        If _Warten > 100 Then
                            _Warten = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                        '10.07.2006

                    Next
                    '-------------------------------------------

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)
                    '-------

                Case clsTables.eTables.tblGeometrie


                    '-------
                    Select Case ExportType

                        Case eExportType.MBCE, eExportType.MBCEX

                            ' tblGeometrie is the only branch that fills htSpecial; it also adds
                            ' each row's GUID_Ort to the local intermediate list and collects four
                            ' person GUIDs.
                            oResultSet = ResultSet_Target_Table_MBCE("tblGeometrie")
                    End Select


                    'Pro Datensatz:
                    '-------------------------------------------
                    For Each oDataRow As DataRow In oDataset.Tables(0).Rows

                        'Neues Datenelement:
                        '-----------------------------------
                        '26.06.2008
                        new_ID_Table = Me("tblGeometrie", "ID_Ort") + 1
                        ' Key from the indexer for tblGeometrie and column ID_Ort; a returned 120
                        ' gives 121, which is also the value CopyData writes into ID_Ort.
                        SetMaxID(new_ID_Table, "tblGeometrie")


                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '---------------------------------------
                        Select Case ExportType

                            Case eExportType.MBCE, eExportType.MBCEX

                                '15.05.2008


                                '-----------------------------------
                                'Neuen Datensatz erzeugen.
                                '--------------------------------------
                                oUpdatableRecord = oResultSet.CreateRecord()
                                '---------------------------------------


                        End Select
                        '---------------------------------------

                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then
                            StopExport(True)
                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()

                            Return False

                        End If

                        '29.08.2008
                        'GUID_Paket berücksichtigen!
                        sTemp_GUID = NZ(oDataRow("GUID_Ort"), "").ToString
                        ' GUID_Ort of geometry rows is added to GUIDs_Zwischenergebnisse whatever
                        ' the MasterData_OnlyUsed properties say, so any geometry row with a
                        ' non-blank GUID leads to InsertFileParents after a successful loop.
                        If Not sTemp_GUID.Trim = "" Then
                            GUIDs_Zwischenergebnisse.Add(sTemp_GUID)
                        End If

                        '07.02.2008

                        'Anmeldung Arrays befüllen
                        '--------------------------------------

                        If Properties.MasterData_OnlyUsed_Beobachter = True Then
                            ' Under the observer flag, GUID_Betreuer, GUID_Paechter,
                            ' GUID_Eigentuemer and GUID_Bearbeiter are all added to
                            ' GUIDs_Beobachter, so one geometry row can add up to four entries.
                            sTemp_GUID = NZ(oDataRow("GUID_Betreuer"), "").ToString
                            If Not sTemp_GUID.Trim = "" Then
                                GUIDs_Beobachter.Add(sTemp_GUID)
                            End If


                            sTemp_GUID = NZ(oDataRow("GUID_Paechter"), "").ToString
                            If Not sTemp_GUID.Trim = "" Then
                                GUIDs_Beobachter.Add(sTemp_GUID)
                            End If


                            sTemp_GUID = NZ(oDataRow("GUID_Eigentuemer"), "").ToString
                            If Not sTemp_GUID.Trim = "" Then
                                GUIDs_Beobachter.Add(sTemp_GUID)
                            End If


                            sTemp_GUID = NZ(oDataRow("GUID_Bearbeiter"), "").ToString
                            If Not sTemp_GUID.Trim = "" Then
                                GUIDs_Beobachter.Add(sTemp_GUID)
                            End If

                        End If
                        '--------------------------------------

                        'id_verwendung (gleich behandeln wie ID_Verwendung)
                        '----------------------------------------------------
                        '06.02.2011

                        sTemp_ID_Table = NZ(oDataRow("ID_Verwendung"), 0).ToString
                        ' The value of ID_Verwendung, turned into a string, is stored under the
                        ' lower-case key id_verwendung; a row with ID_Verwendung 3 stores the text
                        ' 3. Add would throw on a duplicate key, which the Clear at the start of
                        ' each row prevents.
                        htSpecial.Add("id_verwendung", sTemp_ID_Table)



                        'Datensätze kopieren:
                        '----------------------------------------------
                        Select Case ExportType

                            ' Only the MBCE and MBCEX path passes htSpecial; ONLINE and XML
                            ' receive Nothing, so id_verwendung is not handed to those writers.
                            Case eExportType.MBCE, eExportType.MBCEX

                                '12.06.2008
                                bProceed = CopyData(oDataset, oDataRow, oResultSet, oUpdatableRecord, "ID_Ort", new_ID_Table, htSpecial)

                            Case eExportType.ONLINE


                                '13.06.2008
                                bProceed = CopyDataToStorage(oDataRow, Table, "ID_Ort", new_ID_Table, Nothing)


                            Case eExportType.XML


                                bProceed = CopyDataToXML(oDataRow, "tblGeometrie", "ID_Ort", new_ID_Table, Nothing)


                        End Select


                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------
                        If bProceed = True Then
                            ' A geometry row is counted only after the copy that received
                            ' htSpecial reported success.
                            Counter_Add(Table, 1)
                        End If
                        'Fortschritt:

                        If PerformProgressSteps = True Then
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then
                            Exit For
                        End If
                        '--------------------------

                        'Wenn viele Datensätze zu kopieren sind, sollen diese nicht auf einmal erstellt werden
                        '09.01.2008
                        _Warten += 1
                        If _Warten > 100 Then
                            _Warten = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                        '07.02.2008

                    Next
                    '-------------------------------------------

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)
                    '-------


                Case clsTables.eTables.tblGeometrieDetails, _
                      clsTables.eTables.tblGeometrieRegionMapping, _
                     clsTables.eTables.tblGeometrieOrtstypen, _
                     clsTables.eTables.tblLockStatus, _
                     clsTables.eTables.tblBeobachterMapping, clsTables.eTables.tblBeobachterLizenzen, _
                     clsTables.eTables.tblGeometrieShapeData, clsTables.eTables.tblGeometrieTimeLine, clsTables.eTables.tblAufnahmeDetails, clsTables.eTables.tblDetails, clsTables.eTables.tblDatenZusatz, clsTables.eTables.tblNestVerweise, _
                     clsTables.eTables.tblFiles, clsTables.eTables.tblLiteraturMapping, clsTables.eTables.tblFilesMapping, clsTables.eTables.tblKorrekturInformationen, _
                     clsTables.eTables.tblRinge, clsTables.eTables.tblRingnummerAlias, clsTables.eTables.tblRingnummerHistory, clsTables.eTables.tblRingausgabe, clsTables.eTables.tblRingserien, _
                     clsTables.eTables.tblDatenAnzahl, clsTables.eTables.tblMonitoringDaten, clsTables.eTables.tblGeometrieJournal


                    ' Every table listed in this Case maps to a name spelled exactly as its enum
                    ' member; the name is fixed before the loop and used for both the result set
                    ' and the XML output.
                    Select Case Table
                        Case clsTables.eTables.tblAufnahmeDetails : sTable_Temp = "tblAufnahmeDetails"

                        Case clsTables.eTables.tblDetails : sTable_Temp = "tblDetails"


                        Case clsTables.eTables.tblDatenAnzahl : sTable_Temp = "tblDatenAnzahl"

                        Case clsTables.eTables.tblDatenZusatz : sTable_Temp = "tblDatenZusatz"

                        Case clsTables.eTables.tblMonitoringDaten : sTable_Temp = "tblMonitoringDaten"

                        Case clsTables.eTables.tblLiteraturMapping : sTable_Temp = "tblLiteraturMapping"


                        Case clsTables.eTables.tblGeometrieDetails : sTable_Temp = "tblGeometrieDetails"

                        Case clsTables.eTables.tblGeometrieOrtstypen : sTable_Temp = "tblGeometrieOrtstypen"

                        Case clsTables.eTables.tblGeometrieShapeData : sTable_Temp = "tblGeometrieShapeData"

                        Case clsTables.eTables.tblGeometrieTimeLine : sTable_Temp = "tblGeometrieTimeLine"
                        Case clsTables.eTables.tblGeometrieJournal : sTable_Temp = "tblGeometrieJournal"

                        Case clsTables.eTables.tblLockStatus : sTable_Temp = "tblLockStatus"

                        Case clsTables.eTables.tblRingnummerHistory : sTable_Temp = "tblRingnummerHistory"


                        Case clsTables.eTables.tblRingausgabe : sTable_Temp = "tblRingausgabe"

                        Case clsTables.eTables.tblRinge : sTable_Temp = "tblRinge"

                        Case clsTables.eTables.tblRingserien : sTable_Temp = "tblRingserien"


                        Case clsTables.eTables.tblBeobachterLizenzen : sTable_Temp = "tblBeobachterLizenzen"

                        Case clsTables.eTables.tblBeobachterMapping : sTable_Temp = "tblBeobachterMapping"


                        Case clsTables.eTables.tblGeometrieRegionMapping : sTable_Temp = "tblGeometrieRegionMapping"

                        Case clsTables.eTables.tblKorrekturInformationen : sTable_Temp = "tblKorrekturInformationen"

                        Case clsTables.eTables.tblNestVerweise : sTable_Temp = "tblNestVerweise"


                        Case clsTables.eTables.tblRingnummerAlias : sTable_Temp = "tblRingnummerAlias"

                        Case clsTables.eTables.tblFiles : sTable_Temp = "tblFiles"

                        Case clsTables.eTables.tblFilesMapping : sTable_Temp = "tblFilesMapping"


                    End Select


                    '-------
                    Select Case ExportType

                        Case eExportType.MBCE, eExportType.MBCEX

                            ' The result set is opened on the mapped name, once for all rows of
                            ' these link and detail tables.
                            oResultSet = ResultSet_Target_Table_MBCE(sTable_Temp)
                    End Select

                    'Pro Datensatz:
                    '-------------------------------------------
                    For Each oDataRow As DataRow In oDataset.Tables(0).Rows

                        '---------------------------------------
                        Select Case ExportType

                            ' These tables get no new key. The record is created before the cancel
                            ' check and the filters below, so in MBCE mode a row skipped by
                            ' Continue For leaves its created record unused.
                            Case eExportType.MBCE, eExportType.MBCEX
                                '15.05.2008

                                '-----------------------------------
                                'Neuen Datensatz erzeugen.
                                '--------------------------------------
                                oUpdatableRecord = oResultSet.CreateRecord()
                                '---------------------------------------


                        End Select

                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '-----------------------------------

                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then
                            StopExport(True)
                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()
                            Return False

                        End If
                        '01.03.2006

                        Select Case Table
                            ' Only tblDetails rows are filtered: a row can be dropped by its ID_UF
                            ' number or, when ID_UF is 0, by its UserItem text.
                            Case clsTables.eTables.tblDetails

                                '28.07.2011 (Remove_Zusatzfelder_IDUF)
                                If Properties.Remove_Zusatzfelder_IDUF.Count > 0 Then
                                    ' The ID_UF filter applies only when the removal list has
                                    ' entries and the row's ID_UF is above 0. For example, with
                                    ' the list holding 7 and 12, a row with ID_UF 7 is skipped
                                    ' while one with ID_UF 5 continues.
                                    If CInt(NZ(oDataRow("ID_UF"), 0)) > 0 Then
                                        If Properties.Remove_Zusatzfelder_IDUF.Contains(CInt(NZ(oDataRow("ID_UF"), 0))) Then
                                            ' Continue For skips the copy, the counter, the
                                            ' progress step, the error check and the pause counter
                                            ' for this row.
                                            Continue For
                                        End If
                                    End If
                                End If

                                '28.07.2011 (Remove_Zusatzfelder_UserItems)
                                If Properties.Remove_Zusatzfelder_UserItems.Count > 0 Then
                                    ' The UserItem filter applies only to rows with a non-blank
                                    ' UserItem and ID_UF 0. The trimmed UserItem is matched
                                    ' against Remove_Zusatzfelder_UserItems by the Contains
                                    ' function of
                                    ' NORNERIO.Standard.BaseClasses.clsGlobalFunctions, called
                                    ' with True as third argument.
                                    If NZ(oDataRow("UserItem"), "").ToString.Trim <> "" Then
                                        If CInt(NZ(oDataRow("ID_UF"), 0)) = 0 Then
                                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.Contains(Properties.Remove_Zusatzfelder_UserItems, _
                                                NZ(oDataRow("UserItem"), "").ToString.Trim, True) = True Then

                                                Continue For
                                            End If
                                        End If
                                    End If
                                End If
                        End Select


                        Select Case Table

                            ' Literature GUIDs come from mapping rows and are collected only when
                            ' MasterData_OnlyUsed_Literatur is True.
                            Case clsTables.eTables.tblLiteraturMapping
                                'Anmeldung Arrays befüllen
                                '--------------------------------------

                                If Properties.MasterData_OnlyUsed_Literatur = True Then
                                    sTemp_GUID = NZ(oDataRow("GUID_Literatur"), "").ToString
                                    If Not sTemp_GUID.Trim = "" Then
                                        GUIDs_Literatur.Add(sTemp_GUID)
                                    End If
                                End If
                                '--------------------------------------


                            Case clsTables.eTables.tblGeometrieTimeLine

                                ' TimeLine GUIDs go to the local intermediate list without any
                                ' property check, like those of tblGeometrie.
                                sTemp_GUID = NZ(oDataRow("GUID_GeometrieTimeLine"), "").ToString
                                If Not sTemp_GUID.Trim = "" Then
                                    GUIDs_Zwischenergebnisse.Add(sTemp_GUID)
                                End If

                            Case clsTables.eTables.tblGeometrieJournal

                                ' Journal GUIDs are gathered the same way, so InsertFileParents
                                ' later also receives GUIDs from this table.
                                sTemp_GUID = NZ(oDataRow("GUID_GeometrieJournal"), "").ToString
                                If Not sTemp_GUID.Trim = "" Then
                                    GUIDs_Zwischenergebnisse.Add(sTemp_GUID)
                                End If

                                '--------------------------------------


                            Case clsTables.eTables.tblGeometrieRegionMapping
                                '--------------------------------------

                                If Properties.MasterData_OnlyUsed_Regionen = True Then
                                    ' Region GUIDs come from tblGeometrieRegionMapping rows and
                                    ' are collected only under MasterData_OnlyUsed_Regionen.
                                    sTemp_GUID = NZ(oDataRow("GUID_Region"), "").ToString
                                    If Not sTemp_GUID.Trim = "" Then
                                        GUIDs_Regionen.Add(sTemp_GUID)
                                    End If
                                End If
                                '--------------------------------------

                            Case clsTables.eTables.tblFilesMapping


                                ' File GUIDs from tblFilesMapping are added to GUIDs_File without
                                ' any MasterData_OnlyUsed check.
                                sTemp_GUID = NZ(oDataRow("GUID_File"), "").ToString
                                If Not sTemp_GUID.Trim = "" Then
                                    GUIDs_File.Add(sTemp_GUID)
                                End If

                                '--------------------------------------

                                'tblRingnummerAlias
                            Case clsTables.eTables.tblRingnummerAlias


                                ' Alias rows are copied at most once per instance: a row with an
                                ' empty GUID is skipped; otherwise the GUID is normalized by
                                ' FormatGUID_Std and looked up in _GUIDs_RingnummerAliasExported,
                                ' and a hit skips the row.
                                sTemp_GUID = NZ(oDataRow("GUID_RingnummerAlias"), "").ToString

                                'GUID darf nicht leer sein
                                '-----------------------------------
                                If GUID_Empty(sTemp_GUID) = True Then
                                    ' GUID_Empty decides what counts as empty; a skipped row is
                                    ' neither copied, counted nor stepped.
                                    Continue For
                                End If
                                'GUID darf nicht leer sein
                                '-----------------------------------

                                'GUID muss in der korrekten Formatierung vorliegen (vorsichtshalber)
                                'GUID "{xxx}" ohne Klammern
                                '-----------------------------------
                                sTemp_GUID = FormatGUID_Std(sTemp_GUID)
                                '-----------------------------------

                                'GUID wurde bereits exportiert
                                '-----------------------------------
                                If _GUIDs_RingnummerAliasExported.Contains(sTemp_GUID) = True Then
                                    'ok. bereits erfolgt...
                                    Continue For
                                End If


                                'GUID wurde bereits exportiert
                                '-----------------------------------

                                '-----------------------------------
                                'Neue GUID !!!
                                '-----------------------------------
                                _GUIDs_RingnummerAliasExported.Add(sTemp_GUID)
                                '-----------------------------------

                            Case clsTables.eTables.tblRinge

                                ' Ring rows use the same once-only rule with _GUIDs_RingeExported.
                                ' That collection is a class member, so a ring copied in an
                                ' earlier call on this instance is also skipped in later calls.
                                ' The GUID is recorded before the copy is attempted, so a row
                                ' whose copy returns False still counts as exported.
                                sTemp_GUID = NZ(oDataRow("GUID_Ring"), "").ToString

                                'GUID darf nicht leer sein
                                '-----------------------------------
                                If GUID_Empty(sTemp_GUID) = True Then
                                    ' Only the normalized form from FormatGUID_Std is looked up
                                    ' and stored, so the comparison works on values after that
                                    ' function has reformatted them.
                                    Continue For
                                End If
                                'GUID darf nicht leer sein
                                '-----------------------------------


                                'GUID muss in der korrekten Formatierung vorliegen (vorsichtshalber)
                                'GUID "{xxx}" ohne Klammern
                                '-----------------------------------
                                sTemp_GUID = FormatGUID_Std(sTemp_GUID)
                                '-----------------------------------

                                'GUID wurde bereits exportiert
                                '-----------------------------------
                                If _GUIDs_RingeExported.Contains(sTemp_GUID) = True Then
                                    'ok. bereits erfolgt...
                                    Continue For
                                End If

                                '-----------------------------------
                                'Neue GUID !!!
                                '-----------------------------------
                                _GUIDs_RingeExported.Add(sTemp_GUID)
                                '-----------------------------------

                                '19.08.2011
                                'Daten:
                                'GUID_Beobachter_Alt

                                '12.12.2013
                                'Anmeldung Arrays befüllen
                                '--------------------------------------

                                If Properties.MasterData_OnlyUsed_Beobachter = True Then
                                    ' The previous observer of a ring is collected only for rings
                                    ' that pass the once-only check, and only under
                                    ' MasterData_OnlyUsed_Beobachter; sTemp_GUID is reused, so the
                                    ' ring GUID is no longer held after this.
                                    sTemp_GUID = NZ(oDataRow("GUID_Beobachter_Alt"), "").ToString
                                    If Not sTemp_GUID.Trim = "" Then
                                        GUIDs_Beobachter.Add(sTemp_GUID)
                                    End If
                                End If
                                '--------------------------------------

                        End Select

                        'Datensätze kopieren:
                        '----------------------------------------------
                        Select Case ExportType

                            ' An empty key column name and 0 are passed for these tables, instead
                            ' of a generated key.
                            Case eExportType.MBCE, eExportType.MBCEX

                                '12.06.2008
                                bProceed = CopyData(oDataset, oDataRow, oResultSet, oUpdatableRecord, "", 0, Nothing)


                            Case eExportType.ONLINE


                                '13.06.2008
                                bProceed = CopyDataToStorage(oDataRow, Table, "", 0, Nothing)


                            Case eExportType.XML


                                ' XML output uses the mapped name from sTable_Temp.
                                bProceed = CopyDataToXML(oDataRow, sTable_Temp, "", 0, Nothing)


                        End Select


                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------
                        If bProceed = True Then
                            Counter_Add(Table, 1)
                        End If
                        'Fortschritt:

                        If PerformProgressSteps = True Then
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then
                            ' Exit For here still lets SendDataRowsToServer run for the rows
                            ' already handled before returning False.
                            Exit For
                        End If
                        '--------------------------

                        'Wenn viele Datensätze zu kopieren sind, sollen diese nicht auf einmal erstellt werden
                        '09.01.2008
                        _Warten += 1
                        If _Warten > 100 Then
                            _Warten = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                        '01.03.2006

                    Next
                    '-------------------------------------------

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)
                    '-------

#Region "12 tbl"


                'tblAtlas: 30.04.2007
                '------------------------------------------------

                Case clsTables.eTables.tblAtlas

                    ' tblAtlas is copied with key ID_Atlas and collects no GUIDs.
                    Select Case ExportType

                        '04.06.2008
                        Case eExportType.MBCE, eExportType.MBCEX


                            'MBCE - vorbereiten:
                            '------------------


                            '-------
                            oResultSet = ResultSet_Target_Table_MBCE("tblAtlas")


                    End Select


                    '-------------------------------------------
                    'Pro Datensatz:

                    For Each oDataRow As DataRow In oDataset.Tables(0).Rows

                        'Neues Datenelement:
                        '-----------------------------------
                        '26.06.2008
                        new_ID_Table = Me("tblAtlas", "ID_Atlas") + 1
                        ' Key from the indexer for tblAtlas and column ID_Atlas, plus one.
                        SetMaxID(new_ID_Table, "tblAtlas")


                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '---------------------------------------
                        Select Case ExportType

                            Case eExportType.MBCE, eExportType.MBCEX

                                '26.05.2008

                                '-----------------------------------
                                'Neuen Datensatz erzeugen.
                                '--------------------------------------
                                oUpdatableRecord = oResultSet.CreateRecord()
                                '---------------------------------------


                        End Select
                        '---------------------------------------

                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then

                            StopExport(True)

                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()

                            Return False

                        End If

                        'Datensätze kopieren:
                        '----------------------------------------------
                        Select Case ExportType

                            Case eExportType.MBCE, eExportType.MBCEX


                                bProceed = CopyData(oDataset, oDataRow, oResultSet, oUpdatableRecord, "ID_Atlas", new_ID_Table, Nothing)


                            Case eExportType.ONLINE


                                bProceed = CopyDataToStorage(oDataRow, Table, "ID_Atlas", new_ID_Table, Nothing)


                            Case eExportType.XML

                                bProceed = CopyDataToXML(oDataRow, "tblAtlas", "ID_Atlas", new_ID_Table, Nothing)

                        End Select


                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------
                        If bProceed = True Then
                            Counter_Add(Table, 1)
                        End If
                        'Fortschritt:

                        If PerformProgressSteps = True Then
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then Exit For
                        '--------------------------

                        'Wenn viele Datensätze zu kopieren sind, sollen diese nicht auf einmal erstellt werden
                        '09.01.2008
                        _Warten += 1
                        ' The error check above uses the single-line If; its effect is the same
                        ' Exit For as in the other branches.
                        If _Warten > 100 Then
                            _Warten = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If

                    Next
                    '-------------------------------------------

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)

                ' tblDeletedRecords is copied with key ID_DR and collects no GUIDs.
                Case clsTables.eTables.tblDeletedRecords


                    Select Case ExportType


                        Case eExportType.MBCE, eExportType.MBCEX


                            oResultSet = ResultSet_Target_Table_MBCE("tblDeletedRecords")

                    End Select

                    'Pro Datensatz:
                    '-------------------------------------------
                    For Each oDataRow As DataRow In oDataset.Tables(0).Rows

                        'Neues Datenelement:
                        '-----------------------------------
                        '26.06.2008
                        new_ID_Table = Me("tblDeletedRecords", "ID_DR") + 1
                        ' Key from the indexer for tblDeletedRecords and column ID_DR, plus one.
                        SetMaxID(new_ID_Table, "tblDeletedRecords")


                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '---------------------------------------
                        Select Case ExportType


                            Case eExportType.MBCE, eExportType.MBCEX
                                '15.05.2008


                                '-----------------------------------
                                'Neuen Datensatz erzeugen.
                                '--------------------------------------
                                oUpdatableRecord = oResultSet.CreateRecord()
                                '---------------------------------------


                        End Select
                        '---------------------------------------

                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then
                            StopExport(True)
                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()
                            Return False

                        End If

                        'Datensätze kopieren:
                        '-------------------------------------------
                        Select Case ExportType


                            Case eExportType.MBCE, eExportType.MBCEX

                                bProceed = CopyData(oDataset, oDataRow, oResultSet, oUpdatableRecord, "ID_DR", new_ID_Table, Nothing)


                            Case eExportType.ONLINE

                                bProceed = CopyDataToStorage(oDataRow, Table, "ID_DR", new_ID_Table, Nothing)


                            Case eExportType.XML

                                bProceed = CopyDataToXML(oDataRow, "tblDeletedRecords", "ID_DR", new_ID_Table, Nothing)

                        End Select


                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------
                        If bProceed = True Then
                            Counter_Add(Table, 1)
                        End If
                        'Fortschritt:

                        If PerformProgressSteps = True Then
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then
                            Exit For
                        End If
                        '--------------------------

                        'Wenn viele Datensätze zu kopieren sind, sollen diese nicht auf einmal erstellt werden
                        '09.01.2008


                        _Warten += 1
                        If _Warten > 100 Then
                            _Warten = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If

                    Next
                    '-------------------------------------------

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)

                ' tblBeobachter rows are copied with key ID_Beobachter; this branch collects no
                ' GUIDs of its own.
                Case clsTables.eTables.tblBeobachter


                    Select Case ExportType


                        Case eExportType.MBCE, eExportType.MBCEX


                            oResultSet = ResultSet_Target_Table_MBCE("tblBeobachter")

                    End Select


                    'Pro Datensatz:
                    '-------------------------------------------
                    For Each oDataRow As DataRow In oDataset.Tables(0).Rows

                        'Neues Datenelement:
                        '-----------------------------------
                        '08.09.2006
                        new_ID_Table = Me("tblBeobachter", "ID_Beobachter") + 1
                        ' Key from the indexer for tblBeobachter and column ID_Beobachter, plus
                        ' one.
                        SetMaxID(new_ID_Table, "tblBeobachter")


                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '---------------------------------------
                        Select Case ExportType


                            Case eExportType.MBCE, eExportType.MBCEX
                                '15.05.2008


                                '-----------------------------------
                                'Neuen Datensatz erzeugen.
                                '--------------------------------------
                                oUpdatableRecord = oResultSet.CreateRecord()
                                '---------------------------------------


                        End Select
                        '---------------------------------------


                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then
                            StopExport(True)
                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()

                            Return False

                        End If


                        Select Case ExportType


                            Case eExportType.MBCE, eExportType.MBCEX

                                bProceed = CopyData(oDataset, oDataRow, oResultSet, oUpdatableRecord, "ID_Beobachter", new_ID_Table, Nothing)


                            Case eExportType.ONLINE

                                bProceed = CopyDataToStorage(oDataRow, Table, "ID_Beobachter", new_ID_Table, Nothing)


                            Case eExportType.XML

                                bProceed = CopyDataToXML(oDataRow, "tblBeobachter", "ID_Beobachter", new_ID_Table, Nothing)

                        End Select


                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------

                        If bProceed = True Then
                            Counter_Add(Table, 1)
                        End If

                        'Fortschritt:
                        If PerformProgressSteps = True Then
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then
                            Exit For
                        End If
                        '--------------------------

                        'Wenn viele Datensätze zu kopieren sind, sollen diese nicht auf einmal erstellt werden
                        '09.01.2008
                        _Warten += 1
                        If _Warten > 100 Then
                            _Warten = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If

                    Next

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)

                    '-------

                '05.02.2007
                Case clsTables.eTables.tblHerkunft


                    ' tblHerkunft is copied with key ID_Herkunft and adds each row's GUID_Ort to
                    ' GUIDs_OrteUndGebiete under the place flag.
                    Select Case ExportType

                        Case eExportType.MBCE, eExportType.MBCEX

                            oResultSet = ResultSet_Target_Table_MBCE("tblHerkunft")

                    End Select


                    '-------------------------------------------
                    'Pro Datensatz:
                    '-------------------------------------------
                    For Each oDataRow As DataRow In oDataset.Tables(0).Rows

                        'Neues Datenelement:
                        '-----------------------------------
                        '26.06.2008
                        new_ID_Table = Me("tblHerkunft", "ID_Herkunft") + 1
                        ' Key from the indexer for tblHerkunft and column ID_Herkunft, plus one.
                        SetMaxID(new_ID_Table, "tblHerkunft")


                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '---------------------------------------
                        Select Case ExportType

                            Case eExportType.MBCE, eExportType.MBCEX

                                '-----------------------------------
                                'Neuen Datensatz erzeugen.
                                '--------------------------------------
                                oUpdatableRecord = oResultSet.CreateRecord()
                                '---------------------------------------


                        End Select

                        '---------------------------------------

                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then
                            StopExport(True)
                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()

                            Return False

                        End If

                        '07.07.2008
                        If Properties.MasterData_OnlyUsed_OrteUndGebiete = True Then
                            sTemp_GUID = NZ(oDataRow("GUID_Ort"), "").ToString
                            If Not sTemp_GUID.Trim = "" Then
                                GUIDs_OrteUndGebiete.Add(sTemp_GUID)
                            End If
                        End If

                        'Datensätze kopieren:
                        '----------------------------------------------
                        Select Case ExportType

                            Case eExportType.MBCE, eExportType.MBCEX

                                '12.06.2008
                                bProceed = CopyData(oDataset, oDataRow, oResultSet, oUpdatableRecord, "ID_Herkunft", new_ID_Table, Nothing)


                            Case eExportType.ONLINE


                                '13.06.2008
                                bProceed = CopyDataToStorage(oDataRow, Table, "ID_Herkunft", new_ID_Table, Nothing)


                            Case eExportType.XML


                                bProceed = CopyDataToXML(oDataRow, "tblHerkunft", "ID_Herkunft", new_ID_Table, Nothing)


                        End Select

                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------
                        If bProceed = True Then
                            Counter_Add(Table, 1)
                        End If

                        'Fortschritt:
                        '---------------
                        If PerformProgressSteps = True Then
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then


                            Exit For
                        End If
                        '--------------------------

                        'Wenn viele Datensätze zu kopieren sind, sollen diese nicht auf einmal erstellt werden
                        '09.01.2008
                        _Warten += 1
                        If _Warten > 100 Then
                            _Warten = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If

                    Next
                    '-------------------------------------------

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)

                ' tblSammlung is copied with key ID_Sammlung and collects no GUIDs.
                Case clsTables.eTables.tblSammlung


                    Select Case ExportType


                        Case eExportType.MBCE, eExportType.MBCEX

                            oResultSet = ResultSet_Target_Table_MBCE("tblSammlung")

                    End Select


                    '-------------------------------------------
                    'Pro Datensatz:
                    '-------------------------------------------
                    For Each oDataRow As DataRow In oDataset.Tables(0).Rows


                        'Neues Datenelement:
                        '-----------------------------------
                        new_ID_Table = Me("tblSammlung", "ID_Sammlung") + 1
                        SetMaxID(new_ID_Table, "tblSammlung")

                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '---------------------------------------
                        Select Case ExportType


                            Case eExportType.MBCE, eExportType.MBCEX

                                '-----------------------------------
                                'Neuen Datensatz erzeugen.
                                '--------------------------------------
                                oUpdatableRecord = oResultSet.CreateRecord()
                                '---------------------------------------


                        End Select

                        '---------------------------------------

                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then
                            StopExport(True)
                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()
                            Return False

                        End If


                        'Datensätze kopieren:
                        '----------------------------------------------

                        Select Case ExportType


                            Case eExportType.MBCE, eExportType.MBCEX

                                bProceed = CopyData(oDataset, oDataRow, oResultSet, oUpdatableRecord, "ID_Sammlung", new_ID_Table, Nothing)


                            Case eExportType.ONLINE

                                bProceed = CopyDataToStorage(oDataRow, Table, "ID_Sammlung", new_ID_Table, Nothing)


                            Case eExportType.XML


                                bProceed = CopyDataToXML(oDataRow, "tblSammlung", "ID_Sammlung", new_ID_Table, Nothing)


                        End Select


                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------
                        If bProceed = True Then
                            Counter_Add(Table, 1)
                        End If
                        'Fortschritt:

                        If PerformProgressSteps = True Then
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then
                            Exit For
                        End If
                        '--------------------------

                        'Wenn viele Datensätze zu kopieren sind, sollen diese nicht auf einmal erstellt werden
                        '09.01.2008
                        _Warten += 1
                        If _Warten > 100 Then
                            _Warten = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                        '07.02.2008

                    Next
                    '-------------------------------------------

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)

                ' tblRegionen is copied with key ID_Region and collects no GUIDs.
                Case clsTables.eTables.tblRegionen

                    Select Case ExportType


                        Case eExportType.MBCE, eExportType.MBCEX

                            oResultSet = ResultSet_Target_Table_MBCE("tblRegionen")
                    End Select


                    '-------------------------------------------
                    'Pro Datensatz:
                    '-------------------------------------------
                    For Each oDataRow As DataRow In oDataset.Tables(0).Rows

                        'Neues Datenelement:
                        '-----------------------------------
                        new_ID_Table = Me("tblRegionen", "ID_Region") + 1
                        SetMaxID(new_ID_Table, "tblRegionen")

                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '---------------------------------------
                        Select Case ExportType


                            Case eExportType.MBCE, eExportType.MBCEX

                                '-----------------------------------
                                'Neuen Datensatz erzeugen.
                                '--------------------------------------
                                oUpdatableRecord = oResultSet.CreateRecord()
                                '---------------------------------------


                        End Select

                        '---------------------------------------

                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then
                            StopExport(True)
                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()
                            Return False

                        End If

                        'Datensätze kopieren:
                        '----------------------------------------------

                        Select Case ExportType


                            Case eExportType.MBCE, eExportType.MBCEX

                                '12.06.2008
                                bProceed = CopyData(oDataset, oDataRow, oResultSet, oUpdatableRecord, "ID_Region", new_ID_Table, Nothing)


                            Case eExportType.ONLINE

                                '13.06.2008
                                bProceed = CopyDataToStorage(oDataRow, Table, "ID_Region", new_ID_Table, Nothing)


                            Case eExportType.XML


                                bProceed = CopyDataToXML(oDataRow, "tblRegionen", "ID_Region", new_ID_Table, Nothing)

                        End Select


                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------
                        If bProceed = True Then
                            Counter_Add(Table, 1)
                        End If
                        'Fortschritt:

                        If PerformProgressSteps = True Then
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then
                            Exit For
                        End If
                        '--------------------------

                        'Wenn viele Datensätze zu kopieren sind, sollen diese nicht auf einmal erstellt werden
                        '09.01.2008
                        _Warten += 1
                        If _Warten > 100 Then
                            _Warten = 0
                            System.Windows.Forms.Application.DoEvents()
                        End If
                        '07.02.2008


                    Next

                    '-------------------------------------------

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)

#End Region


                ' Any table not named above is copied generically: clsTable built from the enum
                ' provides the TableName, no key is generated, no GUIDs are collected and
                ' htSpecial stays empty.
                Case Else

                    '-----------------------
                    'Tabelle analysieren:
                    '---------------------------------------
                    oTABLE = New clsTable(Table)


                    Select Case ExportType


                        Case eExportType.MBCE, eExportType.MBCEX

                            ' The result set for a generic table is opened on the name clsTable
                            ' reports for the enum.
                            oResultSet = ResultSet_Target_Table_MBCE(oTABLE.TableName)

                    End Select


                    '-------------------------------------------
                    'Pro Datensatz:
                    '-------------------------------------------
                    For Each Row As DataRow In oDataset.Tables(0).Rows

                        'Spezielle Werte verwalten:
                        '----------------------------------------------------------------------------------------------
                        htSpecial.Clear()

                        '---------------------------------------
                        Select Case ExportType

                            Case eExportType.MBCE, eExportType.MBCEX

                                '-----------------------------------
                                'Neuen Datensatz erzeugen.
                                '--------------------------------------
                                oUpdatableRecord = oResultSet.CreateRecord()
                                '---------------------------------------


                        End Select

                        '---------------------------------------

                        'Arbeitsschritte wärend der Arbeit ausführen

                        If (_WorkState = clsEnums.eExportState.CancelQuestioned) Then

                            StopExport(True)

                            _WorkState = clsEnums.eExportState.NoWork

                            RaiseEvent WorkCanceled()
                            Return False

                        End If


                        'Datensätze kopieren:
                        '-------------------------------------------
                        Select Case ExportType


                            Case eExportType.MBCE, eExportType.MBCEX


                                ' The loop variable here is Row; as with the link tables, an empty
                                ' key column name and 0 are passed.
                                bProceed = CopyData(oDataset, Row, oResultSet, oUpdatableRecord, "", 0, Nothing)


                            Case eExportType.ONLINE

                                bProceed = CopyDataToStorage(Row, Table, "", 0, Nothing)


                            Case eExportType.XML

                                ' XML output uses the TableName of the clsTable built before the
                                ' loop.
                                bProceed = CopyDataToXML(Row, oTABLE.TableName, "", 0, Nothing)


                        End Select


                        'Kopier-Ergebnis protokollieren:
                        '-------------------------------------------
                        If bProceed = True Then
                            ' Counter_Add gets the enum, so generic tables are counted under their
                            ' own enum value, like the named branches.
                            Counter_Add(Table, 1)
                        End If


                        'Fortschritt:
                        If PerformProgressSteps = True Then
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                        End If

                        'Prüfen ob ein Fehler passiert ist:
                        '-------------------------------------
                        If _HasWorkError = True Then
                            ' Here the pause counter is advanced only in the Else part; the effect
                            ' matches the other branches because an error leaves the loop at once.
                            Exit For
                        Else

                            _Warten += 1
                            If _Warten > 100 Then
                                _Warten = 0
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        End If

                        '--------------------------
                    Next

                    'Datensätze auf den Ziel-Server übertragen:
                    '---------------------------------------------------------
                    SendDataRowsToServer(Table)

                    '-------


            End Select

            ' Reached after a branch loop ended normally or by Exit For. A work error returns
            ' False before InsertFileParents, so GUIDs gathered in this call are not passed on.
            If _HasWorkError = True Then Return False

            '-----------------------
            'Dataset abgearbeitet, jetzt noch eventuelle untergeordnete Verweise hinzufügen:
            '---------------------------------------------
            If GUIDs_Zwischenergebnisse.Count > 0 Then

                '28.07.2011 (ExportPlus)
                '-----------------------------------
                'Datastore UF Add:
                InsertFileParents(GUIDs_Zwischenergebnisse)
                '-----------------------------------

                GUIDs_Zwischenergebnisse.Clear()

            End If

            ' True is returned once the rows were processed and, when intermediate GUIDs were
            ' gathered, InsertFileParents was called with them and the list cleared.
            Return True

        Catch exp As Exception

            ' Each exception from clearing, opening the result set, copying or sending is rethrown
            ' as a new Exception with a fixed German message and the original as InnerException,
            ' so callers find the cause only through InnerException.
            Throw New Exception("Ein Dataset konnte nicht erfolgreich kopiert werden.", exp)

        Finally


            ' Cleanup runs on success, cancel and exception alike; the result set is closed only
            ' if still open, then disposed and its reference released.
            If oResultSet IsNot Nothing Then

                If oResultSet.IsClosed = False Then oResultSet.Close()

                oResultSet?.Dispose()
                oResultSet = Nothing

            End If

            ' The record and clsTable references are dropped; no Dispose is called on them here.
            oUpdatableRecord = Nothing
            oTABLE = Nothing
            ' htSpecial is cleared and released; the null-conditional call tolerates Nothing,
            ' although the dictionary is created with its declaration.
            htSpecial?.Clear()
            htSpecial = Nothing

        End Try


    End Function


#End Region

End Class
