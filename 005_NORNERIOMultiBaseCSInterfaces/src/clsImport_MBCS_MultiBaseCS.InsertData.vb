' Imports the new records of one table from an online storage, a DataSet or a database into the
' application database, in blocks. InsertData collects the GUIDs to import, fetches the matching
' source rows one block at a time and re-maps GUIDs on each row. It then hands the block to
' InsertDataset and passes the GUID lists of the block to DoWorkDependentTableData. For the two
' FFH assessment tables, InsertDataset first deletes existing assessments that share their key
' fields with an incoming row under another GUID. It then picks a bulk or row-wise insert by DBMS.
' _GUIDs_Temp_Exclude is cleared before each InsertDataset call and read right after it, and the
' _ExistsData tables must be loaded before those tables are imported.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.Utils.Drawing.Helpers
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Partial Public Class clsImport_MBCS_MultiBaseCS

#Region "Variablen"
    ''' <summary>
    ''' GUIDs set aside while InsertDataset runs for one block; InsertData subtracts their count
    ''' from the inserted count and removes them from both GUID lists before the dependent tables
    ''' are handled.
    ''' </summary>
    Private _GUIDs_Temp_Exclude As clsGUIDCollection

    ''' <summary>
    ''' Rows already in the target, searched by InsertDataset to find assessments that have the same
    ''' key fields as an incoming row; both tables must be non-Nothing before their table is
    ''' imported.
    ''' </summary>
    Private _ExistsData_FFHBewertung As DataTable
    Private _ExistsData_FFHLRTBewertung As DataTable
#End Region


#Region "Events"
#End Region


#Region "Privater Funktionen"


#Region "    DB Daten in Datensatz einfügen"


    ''' <summary>
    ''' Returns True when all blocks were imported or there was nothing to import, and False on
    ''' cancel or when InsertDataset or DoWorkDependentTableData fails; rows of blocks already
    ''' inserted stay in place.
    ''' </summary>
    Private Function InsertData(oTable As clsTables.eTables) As Boolean
        Dim DatenblockGUIDs As New Text.StringBuilder
        Dim TempGUIDS As New Text.StringBuilder
        Dim GUIDArray As clsGUIDCollection
        Dim DataSet As DataSet = Nothing
        Dim i As Integer
        Dim RowsProBlock = 0

        Select Case oTable
            ' set aside: eTables declares no Objekte_Links_FeatureClasses (table of another product): Case clsTables.eTables.Objekte_Links_FeatureClasses
                ' ' Bei dieser Tabelle keine Datensätze einfügen, diese werden bei den jeweiligen Objekttabellen eingefügt
                ' Return True
        End Select

        GUIDArray = GUIDs_Insert(oTable)
        If GUIDArray.Count = 0 Then Return True

        ' The progress range is twice the GUID count; this loop steps once per GUID, and
        ' InsertDataset is asked to use progress steps as well.
        SetProgressValues(GUIDArray.Count * 2, 0)
        SetProgressText(Me.Item(oTable).TableName & ": Importiere neue Datensätze")

        TempGUIDS.Clear()
        DatenblockGUIDs.Clear()

        ' RowsProBlock is compared with the character length of the list, not with a row count;
        ' with entries of 39 characters plus a comma, the length first passes 10000 at the 251st
        ' GUID (251 × 40 − 1 = 10039).
        Select Case ImportType
            Case eImportType.Online
                RowsProBlock = 10000
            Case eImportType.Dataset
                RowsProBlock = 10000
            Case eImportType.DataBase
                RowsProBlock = 10000
        End Select

        For i = 0 To GUIDArray.Count - 1
            PerformProgressStep()
            ' A cancel request is checked once per GUID, so a block that has not been fetched yet
            ' is dropped without being imported.
            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                WorkState = clsEnums.eImportState.NoImport
                RaiseEvent WorkCanceled()
                Return False
            End If

            If DatenblockGUIDs.Length > 0 Then DatenblockGUIDs.Append(",")
            ' Each GUID is written in the syntax the source filter needs: Access literal for the
            ' online storage, a DataColumn Convert expression for a DataSet, and the connection's
            ' own format for a database.
            Select Case ImportType
                Case eImportType.Online
                    DatenblockGUIDs.Append(FormatGUID(GUIDArray.Item(i), eDBMS.eAccess, ",", True))
                Case eImportType.Dataset
                    DatenblockGUIDs.Append("Convert('" + clsGlobalFunctions.FormatGUID_Std(GUIDArray.Item(i)).Replace("{", "").Replace("}", "") + "', 'System.Guid')")
                Case eImportType.DataBase
                    DatenblockGUIDs.Append(FormatGUID(GUIDArray.Item(i), Cnn, ",", True))
            End Select


            ' The last index forces a final fetch, so a short remainder below the threshold is
            ' still imported.
            If DatenblockGUIDs.ToString.Length > RowsProBlock OrElse i = GUIDArray.Count - 1 Then
                Select Case ImportType
                    Case eImportType.Online
                        DataSet = Storage.GetData(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, Me.Item(oTable).TableName, Me.Item(oTable).GUIDFieldName & " IN (" & DatenblockGUIDs.ToString & ")", "", 0, "")
                    Case eImportType.Dataset
                        DataSet = Properties.Dataset.GetDataSet(Me.Item(oTable).TableName, Me.Item(oTable).GUIDFieldName & " IN (" & DatenblockGUIDs.ToString & ")", "", Nothing)
                    Case eImportType.DataBase
                        DataSet = Me.Application.NetObjects.Access.GetDataSet(Cnn, "SELECT * FROM " & Me.Item(oTable).TableName & " WHERE " & Me.Item(oTable).GUIDFieldName & " IN (" & DatenblockGUIDs.ToString & ")", Application.Database.CommandTimeOut, False, Nothing, True, 0)
                End Select

                ' Both builders are emptied here and refilled below from the rows that came back,
                ' so GUIDs the source did not return are not passed on.
                TempGUIDS.Clear()
                DatenblockGUIDs.Clear()

                ' When nothing came back the builders are already empty, so the next block starts
                ' clean.
                If DataSet Is Nothing Then Continue For
                If DataSet.Tables.Count = 0 Then Continue For
                If DataSet.Tables(0).Rows.Count = 0 Then Continue For

                Dim datenIDs As Integer = DataSet.Tables(0).Rows.Count

                ' DatenblockGUIDs is rebuilt in source syntax and TempGUIDS in the target
                ' connection's syntax, both read from the row before ReplaceImportGUIDs is applied
                ' to it.
                For Each Row As DataRow In DataSet.Tables(0).Rows
                    If DatenblockGUIDs.Length > 0 Then DatenblockGUIDs.Append(",")
                    Select Case ImportType
                        Case eImportType.Online
                            DatenblockGUIDs.Append(FormatGUID(clsGlobalFunctions.NZ(Row(Me.Item(oTable).GUIDFieldName), "").ToString, eDBMS.eAccess, ",", True))
                        Case eImportType.Dataset
                            DatenblockGUIDs.Append("Convert('" + clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(Row(Me.Item(oTable).GUIDFieldName), "").ToString).Replace("{", "").Replace("}", "") + "', 'System.Guid')")
                        Case eImportType.DataBase
                            DatenblockGUIDs.Append(FormatGUID(clsGlobalFunctions.NZ(Row(Me.Item(oTable).GUIDFieldName), "").ToString, Cnn, ",", True))
                    End Select

                    If TempGUIDS.Length > 0 Then TempGUIDS.Append(",")
                    TempGUIDS.Append(FormatGUID(clsGlobalFunctions.NZ(Row(Me.Item(oTable).GUIDFieldName), "").ToString, Application.Database.OLEDBConnection, ",", True))

                    Functions.ReplaceImportGUIDs(oTable, Row, _GUIDs_Replace, False)
                Next

                ' Cleared so that only GUIDs set aside during this InsertDataset call are counted
                ' below.
                _GUIDs_Temp_Exclude.Clear()

                If Not InsertDataset(oTable, DataSet, True) Then Return False

                ' Anzahl bestimmen
                datenIDs -= _GUIDs_Temp_Exclude.Count
                ' For example, 250 fetched rows with 3 GUIDs set aside add 247 to the inserted
                ' count.
                Counter_Inserted_Add(oTable, datenIDs)

                ' Removes each set-aside GUID from both lists so the dependent tables are not
                ' imported for them.
                If _GUIDs_Temp_Exclude.Count > 0 Then
                    ' Anteilige Datensätze, die auf dem Server gelöscht wurden

                    For k = 0 To _GUIDs_Temp_Exclude.Count - 1
                        Select Case ImportType
                            Case eImportType.Online
                                ' The leading-comma form matches an entry in the middle or at the
                                ' end of the list; the trailing-comma form is used for the first
                                ' entry.
                                If DatenblockGUIDs.ToString().Contains("," + FormatGUID(_GUIDs_Temp_Exclude.Item(k), eDBMS.eAccess, ",", True)) Then
                                    DatenblockGUIDs.Replace("," + FormatGUID(_GUIDs_Temp_Exclude.Item(k), eDBMS.eAccess, ",", True), "")
                                Else
                                    DatenblockGUIDs.Replace(FormatGUID(_GUIDs_Temp_Exclude.Item(k), eDBMS.eAccess, ",", True) + ",", "")
                                End If
                            Case eImportType.Dataset
                                ' Same Convert expression as the block list holds for a dataset source.
                                Dim sConvert As String = "Convert('" + clsGlobalFunctions.FormatGUID_Std(_GUIDs_Temp_Exclude.Item(k)).Replace("{", "").Replace("}", "") + "', 'System.Guid')"
                                If DatenblockGUIDs.ToString().Contains("," + sConvert) Then
                                    DatenblockGUIDs.Replace("," + sConvert, "")
                                Else
                                    DatenblockGUIDs.Replace(sConvert + ",", "")
                                End If
                            Case eImportType.DataBase
                                If DatenblockGUIDs.ToString().Contains("," + FormatGUID(_GUIDs_Temp_Exclude.Item(k), Cnn, ",", True)) Then
                                    DatenblockGUIDs.Replace("," + FormatGUID(_GUIDs_Temp_Exclude.Item(k), Cnn, ",", True), "")
                                Else
                                    DatenblockGUIDs.Replace(FormatGUID(_GUIDs_Temp_Exclude.Item(k), Cnn, ",", True) + ",", "")
                                End If
                        End Select

                        ' TempGUIDS uses the target connection's format, so its lookup text is
                        ' built with that connection and not with the source format.
                        If TempGUIDS.ToString().Contains("," + FormatGUID(_GUIDs_Temp_Exclude.Item(k), Application.Database.OLEDBConnection, ",", True)) Then
                            TempGUIDS.Replace("," + FormatGUID(_GUIDs_Temp_Exclude.Item(k), Application.Database.OLEDBConnection, ",", True), "")
                        Else
                            TempGUIDS.Replace(FormatGUID(_GUIDs_Temp_Exclude.Item(k), Application.Database.OLEDBConnection, ",", True) + ",", "")
                        End If

                    Next

                End If
                ' Gets the block's GUIDs in both syntaxes; a False result stops the whole import.
                If Not DoWorkDependentTableData(oTable, DatenblockGUIDs, TempGUIDS, False) Then Return False

                ' Reset so the next block builds its lists from an empty state.
                _GUIDs_Temp_Exclude.Clear()
                TempGUIDS.Clear()
                DatenblockGUIDs.Clear()

            End If

        Next

        Return True

    End Function


    ''' <summary>
    ''' Removes rows whose GUID repeats an earlier-kept one, comparing GUIDs after FormatGUID_Std so
    ''' different spellings of one GUID count as equal; the table passed in is changed in place.
    ''' </summary>
    Private Sub CheckDatatableUniqueItems(ByRef oDataTable As Data.DataTable, GUID_FieldName As String)
        Dim GUIDs As New List(Of String)
        Dim i As Integer

        ' Walking backwards keeps RemoveAt from shifting rows not yet visited, and it means the
        ' last row of each duplicate group is the one kept.
        For i = oDataTable.Rows.Count - 1 To 0 Step -1

            If GUIDs.Contains(clsGlobalFunctions.FormatGUID_Std(NZ(oDataTable.Rows.Item(i).Item(GUID_FieldName), "").ToString)) Then
                oDataTable.Rows.RemoveAt(i)
            Else
                GUIDs.Add(FormatGUID_Std(NZ(oDataTable.Rows.Item(i).Item(GUID_FieldName), "").ToString))
            End If

        Next


    End Sub


    ''' <summary>
    ''' Returns True when there is no DataSet or it holds no table; otherwise only its first table
    ''' is inserted, after any deletes for the assessment tables.
    ''' </summary>
    Private Function InsertDataset(nTable As clsTables.eTables, oDataSet As DataSet, UseProgressSteps As Boolean) As Boolean
        Dim InsertString As New Text.StringBuilder()
        Dim GUID As String = ""
        Dim ParentGUID As String = ""
        Dim kirtsGUID As String = ""
        Dim KBS As Integer = 0
        Dim FFH As Integer = 0
        Dim LRT As Integer = 0
        Dim Art As Integer = 0
        Dim Jahr As Integer = 0
        Dim oRows As DataRow()
        Dim GUIDs As New List(Of String)

        If oDataSet Is Nothing Then Return True
        If oDataSet.Tables.Count = 0 Then Return True

        Select Case nTable
            Case clsTables.eTables.tblFFHLRTBewertung
                GUIDs.Clear()
                ' Incoming rows with the same ID_KBSLRT, ID_LRT, Jahr and GUID_Ort as an existing
                ' row but a different GUID_Bewertung mark that existing row for deletion, so the
                ' incoming assessment replaces it.
                If _ExistsData_FFHLRTBewertung.Rows.Count > 0 Then
                    For Each Row As DataRow In oDataSet.Tables(0).Rows
                        kirtsGUID = Row.Item("GUID_Bewertung").ToString
                        ParentGUID = Row.Item("GUID_Ort").ToString

                        KBS = clsGlobalFunctions.NZ(Row.Item("ID_KBSLRT"), 0)
                        FFH = clsGlobalFunctions.NZ(Row.Item("ID_LRT"), 0)
                        Jahr = clsGlobalFunctions.NZ(Row.Item("Jahr"), 0)

                        ' NZ turns null key values into 0, so a row with no Jahr only matches
                        ' existing rows whose Jahr is 0.
                        oRows = _ExistsData_FFHLRTBewertung.Select("ID_KBSLRT=" & KBS & " AND ID_LRT=" & FFH & " AND Jahr=" & Jahr & " AND GUID_Ort='" & FormatGUID_DataTable(ParentGUID, Application.Database.DBMS) & "'")


                        For Each oRow As DataRow In oRows
                            ' Example: an incoming row with GUID X, and existing rows X and Y for
                            ' the same key. X is left alone, and Y is added once to the delete
                            ' list, even when several incoming rows point to it.
                            If clsGlobalFunctions.GUID_Equal(oRow.Item("GUID_Bewertung").ToString, kirtsGUID) Then
                            Else
                                If GUIDs.Contains(clsGlobalFunctions.FormatGUID_Std(oRow.Item("GUID_Bewertung").ToString)) Then
                                Else
                                    GUIDs.Add(clsGlobalFunctions.FormatGUID_Std(oRow.Item("GUID_Bewertung").ToString))
                                End If
                            End If
                        Next

                    Next
                End If

                InsertString.Clear()

                ' The delete list is sent once its length passes MaxQueryLength, and again at the
                ' last GUID for the remainder.
                For i = 0 To GUIDs.Count - 1
                    If InsertString.Length > 0 Then InsertString.Append(",")
                    InsertString.Append(FormatGUID(GUIDs.Item(i), Application.Database.DBMS, ",", True))

                    If InsertString.Length > Application.Database.MaxQueryLength OrElse i = GUIDs.Count - 1 Then
                        ' The Arten rows of an assessment are deleted before the assessment
                        ' itself, both inside the current OLEDB transaction.
                        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung IN (" & InsertString.ToString & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
                        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertung WHERE GUID_Bewertung IN (" & InsertString.ToString & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)

                        InsertString.Clear()
                    End If

                Next

            Case clsTables.eTables.tblFFHBewertung
                GUIDs.Clear()
                If _ExistsData_FFHBewertung.Rows.Count > 0 Then
                    For Each Row As DataRow In oDataSet.Tables(0).Rows
                        ' Rows that IsEmptyFFHBewertung reports as empty never cause a delete.
                        If Application.NetObjects.Functions.IsEmptyFFHBewertung(Row) Then Continue For
                        kirtsGUID = Row.Item("GUID_Bewertung").ToString
                        ParentGUID = Row.Item("GUID_Ort").ToString

                        KBS = clsGlobalFunctions.NZ(Row.Item("ID_KBS"), 0)
                        Art = clsGlobalFunctions.NZ(Row.Item("ID_Art"), 0)
                        Jahr = clsGlobalFunctions.NZ(Row.Item("Jahr"), 0)

                        ' Same replacement rule as for tblFFHLRTBewertung, keyed on ID_KBS,
                        ' ID_Art, Jahr and GUID_Ort.
                        oRows = _ExistsData_FFHBewertung.Select("ID_KBS=" & KBS & " AND ID_Art=" & Art & " AND Jahr=" & Jahr & " AND GUID_Ort='" & FormatGUID_DataTable(ParentGUID, Application.Database.DBMS) & "'")

                        For Each oRow As DataRow In oRows
                            If clsGlobalFunctions.GUID_Equal(oRow.Item("GUID_Bewertung").ToString, kirtsGUID) Then
                            Else
                                If GUIDs.Contains(clsGlobalFunctions.FormatGUID_Std(oRow.Item("GUID_Bewertung").ToString)) Then
                                Else
                                    GUIDs.Add(clsGlobalFunctions.FormatGUID_Std(oRow.Item("GUID_Bewertung").ToString))
                                End If
                            End If
                        Next

                    Next
                End If

                InsertString.Clear()

                For i = 0 To GUIDs.Count - 1
                    If InsertString.Length > 0 Then InsertString.Append(",")
                    InsertString.Append(FormatGUID(GUIDs.Item(i), Application.Database.DBMS, ",", True))

                    If InsertString.Length > Application.Database.MaxQueryLength OrElse i = GUIDs.Count - 1 Then
                        ' Only tblFFHBewertung itself is deleted from here; no child table is
                        ' touched.
                        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblFFHBewertung WHERE GUID_Bewertung IN (" & InsertString.ToString & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
                        InsertString.Clear()
                    End If

                Next


            ' For these tables, existing rows with an incoming GUID are deleted first, so the
            ' insert acts as a replace. Nothing is deleted when the table has no GUID field name.
            ' set aside: eTables declares none of these tables (tables of another product): Case clsTables.eTables.Fotodokumentation, clsTables.eTables.FotodokumentationText,
                ' clsTables.eTables.Tag_Leistungskatalog, clsTables.eTables.Tag_Fremdleistungen,
                ' clsTables.eTables.FloraHabitatFotos, clsTables.eTables.BiotopFotos, clsTables.eTables.Maßnahmen_Fotos,
                ' clsTables.eTables.Vorlagen_LV, clsTables.eTables.Vorlagen_LV_Leistungspositionen,
                ' clsTables.eTables.tblVegetationsaufnahmen, clsTables.eTables.tblVegetationsaufnahmenArten,
                ' clsTables.eTables.DGGNFotos, clsTables.eTables.DGGNBaumdatenFotos, clsTables.eTables.tblArbeitsvorschlage_Infotext, clsTables.eTables.tblArbeitsvorschlage_Katalog, clsTables.eTables.tblBiototypen_Arten, clsTables.eTables.tblBestand_Strauch_Zfl, clsTables.eTables.tblBestand_Art, clsTables.eTables.tblMassnahmeneinheiten_Katalog, clsTables.eTables.tblMassnahmennummern

                ' If Not Me.Item(nTable).GUIDFieldName.Trim = "" Then
                    ' 'delete...
                    ' For i = 0 To oDataSet.Tables(0).Rows.Count - 1
                        ' GUID = NZ(oDataSet.Tables(0).Rows.Item(i).Item(Me.Item(nTable).GUIDFieldName), "").ToString()
                        ' If GUID_Empty(GUID) Then Continue For

                        ' If InsertString.Length > 0 Then InsertString.Append(",")
                        ' InsertString.Append(FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True))

                        ' ' The margin of 100 keeps the statement below MaxQueryLength. The check at
                        ' ' the last index also fires when the last row's GUID was skipped.
                        ' If InsertString.Length >= Application.Database.MaxQueryLength - 100 OrElse i = oDataSet.Tables(0).Rows.Count - 1 Then
                            ' ' Needed because every GUID in the final block may have been empty.
                            ' If InsertString.Length > 0 Then
                                ' Application.Database.Execute("DELETE FROM " & Me.Item(nTable).TableName & " WHERE " & Me.Item(nTable).GUIDFieldName & " IN (" & InsertString.ToString & ")")
                            ' End If
                            ' InsertString.Clear()
                        ' End If

                    ' Next
                ' End If

        End Select


        ' SQLite, Oracle and PostgreSQL use the bulk insert when ImportAsBulk is set. Otherwise
        ' they call InsertDataset_Insert with True as its third argument.
        Select Case Application.Database.DBMS
            Case eDBMS.eSQLite
                If Properties.ImportAsBulk Then
                    Return InsertDataset_Insert_Bulk(nTable, oDataSet.Tables(0), UseProgressSteps, True)
                Else
                    Return InsertDataset_Insert(nTable, oDataSet.Tables(0), True, UseProgressSteps, True)
                End If

            Case eDBMS.eOracle
                If Properties.ImportAsBulk Then
                    Dim result = InsertDataset_Insert_Bulk(nTable, oDataSet.Tables(0), UseProgressSteps, True)
                    Return result
                Else
                    Dim result = InsertDataset_Insert(nTable, oDataSet.Tables(0), True, UseProgressSteps, True)
                    Return result
                End If

            Case eDBMS.ePostGreSQL
                If Properties.ImportAsBulk Then
                    Return InsertDataset_Insert_Bulk(nTable, oDataSet.Tables(0), UseProgressSteps, True)
                Else
                    Return InsertDataset_Insert(nTable, oDataSet.Tables(0), True, UseProgressSteps, True)
                End If

            Case eDBMS.ePostGreSQL
                Return InsertDataset_Insert(nTable, oDataSet.Tables(0), True, UseProgressSteps, True)
            Case Else
                ' Any other DBMS always inserts row by row, with False as the third argument and
                ' no bulk path.
                Return InsertDataset_Insert(nTable, oDataSet.Tables(0), False, UseProgressSteps, True)

        End Select


    End Function


#End Region


#End Region


End Class
