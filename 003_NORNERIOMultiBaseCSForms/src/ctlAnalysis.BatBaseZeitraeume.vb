' Builds three BatBase evaluations of ring-number data and shows each one in the grid. The first
' counts recoveries per ringer, species and summer/winter period, broken down by year; the second
' counts recoveries per configured period and species; the third counts ringings per configured
' period and species. Each method runs two passes that share the control's fields: it walks
' _Ringnummer_Sorted, looks each key up in _Ringnummer_Data and gathers results in a
' clsAnalysisMemoryTable keyed by a composite or period label, then copies those rows into a fresh
' DataTable of display columns for FillGrid. UseForIndiviuals decides whether cells collect
' appended ring numbers, later counted with GetCountFromString, or hold Int32 tallies, and
' BatBase_ResultPercent decides whether output cells get counts or go through AddProzent. The
' shared _Progress dialog is reset for each pass and cleared at the end, and _WorkState is polled
' in the first pass so a cancel request returns False before the grid changes.
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

    '------------------------------------------------
    '****** Eigene Membervariablen
    '-- Anwendung

    '-- Analyse

    '------------------------------------------------
    '****** Eigene Funktionen
    '-- BatBase
    Private Function Analysis_BatBase_Result_Wiederfunde_SoWi(ByVal UseForIndiviuals As Boolean) As Boolean
        '------------------------------------------------
        Dim vKey As String = ""
        ' Builds the recovery table with one row per ringer (or contact ringer), species and
        ' season and one column per year. It returns False on cancellation and True after the grid
        ' is filled. Only recoveries with a non-blank observer GUID and a year inside the
        ' configured start and end years are counted.
        Dim vRingnummernData As Interfaces.clsRingnummernData
        Dim vAnalyseTable As New clsAnalysisMemoryTable(Me._App)
        Dim vIndivKey As String = ""
        Dim vBeringer As String
        ' Smallest and largest counted recovery year; 0 means none seen yet. Together they bound
        ' the year columns of the output table.
        Dim vYearMin As Integer = 0
        Dim vYearMax As Integer = 0

        '------------------------------------------------
        '-- Arbeitsvariablen
        Dim vDataTable As DataTable
        Dim vDataRow As DataRow
        Dim vStringValue As String = ""
        Dim I, J, K, intVal, intGesamt_WF, intRowTotal As Integer
        Dim vProgress As NORNERIO.Standard.Components.Forms.frmProgress

        '------------------------------------------------
        '-- Progress aktualisieren
        If Not _Progress Is Nothing Then
            ' Phase one is sized by the number of sorted ring numbers, but entries left by
            ' Continue For before the step at the loop end do not advance the bar.
            vProgress = _Progress
            With vProgress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden sortiert... Bitte warten..."
                .Refresh()
            End With
        End If

        ' Key holds the composite row key, Ringnummern_Wiederfunde gathers ring numbers and
        ' Anzahl_Wiederfunde the recovery tally; year columns are added on demand during the scan.
        vAnalyseTable.AddColumn("Key", Type.GetType("System.String"))
        vAnalyseTable.AddColumn("GUID_Beobachter", Type.GetType("System.String"))
        vAnalyseTable.AddColumn("Ansprechberinger", Type.GetType("System.String"))
        vAnalyseTable.AddColumn("ID_Art", Type.GetType("System.String"))
        vAnalyseTable.AddColumn("Ringnummern_Wiederfunde", Type.GetType("System.String"))
        vAnalyseTable.AddColumn("Anzahl_Wiederfunde", Type.GetType("System.Int32"))
        vAnalyseTable.AddColumn("Zeitraum", Type.GetType("System.String"))

        '------------------------------------------------
        '-- Beringungen und Wiederfunde sortieren
        For I = 0 To _Ringnummer_Sorted.Count - 1
            ' Cancellation is checked only between ring numbers in this pass: the dialog is
            ' closed, the shared state is reset to NoWork and False is returned before any grid
            ' update.
            If _WorkState = eWorkState.CancelQuestioned Then
                If Not _Progress Is Nothing Then _Progress.CloseProgress()
                _Progress = Nothing
                _WorkState = eWorkState.NoWork
                Return False
            End If

            ' Takes the I-th key in the sorted collection's order; the same key is what gets
            ' appended to the result cells as the ring number.
            vKey = _Ringnummer_Sorted.Keys.Cast(Of Object)()(I)
            vRingnummernData = _Ringnummer_Data(vKey)
            If vRingnummernData Is Nothing Then Continue For

            If Not vRingnummernData.HasWiederfunde Then
                Continue For
            Else
                For Each vWiederfundData In vRingnummernData.WiederfundData
                    ' Recoveries without an observer GUID are left out completely, including from
                    ' the year range.
                    If vWiederfundData.GUID_Beobachter.Trim = "" Then
                        Continue For
                    Else
                        '------------------------------------------------
                        '-- Nur bestimmte Jahre
                        If Me._BatBase_StartJahr > 0 Then
                            If vWiederfundData.Jahr < Me._BatBase_StartJahr Then
                                Continue For
                            End If
                        End If
                        If Me._BatBase_EndJahr > 0 Then
                            If vWiederfundData.Jahr > Me._BatBase_EndJahr Then
                                Continue For
                            End If
                        End If

                        '------------------------------------------------
                        '-- Schlüssel-Feld schreiben
                        If Me.BatBase_UseAnsprechberinger AndAlso vWiederfundData.Ansprechberinger.Trim <> "" Then
                            vIndivKey = String.Concat(New String() {vWiederfundData.Ansprechberinger, "_", CStr(vWiederfundData.ID_Art), "_", CStr(vWiederfundData.Zeitraum)})
                        Else
                            vIndivKey = String.Concat(New String() {vWiederfundData.GUID_Beobachter, "_", CStr(vWiederfundData.ID_Art), "_", CStr(vWiederfundData.Zeitraum)})
                        End If

                        '------------------------------------------------
                        '-- Beobachter
                        vAnalyseTable.SetValue(vIndivKey, "GUID_Beobachter", vWiederfundData.GUID_Beobachter)
                        ' Observer GUID and contact ringer are overwritten on every hit, so each
                        ' row keeps the values of its last counted recovery.
                        vAnalyseTable.SetValue(vIndivKey, "Ansprechberinger", vWiederfundData.Ansprechberinger)

                        '------------------------------------------------
                        '-- Art
                        vAnalyseTable.SetValue(vIndivKey, "ID_Art", CStr(vWiederfundData.ID_Art))

                        '------------------------------------------------
                        '-- Zeitraum
                        Select Case vWiederfundData.Zeitraum
                            ' Only season numbers 1 and 2 get a label; any other value still forms
                            ' its own key but leaves Zeitraum empty in the output.
                            Case 1 : vAnalyseTable.SetValue(vIndivKey, "Zeitraum", "Sommer")
                            Case 2 : vAnalyseTable.SetValue(vIndivKey, "Zeitraum", "Winter")
                        End Select

                        '------------------------------------------------
                        '-- Ringnummern_Wiederfunde erweitern
                        vAnalyseTable.AppendValue(vIndivKey, "Ringnummern_Wiederfunde", vKey)

                        '------------------------------------------------
                        '-- Erweitern
                        vAnalyseTable.AddValue(vIndivKey, "Anzahl_Wiederfunde", 1)
                        ' Every recovery appends its ring number to the row list and adds 1 to the
                        ' tally. Year columns are created only for years that occur: individual
                        ' mode keeps ring-number strings per year, the other mode keeps Int32
                        ' tallies per year.
                        If UseForIndiviuals Then
                            vAnalyseTable.AddColumn(vWiederfundData.Jahr.ToString, Type.GetType("System.String"))
                            vAnalyseTable.AppendValue(vIndivKey, vWiederfundData.Jahr.ToString, vKey)
                        Else
                            vAnalyseTable.AddColumn(vWiederfundData.Jahr.ToString, Type.GetType("System.Int32"))
                            vAnalyseTable.AddValue(vIndivKey, vWiederfundData.Jahr.ToString, 1)
                        End If

                        '------------------------------------------------
                        '-- MinMaxYear ermitteln
                        If vYearMin = 0 OrElse vWiederfundData.Jahr < vYearMin Then
                            ' The 0 test lets the first counted year seed the minimum, and
                            ' likewise the maximum below.
                            vYearMin = vWiederfundData.Jahr
                        End If
                        If vYearMax = 0 OrElse vWiederfundData.Jahr > vYearMax Then
                            vYearMax = vWiederfundData.Jahr
                        End If
                    End If

                Next vWiederfundData
            End If

            '------------------------------------------------
            '-- Progress aktualisieren
            If Not _Progress Is Nothing Then
                _Progress.PerformStep()
            End If
        Next I

        '------------------------------------------------
        '-- Hier geht es zur eigentlichen Auswertung
        If Not _Progress Is Nothing Then
            ' Phase two steps once per aggregated row.
            vProgress = _Progress
            With vProgress
                .MinValue = 0
                .MaxValue = vAnalyseTable.Rows.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If

        '------------------------------------------------
        '-- Zeit-Raum bestimmen
        If vYearMax = 0 Then vYearMax = -1
        ' When nothing was counted, vYearMin is still 0 and the line above made vYearMax -1, so
        ' the year loops below run zero times. Trimming to the configured bounds keeps that range
        ' empty, because the maximum only moves down.
        If Me._BatBase_StartJahr > 0 Then
            If vYearMin < Me._BatBase_StartJahr Then vYearMin = Me._BatBase_StartJahr
        End If
        If Me._BatBase_EndJahr > 0 Then
            If vYearMax > Me._BatBase_EndJahr Then vYearMax = Me._BatBase_EndJahr
        End If

        '------------------------------------------------
        '-- Daten-Tabelle vorbereiten
        vDataTable = New DataTable
        vDataTable.Columns.Add(New DataColumn("Beringer", Type.GetType("System.String")))
        vDataTable.Columns.Add(New DataColumn("Art", Type.GetType("System.String")))
        vDataTable.Columns.Add(New DataColumn("Art Wissenschaftlich", Type.GetType("System.String")))
        vDataTable.Columns.Add(New DataColumn("Art Deutsch", Type.GetType("System.String")))
        vDataTable.Columns.Add(New DataColumn("Zeitraum", Type.GetType("System.String")))
        vDataTable.Columns.Add(New DataColumn("Anzahl WF", Type.GetType("System.Int32")))
        ' Every year between min and max gets a column, including years without a recovery, so the
        ' year columns have no gaps; percent mode uses String columns for the values AddProzent
        ' writes.
        For J = vYearMin To vYearMax
            If Me.BatBase_ResultPercent Then
                vDataTable.Columns.Add(New DataColumn(J.ToString, Type.GetType("System.String")))
            Else
                vDataTable.Columns.Add(New DataColumn(J.ToString, Type.GetType("System.Int32")))
            End If
        Next

        '------------------------------------------------
        '-- Daten-Tabelle füllen
        For Each DR As DataRow In vAnalyseTable.Rows
            ' Each aggregated row becomes one output row. The ringer column shows the contact
            ' ringer when the option is on and the row holds one; otherwise the observer GUID is
            ' resolved to a display name through MemoryData in German.
            vDataRow = vDataTable.NewRow

            '------------------------------------------------
            '-- Beringer
            If Me.BatBase_UseAnsprechberinger AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("Ansprechberinger"), "").ToString.Trim <> "" Then
                vBeringer = CStr(DR("Ansprechberinger"))
                vDataRow("Beringer") = vBeringer
            Else
                vBeringer = CStr(DR("GUID_Beobachter"))
                vBeringer = Me._App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, vBeringer, clsEnums.eSprache.German)
                vDataRow("Beringer") = vBeringer
            End If

            '------------------------------------------------
            '-- Art
            intVal = CInt(DR("ID_Art"))
            ' vBeringer is reused for the species abbreviation looked up from the species ID. That
            ' abbreviation then supplies the scientific name with author and the German name via
            ' GetArtDataFromBatBaseKuerzel.
            vBeringer = Me._App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BatBaseKuerzel, CStr(intVal), clsEnums.eSprache.German)
            vDataRow("Art") = vBeringer
            vDataRow("Art Wissenschaftlich") = Me.GetArtDataFromBatBaseKuerzel(vBeringer).Art_Wissenschaftlich_Autor
            vDataRow("Art Deutsch") = Me.GetArtDataFromBatBaseKuerzel(vBeringer).Art_Deutsch

            '------------------------------------------------
            '-- Zeitraum
            vBeringer = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("Zeitraum"), ""))
            vDataRow("Zeitraum") = vBeringer

            '------------------------------------------------
            '-- Anzahl Beringungen / Wiederfunde
            If UseForIndiviuals Then
                ' Individual mode counts the collected ring-number list with GetCountFromString
                ' instead of reading the tally.
                vStringValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("Ringnummern_Wiederfunde"), 0))
                intGesamt_WF = GetCountFromString(vStringValue)
                vDataRow("Anzahl WF") = intGesamt_WF
            Else
                vStringValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("Anzahl_Wiederfunde"), 0))
                ' An empty or non-numeric tally counts as 0, so CInt cannot fail.
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(vStringValue) Then vStringValue = "0"
                intGesamt_WF = CInt(vStringValue)
                vDataRow("Anzahl WF") = intGesamt_WF
            End If

            For J = vYearMin To vYearMax
                ' Gap years have no column in the aggregate table and stay empty in the output.
                If Not DR.Table.Columns.Contains(J.ToString) Then Continue For

                '------------------------------------------------
                '-- Wie werten
                If UseForIndiviuals Then
                    '-- war Anzahl bei Wiederfunde vorher entscheiden
                    vStringValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR(J.ToString), ""))
                    intRowTotal = GetCountFromString(vStringValue)
                Else
                    vStringValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR(J.ToString), ""))
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(vStringValue) Then vStringValue = "0"
                    intRowTotal = CInt(vStringValue)
                End If

                '------------------------------------------------
                '-- Wert eintragen
                If Me.BatBase_ResultPercent Then
                    ' Each share is relative to the row's Anzahl WF; e.g. a row with 4 recoveries,
                    ' 3 of them in 2015, passes 4 and 3 to AddProzent for column 2015.
                    Call AddProzent(vDataRow, J.ToString, intGesamt_WF, intRowTotal, 1, False)
                Else
                    ' Count mode writes only positive values, so zero cells stay empty.
                    If intRowTotal > 0 Then vDataRow(J.ToString) = intRowTotal
                End If
            Next J

            '------------------------------------------------
            '-- Add Date
            vDataTable.Rows.Add(vDataRow)

            '------------------------------------------------
            '-- Progress aktualisieren
            If Not _Progress Is Nothing Then
                _Progress.PerformStep()
            End If
        Next DR

        '------------------------------------------------
        '-- Progress schließen
        If Not _Progress Is Nothing Then
            _Progress.CloseProgress()
        End If
        ' The field is cleared whether or not a dialog was shown, so the dialog is not reused
        ' after this evaluation.
        _Progress = Nothing

        '------------------------------------------------
        '-- Grid füllen
        Call Me.FillGrid(vDataTable, True, False, Nothing)

        Return True
    End Function
    ''' <summary>
    ''' Counts recoveries per configured period and species: rows are the periods from
    ''' _BatBase_Zeitraeume and columns are species abbreviations in sorted order. GetZeitraum maps
    ''' each recovery year to a period label, and a blank label drops the recovery. It fails with an
    ''' error message if no periods are defined, returns False on cancellation and True after the
    ''' grid is filled.
    ''' </summary>
    Private Function Analysis_BatBase_Result_Wiederfunde_Zeitraeume(ByVal UseForIndiviuals As Boolean) As Boolean
        '------------------------------------------------
        Dim vKey As String = ""
        Dim vRingnummernData As Interfaces.clsRingnummernData
        Dim vAnalyseTable As New clsAnalysisMemoryTable(Me._App)
        Dim vIndivKey As String = ""
        ' vTable2 first sorts the period labels; after clearing, it collects the species
        ' abbreviations seen, and its sorted keys give the column order. vTable3 holds each
        ' species' total over all periods, used in percent mode only.
        Dim vTable2 As SortedList(Of String, String) = New SortedList(Of String, String)
        Dim vTable3 As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)

        '------------------------------------------------
        '-- Arbeitsvariablen
        Dim vDataTable As DataTable
        Dim vDataRow As DataRow
        Dim vStringValue As String = ""
        Dim I, J, K, intVal As Integer
        Dim vProgress As NORNERIO.Standard.Components.Forms.frmProgress

        '------------------------------------------------
        '-- Zeiträume notwendig
        If _BatBase_Zeitraeume.Count = 0 Then
            ' This check runs before the progress dialog is touched, so the early exit leaves
            ' _Progress as the caller set it.
            SetError("Es sind keine Zeiträume für die Auswertung definiert.")
            Return False
        End If

        '------------------------------------------------
        '-- Progress aktualisieren
        If Not _Progress Is Nothing Then
            vProgress = _Progress
            With vProgress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden sortiert... Bitte warten..."
                .Refresh()
            End With
        End If

        vAnalyseTable.AddColumn("Key", Type.GetType("System.String"))
        vAnalyseTable.AddColumn("Zeitraum", Type.GetType("System.String"))

        '------------------------------------------------
        '-- der Anzahl nach sortierten Zeiträume übernehmen
        vTable2.Clear()
        ' Each configured period is seeded as a row in SortedList key order before the scan, so
        ' periods without any recovery still appear. The labels must be distinct, because
        ' SortedList.Add throws on a duplicate key.
        For Each Item In _BatBase_Zeitraeume
            vTable2.Add(Item, Item)
        Next
        For Each vKey In vTable2.Keys
            vAnalyseTable.SetValue(vKey, "Zeitraum", vKey)
        Next vKey
        ' Cleared so the same list can now collect species abbreviations.
        vTable2.Clear()

        '------------------------------------------------
        '-- Beringungen und Wiederfunde sortieren
        For I = 0 To _Ringnummer_Sorted.Count - 1
            If _WorkState = eWorkState.CancelQuestioned Then
                If Not _Progress Is Nothing Then _Progress.CloseProgress()
                _Progress = Nothing
                _WorkState = eWorkState.NoWork
                Return False
            End If

            vKey = _Ringnummer_Sorted.Keys.Cast(Of Object)()(I)
            vRingnummernData = _Ringnummer_Data(vKey)
            If vRingnummernData Is Nothing Then Continue For

            If Not vRingnummernData.HasWiederfunde Then
                Continue For
            Else
                For Each vWiederfundData In vRingnummernData.WiederfundData
                    ' Unlike the season evaluation, no observer check or start/end year filter
                    ' applies here; only the period lookup decides.
                    vIndivKey = Me.GetZeitraum(vWiederfundData.Jahr)

                    If vIndivKey.Trim = "" Then
                        Continue For
                    Else
                        '------------------------------------------------
                        '-- Art
                        vStringValue = Me._App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BatBaseKuerzel, CStr(vWiederfundData.ID_Art), clsEnums.eSprache.German)
                        ' Species are columns keyed by abbreviation, each added once: String in
                        ' individual mode for ring-number lists, Int32 otherwise.
                        If Not vTable2.ContainsKey(vStringValue) Then
                            If UseForIndiviuals Then
                                vAnalyseTable.AddColumn(vStringValue, Type.GetType("System.String"))
                            Else
                                vAnalyseTable.AddColumn(vStringValue, Type.GetType("System.Int32"))
                            End If
                            vTable2.Add(vStringValue, vStringValue)
                        End If

                        '------------------------------------------------
                        '-- Wert eintragen
                        If UseForIndiviuals Then
                            vAnalyseTable.AppendValue(vIndivKey, vStringValue, vKey)
                        Else
                            vAnalyseTable.AddValue(vIndivKey, vStringValue, 1)
                        End If
                    End If
                Next vWiederfundData
            End If

            '------------------------------------------------
            '-- Progress aktualisieren
            If Not _Progress Is Nothing Then
                _Progress.PerformStep()
            End If
        Next I

        '------------------------------------------------
        '-- Hier geht es zur eigentlichen Auswertung
        If Not _Progress Is Nothing Then
            vProgress = _Progress
            With vProgress
                .MinValue = 0
                .MaxValue = vAnalyseTable.Rows.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If

        '------------------------------------------------
        '-- nach Name sortierte Arten ind Spalten verteilen
        vDataTable = New DataTable
        ' Output has a Zeitraum column plus one column per species in vTable2's sorted order.
        vDataTable.Columns.Add(New DataColumn("Zeitraum", Type.GetType("System.String")))
        For Each vKey In vTable2.Keys
            If Me.BatBase_ResultPercent Then
                vDataTable.Columns.Add(New DataColumn(vKey, Type.GetType("System.String")))
            Else
                vDataTable.Columns.Add(New DataColumn(vKey, Type.GetType("System.Int32")))
            End If
        Next vKey

        '------------------------------------------------
        '-- Alle Zeiträume durchlaufen, um Summen zu ermitteln
        If Me.BatBase_ResultPercent Then
            ' Summing each species over all periods makes the percentages column-wise: a species
            ' with 3 recoveries in period A and 1 in B passes 4 and 3 to AddProzent for A, and 4
            ' and 1 for B.
            For Each vKey In vTable2.Keys
                K = 0
                For Each DR As DataRow In vAnalyseTable.Rows
                    vStringValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR(vKey), ""))
                    If UseForIndiviuals Then
                        J = GetCountFromString(vStringValue)
                    Else
                        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(vStringValue) Then vStringValue = "0"
                        J = CInt(vStringValue)
                    End If

                    K += J
                Next DR
                vTable3.Add(vKey, K)
            Next vKey
        End If

        '------------------------------------------------
        '-- Daten-Tabelle füllen
        For Each DR As DataRow In vAnalyseTable.Rows
            vDataRow = vDataTable.NewRow

            '------------------------------------------------
            '-- Zeitraum
            vStringValue = CStr(DR("Zeitraum"))
            vDataRow("Zeitraum") = vStringValue

            '------------------------------------------------
            '-- alle bekannten Arten durchlaufen
            For Each vKey In vTable2.Keys
                '------------------------------------------------
                '-- Wert eintragen testen
                vStringValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR(vKey), ""))
                ' Cells are read the same way as in the totals pass, so every cell value is part
                ' of its column total.
                If UseForIndiviuals Then
                    intVal = GetCountFromString(vStringValue)
                Else
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(vStringValue) Then vStringValue = "0"
                    intVal = CInt(vStringValue)
                End If

                '------------------------------------------------
                '-- Wert eintragen
                If Me.BatBase_ResultPercent Then
                    ' vTable3 has an entry for every key in vTable2, because both are filled from
                    ' the same keys in percent mode.
                    K = vTable3(vKey)
                    Call AddProzent(vDataRow, vKey, K, intVal, 1, False)
                Else
                    ' Count mode leaves zero cells empty.
                    If intVal > 0 Then vDataRow(vKey) = intVal
                End If
            Next

            '------------------------------------------------
            '-- Add Date
            vDataTable.Rows.Add(vDataRow)

            '------------------------------------------------
            '-- Progress aktualisieren
            If Not _Progress Is Nothing Then
                _Progress.PerformStep()
            End If
        Next DR

        '------------------------------------------------
        '-- Progress schließen
        If Not _Progress Is Nothing Then
            _Progress.CloseProgress()
        End If
        _Progress = Nothing

        '------------------------------------------------
        '-- Grid füllen
        Call Me.FillGrid(vDataTable, True, False, Nothing)

        Return True
    End Function
    ''' <summary>
    ''' Counts ringings per configured period and species in the same layout as the recovery
    ''' version, using each ring number's ringing record, its year and its species. Cells always
    ''' collect ring numbers that are counted with GetCountFromString, so there is no individual
    ''' switch. It fails if no periods are defined, returns False on cancellation and True after the
    ''' grid is filled.
    ''' </summary>
    Private Function Analysis_BatBase_Result_Beringungen_Zeitraeume() As Boolean
        '------------------------------------------------
        Dim vKey As String = ""
        Dim vRingnummernData As Interfaces.clsRingnummernData
        Dim vAnalyseTable As New clsAnalysisMemoryTable(Me._App)
        Dim vIndivKey As String = ""
        Dim vTable2 As SortedList(Of String, String) = New SortedList(Of String, String)
        Dim vTable3 As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)

        '------------------------------------------------
        '-- Arbeitsvariablen
        Dim vDataTable As DataTable
        Dim vDataRow As DataRow
        Dim vStringValue As String = ""
        Dim I, J, K, intVal As Integer
        Dim vProgress As NORNERIO.Standard.Components.Forms.frmProgress

        '------------------------------------------------
        '-- Zeiträume notwendig
        If _BatBase_Zeitraeume.Count = 0 Then
            SetError("Es sind keine Zeiträume für die Auswertung definiert.")
            Return False
        End If

        '------------------------------------------------
        '-- Progress aktualisieren
        If Not _Progress Is Nothing Then
            vProgress = _Progress
            With vProgress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden sortiert... Bitte warten..."
                .Refresh()
            End With
        End If

        vAnalyseTable.AddColumn("Key", Type.GetType("System.String"))
        vAnalyseTable.AddColumn("Zeitraum", Type.GetType("System.String"))

        '------------------------------------------------
        '-- der Anzahl nach sortierte Zeiträume übernehmen
        vTable2.Clear()
        For Each Item In _BatBase_Zeitraeume
            vTable2.Add(Item, Item)
        Next
        For Each vKey In vTable2.Keys
            vAnalyseTable.SetValue(vKey, "Zeitraum", vKey)
        Next vKey
        vTable2.Clear()

        '------------------------------------------------
        '-- Beringungen und Wiederfunde sortieren
        For I = 0 To _Ringnummer_Sorted.Count - 1
            If _WorkState = eWorkState.CancelQuestioned Then
                If Not _Progress Is Nothing Then _Progress.CloseProgress()
                _Progress = Nothing
                _WorkState = eWorkState.NoWork
                Return False
            End If

            vKey = _Ringnummer_Sorted.Keys.Cast(Of Object)()(I)
            vRingnummernData = _Ringnummer_Data(vKey)
            If vRingnummernData Is Nothing Then Continue For

            ' Ring numbers without a ringing record, or whose ringing year maps to no period, are
            ' skipped before the progress step, so the bar can stop short of its maximum.
            If Not vRingnummernData.HasBeringung Then Continue For

            vIndivKey = Me.GetZeitraum(vRingnummernData.BeringungData.Jahr)
            If vIndivKey.Trim = "" Then
                Continue For
            End If

            '------------------------------------------------
            '-- Art
            vStringValue = Me._App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BatBaseKuerzel, CStr(vRingnummernData.BeringungData.ID_Art), clsEnums.eSprache.German)
            If Not vTable2.ContainsKey(vStringValue) Then
                ' Aggregate columns are always String because every cell collects ring numbers,
                ' whatever the percent setting.
                vAnalyseTable.AddColumn(vStringValue, Type.GetType("System.String"))
                vTable2.Add(vStringValue, vStringValue)
            End If

            '------------------------------------------------
            '-- Wert eintragen
            vAnalyseTable.AppendValue(vIndivKey, vStringValue, vKey)

            '------------------------------------------------
            '-- Progress aktualisieren
            If Not _Progress Is Nothing Then
                _Progress.PerformStep()
            End If
        Next I

        '------------------------------------------------
        '-- Hier geht es zur eigentlichen Auswertung
        If Not _Progress Is Nothing Then
            vProgress = _Progress
            With vProgress
                .MinValue = 0
                .MaxValue = vAnalyseTable.Rows.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If

        '------------------------------------------------
        '-- nach Name sortierte Arten ind Spalten verteilen
        vDataTable = New DataTable
        ' The output column type still follows the percent setting: String for AddProzent values,
        ' Int32 for counts.
        vDataTable.Columns.Add(New DataColumn("Zeitraum", Type.GetType("System.String")))
        For Each vKey In vTable2.Keys
            If Me.BatBase_ResultPercent Then
                vDataTable.Columns.Add(New DataColumn(vKey, Type.GetType("System.String")))
            Else
                vDataTable.Columns.Add(New DataColumn(vKey, Type.GetType("System.Int32")))
            End If
        Next vKey

        '------------------------------------------------
        '-- Alle Zeiträume durchlaufen, um Summen zu ermitteln
        If Me.BatBase_ResultPercent Then
            ' Column totals per species, counted from the ring-number lists, make each percentage
            ' relative to all ringings of that species across the periods.
            For Each vKey In vTable2.Keys
                K = 0
                For Each DR As DataRow In vAnalyseTable.Rows
                    vStringValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR(vKey), ""))
                    J = GetCountFromString(vStringValue)

                    K += J
                Next DR
                vTable3.Add(vKey, K)
            Next vKey
        End If

        '------------------------------------------------
        '-- Daten-Tabelle füllen
        For Each DR As DataRow In vAnalyseTable.Rows
            vDataRow = vDataTable.NewRow

            '------------------------------------------------
            '-- Zeitraum
            vStringValue = CStr(DR("Zeitraum"))
            vDataRow("Zeitraum") = vStringValue

            '------------------------------------------------
            '-- alle bekannten Arten durchlaufen
            For Each vKey In vTable2.Keys
                '------------------------------------------------
                '-- Wert eintragen testen
                vStringValue = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR(vKey), ""))
                intVal = GetCountFromString(vStringValue)

                '------------------------------------------------
                '-- Wert eintragen
                If Me.BatBase_ResultPercent Then
                    K = vTable3(vKey)
                    Call AddProzent(vDataRow, vKey, K, intVal, 1, False)
                Else
                    ' Only positive counts are written, so periods without ringings of a species
                    ' stay empty.
                    If intVal > 0 Then vDataRow(vKey) = intVal
                End If
            Next

            '------------------------------------------------
            '-- Add Date
            vDataTable.Rows.Add(vDataRow)

            '------------------------------------------------
            '-- Progress aktualisieren
            If Not _Progress Is Nothing Then
                _Progress.PerformStep()
            End If
        Next DR

        '------------------------------------------------
        '-- Progress schließen
        If Not _Progress Is Nothing Then
            _Progress.CloseProgress()
        End If
        _Progress = Nothing

        '------------------------------------------------
        '-- Grid füllen
        Call Me.FillGrid(vDataTable, True, False, Nothing)

        Return True
    End Function

End Class
