' Exports ringing and recapture records for a set of observations to a delimited text file, in one
' of two layouts: one line per record, or one line per ring showing which years it was seen. The
' caller sets Properties, Observations, FileName and optionally EPSG and ShowProgress, then calls
' StartExport, which counts the work and may gather the ring numbers of the selection; DoExport
' can only run after StartExport returns True. DoExport loads records from the database in
' batches, either by observation GUID or by ring number. It passes them through InsertToDataTable
' into _DataTable_Daten and drops rings that have no ringing record. It then writes the file and
' closes it through StopExport. _WorkState is shared with the progress form's cancel handler: the
' loops check it between batches, and Application.DoEvents keeps the cancel button responsive.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

''' <summary>
''' A single instance runs one export at a time; _WorkState rejects a second StartExport while
''' DoExport is in progress, and the collected ring list, cached age codes and output table stay on
''' the instance between runs.
''' </summary>
Friend Class clsExport_CSV_BatBase

#Region "Declarations"

#Region "Constants"
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    Private Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."
#End Region

#Region "Properties"

    ''' <summary>
    ''' Target coordinate system for the per-record layout. Stored coordinates are WGS84, so the
    ''' default of 4326 writes them unchanged and any other code makes WriteCSV_Datenausgabe project
    ''' each point.
    ''' </summary>
    Public Property EPSG As Integer = 4326

    Private _Application As clsApplication = Nothing

    Public ReadOnly Property Application() As clsApplication
        Get
            Return (_Application)
        End Get
    End Property

    ' Aktuelle Liste an Beobachtungen
    Public Property Observations As clsGUIDCollection = Nothing

    ''' <summary>
    ''' Supplies the year range, period filters, output mode, delimiter, winter boundaries, metadata
    ''' texts and cofactor lists; it is read without a null check, so it must be set before
    ''' StartExport.
    ''' </summary>
    Public Property Properties As clsExport_CSV_BatBase_Properties = Nothing
#End Region

#Region "Private-Declarations"
#End Region
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised once at the end of a DoExport that wrote its file completely; WorkCanceled is raised
    ''' instead after a user cancel or a failed write, and neither is raised when StartExport
    ''' returns False.
    ''' </summary>
    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' Declared WithEvents so _Progress_CancelClicked receives the cancel button; stays Nothing
    ''' when ShowProgress is False, which is why every use is guarded.
    ''' </summary>
    Private WithEvents _Progress As NORNERIO.Standard.Components.Forms.frmProgress
#End Region

#Region "Public Property"

#Region "Allgemeine Daten"

    Private _ShowProgress As Boolean = True

    ''' <summary>
    ''' Only read by StartExport when it builds the progress form, so changing it after StartExport
    ''' has no effect on the running export.
    ''' </summary>
    Public Property ShowProgress() As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(ByVal Value As Boolean)
            _ShowProgress = Value
        End Set
    End Property

    Private _FileName As String = ""

    ''' <summary>
    ''' The setter trims the value. The same path is written by the writer methods and deleted by
    ''' StopExport(True) when an export is cancelled.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value.Trim
        End Set
    End Property

    'Aktueller Status des Arbeitsvorgangs
    Private _WorkState As eExportState = eExportState.NoWork

    ''' <summary>
    ''' Moves from NoWork to InProgress in DoExport, and to CancelQuestioned through the cancel
    ''' handler. It is set back to NoWork when an export finishes or is cancelled.
    ''' </summary>
    Public Property WorkState() As eExportState
        Get
            Return (_WorkState)
        End Get
        Set(ByVal Value As eExportState)
            _WorkState = Value
        End Set
    End Property

    ' Anzahl der Ringnummern
    Private _NumToWork As Integer = 0

    ''' <summary>
    ''' Equals Observations.Count in GUID mode and the number of distinct ring numbers in ring mode;
    ''' StartExport sets it and the progress maximum follows it.
    ''' </summary>
    Public ReadOnly Property NumToWork() As Integer
        Get
            Return (_NumToWork)
        End Get
    End Property

    'Anzahl der bereits von Datensätze, die zu verarbeiten sind
    Private _NumWorkDone As Integer = 0

    ''' <summary>
    ''' Incremented once per observation or ring in DoExport, not per database batch, so the
    ''' progress bar moves evenly even though queries fire only every few items.
    ''' </summary>
    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return (_NumWorkDone)
        End Get
    End Property
#End Region

#End Region

#Region "Private Membervariablen"

    ' Liste mit Ringnummern, sofern die Ringnummernbasis aktiviert wurde
    Private _Ringnummern As New List(Of String)

    ''' <summary>
    ''' Output table holding one row per loaded record, after the year filter and value mapping;
    ''' both writer methods read it through a view sorted by Ringnummer and Datum.
    ''' </summary>
    Private _DataTable_Daten As DataTable = Nothing

    ' Liste mit Zusatzfaktoren
    Private _CoFaktoren As SortedList(Of String, clsDetailField) = Nothing

    ' Hashtable mit Kürzel der Alter (Key: ID_Alter)
    Private _Alter_Kuerzel As Hashtable = Nothing

    ''' <summary>
    ''' Created by whichever writer method runs and closed only in StopExport.
    ''' </summary>
    Private _Writer As System.IO.StreamWriter = Nothing

    ''' <summary>
    ''' Created on the first non-empty batch in InsertToDataTable and reused for all later batches.
    ''' </summary>
    Private _BatBaseArtenZeitraum As clsBatBaseArtenZeitraum = Nothing

#End Region

    ''' <summary>
    ''' Only stores the application object; the database connection, progress owner window,
    ''' coordinate helpers and message titles all come through it.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _Application = Application
    End Sub

    Private Const cPROJ4WGS84 As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "

#Region "Private Methoden"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Ermittelt alle Beobachtungen und/oder Ringnummern
    ''' </summary>
    Public Function StartExport() As Boolean
        ' InProgress returns False at once, so a running DoExport is not reset. Any state other
        ' than InProgress or NoWork leaves the Select, and the function returns the default False.
        Select Case _WorkState
            Case eExportState.InProgress
                Return (False)

            ' Counters are reset here, so DoExport always starts from zero done; Observations must
            ' already be set or the Count call fails.
            Case eExportState.NoWork
                'Liste mit anzahl der zu verarbeitenden Datensätze
                _NumToWork = _Observations.Count

                ' Setzt die Anzahl der bereits verarbeiteten Datensätze
                _NumWorkDone = 0

                ' Test ob überhaupt Daten zum exportieren vorhanden sind
                If _NumToWork = 0 Then
                    ' In a test run the empty-selection message box is suppressed but the call
                    ' still returns False.
                    If Application.TestLauf = False Then
                        MessageBox.Show(cMsgNoDataForExport, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    Return (False)
                End If

                ' Die alte Liste mit Ringnummern löschen
                _Ringnummern.Clear()

                ' Ermittelt alle anderen Datensätze mit der gleichen Ringnummer
                If Properties.UseAllDataFromRingnummer Then
                    ' Erzeugt die Instanz für den Fortschrittsbalken                  
                    If ShowProgress Then
                        ' During ring collection the bar counts observations, because
                        ' Fill_Ringnummern performs one step per observation; it is rescaled to
                        ' the ring count afterwards.
                        _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
                        With _Progress
                            .AllowCancel = True
                            .Title = Application.Version.AppTitle
                            .MinValue = 0
                            .MaxValue = Observations.Count
                            .Value = 0
                            .Increment = 1
                            .InfoText = "Ringnummern werden zusammengestellt... Bitte warten..."
                            .Show(Application.System.MainWindow)
                            .Refresh()
                        End With
                    End If

                    ' On success _Ringnummern is non-empty or empty; an empty list ends the run
                    ' here. Otherwise DoExport sees a filled list and takes the ring-number
                    ' branch.
                    If Fill_Ringnummern() Then
                        ' Setzt die Anzahl der zu verarbeitenden Datensätze
                        _NumToWork = _Ringnummern.Count

                        ' Setzt die Anzahl der bereits verarbeiteten Datensätze
                        _NumWorkDone = 0

                        ' Test ob überhaupt Daten zum exportieren vorhanden sind
                        If _NumToWork = 0 Then
                            ' The progress form is closed before the message box, and _Progress is
                            ' set to Nothing so later guarded calls skip it.
                            If Not _Progress Is Nothing Then
                                _Progress.CloseProgress()
                                _Progress = Nothing
                                Windows.Forms.Application.DoEvents()
                            End If

                            MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return (False)
                        End If

                        ' Erzeugt die Instanz für den Fortschrittsbalken                  
                        If Not _Progress Is Nothing Then
                            With _Progress
                                .MaxValue = Me.NumToWork
                                .InfoText = "Daten werden exportiert... Bitte warten..."
                                .Value = 0
                                .Refresh()
                            End With
                        End If
                    Else
                        ' A False result means the user cancelled inside Fill_Ringnummern, which
                        ' has already called StopExport, raised WorkCanceled and reset the state.
                        If Not _Progress Is Nothing Then
                            _Progress?.PerformStep()
                            Windows.Forms.Application.DoEvents()
                        End If
                        Return (False)
                    End If

                Else
                    ' Erzeugt die Instanz für den Fortschrittsbalken                  
                    If ShowProgress Then
                        ' In GUID mode _Ringnummern stays empty after the Clear above, which is
                        ' what makes DoExport query by observation GUID.
                        _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
                        With _Progress
                            .AllowCancel = True
                            .Title = Application.Version.AppTitle
                            .MinValue = 0
                            .MaxValue = Me.NumToWork
                            .Value = 0
                            .Increment = 1
                            .InfoText = "Daten werden exportiert... Bitte warten..."
                            .Show(Application.System.MainWindow)
                            .Refresh()
                        End With
                    End If
                End If

                ' True tells the caller that DoExport may now be called; no data has been read or
                ' written yet.
                Return (True)
        End Select
    End Function
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Füllt die Liste mit Ringnummern
    ''' </summary>
    ''' <remarks>
    ''' Die Ringnummernliste wird gefüllt, wenn die Ringnummernliste vollständig exportiert werden soll
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Function Fill_Ringnummern() As Boolean

        Dim strGUIDs As New System.Text.StringBuilder                   ' GUIDs aller Beobachtungen
        Dim sdaDaten As DataSet                                         ' Dataset mit Rohdaten für Export
        Dim I As Integer                                                ' Schleifenvariable

        ' Collects the ring numbers of all selected observations so that DoExport can later fetch
        ' every record of those rings, including records outside the selection. GUIDs are gathered
        ' into batches that keep the IN list near Application.Database.MaxQueryLength.
        For I = 0 To Observations.Count - 1

            ' Test, ob die Verarbeitung abgebrochen werden soll
            If WorkState = eExportState.CancelQuestioned Then
                ' Cancel is checked before each observation; StopExport(True) closes the progress
                ' form and deletes any file at FileName before WorkCanceled is raised.
                StopExport(True)

                WorkState = eExportState.NoWork
                RaiseEvent WorkCanceled()

                Return (False)
            End If

            ' Erzeugt den String mit den GUIDs
            If strGUIDs.ToString.Trim = "" Then
                ' The first GUID has no leading comma, so the IN list never starts with an empty
                ' item.
                strGUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Me.Observations.Item(I), Application.Database.OLEDBConnection, ",", True))
            Else
                strGUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Me.Observations.Item(I), Application.Database.OLEDBConnection, ",", True))
            End If

            ' The length test runs after appending, so a batch can exceed MaxQueryLength by one
            ' entry. For example, if each formatted GUID took 40 characters and the limit were
            ' 100, the third append would give 40+41+41 = 122. That batch of three is queried and
            ' the next batch starts empty. The last observation always flushes the remainder.
            If strGUIDs.ToString.Length > Application.Database.MaxQueryLength Or I = Me.Observations.Count - 1 Then
                ' Only rows whose ID_AddIn is 13 are considered, matching the filter used by both
                ' queries in DoExport.
                sdaDaten = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection _
                                                                , "SELECT tblDaten.Ringnummer FROM tblDaten " _
                                                                   & "WHERE tblDaten.GUID_Daten IN (" & strGUIDs.ToString & ") AND tblDaten.ID_AddIn=" & CStr(13) _
                                                                , 0, False, Nothing, True, 0)

                ' The builder is cleared before the result is checked, so an empty or failed batch
                ' does not carry its GUIDs into the next query.
                strGUIDs.Clear()

                ' Continue For here also bypasses the progress step at the end of this iteration.
                If sdaDaten Is Nothing Then
                    Continue For
                Else
                    If sdaDaten.Tables(0).Rows.Count = 0 Then
                        Continue For
                    End If
                End If

                For Each drwDaten As DataRow In sdaDaten.Tables(0).Rows
                    ' Duplicates are detected by exact string, so the same ring with different
                    ' case or spacing is kept twice; empty and whitespace-only ring numbers are
                    ' never added.
                    If Not _Ringnummern.Contains(CStr(NZ(drwDaten("Ringnummer"), ""))) Then
                        If CStr(NZ(drwDaten("Ringnummer"), "")).ToString.Trim <> "" Then
                            _Ringnummern.Add(CStr(NZ(drwDaten("Ringnummer"), "")))
                        End If
                    Else
                        ' Ringnummer bereits vorhanden
                    End If
                Next

            End If

            If Not _Progress Is Nothing Then
                _Progress?.PerformStep()
            End If
        Next

        ' Reaching the end means no cancel occurred; an empty result is still True and is handled
        ' by StartExport.
        Return (True)

    End Function

    ''' <summary>
    ''' Shared teardown for success, cancel and write failure: it closes the writer if one exists
    ''' and optionally deletes the output file. It then closes and disposes the progress form and
    ''' pumps messages so the form disappears before control returns.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean
        ' The writer is Nothing when cancel happens before any file was opened, hence the
        ' null-conditional call.
        _Writer?.Close()

        If DeleteFile Then
            If IO.File.Exists(_FileName) Then
                IO.File.Delete(_FileName)
            End If
        End If

        _Progress?.CloseProgress()

        _Progress?.Dispose()

        _Progress = Nothing

        Windows.Forms.Application.DoEvents()

        Return (True)

    End Function

    ''' <summary>
    ''' Returns the age code for an ID from tblAlter. The table is loaded into _Alter_Kuerzel on the
    ''' first call only, so later calls do no database work. When an ID appears twice, the first row
    ''' is kept; an unknown ID returns an empty string.
    ''' </summary>
    Private Function GetAlter(ByVal ID_Alter As Integer) As String
        If _Alter_Kuerzel Is Nothing Then
            _Alter_Kuerzel = New Hashtable

            Dim sdaTable As DataSet

            sdaTable = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Alter,Kuerzel FROM tblAlter", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

            For Each drwTable As DataRow In sdaTable.Tables(0).Rows
                If Not _Alter_Kuerzel.ContainsKey(NZ(drwTable("ID_Alter"), 0)) Then
                    _Alter_Kuerzel.Add(NZ(drwTable("ID_Alter"), 0), NZ(drwTable("Kuerzel"), ""))
                End If
            Next
        End If

        If _Alter_Kuerzel.ContainsKey(ID_Alter) Then
            Return (CType(_Alter_Kuerzel(ID_Alter), String))
        Else
            Return ("")
        End If
    End Function

    ''' <summary>
    ''' Maps 1 to "M", 2 to "W" and every other value, including 0 for a missing sex, to "U".
    ''' </summary>
    Private Function GetGeschlecht(ByVal ID_Geschlecht As Integer) As String
        Select Case ID_Geschlecht
            Case 1
                Return ("M")

            Case 2
                Return ("W")

            Case Else
                Return ("U")

        End Select
    End Function

    ''' <summary>
    ''' Rebuilds the output table from scratch on each DoExport, so rows from a previous run are
    ''' discarded. Column names must match those read by InsertToDataTable and the writer methods.
    ''' </summary>
    Private Sub CreateDataTable()
        _DataTable_Daten = New DataTable()

        ' Den Ersatznamen erzeugen
        _DataTable_Daten.Columns.Add(New DataColumn("Ringnummer", Type.GetType("System.String")))
        _DataTable_Daten.Columns.Add(New DataColumn("Zentrale", Type.GetType("System.String")))
        _DataTable_Daten.Columns.Add(New DataColumn("Datum", Type.GetType("System.DateTime")))
        _DataTable_Daten.Columns.Add(New DataColumn("BatBaseZeitraum_Jahr", Type.GetType("System.Int32")))
        _DataTable_Daten.Columns.Add(New DataColumn("BatBaseZeitraum_Zeitraum", Type.GetType("System.Int32")))
        _DataTable_Daten.Columns.Add(New DataColumn("Art_Wissenschaftlich", Type.GetType("System.String")))
        _DataTable_Daten.Columns.Add(New DataColumn("Geschlecht", Type.GetType("System.String")))
        _DataTable_Daten.Columns.Add(New DataColumn("Alter", Type.GetType("System.String")))
        _DataTable_Daten.Columns.Add(New DataColumn("ID_Fundtyp", Type.GetType("System.Int32")))
        _DataTable_Daten.Columns.Add(New DataColumn("Ortsbezeichnung", Type.GetType("System.String")))
        _DataTable_Daten.Columns.Add(New DataColumn("xWGS84", Type.GetType("System.Double")))
        _DataTable_Daten.Columns.Add(New DataColumn("yWGS84", Type.GetType("System.Double")))
        _DataTable_Daten.Columns.Add(New DataColumn("Reproduktion", Type.GetType("System.String")))
        _DataTable_Daten.Columns.Add(New DataColumn("AktuellerZustand", Type.GetType("System.String")))

        ' Cofactor columns are named CO_ plus the upper-cased user item, or CO_ plus the numeric
        ' field ID, which is the same naming GetSQLCoFaktoren uses for its query aliases.
        For Each strUserItem As String In Properties.CoFaktoren_UserItem
            _DataTable_Daten.Columns.Add(New DataColumn("CO_" & strUserItem.Trim.ToUpper, Type.GetType("System.String")))
        Next

        For Each ID_UF As Integer In Properties.CoFaktoren_ID_UF
            _DataTable_Daten.Columns.Add(New DataColumn("CO_" & ID_UF, Type.GetType("System.String")))
        Next
    End Sub
    ''' <summary>
    ''' Converts one database batch into output rows. Each record's date and species are mapped to a
    ''' year and period, records outside StartJahr..EndJahr are dropped, and codes are turned into
    ''' the short texts the writers expect.
    ''' </summary>
    Private Sub InsertToDataTable(ByVal oDataSet As DataSet)

        ' Any missing or empty result set is ignored, so a failed query simply contributes no
        ' rows.
        If oDataSet Is Nothing Then Return
        If oDataSet.Tables.Count = 0 Then Return
        If oDataSet.Tables(0).Rows.Count = 0 Then Return
        ' Created lazily here because it needs Application and is only required once there is data
        ' to classify.
        If _BatBaseArtenZeitraum Is Nothing Then _BatBaseArtenZeitraum = New clsBatBaseArtenZeitraum(Me.Application)

        For Each drwData As DataRow In oDataSet.Tables(0).Rows
            Dim drwNewRow As DataRow = _DataTable_Daten.NewRow
            ' The period year comes from GetZeitraum, not from the calendar year of Datum, using
            ' the species profile flag and the winter start and end from Properties. Datum must be
            ' non-null, which both DoExport queries enforce.
            Dim ztBatBaseZeitraum As clsBatBaseArtenZeitraum.Zeitraum = _BatBaseArtenZeitraum.GetZeitraum(New Date?(CDate(drwData("Datum"))), CInt(drwData("ID_Art")), Properties.UseArtensteckbrief, Me.Properties.WinterStart, Me.Properties.WinterEnde, True)

            ' Rows whose period year is below StartJahr or above EndJahr fall into the two empty
            ' branches and are not added; for example, with a range of 5 to 7, years 4 and 8 are
            ' dropped and 5 through 7 are kept.
            If ztBatBaseZeitraum.Jahr < Properties.StartJahr Then
            ElseIf ztBatBaseZeitraum.Jahr > Properties.EndJahr Then
            Else
                With drwNewRow
                    ' Setzt die neuen Werte in der Tabelle dataTable_Ergebnis
                    .Item("Ringnummer") = NZ(drwData("Ringnummer"), "")
                    .Item("Datum") = drwData("Datum")
                    .Item("Art_Wissenschaftlich") = NZ(drwData("Art_Wissenschaftlich"), "")
                    .Item("ID_Fundtyp") = CInt(NZ(drwData("ID_Fundtyp"), 0))
                    .Item("Ortsbezeichnung") = NZ(drwData("Ortsbezeichnung"), "")
                    .Item("Reproduktion") = NZ(drwData("Reproduktion"), "")
                    .Item("AktuellerZustand") = NZ(drwData("AktuellerZustand"), "")
                    .Item("xWGS84") = drwData("xWGS84")
                    .Item("yWGS84") = drwData("yWGS84")

                    .Item("BatBaseZeitraum_Jahr") = ztBatBaseZeitraum.Jahr
                    .Item("BatBaseZeitraum_Zeitraum") = CInt(ztBatBaseZeitraum.BatBaseZeitraum)
                    .Item("Zentrale") = NZ(drwData("Zentrale"), "")

                    ' An empty or whitespace Zentrale is replaced by "FMZ DD" before any grouping,
                    ' so later ring keys for such rows always include that value.
                    If .Item("Zentrale").ToString.Trim = "" Then .Item("Zentrale") = "FMZ DD"

                    ' Only 1 and 2 are mapped, to "m" and "w"; any other value leaves Geschlecht
                    ' as DBNull, which the writers output as NA or an empty string.
                    Select Case CInt(NZ(drwData("ID_Geschlecht"), 0))
                        Case 1
                            .Item("Geschlecht") = "m"

                        Case 2
                            .Item("Geschlecht") = "w"

                    End Select

                    ' ID 1 gives an empty age, IDs 8, 11 and 12 give "juv.", and everything else,
                    ' including a missing ID read as 0, gives "ad.".
                    Select Case CInt(NZ(drwData("ID_Alter"), 0))
                        Case 1
                            .Item("Alter") = ""

                        Case 8, 11, 12
                            .Item("Alter") = "juv."

                        Case Else
                            .Item("Alter") = "ad."

                    End Select

                    ' Fügt die Zusatzfaktoren ein
                    For Each strKey As String In _CoFaktoren.Keys
                        ' Fields without an ID (ID_UF = 0) are read from the column aliased with
                        ' the upper-cased field name; others are read from CO_ plus the ID,
                        ' matching the aliases built in GetSQLCoFaktoren.
                        If _CoFaktoren(strKey).ID_UF = 0 Then
                            .Item("CO_" & _CoFaktoren(strKey).UserField.Trim.ToUpper) = NZ(drwData("CO_" & _CoFaktoren(strKey).UserField.Trim.ToUpper), "")
                        Else
                            ' For fields whose ID_DT is 11, a numeric stored value is replaced by
                            ' its German text from the in-memory user reference list; non-numeric
                            ' values and all other field types are copied as stored.
                            If _CoFaktoren(strKey).ID_DT = 11 AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(drwData("CO_" & _CoFaktoren(strKey).ID_UF), "")) Then
                                .Item("CO_" & _CoFaktoren(strKey).ID_UF) = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(NZ(drwData("CO_" & _CoFaktoren(strKey).ID_UF), "")), eSprache.German)
                            Else
                                .Item("CO_" & _CoFaktoren(strKey).ID_UF) = NZ(drwData("CO_" & _CoFaktoren(strKey).ID_UF), "")
                            End If
                        End If
                    Next
                End With

                'Neue Zeile einfügen
                _DataTable_Daten.Rows.Add(drwNewRow)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds one history line per ring and centre: ringing year, age at ringing, first non-empty
    ''' attributes and the years of accepted recaptures. It then writes the metadata header, a
    ''' column line, and a 0/1 string across StartJahr..EndJahr for each ring.
    ''' </summary>
    Private Function WriteCSV_Wiederfundhistorie() As Boolean
        Dim sbZeile As New System.Text.StringBuilder

        Dim strRingnummer As String = ""
        Dim strZentrale As String = ""
        Dim intJahr As Integer = 0
        Dim eBatBaseZeitraum As eBatBaseZeitraum = clsEnums.eBatBaseZeitraum.Sommer_und_Winter
        Dim eFundTyp As eFundTyp = clsEnums.eFundTyp.Unbekannt
        Dim strKey As String = ""

        ' Keyed by "RING|CENTRE" upper-cased; because it is a SortedList, the output lines appear
        ' in key order rather than in data order.
        Dim oHashtable As New SortedList(Of String, clsBatBaseWiederfundHistorieData)
        Dim ztWiederfundHistorie As clsBatBaseWiederfundHistorieData

        ' Sorting by Ringnummer then Datum puts a ring's earliest record first, so a ringing that
        ' precedes its recaptures is seen before them in the loop below.
        Dim oDataView As New DataView(Me._DataTable_Daten, "", "Ringnummer,Datum", DataViewRowState.CurrentRows)

        For Each drwData As DataRow In oDataView.ToTable.Rows
            strRingnummer = NZ(drwData("Ringnummer"), "").ToString.Trim.ToUpper
            strZentrale = NZ(drwData("Zentrale"), "").ToString.Trim.ToUpper
            intJahr = CInt(NZ(drwData("BatBaseZeitraum_Jahr"), 0))
            eBatBaseZeitraum = CType(CInt(NZ(drwData("BatBaseZeitraum_Zeitraum"), 0)), clsEnums.eBatBaseZeitraum)
            eFundTyp = CType(CInt(NZ(drwData("ID_Fundtyp"), 0)), clsEnums.eFundTyp)
            ' Ring and centre are trimmed and upper-cased for the key, so "ab1" at "x" and "AB1 "
            ' at "X" form one history.
            strKey = strRingnummer & "|" & strZentrale

            ' Beringungen und Wiederfunde unterschiedlich behandeln
            Select Case eFundTyp
                ' A ringing is kept if its period is Sommer and the ringing filter is not Winter,
                ' or if its period is Winter and the filter is not Sommer. A Sommer_und_Winter
                ' filter therefore accepts both, and a record whose period is neither Sommer nor
                ' Winter is always skipped.
                Case clsEnums.eFundTyp.Beringung
                    If eBatBaseZeitraum = clsEnums.eBatBaseZeitraum.Sommer Then
                        If Me.Properties.Zeitraum_Beringung = clsEnums.eBatBaseZeitraum.Winter Then Continue For
                    ElseIf eBatBaseZeitraum = clsEnums.eBatBaseZeitraum.Winter Then
                        If Me.Properties.Zeitraum_Beringung = clsEnums.eBatBaseZeitraum.Sommer Then Continue For
                    Else
                        Continue For
                    End If

                Case Else
                    ' Recaptures are filtered the same way, but against Zeitraum_Wiederfund
                    ' instead of Zeitraum_Beringung.
                    If eBatBaseZeitraum = clsEnums.eBatBaseZeitraum.Sommer Then
                        If Me.Properties.Zeitraum_Wiederfund = clsEnums.eBatBaseZeitraum.Winter Then Continue For
                    ElseIf eBatBaseZeitraum = clsEnums.eBatBaseZeitraum.Winter Then
                        If Me.Properties.Zeitraum_Wiederfund = clsEnums.eBatBaseZeitraum.Sommer Then Continue For
                    Else
                        Continue For
                    End If
            End Select

            ' A new history object is created per unseen key but only stored at the end of the
            ' iteration, so a record skipped below leaves no empty entry behind.
            If oHashtable.ContainsKey(strKey) Then
                ztWiederfundHistorie = oHashtable.Item(strKey)
            Else
                ztWiederfundHistorie = New clsBatBaseWiederfundHistorieData()
            End If

            Select Case CInt(NZ(drwData("ID_Fundtyp"), 0))
                Case CInt(clsEnums.eFundTyp.Beringung)
                    ' Only the first accepted ringing in date order fixes the ringing year, period
                    ' and age; a later ringing of the same ring is ignored here but still
                    ' contributes attributes below.
                    If ztWiederfundHistorie.Beringung = 0 Then
                        ztWiederfundHistorie.Beringung = intJahr
                        ztWiederfundHistorie.BeringungZeitraum = eBatBaseZeitraum
                        ztWiederfundHistorie.AlterBeiBeringung = NZ(drwData("Alter"), "").ToString.Trim
                    End If
                Case Else
                    ' Test ob die Beringung schon vorhanden ist
                    If ztWiederfundHistorie.Beringung = 0 Then
                        ' A recapture dated before any accepted ringing of its ring is discarded,
                        ' because Beringung is still 0 at that point in the sorted order.
                        Continue For
                    End If

                    ' Gleicher_Zeitraum keeps only recaptures in the same period as the ringing,
                    ' Anderer_Zeitraum only those in the other period; Alle falls through and
                    ' keeps every recapture.
                    Select Case Me.Properties.Zeitraum_ModusBeriWF
                        Case clsEnums.eBatBaseZeitraumModusBeriWF.Gleicher_Zeitraum
                            If Not eBatBaseZeitraum = ztWiederfundHistorie.BeringungZeitraum Then Continue For

                        Case clsEnums.eBatBaseZeitraumModusBeriWF.Anderer_Zeitraum
                            If eBatBaseZeitraum = ztWiederfundHistorie.BeringungZeitraum Then Continue For
                    End Select

                    ' Several recaptures in one period year count once; the list holds distinct
                    ' years.
                    If ztWiederfundHistorie.Wiederfunde.Contains(intJahr) = False Then ztWiederfundHistorie.Wiederfunde.Add(intJahr)
            End Select

            ' Fängt die Art- und Ringnummer mit einem Leerstring
            If ztWiederfundHistorie.Art_Wissenschaftlich.Trim = "" Then ztWiederfundHistorie.Art_Wissenschaftlich = NZ(drwData("Art_Wissenschaftlich"), "").ToString.Trim
            ' These fields keep the first non-empty value met for the key, so later records cannot
            ' overwrite them.
            If ztWiederfundHistorie.Ringnummer.Trim = "" Then ztWiederfundHistorie.Ringnummer = strRingnummer
            If ztWiederfundHistorie.Zentrale.Trim = "" Then ztWiederfundHistorie.Zentrale = strZentrale

            ' Das Geschlecht setzen, sofern es schon gesetzt wurde, wird dieses nicht überschrieben. 
            ' Somit steht nach 1x Männlich, Weiblich nicht der Gleiche Schlüssel
            If ztWiederfundHistorie.Geschlecht.Trim = "" Then ztWiederfundHistorie.Geschlecht = NZ(drwData("Geschlecht"), "").ToString.Trim

            ' Fügt die Zusatzfaktoren ein
            For Each ID_UF As Integer In Properties.CoFaktoren_ID_UF
                ' For each cofactor the first non-empty value in date order is kept, and later
                ' values for the same ring are ignored.
                If NZ(drwData("CO_" & ID_UF), "").ToString.Trim <> "" Then
                    If Not ztWiederfundHistorie.CoFaktoren.ContainsKey("CO_" & ID_UF) Then
                        ztWiederfundHistorie.CoFaktoren.Add("CO_" & ID_UF, NZ(drwData("CO_" & ID_UF), "").ToString.Trim)
                    End If
                End If
            Next

            For Each strUserItem As String In Properties.CoFaktoren_UserItem
                If NZ(drwData("CO_" & strUserItem.Trim.ToUpper), "").ToString.Trim <> "" Then
                    If Not ztWiederfundHistorie.CoFaktoren.ContainsKey("CO_" & strUserItem.Trim.ToUpper) Then
                        ztWiederfundHistorie.CoFaktoren.Add("CO_" & strUserItem.Trim.ToUpper, NZ(drwData("CO_" & strUserItem.Trim.ToUpper), "").ToString.Trim)
                    End If
                End If
            Next

            ' Storing by indexer both inserts a new history and rewrites an existing one.
            oHashtable(strKey) = ztWiederfundHistorie
        Next

        ' Kopfdaten aus den Properties für die Meta-Datei auslesen und in die Datei schreiben
        ' CSV-Datei erzeugen
        _Writer = New IO.StreamWriter(Me.FileName)

        ' Metadata lines start with "#" and precede the column line; the period text, winter
        ' method and cofactor list come from the GetMeta helpers.
        _Writer?.WriteLine("# Name Untersuchungsgebiet: " & Properties.MetaUntersuchungsgebiet)
        _Writer?.WriteLine("# Art: " & Properties.MetaArt)
        _Writer?.WriteLine("# Zeitraum Datenauswertung: " & GetMetaZeitraum())

        ' Beringungsmodus
        Select Case Properties.Zeitraum_Beringung
            Case clsEnums.eBatBaseZeitraum.Sommer
                _Writer?.WriteLine("# Methode Datenauswertung: Beringungen: Sommer")

            Case clsEnums.eBatBaseZeitraum.Winter
                _Writer?.WriteLine("# Methode Datenauswertung: Beringungen: Winter")

            Case clsEnums.eBatBaseZeitraum.Sommer_und_Winter
                _Writer?.WriteLine("# Methode Datenauswertung: Beringungen: Sommer und Winter")

        End Select

        ' Wiederfundmodus
        Select Case Properties.Zeitraum_Wiederfund
            Case clsEnums.eBatBaseZeitraum.Sommer
                _Writer?.WriteLine("# Methode Datenauswertung: Wiederfunde: Sommer")

            Case clsEnums.eBatBaseZeitraum.Winter
                _Writer?.WriteLine("# Methode Datenauswertung: Wiederfunde: Winter")

            Case clsEnums.eBatBaseZeitraum.Sommer_und_Winter
                _Writer?.WriteLine("# Methode Datenauswertung: Wiederfunde: Sommer und Winter")

        End Select

        Select Case Properties.Zeitraum_ModusBeriWF
            Case clsEnums.eBatBaseZeitraumModusBeriWF.Alle
                _Writer?.WriteLine("# Methode Datenauswertung: Wiederfund zu Beringung: Alle")

            Case clsEnums.eBatBaseZeitraumModusBeriWF.Anderer_Zeitraum
                _Writer?.WriteLine("# Methode Datenauswertung: Wiederfund zu Beringung: Anderer Zeitraum")

            Case clsEnums.eBatBaseZeitraumModusBeriWF.Gleicher_Zeitraum
                _Writer?.WriteLine("# Methode Datenauswertung: Wiederfund zu Beringung: Gleicher Zeitraum")

        End Select

        ' With the Benutzerdefinierte_Daten mode, this call requires WinterStart and WinterEnde to
        ' have values.
        _Writer?.WriteLine("# Methode Zeitraum Winterquartier: " & GetMetaZeitraumWinterquartier())

        _Writer?.WriteLine("# Zusatzfaktoren: " & GetMetaCoFaktoren())
        _Writer?.WriteLine("# Bemerkungen zum Auswertungspaket: " & Properties.MetaBemerkung)
        _Writer?.WriteLine("# SQL-Syntax: " & Properties.MetaSQLSyntax)
        _Writer?.WriteLine("# Feldnamen:")

        ' die Feldnamen schreiben
        _Writer?.WriteLine("# RINGNUMMER - Ringnummer:")
        _Writer?.WriteLine("# ZENTRALE - Beringungszentrale: Code der Beringungszentrale")
        _Writer?.WriteLine("# ART - Art_Wissenschaftlich: wissenschaftliche Artbezeichnung")
        _Writer?.WriteLine("# GESCHLECHT - Geschlecht: Kürzel")
        _Writer?.WriteLine("# ALTERBERINGUNG - Alter_Beringung: Alter bei der Beringung, Kürzel")

        ' zusatzifaktoren
        For Each strKey In _CoFaktoren.Keys
            ' One description line per cofactor, in the sorted order of _CoFaktoren, so it matches
            ' the column order written below.
            _Writer?.WriteLine("# CO_" & _CoFaktoren(strKey).UserField.Trim.ToUpper & " - " & _CoFaktoren(strKey).UserField.Trim & ":")
        Next

        _Writer?.WriteLine("# WIEDERFUNDHISTORIE - Wiederfundhistorie: ")

        ' die Zeile mit den Daten schreiben
        sbZeile.Clear()
        ' The column line is built separately from the data lines, with cofactor columns in the
        ' same sorted order and WIEDERFUNDHISTORIE last.
        sbZeile.Append("""RINGNUMMER""" & "|" & """ZENTRALE""" & "|" & """ART""" & "|" & """GESCHLECHT""" & "|" & """ALTERBERINGUNG""" & "|")
        For Each strkey In _CoFaktoren.Keys
            sbZeile.Append("""" & _CoFaktoren(strKey).UserField.Trim.ToUpper & """" & "|")
        Next
        sbZeile.Append("""WIEDERFUNDHISTORIE""")
        _Writer?.WriteLine(sbZeile.ToString)

        ' hier fängt es wirklich an
        For Each strKey In oHashtable.Keys
            ztWiederfundHistorie = oHashtable(strKey)

            sbZeile.Clear()

            ' die Reihenfolge entspricht den oben definierten Spalten
            sbZeile.Append("""" & ztWiederfundHistorie.Ringnummer & """" & Properties.Trennzeichen)
            sbZeile.Append("""" & ztWiederfundHistorie.Zentrale & """" & Properties.Trennzeichen)
            sbZeile.Append("""" & ztWiederfundHistorie.Art_Wissenschaftlich & """" & Properties.Trennzeichen)

            'läuft jetzt als string
            sbZeile.Append("""" & ztWiederfundHistorie.GeschlechtCSVText & """" & Properties.Trennzeichen)
            sbZeile.Append("""" & ztWiederfundHistorie.AlterBeiBeringungCSVText & """" & Properties.Trennzeichen)

            ' Each cofactor column is looked up under the same CO_ key the aggregation used,
            ' either the ID or the upper-cased field name; a ring with no value gets an unquoted
            ' NA.
            For Each strCoKey As String In _CoFaktoren.Keys
                If _CoFaktoren(strCoKey).ID_UF > 0 Then
                    If Not ztWiederfundHistorie.CoFaktoren.ContainsKey("CO_" & _CoFaktoren(strCoKey).ID_UF) Then
                        sbZeile.Append("NA" & Properties.Trennzeichen)
                    Else
                        sbZeile.Append("""" & ztWiederfundHistorie.CoFaktoren("CO_" & _CoFaktoren(strCoKey).ID_UF) & """" & Properties.Trennzeichen)
                    End If
                Else
                    If Not ztWiederfundHistorie.CoFaktoren.ContainsKey("CO_" & _CoFaktoren(strCoKey).UserField.Trim.ToUpper) Then
                        sbZeile.Append("NA" & Properties.Trennzeichen)
                    Else
                        sbZeile.Append("""" & ztWiederfundHistorie.CoFaktoren("CO_" & _CoFaktoren(strCoKey).UserField.Trim.ToUpper) & """" & Properties.Trennzeichen)
                    End If
                End If
            Next

            ' The history is one quoted field of digits, one per year from StartJahr to EndJahr
            ' inclusive.
            sbZeile.Append("""")

            ' A year is marked 1 if it is the ringing year or a recapture year. For example, over
            ' a five-year range with ringing in the second year and a recapture in the fourth, the
            ' field is "01010".
            For intJahr = Properties.StartJahr To Properties.EndJahr
                If ztWiederfundHistorie.Beringung = intJahr Then
                    sbZeile.Append("1")
                ElseIf ztWiederfundHistorie.Wiederfunde.Contains(intJahr) Then
                    sbZeile.Append("1")
                Else
                    sbZeile.Append("0")
                End If
            Next

            sbZeile.Append("""")

            _Writer?.WriteLine(sbZeile.ToString)
        Next

        Return (True)
    End Function

    ''' <summary>
    ''' Writes one line per record in ring and date order: metadata header, column line, then fields
    ''' with coordinates in the chosen EPSG system. Empty text fields become an unquoted NA and
    ''' filled ones are quoted.
    ''' </summary>
    Private Function WriteCSV_Datenausgabe() As Boolean
        Dim sbZeile As New System.Text.StringBuilder
        Dim strKey As String = ""

        ' Kopfdaten aus den Properties für die Meta-Datei auslesen und in die Datei schreiben
        ' CSV-Datei erzeugen
        _Writer = New IO.StreamWriter(Me.FileName)

        _Writer?.WriteLine("# Name Untersuchungsgebiet: " & Properties.MetaUntersuchungsgebiet)
        _Writer?.WriteLine("# Art: " & Properties.MetaArt)
        _Writer?.WriteLine("# Zeitraum Datenauswertung: " & GetMetaZeitraum())
        _Writer?.WriteLine("# Zusatzfaktoren: " & GetMetaCoFaktoren())
        _Writer?.WriteLine("# Bemerkungen zum Auswertungspaket: " & Properties.MetaBemerkung)
        _Writer?.WriteLine("# SQL-Syntax: " & Properties.MetaSQLSyntax)
        _Writer?.WriteLine("# Feldnamen:")
        _Writer?.WriteLine("# RINGNUMMER - Ringnummer:")
        _Writer?.WriteLine("# ZENTRALE - Beringungszentrale: Code der Beringungszentrale")
        _Writer?.WriteLine("# ART - Art_Wissenschaftlich: wissenschaftliche Artbezeichnung")
        _Writer?.WriteLine("# GESCHLECHT - Geschlecht: Kürzel")
        _Writer?.WriteLine("# ALTER - Alter: Kürzel")
        _Writer?.WriteLine("# FUNDTYP - Fundtyp:")
        _Writer?.WriteLine("# DATUM - Datum des Fundes:")
        _Writer?.WriteLine("# ORTSBEZEICHNUNG - Ortsbezeichnung:")
        ' Axis labels and the system name for the header come from the coordinate helper for the
        ' current EPSG, so they describe the projected values actually written.
        _Writer?.WriteLine("# X - " & Application.NetObjects.CoordSystems.GetLabelX(Me.EPSG) & ": " & Application.NetObjects.CoordSystems.GetName(Me.EPSG))
        _Writer?.WriteLine("# Y - " & Application.NetObjects.CoordSystems.GetLabelY(Me.EPSG) & ": " & Application.NetObjects.CoordSystems.GetName(Me.EPSG))

        For Each strKey In _CoFaktoren.Keys
            _Writer?.WriteLine("# CO_" & _CoFaktoren(strKey).UserField.Trim.ToUpper & " - " & _CoFaktoren(strKey).UserField.Trim & ":")
        Next

        _Writer?.WriteLine("# REPRODUKTION - Reproduktion:")
        _Writer?.WriteLine("# ZUSTAND - Aktueller Zustand:")

        ' Die Zeile mit Daten schreiben
        sbZeile.Clear()
        ' Column order here must match the append order in the loop below, including cofactors in
        ' sorted key order.
        sbZeile.Append("""RINGNUMMER""" & "|" & """ZENTRALE""" & "|" & """ART""" & "|" & """GESCHLECHT""" & "|" & """ALTER""" & "|" & """FUNDTYP""" & "|" & """DATUM""" & "|" & """ORTSBEZEICHNUNG""" & "|" & """X""" & "|" & """Y""" & "|")
        For Each strkey In _CoFaktoren.Keys
            sbZeile.Append("""" & _CoFaktoren(strKey).UserField.Trim.ToUpper & """" & "|")
        Next
        sbZeile.Append("""REPRODUKTION""" & "|" & """ZUSTAND""")
        _Writer?.WriteLine(sbZeile.ToString)

        ' DataView erzeugen
        Dim oDataView As New DataView(Me._DataTable_Daten, "", "Ringnummer,Datum", DataViewRowState.CurrentRows)

        ' hier geht es los, die Daten sind schon gewarpt, transferiert und geprüft. 
        ' Der DataView ist nach der Ringnummer und dem Datum sortiert, damit in der CSV-Datei die Duplikate abgelegt werden können 
        Dim dblXWGS As Double
        Dim dblYWGS As Double

        'jetzt die Koordinaten umrechnen
        For Each drwData As DataRow In oDataView.ToTable.Rows
            ' The stored WGS84 values are converted to Double before any projection.
            dblXWGS = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToDouble(drwData("xWGS84"))
            dblYWGS = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToDouble(drwData("yWGS84"))

            ' Koordinaten prüfen und ggf. transferieren
            If Me.EPSG <> 4326 Then
                ' When EPSG is not 4326, the point is projected in place, and the same variables
                ' are written below. If the projection reports failure, the whole record is left
                ' out of the file.
                If Application.NetObjects.Projection.ProjectPoint(dblXWGS, dblYWGS, 4326, Me.EPSG) = False Then
                    Continue For
                End If
            End If

            ' Die Koordinaten (dblXNew,dblYNew) sind in die Datei zu schreiben. 
            ' Die Zeile aufbauen und mit Trennzeichen füllen
            sbZeile.Clear()
            sbZeile.Append("""" & CStr(NZ(drwData("Ringnummer"), "")).ToString.Trim & """" & Properties.Trennzeichen)
            sbZeile.Append("""" & CStr(NZ(drwData("Zentrale"), "")).ToString.Trim & """" & Properties.Trennzeichen)
            sbZeile.Append("""" & CStr(NZ(drwData("Art_Wissenschaftlich"), "")).ToString.Trim & """" & Properties.Trennzeichen)

            If CStr(NZ(drwData("Geschlecht"), "")).ToString.Trim = "" Then
                sbZeile.Append("NA" & Properties.Trennzeichen)
            Else
                sbZeile.Append("""" & CStr(NZ(drwData("Geschlecht"), "")).ToString.Trim & """" & Properties.Trennzeichen)
            End If

            If CStr(NZ(drwData("Alter"), "")).ToString.Trim = "" Then
                sbZeile.Append("NA" & Properties.Trennzeichen)
            Else
                sbZeile.Append("""" & CStr(NZ(drwData("Alter"), "")).ToString.Trim & """" & Properties.Trennzeichen)
            End If

            ' Beringungsdaten und Wiederfunde unterschiedlich handeln
            Select Case CInt(NZ(drwData("ID_Fundtyp"), 0))
                ' Any Fundtyp other than Beringung is written as "Wiederfund".
                Case CInt(clsEnums.eFundTyp.Beringung)
                    sbZeile.Append("""" & "Beringung" & """" & Properties.Trennzeichen)

                Case Else
                    sbZeile.Append("""" & "Wiederfund" & """" & Properties.Trennzeichen)

            End Select

            ' The date is written unquoted as day.month.year, for example 05.06 of a year becomes
            ' "05.06." followed by the four-digit year.
            sbZeile.Append(CDate(drwData("Datum")).ToString("dd.MM.yyyy") & Properties.Trennzeichen)

            If CStr(NZ(drwData("Ortsbezeichnung"), "")).ToString.Trim = "" Then
                sbZeile.Append("NA" & Properties.Trennzeichen)
            Else
                sbZeile.Append("""" & CStr(NZ(drwData("Ortsbezeichnung"), "")).ToString.Trim & """" & Properties.Trennzeichen)
            End If

            ' If the current culture formats 13.5 as "13,5", the Replace turns it into "13.5", so
            ' the decimal separator never collides with a comma delimiter.
            sbZeile.Append(dblXWGS.ToString().Replace(",", ".") & Properties.Trennzeichen)
            sbZeile.Append(dblYWGS.ToString().Replace(",", ".") & Properties.Trennzeichen)

            ' Cofactor values are read from the same CO_ columns InsertToDataTable filled,
            ' choosing the ID-based or name-based column by ID_UF.
            For Each strKey In _CoFaktoren.Keys
                If _CoFaktoren(strKey).ID_UF > 0 Then
                    If CStr(NZ(drwData("CO_" & _CoFaktoren(strKey).ID_UF), "")).ToString.Trim = "" Then
                        sbZeile.Append("NA" & Properties.Trennzeichen)
                    Else
                        sbZeile.Append("""" & CStr(NZ(drwData("CO_" & _CoFaktoren(strKey).ID_UF), "")).ToString.Trim & """" & Properties.Trennzeichen)
                    End If
                Else
                    If CStr(NZ(drwData("CO_" & _CoFaktoren(strKey).UserField.Trim.ToUpper), "")).ToString.Trim = "" Then
                        sbZeile.Append("NA" & Properties.Trennzeichen)
                    Else
                        sbZeile.Append("""" & CStr(NZ(drwData("CO_" & _CoFaktoren(strKey).UserField.Trim.ToUpper), "")).ToString.Trim & """" & Properties.Trennzeichen)
                    End If
                End If
            Next

            If CStr(NZ(drwData("Reproduktion"), "")).ToString.Trim = "" Then
                sbZeile.Append("NA" & Properties.Trennzeichen)
            Else
                sbZeile.Append("""" & CStr(NZ(drwData("Reproduktion"), "")).ToString.Trim & """" & Properties.Trennzeichen)
            End If

            If CStr(NZ(drwData("AktuellerZustand"), "")).ToString.Trim = "" Then
                sbZeile.Append("NA")
            Else
                sbZeile.Append("""" & CStr(NZ(drwData("AktuellerZustand"), "")).ToString.Trim & """")
            End If

            _Writer?.WriteLine(sbZeile.ToString)
        Next

        Return (True)
    End Function

    ''' <summary>
    ''' Keeps only rows whose centre and ring have at least one ringing record in the table. Because
    ''' the year filter ran first, a ring whose ringing fell outside StartJahr..EndJahr loses all
    ''' its recaptures here as well.
    ''' </summary>
    Private Sub RemoveWithoutBeringung()

        Dim strDoneRingnummern As New List(Of String)
        Dim intFundtyp As Integer

        For Each drwRow As DataRow In _DataTable_Daten.Rows
            intFundtyp = CInt(NZ(drwRow("ID_Fundtyp"), 0))
            If intFundtyp = CInt(eFundTyp.Beringung) Then
                ' The key is "CENTRE:RING" trimmed and upper-cased, so a ringing at centre X does
                ' not keep recaptures of the same ring number recorded at centre Y.
                If Not strDoneRingnummern.Contains(CStr(NZ(drwRow("Zentrale"), "")).ToString.Trim.ToUpper & ":" & CStr(NZ(drwRow("Ringnummer"), "")).ToString.Trim.ToUpper) Then
                    strDoneRingnummern.Add(CStr(NZ(drwRow("Zentrale"), "")).ToString.Trim.ToUpper & ":" & CStr(NZ(drwRow("Ringnummer"), "")).ToString.Trim.ToUpper)
                End If
            End If
        Next

        ' jetzt alle Einträge aus der DataTable entfernen, deren Ringnummer nicht in der Liste ist
        For intIndex As Integer = _DataTable_Daten.Rows.Count - 1 To 0 Step -1
            ' Rows are removed from the last index down, so RemoveAt never shifts a row that has
            ' not been checked yet.
            If Not strDoneRingnummern.Contains(CStr(NZ(_DataTable_Daten.Rows(intIndex)("Zentrale"), "")).ToString.Trim.ToUpper & ":" & CStr(NZ(_DataTable_Daten.Rows(intIndex)("Ringnummer"), "")).ToString.Trim.ToUpper) Then
                _DataTable_Daten.Rows.RemoveAt(intIndex)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds "start - end; n Jahre", where n counts both end years. For example, equal start and
    ''' end give "1 Jahr", and an end three above the start gives "4 Jahre".
    ''' </summary>
    Private Function GetMetaZeitraum() As String
        ' Anzahl der exportierten Jahre anzeigen
        If (Properties.EndJahr - Properties.StartJahr + 1) = 1 Then
            Return (Properties.StartJahr & " - " & Properties.EndJahr & "; " & "1 Jahr")
        Else
            Return (Properties.StartJahr & " - " & Properties.EndJahr & "; " & CStr(Properties.EndJahr - Properties.StartJahr + 1) & " Jahre")
        End If

    End Function

    ''' <summary>
    ''' Describes the winter-quarter method for the header; an unrecognised mode gives an empty
    ''' string.
    ''' </summary>
    Private Function GetMetaZeitraumWinterquartier() As String
        Select Case Properties.ModusZeitraumWinterquartier
            Case clsEnums.eBatBaseZeitraumModusWinterquartier.Starre_Daten
                Return ("Starre Daten (01.10. - 31.03.)")

            Case clsEnums.eBatBaseZeitraumModusWinterquartier.ArtenSteckbrief
                Return ("Nach Artensteckbrief")

            Case clsEnums.eBatBaseZeitraumModusWinterquartier.Benutzerdefinierte_Daten
                ' Both WinterStart and WinterEnde must have values in this mode, because .Value is
                ' read directly.
                Return ("Benutzerdefinierte Daten (" & Properties.WinterStart.Value.ToString("dd.MM.") & " - " & Properties.WinterEnde.Value.ToString("dd.MM.") & ")")

        End Select

        Return ("")
    End Function
    ''' <summary>
    ''' Builds _CoFaktoren from the ID list first and then the user-item list, keyed by trimmed
    ''' field name. DoExport calls it before GetSQLCoFaktoren and InsertToDataTable, which both
    ''' depend on it.
    ''' </summary>
    Private Function SetCoFaktoren() As SortedList(Of String, clsDetailField)
        _CoFaktoren = New SortedList(Of String, clsDetailField)

        Dim objDetailField As clsDetailField

        ' Zusatzfaktoren aus den ID's auslesen, falls diese noch nicht in der Collection vorhanden sind
        For Each ID_UF As Integer In Properties.CoFaktoren_ID_UF
            objDetailField = New clsDetailField(Me.Application, ID_UF)

            ' When two entries share a field name, the first one added wins; ID-based fields
            ' therefore take precedence over user items with the same name.
            If _CoFaktoren.ContainsKey(objDetailField.UserField.Trim) Then
            Else
                _CoFaktoren.Add(objDetailField.UserField.Trim, objDetailField)
            End If

        Next

        ' Zusatzfaktoren aus den UserItems auslesen, falls diese noch nicht in der Collection vorhanden sind
        For Each strUserItem In Properties.CoFaktoren_UserItem
            objDetailField = New clsDetailField(Me.Application, strUserItem)

            If _CoFaktoren.ContainsKey(objDetailField.UserField.Trim) Then
            Else
                _CoFaktoren.Add(objDetailField.UserField.Trim, objDetailField)
            End If

        Next

        Return (_CoFaktoren)
    End Function
    ''' <summary>
    ''' Joins the field names in sorted key order with Properties.Trennzeichen and no trailing
    ''' delimiter; no cofactors give an empty string.
    ''' </summary>
    Private Function GetMetaCoFaktoren() As String
        Dim sbZeile As New System.Text.StringBuilder

        For Each strKey In _CoFaktoren.Keys
            If sbZeile.Length > 0 Then sbZeile.Append(Properties.Trennzeichen)
            sbZeile.Append(_CoFaktoren(strKey).UserField.Trim)
        Next

        Return (sbZeile.ToString)

    End Function
    ''' <summary>
    ''' Builds one correlated subquery per cofactor, each ending in ", ", so the result can be
    ''' inserted between the fixed columns and the tblArten column in DoExport's SELECT.
    ''' </summary>
    Private Function GetSQLCoFaktoren() As String
        Dim sbZeile As New System.Text.StringBuilder

        For Each strKey In _CoFaktoren.Keys
            If _CoFaktoren(strKey).ID_UF = 0 Then
                ' Name-based fields are matched on the upper-cased UserItem with single quotes
                ' doubled; the alias CO_ plus the upper-cased name is what InsertToDataTable reads
                ' back.
                sbZeile.Append("(SELECT tblDetails.Wert FROM tblDetails " _
                                & "WHERE UPPER(tblDetails.UserItem)='" & _CoFaktoren(strKey).UserField.Trim.ToUpper.Replace("'", "''") & "' " _
                                & "AND tblDetails.GUID_Daten=tblDaten.GUID_Daten) AS CO_" & _CoFaktoren(strKey).UserField.Trim.ToUpper & ", ")
            Else
                sbZeile.Append("(SELECT tblDetails.Wert FROM tblDetails " _
                                & "WHERE tblDetails.ID_UF=" & _CoFaktoren(strKey).ID_UF & " " _
                                & "AND tblDetails.GUID_Daten=tblDaten.GUID_Daten) AS CO_" & _CoFaktoren(strKey).ID_UF & ", ")
            End If
        Next

        Return (sbZeile.ToString)
    End Function

    ''' <summary>
    ''' Runs the export prepared by StartExport. It sets InProgress, builds the cofactor list,
    ''' output table and SQL fragment in that order, then loads batches, prunes rings without
    ''' ringing, writes the file and finishes through StopExport.
    ''' </summary>
    Public Function DoExport() As Boolean
        Dim sbGUIDs As New System.Text.StringBuilder                  ' String mit den GUID's der Beobachtungen
        Dim sdaDaten As DataSet   ' Dataset mit Rohdaten für Export
        Dim sbSQL As New System.Text.StringBuilder                    ' String mit der SQL-Query, um die Daten der Beobachtungen auszulesen
        Dim sbDetailsSQL As String = ""                               ' SQL-String der Zusatzfaktoren

        'Export starten
        _WorkState = eExportState.InProgress

        ' Zusatzfaktoren Laden
        SetCoFaktoren()

        ' DataTable für die Ausgabe erstellen
        CreateDataTable()

        ' String mit SQLBreaks der zusatzfaktoren
        sbDetailsSQL = GetSQLCoFaktoren()

        ' An empty _Ringnummern means StartExport chose the GUID branch; a filled list selects all
        ' records of those rings instead.
        If _Ringnummern.Count = 0 Then
            For I As Integer = 0 To Observations.Count - 1
                ' Test ob die Verarbeitung abgebrochen werden soll
                If _WorkState = eExportState.CancelQuestioned Then
                    ' A cancel requested through the progress dialog is honoured before the next
                    ' item, and the partly prepared output file is deleted.
                    StopExport(True)

                    _WorkState = eExportState.NoWork

                    RaiseEvent WorkCanceled()

                    Return (False)
                End If

                ' Erzeugt den String mit den GUIDs
                If sbGUIDs.ToString.Trim = "" Then
                    sbGUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Observations.Item(I), Application.Database.OLEDBConnection, ",", True))
                Else
                    sbGUIDs.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Observations.Item(I), Application.Database.OLEDBConnection, ",", True))
                End If

                ' Batching works as in Fill_Ringnummern: the query fires once the IN list passes
                ' MaxQueryLength or at the last item, so one query can cover several observations.
                If sbGUIDs.ToString.Length > Application.Database.MaxQueryLength OrElse I = Observations.Count - 1 Then
                    ' Aufbau der SelectQuery um die Daten in das Dataset zu laden
                    sbSQL.Clear()
                    ' The SELECT aliases must match the column names InsertToDataTable reads.
                    ' tblDatenZusatz, tblArten, tblReproduktion and tblUserRefList are outer
                    ' joins, so a record without a matching row still loads with null values.
                    sbSQL.Append("SELECT tblDaten.ID_Art AS ID_Art, tblDaten.ID_Alter AS ID_Alter, tblDatenZusatz.ID_Geschlecht AS ID_Geschlecht, tblDaten.ID_Reproduktion AS ID_Reproduktion, tblDaten.Datum AS Datum, ")
                    sbSQL.Append("tblDaten.ID_Fundtyp AS ID_Fundtyp, tblDaten.Ringnummer AS Ringnummer, tblDaten.Zentrale AS Zentrale, tblDaten.Ortsbezeichnung AS Ortsbezeichnung, ")
                    sbSQL.Append("tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDatenZusatz.ID_AktuellerZustand AS ID_AktuellerZustand, ")

                    ' The cofactor fragment already ends in ", ", so it is inserted just before
                    ' the next column; an empty fragment is skipped.
                    If sbDetailsSQL.Trim <> "" Then
                        sbSQL.Append(sbDetailsSQL)
                    End If

                    sbSQL.Append("tblArten.Art_wissenschaftlich AS Art_wissenschaftlich, tblReproduktion.Reproduktion AS Reproduktion, tblUserRefList.ItemValue AS AktuellerZustand ")
                    sbSQL.Append("FROM tblDaten ")
                    sbSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                    sbSQL.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                    sbSQL.Append("LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                    sbSQL.Append("LEFT OUTER JOIN tblUserRefList ON tblDatenZusatz.ID_AktuellerZustand=tblUserRefList.ID_URef ")
                    ' In GUID mode, records without a ring number or date are excluded in the
                    ' query itself.
                    sbSQL.Append("WHERE tblDaten.GUID_Daten IN (" & sbGUIDs.ToString & ") AND NOT tblDaten.Ringnummer IS NULL AND NOT tblDaten.Datum IS NULL AND ")
                    sbSQL.Append("tblDaten.ID_AddIn=" & CStr(13))

                    ' Rohdaten werden ausgelesen
                    sdaDaten = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sbSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                    ' A Nothing or empty result is ignored inside InsertToDataTable, so a failed
                    ' batch does not stop the loop.
                    InsertToDataTable(sdaDaten)

                    sbGUIDs.Clear()
                End If

                ' Zähler erhöhen
                _NumWorkDone += 1

                ' Progressbutch anzeigen
                If Not _Progress Is Nothing Then
                    ' Setting Value and pumping messages here is what lets the cancel button be
                    ' clicked between items.
                    _Progress.Value = _NumWorkDone

                    Windows.Forms.Application.DoEvents()
                End If
            Next

        Else

            ' Ring branch: the IN list contains quoted ring numbers instead of GUIDs, with each
            ' single quote doubled, so a ring like O'1 becomes 'O''1'.
            For I As Integer = 0 To _Ringnummern.Count - 1
                ' Test ob die Verarbeitung abgebrochen werden soll
                If _WorkState = eExportState.CancelQuestioned Then
                    StopExport(True)

                    _WorkState = eExportState.NoWork

                    RaiseEvent WorkCanceled()

                    Return (False)
                End If

                ' Erzeugt den String mit den GUIDs
                If sbGUIDs.ToString.Trim = "" Then
                    sbGUIDs.Append("'" & _Ringnummern(I).Replace("'", "''") & "'")
                Else
                    sbGUIDs.Append(",'" & _Ringnummern(I).Replace("'", "''") & "'")
                End If

                If sbGUIDs.ToString.Length > Application.Database.MaxQueryLength OrElse I = _Ringnummern.Count - 1 Then
                    ' Aufbau der SelectQuery um die Daten in das Dataset zu laden
                    sbSQL.Clear()
                    sbSQL.Append("SELECT tblDaten.ID_Art AS ID_Art, tblDaten.ID_Alter AS ID_Alter, tblDatenZusatz.ID_Geschlecht AS ID_Geschlecht, tblDaten.ID_Reproduktion AS ID_Reproduktion, tblDaten.Datum AS Datum, ")
                    sbSQL.Append("tblDaten.ID_Fundtyp AS ID_Fundtyp, tblDaten.Ringnummer AS Ringnummer, tblDaten.Zentrale AS Zentrale, tblDaten.Ortsbezeichnung AS Ortsbezeichnung, ")
                    sbSQL.Append("tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDatenZusatz.ID_AktuellerZustand AS ID_AktuellerZustand, ")

                    If sbDetailsSQL.Trim <> "" Then
                        sbSQL.Append(sbDetailsSQL)
                    End If

                    sbSQL.Append("tblArten.Art_wissenschaftlich AS Art_wissenschaftlich, tblReproduktion.Reproduktion AS Reproduktion, tblUserRefList.ItemValue AS AktuellerZustand ")
                    sbSQL.Append("FROM tblDaten ")
                    sbSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                    sbSQL.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                    sbSQL.Append("LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                    sbSQL.Append("LEFT OUTER JOIN tblUserRefList ON tblDatenZusatz.ID_AktuellerZustand=tblUserRefList.ID_URef ")
                    ' Unlike the GUID query, this one returns every stored record of each ring,
                    ' not just the selected ones; only records without a date are excluded.
                    sbSQL.Append("WHERE tblDaten.Ringnummer IN (" & sbGUIDs.ToString & ") AND NOT tblDaten.Datum IS NULL AND ")
                    sbSQL.Append("tblDaten.ID_AddIn=" & CStr(13))

                    ' Rohdaten werden ausgelesen
                    sdaDaten = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sbSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                    InsertToDataTable(sdaDaten)

                    sbGUIDs.Clear()
                End If

                ' Zähler erhöhen
                _NumWorkDone += 1

                ' Progressbutch anzeigen
                If Not _Progress Is Nothing Then
                    _Progress.Value = _NumWorkDone

                    Windows.Forms.Application.DoEvents()
                End If
            Next
        End If


        ' jetzt alle die entfernen, bei denen es keine Beringung (mehr) gibt
        RemoveWithoutBeringung()
        ' RemoveWithoutBeringung has pruned the table just before this call, so both writers see
        ' only rings with a ringing record.
        Windows.Forms.Application.DoEvents()

        ' jetzt die Datei schreiben
        Select Case Properties.ModusCSVAusgabe

            ' The output layout is chosen by ModusCSVAusgabe; a writer returning False goes
            ' through the same cancel path, which deletes the file.
            Case clsEnums.eBatBaseModusCSVAusgabe.Datenausgabe
                ' Daten schreiben
                If WriteCSV_Datenausgabe() = False Then
                    StopExport(True)

                    _WorkState = eExportState.NoWork

                    RaiseEvent WorkCanceled()

                    Return False
                End If

            Case clsEnums.eBatBaseModusCSVAusgabe.Wiederfundhistorie
                If WriteCSV_Wiederfundhistorie() = False Then
                    StopExport(True)

                    _WorkState = eExportState.NoWork

                    RaiseEvent WorkCanceled()

                    Return False
                End If

        End Select

        ' On success the writer is closed, the file is kept and the state returns to NoWork before
        ' WorkDone is raised.
        StopExport(False)

        _WorkState = eExportState.NoWork

        RaiseEvent WorkDone()

        Return (True)
    End Function

    ''' <summary>
    ''' Asks for confirmation. Only on Yes is the state set to CancelQuestioned and the dialog
    ''' closed. The running loop sees the flag at its next check and performs the actual teardown.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            _WorkState = eExportState.CancelQuestioned
            _Progress.CloseProgress()

            Windows.Forms.Application.DoEvents()
        End If
    End Sub
#End Region

End Class
