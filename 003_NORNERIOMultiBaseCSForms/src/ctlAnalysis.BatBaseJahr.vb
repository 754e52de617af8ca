' Builds two BatBase year reports from the ring-number data already loaded into the control: one
' counts ringings per ringer and species, the other counts recoveries. Each method makes two
' passes. The first walks _Ringnummer_Sorted, looks up each ring in _Ringnummer_Data, filters by
' the configured year range and accumulates into a clsAnalysisMemoryTable keyed by ringer and
' species, with one column per year seen. The second turns each accumulated row into a display
' DataTable with resolved names and a continuous run of year columns, then hands it to FillGrid.
' Both share _Progress, _WorkState, the _BatBase_StartJahr/_BatBase_EndJahr limits and the
' BatBase_UseAnsprechberinger and BatBase_ResultPercent switches.
Imports clsEnums = NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Data.OleDb
Imports NORNERIO.Standard.BaseClasses
Imports Syncfusion.Grouping
Imports Syncfusion.GridHelperClasses.Windows
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevExpress.XtraEditors.Controls
Imports NORNERIO.Standard

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

#Region "BatBase Results"


    ''' <summary>
    ''' Returns False when the user cancels during the first pass, leaving the grid untouched;
    ''' otherwise returns True after the grid has been filled.
    ''' </summary>
    Private Function Analysis_BatBase_Result_Beringungen_Jahr() As Boolean
        Dim Ringnummer As String = ""
        Dim RingnummerData As Interfaces.clsRingnummernData
        ' Intermediate table with one row per ringer/species key: descriptive columns, the ring
        ' list, a running count, and per-year ring lists.
        Dim ResultTable As New clsAnalysisMemoryTable(_App)
        Dim Key As String = ""
        ' StartJahr and EndJahr hold the lowest and highest ringing year that passed the filters;
        ' 0 means no year has been seen yet.
        Dim StartJahr As Integer = 0
        Dim EndJahr As Integer = 0
        Dim ResultBatBaseTable As DataTable
        Dim ResultBatBaseRow As DataRow
        Dim TmpString As String = ""
        Dim TmpArt As Integer = 0
        Dim AnzahlBeringungen As Integer = 0
        Dim AnzahlProJahr As Integer = 0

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

        ResultTable.AddColumn("Key", Type.GetType("System.String"))
        ResultTable.AddColumn("GUID_Beobachter", Type.GetType("System.String"))
        ResultTable.AddColumn("Ansprechberinger", Type.GetType("System.String"))
        ResultTable.AddColumn("ID_Art", Type.GetType("System.String"))
        ResultTable.AddColumn("Ringnummern_Beringungen", Type.GetType("System.String"))
        ResultTable.AddColumn("Anzahl_Beringungen", Type.GetType("System.Int32"))

        For Ckey = 0 To _Ringnummer_Sorted.Count - 1
            ' Cancellation is only checked here, in the first pass: progress is closed, the state
            ' is reset to NoWork and nothing is shown.
            If _WorkState = eWorkState.CancelQuestioned Then
                _Progress?.CloseProgress()
                _Progress = Nothing
                _WorkState = eWorkState.NoWork
                Return False
            End If
            Ringnummer = CStr(_Ringnummer_Sorted.Keys(Ckey))
            RingnummerData = CType(_Ringnummer_Data.Item(Ringnummer), Interfaces.clsRingnummernData)
            ' Skipped rings are those with no data, no ringing record, an empty observer GUID, or
            ' a ringing year outside the configured limits. A limit of 0 means that bound is not
            ' applied.
            If RingnummerData Is Nothing Then Continue For
            If RingnummerData.HasBeringung = False Then Continue For
            If RingnummerData.BeringungData.GUID_Beobachter.Trim = "" Then Continue For
            If _BatBase_StartJahr > 0 AndAlso RingnummerData.BeringungData.Jahr < _BatBase_StartJahr Then Continue For
            If _BatBase_EndJahr > 0 AndAlso RingnummerData.BeringungData.Jahr > _BatBase_EndJahr Then Continue For

            ' Grouping key: the contact ringer's name when that option is on and a name is
            ' present, otherwise the observer GUID, each joined with the species ID (e.g.
            ' "<name>_12"), so every ringer/species pair becomes one row.
            If BatBase_UseAnsprechberinger = True AndAlso RingnummerData.BeringungData.Ansprechberinger.Trim <> "" Then
                Key = RingnummerData.BeringungData.Ansprechberinger & "_" & RingnummerData.BeringungData.ID_Art
            Else
                Key = RingnummerData.BeringungData.GUID_Beobachter & "_" & RingnummerData.BeringungData.ID_Art
            End If

            ResultTable.SetValue(Key, "GUID_Beobachter", RingnummerData.BeringungData.GUID_Beobachter)
            ResultTable.SetValue(Key, "Ansprechberinger", RingnummerData.BeringungData.Ansprechberinger)
            ResultTable.SetValue(Key, "ID_Art", CStr(RingnummerData.BeringungData.ID_Art))

            ' The ring number is appended to the row's ring list, and the count column receives 1
            ' per ring; the second pass reads it back as the total.
            ResultTable.AppendValue(Key, "Ringnummern_Beringungen", Ringnummer)
            ResultTable.AddValue(Key, "Anzahl_Beringungen", 1)

            ' Year columns are created lazily as years turn up, so the intermediate table only has
            ' columns for years that actually occurred; the second pass depends on this through
            ' its Columns.Contains check.
            ResultTable.AddColumn(RingnummerData.BeringungData.Jahr.ToString, Type.GetType("System.String"))
            ' The year cell collects ring numbers as text, and its count is derived later by
            ' GetCountFromString.
            ResultTable.AppendValue(Key, RingnummerData.BeringungData.Jahr.ToString, Ringnummer)
            If StartJahr = 0 OrElse RingnummerData.BeringungData.Jahr < StartJahr Then StartJahr = RingnummerData.BeringungData.Jahr
            If EndJahr = 0 OrElse RingnummerData.BeringungData.Jahr > EndJahr Then EndJahr = RingnummerData.BeringungData.Jahr

            _Progress?.PerformStep()
        Next

        ' The second phase steps once per accumulated row, so the progress maximum is reset to the
        ' row count.
        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = ResultTable.Rows.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With

        End If

        ' When nothing passed the filters, EndJahr is still 0; -1 makes the year loops below run
        ' zero times, e.g. For 0 To -1, so no year columns are produced.
        If EndJahr = 0 Then EndJahr = -1
        ' Years seen already lie within the configured limits, so this clamp only changes anything
        ' in the empty case, where StartJahr rises from 0 while EndJahr stays -1.
        If _BatBase_StartJahr > 0 AndAlso StartJahr < _BatBase_StartJahr Then StartJahr = _BatBase_StartJahr
        If _BatBase_EndJahr > 0 AndAlso EndJahr > _BatBase_EndJahr Then EndJahr = _BatBase_EndJahr

        ' Display table with ringer, species code, scientific name with author, German name and
        ' total, followed by every year from StartJahr to EndJahr, including gap years: seen years
        ' 2015 and 2018 give columns 2015 through 2018.
        ResultBatBaseTable = New DataTable
        ResultBatBaseTable.Columns.Add(New DataColumn("Beringer", Type.GetType("System.String")))
        ResultBatBaseTable.Columns.Add(New DataColumn("Art", Type.GetType("System.String")))
        ResultBatBaseTable.Columns.Add(New DataColumn("Art Wissenschaftlich", Type.GetType("System.String")))
        ResultBatBaseTable.Columns.Add(New DataColumn("Art Deutsch", Type.GetType("System.String")))
        ResultBatBaseTable.Columns.Add(New DataColumn("Anzahl Beri", Type.GetType("System.Int32")))

        For CJ = StartJahr To EndJahr
            ' In percent mode the year cells are String columns written by AddProzent; otherwise
            ' they are Int32 counts.
            If BatBase_ResultPercent Then
                ResultBatBaseTable.Columns.Add(New DataColumn(CJ.ToString, Type.GetType("System.String")))
            Else
                ResultBatBaseTable.Columns.Add(New DataColumn(CJ.ToString, Type.GetType("System.Int32")))
            End If
        Next

        For Each RowResult As DataRow In ResultTable.Rows
            ResultBatBaseRow = ResultBatBaseTable.NewRow
            ' A contact ringer name is shown as stored, while an observer GUID is resolved to a
            ' German display name through MemoryData.
            If BatBase_UseAnsprechberinger = True AndAlso NZ(RowResult("Ansprechberinger"), "").ToString.Trim <> "" Then
                TmpString = CStr(RowResult("Ansprechberinger"))
                ResultBatBaseRow("Beringer") = TmpString
            Else
                TmpString = CStr(RowResult("GUID_Beobachter"))
                TmpString = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, TmpString, clsEnums.eSprache.German)
                ResultBatBaseRow("Beringer") = TmpString
            End If

            ' ID_Art was stored as text, so it goes through Integer and back to text before
            ' resolving the BatBase short code, which then supplies both species names.
            TmpArt = CInt(RowResult("ID_Art"))
            TmpString = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BatBaseKuerzel, CStr(TmpArt), clsEnums.eSprache.German)
            ResultBatBaseRow("Art") = TmpString
            ResultBatBaseRow("Art Wissenschaftlich") = GetArtDataFromBatBaseKuerzel(TmpString).Art_Wissenschaftlich_Autor
            ResultBatBaseRow("Art Deutsch") = GetArtDataFromBatBaseKuerzel(TmpString).Art_Deutsch

            ' A null total becomes 0 and a non-numeric one becomes "0", so CInt below cannot fail
            ' on this value.
            TmpString = CStr(NZ(RowResult("Anzahl_Beringungen"), 0))
            If IsNumber(TmpString) = False Then TmpString = "0"
            AnzahlBeringungen = CInt(TmpString)
            ResultBatBaseRow("Anzahl Beri") = AnzahlBeringungen

            For CJ = StartJahr To EndJahr
                ' Gap years have no column in the intermediate table, so their cells here stay
                ' empty rather than raising an error.
                If RowResult.Table.Columns.Contains(CJ.ToString) = True Then
                    TmpString = CStr(NZ(RowResult(CJ.ToString), ""))
                    ' The per-year count comes from the ring list collected for that year.
                    AnzahlProJahr = GetCountFromString(TmpString)
                    If BatBase_ResultPercent = True Then
                        ' In percent mode the row's total is passed as the base and the year count
                        ' as the part.
                        AddProzent(ResultBatBaseRow, CJ.ToString, AnzahlBeringungen, AnzahlProJahr, 1, False)
                    Else
                        ResultBatBaseRow(CJ.ToString) = GetCountFromString(TmpString)
                    End If
                End If
            Next
            ResultBatBaseTable.Rows.Add(ResultBatBaseRow)
            _Progress?.PerformStep()
        Next

        ' Clearing the field turns later _Progress?. calls into no-ops, so no step touches the
        ' closed progress window.
        _Progress?.CloseProgress()
        _Progress = Nothing

        FillGrid(ResultBatBaseTable, True, False, Nothing)

        Return True

    End Function

    ''' <summary>
    ''' Same two-pass report as the ringing version, but it counts every recovery record of every
    ''' ring. Ringer, species and year come from each recovery rather than from the ringing, so a
    ''' ring recovered twice in one year adds 2 and appears twice in that year's list.
    ''' </summary>
    Private Function Analysis_BatBase_Result_Wiederfunde_Jahr() As Boolean
        Dim Ringnummer As String = ""
        Dim RingnummerData As Interfaces.clsRingnummernData
        Dim Wiederfang As Interfaces.clsRingnummernDataBeobachtung
        Dim ResultTable As New clsAnalysisMemoryTable(_App)
        Dim Key As String = ""
        Dim StartJahr As Integer = 0
        Dim EndJahr As Integer = 0
        Dim ResultBatBaseTable As DataTable
        Dim ResultBatBaseRow As DataRow
        Dim TmpString As String = ""
        Dim TmpArt As Integer = 0
        Dim AnzahlWiederfunde As Integer = 0
        Dim AnzahlProJahr As Integer = 0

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

        ResultTable.AddColumn("Key", Type.GetType("System.String"))
        ResultTable.AddColumn("GUID_Beobachter", Type.GetType("System.String"))
        ResultTable.AddColumn("Ansprechberinger", Type.GetType("System.String"))
        ResultTable.AddColumn("ID_Art", Type.GetType("System.String"))
        ResultTable.AddColumn("Ringnummern_Wiederfunde", Type.GetType("System.String"))
        ResultTable.AddColumn("Anzahl_Wiederfunde", Type.GetType("System.Int32"))

        For Ckey = 0 To _Ringnummer_Sorted.Count - 1
            If _WorkState = eWorkState.CancelQuestioned Then
                _Progress?.CloseProgress()
                _Progress = Nothing
                _WorkState = eWorkState.NoWork
                Return False
            End If
            Ringnummer = CStr(_Ringnummer_Sorted.Keys(Ckey))
            RingnummerData = CType(_Ringnummer_Data.Item(Ringnummer), Interfaces.clsRingnummernData)
            If RingnummerData Is Nothing Then Continue For
            ' Rings without recoveries are skipped before the inner loop and do not advance the
            ' progress bar.
            If RingnummerData.HasWiederfunde = False Then Continue For

            For Each Wiederfang In RingnummerData.WiederfundData
                ' Each recovery is filtered on its own: an empty observer GUID or a year outside
                ' the configured limits drops only that recovery, not the whole ring.
                If Wiederfang.GUID_Beobachter.Trim = "" Then Continue For
                If _BatBase_StartJahr > 0 AndAlso Wiederfang.Jahr < _BatBase_StartJahr Then Continue For
                If _BatBase_EndJahr > 0 AndAlso Wiederfang.Jahr > _BatBase_EndJahr Then Continue For

                ' The key is built the same way as for ringings, but from the recovery's contact
                ' ringer or observer and the recovery's species ID.
                If BatBase_UseAnsprechberinger = True AndAlso Wiederfang.Ansprechberinger.Trim <> "" Then
                    Key = Wiederfang.Ansprechberinger & "_" & Wiederfang.ID_Art
                Else
                    Key = Wiederfang.GUID_Beobachter & "_" & Wiederfang.ID_Art
                End If

                ResultTable.SetValue(Key, "GUID_Beobachter", Wiederfang.GUID_Beobachter)
                ResultTable.SetValue(Key, "Ansprechberinger", Wiederfang.Ansprechberinger)
                ResultTable.SetValue(Key, "ID_Art", CStr(Wiederfang.ID_Art))

                ResultTable.AppendValue(Key, "Ringnummern_Wiederfunde", Ringnummer)
                ResultTable.AddValue(Key, "Anzahl_Wiederfunde", 1)

                ' The year column and the min/max range follow the recovery year, so the report's
                ' range spans recovery years only.
                ResultTable.AddColumn(Wiederfang.Jahr.ToString, Type.GetType("System.String"))
                ResultTable.AppendValue(Key, Wiederfang.Jahr.ToString, Ringnummer)
                If StartJahr = 0 OrElse Wiederfang.Jahr < StartJahr Then StartJahr = Wiederfang.Jahr
                If EndJahr = 0 OrElse Wiederfang.Jahr > EndJahr Then EndJahr = Wiederfang.Jahr
            Next

            ' The progress bar steps once per ring, after all its recoveries, matching the maximum
            ' set from _Ringnummer_Sorted.Count.
            _Progress?.PerformStep()
        Next

        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = ResultTable.Rows.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With

        End If

        ' This handles the empty case exactly as the ringing report does: with no recovery left,
        ' the year loops run zero times.
        If EndJahr = 0 Then EndJahr = -1
        If _BatBase_StartJahr > 0 AndAlso StartJahr < _BatBase_StartJahr Then StartJahr = _BatBase_StartJahr
        If _BatBase_EndJahr > 0 AndAlso EndJahr > _BatBase_EndJahr Then EndJahr = _BatBase_EndJahr

        ResultBatBaseTable = New DataTable
        ResultBatBaseTable.Columns.Add(New DataColumn("Beringer", Type.GetType("System.String")))
        ResultBatBaseTable.Columns.Add(New DataColumn("Art", Type.GetType("System.String")))
        ResultBatBaseTable.Columns.Add(New DataColumn("Art Wissenschaftlich", Type.GetType("System.String")))
        ResultBatBaseTable.Columns.Add(New DataColumn("Art Deutsch", Type.GetType("System.String")))
        ' The total column is "Anzahl WF", while the ringer column keeps the header "Beringer"
        ' even though it names the recovering observer or contact ringer.
        ResultBatBaseTable.Columns.Add(New DataColumn("Anzahl WF", Type.GetType("System.Int32")))

        For CJ = StartJahr To EndJahr
            If BatBase_ResultPercent Then
                ResultBatBaseTable.Columns.Add(New DataColumn(CJ.ToString, Type.GetType("System.String")))
            Else
                ResultBatBaseTable.Columns.Add(New DataColumn(CJ.ToString, Type.GetType("System.Int32")))
            End If
        Next

        For Each RowResult As DataRow In ResultTable.Rows
            ResultBatBaseRow = ResultBatBaseTable.NewRow
            If BatBase_UseAnsprechberinger = True AndAlso NZ(RowResult("Ansprechberinger"), "").ToString.Trim <> "" Then
                TmpString = CStr(RowResult("Ansprechberinger"))
                ResultBatBaseRow("Beringer") = TmpString
            Else
                TmpString = CStr(RowResult("GUID_Beobachter"))
                TmpString = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, TmpString, clsEnums.eSprache.German)
                ResultBatBaseRow("Beringer") = TmpString
            End If

            TmpArt = CInt(RowResult("ID_Art"))
            TmpString = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BatBaseKuerzel, CStr(TmpArt), clsEnums.eSprache.German)
            ResultBatBaseRow("Art") = TmpString
            ResultBatBaseRow("Art Wissenschaftlich") = GetArtDataFromBatBaseKuerzel(TmpString).Art_Wissenschaftlich_Autor
            ResultBatBaseRow("Art Deutsch") = GetArtDataFromBatBaseKuerzel(TmpString).Art_Deutsch

            ' A null or non-numeric recovery total falls back to 0, and that total is the percent
            ' base below.
            TmpString = CStr(NZ(RowResult("Anzahl_Wiederfunde"), 0))
            If IsNumber(TmpString) = False Then TmpString = "0"
            AnzahlWiederfunde = CInt(TmpString)
            ResultBatBaseRow("Anzahl WF") = AnzahlWiederfunde

            For CJ = StartJahr To EndJahr
                ' Only years that had at least one recovery exist as columns in the intermediate
                ' table; the other years in the range stay empty.
                If RowResult.Table.Columns.Contains(CJ.ToString) = True Then
                    TmpString = CStr(NZ(RowResult(CJ.ToString), ""))
                    AnzahlProJahr = GetCountFromString(TmpString)

                    If BatBase_ResultPercent = True Then
                        AddProzent(ResultBatBaseRow, CJ.ToString, AnzahlWiederfunde, AnzahlProJahr, 1, False)
                    Else
                        ResultBatBaseRow(CJ.ToString) = GetCountFromString(TmpString)
                    End If
                End If
            Next
            ResultBatBaseTable.Rows.Add(ResultBatBaseRow)
            _Progress?.PerformStep()
        Next

        ' The progress window closes only on success; the cancel path above has already closed it
        ' itself.
        _Progress?.CloseProgress()
        _Progress = Nothing

        FillGrid(ResultBatBaseTable, True, False, Nothing)

        Return True

    End Function

#End Region

End Class
