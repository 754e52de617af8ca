' Drives the add-on modules page: it picks which data panel and detail panel are visible for the
' current add-in type and detail mode. It then pushes the current site or survey into the visible
' panels and refreshes the map, the child lists and the observation grid. It also routes grid,
' button and child-panel events either to menu codes handled by Menu_Clicked or to the page's own
' events. RefreshData only feeds panels whose Visible is set, so the visibility chosen by
' RefreshDesign decides which panels get reloaded. FillGrid records the first visible column in
' _KategorieIconsField, and the two cell-painting handlers read that field to place the category
' and lock icons. A small derived class at the end reuses the site detail panel as the site data
' panel.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

' Part 009: the members of the add-on modules page (Zusatzmodule) that its files call but declare nowhere,
' written from their callers, the page's designer and the menu codes of Menu_Clicked.
Partial Public Class Zusatzmodule

    ''' <summary>
    ''' The three journal modes must stay consecutive, starting at Journal_Gefaehrdungen, because
    ''' RefreshDesign turns them into journal types 1 to 3 by subtraction.
    ''' </summary>
    Public Enum eDetailModus
        Ortsdaten = 100
        Fische_Details = 101
        Großvoegel_Details = 102
        Biberrevierdetails = 103
        GMapViewer = 104
        Gewoelle_Details = 105
        Biberrevierkarte = 106
        Biber_Details = 107
        Journal_Gefaehrdungen = 108
        Journal_Konflikte = 109
        Journal_Massnahmen = 110
        Dokumentation = 111
        Fledermaeuse_Details = 112
    End Enum

    Public Delegate Sub AddBeobachtungEventHandler(ID_Kategorie As eKategorie, ID_AddIn As eAddInType, Init_Data_String As String, IsNegativNachweis As Boolean, GUID_Aufnahme As String, GUID_Herkunft As String, GUID_Sammlung As String, GUID_Bestimmer As String, IsNichtKartiert As Boolean)
    Public Delegate Sub AddInTypeChangedEventHandler()
    Public Delegate Sub CopyBeobachtungEventHandler(GUID_Daten As String, ID_Kategorie As eKategorie, ID_AddIn As eAddInType, GUID_Aufnahme As String, GUID_Herkunft As String, GUID_Sammlung As String, GUID_Bestimmer As String)
    Public Delegate Sub EditBeobachtungEventHandler(GUID_Daten As String, CanEdit As Boolean, ID_Kategorie As eKategorie, ID_AddIn As eAddInType)
    Public Delegate Sub EditOrtEventHandler(GUID_Ort As String)
    ''' <summary>
    ''' Cancel is passed ByRef so that a handler can stop the navigation by setting it to True.
    ''' </summary>
    Public Delegate Sub NavigatingEventHandler(ByRef Cancel As Boolean)
    Public Delegate Sub SearchAufnahmeEventHandler()
    Public Delegate Sub SearchOrtEventHandler()
    Public Delegate Sub SelectionChangedEventHandler()
    Public Delegate Sub ShowDatensatzEventHandler(GUID_Daten As String)
    Public Delegate Sub ShowInMapEventHandler(GUID_Ort As String)

    ''' <summary>Hands the application to the panels of the page.</summary>
    Private Sub SetApplication()
        ' Every panel gets the same application object before it loads anything; the map viewer
        ' also receives RegistryName.
        Zusatzmodule_Daten.Application = _App
        Zusatzmodule_Daten_Fische_Standard.Application = _App
        Zusatzmodule_Daten_Großvoegel.Application = _App
        Zusatzmodule_Daten_Gewoelle.Application = _App
        Zusatzmodule_Details_Ort.Application = _App
        Zusatzmodule_Details_Fische_Standard.Application = _App
        Zusatzmodule_Details_Grossvoegel.Application = _App
        Zusatzmodule_Details_Gewoelle.Application = _App
        Zusatzmodule_Details_Biber.Application = _App
        Zusatzmodule_Details_Fledermaeuse.Application = _App
        Zusatzmodule_Biberrevieritems.Application = _App
        Zusatzmodule_Journal.Application = _App
        Zusatzmodule_Dokumentation.Application = _App
        GMapViewer.SetApplication(_App, RegistryName)
        ' Runs last so that the enabled states are computed with the application already in place.
        RefreshEnabled()
    End Sub

    ''' <summary>Shows the data panel of the add-in type and the detail panel of the detail mode.</summary>
    Public Sub RefreshDesign()
        ' Without an application nothing is switched, and the previous panel visibility stays as
        ' it is.
        If _App Is Nothing Then Exit Sub
        ' Add-in types that are not listed below, Biber for example, keep the general site data
        ' panel.
        Dim Daten As Control = Zusatzmodule_Daten
        Select Case AddInType
            Case eAddInType.Gewoelle : Daten = Zusatzmodule_Daten_Gewoelle
            Case eAddInType.Fische : Daten = Zusatzmodule_Daten_Fische_Standard
            Case eAddInType.Grossvoegel_Brutplatz, eAddInType.Grossvoegel_Rastplatz : Daten = Zusatzmodule_Daten_Großvoegel
        End Select
        ' Every child of the header panel is hidden except the chosen one, so exactly the chosen
        ' data panel is visible whenever it is a child of that panel.
        For Each c As Control In HeaderOrt.Panel.Controls : c.Visible = c Is Daten : Next

        ' The map with the heading "Karte" is the fallback for the GMapViewer mode and for any
        ' mode that is not listed.
        Dim Detail As Control = GMapViewer
        Dim Heading As String = "Karte"
        Select Case DetailModus
            Case eDetailModus.Ortsdaten : Detail = Zusatzmodule_Details_Ort : Heading = "Ortsdaten"
            Case eDetailModus.Fische_Details : Detail = Zusatzmodule_Details_Fische_Standard : Heading = "Details Fische"
            Case eDetailModus.Großvoegel_Details : Detail = Zusatzmodule_Details_Grossvoegel : Heading = "Details Großvögel"
            Case eDetailModus.Gewoelle_Details : Detail = Zusatzmodule_Details_Gewoelle : Heading = "Details Gewölle"
            Case eDetailModus.Biberrevierdetails : Detail = Zusatzmodule_Biberrevieritems : Heading = "Biberrevierdetails in diesem Biberrevier"
            Case eDetailModus.Biber_Details : Detail = Zusatzmodule_Details_Biber : Heading = "Details Biber"
            Case eDetailModus.Fledermaeuse_Details : Detail = Zusatzmodule_Details_Fledermaeuse : Heading = "Details Fledermäuse"
            Case eDetailModus.Dokumentation : Detail = Zusatzmodule_Dokumentation : Heading = "Dokumentation"
            Case eDetailModus.Journal_Gefaehrdungen, eDetailModus.Journal_Konflikte, eDetailModus.Journal_Massnahmen
                Detail = Zusatzmodule_Journal
                Heading = "Journal"
                ' The journal type is derived from the mode's distance to Journal_Gefaehrdungen;
                ' Journal_Konflikte gives 109 − 108 + 1 = 2, and Journal_Massnahmen gives 3.
                Zusatzmodule_Journal.ID_JournalTyp = CType(CInt(DetailModus) - CInt(eDetailModus.Journal_Gefaehrdungen) + 1, eOrtJournalType)
            ' This mode keeps the map as the detail panel and changes only the heading; RefreshMap
            ' then draws the territory instead of a single point.
            Case eDetailModus.Biberrevierkarte : Heading = "Biberrevierkarte"
        End Select
        For Each c As Control In HeaderOrtsdetails.Panel.Controls : c.Visible = c Is Detail : Next
        HeaderOrtsdetails.ValuesPrimary.Heading = Heading

        ' The add-item and show-all buttons only make sense next to the beaver-territory item
        ' list, so they share its visibility.
        cmdAddItem.Visible = DetailModus = eDetailModus.Biberrevierdetails
        cmdShowAllItems.Visible = cmdAddItem.Visible
        cmdAufnahmeAdd.Visible = IsUseAufnahme
        ' The save button appears only for the Gewoelle add-in, whose data panel is fed with the
        ' survey rather than the site.
        cmdSaveData.Visible = AddInType = eAddInType.Gewoelle
        RefreshEnabled()
    End Sub

    ''' <summary>
    ''' Each visible panel first receives the current site (or survey) and is then reloaded; hidden
    ''' panels are skipped. After that come the map, the child lists and the grid, and only the grid
    ''' uses ReloadDataset.
    ''' </summary>
    Private Sub RefreshData(ByVal ReloadDataset As Boolean)
        If _App Is Nothing Then Exit Sub
        ' In a single-line If, both statements after the colon belong to Then, so the site is
        ' assigned and the panel reloaded only when the panel is visible.
        If Zusatzmodule_Daten.Visible Then Zusatzmodule_Daten.Ort = Ort : Zusatzmodule_Daten.RefreshData()
        If Zusatzmodule_Daten_Fische_Standard.Visible Then Zusatzmodule_Daten_Fische_Standard.Ort = Ort : Zusatzmodule_Daten_Fische_Standard.RefreshData()
        If Zusatzmodule_Daten_Großvoegel.Visible Then Zusatzmodule_Daten_Großvoegel.Ort = Ort : Zusatzmodule_Daten_Großvoegel.RefreshData()
        ' The Gewoelle data panel works on the survey, not the site, and it also takes the page's
        ' write protection.
        If Zusatzmodule_Daten_Gewoelle.Visible Then
            Zusatzmodule_Daten_Gewoelle.Aufnahme = Aufnahme
            Zusatzmodule_Daten_Gewoelle.IsWriteProtected = IsWriteProtected
            Zusatzmodule_Daten_Gewoelle.RefreshData()
        End If
        If Zusatzmodule_Details_Ort.Visible Then Zusatzmodule_Details_Ort.Ort = Ort : Zusatzmodule_Details_Ort.RefreshData()
        If Zusatzmodule_Details_Fische_Standard.Visible Then Zusatzmodule_Details_Fische_Standard.Ort = Ort : Zusatzmodule_Details_Fische_Standard.RefreshData()
        If Zusatzmodule_Details_Grossvoegel.Visible Then Zusatzmodule_Details_Grossvoegel.Ort = Ort : Zusatzmodule_Details_Grossvoegel.RefreshData()
        ' The Gewoelle details are keyed by the survey GUID, not by the site.
        If Zusatzmodule_Details_Gewoelle.Visible Then Zusatzmodule_Details_Gewoelle.GUID_Aufnahme = GUID_Aufnahme : Zusatzmodule_Details_Gewoelle.RefreshData(True)
        ' The beaver and bat detail panels only receive the site here; no RefreshData call is made
        ' for them.
        If Zusatzmodule_Details_Biber.Visible Then Zusatzmodule_Details_Biber.Ort = Ort
        If Zusatzmodule_Details_Fledermaeuse.Visible Then Zusatzmodule_Details_Fledermaeuse.Ort = Ort
        RefreshMap()
        RefreshChildOrte()
        RefreshList(ReloadDataset)
    End Sub

    ''' <summary>Reloads the site panels after the site was edited elsewhere.</summary>
    Public Sub ReloadData_Ort()
        ' The site object is rebuilt from its GUID so that changes stored elsewhere become
        ' visible; when no site is loaded, _Ort stays Nothing.
        If _Ort IsNot Nothing Then _Ort = New clsOrt(_App, _Ort.GUID_Ort, False)
        ' False re-binds the grid to its current dataset instead of resetting AddInDataList.
        RefreshData(False)
    End Sub

    Private Sub RefreshChildOrte()
        ' Each child list is given the site GUID and refilled only while it is visible.
        If Zusatzmodule_Biberrevieritems.Visible Then Zusatzmodule_Biberrevieritems.GUID_Ort = GUID_Ort : Zusatzmodule_Biberrevieritems.FillGrid(True)
        If Zusatzmodule_Journal.Visible Then
            Zusatzmodule_Journal.GUID_Ort = GUID_Ort
            ' The journal includes the entries of child sites only for the Biber add-in.
            Zusatzmodule_Journal.AddChildOrte = AddInType = eAddInType.Biber
            Zusatzmodule_Journal.FillGrid(True)
        End If
        If Zusatzmodule_Dokumentation.Visible Then Zusatzmodule_Dokumentation.GUID_Ort = GUID_Ort : Zusatzmodule_Dokumentation.FillGrid(True)
    End Sub

    Public Sub RefreshMap()
        ' A hidden map is left untouched; otherwise the old overlays and the find point are
        ' cleared first, so that with no site the map stays empty.
        If Not GMapViewer.Visible Then Exit Sub
        GMapViewer.ClearOverlays()
        GMapViewer.ClearFundpunkt()
        If Ort Is Nothing Then Exit Sub
        ' The territory map draws the territory by its GUID; every other mode draws the site as
        ' one point with its WGS84 coordinates and its geometry.
        If DetailModus = eDetailModus.Biberrevierkarte Then
            GMapViewer.AddOrt_Biberrevierkarte(Ort.GUID_Ort, Nothing)
        Else
            GMapViewer.AddBeobachtung(Ort.xWGS84, Ort.yWGS84, "", Ort.Geometry)
        End If
        ' The view is zoomed to the new geometries before the map is redrawn.
        GMapViewer.ZoomToGeometries()
        GMapViewer.RefreshMap(False, False)
    End Sub

    Public Sub RefreshList(Optional ByVal ReloadDataset As Boolean = True)
        FillGrid(ReloadDataset)
        RefreshEnabled()
    End Sub

    Private Sub FillGrid(ByVal ReloadDataset As Boolean)
        If _App Is Nothing OrElse _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' Only with ReloadDataset is AddInDataList.Reset() called before Dataset is read; with
        ' False the dataset already held is bound again.
        If ReloadDataset Then AddInDataList.Reset()
        Dim ds As DataSet = AddInDataList.Dataset
        ' A missing or table-less dataset leaves the grid as it was.
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then Exit Sub
        With GridGroupingControl
            ' Captions, excluded columns, standard columns, the data source, the visible columns
            ' and the filter bar are all applied between BeginUpdate and EndUpdate, so the grid
            ' repaints once.
            .BeginUpdate()
            .ColumnCaptions = AddInDataList.ColumnCaptions
            .ExcludeColumns = AddInDataList.ExcludeColumns
            .StandardColumns = AddInDataList.StdFieldsList
            .SetDataSource(ds.Tables(0), False, True)
            .SetVisibleColumns(VisibleColumns)
            .IsShowFilterBar = IsShowFilterBar
            .EndUpdate(True)
        End With
        ' The icon handlers compare column names against this field, so after every fill the icons
        ' follow whichever column is now first visible.
        _KategorieIconsField = If(GridGroupingControl.TableDescriptor.VisibleColumns.Count > 0, FirstVisibleField, "")
    End Sub

    Public Sub SetColumnWidthsResizeToFit(ByVal MaxColumnWidth As Integer, ByVal OnlyVisibleRows As Boolean)
        ' With OnlyVisibleRows, only the rows between TopRowIndex and BottomRowIndex are measured,
        ' which keeps long lists cheap to fit.
        If OnlyVisibleRows Then
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, GridGroupingControl.TopRowIndex, GridGroupingControl.BottomRowIndex)
        Else
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
        End If
    End Sub

    ''' <summary>Opens the site (or survey) of an observation with the observation's add-in type.</summary>
    Public Function LoadBeobachtung(ByVal GUID_Daten As String) As Boolean
        ' The function returns False when there is no application or the GUID is blank.
        If _App Is Nothing OrElse GUID_Daten.Trim = "" Then Return False
        Dim Crit As String = "GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True)
        ' The add-in type of the observation is read from tblDaten; NZ turns a missing row or a
        ' null value into 0.
        Dim ID_AddIn As Integer = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_AddIn", "tblDaten", Crit, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
        ' AddInType is set before IsUseAufnahme is read. IsUseAufnahme then decides whether the
        ' survey (GUID_Group) or the site (GUID_Ort) of the observation is opened.
        AddInType = CType(ID_AddIn, eAddInType)
        If IsUseAufnahme Then
            GUID_Aufnahme = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Group", "tblDaten", Crit, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        Else
            GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ort", "tblDaten", Crit, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        End If
        ' True is returned once the lookups have run, whether or not a row matched.
        Return True
    End Function

    Public Sub SetWaitCursor(WaitCursorEnabled As Boolean)
        UseWaitCursor = WaitCursorEnabled
        Cursor = If(WaitCursorEnabled, Cursors.WaitCursor, Cursors.Default)
        ' DoEvents lets the cursor change show before the long-running work that follows.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>Deletes the selected observations after asking, then reloads the list.</summary>
    Public Sub DeleteSelectedBeobachtungen()
        ' Nothing happens without edit rights or without at least one selected record.
        If Not CanEdit OrElse GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
        If MessageBox.Show("Sollen die ausgewählten Beobachtungen gelöscht werden?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        ' The grid's field name for GUID_Daten is resolved once and then used to read each
        ' selected record.
        Dim Field As String = GridGroupingControl.Column_DataBaseFieldName("GUID_Daten")
        ' Each selected observation is deleted on its own through clsBeobachtung.Delete(True), and
        ' the list is reloaded once after the loop.
        For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
            Dim oBeobachtung As New clsBeobachtung(_App, GridGroupingControl.Table.SelectedRecords(i).Record(Field).ToString)
            oBeobachtung.Delete(True)
        Next
        RefreshList(True)
    End Sub

    ''' <summary>Draws the print area (a rectangle, child place with detail 1516) of the beaver territory shown.</summary>
    Public Sub SetDruckbereich()
        If AddInType <> eAddInType.Biber OrElse Ort Is Nothing Then Exit Sub
        ' The existing print area is found as the geometry row whose parent is the current
        ' territory and whose ID_Biberrevierdetail is 1516.
        Dim GUID_Druckbereich As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "GUID_Parent=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Biberrevierdetail=1516", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        Dim ErrMsg As String = ""
        Dim O As New clsOrt(_App, GUID_Druckbereich, False)
        ' If the print-area site is locked for editing, its message is shown and nothing else
        ' happens.
        If Not O.CanEdit(ErrMsg) Then
            MessageBox.Show(ErrMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The map opens in digitising mode and allows only rectangles, and only one of them, so a
        ' finished dialog normally holds a single user geometry.
        Dim Map As New clsMap With {.Application = _App, .Result_RasterValueLength = 5, .MapControlModus = clsMap.eMapControlModus.Digitalisierung,
            .AllowUserDrawPolygons = False, .AllowUserDrawLines = False, .AllowUserDrawPoints = False, .AllowUserDrawRects = True, .AllowUserDrawOnlyOne = True}
        Try
            Map.ClearGeometries()
            ' The territory is drawn as a reference geometry, and an existing print area is loaded
            ' as the editable user geometry.
            If Ort.Geometry IsNot Nothing Then Map.AddGeometrie(Ort.Geometry, 30, True, False)
            If O.Geometry IsNot Nothing Then Map.AddUserGeometrie(O.Geometry)
            ' If the dialog is cancelled or does not return exactly one geometry, nothing is
            ' stored; the Finally block still disposes the map.
            If Not Map.ShowDialog(ParentForm) OrElse Map.UserGeometries.Count <> 1 Then Exit Sub
            ' The drawn rectangle is stored in WGS84 (EPSG 4326).
            O.SetNewGeometry(Map.UserGeometries(0), 4326, True)
            ' The validity dates are cleared, and status, detail 1516 and the parent link are set,
            ' so the lookup above finds this site again as the territory's print area.
            O.Gueltig_Ab = Nothing
            O.Gueltig_Bis = Nothing
            O.ID_Status = 584
            O.ID_Biberrevierdetail = 1516
            O.GUID_Parent = GUID_Ort
            ' A default name is set only when the site has none.
            If O.Ortsbezeichnung.Trim = "" Then O.Ortsbezeichnung = "Druckbereich"
            ' The item list is refilled only when Store reports success.
            If O.Store() Then Zusatzmodule_Biberrevieritems.FillGrid(True)
        Finally
            Map.Dispose()
        End Try
    End Sub

#Region "Handlers"

    ''' <summary>Shows the observation's category icon in the first visible column.</summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        ' Only data cells are styled, both normal and alternate rows; header, caption and filter
        ' cells are skipped.
        If e.TableCellIdentity.TableCellType <> GridTableCellType.RecordFieldCell AndAlso e.TableCellIdentity.TableCellType <> GridTableCellType.AlternateRecordFieldCell Then Exit Sub
        If e.TableCellIdentity.Column Is Nothing OrElse e.TableCellIdentity.Column.Name <> _KategorieIconsField Then Exit Sub
        Dim Record As Syncfusion.Grouping.Record = e.TableCellIdentity.DisplayElement.ParentRecord
        ' Without an ID_Kategorie column there is no icon to choose.
        If Record Is Nothing OrElse Not GridGroupingControl.Column_Contains("ID_Kategorie") Then Exit Sub
        ' The category ID is used directly as the image index; ID 3 shows image 3, while a
        ' negative ID or one beyond the list leaves the cell without an icon.
        Dim Index As Integer = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Record.Item("ID_Kategorie"), 0)
        If Index < 0 OrElse Index >= _ImageList_KategorieIcons.Images.Count Then Exit Sub
        e.Style.ImageList = _ImageList_KategorieIcons
        e.Style.ImageIndex = Index
    End Sub

    ''' <summary>Dates are shown without time.</summary>
    Private Sub GridGroupingControl_QueryCellFormattedText(sender As Object, e As GridCellTextEventArgs) Handles GridGroupingControl.QueryCellFormattedText
        If TypeOf e.Value Is DateTime Then
            ' Any DateTime value loses its time part and is shown as day.month.four-digit-year.
            e.Text = CDate(e.Value).ToString("dd.MM.yyyy")
            ' Handled tells the grid to use this text instead of its own formatting.
            e.Handled = True
        End If
    End Sub

    Private Sub GridGroupingControl_TableControlCellDoubleClick(sender As Object, e As GridTableControlCellClickEventArgs) Handles GridGroupingControl.TableControlCellDoubleClick
        ' Only left double-clicks on row index 2 and below open a record; the edit goes through
        ' the same menu code as the list's context menu.
        If e.Inner.MouseEventArgs.Button <> MouseButtons.Left OrElse e.Inner.RowIndex < 2 Then Exit Sub
        Menu_Clicked(Nothing, EventArgs.Empty, CStr(cMenu_List_EditBeobachtung))
    End Sub

    ''' <summary>Locked records get a lock icon at the right of the first visible column.</summary>
    Private Sub GridGroupingControl_TableControlCellDrawn(sender As Object, e As GridTableControlDrawCellEventArgs) Handles GridGroupingControl.TableControlCellDrawn
        ' The handler runs after the cell is drawn, so the lock icon is painted over the cell's
        ' content.
        Dim info As GridTableCellStyleInfo = CType(e.Inner.Style, GridTableCellStyleInfo)
        If info.TableCellIdentity.Column Is Nothing OrElse info.TableCellIdentity.Column.Name <> _KategorieIconsField Then Exit Sub
        Dim Record As Syncfusion.Grouping.Record = info.TableCellIdentity.DisplayElement.ParentRecord
        If Record Is Nothing OrElse Not GridGroupingControl.TableDescriptor.Columns.Contains("Änderungsschutz") Then Exit Sub
        ' Any non-blank Änderungsschutz value counts as locked.
        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Record.Item("Änderungsschutz"), "").ToString.Trim = "" Then Exit Sub
        ' The icon gets a strip 15 pixels wide at the right edge of the cell, at the cell's full
        ' height.
        Dim r As Rectangle = Rectangle.FromLTRB(e.Inner.Bounds.Right - 15, e.Inner.Bounds.Top, e.Inner.Bounds.Right, e.Inner.Bounds.Bottom)
        IconPainter.PaintIcon(e.Inner.Graphics, r, Point.Empty, CType(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Verschluesselt), Bitmap), Color.Transparent)
    End Sub

    Private Sub SplitterMain_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterMain.SplitterMoved
        ' Moves during loading are not saved, so the splitter position being restored is not
        ' written back.
        If _App Is Nothing OrElse LoadInProgress Then Exit Sub
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDistance", CStr(SplitterMain.SplitterDistance))
    End Sub

    ''' <summary>Add commands need CanAddBeobachtung; the bird-site commands need a bird add-in.</summary>
    Private Sub ContextMenu_BeobachtungGroupBasisen_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_BeobachtungGroupBasisen.Opening, _ContextMenu_BeobachtungGroupBasisenNegativ.Opening, _ContextMenu_BeobachtungGroupBasisenNichtKartiert.Opening
        Dim Birds As Boolean = AddInType = eAddInType.Grossvoegel_Brutplatz OrElse AddInType = eAddInType.Grossvoegel_Rastplatz
        ' Each item of the opened menu is enabled by CanAddBeobachtung, including the bird and
        ' Biber items.
        For Each Item As ToolStripItem In CType(sender, ContextMenuStrip).Items
            ' Items are identified by the last five digits of their Tag; a Tag of 100010 gives 10.
            Dim Tag As Integer = CInt(Item.Tag) Mod 100000
            Item.Enabled = CanAddBeobachtung
            ' Codes 10 and 11 show only for the two bird add-ins, and codes 12 and 13 only for
            ' Biber; the visibility of all other items is left unchanged.
            If Tag = 10 OrElse Tag = 11 Then Item.Visible = Birds
            If Tag = 12 OrElse Tag = 13 Then Item.Visible = AddInType = eAddInType.Biber
        Next
    End Sub

    Private Sub cmdBeobachtungAdd_Click(sender As Object, e As EventArgs) Handles cmdBeobachtungAdd.Click
        ShowAddMenu(_ContextMenu_BeobachtungGroupBasisen)
    End Sub

    Private Sub cmdBeobachtungAddNegativ_Click(sender As Object, e As EventArgs) Handles cmdBeobachtungAddNegativ.Click
        ShowAddMenu(_ContextMenu_BeobachtungGroupBasisenNegativ)
    End Sub

    Private Sub cmdBeobachtungAddNichtKartiert_Click(sender As Object, e As EventArgs) Handles cmdBeobachtungAddNichtKartiert.Click
        ShowAddMenu(_ContextMenu_BeobachtungGroupBasisenNichtKartiert)
    End Sub

    Private Sub ShowAddMenu(Menu As ContextMenuStrip)
        ' The cursor's screen position is converted to page coordinates, so the menu opens where
        ' the button was clicked.
        Menu.Show(Me, PointToClient(Cursor.Position))
    End Sub

    Private Sub cmdAufnahmeAdd_Click(sender As Object, e As EventArgs) Handles cmdAufnahmeAdd.Click
        AddAufnahme()
    End Sub

    Private Sub cmdAufnahmeSearch_Click(sender As Object, e As EventArgs) Handles cmdAufnahmeSearch.Click
        RaiseEvent SearchAufnahme()
    End Sub

    Private Sub cmdSaveData_Click(sender As Object, e As EventArgs) Handles cmdSaveData.Click
        Aufnahme_Store(False, "", True)
    End Sub

    Private Sub cmdRefreshList_Click(sender As Object, e As EventArgs) Handles cmdRefreshList.Click
        RefreshList(True)
    End Sub

    Private Sub cmdColumnSelector_Click(sender As Object, e As EventArgs) Handles cmdColumnSelector.Click
        ShowColumnSelector()
    End Sub

    Private Sub cmdShowFilterBar_Click(sender As Object, e As EventArgs) Handles cmdShowFilterBar.Click
        ' The flag is flipped first, and RefreshEnabled then updates the command states.
        IsShowFilterBar = Not IsShowFilterBar
        RefreshEnabled()
    End Sub

    Private Sub cmdGotoParent_Click(sender As Object, e As EventArgs) Handles cmdGotoParent.Click
        If Ort Is Nothing Then Exit Sub
        ' A parent is assigned only when the lookup returns a non-blank GUID; otherwise the
        ' current site stays.
        Dim Parent As String = _App.NetObjects.Functions.GetGUID_Ort_Parent(_App, Ort.GUID_Ort)
        If Parent.Trim <> "" Then GUID_Ort = Parent
    End Sub

    Private Sub cmdAddItem_Click(sender As Object, e As EventArgs) Handles cmdAddItem.Click
        Zusatzmodule_Biberrevieritems_AddItem()
    End Sub

    Private Sub cmdShowAllItems_Click(sender As Object, e As EventArgs) Handles cmdShowAllItems.Click
        ' The show-all flag is flipped, and the child lists are refilled so that the change shows
        ' at once.
        Zusatzmodule_Biberrevieritems.IsShowAllItems = Not Zusatzmodule_Biberrevieritems.IsShowAllItems
        RefreshChildOrte()
        RefreshEnabled()
    End Sub

    ''' <summary>A new beaver-territory item is a beaver observation at the territory.</summary>
    Private Sub Zusatzmodule_Biberrevieritems_AddItem() Handles Zusatzmodule_Biberrevieritems.AddItem
        ' A new territory item goes through the same menu path as a new beaver observation.
        Menu_Clicked(Nothing, EventArgs.Empty, CStr(cMenu_BeobachtungGroupBasis_AddNew_Biber))
    End Sub

    ''' <summary>Opens a beaver-territory item (menu or double-click) in DevEx.frmEditBiberrevierItem; the list is refilled after OK.</summary>
    Private Sub Zusatzmodule_Biberrevieritems_EditItem(GUID_Ort As String) Handles Zusatzmodule_Biberrevieritems.EditItem
        Dim ErrMsg = ""
        Dim O As New clsOrt(_App, GUID_Ort, False)
        ' When the page is write-protected, the lock check is skipped and the form receives
        ' IsWriteProtected instead.
        If Not IsWriteProtected AndAlso Not O.CanEdit(ErrMsg) Then
            _App.ShowMsgBox_Error("Bearbeitung nicht möglich", ErrMsg)
            Exit Sub
        End If
        ' The form is disposed by Using, and the item list is refilled only after OK.
        Using frmEdit As New DevEx.frmEditBiberrevierItem(_App, O, IsWriteProtected)
            If frmEdit.ShowDialog(Me) = DialogResult.OK Then Zusatzmodule_Biberrevieritems.FillGrid(True)
        End Using
    End Sub

    Private Sub Zusatzmodule_Daten_Gewoelle_SearchOrt() Handles Zusatzmodule_Daten_Gewoelle.SearchOrt
        ' The survey search panel has no search of its own, so the request is forwarded to whoever
        ' hosts the page.
        RaiseEvent SearchOrt()
    End Sub

    Private Sub GridGroupingControl_SelectionChanged() Handles GridGroupingControl.SelectionChanged
        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' One handler serves the item list, the journal and the documentation, so every child panel
    ''' edits a site in the same way.
    ''' </summary>
    Private Sub ChildOrt_Edit(GUID_Ort As String) Handles Zusatzmodule_Biberrevieritems.Ort_Edit, Zusatzmodule_Journal.Ort_Edit, Zusatzmodule_Dokumentation.Ort_Edit
        RaiseEvent EditOrt(GUID_Ort)
    End Sub

    Private Sub ChildOrt_Show(GUID_Ort As String) Handles Zusatzmodule_Biberrevieritems.Ort_Show, Zusatzmodule_Journal.Ort_Show, Zusatzmodule_Dokumentation.Ort_Show
        ' Showing a child site on the map is left to the host through ShowInMap.
        RaiseEvent ShowInMap(GUID_Ort)
    End Sub

    ''' <summary>
    ''' Only the item list and the journal can go to a child site; the assignment makes that site
    ''' the page's current site.
    ''' </summary>
    Private Sub ChildOrt_Goto(GUID_Ort As String) Handles Zusatzmodule_Biberrevieritems.Ort_Goto, Zusatzmodule_Journal.Ort_Goto
        Me.GUID_Ort = GUID_Ort
    End Sub

#End Region

End Class

''' <summary>Site data panel of the add-on page (Ortsangaben): the site details of DevEx.Zusatzmodule_Details_Ort for the chosen add-in type.</summary>
Public Class Zusatzmodule_Daten
    Inherits DevEx.Zusatzmodule_Details_Ort

    Public Property AddInType As eAddInType
End Class
