' Imports observations from the Werbeo REST platform into the local observation tables.
' StartImport checks the login data, portal and project, gets the number of observations to import
' and shows a progress form, then calls ImportData. ImportData loads the GUIDs of existing,
' trashed and deleted records, runs ImportBeobachtungen, and finally clears the group on newly
' imported rows that are alone in their group. ImportBeobachtungen downloads the observations and
' filters each one. It resolves the species, place name and observers through per-run caches, then
' either updates an existing clsBeobachtung or hands a new record to the shared clsMultiImport
' batch. A confirmed cancel on the progress form sets WorkState, which the loop checks before each
' observation, and results are reported through ImportStat, the CountNoImport counters and the
' events.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms

Public Class clsImport_REST_Werbeo
    ''' <summary>
    ''' Declared WithEvents so that _Progress_CancelClicked receives the form's cancel click. The
    ''' form only exists while an import runs with ShowProgress set, so every use first checks it
    ''' against Nothing.
    ''' </summary>
    Private WithEvents _Progress As frmProgress
    ''' <summary>
    ''' Backing field for the REST property. The client is created on first use and then reused by
    ''' every later call and every later run of this instance.
    ''' </summary>
    Private _REST As clsREST_Werbeo = Nothing
    ''' <summary>
    ''' Backing field for Mapping, created lazily with the current Application on first access.
    ''' </summary>
    Private _Mapping As clsMapping = Nothing
    ''' <summary>
    ''' Backing field for MultiImport. The one batch object collects all new observations of a run
    ''' and is flushed at the end of the run or on cancel.
    ''' </summary>
    Private _MultiImport As clsMultiImport = Nothing

    ''' <summary>
    ''' Species cache for one run. It maps either a Werbeo taxon id written as text, or a taxon
    ''' name, to a local ID_Art, and both kinds of key share this dictionary. Entries are added only
    ''' when a lookup succeeds, so an unresolved taxon is looked up again for each of its
    ''' observations.
    ''' </summary>
    Private _Mapping_Arten_Found As New Generic.Dictionary(Of String, Integer)
    ''' <summary>
    ''' Place-name cache keyed by the rounded coordinate string built in ImportBeobachtungen.
    ''' Observations at the same rounded point reuse one name instead of asking GetNameFromCoords
    ''' again.
    ''' </summary>
    Private _Mapping_Ortsbezeichnung As New Generic.Dictionary(Of String, String)
    ''' <summary>
    ''' Translation cache for GetTranslation, keyed as "fieldname.fieldvalue" in lower case. It also
    ''' stores empty answers, so a value with no German text costs only one web call per run.
    ''' </summary>
    Private _Mapping_Translations As New Generic.Dictionary(Of String, String)
    ''' <summary>
    ''' Category cache keyed by the trimmed, upper-cased Werbeo taxon group. It holds the mapped
    ''' ID_Kategorie, or 6 when the mapping gives no number.
    ''' </summary>
    Private _Mapping_Kategorien As New Generic.Dictionary(Of String, Integer)

    ''' <summary>
    ''' Backing field for Properties. It is replaced by the setter or created empty by the getter.
    ''' </summary>
    Private _Properties As clsImport_REST_Werbeo_Properties = Nothing
    ''' <summary>
    ''' Stored trimmed by the GUID_User setter and written into every new row given to MultiImport.
    ''' </summary>
    Private _GUID_User As String = ""
    ''' <summary>
    ''' Stored trimmed by the GUID_Import setter and stamped on new observers and on new rows given
    ''' to MultiImport.
    ''' </summary>
    Private _GUID_Import As String = ""

    ''' <summary>
    ''' Counts observations skipped for missing or unprojectable coordinates. It is reset at the
    ''' start of each StartImport.
    ''' </summary>
    Private _CountNoImport_NoCoords As Integer = 0
    ''' <summary>
    ''' Counts observations skipped because OnlyArten is set and no species could be resolved.
    ''' </summary>
    Private _CountNoImport_NoArt As Integer = 0
    ''' <summary>
    ''' Counts observations skipped because OnlyProtectedArten is set and the resolved species has
    ''' neither an FFH nor a BNatSchG entry.
    ''' </summary>
    Private _CountNoImport_NoProtectedArt As Integer = 0


    ''' <summary>
    ''' GUIDs of tblDaten as loaded once in ImportData. Records written during the run are not
    ''' added, so in-run repeats are caught by the local Daten list in ImportBeobachtungen instead.
    ''' </summary>
    Private _List_GUID_Daten As Generic.List(Of String) = Nothing
    ''' <summary>
    ''' GUID_Daten values of tblTrash. A GUID found here counts as existing, just as one in tblDaten
    ''' does.
    ''' </summary>
    Private _List_GUID_Trash As Generic.List(Of String) = Nothing
    ''' <summary>
    ''' GUID_DR values of tblDeletedRecords. A GUID found here is never imported again.
    ''' </summary>
    Private _List_GUID_Deleted As Generic.List(Of String) = Nothing

    Public Event WorkDone()
    Public Event WorkCanceled()
    Public Event ShowWaitBar(ByVal InfoText As String)
    Public Event CloseWaitBar()
    Public Event LogAction(ByVal Action As String)
    Public Event LogError(ByVal ErrMsg As String)
    ''' <summary>
    ''' When False, an observation whose GUID is already in tblDaten or tblTrash is logged and
    ''' skipped rather than updated through clsBeobachtung.
    ''' </summary>
    Public Property OverwriteData As Boolean = True 'Bestimmt, ob im Importkatalog enthaltene Daten überschrieben werden
    ''' <summary>
    ''' With False neither the wait bar event text nor the progress form is shown. _Progress then
    ''' stays Nothing, so there is no cancel button and the run cannot be canceled from here.
    ''' </summary>
    Public Property ShowProgress As Boolean = True
    ''' <summary>
    ''' Gates only the message boxes. The LogAction and LogError events are raised either way, so
    ''' unattended callers still receive every reason for a cancel.
    ''' </summary>
    Public Property ShowMessages As Boolean = True
    Public Property CancelRequested As Boolean = False

    ''' <summary>
    ''' Cleared at the start of each StartImport, so it only ever holds entries from the current
    ''' run.
    ''' </summary>
    Public ReadOnly Property ImportErrors As Generic.List(Of clsLogItem) = New Generic.List(Of clsLogItem)

    ''' <summary>
    ''' Tracks NumToWork and NumDone. ImportBeobachtungen calls WorkStep exactly once per
    ''' observation it finishes, whether the observation was stored or skipped.
    ''' </summary>
    Public ReadOnly Property ImportStat As clsImportStat = New clsImportStat

    Public Property Application As clsApplication
    ''' <summary>
    ''' NoImport means idle. ImportData sets InProgress, and the cancel handler sets
    ''' CancelQuestioned, which the import loop turns back into NoImport. StartImport refuses to run
    ''' unless the state is NoImport.
    ''' </summary>
    Public Property WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport

    Public Property Properties As clsImport_REST_Werbeo_Properties
        Get
            ' Lazily created, so callers can set single properties without assigning a properties
            ' object first.
            If _Properties Is Nothing Then _Properties = New clsImport_REST_Werbeo_Properties
            Return _Properties
        End Get
        Set(value As clsImport_REST_Werbeo_Properties)
            _Properties = value
        End Set
    End Property
    Private ReadOnly Property Mapping As clsMapping
        Get
            ' Built with whatever Application holds at first access. The constructor sets
            ' Application, so this is normally the instance's application.
            If _Mapping Is Nothing Then _Mapping = New clsMapping(Application)
            Return _Mapping
        End Get
    End Property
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
    Private ReadOnly Property MultiImport As clsMultiImport
        Get
            ' Created once per importer instance, so successive runs use the same batch object.
            If _MultiImport Is Nothing Then
                _MultiImport = New clsMultiImport(Application)
                ' The flush interval of 100 is set once on creation. Flush is also called
                ' explicitly after the loop and on cancel.
                _MultiImport.FlushIntervall_MultiInsert = 100
            End If
            Return _MultiImport
        End Get
    End Property
    Private ReadOnly Property REST As clsREST_Werbeo
        Get
            If _REST Is Nothing Then
                ' Created on first use with the instance's Application. StartImport first touches
                ' it through CheckLoginData.
                _REST = New clsREST_Werbeo(Application)
            End If
            Return _REST
        End Get
    End Property
    Public Property GUID_Import As String
        Get
            Return _GUID_Import
        End Get
        Set(value As String)
            ' The value is trimmed, so it must not be Nothing.
            _GUID_Import = value.Trim()
        End Set
    End Property
    Public Property GUID_User As String
        Get
            Return _GUID_User
        End Get
        Set(value As String)
            ' Trimmed like GUID_Import, so the value must not be Nothing either.
            _GUID_User = value.Trim()
        End Set
    End Property
    Public ReadOnly Property NumToWork As Integer
        Get
            ' Reads ImportStat directly. After StartImport this is the server count, capped by
            ' MaxImportItems, until the progress maximum is reset to the real download size.
            Return ImportStat.NumToWork
        End Get
    End Property
    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return ImportStat.NumDone
        End Get
    End Property

    ''' <summary>
    ''' Validates the setup and runs one complete import synchronously. Each failed check logs its
    ''' text through both log events, optionally shows it in a message box and returns Cancel before
    ''' any data is touched. Successful is returned once ImportData has returned, and that also
    ''' happens after a user cancel. Callers tell the two apart by the WorkDone or WorkCanceled
    ''' event.
    ''' </summary>
    Public Function StartImport() As clsEnums.eImportResult
        ' Placeholder only; it is replaced by the survey list from GetSurveys below.
        Dim Surveys As Generic.SortedList(Of String, clsREST_Werbeo_Survey) = New Generic.SortedList(Of String, clsREST_Werbeo_Survey)
        Dim FlagOK As Boolean = False

        ' Re-entry guard: a second call while a run is in progress or a cancel is pending returns
        ' Cancel at once.
        If WorkState <> clsEnums.eImportState.NoImport Then Return clsEnums.eImportResult.Cancel
        ' Without a database connection the run stops silently, with no log event and no message
        ' box.
        If Application.Database.OLEDBConnection Is Nothing Then Return clsEnums.eImportResult.Cancel
        ' The e-mail address is checked for content after trimming, and the trimmed value is also
        ' what is sent to the login call.
        If Properties.EMailAdresse.Trim() = "" Then
            RaiseEvent LogAction("Es ist keine E-Mail-Adresse festgelegt.")
            RaiseEvent LogError("Es ist keine E-Mail-Adresse festgelegt.")
            If ShowMessages Then MessageBox.Show("Es ist keine E-Mail-Adresse festgelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End If
        If Properties.Password.Trim() = "" Then
            RaiseEvent LogAction("Es ist kein Kennwort festgelegt.")
            RaiseEvent LogError("Es ist kein Kennwort festgelegt.")
            If ShowMessages Then MessageBox.Show("Es ist kein Kennwort festgelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End If
        ' The session token is stored in Properties because every later REST call uses it: the
        ' count, the download, the German SL key lookup and the translations. An empty token means
        ' the login was refused.
        Properties.SessionToken = REST.CheckLoginData(Properties.EMailAdresse.Trim(), Properties.Password.Trim())
        If Properties.SessionToken = "" Then
            RaiseEvent LogAction("Die angegebenen Login-Daten sind nicht korrekt.")
            RaiseEvent LogError("Die angegebenen Login-Daten sind nicht korrekt.")
            If ShowMessages Then MessageBox.Show("Die angegebenen Login-Daten sind nicht korrekt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End If
        ' An ID_Portal of 0 means no portal was chosen. The portal is needed both for the survey
        ' list and for every data request.
        If Properties.ID_Portal = 0 Then
            RaiseEvent LogAction("Es wurde kein Portal für den Import aus der Plattform Werbeo angegeben.")
            RaiseEvent LogError("Es wurde kein Portal für den Import aus der Plattform Werbeo angegeben.")
            If ShowMessages Then MessageBox.Show("Es wurde kein Portal für den Import aus der Plattform Werbeo angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End If
        ' An ID_Survey of 0 means no project was chosen. The project id is checked against the
        ' portal's survey list right below.
        If Properties.ID_Survey = 0 Then
            RaiseEvent LogAction("Es wurde kein Projekt für den Import aus der Plattform Werbeo angegeben.")
            RaiseEvent LogError("Es wurde kein Projekt für den Import aus der Plattform Werbeo angegeben.")
            If ShowMessages Then MessageBox.Show("Es wurde kein Projekt für den Import aus der Plattform Werbeo angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End If
        ' The portal's survey list is fetched only to validate ID_Survey. The download itself
        ' filters by portal and survey id.
        Surveys = REST.GetSurveys(Properties.ID_Portal)

        ' FlagOK becomes True only when a survey with the chosen id exists and is not flagged
        ' IsMultiBaseCSSurvey. For example, id 42 present with the flag False passes, while id 42
        ' with the flag True, or an id that is not in the list, leads to Cancel.
        For Each de In Surveys
            If Properties.ID_Survey = de.Value.id Then
                If Not de.Value.IsMultiBaseCSSurvey Then FlagOK = True
            End If
        Next
        If Not FlagOK Then
            RaiseEvent LogAction("Es wurde kein gültiges Projekt für den Import aus der Plattform Werbeo angegeben.")
            RaiseEvent LogError("Es wurde kein gültiges Projekt für den Import aus der Plattform Werbeo angegeben.")
            If ShowMessages Then MessageBox.Show("Es wurde kein gültiges Projekt für den Import aus der Plattform Werbeo angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End If
        If ShowProgress Then
            RaiseEvent ShowWaitBar("Anzahl der zu importierenden Elemente wird ermittelt... Bitte warten...")
            ' DoEvents lets the wait bar paint before the count request, which blocks the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()
        End If
        ' The per-run caches and counters are cleared here, so species, place names, translations
        ' and categories resolved in an earlier run are looked up again.
        ImportErrors.Clear()
        _Mapping_Ortsbezeichnung.Clear()
        _Mapping_Arten_Found.Clear()
        _Mapping_Translations.Clear()
        _Mapping_Kategorien.Clear()
        _CountNoImport_NoArt = 0
        _CountNoImport_NoCoords = 0
        _CountNoImport_NoProtectedArt = 0


        ' The count uses the same portal, survey, date range and ModifiedSince filters as the
        ' later download, so NumToWork matches what GetBeobachtungen should return.
        ImportStat.NumToWork = REST.GetBeobachtungen_Count(Properties.SessionToken.Trim(), Properties.ID_Portal, Properties.ID_Survey, Properties.StartDatum, Properties.EndDatum, Properties.ModifiedSince)
        ' NumDone starts at 0 because ImportStat lives as long as the importer and is not
        ' recreated per run.
        ImportStat.NumDone = 0


        ' A MaxImportItems of 0 or less means no limit. For example, a server count of 5000 with
        ' MaxImportItems 1000 gives NumToWork 1000 and the log text "5000" is replaced by "1000
        ' (auf 1000 begrenzt)".
        If ImportStat.NumToWork > Properties.MaxImportItems AndAlso Properties.MaxImportItems > 0 Then
            ImportStat.NumToWork = Properties.MaxImportItems
            RaiseEvent LogAction("Zu importierende Beobachtungen: " & CStr(ImportStat.NumToWork) & " (auf " & CStr(Properties.MaxImportItems) & " begrenzt)")
        Else
            RaiseEvent LogAction("Zu importierende Beobachtungen: " & CStr(ImportStat.NumToWork))
        End If

        ' Raised even when ShowProgress is False, so a listener has to tolerate a close without a
        ' matching show.
        RaiseEvent CloseWaitBar()

        ' When nothing is to be imported, no progress form is created and ImportData is not
        ' called, so WorkState stays NoImport.
        If ImportStat.NumToWork = 0 Then
            If ShowMessages Then MessageBox.Show("Es sind keine zu importierenden Daten auf dem Portal vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.NoImportData
        Else
            If ShowProgress Then
                ' The form's maximum starts at NumToWork. ImportBeobachtungen resets it to the
                ' number actually downloaded.
                _Progress = New frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = Application.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Beobachtungen werden abgefragt... Bitte warten..."
                    ' The form is shown modeless over the main window. DoEvents after Refresh lets
                    ' it appear before the long-running import starts.
                    .Show(Application.System.MainWindow)
                    .Refresh()
                End With
                System.Windows.Forms.Application.DoEvents()
            End If
            ' Runs the whole import on the calling thread. UI responsiveness and cancel clicks
            ' depend on the DoEvents calls inside the loop.
            Call ImportData()
            ' ImportData normally closes and clears _Progress already, so these lines only act if
            ' it left the form open.
            If _Progress IsNot Nothing Then _Progress.CloseProgress()
            If _Progress IsNot Nothing Then _Progress.Dispose()
            _Progress = Nothing
            Return clsEnums.eImportResult.Successful
        End If
    End Function
    ''' <summary>
    ''' Wraps ImportBeobachtungen. It loads the GUID snapshots needed by ExistsBeobachtung and
    ''' IsDeletedBeobachtung first, then dissolves one-member groups, and finally raises WorkDone
    ''' unless the loop was canceled.
    ''' </summary>
    Private Sub ImportData()
        Dim sSQL As String = ""

        ' Setting InProgress before the loop lets the cancel handler's state change be seen, and
        ' blocks a second StartImport.
        WorkState = clsEnums.eImportState.InProgress

        ' The three snapshots must be loaded before ImportBeobachtungen, because ExistsBeobachtung
        ' and IsDeletedBeobachtung call Contains on them and they start as Nothing.
        _List_GUID_Daten = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDaten", "GUID_Daten")
        _List_GUID_Trash = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblTrash", "GUID_Daten")
        _List_GUID_Deleted = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDeletedRecords", "GUID_DR")

        Call ImportBeobachtungen()

#Region "Gruppierung entfernen"
        ' For every row marked Flag_LastImport = 1, the inner query counts the tblDaten rows that
        ' share its GUID_Group, and rows whose count is exactly 1 get GUID_Group set to NULL. For
        ' example, a Werbeo sample with only one observation leaves a one-member group, which is
        ' removed, while two observations sharing a sample keep their group. Rows with GUID_Group
        ' NULL already count 0 and are not touched.
        sSQL = "UPDATE tblDaten SET GUID_Group=NULL WHERE GUID_Daten IN (SELECT B.GUID_Daten FROM (SELECT GUID_Daten, (SELECT COUNT(*) FROM tblDaten A WHERE A.GUID_Group=tblDaten.GUID_Group) AS Anzahl_Gruppe FROM tblDaten WHERE Flag_LastImport = 1) B WHERE B.Anzahl_Gruppe=1)"
        ' Executed on the open connection within the current transaction and command timeout. It
        ' also runs after a user cancel, because ImportBeobachtungen returns normally in that
        ' case.
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
#End Region

        ' After a cancel the loop has already set NoImport and raised WorkCanceled, so WorkDone is
        ' raised only for a run that went through to the end.
        If WorkState <> clsEnums.eImportState.NoImport Then
            WorkState = clsEnums.eImportState.NoImport
            If _Progress IsNot Nothing Then _Progress.CloseProgress()
            RaiseEvent WorkDone()
        End If
        If _Progress IsNot Nothing Then _Progress.CloseProgress()
        If _Progress IsNot Nothing Then _Progress.Dispose()
        _Progress = Nothing
    End Sub
    ''' <summary>
    ''' Downloads all observations in one request and processes them in order. Each one goes through
    ''' GUID, duplicate, deletion, existence and lock checks, then species, category, coordinate and
    ''' filter checks, and is finally written either as an update of an existing record or as a new
    ''' MultiImport row. Every exit from one iteration calls ImportStat.WorkStep once, except the
    ''' cancel exit.
    ''' </summary>
    Private Sub ImportBeobachtungen()
        Dim Beobachtungen As Generic.List(Of clsREST_Werbeo_Beobachtung)
        Dim Daten As Generic.List(Of String) = New Generic.List(Of String)
        Dim Art As clsArt
        Dim MIData As clsMultiImport_Beobachtung
        Dim Data As clsBeobachtung
        Dim GUID_Daten As String = ""
        Dim ID_Art As Integer = 0
        Dim Kategorie As BaseClasses.clsEnums.eKategorie = BaseClasses.clsEnums.eKategorie.Sonstiges
        Dim Taxon_Name As String = ""
        Dim Ortsbezeichnung As String = ""
        Dim Key As String = ""
        Dim _sID_Taxon_REST As Integer = 0
        Dim Long_Stamm As Double
        Dim Lat_Stamm As Double
        Dim _FlagOK As Boolean = False
        Dim _FlagOK2 As Boolean = False

        ' The form from StartImport is reused and only its text and counter are reset here. The
        ' REST client gets the same form, so it is in use while the download is running.
        If _Progress IsNot Nothing Then
            With _Progress
                .AllowCancel = True
                .Title = Application.Version.AppTitle
                .MinValue = 0
                .Value = 0
                .Increment = 1
                .InfoText = "Beobachtungen werden importiert... Bitte warten..."
                .Refresh()
            End With
            REST.Progress = _Progress
            System.Windows.Forms.Application.DoEvents()
        End If

        ' One clsArt object serves all lookups. Its ID_Art is read right after each successful
        ' ArtFromMappingID or ArtFromString call, before the next lookup overwrites it.
        Art = New clsArt(Application)

        RaiseEvent LogAction("Lade Beobachtungen vom Webservice")
        ' MaxImportItems is passed again, so the download size matches the capped count used for
        ' NumToWork.
        Beobachtungen = REST.GetBeobachtungen(Properties.SessionToken, Properties.ID_Portal, Properties.ID_Survey, Properties.StartDatum, Properties.EndDatum, Properties.ModifiedSince, Properties.MaxImportItems)
        RaiseEvent LogAction("Heruntergeladene Beobachtungen: " & CStr(Beobachtungen.Count()))
        ' The progress maximum follows the real list size, which can differ from the count that
        ' was requested earlier.
        If _Progress IsNot Nothing Then _Progress.MaxValue = Beobachtungen.Count()

        For Each ObsWerbeo In Beobachtungen
            ' The cancel flag is checked once per observation, before any work on it. Observations
            ' already handed to MultiImport are flushed, WorkCanceled is raised and the sub
            ' returns, and ImportData then skips WorkDone.
            If WorkState = clsEnums.eImportState.CancelQuestioned Then
                MultiImport.Flush()
                WorkState = clsEnums.eImportState.NoImport
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                RaiseEvent WorkCanceled()
                Exit Sub
            End If

            ' Keeps the latest modification date seen in this download by comparing Ticks. For
            ' example, with values of 10:00 and 12:00 on the same day, MaxModifiedSince ends at
            ' 12:00. Observations with no date leave it unchanged. The value is set for skipped
            ' observations too, because this runs before any filter.
            If ObsWerbeo.modificationDate IsNot Nothing Then
                If Properties.MaxModifiedSince Is Nothing Then
                    Properties.MaxModifiedSince = ObsWerbeo.modificationDate
                Else
                    If ObsWerbeo.modificationDate.Value.Ticks > Properties.MaxModifiedSince.Value.Ticks Then
                        Properties.MaxModifiedSince = ObsWerbeo.modificationDate
                    End If
                End If
            End If

            GUID_Daten = ObsWerbeo.guid
            ' The GUID is normalised with FormatGUID_Std, so the duplicate, deletion and existence
            ' checks all compare the same text form.
            GUID_Daten = FormatGUID_Std(GUID_Daten)
            If GUID_Empty(GUID_Daten) Then
                ImportStat.AddInformation("Beobachtung besitzt keine gültige GUID")

                ' WorkStep(False, False) counts the observation as done but not imported, which
                ' keeps the progress bar moving for skipped items.
                ImportStat.WorkStep(False, False)
                If _Progress IsNot Nothing Then
                    _Progress.Value = ImportStat.NumDone
                    System.Windows.Forms.Application.DoEvents()
                End If
                Continue For
            Else
                ' Daten holds every GUID seen in this run. A second observation with the same GUID
                ' is skipped even though the snapshots taken before the loop do not contain the
                ' first one.
                If Daten.Contains(GUID_Daten) Then
                    ImportStat.AddInformation("Beobachtung bereits verarbeitet: GUID_Daten: " & FormatGUID_Std(GUID_Daten))

                    ImportStat.WorkStep(False, False)
                    If _Progress IsNot Nothing Then
                        _Progress.Value = ImportStat.NumDone
                        System.Windows.Forms.Application.DoEvents()
                    End If
                    Continue For
                Else
                    ' The GUID is recorded before the deletion and existence checks, so a repeat
                    ' of a deleted or locked observation is reported as already processed.
                    Daten.Add(GUID_Daten)

                    ' Deleted records are checked before existing ones, so a GUID listed in
                    ' tblDeletedRecords is never imported again, whatever OverwriteData says.
                    If IsDeletedBeobachtung(GUID_Daten) Then
                        ImportStat.AddInformation("Beobachtung bereits gelöscht: GUID_Daten: " & FormatGUID_Std(GUID_Daten))

                        ImportStat.WorkStep(False, False)
                        If _Progress IsNot Nothing Then
                            _Progress.Value = ImportStat.NumDone
                            System.Windows.Forms.Application.DoEvents()
                        End If
                        Continue For
                    End If

                    ' An observation counts as existing when its GUID is in tblDaten or in
                    ' tblTrash. Existing records are only updated when OverwriteData is True and
                    ' no active lock entry exists.
                    If ExistsBeobachtung(GUID_Daten) Then
                        If Not OverwriteData Then
                            ImportStat.AddInformation("Beobachtung bereits vorhanden: GUID_Daten: " & FormatGUID_Std(GUID_Daten))

                            ImportStat.WorkStep(False, False)
                            If _Progress IsNot Nothing Then
                                _Progress.Value = ImportStat.NumDone
                                System.Windows.Forms.Application.DoEvents()
                            End If
                            Continue For
                        End If
                        ' Counts tblLockStatus rows for this GUID that have a positive ID_Locktype
                        ' and are not flagged deleted (a NULL flag counts as not deleted). Any
                        ' such row protects the existing record from being overwritten.
                        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                            ImportStat.AddInformation("Beobachtung im Änderungsschutz: GUID_Daten: " & FormatGUID_Std(GUID_Daten))

                            ImportStat.WorkStep(False, False)
                            If _Progress IsNot Nothing Then
                                _Progress.Value = ImportStat.NumDone
                                System.Windows.Forms.Application.DoEvents()
                            End If
                            Continue For
                        End If
                        ' _FlagOK records which write path to take later: True updates the
                        ' existing record through clsBeobachtung, and False adds a new row through
                        ' MultiImport.
                        _FlagOK = True
                    Else
                        _FlagOK = False
                    End If

                    ' _FlagOK2 collects every rejection reason. All checks below still run even
                    ' after a failure, so each applicable counter and message is recorded before
                    ' the single skip further down.
                    _FlagOK2 = True
                    ID_Art = 0

                    ' A blank taxon name rejects the observation, but the species lookups below
                    ' still run with the empty name.
                    If ObsWerbeo.taxon_name.Trim() = "" Then
                        ImportStat.AddInformation("Beobachtung besitzt keine Artangabe: " & FormatGUID_Std(GUID_Daten))
                        _FlagOK2 = False
                    End If
                    Taxon_Name = ObsWerbeo.taxon_name
                    Kategorie = BaseClasses.clsEnums.eKategorie.Sonstiges
                    ' The taxon group sets the starting category. It matters for ArtFromString and
                    ' for a dummy species, because once a species is found its own category
                    ' replaces it.
                    If ObsWerbeo.taxon_group.Trim() <> "" Then
                        If Not _Mapping_Kategorien.ContainsKey(ObsWerbeo.taxon_group.Trim().ToUpper()) Then
                            ' Interface mapping 1527 is asked for the group's ID_Kategorie only on
                            ' the first occurrence of each group in a run. The answer is cached
                            ' under the upper-cased group name.
                            Key = Mapping.Get_Value_From_InterfaceValue(1527, ObsWerbeo.taxon_group.Trim(), "ID_Kategorie")
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Key.Trim()) Then
                                _Mapping_Kategorien.Add(ObsWerbeo.taxon_group.Trim().ToUpper(), CInt(Key.Trim()))
                            Else
                                ' A mapping result that is not a number is cached as 6, so the
                                ' group is not looked up again during this run.
                                _Mapping_Kategorien.Add(ObsWerbeo.taxon_group.Trim().ToUpper(), 6)
                            End If
                        End If
                        If _Mapping_Kategorien.ContainsKey(ObsWerbeo.taxon_group.Trim().ToUpper()) Then
                            Kategorie = CType(_Mapping_Kategorien(ObsWerbeo.taxon_group.Trim().ToUpper()), BaseClasses.clsEnums.eKategorie)
                        End If
                    End If
                    ' Species resolution stops at the first hit in this order: the configured
                    ' ArtMapping by taxon id, the run cache by id, the run cache by name, the
                    ' German SL key from the platform, and finally a name match. For example, an
                    ' unmapped taxon resolved through its German SL key is cached by id, so its
                    ' later observations are resolved at the second step.
                    If Properties.ArtMapping.ContainsKey(ObsWerbeo.taxon_id) Then
                        ID_Art = Properties.ArtMapping(ObsWerbeo.taxon_id)
                    End If
                    If ID_Art = 0 Then
                        If _Mapping_Arten_Found.ContainsKey(ObsWerbeo.taxon_id.ToString()) Then
                            ID_Art = _Mapping_Arten_Found(ObsWerbeo.taxon_id.ToString())
                        End If
                    End If
                    If ID_Art = 0 Then
                        If _Mapping_Arten_Found.ContainsKey(ObsWerbeo.taxon_name) Then
                            ID_Art = _Mapping_Arten_Found(ObsWerbeo.taxon_name)
                        End If
                    End If
                    If ID_Art = 0 Then
                        ' Asks the platform for the taxon's German SL key. Only a positive key is
                        ' tried against the local species mapping for the GermanSL subsystem.
                        _sID_Taxon_REST = REST.GetExternalKeyGermanSL(Properties.SessionToken, Properties.ID_Portal, ObsWerbeo.taxon_id)
                        If _sID_Taxon_REST > 0 Then
                            If Art.ArtFromMappingID(_sID_Taxon_REST.ToString(), BaseClasses.clsEnums.eSubSystem.GermanSL) Then
                                ' The id key was confirmed absent at the cache check above, so
                                ' this Add cannot meet a duplicate key.
                                _Mapping_Arten_Found.Add(ObsWerbeo.taxon_id.ToString(), Art.ID_Art)
                                ID_Art = Art.ID_Art
                            End If
                        End If
                    End If
                    If ID_Art = 0 Then
                        ' The last attempt matches the taxon name within the category derived from
                        ' the taxon group. A hit is cached under the name, which was likewise
                        ' confirmed absent above.
                        If Art.ArtFromString(ObsWerbeo.taxon_name, Kategorie, False) Then
                            _Mapping_Arten_Found.Add(ObsWerbeo.taxon_name, Art.ID_Art)
                            ID_Art = Art.ID_Art
                        End If
                    End If
                    If ID_Art > 0 Then
                        ' Once a species is known, its own ID_Kategorie replaces the group-based
                        ' one, so the record gets the species' category and not the platform's
                        ' grouping.
                        Kategorie = CType(Application.NetObjects.ArtData.ArtData(ID_Art).ID_Kategorie, BaseClasses.clsEnums.eKategorie)
                    End If
                    ' With OnlyArten, an unresolved species rejects the observation. Without it,
                    ' the observation goes on and is stored with a dummy species built from the
                    ' taxon name.
                    If ID_Art = 0 AndAlso Properties.OnlyArten Then
                        _CountNoImport_NoArt = _CountNoImport_NoArt + 1
                        ImportStat.AddInformation("Beobachtung besitzt keine gültige Artzuordnung: Taxon-Name: " & ObsWerbeo.taxon_name & ": " & FormatGUID_Std(GUID_Daten))
                        _FlagOK2 = False
                    End If
                    If ID_Art > 0 AndAlso Properties.OnlyProtectedArten Then
                        ' Protected means at least one of FFH or BNatSchG is filled for the
                        ' species. With both blank and OnlyProtectedArten set, the observation is
                        ' counted and rejected without an ImportStat message.
                        If Application.NetObjects.ArtData.ArtData(ID_Art).FFH.Trim() = "" AndAlso Application.NetObjects.ArtData.ArtData(ID_Art).BNatSchG.Trim() = "" Then
                            _CountNoImport_NoProtectedArt = _CountNoImport_NoProtectedArt + 1
                            _FlagOK2 = False
                        End If
                    End If
                    If Properties.OnlyWithCoords Then
                        ' Only an exact 0/0 pair counts as missing coordinates. A point with only
                        ' one axis at 0 passes this check.
                        If ObsWerbeo.sample_locality_position_posCenterLongitude = 0 AndAlso ObsWerbeo.sample_locality_position_posCenterLatitude = 0 Then
                            _CountNoImport_NoCoords = _CountNoImport_NoCoords + 1

                            ImportStat.AddInformation("Beobachtung besitzt keine Koordinate: " & FormatGUID_Std(GUID_Daten))

                            _FlagOK2 = False
                        End If
                    End If
                    Long_Stamm = ObsWerbeo.sample_locality_position_posCenterLongitude
                    Lat_Stamm = ObsWerbeo.sample_locality_position_posCenterLatitude

                    ' Any EPSG code other than 4326 (WGS 84 longitude/latitude) is handed to
                    ' ProjectPoint with Long_Stamm and Lat_Stamm. The point is stored under 4326
                    ' further down. A failed projection is counted as a missing coordinate.
                    If Not ObsWerbeo.sample_locality_position_epsg = 4326 Then
                        If Not Application.NetObjects.Projection.ProjectPoint(Long_Stamm, Lat_Stamm, ObsWerbeo.sample_locality_position_epsg, 4326) Then
                            _CountNoImport_NoCoords = _CountNoImport_NoCoords + 1

                            ImportStat.AddInformation("Koordinate kann nicht verarbeitet werden: " & FormatGUID_Std(GUID_Daten))

                            _FlagOK2 = False
                        End If
                    End If

                    ' This is the single exit for every rejection gathered above. The observation
                    ' is counted as done but not imported.
                    If Not _FlagOK2 Then
                        ImportStat.WorkStep(False, False)
                        If _Progress IsNot Nothing Then
                            _Progress.Value = ImportStat.NumDone
                            System.Windows.Forms.Application.DoEvents()
                        End If
                        Continue For
                    End If
                    '------------------------------- Beobachtungsname ermitteln ------------------------------
                    Ortsbezeichnung = ObsWerbeo.sample_locality_locality.Trim()
                    ' The key rounds both axes to five decimals and joins them with a dash. For
                    ' example, 12.3456789 and 51.234 become "12.34568-51.23400", and under a
                    ' culture that uses a decimal comma, such as German, "12,34568-51,23400".
                    Key = (Math.Round(Long_Stamm, 5).ToString("0.00000") & "-" & Math.Round(Lat_Stamm, 5).ToString("0.00000"))
                    ' The platform's locality text is used when it is given. Otherwise the cache,
                    ' and after that GetNameFromCoords, supply a name for the rounded point.
                    If Ortsbezeichnung.Trim() = "" Then
                        If Me._Mapping_Ortsbezeichnung.ContainsKey(Key) Then
                            Ortsbezeichnung = Me._Mapping_Ortsbezeichnung(Key)
                        Else
                            Ortsbezeichnung = Application.NetObjects.Functions.GetNameFromCoords(Application, Long_Stamm, Lat_Stamm, False)
                        End If
                    End If
                    ' Any non-empty name, including one taken from the platform, is cached for its
                    ' point. A later observation at the same point without its own locality then
                    ' reuses it.
                    If Ortsbezeichnung.Trim() <> "" AndAlso Not Me._Mapping_Ortsbezeichnung.ContainsKey(Key) Then
                        Me._Mapping_Ortsbezeichnung.Add(Key, Ortsbezeichnung.Trim())
                    End If

                    ' _FlagOK2 is always True here, because rejected observations have already
                    ' left the iteration.
                    If _FlagOK2 Then
                        If _FlagOK Then
                            ' Update path: the existing record is loaded by its GUID and
                            ' overwritten field by field with the platform values.
                            Data = New clsBeobachtung(Application, GUID_Daten)
                            ' The record's details are deleted before new user details are added
                            ' below, so details written by an earlier import of this observation
                            ' are not kept.
                            Data.Details.Delete()
                            With Data
                                ' Flag_LastImport marks the row for the group clean-up in
                                ' ImportData.
                                .Flag_LastImport = True
                                .GUID_Herkunft = Properties.GUID_Herkunft
                                ' Recorder, determiner and validator are each set only when the
                                ' platform id is non-zero. Otherwise the record keeps its current
                                ' value.
                                If Not ObsWerbeo.sample_recorder_id = 0 Then
                                    .GUID_Beobachter = GetGUIDBeobachter(ObsWerbeo.sample_recorder_firstName, ObsWerbeo.sample_recorder_lastName, ObsWerbeo.sample_recorder_guid)
                                End If
                                If Not ObsWerbeo.determiner_id = 0 Then
                                    .GUID_Bestimmer = GetGUIDBeobachter(ObsWerbeo.determiner_firstName, ObsWerbeo.determiner_lastName, ObsWerbeo.determiner_guid)
                                End If
                                If Not ObsWerbeo.validation_validator_id = 0 Then
                                    .GUID_GeprueftVon = GetGUIDBeobachter(ObsWerbeo.validation_validator_firstName, ObsWerbeo.validation_validator_lastName, ObsWerbeo.validation_validator_guid)
                                End If
                                If ObsWerbeo.observers.Trim <> "" Then .Zusatz_WeitereBeobachter = ObsWerbeo.observers.Trim
                                ' The sample GUID becomes the group only when it differs from the
                                ' observation's own GUID. Observations from one sample therefore
                                ' share a group, which ImportData drops again if it ends up with
                                ' one member.
                                If Not GUID_Equal(ObsWerbeo.sample_guid, GUID_Daten) Then .GUID_Group = ObsWerbeo.sample_guid
                                .ReferenzNr = ObsWerbeo.externalKey
                                ' The point is always written in EPSG 4326 with the most precise
                                ' tolerance. A positive blur value below may replace ID_Toleranz
                                ' afterwards.
                                .SetNewFundpunkt(Long_Stamm, Lat_Stamm, 4326, BaseClasses.clsEnums.eToleranz.Metergenau)
                                .Ortsbezeichnung = Ortsbezeichnung

                                ' Add_Bemerkung muss hier doppelt gemoppelt werden, bitte nicht bereinigen
                                If ObsWerbeo.comment.Trim <> "" Then .Add_Bemerkung(ObsWerbeo.comment.Trim)
                                ' The determination comment and the location comment are appended
                                ' as separate remarks after the general comment.
                                If ObsWerbeo.determinationComment.Trim <> "" Then .Add_Bemerkung(ObsWerbeo.determinationComment.Trim)
                                If ObsWerbeo.sample_locality_locationComment.Trim <> "" Then .Add_Bemerkung(ObsWerbeo.sample_locality_locationComment.Trim)

                                ' Both sides are lower-cased, so the match ignores case. DAY and
                                ' DAYS keep a full date, while the other known types clear Datum
                                ' and keep only Monat and Jahr, or Jahr alone.
                                Select Case ObsWerbeo.sample_date_type.Trim.ToLower
                                    Case "DAY".ToLower, "DAYS".ToLower
                                        If ObsWerbeo.sample_date_from IsNot Nothing Then .Datum = ObsWerbeo.sample_date_from
                                    Case "MONTH_IN_YEAR".ToLower
                                        If ObsWerbeo.sample_date_from IsNot Nothing Then
                                            .Datum = Nothing
                                            .Monat = ObsWerbeo.sample_date_from.Value.Month
                                            .Jahr = ObsWerbeo.sample_date_from.Value.Year
                                        End If
                                    Case "YEAR".ToLower
                                        If ObsWerbeo.sample_date_from IsNot Nothing Then
                                            .Datum = Nothing
                                            .Jahr = ObsWerbeo.sample_date_from.Value.Year
                                        End If
                                    ' FROM_YEAR keeps the start year as Jahr and records an "ab"
                                    ' text, either as a user detail or as a remark, depending on
                                    ' WriteDataToUserFields.
                                    Case "FROM_YEAR".ToLower
                                        If ObsWerbeo.sample_date_from IsNot Nothing Then
                                            .Datum = Nothing
                                            .Jahr = ObsWerbeo.sample_date_from.Value.Year
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: Jahresangabe", "ab " & CStr(ObsWerbeo.sample_date_from.Value.Year))
                                            Else
                                                .Add_Bemerkung("Werbeo: Jahresangabe: ab " & CStr(ObsWerbeo.sample_date_from.Value.Year))
                                            End If
                                        End If
                                    ' TO_YEAR reads sample_date_to and not sample_date_from. The
                                    ' end year becomes Jahr and a "bis" text is recorded.
                                    Case "TO_YEAR".ToLower
                                        If ObsWerbeo.sample_date_to IsNot Nothing Then
                                            .Datum = Nothing
                                            .Jahr = ObsWerbeo.sample_date_to.Value.Year
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: Jahresangabe", "bis " & CStr(ObsWerbeo.sample_date_to.Value.Year))

                                            Else
                                                .Add_Bemerkung("Werbeo: Jahresangabe: bis " & CStr(ObsWerbeo.sample_date_to.Value.Year))

                                            End If
                                        End If
                                    ' YEARS stores the end year as Jahr and records the whole
                                    ' range as text. For example, from 2010 to 2015 gives Jahr
                                    ' 2015 and "2010 bis 2015".
                                    Case "YEARS".ToLower
                                        If ObsWerbeo.sample_date_to IsNot Nothing Then
                                            .Datum = Nothing
                                            .Jahr = ObsWerbeo.sample_date_to.Value.Year
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: Jahresangabe", CStr(ObsWerbeo.sample_date_from.Value.Year) & " bis " & CStr(ObsWerbeo.sample_date_to.Value.Year))

                                            Else
                                                .Add_Bemerkung("Werbeo: Jahresangabe: " & CStr(ObsWerbeo.sample_date_from.Value.Year) & " bis " & CStr(ObsWerbeo.sample_date_to.Value.Year))

                                            End If
                                        End If
                                    ' Any other date type leaves the date fields as they are and
                                    ' only records the raw type text.
                                    Case Else
                                        If Properties.WriteDataToUserFields Then
                                            .Add_UserDetail("Werbeo: Datumsangabe", ObsWerbeo.sample_date_type.Trim)
                                        Else
                                            .Add_Bemerkung("Werbeo: Datumsangabe: " & ObsWerbeo.sample_date_type.Trim)
                                        End If
                                End Select
                                ' A resolved species sets ID_Art together with its own
                                ' ID_Kategorie. Otherwise a dummy species is added from the taxon
                                ' name under the category from the taxon group.
                                If ID_Art > 0 Then
                                    .ID_Art = ID_Art
                                    .ID_Kategorie = Application.NetObjects.ArtData.ArtData(ID_Art).ID_Kategorie
                                Else
                                    .Add_DummyArt(Kategorie, ObsWerbeo.taxon_name.Trim())
                                End If
                                ' Only "ONE" becomes a numeric count. Every other amount value is
                                ' stored as its German text from the platform.
                                If ObsWerbeo.amount.Trim <> "" Then

                                    '| "ONE" ==  | "HUNDRED" ==
                                    '| "TEN" ==  | "THOUSAND" ==
                                    '| "ONE_TO_FIVE" ==   | "TWENTYFIVE_TO_FIFTY" ==
                                    '| "SIX_TO_TWENTYFIVE" ==  | "MORE_THAN_FIFTY" ==
                                    '| "TWENTYSIX_TO_FIFTY" ==  | "MORE_THAN_HUNDRED" ==
                                    '| "MORE_THAN_THOUSAND" ==  | "MORE_THAN_TENTHOUSAND" ==
                                    '| "FLOWERING_PATCH" ==  | "COLONY" ==

                                    Select Case ObsWerbeo.amount.Trim.ToLower
                                        Case "ONE".ToLower
                                            .AnzahlMin = 1
                                            .GenauigkeitAnzahl = 256
                                        Case Else
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: Anzahl", GetTranslation("Amount", ObsWerbeo.amount.Trim))
                                            Else
                                                .Add_Bemerkung("Werbeo: Anzahl: " & GetTranslation("Amount", ObsWerbeo.amount.Trim))
                                            End If
                                    End Select
                                End If
                                ' The quantity classes become a count range. For example,
                                ' SIX_TO_TWENTYFIVE gives AnzahlMin 6 and AnzahlMax 25 with
                                ' GenauigkeitAnzahl 319, while the MORE_THAN classes set only a
                                ' minimum with 257. This runs after amount, so a known class
                                ' replaces the count set by "ONE".
                                If ObsWerbeo.quantity.Trim <> "" Then

                                    '| "ONE_TO_FIVE" ==   | "TWENTYFIVE_TO_FIFTY" ==
                                    '| "SIX_TO_TWENTYFIVE" ==  | "MORE_THAN_FIFTY" ==
                                    '| "TWENTYSIX_TO_FIFTY" ==  | "MORE_THAN_HUNDRED" ==
                                    '| "MORE_THAN_THOUSAND" ==  | "MORE_THAN_TENTHOUSAND" ==

                                    Select Case ObsWerbeo.quantity.Trim.ToLower
                                        Case "ONE_TO_FIVE".ToLower
                                            .AnzahlMin = 1
                                            .AnzahlMax = 5
                                            .GenauigkeitAnzahl = 319
                                        Case "SIX_TO_TWENTYFIVE".ToLower
                                            .AnzahlMin = 6
                                            .AnzahlMax = 25
                                            .GenauigkeitAnzahl = 319
                                        Case "TWENTYSIX_TO_FIFTY".ToLower
                                            .AnzahlMin = 26
                                            .AnzahlMax = 50
                                            .GenauigkeitAnzahl = 319
                                        ' MORE_THAN_FIFTY stores 50 as the minimum, the same
                                        ' number that ends the TWENTYSIX_TO_FIFTY class.
                                        Case "MORE_THAN_FIFTY".ToLower
                                            .AnzahlMin = 50
                                            .AnzahlMax = Nothing
                                            .GenauigkeitAnzahl = 257
                                        Case "MORE_THAN_HUNDRED".ToLower
                                            .AnzahlMin = 100
                                            .AnzahlMax = Nothing
                                            .GenauigkeitAnzahl = 257
                                        Case "MORE_THAN_THOUSAND".ToLower
                                            .AnzahlMin = 1000
                                            .AnzahlMax = Nothing
                                            .GenauigkeitAnzahl = 257
                                        Case "MORE_THAN_TENTHOUSAND".ToLower
                                            .AnzahlMin = 10000
                                            .AnzahlMax = Nothing
                                            .GenauigkeitAnzahl = 257
                                        Case Else
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: Anzahl (Klassen)", GetTranslation("Quantity", ObsWerbeo.quantity.Trim))
                                            Else
                                                .Add_Bemerkung("Werbeo: Anzahl (Klassen): " & GetTranslation("Quantity", ObsWerbeo.quantity.Trim))
                                            End If
                                    End Select
                                End If
                                ' A numeric amount runs last and replaces the count from amount or
                                ' quantity, but leaves GenauigkeitAnzahl alone. For example,
                                ' quantity SIX_TO_TWENTYFIVE with numericAmount "12" ends as
                                ' AnzahlMin 12, no maximum, and accuracy 319 unless
                                ' numericAmountAccuracy changes it.
                                If ObsWerbeo.numericAmount.Trim <> "" Then
                                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(ObsWerbeo.numericAmount.Trim) Then
                                        .AnzahlMin = CInt(ObsWerbeo.numericAmount.Trim)
                                        .AnzahlMax = Nothing
                                    Else
                                        If Properties.WriteDataToUserFields Then
                                            .Add_UserDetail("Werbeo: Anzahl (numerisch)", ObsWerbeo.numericAmount.Trim)
                                        Else
                                            .Add_Bemerkung("Werbeo: Anzahl (numerisch): " & ObsWerbeo.numericAmount.Trim)
                                        End If
                                    End If
                                End If
                                ' The accuracy is applied only when some count was set. With
                                ' AnzahlMin at 0 or below, the accuracy value is dropped without
                                ' any text.
                                If ObsWerbeo.numericAmountAccuracy.Trim <> "" Then
                                    If .AnzahlMin > 0 Then
                                        Select Case ObsWerbeo.numericAmountAccuracy.Trim.ToLower
                                            Case "COUNTED".ToLower
                                                .GenauigkeitAnzahl = 256
                                            Case "MORETHAN".ToLower
                                                .GenauigkeitAnzahl = 257
                                            Case "APPROXIMATE".ToLower
                                                .GenauigkeitAnzahl = 258
                                            Case Else
                                                If Properties.WriteDataToUserFields Then
                                                    .Add_UserDetail("Werbeo: Genauigkeit der Anzahl", GetTranslation("NumericAmountAccuracy", ObsWerbeo.numericAmountAccuracy.Trim))
                                                Else
                                                    .Add_Bemerkung("Werbeo: Genauigkeit der Anzahl: " & GetTranslation("NumericAmountAccuracy", ObsWerbeo.numericAmountAccuracy.Trim))
                                                End If

                                        End Select
                                    End If
                                End If
                                ' The four known values map to fixed reproduction ids. Any other
                                ' value is kept as its German text.
                                If ObsWerbeo.reproduction.Trim <> "" Then
                                    Select Case ObsWerbeo.reproduction.Trim.ToLower
                                        Case "SURE".ToLower
                                            .ID_Reproduktion = 4
                                        Case "PLAUSIBLE".ToLower
                                            .ID_Reproduktion = 3
                                        Case "UNLIKELY".ToLower
                                            .ID_Reproduktion = 2
                                        Case "UNKNOWN".ToLower
                                            .ID_Reproduktion = 9
                                        Case Else
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: Reproduktion", GetTranslation("Reproduction", ObsWerbeo.reproduction.Trim))
                                            Else
                                                .Add_Bemerkung("Werbeo: Reproduktion: " & GetTranslation("Reproduction", ObsWerbeo.reproduction.Trim))
                                            End If
                                    End Select
                                End If
                                ' The life stage has no structured field here, so its German text
                                ' is always recorded.
                                If ObsWerbeo.lifeStage.Trim <> "" Then
                                    If Properties.WriteDataToUserFields Then
                                        .Add_UserDetail("Werbeo: Lebensphase", GetTranslation("LifeStage", ObsWerbeo.lifeStage.Trim))
                                    Else
                                        .Add_Bemerkung("Werbeo: Lebensphase: " & GetTranslation("LifeStage", ObsWerbeo.lifeStage.Trim))
                                    End If

                                End If
                                ' On this update path the covered area is recorded only as text,
                                ' with the m² labels written here. The new-record path stores the
                                ' same classes as count ranges instead.
                                If ObsWerbeo.coveredArea.Trim <> "" Then

                                    '| "LESS_ONE"  ==  | "MORE_THAN_HUNDRED"  ==
                                    '| "ONE_TO_FIVE"  ==  | "MORE_THAN_THOUSAND"  ==
                                    '| "SIX_TO_TWENTYFIVE"  ==  | "MORE_THAN_TENTHOUSAND"  ==
                                    '| "TWENTYSIX_TO_FIFTY"  ==  | "SQUARE_METRE_SAMPLE"  ==
                                    '| "MORE_THAN_FIFTY"  ==

                                    Select Case ObsWerbeo.coveredArea.Trim.ToUpper
                                        Case "LESS_ONE".ToUpper
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: bedeckte Fläche", "< 1 m²")
                                            Else
                                                .Add_Bemerkung("Werbeo: bedeckte Fläche: < 1 m²")
                                            End If
                                        Case "ONE_TO_FIVE".ToUpper
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: bedeckte Fläche", "1 - 5 m²")
                                            Else
                                                .Add_Bemerkung("Werbeo: bedeckte Fläche: 1 - 5 m²")
                                            End If
                                        Case "SIX_TO_TWENTYFIVE".ToUpper
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: bedeckte Fläche", "6 - 25 m²")
                                            Else
                                                .Add_Bemerkung("Werbeo: bedeckte Fläche: 6 - 25 m²")
                                            End If
                                        Case "TWENTYSIX_TO_FIFTY".ToUpper
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: bedeckte Fläche", "26 - 50 m²")
                                            Else
                                                .Add_Bemerkung("Werbeo: bedeckte Fläche: 26 - 50 m²")
                                            End If
                                        Case "MORE_THAN_FIFTY".ToUpper
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: bedeckte Fläche", "> 50 m²")
                                            Else
                                                .Add_Bemerkung("Werbeo: bedeckte Fläche: > 50 m²")
                                            End If
                                        Case "MORE_THAN_HUNDRED".ToUpper
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: bedeckte Fläche", "> 100 m²")
                                            Else
                                                .Add_Bemerkung("Werbeo: bedeckte Fläche: > 100 m²")
                                            End If
                                        Case "MORE_THAN_THOUSAND".ToUpper
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: bedeckte Fläche", "> 1000 m²")
                                            Else
                                                .Add_Bemerkung("Werbeo: bedeckte Fläche: > 1000 m²")
                                            End If
                                        Case "MORE_THAN_TENTHOUSAND".ToUpper
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: bedeckte Fläche", "> 10000 m²")
                                            Else
                                                .Add_Bemerkung("Werbeo: bedeckte Fläche: > 10000 m²")
                                            End If
                                        Case Else
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: bedeckte Fläche", GetTranslation("Area", ObsWerbeo.coveredArea.Trim))
                                            Else
                                                .Add_Bemerkung("Werbeo: bedeckte Fläche: " & GetTranslation("Area", ObsWerbeo.coveredArea.Trim))
                                            End If
                                    End Select
                                End If
                                If ObsWerbeo.makropter.Trim <> "" Then
                                    If Properties.WriteDataToUserFields Then
                                        .Add_UserDetail("Werbeo: Makropter", GetTranslation("Makropter", ObsWerbeo.makropter.Trim))
                                    Else
                                        .Add_Bemerkung("Werbeo: Makropter: " & GetTranslation("Makropter", ObsWerbeo.makropter.Trim))
                                    End If
                                End If
                                If ObsWerbeo.bloomingSprouts.Trim <> "" Then
                                    If Properties.WriteDataToUserFields Then
                                        .Add_UserDetail("Werbeo: fertile Sprosse", GetTranslation("BloomingSprouts", ObsWerbeo.bloomingSprouts.Trim))
                                    Else
                                        .Add_Bemerkung("Werbeo: fertile Sprosse: " & GetTranslation("BloomingSprouts", ObsWerbeo.bloomingSprouts.Trim))
                                    End If
                                End If
                                If ObsWerbeo.settlementStatus.Trim <> "" Then
                                    If Properties.WriteDataToUserFields Then
                                        .Add_UserDetail("Werbeo: Besiedlungsstatus", GetTranslation("SettlementStatus", ObsWerbeo.settlementStatus.Trim))
                                    Else
                                        .Add_Bemerkung("Werbeo: Besiedlungsstatus: " & GetTranslation("SettlementStatus", ObsWerbeo.settlementStatus.Trim))
                                    End If
                                End If
                                ' ANGESALBT and ANGESALBT_KULTIVIERT set Allochthonie. Other
                                ' values are kept as their German text.
                                If ObsWerbeo.settlementStatusFukarek.Trim <> "" Then
                                    Select Case ObsWerbeo.settlementStatusFukarek.Trim.ToLower
                                        Case "ANGESALBT_KULTIVIERT".ToLower, "ANGESALBT".ToLower
                                            .Allochthonie = True
                                        Case Else
                                            If Properties.WriteDataToUserFields Then
                                                .Add_UserDetail("Werbeo: Besiedlungsstatus (Fukarek)", GetTranslation("SettlementStatusFukarek", ObsWerbeo.settlementStatusFukarek.Trim))
                                            Else
                                                .Add_Bemerkung("Werbeo: Besiedlungsstatus (Fukarek): " & GetTranslation("SettlementStatusFukarek", ObsWerbeo.settlementStatusFukarek.Trim))
                                            End If
                                    End Select
                                End If
                                If ObsWerbeo.vitality.Trim <> "" Then
                                    If Properties.WriteDataToUserFields Then
                                        .Add_UserDetail("Werbeo: Vitalität", GetTranslation("Vitality", ObsWerbeo.vitality.Trim))
                                    Else
                                        .Add_Bemerkung("Werbeo: Vitalität: " & GetTranslation("Vitality", ObsWerbeo.vitality.Trim))
                                    End If
                                End If
                                If ObsWerbeo.sample_survey_name.Trim <> "" Then
                                    If Properties.WriteDataToUserFields Then
                                        .Add_UserDetail("Werbeo: Projekt", ObsWerbeo.sample_survey_name.Trim)
                                    Else
                                        .Add_Bemerkung("Werbeo: Projekt: " & ObsWerbeo.sample_survey_name.Trim)
                                    End If
                                End If

                                ' The blur distance is mapped to a tolerance id through descending
                                ' thresholds. For example, a blur of 3000 is above 2750, which
                                ' gives ID_Toleranz 6, and a blur of exactly 100 falls through to
                                ' 1. A blur of 0 or less leaves ID_Toleranz as the find point set
                                ' it.
                                If ObsWerbeo.sample_locality_blur > 0 Then
                                    If ObsWerbeo.sample_locality_blur > 11000 Then
                                        .ID_Toleranz = 9
                                    ElseIf ObsWerbeo.sample_locality_blur > 5500 Then
                                        .ID_Toleranz = 8
                                    ElseIf ObsWerbeo.sample_locality_blur > 2750 Then
                                        .ID_Toleranz = 6
                                    ElseIf ObsWerbeo.sample_locality_blur > 1375 Then
                                        .ID_Toleranz = 5
                                    ElseIf ObsWerbeo.sample_locality_blur > 1000 Then
                                        .ID_Toleranz = 4
                                    ElseIf ObsWerbeo.sample_locality_blur > 500 Then
                                        .ID_Toleranz = 3
                                    ElseIf ObsWerbeo.sample_locality_blur > 100 Then
                                        .ID_Toleranz = 2
                                    Else
                                        .ID_Toleranz = 1
                                    End If
                                Else
                                    'Das Feld darf nicht verändert werden... REST-API liefert immer einen Fuzzy-Wert von 10km zurück, auch wenn auf der Plattform der Fuzzy-Wert leer ist
                                End If

                                ' A record with no quality yet gets 5 first. A recognised
                                ' validation status then replaces it, while an unrecognised status
                                ' keeps the existing or default value.
                                If .ID_Qualitaet = 0 Then .ID_Qualitaet = 5
                                ' The status is upper-cased on both sides, so the match ignores
                                ' case.
                                Select Case ObsWerbeo.validation_status.Trim.ToUpper
                                    Case "VALID".ToUpper
                                        .ID_Qualitaet = 2
                                    Case "PROBABLE".ToUpper
                                        .ID_Qualitaet = 4
                                    Case "UNKNOWN".ToUpper
                                        .ID_Qualitaet = 1
                                    Case "IMPROBALE".ToUpper
                                        .ID_Qualitaet = 1
                                    Case "INVALID".ToUpper
                                        .ID_Qualitaet = 3
                                End Select

                                If ObsWerbeo.validation_validationTime IsNot Nothing Then
                                    .Datum_GeprueftAm = ObsWerbeo.validation_validationTime
                                End If
                                ' The validation comment is assigned even when it is empty, so it
                                ' replaces any earlier text on the record.
                                .Geprueft_Info = ObsWerbeo.validation_comment

                                ' Store(True) writes the record at once. Success counts as
                                ' imported and failure as done but not imported, and in both cases
                                ' the progress bar moves on.
                                If .Store(True) Then
                                    ImportStat.WorkStep(True, False)

                                    If _Progress IsNot Nothing Then
                                        _Progress.Value = ImportStat.NumDone
                                        System.Windows.Forms.Application.DoEvents()
                                    End If
                                Else
                                    ImportStat.WorkStep(False, False)
                                    If _Progress IsNot Nothing Then
                                        _Progress.Value = ImportStat.NumDone
                                        System.Windows.Forms.Application.DoEvents()
                                    End If

                                End If

                            End With

                        Else
                            ' New-record path: the row is built in memory and handed to the shared
                            ' MultiImport batch, which is flushed after the loop.
                            MIData = New clsMultiImport_Beobachtung(Application, GUID_Daten)
                            With MIData
                                .Flag_LastImport = True
                                ' New rows carry the importing user and the import GUID. The
                                ' update path does not set these.
                                .GUID_User = _GUID_User
                                .GUID_Import = _GUID_Import
                                ' Every new row gets this fixed database-origin GUID. Existing
                                ' records keep theirs.
                                .GUID_Datenbankherkunft = "{95B11436-1F37-404B-B34E-C1CA6C30F7C3}"
                                .GUID_Herkunft = Properties.GUID_Herkunft
                                If Not ObsWerbeo.sample_recorder_id = 0 Then
                                    .GUID_Beobachter = GetGUIDBeobachter(ObsWerbeo.sample_recorder_firstName, ObsWerbeo.sample_recorder_lastName, ObsWerbeo.sample_recorder_guid)
                                End If
                                If Not ObsWerbeo.determiner_id = 0 Then
                                    .GUID_Bestimmer = GetGUIDBeobachter(ObsWerbeo.determiner_firstName, ObsWerbeo.determiner_lastName, ObsWerbeo.determiner_guid)
                                End If
                                If Not ObsWerbeo.validation_validator_id = 0 Then
                                    .GUID_GeprueftVon = GetGUIDBeobachter(ObsWerbeo.validation_validator_firstName, ObsWerbeo.validation_validator_lastName, ObsWerbeo.validation_validator_guid)
                                End If
                                ' The additional observers go into .Zusatz.WeitereBeobachter here,
                                ' where the clsBeobachtung path uses Zusatz_WeitereBeobachter.
                                If ObsWerbeo.observers.Trim <> "" Then .Zusatz.WeitereBeobachter = ObsWerbeo.observers.Trim
                                If Not GUID_Equal(ObsWerbeo.sample_guid, GUID_Daten) Then .GUID_Group = ObsWerbeo.sample_guid
                                .ReferenzNr = ObsWerbeo.externalKey
                                .SetNewFundpunkt(Long_Stamm, Lat_Stamm, 4326, BaseClasses.clsEnums.eToleranz.Metergenau)
                                .Ortsbezeichnung = Ortsbezeichnung
                                ' Add_Bemerkung muss hier doppelt gemoppelt werden, bitte nicht bereinigen
                                If ObsWerbeo.comment.Trim <> "" Then .Add_Bemerkung(ObsWerbeo.comment.Trim, "")
                                ' Remarks on this path take a second, empty argument. Otherwise
                                ' the order matches the update path.
                                If ObsWerbeo.determinationComment.Trim <> "" Then .Add_Bemerkung(ObsWerbeo.determinationComment.Trim, "")
                                If ObsWerbeo.sample_locality_locationComment.Trim <> "" Then .Add_Bemerkung(ObsWerbeo.sample_locality_locationComment.Trim, "")

                                Select Case ObsWerbeo.sample_date_type.Trim.ToLower
                                    Case "DAY".ToLower, "DAYS".ToLower
                                        If ObsWerbeo.sample_date_from IsNot Nothing Then .Datum = ObsWerbeo.sample_date_from
                                    Case "MONTH_IN_YEAR".ToLower
                                        If ObsWerbeo.sample_date_from IsNot Nothing Then
                                            .Datum = Nothing
                                            .Monat = ObsWerbeo.sample_date_from.Value.Month
                                            .Jahr = ObsWerbeo.sample_date_from.Value.Year
                                        End If
                                    Case "YEAR".ToLower
                                        If ObsWerbeo.sample_date_from IsNot Nothing Then
                                            .Datum = Nothing
                                            .Jahr = ObsWerbeo.sample_date_from.Value.Year
                                        End If
                                    Case "FROM_YEAR".ToLower
                                        If ObsWerbeo.sample_date_from IsNot Nothing Then
                                            .Datum = Nothing
                                            .Jahr = ObsWerbeo.sample_date_from.Value.Year
                                            If Properties.WriteDataToUserFields Then
                                                ' Add_Detail(0, label, value) is the MultiImport
                                                ' counterpart of Add_UserDetail on the update path,
                                                ' and the labels are the same.
                                                .Add_Detail(0, "Werbeo: Jahresangabe", "ab " & CStr(ObsWerbeo.sample_date_from.Value.Year))
                                            Else
                                                .Add_Bemerkung("Werbeo: Jahresangabe: ab " & CStr(ObsWerbeo.sample_date_from.Value.Year), "")
                                            End If
                                        End If
                                    Case "TO_YEAR".ToLower
                                        If ObsWerbeo.sample_date_to IsNot Nothing Then
                                            .Datum = Nothing
                                            .Jahr = ObsWerbeo.sample_date_to.Value.Year
                                            If Properties.WriteDataToUserFields Then
                                                .Add_Detail(0, "Werbeo: Jahresangabe", "bis " & CStr(ObsWerbeo.sample_date_to.Value.Year))

                                            Else
                                                .Add_Bemerkung("Werbeo: Jahresangabe: bis " & CStr(ObsWerbeo.sample_date_to.Value.Year), "")

                                            End If
                                        End If
                                    Case "YEARS".ToLower
                                        If ObsWerbeo.sample_date_to IsNot Nothing Then
                                            .Datum = Nothing
                                            .Jahr = ObsWerbeo.sample_date_to.Value.Year
                                            If Properties.WriteDataToUserFields Then
                                                .Add_Detail(0, "Werbeo: Jahresangabe", CStr(ObsWerbeo.sample_date_from.Value.Year) & " bis " & CStr(ObsWerbeo.sample_date_to.Value.Year))

                                            Else
                                                .Add_Bemerkung("Werbeo: Jahresangabe: " & CStr(ObsWerbeo.sample_date_from.Value.Year) & " bis " & CStr(ObsWerbeo.sample_date_to.Value.Year), "")

                                            End If
                                        End If
                                    Case Else
                                        If Properties.WriteDataToUserFields Then
                                            .Add_Detail(0, "Werbeo: Datumsangabe", ObsWerbeo.sample_date_type.Trim)
                                        Else
                                            .Add_Bemerkung("Werbeo: Datumsangabe: " & ObsWerbeo.sample_date_type.Trim, "")
                                        End If
                                End Select
                                If ID_Art > 0 Then
                                    .ID_Art = ID_Art
                                    .ID_Kategorie = Application.NetObjects.ArtData.ArtData(ID_Art).ID_Kategorie
                                Else
                                    ' SetDummyArt is the MultiImport counterpart of Add_DummyArt,
                                    ' with the same category and trimmed taxon name.
                                    .SetDummyArt(Kategorie, ObsWerbeo.taxon_name.Trim())
                                End If
                                If ObsWerbeo.amount.Trim <> "" Then

                                    '| "ONE" ==  | "HUNDRED" ==
                                    '| "TEN" ==  | "THOUSAND" ==
                                    '| "ONE_TO_FIVE" ==   | "TWENTYFIVE_TO_FIFTY" ==
                                    '| "SIX_TO_TWENTYFIVE" ==  | "MORE_THAN_FIFTY" ==
                                    '| "TWENTYSIX_TO_FIFTY" ==  | "MORE_THAN_HUNDRED" ==
                                    '| "MORE_THAN_THOUSAND" ==  | "MORE_THAN_TENTHOUSAND" ==
                                    '| "FLOWERING_PATCH" ==  | "COLONY" ==

                                    Select Case ObsWerbeo.amount.Trim.ToLower
                                        Case "ONE".ToLower
                                            .AnzahlMin = 1
                                            .GenauigkeitAnzahl = 256
                                        Case Else
                                            If Properties.WriteDataToUserFields Then
                                                .Add_Detail(0, "Werbeo: Anzahl", GetTranslation("Amount", ObsWerbeo.amount.Trim))
                                            Else
                                                .Add_Bemerkung("Werbeo: Anzahl: " & GetTranslation("Amount", ObsWerbeo.amount.Trim), "")
                                            End If
                                    End Select
                                End If
                                If ObsWerbeo.quantity.Trim <> "" Then

                                    '| "ONE_TO_FIVE" ==   | "TWENTYFIVE_TO_FIFTY" ==
                                    '| "SIX_TO_TWENTYFIVE" ==  | "MORE_THAN_FIFTY" ==
                                    '| "TWENTYSIX_TO_FIFTY" ==  | "MORE_THAN_HUNDRED" ==
                                    '| "MORE_THAN_THOUSAND" ==  | "MORE_THAN_TENTHOUSAND" ==

                                    Select Case ObsWerbeo.quantity.Trim.ToLower
                                        Case "ONE_TO_FIVE".ToLower
                                            .AnzahlMin = 1
                                            .AnzahlMax = 5
                                            .GenauigkeitAnzahl = 319
                                        Case "SIX_TO_TWENTYFIVE".ToLower
                                            .AnzahlMin = 6
                                            .AnzahlMax = 25
                                            .GenauigkeitAnzahl = 319
                                        Case "TWENTYSIX_TO_FIFTY".ToLower
                                            .AnzahlMin = 26
                                            .AnzahlMax = 50
                                            .GenauigkeitAnzahl = 319
                                        Case "MORE_THAN_FIFTY".ToLower
                                            .AnzahlMin = 50
                                            .AnzahlMax = Nothing
                                            .GenauigkeitAnzahl = 257
                                        Case "MORE_THAN_HUNDRED".ToLower
                                            .AnzahlMin = 100
                                            .AnzahlMax = Nothing
                                            .GenauigkeitAnzahl = 257
                                        Case "MORE_THAN_THOUSAND".ToLower
                                            .AnzahlMin = 1000
                                            .AnzahlMax = Nothing
                                            .GenauigkeitAnzahl = 257
                                        Case "MORE_THAN_TENTHOUSAND".ToLower
                                            .AnzahlMin = 10000
                                            .AnzahlMax = Nothing
                                            .GenauigkeitAnzahl = 257
                                        Case Else
                                            If Properties.WriteDataToUserFields Then
                                                .Add_Detail(0, "Werbeo: Anzahl (Klassen)", GetTranslation("Quantity", ObsWerbeo.quantity.Trim))
                                            Else
                                                .Add_Bemerkung("Werbeo: Anzahl (Klassen): " & GetTranslation("Quantity", ObsWerbeo.quantity.Trim), "")
                                            End If
                                    End Select
                                End If
                                ' As on the update path, a numeric amount replaces the count set
                                ' from amount or quantity.
                                If ObsWerbeo.numericAmount.Trim <> "" Then
                                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(ObsWerbeo.numericAmount.Trim) Then
                                        .AnzahlMin = CInt(ObsWerbeo.numericAmount.Trim)
                                        .AnzahlMax = Nothing
                                    Else
                                        If Properties.WriteDataToUserFields Then
                                            .Add_Detail(0, "Werbeo: Anzahl (numerisch)", ObsWerbeo.numericAmount.Trim)
                                        Else
                                            .Add_Bemerkung("Werbeo: Anzahl (numerisch): " & ObsWerbeo.numericAmount.Trim, "")
                                        End If
                                    End If
                                End If
                                If ObsWerbeo.numericAmountAccuracy.Trim <> "" Then
                                    If .AnzahlMin > 0 Then
                                        Select Case ObsWerbeo.numericAmountAccuracy.Trim.ToLower
                                            Case "COUNTED".ToLower
                                                .GenauigkeitAnzahl = 256
                                            Case "MORETHAN".ToLower
                                                .GenauigkeitAnzahl = 257
                                            Case "APPROXIMATE".ToLower
                                                .GenauigkeitAnzahl = 258
                                            Case Else
                                                If Properties.WriteDataToUserFields Then
                                                    ' The label text differs in spelling from the one
                                                    ' used on the update path, so the two paths produce
                                                    ' differently labelled details for the same value.
                                                    .Add_Detail(0, "Werbeo: Genaugkeit der Anzahl", GetTranslation("NumericAmountAccuracy", ObsWerbeo.numericAmountAccuracy.Trim))
                                                Else
                                                    .Add_Bemerkung("Werbeo: Genaugkeit der Anzahl: " & GetTranslation("NumericAmountAccuracy", ObsWerbeo.numericAmountAccuracy.Trim), "")
                                                End If
                                        End Select
                                    End If
                                End If

                                If ObsWerbeo.reproduction.Trim <> "" Then
                                    Select Case ObsWerbeo.reproduction.Trim.ToLower
                                        Case "SURE".ToLower
                                            .ID_Reproduktion = 4
                                        Case "PLAUSIBLE".ToLower
                                            .ID_Reproduktion = 3
                                        Case "UNLIKELY".ToLower
                                            .ID_Reproduktion = 2
                                        Case "UNKNOWN".ToLower
                                            .ID_Reproduktion = 9
                                        Case Else
                                            If Properties.WriteDataToUserFields Then
                                                .Add_Detail(0, "Werbeo: Reproduktion", GetTranslation("Reproduction", ObsWerbeo.reproduction.Trim))
                                            Else
                                                .Add_Bemerkung("Werbeo: Reproduktion: " & GetTranslation("Reproduction", ObsWerbeo.reproduction.Trim), "")
                                            End If
                                    End Select
                                End If
                                If ObsWerbeo.lifeStage.Trim <> "" Then
                                    If Properties.WriteDataToUserFields Then
                                        .Add_Detail(0, "Werbeo: Lebensphase", GetTranslation("LifeStage", ObsWerbeo.lifeStage.Trim))
                                    Else
                                        .Add_Bemerkung("Werbeo: Lebensphase: " & GetTranslation("LifeStage", ObsWerbeo.lifeStage.Trim), "")
                                    End If

                                End If
                                ' This runs after the amount fields, so a known area class
                                ' replaces any count set earlier with an area count in unit 15.
                                ' For example, numericAmount "12" followed by ONE_TO_FIVE ends as
                                ' AnzahlMin 1, AnzahlMax 5, ID_Einheit 15.
                                If ObsWerbeo.coveredArea.Trim <> "" Then

                                    '| "LESS_ONE"  ==  | "MORE_THAN_HUNDRED"  ==
                                    '| "ONE_TO_FIVE"  ==  | "MORE_THAN_THOUSAND"  ==
                                    '| "SIX_TO_TWENTYFIVE"  ==  | "MORE_THAN_TENTHOUSAND"  ==
                                    '| "TWENTYSIX_TO_FIFTY"  ==  | "SQUARE_METRE_SAMPLE"  ==
                                    '| "MORE_THAN_FIFTY"  ==

                                    Select Case ObsWerbeo.coveredArea.Trim.ToUpper
                                        Case "LESS_ONE".ToUpper
                                            ' The area classes set ID_GenauigkeitAnzahl, while the
                                            ' amount fields above set GenauigkeitAnzahl.
                                            .ID_GenauigkeitAnzahl = 259
                                            .AnzahlMin = 1
                                            .ID_Einheit = 15
                                        Case "ONE_TO_FIVE".ToUpper
                                            .ID_GenauigkeitAnzahl = 319
                                            .AnzahlMin = 1
                                            .AnzahlMax = 5
                                            .ID_Einheit = 15
                                        Case "SIX_TO_TWENTYFIVE".ToUpper
                                            .ID_GenauigkeitAnzahl = 319
                                            .AnzahlMin = 6
                                            .AnzahlMax = 25
                                            .ID_Einheit = 15
                                        Case "TWENTYSIX_TO_FIFTY".ToUpper
                                            .ID_GenauigkeitAnzahl = 319
                                            .AnzahlMin = 26
                                            .AnzahlMax = 50
                                            .ID_Einheit = 15
                                        ' The MORE_THAN area classes set only AnzahlMin. An
                                        ' AnzahlMax set earlier by a quantity class therefore
                                        ' stays as it is.
                                        Case "MORE_THAN_FIFTY".ToUpper
                                            .ID_GenauigkeitAnzahl = 257
                                            .AnzahlMin = 50
                                            .ID_Einheit = 15
                                        Case "MORE_THAN_HUNDRED".ToUpper
                                            .ID_GenauigkeitAnzahl = 257
                                            .AnzahlMin = 100
                                            .ID_Einheit = 15
                                        Case "MORE_THAN_THOUSAND".ToUpper
                                            .ID_GenauigkeitAnzahl = 257
                                            .AnzahlMin = 1000
                                            .ID_Einheit = 15
                                        Case "MORE_THAN_TENTHOUSAND".ToUpper
                                            .ID_GenauigkeitAnzahl = 257
                                            .AnzahlMin = 10000
                                            .ID_Einheit = 15
                                        Case Else
                                            If Properties.WriteDataToUserFields Then
                                                .Add_Detail(0, "Werbeo: bedeckte Fläche", GetTranslation("Area", ObsWerbeo.coveredArea.Trim))
                                            Else
                                                .Add_Bemerkung("Werbeo: bedeckte Fläche: " & GetTranslation("Area", ObsWerbeo.coveredArea.Trim), "")
                                            End If
                                    End Select
                                End If
                                If ObsWerbeo.makropter.Trim <> "" Then
                                    If Properties.WriteDataToUserFields Then
                                        .Add_Detail(0, "Werbeo: Makropter", GetTranslation("Makropter", ObsWerbeo.makropter.Trim))
                                    Else
                                        .Add_Bemerkung("Werbeo: Makropter: " & GetTranslation("Makropter", ObsWerbeo.makropter.Trim), "")
                                    End If
                                End If

                                If ObsWerbeo.bloomingSprouts.Trim <> "" Then
                                    If Properties.WriteDataToUserFields Then
                                        .Add_Detail(0, "Werbeo: fertile Sprosse", GetTranslation("BloomingSprouts", ObsWerbeo.bloomingSprouts.Trim))
                                    Else
                                        .Add_Bemerkung("Werbeo: fertile Sprosse: " & GetTranslation("BloomingSprouts", ObsWerbeo.bloomingSprouts.Trim), "")
                                    End If
                                End If
                                If ObsWerbeo.settlementStatus.Trim <> "" Then
                                    If Properties.WriteDataToUserFields Then
                                        .Add_Detail(0, "Werbeo: Besiedlungsstatus", GetTranslation("SettlementStatus", ObsWerbeo.settlementStatus.Trim))
                                    Else
                                        .Add_Bemerkung("Werbeo: Besiedlungsstatus: " & GetTranslation("SettlementStatus", ObsWerbeo.settlementStatus.Trim), "")
                                    End If
                                End If
                                If ObsWerbeo.settlementStatusFukarek.Trim <> "" Then
                                    Select Case ObsWerbeo.settlementStatusFukarek.Trim.ToLower
                                        Case "ANGESALBT_KULTIVIERT".ToLower, "ANGESALBT".ToLower
                                            .Allochthonie = True
                                        Case Else
                                            If Properties.WriteDataToUserFields Then
                                                .Add_Detail(0, "Werbeo: Besiedlungsstatus (Fukarek)", GetTranslation("SettlementStatusFukarek", ObsWerbeo.settlementStatusFukarek.Trim))
                                            Else
                                                .Add_Bemerkung("Werbeo: Besiedlungsstatus (Fukarek): " & GetTranslation("SettlementStatusFukarek", ObsWerbeo.settlementStatusFukarek.Trim), "")
                                            End If
                                    End Select
                                End If
                                If ObsWerbeo.vitality.Trim <> "" Then
                                    If Properties.WriteDataToUserFields Then
                                        .Add_Detail(0, "Werbeo: Vitalität", GetTranslation("Vitality", ObsWerbeo.vitality.Trim))
                                    Else
                                        .Add_Bemerkung("Werbeo: Vitalität: " & GetTranslation("Vitality", ObsWerbeo.vitality.Trim), "")
                                    End If
                                End If
                                If ObsWerbeo.sample_survey_name.Trim <> "" Then
                                    If Properties.WriteDataToUserFields Then
                                        .Add_Detail(0, "Werbeo: Projekt", ObsWerbeo.sample_survey_name.Trim)
                                    Else
                                        .Add_Bemerkung("Werbeo: Projekt: " & ObsWerbeo.sample_survey_name.Trim, "")
                                    End If
                                End If
                                ' Same blur-to-tolerance thresholds as on the update path.
                                If ObsWerbeo.sample_locality_blur > 0 Then
                                    If ObsWerbeo.sample_locality_blur > 11000 Then
                                        .ID_Toleranz = 9
                                    ElseIf ObsWerbeo.sample_locality_blur > 5500 Then
                                        .ID_Toleranz = 8
                                    ElseIf ObsWerbeo.sample_locality_blur > 2750 Then
                                        .ID_Toleranz = 6
                                    ElseIf ObsWerbeo.sample_locality_blur > 1375 Then
                                        .ID_Toleranz = 5
                                    ElseIf ObsWerbeo.sample_locality_blur > 1000 Then
                                        .ID_Toleranz = 4
                                    ElseIf ObsWerbeo.sample_locality_blur > 500 Then
                                        .ID_Toleranz = 3
                                    ElseIf ObsWerbeo.sample_locality_blur > 100 Then
                                        .ID_Toleranz = 2
                                    Else
                                        .ID_Toleranz = 1
                                    End If
                                Else
                                    'Das Feld darf nicht verändert werden... REST-API liefert immer einen Fuzzy-Wert von 10km zurück, auch wenn auf der Plattform der Fuzzy-Wert leer ist
                                End If
                                ' Same default and status mapping as on the update path. A new row
                                ' starts without a quality, so it always gets 5 unless a known
                                ' status applies.
                                If .ID_Qualitaet = 0 Then .ID_Qualitaet = 5
                                Select Case ObsWerbeo.validation_status.Trim.ToUpper
                                    Case "VALID".ToUpper
                                        .ID_Qualitaet = 2
                                    Case "PROBABLE".ToUpper
                                        .ID_Qualitaet = 4
                                    Case "UNKNOWN".ToUpper
                                        .ID_Qualitaet = 1
                                    Case "IMPROBALE".ToUpper
                                        .ID_Qualitaet = 1
                                    Case "INVALID".ToUpper
                                        .ID_Qualitaet = 3
                                End Select

                                If ObsWerbeo.validation_validationTime IsNot Nothing Then
                                    .Datum_GeprueftAm = ObsWerbeo.validation_validationTime
                                End If
                                .Geprueft_Info = ObsWerbeo.validation_comment

                                ' Add_Beobachtung only places the row in the batch. A True result
                                ' counts as imported even though the row is written at a later
                                ' flush.
                                If MultiImport.Add_Beobachtung(MIData) Then
                                    ImportStat.WorkStep(True, False)
                                    If _Progress IsNot Nothing Then
                                        _Progress.Value = ImportStat.NumDone
                                        System.Windows.Forms.Application.DoEvents()
                                    End If
                                Else
                                    ImportStat.WorkStep(False, False)
                                    If _Progress IsNot Nothing Then
                                        _Progress.Value = ImportStat.NumDone
                                        System.Windows.Forms.Application.DoEvents()
                                    End If

                                End If

                            End With

                        End If

                    End If
                End If

            End If
        Next

        ' Passes on the rows still held by MultiImport after the last observation. The cancel
        ' branch does the same before it leaves the loop.
        MultiImport.Flush()

    End Sub
    ''' <summary>
    ''' Returns the German text for a Werbeo field value, fetched from the platform once per run.
    ''' For example, field "Amount" with value "HUNDRED" is cached under "amount.hundred", so the
    ''' same value in later observations needs no web call.
    ''' </summary>
    Private Function GetTranslation(ByVal Fieldname As String, ByVal Fieldvalue As String) As String
        Dim Value As String = ""

        If _Mapping_Translations.ContainsKey(Fieldname.Trim.ToLower() & "." & Fieldvalue.Trim.ToLower()) Then
            Return _Mapping_Translations(Fieldname.Trim.ToLower() & "." & Fieldvalue.Trim.ToLower())
        Else
            '--- Abfrage an Webservice
            Value = REST.GetGermanTextValue(Properties.SessionToken, Properties.ID_Portal, Fieldname, Fieldvalue)
            ' The answer is cached trimmed, and empty answers are cached too, so every later call
            ' for the key returns straight from the dictionary.
            Me._Mapping_Translations.Add(Fieldname.Trim.ToLower() & "." & Fieldvalue.Trim.ToLower(), Value.Trim)
            Return Value

        End If

    End Function
    ''' <summary>
    ''' Resolves an observer from a single name string. "unknown" and "hidden" in any case mean no
    ''' observer and return an empty string. Otherwise it tries the in-memory observer list with the
    ''' raw name, then with the optimised name, and only then stores a new observer tagged with
    ''' GUID_Import.
    ''' </summary>
    Private Function GetGUIDBeobachter(ByVal BeobachterName As String) As String
        Dim GUID_Beobachter As String = ""
        Dim DataNew As clsBeobachter

        If BeobachterName.Trim.ToLower = "unknown" Then BeobachterName = ""
        If BeobachterName.Trim.ToLower = "hidden" Then BeobachterName = ""
        If BeobachterName.Trim = "" Then Return ""

        '--- Abfrage ob bereits vorhanden ---
        GUID_Beobachter = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, BeobachterName.Trim)
        If GUID_Beobachter.Trim() <> "" Then Return FormatGUID_Std(GUID_Beobachter)

        BeobachterName = Application.NetObjects.Functions.OptimizeBeobachterName(BeobachterName.Trim())
        GUID_Beobachter = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, BeobachterName.Trim())
        If GUID_Beobachter.Trim() <> "" Then Return FormatGUID_Std(GUID_Beobachter)

        DataNew = New clsBeobachter(Application, BeobachterName.Trim, "", "")
        DataNew.GUID_Import = Me.GUID_Import
        If DataNew.Store(False, False) Then
            ' The in-memory observer data is cleared after each successful store, so later lookups
            ' in this run are not answered from data that predates the new observer.
            Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
            Return DataNew.GUID_Beobachter
        End If
        Return ""

    End Function
    ''' <summary>
    ''' Resolves an observer from the platform's first name, last name and GUID. A known GUID is
    ''' returned unchanged, and an unknown non-empty GUID is stored as a new observer built with
    ''' that GUID. Without a GUID, the name "Nachname, Vorname" is looked up raw, then optimised,
    ''' before a new observer is created. An empty string means no observer could be stored.
    ''' </summary>
    Private Function GetGUIDBeobachter(ByVal Vorname As String, ByVal Nachname As String, ByVal GUID_Beobachter As String) As String
        Dim Beobachter As String = ""
        Dim DataNew As clsBeobachter
        Dim GUID_Beobachter_Check As String = ""

        ' Only the first name is blanked when both parts are "unknown" or both are "hidden". The
        ' observer name then becomes the last name alone, for example "unknown".
        If Vorname.Trim.ToLower = "unknown" AndAlso Nachname.Trim.ToLower = "unknown" Then Vorname = ""
        If Vorname.Trim.ToLower = "hidden" AndAlso Nachname.Trim.ToLower = "hidden" Then Vorname = ""


        If Not GUID_Empty(GUID_Beobachter) Then
            ' A GUID that the in-memory observer data can already name is returned as passed,
            ' without FormatGUID_Std and without updating the stored names.
            If Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, GUID_Beobachter, BaseClasses.clsEnums.eSprache.German).Trim() <> "" Then Return GUID_Beobachter

            ' The display name is "Nachname, Vorname", or just the last name when the first name
            ' is blank. For example, Max and Muster give "Muster, Max".
            If Vorname.Trim() <> "" Then
                Beobachter = Nachname.Trim() & ", " & Vorname.Trim()
            Else
                Beobachter = Nachname.Trim()
            End If

            Beobachter = Application.NetObjects.Functions.OptimizeBeobachterName(Beobachter.Trim())
            ' The new observer is constructed with the platform's GUID. The raw first and last
            ' names are stored next to the optimised display name.
            DataNew = New clsBeobachter(Application, GUID_Beobachter)
            DataNew.Beobachter = Beobachter
            DataNew.Vorname = Vorname
            DataNew.Nachname = Nachname
            DataNew.GUID_Import = Me.GUID_Import
            If DataNew.Store(False, False) Then
                Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                Return DataNew.GUID_Beobachter
            End If

        Else

            '--- Abfrage ob bereits vorhanden ---
            If Vorname.Trim() <> "" Then
                Beobachter = Nachname.Trim() & ", " & Vorname.Trim()
            Else
                Beobachter = Nachname.Trim()
            End If
            GUID_Beobachter_Check = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, Beobachter.Trim())
            If GUID_Beobachter_Check.Trim() <> "" Then Return FormatGUID_Std(GUID_Beobachter_Check)

            ' The optimised name is tried as a second lookup key before a new observer is created.
            ' This catches names that differ from a stored one only in what OptimizeBeobachterName
            ' changes.
            Beobachter = Application.NetObjects.Functions.OptimizeBeobachterName(Beobachter.Trim())
            GUID_Beobachter_Check = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, Beobachter.Trim())
            If GUID_Beobachter_Check.Trim() <> "" Then Return FormatGUID_Std(GUID_Beobachter_Check)

            ' A new observer without a platform GUID gets the optimised display name, and its
            ' returned GUID_Beobachter is not passed through FormatGUID_Std.
            DataNew = New clsBeobachter(Application, Beobachter.Trim, Vorname, Nachname)
            DataNew.GUID_Import = Me.GUID_Import
            If DataNew.Store(False, False) Then
                Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
                Return DataNew.GUID_Beobachter
            End If
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Only Application is set here. REST, Mapping, MultiImport and Properties are all created on
    ''' first use from this Application.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
    End Sub
    ''' <summary>
    ''' Asks for confirmation first. Yes sets CancelQuestioned, which the import loop acts on before
    ''' the next observation, and also sets the REST client's CancelRequested so the client can see
    ''' the request during a download.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            WorkState = clsEnums.eImportState.CancelQuestioned
            REST.CancelRequested = True
        End If

    End Sub
    ''' <summary>
    ''' True when the normalised GUID is in the tblDaten or tblTrash snapshot. The snapshots come
    ''' from ImportData, so this must not be called before ImportData has loaded them.
    ''' </summary>
    Private Function ExistsBeobachtung(ByVal GUID_Daten As String) As Boolean

        ' The match depends on GetAllGUIDValues returning GUIDs in the same text form that
        ' FormatGUID_Std produces.
        If _List_GUID_Daten.Contains(FormatGUID_Std(GUID_Daten)) Then Return True
        If _List_GUID_Trash.Contains(FormatGUID_Std(GUID_Daten)) Then Return True

        Return False

    End Function
    ''' <summary>
    ''' True when the normalised GUID is in the snapshot of tblDeletedRecords taken in ImportData.
    ''' Records deleted while the run is going on are not seen.
    ''' </summary>
    Private Function IsDeletedBeobachtung(ByVal GUID_Daten As String) As Boolean

        If _List_GUID_Deleted.Contains(FormatGUID_Std(GUID_Daten)) Then Return True

        Return False

    End Function

End Class
