' Declares the designer-managed parts of a Windows Forms user control that combines a TreeView, a
' Syncfusion grid, a filter bar and a navigation view inside a Krypton split container. It also
' declares the control's private state and the public events it exposes to its host. The integer
' constants identify context-menu entries for the tree and the list, and the string constants name
' folder images. Dispose releases the designer component container before handing off to the base
' class.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.Tables
Imports Syncfusion.Grouping
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard
Imports System.Drawing
Imports System.Windows.Forms

Imports Syncfusion.Shared
Imports Syncfusion.Drawing
Imports System.ComponentModel

Imports Syncfusion.Windows.Forms.Tools
Imports NORNERIO.MultiBaseCS.PromptBuilder.QueryBuilder

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees that the base Dispose still runs if releasing the components
        ' throws, so the control's window handle and base resources are freed in every case.
        Try
            ' When disposing is False the call comes from finalization, so other managed objects
            ' must not be touched. The container stays Nothing when the designer added no
            ' components, and the check avoids a NullReferenceException in that case.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and
    ''' reassigning a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents trvGebiete As System.Windows.Forms.TreeView
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents SimpleFilterBar As Standard.Controls.SimpleFilterBar
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents NavigationView As Syncfusion.Windows.Forms.Tools.NavigationView

    ''' <summary>
    ''' Being Const and Private, the string is compiled in as a literal and is identical for every
    ''' instance of the control.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Gebiete_Tree"
    Private _App As clsApplication
    Private _Func As BaseClasses.clsFunctions

    Private _Ort As clsOrt

    Private _DataTable_List As DataTable


    Private _ImageListOrte As ImageList

    ''' <summary>
    ''' Holds a Syncfusion grouping Record rather than a row index. The reference therefore points
    ''' at a specific record object, not at whatever row currently occupies a position in the grid.
    ''' </summary>
    Private _GridGroupingDragSelectedItem As Syncfusion.Grouping.Record

    ''' <summary>
    ''' Shared, so a single IconPaint reference serves every instance of this control in the
    ''' process. Assigning it from one instance changes it for all the others.
    ''' </summary>
    Private Shared _IconPainter As IconPaint

    ''' <summary>
    ''' Declare binds to the ANSI SendMessageA export of user32. hwnd is an IntPtr sized to the
    ''' process, while wMsg, wParam, lParam and the return value are marshalled as 32-bit Integers.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' These three fields start as 0, 0 and Nothing through default field initialization. Because 0
    ''' is also a valid row and column index, the starting values cannot be told apart from a real
    ''' hit on cell (0, 0).
    ''' </summary>
    Private _LastContextMenuRowIndex As Integer
    Private _LastContextMenuColIndex As Integer
    Private _LastContextMenuValue As String

    ''' <summary>
    ''' Ereignis für die Übernahme der Spatial Data mittels Shape File
    ''' </summary>
    Public Event SetNewGeometrieByShape As SetNewGeometrieByShapeEventHandler

    ''' <summary>
    ''' Ereignis für die Übernahme der Spatial Data mittels GPX File
    ''' </summary>
    Public Event SetNewGeometrieByGPX As SetNewGeometrieByGPXEventHandler

    ''' <summary>
    ''' Ereignis für die Übernahme der Spatial Data mittels Digitalisierung
    ''' </summary>
    Public Event SetNewGeometrieByDigitalisieren As SetNewGeometrieByDigitalisierenEventHandler

    ''' <summary>
    ''' Ereignis für die Übernahme der Spatial Data mittels KML File
    ''' </summary>
    Public Event SetNewGeometrieByKML As SetNewGeometrieByKMLEventHandler

    ''' <summary>
    ''' Ereignis für die Übernahme einer Ort Selektion
    ''' </summary>
    Public Event OrtSelected As OrtSelectedEventHandler

    ''' <summary>
    ''' Events without a summary are declared with their own delegate types, which fix each
    ''' handler's signature. RaiseEvent on an event with no subscribers does nothing and throws no
    ''' error.
    ''' </summary>
    Public Event ShowInMap As ShowInMapEventHandler

    Public Event ImportShapeFile As ImportShapeFileEventHandler
    Public Event UpdateGeomtriesFromShapeFile As UpdateGeomtriesFromShapeFileEventHandler
    Public Event ImportGPXFile As ImportGPXFileEventHandler
    Public Event ImportExcelFile As ImportExcelFileEventHandler
    Public Event ImportKMLFile As ImportKMLFileEventHandler
    Public Event DeleteOrt As DeleteOrtEventHandler
    Public Event NewOrt As NewOrtEventHandler
    Public Event EditOrt As EditOrtEventHandler
    Public Event EditSpecies As EditSpeciesEventHandler
    Public Event EditOrtstypen As EditOrtstypenEventHandler

    ''' <summary>
    ''' OrtRenamed and OrtChanged are separate events, so a host subscribing to only one of them is
    ''' not notified of the other kind of change.
    ''' </summary>
    Public Event OrtRenamed As OrtRenamedEventHandler
    Public Event OrtChanged As OrtChangedEventHandler

    ''' <summary>
    ''' BeforeMove has its own delegate type, and its signature decides what a subscriber can pass
    ''' back to the raiser.
    ''' </summary>
    Public Event BeforeMove As BeforeMoveEventHandler

    ''' <summary>
    ''' Exports to shape file, GeoPackage, KML and GPX each get their own event, along with a
    ''' general ExportFiles event. A host must subscribe to each format it wants to handle.
    ''' </summary>
    Public Event ExportShapeFile As ExportShapeFileEventHandler
    Public Event ExportGeoPackage As ExportGeoPackageEventHandler
    Public Event ExportKMLFile As ExportKMLFileEventHandler
    Public Event ExportGPXFile As ExportGPXFileEventHandler
    Public Event ExportFiles As ExportFilesEventHandler
    Public Event ExportWorkMapsFFH As ExportWorkMapsFFHEventHandler

    Public Event ShowInGmapMap As ShowInGmapMapEventHandler

    Public Event SearchBeobachtungen As SearchBeobachtungenEventHandler

    Public Event SetLockStatus As SetLockStatusEventHandler

    Public Event SetOffiziellStatus As SetOffiziellStatusEventHandler

    Public Event SelectionChanged As SelectionChangedEventHandler

    Public Event ShowWaitBar As ShowWaitBarEventHandler

    Public Event CloseWaitBar As CloseWaitBarEventHandler

    Public Event EditItems As EditItemsEventHandler

    Public Event ArchiveOrt As ArchiveOrtEventHandler
    Public Event SearchSpatialOrte As SearchSpatialOrteEventHandler

    Public Event RefreshButtons As RefreshButtonsEventHandler

#Region "Konstanten MenüPos"

    'Tree
    Const cCMenu_Tree_NewGroup As Integer = 100001
    ''' <summary>
    ''' Constants declared without an access modifier are Private by default. Tree menu identifiers
    ''' lie in the 100000 range, so no tree entry can share a value with a list entry.
    ''' </summary>
    Const cCMenu_Tree_Edit As Integer = 100002
    Const cCMenu_Tree_Rename As Integer = 100003
    Const cCMenu_Tree_Delete As Integer = 100004
    Const cCMenu_Tree_SetGeometrieByShape As Integer = 100005
    Const cCMenu_Tree_ResolveGroup As Integer = 100006
    Const cCMenu_Tree_ImportShapeFile As Integer = 100007
    Const cCMenu_Tree_ImportGPXFile As Integer = 100008
    Const cCMenu_Tree_ShowInMap As Integer = 100009
    Const cCMenu_Tree_SubMenu_Geometrie As Integer = 100010
    Const cCMenu_Tree_NewOrt As Integer = 100011
    Const cCMenu_Tree_ExportGPXFile As Integer = 100012

    Const cCMenu_Tree_SetGeometrieByGPX As Integer = 100013
    Const cCMenu_Tree_EditOrtstypen As Integer = 100014
    Const cCMenu_Tree_SearchBeobachtungen As Integer = 100015
    Const cCMenu_Tree_SearchBeobachtungenWithChilds As Integer = 100016
    ''' <summary>
    ''' Identifiers need not be contiguous. For example, 100017 is assigned to no constant in this
    ''' region, and neither is 100044 further down.
    ''' </summary>
    Const cCMenu_Tree_ImportExcelFile As Integer = 100018

    Const cCMenu_Tree_SetGeometrieByDigi As Integer = 100019
    Const cCMenu_Tree_SubMenu_Geometrie_Seperator As Integer = 100020

    Const cCMenu_Tree_Refresh As Integer = 100021
    Const cCMenu_Tree_SubMenu_Gliederungsebene As Integer = 100022
    Const cCMenu_Tree_SubMenu_Ausblenden As Integer = 100023
    Const cCMenu_Tree_Ausblenden As Integer = 100024
    Const cCMenu_Tree_Einblenden As Integer = 100025
    Const cCMenu_Tree_Verwendung_Gliederung_On As Integer = 100026
    Const cCMenu_Tree_Verwendung_Gliederung_Off As Integer = 100027
    Const cCMenu_Tree_SubMenu_Export As Integer = 100028
    Const cCMenu_Tree_SubMenu_Import As Integer = 100029
    Const cCMenu_Tree_ShowInGMapMap As Integer = 100030
    Const cCMenu_Tree_ExportShapeFileWithChilds As Integer = 100031
    Const cCMenu_Tree_SubMenu_ExportMarkierung As Integer = 100032
    Const cCMenu_Tree_AddForExport As Integer = 100033
    Const cCMenu_Tree_ClearForExport As Integer = 100034
    Const cCMenu_Tree_CopyGeometry As Integer = 100035
    Const cCMenu_Tree_PasteGeometry As Integer = 100036
    Const cCMenu_Tree_ImportKMLFile As Integer = 100037
    Const cCMenu_Tree_SetGeometrieByKML As Integer = 100038
    Const cCMenu_Tree_ExportKMLFile As Integer = 100039
    Const cCMenu_Tree_RemoveForExport As Integer = 100040
    Const cCMenu_Tree_Archivieren As Integer = 100041
    Const cCMenu_Tree_CheckRaemlicheEinheiten As Integer = 100042

    ''' <summary>
    ''' CopyGeometryWKT is 100043 and PasteGeometryWKT is 100045, so new tree entries must pick
    ''' values not already taken, such as 100056 upward.
    ''' </summary>
    Const cCMenu_Tree_CopyGeometryWKT As Integer = 100043
    Const cCMenu_Tree_PasteGeometryWKT As Integer = 100045

    Const cCMenu_Tree_ImportShapeFileUpdateGeometries As Integer = 100046

    Const cCMenu_Tree_ExportGeoPackageWithChilds As Integer = 100047

    Const cCMenu_Tree_SubMenu_Werkzeuge As Integer = 100048
    Const cCMenu_Tree_Werkzeug_CleanUpFFHOrte As Integer = 100049
    Const cCMenu_Tree_ImportGeoPackageUpdateGeometries As Integer = 100050
    Const cCMenu_Tree_ImportGeoPackage As Integer = 100051
    Const cCMenu_Tree_ClearGeometry As Integer = 100052


    Const cCMenu_Tree_CopyGeometryBase64String As Integer = 100053

    Const cCMenu_Tree_ShowInGMapMapWithChilds As Integer = 100054
    Const cCMenu_Tree_Werkzeug_PasteOrte As Integer = 100055

    'List

    Const cCMenu_List_SearchBeobachtungen As Integer = 200014
    ''' <summary>
    ''' List menu identifiers lie in the 200000 range. List SearchBeobachtungen (200014) and tree
    ''' EditOrtstypen (100014) share their last digits but stay distinct values.
    ''' </summary>
    Const cCMenu_List_SearchBeobachtungenWithChilds As Integer = 200015

    Const cCMenu_List_Species_Seperator As Integer = 200019

    Const cCMenu_List_Refresh As Integer = 200026

    ''' <summary>
    ''' Creating and resolving a group from the list use 200052 and 200053. These are separate from
    ''' the tree's NewGroup (100001) and ResolveGroup (100006).
    ''' </summary>
    Const cCMenu_List_Group_Create As Integer = 200052
    Const cCMenu_List_Group_Resolve As Integer = 200053

    ''' <summary>
    ''' SearchContainsOrte and SearchIntersectsOrte have consecutive identifiers, 200066 and 200067.
    ''' </summary>
    Const cCMenu_List_SearchContainsOrte As Integer = 200066
    Const cCMenu_List_SearchIntersectsOrte As Integer = 200067

#End Region

#Region "Konstanten vb.Ressourcen"

    ''' <summary>
    ''' The folder image names are kept as Private constants, so every reference within the class
    ''' uses exactly the same spelling of each name.
    ''' </summary>
    Private Const cFolderYellow As String = "Folder_Yellow"
    Private Const cFolderClosed As String = "Folder_Closed"
    Private Const cFolderGreen As String = "Folder_Green"
    Private Const cFolderGray As String = "Folder_Gray"

#End Region

End Class
