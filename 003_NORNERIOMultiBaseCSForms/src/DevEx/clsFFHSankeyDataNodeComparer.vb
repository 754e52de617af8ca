' Orders Sankey nodes by their tag text and colors nodes and links by the first letter of that
' tag. The comparer treats "-" as "X" when sorting. The colorizer maps tags starting with A, B or
' C (in either case) to fixed colors and everything else to gray. Link ends take their color from
' the node at that end. Every member calls ToString on the tag, so a node whose Tag is Nothing
' throws NullReferenceException.
Imports DevExpress.XtraCharts.Sankey
Namespace DevEx

    Public Class clsFFHSankeyDataNodeComparer
        Implements IComparer(Of SankeyNode)
        Public Function Compare(ByVal x As SankeyNode, ByVal y As SankeyNode) As Integer Implements IComparer(Of SankeyNode).Compare
            ' Each "-" becomes "X" before the string comparison, so a dash sorts like an X: "A-1"
            ' becomes "AX1" and so sorts after "AB1".
            Return x.Tag.ToString.Replace("-", "X").CompareTo(y.Tag.ToString.Replace("-", "X"))
        End Function
    End Class

    Public Class clsSankeyFFHColorizer
        Implements ISankeyColorizer
        Public Event ColorizerChanged As EventHandler Implements ISankeyColorizer.ColorizerChanged

        ''' <summary>
        ''' The source end of a link follows the source node's tag letter; unknown letters fall back
        ''' to LightSlateGray.
        ''' </summary>
        Public Function GetLinkSourceColor(ByVal link As SankeyLink) As Color Implements ISankeyColorizer.GetLinkSourceColor
            If link.SourceNode.Tag.ToString.ToUpper().StartsWith("A") Then
                Return Color.FromArgb(2, 170, 2)
            ElseIf link.SourceNode.Tag.ToString.ToUpper().StartsWith("B") Then
                Return Color.FromArgb(160, 200, 100)
            ElseIf link.SourceNode.Tag.ToString.ToUpper().StartsWith("C") Then
                Return Color.Yellow
            End If

            Return Color.LightSlateGray
        End Function

        ''' <summary>
        ''' Same letter rule as the source end, but applied to the target node's tag.
        ''' </summary>
        Public Function GetLinkTargetColor(ByVal link As SankeyLink) As Color Implements ISankeyColorizer.GetLinkTargetColor
            If link.TargetNode.Tag.ToString.ToUpper().StartsWith("A") Then
                Return Color.FromArgb(2, 170, 2)
            ElseIf link.TargetNode.Tag.ToString.ToUpper().StartsWith("B") Then
                Return Color.FromArgb(160, 200, 100)
            ElseIf link.TargetNode.Tag.ToString.ToUpper().StartsWith("C") Then
                Return Color.Yellow
            End If

            Return Color.LightSlateGray
        End Function

        Public Function GetNodeColor(ByVal info As SankeyNode) As Color Implements ISankeyColorizer.GetNodeColor
            If info.Tag.ToString.ToUpper().StartsWith("A") Then
                Return Color.FromArgb(2, 170, 2)
            ElseIf info.Tag.ToString.ToUpper().StartsWith("B") Then
                Return Color.FromArgb(160, 200, 100)
            ElseIf info.Tag.ToString.ToUpper().StartsWith("C") Then
                Return Color.Yellow
            End If
            ' Nodes fall back to LightGray, while link ends fall back to LightSlateGray.
            Return Color.LightGray
        End Function

    End Class

End Namespace
