' Builds two BatBase evaluations of ringing and recovery records for the analysis control and
' handles the control's progress, chart-label, filter and status-bar events. Both evaluations walk
' the ring numbers in `_Ringnummer_Sorted` order and look each one up in `_Ringnummer_Data`. They
' aggregate into temporary tables and finally hand a `DataTable` to `FillGrid`. A cancel confirmed
' in `_ProgressStyle_CancelClicked` sets `_WorkState` to `CancelQuestioned`, which the first loop
' of each evaluation checks once per ring number. The `GetItemLabel` and `ChartFormatAxisLabel`
' pair turns numeric axis values of phenogram and orogram charts into text. The filter handlers
' rebind the grid and refresh the status bar.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports Syncfusion.Windows.Forms.Chart

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

#Region "BatBase - Auswertungen"
    ''' <summary>
    ''' Auswertung - BatBase: Beringungen und Wiederfunde nach Jahr, Region und Art
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Analysis_BatBase_Result_Habides_Zusammenfassung(ByVal IsForShapeFile As Boolean) As Boolean
        ' Holds the dictionary key of the current ring number; it is also the value appended to
        ' the ring-number columns of the aggregation table.
        Dim RingnummerOriginal As String = ""
        Dim RingnummerData As Interfaces.clsRingnummernData
        Dim AnalysisTable As New clsAnalysisMemoryTable(_App)
        Dim Key As String = ""
        ' `min_Year` and `max_Year` use 0 as "not yet set"; the `Or min_Year = 0` tests below rely
        ' on that, so a real year 0 cannot be told apart.
        Dim min_Year As Integer = 0
        Dim max_Year As Integer = 0
        Dim AnalysisDataTable As DataTable
        Dim AnalysisTableRow As DataRow
        Dim AnalysisDataTableRow As DataRow
        Dim MotivValue As String = ""
        Dim Count As Integer = 0
        Dim IsOK As Boolean
        Dim RegionName As String = ""
        Dim ArtKuerzel As String = ""
        Dim Bundesland As Enums.eBundeslaender
        ' Sorted sets of the regions and species codes that actually occurred; the second phase
        ' crosses them with the year range, so only seen combinations are tried.
        Dim ListofAllBundeslandNames As New SortedList(Of String, String)
        Dim ListofAllArtKuerzel As New SortedList(Of String, String)

        '0. Setup Danke
        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                ' One progress step per ring number, matching the `PerformStep` at the end of each
                ' iteration of the first loop.
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden sortiert... Bitte warten..."
                .Refresh()
            End With
        End If

        '1. Die Werte mit verdichteten Auswertungsdaten füllen
        ''  Key: "Jahr" & "_" & "ArtKuerzel" & "_" & "Region"
        AnalysisTable.AddColumn("Key", System.Type.GetType("System.String"))
        ' Aggregation table keyed by "Jahr_ArtKuerzel_Region". For example, year 2015, code "Ab"
        ' and region "R" give the key "2015_Ab_R", so ringings and recoveries of the same year,
        ' species and region land in one row.
        AnalysisTable.AddColumn("Jahr", Type.GetType("System.Int32"))
        AnalysisTable.AddColumn("Region", System.Type.GetType("System.String"))
        AnalysisTable.AddColumn("Ringnummern_Beringungen", System.Type.GetType("System.String"))
        AnalysisTable.AddColumn("Ringnummern_Wiederfunde", System.Type.GetType("System.String"))
        AnalysisTable.AddColumn("Anzahl_Wiederfunde", Type.GetType("System.Int32"))
        If IsForShapeFile Then
            ' In shapefile mode the regions come from the configured shapefile field; otherwise
            ' they are federal states from `GetBundesland`.
            SpatialData.ShapeFile = _BatBase_ShapeFile
            SpatialData.ShapeField = _BatBase_ShapeField
        End If


        For i As Integer = 0 To _Ringnummer_Sorted.Count - 1
            ' Cancellation is polled once per ring number; the progress window is closed and the
            ' work state reset before returning False, so no grid is filled.
            If _WorkState = eWorkState.CancelQuestioned Then
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                _WorkState = eWorkState.NoWork
                Return False
            End If
            RingnummerOriginal = CStr(_Ringnummer_Sorted.Keys(i))
            RingnummerData = _Ringnummer_Data(RingnummerOriginal)
            If RingnummerData Is Nothing Then Continue For
            ' The ringing and each recovery are filtered and counted independently. A ring ringed
            ' before the start year can still contribute recoveries that fall inside the year
            ' range.
            If RingnummerData.HasBeringung Then
                IsOK = True
                If IsOK Then
                    ' A start or end year of 0 disables that bound. `And` evaluates both sides,
                    ' which is harmless here.
                    If _BatBase_StartJahr > 0 And RingnummerData.BeringungData.Jahr < _BatBase_StartJahr Then IsOK = False
                End If
                If IsOK Then
                    If _BatBase_EndJahr > 0 And RingnummerData.BeringungData.Jahr > _BatBase_EndJahr Then IsOK = False
                End If
                If IsOK Then
                    If IsForShapeFile Then
                        ' A blank region name means the point lies outside every shapefile region,
                        ' and the record is dropped.
                        RegionName = SpatialData.GetRegion(RingnummerData.BeringungData.X, RingnummerData.BeringungData.Y)
                        If RegionName.Trim = "" Then IsOK = False
                    Else
                        Bundesland = SpatialData.GetBundesland(RingnummerData.BeringungData.X, RingnummerData.BeringungData.Y)
                        ' Only states selected in `BatBase_Bundeslaender` are kept; the state's
                        ' display name becomes the region part of the key.
                        If BatBase_Bundeslaender.Contains(Bundesland) = False Then IsOK = False
                        RegionName = GetBundeslandName(Bundesland)
                    End If
                End If
                If IsOK Then
                    ' The species code is looked up in German from the in-memory reference data,
                    ' so the key and the later species columns use the same code.
                    ArtKuerzel = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BatBaseKuerzel, RingnummerData.BeringungData.ID_Art, eSprache.German)
                    Key = RingnummerData.BeringungData.Jahr & "_" & ArtKuerzel & "_" & RegionName
                    AnalysisTable.SetValue(Key, "Jahr", RingnummerData.BeringungData.Jahr)
                    AnalysisTable.SetValue(Key, "Region", RegionName)
                    ' The ring number is appended to the ringing list of this key; the second
                    ' phase derives the ringing count from that list.
                    AnalysisTable.AppendValue(Key, "Ringnummern_Beringungen", RingnummerOriginal)

                    ' Widens the observed year range, with the 0 sentinel replaced by the first
                    ' accepted year.
                    If min_Year = 0 Or RingnummerData.BeringungData.Jahr < min_Year Then min_Year = RingnummerData.BeringungData.Jahr
                    If max_Year = 0 Or RingnummerData.BeringungData.Jahr > max_Year Then max_Year = RingnummerData.BeringungData.Jahr

                    If Not ListofAllBundeslandNames.ContainsKey(RegionName) Then ListofAllBundeslandNames.Add(RegionName, RegionName)
                    If Not ListofAllArtKuerzel.ContainsKey(ArtKuerzel) Then ListofAllArtKuerzel.Add(ArtKuerzel, ArtKuerzel)
                End If
            End If


            ' Each recovery goes through the same year and region checks as the ringing, but uses
            ' its own year, coordinates and species ID, so it can fall under a different key than
            ' its ringing.
            If RingnummerData.HasWiederfunde Then
                For Each WF In RingnummerData.WiederfundData
                    IsOK = True
                    If IsOK Then
                        If _BatBase_StartJahr > 0 And WF.Jahr < _BatBase_StartJahr Then IsOK = False
                    End If
                    If IsOK Then
                        If _BatBase_EndJahr > 0 And WF.Jahr > _BatBase_EndJahr Then IsOK = False
                    End If
                    If IsOK Then
                        If IsForShapeFile Then
                            RegionName = SpatialData.GetRegion(WF.X, WF.Y)
                            If RegionName.Trim = "" Then IsOK = False
                        Else
                            Bundesland = SpatialData.GetBundesland(WF.X, WF.Y)
                            If BatBase_Bundeslaender.Contains(Bundesland) = False Then IsOK = False
                            RegionName = GetBundeslandName(Bundesland)
                        End If
                    End If
                    If IsOK Then
                        ArtKuerzel = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BatBaseKuerzel, WF.ID_Art, eSprache.German)
                        Key = WF.Jahr & "_" & ArtKuerzel & "_" & RegionName
                        AnalysisTable.SetValue(Key, "Jahr", WF.Jahr)
                        AnalysisTable.SetValue(Key, "Region", RegionName)
                        ' Recoveries are recorded twice: the ring number is appended to the
                        ' recovery list, and `Anzahl_Wiederfunde` is incremented by 1 per recovery
                        ' event.
                        AnalysisTable.AppendValue(Key, "Ringnummern_Wiederfunde", RingnummerOriginal)
                        AnalysisTable.AddValue(Key, "Anzahl_Wiederfunde", 1)

                        If min_Year = 0 Or WF.Jahr < min_Year Then min_Year = WF.Jahr
                        If max_Year = 0 Or WF.Jahr > max_Year Then max_Year = WF.Jahr

                        If Not ListofAllBundeslandNames.ContainsKey(RegionName) Then ListofAllBundeslandNames.Add(RegionName, RegionName)
                        If Not ListofAllArtKuerzel.ContainsKey(ArtKuerzel) Then ListofAllArtKuerzel.Add(ArtKuerzel, ArtKuerzel)
                    End If
                Next
            End If
            If _Progress IsNot Nothing Then _Progress.PerformStep()

        Next

        '2. Auswertung erstellen: Auswertungs-Tablle!
        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                ' The step count is the number of year × species × region combinations. For
                ' example, 2010–2012 with 2 species and 3 regions gives 3 × 2 × 3 = 18 steps.
                .MaxValue = ((max_Year - min_Year + 1) * ListofAllArtKuerzel.Count * ListofAllBundeslandNames.Count)
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If

        ' Keeps the output year range inside the configured bounds. If nothing passed the filters,
        ' `min_Year` becomes the start year while `max_Year` stays 0, so the year loop below does
        ' not run.
        If _BatBase_StartJahr > 0 And min_Year < _BatBase_StartJahr Then min_Year = _BatBase_StartJahr
        If _BatBase_EndJahr > 0 And max_Year > _BatBase_EndJahr Then max_Year = _BatBase_EndJahr

        AnalysisDataTable = New DataTable
        AnalysisDataTable.Columns.Add(New DataColumn("Jahr", Type.GetType("System.Int32")))
        AnalysisDataTable.Columns.Add(New DataColumn("Region", Type.GetType("System.String")))
        AnalysisDataTable.Columns.Add(New DataColumn("Art", Type.GetType("System.String")))
        AnalysisDataTable.Columns.Add(New DataColumn("Art Wissenschaftlich", Type.GetType("System.String")))
        AnalysisDataTable.Columns.Add(New DataColumn("Art Deutsch", Type.GetType("System.String")))
        AnalysisDataTable.Columns.Add(New DataColumn("Anzahl Beri", Type.GetType("System.Int32")))
        AnalysisDataTable.Columns.Add(New DataColumn("Anzahl WF", Type.GetType("System.Int32")))
        AnalysisDataTable.Columns.Add(New DataColumn("Anzahl WF (Tiere)", Type.GetType("System.Int32")))


        ' Every combination of year, region and species is probed. Combinations never seen have no
        ' row and produce no output line.
        For Counter_Year As Integer = min_Year To max_Year
            For Each RegionName In ListofAllBundeslandNames.Keys
                For Each ArtKuerzel In ListofAllArtKuerzel.Keys

                    Key = Counter_Year & "_" & ArtKuerzel & "_" & RegionName
                    ' Looks up the aggregated row by a filter expression on the `Key` column.
                    AnalysisTableRow = AnalysisTable.Row("Key='" & Key & "'")
                    If AnalysisTableRow Is Nothing Then
                    Else
                        IsOK = False

                        ' A row is emitted only if it has at least one ringing or recovery ring
                        ' number.
                        MotivValue = NZ(AnalysisTableRow("Ringnummern_Beringungen"), "").ToString.Trim
                        If MotivValue <> "" Then IsOK = True
                        MotivValue = NZ(AnalysisTableRow("Ringnummern_Wiederfunde"), "").ToString.Trim
                        If MotivValue <> "" Then IsOK = True
                        If IsOK = False Then
                            If _Progress IsNot Nothing Then _Progress.PerformStep()
                            Continue For
                        End If
                        AnalysisDataTableRow = AnalysisDataTable.NewRow
                        AnalysisDataTableRow("Jahr") = Counter_Year
                        AnalysisDataTableRow("Region") = RegionName
                        AnalysisDataTableRow("Art") = ArtKuerzel
                        ' Scientific (with author) and German species names are resolved from the
                        ' species code.
                        AnalysisDataTableRow("Art Wissenschaftlich") = GetArtDataFromBatBaseKuerzel(ArtKuerzel).Art_Wissenschaftlich_Autor
                        AnalysisDataTableRow("Art Deutsch") = GetArtDataFromBatBaseKuerzel(ArtKuerzel).Art_Deutsch


                        MotivValue = NZ(AnalysisTableRow("Ringnummern_Beringungen"), "").ToString.Trim
                        ' Ringings: count taken from the appended ring-number list by
                        ' `GetCountFromString`.
                        Count = GetCountFromString(MotivValue)
                        AnalysisDataTableRow("Anzahl Beri") = Count
                        MotivValue = NZ(AnalysisTableRow("Anzahl_Wiederfunde"), "").ToString.Trim
                        ' `Anzahl_Wiederfunde` is empty when the key only had ringings; a
                        ' non-numeric value is treated as 0.
                        If (IsNumber(MotivValue) = False) Then MotivValue = "0"
                        AnalysisDataTableRow("Anzahl WF") = CInt(MotivValue)
                        MotivValue = NZ(AnalysisTableRow("Ringnummern_Wiederfunde"), "").ToString.Trim
                        ' "Anzahl WF (Tiere)" is derived from the recovery ring-number list rather
                        ' than from the event counter, so it is reported next to the plain
                        ' recovery count.
                        Count = GetCountFromString(MotivValue)
                        AnalysisDataTableRow("Anzahl WF (Tiere)") = Count
                        AnalysisDataTable.Rows.Add(AnalysisDataTableRow)

                        If _Progress IsNot Nothing Then _Progress.PerformStep()
                    End If
                Next
            Next
        Next

        If _Progress IsNot Nothing Then
            ' The progress window is closed before the grid is filled, and `_Progress` is set to
            ' Nothing so later checks skip it.
            _Progress.CloseProgress()
            _Progress = Nothing
        End If

        '3. Anzeigen des Ergebnisses
        FillGrid(AnalysisDataTable, True, False, Nothing)

        Return True

    End Function

    ''' <summary>
    ''' Builds a matrix with one row per ringing year and one column per year interval 1..n. Each
    ''' cell holds the number of recoveries found that many years after ringing, either as a count
    ''' or, when `BatBase_ResultPercent` is set, as a share of that year's ringings. Nested
    ''' hashtables map ringing year → interval → count.
    ''' </summary>
    Private Function Analysis_BatBase_Result_BatBaseMatrix() As Boolean
        '3. Daten in die Result Table übertragen!
        Dim ResultDataTable As DataTable
        Dim DisplayColumn As DataColumn
        Dim DisplayRow As DataRow
        ' Distinct ringing years, sorted so the result rows come out in ascending year order.
        Dim Rows_Jahre As New SortedList
        ' `Data_Beringungen` maps ringing year to a hashtable of interval → recovery count;
        ' `Data_Beringungen_count` maps ringing year to the number of ringed rings.
        Dim Data_Beringungen As New Hashtable
        Dim Data_Beringungen_count As New Hashtable
        Dim Data_Beringungen_Jahres As Hashtable
        Dim RingnummerOriginal As String = ""
        Dim RingnummerData As Interfaces.clsRingnummernData
        Dim WFData As SortedList(Of Integer, Integer)
        Dim Beri_Jahr As Integer = 0
        Dim WF_Jahr As Integer = 0
        Dim WF_JahresCode As Integer = 0
        Dim WF_Zeitraum As Integer = 0

        Dim Beri_Anzahl As Integer = 0
        Dim WF_Anzahl As Integer = 0
        Dim Jahre_intervall As Integer
        ' Largest positive interval seen; it sets how many interval columns are created.
        Dim Interval_max As Integer = 0 'Macht nur bei "Jährlich" Sinn (Zeitraum=0)!

        '0. Setup Danke
        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If

        'Die Beringungen der Ringnummern zählen?!
        For i As Integer = 0 To _Ringnummer_Sorted.Count - 1
            If _WorkState = eWorkState.CancelQuestioned Then
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                _WorkState = eWorkState.NoWork
                Return False
            End If
            RingnummerOriginal = CStr(_Ringnummer_Sorted.Keys(i))
            RingnummerData = _Ringnummer_Data(RingnummerOriginal)
            If RingnummerData Is Nothing Then Continue For
            ' Rings without a ringing record are skipped entirely, so their recoveries never
            ' count.
            If RingnummerData.HasBeringung = False Then Continue For

            Beri_Jahr = RingnummerData.BeringungData.Jahr
            WFData = RingnummerData.WiederfundJahreMitZeitraum
            If Rows_Jahre.ContainsKey(Beri_Jahr) = False Then Rows_Jahre.Add(Beri_Jahr, Beri_Jahr)
            'BeriCounter
            If Data_Beringungen_count.ContainsKey(Beri_Jahr) Then
                Beri_Anzahl = Data_Beringungen_count(Beri_Jahr)
                Data_Beringungen_count.Remove(Beri_Jahr)
            Else
                Beri_Anzahl = 0
            End If
            Beri_Anzahl += 1
            Data_Beringungen_count.Add(Beri_Jahr, Beri_Anzahl)
            ' The per-year interval table is taken out of `Data_Beringungen` and re-added after
            ' the inner loop. Skipping the removal would make the `Add` at the end fail for the
            ' second ring of the same year.
            If WFData.Count > 0 Then
                If Data_Beringungen.ContainsKey(Beri_Jahr) Then
                    Data_Beringungen_Jahres = Data_Beringungen(Beri_Jahr)
                    Data_Beringungen.Remove(Beri_Jahr)
                Else
                    Data_Beringungen_Jahres = New Hashtable
                End If
                For WFIndex As Integer = 0 To WFData.Count - 1
                    WF_JahresCode = WFData.Values(WFIndex)
                    ' The first four characters of the year code are the year. For example, a code
                    ' of 20152 gives `WF_Jahr` = 2015 through implicit string-to-integer
                    ' conversion.
                    WF_Jahr = WF_JahresCode.ToString.Substring(0, 4)
                    ' An entry whose year code equals the ringing's own code is the ringing itself
                    ' and must not count as a recovery.
                    If WF_JahresCode = RingnummerData.BeringungData.JahresCode Then
                        'Keine Auswertung der Beringung mit sich selber!!!
                        Continue For
                    End If
                    'Jahres-Differenz
                    Jahre_intervall = WF_Jahr - Beri_Jahr
                    ' The period is read from the ringing record, not from the recovery.
                    WF_Zeitraum = RingnummerData.BeringungData.Zeitraum
                    Select Case WF_Zeitraum
                        Case 1
                            'nur das 2. Halbjahr!
                            If WF_JahresCode.ToString.EndsWith(2) Then
                                Jahre_intervall += 1
                            End If
                        Case 2
                        Case Else
                    End Select
                    If Jahre_intervall > Interval_max Then Interval_max = Jahre_intervall
                    ' Intervals of 0 or below are counted here too but are never shown; only
                    ' values above 0 raise `Interval_max` and get a column.
                    If Data_Beringungen_Jahres.ContainsKey(Jahre_intervall) Then
                        WF_Anzahl = Data_Beringungen_Jahres(Jahre_intervall)
                        Data_Beringungen_Jahres.Remove(Jahre_intervall)
                    Else
                        WF_Anzahl = 0
                    End If
                    WF_Anzahl += 1
                    Data_Beringungen_Jahres.Add(Jahre_intervall, WF_Anzahl)
                Next
                Data_Beringungen.Add(Beri_Jahr, Data_Beringungen_Jahres)
            End If

            If _Progress IsNot Nothing Then _Progress.PerformStep()
        Next
        ResultDataTable = New DataTable()
        'Spalte "Jahr" der Jahre und Ergebnis Tabelle:
        DisplayColumn = New DataColumn("Jahr")
        DisplayColumn.DataType = System.Type.GetType("System.String")
        ResultDataTable.Columns.Add(DisplayColumn)
        'Spalte "Beringungen" der Jahre und Ergebnis Tabelle:
        DisplayColumn = New DataColumn("Beringungen")
        DisplayColumn.DataType = System.Type.GetType("System.String")
        ResultDataTable.Columns.Add(DisplayColumn)
        'aufsteigende WF-Intervall-Spalten
        For i As Integer = 1 To Interval_max
            DisplayColumn = New DataColumn(i.ToString)
            DisplayColumn.DataType = System.Type.GetType("System.String")
            ResultDataTable.Columns.Add(DisplayColumn)
        Next
        '-----------------------------------------------------
        'Result-Tabelle mit den Werten füllen
        For i As Integer = 0 To Rows_Jahre.Count - 1
            Beri_Jahr = Rows_Jahre.Keys(i)
            ' Every year in `Rows_Jahre` also got a count in the first loop, so this lookup always
            ' finds a value.
            Beri_Anzahl = Data_Beringungen_count(Beri_Jahr)
            'DisplayRow
            DisplayRow = ResultDataTable.NewRow
            With DisplayRow
                .Item("Jahr") = Beri_Jahr
                .Item("Beringungen") = Beri_Anzahl.ToString
                ' The `Hashtable` indexer returns Nothing for years whose rings had no recoveries;
                ' such rows show only the ringing count.
                Data_Beringungen_Jahres = Data_Beringungen(Beri_Jahr)
                If Data_Beringungen_Jahres IsNot Nothing Then
                    For j As Integer = 0 To Data_Beringungen_Jahres.Keys.Count - 1
                        Jahre_intervall = Data_Beringungen_Jahres.Keys(j)
                        'Wiederfunde mit Ringnummer
                        WF_Anzahl = Data_Beringungen_Jahres(Jahre_intervall).ToString
                        If Jahre_intervall > 0 Then 'None-Beringungs-Records NICHT anzeigen!
                            If WF_Anzahl > 0 Then
                                ' Percent mode divides recoveries by the ringings of the same
                                ' year. For example, 3 of 40 gives 7.5% with one decimal, while an
                                ' exact match is printed as 100% without decimals.
                                If Me.BatBase_ResultPercent Then
                                    If WF_Anzahl = Beri_Anzahl Then
                                        '"100%  (Länge des max-Balkens)
                                        .Item(Jahre_intervall.ToString) = FormatPercent(WF_Anzahl / Beri_Anzahl, 0, TriState.False, TriState.False, TriState.False)
                                    Else
                                        '"xx,y%"
                                        .Item(Jahre_intervall.ToString) = FormatPercent(WF_Anzahl / Beri_Anzahl, 1, TriState.False, TriState.False, TriState.False)
                                    End If
                                Else
                                    'Normale Anzeige
                                    .Item(Jahre_intervall.ToString) = WF_Anzahl
                                End If
                            End If
                        End If
                    Next
                End If
            End With
            ResultDataTable.Rows.Add(DisplayRow)
        Next
        If _Progress IsNot Nothing Then
            _Progress.CloseProgress()
            _Progress = Nothing
        End If
        FillGrid(ResultDataTable, True, False, Nothing)
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Cancelling only asks for confirmation and flags the work state; the running evaluation loop
    ''' notices the flag on its next iteration and stops itself.
    ''' </summary>
    Private Sub _ProgressStyle_CancelClicked() Handles _Progress.CancelClicked
        Dim ret As DialogResult
        ret = MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If ret = DialogResult.Yes Then _WorkState = eWorkState.CancelQuestioned
    End Sub

    ''' <summary>
    ''' Returns the axis or export text for a numeric chart value of the given analysis type. Any
    ''' case that does not return falls through to the plain number at the end.
    ''' </summary>
    Private Function GetItemLabel(ByVal AnalysisType As eAnalysisType, ByVal Value As Integer, IsAxisPrimary As Boolean, ByVal IsForSaveData As Boolean) As String
        Dim Sb As New System.Text.StringBuilder
        Select Case AnalysisType
            ' Values 1–12 map to German month names; anything else gives an empty label.
            Case eAnalysisType.Phaenogramm_Monat
                Select Case Value
                    Case 1 : Return "Januar"
                    Case 2 : Return "Februar"
                    Case 3 : Return "März"
                    Case 4 : Return "April"
                    Case 5 : Return "Mai"
                    Case 6 : Return "Juni"
                    Case 7 : Return "Juli"
                    Case 8 : Return "August"
                    Case 9 : Return "September"
                    Case 10 : Return "Oktober"
                    Case 11 : Return "November"
                    Case 12 : Return "Dezember"
                    Case Else
                        Return ""
                End Select
            Case eAnalysisType.Phaenogramm_Dekade
                ' Decades run 1–36, three per month. For export, the text is "Month / n", with the
                ' month from (Value−1)\3 and n the position within the month; for example, 14
                ' gives "Mai / 2". Values outside 1–36 give an empty string.
                If IsForSaveData Then
                    Select Case Value
                        Case 1, 2, 3 : Sb.Append("Januar / ")
                        Case 4, 5, 6 : Sb.Append("Februar / ")
                        Case 7, 8, 9 : Sb.Append("März / ")
                        Case 10, 11, 12 : Sb.Append("April / ")
                        Case 13, 14, 15 : Sb.Append("Mai / ")
                        Case 16, 17, 18 : Sb.Append("Juni / ")
                        Case 19, 20, 21 : Sb.Append("Juli / ")
                        Case 22, 23, 24 : Sb.Append("August / ")
                        Case 25, 26, 27 : Sb.Append("September / ")
                        Case 28, 29, 30 : Sb.Append("Oktober / ")
                        Case 31, 32, 33 : Sb.Append("November / ")
                        Case 34, 35, 36 : Sb.Append("Dezember / ")
                    End Select
                    Select Case Value
                        Case 1, 4, 7, 10, 13, 16, 19, 22, 25, 28, 31, 34 : Sb.Append("1")
                        Case 2, 5, 8, 11, 14, 17, 20, 23, 26, 29, 32, 35 : Sb.Append("2")
                        Case 3, 6, 9, 12, 15, 18, 21, 24, 27, 30, 33, 36 : Sb.Append("3")
                    End Select
                    Return Sb.ToString
                Else
                    ' On the primary axis only the decade number 1–3 is shown. On the secondary
                    ' axis the value falls through and is printed as a number.
                    If IsAxisPrimary Then
                        '31-36-Reste (Dezember)
                        'In der Anzeige "(12.)3"
                        Select Case Value
                            Case 1, 4, 7, 10, 13, 16, 19, 22, 25, 28, 31, 34 : Return "1"
                            Case 2, 5, 8, 11, 14, 17, 20, 23, 26, 29, 32, 35 : Return "2"
                            Case 3, 6, 9, 12, 15, 18, 21, 24, 27, 30, 33, 36 : Return "3"
                        End Select
                    End If
                End If
            Case eAnalysisType.Phaenogramm_Pentade
                ' For export, a pentade value is prefixed with the month whose range contains it;
                ' for example, 25 gives "Mai / 25". On the chart axis the plain number is used.
                If IsForSaveData Then
                    Select Case Value
                        Case 0 To 5 : Sb.Append("Januar / " & Value)
                        Case 6 To 11 : Sb.Append("Februar / " & Value)
                        Case 12 To 17 : Sb.Append("März / " & Value)
                        Case 18 To 23 : Sb.Append("April / " & Value)
                        Case 24 To 29 : Sb.Append("Mai / " & Value)
                        Case 30 To 35 : Sb.Append("Juni / " & Value)
                        Case 36 To 41 : Sb.Append("Juli / " & Value)
                        Case 42 To 48 : Sb.Append("August / " & Value)
                        Case 49 To 54 : Sb.Append("September / " & Value)
                        Case 55 To 60 : Sb.Append("Oktober / " & Value)
                        Case 61 To 66 : Sb.Append("November / " & Value)
                        Case 67 To 74 : Sb.Append("Dezember / " & Value)
                    End Select
                    Return Sb.ToString
                End If
            Case eAnalysisType.Orogramm
                ' Orogram labels come from `_OrogrammAxisNames`; unknown values give an empty
                ' label.
                If _OrogrammAxisNames.ContainsKey(Value) Then
                    Return _OrogrammAxisNames(Value)
                Else
                    Return ""
                End If

            ' set aside: no BatBase matrix eAnalysisType in this version
'            Case eAnalysisType.BatBase_Matrix
'                Dim Value1 As Integer = Value
'                ' Tens and units are split: 123 gives "12/3". Floor rounds negatives downward, so
'                ' -7 gives "-1/3".
'                Dim Min As Integer = Math.Floor(Value1 / 10)
'                Dim Sec As Integer = Value1 - (Min * 10)
'                Return Min & "/" & Sec

            Case Else
        End Select

        Return CStr(Value)
    End Function


    Private Sub ChartControl_ChartFormatAxisLabel(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Chart.ChartFormatAxisLabelEventArgs) Handles ChartControl.ChartFormatAxisLabel
        ' Only the category axis is relabelled: the horizontal axis for upright charts (`Hoch`)
        ' and the vertical axis for landscape charts (`Quer`). The value axis keeps the default
        ' numbers.
        If ((_ChartAusrichtung = eAusrichtung.Hoch And e.AxisOrientation = ChartOrientation.Horizontal) Or (_ChartAusrichtung = eAusrichtung.Quer And e.AxisOrientation = ChartOrientation.Vertical)) Then
            ' `CInt` rounds the axis value to the nearest integer before lookup. Setting `Handled`
            ' makes the chart use this label instead of its own.
            e.Label = " " & GetItemLabel(_AnalysisType, CInt(e.Value), e.IsAxisPrimary, False) & " "
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Wird bei einer Änderung des Filters durch die Filterbar ausgelöst (die Filterbar reicht die Nachricht des BindingSourceChanged-Events an den Aufrufer durch.)
    ''' </summary>
    ''' <param name="BindingSource">Die neue BindingSource, die zu dem GridGroupingControl zugeordnet wurde.</param>
    ''' <remarks></remarks>
    Private Sub SimpleFilterBar_BindingSourceChanged(ByVal BindingSource As System.Windows.Forms.BindingSource) Handles SimpleFilterBar.BindingSourceChanged
        Me.UseWaitCursor = True
        ' `DoEvents` lets the wait cursor paint before the grid rebinds.
        Me.Cursor = Cursors.WaitCursor : System.Windows.Forms.Application.DoEvents()
        With GridGroupingControl
            ' Rebinding between `BeginUpdate` and `EndUpdate` avoids repainting per change.
            ' `RefreshStyle` runs in between so the new data source gets the control's styles
            ' before the first draw.
            .BeginUpdate()
            .SetDataSource(BindingSource, False, True)
        End With
        RefreshStyle()
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Invalidate()
        ' Selects the first record only when the filtered result is not empty.
        If GridGroupingControl.Table.Records.Count > 0 Then
            GridGroupingControl.SelectRow(0)
        End If
        GridGroupingControl.Refresh()
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub


    Private Sub txtFilterHeader_ValueChanged(ByVal Sender As Object) Handles txtFilterHeader.ValueChanged
        Dim myValue() As String
        Select Case AnalysisType
            ' The header filter only applies to the database-check analyses; for every other type
            ' the input is ignored.
            Case eAnalysisType.CheckDatabase_Extern, eAnalysisType.CheckDatabase_Intern
                'Fehlerart - Wenn gefüllt
                If IsNumber(Me.txtFilterHeader.Value) OrElse Me.txtFilterHeader.Value.Trim = "" Then
                    'Fehlerart-Filter
                    If Me.txtFilterHeader.Value.Trim = "" OrElse CInt(Me.txtFilterHeader.Value) = 0 Then
                        SimpleFilterBar.BindingSourceAdditionalFilter = ""
                    Else
                        SimpleFilterBar.BindingSourceAdditionalFilter = "ID_ErrorType=" & CInt(Me.txtFilterHeader.Value)
                    End If
                Else
                    'Fehlerart|Auaug-Filter
                    myValue = Me.txtFilterHeader.Value.Split("|")
                    If myValue.Length = 2 Then
                        If IsNumber(myValue(0)) Then
                            SimpleFilterBar.BindingSourceAdditionalFilter = "ID_ErrorType=" & CInt(myValue(0)) & " AND CheckGroup='" & myValue(1).Trim.Replace("'", "''") & "'"
                        End If
                    End If
                End If
                RefreshTableProperties()
            Case Else
        End Select
    End Sub

    Private Sub GridGroupingControl_SelectionChanged() Handles GridGroupingControl.SelectionChanged
        ' Status text shows the total record count and, in brackets, the number of selected
        ' records.
        RaiseEvent RefreshStatusBar("Anzahl Einträge: " & GridGroupingControl.Table.Records.Count & " (" & GridGroupingControl.Table.SelectedRecords.Count & ")")
    End Sub

End Class
