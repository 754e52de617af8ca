' Shows application configuration items in a DevExpress grid, filtered by configuration group, and
' lets the user edit values, switch items on or off, reload values from the running application,
' and import or export the whole configuration as Excel, XML or a reference database entry.
' Assigning Application runs Init, which sets up the grid, fills the group filter and builds the
' context menu. A filter change then calls RefreshGrid, which rebinds the grid from
' ApplicationConfigItems. ApplicationConfigItems is one lazily created object that every action
' reads and writes. Single edits patch the affected grid cells directly, while imports and bulk
' resets rebuild the grid, and ReferenzEditor must be set before the reference import or export.
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Controls.DevEx.clsTaskDialog
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.ViewInfo

Namespace DevEx
Public Class ctlReferenzEditApplicationConfig
    Inherits Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Used both as the grid's RegistryName and as the registry section under which the last import
    ''' and export file paths are stored.
    ''' </summary>
    Const cRegistryName As String = "Forms.ctlReferenzEditApplicationConfig"

    ''' <summary>
    ''' Filled on first access of ApplicationConfigItems and emptied again only by Dispose.
    ''' </summary>
    Private _ApplicationConfigItems As clsApplicationConfigItems = Nothing

    ''' <summary>
    ''' The helper keeps the created menu entries by their ID, so ContextMenuOeffnet can look them
    ''' up again with Eintrag to enable or disable them.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New Standard.DevEx.clsContextMenu

    Private _ContextMenu_List As DXPopupMenu = Nothing
    ''' <summary>
    ''' These IDs are passed to EintragAnlegen for each entry and are the values Menu_Clicked
    ''' converts with CInt and dispatches on, so they must stay unique within the menu.
    ''' </summary>
    Private Const cMenu_List_CopyValue = 600001
    Private Const cMenu_List_Use_True = 600002
    Private Const cMenu_List_Use_False = 600003
    Private Const cMenu_List_LoadFromApplication = 600004
    Private Const cMenu_List_EditItem = 600005

    Private _App As clsApplication = Nothing
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Supplies DataBase.Connection for LoadFromReferenz and SaveToReferenz; both dereference it
    ''' without a check, so it must be assigned before either is called.
    ''' </summary>
    Public Property ReferenzEditor As clsReferenzEditor = Nothing


    Public ReadOnly Property ApplicationConfigItems As clsApplicationConfigItems
        Get
            ' The object is built from the Application in effect at first access; assigning
            ' Application again later does not rebuild it, only Dispose resets the field so the
            ' next access creates a new one.
            If _ApplicationConfigItems Is Nothing Then
                _ApplicationConfigItems = New clsApplicationConfigItems(Application)
            End If
            Return _ApplicationConfigItems
        End Get
    End Property


    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Every assignment re-runs Init, so the grid settings, filter entries and context menu
            ' are set up again each time.
            _App = value
            'Init
            Init()
        End Set
    End Property

    ''' <summary>
    ''' Init & Default Controlconfiguration
    ''' </summary>
    ''' <remarks></remarks>
    Sub Init()

        ' Without an application there is no title, resources or options to read, so the control
        ' stays unconfigured until a non-Nothing value is assigned.
        If Application Is Nothing Then
            Exit Sub
        End If

        'Init Grid
        With GridGroupingControl
            .AppTitle = Application.Version.AppTitle
            .RegistryName = cRegistryName
            .IsReadOnly = True
            ' The two boolean columns keep a fixed width of 90 while the remaining columns are
            ' auto-sized.
            .FixedColumnWidths_Set("IsUseItem", 90)
            .FixedColumnWidths_Set("IsDeprecated", 90)
            .IsUseAutoColumnWidths = True
            .InternContextmenuOnHeaders_Enabled = False
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            ' Captions are keyed by the column names of the table returned by GetDataTable; a
            ' renamed column there would silently keep its raw name here.
            .ColumnCaptions_Set("IsUseItem", "Verwenden")
            .ColumnCaptions_Set("IsDeprecated", "Veraltet")
            .ColumnCaptions_Set("ConfigValue", "Wert")
            .ColumnCaptions_Set("Caption", "Bezeichnung")
            .ColumnCaptions_Set("Description", "Beschreibung")
        End With

        'Init Filter
        With txtFilterHeader
            .Clear()
            ' Only groups with a non-blank description become filter entries, and the enum value 0
            ' is skipped even when it has a description, so 0 never reaches GetDataTable through
            ' the filter.
            For Each Item As clsEnums.eApplicationConfigGroup In [Enum].GetValues(GetType(clsEnums.eApplicationConfigGroup))
                If NZ(clsEnums.GetEnumDescription(Item), "").ToString.Trim = "" Then
                    Continue For
                End If
                If Item = 0 Then Continue For
                .AddItem(CInt(Item), clsEnums.GetEnumDescription(Item), "", Nothing)
            Next
            .IsSorted = True
            ' After sorting by text, the first entry becomes the selected group, which is the
            ' value RefreshGrid later reads from txtFilterHeader.
            .SetFirstValue()
        End With

        ' The menu needs Application for its icons, so it is built only after the Nothing check
        ' above has passed.
        CreateContextMenu()

    End Sub

    Private Sub CreateContextMenu()

        ' The resource files supply the 16x16 icons for the menu entries below; the copy entry has
        ' no icon.
        Dim Ress = Application.NetObjects.RessourcenFiles
        '===> MenueListe
        _ContextMenu_List = _MenuHelfer.MenueAnlegen(GridGroupingControl)

        ' Each entry is tagged with its constant ID and routed to Menu_Clicked, which decides the
        ' action from that ID.
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cMenu_List_CopyValue, "Kopieren", Nothing,
                           "Kopieren", AddressOf Menu_Clicked)
        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cMenu_List_EditItem, "Wert bearbeiten", Ress.GetImage(eIcons16.Bearbeite_Bleistift_rot_16x16),
                           "Wert bearbeiten", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cMenu_List_LoadFromApplication, "Wert aus Anwendung übernehmen", Ress.GetImage(eIcons16.Zauberstab_Aktion_Trigger_Event_Procedure_Kind_16x16),
                           "Wert aus Anwendung übernehmen", AddressOf Menu_Clicked)
        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cMenu_List_Use_True, "Wert verwenden", Ress.GetImage(eIcons16.group_2Personen_blau_16x16),
                           "Wert verwenden", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu_List, cMenu_List_Use_False, "Wert nicht verwenden", Ress.GetImage(eIcons16.puzzle_entfernen_16x16),
                           "Wert nicht verwenden", AddressOf Menu_Clicked)

        ' The grid shows this menu on right-click and raises ContextMenuOeffnet before it opens,
        ' where the entries are enabled by selection count.
        GridGroupingControl.ContextMenuDev = _ContextMenu_List

    End Sub


    ''' <summary>
    ''' Works only when exactly one row is selected: it reads the hidden ID_ConfigValue column,
    ''' looks the item up, opens a typed input dialog, and on OK writes the value through
    ''' ApplicationConfigItems before showing it in the grid.
    ''' </summary>
    Private Sub EditSelectedItem()

        Dim ID As Integer
        Dim Config As clsApplicationConfigItem
        Dim sValue As String = ""

        If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then
            Exit Sub
        End If

        ' Column_DataBaseFieldName maps the data field to the grid's column name; the ID column is
        ' hidden by RefreshGrid but still present in the data.
        ID = GridGroupingControl.AusgewaehlterWert(0, GridGroupingControl.Column_DataBaseFieldName("ID_ConfigValue"))
        Config = ApplicationConfigItems.GetApplicationConfigItem(ID)
        ' An ID unknown to ApplicationConfigItems ends the edit without opening a dialog.
        If Config Is Nothing Then Exit Sub

        sValue = Config.ConfigValue

        Using frmMyInput As New frmInput

            With frmMyInput
                .IsHeaderVisible = True
                .Text = Application.Version.AppTitle
                .HeaderText = Config.Caption
            End With

            ' Only these three data types configure the input; for any other type the dialog opens
            ' with its default input type and no preset Value.
            Select Case Config.ID_DataType
                Case eApplicationConfigItemDataType.Boolean_Bool
                    With frmMyInput
                        .InputType = frmInput.eInputType.Combo
                        .ClearItems()
                        ' Booleans are stored as "0" and "1", so the combo keys must use exactly
                        ' these strings for the current value to preselect.
                        .AddItem("0", "Nein")
                        .AddItem("1", "Ja")
                        .Value = Config.ConfigValue
                    End With
                Case eApplicationConfigItemDataType.Integer_32
                    With frmMyInput
                        ' Only digits are allowed, so negative numbers and separators cannot be
                        ' typed; "-5" or "1.000" cannot be entered.
                        .AllowedChars = "0123456789"
                        .InputType = frmInput.eInputType.Text
                        .Value = Config.ConfigValue
                    End With
                Case eApplicationConfigItemDataType.String_32
                    With frmMyInput
                        .AllowedChars = ""
                        .InputType = frmInput.eInputType.Text
                        .Value = Config.ConfigValue
                    End With
            End Select

            ' On Cancel, neither the item nor the grid changes.
            If frmMyInput.ShowDialog(Me) = DialogResult.OK Then
                ApplicationConfigItems.SetConfigValue(ID, frmMyInput.Value)
                ' The grid shows the value read back from ApplicationConfigItems rather than the
                ' raw dialog input, so grid and item agree after the write.
                sValue = ApplicationConfigItems.GetConfigValue(ID)
                GridGroupingControl.AusgewaehlterWert(0, "ConfigValue") = sValue
            End If

        End Using

    End Sub


    ''' <summary>
    ''' Eintrag im Kontextmenü geklickt
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional sTag As String = "")

        ' The command comes either from the Tag of the clicked DXMenuItem or, when sTag is
        ' non-blank, from sTag, so code can run a command without a menu click; for example sTag
        ' "600002" runs the Use_True branch.
        Dim mySender As DXMenuItem
        Dim lngChoice As Object = Nothing

        If sTag.Trim = "" Then
            mySender = TryCast(sender, DXMenuItem)
            If mySender IsNot Nothing Then
                lngChoice = mySender.Tag
            End If
            ' A sender that is not a DXMenuItem leaves lngChoice Nothing, which fails the number
            ' check and ends the call.
            If IsNumber(lngChoice) = False Then Exit Sub
        Else
            If IsNumber(sTag) = False Then Exit Sub
            lngChoice = sTag
        End If

        ' Lets the popup close and the grid repaint before the chosen action starts.
        Windows.Forms.Application.DoEvents()

        Select Case CInt(lngChoice)

            Case cMenu_List_CopyValue
                ' Clipboard.SetText throws on an empty string, so an empty cell value is skipped.
                If GridGroupingControl.LastContextMenuValue.Length = 0 Then Exit Sub
                Clipboard.SetText(GridGroupingControl.LastContextMenuValue)

            Case cMenu_List_EditItem
                EditSelectedItem()

            ' Reloads the value of each selected row from the running application; rows whose load
            ' returns False keep their old grid value.
            Case cMenu_List_LoadFromApplication
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                Cursor = Cursors.WaitCursor
                UseWaitCursor = True
                Windows.Forms.Application.DoEvents()
                Dim ID As Integer
                Dim Value As String

                ' X is the index within the selection, used both to read the row's ID and to write
                ' its cell; for example, with 3 rows selected X runs 0, 1, 2.
                For X = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                    ID = GridGroupingControl.AusgewaehlterWert(X, GridGroupingControl.Column_DataBaseFieldName("ID_ConfigValue"))
                    If ApplicationConfigItems.LoadFromApplication(ID) Then
                        Value = ApplicationConfigItems.GetConfigValue(ID)
                        GridGroupingControl.AusgewaehlterWert(X, "ConfigValue") = Value
                    End If
                Next

                Cursor = Cursors.Default
                UseWaitCursor = False
                Windows.Forms.Application.DoEvents()

            ' Switches each selected item off; the IsUseItem cell changes only where SetIsUseItem
            ' reports success.
            Case cMenu_List_Use_False
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                Cursor = Cursors.WaitCursor
                UseWaitCursor = True
                Windows.Forms.Application.DoEvents()
                Dim ID As Integer

                For X = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                    ID = GridGroupingControl.AusgewaehlterWert(X, GridGroupingControl.Column_DataBaseFieldName("ID_ConfigValue"))
                    If ApplicationConfigItems.SetIsUseItem(ID, False) Then
                        GridGroupingControl.AusgewaehlterWert(X, "IsUseItem") = False
                    End If
                Next

                Cursor = Cursors.Default
                UseWaitCursor = False
                Windows.Forms.Application.DoEvents()

            ' Same loop as the off branch, switching each selected item on.
            Case cMenu_List_Use_True
                If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

                Cursor = Cursors.WaitCursor
                UseWaitCursor = True
                Windows.Forms.Application.DoEvents()
                Dim ID As Integer

                For X = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                    ID = GridGroupingControl.AusgewaehlterWert(X, GridGroupingControl.Column_DataBaseFieldName("ID_ConfigValue"))
                    If ApplicationConfigItems.SetIsUseItem(ID, True) Then
                        GridGroupingControl.AusgewaehlterWert(X, "IsUseItem") = True
                    End If
                Next

                Cursor = Cursors.Default
                UseWaitCursor = False
                Windows.Forms.Application.DoEvents()

        End Select

        ' Resets the cursor after every branch that reaches the end of the Select, including copy
        ' and edit, which never set a wait cursor.
        Cursor = Cursors.Default
        UseWaitCursor = False
        Windows.Forms.Application.DoEvents()

    End Sub


    Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet

        ' Copy and edit act on a single row and need exactly one selected; the bulk actions need
        ' at least one. For example, with 3 rows selected only the three bulk entries are enabled.
        _MenuHelfer.Eintrag(cMenu_List_CopyValue).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
        _MenuHelfer.Eintrag(cMenu_List_EditItem).Enabled = GridGroupingControl.AnzahlAusgewaehlt = 1
        _MenuHelfer.Eintrag(cMenu_List_Use_False).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(cMenu_List_Use_True).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0
        _MenuHelfer.Eintrag(cMenu_List_LoadFromApplication).Enabled = GridGroupingControl.AnzahlAusgewaehlt > 0

    End Sub


    ''' <summary>
    ''' Gridoptionen entsprechend global setzen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetGridOptions()

        With GridGroupingControl

            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines

            ' Both scroll bars are set to always show.
            .BildlaufWaagerecht = GridEx.eBildlauf.Immer
            .BildlaufSenkrecht = GridEx.eBildlauf.Immer

            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

            'Farbe
            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor

        End With

    End Sub

    ''' <summary>
    ''' Zeigt die Daten an
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshGrid()

        ' The selected filter value is the group's enum value, stored as the item key by Init.
        Dim ID_ConfigGroup As clsEnums.eApplicationConfigGroup = CInt(txtFilterHeader.Value)

        'Gridoptionen entsprechend global setzen
        SetGridOptions()

        'StartUpdate
        GridGroupingControl.BeginUpdate()

        ' Rebinds the grid to a freshly built table for the chosen group, so any earlier in-place
        ' cell edits are replaced by the current state of ApplicationConfigItems.
        GridGroupingControl.SetDataSource(ApplicationConfigItems.GetDataTable(ID_ConfigGroup), False, True)
        GridGroupingControl.SortColumn("Caption", False)

        'Spaltensichtbarkeit setzen
        GridGroupingControl.SpalteSichtbar("ID_ConfigType") = False
        ' The ID columns are hidden but stay in the data, because EditSelectedItem and
        ' Menu_Clicked read ID_ConfigValue from the selected rows.
        GridGroupingControl.SpalteSichtbar("ID_ConfigValue") = False
        GridGroupingControl.SpalteSichtbar("ID_ApplicationConfig") = False
        GridGroupingControl.SpalteSichtbar("ID_DataType") = False

        ' Refresh runs inside BeginUpdate and EndUpdate, so the rebinding, sorting and column
        ' hiding are applied in one repaint.
        GridGroupingControl.Refresh()
        'EndUpdate
        GridGroupingControl.EndUpdate(True)

        'Spaltenbreite onetouch anpassen
        GridGroupingControl.SpaltenbreitenAutomatischAnpassen(400)

    End Sub

    ''' <summary>
    ''' Every change of the group filter rebuilds the grid for the new group.
    ''' </summary>
    Private Sub txtFilterHeader_ValueChanged(ByVal Sender As Object) Handles txtFilterHeader.ValueChanged
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Import einer Anwendungskonfiguration aus einem Excel-File
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadFromExcel()

        ' The dialog starts in the folder of the last imported Excel file, as stored in the
        ' registry under this control's section.
        Dim frm As New OpenFileDialog
        Dim sFileName As String = ""

        With frm
            If _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportExcelApplicationConfig", "").Trim <> "" Then
                .InitialDirectory = Path.GetDirectoryName(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportExcelApplicationConfig", ""))
            End If
            .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx"
            .FilterIndex = 1
            .Title = "Anwendungskonfiguration laden"
            .CheckPathExists = True
            .RestoreDirectory = False
            .CheckFileExists = True
            .Multiselect = False
            ' Cancelling leaves the registry entry, the items and the grid unchanged.
            If Not .ShowDialog(Me) = DialogResult.OK Then Exit Sub
            sFileName = .FileName
            ' The path is stored before the import runs, so the folder is remembered even when
            ' loading the file fails.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportExcelApplicationConfig", sFileName)
        End With

        If Not File.Exists(sFileName) Then Exit Sub
        ' A failed load shows a warning, but the grid is still rebuilt, so it shows whatever state
        ' ApplicationConfigItems holds afterwards.
        If Not ApplicationConfigItems.LoadConfigFromExcelFile(sFileName) Then
            ZeigeMeldung(Nothing, "Anwendungskonfiguration nicht geladen", "Die Anwendungkonfiguration konnte nicht geladen werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
        RefreshGrid()

    End Sub

    ''' <summary>
    ''' Import einer Anwendungskonfiguration aus einem XML-File
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadFromXML()

        ' Same sequence as LoadFromExcel, with an XML filter and its own registry value for the
        ' last folder.
        Dim frm As New OpenFileDialog
        Dim sFileName As String = ""

        With frm

            If _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportXMLApplicationConfig", "").Trim <> "" Then
                .InitialDirectory = Path.GetDirectoryName(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportXMLApplicationConfig", ""))
            End If
            .Filter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
            .FilterIndex = 1
            .Title = "Anwendungskonfiguration laden"
            .CheckPathExists = True
            .RestoreDirectory = False
            .CheckFileExists = True
            .Multiselect = False
            If Not .ShowDialog(Me) = DialogResult.OK Then Exit Sub
            sFileName = .FileName
            ' Stored before the file is loaded, as in the Excel import.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportXMLApplicationConfig", sFileName)

        End With

        If Not File.Exists(sFileName) Then Exit Sub
        If Not ApplicationConfigItems.LoadConfigFromXMLFile(sFileName) Then
            ZeigeMeldung(Nothing, "Anwendungskonfiguration nicht geladen", "Die Anwendungkonfiguration konnte nicht geladen werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
        RefreshGrid()

    End Sub

    ''' <summary>
    ''' Import einer Anwendungskonfiguration aus der Referenz
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadFromReferenz()

        Dim sSQL As String
        Dim ds As DataSet
        Dim ID As Integer

        Using frm As New frmInputItem

            ' The available configurations are the rows of tblUserRefList with this ID_UF, read
            ' through the ReferenzEditor connection.
            sSQL = "SELECT ID_URef AS ID_Config, ItemValue AS Bezeichnung FROM tblUserRefList WHERE ID_UF=101"
            ds = Application.NetObjects.Access.GetDataSet(ReferenzEditor.DataBase.Connection,
                                                   sSQL, 0, False, Nothing, True, 0)
            With frm

                .Title = Application.Version.AppTitle
                .HeaderText = "Anwendungskonfiguration laden"
                .Caption = "Bitte wählen Sie eine Anwendungskonfiguration aus."
                .IsDropDownList = True

                .ClearItems()
                ' The placeholder entry carries tag 0, and a chosen tag of 0 ends the import
                ' below.
                .AddItem("- keine Auswahl -", 0)

                For Each row As DataRow In ds.Tables(0).Rows
                    ' NZ turns a null name into "" and a null ID into 0, so a row with a null ID
                    ' behaves like the placeholder.
                    .AddItem(NZ(row("Bezeichnung"), ""), NZ(row("ID_Config"), 0))
                Next

                .SelectedTag = 0

            End With

            ' Cancel leaves the method inside the Using block, so the RefreshGrid at the end is
            ' skipped as well.
            If Not frm.ShowDialog(Me) = DialogResult.OK Then Exit Sub

            If Not IsNumber(frm.SelectedTag) Then Exit Sub
            ID = frm.SelectedTag
            If ID = 0 Then Exit Sub

            ' The chosen reference ID is loaded into the shared items; failure shows a warning but
            ' does not stop the refresh below.
            If Not ApplicationConfigItems.LoadConfigFromReferenz(ReferenzEditor.DataBase.Connection, ID) Then
                ZeigeMeldung(Nothing, "Anwendungskonfiguration nicht geladen", "Die Anwendungkonfiguration konnte nicht geladen werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If

        End Using

        ' Runs for any confirmed non-zero selection, whether the load succeeded or not.
        RefreshGrid()

    End Sub

    ''' <summary>
    ''' Export einer Anwendungskonfiguration nach Excel
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveToExcel()

        Dim frm As New SaveFileDialog
        Dim strUeber As String = ""
        Dim sFileName As String = ""

        With frm
            .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx"
            .FilterIndex = 1
            ' The last export path prefills both the folder and the file name of the save dialog.
            strUeber = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportExcelApplicationConfig", "")
            If strUeber.Trim <> "" Then .InitialDirectory = Path.GetDirectoryName(strUeber) : .FileName = Path.GetFileName(strUeber)
            .Title = "Anwendungskonfiguration exportieren"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "xlsx"
            If Not .ShowDialog(Me) = DialogResult.OK Then Exit Sub
            sFileName = .FileName
            If sFileName = "" Then Exit Sub
        End With

        ' The path is stored before anything is written, so it is remembered even when the export
        ' fails.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportExcelApplicationConfig", sFileName)

        ' An existing file is deleted before writing; if it is still present afterwards, an error
        ' is shown and nothing is written.
        If File.Exists(sFileName) Then
            File.Delete(sFileName)
        End If
        If File.Exists(sFileName) Then
            Application.ShowMsgBox_Error("Vorhandene Datei nicht gelöscht", "Die bereits vorhandene Datei konnte nicht gelöscht werden.")
            Exit Sub
        End If
        ' Export does not change the items, so the grid is left as it is.
        If Not ApplicationConfigItems.WriteConfigToExcelFile(sFileName) Then
            ZeigeMeldung(Nothing, "Anwendungskonfiguration nicht gespeichert", "Die Anwendungkonfiguration konnte nicht gespeichert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ZeigeMeldung(Nothing, "Anwendungskonfiguration gespeichert", "Die Anwendungkonfiguration wurde gespeichert.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

    End Sub


    ''' <summary>
    ''' Export einer Anwendungskonfiguration nach XML
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveToXML()

        Dim frm As New SaveFileDialog
        Dim strUeber As String = ""
        Dim sFileName As String = ""

        With frm
            .Filter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
            .FilterIndex = 1
            ' Same sequence as SaveToExcel, with an XML filter and its own registry value for the
            ' last path.
            strUeber = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportXMLApplicationConfig", "")
            If strUeber.Trim <> "" Then .InitialDirectory = Path.GetDirectoryName(strUeber) : .FileName = Path.GetFileName(strUeber)
            .Title = "Anwendungskonfiguration exportieren"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.xml"
            If Not .ShowDialog(Me) = DialogResult.OK Then Exit Sub
            sFileName = .FileName
            If sFileName = "" Then Exit Sub
        End With

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportXMLApplicationConfig", sFileName)

        ' As in the Excel export, an existing file must be gone before WriteConfigToXMLFile runs.
        If File.Exists(sFileName) Then
            File.Delete(sFileName)
        End If
        If File.Exists(sFileName) Then
            Application.ShowMsgBox_Error("Vorhandene Datei nicht gelöscht", "Die bereits vorhandene Datei konnte nicht gelöscht werden.")
            Exit Sub
        End If
        If Not ApplicationConfigItems.WriteConfigToXMLFile(sFileName) Then
            ZeigeMeldung(Nothing, "Anwendungskonfiguration nicht gespeichert", "Die Anwendungkonfiguration konnte nicht gespeichert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ZeigeMeldung(Nothing, "Anwendungskonfiguration gespeichert", "Die Anwendungkonfiguration wurde gespeichert.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

    End Sub

    ''' <summary>
    ''' Export einer Anwendungskonfiguration in die Referenz
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveToReferenz()

        Dim sSQL As String
        Dim ds As DataSet
        Dim ID As Integer

        Using frm As New frmInputItem

            ' Offers the same list of reference configurations as LoadFromReferenz; the choice
            ' names the entry that receives the current items.
            sSQL = "SELECT ID_URef AS ID_Config, ItemValue AS Bezeichnung FROM tblUserRefList WHERE ID_UF=101"
            ds = Application.NetObjects.Access.GetDataSet(ReferenzEditor.DataBase.Connection,
                                                   sSQL, 0, False, Nothing, True, 0)
            With frm

                .Title = Application.Version.AppTitle
                .HeaderText = "Anwendungskonfiguration speichern"
                .Caption = "Bitte wählen Sie eine Anwendungskonfiguration aus."
                .IsDropDownList = True

                .ClearItems()
                .AddItem("- keine Auswahl -", 0)

                For Each row As DataRow In ds.Tables(0).Rows
                    .AddItem(NZ(row("Bezeichnung"), ""), NZ(row("ID_Config"), 0))
                Next

                .SelectedTag = 0

            End With

            If Not frm.ShowDialog(Me) = DialogResult.OK Then Exit Sub

            If Not IsNumber(frm.SelectedTag) Then Exit Sub
            ID = frm.SelectedTag
            ' The placeholder's tag 0 means no target, so nothing is written.
            If ID = 0 Then Exit Sub


            ' Writing to the reference leaves the items unchanged, so unlike the import there is
            ' no RefreshGrid.
            If Not ApplicationConfigItems.WriteConfigToReferenz(ReferenzEditor.DataBase.Connection, ID) Then
                ZeigeMeldung(Nothing, "Anwendungskonfiguration nicht übernommen", "Die Anwendungkonfiguration konnte nicht in der Referenz gespeichert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                ZeigeMeldung(Nothing, "Anwendungskonfiguration übernommen", "Die Anwendungkonfiguration wurde in die Referenz übernommen.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Setzt alle Werte der Anwendungskonfiguration zurück auf die aktuelle Anwendung
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetDataAllItems()

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        Windows.Forms.Application.DoEvents()
        ' Passes False here and True in SetDataCheckedItems; because the values change in bulk,
        ' the whole grid is rebuilt instead of patching single cells.
        ApplicationConfigItems.LoadFromApplication(False)
        RefreshGrid()
        Cursor = Cursors.Default
        UseWaitCursor = False
        Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Setzt alle geprüften Werte der Anwendungskonfiguration zurück auf die aktuelle Anwendung
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetDataCheckedItems()

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        Windows.Forms.Application.DoEvents()
        ' Same sequence as SetDataAllItems, differing only in the flag passed to
        ' LoadFromApplication.
        ApplicationConfigItems.LoadFromApplication(True)
        RefreshGrid()
        Cursor = Cursors.Default
        UseWaitCursor = False
        Windows.Forms.Application.DoEvents()

    End Sub


    Public Overloads Sub Dispose()

        ' Releases the items object and clears the field, so a later access of
        ' ApplicationConfigItems builds a new one from the current Application.
        If _ApplicationConfigItems IsNot Nothing Then
            _ApplicationConfigItems.Dispose()
        End If
        _ApplicationConfigItems = Nothing

    End Sub

    Private Sub GridGroupingControl_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick

        ' Only a left double-click on a row with a non-negative index starts the edit;
        ' EditSelectedItem then still requires exactly one selected row.
        If Not Button = MouseButtons.Left Then Exit Sub
        If RowIndex < 0 Then Exit Sub

        EditSelectedItem()

    End Sub
End Class
End Namespace
