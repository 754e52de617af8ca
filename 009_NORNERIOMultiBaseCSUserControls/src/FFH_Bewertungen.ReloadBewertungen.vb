' Loads rating rows for the chosen _Jahr, _ID_Art and _GUID_Ort into DataGrid_Bewertungen, lays
' out the grid's columns and runs a check whose messages feed the error button. The rows come from
' FFHKBSItems, after its properties are set from the current selection. RefreshButtons sets
' splitter panels, toggle states and enabled buttons from the Show flags, Ort_UG, CanStore and
' CanEdit. RefreshStatusBar counts rated features and writes their average and worst value into
' the secondary heading. ReloadData_Bewertungen records in _GUID_Ort_Grid which site the grid was
' filled for, and RefreshButtons reads that field, so a reload must come first for the panel
' layout to match the grid.
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Workspace
Imports ComponentFactory.Krypton.Navigator
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.Text
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class FFH_Bewertungen
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Only when RealodData is True is FFHKBSItems.ClearData called before its properties are
    ''' reassigned; otherwise the item object keeps whatever it already holds.
    ''' </summary>
    Public Sub ReloadData_Bewertungen(Optional ByVal RealodData As Boolean = False)

        Dim strError As String = ""
        Dim strErrorFlags As New StringBuilder


        ' Uses Or, so all three tests are evaluated. Any missing selection empties the grid and
        ' lets RefreshStatusBar report no rows, disabling reload and save. BewertungenLoaded is
        ' still raised so listeners are told, and _IsLoadingGrid is never set on this path.
        If _Jahr = 0 Or _ID_Art = 0 Or _GUID_Ort = "" Then
            With HeaderGroup
                .ValuesPrimary.Heading = "Zusatzinformationen und Merkmale"
            End With
            Header.Text = "keine Auswahl für Jahr, Art oder Untersuchungsgebiet"
            DataGrid_Bewertungen.DataSource = Nothing
            RefreshStatusBar()
            RaiseEvent BewertungenLoaded()
            Exit Sub
        End If

        ' Unlike the empty-selection path, these exits return silently, with no event and no
        ' change to the grid or cursor.
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If RealodData Then FFHKBSItems.ClearData()
        ' Stays True until after BewertungenLoaded is raised, so handlers of that event still see
        ' the grid as loading.
        _IsLoadingGrid = True


        With FFHKBSItems
            .ID_Art = ID_Art
            .Bundesland = _App.System.Bundesland
            .Jahr = Jahr
        End With

        ' When the selected site is GUID_Ort_TF, parameter rows depend on the FFHUseBewertungTGs
        ' add-in setting and UseZusatzInfoTG is on. Any other site always adds parameters and
        ' filters by GUID_Ort_UG. _GUID_Ort_Grid keeps the choice, and RefreshButtons collapses
        ' the total-rating panel when it equals GUID_Ort_TF.
        If GUID_Equal(GUID_Ort, GUID_Ort_TF) Then
            With FFHKBSItems
                .AddParameter = _App.Optionen.AddInSettings.FFHUseBewertungTGs
                .AddEmptyParameter = IsShowEmptyParameters
                .AddZusatzInfo = IsShowZusatzinfos
                .UseZusatzInfoTG = True
                .GUID_Ort = GUID_Ort_TF
                _GUID_Ort_Grid = GUID_Ort_TF
            End With
        Else
            With FFHKBSItems
                .AddParameter = True
                .AddZusatzInfo = IsShowZusatzinfos
                .AddEmptyParameter = IsShowEmptyParameters
                .UseZusatzInfoTG = False
                .GUID_Ort = GUID_Ort_UG
                _GUID_Ort_Grid = GUID_Ort_UG
            End With
        End If

        RefreshHeader()
        ' Replaces whatever RefreshHeader may have put into Header.Text, so this order matters.
        Header.Text = ArtData.DisplayText

        ' The grid binds straight to this table, so every column name used below must exist in it;
        ' a missing name makes Columns(name) return Nothing and the property access throws.
        Dim dtBewertung As DataTable = _FFHKBSItems.DataTable
        With DataGrid_Bewertungen
            .DataSource = dtBewertung
            ' These columns are hidden rather than removed because other code still reads their
            ' cells, for example RefreshStatusBar reads ID_DataType, Bewertung_Grid and
            ' Bewertung_Gutachterlich_Grid.
            .Columns("ID_KBS").Visible = False
            .Columns("ID_KBSGruppe").Visible = False
            .Columns("ID_Mapping").Visible = False
            .Columns("ID_DataType").Visible = False
            .Columns("ID_Projekt").Visible = False
            .Columns("ID_RequiredGroup").Visible = False
            .Columns("IDs_Required").Visible = False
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
            .Columns("Anzahl_Logs").Visible = False
            .Columns("Flag_Veraltet").Visible = False

            .Columns("Kriterium").HeaderText = "Zusatzinformation / Merkmal"
            .Columns("Bewertung_Text").HeaderText = "Bewertung"
            .Columns("Bewertung_Gutachterlich_Text").HeaderText = "Gutachterlich"
            .Columns("Wert_Grid").HeaderText = "Wert / Begründung"
            ' Image columns get an empty header; the tooltips set below say what each icon means.
            .Columns("Img_Bundesland").HeaderText = ""
            .Columns("Img_Gutachterlich_Begruendung").HeaderText = ""
            .Columns("Img_Bemerkung").HeaderText = ""
            .Columns("Img_Status").HeaderText = ""


            .Columns("Img_Gutachterlich_Begruendung").ToolTipText = "Begründung für gutachterliche Bewertung"
            .Columns("Img_Bemerkung").ToolTipText = "Bemerkung zum Merkmal"
            .Columns("Img_Status").ToolTipText = "Status des Merkmals"

            ' Image and rating columns keep fixed widths, while Wert_Grid and Kriterium share the
            ' rest of the width by FillWeight.
            .Columns("Img_Bundesland").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Img_Gutachterlich_Begruendung").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Img_Bemerkung").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Img_Status").AutoSizeMode = DataGridViewAutoSizeColumnMode.None

            .Columns("Bewertung_Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Bewertung_Gutachterlich_Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.None

            .Columns("Wert_Grid").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Kriterium").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns("Img_Bundesland").Width = 40
            .Columns("Img_Gutachterlich_Begruendung").Width = 40
            .Columns("Img_Bemerkung").Width = 40
            .Columns("Bewertung_Text").Width = 90
            .Columns("Bewertung_Gutachterlich_Text").Width = 90
            .Columns("Img_Status").Width = 40

            ' Weights come from the registry per application title and cRegistryName, with a
            ' default of 50. A stored 0 becomes 1 because DataGridViewColumn.FillWeight rejects
            ' zero. Stored values 0 and 50 give Wert_Grid 1 and Kriterium 50, so Kriterium takes
            ' about 50/51 of the fill width.
            Dim intFillWeight As Integer = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wert_Grid_FillWeight", 50)
            If intFillWeight = 0 Then intFillWeight = 1
            .Columns("Wert_Grid").FillWeight = intFillWeight
            intFillWeight = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Kriterium_FillWeight", 50)
            If intFillWeight = 0 Then intFillWeight = 1
            .Columns("Kriterium").FillWeight = intFillWeight

            ' All visible columns are made unsortable so the rows keep the order of the bound
            ' table.
            .Columns("Img_Bundesland").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Img_Gutachterlich_Begruendung").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Img_Bemerkung").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Img_Status").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Kriterium").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Bewertung_Text").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Bewertung_Gutachterlich_Text").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Wert_Grid").SortMode = DataGridViewColumnSortMode.NotSortable
        End With

        ' strError is reused here to hold the first non-blank GUID_Beobachter in row order; later
        ' rows never overwrite it. An empty table, or one with only blank values, leaves
        ' _GUID_Beobachter as an empty string.
        strError = ""
        For Each drData As DataRow In dtBewertung.Rows
            If strError.Trim = "" AndAlso NZ(drData.Item("GUID_Beobachter"), "").ToString.Trim <> "" Then
                strError = NZ(drData.Item("GUID_Beobachter"), "").ToString.Trim
            End If
        Next

        _GUID_Beobachter = strError


        RefreshRowStyle(False)
        ' The check is given GUID_Ort, not _GUID_Ort_Grid, together with ID_Art, Jahr and the
        ' system Bundesland. An empty result hides the error button.
        Dim lstCheckErrors As List(Of NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCheckFFHItems) = Application.NetObjects.Functions.CheckFFHMerkmale(Application, ID_Art, GUID_Ort, Jahr, _App.System.Bundesland)
        If lstCheckErrors.Count = 0 Then
            cmdHasErrorsBewertungen.Visible = False
        Else
            For Each udt As NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCheckFFHItems In lstCheckErrors
                ' Entries are joined with "|" and the separator is then replaced per target. "K1:
                ' e1|K2: e2" becomes two lines in ToolTipTitle and two blocks separated by a blank
                ' line in Tag.
                If strErrorFlags.Length > 0 Then strErrorFlags.Append("|")
                strErrorFlags.Append(udt.Kriterium & ": " & udt.ErrorMessage)
            Next

            cmdHasErrorsBewertungen.Visible = True
            cmdHasErrorsBewertungen.ToolTipTitle = strErrorFlags.ToString.Replace("|", vbCrLf)
            cmdHasErrorsBewertungen.Tag = strErrorFlags.ToString.Replace("|", vbCrLf & vbCrLf)
        End If

        ' The event fires before _IsLoadingGrid is cleared and before the cursor is restored.
        RaiseEvent BewertungenLoaded()
        _IsLoadingGrid = False

        Windows.Forms.Cursor.Current = Cursors.Default


    End Sub

    ''' <summary>
    ''' Every button state is rebuilt from the current flags each call, so it can be called
    ''' repeatedly after any flag changes.
    ''' </summary>
    Public Sub RefreshButtons()

        If IsShowOrtsdaten = True Then
            SplitterMain.Panel1Collapsed = False
        Else
            SplitterMain.Panel1Collapsed = True
        End If

        ' The lower grid panel is shown only when IsShowGesamtbewertungen is set, GUID_Ort is not
        ' blank, and the grid was not last filled for GUID_Ort_TF.
        If IsShowGesamtbewertungen = True Then
            cmdGesamtbewertungen.Checked = ButtonCheckState.Checked

            Dim blnCollapsePart As Boolean = False
            If GUID_Ort.Trim = "" Then blnCollapsePart = True

            If GUID_Equal(_GUID_Ort_Grid, GUID_Ort_TF) Then blnCollapsePart = True

            SplitterGrid.Panel2Collapsed = blnCollapsePart
        Else
            cmdGesamtbewertungen.Checked = ButtonCheckState.Unchecked
            SplitterGrid.Panel2Collapsed = True
        End If

        If IsShowZusatzinfos = True Then
            cmdZusatzinfos.Checked = ButtonCheckState.Checked
        Else
            cmdZusatzinfos.Checked = ButtonCheckState.Unchecked
        End If

        If IsShowEmptyParameters = True Then
            cmdEmptyData.Checked = ButtonCheckState.Checked
        Else
            cmdEmptyData.Checked = ButtonCheckState.Unchecked
        End If

        ' Leaves about 155 pixels, less the splitter width, for the lower panel; a height of 600
        ' gives a SplitterDistance of 445. Row styles are refreshed with True only when that panel
        ' is visible.
        If SplitterGrid.Panel2Collapsed = False Then
            SplitterGrid.SplitterDistance = SplitterGrid.Height - 100 - 55
            RefreshRowStyle(True)
        End If

        If IsShowParameterInfos = True Then
            cmdParameterInfos.Checked = ButtonCheckState.Checked
            InfoBar.Visible = True
        Else
            cmdParameterInfos.Checked = ButtonCheckState.Unchecked
            InfoBar.Visible = False
        End If

        ' All action buttons are disabled first and then re-enabled by condition. Map, PDF and
        ' other data need only Ort_UG; edit, add, reload, save and copy also need CanStore.
        cmdShowMap.Enabled = ButtonEnabled.False
        cmdEdit.Enabled = ButtonEnabled.False
        cmdAddBeobachtung.Enabled = ButtonEnabled.False
        cmdShowPDF.Enabled = ButtonEnabled.False

        cmdReload.Enabled = ButtonEnabled.False
        cmdSave.Enabled = ButtonEnabled.False

        cmdCopy.Enabled = ButtonEnabled.False
        cmdOtherData.Enabled = ButtonEnabled.False

        If Not Ort_UG Is Nothing Then
            cmdShowMap.Enabled = ButtonEnabled.True
            cmdShowPDF.Enabled = ButtonEnabled.True
            cmdOtherData.Enabled = ButtonEnabled.True

            If CanStore = True Then
                cmdEdit.Enabled = ButtonEnabled.True
                cmdAddBeobachtung.Enabled = ButtonEnabled.True
                cmdReload.Enabled = ButtonEnabled.True
                cmdSave.Enabled = ButtonEnabled.True
                cmdCopy.Enabled = ButtonEnabled.True
            End If
        End If

        ' Editability follows CanEdit alone, independent of CanStore.
        DataGrid_Bewertungen.ReadOnly = Not CanEdit
        DataGrid_Gesamtbewertung.ReadOnly = Not CanEdit

        ' The toggle buttons are hidden, but their Checked states set above are still kept.
        cmdEmptyData.Visible = False
        cmdGesamtbewertungen.Visible = False
        cmdParameterInfos.Visible = False
        cmdZusatzinfos.Visible = False

    End Sub

    ''' <summary>
    ''' A rating of 0 or less counts as unrated. For each counted row, the expert rating wins when
    ''' it is at least 1; otherwise the grid rating is used.
    ''' </summary>
    Public Sub RefreshStatusBar()

        Dim intBewertung_Aktuell As Integer
        Dim intCountMerkmale As Integer = 0
        Dim intCountBewertungen As Integer = 0
        Dim intBewertungsSumme As Integer = 0
        Dim MaxBewertung As Integer = 0
        Dim MinBewertung As Integer = 0

        ' With no rows this disables reload and save, and with rows it enables them further down,
        ' in both cases regardless of CanStore or Ort_UG.
        If DataGrid_Bewertungen.Rows.Count = 0 Then
            HeaderGroup.ValuesSecondary.Heading = "keine Merkmale, keine Bewertungen"
            cmdReload.Enabled = ButtonEnabled.False
            cmdSave.Enabled = ButtonEnabled.False
        Else

            For Each dgRow As DataGridViewRow In DataGrid_Bewertungen.Rows
                ' A null data type becomes 0 and falls into Case Else, so it counts as a feature.
                ' Types 6 through 17 are skipped entirely and count neither as features nor as
                ' ratings.
                Select Case CType(NZ(dgRow.Cells("ID_DataType").Value, 0), BaseClasses.clsEnums.eFFHDataType)
                    Case 6 To 17

                    Case Else
                        intCountMerkmale += 1
                        intBewertung_Aktuell = CInt(NZ(dgRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0))
                        If intBewertung_Aktuell < 1 Then intBewertung_Aktuell = CInt(NZ(dgRow.Cells("Bewertung_Grid").Value, 0))
                        If intBewertung_Aktuell > 0 Then
                            intCountBewertungen += 1
                            intBewertungsSumme += intBewertung_Aktuell
                            If intBewertung_Aktuell > MaxBewertung Then MaxBewertung = intBewertung_Aktuell
                            If intBewertung_Aktuell < MinBewertung Or MinBewertung = 0 Then MinBewertung = intBewertung_Aktuell
                        End If
                End Select
            Next

            Dim intMomentanDurchschnitt As Double
            ' The average stays 0 when nothing is rated, but that case takes the "keine
            ' Bewertungen" branch below, so it is never shown.
            If intCountBewertungen > 0 Then intMomentanDurchschnitt = CDbl(intBewertungsSumme) / CDbl(intCountBewertungen)

            If intCountBewertungen = 0 Then
                HeaderGroup.ValuesSecondary.Heading = intCountMerkmale & " Merkmale, keine Bewertungen"
            Else
                If intCountBewertungen = 1 Then
                    ' The highest number is reported as the worst value. Ratings 2 and 3 give an
                    ' average of 2.5 and a worst value of 3. Math.Round uses banker's rounding,
                    ' and the number is formatted in the current culture.
                    HeaderGroup.ValuesSecondary.Heading = intCountMerkmale & " Merkmale, 1 Bewertung (Durchschnitt: " & Math.Round(intMomentanDurchschnitt, 1) & ", Schlechtester Wert: " & MaxBewertung & ")"
                Else
                    HeaderGroup.ValuesSecondary.Heading = intCountMerkmale & " Merkmale, " & intCountBewertungen & " Bewertungen (Durchschnitt: " & Math.Round(intMomentanDurchschnitt, 1) & ", Schlechtester Wert: " & MaxBewertung & ")"
                End If
            End If

            cmdReload.Enabled = ButtonEnabled.True
            cmdSave.Enabled = ButtonEnabled.True
        End If


    End Sub

End Class
