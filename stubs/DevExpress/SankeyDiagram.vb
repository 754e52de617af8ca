' Stand-in for DevExpress XtraCharts (the Sankey diagram of 003 ctlFFHAnalysis/ctlFFHAnalysisLRT), written from this repository's callers; not the vendor's code.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.XtraCharts
    Public Enum TextOrientation
        Horizontal
        TopToBottom
        BottomToTop
    End Enum
End Namespace

Namespace DevExpress.XtraCharts.Sankey

    Public Class SankeyNode
        Public Property Tag As Object
        Public ReadOnly Property OutputLinks As New List(Of SankeyLink)
        Public ReadOnly Property InputLinks As New List(Of SankeyLink)
    End Class

    Public Class SankeyLink
        Public Property SourceNode As SankeyNode
        Public Property TargetNode As SankeyNode
        Public Property TotalWeight As Double
    End Class

    Public Interface ISankeyColorizer
        Event ColorizerChanged As EventHandler
        Function GetLinkSourceColor(link As SankeyLink) As Color
        Function GetLinkTargetColor(link As SankeyLink) As Color
        Function GetNodeColor(info As SankeyNode) As Color
    End Interface

    Public Class SankeyNodeLabel
        Public Property TextOrientation As TextOrientation = TextOrientation.Horizontal
    End Class

    ''' <summary>
    ''' Plain stand-in for the Sankey renderer: builds nodes and links from the rows of DataSource (source, target and
    ''' weight members; links of the same pair are summed), orders the nodes with NodeComparer and draws each flow as a
    ''' line "source -> target: weight" in the colorizer's colours.
    ''' </summary>
    Public Class SankeyDiagramControl
        Inherits Control

        Private _DataSource As Object
        Public Property SourceDataMember As String = ""
        Public Property TargetDataMember As String = ""
        Public Property WeightDataMember As String = ""
        Public ReadOnly Property NodeLabel As New SankeyNodeLabel
        Public Property NodeComparer As IComparer(Of SankeyNode)
        Public Property Colorizer As ISankeyColorizer
        Public ReadOnly Property Nodes As New List(Of SankeyNode)
        Public ReadOnly Property Links As New List(Of SankeyLink)

        Public Property DataSource As Object
            Get
                Return _DataSource
            End Get
            Set(value As Object)
                _DataSource = value
                Nodes.Clear() : Links.Clear()
                If TypeOf value Is IEnumerable Then
                    For Each Row In CType(value, IEnumerable)
                        Dim Props = TypeDescriptor.GetProperties(Row)
                        Dim Source = GetNode(Props(SourceDataMember).GetValue(Row))
                        Dim Target = GetNode(Props(TargetDataMember).GetValue(Row))
                        Dim Link = Links.Find(Function(l) l.SourceNode Is Source AndAlso l.TargetNode Is Target)
                        If Link Is Nothing Then
                            Link = New SankeyLink With {.SourceNode = Source, .TargetNode = Target}
                            Links.Add(Link) : Source.OutputLinks.Add(Link) : Target.InputLinks.Add(Link)
                        End If
                        Link.TotalWeight += Convert.ToDouble(Props(WeightDataMember).GetValue(Row))
                    Next
                End If
                Invalidate()
            End Set
        End Property

        Private Function GetNode(Tag As Object) As SankeyNode
            Dim Node = Nodes.Find(Function(n) Equals(n.Tag, Tag))
            If Node Is Nothing Then Node = New SankeyNode With {.Tag = Tag} : Nodes.Add(Node)
            Return Node
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim Ordered = New List(Of SankeyNode)(Nodes)
            If NodeComparer IsNot Nothing Then Ordered.Sort(NodeComparer)
            Dim y = 4
            For Each Node In Ordered
                For Each Link In Node.OutputLinks
                    ' Only the link's source colour is used, as one swatch per line. The target
                    ' and node colours, the ColorizerChanged event and NodeLabel are ignored,
                    ' unlike DevExpress, which draws nodes and links coloured from source to
                    ' target.
                    Dim c = If(Colorizer Is Nothing, ForeColor, Colorizer.GetLinkSourceColor(Link))
                    Using b As New SolidBrush(c)
                        e.Graphics.FillRectangle(b, 4, y, 12, Font.Height)
                    End Using
                    e.Graphics.DrawString(Link.SourceNode.Tag & " -> " & Link.TargetNode.Tag & ": " & Link.TotalWeight, Font, Brushes.Black, 20, y)
                    y += Font.Height + 2
                Next
            Next
        End Sub

        Public Sub ExportToImage(fileName As String, format As DevExpress.Drawing.DXImageFormat)
            Using b As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
                DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
                b.Save(fileName, format.Format)
            End Using
        End Sub
    End Class

End Namespace
