' Stand-in for the Krypton tree view and its node (ComponentFactory Krypton Toolkit), written from this repository's
' callers (part 003, frmReferenzSendDataExt); not the vendor's code. A plain WinForms TreeView; LongText is shown after the node text.
Namespace ComponentFactory.Krypton.Toolkit

    Public Class KryptonTreeView
        Inherits System.Windows.Forms.TreeView
    End Class

    Public Class KryptonTreeNode
        Inherits System.Windows.Forms.TreeNode

        Private _LongText As String = ""

        Public Property LongText As String
            Get
                Return _LongText
            End Get
            Set(value As String)
                If _LongText <> "" AndAlso Text.EndsWith(" " & _LongText) Then Text = Text.Substring(0, Text.Length - _LongText.Length - 1)
                _LongText = value
                If value <> "" Then Text = Text & " " & value
            End Set
        End Property
    End Class

End Namespace
