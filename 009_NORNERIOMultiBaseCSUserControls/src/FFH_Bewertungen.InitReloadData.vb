' Sets up the assessment user control once and refills its location, map and overall-assessment
' views from the currently selected survey area (Ort_UG) and sub-area (Ort_TF). InitControl needs
' _App to be set, runs only once because of _IsInit, assigns icons, configures both grids and the
' property grid, and ends with ContextMenu_Init and RefreshButtons. ReloadData is the full refresh
' path: location property grid, then map, then assessments, then overall assessment, then button
' states, after which it resets cursors and stores DataKey in _Last_DataKey. RefreshData_Ort
' disposes the cached _Ort_UG/_Ort_TF fields and rebuilds only the location grid and map.
' ReloadData_Gesamtbewertung and RefreshHeader both compare _GUID_Ort_Grid with GUID_Ort_TF to
' decide whether the view refers to the sub-area.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles

Partial Public Class FFH_Bewertungen
    Inherits System.Windows.Forms.UserControl

#Region "Deklarations"

'ApplicationKey for Global objects (e.g. Registry)

#End Region
#Region "Declarations"

    'Data Status


#End Region
#Region "Controls"
#End Region

#Region "Methods InitControl"
    ''' <summary>
    ''' Returns without doing anything while _App is Nothing, so it can be called again once the
    ''' application is set; _IsInit is set only at the very end, so a run that stops part way is
    ''' repeated on the next call.
    ''' </summary>
    Private Sub InitControl()
        If _App Is Nothing Then Exit Sub

        If _IsInit Then Exit Sub

        ' Turns on scrolling for panItems, so its content can be scrolled when it does not fit.
        panItems.AutoScroll = True

        'Bilder festlegen
        cmdReload.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.RELOAD_16x16)
        cmdSave.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Save)

        cmdAddBeobachtung.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.PLUS_16x16)
        cmdEdit.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EDIT_16x16)
        cmdAggregationBundesland.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Data)
        cmdCopy.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Copy)
        cmdZusatzinfos.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.INFO_16x16)
        cmdGesamtbewertungen.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Data)
        cmdParameterInfos.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Help)
        cmdShowPDF.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.PDF)
        cmdShowMap.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.MAP_16x16)
        cmdOtherData.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.GET_OTHER_OBS_16x16)

        'Fehlerbilder und unsichtbar
        cmdHasErrorsOrt.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Warning)

        'Fehlerbilder und unsichtbar
        cmdHasErrorsBewertungen.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Warning)

        cmdEmptyData.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete)

        ' Both error buttons start hidden and disabled; ReloadData_Ortsdaten later changes only
        ' the Visible state and tooltip of cmdHasErrorsOrt.
        cmdHasErrorsOrt.Visible = False
        cmdHasErrorsOrt.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False

        cmdHasErrorsBewertungen.Visible = False
        cmdHasErrorsBewertungen.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False

        GMapViewer.Dock = DockStyle.Fill
        ' The map viewer fills its container and receives the application object and cRegistryName
        ' before ReloadData_Map draws on it.
        Call GMapViewer.SetApplication(_App, cRegistryName)

        With PropertyGridEx
            .SelectionBackColor = _App.System.SelectionColor
            .SelectionTextColor = Color.Black
            .TextColor = Color.Black
        End With

        ' Single full-row selection with edit on enter; users cannot add, delete or reorder rows,
        ' and clipboard copy is off. Columns stay resizable here, unlike DataGrid_Gesamtbewertung.
        With DataGrid_Bewertungen
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .RowTemplate.Height = 26
            .RowTemplate.DefaultCellStyle.SelectionBackColor = _App.System.SelectionColor
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
        End With

        With DataGrid_Gesamtbewertung
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnEnter

            ' The overall-assessment grid has no scrollbars, and its column widths are fixed later
            ' in ReloadData_Gesamtbewertung.
            .ScrollBars = ScrollBars.None

            .RowTemplate.Height = 26
            .RowTemplate.DefaultCellStyle.SelectionBackColor = _App.System.SelectionColor
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
        End With


        ' Placeholder texts that are shown until a year, species or survey area has been chosen.
        HeaderGroup.ValuesPrimary.Heading = "Zusatzinformationen und Merkmale"
        Header.Text = "keine Auswahl für Jahr, Art oder Untersuchungsgebiet"

        cmdCopy.ToolTipTitle = "Bewertungsdaten aus einem anderen Jahr übernehmen"

        'Kontextmenü ints control
        Call ContextMenu_Init()

        'Enable-Status der Buttons initial setzen
        Call RefreshButtons()

        'Init erfolgreich durchlaufen
        _IsInit = True
    End Sub

#End Region

#Region "Methods Tools"

    ''' <summary>
    ''' Drops the cached location objects so that the next reads go through Ort_UG/Ort_TF again; the
    ''' assessment grids are not reloaded here.
    ''' </summary>
    Public Sub RefreshData_Ort()
        ' The ?. operator skips Dispose when the field is already Nothing, so a first call with no
        ' cached data does not throw.
        _Ort_UG?.Dispose()

        _Ort_UG = Nothing

        _Ort_TF?.Dispose()
        _Ort_TF = Nothing


        ' The location grid is rebuilt before the map, which then reads _Ort_TF/_Ort_UG.
        Call ReloadData_Ortsdaten()

        Call ReloadData_Map()
    End Sub

    Public Sub ReloadData()
        ' Shows the wait cursor for the whole reload; it is set back to Default at the end.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Daten erneut laden
        Call ReloadData_Ortsdaten()

        Call ReloadData_Map()

        ' Assessments are loaded before the overall assessment and before RefreshButtons, so the
        ' button states reflect the freshly loaded data.
        Call ReloadData_Bewertungen(True)

        Call ReloadData_Gesamtbewertung()

        'Enable-Status der Buttons aktualisieren
        Call RefreshButtons()

        'Texte aktualisieren
        SplitterOrt.SplitterDistance += 1
        SplitterOrt.Refresh()
        SplitterOrt.SplitterDistance -= 1
        SplitterOrt.Refresh()

        cmdCopy.Visible = True

        ' DataKey is recorded only after all reload steps have run, so _Last_DataKey describes the
        ' data that is now shown.
        _Last_DataKey = DataKey

        ' Clears the wait-cursor state on every location-related control, so none of them keeps
        ' showing a busy cursor after the reload.
        HeaderOrtsInfos.UseWaitCursor = False
        panOrtsdaten.UseWaitCursor = False
        SplitterOrt.UseWaitCursor = False
        SplitterOrt.Panel1.UseWaitCursor = False
        panOrtsInfos.UseWaitCursor = False
        PropertyGridEx.UseWaitCursor = False

        HeaderOrtsInfos.Cursor = Cursors.Default
        panOrtsdaten.Cursor = Cursors.Default
        SplitterOrt.Cursor = Cursors.Default
        SplitterOrt.Panel1.Cursor = Cursors.Default
        panOrtsInfos.Cursor = Cursors.Default
        PropertyGridEx.Cursor = Cursors.Default

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills PropertyGridEx with group A (survey area) and group B (sub-area) rows, and updates the
    ''' error indicator from the survey-area check.
    ''' </summary>
    Private Sub ReloadData_Ortsdaten()

        ' Starts empty, so the later test "Anzahl Fehler" finds no errors when Ort_UG is Nothing
        ' and the check is not run.
        Dim mudtFehler As New List(Of BaseClasses.clsFunctions.udtCheckFFHItems)
        Dim mstrBuilder As New StringBuilder
        Dim mstrWert As String = ""

        'Fehler-Status aktualisieren
        '---------------------------
        If Ort_UG Is Nothing Then
            cmdHasErrorsOrt.Visible = False
        Else
            ' CheckFFHOrt returns one entry per problem; the messages are joined into the tooltip
            ' title of the warning button.
            mudtFehler = _App.NetObjects.Functions.CheckFFHOrt(_App, Ort_UG.GUID_Ort)

            If mudtFehler.Count = 0 Then
                cmdHasErrorsOrt.Visible = False
            Else
                For Each mitem In mudtFehler
                    ' The separator goes only between entries, so for messages "X" and "Y" the
                    ' tooltip reads "X", a line break, then "Y", with no trailing newline.
                    If mstrBuilder.Length > 0 Then
                        mstrBuilder.Append(vbNewLine)
                    End If
                    mstrBuilder.Append(mitem.ErrorMessage)
                Next

                cmdHasErrorsOrt.Visible = True
                cmdHasErrorsOrt.ToolTipTitle = mstrBuilder.ToString
            End If
        End If

        'Grid mit Daten Ort laden
        '========================
        PropertyGridEx.Items.Clear()

        With PropertyGridEx
            .SuspendLayout()
            ' Layout is suspended while rows are added and resumed at the end of the method.
            .Font = _App.Optionen.ViewSettings.ListFont
        End With

        If Ort_UG IsNot Nothing Then

            With PropertyGridEx
                .Items.Add("Ortsbezeichnung", Ort_UG.Ortsbezeichnung, True, "A: Informationen zum Untersuchungsgebiet", "", True)
                .Items.Add("Synonyme", Ort_UG.Synonyme, True, "A: Informationen zum Untersuchungsgebiet", "", True)
                .Items.Add("Nummer", Ort_UG.Nummer, True, "A: Informationen zum Untersuchungsgebiet", "", True)

                ' MTB is nullable; when it has no value, an empty string is shown so the row is
                ' still present.
                If Ort_UG.MTB.HasValue Then
                    .Items.Add("MTB", Ort_UG.MTB, True, "A: Informationen zum Untersuchungsgebiet", "", True)
                Else
                    .Items.Add("MTB", "", True, "A: Informationen zum Untersuchungsgebiet", "", True)
                End If

                .Items.Add("Quadrant", Ort_UG.MTBQ_Text, True, "A: Informationen zum Untersuchungsgebiet", "", True)

                .Items.Add("Bemerkung", Ort_UG.Bemerkung, True, "A: Informationen zum Untersuchungsgebiet", "", True)

                ' The error count row appears only in group A and only when the check found at
                ' least one error.
                If mudtFehler.Count > 0 Then
                    .Items.Add("Anzahl Fehler", mudtFehler.Count, True, "A: Informationen zum Untersuchungsgebiet", "", True)
                End If

                .Items.Add("Lagebeschreibung", Ort_UG.Details.GetWertText(128).Trim, True, "A: Informationen zum Untersuchungsgebiet", "", True)

                ' A blank value of detail 87 is treated as "0". "0" gives an empty Erloschen
                ' value, "2" gives "Nein", "1" gives "Ja" with details, and any other value adds
                ' no Erloschen row.
                mstrWert = Ort_UG.Details.GetWert(87)
                If mstrWert.Trim = "" Then mstrWert = "0"

                Select Case mstrWert.Trim
                    Case "0"
                        .Items.Add("Erloschen", "", True, "A: Informationen zum Untersuchungsgebiet", "", True)

                    Case "2"
                        .Items.Add("Erloschen", "Nein", True, "A: Informationen zum Untersuchungsgebiet", "", True)

                    Case "1"
                        ' mstrBuilder still holds the joined error messages from above and must be
                        ' cleared, or those messages would end up in the Erloschen text.
                        mstrBuilder.Clear()

                        mstrWert = Ort_UG.Details.GetWertText(123).Trim
                        If mstrWert.Trim <> "" Then
                            mstrBuilder.Append(mstrWert)
                        End If

                        mstrWert = Ort_UG.Details.GetWertText(86).Trim
                        ' Detail 86 is appended only if IsDate accepts it. With text T in detail
                        ' 123 and a parsable date D in detail 86 the row reads "Ja (T; D)"; with
                        ' neither it reads just "Ja".
                        If IsDate(mstrWert) Then
                            If mstrBuilder.Length > 0 Then
                                mstrBuilder.Append("; ")
                            End If

                            mstrBuilder.Append(mstrWert)
                        End If

                        If mstrBuilder.Length > 0 Then
                            .Items.Add("Erloschen", "Ja (" & mstrBuilder.ToString & ")", True, "A: Informationen zum Untersuchungsgebiet", "", True)
                        Else
                            .Items.Add("Erloschen", "Ja", True, "A: Informationen zum Untersuchungsgebiet", "", True)
                        End If

                End Select

            End With

        End If

        ' The sub-area uses the same rules as group A under group B, but has no error count row.
        If Ort_TF IsNot Nothing Then

            With PropertyGridEx
                .Items.Add("Ortsbezeichnung", Ort_TF.Ortsbezeichnung, True, "B: Informationen zum Teilgebiet", "", True)
                .Items.Add("Synonyme", Ort_TF.Synonyme, True, "B: Informationen zum Teilgebiet", "", True)
                .Items.Add("Nummer", Ort_TF.Nummer, True, "B: Informationen zum Teilgebiet", "", True)

                If Ort_TF.MTB.HasValue Then
                    .Items.Add("MTB", Ort_TF.MTB, True, "B: Informationen zum Teilgebiet", "", True)
                Else
                    .Items.Add("MTB", "", True, "B: Informationen zum Teilgebiet", "", True)
                End If

                .Items.Add("Quadrant", Ort_TF.MTBQ_Text, True, "B: Informationen zum Teilgebiet", "", True)

                .Items.Add("Bemerkung", Ort_TF.Bemerkung, True, "B: Informationen zum Teilgebiet", "", True)

                .Items.Add("Lagebeschreibung", Ort_TF.Details.GetWertText(128).Trim, True, "B: Informationen zum Teilgebiet", "", True)

                mstrWert = Ort_TF.Details.GetWert(87)
                If mstrWert.Trim = "" Then mstrWert = "0"

                Select Case mstrWert.Trim
                    Case "0"
                        .Items.Add("Erloschen", "", True, "B: Informationen zum Teilgebiet", "", True)

                    Case "2"
                        .Items.Add("Erloschen", "Nein", True, "B: Informationen zum Teilgebiet", "", True)

                    Case "1"
                        ' The builder may still contain the survey area's Erloschen or error text,
                        ' so it is cleared before being reused for the sub-area.
                        mstrBuilder.Clear()

                        mstrWert = Ort_TF.Details.GetWertText(123).Trim
                        If mstrWert.Trim <> "" Then
                            mstrBuilder.Append(mstrWert)
                        End If

                        mstrWert = Ort_TF.Details.GetWertText(86).Trim
                        If IsDate(mstrWert) Then
                            If mstrBuilder.Length > 0 Then
                                mstrBuilder.Append("; ")
                            End If

                            mstrBuilder.Append(mstrWert)
                        End If

                        If mstrBuilder.Length > 0 Then
                            .Items.Add("Erloschen", "Ja (" & mstrBuilder.ToString & ")", True, "B: Informationen zum Teilgebiet", "", True)
                        Else
                            .Items.Add("Erloschen", "Ja", True, "B: Informationen zum Teilgebiet", "", True)
                        End If

                End Select

            End With

            ' The heading mentions the sub-area only when Ort_TF exists.
            HeaderOrtsInfos.Values.Heading = "Informationen zum Untersuchungsgebiet / Teilgebiet"
        Else
            HeaderOrtsInfos.Values.Heading = "Informationen zum Untersuchungsgebiet"
        End If

        With PropertyGridEx
            .ShowCustomProperties = True
            ' Places the property grid's splitter at 200 and then resumes the layout suspended
            ' above.
            Call .MoveSplitterTo(200)

            .ResumeLayout(True)

            .Refresh()
        End With

    End Sub

    ''' <summary>
    ''' Draws at most one location on the map: the sub-area's geometry if available, otherwise the
    ''' survey area's.
    ''' </summary>
    Private Sub ReloadData_Map()
        Dim mobjGeometry As NetTopologySuite.Geometries.Geometry = Nothing
        Dim mdblX As Double
        Dim mdblY As Double

        Dim mstrNameID As String = ""


        With GMapViewer
            .SuspendLayout()

            .ClearOverlays()
        End With


        ' The sub-area is used only when _Ort_TF exists and GUID_Ort_TF is not empty according to
        ' GUID_Empty.
        If _Ort_TF IsNot Nothing Then
            If Not GUID_Empty(GUID_Ort_TF) Then
                mstrNameID = _Ort_TF.GUID_Ort
                mobjGeometry = _Ort_TF.Geometry
                mdblX = _Ort_TF.xWGS84
                mdblY = _Ort_TF.yWGS84
            End If
        End If

        ' The survey area is also used when a sub-area exists but its Geometry is Nothing.
        If mobjGeometry Is Nothing Then
            If _Ort_UG IsNot Nothing Then
                If Not GUID_Empty(GUID_Ort_UG) Then
                    mstrNameID = _Ort_UG.GUID_Ort
                    mobjGeometry = _Ort_UG.Geometry
                    mdblX = _Ort_UG.xWGS84
                    mdblY = _Ort_UG.yWGS84
                End If
            End If
        End If


        ' Without any geometry no marker is added, but the map is still zoomed and refreshed after
        ' its overlays were cleared.
        If mobjGeometry IsNot Nothing Then
            Call GMapViewer.AddBeobachtung(mdblX, mdblY, mstrNameID, mobjGeometry)
        End If

        With GMapViewer
            'Karte zum aktuellen Datensatz zoomen
            .ZoomToGeometries()

            'Karte ohne Label aktualisieren
            .RefreshMap(False, False)

            .ResumeLayout(True)

            .Refresh()
        End With

    End Sub

    ''' <summary>
    ''' Loads the overall assessment for _GUID_Ort_Grid into DataGrid_Gesamtbewertung, or collapses
    ''' its panel when there is nothing to show.
    ''' </summary>
    Public Sub ReloadData_Gesamtbewertung()
        ' With no location selected the lower grid panel is collapsed and no data is loaded.
        If GUID_Ort.Trim = "" Then
            SplitterGrid.Panel2Collapsed = True
        Else
            ' When the grid's location is the sub-area itself, no overall assessment applies, so
            ' the panel is collapsed.
            If GUID_Equal(_GUID_Ort_Grid, GUID_Ort_TF) Then
                'Keine Gesamtbewertung nötig, wenn das Untersuchungsgebiet oder das TF keine Teilgebiete enthält
                SplitterGrid.Panel2Collapsed = True

            Else
                Dim mdbData As DataTable

                ' Without an application object or database connection the method returns before
                ' _IsLoadingGrid is set, and the grid keeps its previous content.
                If _App Is Nothing OrElse _App.Database.OLEDBConnection Is Nothing Then Return

                ' Flags the grid as loading while its data source is replaced, and is reset after
                ' the row styles are applied.
                _IsLoadingGrid = True

                ' The species, location, federal state and year are assigned before
                ' DataTableGesamtbewertungen is read.
                With FFHKBSItems
                    .ID_Art = _ID_Art
                    .GUID_Ort = _GUID_Ort_Grid
                    .Bundesland = _App.System.Bundesland
                    .Jahr = _Jahr
                End With

                mdbData = FFHKBSItems.DataTableGesamtbewertungen

                'DataGrid füllen
                With DataGrid_Gesamtbewertung
                    ' Every column named below must exist in the returned table; the name indexer
                    ' returns Nothing for an unknown column, and the property access then throws.
                    .DataSource = mdbData

                    'Spalten ausblenden
                    .Columns("ID_KBS").Visible = False

                    .Columns("A_Bedeutung").Visible = False
                    .Columns("B_Bedeutung").Visible = False
                    .Columns("C_Bedeutung").Visible = False

                    .Columns("A").Visible = False
                    .Columns("B").Visible = False
                    .Columns("C").Visible = False
                    .Columns("Kriterium_Info").Visible = False
                    .Columns("Bewertung_DB").Visible = False

                    .Columns("Bewertung_Grid").Visible = False

                    .Columns("Bewertung_Gutachterlich_DB").Visible = False

                    .Columns("Bewertung_Gutachterlich_Grid").Visible = False
                    .Columns("Gutachterlich_Begruendung_DB").Visible = False
                    .Columns("Gutachterlich_Begruendung_Grid").Visible = False
                    .Columns("GUID_Bewertung").Visible = False

                    .Columns("Bewertung_Text").HeaderText = "Bewertung"
                    .Columns("Bewertung_Gutachterlich_Text").HeaderText = "Gutachterlich"
                    .Columns("Img_Gutachterlich_Begruendung").HeaderText = ""
                    .Columns("Img_Status").HeaderText = ""

                    .Columns("Bewertung_Text").ToolTipText = "Automatische Bewertung"
                    .Columns("Bewertung_Gutachterlich_Text").ToolTipText = "Gutachterliche Bewertung"
                    .Columns("Img_Gutachterlich_Begruendung").ToolTipText = "Begründung für gutachterliche Bewertung"
                    .Columns("Img_Status").ToolTipText = "Status der Gesamtbewertung"

                    ' The two image columns are fixed at 40 and the two rating text columns at 90,
                    ' while Kriterium fills the remaining width.
                    .Columns("Img_Gutachterlich_Begruendung").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    .Columns("Img_Status").AutoSizeMode = DataGridViewAutoSizeColumnMode.None

                    .Columns("Bewertung_Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    .Columns("Bewertung_Gutachterlich_Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.None

                    .Columns("Kriterium").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    .Columns("Img_Gutachterlich_Begruendung").Width = 40

                    .Columns("Img_Status").Width = 40
                    .Columns("Bewertung_Text").Width = 90
                    .Columns("Bewertung_Gutachterlich_Text").Width = 90

                    'ColumnHeader nicht sortierbar
                    For Each intIndex As Integer In New Integer() {DataGrid_Gesamtbewertung.Columns("Bewertung_Text").Index, DataGrid_Gesamtbewertung.Columns("Bewertung_Gutachterlich_Text").Index,
                                 DataGrid_Gesamtbewertung.Columns("Kriterium").Index, DataGrid_Gesamtbewertung.Columns("Img_Gutachterlich_Begruendung").Index, DataGrid_Gesamtbewertung.Columns("Img_Status").Index}

                        .Columns(intIndex).SortMode = DataGridViewColumnSortMode.NotSortable
                    Next

                End With

                ' Row styles are applied after binding and column setup, and before the loading
                ' flag is cleared.
                Call RefreshRowStyle(True)

                _IsLoadingGrid = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the group heading from _Jahr and the reporting period, worded for the sub-area when
    ''' _GUID_Ort_Grid equals GUID_Ort_TF. If the start and end functions return S and E, the text
    ''' shows "S+1 bis E+1".
    ''' </summary>
    Private Sub RefreshHeader()
        If GUID_Equal(_GUID_Ort_Grid, GUID_Ort_TF) Then
            HeaderGroup.ValuesPrimary.Heading = "Zusatzinformationen für das Teilgebiet für das Jahr " & _Jahr &
                                                " (Berichtszeitraum: " & (Functions.GetFFHDataPeriodStartJahr(_Jahr) + 1) & " bis " &
                                                (Functions.GetFFHDataPeriodEndJahr(_Jahr) + 1) & ")"
        Else
            HeaderGroup.ValuesPrimary.Heading = "Zusatzinformationen und Merkmale für das Untersuchungsgebiet für das Jahr " & _Jahr &
                                                " (Berichtszeitraum: " & (Functions.GetFFHDataPeriodStartJahr(_Jahr) + 1) & " bis " &
                                                (Functions.GetFFHDataPeriodEndJahr(_Jahr) + 1) & ")"
        End If
    End Sub

#End Region

End Class
