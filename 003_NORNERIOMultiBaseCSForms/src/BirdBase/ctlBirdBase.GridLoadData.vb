' Loads ring-number data into this control's grids and detail panel, and turns searches and
' create/edit dialogs into a loaded ring (centre, series, number). Most search, create and edit
' paths end in LoadRingnummer, or in SetNewRingnummer on the observation collection followed by
' ReloadData and the RingnummerChanged event. FillDataGrid binds the first table of the
' collection's data set to the main grid. RefreshDetails postpones detail loading through
' _Timer_LoadDetails, whose Tag carries the selected GUID. The _LoadInProgress flag is shared
' state that makes a tick return without loading while a reload is running. Dialog forms are
' created once and then reused on later calls.
Imports NORNERIO.MultiBaseCS.Interfaces

Namespace BirdBase
    Partial Public Class ctlBirdBase
        Inherits System.Windows.Forms.UserControl

        'Forms

        'Loading

#Region "Grid"
        ''' <summary>
        ''' Rebinds the alias grid to the first table of DataSetAlias and sorts it on Datum,
        ''' resetting the alias data first only when asked. SetGridOptions refreshes display options
        ''' on all three grids, not only this one.
        ''' </summary>
        Private Sub FillDataGridAlias(Optional ReloadDataset As Boolean = False)
            If ReloadDataset Then Beobachtungen.ResetAlias()
            SetGridOptions()
            With GridGroupingControlAlias
                .BeginUpdate()
                ' Binding happens between BeginUpdate and EndUpdate, so the grid repaints once
                ' rather than while the source and sort are applied.
                .SetDataSource(Beobachtungen.DataSetAlias.Tables(0), False, True)
                .SortColumn("Datum", False)
            End With
            GridGroupingControlAlias.EndUpdate(True)
            GridGroupingControlAlias.Refresh()
        End Sub
        ''' <summary>
        ''' Binds the main grid, relabels the coordinate columns, attaches print icons and selects a
        ''' row when a GUID is given. _LoadInProgress stays True for the whole fill, so a
        ''' detail-timer tick that fires meanwhile returns without loading.
        ''' </summary>
        Private Sub FillDataGrid(Optional ReloadDataset As Boolean = False, Optional GUID_Daten_Selected As String = "")
            Dim ErrorInfo As String = ""

            ErrorInfo = "10"

            _LoadInProgress = True

            Cursor = Cursors.WaitCursor
            UseWaitCursor = True

            ' Data is read again only when ReloadDataset is True. Otherwise the grid is rebound to
            ' the table that is already loaded.
            If ReloadDataset Then Beobachtungen.ResetDataset(True, "", True, False)

            ErrorInfo = "20"
            SetGridOptions()
            ErrorInfo = "30"
            With GridGroupingControl
                .BeginUpdate()
                ' Every level is checked before binding. If there is no table, the grid keeps its
                ' previous source, but the header, icon and selection steps below still run.
                If Beobachtungen IsNot Nothing Then
                    If Beobachtungen.DataSet IsNot Nothing Then
                        If Beobachtungen.DataSet.Tables.Count > 0 Then
                            .SetDataSource(Beobachtungen.DataSet.Tables(0), False, True)
                            .SortColumn("Datum", False)
                        End If
                    End If
                End If
            End With

            ErrorInfo = "40"
            ' The coordinate system is switched only when its EPSG code differs from the view
            ' setting, so the header labels set next always match the configured system.
            If _App.NetObjects.CoordSys.EPSG <> CInt(_App.Optionen.ViewSettings.EPSG) Then _App.NetObjects.CoordSys.FromEPSG(CInt(_App.Optionen.ViewSettings.EPSG))
            ' The columns keep the names xWGS84 and yWGS84, but their headers show the labels of
            ' the current coordinate system.
            If GridGroupingControl.TableDescriptor.Columns.Contains("xWGS84") Then GridGroupingControl.TableDescriptor.Columns("xWGS84").HeaderText = _App.NetObjects.CoordSys.LabelX
            If GridGroupingControl.TableDescriptor.Columns.Contains("yWGS84") Then GridGroupingControl.TableDescriptor.Columns("yWGS84").HeaderText = _App.NetObjects.CoordSys.LabelY

            ErrorInfo = "50"
            ' The first visible field is stored in _DruckIconsField, and that column's cells get
            ' the print-icon image list.
            _DruckIconsField = FirstVisibleField
            If GridGroupingControl.TableDescriptor.Columns.Contains(FirstVisibleField) Then GridGroupingControl.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell.ImageList = ImageListDruckIcons

            ErrorInfo = "60"
            ' A row is selected only for a non-empty GUID, and this happens before EndUpdate so it
            ' is part of the same repaint.
            If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten_Selected) Then GridGroupingControl.SelectRow("GUID_Daten", GUID_Daten_Selected)

            GridGroupingControl.EndUpdate(True)
            GridGroupingControl.Refresh()


            UseWaitCursor = False
            Cursor = Cursors.Default

            _LoadInProgress = False
        End Sub
        ''' <summary>
        ''' Copies the alternating-row, grid-line, item-size and font options into the main, alias
        ''' and Verweise grids. It runs before each fill, so changed options take effect on the next
        ''' rebind.
        ''' </summary>
        Private Sub SetGridOptions()
            With GridGroupingControl
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            End With

            With GridGroupingControlAlias
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            End With

            With GridGroupingControlVerweise
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            End With
        End Sub
#End Region

        'Load Data
#Region "Load Data"
        ''' <summary>
        ''' The search dialog is created on the first call and reused afterwards. Ring data from the
        ''' dialog loads that ring. When the dialog gives no ring data, its GUID_Daten is resolved
        ''' through LoadBeobachtung instead.
        ''' </summary>
        Public Sub SearchRingnummer()
            Dim RingnummerData As BaseClasses.clsBirdBaseRingnummer

            If _frmSearchRing Is Nothing Then _frmSearchRing = New frmSearchRing(_App)
            If Not _frmSearchRing.ShowDialog(Me) = DialogResult.OK Then Return
            RingnummerData = _frmSearchRing.RingnummerData

            If RingnummerData IsNot Nothing Then
                LoadRingnummer(RingnummerData.Zentrale, RingnummerData.Ringserie, RingnummerData.Ringnummer)
            Else
                LoadBeobachtung(_frmSearchRing.GUID_Daten)
            End If
        End Sub
        ''' <summary>
        ''' Tries the interpretations in a fixed order: GUID, then numeric ID_Daten, then file
        ''' number (Aktenzeichen), then space-separated ring tokens. It returns True as soon as one
        ''' of them loads a ring. Empty or whitespace-only text returns False at once.
        ''' </summary>
        Public Function SearchItem(SearchText As String) As Boolean
            Dim InfoData() As String
            Dim GUID_Daten As String

            If SearchText.Trim = "" Then Return False

            ' Text that parses as a GUID goes straight to LoadBeobachtung, and its result is
            ' final.
            If Standard.Components.clsGlobalFunctions.IsGUID(SearchText.Trim) Then
                Return LoadBeobachtung(SearchText.Trim)
            ElseIf Standard.BaseClasses.clsGlobalFunctions.IsNumber(SearchText.Trim) Then
                ' Numeric text is first tried as an ID_Daten. If no record matches, the same text
                ' is looked up as an Aktenzeichen in tblDatenZusatz.
                If LoadBeobachtung(ID_Daten:=CLng(SearchText.Trim)) Then
                    'Geht davon aus, dass nur bei Wiederfunden eine ID_Daten hat
                    Return True
                Else
                    'Aktenzeichen: Dann die GUID_Daten anhand vom Aktezeichenähnlichken Code heraussuchen

                    GUID_Daten = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDatenZusatz",
                                                                                     "Aktenzeichen=" & Standard.Components.clsGlobalFunctions.FormatValue(SearchText, True, True, "", , False, False, False), 0, Nothing, True), "").ToString

                    'Quick-Fix für alten code, bis Funktion überarbeitet ist
                    If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then Return LoadBeobachtung(GUID_Daten:=GUID_Daten)


                End If
            End If

            ' Splits on single spaces, so "A 123" gives two tokens and "A B 0123" gives three. Two
            ' spaces in a row produce an empty token, which changes the count and therefore the
            ' branch taken below.
            InfoData = SearchText.Split(" "c)
            ' NZ turns a missing lookup result into an empty string, so GUID_Empty decides whether
            ' an Aktenzeichen match was found.
            GUID_Daten = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDatenZusatz",
                                                       "Aktenzeichen=" & Standard.Components.clsGlobalFunctions.FormatValue(SearchText, True, True, "", , False, False, False), 0, Nothing, True), "").ToString

            'Quick-Fix für alten code, bis Funktion überarbeitet ist
            If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then Return LoadBeobachtung(GUID_Daten:=GUID_Daten)

            ' With two tokens, the first is looked up as a ringing-centre code.
            If InfoData.Length = 2 Then

                'Vom Benutzer wurde eine Zentrale und eine Seriennummer angegeben
                Dim ZentrumBeringung As BaseClasses.clsBirdBaseZentrale
                ZentrumBeringung = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(InfoData(0))

                ' For a known centre, a ring is loaded only when that centre is not the home
                ' centre and the K.A. option is on. It then uses series "K.A." and the second
                ' token as the number. In every other case this branch falls through to Return
                ' False.
                If Not Standard.Components.clsGlobalFunctions.GUID_Empty(ZentrumBeringung.GUID_Zentrale) Then

                    If Not ZentrumBeringung.IsHomeZentrale And _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                        If LoadRingnummer(InfoData(0).Trim.ToUpper, "K.A.", InfoData(1).Trim.ToUpper) Then Return True
                    End If

                Else
                    'Vom benutzer wurde nur die Nummer der Beringung angegeben, also muss zuerst in der HomeZentrale gesucht werden

                    Dim Ringnummer As String = InfoData(1).Trim.ToUpper
                    ' When the first token is not a known centre, it is treated as a ring series
                    ' at the home centre. Leading zeros are stripped from the number, so "0012345"
                    ' becomes "12345". An all-zero number ends up empty.
                    Do While Ringnummer.StartsWith("0") : Ringnummer = Ringnummer.Substring(1) : Loop

                    ' The home centre is passed as the centre, with the first token as the series.
                    If LoadRingnummer(_App.NetObjects.BirdBaseZentralen.HomeZentrale, InfoData(0).Trim.ToUpper, Ringnummer) Then Return True
                End If

            ElseIf InfoData.Length = 3 Then
                'Vom Benutzer wurden Zentrale, Ringserie und Nummer angegeben

                'zuerst mal so schreiben, wie es eingegeben wurde
                If LoadRingnummer(InfoData(0).Trim.ToUpper, InfoData(1).Trim.ToUpper, InfoData(2).Trim.ToUpper) Then Return True

                ' With three tokens, the number is first tried exactly as typed. Only if that
                ' fails is it tried again without leading zeros; for example "0042" is tried
                ' first, then "42".
                Dim Ringnummer As String = InfoData(2).Trim.ToUpper
                Do While Ringnummer.StartsWith("0") : Ringnummer = Ringnummer.Substring(1) : Loop
                If LoadRingnummer(InfoData(0).Trim.ToUpper, InfoData(1).Trim.ToUpper, Ringnummer) Then Return True
            End If

            ' Reached when no interpretation loaded a ring.
            Return False

        End Function
        ''' <summary>
        ''' Looks up a tblDaten record by GUID, or else by a positive ID, and reads its centre,
        ''' series and number. It then loads that ring with the record's GUID preselected. It
        ''' returns False when neither key is given or when no row matches.
        ''' </summary>
        Public Function LoadBeobachtung(Optional GUID_Daten As String = "", Optional ID_Daten As Long = 0) As Boolean
            Dim ds As DataSet

            If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
                ' The GUID is formatted for the current OLE DB connection by FormatGUID before it
                ' is put into the WHERE clause.
                ds = _App.Database.GetDataset("SELECT Zentrale AS Zentrale, Ringserie AS Ringserie, Ringnummer AS Ringnummer, GUID_Daten AS GUID_Daten" &
                                              " FROM tblDaten" &
                                              " WHERE GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True))
            ElseIf ID_Daten > 0 Then
                ds = _App.Database.GetDataset("SELECT Zentrale AS Zentrale, Ringserie AS Ringserie, Ringnummer AS Ringnummer, GUID_Daten AS GUID_Daten" &
                                              " FROM tblDaten" &
                                              " WHERE ID_Daten=" & ID_Daten)
            Else
                Return False
            End If

            If ds Is Nothing Then
                Return False
            ElseIf ds.Tables(0).Rows.Count = 0 Then
                Return False
            Else
                ' Only the first row is used. Null fields become empty strings before they are
                ' passed to LoadRingnummer.
                Return LoadRingnummer(CStr(Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(0).Item("Zentrale"), "")),
                                              CStr(Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(0).Item("Ringserie"), "")),
                                              CStr(Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(0).Item("Ringnummer"), "")),
                                              Standard.Components.clsGlobalFunctions.NZ(ds.Tables(0).Rows(0).Item("GUID_Daten"), "").ToString)
            End If
        End Function

        ''' <summary>
        ''' Asks for EURING 2000+ text, parses it into one observation and opens the edit form with
        ''' it. After OK it switches the ring if the parsed one differs, then resets and reloads all
        ''' data and raises RingnummerChanged.
        ''' </summary>
        Public Sub Beringung_Create_From_Euring()
            Dim Beobachtung As BaseClasses.clsBirdBaseBeobachtung
            Dim frmZuweisung As New Standard.Components.Forms.frmInputExt
            Dim EuringLine As String = ""

            With frmZuweisung
                .Text = _App.Version.AppTitle
                .Caption = "Bitte fügen Sie hier den Euring 2000+ Code ein:"
                .HeaderText = "Beobachtung aus Euring 2000+ Code"
                .Height = 250
                .Width = 500
                .IsMultiLine = True
                .IsReadOnly = False
                .IsShowCaption = True
                .IsShowHeader = True
            End With

            ' The input dialog is disposed on both the cancel path and the OK path. The edit form,
            ' by contrast, is kept for reuse.
            If Not frmZuweisung.ShowDialog(Me) = DialogResult.OK Then frmZuweisung.Dispose() : Return
            EuringLine = frmZuweisung.Value
            frmZuweisung.Dispose()
            ' Whitespace-only input ends the method without any message.
            If EuringLine.Trim = "" Then Return

            Beobachtung = Converter.LineToBeobachtung(EuringLine, Interfaces.clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus, True, 0)
            ' A Nothing result from the converter is the only case that shows the parse warning.
            If Beobachtung Is Nothing Then
                MessageBox.Show("Der angegebene Euring 2000+ Code konnte nicht interpretiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            Else
                If _frmEditBeobachtung Is Nothing Then _frmEditBeobachtung = New frmEditBeobachtung(_App)
                With _frmEditBeobachtung
                    ' The wait cursor is set on the edit form itself before RefreshForm fills it.
                    .UseWaitCursor = True
                    .Cursor = Cursors.WaitCursor
                    .Beobachtung = Beobachtung
                    .IsWriteProtected = False
                    .RefreshForm(False)
                End With
                If Not _frmEditBeobachtung.ShowDialog(Me) = DialogResult.OK Then Return

                'Prüfen, ob sich die Ringnummer geändert hat
                If Not (Beobachtungen.RingnummerText(True, False, "").Trim.ToLower = Beobachtung.RingnummerText(True, False, "").Trim.ToLower) Then
                    Beobachtungen.SetNewRingnummer(Beobachtung.Zentrale, Beobachtung.Ringserie, Beobachtung.Ringnummer, True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)
                End If
                ' ResetAll runs whether or not the ring changed, so the new record is always
                ' reread.
                Beobachtungen.ResetAll(True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)

                ReloadData(True, "")

                RaiseEvent RingnummerChanged()
            End If
        End Sub
        ''' <summary>
        ''' Main entry for showing a ring. If SetNewRingnummer fails, it returns False and leaves
        ''' the text box and grid untouched. On success it updates the ring text, reloads the grid
        ''' with an optional preselected record, raises RingnummerChanged and refreshes buttons,
        ''' focus and details.
        ''' </summary>
        Public Function LoadRingnummer(Zentrale As String, Ringserie As String, Ringnummer As String, Optional GUID_Daten_Selected As String = "") As Boolean
            If Not _Beobachtungen.SetNewRingnummer(Zentrale, Ringserie, Ringnummer, True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad) Then
                Return False
            Else
                txtRingnummer.Value = _Beobachtungen.RingnummerText(False, False, "")
                ReloadData(False, GUID_Daten_Selected)

                ' The flag is raised again around the event and refresh calls, so detail-timer
                ' ticks during this stretch return without loading.
                _LoadInProgress = True
                RaiseEvent RingnummerChanged()
                RefreshButtons()

                ' Focus moves to the ring box only when a ringing record exists and either no GUID
                ' was given or the GUID is not among the recoveries (index -1). A selected
                ' recovery therefore does not move the focus.
                If _Beobachtungen.HasBeringung Then
                    If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten_Selected) Then
                        txtRingnummer.Focus()
                    Else
                        If _Beobachtungen.Wiederfund_Get_Index(GUID_Daten_Selected) = -1 Then
                            txtRingnummer.Focus()
                        End If
                    End If
                End If
                ' RefreshDetails only restarts the detail timer. The details themselves load in a
                ' later tick that finds _LoadInProgress False.
                Me.RefreshDetails()

                _LoadInProgress = False

                Return True
            End If
        End Function
#End Region

#Region "Details"
#Region "Add Remove DetailPages"

        ''' <summary>
        ''' One-shot handler: the timer stops itself first, so each RefreshDetails call leads to at
        ''' most one detail load. Nothing loads while details are hidden or a load is in progress.
        ''' </summary>
        Private Sub _Timer_LoadDetails_Tick(sender As Object, e As EventArgs) Handles _Timer_LoadDetails.Tick

            With _Timer_LoadDetails
                .Stop()
                .Enabled = False
            End With

            If Not IsShowDetails Then Return

            'Automatisches Laden der Details soll verhindert werden, wenn durch einen Reload 
            'der Ringnummer die Grid sowieso sofort neu gefüllt werden muss.
            If _LoadInProgress Then Return

            With CtlBirdBaseDetails
                .Beobachtungen = Beobachtungen

                ' The Tag holds the GUID that RefreshDetails stored. An empty Tag shows details
                ' with no recovery selected.
                If Not _Timer_LoadDetails.Tag.ToString.Trim = "" Then
                    .Wiederfund = .Beobachtungen.Wiederfund_Beobachtung(_Timer_LoadDetails.Tag.ToString.Trim)
                Else
                    .Wiederfund = Nothing
                End If

                .RefreshData(True)
            End With

        End Sub 'Private Sub _Timer_LoadDetails_Tick(sender As Object, e As EventArgs)

#End Region

        ''' <summary>
        ''' Loading is deferred through the timer, so quick selection changes restart it and only
        ''' the last selection is loaded.
        ''' </summary>
        Public Sub RefreshDetails()
            'Verhindern, dass die Details mehrfach neu geladen werden, wenn sich 
            'die Selektion nicht geändert hat.
            If Not Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_Daten_Selected) Then
                If Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Daten_Selected, GridGroupingControl.SelectedValues("GUID_Daten", "|", False)) Then Return
            End If

            ' The selected GUID is read through the control's indexer. Any value that is not a
            ' valid GUID is stored as empty.
            _GUID_Daten_Selected = Me("GUID_Daten")
            If Not Standard.Components.clsGlobalFunctions.IsGUID(_GUID_Daten_Selected) Then _GUID_Daten_Selected = ""

            With _Timer_LoadDetails
                .Stop()
                ' The timer starts with the last interval set, so the tick comes about 100 ms
                ' after the most recent call.
                .Interval = 500
                .Tag = _GUID_Daten_Selected
                .Interval = 100
                .Enabled = True
                .Start()
            End With

        End Sub
#End Region

#Region "Ringverwaltung"
#Region "Edit"
        ''' <summary>
        ''' Edits the ring's existing ringing record, or a new ringing record prefilled with the
        ''' current ring when none exists. The wait cursor is reset on every exit path.
        ''' </summary>
        Public Sub Beringung_Edit()
            Dim Beobachtung As BaseClasses.clsBirdBaseBeobachtung = Nothing

            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the form work starts.
            System.Windows.Forms.Application.DoEvents()

            If Beobachtungen.HasBeringung Then
                Beobachtung = Beobachtungen.Beringung

            Else
                Beobachtung = New BaseClasses.clsBirdBaseBeobachtung(_App)
                With Beobachtung
                    .ID_FundTyp = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp.Beringung
                    .Zentrale = Beobachtungen.Ringnummer.Zentrale
                    .Ringserie = Beobachtungen.Ringnummer.Ringserie
                    .Ringnummer = Beobachtungen.Ringnummer.Ringnummer
                End With
            End If

            If Beobachtung Is Nothing Then
                UseWaitCursor = False
                Cursor = Cursors.Default
                Return
            End If

            If _frmEditBeobachtung Is Nothing Then _frmEditBeobachtung = New frmEditBeobachtung(_App)
            With _frmEditBeobachtung
                .Beobachtung = Beobachtung
                .IsWriteProtected = False
                .RefreshForm(False)
            End With
            If Not _frmEditBeobachtung.ShowDialog(Me) = DialogResult.OK Then
                UseWaitCursor = False
                Cursor = Cursors.Default
                Return
            End If

            ' The ring is read from the record as saved in the form, so a ring changed in the
            ' dialog moves the view to that ring. The edited record is then reselected.
            Beobachtungen.SetNewRingnummer(_frmEditBeobachtung.Beobachtung.Zentrale, _frmEditBeobachtung.Beobachtung.Ringserie, _frmEditBeobachtung.Beobachtung.Ringnummer, True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)
            ReloadData(True, _frmEditBeobachtung.Beobachtung.GUID_Daten)
            RaiseEvent RingnummerChanged()

            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()

        End Sub
#End Region


        ''' <summary>
        ''' Two dialogs in sequence: the create form collects the ring data for a ringing, then the
        ''' edit form edits a new ringing record built from it. After OK the ring is loaded and the
        ''' grid is reloaded without a selection.
        ''' </summary>
        Public Sub Beringung_Create(IsHomeZentrale As Boolean)
            Dim RingnummerData As BaseClasses.clsBirdBaseRingnummer
            Dim Beobachtung As BaseClasses.clsBirdBaseBeobachtung

            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()

            If _frmCreateBeobachtung Is Nothing Then _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
            With _frmCreateBeobachtung
                .IsHomeZentrale = IsHomeZentrale
                .IsBeringung = True
            End With
            If Not _frmCreateBeobachtung.ShowDialog(Me) = DialogResult.OK Then
                UseWaitCursor = False
                Cursor = Cursors.Default
                Return
            End If
            RingnummerData = _frmCreateBeobachtung.RingnummerData
            If RingnummerData Is Nothing Then
                UseWaitCursor = False
                Cursor = Cursors.Default
                Return
            End If
            ' The wait cursor is set again after the create dialog closes, before the edit form is
            ' prepared.
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()

            Beobachtung = New BaseClasses.clsBirdBaseBeobachtung(_App)
            With Beobachtung
                .ID_FundTyp = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp.Beringung
                .Zentrale = RingnummerData.Zentrale
                .Ringserie = RingnummerData.Ringserie
                .Ringnummer = RingnummerData.Ringnummer
            End With

            If _frmEditBeobachtung Is Nothing Then _frmEditBeobachtung = New frmEditBeobachtung(_App)
            With _frmEditBeobachtung
                .Beobachtung = Beobachtung
                .IsWriteProtected = False
                .RefreshForm(False)
            End With
            If Not _frmEditBeobachtung.ShowDialog(Me) = DialogResult.OK Then
                UseWaitCursor = False
                Cursor = Cursors.Default
                Return
            End If

            ' The ring entered in the create dialog is loaded here, not any ring values changed
            ' later in the edit form.
            Beobachtungen.SetNewRingnummer(RingnummerData.Zentrale, RingnummerData.Ringserie, RingnummerData.Ringnummer, True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)
            ReloadData(True, "")
            RaiseEvent RingnummerChanged()
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()

        End Sub
#End Region

#Region "Wiederfunde"
#Region "Create"
        ''' <summary>
        ''' Creates a recovery record. The entered ring is loaded into a temporary collection to get
        ''' its ringing record and first species, so the current collection changes only after OK.
        ''' ID_Art and ID_Geschlecht default to 0 and override the record's values only when
        ''' positive.
        ''' </summary>
        Public Sub Wiederfund_Create(IsHomeZentrale As Boolean, Optional ID_Art As Integer = Nothing, Optional ID_Geschlecht As Integer = Nothing)
            Dim RingnummerData As BaseClasses.clsBirdBaseRingnummer
            Dim Beobachtung As BaseClasses.clsBirdBaseBeobachtung
            Dim BeobachtungenTemp As BaseClasses.clsBirdBaseBeobachtungen

            If _frmCreateBeobachtung Is Nothing Then _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
            With _frmCreateBeobachtung
                .IsHomeZentrale = IsHomeZentrale
                .IsBeringung = False
            End With
            If Not _frmCreateBeobachtung.ShowDialog(Me) = DialogResult.OK Then Return
            RingnummerData = _frmCreateBeobachtung.RingnummerData
            If RingnummerData Is Nothing Then Return

            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            BeobachtungenTemp = New BaseClasses.clsBirdBaseBeobachtungen(_App)
            ' This overload takes the ring data object. Its last argument is False, where the main
            ' collection's calls pass the Korrekturdata option.
            BeobachtungenTemp.SetNewRingnummer(RingnummerData, True, "", True, False)

            Beobachtung = New BaseClasses.clsBirdBaseBeobachtung(_App)
            With Beobachtung
                .ID_FundTyp = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp.Wiederfund
                .Zentrale = RingnummerData.Zentrale
                .Ringserie = RingnummerData.Ringserie
                .Ringnummer = RingnummerData.Ringnummer
                ' The species defaults to the first one in the temporary collection, and a
                ' positive ID_Art passed by the caller overrides it.
                .ID_Art = BeobachtungenTemp.First_ID_Art

                If ID_Art > 0 Then .ID_Art = ID_Art
                If ID_Geschlecht > 0 Then .ID_Geschlecht = ID_Geschlecht
            End With

            If _frmEditBeobachtung Is Nothing Then _frmEditBeobachtung = New frmEditBeobachtung(_App)
            With _frmEditBeobachtung
                ' The edit form receives the ring's ringing record as well as the new recovery.
                .Beringung = BeobachtungenTemp.Beringung
                .Beobachtung = Beobachtung
                .IsWriteProtected = False
                .RefreshForm(False)
            End With
            If Not _frmEditBeobachtung.ShowDialog(Me) = DialogResult.OK Then
                UseWaitCursor = False
                Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()

                Return
            End If

            ' After OK the main collection switches to the ring on the saved record, and the grid
            ' reloads with that record selected.
            Beobachtungen.SetNewRingnummer(_frmEditBeobachtung.Beobachtung.Zentrale, _frmEditBeobachtung.Beobachtung.Ringserie, _frmEditBeobachtung.Beobachtung.Ringnummer, True, "", True, _App.Optionen.BirdBaseSettings.IsUpdateKorrekturdataOnLoad)
            ReloadData(True, _frmEditBeobachtung.Beobachtung.GUID_Daten)
            RaiseEvent RingnummerChanged()

            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()

        End Sub
        ''' <summary>
        ''' Builds a summary PDF through BriefEditor, with the summary included, the life history
        ''' left out and no letter type. It then shows the PDF in a new, non-modal viewer. An empty
        ''' GUID returns at once.
        ''' </summary>
        Public Sub ShowPDF_Zusammenfassung(GUID_Daten As String)
            Dim Pdfdoc As Standard.PDF.SyncfusionPDF.PDFDocument
            Dim Aktenzeichen As String = ""

            Dim frmPDF As Standard.Components.Forms.DevEx.frmShowPDF = Nothing

            If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then Return

            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            ' Continues only when the ring has a ringing record or at least one recovery.
            ' Otherwise the cursor is reset and nothing is shown.
            If Beobachtungen.HasBeringung Then
                Aktenzeichen = Beobachtungen.Beringung.Aktenzeichen
            ElseIf Beobachtungen.Wiederfunde_Count > 0 And Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
                Aktenzeichen = Beobachtungen.Wiederfund_Beobachtung(GUID_Daten).Aktenzeichen
            Else
                UseWaitCursor = False
                Cursor = Cursors.Default
                Return
            End If

            ' Every BriefEditor property used for the document is assigned before GetPDFDocument,
            ' so values from an earlier call are replaced.
            BriefEditor.GUID_Daten = GUID_Daten
            BriefEditor.InsertLebensgeschichte = False
            BriefEditor.InsertZusammenfassung = True
            BriefEditor.Beobachtungen = Beobachtungen
            BriefEditor.GUID_Beobachter = ""
            Pdfdoc = BriefEditor.GetPDFDocument(BaseClasses.clsEnums.eBrieftypen.KeinBrief)

            ' A new viewer is created on each call. It is shown before the document is loaded into
            ' it.
            frmPDF = New Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
            With frmPDF
                .Text = _App.Version.AppTitle
                .Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.Synchronise16)
                .ShowIcon = True
                .Show()
                .LoadDocument(Pdfdoc)
            End With

            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Sub
        ''' <summary>
        ''' Opens the letter dialog for a record of the current ring. Afterwards it reloads the grid
        ''' from a fresh dataset with the same record reselected, and refreshes the details only
        ''' when they show letters.
        ''' </summary>
        Public Sub ShowPDF_Briefdruck(GUID_Daten As String)
            Dim frmAddBrief As frmCreateBrief
            Dim ErrorInfo As String = ""

            ErrorInfo = "10"
            If Beobachtungen Is Nothing Then Return
            If Beobachtungen.RingnummerText(True, False, "").Trim = "" Then Return
            If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then Return
            If Beobachtungen Is Nothing Then Return

            ErrorInfo = "20"
            If Beobachtungen.HasBeringung Then
                ' No letter dialog is opened for the ringing record itself.
                If Standard.Components.clsGlobalFunctions.GUID_Equal(Beobachtungen.Beringung_GUID_Daten, GUID_Daten) Then Return
            End If

            ErrorInfo = "30"
            frmAddBrief = New frmCreateBrief(_App)
            With frmAddBrief
                .Beobachtungen = Beobachtungen
                .GUID_Daten = GUID_Daten
            End With
            ' The dialog result is not checked, so the grid is reloaded after Cancel as well.
            frmAddBrief.ShowDialog(Me)
            frmAddBrief.Dispose()

            ErrorInfo = "40"
            FillDataGrid(True, GUID_Daten)

            ErrorInfo = "50"
            If CtlBirdBaseDetails.DisplayMode = UserControls.BirdBase_Details.eDisplayMode.Briefe Then
                CtlBirdBaseDetails.RefreshData(True)
            End If

        End Sub
#End Region

#End Region

    End Class
End Namespace
