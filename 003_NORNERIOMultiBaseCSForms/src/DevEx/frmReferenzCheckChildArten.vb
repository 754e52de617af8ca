' A dialog lists the taxa found for a search term in a read-only grid. The user can mark rows for
' adoption, edit one row, or give selected rows a taxon type, and on OK the marked rows are
' written through ReferenzEditor. The constructor stores the application object and sets up the
' grid and context menu. SetDataSource then binds the rows, and Shown builds the header from
' Suchwert and Secundum. All menu actions and the double-click write straight into the bound
' DataRowViews, so the OK handler reads back the edited values, including Flag_Use. ReferenzEditor
' and ArtNodeParent must be set before OK is pressed because the OK handler uses both.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
Public Class frmReferenzCheckChildArten
    Public Sub New(ByVal Application As clsApplication)

        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Application = Application
        ' Init runs only after Application is assigned. It returns early on Nothing, and then
        ' neither the grid settings nor the context menu are created.
        Init()
    End Sub

    Private Const cRegistryName As String = "Forms.frmReferenzCheckChildArten" 'RegistryName in den SystemTools muss übereinstimmen.
    <ComponentModel.Browsable(False)> Public Property Application As clsApplication
    <ComponentModel.Browsable(False)> Public Property ReferenzEditor As clsReferenzEditor
    ''' <summary>
    ''' This is the node that new taxa are added under and that existing taxa are moved under on OK.
    ''' </summary>
    <ComponentModel.Browsable(False)> Public Property ArtNodeParent As clsArtNodeData
    ''' <summary>
    ''' Secundum and Suchwert are used only for the header text built in the Shown handler.
    ''' </summary>
    Public Property Secundum As String
    Public Property Suchwert As String
    ''' <summary>
    ''' This is passed to Arten_AddNew for newly added taxa only; updated existing taxa ignore it.
    ''' </summary>
    Public Property ID_Secundum As Integer
    Private Sub Init()
        If Application Is Nothing Then Return

        With GridGroupingEx
            .AppTitle = Application.Version.AppTitle
            .RegistryName = cRegistryName
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsReadOnly = True
            .MultiSelect = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = Application.System.AlternatingRowColor
            .SelectionBackColor = Application.System.SelectionColor
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
        End With

        ContextMenu_Init()
    End Sub
    ''' <summary>
    ''' The table must hold the columns the other methods read: Flag_Use, Art_Deutsch,
    ''' Art_Wissenschaftlich, Autor, ID_Art, ID_ArtenTyp, ID_Parent and Artentyp. SetGridOptions
    ''' runs first so the filter and colour settings are in place before binding. The three ID
    ''' columns stay in the data but are hidden from view.
    ''' </summary>
    Public Sub SetDataSource(ByVal oDataTable As DataTable)
        SetGridOptions()

        With GridGroupingEx
            .IsReadOnly = True
            ' BeginUpdate and EndUpdate wrap the column setup, binding and sort into one update of
            ' the grid.
            .BeginUpdate()
            .ExcludeColumns.Add("ID_Art")
            .ExcludeColumns.Add("ID_Parent")
            .ExcludeColumns.Add("ID_Artentyp")
            .ColumnCaptions_Set("Art_Deutsch", "Art (Deutsch)")
            .ColumnCaptions_Set("Art_Wissenschaftlich", "Art (Wissenschaftlich)")
            .ColumnCaptions_Set("Flag_Use", "Übernehmen")
            .ColumnCaptions_Set("Artentyp", "Taxon-Typ")
            .SetDataSource(oDataTable, False, True)
            .SortColumn("Art_Wissenschaftlich", False)
            .EndUpdate(True)
            .Refresh()
        End With
    End Sub

#Region "Contextmenu"
    Private ReadOnly _MenuHelfer As New NORNERIO.Standard.DevEx.clsContextMenu
    Private _ContextMenu As DevExpress.Utils.Menu.DXPopupMenu = Nothing
    ''' <summary>
    ''' Each ID is stored as the tag of its menu item and mapped back in Menu_Clicked, so the values
    ''' only need to be distinct.
    ''' </summary>
    Private Const CMNU_CopyValue As Integer = 10001
    Private Const CMNU_Aktion_Use As Integer = 10002
    Private Const CMNU_Aktion_NotUse As Integer = 10003
    Private Const CMNU_Set_Data As Integer = 10004
    Private Const CMNU_Set_Artentyp As Integer = 10005

    Private Sub ContextMenu_Init()
        _ContextMenu = _MenuHelfer.MenueAnlegen(GridGroupingEx)
        _MenuHelfer.EintragAnlegen(_ContextMenu, CMNU_CopyValue, "Kopieren", Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.EditCopy), "Kopieren", AddressOf Menu_Clicked)

        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu, CMNU_Aktion_Use, "Daten übernehmen", Nothing, "Daten übernehmen", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, CMNU_Aktion_NotUse, "Daten nicht übernehmen", Nothing, "Daten nicht übernehmen", AddressOf Menu_Clicked)

        _MenuHelfer.TrennerSetzen(0)
        _MenuHelfer.EintragAnlegen(_ContextMenu, CMNU_Set_Data, "Element bearbeiten", Nothing, "Element bearbeiten", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, CMNU_Set_Artentyp, "Taxon-Typ festlegen", Nothing, "Taxon-Typ festlegen", AddressOf Menu_Clicked)


        'Kontextmenu dem Grid zuweisen (ist benötigt)
        GridGroupingEx.ContextMenuDev = _ContextMenu
    End Sub
    ''' <summary>
    ''' All entries share this handler. It reads the tag of the clicked DXMenuItem and ignores
    ''' senders whose tag is missing or not numeric.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tag As Object = Nothing

        Dim s As DevExpress.Utils.Menu.DXMenuItem = TryCast(sender, DevExpress.Utils.Menu.DXMenuItem)

        If s IsNot Nothing Then tag = s.Tag

        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(tag) = False Then Return

        Select Case CInt(tag)
            Case CMNU_CopyValue
                ' The copy is skipped when the value is empty, because Clipboard.SetText rejects
                ' an empty string.
                If GridGroupingEx.LastContextMenuValue <> "" Then Clipboard.SetText(GridGroupingEx.LastContextMenuValue)

            Case CMNU_Aktion_NotUse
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
    ''' When selectedItems is True only the selected rows change, otherwise all rows do. Every call
    ''' in this file passes True.
    ''' </summary>
    Private Sub SetUse(ByVal newValue As Boolean, ByVal selectedItems As Boolean)
        If selectedItems = True Then
            For Each row As DataRowView In GridGroupingEx.AusgewaehlteZeilen
                row.Item("Flag_Use") = newValue
            Next
        Else
            For Each row As DataRowView In GridGroupingEx.Zeilen
                row.Item("Flag_Use") = newValue
            Next
        End If
    End Sub
    ''' <summary>
    ''' This acts only when exactly one row is selected. With that single selection, SelectedValues
    ''' returns one value, so the "|" separator never appears in the result.
    ''' </summary>
    Private Sub EditSelectedItem()
        If GridGroupingEx.AnzahlAusgewaehlt <> 1 Then Return

        Using frm As New frmReferenzCheckChildArtenEditArt()
            With frm
                .Application = Me.Application
                .ReferenzEditor = Me.ReferenzEditor
                .Art_Deutsch = GridGroupingEx.SelectedValues("Art_Deutsch", "|", False)
                .Art_Wissenschaftlich = GridGroupingEx.SelectedValues("Art_Wissenschaftlich", "|", False)
                .Autor = GridGroupingEx.SelectedValues("Autor", "|", False)
                .ID_ArtenTyp = CInt(GridGroupingEx.SelectedValues("ID_ArtenTyp", "|", False))
            End With

            ' On cancel the row stays unchanged.
            If frm.ShowDialog(Me.Application.System.MainWindow) <> Windows.Forms.DialogResult.OK Then Return

            GridGroupingEx.AusgewaehlterWert(0, "Art_Deutsch") = frm.Art_Deutsch
            GridGroupingEx.AusgewaehlterWert(0, "Art_Wissenschaftlich") = frm.Art_Wissenschaftlich
            GridGroupingEx.AusgewaehlterWert(0, "Autor") = frm.Autor
            GridGroupingEx.AusgewaehlterWert(0, "ID_ArtenTyp") = frm.ID_ArtenTyp
            ' The display text is looked up in German from the new type ID so that the Artentyp
            ' column matches ID_ArtenTyp.
            GridGroupingEx.AusgewaehlterWert(0, "Artentyp") = Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artentyp_ID, CStr(frm.ID_ArtenTyp), clsEnums.eSprache.Deutsch)
        End Using

        ' The grid is repainted because the values were set on the row directly.
        GridGroupingEx.Invalidate()
    End Sub
    ''' <summary>
    ''' The user picks one taxon type from a list search, and both its ID and its German name go to
    ''' every selected row. Cancel or an empty selection returns before any row is touched.
    ''' </summary>
    Private Sub SetSelectedArtentyp()
        Dim artenTyp_ID As Integer = 0
        Dim artentyp_Name As String = ""

        Using frm As New Standard.Components.Forms.DevEx.frmListSearch("", "")
            ' Formular vorbereiten
            Application.NetObjects.Functions.SetStyle_ListSearch(frm, Application)

            With frm
                .Datatable = Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtenTypen, False, 0, clsEnums.eAddInType.None, "", "")
                .IndexColumn = "ID_Artentyp"
                .HeaderTitle = "Taxon-Typ festlegen"
                .Text = "MultiBaseCS"
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Artentyp")
                .MultiSelect = False
            End With

            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return

            If frm.SelectedValues.Count = 0 Then Return
            ' SelectedValues comes from IndexColumn ID_Artentyp, so the first entry is the type
            ' ID.
            artenTyp_ID = CInt(frm.SelectedValues(0))
            artentyp_Name = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artentyp_ID, CStr(artenTyp_ID), clsEnums.eSprache.Deutsch)

            For Each row As DataRowView In GridGroupingEx.AusgewaehlteZeilen
                row.Item("ID_ArtenTyp") = artenTyp_ID
                row.Item("Artentyp") = artentyp_Name
            Next

        End Using

        GridGroupingEx.Invalidate()
    End Sub
#End Region

    ''' <summary>
    ''' The filter bar is set to full filtering but starts hidden; row colouring and grid lines
    ''' follow the application settings.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingEx
            .FilterBarModus = Standard.Controls.DevEx.GridEx.eFilterBarModus.FullFiltering
            .IsShowFilterBar = False
            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines
        End With
    End Sub

    Private Sub frmReferenzCheckArten_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Root.Text = "Gefundene Taxa zu: " & Standard.Controls.DevEx.Beschriftung.Wortgetreu(Suchwert) & " (Secundum: " & Standard.Controls.DevEx.Beschriftung.Wortgetreu(Secundum) & ")"
        GridGroupingEx.SpaltenbreitenAutomatischAnpassen(100)
    End Sub

    ''' <summary>
    ''' Cancel closes without calling ReferenzEditor, so row edits made in the dialog are discarded.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
        Dispose()
    End Sub
    ''' <summary>
    ''' Copy and edit need exactly one selected row; the use, not-use and set-type entries need at
    ''' least one. With three rows selected, Kopieren and Element bearbeiten are disabled and the
    ''' other three entries are enabled.
    ''' </summary>
    Private Sub GridGroupingEx_ContextMenuOeffnet(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridGroupingEx.ContextMenuOeffnet
        _MenuHelfer.Eintrag(CMNU_CopyValue).Enabled = (GridGroupingEx.AnzahlAusgewaehlt = 1)
        _MenuHelfer.Eintrag(CMNU_Aktion_NotUse).Enabled = (GridGroupingEx.AnzahlAusgewaehlt > 0)
        _MenuHelfer.Eintrag(CMNU_Aktion_Use).Enabled = (GridGroupingEx.AnzahlAusgewaehlt > 0)
        _MenuHelfer.Eintrag(CMNU_Set_Artentyp).Enabled = (GridGroupingEx.AnzahlAusgewaehlt > 0)
        _MenuHelfer.Eintrag(CMNU_Set_Data).Enabled = (GridGroupingEx.AnzahlAusgewaehlt = 1)
    End Sub
    ''' <summary>
    ''' The button and cell are ignored and the current selection is edited, so nothing happens
    ''' unless exactly one row is selected.
    ''' </summary>
    Private Sub GridGroupingEx_CellDoubleClick(Button As System.Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        EditSelectedItem()
    End Sub

    ''' <summary>
    ''' Every grid row is visited, not only the selected ones. Rows with a non-zero ID_Art update an
    ''' existing taxon, and rows with ID_Art 0 are added as new taxa after the checks below.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim Art_Deutsch As String
        Dim Art_Wissenschaftlich As String
        Dim Autor As String
        Dim ID_Art As Integer
        Dim ID_ArtenTyp As Integer
        Dim ID_Parent As Integer

        For Each Zeile As DataRowView In GridGroupingEx.Zeilen
            ' NZ turns a null Flag_Use into 0, so a row never marked counts as not adopted.
            If CBool(NZ(Zeile("Flag_Use"), 0)) = False Then Continue For
            Art_Deutsch = NZ(Zeile("Art_Deutsch"), "").ToString.Trim
            Art_Wissenschaftlich = NZ(Zeile("Art_Wissenschaftlich"), "").ToString.Trim
            Autor = NZ(Zeile("Autor"), "").ToString.Trim
            ID_Art = CInt(NZ(Zeile("ID_Art"), 0))
            ID_ArtenTyp = CInt(NZ(Zeile("ID_ArtenTyp"), 0))
            ID_Parent = CInt(NZ(Zeile("ID_Parent"), 0))

            If ID_Art <> 0 Then
                'Daten aktualisieren
                ReferenzEditor.Arten_SetItem(ID_Art)
                ' Arten_SetItem comes first because these SetValue calls and Arten_ArtenNode pass
                ' no ID of their own. For existing taxa the scientific name is not written back.
                ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.Arten, "Art_Deutsch", Art_Deutsch, Standard.BaseClasses.Enums.eBundeslaender.Alle)
                ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.Arten, "Autor", Autor, Standard.BaseClasses.Enums.eBundeslaender.Alle)
                ReferenzEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.Arten, "ID_ArtenTyp", CStr(ID_ArtenTyp), Standard.BaseClasses.Enums.eBundeslaender.Alle)
                ' The existing taxon is moved under ArtNodeParent even if it was already there.
                ReferenzEditor.Arten_SetNewParent(ReferenzEditor.Arten_ArtenNode(), ArtNodeParent)
            Else
                'Daten neu übernehmen
                If Art_Deutsch = "" AndAlso Art_Wissenschaftlich = "" Then Continue For
                ' A row whose German or scientific name is already found by Arten_Exists is
                ' skipped, so adopting the same taxon twice adds it only once.
                If ReferenzEditor.Arten_Exists(Art_Deutsch, Art_Wissenschaftlich) Then Continue For     'Doppelte Datensätze werden hier eliminiert.
                ' A null type also becomes 0 through NZ. For example, a row with both names but no
                ' type is silently not added.
                If ID_ArtenTyp = 0 Then Continue For
                ReferenzEditor.Arten_AddNew(ArtNodeParent, Art_Wissenschaftlich, Art_Deutsch, Autor, "", ID_ArtenTyp, ID_Secundum, clsEnums.eTaxaStatus.None)
            End If
        Next

        ' OK is returned after the loop whether or not any row was written.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
        Dispose()
    End Sub

End Class
End Namespace
