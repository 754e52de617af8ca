' Exports the selected records, with their master and reference data, to one of four targets: a
' new file database (zipped afterwards for MBCEX), an XML dataset file, or an online storage
' created on the service. StartExport must succeed first. It checks that no export is running,
' opens the optional progress window, prepares the target and fills the list of user-field IDs to
' omit. DoExport then calls ExportTable for each table in a fixed order and checks after each step
' whether a cancel was requested. It ends with StopExport, which writes, zips or moves the result,
' or on cancel deletes the file or the online storage. _WorkState, _Progress, ExportType and
' Properties are shared by all three methods, and every CloseProgress call is followed by setting
' _Progress to Nothing.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces.clsEnums

Partial Friend Class clsExport_MBCS_MultiBaseCS


#Region "Deklarationen"

#End Region

#Region "Public-Function"

  ''' <summary>
  ''' Startet die Vorbereitungen zum Export und legt provisorisch die XML-Datei an.
  ''' </summary>
  Public Function StartExport() As Boolean
    Dim IDStorage As String
    Dim tblMaster As NORNERIO.MultiBaseCS.Tables.clsTables

    ' Any state other than NoWork, including a pending cancel, refuses a new start; nothing is
    ' reset or changed in that case.
    If _WorkState <> eExportState.NoWork Then Return False

    ' Counters from a previous run are cleared before anything else is prepared.
    _Counter.Clear()

    If _ShowProgress = True Then
      _Progress = New frmProgress(False)

      ' While the target is prepared, the taskbar button shows an indeterminate state; it is
      ' switched to Normal only at the end of a successful start.
      Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Indeterminate, _App.System.MainWindow.Handle)

      With _Progress
        .IsShowPercent = False
        .AllowCancel = True
        .Title = _App.Version.AppTitle
        .MinValue = 0
        .MaxValue = 100
        .Value = 0
        .Increment = 1
        .FooterText = ""
        .IsShowFooterText = True
        ' Only these four export types set an info text here; any other type leaves InfoText
        ' unset.
        Select Case ExportType
          Case eExportType.MBCE, eExportType.MBCEX
            .InfoText = "Export-Datenbank wird erstellt... Bitte warten..."
          Case eExportType.ONLINE, eExportType.XML
            .InfoText = "Export wird vorbereitet... Bitte warten..."
        End Select
        .IsWithMaster = True
        .MinValueMaster = 0
        ' The master bar totals cMasterSteps, plus the reference table count when references are
        ' exported, plus one for documents written to file, plus one for waiting on asynchronous
        ' online sending. For example, an asynchronous online export with documents to file and no
        ' references gets cMasterSteps + 2.
        .MaxValueMaster = cMasterSteps
        If Properties.ExportReferences = True Then
          tblMaster = New NORNERIO.MultiBaseCS.Tables.clsTables
          .MaxValueMaster += tblMaster.CountReferenceTables
        End If
        If Properties.ExportDocuments_ToFile = True Then
          .MaxValueMaster += 1
        End If
        Select Case ExportType
          Case eExportType.ONLINE
            If Properties.MBCSStorage_SendDataAsync = True Then
              .MaxValueMaster += 1
            End If
          Case Else

        End Select
        .IncrementMaster = 1
        .ValueMaster = 0
        .Show(_App.System.MainWindow)
      End With
    End If

    ' An online export first creates a storage on the service. Its ID is kept in Properties so
    ' that DoExport's completion call and StopExport's deletion on cancel address the same
    ' storage.
    If ExportType = eExportType.ONLINE Then
      IDStorage = Storage.CreateStorage(_App.Database.DataBaseTableVersion, _App.Database.DataBaseName, Properties.MBCSStorage_OnlineDescription, Properties.MBCSStorage_OnlineUserName, Properties.MBCSStorage_OnlineEMail, Properties.MBCSStorage_OnlinePassword)
      ' A blank ID means the storage could not be created, and the message names a reached package
      ' or record limit as a possible cause. The progress window and taskbar state are undone and
      ' nothing else is prepared.
      If IDStorage.Trim = "" Then
        If _Progress IsNot Nothing Then
          _Progress.CloseProgress()
          _Progress = Nothing
        End If
        If ShowProgress = True Then
          Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
        End If
        MessageBox.Show("Der Export konnte nicht gestartet werden." & ControlChars.NewLine & ControlChars.NewLine & "Ggf. ist das Limit für die Anzahl der Datenpakete oder der Datensätze in dem Online-Speicher erreicht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return False
      End If
      Properties.MBCSStorage_ID_Storage = IDStorage
      ' The same Properties flag later decides in DoExport whether to wait until the service has
      ' completed the sent records.
      Storage.SendDataAsync = Properties.MBCSStorage_SendDataAsync
    ElseIf ExportType = eExportType.XML Then
      ' An XML export collects its tables in _XMLDatasets, which StopExport writes to FileName
      ' only on a regular finish.
      _XMLDatasets = New clsDataBaseDataset(_App)
      _XMLDatasets.DataSetName = "MultiBaseCS_Datenbank"
    Else
      ' The size warning counts IDs_Daten when it has entries and falls back to GUIDs_Daten
      ' otherwise, so it follows whichever list selects the records.
      If IDs_Daten.Count > 0 Then
        ' Above 300,000 records the user must confirm: 350,000 IDs prompts, exactly 300,000 does
        ' not. Without a progress display no question is asked and the export goes ahead.
        If IDs_Daten.Count > 300000 Then
          If ShowProgress = True Then
            If MessageBox.Show("Sie beabsichtigen " & clsGlobalFunctions.FormatTausendertrennzeichen(IDs_Daten.Count) & " Datensätze in eine dateibasierte Datenbank zu exportieren." & ControlChars.NewLine & ControlChars.NewLine & "Dieser Export erzeugt eine sehr große Datei. Unter Umständen kann das Exportformat die Datenmenge nicht aufnehmen, da die Exportdatei auf eine Größe von 4 GB begrenzt ist. In diesem Fall wird der Export mit einer Fehlermeldung abgebrochen." & ControlChars.NewLine & ControlChars.NewLine & "Möchten Sie den Export wirklich fortsetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Else
              If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
              End If
              ' On refusal the window is closed, and any file already at DataBaseFileName is
              ' removed before returning False.
              If IO.File.Exists(CStr(DataBaseFileName)) Then IO.File.Delete(CStr(DataBaseFileName))
              Return False
            End If
          Else
          End If
        End If
      Else
        If GUIDs_Daten.Count > 300000 Then
          If ShowProgress = True Then
            If MessageBox.Show("Sie beabsichtigen " & clsGlobalFunctions.FormatTausendertrennzeichen(GUIDs_Daten.Count) & " Datensätze in eine dateibasierte Datenbank zu exportieren." & ControlChars.NewLine & ControlChars.NewLine & "Dieser Export erzeugt eine sehr große Datei. Unter Umständen kann das Exportformat die Datenmenge nicht aufnehmen, da die Exportdatei auf eine Größe von 4 GB begrenzt ist. In diesem Fall wird der Export mit einer Fehlermeldung abgebrochen." & ControlChars.NewLine & ControlChars.NewLine & "Möchten Sie den Export wirklich fortsetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Else
              If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
              End If
              If IO.File.Exists(CStr(DataBaseFileName)) Then IO.File.Delete(CStr(DataBaseFileName))
              Return False
            End If
          Else
          End If
        End If
      End If

      ' The progress window is hidden while Create_MBCS builds the database and is shown again
      ' only if creation succeeds.
      If _Progress IsNot Nothing Then
        _Progress.Visible = False
      End If

      ' A failed creation closes the window, reports the failure and deletes any partly written
      ' file before returning False.
      If Functions.Create_MBCS(CStr(DataBaseFileName), Properties.CreateIndexes, ShowProgress) = False Then
        If _Progress IsNot Nothing Then
          _Progress.CloseProgress()
          _Progress = Nothing
        End If
        MessageBox.Show("Die Export-Datenbank konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        If IO.File.Exists(CStr(DataBaseFileName)) Then IO.File.Delete(CStr(DataBaseFileName))
        Return False
      End If

      If _Progress IsNot Nothing Then
        _Progress.Visible = True
      End If

    End If

    ' These lists are replaced with new instances on every start, so entries from an earlier
    ' export do not carry over.
    _GUIDs_RingnummerAliasExported = New List(Of String)
    _GUIDs_RingeExported = New List(Of String)
    _GUIDs_Daten_Exclude_Verwendung = New List(Of String)

    ' Every user field flagged as deleted is added to Remove_Zusatzfelder_IDUF. The Contains check
    ' keeps the list free of duplicates, and NZ reads a null ID_UF as 0.
    Dim DS As DataSet = Application.Database.GetDataset("SELECT ID_UF AS ID_UF FROM tblUserFields WHERE Flag_Deleted=1")
    For Each r As DataRow In DS.Tables(0).Rows
      If Me.Properties.Remove_Zusatzfelder_IDUF.Contains(CInt(clsGlobalFunctions.NZ(r("ID_UF"), 0))) Then
      Else
        Me.Properties.Remove_Zusatzfelder_IDUF.Add(CInt(clsGlobalFunctions.NZ(r("ID_UF"), 0)))
      End If
    Next

    ' ID 43 is always added to the list as well, whether or not it is flagged deleted.
    If Me.Properties.Remove_Zusatzfelder_IDUF.Contains(43) = False Then
      Me.Properties.Remove_Zusatzfelder_IDUF.Add(43)
    End If

    ' The taskbar leaves its indeterminate state only after every preparation step has succeeded.
    If ShowProgress = True Then
      Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
    End If

    'Export starten
    Return True
  End Function
''' <summary>
''' Hilfsfunktion zum Beenden/Abbruch des Exports
''' </summary>
''' <param name="DeleteFile">Wird diese Option auf True gesetzt, wird die in der Vorbereitung erzeugte Datei (temporär) zu XML-Datei gelöscht</param>
''' <remarks></remarks>
  Private Sub StopExport(Optional DeleteFile As Boolean = False)
    Try
      ' Result sets are cleared first, in both the finish path and the cancel path.
      ClearResultSets()

      ' DeleteFile=True is the cancel path, where the file database or the online storage is
      ' discarded. An XML export has written nothing to disk at this point, so no branch handles
      ' it here.
      If DeleteFile = True Then
        Select Case ExportType
          Case eExportType.MBCE, eExportType.MBCEX
            If IO.File.Exists(CStr(DataBaseFileName)) Then
              IO.File.Delete(CStr(DataBaseFileName))
              ' If the file still exists after IO.File.Delete, a second attempt is made through
              ' the Visual Basic FileSystem API.
              If IO.File.Exists(CStr(DataBaseFileName)) Then
                FileIO.FileSystem.DeleteFile(CStr(DataBaseFileName))
              End If
            End If
          Case eExportType.ONLINE
            ' The storage ID and password saved by StartExport identify the storage to delete.
            _Storage.DeleteStorage(Me.Properties.MBCSStorage_ID_Storage, Me.Properties.MBCSStorage_OnlinePassword)
        End Select
      Else
        ' On a regular finish only XML needs writing here, because the other types already hold
        ' their data in the database file or the online storage.
        Select Case ExportType
          Case eExportType.XML
            _XMLDatasets.WriteXML(FileName, True)
        End Select
      End If

      ' DoEvents lets the window repaint before the possibly long final step.
      Windows.Forms.Application.DoEvents()

      Select Case Me.ExportType
        Case eExportType.MBCEX
          If _Progress IsNot Nothing Then
            With _Progress
              .IsWithMaster = False
              .AllowCancel = False
              .IsShowMarquee = True
              .InfoText = "Export wird abgeschlossen... Bitte warten..."
              Windows.Forms.Application.DoEvents()
            End With
          End If
          ' MBCEX packs the finished database into the archive at _FileName. On cancel the
          ' database was already deleted above, so nothing is zipped.
          If DeleteFile = False Then
            Dim Zip As ICSharpCode.SharpZipLib.Zip.ZipFile = ICSharpCode.SharpZipLib.Zip.ZipFile.Create(_FileName)
            Try
              Zip.Password = "R56W8K3M"
              ' The database is added under its bare file name in a single update. Finally closes
              ' the archive even when the commit fails, and because an exception skips the
              ' following lines, the database file is deleted only after a successful commit.
              Zip.BeginUpdate()
              Zip.Add(CStr(DataBaseFileName), IO.Path.GetFileName(CStr(DataBaseFileName)))
              Zip.CommitUpdate()
            Finally
              Zip.Close()
            End Try
            If IO.File.Exists(CStr(DataBaseFileName)) Then
              IO.File.Delete(CStr(DataBaseFileName))
            End If
          End If

        Case Else
          ' The other types finish by moving _TempFileName to _FileName, but only when a temp name
          ' is set and that file exists; otherwise nothing is moved.
          If _TempFileName.Trim <> "" Then
            If IO.File.Exists(_TempFileName) Then
              If _Progress IsNot Nothing Then
                With _Progress
                  .IsWithMaster = False
                  .AllowCancel = False
                  .IsShowMarquee = True
                  .InfoText = "Export wird abgeschlossen... Bitte warten..."
                  Windows.Forms.Application.DoEvents()
                End With
              End If
              ' Both names are trimmed here, so surrounding spaces in either field do not reach
              ' the move.
              IO.File.Move(_TempFileName.Trim, _FileName.Trim)
            End If
          End If
      End Select

      ' Closing here and again in Finally does no harm, because _Progress is set to Nothing after
      ' each close and the second check then skips it.
      If _Progress IsNot Nothing Then
        _Progress.CloseProgress()
        _Progress = Nothing
      End If

      If ShowProgress = True Then
        Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
      End If

      Windows.Forms.Application.DoEvents()
    Catch ex As Exception
      ' Any failure is rethrown wrapped, with the original as inner exception; Finally still
      ' closes the window and resets the taskbar.
      Throw New Exception("Der Export konnte nicht erfolgreich beendet werden.", ex)
    Finally
      If _Progress IsNot Nothing Then
        _Progress.CloseProgress()
        _Progress = Nothing
      End If

      If ShowProgress = True Then
        Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
      End If

      Windows.Forms.Application.DoEvents()
    End Try
  End Sub
  ''' <summary>
  ''' Start des Exports
  ''' </summary>
  ''' <returns></returns>
  Public Function DoExport() As Boolean
    Dim tblMaster As NORNERIO.MultiBaseCS.Tables.clsTables
    Dim ApplicationDB2 As clsApplication_Database
    Try

      If ShowProgress = True Then
        Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
      End If

      ' InProgress makes StartExport refuse a second start until the state returns to NoWork.
      _WorkState = eExportState.InProgress

      If _Progress IsNot Nothing Then _Progress.AllowCancel = True
      ' Each table step advances the master bar by one before it runs, matching the step count set
      ' up in StartExport.
      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()

      If Properties.FFH_ExportData = True Then
        ' A False from ExportTable ends DoExport at once with False, without calling StopExport.
        If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblFFHBewertung) = False Then Return False
      End If

      ' This method only reads CancelQuestioned and never sets it. Each check resets the state to
      ' NoWork and calls StopExport(True), which discards the partial target; the same check
      ' follows every step below.
      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()

      If Properties.FFH_ExportData = True Then
        If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblFFHLRTBewertung) = False Then Return False
      End If

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()

      ' tblRingserien is exported unconditionally, unlike the two FFH tables and tblTrash, which
      ' depend on Properties flags.
      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblRingserien) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()

      If Me.Properties.ExportDeleted_Beobachtungen = True Then
        If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblTrash) = False Then Return False
      End If

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()
      ' tblDaten is exported before all master-data tables, and every Update_ call in this method
      ' runs after it.
      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblDaten) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()

      Update_Atlas()
      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblAtlas) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()
      Update_Herkunft()
      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblHerkunft) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()

      Update_Sammlung()

      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblSammlung) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()
      ' Unlike the other Update_ calls, Update_Orte is not directly followed by a table export.
      ' Update_Regionen, below, reaches tblRegionen only one master step later.
      Update_Orte()

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()

      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGeometrie) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()
      Update_Regionen()

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()

      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblRegionen) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()

      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblArten) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()

      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblRinge) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()
      Update_Beobachter()

      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblBeobachter) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()

      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblAufnahme) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()
      Update_Literatur()

      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblLiteratur) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If
      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()
      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblLiteraturMapping) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If
      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()
      If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblFilesMapping) = False Then Return False

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If
      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()
      If Me.Properties.ExportDeleted_Beobachtungen = True Then
        ' tblDeletedRecords uses the same ExportDeleted_Beobachtungen flag as tblTrash, so the two
        ' are exported together or not at all.
        If ExportTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblDeletedRecords) = False Then Return False
      End If

      If _WorkState = eExportState.CancelQuestioned Then
        _WorkState = eExportState.NoWork
        StopExport(True)
        Return False
      End If

      ' Writing documents to file takes the extra master step counted in StartExport. Its result
      ' is stored in Properties and is not used to stop the export.
      If Properties.ExportDocuments_ToFile = True Then
        If _Progress IsNot Nothing Then _Progress.PerformStepMaster()
        Properties.ExportDocuments_ToFile_Result = ExportFiles_ToFile()
        If _WorkState = eExportState.CancelQuestioned Then
          _WorkState = eExportState.NoWork
          StopExport(True)
          Return False
        End If
      End If

      ' Result sets are cleared before the finishing steps, and StopExport clears them once more.
      ClearResultSets()

      Select Case ExportType
        Case eExportType.MBCE, eExportType.MBCEX
          ' For file databases, the finished database is reopened to record its database name and
          ' table version, with HasReferences first set to False.
          ApplicationDB2 = New clsApplication_Database

          Dim tmpErrorMessage As String = ""
          ApplicationDB2.ConnectDataBase(CStr(DataBaseFileName), True, True, tmpErrorMessage, True)

          ApplicationDB2.Parameter.HasReferences = False
          ApplicationDB2.Parameter.DataBaseName = _App.Database.DataBaseName
          ApplicationDB2.Parameter.TableVersion = _App.Database.DataBaseTableVersion

          ' With references, the connection is closed while the reference tables are exported,
          ' then reopened with HasReferences set to True. If any reference table fails or is
          ' cancelled, the method returns before that flag is set.
          If Properties.ExportReferences = True Then

            ApplicationDB2.CloseConnection()
            ApplicationDB2 = Nothing

            tblMaster = New NORNERIO.MultiBaseCS.Tables.clsTables

            For i As Integer = 0 To tblMaster.Count - 1
              If tblMaster.Table(i).IsReferenzDBTable = True Then
                ' Reference tables flagged IsExcludeReferenzOnSDF and the six tables listed below
                ' are skipped and take no master step.
                If tblMaster.Table(i).IsExcludeReferenzOnSDF = True Then
                  Continue For
                Else
                  Select Case tblMaster.Table(i).Table
                    Case NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblDescriptionRefListItems,
                      NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblGeographicItems,
                      NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblOrtssuche,
                      NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblArtenImages,
                      NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblArtenMemos,
                      NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblArtenMemosBundesland
                      Continue For
                  End Select
                End If

                ' Each exported reference table uses one of the master steps that StartExport
                ' added through CountReferenceTables.
                If _Progress IsNot Nothing Then _Progress.PerformStepMaster()
                If ExportTable(tblMaster.Table(i).Table) = False Then Return False
                If _WorkState = eExportState.CancelQuestioned Then
                  _WorkState = eExportState.NoWork
                  StopExport(True)
                  Return False
                End If
              End If
            Next
            ClearResultSets()

            ApplicationDB2 = New clsApplication_Database
            tmpErrorMessage = ""
            ApplicationDB2.ConnectDataBase(CStr(DataBaseFileName), True, True, tmpErrorMessage, True)
            ApplicationDB2.Parameter.HasReferences = True

          End If

          ' This closes whichever connection is open at this point, with or without references.
          If ApplicationDB2 IsNot Nothing Then ApplicationDB2.CloseConnection()
          ApplicationDB2 = Nothing

        Case eExportType.ONLINE
          ' With asynchronous sending, this loop waits until the service has completed at least as
          ' many records as were sent. It polls every 50 ms and keeps the window responsive. A
          ' progress window, if present, shows the progress of the wait.
          If Properties.MBCSStorage_SendDataAsync = True Then
            ' The wait takes the extra master step counted in StartExport for asynchronous
            ' sending, and the inner bar switches from a marquee to a bar over the sent records.
            If _Progress IsNot Nothing Then
              With _Progress
                .PerformStepMaster()
                .IsShowMarquee = False
                .InfoText = "Datensätze werden im Online-Speicher abgelegt..."
                .MinValue = 0
                .MaxValue = _Storage.Dataset_Sended
                .Refresh()
              End With
            End If
            Do
              Threading.Thread.Sleep(50)
              If _Progress IsNot Nothing Then
                _Progress.MaxValue = _Storage.Dataset_Sended
                _Progress.Value = _Storage.Dataset_Completed
              End If
              Windows.Forms.Application.DoEvents()
            Loop Until _Storage.Dataset_Sended <= _Storage.Dataset_Completed
          End If
          ' The storage is marked complete for every online export, after the wait when sending is
          ' asynchronous.
          Storage.ExportComplete(Me.Properties.MBCSStorage_ID_Storage, Me.Properties.MBCSStorage_OnlinePassword)
      End Select
      ' After the final master step, each application-wide GUID list is cleared only when its
      ' matching OnlyUsed option for that master data is set.
      If _Progress IsNot Nothing Then _Progress.PerformStepMaster()
      If Me.Properties.MasterData_OnlyUsed_Beobachter = True Then _App.Clear_GUID_Beobachter_Export()
      If Me.Properties.MasterData_OnlyUsed_Herkunft = True Then _App.Clear_GUID_Herkunft_Export()
      If Me.Properties.MasterData_OnlyUsed_OrteUndGebiete = True Then _App.Clear_GUID_Orte_Export()
      If Me.Properties.MasterData_OnlyUsed_Atlas = True Then _App.Clear_GUID_Atlas_Export()
      If Me.Properties.MasterData_OnlyUsed_Sammlung = True Then _App.Clear_GUID_Sammlung_Export()
      If Me.Properties.MasterData_OnlyUsed_Literatur = True Then _App.Clear_GUID_Literatur_Export()
      If Me.Properties.MasterData_OnlyUsed_Regionen = True Then _App.Clear_GUID_Regionen_Export()

      ' StopExport(False) writes, zips or moves the result before the state returns to NoWork and
      ' WorkDone is raised, so handlers of WorkDone run after the final file step.
      StopExport(False)
      _WorkState = eExportState.NoWork
      RaiseEvent WorkDone()

      If ShowProgress = True Then
        Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
      End If

      Return True
    Catch ex As Exception
      ' On any exception the state is reset so that a new export can start, the window is closed,
      ' and the error is rethrown with the original as inner exception.
      _WorkState = eExportState.NoWork
      If _Progress IsNot Nothing Then
        _Progress.CloseProgress()
        _Progress = Nothing
      End If
      Throw New Exception("Daten konnten nicht erfolgreich exportiert werden.", ex)
    Finally
      ' The taskbar is reset on every exit from DoExport, including the early returns with False.
      If ShowProgress = True Then
        Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
      End If
    End Try
  End Function

#End Region

#Region "Hilfsfunktionen"
  ''' <summary>
  ''' Exportiert die Dateien (hier: Dokumente und Bilder) zum Server
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function ExportFiles_ToServer() As Boolean
    Dim FilesToUpload As List(Of String)
    Dim Files As clsFiles

    FilesToUpload = New List(Of String)

    Try
      Files = New clsFiles(_App)
      ' Every parent GUID is registered with clsFiles first, so the following loop sees the files
      ' of all parents together.
      For i As Integer = 0 To GUIDs_FilesParents.Count - 1
        Files.Add_GUID_Parent(GUIDs_FilesParents.Item(i))
      Next

      ' Each file found for those parents adds its GUID_File to the upload list.
      For i As Integer = 0 To Files.CountFiles - 1
        FilesToUpload.Add(Files.Item(i).GUID_File)
      Next

      ' Upload_AddFiles is called only with a non-empty list; with no files the method still
      ' returns True.
      If FilesToUpload.Count > 0 Then
        _App.NetObjects.FilesWeb.Upload_AddFiles(FilesToUpload)
      End If

      Return True
    Catch ex As Exception
      ' Errors are logged to _ExportLogs and then rethrown wrapped, so the method never returns
      ' False.
      _ExportLogs.Add(New Components.clsLogItem(0, "ExportFilesToServer", "", ex.Message, 0, True))

      Throw New Exception("Dateien (Bilder und Dokumente) konnten nicht erfolgreich hochgeladen werden.", ex)
    End Try

  End Function

#End Region

End Class
