' Records one SQL token as a kind plus a start offset and a length. ToString prints these values
' as Kind(start,length).
Namespace DevEx
    Public Class SqlLexem
        Public Property Anfang As Integer
        Public Property Laenge As Integer
        Public Property Art As eSqlLexem

        ''' <summary>
        ''' Exclusive end offset: start 5 and length 3 give 8.
        ''' </summary>
        Public ReadOnly Property Ende As Integer
            Get
                Return Anfang + Laenge
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Art.ToString & "(" & Anfang.ToString & "," & Laenge.ToString & ")"
        End Function
    End Class
End Namespace
