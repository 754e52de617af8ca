' Builds and refreshes a DevExpress user control that shows an FFH habitat-type assessment:
' location details, a map and two grids (the single assessments and an overall assessment).
' InitControl runs once when an application object is available, configures both grids and calls
' ContextMenu_Init, whose menu entries all route to Menu_Clicked. ReloadData then rebuilds
' everything in a fixed order: location panel, map, assessment list, overall assessment, buttons.
' The methods share cached state: the UG and TF location objects, _GUID_Ort_Grid, _Jahr and
' _ID_LRT as filters, _Ortsfehler for the last check result and _IsLoadingGrid while the overall
' grid is filled. RefreshData_Ort discards the cached locations and redraws only the location
' panel and the map.
Imports NORNERIO.Standard
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraTreeList
Imports DevEx = NORNERIO.Standard.Controls.DevEx
Imports MultiBase = NORNERIO.MultiBaseCS
Imports SDGlobalFunctions = NORNERIO.Standard.Components.clsGlobalFunctions


Namespace DevEx
Partial Public Class FFHLRT_Bewertungen
    Inherits Standard.Controls.DevEx.ctlBase

    '===========================================================================
    '= Klasse für FFHLRT-Bewertung
    '===========================================================================

#Region "Deklarationen"

#End Region

#Region "Kontext-Menü"
    ''' <summary>
    ''' Kontextmenüs anlegen
    ''' </summary>
    Private Sub ContextMenu_Init()
        ' Four menus are built: the map and edit menus are attached to the control itself, the two
        ' list menus to their grids. Each entry passes its own cCMenu_ constant as ID, and
        ' Menu_Clicked tells the entries apart by that ID.
        _ContextMenu_Map = _MenuHelferMap.MenueAnlegen(Me)
        _ContextMenu_Map = _MenuHelferMap.MenueAnlegen(Me)

        ' The map and edit menus pass Nothing as image, so their entries show no icons.
        _MenuHelferMap.EintragAnlegen(_ContextMenu_Map, cCMenu_Map_UG, "Untersuchungsgebiet anzeigen", Nothing, "Untersuchungsgebiet anzeigen", AddressOf Menu_Clicked)
        _MenuHelferMap.EintragAnlegen(_ContextMenu_Map, cCMenu_Map_TG, "Teilgebiet anzeigen", Nothing, "Teilgebiet anzeigen", AddressOf Menu_Clicked)

        '-------------------------------------------------------------------------------------------------
        _ContextMenu_Edit = _MenuHelferEdit.MenueAnlegen(Me)
        _ContextMenu_Edit = _MenuHelferEdit.MenueAnlegen(Me)

        _MenuHelferEdit.EintragAnlegen(_ContextMenu_Edit, cCMenu_Edit_UG, "Untersuchungsgebiet bearbeiten", Nothing, "Untersuchungsgebiet bearbeiten", AddressOf Menu_Clicked)
        _MenuHelferEdit.EintragAnlegen(_ContextMenu_Edit, cCMenu_Edit_TG, "Teilgebiet bearbeiten", Nothing, "Teilgebiet bearbeiten", AddressOf Menu_Clicked)

        '-------------------------------------------------------------------------------------------------
        _ContextMenu_List = _MenuHelferList.MenueAnlegen(DataGrid_Bewertungen)
        _ContextMenu_List = _MenuHelferList.MenueAnlegen(DataGrid_Bewertungen)
        ' List entries take their icons from the application's resource files; the two info
        ' entries ("anzeigen") pass Nothing and stay without an icon.
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Edit_Arten, "Arten bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.MultiBaseCS), "Arten bearbeiten", AddressOf Menu_Clicked)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Edit_Group, "Gruppenbeobachtung bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.AddMore), "Gruppenbeobachtung bearbeiten", AddressOf Menu_Clicked)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Edit_Gutachterlich_Begruendung, "Begründung bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Document_Plain_Edit), "Begründung für gutachterliche Bewertung bearbeiten", AddressOf Menu_Clicked)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Edit_Bemerkung, "Bemerkung bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.PinBoard), "Bemerkung bearbeiten", AddressOf Menu_Clicked)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Show_ParameterInfos, "Merkmalsinformationen anzeigen", Nothing, "Merkmalsinformationen anzeigen", AddressOf Menu_Clicked)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Show_ParameterBewertungsInfo, "Bewertungsinformationen anzeigen", Nothing, "Bewertungsinformationen anzeigen", AddressOf Menu_Clicked)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Show_Logs, "Änderungsprotokoll für das Merkmal anzeigen", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Note), "Änderungsprotokoll für das Merkmal anzeigen", AddressOf Menu_Clicked)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cCMenu_List_Delete_Bewertung, "Daten zum Merkmal löschen", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Delete), "Daten zum Merkmal löschen", AddressOf Menu_Clicked)

        ' ContextMenuDev is assigned only after all entries exist, so the grid gets the finished
        ' menu.
        DataGrid_Bewertungen.ContextMenuDev = _ContextMenu_List

        ' The overall-assessment grid has a separate menu with one entry, editing the
        ' justification of the expert assessment, also handled by Menu_Clicked.
        _ContextMenu_List_Gesamtbewertung = _MenuHelferList_Gesamtbewertung.MenueAnlegen(DataGrid_Gesamtbewertung)
        _ContextMenu_List_Gesamtbewertung = _MenuHelferList_Gesamtbewertung.MenueAnlegen(DataGrid_Gesamtbewertung)
        _MenuHelferList_Gesamtbewertung.EintragAnlegen(_ContextMenu_List_Gesamtbewertung, cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung, "Begründung bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Document_Plain_Edit), "Begründung für gutachterliche Bewertung bearbeiten", AddressOf Menu_Clicked)

        DataGrid_Gesamtbewertung.ContextMenuDev = _ContextMenu_List_Gesamtbewertung

    End Sub

#Region "Kontextmenü: Konstanten Menü-ID"

#End Region
#End Region

#Region "Initialisierung"
    ''' <summary>
    ''' Initialisierung aufgrund vorhandener Daten (Application)
    ''' </summary>
    Private Sub InitControl()
        ' Returns without work until an application object is set. _IsInit is set only on the last
        ' line, so later calls are skipped after one complete run.
        If _App Is Nothing Then Return
        If _IsInit Then Return

        SetzeKopfsymbole()

        ' Both error buttons start hidden; ReloadData_Ortsdaten shows cmdHasErrorsOrt when the
        ' location check reports errors.
        cmdHasErrorsOrt.Visible = False
        cmdHasErrorsOrt.Enabled = True
        cmdHasErrorsBewertungen.Visible = False
        cmdHasErrorsBewertungen.Enabled = True

        ' cmdCopy stays hidden until ReloadData has run, which makes it visible.
        cmdCopy.Visible = False


        MapViewer.Dock = DockStyle.Fill
        ' The map gets the application and cRegistryName here, before any reload adds overlays.
        MapViewer.SetApplication(_App, cRegistryName)

        'Grid initialisieren
        With PropertyGridEx
        End With

        'Grid initialisieren
        With DataGrid_Bewertungen
            ' Users can't move, resize or filter columns or resize rows; only one row can be
            ' selected, but cells stay editable.
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .AllowUserFilterColumns = False

            .ShowRowHeaders = False
            .MultiSelect = False
            .IsCanEditCell = True

            .BildlaufWaagerecht = Standard.Controls.DevEx.GridEx.eBildlauf.Aus
            .RahmenSichtbar = False

            ' Row size, font and selection colour are read from the application's options once,
            ' here; later option changes don't reach these grids through this method.
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .SelectionBackColor = _App.System.SelectionColor
        End With

        'Grid initialisieren
        With DataGrid_Gesamtbewertung
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .AllowUserFilterColumns = False

            .ShowRowHeaders = False
            .MultiSelect = False
            .IsCanEditCell = True

            ' Unlike the assessment list, this grid has both scrollbars off;
            ' ReloadData_Gesamtbewertung calls HoeheGesamtbewertungAnpassen after each load.
            .BildlaufSenkrecht = Standard.Controls.DevEx.GridEx.eBildlauf.Aus
            .BildlaufWaagerecht = Standard.Controls.DevEx.GridEx.eBildlauf.Aus
            .RahmenSichtbar = False

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .SelectionBackColor = _App.System.SelectionColor
        End With

        ' Menus are created after both grids are configured, and RefreshButtons runs before any
        ' data is loaded.
        ContextMenu_Init()
        RefreshButtons()

        ' Placeholder texts shown until data arrives; RefreshHeader later replaces
        ' BewertungenTitel with the period-specific wording.
        BewertungenTitel = "Zusatzinformationen und Merkmale"
        grpBewertungen.Text = "keine Auswahl für LRT, Zeitraum oder Untersuchungsgebiet"

        cmdCopy.ToolTip = "Bewertungsdaten aus einem anderen Berichtszeitraum übernehmen"

        _IsInit = True
    End Sub
#End Region

#Region "Daten laden"
    ''' <summary>
    ''' neu laden
    ''' </summary>
    Public Sub ReloadData()

        ' Global wait cursor for the whole reload; it is set back to default at the end of this
        ' method.
        Cursor.Current = Cursors.WaitCursor

        ' Location panel and map come first, then the assessment list (called with True), the
        ' overall assessment and finally the buttons, so the buttons reflect the freshly loaded
        ' grids.
        ReloadData_Ortsdaten()
        ReloadData_Map()

        ReloadData_Bewertungen(True)
        ReloadData_Gesamtbewertung()
        RefreshButtons()

        'Sash hin- und herbewegen
        SplitterOrt.SplitterPosition += 1
        ' Moving the splitter one step and back with a repaint after each leaves its position
        ' unchanged but redraws both panels with the new content.
        SplitterOrt.Refresh()
        SplitterOrt.SplitterPosition -= 1
        SplitterOrt.Refresh()

        ' _Last_DataKey records which DataKey the shown data belongs to.
        cmdCopy.Visible = True
        _Last_DataKey = DataKey
        ' Wait-cursor flags and cursors of the location panels and the property grid are reset,
        ' followed by the global cursor.
        grpOrtsInfos.UseWaitCursor = False
        SplitterOrt.UseWaitCursor = False
        SplitterOrt.UseWaitCursor = False
        SplitterOrt.Panel1.UseWaitCursor = False
        grpOrtsInfos.UseWaitCursor = False
        PropertyGridEx.UseWaitCursor = False

        grpOrtsInfos.Cursor = Cursors.Default
        SplitterOrt.Cursor = Cursors.Default
        SplitterOrt.Cursor = Cursors.Default
        SplitterOrt.Panel1.Cursor = Cursors.Default
        grpOrtsInfos.Cursor = Cursors.Default
        PropertyGridEx.Cursor = Cursors.Default
        Cursor.Current = Cursors.Default

    End Sub

    Public Sub RefreshData_Ort()
        ' The null-conditional calls skip fields that are already Nothing. Only location panel and
        ' map are rebuilt; the assessment grids keep their data.
        _Ort_UG?.Dispose()
        _Ort_UG = Nothing
        _Ort_TF?.Dispose()
        _Ort_TF = Nothing

        ReloadData_Ortsdaten()
        ReloadData_Map()
    End Sub

    ''' <summary>
    ''' Ortsdaten neu laden
    ''' </summary>
    Private Sub ReloadData_Ortsdaten()
        ' ErrorList starts empty, so the later Count checks also hold when there is no UG and the
        ' check never runs.
        Dim ErrorList As New List(Of MultiBase.BaseClasses.clsFunctions.udtCheckFFHItems)
        Dim ErrorBuilder As New Text.StringBuilder
        Dim Wert As String = ""

        ' Reset on every call, so _Ortsfehler holds only the messages of the current UG, or an
        ' empty string if there is none or it has no errors.
        _Ortsfehler = ""
        If Ort_UG Is Nothing Then
            cmdHasErrorsOrt.Visible = False
        Else
            ' Only the UG is checked; no check runs for the TF.
            ErrorList = _App.NetObjects.Functions.CheckFFHOrt(_App, Ort_UG.GUID_Ort)
            If ErrorList.Count = 0 Then
                cmdHasErrorsOrt.Visible = False
            Else
                For Each Error_i As MultiBase.BaseClasses.clsFunctions.udtCheckFFHItems In ErrorList
                    ' Messages are joined by line breaks without a leading one: errors "A" and "B"
                    ' give "A", newline, "B", used both as tooltip and as _Ortsfehler.
                    If ErrorBuilder.Length > 0 Then ErrorBuilder.Append(vbNewLine)
                    ErrorBuilder.Append(Error_i.ErrorMessage)
                Next
                cmdHasErrorsOrt.Visible = True
                cmdHasErrorsOrt.ToolTip = ErrorBuilder.ToString
                _Ortsfehler = ErrorBuilder.ToString
            End If
        End If

        ' Rows are removed and layout suspended before rows are added; layout resumes at the end
        ' of the method.
        PropertyGridEx.ClearRows()
        With PropertyGridEx
            .SuspendLayout()
            .Font = _App.Optionen.ViewSettings.ListFont
        End With
        If Ort_UG IsNot Nothing Then
            With PropertyGridEx
                ' UG rows use the category "Informationen zum Untersuchungsgebiet" and TF rows the
                ' Teilgebiet category, so the grid shows two groups when both exist.
                .AddRow("Ortsbezeichnung", Ort_UG.Ortsbezeichnung, True, "Informationen zum Untersuchungsgebiet", "", True)
                .AddRow("Synonyme", Ort_UG.Synonyme, True, "Informationen zum Untersuchungsgebiet", "", True)
                .AddRow("Nummer", Ort_UG.Nummer, True, "Informationen zum Untersuchungsgebiet", "", True)
                ' A missing MTB still gets a row, with an empty value.
                If Ort_UG.MTB IsNot Nothing Then
                    .AddRow("MTB", Ort_UG.MTB, True, "Informationen zum Untersuchungsgebiet", "", True)
                Else
                    .AddRow("MTB", "", True, "Informationen zum Untersuchungsgebiet", "", True)
                End If
                .AddRow("Quadrant", Ort_UG.MTBQ_Text, True, "Informationen zum Untersuchungsgebiet", "", True)
                .AddRow("Bemerkung", Ort_UG.Bemerkung, True, "Informationen zum Untersuchungsgebiet", "", True)

                ' The error-count row appears only when the check returned errors.
                If ErrorList.Count > 0 Then .AddRow("Anzahl Fehler", ErrorList.Count, True, "Informationen zum Untersuchungsgebiet", "", True)

                .AddRow("Lagebeschreibung", Ort_UG.Details.GetWertText(128).Trim, True, "Informationen zum Untersuchungsgebiet", "", True)

                ' The detail value read with key 87 drives the "Erloschen" row: blank counts as
                ' "0" and gives an empty cell, "2" gives "Nein", "1" gives "Ja" with details; any
                ' other value adds no row.
                Wert = Ort_UG.Details.GetWert(87)
                If Wert.Trim = "" Then Wert = "0"
                Select Case Wert.Trim
                    Case "0"
                        .AddRow("Erloschen", "", True, "Informationen zum Untersuchungsgebiet", "", True)
                    Case "2"
                        .AddRow("Erloschen", "Nein", True, "Informationen zum Untersuchungsgebiet", "", True)
                    Case "1"
                        ' ErrorBuilder is reused as scratch space; its error text has already been
                        ' copied to the tooltip and _Ortsfehler. The text of key 123 comes first,
                        ' then key 86 only if IsDate accepts it, joined by "; ": text "X" and a
                        ' valid date D give "Ja (X; D)", only D gives "Ja (D)", neither gives
                        ' "Ja".
                        ErrorBuilder.Clear()
                        Wert = Ort_UG.Details.GetWertText(123).Trim
                        If Wert.Trim <> "" Then ErrorBuilder.Append(Wert)
                        Wert = Ort_UG.Details.GetWertText(86).Trim
                        If IsDate(Wert) Then
                            If ErrorBuilder.Length > 0 Then ErrorBuilder.Append("; ")
                            ErrorBuilder.Append(Wert)
                        End If

                        If ErrorBuilder.Length > 0 Then
                            .AddRow("Erloschen", "Ja (" & ErrorBuilder.ToString & ")", True, "Informationen zum Untersuchungsgebiet", "", True)
                        Else
                            .AddRow("Erloschen", "Ja", True, "Informationen zum Untersuchungsgebiet", "", True)
                        End If
                End Select

            End With
        End If

        ' The TF gets the same rows as the UG apart from the error count.
        If Ort_TF IsNot Nothing Then
            With PropertyGridEx
                .AddRow("Ortsbezeichnung", Ort_TF.Ortsbezeichnung, True, "Informationen zum Teilgebiet", "", True)
                .AddRow("Synonyme", Ort_TF.Synonyme, True, "Informationen zum Teilgebiet", "", True)
                .AddRow("Nummer", Ort_TF.Nummer, True, "Informationen zum Teilgebiet", "", True)
                If Ort_TF.MTB IsNot Nothing Then
                    .AddRow("MTB", Ort_TF.MTB, True, "Informationen zum Teilgebiet", "", True)
                Else
                    .AddRow("MTB", "", True, "Informationen zum Teilgebiet", "", True)
                End If
                .AddRow("Quadrant", Ort_TF.MTBQ_Text, True, "Informationen zum Teilgebiet", "", True)
                .AddRow("Bemerkung", Ort_TF.Bemerkung, True, "Informationen zum Teilgebiet", "", True)
                .AddRow("Lagebeschreibung", Ort_TF.Details.GetWertText(128).Trim, True, "Informationen zum Teilgebiet", "", True)

                Wert = Ort_TF.Details.GetWert(87)
                If Wert.Trim = "" Then Wert = "0"
                Select Case Wert.Trim
                    Case "0"
                        .AddRow("Erloschen", "", True, "Informationen zum Teilgebiet", "", True)
                    Case "2"
                        .AddRow("Erloschen", "Nein", True, "Informationen zum Teilgebiet", "", True)
                    Case "1"
                        ErrorBuilder.Clear()
                        Wert = Ort_TF.Details.GetWertText(123).Trim
                        If Wert.Trim <> "" Then ErrorBuilder.Append(Wert)
                        Wert = Ort_TF.Details.GetWertText(86).Trim
                        If IsDate(Wert) Then
                            If ErrorBuilder.Length > 0 Then ErrorBuilder.Append("; ")
                            ErrorBuilder.Append(Wert)
                        End If

                        If ErrorBuilder.Length > 0 Then
                            .AddRow("Erloschen", "Ja (" & ErrorBuilder.ToString & ")", True, "Informationen zum Teilgebiet", "", True)
                        Else
                            .AddRow("Erloschen", "Ja", True, "Informationen zum Teilgebiet", "", True)
                        End If
                End Select
            End With
            ' The group caption mentions the Teilgebiet only when a TF is present.
            grpOrtsInfos.Text = "Informationen zum Untersuchungsgebiet / Teilgebiet"
        Else
            grpOrtsInfos.Text = "Informationen zum Untersuchungsgebiet"
        End If

        With PropertyGridEx
            .ResumeLayout(True)
            .Refresh()
        End With

        ' Raised after layout is resumed, so handlers see the filled grid.
        RaiseEvent OrtsdatenGeladen()
    End Sub

    ''' <summary>
    ''' At most one location is drawn. The TF is preferred when its object exists, GUID_Ort_TF is
    ''' not empty and it yields a geometry. This method reads the fields _Ort_TF and _Ort_UG
    ''' directly, not the Ort_TF and Ort_UG members used by ReloadData_Ortsdaten.
    ''' </summary>
    Private Sub ReloadData_Map()
        Dim geom As NetTopologySuite.Geometries.Geometry = Nothing
        Dim xWGS84 As Double
        Dim yWGS84 As Double
        Dim GUID_Ort As String = ""

        With MapViewer
            .SuspendLayout()
            ' Overlays are cleared first, so with no usable location the map ends up empty.
            .ClearOverlays()
        End With


        If _Ort_TF IsNot Nothing AndAlso Not SDGlobalFunctions.GUID_Empty(GUID_Ort_TF) Then
            GUID_Ort = _Ort_TF.GUID_Ort
            geom = _Ort_TF.Geometry
            xWGS84 = _Ort_TF.xWGS84
            yWGS84 = _Ort_TF.yWGS84
        End If
        ' Falls back to the UG also when a TF exists but has no geometry.
        If geom Is Nothing Then
            If _Ort_UG IsNot Nothing AndAlso Not SDGlobalFunctions.GUID_Empty(GUID_Ort_UG) Then
                GUID_Ort = _Ort_UG.GUID_Ort
                geom = _Ort_UG.Geometry
                xWGS84 = _Ort_UG.xWGS84
                yWGS84 = _Ort_UG.yWGS84
            End If
        End If

        If geom IsNot Nothing Then MapViewer.AddBeobachtung(xWGS84, yWGS84, GUID_Ort, geom)

        With MapViewer
            .ZoomToGeometries()
            .RefreshMap(False, False)
            .ResumeLayout(True)
            .Refresh()
        End With
    End Sub

    Public Sub ReloadData_Gesamtbewertung()
        ' With no GUID_Ort, or when the grid location equals the TF, the lower panel of
        ' SplitterGrid is hidden and nothing is loaded, so the overall assessment appears only for
        ' the UG.
        If GUID_Ort.Trim = "" Then
            PanelSichtbarSetzen(SplitterGrid, eOrientation.Horizontal, False)
            Exit Sub
        End If
        If SDGlobalFunctions.GUID_Equal(_GUID_Ort_Grid, GUID_Ort_TF) Then
            PanelSichtbarSetzen(SplitterGrid, eOrientation.Horizontal, False)
            Exit Sub
        End If

        ' These exits leave the panel's visibility as it was.
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Dim Table As DataTable

        ' _IsLoadingGrid stays True from here until the grid is fully configured and its height
        ' adjusted.
        _IsLoadingGrid = True
        ' All filter values (LRT, grid location, federal state, year) are set before
        ' DataTableGesamtbewertungen is read.
        With FFHKBSLRTItems
            .ID_LRT = _ID_LRT
            .GUID_Ort = _GUID_Ort_Grid
            .Bundesland = _App.System.Bundesland
            .Jahr = _Jahr
        End With
        Table = FFHKBSLRTItems.DataTableGesamtbewertungen

        With DataGrid_Gesamtbewertung
            .SetDataSource(Table, ,)
            SymboleSetzen(DataGrid_Gesamtbewertung)

            ' The key, the A/B/C scale and the DB/Grid copies of each assessment stay in the table
            ' but are hidden.
            .SpalteSichtbar("ID_KBSLRT") = False
            .SpalteSichtbar("A_Bedeutung") = False
            .SpalteSichtbar("B_Bedeutung") = False
            .SpalteSichtbar("C_Bedeutung") = False
            .SpalteSichtbar("A") = False
            .SpalteSichtbar("B") = False
            .SpalteSichtbar("C") = False
            .SpalteSichtbar("Kriterium_Info") = False
            .SpalteSichtbar("Bewertung_DB") = False
            .SpalteSichtbar("Bewertung_Grid") = False
            .SpalteSichtbar("Bewertung_Gutachterlich_DB") = False
            .SpalteSichtbar("Bewertung_Gutachterlich_Grid") = False
            .SpalteSichtbar("Gutachterlich_Begruendung_DB") = False
            .SpalteSichtbar("Gutachterlich_Begruendung_Grid") = False

            .SpalteUeberschrift("Bewertung_Text") = "Bewertung"
            .SpalteUeberschrift("Bewertung_Gutachterlich_Text") = "Gutachterlich"
            ' Icon columns get no header text and a fixed width of 40; their tooltip headers name
            ' their meaning.
            .SpalteUeberschrift("Img_Gutachterlich_Begruendung") = ""
            .SpalteUeberschrift("Img_Status") = ""

            .SpalteKurzinfoUeberschrift("Bewertung_Text") = "Automatische Bewertung"
            .SpalteKurzinfoUeberschrift("Bewertung_Gutachterlich_Text") = "Gutachterliche Bewertung"
            .SpalteKurzinfoUeberschrift("Img_Gutachterlich_Begruendung") = "Begründung für gutachterliche Bewertung"
            .SpalteKurzinfoUeberschrift("Img_Status") = "Status der Gesamtbewertung"

            .SpalteBreiteFest("Img_Gutachterlich_Begruendung") = 40
            .SpalteBreiteFest("Img_Status") = 40
            .SpalteBreiteFest("Bewertung_Text") = cBreiteBewertungsspalte
            .SpalteBreiteFest("Bewertung_Gutachterlich_Text") = cBreiteBewertungsspalte

            .SpalteFuellgewicht("Kriterium") = 50

            ' Sorting is disabled on every visible column, so rows keep the table's order.
            .SpalteSortierenErlaubt("Bewertung_Text") = False
            .SpalteSortierenErlaubt("Bewertung_Gutachterlich_Text") = False

            .SpalteSortierenErlaubt("Kriterium") = False
            .SpalteSortierenErlaubt("Img_Gutachterlich_Begruendung") = False
            .SpalteSortierenErlaubt("Img_Status") = False
        End With

        ' Row styles are applied before the height adjustment, which runs last, while
        ' _IsLoadingGrid is still True.
        RefreshRowStyle(True)

        HoeheGesamtbewertungAnpassen()
        HoeheGesamtbewertungNachreichen()

        _IsLoadingGrid = False
    End Sub
#End Region

#Region "Öffentliche und Private Methoden"

    Private Sub RefreshHeader()
        ' The title says Teilgebiet when the grid location equals the TF, otherwise
        ' Untersuchungsgebiet. Because + binds tighter than &, one is added to each year before
        ' concatenation: a start year of 2012 appears as "2013".
        If SDGlobalFunctions.GUID_Equal(_GUID_Ort_Grid, GUID_Ort_TF) Then
            BewertungenTitel = "Zusatzinformationen für das Teilgebiet für den Berichtszeitraum " &
                                _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(_Jahr) + 1 &
                                " bis " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Jahr) + 1
        Else
            BewertungenTitel = "Zusatzinformationen und Merkmale für das Untersuchungsgebiet für den Berichtszeitraum " &
                                _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(_Jahr) + 1 &
                                " bis " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Jahr) + 1
        End If

    End Sub

#End Region

End Class
End Namespace
