' Draws a text block's foreground segment by segment in one fixed font, returning False on missing
' input or any out-of-range segment.
Imports System.Drawing
Imports DevExpress.XtraEditors.TextEdit

Namespace DevEx
Public Class SqlLexemMaler
    Inherits TextEditBlockPainter

    Private ReadOnly _Schrift As Font

    Public Sub New(Schrift As Font)
        _Schrift = Schrift
    End Sub

    Public Overrides Function DrawForeground(Block As Block) As Boolean
        If _Schrift Is Nothing OrElse Block Is Nothing OrElse Block.Text Is Nothing Then
            Return False
        End If

        If Block.Segments Is Nothing OrElse Block.Segments.Length = 0 Then
            Return False
        End If

        For Each Segment In Block.Segments
            ' Segment positions are absolute; e.g. a segment at 15 in a block starting at 10 reads
            ' from Text index 5.
            Dim StartIndex As Integer = Segment.StartIndex - Block.StartIndex

            If StartIndex < 0 OrElse Segment.Length <= 0 Then
                Return False
            End If

            ' Keeps Substring from throwing when a segment runs past the end of the text.
            If StartIndex + Segment.Length > Block.Text.Length Then
                Return False
            End If

            MyBase.DrawString(Block.Text.Substring(StartIndex, Segment.Length), _Schrift, Segment.TextBounds, Block.ForeColor)
        Next
        Return True
    End Function
End Class
End Namespace
