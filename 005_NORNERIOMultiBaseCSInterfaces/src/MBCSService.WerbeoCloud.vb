' Runs three scheduled service steps for one service item: pushing changed observation rows from
' tblDaten to the Werbeo portal, pulling observations from that portal, and synchronising with the
' cloud. Each step first checks the shared cancel flag and the item's own switch, accepts only SQL
' Server, Oracle or MySQL, logs its settings through AddLog, and reports failures as log entries
' instead of throwing. Export and import keep their progress as a stored change date per
' direction, portal, survey and user. They read it with GetWerbeoLastWorkDate and write it with
' SetWerbeoLastWorkDate only after a pass counts as done, so a failed or aborted pass is repeated
' from the same point. The worker objects live in the class fields _Export_Werbeo, _Import_Werbeo
' and _Cloud and are created anew on each call.
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Assistents

Partial Public Class MBCSService

  ' set aside: repeats the WithEvents field in MBCSService.vb: Private Property _ServiceItems As clsMBCSServiceItems
  ' set aside: repeats the WithEvents field in MBCSService.vb: Private Property _Cloud As clsCloudSync
  ' set aside: repeats the WithEvents field in MBCSService.vb: Private Property _Export_Werbeo As clsExport_REST_Werbeo
  ' set aside: repeats the WithEvents field in MBCSService.vb: Private Property _Import_Werbeo As clsImport_REST_Werbeo

  ' set aside: repeats the property in MBCSService.vb: Public Property Version_Major As Integer
  ' set aside: repeats the property in MBCSService.vb: Public Property Version_Minor As Integer
  ' set aside: repeats the property in MBCSService.vb: Public Property Version_Build As Integer

  ''' <summary>
  ''' Diese Routine exportiert geänderte Beobachtungen nach Werbeo
  ''' </summary>
  Private Sub DoWork_Werbeo_Export(oServiceItem As clsMBCSServiceItem)
    'Bearbeitet den Export von Beobachtungen für Werbeo

    Dim oGUIDCollection As clsGUIDCollection = Nothing
    ' Exports in batches of up to 500 rows ordered by Date_Changed, with at most 20 batches per
    ' call; each batch starts after the change date saved by the previous one, so the saved date
    ' works as a cursor. For example, 1,200 rows changed since the last run give passes of 500,
    ' 500 and 200 rows, and the third pass ends the loop because it returned fewer than 500.
    Dim oLogItem As clsLogItem
    Dim oDataset As DataSet
    Dim oSQL As New System.Text.StringBuilder
    ' Change date of the newest row in the current batch; it becomes the new cursor once the batch
    ' is done.
    Dim dLastTimer As Date
    ' Cursor read from the stored parameter; only rows changed strictly after it are selected.
    Dim dThisTimer As Date
    Dim iWorkCounter As Integer = 0
    ' Only consulted when FailOnError is set; the loop then stops at the end of the pass that set
    ' it.
    Dim bExportError As Boolean = False

    Try
      ' Cancellation is checked only here on entry; inside the loop, only the exporter's own
      ' cancel state ends the work early.
      If _CancelRequested Then Exit Sub
      If Not oServiceItem.DoWork_Werbeo_Export Then Exit Sub

      AddLog("DoWork: Werbeo (Export)", True, False)

      'Datenbanktyp ermitteln
      Select Case oServiceItem.Application.Database.DBMS
        ' The three supported systems fall through with no action; each needs its own row-limit
        ' syntax in the batch query below.
        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.eMySQL
        Case Else
          'Nicht unterstützte Datenbank
          AddLog("DoWork_Werbeo_Export: DBMS wird nicht unterstützt", True, False)
          AddLog("DoWorkFinished: Werbeo (Export)", True, False)
          AddLog("Error: DoWork_Werbeo_Export: DBMS wird nicht unterstützt", True, True)
          Exit Sub
      End Select

      AddLog("DoWork_Werbeo_Export: PortalID: " & oServiceItem.Werbeo_Export_ID_Portal, True, False)
      AddLog("DoWork_Werbeo_Export: SurveyID " & oServiceItem.Werbeo_Export_ID_Survey, True, False)
      AddLog("DoWork_Werbeo_Export: Username: " & oServiceItem.Werbeo_Export_Username, True, False)
      AddLog("DoWork_Werbeo_Export: Platzhalter für Beobachternamen verwenden: " & IIf(oServiceItem.Werbeo_Export_UseNoRealObservers, "Ja", "Nein"), True, False)
      AddLog("DoWork_Werbeo_Export: Im Fehlerfall abbrechen: " & IIf(oServiceItem.Werbeo_Export_FailOnError, "Ja", "Nein"), True, False)
      ' The filter text is inserted into every query below as an extra AND condition, so it must
      ' be a valid WHERE fragment for tblDaten in the target system's SQL dialect.
      AddLog("DoWork_Werbeo_Export: Datenbank-Filter: " & oServiceItem.Werbeo_Export_Filter, True, False)

      'Datum der letzten exportierten Daten ermitteln
      dThisTimer = oServiceItem.Application.Database.Parameter.GetWerbeoLastWorkDate(True, oServiceItem.Werbeo_Export_ID_Portal, oServiceItem.Werbeo_Export_ID_Survey, oServiceItem.Werbeo_Export_Username)
      ' This first read only feeds the log line; the loop reads the value again on every pass
      ' because each finished pass stores a newer one.
      AddLog("DoWork_Werbeo_Export: Bisher exportierte Beobachtungen bis: " & dThisTimer.ToString("dd.MM.yyyy HH:mm:ss"), True, False)

      ' One exporter instance serves all passes; only its observations and properties are replaced
      ' on each pass.
      _Export_Werbeo = New clsExport_REST_Werbeo(oServiceItem.Application)
      With _Export_Werbeo
        .ShowMessages = False
        .ShowProgress = False
        .GUID_Export = ""
      End With

      Do
        'Datum der letzten exportierten Daten ermitteln
        dThisTimer = oServiceItem.Application.Database.Parameter.GetWerbeoLastWorkDate(True, oServiceItem.Werbeo_Export_ID_Portal, oServiceItem.Werbeo_Export_ID_Survey, oServiceItem.Werbeo_Export_Username)

        ' Counts passes so the call is capped at 20 batches.
        iWorkCounter += 1

        'Beobachtungen ermitteln
        Select Case oServiceItem.Application.Database.DBMS
          ' Oracle assigns ROWNUM before ORDER BY within one query, so sorting happens in the
          ' inner query and the limit in the outer one; ROWNUM < 501 then keeps the 500 oldest
          ' changes.
          Case Enums.eDBMS.eOracle
            oSQL.Clear()
            oSQL.Append("SELECT * FROM (")
            oSQL.Append("SELECT GUID_Daten AS GUID_Daten, Date_Changed AS Date_Changed FROM tblDaten WHERE ")
            ' The comparison is strict, so rows carrying exactly the saved date are not selected
            ' again; the tie query below relies on this.
            oSQL.Append("Date_Changed > " & clsGlobalFunctions.FormatDate(dThisTimer, oServiceItem.Application.Database.OLEDBConnection, False))
            If oServiceItem.Werbeo_Export_Filter.Trim <> "" Then oSQL.Append(" AND (" & oServiceItem.Werbeo_Export_Filter.Trim & ") ")
            oSQL.Append("ORDER BY Date_Changed) ")
            oSQL.Append("WHERE ROWNUM < 501")

          ' MySQL and SQL Server express the same 500-row limit with LIMIT and TOP.
          Case Enums.eDBMS.eMySQL
            oSQL.Clear()
            oSQL.Append("SELECT GUID_Daten AS GUID_Daten, Date_Changed AS Date_Changed FROM tblDaten WHERE ")
            oSQL.Append("Date_Changed > " & clsGlobalFunctions.FormatDate(dThisTimer, oServiceItem.Application.Database.OLEDBConnection, False))
            If oServiceItem.Werbeo_Export_Filter.Trim <> "" Then oSQL.Append(" AND (" & oServiceItem.Werbeo_Export_Filter.Trim & ") ")
            oSQL.Append("ORDER BY Date_Changed LIMIT 500")

          Case Enums.eDBMS.eSQLServer
            oSQL.Clear()
            oSQL.Append("SELECT TOP 500 GUID_Daten AS GUID_Daten, Date_Changed AS Date_Changed FROM tblDaten WHERE ")
            oSQL.Append("Date_Changed > " & clsGlobalFunctions.FormatDate(dThisTimer, oServiceItem.Application.Database.OLEDBConnection, False))
            If oServiceItem.Werbeo_Export_Filter.Trim <> "" Then oSQL.Append(" AND (" & oServiceItem.Werbeo_Export_Filter.Trim & ") ")
            oSQL.Append("ORDER BY Date_Changed")

        End Select

        ' A Nothing result from the query ends the whole step without moving the cursor.
        oDataset = oServiceItem.Application.Database.GetDataset(oSQL.ToString)

        If oDataset Is Nothing Then
          AddLog("DoWork_Werbeo_Export: Beobachtungsdaten konnte nicht zusammengestellt werden", True, False)
          AddLog("DoWorkFinished: Werbeo (Export)", True, False)
          AddLog("Error: DoWork_Werbeo_Export: Beobachtungsdaten konnte nicht zusammengestellt werden", True, True)
          Exit Sub
        End If

        ' No rows newer than the cursor is a normal end; a later pass can also land here when the
        ' previous batch held exactly the last 500 rows.
        If oDataset.Tables(0).Rows.Count = 0 Then
          AddLog("DoWork_Werbeo_Export: Es sind keine Beobachtungen zum Exportieren vorhanden", True, False)
          AddLog("DoWorkFinished: Werbeo (Export)", True, False)
          Exit Sub
        End If

        ' A fresh collection on each pass keeps rows of the previous batch from being sent again.
        oGUIDCollection = New clsGUIDCollection(oServiceItem.Application)
        ' Because the result is sorted ascending, the last row read next carries the newest change
        ' date in the batch.
        oGUIDCollection.AddDataTable(oDataset.Tables(0), "GUID_Daten")

        'Datum des letzten Datensatzes ermitteln
        dLastTimer = CDate(oDataset.Tables(0).Rows(oDataset.Tables(0).Rows.Count - 1)("Date_Changed"))

        'Beobachtungen ermitteln, deren ChangeDate dem letzten Datensatzes entspricht. Damit wird vermieden, dass Beobachtungen,
        'die mehrmals zu einem Zeitpunkt geändert werden auf verschiedene Export-Durchläufe verteilt und nicht komplett exportiert werden.
        oSQL.Clear()
        ' Fetches every row with exactly that newest date, without a row limit. For example, if
        ' the limit cut the batch after row 500 at 10:15:00 while three more rows share 10:15:00,
        ' those three are added here; the next pass starts after 10:15:00 and would otherwise
        ' never select them.
        oSQL.Append("SELECT GUID_Daten AS GUID_Daten, Date_Changed AS Date_Changed FROM tblDaten WHERE ")
        oSQL.Append("Date_Changed = " & clsGlobalFunctions.FormatDate(dLastTimer, oServiceItem.Application.Database.OLEDBConnection, False))
        If oServiceItem.Werbeo_Export_Filter.Trim <> "" Then oSQL.Append(" AND (" & oServiceItem.Werbeo_Export_Filter.Trim & ") ")

        oDataset = oServiceItem.Application.Database.GetDataset(oSQL.ToString)

        ' If the tie query returns nothing, the batch goes ahead with the rows from the first
        ' query only.
        If oDataset IsNot Nothing Then
          If oDataset.Tables(0).Rows.Count > 0 Then
            oGUIDCollection.AddDataTable(oDataset.Tables(0), "GUID_Daten")
          End If
        End If

        ' With ties the count can exceed 500; any count of 500 or more is logged as limited and,
        ' at the end of the pass, leads to another pass.
        If oGUIDCollection.Count >= 500 Then
          AddLog("DoWork_Werbeo_Export: Beobachtungen zusammengestellt (" & oGUIDCollection.Count & " Beobachtungen zu exportieren (Export begrenzt))", True, False)
        Else
          AddLog("DoWork_Werbeo_Export: Beobachtungen zusammengestellt (" & oGUIDCollection.Count & " Beobachtungen zu exportieren)", True, False)
        End If

        ' Settings are reapplied from the service item on every pass.
        _Export_Werbeo.Observations = oGUIDCollection
        With _Export_Werbeo.Properties
          .ArtMapping = oServiceItem.Werbeo_Export_Mapping_Interface
          .EMailAdresse = oServiceItem.Werbeo_Export_Username
          .Password = oServiceItem.Werbeo_Export_Password
          .ID_Portal = oServiceItem.Werbeo_Export_ID_Portal
          .ID_Survey = oServiceItem.Werbeo_Export_ID_Survey
          .UseNoRealObservers = oServiceItem.Werbeo_Export_UseNoRealObservers
          .FailOnError = oServiceItem.Werbeo_Export_FailOnError
        End With

        'Export starten
        If Not _Export_Werbeo.StartExport Then
          ' A failing StartExport here, or DoExport below, ends the step before the cursor is
          ' saved, so the same batch is selected again on the next run.
          AddLog("DoWork_Werbeo_Export: Der Export konnte nicht gestartet werden.", True, False)
          AddLog("DoWorkFinished: Werbeo (Export)", True, False)
          Exit Sub
        End If

        'Export durchführen
        If Not _Export_Werbeo.DoExport Then
          AddLog("DoWork_Werbeo_Export: Der Export konnte nicht durchgeführt werden.", True, False)
          AddLog("DoWorkFinished: Werbeo (Export)", True, False)
          Exit Sub
        End If

        ' Builds a context text for each reported item from its row key, field caption and field
        ' value, reusing the SQL builder as a text buffer. For example, row key K, caption C and
        ' value V give "msg (K, C: V)", and caption C with no value gives "msg (K, C)".
        If _Export_Werbeo.ExportErrors.Count > 0 Then
          For Each oLogItem In _Export_Werbeo.ExportErrors
            oSQL.Clear()
            ' Items whose three parts are all blank are logged with their message alone.
            If Not (oLogItem.RowKey.Trim = "" AndAlso oLogItem.FieldCaption.Trim = "" AndAlso oLogItem.FieldValue.Trim = "") Then
              If oLogItem.RowKey.Trim <> "" Then
                oSQL.Append(oLogItem.RowKey)
              End If
              If oLogItem.FieldCaption.Trim <> "" AndAlso oLogItem.FieldValue.Trim <> "" Then
                If oSQL.Length > 0 Then oSQL.Append(", ")
                oSQL.Append(oLogItem.FieldCaption.Trim & ": " & oLogItem.FieldValue.Trim)
              ElseIf oLogItem.FieldCaption.Trim <> "" Then
                If oSQL.Length > 0 Then oSQL.Append(", ")
                oSQL.Append(oLogItem.FieldCaption.Trim)
              Else
                If oSQL.Length > 0 Then oSQL.Append(", ")
                oSQL.Append(oLogItem.FieldValue.Trim)
              End If
            End If
            If oSQL.Length > 0 Then
              AddLog("DoWork_Werbeo_Export: " & oLogItem.ErrorMsg & " (" & oSQL.ToString & ")", True, True)
            Else
              AddLog("DoWork_Werbeo_Export: " & oLogItem.ErrorMsg, True, True)
            End If
            'Wenn ein Fehler gemeldet wird, keine Zeitstempel aktualisieren
            If oLogItem.IsError Then
              ' Only items marked as errors count here; other reported entries are only logged.
              bExportError = True
            End If
          Next
        End If

        ' NumWorkDone is reported as the exporter delivers it and is not compared with the batch
        ' size.
        Select Case _Export_Werbeo.NumWorkDone
          Case 0
            AddLog("DoWork_Werbeo_Export: Es wurden keine Beobachtungen exportiert", True, False)
          Case 1
            AddLog("DoWork_Werbeo_Export: Es wurde 1 Beobachtung exportiert", True, False)
          Case Else
            AddLog("DoWork_Werbeo_Export: Es wurden " & _Export_Werbeo.NumWorkDone & " Beobachtungen exportiert", True, False)
        End Select

        ' A cancel state in the exporter leaves the loop before the cursor is saved, so this batch
        ' is repeated next time.
        Select Case _Export_Werbeo.WorkState
          Case clsEnums.eExportState.CancelQuestioned
            AddLog("DoWork_Werbeo_Export: Benutzerabbruch", True, False)
            Exit Do
        End Select

        ' With FailOnError, a pass with error items ends the loop before the cursor is saved;
        ' without it, the cursor advances past rows that failed.
        If oServiceItem.Werbeo_Export_FailOnError Then
          If bExportError Then
            AddLog("DoWork_Werbeo_Export: Fehlerabbruch", True, False)
            Exit Do
          End If
        End If

        'Zuletzt tatsächlich verarbeiteter Datensatz verwenden.
        oServiceItem.Application.Database.Parameter.SetWerbeoLastWorkDate(True, oServiceItem.Werbeo_Export_ID_Portal, oServiceItem.Werbeo_Export_ID_Survey, oServiceItem.Werbeo_Export_Username, dLastTimer)

        ' The cursor has already been saved by this point, so stopping after 20 passes loses
        ' nothing; the remaining rows follow on the next run.
        If iWorkCounter >= 20 Then
          AddLog("DoWork_Werbeo_Export: Maximale Anzahl an Bearbeitungsdurchgängen erreicht", True, False)
          Exit Do
        End If

        ' Fewer than 500 rows means the limit was not reached and nothing newer remained when the
        ' query ran.
        If oGUIDCollection.Count < 500 Then Exit Do

      Loop While True

      ' Reached after any Exit Do; the early exits above log their own finish line.
      AddLog("DoWorkFinished: Werbeo (Export)", True, False)

    Catch ex As Exception
      ' Any exception ends the step here; batches finished before it keep their saved cursor.
      AddLog("Error: DoWork_Werbeo_Export: " & ex.Message, True, True)
    End Try

  End Sub

  ''' <summary>
  ''' Diese Routine importiert Beobachtungen aus Werbeo
  ''' </summary>
  Private Sub DoWork_Werbeo_Import(oServiceItem As clsMBCSServiceItem)

    ' Imports in a single call capped at 3000 items, asking the portal only for observations
    ' modified since the stored import date. It then stores the newest modification date reported
    ' by the importer as the next starting point.
    Try
      If _CancelRequested Then Exit Sub
      If Not oServiceItem.DoWork_Werbeo_Import Then Exit Sub

      AddLog("DoWork: Werbeo (Import)", True, False)

      Dim dThisTimer As Date

      'Datenbanktyp ermitteln
      Select Case oServiceItem.Application.Database.DBMS
        ' Only these three systems are accepted, the same as in the export step.
        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.eMySQL
        Case Else
          'Nicht unterstützte Datenbank
          AddLog("DoWork_Werbeo_Import: DBMS wird nicht unterstützt", True, False)
          AddLog("DoWorkFinished: Werbeo (Import)", True, False)
          AddLog("Error: DoWork_Werbeo_Import: DBMS wird nicht unterstützt", True, True)
          Exit Sub
      End Select

      AddLog("DoWork_Werbeo_Import: PortalID: " & oServiceItem.Werbeo_Import_ID_Portal, True, False)
      AddLog("DoWork_Werbeo_Import: SurveyID " & oServiceItem.Werbeo_Import_ID_Survey, True, False)
      AddLog("DoWork_Werbeo_Import: Username: " & oServiceItem.Werbeo_Import_Username, True, False)
      AddLog("DoWork_Werbeo_Import: Geänderte Beobachtungen importieren: " & IIf(oServiceItem.Werbeo_Import_ChangedBeobachtungen, "Ja", "Nein"), True, False)
      AddLog("DoWork_Werbeo_Import: Nur Beobachtungen mit gültigen Arten importieren: " & IIf(oServiceItem.Werbeo_Import_OnlyArten, "Ja", "Nein"), True, False)
      AddLog("DoWork_Werbeo_Import: Nur Beobachtungen mit geschützten Arten importieren: " & IIf(oServiceItem.Werbeo_Import_OnlyProtectedArten, "Ja", "Nein"), True, False)
      AddLog("DoWork_Werbeo_Import: Nur Beobachtungen mit Koordinaten importieren: " & IIf(oServiceItem.Werbeo_Import_OnlyWithCoords, "Ja", "Nein"), True, False)
      AddLog("DoWork_Werbeo_Import: Werte in benutzerdefinierte Zusatzfelder übernehmen: " & IIf(oServiceItem.Werbeo_Import_WriteDataToUserFields, "Ja", "Nein"), True, False)
      If Not oServiceItem.Werbeo_Import_Herkunft.Trim = "" Then
        AddLog("DoWork_Werbeo_Import: Herkunft setzen: " & oServiceItem.Werbeo_Import_Herkunft, True, False)
      End If

      ' The False argument selects the import cursor, which is kept apart from the export cursor
      ' for the same portal, survey and user.
      dThisTimer = oServiceItem.Application.Database.Parameter.GetWerbeoLastWorkDate(False, oServiceItem.Werbeo_Import_ID_Portal, oServiceItem.Werbeo_Import_ID_Survey, oServiceItem.Werbeo_Import_Username)
      AddLog("DoWork_Werbeo_Import: Bisher importierte Beobachtungen bis: " & dThisTimer.ToString("dd.MM.yyyy HH:mm:ss"), True, False)

      _Import_Werbeo = New clsImport_REST_Werbeo(oServiceItem.Application)
      With _Import_Werbeo
        .ShowMessages = False
        .ShowProgress = False
        ' OverwriteData mirrors the "import changed observations" setting logged above.
        .OverwriteData = oServiceItem.Werbeo_Import_ChangedBeobachtungen
      End With
      With _Import_Werbeo.Properties
        .StartDatum = oServiceItem.Werbeo_Import_DatumStart
        .EndDatum = oServiceItem.Werbeo_Import_DatumEnde
        .ArtMapping = oServiceItem.Werbeo_Import_Mapping_Interface
        .ModifiedSince = dThisTimer
        .EMailAdresse = oServiceItem.Werbeo_Import_Username
        .Password = oServiceItem.Werbeo_Import_Password
        .ID_Portal = oServiceItem.Werbeo_Import_ID_Portal
        .ID_Survey = oServiceItem.Werbeo_Import_ID_Survey
        .OnlyArten = oServiceItem.Werbeo_Import_OnlyArten
        .OnlyProtectedArten = oServiceItem.Werbeo_Import_OnlyProtectedArten
        .OnlyWithCoords = oServiceItem.Werbeo_Import_OnlyWithCoords
        .GUID_Herkunft = oServiceItem.Werbeo_Import_GUID_Herkunft
        .WriteDataToUserFields = oServiceItem.Werbeo_Import_WriteDataToUserFields
        ' Fixed cap of 3000 items per call.
        .MaxImportItems = 3000
      End With

      ' NoImportData, and any result other than Successful, leaves the cursor unchanged and falls
      ' through to the finish log; only a successful import advances it.
      Select Case _Import_Werbeo.StartImport
        Case clsEnums.eImportResult.NoImportData
        Case clsEnums.eImportResult.Successful
          ' Information lines from the import statistics are passed with the last AddLog argument
          ' set to True, as the error lines are.
          If _Import_Werbeo.ImportStat.Information.Count > 0 Then
            For Each sInformation As String In _Import_Werbeo.ImportStat.Information
              AddLog("DoWork_Werbeo_Import: " & sInformation, True, True)
            Next
          End If

          ' After the counts, the cursor is set to MaxModifiedSince from the importer's properties
          ' rather than to the time of the run.
          Select Case _Import_Werbeo.ImportStat.NumImported
            Case 0
              AddLog("DoWork_Werbeo_Import: Es wurden keine Beobachtungen importiert", True, False)
            Case 1
              AddLog("DoWork_Werbeo_Import: Es wurde 1 Beobachtung importiert", True, False)
            Case Else
              AddLog("DoWork_Werbeo_Import: Es wurden " & _Import_Werbeo.ImportStat.NumImported & " Beobachtungen importiert", True, False)
          End Select

          'Zuletzt tatsächlich verarbeiteter Datensatz verwenden.
          oServiceItem.Application.Database.Parameter.SetWerbeoLastWorkDate(False, oServiceItem.Werbeo_Import_ID_Portal, oServiceItem.Werbeo_Import_ID_Survey, oServiceItem.Werbeo_Import_Username, _Import_Werbeo.Properties.MaxModifiedSince)

      End Select


      AddLog("DoWorkFinished: Werbeo (Import)", True, False)

    Catch ex As Exception
      ' Any exception ends the step with one log line, and the cursor stays where the last
      ' successful import left it.
      AddLog("Error: DoWork_Werbeo_Import: " & ex.Message, True, True)
    End Try

  End Sub

  ''' <summary>
  ''' Diese Routine ermöglicht die Synchronisation zwischen MultiBaseCS und der Cloud
  ''' </summary>
  Private Sub DoWork_Cloud(oServiceItem As clsMBCSServiceItem)
    ' Checks prerequisites in a fixed order (database system, user name, password, application
    ' GUID), configures the sync object, logs in, checks the program version, and only then starts
    ' the sync. Any failed check logs a pair of lines and returns without syncing. Unlike the
    ' Werbeo steps, these early returns write no finish line.
    Dim iLoginResult As Integer = 0
    Dim bAppVersionOkay As Boolean = False
    ' These three flags and the cloud name are queried only for the detail log and do not gate
    ' StartSync.
    Dim bCanUpload As Boolean = True
    Dim bCanDownLoad As Boolean = True
    Dim bCloudLimit As Boolean = False
    Dim sCloudName As String = ""
    Dim sLoginError As String = ""

    Try
      If _CancelRequested Then Exit Sub
      If Not oServiceItem.DoWork_Cloud Then Exit Sub

      AddLog("DoWork: Cloud", True, False)

      'Datenbanktyp ermitteln
      Select Case oServiceItem.Application.Database.DBMS
        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.eMySQL
        Case Else
          'Nicht unterstützte Datenbank
          AddLog("DoWork_Cloud: DBMS wird nicht unterstützt", True, False)
          AddLog("Error: DoWork_Cloud: DBMS wird nicht unterstützt", True, True)
          Exit Sub
      End Select

      ' Blank or whitespace-only credentials stop the step before any network call.
      If oServiceItem.Cloud_UserName.Trim = "" Then
        AddLog("DoWork_Cloud: Kein Cloud-Benutzername gesetzt", True, False)
        AddLog("Error: DoWork_Cloud: Kein Cloud-Benutzername gesetzt", True, True)
        Exit Sub
      End If

      ' The password is checked in its stored form; it is decrypted only when handed to the sync
      ' object.
      If oServiceItem.Cloud_Password.Trim = "" Then
        AddLog("DoWork_Cloud: Kein Cloud-Passwort gesetzt", True, False)
        AddLog("Error: DoWork_Cloud: Kein Cloud-Passwort gesetzt", True, True)
        Exit Sub
      End If

      ' The application GUID must be set before a sync object is created.
      If clsGlobalFunctions.GUID_Empty(oServiceItem.Application.GUID_Application) Then
        AddLog("DoWork_Cloud: Die Kennung für die Anwendung MultiBaseCS (GUID_Application) kann nicht ermittelt werden", True, False)
        AddLog("Error: DoWork_Cloud: Die Kennung für die Anwendung MultiBaseCS (GUID_Application) kann nicht ermittelt werden", True, True)
        Exit Sub
      End If

      ' The proxy settings go both to the application's shared proxy and to the sync object; the
      ' detail log below reads mode, address, port and user back from the application's proxy.
      _Cloud = New clsCloudSync(oServiceItem.Application)
      With _Cloud
        'Proxy-Einstellungen weitergeben
        .Application.Proxy.SetProxy(_ServiceItems.ProxyProperties)
        .Proxy = _ServiceItems.ProxyProperties
        .IsCheckWebConnection = oServiceItem.DoCheckWebConnection
        If Not .IsCheckWebConnection Then
          AddLog("DoWork: Cloud: Nicht auf bestehende Internetverbindung prüfen", True, False)
        End If

        ' Each SyncAll flag is copied from the service item and logged only when it is set.
        .IsSyncAllDaten = oServiceItem.Cloud_SyncAllDaten
        If .IsSyncAllDaten Then
          AddLog("DoWork: Cloud: Alle Datensätze synchronisieren", True, False)
        End If

        .IsSyncAllGeometrie = oServiceItem.Cloud_SyncAllGeometrie
        If .IsSyncAllGeometrie Then
          AddLog("DoWork: Cloud: Alle Orte und Gebiete synchronisieren", True, False)
        End If

        .IsSyncAllAufnahme = oServiceItem.Cloud_SyncAllAufnahmen
        If .IsSyncAllAufnahme Then
          AddLog("DoWork: Cloud: Alle Aufnahmen synchronisieren", True, False)
        End If

        .IsSyncAllMonitoring = oServiceItem.Cloud_SyncAllMonitoring
        If .IsSyncAllMonitoring Then
          AddLog("DoWork: Cloud: Alle Monitoring-Bewertungen synchronisieren", True, False)
        End If

        .IsSyncAllMasterData = oServiceItem.Cloud_SyncAllMasterData
        If .IsSyncAllMasterData Then
          AddLog("DoWork: Cloud: Alle Stammdaten synchronisieren", True, False)
        End If

        .PicturePath = oServiceItem.PicturePath
        .Account_UserName = oServiceItem.Cloud_UserName
        ' The sync object receives the decrypted password, while the detail log masks it.
        .Account_Password = clsGlobalFunctions.Decrypt(oServiceItem.Cloud_Password)
        .CloudModus = oServiceItem.Cloud_Modus

        If oServiceItem.DoWork_LogCloudDetails Then
          AddLog("DoWork: Cloud: Details protokollieren: ja", True, False)
        Else
          AddLog("DoWork: Cloud: Details protokollieren: nein", True, False)
        End If

        If oServiceItem.DoWork_LogCloudDetails Then
          AddLog("Cloud: Username: " & _Cloud.Account_UserName, True, False)
          AddLog("Cloud: Password: *****", True, False)
          AddLog("Cloud: ServerURL: " & _Cloud.ServerURL, True, False)
          AddLog("Cloud: PicturePath: " & _Cloud.PicturePath, True, False)
          Select Case oServiceItem.Cloud_Modus
            Case clsCloudSync.eCloudModus.OnlyDownload
              AddLog("Cloud: Modus: Nur Download", True, False)
            Case clsCloudSync.eCloudModus.OnlyUpload
              AddLog("Cloud: Modus: Nur Upload", True, False)
            Case Else
              AddLog("Cloud: Modus: Synchronisation", True, False)
          End Select
          ' Proxy modes are logged with the labels given here; modes outside these five log
          ' nothing.
          Select Case oServiceItem.Application.Proxy.ProxyModus
            Case 2
              AddLog("Cloud: Proxy: Type: System-Proxy", True, False)
            Case 5
              AddLog("Cloud: Proxy: Type: System-Proxy (ohne Authentifizierung)", True, False)
            Case 3
              AddLog("Cloud: Proxy: Type: System-Proxy (mit Authentifizierung)", True, False)
              AddLog("Cloud: Proxy: Username: " & oServiceItem.Application.Proxy.ProxyUser, True, False)
            Case 4
              AddLog("Cloud: Proxy: Type: Benutzer-Proxy (mit Authentifizierung)", True, False)
              AddLog("Cloud: Proxy: URL: " & oServiceItem.Application.Proxy.ProxyAdresse, True, False)
              AddLog("Cloud: Proxy: Port: " & oServiceItem.Application.Proxy.ProxyPort, True, False)
              AddLog("Cloud: Proxy: Username: " & oServiceItem.Application.Proxy.ProxyUser, True, False)
            Case 6
              AddLog("Cloud: Proxy: Type: Benutzer-Proxy (ohne Authentifizierung)", True, False)
              AddLog("Cloud: Proxy: URL: " & oServiceItem.Application.Proxy.ProxyAdresse, True, False)
              AddLog("Cloud: Proxy: Port: " & oServiceItem.Application.Proxy.ProxyPort, True, False)
          End Select
        End If

        'Anmeldung an der Cloud
        iLoginResult = .CheckLoginData(sLoginError)
        ' Results below 1 count as failed logins; the text for the result code and the detail text
        ' from the call are joined for the log.
        If iLoginResult < 1 Then
          sLoginError = .GetErrorCodeText(iLoginResult) & ", " & sLoginError
          AddLog("DoWork_Cloud: Login zur Cloud nicht erfolgreich (" & sLoginError & ")", True, False)
          AddLog("Error: DoWork_Cloud: Login zur Cloud nicht erfolgreich (" & sLoginError & ")", True, True)
          Exit Sub
        End If

        'Version prüfen
        bAppVersionOkay = .CheckVersion(oServiceItem.Application.Version.Version_Major, oServiceItem.Application.Version.Version_Minor, oServiceItem.Application.Version.Version_Build)
        ' The version check follows the login; the error code it logs is the login result, which
        ' is 1 or higher at this point.
        If Not bAppVersionOkay Then
          AddLog("DoWork_Cloud: Ihre MultiBaseCS Version ist veraltet. Bitte aktualisieren Sie die MultiBaseCS Programm- und MultiBaseCS Service-Version (Fehlercode: " & iLoginResult & ")", True, False)
          AddLog("Error: DoWork_Cloud: Ihre MultiBaseCS Version ist veraltet. Bitte aktualisieren Sie die MultiBaseCS Programm- und MultiBaseCS Service-Version (Fehlercode: " & iLoginResult & ")", True, True)
          Exit Sub
        End If

        If oServiceItem.DoWork_LogCloudDetails Then
          bCanDownLoad = .CanDownloadData
          bCanUpload = .CanUploadData
          bCloudLimit = .CloudLimitReached
          sCloudName = .GetCloudName

          AddLog("Cloud: Cloud-Name: " & sCloudName, True, False)
          AddLog("Cloud: Herunterladen von Daten: " & IIf(bCanDownLoad, "erlaubt", "nicht erlaubt"), True, False)
          AddLog("Cloud: Hochladen von Daten: " & IIf(bCanUpload, "erlaubt", "nicht erlaubt"), True, False)
          AddLog("Cloud: Speicherlimit erreicht: " & IIf(bCloudLimit, "ja", "nein"), True, False)
        End If

        'Synchronisation starten
        .StartSync()
      End With


      ' Reached only after StartSync returns without an exception.
      AddLog("DoWorkFinished: Cloud", True, False)

    Catch ex As Exception
      ' Any exception during setup, login or sync ends the step with one error line.
      AddLog("Error: DoWork_Cloud: " & ex.Message, True, True)
    End Try

  End Sub

End Class
