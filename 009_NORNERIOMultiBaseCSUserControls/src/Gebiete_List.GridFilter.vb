' Shows a list of places from the `Orte` data object in a Syncfusion grouping grid and lets the
' user filter it by SQL text or by a spatial buffer around the selected places. A typed filter
' goes from `ApplyFilter_FilterBar` to `SetFilter`, which checks it with `CheckWhereClause`,
' stores the WHERE and ORDER BY parts on `Orte`, resets it and reloads the grid through
' `RefreshList` and `FillGrid`. `FillGrid` applies grid options and rebuilds the filter menu
' before binding, then restores the previous selection. `DoSpatialQueryFromSelectedItems` loads
' geometries in batches, flags matches in a filter table and then filters the list on
' `Flag_Filter=1`. The registry keeps the last buffer, the splitter size and the last successful
' filter text.
Imports System.Drawing.Imaging
Imports System.Text

Imports DotSpatial.Data

Imports Microsoft.Samples

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.PropertyGrid
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles

Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Gebiete_List
    Inherits System.Windows.Forms.UserControl

#Region "Properties"

#End Region

#Region "Private Klassen-Variablen"

#End Region

#Region "User Interface"


#Region "Grid"

    ''' <summary>
    ''' Does nothing unless at least one record is selected and the grid has a `GUID_Ort` column. A
    ''' cancelled buffer dialog also ends it before anything in the filter table changes. Otherwise
    ''' each remaining place adds its WKB geometry, or a WGS84 point, with the chosen buffer to the
    ''' spatial query, and the list is refiltered to the flagged rows.
    ''' </summary>
    Public Sub DoSpatialQueryFromSelectedItems()
        Dim sGUIDs_Ort As New List(Of String)
        Dim sbGUIDs As New StringBuilder()

        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return
        If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then Return

        Dim ds As DataSet
        Dim t_Orte As clsOrte
        Dim frm As NORNERIO.Standard.Controls.DevEx.frmInput
        Dim iBuffer As Integer
        Dim SpatialQuery As clsSpatialQuery_Orte
        Dim Geometrie As NetTopologySuite.Geometries.Geometry
        Dim dX As Double, dY As Double
        Dim sGUID_Ort As String

        For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
            sGUID_Ort = FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData()("GUID_Ort").ToString())
            Select Case sGUID_Ort
                ' These six fixed GUIDs match an empty case and are left out of the query; every
                ' other selected place is collected in standardized form.
                Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                Case Else
                    sGUIDs_Ort.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData()("GUID_Ort").ToString()))
            End Select
        Next

        ' If the entered text is not numeric, `iBuffer` stays 0, and 0 is both saved and used as
        ' the radius.
        iBuffer = 0
        frm = New NORNERIO.Standard.Controls.DevEx.frmInput()
        With frm
            .InputType = NORNERIO.Standard.Controls.DevEx.frmInput.eInputType.ComboBoxMitEingabe
            .ClearItems()
            .AddItem(100, "100")
            .AddItem(250, "250")
            .AddItem(500, "500")
            .AddItem(1000, "1000")
            .AddItem(5000, "5000")
            ' Only digits and at most five characters can be typed, so a typed radius is at most
            ' 99999.
            .AllowedChars = "0123456789"
            .MaxLength = 5
            .Title = _App.Version.AppTitle
            .HeaderText = "Suchradius (in Metern):"
            .IsHeaderVisible = True
            ' Preset with the last saved radius, or "1000" when none is stored.
            .Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSpatialQueryBuffer", CStr(1000))
            If Not .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then Return
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(.Value) Then iBuffer = CInt(.Value)
        End With

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSpatialQueryBuffer", CStr(iBuffer))

        t_Orte = New clsOrte(_App)
        t_Orte.DatasetTyp = clsOrte.eDatasetTyp.tblOrte_Geometries
        ' Disabled places are included so that every selected place can deliver its geometry.
        t_Orte.IncludeDisabled = True
        t_Orte.IncludeGliederung = True
        t_Orte.IncludeRegionen = False
        t_Orte.IncludeOrtstypen = False

        SpatialQuery = New clsSpatialQuery_Orte(_App)
        ' Flagging is switched on and the table is cleared before any geometry is added, because
        ' the final `Flag_Filter=1` filter reads only what this run inserts.
        SpatialQuery.InsertToFilterTable = True
        SpatialQuery.ClearFilterTable()

        ' GUIDs are joined with commas, and a query runs when the text exceeds `MaxQueryLength` or
        ' the last GUID is reached. The length is checked after appending, so a batch can pass the
        ' limit by one entry. For example, with a limit of 100 and 40-character entries, lengths
        ' go 40, 81, 122, so the first query holds three GUIDs.
        For i As Integer = 0 To sGUIDs_Ort.Count - 1
            If sbGUIDs.Length > 0 Then sbGUIDs.Append(",")
            sbGUIDs.Append(FormatGUID(sGUIDs_Ort(i), _App.Database.OLEDBConnection, ",", True))
            If sbGUIDs.Length > _App.Database.MaxQueryLength OrElse i = sGUIDs_Ort.Count - 1 Then
                t_Orte.WhereClause = "GUID_Ort IN (" & sbGUIDs.ToString() & ")"
                ds = t_Orte.Dataset
                For Each row As DataRow In ds.Tables(0).Rows
                    dX = DBValueToDouble(row("xWGS84"))
                    dY = DBValueToDouble(row("yWGS84"))
                    Geometrie = Nothing
                    ' A non-blank WKB value takes precedence over the coordinate columns and is
                    ' cast directly to a byte array.
                    If NZ(row("WKB"), "").ToString().Trim() <> "" Then Geometrie = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(row("WKB"), Byte()))
                    ' A point is built only when at least one WGS84 coordinate is non-zero; at
                    ' (0,0) `Geometrie` stays `Nothing` and is still passed on.
                    If Geometrie Is Nothing AndAlso (dX <> 0 OrElse Not dY = 0) Then Geometrie = _App.NetObjects.CreatePoint(dX, dY)
                    ' 4326 is the EPSG code of WGS84, matching the `xWGS84`/`yWGS84` columns read
                    ' above.
                    SpatialQuery.AddGeometry(Geometrie, 4326, CDbl(iBuffer))
                Next
                ' Clearing starts the next batch; without it every query would repeat all earlier
                ' GUIDs.
                sbGUIDs.Clear()
            End If
        Next

        ' Runs after all batches are added, so the filter covers the buffers of every selected
        ' place at once.
        SpatialQuery.Filter_All(0)
        SetFilter("Flag_Filter=1")
    End Sub

    ''' <summary>
    ''' Linear scan over `Table.Records` with `GUID_Equal`. The result is an index into that
    ''' collection, and it is -1 both when no record matches and when any exception occurs.
    ''' </summary>
    Public Function GetRecordIndex(GUID_Ort As String) As Integer
        Try
            For i As Integer = 0 To GridGroupingControl.Table.Records.Count - 1
                If GUID_Equal(GridGroupingControl.Table.Records(i)("GUID_Ort").ToString(), GUID_Ort) Then
                    Return i
                End If
            Next
            Return -1
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Removes only the grid record; it does nothing when the GUID is not in the list.
    ''' </summary>
    Public Sub DeleteItem(GUID_Ort As String)
        Dim idx As Integer = GetRecordIndex(GUID_Ort)
        If idx > -1 Then GridGroupingControl.Table.Records.Delete(GridGroupingControl.Table.Records(idx))
    End Sub

    ''' <summary>
    ''' A place is removed from the grid only if `CanDelete` allows it, its `UseStatus` sums to 0
    ''' and `Delete` succeeds; other places are skipped without a message.
    ''' </summary>
    Private Sub DeleteOrte(ByVal sGUIDs_Ort As List(Of String))
        Me.Cursor = Cursors.WaitCursor
        For Each sGUID_Ort As String In sGUIDs_Ort
            If CanDelete(sGUID_Ort) Then
                Dim t_Ort As New clsOrt(_App, sGUID_Ort)
                If t_Ort.UseStatus.Sum = 0 Then
                    If t_Ort.Delete("", False) Then
                        DeleteItem(sGUID_Ort)
                    End If
                End If
            End If
        Next
        Me.Cursor = Cursors.Default
    End Sub


    Public Function ZoomToRow(RowIndex As Integer) As Boolean
        Return GridGroupingControl.ZoomToRow(RowIndex)
    End Function

    Public Sub SelectAll()
        GridGroupingControl.SelectAll()
    End Sub

    Public Function SelectRow(RowIndex As Integer) As Boolean
        Return GridGroupingControl.SelectRow(RowIndex)
    End Function

    ''' <summary>
    ''' Aktualisiert die Liste.
    ''' </summary>
    Public Sub RefreshList()
        ' Passes True so `FillGrid` calls `Orte.Reset` before reading the dataset again.
        FillGrid(True)
    End Sub

    ''' <summary>
    ''' Fügt einen Filtertext (für den SQL-Filter) hinzu.
    ''' </summary>
    ''' <param name="FilterText">Der FilterText wird an einen vorhandenen Filtertext angehängt.</param>
    Public Sub AddFilterText(FilterText As String)
        ' The test lowercases the text and removes "where" anywhere in it. When nothing remains,
        ' the new text replaces the filter, with "WHERE " prepended if missing; "Flag_Filter=1"
        ' becomes "WHERE Flag_Filter=1". Otherwise the text is passed to the filter bar's own
        ' append.
        If FilterBar.FilterText.ToLower.Replace("where", "").Trim() = "" Then
            If Not FilterText.Trim().ToLower.StartsWith("where") Then FilterText = "WHERE " & FilterText
            FilterBar.FilterText = FilterText
        Else
            FilterBar.AddFilterText(FilterText)
        End If
    End Sub

    ''' <summary>
    ''' Called by `FillGrid` on every load, so changed application options take effect on the next
    ''' refresh.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .TableControl.HScroll = True
            .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled
            .TableControl.VScroll = True
            .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Selects and makes current every record whose GUID matches and deselects all others. If the
    ''' GUID is blank or not found, the first record is selected instead. With a blank GUID no other
    ''' record is deselected. Failures of `SetCurrent` are ignored, and the `NumRows` check keeps
    ''' `Records(0)` from being read on an empty grid.
    ''' </summary>
    Public Sub List_Select_Item(GUID_Ort As String)
        Dim bFound As Boolean = False
        If Me.NumRows = 0 Then Return
        Dim rec As Syncfusion.Grouping.Record

        GridGroupingControl.BeginUpdate()
        If GUID_Ort.Trim() <> "" Then
            For Each rec In GridGroupingControl.Table.Records
                If GUID_Equal(rec.GetData()("GUID_Ort").ToString(), GUID_Ort) Then
                    If Not rec.IsSelected() Then rec.SetSelected(True)
                    If Not rec.IsCurrent Then
                        Try
                            rec.SetCurrent()
                        Catch ex As Exception

                        End Try
                    End If
                    bFound = True
                Else
                    rec.SetSelected(False)
                End If
            Next
        End If

        If bFound = False Then
            rec = GridGroupingControl.Table.Records(0)
            If Not rec.IsSelected Then rec.SetSelected(True)
            If Not rec.IsCurrent Then
                Try
                    rec.SetCurrent()
                Catch ex As Exception

                End Try
            End If
        End If
        GridGroupingControl.EndUpdate(True)


    End Sub

#End Region

#End Region

#Region "Grid, Filter und Dateninitialisierung"
    ''' <summary>
    ''' The `Finally` block always ends the grid update and resets both cursors, including after the
    ''' early returns.
    ''' </summary>
    Private Sub FillGrid(Optional ReloadDataset As Boolean = False)
        Dim ds As DataSet
        Dim GUID_Ort_LastSelected As String = ""
        Dim Count As Integer = 0
        Try
            UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            If _App Is Nothing Then Return
            If _App.Database.OLEDBConnection Is Nothing Then Return

            ' The first selected GUID is remembered before rebinding so that `List_Select_Item`
            ' can reselect it afterwards.
            If GridGroupingControl.Table.SelectedRecords.Count > 0 AndAlso GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Ort") Then
                GUID_Ort_LastSelected = GridGroupingControl.Table.SelectedRecords(0).Record.GetData()("GUID_Ort").ToString()
            End If

            If ReloadDataset Then Me.Orte.Reset()

            ' These two settings are copied before `Dataset` is read, so the loaded dataset
            ' reflects the current include options.
            Me.Orte.IncludeRegionen = Include_Regionen
            Me.Orte.IncludeOrtstypen = Include_Ortstypen

            ds = Me.Orte.Dataset

            If ds Is Nothing Then
                MessageBox.Show("Das Abzeigen der Ortsliste war nicht erfolgreich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            SetGridOptions()
            ' Called before binding; it reads `Orte.Dataset` itself and returns without building
            ' the menu if there is no table.
            PrepareFilter()

            With Me.GridGroupingControl
                .BeginUpdate()
                ' These columns stay in the data source but are not shown in the grid.
                .ExcludeColumns.Add("xWGS84")
                .ExcludeColumns.Add("yWGS84")
                .ExcludeColumns.Add("Flag_DownloadQuery")
                .ExcludeColumns.Add("Flag_Intern")
                .ExcludeColumns.Add("Flag_LastImport")
                .ExcludeColumns.Add("Flag_Visible")
                .ExcludeColumns.Add("ID_Verwendung")

                .SetDataSource(ds.Tables(0))
                .ColumnCaptions = Me.Orte.ColumnCaptions
            End With

            ' The coordinate system is switched to the view's EPSG before its axis labels are used
            ' as headers for `X` and `Y`.
            If Not _App.NetObjects.CoordSys.EPSG = _App.Optionen.ViewSettings.EPSG Then
                _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)
            End If

            If GridGroupingControl.TableDescriptor.Columns.Contains("X") Then GridGroupingControl.TableDescriptor.Columns("X").HeaderText = _App.NetObjects.CoordSys.LabelX
            If GridGroupingControl.TableDescriptor.Columns.Contains("Y") Then GridGroupingControl.TableDescriptor.Columns("Y").HeaderText = _App.NetObjects.CoordSys.LabelY

            _GeometrieIconsField = FirstVisibleField

            If GridGroupingControl.TableDescriptor.Columns.Contains(FirstVisibleField) Then
                ' Gives the first visible column the icon list so its cells can show images from
                ' `ImageListIcons`.
                GridGroupingControl.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell.ImageList = ImageListIcons
            End If

            List_Select_Item(GUID_Ort_LastSelected)

            ' -1 marks a failed `RecordsAll` read, which clears the hit count instead of showing a
            ' wrong number.
            Count = -1
            Try
                Count = Me.Orte.RecordsAll
            Catch ex As Exception

            End Try


            If Count > -1 Then
                FilterBar.HeaderDescription = FormatTausendertrennzeichen(CInt(Count)) & " Treffer"
            Else
                FilterBar.HeaderDescription = ""
            End If

            ' Raised only when loading completes; the early returns and the exception path skip
            ' it.
            RaiseEvent ListLoaded()

        Catch ex As Exception
            MessageBox.Show("Das Abzeigen der Ortsliste war nicht erfolgreich." & vbNewLine & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally

            GridGroupingControl.EndUpdate(True)
            GridGroupingControl.Refresh()

            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the syntax menu from scratch on each call. The spatial entries appear only for app
    ''' types above Professional and only when the DBMS is neither PostgreSQL nor SQLite. The
    ''' dataset's own `SQLFilterItems` are added last.
    ''' </summary>
    Private Sub PrepareFilter()
        If Me.Orte Is Nothing Then Return
        If Me.Orte.Dataset Is Nothing Then Return
        If Me.Orte.Dataset.Tables(0) Is Nothing Then Return

        Dim sKey As String

        With FilterBar
            .IsLoadSaveVisible = True
            .IsSyntaxVisible = True

            With .SyntaxItems
                .Clear()

                .AddItem("Syntaxhilfe", "", True)
                .AddItem("Filter-Assistent", clsFilterFields.eFilterType.Orte_Query_Builder, True)
                .AddSeparator()

                .AddItem("UND Verknüpfung", "AND", True)
                .AddItem("ODER Verknüpfung", "OR", True)
                .AddSeparator()

                .AddItem("Nach Ortsdetails", clsFilterFields.eFilterType.Orte_Details, True)
                .AddItem("Nach Ortstyp", clsFilterFields.eFilterType.Orte_Ortstypen, True)
                .AddSeparator()
                If _App.Version.AppType > clsEnums.eAppType.Professional Then
                    Select Case _App.Database.DBMS
                        Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostgreSQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLite
                        Case Else
                            .AddItem("Nach Rechteck (Filtermarkierung)", clsFilterFields.eFilterType.Orte_Spatial_Rect, True)
                            .AddItem("Nach Polygon (Filtermarkierung)", clsFilterFields.eFilterType.Orte_Spatial_Geometry, True)
                            .AddItem("Nach Räumlicher Einheit (Filtermarkierung)", clsFilterFields.eFilterType.Orte_Regionen, True)
                            .AddSeparator()
                    End Select
                End If
                For Each d As DictionaryEntry In Me.Orte.SQLFilterItems
                    sKey = CStr(d.Key)
                    .AddItem(sKey, d.Value, True)
                Next
            End With
        End With

    End Sub

#End Region

    ''' <summary>
    ''' Keeps the bottom pane between 140 and 400 pixels and saves the clamped value. For example,
    ''' with height 600 and distance 520, the pane is 80, so `i` becomes 140 and the distance is set
    ''' to 460. A 450-pixel pane stays as it is, but 400 is saved. No size is saved before `_IsInit`
    ''' is set.
    ''' </summary>
    Private Sub SplitContainer_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer.SplitterMoved
        If Not _IsInit Then Return

        Dim i As Integer = (Me.Height - SplitContainer.SplitterDistance)
        If i < 140 Then i = 140
        If i > 400 Then i = 400

        If Me.Height - SplitContainer.SplitterDistance < i Then
            SplitContainer.SplitterDistance = (Me.Height - (i))
        End If

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterBottom", CStr(i))

    End Sub

    Public Function SetFilter(sFilterText As String) As Boolean
        Try
            Dim sOrderBy As String = ""
            Dim index As Integer
            Dim ErrorCode As Integer = 0
            Dim sErr As String


            If sFilterText.Trim() = "" OrElse sFilterText.Trim() = "WHERE" Then
                MessageBox.Show("Bitte geben Sie die Kriterien an, nach denen gefiltert werden soll.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' Line breaks become spaces so that an ORDER BY on its own line is still found and the
            ' WHERE part stays on one line.
            sFilterText = sFilterText.Replace(vbNewLine, " ")
            sFilterText = sFilterText.Replace(vbCr, " ")
            sFilterText = sFilterText.Replace(vbLf, " ")

            ' Only a match after position 0 is split off. For "WHERE A=1 ORDER BY Name" the index
            ' is 10, the order part is "Name" and the filter part is "WHERE A=1".
            index = sFilterText.IndexOf("order by", 0, StringComparison.OrdinalIgnoreCase)
            If index > 0 Then
                sOrderBy = sFilterText.Substring(index + 8).Trim()
                sFilterText = sFilterText.Substring(0, index).Trim()
            End If
            sErr = Me.Orte.CheckWhereClause(sFilterText, ErrorCode)


            ' An `ErrorCode` of 0 counts as failure. With error text the cause is shown, and
            ' without it a no-hits message is shown. Both cases return False and leave the clauses
            ' on `Orte` unchanged.
            If ErrorCode = 0 Then
                If sErr.Trim <> "" Then
                    ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "SQL-Abfrage ohne Ergebnis", TaskDialogIcon.Warning, "Ursache: " & vbNewLine & sErr, TaskDialogCommonButtons.Ok, "Ändern Sie Ihre Abfrage-Parameter so, dass die Abfrage fehlerfrei ausgeführt werden kann.", 220, "", TaskDialogIcon.Information)
                    Return False
                Else
                    ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "SQL-Abfrage ohne Ergebnis", TaskDialogIcon.Information, "Dieser Filter lieferte keine Treffer.", TaskDialogCommonButtons.Ok, "", 200, "", TaskDialogIcon.Information)
                    Return False
                End If
            End If

            ' Only a filter that passed the check is stored; `Reset` followed by `RefreshList`
            ' reloads the grid with it.
            Me.Orte.WhereClause = sFilterText
            Me.Orte.OrderClause = sOrderBy
            Me.Orte.Reset()
            RefreshList()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The filter text is trimmed and optionally syntax-corrected before `SetFilter`. It is written
    ''' to the registry only when `SetFilter` returns True.
    ''' </summary>
    Private Sub ApplyFilter_FilterBar(FilterText As String) Handles FilterBar.ApplyFilterClicked
        FilterText = FilterText.Trim()
        If _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur Then
            FilterText = Me.Orte.UpdateWhereClauseSyntax(FilterText)
        End If
        If SetFilter(FilterText) Then
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FilterText", FilterText)
        End If

    End Sub

    ''' <summary>
    ''' Only validates the text and reports the result; neither `Orte` nor the grid is changed.
    ''' Empty text or a bare WHERE returns without a message.
    ''' </summary>
    Private Sub FilterBar_CheckFilterClicked(FilterText As String) Handles FilterBar.CheckFilterClicked
        Dim strError As String

        If FilterText.Trim() = "" OrElse FilterText.Trim() = "WHERE" Then
            Return
        End If

        FilterText = FilterText.Trim()
        If _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur Then
            FilterText = Me.Orte.UpdateWhereClauseSyntax(FilterText)
        End If

        strError = Me.Orte.CheckWhereClause(FilterText, 0)
        If strError = "" Then
            ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Syntax in Ordnung.", TaskDialogIcon.Information, "Die angegebene Syntax konnte erfolgreich ausgeführt werden.", TaskDialogCommonButtons.Ok, "", 200, "", TaskDialogIcon.Information)
        Else
            ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Syntax fehlerhaft!", TaskDialogIcon.Warning, "Die angegebene Syntax konnte nicht erfolgreich ausgeführt werden." & vbNewLine & vbNewLine & strError, TaskDialogCommonButtons.Ok, "Ändern Sie Ihre Abfrage so, dass diese fehlerfrei ausgeführt werden kann.", 220, "", TaskDialogIcon.Information)
        End If
    End Sub

End Class
