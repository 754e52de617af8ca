' Imports bird observations from a REST web service or from an XML file into the application
' database. For each record it either updates an existing observation or queues a new one for
' batch insert. StartImport checks the state, the caller's open connection and transaction, and
' (in web mode) the login. It then resets the counters, optionally shows a cancellable progress
' form, and calls ImportData. ImportData loads the known GUID sets, makes sure the origin record
' exists, and runs ImportBeobachtungen. ImportBeobachtungen filters each record, resolves its
' species and observer, builds the detail values, then stores or queues it and flushes the queue
' at the end. Cancelling goes through WorkState: the progress form's handler sets it, and the
' import checks it after the fetch and at the top of each record.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Assistents

Public Class clsImport_REST_Ornitho
    ''' <summary>
    ''' Created lazily by the REST property from Application, so Application must be set (the
    ''' constructor does it) before any import call.
    ''' </summary>
    Private _REST As clsREST_Ornitho = Nothing
    Private _MultiImport As clsMultiImport = Nothing
    Private _Mapping As clsMapping = Nothing
    ''' <summary>
    ''' Species cache: maps a species id string, a lower-cased latin name or a lower-cased common
    ''' name to ID_Art. It is filled only on a successful database lookup and never cleared, so it
    ''' carries over into later runs on the same instance. Failed lookups are not cached and are
    ''' retried for every record.
    ''' </summary>
    Private _Mapping_Arten_Found As New Dictionary(Of String, Integer)
    Private _Mapping_Beobachter_Founded As New Dictionary(Of String, String)
    ''' <summary>
    ''' Trimmed by the GUID_User setter; copied onto every queued new observation.
    ''' </summary>
    Private _GUID_User As String = ""
    ''' <summary>
    ''' Trimmed by the GUID_Import setter; stamped on queued observations, on new observers and on
    ''' the origin record.
    ''' </summary>
    Private _GUID_Import As String = ""

    ''' <summary>
    ''' WithEvents so _Progress_CancelClicked is bound to the form; it is set to Nothing whenever
    ''' the form is closed, so every use goes through a null check.
    ''' </summary>
    Private WithEvents _Progress As frmProgress
    Private _CountNoImport_NoCoords As Integer = 0
    Private _CountNoImport_NoArt As Integer = 0
    Private _CountNoImport_NoProtectedArt As Integer = 0
    ''' <summary>
    ''' GUIDs already in tblDaten, loaded once per ImportData in FormatGUID_Std form. Records are
    ''' added as they are processed, so a later record with the same formatted GUID is treated as
    ''' existing.
    ''' </summary>
    Private _List_GUID_Daten As List(Of String) = Nothing
    ''' <summary>
    ''' GUIDs in the trash table; a match counts as "already exists", so it is skipped or updated
    ''' like a live record.
    ''' </summary>
    Private _List_GUID_Trash As List(Of String) = Nothing
    ''' <summary>
    ''' GUIDs listed in tblDeletedRecords; a match is never re-imported, whatever OverwriteData
    ''' says.
    ''' </summary>
    Private _List_GUID_Deleted As List(Of String) = Nothing
    ''' <summary>
    ''' Raised when ImportData finishes without a cancel, including the case where no records were
    ''' fetched.
    ''' </summary>
    Public Event WorkDone()
    ''' <summary>
    ''' Raised on a cancel, after the fetch or at the top of a record; WorkDone is then not raised.
    ''' </summary>
    Public Event WorkCanceled()

    ''' <summary>
    ''' Cleared at the start of each StartImport run.
    ''' </summary>
    Public ReadOnly Property ListNoImport_Arten As New List(Of Integer)
    Public ReadOnly Property ImportErrors As New List(Of clsLogItem)
    ''' <summary>
    ''' NumToWork is replaced by the fetched record count; NumDone advances once per record through
    ''' WorkStep, whether the record succeeds or is skipped.
    ''' </summary>
    Public ReadOnly Property ImportStat As New clsImportStat

    Public Property Application As clsApplication
    Public Property FileName As String
    ''' <summary>
    ''' When False, records that already exist (live or in the trash) are skipped. When True, they
    ''' are updated in place unless a lock entry blocks them.
    ''' </summary>
    Public Property OverwriteData As Boolean = True
    Public Property Properties As clsImport_REST_Ornitho_Properties = Nothing
    Public Property ShowProgress As Boolean = True
    ''' <summary>
    ''' Goes from NoImport to InProgress when ImportData starts, to CancelQuestioned through the
    ''' cancel dialog, and back to NoImport at the end, on cancel or on error.
    ''' </summary>
    Public Property WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport
    ''' <summary>
    ''' Selects the source and decides both the login check and how the observer is resolved per
    ''' record.
    ''' </summary>
    Public Property Modus As eImport_Ornitho_Modus

#Region "Public ReadOnly Properties"
    Public ReadOnly Property CountNoImport_NoProtectedArt As Integer
        Get
            Return _CountNoImport_NoProtectedArt
        End Get
    End Property
    Public ReadOnly Property CountNoImport_NoArt As Integer
        Get
            Return _CountNoImport_NoArt
        End Get
    End Property
    Public ReadOnly Property CountNoImport_NoCoords As Integer
        Get
            Return _CountNoImport_NoCoords
        End Get
    End Property
#End Region

#Region "Properties"
    ''' <summary>
    ''' Built on first use; it sets FlushIntervall_MultiInsert to 100 before any observation is
    ''' added. Inserts still queued at the end are only written by the explicit Flush calls in
    ''' ImportBeobachtungen.
    ''' </summary>
    Private ReadOnly Property MultiImport As clsMultiImport
        Get
            If _MultiImport Is Nothing Then
                _MultiImport = New clsMultiImport(Application)
                _MultiImport.FlushIntervall_MultiInsert = 100
            End If
            Return _MultiImport
        End Get
    End Property
    ''' <summary>
    ''' Mapping helper, created on first use; it supplies the lookups for atlas code, estimation,
    ''' accuracy, detail, sex and age.
    ''' </summary>
    Private ReadOnly Property Mapping() As clsMapping
        Get
            If _Mapping Is Nothing Then
                _Mapping = New clsMapping(Application)
            End If
            Return _Mapping
        End Get
    End Property
    Private ReadOnly Property REST As clsREST_Ornitho
        Get
            If _REST Is Nothing Then
                _REST = New clsREST_Ornitho(Application)
            End If
            Return _REST
        End Get
    End Property

    ''' <summary>
    ''' The setter calls Trim on the value, so assigning Nothing throws a NullReferenceException.
    ''' </summary>
    Public Property GUID_Import As String
        Get
            Return _GUID_Import
        End Get
        Set(value As String)
            _GUID_Import = value.Trim
        End Set
    End Property
    Public Property GUID_User As String
        Get
            Return _GUID_User
        End Get
        Set(value As String)
            _GUID_User = value.Trim
        End Set
    End Property
#End Region

#Region "Public ReadOnly Properties"
    ''' <summary>
    ''' Mirrors ImportStat.NumToWork and is used as the initial maximum of the progress bar.
    ''' </summary>
    Public ReadOnly Property NumToWork As Integer
        Get
            Return ImportStat.NumToWork
        End Get
    End Property
    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return ImportStat.NumDone
        End Get
    End Property
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Importiert die Daten aus Ornitho
    ''' </summary>
    Public Function StartImport() As clsEnums.eImportResult
        ' The guard failures below return Cancel without throwing. Any exception from the import
        ' itself is wrapped in a new Exception, with the original as InnerException.
        Try
            ' Blocks re-entry while a run is in progress or a cancel is pending. DoEvents calls
            ' during the import can let UI events reach this method again.
            If WorkState <> clsEnums.eImportState.NoImport Then Return clsEnums.eImportResult.Cancel
            ' The caller must open both the connection and the transaction beforehand. The
            ' lock-status DCount and the stores later in the run use them.
            If Application.Database.OLEDBConnection Is Nothing Then Return clsEnums.eImportResult.Cancel
            If Application.Database.OLEDBTransaction Is Nothing Then Return clsEnums.eImportResult.Cancel

            Select Case Modus
                Case eImport_Ornitho_Modus.Webservice
                    'Logindaten checken
                    If REST.CheckLoginData(Properties.EMailAdresse.Trim, Properties.Password.Trim, "") = -1 Then
                        MessageBox.Show("Die angegebenen Anmeldeinformationen sind nicht korrekt.",
                                    Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return clsEnums.eImportResult.Cancel
                    End If

            End Select

            ' Only the per-run lists and counters are reset here; the species cache and the GUID
            ' lists are not.
            ImportErrors.Clear()
            ListNoImport_Arten.Clear()
            _CountNoImport_NoArt = 0
            _CountNoImport_NoCoords = 0
            _CountNoImport_NoProtectedArt = 0

            ImportStat.NumDone = 0

            ' Caps the preliminary NumToWork. For example, with MaxItems 500 and NumToWork 1200,
            ' it becomes 500. ImportBeobachtungen later overwrites it with the real fetched count,
            ' and MaxItems is also passed to the fetch itself.
            If Properties.MaxItems > 0 Then
                If ImportStat.NumToWork > Properties.MaxItems Then ImportStat.NumToWork = Properties.MaxItems
            End If

            ' The form is shown modeless with the main window as owner. The import then runs on
            ' the UI thread, so DoEvents is needed to paint the form and to let the Cancel button
            ' be clicked.
            If ShowProgress Then
                _Progress = New frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = Application.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Beobachtungen werden importiert... Bitte warten..."
                    .Show(Application.System.MainWindow)
                    .Refresh()
                End With
                Windows.Forms.Application.DoEvents()
            End If
            ' Runs synchronously. Successful is returned whenever ImportData does not throw, even
            ' after a cancel or when no records were available; callers tell these cases apart by
            ' the WorkDone and WorkCanceled events.
            ImportData()
            Return clsEnums.eImportResult.Successful
        Catch ex As Exception
            _Progress?.CloseProgress()
            Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
        Finally
            ' The null-conditional calls matter because ImportData may already have closed the
            ' form and cleared _Progress.
            _Progress?.CloseProgress()
            _Progress?.Dispose()
            _Progress = Nothing
        End Try
    End Function
#End Region

#Region "Private Funktions"
#Region "Import_Data"
    ''' <summary>
    ''' Importiert die Daten aus Ornitho
    ''' </summary>
    Private Sub ImportData()
        Try
            ' Set before the slow database reads so the StartImport guard rejects nested starts
            ' during DoEvents.
            WorkState = clsEnums.eImportState.InProgress

            ' Loads all existing, trashed and deleted GUIDs once, so the checks per record are
            ' in-memory lookups instead of queries.
            _List_GUID_Daten = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDaten", "GUID_Daten")
            _List_GUID_Trash = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblTrash", "GUID_Daten")
            _List_GUID_Deleted = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDeletedRecords", "GUID_DR")

            ' Runs before the records because every imported observation points to the fixed
            ' origin GUID this method makes sure exists.
            CheckHerkunft()

            ImportBeobachtungen()
            ' If ImportBeobachtungen cancelled, it has already set NoImport and raised
            ' WorkCanceled, so this skip keeps WorkDone from also firing. If no records were
            ' fetched, the state stays InProgress and WorkDone is raised here.
            If WorkState <> clsEnums.eImportState.NoImport Then
                WorkState = clsEnums.eImportState.NoImport
                _Progress?.CloseProgress()
                _Progress = Nothing
                RaiseEvent WorkDone()
            End If

        Catch ex As Exception
            ' Resets the state so a later StartImport is not blocked by the InProgress guard; the
            ' progress form is closed here and again in Finally.
            WorkState = clsEnums.eImportState.NoImport
            _Progress?.CloseProgress()
            Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
        Finally
            _Progress?.CloseProgress()
            _Progress?.Dispose()
            _Progress = Nothing
        End Try
    End Sub
#End Region

#Region "Import_Defaults"
    ''' <summary>
    ''' Prüft, ob die Herkunft der Ornitho-Schnittstelle vorhanden ist, und legt sie bei Bedarf an
    ''' </summary>
    Private Sub CheckHerkunft()
        ' Loads the origin record by its fixed GUID. When its ID still equals the default value,
        ' no record was found, so one is created with fixed text and owner id 845 and stored.
        Dim h As New clsHerkunft(Application, "{A537A976-8FE5-4EB0-8073-F2460773AF02}")
        h.GUID_Import = GUID_Import
        If h.ID_Herkunft = Nothing Then
            With h
                .Herkunft = "Ornitho.de: MultiBaseCS-Importschnittstelle"
                .Bemerkung = "Vogelbeobachtungsdaten aus Ornitho.de, die über die vom Musteramt Beispielstadt beauftragte Schnittstelle in MultiBaseCS importiert bzw. im MultiBaseCS-Format aus Ornitho.de exportiert wurden."
                .ID_Owner = 845
                .Store(False)
            End With
        End If
    End Sub
#End Region

#Region "Import_Beobachtungen"
    ''' <summary>
    ''' Überprüft, ob zur GUID_Daten bereits Beobachtungen in der Datenbank oder im Papierkorb vorhanden sind.
    ''' </summary>
    ''' <param name="GUID_Daten">Die GUID_Daten, die überprüft werden soll</param>
    ''' <returns>True, wenn die Beobachtungen bereits vorhanden ist. Sonst False</returns>
    Private Function ExistsBeobachtung(GUID_Daten As String) As Boolean
        ' Checks the live set first, then the trash. Both compare the FormatGUID_Std form, so
        ' different spellings of the same GUID still match.
        If _List_GUID_Daten.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then
            Return True
        ElseIf _List_GUID_Trash.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub ImportBeobachtungen()
        Dim Beobachtungen As List(Of clsREST_Ornitho_Beobachtung) = Nothing

        ' Raw observers_guid values seen in this run, used to skip a record that appears twice in
        ' the same fetch.
        Dim ListGUID_Daten As New List(Of String)

        Dim Art As clsArt

        Dim B_Import As clsMultiImport_Beobachtung
        Dim B As clsBeobachtung
        Dim BM As clsBeobachtungMappingData = Nothing

        ' Per-record detail key/value pairs, despite the name. It is cleared before each record
        ' and copied into the observation's Details. Its keys must be unique per record, because
        ' Dictionary.Add throws on a duplicate key.
        Dim ListAlter As New Dictionary(Of String, String)

        Dim GUID_Daten As String
        Dim ID_Art As Integer
        Dim ArtName As String
        Dim LatinName As String
        Dim ArtString As String
        Dim BeobachterName As String
        Dim BeobachterCode As String
        Dim ImportOK As Boolean
        Dim IsUpdate As Boolean
        Dim AnzahlMaennlich As Integer = 0
        Dim AnzahlWeiblich As Integer = 0
        Dim Alter As Integer = 0
        Dim ID_Einheit As Integer
        Dim Region As String
        Dim Value As String
        Dim DetailsString As New Text.StringBuilder
        Dim DetailString As New Text.StringBuilder
        Dim MediaCount As Integer = 0
        Dim Datum As Date? = Nothing
        Dim Jahr As Integer = 0
        Dim Anzahl As Integer = 0
        Dim ID_Art_Negativnachweis As Integer = 0
        Dim ID_Art_Use As Integer

        Dim GUID_Beobachter_Current As String = ""

        ' Maps a trimmed, lower-cased observer code to an observer GUID. It is seeded from the
        ' configured mapping and, in XML mode, extended with every new code met.
        Dim Mapping_REST_Observer As New Dictionary(Of String, String)

        Try

            Select Case Modus
                Case eImport_Ornitho_Modus.Webservice
                    ' The web fetch gets the progress form and MaxItems; setting REST.WorkCanceled
                    ' from the cancel handler can end the fetch early.
                    Beobachtungen = REST.GetBeobachtungen(Properties.EMailAdresse,
                                                          Properties.Password,
                                                          Properties.StartDatum.Value,
                                                          Properties.EndDatum.Value,
                                                          _Progress, Properties.MaxItems)
                Case eImport_Ornitho_Modus.XMLDatei
                    Beobachtungen = REST.GetBeobachtungen(FileName, Properties.MaxItems)
            End Select

            ' A cancel confirmed during the fetch ends the run here, before any record is written.
            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                WorkState = clsEnums.eImportState.NoImport
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                RaiseEvent WorkCanceled()
                Exit Sub
            End If

            ' Nothing means no data; the method exits with WorkState still InProgress, so
            ' ImportData reports WorkDone. An empty list goes through the loop and the final Flush
            ' instead.
            If Beobachtungen Is Nothing Then
                ImportStat.AddInformation("Es waren keine Beobachtungen für den Import verfügbar.")
                Exit Sub
            End If

            ImportStat.NumToWork = Beobachtungen.Count


            ' One clsArt instance serves all lookups; its ID_Art is read right after a lookup that
            ' returned True.
            Art = New clsArt(Application)

            If _Progress IsNot Nothing Then
                With _Progress
                    .MaxValue = Beobachtungen.Count
                    .Value = 0
                    .InfoText = "Beobachtungen werden importiert... Bitte warten..."
                    .Refresh()
                    Windows.Forms.Application.DoEvents()
                End With
            End If

            For Each Beobachter As KeyValuePair(Of String, clsREST_Ornitho.udtMappingData) In Properties.BeobachterMapping
                ' Entries without a GUID are left out, so in XML mode their codes are resolved
                ' through GetGUIDBeobachter. Two keys that become equal after Trim/ToLower make
                ' Add throw and abort the whole import.
                If Beobachter.Value.GUID_Beobachter.Trim = "" Then Continue For

                Mapping_REST_Observer.Add(Beobachter.Key.Trim.ToLower, Beobachter.Value.GUID_Beobachter)
            Next

            For Each Beobachtung As clsREST_Ornitho_Beobachtung In Beobachtungen
                ' Cancel is checked only at the top of each record, so a record already
                ' started is finished first. The inserts queued so far are written before the
                ' exit.
                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                    MultiImport.Flush()
                    WorkState = clsEnums.eImportState.NoImport
                    _Progress?.CloseProgress()
                    _Progress = Nothing
                    RaiseEvent WorkCanceled()
                    Exit Sub
                End If


                GUID_Daten = Beobachtung.observers_guid
                ' Every skip path records a message, calls WorkStep(False, False) and moves the
                ' progress bar. NumDone therefore still reaches NumToWork when records are
                ' rejected.
                If clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
                    ImportStat.AddInformation("Beobachtung besitzt keine gültige GUID: Ornitho-ID: " & Beobachtung.observers_id_sighting)
                    ImportStat.WorkStep(False, False)

                    If _Progress IsNot Nothing Then
                        _Progress.Value = ImportStat.NumDone
                        Windows.Forms.Application.DoEvents()
                    End If

                    Continue For
                End If

                ' Compares the raw string. The first occurrence is registered here before the
                ' deleted and existing checks run.
                If ListGUID_Daten.Contains(GUID_Daten) Then
                    ImportStat.AddInformation("Beobachtung bereits verarbeitet: GUID_Daten: " & clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
                    ImportStat.WorkStep(False, False)

                    If _Progress IsNot Nothing Then
                        _Progress.Value = ImportStat.NumDone
                        Windows.Forms.Application.DoEvents()
                    End If
                    Continue For
                Else
                    ListGUID_Daten.Add(GUID_Daten)
                End If

                ' Deleted records are checked before existing ones, so a record in
                ' tblDeletedRecords is skipped even when overwriting is allowed.
                If IsDeletedBeobachtung(GUID_Daten) Then
                    ImportStat.AddInformation("Beobachtung bereits gelöscht: GUID_Daten: " & clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
                    ImportStat.WorkStep(False, False)

                    If _Progress IsNot Nothing Then
                        _Progress.Value = ImportStat.NumDone
                        Windows.Forms.Application.DoEvents()
                    End If

                    Continue For
                End If
                If ExistsBeobachtung(GUID_Daten) Then
                    ' Existing records are skipped when overwriting is off. Otherwise they are
                    ' skipped when tblLockStatus has an active, non-deleted lock row (ID_Locktype
                    ' > 0) for this GUID, counted inside the open transaction. Only records
                    ' without such a lock become updates.
                    If OverwriteData = False Then
                        'Existiert bereits und darf nicht überschrieben werden
                        ImportStat.AddInformation("Beobachtung bereits vorhanden: GUID_Daten: " & clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
                        ImportStat.WorkStep(False, False)

                        If _Progress IsNot Nothing Then
                            _Progress.Value = ImportStat.NumDone
                            Windows.Forms.Application.DoEvents()
                        End If

                        Continue For
                    ElseIf Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" & clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                        'Existiert bereits, darf überschrieben werden, aber es liegt ein Änderungsschutz vor
                        ImportStat.AddInformation("Beobachtung im Änderungsschutz: GUID_Daten: " & clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
                        ImportStat.WorkStep(False, False)

                        If _Progress IsNot Nothing Then
                            _Progress.Value = ImportStat.NumDone
                            Windows.Forms.Application.DoEvents()
                        End If

                        Continue For
                    Else
                        'existiert, darf geändert werden und es gibt keinen Änderungsschutz
                        IsUpdate = True
                    End If
                Else
                    'Neuer Fund
                    IsUpdate = False
                End If
                ' Registers the GUID so a later record with the same formatted GUID in this run
                ' counts as existing and takes the update path.
                _List_GUID_Daten.Add(clsGlobalFunctions.FormatGUID_Std(GUID_Daten))

                ' ID_Art is an Integer, so the "= Nothing" tests below are tests for 0, meaning no
                ' species found yet.
                ID_Art = 0

                ArtName = Beobachtung.species_name.Trim.ToLower
                LatinName = Beobachtung.species_latinname.Trim.ToLower
                ImportOK = True

                ArtString = "species_id: " & Beobachtung.species_id.ToString
                If Beobachtung.species_latinname.Trim <> "" Then
                    ArtString = Beobachtung.species_latinname.Trim
                    If Beobachtung.species_name.Trim.ToLower <> ArtString.Trim.ToLower Then
                        ArtString &= " / " & Beobachtung.species_name.Trim
                    End If
                End If

                ' The species is resolved in a fixed order, stopping at the first hit: cached
                ' species id, cached latin name, cached common name, database by mapping id,
                ' database by latin name, database by common name. Example: if id 123 is unknown
                ' but the latin name matches in the database, only the latin name is cached. The
                ' next record with id 123 then hits the latin-name cache.
                If ID_Art = Nothing Then
                    If _Mapping_Arten_Found.ContainsKey(Beobachtung.species_id.ToString) Then
                        ID_Art = _Mapping_Arten_Found.Item(Beobachtung.species_id.ToString)
                    End If
                End If
                If ID_Art = Nothing Then
                    If _Mapping_Arten_Found.ContainsKey(LatinName) Then
                        ID_Art = _Mapping_Arten_Found.Item(LatinName)
                    End If
                End If
                If ID_Art = Nothing Then
                    If _Mapping_Arten_Found.ContainsKey(ArtName) Then
                        ID_Art = _Mapping_Arten_Found.Item(ArtName)
                    End If
                End If

                If ID_Art = Nothing Then
                    ' Looks up the species by the service's species id through the mapping for
                    ' that subsystem; on success it caches under the id string.
                    If Art.ArtFromMappingID(Beobachtung.species_id.ToString, eSubSystem.Ornitho_species_id) = True Then
                        _Mapping_Arten_Found.Add(Beobachtung.species_id.ToString, Art.ID_Art)
                        ID_Art = Art.ID_Art
                    End If
                End If

                ' And, not AndAlso, so both sides are evaluated; both are cheap here. An empty
                ' latin name is never looked up.
                If ID_Art = Nothing And LatinName.Trim <> "" Then
                    If Art.ArtFromString(LatinName, eKategorie.Voegel, False) = True Then
                        _Mapping_Arten_Found.Add(LatinName, Art.ID_Art)
                        ID_Art = Art.ID_Art
                    End If
                End If

                If ID_Art = Nothing And ArtName.Trim <> "" Then
                    If Art.ArtFromString(ArtName, eKategorie.Voegel, False) = True Then
                        _Mapping_Arten_Found.Add(ArtName, Art.ID_Art)
                        ID_Art = Art.ID_Art
                    End If
                End If

                If ImportOK = False Then
                    ImportStat.WorkStep(False, False)

                    If _Progress IsNot Nothing Then
                        _Progress.Value = ImportStat.NumDone
                        Windows.Forms.Application.DoEvents()
                    End If

                    Continue For
                End If

                'Ermittel den Beobachternamen
                BeobachterName = Beobachtung.observers_name.Trim
                ' The observer name is normalised once here; GetGUIDBeobachter reorders and
                ' normalises it again.
                BeobachterName = Application.NetObjects.Functions.OptimizeBeobachterName(BeobachterName)
                BeobachterCode = Beobachtung.observers_code.Trim

                Select Case Modus
                    Case eImport_Ornitho_Modus.Webservice
                        ' Web mode assigns every record to the single configured observer and
                        ' ignores the per-record observer code.
                        GUID_Beobachter_Current = Properties.GUID_Beobachter
                    Case eImport_Ornitho_Modus.XMLDatei
                        ' The first time a code is seen, it is resolved and the result cached,
                        ' even when that result is an empty string. A failed resolution is
                        ' therefore not retried for later records with the same code.
                        If Mapping_REST_Observer.ContainsKey(BeobachterCode.Trim.ToLower) = False Then
                            GUID_Beobachter_Current = GetGUIDBeobachter(BeobachterName, BeobachterCode, "")
                            Mapping_REST_Observer.Add(BeobachterCode.Trim.ToLower, GUID_Beobachter_Current)
                        End If
                        GUID_Beobachter_Current = Mapping_REST_Observer.Item(BeobachterCode.Trim.ToLower)
                End Select


                'bereite die Region vor
                Region = Beobachtung.place_country.Trim
                ' Joins country and county with ", ". For example, "DE" and "Kreis X" give "DE,
                ' Kreis X"; with the country empty only "Kreis X" is kept.
                If Beobachtung.place_county.Trim <> "" Then
                    If Region.Trim <> "" Then
                        Region &= ", "
                    End If
                    Region &= Beobachtung.place_county.Trim
                End If


                'Durchsucht das Mapping nach ID_Reproduktion, ID_Toleranz, usw.
                BM = New clsBeobachtungMappingData
                ' Four mapping lookups fill BM from the atlas code, the estimation code, the
                ' location accuracy and the observation detail; the numbers select the mapping
                ' tables.
                Mapping.Add_BeobachtungMappingData(1314, Beobachtung.observers_atlas_code, False, BM, "", "")
                Mapping.Add_BeobachtungMappingData(1315, Beobachtung.observers_estimation_code, False, BM, "", "")
                Mapping.Add_BeobachtungMappingData(1317, Beobachtung.observers_location_accuracy, False, BM, "", "")
                Mapping.Add_BeobachtungMappingData(1312, Beobachtung.observers_observation_detail, False, BM, "", "")
                ' Runs after the mapping lookups, so "square" precision overrides any tolerance
                ' they set. The Trim/ToLower on the literal changes nothing.
                If Beobachtung.observers_precision.Trim.ToLower = "square".Trim.ToLower Then
                    BM.ID_Toleranz = 2
                End If

                AnzahlMaennlich = 0
                AnzahlWeiblich = 0
                ' Despite its name, this variable tracks the mapped age ID shared by all details:
                ' -1 while none is seen, the common positive value while every detail agrees, and
                ' 0 once two differ. For example, ages 19 and 19 give 19, while 19 and 14 give 0.
                Dim AnzahlMaennlichweiblich As Integer = -1
                DetailsString.Clear()
                ListAlter.Clear()
                For Each Details As clsREST_Ornitho_Beobachtung_Detail In Beobachtung.Details
                    ' Details with a count of 0 are left out of the sex totals, the age check, the
                    ' detail text and the split details.
                    If Details.count = Nothing Then Continue For
                    ' The sex is mapped through table 1316 and compared with the numeric string of
                    ' the enum value; other sexes are not summed.
                    Value = Mapping.Get_Value_From_Key_InterfaceValue(1316, Details.sex, "ID_Geschlecht")
                    If Value = CInt(eGeschlecht.Maennlich).ToString Then
                        AnzahlMaennlich += Details.count
                    ElseIf Value = CInt(eGeschlecht.Weiblich).ToString Then
                        AnzahlWeiblich += Details.count
                    End If

                    'Ermittel das Alter
                    Value = Mapping.Get_Value_From_Key_InterfaceValue(1311, Details.age, "ID_Alter").Trim
                    ' Non-numeric age mappings are ignored and do not affect the agreement check.
                    If Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Alter = CInt(Value)
                        If Alter > 0 Then
                            If AnzahlMaennlichweiblich = -1 Then
                                AnzahlMaennlichweiblich = Alter
                            ElseIf Alter <> AnzahlMaennlichweiblich Then
                                AnzahlMaennlichweiblich = 0
                            End If
                        End If
                    End If

                    DetailString.Clear()

                    ' Builds one text per detail, upper-cased. For example, count 3, sex "m" and
                    ' age "ad" give "3 M (AD)". The texts are joined with ", ".
                    If Details.count > 0 Then
                        DetailString.Append(Details.count & " ")
                    End If

                    DetailString.Append(Details.sex_MBCS.Trim & " ")
                    If Details.age.Trim <> "" Then DetailString.Append("(" & Details.age.Trim & ")")
                    If DetailString.Length > 0 Then
                        If DetailsString.Length > 0 Then
                            DetailsString.Append(", ")
                        End If
                        DetailsString.Append(DetailString.ToString.Trim.ToUpper)
                    End If

                    ' With SplittDetails on, each sex/age combination becomes its own detail keyed
                    ' "Ornitho.de: Anzahl M (AD)", holding the count. If a combination repeats,
                    ' only the first count is kept.
                    If Properties.SplittDetails = True Then
                        DetailString.Clear()
                        DetailString.Append(Details.sex_MBCS.Trim & " ")
                        If Details.age.Trim <> "" Then DetailString.Append("(" & Details.age.Trim & ")")
                        Value = "Ornitho.de: Anzahl " & DetailString.ToString.Trim.ToUpper
                        If ListAlter.ContainsKey(Value) = False Then
                            ListAlter.Add(Value, Details.count.ToString)
                        End If
                    End If
                Next
                ' When no age was seen, 0 is used.
                If AnzahlMaennlichweiblich = -1 Then AnzahlMaennlichweiblich = 0
                ' Picks the unit from the shared age ID: 19, 20, 21, 22 or 24 give JungvogelRufer,
                ' 14 gives Rufer, 18 gives Paar, and anything else, including 0 for mixed ages,
                ' gives Individuen.
                Select Case AnzahlMaennlichweiblich
                    Case 19, 20, 21, 22, 24
                        ID_Einheit = eEinheit.JungvogelRufer
                    Case 14
                        ID_Einheit = eEinheit.Rufer
                    Case 18
                        ID_Einheit = eEinheit.Paar
                    Case Else
                        ID_Einheit = eEinheit.Individuen
                End Select


                ' Values from the mapping take precedence; the derived unit, the age and an
                ' unknown tolerance fill in only when the mapping left Nothing or 0.
                If BM.ID_Einheit Is Nothing Then BM.ID_Einheit = ID_Einheit
                If BM.ID_Alter Is Nothing Then BM.ID_Alter = AnzahlMaennlichweiblich
                If BM.ID_Toleranz Is Nothing Then BM.ID_Toleranz = eToleranz.unbekannt
                If BM.ID_Einheit = 0 Then BM.ID_Einheit = ID_Einheit
                If BM.ID_Alter = 0 Then BM.ID_Alter = AnzahlMaennlichweiblich

                'Ermittelt die Fundtoleranz
                Select Case Beobachtung.observers_precision.Trim.ToLower
                    ' Each precision value adds exactly one location detail, so no key clashes
                    ' with the count keys added above.
                    Case "square".Trim.ToLower
                        ListAlter.Add("Ornitho.de: Ortsangabe", "Halbminutenfeldraster")
                    Case "precise".Trim.ToLower
                        ListAlter.Add("Ornitho.de: Ortsangabe", "Exakte Lokalisierung")
                    Case "place".Trim.ToLower
                        ListAlter.Add("Ornitho.de: Ortsangabe", "Ort in Ornitho.de")
                End Select
                Select Case Beobachtung.observers_location_accuracy.Trim.ToLower
                    ' Both the coded form "2_1" and the literal text produce the same accuracy
                    ' detail.
                    Case "2_1", "< 10 m"
                        ListAlter.Add("Ornitho.de: Genauigkeit der Ortsangabe", "< 10 m")
                End Select

                'Schutzstatus
                If Beobachtung.observers_hidden <> 0 Then
                    ' Any non-zero hidden flag marks the observation as protected in the details.
                    ListAlter.Add("Ornitho.de: Geschützte Beobachtung", "Ja")
                End If


                ' The daily-list details appear only when the record belongs to a form. The
                ' "complete" flag is then always added, while the other fields are added only when
                ' they are non-empty.
                If Beobachtung.form_id_form_universal.Trim <> "" Then

                    If Beobachtung.form_time_start <> "" Then ListAlter.Add("Ornitho.de: Tagesliste: Beginn", Beobachtung.form_time_start)
                    If Beobachtung.form_time_stop <> "" Then ListAlter.Add("Ornitho.de: Tagesliste: Ende", Beobachtung.form_time_stop)
                    If Beobachtung.form_comment <> "" Then ListAlter.Add("Ornitho.de: Tagesliste: Kommentar", Beobachtung.form_comment)
                    If Beobachtung.form_hidden_comment <> "" Then ListAlter.Add("Ornitho.de: Tagesliste: Geschützter Kommentar", Beobachtung.form_hidden_comment)
                    ListAlter.Add("Ornitho.de: Tagesliste: Vollständig", IIf(Beobachtung.form_full = True, "Ja", "Nein"))

                End If

                ' All three protocol details depend on the site code being present, not on the
                ' coverage or conditions text; those two may be stored empty.
                If Beobachtung.protocol_protocol_name.Trim <> "" Then
                    If Beobachtung.protocol_site_code <> "" Then ListAlter.Add("Ornitho.de: Protokoll: Code", Beobachtung.protocol_site_code)
                    If Beobachtung.protocol_site_code <> "" Then ListAlter.Add("Ornitho.de: Wasservögel: Abdeckung", Beobachtung.protocol_waterbird_coverage_text)
                    If Beobachtung.protocol_site_code <> "" Then ListAlter.Add("Ornitho.de: Wasservögel: Bedingungen", Beobachtung.protocol_waterbird_conditions_text)
                End If

                ' Numbers the media links from 1 in list order, for example "Ornitho.de: Media 1"
                ' and "Ornitho.de: Media 2".
                MediaCount = 0
                For Each Media As clsREST_Ornitho_Beobachtung_Media In Beobachtung.Medias
                    MediaCount += 1
                    ListAlter.Add("Ornitho.de: Media " & MediaCount, Media.url)
                Next

                ID_Art_Use = ID_Art
                ID_Art_Negativnachweis = 0
                ' Jahr keeps the year so an undated record, or a negative record whose date is
                ' dropped below, still carries a year.
                Datum = Beobachtung.observers_datum
                Jahr = 0
                If Beobachtung.observers_datum.HasValue Then
                    Jahr = Beobachtung.observers_datum.Value.Year
                End If
                Anzahl = Beobachtung.observers_count
                If BM.ID_Nachweistyp IsNot Nothing AndAlso BM.ID_Nachweistyp = 254 Then
                    'Ohne Datum bei Negativnachweis
                    Datum = Nothing
                End If
                ' Mapped reproduction 78 forces the count to 0, which leads into the
                ' negative-evidence branch below.
                If BM.ID_Reproduktion IsNot Nothing AndAlso BM.ID_Reproduktion = 78 Then Anzahl = Nothing
                'Wenn die Anzahlen nicht ermittel werden konnten, dann muss es sich um einen Negativbeleg handeln
                If Anzahl = Nothing AndAlso Beobachtung.observers_estimation_code.Trim.ToUpper <> "NO_VALUE" Then
                    ' Example: count 0, estimation code not NO_VALUE, and species 500 is not
                    ' itself a negative-evidence species. Then 500 is kept in
                    ' ID_Art_Negativnachweis and the species used becomes 10000004. Unresolved
                    ' species (0) keep ID_Art_Use at 0 and fall through to the dummy-species
                    ' handling.
                    If ID_Art_Use > 0 Then
                        If Application.NetObjects.Functions.IsNegativNachweis(ID_Art_Use) = False Then
                            ID_Art_Negativnachweis = ID_Art_Use
                            ID_Art_Use = 10000004
                        End If
                    End If
                    ' A negative record carries no detail values and no count text; the sex totals
                    ' and the BM values are still applied.
                    ListAlter.Clear()
                    DetailsString.Clear()
                End If

                If IsUpdate = True Then
                    ' Updates are written one by one through clsBeobachtung, not queued; the
                    ' existing record is loaded by its GUID.
                    B = New clsBeobachtung(Application, GUID_Daten)
                    ' Removes the old details first, so only the freshly built set remains after
                    ' Store.
                    B.Details.Delete()

                    With B
                        .Flag_LastImport = True

                        .GUID_Beobachter = GUID_Beobachter_Current

                        .GUID_Herkunft = "{A537A976-8FE5-4EB0-8073-F2460773AF02}"
                        ' Coordinates are WGS84 longitude/latitude (EPSG 4326), with the tolerance
                        ' taken from BM; the cast assumes BM.ID_Toleranz has a value, which the
                        ' defaults above make sure of.
                        .SetNewFundpunkt(Beobachtung.observers_xWGS84, Beobachtung.observers_yWGS84, 4326, CType(BM.ID_Toleranz, eToleranz))
                        ' A date is set when present; otherwise only the year, which is 0 when the
                        ' record had no date at all.
                        If Datum.HasValue Then
                            .Datum = Datum
                        Else
                            .Jahr = Jahr
                        End If

                        ' Only the update path can append the municipality to the place name; new
                        ' records always get place_name alone.
                        If Properties.ImportGemeindeZuOrtsbezeichnung = True Then
                            .Ortsbezeichnung = Beobachtung.place_name.Trim & " / " & Beobachtung.place_municipality.Trim
                        Else
                            .Ortsbezeichnung = Beobachtung.place_name
                        End If

                        .Biotop = Beobachtung.observers_resting_habitat.Trim

                        If Beobachtung.observers_altitude > 0 Then
                            .Hoehe = Beobachtung.observers_altitude
                        End If

                        ' On update a missing count clears AnzahlMin, so an old value does not
                        ' survive; the insert path simply leaves it unset.
                        If Anzahl > 0 Then
                            .AnzahlMin = Anzahl
                        Else
                            .AnzahlMin = Nothing
                        End If

                        'Bemerkung ermitteln und setzten
                        If Beobachtung.observers_comment.Trim <> "" Then .Add_Bemerkung(Beobachtung.observers_comment)
                        If Beobachtung.observers_hidden_comment.Trim <> "" Then .Add_Bemerkung(Beobachtung.observers_hidden_comment)

                        ' On update the region is written only when enabled; new records always
                        ' get it.
                        If Properties.ImportKreisZuRegion = True Then
                            .Region = Region.Trim
                        End If

                        ' A negative-evidence species is set through Set_Negativnachweis with the
                        ' original species. A normal species is set directly. With no species, a
                        ' dummy species is made from the latin name, then the common name, then
                        ' "species_id: n".
                        If ID_Art_Use > 0 Then
                            If Application.NetObjects.Functions.IsNegativNachweis(ID_Art_Use) = True Then
                                .Set_Negativnachweis(eKategorie.Voegel, ID_Art_Negativnachweis)
                            Else
                                .ID_Art = ID_Art_Use
                                .ID_Kategorie = eKategorie.Voegel
                            End If
                        Else
                            If LatinName.Trim <> "" Then
                                .Add_DummyArt(eKategorie.Voegel, LatinName)
                            ElseIf ArtName.Trim <> "" Then
                                .Add_DummyArt(eKategorie.Voegel, ArtName)
                            ElseIf Beobachtung.species_id.ToString.Trim <> "" Then
                                .Add_DummyArt(eKategorie.Voegel, "species_id: " & Beobachtung.species_id.ToString.Trim)
                            End If
                        End If

                        If AnzahlMaennlich > 0 Then
                            .AnzahlMaennlich = AnzahlMaennlich
                        End If
                        If AnzahlWeiblich > 0 Then
                            .AnzahlWeiblich = AnzahlWeiblich
                        End If
                        .AnzahlDetails = DetailsString.ToString

                        ' Only BM values that are set overwrite the loaded record; the others keep
                        ' their stored values.
                        If BM.ID_Alter Is Nothing = False Then .ID_Alter = BM.ID_Alter
                        If BM.ID_Einheit Is Nothing = False Then .ID_Einheit = BM.ID_Einheit
                        If BM.ID_Nachweistyp Is Nothing = False Then .ID_Nachweistyp = BM.ID_Nachweistyp
                        If BM.ID_Reproduktion Is Nothing = False Then .ID_Reproduktion = BM.ID_Reproduktion
                        If BM.ID_Verhalten Is Nothing = False Then .ID_Verhalten = BM.ID_Verhalten
                        If BM.ID_GenauigkeitAnzahl Is Nothing = False Then .ID_GenauigkeitAnzahl = BM.ID_GenauigkeitAnzahl
                        If BM.MappingBemerkung.Trim <> "" Then .Add_Bemerkung(BM.MappingBemerkung.Trim)
                        If Beobachtung.form_id_form_universal.Trim <> "" Then .Zusatz.Formular_ID = "Ornitho-Tagesliste: " & Beobachtung.form_id_form_universal.Trim

                        For Each Details In ListAlter
                            .Details.Add(Details.Key, Details.Value)
                        Next

                        ' Store's Boolean result decides whether the record counts as a success;
                        ' either way NumDone advances.
                        If B.Store(True) Then
                            ImportStat.WorkStep(True, False)
                            If _Progress IsNot Nothing Then
                                _Progress.Value = ImportStat.NumDone
                                Windows.Forms.Application.DoEvents()
                            End If
                        Else
                            'Fehler beim Import
                            ImportStat.WorkStep(False, False)

                            If _Progress IsNot Nothing Then
                                _Progress.Value = ImportStat.NumDone
                                Windows.Forms.Application.DoEvents()
                            End If
                        End If
                    End With

                Else
                    ' New records are queued in MultiImport. The database-origin GUID depends on
                    ' the mode, while the origin GUID is the same fixed one CheckHerkunft makes
                    ' sure exists.
                    B_Import = New clsMultiImport_Beobachtung(Application, GUID_Daten)
                    With B_Import


                        Select Case Modus
                            Case eImport_Ornitho_Modus.Webservice
                                .GUID_Datenbankherkunft = "{AA4C3C70-E6A6-41A9-BE81-59AB5517B400}"
                            Case eImport_Ornitho_Modus.XMLDatei
                                .GUID_Datenbankherkunft = "{88A1FD33-CBB3-4B27-B43D-3E2E00FC0B83}"
                        End Select

                        .GUID_Herkunft = "{A537A976-8FE5-4EB0-8073-F2460773AF02}"
                        .Flag_LastImport = True
                        .GUID_User = _GUID_User
                        .GUID_Import = _GUID_Import

                        .GUID_Beobachter = GUID_Beobachter_Current

                        ' The sighting id goes into the remark with a prefix and into ReferenzNr;
                        ' RefID is set only for positive ids.
                        .Add_Bemerkung(Beobachtung.observers_id_sighting, "Ornitho.de-ID: ")
                        .ReferenzNr = Beobachtung.observers_id_sighting.ToString
                        If Beobachtung.observers_id_sighting > 0 Then
                            .RefID = CLng(Beobachtung.observers_id_sighting)
                        End If

                        .SetNewFundpunkt(Beobachtung.observers_xWGS84, Beobachtung.observers_yWGS84, 4326, CType(BM.ID_Toleranz, eToleranz))
                        If Datum.HasValue Then
                            .Datum = Datum
                        Else
                            .Jahr = Jahr
                        End If
                        .Ortsbezeichnung = Beobachtung.place_name
                        .Biotop = Beobachtung.observers_resting_habitat.Trim

                        If Beobachtung.observers_altitude > 0 Then
                            .Hoehe = Beobachtung.observers_altitude
                        End If

                        If Anzahl > 0 Then
                            .AnzahlMin = Anzahl
                        End If

                        'Bemerkung ermitteln und setzten
                        If Beobachtung.observers_comment.Trim <> "" Then .Add_Bemerkung(Beobachtung.observers_comment, "")
                        If Beobachtung.observers_hidden_comment.Trim <> "" Then .Add_Bemerkung(Beobachtung.observers_hidden_comment, "")

                        .Region = Region.Trim
                        ' Tests ID_Art rather than ID_Art_Use. A negative-evidence record
                        ' therefore stores the substitute species and the original one together,
                        ' while an unresolved species gets a dummy species.
                        If ID_Art > 0 Then
                            If Application.NetObjects.Functions.IsNegativNachweis(ID_Art_Use) = True Then
                                .ID_Art = ID_Art_Use
                                .ID_Art_Negativnachweis = ID_Art_Negativnachweis
                                .ID_Kategorie = eKategorie.Voegel
                            Else
                                .ID_Art = ID_Art_Use
                                .ID_Kategorie = eKategorie.Voegel
                            End If
                        Else
                            If LatinName.Trim <> "" Then
                                .SetDummyArt(eKategorie.Voegel, LatinName)
                            ElseIf ArtName.Trim <> "" Then
                                .SetDummyArt(eKategorie.Voegel, ArtName)
                            ElseIf Beobachtung.species_id.ToString.Trim <> "" Then
                                .SetDummyArt(eKategorie.Voegel, "species_id: " & Beobachtung.species_id.ToString.Trim)
                            End If
                        End If
                        If AnzahlMaennlich > 0 Then
                            .AnzahlMaennlich = AnzahlMaennlich
                        End If
                        If AnzahlWeiblich > 0 Then
                            .AnzahlWeiblich = AnzahlWeiblich
                        End If
                        .AnzahlDetails = DetailsString.ToString

                        If BM.ID_Alter Is Nothing = False Then .ID_Alter = BM.ID_Alter
                        If BM.ID_Einheit Is Nothing = False Then .ID_Einheit = BM.ID_Einheit
                        If BM.ID_Nachweistyp Is Nothing = False Then .ID_Nachweistyp = BM.ID_Nachweistyp
                        If BM.ID_Reproduktion Is Nothing = False Then .ID_Reproduktion = BM.ID_Reproduktion
                        If BM.ID_Verhalten Is Nothing = False Then .ID_Verhalten = BM.ID_Verhalten
                        If BM.ID_GenauigkeitAnzahl Is Nothing = False Then .ID_GenauigkeitAnzahl = BM.ID_GenauigkeitAnzahl
                        ' The mapped sex is applied only on the insert path.
                        If BM.ID_Geschlecht Is Nothing = False Then .Zusatz.Geschlecht = CType(BM.ID_Geschlecht.Value, eGeschlecht)
                        If BM.MappingBemerkung.Trim <> "" Then .Add_Bemerkung(BM.MappingBemerkung.Trim, "")
                        If Beobachtung.form_id_form_universal.Trim <> "" Then .Zusatz.Formular_ID = "Ornitho-Tagesliste: " & Beobachtung.form_id_form_universal.Trim

                        'Details
                        For Each Details In ListAlter
                            ' Each detail carries the record's GUID so it can be linked when the
                            ' batch is written.
                            .Details.Add(New clsMultiImport_Detail(Application) With {.GUID_Daten = GUID_Daten,
                                     .UserItem = Details.Key,
                                     .Wert = Details.Value})
                        Next

                        ' A record counts as a success once it is queued; it is actually written
                        ' at a batch flush or the final Flush.
                        If MultiImport.Add_Beobachtung(B_Import) Then
                            ImportStat.WorkStep(True, False)
                            If _Progress IsNot Nothing Then
                                _Progress.Value = ImportStat.NumDone
                                Windows.Forms.Application.DoEvents()
                            End If
                        Else
                            'Fehler beim Import
                            ImportStat.WorkStep(False, False)

                            If _Progress IsNot Nothing Then
                                _Progress.Value = ImportStat.NumDone
                                Windows.Forms.Application.DoEvents()
                            End If
                        End If
                    End With
                End If

            Next

            ' Flush writes the inserts queued since the last batch. It is reached when the
            ' loop runs to the end; a cancel flushes in the loop.
            MultiImport.Flush()

        Catch ex As Exception
            ' Resets the state so the instance can start again; the progress form is closed by
            ' ImportData's Catch and Finally.
            WorkState = clsEnums.eImportState.NoImport
            Throw New Exception("Der Import von Beobachtungen in die Datenbank war nicht erfolgreich.", ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Resolves or creates an observer and returns its GUID, or an empty string when storing a new
    ''' observer fails. A multi-word name is reordered as "last, rest": "A B C" gives strVor "A B",
    ''' strNach "C" and "C, A B". A single word stays as it is, with empty first and last names.
    ''' </summary>
    Private Function GetGUIDBeobachter(Beobachter As String, Code As String, GUID_Beobachter As String) As String
        Dim B As clsBeobachter
        Dim strVor As String = ""
        Dim strNach As String = ""
        Dim memBeobachter As String = ""

        Dim values() As String
        Dim tmpBeobachter As String = Beobachter

        If Beobachter.Trim.Contains(" ") = True Then
            values = Beobachter.Trim.Split(" "c)
            If values.Count >= 2 Then
                strVor = String.Join(" ", values, 0, values.Length - 1).Trim
                strNach = values(values.Length - 1)
            End If
            If strVor.Trim <> "" Then
                tmpBeobachter = strNach.Trim & ", " & strVor.Trim
            Else
                tmpBeobachter = strNach.Trim
            End If
        End If

        tmpBeobachter = Application.NetObjects.Functions.OptimizeBeobachterName(tmpBeobachter.Trim)

        ' With a GUID given, it is returned when the observer is known; otherwise a new observer
        ' is created under that GUID. In this class the only caller passes an empty string, so
        ' only the lookup-by-name branch runs.
        If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) = False Then
            'GUID_Beobachter ist bereits gesetzt

            'Prüft, ob der Beobachter Vorhanden ist und lässt ihn überschreiben
            memBeobachter = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, GUID_Beobachter, eSprache.German).Trim

            If memBeobachter <> "" Then
                'Beobachter vorhanden => kann überschrieben werden
                Return GUID_Beobachter
            Else
                'Beobachter ist in dieser Installation nicht vorhanden.
                'Erstelle einen neuen Beobachter mit der GUID_Beobachter.
                B = New clsBeobachter(Application, GUID_Beobachter)
                B.Beobachter = tmpBeobachter
                B.Vorname = strVor
                B.Nachname = strNach

                ' The external key links the observer to the service's observer code.
                B.ExternalKey = "ornitho." & Code
                B.GUID_Import = GUID_Import

                If B.Store(False, False) = True Then
                    ' The cached observer data is cleared after a successful store so later
                    ' lookups by name or GUID find the new observer.
                    Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                    Return B.GUID_Beobachter
                End If
            End If
        Else
            'GUID_Beobachter ist NICHT gesetzt
            memBeobachter = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, tmpBeobachter.Trim)
            ' Looks up the observer by the reordered, normalised name first; a hit returns the
            ' standard-format GUID without touching the database.
            If memBeobachter.Trim <> "" Then
                'Beobachter vorhanden
                Return clsGlobalFunctions.FormatGUID_Std(memBeobachter)
            End If

            ' A second normalising pass and lookup before a new observer is created.
            tmpBeobachter = Application.NetObjects.Functions.OptimizeBeobachterName(tmpBeobachter.Trim)
            memBeobachter = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, tmpBeobachter.Trim)

            If memBeobachter.Trim <> "" Then
                'Beobachter vorhanden
                Return clsGlobalFunctions.FormatGUID_Std(memBeobachter)
            End If

            'Beobachter ist in dieser Installation nicht vorhanden. 
            B = New clsBeobachter(Application, tmpBeobachter.Trim, strVor, strNach)
            B.GUID_Import = GUID_Import
            B.ExternalKey = "ornitho." & Code

            ' A new observer gets the first and last names split above and the service code as
            ' external key. On failure the method falls through and returns an empty string, which
            ' the caller caches for that code.
            If B.Store(False, False) = True Then
                Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                Return B.GUID_Beobachter
            End If
        End If
        Return ""
    End Function


    Private Function IsDeletedBeobachtung(GUID_Daten As String) As Boolean
        ' Compared in FormatGUID_Std form, like ExistsBeobachtung.
        If _List_GUID_Deleted.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "Event"
    ''' <summary>
    ''' Runs during DoEvents while the import is busy. After confirmation it sets CancelQuestioned,
    ''' which the import checks after the fetch and before each record. It also flags the REST
    ''' client so a running fetch can stop.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?",
                           Application.Version.AppTitle,
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            WorkState = clsEnums.eImportState.CancelQuestioned
            REST.WorkCanceled = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Application must be non-null; every lazily created helper and every database call goes
    ''' through it.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub
End Class
