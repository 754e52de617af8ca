''' <summary>
''' Collects filter conditions as strings and joins them into one condition text when QueryText is
''' read, using AND or OR as UseANDStatement selects. In each condition, every * is replaced by %,
''' the SQL LIKE wildcard.
''' </summary>
Public Class clsQueryBuilder
    Private _Querys As New List(Of String)

    Public Property UseANDStatement As Boolean = True

    Public ReadOnly Property CountQuerys As Integer
        Get
            Return Me._Querys.Count
        End Get
    End Property

    Public ReadOnly Property QueryText As String
        Get
            Dim SB As New System.Text.StringBuilder

            For Each Herd In _Querys
                ' Separators go only between conditions, so an empty list gives an empty string.
                If SB.Length > 0 Then
                    If UseANDStatement Then
                        SB.Append(" AND ")
                    Else
                        SB.Append(" OR ")
                    End If
                End If

                SB.Append(Herd.Replace("*", "%"))
            Next

            Return SB.ToString
        End Get
    End Property

    Public Sub AddQuery(QueryText As String)
        _Querys.Add(QueryText)

    End Sub

    Public Sub ClearQuerys()
        _Querys.Clear()
    End Sub


End Class
