' Imports FFH species assessments from an Access monitoring source into tblFFHBewertung of the
' current SQL Server, PostgreSQL or Oracle database. ImportData_Arten first loads lookup tables
' for monitoring locations, species codes, existing assessments and KBS parameter definitions. It
' then hands source location IDs that are missing to ImportFehlendeOrte_Arten and known ones to
' ImportUpdateOrte_Arten, reloading the location table after each. Next it walks Daten_Arten row
' by row: it resolves species and location, collects replacement rows into
' _DataTable_tblFFHBewertung via AddRowFFHBewertung and queues the GUIDs of matching existing
' assessments in _GUIDs_Bewertung_Delete. Those GUIDs are deleted before the new rows are
' bulk-inserted, because the new rows reuse them, and CheckFFHBewertungen runs last for each row.
Imports System.Windows.Forms

Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class clsImport_FFH_Monitoring_MDB

#Region "Funktionen"

    ''' <summary>
    ''' Runs the species part of the import. A failed location step, or a cancel request between
    ''' rows, ends it early with _WorkState set to NoImport, the progress window closed and
    ''' WorkCanceled raised.
    ''' </summary>
    Private Sub ImportData_Arten()

        ' Locations of type 12 that carry a BfN location ID; used to tell new locations from known
        ' ones and to find GUID_Ort for a source ID and species.
        Dim dtGeoArten As DataTable = Nothing
        ' Species whose BfN_Code is set in tblArten; the first place a species code is looked up.
        Dim dtMappingArten As DataTable = Nothing
        ' Fallback species mapping from tblArtenIDMapping for subsystem 12, with ID_Art_SubSystem
        ' renamed to BfN_Code so the same filter works on both tables.
        Dim dtMappingArtOrte As DataTable = Nothing
        ' Existing single-year assessments (Flag_Zeitraum=0) of project 1, loaded once and
        ' searched in memory to find the GUIDs to replace.
        Dim dtBewertungArtOrte As DataTable = Nothing
        ' KBS definitions of project 1 with their mapping ID, data type and optional year range,
        ' used to map a source ParamID to a KBS.
        Dim dtKBS As DataTable = Nothing
        ' Shared buffer, used first for the mapping date text and then for the GUID list of the
        ' delete statement.
        Dim s As New System.Text.StringBuilder
        ' GUIDs of locations whose land ID has been checked in this run, so each location is
        ' loaded and stored at most once.
        Dim lOrteLandID_Mapped As New List(Of String)

        ' The queries differ between engines only in the null test; Oracle uses NVL with '-'
        ' because it treats an empty string as null.
        Select Case Application.Database.DBMS

            Case eDBMS.eSQLServer

                dtGeoArten = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, ID_Art_FFH_BFN AS ID_Art_FFH_BFN, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE ISNULL(ID_Ort_FFH_BFN,'') <> '' AND Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=12)").Tables(0)
                dtMappingArten = _App.Database.GetDataset("SELECT ID_Art AS ID_Art, BfN_Code AS BfN_Code FROM tblArten WHERE ISNULL(BfN_Code,'') <> ''").Tables(0)
                dtMappingArtOrte = _App.Database.GetDataset("SELECT ID_Art AS ID_Art, ID_Art_SubSystem AS BfN_Code FROM tblArtenIDMapping WHERE ID_SubSystem=12").Tables(0)
                dtBewertungArtOrte = _App.Database.GetDataset("SELECT tblFFHBewertung.GUID_Bewertung AS GUID_Bewertung, tblFFHBewertung.ID_KBS AS ID_KBS, tblFFHBewertung.GUID_Ort AS GUID_Ort, tblFFHBewertung.Jahr AS Jahr, tblFFHBewertung.ID_Art AS ID_Art FROM tblFFHBewertung LEFT OUTER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS WHERE Flag_Zeitraum=0 AND ID_Projekt=1").Tables(0)
                dtKBS = _App.Database.GetDataset("SELECT ID_KBS AS ID_KBS, ID_Mapping AS ID_Mapping, ID_DataType AS ID_DataType, JahrVon AS JahrVon, JahrBis AS JahrBis FROM tblFFHKBS WHERE ID_Projekt=1").Tables(0)

            Case eDBMS.ePostGreSQL

                dtGeoArten = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, ID_Art_FFH_BFN AS ID_Art_FFH_BFN, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE COALESCE(ID_Ort_FFH_BFN,'') <> '' AND Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=12)").Tables(0)
                dtMappingArten = _App.Database.GetDataset("SELECT ID_Art AS ID_Art, BfN_Code AS BfN_Code FROM tblArten WHERE COALESCE(BfN_Code,'') <> ''").Tables(0)
                dtMappingArtOrte = _App.Database.GetDataset("SELECT ID_Art AS ID_Art, ID_Art_SubSystem AS BfN_Code FROM tblArtenIDMapping WHERE ID_SubSystem=12").Tables(0)
                dtBewertungArtOrte = _App.Database.GetDataset("SELECT tblFFHBewertung.GUID_Bewertung AS GUID_Bewertung, tblFFHBewertung.ID_KBS AS ID_KBS, tblFFHBewertung.GUID_Ort AS GUID_Ort, tblFFHBewertung.Jahr AS Jahr, tblFFHBewertung.ID_Art AS ID_Art FROM tblFFHBewertung LEFT OUTER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS WHERE Flag_Zeitraum=0 AND ID_Projekt=1").Tables(0)
                dtKBS = _App.Database.GetDataset("SELECT ID_KBS AS ID_KBS, ID_Mapping AS ID_Mapping, ID_DataType AS ID_DataType, JahrVon AS JahrVon, JahrBis AS JahrBis FROM tblFFHKBS WHERE ID_Projekt=1").Tables(0)

            Case eDBMS.eOracle

                dtGeoArten = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, ID_Art_FFH_BFN AS ID_Art_FFH_BFN, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE NVL(ID_Ort_FFH_BFN,'-') <> '-' AND Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=12)").Tables(0)
                dtMappingArten = _App.Database.GetDataset("SELECT ID_Art AS ID_Art, BfN_Code AS BfN_Code FROM tblArten WHERE NVL(BfN_Code,'-') <> '-'").Tables(0)
                dtMappingArtOrte = _App.Database.GetDataset("SELECT ID_Art AS ID_Art, ID_Art_SubSystem AS BfN_Code FROM tblArtenIDMapping WHERE ID_SubSystem=12").Tables(0)
                dtBewertungArtOrte = _App.Database.GetDataset("SELECT tblFFHBewertung.GUID_Bewertung AS GUID_Bewertung, tblFFHBewertung.ID_KBS AS ID_KBS, tblFFHBewertung.GUID_Ort AS GUID_Ort, tblFFHBewertung.Jahr AS Jahr, tblFFHBewertung.ID_Art AS ID_Art FROM tblFFHBewertung LEFT OUTER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS WHERE Flag_Zeitraum=0 AND ID_Projekt=1").Tables(0)
                dtKBS = _App.Database.GetDataset("SELECT ID_KBS AS ID_KBS, ID_Mapping AS ID_Mapping, ID_DataType AS ID_DataType, JahrVon AS JahrVon, JahrBis AS JahrBis FROM tblFFHKBS WHERE ID_Projekt=1").Tables(0)

        End Select

        ' Evtl. nicht vorhandene Orte importieren
        If _Progress IsNot Nothing Then
            _Progress.InfoText = "Vorhandene Monitoring-Orte werden geprüft... Bitte warten..."
            ' DoEvents lets the progress window repaint before the source query blocks the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()
        End If

        Dim dt_Orte_Arten_Neu As DataTable
        ' Distinct location IDs from the source; each is a full FFH location ID, and its part
        ' before the first '-' is parsed further below as the species code.
        dt_Orte_Arten_Neu = _App.NetObjects.Access.GetDataSet(_Cnn_Source,
                                                              "SELECT DISTINCT(ID) AS ID_Ort_FFH_BfN FROM Daten_Arten", 0, False, Nothing, False, 0).Tables(0)

        Dim lortNeu As New List(Of String)
        Dim lortUpdate As New List(Of String)
        ' Sorts each trimmed ID into new (not in dtGeoArten) or existing. The Contains checks drop
        ' IDs that differ only in surrounding spaces, since DISTINCT ran on untrimmed values.
        For Each drOrtNeu As DataRow In dt_Orte_Arten_Neu.Rows
            If dtGeoArten.Select("ID_Ort_FFH_BFN='" & NZ(drOrtNeu("ID_Ort_FFH_BfN"), "").ToString.Trim & "'").Count = 0 Then
                If lortNeu.Contains(NZ(drOrtNeu("ID_Ort_FFH_BfN"), "").ToString.Trim) Then Continue For
                lortNeu.Add(NZ(drOrtNeu("ID_Ort_FFH_BfN"), "").ToString.Trim)
            Else
                If lortUpdate.Contains(NZ(drOrtNeu("ID_Ort_FFH_BfN"), "").ToString.Trim) Then Continue For
                lortUpdate.Add(NZ(drOrtNeu("ID_Ort_FFH_BfN"), "").ToString.Trim)
            End If
        Next

        If lortNeu.Count > 0 Then
            ' A False result aborts the whole import before any assessment is written.
            If ImportFehlendeOrte_Arten(lortNeu) = False Then
                _WorkState = eImportState.NoImport
                _Progress?.CloseProgress()
                _Progress = Nothing
                RaiseEvent WorkCanceled()
                Return
            End If

            ' Reloads the locations so the ones just created are found by the per-row lookup
            ' below; apart from the order of conditions, the query matches the first one.
            Select Case Application.Database.DBMS
                Case eDBMS.eSQLServer
                    dtGeoArten = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, ID_Art_FFH_BFN AS ID_Art_FFH_BFN, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE Flag_Deleted=0 AND ISNULL(ID_Ort_FFH_BFN,'') <> '' AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=12)").Tables(0)
                Case eDBMS.ePostGreSQL
                    dtGeoArten = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, ID_Art_FFH_BFN AS ID_Art_FFH_BFN, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE Flag_Deleted=0 AND COALESCE(ID_Ort_FFH_BFN,'') <> '' AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=12)").Tables(0)
                Case eDBMS.eOracle
                    dtGeoArten = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, ID_Art_FFH_BFN AS ID_Art_FFH_BFN, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE Flag_Deleted=0 AND NVL(ID_Ort_FFH_BFN,'-') <> '-' AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=12)").Tables(0)
            End Select

        End If

        If lortUpdate.Count > 0 Then
            ' Existing locations are updated even when new ones were just added; a False result
            ' aborts in the same way.
            If ImportUpdateOrte_Arten(lortUpdate) = False Then
                _WorkState = eImportState.NoImport
                _Progress?.CloseProgress()
                _Progress = Nothing
                RaiseEvent WorkCanceled()
                Return
            End If

            ' Reloaded so the per-row lookup sees the locations as they stand after the update.
            Select Case Application.Database.DBMS
                Case eDBMS.eSQLServer
                    dtGeoArten = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, ID_Art_FFH_BFN AS ID_Art_FFH_BFN, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE Flag_Deleted=0 AND ISNULL(ID_Ort_FFH_BFN,'') <> '' AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=12)").Tables(0)
                Case eDBMS.ePostGreSQL
                    dtGeoArten = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, ID_Art_FFH_BFN AS ID_Art_FFH_BFN, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE Flag_Deleted=0 AND COALESCE(ID_Ort_FFH_BFN,'') <> '' AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=12)").Tables(0)
                Case eDBMS.eOracle
                    dtGeoArten = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, ID_Art_FFH_BFN AS ID_Art_FFH_BFN, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie WHERE Flag_Deleted=0 AND NVL(ID_Ort_FFH_BFN,'-') <> '-' AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=12)").Tables(0)
            End Select

        End If

        ' Bewertungen importieren
        Dim dt_Arten_ImpAusg As DataTable = _App.NetObjects.Access.GetDataSet(_Cnn_Source, "SELECT * FROM Daten_Arten", 0, False, Nothing, False, 0).Tables(0)
        ' Parameter values and mapping dates are loaded in full and filtered in memory for each
        ' source row by ID and Jahr.
        Dim dt_Arten_Param As DataTable = _App.NetObjects.Access.GetDataSet(_Cnn_Source, "SELECT * FROM Daten_Arten_Param_Jahr", 0, False, Nothing, False, 0).Tables(0)
        Dim dt_Arten_Kartierdat As DataTable = _App.NetObjects.Access.GetDataSet(_Cnn_Source, "SELECT * FROM Daten_Arten_Kartierdatum", 0, True, Nothing, False, 0).Tables(0)

        ' The progress range is the number of source rows in Daten_Arten; both skipped and
        ' imported rows advance it.
        If _Progress IsNot Nothing Then
            _Progress.InfoText = "FFH-Bewertungen (Arten) werden importiert... Bitte warten..."
            _Progress.MinValue = 0
            _Progress.MaxValue = dt_Arten_ImpAusg.Rows.Count
            _Progress.Value = 0
            System.Windows.Forms.Application.DoEvents()
        End If

        ' WHERE 1=0 returns no rows, only the column layout of tblFFHBewertung. This empty table
        ' is the buffer that AddRowFFHBewertung fills and the bulk insert writes.
        _DataTable_tblFFHBewertung = _App.Database.GetDataset("SELECT * FROM tblFFHBewertung WHERE 1=0").Tables(0)

        _GUIDs_Bewertung_Delete = New List(Of String)
        ' Current highest ID_Bewertung, read within the open transaction; it is re-read after each
        ' source row because the inserts and CheckFFHBewertungen change the table.
        _ID_Bewertung = CInt(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Bewertung", "tblFFHBewertung", "", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False))

        ' Counts rows since the last DoEvents call.
        Dim i As Integer = 0

        ' Bewertungsdaten in die Datenbank übertragen
        For Each drEx_MonitoringAusgWerte As DataRow In dt_Arten_ImpAusg.Rows
            ' Cancellation is checked only here, so it takes effect between source rows; rows
            ' written by earlier iterations are not undone here.
            If _WorkState = eImportState.CancelQuestioned Then
                _WorkState = eImportState.NoImport
                _Progress?.CloseProgress()
                _Progress = Nothing
                RaiseEvent WorkCanceled()
                Return
            End If

            ' Both buffers hold data for exactly one source row; everything in them is written or
            ' deleted at the end of this iteration.
            _DataTable_tblFFHBewertung.Rows.Clear()
            _GUIDs_Bewertung_Delete.Clear()

            ' Ausgangsdaten
            Dim sID As String = NZ(drEx_MonitoringAusgWerte.Item("ID"), "").ToString.Trim
            ' A missing Kartierungsjahr becomes 0, and year 0 then takes part in every filter
            ' below.
            Dim lYear As Integer = CInt(NZ(drEx_MonitoringAusgWerte.Item("Kartierungsjahr"), 0))

            ' Each skip logs a message, counts the row as done but not imported, and syncs the
            ' progress bar to that count.
            If sID.Trim = "" Then
                ImportStat.AddInformation("Keine ID für den Ort vorhanden")
                _ImportState.WorkStep(False, False)
                If _Progress IsNot Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            End If

            ' The species code is the part before the first '-'. An ID such as "X1-Y2" gives "X1";
            ' an ID without '-' cannot be assigned to a species.
            Dim iPos As Integer = sID.IndexOf("-")
            If iPos < 0 Then
                ImportStat.AddInformation("Keine gültige Artenzuordnung vorhanden; ID: " & sID)
                _ImportState.WorkStep(False, False)
                If _Progress IsNot Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            End If
            Dim sSpecCODE As String = sID.Substring(0, iPos)

            ' Derived from the full ID and used only in the final CheckFFHBewertungen call.
            Dim bl As eBundeslaender = Application.NetObjects.Functions.GetBundeslandFromFFHCode(sID)

            ' tblArten takes precedence over the subsystem mapping, and if a table has several
            ' matches, the first row decides.
            Dim dr() As DataRow = dtMappingArten.Select("BfN_Code='" & sSpecCODE & "'")
            If dr.Length = 0 Then dr = dtMappingArtOrte.Select("BfN_Code='" & sSpecCODE & "'")
            If dr.Length = 0 Then
                ImportStat.AddInformation("Keine gültige Artenzuordnung vorhanden; ID: " & sID)
                _ImportState.WorkStep(False, False)
                If _Progress IsNot Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            End If

            Dim lSpecID As Integer = CInt(NZ(dr(0).Item("ID_Art"), 0))

            ' The location must match both the full ID and the species, so a location stored for
            ' another species is not used.
            dr = dtGeoArten.Select("ID_Ort_FFH_BFN='" & sID & "' AND ID_Art_FFH_BFN=" & lSpecID)
            If dr.Length = 0 Then
                ImportStat.AddInformation("Kein gültiger FFH-Monitoring Ort vorhanden; ID: " & sID)
                _ImportState.WorkStep(False, False)
                If _Progress IsNot Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            End If

            ' Guards against a location row that has no usable GUID.
            Dim sGUID_Ort As String = NZ(dr(0).Item("GUID_Ort"), "").ToString
            If GUID_Empty(sGUID_Ort) Then
                ImportStat.AddInformation("Kein gültiger FFH-Monitoring Ort vorhanden; ID: " & sID)
                _ImportState.WorkStep(False, False)
                If _Progress IsNot Nothing Then _Progress.Value = _ImportState.NumDone
                Continue For
            End If

            ' Monitoringdaten
            Dim sPopABC As String = ""
            ' These three start empty, so a source without the *_Auto columns falls back to the
            ' plain ABC values below.
            Dim sHabitatABC As String = ""
            Dim sBeeinträchtigungenABC As String = ""
            Dim sLandID As String = NZ(drEx_MonitoringAusgWerte.Item("LandID"), "").ToString.Trim
            ' CLng throws if Habitatgroesse holds text that is not a number.
            Dim lHabitatGroesse As Long = CLng(NZ(drEx_MonitoringAusgWerte.Item("Habitatgroesse"), 0))
            Dim sPopABC_Ausg As String = NZ(drEx_MonitoringAusgWerte.Item("Pop_ABC"), "")
            ' When the optional *_Auto column exists and is not blank, its value becomes the "old"
            ' index further below; the plain column always supplies the "new" index.
            If dt_Arten_ImpAusg.Columns.Contains("Pop_ABC_Auto") Then sPopABC = NZ(drEx_MonitoringAusgWerte.Item("Pop_ABC_Auto"), "")
            Dim sGrundPopABC As String = NZ(drEx_MonitoringAusgWerte.Item("Grund_Pop_ABC"), "")
            Dim sHabitatABC_Ausg As String = NZ(drEx_MonitoringAusgWerte.Item("Habitat_ABC"), "")
            If dt_Arten_ImpAusg.Columns.Contains("Habitat_ABC_Auto") Then sHabitatABC = NZ(drEx_MonitoringAusgWerte.Item("Habitat_ABC_Auto"), "")
            Dim sGrundHabitatABC As String = NZ(drEx_MonitoringAusgWerte.Item("Grund_Habitat_ABC"), "")
            Dim sBeeinträchtigungenABC_Ausg As String = NZ(drEx_MonitoringAusgWerte.Item("Beeintraechtigungen_ABC"), "")
            If dt_Arten_ImpAusg.Columns.Contains("Beeintraechtigungen_ABC_Auto") Then sBeeinträchtigungenABC = NZ(drEx_MonitoringAusgWerte.Item("Beeintraechtigungen_ABC_Auto"), "")
            Dim sGrundBeeinträchtigungenABC As String = NZ(drEx_MonitoringAusgWerte.Item("Grund_Beeintraechtigungen_ABC"), "")
            Dim sBemerkungen As String = NZ(drEx_MonitoringAusgWerte.Item("Bemerkungen"), "")

            ' Example: Pop_ABC_Auto blank and Pop_ABC "B" gives sPopABC "B", so the old and new
            ' population indices are both 2.
            If sPopABC.Trim = "" Then sPopABC = sPopABC_Ausg
            If sHabitatABC.Trim = "" Then sHabitatABC = sHabitatABC_Ausg
            If sBeeinträchtigungenABC.Trim = "" Then sBeeinträchtigungenABC = sBeeinträchtigungenABC_Ausg

            ' The filter runs on dtBewertungArtOrte in memory. Only Oracle keeps any braces in the
            ' FormatGUID_Std result; SQL Server falls under Case Else, which builds the same
            ' string as PostgreSQL.
            Dim sFilterBew As String
            Select Case Application.Database.DBMS
                Case eDBMS.eOracle
                    sFilterBew = "ID_Art=" & lSpecID & " AND Jahr=" & lYear & " AND GUID_Ort='" & FormatGUID_Std(sGUID_Ort) & "'"
                Case eDBMS.ePostGreSQL
                    sFilterBew = "ID_Art=" & lSpecID & " AND Jahr=" & lYear & " AND GUID_Ort='" & FormatGUID_Std(sGUID_Ort).Replace("{", "").Replace("}", "") & "'"
                Case Else
                    sFilterBew = "ID_Art=" & lSpecID & " AND Jahr=" & lYear & " AND GUID_Ort='" & FormatGUID_Std(sGUID_Ort).Replace("{", "").Replace("}", "") & "'"
            End Select

            ' Land IDs are applied at most once per location and only to empty fields, so existing
            ' values are never overwritten.
            If sLandID <> "" Then
                If lOrteLandID_Mapped.Contains(FormatGUID_Std(sGUID_Ort)) = False Then
                    Dim bChangeLandID As Boolean = False

                    Dim otMonobase As New clsOrt(Application, sGUID_Ort, False)

                    ' Because ID_Ort_FFH_Land is blank and sLandID is not, the inner test always
                    ' holds, so a blank land ID is always filled.
                    If otMonobase.ID_Ort_FFH_Land.Trim = "" Then
                        If otMonobase.ID_Ort_FFH_Land.Trim <> sLandID Then
                            otMonobase.ID_Ort_FFH_Land = sLandID
                            bChangeLandID = True
                        End If
                    End If

                    ' Nummer is set only when it is blank and Ortsbezeichnung is blank too,
                    ' because the inner test compares the empty Nummer with Ortsbezeichnung.
                    If otMonobase.Nummer.Trim = "" Then
                        If otMonobase.Nummer.Trim <> sLandID AndAlso otMonobase.Nummer.Trim.ToLower = otMonobase.Ortsbezeichnung.Trim.ToLower Then
                            otMonobase.Nummer = sLandID
                            bChangeLandID = True
                        End If
                    End If

                    ' The location is stored only when a field changed.
                    If bChangeLandID Then
                        otMonobase.Store()
                    End If

                    ' Recorded even when nothing changed, so later rows for the same location skip
                    ' the load.
                    lOrteLandID_Mapped.Add(FormatGUID_Std(sGUID_Ort))
                End If
            End If

            ' Each KBS group below follows one pattern: get its KBS ID, find an existing
            ' assessment for the same species, year and location, reuse its GUID and queue it for
            ' deletion, then add a replacement row with that GUID or a new one.
            Dim sGUID_Bewertung_Undefined As String = ""
            Dim lIDKBS_Undefined As Integer = Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.Population)

            dr = dtBewertungArtOrte.Select(sFilterBew & " AND ID_KBS=" & lIDKBS_Undefined)
            If dr.Length > 0 Then
                sGUID_Bewertung_Undefined = FormatGUID_Std(NZ(dr(0).Item("GUID_Bewertung").ToString, ""))
                If _GUIDs_Bewertung_Delete.Contains(sGUID_Bewertung_Undefined) = False Then _GUIDs_Bewertung_Delete.Add(sGUID_Bewertung_Undefined)
            End If

            ' Habitat size is stored under the Population KBS as NumPersonen_Art. With a size of 0
            ' or less no row is added, but an existing row is still queued and so is removed.
            If lHabitatGroesse > 0 Then
                If GUID_Empty(sGUID_Bewertung_Undefined) Then sGUID_Bewertung_Undefined = Guid.NewGuid.ToString
                AddRowFFHBewertung(sGUID_Bewertung_Undefined, lSpecID, lIDKBS_Undefined, eFFHDataType.NumPersonen_Art, sGUID_Ort, lYear, 0, 0, lHabitatGroesse.ToString, "", "", "")
            End If

            ' Collects every parseable mapping date for this ID and year as dd.MM.yyyy, joined by
            ' ", ". Two valid dates give two such values with one separator; unparseable entries
            ' are dropped without a message.
            dr = dt_Arten_Kartierdat.Select("ID='" & sID & "' AND Jahr=" & lYear)
            s.Clear()
            For Each dr_Ex_Kartierdat As DataRow In dr
                If IsDate(NZ(dr_Ex_Kartierdat.Item("KartierDat"), "")) Then
                    If s.Length > 0 Then s.Append(", ")
                    s.Append(CDate(NZ(dr_Ex_Kartierdat.Item("KartierDat"), "")).ToString("dd.MM.yyyy"))
                End If
            Next

            ' Reset before each group so a GUID found for the previous group is never reused.
            sGUID_Bewertung_Undefined = ""
            lIDKBS_Undefined = Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.Kartiertermin)

            dr = dtBewertungArtOrte.Select(sFilterBew & " AND ID_KBS=" & lIDKBS_Undefined)
            If dr.Length > 0 Then
                sGUID_Bewertung_Undefined = FormatGUID_Std(NZ(dr(0).Item("GUID_Bewertung").ToString, ""))
                If _GUIDs_Bewertung_Delete.Contains(sGUID_Bewertung_Undefined) = False Then _GUIDs_Bewertung_Delete.Add(sGUID_Bewertung_Undefined)
            End If

            ' Mapping dates are stored under the Kartiertermin KBS as AllgemeineBemerkung text.
            If s.ToString.Trim <> "" Then
                If GUID_Empty(sGUID_Bewertung_Undefined) Then sGUID_Bewertung_Undefined = Guid.NewGuid.ToString
                AddRowFFHBewertung(sGUID_Bewertung_Undefined, lSpecID, lIDKBS_Undefined, eFFHDataType.AllgemeineBemerkung, sGUID_Ort, lYear, 0, 0, s.ToString, "", "", "")
            End If

            sGUID_Bewertung_Undefined = ""
            lIDKBS_Undefined = Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.allg_Bemerkung)

            dr = dtBewertungArtOrte.Select(sFilterBew & " AND ID_KBS=" & lIDKBS_Undefined)
            If dr.Length > 0 Then
                sGUID_Bewertung_Undefined = FormatGUID_Std(NZ(dr(0).Item("GUID_Bewertung").ToString, ""))
                If _GUIDs_Bewertung_Delete.Contains(sGUID_Bewertung_Undefined) = False Then _GUIDs_Bewertung_Delete.Add(sGUID_Bewertung_Undefined)
            End If

            ' The free remark goes under its own KBS; a blank remark adds nothing but still
            ' removes an existing one.
            If sBemerkungen.Trim <> "" Then
                If GUID_Empty(sGUID_Bewertung_Undefined) Then sGUID_Bewertung_Undefined = Guid.NewGuid.ToString
                AddRowFFHBewertung(sGUID_Bewertung_Undefined, lSpecID, lIDKBS_Undefined, eFFHDataType.AllgemeineBemerkung, sGUID_Ort, lYear, 0, 0, sBemerkungen, "", "", "")
            End If

            sGUID_Bewertung_Undefined = ""
            lIDKBS_Undefined = Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.ABC_Bewertung_Population)

            ' A, B and C map to indices 1 to 3, regardless of case and surrounding spaces;
            ' anything else, including blank, gives 0. Old comes from the automatic value and New
            ' from the plain source value.
            Dim lIDX_Old As Integer
            Select Case sPopABC.Trim.ToUpper
                Case "A" : lIDX_Old = 1
                Case "B" : lIDX_Old = 2
                Case "C" : lIDX_Old = 3
                Case Else : lIDX_Old = 0
            End Select

            Dim lIDX_New As Integer
            Select Case sPopABC_Ausg.Trim.ToUpper
                Case "A" : lIDX_New = 1
                Case "B" : lIDX_New = 2
                Case "C" : lIDX_New = 3
                Case Else : lIDX_New = 0
            End Select

            dr = dtBewertungArtOrte.Select(sFilterBew & " AND ID_KBS=" & CStr(lIDKBS_Undefined))
            If dr.Length > 0 Then
                sGUID_Bewertung_Undefined = FormatGUID_Std(NZ(dr(0).Item("GUID_Bewertung").ToString, ""))
                If _GUIDs_Bewertung_Delete.Contains(sGUID_Bewertung_Undefined) = False Then _GUIDs_Bewertung_Delete.Add(sGUID_Bewertung_Undefined)
            End If

            ' Unlike the groups above, the ABC rows are always added, even when both indices are
            ' 0, with the raw source value noted as Ausgangsdaten and the source reason passed
            ' last.
            If GUID_Empty(sGUID_Bewertung_Undefined) Then sGUID_Bewertung_Undefined = Guid.NewGuid.ToString
            AddRowFFHBewertung(sGUID_Bewertung_Undefined, lSpecID, lIDKBS_Undefined, eFFHDataType.Auswahl, sGUID_Ort, lYear, CInt(lIDX_Old), CInt(lIDX_New), "", "", "Ausgangsdaten: " & sPopABC_Ausg, sGrundPopABC)

            ' Same mapping and replacement as for population, applied to the habitat rating.
            sGUID_Bewertung_Undefined = ""
            lIDKBS_Undefined = Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.ABC_Bewertung_Habitat)

            Select Case sHabitatABC.Trim.ToUpper
                Case "A" : lIDX_Old = 1
                Case "B" : lIDX_Old = 2
                Case "C" : lIDX_Old = 3
                Case Else : lIDX_Old = 0
            End Select

            Select Case sHabitatABC_Ausg.Trim.ToUpper
                Case "A" : lIDX_New = 1
                Case "B" : lIDX_New = 2
                Case "C" : lIDX_New = 3
                Case Else : lIDX_New = 0
            End Select

            dr = dtBewertungArtOrte.Select(sFilterBew & " AND ID_KBS=" & CStr(lIDKBS_Undefined))
            If dr.Length > 0 Then
                sGUID_Bewertung_Undefined = FormatGUID_Std(NZ(dr(0).Item("GUID_Bewertung").ToString, ""))
                If _GUIDs_Bewertung_Delete.Contains(sGUID_Bewertung_Undefined) = False Then _GUIDs_Bewertung_Delete.Add(sGUID_Bewertung_Undefined)
            End If

            If GUID_Empty(sGUID_Bewertung_Undefined) Then sGUID_Bewertung_Undefined = Guid.NewGuid.ToString
            AddRowFFHBewertung(sGUID_Bewertung_Undefined, lSpecID, lIDKBS_Undefined, eFFHDataType.Auswahl, sGUID_Ort, lYear, CInt(lIDX_Old), CInt(lIDX_New), "", "", "Ausgangsdaten: " & sHabitatABC_Ausg, sGrundHabitatABC)

            ' Same mapping and replacement again, applied to the impairment rating.
            sGUID_Bewertung_Undefined = ""
            lIDKBS_Undefined = Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.ABC_Bewertung_Beeintraechtigungen)

            Select Case sBeeinträchtigungenABC.Trim.ToUpper
                Case "A" : lIDX_Old = 1
                Case "B" : lIDX_Old = 2
                Case "C" : lIDX_Old = 3
                Case Else : lIDX_Old = 0
            End Select

            Select Case sBeeinträchtigungenABC_Ausg.Trim.ToUpper
                Case "A" : lIDX_New = 1
                Case "B" : lIDX_New = 2
                Case "C" : lIDX_New = 3
                Case Else : lIDX_New = 0
            End Select

            dr = dtBewertungArtOrte.Select(sFilterBew & " AND ID_KBS=" & CStr(lIDKBS_Undefined))
            If dr.Length > 0 Then
                sGUID_Bewertung_Undefined = FormatGUID_Std(NZ(dr(0).Item("GUID_Bewertung").ToString, ""))
                If _GUIDs_Bewertung_Delete.Contains(sGUID_Bewertung_Undefined) = False Then _GUIDs_Bewertung_Delete.Add(sGUID_Bewertung_Undefined)
            End If

            If GUID_Empty(sGUID_Bewertung_Undefined) Then sGUID_Bewertung_Undefined = Guid.NewGuid.ToString
            AddRowFFHBewertung(sGUID_Bewertung_Undefined, lSpecID, lIDKBS_Undefined, eFFHDataType.Auswahl, sGUID_Ort, lYear, CInt(lIDX_Old), CInt(lIDX_New), "", "", "Ausgangsdaten: " & sBeeinträchtigungenABC_Ausg, sGrundBeeinträchtigungenABC)

            ' For MonitoringFlag only the removal happens: an existing row is queued for deletion,
            ' and this method adds no replacement.
            sGUID_Bewertung_Undefined = ""
            lIDKBS_Undefined = Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.MonitoringFlag)

            dr = dtBewertungArtOrte.Select(sFilterBew & " AND ID_KBS=" & CStr(lIDKBS_Undefined))
            If dr.Length > 0 Then
                sGUID_Bewertung_Undefined = FormatGUID_Std(NZ(dr(0).Item("GUID_Bewertung").ToString, ""))
                If _GUIDs_Bewertung_Delete.Contains(sGUID_Bewertung_Undefined) = False Then _GUIDs_Bewertung_Delete.Add(sGUID_Bewertung_Undefined)
            End If

            ' Parameter-Monitoring
            Dim dr_Ex_Param As DataRow() = dt_Arten_Param.Select("ID='" & sID & "' AND Jahr=" & lYear)
            ' Each parameter row for this ID and year becomes at most one assessment row, under
            ' the KBS mapped from its ParamID.
            For Each dr_Ex_MonitoringAufnahmepunkte As DataRow In dr_Ex_Param
                Dim lColParam As Integer = CInt(NZ(dr_Ex_MonitoringAufnahmepunkte.Item("ParamID"), 0))
                Dim sParamWert As String = NZ(dr_Ex_MonitoringAufnahmepunkte.Item("ParamWert"), "").ToString.Trim
                Dim sWert As String = NZ(dr_Ex_MonitoringAufnahmepunkte.Item("Wert"), "").ToString.Trim
                Dim sAutoWert As String = NZ(dr_Ex_MonitoringAufnahmepunkte.Item("AutoWert"), "").ToString.Trim
                Dim sGrund As String = NZ(dr_Ex_MonitoringAufnahmepunkte.Item("Grund"), "").ToString.Trim
                ' Cleared for each parameter row so the site remark is not repeated on parameter
                ' rows.
                sBemerkungen = ""
                Dim sGrundAutoBewertung As String = ""

                Dim lIDDataType As Integer = 0
                Dim lIDKBS As Integer = 0
                Dim lIDKBS_FMAutoWert As Integer = 0
                Dim lIDDataType_FMAutoWert As Integer = 0
                Dim sGUID_Bewertung As String = ""

                ' Year ranges decide the KBS. A row whose JahrVon lies after lYear is ignored, a
                ' row whose JahrBis lies before lYear is kept as a fallback, and any other row is
                ' current; the last current row wins. Example: K1 with JahrBis 2015 and K2 with
                ' JahrVon 2016 give K2 for 2020 and K1 for 2010.
                For Each drKBS As DataRow In dtKBS.Select("ID_Mapping=" & lColParam)
                    If NZ(drKBS.Item("JahrVon"), 0) > 0 AndAlso lYear < NZ(drKBS.Item("JahrVon"), 0) Then Continue For
                    If NZ(drKBS.Item("JahrBis"), 0) > 0 Then
                        If lYear > NZ(drKBS.Item("JahrBis"), 0) Then
                            lIDDataType_FMAutoWert = CInt(drKBS.Item("ID_DataType"))
                            lIDKBS_FMAutoWert = CInt(drKBS.Item("ID_KBS"))
                            Continue For
                        End If
                    End If
                    lIDDataType = CInt(drKBS.Item("ID_DataType"))  ' Überschreibt die LIdDataType nur, wenn es kein FromTo-Mapping gab, so dass die zeitlich korrekte KBS gewählt wird.
                    lIDKBS = CInt(drKBS.Item("ID_KBS"))
                Next

                ' Falls back to an expired KBS only when no current one exists, and logs that an
                ' outdated parameter set was used.
                If lIDKBS = 0 AndAlso lIDKBS_FMAutoWert > 0 Then
                    lIDDataType = lIDDataType_FMAutoWert
                    lIDKBS = lIDKBS_FMAutoWert
                    ImportStat.AddInformation("Es wurde ein veralteter Parametersatz verwendet; ParamID: " & lColParam)
                End If

                ' Parameters without any KBS are logged and skipped; the source row itself still
                ' counts as imported at the end.
                If lIDKBS = 0 Then
                    ImportStat.AddInformation("Kein gültiger FFH-Monitoring-Parameter vorhanden; ParamID: " & lColParam)
                    Continue For
                End If

                sGUID_Bewertung = ""

                dr = dtBewertungArtOrte.Select(sFilterBew & " AND ID_KBS=" & lIDKBS)
                If dr.Length > 0 Then
                    sGUID_Bewertung = FormatGUID_Std(NZ(dr(0).Item("GUID_Bewertung").ToString, ""))
                    If _GUIDs_Bewertung_Delete.Contains(sGUID_Bewertung) = False Then _GUIDs_Bewertung_Delete.Add(sGUID_Bewertung)
                End If

                Select Case sAutoWert.Trim.ToUpper
                    Case "A" : lIDX_Old = 1
                    Case "B" : lIDX_Old = 2
                    Case "C" : lIDX_Old = 3
                    Case Else : lIDX_Old = 0
                End Select

                Select Case sWert.Trim.ToUpper
                    Case "A" : lIDX_New = 1
                    Case "B" : lIDX_New = 2
                    Case "C" : lIDX_New = 3
                    Case Else : lIDX_New = 0
                End Select

                ' The manual value is kept only when it differs from the automatic one. Example:
                ' AutoWert "B" and Wert "B" give old 2 and new 0, while Wert "A" gives new 1.
                If lIDX_New = lIDX_Old Then lIDX_New = 0

                ' sGrundAutoBewertung is always empty at this point, so a parameter row is skipped
                ' exactly when both indices are 0 and ParamWert is blank. An existing row queued
                ' above is then removed without a replacement.
                If lIDX_Old = 0 AndAlso lIDX_New = 0 AndAlso sParamWert.Trim = "" AndAlso sGrundAutoBewertung.Trim = "" Then Continue For

                ' Grund becomes the reason for the override only when a differing manual value
                ' exists; it is passed as the separate Grund argument in every case.
                If lIDX_New > 0 Then sGrundAutoBewertung = sGrund

                If GUID_Empty(sGUID_Bewertung) Then sGUID_Bewertung = Guid.NewGuid.ToString
                AddRowFFHBewertung(sGUID_Bewertung, lSpecID, lIDKBS, CType(lIDDataType, eFFHDataType), sGUID_Ort, lYear, CInt(lIDX_Old), CInt(lIDX_New), sParamWert, sGrund, sBemerkungen, sGrundAutoBewertung)
            Next

            ' Bewertungsdaten "_DataTable_tblFFHBewertung" in die Datenbank übertragen

            ' Alte Bewertungen löschen
            s.Clear()
            ' FormatGUID turns each queued GUID into a literal for the current connection; the
            ' literals are joined by commas for the IN list.
            For Each sGUID As String In _GUIDs_Bewertung_Delete
                If s.Length > 0 Then s.Append(",")
                s.Append(FormatGUID(sGUID, Application.Database.OLEDBConnection, ",", True))
            Next

            ' Deletion must run before the insert because the replacement rows reuse the deleted
            ' GUIDs; Oracle compares in upper case.
            If s.Length > 0 Then
                Select Case Application.Database.DBMS
                    Case eDBMS.eOracle
                        Application.Database.Execute("DELETE FROM tblFFHBewertung WHERE UPPER(GUID_Bewertung) IN (" & s.ToString & ")")
                    Case Else
                        Application.Database.Execute("DELETE FROM tblFFHBewertung WHERE GUID_Bewertung IN (" & s.ToString & ")")
                End Select
            End If

            ' Writes the rows collected for this source row through the engine-specific bulk
            ' insert on the open connection and transaction; the buffer holds at least the three
            ' ABC rows here.
            Select Case Application.Database.DBMS

                Case eDBMS.eOracle
                    Application.NetObjects.Access.OracleBulkInsert(Application.Database.OLEDBConnection, "tblFFHBewertung", _DataTable_tblFFHBewertung, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, 0, True)
                Case eDBMS.ePostGreSQL
                    Application.NetObjects.Access.PostgreSQLBulkInsert(DirectCast(Application.Database.OLEDBConnection, Npgsql.NpgsqlConnection), "tblFFHBewertung", _DataTable_tblFFHBewertung, True)
                Case eDBMS.eSQLServer
                    Application.NetObjects.Access.SQLBulkInsert(DirectCast(Application.Database.OLEDBConnection, SqlClient.SqlConnection), "tblFFHBewertung", _DataTable_tblFFHBewertung, Application.Database.CommandTimeOut, DirectCast(Application.Database.OLEDBTransaction, SqlClient.SqlTransaction), 0, True)

            End Select
            ' Cleared so nothing is written twice; the loop also clears it at the start of each
            ' row.
            _DataTable_tblFFHBewertung.Rows.Clear()

            ' A cross-state code is passed to CheckFFHBewertungen as Hamburg.
            If bl = eBundeslaender.Uebergreifend Then bl = eBundeslaender.Hamburg
            Application.NetObjects.Functions.CheckFFHBewertungen(Application, lSpecID, sGUID_Ort, lYear, bl, True, 1)
            ' Re-read so _ID_Bewertung includes the rows just inserted before the next source row
            ' adds more.
            _ID_Bewertung = CInt(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Bewertung", "tblFFHBewertung", "", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False))

            ' Counts the row as done and imported; PerformStep advances the bar by one step.
            _ImportState.WorkStep(True, True)
            _Progress?.PerformStep()
            i += 1
            ' DoEvents runs once every 26 source rows. This keeps the window responsive and lets a
            ' cancel request arrive without slowing every row.
            If i > 25 Then
                System.Windows.Forms.Application.DoEvents()
                i = 0
            End If

        Next

    End Sub

#End Region

End Class
