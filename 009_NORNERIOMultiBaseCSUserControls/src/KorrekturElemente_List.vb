''' <summary>
''' Shows correction entries from a clsKorrekturElementeList in a read-only, multi-select grouping
''' grid, with a filter bar in front and a context menu for copying, editing, deleting and searching
''' linked observations or locations. Assigning Application runs InitForm, which sets up the grid,
''' the filter bar and the menu; FillGrid then loads the data. FillGrid puts the optional status
''' filter into the list's WHERE clause and gives the list's first table to SimpleFilterBar. It then
''' binds the grid to the filter bar's BindingSource, which is bound again whenever that source
''' changes. Cell styling picks a status image for the first visible column and draws a lock icon in
''' row headers whose Eigentümer value is not blank. Deletes and edits write through _App and then
''' reload the grid or patch single rows, while selection changes and link searches go out as
''' events.
''' </summary>
Public Class KorrekturElemente_List

#Region "Fieds/Properties"

    ''' <summary>
    ''' Key under which the grid stores its settings; InitForm assigns it as RegistryName.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.KorrekturElemente_List"

    ''' <summary>
    ''' Set only through the Application property. InitForm and FillGrid return early while it is
    ''' Nothing, but most other members use it without checking.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Created lazily by KorrekturElementeList. FillGrid(True) resets it, and Dispose resets it and
    ''' drops it.
    ''' </summary>
    Private _KorrekturElementeList As BaseClasses.clsKorrekturElementeList = Nothing

    ''' <summary>
    ''' Built on first access by the ImageList property.
    ''' </summary>
    Private _ImageList As ImageList = Nothing

    ''' <summary>
    ''' Name of the column that shows the status image. It starts empty, so the Contains checks in
    ''' FillGrid find nothing until QueryCellStyleInfo sets it to the first visible column.
    ''' </summary>
    Private _TypIconsField As String = ""
    ''' <summary>
    ''' -1 is the sentinel for no status filter. PrepareFilter leaves the WHERE clause empty for it
    ''' and restricts on ID_Status for any other value.
    ''' </summary>
    Private _Filter_ID_Status As BaseClasses.clsEnums.eKorrekturElementStatus = CType(-1, BaseClasses.clsEnums.eKorrekturElementStatus)

    ''' <summary>
    ''' Shared by all instances of this control and created once by IconPainter.
    ''' </summary>
    Private Shared _IconPainter As Syncfusion.Drawing.IconPaint

    ''' <summary>
    ''' Raised by FillGrid after binding but before EndUpdate, so handlers run while the grid is
    ''' still in update mode.
    ''' </summary>
    Public Event Grid_Refreshed()
    ''' <summary>
    ''' Carries the non-empty GUID_Daten values of the selected rows, taken from the GUIDs_Daten
    ''' property.
    ''' </summary>
    Public Event SearchBeobachtungen(ByVal GUIDs_Daten As List(Of String))
    Public Event SearchOrte(ByVal GUIDs_Ort As List(Of String))
    ''' <summary>
    ''' Raised when the selected records change and after each rebind triggered by the filter bar.
    ''' </summary>
    Public Event SelectionChanged()

    Public ReadOnly Property GUIDs_Daten() As List(Of String)
        Get
            Dim tmp_List As List(Of String)

            ' Reads the selected records' values of the grid column that Column_DataBaseFieldName
            ' gives for the GUID_Daten field.
            tmp_List = GridGroupingControl.SelectedValuesList(GridGroupingControl.Column_DataBaseFieldName("GUID_Daten"))
            ' RemoveAll drops every empty entry. Rows without a linked observation must
            ' not be passed on to SearchBeobachtungen.
            tmp_List.RemoveAll(Function(s) s = "")

            GUIDs_Daten = tmp_List
        End Get
    End Property

    Public ReadOnly Property GUIDs_Ort() As List(Of String)
        Get
            Dim tmp_List As List(Of String)

            ' Same lookup as GUIDs_Daten, but for the GUID_Ort field.
            tmp_List = GridGroupingControl.SelectedValuesList(GridGroupingControl.Column_DataBaseFieldName("GUID_Ort"))
            ' Rows without a linked location are left out in the same way, removing every
            ' empty entry.
            tmp_List.RemoveAll(Function(s) s = "")

            GUIDs_Ort = tmp_List
        End Get
    End Property

    ''' <summary>
    ''' Returns -1 cast to the enum while no filter is set.
    ''' </summary>
    Public ReadOnly Property Filter_ID_Status() As BaseClasses.clsEnums.eKorrekturElementStatus
        Get
            Filter_ID_Status = _Filter_ID_Status
        End Get
    End Property

#Region "Properties"

    ''' <summary>
    ''' Leftmost visible column of the grid; QueryCellStyleInfo uses it to decide which column shows
    ''' the status image.
    ''' </summary>
    Private ReadOnly Property FirstVisibleField() As String
        Get
            FirstVisibleField = GridGroupingControl.TableDescriptor.VisibleColumns(0).Name
        End Get
    End Property

    ''' <summary>
    ''' Hidden from the designer's property grid. Each assignment runs InitForm again, which
    ''' rebuilds the grid setup and the context menu, so assign it once.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Application = _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            _App = Value

            Me.InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Creates the list with the current _App on first access. If it were read before Application
    ''' is set, the list would be built with Nothing; FillGrid avoids this by returning first.
    ''' </summary>
    Private ReadOnly Property KorrekturElementeList() As BaseClasses.clsKorrekturElementeList
        Get
            If _KorrekturElementeList Is Nothing Then
                _KorrekturElementeList = New BaseClasses.clsKorrekturElementeList(_App)
            End If
            KorrekturElementeList = _KorrekturElementeList
        End Get
    End Property

    ''' <summary>
    ''' Built once with three 16x16, 32-bit images, added in the order red, yellow, green, so their
    ''' indexes are 0, 1 and 2. QueryCellStyleInfo selects images by these indexes.
    ''' </summary>
    Private ReadOnly Property ImageList() As ImageList
        Get
            If _ImageList Is Nothing Then

                Dim tmp_Ressourcen As New NORNERIO.Standard.RessourcenFiles.clsRessourcen

                _ImageList = New System.Windows.Forms.ImageList()
                With _ImageList
                    .ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
                    .ImageSize = New System.Drawing.Size(16, 16)
                    .Images.Add("red", tmp_Ressourcen.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Icon16_saveAudit4_paint_invoice_red))
                    .Images.Add("yellow", tmp_Ressourcen.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Icon16_saveAudit4_paint_invoice_yellow))
                    .Images.Add("green", tmp_Ressourcen.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Icon16_saveAudit4_paint_invoice_green))
                End With
            End If

            ImageList = _ImageList
        End Get
    End Property

    ''' <summary>
    ''' Created lazily and shared. The identifier plus a dot, together with this control's assembly,
    ''' are passed to IconPaint, which TableControlCellDrawn uses to paint the lock icon.
    ''' </summary>
    Private Shared ReadOnly Property IconPainter() As Syncfusion.Drawing.IconPaint
        Get
            Dim strIdentifier As String

            strIdentifier = "LockStatusProvider"
            If _IconPainter Is Nothing Then
                _IconPainter = New Syncfusion.Drawing.IconPaint(strIdentifier & ".", GetType(KorrekturElemente_List).Assembly)
            End If

            Return _IconPainter
        End Get
    End Property

    ''' <summary>
    ''' Counts the records of the grid's table.
    ''' </summary>
    Public ReadOnly Property NumRows() As Integer
        Get
            NumRows = GridGroupingControl.Table.Records.Count()
        End Get
    End Property

    Public ReadOnly Property NumColumns() As Integer
        Get
            NumColumns = GridGroupingControl.AllColumns.Count
        End Get
    End Property

    ''' <summary>
    ''' Counts the selected records. This can be higher than the GUID list counts, because those
    ''' lists drop empty values.
    ''' </summary>
    Public ReadOnly Property NumSelected() As Integer
        Get
            NumSelected = GridGroupingControl.Table.SelectedRecords.Count
        End Get
    End Property

#End Region

#End Region

#Region "Subs/Functions"

    ''' <summary>
    ''' Stores the status and reloads from the database, because the filter is part of the list's
    ''' WHERE clause and not a filter applied on the client.
    ''' </summary>
    Public Sub Filter_Status_Set(ByVal New_Filter_ID_Status As BaseClasses.clsEnums.eKorrekturElementStatus)
        _Filter_ID_Status = New_Filter_ID_Status

        Me.FillGrid(True)
    End Sub


    ''' <summary>
    ''' Goes back to the -1 sentinel and reloads all entries.
    ''' </summary>
    Public Sub Filter_Status_Clear()
        _Filter_ID_Status = CType(-1, BaseClasses.clsEnums.eKorrekturElementStatus)

        Me.FillGrid(True)
    End Sub

#Region "Init..."

    ''' <summary>
    ''' Configures the grid and the filter bar once an application object exists. ID_Owner and
    ''' ID_Status are hidden in both. GUID_KorrekturElement is excluded only from the filter bar, so
    ''' it can still appear as a grid column.
    ''' </summary>
    Private Sub InitForm()
        If _App Is Nothing Then Return

        With GridGroupingControl
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName

            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True

            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True

            ' Edits go through dialogs, and several rows can be selected for delete, multi-edit
            ' and the link searches.
            .IsReadOnly = True
            .MultiSelect = True

            ' The two date columns keep a fixed width of 120, while the other columns size
            ' automatically.
            .FixedColumnWidths_Set("Date_Create", 120)
            .FixedColumnWidths_Set("Date_Changed", 120)

            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False

            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .ColumnCaptions.Add("Date_Create", "Erstellungsdatum")
            .ColumnCaptions.Add("Date_Changed", "Änderungsdatum")
            .ColumnCaptions.Add("KorrekturInfo", "Korrektureintrag")

            .ExcludeColumns.Add("ID_Owner")
            .ExcludeColumns.Add("ID_Status")
        End With

        With SimpleFilterBar
            .FieldCaptions.Add("Date_Create", "Erstellungsdatum")
            .FieldCaptions.Add("Date_Changed", "Änderungsdatum")
            .FieldCaptions.Add("KorrekturInfo", "Korrektureintrag")

            .ExcludeColumns.Add("GUID_KorrekturElement")
            .ExcludeColumns.Add("ID_Owner")
            .ExcludeColumns.Add("ID_Status")

            .SetFocusToFilterText()
        End With

        ' The menu is built last because its items are created through _App.NetObjects.
        Me.ContextMenu_Init()
    End Sub

#End Region

#Region "ContextMenu..."

#Region "Variabeln, Properties..."

    ''' <summary>
    ''' Each menu item is found by its ID as a string in the Opening handler, and Menu_Clicked
    ''' dispatches on the item's numeric Tag.
    ''' </summary>
    Public Const cCMenu_CopyValue          As Integer = 1001
    Public Const cCMenu_EditKorrekturElement  As Integer = 1002
    Public Const cCMenu_ShowBeobachtung As Integer = 1003
    Public Const cCMenu_ShowOrt  As Integer = 1004
    Public Const cCMenu_DeleteItems   As Integer = 1005
    Public Const cCMenu_EditKorrekturElemente As Integer = 1006
    ''' <summary>
    ''' Declared WithEvents so _ContextMenu_Opening can handle its Opening event.
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing


#End Region

#Region "Menu aufbauen..."

    ''' <summary>
    ''' Creates a new menu strip on each call and attaches it to the grid, replacing any earlier
    ''' one. Every item routes to Menu_Clicked, and each is passed its ID string and its numeric ID
    ''' so both lookups work.
    ''' </summary>
    Private Sub ContextMenu_Init()
        _ContextMenu = New Windows.Forms.ContextMenuStrip
        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_CopyValue.ToString, "Kopieren", cCMenu_CopyValue, Nothing, "Kopiert den Wert der Zelle in die Zwischenablage", CType(1, System.Windows.Forms.ToolStripItemDisplayStyle), (AddressOf Me.Menu_Clicked), System.Windows.Forms.Keys.None)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, "", Nothing)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_EditKorrekturElement.ToString, "Korrektureintrag bearbeiten", cCMenu_EditKorrekturElement, Nothing, "Öffnet den Dialog zum Bearbeiten eines Korrektureintrages.", CType(1, System.Windows.Forms.ToolStripItemDisplayStyle), (AddressOf Me.Menu_Clicked), System.Windows.Forms.Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_EditKorrekturElemente.ToString, "Korrektureinträge bearbeiten", cCMenu_EditKorrekturElemente, Nothing, "Öffnet den Dialog zum Bearbeiten des Status von mehreren Korrektureinträgen.", CType(1, System.Windows.Forms.ToolStripItemDisplayStyle), (AddressOf Me.Menu_Clicked), System.Windows.Forms.Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_ShowBeobachtung.ToString, "Beobachtungen anzeigen", cCMenu_ShowBeobachtung, Nothing, "Beobachtungen zu ausgewählten Korrektureinträgen anzeigen", CType(1, System.Windows.Forms.ToolStripItemDisplayStyle), (AddressOf Me.Menu_Clicked), System.Windows.Forms.Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_ShowOrt.ToString, "Orte und Gebiete anzeigen", cCMenu_ShowOrt, Nothing, "Orte zu ausgewählten Korrektureinträgen anzeigen", CType(1, System.Windows.Forms.ToolStripItemDisplayStyle), (AddressOf Me.Menu_Clicked), System.Windows.Forms.Keys.None)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, "", Nothing)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, cCMenu_DeleteItems.ToString, "Korrektureinträge löschen", cCMenu_DeleteItems, Nothing, "Löscht die ausgewählten Korrektureinträge, wenn der Nutzer Rechte auf diese Elemente besitzt.", CType(1, System.Windows.Forms.ToolStripItemDisplayStyle), (AddressOf Me.Menu_Clicked), System.Windows.Forms.Keys.None)

        Me.GridGroupingControl.ContextMenuStrip = _ContextMenu
    End Sub

    ''' <summary>
    ''' Enables items from the current state just before the menu shows. Kopieren needs a value from
    ''' the clicked cell, single edit needs exactly one selected record and delete needs at least
    ''' one. Each search item needs at least one non-empty GUID. The multi-edit item keeps its
    ''' state. Example: three rows selected, two with GUID_Daten and none with GUID_Ort, turn single
    ''' edit off, delete on, Beobachtungen on and Orte off.
    ''' </summary>
    Private Sub _ContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        _ContextMenu.Items.Item(cCMenu_CopyValue.ToString).Enabled = (GridGroupingControl.LastContextMenuValue IsNot Nothing)
        _ContextMenu.Items.Item(cCMenu_EditKorrekturElement.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count = 1)
        _ContextMenu.Items.Item(cCMenu_DeleteItems.ToString).Enabled = (GridGroupingControl.Table.SelectedRecords.Count > 0)
        _ContextMenu.Items.Item(cCMenu_ShowBeobachtung.ToString).Enabled = (Me.GUIDs_Daten.Count > 0)
        _ContextMenu.Items.Item(cCMenu_ShowOrt.ToString).Enabled = (Me.GUIDs_Ort.Count > 0)
    End Sub

#End Region

#Region "Menuauswertung..."

    ''' <summary>
    ''' Senders that are not menu items and tags that are not numbers are ignored, and unknown IDs
    ''' fall through to Case Else.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tmp_ID As Object = Nothing

        If TypeOf sender Is ToolStripMenuItem Then
            tmp_ID = CType(sender, ToolStripMenuItem).Tag
        End If
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(tmp_ID) Then Exit Sub

        Select Case CInt(tmp_ID)
            Case cCMenu_CopyValue
                ' Clipboard.SetText rejects an empty string, so an empty value returns here.
                If GridGroupingControl.LastContextMenuValue.Length = 0 Then Exit Sub

                Clipboard.SetText(GridGroupingControl.LastContextMenuValue)

            Case cCMenu_EditKorrekturElement
                EditSelectedKorrekturElement()

            Case cCMenu_EditKorrekturElemente
                EditSelectedKorrekturElemente()

            Case cCMenu_ShowBeobachtung
                ' The GUID list is built again from the current selection when raised.
                RaiseEvent SearchBeobachtungen(Me.GUIDs_Daten)

            Case cCMenu_ShowOrt
                RaiseEvent SearchOrte(Me.GUIDs_Ort)

            Case cCMenu_DeleteItems
                DeleteSelectedKorrekturElemente()

            Case Else
        End Select
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Deletes the selected correction entries after confirmation. Ownership, edit locks and user
    ''' rights are checked row by row. Afterwards it reports how many rows were skipped for each
    ''' reason and reloads the grid. The selected GUIDs are sent in batched IN lists so that one
    ''' query does not grow past the database's maximum length.
    ''' </summary>
    Public Sub DeleteSelectedKorrekturElemente()
        Dim GUIDs_KorrekturElement As List(Of String)
        Dim GUIDs As New System.Text.StringBuilder
        Dim tmp_sql As String
        ' Skip counters: NoEditRights for entries the user doesn't own, NumEditLocked for locked
        ' records, NoRights for missing permissions.
        Dim NoEditRights As Integer = 0
        Dim NoRights As Integer = 0
        Dim NumEditLocked As Integer = 0
        Dim tmp_Dataset As DataSet
        Dim ProgBar As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
        Dim Cancel As Boolean = False

        GUIDs_KorrekturElement = GridGroupingControl.SelectedValuesList(GridGroupingControl.Column_DataBaseFieldName("GUID_KorrekturElement"))
        ' With nothing selected there is nothing to confirm or delete.
        If GUIDs_KorrekturElement.Count = 0 Then Exit Sub

        ' A single entry gets only a confirmation. Two or more also get a progress window sized to
        ' the number of selected GUIDs, so ProgBar stays Nothing in the single case and every
        ' later use checks for it.
        Select Case GUIDs_KorrekturElement.Count
            Case 1
                If Not System.Windows.Forms.MessageBox.Show("Möchten Sie den ausgewählten Korrektureintrag wirklich löschen?", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then Exit Sub
            Case Else
                If Not System.Windows.Forms.MessageBox.Show("Möchten Sie die ausgewählten Korrektureinträge wirklich löschen?", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then Exit Sub

                ProgBar = New NORNERIO.Standard.Components.Forms.frmProgress(False)

                With ProgBar
                    .MinValue = 0
                    .MaxValue = GUIDs_KorrekturElement.Count()
                    .Value = 0
                    .Increment = 1
                    .Title = _App.Version.AppTitle
                    .InfoText = "Korrektureinträge werden gelöscht... Bitte warten..."

                    .Show(_App.System.MainWindow)
                End With
        End Select

        Cancel = False
        ' Collects formatted GUIDs into a comma list and sends a SELECT whenever the batch is full
        ' or the last GUID has been added.
        For i As Integer = 0 To GUIDs_KorrekturElement.Count - 1
            If GUIDs.Length > 0 Then GUIDs.Append(",")
            GUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUIDs_KorrekturElement(i), _App.Database.OLEDBConnection, ",", True))

            ' Example: with MaxQueryLength 1000 and formatted GUIDs of 40 characters each, the
            ' list reaches 819 characters after 20 entries (20×40 plus 19 commas). That is past
            ' the 800 limit, so the first query holds 20 GUIDs and the rest follow in later
            ' batches.
            If GUIDs.Length > (_App.Database.MaxQueryLength - 200) OrElse i = (GUIDs_KorrekturElement.Count - 1) Then
                ' The LEFT OUTER JOINs keep entries that have no observation or location; the
                ' joined user and origin columns are then null, and NZ turns them into empty
                ' strings below.
                tmp_Dataset = _App.Database.GetDataset("SELECT tblKorrekturElemente.GUID_KorrekturElement AS GUID_KorrekturElement, tblKorrekturElemente.ID_Owner AS ID_Owner, tblKorrekturElemente.GUID_Daten AS GUID_Daten, tblKorrekturElemente.GUID_Ort AS GUID_Ort, tblDaten.GUID_Herkunft AS GUID_Herkunft, tblDaten.GUID_User AS GUID_User_Daten, tblGeometrie.GUID_User AS GUID_User_Orte FROM tblKorrekturElemente LEFT OUTER JOIN tblDaten ON tblKorrekturElemente.GUID_Daten=tblDaten.GUID_Daten LEFT OUTER JOIN tblGeometrie ON tblKorrekturElemente.GUID_Ort=tblGeometrie.GUID_Ort WHERE GUID_KorrekturElement IN (" & GUIDs.ToString & ")")
                For Each tmp_DataRow As DataRow In tmp_Dataset.Tables(0).Rows
                    ' The progress bar steps once per returned row, not once per selected GUID.
                    If ProgBar IsNot Nothing Then
                        ProgBar.PerformStep()
                        ' A declined cancel clears the flag so work goes on. A confirmed cancel
                        ' sets Cancel, which ends this loop and then the outer loop.
                        If ProgBar.IsCancelClicked Then
                            If System.Windows.Forms.MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                Cancel = True
                                Exit For
                            Else
                                ProgBar.IsCancelClicked = False
                            End If
                        End If
                    End If

                    ' Entries with a positive ID_Owner can only be deleted when it matches the
                    ' application's ID_Owner; null or 0 counts as no owner. Example: ID_Owner 5
                    ' with _App.ID_Owner 3 is counted in NoEditRights and skipped.
                    If CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("ID_Owner"), 0)) > 0 Then
                        If Not (_App.ID_Owner = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("ID_Owner"), 0))) Then
                            NoEditRights = NoEditRights + 1
                            Continue For
                        End If
                    End If

                    ' An entry linked to an observation is skipped if that observation is locked,
                    ' or if the user lacks edit rights on it and also lacks the general right to
                    ' edit correction entries. Rights are checked against the observation's user
                    ' and origin.
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("GUID_Daten"), "").ToString) Then
                        If _App.NetObjects.LockItems.Item_Locked(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("GUID_Daten"), "").ToString) Then
                            NumEditLocked = NumEditLocked + 1
                            Continue For
                        End If

                        If Not _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEdit, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("GUID_User_Daten"), "").ToString, "", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("GUID_Herkunft"), "").ToString) Then
                            If Not _App.User.EditKorrekturItems Then
                                NoRights = NoRights + 1
                                Continue For
                            End If
                        End If

                        ' Deletes the entry and sets the observation's Date_Changed to now, both
                        ' through the application's current OLEDB transaction.
                        tmp_sql = "DELETE FROM tblKorrekturElemente WHERE GUID_KorrekturElement=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("GUID_KorrekturElement"), "").ToString, _App.Database.OLEDBConnection, ",", True)
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, tmp_sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)

                        tmp_sql = "UPDATE tblDaten SET Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now(), _App.Database.OLEDBConnection, False) & " WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("GUID_Daten"), "").ToString, _App.Database.OLEDBConnection, ",", True)
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, tmp_sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                    End If

                    ' Same steps as the observation branch, but using eEditOrt and the location's
                    ' user. A row with neither GUID_Daten nor GUID_Ort passes both branches
                    ' without being deleted or counted.
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("GUID_Ort"), "").ToString) Then
                        If _App.NetObjects.LockItems.Item_Locked(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("GUID_Ort"), "").ToString) Then
                            NumEditLocked = NumEditLocked + 1
                            Continue For
                        End If

                        If Not _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEditOrt, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("GUID_User_Orte"), "").ToString, "", "") Then
                            If Not _App.User.EditKorrekturItems Then
                                NoRights = NoRights + 1
                                Continue For
                            End If
                        End If

                        tmp_sql = "DELETE FROM tblKorrekturElemente WHERE GUID_KorrekturElement=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("GUID_KorrekturElement"), "").ToString, _App.Database.OLEDBConnection, ",", True)
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, tmp_sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)

                        tmp_sql = "UPDATE tblGeometrie SET Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now(), _App.Database.OLEDBConnection, False) & " WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_DataRow("GUID_Ort"), "").ToString, _App.Database.OLEDBConnection, ",", True)
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, tmp_sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                    End If
                Next

                ' The progress window closes on cancel, or after the batch that holds the last
                ' GUID, and not after earlier batches.
                If ProgBar IsNot Nothing AndAlso (Cancel OrElse i = (GUIDs_KorrekturElement.Count - 1)) Then
                    ProgBar.CloseProgress()
                    ProgBar.Dispose()
                    ProgBar = Nothing
                End If

                ' Empties the GUID list so the next batch starts fresh.
                GUIDs.Clear()

                If Cancel Then
                    Exit For
                End If
            End If
        Next

        ' The same builder is reused for the summary, one line per skip reason joined by CrLf,
        ' with singular or plural wording. Example: 2 entries not owned and 1 locked give two
        ' lines, starting with "2 Korrektureinträge" and "1 Korrektureintrag".
        GUIDs.Clear()

        Select Case NoEditRights
            Case 0
            Case 1
                GUIDs.Append("1 Korrektureintrag konnte nicht gelöscht werden, da Sie nicht der Eigentümer des Korrektureintrages sind.")
            Case Else
                GUIDs.Append(CStr(NoEditRights) & " Korrektureinträge konnten nicht gelöscht werden, da Sie nicht der Eigentümer der Korrektureinträge sind.")
        End Select

        Select Case NumEditLocked
            Case 0
            Case 1
                If GUIDs.Length > 0 Then GUIDs.Append(vbCrLf)
                GUIDs.Append("1 Korrektureintrag konnte nicht gelöscht werden, da sich der betreffende Datensatz im Änderungsschutz befindet.")
            Case Else
                If GUIDs.Length > 0 Then GUIDs.Append(vbCrLf)
                GUIDs.Append(CStr(NumEditLocked) & " Korrektureinträge konnten nicht gelöscht werden, da sich die betreffenden Datensätze sich im Änderungsschutz befinden.")
        End Select

        Select Case NoRights
            Case 0
            Case 1
                If GUIDs.Length > 0 Then GUIDs.Append(vbCrLf)
                GUIDs.Append("1 Korrektureintrag konnte nicht gelöscht werden, da Sie nicht die benötigten Rechte besitzen.")
            Case Else
                If GUIDs.Length > 0 Then GUIDs.Append(vbCrLf)
                GUIDs.Append(CStr(NoRights) & " Korrektureinträge konnten nicht gelöscht werden, da Sie nicht die benötigten Rechte besitzen.")
        End Select

        ' The message appears only when something was skipped. The reload happens in every case,
        ' including after a cancel, so entries already deleted disappear from the grid.
        If NoEditRights + NumEditLocked + NoRights > 0 Then
            _App.ShowMsgBox_Info(GUIDs.ToString)
        End If

        Me.FillGrid(True)
    End Sub


    ''' <summary>
    ''' Opens the multi-edit dialog for all selected entry GUIDs after checking the general right to
    ''' edit correction entries. The list is read back from the dialog after it is assigned; if it
    ''' is then empty, the permission error is shown and the dialog is not opened. The grid reloads
    ''' only when the dialog returns OK.
    ''' </summary>
    Public Sub EditSelectedKorrekturElemente()
        Dim GUIDs_KorrekturElement As List(Of String)
        Dim _App_objEdit As DevEx.frmEditKorrekturElemente = Nothing

        GUIDs_KorrekturElement = GridGroupingControl.SelectedValuesList(GridGroupingControl.Column_DataBaseFieldName("GUID_KorrekturElement"))
        If GUIDs_KorrekturElement.Count = 0 Then Exit Sub

        If Not _App.User.EditKorrekturItems Then
            ' The Application property returns _App, so this is the same object used in the check
            ' above.
            Application.ShowMsgBox_Error("Sie besitzen keine Berechtigung für diese Aktion.")
        Else
            _App_objEdit = New DevEx.frmEditKorrekturElemente
            With _App_objEdit
                .Application = _App
                .GUIDs_KorrekturElement = GUIDs_KorrekturElement

                If .GUIDs_KorrekturElement.Count = 0 Then
                    Application.ShowMsgBox_Error("Sie besitzen keine Berechtigung für diese Aktion.")
                Else
                    If _App_objEdit.ShowDialog() = DialogResult.OK Then
                        Me.FillGrid(True)
                    End If

                    .Dispose()
                End If
            End With
            _App_objEdit.Dispose()
            _App_objEdit = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Edits only the first selected record; the context menu offers this action only when exactly
    ''' one record is selected.
    ''' </summary>
    Public Sub EditSelectedKorrekturElement()
        Dim GUID_KorrekturElement As String

        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
        GUID_KorrekturElement = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords(0).Record(GridGroupingControl.Column_DataBaseFieldName("GUID_KorrekturElement")), "").ToString
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_KorrekturElement) Then Exit Sub

        If Not _App.User.EditKorrekturItems Then
            Application.ShowMsgBox_Error("Sie besitzen keine Berechtigung für diese Aktion.")
        Else
            EditKorrekturElement(GUID_KorrekturElement)
        End If
    End Sub

    ''' <summary>
    ''' Copies display options from the application settings. FillGrid runs this on every load, so
    ''' changed options take effect at the next refresh.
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
    ''' Reloads and binds the grid again. With ResetDataset the cached list is reset before
    ''' PrepareFilter reads its Dataset; without it the list's current data are used again. Order
    ''' matters: options first, then the filter and data table on SimpleFilterBar, then binding to
    ''' the filter bar's BindingSource between BeginUpdate and EndUpdate.
    ''' </summary>
    Public Sub FillGrid(Optional ByVal ResetDataset As Boolean = False)
        If _App Is Nothing Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        If ResetDataset Then
            KorrekturElementeList.Reset()
        End If

        Me.SetGridOptions()

        Me.PrepareFilter()

        With GridGroupingControl
            .IsReadOnly = True
            .BeginUpdate()
            .SetDataSource(SimpleFilterBar.BindingSource, False, True)
            ' Attaches the image list to the status column after each rebind. The check skips this
            ' while _TypIconsField is empty or the column is missing.
            If .TableDescriptor.Columns.Contains(_TypIconsField) Then
                .TableDescriptor.Columns(_TypIconsField).Appearance.AnyRecordFieldCell.ImageList = Me.ImageList
            End If
        End With

        RaiseEvent Grid_Refreshed()

        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Sets the list's WHERE clause from the status filter before its Dataset is read, and gives
    ''' the first table to the filter bar. Any filter text that is not blank is applied again, so a
    ''' typed filter stays in place across reloads. Example: status 2 gives
    ''' "tblKorrekturElemente.ID_Status=2".
    ''' </summary>
    Private Sub PrepareFilter()
        With SimpleFilterBar
            Select Case _Filter_ID_Status
                Case CType(-1, BaseClasses.clsEnums.eKorrekturElementStatus)
                    KorrekturElementeList.WhereClause = ""
                Case Else
                    KorrekturElementeList.WhereClause = "tblKorrekturElemente.ID_Status=" & CInt(_Filter_ID_Status)
            End Select

            .SetDataTable(KorrekturElementeList.Dataset.Tables(0), False)
            .SetFocusToFilterText()

            If SimpleFilterBar.FilterText.Trim <> "" Then
                SimpleFilterBar.ApplyFilterText()
            End If

        End With
    End Sub

    ''' <summary>
    ''' Runs when the filter bar creates a new BindingSource. It binds the grid the same way
    ''' FillGrid does, but without reloading from the database, and raises SelectionChanged because
    ''' the visible rows may have changed.
    ''' </summary>
    Private Sub SimpleFilterBar_BindingSourceChanged(ByVal BindingSource As System.Windows.Forms.BindingSource) Handles SimpleFilterBar.BindingSourceChanged
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        With GridGroupingControl
            .IsReadOnly = True
            .BeginUpdate()
            .SetDataSource(SimpleFilterBar.BindingSource, False, True)
            If .TableDescriptor.Columns.Contains(_TypIconsField) Then
                .TableDescriptor.Columns(_TypIconsField).Appearance.AnyRecordFieldCell.ImageList = Me.ImageList
            End If
        End With

        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()

        RaiseEvent SelectionChanged()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Row headers get the Eigentümer value as a tooltip. Record cells get date formats, no text
    ''' wrapping and, in the status column, an image chosen by ID_Status. Text colour and format are
    ''' read first, written back at the end, and Handled is set.
    ''' </summary>
    Private Sub GridGroupingEx_QueryCellStyleInfo(ByVal sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        Dim tmp_Rekord As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord
        Dim tmp_Text As String
        Dim tmp_Format As String
        Dim tmp_Color As Color

        tmp_Color = e.Style.TextColor
        tmp_Format = e.Style.Format

        ' The cast gives Nothing for display elements that have no record, and those cells keep
        ' their default style.
        tmp_Rekord = CType(e.TableCellIdentity.DisplayElement.ParentRecord, Syncfusion.Windows.Forms.Grid.Grouping.GridRecord)

        If tmp_Rekord Is Nothing Then Exit Sub

        Select Case e.TableCellIdentity.TableCellType
            Case Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordRowHeaderCell, Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordRowHeaderCell
                tmp_Text = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_Rekord.Item(GridGroupingControl.Column_DataBaseFieldName("Eigentümer")), ""))
                e.Style.CellTipText = tmp_Text
        End Select

        ' Row header cells have no column, so they stop here after the tooltip.
        If e.TableCellIdentity.Column Is Nothing Then Exit Sub

        Select Case e.TableCellIdentity.TableCellType
            Case Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell, Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell
            Case Else
                Exit Sub
        End Select

        ' The names are compared in lower case so the date columns match whatever their case. In
        ' "dd/MM/yyyy", .NET replaces "/" with the current culture's date separator.
        Select Case e.TableCellIdentity.Column.Name.Trim.ToLower
            Case "Date_Create".ToLower
                tmp_Format = "dd/MM/yyyy"
            Case "Date_Changed".ToLower
                tmp_Format = "dd/MM/yyyy"
        End Select

        ' The status image follows whichever column is leftmost. After the user reorders or hides
        ' columns, the new first visible column gets the image list.
        If Me.FirstVisibleField <> _TypIconsField Then
            _TypIconsField = Me.FirstVisibleField
            GridGroupingControl.TableDescriptor.Columns(_TypIconsField).Appearance.AnyRecordFieldCell.ImageList = Me.ImageList
        End If

        Select Case e.TableCellIdentity.Column.Name
            Case _TypIconsField
                Dim tmp_value As Object

                ' ID_Status 0, 1 and 2 select images 0, 1 and 2 (added as red, yellow, green).
                ' Null becomes 0, and any other value also shows image 0.
                tmp_value = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmp_Rekord.Item(GridGroupingControl.Column_DataBaseFieldName("ID_Status")), 0)
                Select Case tmp_value
                    Case 0
                        e.Style.ImageIndex = 0
                    Case 1
                        e.Style.ImageIndex = 1
                    Case 2
                        e.Style.ImageIndex = 2
                    Case Else
                        e.Style.ImageIndex = 0
                End Select
        End Select

        e.Style.TextColor = tmp_Color
        e.Style.WrapText = False
        e.Style.Format = tmp_Format

        e.Handled = True
    End Sub

    ''' <summary>
    ''' Searches all records one by one for the GUID, ignoring case and surrounding spaces. Returns
    ''' the record's position in Table.Records, or -1 if there is no match.
    ''' </summary>
    Public Function GetRowIndex(ByVal KeyValue As String) As Integer
        For i As Integer = 0 To GridGroupingControl.Table.Records.Count - 1
            If (GridGroupingControl.Table.Records(i).Item(GridGroupingControl.Column_DataBaseFieldName("GUID_KorrekturElement")).ToString.Trim.ToLower = KeyValue.Trim.ToLower) Then
                GetRowIndex = i
                Exit Function
            End If
        Next

        GetRowIndex = -1
    End Function

    ''' <summary>
    ''' Opens the single-entry dialog. On OK it refreshes only the matching grid record from a fresh
    ''' query instead of reloading the whole list. If that record is no longer in the grid, FillGrid
    ''' runs without resetting the cached list.
    ''' </summary>
    Private Sub EditKorrekturElement(ByVal GUID_KorrekturElement As String)
        Dim _App_objEditKorrekturElement As NORNERIO.MultiBaseCS.UserControls.frmEditKorrekturElement = Nothing
        Dim tmp_Row As Integer
        Dim tmp_Record As Syncfusion.Grouping.Record
        Dim tmp_ov As BaseClasses.clsKorrekturElementeList
        Dim tmp_Dataset As DataSet
        Dim tmp_Column As System.Data.DataColumn
        Dim tmp_Value As String = ""

        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_KorrekturElement) Then Exit Sub
        tmp_ov = New BaseClasses.clsKorrekturElementeList(_App)

        _App_objEditKorrekturElement = New NORNERIO.MultiBaseCS.UserControls.frmEditKorrekturElement
        With _App_objEditKorrekturElement
            .Application = _App
            .GUID_KorrekturElement = GUID_KorrekturElement

            If (.ShowDialog = DialogResult.OK) Then
                tmp_Row = Me.GetRowIndex(GUID_KorrekturElement)
                If tmp_Row < 0 Then
                    Me.FillGrid()
                    .Dispose()
                    Exit Sub
                End If

                tmp_Record = GridGroupingControl.Table.Records.Item(tmp_Row)

                ' A separate list instance is used, so the cached list and its WHERE clause are
                ' left unchanged.
                tmp_ov.WhereClause = "GUID_KorrekturElement=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_KorrekturElement, _App.Database.OLEDBConnection, ",", True)
                tmp_Dataset = tmp_ov.Dataset
                If Not tmp_Record Is Nothing Then
                    ' Copies each queried column from the first returned row into the record,
                    ' wherever the grid has a matching column.
                    For Each tmp_Column In tmp_Dataset.Tables(0).Columns
                        tmp_Value = GridGroupingControl.Column_DataBaseFieldName(tmp_Column.ColumnName)
                        If GridGroupingControl.TableDescriptor.Columns.Contains(tmp_Value) Then
                            tmp_Record.SetValue(tmp_Value, tmp_Dataset.Tables(0).Rows(0).Item(GridGroupingControl.Column_DataBaseFieldName(tmp_Column.ColumnName)))
                        End If
                    Next
                End If

                ' Frees the temporary list's data and the dataset once the record has been
                ' updated.
                If tmp_ov IsNot Nothing Then tmp_ov.Reset()
                If tmp_Dataset IsNot Nothing Then tmp_Dataset.Dispose()
                tmp_Dataset = Nothing
            End If

            .Dispose()
        End With

        If _App_objEditKorrekturElement Is Nothing Then Exit Sub
        _App_objEditKorrekturElement.Dispose()
    End Sub


    ''' <summary>
    ''' RowIndex is used directly as an index into Table.Records to find the entry to edit.
    ''' </summary>
    Private Sub GridGroupingControl_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        Dim GUID_KorrekturElement As String

        GUID_KorrekturElement = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.Records.Item(RowIndex).Item(GridGroupingControl.Column_DataBaseFieldName("GUID_KorrekturElement")), "").ToString
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_KorrekturElement) Then Exit Sub

        Me.EditKorrekturElement(GUID_KorrekturElement)
    End Sub

    ''' <summary>
    ''' The grid's own refresh request reloads from the database, because it resets the cached list.
    ''' </summary>
    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        Me.FillGrid(True)
    End Sub

    ''' <summary>
    ''' Releases only the cached list. Declared with Overloads and the same signature, it shadows
    ''' the inherited Dispose, so it runs only when called through this class's type.
    ''' </summary>
    Public Overloads Sub Dispose()

        If Not _KorrekturElementeList Is Nothing Then _KorrekturElementeList.Reset()
        _KorrekturElementeList = Nothing
    End Sub

    ''' <summary>
    ''' Paints a lock icon at the right edge of each record row header whose Eigentümer value is not
    ''' blank, after the grid has drawn the cell.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellDrawn(ByVal sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlDrawCellEventArgs) Handles GridGroupingControl.TableControlCellDrawn
        Dim tmp_TableCellStyleInfo As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfo
        Dim tmp_Rect As Rectangle
        Dim tmp_Rekord As Syncfusion.Grouping.Record

        tmp_TableCellStyleInfo = CType(e.Inner.Style, Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfo)

        Select Case tmp_TableCellStyleInfo.TableCellIdentity.TableCellType
            Case Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordRowHeaderCell, Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordRowHeaderCell
                tmp_Rekord = e.TableControl.Table.DisplayElements(e.Inner.RowIndex).ParentRecord

                If Not tmp_Rekord Is Nothing Then
                    If GridGroupingControl.TableDescriptor.Columns.Contains(GridGroupingControl.Column_DataBaseFieldName("Eigentümer")) Then
                        If tmp_Rekord.Item(GridGroupingControl.Column_DataBaseFieldName("Eigentümer")).ToString.Trim <> "" Then
                            ' A box 24 pixels wide at the header's right edge, starting one pixel
                            ' above the top and shifted 2 pixels left. Example: a right bound of
                            ' 100 gives left 76 and right 100, then 74 and 98 after the offset.
                            tmp_Rect = Rectangle.FromLTRB(e.Inner.Bounds.Right - 24, e.Inner.Bounds.Top - 1, e.Inner.Bounds.Right, e.Inner.Bounds.Bottom)
                            tmp_Rect.Offset(-2, 0)
                            IconPainter.PaintIcon(e.Inner.Graphics, tmp_Rect, Point.Empty, Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.LockIcon), Color.Transparent)
                        End If
                    End If
                End If
        End Select
    End Sub

#Region "Column-Methods"

    ''' <summary>
    ''' Zeigt den Spaltenselektor des Grids an, damit der Anwender die Spaltenreihenfolge ändern kann.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowColumnSelector()
        GridGroupingControl.ShowColumnSelectorIntern()
    End Sub

    Public Sub SetColumnWidthsResizeToFit(ByVal MaxColumnWidth As Integer, ByVal OnlyVisibleRows As Boolean)
        If OnlyVisibleRows Then
            ' Fits widths using only the rows on screen. Example: TopRowIndex 10 with 25 visible
            ' rows measures rows 10 to 35.
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, GridGroupingControl.TableControl.TopRowIndex, GridGroupingControl.TableControl.TopRowIndex + GridGroupingControl.TableControl.ViewLayout.VisibleRows)
        Else
            ' Fits widths using all rows instead.
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Passes grid selection changes on to the container, for example to update its commands.
    ''' </summary>
    Private Sub GridGroupingControl_SelectedRecordsChanged(sender As Object, e As Syncfusion.Grouping.SelectedRecordsChangedEventArgs) Handles GridGroupingControl.SelectedRecordsChanged
        RaiseEvent SelectionChanged()
    End Sub

#End Region

End Class
