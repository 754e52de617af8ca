' Sets up the list context menu each time it opens. Every item's Enabled or Visible state is
' recomputed from several inputs: the number of selected grid records, application options, the
' database system, the application type, the user's rights and the user's group. Items are found
' by key strings made from the integer constants with ToString, so each menu item's Name has to
' equal the constant's decimal text. Selection-dependent Enabled flags are set first. The
' application-type, rights and user-group blocks then overwrite Visible flags, so a later block
' wins when both touch the same item.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.ComponentModel


Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl

#Region "ContextMenu List"
    ''' <summary>
    ''' Each value's ToString, e.g. "200001", is the key passed to Items or DropDownItems, so the
    ''' designer Name of the matching item must be exactly that text. The values must also stay
    ''' unique across the whole menu tree. A key with no matching item makes the string indexer
    ''' return Nothing, and the following property access then throws.
    ''' </summary>
    Private Const cCMenu_List_Edit As Integer = 200001
    Private Const cCMenu_List_Rename As Integer = 200002
    Private Const cCMenu_List_Delete As Integer = 200003
    Private Const cCMenu_List_SetGeometrieByShape As Integer = 200004
    Private Const cCMenu_List_ExportGPXFile As Integer = 200005
    Private Const cCMenu_List_ShowInMap As Integer = 200007
    ''' <summary>
    ''' Items whose constants are named as submenus are cast to ToolStripMenuItem in the Opening
    ''' handler so their DropDownItems can be reached. An item of another type under one of these
    ''' keys would make the cast throw.
    ''' </summary>
    Private Const cCMenu_List_SubMenu_Geometrie As Integer = 200008
    Private Const cCMenu_List_NewOrt As Integer = 200009
    Private Const cCMenu_List_EditOrtstyp As Integer = 200010
    Private Const cCMenu_List_AddOrtstyp As Integer = 200011
    Private Const cCMenu_List_SetGeometrieByGPX As Integer = 200012
    Private Const cCMenu_List_ExportShapeFile As Integer = 200013
    Private Const cCMenu_List_SetGeometrieByDigi As Integer = 200017
    ''' <summary>
    ''' This separator is shown and hidden together with the geometry submenu, so no stray divider
    ''' is left when that submenu is hidden.
    ''' </summary>
    Private Const cCMenu_List_SubMenu_Geometrie_Seperator As Integer = 200018
    Private Const cCMenu_List_Verwendung_Gliederung_On As Integer = 200020
    Private Const cCMenu_List_Verwendung_Gliederung_Off As Integer = 200021
    ''' <summary>
    ''' Enabled only while _LastContextMenuValue holds something, so copying never runs without a
    ''' value.
    ''' </summary>
    Private Const cCMenu_List_CopyValue As Integer = 200022
    Private Const cCMenu_List_SubMenu_Aenderungsschutz As Integer = 200023
    Private Const cCMenu_List_AenderungsschutzEin As Integer = 200024
    Private Const cCMenu_List_AenderungsschutzAus As Integer = 200025
    Private Const cCMenu_List_SubMenu_Gliederungsebene As Integer = 200027
    Private Const cCMenu_List_SubMenu_Ausblenden As Integer = 200028
    Private Const cCMenu_List_Ausblenden As Integer = 200029
    Private Const cCMenu_List_Einblenden As Integer = 200030
    Private Const cCMenu_List_SubMenu_Ortstypen As Integer = 200031
    Private Const cCMenu_List_SubMenu_Export As Integer = 200032
    Private Const cCMenu_List_SubMenu_ExportMarkierung As Integer = 200033
    Private Const cCMenu_List_AddForExport As Integer = 200034
    Private Const cCMenu_List_ClearForExport As Integer = 200035
    Private Const cCMenu_List_ExportKMLFile As Integer = 200036
    Private Const cCMenu_List_ShowInGMapMap As Integer = 200037
    Private Const cCMenu_List_ExportFiles As Integer = 200038
    Private Const cCMenu_List_CopyGeometry As Integer = 200039
    Private Const cCMenu_List_PasteGeometry As Integer = 200040
    Private Const cCMenu_List_SetGeometrieByKML As Integer = 200041
    ''' <summary>
    ''' The cloud submenu itself is shown per user option, while its four children follow the
    ''' selection count.
    ''' </summary>
    Private Const cCMenu_List_EditCloud As Integer = 200042
    Private Const cCMenu_List_EditCloud_SyncOn As Integer = 200043
    Private Const cCMenu_List_EditCloud_Reset_Upload As Integer = 200044
    Private Const cCMenu_List_EditCloud_Reset_Download As Integer = 200045
    Private Const cCMenu_List_EditCloud_SyncOff As Integer = 200046
    Private Const cCMenu_List_Offiziell As Integer = 200047
    Private Const cCMenu_List_OffiziellEin As Integer = 200048
    Private Const cCMenu_List_OffiziellAus As Integer = 200049
    Private Const cCMenu_List_RemoveForExport As Integer = 200050
    Private Const cCMenu_List_Group As Integer = 200051
    Private Const cCMenu_List_AddForExport_Rekursiv As Integer = 200054
    Private Const cCMenu_List_RemoveForExport_Rekursiv As Integer = 200055
    Private Const cCMenu_List_MoveSpatialParent As Integer = 200056
    Private Const cCMenu_List_Archivieren As Integer = 200057
    Private Const cCMenu_List_CopyGeometryWKT As Integer = 200058
    Private Const cCMenu_List_CopyGeometryBase64String As Integer = 200059
    Private Const cCMenu_List_SearchIdenticalOrte As Integer = 200060
    Private Const cCMenu_List_SearchNearOrte As Integer = 200061
    Private Const cCMenu_List_PasteGeometryWKT As Integer = 200062
    Private Const cCMenu_List_ExportWorkMapsFFH As Integer = 200063
    Private Const cCMenu_List_SpatialTools As Integer = 200064
    Private Const cCMenu_List_MoveSpatialParentMultiple As Integer = 200065
    Private Const cCMenu_List_ClearGeometry As Integer = 200068
    ''' <summary>
    ''' The parent item is shown per user option. Each child is shown only if the grid actually has
    ''' the column it would copy.
    ''' </summary>
    Private Const cCMenu_List_CopyKeyValues As Integer = 200069
    Private Const cCMenu_List_CopyKeyValues_GUID_Ort As Integer = 200070
    Private Const cCMenu_List_CopyKeyValues_ID_Ort_FFH_BFN As Integer = 200071
    Private Const cCMenu_List_ExportGeoPackage As Integer = 200072
    Private Const cCMenu_List_EditData As Integer = 200073
    Private Const cCMenu_List_Tools As Integer = 200074
    Private Const cCMenu_List_DeleteFFHOrteDuplicated As Integer = 200075
    Private Const cCMenu_List_ShowInGMapMapWithChilds As Integer = 200076

    ''' <summary>
    ''' Runs each time the menu is about to open. The CancelEventArgs is never set, so the menu
    ''' always opens. Because the same menu instance persists between openings, every flag that can
    ''' vary is assigned on each call rather than only when it changes.
    ''' </summary>
    Private Sub _ContextMenu_List_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_List.Opening
        _ContextMenu_List.Items(cCMenu_List_CopyValue.ToString).Enabled = Not (_LastContextMenuValue Is Nothing)

        ' Direct cast with no Nothing check. Unlike the submenu blocks below, this item must exist
        ' and must be a ToolStripMenuItem.
        With CType(_ContextMenu_List.Items(cCMenu_List_CopyKeyValues.ToString), ToolStripMenuItem)
            .Visible = Application.Optionen.ContextMenuItems.OrteTree_IsCopyKeys

            ' Column_Contains checks the grid's columns by name. A child whose column is absent
            ' stays hidden even when the parent is visible.
            .DropDownItems(cCMenu_List_CopyKeyValues_GUID_Ort.ToString).Visible = GridGroupingControl.Column_Contains("GUID_Ort")
            .DropDownItems(cCMenu_List_CopyKeyValues_ID_Ort_FFH_BFN.ToString).Visible = GridGroupingControl.Column_Contains("ID_Ort_FFH_BFN")
        End With

        ' Two selection rules run through this handler: "> 0" for actions that work on several
        ' records, "= 1" for actions on a single record. With three records selected, Group,
        ' Delete and EditData are enabled, but Edit, Rename and Archivieren are disabled.
        _ContextMenu_List.Items(cCMenu_List_Group.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

        _ContextMenu_List.Items(cCMenu_List_Delete.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu_List.Items(cCMenu_List_EditData.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu_List.Items(cCMenu_List_Edit.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu_List.Items(cCMenu_List_Rename.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu_List.Items(cCMenu_List_Archivieren.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1

        ' Showing in the map needs exactly one record. The two GMap variants accept any non-empty
        ' selection.
        _ContextMenu_List.Items(cCMenu_List_ShowInMap.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu_List.Items(cCMenu_List_ShowInGMapMap.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu_List.Items(cCMenu_List_ShowInGMapMapWithChilds.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

        ' Creating a new entry does not depend on the selection. It is governed only by the
        ' CanEdit result for an empty argument.
        _ContextMenu_List.Items(cCMenu_List_NewOrt.ToString).Enabled = CanEdit("", False)

        ' o is reused for each submenu in turn. Each block re-assigns it before use, so no block
        ' depends on the previous one's value.
        Dim o As ToolStripMenuItem

        ' CType of Nothing yields Nothing, so the IsNot Nothing check skips a missing submenu. An
        ' item of another ToolStripItem type under this key would still throw
        ' InvalidCastException.
        o = CType(_ContextMenu_List.Items(cCMenu_List_SpatialTools.ToString), ToolStripMenuItem)
        If o IsNot Nothing Then
            o.DropDownItems(cCMenu_List_MoveSpatialParent.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            ' The single-record move is always hidden here, so of the two move entries only the
            ' multiple-selection one can be used from this menu.
            o.DropDownItems(cCMenu_List_MoveSpatialParent.ToString).Visible = False

            o.DropDownItems(cCMenu_List_MoveSpatialParentMultiple.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

            ' Both search entries are shown only when the database is SQLite or PostgreSQL. Any
            ' other DBMS hides them, whatever the selection.
            Select Case Application.Database.DBMS
                Case eDBMS.eSQLite, eDBMS.ePostGreSQL
                    o.DropDownItems(cCMenu_List_SearchIdenticalOrte.ToString).Visible = True
                Case Else
                    o.DropDownItems(cCMenu_List_SearchIdenticalOrte.ToString).Visible = False
            End Select
            ' Enabled is still set for the hidden case, so the entry is correct as soon as a
            ' supported DBMS makes it visible.
            o.DropDownItems(cCMenu_List_SearchIdenticalOrte.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

            Select Case Application.Database.DBMS
                Case eDBMS.eSQLite, eDBMS.ePostGreSQL
                    o.DropDownItems(cCMenu_List_SearchNearOrte.ToString).Visible = True
                Case Else
                    o.DropDownItems(cCMenu_List_SearchNearOrte.ToString).Visible = False
            End Select
            o.DropDownItems(cCMenu_List_SearchNearOrte.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        End If

        o = CType(_ContextMenu_List.Items(cCMenu_List_Tools.ToString), ToolStripMenuItem)
        If o IsNot Nothing Then
            o.DropDownItems(cCMenu_List_DeleteFFHOrteDuplicated.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            ' Relies on the numeric order of eAppType: only types declared with a higher value
            ' than ArchaeoFlash show this entry. For ArchaeoFlash the whole Tools menu is hidden
            ' further down anyway.
            o.DropDownItems(cCMenu_List_DeleteFFHOrteDuplicated.ToString).Visible = _App.Version.AppType > eAppType.ArchaeoFlash
        End If


        o = CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_Geometrie.ToString), ToolStripMenuItem)
        If o IsNot Nothing Then

            ' Paste needs exactly one selected record plus something on the application clipboard:
            ' either a copied geometry or a non-zero WGS84 coordinate. Example: Copy_Geometry
            ' Nothing with x = 0 and y = 0 gives disabled, while x = 8.5 with y = 0 gives enabled.
            ' A copied point lying exactly at 0/0 therefore counts as empty.
            o.DropDownItems(cCMenu_List_PasteGeometry.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1 AndAlso (Not (Application.Copy_Geometry Is Nothing) OrElse CBool(Application.Copy_xWGS84 <> 0) OrElse CBool(Application.Copy_yWGS84 <> 0))
            o.DropDownItems(cCMenu_List_CopyGeometry.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            o.DropDownItems(cCMenu_List_CopyGeometryWKT.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            o.DropDownItems(cCMenu_List_PasteGeometryWKT.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1

            o.DropDownItems(cCMenu_List_CopyGeometryBase64String.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            ' Clearing works on any non-empty selection, unlike the other geometry actions, which
            ' need exactly one record.
            o.DropDownItems(cCMenu_List_ClearGeometry.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

            o.DropDownItems(cCMenu_List_SetGeometrieByShape.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            o.DropDownItems(cCMenu_List_SetGeometrieByGPX.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            o.DropDownItems(cCMenu_List_SetGeometrieByDigi.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            o.DropDownItems(cCMenu_List_SetGeometrieByKML.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1

            ' These two entries appear only when the version flag Entwicklung is set. The
            ' non-ArchaeoFlash branch below assigns the same values again.
            o.DropDownItems(cCMenu_List_CopyGeometryBase64String.ToString).Visible = _App.Version.Entwicklung
            o.DropDownItems(cCMenu_List_ClearGeometry.ToString).Visible = _App.Version.Entwicklung
        End If

        ' All export formats accept a selection of any size above zero.
        o = CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_Export.ToString), ToolStripMenuItem)
        If o IsNot Nothing Then
            o.DropDownItems(cCMenu_List_ExportGPXFile.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_ExportShapeFile.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_ExportGeoPackage.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

            o.DropDownItems(cCMenu_List_ExportKMLFile.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_ExportFiles.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_ExportWorkMapsFFH.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        End If

        o = CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_ExportMarkierung.ToString), ToolStripMenuItem)
        If o IsNot Nothing Then
            o.DropDownItems(cCMenu_List_AddForExport.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_AddForExport_Rekursiv.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_RemoveForExport.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_RemoveForExport_Rekursiv.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            ' Clearing the export marking is always enabled. It does not act on the selected
            ' records, so an empty selection does not block it.
            o.DropDownItems(cCMenu_List_ClearForExport.ToString).Enabled = True
        End If

        o = CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_Ortstypen.ToString), ToolStripMenuItem)
        If o IsNot Nothing Then
            ' Editing a type needs exactly one record, while adding one can be applied to several.
            o.DropDownItems(cCMenu_List_EditOrtstyp.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            o.DropDownItems(cCMenu_List_AddOrtstyp.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        End If

        ' The Enabled flags here only follow the selection. Whether this submenu and the Offiziell
        ' submenu are shown at all is decided in the ProtectedSites block below.
        o = CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_Aenderungsschutz.ToString), ToolStripMenuItem)
        If o IsNot Nothing Then
            o.DropDownItems(cCMenu_List_AenderungsschutzAus.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_AenderungsschutzEin.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        End If

        o = CType(_ContextMenu_List.Items(cCMenu_List_Offiziell.ToString), ToolStripMenuItem)
        If o IsNot Nothing Then
            o.DropDownItems(cCMenu_List_OffiziellAus.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_OffiziellEin.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        End If


        o = CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_Gliederungsebene.ToString), ToolStripMenuItem)
        If o IsNot Nothing Then
            o.DropDownItems(cCMenu_List_Verwendung_Gliederung_On.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_Verwendung_Gliederung_Off.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        End If

        ' The selection rule is applied for every user. Visibility is restricted to admin groups
        ' in the final block.
        o = CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_Ausblenden.ToString), ToolStripMenuItem)
        If o IsNot Nothing Then
            o.DropDownItems(cCMenu_List_Ausblenden.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_Einblenden.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        End If

        o = CType(_ContextMenu_List.Items(cCMenu_List_EditCloud.ToString), ToolStripMenuItem)
        If o IsNot Nothing Then
            ' The option hides the whole cloud submenu, but its children still get their Enabled
            ' state so they are correct whenever the option is turned on.
            o.Visible = Application.Optionen.ContextMenuItems.OrteTree_IsCloud

            o.DropDownItems(cCMenu_List_EditCloud_Reset_Download.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_EditCloud_Reset_Upload.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_EditCloud_SyncOff.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            o.DropDownItems(cCMenu_List_EditCloud_SyncOn.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
        End If

        ' The application type decides visibility after the Enabled pass. Both branches set every
        ' affected item explicitly, because a value set on an earlier opening would otherwise
        ' persist.
        Select Case _App.Version.AppType
            Case eAppType.ArchaeoFlash
                ' For ArchaeoFlash, all geometry, export, map, export-marking, spatial-tool and
                ' tools entries are hidden, along with archiving.
                _ContextMenu_List.Items(cCMenu_List_SubMenu_Geometrie.ToString).Visible = False
                _ContextMenu_List.Items(cCMenu_List_SubMenu_Geometrie_Seperator.ToString).Visible = False

                _ContextMenu_List.Items(cCMenu_List_SubMenu_Export.ToString).Visible = False
                _ContextMenu_List.Items(cCMenu_List_ShowInGMapMap.ToString).Visible = False
                _ContextMenu_List.Items(cCMenu_List_ShowInGMapMapWithChilds.ToString).Visible = False
                _ContextMenu_List.Items(cCMenu_List_SubMenu_ExportMarkierung.ToString).Visible = False
                _ContextMenu_List.Items(cCMenu_List_SpatialTools.ToString).Visible = False
                _ContextMenu_List.Items(cCMenu_List_Tools.ToString).Visible = False

                _ContextMenu_List.Items(cCMenu_List_Archivieren.ToString).Visible = False

                ' The export children are hidden even though their parent is hidden as well. The
                ' Case Else branch then has to switch both levels back on.
                With CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_Export.ToString), ToolStripMenuItem)
                    .DropDownItems(cCMenu_List_ExportShapeFile.ToString).Visible = False
                    .DropDownItems(cCMenu_List_ExportGeoPackage.ToString).Visible = False
                    .DropDownItems(cCMenu_List_ExportKMLFile.ToString).Visible = False
                    .DropDownItems(cCMenu_List_ExportGPXFile.ToString).Visible = False
                End With
            Case Else
                ' Every other application type restores the entries hidden in the ArchaeoFlash
                ' branch. Archiving, WKT copy and WKT paste are instead left to their user
                ' options.
                _ContextMenu_List.Items(cCMenu_List_SubMenu_Geometrie.ToString).Visible = True
                _ContextMenu_List.Items(cCMenu_List_SubMenu_Geometrie_Seperator.ToString).Visible = True

                _ContextMenu_List.Items(cCMenu_List_SubMenu_Export.ToString).Visible = True
                _ContextMenu_List.Items(cCMenu_List_ShowInGMapMap.ToString).Visible = True
                _ContextMenu_List.Items(cCMenu_List_ShowInGMapMapWithChilds.ToString).Visible = True
                _ContextMenu_List.Items(cCMenu_List_SubMenu_ExportMarkierung.ToString).Visible = True
                _ContextMenu_List.Items(cCMenu_List_SpatialTools.ToString).Visible = True
                _ContextMenu_List.Items(cCMenu_List_Tools.ToString).Visible = True

                _ContextMenu_List.Items(cCMenu_List_Archivieren.ToString).Visible = Application.Optionen.ContextMenuItems.OrteTree_IsArchivieren

                ' Geometry children are set visible explicitly. Only the two Entwicklung entries
                ' and the two WKT entries can end up hidden here.
                With CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_Geometrie.ToString), ToolStripMenuItem)
                    .DropDownItems(cCMenu_List_SetGeometrieByShape.ToString).Visible = True
                    .DropDownItems(cCMenu_List_SetGeometrieByGPX.ToString).Visible = True
                    .DropDownItems(cCMenu_List_SetGeometrieByDigi.ToString).Visible = True
                    .DropDownItems(cCMenu_List_SetGeometrieByKML.ToString).Visible = True

                    .DropDownItems(cCMenu_List_CopyGeometry.ToString).Visible = True
                    .DropDownItems(cCMenu_List_CopyGeometryWKT.ToString).Visible = Application.Optionen.ContextMenuItems.OrteTree_IsCopyWKT
                    .DropDownItems(cCMenu_List_PasteGeometry.ToString).Visible = True
                    .DropDownItems(cCMenu_List_PasteGeometryWKT.ToString).Visible = Application.Optionen.ContextMenuItems.OrteTree_IsPasteWKT

                    ' Repeats the Entwicklung check from the geometry block above, so these two
                    ' entries follow that flag in both places.
                    .DropDownItems(cCMenu_List_ClearGeometry.ToString).Visible = _App.Version.Entwicklung
                    .DropDownItems(cCMenu_List_CopyGeometryBase64String.ToString).Visible = _App.Version.Entwicklung

                End With

                ' Re-shows the four file formats hidden for ArchaeoFlash. ExportFiles and
                ' ExportWorkMapsFFH are not touched by either branch.
                With CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_Export.ToString), ToolStripMenuItem)
                    .DropDownItems(cCMenu_List_ExportShapeFile.ToString).Visible = True
                    .DropDownItems(cCMenu_List_ExportGeoPackage.ToString).Visible = True
                    .DropDownItems(cCMenu_List_ExportKMLFile.ToString).Visible = True
                    .DropDownItems(cCMenu_List_ExportGPXFile.ToString).Visible = True
                End With
        End Select

        ' The change-protection and Offiziell submenus exist only for ProtectedSites. Every other
        ' application type hides both of them unconditionally.
        Select Case _App.Version.AppType
            Case eAppType.ProtectedSites
                ' And does not short-circuit, so HasRights is evaluated even when AllowLockItems
                ' is false. The submenu shows only if both conditions are true and the user option
                ' is also on.
                If _App.UserRights.AllowLockItems And _App.User.HasRights(eUserRights.eEditLockStatus, "", "", "") Then
                    _ContextMenu_List.Items(cCMenu_List_SubMenu_Aenderungsschutz.ToString).Visible = Application.Optionen.ContextMenuItems.OrteTree_IsAenderungsschutz

                    ' The children are made visible again each time, so a later opening cannot
                    ' inherit hidden children from an earlier state.
                    o = CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_Aenderungsschutz.ToString), ToolStripMenuItem)
                    If o IsNot Nothing Then
                        o.DropDownItems(cCMenu_List_AenderungsschutzAus.ToString).Visible = True
                        o.DropDownItems(cCMenu_List_AenderungsschutzEin.ToString).Visible = True
                    End If
                Else
                    _ContextMenu_List.Items(cCMenu_List_SubMenu_Aenderungsschutz.ToString).Visible = False
                End If

                ' Requires an owner ID above zero plus the eEditOffiziellStatus right. An ID of 0
                ' hides the submenu even for users who hold that right.
                If _App.UserRights.ID_Owner > 0 And _App.User.HasRights(eUserRights.eEditOffiziellStatus, "", "", "") Then
                    _ContextMenu_List.Items(cCMenu_List_Offiziell.ToString).Visible = Application.Optionen.ContextMenuItems.OrteTree_IsOffizellesElement

                    o = CType(_ContextMenu_List.Items(cCMenu_List_Offiziell.ToString), ToolStripMenuItem)
                    If o IsNot Nothing Then
                        o.DropDownItems(cCMenu_List_OffiziellAus.ToString).Visible = True
                        o.DropDownItems(cCMenu_List_OffiziellEin.ToString).Visible = True
                    End If
                Else
                    ' Without the owner or the right, the submenu is hidden regardless of the user
                    ' option.
                    _ContextMenu_List.Items(cCMenu_List_Offiziell.ToString).Visible = False
                End If
            Case Else
                _ContextMenu_List.Items(cCMenu_List_SubMenu_Aenderungsschutz.ToString).Visible = False
                _ContextMenu_List.Items(cCMenu_List_Offiziell.ToString).Visible = False
        End Select


        ' Hiding and unhiding entries is offered only to the Admin_3 and DatenbankAdmin_4 groups.
        ' For everyone else the submenu and both children are hidden, whatever the selection state
        ' set earlier.
        Select Case _App.User.UserGroup
            Case eUserGroup.Admin_3, eUserGroup.DatenbankAdmin_4
                _ContextMenu_List.Items(cCMenu_List_SubMenu_Ausblenden.ToString).Visible = True
                o = CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_Ausblenden.ToString), ToolStripMenuItem)
                If o IsNot Nothing Then
                    o.DropDownItems(cCMenu_List_Ausblenden.ToString).Visible = True
                    o.DropDownItems(cCMenu_List_Einblenden.ToString).Visible = True
                End If
            Case Else
                ' The children are hidden together with the parent, mirroring the admin branch,
                ' which shows both levels.
                _ContextMenu_List.Items(cCMenu_List_SubMenu_Ausblenden.ToString).Visible = False

                o = CType(_ContextMenu_List.Items(cCMenu_List_SubMenu_Ausblenden.ToString), ToolStripMenuItem)
                If o IsNot Nothing Then
                    o.DropDownItems(cCMenu_List_Ausblenden.ToString).Visible = False
                    o.DropDownItems(cCMenu_List_Einblenden.ToString).Visible = False
                End If
        End Select

    End Sub
#End Region

End Class
