' Imports habitat-type assessment data from the source database into tblFFHLRTBewertung and
' tblFFHLRTBewertungArten of the application database. The source tables are Daten_LRT,
' Daten_LRT_Param_Berichtszeitraum, Daten_LRT_Arten, Daten_LRT_Zusatzwerte and the optional
' Daten_LRT_Kartierdatum, all read through _Cnn_Source. ImportData_LRT first caches lookup tables
' from the target and creates or updates the monitoring places the source refers to, through
' ImportFehlendeOrte_LRT and ImportUpdateOrte_LRT. It then walks the source rows one at a time,
' queuing new assessments in the class-level buffers _DataTable_tblFFHLRTBewertung and
' _DataTable_tblFFHLRTBewertungArten and replaced ones in _GUIDs_Bewertung_Delete. For each row it
' deletes, bulk-inserts, patches typed values with UPDATE and finally calls
' CheckFFHLRTBewertungen. Progress, cancellation and statistics are shared with the rest of the
' class through _Progress, _WorkState, _ImportState and ImportStat.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Interfaces.clsImport_FFH_Monitoring_MDB
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Partial Public Class clsImport_FFH_Monitoring_MDB

#Region "LRT"

    ''' <summary>
    ''' Runs the whole import on the calling thread and calls DoEvents at intervals, so the progress
    ''' dialog repaints and a cancel request can change _WorkState. A failed place import or a
    ''' cancel closes the dialog, raises WorkCanceled and returns. Rows finished before that point
    ''' stay written, because each source row gets its own delete, insert and update round.
    ''' Diagnostic messages are collected in separate buffers and handed to ImportStat only after
    ''' the last row, grouped by kind.
    ''' </summary>
    Private Sub ImportData_LRT()
        Dim tblDaten As DataTable = Nothing
        Dim tblDaten_Param As DataTable = Nothing
        Dim tblDaten_Arten As DataTable = Nothing
        Dim tblDaten_Zusatzwerte As DataTable = Nothing
        Dim tblLRT As DataTable = Nothing
        Dim tblLRT_Ort As DataTable = Nothing
        Dim tblBewertung As DataTable = Nothing
        Dim tblFFHLRTKBS As DataTable = Nothing
        Dim ARTENBAUM_Dataset As DataTable = Nothing
        Dim tblDaten_Kartierdatum As DataTable = Nothing
        ' ProtokollBuffer collects general skip messages. Each ProtokollBuffer_* list holds one
        ' category of species diagnostics and is checked with Contains before Add, so a species
        ' that fails the same check on many rows is reported only once.
        Dim ProtokollBuffer As New List(Of String)
        Dim ProtokollBuffer_Artenbaum_ArtNich_vorhanden As New List(Of String)
        Dim ProtokollBuffer_Artenbaum_ArtLRT_vorhanden As New List(Of String)
        Dim ProtokollBuffer_Artenbaum_ArtLRT_vorhanden_andere_bez As New List(Of String)
        Dim ProtokollBuffer_BioGeoReg As New List(Of String)
        Dim ProtokollBuffer_Meer As New List(Of String)
        Dim ProtokollBuffer_Bundesland As New List(Of String)
        Dim ProtokollBuffer_Sonstige As New List(Of String)
        Dim data_rowsLRT As DataRow = Nothing
        Dim ort_detail As clsOrtsDetail
        Dim ort As clsOrt
        ' Formatted place GUIDs whose LandID and Nummer have already been checked, so clsOrt is
        ' loaded at most once per place during the whole import.
        Dim data_arr_OrtLRTVk_ExistsInOrtsdetail As New List(Of String)
        ' Formatted place GUIDs whose occurrence size was already handled, so only the first
        ' source row of a place with a positive size touches that place detail.
        Dim data_arr_OrtLRTVk_ExistsInOrtsdetail_Prot_NoAddress As New List(Of String)
        ' Filled once per written parameter assessment and used as the key of the typed value
        ' dictionaries below.
        Dim updateRow As udtBewertungData
        Dim Ort_Changed As Boolean
        Dim strWhere As String
        Dim sbWhere As New System.Text.StringBuilder()
        Dim data_rows() As DataRow
        Dim data_rows_zusatz() As DataRow
        Dim data_rows_check() As DataRow
        Dim e As DataSet
        ' Maps subsystem species IDs to target BfN codes, both trimmed and upper-cased. It
        ' translates the species codes composed from Taxtyp and Art in the species loop.
        Dim Dict_ALT_ID_BFN_BfN_Code As Dictionary(Of String, String)
        Dim ID As String = ""
        Dim Berichtszeitraum As Integer = 0
        Dim Jahr_Ort As Integer = 0
        Dim LRTGroesse As Long = 0
        Dim Vorkommengroesse As Long = 0
        Dim Kartierdatum As String = ""
        Dim LandID As String = ""
        Dim AIAktuell_ABC As String = ""
        Dim AIAktuell_ABC_Grund As String = ""
        Dim HabitatAktuell_ABC_Auto As String = ""
        Dim HabitatAktuell_ABC_Grund As String = ""
        Dim BeeintraechtigungenAktuell_ABC_Auto As String = ""
        Dim BeeintraechtigungenAktuell_ABC_Grund As String = ""
        Dim Bemerkung As String = ""
        Dim AI_ABC As String
        Dim Habitat_ABC As String
        Dim Beeintraechtigung_ABC As String
        Dim ID_LRT_FFH As Integer
        Dim ID_Ort_FFH As String = ""
        Dim ID_KBSLRT_Zusatz As Integer = 0
        Dim ID_Param_Maxis As Integer
        Dim ID_KBSLRT As Integer
        Dim ID_LRTArtenliste As Integer
        Dim ID_Bewertung_Ort As String = ""
        Dim Wert_Ort_Detail As String
        Dim Wert As String
        Dim Wert_Auto As String
        Dim Grund As String
        Dim ID_Art_BFN As Integer
        Dim Taxtyp As String
        Dim Art_BFN As String
        Dim BfN_Code As String
        Dim Where_LRTBAArten As String
        Dim BALRTArtenQuery As String
        Dim Where_LRTArt As String
        Dim Where_LRTAABund As String
        Dim ID_BioGeoReg As eBioGeogrRegion
        Dim Bundesland As eBundeslaender
        Dim LRT_AAneu As Boolean
        Dim GrenzeA As Double = 0
        Dim GrenzeC As Double = 0
        Dim ID_DataType_Auto As Integer
        Dim ID_LRTArtenliste_Auto As Integer = 0
        Dim GrenzeA_Auto As Double = 0
        Dim GrenzeC_Auto As Double = 0
        Dim ID_DataType As Integer

        ' Bew_A and Bew_Gu hold the encodings 1, 2 and 3 for grades A, B and C (0 for blank or
        ' anything else) in the fixed groups. Bew_Auto_A and Bew_GuAu do the same for parameters,
        ' and Bew_C receives the grade recomputed from the limits.
        Dim Bew_A As Integer = 0
        Dim Bew_Auto_A As Integer = 0
        Dim Bew_C As Integer = 0
        Dim Bew_Gu As Integer = 0
        Dim Bew_GuAu As Integer = 0
        Dim Bew_GuAu_Bsp As String = ""
        ' All four are per source row. list_dictBewertung keys each written parameter assessment
        ' by ID_KBSLRT, and the three typed dictionaries map such an assessment to an additional
        ' value that is written with UPDATE after the bulk insert.
        Dim list_dictBewertung As New Dictionary(Of Integer, udtBewertungData)
        Dim dictBewertung_Double As New Dictionary(Of udtBewertungData, Double)
        Dim dictBewertung_Long As New Dictionary(Of udtBewertungData, Integer)
        Dim dictBewertung_String As New Dictionary(Of udtBewertungData, String)
        ' ID_LRTArt values already linked to the current parameter assessment, so one species-tree
        ' entry is never linked twice, even when several source species resolve to it.
        Dim list_ID_LRTArt_In As New List(Of Integer)
        Dim sbQuery As New System.Text.StringBuilder()

        ' Distinct source place IDs, split into those with no matching place in the cached
        ' geometry table (to be created) and those that already exist (to be updated).
        Dim list_alle_fehlenden_Ort As New List(Of String)
        Dim list_Xchange_Ort As New List(Of String)

        ' One counter throttles DoEvents in both the species loop and the main row loop.
        Dim i_progress As Integer = 0

        Dict_ALT_ID_BFN_BfN_Code = New Dictionary(Of String, String)

        ' Builds the species ID translation for subsystem 12. The INNER JOIN keeps only mappings
        ' whose ID_Art exists in tblArten.
        e = _App.Database.GetDataset("SELECT tblArtenIDMapping.ID_Art_SubSystem AS ID_Art_SubSystem, tblArten.BfN_Code AS BfN_Code FROM tblArtenIDMapping " _
                                   & "INNER JOIN tblArten ON tblArtenIDMapping.ID_Art = tblArten.ID_Art and tblArtenIDMapping.ID_SubSystem =" & 12)
        For Each data_row As DataRow In e.Tables(0).Rows
            ' On duplicate keys the first mapping read wins; later rows with the same normalised
            ' key are ignored instead of making Add throw.
            If Dict_ALT_ID_BFN_BfN_Code.ContainsKey(NZ(data_row("ID_Art_SubSystem"), "").ToString.Trim.ToUpper) Then
            Else
                Dict_ALT_ID_BFN_BfN_Code.Add(NZ(data_row("ID_Art_SubSystem"), "").ToString.Trim.ToUpper, NZ(data_row("BfN_Code"), "").ToString.Trim.ToUpper)
            End If
        Next data_row

        ' The four lookup tables are loaded once into memory and queried with DataTable.Select
        ' inside the loop. The three DBMS branches differ only in the null-handling function;
        ' Oracle uses NVL with '-' because Oracle stores an empty string as NULL.
        Select Case Application.Database.DBMS
            Case eDBMS.eOracle
                ' Monitoring places are the non-deleted geometries that have an FFH place ID and
                ' carry place type 12, each returned with the LRT id it belongs to.
                tblLRT_Ort = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, " _
                                                    & "ID_LRT_FFH_BFN AS ID_LRT_FFH_BFN, " _
                                                    & "ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN " _
                                                    & "FROM tblGeometrie " _
                                                    & "WHERE NVL(ID_Ort_FFH_BFN,'-') <> '-' " _
                                                    & "AND Flag_Deleted=0 " _
                                                    & "AND GUID_Ort IN (SELECT GUID_Ort " _
                                                    & "FROM tblGeometrieOrtstypen " _
                                                    & "WHERE ID_Ortstyp=" & 12 & ")").Tables(0)
                ' Maps FFH habitat codes (CodeFFH) to the internal ID_LRT. Rows without a code are
                ' excluded, so an unknown code finds no match in the main loop.
                tblFFHLRTKBS = _App.Database.GetDataset("SELECT ID_LRT AS ID_LRT, " _
                                                    & "CodeFFH AS CodeFFH " _
                                                    & "FROM tblFFHLRT " _
                                                    & "WHERE NVL(CodeFFH,'-') <> '-'").Tables(0)
                ' Existing assessments with their GUIDs, used to find the assessment that will be
                ' replaced for a given LRT, year, place and KBSLRT group. The table is loaded only
                ' once, so assessments inserted during this import are not found by these lookups.
                tblBewertung = _App.Database.GetDataset("SELECT tblFFHLRTBewertung.GUID_Bewertung AS GUID_Bewertung, " _
                                                      & "tblFFHLRTBewertung.ID_KBSLRT AS ID_KBSLRT, " _
                                                      & "tblFFHLRTBewertung.GUID_Ort AS GUID_Ort, " _
                                                      & "tblFFHLRTBewertung.Jahr AS Jahr, " _
                                                      & "tblFFHLRTBewertung.ID_LRT AS ID_LRT FROM tblFFHLRTBewertung LEFT OUTER JOIN " _
                                                      & "tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT").Tables(0)
                ' Parameter definitions. ID_Mapping links a source ParamID to a KBSLRT group, a
                ' data type, an optional species list and the A and C limits, with an optional
                ' JahrVon/JahrBis validity range.
                tblLRT = _App.Database.GetDataset("SELECT ID_KBSLRT AS ID_KBSLRT, " _
                                                & "ID_LRT AS ID_LRT, " _
                                                & "ID_Mapping AS ID_Mapping, " _
                                                & "ID_DataType AS ID_DataType, " _
                                                & "ID_LRTArtenliste AS ID_LRTArtenliste, " _
                                                & "Grenze_A AS Grenze_A, " _
                                                & "Grenze_C AS Grenze_C, " _
                                                & "JahrVon AS JahrVon, " _
                                                & "JahrBis AS JahrBis " _
                                                & "FROM tblFFHKBSLRT").Tables(0)
            Case eDBMS.ePostGreSQL
                tblLRT_Ort = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, " _
                                                    & "ID_LRT_FFH_BFN AS ID_LRT_FFH_BFN, " _
                                                    & "ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN " _
                                                    & "FROM tblGeometrie " _
                                                    & "WHERE COALESCE(ID_Ort_FFH_BFN,'') <> '' " _
                                                    & "AND Flag_Deleted=0 " _
                                                    & "AND GUID_Ort IN (SELECT GUID_Ort " _
                                                    & "FROM tblGeometrieOrtstypen " _
                                                    & "WHERE ID_Ortstyp=" & 12 & ")").Tables(0)
                tblFFHLRTKBS = _App.Database.GetDataset("SELECT ID_LRT AS ID_LRT, " _
                                                       & "CodeFFH AS CodeFFH " _
                                                       & "FROM tblFFHLRT " _
                                                       & "WHERE COALESCE(CodeFFH,'') <> ''").Tables(0)
                tblBewertung = _App.Database.GetDataset("SELECT tblFFHLRTBewertung.GUID_Bewertung AS GUID_Bewertung, " _
                                                      & "tblFFHLRTBewertung.ID_KBSLRT AS ID_KBSLRT, " _
                                                      & "tblFFHLRTBewertung.GUID_Ort AS GUID_Ort, " _
                                                      & "tblFFHLRTBewertung.Jahr AS Jahr, " _
                                                      & "tblFFHLRTBewertung.ID_LRT AS ID_LRT FROM tblFFHLRTBewertung LEFT OUTER JOIN " _
                                                      & "tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT").Tables(0)
                tblLRT = _App.Database.GetDataset("SELECT ID_KBSLRT AS ID_KBSLRT, " _
                                                & "ID_LRT AS ID_LRT, " _
                                                & "ID_Mapping AS ID_Mapping, " _
                                                & "ID_DataType AS ID_DataType, " _
                                                & "ID_LRTArtenliste AS ID_LRTArtenliste, " _
                                                & "Grenze_A AS Grenze_A, " _
                                                & "Grenze_C AS Grenze_C, " _
                                                & "JahrVon AS JahrVon, " _
                                                & "JahrBis AS JahrBis " _
                                                & "FROM tblFFHKBSLRT").Tables(0)
            Case eDBMS.eSQLServer
                tblLRT_Ort = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, " _
                                                    & "ID_LRT_FFH_BFN AS ID_LRT_FFH_BFN, " _
                                                    & "ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN " _
                                                    & "FROM tblGeometrie " _
                                                    & "WHERE ISNULL(ID_Ort_FFH_BFN,'') <> '' " _
                                                    & "AND Flag_Deleted=0 " _
                                                    & "AND GUID_Ort IN (SELECT GUID_Ort " _
                                                    & "FROM tblGeometrieOrtstypen " _
                                                    & "WHERE ID_Ortstyp=" & 12 & ")").Tables(0)
                tblFFHLRTKBS = _App.Database.GetDataset("SELECT ID_LRT AS ID_LRT, " _
                                                       & "CodeFFH AS CodeFFH " _
                                                       & "FROM tblFFHLRT " _
                                                       & "WHERE ISNULL(CodeFFH,'') <> ''").Tables(0)
                tblBewertung = _App.Database.GetDataset("SELECT tblFFHLRTBewertung.GUID_Bewertung AS GUID_Bewertung, " _
                                                      & "tblFFHLRTBewertung.ID_KBSLRT AS ID_KBSLRT, " _
                                                      & "tblFFHLRTBewertung.GUID_Ort AS GUID_Ort, " _
                                                      & "tblFFHLRTBewertung.Jahr AS Jahr, " _
                                                      & "tblFFHLRTBewertung.ID_LRT AS ID_LRT FROM tblFFHLRTBewertung LEFT OUTER JOIN " _
                                                      & "tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT").Tables(0)
                tblLRT = _App.Database.GetDataset("SELECT ID_KBSLRT AS ID_KBSLRT, " _
                                                & "ID_LRT AS ID_LRT, " _
                                                & "ID_Mapping AS ID_Mapping, " _
                                                & "ID_DataType AS ID_DataType, " _
                                                & "ID_LRTArtenliste AS ID_LRTArtenliste, " _
                                                & "Grenze_A AS Grenze_A, " _
                                                & "Grenze_C AS Grenze_C, " _
                                                & "JahrVon AS JahrVon, " _
                                                & "JahrBis AS JahrBis " _
                                                & "FROM tblFFHKBSLRT").Tables(0)
        End Select

        '----- fehlende Orte einlesen -----
        If _Progress IsNot Nothing Then
            ' DoEvents lets the dialog repaint before the potentially long scan of source places.
            _Progress.InfoText = "Vorhandene Monitoring-Orte werden geprüft... Bitte warten..."
            System.Windows.Forms.Application.DoEvents()
        End If

        Dim dt_Alle_Daten_ID_Ort_FFH_BfN As DataTable
        ' DISTINCT over the source ID column gives one entry per place. Each entry is compared,
        ' trimmed, with the cached place table.
        dt_Alle_Daten_ID_Ort_FFH_BfN = _App.NetObjects.Access.GetDataSet(_Cnn_Source, "SELECT DISTINCT(ID) AS ID_Ort_FFH_BfN FROM Daten_LRT", 0, False, Nothing, False, 0).Tables(0)
        For Each ALT_ID_row As DataRow In dt_Alle_Daten_ID_Ort_FFH_BfN.Rows
            ' A place counts as existing when any cached place row has this ID, whatever its LRT;
            ' the LRT is checked later, per data row.
            If tblLRT_Ort.Select("ID_Ort_FFH_BFN='" & NZ(ALT_ID_row("ID_Ort_FFH_BfN"), "").ToString.Trim & "'").Count = 0 Then
                ' Contains also merges IDs that differ only by surrounding spaces, since each ID
                ' is trimmed before the test.
                If list_alle_fehlenden_Ort.Contains(NZ(ALT_ID_row("ID_Ort_FFH_BfN"), "").ToString.Trim) = False Then
                    list_alle_fehlenden_Ort.Add(NZ(ALT_ID_row("ID_Ort_FFH_BfN"), "").ToString.Trim)
                End If
            Else
                If list_Xchange_Ort.Contains(NZ(ALT_ID_row("ID_Ort_FFH_BfN"), "").ToString.Trim) = False Then
                    list_Xchange_Ort.Add(NZ(ALT_ID_row("ID_Ort_FFH_BfN"), "").ToString.Trim)
                End If
            End If
        Next
        '----- fehlende Orte einlesen -----

        '----- fehlende Orte importieren -----
        If list_alle_fehlenden_Ort.Count > 0 Then
            ' ImportFehlendeOrte_LRT reports success as a Boolean. False aborts the whole import
            ' before any assessment is touched, using the same close-and-raise sequence as a user
            ' cancel.
            If ImportFehlendeOrte_LRT(list_alle_fehlenden_Ort) = False Then
                _WorkState = clsEnums.eImportState.NoImport
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                RaiseEvent WorkCanceled()
                Exit Sub
            Else
                ' After new places are created, the place cache is reloaded so the main loop finds
                ' their GUIDs. These reload queries carry no Flag_Deleted condition, unlike the
                ' first load.
                Select Case Application.Database.DBMS
                    Case eDBMS.eOracle
                        tblLRT_Ort = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, " _
                                                            & "ID_LRT_FFH_BFN AS ID_LRT_FFH_BFN, " _
                                                            & "ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN " _
                                                            & "FROM tblGeometrie " _
                                                            & "WHERE NVL(ID_Ort_FFH_BFN,'-') <> '-' " _
                                                            & "AND GUID_Ort IN (SELECT GUID_Ort " _
                                                            & "FROM tblGeometrieOrtstypen " _
                                                            & "WHERE ID_Ortstyp=" & 12 & ")").Tables(0)
                    Case eDBMS.ePostGreSQL
                        tblLRT_Ort = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, " _
                                                            & "ID_LRT_FFH_BFN AS ID_LRT_FFH_BFN, " _
                                                            & "ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN " _
                                                            & "FROM tblGeometrie " _
                                                            & "WHERE COALESCE(ID_Ort_FFH_BFN,'') <> '' " _
                                                            & "AND GUID_Ort IN (SELECT GUID_Ort " _
                                                            & "FROM tblGeometrieOrtstypen " _
                                                            & "WHERE ID_Ortstyp=" & 12 & ")").Tables(0)
                    Case eDBMS.eSQLServer
                        tblLRT_Ort = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, " _
                                                            & "ID_LRT_FFH_BFN AS ID_LRT_FFH_BFN, " _
                                                            & "ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN " _
                                                            & "FROM tblGeometrie " _
                                                            & "WHERE ISNULL(ID_Ort_FFH_BFN,'') <> '' " _
                                                            & "AND GUID_Ort IN (SELECT GUID_Ort " _
                                                            & "FROM tblGeometrieOrtstypen " _
                                                            & "WHERE ID_Ortstyp=" & 12 & ")").Tables(0)
                End Select
            End If
        End If
        If list_Xchange_Ort.Count > 0 Then
            ' Existing places are updated the same way. A False result aborts the import, and
            ' success reloads the place cache with the same query as above.
            If ImportUpdateOrte_LRT(list_Xchange_Ort) = False Then
                _WorkState = clsEnums.eImportState.NoImport
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                RaiseEvent WorkCanceled()
                Exit Sub
            Else
                Select Case Application.Database.DBMS
                    Case eDBMS.eOracle
                        tblLRT_Ort = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, " _
                                                            & "ID_LRT_FFH_BFN AS ID_LRT_FFH_BFN, " _
                                                            & "ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN " _
                                                            & "FROM tblGeometrie " _
                                                            & "WHERE NVL(ID_Ort_FFH_BFN,'-') <> '-' " _
                                                            & "AND GUID_Ort IN (SELECT GUID_Ort " _
                                                            & "FROM tblGeometrieOrtstypen " _
                                                            & "WHERE ID_Ortstyp=" & 12 & ")").Tables(0)
                    Case eDBMS.ePostGreSQL
                        tblLRT_Ort = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, " _
                                                            & "ID_LRT_FFH_BFN AS ID_LRT_FFH_BFN, " _
                                                            & "ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN " _
                                                            & "FROM tblGeometrie " _
                                                            & "WHERE COALESCE(ID_Ort_FFH_BFN,'') <> '' " _
                                                            & "AND GUID_Ort IN (SELECT GUID_Ort " _
                                                            & "FROM tblGeometrieOrtstypen " _
                                                            & "WHERE ID_Ortstyp=" & 12 & ")").Tables(0)
                    Case eDBMS.eSQLServer
                        tblLRT_Ort = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, " _
                                                            & "ID_LRT_FFH_BFN AS ID_LRT_FFH_BFN, " _
                                                            & "ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN " _
                                                            & "FROM tblGeometrie " _
                                                            & "WHERE ISNULL(ID_Ort_FFH_BFN,'') <> '' " _
                                                            & "AND GUID_Ort IN (SELECT GUID_Ort " _
                                                            & "FROM tblGeometrieOrtstypen " _
                                                            & "WHERE ID_Ortstyp=" & 12 & ")").Tables(0)
                End Select
            End If
        End If
        '----- fehlende Orte importieren -----

        tblDaten = _App.NetObjects.Access.GetDataSet(_Cnn_Source, "SELECT * FROM Daten_LRT", 0, False, Nothing, False, 0).Tables(0)
        ' The parameter, species and additional-value tables are read in full and then filtered in
        ' memory by ID and Berichtszeitraum for each data row.
        tblDaten_Param = _App.NetObjects.Access.GetDataSet(_Cnn_Source, "SELECT * FROM Daten_LRT_Param_Berichtszeitraum", 0, False, Nothing, False, 0).Tables(0)
        tblDaten_Arten = _App.NetObjects.Access.GetDataSet(_Cnn_Source, "SELECT * FROM Daten_LRT_Arten", 0, False, Nothing, False, 0).Tables(0)
        tblDaten_Zusatzwerte = _App.NetObjects.Access.GetDataSet(_Cnn_Source, "SELECT * FROM Daten_LRT_Zusatzwerte", 0, False, Nothing, False, 0).Tables(0)
        ' The date table is optional. When it is absent, tblDaten_Kartierdatum stays Nothing and
        ' only the Kartierdatum column of Daten_LRT, if present, is used.
        If _App.NetObjects.Access.ExistTable(_Cnn_Source, "Daten_LRT_Kartierdatum", Nothing, False) Then
            tblDaten_Kartierdatum = _App.NetObjects.Access.GetDataSet(_Cnn_Source, "SELECT * FROM Daten_LRT_Kartierdatum", 0, True, Nothing, False, 0).Tables(0)
        End If

        ' The progress range equals the number of data rows, and every row advances it exactly
        ' once, whether it is imported or skipped.
        If _Progress IsNot Nothing Then
            _Progress.InfoText = "FFH-Bewertungen (LRT) werden importiert... Bitte warten..."
            _Progress.MinValue = 0
            _Progress.MaxValue = tblDaten.Rows.Count
            _Progress.Value = 0
            System.Windows.Forms.Application.DoEvents()
        End If

        'Create Bulk-DataTables:
        _DataTable_tblFFHLRTBewertung = _App.Database.GetDataset("SELECT * FROM tblFFHLRTBewertung WHERE 1=0").Tables(0)
        ' This buffer receives the species links created in the species loop and is bulk-inserted
        ' after the assessments.
        _DataTable_tblFFHLRTBewertungArten = _App.Database.GetDataset("SELECT * FROM tblFFHLRTBewertungArten WHERE 1=0").Tables(0)
        _GUIDs_Bewertung_Delete = New List(Of String)
        ' _ID_Bewertung starts from the current highest ID_Bewertung. It is read again at the end
        ' of every row, once that row's inserts are in the table.
        _ID_Bewertung = CInt(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Bewertung", "tblFFHLRTBewertung", "", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False))

        '----- Schleife über Datenarray Abgleich und Import -----

        For Each data_rowLRT As DataRow In tblDaten.Rows
            ' Cancellation is checked once per data row, before any work on it. Rows already
            ' finished remain in the database, and the buffered messages are never passed to
            ' ImportStat because the method returns first.
            If _WorkState = clsEnums.eImportState.CancelQuestioned Then
                _WorkState = clsEnums.eImportState.NoImport
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                RaiseEvent WorkCanceled()
                Exit Sub
            End If

            ' The buffers hold only the current row's work. They are cleared here as well as after
            ' the writes, so every row starts empty.
            _DataTable_tblFFHLRTBewertung.Rows.Clear()
            _DataTable_tblFFHLRTBewertungArten.Rows.Clear()
            ' The delete list is per row too, and it only ever receives GUIDs taken from the
            ' cached tblBewertung.
            _GUIDs_Bewertung_Delete.Clear()

            'Schlüsseldaten lesen:
            ID = NZ(data_rowLRT("ID"), "").ToString.Trim 'ID_Ort_FFH_BFN
            ' A NULL Berichtszeitraum becomes 0. GetFFHDataPeriodEndJahrByPeriod turns the period
            ' into the Jahr under which every assessment of this row is stored and looked up.
            Berichtszeitraum = CInt(NZ(data_rowLRT("Berichtszeitraum"), 0))
            Jahr_Ort = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Berichtszeitraum)

            ' A row without a place ID is counted as a failed step and skipped. The message cannot
            ' name the row, because the ID is its only key.
            If ID.Trim = "" Then
                ProtokollBuffer.Add("Keine ID_Ort_FFH_BFN für den Ort vorhanden")

                _ImportState.WorkStep(False, False)
                If _Progress IsNot Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            End If

            ' The habitat code is the part of the ID before the first hyphen, for example
            ' "9999-AB01" gives "9999". That code must appear as CodeFFH in tblFFHLRT.
            Dim pos_Trenner As Integer = ID.IndexOf("-")
            Dim LRTFFH As String = ID.Substring(0, pos_Trenner)

            ' State and biogeographic region are both derived from the full place ID. They drive
            ' the species-list lookup and the species diagnostics below.
            Bundesland = Application.NetObjects.Functions.GetBundeslandFromFFHCode(ID)
            ID_BioGeoReg = Application.NetObjects.Functions.GetFFHBioReg(ID)

            data_rows = tblFFHLRTKBS.Select("CodeFFH='" & LRTFFH & "'")
            If data_rows.Length = 0 Then
                ProtokollBuffer.Add("Keine gültige LRT-Zuordnung vorhanden; ID: " & ID)

                _ImportState.WorkStep(False, False)
                If _Progress IsNot Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            Else
                ID_LRT_FFH = CInt(NZ(data_rows(0)("ID_LRT"), 0))
            End If

            ' The place must exist with this exact ID and must also be assigned to the LRT derived
            ' from the code; otherwise the row is skipped.
            data_rows = tblLRT_Ort.Select("ID_Ort_FFH_BFN='" & ID & "' AND ID_LRT_FFH_BFN=" & CStr(ID_LRT_FFH))
            If data_rows.Length = 0 Then
                ProtokollBuffer.Add("Kein gültiger FFH-Monitoring Ort vorhanden; ID: " & ID)

                _ImportState.WorkStep(False, False)
                If _Progress IsNot Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            End If
            ' The GUID of the first matching place row; every lookup and write for this data row
            ' uses it.
            ID_Ort_FFH = NZ(data_rows(0)("GUID_Ort"), "").ToString
            ' A matching place row with an empty GUID_Ort is treated as missing as well.
            If GUID_Empty(ID_Ort_FFH) Then
                ProtokollBuffer.Add("Kein gültiger FFH-Monitoring Ort vorhanden; ID: " & ID)

                _ImportState.WorkStep(False, False)
                If _Progress IsNot Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            End If

            'Daten lesen:
            AIAktuell_ABC = ""
            ' The _Auto columns are optional in the source. Resetting them here keeps a value from
            ' the previous row from carrying over when a column is absent.
            HabitatAktuell_ABC_Auto = ""
            BeeintraechtigungenAktuell_ABC_Auto = ""
            LRTGroesse = CLng(NZ(data_rowLRT("LRTGroesse"), 0))
            Vorkommengroesse = CLng(NZ(data_rowLRT("Vorkommengroesse"), 0))
            Kartierdatum = ""
            ' The Kartierdatum column is optional. Without it, and without the date table, no text
            ' date is written.
            If tblDaten.Columns.Contains("Kartierdatum") Then
                Kartierdatum = NZ(data_rowLRT("Kartierdatum"), "").ToString.Trim
            End If
            LandID = NZ(data_rowLRT("LandID"), "").ToString.Trim
            AI_ABC = CStr(NZ(data_rowLRT("Arteninventar_ABC"), ""))
            If tblDaten.Columns.Contains("Arteninventar_ABC_Auto") Then
                AIAktuell_ABC = CStr(NZ(data_rowLRT("Arteninventar_ABC_Auto"), ""))
            End If
            AIAktuell_ABC_Grund = CStr(NZ(data_rowLRT("Grund_Arteninventar_ABC"), ""))
            Habitat_ABC = CStr(NZ(data_rowLRT("Habitat_ABC"), ""))
            If tblDaten.Columns.Contains("Habitat_ABC_Auto") Then
                HabitatAktuell_ABC_Auto = CStr(NZ(data_rowLRT("Habitat_ABC_Auto"), ""))
            End If
            HabitatAktuell_ABC_Grund = CStr(NZ(data_rowLRT("Grund_Habitat_ABC"), ""))
            Beeintraechtigung_ABC = CStr(NZ(data_rowLRT("Beeintraechtigungen_ABC"), ""))
            If tblDaten.Columns.Contains("Beeintraechtigungen_ABC_Auto") Then
                BeeintraechtigungenAktuell_ABC_Auto = CStr(NZ(data_rowLRT("Beeintraechtigungen_ABC_Auto"), ""))
            End If
            BeeintraechtigungenAktuell_ABC_Grund = CStr(NZ(data_rowLRT("Grund_Beeintraechtigungen_ABC"), ""))
            Bemerkung = CStr(NZ(data_rowLRT("Bemerkungen"), ""))


            'Gesamtbewertung der Parameter speichern(reset):
            If AIAktuell_ABC.Trim = "" Then AIAktuell_ABC = AI_ABC

            ' When no current grade is supplied, the base grade is used in its place, so the two
            ' grades coincide.
            If HabitatAktuell_ABC_Auto.Trim = "" Then HabitatAktuell_ABC_Auto = Habitat_ABC

            If BeeintraechtigungenAktuell_ABC_Auto.Trim = "" Then BeeintraechtigungenAktuell_ABC_Auto = Beeintraechtigung_ABC

            ' strWhere filters the in-memory tblBewertung, not the database, and selects existing
            ' assessments for this LRT, year and place; each group below appends its own
            ' ID_KBSLRT. The Oracle branch keeps whatever braces FormatGUID_Std produces, while
            ' the other branches strip them.
            Select Case Application.Database.DBMS
                Case eDBMS.eOracle
                    strWhere = "ID_LRT=" & CStr(ID_LRT_FFH) _
                                    & " AND Jahr=" & Jahr_Ort _
                                    & " AND GUID_Ort='" & CStr(FormatGUID_Std(ID_Ort_FFH)) & "'"
                Case eDBMS.ePostGreSQL
                    strWhere = "ID_LRT=" & CStr(ID_LRT_FFH) _
                                    & " AND Jahr=" & Jahr_Ort _
                                    & " AND GUID_Ort='" & CStr(FormatGUID_Std(ID_Ort_FFH)).Replace("{", "").Replace("}", "") & "'"
                Case Else
                    strWhere = "ID_LRT=" & CStr(ID_LRT_FFH) _
                                    & " AND Jahr=" & Jahr_Ort _
                                    & " AND GUID_Ort='" & CStr(FormatGUID_Std(ID_Ort_FFH)).Replace("{", "").Replace("}", "") & "'"
            End Select

            ' The state place number is applied at most once per place per import, and only when
            ' the source row supplies one.
            If LandID <> "" Then
                If data_arr_OrtLRTVk_ExistsInOrtsdetail.Contains(CStr(FormatGUID_Std(ID_Ort_FFH))) = False Then
                    Ort_Changed = False
                    ort = New clsOrt(Application, ID_Ort_FFH, False)
                    If ort.ID_Ort_FFH_Land.Trim = "" Then
                        ' The outer test already requires an empty Land ID, and LandID is not
                        ' empty here, so this inner test always passes. An existing Land ID is
                        ' therefore never overwritten.
                        If ort.ID_Ort_FFH_Land.Trim <> LandID Then
                            ort.ID_Ort_FFH_Land = LandID
                            Ort_Changed = True
                        End If
                    End If
                    If ort.Nummer.Trim = "" Then
                        If ort.Nummer.Trim <> LandID Then
                            ' Nummer is replaced only while it is blank and equal, ignoring case,
                            ' to the trimmed Ortsbezeichnung. That means the place name must be
                            ' blank too; in every other case the number is left unchanged.
                            If ort.Nummer.Trim.ToLower = ort.Ortsbezeichnung.Trim.ToLower Then
                                ort.Nummer = LandID
                                Ort_Changed = True
                            End If
                        End If
                    End If
                    ' Store is called only when a field actually changed, so unchanged places
                    ' cause no write.
                    If Ort_Changed Then ort.Store()
                    data_arr_OrtLRTVk_ExistsInOrtsdetail.Add(CStr(FormatGUID_Std(ID_Ort_FFH)))
                End If
            End If

            ' The occurrence size is written as place detail 126, once per place and only when
            ' positive. The detail is stored only if its current text differs from the new number.
            If Vorkommengroesse > 0 Then
                If Not data_arr_OrtLRTVk_ExistsInOrtsdetail_Prot_NoAddress.Contains(CStr(FormatGUID_Std(ID_Ort_FFH))) Then
                    ort_detail = New clsOrtsDetail(Application, ID_Ort_FFH, 126)
                    If ort_detail.Wert.Trim <> Vorkommengroesse.ToString.Trim Then
                        ort_detail.Wert = Vorkommengroesse.ToString
                        ort_detail.Store(True)
                    End If
                    data_arr_OrtLRTVk_ExistsInOrtsdetail_Prot_NoAddress.Add(CStr(FormatGUID_Std(ID_Ort_FFH)))
                End If
            End If


            'Gesamtbewertung der Parameter speichern:
            '----------------------------------------
            'Bewertung

            'Kartierdatum
            ID_Bewertung_Ort = ""
            ' Every group follows the same replace pattern: if an assessment for this LRT, year,
            ' place and group exists, its GUID is queued for deletion and reused. A new row with
            ' that GUID is queued only when there is a value, so an existing assessment is deleted
            ' even when the source now has no value for it.
            ID_KBSLRT = Application.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Kartierdatum)
            data_rows = tblBewertung.Select(strWhere & " AND ID_KBSLRT=" & ID_KBSLRT)
            If data_rows.Length > 0 Then
                ID_Bewertung_Ort = FormatGUID_Std(CStr(NZ(data_rows(0)("GUID_Bewertung").ToString, "")))
                If Not _GUIDs_Bewertung_Delete.Contains(ID_Bewertung_Ort) Then _GUIDs_Bewertung_Delete.Add(ID_Bewertung_Ort)
            End If

            ' The area is stored as a number-type assessment, with the area as its text value and
            ' both grades 0. A size of 0 or NULL writes nothing.
            If LRTGroesse > 0 Then
                ' GUID_Empty also covers the "" set above, so a fresh GUID is generated only when
                ' no existing assessment was found.
                If GUID_Empty(ID_Bewertung_Ort) Then ID_Bewertung_Ort = System.Guid.NewGuid.ToString

                AddRowFFHLRTBewertung(ID_Bewertung_Ort, ID_LRT_FFH, ID_KBSLRT, clsEnums.eFFHDataType.gr_er_zahl, ID_Ort_FFH, Jahr_Ort, 0, 0, CStr(LRTGroesse), "", "", "")
            End If

            'Kartierdatum (Text)
            If tblDaten_Kartierdatum IsNot Nothing Then
                ' When the date table exists, its dates replace the Kartierdatum column. Non-date
                ' values are skipped, and the rest are joined in row order as dd.MM.yyyy separated
                ' by ", ". If no row holds a valid date, the text ends up empty.
                data_rows_check = tblDaten_Kartierdatum.Select("ID='" & ID & "' AND Berichtszeitraum=" & Berichtszeitraum.ToString)
                ' sbQuery is shared with the species criteria builder further down, so it must be
                ' cleared before each use.
                sbQuery.Clear()

                For Each data_rowCheck In data_rows_check
                    If IsDate(NZ(data_rowCheck("KartierDat"), "")) Then
                        If sbQuery.Length > 0 Then sbQuery.Append(", ")
                        sbQuery.Append(CDate(NZ(data_rowCheck("KartierDat"), "")).ToString("dd.MM.yyyy"))
                    End If
                Next
                ' This overrides any value read from the Kartierdatum column above, including with
                ' an empty string.
                Kartierdatum = sbQuery.ToString
            End If

            ID_Bewertung_Ort = ""
            ID_KBSLRT = Application.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Kartierdatum_Text)
            data_rows = tblBewertung.Select(strWhere & " AND ID_KBSLRT=" & ID_KBSLRT)
            If data_rows.Length > 0 Then
                ID_Bewertung_Ort = FormatGUID_Std(CStr(NZ(data_rows(0)("GUID_Bewertung").ToString, "")))
                If Not _GUIDs_Bewertung_Delete.Contains(ID_Bewertung_Ort) Then _GUIDs_Bewertung_Delete.Add(ID_Bewertung_Ort)
            End If

            ' The text date is written as a text-type assessment, and only when it is not empty.
            If Kartierdatum.Trim <> "" Then
                If GUID_Empty(ID_Bewertung_Ort) Then ID_Bewertung_Ort = System.Guid.NewGuid.ToString

                AddRowFFHLRTBewertung(ID_Bewertung_Ort, ID_LRT_FFH, ID_KBSLRT, clsEnums.eFFHDataType.txt, ID_Ort_FFH, Jahr_Ort, 0, 0, Kartierdatum, "", "", "")
            End If

            'Bemerkung
            ID_Bewertung_Ort = ""
            ' The free-text remark is stored under the Kontrolle group as a text assessment.
            ID_KBSLRT = Application.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Kontrolle)
            data_rows = tblBewertung.Select(strWhere & " AND ID_KBSLRT=" & ID_KBSLRT)
            If data_rows.Length > 0 Then
                ID_Bewertung_Ort = FormatGUID_Std(CStr(NZ(data_rows(0)("GUID_Bewertung").ToString, "")))
                If Not _GUIDs_Bewertung_Delete.Contains(ID_Bewertung_Ort) Then _GUIDs_Bewertung_Delete.Add(ID_Bewertung_Ort)
            End If

            If Bemerkung.Trim <> "" Then
                If GUID_Empty(ID_Bewertung_Ort) Then ID_Bewertung_Ort = System.Guid.NewGuid.ToString

                AddRowFFHLRTBewertung(ID_Bewertung_Ort, ID_LRT_FFH, ID_KBSLRT, clsEnums.eFFHDataType.txt, ID_Ort_FFH, Jahr_Ort, 0, 0, Bemerkung, "", "", "")
            End If

            'Artenzahl + Flora (ArtenInventar)
            ID_Bewertung_Ort = ""

            ' Arteninventar, Habitat and Beeinträchtigungen are always written, even with blank
            ' grades, in which case both grade arguments are 0.
            ID_KBSLRT = Application.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Arteninventar)

            ' Grades map A to 1, B to 2 and C to 3 after trimming and upper-casing; anything else,
            ' including blank, becomes 0. The current grade goes into the seventh argument of
            ' AddRowFFHLRTBewertung and the base grade into the eighth, the same positions the
            ' parameter loop fills with the automatic and expert grades.
            Select Case AIAktuell_ABC.Trim.ToUpper
                Case "A"
                    Bew_A = 1
                Case "B"
                    Bew_A = 2
                Case "C"
                    Bew_A = 3
                Case Else
                    Bew_A = 0
            End Select

            Select Case AI_ABC.Trim.ToUpper
                Case "A"
                    Bew_Gu = 1
                Case "B"
                    Bew_Gu = 2
                Case "C"
                    Bew_Gu = 3
                Case Else
                    Bew_Gu = 0
            End Select

            data_rows = tblBewertung.Select(strWhere & " AND ID_KBSLRT=" & ID_KBSLRT)
            If data_rows.Length > 0 Then
                ID_Bewertung_Ort = FormatGUID_Std(CStr(NZ(data_rows(0)("GUID_Bewertung").ToString, "")))
                If Not _GUIDs_Bewertung_Delete.Contains(ID_Bewertung_Ort) Then _GUIDs_Bewertung_Delete.Add(ID_Bewertung_Ort)
            End If

            ' A fresh GUID is created only when the lookup above found no existing assessment for
            ' this group.
            If GUID_Empty(ID_Bewertung_Ort) Then ID_Bewertung_Ort = System.Guid.NewGuid.ToString

            ' The base grade is also recorded as the text "Ausgangsdaten: X", and the source
            ' reason goes into the last argument.
            AddRowFFHLRTBewertung(ID_Bewertung_Ort, ID_LRT_FFH, ID_KBSLRT, clsEnums.eFFHDataType.Bewertung, ID_Ort_FFH, Jahr_Ort, Bew_A, Bew_Gu, "", "", "Ausgangsdaten: " & AI_ABC, AIAktuell_ABC_Grund)

            'Habitat
            ID_Bewertung_Ort = ""

            ID_KBSLRT = Application.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Habitat)

            Select Case HabitatAktuell_ABC_Auto.Trim.ToUpper
                Case "A"
                    Bew_A = 1
                Case "B"
                    Bew_A = 2
                Case "C"
                    Bew_A = 3
                Case Else
                    Bew_A = 0
            End Select

            Select Case Habitat_ABC.Trim.ToUpper
                Case "A"
                    Bew_Gu = 1
                Case "B"
                    Bew_Gu = 2
                Case "C"
                    Bew_Gu = 3
                Case Else
                    Bew_Gu = 0
            End Select

            data_rows = tblBewertung.Select(strWhere & " AND ID_KBSLRT=" & ID_KBSLRT)
            If data_rows.Length > 0 Then
                ID_Bewertung_Ort = FormatGUID_Std(CStr(NZ(data_rows(0)("GUID_Bewertung").ToString, "")))
                If Not _GUIDs_Bewertung_Delete.Contains(ID_Bewertung_Ort) Then _GUIDs_Bewertung_Delete.Add(ID_Bewertung_Ort)
            End If

            If GUID_Empty(ID_Bewertung_Ort) Then ID_Bewertung_Ort = System.Guid.NewGuid.ToString

            AddRowFFHLRTBewertung(ID_Bewertung_Ort, ID_LRT_FFH, ID_KBSLRT, clsEnums.eFFHDataType.Bewertung, ID_Ort_FFH, Jahr_Ort, Bew_A, Bew_Gu, "", "", "Ausgangsdaten: " & Habitat_ABC, HabitatAktuell_ABC_Grund)

            'Beeinträchtigungen
            ID_Bewertung_Ort = ""

            ID_KBSLRT = Application.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Beeintraechtigungen)

            Select Case BeeintraechtigungenAktuell_ABC_Auto.Trim.ToUpper
                Case "A"
                    Bew_A = 1
                Case "B"
                    Bew_A = 2
                Case "C"
                    Bew_A = 3
                Case Else
                    Bew_A = 0
            End Select

            Select Case Beeintraechtigung_ABC.Trim.ToUpper
                Case "A"
                    Bew_Gu = 1
                Case "B"
                    Bew_Gu = 2
                Case "C"
                    Bew_Gu = 3
                Case Else
                    Bew_Gu = 0
            End Select

            data_rows = tblBewertung.Select(strWhere & " AND ID_KBSLRT=" & ID_KBSLRT)
            If data_rows.Length > 0 Then
                ID_Bewertung_Ort = FormatGUID_Std(CStr(NZ(data_rows(0)("GUID_Bewertung").ToString, "")))
                If Not _GUIDs_Bewertung_Delete.Contains(ID_Bewertung_Ort) Then _GUIDs_Bewertung_Delete.Add(ID_Bewertung_Ort)
            End If

            If GUID_Empty(ID_Bewertung_Ort) Then ID_Bewertung_Ort = System.Guid.NewGuid.ToString

            AddRowFFHLRTBewertung(ID_Bewertung_Ort, ID_LRT_FFH, ID_KBSLRT, clsEnums.eFFHDataType.Bewertung, ID_Ort_FFH, Jahr_Ort, Bew_A, Bew_Gu, "", "", "Ausgangsdaten: " & Beeintraechtigung_ABC, BeeintraechtigungenAktuell_ABC_Grund)


            'Monitoring-Parameter:
            ID_Bewertung_Ort = ""
            ' For the annual-data group, an existing assessment is only queued for deletion here.
            ' ID_Bewertung_Ort is reset at the top of each parameter below, so this GUID is not
            ' reused for a new row.
            ID_KBSLRT = Application.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.MV_Jahresdaten)
            data_rows = tblBewertung.Select(strWhere & " AND ID_KBSLRT=" & ID_KBSLRT)
            If data_rows.Length > 0 Then
                ID_Bewertung_Ort = FormatGUID_Std(CStr(NZ(data_rows(0)("GUID_Bewertung").ToString, "")))
                If Not _GUIDs_Bewertung_Delete.Contains(ID_Bewertung_Ort) Then _GUIDs_Bewertung_Delete.Add(ID_Bewertung_Ort)
            End If

            'MaXis-Parameter importieren:

            list_dictBewertung.Clear()
            dictBewertung_Double.Clear()
            dictBewertung_Long.Clear()
            dictBewertung_String.Clear()

            ' Each parameter row of this place and period is resolved to a KBSLRT group through
            ' ID_Mapping and written as its own assessment.
            data_rows = tblDaten_Param.Select("ID='" & ID & "' AND Berichtszeitraum=" & Berichtszeitraum.ToString)
            For Each data_row In data_rows
                ' A NULL ParamID becomes 0 and is then logged as unmapped unless a definition has
                ' ID_Mapping 0.
                ID_Param_Maxis = CInt(NZ(data_row("ParamID"), 0))
                Wert_Ort_Detail = NZ(data_row("ParamWert"), "").ToString.Trim
                Wert = NZ(data_row("Wert"), "").ToString.Trim
                Wert_Auto = NZ(data_row("AutoWert"), "").ToString.Trim
                Grund = NZ(data_row("Grund"), "").ToString.Trim
                ' Bemerkung is reused for parameters and set empty here; the row's remark was
                ' already queued above.
                Bemerkung = ""
                Bew_GuAu_Bsp = ""
                ID_KBSLRT = 0
                ID_DataType = 0
                ID_LRTArtenliste = 0
                GrenzeA = 0
                GrenzeC = 0
                ID_Bewertung_Ort = ""
                ID_KBSLRT_Zusatz = 0
                ID_DataType_Auto = 0
                ID_LRTArtenliste_Auto = 0
                GrenzeA_Auto = 0
                GrenzeC_Auto = 0

                ' Unlike the additional values, parameters are matched by ID_Mapping alone,
                ' without the LRT.
                data_rows_check = tblLRT.Select("ID_Mapping=" & ID_Param_Maxis)
                If data_rows_check.Length = 0 Then
                    ProtokollBuffer.Add("Kein gültiger FFH-Monitoring Parameter vorhanden; ID: " & ID & "; ParamID: " & ID_Param_Maxis)
                    Continue For
                End If

                ' Chooses the parameter set valid for Jahr_Ort. Sets starting after the year are
                ' ignored, sets that ended before it become the fallback, and all others become
                ' current; if several qualify, the last one wins. For example, with Jahr_Ort 2018,
                ' a set with JahrBis 2012 is the fallback and a set with JahrVon 2013 and no
                ' JahrBis is current.
                For Each data_row_check In data_rows_check
                    If NZ(data_row_check("JahrVon"), 0) > 0 AndAlso Jahr_Ort < NZ(data_row_check("JahrVon"), 0) Then
                        Continue For
                    End If

                    If NZ(data_row_check("JahrBis"), 0) > 0 Then
                        If Jahr_Ort > NZ(data_row_check("JahrBis"), 0) Then
                            'alte Parametersätze bis Jahr_Ort
                            ID_DataType_Auto = CInt(data_row_check("ID_DataType"))
                            ID_KBSLRT_Zusatz = CInt(data_row_check("ID_KBSLRT"))
                            ID_LRTArtenliste_Auto = CInt(data_row_check("ID_LRTArtenliste"))
                            GrenzeA_Auto = CDbl(data_row_check("Grenze_A"))
                            GrenzeC_Auto = CDbl(data_row_check("Grenze_C"))
                            Continue For
                        End If
                    End If

                    'aktuellen Parametersatz
                    ID_DataType = CInt(data_row_check("ID_DataType"))
                    ID_KBSLRT = CInt(data_row_check("ID_KBSLRT"))
                    ID_LRTArtenliste = CInt(data_row_check("ID_LRTArtenliste"))
                    GrenzeA = CDbl(data_row_check("Grenze_A"))
                    GrenzeC = CDbl(data_row_check("Grenze_C"))
                Next data_row_check

                ' Without a current set, the outdated set is used. This is logged directly to
                ' ImportStat, so the note appears before all buffered messages.
                If ID_KBSLRT = 0 AndAlso ID_KBSLRT_Zusatz > 0 Then
                    ID_DataType = ID_DataType_Auto
                    ID_KBSLRT = ID_KBSLRT_Zusatz
                    ID_LRTArtenliste = ID_LRTArtenliste_Auto
                    GrenzeA = GrenzeA_Auto
                    GrenzeC = GrenzeC_Auto
                    ImportStat.AddInformation("Es wurde ein veralteter Parametersatz verwendet; ParamID: " & ID_Param_Maxis)
                End If

                ' A ParamID with no usable set at all is logged and skipped.
                If ID_KBSLRT = 0 Then
                    ProtokollBuffer.Add("Kein gültiger FFH-Monitoring Parameter vorhanden; ID: " & ID & "; ParamID: " & ID_Param_Maxis)
                    Continue For
                End If

                'Duplikate überspringen:
                If list_dictBewertung.ContainsKey(ID_KBSLRT) Then Continue For

                ' The same replace pattern as above applies: an existing assessment for the group
                ' is queued for deletion and its GUID reused if a new row follows.
                data_rows_check = tblBewertung.Select(strWhere & " AND ID_KBSLRT=" & ID_KBSLRT)
                If data_rows_check.Length > 0 Then
                    ID_Bewertung_Ort = FormatGUID_Std(CStr(NZ(data_rows_check(0)("GUID_Bewertung").ToString, "")))
                    If Not _GUIDs_Bewertung_Delete.Contains(ID_Bewertung_Ort) Then _GUIDs_Bewertung_Delete.Add(ID_Bewertung_Ort)
                End If

                ' Both grade strings are trimmed and upper-cased before the A/B/C mapping.
                Dim DBW_A As String = Wert_Auto.Trim.ToUpper
                Dim DBW_G As String = Wert.Trim.ToUpper

                Select Case DBW_A
                    Case "A"
                        Bew_Auto_A = 1
                    Case "B"
                        Bew_Auto_A = 2
                    Case "C"
                        Bew_Auto_A = 3
                    Case Else
                        Bew_Auto_A = 0
                End Select


                Select Case DBW_G
                    Case "A"
                        Bew_GuAu = 1
                    Case "B"
                        Bew_GuAu = 2
                    Case "C"
                        Bew_GuAu = 3
                    Case Else
                        Bew_GuAu = 0
                End Select

                ' An expert grade equal to the automatic grade is dropped. For example, Wert "b"
                ' and AutoWert "B" both map to 2, so only the automatic grade 2 is kept and the
                ' expert grade becomes 0.
                If Bew_GuAu = Bew_Auto_A Then Bew_GuAu = 0

                ' A parameter with neither grade is kept only if it has a ParamWert. Bew_GuAu_Bsp
                ' is still empty at this point, so the test depends on Wert_Ort_Detail alone. An
                ' existing assessment for the group has already been queued for deletion before
                ' this skip.
                If Bew_Auto_A = 0 AndAlso Bew_GuAu = 0 Then
                    If Wert_Ort_Detail.Trim = "" AndAlso Bew_GuAu_Bsp.Trim = "" Then
                        Continue For
                    End If
                End If

                ' The reason is passed as the last argument only while an expert grade remains.
                If Bew_GuAu > 0 Then
                    Bew_GuAu_Bsp = Grund
                End If

                If GUID_Empty(ID_Bewertung_Ort) Then ID_Bewertung_Ort = System.Guid.NewGuid.ToString

                ' The value is stored as the Wert_Ort_Detail text. Typed values from the
                ' additional data are patched in later with UPDATE.
                AddRowFFHLRTBewertung(ID_Bewertung_Ort, ID_LRT_FFH, ID_KBSLRT, ID_DataType, ID_Ort_FFH, Jahr_Ort, Bew_Auto_A, Bew_GuAu, Wert_Ort_Detail, Grund, Bemerkung, Bew_GuAu_Bsp)

                ' udtBewertungData records the GUID, grades and A/C limits of this assessment, so
                ' the additional values below can be attached to it and graded against its limits.
                updateRow = New udtBewertungData
                updateRow.GUID_Bewertung = ID_Bewertung_Ort
                updateRow.ID_KBSLRT = ID_KBSLRT
                updateRow.ID_DataType = ID_DataType
                updateRow.Bewertung = Bew_Auto_A
                updateRow.Bewertung_Gutachterlich = Bew_GuAu
                updateRow.Grenze_A = GrenzeA
                updateRow.Grenze_C = GrenzeC
                updateRow.Bemerkung = Bemerkung
                updateRow.Grund = Grund
                updateRow.ID_Mapping = ID_Param_Maxis
                list_dictBewertung.Add(ID_KBSLRT, updateRow)

                ' Cleared per parameter, so the same species can be linked to different
                ' assessments but only once to each.
                list_ID_LRTArt_In.Clear()

                ' Species are linked only for parameters whose set names a species list and that
                ' have source species rows for the same place, period and Param_ID.
                If ID_LRTArtenliste > 0 Then
                    data_rows_check = tblDaten_Arten.Select("ID='" & ID & "' AND Berichtszeitraum=" & Berichtszeitraum.ToString & " AND Param_ID=" & ID_Param_Maxis)
                    If data_rows_check.Length > 0 Then
                        ' The species tree is loaded fresh for each such parameter, using the LRT,
                        ' list, year, state and region of this row. The previous DataTable is
                        ' disposed first.
                        If ARTENBAUM_Dataset IsNot Nothing Then ARTENBAUM_Dataset.Dispose()
                        ARTENBAUM_Dataset = Nothing

                        ARTENBAUM_Dataset = Application.NetObjects.Functions.GetFFHLRTArten(Application, ID_LRT_FFH, ID_LRTArtenliste, Jahr_Ort, Bundesland, ID_BioGeoReg, "")
                        ' Without a species tree, the parameter's assessment stays queued but no
                        ' species are linked. Continue For here moves on to the next parameter
                        ' row.
                        If ARTENBAUM_Dataset Is Nothing Then
                            ProtokollBuffer.Add("Keine gültige Artenliste vorhanden; ID: " & ID & "; ParamID: " & ID_Param_Maxis & "; ID_LRTArtenliste: " & ID_LRTArtenliste)
                            Continue For
                        End If

                        For Each data_row_arten In data_rows_check
                            ' DoEvents runs on every 26th increment, because the counter is reset
                            ' to 0 once it exceeds 25.
                            i_progress += 1
                            If i_progress > 25 Then
                                System.Windows.Forms.Application.DoEvents()
                                i_progress = 0
                            End If

                            Art_BFN = NZ(data_row_arten("Art"), "").ToString.Trim
                            Taxtyp = NZ(data_row_arten("Taxtyp"), "").ToString.Trim

                            ' The code is Taxtyp padded with spaces to four characters, then "_"
                            ' and the species value, all upper-case. Taxtyp "ab" with Art "12"
                            ' gives "AB  _12", and Taxtyp "abc" gives "ABC _12"; other lengths get
                            ' no padding.
                            Select Case Taxtyp.Trim.Length
                                Case 3
                                    BfN_Code = Taxtyp.Trim.ToUpper & " _" & Art_BFN.Trim.ToUpper
                                Case 2
                                    BfN_Code = Taxtyp.Trim.ToUpper & "  _" & Art_BFN.Trim.ToUpper
                                Case Else
                                    BfN_Code = Taxtyp.Trim.ToUpper & "_" & Art_BFN.Trim.ToUpper
                            End Select

                            ' If the composed code is a known subsystem ID, it is replaced by the
                            ' mapped BfN code; otherwise it is looked up unchanged.
                            If Dict_ALT_ID_BFN_BfN_Code.ContainsKey(BfN_Code) Then
                                BfN_Code = Dict_ALT_ID_BFN_BfN_Code.Item(BfN_Code)
                            End If

                            ' The species is searched in the tree by exact BfN_Code. A hit links
                            ' its ID_LRTArt to the current assessment GUID, which must parse as a
                            ' GUID for New Guid.
                            data_rows_zusatz = ARTENBAUM_Dataset.Select("BfN_Code='" & BfN_Code & "'")
                            If data_rows_zusatz.Length > 0 Then
                                ' Continue For here skips only this species and moves to the next
                                ' source species row.
                                If list_ID_LRTArt_In.Contains(CInt(NZ(data_rows_zusatz(0)("ID_LRTArt"), 0))) Then Continue For

                                data_rowsLRT = _DataTable_tblFFHLRTBewertungArten.NewRow()
                                With data_rowsLRT
                                    .Item("GUID_Bewertung") = New System.Guid(ID_Bewertung_Ort)
                                    .Item("ID_LRTArt") = CInt(NZ(data_rows_zusatz(0)("ID_LRTArt"), 0))
                                End With
                                _DataTable_tblFFHLRTBewertungArten.Rows.Add(data_rowsLRT)

                                list_ID_LRTArt_In.Add(CInt(NZ(data_rows_zusatz(0)("ID_LRTArt"), 0)))
                            Else
                                ' This branch writes nothing; it only works out why the species is
                                ' missing from the tree. It tests, in order, existence in
                                ' tblArten, LRT assignment, the list's species filter, region, sea
                                ' and state, and logs the first failing check once in its own
                                ' buffer.
                                ID_Art_BFN = CInt(NZ(Application.Database.DLookup("ID_Art", "tblArten", "UPPER(BfN_Code)='" & BfN_Code.Trim.ToUpper.Replace("'", "''") & "'"), 0))
                                If ID_Art_BFN = 0 Then
                                    If Not ProtokollBuffer_Artenbaum_ArtNich_vorhanden.Contains("Art nicht vorhanden; BfN_Code: " & BfN_Code.Trim.ToUpper) Then
                                        ProtokollBuffer_Artenbaum_ArtNich_vorhanden.Add("Art nicht vorhanden; BfN_Code: " & BfN_Code.Trim.ToUpper)
                                    End If
                                    Continue For
                                End If

                                ' The list's configuration supplies an SQL fragment for
                                ' tblFFHLRTArten, an optional filter on tblArten, and a flag that
                                ' switches on the sea condition. These fragments are inserted into
                                ' the DCount criteria exactly as stored.
                                BALRTArtenQuery = CStr(NZ(Application.Database.DLookup("QueryLRTArten", "tblFFHLRTArtenListen", "ID_LRTArtenliste=" & ID_LRTArtenliste), ""))
                                Where_LRTAABund = CStr(NZ(Application.Database.DLookup("QueryArten", "tblFFHLRTArtenListen", "ID_LRTArtenliste=" & ID_LRTArtenliste), ""))
                                LRT_AAneu = CBool(NZ(Application.Database.DLookup("QueryAdditional_ID_Meer", "tblFFHLRTArtenListen", "ID_LRTArtenliste=" & ID_LRTArtenliste), 0))
                                ' In these checks, ID_LRT 0 counts as valid for every habitat
                                ' type.
                                Where_LRTArt = "ID_Art=" & ID_Art_BFN & " AND ID_LRT IN (0," & ID_LRT_FFH & ") AND " & BALRTArtenQuery
                                Where_LRTBAArten = "ID_Art=" & ID_Art_BFN & " AND ID_LRT=" & ID_LRT_FFH & " AND " & BALRTArtenQuery

                                ' Check 1 asks whether the species is assigned to this LRT, or to
                                ' LRT 0, under the list's query at all.
                                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblFFHLRTArten", Where_LRTArt, 0, Application.Database.OLEDBTransaction, False) = 0 Then
                                    If Not ProtokollBuffer_Artenbaum_ArtLRT_vorhanden.Contains("Art für LRT nicht vorhanden; BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN) Then
                                        ProtokollBuffer_Artenbaum_ArtLRT_vorhanden.Add("Art für LRT nicht vorhanden; BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN)
                                    End If
                                    Continue For
                                End If

                                ' Check 2 runs only when the list has a species filter, and
                                ' requires the species to satisfy that filter in tblArten as well.
                                If Where_LRTAABund.Trim <> "" Then
                                    If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblFFHLRTArten", Where_LRTArt & " AND " & BALRTArtenQuery & " AND ID_Art IN (SELECT ID_Art FROM tblArten WHERE " & Where_LRTAABund & ")", 0, Application.Database.OLEDBTransaction, False) = 0 Then
                                        If Not ProtokollBuffer_Artenbaum_ArtLRT_vorhanden_andere_bez.Contains("Art für LRT nicht vorhanden (MBCS-Artenbaum); BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN & "; QueryArten: " & CStr(Where_LRTAABund)) Then
                                            ProtokollBuffer_Artenbaum_ArtLRT_vorhanden_andere_bez.Add("Art für LRT nicht vorhanden (MBCS-Artenbaum); BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN & "; QueryArten: " & CStr(Where_LRTAABund))
                                        End If
                                        Continue For
                                    End If
                                End If

                                ' Check 3 requires the region to be 0 or the row's region.
                                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblFFHLRTArten", Where_LRTArt & " AND ID_BioGeoReg IN (0," & CInt(ID_BioGeoReg) & ")", 0, Application.Database.OLEDBTransaction, False) = 0 Then
                                    If Not ProtokollBuffer_BioGeoReg.Contains("Art für LRT nicht vorhanden (BioGeoReg); BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN & "; BioGeoReg: " & CInt(ID_BioGeoReg)) Then
                                        ProtokollBuffer_BioGeoReg.Add("Art für LRT nicht vorhanden (BioGeoReg); BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN & "; BioGeoReg: " & CInt(ID_BioGeoReg))
                                    End If
                                    Continue For
                                End If

                                ' Check 4 runs only for lists with the sea flag: North Sea places
                                ' accept ID_Meer 3 or 1, and every other region accepts 3 or 2.
                                If LRT_AAneu Then
                                    Select Case ID_BioGeoReg
                                        Case eBioGeogrRegion.Marin_Nordsee
                                            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblFFHLRTArten", Where_LRTArt & " AND ID_Meer IN (3,1)", 0, Application.Database.OLEDBTransaction, False) = 0 Then
                                                If Not ProtokollBuffer_Meer.Contains("Art für LRT nicht vorhanden (Meer); BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN & "; Meer: Nordsee") Then
                                                    ProtokollBuffer_Meer.Add("Art für LRT nicht vorhanden (Meer); BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN & "; Meer: Nordsee")
                                                End If
                                                Continue For
                                            End If
                                        Case Else
                                            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblFFHLRTArten", Where_LRTArt & " AND ID_Meer IN (3,2)", 0, Application.Database.OLEDBTransaction, False) = 0 Then
                                                If Not ProtokollBuffer_Meer.Contains("Art für LRT nicht vorhanden (Meer); BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN & "; Meer: Ostsee") Then
                                                    ProtokollBuffer_Meer.Add("Art für LRT nicht vorhanden (Meer); BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN & "; Meer: Ostsee")
                                                End If
                                                Continue For
                                            End If
                                    End Select
                                End If

                                'Thüringer Artenstand geht noch nicht, deshalb STH-Artenstand nehmen
                                If Bundesland = eBundeslaender.Thüringen Then Bundesland = eBundeslaender.Sachsen_Anhalt

                                ' sbQuery combines checks 1 to 4 into one criterion, to which the
                                ' state test below adds its flag column.
                                sbQuery.Clear()
                                sbQuery.Append(Where_LRTArt)

                                If Where_LRTAABund.Trim <> "" Then
                                    sbQuery.Append(" AND ID_Art IN (SELECT ID_Art FROM tblArten WHERE " & Where_LRTAABund & ")")
                                End If

                                sbQuery.Append(" AND ID_BioGeoReg IN (0," & CInt(ID_BioGeoReg) & ")")

                                If LRT_AAneu Then
                                    Select Case ID_BioGeoReg
                                        Case eBioGeogrRegion.Marin_Nordsee
                                            sbQuery.Append(" AND ID_Meer IN (3,1)")
                                        Case Else
                                            sbQuery.Append(" AND ID_Meer IN (3,2)")
                                    End Select
                                End If

                                ' The state is tested through a column named Flag_ followed by the
                                ' enum's numeric value; for example, a value of 7 tests Flag_7=1.
                                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblFFHLRTArten", sbQuery.ToString & " AND Flag_" & CInt(Bundesland) & "=1", 0, Application.Database.OLEDBTransaction, False) = 0 Then
                                    If Not ProtokollBuffer_Bundesland.Contains("Art für LRT nicht vorhanden (Bundesland); BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN & "; Bundesland: " & CInt(Bundesland)) Then
                                        ProtokollBuffer_Bundesland.Add("Art für LRT nicht vorhanden (Bundesland); BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN & "; Bundesland: " & CInt(Bundesland))
                                    End If
                                    Continue For
                                End If

                                ' When every check passes, the species is still absent from the
                                ' loaded tree, so it is logged under "anderer Grund".
                                If Not ProtokollBuffer_Sonstige.Contains("Art für LRT nicht vorhanden (anderer Grund); BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN) Then
                                    ProtokollBuffer_Sonstige.Add("Art für LRT nicht vorhanden (anderer Grund); BfN_Code: " & BfN_Code.Trim.ToUpper & "; ID_LRT: " & ID_LRT_FFH & "; ID_LRTArtenliste: " & ID_LRTArtenliste & "; ID_Art: " & ID_Art_BFN)
                                End If
                            End If
                        Next data_row_arten
                    End If
                End If
            Next data_row

            'Zusatzparameter:

            data_rows_zusatz = tblDaten_Zusatzwerte.Select("ID='" & ID & "' AND Berichtszeitraum=" & Berichtszeitraum.ToString)
            For Each data_row_zusatz In data_rows_zusatz
                ID_Param_Maxis = CInt(NZ(data_row_zusatz("ZParamID"), 0))
                Wert = NZ(data_row_zusatz("ZParamWert"), "").ToString.Trim

                ' ParamID 0, which includes NULL, is ignored.
                If ID_Param_Maxis = 0 Then Continue For

                ID_DataType = 0
                ID_Bewertung_Ort = ""

                ' Additional values are matched by ID_Mapping and LRT. If nothing matches, the
                ' ParamID is shortened by two and then by three trailing digits, so 12345 is
                ' retried as 123 and then as 12.
                data_rows_check = tblLRT.Select("ID_Mapping=" & ID_Param_Maxis & " AND ID_LRT=" & ID_LRT_FFH)
                If data_rows_check.Length = 0 Then
                    'Alte Praktische ID's
                    data_rows_check = tblLRT.Select("ID_Mapping=" & ID_Param_Maxis.ToString.Substring(0, ID_Param_Maxis.ToString.Length - 2) & " AND ID_LRT=" & ID_LRT_FFH)
                End If
                If data_rows_check.Length = 0 Then
                    'Alte Praktische ID's
                    data_rows_check = tblLRT.Select("ID_Mapping=" & ID_Param_Maxis.ToString.Substring(0, ID_Param_Maxis.ToString.Length - 3) & " AND ID_LRT=" & ID_LRT_FFH)
                End If
                If data_rows_check.Length = 0 Then
                    ProtokollBuffer.Add("Kein gültiger FFH-Monitoring Parameter vorhanden (Zusatzparameter); ID: " & ID & "; ParamID: " & ID_Param_Maxis & "; Jahr: " & Jahr_Ort)
                    Continue For
                End If

                ' The mapping is checked before the value, so an unknown ParamID is logged even
                ' when its value is empty.
                If Wert.Trim = "" Then Continue For

                ' The first matching set is used, with no JahrVon/JahrBis check.
                ID_DataType = CInt(data_rows_check(0)("ID_DataType"))
                ID_KBSLRT = CInt(data_rows_check(0)("ID_KBSLRT"))

                'mögliche Bewertungsparameter:
                If list_dictBewertung.ContainsKey(ID_KBSLRT) Then
                    Select Case ID_DataType
                        ' Plain numbers are stored as Double after "." is turned into ",", and
                        ' values that IsNumber rejects are dropped.
                        Case clsEnums.eFFHDataType.gr_er_zahl, clsEnums.eFFHDataType.Zahl, clsEnums.eFFHDataType.zahl_neg, clsEnums.eFFHDataType.zahl_unbegr, clsEnums.eFFHDataType.prozent, clsEnums.eFFHDataType.kleiner_zahl
                            If IsNumber(Wert) Then
                                dictBewertung_Double.Add(list_dictBewertung(ID_KBSLRT), CDbl_DE(Wert.Replace(".", ",")))
                            End If
                        ' For these data type ids the value is normalised to a fraction: above 1
                        ' it is divided by 100, then clamped to 0..1. For example, 45 becomes
                        ' 0.45, 150 becomes 1.5 and then 1, and -5 becomes 0.
                        Case 3, 15, 16, 17, 20, 25
                            If IsNumber(Wert) Then
                                If CDbl_DE(Wert) > 1 Then Wert = CStr(CDbl_DE(Wert) / 100)
                                If CDbl_DE(Wert) > 1 Then Wert = CStr(1)
                                If CDbl_DE(Wert) < 0 Then Wert = CStr(0)
                                dictBewertung_Double.Add(list_dictBewertung(ID_KBSLRT), CDbl_DE(Wert.Replace(".", ",")))
                            End If
                        ' For these data type ids the value is stored as an integer through CInt,
                        ' which rounds any fractional part.
                        Case 1, 9, 10, 11, 18, 23
                            If IsNumber(Wert.Trim) Then
                                dictBewertung_Long.Add(list_dictBewertung(ID_KBSLRT), CInt(Wert))
                            End If
                        ' Any other type is stored as text, cut to its first 255 characters.
                        Case Else
                            If Wert.ToString.Length > 255 Then Wert = Wert.ToString.Substring(0, 255)
                            dictBewertung_String.Add(list_dictBewertung(ID_KBSLRT), Wert)
                    End Select
                Else
                    ' Without a matching parameter assessment, the value becomes its own
                    ' assessment with both grades 0, following the replace pattern above.
                    data_rows = tblBewertung.Select(strWhere & " AND ID_KBSLRT=" & ID_KBSLRT)
                    If data_rows.Length > 0 Then
                        ID_Bewertung_Ort = FormatGUID_Std(CStr(NZ(data_rows(0)("GUID_Bewertung").ToString, "")))
                        If Not _GUIDs_Bewertung_Delete.Contains(ID_Bewertung_Ort) Then _GUIDs_Bewertung_Delete.Add(ID_Bewertung_Ort)
                    End If

                    If GUID_Empty(ID_Bewertung_Ort) Then ID_Bewertung_Ort = System.Guid.NewGuid.ToString

                    AddRowFFHLRTBewertung(ID_Bewertung_Ort, ID_LRT_FFH, ID_KBSLRT, ID_DataType, ID_Ort_FFH, Jahr_Ort, 0, 0, Wert, "", "", "")
                End If
            Next data_row_zusatz

            i_progress += 1
            If i_progress > 25 Then
                System.Windows.Forms.Application.DoEvents()
                i_progress = 0
            End If

            '----- Rows schreiben -----
            sbWhere.Clear()
            ' Collects every GUID queued for this row into one IN list, each formatted for the
            ' connection by FormatGUID.
            For Each ID_Bewertung_Ort In _GUIDs_Bewertung_Delete
                If sbWhere.Length > 0 Then sbWhere.Append(",")
                sbWhere.Append(FormatGUID(ID_Bewertung_Ort, Application.Database.OLEDBConnection, ",", True))
            Next ID_Bewertung_Ort

            ' Old rows and their species links are deleted before the inserts, because replacement
            ' rows reuse the same GUIDs. The Oracle branch compares against the upper-cased
            ' column.
            If sbWhere.Length > 0 Then
                Select Case Application.Database.DBMS
                    Case eDBMS.eOracle
                        Application.Database.Execute("DELETE FROM tblFFHLRTBewertung WHERE UPPER(GUID_Bewertung) IN (" & sbWhere.ToString & ")")
                        Application.Database.Execute("DELETE FROM tblFFHLRTBewertungArten WHERE UPPER(GUID_Bewertung) IN (" & sbWhere.ToString & ")")
                    Case Else
                        Application.Database.Execute("DELETE FROM tblFFHLRTBewertung WHERE GUID_Bewertung IN (" & sbWhere.ToString & ")")
                        Application.Database.Execute("DELETE FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung IN (" & sbWhere.ToString & ")")
                End Select
            End If

            ' Both buffers are written with the DBMS-specific bulk insert, assessments first and
            ' species links second.
            Select Case Application.Database.DBMS
                Case eDBMS.eOracle
                    Application.NetObjects.Access.OracleBulkInsert(Application.Database.OLEDBConnection, "tblFFHLRTBewertung", _DataTable_tblFFHLRTBewertung, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, 0, True)
                    Application.NetObjects.Access.OracleBulkInsert(Application.Database.OLEDBConnection, "tblFFHLRTBewertungArten", _DataTable_tblFFHLRTBewertungArten, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, 0, True)
                Case eDBMS.ePostGreSQL
                    Application.NetObjects.Access.PostgreSQLBulkInsert(Application.Database.OLEDBConnection, "tblFFHLRTBewertung", _DataTable_tblFFHLRTBewertung, True)
                    Application.NetObjects.Access.PostgreSQLBulkInsert(Application.Database.OLEDBConnection, "tblFFHLRTBewertungArten", _DataTable_tblFFHLRTBewertungArten, True)
                Case eDBMS.eSQLServer
                    Application.NetObjects.Access.SQLBulkInsert(Application.Database.OLEDBConnection, "tblFFHLRTBewertung", _DataTable_tblFFHLRTBewertung, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, 0, True)
                    Application.NetObjects.Access.SQLBulkInsert(Application.Database.OLEDBConnection, "tblFFHLRTBewertungArten", _DataTable_tblFFHLRTBewertungArten, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, 0, True)
            End Select

            ' The buffers are emptied right after writing, so nothing from this row can be
            ' inserted twice.
            _DataTable_tblFFHLRTBewertung.Rows.Clear()
            _DataTable_tblFFHLRTBewertungArten.Rows.Clear()

            ' These updates must follow the bulk insert, because they address the rows just
            ' inserted by GUID. The decimal comma is turned back into a point for the SQL literal.
            For Each dictRow In dictBewertung_Double
                Application.Database.Execute("UPDATE tblFFHLRTBewertung SET Wert_Double=" & dictRow.Value.ToString.Replace(",", ".") & " WHERE GUID_Bewertung=" & FormatGUID(dictRow.Key.GUID_Bewertung, Application.Database.OLEDBConnection, ",", True))

                ' With both limits 0 no grade can be computed, so only the value is stored.
                If dictRow.Key.Grenze_A = 0 AndAlso dictRow.Key.Grenze_C = 0 Then Continue For
                ' GetFFHBewertung derives a grade from the value and the A/C limits. When that
                ' grade equals the imported automatic or expert grade, nothing more is done.
                Bew_C = _App.NetObjects.Functions.GetFFHBewertung(dictRow.Value, dictRow.Key.Grenze_A, dictRow.Key.Grenze_C)
                If Bew_C = dictRow.Key.Bewertung OrElse Bew_C = dictRow.Key.Bewertung_Gutachterlich Then Continue For

                Grund = dictRow.Key.Grund

                ' Without an expert grade, the imported automatic grade is stored as the expert
                ' grade and the reason text is appended. For example, Bewertung 2, expert 0 and a
                ' computed 3 store expert grade 2 with "…, Abweichung von automatischer Bewertung
                ' aufgrund aufbereiteter Altdaten". When an expert grade exists, the deviation is
                ' only logged.
                Select Case dictRow.Key.Bewertung_Gutachterlich
                    Case 0
                        If Grund.Trim <> "" Then Grund &= ", "
                        Grund &= "Abweichung von automatischer Bewertung aufgrund aufbereiteter Altdaten"

                        Application.Database.Execute("UPDATE tblFFHLRTBewertung SET Bewertung_Gutachterlich=" & dictRow.Key.Bewertung & ", Gutachterlich_Begruendung='" & Grund.Replace("'", "''") & "' " _
                                                    & " WHERE GUID_Bewertung=" & FormatGUID(dictRow.Key.GUID_Bewertung, Application.Database.OLEDBConnection, ",", True))
                    Case Else
                        ProtokollBuffer.Add("Abweichende Bewertung durch Zusatzinformation; ID: " & ID & "; ID_KBSLRT: " & dictRow.Key.ID_KBSLRT & "; Jahr: " & Jahr_Ort)
                End Select
            Next dictRow
            ' The dictionaries are cleared per row, because their keys refer to this row's
            ' assessments.
            dictBewertung_Double.Clear()

            ' Works like the Double case, for integer values.
            For Each dictRow In dictBewertung_Long
                Application.Database.Execute("UPDATE tblFFHLRTBewertung SET Wert_Long=" & CStr(dictRow.Value) & " WHERE GUID_Bewertung=" & FormatGUID(dictRow.Key.GUID_Bewertung, Application.Database.OLEDBConnection, ",", True))

                If dictRow.Key.Grenze_A = 0 AndAlso dictRow.Key.Grenze_C = 0 Then Continue For
                Bew_C = _App.NetObjects.Functions.GetFFHBewertung(dictRow.Value, dictRow.Key.Grenze_A, dictRow.Key.Grenze_C)
                If Bew_C = dictRow.Key.Bewertung OrElse Bew_C = dictRow.Key.Bewertung_Gutachterlich Then Continue For

                Grund = dictRow.Key.Grund

                Select Case dictRow.Key.Bewertung_Gutachterlich
                    Case 0
                        If Grund.Trim <> "" Then Grund &= ", "
                        Grund &= "Abweichung von automatischer Bewertung aufgrund aufbereiteter Altdaten"

                        Application.Database.Execute("UPDATE tblFFHLRTBewertung SET Bewertung_Gutachterlich=" & dictRow.Key.Bewertung & ", Gutachterlich_Begruendung='" & Grund.Replace("'", "''") & "' " _
                                                    & " WHERE GUID_Bewertung=" & FormatGUID(dictRow.Key.GUID_Bewertung, Application.Database.OLEDBConnection, ",", True))
                    Case Else
                        ProtokollBuffer.Add("Abweichende Bewertung durch Zusatzinformation; ID: " & ID & "; ID_KBSLRT: " & dictRow.Key.ID_KBSLRT & "; Jahr: " & Jahr_Ort)
                End Select
            Next dictRow
            dictBewertung_Long.Clear()

            ' Text values are written trimmed, with single quotes doubled, and are not graded.
            For Each dictRow In dictBewertung_String
                Application.Database.Execute("UPDATE tblFFHLRTBewertung SET Wert_String='" & dictRow.Value.Trim.Replace("'", "''") & "' WHERE GUID_Bewertung=" & FormatGUID(dictRow.Key.GUID_Bewertung, Application.Database.OLEDBConnection, ",", True))
            Next dictRow
            dictBewertung_String.Clear()

            ' Emptied so the next row's parameter groups start without entries.
            list_dictBewertung.Clear()


            'END Bewertung

            'Datenzeile abgleichen
            If Bundesland = eBundeslaender.Thüringen Then Bundesland = eBundeslaender.Sachsen_Anhalt

            ' Called after all of the row's writes, for the row's LRT, place and year, so it works
            ' on the final state of these assessments.
            Application.NetObjects.Functions.CheckFFHLRTBewertungen(Application, ID_LRT_FFH, ID_Ort_FFH, Jahr_Ort, Bundesland, True)

            ' Reading the maximum again keeps _ID_Bewertung in step with the rows just inserted.
            _ID_Bewertung = CInt(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Bewertung", "tblFFHLRTBewertung", "", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False))

            ' ----- Abgleich erfolgt in Prozedur CheckFFHLRTBewertung -----
            _ImportState.WorkStep(True, True)
            ' Successful rows count through WorkStep(True, True), while skipped rows use
            ' WorkStep(False, False).
            If _Progress IsNot Nothing Then _Progress.PerformStep()
        Next data_rowLRT

        ' The buffers are flushed in a fixed order: general messages first, then the species
        ' diagnostics by category. Within each buffer, messages keep the order in which they were
        ' added.
        For Each protok In ProtokollBuffer
            ImportStat.AddInformation(protok)
        Next

        For Each protok In ProtokollBuffer_Artenbaum_ArtNich_vorhanden
            ImportStat.AddInformation(protok)
        Next

        For Each protok In ProtokollBuffer_Artenbaum_ArtLRT_vorhanden
            ImportStat.AddInformation(protok)
        Next

        For Each protok In ProtokollBuffer_Artenbaum_ArtLRT_vorhanden_andere_bez
            ImportStat.AddInformation(protok)
        Next

        For Each protok In ProtokollBuffer_BioGeoReg
            ImportStat.AddInformation(protok)
        Next

        For Each protok In ProtokollBuffer_Meer
            ImportStat.AddInformation(protok)
        Next

        For Each protok In ProtokollBuffer_Bundesland
            ImportStat.AddInformation(protok)
        Next

        For Each protok In ProtokollBuffer_Sonstige
            ImportStat.AddInformation(protok)
        Next

    End Sub

#End Region


End Class
