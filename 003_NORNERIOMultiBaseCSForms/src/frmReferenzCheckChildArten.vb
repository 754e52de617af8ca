' Lists candidate taxa found for a search value in a read-only grid, lets the user mark rows to
' take over, edit single rows or assign a taxon type, and then writes the marked rows through the
' referenz editor. The caller builds the form with an application object, which configures the
' grid and builds the context menu. It then sets ReferenzEditor, ArtNodeParent, Secundum, Suchwert
' and ID_Secundum and passes the candidate table to SetDataSource. Context-menu actions and
' double-clicks only change the grid records in memory. Nothing reaches the editor until OK is
' pressed, when each record with Flag_Use set either updates an existing taxon or creates a new
' one under ArtNodeParent.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Grouping


Public Class frmReferenzCheckChildArten

    ''' <summary>
    ''' Handed to the grid as its RegistryName in Init.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmReferenzCheckChildArten"

    ''' <summary>
    ''' Created in ContextMenu_Init and declared WithEvents so that _ContextMenu_Opening can enable
    ''' items to match the current selection.
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing
    ''' <summary>
    ''' Each id is given to AddToolStripMenuItem both as a string name and as a number. Menu_Clicked
    ''' compares the clicked item's Tag against these values, and _ContextMenu_Opening looks items
    ''' up by their string form.
    ''' </summary>
    Const CMNU_CopyValue = 10001
    Const CMNU_Aktion_Use = 10002
    Const CMNU_Aktion_NotUse = 10003
    Const CMNU_Set_Data = 10004
    Const CMNU_Set_Artentyp = 10005

    <System.ComponentModel.Browsable(False)>
    Public Property Application As clsApplication = Nothing
    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor = Nothing
    <System.ComponentModel.Browsable(False)>
    Public Property ArtNodeParent As clsArtNodeData = Nothing
    ''' <summary>
    ''' Secundum and Suchwert are only shown in the heading when the form appears; ID_Secundum is
    ''' stored on each taxon newly created by the OK button.
    ''' </summary>
    Public Property Secundum As String
    Public Property Suchwert As String
    Public Property ID_Secundum As Integer

    ''' <summary>
    ''' Application must be assigned before Init runs, because Init reads it throughout. If it is
    ''' Nothing, Init returns at once, so neither the grid settings nor the context menu are set up.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        InitializeComponent()
        Me.Application = Application
        Init()
    End Sub
    Private Sub Init()
        If Application Is Nothing Then Exit Sub
        With GridGroupingEx
            .AppTitle = Application.Version.AppTitle
            .RegistryName = cRegistryName
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True

            ' Cells cannot be typed into, so all record changes come from the menu actions and
            ' dialogs, which call SetValue directly.
            .IsReadOnly = True
            .MultiSelect = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = Application.System.AlternatingRowColor
            .SelectionBackColor = Application.System.SelectionColor
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
        End With

        ' Runs after the Nothing check above because building the menu items goes through
        ' Application.NetObjects.
        ContextMenu_Init()

    End Sub
    ''' <summary>
    ''' Grid options, hidden columns and captions are set before the table is bound, and
    ''' BeginUpdate/EndUpdate group all of these changes into one update. Call this after the
    ''' properties the OK handler uses are set.
    ''' </summary>
    Public Sub SetDataSource(ByVal oDataTable As DataTable)
        SetGridOptions()
        With GridGroupingEx
            .IsReadOnly = True
            .BeginUpdate()

            '  Exklusions- und Spaltentexte setzen....
            '----------------------------------------------------------------------------------------------------
            .ExcludeColumns.Add("ID_Art")
            ' The id columns are hidden only from view; their values stay in the records and are
            ' read back by the OK handler.
            .ExcludeColumns.Add("ID_Parent")
            .ExcludeColumns.Add("ID_Artentyp")
            .ColumnCaptions_Set("Art_Deutsch", "Art (Deutsch)")
            .ColumnCaptions_Set("Art_Wissenschaftlich", "Art (Wissenschaftlich)")
            .ColumnCaptions_Set("Flag_Use", "Übernehmen")
            .ColumnCaptions_Set("Artentyp", "Taxon-Typ")

            '  Daten übergeben, Tabelle nicht komplett anzeigen, Spalten alle neu setzten!
            '----------------------------------------------------------------------------------------------------
            .SetDataSource(oDataTable, False, True)

            .SortColumn("Art_Wissenschaftlich", False)

            .EndUpdate(True)
            .Refresh()
        End With
    End Sub

#Region "Ribbon, Contextmenü, F1-Taste"
    Private Sub ContextMenu_Init()
        _ContextMenu = New ContextMenuStrip
        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, CMNU_CopyValue.ToString, "Kopieren", CMNU_CopyValue, Application.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.STD_NODEINFO_16), "Kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        Application.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, "", Nothing)

        Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, CMNU_Aktion_Use.ToString, "Daten übernehmen", CMNU_Aktion_Use, Nothing, "Daten übernehmen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, CMNU_Aktion_NotUse.ToString, "Daten nicht übernehmen", CMNU_Aktion_NotUse, Nothing, "Daten nicht übernehmen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        Application.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, "", Nothing)
        Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, CMNU_Set_Data.ToString, "Element bearbeiten", CMNU_Set_Data, Nothing, "Element bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, CMNU_Set_Artentyp.ToString, "Taxon-Typ festlegen", CMNU_Set_Artentyp, Nothing, "Taxon-Typ festlegen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        GridGroupingEx.ContextMenuStrip = _ContextMenu
    End Sub

#End Region
    ' ###################################################################################################################################################################################################################################
#Region "Diverse Contextmenü-Aktionen"

    ''' <summary>
    ''' Ignores any sender that is not a ToolStripMenuItem or whose Tag is not numeric, so only
    ''' items carrying one of the CMNU ids have an effect.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim TagVal As Object = Nothing
        If TypeOf sender Is ToolStripMenuItem Then TagVal = DirectCast(sender, ToolStripMenuItem).Tag
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(TagVal) = False Then Exit Sub

        Select Case CInt(TagVal)

            ' Copies the grid's last context-menu cell value, and only when that value is not
            ' empty.
            Case CMNU_CopyValue
                ' Wert in Zwischenablage kopieren...
                If GridGroupingEx.LastContextMenuValue <> "" Then Clipboard.SetText(GridGroupingEx.LastContextMenuValue)

            Case CMNU_Aktion_NotUse
                ' The second argument True limits the change to the selected records; Flag_Use is
                ' the field the OK handler uses to pick rows.
                SetUse(False, True)

            Case CMNU_Aktion_Use
                SetUse(True, True)


            Case CMNU_Set_Data
                EditSelectedItem()

            Case CMNU_Set_Artentyp
                SetSelectedArtentyp()

        End Select

    End Sub
    ''' <summary>
    ''' Sets Flag_Use to NewValue either on the selected records or, when SelectedItems is False, on
    ''' every record of the table.
    ''' </summary>
    Private Sub SetUse(ByVal NewValue As Boolean, ByVal SelectedItems As Boolean)
        If SelectedItems = True Then
            For Each recSel As SelectedRecord In DirectCast(GridGroupingEx.Table, Table).SelectedRecords
                recSel.Record.SetValue("Flag_Use", NewValue)
            Next
        Else
            For Each dataRecord As Record In DirectCast(GridGroupingEx.Table, Table).Records
                dataRecord.SetValue("Flag_Use", NewValue)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Needs exactly one selected record and returns silently for zero or several. This guard
    ''' matters for the double-click path, which has no menu-enabling check in front of it.
    ''' </summary>
    Private Sub EditSelectedItem()

        If DirectCast(GridGroupingEx.Table, Table).SelectedRecords.Count = 0 Then Exit Sub
        If DirectCast(GridGroupingEx.Table, Table).SelectedRecords.Count > 1 Then Exit Sub

        Dim frm As New frmReferenzCheckChildArtenEditArt
        With frm
            .Application = Application
            .ReferenzEditor = ReferenzEditor

            .Art_Deutsch = GridGroupingEx.SelectedValues("Art_Deutsch")
            .Art_Wissenschaftlich = GridGroupingEx.SelectedValues("Art_Wissenschaftlich")
            .Autor = GridGroupingEx.SelectedValues("Autor")
            .ID_ArtenTyp = CInt(GridGroupingEx.SelectedValues("ID_ArtenTyp"))
        End With

        ' On any result other than OK, the record is left unchanged.
        If frm.ShowDialog(Application.System.MainWindow) <> DialogResult.OK Then Exit Sub

        '  hier die veränderten daten speichern!
        ' --------------------------------------------------------------------------------------------------------
        With DirectCast(GridGroupingEx.Table, Table)
            ' Column_DataBaseFieldName turns each grid column name into the field name used by
            ' SetValue.
            .SelectedRecords(0).Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("Art_Deutsch"), frm.Art_Deutsch)
            .SelectedRecords(0).Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("Art_Wissenschaftlich"), frm.Art_Wissenschaftlich)
            .SelectedRecords(0).Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("Autor"), frm.Autor)
            .SelectedRecords(0).Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("ID_ArtenTyp"), frm.ID_ArtenTyp)
            ' The display text is taken from memory data in German for the chosen id, so the
            ' Artentyp column matches ID_ArtenTyp. For example, picking type id 3 writes 3 and the
            ' German name stored for 3.
            .SelectedRecords(0).Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("Artentyp"), Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artentyp, CInt(frm.ID_ArtenTyp).ToString, clsEnums.eSprache.German))
        End With

        ' Repaints the grid so the values written into the record appear at once.
        GridGroupingEx.Invalidate()

    End Sub
    ''' <summary>
    ''' Opens a single-select search list of taxon types showing only the Artentyp column. It then
    ''' writes the chosen id and its German name to every selected record, so one choice can retype
    ''' several rows.
    ''' </summary>
    Private Sub SetSelectedArtentyp()

        Dim frm As New Standard.Components.Forms.DevEx.frmListSearch("", "")
        Dim iNewValue As Integer = 0
        Dim cNewValue As String = ""

        Application.NetObjects.Functions.SetStyle_ListSearch(frm, Application)
        With frm
            .Datatable = Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtenTyp, False)
            .IndexColumn = "ID_Artentyp"
            .HeaderTitle = "Taxon-Typ festlegen"
            .Text = Application.Version.AppTitle
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Artentyp")
            .MultiSelect = False
        End With

        If frm.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' An OK with nothing chosen also leaves the records unchanged.
        If frm.SelectedValues.Count = 0 Then Exit Sub

        ' Only the first selected value is used; MultiSelect is off, so there is at most one.
        iNewValue = CInt(frm.SelectedValues.Item(0))
        cNewValue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artentyp, CStr(iNewValue), clsEnums.eSprache.German)

        For Each recSel As SelectedRecord In DirectCast(GridGroupingEx.Table, Table).SelectedRecords
            recSel.Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("ID_ArtenTyp"), iNewValue)
            recSel.Record.SetValue(GridGroupingEx.Column_DataBaseFieldName("Artentyp"), cNewValue)
        Next

        GridGroupingEx.Invalidate()
    End Sub


    ''' <summary>
    ''' Called at the start of each SetDataSource, so changed row-colour and grid-line settings
    ''' apply the next time data is bound.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingEx
            .FilterBarModus = GridGroupingEx.eFilterBarModus.Simple
            .IsShowFilterBar = False
            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines
        End With
    End Sub
#End Region

    Private Sub frmReferenzCheckArten_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' For example, Suchwert "Parus" and Secundum "X" give "Gefundene Taxa zu: Parus (Secundum:
        ' X)".
        HeaderMain.Values.Heading = "Gefundene Taxa zu: " & Suchwert & " (Secundum: " & Secundum & ")"
        ' Column widths are fitted when the form is shown, after the data has been bound.
        GridGroupingEx.SetColumnWidthsResizeToFit(100, True)
    End Sub

    ''' <summary>
    ''' Closes with Cancel and makes no ReferenzEditor call, so all in-grid changes are dropped.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Copy and edit need exactly one selected record, while use, not-use and set-type need at
    ''' least one. With three rows selected, for example, only those three bulk items are enabled.
    ''' </summary>
    Private Sub _ContextMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        _ContextMenu.Items(CMNU_CopyValue.ToString).Enabled = DirectCast(GridGroupingEx.Table, Table).SelectedRecords.Count = 1

        _ContextMenu.Items(CMNU_Aktion_NotUse.ToString).Enabled = DirectCast(GridGroupingEx.Table, Table).SelectedRecords.Count > 0
        _ContextMenu.Items(CMNU_Aktion_Use.ToString).Enabled = DirectCast(GridGroupingEx.Table, Table).SelectedRecords.Count > 0

        _ContextMenu.Items(CMNU_Set_Artentyp.ToString).Enabled = DirectCast(GridGroupingEx.Table, Table).SelectedRecords.Count > 0
        _ContextMenu.Items(CMNU_Set_Data.ToString).Enabled = DirectCast(GridGroupingEx.Table, Table).SelectedRecords.Count = 1
    End Sub

    ''' <summary>
    ''' Double-clicking any cell edits the selection; EditSelectedItem does nothing unless exactly
    ''' one record is selected.
    ''' </summary>
    Private Sub GridGroupingEx_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        EditSelectedItem()
    End Sub

    ''' <summary>
    ''' Walks every record and acts only on those with Flag_Use set. Each one updates an existing
    ''' taxon or adds a new one under ArtNodeParent, and the form then closes with OK.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        Dim cArt_Deutsch As String
        Dim cArt_Wissenschaftlich As String
        Dim cAutor As String
        Dim iID_Art As Integer
        Dim iID_ArtenTyp As Integer
        Dim iID_Parent As Integer

        For Each dataRecord As Record In DirectCast(GridGroupingEx.Table, Table).Records
            ' NZ turns a null Flag_Use into 0, so a row never marked counts as not taken over.
            If CBool(clsGlobalFunctions.NZ(dataRecord.GetData().Item("Flag_Use"), 0)) = False Then Continue For

            cArt_Deutsch = clsGlobalFunctions.NZ(dataRecord.GetData().Item("Art_Deutsch"), "").ToString.Trim
            cArt_Wissenschaftlich = clsGlobalFunctions.NZ(dataRecord.GetData().Item("Art_Wissenschaftlich"), "").ToString.Trim
            cAutor = clsGlobalFunctions.NZ(dataRecord.GetData().Item("Autor"), "").ToString.Trim
            iID_Art = CInt(clsGlobalFunctions.NZ(dataRecord.GetData().Item("ID_Art"), 0))

            iID_ArtenTyp = CInt(clsGlobalFunctions.NZ(dataRecord.GetData().Item("ID_ArtenTyp"), 0))
            iID_Parent = CInt(clsGlobalFunctions.NZ(dataRecord.GetData().Item("ID_Parent"), 0))

            ' A nonzero ID_Art marks an existing taxon. The following calls pass no id, so they
            ' rely on the item chosen by Arten_SetItem and must stay after it.
            If iID_Art <> 0 Then

                '  Eintrag ändern...
                '----------------------------------------------------------------------------------------------------
                ReferenzEditor.Arten_SetItem(iID_Art)
                ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.Arten, "Art_Deutsch", cArt_Deutsch)
                ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.Arten, "Autor", cAutor)
                ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.Arten, "ID_ArtenTyp", CStr(iID_ArtenTyp))
                ' Moves the current taxon's node under ArtNodeParent, the same parent that new
                ' taxa get.
                ReferenzEditor.Arten_SetNewParent(ReferenzEditor.Arten_ArtenNode(), ArtNodeParent)

            Else

                ' Fehler verhindern: existiert bereits Art, dann nächsten DS...................
                '----------------------------------------------------------------------------------------------------
                If cArt_Deutsch = "" AndAlso cArt_Wissenschaftlich = "" Then Continue For
                If ReferenzEditor.Arten_Exists(cArt_Deutsch, cArt_Wissenschaftlich) = True Then Continue For

                ' auch keinen artentyp? keine neue Art anlegen.........................
                '----------------------------------------------------------------------------------------------------
                If iID_ArtenTyp = 0 Then Continue For

                '  neue Art anlegen
                '----------------------------------------------------------------------------------------------------
                ReferenzEditor.Arten_AddNew(ArtNodeParent, cArt_Wissenschaftlich, cArt_Deutsch, cAutor, "", iID_ArtenTyp, ID_Secundum, clsEnums.eTaxaStatus.TaxaGueltig)
            End If

        Next

        ' Set after the loop, so the result is OK even when no row was flagged.
        Me.DialogResult = DialogResult.OK
        Me.Close()
        Me.Dispose()
    End Sub
End Class
