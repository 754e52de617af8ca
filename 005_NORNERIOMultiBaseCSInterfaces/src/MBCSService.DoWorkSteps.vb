' Runs the service's individual maintenance steps: geofeature calculation, table-version upgrade,
' reference-list update and raster calculation for one service item's application, plus a sweep
' over all local databases on this machine's SQL Server instance. Each step first checks
' _CancelRequested and its own enable flag. It then configures a helper object
' (clsRefSystemCoords, clsReferenz or clsDataMaintenance), runs it, and logs start and finish
' through AddLog. The geofeature and raster steps clear their shared helper field in a Finally
' block, and the local sweep disposes the previous clsDataMaintenance before creating the next
' one. Exceptions are caught inside each step and only logged, not rethrown.
Imports System.Runtime.InteropServices

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls

Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo
Imports Oracle.ManagedDataAccess.Client
Imports NORNERIO.Standard.PDF

Partial Public Class MBCSService

#Region " DoWork Steps"

  ''' <summary>
  ''' Computes geofeatures for observations and/or places of the item's application in the
  ''' configured EPSG reference system. It returns silently when cancelled, disabled, or when
  ''' neither observations nor places are selected. An unsupported DBMS or an EPSG of 0 is logged as
  ''' an error and stops the step.
  ''' </summary>
  Private Sub DoWork_Geofeatures(oServiceItem As clsMBCSServiceItem)

    Try

      ' *** Es wurde ein Cancel angefordert
      If _CancelRequested Then Exit Sub

      ' *** Geofeatures soll nicht berechnet werden
      If oServiceItem.DoWork_Geofeatures = False Then Exit Sub

      ' *** Beobachtungen + Orte sollen nicht berücksichtigt werden
      If oServiceItem.Geofeatures_DoWork_Beobachtungen = False AndAlso
         oServiceItem.Geofeatures_DoWork_Orte = False Then Exit Sub

      ' *** DBMS prüfen
      Select Case oServiceItem.Application.Database.DBMS

        ' Only SQL Server, SQL Server Compact and PostgreSQL databases continue; every other eDBMS
        ' value falls to Case Else.
        Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer,
             NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact,
             NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
          ' *** OK

        Case Else
          ' Errors are logged twice throughout this file: once as a plain line, and once with an
          ' "Error:" prefix and the last AddLog flag set to True.
          AddLog("DoWork_Geofeatures: DBMS wird nicht unterstützt", True, False)
          AddLog("Error: DoWork_Geofeatures: DBMS wird nicht unterstützt", True, True)
          Exit Sub

      End Select

      ' *** EPSG prüfen
      If oServiceItem.Geofeatures_EPSG = 0 Then
        AddLog("DoWork_Geofeatures: Kein EPSG-Code angegeben", True, False)
        AddLog("Error: DoWork_Geofeatures: Kein EPSG-Code angegeben", True, True)
        Exit Sub
      End If

      AddLog("DoWork: Geofeatures (EPSG: " & CStr(oServiceItem.Geofeatures_EPSG) & ")", True, False)

      ' The helper is held in the shared field _RefSystemCoords only while DoWork runs. The
      ' Finally block resets it even on the early Exit Sub paths.
      _RefSystemCoords = New clsRefSystemCoords(oServiceItem.Application)
      With _RefSystemCoords
        .DoWork_Beobachtungen = oServiceItem.Geofeatures_DoWork_Beobachtungen
        .DoWork_Orte = oServiceItem.Geofeatures_DoWork_Orte
        .WhereClause_Beobachtungen = oServiceItem.Geofeatures_WhereClause_Beobachtungen
        .WhereClause_Orte = oServiceItem.Geofeatures_WhereClause_Orte
        .EPSG = oServiceItem.Geofeatures_EPSG
        .GenauigkeitModus_Beobachtungen = oServiceItem.Geofeatures_GenauigkeitModus_Beobachtungen
        ' CancelRequested is a Boolean, so this passes the value of the cancel flag at this
        ' moment, not a link to the field.
        .CancelRequested = _CancelRequested
        .ShowProgress = False
        .DoWork()
      End With

      AddLog("DoWorkFinished: Geofeatures", True, False)

    Catch ex As Exception
      AddLog("Error: DoWork_Geofeatures: " & ex.Message, True, True)

    Finally
      _RefSystemCoords = Nothing
    End Try

  End Sub

  ''' <summary>
  ''' Upgrades the database table version of the current application when the version object reports
  ''' that an update is needed. If no update is needed, only the start and finish lines are logged.
  ''' </summary>
  Private Sub DoWork_CheckTableVersion(oServiceItem As clsMBCSServiceItem)

    Dim blnPraefix As Boolean = True
    Dim lngLastVersionDBError As Integer = 0

    Try

      ' *** Es wurde ein Cancel angefordert
      If _CancelRequested Then Exit Sub

      ' *** Tabellenversion soll nicht berücksichtigt werden
      If oServiceItem.DoWork_UpdateTableVersion = False Then Exit Sub

      AddLog("DoWork: CheckTableVersion", True, False)

      ' The version check reads through the _ServiceItem field, not through the oServiceItem
      ' parameter that is used for the guards above.
      If _ServiceItem.Application.Database.Version.MustUpdateDataBase Then
        AddLog("CheckTableVersion: Tabellenversion muss aktualisiert werden", True, False)
        AddLog("CheckTableVersion: Aktualisiere Tabellenversion", True, False)
        ' blnPraefix stays True only while the stored TableVersion is 0 or less. For example, a
        ' TableVersion of 3 passes False to CheckDataBase.
        If _ServiceItem.Application.Database.Version.Parameter.TableVersion > 0 Then blnPraefix = False
        lngLastVersionDBError = _ServiceItem.Application.Database.Version.CheckDataBase(True,
                                                                                        False, blnPraefix, False)
        ' CheckDataBase returns 1 on success. Any other value is written into both log lines as
        ' the error code.
        If lngLastVersionDBError = 1 Then
          AddLog("CheckTableVersion: Tabellenversion wurde aktualisiert", True, False)
        Else
          AddLog("CheckTableVersion: Tabellenversion konnte nicht aktualisiert werden (Fehlercode: " &
                 CStr(lngLastVersionDBError) & ")", True, False)
          AddLog("Error: CheckTableVersion: Tabellenversion konnte nicht aktualisiert werden (Fehlercode: " &
                 CStr(lngLastVersionDBError) & ")", True, True)
        End If
      End If

      AddLog("DoWorkFinished: CheckTableVersion", True, False)

    Catch ex As Exception
      AddLog("Error: DoWork_CheckTableVersion: " & ex.Message, True, True)
    End Try

  End Sub

  ''' <summary>
  ''' Asks clsReferenz whether newer reference lists exist and, if so, downloads and checks them.
  ''' Post-update data maintenance runs afterwards. The time of the check is stored as a database
  ''' parameter whatever the outcome.
  ''' </summary>
  Private Sub DoWork_CheckRefLists(oServiceItem As clsMBCSServiceItem)

    Dim oReferenz As clsReferenz
    Dim lngHasUpdates As Integer = 0
    ' strDebugInfo records which clsReferenz call was running, so the exception log below names
    ' the failing stage: HasUpdates, DoUpdateData or DoCheckData.
    Dim strDebugInfo As String = ""

    Try

      ' *** Es wurde ein Cancel angefordert
      If _CancelRequested Then Exit Sub

      ' *** Referenzlistenaktualisierungen sollen nicht geprüft / aktualisiert werden
      If oServiceItem.DoWork_UpdateRefLists = False Then Exit Sub

      AddLog("DoWork: CheckRefLists", True, False)

      oReferenz = New clsReferenz(oServiceItem.Application)
      With oReferenz
        .Proxy = _ServiceItems.ProxyProperties.Proxy
        .Connection = oServiceItem.Application.Database.OLEDBConnection
        .CommandTimeOut = oServiceItem.DataBase_Timeout
        .ShowProgress = False
      End With
      strDebugInfo = "HasUpdates"
      ' HasUpdates returns 0 for no updates, -1 when the check could not reach the source, values
      ' below -1 on other errors, and a positive value when updates exist.
      lngHasUpdates = oReferenz.HasUpdates(oReferenz.UpdateData)
      ' *** Getestet und gemacht da das Datum besser zu Auswerten geht als Ticks 
      oServiceItem.Application.Database.Parameter.SetParameter(clsEnums.eParameter.LastRefListCheck, CStr(Now.Ticks))
      ' The LastRefListCheck parameter is already written above, so a failed check (-1 or lower)
      ' still counts as a check having been made.
      Select Case lngHasUpdates
        Case 0
          AddLog("CheckRefLists: Es sind keine aktualisierten Referenzlisten verfügbar", True, False)
        Case -1
          AddLog("CheckRefLists: Die Prüfung auf aktualisierte Referenzlisten konnte nicht durchgeführt werden", True, False)
          AddLog("CheckRefLists: Für die Prüfung muss eine Internetverbindung vorhanden sein", True, False)
          AddLog("CheckRefLists: Bitte prüfen Sie ggf. Ihre Proxyeinstellungen", True, False)
        Case Is < -1
          AddLog("CheckRefLists: Die Prüfung auf aktualisierte Referenzlisten konnte nicht durchgeführt werden", True, False)
          AddLog("CheckRefLists: Bei der Prüfung ist ein Fehler aufgetreten", True, False)
        ' Only a positive HasUpdates result reaches this branch.
        Case Else
          AddLog("CheckRefLists: Referenzlisten werden aktualisiert", True, False)
          strDebugInfo = "DoUpdateData"
          ' If the download fails, DoCheckData is skipped, but DoWorkAfterReferenzUpdate below
          ' still runs and the success line is still logged.
          If oReferenz.DoUpdateData("", False) = False Then
            AddLog("CheckRefLists: Referenzlisten konnten nicht aktualisiert werden", True, False)
          Else
            strDebugInfo = "DoCheckData"
            oReferenz.DoCheckData()
          End If
          _DataMaintenance = New clsDataMaintenance(oServiceItem.Application)
          _DataMaintenance.DoWorkAfterReferenzUpdate()
          AddLog("CheckRefLists: Referenzlisten wurden aktualisiert", True, False)
      End Select

      AddLog("DoWorkFinished: CheckRefLists", True, False)

    Catch ex As Exception
      AddLog("Error: DoWork_CheckRefLists: " & ex.Message & " (DebugInfo: " & strDebugInfo & ")", True, True)
    End Try

  End Sub

  ''' <summary>
  ''' Fills missing LAEA and MTB raster values by running clsDataMaintenance with only those two
  ''' work items enabled. Unlike the other steps, the enable flag is tested before the cancel flag.
  ''' </summary>
  Private Sub DoWork_UpdateRaster(oServiceItem As clsMBCSServiceItem)

    Try

      ' *** LAEA und MTB-Raster berechnen
      If oServiceItem.DoWork_Calc_Raster = False Then Exit Sub

      ' *** Es wurde ein Cancel angefordert
      If _CancelRequested Then Exit Sub

      _DataMaintenance = New clsDataMaintenance(oServiceItem.Application)

      With _DataMaintenance
        ' ClearWorkItems plus IsDoAllWorkItems = False make DoWork run only the items added to
        ' EnabledWorkItems below.
        .CancelRequested = False
        .ClearWorkItems()
        .IsDoAllWorkItems = False
        .IsShowProgress = False
        ' *** Nur die Punkte sind aktiv, die wir auch prüfen wollen
        .EnabledWorkItems.Add(clsDataMaintenance.eWorkItems.UpdateLAEARasterNULL)
        .EnabledWorkItems.Add(clsDataMaintenance.eWorkItems.UpdateMTBRasterNULL)
        ' Each raster type is capped at 25000 records per run, so larger backlogs are handled over
        ' several runs.
        .MaxItems_UpdateLAEARaster = 25000
        .MaxItems_UpdateMTBRaster = 25000
      End With

      AddLog("DoWork: Berechnung von MTB / LAEA Rastern", True, False)

      _DataMaintenance.DoWork()

      AddLog("DoWorkFinished: Berechnung von MTB / LAEA Rastern", True, False)

    Catch ex As Exception
      AddLog("Error: DoWork_CalcRaster: " & ex.Message, True, True)

    Finally
      ' Dispose is skipped via ?. when the constructor threw before the field was set.
      _DataMaintenance?.Dispose()
      _DataMaintenance = Nothing
    End Try

  End Sub

#End Region

  ''' <summary>
  ''' Scans the local SQL Server instance for databases containing a MultiBaseCS table. For each one
  ''' it opens an application connection and runs, in order, the table-version upgrade,
  ''' reference-list update, general data maintenance, index refresh and transaction-log reduction,
  ''' as enabled in oServiceItems.
  ''' </summary>
  Private Sub DoWork_Datenpflege_Common(ByVal oServiceItems As clsMBCSServiceItems)

    Dim lstDBs As New List(Of String)
    Dim blnDoWork As Boolean = False
    Dim strLastConnectionWarning As String = ""
    Dim blnPraefix As Boolean = False
    Dim lngLastVersionDBError As Integer = 0
    Dim lngHasUpdates As Integer = 0
    ' oOpenApp holds the application whose connection is currently open. If a cancel exit or an
    ' exception leaves the loop mid-database, the Finally block can still close that connection.
    Dim oOpenApp As clsApplication = Nothing

    Try

      ' *** Es wurde ein Cancel angefordert
      If _CancelRequested Then Exit Sub

      ' *** Es muss Datenpflege oder Referenzlistenaktualisierungen geprüft werden
      If oServiceItems.Common_Datenpflege = True Then blnDoWork = True
      If oServiceItems.Common_Datenpflege_Indizes = True Then blnDoWork = True
      If oServiceItems.Common_UpdateRefLists = True Then blnDoWork = True
      If oServiceItems.Common_UpdateTableVersion = True Then blnDoWork = True
      ' Only these four flags start the sweep. Common_Datenpflege_ReduceTransactionProtokoll alone
      ' does not, although its phase runs below whenever the sweep does.
      If blnDoWork = False Then Exit Sub

      AddLog("DoWork: Lokale Datenbanken", True, False)

      Dim oScan As Server
      Dim oDatabase As Database

      Try
        ' The SMO Server object connects lazily, so a failure to log in surfaces while enumerating
        ' Databases below and is handled by the outer Catch, not this one.
        oScan = New Server(System.Environment.MachineName & "\MultiBaseCS")
        With oScan.ConnectionContext
          .LoginSecure = False
          .Login = "sa"
          .Password = "<SA_PASSWORD>"
        End With
      Catch ex As Exception
        AddLog("SQL-Server Objekt konnte nicht erstellt werden", True, False)
        AddLog("Error: SQL-Server Objekt konnte nicht erstellt werden", True, True)
        Exit Sub
      End Try

      ' A database qualifies only if it is accessible, has a non-blank name and contains a table
      ' named MultiBaseCS. Names are collected first so the per-database work runs on a separate
      ' OLE DB connection.
      For Each oDatabase In oScan.Databases

        If oDatabase.IsAccessible = False Then Continue For

        If oDatabase.Name.Trim = "" Then Continue For

        If oDatabase.Tables.Contains("MultiBaseCS") = False Then Continue For

        lstDBs.Add(oDatabase.Name.Trim)

      Next

      Select Case lstDBs.Count
        Case 0
          AddLog("Keine lokalen Datenbanken gefunden", True, False)
        Case 1
          AddLog("1 lokale Datenbank gefunden", True, False)
        Case Else
          AddLog(CStr(lstDBs.Count) & " lokale Datenbanken gefunden", True, False)
      End Select

      ' The per-database loop below ends the whole method on cancel, not just the current
      ' database.
      If lstDBs.Count = 0 Then Exit Sub

      For Each strDatabase As String In lstDBs

        If _CancelRequested Then Exit Sub

        AddLogSpaceLine()
        AddLog("DoWork: " & strDatabase, True, False)

        Dim strConnectionString As String
        ' Each database gets its own OLE DB connection string against the same local instance,
        ' differing only in Initial Catalog.
        strConnectionString = "Provider=SQLOLEDB.1;Password=<HOMEUSER_PASSWORD>;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & strDatabase & ";Data Source=Localhost\MultiBaseCS"
        Dim oUDL As New clsUDLData
        ' A connection string that clsUDLData cannot parse skips this database and continues with
        ' the next.
        If oUDL.FromConnectionString(strConnectionString) = False Then
          AddLog("Connection-String konnte nicht ausgewertet werden", True, False)
          AddLog("Error: Connection-String konnte nicht ausgewertet werden", True, True)
          Continue For
        End If
        ' The application object is built fresh per database, with the service's version numbers,
        ' a 180-second command timeout and a single connection attempt.
        Dim oApp As New clsApplication
        With oApp
          .Proxy.SetProxy(_ServiceItems.ProxyProperties)
          .Version.Version_Major = Version_Major
          .Version.Version_Minor = Version_Minor
          .Version.Version_Build = Version_Build
          ' This CommandTimeOut value is later passed on to clsReferenz.
          .Database.CommandTimeOut = 180
          .Version.AppType = clsEnums.eAppType.Home
          .Database.MaxTryConnectDataBase = 1
          .Database.ConnectDataBaseConnectionString(strConnectionString, strLastConnectionWarning, False, False, True)
        End With
        ' A missing OLEDBConnection means the connection failed. The log then adds the connection
        ' string with its password masked, appended to any warning text already present.
        If oApp.Database.OLEDBConnection Is Nothing Then
          If strLastConnectionWarning.Trim = "" Then
            strLastConnectionWarning = "Connection-String: " & oApp.NetObjects.Access.GetConnectionString_MaskedPassword(strConnectionString)
          Else
            strLastConnectionWarning = strLastConnectionWarning.Trim & "; Connection-String: " & oApp.NetObjects.Access.GetConnectionString_MaskedPassword(strConnectionString)
          End If
          AddLog("Verbindung zur Datenbank nicht möglich: " & strLastConnectionWarning, True, False)
          AddLog("Error: Verbindung zur Datenbank nicht möglich: " & strLastConnectionWarning, True, True)
        Else
          ' Recorded before any work so the Finally block can close this connection if a later
          ' phase throws.
          oOpenApp = oApp

          oApp.User.LoadAdmin()

          ' Each phase below is preceded by a cancel check, so cancellation takes effect between
          ' phases, not inside one.
          If _CancelRequested Then Exit Sub

          ' *** Tabellenversion aktualisieren
          If oServiceItems.Common_UpdateTableVersion = True Then
            AddLog("DoWork: CheckTableVersion", True, False)

            If oApp.Database.Version.MustUpdateDataBase Then
              AddLog("Tabellenversion muss aktualisiert werden", True, False)
              AddLog("Aktualisiere Tabellenversion", True, False)
              ' Reset to True for each database before applying the TableVersion rule, because the
              ' variable is shared across loop iterations.
              blnPraefix = True
              If oApp.Database.Version.Parameter.TableVersion > 0 Then blnPraefix = False
              lngLastVersionDBError = oApp.Database.Version.CheckDataBase(True, False, blnPraefix, False)
              If lngLastVersionDBError = 1 Then
                AddLog("Tabellenversion wurde aktualisiert", True, False)
              Else
                AddLog("Tabellenversion konnte nicht aktualisiert werden (Fehlercode: " & CStr(lngLastVersionDBError) & ")", True, False)
                AddLog("Error: Tabellenversion konnte nicht aktualisiert werden (Fehlercode: " & CStr(lngLastVersionDBError) & ")", True, True)
              End If
            Else
              AddLog("Tabellenversion ist aktuell", True, False)
            End If

            AddLog("DoWorkFinished: CheckTableVersion", True, False)
          End If

          If _CancelRequested Then Exit Sub

          ' *** Referenzlisten aktualisieren
          If oServiceItems.Common_UpdateRefLists = True Then

            AddLog("DoWork: CheckRefLists", True, False)

            Dim oReferenz As New clsReferenz(oApp)
            With oReferenz
              .Connection = oApp.Database.OLEDBConnection
              .CommandTimeOut = oApp.Database.CommandTimeOut
              .ShowProgress = False
            End With
            Dim lstUpdates As List(Of clsReferenzTableData) = oReferenz.UpdateData
            ' Same outcome mapping as in DoWork_CheckRefLists: 0 means none, -1 no connection,
            ' below -1 error, and positive values trigger the update.
            lngHasUpdates = oReferenz.HasUpdates(lstUpdates)
            ' *** Getestet und gemacht da das Datum besser zu Auswerten geht als Ticks 
            oApp.Database.Parameter.SetParameter(clsEnums.eParameter.LastRefListCheck, CStr(Now.Ticks))
            Select Case lngHasUpdates
              Case 0
                AddLog("CheckRefLists: Es sind keine aktualisierten Referenzlisten verfügbar", True, False)
              Case -1
                AddLog("CheckRefLists: Die Prüfung auf aktualisierte Referenzlisten konnte nicht durchgeführt werden", True, False)
                AddLog("CheckRefLists: Für die Prüfung muss eine Internetverbindung vorhanden sein", True, False)
                AddLog("CheckRefLists: Bitte prüfen Sie ggf. Ihre Proxyeinstellungen", True, False)
              Case Is < -1
                AddLog("CheckRefLists: Die Prüfung auf aktualisierte Referenzlisten konnte nicht durchgeführt werden", True, False)
                AddLog("CheckRefLists: Bei der Prüfung ist ein Fehler aufgetreten", True, False)
              Case Else
                AddLog("CheckRefLists: Referenzlisten werden aktualisiert", True, False)
                If oReferenz.DoUpdateData("", False) = False Then
                  AddLog("CheckRefLists: Referenzlisten konnten nicht aktualisiert werden", True, False)
                Else
                  oReferenz.DoCheckData()
                End If
                ' Each phase disposes any previous clsDataMaintenance before creating a new one
                ' for the current oApp, so only one instance is live at a time.
                _DataMaintenance?.Dispose()
                _DataMaintenance = New clsDataMaintenance(oApp)
                _DataMaintenance.DoWorkAfterReferenzUpdate()
                AddLog("CheckRefLists: Referenzlisten wurden aktualisiert", True, False)
            End Select

            AddLog("DoWorkFinished: CheckRefLists", True, False)

          End If

          If _CancelRequested Then Exit Sub

          If oServiceItems.Common_Datenpflege = True Then

            AddLog("DoWork: Datenpflege", True, False)

            _DataMaintenance?.Dispose()
            _DataMaintenance = New clsDataMaintenance(oApp)

            ' All work items run except the BatBase and BirdBase parts, the index refresh and the
            ' transaction-log reduction. The last two have their own phases below, driven by
            ' separate flags.
            With _DataMaintenance
              .Exclude_BatBase = True
              .Exclude_BatBase_Korrekturinformationen = True
              .Exclude_BirdBase = True
              .Exclude_BirdBase_Druckstatus = True
              .Exclude_BirdBase_Korrekturinformationen = True
              .Exclude_RefreshIndizes = True
              .Exclude_ReduceTransactionProtokoll = True
              .CancelRequested = False
              .ClearWorkItems()
              .IsDoAllWorkItems = True
              .IsShowProgress = False
            End With

            _DataMaintenance.DoWork()

            AddLog("DoWorkFinished: Datenpflege", True, False)

          End If

          If _CancelRequested Then Exit Sub

          If oServiceItems.Common_Datenpflege_Indizes = True Then

            AddLog("DoWork: Datenpflege (Indizes prüfen)", True, False)

            _DataMaintenance?.Dispose()
            _DataMaintenance = New clsDataMaintenance(oApp)

            With _DataMaintenance
              .CancelRequested = False
              .ClearWorkItems()
              .IsDoAllWorkItems = False
              .IsShowProgress = False
              ' Index refresh is excluded from the general maintenance above, so here the
              ' exclusion is lifted and RefreshIndices is the only enabled item.
              .Exclude_RefreshIndizes = False
              .SetWorkItemEnabled(clsDataMaintenance.eWorkItems.RefreshIndices, True)
            End With

            _DataMaintenance.DoWork()

            AddLog("DoWorkFinished: Datenpflege (Indizes prüfen)", True, False)

          End If

          If _CancelRequested Then Exit Sub

          ' *** Transaktionsprotokoll verkleinern
          If oServiceItems.Common_Datenpflege_ReduceTransactionProtokoll = True Then

            AddLog("DoWork: Datenpflege (Transferprotokoll verkleinern)", True, False)

            _DataMaintenance?.Dispose()
            _DataMaintenance = New clsDataMaintenance(oApp)

            ' Same pattern as the index phase: the exclusion is lifted and ReduceTransferProtokoll
            ' is the only enabled item.
            With _DataMaintenance
              .CancelRequested = False
              .ClearWorkItems()
              .IsDoAllWorkItems = False
              .IsShowProgress = False
              .Exclude_ReduceTransactionProtokoll = False
              .SetWorkItemEnabled(clsDataMaintenance.eWorkItems.ReduceTransferProtokoll, True)
            End With

            _DataMaintenance.DoWork()

            AddLog("DoWorkFinished: Datenpflege (Transferprotokoll verkleinern)", True, False)

          End If

          ' After all phases, the connection is closed. oOpenApp is cleared too, so the Finally
          ' block does not close it a second time.
          If Not oApp Is Nothing Then
            oApp.Database.DisposeConnection()
            oApp = Nothing
            oOpenApp = Nothing
          End If
        End If
      Next

    Catch ex As Exception
      ' An exception here ends the sweep, so the remaining databases in lstDBs are not processed.
      AddLog("Error: DoWork_Datenpflege_Common: " & clsGlobalFunctions.GetExceptionText(ex), True, True)
    Finally
      _DataMaintenance?.Dispose()
      _DataMaintenance = Nothing
      ' Closes the connection of a database whose processing was interrupted by cancel or
      ' exception.
      If Not oOpenApp Is Nothing Then oOpenApp.Database.DisposeConnection()
    End Try

  End Sub

End Class
