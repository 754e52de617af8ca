' Edits the list of species IDs (IDs_LRTArt) for one LRT entry in a dialog with a grouping grid.
' RefreshForm loads every species allowed for the current LRT, list, year, state and region into
' _DataTable_Arten. RefreshList then builds _DataTable_Liste for the grid in one of two modes.
' When the allowed species fit under the configured maximum, all of them are shown with a Flag_Use
' checkbox. Otherwise only the already chosen species are shown, and the add, remove and clear
' buttons change the list. The caller must set the data properties, including IDs_LRTArt, before
' Application, because that setter starts loading.
Imports NORNERIO.MultiBaseCS.BaseClasses.Declarations
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping


Public Class frmEditFFHLRTArten
    ''' <summary>
    ''' Serves as the key for the grid's stored layout and for the last export path saved in the
    ''' registry.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmEditFFHLRTArten"

    Private _App As BaseClasses.clsApplication = Nothing
    Private _Bundesland As Standard.BaseClasses.Enums.eBundeslaender = Standard.BaseClasses.Enums.eBundeslaender.Uninitialized
    Private _BioGeoRegion As BaseClasses.clsEnums.eBioGeogrRegion = BaseClasses.clsEnums.eBioGeogrRegion.Nicht_Erkannt
    ''' <summary>
    ''' Holds the same List object the caller assigned, so Add, Remove and Clear made here change
    ''' the caller's list directly.
    ''' </summary>
    Private _IDs_LRTArt As List(Of Integer)
    Private _ID_LRTArtenliste As Integer = 0
    Private _ID_LRT As Integer = 0
    Private _Jahr As Integer = 0

    ''' <summary>
    ''' Holds every species allowed for the current selection; it feeds the checkbox rows, the
    ''' add-species search, the mode decision and the export.
    ''' </summary>
    Private _DataTable_Arten As DataTable = Nothing
    ''' <summary>
    ''' Is rebuilt on each RefreshList and bound to the grid, so it holds no state that survives a
    ''' refresh.
    ''' </summary>
    Private _DataTable_Liste As DataTable = Nothing

    ''' <summary>
    ''' Together with ID_KBSLRT, it only filters the earlier assessments that
    ''' cmdAddArtenFromLastBZ_Click looks up.
    ''' </summary>
    Public Property GUID_Ort As String = ""
    Public Property ID_KBSLRT As Integer = 0

    ''' <summary>
    ''' Picks the mode from the number of allowed species: with a maximum of 50, a table of 40 rows
    ''' gives checkbox mode and 60 rows gives list mode. It needs _DataTable_Arten to be loaded.
    ''' </summary>
    Private ReadOnly Property IsShowCheckboxes() As Boolean
        Get
            If _DataTable_Arten.Rows.Count > _App.Optionen.AddInSettings.FFHLRTMaxArtenForCheckboxes Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' The setter calls Init, which calls RefreshForm, so ID_LRT, ID_LRTArtenliste, Jahr,
    ''' Bundesland, BioGeoRegion and IDs_LRTArt must already be set when Application is assigned.
    ''' </summary>
    Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
            Init()
        End Set
    End Property

    Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
        Set(ByVal value As Integer)
            _Jahr = value
        End Set
    End Property

    Property ID_LRT() As Integer
        Get
            Return _ID_LRT
        End Get
        Set(ByVal value As Integer)
            _ID_LRT = value
        End Set
    End Property

    Property ID_LRTArtenliste() As Integer
        Get
            Return _ID_LRTArtenliste
        End Get
        Set(ByVal value As Integer)
            _ID_LRTArtenliste = value
        End Set
    End Property

    Property BioGeoRegion() As BaseClasses.clsEnums.eBioGeogrRegion
        Get
            Return _BioGeoRegion
        End Get
        Set(ByVal value As BaseClasses.clsEnums.eBioGeogrRegion)
            _BioGeoRegion = value
        End Set
    End Property

    Property Bundesland() As Standard.BaseClasses.Enums.eBundeslaender
        Get
            Return _Bundesland
        End Get
        Set(ByVal value As Standard.BaseClasses.Enums.eBundeslaender)
            _Bundesland = value
        End Set
    End Property

    ''' <summary>
    ''' Must be non-null before loading, because RefreshList and the Shown handler read it without a
    ''' check.
    ''' </summary>
    Property IDs_LRTArt() As List(Of Integer)
        Get
            Return _IDs_LRTArt
        End Get
        Set(ByVal value As List(Of Integer))
            _IDs_LRTArt = value
        End Set
    End Property

    ''' <summary>
    ''' When false, OK and the editing buttons are hidden, clicks and Space do not toggle
    ''' checkboxes, and OK closes the dialog with Cancel.
    ''' </summary>
    Property CanEdit As Boolean = True

    ''' <summary>
    ''' Sets up the grid once (captions, the fixed 50-pixel Flag_Use column, read-only mode), then
    ''' loads the data through RefreshForm.
    ''' </summary>
    Sub Init()
        Text = _App.Version.AppTitle
        FormFooter.OKButtonVisible = True
        FormFooter.CancelButtonVisible = True
        FormFooter.ApplyButtonVisible = False
        cmdAddArtenFromLastBZ.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.add7)
        cmdAddArt.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.add2)
        cmdClearArten.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.clearrecycle)
        cmdRemoveArt.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.delete)
        cmdExportArten.Image = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.excel1)
        With GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName

            'ContextMenu auf Spaltenüberschriften
            '------------------------------------
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = False

            'Verhalten
            '---------
            .AllowOptimizeLoadTime = True

            'Aussehen
            '--------
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .IsShowFilterBar = False
            .ShowRowHeaders = False

            'Bearbeitung
            '-----------
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False

            .FixedColumnWidths_Set("Flag_Use", 50)

            .ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
            .ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
            .ColumnCaptions.Add("Anzeigename", "bisherige Artbezeichnung")
            .ColumnCaptions.Add("BfN_Code", "BfN-Code")
            .ColumnCaptions.Add("Flag_Use", "Verwenden")
            .ColumnCaptions.Add("ID_LRTArt", "ID_LRTArt")

            ' Keeps the checkbox column from being hidden through the header column selector.
            .AllwaysVisibleColumns.Clear()
            .AllwaysVisibleColumns.Add("Flag_Use")
        End With
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Runs on every RefreshList, so changes to the display options in the settings apply on the
    ''' next refresh.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingEx
            'Darstellung
            '-----------
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines 'Gitterlinien 
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Reloads the allowed species and sets which buttons are visible for the mode and for CanEdit,
    ''' then rebuilds the grid and the count.
    ''' </summary>
    Sub RefreshForm()
        Dim sHeader As String = ""

        ' The old table is released before the ID checks, so an early exit leaves _DataTable_Arten
        ' as Nothing.
        _DataTable_Arten?.Dispose()
        _DataTable_Arten = Nothing

        If ID_LRTArtenliste = 0 Then Exit Sub
        If ID_LRT = 0 Then Exit Sub

        ' sHeader is passed to the loader and then used as the panel heading.
        _DataTable_Arten = Application.NetObjects.Functions.GetFFHLRTArten(Application, ID_LRT, ID_LRTArtenliste, Jahr, Bundesland, BioGeoRegion, sHeader)

        HeaderEditArtenSelect.Values.Heading = sHeader

        If Me.IsShowCheckboxes Then
            cmdAddArt.Visible = False
            cmdRemoveArt.Visible = False
            cmdClearArten.Visible = False
        Else
            cmdAddArt.Visible = True
            cmdRemoveArt.Visible = True
            cmdClearArten.Visible = True
        End If
        ' Add, remove and clear stay hidden in checkbox mode and in read-only mode.
        FormFooter.OKButtonVisible = CanEdit
        cmdAddArt.Visible = CanEdit AndAlso Not Me.IsShowCheckboxes
        cmdClearArten.Visible = CanEdit AndAlso Not Me.IsShowCheckboxes
        cmdRemoveArt.Visible = CanEdit AndAlso Not Me.IsShowCheckboxes
        cmdAddArtenFromLastBZ.Visible = CanEdit

        RefreshList()
        RefreshStatusStrip()
    End Sub

    ''' <summary>
    ''' Shows "selected of total" in the status label; the total is always the number of allowed
    ''' species.
    ''' </summary>
    Private Sub RefreshStatusStrip()
        Dim lCountAll As Integer = 0
        Dim lCountSelected As Integer = 0

        lCountAll = _DataTable_Arten.Rows.Count
        ' In checkbox mode this counts the grid records whose Flag_Use is true, so toggles that
        ' have not yet been written back to IDs_LRTArt are included. For example, 3 ticked out of
        ' 40 gives "3 von 40 Arten ausgewählt".
        If Me.IsShowCheckboxes Then
            For Each oRecord As Record In GridGroupingEx.Table.Records
                If oRecord.GetData().Item("Flag_Use") Then lCountSelected += 1
            Next
        Else
            ' Fall 2: Ees wurden weniger Arten ausgegewählt als max. zulässig für Kontrollkästchen-Modus
            lCountSelected = GridGroupingEx.Table.Records.Count
        End If

        lblItems.Text = lCountSelected & " von " & lCountAll & " Arten ausgewählt"
    End Sub

    ''' <summary>
    ''' Builds the grid table with the same columns in both modes, plus Flag_Use in checkbox mode
    ''' only. The OK, click and Space handlers use that column only when checkbox mode applies.
    ''' </summary>
    Private Sub RefreshList()
        Dim sIDs As New StringBuilder
        Dim oDataSet As DataSet = Nothing
        Dim sSQL As String = ""
        Dim sZ As New StringBuilder

        _DataTable_Liste?.Dispose()
        _DataTable_Liste = Nothing
        _DataTable_Liste = New DataTable

        ' Whether Flag_Use exists depends on the row count of _DataTable_Arten, so that table must
        ' be loaded first.
        If Me.IsShowCheckboxes Then
            _DataTable_Liste.Columns.Add(New DataColumn("Flag_Use", Type.GetType("System.Boolean")))
        End If
        _DataTable_Liste.Columns.Add(New DataColumn("ID_LRTArt", Type.GetType("System.Int32")))
        _DataTable_Liste.Columns.Add(New DataColumn("Artengruppe", Type.GetType("System.String")))
        _DataTable_Liste.Columns.Add(New DataColumn("Art_Deutsch", Type.GetType("System.String")))
        _DataTable_Liste.Columns.Add(New DataColumn("Art_Wissenschaftlich", Type.GetType("System.String")))
        _DataTable_Liste.Columns.Add(New DataColumn("Autor", Type.GetType("System.String")))
        _DataTable_Liste.Columns.Add(New DataColumn("Anzeigename", Type.GetType("System.String")))
        _DataTable_Liste.Columns.Add(New DataColumn("BfN_Code", Type.GetType("System.String")))

        If Me.IsShowCheckboxes Then
            ' Fall 1: Datatable für Kontrollkästchen-Modus aufbereiten
            '---------------------------------------------------------
            For Each oRow As DataRow In _DataTable_Arten.Rows
                sZ.Clear()
                sZ.Append(_App.NetObjects.Functions.GetArtDisplayText(NZ(oRow("Art_Deutsch"), ""), NZ(oRow("Art_Wissenschaftlich"), ""), NZ(oRow("Autor"), "")))
                If NZ(oRow("Anzeigename"), "").ToString.Trim <> "" Then
                    sZ.Append(" (" & NZ(oRow("Anzeigename"), "").ToString.Trim & ")")
                End If

                Dim oR2 = _DataTable_Liste.NewRow
                With oR2
                    ' nur die als selektiert markieren, die bereits vorher selektiert waren (oder vom Creator vorselektiert wurden).
                    .Item("Flag_Use") = IDs_LRTArt.Contains(NZ(oRow("ID_LRTArt"), 0))
                    .Item("ID_LRTArt") = NZ(oRow("ID_LRTArt"), 0)
                    ' Artengruppe is "type: type name", both derived from BfN_Code, and the grid
                    ' sorts on this column.
                    .Item("Artengruppe") = $"{_App.NetObjects.Functions.GetFFHBFNTaxTyp(NZ(oRow("BfN_Code"), ""))}: {_App.NetObjects.Functions.GetFFHBFNTaxTypName(NZ(oRow("BfN_Code"), ""))}"
                    .Item("Art_Deutsch") = NZ(oRow("Art_Deutsch"), "")
                    .Item("Art_Wissenschaftlich") = NZ(oRow("Art_Wissenschaftlich"), "")
                    .Item("Autor") = NZ(oRow("Autor"), "")
                    .Item("Anzeigename") = NZ(oRow("Anzeigename"), "")
                    .Item("BfN_Code") = NZ(oRow("BfN_Code"), "")
                End With
                _DataTable_Liste.Rows.Add(oR2)
            Next
        Else
            ' Fall 2: Ees wurden weniger Arten ausgegewählt als max. zulässig für Kontrollkästchen-Modus
            '------------------------------------------------------------------------------------------

            For i As Integer = 0 To IDs_LRTArt.Count - 1
                ' Collects the chosen IDs into comma-separated batches. A batch is queried once
                ' its text exceeds the database's maximum query length, or at the last ID. With
                ' IDs 12, 7 and 30 and a large limit, one query runs with "IN (12,7,30)".
                If sIDs.Length > 0 Then sIDs.Append(",")
                sIDs.Append(IDs_LRTArt.Item(i))
                If sIDs.Length > _App.Database.MaxQueryLength OrElse i = IDs_LRTArt.Count - 1 Then
                    sSQL = "SELECT ID_LRTArt AS ID_LRTArt, Art_Deutsch AS Art_Deutsch, " &
                                          "Art_Wissenschaftlich AS Art_Wissenschaftlich, Autor AS Autor, " &
                                          "Anzeigename AS Anzeigename, BfN_Code AS BfN_Code FROM tblFFHLRTArten " &
                                          "INNER JOIN tblArten ON tblFFHLRTArten.ID_Art = tblArten.ID_Art WHERE " &
                                          "ID_LRTArt IN (" & sIDs.ToString & ")"

                    oDataSet = _App.Database.GetDataset(sSQL)
                    ' IDs that have no matching row in tblFFHLRTArten joined with tblArten produce
                    ' no grid row, so they do not appear in list mode.
                    For Each oRow As DataRow In oDataSet.Tables(0).Rows
                        sZ.Clear()
                        sZ.Append(_App.NetObjects.Functions.GetArtDisplayText(NZ(oRow("Art_Deutsch"), ""), NZ(oRow("Art_Wissenschaftlich"), ""), NZ(oRow("Autor"), "")))
                        If NZ(oRow("Anzeigename"), "").ToString.Trim <> "" Then
                            sZ.Append(" (" & NZ(oRow("Anzeigename"), "").ToString.Trim & ")")
                        End If

                        Dim [oR] = _DataTable_Liste.NewRow
                        With [oR]
                            .Item("ID_LRTArt") = NZ(oRow("ID_LRTArt"), 0)
                            .Item("Artengruppe") = $"{_App.NetObjects.Functions.GetFFHBFNTaxTyp(NZ(oRow("BfN_Code"), ""))}: {_App.NetObjects.Functions.GetFFHBFNTaxTypName(NZ(oRow("BfN_Code"), ""))}"
                            .Item("Art_Deutsch") = NZ(oRow("Art_Deutsch"), "")
                            .Item("Art_Wissenschaftlich") = NZ(oRow("Art_Wissenschaftlich"), "")
                            .Item("Autor") = NZ(oRow("Autor"), "")
                            .Item("Anzeigename") = NZ(oRow("Anzeigename"), "")
                            .Item("BfN_Code") = NZ(oRow("BfN_Code"), "")
                        End With
                        _DataTable_Liste.Rows.Add([oR])
                    Next
                    ' Clearing the builder after each query starts the next batch empty, so no ID
                    ' is queried twice.
                    sIDs.Clear()
                End If
            Next

            ' Each batch reassigns oDataSet, so only the result of the last batch is disposed
            ' here.
            oDataSet?.Dispose()
            oDataSet = Nothing
        End If

        SetGridOptions()
        With GridGroupingEx
            .IsReadOnly = True
            .AllowUserResizeRows = False

            ' The data source and the sort are applied between BeginUpdate and EndUpdate, so the
            ' grid redraws once.
            .BeginUpdate()

            .SetDataSource(_DataTable_Liste, False, True)
            .SortColumn("Artengruppe", False)
        End With

        GridGroupingEx.EndUpdate(True)
        GridGroupingEx.Refresh()
    End Sub

    ''' <summary>
    ''' Only in checkbox mode, the caller's list is rebuilt from the ticked grid records. In list
    ''' mode it was already changed by add, remove and clear. A RefreshList before OK would reset
    ''' the ticks to IDs_LRTArt.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        'ggf IDs_LRTArt mit den angehakten Arten aus der Liste befüllen
        If _DataTable_Arten.Rows.Count <= _App.Optionen.AddInSettings.FFHLRTMaxArtenForCheckboxes Then
            ' das Datatable wurde im Kontrollkästchen-Modus angezeigt
            _IDs_LRTArt.Clear()
            For Each oRecord As Record In GridGroupingEx.Table.Records
                If oRecord.GetData().Item("Flag_Use") Then
                    _IDs_LRTArt.Add(oRecord.GetData().Item("ID_LRTArt"))
                End If
            Next
        End If

        ' The dialog result tells the caller whether to keep IDs_LRTArt. Still, in list mode the
        ' shared list has already been changed before this point.
        If CanEdit Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Cancel does not undo what add, remove or clear already did to the shared IDs_LRTArt list.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Releases both tables and drops the references; it is a separate parameterless method that
    ''' callers must call themselves.
    ''' </summary>
    Overloads Sub Dispose()
        _DataTable_Arten?.Dispose()
        _DataTable_Arten = Nothing

        _DataTable_Liste?.Dispose()
        _DataTable_Liste = Nothing
    End Sub

    ''' <summary>
    ''' Offers the full allowed-species table in a multi-select search dialog and appends the chosen
    ''' IDs to IDs_LRTArt. This button is visible only in list mode.
    ''' </summary>
    Private Sub cmdAddArt_Click(sender As Object, e As EventArgs) Handles cmdAddArt.Click
        If CanEdit = False Then Exit Sub

        Using oListSearch As New frmListSearch("", "")

        _App.NetObjects.Functions.SetStyle_ListSearch(oListSearch, _App)

        With oListSearch
            .Datatable = _DataTable_Arten
            .IndexColumn = "ID_LRTArt"
            .HeaderTitle = "Art hinzufügen"
            .Text = "MultiBaseCS"
            .ShowIndexColumn = False
            .SortedColumn = "Art_Deutsch"
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Anzeigename")
            .VisibleColumns.Add("Art_Deutsch")
            .VisibleColumns.Add("Art_Wissenschaftlich")
            .VisibleColumns.Add("Autor")
            .VisibleColumns.Add("BfN_Code")
            .ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
            .ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
            .ColumnCaptions.Add("Anzeigename", "bisherige Artbezeichnung")
            .ColumnCaptions.Add("BfN_Code", "BfN-Code")
            .MultiSelect = True
        End With

        If oListSearch.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        ElseIf oListSearch.SelectedValues.Count = 0 Then
            Exit Sub
        Else
            For x As Integer = 1 To oListSearch.SelectedValues.Count
                ' Values that are not numbers are skipped, and IDs already present are not added
                ' again. Selecting "12", "x" and "12" adds 12 once.
                If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(oListSearch.SelectedValues.Item(x - 1)) Then Continue For
                If Not IDs_LRTArt.Contains(CType(oListSearch.SelectedValues.Item(x - 1), Integer)) Then
                    IDs_LRTArt.Add(CType(oListSearch.SelectedValues.Item(x - 1), Integer))
                End If
            Next
        End If
        End Using
        ' The refresh runs after the Using block, so it also runs when the search dialog was
        ' cancelled or nothing was chosen.
        RefreshList()
        RefreshStatusStrip()
    End Sub

    ''' <summary>
    ''' Empties IDs_LRTArt after a Yes/No prompt. The prompt uses the singular wording only when
    ''' exactly one ID is stored; zero IDs also get the "alle Arten" wording.
    ''' </summary>
    Private Sub cmdClearArten_Click(sender As Object, e As EventArgs) Handles cmdClearArten.Click
        If CanEdit = False Then Exit Sub

        Dim lCount As Integer = IDs_LRTArt.Count
        If lCount = 1 Then
            If MessageBox.Show("Möchten Sie diese Art löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Else
            If MessageBox.Show("Möchten Sie alle Arten löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End If

        IDs_LRTArt.Clear()

        RefreshList()
        RefreshStatusStrip()
    End Sub

    ''' <summary>
    ''' Removes the IDs of the selected grid records from IDs_LRTArt after a prompt whose wording
    ''' depends on the number of selected records.
    ''' </summary>
    Private Sub cmdRemoveArt_Click(sender As Object, e As EventArgs) Handles cmdRemoveArt.Click
        If CanEdit = False Then Exit Sub

        Dim oRecord As SelectedRecord

        Dim lCount As Integer = GridGroupingEx.Table.SelectedRecords.Count
        If lCount = 1 Then
            If MessageBox.Show("Möchten Sie die markierten Art löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Else
            If MessageBox.Show("Möchten Sie alle markierten Arten löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End If
        ' Records whose ID is no longer in the list are skipped, and Remove deletes only the first
        ' occurrence of each ID.
        For Each oRecord In GridGroupingEx.Table.SelectedRecords
            If IDs_LRTArt.Contains(oRecord.Record.GetData().Item("ID_LRTArt")) = False Then Continue For
            IDs_LRTArt.Remove(oRecord.Record.GetData().Item("ID_LRTArt"))
        Next


        RefreshList()
        RefreshStatusStrip()
    End Sub

    ''' <summary>
    ''' Updates only the count label; it has no Handles clause, so it runs only when attached to an
    ''' ItemCheck event.
    ''' </summary>
    Private Sub ListArtenChecked_ItemCheck(sender As Object, e As ItemCheckEventArgs)
        RefreshStatusStrip()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from IDs_LRTArt, so in checkbox mode any ticks not yet saved by OK are
    ''' replaced by the stored selection.
    ''' </summary>
    Private Sub GridGroupingEx_RefreshGrid() Handles GridGroupingEx.RefreshGrid
        RefreshList()
    End Sub

    ''' <summary>
    ''' The grid is read-only, so a left click on the Flag_Use cell flips the value in code. This
    ''' applies only in checkbox mode and only when CanEdit is true.
    ''' </summary>
    Private Sub GridGroupingEx_CellClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellClick
        Select Case Button
            Case MouseButtons.Left
                If CanEdit = False Then Exit Sub

                If _DataTable_Arten.Rows.Count <= _App.Optionen.AddInSettings.FFHLRTMaxArtenForCheckboxes Then
                    If GridGroupingEx.TableDescriptor.VisibleColumns(ColumnIndex).Name.Trim.ToUpper = "Flag_Use".ToUpper Then
                        ' The column's field name is resolved through the grid before the record's
                        ' current Boolean is read and then written back negated.
                        GridGroupingEx.Table.Records(RowIndex).SetValue(GridGroupingEx.Column_DataBaseFieldName("Flag_Use"), Not CType(GridGroupingEx.Table.Records(RowIndex).Item(GridGroupingEx.Column_DataBaseFieldName("Flag_Use")), Boolean))
                        RefreshStatusStrip()
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Space flips Flag_Use of the first selected record, as a keyboard alternative to clicking the
    ''' checkbox.
    ''' </summary>
    Private Sub GridGroupingEx_TableControlKeyDown(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlKeyEventArgs) Handles GridGroupingEx.TableControlKeyDown
        Select Case e.Inner.KeyCode
            Case Keys.Space
                If CanEdit = False Then Exit Sub
                ' Flag_Use exists only in checkbox mode, and a record must be selected.
                If Not Me.IsShowCheckboxes OrElse GridGroupingEx.Table.SelectedRecords.Count = 0 Then Exit Sub

                ' The selected record's row index is shifted by two to address the entry in
                ' Table.Records.
                Dim rowIndex As Integer = GridGroupingEx.Table.SelectedRecords.Item(0).Record.GetRowIndex()
                GridGroupingEx.Table.Records.Item(rowIndex - 2).SetValue(GridGroupingEx.Column_DataBaseFieldName("Flag_Use"), Not CType(GridGroupingEx.Table.Records.Item(rowIndex - 2).Item(GridGroupingEx.Column_DataBaseFieldName("Flag_Use")), Boolean))
                RefreshStatusStrip()
        End Select
    End Sub

    ''' <summary>
    ''' After the dialog appears, this warns about stored species that are not among the species
    ''' allowed for the current selection. It only informs and does not remove them from IDs_LRTArt.
    ''' </summary>
    Private Sub frmEditFFHLRTArten_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' A copy of the stored IDs is used, so removing the allowed IDs does not change the
        ' caller's list.
        Dim lIDs_LRTArtAlt As New List(Of Integer)
        Dim sSQL As New StringBuilder
        Dim lID_LRTArt_Alt As New SortedSet(Of String)
        Dim oRecordset As DataSet

        ' Wenn Arten für FFH-LRT gespeichert sind, dann ggf. prüfen, ob sie für das gewählte Bundesland und aktuell noch gültig sind
        If IDs_LRTArt.Count > 0 Then
            ' Integer-Liste mit den IDs_LRTArt aufbauen
            For Each lID_LRTArt As Integer In IDs_LRTArt
                lIDs_LRTArtAlt.Add(lID_LRTArt)
            Next

            ' IDs_LRTArt ermitteln, die für das gewählte Bundesland NICHT zugeordnet werden dürfen
            For Each oRow As DataRow In _DataTable_Arten.Rows
                ' Whatever remains after this loop is stored but not allowed. With stored IDs 5, 9
                ' and 14 and allowed rows for 5 and 14, only 9 remains.
                If lIDs_LRTArtAlt.Contains(NZ(oRow("ID_LRTArt"), 0)) Then
                    lIDs_LRTArtAlt.Remove(NZ(oRow("ID_LRTArt"), 0))
                End If
            Next

            ' Wenn Arten übrig bleiben, die für das Bundesland nicht zugelassen sind, dann 
            If lIDs_LRTArtAlt.Count > 0 Then
                sSQL.Clear()
                For i As Integer = 0 To lIDs_LRTArtAlt.Count - 1
                    If sSQL.Length > 0 Then sSQL.Append(",")
                    sSQL.Append(lIDs_LRTArtAlt.Item(i))
                    ' The leftover IDs are queried in batches, using the same length limit as in
                    ' RefreshList.
                    If sSQL.Length > _App.Database.MaxQueryLength OrElse i = lIDs_LRTArtAlt.Count - 1 Then
                        oRecordset = _App.Database.GetDataset("SELECT tblArten.Art_Deutsch AS Art_Deutsch, " &
                                                         "tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, " &
                                                         "tblArten.Autor AS Autor, " &
                                                         "tblArten.BfN_Code AS BfN_Code " &
                                                         "FROM tblFFHLRTArten " &
                                                         "INNER JOIN tblArten ON tblFFHLRTArten.ID_Art=tblArten.ID_Art " &
                                                         "WHERE ID_LRTArt IN (" & sSQL.ToString & ")")
                        ' Each name reads "scientific author / German"; the German part is added
                        ' only when it differs from the scientific name.
                        For Each oRow As DataRow In oRecordset.Tables(0).Rows
                            sSQL.Clear()
                            sSQL.Append(NZ(oRow("Art_Wissenschaftlich"), ""))
                            If NZ(oRow("Autor"), "").ToString.Trim <> "" Then
                                sSQL.Append(" " & NZ(oRow("Autor"), "").ToString.Trim)
                            End If
                            If NZ(oRow("Art_Wissenschaftlich"), "").ToString.Trim <> NZ(oRow("Art_Deutsch"), "").ToString.Trim Then
                                sSQL.Append(" / " & NZ(oRow("Art_Deutsch"), "").ToString.Trim)
                            End If
                            ' The SortedSet drops duplicate names and keeps the list in
                            ' alphabetical order for the message.
                            lID_LRTArt_Alt.Add(sSQL.ToString)
                        Next
                        oRecordset.Dispose()
                        oRecordset = Nothing
                        ' The builder is reused for the ID batch, so it is cleared here before the
                        ' next IDs are appended.
                        sSQL.Clear()
                    End If
                Next
                If lID_LRTArt_Alt.Count > 0 Then
                    sSQL.Clear()
                    For Each sArt As String In lID_LRTArt_Alt
                        If sSQL.Length > 0 Then sSQL.Append(vbNewLine)
                        sSQL.Append(sArt)
                    Next

                    ' The count is the number of distinct display names, so two IDs with the same
                    ' name count as one.
                    Select Case lID_LRTArt_Alt.Count
                        Case 1
                            _App.ShowMsgBox_Info("Für dieses Merkmal ist 1 Art hinterlegt, die für dieses Merkmal in dem ausgewählten Bundesland nicht gültig sind." & vbNewLine & vbNewLine &
                                        "Bitte prüfen Sie die Bundeslandauswahl." & vbNewLine & vbNewLine &
                                       "Nicht gültige Art:" & vbNewLine & sSQL.ToString)
                        Case Else
                            _App.ShowMsgBox_Info("Für dieses Merkmal sind " & lID_LRTArt_Alt.Count & " Arten hinterlegt, die für dieses Merkmal in dem ausgewählten Bundesland nicht gültig sind." & vbNewLine & vbNewLine &
                                       "Bitte prüfen Sie die Bundeslandauswahl." & vbNewLine & vbNewLine &
                                        "Nicht gültige Arten:" & vbNewLine & sSQL.ToString)
                    End Select
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exports all allowed species to a spreadsheet, with a Verwenden column that marks the chosen
    ''' ones.
    ''' </summary>
    Private Sub cmdExportArten_Click(sender As Object, e As EventArgs) Handles cmdExportArten.Click
        Dim sDialog As New SaveFileDialog()
        Dim sExcel As String
        Dim typeList As New List(Of String)

        ' The suggested file name is the LRT code followed by the current heading, cleaned into a
        ' valid file name.
        sExcel = Application.NetObjects.Functions.GetFFHBFNLRTCode(Application, ID_LRT) & " " & HeaderEditArtenSelect.Values.Heading & ".xlsx"
        sExcel = clsGlobalFunctions.GetValidFileName(sExcel)

        With sDialog
            ' The file dialog opens in the folder of the last export, when a previous path is
            ' stored.
            If _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportExcelFile", "").Trim <> "" Then
                .InitialDirectory = IO.Path.GetDirectoryName(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportExcelFile", ""))
            End If
            .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
            .FilterIndex = 1
            .Title = "Anwendungskonfiguration laden"
            .CheckPathExists = True
            .RestoreDirectory = False
            .FileName = sExcel
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportExcelFile", .FileName)
            sExcel = .FileName
        End With

        ' An existing file is deleted first; failures are ignored here and caught by the existence
        ' check that follows.
        Try
            If IO.File.Exists(sExcel) Then IO.File.Delete(sExcel)
        Catch ex As IO.IOException
        Catch ex As UnauthorizedAccessException
        End Try

        ' If the file still exists, the delete failed, so the export stops rather than writing
        ' into it.
        If IO.File.Exists(sExcel) Then
            Application.ShowMsgBox_Error("Die Ausgabedatei konnte nicht überschrieben werden.")
            Exit Sub
        End If

        typeList.Add("ID_LRTArt")

        ' Sorting the default view and copying it gives rows ordered by BfN_Code, then by
        ' scientific name, without reordering the table rows themselves.
        _DataTable_Arten.DefaultView.Sort = "BfN_Code ASC, Art_wissenschaftlich ASC"
        Dim dt As DataTable = _DataTable_Arten.DefaultView.ToTable
        ' Verwenden is 1 for IDs in IDs_LRTArt and 0 for all others, so the file shows the stored
        ' selection rather than unsaved ticks.
        dt.Columns.Add("Verwenden", Type.GetType("System.Int32"))

        For Each dr As DataRow In dt.Rows
            If IDs_LRTArt.Contains(NZ(dr("ID_LRTArt"), 0)) Then
                dr("Verwenden") = 1
            Else
                dr("Verwenden") = 0
            End If
        Next
        Application.NetObjects.Access.DataTableToExcelFile(dt, sExcel, "LRT-Arten", typeList)

        dt?.Dispose()
        dt = Nothing

        ' The file is checked again after writing, because the export call reports no result here.
        If System.IO.File.Exists(sExcel) = False Then
            Application.ShowMsgBox_Error("Die Ausgabedatei konnte nicht erzeugt werden.")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Fills an empty selection with the species of the newest earlier assessment of the same place
    ''' and KBS-LRT, searching back period by period.
    ''' </summary>
    Private Sub cmdAddArtenFromLastBZ_Click(sender As Object, e As EventArgs) Handles cmdAddArtenFromLastBZ.Click
        ' Sucht die letzte gespeicherte Bewertung mit Arten zum "vorherigen" Berichtszeitraum 
        ' Dabei wird auf den jetzigen Startbericht aufgesetzt und im Bericht nach hinten geguckt.
        ' Dies wird gemacht solange Jahr >= Startberichtsjahr abzüglich berichtsdauer.
        Dim oRecordset As DataSet = Nothing
        Dim sQuery As New StringBuilder
        Dim lJahr As Integer = 0
        Dim lAktBZ As Integer = 0

        ' Copying is refused once any species is stored, so existing choices are never merged with
        ' old ones.
        If IDs_LRTArt.Count > 0 Then
            _App.ShowMsgBox_Info("Für dieses LRT sind bereits Arten vorhanden." & vbNewLine &
                                 "Sie können keine Arten mehr aus dem vorherigen Berichtszeitraum kopieren.")
            Exit Sub
        End If

        lJahr = Me.Jahr
        ' Each pass takes the period of lJahr, steps one period back and queries that period's end
        ' year. If the period of Jahr is 5, period 4 is queried, then period 3 if needed.
        Do
            lAktBZ = Application.NetObjects.Functions.GetFFHDataPeriodNumber(lJahr)
            lAktBZ -= 1
            ' Periods below 3 are not searched; an exit here on the first pass leaves oRecordset
            ' as Nothing.
            If lAktBZ < 3 Then
                Exit Do
            End If

            ' lJahr becomes the end year of the period being queried, and the next pass computes
            ' its period from this year.
            lJahr = Application.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(lAktBZ)

            sQuery.Clear()
            sQuery.Append("SELECT ID_LRTArt AS ID_LRTArt FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung IN (")
            sQuery.Append("SELECT GUID_Bewertung FROM tblFFHLRTBewertung WHERE ")
            sQuery.Append("GUID_Ort=" & clsGlobalFunctions.FormatGUID(Me.GUID_Ort, Me.Application.Database.DBMS, ",", True) & " AND ")
            sQuery.Append("ID_KBSLRT=" & Me.ID_KBSLRT & " AND Jahr=" & lJahr & ")")
            oRecordset = Application.Database.GetDataset(sQuery.ToString)

            ' The loop stops at the first period that has any stored species.
            If oRecordset.Tables(0).Rows.Count > 0 Then
                Exit Do
            End If
        Loop

        ' When the search ended at the period limit after one or more queries, oRecordset holds
        ' the last empty result, so nothing is added.
        If oRecordset Is Nothing Then Exit Sub

        ' Zero IDs and IDs already present are skipped before the rest are appended to IDs_LRTArt.
        For Each oRow As DataRow In oRecordset.Tables(0).Rows
            If NZ(oRow("ID_LRTArt"), 0) = 0 Then Continue For
            If IDs_LRTArt.Contains(NZ(oRow("ID_LRTArt"), 0)) Then Continue For
            IDs_LRTArt.Add(NZ(oRow("ID_LRTArt"), 0))
        Next

        RefreshList()
        RefreshStatusStrip()
    End Sub
End Class
