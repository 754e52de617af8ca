' Shows the list of data imports in a read-only, multi-select grid, with an optional simple filter
' bar and a context menu of import actions. The host first sets Application, which runs
' InitControl to set up grid columns, captions and the context menu. The filter properties call
' Reset when they change, and RefreshData then goes through FillGrid, which builds one WHERE
' clause in GetWhereClause, hands it to the lazily created clsImporteList and binds that list's
' first table to the grid. Menu_Clicked raises observation and file searches as events carrying
' the selected GUID_Import values, and handles deletion, counting, check lists, ring stock lists,
' e-mails and status resets here. The edition and user rights read during initialisation decide
' which BirdBase-specific entries exist, and ContextMenuOeffnet recomputes their visibility and
' enabled state each time the menu opens.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx

Namespace DevEx
''' <summary>
''' User control that wraps GridGroupingControl and SimpleFilterBar for the import list; it needs
''' Application to be set before the grid or the menu do anything.
''' </summary>
Public Class Importe_List
    Inherits Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Handed to the grid as its RegistryName in InitControl, so the grid's stored layout for this
    ''' list is kept under this key.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Importe_List"

    ''' <summary>
    ''' Application context that every database access, dialog, icon and option lookup in this
    ''' control goes through; it stays Nothing until the Application property is assigned.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Cached list object, created on first use by the ImporteList property and discarded when
    ''' Application changes or Dispose runs.
    ''' </summary>
    Private _ImporteList As clsImporteList = Nothing
    ''' <summary>
    ''' Cached helper for the ring-usage check, created lazily by the Functions property with the
    ''' current _App.
    ''' </summary>
    Private _Func As clsBirdBaseFunctions = Nothing
    ''' <summary>
    ''' Guards InitControl so grid columns, captions and the context menu are set up only once per
    ''' Application assignment.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Extra SQL condition from the host, kept trimmed; GetWhereClause wraps it in parentheses and
    ''' ANDs it with the other filters.
    ''' </summary>
    Private _WhereClause As String = ""
    ''' <summary>
    ''' Passed on to the list object on every FillGrid; the value's effect is decided by
    ''' clsImporteList.
    ''' </summary>
    Private _MaxItems As Integer = 0
    ''' <summary>
    ''' Import type filter; the value 0 means no type filter, because GetWhereClause adds a
    ''' condition only for values greater than 0.
    ''' </summary>
    Private _List_Filter_ID_Importtyp As clsEnums.eImportTypes = 0
    ''' <summary>
    ''' Year filter on DateImport; 0 (or any value not above 0) adds no year condition.
    ''' </summary>
    Private _List_Filter_Jahr As Integer = 0
    ''' <summary>
    ''' Helper that creates the context menu entries and later finds them again by their eMenu ID
    ''' through Eintrag, which the open handler uses.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New clsContextMenu
    ''' <summary>
    ''' Popup menu built once in ContextMenu_Init and attached to the grid as ContextMenuDev.
    ''' </summary>
    Private _ContextMenu As DevExpress.Utils.Menu.DXPopupMenu = Nothing

#Region "Events"
    ''' <summary>
    ''' Raised after each grid fill and each selection change, so the host can re-read NumRows,
    ''' NumColumns or NumSelected.
    ''' </summary>
    Public Event RefreshStatusBar()

    ''' <summary>
    ''' The search events below only carry the GUID_Import values of the selected rows; the host
    ''' runs the search itself. Menu_Clicked raises them only when at least one row is selected.
    ''' </summary>
    Public Event SearchBeobachtungen(GUIDs_Import As List(Of String))
    Public Event SearchBeobachtungenRingnummern(GUIDs_Import As List(Of String))
    Public Event SearchBeobachtungenWithKorrekturElemente(GUIDs_Import As List(Of String))
    Public Event SearchBeobachtungenWithKorrekturInformationen(GUIDs_Import As List(Of String))

    ''' <summary>
    ''' Both file events are raised from the "Bilder &amp; Dokumente" entries with the same list of
    ''' selected GUID_Import values; the Extended variant is the one behind the extended menu entry.
    ''' </summary>
    Public Event SearchFiles(GUIDs_Import As List(Of String))
    Public Event SearchFilesExtended(GUIDs_Import As List(Of String))
#End Region

#Region "Properties"
    ''' <summary>
    ''' Setting the same value again does nothing; a new value calls Reset, and the filter is
    ''' applied the next time GetWhereClause runs in FillGrid.
    ''' </summary>
    Public Property List_Filter_ID_Importtyp As clsEnums.eImportTypes
        Get
            Return _List_Filter_ID_Importtyp
        End Get
        Set(value As clsEnums.eImportTypes)
            If value = _List_Filter_ID_Importtyp Then Exit Property
            _List_Filter_ID_Importtyp = value
            Reset()
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the type filter: Reset is called only on a real change, and 0 turns the year
    ''' condition off.
    ''' </summary>
    Public Property List_Filter_Jahr As Integer
        Get
            Return _List_Filter_Jahr
        End Get
        Set(value As Integer)
            If value = _List_Filter_Jahr Then Exit Property
            _List_Filter_Jahr = value
            Reset()
        End Set
    End Property

    ''' <summary>
    ''' Built on first access with whatever _App holds at that moment; the Application setter sets
    ''' _Func back to Nothing so the next access uses the new context.
    ''' </summary>
    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            If _Func Is Nothing Then _Func = New clsBirdBaseFunctions(_App)
            Return _Func
        End Get
    End Property

    ''' <summary>
    ''' The new value reaches the list object only in FillGrid, which copies _MaxItems into
    ''' ImporteList.MaxItems before each load.
    ''' </summary>
    Public Property MaxItems As Integer
        Get
            Return _MaxItems
        End Get
        Set(Value As Integer)
            If Value = _MaxItems Then Exit Property
            _MaxItems = Value
            Reset()
        End Set
    End Property

    ''' <summary>
    ''' Values are compared and stored trimmed, so a change in surrounding whitespace alone does not
    ''' trigger Reset. The setter calls Trim on the value, so it must not be Nothing.
    ''' </summary>
    Public Property WhereClause As String
        Get
            Return _WhereClause
        End Get
        Set(Value As String)
            If Value.Trim = _WhereClause.Trim Then Exit Property
            _WhereClause = Value.Trim
            Reset()
        End Set
    End Property

    ''' <summary>
    ''' Besides showing or hiding the bar, this flag decides whether GetWhereClause includes the
    ''' bar's filter text and whether FillGrid gives the bar the data table.
    ''' </summary>
    Public Property IsShowSimpleFilterBar As Boolean
        Get
            Return SimpleFilterBar.Visible
        End Get
        Set(Value As Boolean)
            SimpleFilterBar.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Lazily created with the current _App; FillGrid reaches the list through this property first,
    ''' so _ImporteList is set by the time FillGrid uses the field directly.
    ''' </summary>
    Private ReadOnly Property ImporteList As clsImporteList
        Get
            If _ImporteList Is Nothing Then
                _ImporteList = New clsImporteList(_App)
            End If
            Return _ImporteList
        End Get
    End Property

    ''' <summary>
    ''' Assigning a context resets all state that depends on it and runs InitControl again;
    ''' assigning Nothing is ignored, so the old context stays in place.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(Value As clsApplication)
            If Value Is Nothing Then Exit Property
            _App = Value
            ' Dropping the cached objects makes ImporteList and Functions rebuild them against the
            ' new context on next use.
            _ImporteList = Nothing
            _Func = Nothing
            ' Clearing the flag before InitControl lets the initialisation pass run again for the
            ' new context instead of exiting early.
            _IsInit = False
            InitControl()
        End Set
    End Property

    ''' <summary>
    ''' The three counts below read straight from the grid and reflect whatever was last bound and
    ''' selected.
    ''' </summary>
    Public ReadOnly Property NumRows As Integer
        Get
            Return GridGroupingControl.AnzahlZeilen
        End Get
    End Property

    Public ReadOnly Property NumColumns As Integer
        Get
            Return GridGroupingControl.AllColumns.Count
        End Get
    End Property


    Public ReadOnly Property NumSelected As Integer
        Get
            Return GridGroupingControl.AnzahlAusgewaehlt
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Does nothing without a context or when already initialised, so it can be called repeatedly.
    ''' _IsInit is set only at the very end, so a failure part-way leaves the control uninitialised
    ''' and a later call tries again.
    ''' </summary>
    Public Sub InitControl()
        If _App Is Nothing Then Exit Sub
        If _IsInit = True Then Exit Sub

        ' Grid settings: read-only, multi-select, with colours and font taken from the
        ' application's system settings and view options.
        With GridGroupingControl
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True

            'Kontextmenü auf den Kopfdaten der Gruppierung
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            ' Header context menu options: the built-in column chooser, removing a column and
            ' switching on the filter row, all handled by the grid itself.
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True

            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .BreiteAusfuellen = GridEx.eBreiteAusfuellen.BeiEinerSpalte
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor

            'Schriftart setzen
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .MultiSelect = True

            'Spaltenüberschriften übersetzen
            .ExcludeColumns.Add("GUID_Import")
            ' Key and ID columns are left out of the visible grid; the context menu still reads
            ' GUID_Import and ID_Importtyp from the selected rows.
            .ExcludeColumns.Add("GUID_User")
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("ID_Importtyp")
            .ExcludeColumns.Add("ID_Vorgang")

            ' Maps database column names to the German column headings shown to the user; columns
            ' with no entry keep their field name.
            .ColumnCaptions.Add("DateImport", "Importdatum")
            .ColumnCaptions.Add("DateFile", "Dateidatum")
            .ColumnCaptions.Add("FileName", "Dateiname")
            .ColumnCaptions.Add("Flag_Commit", "Import abgeschlossen")
            .ColumnCaptions.Add("UserName", "Benutzername")
            .ColumnCaptions.Add("Anzahl_Papierkorb", "Anzahl: Beobachtungen (Papierkorb)")
            .ColumnCaptions.Add("Anzahl_Beobachtungen", "Anzahl: Beobachtungen")
            .ColumnCaptions.Add("Anzahl_Aufnahmen", "Anzahl: Aufnahmen")
            .ColumnCaptions.Add("Anzahl_Beobachter", "Anzahl: Beobachter")
            .ColumnCaptions.Add("Anzahl_Orte", "Anzahl: Orte und Gebiete")
            .ColumnCaptions.Add("Anzahl_Herkunft", "Anzahl: Herkunft")
            .ColumnCaptions.Add("Anzahl_Atlas", "Anzahl: Atlanten")
            .ColumnCaptions.Add("Anzahl_Sammlung", "Anzahl: Sammlungen")
            .ColumnCaptions.Add("Anzahl_FFHBewertung", "Anzahl: FFH-Bewertungen (Arten)")
            .ColumnCaptions.Add("Anzahl_FFHLRTBewertung", "Anzahl: FFH-Bewertungen (LRT)")
        End With
        ' The filter bar gets its own exclude list and caption table; unlike the grid it also
        ' leaves out the Importtyp and Beobachtungen columns.
        With SimpleFilterBar
            ' Clears the bar's numeric field list before the captions are set up.
            .NumericFields.Clear()
            .ExcludeColumns.Add("Importtyp")
            .ExcludeColumns.Add("Beobachtungen")
            .ExcludeColumns.Add("GUID_Import")
            .ExcludeColumns.Add("GUID_User")
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("ID_Importtyp")
            .ExcludeColumns.Add("ID_Vorgang")

            .FieldCaptions.Add("FileName", "Dateiname")
            .FieldCaptions.Add("UserName", "Benutzername")
            .FieldCaptions.Add("Anzahl_Papierkorb", "Anzahl: Beobachtungen (Papierkorb)")
            .FieldCaptions.Add("Anzahl_Beobachtungen", "Anzahl: Beobachtungen")
            .FieldCaptions.Add("Anzahl_Beobachter", "Anzahl: Beobachter")
            .FieldCaptions.Add("Anzahl_Orte", "Anzahl: Orte und Gebiete")
            .FieldCaptions.Add("Anzahl_Herkunft", "Anzahl: Herkunft")
            .FieldCaptions.Add("Anzahl_Atlas", "Anzahl: Atlanten")
            .FieldCaptions.Add("Anzahl_Sammlung", "Anzahl: Sammlungen")
            .FieldCaptions.Add("Anzahl_FFHBewertung", "Anzahl: FFH-Bewertungen (Arten)")
            .FieldCaptions.Add("Anzahl_FFHLRTBewertung", "Anzahl: FFH-Bewertungen (LRT)")
            .FieldCaptions.Add("Anzahl_Aufnahmen", "Anzahl: Aufnahmen")
            .FieldCaptions.Add("DateImport", "Importdatum")
            .FieldCaptions.Add("DateFile", "Dateidatum")
            .FieldCaptions.Add("Flag_Commit", "Import abgeschlossen")
        End With
        ' Icon shown in the filter bar header, taken from the application's 16-pixel icon
        ' resources.
        SimpleFilterBar.HeaderIcon = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.nestKast)

        ' The menu is built here because the entries depend on _App (icons, edition, user rights),
        ' which is known to be set at this point.
        ContextMenu_Init()

        _IsInit = True
    End Sub

#Region "Kontextmenü"
    ''' <summary>
    ''' IDs stored on the menu items; Menu_Clicked casts the item's numeric tag back to this enum,
    ''' and the separator IDs let ContextMenuOeffnet show or hide separators by ID. The numbers
    ''' 10014 and 10018 are not used.
    ''' </summary>
    Private Enum eMenu As Integer
        cCMenu_Delete = 10001
        cCMenu_Filter = 10002
        cCMenu_Anzahl = 10003
        cCMenu_OpenKontrollliste = 10004
        cCMenu_OpenRingbestand = 10005
        cCMenu_OpenSeperator = 10006
        cCMenu_CreateKontrollliste = 10007
        cCMenu_CreateRingbestand = 10008
        cCMenu_CreateSeperator = 10009
        cCMenu_CreateMailMitRingbestand = 10010
        cCMenu_CreateMailOhneRingbestand = 10011
        cCMenu_FilterRingnummern = 10012
        cCMenu_CheckRingverwendung = 10013
        cCMenu_CopyValue = 10015
        cCMenu_CopyKeyValues = 10016
        cCMenu_CopyCopySeperator = 10017
        cCMenu_SearchBeobachtungenWithKorrekturInformationen = 10019
        cCMenu_SearchBeobachtungenWithKorrekturElemente = 10020
        cCMenu_EditFlagDataValid = 10021
        cCMenu_EditFlagDataValid_DataValid = 10022
        cCMenu_EditFlagDataValid_KorrekturDataValid = 10023
        cCMenu_EditFlagDataValid_DruckstatusValid = 10024
        cCMenu_EditFlagDataValid_All = 10025
        cCMenu_EditFlagDataValid_DoWork = 10026
        cCMenu_EditFlagDataValid_All_Seperator = 10027
        cCMenu_EditFlagDataValid_DoWork_Seperator = 10028
        cCMenu_Filter_Files = 10029
        cCMenu_Filter_Files_Ext = 10030
    End Enum

    ''' <summary>
    ''' Builds the menu in display order: copy entries, observation searches, file searches, delete,
    ''' then, in the BirdBase edition only, the ring and check-list entries and the status-reset
    ''' submenu. Every entry uses Menu_Clicked as its handler.
    ''' </summary>
    Private Sub ContextMenu_Init()
        _ContextMenu =
            _MenuHelfer.MenueAnlegen(GridGroupingControl)

        ' The caption and the hint text are passed separately; the copy entries have no icon.
        _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_CopyValue, "Kopieren",
            Nothing, "Kopieren", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_CopyKeyValues, "Schlüsselwerte kopieren",
            Nothing, "Schlüsselwerte kopieren", AddressOf Menu_Clicked)

        ' Separators registered with an eMenu ID can later be found through Eintrag; those
        ' registered with 0 are never addressed again.
        _MenuHelfer.TrennerSetzen(eMenu.cCMenu_CopyCopySeperator)

        _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_Anzahl, "Anzahl Beobachtungen",
            _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Zaehler), "Anzahl Beobachtungen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_Filter, "Beobachtungen anzeigen",
            _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Interaktion), "Beobachtungen anzeigen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_FilterRingnummern, "Beobachtungen anzeigen (alle Ringnummern)",
            _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Interaktion), "Beobachtungen anzeigen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_SearchBeobachtungenWithKorrekturInformationen, "Beobachtungen anzeigen (mit Korrekturinformationen)",
            _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Interaktion), "Zeigt alle Beobachtungen mit Korrekturinformationen aus diesem Import an.", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_SearchBeobachtungenWithKorrekturElemente, "Beobachtungen anzeigen (mit Korrektureinträgen)",
            _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Interaktion), "Zeigt alle Beobachtungen mit Korrektureinträgen aus diesem Import an.", AddressOf Menu_Clicked)

        _MenuHelfer.TrennerSetzen(0)
        ' The doubled "&&" shows a literal ampersand in the menu caption instead of marking an
        ' access key; the hint text uses a single one.
        _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_Filter_Files, "Bilder && Dokumente anzeigen",
            _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Interaktion), "Bilder & Dokumente aus diesem Import anzeigen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_Filter_Files_Ext, "Bilder && Dokumente anzeigen (erweitert)",
            _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Interaktion), "Bilder & Dokumente zu Elementen (Beobachtungen, Orte) aus diesem Import anzeigen", AddressOf Menu_Clicked)

        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_Delete, "Import löschen",
            _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Papiertonne), "Import löschen", AddressOf Menu_Clicked)

        ' The edition is checked only once here. Entries created in this block exist only in the
        ' BirdBase edition, and ContextMenuOeffnet touches them only under the same edition check.
        If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
            _MenuHelfer.TrennerSetzen(eMenu.cCMenu_OpenSeperator)
            _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_CheckRingverwendung, "Ringverwendung prüfen",
                Nothing, "Ringverwendung prüfen", AddressOf Menu_Clicked)

            ' Open and create entries for check lists, ring stock lists and e-mails are created
            ' only for users allowed to edit BirdBase places; the open handler then reveals them
            ' per import type.
            If _App.UserRights.AllowEditBirdBaseOrte = True Then
                _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_OpenKontrollliste, "Kontrollliste öffnen",
                    Nothing, "Kontrollliste öffnen", AddressOf Menu_Clicked)
                _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_OpenRingbestand, "Ringbestand öffnen",
                    Nothing, "Ringbestand öffnen", AddressOf Menu_Clicked)

                _MenuHelfer.TrennerSetzen(eMenu.cCMenu_CreateSeperator)
                _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_CreateKontrollliste, "Aktuelle Kontrollliste erstellen",
                    Nothing, "Aktuelle Kontrollliste erstellen", AddressOf Menu_Clicked)
                _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_CreateRingbestand, "Aktuellen Ringbestand erstellen",
                    Nothing, "Aktuellen Ringbestand erstellen", AddressOf Menu_Clicked)

                _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_CreateMailOhneRingbestand, "E-Mail mit aktueller Kontrollliste erzeugen",
                    _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.eMail), "E-Mail mit aktueller Kontrollliste erzeugen", AddressOf Menu_Clicked)
                _MenuHelfer.EintragAnlegen(_ContextMenu, eMenu.cCMenu_CreateMailMitRingbestand, "E-Mail mit aktueller Kontrollliste und Ringbestand erzeugen",
                    _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.eMail), "E-Mail mit aktueller Kontrollliste und Ringbestand erzeugen", AddressOf Menu_Clicked)

                _MenuHelfer.TrennerSetzen(0)
            End If

            ' Submenu for resetting calculation states of the observations in the selected import;
            ' each entry maps to one EditFlagDataValid_ method, plus the data maintenance run.
            Dim Menu As DevExpress.Utils.Menu.DXSubMenuItem = _MenuHelfer.UntermenuAnlegen(_ContextMenu, eMenu.cCMenu_EditFlagDataValid, "Berechnungsstatus zurücksetzen", Nothing)
            _MenuHelfer.EintragAnlegen(Menu, eMenu.cCMenu_EditFlagDataValid_All, "Alles zurücksetzen",
                Nothing, "Alle Berechnungselemente zurücksetzen", AddressOf Menu_Clicked)
            _MenuHelfer.TrennerSetzen(eMenu.cCMenu_EditFlagDataValid_All_Seperator)
            _MenuHelfer.EintragAnlegen(Menu, eMenu.cCMenu_EditFlagDataValid_DataValid, "Flugstreckenberechnung zurücksetzen",
                Nothing, "Flugstreckenberechnung zurücksetzen", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(Menu, eMenu.cCMenu_EditFlagDataValid_DruckstatusValid, "Druckstatus zurücksetzen",
                Nothing, "Druckstatus zurücksetzen", AddressOf Menu_Clicked)
            _MenuHelfer.EintragAnlegen(Menu, eMenu.cCMenu_EditFlagDataValid_KorrekturDataValid, "Fehlerprüfung zurücksetzen",
                Nothing, "Fehlerprüfung zurücksetzen", AddressOf Menu_Clicked)

            _MenuHelfer.TrennerSetzen(eMenu.cCMenu_EditFlagDataValid_DoWork_Seperator)
            _MenuHelfer.EintragAnlegen(Menu, eMenu.cCMenu_EditFlagDataValid_DoWork, "Datenpflege durchführen",
                Nothing, "Datenpflege für die ausgewählten Datensätze durchführen", AddressOf Menu_Clicked)
        End If

        ' Attaching the finished menu to the grid is what makes it appear on right-click;
        ' ContextMenuOeffnet fires before it is shown.
        GridGroupingControl.ContextMenuDev = _ContextMenu
    End Sub

    ''' <summary>
    ''' With OnlyVisibleRows, only the rows between the grid's current top and bottom row indexes
    ''' are measured, which is cheaper on long lists; otherwise the grid's other overload is used.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(ByVal MaxColumnWidth As Integer, ByVal OnlyVisibleRows As Boolean)
        If OnlyVisibleRows Then
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, GridGroupingControl.TopRowIndex, GridGroupingControl.BottomRowIndex)
        Else
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
        End If
    End Sub

    ''' <summary>
    ''' Opens the grid's own column chooser, the same one offered from the header context menu.
    ''' </summary>
    Public Sub ShowColumnSelector()
        GridGroupingControl.ShowColumnSelectorIntern()
    End Sub

    ''' <summary>
    ''' Dispatches every context menu entry by the eMenu ID in its tag. Actions that work on several
    ''' imports read GUID_Import as a list; actions that need exactly one import return unless
    ''' exactly one row is selected and read that single value.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim MenuTag As Object = Nothing
        Dim Item As DevExpress.Utils.Menu.DXMenuItem
        Dim GUIDs_Import As List(Of String)
        Dim Value As String

        ' Senders that are not menu items, or tags that are not numeric, end the handler before
        ' the cast to eMenu.
        Item = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)
        If Not Item Is Nothing Then MenuTag = Item.Tag
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(MenuTag) = False Then Exit Sub

        Select Case CType(MenuTag, eMenu)
            'Kopieren
            Case eMenu.cCMenu_CopyValue
                ' Copies the cell value the grid remembered when the menu was opened; an empty
                ' value copies nothing.
                If GridGroupingControl.LastContextMenuValue.Length = 0 Then Exit Sub
                Clipboard.SetText(GridGroupingControl.LastContextMenuValue)
            Case eMenu.cCMenu_CopyKeyValues
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                ' NZ turns a Nothing result into an empty string before it is placed on the
                ' clipboard.
                Clipboard.SetText(CStr(Standard.Components.clsGlobalFunctions.NZ(GetSelectedKeyValues(), "")))


            'Beobachtungen anzeigen
            Case eMenu.cCMenu_Filter
                ' The search entries only collect the GUID_Import values and raise the event;
                ' nothing is queried here.
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
                RaiseEvent SearchBeobachtungen(GUIDs_Import)
            Case eMenu.cCMenu_FilterRingnummern
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
                RaiseEvent SearchBeobachtungenRingnummern(GUIDs_Import)

            'Bilder & Dokumente anzeigen
            Case eMenu.cCMenu_Filter_Files
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
                RaiseEvent SearchFiles(GUIDs_Import)
            Case eMenu.cCMenu_Filter_Files_Ext
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
                RaiseEvent SearchFilesExtended(GUIDs_Import)

            ' Delete and count check the selection themselves, so no guard is needed here.
            Case eMenu.cCMenu_Delete
                SelectedImport_Delete()
            Case eMenu.cCMenu_Anzahl
                SelectedImport_CountBeobachtungen()

            Case eMenu.cCMenu_OpenKontrollliste
                ' With exactly one row selected, SelectedValues with "|" as separator returns just
                ' that row's GUID_Import, without a separator.
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                Value = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                OpenKontrollliste(Value)
            Case eMenu.cCMenu_OpenRingbestand
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                Value = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                OpenRingbestand(Value)

            Case eMenu.cCMenu_CreateKontrollliste
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                Value = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                CreateAndShowKontrollliste(Value)
            Case eMenu.cCMenu_CreateRingbestand
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                Value = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                CreateAndShowRingbestand(Value)

            Case eMenu.cCMenu_CreateMailOhneRingbestand
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                Value = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                CreateEMail(Value, False)
            Case eMenu.cCMenu_CreateMailMitRingbestand
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                Value = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                CreateEMail(Value, True)

            Case eMenu.cCMenu_CheckRingverwendung
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                Value = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                CheckRingVerwendung(Value)

            ' The four reset entries differ only in the status field handed to
            ' clsBeobachtungenEdit by the called method.
            Case eMenu.cCMenu_EditFlagDataValid_All
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                Value = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                EditFlagDataValid_All(Value)
            Case eMenu.cCMenu_EditFlagDataValid_DruckstatusValid
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                Value = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                EditFlagDataValid_Druckstatus(Value)
            Case eMenu.cCMenu_EditFlagDataValid_KorrekturDataValid
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                Value = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                EditFlagDataValid_Korrektur(Value)
            Case eMenu.cCMenu_EditFlagDataValid_DataValid
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                Value = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                EditFlagDataValid_Data(Value)
            ' Data maintenance works on all observations of the one selected import; see
            ' EditFlagDataValid_DoWork.
            Case eMenu.cCMenu_EditFlagDataValid_DoWork
                If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
                Value = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                EditFlagDataValid_DoWork(Value)


            ' Both correction searches accept several selected imports, like the plain observation
            ' search.
            Case eMenu.cCMenu_SearchBeobachtungenWithKorrekturInformationen
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
                RaiseEvent SearchBeobachtungenWithKorrekturInformationen(GUIDs_Import)
            Case eMenu.cCMenu_SearchBeobachtungenWithKorrekturElemente
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
                GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
                RaiseEvent SearchBeobachtungenWithKorrekturElemente(GUIDs_Import)
        End Select
    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of the selected GUID_Import values, each formatted by
    ''' FormatGUID for the current OLEDB connection, so the text can be pasted into an SQL IN list.
    ''' A selection of three rows gives "g1,g2,g3", where each g is the formatted literal.
    ''' </summary>
    Private Function GetSelectedKeyValues() As String
        Dim values As List(Of String)
        Dim Result As StringBuilder = New StringBuilder
        Dim Zeile As String

        values = GridGroupingControl.SelectedValuesList("GUID_Import")
        For Each GUID_Import As String In values
            Zeile = Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Import, _App.Database.OLEDBConnection, ",", True)
            ' The first entry is appended without a leading comma; every later one is prefixed
            ' with ",".
            If Result.ToString.Trim = "" Then
                Result.Append(Zeile)
            Else
                Result.Append("," & Zeile)
            End If
        Next
        Return Result.ToString()
    End Function

    ''' <summary>
    ''' Guests are refused before anything else. Users in the Erfasser group may only delete
    ''' imports whose GUID_User is their own, and other groups have no ownership check. With no
    ''' selection nothing happens.
    ''' </summary>
    Public Sub SelectedImport_Delete()
        ' A single selection is deleted with one confirmation and plain message boxes; several
        ' selected rows are deleted in a loop under a progress window with a per-import log.
        Dim Import As clsImport
        Dim GUID_Import As String

        If _App.User.UserGroup = clsEnums.eUserGroup.Gast_1 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung Importe zu löschen.",
                                               _App.Version.AppTitle, MessageBoxButtons.OK,
                                               MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Single-import path: the permission check comes before the confirmation, so users without
        ' the right are never asked to confirm.
        If GridGroupingControl.AnzahlAusgewaehlt = 1 Then
            GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
            Import = New clsImport(_App, GUID_Import)

            Select Case _App.User.UserGroup
                Case clsEnums.eUserGroup.Erfasser_2
                    If Standard.Components.clsGlobalFunctions.GUID_Equal(Import.GUID_User, _App.User.GUID_User) = False Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung diesen Import zu löschen.",
                                               _App.Version.AppTitle, MessageBoxButtons.OK,
                                               MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
            End Select

            ' The question defaults to Button1, which is the Yes button for a YesNo dialog; any
            ' answer other than Yes cancels.
            If clsTaskDialog.ZeigeMeldung(Nothing, "Import löschen?", "Möchten Sie den ausgewählten Import und die enthaltenen Beobachtungen wirklich löschen?",
                                       _App.Version.AppTitle, MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
            ' Import.Delete reports success as True; on success the list is reloaded from the
            ' database before the success message is shown.
            If Import.Delete(Nothing) Then
                RefreshData(True)
                clsTaskDialog.ZeigeMeldung(Nothing, "Import gelöscht", "Der Import wurde erfolgreich gelöscht.",
                                   _App.Version.AppTitle, MessageBoxButtons.OK,
                                   MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                clsTaskDialog.ZeigeMeldung(Nothing, "Import nicht gelöscht", "Der ausgewählte Import konnte nicht gelöscht werden.",
                                           _App.Version.AppTitle, MessageBoxButtons.OK,
                                           MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If
        ElseIf GridGroupingControl.AnzahlAusgewaehlt > 1 Then
            Dim progress As IProgressTask
            Dim Message As New StringBuilder
            Dim Counter_Deleted As Integer = 0
            Dim Counter_NotDeleted As Integer = 0
            Dim Counter_NotAllowedToDelete As Integer = 0
            Dim Counter_NotDeletedCloud As Integer = 0
            Dim Counter As Integer
            ' Display duration passed to ShowTaskDialog for the final summary; it is raised to 300
            ' when cloud-related failures were counted.
            Dim Duration As Integer = 220

            Dim ids As List(Of String) = GridGroupingControl.SelectedValuesList("GUID_Import")
            ' A Nothing list from the grid ends the method before the confirmation question.
            If ids Is Nothing Then Exit Sub

            If clsTaskDialog.ZeigeMeldung(Nothing, "Importe löschen?", "Möchten Sie die ausgewählten Importe und die enthaltenen Beobachtungen wirklich löschen?",
                                       _App.Version.AppTitle, MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
            Counter = ids.Count

            ' The master bar counts imports (0 to the number selected), while the inner bar runs 0
            ' to 100 and is handed to Import.Delete for that import's own progress; cancelling is
            ' disabled for this run.
            progress = ProgressService.Start(New clsProgressInfo With {.IsWithLogs = True})
            Try
                With progress
                    .IsWithMaster = True
                    .Title = _App.Version.AppTitle
                    .AllowCancel = False
                    .InfoText = "Zu löschende Daten werden ermittelt... Bitte warten..."
                    .MinValue = 0
                    .MaxValue = 100
                    .MinValueMaster = 0
                    .MaxValueMaster = Counter
                    .Value = 0
                    .Increment = 1
                    .IncrementMaster = 1
                    .IsShowMarquee = False
                End With

                ' Each import is loaded, checked for ownership when the user is an Erfasser,
                ' deleted, logged, and then advances the master bar by one, so the master bar ends
                ' at the number of imports.
                For Each GUID_Import In ids
                    Import = New clsImport(_App, GUID_Import)

                    Select Case _App.User.UserGroup
                        Case clsEnums.eUserGroup.Erfasser_2
                            If Standard.Components.clsGlobalFunctions.GUID_Equal(Import.GUID_User, _App.User.GUID_User) = False Then
                                Counter_NotAllowedToDelete = Counter_NotAllowedToDelete + 1
                                ' Log lines read "Aktenzeichen / FileName: text". The " / " is
                                ' added only when a file number was written first, so an import
                                ' with an empty Aktenzeichen and FileName "a.csv" logs "a.csv:
                                ' ...".
                                Message.Clear()
                                Message.Append(Import.Aktenzeichen)
                                If Message.Length > 0 Then Message.Append(" / ")
                                Message.Append(Import.FileName)
                                If Message.Length > 0 Then Message.Append(": ")
                                Message.Append("Sie besitzen keine Berechtigung diesen Import zu löschen.")
                                progress.AddLogText(Message.ToString, eProgressLogType.eError)
                                ' The master bar is advanced here because Continue For skips the
                                ' step at the end of the loop.
                                progress.PerformStepMaster()
                                Continue For
                            End If
                    End Select

                    ' Failures are only counted and logged, so the loop goes on with the remaining
                    ' imports.
                    If Import.Delete(progress) Then
                        Counter_Deleted = Counter_Deleted + 1
                        Message.Clear()
                        Message.Append(Import.Aktenzeichen)
                        If Message.Length > 0 Then Message.Append(" / ")
                        Message.Append(Import.FileName)
                        If Message.Length > 0 Then Message.Append(": ")
                        Message.Append("Erfolgreich gelöscht.")
                        progress.AddLogText(Message.ToString, eProgressLogType.eInfo)
                    Else
                        Counter_NotDeleted = Counter_NotDeleted + 1
                        Message.Clear()
                        Message.Append(Import.Aktenzeichen)
                        If Message.Length > 0 Then Message.Append(" / ")
                        Message.Append(Import.FileName)
                        If Message.Length > 0 Then Message.Append(": ")
                        Message.Append("Löschen fehlgeschlagen.")
                        progress.AddLogText(Message.ToString, eProgressLogType.eError)
                    End If

                    progress.PerformStepMaster()
                Next

                ' Forces both bars to their maximum so the window ends full whatever the counts
                ' were.
                With progress
                    .InfoText = "Der Löschvorgang wurde beendet..."
                    .Value = .MaxValue
                    .ValueMaster = .MaxValueMaster
                End With


                progress.InfoText = "Löschen der Importe beendet"

                ' The summary is built from the counters with singular and plural sentences: for
                ' example 3 deleted and 1 refused gives "Es wurden 3 Importe erfolgreich
                ' gelöscht." followed by the single-refusal sentence.
                Message.Clear()
                If Counter_Deleted = 0 Then
                    Message.AppendLine("Es konnte kein Import gelöscht werden.")
                End If
                If Counter_Deleted = 1 Then
                    Message.AppendLine("Es wurde ein Import erfolgreich gelöscht.")
                End If
                If Counter_Deleted > 1 Then
                    Message.AppendLine("Es wurden " & Counter_Deleted & " Importe erfolgreich gelöscht.")
                End If


                If Counter_NotAllowedToDelete = 1 Then
                    Message.AppendLine("Ein Import konnte nicht gelöscht werden, da Sie dafür keine Berechtigung besitzen.")
                End If
                If Counter_NotAllowedToDelete > 1 Then
                    Message.AppendLine(Counter_NotAllowedToDelete & " Importe konnten nicht gelöscht werden, da Sie dafür keine Berechtigung besitzen.")
                End If

                If Counter_NotDeletedCloud = 1 Then
                    Message.AppendLine("Ein Import konnte nicht gelöscht werden, da die enthaltenen Beobachtungen bereits mit der MultiBaseCS Cloud synchronisiert sind.")
                End If
                If Counter_NotDeletedCloud > 1 Then
                    Message.AppendLine(Counter_NotDeletedCloud & " Importe konnten nicht gelöscht werden, da die enthaltenen Beobachtungen bereits mit der MultiBaseCS Cloud synchronisiert sind.")
                End If
                If Counter_NotDeletedCloud > 0 Then
                    Duration = 300
                End If

                If Counter_NotDeleted = 1 Then
                    Message.AppendLine("Ein Import konnte aufgrund eines Fehlers nicht gelöscht werden.")
                End If
                If Counter_NotDeleted > 1 Then
                    Message.AppendLine(Counter_NotDeleted & " Importe konnten aufgrund von Fehlern nicht gelöscht werden.")
                End If

                Standard.Components.clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Das Löschen der Importe wurde beendet.",
                                               Microsoft.Samples.TaskDialogIcon.Information, Message.ToString,
                                               Microsoft.Samples.TaskDialogCommonButtons.Ok, "", Duration, "",
                                               Microsoft.Samples.TaskDialogIcon.Information)

                ' The list is reloaded only if at least one import was really deleted.
                If Counter_Deleted > 0 Then RefreshData(True)
            Catch ex As Exception
                ' Any exception is rethrown wrapped with a German message; the Finally block still
                ' closes the progress window.
                Throw New Exception("Das Löschen von Importen war nicht erfolgreich.", ex)
            Finally
                If IsNothing(progress) Then
                Else
                    progress.Finish()
                End If
                progress = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Counts rows in tblDaten with the selected GUID_Import through DCount and shows the number;
    ''' it needs exactly one selected row.
    ''' </summary>
    Public Sub SelectedImport_CountBeobachtungen()
        Dim GUID_Import As String
        Dim Count As Integer

        If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub
        GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)

        Count = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten",
                                          "GUID_Import=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Import, _App.Database.OLEDBConnection, ",", True),
                                          _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        ' The "#,##0" format adds the current culture's thousands separator (for example 12345
        ' becomes "12.345" in German settings), and a count of exactly 1 uses the singular word.
        clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtungen im Import", "Der ausgewählte Import enthält " & Count.ToString("#,##0") & If(Count = 1, " Beobachtung.", " Beobachtungen."),
                                   _App.Version.AppTitle, MessageBoxButtons.OK,
                                   MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub
#End Region

    ''' <summary>
    ''' Declared with Overloads, so it runs only when called through a reference typed as this
    ''' control. The grid is unbound first so it no longer points at the dataset when that dataset
    ''' is disposed.
    ''' </summary>
    Public Overloads Sub Dispose()
        GridGroupingControl.DataSource = Nothing
        If _ImporteList Is Nothing = False Then _ImporteList.Dataset.Dispose()
        _ImporteList = Nothing
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Combines all active filters with AND, in this order: import type, year, host WhereClause,
    ''' filter bar. For type 3, a year filter on PostgreSQL and WhereClause "Flag_Commit=1", the
    ''' result is "ID_Importtyp=3  AND date_part('year', DateImport)=&lt;year&gt;  AND
    ''' (Flag_Commit=1)". With no filter active it returns an empty string.
    ''' </summary>
    Private Function GetWhereClause() As String
        Dim SQL As New StringBuilder

        'Filter Importtyp
        If CType(List_Filter_ID_Importtyp, clsEnums.eImportTypes) > 0 Then
            ' The AND is added only when a condition already exists, so the string never starts
            ' with AND.
            If SQL.Length > 0 Then SQL.Append(" AND ")
            SQL.Append("ID_Importtyp=" & CType(List_Filter_ID_Importtyp, Integer) & " ")
        End If

        'Jahr prüfen
        If List_Filter_Jahr > 0 Then
            If SQL.Length > 0 Then SQL.Append(" AND ")
            ' The year of DateImport is extracted with each DBMS's own syntax: TO_CHAR/TO_NUMBER
            ' for Oracle, date_part for PostgreSQL, YEAR() for every other DBMS.
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eOracle
                    SQL.Append("TO_NUMBER(TO_CHAR(DATEIMPORT,'YYYY'))=" & List_Filter_Jahr & " ")
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    SQL.Append("date_part('year', DateImport)=" & List_Filter_Jahr & " ")
                Case Else
                    SQL.Append("YEAR(DateImport)=" & List_Filter_Jahr & " ")
            End Select
        End If
        If WhereClause.Trim <> "" Then
            If SQL.Length > 0 Then SQL.Append(" AND ")
            ' The host clause is wrapped in parentheses so an OR inside it cannot bind across the
            ' other AND conditions.
            SQL.Append("(" & WhereClause & ")")
        End If

        'Einfache SimpleFilterBar
        If IsShowSimpleFilterBar = True Then
            ' An empty filter text adds nothing, so the bar narrows the list only when the user
            ' has typed something.
            If SimpleFilterBar.FilterText.Trim <> "" Then
                Dim Temp As String = SimpleFilterBar.WhereClause.Trim

                ' An empty Suchfeld means no single field was chosen; only then are matches on
                ' import type names and on an import date ORed with the bar's own condition.
                If SimpleFilterBar.Suchfeld = "" Then
                    Dim S As String = SuchbedingungTypUndDatum(SimpleFilterBar.FilterText.Trim)
                    If S <> "" Then
                        If Temp = "" Then
                            Temp = S
                        Else
                            Temp = Temp & " OR " & S
                        End If
                    End If
                End If

                ' When neither the bar nor the type/date search produced a condition, "1=0" is
                ' used so the typed text matches no rows instead of removing the filter.
                If Temp = "" Then Temp = "1=0"

                If SQL.Length > 0 Then SQL.Append(" AND ")
                SQL.Append("(" & Temp & ")")
            End If
        End If

        Return SQL.ToString
    End Function

    ''' <summary>
    ''' Turns free text into SQL conditions on import type and import date. Wildcards "*" and "%"
    ''' are removed first; an empty remainder returns "". Type and date conditions are joined with
    ''' OR, and text matching neither returns "".
    ''' </summary>
    Private Function SuchbedingungTypUndDatum(Suchtext As String) As String
        Dim Conditions As New List(Of String)
        Dim TypeIDs As New List(Of String)
        Dim Suchtext_Clean As String

        Dim Dat As DateTime
        Suchtext_Clean = Suchtext.Replace("*", "").Replace("%", "").Trim
        If Suchtext_Clean = "" Then Return ""

        ' Every import type above 0 whose enum description contains the text, ignoring case, is
        ' collected; if types 5 and 7 match, the condition is "ID_Importtyp IN (5,7)".
        For Each Wert In [Enum].GetValues(GetType(clsEnums.eImportTypes))
            Dim Art As clsEnums.eImportTypes = CType(Wert, clsEnums.eImportTypes)
            If Art <= 0 Then Continue For
            If clsEnums.GetEnumDescription(Art).IndexOf(Suchtext_Clean, StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                TypeIDs.Add(CType(Art, Integer))
            End If
        Next
        If TypeIDs.Count > 0 Then Conditions.Add("ID_Importtyp IN (" & String.Join(",", TypeIDs) & ")")

        'Datum
        If DateTime.TryParseExact(Suchtext_Clean, New String() {"d.M.yyyy", "dd.MM.yyyy"}, Globalization.CultureInfo.GetCultureInfo("de-DE"), Globalization.DateTimeStyles.None, Dat) = True Then
            ' Uses a half-open range from midnight of that day to midnight of the next day, so
            ' imports with any time of day on that date match.
            Conditions.Add("(DateImport >= " & Standard.Components.clsGlobalFunctions.FormatDate(Dat, _App.Database.OLEDBConnection, False) & " AND DateImport < " & Standard.Components.clsGlobalFunctions.FormatDate(Dat.AddDays(1), _App.Database.OLEDBConnection, False) & ")")
        End If

        Return String.Join(" OR ", Conditions)
    End Function

    ''' <summary>
    ''' Only calls Reset on the list object without refilling the grid; RefreshData(True) does both.
    ''' </summary>
    Public Sub ReloadData()
        ImporteList.Reset()
    End Sub

    ''' <summary>
    ''' With ReloadData the list object is reset first; either way FillGrid then queries with the
    ''' current filters and rebinds the grid.
    ''' </summary>
    Public Sub RefreshData(Optional ByVal ReloadData As Boolean = False)
        If ReloadData = True Then
            ImporteList.Reset()
        End If

        FillGrid()
    End Sub

    ''' <summary>
    ''' Copies MaxItems and the combined WHERE clause into the list object, then binds its first
    ''' table to the filter bar (when visible) and to the grid. Cursor and grid update state are
    ''' restored in Finally even when loading fails, and errors are rethrown wrapped.
    ''' </summary>
    Private Sub FillGrid()
        Try
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor

            With ImporteList
                .MaxItems = _MaxItems
                .WhereClause = GetWhereClause()
            End With

            'Sollen die eingerückten Zeilen farbig unterlegt werden?
            SimpleFilterBar.ReturnBindingSource = False
            With GridGroupingControl
                ' Alternating row colours and grid lines follow the current application settings
                ' on every fill, so option changes show up on the next refresh.
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            End With

            ' If the list yields no dataset, the grid keeps its previous data and only the status
            ' bar event is raised.
            If _ImporteList.Dataset Is Nothing = False Then
                If IsShowSimpleFilterBar Then
                    ' The bar receives the same table as the grid; because ReturnBindingSource was
                    ' set to False above, filter changes come back through FilterChanged and a new
                    ' query.
                    SimpleFilterBar.SetDataTable(ImporteList.Dataset.Tables(0), True)
                    SimpleFilterBar.SetFocusToFilterText()
                End If

                With GridGroupingControl
                    .BeginUpdate()
                    .SetDataSource(ImporteList.Dataset.Tables(0), False, True)
                End With
            End If
            RaiseEvent RefreshStatusBar()
        Catch ex As Exception
            Throw New Exception("Die Liste der Importe konnte nicht gefüllt werden.", ex)
        Finally
            ' Runs on every path, so the grid is refreshed and the wait cursor cleared even after
            ' an exception.
            GridGroupingControl.EndUpdate(True)
            GridGroupingControl.Refresh()
            Cursor = Cursors.Default
            UseWaitCursor = False
        End Try
    End Sub

    ''' <summary>
    ''' In .NET format strings "/" stands for the culture's date separator, so under German settings
    ''' these dates appear as day.month.year with hours and minutes. Word wrap is switched off for
    ''' every cell.
    ''' </summary>
    Private Sub GridGroupingControl_ZelleFormatieren(ByVal e As Standard.Controls.DevEx.ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
        Select Case e.Spaltenname
            Case "DateFile"
                e.Format = "dd/MM/yyyy HH:mm"
            Case "DateImport"
                e.Format = "dd/MM/yyyy HH:mm"
        End Select
        e.Umbrechen = False
    End Sub

    ''' <summary>
    ''' Runs before each display of the menu, because the menu object persists and keeps the
    ''' previous opening's state. Multi-import actions need at least one selected row, single-value
    ''' copy and the ring-number search need exactly one.
    ''' </summary>
    Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As ComponentModel.CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet
        _MenuHelfer.Eintrag(eMenu.cCMenu_CopyValue).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1

        _MenuHelfer.Eintrag(eMenu.cCMenu_CopyKeyValues).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(eMenu.cCMenu_Filter).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(eMenu.cCMenu_FilterRingnummern).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
        _MenuHelfer.Eintrag(eMenu.cCMenu_Filter_Files).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(eMenu.cCMenu_Filter_Files_Ext).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0

        ' Delete is enabled for any non-empty selection; its caption switches to the plural form
        ' for several rows.
        _MenuHelfer.Eintrag(eMenu.cCMenu_Delete).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        If GridGroupingControl.AnzahlAusgewaehlt = 1 Then
            _MenuHelfer.Eintrag(eMenu.cCMenu_Delete).Caption = "Import löschen"
        Else
            _MenuHelfer.Eintrag(eMenu.cCMenu_Delete).Caption = "Importe löschen"
        End If

        _MenuHelfer.Eintrag(eMenu.cCMenu_FilterRingnummern).Visible = _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase

        ' In BirdBase the correction-information search is shown and the correction-entry search
        ' hidden; other editions show the reverse.
        If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
            _MenuHelfer.Eintrag(eMenu.cCMenu_SearchBeobachtungenWithKorrekturElemente).Visible = False
            _MenuHelfer.Eintrag(eMenu.cCMenu_SearchBeobachtungenWithKorrekturInformationen).Visible = True
            _MenuHelfer.Eintrag(eMenu.cCMenu_OpenSeperator).Visible = True

            ' All open and create entries are hidden first and then shown again only for a single
            ' selected row of a matching import type, so nothing stays visible from an earlier
            ' opening.
            If _App.UserRights.AllowEditBirdBaseOrte = True Then
                _MenuHelfer.Eintrag(eMenu.cCMenu_OpenRingbestand).Visible = False
                _MenuHelfer.Eintrag(eMenu.cCMenu_OpenKontrollliste).Visible = False
                _MenuHelfer.Eintrag(eMenu.cCMenu_CreateSeperator).Visible = False
                _MenuHelfer.Eintrag(eMenu.cCMenu_CreateRingbestand).Visible = False
                _MenuHelfer.Eintrag(eMenu.cCMenu_CreateKontrollliste).Visible = False
                _MenuHelfer.Eintrag(eMenu.cCMenu_CreateMailMitRingbestand).Visible = False
                _MenuHelfer.Eintrag(eMenu.cCMenu_CreateMailOhneRingbestand).Visible = False

                If GridGroupingControl.AnzahlAusgewaehlt = 1 Then
                    ' The type ID is read as text and compared with the enum's integer written as
                    ' text: SDF imports get every open, create and e-mail entry, while Online and
                    ' Euring imports get only the check-list entries.
                    Dim ID_Importtyp As String = GridGroupingControl.SelectedValues("ID_Importtyp", "|", False).Trim
                    Select Case ID_Importtyp
                        Case CInt(clsEnums.eImportTypes.BirdBaseSDF).ToString
                            _MenuHelfer.Eintrag(eMenu.cCMenu_OpenRingbestand).Visible = True
                            _MenuHelfer.Eintrag(eMenu.cCMenu_OpenKontrollliste).Visible = True
                            _MenuHelfer.Eintrag(eMenu.cCMenu_OpenSeperator).Visible = True

                            _MenuHelfer.Eintrag(eMenu.cCMenu_CreateSeperator).Visible = True
                            _MenuHelfer.Eintrag(eMenu.cCMenu_CreateRingbestand).Visible = True
                            _MenuHelfer.Eintrag(eMenu.cCMenu_CreateKontrollliste).Visible = True

                            _MenuHelfer.Eintrag(eMenu.cCMenu_CreateMailMitRingbestand).Visible = True
                            _MenuHelfer.Eintrag(eMenu.cCMenu_CreateMailOhneRingbestand).Visible = True
                        Case CInt(clsEnums.eImportTypes.BirdBaseOnline).ToString
                            _MenuHelfer.Eintrag(eMenu.cCMenu_OpenKontrollliste).Visible = True
                            _MenuHelfer.Eintrag(eMenu.cCMenu_OpenSeperator).Visible = True

                            _MenuHelfer.Eintrag(eMenu.cCMenu_CreateSeperator).Visible = True
                            _MenuHelfer.Eintrag(eMenu.cCMenu_CreateKontrollliste).Visible = True
                        Case CInt(clsEnums.eImportTypes.BirdBaseEuring).ToString
                            _MenuHelfer.Eintrag(eMenu.cCMenu_OpenKontrollliste).Visible = True
                            _MenuHelfer.Eintrag(eMenu.cCMenu_OpenSeperator).Visible = True

                            _MenuHelfer.Eintrag(eMenu.cCMenu_CreateSeperator).Visible = True
                            _MenuHelfer.Eintrag(eMenu.cCMenu_CreateKontrollliste).Visible = True
                    End Select
                End If
            End If
        Else
            _MenuHelfer.Eintrag(eMenu.cCMenu_SearchBeobachtungenWithKorrekturElemente).Visible = True
            _MenuHelfer.Eintrag(eMenu.cCMenu_SearchBeobachtungenWithKorrekturInformationen).Visible = False
            If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                _MenuHelfer.Eintrag(eMenu.cCMenu_OpenSeperator).Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only when the bar is not returning a binding source does a filter change trigger a new query
    ''' through FillGrid.
    ''' </summary>
    Private Sub SimpleFilterBar_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBar.FilterChanged
        If SimpleFilterBar.ReturnBindingSource = False Then
            FillGrid()
        End If
    End Sub

    ''' <summary>
    ''' The host reads the new selection count through NumSelected when it handles this event.
    ''' </summary>
    Private Sub GridGroupingControl_SelectionChanged() Handles GridGroupingControl.SelectionChanged
        RaiseEvent RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' Finds the stored check list letter for the import in tblBriefe and opens its PDF file; a
    ''' missing database entry and a missing file each get their own warning.
    ''' </summary>
    Private Sub OpenKontrollliste(GUID_Import As String)
        Dim GUID_Brief As String
        Dim Brief As clsBrief

        GUID_Brief = Get_GUID_Brief(GUID_Import, clsEnums.eBrieftypen.Kontrollliste)
        If GUID_Brief = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kontrollliste nicht gefunden", "Es konnte keine Kontrollliste zu diesem Import in der Datenbank gefunden werden.",
                         _App.Version.AppTitle, MessageBoxButtons.OK,
                         MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Brief = New clsBrief(_App, GUID_Brief)
        If IO.File.Exists(Brief.FilePath) = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "PDF-Dokument nicht gefunden", "Es konnte kein PDF-Dokument zu dieser Kontrollliste gefunden werden.",
                         _App.Version.AppTitle, MessageBoxButtons.OK,
                         MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' The file path comes from the letter record, and the file is handed to
        ' clsProzess.Oeffnen.
        clsProzess.Oeffnen(Brief.FilePath)
    End Sub

    ''' <summary>
    ''' Same flow as OpenKontrollliste, but for the letter type Ringbestandsmeldung.
    ''' </summary>
    Private Sub OpenRingbestand(GUID_Import As String)
        Dim GUID_Brief As String
        Dim Brief As clsBrief

        GUID_Brief = Get_GUID_Brief(GUID_Import, clsEnums.eBrieftypen.Ringbestandsmeldung)
        If GUID_Brief = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Ringbestandsliste nicht gefunden", "Es konnte keine Ringbestandsliste zu diesem Import in der Datenbank gefunden werden.",
                             _App.Version.AppTitle, MessageBoxButtons.OK,
                             MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Brief = New clsBrief(_App, GUID_Brief)
        If IO.File.Exists(Brief.FilePath) = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "PDF-Dokument nicht gefunden", "Es konnte kein PDF-Dokument zu dieser Ringbestandsliste gefunden werden.",
                             _App.Version.AppTitle, MessageBoxButtons.OK,
                             MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        clsProzess.Oeffnen(Brief.FilePath)
    End Sub

    ''' <summary>
    ''' Sets the DataValidAll status to "0" for every observation of the import through
    ''' clsBeobachtungenEdit. An empty GUID or an import without observations does nothing; a failed
    ''' save warns, and a successful save that still reports a ResultMessage shows it as a warning.
    ''' </summary>
    Private Sub EditFlagDataValid_All(GUID_Import As String)
        Try
            If GUID_Import = "" Then Exit Sub
            Dim Import As New clsImport(_App, GUID_Import)
            Dim GUIDs As List(Of String) = Import.GetGUIDs_Daten()
            If GUIDs.Count = 0 Then Exit Sub
            Dim Editor As New clsBeobachtungenEdit(_App)
            Editor.GUID_Daten = GUIDs
            If Editor.SaveData(clsEnums.eEditDataField.DataValidAll, CStr(0), clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung fehlgeschlagen", "Die Bearbeitung war nicht erfolgreich.",
                     _App.Version.AppTitle, MessageBoxButtons.OK,
                     MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                If Editor.ResultMessage.Trim <> "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", Editor.ResultMessage.Trim,
                         _App.Version.AppTitle, MessageBoxButtons.OK,
                         MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Der Berechnungsstatus konnte nicht zurückgesetzt werden.", ex)
        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same as EditFlagDataValid_All, but resets only the DataValid field, behind the
    ''' flight-distance entry.
    ''' </summary>
    Private Sub EditFlagDataValid_Data(GUID_Import As String)
        Try
            If GUID_Import = "" Then Exit Sub
            Dim Import As New clsImport(_App, GUID_Import)
            Dim GUIDs As List(Of String) = Import.GetGUIDs_Daten()
            If GUIDs.Count = 0 Then Exit Sub
            Dim Editor As New clsBeobachtungenEdit(_App)
            Editor.GUID_Daten = GUIDs
            If Editor.SaveData(clsEnums.eEditDataField.DataValid, CStr(0), clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung fehlgeschlagen", "Die Bearbeitung war nicht erfolgreich.",
                _App.Version.AppTitle, MessageBoxButtons.OK,
                MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                If Editor.ResultMessage.Trim <> "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", Editor.ResultMessage.Trim,
                         _App.Version.AppTitle, MessageBoxButtons.OK,
                         MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Der Berechnungsstatus konnte nicht zurückgesetzt werden.", ex)
        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same flow, resetting KorrekturDataValid, the field behind the error-check entry.
    ''' </summary>
    Private Sub EditFlagDataValid_Korrektur(GUID_Import As String)
        Try
            If GUID_Import = "" Then Exit Sub
            Dim Import As New clsImport(_App, GUID_Import)
            Dim GUIDs As List(Of String) = Import.GetGUIDs_Daten()
            If GUIDs.Count = 0 Then Exit Sub
            Dim Editor As New clsBeobachtungenEdit(_App)
            Editor.GUID_Daten = GUIDs
            If Editor.SaveData(clsEnums.eEditDataField.KorrekturDataValid, CStr(0), clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung fehlgeschlagen", "Die Bearbeitung war nicht erfolgreich.",
                _App.Version.AppTitle, MessageBoxButtons.OK,
                MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                If Editor.ResultMessage.Trim <> "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", Editor.ResultMessage.Trim,
                         _App.Version.AppTitle, MessageBoxButtons.OK,
                         MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Der Berechnungsstatus konnte nicht zurückgesetzt werden.", ex)
        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same flow, resetting DruckstatusValid, the print status field.
    ''' </summary>
    Private Sub EditFlagDataValid_Druckstatus(GUID_Import As String)
        Try
            If GUID_Import = "" Then Exit Sub
            Dim Import As New clsImport(_App, GUID_Import)
            Dim GUIDs As List(Of String) = Import.GetGUIDs_Daten()
            If GUIDs.Count = 0 Then Exit Sub
            Dim Editor As New clsBeobachtungenEdit(_App)
            Editor.GUID_Daten = GUIDs
            If Editor.SaveData(clsEnums.eEditDataField.DruckstatusValid, CStr(0), clsBeobachtungenEdit.eSpecialFunctions.None, "", "") = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung fehlgeschlagen", "Die Bearbeitung war nicht erfolgreich.",
                _App.Version.AppTitle, MessageBoxButtons.OK,
                MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                If Editor.ResultMessage.Trim <> "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Nicht alle Beobachtungen geändert", Editor.ResultMessage.Trim,
                         _App.Version.AppTitle, MessageBoxButtons.OK,
                         MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Der Berechnungsstatus konnte nicht zurückgesetzt werden.", ex)
        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' For each observation of the import, loads its ring number and, once per distinct ring
    ''' number, sets it again on the observation helper and updates its correction data. A busy
    ''' marker and a cancellable progress window wrap the run; there is no Catch, so errors surface
    ''' after the Finally cleanup.
    ''' </summary>
    Private Sub EditFlagDataValid_DoWork(GUID_Import As String)
        Dim BirdBase As clsBirdBaseBeobachtungen = Nothing
        Dim Ring As clsBirdBaseRingnummer = Nothing
        Dim AllreadyDone As List(Of String)
        Dim Import As clsImport
        Dim GUIDs As List(Of String)
        Dim Progress As IProgressTask = Nothing
        Dim counter As Integer = 0

        BirdBase = New clsBirdBaseBeobachtungen(_App)
        Ring = New clsBirdBaseRingnummer(_App)
        AllreadyDone = New List(Of String)

        Try
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor

            ' Paired with BusyEnd in Finally under the same key, so the busy marker is cleared
            ' even when an observation fails.
            _App.BusyStart("DoWorkBirdBase")

            'Init Progress
            Import = New clsImport(_App, GUID_Import)
            GUIDs = Import.GetGUIDs_Daten()
            Progress = ProgressService.Start(New clsProgressInfo With {
                .AllowCancel = True,
                .Title = _App.Version.AppTitle,
                .MinValue = 0,
                .MaxValue = GUIDs.Count,
                .Value = 0,
                .Increment = 1,
                .InfoText = "Datenpflege wird durchgeführt... Bitte warten...",
                .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
                })

            For Each GUID In GUIDs
                ' On cancel the loop is left and the remaining observations stay untouched.
                If Progress.IsCancelRequested Then
                    If IsNothing(Progress) Then
                    Else
                        Progress.Finish()
                    End If
                    Exit For
                End If

                ' Observations whose ring number cannot be loaded are skipped but still advance
                ' the progress bar, so the bar reaches its maximum.
                If Ring.SetDataFromGUID_Daten(GUID) = False Then
                    Progress.PerformStep()
                    Continue For
                End If
                ' AllreadyDone holds the ring number texts already processed, so several
                ' observations of the same ring trigger the update only once.
                If AllreadyDone.Contains(Ring.RingnummerText(False, False, "")) = True Then
                    Progress.PerformStep()
                    Continue For
                End If

                BirdBase.SetNewRingnummer(Ring, True, "", True, False)
                BirdBase.UpdateKorrekturData(False)
                AllreadyDone.Add(Ring.RingnummerText(False, False, ""))

                If IsNothing(Progress) Then
                Else
                    Progress.PerformStep()
                End If

                ' Counts processed rings only; when the counter passes 20 it is reset and pending
                ' window messages are handled, so the UI reacts after every 21 processed rings.
                counter = counter + 1

                If counter > 20 Then
                    counter = 0
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next
        Finally
            If IsNothing(Progress) Then
            Else
                Progress.Finish()
            End If
            Progress = Nothing

            UseWaitCursor = False
            Cursor = Cursors.Default

            _App.BusyEnd("DoWorkBirdBase")
        End Try
    End Sub

    ''' <summary>
    ''' Collects the ring GUIDs of ringing records in the import and checks their usage through
    ''' Functions.CheckRingVerwendet; a False result shows a warning, and a True result shows no
    ''' message.
    ''' </summary>
    Private Sub CheckRingVerwendung(GUID_Import As String)
        Try
            If GUID_Import = "" Then Exit Sub
            Dim Ringverwendung As Boolean

            UseWaitCursor = True
            Cursor = Cursors.WaitCursor

            Dim Import As New clsImport(_App, GUID_Import)
            Dim GUIDs As List(Of String) = Import.GetGUIDs_Ring_Beringung()
            Ringverwendung = Functions.CheckRingVerwendet(GUIDs, Nothing)
            If Ringverwendung = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ringverwendung nicht vollständig geprüft", "Die Ringverwendung konnte nicht vollständig geprüft werden.",
                     _App.Version.AppTitle, MessageBoxButtons.OK,
                     MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return
            End If
        Catch ex As Exception
            Throw New Exception("Die Ringverwendung konnte nicht geprüft werden.", ex)
        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds a mail to the observer's addressee with a subject and body from text templates, a
    ''' generated check list PDF and, optionally, the ring stock PDF, then hands it to
    ''' clsWeb.CreateAndDisplayOutlookMail. It stops with a warning when the addressee has no e-mail
    ''' address, and sends nothing when no check list could be created.
    ''' </summary>
    Private Sub CreateEMail(GUID_Import As String, IsWithRingbestand As Boolean)
        Dim Files As New List(Of String)
        Dim Funcs As New clsBirdBaseFunctions(_App)
        Dim Tempdir As String = ""
        Dim PDF As Standard.PDF.SyncfusionPDF.PDFDocument

        Try
            If GUID_Import = "" Then Exit Sub
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor

            Dim ID_Brieftyp As clsEnums.eBrieftypen
            If IsWithRingbestand = True Then
                ID_Brieftyp = clsEnums.eBrieftypen.EMailImportMitRingbestand
            Else
                ID_Brieftyp = clsEnums.eBrieftypen.EMailImportOhneRingbestand
            End If
            Dim Import As New clsImport(_App, GUID_Import)
            Dim GUID_Beobachter As String = Import.GUID_Beobachter
            Dim Beobachter As New clsBeobachter(_App, GUID_Beobachter)

            ' The salutation code comes from the import's own observer; the address data then
            ' comes from that observer's GUID_Beobachter_Adressat, which may be a different
            ' person.
            Dim Anrede As String = Beobachter.Code_Beringer
            GUID_Beobachter = Beobachter.GUID_Beobachter_Adressat
            Beobachter = New clsBeobachter(_App, GUID_Beobachter)
            Dim AdresseVorname As String = Beobachter.Vorname
            Dim AdresseNachname As String = Beobachter.Nachname
            Dim AdresseInstitution As String = Beobachter.Institution
            Dim AdresseEMail As String = Beobachter.eMail
            Dim BeobachterName As String = Beobachter.Beobachter_Name

            If AdresseEMail.Trim = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine E-Mail-Adresse vorhanden", "Es ist keine E-Mail-Adresse für " & BeobachterName & " vorhanden.",
                                               _App.Version.AppTitle, MessageBoxButtons.OK,
                                               MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            'Betreff des Briefes laden
            Dim Baustein As New clsTextbaustein(_App, ID_Brieftyp, "Betreff")
            ' Template texts are selected by letter type and part name and read in the addressee's
            ' language.
            Dim Betreff As String = Baustein.Content(Beobachter.ID_Sprache)

            'Inhalt des Briefes laden
            Baustein = New clsTextbaustein(_App, ID_Brieftyp, "Inhalt")
            Dim Inhalt As String = Baustein.Content(Beobachter.ID_Sprache)
            Dim Datum As String = ""
            ' DateImport can be Nothing, in which case "#Datum#" is replaced with an empty string.
            If Import.DateImport Is Nothing = False Then Datum = Import.DateImport.Value.ToString("dd.MM.yyyy")

            'Platzhalter ersetzen
            Betreff = Betreff.Replace("#Datum#", Datum)
            Betreff = Betreff.Replace("#Dateiname#", Import.FileName)
            Betreff = Betreff.Replace("#Nachname#", AdresseNachname)
            Betreff = Betreff.Replace("#Vorname#", AdresseVorname)

            Inhalt = Inhalt.Replace("#Datum#", Datum)
            Inhalt = Inhalt.Replace("#Dateiname#", Import.FileName)
            Inhalt = Inhalt.Replace("#Nachname#", AdresseNachname)
            Inhalt = Inhalt.Replace("#Vorname#", AdresseVorname)

            ' "#Importname#" is the file name without extension, for example "Liste.csv" becomes
            ' "Liste".
            Betreff = Betreff.Replace("#Importname#", IO.Path.GetFileNameWithoutExtension(Import.FileName))
            Inhalt = Inhalt.Replace("#Importname#", IO.Path.GetFileNameWithoutExtension(Import.FileName))

            'Temp-Verzeichnis setzen
            Tempdir = My.Computer.FileSystem.SpecialDirectories.Temp
            ' A trailing backslash is added so plain string concatenation gives valid paths.
            If Tempdir.EndsWith("\") = False Then Tempdir = Tempdir & "\"

            'Kontrollliste als E-Mail-Anhang erzeugen
            Dim FileName As String = Funcs.GetPDFFileName("", "", "", Import.FileName, clsEnums.eBrieftypen.Kontrollliste)
            Dim FileNameExt As String = FileName & ".pdf"
            ' Avoids overwriting an earlier attachment: if "X.pdf" exists, "X_2.pdf", "X_3.pdf"
            ' and so on are tried until a free name is found.
            If IO.File.Exists(Tempdir & FileNameExt) = True Then
                Dim I As Integer
                I = 2
                Do
                    FileNameExt = FileName & "_" & I & ".pdf"
                    If IO.File.Exists(Tempdir & FileNameExt) = False Then
                        Exit Do
                    End If
                    I = I + 1
                Loop
            End If
            FileName = FileNameExt

            PDF = CreateKontrollliste(GUID_Import)
            ' Nothing here means no observations or a cancelled progress window; the method
            ' returns and no mail is created.
            If PDF Is Nothing = True Then Exit Sub
            PDF.PDFDocument.Save(Tempdir & FileName)
            System.Windows.Forms.Application.DoEvents()
            ' Only files that really exist after saving are attached.
            If IO.File.Exists(Tempdir & FileName) = True Then
                Files.Add(Tempdir & FileName)
            End If

            'Ringbestand als E-Mail-Anhang erzeugen
            If CType(ID_Brieftyp, clsEnums.eBrieftypen) = clsEnums.eBrieftypen.EMailImportMitRingbestand Then

                ' The ring stock file name is derived from the salutation code rather than from
                ' the import's file name, and gets the same free-name search.
                FileName = Funcs.GetPDFFileName("", "", Anrede, "", clsEnums.eBrieftypen.Ringbestandsmeldung)
                FileNameExt = FileName & ".pdf"
                If IO.File.Exists(Tempdir & FileNameExt) = True Then
                    Dim I As Integer
                    I = 2
                    Do
                        FileNameExt = FileName & "_" & I & ".pdf"
                        If IO.File.Exists(Tempdir & FileNameExt) = False Then
                            Exit Do
                        End If
                        I = I + 1
                    Loop
                End If
                FileName = FileNameExt

                PDF = Funcs.GetRingliste(Import.GUID_Beobachter)
                PDF.PDFDocument.Save(Tempdir & FileName)
                System.Windows.Forms.Application.DoEvents()
                If IO.File.Exists(Tempdir & FileName) = True Then
                    Files.Add(Tempdir & FileName)
                End If
            End If

            clsWeb.CreateAndDisplayOutlookMail(Betreff, AdresseEMail, Inhalt, Files)

        Catch ex As Exception
            Throw New Exception("Die E-Mail konnte nicht erzeugt werden.", ex)
        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Creates the check list and shows it in a PDF viewer window; if CreateKontrollliste returns
    ''' Nothing, no window opens.
    ''' </summary>
    Private Sub CreateAndShowKontrollliste(GUID_Import As String)
        Dim PDF As Standard.PDF.SyncfusionPDF.PDFDocument

        PDF = CreateKontrollliste(GUID_Import)
        If PDF Is Nothing = True Then Return

        Dim Import As New clsImport(_App, GUID_Import)
        Dim Viewer As New Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)

        With Viewer
            .Text = "Kontrollliste"
            .Icon = _App.NetObjects.RessourcenFiles.GetIcon(Standard.RessourcenFiles.eIcons16.kontrollliste_zeigen)
            .ShowIcon = True
            ' The window is shown first and the document stream loaded afterwards.
            .Show()
            .LoadDocument(PDF.PDFDocumentStream)
        End With
    End Sub

    ''' <summary>
    ''' Loads all observations of the import ordered by ID_Vorgang, turns each into a check list
    ''' item with its correction notes, and renders the letter type Kontrollliste through
    ''' clsBriefEditor. Returns Nothing when no data is found or the user cancels; other errors are
    ''' rethrown wrapped.
    ''' </summary>
    Private Function CreateKontrollliste(GUID_Import As String) As Standard.PDF.SyncfusionPDF.PDFDocument
        Dim Daten As DataSet
        Dim SQL As StringBuilder
        Dim Func As New clsBirdBaseFunctions(_App)
        Dim BirdBase As clsBirdBaseBeobachtung = Nothing
        Dim Import As clsImport
        Dim Vorgangsliste As New Generic.SortedList(Of Integer, Integer)
        Dim Kontrolllisteitem As clsKontrolllisteItem
        Dim Kontrollliste_Items As New Generic.Dictionary(Of String, clsKontrolllisteItem)
        Dim Fundtyp_Temp As clsEnums.eFundTyp = clsEnums.eFundTyp.Beringung
        Dim KorrekturInformationen As List(Of clsKorrekturInformationenItem)
        Dim KorrekturInfo As StringBuilder = New StringBuilder
        Dim Briefedit As clsBriefEditor
        Dim Beobachter As clsBeobachter
        Dim GUID_Beobachter As String = ""
        Dim PDF As Standard.PDF.SyncfusionPDF.PDFDocument
        Dim Progress As IProgressTask = Nothing
        Dim Aktenzeichen_From_HomeZentrale As String = ""
        Dim Aktenzeichen_Till_HomeZentrale As String = ""
        Dim Aktenzeichen_From_FremdZentrale As String = ""
        Dim Aktenzeichen_Till_FremdZentrale As String = ""

        Try
            Import = New clsImport(_App, GUID_Import)

            SQL = New StringBuilder
            SQL.Append(Func.GetBeobachtungenSQL(True))
            SQL.Append("WHERE ")
            ' Ordering by ID_Vorgang fixes which file numbers count as first and last when the
            ' ranges are built below.
            SQL.Append("tblDaten.GUID_Import=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Import, _App.Database.OLEDBConnection, ",", True) & " ORDER BY tblDatenZusatz.ID_Vorgang")

            Daten = _App.Database.GetDataset(SQL.ToString)
            If Daten Is Nothing = True Then Return Nothing
            If Daten.Tables(0).Rows.Count = 0 Then Return Nothing

            'Init Progress
            Progress = ProgressService.Start(New clsProgressInfo With {
                .AllowCancel = True,
                .Title = _App.Version.AppTitle,
                .MinValue = 0,
                .MaxValue = Daten.Tables(0).Rows.Count,
                .Value = 0,
                .Increment = 1,
                .InfoText = "Kontrollliste wird erstellt... Bitte warten...",
                .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
                })

            BirdBase = New clsBirdBaseBeobachtung(_App)
            For Each Row As DataRow In Daten.Tables(0).Rows
                If Progress.IsCancelRequested Then
                    If IsNothing(Progress) Then
                    Else
                        Progress.Finish()
                    End If
                    Progress = Nothing
                    Return Nothing
                End If

                ' Rows the observation helper cannot read are skipped without a progress step.
                If BirdBase.FromRow(Row) = False Then Continue For

                Kontrolllisteitem = BirdBase.KontrolllisteItem
                ' The SQL builder is reused here as a text buffer: each correction type's
                ' description, plus its remark in parentheses if present, joined by a comma and a
                ' line break.
                SQL.Clear()
                KorrekturInformationen = BirdBase.GetKorrekturInformationen

                For Each Kinfo As clsKorrekturInformationenItem In KorrekturInformationen
                    If SQL.Length > 0 Then SQL.Append("," & vbCrLf)
                    SQL.Append(clsEnums.GetEnumDescription(Kinfo.ID_KorrekturTyp))
                    If Kinfo.Bemerkung.Trim <> "" Then SQL.Append(" (" & Kinfo.Bemerkung & ")")
                Next
                Kontrolllisteitem.KorrekturInformationen = SQL.ToString

                ' Items are keyed by GUID_Daten; a later row with a GUID_Daten already present is
                ' skipped, so the first row per observation is kept.
                If Kontrollliste_Items.ContainsKey(Standard.Components.clsGlobalFunctions.NZ(Row("GUID_Daten"), "").ToString) = True Then Continue For
                Kontrollliste_Items.Add(Standard.Components.clsGlobalFunctions.NZ(Row("GUID_Daten"), "").ToString, Kontrolllisteitem)

                ' Find type and observer are overwritten on every row, so the letter uses the
                ' values of the last added observation.
                Fundtyp_Temp = BirdBase.ID_FundTyp
                GUID_Beobachter = BirdBase.GUID_Beobachter
                ' Tracks the file number range separately for the home ringing centre and for
                ' foreign centres: the first non-blank number opens a range and every later row
                ' moves its end.
                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(BirdBase.Zentrale).IsHomeZentrale = True Then
                    If Aktenzeichen_From_HomeZentrale.Trim = "" Then
                        Aktenzeichen_From_HomeZentrale = BirdBase.Aktenzeichen
                    End If
                    Aktenzeichen_Till_HomeZentrale = BirdBase.Aktenzeichen
                Else
                    If Aktenzeichen_From_FremdZentrale.Trim = "" Then
                        Aktenzeichen_From_FremdZentrale = BirdBase.Aktenzeichen
                    End If
                    Aktenzeichen_Till_FremdZentrale = BirdBase.Aktenzeichen
                End If

                If IsNothing(Progress) Then
                Else
                    Progress.PerformStep()
                End If
            Next
            SQL.Clear()
            ' With home rows A1, A2, A3 and one foreign row F1 the text becomes "A1 - A3, F1 -
            ' F1"; a group without rows is left out.
            If Aktenzeichen_From_HomeZentrale.Trim <> "" Then
                SQL.Append(Aktenzeichen_From_HomeZentrale & " - " & Aktenzeichen_Till_HomeZentrale)
            End If
            If Aktenzeichen_From_FremdZentrale.Trim <> "" Then
                If SQL.Length > 0 Then SQL.Append(", ")
                SQL.Append(Aktenzeichen_From_FremdZentrale & " - " & Aktenzeichen_Till_FremdZentrale)
            End If

            Beobachter = New clsBeobachter(_App, GUID_Beobachter)
            Briefedit = New clsBriefEditor(_App)
            With Briefedit
                .Kontrollliste_Items = Kontrollliste_Items
                ' Every optional letter section is switched off, so the PDF contains only the
                ' check list for this import.
                .InsertZusammenfassung = False
                .InsertLoeschung = False
                .InsertLebensgeschichte = False
                .InsertKorrekur = False
                .InsertErinnerung = False
                .InsertEntwurf = False
                .Hinweis = ""
                .Kontrollliste_Fundtyp = Fundtyp_Temp
                .Kontrollliste_Aktenzeichen = SQL.ToString
                .GUID_Beobachter = GUID_Beobachter
                .GUID_Import = GUID_Import
            End With
            PDF = Briefedit.GetPDFDocument(clsEnums.eBrieftypen.Kontrollliste)

            If IsNothing(Progress) Then
            Else
                Progress.Finish()
            End If
            Progress = Nothing

            Return PDF
        Catch ex As Exception
            Throw New Exception("Die Kontrolliste konnte nicht erstellt werden.", ex)
        Finally
            If IsNothing(Progress) Then
            Else
                Progress.Finish()
            End If
            Progress = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Renders the ring stock list of the import's observer through GetRingliste and shows it in a
    ''' PDF viewer window.
    ''' </summary>
    Private Sub CreateAndShowRingbestand(GUID_Import As String)
        Dim Import As New clsImport(_App, GUID_Import)
        Dim GUID_Beobachter As String = Import.GUID_Beobachter
        Dim Funcs As New clsBirdBaseFunctions(_App)
        Dim PDF As Standard.PDF.SyncfusionPDF.PDFDocument

        PDF = Funcs.GetRingliste(GUID_Beobachter)

        Dim Viewer As New Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
        With Viewer
            .Text = "Ringbestand"
            .Icon = _App.NetObjects.RessourcenFiles.GetIcon(Standard.RessourcenFiles.eIcons16.kontrollliste_zeigen)
            .ShowIcon = True
            .Show()
            .LoadDocument(PDF.PDFDocumentStream)
        End With
    End Sub

    ''' <summary>
    ''' Looks up GUID_Brief in tblBriefe for the import and letter type; NZ turns a missing result
    ''' into "", which the Open methods treat as "not found".
    ''' </summary>
    Private Function Get_GUID_Brief(GUID_Import As String, ID_Brieftyp As clsEnums.eBrieftypen) As String
        Get_GUID_Brief = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Brief", "tblBriefe",
                                   "ID_Brieftyp=" & CType(ID_Brieftyp, Integer) & " AND " &
                                   "GUID_Import=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Import, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), "").ToString
    End Function

    ''' <summary>
    ''' The grid's own refresh request reloads the list from the database and refills it with the
    ''' current filters.
    ''' </summary>
    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        RefreshData(True)
    End Sub

End Class
End Namespace
