' Loads a monitoring observation into the Fischotter or Wolf detail panels of this control and
' keeps its find point (Fundpunkt) and the fields derived from it in step. Navigate and
' LoadBeobachtung both go through LoadData, which stores the current record, swaps the kept GUIDs
' and calls RefreshData. RefreshData fills the panel set that matches the record's add-in type,
' then runs the detail, coordinate, map and button refreshes. The coordinate dialogs feed
' Set_Fundpunkt, which updates the shared _Fundpunkt, the tolerance combo and the place name
' before refreshing the coordinate text and map. Throughout, ID_AddIn picks the panel set:
' Fischotter_Monitoring selects the Fischotter panels and every other value the Wolf panels.
Option Explicit On
Option Infer Off

Imports System.Linq
Imports System.Text

Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars

Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.Projections

Imports NetTopologySuite.Geometries


Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.PropertyGrid
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder

Partial Public Class Monitoring
    Inherits System.Windows.Forms.UserControl

#Region "Private"

#End Region

    ''' <summary>
    ''' Opens the coordinate-code dialog prefilled with the current find point. Only an OK result is
    ''' applied, through Set_Fundpunkt with its default tolerance, so the edit rights checked there
    ''' also decide whether the choice takes effect.
    ''' </summary>
    Public Sub ShowCoordsCode()
        Using f As New frmKoordinatenCodes
            With f
                .Application = _App

                .xWGS84 = _Fundpunkt.X
                .yWGS84 = _Fundpunkt.Y

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Set_Fundpunkt(.xWGS84, .yWGS84)
                End If
            End With
        End Using
    End Sub

    Public Sub ShowRasterAssistent()

        Dim f As New DevEx.frmKoordinaten
        Dim Raster As clsEnums.eToleranz
        Dim RasterLength As Integer = 0

        ' The form already exists at this point, hence the Dispose on the early exit; this return
        ' comes before the wait cursor is set, so the cursor is left untouched.
        If CanEditOrtData = False Then f.Dispose() : Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Windows.Forms.Cursors.WaitCursor

        With f
            .Application = _App

            .xWGS84 = xWGS84
            .yWGS84 = yWGS84

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Select Case .Result

                    Case DevEx.frmKoordinaten.Result_frmAssiKoordinaten.Koordinaten,
                         DevEx.frmKoordinaten.Result_frmAssiKoordinaten.GeoGrKoordinaten
                        ' Both plain coordinate results use Set_Fundpunkt's default tolerance
                        ' genau_bis_100_m.
                        Set_Fundpunkt(.xWGS84, .yWGS84)

                    Case DevEx.frmKoordinaten.Result_frmAssiKoordinaten.Raster

                        ' The tolerance follows the length of the raster string: a single "0"
                        ' counts as length 0, so "0" gives unbekannt, a 3-character raster gives
                        ' genau_bis_100_m, 4 or 5 characters give Metergenau, and anything longer
                        ' falls back to genau_bis_100_m.
                        RasterLength = .Raster.Length
                        If RasterLength = 1 And .Raster.Trim = "0" Then RasterLength = 0

                        Select Case RasterLength
                            Case 0 : Raster = clsEnums.eToleranz.unbekannt
                            Case 1 : Raster = clsEnums.eToleranz.Raster_MTB
                            Case 2 : Raster = clsEnums.eToleranz.genau_500_bis_1000_m
                            Case 3 : Raster = clsEnums.eToleranz.genau_bis_100_m
                            Case 4 : Raster = clsEnums.eToleranz.Metergenau
                            Case 5 : Raster = clsEnums.eToleranz.Metergenau
                            Case Else : Raster = clsEnums.eToleranz.genau_bis_100_m
                        End Select

                        ' An unbekannt tolerance is not stored as is, because Set_Fundpunkt
                        ' replaces it with the value already in the panel's tolerance combo, or
                        ' with genau_bis_100_m when that combo holds 0.
                        Set_Fundpunkt(.xWGS84, .yWGS84, Raster)

                    ' Any other dialog result changes nothing.
                    Case Else

                End Select
            End If
        End With

        f.Dispose()

        Me.UseWaitCursor = False
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Stores a new find point in WGS84 and derives the fields that depend on it. Both
    ''' CanEditBeobachtung and CanEditOrtData must be True; otherwise the call does nothing.
    ''' </summary>
    Public Sub Set_Fundpunkt(xWGS84 As Double, yWGS84 As Double,
                             Optional Toleranz As clsEnums.eToleranz = clsEnums.eToleranz.genau_bis_100_m)

        If CanEditBeobachtung = False Then Exit Sub
        If CanEditOrtData = False Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Windows.Forms.Cursors.WaitCursor

        Select Case ID_AddIn
            Case clsEnums.eAddInType.Fischotter_Monitoring
                ' Resolves an unbekannt tolerance: a combo value of 0 turns it into
                ' genau_bis_100_m, while any other value is cast back to the enum. An unknown
                ' raster therefore keeps the tolerance already chosen in the panel.
                If Toleranz = clsEnums.eToleranz.unbekannt And Monitoring_Fischotter_Allgemein.txtToleranz.Value = 0 Then Toleranz = clsEnums.eToleranz.genau_bis_100_m
                If Toleranz = clsEnums.eToleranz.unbekannt And Monitoring_Fischotter_Allgemein.txtToleranz.Value <> 0 Then Toleranz = CType(Monitoring_Fischotter_Allgemein.txtToleranz.Value, clsEnums.eToleranz)

            Case Else
                If Toleranz = clsEnums.eToleranz.unbekannt And Monitoring_Wolf_Allgemein.txtToleranz.Value = 0 Then Toleranz = clsEnums.eToleranz.genau_bis_100_m
                If Toleranz = clsEnums.eToleranz.unbekannt And Monitoring_Wolf_Allgemein.txtToleranz.Value <> 0 Then Toleranz = CType(Monitoring_Wolf_Allgemein.txtToleranz.Value, clsEnums.eToleranz)
        End Select

        ' _Fundpunkt is created on first use, here and in RefreshData. The point is always stored
        ' with EPSG 4326, even for 0,0.
        If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
        _Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)

        ' A 0,0 pair counts as no point, so no place name is looked up for it. A name is filled in
        ' only when the field is blank and AutoOrtsbezeichnung is on, so a name already entered is
        ' kept.
        If xWGS84 <> 0 Or yWGS84 <> 0 Then
            Select Case ID_AddIn
                Case clsEnums.eAddInType.Fischotter_Monitoring
                    If Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.Value.Trim = "" Then
                        If Optionen.LocalizationSettings.AutoOrtsbezeichnung = True Then
                            Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.Value = _App.NetObjects.Functions.GetNameFromCoords(_App, xWGS84, yWGS84, False)
                        End If
                    End If

                Case Else

                    If Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.Value.Trim = "" Then
                        If Optionen.LocalizationSettings.AutoOrtsbezeichnung = True Then
                            Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.Value = _App.NetObjects.Functions.GetNameFromCoords(_App, xWGS84, yWGS84, False)
                        End If
                    End If
            End Select
        End If

        ' The resolved tolerance is written back to the combo as its integer code in text form.
        Select Case ID_AddIn
            Case clsEnums.eAddInType.Fischotter_Monitoring
                CheckCombo(Monitoring_Fischotter_Allgemein.txtToleranz, CStr(CInt(Toleranz)))

            Case Else
                CheckCombo(Monitoring_Wolf_Allgemein.txtToleranz, CStr(CInt(Toleranz)))
        End Select

        ' The coordinate text, shape info and map are rebuilt only after the point and tolerance
        ' have been stored.
        RefreshDataFundpunkt()
        RefreshMap()

        Me.UseWaitCursor = False
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads an existing observation by its GUID, with the new-record flag set to False.
    ''' </summary>
    Public Function LoadBeobachtung(ByVal NewGUID_Daten As String) As Boolean
        Return LoadData(NewGUID_Daten, False)
    End Function


    ''' <summary>
    ''' Switches the control to another record. A record that is already loaded is stored first; if
    ''' that fails, its error text is shown and False is returned with the GUIDs unchanged, so the
    ''' old record stays on screen. A missing _App also returns False.
    ''' </summary>
    Private Function LoadData(ByVal NewGUID_Daten As String, ByVal IsNewBeobachtung As Boolean) As Boolean

        Dim ErrString As String = ""

        If _App Is Nothing Then Return False

        If Beobachtung Is Nothing = False Then
            If Store(False, ErrString) = False Then
                MessageBox.Show(ErrString, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        _Beobachtung_New = IsNewBeobachtung

        ' The previous GUID goes to _GUID_Daten_Last before the new one replaces it. The new GUID
        ' must be set before RefreshData, which reads GUID_Daten for the lock check and the detail
        ' panels.
        _GUID_Daten_Last = GUID_Daten

        _GUID_Daten = NewGUID_Daten

        ' Layout is suspended while all fields are refilled and resumed with an immediate layout
        ' pass; BeobachtungChanged is raised before that pass.
        Me.SuspendLayout()

        RefreshData(False)
        RefreshDesign()

        RaiseEvent BeobachtungChanged()

        Me.ResumeLayout(True)

        Return True
    End Function

    ''' <summary>
    ''' Moves to the first, previous, next or last observation of place GUID_Ort for the given
    ''' add-in type. A navigation already running makes a nested call return False, as does e being
    ''' True after Navigating is raised. Previous with no loaded record falls back to the first
    ''' item, and Next with none falls back to the last. True is returned once LoadData has been
    ''' called, whatever LoadData returned.
    ''' </summary>
    Public Function Navigate(Direction As clsEnums.eNavigation, ID_AddIn As clsEnums.eAddInType, GUID_Ort As String) As Boolean
        Dim e As Boolean = False
        Dim NewGUID_Daten As String = ""

        If NavigationInProgress = True Then Return False

        RaiseEvent Navigating(e)
        If e = True Then Return False

        _NavigationInProgress = True
        ' ID_AddIn is set before the GUID lookup and the load, so both use the requested type;
        ' RefreshData then overwrites it with the loaded record's own type.
        Me.ID_AddIn = ID_AddIn

        Select Case Direction
            Case clsEnums.eNavigation.FirstItem
                NewGUID_Daten = GetGUID_Daten_First(GUID_Ort)

            Case clsEnums.eNavigation.PrevItem
                If _Beobachtung Is Nothing Then
                    NewGUID_Daten = GetGUID_Daten_First(GUID_Ort)
                Else
                    NewGUID_Daten = GetGUID_Daten_Prev(GUID_Ort)
                End If

            Case clsEnums.eNavigation.NextItem
                If _Beobachtung Is Nothing Then
                    NewGUID_Daten = GetGUID_Daten_Last(GUID_Ort)
                Else
                    NewGUID_Daten = GetGUID_Daten_Next(GUID_Ort)
                End If

            Case clsEnums.eNavigation.LastItem
                NewGUID_Daten = GetGUID_Daten_Last(GUID_Ort)
        End Select

        LoadData(NewGUID_Daten, False)

        ' Focus moves to the date field only for a new record or a loaded GUID; an empty GUID
        ' leaves focus where it was.
        If Beobachtung_IsNew = True Or GUID_Daten.Trim <> "" Then
            Select Case Me.ID_AddIn
                Case clsEnums.eAddInType.Fischotter_Monitoring
                    Monitoring_Fischotter_Allgemein.txtDatum.Focus()

                Case Else
                    Monitoring_Wolf_Allgemein.txtDatum.Focus()

            End Select
        End If

        _NavigationInProgress = False
        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the shape info and coordinate text for the current WGS84 point, then the geographic
    ''' items list.
    ''' </summary>
    Public Sub RefreshDataFundpunkt()

        Dim EPSG As Integer = 4326
        Dim EPSG_Info As String = ""

        Dim xTemp As Double, yTemp As Double
        Dim sb As New StringBuilder

        xTemp = xWGS84
        yTemp = yWGS84

        '...ShapeInfo
        Dim SI As Boolean = Optionen.ViewControlSettingsWolf.IsShapeInformationen

        ' The Wolf view setting switches shape info for both add-in types, and the lookup runs
        ' only when ShapeInfo reports that it can deliver.
        If SI = True Then
            SI = _App.ShapeInfo.CanGetShapeInfo
        End If

        Select Case ID_AddIn
            Case clsEnums.eAddInType.Fischotter_Monitoring
                If SI = True Then
                    Monitoring_Fischotter_Allgemein.txtShapeInfo.Value = _App.ShapeInfo.GetShapeInfo(xTemp, yTemp, True)
                Else
                    Monitoring_Fischotter_Allgemein.txtShapeInfo.Value = ""
                End If

            Case Else
                If SI = True Then
                    Monitoring_Wolf_Allgemein.txtShapeInfo.Value = _App.ShapeInfo.GetShapeInfo(xTemp, yTemp, True)
                Else
                    Monitoring_Wolf_Allgemein.txtShapeInfo.Value = ""
                End If
        End Select

        '...Koordinaten-Text
        If xTemp <> 0 Or yTemp <> 0 Then
            ' For a view system other than 4326, the point is shown in that system only when it
            ' lies inside its extended WGS84 bounds and projects without error. Otherwise the
            ' WGS84 values are shown with " (WGS84)" appended, so the suffix always matches the
            ' numbers.
            If _App.Optionen.ViewSettings.EPSG <> 4326 Then
                _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)

                If _App.NetObjects.CoordSys.IsInBoundsExtendedWGS84(xTemp, yTemp) = False Then
                    EPSG = 4326
                    EPSG_Info = " (WGS84)"
                Else
                    If _App.NetObjects.Projection.ProjectPoint(xTemp, yTemp, 4326, _App.Optionen.ViewSettings.EPSG) = False Then
                        xTemp = xWGS84
                        yTemp = yWGS84
                        EPSG = 4326
                        EPSG_Info = " (WGS84)"
                    Else
                        EPSG = _App.Optionen.ViewSettings.EPSG
                    End If
                End If
            End If

            ' The EPSG codes listed here are formatted as degree strings in the view's notation;
            ' the x and y calls differ only in their third argument.
            Select Case EPSG
                Case 4178, 4258, 4314, 4326
                    sb.Append(_App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(xTemp, _App.Optionen.ViewSettings.Notation, False, False) & "; ")
                    sb.Append(_App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(yTemp, _App.Optionen.ViewSettings.Notation, True, False) & EPSG_Info)

                Case Else
                    ' Other systems print either rounded to 8 decimals with each "." replaced by
                    ' "," (for example 3456789.123456789 becomes "3456789,12345679") or as
                    ' integers through CInt, which rounds halves to even, so 3456789.5 becomes
                    ' 3456790.
                    If _App.NetObjects.CoordSystems.HasDecimals(EPSG) = True Then
                        sb.Append(Math.Round(xTemp, 8).ToString.Replace(".", ",") & "; ")
                        sb.Append(Math.Round(yTemp, 8).ToString.Replace(".", ","))
                    Else
                        sb.Append(CInt(xTemp) & "; ")
                        sb.Append(CInt(yTemp))
                    End If
            End Select
        End If

        ' The text is written even when it is empty, so a cleared point also clears the old
        ' coordinate text.
        Select Case ID_AddIn
            Case clsEnums.eAddInType.Fischotter_Monitoring : Monitoring_Fischotter_Allgemein.txtKoordinaten.Value = sb.ToString
            Case Else : Monitoring_Wolf_Allgemein.txtKoordinaten.Value = sb.ToString
        End Select

        RefreshGeographicItems()
    End Sub


    ''' <summary>
    ''' Fills the geographic items grid for the current point. It runs only when DetailModusInt is
    ''' GeographicItems, so other detail modes skip the table lookup entirely.
    ''' </summary>
    Private Sub RefreshGeographicItems()
        Dim dt As DataTable = Nothing

        If DetailModusInt <> eDetailModus.GeographicItems Then Exit Sub

        dt = _App.GetGeographicItemsTable(xWGS84, yWGS84)

        ' The grid is fully configured the first time it receives a data source. Later calls only
        ' rebind the new table and reapply the hidden sort column, the sort order and the column
        ' weights.
        If GridViewGeographicData.DataSource Is Nothing Then
            With GridViewGeographicData
                .DataSource = dt
                .ClearSelection()

                .ColumnHeadersVisible = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToOrderColumns = False
                .AllowUserToResizeColumns = True
                .AllowUserToResizeRows = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .RowHeadersVisible = False
                .ScrollBars = ScrollBars.Vertical
                .GridColor = Color.FromArgb(215, 239, 255)
                .ReadOnly = True
                .Enabled = True
                .TabStop = False

                ' An ID_Sort column, when present, is hidden but still used to order the rows
                ' ascending.
                If .Columns.Contains("ID_Sort") = True Then
                    .Columns("ID_Sort").Visible = False
                    .Sort(.Columns("ID_Sort"), System.ComponentModel.ListSortDirection.Ascending)
                End If

                ' In Fill mode these weights split the width 40:60. With only these two columns
                ' visible, a 400 px grid gives 160 px and 240 px. The table needs at least two
                ' columns for these lines to work.
                .Columns(0).FillWeight = 40
                .Columns(1).FillWeight = 60

                .Refresh()
            End With
        Else
            With GridViewGeographicData
                .DataSource = dt

                If .Columns.Contains("ID_Sort") = True Then
                    .Columns("ID_Sort").Visible = False
                    .Sort(.Columns("ID_Sort"), System.ComponentModel.ListSortDirection.Ascending)
                End If

                .Columns(0).FillWeight = 40
                .Columns(1).FillWeight = 60

                .Refresh()
            End With
        End If

        ' Resets the wait cursor that callers such as Set_Fundpunkt set, and lets pending messages
        ' run so the grid repaints before returning.
        Me.UseWaitCursor = False
        Me.Cursor = Windows.Forms.Cursors.Default
        Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Refreshes the genetics, count and attached-files parts for the current record. With no
    ''' record, all of them are cleared and the file viewer gets an empty parent GUID with a False
    ''' flag.
    ''' </summary>
    Public Sub RefreshDetails(Optional ReloadCombos As Boolean = False)
        '...Genetik
        If Beobachtung Is Nothing = False Then
            ' The genetics panel gets the GUID before the visibility check, so it holds the GUID
            ' even when CanShowGenetikWolf clears it. Only a shown panel receives ReloadCombos.
            Monitoring_Wolf_Genetik.GUID_Daten = GUID_Daten

            If CanShowGenetikWolf = True Then
                Monitoring_Wolf_Genetik.RefreshData(ReloadCombos)
            Else
                Monitoring_Wolf_Genetik.ClearData()
            End If

            '...Anzahl
            If CanShowAnzahlWolf = True Then
                ' The count panel is handed the record object itself and always refreshes without
                ' reloading its combos.
                Monitoring_Wolf_Anzahl.Beobachtung = Beobachtung
                Monitoring_Wolf_Anzahl.RefreshData(False)
            Else
                Monitoring_Wolf_Anzahl.ClearData()
            End If
        Else
            Monitoring_Wolf_Genetik.ClearData()
            Monitoring_Wolf_Anzahl.ClearData()
        End If

        If Beobachtung Is Nothing = False Then
            FileViewer.SetGUIDParent(GUID_Daten, True)
            FileViewer.RefreshData()
        Else
            FileViewer.SetGUIDParent("", False)
            FileViewer.RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' Copies the current record into the controls, or clears them when there is none, then runs
    ''' the dependent refreshes in a fixed order.
    ''' </summary>
    Public Sub RefreshData(Optional ReloadCombos As Boolean = False)

        If Beobachtung Is Nothing = False Then
            ' The record's add-in type overrides ID_AddIn, so the panel set filled below always
            ' matches the record, and _ID_AddIn_Daten keeps that type.
            Me.ID_AddIn = CType(Beobachtung.ID_AddIn, clsEnums.eAddInType)
            _ID_AddIn_Daten = CType(Beobachtung.ID_AddIn, clsEnums.eAddInType)

            ' With ReloadCombos, the shared datasets are refreshed and each combo of the active
            ' panel drops its cached table. The Wolf branch clears twelve combos and the
            ' Fischotter branch nine.
            If ReloadCombos = True Then

                _App.NetObjects.ComboBoxDatasets.Refresh(0)

                Select Case ID_AddIn
                    Case clsEnums.eAddInType.Fischotter_Monitoring
                        Monitoring_Fischotter_Allgemein.txtBeobachter.ClearDataTable()
                        Monitoring_Fischotter_Allgemein.txtBestimmer.ClearDataTable()
                        Monitoring_Fischotter_Allgemein.txtHerausgabe.ClearDataTable()
                        Monitoring_Fischotter_Allgemein.txtVerwendung.ClearDataTable()
                        Monitoring_Fischotter_Allgemein.txtQualitaet.ClearDataTable()
                        Monitoring_Fischotter_Allgemein.txtSammlung.ClearDataTable()
                        Monitoring_Fischotter_Allgemein.txtQuelle.ClearDataTable()
                        Monitoring_Fischotter_Allgemein.txtHerkunft.ClearDataTable()
                        Monitoring_Fischotter_Allgemein.txtToleranz.ClearDataTable()

                    Case Else
                        Monitoring_Wolf_Allgemein.txtBeobachter.ClearDataTable()
                        Monitoring_Wolf_Allgemein.txtBestimmer.ClearDataTable()
                        Monitoring_Wolf_Allgemein.txtHerausgabe.ClearDataTable()
                        Monitoring_Wolf_Allgemein.txtVerwendung.ClearDataTable()
                        Monitoring_Wolf_Allgemein.txtQualitaet.ClearDataTable()
                        Monitoring_Wolf_Allgemein.txtNachweissicherheit.ClearDataTable()
                        Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung.ClearDataTable()
                        Monitoring_Wolf_Allgemein.txtSammlung.ClearDataTable()
                        Monitoring_Wolf_Allgemein.txtQuelle.ClearDataTable()
                        Monitoring_Wolf_Allgemein.txtHerkunft.ClearDataTable()
                        Monitoring_Wolf_Allgemein.txtTerritorium.ClearDataTable()
                        Monitoring_Wolf_Allgemein.txtToleranz.ClearDataTable()
                End Select
            End If

            Select Case ID_AddIn
                Case clsEnums.eAddInType.Fischotter_Monitoring
                    ' A time other than 00:00 is appended as HH:mm, while a record stored at
                    ' exactly midnight shows the date alone. The month field gets month/year
                    ' without a leading zero, for example "3/" followed by the year.
                    If Beobachtung.Datum Is Nothing = False Then
                        If Beobachtung.Datum.Value.Hour <> 0 OrElse Beobachtung.Datum.Value.Minute <> 0 Then
                            Monitoring_Fischotter_Allgemein.txtDatum.Value = Beobachtung.Datum.Value.ToString("dd.MM.yyyy") & " " & Beobachtung.Datum.Value.ToString("HH:mm")
                        Else
                            Monitoring_Fischotter_Allgemein.txtDatum.Value = Beobachtung.Datum.Value.ToString("dd.MM.yyyy")
                        End If

                        Monitoring_Fischotter_Allgemein.txtMonat.Value = CStr(Beobachtung.Datum.Value.Month) & "/" & CStr(Beobachtung.Datum.Value.Year)
                    Else
                        ' Without a full date, the date field is emptied and the month field falls
                        ' back to month/year, then the year alone, then empty. A month without a
                        ' year is not shown.
                        If Beobachtung.Monat Is Nothing = False AndAlso Beobachtung.Jahr Is Nothing = False Then
                            Monitoring_Fischotter_Allgemein.txtDatum.Value = ""
                            Monitoring_Fischotter_Allgemein.txtMonat.Value = CStr(Beobachtung.Monat.Value) & "/" & CStr(Beobachtung.Jahr.Value)
                        ElseIf Beobachtung.Jahr Is Nothing = False Then
                            Monitoring_Fischotter_Allgemein.txtDatum.Value = ""
                            Monitoring_Fischotter_Allgemein.txtMonat.Value = CStr(Beobachtung.Jahr.Value)
                        Else
                            Monitoring_Fischotter_Allgemein.txtDatum.Value = ""
                            Monitoring_Fischotter_Allgemein.txtMonat.Value = ""
                        End If
                    End If

                    ' A negative finding takes precedence over "not mapped"; the type combo gets
                    ' code 2, 3 or otherwise 1.
                    If Beobachtung.IsNegativnachweis = True Then
                        CheckCombo(Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung, CStr(2))
                    ElseIf Beobachtung.IsNichtKartiert = True Then
                        CheckCombo(Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung, CStr(3))
                    Else
                        CheckCombo(Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung, CStr(1))
                    End If

                    ' Keys and IDs reach CheckCombo as text, with numeric IDs converted through
                    ' CStr.
                    CheckCombo(Monitoring_Fischotter_Allgemein.txtBeobachter, Beobachtung.GUID_Beobachter)
                    CheckCombo(Monitoring_Fischotter_Allgemein.txtBestimmer, Beobachtung.GUID_Bestimmer)
                    CheckCombo(Monitoring_Fischotter_Allgemein.txtQuelle, Beobachtung.Quelle)
                    CheckCombo(Monitoring_Fischotter_Allgemein.txtSammlung, Beobachtung.GUID_Sammlung)
                    CheckCombo(Monitoring_Fischotter_Allgemein.txtHerkunft, Beobachtung.GUID_Herkunft)

                    CheckCombo(Monitoring_Fischotter_Allgemein.txtQualitaet, CStr(Beobachtung.ID_Qualitaet))
                    CheckCombo(Monitoring_Fischotter_Allgemein.txtHerausgabe, CStr(Beobachtung.ID_Herausgabegenauigkeit))
                    CheckCombo(Monitoring_Fischotter_Allgemein.txtVerwendung, CStr(Beobachtung.ID_Verwendung))

                    Monitoring_Fischotter_Allgemein.txtWeitereBeobachter.Value = _Beobachtung.Zusatz.WeitereBeobachter

                    Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.Value = _Beobachtung.Ortsbezeichnung

                    CheckCombo(Monitoring_Fischotter_Allgemein.txtToleranz, CStr(Beobachtung.ID_Toleranz))

                Case Else
                    If Beobachtung.Datum Is Nothing = False Then
                        If Beobachtung.Datum.Value.Hour <> 0 OrElse Beobachtung.Datum.Value.Minute <> 0 Then
                            Monitoring_Wolf_Allgemein.txtDatum.Value = Beobachtung.Datum.Value.ToString("dd.MM.yyyy") & " " & Beobachtung.Datum.Value.ToString("HH:mm")
                        Else
                            Monitoring_Wolf_Allgemein.txtDatum.Value = Beobachtung.Datum.Value.ToString("dd.MM.yyyy")
                        End If

                        Monitoring_Wolf_Allgemein.txtMonat.Value = CStr(Beobachtung.Datum.Value.Month) & "/" & CStr(Beobachtung.Datum.Value.Year)
                    Else
                        If Beobachtung.Monat Is Nothing = False AndAlso Beobachtung.Jahr Is Nothing = False Then
                            Monitoring_Wolf_Allgemein.txtDatum.Value = ""
                            Monitoring_Wolf_Allgemein.txtMonat.Value = CStr(Beobachtung.Monat.Value) & "/" & CStr(Beobachtung.Jahr.Value)
                        ElseIf Beobachtung.Jahr Is Nothing = False Then
                            Monitoring_Wolf_Allgemein.txtDatum.Value = ""
                            Monitoring_Wolf_Allgemein.txtMonat.Value = CStr(Beobachtung.Jahr.Value)
                        Else
                            Monitoring_Wolf_Allgemein.txtDatum.Value = ""
                            Monitoring_Wolf_Allgemein.txtMonat.Value = ""
                        End If
                    End If

                    ' Besides the shared fields, the Wolf branch fills evidence certainty, its
                    ' first assessment, the file reference and the territory; the territory comes
                    ' from the record's details through GetDatasetWert(111).
                    CheckCombo(Monitoring_Wolf_Allgemein.txtBeobachter, Beobachtung.GUID_Beobachter)
                    CheckCombo(Monitoring_Wolf_Allgemein.txtBestimmer, Beobachtung.GUID_Bestimmer)
                    CheckCombo(Monitoring_Wolf_Allgemein.txtQuelle, Beobachtung.Quelle)
                    CheckCombo(Monitoring_Wolf_Allgemein.txtSammlung, Beobachtung.GUID_Sammlung)
                    CheckCombo(Monitoring_Wolf_Allgemein.txtHerkunft, Beobachtung.GUID_Herkunft)

                    CheckCombo(Monitoring_Wolf_Allgemein.txtQualitaet, CStr(Beobachtung.ID_Qualitaet))
                    CheckCombo(Monitoring_Wolf_Allgemein.txtHerausgabe, CStr(Beobachtung.ID_Herausgabegenauigkeit))
                    CheckCombo(Monitoring_Wolf_Allgemein.txtVerwendung, CStr(Beobachtung.ID_Verwendung))
                    CheckCombo(Monitoring_Wolf_Allgemein.txtNachweissicherheit, CStr(Beobachtung.ID_Nachweissicherheit))

                    Monitoring_Wolf_Allgemein.txtWeitereBeobachter.Value = _Beobachtung.Zusatz.WeitereBeobachter
                    Monitoring_Wolf_Allgemein.txtAktenzeichen.Value = _Beobachtung.Zusatz.Aktenzeichen
                    CheckCombo(Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung, CStr(Beobachtung.Zusatz.ID_Nachweissicherheit_Erstbewertung))
                    CheckCombo(Monitoring_Wolf_Allgemein.txtTerritorium, _Beobachtung.Details.GetDatasetWert(111))

                    Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.Value = _Beobachtung.Ortsbezeichnung

                    CheckCombo(Monitoring_Wolf_Allgemein.txtToleranz, CStr(Beobachtung.ID_Toleranz))

            End Select

            ' The find point, place GUID and base-place flag are taken from the record after the
            ' fields are filled, with the point stored as EPSG 4326, before RefreshDataFundpunkt
            ' and RefreshMap run.
            If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
            _Fundpunkt.SetNewFundpunkt(_Beobachtung.xWGS84, _Beobachtung.yWGS84, 4326)
            _GUID_Ort = _Beobachtung.GUID_Ort
            _Flag_Basisort = _Beobachtung.Flag_Basisort

        Else
            ' Without a record, the stored data type follows the control's current add-in type and
            ' all fields are cleared.
            _ID_AddIn_Daten = Me.ID_AddIn

            ClearData()
        End If

        ' The lock flag is recomputed on every refresh from LockItems, including for an empty
        ' GUID.
        _IsLocked = False
        If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) = True Then _IsLocked = True

        ' The grid and details are refreshed before the coordinate text and map, the buttons after
        ' them, and the back colours of the active panel last.
        RefreshDataGrid(True)
        RefreshDetails(ReloadCombos)
        RefreshDataFundpunkt()
        RefreshMap()
        RefreshButtons()

        Select Case ID_AddIn
            Case clsEnums.eAddInType.Fischotter_Monitoring
                Monitoring_Fischotter_Allgemein.RefreshBackColors()

            Case Else
                Monitoring_Wolf_Allgemein.RefreshBackColors()
        End Select
    End Sub

End Class
