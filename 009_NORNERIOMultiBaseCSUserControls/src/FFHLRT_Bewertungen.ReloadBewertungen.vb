' Loads the FFH assessment rows for the selected LRT, year and place into DataGrid_Bewertungen,
' sets the toolbar and panel state, and fills the secondary heading with summary figures.
' ReloadData_Bewertungen passes the current selection to FFHKBSLRTItems and binds the returned
' table. It then records which place the grid shows in _GUID_Ort_Grid and the first observer GUID
' in _GUID_Beobachter, and shows check errors on cmdHasErrorsBewertungen. RefreshButtons reads
' _GUID_Ort_Grid to decide whether the overall-assessment panel may open, so it gives the intended
' result only after a load. RefreshStatusBar counts the rows that are currently bound.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Components
Imports System.Data.OleDb
Imports NORNERIO.Standard.Controls
Imports System
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Ribbon

Partial Public Class FFHLRT_Bewertungen
    Inherits System.Windows.Forms.UserControl

    '========================================================
    '=== Variables
    '========================================================
    ' Konstanten

    ' Objekte

    Public Sub ReloadData_Bewertungen(Optional RealodData As Boolean = False)
        ' Table is the one DataTable from FFHKBSLRTItems that is both bound to the grid and
        ' scanned for species lists and the observer GUID.
        Dim Table As DataTable
        Dim GUID_Beobachter As String = ""

        ' Not _Jahr <> 0 is simply _Jahr = 0. A year of 0, an LRT ID of 0 or an empty GUID_Ort
        ' clears the grid and still raises BewertungenLoaded, so listeners are told even when
        ' nothing was loaded.
        If Not _Jahr <> 0 OrElse Not _ID_LRT <> 0 OrElse _GUID_Ort = "" Then
            HeaderGroup.ValuesPrimary.Heading = "Zusatzinformationen und Merkmale"
            Header.Text = "keine Auswahl für LRT, Zeitraum oder Untersuchungsgebiet"
            DataGrid_Bewertungen.DataSource = Nothing
            RefreshStatusBar()
            RaiseEvent BewertungenLoaded()
            Exit Sub
        End If

        ' These two exits return without raising BewertungenLoaded and before the wait cursor is
        ' set.
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        ' ClearData runs only when the caller passes True; the default False reuses whatever
        ' FFHKBSLRTItems already holds.
        If RealodData Then FFHKBSLRTItems.ClearData()

        ' The flag stays True until after BewertungenLoaded has been raised, so code that reads it
        ' during binding and in the event handlers sees a load in progress.
        _IsLoadingGrid = True

        With FFHKBSLRTItems
            .ID_LRT = ID_LRT
            .Bundesland = _App.System.Bundesland
            .Jahr = Jahr
        End With

        ' When the selected place is GUID_Ort_TF, the parameter rows follow the FFHUseBewertungTGs
        ' option and UseZusatzInfoTG is True. Otherwise parameters are always added for
        ' GUID_Ort_UG. _GUID_Ort_Grid records which of the two places the grid now shows.
        If BaseClasses.clsGlobalFunctions.GUID_Equal(GUID_Ort, GUID_Ort_TF) Then
            With FFHKBSLRTItems
                .AddParameter = _App.Optionen.AddInSettings.FFHUseBewertungTGs
                .AddEmptyParameter = IsShowEmptyParameters
                .AddZusatzInfo = IsShowZusatzinfos
                .UseZusatzInfoTG = True
                .GUID_Ort = GUID_Ort_TF
            End With
            _GUID_Ort_Grid = GUID_Ort_TF
        Else
            With FFHKBSLRTItems
                .AddParameter = True
                .AddEmptyParameter = IsShowEmptyParameters
                .AddZusatzInfo = IsShowZusatzinfos
                .UseZusatzInfoTG = False
                .GUID_Ort = GUID_Ort_UG
            End With
            _GUID_Ort_Grid = GUID_Ort_UG
        End If

        RefreshHeader()

        ' This overwrites whatever RefreshHeader put into Header.Text with the German MemoryData
        ' value for the LRT type and _ID_LRT.
        Header.Text = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.LRT, _ID_LRT, clsEnums.eSprache.German)

        ' The table is read only after every filter property above has been set.
        Table = FFHKBSLRTItems.DataTable

        IDs_LRTArten.Clear()
        ' Each row with a nonzero ID_LRTArtenliste and ID_KBSLRT gets its species ID list from
        ' GetFFHLRTBewertungArten. The list is stored in the field dictionary under ID_KBSLRT, and
        ' only the first row for a key is kept.
        For Each R As DataRow In Table.Rows
            If NZ(R("ID_LRTArtenliste"), 0) = 0 Then Continue For

            If NZ(R("ID_KBSLRT"), 0) = 0 Then Continue For

            ' This local list shares its name with the field, so the field is written through
            ' Me.IDs_LRTArten.
            Dim IDs_LRTArten As List(Of Integer) = _App.NetObjects.Functions.GetFFHLRTBewertungArten(_App, NZ(R("GUID_Bewertung"), "").ToString)

            If Me.IDs_LRTArten.ContainsKey(CInt(NZ(R("ID_KBSLRT"), 0))) Then Continue For
            Me.IDs_LRTArten.Add(CInt(NZ(R("ID_KBSLRT"), 0)), IDs_LRTArten)
        Next

        With DataGrid_Bewertungen
            .DataSource = Table

            ' Each column named here must exist in the returned table, because every line indexes
            ' the grid's column collection by name.
            .Columns("ID_KBSLRT").Visible = False
            .Columns("ID_KBSLRTGruppe").Visible = False
            .Columns("ID_Mapping").Visible = False
            .Columns("ID_DataType").Visible = False
            .Columns("IDs_Required").Visible = False
            .Columns("ID_RequiredGroup").Visible = False
            .Columns("Flag_Begruendung").Visible = False
            .Columns("Grenze_A").Visible = False
            .Columns("Grenze_C").Visible = False
            .Columns("A_Bedeutung").Visible = False
            .Columns("B_Bedeutung").Visible = False
            .Columns("C_Bedeutung").Visible = False
            .Columns("A").Visible = False
            .Columns("B").Visible = False
            .Columns("C").Visible = False
            .Columns("Kriterium_Info").Visible = False
            .Columns("Wert_DB").Visible = False
            .Columns("Bewertung_DB").Visible = False
            .Columns("Bewertung_Grid").Visible = False
            .Columns("Bewertung_Gutachterlich_DB").Visible = False
            .Columns("Bewertung_Gutachterlich_Grid").Visible = False
            .Columns("Bemerkung_DB").Visible = False
            .Columns("Bemerkung_Grid").Visible = False
            .Columns("Gutachterlich_Begruendung_DB").Visible = False
            .Columns("Gutachterlich_Begruendung_Grid").Visible = False
            .Columns("Einheit").Visible = False
            .Columns("GUID_Beobachter").Visible = False
            .Columns("GUID_Bewertung").Visible = False
            .Columns("ID_LRTArtenliste").Visible = False
            .Columns("Anzahl_Logs").Visible = False
            .Columns("Flag_Veraltet").Visible = False

            .Columns("Kriterium").HeaderText = "Zusatzinformation / Merkmal"
            .Columns("Bewertung_Text").HeaderText = "Bewertung"
            .Columns("Bewertung_Gutachterlich_Text").HeaderText = "Gutachterlich"
            .Columns("Wert_Grid").HeaderText = "Wert / Begründung"
            .Columns("Artenliste_Anzahl").HeaderText = "Arten"
            .Columns("Img_Bundesland").HeaderText = ""
            .Columns("Img_Gutachterlich_Begruendung").HeaderText = ""
            .Columns("Img_Bemerkung").HeaderText = ""
            .Columns("Img_Status").HeaderText = ""

            .Columns("Img_Gutachterlich_Begruendung").ToolTipText = "Begründung für gutachterliche Bewertung"
            .Columns("Img_Bemerkung").ToolTipText = "Bemerkung zum Merkmal"
            .Columns("Img_Status").ToolTipText = "Status des Merkmals"

            .Columns("Img_Bundesland").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Img_Gutachterlich_Begruendung").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Img_Bemerkung").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Img_Status").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Bewertung_Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Artenliste_Anzahl").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Bewertung_Gutachterlich_Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            ' Only Wert_Grid and Kriterium stretch; they share the width left over by the fixed
            ' 40- and 90-pixel columns in proportion to their FillWeight.
            .Columns("Wert_Grid").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Kriterium").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns("Img_Bundesland").Width = 40
            .Columns("Img_Gutachterlich_Begruendung").Width = 40
            .Columns("Img_Bemerkung").Width = 40
            .Columns("Bewertung_Text").Width = 90
            .Columns("Bewertung_Gutachterlich_Text").Width = 90
            .Columns("Img_Status").Width = 40
            .Columns("Artenliste_Anzahl").Width = 40

            Dim FillWeight As Integer
            ' The weights come from the form's registry settings and default to 50 each, which
            ' splits the free width evenly.
            FillWeight = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wert_Grid_FillWeight", 50))
            ' FillWeight must be greater than zero, so a stored 0 becomes 1. With Kriterium at 50,
            ' that leaves Wert_Grid about 1/51 of the fill width.
            If FillWeight = 0 Then FillWeight = 1
            .Columns("Wert_Grid").FillWeight = FillWeight
            FillWeight = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kriterium_FillWeight", 50))
            If FillWeight = 0 Then FillWeight = 1
            .Columns("Kriterium").FillWeight = FillWeight

            .Columns("Img_Bundesland").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Img_Gutachterlich_Begruendung").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Img_Bemerkung").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Img_Status").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Artenliste_Anzahl").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Kriterium").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Bewertung_Text").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Bewertung_Gutachterlich_Text").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Wert_Grid").SortMode = DataGridViewColumnSortMode.NotSortable
        End With

        GUID_Beobachter = ""
        ' The first nonblank GUID_Beobachter in row order is kept. If no row has one,
        ' _GUID_Beobachter becomes an empty string.
        For Each R As DataRow In Table.Rows
            If GUID_Beobachter.Trim = "" AndAlso NZ(R("GUID_Beobachter"), "").ToString.Trim <> "" Then GUID_Beobachter = NZ(R("GUID_Beobachter"), "").ToString.Trim
        Next

        _GUID_Beobachter = GUID_Beobachter

        ' Row styling runs after binding, because it works on the grid rows created from Table.
        RefreshRowStyle(False)

        Dim Errors As List(Of BaseClasses.clsFunctions.udtCheckFFHItems)
        Dim ErrortText As New Text.StringBuilder
        ' Each error becomes "Kriterium: ErrorMessage", joined by "|". For example, "K1: m1|K2:
        ' m2" shows as two lines in the tooltip title and as two paragraphs in Tag. A "|" inside a
        ' message is split the same way.
        Errors = Application.NetObjects.Functions.CheckFFHLRTMerkmale(Application, ID_LRT, GUID_Ort, Jahr, _App.System.Bundesland)
        If Errors.Count = 0 Then
            Me.cmdHasErrorsBewertungen.Visible = False
        Else
            For Each Item In Errors
                If ErrortText.Length > 0 Then ErrortText.Append("|")
                ErrortText.Append(Item.Kriterium & ": " & Item.ErrorMessage)
            Next
            Me.cmdHasErrorsBewertungen.Visible = True
            Me.cmdHasErrorsBewertungen.ToolTipTitle = ErrortText.ToString.Replace("|", vbNewLine)
            Me.cmdHasErrorsBewertungen.Tag = ErrortText.ToString.Replace("|", vbNewLine & vbNewLine)
        End If

        ' The event fires while _IsLoadingGrid is still True; the flag and the cursor are reset
        ' only after the handlers return.
        RaiseEvent BewertungenLoaded()

        _IsLoadingGrid = False

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Makes the splitters and the checked and enabled states of the buttons match the current Is*
    ''' options, the selected place and the CanStore and CanEdit rights.
    ''' </summary>
    Public Sub RefreshButtons()
        If IsShowOrtsdaten Then
            SplitterMain.Panel1Collapsed = False
        Else
            SplitterMain.Panel1Collapsed = True
        End If

        If IsShowGesamtbewertungen Then
            cmdGesamtbewertungen.Checked = ButtonCheckState.Checked
            ' The overall-assessment panel stays collapsed when no place is selected or when the
            ' last load showed GUID_Ort_TF.
            Dim IsCollapsed As Boolean = False
            If GUID_Ort.Trim = "" Then IsCollapsed = True
            If BaseClasses.clsGlobalFunctions.GUID_Equal(_GUID_Ort_Grid, GUID_Ort_TF) Then IsCollapsed = True

            SplitterGrid.Panel2Collapsed = IsCollapsed
        Else
            cmdGesamtbewertungen.Checked = ButtonCheckState.Unchecked
            SplitterGrid.Panel2Collapsed = True
        End If

        If Not SplitterGrid.Panel2Collapsed Then
            ' The splitter is placed 155 pixels above the bottom. For example, a height of 500
            ' gives a SplitterDistance of 345, which leaves roughly 155 pixels for the lower panel
            ' minus the splitter width.
            SplitterGrid.SplitterDistance = SplitterGrid.Height - 100 - 55
            RefreshRowStyle(True)
        End If

        If IsShowZusatzinfos Then
            cmdZusatzinfos.Checked = ButtonCheckState.Checked
        Else
            cmdZusatzinfos.Checked = ButtonCheckState.Unchecked
        End If

        If IsShowEmptyParameters Then
            cmdEmptyData.Checked = ButtonCheckState.Checked
        Else
            cmdEmptyData.Checked = ButtonCheckState.Unchecked
        End If

        If IsShowParameterInfos Then
            cmdParameterInfos.Checked = ButtonCheckState.Checked
            InfoBar.Visible = True
        Else
            cmdParameterInfos.Checked = ButtonCheckState.Unchecked
            InfoBar.Visible = False
        End If

        ' All seven buttons start disabled. Ort_UG enables map, PDF and other data, and CanStore
        ' additionally enables edit, reload, save and copy.
        cmdShowMap.Enabled = ButtonEnabled.False
        cmdEdit.Enabled = ButtonEnabled.False
        cmdShowPDF.Enabled = ButtonEnabled.False
        cmdReload.Enabled = ButtonEnabled.False
        cmdSave.Enabled = ButtonEnabled.False
        cmdCopy.Enabled = ButtonEnabled.False
        cmdOtherData.Enabled = ButtonEnabled.False

        If Ort_UG IsNot Nothing Then
            cmdShowMap.Enabled = ButtonEnabled.True
            cmdShowPDF.Enabled = ButtonEnabled.True
            cmdOtherData.Enabled = ButtonEnabled.True
            If CanStore = True Then
                cmdEdit.Enabled = ButtonEnabled.True
                cmdReload.Enabled = ButtonEnabled.True
                cmdSave.Enabled = ButtonEnabled.True
                cmdCopy.Enabled = ButtonEnabled.True
            End If
        End If

        DataGrid_Bewertungen.ReadOnly = Not CanEdit
        DataGrid_Gesamtbewertung.ReadOnly = Not CanEdit

        ' These four toggles are hidden here on every call, whatever checked state was set above.
        cmdEmptyData.Visible = False
        cmdGesamtbewertungen.Visible = False
        cmdParameterInfos.Visible = False
        cmdZusatzinfos.Visible = False
    End Sub

    ''' <summary>
    ''' Fills the secondary heading with the number of Merkmale and assessments. Reload and save are
    ''' enabled only when the grid has rows, which overrides the states RefreshButtons set.
    ''' </summary>
    Public Sub RefreshStatusBar()
        Dim Bewertung As Integer
        Dim MerkmalCount As Integer = 0
        Dim BewertungCount As Integer = 0
        Dim BewertungMin As Integer = 0
        Dim BewertungMax As Integer = 0
        Dim BewertungSum As Integer = 0

        Dim BewertungAvg As Double = 0

        If DataGrid_Bewertungen.Rows.Count = 0 Then
            HeaderGroup.ValuesSecondary.Heading = "keine Mermale, keine Bewertungen"
            cmdReload.Enabled = ButtonEnabled.False
            cmdSave.Enabled = ButtonEnabled.False
        Else
            For Each R As DataGridViewRow In DataGrid_Bewertungen.Rows
                ' Rows whose ID_DataType lies from 6 to 17 are neither counted as Merkmale nor
                ' rated.
                Dim Datatype As clsEnums.eFFHDataType = CInt(NZ(R.Cells("ID_DataType").Value, 0))
                Select Case Datatype
                    Case 6 To 17
                        Continue For
                End Select
                MerkmalCount += 1
                ' A gutachterlich assessment of 1 or more takes precedence; otherwise the grid
                ' assessment is used. A row whose value stays at 0 counts as a Merkmal but not as
                ' an assessment.
                Bewertung = CInt(NZ(R.Cells("Bewertung_Gutachterlich_Grid").Value, 0))
                If Bewertung < 1 Then Bewertung = CInt(NZ(R.Cells("Bewertung_Grid").Value, 0))
                If Bewertung > 0 Then
                    BewertungCount += 1
                    BewertungSum += Bewertung
                    If Bewertung > BewertungMax Then BewertungMax = Bewertung
                    ' A minimum of 0 means not yet set, so the first positive assessment always
                    ' becomes the minimum.
                    If Bewertung < BewertungMin Or BewertungMin = 0 Then BewertungMin = Bewertung
                End If
            Next
            ' The / operator divides as floating point. For example, assessments 1 and 2 give a
            ' sum of 3 and a count of 2, so the average is 1.5.
            If BewertungCount > 0 Then BewertungAvg = CInt(BewertungSum) / CInt(BewertungCount)

            If BewertungCount = 0 Then
                HeaderGroup.ValuesSecondary.Heading = MerkmalCount & " Mermale, keine Bewertungen"
            ElseIf BewertungCount = 1 Then
                ' The heading shows the average rounded to one decimal and gives the highest
                ' number as the worst value. For example, assessments 1, 2 and 3 show an average
                ' of 2 and a worst value of 3.
                HeaderGroup.ValuesSecondary.Heading = MerkmalCount & " Mermale, 1 Bewertung (Durchschnitt: " & Math.Round(BewertungAvg, 1) & ", Schlechtester Wert: " & BewertungMax & ")"
            Else
                HeaderGroup.ValuesSecondary.Heading = MerkmalCount & " Mermale, " & BewertungCount & " Bewertungen (Durchschnitt: " & Math.Round(BewertungAvg, 1) & ", Schlechtester Wert: " & BewertungMax & ")"
            End If
            cmdReload.Enabled = ButtonEnabled.True
            cmdSave.Enabled = ButtonEnabled.True
        End If
    End Sub

End Class
