' Shows bat banding records (a clsBatBaseBeobachtungen kept in _Beringungen) in a read-only grid
' and in edit fields, writes edits back, and moves between records. Init must run first and runs
' only once: it creates _Beringungen with the filter from CtlBatBaseDetails, loads the first
' record, configures the grid, and then calls RefreshForm and RefreshDetails. Navigate saves the
' current record through Beringung_Store before it moves, then refreshes the form and details and
' raises RingnummerChanged. The flags _LoadInProgress, _SelectionInProgress and
' _NavigationInProgress are shared state: the value-changed handlers return early while a load
' runs, and Navigate refuses to run during a load or another navigation. The key handlers restore
' a single field to its stored value on Escape and page through records with PageUp and PageDown.
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors.Container
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.Forms.Fauna.Wiederfunde.DevEx
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.MultiBaseCS.Forms.GIS.DevEx
Imports NORNERIO.Standard.Controls.DevEx.GridEx
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Interfaces.Interfaces
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms.GIS
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.Forms.BatBase
Imports NORNERIO.MultiBaseCS.Forms.Fauna.Beringung.DevEx
Imports NORNERIO.Standard.Components.CustomDataGridView
Imports NORNERIO.Standard.RessourcenFiles

Namespace BatBase.DevEx
Partial Public Class ctlBatBase
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Form laden und Daten einlesen"

    ''' <summary>
    ''' Füllt das GridDataControl neu
    ''' </summary>
    Private Sub FillDataGrid(Optional ReloadDataset As Boolean = False)
        ' Both flags are set before the grid is touched, so handlers that check them can ignore
        ' the selection and value changes raised while the data source is replaced; both exit
        ' paths below clear them again.
        _LoadInProgress = True
        _SelectionInProgress = True

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        ' With ReloadDataset True, the cached dataset is reset so that the Dataset property read
        ' next fetches again; with False the existing dataset is rebound as it is.
        If ReloadDataset Then
            _Beringungen.Dataset.ResetDataset()
        End If

        'Get new dataset
        Dim NewDT As System.Data.DataSet = _Beringungen.Dataset.Dataset
        ' A Nothing dataset ends the refill early: cursor and flags are restored and the grid
        ' keeps whatever source it had.
        If NewDT Is Nothing Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            _LoadInProgress = False
            _SelectionInProgress = False
            Exit Sub
        End If

        ' Display options are re-read from the settings on every fill, so option changes show up
        ' on the next reload.
        SetGridOptions()
        With GridGroupingControl
            .BeginUpdate()
            ' Only the first table of the dataset is bound to the grid.
            .SetDataSource(NewDT.Tables(0), False, True)
        End With

        ' The coordinate system is switched to the EPSG code from the view settings only when it
        ' differs, and the xWGS84/yWGS84 headings then take that system's axis labels, so the
        ' headings follow the chosen projection rather than the column names.
        If _App.NetObjects.CoordSys.EPSG <> _App.Optionen.ViewSettings.EPSG Then _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)
        If GridGroupingControl.Column_Contains("xWGS84") Then GridGroupingControl.SpalteUeberschrift("xWGS84") = _App.NetObjects.CoordSys.LabelX
        If GridGroupingControl.Column_Contains("yWGS84") Then GridGroupingControl.SpalteUeberschrift("yWGS84") = _App.NetObjects.CoordSys.LabelY
        ' The selection is cleared while both flags are still True, so selection handlers that
        ' check them can skip this change; EndUpdate below closes the BeginUpdate above.
        GridGroupingControl.AuswahlLeeren()
        _LoadInProgress = False
        _SelectionInProgress = False
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        _LoadInProgress = False
    End Sub

#End Region

#Region "Filter"

    ''' <summary>
    ''' Filter anwenden (ohne GUI)
    ''' </summary>
    Public Function ApplyFilter() As Integer
        ' A scratch clsBatBaseBeobachtungen collects the filter first, so _Beringungen is only
        ' changed when that filter counts at least one record.
        Dim TmpBB As New clsBatBaseBeobachtungen(_App)
        ' The ring number filter is switched off in both branches; with the details filter
        ' enabled, mode, species, location and observer come from CtlBatBaseDetails, otherwise the
        ' mode is BeobachterOrtArtUnabhängig with species 0 and empty GUIDs.
        If CtlBatBaseDetails.Filter_Enabled Then
            With TmpBB
                .Filter_Ringnummer_Wildcards = False
                .Filter_Ringnummer = ""
                .Filter_Modus = CtlBatBaseDetails.Filter_Modus
                .Filter_ID_Art = CtlBatBaseDetails.Filter_ID_Art
                .Filter_GUID_Ort = CtlBatBaseDetails.Filter_GUID_Ort
                .Filter_GUID_Beobachter = CtlBatBaseDetails.Filter_GUID_Beobachter
            End With
        Else
            With TmpBB
                .Filter_Ringnummer_Wildcards = False
                .Filter_Ringnummer = ""
                .Filter_Modus = eBatBaseFilterModus.BeobachterOrtArtUnabhängig
                .Filter_ID_Art = 0
                .Filter_GUID_Ort = ""
                .Filter_GUID_Beobachter = ""
            End With
        End If
        ' When CountFilterProperies is 0 the user sees a no-hits message and 0 is returned,
        ' leaving _Beringungen, the current record and the grid as they were.
        If TmpBB.CountFilterProperies = 0 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Treffer", "Diese Filter liefert keine Treffer.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return 0
        End If
        ' The filter is copied value by value onto the live object; when Load_First succeeds, the
        ' result is the row count from Count_NumberOfRows(True), and form and details are
        ' refreshed without reloading combos.
        With _Beringungen
            .Filter_Ringnummer_Wildcards = TmpBB.Filter_Ringnummer_Wildcards
            .Filter_Ringnummer = TmpBB.Filter_Ringnummer
            .Filter_Modus = TmpBB.Filter_Modus
            .Filter_ID_Art = TmpBB.Filter_ID_Art
            .Filter_GUID_Ort = TmpBB.Filter_GUID_Ort
            .Filter_GUID_Beobachter = TmpBB.Filter_GUID_Beobachter
            If .Load_First() Then
                ApplyFilter = Count_NumberOfRows(True)
                RefreshForm(False)
                RefreshDetails(False)
                Exit Function
            End If
        End With
        ' When Load_First fails, the new filter values stay on _Beringungen but nothing is
        ' refreshed, and Nothing converts to 0 for this Integer result.
        Return Nothing
    End Function

#End Region

#Region "Grid"


    ''' <summary>
    ''' Copies alternate row colour, grid lines, item size and font from the application options
    ''' onto the grid; FillDataGrid calls it before each rebind.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            'Set Listitemfont and size
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub
#End Region

#Region "Events aus Kopfdaten"


#End Region


    ''' <summary>
    ''' Fills the read-only fields from the loaded record: the species names from its Art, and the
    ''' birth date from Zusatz.Geburt. The date is emptied first, so a record without a date does
    ''' not keep the previous record's value.
    ''' </summary>
    Private Sub ReloadData_Zusatz()
        'Art/Alter reagieren anders, da man hier nie mehr wählen kann
        txtArtDeutsch.Value = _Beringungen.Beringung_Data.Art.Art_Deutsch
        txtArtWissenschaftlich.Value = _Beringungen.Beringung_Data.Art.Art_Wissenschaftlich
        txtGeburtsdatum.Value = ""
        If _Beringungen.Beringung_Data.Zusatz.Geburt.HasValue = True Then txtGeburtsdatum.Value = _Beringungen.Beringung_Data.Zusatz.Geburt.Value
    End Sub


#Region "Navigation"

    ''' <summary>
    ''' Aktuelle Beringung speichern
    ''' </summary>

    Private Function StoreData() As Boolean
        'Save
        If CanEditBeringung = False Then Return False

        ' Returns False without touching data when CanEditBeringung is False. Otherwise control
        ' values are written straight into Beringung_Data, and they stay there in memory even when
        ' CanStore or Store below fails.
        CloseCombos()
        With _Beringungen.Beringung_Data
            .SetNewRingnummer(txtRingnummer.Value.Trim)
            ' The date is only overwritten when HatDatum is True; otherwise the loaded date is
            ' kept.
            If HatDatum = True Then .Datum = txtBeringungsdatum.DateTime
            ' A dot is turned into a comma before CDbl_DE, so "7.5" and "7,5" reach it in the same
            ' form; text that fails IsNumber clears the value to Nothing.
            If IsNumber(txtMasse.Value) Then
                .Masse = CDbl_DE(txtMasse.Value.Trim.Replace(".", ","))
            Else
                .Masse = Nothing
            End If
            If IsNumber(txtUnterarmlaenge.Value) Then
                .LenUnterarm = CDbl_DE(txtUnterarmlaenge.Value.Trim.Replace(".", ","))
            Else
                .LenUnterarm = Nothing
            End If
            If IsNumber(txtLange5Finger.Value) Then
                .Len5Finger = CDbl_DE(txtLange5Finger.Value.Trim.Replace(".", ","))
            Else
                .Len5Finger = Nothing
            End If
            .Bemerkung = txtBemerkung.Value.Trim

            ' Observer and location keys are taken from the lookup controls through Wert and
            ' normalised with FormatGUID_Std.
            .GUID_Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Wert(txtBeringer))
            .GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Wert(txtOrt))
            ' Unlike the measurements, these IDs are only assigned when the control holds a
            ' number, so empty or non-numeric input keeps the ID that was loaded.
            If IsNumber(txtArt.Value) Then .ID_Art = txtArt.Value 'Processed like a Foreign Key
            If IsNumber(cboGeschlecht.Value) Then .Zusatz.Geschlecht = cboGeschlecht.Value
            If IsNumber(txtAlter.Value) Then .ID_Alter = txtAlter.Value
            If IsNumber(txtReproduktion.Value) Then .ID_Reproduktion = txtReproduktion.Value
            If IsNumber(txtQuartier.Value) Then .ID_Quartiertyp = txtQuartier.Value
            If IsNumber(txtHabitat.Value) Then .ID_Habitat = txtHabitat.Value
            If IsNumber(txtBiotop.Value) Then .Zusatz.ID_Biotop = txtBiotop.Value
            If IsNumber(txtZustand.Value) Then .ID_Verhalten = txtZustand.Value

            ' The flag is True only when txtKarteGesendet holds exactly "1".
            .Zusatz.Flag_Benachrichtigt = CBool(txtKarteGesendet.Value = CStr(1))

            ' Every record stored through this method gets fund type BatBase.
            .ID_FundTyp = clsEnums.eFundTyp.BatBase 'Funddetails werden nicht eingegeben.

            ' When CanStore is False, the user is warned that a banding with this ring number or
            ' data already exists, and nothing is stored.
            If _Beringungen.Beringung_Data.CanStore = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten können nicht gespeichert werden." & vbNewLine & vbNewLine &
                                        "Es ist bereits eine Beringung mit dieser Ringnummer oder diesen Beringungsdaten in der Datenbank vorhanden." & vbNewLine &
                                        "Bitte prüfen Sie gegebenenfalls auch Beobachtungen im Papierkorb.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                Return False
            End If

            ' After a successful Store(True), a new record is no longer flagged as new; the grid
            ' and form are left for the callers to refresh.
            If .Store(True) Then
                If Beringung_IsNew = True Then _IsNewBeringung = False

                'Refresh de wirden hier nicht aufgefrischt.
                Return True
            Else
                Return False
            End If
        End With
    End Function

    ''' <summary>
    ''' Aktualisiert das aus unsere Sicht aktuelle Formular
    ''' </summary>
    Public Sub RefreshForm(Optional RefreshCombos As Boolean = False)
        ' _LoadInProgress stays True while ReloadData writes into the controls, so the
        ' ValueChanged handlers ignore those writes.
        Dim Add As String = ""
        _LoadInProgress = True
        ReloadData(RefreshCombos)
        RefreshButtons()

        ' The caption comes from NumRows: 0 gives "Keine Wiederfunde"; 3 with IsDataValid False
        ' gives "3 Wiederfunde / Datenpflege für diese Beringung notwendig". The maintenance hint
        ' only appears for one or more rows.
        Select Case NumRows
            Case 0
                _Bars.Caption(1) = "Keine Wiederfunde"
            Case 1
                If _Beringungen.IsDataValid = False Then
                    Add = " / Datenpflege für diese Beringung notwendig"
                End If
                _Bars.Caption(1) = "1 Wiederfund" & Add
            Case Else
                If _Beringungen.IsDataValid = False Then
                    Add = " / Datenpflege für diese Beringung notwendig"
                End If
                _Bars.Caption(1) = NumRows & " Wiederfunde" & Add
        End Select
        ' After a reload the form counts as unchanged and not new, focus goes to the ring number,
        ' and an open Wiederfund edit form gets its combos refreshed.
        _HasChanged = False

        _IsNewBeringung = False
        txtRingnummer.Focus()
        If _frmEditBatBaseWiederfund IsNot Nothing Then _frmEditBatBaseWiederfund.RefreshCombos(False)
        _LoadInProgress = False
    End Sub
#End Region

#Region "Enumeration Selektor"
    ''' <summary>
    ''' The column selection dialog is created once and reused; its type list is cleared and rebuilt
    ''' on every call.
    ''' </summary>
    Public Sub ShowColumnSelector()
        Dim Reg As New clsRegistry

        If _ColSelection Is Nothing Then _ColSelection = New NORNERIO.MultiBaseCS.UserControls.DevEx.frmColumnSelection
        _ColSelection.Application = _App
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        _ColSelection.ClearTypes()

        'Now add Column's from all Type's
        Dim tField As String
        ' The default is StdFields trimmed and joined with "|"; fields A and B give "A|B".
        Dim FieldList As New Text.StringBuilder()
        For Each tField In _Beringungen.Dataset.StdFields
            If FieldList.ToString() = "" Then
                FieldList.Append(tField.ToString.Trim)
            Else
                FieldList.Append("|" & tField.ToString.Trim)
            End If
        Next
        ' The saved "Columns" registry value is read with that string as its default, so the
        ' standard fields are preselected when nothing has been saved.
        Dim Current As String = Reg.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", FieldList.ToString)

        'Get the selected data
        Dim colData = Current.Split("|"c)

        With _ColSelection
            .AddType("BatBase", 1)
            Dim ColumnIsSelected As Boolean
            ' Each non-blank field of AllFields is added under type "BatBase" with its caption,
            ' and it is marked selected when it matches a saved name, ignoring case and
            ' surrounding spaces.
            For Each tField In _Beringungen.Dataset.AllFields
                If tField.Trim = "" Then Continue For
                ColumnIsSelected = False
                For Each tColSelect In colData
                    If tColSelect.ToLower.Trim = tField.ToLower.Trim Then
                        ColumnIsSelected = True
                        Exit For
                    End If
                Next
                .AddTypeColumn("BatBase", _Beringungen.Dataset.ColumnCaption(tField.ToString.Trim), tField.ToString.Trim, ColumnIsSelected)
            Next
            .FillTypes()
            .SelectedType = 1
        End With

        Me.Cursor = Cursors.Default
        ' The dialog is shown modally; this method reads no result from it.
        _ColSelection.ShowDialog(Me)
        Me.Cursor = Cursors.Default
    End Sub
#End Region


#Region "Overrides"

    ''' <summary>
    ''' Returns at once without an application, without an OLE DB connection, or when already
    ''' initialised; _IsInit is set only after the grid and form have been filled.
    ''' </summary>
    Public Sub Init()
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _IsInit Then Exit Sub

        With _App.NetObjects.RessourcenFiles
            Kopfschaltflaechen.Knopf(grpAllgemein, cKnopf_ShowInMapBeringung).ImageOptions.Image = .GetImage(eIcons16.GlobeCOGO)
            Kopfschaltflaechen.Knopf(grpAllgemein, cKnopf_ShowInMapFlugstrecke).ImageOptions.Image = .GetImage(eIcons16.RoadmapClosedSecondary)
            Kopfschaltflaechen.Knopf(grpWiederfunde, cKnopf_AddWiederfund).ImageOptions.Image = .GetImage(eIcons16.Add)
            Kopfschaltflaechen.Knopf(grpWiederfunde, cKnopf_Datenpflege).ImageOptions.Image = .GetImage(eIcons16.ConnectionPool)
            Kopfschaltflaechen.Knopf(grpWiederfunde, cKnopf_ColumnSelector).ImageOptions.Image = .GetImage(eIcons16.ColumnSelector)
            Kopfschaltflaechen.Knopf(grpWiederfunde, cKnopf_ReloadList).ImageOptions.Image = .GetImage(eIcons16.Refresh)
        End With
        ' The details panel is collapsed according to IsShowBatBaseDetails, and the splitter
        ' position is read from the registry with 350 as the default.
        SplitterMain.CollapsePanel = SplitCollapsePanel.Panel2
        SplitterMain.Collapsed = Not Application.Optionen.AppSettings.IsShowBatBaseDetails
        SplitterMain.SplitterPosition = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 350)

        CtlBatBaseDetails.Application = _App
        ResetRingNummernFunctions() : ResetBatBaseKarten()
        CtlBatBaseDetails.Map_StatusBarVisible = False

        ' The record set is created here with the filter from the details control, and its dataset
        ' supplies the grid's standard columns, all columns and captions.
        _Beringungen = New clsBatBaseBeobachtungen(_App)
        With _Beringungen
            .Filter_Modus = CtlBatBaseDetails.Filter_Modus
            .Filter_ID_Art = CtlBatBaseDetails.Filter_ID_Art
            .Filter_GUID_Beobachter = CtlBatBaseDetails.Filter_GUID_Beobachter
            .Filter_GUID_Ort = CtlBatBaseDetails.Filter_GUID_Ort
            .Load_First()
            GridGroupingControl.SetStdColumns(.Dataset.StdFields)
            GridGroupingControl.SetAllColumns(.Dataset.AllFields)
            GridGroupingControl.ColumnCaptions = .Dataset.ColumnCaptions
        End With
        'Set Grid-Optionen
        With GridGroupingControl
            .AppTitle = _App.Version.AppTitle
            .RegistryName = Me.cRegistryName
            .IsReadOnly = True
            'Extra Breite NACH dem Laden (Überschreibt Standardbreiten)
            .FixedColumnWidths_Set("Datum", 100)
            ' Only Datum (100), Jahr (70) and MTB (50) get fixed widths; the other columns are
            ' sized automatically.
            .FixedColumnWidths_Set("Jahr", 70)
            .FixedColumnWidths_Set("MTB", 50)
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False

            'Berechtigung für Contextmenu, Spaltenselector und Spalten ausblenden
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .SelectionBackColor = _App.System.SelectionColor

            'Set Listitemfont and size
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

        ' The context menu is built only after the form is filled, and it must exist before it is
        ' handed to the grid.
        RefreshForm()
        CreateContextMenu()
        GridGroupingControl.ContextMenuDev = _ContextMenu_DataGridView

        _IsInit = True
        RefreshDetails()

        'Zusätzliche Kontrolle für Styles
        With txtArt
            ' The styles are cleared before they are added, so ID_TaxaStatus 1 shows strike-out
            ' and 2 shows italic without duplicate entries.
            .ClearStyles()
            .AddStyle("ID_TaxaStatus", CStr(1), Nothing, FontStyle.Strikeout)
            .AddStyle("ID_TaxaStatus", CStr(2), Nothing, FontStyle.Italic)
        End With
    End Sub


    ''' <summary>
    ''' Returns False only when blocked by a load or navigation in progress; otherwise it returns
    ''' True even when storing or loading failed, which is what the PageUp/PageDown handlers test.
    ''' </summary>
    Public Overloads Function Navigate(ByVal Direction As clsEnums.eNavigation) As Boolean
        If NavigationInProgress Then Return False
        If LoadInProgress Then Return False
        ' For each direction the current record is first stored with Beringung_Store(False); if
        ' that fails the record is not moved. After a successful Load the form and details are
        ' refreshed and RingnummerChanged is raised, while a failed Load keeps the current record
        ' without the event.
        _NavigationInProgress = True
        Select Case Direction
            Case clsEnums.eNavigation.First
                'Irgendwo ist eine Änderung => Immer speichern

                If Beringung_Store(False) Then
                    If _Beringungen.Load_First Then
                        RefreshForm()
                        RefreshDetails()
                        RaiseEvent RingnummerChanged()
                    End If
                End If
            Case clsEnums.eNavigation.Prev
                If Beringung_Store(False) Then
                    If _Beringungen.Load_Prev Then
                        RefreshForm()
                        RefreshDetails()
                        RaiseEvent RingnummerChanged()
                    End If
                End If
            Case clsEnums.eNavigation.Nex
                If Beringung_Store(False) Then
                    If _Beringungen.Load_Next Then
                        RefreshForm()
                        RefreshDetails()
                        RaiseEvent RingnummerChanged()
                    End If
                End If
            Case clsEnums.eNavigation.Last
                If Beringung_Store(False) Then
                    If _Beringungen.Load_Last Then
                        RefreshForm()
                        RefreshDetails()
                        RaiseEvent RingnummerChanged()
                    End If
                End If
            ' AddNew stores first and then calls Beringung_Add; no RingnummerChanged is raised
            ' here.
            Case clsEnums.eNavigation.AddNew
                If Beringung_Store(False) Then
                    Beringung_Add()
                End If


        End Select
        ' On every call that was not blocked, the flag is cleared and MustRefreshButtons is
        ' raised, whatever the outcome.
        _NavigationInProgress = False
        RaiseEvent MustRefreshButtons()
        Return True
    End Function


#End Region

#Region "Ereignisbehandlung"
#Region "FilterTextBox"

    Private Sub FilterTextBox_TextboxKeyDown(Sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtRingnummer.ControlKeyDown, txtOrt.ControlKeyDown, txtBeringer.ControlKeyDown, txtGeburtsdatum.ControlKeyDown, txtArtWissenschaftlich.ControlKeyDown, txtLange5Finger.ControlKeyDown,
                                                                                                               txtArtDeutsch.ControlKeyDown, txtBemerkung.ControlKeyDown, txtUnterarmlaenge.ControlKeyDown, txtMasse.ControlKeyDown, txtZustand.ControlKeyDown,
                                                                                                               txtReproduktion.ControlKeyDown, txtQuartier.ControlKeyDown, txtHabitat.ControlKeyDown, txtBiotop.ControlKeyDown, txtArt.ControlKeyDown,
                                                                                                               txtAlter.ControlKeyDown
        ' Escape restores only the sender's field from Beringung_Data: IDs through CStr, and
        ' nullable measurements through NZ, which gives "" when empty. Other senders such as
        ' txtArtDeutsch are unchanged, but the key is still marked handled.
        Select Case e.KeyCode
            Case Keys.Escape
                'Reset das Feld auf Originaldaten
                If Sender Is txtBeringer Then txtBeringer.Value = _Beringungen.Beringung_Data.GUID_Beobachter
                If Sender Is txtOrt Then txtOrt.Value = _Beringungen.Beringung_Data.GUID_Ort
                If Sender Is txtArt Then txtArt.Value = CStr(_Beringungen.Beringung_Data.ID_Art)
                If Sender Is txtAlter Then txtAlter.Value = CStr(_Beringungen.Beringung_Data.ID_Alter)
                If Sender Is txtReproduktion Then txtReproduktion.Value = CStr(_Beringungen.Beringung_Data.ID_Reproduktion)
                If Sender Is txtQuartier Then txtQuartier.Value = CStr(_Beringungen.Beringung_Data.ID_Quartiertyp)
                If Sender Is txtHabitat Then txtHabitat.Value = CStr(_Beringungen.Beringung_Data.ID_Habitat)
                If Sender Is txtBiotop Then txtBiotop.Value = CStr(_Beringungen.Beringung_Data.Zusatz.ID_Biotop)
                If Sender Is txtZustand Then txtZustand.Value = CStr(_Beringungen.Beringung_Data.ID_Verhalten)
                If Sender Is txtRingnummer Then txtRingnummer.Value = _Beringungen.Beringung_Data.Ringnummer
                If Sender Is txtMasse Then txtMasse.Value = NZ(_Beringungen.Beringung_Data.Masse, "")
                If Sender Is txtUnterarmlaenge Then txtUnterarmlaenge.Value = NZ(_Beringungen.Beringung_Data.LenUnterarm, "")
                If Sender Is txtLange5Finger Then txtLange5Finger.Value = NZ(_Beringungen.Beringung_Data.Len5Finger, "")
                If Sender Is txtBemerkung Then txtBemerkung.Value = _Beringungen.Beringung_Data.Bemerkung
                e.Handled = True
            Case Keys.PageUp
                ' PageUp and PageDown move to the previous or next record and select the ring
                ' number text when the move was not blocked.
                If Navigate(clsEnums.eNavigation.Prev) Then txtRingnummer.SelectAll()
                e.Handled = True
            Case Keys.PageDown
                If Navigate(clsEnums.eNavigation.Nex) Then txtRingnummer.SelectAll()
                e.Handled = True
        End Select
    End Sub

#End Region


    Private Sub txtBeringungsdatum_GotFocus(sender As Object, e As EventArgs) Handles txtBeringungsdatum.GotFocus
        ' Focusing the date clears the grid selection.
        GridGroupingControl.AuswahlLeeren()
    End Sub
    Private Sub txtBeringungsdatum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBeringungsdatum.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                'Reset auf letzten Wert
                txtBeringungsdatum.EditValue = If(_Beringungen.Beringung_Data.Datum.HasValue = False, Nothing, CObj(_Beringungen.Beringung_Data.Datum.Value))
                e.Handled = True
            Case Keys.PageUp
                If Navigate(clsEnums.eNavigation.Prev) Then txtRingnummer.SelectAll()
                e.Handled = True
            Case Keys.PageDown
                If Navigate(clsEnums.eNavigation.Nex) Then txtRingnummer.SelectAll()
                e.Handled = True
            ' End and Home are listed without any action, so e.Handled stays False for them.
            Case Keys.End
            Case Keys.Home
        End Select
    End Sub

#Region "Wenn Änderung => Daten übernehmen"

    ''' <summary>
    ''' Wenn Referenz auf andere Artnummer weiterleitet
    ''' </summary>
    Private Sub txtArt_ValueChanged() Handles txtArt.ValueChanged

        ' The ValueChanged handlers form a chain Beringer → Ort → Beringungsdatum → Art →
        ' Geschlecht: when the next field is still disabled, RefreshButtons may enable it, and
        ' focus then moves there. All of them return during loads.
        If _LoadInProgress Then Exit Sub
        'Danach nach nur-lesen Feldern filtern
        If cboGeschlecht.Enabled = False Then
            'Folgefelder nur updaten, wenns nicht edit-ready ist
            RefreshButtons()
            If cboGeschlecht.Enabled Then cboGeschlecht.Focus()
        Else
            RefreshButtons()
        End If


        'Art/Alter reagieren anders, da man hier nie mehr wählen kann
        txtArtDeutsch.Value = _Beringungen.Beringung_Data.Art.Art_Deutsch
        ' The species names are read from Beringung_Data.Art, not from txtArt itself.
        txtArtWissenschaftlich.Value = _Beringungen.Beringung_Data.Art.Art_Wissenschaftlich
        ' Marks the form dirty; RefreshForm resets this flag.
        _HasChanged = True
    End Sub
    Private Sub txtBeringer_ValueChanged() Handles txtBeringer.ValueChanged
        ' Same pattern as txtArt_ValueChanged, with txtOrt as the next field.
        If _LoadInProgress Then Exit Sub
        'Danach nach nur-lesen Feldern filtern

        If txtOrt.Enabled = False Then
            'Folgefelder nur updaten, wenns nicht edit-ready ist
            RefreshButtons()
            If txtOrt.Enabled Then txtOrt.FocusEditor()
        Else
            RefreshButtons()
        End If


        _HasChanged = True
    End Sub
    Private Sub txtOrt_ValueChanged() Handles txtOrt.ValueChanged

        ' Same pattern, with the banding date as the next field.
        If _LoadInProgress Then Exit Sub
        'Danach nach nur-lesen Feldern filtern

        If txtBeringungsdatum.Enabled = False Then
            'Folgefelder nur updaten, wenns nicht edit-ready ist
            RefreshButtons()
            If txtBeringungsdatum.Enabled Then txtBeringungsdatum.Focus()
        Else
            RefreshButtons()
        End If


        _HasChanged = True
    End Sub
    Private Sub txtBeringungsdatum_EditValueChanged() Handles txtBeringungsdatum.EditValueChanged

        ' Same pattern, with txtArt as the next field.
        If _LoadInProgress Then Exit Sub
        'Danach nach nur-lesen Feldern filtern

        If txtArt.Enabled = False Then
            'Folgefelder nur updaten, wenns nicht edit-ready ist
            RefreshButtons()
            If txtArt.Enabled Then txtArt.FocusEditor()
        Else
            RefreshButtons()
        End If
        _HasChanged = True

    End Sub



#End Region

#End Region


End Class
End Namespace
