' Builds and fills a control that shows location properties for a study area and an optional
' subarea, a map of one of them, and assessment grids. InitControl runs once and needs _App to be
' set first. ReloadData then refreshes, in order, the location property list, the map, the
' assessment rows, the overall assessment and the buttons. RefreshData_Ort disposes the cached
' location objects and redraws only the property list and the map. The methods share the fields
' _Ort_UG, _Ort_TF, _GUID_Ort_Grid, _ID_LRT, _Jahr and _IsLoadingGrid.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
Imports NetTopologySuite.Geometries

Partial Public Class FFHLRT_Bewertungen
    Inherits System.Windows.Forms.UserControl


#Region "Init"

    Private Sub InitControl()
        ' Both guards leave _IsInit unchanged, so a call made before _App is assigned does nothing
        ' and a later call can still initialise the control.
        If _App Is Nothing Then Exit Sub
        If _IsInit Then Exit Sub

        panItems.AutoScroll = True

        cmdReload.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ActualisierenDunkelblau16)
        cmdSave.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SpeichernDunkelblau16)
        cmdEdit.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Zahnrad16)
        cmdAggregationBundesland.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SummenfunktionGrau)
        cmdCopy.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.CopyDunkelblau)
        cmdZusatzinfos.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DetailsInfo16)
        cmdGesamtbewertungen.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.SummenfunktionGrau)
        cmdParameterInfos.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DetailsAuth16)
        cmdShowPDF.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.PDF)
        cmdShowMap.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ViewMapDklBlue16)
        cmdOtherData.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DetailsLink16)
        cmdHasErrorsOrt.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Frage)
        cmdHasErrorsBewertungen.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Frage)
        cmdEmptyData.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Papierkorb16)

        ' Both error buttons start hidden and disabled. ReloadData_Ortsdaten later sets only the
        ' Visible property of cmdHasErrorsOrt.
        cmdHasErrorsOrt.Visible = False
        cmdHasErrorsOrt.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        cmdHasErrorsBewertungen.Visible = False
        cmdHasErrorsBewertungen.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False

        ' The copy button stays hidden until the first ReloadData makes it visible.
        cmdCopy.Visible = False

        GMapViewer.Dock = DockStyle.Fill
        ' The map viewer gets the application object and the registry name before any overlay is
        ' added in ReloadData_Map.
        GMapViewer.SetApplication(_App, cRegistryName)

        With PropertyGridEx
            .SelectionBackColor = _App.System.SelectionColor
            .SelectionTextColor = Color.Black
            .TextColor = Color.Black
        End With

        ' In the assessment-row grid users may resize columns but cannot add, delete, reorder or
        ' copy rows. Single full-row selection with edit-on-enter lets a cell open for editing as
        ' soon as it is entered.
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

        ' The overall-assessment grid has no scrollbars and fixed column widths.
        ' ReloadData_Gesamtbewertung sets those widths when it binds the table.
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
            .ScrollBars = ScrollBars.None
            .RowTemplate.Height = 26
            .RowTemplate.DefaultCellStyle.SelectionBackColor = _App.System.SelectionColor
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
        End With
        ' The context menu and button states are set up only after both grids are configured.
        ContextMenu_Init()

        RefreshButtons()

        HeaderGroup.ValuesPrimary.Heading = "Zusatzinformationen und Merkmale"
        Header.Text = "keine Auswahl für LRT, Zeitraum oder Untersuchungsgebiet"
        cmdCopy.ToolTipTitle = "Bewertungsdaten aus einem anderen Berichtszeitraum übernehmen"


        ' The flag is set as the last step, so a run cut short by the early exits is repeated on
        ' the next call.
        _IsInit = True
    End Sub

    Public Sub ReloadData()
        ' The wait cursor covers the whole reload sequence below. The cursor is reset on the last
        ' line of this method.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ReloadData_Ortsdaten()
        ReloadData_Map()
        ReloadData_Bewertungen(True)
        ReloadData_Gesamtbewertung()

        RefreshButtons()

        ' The splitter is moved by one pixel and moved back, leaving its net position unchanged
        ' while making both panels redo their layout after the reload.
        SplitterOrt.SplitterDistance = SplitterOrt.SplitterDistance + 1
        SplitterOrt.Refresh()
        SplitterOrt.SplitterDistance = SplitterOrt.SplitterDistance - 1
        SplitterOrt.Refresh()

        cmdCopy.Visible = True
        ' Stores the key of the data that was just loaded in _Last_DataKey.
        _Last_DataKey = DataKey

        ' Wait cursors are cleared on the location panel and its children one by one, so none of
        ' them keeps showing the busy cursor after loading.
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
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub RefreshData_Ort()
        ' The null-conditional dispose makes this safe to call when either location was never
        ' loaded. Both fields are cleared before the two reloads below.
        _Ort_UG?.Dispose()
        _Ort_UG = Nothing

        _Ort_TF?.Dispose()
        _Ort_TF = Nothing

        ReloadData_Ortsdaten()
        ReloadData_Map()
    End Sub

    Private Sub ReloadData_Ortsdaten()
        ' ErrorList starts empty. When no study area is present, its count stays zero and no error
        ' row is added.
        Dim ErrorList As New List(Of udtCheckFFHItems)
        Dim SB As New StringBuilder

        If Ort_UG Is Nothing Then
            cmdHasErrorsOrt.Visible = False
        Else
            ErrorList = _App.NetObjects.Functions.CheckFFHOrt(_App, Ort_UG.GUID_Ort)

            If ErrorList.Count = 0 Then
                cmdHasErrorsOrt.Visible = False
            Else
                ' Error messages are joined with line breaks, with no break before the first one.
                ' For example, two errors "X" and "Y" give the tooltip title "X", a newline, "Y".
                For Each s In ErrorList
                    If SB.Length > 0 Then
                        SB.Append(vbNewLine)
                    End If
                    SB.Append(s.ErrorMessage)
                Next

                cmdHasErrorsOrt.Visible = True
                cmdHasErrorsOrt.ToolTipTitle = SB.ToString()
            End If
        End If

        Dim Info As String = ""
        ' The grid is emptied every time, so on each reload section A and section B are rebuilt
        ' from scratch.
        PropertyGridEx.Items.Clear()
        With PropertyGridEx
            .SuspendLayout()
            .Font = _App.Optionen.ViewSettings.ListFont
        End With

        If Ort_UG IsNot Nothing Then
            With PropertyGridEx
                .Items.Add("Ortsbezeichnung", Ort_UG.Ortsbezeichnung, True, "A: Informationen zum Untersuchungsgebiet", "", True)
                .Items.Add("Synonyme", Ort_UG.Synonyme, True, "A: Informationen zum Untersuchungsgebiet", "", True)
                .Items.Add("Nummer", Ort_UG.Nummer, True, "A: Informationen zum Untersuchungsgebiet", "", True)
                ' MTB is nullable. A missing value is shown as an empty string so the row always
                ' exists.
                If Ort_UG.MTB.HasValue Then
                    .Items.Add("MTB", Ort_UG.MTB, True, "A: Informationen zum Untersuchungsgebiet", "", True)
                Else
                    .Items.Add("MTB", "", True, "A: Informationen zum Untersuchungsgebiet", "", True)
                End If
                .Items.Add("Quadrant", Ort_UG.MTBQ_Text, True, "A: Informationen zum Untersuchungsgebiet", "", True)
                .Items.Add("Bemerkung", Ort_UG.Bemerkung, True, "A: Informationen zum Untersuchungsgebiet", "", True)
                If ErrorList.Count > 0 Then
                    .Items.Add("Anzahl Fehler", ErrorList.Count, True, "A: Informationen zum Untersuchungsgebiet", "", True)
                End If
                .Items.Add("Lagebeschreibung", Ort_UG.Details.GetWertText(clsEnums.eDetail.FFHBfN_Lagebeschreibung).Trim, True, "A: Informationen zum Untersuchungsgebiet", "", True)

                ' The stored code decides the "Erloschen" row: a blank is treated as "0" (empty
                ' row), "2" shows "Nein", and "1" shows "Ja" with details. Any other code adds no
                ' row at all.
                Info = Ort_UG.Details.GetWert(clsEnums.eDetail.FFHBfN_UF_Erloschen)
                If Info.Trim = "" Then Info = "0"
                Select Case Info.Trim
                    Case "0"
                        .Items.Add("Erloschen", "", True, "A: Informationen zum Untersuchungsgebiet", "", True)
                    Case "2"
                        .Items.Add("Erloschen", "Nein", True, "A: Informationen zum Untersuchungsgebiet", "", True)
                    Case "1"
                        ' SB still holds the joined error messages from above, so it is cleared
                        ' before the loss details are collected.
                        SB.Clear()
                        Info = Ort_UG.Details.GetWertText(clsEnums.eDetail.FFHBfN_UF_Verlustgrund).Trim
                        If Info.Trim <> "" Then
                            SB.Append(Info)
                        End If

                        ' The loss date is appended only if IsDate accepts it. With reason
                        ' "Überbauung" and an unparseable date, the value reads "Ja (Überbauung)".
                        ' With no usable reason or date, it is just "Ja".
                        Info = Ort_UG.Details.GetWertText(clsEnums.eDetail.FFHBfN_UF_Verlust_Zeitpunkt).Trim
                        If IsDate(Info) Then
                            If SB.Length > 0 Then
                                SB.Append("; ")
                            End If
                            SB.Append(Info)
                        End If

                        If SB.Length > 0 Then
                            .Items.Add("Erloschen", "Ja (" & SB.ToString & ")", True, "A: Informationen zum Untersuchungsgebiet", "", True)
                        Else
                            .Items.Add("Erloschen", "Ja", True, "A: Informationen zum Untersuchungsgebiet", "", True)
                        End If
                End Select
            End With
        End If


        ' The subarea section repeats the study-area rows under category B, but it has no
        ' error-count row.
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
                .Items.Add("Lagebeschreibung", Ort_TF.Details.GetWertText(clsEnums.eDetail.FFHBfN_Lagebeschreibung).Trim, True, "B: Informationen zum Teilgebiet", "", True)

                Info = Ort_TF.Details.GetWert(clsEnums.eDetail.FFHBfN_UF_Erloschen)
                If Info.Trim = "" Then Info = "0"
                Select Case Info.Trim
                    Case "0"
                        .Items.Add("Erloschen", "", True, "B: Informationen zum Teilgebiet", "", True)
                    Case "2"
                        .Items.Add("Erloschen", "Nein", True, "B: Informationen zum Teilgebiet", "", True)
                    Case "1"
                        SB.Clear()
                        Info = Ort_TF.Details.GetWertText(clsEnums.eDetail.FFHBfN_UF_Verlustgrund).Trim
                        If Info.Trim <> "" Then
                            SB.Append(Info)
                        End If

                        Info = Ort_TF.Details.GetWertText(clsEnums.eDetail.FFHBfN_UF_Verlust_Zeitpunkt).Trim
                        If IsDate(Info) Then
                            If SB.Length > 0 Then
                                SB.Append("; ")
                            End If
                            SB.Append(Info)
                        End If

                        If SB.Length > 0 Then
                            .Items.Add("Erloschen", "Ja (" & SB.ToString & ")", True, "B: Informationen zum Teilgebiet", "", True)
                        Else
                            .Items.Add("Erloschen", "Ja", True, "B: Informationen zum Teilgebiet", "", True)
                        End If
                End Select
            End With

            ' The group heading mentions the subarea only when one is loaded.
            HeaderOrtsInfos.Values.Heading = "Informationen zum Untersuchungsgebiet / Teilgebiet"
        Else
            HeaderOrtsInfos.Values.Heading = "Informationen zum Untersuchungsgebiet"
        End If

        With PropertyGridEx
            .ShowCustomProperties = True
            ' The label column is set to 200 pixels before layout resumes.
            .MoveSplitterTo(200)
            .ResumeLayout(True)
            .Refresh()
        End With
    End Sub

    Private Sub ReloadData_Map()
        ' At most one geometry is added to the map. The subarea geometry takes priority, and the
        ' study area is used only when no subarea geometry was taken.
        Dim geo As Geometry = Nothing
        Dim xWGS84 As Double
        Dim yWGS84 As Double
        Dim GUID_Ort As String = ""

        With GMapViewer
            .SuspendLayout()
            .ClearOverlays()
        End With

        ' This reads the backing fields _Ort_TF and _Ort_UG directly, but checks the GUID_Ort_TF
        ' and GUID_Ort_UG values for emptiness.
        If _Ort_TF IsNot Nothing Then
            If Not BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Ort_TF) Then
                GUID_Ort = _Ort_TF.GUID_Ort
                geo = _Ort_TF.Geometry
                xWGS84 = _Ort_TF.xWGS84
                yWGS84 = _Ort_TF.yWGS84
            End If
        End If

        ' The study area is the fallback both when no subarea exists and when the subarea has a
        ' Nothing geometry.
        If geo Is Nothing Then
            If _Ort_UG IsNot Nothing Then
                If Not BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Ort_UG) Then
                    GUID_Ort = _Ort_UG.GUID_Ort
                    geo = _Ort_UG.Geometry
                    xWGS84 = _Ort_UG.xWGS84
                    yWGS84 = _Ort_UG.yWGS84
                End If
            End If
        End If

        If geo IsNot Nothing Then
            GMapViewer.AddBeobachtung(xWGS84, yWGS84, GUID_Ort, geo)
        End If
        ' Zoom and refresh run even when nothing was added, after all overlays were cleared above.
        With GMapViewer
            .ZoomToGeometries()
            .RefreshMap(False, False)
            .ResumeLayout(True)
            .Refresh()
        End With

    End Sub

    Public Sub ReloadData_Gesamtbewertung()

        ' With no location GUID, the overall-assessment panel is collapsed. This method never sets
        ' Panel2Collapsed back to False.
        If GUID_Ort.Trim = "" Then
            SplitterGrid.Panel2Collapsed = True
            Exit Sub
        End If

        ' When the grid's location is the subarea itself, no overall assessment is shown.
        If BaseClasses.clsGlobalFunctions.GUID_Equal(_GUID_Ort_Grid, GUID_Ort_TF) Then
            SplitterGrid.Panel2Collapsed = True
            Exit Sub
        End If

        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Dim DB As DataTable

        ' _IsLoadingGrid stays True from the filter setup through binding and row styling, and is
        ' cleared only at the end.
        _IsLoadingGrid = True

        ' The filter properties (LRT id, location, federal state, year) are all set before
        ' DataTableGesamtbewertungen is read, so the table matches the current selection.
        With FFHKBSLRTItems
            .ID_LRT = _ID_LRT
            .GUID_Ort = _GUID_Ort_Grid
            .Bundesland = _App.System.Bundesland
            .Jahr = _Jahr
        End With

        DB = FFHKBSLRTItems.DataTableGesamtbewertungen
        With DataGrid_Gesamtbewertung
            .DataSource = DB
            ' The hidden columns hold raw values, such as the A/B/C criteria, their meanings and
            ' the database and grid copies of both assessments. Only their text and image forms
            ' are displayed.
            .Columns("ID_KBSLRT").Visible = False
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
            .Columns("Bewertung_Text").HeaderText = "Bewertung"
            .Columns("Bewertung_Gutachterlich_Text").HeaderText = "Gutachterlich"
            .Columns("Img_Gutachterlich_Begruendung").HeaderText = ""
            .Columns("Img_Status").HeaderText = ""
            .Columns("Bewertung_Text").ToolTipText = "Automatische Bewertung"
            .Columns("Bewertung_Gutachterlich_Text").ToolTipText = "Gutachterliche Bewertung"
            .Columns("Img_Gutachterlich_Begruendung").ToolTipText = "Begründung für gutachterliche Bewertung"
            .Columns("Img_Status").ToolTipText = "Status der Gesamtbewertung"

            .Columns("Img_Gutachterlich_Begruendung").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Img_Status").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Bewertung_Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Bewertung_Gutachterlich_Text").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            ' Kriterium takes whatever width is left after the four fixed columns, which together
            ' use 40+40+90+90 = 260 pixels.
            .Columns("Kriterium").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns("Img_Gutachterlich_Begruendung").Width = 40
            .Columns("Img_Status").Width = 40
            .Columns("Bewertung_Text").Width = 90
            .Columns("Bewertung_Gutachterlich_Text").Width = 90

            ' Sorting is turned off on every visible column.
            .Columns("Bewertung_Text").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Bewertung_Gutachterlich_Text").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Kriterium").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Img_Gutachterlich_Begruendung").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Img_Status").SortMode = DataGridViewColumnSortMode.NotSortable
        End With

        ' Row styles are applied after the columns are configured and before the loading flag is
        ' cleared.
        RefreshRowStyle(True)

        _IsLoadingGrid = False
    End Sub

    Private Sub RefreshHeader()
        ' The subarea wording is used when the grid shows the subarea, and the study-area wording
        ' otherwise.
        If BaseClasses.clsGlobalFunctions.GUID_Equal(_GUID_Ort_Grid, GUID_Ort_TF) Then
            ' Because + binds tighter than &, one is added to each returned year before it is
            ' joined into the text. Returns of S and E appear as "S+1 bis E+1".
            HeaderGroup.ValuesPrimary.Heading = "Zusatzinformationen für das Teilgebiet für den Berichtszeitraum " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(_Jahr) + 1 & " bis " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Jahr) + 1
        Else
            HeaderGroup.ValuesPrimary.Heading = "Zusatzinformationen und Merkmale für das Untersuchungsgebiet für den Berichtszeitraum " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(_Jahr) + 1 & " bis " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Jahr) + 1
        End If
    End Sub

#End Region

End Class
