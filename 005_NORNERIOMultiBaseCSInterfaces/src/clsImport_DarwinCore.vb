' Imports the rows of a Darwin Core occurrence table (Properties.DataTable_Occurrence) as
' observations, passing them to a batched clsMultiImport. StartImport checks that there is data,
' opens an optional cancellable progress window and calls ImportData. ImportData first loads the
' existing, trashed and deleted GUIDs and this origin's reference numbers, then skips rows that
' are already known. For each remaining row it builds a clsMultiImport_Beobachtung through
' SetDataFromRow and ImportDetails. Source columns are found via Properties.FieldMapping, values
' are translated via Properties.ValueMapping, and species and reference-list checks use per-run
' caches that ClearData empties. Problems go to ImportErrors, counts go to ImportStat, and
' WorkDone or WorkCanceled is raised at the end.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses.Enums
Imports BaseFunctions = NORNERIO.Standard.BaseClasses.clsGlobalFunctions


Public Class clsImport_DarwinCore
    ''' <summary>
    ''' Fixed origin GUID. It is written into GUID_Datenbankherkunft of every new observation, and
    ''' ImportData uses it to load only the ReferenzNr values of records with this same origin, so
    ''' the reference-number duplicate check only sees records imported this way.
    ''' </summary>
    Private Const cGUID_Datenbankherkunft As String = "{11c5f178-e89a-4926-aeb6-046d90436911}"

    Private _GUID_User As String = ""                        'GUID des Benutzers, der den Import durchführt.
    Private _GUID_Import As String = ""                       'GUID der Ausführung dieses Imports, identisch bei allen Beobachtungen mit der gleichen Info über die Importdaten.

    Private _GUID_Herkunft As String = ""

    ''' <summary>
    ''' Declared WithEvents so that _Progress_CancelClicked receives the window's cancel clicks. It
    ''' stays Nothing when ShowProgress is False, which is why every use in the import loop is
    ''' guarded.
    ''' </summary>
    Private WithEvents _Progress As frmProgress

    'Hilfslisten für die Arten:
    Private _Mapping_Arten_Founded As New Dictionary(Of String, Integer)    'Datei wurde via ID_Art exakt gefunden

    ''' <summary>
    ''' Created lazily by the Art property and reused for the similarity lookup that GetIDArt runs
    ''' as its last resort.
    ''' </summary>
    Private _Art As clsArt = Nothing

    'Die Daten
    Private _MultiImport As clsMultiImport = Nothing

    'Zugriff auf die Feldinfos der TargetFields
    Private _ImportTargetFields As clsImportTargetFields

    'Zuordnungstabelle für RefListWerte
    Private _ValidRefListValues As New Dictionary(Of String, String)

    'Für die Übertragung der Detailinfos
    Private _DetailFields_User As New List(Of String)

    '.. List of existing GUID_Daten:
    Private _List_GUID_Daten As List(Of String) = Nothing
    ''' <summary>
    ''' These lists and _List_GUID_Daten are filled at the start of ImportData and set back to
    ''' Nothing by ClearData. ExistsBeobachtung, IsDeletedBeobachtung and
    ''' ExistsBeobachtungReferenzNr read them, so those checks only work while a run is in progress.
    ''' </summary>
    Private _List_GUID_Trash As List(Of String) = Nothing
    Private _List_GUID_Deleted As List(Of String) = Nothing
    Private _List_ReferenzNr As List(Of String) = Nothing

    ''' <summary>
    ''' WorkDone is raised only when the row loop finishes normally. WorkCanceled is raised only
    ''' when a confirmed cancel is seen between rows. Neither event is raised when the import
    ''' throws.
    ''' </summary>
    Public Event WorkDone()
    Public Event WorkCanceled()
    ''' <summary>
    ''' Holds one clsLogItem per problem, carrying the 1-based data row number (0 for a general
    ''' failure). Nothing in this class clears the list, so entries pile up across several runs on
    ''' the same instance.
    ''' </summary>
    Public ReadOnly Property ImportErrors As New List(Of clsLogItem)
    Public ReadOnly Property ImportStat As New clsImportStat
    Public Property Application As clsApplication
    ''' <summary>
    ''' Guards against re-entry. StartImport only goes on from NoImport, ImportData sets InProgress,
    ''' the cancel handler sets CancelQuestioned, and each way out of ImportData puts the state back
    ''' to NoImport.
    ''' </summary>
    Public Property WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport
    ''' <summary>
    ''' Must be set before StartImport. It supplies the occurrence and multimedia tables, the ID and
    ''' species column names, the field and value mappings and the user detail fields.
    ''' </summary>
    Public Property Properties As clsImport_DarwinCore_Properties = Nothing
    Public Property ShowProgress As Boolean = True

    Public Property FileName As String = ""

    ''' <summary>
    ''' Both counters come from ImportStat. Every row, whether imported or skipped, adds one step,
    ''' so after a full run NumWorkDone equals NumToWork.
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

    Public Property GUID_User As String
        Get
            Return _GUID_User
        End Get
        Set(value As String)
            ' The value is trimmed on assignment. Assigning Nothing throws a
            ' NullReferenceException.
            _GUID_User = value.Trim
        End Set
    End Property

    Public Property GUID_Import As String
        Get
            Return _GUID_Import
        End Get
        Set(value As String)
            _GUID_Import = value.Trim
        End Set
    End Property

    Private ReadOnly Property Art As clsArt
        Get
            ' Created on first access, with the current Application, and kept for the life of this
            ' instance.
            If _Art Is Nothing Then _Art = New clsArt(Application)
            Return _Art
        End Get
    End Property

    Private ReadOnly Property ImportTargetFields As clsImportTargetFields
        Get
            ' Created lazily with the Application that is current at first access.
            If _ImportTargetFields Is Nothing Then _ImportTargetFields = New clsImportTargetFields(Application)
            Return _ImportTargetFields
        End Get
    End Property

    Private ReadOnly Property MultiImport As clsMultiImport
        Get
            If _MultiImport Is Nothing Then
                ' Created once and kept for the life of this instance. Observations are buffered
                ' and written in batches according to FlushIntervall_MultiInsert; the explicit
                ' Flush calls in ImportData write whatever is still buffered.
                _MultiImport = New clsMultiImport(Application)
                _MultiImport.FlushIntervall_MultiInsert = 100
                _MultiImport.AllowBulkImport = True
            End If
            Return _MultiImport
        End Get
    End Property


    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' Returns Cancel when a run is already active, when there is no data, or when an exception
    ''' occurs; the exception is logged in ImportErrors with row 0. Otherwise it returns Successful
    ''' once ImportData returns, including when ImportData returned early or the user cancelled.
    ''' </summary>
    Public Function StartImport() As clsEnums.eImportResult

        Try
            ' Guards against re-entry, for example a second start while DoEvents in a running
            ' import lets the UI call in again.
            If WorkState <> clsEnums.eImportState.NoImport Then Return clsEnums.eImportResult.Cancel

            ' The Nothing check must come before the row count. Both cases warn the user without
            ' logging anything.
            If Properties.DataTable_Occurrence Is Nothing Then
                MessageBox.Show("Es sind keine Importdaten vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return clsEnums.eImportResult.Cancel
            End If
            If Properties.DataTable_Occurrence.Rows.Count = 0 Then
                MessageBox.Show("Es sind keine Importdaten vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return clsEnums.eImportResult.Cancel
            End If

            ' The progress maximum equals the row count because each row advances ImportStat by
            ' exactly one WorkStep.
            ImportStat.NumToWork = Properties.DataTable_Occurrence.Rows.Count
            ImportStat.NumDone = 0
            ' _ShowProgress is the backing field of the ShowProgress auto-property.
            If _ShowProgress = True Then
                _Progress = New frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = Application.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = Properties.DataTable_Occurrence.Rows.Count
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Daten werden importiert... Bitte warten..."
                    .Show(Application.System.MainWindow)
                    .Refresh()
                End With
                ' Lets the window paint before the long loop starts. The DoEvents calls inside the
                ' loop are also what allow the cancel button to be handled during the import.
                System.Windows.Forms.Application.DoEvents()
            End If

            'Import der Daten:
            ImportData()

            Return clsEnums.eImportResult.Successful
        Catch ex As Exception
            ' ImportData wraps its failures in a generic exception, so the inner exception's
            ' message carries the actual cause. Both messages are logged together.
            ImportErrors.Add(New clsLogItem(0, "", "", If(ex.InnerException IsNot Nothing, ex.Message & " " & ex.InnerException.Message, ex.Message), 0, True))
            Return (clsEnums.eImportResult.Cancel)
        Finally
            ' Runs on every exit. ImportData usually has already set _Progress to Nothing, and the
            ' null-conditional calls make this cleanup harmless in that case.
            _Progress?.CloseProgress()
            _Progress?.Dispose()
            _Progress = Nothing
        End Try

    End Function

    ''' <summary>
    ''' The GUID is compared in its FormatGUID_Std form, so a match only occurs when the entries in
    ''' _List_GUID_Deleted are stored in that same form.
    ''' </summary>
    Private Function IsDeletedBeobachtung(ByVal GUID_Daten As String) As Boolean
        If _List_GUID_Deleted.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then Return True

        Return False
    End Function

    ''' <summary>
    ''' A GUID found in tblTrash also counts as existing, so a trashed observation is not imported
    ''' again.
    ''' </summary>
    Private Function ExistsBeobachtung(ByVal GUID_Daten As String) As Boolean
        If _List_GUID_Daten.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then Return True

        If _List_GUID_Trash.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then Return True

        Return False
    End Function

    ''' <summary>
    ''' List.Contains compares strings exactly and case-sensitively. ImportData builds the keys as
    ''' the upper-cased ID field name plus ":" plus the raw cell value.
    ''' </summary>
    Private Function ExistsBeobachtungReferenzNr(ByVal ReferenzNr As String) As Boolean
        If _List_ReferenzNr.Contains(ReferenzNr) Then Return True

        Return False

    End Function

    ''' <summary>
    ''' Runs the whole import inside the database's current OLEDB transaction. It returns True when
    ''' it finishes or is cancelled, and wraps any failure in a new exception. Rows with validation
    ''' errors are logged and skipped instead of stopping the run.
    ''' </summary>
    Private Function ImportData() As Boolean
        Dim MultiImport_Beobachtung As clsMultiImport_Beobachtung
        Dim bKeepMultiImport As Boolean = False
        Dim lDataRow As Integer = 0
        Dim GUID_Daten As String = ""
        Dim sReferenzNr As String = ""

        Try
            ' Without a connection and a transaction it returns False before touching WorkState or
            ' the caches, because every lookup below uses that transaction.
            If Application.Database.OLEDBConnection Is Nothing Then Return False
            If Application.Database.OLEDBTransaction Is Nothing Then Return False

            WorkState = clsEnums.eImportState.InProgress

            'Die Mapping-Listen leeren:
            _Mapping_Arten_Founded.Clear()
            ' Clears the caches so that species and reference-list results from an earlier run are
            ' not reused. ClearData in the Finally block clears them again.
            _DetailFields_User.Clear()
            _ValidRefListValues.Clear()

            'Die GUIDs aller Beobachtungen in eine Liste einlesen, um festzustellen, welche Beobachtungen bereits exisitieren.
            _List_GUID_Daten = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDaten", "GUID_Daten")
            ' Trashed observations are loaded by GUID_Daten and deleted ones by GUID_DR, so both
            ' can be compared against the GUID of the incoming row.
            _List_GUID_Trash = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblTrash", "GUID_Daten")
            _List_GUID_Deleted = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDeletedRecords", "GUID_DR")
            ' Only reference numbers of records with this import's origin GUID are loaded.
            ' FormatGUID formats the GUID as a literal that fits the connection's database.
            _List_ReferenzNr = Application.NetObjects.Functions.GetAllValues(Application, "tblDaten", "ReferenzNr", "GUID_Datenbankherkunft=" & clsGlobalFunctions.FormatGUID(cGUID_Datenbankherkunft, Application.Database.OLEDBConnection, ",", True))

            'Die gemappten DetailFelder übernehmen. Diese Liste enthält NUR die Namen der Felder, die gemapped sind:
            For Each sFieldName As String In Properties.UserFields
                ' Keeps only user fields that really exist as columns, so ImportDetails can index
                ' the row by these names without a missing-column error.
                If Properties.DataTable_Occurrence.Columns.Contains(sFieldName) = True Then _DetailFields_User.Add(sFieldName)
            Next

            'Datensätze abarbeiten:
            For Each oRow As DataRow In Properties.DataTable_Occurrence.Rows
                ' Cancel is only seen between rows. The flag is set by the cancel handler while
                ' DoEvents runs. This path writes the rows already buffered before returning.
                If _WorkState = clsEnums.eImportState.CancelQuestioned Then
                    ' Writes the observations already buffered so that they are kept. The Return
                    ' still passes through Finally, so ClearData runs here too.
                    MultiImport.Flush()
                    _WorkState = clsEnums.eImportState.NoImport
                    _Progress?.CloseProgress()
                    _Progress?.Dispose()
                    _Progress = Nothing
                    ' Raises WorkCanceled instead of WorkDone. The state was reset just before, so
                    ' the end-of-loop block would not raise WorkDone anyway.
                    RaiseEvent WorkCanceled()
                    Return True
                End If

                'Eine neue Beobachtung beginnen:
                lDataRow += 1
                ' lDataRow is the 1-based row position used in error logs. It is increased before
                ' the skip checks, so the numbers still match the table when rows are skipped.
                bKeepMultiImport = False

                'Die GUID der Beobachtung ermitteln:
                'Domino: Erstes Feld: ID des Eintrages:  <id xsi:type="xs:string">64a7aaa2-eeb8-47ee-b12c-3093aa2e963d</id>
                GUID_Daten = ""
                sReferenzNr = ""

                ' The ID is looked for in the configured ID column, then in "id", then in
                ' "occurrenceID". The first value that passes IsGUID wins; if none passes,
                ' GUID_Daten is emptied below.
                If clsGlobalFunctions.ColumnContains(oRow.Table, Properties.FieldName_ID) Then
                    GUID_Daten = clsGlobalFunctions.NZ(oRow.Item(Properties.FieldName_ID).ToString.Trim, "")
                End If
                ' Built from the configured ID column's value before any fallback. Example: with
                ' FieldName_ID "catalogNumber" and a cell value of "B-17", the key is
                ' "CATALOGNUMBER:B-17". This lets a row without a GUID still be recognised on a
                ' later import.
                sReferenzNr = Properties.FieldName_ID.ToUpper + ":" + GUID_Daten
                If clsGlobalFunctions.IsGUID(GUID_Daten) = False Then
                    If clsGlobalFunctions.ColumnContains(oRow.Table, "id") Then
                        GUID_Daten = clsGlobalFunctions.NZ(oRow.Item("id").ToString.Trim, "")
                    End If
                End If
                If clsGlobalFunctions.IsGUID(GUID_Daten) = False Then
                    If clsGlobalFunctions.ColumnContains(oRow.Table, "occurrenceID") Then
                        GUID_Daten = clsGlobalFunctions.NZ(oRow.Item("occurrenceID").ToString.Trim, "")
                    End If
                End If

                If clsGlobalFunctions.IsGUID(GUID_Daten) = False Then
                    GUID_Daten = ""
                End If

                ' When no GUID is found, a fresh GUID is generated, so duplicates can then only be
                ' found through the reference number.
                If clsGlobalFunctions.IsGUID(GUID_Daten.Trim) = False Then
                    'Es wurde keine GUID gefunden. Neue erzeugen:
                    GUID_Daten = System.Guid.NewGuid.ToString()

                    'Dann prüfen, ob die Beobachtung auf dieser Basis evtl. bereits vorhanden ist:
                    If ExistsBeobachtungReferenzNr(sReferenzNr) = True Then
                        'Ja. Dann diese Beobachtung überspringen:
                        ImportStat.AddInformation("Beobachtung bereits vorhanden: ReferenzNr: " & sReferenzNr)
                        ' A skipped row still counts as one step that was not imported, so the
                        ' progress bar keeps pace with the rows.
                        ImportStat.WorkStep(False, False)
                        If _Progress IsNot Nothing Then
                            _Progress.Value = ImportStat.NumDone
                            System.Windows.Forms.Application.DoEvents()
                        End If
                        Continue For
                    End If

                Else
                    ' When a real GUID exists, it is the duplicate key itself, so no reference
                    ' number is stored for the observation.
                    sReferenzNr = ""

                    'Prüfen, ob die Beobachtung bereits vorhanden ist
                    'Ist aufgrund der ID der Beobachtung nicht vorhanden
                    'Prüfen, ob der Datensatz bereits gelöscht wurde:
                    If IsDeletedBeobachtung(GUID_Daten) = True Then
                        'Ja. Dann diese Beobachtung überspringen:
                        ImportStat.AddInformation("Beobachtung bereits gelöscht: GUID_Daten: " + clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
                        ' Deleted records are checked first and reported as deleted. Because
                        ' tblDeletedRecords is a separate list, this keeps an observation that was
                        ' removed on purpose from coming back.
                        ImportStat.WorkStep(False, False)
                        If _Progress IsNot Nothing Then
                            _Progress.Value = ImportStat.NumDone
                            System.Windows.Forms.Application.DoEvents()
                        End If
                        Continue For
                    End If

                    ' Covers both live records and trashed records.
                    If ExistsBeobachtung(GUID_Daten) = True Then
                        'Ja. Dann diese Beobachtung überspringen:
                        ImportStat.AddInformation("Beobachtung bereits vorhanden: GUID_Daten: " + clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
                        ImportStat.WorkStep(False, False)
                        If _Progress IsNot Nothing Then
                            _Progress.Value = ImportStat.NumDone
                            System.Windows.Forms.Application.DoEvents()
                        End If
                        Continue For
                    End If

                End If

                'Ein Import-Objekt erzeugen:
                MultiImport_Beobachtung = New clsMultiImport_Beobachtung(Application, GUID_Daten)
                With MultiImport_Beobachtung
                    ' Every observation created in this run gets the same user, origin, import
                    ' GUID and this flag.
                    .Flag_LastImport = True
                    .GUID_User = _GUID_User
                    .GUID_Datenbankherkunft = cGUID_Datenbankherkunft
                    .GUID_Import = _GUID_Import
                    .ReferenzNr = sReferenzNr
                End With


                'Infos in das Import-Objekt übertragen:
                bKeepMultiImport = bKeepMultiImport Or SetDataFromRow(oRow, lDataRow, MultiImport_Beobachtung)

                ' Any validation error from SetDataFromRow drops the whole observation. Its
                ' messages are already in ImportErrors, so only the counter and progress are
                ' updated here.
                If bKeepMultiImport Then
                    'Es ist ein Fehler aufgetreten. Dann diese Beobachtung beim Import überspringen:
                    ImportStat.WorkStep(False, False)
                    If _Progress IsNot Nothing Then
                        _Progress.Value = ImportStat.NumDone
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Else
                    'Die Beobachtung zum Import übergeben:
                    If MultiImport.Add_Beobachtung(MultiImport_Beobachtung) = True Then
                        ' WorkStep(True, …) counts the row as imported. The failure branch below
                        ' counts it as not imported and logs a generic error.
                        ImportStat.WorkStep(True, False)
                        If _Progress IsNot Nothing Then
                            _Progress.Value = ImportStat.NumDone
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    Else
                        ImportStat.WorkStep(False, False)
                        AddImportError(oRow, lDataRow, "", "", "Die Beobachtung konnte nicht erzeugt werden.")

                        If _Progress IsNot Nothing Then
                            _Progress.Value = ImportStat.NumDone
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If
                    ' Releases the reference. After Add_Beobachtung the buffered observation
                    ' belongs to MultiImport.
                    MultiImport_Beobachtung = Nothing
                End If

            Next

            'Und alles abschließende übertragen:
            MultiImport.Flush()

            ' Runs only when the loop ended normally; the cancel path has already returned with
            ' the state set to NoImport.
            If _WorkState <> clsEnums.eImportState.NoImport Then
                _WorkState = clsEnums.eImportState.NoImport
                _Progress?.CloseProgress()
                _Progress = Nothing
                RaiseEvent WorkDone()
            End If

            Return True

        Catch ex As Exception

            ' The state is reset so a later StartImport is allowed. The wrapped exception is
            ' caught and logged by StartImport.
            _WorkState = clsEnums.eImportState.NoImport
            _Progress?.CloseProgress()
            _Progress = Nothing
            Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)

        Finally

            ' Always runs, on success, cancel or error. It drops the lookup lists and caches, so
            ' the Exists checks cannot be used after a run.
            ClearData()

            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress.Dispose()
                _Progress = Nothing
            End If

        End Try

    End Function

    ''' <summary>
    ''' Copies one row into the observation and returns True when the row must be skipped. It keeps
    ''' checking after the first problem so that all errors are logged. The exception is a species
    ''' without a category, which returns at once and skips the remaining fields and details.
    ''' </summary>
    Private Function SetDataFromRow(oRow As DataRow, lDataRow As Integer, oMultiImport_Beobachtung As clsMultiImport_Beobachtung) As Boolean
        Dim bKeepMultiImport As Boolean = False
        Dim sValue As String = ""
        Dim sValue_MappingValue As String = ""
        Dim sErrorMsg As String = ""
        Dim lID_Art As Integer = 0
        Dim lID_Kategorie As Integer = 0
        Dim lID_Gruppe As Integer = 0
        Dim lID_Art_Neu As Integer = 0
        Dim sName_Art_Unknown As String = ""
        Dim lanz As Double = 0
        Dim sBreite As Double = 0.0

        With oMultiImport_Beobachtung

            '================================================================================================
            'LÄNGENGRAD:
            sValue = GetValueFromMappingFields(oRow, GetMappingFields("xWGS84"))
            ' The longitude must be numeric and is parsed with "." as the decimal separator. If it
            ' is missing, lanz stays 0 and the row is already flagged.
            If BaseFunctions.IsNumber(sValue) = False Then
                AddImportError(oRow, lDataRow, "decimalLongitude", sValue, "Kein gültiger Wert für die geogr. Länge vorhanden.")
                bKeepMultiImport = True
            Else
                lanz = clsGlobalFunctions.StringToDouble(sValue, ".")
            End If

            'BREITENGRAD:
            sValue = GetValueFromMappingFields(oRow, GetMappingFields("yWGS84"))
            If BaseFunctions.IsNumber(sValue) = False Then
                AddImportError(oRow, lDataRow, "decimalLatitude", sValue, "Kein gültiger Wert für die geogr. Breite vorhanden.")
                bKeepMultiImport = True
            Else
                sBreite = clsGlobalFunctions.StringToDouble(sValue, ".")
            End If

            'KOORDINATE:
            If .SetNewFundpunkt(lanz, sBreite, 4326, BaseClasses.clsEnums.eToleranz.ToleranzNiedrig) = False Then
                AddImportError(oRow, lDataRow, "Koordinate", "X: " & lanz & ", Y: " & sBreite, "Die angegebenen Werte können nicht verwendet werden.")
                bKeepMultiImport = True
            End If

            'ART:
            lID_Art = 0
            ' These are reset per row because the species ID and category also select the
            ' reference-list checks further down.
            lID_Kategorie = 0
            sName_Art_Unknown = ""
            ' The species text is first translated through ValueMapping. For example, a mapping
            ' key "ID_ART|PARUS MAJOR" with the value "123" yields ID_Art 123 without any database
            ' lookup.
            If Properties.DataTable_Occurrence.Columns.Contains(Properties.FieldName_Art) Then
                sValue = clsGlobalFunctions.NZ(oRow.Item(Properties.FieldName_Art), "").ToString.Trim
                sValue_MappingValue = GetMappingValue("ID_Art", sValue)
                If BaseFunctions.IsNumber(sValue_MappingValue) Then
                    lID_Art = CInt(sValue_MappingValue)
                End If

                'Validiert die ID_Art:
                If Application.NetObjects.Functions.IsDummyArt(lID_Art) Then sName_Art_Unknown = sValue
                ' Without a mapping, GetIDArt resolves the text by ID, by scientific name, by
                ' German name or by similarity, in that order.
                If lID_Art = 0 Then
                    lID_Art_Neu = GetIDArt(sValue)
                    If lID_Art_Neu > 0 Then
                        lID_Art = lID_Art_Neu
                    End If

                    'Hier wird geprüft, ob der Name eine Dummy-Bezeichnung ist:
                    If Application.NetObjects.Functions.IsDummyArt(lID_Art) Then sName_Art_Unknown = sValue

                End If

            End If

            With oMultiImport_Beobachtung

                If lID_Art = 0 Then

                    If sValue.Trim = "" Then
                        AddImportError(oRow, lDataRow, "Art", "", "Es ist keine Artangabe vorhanden.")
                        bKeepMultiImport = True
                    Else
                        AddImportError(oRow, lDataRow, "Art", sValue, "Die ID_Art konnte nicht ermittelt werden.")
                        bKeepMultiImport = True
                    End If

                Else
                    ' A species whose ArtData has category 0 cannot be stored. The early return
                    ' skips date, reference lists and details, and keeps only the errors logged so
                    ' far.
                    lID_Kategorie = Application.NetObjects.ArtData.ArtData(lID_Art).ID_Kategorie
                    lID_Gruppe = Application.NetObjects.ArtData.ArtData(lID_Art).ID_Gruppe
                    If lID_Kategorie = 0 Then
                        AddImportError(oRow, lDataRow, "Art", "", "Es ist keine gültige Artangabe vorhanden.")
                        bKeepMultiImport = True
                        Return True
                    Else
                        .ID_Kategorie = lID_Kategorie

                        ' A dummy species is stored through its category and the source name
                        ' instead of an ID_Art, so the original text is not lost.
                        If sName_Art_Unknown.Trim <> "" Then .SetDummyArt(lID_Kategorie, sName_Art_Unknown) Else .ID_Art = lID_Art
                    End If
                End If

            End With

            'Datum der Beobachtung ermitteln:
            sValue = GetValueFromMappingFields(oRow, GetMappingFields("Datum"))
            ' An empty date is allowed. Only a non-empty value that is not a date is an error, and
            ' such a value still falls through to the year and month fallback below.
            If sValue.Trim <> "" AndAlso IsDate(sValue) = False Then
                AddImportError(oRow, lDataRow, "Datum", sValue.Trim, "Es ist kein gültiges Datum vorhanden.")
                bKeepMultiImport = True
            End If

            ' IsDate and CDate use the current culture, so how a text like "03/04/2020" is read
            ' depends on the machine's regional settings.
            If IsDate(sValue) Then
                'Das Feld Datum ist als vollständiges Datum gefüllt:
                .Datum = CDate(sValue)
                .Monat = CDate(sValue).Month
                .Jahr = CDate(sValue).Year
            Else
                'Wir löschen die Variable und suchen einzeln nach Jahr und Monat.
                sValue = ""

                'JAHR:
                sValue = GetValueFromMappingFields(oRow, GetMappingFields("Jahr"))
                ' The fallback year is accepted only when it is above 1000 and not in the future.
                ' The month is read only when the year was accepted and must be between 1 and 12.
                ' For example, "2021" with "7" gives year 2021 and month 7, while month "13" is
                ' ignored.
                If BaseFunctions.IsNumber(sValue) Then
                    If CInt(sValue) > 1000 AndAlso CInt(sValue) <= Now.Year Then
                        'Jahr wurde korrekt ermittelt:
                        .Jahr = CInt(sValue)

                        sValue = GetValueFromMappingFields(oRow, GetMappingFields("Monat"))
                        If BaseFunctions.IsNumber(sValue) Then
                            If CInt(sValue) > 0 AndAlso CInt(sValue) <= 12 Then
                                'Monat wurde korrekt ermittelt:
                                .Monat = CInt(sValue)
                            End If
                        End If

                    End If
                End If

            End If

            'Verhalten:
            sValue = GetMappingValue("ID_Verhalten", GetValueFromMappingFields(oRow, GetMappingFields("ID_Verhalten")))
            ' GetMappingValue returns "" for unmapped text, so only values listed in ValueMapping
            ' can reach this check. A raw numeric ID from the file is not used directly.
            If BaseFunctions.IsNumber(sValue) Then
                If IsValidRefListValue(lID_Art, lID_Kategorie, lID_Gruppe, clsTables.eTables.tblVerhalten, 0, CInt(sValue), sErrorMsg) = True Then
                    .ID_Verhalten = CInt(sValue)
                Else
                    ' An invalid value does not drop the row. It is logged and kept as detail text
                    ' instead, but only when the category is known; with category 0 the row is
                    ' already flagged.
                    If lID_Kategorie > 0 Then
                        AddImportError(oRow, lDataRow, "Verhalten", sValue, sErrorMsg)
                        .Add_Detail(0, "Darwin Core: Verhalten", sValue)
                    End If
                End If
            End If

            'Reproduktion:
            sValue = GetMappingValue("ID_Reproduktion", GetValueFromMappingFields(oRow, GetMappingFields("ID_Reproduktion")))
            If BaseFunctions.IsNumber(sValue) Then
                If IsValidRefListValue(lID_Art, lID_Kategorie, lID_Gruppe, clsTables.eTables.tblReproduktion, 0, CInt(sValue), sErrorMsg) = True Then
                    .ID_Reproduktion = CInt(sValue)
                Else
                    If lID_Kategorie > 0 Then
                        AddImportError(oRow, lDataRow, "Reproduktion", sValue, sErrorMsg)
                        .Add_Detail(0, "Darwin Core: Reproduktion", sValue)
                    End If
                End If
            End If

            'Einheit:
            sValue = GetMappingValue("ID_Einheit", GetValueFromMappingFields(oRow, GetMappingFields("ID_Einheit")))
            If BaseFunctions.IsNumber(sValue) Then
                If IsValidRefListValue(lID_Art, lID_Kategorie, lID_Gruppe, clsTables.eTables.tblEinheiten, 0, CInt(sValue), sErrorMsg) = True Then
                    .ID_Einheit = CInt(sValue)
                Else
                    If lID_Kategorie > 0 Then
                        AddImportError(oRow, lDataRow, "Einheit", sValue, sErrorMsg)
                        .Add_Detail(0, "Darwin Core: Einheit", sValue)
                    End If
                End If
            End If

            'Qualität:
            sValue = GetMappingValue("ID_Qualitaet", GetValueFromMappingFields(oRow, GetMappingFields("ID_Qualitaet")))
            ' Quality and the count accuracy are set from the mapped value without any
            ' reference-list check.
            If BaseFunctions.IsNumber(sValue) = True Then
                .ID_Qualitaet = CInt(sValue)
            End If

            'Anzahl:
            sValue = GetValueFromMappingFields(oRow, GetMappingFields("Anzahl_Min"))
            If BaseFunctions.IsNumber(sValue) = True Then
                ' CInt throws an OverflowException for numbers outside the Integer range. The
                ' exception ends the whole import, not just this row.
                .AnzahlMin = CInt(sValue)
            End If

            'ID_GenauigkeitAnzahl:
            sValue = GetMappingValue("ID_Genauigkeit_Anzahl", GetValueFromMappingFields(oRow, GetMappingFields("ID_Genauigkeit_Anzahl")))
            If BaseFunctions.IsNumber(sValue) = True Then
                .ID_GenauigkeitAnzahl = CInt(sValue)
            End If

            'Ortsbezeichnung:
            sValue = GetValueFromMappingFields(oRow, GetMappingFields("Ortsbezeichnung"))
            ' Set even when empty, since GetValueFromMappingFields returns "" when nothing is
            ' mapped.
            .Ortsbezeichnung = sValue

            'Oberflächenhöhe:
            sValue = GetValueFromMappingFields(oRow, GetMappingFields("Hoehe"))
            ' The height is only set for numeric text; anything else is ignored without an error.
            If BaseFunctions.IsNumber(sValue.Trim) = True Then
                .Hoehe = CInt(sValue.Trim)
            End If

            'DETAILS:
            bKeepMultiImport = bKeepMultiImport OrElse ImportDetails(oRow, lDataRow, oMultiImport_Beobachtung)

        End With

        ' Also carries the result of ImportDetails, which never flags a row itself.
        Return bKeepMultiImport

    End Function

    ''' <summary>
    ''' Adds the free-text details to the observation: the mapped user fields, the record license,
    ''' the media identifiers with their license, the occurrenceID and the source. It returns False
    ''' or throws a wrapped exception; it never asks for the row to be skipped.
    ''' </summary>
    Private Function ImportDetails(oRow As DataRow, lDataRow As Integer, oMultiImport_Beobachtung As clsMultiImport_Beobachtung) As Boolean
        Dim bKeepMultiImport As Boolean = False
        Dim sValue As String
        Dim sTemp As String
        Dim sGUID_Daten As String = ""
        Dim oMedien() As DataRow
        Dim lNumMedien As Integer = 0
        Dim enumLizenz As BaseClasses.clsEnums.eCreativeCommonsLicense = -1
        Dim sLizenz As String = ""

        Try
            With oMultiImport_Beobachtung

                'Die gemappten DetailFelder übernehmen. Diese Liste enthält NUR die Namen der Felder, die gemapped sind:
                For Each sFieldName As String In _DetailFields_User
                    ' Empty user fields are skipped so that no empty details are stored.
                    sValue = clsGlobalFunctions.NZ(oRow.Item(sFieldName), "")
                    If sValue.Trim() = "" Then Continue For

                    sTemp = sFieldName.Trim()
                    ' Strips the prefixes one after the other. For example,
                    ' "BENUTZER_DETAIL_Habitat_Typ" becomes "DETAIL_Habitat_Typ", then
                    ' "Habitat_Typ", and is stored under the caption "Darwin Core: Habitat Typ".
                    If sTemp.Trim().ToUpper().StartsWith("BENUTZER_") Then sTemp = sTemp.Substring(9)
                    If sTemp.Trim().ToUpper().StartsWith("DETAIL_") Then sTemp = sTemp.Substring(7)

                    .Add_Detail(0, "Darwin Core: " + sTemp.Replace("_", " ").Trim, sValue.Trim)

                Next

                'Spezielle Werte übernehmen:
                'Die Lizenz:
                'The license under which the record is published. Suggested practice is to use a link to a web
                '   document containing the text of the license or, if necessary, the license text itself. Example: http://creativecommons.org/publicdomain/zero/1.0/, http://opendatacommons.org/licenses/by/, http://opendatacommons.org/licenses/by/
                If oRow.Table.Columns.Contains("license") = True Then
                    ' A license text that is present is always stored. A recognised license is
                    ' stored as the enum's description, and anything else is stored as the raw
                    ' text.
                    sValue = clsGlobalFunctions.NZ(oRow.Item("license"), "")
                    If sValue.Trim() <> "" Then
                        ' A result of -1 or lower keeps the raw text, matching the -1 that
                        ' enumLizenz starts with.
                        enumLizenz = Application.NetObjects.Functions.GetCreativeCommonsLicense(sValue.Trim())
                        If enumLizenz > -1 Then
                            sValue = BaseClasses.clsEnums.GetEnumDescription(enumLizenz)
                        End If
                        .Add_Detail(0, "Darwin Core: Lizenz", sValue.Trim())
                    End If
                End If

                'Die Multimedia-Infos:
                sLizenz = ""
                ' Datatable_MultiMedia must not be Nothing, even when the file has no media.
                If Properties.Datatable_MultiMedia.Rows.Count > 0 Then
                    If Properties.Datatable_MultiMedia.Columns.Contains("identifier") = True Then

                        ' Media rows are linked through the value of the same ID column name in
                        ' the multimedia table. Quotes are doubled so the value is valid inside
                        ' the DataTable.Select filter.
                        sGUID_Daten = clsGlobalFunctions.NZ(oRow.Item(Properties.FieldName_ID), "")

                        oMedien = Properties.Datatable_MultiMedia.Select(Properties.FieldName_ID + "='" + sGUID_Daten.Replace("'", "''") + "'")
                        For Each oRowMedien As DataRow In oMedien
                            'Mehrere Einträge sind möglich:
                            lNumMedien += 1
                            ' Each linked media row becomes its own numbered detail, for example
                            ' "Darwin Core: Media 1" and "Darwin Core: Media 2".
                            sValue = clsGlobalFunctions.NZ(oRowMedien.Item("identifier"), "")
                            .Add_Detail(0, "Darwin Core: Media " & lNumMedien, sValue)

                            ' Only the first non-empty media license is kept; licenses on later
                            ' media rows are ignored.
                            If sLizenz.Trim = "" Then
                                'Die Lizenz setzen. Nur eine globale Lizenz angenommen:
                                sLizenz = clsGlobalFunctions.NZ(oRowMedien.Item("license"), "")
                            End If
                        Next
                    End If
                End If
                If sLizenz.Trim <> "" Then
                    enumLizenz = Application.NetObjects.Functions.GetCreativeCommonsLicense(sLizenz.Trim())
                    If enumLizenz > -1 Then
                        sLizenz = BaseClasses.clsEnums.GetEnumDescription(enumLizenz)
                    End If
                    .Add_Detail(0, "Darwin Core: Media-Lizenz", sLizenz)
                End If

                ' The occurrenceID is stored as a detail even when it was already used as
                ' GUID_Daten, so the source ID stays visible.
                If oRow.Table.Columns.Contains("occurrenceID") = True Then
                    sValue = clsGlobalFunctions.NZ(oRow.Item("occurrenceID"), "")
                    If sValue.Trim <> "" Then .Add_Detail(0, "Darwin Core: occurrenceID", sValue.Trim)
                End If

                If oRow.Table.Columns.Contains("institutionCode") = True Then
                    sValue = clsGlobalFunctions.NZ(oRow.Item("institutionCode"), "")
                    ' The institution code becomes the observation's source (Quelle).
                    If sValue.Trim <> "" Then .Quelle = sValue.Trim
                End If

            End With

            Return bKeepMultiImport

        Catch ex As Exception

            ' Wraps the failure so that ImportData's error handling and the StartImport log
            ' receive one message for it.
            Throw New Exception("Der Import von Beobachtungsdetails in die Datenbank war nicht erfolgreich.", ex)

        End Try

    End Function

    ''' <summary>
    ''' FieldMapping is keyed by source column, with the target field as its value. The function
    ''' returns every source column whose target key matches, ignoring case. For example, two
    ''' columns mapped to "Datum" both come back, in dictionary order.
    ''' </summary>
    Private Function GetMappingFields(ByVal Key As String) As List(Of String)
        Dim Result As New List(Of String)
        Dim sKey As String

        sKey = Key.Trim.ToUpper
        For Each v As KeyValuePair(Of String, clsImportTargetField) In Properties.FieldMapping
            If v.Value.Key.Trim.ToUpper = sKey Then Result.Add(v.Key)
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Lookup keys have the form FIELD|VALUE, trimmed and upper-cased. For example, field
    ''' "ID_Verhalten" with value " flying" looks up "ID_VERHALTEN|FLYING". Empty or unmapped values
    ''' give "".
    ''' </summary>
    Private Function GetMappingValue(ByVal FieldName As String, ByVal SourceValue As String) As String
        If SourceValue.Trim = "" Then Return ""

        If Properties.ValueMapping.ContainsKey(FieldName.Trim.ToUpper + "|" + SourceValue.Trim.ToUpper) = False Then Return ""
        Return Properties.ValueMapping(FieldName.Trim.ToUpper + "|" + SourceValue.Trim.ToUpper)
    End Function

    ''' <summary>
    ''' Checks a reference-list ID against the category flag and then against InvalidRefListItems,
    ''' and gives the reason through ErrorMsg. The cache key is the table's numeric enum value, the
    ''' UF, the value and ID_Art, for example "7|0|5|123". Only failures are stored in the cache.
    ''' </summary>
    Private Function IsValidRefListValue(ByVal ID_Art As Integer, ID_Kategorie As Integer, ID_Gruppe As Integer, Table As clsTables.eTables, ByVal ID_UF As Integer, ByVal RefListValue As Integer, ByRef ErrorMsg As String) As Boolean
        Dim sKey As String = CStr(Table) & "|" & ID_UF & "|" & RefListValue & "|" & ID_Art

        ' A cached entry returns its stored message through ErrorMsg. An empty message is read as
        ' valid.
        If _ValidRefListValues.ContainsKey(sKey) = True Then
            ErrorMsg = _ValidRefListValues(sKey)
            If ErrorMsg.Trim = "" Then Return True Else Return False
        End If

        'Flag_ID_Kategorie prüfen:
        Dim oTable As New clsTable(Table)
        Dim bValid As Boolean = False
        Dim sMessage_OldValue As String

        Select Case Table

            Case clsTables.eTables.tblVerhalten, _
                 clsTables.eTables.tblEinheiten, _
                 clsTables.eTables.tblAlter, _
                 clsTables.eTables.tblNachweistyp, _
                 clsTables.eTables.tblReproduktion

                ' For the listed tables, the row of the value must have a true Flag_<category>
                ' column. For example, category 3 and value 5 read Flag_3 where the key is 5. Null
                ' or category 0 counts as invalid.
                If ID_Kategorie = 0 Then bValid = False Else bValid = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Flag_" & ID_Kategorie, oTable.TableName, oTable.KeyFieldName & "=" & RefListValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)

            ' Other tables skip the category flag check and go straight to the InvalidRefListItems
            ' check.
            Case Else
                bValid = True

        End Select

        ' The value's display text is looked up so the error message can quote it. Unknown IDs get
        ' the shorter message.
        If bValid = False Then
            Select Case Table

                Case clsTables.eTables.tblAlter
                    sMessage_OldValue = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Altersdefinition", "tblAlter", "ID_Alter=" & RefListValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Trim
                    If sMessage_OldValue <> "" Then
                        ErrorMsg = "Der Wert «" + sMessage_OldValue + "» im Feld Alter ist für die angegebene Kategorie nicht gültig."
                    Else
                        ErrorMsg = "Der Wert im Feld Alter ist nicht gültig."
                    End If

                Case clsTables.eTables.tblNachweistyp
                    sMessage_OldValue = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Nachweistyp", "tblNachweistyp", "ID_Nachweistyp=" & RefListValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Trim
                    If sMessage_OldValue <> "" Then
                        ErrorMsg = "Der Wert «" + sMessage_OldValue + "» im Feld Nachweistyp ist für die angegebene Kategorie nicht gültig."
                    Else
                        ErrorMsg = "Der Wert im Feld Nachweistyp ist nicht gültig."
                    End If

                Case clsTables.eTables.tblReproduktion
                    sMessage_OldValue = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Reproduktion", "tblReproduktion", "ID_Reproduktion=" & RefListValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Trim
                    If sMessage_OldValue <> "" Then
                        ErrorMsg = "Der Wert «" + sMessage_OldValue + "» im Feld Reproduktion ist für die angegebene Kategorie nicht gültig."
                    Else
                        ErrorMsg = "Der Wert im Feld Reproduktion ist nicht gültig."
                    End If

                Case clsTables.eTables.tblVerhalten
                    sMessage_OldValue = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Verhalten", "tblVerhalten", "ID_Verhalten=" & RefListValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Trim
                    If sMessage_OldValue <> "" Then
                        ErrorMsg = "Der Wert «" + sMessage_OldValue + "» im Feld Verhalten ist für die angegebene Kategorie nicht gültig."
                    Else
                        ErrorMsg = "Der Wert im Feld Verhalten ist nicht gültig."
                    End If

                Case clsTables.eTables.tblEinheiten
                    sMessage_OldValue = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Einheit", "tblEinheiten", "ID_Einheit=" & RefListValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString.Trim
                    If sMessage_OldValue <> "" Then
                        ErrorMsg = "Der Wert «" + sMessage_OldValue + "» im Feld Einheit ist für die angegebene Kategorie nicht gültig."
                    Else
                        ErrorMsg = "Der Wert im Feld Einheit ist nicht gültig."
                    End If

            End Select

            ' The failure is cached, so later rows with the same key skip both database lookups.
            _ValidRefListValues.Add(sKey, ErrorMsg)
            Return False

        Else

            ' The second check also depends on the configured state (Bundesland), the species
            ' group and the species.
            If Application.NetObjects.InvalidRefListItems.IsItemValid(Table, RefListValue, ID_Kategorie, ID_Gruppe, ID_Art, Application.System.Bundesland, ErrorMsg) = False Then
                _ValidRefListValues.Add(sKey, ErrorMsg)
                Return False
            Else
                Return True
            End If

        End If

    End Function

    ''' <summary>
    ''' Resolves species text to a valid ID_Art, caching the result per trimmed text, including
    ''' misses as 0. The order is numeric ID, scientific name, German name, then similarity through
    ''' clsArt.ArtFromString. Each later stage runs only when no earlier stage cached a hit, and
    ''' every hit passes through GetValidID_Art.
    ''' </summary>
    Private Function GetIDArt(ByVal sTemp As String) As Integer
        Try

            If _Mapping_Arten_Founded.ContainsKey(sTemp.Trim) = False Then

                ' Numeric text is treated as an ID_Art and checked for existence in tblArten.
                If BaseFunctions.IsNumber(sTemp.Trim) = True Then
                    'Dann wurde die ID_Art angegeben:
                    GetIDArt = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Art", "tblArten", "ID_Art=" & sTemp.Trim, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)
                    ' A found ID is passed through GetValidID_Art. A result of 0 or less is not
                    ' cached, so the name lookups below still run.
                    GetIDArt = Application.NetObjects.Functions.GetValidID_Art(Application, GetIDArt)
                    If GetIDArt > 0 Then _Mapping_Arten_Founded.Add(sTemp.Trim, GetIDArt)
                End If

            End If

            'Die Artbezeichnung ist nicht voll numerisch.
            'Prüfen, ob die Art gelistet ist:
            Select Case Application.Database.DBMS
                ' PostgreSQL and Oracle compare upper-cased text. Other databases depend on their
                ' own collation. With LIKE, "%" or "_" in the source text act as wildcards.
                Case eDBMS.ePostGreSQL, eDBMS.eOracle
                    'Suche nach der wissenschaftlichen Bezeichnung:
                    If _Mapping_Arten_Founded.ContainsKey(sTemp.Trim) = False Then
                        GetIDArt = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Art", "tblArten", "LTRIM(RTRIM(UPPER(Art_wissenschaftlich))) LIKE UPPER('" & sTemp.Trim().Replace("'", "''") & "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)
                        If GetIDArt > 0 Then
                            GetIDArt = Application.NetObjects.Functions.GetValidID_Art(Application, GetIDArt)
                            If GetIDArt > 0 Then _Mapping_Arten_Founded.Add(sTemp.Trim, GetIDArt)
                        End If
                    End If
                Case Else
                    'Suche nach der wissenschaftlichen Bezeichnung:
                    If _Mapping_Arten_Founded.ContainsKey(sTemp.Trim) = False Then
                        GetIDArt = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Art", "tblArten", "LTRIM(RTRIM(Art_wissenschaftlich)) LIKE '" & sTemp.Trim().Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)
                        If GetIDArt > 0 Then
                            GetIDArt = Application.NetObjects.Functions.GetValidID_Art(Application, GetIDArt)
                            If GetIDArt > 0 Then _Mapping_Arten_Founded.Add(sTemp.Trim, GetIDArt)
                        End If
                    End If
            End Select

            'Wurde die Art nicht gefunden, so suchen wir nach der dt. Bezeichnung:
            Select Case Application.Database.DBMS
                ' The German name is searched only when the scientific name search cached nothing.
                Case eDBMS.ePostGreSQL, eDBMS.eOracle
                    'In der dt. Bezeichnung:
                    If _Mapping_Arten_Founded.ContainsKey(sTemp.Trim) = False Then
                        GetIDArt = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Art", "tblArten", "LTRIM(RTRIM(UPPER(Art_Deutsch))) LIKE UPPER('" & sTemp.Trim().Replace("'", "''") & "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)
                        If GetIDArt > 0 Then
                            GetIDArt = Application.NetObjects.Functions.GetValidID_Art(Application, GetIDArt)
                            If GetIDArt > 0 Then _Mapping_Arten_Founded.Add(sTemp.Trim, GetIDArt)
                        End If
                    End If
                Case Else
                    'In der dt. Bezeichnung:
                    If _Mapping_Arten_Founded.ContainsKey(sTemp.Trim) = False Then
                        GetIDArt = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Art", "tblArten", "LTRIM(RTRIM(Art_Deutsch)) LIKE '" & sTemp.Trim().Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)
                        If GetIDArt > 0 Then
                            GetIDArt = Application.NetObjects.Functions.GetValidID_Art(Application, GetIDArt)
                            If GetIDArt > 0 Then _Mapping_Arten_Founded.Add(sTemp.Trim, GetIDArt)
                        End If
                    End If
            End Select

            'Wurde die Art nicht gefunden, so prüfen wir auf ähnliche Artbezeichnungen:
            If _Mapping_Arten_Founded.ContainsKey(sTemp.Trim) = False Then
                ' The last resort is the similarity search through the shared clsArt instance;
                ' only a positive ID is accepted.
                If Art.ArtFromString(sTemp.Trim, Nothing, False) = True Then
                    If Art.ID_Art > 0 Then
                        GetIDArt = Application.NetObjects.Functions.GetValidID_Art(Application, Art.ID_Art)
                        If GetIDArt > 0 Then _Mapping_Arten_Founded.Add(sTemp.Trim, GetIDArt)
                    End If
                End If
            End If

            ' A miss is cached as 0, so the same unknown text later skips all the database
            ' lookups.
            If _Mapping_Arten_Founded.ContainsKey(sTemp.Trim) = True Then
                Return _Mapping_Arten_Founded(sTemp.Trim)
            Else
                _Mapping_Arten_Founded.Add(sTemp.Trim, 0)
            End If

            Return 0

        Catch ex As Exception

            Throw New Exception("Das Ermitteln einer Art war nicht erfolgreich.", ex)

        End Try
    End Function

    ''' <summary>
    ''' Empties the per-run caches and drops the lookup lists. ImportData calls it in its Finally
    ''' block, and it is also public for callers.
    ''' </summary>
    Public Sub ClearData()

        If _Mapping_Arten_Founded IsNot Nothing Then _Mapping_Arten_Founded.Clear()
        If _DetailFields_User IsNot Nothing Then _DetailFields_User.Clear()
        If _ValidRefListValues IsNot Nothing Then _ValidRefListValues.Clear()

        _List_GUID_Trash = Nothing
        _List_GUID_Deleted = Nothing
        _List_GUID_Daten = Nothing
        _List_ReferenzNr = Nothing

    End Sub

    ''' <summary>
    ''' Returns the first non-empty, trimmed value among the mapped columns. With AppendValues it
    ''' joins all non-empty values instead, for example "a" and "b" become "a" &amp; vbNewLine &amp;
    ''' "b". It returns "" when nothing matches.
    ''' </summary>
    Private Function GetValueFromMappingFields(ByVal oRow As DataRow, ByVal oMappingFields As List(Of String), Optional ByVal AppendValues As Boolean = False, Optional ByVal AppendSign As String = vbNewLine) As String
        Dim sTemp As String
        Dim oAppendBuilder As New Text.StringBuilder
        If oMappingFields.Count = 0 Then Return ""

        For Each sKey As String In oMappingFields
            ' Mapped columns that do not exist in this table are skipped instead of causing an
            ' error.
            If oRow.Table.Columns.Contains(sKey) = False Then Continue For

            sTemp = clsGlobalFunctions.NZ(oRow.Item(sKey), "").ToString.Trim
            If sTemp <> "" Then
                If AppendValues = False Then Return sTemp

                If oAppendBuilder.Length > 0 Then oAppendBuilder.Append(AppendSign)
                oAppendBuilder.Append(sTemp)
            End If
        Next

        Return oAppendBuilder.ToString

    End Function

    Private Sub AddImportError(ByVal oRow As DataRow, ByVal lDataRow As Integer, Optional ByVal sFieldCaption As String = "", Optional ByVal sFieldValue As String = "", Optional ByVal sErrorMsg As String = "")
        ' Each error is logged with the 1-based data row number, the field caption, the value and
        ' the message.
        ImportErrors.Add(New clsLogItem(lDataRow, sFieldCaption, sFieldValue, sErrorMsg, 0, True))
    End Sub

    ''' <summary>
    ''' After the user confirms, only the state flag is set. ImportData sees it at the start of the
    ''' next row, during a DoEvents call, and then flushes the buffered rows and stops.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            WorkState = clsEnums.eImportState.CancelQuestioned
        End If
    End Sub

End Class
