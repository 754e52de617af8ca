' Stand-in for the Syncfusion Grid Grouping control (part 3, label page): the edit-committed event, the new-record row
' and the designer's look settings (kept as set; the DataGridView draws its own scroll bars).
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid.Grouping

Namespace Syncfusion.Windows.Forms
    Public Enum OfficeScrollBars
        None = 0
        Office2007 = 1
    End Enum

    Public Enum Office2007ColorScheme
        Blue = 0
    End Enum
End Namespace

Namespace Syncfusion.Grouping
    Partial Public Class Table
        ''' <summary>The row for a new record.</summary>
        Public ReadOnly Property AddNewRecord As AddNewRecord
            Get
                Return New AddNewRecord(_Grid)
            End Get
        End Property
    End Class

    ''' <summary>SetCurrent appends an empty row to the bound table and makes it the current record.</summary>
    Public Class AddNewRecord
        Private ReadOnly _Grid As GridGroupingControl
        Friend Sub New(grid As GridGroupingControl)
            _Grid = grid
        End Sub
        ''' <summary>
        ''' This adds the empty row to the bound DataTable at once and gives False without a
        ''' DataTable-backed source; Syncfusion's add-new row stays out of the table until its edit
        ''' is committed.
        ''' </summary>
        Public Function SetCurrent() As Boolean
            Dim dv = _Grid.BoundView
            If dv Is Nothing Then Return False
            Dim row = dv.Table.NewRow
            dv.Table.Rows.Add(row)
            Dim item = dv.Cast(Of System.Data.DataRowView).FirstOrDefault(Function(x) x.Row Is row)
            Return item IsNot Nothing AndAlso New Record(_Grid, item).SetCurrent()
        End Function
        ''' <summary>
        ''' This does nothing in this stub, while Syncfusion's BeginEdit starts editing the record.
        ''' </summary>
        Public Sub BeginEdit()
        End Sub
        Public Sub EndEdit()
            _Grid.Dgv.EndEdit()
        End Sub
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Grid.Grouping
    Public Enum GridColumnsMaxLengthStrategy
        FirstNRecords = 1
    End Enum

    Public Class GridGroupOptionsStyleInfo
        Public Property ShowCaptionSummaryCells As Boolean = True
    End Class

    Partial Public Class GridGroupingControl
        Public Property GridOfficeScrollBars As Syncfusion.Windows.Forms.OfficeScrollBars
        Public Property Office2007ScrollBarsColorScheme As Syncfusion.Windows.Forms.Office2007ColorScheme
        Public ReadOnly Property NestedTableGroupOptions As New GridGroupOptionsStyleInfo

        Public Event TableControlCurrentCellEditingComplete(sender As Object, e As GridTableControlEventArgs)
        Friend Sub RaiseEditingComplete(e As GridTableControlEventArgs)
            RaiseEvent TableControlCurrentCellEditingComplete(Me, e)
        End Sub
    End Class

    Partial Public Class GridTableControl
        Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            _Grid.RaiseEditingComplete(New GridTableControlEventArgs(Me))
        End Sub
    End Class

    Partial Public Class GridTableDescriptor
        Public Property AllowRemove As Boolean = True
    End Class

    Partial Public Class GridTableOptionsStyleInfo
        Public Property ColumnsMaxLengthStrategy As GridColumnsMaxLengthStrategy
        Public Property ShowTableRowHeaderAsCoveredRange As Boolean
    End Class
End Namespace
