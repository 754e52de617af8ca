' A user control that lists import records in a Syncfusion grouping grid, with an optional simple
' filter bar and a context menu that acts on the selected imports. Setting Application runs
' InitControl, which configures the grid columns, the filter-bar fields and the menu once.
' FillGrid then builds an SQL condition from the type filter, the year filter, the caller's
' where-clause and the filter-bar text, passes it to the lazily created import list and binds the
' list's first table to the grid and the filter bar. Menu clicks are routed by the item's numeric
' tag. Search requests go to the host through events that carry the selected GUID_Import values,
' while deletion, counting, flag resets, ring checks and PDF or mail output are done here through
' the application object.
Imports System.ComponentModel

Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping

''' <summary>
''' Holds the application object and the list and helper objects derived from it; nearly every
''' member dereferences _App directly, so the host must assign Application before using anything
''' else.
''' </summary>
Public Class Importe_List

#Region "Declarations"
    ''' <summary>
    ''' Key handed to the grid's RegistryName property during InitControl.
    ''' </summary>
    Const cRegistryName As String = "UserControls.Importe_List"

    ''' <summary>
    ''' Set only through the Application property, which ignores Nothing; InitControl checks it, but
    ''' the menu actions, FillGrid and the filter builder use it without a check.
    ''' </summary>
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Backing field for ImporteList; it stays Nothing until first access, and the Application
    ''' setter and Dispose set it back to Nothing so the next access builds a new list for the
    ''' current _App.
    ''' </summary>
    Private _ImporteList As NORNERIO.MultiBaseCS.BaseClasses.clsImporteList = Nothing
    ''' <summary>
    ''' Backing field for Functions, which only CheckRingVerwendung uses; the PDF and mail methods
    ''' create their own local clsBirdBaseFunctions instances instead.
    ''' </summary>
    Private _Func As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseFunctions = Nothing
    ''' <summary>
    ''' Lets InitControl run its setup once per Application assignment; the setter clears it before
    ''' calling InitControl again.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Extra SQL condition supplied by the host; it is stored trimmed, and GetWhereClause wraps it
    ''' in parentheses before joining it to the other conditions with AND.
    ''' </summary>
    Private _WhereClause As String = ""
    ''' <summary>
    ''' Row limit passed on to the import list as MaxItems at the start of each FillGrid; how zero
    ''' is treated is up to that list.
    ''' </summary>
    Private _MaxItems As Integer = 0

    ''' <summary>
    ''' Import-type filter; GetWhereClause adds an ID_Importtyp condition only when the value is
    ''' greater than zero, so the default 0 means no type filter.
    ''' </summary>
    Private _List_Filter_ID_Importtyp As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes = 0
    ''' <summary>
    ''' Year filter on DateImport; as with the type filter, zero or a negative value adds no
    ''' condition.
    ''' </summary>
    Private _List_Filter_Jahr As Integer = 0

    ''' <summary>
    ''' Declared WithEvents so that _ContextMenu_Opening can adjust the items each time the menu
    ''' opens; ContextMenu_Init builds a new strip on every call.
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing

    ''' <summary>
    ''' Each member is used twice. Its name, through ToString, is the key under which the menu item
    ''' is added and later looked up in _ContextMenu_Opening, and its numeric value is what
    ''' Menu_Clicked matches in its Select Case. Renaming a member changes the lookup key. Every
    ''' name used in the Opening handler must exist as a top-level item, because the indexer returns
    ''' Nothing for an unknown key and the property assignment on that Nothing throws.
    ''' </summary>
    Private Enum eMenu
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
    ''' Raised at the end of FillGrid and on every selection change, so the host can redraw values
    ''' such as NumRows and NumSelected.
    ''' </summary>
    Public Event RefreshStatusBar()

    ''' <summary>
    ''' Each Search event carries the GUID_Import values of all selected rows, read from the grid by
    ''' Menu_Clicked; the host does the actual search and decides what an empty list means.
    ''' </summary>
    Public Event SearchBeobachtungen(ByVal GUIDs_Import As List(Of String))
    Public Event SearchBeobachtungenRingnummern(ByVal GUIDs_Import As List(Of String))
    Public Event SearchBeobachtungenWithKorrekturInformationen(ByVal GUIDs_Import As List(Of String))
    Public Event SearchBeobachtungenWithKorrekturElemente(ByVal GUIDs_Import As List(Of String))
    Public Event SearchFiles(ByVal GUIDs_Import As List(Of String))
    Public Event SearchFilesExtended(ByVal GUIDs_Import As List(Of String))

    ''' <summary>
    ''' Import-type filter exposed to the host; it feeds the first part of GetWhereClause.
    ''' </summary>
    Property List_Filter_ID_Importtyp() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes
        Get
            Return _List_Filter_ID_Importtyp
        End Get
        Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes)
            ' Assigning the current value returns before Reset, so setting the same type
            ' repeatedly causes no extra work; any other value is stored and Reset is called.
            If value = _List_Filter_ID_Importtyp Then Exit Property

            _List_Filter_ID_Importtyp = value

            Reset()
        End Set
    End Property

    ''' <summary>
    ''' Year filter exposed to the host; GetWhereClause turns it into a DBMS-specific year
    ''' expression.
    ''' </summary>
    Property List_Filter_Jahr() As Integer
        Get
            Return _List_Filter_Jahr
        End Get
        Set(ByVal value As Integer)
            ' As with the type filter, Reset is called only when the year actually changes.
            If value = _List_Filter_Jahr Then Exit Property

            _List_Filter_Jahr = value

            Reset()
        End Set
    End Property

    Private ReadOnly Property Functions As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseFunctions
        Get
            ' Created on first use with the _App current at that moment. The Application setter
            ' clears it.
            If _Func Is Nothing Then
                _Func = New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseFunctions(_App)
            End If
            Return _Func
        End Get
    End Property

    ''' <summary>
    ''' Row limit exposed to the host; it is passed to the list in FillGrid.
    ''' </summary>
    Property MaxItems() As Integer
        Get
            Return _MaxItems
        End Get
        Set(ByVal value As Integer)
            ' An unchanged limit returns early, and a new one triggers Reset.
            If value = _MaxItems Then Exit Property

            _MaxItems = value

            Reset()
        End Set
    End Property

    ''' <summary>
    ''' Caller-supplied SQL fragment without the WHERE keyword; GetWhereClause places it in
    ''' parentheses.
    ''' </summary>
    Property WhereClause() As String
        Get
            Return _WhereClause
        End Get
        Set(ByVal value As String)
            ' The comparison uses trimmed text and the trimmed form is stored, so setting '  a=1 '
            ' and then 'a=1' counts as no change and does not call Reset. The value must not be
            ' Nothing, because Trim is called on it.
            If value.Trim = _WhereClause.Trim Then Exit Property

            _WhereClause = value.Trim

            Reset()
        End Set
    End Property

    ''' <summary>
    ''' The filter bar's visibility also acts as a switch: GetWhereClause and FillGrid consult the
    ''' filter bar only while it is shown.
    ''' </summary>
    Property IsShowSimpleFilterBar() As Boolean
        Get
            Return SimpleFilterBar.Visible
        End Get
        Set(ByVal value As Boolean)
            SimpleFilterBar.Visible = value
        End Set
    End Property

    Private ReadOnly Property ImporteList() As NORNERIO.MultiBaseCS.BaseClasses.clsImporteList
        Get
            ' FillGrid relies on this getter running before it reads _ImporteList directly.
            If _ImporteList Is Nothing Then
                _ImporteList = New NORNERIO.MultiBaseCS.BaseClasses.clsImporteList(_App)
            End If

            Return _ImporteList
        End Get
    End Property

    ''' <summary>
    ''' Entry point for the host; assigning an application is what first configures the control.
    ''' </summary>
    Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' Nothing is ignored, so the application set earlier stays in place together with its
            ' cached objects.
            If value Is Nothing Then Exit Property

            _App = value
            ' The cached list and helper were built with the old application, so they are dropped
            ' and rebuilt on next use; clearing _IsInit makes InitControl repeat its setup for the
            ' new application.
            _ImporteList = Nothing
            _Func = Nothing
            _IsInit = False

            InitControl()
        End Set
    End Property

    ''' <summary>
    ''' Counts the records in the grid's top-level table, which is what is currently bound, limited
    ''' by MaxItems and the filters.
    ''' </summary>
    ReadOnly Property NumRows() As Integer
        Get
            Return GridGroupingControl.Table.Records.Count
        End Get
    End Property
    ''' <summary>
    ''' Counts every column the grid knows about, including those hidden through ExcludeColumns in
    ''' InitControl.
    ''' </summary>
    ReadOnly Property NumColumns() As Integer
        Get
            Return GridGroupingControl.AllColumns.Count
        End Get
    End Property

    ''' <summary>
    ''' Number of selected records; most single-record menu actions return unless this is exactly
    ''' one.
    ''' </summary>
    ReadOnly Property NumSelected() As Integer
        Get
            Return GridGroupingControl.Table.SelectedRecords.Count
        End Get
    End Property
#End Region

#Region "Public functions"
    ''' <summary>
    ''' Runs the setup for the grid, the filter bar and the context menu. It does nothing until
    ''' Application has been set, and after a successful run _IsInit turns a second call into a
    ''' no-op.
    ''' </summary>
    Sub InitControl()
        If _App Is Nothing Then Exit Sub
        If _IsInit Then Exit Sub

        Dim GridLocalizer As New NORNERIO.Standard.Controls.Localizer()
        ' LocalizationProvider.Provider and FieldDescriptorCollection.AllowAddRangeChangedWarning
        ' are static Syncfusion settings, so these two lines affect every Syncfusion grid in the
        ' process, not just this one.
        Syncfusion.Windows.Forms.LocalizationProvider.Provider = GridLocalizer
        FieldDescriptorCollection.AllowAddRangeChangedWarning = False

        With GridGroupingControl
            ' The application title and the registry name come first; the header-menu options
            ' below let the user hide and choose columns.
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName

            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            ' The grid is read-only with multi-select on; the delete and search actions handle
            ' several selected records, while the single-record actions check the count
            ' themselves.
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor

            ' Row size and font come from the user's view options, and the row colours from the
            ' system settings of the current application.
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .MultiSelect = True
            ' Key and ID columns are hidden from the user, yet Menu_Clicked and
            ' _ContextMenu_Opening still ask the selection for GUID_Import and ID_Importtyp
            ' values.
            .ExcludeColumns.Add("GUID_Import")
            .ExcludeColumns.Add("GUID_User")
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("ID_Importtyp")
            .ExcludeColumns.Add("ID_Vorgang")
            ' Captions map database field names to German headings. The filter bar below repeats
            ' most of these names in its own list, so a renamed field has to be changed in both
            ' places.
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

        'Simple FilterBar
        With SimpleFilterBar
            ' NumericFields is cleared before the exclusions are added. Importtyp and
            ' Beobachtungen are excluded only from the filter bar, not from the grid.
            .NumericFields.Clear()
            .ExcludeColumns.Add("Importtyp")
            .ExcludeColumns.Add("Beobachtungen")
            .ExcludeColumns.Add("GUID_Import")
            .ExcludeColumns.Add("GUID_User")
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("ID_Importtyp")
            .ExcludeColumns.Add("ID_Vorgang")
            ' Field captions for the filter bar; unlike the grid list, this one has no entry for
            ' Anzahl_Aufnahmen.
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

            .FieldCaptions.Add("DateImport", "Importdatum")
            .FieldCaptions.Add("DateFile", "Dateidatum")
            .FieldCaptions.Add("Flag_Commit", "Import abgeschlossen")
        End With
        SimpleFilterBar.HeaderIcon = _App.NetObjects.RessourcenFiles.GetImage(CType(7060, NORNERIO.Standard.RessourcenFiles.eIcons16))

        ' The menu is built last because its items depend on the edition and the user rights read
        ' from _App. _IsInit is set only after everything above succeeds, so an exception leaves
        ' the control uninitialised and the next call tries again.
        ContextMenu_Init()

        _IsInit = True
    End Sub

    ''' <summary>
    ''' Builds a new menu strip and attaches it to the grid. The base items exist in every edition.
    ''' The ring check and the flag-reset submenu are created only in the AddIn edition, and the
    ''' list, stock and mail items are created only when AllowEditBirdBaseOrte is also true.
    ''' _ContextMenu_Opening looks these items up by name, so its edition and rights checks must
    ''' match the ones here.
    ''' </summary>
    Private Sub ContextMenu_Init()
        _ContextMenu = New ContextMenuStrip

        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        With _App.NetObjects.Controls
            ' Each item passes its eMenu name and its eMenu value and sends clicks to
            ' Menu_Clicked, which dispatches on the item's Tag.
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_CopyValue.ToString, "Kopieren", eMenu.cCMenu_CopyValue, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PasteBox_Icon), "Kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_CopyKeyValues.ToString, "Schlüsselwerte kopieren", eMenu.cCMenu_CopyKeyValues, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PasteBox_Icon), "Schlüsselwerte kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            ' This separator is named after an eMenu member, but the Opening handler never looks
            ' it up.
            .AddToolStripSeparator(_ContextMenu, eMenu.cCMenu_CopyCopySeperator.ToString, eMenu.cCMenu_CopyCopySeperator)

            ' The count item has no selection guard of its own in the Opening handler;
            ' SelectedImport_CountBeobachtungen returns unless exactly one record is selected.
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_Anzahl.ToString, "Anzahl Beobachtungen", eMenu.cCMenu_Anzahl, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.insert_ImageIcon), "Anzahl Beobachtungen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_Filter.ToString, "Beobachtungen anzeigen", eMenu.cCMenu_Filter, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.GroupingTab_Icon), "Beobachtungen anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_FilterRingnummern.ToString, "Beobachtungen anzeigen (alle Ringnummern)", eMenu.cCMenu_FilterRingnummern, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.GroupingTab_Icon), "Beobachtungen anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_SearchBeobachtungenWithKorrekturInformationen.ToString, "Beobachtungen anzeigen (mit Korrekturinformationen)", eMenu.cCMenu_SearchBeobachtungenWithKorrekturInformationen, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.GroupingTab_Icon), "Zeigt alle Beobachtungen mit Korrekturinformationen aus diesem Import an.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_SearchBeobachtungenWithKorrekturElemente.ToString, "Beobachtungen anzeigen (mit Korrekturinformationen)", eMenu.cCMenu_SearchBeobachtungenWithKorrekturElemente, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.GroupingTab_Icon), "Zeigt alle Beobachtungen mit Korrekturinformationen aus diesem Import an.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

            ' Separators added with an empty name and no value cannot be found by name later, so
            ' they stay visible at all times.
            .AddToolStripSeparator(_ContextMenu, "", Nothing)

            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_Filter_Files.ToString, "Bilder && Dokumente anzeigen", eMenu.cCMenu_Filter_Files, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.GroupingTab_Icon), "Bilder & Dokumente aus diesem Import anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_Filter_Files_Ext.ToString, "Bilder && Dokumente anzeigen (erweitert)", eMenu.cCMenu_Filter_Files_Ext, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.GroupingTab_Icon), "Bilder & Dokumente zu Elementen (Beobachtungen, Orte) aus diesem Import anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

            .AddToolStripSeparator(_ContextMenu, "", Nothing)

            ' Delete is the last item shared by all editions; the Opening handler switches its
            ' caption between singular and plural.
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_Delete.ToString, "Import löschen", eMenu.cCMenu_Delete, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.erase_MenuIcon), "Import löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)


            ' AddIn-only section; the separator is named so that _ContextMenu_Opening can show or
            ' hide it.
            If _App.Version.AppEdition = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppEdition.AddIn Then
                .AddToolStripSeparator(_ContextMenu, eMenu.cCMenu_OpenSeperator.ToString, Nothing)

                ' The ring check is created for every AddIn user, regardless of
                ' AllowEditBirdBaseOrte.
                .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_CheckRingverwendung.ToString, "Ringverwendung prüfen", eMenu.cCMenu_CheckRingverwendung, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Check_Icon), "Ringverwendung prüfen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                ' These items exist only when AllowEditBirdBaseOrte is true, and the Opening
                ' handler checks the same right before it touches them.
                If _App.UserRights.AllowEditBirdBaseOrte = True Then
                    .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_OpenKontrollliste.ToString, "Kontrollliste öffnen", eMenu.cCMenu_OpenKontrollliste, Nothing, "Kontrollliste öffnen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_OpenRingbestand.ToString, "Ringbestand öffnen", eMenu.cCMenu_OpenRingbestand, Nothing, "Ringbestand öffnen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                    .AddToolStripSeparator(_ContextMenu, eMenu.cCMenu_CreateSeperator.ToString, Nothing)

                    ' The create items rebuild a document from current data, while the open items
                    ' above only open a PDF already recorded in tblBriefe.
                    .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_CreateKontrollliste.ToString, "Aktuelle Kontrollliste erstellen", eMenu.cCMenu_CreateKontrollliste, Nothing, "Aktuelle Kontrollliste erstellen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_CreateRingbestand.ToString, "Aktuellen Ringbestand erstellen", eMenu.cCMenu_CreateRingbestand, Nothing, "Aktuellen Ringbestand erstellen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                    ' The mail items share CreateEMail and differ only in whether the Ringbestand
                    ' PDF is attached.
                    .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_CreateMailOhneRingbestand.ToString, "E-Mail mit aktueller Kontrollliste erzeugen", eMenu.cCMenu_CreateMailOhneRingbestand, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Mail_Icon), "E-Mail mit aktueller Kontrollliste erzeugen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
                    .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_CreateMailMitRingbestand.ToString, "E-Mail mit aktueller Kontrollliste und Ringbestand erzeugen", eMenu.cCMenu_CreateMailMitRingbestand, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Mail_Icon), "E-Mail mit aktueller Kontrollliste und Ringbestand erzeugen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

                    .AddToolStripSeparator(_ContextMenu, "", Nothing)
                End If

                ' The parent item gets no click handler, so clicking it only opens the submenu.
                ' Its children are added to mi, not to _ContextMenu, so they are not found in
                ' _ContextMenu.Items under their own names.
                Dim mi As ToolStripMenuItem = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_EditFlagDataValid.ToString, "Berechnungsstatus zurücksetzen", eMenu.cCMenu_EditFlagDataValid, Nothing, "Berechnungsstatus zurücksetzen", ToolStripItemDisplayStyle.Text, Nothing, Keys.None)

                ' Each reset child routes to Menu_Clicked like the top-level items, and each one
                ' requires exactly one selected import.
                _App.NetObjects.Controls.AddToolStripMenuItem(mi, eMenu.cCMenu_EditFlagDataValid_All.ToString, "Alles zurücksetzen", eMenu.cCMenu_EditFlagDataValid_All, Nothing, "Alle Berechnungselemente zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                _App.NetObjects.Controls.AddToolStripSeparator(mi, eMenu.cCMenu_EditFlagDataValid_All_Seperator.ToString, Nothing)

                _App.NetObjects.Controls.AddToolStripMenuItem(mi, eMenu.cCMenu_EditFlagDataValid_DataValid.ToString, "Flugstreckenberechnung zurücksetzen", eMenu.cCMenu_EditFlagDataValid_DataValid, Nothing, "Flugstreckenberechnung zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                _App.NetObjects.Controls.AddToolStripMenuItem(mi, eMenu.cCMenu_EditFlagDataValid_DruckstatusValid.ToString, "Druckstatus zurücksetzen", eMenu.cCMenu_EditFlagDataValid_DruckstatusValid, Nothing, "Druckstatus zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                _App.NetObjects.Controls.AddToolStripMenuItem(mi, eMenu.cCMenu_EditFlagDataValid_KorrekturDataValid.ToString, "Fehlerprüfung zurücksetzen", eMenu.cCMenu_EditFlagDataValid_KorrekturDataValid, Nothing, "Fehlerprüfung zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

                _App.NetObjects.Controls.AddToolStripSeparator(mi, eMenu.cCMenu_EditFlagDataValid_DoWork_Seperator.ToString, Nothing)
                ' The maintenance run is placed after its own separator, apart from the flag
                ' resets; it is handled by EditFlagDataValid_DoWork.
                _App.NetObjects.Controls.AddToolStripMenuItem(mi, eMenu.cCMenu_EditFlagDataValid_DoWork.ToString, "Datenpflege durchführen", eMenu.cCMenu_EditFlagDataValid_DoWork, Nothing, "Datenpflege für die ausgewählten Datensätze durchführen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            End If
        End With

        ' Assigning the strip to the grid is what shows it on right-click; a strip assigned by an
        ' earlier call is replaced.
        GridGroupingControl.ContextMenuStrip = _ContextMenu
    End Sub

    ''' <summary>
    ''' With OnlyVisibleRows, the rows from TopRowIndex to TopRowIndex plus the visible row count
    ''' are measured; for example, with TopRowIndex 10 and 25 visible rows, rows 10 to 35 are
    ''' measured. Otherwise the whole table is measured. MaxColumnWidth is passed through in both
    ''' cases.
    ''' </summary>
    Sub SetColumnWidthsResizeToFit(ByVal MaxColumnWidth As Integer, ByVal OnlyVisibleRows As Boolean)
        If OnlyVisibleRows Then
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, GridGroupingControl.TableControl.TopRowIndex, GridGroupingControl.TableControl.TopRowIndex + GridGroupingControl.TableControl.ViewLayout.VisibleRows)
        Else
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
        End If
    End Sub

    ''' <summary>
    ''' Exposes the grid's internal column selector so the host can open it from its own UI.
    ''' </summary>
    Sub ShowColumnSelector()
        GridGroupingControl.ShowColumnSelectorIntern()
    End Sub

    ''' <summary>
    ''' Dispatches on the clicked item's Tag. Senders that are not menu items, and tags that are not
    ''' numeric, are ignored. There are two selection rules. Search actions accept any non-empty
    ''' selection and pass a list of GUID_Import values. Document, flag and ring actions require
    ''' exactly one selected record and pass that single GUID. These guards apply even though the
    ''' Opening handler also disables some items.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim Tag As Object = Nothing
        Dim ob As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        If ob IsNot Nothing Then Tag = ob.Tag
        ' IsNumber protects the CInt below from tags that cannot be converted.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Tag) Then Exit Sub

        Dim GUIDs_Import As List(Of String)
        Dim GUID_Import As String

        Select Case CInt(Tag)
            Case eMenu.cCMenu_CopyValue
                ' Empty text is tested first because Clipboard.SetText throws on an empty string.
                If GridGroupingControl.LastContextMenuValue.Length = 0 Then Exit Sub

                Clipboard.SetText(GridGroupingControl.LastContextMenuValue)
            Case eMenu.cCMenu_CopyKeyValues
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                ' NZ turns a Nothing result into an empty string before CStr; the text is the
                ' comma-separated list built by GetSelectedKeyValues.
                Clipboard.SetText(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GetSelectedKeyValues(), "")))
            Case eMenu.cCMenu_Filter
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                ' SelectedValuesList returns one GUID_Import per selected record, and the list
                ' goes to the host unchanged.
                GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
                RaiseEvent SearchBeobachtungen(GUIDs_Import)
            Case eMenu.cCMenu_FilterRingnummern
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
                RaiseEvent SearchBeobachtungenRingnummern(GUIDs_Import)
            ' The two file searches follow the same pattern as the observation searches; only the
            ' raised event differs.
            Case eMenu.cCMenu_Filter_Files
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
                RaiseEvent SearchFiles(GUIDs_Import)
            Case eMenu.cCMenu_Filter_Files_Ext
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
                RaiseEvent SearchFilesExtended(GUIDs_Import)
            Case eMenu.cCMenu_Delete
                SelectedImport_Delete()
            ' Delete and count check the selection themselves: delete handles one record and
            ' several records differently, and count requires exactly one.
            Case eMenu.cCMenu_Anzahl
                SelectedImport_CountBeobachtungen()
            Case eMenu.cCMenu_OpenKontrollliste
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                ' From here on, each action requires exactly one selected record, so
                ' SelectedValues with the '|' separator yields only that record's GUID_Import,
                ' with no separator in it.
                GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                OpenKontrollliste(GUID_Import)
            Case eMenu.cCMenu_OpenRingbestand
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                OpenRingbestand(GUID_Import)
            Case eMenu.cCMenu_CreateKontrollliste
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                CreateAndShowKontrollliste(GUID_Import)
            Case eMenu.cCMenu_CreateRingbestand
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                CreateAndShowRingbestand(GUID_Import)
            Case eMenu.cCMenu_CreateMailOhneRingbestand
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                ' The Boolean tells CreateEMail whether to add the Ringbestand PDF and to use the
                ' matching text-block type.
                CreateEMail(GUID_Import, False)
            Case eMenu.cCMenu_CreateMailMitRingbestand
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                CreateEMail(GUID_Import, True)
            Case eMenu.cCMenu_CheckRingverwendung
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                ' The ring check takes the import's GUID and collects the ring GUIDs itself.
                CheckRingVerwendung(GUID_Import)
            Case eMenu.cCMenu_EditFlagDataValid_All
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                ' Each of the four flag resets is a separate method differing only in the
                ' eEditDataField it saves.
                EditFlagDataValid_All(GUID_Import)
            Case eMenu.cCMenu_EditFlagDataValid_DruckstatusValid
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                EditFlagDataValid_Druckstatus(GUID_Import)
            Case eMenu.cCMenu_EditFlagDataValid_KorrekturDataValid
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                EditFlagDataValid_Korrektur(GUID_Import)
            Case eMenu.cCMenu_EditFlagDataValid_DataValid
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                EditFlagDataValid_Data(GUID_Import)
            Case eMenu.cCMenu_EditFlagDataValid_DoWork
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

                GUID_Import = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
                ' The maintenance run works through every data row of the single selected import.
                EditFlagDataValid_DoWork(GUID_Import)

            ' The two correction searches mirror each other; the Opening handler shows only the
            ' Informationen item in the AddIn edition and only the Elemente item otherwise.
            Case eMenu.cCMenu_SearchBeobachtungenWithKorrekturInformationen
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
                RaiseEvent SearchBeobachtungenWithKorrekturInformationen(GUIDs_Import)
            Case eMenu.cCMenu_SearchBeobachtungenWithKorrekturElemente
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
                RaiseEvent SearchBeobachtungenWithKorrekturElemente(GUIDs_Import)
        End Select
    End Sub

    ''' <summary>
    ''' Formats each selected GUID_Import for the current OLE DB connection and joins the results
    ''' with commas. For example, two selected rows A and B give the formatted A, a comma, then the
    ''' formatted B. An empty selection returns an empty string.
    ''' </summary>
    Private Function GetSelectedKeyValues() As String
        Dim GUIDs_Import As List(Of String)
        Dim Value As String
        Dim Result As New System.Text.StringBuilder

        GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")

        For Each GUID_Import As String In GUIDs_Import
            Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Import, _App.Database.OLEDBConnection, ",", True)

            ' Because the accumulated text is tested rather than a counter, a first value that
            ' formats to blank is followed by the next value without a leading comma.
            If Result.ToString.Trim = "" Then
                Result.Append(Value)
            Else
                Result.Append("," & Value)
            End If
        Next
        Return Result.ToString
    End Function

    ''' <summary>
    ''' Deletes the selected imports after a permission check and a confirmation. Users in the
    ''' Betrachter group are refused outright. Users in the Beobachter group may delete only imports
    ''' whose GUID_User equals their own, and other groups may delete any import. A single selected
    ''' record is deleted directly with message boxes; several records get a progress window with a
    ''' log line per import and a summary dialog. With no selection nothing happens.
    ''' </summary>
    Sub SelectedImport_Delete()
        'Datensatz wird gelöscht
        If _App.User.UserGroup = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eUserGroup.Betrachter Then
            MessageBox.Show("Sie besitzen keine Berechtigung Importe zu löschen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The single-record branch stops on the first refusal, whereas the multi-record branch
        ' below counts refusals and continues.
        If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
            Dim GUID_Import As String = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
            ' The import is loaded before the ownership check because the owner's GUID_User is
            ' read from the import record itself.
            Dim Import As New NORNERIO.MultiBaseCS.BaseClasses.clsImport(_App, GUID_Import)

            ' Only Beobachter has an ownership rule; the Betrachter group has already been refused
            ' above.
            Select Case _App.User.UserGroup
                Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eUserGroup.Beobachter
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Import.GUID_User, _App.User.GUID_User) Then
                        MessageBox.Show("Sie besitzen keine Berechtigung diesen Import zu löschen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
            End Select

            'Datensätze löschen...
            If Not MessageBox.Show("Möchten Sie den ausgewählten Import und die enthaltenen Beobachtungen wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then Exit Sub
            ' Delete receives Nothing here because no progress window exists; the multi-record
            ' branch passes its frmProgress instead. The list is reloaded before the success
            ' message, so the deleted row is already gone when the user reads it.
            If Not Import.Delete(Nothing) Then
                MessageBox.Show("Der ausgewählte Import konnte nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                RefreshData(True)
                MessageBox.Show("Der Import wurde erfolgreich gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        ElseIf GridGroupingControl.Table.SelectedRecords.Count > 1 Then
            Dim Message As New System.Text.StringBuilder
            Dim Counter_Deleted As Integer = 0
            Dim Counter_DeletedFail As Integer = 0
            Dim Counter_DeletedSync As Integer = 0
            Dim Counter_NotDeleted As Integer = 0
            ' Height passed to the summary task dialog; it is raised to 300 when the sync line is
            ' included.
            Dim MessageHeigth As Integer = 220
            Dim GUIDs_Import As List(Of String)

            'Datensätze löschen...
            GUIDs_Import = GridGroupingControl.SelectedValuesList("GUID_Import")
            ' SelectedValuesList is checked for Nothing before the confirmation is asked.
            If GUIDs_Import Is Nothing Then Exit Sub

            If Not MessageBox.Show("Möchten Sie die ausgewählten Importe und die enthaltenen Beobachtungen wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then Exit Sub

            Dim GUID_Import As String
            Dim Import As NORNERIO.MultiBaseCS.BaseClasses.clsImport

            'Max...
            Dim Max As Integer = GUIDs_Import.Count

            'Fortschritt anzeigen...
            Dim frm As NORNERIO.Standard.Components.Forms.frmProgress = New NORNERIO.Standard.Components.Forms.frmProgress(True)

            Try
                With frm
                    'Progress
                    .IsWithMaster = True
                    .IsWithLogs = True

                    .Title = _App.Version.AppTitle
                    ' Cancel is switched off, so once confirmed the loop runs over every selected
                    ' import.
                    .AllowCancel = False

                    .Height = 450
                    .Width = 700

                    .InfoText = "Zu löschende Daten werden ermittelt... Bitte warten..."
                    .MinValue = 0
                    .MaxValue = 100
                    .MinValueMaster = 0
                    ' The master bar counts imports from 0 to the number selected, and the detail
                    ' bar is set to 0..100 while frm itself is passed to each Import.Delete call.
                    .MaxValueMaster = Max
                    .Value = 0
                    .Increment = 1
                    .IncrementMaster = 1
                    .IsShowMarquee = False

                    ' Shown with the main window as owner before the loop starts, so the log fills
                    ' while the imports are processed.
                    .Show(_App.System.MainWindow)
                End With

                ' Each import is loaded fresh inside the loop, so its Aktenzeichen and FileName
                ' are available for the log line whatever the outcome.
                For Each GUID_Import In GUIDs_Import
                    Import = New NORNERIO.MultiBaseCS.BaseClasses.clsImport(_App, GUID_Import)

                    ' The same ownership rule as the single-record branch, except that a refused
                    ' import is counted, logged as a warning and skipped instead of ending the
                    ' run.
                    Select Case _App.User.UserGroup
                        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eUserGroup.Beobachter
                            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Import.GUID_User, _App.User.GUID_User) Then
                                Counter_NotDeleted += 1

                                ' A log line has the form 'Aktenzeichen / FileName: text', with
                                ' parts dropped when empty. An empty Aktenzeichen with FileName
                                ' 'a.csv' gives 'a.csv: ' followed by the text, and when both are
                                ' empty only the text remains.
                                Message.Clear()
                                Message.Append(Import.Aktenzeichen)
                                If Message.Length > 0 Then Message.Append(" / ")
                                Message.Append(Import.FileName)
                                If Message.Length > 0 Then Message.Append(": ")
                                Message.Append("Sie besitzen keine Berechtigung diesen Import zu löschen.")
                                frm.AddLogText(Message.ToString, NORNERIO.Standard.Components.Forms.frmProgress.LogType.Warning)

                                frm.PerformStepMaster()
                                Continue For
                            End If
                    End Select

                    'Datensatz löschen, wenn Berechtigung vorhanden...
                    Dim Result As Boolean = Import.Delete(frm)

                    ' A True result counts as deleted and is logged as information; False is
                    ' counted as a failure and logged as critical.
                    If Result Then
                        Counter_Deleted += 1

                        Message.Clear()
                        Message.Append(Import.Aktenzeichen)
                        If Message.Length > 0 Then Message.Append(" / ")
                        Message.Append(Import.FileName)
                        If Message.Length > 0 Then Message.Append(": ")
                        Message.Append("Erfolgreich gelöscht.")
                        frm.AddLogText(Message.ToString, NORNERIO.Standard.Components.Forms.frmProgress.LogType.Information)
                    Else
                        Counter_DeletedFail += 1

                        Message.Clear()
                        Message.Append(Import.Aktenzeichen)
                        If Message.Length > 0 Then Message.Append(" / ")
                        Message.Append(Import.FileName)
                        If Message.Length > 0 Then Message.Append(": ")
                        Message.Append("Löschen fehlgeschlagen.")
                        frm.AddLogText(Message.ToString, NORNERIO.Standard.Components.Forms.frmProgress.LogType.Critical)
                    End If

                    ' Advanced once per processed import, whether deleted, refused or failed; with
                    ' three selected imports the master bar ends at 3, equal to MaxValueMaster.
                    frm.PerformStepMaster()
                Next

                ' Both bars are set to their maximum so the window shows completion before the
                ' summary dialog appears.
                With frm
                    .InfoText = "Der Löschvorgang wurde beendet..."
                    .Value = .MaxValue
                    .ValueMaster = .MaxValueMaster
                End With

                frm.InfoText = "Löschen der Importe beendet"

                ' Summary lines depend on the counters. Zero deletions produce the 'kein Import'
                ' line, one or more produce a singular or plural line, and each failure category
                ' adds a line only when its counter is nonzero. For example, 2 deleted and 1
                ' refused give two lines.
                Message.Clear()
                If Counter_Deleted = 0 Then Message.AppendLine("Es konnte kein Import gelöscht werden.")
                If Counter_Deleted = 1 Then Message.AppendLine("Es wurde ein Import erfolgreich gelöscht.")
                If Counter_Deleted > 1 Then Message.AppendLine("Es wurden " & Counter_Deleted & " Importe erfolgreich gelöscht.")

                If Counter_NotDeleted = 1 Then Message.AppendLine("Ein Import konnte nicht gelöscht werden, da Sie dafür keine Berechtigung besitzen.")
                If Counter_NotDeleted > 1 Then Message.AppendLine(Counter_NotDeleted & " Importe konnten nicht gelöscht werden, da Sie dafür keine Berechtigung besitzen.")
                If Counter_DeletedSync = 1 Then Message.AppendLine("Ein Import konnte nicht gelöscht werden, da die enthaltenen Beobachtungen bereits mit der MultiBaseCS Cloud synchronisiert sind.")
                If Counter_DeletedSync > 1 Then Message.AppendLine(Counter_DeletedSync & " Importe konnten nicht gelöscht werden, da die enthaltenen Beobachtungen bereits mit der MultiBaseCS Cloud synchronisiert sind.")
                If Counter_DeletedSync > 0 Then MessageHeigth = 300
                If Counter_DeletedFail = 1 Then Message.AppendLine("Ein Import konnte aufgrund eines Fehlers nicht gelöscht werden.")
                If Counter_DeletedFail > 1 Then Message.AppendLine(Counter_DeletedFail & " Importe konnten aufgrund von Fehlern nicht gelöscht werden.")

                ' The task dialog gets the composed lines as its content and MessageHeigth as its
                ' height.
                NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Das Löschen der Importe wurde beendet.", Microsoft.Samples.TaskDialogIcon.Information, Message.ToString, Microsoft.Samples.TaskDialogCommonButtons.Ok, "", MessageHeigth, "", Microsoft.Samples.TaskDialogIcon.Information)
                ' The list is reloaded only when something was deleted, so a run in which every
                ' import was refused leaves the grid as it is.
                If Counter_Deleted > 0 Then
                    RefreshData(True)
                End If
            Catch ex As Exception
                ' Any exception is rewrapped with a German message; the Finally block closes and
                ' disposes the progress window on every path, including this one.
                Throw New Exception("Das Löschen von Importen war nicht erfolgreich.", ex)
            Finally
                If frm IsNot Nothing Then
                    frm.CloseProgress()
                    frm.Dispose()
                End If
                frm = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Counts the tblDaten rows for the selected GUID_Import with DCount, using the open
    ''' transaction and timeout, and shows the number; it acts only when exactly one record is
    ''' selected.
    ''' </summary>
    Sub SelectedImport_CountBeobachtungen()
        If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

        Dim GUID_Import As String = GridGroupingControl.SelectedValues("GUID_Import", "|", False)
        Dim Result As Integer = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Import=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Import, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

        MessageBox.Show("Der ausgewählte Import enthält" & vbCrLf & vbCrLf & Result.ToString("") & vbCrLf & vbCrLf & "Beobachtungen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Unbinds the grid before disposing the list's DataSet, so the grid no longer refers to
    ''' disposed tables. It then drops the list, so a later access to ImporteList builds a new one,
    ''' and asks the garbage collector to run. The null-conditional calls make it a no-op for a list
    ''' that was never created.
    ''' </summary>
    Public Overloads Sub Dispose()
        GridGroupingControl.DataSource = Nothing
        _ImporteList?.Dataset?.Dispose()
        _ImporteList = Nothing
        GC.Collect()
    End Sub
#End Region

#Region "Display Data"
    ''' <summary>
    ''' Builds the condition text, without the WHERE keyword, from up to four parts, each joined
    ''' with ' AND ' when something came before. The parts are the type filter, the year filter in
    ''' the database's own syntax, the caller's WhereClause in parentheses and, when the filter bar
    ''' is visible and has text, its WhereClause in parentheses. For example, type 3 plus
    ''' WhereClause FileName LIKE 'a%' gives ID_Importtyp=3, two spaces, then AND (FileName LIKE
    ''' 'a%'). With every filter at zero or empty the result is an empty string.
    ''' </summary>
    Private Function GetWhereClause() As String
        Dim Result As New System.Text.StringBuilder

        If List_Filter_ID_Importtyp > 0 Then
            If Result.Length > 0 Then Result.Append(" AND ")

            ' VB string concatenation renders the enum as its number, so type 3 becomes
            ' ID_Importtyp=3 followed by a space.
            Result.Append("ID_Importtyp=" & List_Filter_ID_Importtyp & " ")
        End If

        If List_Filter_Jahr > 0 Then
            If Result.Length > 0 Then Result.Append(" AND ")

            ' Year extraction depends on the database: Oracle converts DATEIMPORT to a 'YYYY'
            ' string and then to a number, PostgreSQL uses date_part, and every other DBMS gets
            ' YEAR(). A further DBMS needs its own case here if YEAR() is not available there.
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    Result.Append("TO_NUMBER(TO_CHAR(DATEIMPORT,'YYYY'))=" & List_Filter_Jahr & " ")
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    Result.Append("date_part('year', DateImport)=" & List_Filter_Jahr & " ")
                Case Else
                    Result.Append("YEAR(DateImport)=" & List_Filter_Jahr & " ")
            End Select
        End If

        ' The caller's clause is inserted as text inside parentheses, so its own OR terms cannot
        ' spill into the other conditions.
        If WhereClause.Trim <> "" Then
            If Result.Length > 0 Then Result.Append(" AND ")

            Result.Append("(" & WhereClause & ")")
        End If

        If IsShowSimpleFilterBar Then
            ' FilterText decides whether the bar contributes, but the bar's WhereClause is what
            ' gets appended.
            If SimpleFilterBar.FilterText.Trim <> "" Then
                If Result.Length > 0 Then Result.Append(" AND ")

                Result.Append("(" & SimpleFilterBar.WhereClause.Trim & ")")
            End If
        End If

        Return Result.ToString
    End Function

    ''' <summary>
    ''' Calls Reset on the import list without calling FillGrid, so the grid keeps showing the old
    ''' rows until RefreshData runs.
    ''' </summary>
    Sub ReloadData()
        ImporteList.Reset()
    End Sub

    ''' <summary>
    ''' Deletion and the grid's RefreshGrid event call this with True, which resets the list first;
    ''' without the argument it only refills the grid.
    ''' </summary>
    Sub RefreshData(Optional ByVal ReloadData As Boolean = False)
        If ReloadData Then
            ImporteList.Reset()
        End If
        FillGrid()
    End Sub

    ''' <summary>
    ''' Passes MaxItems and the composed condition to the list and then reads its Dataset. When a
    ''' Dataset exists, its first table feeds the filter bar, if visible, and the grid. The wait
    ''' cursor is shown meanwhile and reset in Finally, and RefreshStatusBar is raised even when the
    ''' Dataset is Nothing.
    ''' </summary>
    Private Sub FillGrid()
        Try
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            With Me.ImporteList
                ' Both values are assigned before the Dataset is read below.
                .MaxItems = _MaxItems
                .WhereClause = GetWhereClause()
            End With
            ' ReturnBindingSource is set to False before SetDataTable.
            ' SimpleFilterBar_FilterChanged calls FillGrid only while it is False, so edits in the
            ' filter bar lead to another FillGrid round.
            SimpleFilterBar.ReturnBindingSource = False
            With Me.GridGroupingControl
                ' Row colouring and grid lines follow the application settings on every fill, so
                ' option changes take effect on the next refresh.
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            End With
            ' The field is read directly; this works because the ImporteList getter in the With
            ' block above has already created the list.
            If _ImporteList.Dataset IsNot Nothing Then
                ' The filter bar gets the same first table as the grid, and focus moves to its
                ' text box after each fill.
                If IsShowSimpleFilterBar Then
                    SimpleFilterBar.SetDataTable(ImporteList.Dataset.Tables(0), True)
                    SimpleFilterBar.SetFocusToFilterText()
                End If

                With Me.GridGroupingControl
                    ' BeginUpdate runs only when there is data, but EndUpdate(True) and Refresh
                    ' run in Finally on every path.
                    .BeginUpdate()
                    .SetDataSource(ImporteList.Dataset.Tables(0), False, True)
                End With
            End If

            RaiseEvent RefreshStatusBar()
        Catch ex As Exception
            ' Exceptions are wrapped with a German message after the cursor has been reset in
            ' Finally.
            Throw New Exception("Die Liste der Importe konnte nicht gefüllt werden.", ex)
        Finally
            With Me.GridGroupingControl
                .EndUpdate(True)
                .Refresh()
            End With
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs for every cell the grid paints. It changes only record field cells, plain or alternate,
    ''' that have a column and a parent record. DateFile and DateImport get the format dd/MM/yyyy
    ''' HH:mm, in which '/' is replaced by the current culture's date separator, while other columns
    ''' keep their own format. Wrapping is switched off and Handled is set.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(ByVal sender As Object, ByVal e As GridTableCellStyleInfoEventArgs) _
        Handles GridGroupingControl.QueryCellStyleInfo
        Dim Rec As GridRecord
        ' The text colour and the format are captured first and written back, so only the two date
        ' columns actually change their format.
        Dim ColTextColor As System.Drawing.Color = e.Style.TextColor
        Dim strFormat As String = e.Style.Format

        If e.TableCellIdentity.Column Is Nothing Then Exit Sub
        ' Header, caption and summary cells leave here untouched.
        If Not e.TableCellIdentity.TableCellType = GridTableCellType.AlternateRecordFieldCell And Not e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell Then Exit Sub

        Rec = e.TableCellIdentity.DisplayElement.ParentRecord

        If Rec Is Nothing Then Exit Sub

        Select Case e.TableCellIdentity.Column.Name
            Case "DateFile" : strFormat = "dd/MM/yyyy HH:mm"
            Case "DateImport" : strFormat = "dd/MM/yyyy HH:mm"
        End Select

        e.Style.TextColor = ColTextColor
        e.Style.WrapText = False
        e.Style.Format = strFormat
        ' Handled marks the style as final for this cell.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Recomputes the enabled state and visibility of the items each time the menu opens. Copy
    ''' value and the ring-number filter need exactly one record, while copy keys, the searches, the
    ''' file items and delete need at least one. Items are looked up by their eMenu name in the
    ''' top-level collection, so every name used here must have been created by ContextMenu_Init for
    ''' the current edition and rights.
    ''' </summary>
    Private Sub _ContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        _ContextMenu.Items.Item(eMenu.cCMenu_CopyValue.ToString()).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu.Items.Item(eMenu.cCMenu_CopyKeyValues.ToString()).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items.Item(eMenu.cCMenu_Filter.ToString()).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items.Item(eMenu.cCMenu_FilterRingnummern.ToString()).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu.Items.Item(eMenu.cCMenu_Filter_Files.ToString()).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items.Item(eMenu.cCMenu_Filter_Files_Ext.ToString()).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items.Item(eMenu.cCMenu_Delete.ToString()).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        ' The caption switches to the plural when no record or several records are selected.
        If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
            _ContextMenu.Items.Item(eMenu.cCMenu_Delete.ToString()).Text = "Import löschen"
        Else
            _ContextMenu.Items.Item(eMenu.cCMenu_Delete.ToString()).Text = "Importe löschen"
        End If

        ' The ring-number filter exists in every edition but is shown only in the AddIn edition.
        _ContextMenu.Items.Item(eMenu.cCMenu_FilterRingnummern.ToString()).Visible = _App.Version.AppEdition = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppEdition.AddIn

        ' In the AddIn edition the Informationen variant of the correction search replaces the
        ' Elemente variant.
        If _App.Version.AppEdition = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppEdition.AddIn Then
            _ContextMenu.Items.Item(eMenu.cCMenu_SearchBeobachtungenWithKorrekturElemente.ToString()).Visible = False
            _ContextMenu.Items.Item(eMenu.cCMenu_SearchBeobachtungenWithKorrekturInformationen.ToString()).Visible = True

            ' OpenSeperator exists only in the AddIn edition, which is why it is touched only
            ' inside this branch.
            _ContextMenu.Items.Item(eMenu.cCMenu_OpenSeperator.ToString()).Visible = True

            ' With this right, all list, stock and mail items are first hidden and then shown
            ' again according to the selected row's ID_Importtyp; with no row or several rows
            ' selected they stay hidden.
            If _App.UserRights.AllowEditBirdBaseOrte = True Then
                _ContextMenu.Items.Item(eMenu.cCMenu_OpenRingbestand.ToString()).Visible = False
                _ContextMenu.Items.Item(eMenu.cCMenu_OpenKontrollliste.ToString()).Visible = False
                _ContextMenu.Items.Item(eMenu.cCMenu_CreateSeperator.ToString()).Visible = False
                _ContextMenu.Items.Item(eMenu.cCMenu_CreateRingbestand.ToString()).Visible = False
                _ContextMenu.Items.Item(eMenu.cCMenu_CreateKontrollliste.ToString()).Visible = False
                _ContextMenu.Items.Item(eMenu.cCMenu_CreateMailMitRingbestand.ToString()).Visible = False
                _ContextMenu.Items.Item(eMenu.cCMenu_CreateMailOhneRingbestand.ToString()).Visible = False

                If GridGroupingControl.Table.SelectedRecords.Count = 1 Then
                    ' ID_Importtyp is compared as text with the enum's integer turned into a
                    ' string, so the selected value must come back as the plain digits of the
                    ' number.
                    Dim ID_Importtyp As String = GridGroupingControl.SelectedValues("ID_Importtyp", "|", False).Trim
                    Select Case ID_Importtyp
                        ' Only the three list-output import types reveal items. The combined type
                        ' shows opening and creating for both the list and the stock plus both
                        ' mail items. The Kontrollliste type shows opening and creating the list,
                        ' and the Ringbestand type shows the same two list items. Any other type
                        ' leaves them hidden.
                        Case CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.MultiBaseCS_Kontrollliste_mit_Ringbestand_ausgeben).ToString
                            _ContextMenu.Items.Item(eMenu.cCMenu_OpenRingbestand.ToString()).Visible = True
                            _ContextMenu.Items.Item(eMenu.cCMenu_OpenKontrollliste.ToString()).Visible = True

                            _ContextMenu.Items.Item(eMenu.cCMenu_OpenSeperator.ToString()).Visible = True

                            _ContextMenu.Items.Item(eMenu.cCMenu_CreateSeperator.ToString()).Visible = True
                            _ContextMenu.Items.Item(eMenu.cCMenu_CreateRingbestand.ToString()).Visible = True
                            _ContextMenu.Items.Item(eMenu.cCMenu_CreateKontrollliste.ToString()).Visible = True
                            _ContextMenu.Items.Item(eMenu.cCMenu_CreateMailMitRingbestand.ToString()).Visible = True
                            _ContextMenu.Items.Item(eMenu.cCMenu_CreateMailOhneRingbestand.ToString()).Visible = True
                        Case CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.MultiBaseCS_Kontrollliste_ausgeben).ToString
                            _ContextMenu.Items.Item(eMenu.cCMenu_OpenKontrollliste.ToString()).Visible = True
                            _ContextMenu.Items.Item(eMenu.cCMenu_OpenSeperator.ToString()).Visible = True

                            _ContextMenu.Items.Item(eMenu.cCMenu_CreateSeperator.ToString()).Visible = True
                            _ContextMenu.Items.Item(eMenu.cCMenu_CreateKontrollliste.ToString()).Visible = True
                        Case CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.MultiBaseCS_Ringbestand_ausgeben).ToString
                            _ContextMenu.Items.Item(eMenu.cCMenu_OpenKontrollliste.ToString()).Visible = True
                            _ContextMenu.Items.Item(eMenu.cCMenu_OpenSeperator.ToString()).Visible = True

                            _ContextMenu.Items.Item(eMenu.cCMenu_CreateSeperator.ToString()).Visible = True
                            _ContextMenu.Items.Item(eMenu.cCMenu_CreateKontrollliste.ToString()).Visible = True
                    End Select
                End If
            End If
        Else
            ' Outside the AddIn edition only the Elemente correction search is shown.
            _ContextMenu.Items.Item(eMenu.cCMenu_SearchBeobachtungenWithKorrekturElemente.ToString()).Visible = True
            _ContextMenu.Items.Item(eMenu.cCMenu_SearchBeobachtungenWithKorrekturInformationen.ToString()).Visible = False

            If _App.Version.AppEdition = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppEdition.AddIn Then
                _ContextMenu.Items.Item(eMenu.cCMenu_OpenSeperator.ToString()).Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refills only when ReturnBindingSource is False, the state that FillGrid sets before it hands
    ''' the table to the filter bar.
    ''' </summary>
    Private Sub SimpleFilterBar_FilterChanged(ByVal FilterText As String, ByVal FilterField As String) _
        Handles SimpleFilterBar.FilterChanged
        If Not SimpleFilterBar.ReturnBindingSource Then
            FillGrid()
        End If
    End Sub

    ''' <summary>
    ''' A selection change only notifies the host; the menu state is recomputed separately when the
    ''' menu opens.
    ''' </summary>
    Private Sub GridGroupingControl_SelectedRecordsChanged() Handles GridGroupingControl.SelectionChanged
        RaiseEvent RefreshStatusBar()
    End Sub
#End Region

#Region "Kontrollliste, Ringbestand anzeigen"
    ''' <summary>
    ''' Finds the stored Kontrollliste letter for the import through Get_GUID_Brief, loads it as a
    ''' clsBrief and hands its FilePath to Process.Start. Two separate messages tell a missing
    ''' database entry apart from a missing file on disk.
    ''' </summary>
    Private Sub OpenKontrollliste(ByVal GUID_Import As String)
        Dim GUID_Brief As String

        GUID_Brief = Get_GUID_Brief(GUID_Import, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBrieftypen.Kontrollliste)
        ' An empty GUID from Get_GUID_Brief means no matching tblBriefe row exists.
        If GUID_Brief = "" Then
            MessageBox.Show("Es konnte keine Kontrollliste zu diesem Import in der Datenbank gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim Brief As New NORNERIO.MultiBaseCS.BaseClasses.clsBrief(_App, GUID_Brief)

        ' The database row can exist while its file has been moved or removed, so the path is
        ' checked before it is opened.
        If Not System.IO.File.Exists(Brief.FilePath) Then
            MessageBox.Show("Es konnte kein PDF-Dokument zu dieser Kontrollliste gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Process.Start(Brief.FilePath)
        End If
    End Sub

    ''' <summary>
    ''' The same flow as OpenKontrollliste, but for the Ringbestand2 letter type and with its own
    ''' messages.
    ''' </summary>
    Private Sub OpenRingbestand(ByVal GUID_Import As String)
        Dim GUID_Brief As String

        GUID_Brief = Get_GUID_Brief(GUID_Import, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBrieftypen.Ringbestand2)
        If GUID_Brief = "" Then
            MessageBox.Show("Es konnte keine Ringbestandsliste zu diesem Import in der Datenbank gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim Brief As New NORNERIO.MultiBaseCS.BaseClasses.clsBrief(_App, GUID_Brief)

        If Not System.IO.File.Exists(Brief.FilePath) Then
            MessageBox.Show("Es konnte kein PDF-Dokument zu dieser Ringbestandsliste gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Process.Start(Brief.FilePath)
        End If
    End Sub
#End Region

#Region "Edit CommitData"
    ''' <summary>
    ''' Loads the data GUIDs of the import and saves the Flag_Alle field through
    ''' clsBeobachtungenEdit, with value 0, no special function and empty text arguments. An empty
    ''' GUID or an import without data returns silently. A failed save shows a generic message, and
    ''' a successful save shows ResultMessage only when it is not blank. The three methods below
    ''' differ only in the eEditDataField they pass.
    ''' </summary>
    Private Sub EditFlagDataValid_All(ByVal GUID_Import As String)
        Try
            If GUID_Import = "" Then Exit Sub

            Dim Import As New NORNERIO.MultiBaseCS.BaseClasses.clsImport(_App, GUID_Import)
            Dim Daten As List(Of String) = Import.GetGUIDs_Daten

            ' Returns before the editor is created when the import has no data rows.
            If Daten.Count = 0 Then Exit Sub

            Dim EditData As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenEdit
            EditData = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenEdit(_App)
            EditData.GUID_Daten = Daten
            ' SaveData returns False on failure; ResultMessage is read only on success.
            If Not EditData.SaveData(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eEditDataField.Flag_Alle, 0, NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenEdit.eSpecialFunctions.NichtDefiniert, "", "") Then
                MessageBox.Show("Die Bearbeitung war nicht erfolgreich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                If Not EditData.ResultMessage.Trim = "" Then
                    MessageBox.Show(EditData.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Catch ex As Exception
            ' Exceptions are wrapped with a German message, and the Finally block restores the
            ' default cursor on every path.
            Throw New Exception("Der Berechnungsstatus konnte nicht zurückgesetzt werden.", ex)
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The same steps as EditFlagDataValid_All with Flag_Data, reached through
    ''' cCMenu_EditFlagDataValid_DataValid.
    ''' </summary>
    Private Sub EditFlagDataValid_Data(ByVal GUID_Import As String)
        Try
            If GUID_Import = "" Then Exit Sub

            Dim Import As New NORNERIO.MultiBaseCS.BaseClasses.clsImport(_App, GUID_Import)
            Dim Daten As List(Of String) = Import.GetGUIDs_Daten

            If Daten.Count = 0 Then Exit Sub

            Dim EditData As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenEdit
            EditData = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenEdit(_App)
            EditData.GUID_Daten = Daten
            If Not EditData.SaveData(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eEditDataField.Flag_Data, 0, NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenEdit.eSpecialFunctions.NichtDefiniert, "", "") Then
                MessageBox.Show("Die Bearbeitung war nicht erfolgreich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                If Not EditData.ResultMessage.Trim = "" Then
                    MessageBox.Show(EditData.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Catch ex As Exception
            Throw New Exception("Der Berechnungsstatus konnte nicht zurückgesetzt werden.", ex)
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The same steps with Flag_KorrekturData, reached through
    ''' cCMenu_EditFlagDataValid_KorrekturDataValid.
    ''' </summary>
    Private Sub EditFlagDataValid_Korrektur(ByVal GUID_Import As String)
        Try
            If GUID_Import = "" Then Exit Sub

            Dim Import As New NORNERIO.MultiBaseCS.BaseClasses.clsImport(_App, GUID_Import)
            Dim Daten As List(Of String) = Import.GetGUIDs_Daten

            If Daten.Count = 0 Then Exit Sub

            Dim EditData As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenEdit
            EditData = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenEdit(_App)
            EditData.GUID_Daten = Daten
            If Not EditData.SaveData(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eEditDataField.Flag_KorrekturData, 0, NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenEdit.eSpecialFunctions.NichtDefiniert, "", "") Then
                MessageBox.Show("Die Bearbeitung war nicht erfolgreich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                If Not EditData.ResultMessage.Trim = "" Then
                    MessageBox.Show(EditData.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Catch ex As Exception
            Throw New Exception("Der Berechnungsstatus konnte nicht zurückgesetzt werden.", ex)
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The same steps with Flag_DruckstatusData, reached through
    ''' cCMenu_EditFlagDataValid_DruckstatusValid.
    ''' </summary>
    Private Sub EditFlagDataValid_Druckstatus(ByVal GUID_Import As String)
        Try
            If GUID_Import = "" Then Exit Sub

            Dim Import As New NORNERIO.MultiBaseCS.BaseClasses.clsImport(_App, GUID_Import)
            Dim Daten As List(Of String) = Import.GetGUIDs_Daten

            If Daten.Count = 0 Then Exit Sub

            Dim EditData As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenEdit
            EditData = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenEdit(_App)
            EditData.GUID_Daten = Daten
            If Not EditData.SaveData(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eEditDataField.Flag_DruckstatusData, 0, NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenEdit.eSpecialFunctions.NichtDefiniert, "", "") Then
                MessageBox.Show("Die Bearbeitung war nicht erfolgreich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                If Not EditData.ResultMessage.Trim = "" Then
                    MessageBox.Show(EditData.ResultMessage.Trim, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Catch ex As Exception
            Throw New Exception("Der Berechnungsstatus konnte nicht zurückgesetzt werden.", ex)
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' For each data row of the import, loads its ring number and, unless that ring-number text was
    ''' already handled in this run, sets it on clsBirdBaseBeobachtungen and updates its correction
    ''' data. The busy indicator started here is ended in Finally, along with closing the progress
    ''' window and restoring the cursor, whatever happens in the loop.
    ''' </summary>
    Private Sub EditFlagDataValid_DoWork(ByVal GUID_Import As String)
        Dim BirdBaseBeobachtungen As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseBeobachtungen = Nothing
        Dim BirdBaseBeobachtungen_RingNeu As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer = Nothing
        Dim UpDatedRingnummern As List(Of String)
        Dim Import As NORNERIO.MultiBaseCS.BaseClasses.clsImport
        Dim Counter As Integer = 0


        'Init...
        BirdBaseBeobachtungen = New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseBeobachtungen(_App)
        ' One ring object is reused for every row; SetDataFromGUID_Daten reloads it on each pass.
        BirdBaseBeobachtungen_RingNeu = New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer(_App)
        ' Holds the ring-number texts already handled, so repeated rings are processed once.
        UpDatedRingnummern = New List(Of String)

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        'Aliqoutservice: BusyIndicator...
        _App.BusyStart("DoWorkBirdBase")

        ' BusyStart above is paired with BusyEnd under the same key in Finally, so the key strings
        ' must match.
        Dim Progress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
        Try

        Import = New NORNERIO.MultiBaseCS.BaseClasses.clsImport(_App, GUID_Import)
        Dim GUIDs_Daten As List(Of String) = Import.GetGUIDs_Daten

        'Fortschritt anzeigen...
        Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)

        With Progress
            .AllowCancel = True
            .Title = _App.Version.AppTitle
            .MinValue = 0
            ' One progress step per data GUID; skipped rows also call PerformStep, so the bar
            ' still reaches MaxValue.
            .MaxValue = GUIDs_Daten.Count
            .Value = 0
            .Increment = 1
            .InfoText = "Datenpflege wird durchgeführt... Bitte warten..."

            .Show(_App.System.MainWindow)
            .Refresh()
        End With

        For Each GUID_Daten As String In GUIDs_Daten
            'Auf Abbruch prüfen...
            If Progress.IsCancelClicked Then
                ' Cancel asks for confirmation. No clears the flag and continues, while Yes closes
                ' the window and leaves the loop, after which Finally still runs.
                If Not MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Progress.IsCancelClicked = False
                Else
                    If Not Progress Is Nothing Then
                        Progress.CloseProgress()
                    End If
                    Exit For
                End If
            End If


            ' Rows whose ring data cannot be loaded are skipped.
            If Not BirdBaseBeobachtungen_RingNeu.SetDataFromGUID_Daten(GUID_Daten) Then
                Progress.PerformStep()
                Continue For
            End If


            ' A ring number is handled once per run: when several rows carry the same ring, the
            ' second and later rows are skipped. The text is built with the same arguments here
            ' and when it is added below, so the keys match.
            If UpDatedRingnummern.Contains(BirdBaseBeobachtungen_RingNeu.RingnummerText(False, False, "")) Then
                Progress.PerformStep()
                Continue For
            End If

            ' SetNewRingnummer and UpdateKorrekturData act on the shared BirdBaseBeobachtungen
            ' object, using the ring just loaded into BirdBaseBeobachtungen_RingNeu.
            BirdBaseBeobachtungen.SetNewRingnummer(BirdBaseBeobachtungen_RingNeu, True, "", True, False)
            BirdBaseBeobachtungen.UpdateKorrekturData(False)
            UpDatedRingnummern.Add(BirdBaseBeobachtungen_RingNeu.RingnummerText(False, False, ""))

            If Not Progress Is Nothing Then
                Progress.PerformStep()
            End If

            Counter += 1

            ' DoEvents runs once every 21 processed rows, because Counter resets only after it
            ' exceeds 20; this keeps the window and its cancel button responsive, and skipped rows
            ' do not count.
            If Counter > 20 Then
                Counter = 0
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

        Finally
            If Not Progress Is Nothing Then
                Progress.CloseProgress()
                Progress.Dispose()
            End If
            ' Progress is set to Nothing after being disposed, so no later code can reach the
            ' closed window.
            Progress = Nothing

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            'Aliqoutservice: BusyIndicator...
            _App.BusyEnd("DoWorkBirdBase")
        End Try
    End Sub
#End Region

#Region "Check Ringverwendung"
    ''' <summary>
    ''' Takes the GUIDs returned by the import's GetGUIDs_Ring_Beringung and passes them to
    ''' Functions.CheckRingVerwendet; a False result shows a message that the check was incomplete.
    ''' </summary>
    Private Sub CheckRingVerwendung(ByVal GUID_Import As String)
        Try
            If GUID_Import = "" Then Exit Sub

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            Dim Import As New NORNERIO.MultiBaseCS.BaseClasses.clsImport(_App, GUID_Import)
            Dim GUIDs_Daten As List(Of String) = Import.GetGUIDs_Ring_Beringung

            ' Functions is created lazily with the current _App, so this is its only use in the
            ' control.
            If Not Functions.CheckRingVerwendet(GUIDs_Daten, Nothing) Then
                MessageBox.Show("Die Ringverwendung konnte nicht vollständig geprüft werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            Throw New Exception("Die Ringverwendung konnte nicht geprüft werden.", ex)
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Create Email"
    ''' <summary>
    ''' Builds a mail draft for the import's addressee. The observer on the import supplies
    ''' Code_Beringer, and that observer's GUID_Beobachter_Adressat identifies the recipient, whose
    ''' name, language and address are used. Subject and body come from text blocks for the chosen
    ''' output type with placeholders filled in. The Kontrollliste PDF, and optionally the
    ''' Ringbestand PDF, are saved to the temp folder and attached before the draft is opened
    ''' through clsWeb. Without an address it stops after a message.
    ''' </summary>
    Private Sub CreateEMail(ByVal GUID_Import As String, ByVal IsWithRingbestand As Boolean)
        Dim GUIDs_Attachment As New List(Of String)
        Dim filename As String
        Dim GUID_Beobachter As String
        Dim Beobachter As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachter
        Dim BeobachterAdressat As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachter
        Dim Import As NORNERIO.MultiBaseCS.BaseClasses.clsImport
        Dim Textbaustein As NORNERIO.MultiBaseCS.BaseClasses.clsTextbaustein
        Dim Temp As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument
        ' Used for PDF file names and the ring list; this is a separate instance from Functions.
        Dim Bases As New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseFunctions(_App)
        Dim ID_Vorgang As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBrieftypen
        Dim Betreff As String
        Dim Inhalt As String
        Dim Datum As String = ""

        Try
            If GUID_Import = "" Then Exit Sub

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor


            ' IsWithRingbestand selects the text-block type and later also decides whether the
            ' Ringbestand PDF is attached.
            If IsWithRingbestand Then
                ID_Vorgang = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBrieftypen.Kontrollliste_mit_Ringbestand_ausgeben
            Else
                ID_Vorgang = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBrieftypen.Kontrollliste_ausgeben
            End If

            Import = New NORNERIO.MultiBaseCS.BaseClasses.clsImport(_App, GUID_Import)
            GUID_Beobachter = Import.GUID_Beobachter
            Beobachter = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachter(_App, GUID_Beobachter)
            Dim Code_Beringer As String = Beobachter.Code_Beringer

            ' The sender and the addressee are separate records: the import's observer may name
            ' another observer as its addressee.
            GUID_Beobachter = Beobachter.GUID_Beobachter_Adressat
            BeobachterAdressat = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachter(_App, GUID_Beobachter)

            Dim Vorname As String = BeobachterAdressat.Vorname
            Dim Nachname As String = BeobachterAdressat.Nachname
            Dim Institution As String = BeobachterAdressat.Institution
            Dim eMail As String = BeobachterAdressat.eMail
            Dim Beobachter_Name As String = BeobachterAdressat.Beobachter_Name
            ' A blank address stops the method before any PDF is created; Finally still resets the
            ' cursor.
            If eMail.Trim = "" Then
                MessageBox.Show("Es ist keine E-Mail-Adresse für " & Beobachter_Name & " vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'Brief erzeugen...
            'Betreff und Inhalt und E-Mail
            Textbaustein = New NORNERIO.MultiBaseCS.BaseClasses.clsTextbaustein(_App, ID_Vorgang, "Betreff")
            ' Content is fetched in the addressee's ID_Sprache, so the text language follows the
            ' recipient.
            Betreff = Textbaustein.Content(BeobachterAdressat.ID_Sprache)

            Textbaustein = New NORNERIO.MultiBaseCS.BaseClasses.clsTextbaustein(_App, ID_Vorgang, "Inhalt")
            Inhalt = Textbaustein.Content(BeobachterAdressat.ID_Sprache)

            ' Without DateImport the #Datum# placeholder becomes an empty string.
            If Import.DateImport.HasValue Then
                Datum = Import.DateImport.Value.ToString("dd.MM.yyyy")
            End If

            ' Placeholders are replaced the same way in subject and body: #Datum# in dd.MM.yyyy
            ' form, #Dateiname# with the full file name, #Nachname#, #Vorname#, and #Importname#
            ' with the file name without extension. String.Replace is case-sensitive, so the
            ' templates must use exactly these spellings.
            Betreff = Betreff.Replace("#Datum#", Datum)
            Inhalt = Inhalt.Replace("#Datum#", Datum)
            Betreff = Betreff.Replace("#Dateiname#", Import.FileName)
            Inhalt = Inhalt.Replace("#Dateiname#", Import.FileName)
            Betreff = Betreff.Replace("#Nachname#", Nachname)
            Inhalt = Inhalt.Replace("#Nachname#", Nachname)
            Betreff = Betreff.Replace("#Vorname#", Vorname)
            Inhalt = Inhalt.Replace("#Vorname#", Vorname)
            Betreff = Betreff.Replace("#Importname#", IO.Path.GetFileNameWithoutExtension(Import.FileName))
            Inhalt = Inhalt.Replace("#Importname#", IO.Path.GetFileNameWithoutExtension(Import.FileName))

            'Kontrollliste erzeugen
            Dim PathTemp As String = My.Computer.FileSystem.SpecialDirectories.Temp
            ' A trailing backslash is added because the paths below are built by plain
            ' concatenation.
            If Not PathTemp.EndsWith("\") Then PathTemp += "\"
            ' The Kontrollliste file name is derived from the import's file name, and the
            ' extension is added afterwards.
            filename = Bases.GetPDFFileName("", "", "", Import.FileName, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBrieftypen.Kontrollliste)
            Dim PDFFilename_Ext As String = filename & ".pdf"

            ' Avoids overwriting earlier files in temp: if name.pdf exists it tries name_2.pdf,
            ' then name_3.pdf, and so on. With name.pdf and name_2.pdf present the result is
            ' name_3.pdf.
            If System.IO.File.Exists(PathTemp & PDFFilename_Ext) Then
                Dim Counter As Integer = 2

                While True
                    PDFFilename_Ext = filename & "_" & Counter & ".pdf"
                    If Not System.IO.File.Exists(PathTemp & PDFFilename_Ext) Then
                        Exit While
                    End If
                    Counter += 1
                End While
            End If

            ' From here filename holds the name with its extension; the base name is produced
            ' again by GetPDFFileName for the second file.
            filename = PDFFilename_Ext


            'Kontrollliste erzeugen
            Temp = CreateKontrollliste(GUID_Import)
            ' When CreateKontrollliste returns Nothing because of no data or a cancelled build, no
            ' mail is created.
            If Temp Is Nothing Then Exit Sub
            Temp.PDFDocument.Save(PathTemp & filename)

            ' DoEvents lets pending window messages run between saving and the existence check.
            System.Windows.Forms.Application.DoEvents()
            ' A file is attached only if it exists after saving; a missing file is left out of the
            ' mail without a message.
            If IO.File.Exists(PathTemp & filename) Then
                GUIDs_Attachment.Add(PathTemp & filename)
            End If


            'Ringbestand erzeugen, wenn gewollt
            If ID_Vorgang = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBrieftypen.Kontrollliste_mit_Ringbestand_ausgeben Then
                ' The Ringbestand file name is based on Code_Beringer rather than the import's
                ' file name, and the same numbering is applied.
                filename = Bases.GetPDFFileName("", "", Code_Beringer, "", NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBrieftypen.Ringbestand2)
                PDFFilename_Ext = filename & ".pdf"

                If System.IO.File.Exists(PathTemp & PDFFilename_Ext) Then
                    Dim Counter As Integer = 2

                    While True
                        PDFFilename_Ext = filename & "_" & Counter & ".pdf"
                        If Not System.IO.File.Exists(PathTemp & PDFFilename_Ext) Then
                            Exit While
                        End If
                        Counter += 1
                    End While
                End If

                filename = PDFFilename_Ext


                ' The ring list belongs to the import's observer, not to the addressee.
                Temp = Bases.GetRingliste(Import.GUID_Beobachter)
                Temp.PDFDocument.Save(PathTemp & filename)

                System.Windows.Forms.Application.DoEvents()
                If IO.File.Exists(PathTemp & filename) Then
                    GUIDs_Attachment.Add(PathTemp & filename)
                End If
            End If

            ' The attachment list holds full temp paths; the draft gets the addressee's address,
            ' the subject and the body.
            NORNERIO.Standard.BaseClasses.clsWeb.CreateAndDisplayOutlookMail(Betreff, eMail, Inhalt, GUIDs_Attachment)
        Catch ex As Exception
            Throw New Exception("Die E-Mail konnte nicht erzeugt werden.", ex)
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Create PDF Kontrollliste"
    ''' <summary>
    ''' Builds the PDF through CreateKontrollliste and shows it in a frmShowPDF window; a Nothing
    ''' document, from no data or a cancelled build, shows nothing.
    ''' </summary>
    Private Sub CreateAndShowKontrollliste(ByVal GUID_Import As String)
        Dim DC As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument

        DC = Me.CreateKontrollliste(GUID_Import)
        If DC Is Nothing Then Exit Sub

        'Display...
        Dim Import As NORNERIO.MultiBaseCS.BaseClasses.clsImport = New NORNERIO.MultiBaseCS.BaseClasses.clsImport(_App, GUID_Import)
        ' The viewer window is titled with the application title and uses the Kontrollliste icon.
        Dim frm As New NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
        With frm
            .Text = _App.Version.AppTitle
            .Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.Kontrollliste_Icon)
            .ShowIcon = True
            .Show()

            .LoadDocument(DC)
        End With
    End Sub

    ''' <summary>
    ''' Queries all observations of the import, ordered by ID_Vorgang, and turns each readable row
    ''' into a Kontrollliste item with its correction information. It then hands the items, a
    ''' combined file-number string, the observer and the import to clsBriefEditor to produce the
    ''' PDF. It returns Nothing when the query fails, returns no rows, or the user cancels;
    ''' exceptions are wrapped. The progress window is closed on every path.
    ''' </summary>
    Private Function CreateKontrollliste(ByVal GUID_Import As String) As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument
        Dim Bases As New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseFunctions(_App)
        Dim Sortiert As New SortedList(Of Integer, Integer)
        Dim BirdBaseBeobachtung As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseBeobachtung
        Dim Import As NORNERIO.MultiBaseCS.BaseClasses.clsImport
        Dim Kontrolliste_Item As NORNERIO.MultiBaseCS.BaseClasses.clsKontrolllisteItem
        Dim Kontrolliste_Items As New Dictionary(Of String, NORNERIO.MultiBaseCS.BaseClasses.clsKontrolllisteItem)
        Dim KorrekturItems As List(Of NORNERIO.MultiBaseCS.BaseClasses.clsKorrekturInformationenItem)
        Dim sb As New System.Text.StringBuilder
        Dim BriefEditor As NORNERIO.MultiBaseCS.BaseClasses.clsBriefEditor
        Dim Beobachter As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachter
        Dim GUID_Beobachter As String = ""
        Dim DC As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument
        Dim Progress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
        Dim Kontrollisteaktenzeichen As String = ""
        Dim Kontrollisteaktenzeichen_Zentrale As String = ""
        Dim Kontrollisteaktenzeichen_ZentraleHome As String = ""
        Dim Kontrollisteaktenzeichen_ZentraleFremd As String = ""
        Dim ID_Fundtyp As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp.Kontrollliste

        Try
            Import = New NORNERIO.MultiBaseCS.BaseClasses.clsImport(_App, GUID_Import)
            sb.Append(Bases.GetBeobachtungenSQL(True))
            sb.Append("WHERE ")
            ' The WHERE keyword and the condition are appended to the SQL from
            ' GetBeobachtungenSQL, so that SQL must end where a WHERE clause can follow.
            sb.Append("tblDaten.GUID_Import=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Import, _App.Database.OLEDBConnection, ",", True) & " ORDER BY tblDatenZusatz.ID_Vorgang")

            Dim Daten As DataSet = _App.Database.GetDataset(sb.ToString)
            ' A Nothing dataset and an empty first table both return Nothing before any progress
            ' window is created.
            If Daten Is Nothing Then Return Nothing
            If Daten.Tables(0).Rows.Count = 0 Then Return Nothing

            Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
            With Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = Daten.Tables(0).Rows.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Kontrollliste wird erstellt... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With

            ' One observation object is reused; FromRow reloads it from each row.
            BirdBaseBeobachtung = New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseBeobachtung(_App)

            For Each Row As DataRow In Daten.Tables(0).Rows
                'Auf Abbruch prüfen...
                If Progress.IsCancelClicked Then
                    If Not MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Progress.IsCancelClicked = False
                    Else
                        If Not Progress Is Nothing Then
                            Progress.CloseProgress()
                            Progress.Dispose()
                        End If
                        Progress = Nothing
                        ' On cancel the window is disposed and Progress is set to Nothing before
                        ' returning, so Finally finds nothing left to close.
                        Return Nothing
                    End If
                End If

                ' Rows that FromRow cannot read are skipped without a progress step, so the bar
                ' may stop short of MaxValue.
                If Not BirdBaseBeobachtung.FromRow(Row) Then
                Else
                    Kontrolliste_Item = BirdBaseBeobachtung.KontrolllisteItem
                    sb.Clear()
                    ' Correction types are joined as their enum descriptions separated by ', ',
                    ' each followed by its Bemerkung in parentheses when that is not blank. For
                    ' example, two items where only the first has a remark give 'Desc1 (remark),
                    ' Desc2'.
                    KorrekturItems = BirdBaseBeobachtung.GetKorrekturInformationen
                    For Each KorrekturItem As NORNERIO.MultiBaseCS.BaseClasses.clsKorrekturInformationenItem In KorrekturItems
                        If sb.Length > 0 Then sb.Append(", ")

                        sb.Append(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(KorrekturItem.ID_KorrekturTyp))
                        If Not KorrekturItem.Bemerkung.Trim = "" Then
                            sb.Append(" (" & KorrekturItem.Bemerkung & ")")
                        End If
                    Next
                    Kontrolliste_Item.KorrekturInformationen = sb.ToString

                    ' Items are keyed by GUID_Daten. A repeated GUID_Daten keeps the first item
                    ' and skips the rest, including the file-number and progress updates.
                    If Kontrolliste_Items.ContainsKey(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row("GUID_Daten"), "").ToString) Then Continue For
                    Kontrolliste_Items.Add(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row("GUID_Daten"), "").ToString, Kontrolliste_Item)

                    ' ID_Fundtyp and GUID_Beobachter are overwritten on every accepted row, so the
                    ' letter gets the values of the last one.
                    ID_Fundtyp = BirdBaseBeobachtung.ID_FundTyp
                    GUID_Beobachter = BirdBaseBeobachtung.GUID_Beobachter
                    ' For each of the two office groups, the first Aktenzeichen seen is kept and
                    ' the latest one is updated on every row, giving a 'first - last' range below.
                    If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(BirdBaseBeobachtung.Zentrale).IsHomeZentrale Then
                        'Zentrale HOME
                        If Kontrollisteaktenzeichen_ZentraleHome.Trim = "" Then Kontrollisteaktenzeichen_ZentraleHome = BirdBaseBeobachtung.Aktenzeichen
                        Kontrollisteaktenzeichen_Zentrale = BirdBaseBeobachtung.Aktenzeichen
                    Else
                        'Zentrale FREMD
                        If Kontrollisteaktenzeichen_ZentraleFremd.Trim = "" Then Kontrollisteaktenzeichen_ZentraleFremd = BirdBaseBeobachtung.Aktenzeichen
                        Kontrollisteaktenzeichen = BirdBaseBeobachtung.Aktenzeichen
                    End If

                    If Not Progress Is Nothing Then
                        Progress.PerformStep()
                    End If
                End If
            Next

            ' For example, home rows with A1, A2, A3 and one foreign row with B1 give 'A1 - A3, B1
            ' - B1'; with only foreign rows the home part and its comma are left out.
            sb.Clear()
            If Not Kontrollisteaktenzeichen_ZentraleHome.Trim = "" Then
                sb.Append(Kontrollisteaktenzeichen_ZentraleHome & " - " & Kontrollisteaktenzeichen_Zentrale)
            End If
            If Not Kontrollisteaktenzeichen_ZentraleFremd.Trim = "" Then
                If sb.Length > 0 Then sb.Append(", ")

                sb.Append(Kontrollisteaktenzeichen_ZentraleFremd & " - " & Kontrollisteaktenzeichen)
            End If

            ' The observer comes from the last accepted row, and its GUID is also handed to the
            ' editor below.
            Beobachter = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachter(_App, GUID_Beobachter)

            BriefEditor = New NORNERIO.MultiBaseCS.BaseClasses.clsBriefEditor(_App)
            With BriefEditor
                .Kontrollliste_Items = Kontrolliste_Items
                .InsertZusammenfassung = False
                .InsertLoeschung = False
                .InsertLebensgeschichte = False
                .InsertKorrekur = False
                .InsertErinnerung = False
                .InsertEntwurf = False
                .Hinweis = ""
                .Kontrollliste_Fundtyp = ID_Fundtyp
                .Kontrollliste_Aktenzeichen = sb.ToString

                .GUID_Beobachter = GUID_Beobachter
                .GUID_Import = GUID_Import
            End With
            ' GetPDFDocument produces the Kontrollliste type from the settings assigned above.
            DC = BriefEditor.GetPDFDocument(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBrieftypen.Kontrollliste)

            ' The window is closed here before returning; setting Progress to Nothing keeps
            ' Finally from closing it a second time.
            If Not Progress Is Nothing Then
                Progress.CloseProgress()
                Progress.Dispose()
            End If
            Progress = Nothing

            Return DC
        Catch ex As Exception
            Throw New Exception("Die Kontrolliste konnte nicht erstellt werden.", ex)
        Finally
            If Not Progress Is Nothing Then
                Progress.CloseProgress()
                Progress.Dispose()
            End If
            Progress = Nothing
        End Try
    End Function
#End Region

#Region "Create PDF Ringbestand"
    ''' <summary>
    ''' Builds the ring list for the import's observer with GetRingliste and shows it in a
    ''' frmShowPDF window with the Kontrollliste icon.
    ''' </summary>
    Private Sub CreateAndShowRingbestand(ByVal GUID_Import As String)
        Dim Import As New NORNERIO.MultiBaseCS.BaseClasses.clsImport(_App, GUID_Import)
        Dim GUID_Beobachter As String = Import.GUID_Beobachter
        Dim Bases As New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseFunctions(_App)
        Dim DC As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument = Bases.GetRingliste(GUID_Beobachter)

        Dim frm As New NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
        With frm
            .Text = _App.Version.AppTitle
            .Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.Kontrollliste_Icon)
            .ShowIcon = True
            .Show()

            .LoadDocument(DC)
        End With
    End Sub
#End Region

#Region "Brief erzeugen"
    ''' <summary>
    ''' Looks up GUID_Brief in tblBriefe for the given letter type and import with DLookup. NZ turns
    ''' a missing row into an empty string, which OpenKontrollliste and OpenRingbestand test for. If
    ''' several letters match, DLookup decides which one is returned.
    ''' </summary>
    Private Function Get_GUID_Brief(ByVal GUID_Import As String, ByVal ID_Brieftyp As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBrieftypen) As String
        Dim Result As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Brief", "tblBriefe", "ID_Brieftyp=" & CInt(ID_Brieftyp) & " AND GUID_Import=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Import, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), "").ToString

        Return Result
    End Function
#End Region

    ''' <summary>
    ''' A RefreshGrid request from the grid itself reloads the list and refills the grid, the same
    ''' as RefreshData(True).
    ''' </summary>
    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        RefreshData(True)
    End Sub

End Class
