' Shows observation records of a fish catch log in a read-only DevExpress grouping grid and turns
' header buttons, context menu entries and double clicks into events, leaving the actual editing
' to the host. The host sets Application, which runs the one-time InitControl for icons, the
' category image list, the context menu and the grid defaults. It then sets AddInDataList and
' calls RefreshList, which binds the first table of the list's DataSet. The column layout is a
' pipe-separated "Columns" string read and written through _App.NetObjects.Registry under
' cRegistryName. The column selector dialog and the remove-column action on the column header both
' rewrite that string and then call RefreshList(False). Cell formatting events pick a category
' marker for the first grid column from a 28-entry image list.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Data.Browsing
Imports DevExpress.Utils
Imports DevExpress.Utils.Frames
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Helpers
Imports DevExpress.XtraLayout
Imports System.Text

Namespace DevEx
Public Class Fischkataster_Fangprotokoll
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Key under which the column configuration is stored; the grid receives the same RegistryName
    ''' so that both use one settings entry.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Fischkataster"

    ''' <summary>
    ''' Identifiers of the header buttons: KopfschaltflaechenAnlegen creates the buttons with them,
    ''' and Root_CustomButtonClick and RefreshEnabled look the buttons up by them.
    ''' </summary>
    Private Const cKnopf_BeobachtungAdd As String = "BeobachtungAdd"
    Private Const cKnopf_BeobachtungAddNegativ As String = "BeobachtungAddNegativ"
    Private Const cKnopf_BeobachtungAddNichtKartiert As String = "BeobachtungAddNichtKartiert"
    Private Const cKnopf_BeobachtungAddBeifangFische As String = "BeobachtungAddBeifangFische"
    Private Const cKnopf_BeobachtungAddBeifangWirbellose As String = "BeobachtungAddBeifangWirbellose"

    Private Const cKnopf_ColumnSelector As String = "ColumnSelector"
    Private Const cKnopf_RefreshList As String = "RefreshList"

    ''' <summary>
    ''' Numeric IDs of the context menu entries; Menu_Clicked compares the clicked item's numeric
    ''' Tag against these values.
    ''' </summary>
    Private Const cMenu_List_CopyValue As Integer = 600001

    Private Const cMenu_List_EditBeobachtung As Integer = 600002
    Private Const cMenu_List_DeleteBeobachtung As Integer = 600003
    Private Const cMenu_List_GotoDatensatz As Integer = 600004
    Private Const cMenu_List_ShowColumnSelector As Integer = 600005
    Private Const cMenu_List_EditArt As Integer = 600006
    Private Const cMenu_List_EditAufnahme As Integer = 600007

    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    Private _AddInDataList As NORNERIO.MultiBaseCS.BaseClasses.clsAddInDataList = Nothing

    ''' <summary>
    ''' Controls only the five "add observation" buttons; RefreshEnabled applies the value whenever
    ''' CanEdit is set.
    ''' </summary>
    Private _CanEdit As Boolean = False
    ''' <summary>
    ''' Set by RefreshList to whether the bound table has any rows; stays False until the first
    ''' successful load.
    ''' </summary>
    Private _HatBeobachtungen As Boolean = False
    ''' <summary>
    ''' Guards InitControl so that setting Application again does not add a second set of images or
    ''' a second context menu.
    ''' </summary>
    Private _IsInit As Boolean = False

    ''' <summary>
    ''' Name of the column that currently holds the category image list, so ZelleFormatieren can
    ''' notice when another column has moved to the first position.
    ''' </summary>
    Private _KategorieIconsField As String = ""

    Private _ImageList_KategorieIcons As ImageList = Nothing

    ''' <summary>
    ''' Builds and owns the list's context menu; CreateContextMenu adds entries to it once.
    ''' </summary>
    Private ReadOnly _MenuHelferList As clsContextMenu = New clsContextMenu
    Private _ContextMenu_List As DevExpress.Utils.Menu.DXPopupMenu = Nothing

    ''' <summary>
    ''' Column selection dialog, created on first use and reused afterwards; WithEvents lets
    ''' _ColSelection_ApplyButtonClick receive its Apply event.
    ''' </summary>
    Private WithEvents _ColSelection As frmColumnSelection = Nothing

    ''' <summary>
    ''' Raised by the add buttons; the flags and category tell the host which kind of observation to
    ''' create, as mapped in Root_CustomButtonClick.
    ''' </summary>
    Public Event AddBeobachtungClick(ByVal IsNegativNachweis As Boolean, ByVal IsNichtKartiert As Boolean, IsBeifang As Boolean, ByVal ID_Kategorie As eKategorie)
    Public Event EditBeobachtungClick(ByVal GUID_Daten As String)
    Public Event BeobachtungDoubleClick(ByVal GUID_Daten As String)
    ''' <summary>
    ''' Carries no GUID; a handler is expected to read GUIDs_Daten_Selected, because several rows
    ''' may be selected.
    ''' </summary>
    Public Event DeleteBeobachtungClick()
    Public Event ShowDatensatzClick(ByVal GUID_Daten As String)
    Public Event EditArtClick(ByVal GUID_Daten As String)
    Public Event EditAufnahmeClick(ByVal GUID_Daten As String)

    Public Event SelectionChanged()
    ''' <summary>
    ''' Raised at the end of a successful RefreshList, after the grid has been refreshed and the
    ''' wait cursor reset.
    ''' </summary>
    Public Event ListeGeladen()

    Public Sub New()
        MyBase.New

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie alle Initialisierungen nach dem Aufruf von InitializeComponent() hinzu.
        KopfschaltflaechenAnlegen()

    End Sub

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' A Nothing value is ignored, so an application that was already set stays in place.
            If value Is Nothing Then Exit Property

            _App = value
            ' Runs only on the first assignment; a later assignment replaces _App, but the grid
            ' and menus keep what they got from the first application.
            InitControl()

        End Set
        Get
            Return _App
        End Get
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property AddInDataList() As NORNERIO.MultiBaseCS.BaseClasses.clsAddInDataList
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsAddInDataList)
            _AddInDataList = value
        End Set
        Get
            Return _AddInDataList
        End Get
    End Property

    <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CanEdit() As Boolean
        Set(value As Boolean)

            _CanEdit = value
            ' Applies the new flag to the add buttons straight away, so it may be set before or
            ' after the list is loaded.
            RefreshEnabled()

        End Set
        Get
            Return _CanEdit
        End Get
    End Property

    <Browsable(False)>
    ReadOnly Property HatBeobachtungen() As Boolean
        Get
            Return _HatBeobachtungen
        End Get
    End Property

    <Browsable(False)>
    ReadOnly Property AnzahlAusgewaehlt() As Integer
        Get
            Return GridGroupingDaten.AnzahlAusgewaehlt
        End Get
    End Property

    <Browsable(False)>
    ReadOnly Property GUID_Daten_Selected() As String
        Get
            If GridGroupingDaten.AnzahlAusgewaehlt = 0 Then Return ""
            ' Takes the first selected row's GUID_Daten value and normalizes it with
            ' FormatGUID_Std; with no selection the result is an empty string.
            Return FormatGUID_Std(GridGroupingDaten.AusgewaehlterWert(0, "GUID_Daten").ToString())
        End Get
    End Property

    <Browsable(False)>
    ReadOnly Property GUIDs_Daten_Selected() As List(Of String)
        Get
            Dim GUIDListe As New List(Of String)

            ' Walks the selection in grid order; NZ turns a null GUID_Daten into "", so every
            ' selected row adds one entry.
            For I = 0 To GridGroupingDaten.AnzahlAusgewaehlt - 1
                GUIDListe.Add(FormatGUID_Std(NZ(GridGroupingDaten.AusgewaehlterWert(I, "GUID_Daten"), "").ToString))
            Next

            Return GUIDListe
        End Get
    End Property

    Private ReadOnly Property FirstVisibleField() As String
        Get
            ' Name at index 0 of the grid's column names, which is the column that receives the
            ' category markers.
            Return GridGroupingDaten.SpaltenNamen(0)
        End Get
    End Property

    ''' <summary>
    ''' The string passed as each button's caption is also what Kopfschaltflaechen stores with its
    ''' identifier constant.
    ''' </summary>
    Private Sub KopfschaltflaechenAnlegen()

        Kopfschaltflaechen.Anlegen(Root, Nothing, "Neue Beobachtung erfassen", cKnopf_BeobachtungAdd)
        Kopfschaltflaechen.Anlegen(Root, Nothing, "Negativnachweis erfassen", cKnopf_BeobachtungAddNegativ)
        Kopfschaltflaechen.Anlegen(Root, Nothing, "Nicht kartierte Art erfassen", cKnopf_BeobachtungAddNichtKartiert)

        Kopfschaltflaechen.Anlegen(Root, Nothing, "Neue Beobachtung (Beifang, Fische) erfassen", cKnopf_BeobachtungAddBeifangFische)
        Kopfschaltflaechen.Anlegen(Root, Nothing, "Neue Beobachtung (Beifang, Wirbellose) erfassen", cKnopf_BeobachtungAddBeifangWirbellose)

        Kopfschaltflaechen.Anlegen(Root, Nothing, "Spaltenkonfiguration bearbeiten", cKnopf_ColumnSelector)
        Kopfschaltflaechen.Anlegen(Root, Nothing, "Liste neu laden", cKnopf_RefreshList)

    End Sub

    Private Sub InitControl()

        ' Every step below adds images or menu entries, so running it twice would duplicate them.
        If _IsInit Then Exit Sub

        SinnbildSetzen(cKnopf_BeobachtungAdd, eIcons16.Add_Entity)
        SinnbildSetzen(cKnopf_BeobachtungAddNegativ, eIcons16.NoFish_25)
        SinnbildSetzen(cKnopf_BeobachtungAddNichtKartiert, eIcons16.FishNotMapped_25)

        SinnbildSetzen(cKnopf_BeobachtungAddBeifangFische, eIcons16.AddBeifangFische)
        SinnbildSetzen(cKnopf_BeobachtungAddBeifangWirbellose, eIcons16.AddBeifangWirbellose)

        SinnbildSetzen(cKnopf_ColumnSelector, eIcons16.Konfiguration)
        SinnbildSetzen(cKnopf_RefreshList, eIcons16.Refresh)

        _ImageList_KategorieIcons = New ImageList
        With _ImageList_KategorieIcons
            ' 19 x 16 pixels matches the eIcons19 marker images added below.
            .ImageSize = New Size(19, 16)
            .ColorDepth = ColorDepth.Depth32Bit

            'Kategorien-Bildliste (Einträge 0 bis 6)
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FangprotokollMarker01_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FangprotokollMarker02_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FangprotokollMarker03_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FangprotokollMarker04_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FangprotokollMarker05_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FangprotokollMarker06_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FangprotokollMarker07_19))

            'Kategorien-Bildliste Zusatzmodul 26 (Einträge 7 bis 13)
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FCEMarker01_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FCEMarker02_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FCEMarker03_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FCEMarker04_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FCEMarker05_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FCEMarker06_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.FCEMarker07_19))

            'Kategorien-Bildliste Negativ (Einträge 14 bis 20)
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NegativMarker01_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NegativMarker02_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NegativMarker03_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NegativMarker04_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NegativMarker05_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NegativMarker06_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NegativMarker07_19))

            'Kategorien-Bildliste wegen NichtKartiert (Einträge 21 bis 27)
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NichtKartiertMarker01_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NichtKartiertMarker02_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NichtKartiertMarker03_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NichtKartiertMarker04_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NichtKartiertMarker05_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NichtKartiertMarker06_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.NichtKartiertMarker07_19))

        End With

        ' Must come after _App is set, because menu icons are loaded through
        ' _App.NetObjects.RessourcenFiles.
        CreateContextMenu()

        With GridGroupingDaten
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            ' The grid never edits data itself; every change goes out through the control's
            ' events.
            .IsReadOnly = True

            ' Fixed widths of 100, 70 and 50 for these three columns; other columns use automatic
            ' widths.
            .FixedColumnWidths_Set("Datum", 100)
            .FixedColumnWidths_Set("Jahr", 70)
            .FixedColumnWidths_Set("MTB", 50)

            .IsUseAutoColumnWidths = True
            ' Enables the grid's own header menu with column selector and remove entries; those
            ' raise ShowColumnSelector and RemoveColumn, which are handled near the end of this
            ' class.
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True

            .SelectionBackColor = _App.System.SelectionColor

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

        End With

        _IsInit = True

    End Sub

    Private Sub CreateContextMenu()

        'Kontextmenü anlegen und setzen...
        _ContextMenu_List = _MenuHelferList.MenueAnlegen(GridGroupingDaten)
        ' Every entry uses Menu_Clicked as its handler; that method tells the entries apart by
        ' their ID.
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_CopyValue, "Kopieren", Nothing, "Kopieren", AddressOf Menu_Clicked)

        _MenuHelferList.TrennerSetzen(0)

        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_EditBeobachtung, "Beobachtung bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Bearbeiten), "Beobachtung bearbeiten...", AddressOf Menu_Clicked)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_DeleteBeobachtung, "Beobachtung(en) löschen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Loeschen), "Beobachtung(en) löschen", AddressOf Menu_Clicked)

        _MenuHelferList.TrennerSetzen(0)

        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_EditAufnahme, "Fangprotokoll zuordnen", Nothing, "Beobachtung einem anderen Fangprotokoll zuordnen", AddressOf Menu_Clicked)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_EditArt, "Art ändern", Nothing, "Art der Beobachtung ändern", AddressOf Menu_Clicked)

        _MenuHelferList.TrennerSetzen(0)

        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_GotoDatensatz, "Zum Einzeldatensatz wechseln", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.FreigabeBuchAnleihe_Anleihe), "Zum Einzeldatensatz wechseln", AddressOf Menu_Clicked)

        _MenuHelferList.TrennerSetzen(0)

        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_ShowColumnSelector, "Spaltenkonfiguration", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Konfiguration), "Spaltenauswahl anpassen", AddressOf Menu_Clicked)

        ' Attaching the menu to the grid lets it appear on right-click in the list.
        GridGroupingDaten.ContextMenuDev = _ContextMenu_List

    End Sub

    ''' <summary>
    ''' Only the add buttons depend on CanEdit; the column selector and refresh buttons stay
    ''' enabled.
    ''' </summary>
    Private Sub RefreshEnabled()
        Dim KnopfListe() As String = {cKnopf_BeobachtungAdd, cKnopf_BeobachtungAddNegativ, cKnopf_BeobachtungAddNichtKartiert, cKnopf_BeobachtungAddBeifangFische, cKnopf_BeobachtungAddBeifangWirbellose}

        For Each Knopfkennung As String In KnopfListe
            Kopfschaltflaechen.Freigeben(Root, Knopfkennung, _CanEdit)
        Next
    End Sub

    Private Sub SinnbildSetzen(sKennung As String, nIcon As eIcons16)
        ' Replaces the image of the header button found by its identifier with the 16-pixel
        ' resource icon.
        Kopfschaltflaechen.Knopf(Root, sKennung).ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(nIcon)
    End Sub

    ''' <summary>
    ''' Binds the add-in list's data to the grid; ReloadDataset True makes the list reset first,
    ''' while False reuses the current DataSet and only reapplies the layout, as after a column
    ''' change.
    ''' </summary>
    Public Sub RefreshList(ReloadDataset As Boolean)

        ' Without the application, the data list or an open OLE DB connection there is nothing to
        ' load, so the method returns before touching the cursor.
        If _App Is Nothing Then Exit Sub
        If _AddInDataList Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        SetWaitCursor(True)

        If ReloadDataset Then _AddInDataList.Reset()

        Dim ds As DataSet = _AddInDataList.Dataset

        ' The wait cursor is reset here because this exit comes before BeginUpdate, so no
        ' EndUpdate is needed on this path.
        If ds Is Nothing Then
            SetWaitCursor(False)
            Exit Sub
        End If

        ' Captions, excluded and standard columns must be set before SetDataSource so that they
        ' apply to the new binding.
        SetGridOptions()

        With GridGroupingDaten
            .BeginUpdate()
            ' Only the first table of the DataSet is shown.
            .SetDataSource(ds.Tables(0), False, True)
        End With

        _HatBeobachtungen = (ds.Tables(0).Rows.Count > 0)

        ' Remembered so that ZelleFormatieren can move the image list if the first column changes
        ' later.
        _KategorieIconsField = FirstVisibleField
        If GridGroupingDaten.Column_Contains(FirstVisibleField) Then GridGroupingDaten.SpalteBildliste(FirstVisibleField) = _ImageList_KategorieIcons

        ' Closes the BeginUpdate above; any change to this block must keep the two calls paired.
        GridGroupingDaten.EndUpdate(True)
        GridGroupingDaten.Refresh()

        SetWaitCursor(False)

        RaiseEvent ListeGeladen()

    End Sub

    Private Sub SetGridOptions()

        'Default-Gridsettings lesen...
        With GridGroupingDaten

            ' Options are read again on each load so that changed application settings take effect
            ' on refresh.
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .BildlaufWaagerecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Immer
            .BildlaufSenkrecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Immer

            'Optionale Festlegungen übernehmen...
            .ColumnCaptions = _AddInDataList.ColumnCaptions
            .ExcludeColumns = _AddInDataList.ExcludeColumns

            .StandardColumns = _AddInDataList.StdFieldsList

        End With

    End Sub

    Public Sub ShowColumnSelector()

        If _App Is Nothing Then Exit Sub
        If _AddInDataList Is Nothing Then Exit Sub

        ' The dialog is created once and kept; it is disposed together with this control in
        ' ZwischengespeicherteDialogeFreigeben.
        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
            _ColSelection.Application = _App
        End If

        SetWaitCursor(True)
        ' Clears entries from an earlier opening before the field list is built again.
        _ColSelection.ClearTypes()

        '--- Standard ermitteln ------------------------------------------------------
        Dim DefaultFields As New System.Text.StringBuilder

        ' Joins the trimmed standard fields with "|", e.g. " Art " and "Datum" become "Art|Datum";
        ' the result is the default when no column setting is stored yet.
        For Each Field As String In _AddInDataList.StdFields
            If DefaultFields.ToString = "" Then
                DefaultFields.Append(Field.ToString.Trim)
            Else
                DefaultFields.Append("|" & Field.ToString.Trim)
            End If
        Next

        'Aktuelle Spaltenkonfiguration aus Registry lesen...
        Dim AppSpaltenListe As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Columns", DefaultFields.ToString)
        Dim SpaltenListe() As String = AppSpaltenListe.Split("|"c)

        With _ColSelection

            .AddType("Zusatzmodule", Nothing)
            ' Lists all fields of the add-in list under one group, "Zusatzmodule"; a field starts
            ' checked when it appears in the stored configuration.
            For Each Field As String In _AddInDataList.AllFields

                'Feld leer --> ignorieren...
                If Field.Trim = "" Then Continue For

                Dim nVisible As Boolean = False
                For Each strField As String In SpaltenListe
                    ' Matching ignores case and surrounding spaces, so "datum " in the stored
                    ' setting still checks the field "Datum".
                    If strField.ToLower.Trim = Field.ToLower.Trim Then
                        nVisible = True
                        Exit For
                    End If
                Next

                'Field der Auswahl hinzufügen (ohne Sortierung)...
                .AddTypeColumn("Zusatzmodule", _AddInDataList.GetFieldCaption(Field), Field, nVisible)

            Next

        End With

        With _ColSelection
            ' FillTypes runs after all AddTypeColumn calls so that the dialog shows the complete
            ' list.
            .FillTypes()
            .SelectedType = "Zusatzmodule"
        End With

        SetWaitCursor(False)

        ' Opens modally; the chosen columns are saved in _ColSelection_ApplyButtonClick, not here.
        _ColSelection.ShowDialog()

    End Sub

    ''' <summary>
    ''' Drops one column from the stored configuration and reloads the list; every path returns
    ''' True, including when nothing was removed.
    ''' </summary>
    Public Function RemoveColumn(ColumnName As String) As Boolean

        'Aufruf aus dem Grid, bei Rechtsklick auf den Spaltenkopf und "Ausblenden"

        If _App Is Nothing Then Return True
        If _AddInDataList Is Nothing Then Return True

        Dim strColumns As String
        Dim BeobachtungForm As New StringBuilder
        Dim sFields() As String
        Dim ChangedApp As Boolean = False

        ' Same default as in ShowColumnSelector: the standard fields joined with "|", used when no
        ' setting exists.
        For Each Field As String In _AddInDataList.StdFields
            If BeobachtungForm.ToString = "" Then
                BeobachtungForm.Append(Field.ToString.Trim)
            Else
                BeobachtungForm.Append("|" & Field.ToString.Trim)
            End If
        Next

        strColumns = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Columns", BeobachtungForm.ToString)
        ' The builder is reused to collect the fields that remain.
        BeobachtungForm.Clear()

        sFields = strColumns.Split("|"c)

        For Each Field As String In sFields

            'Feld leer --> ignorieren...
            If Field.Trim = "" Then Continue For

            'Feld aus Aufruf? --> ignorieren...
            If Field.Trim.ToLower = ColumnName.Trim.ToLower Then
                ChangedApp = True
                Continue For
            End If

            If BeobachtungForm.ToString = "" Then
                BeobachtungForm.Append(Field.ToString.Trim)
            Else
                BeobachtungForm.Append("|" & Field.ToString.Trim)
            End If

        Next

        ' If the column was not in the configuration, nothing is saved and the list is not
        ' reloaded.
        If ChangedApp Then

            'Spaltenkonfiguration in Registry speichern...
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Columns", BeobachtungForm.ToString)
            'Aktuelles Fenster updaten...
            RefreshList(False)

        End If

        Return True
    End Function

    ''' <summary>
    ''' Releases the category image list; InitControl will not build it again because _IsInit stays
    ''' True.
    ''' </summary>
    Public Sub Aufraeumen()
        _ImageList_KategorieIcons?.Dispose()
        _ImageList_KategorieIcons = Nothing
    End Sub


    Private Sub SetWaitCursor(WaitCursorEnabled As Boolean)
        UseWaitCursor = WaitCursorEnabled
        Cursor = If(WaitCursorEnabled, Cursors.WaitCursor, Cursors.Default)
        ' Processes pending messages so the cursor change shows before the long-running work that
        ' follows.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Menu_Clicked(sender As Object, e As EventArgs)

        Dim mnu As DXMenuItem = TryCast(sender, DXMenuItem)
        If mnu Is Nothing Then Exit Sub
        ' Entries without a numeric Tag are ignored, which also prevents CInt from failing below.
        If Not IsNumber(mnu.Tag) Then Exit Sub

        System.Windows.Forms.Application.DoEvents()

        Select Case CInt(mnu.Tag)

            Case cMenu_List_ShowColumnSelector
                ShowColumnSelector()

            Case cMenu_List_CopyValue
                ' Nothing is written to the clipboard when the value under the context menu is
                ' empty or only spaces.
                If NZ(GridGroupingDaten.LastContextMenuValue, "").ToString.Trim = "" Then Exit Sub
                System.Windows.Forms.Clipboard.SetText(GridGroupingDaten.LastContextMenuValue)

            Case cMenu_List_DeleteBeobachtung
                RaiseEvent DeleteBeobachtungClick()

            ' Editing and jumping to the record need exactly one selected row, so a multiple or
            ' empty selection does nothing.
            Case cMenu_List_EditBeobachtung
                'Einzelselektion nur...
                If GridGroupingDaten.AnzahlAusgewaehlt <> 1 Then Exit Sub
                RaiseEvent EditBeobachtungClick(GUID_Daten_Selected)

            Case cMenu_List_GotoDatensatz
                'Einzelselektion nur...
                If GridGroupingDaten.AnzahlAusgewaehlt <> 1 Then Exit Sub
                RaiseEvent ShowDatensatzClick(GUID_Daten_Selected)

            ' These two cases have no selection check: with several rows the first row's GUID is
            ' passed, with none an empty string.
            Case cMenu_List_EditArt
                RaiseEvent EditArtClick(GUID_Daten_Selected)

            Case cMenu_List_EditAufnahme
                RaiseEvent EditAufnahmeClick(GUID_Daten_Selected)

        End Select

    End Sub

    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick

        ' Maps each header button to its event flags: negative (True,False), not mapped
        ' (False,True), bycatch fish and bycatch invertebrates (IsBeifang True with category
        ' Fische or Wirbellose); plain add uses all flags False with Fische.
        Select Case Kopfschaltflaechen.KennungVon(e)

            Case cKnopf_BeobachtungAdd
                RaiseEvent AddBeobachtungClick(False, False, IsBeifang:=False, ID_Kategorie:=eKategorie.Fische)

            Case cKnopf_BeobachtungAddNegativ
                RaiseEvent AddBeobachtungClick(True, False, IsBeifang:=False, ID_Kategorie:=eKategorie.Fische)

            Case cKnopf_BeobachtungAddNichtKartiert
                RaiseEvent AddBeobachtungClick(False, True, IsBeifang:=False, ID_Kategorie:=eKategorie.Fische)

            Case cKnopf_BeobachtungAddBeifangFische
                RaiseEvent AddBeobachtungClick(False, False, IsBeifang:=True, ID_Kategorie:=eKategorie.Fische)

            Case cKnopf_BeobachtungAddBeifangWirbellose
                RaiseEvent AddBeobachtungClick(False, False, IsBeifang:=True, ID_Kategorie:=eKategorie.Wirbellose)

            Case cKnopf_ColumnSelector
                ShowColumnSelector()

            Case cKnopf_RefreshList
                ' The refresh button reloads the DataSet, while column changes only rebind the
                ' existing data.
                RefreshList(True)

        End Select

    End Sub

    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick

        'Neu erstellte, gecheckte Columnnames...
        Dim SpaltenListe As New System.Text.StringBuilder
        ' The checked fields are joined the same way the configuration is read, e.g. "Art" and
        ' "MTB" become "Art|MTB".
        Dim Spalten As List(Of String) = _ColSelection.CheckedItems(False)

        For Each strColumn As String In Spalten
            If SpaltenListe.ToString = "" Then
                SpaltenListe.Append(strColumn.ToString.Trim)
            Else
                SpaltenListe.Append("|" & strColumn.ToString.Trim)
            End If
        Next

        ' Overwrites the stored configuration, then rebinds without reloading the data.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Columns", SpaltenListe.ToString)
        RefreshList(False)

    End Sub

    Private Sub GridGroupingDaten_RemoveColumn(ColumnName As String) Handles GridGroupingDaten.RemoveColumn
        'Spalte aus dem Kontextmenü entfernen...
        RemoveColumn(ColumnName)
    End Sub

    Private Sub GridGroupingDaten_SelectionChanged() Handles GridGroupingDaten.SelectionChanged
        RaiseEvent SelectionChanged()
    End Sub

    Private Sub GridGroupingDaten_ShowColumnSelector() Handles GridGroupingDaten.ShowColumnSelector
        'Spaltenauswahl anzeigen...
        ShowColumnSelector()
    End Sub

    ''' <summary>
    ''' Changes only the displayed text for three columns; the bound values are left as they are.
    ''' </summary>
    Private Sub GridGroupingDaten_ZelltextFormatieren(e As ZelltextEventArgs) Handles GridGroupingDaten.ZelltextFormatieren

        ' Compared in lower case, so the grid's column names may use any casing.
        Dim SpaltenName As String = e.Spaltenname.Trim.ToLower
        Dim Wert As Double

        If SpaltenName = "Masse_kg_gesamt".ToLower Then

            ' Null becomes 0 and the value is converted with CDbl_DE; e.g. 12.5 is shown as
            ' "12,5000 kg" with German formatting.
            Wert = CDbl_DE(NZ(e.Wert(e.Spaltenname), 0))
            If Wert > 0 Then
                e.Anzeigetext = Wert.ToString("0.0000", Globalization.CultureInfo.CreateSpecificCulture("de-DE")) & " kg"
            Else
                ' Zero, negative and missing values show an empty cell instead of "0".
                e.Anzeigetext = ""
            End If

        ElseIf SpaltenName = "Masse".ToLower Then

            Wert = CDbl_DE(NZ(e.Wert(e.Spaltenname), 0))
            If Wert > 0 Then
                ' Whole grams with a German thousands separator, e.g. 12345 is shown as "12.345
                ' g".
                e.Anzeigetext = Wert.ToString("#,###0", Globalization.CultureInfo.CreateSpecificCulture("de-DE")) & " g"
            Else
                e.Anzeigetext = ""
            End If

        ElseIf SpaltenName = "Grenzlaenge".ToLower Then

            Wert = CDbl_DE(NZ(e.Wert(e.Spaltenname), 0))
            If Wert > 0 Then
                ' Rounded to whole centimetres, e.g. 35.6 is shown as "36 cm".
                e.Anzeigetext = Wert.ToString("0", Globalization.CultureInfo.CreateSpecificCulture("de-DE")) & " cm"
            Else
                e.Anzeigetext = ""
            End If

        End If

    End Sub

    Private Sub GridGroupingDaten_ZelleFormatieren(e As ZellFormatEventArgs) Handles GridGroupingDaten.ZelleFormatieren
        ' Rows whose ID_Qualitaet is 1 or 3 get red text in every column; a missing value becomes
        ' 0 and keeps the default colour.
        Dim IDQUali As String = NZ(e.Wert("ID_Qualitaet"), 0)

        If IsNumber(IDQUali) Then
            Select Case CInt(IDQUali)
                Case 1, 3
                    e.Textfarbe = Color.Red
            End Select
        End If

        'Ansicht, Masse *********************************************************
        Select Case e.Spaltenname
            Case "Datum"
                ' In .NET format strings "/" stands for the culture's date separator.
                e.Format = "dd/MM/yyyy"
        End Select

        '--- Bildliste setzen...
        If FirstVisibleField <> _KategorieIconsField Then
            GridGroupingDaten.SpalteBildliste(FirstVisibleField) = _ImageList_KategorieIcons
            _KategorieIconsField = FirstVisibleField
        End If

        'Fische, Fangprotokoll -----------------------------------------------------------------------------------------------
        Select Case e.Spaltenname

            ' Only the first column gets a marker image; its index comes from ID_Kategorie plus
            ' the offset of the matching block in the image list.
            Case FirstVisibleField

                Dim IDKat As String = NZ(e.Wert("ID_Kategorie"), 0)
                Dim IDArt As String = NZ(e.Wert("ID_Art"), 0)

                ' Negative record: category 1 gives 13 + 1 = 14, the first negative marker.
                If _App.NetObjects.Functions.IsNegativNachweis(CInt(IDArt)) Then
                    If IsNumber(IDKat) Then
                        e.Bildnummer = 13 + CInt(IDKat)
                    End If

                ElseIf _App.NetObjects.Functions.IsNichtKartiert(CInt(IDArt)) Then
                    If IsNumber(IDKat) Then
                        ' Not mapped: category 1 gives 20 + 1 = 21, the first not-mapped marker.
                        e.Bildnummer = 20 + CInt(IDKat)
                    End If

                Else
                    ' IDArt is reused to hold ID_AddIn here; rows of add-in 26 use the second
                    ' block, e.g. category 1 gives 6 + 1 = 7.
                    IDArt = NZ(e.Wert("ID_AddIn"), 0)
                    Select Case IDArt
                        Case 26
                            If IsNumber(IDKat) Then
                                e.Bildnummer = 6 + CInt(IDKat)
                            End If

                        Case Else
                            If IsNumber(IDKat) Then
                                ' All other rows use the first block, e.g. category 1 gives -1 + 1
                                ' = 0 and category 7 gives 6.
                                e.Bildnummer = -1 + CInt(IDKat)
                            End If
                    End Select
                End If

        End Select

        ' Cell text is kept on one line in every column.
        e.Umbrechen = False

    End Sub

    Private Sub GridGroupingDaten_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingDaten.CellDoubleClick

        ' Only a left double click on a data row (row index 0 or higher) with exactly one selected
        ' row and a non-empty GUID raises the event.
        If Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If RowIndex < 0 Then Exit Sub
        If GridGroupingDaten.AnzahlAusgewaehlt <> 1 Then Exit Sub
        Dim sGUID As String = GUID_Daten_Selected
        If sGUID.Trim = "" Then Exit Sub

        RaiseEvent BeobachtungDoubleClick(sGUID)

    End Sub

    Private Sub GridGroupingDaten_ZeilenkopfSymbol(e As ZeilenkopfSymbolEventArgs) Handles GridGroupingDaten.ZeilenkopfSymbol

        ' Any non-empty value in "Änderungsschutz" puts a lock icon in the row header, with the
        ' trimmed value in the tooltip.
        Dim Schutz As Object = e.Wert("Änderungsschutz")
        If Schutz Is Nothing Then Exit Sub
        If Schutz.ToString.Trim = "" Then Exit Sub

        e.Bild = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Schloss)
        e.Kurzinfo = "Änderungsschutz: " & Schutz.ToString.Trim

    End Sub

    ''' <summary>
    ''' Runs when the control is disposed and releases the cached column selection dialog if it was
    ''' ever created.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        _ColSelection?.Dispose()

    End Sub


End Class
End Namespace
