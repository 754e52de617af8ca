' Stand-in for the Syncfusion chart members 003 frmEditFischkataster (length distribution chart) uses besides
' those of Chart.vb: the chart toolbar's item list and the per-point styles (tooltips) of a series.
Namespace Syncfusion.Windows.Forms.Chart
    Public Class ChartToolBarItem
    End Class
    Public Class ChartToolBarSaveItem : Inherits ChartToolBarItem : End Class
    Public Class ChartToolBarCopyItem : Inherits ChartToolBarItem : End Class
    Public Class ChartToolBarPrintItem : Inherits ChartToolBarItem : End Class
    Public Class ChartToolBarPrintPreviewItem : Inherits ChartToolBarItem : End Class
    Public Class ChartToolBarSplitter : Inherits ChartToolBarItem : End Class
    Public Class ChartToolBarPaletteItem : Inherits ChartToolBarItem : End Class
    Public Class ChartToolBarStyleItem : Inherits ChartToolBarItem : End Class
    Public Class ChartToolBarTypeItem : Inherits ChartToolBarItem : End Class
    Public Class ChartToolBarSeries3DItem : Inherits ChartToolBarItem : End Class
    Public Class ChartToolBarShowLegendItem : Inherits ChartToolBarItem : End Class

    Partial Public Class ChartToolBar
        Public Property EnableDefaultItems As Boolean = True
        Public ReadOnly Property Items As New List(Of ChartToolBarItem)
    End Class

    Partial Public Class ChartLegend
        Public Property Visible As Boolean = True
    End Class

    Partial Public Class ChartControl
        Public Property ShowScrollBars As Boolean
    End Class

    Partial Public Class ChartStyleInfo
        Public Property ToolTip As String = ""
    End Class

    Partial Public Class ChartSeries
        Private ReadOnly _Styles As New List(Of ChartStyleInfo)
        ''' <summary>True sorts the points by X, as they are added.</summary>
        Public Property SortPoints As Boolean
            Get
                Return _SortPoints
            End Get
            Set(value As Boolean)
                _SortPoints = value
                If value Then
                    Dim Sorted = Points.OrderBy(Function(p) p.X).ToList
                    Points.Clear()
                    For Each p In Sorted : Points.Add(p) : Next
                End If
            End Set
        End Property
        Private _SortPoints As Boolean
        ''' <summary>Style of the point at Index (one per point, created on first use).</summary>
        Public ReadOnly Property Styles(Index As Integer) As ChartStyleInfo
            Get
                While _Styles.Count <= Index : _Styles.Add(New ChartStyleInfo) : End While
                Return _Styles(Index)
            End Get
        End Property
    End Class
End Namespace
