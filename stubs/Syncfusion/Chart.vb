' Stand-in for the Syncfusion chart (Syncfusion.Windows.Forms.Chart), written from the callers in 003 ctlAnalysis:
' a control that holds its series, axes and titles as given and draws the series as simple bars with GDI+.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Namespace Syncfusion.Drawing
    Public Enum PatternStyle
        None
    End Enum

    Partial Public Class BrushInfo
        ''' <summary>
        ''' The pattern argument is ignored and only the two colors are kept, whereas Syncfusion's
        ''' BrushInfo keeps the pattern style as well.
        ''' </summary>
        Public Sub New(pattern As PatternStyle, foreColor As Color, backColor As Color)
            Me.BackColor = backColor : Me.ForeColor = foreColor
        End Sub
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Chart
    Public Enum ChartSeriesType
        Line = 0
        Spline = 1
        Column = 4
        Bar = 5
        StackingBar = 7
        Area = 8
        StackingColumn = 12
    End Enum
    Public Enum ChartBorderSkinStyle
        None
    End Enum
    Public Enum ChartDock
        Left
        Right
        Top
        Bottom
    End Enum
    Public Enum ChartAlignment
        Near
        Center
        Far
    End Enum
    Public Enum ChartPlacement
        Inside
        Outside
    End Enum
    Public Enum ChartOrientation
        Horizontal
        Vertical
    End Enum
    Public Enum ChartPrintColorMode
        Color
        GrayScale
    End Enum
    Public Enum LogLabelsDisplayMode
        [Default]
    End Enum

    Public Structure DoubleRange
        Public ReadOnly Start As Double, [End] As Double
        Public Sub New(start As Double, [end] As Double)
            Me.Start = start : Me.End = [end]
        End Sub
    End Structure

    Public Class ChartPoint
        Public Sub New(x As Double, y As Double)
            Me.X = x : YValues = {y}
        End Sub
        Public ReadOnly Property X As Double
        Public ReadOnly Property YValues As Double()
    End Class

    Public Class ChartPointCollection
        Inherits System.Collections.ObjectModel.Collection(Of ChartPoint)
        Public Overloads Sub Add(x As Double, y As Double)
            Add(New ChartPoint(x, y))
        End Sub
    End Class

    Public Class ChartBorder
        Public Property Color As Color
        Public Property Width As Single = 1
        Public Property DashStyle As DashStyle
    End Class

    Partial Public Class ChartStyleInfo
        Public Property Interior As Syncfusion.Drawing.BrushInfo
        Public ReadOnly Property Border As New ChartBorder
    End Class

    Public Class ChartLegendItem
        Public Property Text As String
        Public Property Visible As Boolean = True
    End Class

    Partial Public Class ChartSeries
        Public Sub New(name As String)
            Me.Name = name : Text = name
        End Sub
        Public Property Name As String
        Public Property Text As String
        Public Property Type As ChartSeriesType = ChartSeriesType.Column
        Public Property Visible As Boolean = True
        Public ReadOnly Property Points As New ChartPointCollection
        Public ReadOnly Property Style As New ChartStyleInfo
        Public ReadOnly Property LegendItem As New ChartLegendItem
    End Class

    Public Class ChartAxisGroupingLabel
        Public Sub New(range As DoubleRange, text As String)
            Me.Range = range : Me.Text = text
        End Sub
        Public ReadOnly Property Range As DoubleRange
        Public ReadOnly Property Text As String
        Public Property Font As Font
        Public Property BorderPen As Pen
    End Class

    Public Class ChartAxis
        Public Property Title As String = ""
        Public Property TitleFont As Font = SystemFonts.DefaultFont
        Public Property Font As Font = SystemFonts.DefaultFont
        Public Property TickSize As Size
        Public Property TickColor As Color
        Public Property Margin As Boolean
        Public Property LogLabelsDisplayMode As LogLabelsDisplayMode
        Public Property HidePartialLabels As Boolean
        Public Property DrawGrid As Boolean = True
        Public Property DrawMinorGrid As Boolean
        Public Property LabelRotate As Boolean
        Public Property LabelRotateAngle As Integer
        Public ReadOnly Property GroupingLabels As New List(Of ChartAxisGroupingLabel)
    End Class

    Public Class ChartTitle
        Public Property Name As String
        Public Property Text As String = ""
        Public Property Font As Font = SystemFonts.DefaultFont
        Public Property Position As ChartDock = ChartDock.Top
        Public Property Alignment As ChartAlignment = ChartAlignment.Center
        Public Property Visible As Boolean = True
    End Class

    Public Class ChartArea
        Friend Sub New(owner As ChartControl)
            Me.Owner = owner
        End Sub
        Private ReadOnly Owner As ChartControl
        Public Property CursorLocation As Point
        Public Property CursorReDraw As Boolean
        Public Property BackInterior As Syncfusion.Drawing.BrushInfo
        Public ReadOnly Property PrimaryXAxis As ChartAxis
            Get
                Return Owner.PrimaryXAxis
            End Get
        End Property
    End Class

    Partial Public Class ChartLegend
        Public Property Location As Point
    End Class

    Public Class ChartBorderAppearance
        Public Property SkinStyle As ChartBorderSkinStyle
    End Class

    Partial Public Class ChartToolBar
        Public Property ShowGrip As Boolean
    End Class

    Public Class ChartPrintDocument
        Inherits PrintDocument
        Public Property ColorMode As ChartPrintColorMode
    End Class

    Public Class ChartFormatAxisLabelEventArgs
        Inherits EventArgs
        Public Property AxisOrientation As ChartOrientation
        Public Property IsAxisPrimary As Boolean = True
        Public Property Value As Double
        Public Property Label As String
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub ChartFormatAxisLabelEventHandler(sender As Object, e As ChartFormatAxisLabelEventArgs)

    ''' <summary>Holds series, axes and titles; paints each visible series as bars, one slot per point.</summary>
    Partial Public Class ChartControl
        Inherits Control

        Public Sub New()
            Axes.Add(PrimaryXAxis) : Axes.Add(PrimaryYAxis)
            ChartArea = New ChartArea(Me)
            AddHandler PrintDocument.PrintPage, Sub(s, e) Draw(e.Graphics, e.MarginBounds)
        End Sub

        Public Event ChartFormatAxisLabel As ChartFormatAxisLabelEventHandler

        Public ReadOnly Property Series As New List(Of ChartSeries)
        Public ReadOnly Property Axes As New List(Of ChartAxis)
        Public ReadOnly Property PrimaryXAxis As New ChartAxis
        Public ReadOnly Property PrimaryYAxis As New ChartAxis
        Public ReadOnly Property ChartArea As ChartArea
        Public ReadOnly Property Title As New ChartTitle
        Public ReadOnly Property Titles As New List(Of ChartTitle)
        Public ReadOnly Property Legend As New ChartLegend
        Public ReadOnly Property BorderAppearance As New ChartBorderAppearance
        Public ReadOnly Property ToolBar As New ChartToolBar
        Public ReadOnly Property PrintDocument As New ChartPrintDocument
        Public Property ChartInterior As Syncfusion.Drawing.BrushInfo
        Public Property BackInterior As Syncfusion.Drawing.BrushInfo
        Public Property DataSourceName As String
        Public Property IsWindowLess As Boolean
        Public Property Localize As Object
        Public Property VisualTheme As String
        Public Property LegendPosition As ChartDock
        Public Property LegendAlignment As ChartAlignment
        Public Property LegendsPlacement As ChartPlacement
        Public Property ShowLegend As Boolean
        Public Property ShowToolbar As Boolean
        Public Property ShowToolbarInImage As Boolean
        Public Property ShowToolTips As Boolean
        Public Property TextRenderingHint As System.Drawing.Text.TextRenderingHint
        Public Property SmoothingMode As SmoothingMode
        Public Property ElementsSpacing As Integer
        Public Property Indexed As Boolean

        Private _UpdateLevel As Integer
        Public Sub BeginUpdate()
            _UpdateLevel += 1
        End Sub
        Public Sub EndUpdate()
            If _UpdateLevel > 0 Then _UpdateLevel -= 1
            If _UpdateLevel = 0 Then Invalidate()
        End Sub

        Public Sub SaveImage(fileName As String)
            Using Bmp As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
                Using g = Graphics.FromImage(Bmp)
                    g.Clear(Color.White) : Draw(g, New Rectangle(Point.Empty, Bmp.Size))
                End Using
                Bmp.Save(fileName)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _UpdateLevel = 0 Then Draw(e.Graphics, ClientRectangle)
        End Sub

        ''' <summary>Bars from the zero line; the x axis labels come through ChartFormatAxisLabel as in the original.</summary>
        Private Sub Draw(g As Graphics, r As Rectangle)
            ' Every visible series is drawn as bars whatever its Type. The legend, grid, y axis
            ' labels, axis titles and the Title property are not drawn. Of Titles, only the first
            ' is drawn. The Syncfusion chart draws each series by its type, along with these
            ' elements.
            Dim Shown = Series.Where(Function(s) s.Visible AndAlso s.Points.Count > 0).ToList
            If Shown.Count = 0 OrElse r.Width < 20 OrElse r.Height < 40 Then Exit Sub
            ' The y range always runs from zero to the largest first y value, and up to at least
            ' 1. The Syncfusion chart works out its own axis range and labels from the data.
            Dim MaxY = Math.Max(1.0, Shown.SelectMany(Function(s) s.Points).Max(Function(p) p.YValues(0)))
            Dim Slots = Shown.Max(Function(s) s.Points.Count)
            Dim Plot As New Rectangle(r.X + 30, r.Y + 20, r.Width - 40, r.Height - 40)
            Dim SlotWidth = Plot.Width / Slots, BarWidth = CSng(SlotWidth / Shown.Count)
            For i = 0 To Shown.Count - 1
                Dim Fill = If(Shown(i).Style.Interior?.BackColor, Color.SteelBlue)
                If Fill.A = 0 Then Fill = Color.SteelBlue
                Using b As New SolidBrush(Fill)
                    For j = 0 To Shown(i).Points.Count - 1
                        Dim h = CSng(Plot.Height * Shown(i).Points(j).YValues(0) / MaxY)
                        g.FillRectangle(b, CSng(Plot.X + j * SlotWidth + i * BarWidth), Plot.Bottom - h, BarWidth * 0.9F, h)
                    Next
                End Using
            Next
            g.DrawLine(Pens.Black, Plot.X, Plot.Bottom, Plot.Right, Plot.Bottom)
            For j = 0 To Slots - 1
                ' ChartFormatAxisLabel is raised only for the primary x axis, once per slot, and
                ' takes its value from the x of the first shown series. The Syncfusion chart
                ' raises it for the labels of every axis.
                Dim e As New ChartFormatAxisLabelEventArgs With {.AxisOrientation = ChartOrientation.Horizontal, .Value = Shown(0).Points(Math.Min(j, Shown(0).Points.Count - 1)).X}
                e.Label = e.Value.ToString
                RaiseEvent ChartFormatAxisLabel(Me, e)
                g.DrawString(e.Label, PrimaryXAxis.Font, Brushes.Black, CSng(Plot.X + j * SlotWidth), Plot.Bottom + 2)
            Next
            If Titles.Count > 0 Then g.DrawString(Titles(0).Text, Titles(0).Font, Brushes.Black, r.X + 30, r.Y)
        End Sub
    End Class
End Namespace

Namespace Syncfusion.Windows.Forms.Grid.Grouping
    Partial Public Class GridTableDescriptor
        Public ReadOnly Property ChildGroupOptions As New GridTopLevelGroupOptionsStyleInfo
    End Class

    Partial Public Class GridTopLevelGroupOptionsStyleInfo
        Public Property CaptionText As String = ""
    End Class
End Namespace
