' Builds three yearly or grouped summary tables from the ring-number records in _Ringnummer_Sorted
' and _Ringnummer_Data and shows each in GridGroupingControl through FillGrid. Each function runs
' in two phases: first it walks every ring number and writes each qualifying record into a
' clsAnalysisMemoryTable under a composite text key, then it turns those keyed rows into a display
' DataTable with looked-up species and observer names. The shared _Progress dialog is reset
' between the phases, and closed and set to Nothing at the end or on cancel. A cancel request in
' _WorkState is checked only once per ring number in the first phase; it makes the function return
' False and sets _WorkState back to NoWork, while True means the grid was filled.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Controls
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Views
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports DevExpress.XtraPrinting

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

#Region "Fortschrittsbalken..."

#End Region


    ''' <summary>
    ''' Recapture (Wiederfund) summary per ringer or observer, species, age class and sex, with one
    ''' column per year. With UseForIndiviuals the year cells collect ring numbers and are counted
    ''' later by GetCountFromString; otherwise each recapture adds 1 to a numeric year cell.
    ''' </summary>
    Private Function Analysis_BatBase_Result_Wiederfunde_Alter_Geschlecht(UseForIndiviuals As Boolean) As Boolean
        Dim RingNr As String = ""
        Dim RingnummerData As Interfaces.clsRingnummernData
        ' Keyed scratch table: every SetValue, AppendValue and AddValue call below uses SortKey,
        ' so records with the same key feed the same row, and year columns are added on demand
        ' when a year first appears.
        Dim SortedData As New clsAnalysisMemoryTable(_App)
        Dim SortKey As String = ""

        ' Zero means "no year seen yet"; the comparisons below rely on that, so a record with year
        ' 0 would not hold the minimum.
        Dim MinJahr As Integer = 0
        Dim MaxJahr As Integer = 0

        Dim ResultData As DataTable
        Dim ResultRow As DataRow

        Dim Ansprechberinger As String = ""
        Dim ID_Art As Integer = 0
        Dim Anzahl As Integer = 0
        Dim AnzahlAndereKopie As Integer = 0
        Dim i As Integer

        ' The first phase advances once per ring number, so its maximum is the number of sorted
        ' ring numbers, including those skipped below.
        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden sortiert... Bitte warten..."
                .Refresh()
            End With
        End If

        SortedData.AddColumn("Key", Type.GetType("System.String"))
        SortedData.AddColumn("GUID_Beobachter", Type.GetType("System.String"))
        SortedData.AddColumn("Ansprechberinger", Type.GetType("System.String"))
        SortedData.AddColumn("ID_Art", Type.GetType("System.String"))
        SortedData.AddColumn("Ringnummern_Wiederfunde", Type.GetType("System.String"))
        SortedData.AddColumn("Anzahl_Wiederfunde", Type.GetType("System.Int32"))
        SortedData.AddColumn("Alter_Geschlecht", Type.GetType("System.String"))
        ' Ring numbers are read in the key order of _Ringnummer_Sorted; their details come from
        ' _Ringnummer_Data, and a missing entry is skipped rather than failing.
        For i = 0 To _Ringnummer_Sorted.Count - 1
            ' Cancel is only noticed here, between ring numbers; the second phase has no such
            ' check and always runs to the end once reached.
            If _WorkState = eWorkState.CancelQuestioned Then
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing

                End If

                _WorkState = eWorkState.NoWork
                Return False
            End If

            RingNr = CType(_Ringnummer_Sorted.Keys(i), String)

            RingnummerData = CType(_Ringnummer_Data(RingNr), Interfaces.clsRingnummernData)

            If RingnummerData Is Nothing Then Continue For
            If RingnummerData.HasWiederfunde = False Then Continue For

            For Each objData In RingnummerData.WiederfundData
                ' Recaptures without an observer GUID are left out completely, even when an
                ' Ansprechberinger is set.
                If objData.GUID_Beobachter.Trim = "" Then Continue For

                ' A start or end year of 0 or less means that side of the range is open; for
                ' example, with start 2010 and end 0, a 2009 recapture is skipped and 2030 is
                ' kept.
                If _BatBase_StartJahr > 0 AndAlso objData.Jahr < _BatBase_StartJahr Then Continue For
                If _BatBase_EndJahr > 0 AndAlso objData.Jahr > _BatBase_EndJahr Then Continue For

                ' The key prefers the Ansprechberinger text only when that option is on and the
                ' text is not blank; for example Ansprechberinger "X", ID_Art 5, Alterstufe "A",
                ' Geschlecht "W" gives "X_5_A_W", otherwise the observer GUID takes the first
                ' place.
                If BatBase_UseAnsprechberinger AndAlso objData.Ansprechberinger.Trim <> "" Then
                    SortKey = objData.Ansprechberinger & "_" & objData.ID_Art & "_" & objData.Alterstufe & "_" & objData.Geschlecht
                Else
                    SortKey = objData.GUID_Beobachter & "_" & objData.ID_Art & "_" & objData.Alterstufe & "_" & objData.Geschlecht
                End If

                ' These fields are written again for every record of the key, so the row holds the
                ' values of whichever record came last.
                SortedData.SetValue(SortKey, "GUID_Beobachter", objData.GUID_Beobachter)
                SortedData.SetValue(SortKey, "Ansprechberinger", objData.Ansprechberinger)
                SortedData.SetValue(SortKey, "ID_Art", objData.ID_Art)
                SortedData.SetValue(SortKey, "Alter_Geschlecht", objData.Alterstufe & "/" & objData.Geschlecht)
                SortedData.AppendValue(SortKey, "Ringnummern_Wiederfunde", RingNr)
                SortedData.AddValue(SortKey, "Anzahl_Wiederfunde", 1)
                ' Year columns hold ring-number text in individuals mode and Int32 sums otherwise;
                ' the same column name must not be requested with both types within one run, which
                ' holds because the mode is fixed for the call.
                If UseForIndiviuals Then
                    SortedData.AddColumn(objData.Jahr.ToString, Type.GetType("System.String"))
                    SortedData.AppendValue(SortKey, objData.Jahr.ToString, RingNr)
                Else
                    SortedData.AddColumn(objData.Jahr.ToString, Type.GetType("System.Int32"))
                    SortedData.AddValue(SortKey, objData.Jahr.ToString, 1)
                End If

                ' Only years that passed the filter reach these lines, so the range covers exactly
                ' the years with data.
                If MinJahr = 0 OrElse objData.Jahr < MinJahr Then MinJahr = objData.Jahr
                If MaxJahr = 0 OrElse objData.Jahr > MaxJahr Then MaxJahr = objData.Jahr
            Next

            If _Progress IsNot Nothing Then
                _Progress.PerformStep()
            End If
        Next i

        ' The second phase advances once per keyed row, matching the loop over SortedData.Rows
        ' below.
        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = SortedData.Rows.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If

        ' With no qualifying records both limits are still 0; setting MaxJahr to -1 makes the year
        ' loops run zero times, and it stays below MinJahr even if MinJahr is then raised to a
        ' positive start year.
        If MaxJahr = 0 Then MaxJahr = -1
        If _BatBase_StartJahr > 0 AndAlso MinJahr < _BatBase_StartJahr Then MinJahr = _BatBase_StartJahr
        If _BatBase_EndJahr > 0 AndAlso MaxJahr > _BatBase_EndJahr Then MaxJahr = _BatBase_EndJahr

        ResultData = New DataTable
        ResultData.Columns.Add(New DataColumn("Beringer", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Art", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Art Wissenschaftlich", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Art Deutsch", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Alter/Geschlecht", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Anzahl WF", Type.GetType("System.Int32")))
        ' The result gets a column for every year in the range, including years without data; they
        ' are String in percent mode so AddProzent can write into them, Int32 otherwise.
        For i = MinJahr To MaxJahr
            If BatBase_ResultPercent Then
                ResultData.Columns.Add(New DataColumn(i.ToString, Type.GetType("System.String")))
            Else
                ResultData.Columns.Add(New DataColumn(i.ToString, Type.GetType("System.Int32")))
            End If
        Next

        For Each SortedLine As DataRow In SortedData.Rows
            ResultRow = ResultData.NewRow

            ' Blank or null Ansprechberinger values fall back to the observer's German name looked
            ' up from MemoryData by GUID, so the "Beringer" column mixes free text and resolved
            ' names depending on the option.
            If BatBase_UseAnsprechberinger AndAlso NZ(SortedLine("Ansprechberinger"), "").ToString.Trim <> "" Then
                Ansprechberinger = SortedLine("Ansprechberinger")
                ResultRow("Beringer") = Ansprechberinger
            Else
                Ansprechberinger = SortedLine("GUID_Beobachter")
                Ansprechberinger = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, Ansprechberinger, clsEnums.eSprache.German)
                ResultRow("Beringer") = Ansprechberinger
            End If

            ' ID_Art is stored as text in the scratch table and converted back to Integer here for
            ' the BatBaseKuerzel lookup; the abbreviation found is then used for both species-name
            ' lookups.
            ID_Art = SortedLine("ID_Art")
            Ansprechberinger = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BatBaseKuerzel, ID_Art, clsEnums.eSprache.German)
            ResultRow("Art") = Ansprechberinger
            ResultRow("Art Wissenschaftlich") = GetArtDataFromBatBaseKuerzel(Ansprechberinger).Art_Wissenschaftlich_Autor
            ResultRow("Art Deutsch") = GetArtDataFromBatBaseKuerzel(Ansprechberinger).Art_Deutsch

            Ansprechberinger = SortedLine("Alter_Geschlecht")
            ResultRow("Alter/Geschlecht") = Ansprechberinger

            ' In individuals mode the total comes from the appended ring-number text via
            ' GetCountFromString; a null value becomes "0" before counting. In count mode a
            ' non-numeric value is treated as 0.
            If UseForIndiviuals Then
                Ansprechberinger = CStr(NZ(SortedLine("Ringnummern_Wiederfunde"), 0))
                Anzahl = GetCountFromString(Ansprechberinger)
                ResultRow("Anzahl WF") = Anzahl
            Else
                Ansprechberinger = CStr(NZ(SortedLine("Anzahl_Wiederfunde"), 0))
                If IsNumber(Ansprechberinger) = False Then Ansprechberinger = "0"
                Anzahl = CInt(Ansprechberinger)
                ResultRow("Anzahl WF") = Anzahl
            End If

            ' Years in the range that never got a scratch column are skipped and stay empty in the
            ' result row.
            For i = MinJahr To MaxJahr
                If SortedLine.Table.Columns.Contains(i.ToString) Then
                    If UseForIndiviuals Then
                        Ansprechberinger = CStr(NZ(SortedLine(i.ToString), ""))
                        AnzahlAndereKopie = GetCountFromString(Ansprechberinger)
                    Else
                        Ansprechberinger = CStr(NZ(SortedLine(i.ToString), ""))
                        If IsNumber(Ansprechberinger) = False Then Ansprechberinger = "0"
                        AnzahlAndereKopie = CInt(Ansprechberinger)
                    End If

                    ' In percent mode AddProzent gets the row total Anzahl and the year count; for
                    ' example a total of 4 with 1 in a year passes (4, 1). In count mode a year
                    ' count of 0 leaves the cell empty instead of writing 0.
                    If BatBase_ResultPercent = True Then
                        AddProzent(ResultRow, i.ToString, Anzahl, AnzahlAndereKopie, 1, False)
                    Else
                        If AnzahlAndereKopie > 0 Then
                            ResultRow(i.ToString) = AnzahlAndereKopie
                        End If
                    End If
                End If
            Next

            ResultData.Rows.Add(ResultRow)

            If _Progress IsNot Nothing Then
                _Progress.PerformStep()
            End If
        Next

        If _Progress IsNot Nothing Then
            _Progress.CloseProgress()
            _Progress = Nothing
        End If

        ' The finished table is handed to FillGrid, then the grid ends its update, redraws, and
        ' selects the first row only when the table model has rows, so an empty result leaves
        ' nothing selected.
        Call FillGrid(ResultData, False, False, Nothing)

        GridGroupingControl.EndUpdate(True)

        GridGroupingControl.Invalidate()

        If GridGroupingControl.TableModel.RowCount > 0 Then
            GridGroupingControl.SelectRow(0)
        End If

        GridGroupingControl.Refresh()

        Return True
    End Function

    ''' <summary>
    ''' Banding (Beringung) summary per ringer or observer, species and season (Zeitraum), with a
    ''' column per banding year. Each ring number contributes at most one banding record, so each
    ''' ring number adds 1 to at most one key.
    ''' </summary>
    Private Function Analysis_BatBase_Result_Beringungen_SoWi() As Boolean
        Dim RingNr As String = ""
        Dim RingnummerData As Interfaces.clsRingnummernData
        Dim SortedData As New clsAnalysisMemoryTable(_App)
        Dim SortKey As String = ""

        Dim MinJahr As Integer = 0
        Dim MaxJahr As Integer = 0

        Dim ResultData As DataTable
        Dim ResultRow As DataRow

        Dim Ansprechberinger As String = ""
        Dim ID_Art As Integer = 0
        Dim Anzahl As Integer = 0
        Dim AnzahlAndereKopie As Integer = 0
        Dim i As Integer

        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden sortiert... Bitte warten..."
                .Refresh()
            End With
        End If

        SortedData.AddColumn("Key", Type.GetType("System.String"))
        SortedData.AddColumn("GUID_Beobachter", Type.GetType("System.String"))
        SortedData.AddColumn("Ansprechberinger", Type.GetType("System.String"))
        SortedData.AddColumn("ID_Art", Type.GetType("System.String"))
        SortedData.AddColumn("Ringnummern_Beringungen", Type.GetType("System.String"))
        SortedData.AddColumn("Anzahl_Beringungen", Type.GetType("System.Int32"))
        SortedData.AddColumn("Zeitraum", Type.GetType("System.String"))
        For i = 0 To _Ringnummer_Sorted.Count - 1
            If _WorkState = eWorkState.CancelQuestioned Then
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing

                End If

                _WorkState = eWorkState.NoWork
                Return False
            End If

            RingNr = CType(_Ringnummer_Sorted.Keys(i), String)

            RingnummerData = CType(_Ringnummer_Data(RingNr), Interfaces.clsRingnummernData)

            If RingnummerData Is Nothing Then Continue For
            ' Ring numbers without a banding record, or whose banding has no observer GUID, do not
            ' count.
            If RingnummerData.HasBeringung = False Then Continue For

            If RingnummerData.BeringungData.GUID_Beobachter.Trim = "" Then Continue For

            If _BatBase_StartJahr > 0 AndAlso RingnummerData.BeringungData.Jahr < _BatBase_StartJahr Then Continue For
            If _BatBase_EndJahr > 0 AndAlso RingnummerData.BeringungData.Jahr > _BatBase_EndJahr Then Continue For

            ' Season is part of the key, so the same ringer and species banded in summer and
            ' winter give two rows, for example "X_5_1" and "X_5_2".
            If BatBase_UseAnsprechberinger AndAlso RingnummerData.BeringungData.Ansprechberinger.Trim <> "" Then
                SortKey = RingnummerData.BeringungData.Ansprechberinger & "_" & RingnummerData.BeringungData.ID_Art & "_" & RingnummerData.BeringungData.Zeitraum
            Else
                SortKey = RingnummerData.BeringungData.GUID_Beobachter & "_" & RingnummerData.BeringungData.ID_Art & "_" & RingnummerData.BeringungData.Zeitraum
            End If

            SortedData.SetValue(SortKey, "GUID_Beobachter", RingnummerData.BeringungData.GUID_Beobachter)
            SortedData.SetValue(SortKey, "Ansprechberinger", RingnummerData.BeringungData.Ansprechberinger)
            SortedData.SetValue(SortKey, "ID_Art", RingnummerData.BeringungData.ID_Art)
            ' Only Zeitraum 1 and 2 get a label; any other value still forms its own key but
            ' leaves the season text empty, which the result shows as an empty string.
            Select Case RingnummerData.BeringungData.Zeitraum
                Case 1
                    SortedData.SetValue(SortKey, "Zeitraum", "Sommer")
                Case 2
                    SortedData.SetValue(SortKey, "Zeitraum", "Winter")
            End Select
            SortedData.AppendValue(SortKey, "Ringnummern_Beringungen", RingNr)
            SortedData.AddValue(SortKey, "Anzahl_Beringungen", 1)
            ' Year cells always collect ring-number text here, regardless of percent mode; the
            ' count per year is taken from that text by GetCountFromString in the second phase.
            SortedData.AddColumn(RingnummerData.BeringungData.Jahr.ToString, Type.GetType("System.String"))
            SortedData.AppendValue(SortKey, RingnummerData.BeringungData.Jahr.ToString, RingNr)

            If MinJahr = 0 OrElse RingnummerData.BeringungData.Jahr < MinJahr Then MinJahr = RingnummerData.BeringungData.Jahr
            If MaxJahr = 0 OrElse RingnummerData.BeringungData.Jahr > MaxJahr Then MaxJahr = RingnummerData.BeringungData.Jahr

            If _Progress IsNot Nothing Then
                _Progress.PerformStep()
            End If
        Next i

        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = SortedData.Rows.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If

        ' Same empty-data rule as the recapture summary: MaxJahr -1 suppresses all year columns
        ' when nothing qualified.
        If MaxJahr = 0 Then MaxJahr = -1
        If _BatBase_StartJahr > 0 AndAlso MinJahr < _BatBase_StartJahr Then MinJahr = _BatBase_StartJahr
        If _BatBase_EndJahr > 0 AndAlso MaxJahr > _BatBase_EndJahr Then MaxJahr = _BatBase_EndJahr

        ResultData = New DataTable
        ResultData.Columns.Add(New DataColumn("Beringer", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Art", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Art Wissenschaftlich", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Art Deutsch", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Zeitraum", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Anzahl Beri", Type.GetType("System.Int32")))
        For i = MinJahr To MaxJahr
            If BatBase_ResultPercent Then
                ResultData.Columns.Add(New DataColumn(i.ToString, Type.GetType("System.String")))
            Else
                ResultData.Columns.Add(New DataColumn(i.ToString, Type.GetType("System.Int32")))
            End If
        Next

        For Each SortedLine As DataRow In SortedData.Rows
            ResultRow = ResultData.NewRow

            If BatBase_UseAnsprechberinger AndAlso NZ(SortedLine("Ansprechberinger"), "").ToString.Trim <> "" Then
                Ansprechberinger = SortedLine("Ansprechberinger")
                ResultRow("Beringer") = Ansprechberinger
            Else
                Ansprechberinger = SortedLine("GUID_Beobachter")
                Ansprechberinger = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, Ansprechberinger, clsEnums.eSprache.German)
                ResultRow("Beringer") = Ansprechberinger
            End If

            ID_Art = SortedLine("ID_Art")
            Ansprechberinger = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BatBaseKuerzel, ID_Art, clsEnums.eSprache.German)
            ResultRow("Art") = Ansprechberinger
            ResultRow("Art Wissenschaftlich") = GetArtDataFromBatBaseKuerzel(Ansprechberinger).Art_Wissenschaftlich_Autor
            ResultRow("Art Deutsch") = GetArtDataFromBatBaseKuerzel(Ansprechberinger).Art_Deutsch

            Ansprechberinger = CStr(NZ(SortedLine("Zeitraum"), ""))
            ResultRow("Zeitraum") = Ansprechberinger

            ' The total comes from the Anzahl_Beringungen sum, while the year cells are counted
            ' from ring-number text, so both are derived differently from the same records.
            Ansprechberinger = CStr(NZ(SortedLine("Anzahl_Beringungen"), 0))
            If IsNumber(Ansprechberinger) = False Then Ansprechberinger = "0"
            Anzahl = CInt(Ansprechberinger)
            ResultRow("Anzahl Beri") = Anzahl

            ' Years with no scratch column stay empty, and in count mode a zero count is also left
            ' empty.
            For i = MinJahr To MaxJahr
                If SortedLine.Table.Columns.Contains(i.ToString) Then
                    Ansprechberinger = CStr(NZ(SortedLine(i.ToString), ""))
                    AnzahlAndereKopie = GetCountFromString(Ansprechberinger)

                    If BatBase_ResultPercent Then
                        AddProzent(ResultRow, i.ToString, Anzahl, AnzahlAndereKopie, 1, False)
                    Else
                        If AnzahlAndereKopie > 0 Then
                            ResultRow(i.ToString) = AnzahlAndereKopie
                        End If
                    End If
                End If
            Next

            ResultData.Rows.Add(ResultRow)

            If _Progress IsNot Nothing Then
                _Progress.PerformStep()
            End If
        Next

        If _Progress IsNot Nothing Then
            _Progress.CloseProgress()
            _Progress = Nothing
        End If

        Call FillGrid(ResultData, False, False, Nothing)

        GridGroupingControl.EndUpdate(True)

        GridGroupingControl.Invalidate()

        If GridGroupingControl.TableModel.RowCount > 0 Then
            GridGroupingControl.SelectRow(0)
        End If

        GridGroupingControl.Refresh()

        Return True
    End Function

    ''' <summary>
    ''' Distance summary of recaptures per species abbreviation, distance group and migration route,
    ''' listing the directions seen and how many recaptures fall in each combination. Unlike the two
    ''' summaries above, it applies no year range and no observer check.
    ''' </summary>
    Private Function Analysis_BatBase_Result_Entfernungsauswertung() As Boolean
        Dim RingNr As String = ""
        Dim RingnummerData As Interfaces.clsRingnummernData
        Dim SortedData As New clsAnalysisMemoryTable(_App)
        Dim SortKey As String = ""

        Dim ResultData As DataTable
        Dim ResultRow As DataRow
        Dim ResultSearch As DataRow

        Dim ArtGruppen As New SortedList(Of String, String)
        Dim SearchedGruppen As String = ""
        Dim SearchedGruppen1 As String = ""

        Dim ID_Art As String = ""

        Dim Tmp As String = ""
        Dim i As Integer
        Dim iEntf As Integer
        Dim iZug As Integer
        ' The underlying integer values of both enums are used to build keys in the first phase
        ' and to rebuild the same keys in the second, so the two sides must use the same integer
        ' form.
        Dim Entfernungsgruppen As Integer() = DirectCast([Enum].GetValues(GetType(Interfaces.clsRingnummernDataBeobachtung.eEntfernungsgruppe)), Integer())
        Dim Zugwege As Integer() = DirectCast([Enum].GetValues(GetType(Interfaces.clsRingnummernDataBeobachtung.eZugweg)), Integer())

        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden sortiert... Bitte warten..."
                .Refresh()
            End With
        End If

        SortedData.AddColumn("Key", Type.GetType("System.String"))
        SortedData.AddColumn("Art", Type.GetType("System.String"))
        SortedData.AddColumn("Entferungsgruppe", Type.GetType("System.String"))
        SortedData.AddColumn("Zugweg", Type.GetType("System.String"))
        SortedData.AddColumn("Richtungen", Type.GetType("System.String"))
        SortedData.AddColumn("Anzahl", Type.GetType("System.Int32"))
        For i = 0 To _Ringnummer_Sorted.Count - 1
            If _WorkState = eWorkState.CancelQuestioned Then
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing

                End If

                _WorkState = eWorkState.NoWork
                Return False
            End If

            RingNr = CType(_Ringnummer_Sorted.Keys(i), String)

            RingnummerData = CType(_Ringnummer_Data(RingNr), Interfaces.clsRingnummernData)

            If RingnummerData Is Nothing Then Continue For
            If RingnummerData.HasWiederfunde = False Then Continue For

            For Each objData In RingnummerData.WiederfundData
                ' Recaptures in the Entfernung_0 group are dropped, so that group never appears in
                ' the output even though the nested loop below still tries its keys.
                If objData.Entfernungsgruppe = Interfaces.clsRingnummernDataBeobachtung.eEntfernungsgruppe.Entfernung_0 Then Continue For

                ' The key uses the species abbreviation text, not the numeric ID, so two IDs that
                ' map to the same abbreviation fall into one row.
                ID_Art = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BatBaseKuerzel, objData.ID_Art, clsEnums.eSprache.German)
                SortKey = ID_Art & "_" & CInt(objData.Entfernungsgruppe) & "_" & CInt(objData.Zugweg)

                SortedData.SetValue(SortKey, "Art", ID_Art)
                SortedData.SetValue(SortKey, "Entferungsgruppe", objData.Entfernungsgruppe_Text)
                SortedData.SetValue(SortKey, "Zugweg", objData.Zugweg_Text)
                SortedData.AppendValue(SortKey, "Richtungen", objData.Zugrichtung)
                SortedData.AddValue(SortKey, "Anzahl", 1)

                ' Collects each abbreviation once; because it is a SortedList, the output rows are
                ' ordered by abbreviation text, then by the enum value order of distance group and
                ' route.
                If ArtGruppen.ContainsKey(ID_Art) = False Then ArtGruppen.Add(ID_Art, ID_Art)
            Next

            If _Progress IsNot Nothing Then
                _Progress.PerformStep()
            End If
        Next i

        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                ' One step is planned per combination of species, distance group and route, found
                ' or not; for example 2 species, 4 groups and 3 routes give 24 steps.
                .MaxValue = ArtGruppen.Keys.Count * Entfernungsgruppen.Length * Zugwege.Length
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If

        ResultData = New DataTable
        ResultData.Columns.Add(New DataColumn("Art", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Art Wissenschaftlich", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Art Deutsch", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Flugdistanz", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Zugweg", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Richtungen", Type.GetType("System.String")))
        ResultData.Columns.Add(New DataColumn("Anzahl", Type.GetType("System.Int32")))

        ' Every possible combination is probed instead of iterating SortedData.Rows, which yields
        ' a fixed order but costs one filtered lookup per combination.
        For Each ID_Art In ArtGruppen.Keys
            For Each iEntf In Entfernungsgruppen
                For Each iZug In Zugwege
                    SearchedGruppen = ID_Art & "_" & iEntf & "_" & iZug
                    ' The lookup uses a filter expression on the Key column with the key quoted in
                    ' single quotes, for example Key='ABC_2_1'.
                    SearchedGruppen1 = "Key='" & SearchedGruppen & "'"

                    ResultSearch = SortedData.Row(SearchedGruppen1)

                    ' Combinations with no recaptures produce no row, but still advance the
                    ' progress bar so it reaches its maximum.
                    If ResultSearch Is Nothing Then
                        If _Progress IsNot Nothing Then
                            _Progress.PerformStep()
                        End If
                        Continue For
                    End If

                    ResultRow = ResultData.NewRow

                    ResultRow("Art") = ID_Art
                    ResultRow("Art Wissenschaftlich") = GetArtDataFromBatBaseKuerzel(ID_Art).Art_Wissenschaftlich_Autor
                    ResultRow("Art Deutsch") = GetArtDataFromBatBaseKuerzel(ID_Art).Art_Deutsch
                    ResultRow("Flugdistanz") = ResultSearch("Entferungsgruppe")
                    ResultRow("Zugweg") = ResultSearch("Zugweg")
                    ' Any "|" separators in the collected directions are shown as ", " in the
                    ' result.
                    ResultRow("Richtungen") = ResultSearch("Richtungen").ToString.Replace("|", ", ")
                    ' A null or non-numeric count is shown as 0 rather than failing the
                    ' conversion.
                    Tmp = CStr(NZ(ResultSearch("Anzahl"), ""))
                    If IsNumber(Tmp) = False Then Tmp = "0"
                    ResultRow("Anzahl") = CInt(Tmp)

                    ResultData.Rows.Add(ResultRow)

                    If _Progress IsNot Nothing Then
                        _Progress.PerformStep()
                    End If
                Next
            Next
        Next

        If _Progress IsNot Nothing Then
            _Progress.CloseProgress()
            _Progress = Nothing
        End If

        Call FillGrid(ResultData, False, False, Nothing)

        GridGroupingControl.EndUpdate(True)

        GridGroupingControl.Invalidate()

        If GridGroupingControl.TableModel.RowCount > 0 Then
            GridGroupingControl.SelectRow(0)
        End If

        GridGroupingControl.Refresh()

        Return True
    End Function

End Class
