' Runs a staged import of records into the current database. StartImport checks the preconditions,
' resets the counters and lock lists, and then hands off to DoImport. DoImport walks the selected
' work tables in fixed phases: collect GUIDs, split them into inserts and updates, resolve locks,
' insert, then update. It then does the ring data work, the place updates and the trashing of
' deleted records. Every exit after setup goes through StopImport, which frees the cached
' assessment tables, restores any locks switched off by DisableLocksForImport, closes the
' connection and progress window, and sets WorkState back to NoImport.
#Region "Imports"

Imports NORNERIO.Standard.BaseClasses.clsGlobal
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Assistents

Imports System.Text

#End Region

Partial Public Class clsImport_MBCS_MultiBaseCS

#Region "Public Function's"
    ''' <summary>
    ''' Each failed precondition returns Cancel before any progress window or counter is touched,
    ''' and tells the user through the ShowMsgBox_Error event. Once all checks pass, the result of
    ''' the whole import comes from DoImport.
    ''' </summary>
    Public Function StartImport() As clsEnums.eImportResult

        'Return Enums.eImportResult.Cancel, bei folgenden Bedingungen:
        If Me.WorkState <> clsEnums.eImportState.NoImport Then
            'Aktueller Import läuft bereits
            Return clsEnums.eImportResult.Cancel
        End If

        ' The empty-database check applies only when CheckTargetDBEmpty is set. Otherwise the
        ' import merges into the existing data.
        If Properties.CheckTargetDBEmpty = True AndAlso Application.Database.IsEmptyDataBase = False Then
            'Die aktuelle Datenbank ist nicht leer.
            RaiseEvent ShowMsgBox_Error("Die aktuelle Zieldatenbank ist nicht leer.")
            Return clsEnums.eImportResult.Cancel
        End If

        ' A blank or whitespace-only storage code skips the existence, password and dataset steps
        ' entirely, and the import goes on with whatever source Properties already holds.
        If Properties.MBCSStorage_ID_Storage.Trim <> "" Then
            If Storage.ExistStorage(Properties.MBCSStorage_ID_Storage) = False Then
                'Der angegebene Code ist nicht gültig.
                RaiseEvent ShowMsgBox_Error("Der angegebene Zugriffscode ist nicht gültig.")
                Return clsEnums.eImportResult.Cancel
            End If
            ' The password is compared only when the storage has one, so an empty
            ' MBCSStorage_StoragePassword is accepted for storages without a password.
            If Storage.HasPassword(Properties.MBCSStorage_ID_Storage) = True Then
                If Storage.CheckPassword(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword) = False Then
                    'Das angegebene Kennwort ist nicht gültig.
                    RaiseEvent ShowMsgBox_Error("Das angegebene Kennwort ist nicht gültig.")
                    Return clsEnums.eImportResult.Cancel
                End If
            End If

            ' The dataset is loaded with the same code and password that were just checked, and
            ' ShowProgress is passed through. A load failure cancels before the import's own
            ' progress window exists.
            If Properties.ImportStorageAsDataset = True Then
                Properties.Dataset = New clsDataBaseDataset(Application)
                If Properties.Dataset.LoadStorage(Properties.MBCSStorage_ID_Storage, Properties.MBCSStorage_StoragePassword, Nothing, Me.ShowProgress) = False Then
                    'Die Daten können nicht aus dem MultiBaseCS Online-Speicher geladen werden.
                    RaiseEvent ShowMsgBox_Error("Die Daten können nicht aus dem MultiBaseCS Online-Speicher geladen werden.")
                    Return clsEnums.eImportResult.Cancel
                End If
            End If

        End If

        'Lesen, was in den Properties angehakt wurde und importiert werden soll
        Me._Work_Tables = Functions.GetImportWorkTables()
        Dim iCount As Integer = (Me._Work_Tables.Count * 5) + 3
        If Me.ShowProgress = True Then
            'Progress initialisieren
            Me._Progress = New Standard.Components.Forms.frmProgress(False)
            With Me._Progress
                .IsShowPercent = False
                .AllowCancel = True
                .Title = Application.Version.AppTitle
                .MinValue = 0
                .MaxValue = 100
                .Value = 0
                .Increment = 1
                .InfoText = "Import wird vorbereitet... Bitte warten..."
                .IsWithMaster = True
                .MinValueMaster = 0
                .MaxValueMaster = (Me._Work_Tables.Count * 5) + 1
                .IncrementMaster = 1
                .ValueMaster = 0
                .FooterText = ""
                .IsShowFooterText = True
                .Show(Application.System.MainWindow)
                .Refresh()
            End With
            ' Pumping the message queue lets the freshly shown window paint before the lock and
            ' counter work below starts.
            System.Windows.Forms.Application.DoEvents()
        End If

        ' Clearing the lock items for the four entities means that the Add_GUIDs_Item calls in
        ' CheckLockStatus, and the re-enabling in StopImport, only see GUIDs from this run.
        Application.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Beobachtungen)
        Application.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.OrteUndGebiete)
        Application.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Herkunft)
        Application.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.Beobachter)

        ' These collections and counters are reset on every start, so results and GUID mappings
        ' from an earlier import do not carry over into this one.
        Me._Orte_Update.Clear()
        Me._GUIDs_Replace.Clear()
        Me._Counter_Deleted.Clear()
        Me._Counter_Inserted.Clear()
        Me._Counter_Skipped_Update.Clear()
        Me._Counter_Updated.Clear()
        Me._Counter_AllreadyDeleted.Clear()
        Me._Counter_BatBase_Exists_Wiederfunde = 0
        Me._Counter_BatBase_Exists_Beringungen = 0
        Me._Counter_BirdBase_Exists_Wiederfunde = 0
        Me._Counter_BirdBase_Exists_Beringungen = 0

        Me._Informations.Clear()

        Return Me.DoImport()

    End Function

    ''' <summary>
    ''' Returns True at once when ImportDeleted is off, and returns False only when collecting GUIDs
    ''' fails. Otherwise it merges the collected GUIDs into one collection and looks them up in
    ''' tblDaten in query-sized batches. Each GUID found gets Flag_Trash set and is stored.
    ''' </summary>
    Private Function Import_TrashRecords() As Boolean
        'Schritt 1: Prüfen ob Beobachtung existiert (für beide Typen). Ergebnis: Sammlung mit vorhandenen GUIDs
        'Schritt 2: Vorhandene Datensätze in Papierkorb legen -> einzeln updaten mit Flag_Trash = True
        'Methode kann erst nach dem Import ausgeführt werden.

        If Me.Properties.ImportDeleted = False Then
            Return True
        End If

        'Sammlung der noch vorhandenen GUIDs prüfen
        Dim oCollection As New clsGUIDCollection(Application)

        If CollectImportGUIDs(clsTables.eTables.tblDaten) = False Then
            Return False
        End If
        If CollectImportGUIDs(clsTables.eTables.tblDaten) = False Then
            Return False
        End If

        'Clean
        Dim oGUIDs_Cleaned As clsGUIDCollection

        'Werte aufbereiten und prüfen ob bereits vorhanden
        oGUIDs_Cleaned = Me.GUIDs(clsTables.eTables.tblDaten)
        For i As Integer = 0 To oGUIDs_Cleaned.Count - 1
            oCollection.AddWithoutCheck(oGUIDs_Cleaned(i))
        Next

        oGUIDs_Cleaned = Me.GUIDs(clsTables.eTables.tblDaten)
        For i As Integer = 0 To oGUIDs_Cleaned.Count - 1
            oCollection.Add(oGUIDs_Cleaned(i))
        Next

        ' When there are no GUIDs there is nothing to trash. This counts as success, so DoImport
        ' still finishes normally.
        If oCollection.Count = 0 Then
            Return True
        End If

        'Es wird geprüft ob Beobachtungen für die noch vorhandenen GUIDs existieren
        SetProgressValues(oCollection.Querys.Count, 0)
        SetProgressText("Gelöscht: Prüfe auf vorhandene Beobachtungen")

        Dim oReader As DataSet
        Dim oData As DataRow
        Dim oGUIDs_Exists As New List(Of String)

        For Each ActQuery As String In oCollection.Querys
            ' On SQL Server the stored GUID is uppercased before it is matched against the batched
            ' list. Other systems compare the raw column.
            Select Case Application.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    oReader = Application.Database.GetDataset("SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE UPPER(GUID_Daten) IN (" & ActQuery & ")")
                Case Else
                    oReader = Application.Database.GetDataset("SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE GUID_Daten IN (" & ActQuery & ")")
            End Select
            For Each oData In oReader.Tables(0).Rows
                ' A null GUID_Daten becomes an empty string through NZ, so the list never holds
                ' Nothing.
                oGUIDs_Exists.Add(NZ(oData.Item("GUID_Daten"), "").ToString)
            Next
            If Not (_Progress Is Nothing) Then _Progress.PerformStep()
            System.Windows.Forms.Application.DoEvents()
        Next

        'Papierkorb verschieben
        If oGUIDs_Exists.Count = 0 Then
            Return True
        End If

        Dim oDaten As clsBeobachtung = Nothing

        SetProgressValues(oGUIDs_Exists.Count, 0)
        SetProgressText("Gelöscht: Verschiebe Beobachtungen in den Papierkorb")
        For Each actBeobachtung_GUID As String In oGUIDs_Exists
            ' One clsBeobachtung instance is created for the first GUID and then pointed at each
            ' following GUID through GUID_Daten. Flag_Trash is set again before every Store.
            If oDaten Is Nothing Then
                oDaten = New clsBeobachtung(Application, actBeobachtung_GUID)
            Else
                oDaten.GUID_Daten = actBeobachtung_GUID
            End If
            oDaten.Flag_Trash = True
            oDaten.Store(True)
            If Not (_Progress Is Nothing) Then _Progress.PerformStep()
        Next

        Return True

    End Function

    ''' <summary>
    ''' Replaces the cleared _GUIDs_Replace with the stored map of replaced GUIDs. The inner bar is
    ''' set to a single step as a marker for this phase.
    ''' </summary>
    Private Sub SetGUIDsReplaced()
        'BUG 772: Bereits ersetzte Objekte laden

        SetProgressValues(1, 0)
        SetProgressText("Lade bereits ersetzte Elemente")

        Me._GUIDs_Replace = Functions.GetGUIDsReplaced(Application)
    End Sub

#End Region

#Region "Private Function's"
    ''' <summary>
    ''' The phases depend on each other's order. GUIDs must be collected for every table before any
    ''' table is split. The lock check must follow the split, because it removes locked GUIDs from
    ''' the update lists. The assessment tables must be loaded before inserting. Any failed phase
    ''' stops the import and returns Cancel.
    ''' </summary>
    Private Function DoImport() As clsEnums.eImportResult

        ' A new ring number dictionary is built on every run, so entries from a previous import
        ' are not reused.
        Me._BirdBase_Home_Ringnummern_Beringung = New Dictionary(Of String, udtRingnummer)

        ' For database imports the source connection is opened here. StopImport closes it on every
        ' exit path, both success and cancel.
        If Me.ImportType = clsImport_MBCS_MultiBaseCS.eImportType.DataBase Then
            'Transaktion starten
            Properties.DataBase.OpenConnection()

        End If

        ' This master step covers the loading of replaced GUIDs, which has to happen before GUIDs
        ' are collected.
        If Not _Progress Is Nothing Then _Progress.PerformStepMaster()
        SetGUIDsReplaced()

        'GUIDs sammeln
        Dim iTable As clsTables.eTables

        'Alle IDs durchsuchen
        For Each iTable In _Work_Tables
            If Not _Progress Is Nothing Then _Progress.PerformStepMaster()

            If CollectImportGUIDs(iTable) = False Then
                StopImport()
                Return clsEnums.eImportResult.Cancel
            End If
        Next iTable

        'Für alle Datensätze die ID_Fremd auswerten
        'Raw GUIDs in Update und Inserts aufsplitten und in benötigter Reihenfolge sortieren
        For Each iTable In _Work_Tables
            If Not _Progress Is Nothing Then _Progress.PerformStepMaster()

            If SplittGUIDs(iTable) = False Then
                StopImport()
                Return clsEnums.eImportResult.Cancel
            End If
        Next iTable

        ' CheckLockStatus returns False when the user cancels the locked-items dialog. Otherwise
        ' the update lists have lost their still-locked GUIDs by this point.
        If Me.CheckLockStatus = False Then
            StopImport()
            Return clsEnums.eImportResult.Cancel
        End If

        'FFH-Bewertungen laden
        _ExistsData_FFHBewertung = Application.Database.GetDataset("SELECT GUID_Bewertung AS GUID_Bewertung, GUID_Ort AS GUID_Ort, ID_Art AS ID_Art, ID_KBS AS ID_KBS, Jahr AS Jahr FROM tblFFHBewertung WHERE Flag_Zeitraum=0").Tables(0)
        _ExistsData_FFHLRTBewertung = Application.Database.GetDataset("SELECT GUID_Bewertung AS GUID_Bewertung, GUID_Ort AS GUID_Ort, ID_LRT AS ID_LRT, ID_KBSLRT AS ID_KBSLRT, Jahr AS Jahr FROM tblFFHLRTBewertung").Tables(0)

        'Einfügen
        For Each iTable In _Work_Tables
            If Not _Progress Is Nothing Then _Progress.PerformStepMaster()

            If InsertData(iTable) = False Then
                StopImport()
                Return clsEnums.eImportResult.Cancel
            End If
        Next iTable

        For Each iTable In _Work_Tables
            If Not _Progress Is Nothing Then _Progress.PerformStepMaster()

            'Update Daten
            If UpdateData(iTable) = False Then
                StopImport()
                Return clsEnums.eImportResult.Cancel
            End If
        Next iTable

        'BirdBase.bb Datensätze abarbeiten (Daten und Ringe)
        'GUIDs müssen richtig zugeordnet sein
        'Fehlende Felder eintragen, neue Datensätze eintragen
        If Not _Progress Is Nothing Then _Progress.PerformStepMaster()
        DoWorkForBirdBaseData()

        'Update Orte
        If Not _Progress Is Nothing Then _Progress.PerformStepMaster()
        ' Places are updated after all table inserts and updates, and before deleted records are
        ' trashed.
        If Me.UpdateOrteData() = False Then
            StopImport()
            Return clsEnums.eImportResult.Cancel
        End If

        'Datensätze löschen
        If Not _Progress Is Nothing Then _Progress.PerformStepMaster()
        If Me.Import_TrashRecords() = False Then
            StopImport()
            Return clsEnums.eImportResult.Cancel
        End If

        ' The success path also runs StopImport, so WorkDone is raised only after the locks, the
        ' connection and the progress window have been dealt with.
        StopImport()

        RaiseEvent WorkDone()

        Return clsEnums.eImportResult.Successful
    End Function
    ''' <summary>
    ''' Cleanup that is shared by every exit of DoImport. It is safe to call when the cached tables
    ''' were never loaded, because each is checked for Nothing first.
    ''' </summary>
    Private Sub StopImport()
        If _ExistsData_FFHBewertung IsNot Nothing Then
            _ExistsData_FFHBewertung.Dispose()
            _ExistsData_FFHBewertung = Nothing
        End If

        If _ExistsData_FFHLRTBewertung IsNot Nothing Then
            _ExistsData_FFHLRTBewertung.Dispose()
            _ExistsData_FFHLRTBewertung = Nothing
        End If

        'Lock-Status wieder aktivieren
        EnableLocksAfterImport()

        ' Locks are re-enabled only for entities that have items recorded through Add_GUIDs_Item
        ' during CheckLockStatus.
        If Application.NetObjects.LockItems.Items(clsEnums.eLockEntity.Beobachtungen).Count > 0 Then Application.NetObjects.LockItems.Items_Enable_Lock(clsEnums.eLockEntity.Beobachtungen, False)
        If Application.NetObjects.LockItems.Items(clsEnums.eLockEntity.OrteUndGebiete).Count > 0 Then Application.NetObjects.LockItems.Items_Enable_Lock(clsEnums.eLockEntity.OrteUndGebiete, False)
        If Application.NetObjects.LockItems.Items(clsEnums.eLockEntity.Herkunft).Count > 0 Then Application.NetObjects.LockItems.Items_Enable_Lock(clsEnums.eLockEntity.Herkunft, False)
        If Application.NetObjects.LockItems.Items(clsEnums.eLockEntity.Beobachter).Count > 0 Then Application.NetObjects.LockItems.Items_Enable_Lock(clsEnums.eLockEntity.Beobachter, False)

        ' Only the DataBase import type opened a connection in DoImport, so only that type closes
        ' one here.
        Select Case ImportType
            Case eImportType.DataBase
                'Close connection
                Properties.DataBase.CloseConnection()
        End Select

        'Schließen
        Me.CloseProgress()
    End Sub
    ''' <summary>
    ''' WorkState is reset even when no progress window was shown, so a run without a window can be
    ''' followed by another StartImport.
    ''' </summary>
    Private Sub CloseProgress()
        WorkState = clsEnums.eImportState.NoImport
        If Not _Progress Is Nothing Then
            _Progress.CloseProgress()
            _Progress = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Message pumping is throttled. The counter climbs to 101, that call runs DoEvents, and the
    ''' counter resets, so the UI is pumped about once every 101 steps.
    ''' </summary>
    Private Sub PerformProgressStep()
        If Me.ShowProgress = True AndAlso Not _Progress Is Nothing Then _Progress.PerformStep()

        _Counter_DoEvents += 1
        If _Counter_DoEvents > 100 Then
            System.Windows.Forms.Application.DoEvents()
            _Counter_DoEvents = 0
        End If
    End Sub
    ''' <summary>
    ''' DoEvents runs even when no window is shown, so the UI stays responsive between phases.
    ''' </summary>
    Private Sub SetProgressText(ByVal Text As String)
        If Me.ShowProgress = True AndAlso Not _Progress Is Nothing Then
            _Progress.InfoText = Text
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Callers pass the item count of the coming sub-step as the maximum and 0 as the start value,
    ''' giving one step per item.
    ''' </summary>
    Private Sub SetProgressValues(ByVal MaxValue As Integer, ByVal Value As Integer)
        If Me.ShowProgress = True And Not _Progress Is Nothing Then
            _Progress.MaxValue = MaxValue
            _Progress.Value = Value
        End If
    End Sub
    ''' <summary>
    ''' Gathers distinct locked GUIDs for places, observations, observers and origins, and backs up
    ''' lock types into ID_LockType_Tmp. It then sets ID_LockType to 0 for the gathered GUIDs in
    ''' batches. It records them in _GUIDs_TempDisabled so that EnableLocksAfterImport can restore
    ''' them.
    ''' </summary>
    Private Sub DisableLocksForImport()
        'Bei der Beobachtung Schloss-Symbol deaktivieren, sonst kann der User keine Änderungen der langen Texte durchführen und das immer mit der Meldung. Das ist sehr lästig.
        Dim oGUIDs As New List(Of String)
        Dim oQuerySB As New StringBuilder
        'Holt alle GUIDs von Orten, Beobachtungen, Herkünften, Beobachtern
        For Each actTable As clsTables.eTables In {clsTables.eTables.tblDaten, clsTables.eTables.tblDaten, clsTables.eTables.tblGeometrie, clsTables.eTables.tblBeobachter, clsTables.eTables.tblHerkunft}
            ' The same GUID can appear under several tables, so the Contains check keeps each GUID
            ' once in oGUIDs.
            Dim MaxCounter As Integer = Me.GUIDs_Locked(actTable).Count - 1
            For x As Integer = 0 To MaxCounter
                Dim guid As String = Me.GUIDs_Locked(actTable)(x)
                If oGUIDs.Contains(guid) = False Then
                    oGUIDs.Add(guid)
                End If
            Next
        Next
        ' With nothing locked, no statements run and _LocksTemporarilyDisabled stays False, so
        ' EnableLocksAfterImport does nothing later.
        If oGUIDs.Count = 0 Then Exit Sub

        'Schreibe den aktuellen Status der Schlösser
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
                                       "UPDATE tblLockStatus SET ID_LockType_Tmp=ID_LockType, Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, False) &
                                       " WHERE ID_LockType_Tmp <> ID_LockType AND ID_LockType > 0 AND Flag_Deleted=0",
                                       Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)

        'Setze Schlösser auf "keine Beschränkung"
        For i As Integer = 0 To oGUIDs.Count - 1
            ' GUIDs are collected into a comma-separated list that is flushed when it passes
            ' MaxQueryLength or reaches the last item. The length is checked after appending, so a
            ' batch can exceed the limit by one GUID.
            If oQuerySB.Length > 0 Then oQuerySB.Append(",")
            oQuerySB.Append(FormatGUID(oGUIDs(i), Application.Database.OLEDBConnection, ",", True))
            If oQuerySB.Length > Application.Database.MaxQueryLength Or i = oGUIDs.Count - 1 Then
                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
                                               "UPDATE tblLockStatus SET ID_LockType=0, Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, False) &
                                               " WHERE GUID_Item IN (" & oQuerySB.ToString & ")",
                                               Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                oQuerySB.Clear()
            End If
        Next

        ' The GUIDs are recorded only after all batches have been written, and the flag marks that
        ' a restore is pending.
        _GUIDs_TempDisabled.AddRange(oGUIDs)
        _LocksTemporarilyDisabled = True

    End Sub
    ''' <summary>
    ''' Restores ID_LockType from ID_LockType_Tmp for the GUIDs that DisableLocksForImport recorded,
    ''' using the same batching. It then clears the list and the flag so that a second call does
    ''' nothing.
    ''' </summary>
    Private Sub EnableLocksAfterImport()
        If _LocksTemporarilyDisabled = False Then Exit Sub
        If _GUIDs_TempDisabled.Count = 0 Then Exit Sub
        Dim oQuerySB As New Text.StringBuilder
        'Schreibe den zwischengespeicherten Status
        For i As Integer = 0 To _GUIDs_TempDisabled.Count - 1
            If oQuerySB.Length > 0 Then oQuerySB.Append(",")
            oQuerySB.Append(FormatGUID(_GUIDs_TempDisabled(i), Application.Database.OLEDBConnection, ",", True))
            If oQuerySB.Length > Application.Database.MaxQueryLength Or i = _GUIDs_TempDisabled.Count - 1 Then
                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
                                               "UPDATE tblLockStatus SET ID_LockType=ID_LockType_Tmp, Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, False) &
                                               " WHERE GUID_Item IN (" & oQuerySB.ToString & ")",
                                               Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                oQuerySB.Clear()
            End If
        Next
        _GUIDs_TempDisabled.Clear()
        _LocksTemporarilyDisabled = False
    End Sub


    ''' <summary>
    ''' Counts the locked GUIDs only for entity types the import changes, and returns True when
    ''' there are none. Without AllowLockItems, all those locks are switched off for the import.
    ''' With the edit right and CanEditLockStatus, a dialog lets the user unlock items, and
    ''' cancelling it returns False. Whatever is still locked afterwards is removed from the update
    ''' lists.
    ''' </summary>
    Private Function CheckLockStatus() As Boolean
        Dim iImportCount As Integer = 0
        If Properties.ChangedBeobachtungen Then iImportCount += GUIDs_Locked(clsTables.eTables.tblDaten).Count
        If Properties.ChangedBeobachtungen Then iImportCount += GUIDs_Locked(clsTables.eTables.tblDaten).Count

        If Properties.ChangedOrte Then iImportCount += GUIDs_Locked(clsTables.eTables.tblGeometrie).Count
        If Properties.ChangedBeobachter Then iImportCount += GUIDs_Locked(clsTables.eTables.tblBeobachter).Count
        If Properties.ChangedHerkunft Then iImportCount += GUIDs_Locked(clsTables.eTables.tblHerkunft).Count

        Dim dlg As NORNERIO.MultiBaseCS.UserControls.DevEx.frmLockedItems = Nothing
        Dim oGUIDS_Success As New List(Of String)
        Dim oItem_GUIDs As clsGUIDCollection

        If iImportCount = 0 Then
            'Alle GUIDs werden bearbeitet...
            Return True
        End If

        If Application.UserRights.AllowLockItems = False Then
            'Sperre ist generell deaktiviert --> alle Objekte können ohne Abfragen bearbeitet werden.
            'Doch der User darf auch keine Schlösser aufheben. Folglich müssen alle Schlösser für den Import deaktiviert/gelöscht werden.
            DisableLocksForImport()
            Return True
        End If

        Dim strErrText As String = ""

        ' Without the eEditLockStatus right, or when CanEditLockStatus is off, no dialog is shown.
        ' Every locked GUID then falls through to the removal below and its record is skipped for
        ' updates.
        If Application.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", strErrText, "") = True Then
            'User darf Locks bearbeiten --> Alle deaktivieren, die vielleicht nicht für den Import vom User deaktiviert werden
            If Properties.CanEditLockStatus = True Then

                dlg = New UserControls.DevEx.frmLockedItems
                With dlg
                    .Application = Application
                    If Properties.ChangedBeobachtungen Then .GUIDs_Add(clsEnums.eLockEntity.Beobachtungen, GUIDs_Locked(clsTables.eTables.tblDaten))
                    If Properties.ChangedBeobachtungen Then .GUIDs_Add(clsEnums.eLockEntity.Beobachtungen, GUIDs_Locked(clsTables.eTables.tblDaten))
                    If Properties.ChangedOrte Then .GUIDs_Add(clsEnums.eLockEntity.OrteUndGebiete, GUIDs_Locked(clsTables.eTables.tblGeometrie))
                    If Properties.ChangedBeobachter Then .GUIDs_Add(clsEnums.eLockEntity.Beobachter, GUIDs_Locked(clsTables.eTables.tblBeobachter))
                    If Properties.ChangedHerkunft Then .GUIDs_Add(clsEnums.eLockEntity.Herkunft, GUIDs_Locked(clsTables.eTables.tblHerkunft))

                    ' The last matching condition wins, so Herkunft takes precedence over
                    ' Beobachter, then Beobachtungen, then places. For example, locked places
                    ' together with locked observers set ID_Entity to Beobachter.
                    If GUIDs_Locked(clsTables.eTables.tblGeometrie).Count > 0 And Me.Properties.ChangedOrte Then .ID_Entity = clsEnums.eLockEntity.OrteUndGebiete
                    If GUIDs_Locked(clsTables.eTables.tblDaten).Count > 0 And Me.Properties.ChangedBeobachtungen Then .ID_Entity = clsEnums.eLockEntity.Beobachtungen
                    If GUIDs_Locked(clsTables.eTables.tblDaten).Count > 0 And Me.Properties.ChangedBeobachtungen Then .ID_Entity = clsEnums.eLockEntity.Beobachtungen
                    If GUIDs_Locked(clsTables.eTables.tblBeobachter).Count > 0 And Me.Properties.ChangedBeobachter Then .ID_Entity = clsEnums.eLockEntity.Beobachter
                    If GUIDs_Locked(clsTables.eTables.tblHerkunft).Count > 0 And Me.Properties.ChangedHerkunft Then .ID_Entity = clsEnums.eLockEntity.Herkunft

                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then
                        'Schloss bei Beobachtungen deaktivieren:
                        If Me.Properties.ChangedBeobachtungen = True Then
                            ' The GUIDs that the dialog unlocked are registered with LockItems.
                            ' This is what later lets StopImport re-enable locks for this entity.
                            oGUIDS_Success = .GUIDs_Disable_LockStatus(clsEnums.eLockEntity.Beobachtungen)
                            Application.NetObjects.LockItems.Add_GUIDs_Item(clsEnums.eLockEntity.Beobachtungen, oGUIDS_Success)

                            'Es existieren später keine temporären Locks mehr, die wieder aktiviert werden müssen
                            'Beobachtungen
                            oItem_GUIDs = GUIDs_Locked(clsTables.eTables.tblDaten).Copy
                            ' Unlocked GUIDs are removed from a copy that then replaces the locked
                            ' list, so these records are no longer filtered out of the updates.
                            For k As Integer = 0 To oGUIDS_Success.Count - 1
                                oItem_GUIDs.Remove(oGUIDS_Success(k))
                            Next
                            GUIDs_Locked(clsTables.eTables.tblDaten) = oItem_GUIDs

                            oItem_GUIDs = GUIDs_Locked(clsTables.eTables.tblDaten).Copy
                            For k As Integer = 0 To oGUIDS_Success.Count - 1
                                oItem_GUIDs.Remove(oGUIDS_Success(k))
                            Next
                            GUIDs_Locked(clsTables.eTables.tblDaten) = oItem_GUIDs

                            Application.NetObjects.LockItems.Items_Disable_Lock(clsEnums.eLockEntity.Beobachtungen, False)
                        End If

                        If Me.Properties.ChangedOrte = True Then
                            ' Places follow the same pattern: register the GUIDs the user
                            ' unlocked, then drop them from the locked list before updates are
                            ' filtered.
                            oGUIDS_Success = .GUIDs_Disable_LockStatus(clsEnums.eLockEntity.OrteUndGebiete)
                            Application.NetObjects.LockItems.Add_GUIDs_Item(clsEnums.eLockEntity.OrteUndGebiete, oGUIDS_Success)

                            'Es existieren später keine temporären Locks mehr, die wieder aktiviert werden müssen
                            oItem_GUIDs = GUIDs_Locked(clsTables.eTables.tblGeometrie).Copy
                            For k As Integer = 0 To oGUIDS_Success.Count - 1
                                oItem_GUIDs.Remove(oGUIDS_Success(k))
                            Next
                            GUIDs_Locked(clsTables.eTables.tblGeometrie) = oItem_GUIDs

                            Application.NetObjects.LockItems.Items_Disable_Lock(clsEnums.eLockEntity.OrteUndGebiete, False)
                        End If

                        If Me.Properties.ChangedBeobachter = True Then
                            oGUIDS_Success = .GUIDs_Disable_LockStatus(clsEnums.eLockEntity.Beobachter)
                            Application.NetObjects.LockItems.Add_GUIDs_Item(clsEnums.eLockEntity.Beobachter, oGUIDS_Success)

                            'Es existieren später keine temporären Locks mehr, die wieder aktiviert werden müssen
                            oItem_GUIDs = GUIDs_Locked(clsTables.eTables.tblBeobachter).Copy
                            For k As Integer = 0 To oGUIDS_Success.Count - 1
                                oItem_GUIDs.Remove(oGUIDS_Success(k))
                            Next
                            GUIDs_Locked(clsTables.eTables.tblBeobachter) = oItem_GUIDs

                            Application.NetObjects.LockItems.Items_Disable_Lock(clsEnums.eLockEntity.Beobachter, False)
                        End If

                        If Me.Properties.ChangedHerkunft = True Then
                            oGUIDS_Success = .GUIDs_Disable_LockStatus(clsEnums.eLockEntity.Herkunft)
                            Application.NetObjects.LockItems.Add_GUIDs_Item(clsEnums.eLockEntity.Herkunft, oGUIDS_Success)

                            'Es existieren später keine temporären Locks mehr, die wieder aktiviert werden müssen
                            oItem_GUIDs = GUIDs_Locked(clsTables.eTables.tblHerkunft).Copy
                            For k As Integer = 0 To oGUIDS_Success.Count - 1
                                oItem_GUIDs.Remove(oGUIDS_Success(k))
                            Next
                            GUIDs_Locked(clsTables.eTables.tblHerkunft) = oItem_GUIDs

                            Application.NetObjects.LockItems.Items_Disable_Lock(clsEnums.eLockEntity.Herkunft, False)
                        End If

                    Else
                        Return False
                    End If
                End With

            End If
        End If

        ' Records still locked at this point are taken out of the update lists for each changed
        ' entity type, so the update phase does not touch them.
        If Me.Properties.ChangedBeobachtungen Then If RemoveGUIDsForUpdate(clsTables.eTables.tblDaten, GUIDs_Locked(clsTables.eTables.tblDaten)) = False Then Return False
        If Me.Properties.ChangedBeobachtungen Then If RemoveGUIDsForUpdate(clsTables.eTables.tblDaten, GUIDs_Locked(clsTables.eTables.tblDaten)) = False Then Return False
        If Me.Properties.ChangedOrte Then If RemoveGUIDsForUpdate(clsTables.eTables.tblGeometrie, GUIDs_Locked(clsTables.eTables.tblGeometrie)) = False Then Return False
        If Me.Properties.ChangedBeobachter Then If RemoveGUIDsForUpdate(clsTables.eTables.tblBeobachter, GUIDs_Locked(clsTables.eTables.tblBeobachter)) = False Then Return False
        If Me.Properties.ChangedHerkunft Then If RemoveGUIDsForUpdate(clsTables.eTables.tblHerkunft, GUIDs_Locked(clsTables.eTables.tblHerkunft)) = False Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Works on a copy of the update list and assigns it back in place of the original, removing
    ''' each given GUID. For example, an update list of {A,B,C} with B locked becomes {A,C}. It
    ''' always returns True.
    ''' </summary>
    Private Function RemoveGUIDsForUpdate(ByVal oTable As clsTables.eTables, ByVal oGUIDs As clsGUIDCollection) As Boolean
        Dim oItem_GUIDs As clsGUIDCollection
        oItem_GUIDs = Me.GUIDs_Update(oTable).Copy
        For k As Integer = 0 To oGUIDs.Count - 1
            oItem_GUIDs.Remove(oGUIDs(k))
        Next
        Me.GUIDs_Update(oTable) = oItem_GUIDs
        Return True
    End Function
#End Region

End Class
