' Manages a grid of Beobachtungen records: it reloads their data, restores the selection and
' scroll position, and keeps an optional SQL filter bar in step. RefreshList takes the dataset
' from the Beobachtungen list object and binds it to the grouping grid between BeginUpdate and
' EndUpdate. It then reapplies grouping, column headers and image lists, reselects the remembered
' record through List_Select_Item and starts the record count. RefreshDesign creates the filter
' bar on first need in the lower split panel and sizes that panel from a stored setting. The
' fields _MustReload, _LastUsedQuery and _IsFilterPrepared carry state from one refresh to the
' next.
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Windows.Forms.Grid

Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Beobachtungen_List
    Inherits UserControl

#Region "Form - Variablen"

#End Region

#Region "Form - Private Funktionen (Papierkorb)"

    ''' <summary>
    ''' Deletes every GUID that CanDelete allows and counts the deletions that return False; GUIDs
    ''' refused by CanDelete are skipped and not counted. The wait cursor, the busy state and the
    ''' progress form are released on each exit: cancel, exception and normal end. An empty list
    ''' shows the progress form with MaxValue 0 and reports nothing.
    ''' </summary>
    Private Sub PapierkorbDeleteBeobachtungen(ByVal sGUIDs_Daten As List(Of String))
        Dim mObj_Daten As clsBeobachtung
        Dim pProgressBarForm As frmProgress

        Dim FehlerCount As Integer = 0

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True


        ' The busy name given here must match the one passed to BusyEnd, which every exit path
        ' below calls.
        _App.BusyStart("PapierkorbDeleteBeobachtungen")

        'Progressbar dieser Vorgang kann eine Weile dauern
        pProgressBarForm = New frmProgress(False)
        With pProgressBarForm
            .AllowCancel = True
            .Title = _App.Version.AppTitle
            .MinValue = 0
            .MaxValue = sGUIDs_Daten.Count
            .Value = 0
            .Increment = 1
            .InfoText = "Beobachtungen werden gelöscht... Bitte warten..."
            .Show(_App.System.MainWindow)
            .Refresh()
        End With

        Try

        For Each sGUID_Daten As String In sGUIDs_Daten

            ' Cancel is checked once per item, before that item is processed. Answering No resets
            ' the flag and carries on with the current GUID; answering Yes leaves at once, so
            ' items already deleted stay deleted and no failure count is shown.
            If pProgressBarForm.IsCancelClicked = True Then
                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    If pProgressBarForm IsNot Nothing Then
                        pProgressBarForm.CloseProgress()
                    End If
                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    _App.BusyEnd("PapierkorbDeleteBeobachtungen")
                    Exit Sub
                Else
                    pProgressBarForm.IsCancelClicked = False
                End If
            End If

            If CanDelete(sGUID_Daten, False) Then

                mObj_Daten = New clsBeobachtung(_App, sGUID_Daten)
                ' Only a False result is counted; an exception from Delete goes to the Catch block
                ' instead.
                If Not mObj_Daten.Delete(True) Then FehlerCount += 1

            End If

            ' Each step adds Increment 1, so after all n items Value reaches MaxValue n.
            pProgressBarForm?.PerformStep()
        Next

        Catch
            ' A failed Delete releases the progress, the cursor and the busy state before the
            ' error goes on.
            pProgressBarForm?.CloseProgress()
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            _App.BusyEnd("PapierkorbDeleteBeobachtungen")
            Throw
        End Try

        If pProgressBarForm IsNot Nothing Then
            pProgressBarForm.CloseProgress()
        End If
        pProgressBarForm = Nothing
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

        _App.BusyEnd("PapierkorbDeleteBeobachtungen")

        ' The count picks the message, for example 3 failures gives "3 Beobachtungen konnten nicht
        ' ...", 1 uses the singular text and 0 shows nothing.
        Select Case FehlerCount
            Case 0
            Case 1
                Application.ShowMsgBox_Info("1 Beobachtung konnte nicht gelöscht werden, da Sie keine entsprechenden Reche besitzen.")
            Case Else
                Application.ShowMsgBox_Info(FehlerCount & " Beobachtungen konnten nicht gelöscht werden, da Sie keine entsprechenden Reche besitzen.")
        End Select

    End Sub
#End Region

#Region "Form - Public Funktionen"

    ''' <summary>
    ''' The converted index feeds MoveTo in column 1, and ColIndex is only a required argument whose
    ''' result is not used. Always returns True.
    ''' </summary>
    Public Function ZoomToRow(ByVal RowIndex As Integer) As Boolean
        'Beim Zoom auf eine Row wird auch die RowIndex von der Kvp (Cross Tabelle) nach unten abgefragt
        'Diese Tabelle unterscheidet sich jedoch von der Liste. Gesucht wird die Nummer (Index) für die Liste (Grid)
        'RowIndex und ColIndex werden als ByRef über die Funktion aktualisiert
        With GridGroupingControl
            Dim ColIndex As Integer = 0
            .TableIndex2TableModelIndex(RowIndex, ColIndex)
        End With

        'Eigentliche Aufgabe, anzeigen und Positionieren der 1 Zeile
        GridGroupingControl.TableControl.CurrentCell.MoveTo(RowIndex, 1)
        ' ScrollInView after MoveTo makes sure the new current row is actually visible.
        GridGroupingControl.TableControl.CurrentCell.ScrollInView()

        Return True
    End Function

    Public Sub ClearFilter()
        ' Resets to KeinFilter with empty filter strings and refreshes without a forced reload,
        ' unless _MustReload is already pending.
        Beobachtungen.SetFilter(clsBeobachtungenList.eFilterModus.KeinFilter, "", False, "", "")
        RefreshList()
    End Sub

    ''' <summary>
    ''' RowIndex is a position in Table.Records, not a display row; always returns True.
    ''' </summary>
    Public Function SelectRow(ByVal RowIndex As Integer) As Boolean

        'Alle Zeilen deselektieren
        GridGroupingControl.Table.SelectedRecords.Clear()

        'Row Selektieren
        GridGroupingControl.Table.SelectedRecords.Add(GridGroupingControl.Table.Records(RowIndex))

        Return True
    End Function

    ''' <summary>
    ''' With IsSetRegistryName the grid gets the control's cRegistryName, otherwise an empty name;
    ''' the three date columns are fixed at 150 pixels wide.
    ''' </summary>
    Private Sub SetGridOptions(ByVal IsSetRegistryName As Boolean)

        With GridGroupingControl
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            If IsSetRegistryName Then
                .RegistryName = cRegistryName
            Else
                .RegistryName = ""
            End If

            .IsUseAlternatingRowColor = Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Optionen.AppSettings.IsShowGridLines

            .FixedColumnWidths_Set("Date_Create", 150)
            .FixedColumnWidths_Set("Date_Changed", 150)
            .FixedColumnWidths_Set("Date_Insert", 150)

        End With
    End Sub

    Public Sub AddFilterText(ByVal FilterText As String)
        ' Schaut in der FilterBar, ob das Feld bereits enthalten ist. Wenn nicht,
        '  wird das Feld an das Ende der Filterbar angefügt
        If _FilterBar IsNot Nothing Then _FilterBar.AddFilterText(FilterText)
    End Sub

    Public Sub RefreshList(Optional ByVal ReloadDataset As Boolean = False, Optional ByVal TimeOut4RecordCount As Integer = 5, Optional ByVal bCountAllRecords As Boolean = False)
        Dim GUID_Daten As String = ""
        Dim AllSelectedRows As List(Of clsBeobachtungData)
        Dim StartDate As DateTime
        Dim EndDate As DateTime
        Dim TopRowIndex As Integer
        Dim FirstRecrodNr As Integer

        SetTrefferText("")
        ' A pending _MustReload turns any call into a reload. It is cleared only once a dataset
        ' has been bound, so a call without a connection or dataset leaves it set.
        If _MustReload AndAlso Not ReloadDataset Then ReloadDataset = _MustReload


        If ReloadDataset Then
            ' The two combo datasets are refreshed first, so they reflect the same reload as the
            ' list.
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beob_Datenträger)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beob_Ordner)
        End If

        StartDate = Now

        SetVisibleFieldsFromRegistry(True)
        If Not _App.Database.OLEDBConnection Is Nothing Then

            'Merken aller selektierten Objekte
            If GridGroupingControl.Table.SelectedRecords.Count > 0 Then

                AllSelectedRows = SelectedListItems

                If AllSelectedRows IsNot Nothing Then
                    If AllSelectedRows.Count > 0 Then
                        GUID_Daten = AllSelectedRows.Item(0).GUID_Daten
                    End If
                End If
            End If

            If ReloadDataset Then Beobachtungen.Reset()

            ' The previous dataset is disposed before the reference to the new one is taken, so
            ' the grid holds only one dataset at a time.
            If Not Beobachtungen.Dataset Is Nothing Then
                If Not _Dataset Is Nothing Then
                    _Dataset.Dispose()
                    _Dataset = Nothing
                End If
                _Dataset = Beobachtungen.Dataset

                If Not _Dataset Is Nothing Then
                    'Derzeitige Top RowIndex merken
                    TopRowIndex = GridGroupingControl.TableControl.TopRowIndex

                    SetGridOptions(True)
                    With GridGroupingControl
                        ' Everything up to EndUpdate(True) reconfigures the grid without
                        ' intermediate repaints.
                        .BeginUpdate()
                        .SetDataSource(_Dataset.Tables(0), False, True)
                        .ContextMenuStrip = _ContextMenu
                        .TableModel.Cols.SetFrozenCount(_App.Optionen.ViewSettings.FrozenColumns, False)
                    End With

                    With GridGroupingControl
                        ' Duplikate mode groups by ID_Duplikat, adding it only if it is not
                        ' already grouped; any other mode removes all grouping.
                        Select Case FilterModus
                            Case clsBeobachtungenList.eFilterModus.Duplikate

                                If Not .TableDescriptor.GroupedColumns.Contains("ID_Duplikat") Then
                                    .TableDescriptor.GroupedColumns.Add("ID_Duplikat")
                                End If

                            Case Else
                                .TableDescriptor.GroupedColumns.Clear()
                        End Select
                    End With

                    _IsSQLQuery = False

                    With _App.NetObjects.CoordSys
                        ' The coordinate system is switched only when its EPSG differs from the
                        ' configured one, so the X/Y header labels below match the configured
                        ' system.
                        If .EPSG <> _App.Optionen.ViewSettings.EPSG Then .FromEPSG(_App.Optionen.ViewSettings.EPSG)
                    End With

                    'Columnsüberschriften, angepasst zu den gültigen Koordinatensystem 
                    If GridGroupingControl.TableDescriptor.Columns.Contains("X") Then
                        GridGroupingControl.TableDescriptor.Columns("X").HeaderText = _App.NetObjects.CoordSys.LabelX
                    End If
                    If GridGroupingControl.TableDescriptor.Columns.Contains("Y") Then
                        GridGroupingControl.TableDescriptor.Columns("Y").HeaderText = _App.NetObjects.CoordSys.LabelY
                    End If

                    ' If FirstVisibleField is itself one of the two location columns, the last
                    ' assignment wins and it shows the category icons.
                    _KategorieIconsField = FirstVisibleField

                    If (GridGroupingControl.TableDescriptor.Columns.Contains("Ort_Ortsbezeichnung")) Then _
                        CType(GridGroupingControl.TableDescriptor.Columns("Ort_Ortsbezeichnung").Appearance.AnyRecordFieldCell, GridStyleInfo).ImageList() = _ImageList_Liste
                    If (GridGroupingControl.TableDescriptor.Columns.Contains("Ortsbezeichnung")) Then _
                        CType(GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell, GridStyleInfo).ImageList() = _ImageList_Liste
                    If (GridGroupingControl.TableDescriptor.Columns.Contains(FirstVisibleField)) Then _
                        CType(GridGroupingControl.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell, GridStyleInfo).ImageList() = _ImageList_KategorieIcons


                    'Wenn die Query Problemlos durchgegangen ist, die Selektierung neu aufbauen.
                    List_Select_Item(GUID_Daten)

                    EndDate = Now
                    FirstRecrodNr = -1
                    _MustReload = False

                    Select Case Beobachtungen.FilterModus
                        Case clsBeobachtungenList.eFilterModus.Papierkorb
                            ' The event arguments tell listeners whether the trash or the normal
                            ' list was loaded.
                            RaiseEvent ListLoaded("Papierkorb", "ClosePapierkorb")
                        Case Else
                            RaiseEvent ListLoaded("Liste", "")
                    End Select

                    _ExportFileName = "MBCS_Beobachtungen"
                    _ExportTabName = "Beobachtungen"

                    ' The filter is rebuilt when the module setting and the filter bar disagree,
                    ' for example the module is switched on but the bar has no such items. These
                    ' two calls do not set _IsFilterPrepared, so a first refresh may prepare the
                    ' filter twice.
                    If _App.Optionen.AddInSettings.IsShowModul_BatBase And Not _FilterBar_HasBatBaseItems Then PrepareFilter()
                    If Not _App.Optionen.AddInSettings.IsShowModul_BatBase And _FilterBar_HasBatBaseItems Then PrepareFilter()


                    If Not _IsFilterPrepared Then
                        PrepareFilter()
                        _IsFilterPrepared = True
                    End If

                    RefreshShowFilterBar()

                    ' Queries are compared trimmed and upper-cased, so " select x" and "SELECT X"
                    ' count as the same query and keep the old top row; a different query starts
                    ' at the grid's default position.
                    If Beobachtungen.LastQueryString.Trim.ToUpper = _LastUsedQuery Then
                        GridGroupingControl.TableControl.TopRowIndex = TopRowIndex
                    End If
                    _LastUsedQuery = Beobachtungen.LastQueryString.Trim.ToUpper


                    With GridGroupingControl
                        .EndUpdate(True)
                        .Refresh()
                    End With
                    ' DoEvents lets the grid paint before the record count starts.
                    System.Windows.Forms.Application.DoEvents()


                    ' The count starts last, after the list is already visible.
                    Beobachtungen.RecordCountStart()

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Repaints the control and, if it exists, the filter bar.
    ''' </summary>
    Public Sub RefreshWindow()
        Me.Invalidate()
        _FilterBar?.Invalidate()
        _FilterBar?.RefreshWindow()
    End Sub

    ''' <summary>
    ''' Errors are wrapped in one exception with a fixed message. The wait bar is raised only when
    ''' the filter bar is being created, and Finally closes it even when something fails.
    ''' </summary>
    Public Sub RefreshDesign()
        Dim PreviousHight As Integer
        Dim IsCloseWaitBar As Boolean = Nothing

        Try

            ' Nothing is done before _App is available.
            If _App Is Nothing Then Exit Sub

            If Not IsShowSQLFilter Then
                'Die Sachdatenleiste schließen und nicht noch einmal neu anzeige.
                SplitContainer.Panel2Collapsed = True
            Else
                ' The filter bar is created once and kept; afterwards it is hidden only by
                ' collapsing Panel2.
                If _FilterBar Is Nothing Then
                    RaiseEvent ShowWaitBar("Benutzerdefinierter SQL-Filter wird geladen...")
                    IsCloseWaitBar = True

                    _FilterBar = New FilterBar()
                    SplitContainer.Panel2.Controls.Add(_FilterBar)
                    With _FilterBar
                        .Dock = DockStyle.Fill
                        .HeaderDescription = " " 'Leer, damit die kryptio_header anzeige bleibt
                        .BackgroundColor = Color.White
                        .Dock = DockStyle.Fill
                        .HeaderTitle = "Benutzerdefinierter SQL-Filter"
                        .HeaderIcon = Nothing
                        .IsUseEditControl = True
                        .IsSyntaxCorrection = _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur
                    End With

                    InitEditControl()
                    PrepareFilter()

                    If Not _ContextMenuFilterBar Is Nothing Then
                        _FilterBar.ContextMenuHeader = _ContextMenuFilterBar
                    End If

                End If

                With SplitContainer
                    ' The stored height defaults to 140 and is clamped to 140–400, for example 90
                    ' becomes 140 and 500 becomes 400. The splitter is then placed at the control
                    ' height minus that value.
                    PreviousHight = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterBottom", CStr(140))
                    If PreviousHight < 140 Then PreviousHight = 140
                    If PreviousHight > 400 Then PreviousHight = 400

                    .SplitterDistance = Height - PreviousHight
                    .Panel2MinSize = 140
                    .Panel2Collapsed = False 'Sachdaten Fenster unten konnte mit dem Doppelklick geschlossen werden. Deswegen wieder einblenden
                End With


                If Not _FilterBar Is Nothing Then
                    ' The title is set on every call, so it follows the current syntax-correction
                    ' option.
                    If Optionen.AppSettings.SQLStatement_Synatxkorrektur Then
                        _FilterBar.HeaderTitle = "Benutzerdefinierter SQL-Filter (Automatische Syntaxkorrektur aktiv)"
                    Else
                        _FilterBar.HeaderTitle = "Benutzerdefinierter SQL-Filter"
                    End If
                End If

            End If

        Catch ex As Exception
            Throw New Exception("Das Design der Liste konnte nicht erfolgreich aktualisiert werden.", ex)
        Finally
            If IsCloseWaitBar Then RaiseEvent CloseWaitBar()
        End Try
    End Sub

    ''' <summary>
    ''' Selects each record whose GUID_Daten matches by GUID_Equal and deselects all others. If the
    ''' GUID is empty or nothing matches, the first record is selected instead.
    ''' </summary>
    Public Sub List_Select_Item(ByVal GUID_Daten As String)

        Dim Rec As Syncfusion.Grouping.Record
        Dim Found As Boolean = False

        ' The early exit keeps Records(0) below from being reached on an empty list.
        If NumRows = 0 Then Exit Sub

        GridGroupingControl.BeginUpdate()


        'Wenn der Datensatz in der Liste gefunden wird, und nicht die GUID Leer ist
        If GUID_Daten.Trim <> "" Then

            'Durchlauf alle Rows
            For Each Rec In GridGroupingControl.Table.Records
                With Rec

                    'Wenn es der Datensatz ist, dann setzen als selektriert
                    If BaseClasses.clsGlobalFunctions.GUID_Equal(.GetData().Item("GUID_Daten").ToString, GUID_Daten) Then
                        If Not .IsSelected Then
                            .SetSelected(True)
                        End If
                        Found = True

                        'Wenn es nicht der Datensatz ist, dann setzen als nicht selektiert.
                    Else
                        .SetSelected(False)
                    End If

                End With
            Next
        End If

        If Not Found Then
            ' Fallback: with no match, selection ends on the first record, so the grid always has
            ' a selected row when it has rows.
            Rec = GridGroupingControl.Table.Records(0)
            If Not Rec.IsSelected Then
                Rec.SetSelected(True)
            End If
        End If

        GridGroupingControl.EndUpdate(True)

    End Sub

#End Region

End Class
