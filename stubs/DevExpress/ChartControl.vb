' Stand-in for the DevExpress XtraCharts ChartControl (plus the printing/export bits ChartEx uses), written from this repository's callers (part 010 ChartEx); it draws the series itself with GDI+.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO

Namespace DevExpress.XtraEditors.Controls
    Public Enum PaintStyles
        [Default]
        Light
        Skin
    End Enum
End Namespace

Namespace DevExpress.XtraEditors
    ''' <summary>A button that drops down its PopupMenu when clicked.</summary>
    Public Class DropDownButton
        Inherits SimpleButton
        Public Property DropDownControl As Object
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Dim m = TryCast(DropDownControl, DevExpress.XtraBars.PopupMenu)
            If m IsNot Nothing Then m.ShowPopup(PointToScreen(New Point(0, Height)))
        End Sub
    End Class
End Namespace

Namespace DevExpress.Drawing
    Public NotInheritable Class DXImageFormat
        Private Sub New(f As ImageFormat)
            Format = f
        End Sub
        Public ReadOnly Property Format As ImageFormat
        Public Shared ReadOnly Png As New DXImageFormat(ImageFormat.Png)
        Public Shared ReadOnly Jpeg As New DXImageFormat(ImageFormat.Jpeg)
        Public Shared ReadOnly Bmp As New DXImageFormat(ImageFormat.Bmp)
        Public Shared ReadOnly Gif As New DXImageFormat(ImageFormat.Gif)
        Public Shared ReadOnly Tiff As New DXImageFormat(ImageFormat.Tiff)
    End Class
End Namespace

Namespace DevExpress.XtraPrinting
    Public Class PageSettings
        Public Property Landscape As Boolean
    End Class

    Public Class PrintingSystem
        Implements IDisposable
        Public ReadOnly Property PageSettings As New PageSettings
        ''' <summary>
        ''' Dispose does nothing in this stub. XtraPrinting's PrintingSystem releases the document
        ''' it built when disposed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Prints a control (Component) as a picture fitted to one page.</summary>
    Public Class PrintableComponentLink
        Private ReadOnly _System As PrintingSystem
        Private _Bild As Bitmap
        Public Sub New(ps As PrintingSystem)
            _System = ps
        End Sub
        Public Property Component As Object
        Public Sub CreateDocument()
            Dim c = TryCast(Component, Control)
            If c Is Nothing OrElse c.Width <= 0 OrElse c.Height <= 0 Then Return
            _Bild = New Bitmap(c.Width, c.Height)
            c.DrawToBitmap(_Bild, New Rectangle(Point.Empty, c.Size))
        End Sub
        Private Function Dokument() As PrintDocument
            Dim d As New PrintDocument
            d.DefaultPageSettings.Landscape = _System.PageSettings.Landscape
            AddHandler d.PrintPage, Sub(o, e)
                                        If _Bild IsNot Nothing Then
                                            Dim r = e.MarginBounds
                                            Dim s = Math.Min(r.Width / _Bild.Width, r.Height / _Bild.Height)
                                            e.Graphics.DrawImage(_Bild, r.X, r.Y, CSng(_Bild.Width * s), CSng(_Bild.Height * s))
                                        End If
                                        e.HasMorePages = False
                                    End Sub
            Return d
        End Function
        Public Sub ShowPreviewDialog()
            Using p As New PrintPreviewDialog With {.Document = Dokument()}
                p.ShowDialog()
            End Using
        End Sub
        Public Sub Print()
            Dokument().Print()
        End Sub
        Public Sub Print(printerName As String)
            Dim d = Dokument()
            d.PrinterSettings.PrinterName = printerName
            d.Print()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraCharts
    Public Enum ViewType
        Bar
        Bar3D
        Line
        Line3D
        Spline
        Spline3D
        StackedBar
        StackedBar3D
    End Enum
    Public Enum ScaleType
        Qualitative
        Numerical
        DateTime
        Auto
    End Enum
    Public Enum FillMode
        Empty
        Solid
        Gradient
        Hatch
    End Enum
    Public Enum RectangleGradientMode
        TopToBottom
        BottomToTop
        LeftToRight
        RightToLeft
        TopLeftToBottomRight
        BottomRightToTopLeft
        TopRightToBottomLeft
        BottomLeftToTopRight
        FromCenter
        ToCenter
    End Enum
    Public Enum LegendAlignmentHorizontal
        LeftOutside
        Left
        Center
        Right
        RightOutside
    End Enum
    Public Enum LegendAlignmentVertical
        TopOutside
        Top
        Center
        Bottom
        BottomOutside
    End Enum
    Public Enum ChartTitleDockStyle
        Top
        Bottom
        Left
        Right
    End Enum

    Public Class FillOptionsBase
    End Class
    Public Class RectangleGradientFillOptions
        Inherits FillOptionsBase
        Public Property Color2 As Color = Color.White
        Public Property GradientMode As RectangleGradientMode = RectangleGradientMode.TopToBottom
    End Class
    Public Class FillStyle
        Private _Mode As FillMode = FillMode.Solid
        Public Property Options As FillOptionsBase
        Public Property FillMode As FillMode
            Get
                Return _Mode
            End Get
            Set(value As FillMode)
                _Mode = value
                Options = If(value = FillMode.Gradient, New RectangleGradientFillOptions, Nothing)
            End Set
        End Property
    End Class
    Public Class BorderOptions
        Public Property Visibility As DevExpress.Utils.DefaultBoolean
        Public Property Color As Color = Color.Gray
        Public Property Thickness As Integer = 1
    End Class

    Public Class ChartTitle
        Public Property Text As String = ""
        Public Property Visibility As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.True
        Public Property Dock As ChartTitleDockStyle = ChartTitleDockStyle.Top
        Public Property Alignment As StringAlignment = StringAlignment.Center
        Public Property TextColor As Color = Color.Black
        Public Property Font As Font = New Font("Tahoma", 12, FontStyle.Bold)
    End Class

    Public Class Legend
        Public Property Visibility As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.True
        Public Property AlignmentHorizontal As LegendAlignmentHorizontal = LegendAlignmentHorizontal.RightOutside
        Public Property AlignmentVertical As LegendAlignmentVertical = LegendAlignmentVertical.Top
        Public Property TextColor As Color = Color.Black
    End Class

    Public Class SeriesPoint
        Public Sub New(argument As Object, ParamArray values As Double())
            Me.Argument = If(argument, "").ToString()
            Dim d As Double
            If TypeOf argument Is IConvertible AndAlso Double.TryParse(Convert.ToString(argument, Globalization.CultureInfo.InvariantCulture), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then
                NumericalArgument = d
                IsNumeric = True
            End If
            Me.Values = values
        End Sub
        Public ReadOnly Property Argument As String
        Public ReadOnly Property NumericalArgument As Double
        Friend ReadOnly IsNumeric As Boolean
        Public Property Values As Double()
        Public Property ToolTipHint As String = ""
    End Class

    Public Class SeriesPointCollection
        Inherits List(Of SeriesPoint)
    End Class

    Public Class SeriesViewBase
        Public Property Color As Color = Color.Empty
    End Class
    Public Class LineSeriesView
        Inherits SeriesViewBase
    End Class
    Public Class SplineSeriesView
        Inherits LineSeriesView
    End Class
    Public Class BarSeriesView
        Inherits SeriesViewBase
        Public ReadOnly Property Border As New BorderOptions With {.Visibility = DevExpress.Utils.DefaultBoolean.False}
    End Class
    Public Class SideBySideBarSeriesView
        Inherits BarSeriesView
        Public Property EqualBarWidth As Boolean
        Public Property BarDistanceFixed As Integer
    End Class
    Public Class StackedBarSeriesView
        Inherits BarSeriesView
    End Class

    Public Class Series
        Public Sub New(name As String, viewType As ViewType)
            Me.Name = name
            ChangeView(viewType)
        End Sub
        Public Property Name As String
        Public Property LegendText As String = ""
        Public ReadOnly Property Points As New SeriesPointCollection
        Public Property ArgumentScaleType As ScaleType = ScaleType.Auto
        Public Property View As SeriesViewBase
        Public Property ViewType As ViewType
        Public Sub ChangeView(viewType As ViewType)
            Dim farbe = If(View Is Nothing, Color.Empty, View.Color)
            Me.ViewType = viewType
            Select Case viewType
                ' The 3D view types get the same flat views as their 2D counterparts, so Zeichnen
                ' draws them as plain 2D bars, lines or splines. XtraCharts renders 3D series in a
                ' three-dimensional diagram.
                Case ViewType.Line, ViewType.Line3D
                    View = New LineSeriesView
                Case ViewType.Spline, ViewType.Spline3D
                    View = New SplineSeriesView
                Case ViewType.StackedBar, ViewType.StackedBar3D
                    View = New StackedBarSeriesView
                Case Else
                    View = New SideBySideBarSeriesView
            End Select
            View.Color = farbe
        End Sub
        Friend ReadOnly Property IsBar As Boolean
            Get
                Return TypeOf View Is BarSeriesView
            End Get
        End Property
    End Class

    Public Class ResolveOverlappingOptions
        Public Property AllowStagger As Boolean = True
        Public Property AllowRotate As Boolean = True
        Public Property AllowHide As Boolean = True
    End Class
    Public Class AxisLabel
        Public Property TextColor As Color = Color.Black
        Public Property Font As Font = New Font("Tahoma", 8)
        Public Property Angle As Integer
        Public ReadOnly Property ResolveOverlappingOptions As New ResolveOverlappingOptions
    End Class
    Public Class AxisTitle
        Public Property Text As String = ""
        Public Property Visibility As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.False
        Public Property TextColor As Color = Color.Black
        Public Property Font As Font = New Font("Tahoma", 9)
    End Class
    Public Class GridLines
        Public Property Visible As Boolean
        Public Property MinorVisible As Boolean
        Public Property Color As Color = Color.LightGray
    End Class
    Public Class AxisRange
        Public Property Auto As Boolean = True
        Public Property AutoSideMargins As Boolean = True
    End Class
    Public Class NumericScaleOptions
        Public Property AutoGrid As Boolean = True
        Public Property GridSpacing As Double = 1
    End Class
    Public Class CustomAxisLabel
        Public Sub New(name As String, axisValue As Object)
            Me.Name = name : Me.AxisValue = axisValue
        End Sub
        Public Property Name As String
        Public Property AxisValue As Object
    End Class

    Public MustInherit Class Axis
        Public ReadOnly Property Label As New AxisLabel
        Public ReadOnly Property Title As New AxisTitle
        Public ReadOnly Property GridLines As New GridLines
        Public ReadOnly Property WholeRange As New AxisRange
        Public ReadOnly Property VisualRange As New AxisRange
        Public ReadOnly Property NumericScaleOptions As New NumericScaleOptions
        Public ReadOnly Property CustomLabels As New List(Of CustomAxisLabel)
    End Class
    Public MustInherit Class Axis2D
        Inherits Axis
    End Class
    Public Class AxisX
        Inherits Axis2D
    End Class
    Public Class AxisY
        Inherits Axis2D
    End Class
    Public Class SecondaryAxisX
        Inherits AxisX
        Public Sub New()
        End Sub
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Property Name As String
    End Class
    Public Class SecondaryAxisY
        Inherits AxisY
    End Class

    Public Class XYDiagramPane
        Public Property BackColor As Color = Color.Transparent
        Public Property BorderVisible As Boolean = True
    End Class

    Public Class Diagram
    End Class
    Public Class XYDiagram
        Inherits Diagram
        Public ReadOnly Property AxisX As New AxisX
        Public ReadOnly Property AxisY As New AxisY
        Public ReadOnly Property SecondaryAxesX As New List(Of SecondaryAxisX)
        Public ReadOnly Property DefaultPane As New XYDiagramPane
        Public Property Rotated As Boolean
    End Class

    Public Class AxisLabelItem
        Friend Sub New(axis As Axis, value As Object, text As String)
            Me.Axis = axis : AxisValue = value : Me.Text = text
        End Sub
        Public ReadOnly Property Axis As Axis
        Public ReadOnly Property AxisValue As Object
        Public Property Text As String
    End Class

    Public Class CustomDrawAxisLabelEventArgs
        Inherits EventArgs
        Friend Sub New(item As AxisLabelItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As AxisLabelItem
    End Class

    ''' <summary>
    ''' Chart control that draws its series with GDI+: side-by-side or stacked bars (rotated for
    ''' horizontal bars), lines and splines, titles, legend, axis titles and grid lines. Each axis
    ''' label goes through CustomDrawAxisLabel. The XY diagram exists once a series is added.
    ''' </summary>
    Public Class ChartControl
        Inherits Control
        Implements ISupportInitialize

        Private Shared ReadOnly Paletten As New Dictionary(Of String, Color()) From {
            {"Office", {Color.FromArgb(79, 129, 189), Color.FromArgb(192, 80, 77), Color.FromArgb(155, 187, 89), Color.FromArgb(128, 100, 162), Color.FromArgb(75, 172, 198), Color.FromArgb(247, 150, 70)}},
            {"Grayscale", {Color.FromArgb(64, 64, 64), Color.FromArgb(128, 128, 128), Color.FromArgb(176, 176, 176), Color.FromArgb(96, 96, 96), Color.FromArgb(208, 208, 208)}},
            {"Green", {Color.FromArgb(0, 128, 64), Color.FromArgb(102, 170, 80), Color.FromArgb(160, 200, 110), Color.FromArgb(40, 100, 60)}},
            {"Blue", {Color.FromArgb(31, 73, 125), Color.FromArgb(79, 129, 189), Color.FromArgb(149, 179, 215), Color.FromArgb(54, 96, 146)}}}
        Private _Diagram As XYDiagram
        Private _InitLevel As Integer

        Public Event CustomDrawAxisLabel(sender As Object, e As CustomDrawAxisLabelEventArgs)

        Public Sub New()
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        Public ReadOnly Property Series As New List(Of Series)
        Public ReadOnly Property Titles As New List(Of ChartTitle)
        Public ReadOnly Property Legend As New Legend
        Public ReadOnly Property FillStyle As New FillStyle
        Public ReadOnly Property BorderOptions As New BorderOptions
        ''' <summary>
        ''' ToolTipEnabled, AutoLayout and AppearanceName are only stored, and Zeichnen reads none
        ''' of them. So no point tooltips appear (ToolTipHint is never shown), and choosing an
        ''' appearance changes no colors. In XtraCharts these settings show hints and restyle the
        ''' chart.
        ''' </summary>
        Public Property ToolTipEnabled As DevExpress.Utils.DefaultBoolean
        Public Property AutoLayout As Boolean = True
        Public Property PaletteName As String = "Office"
        Public Property AppearanceName As String = "Default"

        Public ReadOnly Property Diagram As Diagram
            Get
                If _Diagram Is Nothing AndAlso Series.Count > 0 Then _Diagram = New XYDiagram
                Return _Diagram
            End Get
        End Property

        ''' <summary>
        ''' Only the four palettes in Paletten exist here, and Farbe falls back to Office for any
        ''' other PaletteName. XtraCharts offers many more built-in palettes under their own names.
        ''' </summary>
        Public Function GetPaletteNames() As String()
            Return Paletten.Keys.ToArray()
        End Function

        Public Function GetLocalizedAppearanceNames() As String()
            ' This stub returns a fixed list of three names. XtraCharts lists the appearances it
            ' actually has registered.
            Return {"Default", "Light", "Dark"}
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _InitLevel += 1
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _InitLevel = Math.Max(0, _InitLevel - 1)
            If _InitLevel = 0 Then Invalidate()
        End Sub

        Public Sub ExportToImage(fileName As String, format As DevExpress.Drawing.DXImageFormat)
            Using b = Bild()
                b.Save(fileName, format.Format)
            End Using
        End Sub
        Public Sub ExportToImage(stream As Stream, format As DevExpress.Drawing.DXImageFormat)
            Using b = Bild()
                b.Save(stream, format.Format)
            End Using
        End Sub
        Private Function Bild() As Bitmap
            Dim b As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            Using g = Graphics.FromImage(b)
                Zeichnen(g, New Rectangle(0, 0, b.Width, b.Height))
            End Using
            Return b
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If _InitLevel > 0 Then Return
            Zeichnen(e.Graphics, ClientRectangle)
        End Sub

        Private Function Farbe(i As Integer) As Color
            Dim p As Color() = Nothing
            If Not Paletten.TryGetValue(If(PaletteName, ""), p) Then p = Paletten("Office")
            Dim v = Series(i).View
            Return If(v IsNot Nothing AndAlso Not v.Color.IsEmpty, v.Color, p(i Mod p.Length))
        End Function

        Private Function Beschriftung(axis As Axis, value As Object, text As String) As String
            Dim it As New AxisLabelItem(axis, value, text)
            RaiseEvent CustomDrawAxisLabel(Me, New CustomDrawAxisLabelEventArgs(it))
            Return it.Text
        End Function

        Friend Sub Zeichnen(g As Graphics, r As Rectangle)
            g.SmoothingMode = SmoothingMode.AntiAlias
            ' The gradient always runs diagonally from BackColor to Color2, whatever GradientMode
            ' is set to. XtraCharts follows GradientMode, which defaults to TopToBottom. The
            ' chart's BorderOptions are never drawn either.
            If FillStyle.FillMode = FillMode.Gradient AndAlso TypeOf FillStyle.Options Is RectangleGradientFillOptions AndAlso r.Width > 0 AndAlso r.Height > 0 Then
                Using br As New LinearGradientBrush(r, BackColor, CType(FillStyle.Options, RectangleGradientFillOptions).Color2, LinearGradientMode.ForwardDiagonal)
                    g.FillRectangle(br, r)
                End Using
            Else
                Using br As New SolidBrush(BackColor)
                    g.FillRectangle(br, r)
                End Using
            End If
            Dim rest = r
            rest.Inflate(-6, -6)
            For Each t In Titles
                If t.Visibility = DevExpress.Utils.DefaultBoolean.False OrElse t.Text = "" Then Continue For
                Dim h = CInt(g.MeasureString(t.Text, t.Font, rest.Width).Height) + 2
                ' A title docked Left or Right is laid out at the top here, like a Top title.
                ' XtraCharts places such titles along the left or right edge with the text turned.
                Dim tr = If(t.Dock = ChartTitleDockStyle.Bottom, New Rectangle(rest.X, rest.Bottom - h, rest.Width, h), New Rectangle(rest.X, rest.Y, rest.Width, h))
                Using br As New SolidBrush(t.TextColor), sf As New StringFormat With {.Alignment = t.Alignment}
                    g.DrawString(t.Text, t.Font, br, tr, sf)
                End Using
                If t.Dock = ChartTitleDockStyle.Bottom Then rest.Height -= h Else rest.Y += h : rest.Height -= h
            Next
            Dim dx = TryCast(Diagram, XYDiagram)
            If dx Is Nothing OrElse rest.Width < 40 OrElse rest.Height < 40 Then Return

            ' Legend
            If Legend.Visibility <> DevExpress.Utils.DefaultBoolean.False Then
                Dim lw = 0
                For Each s In Series
                    lw = Math.Max(lw, CInt(g.MeasureString(If(s.LegendText <> "", s.LegendText, s.Name), Font).Width) + 20)
                Next
                Dim lh = Series.Count * (Font.Height + 2)
                Dim lx = If(Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Left OrElse Legend.AlignmentHorizontal = LegendAlignmentHorizontal.LeftOutside, rest.X,
                         If(Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Center, rest.X + (rest.Width - lw) \ 2, rest.Right - lw))
                Dim ly = If(Legend.AlignmentVertical = LegendAlignmentVertical.Bottom OrElse Legend.AlignmentVertical = LegendAlignmentVertical.BottomOutside, rest.Bottom - lh,
                         If(Legend.AlignmentVertical = LegendAlignmentVertical.Center, rest.Y + (rest.Height - lh) \ 2, rest.Y))
                For i = 0 To Series.Count - 1
                    Using br As New SolidBrush(Farbe(i)), tb As New SolidBrush(Legend.TextColor)
                        g.FillRectangle(br, lx, ly + i * (Font.Height + 2) + 2, 12, Font.Height - 4)
                        g.DrawString(If(Series(i).LegendText <> "", Series(i).LegendText, Series(i).Name), Font, tb, lx + 16, ly + i * (Font.Height + 2))
                    End Using
                Next
                ' Only RightOutside and BottomOutside shrink the plot area. With LeftOutside or
                ' TopOutside the legend is drawn over the diagram, where XtraCharts keeps outside
                ' legends clear of it.
                If Legend.AlignmentHorizontal = LegendAlignmentHorizontal.RightOutside Then rest.Width -= lw + 6
                If Legend.AlignmentVertical = LegendAlignmentVertical.BottomOutside Then rest.Height -= lh + 4
            End If

            ' Categories (x values) and value range
            Dim numerisch = Series.All(Function(s) s.Points.All(Function(p) p.IsNumeric))
            Dim kats As New List(Of String)
            For Each s In Series
                For Each p In s.Points
                    If Not kats.Contains(p.Argument) Then kats.Add(p.Argument)
                Next
            Next
            If numerisch Then kats = kats.OrderBy(Function(k) Double.Parse(k, Globalization.CultureInfo.InvariantCulture)).ToList()
            Dim xMin As Double = 0, xMax As Double = Math.Max(1, kats.Count - 1)
            If numerisch AndAlso kats.Count > 0 Then
                xMin = Double.Parse(kats.First, Globalization.CultureInfo.InvariantCulture)
                xMax = Double.Parse(kats.Last, Globalization.CultureInfo.InvariantCulture)
                If xMax <= xMin Then xMax = xMin + 1
            End If
            Dim gestapelt = Series.Any(Function(s) TypeOf s.View Is StackedBarSeriesView)
            Dim yMin As Double = 0, yMax As Double = 0
            For Each k In kats
                Dim summe As Double = 0
                For Each s In Series
                    For Each p In s.Points.Where(Function(q) q.Argument = k)
                        Dim v = If(p.Values Is Nothing OrElse p.Values.Length = 0, 0, p.Values(0))
                        If gestapelt Then summe += v Else yMax = Math.Max(yMax, v) : yMin = Math.Min(yMin, v)
                    Next
                Next
                If gestapelt Then yMax = Math.Max(yMax, summe)
            Next
            If yMax <= yMin Then yMax = yMin + 1
            Dim schritt = Math.Pow(10, Math.Floor(Math.Log10((yMax - yMin) / 5)))
            If (yMax - yMin) / schritt > 10 Then schritt *= 2
            yMax = Math.Ceiling(yMax / schritt) * schritt

            ' Plot area, leaving room for labels and axis titles
            Dim lf = dx.AxisY.Label.Font, xf = dx.AxisX.Label.Font
            Dim links = CInt(g.MeasureString(yMax.ToString("G6"), lf).Width) + 8 + If(dx.AxisY.Title.Visibility = DevExpress.Utils.DefaultBoolean.True, dx.AxisY.Title.Font.Height + 4, 0)
            Dim unten = xf.Height + 8 + If(dx.AxisX.Title.Visibility = DevExpress.Utils.DefaultBoolean.True, dx.AxisX.Title.Font.Height + 4, 0) + dx.SecondaryAxesX.Count * (xf.Height + 4)
            Dim pr As New Rectangle(rest.X + links, rest.Y + 4, rest.Width - links - 8, rest.Height - unten - 4)
            If pr.Width < 10 OrElse pr.Height < 10 Then Return
            If dx.DefaultPane.BackColor.A > 0 Then
                Using br As New SolidBrush(dx.DefaultPane.BackColor)
                    g.FillRectangle(br, pr)
                End Using
            End If
            Dim rot = dx.Rotated
            Dim breite = If(rot, pr.Height, pr.Width), hoehe = If(rot, pr.Width, pr.Height)
            Dim slots = If(numerisch, (xMax - xMin) + 1, Math.Max(1, kats.Count))
            Dim slot = breite / slots
            Dim PosX = Function(k As String) As Double
                           Dim i = If(numerisch, Double.Parse(k, Globalization.CultureInfo.InvariantCulture) - xMin, kats.IndexOf(k))
                           Return (i + 0.5) * slot
                       End Function
            Dim PosY = Function(v As Double) As Double
                           Return (v - yMin) / (yMax - yMin) * hoehe
                       End Function
            Dim Punkt = Function(x As Double, y As Double) As PointF
                            Return If(rot, New PointF(CSng(pr.X + y), CSng(pr.Bottom - x)), New PointF(CSng(pr.X + x), CSng(pr.Bottom - y)))
                        End Function
            Dim Rechteck = Function(x As Double, w As Double, y0 As Double, y1 As Double) As RectangleF
                               Dim a = Punkt(x, y0), b = Punkt(x + w, y1)
                               Return RectangleF.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y))
                           End Function

            ' Grid lines and value axis labels
            Using gp As New Pen(dx.AxisY.GridLines.Color), tb As New SolidBrush(dx.AxisY.Label.TextColor)
                Dim v = yMin
                Do While v <= yMax + schritt / 1000
                    Dim a = Punkt(0, PosY(v)), b = Punkt(breite, PosY(v))
                    If dx.AxisY.GridLines.Visible Then g.DrawLine(gp, a, b)
                    Dim txt = Beschriftung(dx.AxisY, v, v.ToString("G6"))
                    Dim sz = g.MeasureString(txt, lf)
                    If rot Then g.DrawString(txt, lf, tb, a.X - sz.Width / 2, pr.Bottom + 2) Else g.DrawString(txt, lf, tb, pr.X - sz.Width - 2, a.Y - sz.Height / 2)
                    v += schritt
                Loop
            End Using

            ' Argument axis labels
            Using gp As New Pen(dx.AxisX.GridLines.Color), tb As New SolidBrush(dx.AxisX.Label.TextColor)
                Dim werte As New List(Of KeyValuePair(Of Object, String))
                If numerisch Then
                    Dim abst = If(dx.AxisX.NumericScaleOptions.AutoGrid, Math.Max(1, Math.Ceiling(slots / Math.Max(1, breite / 40))), Math.Max(dx.AxisX.NumericScaleOptions.GridSpacing, 0.0001))
                    Dim x = xMin
                    Do While x <= xMax + abst / 1000
                        werte.Add(New KeyValuePair(Of Object, String)(x, x.ToString(Globalization.CultureInfo.InvariantCulture)))
                        x += abst
                    Loop
                Else
                    For Each k In kats
                        werte.Add(New KeyValuePair(Of Object, String)(k, k))
                    Next
                End If
                Dim letzteKante As Single = Single.MinValue
                For Each w In werte
                    Dim xpos = PosX(Convert.ToString(w.Key, Globalization.CultureInfo.InvariantCulture))
                    Dim a = Punkt(xpos, 0), b = Punkt(xpos, hoehe)
                    If dx.AxisX.GridLines.Visible Then g.DrawLine(gp, a, b)
                    Dim txt = Beschriftung(dx.AxisX, w.Key, w.Value)
                    If String.IsNullOrEmpty(txt) Then Continue For
                    Dim sz = g.MeasureString(txt, xf)
                    If rot Then
                        g.DrawString(txt, xf, tb, pr.X - sz.Width - 2, a.Y - sz.Height / 2)
                    ElseIf a.X - sz.Width / 2 >= letzteKante OrElse Not dx.AxisX.Label.ResolveOverlappingOptions.AllowHide Then
                        g.DrawString(txt, xf, tb, a.X - sz.Width / 2, pr.Bottom + 2)
                        letzteKante = a.X + sz.Width / 2
                    End If
                Next
                Dim zeile = pr.Bottom + xf.Height + 6
                For Each sx In dx.SecondaryAxesX
                    For Each cl In sx.CustomLabels
                        Dim pos = Convert.ToDouble(cl.AxisValue, Globalization.CultureInfo.InvariantCulture)
                        Dim xpos = If(numerisch, (pos - xMin + 0.5) * slot, (pos + 0.5) * slot)
                        Dim txt = Beschriftung(sx, cl.AxisValue, cl.Name)
                        Using sb As New SolidBrush(sx.Label.TextColor)
                            g.DrawString(txt, sx.Label.Font, sb, CSng(pr.X + xpos - g.MeasureString(txt, sx.Label.Font).Width / 2), zeile)
                        End Using
                    Next
                    zeile += xf.Height + 4
                Next
            End Using

            ' Series
            Dim balken = Series.Where(Function(s) s.IsBar AndAlso Not TypeOf s.View Is StackedBarSeriesView).ToList()
            Dim basis As New Dictionary(Of String, Double)
            For i = 0 To Series.Count - 1
                Dim s = Series(i)
                Using br As New SolidBrush(Farbe(i)), pen As New Pen(Farbe(i), 2)
                    If TypeOf s.View Is StackedBarSeriesView Then
                        For Each p In s.Points
                            Dim v = If(p.Values Is Nothing OrElse p.Values.Length = 0, 0, p.Values(0))
                            Dim b0 As Double = 0
                            basis.TryGetValue(p.Argument, b0)
                            Dim rf = Rechteck(PosX(p.Argument) - slot * 0.4, slot * 0.8, PosY(b0), PosY(b0 + v))
                            g.FillRectangle(br, rf)
                            basis(p.Argument) = b0 + v
                        Next
                    ElseIf s.IsBar Then
                        Dim n = Math.Max(1, balken.Count), j = balken.IndexOf(s)
                        Dim bw = slot * 0.8 / n
                        Dim bv = CType(s.View, BarSeriesView)
                        For Each p In s.Points
                            Dim v = If(p.Values Is Nothing OrElse p.Values.Length = 0, 0, p.Values(0))
                            Dim rf = Rechteck(PosX(p.Argument) - slot * 0.4 + j * bw, bw, PosY(0), PosY(v))
                            g.FillRectangle(br, rf)
                            If bv.Border.Visibility = DevExpress.Utils.DefaultBoolean.True Then
                                Using bp As New Pen(bv.Border.Color, bv.Border.Thickness)
                                    g.DrawRectangle(bp, rf.X, rf.Y, rf.Width, rf.Height)
                                End Using
                            End If
                        Next
                    Else
                        Dim pts = s.Points.Select(Function(p) Punkt(PosX(p.Argument), PosY(If(p.Values Is Nothing OrElse p.Values.Length = 0, 0, p.Values(0))))).ToArray()
                        If pts.Length > 1 Then
                            If TypeOf s.View Is SplineSeriesView Then g.DrawCurve(pen, pts) Else g.DrawLines(pen, pts)
                        End If
                    End If
                End Using
            Next

            ' Axes and their titles
            g.DrawLine(Pens.Gray, pr.X, pr.Bottom, pr.Right, pr.Bottom)
            g.DrawLine(Pens.Gray, pr.X, pr.Y, pr.X, pr.Bottom)
            If dx.DefaultPane.BorderVisible Then g.DrawRectangle(Pens.Gray, pr)
            If dx.AxisX.Title.Visibility = DevExpress.Utils.DefaultBoolean.True Then
                Using tb As New SolidBrush(dx.AxisX.Title.TextColor), sf As New StringFormat With {.Alignment = StringAlignment.Center}
                    g.DrawString(dx.AxisX.Title.Text, dx.AxisX.Title.Font, tb, New RectangleF(pr.X, rest.Bottom - dx.AxisX.Title.Font.Height - 2, pr.Width, dx.AxisX.Title.Font.Height + 2), sf)
                End Using
            End If
            If dx.AxisY.Title.Visibility = DevExpress.Utils.DefaultBoolean.True Then
                Dim st = g.Save()
                g.TranslateTransform(rest.X, pr.Y + pr.Height / 2.0F)
                g.RotateTransform(-90)
                Using tb As New SolidBrush(dx.AxisY.Title.TextColor), sf As New StringFormat With {.Alignment = StringAlignment.Center}
                    g.DrawString(dx.AxisY.Title.Text, dx.AxisY.Title.Font, tb, 0, 0, sf)
                End Using
                g.Restore(st)
            End If
        End Sub
    End Class
End Namespace
