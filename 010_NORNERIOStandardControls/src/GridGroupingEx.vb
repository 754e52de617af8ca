' Extends the grouping grid control with private state for two context menus, a column selection
' form, a timer and a data table. It also defines integer command IDs for context menu entries and
' a set of public events. Being a partial class, its members are shared with every other part
' declared under the same class name.
#Region "Imports"
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms
Imports System.Drawing
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.GridHelperClasses
Imports System.Threading
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles

#End Region

Partial Public Class GridGroupingEx
    Inherits GridGroupingControl

#Region "Declare Integern"
    ''' <summary>
    ''' Helpers for registry and resource access, held for each grid instance.
    ''' </summary>
    Private _Reg As clsRegistry
    Private _Res As clsRessourcen


    Private components As System.ComponentModel.IContainer

    Private _ViewDataTable As DataTable




    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields, and assigning a new object to one of
    ''' them moves any such handlers to that object automatically.
    ''' </summary>
    Private WithEvents _ContextMenuInt As ContextMenuStrip
    Private WithEvents _ContextMenu As ContextMenuStrip
    Private WithEvents _ColSelection As frmColumnSelection
    Private WithEvents _TimerSelction As System.Windows.Forms.Timer

    ''' <summary>
    ''' A row index and a column index held as integers; both are zero until assigned.
    ''' </summary>
    Private _LastContextMenuRowIndex As Integer
    Private _LastContextMenuColIndex As Integer
#End Region

#Region "Constants"
    ' ContextMenu on ListHeader
    Private Const cCMenu_List_Sort_ASC As Integer = 10001
    ''' <summary>
    ''' With the entry above, the header menu IDs run from 10001 to 10008, so each entry, separators
    ''' included, has its own value.
    ''' </summary>
    Private Const cCMenu_List_Sort_DESC As Integer = 10002
    Private Const cCMenu_List_Sort_Seperator As Integer = 10003
    Private Const cCMenu_List_RemoveColumn As Integer = 10004
    Private Const cCMenu_List_RemoveColumn_Seperator As Integer = 10005
    Private Const cCMenu_List_ShowColumnSelector As Integer = 10006
    Private Const cCMenu_List_FilterBarEnabled_Seperator As Integer = 10007
    Private Const cCMenu_List_FilterBarEnabled As Integer = 10008

    ' ContextMenu in Grid
    Private Const cCMenu_List_Items_AddToQuery As Integer = 10010
    ''' <summary>
    ''' Grid item IDs continue from 10010 to 10014, after the header range.
    ''' </summary>
    Private Const cCMenu_List_Items_Copy As Integer = 10011
    Private Const cCMenu_List_Items_ClearQuery As Integer = 10012
    Private Const cCMenu_List_Items_ClearAllQuery As Integer = 10013
    Private Const cCMenu_List_Items_Query_Seperator As Integer = 10014

    ' ContextMenu on Schema
    Private Const cCMenu_List_ColumnSchema As Integer = 10015
    ''' <summary>
    ''' Schema IDs 10015 to 10018 are followed by 10019 and 10020, so every constant in the class
    ''' has a distinct value.
    ''' </summary>
    Private Const cCMenu_List_ColumnSchemaSave As Integer = 10016
    Private Const cCMenu_List_ColumnSchemaLoad As Integer = 10017
    Private Const cCMenu_List_ColumnSchemaDelete As Integer = 10018

    Private Const cCMenu_List_SetColumnWidths As Integer = 10019

    Private Const cCMenu_List_RenameColumn As Integer = 10020
#End Region

#Region "Events"

    ''' <summary>
    ''' Public events whose delegate types set the arguments that subscribers receive.
    ''' </summary>
    Public Event SelectionChanged As SelectionChangedEventHandler
    Public Event ShowColumnSelector As ShowColumnSelectorEventHandler
    Public Event RecordFiltersChanged As RecordFiltersChangedEventHandler

    Public Event TableControlMouseMove As TableControlMouseMoveEventHandler
    Public Event RemoveColumn As RemoveColumnEventHandler

    Public Event CellDoubleClick As CellDoubleClickEventHandler
    Public Event CellClick As CellClickEventHandler

#End Region

End Class
