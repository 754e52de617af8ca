' Shows the Biberrevier items of the current Ort in GridGroupingControl and adds a context menu to
' it. Some menu entries raise events for the host to handle (edit, show, digitalise, add journal
' entries); others act directly (delete, copy and paste geometry). Setting Application builds the
' menu, image list and grid settings through InitControl. Setting Ort or GUID_Ort only drops the
' cached DataTable, which the DataTable property reloads the next time FillGrid runs, so the order
' is Application, then Ort or GUID_Ort, then FillGrid. IsWriteProtected is checked when the menu
' opens and again when an entry is clicked.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu

Namespace DevEx
Public Class Zusatzmodule_Biberrevieritems
#Region "Member variablen, Properties und Eigenschaften"
    ''' <summary>
    ''' Registry key used both for the grid layout (RegistryName in InitControl) and for the
    ''' IsShowAllItems setting.
    ''' </summary>
    Const cRegistryName = "UserControls.Zusatzmodule_Biberrevieritems"

    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing
    ''' <summary>
    ''' Cached result of GetBiberrevierItems; Nothing means the DataTable property must load it
    ''' again. ResetDatatable disposes and clears it.
    ''' </summary>
    Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' Builds the menu in CreateContextMenu and later looks entries up by their id through Eintrag
    ''' in ContextMenuOeffnet.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New NORNERIO.Standard.DevEx.clsContextMenu
    Private _ContextMenu_DataGridView As DXPopupMenu = Nothing
    Private _ImageListShapeIcons As ImageList = Nothing

    ''' <summary>
    ''' Every event is raised with the GUID of the selected grid row, not of _Ort, so the host gets
    ''' the clicked detail item.
    ''' </summary>
    Public Event Ort_Edit(GUID_Ort As String)
    Public Event Ort_Show(GUID_Ort As String)
    Public Event Ort_Goto(GUID_Ort As String)
    Public Event Journal_AddItem(GUID_Ort As String, ID_JournalTyp As clsEnums.eOrtJournalType)
    Public Event Ort_SetNewGeometrieByDigitalisieren(GUID_Ort As String)

    Public Event EditItem(GUID_Ort As String)
    Public Event AddItem()

    ''' <summary>
    ''' Menu ids are passed to EintragAnlegen and come back as the Tag that Menu_Clicked reads, so
    ''' each id must stay unique within this menu.
    ''' </summary>
    Const cMenu_DataGrid_Ort_Show = 200001
    Const cMenu_DataGrid_Ort_Edit = 200002
    Const cMenu_DataGrid_AddItem_Gefaehrdung = 200004
    Const cMenu_DataGrid_AddItem_Konflikte = 200005
    Const cMenu_DataGrid_AddItem_Massnahmen = 200006

    Const cMenu_DataGrid_EditItem = 200007
    Const cMenu_DataGrid_Ort_SetNewGeometrieByDigitalisieren = 200008
    Const cMenu_DataGrid_AddItem = 200009
    Const cMenu_DataGrid_Ort_CopyGeometrie = 200010
    Const cMenu_DataGrid_Ort_PasteGeometrie = 200011
    Const cMenu_DataGrid_Ort_Delete = 200012

    Private _IsWriteProtected As Boolean = False
    Public Property IsWriteProtected As Boolean
        Get
            Return _IsWriteProtected
        End Get
        Set(value As Boolean)
            _IsWriteProtected = value
        End Set
    End Property

    ''' <summary>
    ''' Persisted per AppTitle as the string "0" or "1", which the getter returns converted to
    ''' Boolean. Without an App the getter gives False and the setter does nothing. Changing it does
    ''' not clear the cache, so it takes effect only after FillGrid(True).
    ''' </summary>
    Public Property IsShowAllItems As Boolean
        Get
            If _App Is Nothing Then
                Return False
            Else
                Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowAllItems", "0")
            End If
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Return
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowAllItems", IIf(value, "1", "0"))
        End Set
    End Property

    ''' <summary>
    ''' Gives Nothing while no Ort is set. Otherwise it loads the items for GUID_Ort once, using the
    ''' current IsShowAllItems, and returns the same table until ResetDatatable clears it.
    ''' </summary>
    Private ReadOnly Property DataTable As DataTable
        Get
            If _Ort Is Nothing Then Return Nothing
            If _DataTable Is Nothing Then
                _DataTable = Application.NetObjects.Functions.GetBiberrevierItems(Application, GUID_Ort, Nothing, IsShowAllItems, True)
            End If
            Return _DataTable
        End Get
    End Property

    ''' <summary>
    ''' Nothing is ignored, so a control never loses its App. _Ort is cleared because it was built
    ''' for the previous App. InitControl then rebuilds the menu and grid settings.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            If value Is Nothing Then Return
            _App = value
            _Ort = Nothing
            InitControl()
        End Set
    End Property

    ''' <summary>
    ''' Accepts Nothing and only invalidates the cache; the grid shows the new Ort's items only
    ''' after the caller runs FillGrid.
    ''' </summary>
    Public Property Ort As clsOrt
        Get
            Return _Ort
        End Get
        Set(value As clsOrt)
            _Ort = value
            ResetDatatable()
        End Set
    End Property

    ''' <summary>
    ''' The setter needs an App, because it may have to build a clsOrt. If an Ort already exists,
    ''' its GUID is changed in place, so an object passed in through Ort is altered too. The cache
    ''' is reset only when GUID_Equal reports a different GUID.
    ''' </summary>
    Public Property GUID_Ort As String
        Get
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
        Set(Wert As String)
            If _App Is Nothing Then Return
            If _Ort Is Nothing Then
                _Ort = New clsOrt(_App, Wert, False)
                ResetDatatable()
            Else
                If Not GUID_Equal(_Ort.GUID_Ort, Wert) Then
                    _Ort.GUID_Ort = Wert
                    ResetDatatable()
                End If
            End If
        End Set
    End Property
#End Region

#Region "Controlfunktionen"
    ''' <summary>
    ''' Dereferences _App without a check; it is only called from the Application setter after the
    ''' Nothing test. The image list is built once, but the context menu is recreated on every call.
    ''' </summary>
    Private Sub InitControl()
        CreateContextMenu()
        If _ImageListShapeIcons Is Nothing Then _ImageListShapeIcons = CreateImageList()
        With GridGroupingControl
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = True
            .AllowUserEditColumnPositions = True

            ' These columns are hidden, but they stay in the DataTable: Menu_Clicked reads
            ' GUID_Ort and ZelleFormatieren reads Geometrietyp from the row.
            .ExcludeColumns.Add("xWGS84")
            .ExcludeColumns.Add("yWGS84")
            .ExcludeColumns.Add("WKB")
            .ExcludeColumns.Add("ID_Biberrevierdetail")
            .ExcludeColumns.Add("Geometrietyp")
            .ExcludeColumns.Add("GUID_Ort")
            .ExcludeColumns.Add("ID_Status")

            .ColumnCaptions_Set("Gueltig_Bis", "Gültig bis")
            .ColumnCaptions_Set("Gueltig_Ab", "Gültig ab")
        End With
        ' Forces the next FillGrid to load data for the new App.
        ResetDatatable()
    End Sub

    ''' <summary>
    ''' The order of the EintragAnlegen calls sets the menu layout, and TrennerSetzen places
    ''' separators between the groups. Every entry is routed to Menu_Clicked.
    ''' </summary>
    Private Sub CreateContextMenu()
        If _App Is Nothing Then Return
        _ContextMenu_DataGridView = _MenuHelfer.MenueAnlegen(GridGroupingControl)

        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_AddItem, "Neues Biberrevierdetail hinzufügen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.BiberrevierdetailAdd16), "Neues Biberrevierdetail hinzufügen", AddressOf Menu_Clicked)
        _MenuHelfer.TrennerSetzen(0)

        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Show, "Biberrevierdetail in Karte anzeigen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Fokus16), "Ort in Karte anzeigen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_EditItem, "Biberrevierdetail bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Bearbeiten16), "Öffnet den Dialog zum Bearbeiten des Biberrevierdetails.", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Edit, "Biberrevierdetail (Ort) bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Bearbeiten16), "Öffnet den Dialog zum Bearbeiten des Ortes.", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_Delete, "Biberrevierdetail löschen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Delete), "Löscht das Biberrevierdetail aus der Datenbank.", AddressOf Menu_Clicked)
        _MenuHelfer.TrennerSetzen(0)

        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_CopyGeometrie, "Geometrie kopieren", Nothing, "Geometrie kopieren", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_PasteGeometrie, "Geometrie einfügen", Nothing, "Geometrie einfügen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Ort_SetNewGeometrieByDigitalisieren, "Geometrie bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.MapGeometrie16), "Geometrie digitalisieren", AddressOf Menu_Clicked)
        _MenuHelfer.TrennerSetzen(0)

        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_AddItem_Gefaehrdung, "Gefährdung hinzufügen", Nothing, "Gefährdung zu diesem Biberrevierdetail hinzufügen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_AddItem_Konflikte, "Konflikt hinzufügen", Nothing, "Konflikt zu diesem Biberrevierdetail hinzufügen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_AddItem_Massnahmen, "Maßnahme hinzufügen", Nothing, "Maßnahme zu diesem Biberrevierdetail hinzufügen", AddressOf Menu_Clicked)

        ' Attaching the menu to the grid makes it appear there and makes the grid raise
        ' ContextMenuOeffnet before showing it.
        GridGroupingControl.ContextMenuDev = _ContextMenu_DataGridView
    End Sub

    ''' <summary>
    ''' The menu id is taken from the clicked item's Tag; a sender that is not a DXMenuItem, or a
    ''' non-numeric tag, is ignored. Every action except AddItem needs exactly one selected row
    ''' whose hidden GUID_Ort column yields a non-empty GUID, otherwise it returns silently.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim MenuItem = Nothing
        Dim TmpMenuItem As DXMenuItem = TryCast(sender, DXMenuItem)
        If Not TmpMenuItem Is Nothing Then MenuItem = TmpMenuItem.Tag

        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MenuItem) Then Return

        ' This repeats the enabling rules of ContextMenuOeffnet. Under write protection only Show
        ' and CopyGeometrie reach the dispatch below; the empty Case lets them through.
        If IsWriteProtected Then
            Select Case CInt(MenuItem)
                Case cMenu_DataGrid_Ort_Show, cMenu_DataGrid_Ort_CopyGeometrie
                Case Else
                    Return
            End Select
        End If

        Select Case CInt(MenuItem)
            Case cMenu_DataGrid_Ort_Edit
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return
                ' The GUID is read from the first selected row and normalised by FormatGUID_Std
                ' before the emptiness test.
                Dim GUID_Ort = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
                If GUID_Empty(GUID_Ort) Then Return
                RaiseEvent Ort_Edit(GUID_Ort)
            Case cMenu_DataGrid_Ort_Show
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return
                Dim GUID_Ort = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
                If GUID_Empty(GUID_Ort) Then Return
                RaiseEvent Ort_Show(GUID_Ort)
            Case cMenu_DataGrid_Ort_SetNewGeometrieByDigitalisieren
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return
                Dim GUID_Ort = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
                If GUID_Empty(GUID_Ort) Then Return
                RaiseEvent Ort_SetNewGeometrieByDigitalisieren(GUID_Ort)
            Case cMenu_DataGrid_Ort_Delete
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return
                Dim GUID_Ort = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
                If GUID_Empty(GUID_Ort) Then Return
                ' Deletion is handled here rather than by the host, including the checks and the
                ' confirmation dialog.
                DeleteItem(GUID_Ort)
            ' Needs no selection; the host decides where the new item belongs.
            Case cMenu_DataGrid_AddItem
                RaiseEvent AddItem()
            Case cMenu_DataGrid_Ort_CopyGeometrie
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return
                Dim GUID_Ort = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
                If GUID_Empty(GUID_Ort) Then Return
                ' Copying reads only the database and is therefore allowed under write protection.
                CopyGeometry(GUID_Ort)
            Case cMenu_DataGrid_Ort_PasteGeometrie
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return
                Dim GUID_Ort = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
                If GUID_Empty(GUID_Ort) Then Return
                PasteGeometry(GUID_Ort)
            Case cMenu_DataGrid_EditItem
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return
                Dim GUID_Ort = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
                If GUID_Empty(GUID_Ort) Then Return
                RaiseEvent EditItem(GUID_Ort)

            ' The three journal entries differ only in the eOrtJournalType passed to
            ' Journal_AddItem.
            Case cMenu_DataGrid_AddItem_Gefaehrdung
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return
                Dim GUID_Ort = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
                If GUID_Empty(GUID_Ort) Then Return
                RaiseEvent Journal_AddItem(GUID_Ort, clsEnums.eOrtJournalType.Gefaehrung)
            Case cMenu_DataGrid_AddItem_Konflikte
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return
                Dim GUID_Ort = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
                If GUID_Empty(GUID_Ort) Then Return
                RaiseEvent Journal_AddItem(GUID_Ort, clsEnums.eOrtJournalType.Konflikt)
            Case cMenu_DataGrid_AddItem_Massnahmen
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return
                Dim GUID_Ort = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
                If GUID_Empty(GUID_Ort) Then Return
                RaiseEvent Journal_AddItem(GUID_Ort, clsEnums.eOrtJournalType.Massnahme)

        End Select
    End Sub

    ''' <summary>
    ''' The order of insertion fixes the indexes: Folder 0, Linie 1, Polygon 2, Punkt 3, Unbekannt
    ''' 4. The Bildnummer values in ZelleFormatieren rely on these positions.
    ''' </summary>
    Private Function CreateImageList() As ImageList
        Dim ImageListShape As New ImageList
        With ImageListShape
            .ColorDepth = ColorDepth.Depth32Bit
            .ImageSize = New Drawing.Size(19, 16)
            .Images.Add("Folder", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Folder19_19))
            .Images.Add("Linie", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Line19_19))
            .Images.Add("Polygon", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Polygon19_19))
            .Images.Add("Punkt", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Point19_19))
            .Images.Add("Unbekannt", _App.NetObjects.RessourcenFiles.GetImage(eIcons19.Bilder_19))
        End With
        Return ImageListShape
    End Function

    ''' <summary>
    ''' Disposes the old table and clears the field, so the DataTable property loads afresh on its
    ''' next read.
    ''' </summary>
    Private Sub ResetDatatable()
        If Not _DataTable Is Nothing Then _DataTable.Dispose()
        _DataTable = Nothing
    End Sub

    ''' <summary>
    ''' There are three gates before deletion. CanDelete may refuse with a message, a non-zero
    ''' UseStatus sum means child elements exist, and the user must confirm (Yes is the default
    ''' button). After Ort.Delete the grid reloads from the database.
    ''' </summary>
    Private Sub DeleteItem(GUID_Ort As String)
        Dim Meldung As String = ""
        Dim Ort As New clsOrt(_App, GUID_Ort, False)
        If Not Ort.CanDelete(Meldung) Then
            Application.ShowMsgBox_Error("Löschen nicht möglich", Meldung)
            Return
        End If
        If Ort.UseStatus.Sum > 0 Then
            Application.ShowMsgBox_Error("Biberrevierdetail kann nicht gelöscht werden", "Dieses Biberrevierdetail kann nicht gelöscht werden, da es untergeordnete Elemente in der Datenbank besitzt.")
            Return
        End If
        If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Biberrevierdetail löschen?", "Möchten Sie dieses Biberrevierdetail wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return
        Ort.Delete("", False)
        FillGrid(True)
    End Sub

    ''' <summary>
    ''' All four Copy_ fields are cleared first, so an Ort without a Fundpunkt or Toleranz leaves
    ''' zeros or Nothing rather than values from an earlier copy. The copy is kept on the
    ''' clsApplication instance (Application returns _App), not in this control.
    ''' </summary>
    Private Sub CopyGeometry(GUID_Ort As String)
        Application.Copy_yWGS84 = 0
        Application.Copy_xWGS84 = 0
        Application.Copy_Geometry = Nothing
        Application.Copy_ID_Toleranz = Nothing
        Application.Copy_Geometry = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, GUID_Ort)
        Dim Fundpunkt = _App.NetObjects.Functions.GetFundpunktFromGUID_Ort(_App, GUID_Ort)
        If Not Fundpunkt Is Nothing Then
            Application.Copy_xWGS84 = Fundpunkt.X
            Application.Copy_yWGS84 = Fundpunkt.Y
        End If
        Application.Copy_ID_Toleranz = _App.NetObjects.Functions.GetIDToleranzFromGUID_Ort(_App, GUID_Ort)

    End Sub

    ''' <summary>
    ''' If CanEdit refuses, nothing happens and its message is dropped. Geometry and point are
    ''' pasted independently, each only when the copy holds one, then the Ort is stored and the grid
    ''' reloaded.
    ''' </summary>
    Private Sub PasteGeometry(GUID_Ort As String)
        Dim Meldung As String = ""
        Dim Ort As New clsOrt(_App, GUID_Ort, False)
        If Not Ort.CanEdit(Meldung) Then Return
        If Not Application.Copy_Geometry Is Nothing Then
            ' 4326 is the EPSG code for WGS 84, the system the copy was read in.
            Ort.SetNewGeometry(Application.Copy_Geometry, 4326, True)
        End If
        ' A point counts as copied when either coordinate is non-zero, so a copied point at
        ' exactly 0,0 is not pasted.
        If Not Application.Copy_xWGS84 = 0 Or Not Application.Copy_yWGS84 = 0 Then
            Ort.SetNewOrtWGS84(Application.Copy_xWGS84, Application.Copy_yWGS84, Application.Copy_ID_Toleranz)
        End If
        Ort.Store(False)
        FillGrid(True)
    End Sub

    ''' <summary>
    ''' Re-reads the application options on every fill, so option changes show up at the next
    ''' FillGrid.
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
    ''' Does nothing without an App or a connection object. With ReloadDataset False the cached
    ''' table is rebound; True drops it first, so the DataTable property queries the database again.
    ''' DoEvents lets the wait cursor paint before the load starts.
    ''' </summary>
    Public Sub FillGrid(Optional ReloadDataset As Boolean = False)
        If _App Is Nothing Then Return
        If _App.Database.OLEDBConnection Is Nothing Then Return

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If ReloadDataset Then ResetDatatable()
        SetGridOptions()
        With GridGroupingControl
            .BeginUpdate()
            ' The data is bound inside BeginUpdate and EndUpdate, so the grid redraws once after
            ' binding.
            .SetDataSource(DataTable, False, True)
        End With
        ' The Ortsbezeichnung column may be missing, for example after the user removed it, so the
        ' image list is attached only if it exists.
        If GridGroupingControl.Column_Contains("Ortsbezeichnung") Then GridGroupingControl.SpalteBildliste("Ortsbezeichnung") = _ImageListShapeIcons
        GridGroupingControl.EndUpdate(True)
        ' Automatic column widths are capped at 400.
        GridGroupingControl.SpaltenbreitenAutomatischAnpassen(400)

        GridGroupingControl.Refresh()

        Cursor = Cursors.Default
        UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Passes the width cap straight to the grid.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(MaxColumnWidth As Integer)
        GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
    End Sub
#End Region


    ''' <summary>
    ''' Ortsbezeichnung cells get an icon by Geometrietyp: "0" gives 4 (Unbekannt), "1" gives 3
    ''' (Punkt), "3" gives 1 (Linie), "5" gives 2 (Polygon). Other codes leave Bildnummer unchanged.
    ''' In .NET format strings "/" is replaced by the culture's date separator.
    ''' </summary>
    Private Sub GridGroupingControl_ZelleFormatieren(e As NORNERIO.Standard.Controls.DevEx.ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
        Select Case e.Spaltenname
            Case "Ortsbezeichnung"
                Select Case e.Wert("Geometrietyp").ToString
                    Case "0"
                        e.Bildnummer = 4
                    Case "1"
                        e.Bildnummer = 3
                    Case "3"
                        e.Bildnummer = 1
                    Case "5"
                        e.Bildnummer = 2
                End Select
            Case Else
                If e.Spaltentyp Is System.Type.GetType("System.DateTime") Then
                    e.Format = "dd/MM/yyyy"
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Only enables or disables entries and never cancels the menu. Show and CopyGeometrie depend
    ''' only on a single selection; AddItem depends only on write protection; every other entry
    ''' needs both.
    ''' </summary>
    Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet
        Dim EinzelSelect As Boolean = GridGroupingControl.AnzahlAusgewaehlt = 1
        Dim IsNotWriteProtected = Not IsWriteProtected
        _MenuHelfer.Eintrag(cMenu_DataGrid_AddItem).Enabled = IsNotWriteProtected
        _MenuHelfer.Eintrag(cMenu_DataGrid_EditItem).Enabled = EinzelSelect AndAlso IsNotWriteProtected
        _MenuHelfer.Eintrag(cMenu_DataGrid_Ort_Edit).Enabled = EinzelSelect AndAlso IsNotWriteProtected
        _MenuHelfer.Eintrag(cMenu_DataGrid_Ort_Delete).Enabled = EinzelSelect AndAlso IsNotWriteProtected
        _MenuHelfer.Eintrag(cMenu_DataGrid_Ort_Show).Enabled = EinzelSelect
        _MenuHelfer.Eintrag(cMenu_DataGrid_Ort_CopyGeometrie).Enabled = EinzelSelect
        _MenuHelfer.Eintrag(cMenu_DataGrid_Ort_PasteGeometrie).Enabled = EinzelSelect AndAlso IsNotWriteProtected
        _MenuHelfer.Eintrag(cMenu_DataGrid_Ort_SetNewGeometrieByDigitalisieren).Enabled = EinzelSelect AndAlso IsNotWriteProtected
        _MenuHelfer.Eintrag(cMenu_DataGrid_AddItem_Gefaehrdung).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1 AndAlso Not IsWriteProtected
        _MenuHelfer.Eintrag(cMenu_DataGrid_AddItem_Konflikte).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1 AndAlso Not IsWriteProtected
        _MenuHelfer.Eintrag(cMenu_DataGrid_AddItem_Massnahmen).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1 AndAlso Not IsWriteProtected
    End Sub

    Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
        GridGroupingControl.ShowColumnSelectorIntern()
    End Sub

    ''' <summary>
    ''' The grid's refresh request always reloads from the database rather than rebinding the cache.
    ''' </summary>
    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        FillGrid(True)
    End Sub

    Private Sub GridGroupingControl_RemoveColumn(ColumnName As String) Handles GridGroupingControl.RemoveColumn
        GridGroupingControl.RemoveColumnIntern(ColumnName)
    End Sub

    ''' <summary>
    ''' The clicked row, column and value are ignored; the current selection is used, as in the
    ''' EditItem menu entry. Unlike that entry, this does not consult IsWriteProtected.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Return
        Dim GUID_Ort = FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, "GUID_Ort"), "").ToString)
        If GUID_Empty(GUID_Ort) Then Return
        RaiseEvent EditItem(GUID_Ort)
    End Sub
End Class

End Namespace
