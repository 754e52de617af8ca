' Builds the upload work lists for a cloud sync run in two passes over the same _CloudTables list,
' using one shared OLE DB connection and transaction. The first pass sets Flag_Service=1 and
' stamps Date_Changed on unflagged rows of each listed table. It does this across the whole table
' when the matching sync-all switch is set, or otherwise only for rows referenced by records
' already flagged 1 or -1 in tables such as tblDaten, tblTrash, tblAufnahme or tblGeometrie. The
' second pass reads the keys of flagged rows that were never uploaded or have changed since their
' last upload stamp, and passes them to _CloudTables.AddIDItems per table. The resulting total
' goes into _NumToUpload, while the class's status, log and error fields report progress, stop or
' failure.
Imports NORNERIO.Standard.Components
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web.Services.Protocols

Partial Public Class clsCloud
    Implements IDisposable

#Region "Upload"

#Region "Initialisierung"

    ''' <summary>
    ''' Returns True once the work lists are filled. Returns False when a stop request is seen
    ''' during marking or when any step throws; in the throwing case the error fields are set and
    ''' SyncErrorIntern is raised first. Updates already executed are not undone in this method, so
    ''' on failure the rows marked so far keep Flag_Service=1 and match the collection query on a
    ''' later run.
    ''' </summary>
    Private Function UploadDataToCloudInit() As Boolean

        Try
            ' The status switches to Upload before any database work, so it already reads Upload
            ' if the run stops or fails inside this method.
            SetNewSyncStatus(eSyncStatus.Upload)

            ' Marks the start of package assembly in the internal log; the matching success entry
            ' is written only after both passes and the count succeed.
            LogActionIntern("Upload-Datenpaket wird zusammengestellt")

            ' The connection is opened only when closed and is not closed here, because every
            ' Execute, ExistField and GetDataSet call below uses it together with the shared
            ' OLEDBTransaction.
            If _App.Database.IsConnectionOpen = False Then
                _App.Database.OLEDBConnection.Open()
            End If

            'Init update Flag_Service
            For i = 0 To _CloudTables.Count - 1

                ' A stop request is checked once per table, at the top of each marking iteration;
                ' flags already written for earlier tables stay in place.
                If _IsStopped = True Then
                    ' This path runs SyncStop and sets no error fields and raises no
                    ' SyncErrorIntern, unlike the Catch block.
                    SyncStop()
                    Return False
                End If

                ' Marking runs table by table, so each dependency query sees the flags set by
                ' earlier iterations of this loop. The order of _CloudTables therefore decides how
                ' far a mark spreads: tblBeobachter picks up tblAufnahme rows marked in this pass
                ' only if tblAufnahme comes first. Listed tables without a Case here get no
                ' marking.
                Select Case _CloudTables(i).CloudTable

                    ' Lock status rows are marked in full on every run, independent of any
                    ' sync-all switch. Like every update here, it touches only rows whose
                    ' Flag_Service is NULL or 0, so a row already at 1 or -1 keeps its value.
                    ' Stamping Date_Changed with the current time makes a newly marked row differ
                    ' from any earlier Date_Service_Upload, which the collection pass tests.
                    Case clsCloudTables.eCloudTables.tblLockStatus

                        _App.NetObjects.Access.Execute _
                            (_App.Database.OLEDBConnection, "UPDATE tblLockStatus SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)


                    ' Atlas rows follow _IsSyncAllMasterData, as do tblBeobachter, tblHerkunft,
                    ' tblSammlung, tblDatenbankherkunft and tblLiteratur.
                    Case clsCloudTables.eCloudTables.tblAtlas

                        ' With the master-data switch set, every atlas row still at NULL or 0 is
                        ' marked, whether or not anything refers to it.
                        If _IsSyncAllMasterData = True Then
                            'SYNC all MASTERDATA
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblAtlas SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        Else
                            ' Selective mode marks atlas rows referenced through GUID_Atlas by
                            ' flagged tblDaten rows. Example: a tblDaten row with Flag_Service=1
                            ' and GUID_Atlas=A turns atlas row A from 0 to 1. An atlas row already
                            ' at -1 is left unchanged but is still collected below.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblAtlas SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Atlas IN (SELECT DISTINCT GUID_Atlas FROM tblDaten WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            ' The same selection over tblTrash, so atlas rows used only by flagged
                            ' trash records are marked too.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblAtlas SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Atlas IN (SELECT DISTINCT GUID_Atlas FROM tblTrash WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If

                    ' tblAufnahme has its own switch, _IsSyncAllAufnahme, rather than the
                    ' master-data one.
                    Case clsCloudTables.eCloudTables.tblAufnahme

                        If _IsSyncAllAufnahme = True Then
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblAufnahme SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        Else
                            ' Selective mode links through tblDaten.GUID_Group: a flagged tblDaten
                            ' row with GUID_Group=G marks the tblAufnahme row whose GUID_Aufnahme
                            ' is G.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblAufnahme SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Aufnahme IN (SELECT DISTINCT GUID_Group FROM tblDaten WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            ' The same GUID_Group link, taken from flagged trash records.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblAufnahme SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Aufnahme IN (SELECT DISTINCT GUID_Group FROM tblTrash WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If

                    Case clsCloudTables.eCloudTables.tblBeobachter

                        ' Observers follow the master-data switch; with it set, all unflagged
                        ' observer rows are marked.
                        If _IsSyncAllMasterData = True Then
                            'SYNC all MASTERDATA
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblBeobachter SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        Else
                            ' Selective mode gathers observers from seven queries: tblDaten,
                            ' tblTrash, flagged tblAufnahme rows, recordings linked to flagged
                            ' tblDaten, tblFFHDaten, tblFFHBewertung and tblGeometrie. Each query
                            ' is limited to rows still at NULL or 0, so a row marked by an earlier
                            ' query is not stamped again by a later one.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblBeobachter SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblDaten WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblBeobachter SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblTrash WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)

                            ' Observers of recordings that are themselves flagged, including
                            ' recordings marked earlier in this pass if tblAufnahme was processed
                            ' first.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblBeobachter SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblAufnahme WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            ' Here the recording itself need not be flagged. Any tblAufnahme row
                            ' whose GUID_Aufnahme is the GUID_Group of a flagged tblDaten row
                            ' passes its GUID_Beobachter on, so observers follow changed data even
                            ' when the recording is unchanged.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblBeobachter SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblAufnahme WHERE GUID_Aufnahme IN (SELECT GUID_Group FROM tblDaten WHERE Flag_Service IN (1,-1))) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)

                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblBeobachter SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblFFHDaten WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblBeobachter SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblFFHBewertung WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            ' Geometry rows refer to observers through GUID_Betreuer, which is
                            ' matched against GUID_Beobachter.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblBeobachter SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Beobachter IN (SELECT DISTINCT GUID_Betreuer FROM tblGeometrie WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If


                    Case clsCloudTables.eCloudTables.tblDaten

                        ' tblDaten is only ever marked wholesale; without _IsSyncAllDaten no
                        ' update runs, and the collection pass sees only flags already present.
                        ' Rows whose GUID_Daten is in tblLockStatus with ID_Entity=1 and
                        ' ID_Locktype above 0 are skipped. The collection pass has no lock filter,
                        ' so a locked row that was already flagged is still listed.
                        If _IsSyncAllDaten = True Then
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblDaten SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE (Flag_Service IS NULL OR Flag_Service=0) AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If

                    Case clsCloudTables.eCloudTables.tblFiles

                        ' Every tblFiles query reads or writes Flag_Service, so without that
                        ' column the table is skipped here and, by the same check, in the
                        ' collection pass.
                        If _App.NetObjects.Access.ExistField(_App.Database.OLEDBConnection, "tblFiles", "Flag_Service", _App.Database.OLEDBTransaction) = False Then
                            Continue For
                        End If

                        ' _IsSyncAllFiles marks every unflagged file row.
                        If _IsSyncAllFiles = True Then
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblFiles SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        Else
                            ' Selective mode follows GUID_Parent, which is matched against four
                            ' kinds of parent: GUID_Daten of flagged tblDaten and tblTrash rows,
                            ' GUID_Ort of flagged geometries, and timeline rows of those
                            ' geometries.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblFiles SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Parent IN (SELECT DISTINCT GUID_Daten FROM tblDaten WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblFiles SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Parent IN (SELECT DISTINCT GUID_Daten FROM tblTrash WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            ' Files attached directly to a flagged geometry; geometries marked in
                            ' this same pass count only if tblGeometrie comes before tblFiles in
                            ' _CloudTables.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblFiles SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Parent IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            ' Two levels deep: a tblGeometrieTimeLine row qualifies when its
                            ' GUID_Ort is flagged in tblGeometrie, and files whose GUID_Parent
                            ' equals that row's GUID_GeometrieTimeLine are marked.
                            _App.NetObjects.Access.Execute _
                                 (_App.Database.OLEDBConnection, "UPDATE tblFiles SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Parent IN (SELECT DISTINCT GUID_GeometrieTimeLine FROM tblGeometrieTimeLine WHERE GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie WHERE Flag_Service IN (1,-1))) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If

                    Case clsCloudTables.eCloudTables.tblGeometrie

                        ' Both branches leave out geometries whose GUID_Ort is in tblLockStatus
                        ' with ID_Entity=2 and ID_Locktype above 0, in the same way tblDaten uses
                        ' ID_Entity=1.
                        If _IsSyncAllGeometrie = True Then
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE (Flag_Service IS NULL OR Flag_Service=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        Else
                            ' Selective mode marks geometries referenced through GUID_Ort by
                            ' flagged rows of tblFFHBewertung, tblFFHDaten, tblDaten, tblTrash,
                            ' tblAufnahme and tblHerkunft. It also marks the places of recordings
                            ' linked to flagged tblDaten, and every query keeps the lock filter.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHBewertung WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHDaten WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblDaten WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblTrash WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", _CommandTimeOut, _App.Database.OLEDBTransaction)

                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblAufnahme WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            ' As with observers, the recording need not be flagged; its GUID_Ort
                            ' counts when any flagged tblDaten row has it as GUID_Group.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblAufnahme WHERE GUID_Aufnahme IN (SELECT GUID_Group FROM tblDaten WHERE Flag_Service IN (1,-1))) AND (Flag_Service IS NULL OR Flag_Service=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblHerkunft WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", _CommandTimeOut, _App.Database.OLEDBTransaction)

                            ' Runs only in the selective branch, after the seven updates above
                            ' have set this pass's geometry flags.
                            SetFlagServiceForGeometrieParents()
                        End If

                    Case clsCloudTables.eCloudTables.tblHerkunft

                        ' Origin rows follow the master-data switch.
                        If _IsSyncAllMasterData = True Then
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblHerkunft SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        Else
                            ' Selective mode marks origins referenced through GUID_Herkunft by
                            ' flagged tblDaten or tblTrash rows. tblGeometrie reads tblHerkunft
                            ' flags, so origins marked here reach geometries only if tblHerkunft
                            ' precedes tblGeometrie in the list.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblHerkunft SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Herkunft IN (SELECT DISTINCT GUID_Herkunft FROM tblDaten WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblHerkunft SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Herkunft IN (SELECT DISTINCT GUID_Herkunft FROM tblTrash WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If

                    Case clsCloudTables.eCloudTables.tblMonitoringDaten

                        ' Monitoring rows have their own switch, _IsSyncAllMonitoring.
                        If _IsSyncAllMonitoring = True Then
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblMonitoringDaten SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        Else
                            ' Monitoring rows hang off data records by GUID_Daten, so the
                            ' monitoring rows of flagged tblDaten or tblTrash rows are marked.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblMonitoringDaten SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblMonitoringDaten SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblTrash WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If

                    Case clsCloudTables.eCloudTables.tblSammlung

                        ' Collection rows follow the master-data switch; selective mode uses
                        ' GUID_Sammlung from flagged tblDaten and tblTrash rows.
                        If _IsSyncAllMasterData = True Then
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblSammlung SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        Else
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblSammlung SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Sammlung IN (SELECT DISTINCT GUID_Sammlung FROM tblDaten WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblSammlung SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Sammlung IN (SELECT DISTINCT GUID_Sammlung FROM tblTrash WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If

                    Case clsCloudTables.eCloudTables.tblDatenbankherkunft

                        ' Same pattern for tblDatenbankherkunft, keyed by GUID_Datenbankherkunft
                        ' in tblDaten and tblTrash.
                        If _IsSyncAllMasterData = True Then
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblDatenbankherkunft SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        Else
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblDatenbankherkunft SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Datenbankherkunft IN (SELECT DISTINCT GUID_Datenbankherkunft FROM tblDaten WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblDatenbankherkunft SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Datenbankherkunft IN (SELECT DISTINCT GUID_Datenbankherkunft FROM tblTrash WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If

                    Case clsCloudTables.eCloudTables.tblLiteratur

                        ' Literature follows the master-data switch.
                        If _IsSyncAllMasterData = True Then
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblLiteratur SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        Else
                            ' Selective mode goes through tblLiteraturMapping. A literature row is
                            ' marked when its mapping row is itself flagged, or when the mapped
                            ' GUID_Daten is flagged in tblDaten or in tblTrash. The mapping rows
                            ' themselves are not marked here.
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblLiteratur SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Literatur IN (SELECT DISTINCT GUID_Literatur FROM tblLiteraturMapping WHERE Flag_Service IN (1,-1)) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblLiteratur SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Literatur IN (SELECT DISTINCT GUID_Literatur FROM tblLiteraturMapping WHERE GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblDaten WHERE Flag_Service IN (1,-1))) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                            _App.NetObjects.Access.Execute _
                                (_App.Database.OLEDBConnection, "UPDATE tblLiteratur SET Flag_Service=1, Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Literatur IN (SELECT DISTINCT GUID_Literatur FROM tblLiteraturMapping WHERE GUID_Daten IN (SELECT DISTINCT GUID_Daten FROM tblTrash WHERE Flag_Service IN (1,-1))) AND (Flag_Service IS NULL OR Flag_Service=0)", _CommandTimeOut, _App.Database.OLEDBTransaction)
                        End If

                End Select

            Next

            'Fill Workid-datasets

            Dim ds1 As DataSet
            ' Second pass: for each listed table, selects the key of every row flagged 1 or -1
            ' whose Date_Service_Upload is NULL or differs from Date_Changed. Example: a row
            ' marked above has Date_Changed set to now and qualifies, while a row at 1 whose two
            ' dates are equal is left out. This pass has no stop check and no lock filter.
            For i = 0 To _CloudTables.Count - 1

                ' The cases differ from the marking pass: tblFFHBewertung and tblTrash are
                ' collected here though never marked above, so only rows flagged elsewhere appear.
                ' Listed tables without a Case add no work IDs.
                Select Case _CloudTables(i).CloudTable

                    Case clsCloudTables.eCloudTables.tblLockStatus
                        ' Each query selects only the key column, aliased to its own name, and the
                        ' DataSet is handed to AddIDItems under the table's enum value. ds1 is
                        ' simply reassigned for the next table.
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_Item AS GUID_Item FROM tblLockStatus WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblAtlas
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_Atlas AS GUID_Atlas FROM tblAtlas WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblAufnahme
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_Aufnahme AS GUID_Aufnahme FROM tblAufnahme WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblBeobachter
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_Beobachter AS GUID_Beobachter FROM tblBeobachter WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblDaten
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblFFHBewertung
                        ' FFH ratings are keyed by GUID_Bewertung rather than a column named after
                        ' the table.
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHBewertung WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblFiles
                        ' Same column check as in the marking pass; without Flag_Service, tblFiles
                        ' contributes no work IDs.
                        If _App.NetObjects.Access.ExistField(_App.Database.OLEDBConnection, "tblFiles", "Flag_Service", _App.Database.OLEDBTransaction) = False Then
                            Continue For
                        End If
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_File AS GUID_File FROM tblFiles WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblGeometrie
                        ' Geometries are keyed by GUID_Ort, the column the lock filter and the
                        ' dependency queries match on.
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblHerkunft
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_Herkunft AS GUID_Herkunft FROM tblHerkunft WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblMonitoringDaten
                        ' Monitoring rows are listed by their own key GUID_MonitoringDaten,
                        ' although they were marked through GUID_Daten.
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_MonitoringDaten AS GUID_MonitoringDaten FROM tblMonitoringDaten WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblSammlung
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_Sammlung AS GUID_Sammlung FROM tblSammlung WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblDatenbankherkunft
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_Datenbankherkunft AS GUID_Datenbankherkunft FROM tblDatenbankherkunft WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblTrash
                        ' Trash rows are keyed by GUID_Daten, the same column name as in tblDaten,
                        ' but they go into the tblTrash work list.
                        ds1 = _App.NetObjects.Access.GetDataSet _
                            (_App.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten FROM tblTrash WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                    Case clsCloudTables.eCloudTables.tblLiteratur
                        ds1 = _App.NetObjects.Access.GetDataSet _
                           (_App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur FROM tblLiteratur WHERE Flag_Service IN (1,-1) AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                        _CloudTables.AddIDItems(_CloudTables(i).CloudTable, ds1)

                End Select

            Next

            ' _NumToUpload is read from _CloudTables.CountWorkIDs only after both passes. CInt
            ' throws for a value outside the Int32 range, which would be reported through the
            ' Catch below.
            _NumToUpload = CInt(_CloudTables.CountWorkIDs)

            LogActionIntern("Upload-Datenpaket erfolgreich zusammengestellt")

            ' True means the work lists are built; this method itself sends nothing.
            Return True

        Catch ex As Exception
            ' Any exception from opening the connection, running SQL, ExistField or the collection
            ' calls lands here. The message is kept, the number is fixed at 0 and the source is
            ' named before SyncErrorIntern is raised.
            _SyncErrorMessage = ex.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "UploadDataToCloudInit"
            RaiseEvent SyncErrorIntern()
            Return False
        End Try

    End Function

#End Region


#End Region

End Class
