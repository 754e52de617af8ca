' Two BatBase evaluations for the analysis control, each returning False if the user cancels
' mid-run and True once the grid is filled. Both walk the shared ring-number index
' (_Ringnummer_Sorted keys looked up in _Ringnummer_Data) and total ringings and recoveries in a
' keyed clsAnalysisMemoryTable. They then copy those totals into a new DataTable and hand it to
' FillGrid. They share the _Progress dialog, the _WorkState cancel flag and the optional
' _BatBase_StartJahr/_BatBase_EndJahr filters, where 0 means no bound. After filling, each ends
' the grid update, redraws it and selects the first row.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses.clsSpeciesListCreatorData
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Controls

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

#Region "BatBase Analysis"
    '----------BatBase----------------------
    '----------BatBase----------------------
    ''' <summary>
    ''' Builds the yearly table of ringings and recoveries per selected state. Only positions that
    ''' fall in a selected state count. Returns False if the user cancels.
    ''' </summary>
    Private Function Analysis_BatBase_Result_Laenderauswertung() As Boolean

        Dim IDBeobachter As String = ""
        Dim BL As eBundeslaender
        Dim RN As Interfaces.clsRingnummernData
        ' Keyed scratch table: each distinct key string becomes one row, so several records with
        ' the same key add into the same totals.
        Dim AddTable As New clsAnalysisMemoryTable(_App)
        Dim Key As String = ""
        Dim MinJahr As Integer = 0
        Dim MaxJahr As Integer = 0
        Dim DataTable As DataTable
        Dim DataRow As DataRow
        Dim DataRowAdded As DataRow
        Dim DataString As String = ""
        Dim Found As Boolean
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
        ' Fixed columns exist only for these six states, so the BL prefixes used by
        ' AppendValue/AddValue below must match one of them.
        AddTable.AddColumn("Key", Type.GetType("System.String"))
        AddTable.AddColumn("Jahr", Type.GetType("System.Int32"))
        AddTable.AddColumn(eBundeslaender.Baden_Wuerttemberg & "_Beringungen_Ringnummern", Type.GetType("System.String"))
        AddTable.AddColumn(eBundeslaender.Baden_Wuerttemberg & "_Wiederfunde_Ringnummern", Type.GetType("System.String"))
        AddTable.AddColumn(eBundeslaender.Baden_Wuerttemberg & "_Wiederfunde_Anzahl", Type.GetType("System.Int32"))
        AddTable.AddColumn(eBundeslaender.Bayern & "_Beringungen_Ringnummern", Type.GetType("System.String"))
        AddTable.AddColumn(eBundeslaender.Bayern & "_Wiederfunde_Ringnummern", Type.GetType("System.String"))
        AddTable.AddColumn(eBundeslaender.Bayern & "_Wiederfunde_Anzahl", Type.GetType("System.Int32"))
        AddTable.AddColumn(eBundeslaender.Hessen & "_Beringungen_Ringnummern", Type.GetType("System.String"))
        AddTable.AddColumn(eBundeslaender.Hessen & "_Wiederfunde_Ringnummern", Type.GetType("System.String"))
        AddTable.AddColumn(eBundeslaender.Hessen & "_Wiederfunde_Anzahl", Type.GetType("System.Int32"))
        AddTable.AddColumn(eBundeslaender.Rheinland_Pfalz & "_Beringungen_Ringnummern", Type.GetType("System.String"))
        AddTable.AddColumn(eBundeslaender.Rheinland_Pfalz & "_Wiederfunde_Ringnummern", Type.GetType("System.String"))
        AddTable.AddColumn(eBundeslaender.Rheinland_Pfalz & "_Wiederfunde_Anzahl", Type.GetType("System.Int32"))
        AddTable.AddColumn(eBundeslaender.Sachsen & "_Beringungen_Ringnummern", Type.GetType("System.String"))
        AddTable.AddColumn(eBundeslaender.Sachsen & "_Wiederfunde_Ringnummern", Type.GetType("System.String"))
        AddTable.AddColumn(eBundeslaender.Sachsen & "_Wiederfunde_Anzahl", Type.GetType("System.Int32"))
        AddTable.AddColumn(eBundeslaender.Schleswig_Holstein & "_Beringungen_Ringnummern", Type.GetType("System.String"))
        AddTable.AddColumn(eBundeslaender.Schleswig_Holstein & "_Wiederfunde_Ringnummern", Type.GetType("System.String"))
        AddTable.AddColumn(eBundeslaender.Schleswig_Holstein & "_Wiederfunde_Anzahl", Type.GetType("System.Int32"))
        ' Phase one walks every indexed ring number; phase two, from the year range, builds one
        ' output row per year.
        For i As Integer = 0 To _Ringnummer_Sorted.Count - 1
            If _Progress IsNot Nothing Then _Progress.PerformStep()
            ' Cancel is checked once per ring number, so a cancelled run stops within one record,
            ' closes the dialog and resets the work state before returning False.
            If _WorkState = eWorkState.CancelQuestioned Then
                If _Progress IsNot Nothing Then _Progress.CloseProgress()
                _Progress = Nothing
                _WorkState = eWorkState.NoWork
                Return False
            End If
            IDBeobachter = _Ringnummer_Sorted.Keys.Cast(Of Object)()(i)
            RN = _Ringnummer_Data(IDBeobachter)
            If RN Is Nothing Then Continue For
            Found = False
            If RN.HasBeringung Then
                ' A position of exactly (0,0) counts as unknown. BL then takes the enum's default
                ' value, so the ringing only counts if that value is itself a selected state.
                If RN.BeringungData.X <> 0 Or RN.BeringungData.Y <> 0 Then BL = SpatialData.GetBundesland(RN.BeringungData.X, RN.BeringungData.Y) Else BL = Nothing
                If BatBase_Bundeslaender.Contains(BL) Then Found = True
                ' A bound of 0 disables the check, so with neither year set every ringing in a
                ' selected state counts.
                If _BatBase_StartJahr > 0 And RN.BeringungData.Jahr < _BatBase_StartJahr Then Found = False
                If _BatBase_EndJahr > 0 And RN.BeringungData.Jahr > _BatBase_EndJahr Then Found = False
            End If
            If Found Then
                ' The integer year becomes the row key, so ringings and recoveries of the same
                ' year add into the same row. For example, 2015 gives key "2015".
                Key = RN.BeringungData.Jahr
                AddTable.SetValue(Key, "Jahr", RN.BeringungData.Jahr)
                AddTable.AppendValue(Key, BL & "_Beringungen_Ringnummern", IDBeobachter)
                ' 0 serves as "not yet set", so the first counted year always initialises both
                ' MinJahr and MaxJahr.
                If MinJahr = 0 Or RN.BeringungData.Jahr < MinJahr Then MinJahr = RN.BeringungData.Jahr
                If MaxJahr = 0 Or RN.BeringungData.Jahr > MaxJahr Then MaxJahr = RN.BeringungData.Jahr
            End If
            If RN.HasWiederfunde Then
                For Each Wiederfund As Interfaces.clsRingnummernDataBeobachtung In RN.WiederfundData
                    ' Each recovery is judged on its own position and year, independent of where
                    ' or whether the ringing counted.
                    Found = False
                    If Wiederfund.X <> 0 Or Wiederfund.Y <> 0 Then BL = SpatialData.GetBundesland(Wiederfund.X, Wiederfund.Y) Else BL = Nothing
                    If BatBase_Bundeslaender.Contains(BL) Then Found = True
                    If Found Then
                        ' Continue For here only skips this recovery and moves on to the animal's
                        ' next one, not to the next ring number.
                        If _BatBase_StartJahr > 0 And Wiederfund.Jahr < _BatBase_StartJahr Then Continue For
                        If _BatBase_EndJahr > 0 And Wiederfund.Jahr > _BatBase_EndJahr Then Continue For
                        Key = Wiederfund.Jahr
                        AddTable.SetValue(Key, "Jahr", Wiederfund.Jahr)
                        AddTable.AppendValue(Key, BL & "_Wiederfunde_Ringnummern", IDBeobachter)
                        ' WF counts recovery events by adding 1 each time, while the ring-number
                        ' list appended just before feeds the separate WF (Tiere) column.
                        AddTable.AddValue(Key, BL & "_Wiederfunde_Anzahl", 1)
                        If MinJahr = 0 Or Wiederfund.Jahr < MinJahr Then MinJahr = Wiederfund.Jahr
                        If MaxJahr = 0 Or Wiederfund.Jahr > MaxJahr Then MaxJahr = Wiederfund.Jahr
                    End If
                Next
            End If
        Next
        ' Clamps the output range to the user's bounds. If nothing matched, MinJahr stays 0 or
        ' becomes the start year, and the year loop below does not run.
        If _BatBase_StartJahr > 0 And MinJahr < _BatBase_StartJahr Then MinJahr = _BatBase_StartJahr
        If _BatBase_EndJahr > 0 And MaxJahr > _BatBase_EndJahr Then MaxJahr = _BatBase_EndJahr
        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                ' Years without data are skipped below without stepping, so the bar may not reach
                ' its maximum.
                .MaxValue = MaxJahr - MinJahr
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If
        DataTable = New DataTable
        DataTable.Columns.Add(New DataColumn("Jahr", Type.GetType("System.Int32")))
        ' Each selected state gets three columns named by its abbreviation: ringings, recovery
        ' events and recovered animals.
        For Each BL In BatBase_Bundeslaender
            DataTable.Columns.Add(New DataColumn(NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandKuerzel(BL) & " Beri", Type.GetType("System.Int32")))
            DataTable.Columns.Add(New DataColumn(NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandKuerzel(BL) & " WF", Type.GetType("System.Int32")))
            DataTable.Columns.Add(New DataColumn(NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandKuerzel(BL) & " WF (Tiere)", Type.GetType("System.Int32")))
        Next
        For Jahr As Integer = MinJahr To MaxJahr
            ' Rows are looked up by a filter expression on Jahr. Years with no data return Nothing
            ' and are left out, so a result with data in 2010 and 2012 has no 2011 row.
            DataRow = AddTable.Row("Jahr=" & Jahr)
            If DataRow Is Nothing Then Continue For
            DataRowAdded = DataTable.NewRow
            DataString = DataRow.Item("Jahr")
            DataRowAdded.Item("Jahr") = DataString
            For Each BL In BatBase_Bundeslaender
                ' NZ turns an empty cell into "", which GetCountFromString then turns into the
                ' number of ring numbers collected for that state and year.
                DataString = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item(BL & "_Beringungen_Ringnummern"), "")
                DataRowAdded.Item(NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandKuerzel(BL) & " Beri") = GetCountFromString(DataString)
                DataString = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item(BL & "_Wiederfunde_Anzahl"), "")
                ' A missing or non-numeric event count becomes 0 before CInt, so CInt never sees
                ' DBNull or text.
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataString) Then DataString = "0"
                DataRowAdded.Item(NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandKuerzel(BL) & " WF") = CInt(DataString)
                DataString = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item(BL & "_Wiederfunde_Ringnummern"), "")
                DataRowAdded.Item(NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandKuerzel(BL) & " WF (Tiere)") = GetCountFromString(DataString)
            Next
            DataTable.Rows.Add(DataRowAdded)
            If _Progress IsNot Nothing Then _Progress.PerformStep()
        Next
        If _Progress IsNot Nothing Then _Progress.CloseProgress()
        _Progress = Nothing
        ' The finished table replaces the grid contents. The grid is then redrawn, and its first
        ' row is selected only when there is at least one.
        FillGrid(DataTable, False, False, Nothing)
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Invalidate()
        If GridGroupingControl.TableModel.RowCount > 0 Then GridGroupingControl.SelectRow(0)
        GridGroupingControl.Refresh()
        Return True
    End Function
    ''' <summary>
    ''' Builds a ringer × species × age/sex table of ringings, with one column per ringing year
    ''' holding either counts or percentages of the group's total.
    ''' </summary>
    Private Function Analysis_BatBase_Result_Beringungen_Alter_Geschlecht() As Boolean
        Dim IDBeobachter As String = ""
        Dim RN As Interfaces.clsRingnummernData
        Dim AddTable As New clsAnalysisMemoryTable(_App)
        Dim IDAddKeyPrevious As String = ""
        Dim MinJahr As Integer = 0
        Dim MaxJahr As Integer = 0
        Dim DataTable As DataTable
        Dim DataRow As DataRow
        Dim DataRowAdded As DataRow
        Dim Beobachter As String = ""
        Dim DataInt As Integer = 0
        Dim CountB As Integer = 0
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
        AddTable.AddColumn("Key", Type.GetType("System.String"))
        AddTable.AddColumn("GUID_Beobachter", Type.GetType("System.String"))
        AddTable.AddColumn("Ansprechberinger", Type.GetType("System.String"))
        AddTable.AddColumn("ID_Art", Type.GetType("System.String"))
        AddTable.AddColumn("Ringnummern_Beringungen", Type.GetType("System.String"))
        AddTable.AddColumn("Anzahl_Beringungen", Type.GetType("System.Int32"))
        AddTable.AddColumn("Alter_Geschlecht", Type.GetType("System.String"))
        ' Unlike the first evaluation, the progress step is at the end of the body, so records
        ' skipped by Continue For do not advance the bar.
        For i As Integer = 0 To _Ringnummer_Sorted.Count - 1
            If _WorkState = eWorkState.CancelQuestioned Then
                If _Progress IsNot Nothing Then _Progress.CloseProgress()
                _Progress = Nothing
                _WorkState = eWorkState.NoWork
                Return False
            End If
            IDBeobachter = _Ringnummer_Sorted.Keys.Cast(Of Object)()(i)
            RN = _Ringnummer_Data(IDBeobachter)
            If RN Is Nothing Then Continue For
            If Not RN.HasBeringung Then Continue For
            ' Ringings without an observer GUID are dropped even when the contact ringer would be
            ' used as the key.
            If RN.BeringungData.GUID_Beobachter.Trim = "" Then Continue For
            If _BatBase_StartJahr > 0 AndAlso RN.BeringungData.Jahr < _BatBase_StartJahr Then Continue For
            If _BatBase_EndJahr > 0 AndAlso RN.BeringungData.Jahr > _BatBase_EndJahr Then Continue For
            ' With the contact-ringer option on and a contact ringer present, grouping uses that
            ' name instead of the observer GUID. For example, "G1_12_ad_m" becomes "Name_12_ad_m".
            If BatBase_UseAnsprechberinger AndAlso RN.BeringungData.Ansprechberinger.Trim <> "" Then
                IDAddKeyPrevious = RN.BeringungData.Ansprechberinger & "_" & RN.BeringungData.ID_Art & "_" & RN.BeringungData.Alterstufe & "_" & RN.BeringungData.Geschlecht
            Else
                IDAddKeyPrevious = RN.BeringungData.GUID_Beobachter & "_" & RN.BeringungData.ID_Art & "_" & RN.BeringungData.Alterstufe & "_" & RN.BeringungData.Geschlecht
            End If
            ' Descriptive fields are simply set again for each record of the same key. They are
            ' identical within a group because they are part of the key, apart from the GUID when
            ' grouping by contact ringer.
            AddTable.SetValue(IDAddKeyPrevious, "GUID_Beobachter", RN.BeringungData.GUID_Beobachter)
            AddTable.SetValue(IDAddKeyPrevious, "Ansprechberinger", RN.BeringungData.Ansprechberinger)
            AddTable.SetValue(IDAddKeyPrevious, "ID_Art", RN.BeringungData.ID_Art)
            AddTable.SetValue(IDAddKeyPrevious, "Alter_Geschlecht", RN.BeringungData.Alterstufe & "/" & RN.BeringungData.Geschlecht)
            AddTable.AppendValue(IDAddKeyPrevious, "Ringnummern_Beringungen", IDBeobachter)
            AddTable.AddValue(IDAddKeyPrevious, "Anzahl_Beringungen", 1)
            ' Year columns are created only for years actually met, which is why the output loop
            ' must check that a column exists before reading it.
            AddTable.AddColumn(RN.BeringungData.Jahr.ToString, Type.GetType("System.String"))
            AddTable.AppendValue(IDAddKeyPrevious, RN.BeringungData.Jahr.ToString, IDBeobachter)
            If MinJahr = 0 OrElse RN.BeringungData.Jahr < MinJahr Then MinJahr = RN.BeringungData.Jahr
            If MaxJahr = 0 OrElse RN.BeringungData.Jahr > MaxJahr Then MaxJahr = RN.BeringungData.Jahr
            If _Progress IsNot Nothing Then _Progress.PerformStep()
        Next
        If _Progress IsNot Nothing Then
            With _Progress
                .MinValue = 0
                .MaxValue = AddTable.Rows.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Auswertung wird erstellt... Bitte warten..."
                .Refresh()
            End With
        End If
        ' With no matching ringing, MinJahr stays 0 and MaxJahr becomes -1, so the 0-to--1 year
        ' loops below add no columns and read nothing.
        If MaxJahr = 0 Then MaxJahr = -1
        If _BatBase_StartJahr > 0 AndAlso MinJahr < _BatBase_StartJahr Then MinJahr = _BatBase_StartJahr
        If _BatBase_EndJahr > 0 AndAlso MaxJahr > _BatBase_EndJahr Then MaxJahr = _BatBase_EndJahr
        DataTable = New DataTable
        DataTable.Columns.Add(New DataColumn("Beringer", Type.GetType("System.String")))
        DataTable.Columns.Add(New DataColumn("Art", Type.GetType("System.String")))
        DataTable.Columns.Add(New DataColumn("Art Wissenschaftlich", Type.GetType("System.String")))
        DataTable.Columns.Add(New DataColumn("Art Deutsch", Type.GetType("System.String")))
        DataTable.Columns.Add(New DataColumn("Alter/Geschlecht", Type.GetType("System.String")))
        DataTable.Columns.Add(New DataColumn("Anzahl Beri", Type.GetType("System.Int32")))
        'Tabellen mit leeren Jahren belegen
        For Jahr As Integer = MinJahr To MaxJahr
            ' Percent mode needs text cells for AddProzent's output, and count mode needs integer
            ' cells, so the year columns' type follows BatBase_ResultPercent.
            If BatBase_ResultPercent Then
                DataTable.Columns.Add(New DataColumn(Jahr.ToString, Type.GetType("System.String")))
            Else
                DataTable.Columns.Add(New DataColumn(Jahr.ToString, Type.GetType("System.Int32")))
            End If
        Next
        ' Each scratch row is one group key and becomes exactly one output row.
        For Each DataRow In AddTable.Rows
            'Ergebnistabelle mit Daten belegen
            DataRowAdded = DataTable.NewRow
            ' A non-empty contact ringer is shown as stored. Otherwise the observer GUID is
            ' resolved to a German display name through MemoryData.
            If BatBase_UseAnsprechberinger AndAlso ((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Ansprechberinger"), "")).ToString.Trim <> "") Then
                Beobachter = DataRow.Item("Ansprechberinger")
                DataRowAdded.Item("Beringer") = Beobachter
            Else
                Beobachter = DataRow.Item("GUID_Beobachter")
                Beobachter = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, Beobachter, eSprache.German)
                DataRowAdded.Item("Beringer") = Beobachter
            End If
            ' The species ID is read as an integer, converted to its BatBase abbreviation, and
            ' that abbreviation is used to look up the scientific and German names.
            DataInt = CInt(DataRow.Item("ID_Art"))
            Beobachter = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BatBaseKuerzel, DataInt, eSprache.German)
            DataRowAdded.Item("Art") = Beobachter
            DataRowAdded.Item("Art Wissenschaftlich") = GetArtDataFromBatBaseKuerzel(Beobachter).Art_Wissenschaftlich_Autor
            DataRowAdded.Item("Art Deutsch") = GetArtDataFromBatBaseKuerzel(Beobachter).Art_Deutsch
            ' Beobachter is reused as a scratch string for every field from here on, not only for
            ' the ringer's name.
            Beobachter = DataRow.Item("Alter_Geschlecht")
            DataRowAdded.Item("Alter/Geschlecht") = Beobachter
            ' A missing group total becomes 0. That total is the denominator for the percentages
            ' below.
            Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item("Anzahl_Beringungen"), 0)
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Beobachter) Then Beobachter = "0"
            DataInt = CInt(Beobachter)
            DataRowAdded.Item("Anzahl Beri") = DataInt
            'für Jedes Jahre übertragen
            For Jahr As Integer = MinJahr To MaxJahr
                ' The clamped year range can include years no record of any group had, so the
                ' column may not exist in the scratch table.
                If DataRow.Table.Columns.Contains(Jahr.ToString) Then
                    Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataRow.Item(Jahr.ToString), "")
                    CountB = GetCountFromString(Beobachter)
                    If BatBase_ResultPercent Then
                        ' The percentage relates this year's count to the group's total ringings.
                        ' For example, 3 of 12 ringings in one year is a quarter of that group.
                        AddProzent(DataRowAdded, Jahr.ToString, DataInt, CountB, 1, False)
                    Else
                        ' In count mode a zero is not written, so years without ringings for the
                        ' group stay blank instead of showing 0.
                        If CountB > 0 Then DataRowAdded.Item(Jahr.ToString) = CountB
                    End If
                End If
            Next
            DataTable.Rows.Add(DataRowAdded)
            If _Progress IsNot Nothing Then _Progress.PerformStep()
        Next
        ' Closing and clearing _Progress here ends the progress dialog before the grid is filled.
        If _Progress IsNot Nothing Then _Progress.CloseProgress()
        _Progress = Nothing
        FillGrid(DataTable, False, False, Nothing)
        GridGroupingControl.EndUpdate(True)
        'Grid aktualisieren
        GridGroupingControl.Invalidate()
        'Markierung der ersten Zeile
        If GridGroupingControl.TableModel.RowCount > 0 Then GridGroupingControl.SelectRow(0)
        GridGroupingControl.Refresh()
        Return True
    End Function
#End Region
End Class
