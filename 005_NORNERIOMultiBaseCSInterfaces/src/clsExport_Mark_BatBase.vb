' Builds a Mark capture-history text file from the selected observations, with one line per ring
' number giving the age abbreviation, the sex, a 0/1 flag for each year or half-year and two
' age-group columns. A caller first runs StartExport, which checks the run state, can widen the
' selection to every record of the rings found in the chosen observations, and opens the progress
' window. DoExport then queries tblDaten in length-limited IN batches and filters each row by its
' BatBase season. It collects the observations per ring in _Ringnummer_Data, with the sorted key
' list in _Ringnummer_Sorted. Check_Data then trims recovery seasons and fills in missing sex and
' age, and WriteMarkFile streams the lines through _Writer. Every loop polls _WorkState, so a
' confirmed cancel in the progress window stops the run, deletes the output file and raises
' WorkCanceled, while a finished run raises WorkDone.
Imports System.Text
Imports System.IO
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

''' <summary>
''' Holds the per-run state between StartExport and DoExport. StartExport refuses to start while
''' _WorkState is anything other than NoWork, so one instance runs one export at a time.
''' </summary>
Friend Class clsExport_Mark_BatBase
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
    Private _FileName As String = ""
    Private _Observations As clsGUIDCollection = Nothing
    ''' <summary>
    ''' Holds the distinct, non-blank ring numbers gathered by Fill_Ringnummern. When the list is
    ''' non-empty, DoExport queries by ring number instead of by observation GUID.
    ''' </summary>
    Private _Ringnummern As New List(Of String)
    Private _App As clsApplication = Nothing
    Private _Properties As clsExport_Mark_BatBase_Properties = Nothing
    Private _EPSG As Integer = 4326
    ''' <summary>
    ''' Maps each ring number to the single clsRingnummernData that collects its ringing and
    ''' recovery observations.
    ''' </summary>
    Private _Ringnummer_Data As New Hashtable
    ''' <summary>
    ''' Lazy cache from ID_Alter to abbreviation. It is loaded from tblAlter on the first GetAlter
    ''' call and kept for the lifetime of the object.
    ''' </summary>
    Private _Alter_Kuerzel As Hashtable = Nothing
    ''' <summary>
    ''' Stores each ring number as both key and value. The SortedList orders the keys, so Check_Data
    ''' and WriteMarkFile visit the rings in sorted order.
    ''' </summary>
    Private _Ringnummer_Sorted As New SortedList
    Private _Writer As StreamWriter
    ''' <summary>
    ''' Created on first use in Fill_Objects_Datasets and then reused to map each row's date and
    ''' species to a season and a year.
    ''' </summary>
    Private _BatBaseArtenZeitraum As clsBatBaseArtenZeitraum = Nothing

    ''' <summary>
    ''' Run state shared by the export loops and the cancel handler: NoWork between runs, InProgress
    ''' during DoExport, and CancelQuestioned after the user confirms a cancel.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    ''' <summary>
    ''' Unit count for the progress bar. It holds the number of observations, or the number of ring
    ''' numbers once those are collected.
    ''' </summary>
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0

    Public Event WorkDone()
    Public Event WorkCanceled()

    Private Const cPROJ4WGS84 As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "

    ''' <summary>
    ''' Declared WithEvents so that _Progress_CancelClicked receives the window's cancel button.
    ''' StopExport sets it back to Nothing.
    ''' </summary>
    Private WithEvents _Progress As NORNERIO.Standard.Components.Forms.frmProgress
    Private _ShowProgress As Boolean = True

    Public Property Properties As clsExport_Mark_BatBase_Properties
        Get
            Return _Properties
        End Get
        Set(value As clsExport_Mark_BatBase_Properties)
            _Properties = value
        End Set
    End Property

    Public Property ShowProgress() As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(ByVal value As Boolean)
            _ShowProgress = value
        End Set
    End Property

    Public Property EPSG As Integer
        Get
            Return _EPSG
        End Get
        Set(value As Integer)
            _EPSG = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            ' Stored trimmed, so the StreamWriter in DoExport and the delete in StopExport both
            ' use the same trimmed path.
            _FileName = value.Trim
        End Set
    End Property

    Public ReadOnly Property Application() As clsApplication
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

    Public Property WorkState() As clsEnums.eExportState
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

    ''' <summary>
    ''' Starts with an empty GUID collection bound to the application. Callers fill Observations
    ''' before calling StartExport.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        _Observations = New clsGUIDCollection(_App)
    End Sub

    ''' <summary>
    ''' Prepares a run and must return True before DoExport is called. With UseAllDataFromRingnummer
    ''' it first collects the rings of the selection, then resets the work count to the number of
    ''' rings. Returns False while a run is active, on an empty selection, on a cancel during
    ''' collection, or when no rings are found.
    ''' </summary>
    Public Function StartExport() As Boolean
        ' Any state other than NoWork makes the call fail without side effects.
        If _WorkState <> clsEnums.eExportState.NoWork Then Return False
        _NumToWork = _Observations.Count
        _NumWorkDone = 0
        If _NumToWork = 0 Then
            MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' Cleared on every start, so the path without ring collection leaves the list empty and
        ' DoExport falls back to the GUID queries.
        _Ringnummern.Clear()
        If Properties.UseAllDataFromRingnummer Then
            If _ShowProgress = True Then
                _Progress = New frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = _Observations.Count
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Ringnummern werden zusammengestellt... Bitte warten..."
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With
            End If

            ' On False the cancel has already been handled inside Fill_Ringnummern, which closed
            ' the window and raised WorkCanceled.
            If Fill_Ringnummern() = False Then
                If _Progress IsNot Nothing Then
                    _Progress?.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                End If
                Return False
            End If
            ' From here NumToWork counts rings. For example, 500 observations on 40 distinct rings
            ' give a progress range of 0 to 40.
            _NumToWork = _Ringnummern.Count
            _NumWorkDone = 0

            ' Selections whose rows carry only blank or null ring numbers end here. The window is
            ' closed before the message box so it does not stay open behind it.
            If _NumToWork = 0 Then
                _Progress?.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                StopExport()
                MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' The collection window is reused for the data phase, with its range reset to the ring
            ' count.
            If Not _Progress Is Nothing Then
                With _Progress
                    .MaxValue = NumToWork
                    .InfoText = "Daten werden zusammengestellt... Bitte warten..."
                    .Value = 0
                    .Refresh()
                End With
            End If

        Else
            If _ShowProgress = True Then
                _Progress = New frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Daten werden zusammengestellt... Bitte warten..."
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With
            End If

        End If
        Return True
    End Function

    ''' <summary>
    ''' Collects the distinct ring numbers of the selected observations by querying tblDaten in
    ''' batches of GUIDs. Returns False only when the user cancels; a null DataSet or an empty batch
    ''' is simply skipped.
    ''' </summary>
    Private Function Fill_Ringnummern() As Boolean
        Dim DataSet As DataSet
        Dim InClause As New StringBuilder
        Dim i As Integer

        ' Alle GUID_Daten muss in IN-Ausdrücke gepackt werden und dürfen eine be-
        ' stimmte Länge nicht überschreiten, da es sonst zu einem Absturz kommt
        For i = 0 To _Observations.Count - 1
            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                StopExport(True)
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return False
            End If

            ' The first GUID goes in without a leading comma and later ones are prefixed with one,
            ' which builds a valid IN list.
            If InClause.ToString.Trim = "" Then
                InClause.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Observations.Item(i), _App.Database.OLEDBConnection, ",", True))
            Else
                InClause.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Observations.Item(i), _App.Database.OLEDBConnection, ",", True))
            End If

            ' The batch is queried once the list passes MaxQueryLength or at the last observation,
            ' then cleared. Each GUID therefore appears in exactly one query.
            If InClause.ToString.Length > _App.Database.MaxQueryLength Or i = _Observations.Count - 1 Then
                ' Restricts the query to rows with ID_AddIn 13, the same filter used by both
                ' DoExport queries.
                DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT Ringnummer FROM tblDaten WHERE GUID_Daten IN (" & InClause.ToString & ") AND ID_AddIn=" & CStr(13), 0, False, Nothing, True, 0)
                InClause.Clear()
                If DataSet Is Nothing Then Continue For
                If DataSet.Tables(0).Rows.Count = 0 Then Continue For

                For Each oRow As DataRow In DataSet.Tables(0).Rows
                    ' The Contains check keeps each ring once even when it turns up in several
                    ' batches. Blank ring numbers are never added.
                    If Not _Ringnummern.Contains(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Ringnummer"), ""))) Then
                        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Ringnummer"), "").ToString.Trim <> "" Then
                            _Ringnummern.Add(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Ringnummer"), "")))
                        End If
                    End If
                Next
            End If
            ' One step per observation, matching the MaxValue of _Observations.Count set in
            ' StartExport. DoEvents lets the cancel button be clicked during the loop.
            _Progress?.PerformStep()
            System.Windows.Forms.Application.DoEvents()
        Next

        Return True
    End Function


    ''' <summary>
    ''' Ends a run by closing the writer, optionally deleting the output file, and tearing down the
    ''' progress window. It leaves _WorkState unchanged, so callers set NoWork themselves.
    ''' </summary>
    Private Function StopExport(Optional DeleteFile As Boolean = False) As Boolean
        _Writer?.Close()
        If DeleteFile = True Then
            If File.Exists(_FileName) Then File.Delete(_FileName)
        End If
        _Progress?.CloseProgress()
        _Progress?.Dispose()
        _Progress = Nothing
        System.Windows.Forms.Application.DoEvents()
        Return True
    End Function

    ''' <summary>
    ''' Returns the abbreviation for an age ID, or an empty string when the ID is not in tblAlter.
    ''' The first call loads the whole table into _Alter_Kuerzel; a row with a null ID is stored
    ''' under 0, and only the first row for each ID is kept.
    ''' </summary>
    Private Function GetAlter(ID_Alter As Integer) As String
        If _Alter_Kuerzel Is Nothing Then
            _Alter_Kuerzel = New Hashtable
            ' Alter-Kürzel-Liste abfragen
            Dim ds As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Alter,Kuerzel FROM tblAlter", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
            For Each oRow As DataRow In ds.Tables(0).Rows
                If _Alter_Kuerzel.ContainsKey(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Alter"), 0)) = False Then
                    _Alter_Kuerzel.Add(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Alter"), 0), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Kuerzel"), ""))
                End If
            Next
        End If
        If _Alter_Kuerzel.ContainsKey(ID_Alter) Then
            Return CStr(_Alter_Kuerzel(ID_Alter))
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Maps sex IDs to the letter used in the Mark file: 1 gives M, 2 gives W, and every other
    ''' value gives U, including 0 for a missing value.
    ''' </summary>
    Private Function GetGeschlecht(ID_Geschlecht As Integer) As String
        ' Geschlecht ist im Format männlich (M/m), weiblich (W/w) und unbestimmt (U/u)
        Select Case ID_Geschlecht
            Case 1
                Return "M"
            Case 2
                Return "W"
            Case Else
                Return "U"
        End Select
    End Function

    Private Function WriteMarkFile() As Boolean
        Dim DataString As New StringBuilder
        Dim AltersGruppe As String = ""

        If Properties.UseHalbjahre = True Then
            ' The header records the year range, whether half-years or full years are used,
            ' today's date and the current user name.
            _Writer.WriteLine("/*Mark (Beginn: " & CStr(Properties.StartJahr) & ", Ende: " & CStr(Properties.EndJahr) & ", Ausgabe in Halbjahren)  {2.0//" & Now.ToString("dd.MM.yyyy") & "//" & _App.User.UserName & "}  */")
            _Writer.WriteLine("/* Ringnummer Alter Geschlecht   Jahre   AltersgruppeAD AltersgruppeJU */")
        Else
            _Writer.WriteLine("/*Mark (Beginn: " & CStr(Properties.StartJahr) & ", Ende: " & CStr(Properties.EndJahr) & ", Ausgabe in Volljahren)  {2.0//" & Now.ToString("dd.MM.yyyy") & "//" & _App.User.UserName & "}  */")
            _Writer.WriteLine("/* Ringnummer Alter Geschlecht   Jahre   AltersgruppeAD AltersgruppeJU */")
        End If

        Dim oData As clsRingnummernData
        Dim Jahre As SortedList(Of Integer, Integer)

        If Not _Progress Is Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Mark-Datei wird geschrieben... Bitte warten..."
                .Refresh()
            End With
            System.Windows.Forms.Application.DoEvents()
        End If

        For i As Integer = 0 To _Ringnummer_Sorted.Count - 1
            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                StopExport(True)
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return False
            End If

            ' Daten
            Dim val As String = CStr(_Ringnummer_Sorted.Keys(i))
            ' Für die Ringnummer gibt es nur ein oData-Objekt!
            oData = CType(_Ringnummer_Data(val), clsRingnummernData)

            ' Ringnummer
            DataString.Clear()
            DataString.Append("/* ")
            DataString.Append(CStr(val))
            While DataString.ToString.Length < 14
                DataString.Append(" ")
            End While

            ' Alter
            If oData.BeringungData IsNot Nothing Then
                ' Age and sex come only from the ringing record. A ring with recoveries alone gets
                ' an empty age and sex U.
                AltersGruppe = GetAlter(oData.BeringungData.ID_Alter)
            Else
                AltersGruppe = ""
            End If

            DataString.Append(AltersGruppe)

            While DataString.ToString.Length < 20
                DataString.Append(" ")
            End While

            ' Geschlecht
            If oData.BeringungData IsNot Nothing Then
                DataString.Append(GetGeschlecht(oData.BeringungData.ID_Geschlecht))
            Else
                DataString.Append("U")
            End If

            While DataString.ToString.Length < 30
                DataString.Append(" ")
            End While

            ' JahresBlock
            DataString.Append("*/ ")

            ' A ring whose year list is Nothing gets no output line at all.
            Jahre = oData.AlleJahreMitZeitraum
            If Jahre Is Nothing Then Continue For
            ' In half-years each key is the year times 10 plus 1 or 2. With StartJahr 2010,
            ' EndJahr 2011 and only key 20102 present, the history is 0100. In full years the key
            ' is the year itself, so 2010 to 2012 with 2010 and 2012 present gives 101.
            If Properties.UseHalbjahre = True Then
                For y As Integer = Properties.StartJahr To Properties.EndJahr
                    For h As Integer = 1 To 2
                        If Jahre.ContainsKey((y * 10) + h) Then DataString.Append("1") Else DataString.Append("0")
                    Next
                Next
            Else
                For y As Integer = Properties.StartJahr To Properties.EndJahr
                    If Jahre.ContainsKey(y) Then DataString.Append("1") Else DataString.Append("0")
                Next
            End If

            ' AG 0/1: DJ/Pull keine Zugehörigkeit  0 1
            ' AG 1/0: Dataten < und > als DJ/Pull  1 0
            DataString.Append("   ")
            ' An age abbreviation containing dj or pull, in any case, gets the pair 0 1. Every
            ' other age, including an empty one, gets 1 0. The two values fill the AltersgruppeAD
            ' and AltersgruppeJU columns named in the header.
            If AltersGruppe.Trim.ToLower.Contains("dj") Then
                DataString.Append("0 1 ;")
            ElseIf AltersGruppe.Trim.ToLower.Contains("pull") Then
                DataString.Append("0 1 ;")
            Else
                DataString.Append("1 0 ;")
            End If
            _Writer?.WriteLine(DataString.ToString)
            _Progress?.PerformStep()
            System.Windows.Forms.Application.DoEvents()
        Next

        Return True
    End Function

    ''' <summary>
    ''' Adjusts the collected data before writing. It narrows each ringed bird's recoveries to one
    ''' season and fills missing sex and age on recoveries from the ringing record. Rings without a
    ''' data object are skipped, and the function returns False only on cancel.
    ''' </summary>
    Private Function Check_Data() As Boolean
        Dim val As String = ""
        Dim oData As clsRingnummernData

        If Not _Progress Is Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Wiederfunddaten werden geprüft... Bitte warten..."
                .Refresh()
            End With
        End If

        For i As Integer = 0 To _Ringnummer_Sorted.Count - 1
            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                StopExport(True)
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return False
            End If

            val = CStr(_Ringnummer_Sorted.Keys(i))
            oData = CType(_Ringnummer_Data(val), clsRingnummernData)
            If oData Is Nothing Then Continue For

            ' Wenn nur ein Zeitraum ausgewählt wurde (Winter ODER Sommer), dann
            ' die Wiederfunde des GEGEN-Wertes aus der Datenmittmenge entfernen
            If Properties.Zeitraum_ModusBeriWF <> BaseClasses.clsEnums.eBatBaseZeitraumModusBeriWF.None Then
                If oData.HasBeringung = True Then
                    Select Case Properties.Zeitraum_ModusBeriWF
                        Case BaseClasses.clsEnums.eBatBaseZeitraumModusBeriWF.Winter
                            Select Case oData.BeringungData.Zeitraum
                                Case BaseClasses.clsEnums.eBatBaseZeitraum.Winter
                                    oData.RemoveWiederfundZeitraum(BaseClasses.clsEnums.eBatBaseZeitraum.Sommer)
                                Case BaseClasses.clsEnums.eBatBaseZeitraum.Sommer
                                    oData.RemoveWiederfundZeitraum(BaseClasses.clsEnums.eBatBaseZeitraum.Winter)
                            End Select
                        Case BaseClasses.clsEnums.eBatBaseZeitraumModusBeriWF.Sommer
                            Select Case oData.BeringungData.Zeitraum
                                Case BaseClasses.clsEnums.eBatBaseZeitraum.Winter
                                    oData.RemoveWiederfundZeitraum(BaseClasses.clsEnums.eBatBaseZeitraum.Winter)
                                Case BaseClasses.clsEnums.eBatBaseZeitraum.Sommer
                                    oData.RemoveWiederfundZeitraum(BaseClasses.clsEnums.eBatBaseZeitraum.Sommer)
                            End Select
                    End Select
                End If
            End If

            ' Alter und Geschlecht überprüfen
            If oData.HasBeringung = True And oData.HasWiederfunde = True Then
                ' Runs only when there is both a ringing record and at least one recovery. A
                ' recovery with sex 0 takes the ringing sex. Age 0 becomes 2 when the ringing year
                ' is earlier than the recovery year, otherwise 11; for example, a bird ringed in
                ' 2015 and found in 2017 gets 2, while one found in 2015 gets 11.
                For Each dt As clsRingnummernDataBeobachtung In oData.WiederfundData
                    If dt.ID_Geschlecht = 0 Then
                        dt.ID_Geschlecht = oData.BeringungData.ID_Geschlecht
                    End If
                    If dt.ID_Alter = 0 Then
                        If oData.BeringungData.Jahr < dt.Jahr Then
                            dt.ID_Alter = 2
                        Else
                            dt.ID_Alter = 11
                        End If
                    End If
                Next
            End If

            _Progress?.PerformStep()
        Next

        Return True
    End Function

    ''' <summary>
    ''' Turns one query result into per-ring observations, mapping each row's date and species to a
    ''' BatBase season and year. A row is dropped when its season contradicts the chosen setting:
    ''' Zeitraum_Beringung for type 540 rows, Zeitraum_Wiederfund for all other types. A null
    ''' DataSet or an empty table is a no-op that returns True.
    ''' </summary>
    Private Function Fill_Objects_Datasets(ByRef oDataset As DataSet) As Boolean
        Dim Ringnummer As String
        Dim Jahr As Integer
        Dim Datum As Nullable(Of Date)
        Dim ID_Fundtyp As Integer
        Dim ID_Art As Integer
        Dim DT As clsBatBaseArtenZeitraum.Zeitraum
        If oDataset Is Nothing Then Return True
        If oDataset.Tables(0).Rows.Count = 0 Then Return True

        ' BatBaseArtenzeitraum-Hashtable
        If _BatBaseArtenZeitraum Is Nothing Then _BatBaseArtenZeitraum = New clsBatBaseArtenZeitraum(_App)

        ' Objekte/Daten hinzufügen
        For Each dRow As DataRow In oDataset.Tables(0).Rows
            Ringnummer = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dRow.Item("Ringnummer"), ""))
            Datum = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToNullableDate(dRow.Item("Datum"), False)
            ID_Fundtyp = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dRow.Item("ID_Fundtyp"), 0))
            ID_Art = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dRow.Item("ID_Art"), 0))

            ' Aktiven BatBase-Zeitraum ermitteln
            DT = _BatBaseArtenZeitraum.GetZeitraum(Datum, ID_Art, Properties.UseArtensteckbrief, Properties.WinterStart, Properties.WinterEnde, True)

            ' Überprüfen, ob der Datensatz in den aktiven BatBase-Zeitraum passt
            If ID_Fundtyp = 540 Then
                ' Beringung
                Select Case Properties.Zeitraum_Beringung
                    ' Only the opposite season is rejected. Other values of the setting, and rows
                    ' whose season is neither winter nor summer, pass through.
                    Case BaseClasses.clsEnums.eBatBaseZeitraum.Winter
                        If DT.BatBaseZeitraum = BaseClasses.clsEnums.eBatBaseZeitraum.Sommer Then Continue For
                    Case BaseClasses.clsEnums.eBatBaseZeitraum.Sommer
                        If DT.BatBaseZeitraum = BaseClasses.clsEnums.eBatBaseZeitraum.Winter Then Continue For
                End Select
            Else
                ' Wiederfund
                Select Case Properties.Zeitraum_Wiederfund
                    Case BaseClasses.clsEnums.eBatBaseZeitraum.Winter
                        If DT.BatBaseZeitraum = BaseClasses.clsEnums.eBatBaseZeitraum.Sommer Then Continue For
                    Case BaseClasses.clsEnums.eBatBaseZeitraum.Sommer
                        If DT.BatBaseZeitraum = BaseClasses.clsEnums.eBatBaseZeitraum.Winter Then Continue For
                End Select
            End If

            ' Ringnummern-List füllen (sortiert)
            If _Ringnummer_Sorted.ContainsKey(Ringnummer) = False Then
                ' The ring is added only after the filters, so a ring whose every row was rejected
                ' never reaches the output.
                _Ringnummer_Sorted.Add(Ringnummer, Ringnummer)
            End If

            ' Beobachtungen
            Fill_Objects_Beobachtungen(Ringnummer, ID_Fundtyp, ID_Art, dRow, DT)
        Next
        Return True
    End Function

#Region " oDatenObjekte.oDatenObjekte"
    ''' <summary>
    ''' Appends one row as an observation to the ring's data object, creating that object the first
    ''' time the ring is seen. Null age and sex become 0, which Check_Data and GetGeschlecht treat
    ''' as missing. Type 540 is added as the ringing and any other type as a recovery; the function
    ''' always returns True.
    ''' </summary>
    Private Function Fill_Objects_Beobachtungen(Ringnummer As String, ID_Fundtyp As Integer, _
                                                ID_Art As Integer, oRow As DataRow, _
                                                oBatBaseZeitraum As clsBatBaseArtenZeitraum.Zeitraum) _
                                                As Boolean

        Dim ID_Alter As Integer = 0
        Dim ID_Geschlecht As Integer = 0
        Dim DataObjekt As clsRingnummernData
        Dim BeobachtungsObjekt As clsRingnummernDataBeobachtung

        ID_Alter = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Alter"), 0))
        ID_Geschlecht = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Geschlecht"), 0))

        ' Object abrufen
        If _Ringnummer_Data.ContainsKey(Ringnummer) Then
            DataObjekt = CType(_Ringnummer_Data(Ringnummer), clsRingnummernData)
        Else
            DataObjekt = New clsRingnummernData
            _Ringnummer_Data.Add(Ringnummer, DataObjekt)
        End If

        ' Beobachtungsobjekt erstellen und dem Sammelobjekt hinzufügen
        BeobachtungsObjekt = New clsRingnummernDataBeobachtung
        With BeobachtungsObjekt
            .ID_Alter = ID_Alter
            .ID_Art = ID_Art
            .ID_Geschlecht = ID_Geschlecht
            .Jahr = oBatBaseZeitraum.Jahr
            ' The season is stored as its integer value, and Check_Data compares it back against
            ' the enum.
            .Zeitraum = CInt(oBatBaseZeitraum.BatBaseZeitraum)
        End With

        With DataObjekt
            Select Case ID_Fundtyp
                Case 540
                    .AddBeringung(BeobachtungsObjekt)
                Case Else
                    .AddWiederfund(BeobachtungsObjekt)
            End Select
        End With

        Return True
    End Function
#End Region

    ''' <summary>
    ''' Runs the export prepared by StartExport: it opens FileName for writing, loads the data in
    ''' batches, then runs Check_Data and WriteMarkFile. It does not check _WorkState itself, so
    ''' callers rely on StartExport having returned True. Returns True and raises WorkDone on
    ''' success; on cancel it deletes the file, raises WorkCanceled and returns False.
    ''' </summary>
    Public Function DoExport() As Boolean
        Dim TempRingnummern As New StringBuilder
        Dim DataSet As DataSet
        Dim DBCommand As New StringBuilder

        _WorkState = clsEnums.eExportState.InProgress
        ' The StreamWriter creates or overwrites the file at once, so a cancel after this point
        ' deletes the partial output through StopExport(True).
        _Writer = New StreamWriter(FileName)

        ' Ausgabedatei schreiben
        _Ringnummer_Data.Clear()
        ' Both collections are rebuilt for each run, so rings from a previous export do not leak
        ' into this file.
        _Ringnummer_Sorted.Clear()
        ' An empty ring list means StartExport did not collect rings, so the selected GUIDs are
        ' queried directly.
        If _Ringnummern.Count = 0 Then
            For i As Integer = 0 To _Observations.Count - 1
                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    StopExport(True)
                    _WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()
                    Return False
                End If

                If TempRingnummern.ToString.Trim = "" Then
                    TempRingnummern.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Observations.Item(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    TempRingnummern.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Observations.Item(i), _App.Database.OLEDBConnection, ",", True))
                End If

                If TempRingnummern.ToString.Length > _App.Database.MaxQueryLength Or i = _Observations.Count - 1 Then
                    DBCommand.Clear()
                    DBCommand.Append("SELECT tblDaten.ID_Art AS ID_Art, tblDaten.ID_Alter AS ID_Alter, tblDatenZusatz.ID_Geschlecht AS ID_Geschlecht, tblDaten.Datum AS Datum, ")
                    DBCommand.Append("tblDaten.ID_Fundtyp AS ID_Fundtyp, tblDaten.Ringnummer AS Ringnummer ")
                    DBCommand.Append("FROM tblDaten ")
                    DBCommand.Append("LEFT JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                    ' Rows with a null ring number or a null date are excluded in the query, so
                    ' every row has a date for the season lookup.
                    DBCommand.Append("WHERE tblDaten.GUID_Daten IN (" & TempRingnummern.ToString & ") AND NOT tblDaten.Ringnummer IS NULL AND NOT tblDaten.Datum IS NULL AND ")
                    DBCommand.Append("tblDaten.ID_AddIn=" & CStr(13))

                    DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, DBCommand.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Fill_Objects_Datasets(DataSet)
                    TempRingnummern.Clear()
                End If

                ' Progress counts observations here, matching the NumToWork value set by
                ' StartExport.
                _NumWorkDone += 1
                If Not _Progress Is Nothing Then
                    _Progress.Value = _NumWorkDone
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next
        Else ' Ringnummer ist vorhanden --> nach Ringnummern suchen
            For i As Integer = 0 To _Ringnummern.Count - 1
                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    StopExport(True)
                    _WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()
                    Return False
                End If

                ' TempRingnummer ist für die IN-Clause
                If TempRingnummern.ToString.Trim = "" Then
                    ' Each ring number is quoted and its single quotes are doubled, so a ring like
                    ' O'1 becomes 'O''1' in the IN list.
                    TempRingnummern.Append("'" & CStr(_Ringnummern(i)).Replace("'", "''") & "'")
                Else
                    TempRingnummern.Append(",'" & CStr(_Ringnummern(i)).Replace("'", "''") & "'")
                End If

                ' TempRingnummer auf Länge prüfen und ggfs. abfragen
                If TempRingnummern.ToString.Length > _App.Database.MaxQueryLength Or i = _Ringnummern.Count - 1 Then
                    DBCommand.Clear()
                    DBCommand.Append("SELECT tblDaten.ID_Art AS ID_Art, tblDaten.ID_Alter AS ID_Alter, tblDatenZusatz.ID_Geschlecht AS ID_Geschlecht, tblDaten.Datum AS Datum, ")
                    DBCommand.Append("tblDaten.ID_Fundtyp AS ID_Fundtyp, tblDaten.Ringnummer AS Ringnummer ")
                    DBCommand.Append("FROM tblDaten ")
                    DBCommand.Append("LEFT JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                    ' Matches by ring number, so every dated record of those rings is read,
                    ' including records outside the original selection.
                    DBCommand.Append("WHERE tblDaten.Ringnummer IN (" & TempRingnummern.ToString & ") AND NOT tblDaten.Datum IS NULL AND ")
                    DBCommand.Append("tblDaten.ID_AddIn=" & CStr(13))

                    DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, DBCommand.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Fill_Objects_Datasets(DataSet)
                    TempRingnummern.Clear()
                End If

                _NumWorkDone += 1
                If Not _Progress Is Nothing Then
                    _Progress.Value = _NumWorkDone
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next
        End If

        ' Wiederfund-Felder überprüfen
        If Check_Data() = False Then
            StopExport(True)
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkCanceled()
            Return False
        End If

        If WriteMarkFile() = False Then
            StopExport(True)
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkCanceled()
            Return False
        Else
            ' On success the file is kept. StopExport closes the writer, which flushes the written
            ' lines, before WorkDone is raised.
            StopExport(False)
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Asks for confirmation. On Yes it only sets CancelQuestioned and closes the window; the
    ''' running loop sees that state on its next iteration and does the cleanup. On No the export
    ''' continues unchanged.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            _WorkState = clsEnums.eExportState.CancelQuestioned
            _Progress.CloseProgress()
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

End Class
