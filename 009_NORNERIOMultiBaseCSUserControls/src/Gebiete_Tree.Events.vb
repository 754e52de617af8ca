' Event handlers for a user control that pairs a tree (trvGebiete) with a grouped grid
' (GridGroupingControl), a navigation bar, a filter bar and a main splitter. When the tree's
' context menu opens, the handler selects the node under the cursor, then sets each menu item's
' enabled state and visibility from the selection, the application type, options and the user
' group. Tree focus and selection changes load the grid and raise OrtSelected. The grid's column
' split is stored in the registry as a percentage and reapplied on resize, and header clicks
' toggle and persist the sort order. The flags _EscapeEvents, _TreeView_NoSelectionLoad and
' _BarSelectionInProgress make several handlers return early, and the delegates at the end give
' the signatures of the control's events.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.Application.GMap
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.ImportExportClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.LookAndFeel
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports DotSpatial.NTS
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Tools

Partial Public Class Gebiete_Tree
  Inherits System.Windows.Forms.UserControl

#Region "Events"

  ''' <summary>
  ''' Runs before the menu is shown. If the click was on empty space, it returns from inside the
  ''' Try, so none of the enable or visibility updates below run and the items keep their states
  ''' from the previous opening. The menu still opens because e.Cancel is never set.
  ''' </summary>
  Private Sub _ContextMenu_Tree_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) _
    Handles _ContextMenu_Tree.Opening
    ' Only the hit test and the selection change are inside the Try. Any exception there is
    ' swallowed, and the menu setup below then runs with whatever node was already selected.
    Try

      'Ausgewählter Node beim Rechtsklick ermitteln
      Dim p As Point = trvGebiete.PointToClient(Cursor.Position)
      ' Cursor.Position is in screen coordinates, so it is converted to tree client coordinates
      ' first. GetNodeAt returns Nothing when the point is not over a node.
      Dim mNode = trvGebiete.GetNodeAt(p)

      '=====================================
      If mNode Is Nothing Then Exit Sub
      '=====================================

      If mNode IsNot trvGebiete.SelectedNode Then
        ' The flag is True only while SelectedNode is assigned. Any handler that checks it during
        ' that selection change can tell the change came from a right-click, not from a normal
        ' selection.
        _TreeView_NoSelectionLoad = True
        trvGebiete.SelectedNode = mNode
        _TreeView_NoSelectionLoad = False
      End If

    Catch ex As Exception
      'nicht abfangen
    End Try

    'Menüeinträge aktivieren oder deaktivieren
    _ContextMenu_Tree.Items(cCMenu_Tree_NewGroup.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    ' If the block above did not throw, SelectedNode is now the node under the cursor, so these
    ' conditions are True. They are False only when nothing was selected and the hit test failed.
    _ContextMenu_Tree.Items(cCMenu_Tree_NewOrt.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    _ContextMenu_Tree.Items(cCMenu_Tree_Archivieren.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    _ContextMenu_Tree.Items(cCMenu_Tree_Edit.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    _ContextMenu_Tree.Items(cCMenu_Tree_Rename.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    _ContextMenu_Tree.Items(cCMenu_Tree_Delete.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing

    ' D is reused for each submenu. ToolStripItemCollection returns Nothing for an unknown name,
    ' so each submenu lookup is guarded before its drop-down items are touched.
    Dim D As ToolStripMenuItem

    'Geometrie
    D = DirectCast(_ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Geometrie.ToString()),
                   ToolStripMenuItem)
    If D IsNot Nothing Then
      ' Unlike the other entries, Paste does not depend on the selection. It depends only on
      ' whether something was copied earlier. Example: Copy_Geometry Nothing, Copy_xWGS84 = 0 and
      ' Copy_yWGS84 = 0 disable it, while a nonzero x alone enables it. Or evaluates all three
      ' operands.
      D.DropDownItems(cCMenu_Tree_PasteGeometry.ToString()).Enabled =
        Application.Copy_Geometry IsNot Nothing Or Application.Copy_xWGS84 <> 0 Or Application.Copy_yWGS84 <> 0
      D.DropDownItems(cCMenu_Tree_PasteGeometryWKT.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_CopyGeometry.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_CopyGeometryWKT.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_SetGeometrieByShape.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_SetGeometrieByGPX.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_SetGeometrieByKML.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_SetGeometrieByDigi.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_CopyGeometryBase64String.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_ClearGeometry.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    End If

    'Import
    D = DirectCast(_ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Import.ToString()), ToolStripMenuItem)
    If D IsNot Nothing Then
      D.DropDownItems(cCMenu_Tree_ImportShapeFile.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_ImportShapeFileUpdateGeometries.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_ImportGeoPackage.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_ImportGeoPackageUpdateGeometries.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_ImportExcelFile.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_ImportGPXFile.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_ImportKMLFile.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    End If

    'export
    D = DirectCast(_ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Export.ToString()), ToolStripMenuItem)
    If D IsNot Nothing Then
      D.DropDownItems(cCMenu_Tree_ExportGPXFile.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_ExportKMLFile.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_ExportShapeFileWithChilds.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_ExportGeoPackageWithChilds.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    End If

    D = DirectCast(_ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_ExportMarkierung.ToString()), ToolStripMenuItem)
    If D IsNot Nothing Then
      D.DropDownItems(cCMenu_Tree_AddForExport.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_RemoveForExport.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_ClearForExport.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    End If

    _ContextMenu_Tree.Items(cCMenu_Tree_ResolveGroup.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing

    _ContextMenu_Tree.Items(cCMenu_Tree_ShowInMap.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    _ContextMenu_Tree.Items(cCMenu_Tree_ShowInGMapMap.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing

    _ContextMenu_Tree.Items(cCMenu_Tree_EditOrtstypen.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    _ContextMenu_Tree.Items(cCMenu_Tree_Refresh.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing

    D = DirectCast(_ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Gliederungsebene.ToString()), ToolStripMenuItem)
    If D IsNot Nothing Then
      D.DropDownItems(cCMenu_Tree_Verwendung_Gliederung_On.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_Verwendung_Gliederung_Off.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    End If

    D = DirectCast(_ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Ausblenden.ToString()), ToolStripMenuItem)
    If D IsNot Nothing Then
      D.DropDownItems(cCMenu_Tree_Ausblenden.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
      D.DropDownItems(cCMenu_Tree_Einblenden.ToString()).Enabled = trvGebiete.SelectedNode IsNot Nothing
    End If

    ' Visibility is recomputed on every opening. A BART application hides the geometry, import,
    ' export, export-marker, map, region check, archive and tools entries. Every other application
    ' type shows them again, with some items gated by options.
    Select Case _App.Version.AppType
      Case clsEnums.eAppType.BART

        ' Both the geometry submenu and its separator are hidden together, so no separator is left
        ' standing on its own.
        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Geometrie.ToString()).Visible = False
        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Geometrie_Seperator.ToString()).Visible = False
        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Import.ToString()).Visible = False
        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Export.ToString()).Visible = False

        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_ExportMarkierung.ToString()).Visible = False
        _ContextMenu_Tree.Items(cCMenu_Tree_ShowInGMapMap.ToString()).Visible = False
        _ContextMenu_Tree.Items(cCMenu_Tree_CheckRaemlicheEinheiten.ToString()).Visible = False

        _ContextMenu_Tree.Items(cCMenu_Tree_Archivieren.ToString()).Visible = False
        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Werkzeuge.ToString()).Visible = False

      Case Else

        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Geometrie.ToString()).Visible = True
        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Geometrie_Seperator.ToString()).Visible = True
        D = DirectCast(_ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Geometrie.ToString()), ToolStripMenuItem)
        If D IsNot Nothing Then
          ' The WKT copy and paste entries follow the user options. CopyGeometryBase64String and
          ' ClearGeometry appear only when _App.Version.Entwicklung is True.
          D.DropDownItems(cCMenu_Tree_PasteGeometryWKT.ToString()).Visible = Application.Optionen.ContextMenuItems.OrteTree_IsPasteWKT
          D.DropDownItems(cCMenu_Tree_CopyGeometryWKT.ToString()).Visible = Application.Optionen.ContextMenuItems.OrteTree_IsCopyWKT
          D.DropDownItems(cCMenu_Tree_SetGeometrieByShape.ToString()).Visible = True
          D.DropDownItems(cCMenu_Tree_SetGeometrieByGPX.ToString()).Visible = True
          D.DropDownItems(cCMenu_Tree_SetGeometrieByKML.ToString()).Visible = True
          D.DropDownItems(cCMenu_Tree_SetGeometrieByDigi.ToString()).Visible = True
          D.DropDownItems(cCMenu_Tree_CopyGeometryBase64String.ToString()).Visible = _App.Version.Entwicklung
          D.DropDownItems(cCMenu_Tree_ClearGeometry.ToString()).Visible = _App.Version.Entwicklung
        End If

        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Import.ToString()).Visible = True

        D = DirectCast(_ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Import.ToString()), ToolStripMenuItem)
        If D IsNot Nothing Then
          D.DropDownItems(cCMenu_Tree_ImportShapeFile.ToString()).Visible = True
          D.DropDownItems(cCMenu_Tree_ImportShapeFileUpdateGeometries.ToString()).Visible = True
          ' The two GeoPackage import entries are shown only when Application.Version.Entwicklung
          ' is True. The other import entries are always visible in this branch.
          D.DropDownItems(cCMenu_Tree_ImportGeoPackage.ToString()).Visible = Application.Version.Entwicklung
          D.DropDownItems(cCMenu_Tree_ImportGeoPackageUpdateGeometries.ToString()).Visible = Application.Version.Entwicklung
          D.DropDownItems(cCMenu_Tree_ImportGPXFile.ToString()).Visible = True
          D.DropDownItems(cCMenu_Tree_ImportKMLFile.ToString()).Visible = True
          D.DropDownItems(cCMenu_Tree_ImportExcelFile.ToString()).Visible = True
        End If

        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Export.ToString()).Visible = True

        D = DirectCast(_ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Export.ToString()), ToolStripMenuItem)
        If D IsNot Nothing Then
          D.DropDownItems(cCMenu_Tree_ExportGPXFile.ToString()).Visible = True
          D.DropDownItems(cCMenu_Tree_ExportKMLFile.ToString()).Visible = True
          D.DropDownItems(cCMenu_Tree_ExportShapeFileWithChilds.ToString()).Visible = True
          D.DropDownItems(cCMenu_Tree_ExportGeoPackageWithChilds.ToString()).Visible = True
        End If

        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_ExportMarkierung.ToString()).Visible = True

        D = DirectCast(_ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_ExportMarkierung.ToString()), ToolStripMenuItem)
        If D IsNot Nothing Then
          D.DropDownItems(cCMenu_Tree_AddForExport.ToString()).Visible = True
          D.DropDownItems(cCMenu_Tree_ClearForExport.ToString()).Visible = True
        End If

        _ContextMenu_Tree.Items(cCMenu_Tree_ShowInGMapMap.ToString()).Visible = True

        ' Archive and the region check are the only top-level entries in this branch whose
        ' visibility comes from options rather than being forced True.
        _ContextMenu_Tree.Items(cCMenu_Tree_Archivieren.ToString()).Visible =
          Application.Optionen.ContextMenuItems.OrteTree_IsArchivieren
        _ContextMenu_Tree.Items(cCMenu_Tree_CheckRaemlicheEinheiten.ToString()).Visible =
          Application.Optionen.ContextMenuItems.OrteTree_IsCheckValidRegions
        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Werkzeuge.ToString()).Visible = True
    End Select

    ' Only the Erfasser_2 user group sees the hide/show submenu and its two items. Their enabled
    ' state was already set above regardless of the group.
    Select Case _App.User.UserGroup

      Case clsEnums.eUserGroup.Erfasser_2

        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Ausblenden.ToString()).Visible = True

        D = DirectCast(_ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Ausblenden.ToString()), ToolStripMenuItem)
        If D IsNot Nothing Then
          D.DropDownItems(cCMenu_Tree_Ausblenden.ToString()).Visible = True
          D.DropDownItems(cCMenu_Tree_Einblenden.ToString()).Visible = True
        End If

      Case Else

        _ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Ausblenden.ToString()).Visible = False

        D = DirectCast(_ContextMenu_Tree.Items(cCMenu_Tree_SubMenu_Ausblenden.ToString()), ToolStripMenuItem)
        If D IsNot Nothing Then
          D.DropDownItems(cCMenu_Tree_Ausblenden.ToString()).Visible = False
          D.DropDownItems(cCMenu_Tree_Einblenden.ToString()).Visible = False
        End If

    End Select
  End Sub

  ''' <summary>
  ''' Runs when the user picks a bar in the navigation view. It returns at once while
  ''' _BarSelectionInProgress is True.
  ''' </summary>
  Private Sub NavigationView_BarSelectionChanged(ByVal sender As Object,
                                                 ByVal e As Syncfusion.Windows.Forms.Tools.Navigation.BarSelectionChangedEventArgs) _
    Handles NavigationView.BarSelectionChanged
    Dim mGuid_Ort As String = ""
    Dim mGuid As String = ""

    If _BarSelectionInProgress Then Exit Sub

    ' The bar's Tag holds the key that is normalised to a GUID string. An empty result leaves the
    ' grid untouched.
    mGuid = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(e.Bar.Tag.ToString())

    If Not mGuid.Trim() = "" Then

      ' The grid is loaded with False as the second argument. The tree's AfterSelect handler
      ' passes True instead.
      ListView_Load(mGuid, False)

      If Not mGuid_Ort.Trim() = "" Then ListView_SelectItem(mGuid_Ort)

      ' Focus moves to the grid so the user can keep navigating the loaded list with the keyboard.
      GridGroupingControl.Select()

    End If

  End Sub

  ''' <summary>
  ''' The splitter position is saved on every move, under the key "SplitterDistance". Moves made
  ''' while _EscapeEvents is True are not saved.
  ''' </summary>
  Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) _
    Handles SplitterMain.SplitterMoved
    If _EscapeEvents Then Exit Sub
    _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistance",
                                                SplitterMain.SplitterDistance)
  End Sub

  ''' <summary>
  ''' Turns the Ortsbezeichnung column's pixel width into a percentage of the grid's client width
  ''' minus 40, clamps it to 20 to 80, and saves it. Example: client width 540 and column width 300
  ''' give 300 / 500 * 100 = 60. A column width of 600 gives 120, which is clamped to 80.
  ''' </summary>
  Private Sub StoreGridGroupingControlColumnWidth()
    Dim mWidth As Integer = 0
    Dim mIsPercent As Boolean = False

    ' The division yields a Double, and assigning it to the Integer mWidth rounds it. For example,
    ' 62.5 becomes 62, because VB rounds halves to even.
    mWidth = GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Width

    'Berechnung Spaltenbreite in Prozent
    mWidth = mWidth / (GridGroupingControl.ClientSize.Width - 40) * 100

    If mWidth > 80 Then mWidth = 80
    If mWidth < 20 Then mWidth = 20

    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                "WidthPercentOrtsbezeichnung", mWidth)

    ' Reapplying the saved percentage resizes SynonymeNummer to take the remainder, so the two
    ' columns together always span the same width.
    SetGridGroupingControlColumnWidth()
    GridGroupingControl.Refresh()

  End Sub

  ''' <summary>
  ''' Reads the saved percentage, defaulting to "70", and splits the client width minus 40 between
  ''' Ortsbezeichnung and SynonymeNummer. Example: client width 540 and 60 percent give 500 * 0.6 =
  ''' 300 and 500 * 0.4 = 200. It returns without changes while _App is Nothing, because the
  ''' registry is reached through it.
  ''' </summary>
  Private Sub SetGridGroupingControlColumnWidth()
    Dim mWidth As String = ""
    Dim msngWidth As Integer = 70

    '=======================================
    If _App Is Nothing Then Exit Sub
    '=======================================

    mWidth = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                        "WidthPercentOrtsbezeichnung", "70")

    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(mWidth) Then
      ' The registry value is a string, and it is converted implicitly to Integer. A value that
      ' fails the IsNumber check keeps the default of 70.
      msngWidth = mWidth
    End If

    ' The same 20 to 80 clamp as when storing is applied again, so a hand-edited registry value
    ' cannot make either column vanish.
    If msngWidth > 80 Then msngWidth = 80
    If msngWidth < 20 Then msngWidth = 20

    GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Width =
      (GridGroupingControl.ClientSize.Width - 40) * (msngWidth / 100)
    GridGroupingControl.TableDescriptor.Columns("SynonymeNummer").Width =
      (GridGroupingControl.ClientSize.Width - 40) * ((100 - msngWidth) / 100)

  End Sub

  ''' <summary>
  ''' Whenever the filter bar produces a new binding source, the grid is rebound to it. The header
  ''' shows the match count with thousands separators, and the first row is selected.
  ''' </summary>
  Private Sub SimpleFilterBar_BindingSourceChanged(
    ByVal BindingSource As BindingSource) Handles SimpleFilterBar.BindingSourceChanged
    GridGroupingControl.DataSource = BindingSource
    SimpleFilterBar.HeaderDescription = NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(BindingSource.Count) & " Treffer"

    ListView_SelectFirst()

  End Sub

  ''' <summary>
  ''' Draws an icon at the right edge of caption and group caption cells. The lock icon is drawn
  ''' when LockedItems is above 0. Otherwise the certificate icon is drawn when ID_Owner is above 0.
  ''' The lock icon wins when both apply, and NZ turns a null field into 0.
  ''' </summary>
  Private Sub GridGroupingControl_TableControlCellDrawn(
    ByVal sender As Object, ByVal e As GridTableControlDrawCellEventArgs) Handles _
    GridGroupingControl.TableControlCellDrawn

    Dim s As GridTableCellStyleInfo = CType(e.Inner.Style, GridTableCellStyleInfo)

    ' Maps the grid row to a record index by subtracting 2, so grid row 2 reads Records(0).
    Dim mRecordIndex As Integer = e.Inner.RowIndex - 2

    Select Case s.TableCellIdentity.TableCellType

      Case GridTableCellType.CaptionCell, GridTableCellType.GroupCaptionCell

        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.Records(mRecordIndex)(
                        GridGroupingControl.Column_DataBaseFieldName("LockedItems")), 0) > 0 Then

          'Icon gesperrt

          Dim iconBounds As Rectangle = Rectangle.FromLTRB(e.Inner.Bounds.Right - 15, e.Inner.Bounds.Top,
                                                         e.Inner.Bounds.Right, e.Inner.Bounds.Bottom)

          ' Move icon bounds 2 pixels to the left from the right side of the bounds
          iconBounds.Offset(-2, 0)

          ' The icon gets a 15-pixel band at the cell's right edge, shifted 2 pixels left.
          ' Example: a cell whose Right is 200 gets the band 185 to 200, then 183 to 198.
          Syncfusion.Windows.Forms.IconPainter.PaintIcon(e.Inner.Graphics, iconBounds, Point.Empty,
                                _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Lock),
                                Color.Transparent)

        ElseIf NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.Records(mRecordIndex)(
                        GridGroupingControl.Column_DataBaseFieldName("ID_Owner")), 0) > 0 Then

          'Icon persönlich

          Dim iconBounds As Rectangle = Rectangle.FromLTRB(e.Inner.Bounds.Right - 15, e.Inner.Bounds.Top,
                                                         e.Inner.Bounds.Right, e.Inner.Bounds.Bottom)

          ' Move icon bounds 2 pixels to the left from the right side of the bounds
          iconBounds.Offset(-2, 0)

          Syncfusion.Windows.Forms.IconPainter.PaintIcon(e.Inner.Graphics, iconBounds, Point.Empty,
                                _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Certificate),
                                Color.Transparent)

        Else

          'kein Icon

        End If

      ' All other cell types keep their default drawing.
      Case Else


    End Select

  End Sub

  ''' <summary>
  ''' Returns early while a left mouse button is down, and while _EscapeEvents is True. Otherwise,
  ''' if the grid still has selected records, it clears them and raises OrtSelected, so listeners
  ''' treat the tree's node as the current selection again.
  ''' </summary>
  Private Sub trvGebiete_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles trvGebiete.GotFocus

    If _EscapeEvents Then Exit Sub

    ' MouseButtons is the shared state of the mouse at the moment the event runs. Focus gained by
    ' a left click therefore does nothing here.
    If MouseButtons = MouseButtons.Left Then
      Exit Sub
    End If

    If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

    GridGroupingControl.Table.SelectedRecords.Clear()

    RaiseEvent OrtSelected()

  End Sub

  ''' <summary>
  ''' Loads the grid and raises OrtSelected only for selection changes made while the tree has focus
  ''' and no left button is down, such as keyboard navigation. A selection set while the focus is
  ''' elsewhere is ignored.
  ''' </summary>
  Private Sub trvGebiete_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trvGebiete.AfterSelect

    If _EscapeEvents Then Exit Sub
    If MouseButtons = MouseButtons.Left Then
      Exit Sub
    End If

    If trvGebiete.Focused Then
      ' The grid is loaded for the newly selected node before OrtSelected is raised, so handlers
      ' of that event already see the new list.
      ListView_Load(GUID_Ort_Selected, True)
      RaiseEvent OrtSelected()
    End If


  End Sub

  ''' <summary>
  ''' Raises OrtSelected on every focus loss, except while _EscapeEvents is True or the left button
  ''' is down.
  ''' </summary>
  Private Sub trvGebiete_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles trvGebiete.LostFocus

    If _EscapeEvents Then Exit Sub
    If MouseButtons = MouseButtons.Left Then
      Exit Sub
    End If

    RaiseEvent OrtSelected()

  End Sub

  ''' <summary>
  ''' Cancelling every popup means the navigation bar's popup never appears.
  ''' </summary>
  Private Sub NavigationView_BarPopup(ByVal sender As Object, ByVal e As BarPopupEventArgs) _
    Handles NavigationView.BarPopup

    e.Cancel = True

  End Sub

  ''' <summary>
  ''' Reapplies the stored percentage so the two columns scale with the control's new width.
  ''' </summary>
  Private Sub Gebiete_Tree_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

    SetGridGroupingControlColumnWidth()

  End Sub

  ''' <summary>
  ''' There is no Handles clause, so this runs only once it is attached with AddHandler. It saves
  ''' the percentage after the user resizes a column, unless _EscapeEvents is True.
  ''' </summary>
  Private Sub TableModel_ColumnWidthsChanged(ByVal sender As Object, e As Syncfusion.Windows.Forms.Grid.GridRowColSizeChangedEventArgs)

    If _EscapeEvents Then Exit Sub
    StoreGridGroupingControlColumnWidth()

  End Sub

  ''' <summary>
  ''' Left-clicking a header toggles the sort of either Ortsbezeichnung or SynonymeNummer, and the
  ''' other column is then dropped from the sort. Clicking any other header rebuilds the previous
  ''' sort unchanged. Both directions are saved as "ASC", "DESC" or "" under Sort_Ortsbezeichnung
  ''' and Sort_Nummer.
  ''' </summary>
  Private Sub GridGroupingControl_HeaderCellClick(
    ByVal Button As System.Windows.Forms.MouseButtons, ByVal ColumnIndex As Integer) _
    Handles GridGroupingControl.HeaderCellClick

    Dim mDirectionOrtsbezeichnung As ListSortDirection = ListSortDirection.Ascending
    ' The value -1 is outside the ListSortDirection values and is used as "not sorted".
    ' Ortsbezeichnung starts as Ascending, so with no current sort, a click on it yields
    ' Descending.
    Dim mDirectionNumber As ListSortDirection = -1

    Select Case Button

      Case Windows.Forms.MouseButtons.Left

        ' BeginUpdate and EndUpdate(True) batch the clear and re-add of the sort columns into a
        ' single refresh.
        GridGroupingControl.BeginUpdate()

        If GridGroupingControl.TableDescriptor.SortedColumns.Contains("Ortsbezeichnung") Then
          mDirectionOrtsbezeichnung = GridGroupingControl.TableDescriptor.SortedColumns("Ortsbezeichnung").SortDirection
        End If

        If GridGroupingControl.TableDescriptor.SortedColumns.Contains("SynonymeNummer") Then
          mDirectionNumber = GridGroupingControl.TableDescriptor.SortedColumns("SynonymeNummer").SortDirection
        End If

        GridGroupingControl.TableDescriptor.SortedColumns.Clear()

        ' Flag_Group_Sort is added before the clicked column, so it becomes the primary key and
        ' the clicked column only orders rows within each flag value.
        If IsListShowFoldersTop Then
          GridGroupingControl.TableDescriptor.SortedColumns.Add("Flag_Group_Sort", ListSortDirection.Descending)
        End If

        ' The grid's column name and the literal are both lowercased, so the comparison ignores
        ' case.
        Dim mColText As String = GridGroupingControl.ColumnName(ColumnIndex).Trim().ToLower()

        If mColText = "Ortsbezeichnung".ToLower() Then
          Select Case mDirectionOrtsbezeichnung
            Case Is = -1
              mDirectionOrtsbezeichnung = ListSortDirection.Ascending
              mDirectionNumber = -1
            Case Is = ListSortDirection.Ascending
              mDirectionOrtsbezeichnung = ListSortDirection.Descending
              mDirectionNumber = -1
            Case Is = ListSortDirection.Descending
              mDirectionOrtsbezeichnung = ListSortDirection.Ascending
              mDirectionNumber = -1
            Case Else
          End Select
        ElseIf mColText = "SynonymeNummer".ToLower() Then
          Select Case mDirectionNumber
            Case Is = -1
              mDirectionNumber = ListSortDirection.Ascending
              ' Example: SynonymeNummer sorted ascending, click on it. mDirectionNumber becomes
              ' Descending and Ortsbezeichnung becomes -1, so only SynonymeNummer is re-added and
              ' Sort_Ortsbezeichnung is saved as "".
              mDirectionOrtsbezeichnung = -1
            Case Is = ListSortDirection.Ascending
              mDirectionNumber = ListSortDirection.Descending
              mDirectionOrtsbezeichnung = -1
            Case Is = ListSortDirection.Descending
              mDirectionNumber = ListSortDirection.Ascending
              mDirectionOrtsbezeichnung = -1
            Case Else
          End Select
        End If

        ' A column is re-added only if its direction is not -1, and each saved value mirrors
        ' exactly what was re-added.
        If Not mDirectionOrtsbezeichnung = -1 Then

          GridGroupingControl.TableDescriptor.SortedColumns.Add("Ortsbezeichnung", mDirectionOrtsbezeichnung)

          If mDirectionOrtsbezeichnung = ListSortDirection.Descending Then
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Sort_Ortsbezeichnung",
                                                        "DESC")
          Else
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Sort_Ortsbezeichnung",
                                                        "ASC")
          End If

        Else
          _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Sort_Ortsbezeichnung", "")
        End If

        If Not mDirectionNumber = -1 Then

          GridGroupingControl.TableDescriptor.SortedColumns.Add("SynonymeNummer", mDirectionNumber)

          If mDirectionNumber = ListSortDirection.Descending Then
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Sort_Nummer", "DESC")
          Else
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Sort_Nummer", "ASC")
          End If

        Else
          _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Sort_Nummer", "")
        End If

        GridGroupingControl.EndUpdate(True)

      Case Else

    End Select

  End Sub


#End Region

  ''' <summary>
  ''' Delegate signatures of the control's events. Handlers receive a single GUID string, a parent
  ''' GUID, a list of GUIDs, or no arguments, depending on whether the action concerns one node, a
  ''' new child, several nodes or none.
  ''' </summary>
  Public Delegate Sub ArchiveOrtEventHandler(ByVal GUID_Ort As String)
  ''' <summary>
  ''' Cancel is ByRef, so a handler can set it to True and the code that raised the event can read
  ''' the value back afterwards.
  ''' </summary>
  Public Delegate Sub BeforeMoveEventHandler(ByRef Cancel As Boolean)
  Public Delegate Sub CloseWaitBarEventHandler()
  Public Delegate Sub DeleteOrtEventHandler(ByVal GUID_Ort As String)
  ''' <summary>
  ''' Edits several entries at once. The handler gets the edit mode, the new value, the field to
  ''' start with, and whether the field choice is locked.
  ''' </summary>
  Public Delegate Sub EditItemsEventHandler(ByVal GUIDs_Ort As List(Of String),
                                            ByVal EditMode As clsEnums.eEditDataModeOrte,
                                            ByVal NewValue As String,
                                            ByVal InitDataField As clsEnums.eEditDataFieldOrte,
                                            ByVal DisableFieldSelection As Boolean)
  Public Delegate Sub EditOrtEventHandler(ByVal GUID_Ort As String)
  Public Delegate Sub EditOrtstypenEventHandler(ByVal GUID_Ort As String)
  Public Delegate Sub EditSpeciesEventHandler(ByVal GUID_Ort As String)
  Public Delegate Sub ExportFilesEventHandler(ByVal GUIDs_Ort As List(Of String))
  Public Delegate Sub ExportGPXFileEventHandler(ByVal GUIDs_Ort As List(Of String))
  ''' <summary>
  ''' The shapefile and GeoPackage exports also pass a clsShapeFieldList alongside the GUIDs being
  ''' exported.
  ''' </summary>
  Public Delegate Sub ExportGeoPackageEventHandler(ByVal GUIDs_Ort As List(Of String), ByVal ShapeFileList As clsShapeFieldList)
  Public Delegate Sub ExportKMLFileEventHandler(ByVal GUIDs_Ort As List(Of String))
  Public Delegate Sub ExportShapeFileEventHandler(ByVal GUIDs_Ort As List(Of String), ByVal ShapeFileList As clsShapeFieldList)
  Public Delegate Sub ExportWorkMapsFFHEventHandler(ByVal GUIDs_Ort As List(Of String))
  Public Delegate Sub ImportExcelFileEventHandler(ByVal GUID_Parent As String)
  Public Delegate Sub ImportGPXFileEventHandler(ByVal GUID_Ort As String)
  Public Delegate Sub ImportKMLFileEventHandler(ByVal GUID_Ort As String)
  ''' <summary>
  ''' A single signature covers both shapefile and GeoPackage import. UseGeoPackage tells the
  ''' handler which format to read beneath GUID_Parent.
  ''' </summary>
  Public Delegate Sub ImportShapeFileEventHandler(ByVal GUID_Parent As String, ByVal UseGeoPackage As Boolean)
  Public Delegate Sub NewOrtEventHandler(ByVal GUID_Parent As String)
  Public Delegate Sub OrtChangedEventHandler(ByVal GUID_Ort As String)
  Public Delegate Sub OrtRenamedEventHandler(ByVal GUID_Ort As String)
  ''' <summary>
  ''' OrtSelected passes no arguments, so handlers must read the current selection, such as
  ''' GUID_Ort_Selected, from the control itself.
  ''' </summary>
  Public Delegate Sub OrtSelectedEventHandler()
  Public Delegate Sub RefreshButtonsEventHandler()
  Public Delegate Sub SearchBeobachtungenEventHandler(ByVal GUIDs_Ort As List(Of String))

End Class
