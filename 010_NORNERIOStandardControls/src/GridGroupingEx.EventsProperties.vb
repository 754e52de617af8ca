' Exposes the grid's events and a set of properties that either pass straight through to the
' underlying Syncfusion table control and descriptors or wrap private backing fields held
' elsewhere in the partial class. Most getters read live grid state on each call: row positions,
' visible columns, cell values and records. Column lists and cell or column values are built from
' the table descriptor and the table model. Setters for the filter bar and for drag-and-drop also
' update the grid's own state.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports System.Drawing
Imports System
Imports System.Runtime.InteropServices
Imports Syncfusion.Windows.Forms
Imports System.Data.OleDb
Imports System.Data
Imports System.Collections.Generic

Partial Public Class GridGroupingEx
    Inherits GridGroupingControl
#Region "Events"
    Public Event HeaderCellClick As HeaderCellClickEventHandler
    Public Event AddTraceLog As AddTraceLogEventHandler
    Public Event DeleteColumnSchema As DeleteColumnSchemaEventHandler
    Public Event SaveColumnSchema As SaveColumnSchemaEventHandler
    Public Event LoadColumnSchema As LoadColumnSchemaEventHandler
    Public Event RefreshGrid As RefreshGridEventHandler
    Public Event FilterBarValuesChanged As FilterBarValuesChangedEventHandler
    Public Event DFBFileLoaded As DFBFileLoadedEventHandler
#End Region
#Region "Member"
#End Region
#Region "Properties"
    Public Property TopRowIndex() As Integer
        Get
            Return Me.TableControl.TopRowIndex
        End Get
        Set(ByVal Value As Integer)
            Me.TableControl.TopRowIndex = Value
        End Set
    End Property
    ReadOnly Property BottomRowIndex() As Integer
        Get
            ' The index just past the visible block, computed from TopRowIndex plus the layout's
            ' VisibleRows count; for example, top row 10 with 25 visible rows gives 35.
            Return Me.TableControl.TopRowIndex + Me.TableControl.ViewLayout.VisibleRows
        End Get
    End Property
    Property AllowDropDBFFiles() As Boolean
        Get
            Return _AllowDropDBFFiles
        End Get
        Set(ByVal Value As Boolean)
            ' Turning this on also sets AllowDrop to True, but turning it off leaves AllowDrop as
            ' it was.
            _AllowDropDBFFiles = Value
            If _AllowDropDBFFiles Then
                AllowDrop = True
            End If
        End Set
    End Property
    ReadOnly Property HasFilterBarValues() As Boolean
        Get
            ' Modes not listed here reach End Get without a Return, so the property yields the
            ' Boolean default, False.
            Select Case FilterBarModus
                Case eFilterBarModus.Simple
                    If Me.TableDescriptor.RecordFilters.Count > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                Case eFilterBarModus.FilterByQueries, eFilterBarModus.StandardFilters
                    If Me.TableDescriptor.RecordFilters.Count > 0 Then
                        Return True
                    Else
                        Return False
                    End If
            End Select
        End Get
    End Property
    ReadOnly Property LastErrorMessage As String
        Get
            Return _LastErrorMessage
        End Get
    End Property
    Public Property ListItemFont() As eListItemFont
        Get
            Return CType(_ListItemFont, GridGroupingEx.eListItemFont)
        End Get
        Set(ByVal Value As eListItemFont)
            _ListItemFont = CType(Value, GridGroupingEx.eListItemSize)
        End Set
    End Property
    ReadOnly Property LastContextMenuColIndex As Integer
        Get
            Return _LastContextMenuColIndex
        End Get
    End Property
    ReadOnly Property LastContextMenuValue As String
        Get
            ' Both Nothing and an empty string come back as "", so callers never receive Nothing.
            If _LastContextMenuValue Is Nothing Then
                Return ""
            ElseIf _LastContextMenuValue.Length > 0 Then
                Return _LastContextMenuValue
            Else
                Return ""
            End If
        End Get
    End Property
    ReadOnly Property LastContextMenuRowIndex As Integer
        Get
            Return _LastContextMenuRowIndex
        End Get
    End Property
    Property IsShowFilterBar() As Boolean
        Get
            Return _IsShowFilterBar
        End Get
        Set(ByVal Value As Boolean)
            ' The filter bar is rebuilt only once the control is initialised, but the grid is
            ' repainted in every case.
            _IsShowFilterBar = Value
            If _IsInit Then
                UpdateFilterBar()
            End If
            Me.Refresh()
        End Set
    End Property
    Private ReadOnly Property Registry() As clsRegistry
        Get
            ' Created on first access and reused afterwards.
            If _Reg Is Nothing Then
                _Reg = New clsRegistry
            End If
            Return _Reg
        End Get
    End Property
    Private ReadOnly Property Ressources() As clsRessourcen
        Get
            ' Created on first access and reused afterwards.
            If _Res Is Nothing Then
                _Res = New clsRessourcen
            End If
            Return _Res
        End Get
    End Property
#End Region
#Region "Calculated Properties"
    Public Property StandardColumns As List(Of String)
        Get
            ' A list assigned through the setter wins only while it is non-empty, so assigning an
            ' empty list brings back the computed list.
            If _StandardColumns.Count > 0 Then
                Return _StandardColumns
            Else
                ' The same internal list instance is cleared and refilled on each get, so a
                ' reference a caller kept from an earlier read changes with it.
                _StandardColumnsIntern.Clear()
                Dim loopTo As Integer = Me.TableDescriptor.Columns.Count - 1
                For i As Integer = 0 To loopTo
                    If IsExcludeColumn(Me.TableDescriptor.Columns(i).Name) Then
                        Continue For
                    End If
                    ' Names that pass IsExcludeColumn are added trimmed, in descriptor order.
                    _StandardColumnsIntern.Add(Me.TableDescriptor.Columns(i).Name.Trim)
                Next
                Return _StandardColumnsIntern
            End If
        End Get
        Set(value As List(Of String))
            _StandardColumns = value
        End Set
    End Property
    Public Property AllColumns As List(Of String)
        Get
            ' Same rule as StandardColumns: a non-empty assigned list is returned as is, otherwise
            ' the shared internal list is rebuilt from the descriptor columns.
            If _AllColumns.Count > 0 Then
                Return _AllColumns
            Else
                _AllColumnsIntern.Clear()
                Dim loopTo As Integer = Me.TableDescriptor.Columns.Count - 1
                For i As Integer = 0 To loopTo
                    If IsExcludeColumn(Me.TableDescriptor.Columns(i).Name) Then
                        Continue For
                    End If
                    _AllColumnsIntern.Add(Me.TableDescriptor.Columns(i).Name.Trim)
                Next
                Return _AllColumnsIntern
            End If
        End Get
        Set(value As List(Of String))
            _AllColumns = value
        End Set
    End Property
    Private ReadOnly Property InitDataSource() As DataTable
        Get
            ' A fresh table is built on each read: one Int32 column named "Test" and one row whose
            ' value was never set, so it holds DBNull.
            Dim aTable As DataTable = New DataTable()
            Dim aColumn As New DataColumn("Test", Type.GetType("System.Int32"))
            aTable.Columns.Add(aColumn)
            'Add a dummy row
            Dim aRow As DataRow = aTable.NewRow
            aTable.Rows.Add(aRow)
            Return aTable
        End Get
    End Property
    ReadOnly Property LoadingInProgress As Boolean
        Get
            Return _LoadingInProgress
        End Get
    End Property
    ReadOnly Property SelectionInProgress As Boolean
        Get
            Return _SelectionInProgress
        End Get
    End Property
    Default ReadOnly Property ColumnName(ByVal ColIndex As Integer) As String
        Get
            ' The index counts only visible columns, so hidden descriptor columns are skipped when
            ' positions are counted.
            Return Me.TableDescriptor.VisibleColumns.Item(ColIndex).Name
        End Get
    End Property
    Public Property CellValue(ByVal RowIndex As Integer, ByVal ColIndex As Integer) As String
        Get
            ' The row and column are passed through TableIndex2TableModelIndex before the
            ' TableModel is read.
            TableIndex2TableModelIndex(RowIndex, ColIndex)
            If Me.TableModel.Item(RowIndex, ColIndex).CellValue Is Nothing Then
                Return ""
            Else
                ' The type is matched by its lowercased full name, so only Guid values take the
                ' FormatGUID_Std path; every other type is converted with ToString.
                Select Case Me.TableModel.Item(RowIndex, ColIndex).CellValue.GetType.FullName.ToLower
                    Case "system.guid"
                        Return clsFunctions.FormatGUID_Std(clsFunctions.NZ(Me.TableModel.Item(RowIndex, ColIndex).CellValue, "").ToString)
                    Case Else
                        Return clsFunctions.NZ(Me.TableModel.Item(RowIndex, ColIndex).CellValue, "").ToString
                End Select
            End If
        End Get
        Set(ByVal value As String)
            TableIndex2TableModelIndex(RowIndex, ColIndex)
            ' The string is stored as the cell value without any conversion to the column's type.
            Me.TableModel.Item(RowIndex, ColIndex).CellValue = value
        End Set
    End Property
    'Liefert alle Werte
    ReadOnly Property Values(ByVal FieldName As String, Optional ByVal Seperator As String = "|", Optional ByVal AddSQLTextSigns As Boolean = False) As String
        Get
            Dim aSB As New System.Text.StringBuilder
            Dim aColType As String = ""
            Dim aSignationOfText As String = ""
            ' An unknown field yields "" rather than an error.
            If Not Column_Contains(FieldName) Then
                Return ""
            End If
            If AddSQLTextSigns Then
                aSignationOfText = "'"
            End If
            aColType = Column_Descriptor(FieldName).FieldDescriptor.GetPropertyType.FullName.ToLower
            ' Records are read with the field descriptor's own name, which can differ from the
            ' name passed in.
            FieldName = Column_Descriptor(FieldName).FieldDescriptor.Name
            ' Every record in Table.Records is visited, and a separator goes in front of a value
            ' only once the builder already holds text.
            For Each aRecord As Syncfusion.Grouping.Record In Me.Table.Records
                If aSB.Length > 0 Then
                    aSB.Append(Seperator)
                End If
                Select Case aColType
                    Case "system.guid"
                        ' Guid values are quoted when requested, but they are not escaped.
                        aSB.Append(aSignationOfText & clsFunctions.FormatGUID_Std(clsFunctions.NZ(aRecord(FieldName), "").ToString) & aSignationOfText)
                    Case Else
                        Dim aValue As String = clsFunctions.NZ(aRecord(FieldName), "").ToString
                        If AddSQLTextSigns Then
                            ' With quoting on, embedded apostrophes are doubled, so O'Brien and
                            ' Smith become 'O''Brien'|'Smith' with the default separator.
                            aValue = aValue.Replace("'", "''")
                        End If
                        aSB.Append(aSignationOfText & aValue & aSignationOfText)
                End Select
            Next
            Return aSB.ToString
        End Get
    End Property
    ReadOnly Property SelectedValuesList(ByVal FieldName As String) As List(Of String)
        Get
            Dim aList As New List(Of String)
            ' An unknown field returns an empty list, not Nothing.
            If Not Column_Contains(FieldName) Then
                Return aList
            End If
            FieldName = Me.Column_Descriptor(FieldName).FieldDescriptor.Name
            ' Adds one string per selected record, in the order of Table.SelectedRecords.
            For Each aRecord As Syncfusion.Grouping.SelectedRecord In Me.Table.SelectedRecords
                aList.Add(clsFunctions.NZ(aRecord.Record(FieldName), "").ToString)
            Next
            Return aList
        End Get
    End Property
#End Region
End Class
