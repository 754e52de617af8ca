' Sends selected observation records from the local database to the Werbeo REST platform, grouped
' into samples. A caller first runs StartExport, which checks the selection, credentials, portal
' and survey, logs in to get a session token and opens the progress window. DoExport then reads
' the rows, turns each into a clsREST_Werbeo_Beobachtung through GetBeobachtungFromRow and posts
' them sample by sample. GetBeobachtungFromRow resolves species, persons and place geometries to
' platform IDs and caches them in per-run dictionaries that DoExport clears at its start. Problems
' collect in ExportErrors, a cancel travels from the progress window through WorkState, and each
' run ends with the WorkDone or WorkCanceled event.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.Forms
Imports NetTopologySuite


Public Class clsExport_REST_Werbeo
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    ''' <summary>
    ''' Raised by DoExport only after a complete run that recorded the exported GUIDs; WorkCanceled
    ''' is raised instead when the user cancelled or FailOnError stopped the run.
    ''' </summary>
    Public Event WorkDone()
    Public Event WorkCanceled()
    ''' <summary>
    ''' StartExport raises LogAction and LogError with the same German text for each failed
    ''' precondition.
    ''' </summary>
    Public Event LogAction(Action As String)
    Public Event LogError(ErrMsg As String)


    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Selection to export; the constructor sets it to an empty collection, StartExport reads its
    ''' count and DoExport reads its Querys batches.
    ''' </summary>
    Private _Observations As clsGUIDCollection = Nothing
    Private _Properties As clsExport_REST_Werbeo_Properties = Nothing
    Private _REST As clsREST_Werbeo = Nothing
    Private _GUID_Export As String = ""
    ''' <summary>
    ''' Filled across StartExport and DoExport and cleared only in StartExport, so a DoExport run
    ''' without a preceding StartExport appends to the previous list. Items whose IsError flag is
    ''' False, such as skipped rows, never trip FailOnError.
    ''' </summary>
    Private _ExportErrors As New List(Of clsLogItem)
    ''' <summary>
    ''' Per-run cache from local ID_Art to platform taxon ID, including 0 for searches that found
    ''' nothing, so each species is searched by name once per run.
    ''' </summary>
    Private _Mapping_Arten_Found As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Per-run record of name searches that returned candidate taxa, stored as a comma-separated
    ''' list for the error message.
    ''' </summary>
    Private _Mapping_Arten_NotFound As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Per-run cache from formatted person GUID to platform person ID, shared by the recorder,
    ''' determiner and validator lookups, so a person resolved in one role is reused in the others
    ''' without a new call.
    ''' </summary>
    Private _Mapping_Personen_Found As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Per-run cache of place geometries keyed by formatted GUID_Ort; a Nothing result is cached
    ''' too, so a place without a geometry is not queried again.
    ''' </summary>
    Private _Mapping_Geometrie_Found As New Dictionary(Of String, NetTopologySuite.Geometries.Geometry)
    ''' <summary>
    ''' Platform ID of the placeholder person used for every role when UseNoRealObservers is set;
    ''' resolved once at the start of DoExport.
    ''' </summary>
    Private _PersonID_Hidden As Integer = 0
    ''' <summary>
    ''' Platform ID of the fallback person for rows without a usable person; resolved on first need
    ''' and reused for the rest of the run.
    ''' </summary>
    Private _PersonID_Unknown As Integer = 0


    ''' <summary>
    ''' Declared WithEvents so _Progress_CancelClicked receives the cancel button; it stays Nothing
    ''' when ShowProgress is off, which is why every use goes through a null check or the ?.
    ''' operator.
    ''' </summary>
    Private WithEvents _Progress As frmProgress
    Private _ShowProgress As Boolean = True
    Public Property ShowMessages As Boolean = True
    ''' <summary>
    ''' NoWork between runs, InProgress during DoExport, CancelQuestioned after the user confirms a
    ''' cancel; DoExport polls this value between rows and sends.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    ''' <summary>
    ''' NumToWork is the selection size taken by StartExport; NumWorkDone sums the counts
    ''' SetBeobachtungen reports, so it counts exported observations rather than rows read.
    ''' </summary>
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0


    ''' <summary>
    ''' Holds skipped-row notices (IsError False) alongside mapping and send errors (IsError True)
    ''' from the latest run.
    ''' </summary>
    Public ReadOnly Property ExportErrors As List(Of clsLogItem)
        Get
            Return _ExportErrors
        End Get
    End Property
    Private ReadOnly Property REST As clsREST_Werbeo
        Get
            ' Created on first use, so constructing the exporter creates no REST client.
            If _REST Is Nothing Then _REST = New clsREST_Werbeo(_App)

            Return _REST
        End Get
    End Property
    Public Property GUID_Export As String
        Get
            Return _GUID_Export
        End Get
        Set(value As String)
            ' The value is trimmed before storing; it is the key under which a successful DoExport
            ' records the exported GUIDs.
            _GUID_Export = value.Trim()
        End Set
    End Property
    Public Property Properties As clsExport_REST_Werbeo_Properties
        Get
            ' Never returns Nothing: assigning Nothing through the setter just makes the next read
            ' create fresh default properties.
            If _Properties Is Nothing Then _Properties = New clsExport_REST_Werbeo_Properties()

            Return _Properties
        End Get
        Set(value As clsExport_REST_Werbeo_Properties)
            _Properties = value
        End Set
    End Property
    Public Property ShowProgress As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(value As Boolean)
            _ShowProgress = value
        End Set
    End Property
    Public ReadOnly Property Application As clsApplication
        Get
            Return _App
        End Get
    End Property
    Public Property Observations As clsGUIDCollection
        Get
            Return _Observations
        End Get
        Set(value As clsGUIDCollection)
            _Observations = value
        End Set
    End Property
    ''' <summary>
    ''' Public setter: any state written here, CancelQuestioned included, is honoured by the checks
    ''' inside DoExport.
    ''' </summary>
    Public Property WorkState As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(value As clsEnums.eExportState)
            _WorkState = value
        End Set
    End Property
    Public ReadOnly Property NumToWork As Integer
        Get
            Return _NumToWork
        End Get
    End Property
    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property


    Public Sub New(Application As clsApplication)
        _App = Application
        ' The selection starts empty, so StartExport fails with its no-data message until
        ' Observations is filled or replaced.
        _Observations = New clsGUIDCollection(_App)
    End Sub

    ''' <summary>
    ''' Validates and prepares a run, returning False at the first failed precondition after logging
    ''' it, and True once the session token is stored and the progress window, if wanted, is shown.
    ''' It does not change WorkState, so DoExport must be called afterwards to do the actual work.
    ''' </summary>
    Public Function StartExport() As Boolean
        Dim _Surveys As New SortedList(Of String, clsREST_Werbeo_Survey)
        Dim _IsMBCSSurvey As Boolean = False


        ' Refuses to start while a run is in progress or a cancel is pending.
        If _WorkState <> clsEnums.eExportState.NoWork Then Return False

        _NumToWork = _Observations.Count
        _NumWorkDone = 0
        _ExportErrors.Clear()

        ' An empty selection stops here, before any REST call.
        If _NumToWork = 0 Then
            RaiseEvent LogAction("Es sind keine Daten zum Exportieren vorhanden.")
            RaiseEvent LogError("Es sind keine Daten zum Exportieren vorhanden.")
            If ShowMessages Then MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' Each check below stops at the first failure, sends the same text to both log events and
        ' shows it as a message box only when ShowMessages is on.
        If Properties.EMailAdresse.Trim() = "" Then
            RaiseEvent LogAction("Es ist keine E-Mail-Adresse festgelegt.")
            RaiseEvent LogError("Es ist keine E-Mail-Adresse festgelegt.")
            If ShowMessages Then MessageBox.Show("Es ist keine E-Mail-Adresse festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If Properties.Password.Trim() = "" Then
            RaiseEvent LogAction("Es ist kein Kennwort festgelegt.")
            RaiseEvent LogError("Es ist kein Kennwort festgelegt.")
            If ShowMessages Then MessageBox.Show("Es ist kein Kennwort festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' CheckLoginData yields an empty token for bad credentials. Token and expiry are stored in
        ' Properties because DoExport reads them from there, and they are set before the portal
        ' and survey checks run.
        Properties.SessionToken = REST.CheckLoginData(Properties.EMailAdresse.Trim(), Properties.Password.Trim())
        If Properties.SessionToken = "" Then
            RaiseEvent LogAction("Die angegebenen Login-Daten sind nicht korrekt.")
            RaiseEvent LogError("Die angegebenen Login-Daten sind nicht korrekt.")
            If ShowMessages Then MessageBox.Show("Die angegebenen Login-Daten sind nicht korrekt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' Expiry is kept as DateTime ticks so DoExport can compare it with Now.Ticks; for example
        ' a SessionTokenLifetime of 3600 gives an expiry one hour after this login.
        Properties.SessionTokenValidTo = DateAdd(DateInterval.Second, Properties.SessionTokenLifetime, Now()).Ticks()

        If Properties.ID_Portal = 0 Then
            RaiseEvent LogAction("Es wurde kein Portal für den Export zur Plattform Werbeo angegeben.")
            RaiseEvent LogError("Es wurde kein Portal für den Export zur Plattform Werbeo angegeben.")
            If ShowMessages Then MessageBox.Show("Es wurde kein Portal für den Export zur Plattform Werbeo angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If Properties.ID_Survey = 0 Then
            RaiseEvent LogAction("Es wurde kein Projekt für den Export zur Plattform Werbeo angegeben.")
            RaiseEvent LogError("Es wurde kein Projekt für den Export zur Plattform Werbeo angegeben.")
            If ShowMessages Then MessageBox.Show("Es wurde kein Projekt für den Export zur Plattform Werbeo angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If


        ' Check if given Survey is a valid MultiBaseCS-Survey
        _Surveys = REST.GetSurveys(Properties.ID_Portal)
        ' The survey is accepted only if it appears in the portal's survey list with a matching id
        ' and IsMultiBaseCSSurvey set; an ID absent from the list leaves _IsMBCSSurvey False.
        For Each _S In _Surveys
            If Properties.ID_Survey = _S.Value.id Then
                If _S.Value.IsMultiBaseCSSurvey Then _IsMBCSSurvey = True
            End If
        Next
        If Not _IsMBCSSurvey Then
            RaiseEvent LogAction("Es wurde kein gültiges Projekt für den Export zur Plattform Werbeo angegeben.")
            RaiseEvent LogError("Es wurde kein gültiges Projekt für den Export zur Plattform Werbeo angegeben.")
            If ShowMessages Then MessageBox.Show("Es wurde kein gültiges Projekt für den Export zur Plattform Werbeo angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If


        ' The window is sized to NumToWork here so it appears at once; DoExport resets its range
        ' for each phase.
        If ShowProgress Then
            _Progress = New frmProgress(False)
            With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = NumToWork
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden exportiert... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With
            ' DoEvents lets the window paint before the long DoExport work starts on the same
            ' thread.
            System.Windows.Forms.Application.DoEvents()
        End If

        Return True
    End Function
    ''' <summary>
    ''' Closes and disposes the progress window if one exists and clears the field, so a window that
    ''' the cancel handler already closed still gets disposed here.
    ''' </summary>
    Private Sub StopExport()
        If _Progress IsNot Nothing Then
            _Progress.CloseProgress()
            _Progress.Dispose()
            _Progress = Nothing
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Runs three phases: resolve the selection into group GUIDs and ungrouped record GUIDs, send
    ''' grouped records as one sample per GUID_Group, then send each ungrouped record as its own
    ''' sample. After rows and sends it checks WorkState for a cancel and, with FailOnError, the
    ''' error list, ending with WorkCanceled in either case. _Success is never set to False here, so
    ''' the return value is True on every path and the outcome must be read from the events and
    ''' ExportErrors.
    ''' </summary>
    Public Function DoExport() As Boolean
        Dim _Ds As DataSet = Nothing
        Dim _sSQL As New StringBuilder()
        Dim _Success As Boolean = True

        Dim _NumExported As Integer = 0
        Dim _Count As Integer = 0

        Dim _GUID_Exports As New List(Of String)


        ' Group GUIDs are sent as multi-observation samples, ungrouped record GUIDs as
        ' single-observation samples.
        Dim _GuidsGroups As New clsGUIDCollection(_App)
        Dim _GuidsSingleData As New clsGUIDCollection(_App)


        Dim _ObservationQuerys As List(Of String)


        Dim _SQL As String
        Dim _Beobachtung As clsREST_Werbeo_Beobachtung = Nothing
        Dim _Sample As clsREST_Werbeo_Sample


        ' Read right after each SetBeobachtungen call; its items are copied into _ExportErrors.
        Dim _ExportLogItems As List(Of clsLogItem) = Nothing
        ' Set once any collected item has IsError True while FailOnError is on; it stays set for
        ' the rest of the run.
        Dim _FailOnError As Boolean = False

        ' Status setzen
        _WorkState = clsEnums.eExportState.InProgress

        ' Mappings leeren
        _Mapping_Arten_Found.Clear()
        _Mapping_Arten_NotFound.Clear()
        _Mapping_Personen_Found.Clear()
        _Mapping_Geometrie_Found.Clear()
        ' Resetting both person IDs forces the hidden and fallback persons to be resolved again
        ' against the current portal and session in this run.
        _PersonID_Hidden = 0
        _PersonID_Unknown = 0


        ' GUIDs ermitteln
        _ObservationQuerys = _Observations.Querys

        ' Two progress steps per batch, one for each of the two queries below; three batches give
        ' a maximum of 6.
        If _Progress IsNot Nothing Then
            With _Progress
                .InfoText = "Gruppenbeobachtungen werden ermittelt... Bitte warten..."
                .MinValue = 0
                .MaxValue = _ObservationQuerys.Count * 2
                .Value = 0
            End With
        End If

        ' With UseNoRealObservers every role later uses this one person; it is looked up by its
        ' two names and created only when the lookup returns 0.
        If Properties.UseNoRealObservers Then
            ' "Versteckten" Bearbeiter ermitteln oder erstellen
            _PersonID_Hidden = REST.GetPersonID(Properties.SessionToken, Properties.ID_Portal, "Hidden", "Hidden")
            If _PersonID_Hidden = 0 Then
                _PersonID_Hidden = REST.CreatePerson(Properties.SessionToken, Properties.ID_Portal, "Hidden", "Hidden", "")
            End If
        End If


        ' GUIDs-ID_GUIDs auflösen
        For Each _Observation In _ObservationQuerys
            ' First query: distinct group GUIDs of the selected records. Because the group phase
            ' later selects by GUID_Group, every record of such a group is exported, including
            ' group members that were not in the selection.
            _sSQL.Clear()
            _sSQL.Append("SELECT DISTINCT tblDaten.GUID_Group AS GUID_Group FROM tblDaten ")
            ' Each string from Querys is inserted verbatim into the IN list, so each one must
            ' already be in SQL list form.
            _sSQL.Append($"WHERE tblDaten.GUID_Daten IN ({_Observation}) AND NOT tblDaten.GUID_Group IS NULL")


            _Ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _sSQL.ToString(), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            If _Ds IsNot Nothing Then
                If _Ds.Tables(0).Rows.Count > 0 Then
                    For Each _Row As DataRow In _Ds.Tables(0).Rows
                        _GuidsGroups.Add(NZ(_Row.Item("GUID_Group"), "").ToString())
                    Next
                End If
            End If
            DisposeDataset(_Ds)

            _Progress?.PerformStep()
            System.Windows.Forms.Application.DoEvents()


            ' Second query: selected records without a group; each becomes a one-observation
            ' sample in the last phase.
            _sSQL.Clear()
            _sSQL.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten FROM tblDaten ")
            _sSQL.Append($"WHERE tblDaten.GUID_Daten IN ({_Observation}) AND tblDaten.GUID_Group IS NULL")


            _Ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _sSQL.ToString(), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            If _Ds IsNot Nothing Then
                If _Ds.Tables(0).Rows.Count > 0 Then
                    For Each _Row As DataRow In _Ds.Tables(0).Rows
                        _GuidsSingleData.Add(NZ(_Row.Item("GUID_Daten"), "").ToString())
                    Next
                End If
            End If
            _Progress?.PerformStep()
            System.Windows.Forms.Application.DoEvents()

            DisposeDataset(_Ds)

            System.Windows.Forms.Application.DoEvents()
        Next

        DisposeDataset(_Ds)


        ' B+B-Daten exportieren
        _sSQL.Clear()
        ' Shared SELECT for both sending phases, which each append their own WHERE clause.
        ' tblArten is inner-joined, so records whose ID_Art has no tblArten row are never read,
        ' while the person and extra-data joins are outer and leave Nothing in their columns when
        ' no match exists.
        _sSQL.Append("SELECT tblDaten.*, tblDatenZusatz.*, ")
        _sSQL.Append("tblArten.Art_Wissenschaftlich, tblArten.Art_Deutsch, ")
        _sSQL.Append("tblBeobachter.Vorname AS Beobachter_Vorname, tblBeobachter.Nachname AS Beobachter_Nachname, tblBeobachter.Beobachter AS Beobachter, ")
        _sSQL.Append("tblBestimmer.Vorname AS Bestimmer_Vorname, tblBestimmer.Nachname AS Bestimmer_Nachname, tblBestimmer.Beobachter AS Bestimmer, ")
        _sSQL.Append("tblGeprueftVon.Vorname AS GeprueftVon_Vorname, tblGeprueftVon.Nachname AS GeprueftVon_Nachname, tblGeprueftVon.Beobachter AS GeprueftVon ")
        _sSQL.Append("FROM tblDaten ")
        _sSQL.Append("INNER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
        _sSQL.Append("LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
        _sSQL.Append("LEFT OUTER JOIN tblBeobachter tblBestimmer ON tblDaten.GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
        _sSQL.Append("LEFT OUTER JOIN tblBeobachter tblGeprueftVon ON tblDaten.GUID_GeprueftVon=tblGeprueftVon.GUID_Beobachter ")
        _sSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")

        _SQL = _sSQL.ToString()

        ' The group phase is skipped when there are no group GUIDs or when a cancel is already
        ' pending.
        If _GuidsGroups.Querys.Count > 0 Then
            If WorkState <> clsEnums.eExportState.CancelQuestioned Then
                ' Anzahl B+B-Daten zum Exportieren ermitteln
                _Count = 0
                For Each _Query In _GuidsGroups.Querys
                    ' The DCount over all batches gives the number of rows this phase will read
                    ' and is used only as the progress maximum.
                    _Count += _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", $"tblDaten.GUID_Group IN ({_Query})", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                Next

                If _Progress IsNot Nothing Then
                    With _Progress
                        .InfoText = "Gruppenbeobachtungen werden übertragen... Bitte warten..."
                        .MinValue = 0
                        .MaxValue = _Count
                        .Value = 0
                    End With
                End If

                ' _Sample holds the observations of the group currently being collected; it is
                ' sent and replaced when the group changes.
                _Sample = New clsREST_Werbeo_Sample

                For Each _Query In _GuidsGroups.Querys
                    ' The final send of a batch leaves _Sample as Nothing, so the next batch
                    ' starts with a new one.
                    If _Sample Is Nothing Then _Sample = New clsREST_Werbeo_Sample
                    ' Data to export
                    _sSQL.Clear()
                    _sSQL.Append(_SQL)
                    _sSQL.Append($"WHERE tblDaten.GUID_Group IN ({_Query}) ")
                    ' Ordering by GUID_Group makes the rows of a group adjacent, which the
                    ' group-change test below relies on; since a batch is selected by GUID_Group,
                    ' a group never spans two batches.
                    _sSQL.Append("ORDER BY tblDaten.GUID_Group")


                    _Ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _sSQL.ToString(), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    ' A failed or empty query skips the batch without taking progress steps.
                    If _Ds Is Nothing Then Continue For
                    If _Ds.Tables(0).Rows.Count = 0 Then Continue For

                    For Each _Row As DataRow In _Ds.Tables(0).Rows
                        If WorkState = clsEnums.eExportState.CancelQuestioned Then Exit For


                        ' Check if Token is valid or refresh it
                        If Properties.SessionTokenValidTo < Now.Ticks Then
                            ' The token is renewed with the stored credentials once its computed
                            ' expiry has passed, and the new expiry is computed the same way as in
                            ' StartExport.
                            Properties.SessionToken = REST.CheckLoginData(Properties.EMailAdresse.Trim(), Properties.Password.Trim())
                            Properties.SessionTokenValidTo = DateAdd(DateInterval.Second, Properties.SessionTokenLifetime, Now()).Ticks()
                        End If


                        ' Get Beobachtung to export
                        _Beobachtung = GetBeobachtungFromRow(_Row)
                        ' Nothing means the row was skipped and its reason already logged by
                        ' GetBeobachtungFromRow; progress still advances for it.
                        If _Beobachtung Is Nothing Then
                            _Progress?.PerformStep()
                            System.Windows.Forms.Application.DoEvents()

                            Continue For
                        End If


                        If WorkState = clsEnums.eExportState.CancelQuestioned Then Exit For


                        ' The GUID is recorded before any send this row triggers, so the last row
                        ' of the previous sample sits at index Count - 2 during that send.
                        _GUID_Exports.Add(NZ(_Row.Item("GUID_Daten"), "").ToString())

                        ' Check, if Sample has already data
                        If GUID_Equal(_Sample.guid, _Beobachtung.sample_guid) = False Then
                            ' New Sample detected
                            ' Set data from previous Sample
                            If GUID_Empty(_Sample.guid) = False Then
                                ' Export
                                _NumExported = REST.SetBeobachtungen(Properties.SessionToken, Properties.ID_Portal, Properties.ID_Survey, _Sample, _ExportLogItems)

                                ' Reached only when the current observation's sample_guid differs
                                ' from the non-empty guid of the sample, so this send covers the
                                ' previous group. The sample is disposed at once, and _Sample
                                ' stays Nothing if the loop is left before the replacement below
                                ' is created.
                                _Sample.Dispose()
                                _Sample = Nothing


                                If _NumExported = 0 AndAlso _ExportLogItems.Count = 0 Then
                                    ' A send reporting zero exported with no returned log items is
                                    ' logged as an error against the last row of the sent sample;
                                    ' with A and B in _GUID_Exports, where B opened a new group,
                                    ' Count - 2 picks A.
                                    _ExportErrors.Add(New clsLogItem(FormatGUID_Std(_GUID_Exports(_GUID_Exports.Count - 2)), "", "", "Beobachtung konnte nicht exportiert werden.", 0, True))
                                End If

                                For Each _ExportLogItem In _ExportLogItems
                                    _ExportErrors.Add(_ExportLogItem)
                                Next


                                ' Leaving here with _Sample at Nothing means the end-of-batch send
                                ' below is skipped.
                                If WorkState = clsEnums.eExportState.CancelQuestioned Then Exit For


                                ' The scan covers every collected item, so an error logged earlier
                                ' by GetBeobachtungFromRow, such as a missing taxon mapping, also
                                ' stops the run here.
                                If Properties.FailOnError Then
                                    If _ExportErrors.Count > 0 Then
                                        For Each _ExportLogItem In _ExportErrors
                                            If _ExportLogItem.IsError Then
                                                _FailOnError = True
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    If _FailOnError Then Exit For
                                End If

                                ' Only sends that did not stop the run are counted.
                                _NumWorkDone += _NumExported


                                ' Create new Sample
                                _Sample = New clsREST_Werbeo_Sample
                            End If
                        End If

                        ' Create Sample
                        _Sample.AddBeobachtung(_Beobachtung)

                        _Progress?.PerformStep()
                        System.Windows.Forms.Application.DoEvents()
                    Next


                    ' Set data from last Sample
                    If _Sample IsNot Nothing Then
                        ' Sends the group still open at the end of the batch; here the newest
                        ' row's GUID, at Count - 1, names the error item.
                        If GUID_Empty(_Sample.guid) = False Then
                            ' Export
                            _NumExported = REST.SetBeobachtungen(Properties.SessionToken, Properties.ID_Portal, Properties.ID_Survey, _Sample, _ExportLogItems)

                            _Sample.Dispose()
                            _Sample = Nothing


                            If _NumExported = 0 AndAlso _ExportLogItems.Count = 0 Then
                                _ExportErrors.Add(New clsLogItem(FormatGUID_Std(_GUID_Exports(_GUID_Exports.Count - 1)), "", "", "Beobachtung konnte nicht exportiert werden.", 0, True))
                            End If

                            For Each _ExportLogItem In _ExportLogItems
                                _ExportErrors.Add(_ExportLogItem)
                            Next


                            If Properties.FailOnError Then
                                If _ExportErrors.Count > 0 Then
                                    For Each _ExportLogItem In _ExportErrors
                                        If _ExportLogItem.IsError Then
                                            _FailOnError = True
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If

                            _NumWorkDone += _NumExported
                        End If
                    End If


                    ' After each batch the run stops early on a pending cancel or a FailOnError
                    ' stop.
                    DisposeDataset(_Ds)


                    If WorkState = clsEnums.eExportState.CancelQuestioned Then Exit For
                    If Properties.FailOnError Then
                        If _FailOnError Then Exit For
                    End If
                Next

            End If
        End If

        ' Between the phases, a cancel or FailOnError stop ends the run without sending single
        ' records and without recording any exported GUIDs.
        If WorkState = clsEnums.eExportState.CancelQuestioned Then
            StopExport()
            _WorkState = clsEnums.eExportState.NoWork

            RaiseEvent WorkCanceled()

            Return _Success
        End If
        If Properties.FailOnError Then
            If _FailOnError Then
                StopExport()
                _WorkState = clsEnums.eExportState.NoWork

                RaiseEvent WorkCanceled()

                Return _Success
            End If
        End If


        ' Single records: each row becomes its own sample, whose sample_guid is the record's own
        ' GUID.
        If _GuidsSingleData.Querys.Count > 0 Then
            If _Progress IsNot Nothing Then
                With _Progress
                    .InfoText = "Einzelbeobachtungen werden übertragen... Bitte warten..."
                    .MinValue = 0
                    ' Progress maximum is the number of ungrouped GUIDs, one step per row.
                    .MaxValue = _GuidsSingleData.Count
                    .Value = 0
                End With
            End If

            For Each _Query In _GuidsSingleData.Querys
                ' Data to export
                _sSQL.Clear()
                _sSQL.Append(_SQL)
                _sSQL.Append($"WHERE tblDaten.GUID_Daten IN ({_Query})")


                _Ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _sSQL.ToString(), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                If _Ds Is Nothing Then Continue For
                If _Ds.Tables(0).Rows.Count = 0 Then Continue For


                For Each _Row As DataRow In _Ds.Tables(0).Rows
                    ' Check if Token is valid or refresh it
                    If Properties.SessionTokenValidTo < Now.Ticks Then
                        Properties.SessionToken = REST.CheckLoginData(Properties.EMailAdresse.Trim(), Properties.Password.Trim())
                        Properties.SessionTokenValidTo = DateAdd(DateInterval.Second, Properties.SessionTokenLifetime, Now()).Ticks()
                    End If


                    ' Get Beobachtung to export
                    _Beobachtung = GetBeobachtungFromRow(_Row)
                    ' As in the group phase, a skipped row only advances the progress.
                    If _Beobachtung Is Nothing Then
                        _Progress?.PerformStep()
                        System.Windows.Forms.Application.DoEvents()

                        Continue For
                    End If


                    _GUID_Exports.Add(NZ(_Row.Item("GUID_Daten"), "").ToString())


                    ' Create Sample
                    _Sample = New clsREST_Werbeo_Sample()
                    ' A fresh sample per row means every send here carries exactly one
                    ' observation.
                    _Sample.AddBeobachtung(_Beobachtung)


                    ' Last check before update
                    If WorkState = clsEnums.eExportState.CancelQuestioned Then Exit For


                    ' Export
                    _NumExported = REST.SetBeobachtungen(Properties.SessionToken, Properties.ID_Portal, Properties.ID_Survey, _Sample, _ExportLogItems)

                    ' The sample is disposed right after the send; since it held only this row,
                    ' the error item below names the row directly.
                    _Sample?.Dispose()
                    _Sample = Nothing


                    If _NumExported = 0 AndAlso _ExportLogItems.Count = 0 Then
                        _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(_Row.Item("GUID_Daten"), "").ToString()), "", "", "Beobachtung konnte nicht exportiert werden.", 0, True))
                    End If

                    For Each _ExportLogItem In _ExportLogItems
                        _ExportErrors.Add(_ExportLogItem)
                    Next

                    ' The cancel check after the send means a send already started always
                    ' completes and is logged before the loop ends.
                    If WorkState = clsEnums.eExportState.CancelQuestioned Then Exit For

                    If Properties.FailOnError Then
                        If _ExportErrors.Count > 0 Then
                            For Each _ExportLogItem In _ExportErrors
                                If _ExportLogItem.IsError Then
                                    _FailOnError = True
                                    Exit For
                                End If
                            Next
                        End If

                        If _FailOnError Then Exit For
                    End If

                    ' Unlike the group phase, a row's progress step is taken only after its send.
                    _NumWorkDone += _NumExported

                    _Progress?.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                Next

                DisposeDataset(_Ds)


                If WorkState = clsEnums.eExportState.CancelQuestioned Then Exit For
                If Properties.FailOnError Then
                    If _FailOnError Then Exit For
                End If
            Next

        End If


        ' Abschluss
        If WorkState = clsEnums.eExportState.CancelQuestioned Then
            StopExport()
            _WorkState = clsEnums.eExportState.NoWork

            RaiseEvent WorkCanceled()

            Return _Success
        End If
        If Properties.FailOnError Then
            If _FailOnError Then
                StopExport()
                _WorkState = clsEnums.eExportState.NoWork

                RaiseEvent WorkCanceled()

                Return _Success
            End If
        End If


        ' Only a run that reaches this point records the GUIDs under GUID_Export; the list holds
        ' every row that produced an observation, whatever its send reported.
        _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, _GUID_Exports, _GUID_Export)


        StopExport()
        _WorkState = clsEnums.eExportState.NoWork

        RaiseEvent WorkDone()

        Return _Success
    End Function
    ''' <summary>
    ''' Turns one joined row into a platform observation, or returns Nothing after logging why the
    ''' row cannot be sent. It may call the REST service to resolve taxon and person IDs and to
    ''' create missing persons, and it writes some normalised values back into the row, namely
    ''' blanked placeholder names and a converted unit ID.
    ''' </summary>
    Private Function GetBeobachtungFromRow(oRow As DataRow) As clsREST_Werbeo_Beobachtung
        Dim _Beobachtung As clsREST_Werbeo_Beobachtung
        Dim _TaxonName As String
        Dim _TaxonGroup As String
        Dim _ArtID As Integer
        Dim _TaxIDbyName As SortedSet(Of String) = Nothing
        Dim _ArtMappingID As Integer = 0
        Dim _PersonMappingID As Integer
        Dim _sbTemp As New System.Text.StringBuilder()
        Dim _sbMerkmale As New System.Text.StringBuilder()
        Dim _Guid As String
        Dim _X, _Y As Double
        Dim _XMin As Double = 0.0
        Dim _XMax As Double = 0.0
        Dim _IsBasisort As Boolean = False
        Dim _ErrorState As Boolean = False


        ' WERBEO-Beobachtung überspringen
        If GUID_Equal(NZ(oRow.Item("GUID_Datenbankherkunft"), "").ToString(), "{95B11436-1F37-404B-B34E-C1CA6C30F7C3}") Then
            ' Rows whose origin GUID equals this fixed value are not sent; they are logged with
            ' IsError False, so they never count for FailOnError.
            _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString()), "", "", "Beobachtung stammt aus dem Portal Werbeo.", 0, False))
            Return Nothing
        End If


        ' Beobachtung (Basisdaten) übernehmen
        Dim _IsUnacceptable As Boolean = False

        ' Taxonnamen bestimmen
        _ArtID = CType(NZ(oRow.Item("ID_Art"), 0), Integer)
        ' The scientific name is the search term for the taxon lookup and is also sent as
        ' taxon_name.
        _TaxonName = NZ(oRow.Item("Art_Wissenschaftlich"), "").ToString().Trim()
        _TaxonGroup = NZ(oRow.Item("Art_Deutsch"), "").ToString().Trim()

        ' Prüfen, ob es sich um eine gültige (publizierfähige) Art handelt
        If _ArtID = 0 Then
            ' Datensatz hat keine gültige Art
            _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString()), "", "", "Beobachtung besitzt keine gültige ID_Art.", 0, False))

            ' The four species checks are independent, so each failing one adds its own log item;
            ' any of them skips the taxon mapping and makes the row return Nothing.
            _ErrorState = True
            _IsUnacceptable = True
        End If
        If _App.NetObjects.Functions.IsDummyArt(_ArtID) Then
            ' Datensatz hat keine gültige Art
            _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString()), "", "", "Beobachtung ist eine nicht eingepflegte Art.", 0, False))

            _ErrorState = True
            _IsUnacceptable = True
        End If
        If _App.NetObjects.Functions.IsNegativNachweis(_ArtID) Then
            ' Negativnachweis nicht übertragen
            _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString()), "", "", "Beobachtung ist ein Negativnachweis.", 0, False))

            _ErrorState = True
            _IsUnacceptable = True
        End If
        If _App.NetObjects.Functions.IsNichtKartiert(_ArtID) Then
            ' Nicht kartierte Art nicht übertragen
            _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString()), "", "", "Beobachtung ist eine nicht kartierte Art.", 0, False))

            _ErrorState = True
            _IsUnacceptable = True
        End If


        ' Mapping order: the fixed ArtMapping table first, then, only if that gives 0 and
        ' IsGetTaxonMapping is on, a name search on the platform.
        If _IsUnacceptable = False Then
            ' Taxon über Mapping lokalisieren
            If Properties.ArtMapping.ContainsKey(_ArtID) Then
                _ArtMappingID = Properties.ArtMapping(_ArtID)
            End If

            ' Taxon nach Namen lokalisieren, falls benötigt
            If _ArtMappingID = 0 AndAlso Properties.IsGetTaxonMapping Then
                ' Wurde für diesen Datensatz schon gesucht
                If Not _Mapping_Arten_Found.ContainsKey(_ArtID) Then
                    ' _TaxIDbyName is passed as Nothing and its Count is read afterwards, so the
                    ' code relies on this call supplying the candidate set.
                    _ArtMappingID = REST.GetTaxonID(Properties.SessionToken, Properties.ID_Portal, _TaxonName, _TaxIDbyName)

                    ' Save Mapping-Ergebnis (Art nicht gefunden) - Einmalige Suche, damit das Mapping einfacher bereinigt werden kann
                    If Not _Mapping_Arten_NotFound.ContainsKey(_ArtID) AndAlso _TaxIDbyName.Count > 0 Then
                        _sbTemp.Clear()

                        ' Candidate IDs are joined with a comma and space, so a set holding 12 and
                        ' 34 becomes "12, 34"; the SortedSet yields them in sorted string order.
                        For Each _TaxID As String In _TaxIDbyName
                            If _sbTemp.Length > 0 Then _sbTemp.Append(", ")

                            _sbTemp.Append(_TaxID)
                        Next

                        _Mapping_Arten_NotFound.Add(_ArtID, _sbTemp.ToString())
                    End If

                    ' Save Mapping-Ergebnis (Art gefunden)
                    _Mapping_Arten_Found.Add(_ArtID, _ArtMappingID)
                End If

                ' Reading from the cache covers both a fresh search and one made for an earlier
                ' row of the same species; a cached 0 leads to the missing-mapping error without a
                ' new search.
                _ArtMappingID = _Mapping_Arten_Found(_ArtID)
            End If

            ' A missing taxon ID is logged with IsError True, unlike the skip reasons above, so it
            ' can stop the run under FailOnError.
            If _ArtMappingID = 0 Then
                If _Mapping_Arten_NotFound.ContainsKey(_ArtID) Then
                    _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString()), "Art_Wissenschaftlich", _TaxonName, $"Keine gültige Art-Zuordnung gefunden. (Gefundene Taxa: {_Mapping_Arten_NotFound(_ArtID)})", 0, True))
                Else
                    _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString()), "Art_Wissenschaftlich", _TaxonName, "Keine gültige Art-Zuordnung gefunden.", 0, True))
                End If

                _ErrorState = True
            End If
        End If


        ' Koordinaten prüfen
        _X = CDbl_DE(NZ(oRow.Item("xWGS84"), 0))
        _Y = CDbl_DE(NZ(oRow.Item("yWGS84"), 0))
        ' Only the exact pair 0, 0 counts as missing, and this check runs before any place
        ' geometry is considered, so a row needs coordinates even when its place geometry would be
        ' used.
        If _X = 0 AndAlso _Y = 0 Then
            _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString()), "Koordinate", "", "Keine gültige Koordinate vorhanden.", 0, False))

            _ErrorState = True
        End If

        ' All checks run before this return, so every reason for rejecting a row is logged at
        ' once.
        If _ErrorState Then Return Nothing


        ' Beobachtung erstellen
        _Beobachtung = New clsREST_Werbeo_Beobachtung
        _Beobachtung.guid = NZ(oRow.Item("GUID_Daten"), "").ToString()
        _Beobachtung.sample_survey_id = Properties.ID_Survey

        ' GUID_Group
        If GUID_Empty(NZ(oRow.Item("GUID_Group"), "").ToString()) Then
            ' Ungrouped rows use their own GUID as sample_guid, making them a sample of one;
            ' grouped rows share GUID_Group, which DoExport compares to detect a group change.
            _Beobachtung.sample_guid = NZ(oRow.Item("GUID_Daten"), "").ToString()
        Else
            _Beobachtung.sample_guid = NZ(oRow.Item("GUID_Group"), "").ToString()
        End If

        _Beobachtung.taxon_id = _ArtMappingID
        _Beobachtung.taxon_name = _TaxonName

        ' A lone "-" in a name column is treated as no name and blanked in the row itself before
        ' the person lookups read it.
        If NZ(oRow.Item("Beobachter"), "").ToString().Trim() = "-" Then oRow.Item("Beobachter") = ""
        If NZ(oRow.Item("Beobachter_Vorname"), "").ToString().Trim() = "-" Then oRow.Item("Beobachter_Vorname") = ""
        If NZ(oRow.Item("Beobachter_Nachname"), "").ToString().Trim() = "-" Then oRow.Item("Beobachter_Nachname") = ""
        If NZ(oRow.Item("Bestimmer"), "").ToString().Trim() = "-" Then oRow.Item("Bestimmer") = ""
        If NZ(oRow.Item("Bestimmer_Vorname"), "").ToString().Trim() = "-" Then oRow.Item("Bestimmer_Vorname") = ""
        If NZ(oRow.Item("Bestimmer_Nachname"), "").ToString().Trim() = "-" Then oRow.Item("Bestimmer_Nachname") = ""


        ' With UseNoRealObservers all three person roles get _PersonID_Hidden and no person
        ' lookups are made.
        If Properties.UseNoRealObservers Then
            ' Beobachter exportieren oder versteckt übertragen?
            _Beobachtung.sample_recorder_id = _PersonID_Hidden
        Else
            ' Wenn vorhanden Beobachter, sonst Bestimmer, oder sonst Bearbeiter
            _Guid = FormatGUID_Std(NZ(oRow.Item("GUID_Beobachter"), "").ToString())
            ' The recorder uses the observer GUID, falling back to the determiner GUID when the
            ' observer is empty.
            If GUID_Empty(_Guid) Then _Guid = FormatGUID_Std(NZ(oRow.Item("GUID_Bestimmer"), "").ToString())

            If Not GUID_Empty(_Guid) Then
                ' Wurde für diese Person schon gesucht
                If Not _Mapping_Personen_Found.ContainsKey(_Guid) Then
                    ' Lookup is by GUID first; a 0 result creates the person with first and last
                    ' name when both are present, otherwise with the single Beobachter column as
                    ' last name and an empty first name. The result, even 0, is cached under the
                    ' GUID.
                    _PersonMappingID = REST.GetPersonID(Properties.SessionToken, Properties.ID_Portal, _Guid)
                    If _PersonMappingID = 0 Then
                        ' Zugehörigen Namen ermitteln oder aus MBCS-Datenbestand verwenden
                        If NZ(oRow.Item("Beobachter_Vorname"), "").ToString().Trim() <> "" AndAlso NZ(oRow.Item("Beobachter_Nachname"), "").ToString().Trim() <> "" Then
                            _PersonMappingID = REST.CreatePerson(Properties.SessionToken, Properties.ID_Portal, NZ(oRow.Item("Beobachter_Vorname"), "").ToString(), NZ(oRow.Item("Beobachter_Nachname"), "").ToString(), _Guid)
                        Else
                            _PersonMappingID = REST.CreatePerson(Properties.SessionToken, Properties.ID_Portal, "", NZ(oRow.Item("Beobachter"), "").ToString(), _Guid)
                        End If
                    End If


                    ' Save Mapping-Ergebnis
                    _Mapping_Personen_Found.Add(_Guid, _PersonMappingID)
                Else
                    _PersonMappingID = _Mapping_Personen_Found(_Guid)
                End If

                _Beobachtung.sample_recorder_id = _PersonMappingID
            End If
            ' A recorder ID of 0, from no usable GUID or a 0 from the platform calls, falls back
            ' to the shared unknown person named "MBCS" plus SurveyName, which is looked up or
            ' created once per run.
            If _Beobachtung.sample_recorder_id = 0 Then
                ' Person unknown
                If _PersonID_Unknown = 0 Then
                    _PersonID_Unknown = REST.GetPersonID(Properties.SessionToken, Properties.ID_Portal, "MBCS", Properties.SurveyName)
                    If _PersonID_Unknown = 0 Then
                        _PersonID_Unknown = REST.CreatePerson(Properties.SessionToken, Properties.ID_Portal, "MBCS", Properties.SurveyName, "")
                    End If
                End If

                _Beobachtung.sample_recorder_id = _PersonID_Unknown
            End If
        End If


        If Properties.UseNoRealObservers Then
            ' Bestimmer exportieren oder versteckt übertragen?
            _Beobachtung.determiner_id = _PersonID_Hidden
        Else
            ' Wenn vorhanden Bestimmer, sonst Beobachter, oder sonst Bearbeiter
            _Guid = FormatGUID_Std(NZ(oRow.Item("GUID_Bestimmer"), "").ToString())
            ' The determiner mirrors the recorder logic with the preference reversed: Bestimmer
            ' GUID first, Beobachter GUID as fallback.
            If GUID_Empty(_Guid) Then _Guid = FormatGUID_Std(NZ(oRow.Item("GUID_Beobachter"), "").ToString())

            If Not GUID_Empty(_Guid) Then
                ' Wurde für diese Person schon gesucht
                If Not _Mapping_Personen_Found.ContainsKey(_Guid) Then
                    _PersonMappingID = REST.GetPersonID(Properties.SessionToken, Properties.ID_Portal, _Guid)
                    If _PersonMappingID = 0 Then
                        ' Zugehörigen Namen ermitteln oder aus MBCS-Datenbestand verwenden
                        If NZ(oRow.Item("Bestimmer_Vorname"), "").ToString().Trim() <> "" AndAlso NZ(oRow.Item("Bestimmer_Nachname"), "").ToString().Trim() <> "" Then
                            _PersonMappingID = REST.CreatePerson(Properties.SessionToken, Properties.ID_Portal, NZ(oRow.Item("Bestimmer_Vorname"), "").ToString(), NZ(oRow.Item("Bestimmer_Nachname"), "").ToString(), _Guid)
                        Else
                            _PersonMappingID = REST.CreatePerson(Properties.SessionToken, Properties.ID_Portal, "", NZ(oRow.Item("Bestimmer"), "").ToString(), _Guid)
                        End If
                    End If

                    ' Save Mapping-Ergebnis
                    _Mapping_Personen_Found.Add(_Guid, _PersonMappingID)
                Else
                    _PersonMappingID = _Mapping_Personen_Found(_Guid)
                End If

                _Beobachtung.determiner_id = _PersonMappingID
            End If
            If _Beobachtung.determiner_id = 0 Then
                ' Person unknown
                If _PersonID_Unknown = 0 Then
                    _PersonID_Unknown = REST.GetPersonID(Properties.SessionToken, Properties.ID_Portal, "MBCS", Properties.SurveyName)
                    If _PersonID_Unknown = 0 Then
                        _PersonID_Unknown = REST.CreatePerson(Properties.SessionToken, Properties.ID_Portal, "MBCS", Properties.SurveyName, "")
                    End If
                End If

                _Beobachtung.determiner_id = _PersonID_Unknown
            End If
        End If


        ' Further observers are passed on as free text.
        _Beobachtung.observers = CType(NZ(oRow.Item("WeitereBeobachter"), ""), String)


        ' These Doubles drive only the covered-area class below; numericAmount is taken from
        ' Anzahl_Min again as text.
        _XMin = CDbl(NZ(oRow.Item("Anzahl_Min"), 0))
        _XMax = CDbl(NZ(oRow.Item("Anzahl_Max"), 0))
        ' Amounts in unit 2 are divided by 10000 and the row is switched to unit 15, commented as
        ' "qm"; a minimum of 30000 becomes 3 and with ">=" gives ONE_TO_FIVE. When both amounts
        ' are 0 the unit stays unchanged.
        If NZ(oRow.Item("ID_Einheit"), 0) = 2 Then
            If _XMin > 0 Then
                _XMin = _XMin / 10000
                oRow.Item("ID_Einheit") = 15
            End If
            If _XMax > 0 Then
                _XMax = _XMax / 10000
                oRow.Item("ID_Einheit") = 15
            End If
        End If

        Select Case NZ(oRow.Item("ID_Einheit"), 0)
            Case 15
                ' "qm"
                Select Case NZ(oRow.Item("ID_GenauigkeitAnzahl"), 0)
                    ' For ">=" the minimum is tested in this order: below 1, up to 5, up to 25,
                    ' above 10000, above 1000, above 100, above 50, else twenty-six to fifty; 40
                    ' falls through to TWENTYSIX_TO_FIFTY and 200 gives MORE_THAN_HUNDRED. A
                    ' minimum of 0 sets no area.
                    Case 256    ' ">="
                        If _XMin > 0 Then
                            If _XMin < 1 Then
                                _Beobachtung.coveredArea = "LESS_ONE"
                            ElseIf _XMin <= 5 Then
                                _Beobachtung.coveredArea = "ONE_TO_FIVE"
                            ElseIf _XMin <= 25 Then
                                _Beobachtung.coveredArea = "SIX_TO_TWENTYFIVE"
                            ElseIf _XMin > 10000 Then
                                _Beobachtung.coveredArea = "MORE_THAN_TENTHOUSAND"
                            ElseIf _XMin > 1000 Then
                                _Beobachtung.coveredArea = "MORE_THAN_THOUSAND"
                            ElseIf _XMin > 100 Then
                                _Beobachtung.coveredArea = "MORE_THAN_HUNDRED"
                            ElseIf _XMin > 50 Then
                                _Beobachtung.coveredArea = "MORE_THAN_FIFTY"
                            Else
                                _Beobachtung.coveredArea = "TWENTYSIX_TO_FIFTY"
                            End If
                        End If
                    ' For ">" only values above 50 are classed; 50 or less leaves coveredArea
                    ' unset.
                    Case 257    ' ">"
                        If _XMin > 10000 Then
                            _Beobachtung.coveredArea = "MORE_THAN_TENTHOUSAND"
                        ElseIf _XMin > 1000 Then
                            _Beobachtung.coveredArea = "MORE_THAN_THOUSAND"
                        ElseIf _XMin > 100 Then
                            _Beobachtung.coveredArea = "MORE_THAN_HUNDRED"
                        ElseIf _XMin > 50 Then
                            _Beobachtung.coveredArea = "MORE_THAN_FIFTY"
                        End If
                    ' For "<=" only values up to 5 are classed; 0.5 gives LESS_ONE while 8 sets
                    ' nothing.
                    Case 259    ' "<="
                        If _XMin < 1 Then
                            _Beobachtung.coveredArea = "LESS_ONE"
                        ElseIf _XMin <= 5 Then
                            _Beobachtung.coveredArea = "ONE_TO_FIVE"
                        End If
                End Select
            Case Else
                ' Nicht zulässige Mengenfaktoren ignorieren...
        End Select


        ' Count accuracy is mapped independently of the unit; numericAmount is always Anzahl_Min,
        ' and the operator and values are also written in German into the remark.
        Select Case NZ(oRow.Item("ID_GenauigkeitAnzahl"), 0)
            Case 319    ' "<>"
                _Beobachtung.numericAmount = CType(NZ(oRow.Item("Anzahl_Min"), 0), String)
                _Beobachtung.numericAmountAccuracy = "MORETHAN"

                ' For a range only the minimum is sent, as MORETHAN; both ends go into the remark
                ' text.
                _sbMerkmale.Append("Anzahl: Bereich: " & NZ(oRow.Item("Anzahl_Min"), 0) & " - " & NZ(oRow.Item("Anzahl_Max"), 0))
            Case 257    ' ">"
                _Beobachtung.numericAmount = CType(NZ(oRow.Item("Anzahl_Min"), 0), String)
                _Beobachtung.numericAmountAccuracy = "MORETHAN"

                _sbMerkmale.Append("Anzahl: Minimum: " & NZ(oRow.Item("Anzahl_Min"), 0))
            Case 259    ' "<="
                _Beobachtung.numericAmount = CType(NZ(oRow.Item("Anzahl_Min"), 0), String)
                _Beobachtung.numericAmountAccuracy = "APPROXIMATE"

                _sbMerkmale.Append("Anzahl: Maximum: " & NZ(oRow.Item("Anzahl_Min"), 0))
            Case 258    ' "~"
                _Beobachtung.numericAmount = CType(NZ(oRow.Item("Anzahl_Min"), 0), String)
                _Beobachtung.numericAmountAccuracy = "APPROXIMATE"

                _sbMerkmale.Append("Anzahl: Schätzung: " & NZ(oRow.Item("Anzahl_Min"), 0))
            Case Else
                _Beobachtung.numericAmount = CType(NZ(oRow.Item("Anzahl_Min"), 0), String)
                _Beobachtung.numericAmountAccuracy = "COUNTED"

                _sbMerkmale.Append("Anzahl: Genauer Wert: " & NZ(oRow.Item("Anzahl_Min"), 0))
        End Select
        ' A zero count is sent as an empty amount.
        If _Beobachtung.numericAmount.Trim() = "0" Then _Beobachtung.numericAmount = ""


        With oRow
            ' Units 11 and 8 map to life stages; any other non-zero unit, including 15 set by the
            ' conversion above, is added to the remark by its German display name.
            Select Case NZ(.Item("ID_Einheit"), 0)
                Case 11 ' "Larvenstadium"
                    _Beobachtung.lifeStage = "LARVE"
                Case 8 ' "Haus/Überwinterungsstadium"
                    _Beobachtung.lifeStage = "IMAGO"
                Case 0
                    ' Nur den Default-Wert als leer annehmen
                Case Else
                    ' The separator between remark parts is the literal two-character text
                    ' backslash n, since Visual Basic strings do not interpret escape sequences.
                    If _sbMerkmale.Length > 0 Then _sbMerkmale.Append("\n")

                    _sbMerkmale.Append($"Einheit: {_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Einheit, CStr(NZ(.Item("ID_Einheit"), 0)), BaseClasses.clsEnums.eSprache.German)}")
            End Select
        End With


        ' Date precision: a valid Datum gives a DAY range on that day, otherwise month and year
        ' give the whole month, otherwise a year gives the whole year; with none of these no date
        ' fields are set.
        If IsDate(NZ(oRow.Item("Datum"), "")) Then
            ' IsDateSet
            _Beobachtung.sample_date_from = CType(NZ(oRow.Item("Datum"), ""), Date)
            _Beobachtung.sample_date_to = CType(NZ(oRow.Item("Datum"), ""), Date)
            _Beobachtung.sample_date_type = "DAY"
        ElseIf NZ(oRow.Item("Monat"), 0) > 0 AndAlso NZ(oRow.Item("Jahr"), 0) > 0 Then
            ' IsMonthSet
            If NZ(oRow.Item("Monat"), 0) = 12 Then
                ' December ends on the 31st directly because the general formula would build month
                ' 13, which the Date constructor rejects; 2020 and 12 give 1 to 31 December 2020.
                _Beobachtung.sample_date_from = New Date(NZ(oRow.Item("Jahr"), 0), NZ(oRow.Item("Monat"), 0), 1)
                _Beobachtung.sample_date_to = New Date(NZ(oRow.Item("Jahr"), 0), NZ(oRow.Item("Monat"), 0), 31)
            Else
                _Beobachtung.sample_date_from = New Date(NZ(oRow.Item("Jahr"), 0), NZ(oRow.Item("Monat"), 0), 1)
                ' The last day of other months is the day before the first of the next month; Jahr
                ' 2024 and Monat 2 give 1 March 2024 minus one day, 29 February.
                _Beobachtung.sample_date_to = DateAdd(DateInterval.Day, -1, New Date(NZ(oRow.Item("Jahr"), 0), NZ(oRow.Item("Monat"), 0) + 1, 1))
            End If

            _Beobachtung.sample_date_type = "MONTH_IN_YEAR"
        ElseIf NZ(oRow.Item("Jahr"), 0) > 0 Then
            ' IsYearSet
            _Beobachtung.sample_date_from = New Date(NZ(oRow.Item("Jahr"), 0), 1, 1)
            _Beobachtung.sample_date_to = New Date(NZ(oRow.Item("Jahr"), 0), 12, 31)

            _Beobachtung.sample_date_type = "YEAR"
        End If


        With oRow
            ' Reproduction codes 4, 3, 2 and 9 map to platform values; other non-zero codes go
            ' into the remark by German name.
            Select Case NZ(.Item("ID_Reproduktion"), 0)
                Case 4 ' "nachgewiesen"
                    _Beobachtung.reproduction = "SURE"
                Case 3 ' "wahrscheinlich"
                    _Beobachtung.reproduction = "PLAUSIBLE"
                Case 2 ' "möglicherweise"
                    _Beobachtung.reproduction = "UNLIKELY"
                Case 9 ' "potentiell"
                    _Beobachtung.reproduction = "UNKNOWN"
                Case 0
                    ' Nur den Default-Wert als leer annehmen
                Case Else
                    If _sbMerkmale.Length > 0 Then _sbMerkmale.Append("\n")

                    _sbMerkmale.Append($"Reproduktion: {_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Reproduktion, CStr(NZ(.Item("ID_Reproduktion"), 0)), BaseClasses.clsEnums.eSprache.German)}")
            End Select
        End With


        ' Allochthonie = Angesalbt oder Kultiviert
        If NZ(oRow.Item("Allochthonie"), 0) Then
            ' The column value is used directly as a Boolean condition, so any non-zero value sets
            ' the status.
            _Beobachtung.settlementStatusFukarek = "ANGESALBT_KULTIVIERT"
        End If


        ' A linked place not flagged Flag_Basisort supplies its stored geometry; the lookup is
        ' cached per run, and a Nothing geometry falls back to the coordinate point below.
        If Not GUID_Empty(NZ(oRow.Item("GUID_Ort"), "").ToString()) AndAlso Not (CType(NZ(oRow.Item("Flag_Basisort"), 0), Boolean)) Then
            _Guid = FormatGUID_Std(NZ(oRow.Item("GUID_Ort"), "").ToString())
            If _Mapping_Geometrie_Found.ContainsKey(_Guid) = False Then
                _Mapping_Geometrie_Found.Add(_Guid, _App.NetObjects.Functions.GetGeometryFromGUID_Ort(Application.Database, _Guid))
            End If
            If _Mapping_Geometrie_Found.ContainsKey(_Guid) Then
                If _Mapping_Geometrie_Found(_Guid) IsNot Nothing Then
                    _Beobachtung.sample_locality_position_wkt = _Mapping_Geometrie_Found(_Guid).AsText()
                    _Beobachtung.sample_locality_position_wktepsg = 4326
                    ' Any WKT starting with POINT is sent as POINT and every other geometry type
                    ' as SHAPE; EPSG 4326 is set in both cases.
                    If _Beobachtung.sample_locality_position_wkt.Trim().ToUpper().StartsWith("POINT") Then
                        _Beobachtung.sample_locality_position_type = "POINT"
                    Else
                        _Beobachtung.sample_locality_position_type = "SHAPE"
                    End If

                    _IsBasisort = True
                End If
            End If
        End If
        ' _IsBasisort is True only when a place geometry was used; otherwise the row's own WGS84
        ' coordinates form the point.
        If Not _IsBasisort Then
            _Beobachtung.sample_locality_position_wkt = _App.NetObjects.GISFunctions.GetPointWKT(_X, _Y)
            _Beobachtung.sample_locality_position_wktepsg = 4326
            _Beobachtung.sample_locality_position_type = "POINT"
        End If


        _Beobachtung.sample_locality_locality = CType(NZ(oRow.Item("Ortsbezeichnung"), ""), String)


        ' Toleranz
        With oRow
            ' Each tolerance class maps to a fixed blur value as listed; classes 6 and 7 both give
            ' 5500, and 0 or unlisted codes leave the blur unset.
            Select Case NZ(.Item("ID_Toleranz"), 0)
                Case 1  ' "< 100m"
                    _Beobachtung.sample_locality_blur = 100
                Case 2  ' "< 500m"
                    _Beobachtung.sample_locality_blur = 500
                Case 3  ' "< 1km"
                    _Beobachtung.sample_locality_blur = 1000
                Case 4  ' "< 5km"
                    _Beobachtung.sample_locality_blur = 1375
                Case 5  ' "< 10km"
                    _Beobachtung.sample_locality_blur = 2750
                Case 6  ' "< 20km"
                    _Beobachtung.sample_locality_blur = 5500
                Case 7  ' "< 30km"
                    _Beobachtung.sample_locality_blur = 5500
                Case 8  ' "< 50km"
                    _Beobachtung.sample_locality_blur = 11000
                Case 9  ' "> 50km"
                    _Beobachtung.sample_locality_blur = 11001
                Case 0
                    ' Nur den Default-Wert als leer annehmen
            End Select
        End With


        _Beobachtung.sample_survey_id = Properties.ID_Survey


        ' Bemerkung goes last in the remark, after the amount, unit and reproduction notes, and
        ' the whole text is trimmed.
        If NZ(oRow.Item("Bemerkung"), "").ToString().Trim() <> "" Then
            If _sbMerkmale.Length > 0 Then _sbMerkmale.Append("\n")
            _sbMerkmale.Append(NZ(oRow.Item("Bemerkung"), "").ToString().Trim())
        End If
        _Beobachtung.remark = _sbMerkmale.ToString().Trim()


        With oRow
            ' Quality codes 1 and 5 both map to UNKNOWN; codes outside 1 to 5 leave
            ' validation_status unset.
            Select Case NZ(.Item("ID_Qualitaet"), 0)
                Case 1  ' "Species unknown"
                    _Beobachtung.validation_status = "UNKNOWN"
                Case 2  ' "Species based on photo, sequence data or voucher"
                    _Beobachtung.validation_status = "VALID"
                Case 3  ' "Species wrong"
                    _Beobachtung.validation_status = "INVALID"
                Case 4  ' "Species more or less identical"
                    _Beobachtung.validation_status = "PROBABLE"
                Case 5  ' "Species proved but not satisfactory quality"
                    _Beobachtung.validation_status = "UNKNOWN"
            End Select
        End With


        ' Prüfdatumwert setzen
        If IsDate(oRow.Item("Datum_GeprueftAm")) Then _Beobachtung.validation_validationTime = CDate(oRow.Item("Datum_GeprueftAm"))
        ' The validation time is set only for a value IsDate accepts; the comment is always set,
        ' empty when the column is missing.
        _Beobachtung.validation_comment = NZ(oRow.Item("Geprueft_Info"), "").ToString().Trim()


        If Properties.UseNoRealObservers Then
            ' Prüfer exportieren oder versteckt übertragen?
            _Beobachtung.validation_validator_id = _PersonID_Hidden
        Else
            ' Wenn vorhanden Prüfer, sonst Bearbeiter
            _Guid = FormatGUID_Std(NZ(oRow.Item("GUID_GeprueftVon"), "").ToString())
            ' The validator uses only GUID_GeprueftVon with no fallback to the other persons; a
            ' missing GUID or a 0 result gives the shared unknown person, and the GUID cache is
            ' shared with the other roles.
            If Not GUID_Empty(_Guid) Then
                ' Wurde für diese Person schon gesucht
                If Not _Mapping_Personen_Found.ContainsKey(_Guid) Then
                    _PersonMappingID = REST.GetPersonID(Properties.SessionToken, Properties.ID_Portal, _Guid)
                    If _PersonMappingID = 0 Then
                        ' Zugehörigen Namen ermitteln oder aus MBCS-Datenbestand verwenden
                        If NZ(oRow.Item("GeprueftVon_Vorname"), "").ToString().Trim() <> "" AndAlso NZ(oRow.Item("GeprueftVon_Nachname"), "").ToString().Trim() <> "" Then
                            _PersonMappingID = REST.CreatePerson(Properties.SessionToken, Properties.ID_Portal, NZ(oRow.Item("GeprueftVon_Vorname"), "").ToString(), NZ(oRow.Item("GeprueftVon_Nachname"), "").ToString(), _Guid)
                        Else
                            _PersonMappingID = REST.CreatePerson(Properties.SessionToken, Properties.ID_Portal, "", NZ(oRow.Item("GeprueftVon"), "").ToString(), _Guid)
                        End If
                    End If


                    ' Save Mapping-Ergebnis
                    _Mapping_Personen_Found.Add(_Guid, _PersonMappingID)
                Else
                    _PersonMappingID = _Mapping_Personen_Found(_Guid)
                End If

                _Beobachtung.validation_validator_id = _PersonMappingID
            End If
            If _Beobachtung.validation_validator_id = 0 Then
                ' Person unknown
                If _PersonID_Unknown = 0 Then
                    _PersonID_Unknown = REST.GetPersonID(Properties.SessionToken, Properties.ID_Portal, "MBCS", Properties.SurveyName)
                    If _PersonID_Unknown = 0 Then
                        _PersonID_Unknown = REST.CreatePerson(Properties.SessionToken, Properties.ID_Portal, "MBCS", Properties.SurveyName, "")
                    End If
                End If

                _Beobachtung.validation_validator_id = _PersonID_Unknown
            End If
        End If


        Return _Beobachtung
    End Function

    ''' <summary>
    ''' Runs during the DoEvents calls inside DoExport. After confirmation it only sets
    ''' CancelQuestioned and closes the window; DoExport notices the state at its next check, lets
    ''' any send already started finish, disposes the window through StopExport and raises
    ''' WorkCanceled. Answering No leaves the run untouched.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _WorkState = clsEnums.eExportState.CancelQuestioned

            If _Progress IsNot Nothing Then
                ' The window is only closed here; the field stays set so StopExport can dispose it
                ' later.
                _Progress.CloseProgress()
            End If
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub
End Class
