' Handles the events of the Beobachtungen_List control and declares the delegate signatures for
' the notifications it sends outward. Each time a context menu opens, its items are shown, hidden,
' enabled or relabelled from several inputs: the app edition and type, admin exclusions, user
' options, the current filter mode and how many grid records are selected. Grid events are routed
' back into the list's own methods. A refresh request goes to RefreshList, a loaded DFB file goes
' to SetFilter, and a selection change is raised again as this control's SelectionChanged.
' Splitter position and filter-bar font changes are saved as settings, and finished record counts
' become the hit text shown by SetTrefferText.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Enumerations
Imports NORNERIO.Standard.GIS
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Data
Imports System.Drawing.Printing
Imports NORNERIO.MultiBaseCS.Tables
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Partial Public Class Beobachtungen_List
    Inherits UserControl

#Region "Controls"

#End Region

    ''' <summary>
    ''' These delegate types fix the parameter lists of the control's outward notifications; many of
    ''' them pass GUID_Daten, GUID_Ort or GUID_Group strings, singly or as lists, so the receiver
    ''' works from record keys rather than grid rows.
    ''' </summary>
    Public Delegate Sub AddToEtikettendruckEventHandler(GUIDs_Daten As List(Of String))
    Public Delegate Sub CloseWaitBarEventHandler()
    Public Delegate Sub DBFFileLoadedEventHandler()
    Public Delegate Sub DeleteItemsEventHandler()
    Public Delegate Sub EditBirdBaseItemEventHandler(GUID_Daten As String)
    Public Delegate Sub EditItemsEventHandler(GUIDs_Daten As List(Of String), EditMode As clsEnums.eEditDataMode, NewValue As String, InitDataField As clsEnums.eEditDataField, DisableFieldSelection As Boolean)
    Public Delegate Sub EditOrtEventHandler(GUID_Ort As String)
    Public Delegate Sub ListLoadedEventHandler(Title As String, BackCommand As String)
    Public Delegate Sub MoveItemsToBasketEventHandler(GUIDs_Daten As List(Of String))
    Public Delegate Sub RunUserCodeEventHandler(Prozedur As String)
    Public Delegate Sub SQLStatement_LoadEventHandler()
    Public Delegate Sub SQLStatement_SaveEventHandler(SQLStatement As String)
    Public Delegate Sub SQLStatement_ShowEventHandler()
    Public Delegate Sub SQLStatement_SyntaxClickedEventHandler(ShortText As String, Tag As Object)
    Public Delegate Sub SearchBeobachtungenEventHandler(GUIDs_Ort As List(Of String))
    Public Delegate Sub SelectionChangedEventHandler()
    Public Delegate Sub SetDescriptionEventHandler(Description As String)
    Public Delegate Sub ShowAddInEventHandler(GUID_Daten As String, ID_AddIn As Integer)
    Public Delegate Sub ShowEingabeEventHandler(GUID_Daten As String)
    Public Delegate Sub ShowGroupEventHandler(GUID_Group As String)
    Public Delegate Sub ShowInGmapMapEventHandler(ItemsKey As String)
    Public Delegate Sub ShowInMapEventHandler(GUID_Daten As String, GUID_Ort As String)
    Public Delegate Sub ShowInOverViewMapEventHandler(Beobachtungen As List(Of clsBeobachtungData))
    Public Delegate Sub ShowLiteraturArtEventHandler(ID_Art As Integer)

    ''' <summary>
    ''' Item states are recomputed on every opening, so they always reflect the selection and
    ''' settings at the moment of the right-click; later assignments in this method override earlier
    ''' ones for the same item.
    ''' </summary>
    Private Sub _ContextMenu_Opening(ByVal sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening
        ' In Papierkorb mode the normal menu is cancelled and _ContextMenuPapierkorb opens at the
        ' mouse instead; the Return skips all item setup below.
        If _Beobachtungen.FilterModus = clsBeobachtungenList.eFilterModus.Papierkorb Then
            e.Cancel = True
            _ContextMenuPapierkorb.Show(MousePosition)
            Return
        End If

        _ContextMenu.Items(eMenu.cCMenu_List_SetFilter.ToString).Visible = IsShowFilterBar
        _ContextMenu.Items(eMenu.cCMenu_List_SetFilter_Seperator.ToString).Visible = IsShowFilterBar

        Dim MenuItem As ToolStripMenuItem
        MenuItem = _ContextMenu.Items(eMenu.cCMenu_List_CopyKeyValues.ToString)
        ' Key copying needs both a GUID_Daten column in the grid and the List_IsCopyKeys option;
        ' the GUID_Daten sub-item is only touched when the parent is visible.
        MenuItem.Visible = GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") AndAlso Application.Optionen.ContextMenuItems.List_IsCopyKeys
        If MenuItem.Visible Then
            MenuItem.DropDownItems(eMenu.cCMenu_List_CopyKeyValues_GUID_Daten.ToString).Visible = GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten")
        End If

        ' Copying a single value is only possible when the grid recorded a value for the cell
        ' under the right-click.
        _ContextMenu.Items(eMenu.cCMenu_List_CopyValue.ToString).Enabled = (GridGroupingControl.LastContextMenuValue IsNot Nothing)

        MenuItem = _ContextMenu.Items(eMenu.cCMenu_List_Edit_BirdBase_Beringung.ToString)
        If MenuItem IsNot Nothing Then
            ' The two BirdBase edit items exclude each other through the same string test: a
            ' selected record with ID_FundTyp "540" shows Beringung and hides Wiederfund, while
            ' any other value, including an empty one, does the reverse; both need exactly one
            ' selected record.
            MenuItem.Visible = _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase AndAlso SelectedValue("ID_FundTyp") = 540.ToString
            MenuItem.Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        End If
        MenuItem = _ContextMenu.Items(eMenu.cCMenu_List_Edit_BirdBase_Wiederfund.ToString)
        If MenuItem IsNot Nothing Then
            MenuItem.Visible = _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase AndAlso Not (SelectedValue("ID_FundTyp") = 540.ToString)
            MenuItem.Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        End If

        MenuItem = _ContextMenu.Items(eMenu.cCMenu_List_ShowEingabe.ToString)
        If MenuItem IsNot Nothing Then
            MenuItem.Visible = Not _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase
            MenuItem.Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        End If

        MenuItem = _ContextMenu.Items(eMenu.cCMenu_List_ShowGroup.ToString)
        If MenuItem IsNot Nothing Then
            MenuItem.Visible = Not _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase
            ' Showing a group needs exactly one selected record whose GUID_Group is not empty.
            MenuItem.Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1 AndAlso Not SelectedValue("GUID_Group") = ""
        End If

        MenuItem = _ContextMenu.Items(eMenu.cCMenu_List_ShowAddIn.ToString)
        If MenuItem IsNot Nothing Then
            ' In BirdBase the item is relabelled only; it is enabled only for a single record
            ' whose ID_AddIn is not "0".
            If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                MenuItem.Text = "Anzeigen"
                MenuItem.ToolTipText = "Im Modul BirdBase anzeigen"
            End If
            MenuItem.Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1 AndAlso Not SelectedValue("ID_AddIn") = "0"
        End If

        ' Visibility of ShowAddIn is decided here only outside BirdBase; in BirdBase it keeps
        ' whatever visibility it already had.
        If Not _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
            If _App.Optionen.AdminSettings.ExcludeModul_Erweiterungen Then
                _ContextMenu.Items(eMenu.cCMenu_List_ShowAddIn.ToString).Visible = False
            Else
                _ContextMenu.Items(eMenu.cCMenu_List_ShowAddIn.ToString).Visible = True
            End If
        End If

        _ContextMenu.Items(eMenu.cCMenu_List_SetBookMarks.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(eMenu.cCMenu_List_SetBookMarks.ToString).Visible = Application.Optionen.ContextMenuItems.List_IsLesezeichen

        MenuItem = _ContextMenu.Items(eMenu.cCMenu_List_ShowSelectedInMap.ToString)
        If MenuItem IsNot Nothing Then MenuItem.Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        MenuItem = _ContextMenu.Items(eMenu.cCMenu_List_AddToEtiketten.ToString)
        If MenuItem IsNot Nothing Then MenuItem.Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

        ' Export depends on the numeric order of eAppType: only types above Home see it, and it
        ' needs at least one record in the table, not necessarily a selected one.
        _ContextMenu.Items(eMenu.cCMenu_List_Export.ToString).Visible = _App.Version.AppType > clsEnums.eAppType.Home
        _ContextMenu.Items(eMenu.cCMenu_List_Export.ToString).Enabled = GridGroupingControl.Table.Records.Count > 0

        ' The Duplikate item appears only while the list is in Duplikate filter mode.
        _ContextMenu.Items(eMenu.cCMenu_List_Duplikate.ToString).Visible = FilterModus = clsBeobachtungenList.eFilterModus.Duplikate

        _ContextMenu.Items(eMenu.cCMenu_List_DeleteItems.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(eMenu.cCMenu_List_ShowInMap.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1

        ' Exactly one of Ortszuordnung and Referenzort is visible, chosen by whether the edition
        ' is BirdBase.
        _ContextMenu.Items(eMenu.cCMenu_List_EditOrtszuordnung.ToString).Visible = Not _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase
        _ContextMenu.Items(eMenu.cCMenu_List_EditReferenzort.ToString).Visible = _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase

        _ContextMenu.Items(eMenu.cCMenu_List_EditOrtszuordnung.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(eMenu.cCMenu_List_EditReferenzort.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(eMenu.cCMenu_List_EditBemerkung.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(eMenu.cCMenu_List_EditData.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

        _ContextMenu.Items(eMenu.cCMenu_List_EditDetails.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(eMenu.cCMenu_List_EditDetails.ToString).Visible = Application.Optionen.ContextMenuItems.List_IsZusatzfelder
        _ContextMenu.Items(eMenu.cCMenu_List_EditAnzahl.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(eMenu.cCMenu_List_EditAnzahl.ToString).Visible = Application.Optionen.ContextMenuItems.List_IsWeitereAnzahlfelder
        ' EditLockStatus is only enabled here; whether it is visible at all is settled by the
        ' app-type switch at the end.
        _ContextMenu.Items(eMenu.cCMenu_List_EditLockStatus.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(eMenu.cCMenu_List_EditFilter.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

        _ContextMenu.Items(eMenu.cCMenu_List_EditExport.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

        _ContextMenu.Items(eMenu.cCMenu_List_EditFiles.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        ' An admin exclusion overrides the user option: the item is hidden regardless of
        ' List_IsBilderDokumente. Etikettendruck and Korrekturliste below follow the same pattern.
        If _App.Optionen.AdminSettings.ExcludeModul_BilderUndDokumente Then
            _ContextMenu.Items(eMenu.cCMenu_List_EditFiles.ToString).Visible = False
        Else
            _ContextMenu.Items(eMenu.cCMenu_List_EditFiles.ToString).Visible = Application.Optionen.ContextMenuItems.List_IsBilderDokumente
        End If

        _ContextMenu.Items(eMenu.cCMenu_List_EditCloud.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(eMenu.cCMenu_List_EditCloud.ToString).Visible = Application.Optionen.ContextMenuItems.List_IsCloud

        _ContextMenu.Items(eMenu.cCMenu_List_EditBeobachtungstyp.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu.Items(eMenu.cCMenu_List_EditGruppenbeobachtung.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

        _ContextMenu.Items(eMenu.cCMenu_List_EditBeobachtungstyp.ToString).Visible = Not _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase
        _ContextMenu.Items(eMenu.cCMenu_List_EditGruppenbeobachtung.ToString).Visible = Not _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase

        ' The Etikettendruck item and its separator are switched together so no lone separator is
        ' left in the menu.
        If _App.Optionen.AdminSettings.ExcludeModul_Etikettendruck Then
            _ContextMenu.Items(eMenu.cCMenu_List_AddToEtiketten.ToString).Visible = False
            _ContextMenu.Items(eMenu.cCMenu_List_AddToEtiketten_Seperator.ToString).Visible = False
        Else
            _ContextMenu.Items(eMenu.cCMenu_List_AddToEtiketten.ToString).Visible = Application.Optionen.ContextMenuItems.List_IsEtikettendruck
            _ContextMenu.Items(eMenu.cCMenu_List_AddToEtiketten_Seperator.ToString).Visible = Application.Optionen.ContextMenuItems.List_IsEtikettendruck
        End If
        If _App.Optionen.AdminSettings.ExcludeModul_Korrekturliste Then
            _ContextMenu.Items(eMenu.cCMenu_List_SetKorrekturElemente.ToString).Visible = False
        Else
            _ContextMenu.Items(eMenu.cCMenu_List_SetKorrekturElemente.ToString).Visible = Application.Optionen.ContextMenuItems.List_IsKorrektureintrag
        End If

        _ContextMenu.Items(eMenu.cCMenu_List_SpatialQuery.ToString).Visible = Application.Optionen.ContextMenuItems.List_IsUmkreissuche

        MenuItem = _ContextMenu.Items(eMenu.cCMenu_List_EditFlagDataValid.ToString)
        ' Under EditFlagDataValid only the DataValid sub-item appears in every edition; the print,
        ' correction, all and DoWork entries and their separators are BirdBase-only.
        MenuItem.Visible = Application.Optionen.ContextMenuItems.List_IsBerechnungsstatus

        MenuItem.DropDownItems(eMenu.cCMenu_List_EditFlagDataValid_DataValid.ToString).Visible = True
        MenuItem.DropDownItems(eMenu.cCMenu_List_EditFlagDataValid_DruckstatusValid.ToString).Visible = _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase
        MenuItem.DropDownItems(eMenu.cCMenu_List_EditFlagDataValid_KorrekturDataValid.ToString).Visible = _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase
        MenuItem.DropDownItems(eMenu.cCMenu_List_EditFlagDataValid_All.ToString).Visible = _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase
        MenuItem.DropDownItems(eMenu.cCMenu_List_EditFlagDataValid_All_Seperator.ToString).Visible = _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase
        MenuItem.DropDownItems(eMenu.cCMenu_List_EditFlagDataValid_DoWork_Seperator.ToString).Visible = _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase
        MenuItem.DropDownItems(eMenu.cCMenu_List_EditFlagDataValid_DoWork.ToString).Visible = _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase

        MenuItem = _ContextMenu.Items(eMenu.cCMenu_List_Literatur.ToString)
        MenuItem.Visible = Application.Optionen.ContextMenuItems.List_IsLiteratur

        ' Adding a literature mapping works on any non-empty selection, while both edit entries
        ' need exactly one record.
        MenuItem.DropDownItems(eMenu.cCMenu_List_AddLiteraturMapping.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        MenuItem.DropDownItems(eMenu.cCMenu_List_EditLiteraturMappingArt.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        MenuItem.DropDownItems(eMenu.cCMenu_List_EditLiteraturMappingBeobachtung.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1

        ' The Ort sub-items need a selection; WKT copying and the web tile map are hidden in the
        ' Home app type. In BirdBase the parent item itself is hidden.
        MenuItem = _ContextMenu.Items(eMenu.cCMenu_List_EditOrtszuordnung.ToString)
        MenuItem.DropDownItems(eMenu.cCMenu_List_Ort_CopyWKT.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        MenuItem.DropDownItems(eMenu.cCMenu_List_Ort_ShowInWebTileMap.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        MenuItem.DropDownItems(eMenu.cCMenu_List_Ort_FilterOrtRekursiv.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        MenuItem.DropDownItems(eMenu.cCMenu_List_Ort_FilterOrt.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

        MenuItem.DropDownItems(eMenu.cCMenu_List_Ort_CopyWKT.ToString).Visible = Not _App.Version.AppType = clsEnums.eAppType.Home
        MenuItem.DropDownItems(eMenu.cCMenu_List_Ort_ShowInWebTileMap.ToString).Visible = Not _App.Version.AppType = clsEnums.eAppType.Home

        Select Case _App.Version.AppType
            Case clsEnums.eAppType.WetNet
                ' Lock-status editing exists only for WetNet, and only if locking is allowed and
                ' the user holds eEditLockStatus. Because And evaluates both operands, HasRights
                ' runs even when AllowLockItems is False.
                If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") Then
                    _ContextMenu.Items(eMenu.cCMenu_List_EditLockStatus.ToString).Visible = Application.Optionen.ContextMenuItems.List_IsAenderungsschutz
                    MenuItem = _ContextMenu.Items(eMenu.cCMenu_List_EditLockStatus.ToString)
                    If MenuItem IsNot Nothing Then
                        MenuItem.DropDownItems(eMenu.cCMenu_List_EditLockStatusOn.ToString).Visible = True
                        MenuItem.DropDownItems(eMenu.cCMenu_List_EditLockStatusOff.ToString).Visible = True
                    End If
                Else
                    _ContextMenu.Items(eMenu.cCMenu_List_EditLockStatus.ToString).Visible = False
                End If
            Case Else
                _ContextMenu.Items(eMenu.cCMenu_List_EditLockStatus.ToString).Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the lower panel between 140 and 400 pixels and stores that height.
    ''' </summary>
    Private Sub SplitContainer_SplitterMoved(ByVal sender As Object, e As SplitterEventArgs) Handles SplitContainer.SplitterMoved
        ' Moves while _IsInit is False are ignored, so nothing is corrected or saved during setup.
        If Not _IsInit Then Exit Sub
        Dim SPBottom As Integer

        ' Example: Height 800 with SplitterDistance 700 gives 100, which is raised to 140; since
        ' 100 < 140, the distance is reset to 660. With SplitterDistance 300 the height is 500,
        ' which is clamped to 400 for saving, but the splitter is not moved. Only the minimum is
        ' enforced on screen.
        SPBottom = Me.Height - SplitContainer.SplitterDistance
        If SPBottom < 140 Then SPBottom = 140
        If SPBottom > 400 Then SPBottom = 400

        If (Me.Height - SplitContainer.SplitterDistance) < SPBottom Then
            SplitContainer.SplitterDistance = Me.Height - SPBottom
        End If

        ' The clamped height is saved under "SplitterBottom", keyed by the app title and
        ' cRegistryName.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterBottom", SPBottom)
    End Sub


    Private Sub _ContextMenuSQLList_Opening(ByVal sender As Object, e As CancelEventArgs) Handles _ContextMenuSQLList.Opening
        ' The SQL list menu only offers copying when a right-click value exists, and offers export
        ' only when the table has records.
        _ContextMenuSQLList.Items(eMenu.cCMenu_List_CopyValue.ToString).Enabled = (GridGroupingControl.LastContextMenuValue IsNot Nothing)

        _ContextMenuSQLList.Items(eMenu.cCMenu_List_ExportXLSX.ToString).Enabled = GridGroupingControl.Table.Records.Count > 0
        _ContextMenuSQLList.Items(eMenu.cCMenu_List_ExportXML.ToString).Enabled = GridGroupingControl.Table.Records.Count > 0
    End Sub

    Private Sub GridGroupingControl_RefreshGrid() Handles GridGroupingControl.RefreshGrid
        ' A refresh requested by the grid reloads the list through RefreshList with the fixed
        ' arguments True, 5 and False.
        RefreshList(True, 5, False)
    End Sub

    '*** _FilterBar Events
    Private Sub FilterBar_TextFontChanged(ByVal Font As Font) Handles _FilterBar.TextFontChanged
        ' The font goes into one of two separate settings depending on whether the filter bar uses
        ' its edit control, and each branch calls Store so the change persists immediately.
        If _FilterBar.IsUseEditControl Then
            Optionen.AppSettings.SQLStatementFontSyntaxHighlight_Font = Font
            Optionen.AppSettings.Store()
        Else
            Optionen.AppSettings.SQLStatementFont_Font = Font
            Optionen.AppSettings.Store()
        End If
    End Sub

    Private Sub FilterBar_GotFocus(sender As Object, e As EventArgs) Handles _FilterBar.GotFocus
        ' The null-conditional call does nothing if _FilterBar is Nothing.
        _FilterBar?.RefreshFont()
    End Sub

    Private Sub GridGroupingControl_DFBFileLoaded(FileName As String) Handles GridGroupingControl.DFBFileLoaded
        ' A loaded DFB file switches the list into SQL_File filter mode, with the file name as the
        ' filter argument.
        SetFilter(clsBeobachtungenList.eFilterModus.SQL_File, FileName, "", "", False)
    End Sub

    ''' <summary>
    ''' Although named RecordsCountChanged, this handles RecordCountFinished. A count of -1 or below
    ''' clears the text, while zero still yields "0 Beobachtungen" or "0 Treffer".
    ''' </summary>
    Private Sub _Beobachtungen_RecordsCountChanged(ByVal RecordCount As Integer) Handles _Beobachtungen.RecordCountFinished
        Dim Text As String

        If RecordCount > -1 Then
            ' The count, formatted by FormatTausendertrennzeichen, is labelled "Beobachtungen"
            ' only when no filter is active; any filter mode labels it "Treffer".
            If Beobachtungen.FilterModus = clsBeobachtungenList.eFilterModus.KeinFilter Then
                Text = BaseClasses.clsGlobalFunctions.FormatTausendertrennzeichen(RecordCount) & " Beobachtungen"
            Else
                Text = BaseClasses.clsGlobalFunctions.FormatTausendertrennzeichen(RecordCount) & " Treffer"
            End If
        Else
            Text = ""
        End If
        SetTrefferText(Text)
    End Sub

    '*** GridGroupingControl Event Handles
    Private Sub GridGroupingControl_TableControlPrepareViewStyleInfo(ByVal sender As Object, ByVal e As GridTableControlPrepareViewStyleInfoEventArgs) Handles GridGroupingControl.TableControlPrepareViewStyleInfo
        Dim CellInfo As GridTableCellStyleInfo
        Dim ParentBeobachtung As GridRecord

        CellInfo = e.Inner.Style
        With CellInfo

            Select Case .TableCellIdentity.TableCellType
                Case CType(14, GridTableCellType), CType(20, GridTableCellType)
                    ParentBeobachtung = e.TableControl.Table.DisplayElements(e.Inner.RowIndex).ParentRecord
                    If ParentBeobachtung IsNot Nothing Then
                        ' Precedence: a non-empty Änderungsschutz value wins and exits. Otherwise
                        ' the owner decides: ID_Owner 1511 gives a fixed text and exits, 0 gives
                        ' no tip, and any other owner shows the Offizielles Element value if it is
                        ' not empty.
                        If GridGroupingControl.Column_Contains("Änderungsschutz") Then
                            If ParentBeobachtung(GridGroupingControl.Column_DataBaseFieldName("Änderungsschutz")).ToString.Trim <> "" Then
                                e.Inner.Style.CellTipText = "Änderungsschutz: " & ParentBeobachtung(GridGroupingControl.Column_DataBaseFieldName("Änderungsschutz")).ToString.Trim
                                Exit Sub
                            End If
                        End If
                    End If
                    If ParentBeobachtung IsNot Nothing Then
                        If GridGroupingControl.Column_Contains("Offizielles Element") AndAlso GridGroupingControl.Column_Contains("ID_Owner") Then
                            ' NZ turns a null owner into 0, so such rows fall into the no-tip
                            ' case.
                            Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ParentBeobachtung(GridGroupingControl.Column_DataBaseFieldName("ID_Owner")), 0)
                                Case 1511
                                    e.Inner.Style.CellTipText = "Beobachter aus öffentlichem Verzeichnis"
                                    Exit Sub
                                Case 0
                                Case Else
                                    If ParentBeobachtung(GridGroupingControl.Column_DataBaseFieldName("Offizielles Element")).ToString.Trim <> "" Then
                                        e.Inner.Style.CellTipText = "Offizielles Element: " & ParentBeobachtung(GridGroupingControl.Column_DataBaseFieldName("Offizielles Element")).ToString.Trim
                                    End If
                            End Select
                        End If
                    End If

            End Select
        End With
    End Sub

    ''' <summary>
    ''' The grid's selection change is passed on as this control's SelectionChanged, which carries
    ''' no arguments.
    ''' </summary>
    Private Sub GridGroupingControl_SelectedRecordsChanged() Handles GridGroupingControl.SelectionChanged

        RaiseEvent SelectionChanged()
    End Sub

End Class
