' Orders tree nodes so that nodes tagged with clsArtNodeData in synonym status come before all
' others. Within each of the two groups, nodes are ordered by their text with String.Compare.
' Nodes with no tag or another tag type count as non-synonyms.
Imports System.Windows.Forms


Public Class clsArtTreeNodeSorter
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        ' Both arguments must be TreeNodes: TryCast gives Nothing otherwise, and the Tag access
        ' below then fails.
        Dim TreeNodeX As TreeNode = TryCast(x, TreeNode)
        Dim TreeNodeY As TreeNode = TryCast(y, TreeNode)

        Dim isSynX As Boolean = False
        Dim isSynY As Boolean = False

        If TreeNodeX.Tag IsNot Nothing Then
            If TypeOf TreeNodeX.Tag Is clsArtNodeData Then
                If CType(TreeNodeX.Tag, clsArtNodeData).ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaSynonym Then isSynX = True
            End If
        End If

        If TreeNodeY.Tag IsNot Nothing Then
            If TypeOf TreeNodeY.Tag Is clsArtNodeData Then
                If CType(TreeNodeY.Tag, clsArtNodeData).ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaSynonym Then isSynY = True
            End If
        End If


        ' For example, a synonym X against a valid Y returns -1, so X is placed first.
        If isSynX Then
            If isSynY Then
                'Namen vergleichen
                Return String.Compare(TreeNodeX.Text, TreeNodeY.Text)
            Else
                ''X ist kleiner, wenn X Synonym ist.
                Return -1
            End If
        Else
            If isSynY Then
                Return 1
            Else
                'Namen vergleichen
                Return String.Compare(TreeNodeX.Text, TreeNodeY.Text)
            End If
        End If

    End Function

End Class
