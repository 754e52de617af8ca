' Declares the nested data types, enumerations and event signatures used by the Gebiete_Tree user
' control. Two structures carry place records: one pairs a place with its parent's GUID, name,
' path, geometry type and group flag, the other holds a place GUID with an integer usage ID. The
' enumerations set how child checks are applied and which views a search hit came from. The
' delegates fix the parameter lists for events that pass either one place GUID or a list of GUIDs.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Events
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.CS_Matrix
Imports System.Data.Odbc
Imports NORNERIO.MultiBaseCS.SQL
Imports NORNERIO.MultiBaseCS.Database
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Collections.Generic
Imports Syncfusion.Windows.Forms.Tools
Imports System.Data.DataRowExtensions
Imports System.Data.DataTableExtensions
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.GridHelperClasses
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Grouping
Imports Syncfusion.Collections
Imports NORNERIO.Standard.Tables
Imports NORNERIO.Standard.Forms
Imports NORNERIO.Standard.enums
Imports NORNERIO.Standard.Base_Classes
Imports NORNERIO.Standard.GIS
Imports System.Drawing.Drawing2D
Imports NORNERIO.MultiBaseCS.AGSI_Base
Imports DotSpatial.Data
Imports Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl
Imports System.Data.SqlClient
Imports NORNERIO.Standard.RessourcenFiles
Imports System.Globalization.NumberStyles
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports DotSpatial.Projections
Imports NORNERIO.Standard.PDF
Imports System.Net.Security
Imports Syncfusion.Windows.Forms.Tools.TabStyles


Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Holds a place and its parent side by side, each with GUID, name and integer geometry type,
    ''' plus the parent's path and group flag; as a Structure it is copied on assignment, so
    ''' changing a copy leaves the stored item unchanged.
    ''' </summary>
    Public Structure udtSpatialParentItem
        Public GUID_Ort As String
        Public GUID_Parent As String
        Public Ortsbezeichnung As String
        Public Ortsbezeichnung_Parent As String
        Public Pfad_Parent As String
        Public Status As String
        Public Geometrietyp As Integer
        Public Geometrietyp_Parent As Integer
        Public Flag_Group_Parent As Boolean
    End Structure

    ''' <summary>
    ''' Aufzählung enthält die Änderungsmöglichkeiten beim ChildCheck.
    ''' </summary>
    Public Enum eChildCheckModus
        ''' <summary>
        ''' Members start at 1, so a variable of this enum left at its default value 0 matches none
        ''' of Sofort, Verzoegert or Kein.
        ''' </summary>
        Sofort = 1
        Verzoegert = 2
        Kein = 3
    End Enum

    ''' <summary>
    ''' Enumeration which values should be set for searchstatus
    ''' </summary>
    Public Enum eSearchStatus
        ''' <summary>
        ''' node is not a result of a search
        ''' </summary>
        NichtVorhanden = 1
        ''' <summary>
        ''' node is a result of a search in TreeView
        ''' </summary>
        TreeView = 2
        ''' <summary>
        ''' node is a result of a search in UcListView
        ''' </summary>
        ListView = 3
        ''' <summary>
        ''' node is a result of a search both in treeview and UcListView
        ''' </summary>
        TreeViewANDListView = 4
    End Enum


    ''' <summary>
    ''' Private, so it is usable only inside Gebiete_Tree; it pairs a place GUID with an integer
    ''' usage ID in one value.
    ''' </summary>
    Private Structure Tag_Ortsdaten
        Public GUID_Ort As String
        Public ID_Verwendung As Integer
    End Structure

    Public Delegate Sub SearchSpatialOrteEventHandler(ByVal Modus As clsEnums.eSearchSpatialOrte, ByVal GUIDs_Ort As List(Of String))
    Public Delegate Sub SelectionChangedEventHandler()
    ''' <summary>
    ''' Applies one Boolean lock state to every GUID in the list, so a single call covers many
    ''' places.
    ''' </summary>
    Public Delegate Sub SetLockStatusEventHandler(ByVal GUIDs_Ort As List(Of String), ByVal NewLockStatus As Boolean)
    ''' <summary>
    ''' These four signatures are identical and take a single place GUID; only the delegate type
    ''' names differ.
    ''' </summary>
    Public Delegate Sub SetNewGeometrieByDigitalisierenEventHandler(ByVal GUID_Ort As String)
    Public Delegate Sub SetNewGeometrieByGPXEventHandler(ByVal GUID_Ort As String)
    Public Delegate Sub SetNewGeometrieByKMLEventHandler(ByVal GUID_Ort As String)
    Public Delegate Sub SetNewGeometrieByShapeEventHandler(ByVal GUID_Ort As String)
    Public Delegate Sub SetOffiziellStatusEventHandler(ByVal GUIDs_Ort As List(Of String), ByVal NewOffiziellStatus As Boolean)
    Public Delegate Sub ShowInGmapMapEventHandler(ByVal ItemsKey As String, ByVal LayerCaption As String)
    Public Delegate Sub ShowInMapEventHandler(ByVal GUID_Ort As String)
    Public Delegate Sub ShowWaitBarEventHandler(ByVal Caption As String)
    ''' <summary>
    ''' Takes the parent GUID and a Boolean that tells handlers whether a GeoPackage is used.
    ''' </summary>
    Public Delegate Sub UpdateGeomtriesFromShapeFileEventHandler(ByVal GUID_Parent As String, ByVal UseGeoPackage As Boolean)

End Class
