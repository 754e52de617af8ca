' A user control that shows one group of application configuration entries in a grid and lets the
' user edit them, switch their use on or off, take their current values from the running
' application, and import or export the set as Excel, XML or a reference-database entry. Assigning
' Application runs Init, which sets up the grid, fills the group filter and builds the context
' menu. Each change of the filter calls RefreshGrid, which rebinds the grid to the DataTable that
' the cached ApplicationConfigItems collection returns for the chosen group. Edits go to that
' collection first. Then the value it reports back is written into the matching grid record, so
' the collection and the grid stay in step without a full reload. The import and reference-load
' methods instead finish with a full RefreshGrid.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.GridGroupingEx
Imports NORNERIO.Standard.RessourcenFiles
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Public Class ctlReferenzEditApplicationConfig

    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Registry section name. It is passed to the grid for its stored layout and used as the key
    ''' section for the last import and export file paths.
    ''' </summary>
    Const cRegistryName As String = "Forms.ctlReferenzEditApplicationConfig"

    ''' <summary>
    ''' Built on first access through ApplicationConfigItems and shared by every edit, import and
    ''' export method here. Dispose is the only place that clears it.
    ''' </summary>
    Dim _ApplicationConfigItems As clsApplicationConfigItems = Nothing

#Region "Kontextmenü"

    ''' <summary>
    ''' Declared WithEvents so that _ContextMenu_List_Opening can enable or disable its items each
    ''' time the menu opens.
    ''' </summary>
    Private WithEvents _ContextMenu_List As New ContextMenuStrip

    ''' <summary>
    ''' Each menu ID serves twice: its string form is the item's key, which the Opening handler uses
    ''' to look the item up, and its value is matched in Menu_Clicked. Keep both uses in line when
    ''' adding an entry.
    ''' </summary>
    Const cMenu_List_CopyValue As Integer = 600001
    Const cMenu_List_Use_True As Integer = 600002
    Const cMenu_List_Use_False As Integer = 600003
    Const cMenu_List_LoadFromApplication As Integer = 600004
    Const cMenu_List_EditItem As Integer = 600005

#End Region

    Dim _App As clsApplication = Nothing
    ''' <summary>
    ''' Supplies the database connection for LoadFromReferenz and SaveToReferenz. It must be set
    ''' before either of them is called.
    ''' </summary>
    Public Property ReferenzEditor As clsReferenzEditor = Nothing


    ''' <summary>
    ''' Lazily creates the collection from whatever Application holds at first access. A later
    ''' Application assignment does not rebuild it; only Dispose clears the field, and the next
    ''' access then builds a new one.
    ''' </summary>
    Public ReadOnly Property ApplicationConfigItems() As clsApplicationConfigItems
        Get
            If _ApplicationConfigItems Is Nothing Then
                _ApplicationConfigItems = New clsApplicationConfigItems(Me.Application)
            End If
            Return _ApplicationConfigItems
        End Get
    End Property


    ''' <summary>
    ''' The setter calls Init on every assignment, so assigning the application again rebuilds the
    ''' filter items and the context menu.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            Init()
        End Set
    End Property

    ''' <summary>
    ''' Does nothing while no application is set, because the captions, title and icons below all
    ''' come from it. The grid is set read-only, so values change only through the dialog and menu
    ''' actions, never by typing in cells.
    ''' </summary>
    Public Sub Init()
        If Application Is Nothing Then
            Exit Sub
        End If
        With GridGroupingControl
            .AppTitle = Application.Version.AppTitle
            .RegistryName = cRegistryName
            .IsReadOnly = True
            ' The two Boolean columns keep a fixed width of 90 while the other columns size
            ' themselves automatically.
            .FixedColumnWidths_Set("IsUseItem", 90)
            .FixedColumnWidths_Set("IsDeprecated", 90)
            .IsUseAutoColumnWidths = True
            .InternContextmenuOnHeaders_Enabled = False
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False

            .ColumnCaptions_Set("IsUseItem", "Verwenden")
            .ColumnCaptions_Set("IsDeprecated", "Veraltet")
            .ColumnCaptions_Set("ConfigValue", "Wert")
            .ColumnCaptions_Set("Caption", "Bezeichnung")
            .ColumnCaptions_Set("Description", "Beschreibung")
        End With

        ' Fills the filter with one entry per config group, keyed by the enum's integer value.
        ' RefreshGrid later converts that key back into the group.
        With txtFilterHeader
            .Clear()
            For Each eGroup As clsEnums.eApplicationConfigGroup In [Enum].GetValues(GetType(clsEnums.eApplicationConfigGroup))
                ' Groups without a description would give a blank filter entry, so they are
                ' skipped, as is the NichtDefiniert group.
                If NZ(clsEnums.GetEnumDescription(eGroup), "").ToString.Trim = "" Then Continue For
                If eGroup = clsEnums.eApplicationConfigGroup.NichtDefiniert Then Continue For
                .AddItem(CInt(eGroup), clsEnums.GetEnumDescription(eGroup), "", Nothing)
            Next
            .IsSorted = True
            ' Preselects the first entry of the sorted list, so the filter already holds a group
            ' key when RefreshGrid first runs.
            .SetFirstValue()
        End With

        CreateContextMenu()
    End Sub


    ''' <summary>
    ''' Clears the menu before adding items, which lets the repeated Init calls from the Application
    ''' setter rebuild it without duplicate entries. Every item is routed to Menu_Clicked, and the
    ''' finished menu is attached to the grid.
    ''' </summary>
    Private Sub CreateContextMenu()
        Dim oControls As New clsControls

        With _ContextMenu_List
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        oControls.AddToolStripMenuItem(_ContextMenu_List, cMenu_List_CopyValue.ToString, "Kopieren", cMenu_List_CopyValue, Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Page_Copy), "Kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        oControls.AddToolStripSeparator(_ContextMenu_List, "", Nothing)

        oControls.AddToolStripMenuItem(_ContextMenu_List, cMenu_List_EditItem.ToString, "Wert bearbeiten", cMenu_List_EditItem, Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Element_edit), "Wert bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        oControls.AddToolStripMenuItem(_ContextMenu_List, cMenu_List_LoadFromApplication.ToString, "Wert aus Anwendung übernehmen", cMenu_List_LoadFromApplication, Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Arrow_refresh), "Wert aus Anwendung übernehmen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        oControls.AddToolStripSeparator(_ContextMenu_List, "", Nothing)


        oControls.AddToolStripMenuItem(_ContextMenu_List, cMenu_List_Use_True.ToString, "Wert verwenden", cMenu_List_Use_True, Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Element_checked), "Wert verwenden", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        oControls.AddToolStripMenuItem(_ContextMenu_List, cMenu_List_Use_False.ToString, "Wert nicht verwenden", cMenu_List_Use_False, Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Element_unchecked), "Wert nicht verwenden", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        GridGroupingControl.ContextMenuStrip = _ContextMenu_List
    End Sub

    ''' <summary>
    ''' Works only when exactly one record is selected. It reads that record's ID_ConfigValue field
    ''' and looks the item up in the collection; an ID the collection does not know ends the method
    ''' without a dialog.
    ''' </summary>
    Private Sub EditSelectedItem()
        Dim oItem As clsApplicationConfigItem
        Dim iID_ApplicationConfig As Integer
        Dim sValue As String = ""

        If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub

        iID_ApplicationConfig = CInt(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item(GridGroupingControl.Column_DataBaseFieldName("ID_ConfigValue")))

        oItem = ApplicationConfigItems.GetApplicationConfigItem(iID_ApplicationConfig)
        If oItem Is Nothing Then
            Exit Sub
        End If
        sValue = oItem.ConfigValue

        Dim frmEingabe As New Standard.Components.Forms.frmInput
        With frmEingabe
            .IsHeaderVisible = True
            .Text = Application.Version.AppTitle
            .HeaderText = oItem.Caption
        End With

        ' The input dialog is shaped by the item's data type. Booleans become a Nein/Ja dropdown
        ' keyed "0"/"1", integers a textbox that accepts digits only, and text a textbox without a
        ' character limit.
        Select Case oItem.ID_DataType
            Case clsEnums.eDataType.eBoolean
                frmEingabe.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
                frmEingabe.ClearItems()
                frmEingabe.AddItem("0", "Nein")
                frmEingabe.AddItem("1", "Ja")
                frmEingabe.Value = oItem.ConfigValue
            Case clsEnums.eDataType.eInteger
                frmEingabe.AllowedChars = "0123456789"
                frmEingabe.Type = Standard.Controls.Eingabe.eType.Textbox
                frmEingabe.Value = oItem.ConfigValue
            Case clsEnums.eDataType.eText
                frmEingabe.AllowedChars = ""
                frmEingabe.Type = Standard.Controls.Eingabe.eType.Textbox
                frmEingabe.Value = oItem.ConfigValue
        End Select

        ' On OK the value is stored through the collection and then read back from it. The grid
        ' cell therefore shows what the collection holds after SetConfigValue, not the raw dialog
        ' text.
        If frmEingabe.ShowDialog = Windows.Forms.DialogResult.OK Then
            ApplicationConfigItems.SetConfigValue(iID_ApplicationConfig, frmEingabe.Value)

            sValue = ApplicationConfigItems.GetConfigValue(iID_ApplicationConfig)
            GridGroupingControl.Table.SelectedRecords(0).Record.SetValue(GridGroupingControl.Column_DataBaseFieldName("ConfigValue"), sValue)
        End If
        ' The dialog is disposed whether the user confirmed or cancelled.
        frmEingabe.Dispose()

    End Sub

#Region "Kontextmenü - Eventserver"
    ''' <summary>
    ''' Finds the menu ID either from the optional sTag or, when sTag is blank, from the Tag of the
    ''' clicked ToolStripMenuItem. A sender that is not a menu item, or a tag that is not numeric,
    ''' ends the call quietly.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal sTag As String = "")
        Dim oTag As Object = Nothing

        If sTag.Trim = "" Then
            Dim oMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If Not oMenuItem Is Nothing Then oTag = oMenuItem.Tag
            If Not IsNumber(oTag) Then Exit Sub
        Else
            If Not IsNumber(sTag) Then Exit Sub
            oTag = sTag
        End If

        ' Processes pending messages so the menu can close and repaint before a possibly long
        ' action starts.
        System.Windows.Forms.Application.DoEvents()
        Select Case CInt(oTag)

            Case cMenu_List_CopyValue
                ' Copies the cell value the grid recorded at the last context-menu opening. An
                ' empty value leaves the clipboard untouched.
                If GridGroupingControl.LastContextMenuValue.Length = 0 Then Exit Sub
                System.Windows.Forms.Clipboard.SetText(GridGroupingControl.LastContextMenuValue)

            Case cMenu_List_EditItem
                EditSelectedItem()

            ' Processes every selected record, not just one. A record's ConfigValue cell is
            ' updated only when LoadFromApplication reports success for its ID, so records that
            ' failed keep their old display.
            Case cMenu_List_LoadFromApplication
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                Me.Cursor = Cursors.WaitCursor
                Me.UseWaitCursor = True
                System.Windows.Forms.Application.DoEvents()

                Dim iID_ApplicationConfig As Integer
                Dim sValue As String
                For iRow As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    iID_ApplicationConfig = CInt(GridGroupingControl.Table.SelectedRecords(iRow).Record.GetData.Item(GridGroupingControl.Column_DataBaseFieldName("ID_ConfigValue")))
                    If ApplicationConfigItems.LoadFromApplication(iID_ApplicationConfig) = True Then
                        sValue = ApplicationConfigItems.GetConfigValue(iID_ApplicationConfig)
                        GridGroupingControl.Table.SelectedRecords(iRow).Record.SetValue(GridGroupingControl.Column_DataBaseFieldName("ConfigValue"), sValue)
                    End If
                Next
                Me.Cursor = Cursors.Default
                Me.UseWaitCursor = False
                System.Windows.Forms.Application.DoEvents()

            ' Switches off use for every selected record. The IsUseItem cell changes only where
            ' the collection reports that the flag was set.
            Case cMenu_List_Use_False
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                Me.Cursor = Cursors.WaitCursor
                Me.UseWaitCursor = True
                System.Windows.Forms.Application.DoEvents()

                Dim iID_ApplicationConfig As Integer
                For iRow As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    iID_ApplicationConfig = CInt(GridGroupingControl.Table.SelectedRecords(iRow).Record.GetData.Item(GridGroupingControl.Column_DataBaseFieldName("ID_ConfigValue")))
                    If ApplicationConfigItems.SetIsUseItem(iID_ApplicationConfig, False) = True Then
                        GridGroupingControl.Table.SelectedRecords(iRow).Record.SetValue(GridGroupingControl.Column_DataBaseFieldName("IsUseItem"), False)
                    End If
                Next
                Me.Cursor = Cursors.Default
                Me.UseWaitCursor = False
                System.Windows.Forms.Application.DoEvents()

            ' Mirrors the previous case with True. For example, with three rows selected and the
            ' second ID rejected by SetIsUseItem, only rows 0 and 2 show True afterwards.
            Case cMenu_List_Use_True
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

                Me.Cursor = Cursors.WaitCursor
                Me.UseWaitCursor = True
                System.Windows.Forms.Application.DoEvents()

                Dim iID_ApplicationConfig As Integer
                For iRow As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    iID_ApplicationConfig = CInt(GridGroupingControl.Table.SelectedRecords(iRow).Record.GetData.Item(GridGroupingControl.Column_DataBaseFieldName("ID_ConfigValue")))
                    If ApplicationConfigItems.SetIsUseItem(iID_ApplicationConfig, True) = True Then
                        GridGroupingControl.Table.SelectedRecords(iRow).Record.SetValue(GridGroupingControl.Column_DataBaseFieldName("IsUseItem"), True)
                    End If
                Next
                Me.Cursor = Cursors.Default
                Me.UseWaitCursor = False
                System.Windows.Forms.Application.DoEvents()

            Case Else
        End Select
        ' Resets the cursor for every path that reaches the end of the method. The earlier Exit
        ' Sub branches leave before the wait cursor is ever set, so they need no reset.
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

#End Region

    ''' <summary>
    ''' Copy and edit need exactly one selected record, matching the check in EditSelectedItem. The
    ''' bulk actions need at least one. With no selection, all five items are disabled.
    ''' </summary>
    Private Sub _ContextMenu_List_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_List.Opening
        _ContextMenu_List.Items.Item(cMenu_List_CopyValue.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu_List.Items.Item(cMenu_List_EditItem.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu_List.Items.Item(cMenu_List_Use_False.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu_List.Items.Item(cMenu_List_Use_True.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu_List.Items.Item(cMenu_List_LoadFromApplication.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
    End Sub


    ''' <summary>
    ''' Reads grid colours, lines, item size and font from the application options. It runs on every
    ''' RefreshGrid, so option changes take effect on the next rebind.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingControl
            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines

            .TableControl.HScroll = True
            .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic
            .TableControl.VScroll = True
            .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic

            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor
        End With
    End Sub

    ''' <summary>
    ''' Converts the filter's current key back into a config group and rebinds the grid to that
    ''' group's rows. The update is wrapped in BeginUpdate/EndUpdate so the grid redraws only once.
    ''' </summary>
    Public Sub RefreshGrid()
        Dim eGroup As clsEnums.eApplicationConfigGroup = CInt(txtFilterHeader.Value)

        SetGridOptions()
        GridGroupingControl.BeginUpdate()

        ' A fresh DataTable is bound each time, so any cell values set directly on records earlier
        ' are replaced by what the collection now returns.
        GridGroupingControl.SetDataSource(ApplicationConfigItems.GetDataTable(eGroup), False, True)
        GridGroupingControl.SortColumn("Caption", False)

        ' Bitte daran denken, die Spalte auch in Designer -> Eigenschaften des Grid -> StandardColumns zu löschen, da die Werte sonst immer wiederhergestellt werden.
        GridGroupingControl.TableDescriptor.VisibleColumns.Remove("ID_ConfigType")
        ' Hidden after binding because SetDataSource brings the columns back. EditSelectedItem and
        ' the menu actions still read ID_ConfigValue from the record data, so the column must stay
        ' in the table even though it is not visible.
        GridGroupingControl.TableDescriptor.VisibleColumns.Remove("ID_ConfigValue")
        GridGroupingControl.TableDescriptor.VisibleColumns.Remove("ID_ApplicationConfig")
        GridGroupingControl.TableDescriptor.VisibleColumns.Remove("ID_DataType")

        GridGroupingControl.Refresh()
        GridGroupingControl.EndUpdate(True)
    End Sub

    ''' <summary>
    ''' Every group change in the filter rebinds the grid.
    ''' </summary>
    Private Sub txtFilterHeader_ValueChanged(ByVal Sender As Object) Handles txtFilterHeader.ValueChanged
        RefreshGrid()
    End Sub


    ''' <summary>
    ''' Opens the folder of the last imported Excel file, taken from the registry, when one is
    ''' stored. The chosen path is saved before the import runs, so the next dialog opens there even
    ''' if the import fails.
    ''' </summary>
    Public Sub LoadFromExcel()
        Const sRegelWerkDateiFilter As String = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx"
        Dim oFileDialog As New OpenFileDialog
        Dim sImportDatei As String = ""

        With oFileDialog
            If _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportExcelApplicationConfig", "").Trim <> "" Then .InitialDirectory = System.IO.Path.GetDirectoryName(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportExcelApplicationConfig", ""))

            .Filter = sRegelWerkDateiFilter
            .FilterIndex = 1
            .Title = "Anwendungskonfiguration laden"
            .CheckPathExists = True
            .RestoreDirectory = False
            .CheckFileExists = True
            .Multiselect = False
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                sImportDatei = .FileName
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportExcelApplicationConfig", sImportDatei)
            Else
                Exit Sub
            End If
        End With

        ' The grid is refreshed after the import whether it succeeded or not. A failure shows a
        ' warning first.
        If Not System.IO.File.Exists(sImportDatei) = True Then Exit Sub
        If ApplicationConfigItems.LoadConfigFromExcelFile(sImportDatei) = False Then
            System.Windows.Forms.MessageBox.Show("Die Anwendungkonfiguration konnte nicht geladen werden.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Same flow as LoadFromExcel, with an XML filter and its own registry key. The two formats
    ''' therefore remember their folders separately.
    ''' </summary>
    Public Sub LoadFromXML()
        Const sRegelWerkDateiFilter As String = "Extensible Markup Language-Dateien (*.xml)|*.xml"
        Dim oFileDialog As New OpenFileDialog
        Dim sImportDatei As String = ""

        With oFileDialog
            If _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportXMLApplicationConfig", "").Trim <> "" Then .InitialDirectory = System.IO.Path.GetDirectoryName(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportXMLApplicationConfig", ""))

            .Filter = sRegelWerkDateiFilter
            .FilterIndex = 1
            .Title = "Anwendungskonfiguration laden"
            .CheckPathExists = True
            .RestoreDirectory = False
            .CheckFileExists = True
            .Multiselect = False
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                sImportDatei = .FileName
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportXMLApplicationConfig", sImportDatei)
            Else
                Exit Sub
            End If
        End With

        If Not System.IO.File.Exists(sImportDatei) = True Then Exit Sub
        If ApplicationConfigItems.LoadConfigFromXMLFile(sImportDatei) = False Then
            System.Windows.Forms.MessageBox.Show("Die Anwendungkonfiguration konnte nicht geladen werden.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Lists the stored configurations from tblUserRefList rows with ID_UF=101 in a dropdown, then
    ''' loads the chosen one into the collection over the ReferenzEditor connection.
    ''' </summary>
    Public Sub LoadFromReferenz()
        Dim frmEingabe As New Standard.Controls.frmInputItem
        Dim oDataSet As System.Data.DataSet

        Dim oItem As ListViewItem
        Dim oValue As ListViewItem
        Dim iID_Config As Integer

        oDataSet = Application.NetObjects.Access.GetDataSet(ReferenzEditor.DataBase.Connection, "SELECT ID_URef AS ID_Config, ItemValue AS Bezeichnung FROM tblUserRefList WHERE ID_UF=101", 0, False, Nothing, True, 0)

        With frmEingabe
            .Title = Me.Application.Version.AppTitle
            .HeaderText = "Anwendungskonfiguration laden"
            .Caption = "Bitte wählen Sie eine Anwendungskonfiguration aus."
        End With

        ' The first entry, "- keine Auswahl -" with tag 0, is preselected. Choosing it,
        ' cancelling, or picking a row whose ID is null (which NZ turns into 0) all end the method
        ' without loading anything.
        With frmEingabe.ComboBox
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Clear()
            oItem = New ListViewItem
            With oItem
                .Text = "- keine Auswahl -"
                .Tag = 0
            End With
            .Items.Add(oItem)

            ' ListViewItems are used as the combo entries, with Text shown through DisplayMember
            ' and the configuration ID carried in Tag.
            For Each oRow As Data.DataRow In oDataSet.Tables(0).Rows
                oValue = New ListViewItem

                With oValue
                    .Text = CStr(NZ(oRow.Item("Bezeichnung"), ""))
                    .Tag = NZ(oRow.Item("ID_Config"), 0)
                End With

                .Items.Add(oValue)
            Next
            .DisplayMember = "Text"
            .ValueMember = "Tag"

            .SelectedItem = oItem
        End With

        If frmEingabe.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

        oItem = CType(frmEingabe.ComboBox.SelectedItem, ListViewItem)
        If Not IsNumber(oItem.Tag) Then Exit Sub
        iID_Config = CInt(oItem.Tag)

        If iID_Config = 0 Then Exit Sub

        If ApplicationConfigItems.LoadConfigFromReferenz(ReferenzEditor.DataBase.Connection, iID_Config) = False Then
            System.Windows.Forms.MessageBox.Show("Die Anwendungkonfiguration konnte nicht geladen werden.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' The grid is rebuilt even after a failed load, after the warning has been shown.
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Unlike the import dialogs, this one also prefills the last exported file name and restores
    ''' the working directory afterwards.
    ''' </summary>
    Public Sub SaveToExcel()
        Const sRegelWerkDateiFilter As String = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx"
        Dim oFileDialog As New SaveFileDialog
        Dim sExportDatei As String = ""
        Dim sLastExportDatei As String = ""

        With oFileDialog
            .Filter = sRegelWerkDateiFilter
            .FilterIndex = 1
            sLastExportDatei = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportExcelApplicationConfig", "")
            If sLastExportDatei.Trim <> "" Then
                .InitialDirectory = System.IO.Path.GetDirectoryName(sLastExportDatei)
                .FileName = System.IO.Path.GetFileName(sLastExportDatei)
            End If
            .Title = "Anwendungskonfiguration exportieren"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "xlsx"

            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                sExportDatei = .FileName
            Else
                Exit Sub
            End If
            If sExportDatei = "" Then Exit Sub
        End With

        ' The path is remembered before the file is written, so a failed export still becomes the
        ' next default.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportExcelApplicationConfig", sExportDatei)

        ' Any existing file at the path is deleted first, so the export always writes a new file.
        ' If the file still exists after deletion, the method stops with an error instead of
        ' writing over it.
        If System.IO.File.Exists(sExportDatei) Then System.IO.File.Delete(sExportDatei)
        If System.IO.File.Exists(sExportDatei) Then
            Application.ShowMsgBox_Error("Die bereits vorhandene Datei konnte nicht gelöscht werden.")
            Exit Sub
        End If

        ' Each outcome gets its own message: a warning on failure, a confirmation on success.
        If ApplicationConfigItems.WriteConfigToExcelFile(sExportDatei) = False Then
            System.Windows.Forms.MessageBox.Show("Die Anwendungkonfiguration konnte nicht gespeichert werden.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        System.Windows.Forms.MessageBox.Show("Die Anwendungkonfiguration wurde gespeichert.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Same flow as SaveToExcel, but writes XML under its own registry key.
    ''' </summary>
    Public Sub SaveToXML()
        Const sRegelWerkDateiFilter As String = "Extensible Markup Language-Dateien (*.xml)|*.xml"
        Dim oFileDialog As New SaveFileDialog
        Dim sExportDatei As String = ""
        Dim sLastExportDatei As String = ""

        With oFileDialog
            .Filter = sRegelWerkDateiFilter
            .FilterIndex = 1
            sLastExportDatei = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportXMLApplicationConfig", "")
            If sLastExportDatei.Trim <> "" Then
                .InitialDirectory = System.IO.Path.GetDirectoryName(sLastExportDatei)
                .FileName = System.IO.Path.GetFileName(sLastExportDatei)
            End If
            .Title = "Anwendungskonfiguration exportieren"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.xml"

            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                sExportDatei = .FileName
            Else
                Exit Sub
            End If
            If sExportDatei = "" Then Exit Sub
        End With

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastExportXMLApplicationConfig", sExportDatei)

        If System.IO.File.Exists(sExportDatei) Then System.IO.File.Delete(sExportDatei)
        If System.IO.File.Exists(sExportDatei) Then
            Application.ShowMsgBox_Error("Die bereits vorhandene Datei konnte nicht gelöscht werden.")
            Exit Sub
        End If

        If ApplicationConfigItems.WriteConfigToXMLFile(sExportDatei) = False Then
            System.Windows.Forms.MessageBox.Show("Die Anwendungkonfiguration konnte nicht gespeichert werden.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        System.Windows.Forms.MessageBox.Show("Die Anwendungkonfiguration wurde gespeichert.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Uses the same reference list and "- keine Auswahl -" guard as LoadFromReferenz, but writes
    ''' the current collection into the chosen entry. The grid is not refreshed, because the
    ''' displayed data does not change.
    ''' </summary>
    Public Sub SaveToReferenz()
        Dim frmEingabe As New Standard.Controls.frmInputItem
        Dim oDataSet As System.Data.DataSet

        Dim oItem As ListViewItem
        Dim oValue As ListViewItem
        Dim iID_Config As Integer


        oDataSet = Application.NetObjects.Access.GetDataSet(ReferenzEditor.DataBase.Connection, "SELECT ID_URef AS ID_Config, ItemValue AS Bezeichnung FROM tblUserRefList WHERE ID_UF=101", 0, False, Nothing, True, 0)

        With frmEingabe
            .Title = Me.Application.Version.AppTitle
            .HeaderText = "Anwendungskonfiguration speichern"
            .Caption = "Bitte wählen Sie eine Anwendungskonfiguration aus."
        End With

        With frmEingabe.ComboBox
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Clear()
            oItem = New ListViewItem
            With oItem
                .Text = "- keine Auswahl -"
                .Tag = 0
            End With
            .Items.Add(oItem)

            For Each oRow As Data.DataRow In oDataSet.Tables(0).Rows
                oValue = New ListViewItem

                With oValue
                    .Text = CStr(NZ(oRow.Item("Bezeichnung"), ""))
                    .Tag = NZ(oRow.Item("ID_Config"), 0)
                End With

                .Items.Add(oValue)
            Next
            .DisplayMember = "Text"
            .ValueMember = "Tag"

            .SelectedItem = oItem
        End With

        If frmEingabe.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

        oItem = CType(frmEingabe.ComboBox.SelectedItem, ListViewItem)
        If Not IsNumber(oItem.Tag) Then Exit Sub
        iID_Config = CInt(oItem.Tag)

        If iID_Config = 0 Then Exit Sub

        If ApplicationConfigItems.WriteConfigToReferenz(ReferenzEditor.DataBase.Connection, iID_Config) = False Then
            System.Windows.Forms.MessageBox.Show("Die Anwendungkonfiguration konnte nicht in der Referenz gespeichert werden.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        System.Windows.Forms.MessageBox.Show("Die Anwendungkonfiguration wurde in die Referenz übernommen.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Calls LoadFromApplication with False and then rebuilds the grid, with the wait cursor shown
    ''' during the work.
    ''' </summary>
    Public Sub SetDataAllItems()
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()

        ApplicationConfigItems.LoadFromApplication(False)
        RefreshGrid()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Differs from SetDataAllItems only in passing True to LoadFromApplication.
    ''' </summary>
    Public Sub SetDataCheckedItems()
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()

        ApplicationConfigItems.LoadFromApplication(True)
        RefreshGrid()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Releases the cached collection and clears the field. Any later access to
    ''' ApplicationConfigItems then creates a new collection from the current Application.
    ''' </summary>
    Public Overloads Sub Dispose()
        If Not _ApplicationConfigItems Is Nothing Then _ApplicationConfigItems.Dispose()
        _ApplicationConfigItems = Nothing
    End Sub

    ''' <summary>
    ''' Opens the edit dialog on left double-clicks only. Row indices below 2 give a negative iRow
    ''' and are ignored; for example RowIndex 1 gives -1 and nothing happens, while RowIndex 2 gives
    ''' 0 and the edit starts. The edit acts on the grid's current selection, not on iRow.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellDoubleClick(ByVal sender As Object, ByVal e As GridTableControlCellClickEventArgs) Handles GridGroupingControl.TableControlCellDoubleClick
        If e.Inner.MouseEventArgs.Button <> MouseButtons.Left Then Exit Sub

        Dim iRow As Integer = e.Inner.RowIndex - 2
        If iRow < 0 Then Exit Sub
        EditSelectedItem()
    End Sub

End Class
