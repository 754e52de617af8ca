' Shows the spatial units (regions) assigned to a place object in a read-only grid and lets the
' user add, date-limit, remove or clear those assignments, or hand a region to the host for
' editing. Setting Application resets the place and runs the one-time setup of the header buttons
' and the right-click menu. RefreshData binds the place's region table and needs Ort to be set
' first, because it reads _Ort.Regionen without a null check. Header buttons and menu items both
' dispatch to the same five action methods. Each action checks CanEdit, changes the mapping on the
' place, stores it, reloads the grid and may raise ItemAdded or ItemDeleted.
Imports NORNERIO.Standard.Components

Namespace DevEx
Public Class Gebiete_Regionen
    ''' <summary>
    ''' Handed to the grid as RegistryName in RefreshData. The grid's user personalisation of
    ''' columns is keyed by this name, so renaming it separates the control from layouts kept under
    ''' the old key.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Gebiete_Regionen"

    Private _App As BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Set by InitForm after the header buttons and menu exist, so assigning Application again does
    ''' not create duplicate buttons.
    ''' </summary>
    Private _IsInit As Boolean = False

    Private _IsToolbarVisible As Boolean = True

    ''' <summary>
    ''' Keys of the header buttons. Root_CustomButtonClick dispatches on them and RefreshButtons
    ''' enables by them, so each must stay unique and identical in both places.
    ''' </summary>
    Private Const cKnopf_Add As String = "Hinzufuegen"
    Private Const cKnopf_Edit As String = "Bearbeiten"
    Private Const cKnopf_Datum As String = "Zeitraum"
    Private Const cKnopf_Delete As String = "Entfernen"
    Private Const cKnopf_Clear As String = "Alle entfernen"
    ''' <summary>
    ''' Declared WithEvents so the BeforePopup handler can attach. It stays Nothing until
    ''' ContextMenu_Init builds it, and MenueEintrag returns Nothing while it is unset.
    ''' </summary>
    Private WithEvents _ContextMenu_Regionen As DevExpress.Utils.Menu.DXPopupMenu = Nothing
    Private ReadOnly _MenuHelfer As New Standard.DevEx.clsContextMenu

    ''' <summary>
    ''' The control does not open a region editor itself; it passes the selected region GUID to
    ''' whoever handles this event.
    ''' </summary>
    Public Event EditRegion(ByVal GUID_Region As String)
    Public Event ShowRegion(ByVal GUID_Region As String)

    Public Event ItemAdded()
    Public Event ItemDeleted()

    ''' <summary>
    ''' Numeric IDs of the context menu items. MenueEintrag and Menu_Clicked find an item by
    ''' comparing CInt of its Tag with these values.
    ''' </summary>
    Public Const cCMenu_EditRegion As Integer = 10001
    Public Const cCMenu_EditDatum As Integer = 10002
    Public Const cCMenu_AddItem As Integer = 10003
    Public Const cCMenu_RemoveItem As Integer = 10004
    Public Const cCMenu_ClearItems As Integer = 10005


    ''' <summary>
    ''' The search dialog is kept in the application's object registry. It is created on first
    ''' access and the same instance is returned on every later call, including to any other code
    ''' reading the SearchRegion entry.
    ''' </summary>
    Private ReadOnly Property SearchRegionen As frmSearchRegion
        Get
            If _App.Objects.Exists(BaseClasses.clsApplication_Objects.eObjects.SearchRegion) = False Then
                Dim neuList As New frmSearchRegion(_App)
                _App.Objects.AddObject(BaseClasses.clsApplication_Objects.eObjects.SearchRegion, neuList)
            End If
            Return CType(_App.Objects.GetObject(BaseClasses.clsApplication_Objects.eObjects.SearchRegion), frmSearchRegion)
        End Get
    End Property

    ''' <summary>
    ''' Besides storing the flag, the setter shows or hides the text of the Root header.
    ''' </summary>
    Public Property IsToolbarVisible As Boolean
        Get
            Return _IsToolbarVisible
        End Get
        Set(ByVal value As Boolean)
            _IsToolbarVisible = value
            Root.TextVisible = value
        End Set
    End Property


    ''' <summary>
    ''' False when there is no place or its GUID is empty (place not yet saved); otherwise the
    ''' place's own CanEdit decides. The reason text it fills in is discarded.
    ''' </summary>
    Private ReadOnly Property CanEdit As Boolean
        Get
            If _Ort Is Nothing Then Return False
            If clsGlobalFunctions.GUID_Empty(_Ort.GUID_Ort) Then Return False
            Dim Grund As String = ""
            Return _Ort.CanEdit(Grund)
        End Get
    End Property

    ''' <summary>
    ''' Setting the application clears Ort and tries InitForm. InitForm does nothing while the
    ''' database connection is Nothing, so assigning before the connection exists leaves buttons and
    ''' menu uncreated until Application is set again.
    ''' </summary>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
            Ort = Nothing
            InitForm()
        End Set
    End Property

#Region " Properties "

    Private _Ort As MultiBaseCS.BaseClasses.clsOrt
    Public Property Ort As MultiBaseCS.BaseClasses.clsOrt
        Get
            Return _Ort
        End Get
        Set(ByVal value As MultiBaseCS.BaseClasses.clsOrt)
            _Ort = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Creates the five header buttons, each with an icon, a tooltip text and one of the cKnopf_
    ''' keys used for dispatch and enabling.
    ''' </summary>
    Private Sub Kopfschaltflaechen_Init()
        With _App.NetObjects.RessourcenFiles
            Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, .GetImage(Standard.RessourcenFiles.eIcons16.RegionHinzufügen_16xLG),
                          "Räumliche Einheiten hinzufügen", cKnopf_Add)

            Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, .GetImage(Standard.RessourcenFiles.eIcons16.BearbeitungBearbeiten_16xLG),
                          "Ausgewählte räumliche Einheit bearbeiten", cKnopf_Edit)
            Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, .GetImage(Standard.RessourcenFiles.eIcons16.Datumsfeld_16xLG),
                          "Gültigkeitszeitraum der Zuordnung bearbeiten", cKnopf_Datum)
            Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, .GetImage(Standard.RessourcenFiles.eIcons16.EntfernenZeilen_16xLG),
                          "Ausgewählte Zuordnungen entfernen", cKnopf_Delete)
            Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, .GetImage(Standard.RessourcenFiles.eIcons16.EntfernenSpalten_16xLG),
                          "Alle Zuordnungen des Ortes entfernen", cKnopf_Clear)
        End With
    End Sub
    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
        ' Reads the key of the clicked button; keys not listed here are ignored.
        Select Case Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Add
                AddRegionen()
            Case cKnopf_Edit
                EditSelectedRegion()
            Case cKnopf_Datum
                EditSelectedRegionDatum()
            Case cKnopf_Delete
                RemoveSelectedRegion()
            Case cKnopf_Clear
                ClearRegionen()
        End Select
    End Sub

    ''' <summary>
    ''' UI wird einmalig initialisiert
    ''' </summary>
    Private Sub InitForm()
        ' Setup needs the application and an open database connection, and runs only once per
        ' control.
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _IsInit = True Then Exit Sub
        Kopfschaltflaechen_Init()

        ContextMenu_Init()

        _IsInit = True
    End Sub

    Private Sub ContextMenu_Init()
        ' Guards against a second menu being attached if this is reached again.
        If Not _ContextMenu_Regionen Is Nothing Then Exit Sub

        _ContextMenu_Regionen = _MenuHelfer.AddContextMenu(DataGrid_Regionen)

        ' Each item gets one of the cCMenu_ IDs, and all five share Menu_Clicked as their click
        ' handler.
        _MenuHelfer.AddContextMenuItem("Räumliche Einheiten hinzufügen",
        cCMenu_AddItem, 0, Standard.RessourcenFiles.eIcons16.RegionHinzufügen_16xLG,
        "Öffnet die Suche und ordnet die gewählte räumliche Einheit zu",,
        True, True,,,
        AddressOf Menu_Clicked)
        _MenuHelfer.AddContextMenuItem("Räumliche Einheit bearbeiten",
        cCMenu_EditRegion, 0, Standard.RessourcenFiles.eIcons16.BearbeitungBearbeiten_16xLG,
        "Öffnet die gewählte räumliche Einheit zur Bearbeitung",,
        True, True,,,
        AddressOf Menu_Clicked)
        _MenuHelfer.AddContextMenuItem("Gültigkeitszeitraum bearbeiten",
        cCMenu_EditDatum, 0, Standard.RessourcenFiles.eIcons16.Datumsfeld_16xLG,
        "Bearbeitet den Gültigkeitszeitraum der gewählten Zuordnung",,
        True, True,,,
        AddressOf Menu_Clicked)
        _MenuHelfer.AddContextMenuItem("Ausgewählte räumliche Einheiten entfernen",
        cCMenu_RemoveItem, 0, Standard.RessourcenFiles.eIcons16.EntfernenZeilen_16xLG,
        "Entfernt die markierten Zuordnungen",,
        True, True,,,
        AddressOf Menu_Clicked)
        _MenuHelfer.AddContextMenuItem("Alle räumlichen Einheiten entfernen",
        cCMenu_ClearItems, 0, Standard.RessourcenFiles.eIcons16.EntfernenSpalten_16xLG,
        "Entfernt alle Zuordnungen des Ortes",,
        True, True,,,
        AddressOf Menu_Clicked)
        ' Attaches the finished menu to the grid so it shows on right-click.
        DataGrid_Regionen.ContextMenuDev = _ContextMenu_Regionen
    End Sub

    ''' <summary>
    ''' Linear search over the menu items; items with no Tag or a non-numeric Tag are skipped. For
    ''' example, Kennung 10002 returns the item created with cCMenu_EditDatum, and an unknown ID or
    ''' an unbuilt menu gives Nothing.
    ''' </summary>
    Private Function MenueEintrag(Kennung As Integer) As DevExpress.Utils.Menu.DXMenuItem
        If _ContextMenu_Regionen Is Nothing Then Return Nothing
        For Each item As DevExpress.Utils.Menu.DXMenuItem In _ContextMenu_Regionen.Items
            If Not item.Tag Is Nothing Then
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(item.Tag) Then
                    If CInt(item.Tag) = Kennung Then Return item
                End If
            End If
        Next
        Return Nothing
    End Function

    Private Sub MenueEintragFreigeben(Kennung As Integer, Enabled As Boolean)
        Dim mItem As DevExpress.Utils.Menu.DXMenuItem = MenueEintrag(Kennung)
        If mItem Is Nothing Then Exit Sub
        mItem.Enabled = Enabled
    End Sub


    ''' <summary>
    ''' Selection changes and row-count changes both re-evaluate which header buttons are usable.
    ''' </summary>
    Private Sub Gitter_AuswahlGeaendert() Handles DataGrid_Regionen.SelectionChanged, DataGrid_Regionen.ZeilenzahlGeaendert
        RefreshButtons()
    End Sub
    ''' <summary>
    ''' Base permission needs CanEdit plus a non-blank trimmed place GUID. Add needs only that; Edit
    ''' and date editing need exactly one selected row; Delete needs at least one selected row;
    ''' Clear needs at least one row. With two rows selected, Edit and the date button are disabled
    ''' while Delete stays enabled.
    ''' </summary>
    Public Sub RefreshButtons()
        Dim CanEditOrtGUID As String = ""
        If Not _Ort Is Nothing Then
            CanEditOrtGUID = _Ort.GUID_Ort.Trim
        End If

        Dim Freigabe As Boolean = CanEdit AndAlso CanEditOrtGUID <> ""

        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_Add, Freigabe)
        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_Edit, Freigabe AndAlso DataGrid_Regionen.AnzahlAusgewaehlt = 1)
        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_Datum, Freigabe AndAlso DataGrid_Regionen.AnzahlAusgewaehlt = 1)
        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_Delete, Freigabe AndAlso DataGrid_Regionen.AnzahlAusgewaehlt > 0)
        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(Root, cKnopf_Clear, Freigabe AndAlso DataGrid_Regionen.AnzahlZeilen > 0)
    End Sub

    Public Sub RefreshData(Optional ByVal ReloadData As Boolean = False)
        ' Nothing is bound when the place has no region data. ReloadData makes the place rebuild
        ' its regions before they are bound.
        If _Ort.Regionen Is Nothing Then Exit Sub
        If ReloadData Then
            _Ort.ResetRegionen()
        End If

        With DataGrid_Regionen
            ' Minimum widths are cleared and set again by column name, so the names must match the
            ' columns of the first table in _Ort.Regionen.
            .MinimumColumnWidths_Clear()
            .MinimumColumnWidths_Set("Region", 60)
            .MinimumColumnWidths_Set("Kuerzel", 45)
            .MinimumColumnWidths_Set("Zentrale", 45)
            .MinimumColumnWidths_Set("Euring", 45)
            .MinimumColumnWidths_Set("Regiontyp", 45)
            .MinimumColumnWidths_Set("IsValid", 45)
            .MinimumColumnWidths_Set("Datum_Start", 60)
            .MinimumColumnWidths_Set("Datum_Ende", 60)
            ' Gitterformatierung
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName

            .AllowUserEditColumnPositions = True
            .AllowUserResizeColumns = True
            .BreiteAusfuellen = Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.Immer

            ' Kontextmenüs auf Kopfzeile erlauben
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            ' InternContextmenu bieten auch Spaltenauswahl des Anwenders an. 
            ' So kann man auf ShowColumnSelector=False stellen, die Personalisierung über .RegistryName_(SetColumnsETC) aber zulassen, 
            ' wenn man die Spaltenauswahl selbst verwalten will.
            .IsUseInternColumnSelection = True
            .IsUseInternColumnRemove = True

            ' The GUID column is hidden but stays in the row data, where the action methods read
            ' it. The Contains check keeps repeated RefreshData calls from adding it twice.
            If Not .ExcludeColumns.Contains("GUID_Region") Then .ExcludeColumns.Add("GUID_Region")

            .ColumnCaptions_Set("Region", "Bezeichnung")
            .ColumnCaptions_Set("Kuerzel", "Kürzel")
            .ColumnCaptions_Set("Regiontyp", "Typ")
            .ColumnCaptions_Set("IsValid", "aktuell")
            .ColumnCaptions_Set("Datum_Start", "Beginn")
            .ColumnCaptions_Set("Datum_Ende", "Ende")

            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .ShowColumnHeaders = True

            ' Cells cannot be edited in the grid; every change goes through the place's mapping
            ' methods.
            .IsReadOnly = True
            .IsCanEditCell = False
            .BildlaufSenkrecht = Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf
            .BildlaufWaagerecht = Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            ' Binds the first table of the place's region data set.
            .SetDataSource(_Ort.Regionen.Tables(0), False, True)
        End With
        DataGrid_Regionen.SpaltenkoepfeLesbarMachen()
        ' Binding can change the row count, so button states are re-evaluated after each load.
        RefreshButtons()
    End Sub



    ''' <summary>
    ''' Uses the first selected row even if more are selected. The event is raised only for a
    ''' non-empty GUID, and a null cell becomes "" through NZ.
    ''' </summary>
    Private Sub EditSelectedRegion()
        If CanEdit = False Then Exit Sub
        If DataGrid_Regionen.AnzahlAusgewaehlt = 0 Then Exit Sub
        ' Edit bezieht sich auf die räumliche Einheit (Region), nicht auf die Zuordnungsdaten
        ' öffnet die ausgewählte Region zur Bearbeitung
        Dim GUID_Region As String = clsGlobalFunctions.NZ(DataGrid_Regionen.AusgewaehlterWert(0, "GUID_Region"), "").ToString
        If GUID_Empty(GUID_Region) = False Then RaiseEvent EditRegion(GUID_Region)
    End Sub
    ''' <summary>
    ''' Finds the place's mapping whose region GUID matches the single selected row and opens the
    ''' date dialog for it. It stays silent when not exactly one row is selected or the cell is not
    ''' a GUID.
    ''' </summary>
    Private Sub EditSelectedRegionDatum()
        Dim GUID_Region As String = ""
        If CanEdit = False Then Exit Sub
        If _Ort Is Nothing Then Exit Sub
        ' An unsaved place is detected here by a blank trimmed GUID and is reported with a message
        ' instead of being ignored.
        If _Ort.GUID_Ort.Trim = "" Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Ort noch nicht gespeichert", "Dieser Ort wurde noch nicht gespeichert." & vbNewLine &
                                                                    "Sie müssen den Ort zunächst speichern, bevor Sie Änderungen an den räumlichen Einheiten vornehmen können.",
                                                                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        ElseIf DataGrid_Regionen.AnzahlAusgewaehlt = 1 Then
            If IsGUID(DataGrid_Regionen.AusgewaehlterWert(0, "GUID_Region").ToString) Then
                GUID_Region = DataGrid_Regionen.AusgewaehlterWert(0, "GUID_Region").ToString
                ' Scans the place's mappings by index until the selected region GUID matches.
                For i As Integer = 0 To _Ort.Mapping_Regionen_Count - 1
                    Dim Zuordnung As BaseClasses.clsRegionMappingDaten = _Ort.Mapping_Regionen_Item(i)
                    If GUID_Equal(Zuordnung.GUID_Region, GUID_Region) = True Then
                        ' Inherited mappings are refused with a message, and their dates stay
                        ' unchanged.
                        If Zuordnung.IsInherit Then
                            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Geerbte Zuordnung", "Sie können das Start- und Enddatum " &
                                                                    "für diese Zuordnung nicht bearbeiten, da sie geerbt wurde.",
                                                                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Else
                            ' Local copy captured by the lambda below.
                            Dim GUID_Zuordnung As String = GUID_Region
                            Using frmDate As New frmEditRegionenData
                                With frmDate
                                    .EinheitName = Zuordnung.Region
                                    .Datum_Start = Zuordnung.Datum_Start
                                    .Datum_Ende = Zuordnung.Datum_Ende
                                    ' While the dialog is open, each Uebernommen event writes the
                                    ' given dates to the mapping and stores them right away. After
                                    ' OK, the dialog's final dates are written and stored again
                                    ' and the grid is reloaded. After Cancel no reload happens,
                                    ' even if Uebernommen already stored changes.
                                    AddHandler .Uebernommen, Sub(dStart As Date?, dEnde As Date?)
                                                                 Ort.Mapping_Regionen_Edit_Datum(GUID_Zuordnung, dStart, dEnde)
                                                                 Ort.Store_Mapping_Regionen()
                                                             End Sub
                                    If .ShowDialog(Me) = DialogResult.OK Then
                                        _Ort.Mapping_Regionen_Edit_Datum(GUID_Region, .Datum_Start, .Datum_Ende)
                                        _Ort.Store_Mapping_Regionen()
                                        RefreshData()
                                    End If
                                End With
                            End Using
                        End If
                        ' Only the first matching mapping is handled.
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Requires a saved place; if the place is unsaved, a message is shown and nothing is opened.
    ''' On OK with a valid GUID, the region is mapped, stored, reloaded and ItemAdded is raised. A
    ''' non-GUID selection is ignored without notice.
    ''' </summary>
    Private Sub AddRegionen()
        If CanEdit = False Then Exit Sub
        If _Ort Is Nothing Then Exit Sub
        If GUID_Empty(_Ort.GUID_Ort) Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Ort noch nicht gespeichert", "Dieser Ort wurde noch nicht gespeichert." & vbNewLine &
                                                                    "Sie müssen den Ort zunächst speichern, bevor Sie Änderungen an den Ortstypen vornehmen können.",
                                                                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If SearchRegionen.ShowDialog(Me) = DialogResult.OK Then
            Dim strGUID As String = SearchRegionen.Selected_GUID_Region
            If IsGUID(strGUID) Then
                _Ort.Mapping_Regionen_Add(strGUID)
                _Ort.Store_Mapping_Regionen()
                RefreshData()
                RaiseEvent ItemAdded()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The confirmation text switches to the plural when more than one row is selected. With an
    ''' unsaved place or an empty selection, the method returns without asking.
    ''' </summary>
    Private Sub RemoveSelectedRegion()
        Dim strMessage As String = "Möchten Sie die ausgewählte räumliche Einheit wirklich löschen?"

        If CanEdit = False Then Exit Sub
        If _Ort Is Nothing Then Exit Sub
        If DataGrid_Regionen.AnzahlAusgewaehlt = 0 Then Exit Sub
        If GUID_Empty(_Ort.GUID_Ort) Then Exit Sub

        If DataGrid_Regionen.AnzahlAusgewaehlt > 1 Then strMessage = "Möchten Sie die ausgewählten räumlichen Einheiten wirklich löschen?"

        If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Räumliche Einheiten löschen?", strMessage, _App.Version.AppTitle,
                                                           MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.OK Then

            ' Each selected row whose GUID is valid is unmapped, but the store happens only once,
            ' after the loop.
            For Each dRowView As DataRowView In DataGrid_Regionen.AusgewaehlteZeilen
                If IsGUID(dRowView("GUID_Region")) Then _Ort.Mapping_Regionen_Delete(dRowView("GUID_Region"))
            Next
            _Ort.Store_Mapping_Regionen()
            RefreshData()
            RaiseEvent ItemDeleted()
        End If
    End Sub
    ''' <summary>
    ''' After confirmation, removes every region mapping of the place, stores the result, reloads
    ''' the grid and raises ItemDeleted.
    ''' </summary>
    Private Sub ClearRegionen()
        If CanEdit = False Then Exit Sub
        If _Ort Is Nothing Then Exit Sub
        If GUID_Empty(_Ort.GUID_Ort) Then Exit Sub
        If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Alle räumlichen Einheiten löschen?", "Möchten Sie alle räumlichen Einheiten " &
                                                           "wirklich löschen?",
                                                           _App.Version.AppTitle,
                                                           MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.OK Then

            _Ort.Mapping_Regionen_Clear()
            _Ort.Store_Mapping_Regionen()
            RefreshData()
            RaiseEvent ItemDeleted()
        End If
    End Sub

    ''' <summary>
    ''' Shared click handler for all menu items. Senders that are not menu items or that lack a
    ''' numeric Tag are ignored.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim mItem As DevExpress.Utils.Menu.DXMenuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
        If mItem Is Nothing Then Exit Sub
        If mItem.Tag Is Nothing Then Exit Sub
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(mItem.Tag) Then Exit Sub

        Select Case CInt(mItem.Tag)
            Case cCMenu_EditRegion
                EditSelectedRegion()
            Case cCMenu_EditDatum
                EditSelectedRegionDatum()
            Case cCMenu_AddItem
                AddRegionen()
            Case cCMenu_RemoveItem
                RemoveSelectedRegion()
            Case cCMenu_ClearItems
                ClearRegionen()
        End Select
    End Sub

    ''' <summary>
    ''' Evaluated each time just before the menu opens, so the items reflect the current selection.
    ''' The thresholds match the header buttons, and here CanEdit alone covers the unsaved-place
    ''' case.
    ''' </summary>
    Private Sub _ContextMenu_Regionen_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_Regionen.BeforePopup
        MenueEintragFreigeben(cCMenu_EditRegion, DataGrid_Regionen.AnzahlAusgewaehlt = 1 AndAlso CanEdit)
        MenueEintragFreigeben(cCMenu_EditDatum, DataGrid_Regionen.AnzahlAusgewaehlt = 1 AndAlso CanEdit)
        MenueEintragFreigeben(cCMenu_AddItem, CanEdit)
        MenueEintragFreigeben(cCMenu_RemoveItem, DataGrid_Regionen.AnzahlAusgewaehlt > 0 AndAlso CanEdit)
        MenueEintragFreigeben(cCMenu_ClearItems, DataGrid_Regionen.AnzahlZeilen > 0 AndAlso CanEdit)
    End Sub

    Private Sub DataGrid_Regionen_ZelleFormatieren(e As Standard.Controls.DevEx.ZellFormatEventArgs) Handles DataGrid_Regionen.ZelleFormatieren
        ' The type text is trimmed and lower-cased before comparing, so " Land " is shown bold. A
        ' null value becomes "" and gets regular style.
        Dim Typ As String = clsGlobalFunctions.NZ(e.Wert("Regiontyp"), "").ToString.Trim.ToLower
        Select Case Typ
            Case "land"
                e.Schriftschnitt = FontStyle.Bold
            Case Else
                e.Schriftschnitt = FontStyle.Regular
        End Select
    End Sub

    ''' <summary>
    ''' A right-click selects the row under the pointer, so the context menu then acts on that row.
    ''' A click outside any row (index below zero) leaves the selection as it is.
    ''' </summary>
    Private Sub DataGrid_Regionen_MausTasteGedrueckt(e As MouseEventArgs) Handles DataGrid_Regionen.MausTasteGedrueckt
        If e.Button <> MouseButtons.Right Then Exit Sub
        Dim Zeile As Integer = DataGrid_Regionen.ZeileAnPunkt(e.Location)
        If Zeile < 0 Then Exit Sub
        DataGrid_Regionen.ZeileAuswaehlen(Zeile, False)
    End Sub

    ''' <summary>
    ''' A double-click on any cell, with any button, opens the date editor for the current
    ''' selection.
    ''' </summary>
    Private Sub DataGrid_Regionen_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGrid_Regionen.CellDoubleClick
        EditSelectedRegionDatum()
    End Sub

End Class
End Namespace
