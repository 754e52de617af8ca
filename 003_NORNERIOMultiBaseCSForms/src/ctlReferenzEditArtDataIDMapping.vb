' A user control lists and edits the ID mappings between the current species node and external
' subsystems, shown in a read-only Syncfusion grouping grid. Setting Application or ReferenzEditor
' calls InitControl, which only proceeds once both are set and then builds the context menus and
' button icons. RefreshData selects the species in the reference editor, reloads the mapping
' table, binds it to the grid and updates buttons and header. Adding runs from the add menu
' through Menu_Clicked to AddItem, and removal from the list menu or the remove button to
' RemoveSelectedItems. Both finish by reloading the data and raising RefreshButtons for the host.
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports Syncfusion.Grouping

Public Class ctlReferenzEditArtDataIDMapping

#Region "Initialisierung des Controls"

    ''' <summary>
    ''' Key handed to the grid's RegistryName each time RefreshData binds new data.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtDataIDMapping"

    ''' <summary>
    ''' Both _App and _RefEditor must be set before InitControl does any work.
    ''' </summary>
    Private _App As clsApplication
    Private _RefEditor As clsReferenzEditor = Nothing
    ''' <summary>
    ''' Owned by this control: each RefreshData disposes the previous table before fetching a new
    ''' one.
    ''' </summary>
    Private _DataTable As DataTable = Nothing

    ' -----------------------------------------------------------------------
    '   Klassen-lokale Variablen zum Kontextmenü erzeugen
    ' -----------------------------------------------------------------------
    Private WithEvents _ContextMenu_List As New ContextMenuStrip
    ''' <summary>
    ''' Unlike _ContextMenu_List, which is created once and only cleared, this menu is replaced by a
    ''' new instance on every ContextMenu_Init.
    ''' </summary>
    Private WithEvents _ContextMenu_Add As ContextMenuStrip

#End Region

#Region "Deklaration der Eigenschaften des Controls"

    ' -----------------------------------------------------------------------
    '   Event zum Aktualisieren der Buttons
    ' -----------------------------------------------------------------------
    Public Event RefreshButtons()

    ''' <summary>
    ''' Must be set by the host before RefreshData; while it is Nothing, RefreshData, AddItem and
    ''' RemoveSelectedItems return without doing anything.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property ArtNode As clsArtNodeData = Nothing

    <System.ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value is ignored, so the previously assigned application stays in place.
            If value Is Nothing Then Exit Property
            _App = value

            ' Runs on every non-null assignment, so reassigning rebuilds the menus once both
            ' dependencies exist.
            Me.InitControl()
        End Set
    End Property


    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(value As clsReferenzEditor)
            ' Nothing is ignored here too, keeping the previous editor.
            If value Is Nothing Then Exit Property
            _RefEditor = value

            ' Because both setters call InitControl, the host may assign Application and
            ' ReferenzEditor in either order.
            Me.InitControl()
        End Set
    End Property


    ''' <summary>
    ''' Does nothing until both application and editor are present; after that it rebuilds both
    ''' context menus and sets the add and remove icons.
    ''' </summary>
    Public Sub InitControl()

        If _App Is Nothing Then Exit Sub
        If _RefEditor Is Nothing Then Exit Sub

        Call Me.ContextMenu_Init()

        ' --- button initialisieren ...
        cmdAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.zoom_area)
        cmdRemove.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.editdelete)


    End Sub

#End Region

#Region "Kontext-Menü konfigurieren"

    ' -----------------------------------------------------------------------
    '   ID für CMenu_RemoveData
    ' -----------------------------------------------------------------------
    Private Const cCMenu_RemoveData As Integer = 1001

    ' -----------------------------------------------------------------------
    '   Kontextmenüs initialisieren
    ' -----------------------------------------------------------------------
    Private Sub ContextMenu_Init()

        ' Builds the add menu with one entry per eSubSystem value, and the list menu with a single
        ' remove command that is attached to the grid.
        Dim oControls As New clsControls

        ' ----------------------------------------------------------
        '   Add ....
        ' ----------------------------------------------------------
        ' ---- Contextmenü zum hinzufügen eines weiteren Listen-Eintrags initialisieren
        _ContextMenu_Add = New ContextMenuStrip
        With _ContextMenu_Add
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' ---- ValueList für Contextmenü zum hinzufügen eines weiteren Listen-Eintrags anlegen
        Dim oList As New SortedList(Of String, clsEnums.eSubSystem)

        ' ---- ValueList mit Werten von eSubSystem füllen
        For Each oValue As clsEnums.eSubSystem In System.Enum.GetValues(GetType(clsEnums.eSubSystem))
            ' The enum description is the key, so the menu appears alphabetically by description,
            ' and two values sharing a description would make SortedList.Add throw.
            oList.Add(clsEnums.GetEnumDescription(oValue), oValue)
        Next

        ' ---- alle Einträge in das Kontext-Menü übertragen
        For Each oEntry As KeyValuePair(Of String, clsEnums.eSubSystem) In oList
            ' KeyValuePair.ToString yields the text "[key, value]", which becomes the item's name.
            Dim sEntry As String = oEntry.ToString
            ' The handler passes an empty sTag, so Menu_Clicked identifies the entry from the
            ' numeric enum value given here rather than from a tag string.
            oControls.AddToolStripMenuItem(_ContextMenu_Add, sEntry, oEntry.Key, oEntry.Value, Nothing, "Mapping Eintrag für " & oEntry.Key & " hinzufügen", ToolStripItemDisplayStyle.Text, Sub(a, e) Menu_Clicked(a, e, ""), Keys.None)
        Next

        ' ----------------------------------------------------------
        '   Remove ....
        ' ----------------------------------------------------------
        With _ContextMenu_List
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' ----- Contextmenü zum entfernen des selektierten Eintrags initialisieren
        With oControls
            ' The item is named "1001" so that the Opening handler can look it up by that key.
            .AddToolStripMenuItem(_ContextMenu_List, cCMenu_RemoveData.ToString, "Einträge entfernen", cCMenu_RemoveData, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.editdelete), "Ausgewählte Einträge entfernen", ToolStripItemDisplayStyle.Text, Sub(a, e) Menu_Clicked(a, e, ""), Keys.None)
        End With


        ' Right-clicking the grid opens the remove menu.
        GridGroupingEx.ContextMenuStrip = _ContextMenu_List

    End Sub


    ''' <summary>
    ''' Runs on every RefreshData, so display settings changed in the application options take
    ''' effect on the next reload.
    ''' </summary>
    Private Sub SetGridOptions()
        ' -------------------------------------------------------------------------
        ' # Initialisierungen durchführen
        ' -------------------------------------------------------------------------
        With GridGroupingEx
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False

            ' Multi-select lets RemoveSelectedItems delete several mappings at once, while
            ' read-only mode limits all changes to the menus and buttons.
            .MultiSelect = True
            ' Application here is this control's property, i.e. _App, not the Windows Forms
            ' Application class.
            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines
            .SelectionBackColor = Application.System.SelectionColor
            .AlternatingRowColor = Application.System.AlternatingRowColor
            .IsReadOnly = True

            .AllowUserResizeRows = False
            .AllowUserResizeColumns = False
            .ShowColumnHeaders = True
            .ShowRowHeaders = False
            .TableOptions.AllowSortColumns = False
            .TableControl.HScroll = True
            .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled
            .TableControl.VScroll = True
            .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Enabled


            .ListItemSize = Me.Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Me.Application.Optionen.ViewSettings.ListItemFont

        End With

    End Sub


#End Region

#Region "Add Item - Arten Mapping Eintrag hinzufügen"

    ' -----------------------------------------------------------------------
    '   DropDown-Button Menüpunkt angeklickt  -->> fügt einen Eintrag hinzu
    ' -----------------------------------------------------------------------
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")

        ' With an empty sTag the command comes from the clicked item's Tag; with a non-empty sTag
        ' that string is used. A missing or non-numeric value ends the method.
        Dim oItem As Object = Nothing

        If sTag.Trim = "" Then
            Dim oMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If oMenuItem IsNot Nothing Then oItem = oMenuItem.Tag
            ' -- Auswahl testen
            If Not IsNumber(oItem) Then Exit Sub
        Else
            If Not IsNumber(sTag) Then Exit Sub
            oItem = sTag
        End If

        '...dann einfach mal Pause, damit anstehende Paint Messages noch abgearbeitet werden können
        System.Windows.Forms.Application.DoEvents()

        ' -----------------------------------------------------------------
        '   Wert hinzufügen
        ' -----------------------------------------------------------------
        ' ---- Werte von eSubSystem durchlaufen
        For Each oValue As clsEnums.eSubSystem In System.Enum.GetValues(GetType(clsEnums.eSubSystem))
            ' Enum values are checked before command IDs, so an eSubSystem value equal to 1001
            ' would add a mapping instead of removing entries; command IDs must stay distinct from
            ' all enum values.
            If CInt(oItem) = oValue Then
                Me.AddItem(oValue)
                Return
            End If
        Next

        ' -----------------------------------------------------------------
        '   Befehl ausführen
        ' -----------------------------------------------------------------
        Select Case CInt(oItem)
            ' Reached only when the number matched no eSubSystem value.
            Case cCMenu_RemoveData
                Call Me.RemoveSelectedItems()
        End Select


    End Sub

    Private Sub AddItem(ID_SubSystem As clsEnums.eSubSystem)

        ' Adding needs a saved species (ID_Art of zero or more) that the current user may edit,
        ' and the editor must have that species selected.
        If Me.ArtNode Is Nothing OrElse Me.ArtNode.ID_Art < 0 Then Exit Sub
        If Not Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False) Then Exit Sub
        If Not Me.ReferenzEditor.Arten_SetItem(Me.ArtNode.ID_Art) Then Exit Sub

        Dim iSubSystemArt As String
        Select Case ID_SubSystem
            ' For these four subsystems no input is asked: the mapped ID is the species' own
            ' ID_Art, converted to a string (e.g. 42 becomes "42").
            Case clsEnums.eSubSystem.MBCS_Beutegreifer,
                clsEnums.eSubSystem.MBCS_Fledermäuse,
                clsEnums.eSubSystem.MBCS_Pilzwirte,
                clsEnums.eSubSystem.MBCS_Traegerbaeume

                iSubSystemArt = Me.ArtNode.ID_Art '--> ist Identisch, da neue Art angelegt wurde und über alle Systeme hinweg konsistent sein soll!!
            Case Else
                ' Every other subsystem asks the user for the foreign ID; cancelling the dialog
                ' leaves the mappings unchanged.
                Using oFrm As New NORNERIO.Standard.Components.Forms.frmInputExt(Me._App.Version.AppTitle, "Neuen Mappiung Eintrag hinzufügen", "")
                With oFrm
                    .IsShowHeader = True
                    .HeaderText = "Neuen Mappiung Eintrag hinzufügen"
                    .IsShowCaption = True
                    .Caption() = "Mapping-Eintrag für " & clsEnums.GetEnumDescription(ID_SubSystem)
                    .IsMultiLine = False
                    .Height = 180
                    .Width = 520
                    .Text = Me._App.Version.AppTitle
                    .Value = ""
                End With
                If oFrm.ShowDialog <> DialogResult.OK Then Exit Sub
                iSubSystemArt = oFrm.Value
                End Using
        End Select

        ' After storing the mapping, the grid is reloaded and the host is told to update its
        ' buttons.
        Me.ReferenzEditor.Arten_AddIDMapping(ID_SubSystem, iSubSystemArt)
        Call Me.RefreshData()
        RaiseEvent RefreshButtons()

    End Sub

#End Region

#Region "Refresh Data - Datenneu laden und anzeigen"

    ' =========================================================================
    '   ID-Mapping -->> Daten einlesen und Grid anzeigen
    ' =========================================================================
    Public Sub RefreshData()

        ' Names of the only columns left visible; other columns stay in the table, including
        ' ID_ArtenIDMapping, which RemoveSelectedItems reads.
        Dim oListVisible As New List(Of String)

        ' Any early exit leaves the grid showing the previously loaded table.
        If Me.ReferenzEditor Is Nothing Then Exit Sub
        If ArtNode Is Nothing Then Exit Sub
        If Not Me.ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Exit Sub


        ' -------------------------------------------------------------------------
        ' # Datatable freigeben und auf Nothing setzen
        ' -------------------------------------------------------------------------
        If Not _DataTable Is Nothing Then
            ' Disposing and clearing before the reload means a failed fetch cannot leave the old
            ' table referenced.
            _DataTable.Dispose()
            _DataTable = Nothing
        End If


        ' -------------------------------------------------------------------------
        ' # Datensätze einlesen
        ' -------------------------------------------------------------------------
        _DataTable = Me.ReferenzEditor.Arten_GetIDMappingTable()

        ' -------------------------------------------------------------------------
        ' # Grid initialisieren und anzeigen
        ' -------------------------------------------------------------------------
        Call Me.SetGridOptions()


        ' -------------------------------------------------------------------------
        ' # Daten anzeigen
        ' -------------------------------------------------------------------------
        oListVisible.Add("SubSystem")
        oListVisible.Add("ID_Art_SubSystem")

        With GridGroupingEx
            ' ----- Can Edit initialiseren
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName

            ' Paired with EndUpdate(True) further down, so binding, sorting, header texts and
            ' column visibility are drawn in one pass.
            .BeginUpdate()

            ' ----- Set DataSource
            .SetDataSource(_DataTable, False, True)

            .SortColumn("SubSystem", False)
            .SortColumn("ID_Art_SubSystem", False)

            .TableDescriptor.Columns("SubSystem").HeaderText = "Fremdsystem"
            .TableDescriptor.Columns("ID_Art_SubSystem").HeaderText = "ID_Art Fremdsystem"

            .SetVisibleColumns(oListVisible)

        End With

        ' Called while updates are suspended; it relies on ReferenzEditor and ArtNode, which the
        ' checks above already ensured are set.
        Call Me.RefreshButtonsIntern()


        ' -------------------------------------------------------------------------
        ' # Grid aktualisieren 
        ' -------------------------------------------------------------------------
        GridGroupingEx.EndUpdate(True)


        GridGroupingEx.Refresh()

        ' Resets the cursor whether or not a caller switched it to waiting.
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

    End Sub


#End Region

#Region "Initialisieren"

    '=====================================================================
    '   New Initialisieren
    '=====================================================================
    Sub New()
        InitializeComponent()

        ' Attached once in the constructor, so the column widths hold across every rebinding in
        ' RefreshData.
        AddHandler GridGroupingEx.TableModel.QueryColWidth, AddressOf TableModel_QueryColWidth

    End Sub

    ' =================================================================
    '   QueryColWidth steuern
    ' =================================================================
    Private Sub TableModel_QueryColWidth(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridRowColSizeEventArgs)

        ' Column 1 is fixed at 300 pixels and column 2 takes the rest of the client width, e.g. a
        ' width of 800 gives 300 and 500.
        Select Case e.Index
            Case 1
                e.Size = 300
                e.Handled = True

            Case 2
                e.Size = Me.GridGroupingEx.ClientSize.Width - 300
                e.Handled = True
            Case Else
                ' -- do nothing
        End Select

    End Sub

#End Region

#Region "CheckBox Buttons initialisieren"


    ''' <summary>
    ''' Enables both buttons first, then disables them together when the species cannot be edited or
    ''' has no saved ID, so both buttons always share one state.
    ''' </summary>
    Private Sub RefreshButtonsIntern()

        ' ---- Can Edit initialiseren

        cmdAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        cmdRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True

        If Not Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False) OrElse Me.ArtNode.ID_Art < 0 Then
            cmdAdd.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdRemove.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        End If

        ' The header caption comes from the description of the IDMapping edit mode.
        Header.Text = clsEnums.GetEnumDescription(clsEnums.eReferenzArtEditMode.IDMapping)

        ' ------------------------------------------------------------
        ' -Sync-Flag Anzeigen
        ' ------------------------------------------------------------
        Dim sSync As String = Me.ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.ArtData, "Flag_Sync", Standard.BaseClasses.Enums.eBundeslaender.Brandenburg)

        ' The sync icon appears only when the Brandenburg sync flag reads "0", "nein" or "False";
        ' any other value, including an empty one, clears the icon.
        Select Case sSync
            Case "0", "nein", "False"
                Header.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.folder_sync)
            Case Else
                Header.Values.Image = Nothing
        End Select

    End Sub

#End Region

#Region "Einträge Löschen"

    ' ------------------------------------------------------------------------------------------------------------
    '   Selektierte Einträge entfernen
    ' ------------------------------------------------------------------------------------------------------------
    Private Sub RemoveSelectedItems()

        ' Same preconditions as AddItem: a saved, editable species selected in the editor.
        If ArtNode Is Nothing OrElse ArtNode.ID_Art < 0 Then Exit Sub
        If Not Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False) Then Exit Sub
        If Not Me.ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Exit Sub


        ' ---- Rückfrage je nach Anzahl der selektierten Einträge
        Select Case GridGroupingEx.Table.SelectedRecords.Count
            ' With no selection the method returns silently; otherwise the question is worded for
            ' one or several entries, and anything but Yes cancels.
            Case 0
                Exit Sub
            Case 1
                If MessageBox.Show("Möchten Sie den ausgewählten Mapping-Eintrag wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            Case Else
                If MessageBox.Show("Möchten Sie die ausgewählten Mapping-Einträge wirklich entfernen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End Select


        ' Keys come from the hidden ID_ArtenIDMapping column of the selected rows; non-numeric
        ' values are skipped and each mapping is deleted separately.
        For Each sID As String In GridGroupingEx.SelectedValuesList("ID_ArtenIDMapping")
            If Not IsNumber(sID.Trim) Then Continue For
            Me.ReferenzEditor.Arten_DeleteIDMapping(CInt(sID.Trim))
        Next


        ' ---- Grid wieder Updaten
        Call Me.RefreshData()
        ' The host is notified only after the grid shows the reduced list.
        RaiseEvent RefreshButtons()

    End Sub

#End Region

#Region "Grid Button YES/No Buttons abstimmen bzgl. Readonly-Status"

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        ' The add menu opens below and to the left of a point computed from the header's right
        ' edge, 24 pixels down, and converted to screen coordinates.
        Dim oPoint As New Point(Header.Left + Header.Width - 5, Header.Top + 24)
        oPoint = Header.PointToScreen(oPoint)
        _ContextMenu_Add.Show(oPoint, ToolStripDropDownDirection.BelowLeft)
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        Call RemoveSelectedItems()
    End Sub

    Private Sub _ContextMenu_List_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_List.Opening
        Dim isCanChange As Boolean = False

        If Not Me.ArtNode Is Nothing Then
            isCanChange = Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False)
        End If

        ' The menu still opens, but its remove item is disabled when no rows are selected, when no
        ' species is set, or when editing is not allowed.
        _ContextMenu_List.Items(cCMenu_RemoveData.ToString).Enabled = If(GridGroupingEx.Table.SelectedRecords.Count <= 0, False, isCanChange)

    End Sub

#End Region


End Class
