' Marks rows as uploaded once the cloud service returns the rows it accepted for one table, and is
' compiled only when __MonoCS__ is not defined. The single handler reads the returned key column
' for the given table, counts each row in _NumUploaded and joins the formatted keys into one
' comma-separated list. It then runs an UPDATE that sets Date_Service_Upload to Date_Changed for
' exactly those keys. For tblDaten/tblTrash, tblBeobachter, tblHerkunft and tblGeometrie, that
' update is wrapped in a save, zero and restore sequence on tblLockStatus that must run in the
' order written. Any exception is logged and not rethrown.
#If Not __MonoCS__ Then
Imports System.Data.SqlClient
Imports System.Web.Services


Partial Public Class clsCloudSync

    Implements IDisposable

#Region "Events"

    ''' <summary>
    ''' Receives the result dataset of one upload together with the table it belongs to; only the
    ''' first DataTable of the dataset is read, and the enum value alone chooses which key column
    ''' and which local table are touched.
    ''' </summary>
    Private Sub UploadDataToCloudCompleted(oDataset As DataSet, Table As clsCloudTables.eCloudTables)

        Try

            ' These three guards make the method a no-op when nothing came back: no dataset, no
            ' first table, or a first table with zero rows all leave the database and _NumUploaded
            ' unchanged.
            If (oDataset Is Nothing) Then Exit Sub
            If (oDataset.Tables(0) Is Nothing) Then Exit Sub
            If (oDataset.Tables(0).Rows.Count = 0) Then Exit Sub

            ' Logs the table name looked up in _CloudTables by the enum value, plus the number of
            ' returned rows, before any database work starts.
            If (Not oDataset.Tables(0) Is Nothing) Then LogDetailIntern("SendDataCompleted (" & _CloudTables(Table).TableName.ToString & ", ResultDS: " & oDataset.Tables(0).Rows.Count & ")")

            ' Both FormatGUID and the Execute calls below are given or use this connection, so it
            ' is opened first if needed; it is not closed again in this method.
            If _App.Database.IsConnectionOpen = False Then _App.Database.OLEDBConnection.Open()

            ' Each case repeats one pattern: build the key list from the returned rows, then
            ' update Date_Service_Upload only when the list is not blank; an enum value with no
            ' case here falls through without touching the database or the counter.
            Select Case Table

                ' tblDaten and tblTrash share one case because both are keyed by GUID_Daten; the
                ' list is applied to both tables, and a key only changes rows that actually exist
                ' in each one.
                Case clsCloudTables.eCloudTables.tblTrash, clsCloudTables.eCloudTables.tblDaten

                    ' Holds the joined key list, e.g. returned keys A, B and C become "A,B,C"
                    ' after each one is formatted by FormatGUID.
                    Dim i_GUIDs = New Text.StringBuilder

                    ' Every returned row adds one key and one count, so duplicate keys are counted
                    ' twice in _NumUploaded, although the IN list matches each stored row only
                    ' once.
                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            ' The first key is appended without a leading comma; each later key
                            ' gets one, so the list never starts or ends with a separator.
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Daten").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Daten").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        ' _NumUploaded is a running total shared across calls and is only ever
                        ' increased here, by one per returned row.
                        _NumUploaded += 1
                    Next

                    ' A non-blank list is required because an empty IN () would not be valid SQL;
                    ' with at least one returned row this check normally passes.
                    If (i_GUIDs.ToString.Trim <> "") Then

                        ' Copies each active nonzero lock type into ID_LockType_Tmp for every
                        ' non-deleted lock row in the table, not only the uploaded items; a row
                        ' whose type is already 0 keeps its older value in ID_LockType_Tmp, which
                        ' is what the step below relies on.
                        _App.Database.Execute("UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE ID_Locktype_Tmp <> ID_LockType AND ID_LockType > 0 AND Flag_Deleted = 0")
                        ' A lock switched off (type 0, kept in ID_LockType_Tmp) stays off: the
                        ' restore below leaves it out.
                        Dim sKeepOff As String = SkipSwitchedOffLocks("GUID_Item IN (" & i_GUIDs.ToString & ") AND Flag_Deleted = 0")
                        ' Zeroes the lock type of the uploaded items for the duration of the date
                        ' update; this must follow the save above, otherwise the restore would
                        ' copy back a stale or missing value.
                        _App.Database.Execute("UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item IN (" & i_GUIDs.ToString & ") AND Flag_Deleted = 0")

                        ' After these updates Date_Service_Upload equals Date_Changed for each
                        ' listed row, so the two columns stay equal until the row's Date_Changed
                        ' changes again.
                        _App.Database.Execute("UPDATE tblDaten SET Date_Service_Upload=Date_Changed WHERE GUID_Daten IN (" & i_GUIDs.ToString & ")")
                        _App.Database.Execute("UPDATE tblTrash SET Date_Service_Upload=Date_Changed WHERE GUID_Daten IN (" & i_GUIDs.ToString & ")")

                        ' Restores the saved type, with sKeepOff appended right after the last
                        ' condition with no separator. Example: a row with type 2 is saved as 2,
                        ' zeroed, then restored to 2. A row already at 0 with 3 left in the Tmp
                        ' column is skipped by the save, so without sKeepOff it would come back as
                        ' 3.
                        _App.Database.Execute("UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE GUID_Item IN (" & i_GUIDs.ToString & ") AND Flag_Deleted = 0" & sKeepOff)

                    End If

                ' tblAufnahme needs no lock handling; only its upload date is set, keyed by
                ' GUID_Aufnahme.
                Case clsCloudTables.eCloudTables.tblAufnahme

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Aufnahme").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Aufnahme").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblAufnahme SET Date_Service_Upload=Date_Changed WHERE GUID_Aufnahme IN (" & i_GUIDs.ToString & ")")
                    End If

                ' tblBeobachter uses the same lock save, zero and restore sequence as tblDaten,
                ' keyed by GUID_Beobachter in both tblLockStatus.GUID_Item and the table itself.
                Case clsCloudTables.eCloudTables.tblBeobachter

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Beobachter").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Beobachter").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then

                        ' The same global save as in the tblDaten case, again running over all
                        ' non-deleted lock rows before the item filter is applied.
                        _App.Database.Execute("UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE ID_Locktype_Tmp <> ID_LockType AND ID_LockType > 0 AND Flag_Deleted = 0")
                        Dim sKeepOff As String = SkipSwitchedOffLocks("GUID_Item IN (" & i_GUIDs.ToString & ") AND Flag_Deleted = 0")
                        _App.Database.Execute("UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item IN (" & i_GUIDs.ToString & ") AND Flag_Deleted = 0")

                        _App.Database.Execute("UPDATE tblBeobachter SET Date_Service_Upload=Date_Changed WHERE GUID_Beobachter IN (" & i_GUIDs.ToString & ")")

                        ' The restore again reads ID_LockType_Tmp and leaves out the rows named by
                        ' sKeepOff, so its correctness depends on the save and the
                        ' SkipSwitchedOffLocks call both having run earlier in this case.
                        _App.Database.Execute("UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE GUID_Item IN (" & i_GUIDs.ToString & ") AND Flag_Deleted = 0" & sKeepOff)

                    End If

                ' tblAtlas is a plain date update keyed by GUID_Atlas, with no lock handling.
                Case clsCloudTables.eCloudTables.tblAtlas

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Atlas").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Atlas").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblAtlas SET Date_Service_Upload=Date_Changed WHERE GUID_Atlas IN (" & i_GUIDs.ToString & ")")
                    End If

                ' tblUser is a plain date update keyed by GUID_User.
                Case clsCloudTables.eCloudTables.tblUser

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_User").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_User").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblUser SET Date_Service_Upload=Date_Changed WHERE GUID_User IN (" & i_GUIDs.ToString & ")")
                    End If

                ' tblImporte is keyed by GUID_Import, the singular form, which differs from the
                ' table name.
                Case clsCloudTables.eCloudTables.tblImporte

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Import").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Import").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblImporte SET Date_Service_Upload=Date_Changed WHERE GUID_Import IN (" & i_GUIDs.ToString & ")")
                    End If

                ' tblRingserien is keyed by GUID_Ringserie, the singular form.
                Case clsCloudTables.eCloudTables.tblRingserien

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Ringserie").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Ringserie").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblRingserien SET Date_Service_Upload=Date_Changed WHERE GUID_Ringserie IN (" & i_GUIDs.ToString & ")")
                    End If

                ' tblRinge is keyed by GUID_Ring.
                Case clsCloudTables.eCloudTables.tblRinge

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Ring").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Ring").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblRinge SET Date_Service_Upload=Date_Changed WHERE GUID_Ring IN (" & i_GUIDs.ToString & ")")
                    End If

                ' tblHerkunft repeats the lock sequence of tblDaten, keyed by GUID_Herkunft.
                Case clsCloudTables.eCloudTables.tblHerkunft

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Herkunft").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Herkunft").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then

                        ' This saves lock types table-wide before the uploaded Herkunft items are
                        ' zeroed below.
                        _App.Database.Execute("UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE ID_Locktype_Tmp <> ID_LockType AND ID_LockType > 0 AND Flag_Deleted = 0")
                        Dim sKeepOff As String = SkipSwitchedOffLocks("GUID_Item IN (" & i_GUIDs.ToString & ") AND Flag_Deleted = 0")
                        _App.Database.Execute("UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item IN (" & i_GUIDs.ToString & ") AND Flag_Deleted = 0")

                        _App.Database.Execute("UPDATE tblHerkunft SET Date_Service_Upload=Date_Changed WHERE GUID_Herkunft IN (" & i_GUIDs.ToString & ")")

                        ' This puts back the saved types of the Herkunft items, except those that
                        ' sKeepOff excludes.
                        _App.Database.Execute("UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE GUID_Item IN (" & i_GUIDs.ToString & ") AND Flag_Deleted = 0" & sKeepOff)
                    End If

                ' tblSammlung is a plain date update keyed by GUID_Sammlung.
                Case clsCloudTables.eCloudTables.tblSammlung

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Sammlung").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Sammlung").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblSammlung SET Date_Service_Upload=Date_Changed WHERE GUID_Sammlung IN (" & i_GUIDs.ToString & ")")
                    End If

                ' tblDatenbankherkunft is a plain date update keyed by the column of the same
                ' name.
                Case clsCloudTables.eCloudTables.tblDatenbankherkunft

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Datenbankherkunft").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Datenbankherkunft").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblDatenbankherkunft SET Date_Service_Upload=Date_Changed WHERE GUID_Datenbankherkunft IN (" & i_GUIDs.ToString & ")")
                    End If

                ' tblGeometrie is keyed by GUID_Ort rather than a GUID named after the table, and
                ' that same key is matched against tblLockStatus.GUID_Item in the lock sequence.
                Case clsCloudTables.eCloudTables.tblGeometrie

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Ort").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Ort").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then

                        ' This is the same table-wide save of nonzero lock types that the other
                        ' locked cases perform.
                        _App.Database.Execute("UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType WHERE ID_Locktype_Tmp <> ID_LockType AND ID_LockType > 0 AND Flag_Deleted = 0")
                        Dim sKeepOff As String = SkipSwitchedOffLocks("GUID_Item IN (" & i_GUIDs.ToString & ") AND Flag_Deleted = 0")
                        _App.Database.Execute("UPDATE tblLockStatus SET ID_LockType=0 WHERE GUID_Item IN (" & i_GUIDs.ToString & ") AND Flag_Deleted = 0")

                        _App.Database.Execute("UPDATE tblGeometrie SET Date_Service_Upload=Date_Changed WHERE GUID_Ort IN (" & i_GUIDs.ToString & ")")

                        ' This restores lock types for the uploaded geometry items; rows picked
                        ' out by sKeepOff stay at 0.
                        _App.Database.Execute("UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp WHERE GUID_Item IN (" & i_GUIDs.ToString & ") AND Flag_Deleted = 0" & sKeepOff)

                    End If

                ' tblFFHBewertung and tblFFHLRTBewertung both use the column GUID_Bewertung, but
                ' each case updates only its own table.
                Case clsCloudTables.eCloudTables.tblFFHBewertung

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Bewertung").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Bewertung").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblFFHBewertung SET Date_Service_Upload=Date_Changed WHERE GUID_Bewertung IN (" & i_GUIDs.ToString & ")")
                    End If

                ' This has the same key column as the previous case; the list built here is
                ' applied to tblFFHLRTBewertung only.
                Case clsCloudTables.eCloudTables.tblFFHLRTBewertung

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Bewertung").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Bewertung").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblFFHLRTBewertung SET Date_Service_Upload=Date_Changed WHERE GUID_Bewertung IN (" & i_GUIDs.ToString & ")")
                    End If

                ' tblFiles is a plain date update keyed by GUID_File.
                Case clsCloudTables.eCloudTables.tblFiles

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_File").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_File").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblFiles SET Date_Service_Upload=Date_Changed WHERE GUID_File IN (" & i_GUIDs.ToString & ")")
                    End If

                ' tblMonitoringDaten is a plain date update keyed by GUID_MonitoringDaten.
                Case clsCloudTables.eCloudTables.tblMonitoringDaten

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_MonitoringDaten").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_MonitoringDaten").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblMonitoringDaten SET Date_Service_Upload=Date_Changed WHERE GUID_MonitoringDaten IN (" & i_GUIDs.ToString & ")")
                    End If

                ' tblLiteratur is a plain date update keyed by GUID_Literatur.
                Case clsCloudTables.eCloudTables.tblLiteratur

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Literatur").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Literatur").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblLiteratur SET Date_Service_Upload=Date_Changed WHERE GUID_Literatur IN (" & i_GUIDs.ToString & ")")
                    End If

                ' tblRegionen is keyed by GUID_Region, the singular form.
                Case clsCloudTables.eCloudTables.tblRegionen

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Region").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Region").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        _App.Database.Execute("UPDATE tblRegionen SET Date_Service_Upload=Date_Changed WHERE GUID_Region IN (" & i_GUIDs.ToString & ")")
                    End If

                ' When the lock rows themselves were uploaded, only their upload date is set; the
                ' save, zero and restore sequence is not used here.
                Case clsCloudTables.eCloudTables.tblLockStatus

                    Dim i_GUIDs = New Text.StringBuilder

                    For Each oRow In oDataset.Tables(0).Rows
                        If (i_GUIDs.Length = 0) Then
                            i_GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Item").ToString(), _App.Database.OLEDBConnection, ",", True))
                        Else
                            i_GUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oRow.item("GUID_Item").ToString(), _App.Database.OLEDBConnection, ",", True))
                        End If
                        _NumUploaded += 1
                    Next

                    If (i_GUIDs.ToString.Trim <> "") Then
                        ' This matches on GUID_Item without a Flag_Deleted filter, so deleted lock
                        ' rows among the returned items are marked as uploaded too.
                        _App.Database.Execute("UPDATE tblLockStatus SET Date_Service_Upload=Date_Changed WHERE GUID_Item IN (" & i_GUIDs.ToString & ")")
                    End If


            End Select

        Catch ex As Exception

            ' Any failure, including a failed statement partway through a lock sequence, skips the
            ' remaining statements of this call and is only logged with the method name; nothing
            ' is rethrown to the caller.
            Me.LogError(ex.Message, "UploadDataToCloudCompleted", 0, "")

        End Try

    End Sub

#End Region

End Class
#End If
