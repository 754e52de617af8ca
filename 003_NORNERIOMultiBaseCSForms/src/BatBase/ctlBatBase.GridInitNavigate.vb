' Part of a user control for browsing and editing bat ringing records (Beringungen) together with
' their recaptures (Wiederfunde), which are shown in a grouping grid. Init builds a filtered
' clsBatBaseBeobachtungen collection, loads the first record, configures the grid and fills the
' form through RefreshForm. Navigate and the PageUp/PageDown key handlers store the current record
' with Beringung_Store before moving to another one. StoreData copies the edit fields back into
' Beringung_Data. The shared _LoadInProgress flag stops the ValueChanged handlers from marking the
' record as changed while the code itself fills the fields.
Imports System.Windows.Forms
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.RessourcenFiles


Namespace BatBase
Partial Public Class ctlBatBase
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Binds the first table of the collection's dataset to the grid. The grid is relabelled for
    ''' the configured coordinate system, and any selection is cleared. With ReloadDataset set, the
    ''' dataset is reset before it is read.
    ''' </summary>
    Private Sub FillDataGrid(Optional ReloadDataset As Boolean = False)

        ' Both flags stay set until binding has finished, so handlers that check _LoadInProgress
        ' (such as the ValueChanged handlers below) ignore events raised by the load.
        _LoadInProgress = True
        _SelectionInProgress = True

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        If ReloadDataset Then
            _Beringungen.Dataset.ResetDataset()
        End If

        Dim ds As DataSet = _Beringungen.Dataset.Dataset

        ' The early exit must undo both flags and the wait cursor itself, otherwise the control
        ' would stay in the loading state. It happens before BeginUpdate, so no update is left
        ' open.
        If ds Is Nothing Then
            _LoadInProgress = False
            _SelectionInProgress = False
            UseWaitCursor = False
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' Display options are applied before binding, so the new data is drawn with the current
        ' settings.
        SetGridOptions()

        With GridGroupingControl
            ' Paired with EndUpdate(True) further down; grid repainting is suspended while the
            ' data source and headers change.
            .BeginUpdate()
            .SetDataSource(ds.Tables(0), False, True)
        End With

        '------------- Anzeige in gewünschtem KoordSys -------------

        If Not _App.NetObjects.CoordSys.EPSG = _App.Optionen.ViewSettings.EPSG Then
            ' The shared coordinate system is switched to the configured EPSG code first, because
            ' the header labels below are read from it.
            _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)
        End If

        ' The columns keep their WGS84 field names but show the axis labels of the current
        ' coordinate system. The Contains checks skip relabelling when the dataset lacks a column.
        If GridGroupingControl.TableDescriptor.Columns.Contains("xWGS84") Then
            GridGroupingControl.TableDescriptor.Columns("xWGS84").HeaderText = _App.NetObjects.CoordSys.LabelX
        End If
        If GridGroupingControl.TableDescriptor.Columns.Contains("yWGS84") Then
            GridGroupingControl.TableDescriptor.Columns("yWGS84").HeaderText = _App.NetObjects.CoordSys.LabelY
        End If

        '------------- Anzeige in gewünschtem KoordSys -------------

        ' ---------- Gridoptionen ----------

        GridGroupingControl.Table.SelectedRecords.Clear()

        _LoadInProgress = False
        _SelectionInProgress = False

        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()

        UseWaitCursor = False
        Cursor = Cursors.Default

        _LoadInProgress = False

    End Sub

    ''' <summary>
    ''' Builds a throwaway filter, either from the details control or from defaults, and checks that
    ''' it has at least one property set. Only then is it copied into _Beringungen and the first
    ''' matching record loaded. On success it returns CountInFilter and refreshes the form and
    ''' details.
    ''' </summary>
    Public Function ApplyFilter() As Integer

        '---------------------------------------------------
        'Liefert 0 bei Fehler
        '---------------------------------------------------

        Dim Filter As New clsBatBaseBeobachtungen(_App)

        If CtlBatBaseDetails.Filter_Enabled Then
            With Filter
                .Filter_Ringnummer_Wildcards = False
                .Filter_Ringnummer = ""
                .Filter_Modus = CtlBatBaseDetails.Filter_Modus
                .Filter_ID_Art = CtlBatBaseDetails.Filter_ID_Art
                .Filter_GUID_Ort = CtlBatBaseDetails.Filter_GUID_Ort
                .Filter_GUID_Beobachter = CtlBatBaseDetails.Filter_GUID_Beobachter
            End With
        Else
            ' With filtering disabled, the defaults are both ringings and recaptures, no species
            ' (0) and empty place and observer GUIDs.
            With Filter
                .Filter_Ringnummer_Wildcards = False
                .Filter_Ringnummer = ""
                .Filter_Modus = clsEnums.eBatBaseFilterModus.BeringungenUndWiederfunde
                .Filter_ID_Art = 0
                .Filter_GUID_Ort = ""
                .Filter_GUID_Beobachter = ""
            End With
        End If


        ' When the filter reports no set properties, _Beringungen keeps its previous filter,
        ' because the copy below is skipped.
        If Filter.CountFilterProperies = 0 Then
            MessageBox.Show("Diese Filter liefert keine Treffer.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return 0
        End If


        ' The filter values are transferred only after validation, so a rejected filter never
        ' reaches the loaded collection.
        With _Beringungen
            .Filter_Ringnummer_Wildcards = Filter.Filter_Ringnummer_Wildcards
            .Filter_Ringnummer = Filter.Filter_Ringnummer
            .Filter_Modus = Filter.Filter_Modus
            .Filter_ID_Art = Filter.Filter_ID_Art
            .Filter_GUID_Ort = Filter.Filter_GUID_Ort
            .Filter_GUID_Beobachter = Filter.Filter_GUID_Beobachter

            ' Load_First applies the new filter and moves to the first match. If it fails, 0 is
            ' returned and the form is not refreshed.
            If .Load_First() Then
                ApplyFilter = .CountInFilter
                RefreshForm()
                RefreshDetails(False)
            Else
                Return 0
            End If
        End With

    End Function

    ''' <summary>
    ''' Reads the application settings on every call, so changed display options take effect the
    ''' next time the grid is filled.
    ''' </summary>
    Private Sub SetGridOptions()

        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

    End Sub

    ''' <summary>
    ''' Fills the derived species names and the birth date from the current record.
    ''' </summary>
    Private Sub ReloadData_Zusatz()

        txtArtDeutsch.Value = _Beringungen.Beringung_Data.Art.Art_Deutsch
        txtArtWissenschaftlich.Value = _Beringungen.Beringung_Data.Art.Art_Wissenschaftlich

        ' The birth date is blanked first, so a record without one does not keep showing the
        ' previous record's value.
        txtGeburtsdatum.Value = ""
        If _Beringungen.Beringung_Data.Zusatz.Geburt IsNot Nothing Then
            txtGeburtsdatum.Value = _Beringungen.Beringung_Data.Zusatz.Geburt.Value
        End If

    End Sub

    ''' <summary>
    ''' Copies the edit fields into the current record and stores it. It returns False when editing
    ''' is not allowed, when CanStore rejects the data, or when Store fails.
    ''' </summary>
    Private Function StoreData() As Boolean

        If Not CanEditBeringung Then Return False


        CloseCombos()


        Dim bOk As Boolean
        Dim fund As clsBatBaseBeobachtung = _Beringungen.Beringung_Data

        fund.SetNewRingnummer(txtRingnummer.Value.Trim())
        ' An unparsable date leaves the record's previous date untouched, rather than clearing it.
        If IsDate(txtBeringungsdatum.Text) Then fund.Datum = CDate(txtBeringungsdatum.Text)

        ' Decimal points are turned into commas before the German-format conversion, e.g. "12.5"
        ' becomes "12,5", which is read as 12.5. A non-numeric entry clears the measurement to
        ' Nothing.
        If IsNumber(txtMasse.Value) Then fund.Masse = CDbl_DE(txtMasse.Value.Trim().Replace(".", ",")) Else fund.Masse = Nothing
        If IsNumber(txtUnterarmlaenge.Value) Then fund.LenUnterarm = CDbl_DE(txtUnterarmlaenge.Value.Trim().Replace(".", ",")) Else fund.LenUnterarm = Nothing
        If IsNumber(txtLange5Finger.Value) Then fund.Len5Finger = CDbl_DE(txtLange5Finger.Value.Trim().Replace(".", ",")) Else fund.Len5Finger = Nothing

        fund.Bemerkung = txtBemerkung.Value.Trim()

        fund.GUID_Beobachter = Standard.Components.clsGlobalFunctions.FormatGUID_Std(txtBeringer.Value)
        fund.GUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(txtOrt.Value)

        ' Unlike the measurements, the ID fields are assigned only when numeric; any other input
        ' leaves the loaded ID unchanged.
        If IsNumber(txtArt.Value) Then fund.ID_Art = CInt(txtArt.Value)


        If IsNumber(cboGeschlecht.Value) Then fund.Zusatz.Geschlecht = CInt(cboGeschlecht.Value)
        If IsNumber(txtAlter.Value) Then fund.ID_Alter = CInt(txtAlter.Value)
        If IsNumber(txtReproduktion.Value) Then fund.ID_Reproduktion = CInt(txtReproduktion.Value)

        If IsNumber(txtQuartier.Value) Then fund.ID_Quartiertyp = CInt(txtQuartier.Value)
        If IsNumber(txtHabitat.Value) Then fund.ID_Habitat = CInt(txtHabitat.Value)
        If IsNumber(txtBiotop.Value) Then fund.Zusatz.ID_Biotop = CInt(txtBiotop.Value)

        If IsNumber(txtZustand.Value) Then fund.ID_Verhalten = CInt(txtZustand.Value)

        fund.Zusatz.Flag_Benachrichtigt = chkKarteGesendet.Checked

        fund.ID_FundTyp = 540

        ' CanStore runs after every field has been copied, so the duplicate check sees the new
        ' ring number and data.
        If Not _Beringungen.Beringung_Data.CanStore Then
            MessageBox.Show("Die Daten können nicht gespeichert werden." & vbNewLine & vbNewLine &
                       "Es ist bereits eine Beringung mit dieser Ringnummer oder diesen Beringungsdaten in der Datenbank vorhanden." & vbNewLine & _
                       "Bitte prüfen Sie gegebenenfalls auch Beobachtungen im Papierkorb.",
                       "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        bOk = fund.Store(True)

        ' After a successful store, a new record stops counting as new.
        If bOk Then
            If Beringung_IsNew Then _IsNewBeringung = False
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Reloads the fields and buttons and writes the recapture count into the status label. It
    ''' resets _HasChanged and _IsNewBeringung, so pending edits must be stored before calling it,
    ''' which Navigate does.
    ''' </summary>
    Public Overloads Sub RefreshForm(Optional ByVal RefreshCombos As Boolean = False)

        ' The flag keeps the ValueChanged handlers fired by ReloadData from marking the freshly
        ' loaded record as changed.
        _LoadInProgress = True

        ReloadData(RefreshCombos)

        RefreshButtons()

        Dim Beginn As String = ""
        Select Case NumRows

            Case 0
                lblStatusGrid.Text = "Keine Wiederfunde"
            Case 1
                ' The maintenance hint is appended only when there is at least one row. For
                ' example, NumRows = 3 with invalid data gives "3 Wiederfunde / Datenpflege für
                ' diese Beringung notwendig".
                If Not _Beringungen.IsDataValid Then Beginn = " / Datenpflege für diese Beringung notwendig"
                lblStatusGrid.Text = "1 Wiederfund" & Beginn
            Case Else
                If Not _Beringungen.IsDataValid Then Beginn = " / Datenpflege für diese Beringung notwendig"
                lblStatusGrid.Text = NumRows & " Wiederfunde" & Beginn

        End Select

        _HasChanged = False
        _IsNewBeringung = False

        txtRingnummer.Focus()

        ' An open recapture edit form gets its combos refreshed, so it matches the newly loaded
        ' ringing.
        If _frmEditBatBaseWiederfund IsNot Nothing Then _frmEditBatBaseWiederfund.RefreshCombos(False)

        _LoadInProgress = False

    End Sub

    ''' <summary>
    ''' Opens the column chooser with every field of the dataset, listed under type 1 ("BatBase"). A
    ''' field is marked visible when it appears in the saved "Columns" setting. When nothing is
    ''' saved, the standard fields are used instead.
    ''' </summary>
    Public Sub ShowColumnSelector()

        Dim _Reg As New Standard.BaseClasses.clsRegistry

        ' The dialog is created lazily and reused. ClearTypes below keeps repeated openings from
        ' adding the same columns twice.
        If _ColSelection Is Nothing Then _ColSelection = New frmColumnSelection

        _ColSelection.Application = _App

        Cursor = Cursors.WaitCursor
        Refresh()

        _ColSelection.ClearTypes()

        '-----------------------------------------------------------------------------

        Dim colDefault As New System.Text.StringBuilder


        For Each FieldName As String In _Beringungen.Dataset.StdFields
            ' Builds the pipe-separated default; for example, standard fields Ring and Datum give
            ' "Ring|Datum".
            If colDefault.ToString = "" Then
                colDefault.Append(FieldName.ToString.Trim)
            Else
                colDefault.Append("|" & FieldName.ToString.Trim)
            End If
        Next

        Dim fix As String = _Reg.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", colDefault.ToString)
        Dim Items() As String = fix.Split("|"c)

        With _ColSelection
            .AddType("BatBase", 1)

            For Each FieldName As String In Me._Beringungen.Dataset.AllFields
                ' Blank field names are skipped, so they never appear in the chooser.
                If FieldName.Trim = "" Then Continue For

                Dim IsVisible As Boolean = False
                For Each Entry As String In Items
                    ' The comparison is trimmed and case-insensitive, so a saved "datum" still
                    ' matches the field "Datum".
                    If Entry.ToLower.Trim = FieldName.ToLower.Trim Then
                        IsVisible = True
                        Exit For
                    End If
                Next

                .AddTypeColumn("BatBase", Me._Beringungen.Dataset.ColumnCaption(FieldName.ToString.Trim), FieldName.ToString.Trim, IsVisible)
            Next

        End With


        '-----------------------------------------------------------------------------

        With _ColSelection
            .FillTypes()
            ' Selects type 1, which matches the id passed to AddType above.
            .SelectedType = 1
        End With

        Cursor = Cursors.Default
        _ColSelection.ShowDialog()

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' One-time setup that does nothing without an application object or a database connection, or
    ''' after it has already run. Icons and the splitter are set first, then the filtered collection
    ''' is loaded, then the grid is configured. RefreshForm, the context menus and the details
    ''' follow; _IsInit is set before RefreshDetails.
    ''' </summary>
    Public Sub Init()

        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _IsInit Then Exit Sub


        cmdShowInMapBeringung.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.MapMarker)
        cmdShowInMapFlugstrecke.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.NeueFlugstrecke)
        cmdReloadList.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Refresh)
        cmdDatenpflege.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Tond)
        cmdColumnSelector.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.AddListColumn)
        cmdBeringungsdatum.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Table_1)

        SplitterMain.Panel2Collapsed = Not Application.Optionen.AppSettings.IsShowBatBaseDetails
        ' The saved value is measured from the right edge; for example, a width of 1000 with the
        ' default 350 gives a splitter distance of 650.
        SplitterMain.SplitterDistance = CInt(SplitterMain.Width - _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance", 350))


        CtlBatBaseDetails.Application = _App
        ResetRingNummernFunctions()
        ResetBatBaseKarten()
        CtlBatBaseDetails.GMap_StatusBarVisible = False

        ' A new collection is built on each initialisation. Its filter is copied from the details
        ' control, so the list matches what the details panel shows.
        _Beringungen = New clsBatBaseBeobachtungen(_App)

        With _Beringungen
            'Filter je nachdem, was in CtlBatBaseDetails angezeigt wird.

            .Filter_Modus = CtlBatBaseDetails.Filter_Modus
            .Filter_ID_Art = CtlBatBaseDetails.Filter_ID_Art
            .Filter_GUID_Beobachter = CtlBatBaseDetails.Filter_GUID_Beobachter
            .Filter_GUID_Ort = CtlBatBaseDetails.Filter_GUID_Ort

            ' The result of Load_First is ignored. The grid column lists are taken from the
            ' dataset whether or not a record was found.
            Call .Load_First()

            GridGroupingControl.SetStdColumns(.Dataset.StdFields)
            GridGroupingControl.SetAllColumns(.Dataset.AllFields)
            GridGroupingControl.ColumnCaptions = .Dataset.ColumnCaptions

        End With


        Dim _Iface As New Standard.Controls.Localizer

        ' Provider is a shared property, so this localizer applies to Syncfusion controls across
        ' the application, not just this grid.
        Syncfusion.Windows.Forms.LocalizationProvider.Provider = _Iface

        With GridGroupingControl

            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName

            ' The grid is display-only; editing happens in the fields and dialogs.
            .IsReadOnly = True

            .FixedColumnWidths_Set("Datum", 100)
            .FixedColumnWidths_Set("Jahr", 70)
            .FixedColumnWidths_Set("MTB", 50)

            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True

            .SelectionBackColor = _App.System.SelectionColor

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

        End With

        RefreshForm()


        '-----------------------------------------------------------

        CreateContextMenu()

        txtBeringungsdatum.ContextMenuStrip = _ContextMenu_Beringungsdatum

        GridGroupingControl.ContextMenuStrip = _ContextMenu_DataGridView

        ' The init flag is set only after the form and menus are ready, so a call made during
        ' setup could still pass the guard above.
        _IsInit = True

        RefreshDetails(False)

        With txtArt
            .ClearStyles()
            ' Species with ID_TaxaStatus 1 are shown struck out, and those with status 2 in
            ' italics.
            .AddStyle("ID_TaxaStatus", 1.ToString(), Nothing, FontStyle.Strikeout)
            .AddStyle("ID_TaxaStatus", 2.ToString(), Nothing, FontStyle.Italic)
        End With

    End Sub

    ''' <summary>
    ''' Refuses to run while a navigation or a load is in progress. Each direction first stores the
    ''' current record and moves only when storing succeeds. It returns True whenever it gets past
    ''' the guards, even when storing or loading fails.
    ''' </summary>
    Public Function Navigate(ByVal Direction As clsEnums.eNavigation) As Boolean

        Dim HasChanges As Boolean = False


        If NavigationInProgress Then Return False
        If LoadInProgress Then Return False

        If HasChanges Then Return False

        ' The flag blocks re-entrant calls, for example from key handlers firing during a refresh.
        ' It is cleared below in every path that got this far.
        _NavigationInProgress = True

        Select Case Direction
            Case eNavigation.FirstItem

                ' Storing comes before loading, so switching records never discards edits
                ' silently. If the store fails, the current record stays shown.
                If Beringung_Store(False) Then
                    If _Beringungen.Load_First() Then
                        RefreshForm()
                        RefreshDetails(False)
                        RaiseEvent RingnummerChanged()
                    End If

                End If

            Case eNavigation.PrevItem

                If Beringung_Store(False) Then
                    If _Beringungen.Load_Prev() Then
                        RefreshForm()
                        RefreshDetails(False)
                        RaiseEvent RingnummerChanged()
                    End If

                End If

            Case eNavigation.NextItem

                If Beringung_Store(False) Then
                    If _Beringungen.Load_Next() Then
                        RefreshForm()
                        RefreshDetails(False)
                        RaiseEvent RingnummerChanged()
                    End If

                End If

            Case eNavigation.LastItem
                If Beringung_Store(False) Then
                    If _Beringungen.Load_Last() Then
                        RefreshForm()
                        RefreshDetails(False)
                        RaiseEvent RingnummerChanged()
                    End If
                End If

            ' A new record is added only after the current one has been stored successfully.
            Case eNavigation.NewItem

                If Beringung_Store(False) Then
                    Call Beringung_Add()
                End If

        End Select

        _NavigationInProgress = False
        ' Raised after every unblocked call, whether or not the move succeeded, so listeners can
        ' update their navigation buttons.
        RaiseEvent MustRefreshButtons()

        Navigate = True

    End Function

    ''' <summary>
    ''' Escape restores the sender's field from the stored record, discarding the typed value.
    ''' PageUp and PageDown move to the previous or next record and select the ring number. The
    ''' derived fields (species names, birth date) have no Escape branch.
    ''' </summary>
    Private Sub FilterTextBox_TextboxKeyDown(ByVal Sender As Object, e As KeyEventArgs) Handles txtZustand.ControlKeyDown, txtHabitat.ControlKeyDown, txtQuartier.ControlKeyDown, txtBemerkung.ControlKeyDown, txtReproduktion.ControlKeyDown, txtAlter.ControlKeyDown, txtUnterarmlaenge.ControlKeyDown, txtMasse.ControlKeyDown, txtArt.ControlKeyDown, txtOrt.ControlKeyDown, txtBeringer.ControlKeyDown, txtArtWissenschaftlich.ControlKeyDown, txtArtDeutsch.ControlKeyDown, txtGeburtsdatum.ControlKeyDown, txtRingnummer.ControlKeyDown, txtBiotop.ControlKeyDown, txtLange5Finger.ControlKeyDown

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Escape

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
                ' NZ turns a missing measurement into an empty string, so a blank field is
                ' restored rather than a null.
                If Sender Is txtMasse Then txtMasse.Value = CStr(Standard.Components.clsGlobalFunctions.NZ(_Beringungen.Beringung_Data.Masse, ""))
                If Sender Is txtUnterarmlaenge Then txtUnterarmlaenge.Value = CStr(Standard.Components.clsGlobalFunctions.NZ(_Beringungen.Beringung_Data.LenUnterarm, ""))
                If Sender Is txtLange5Finger Then txtLange5Finger.Value = CStr(Standard.Components.clsGlobalFunctions.NZ(_Beringungen.Beringung_Data.Len5Finger, ""))

                If Sender Is txtBemerkung Then txtBemerkung.Value = _Beringungen.Beringung_Data.Bemerkung

                '--------------------

                e.Handled = True

            Case System.Windows.Forms.Keys.PageUp
                If Navigate(clsEnums.eNavigation.PrevItem) Then txtRingnummer.SelectAll()
                e.Handled = True

            Case System.Windows.Forms.Keys.PageDown
                If Navigate(clsEnums.eNavigation.NextItem) Then txtRingnummer.SelectAll()
                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Entering the date field drops the grid selection.
    ''' </summary>
    Private Sub txtBeringungsdatum_GotFocus(sender As Object, e As EventArgs) Handles txtBeringungsdatum.GotFocus
        GridGroupingControl.Table.SelectedRecords.Clear()
    End Sub

    Private Sub txtBeringungsdatum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBeringungsdatum.KeyDown

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Escape
                txtBeringungsdatum.Text = _Beringungen.Beringung_Data.Datum.Value
                e.Handled = True

            Case System.Windows.Forms.Keys.PageUp
                If Navigate(clsEnums.eNavigation.PrevItem) Then txtRingnummer.SelectAll()
                e.Handled = True

            Case System.Windows.Forms.Keys.PageDown
                If Navigate(clsEnums.eNavigation.NextItem) Then txtRingnummer.SelectAll()
                e.Handled = True

            Case System.Windows.Forms.Keys.End
            Case System.Windows.Forms.Keys.Home

        End Select

    End Sub

    ' ReSharper disable once InconsistentNaming
    Private Sub txtArt_ValueChanged() Handles txtArt.ValueChanged

        ' The handlers for Beringer, Ort, Beringungsdatum and Art form a guided entry chain. When
        ' the next control in the chain is disabled, RefreshButtons may enable it, and focus then
        ' jumps there (Beringer → Ort → Datum → Art → Geschlecht).
        If _LoadInProgress Then Exit Sub

        If Not cboGeschlecht.Enabled Then
            RefreshButtons()
            If cboGeschlecht.Enabled Then cboGeschlecht.Focus()
        Else
            RefreshButtons()
        End If

        ' The species names are taken from the record's Art, not from the text box.
        txtArtDeutsch.Value = _Beringungen.Beringung_Data.Art.Art_Deutsch
        txtArtWissenschaftlich.Value = _Beringungen.Beringung_Data.Art.Art_Wissenschaftlich

        _HasChanged = True

    End Sub

    Private Sub txtBeringer_ValueChanged() Handles txtBeringer.ValueChanged

        If _LoadInProgress Then Exit Sub

        If Not txtOrt.Enabled Then
            RefreshButtons()
            If txtOrt.Enabled Then txtOrt.Focus()
        Else
            RefreshButtons()
        End If

        _HasChanged = True

    End Sub

    Private Sub txtOrt_ValueChanged() Handles txtOrt.ValueChanged

        If _LoadInProgress Then Exit Sub

        If Not txtBeringungsdatum.Enabled Then
            RefreshButtons()
            If txtBeringungsdatum.Enabled Then txtBeringungsdatum.Focus()
        Else
            RefreshButtons()
        End If

        _HasChanged = True

    End Sub

    Private Sub txtBeringungsdatum_ValueChanged() Handles txtBeringungsdatum.TextChanged

        If _LoadInProgress Then Exit Sub

        If Not txtArt.Enabled Then
            RefreshButtons()
            If txtArt.Enabled Then txtArt.Focus()
        Else
            RefreshButtons()
        End If

        _HasChanged = True

    End Sub

    ''' <summary>
    ''' Validates the typed ring number. A record with an empty data GUID is treated as new: an
    ''' existing number that differs from the current one offers a switch to that record. For a
    ''' stored record, a changed number must first be confirmed (the default is No). It then either
    ''' switches to the existing record or renames the record with ChangeRingnummer.
    ''' </summary>
    Private Sub CheckRingnummer(Optional ShowMessageIfOK As Boolean = True)

        Dim RingNummer As String = txtRingnummer.Value.Trim()


        If _Beringungen.Beringung_GUID_Daten.Trim() = "" Then
            '--------------------------------------------------------------------------
            'Neue Beringung
            '--------------------------------------------------------------------------

            If BatBaseFunctions.ExistRingnummer(RingNummer) And
                    (_Beringungen.Ringnummer.Trim() <> RingNummer) Then
                If MessageBox.Show("Die eingegebene Ringnummer ist bereits in der Datenbank vorhanden. Möchten Sie zu dieser Ringnummer wechseln?", _App.Version.AppTitle,
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    _Beringungen.Load_Ringnummer(RingNummer)
                    ReloadData(False)
                    RefreshDetails(False)
                    RefreshButtons()
                End If
                txtRingnummer.Focus()
            Else
                If ShowMessageIfOK Then
                    MessageBox.Show("Die eingegebene Ringnummer ist gültig.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Else
            '--------------------------------------------------------------------------
            'Bestehende Beringung prüfen
            '--------------------------------------------------------------------------

            If _Beringungen.Ringnummer.Trim().ToLower() <> RingNummer.ToLower() Then

                If _Beringungen.Beringung_GUID_Daten.Trim() <> "" Or _Beringungen.HasWiederfunde = True Then
                    'Bestehende Beringung geändert

                    If MessageBox.Show("Sie beabsichtigen eine vorhandene Ringnummer zu ändern. Möchten Sie diesen Vorgang fortsetzen?", _App.Version.AppTitle,
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                        If BatBaseFunctions.ExistRingnummer(RingNummer) Then
                            'Die neue Ringnummer ist leider bereits in Verwendung
                            If MessageBox.Show("Die eingegebene Ringnummer ist bereits in der Datenbank vorhanden. Möchten Sie zu dieser Ringnummer wechseln?", _App.Version.AppTitle,
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                _Beringungen.Load_Ringnummer(RingNummer)
                                ReloadData(False)
                                RefreshDetails(False)
                                RefreshButtons()
                            End If
                        Else
                            _Beringungen.ChangeRingnummer(RingNummer, False)
                            ReloadData(False)
                            RefreshDetails(False)
                            RefreshButtons()

                        End If
                    Else
                        ' Declining the change puts the stored ring number back into the field.
                        txtRingnummer.Value = _Beringungen.Ringnummer.Trim()
                    End If

                    txtRingnummer.Focus()

                End If
            Else
                If ShowMessageIfOK Then
                    MessageBox.Show("Die eingegebene Ringnummer ist gültig.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Both handlers run the full check and confirm a valid number with a message.
    ''' </summary>
    Private Sub txtRingnummer_Leave(sender As Object, e As EventArgs)
        CheckRingnummer()
    End Sub

    Private Sub cmdRingnummer_Click(sender As Object, e As EventArgs)
        CheckRingnummer()
    End Sub

End Class
End Namespace
