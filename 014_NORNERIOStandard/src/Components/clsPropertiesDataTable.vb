' Builds a two-column string DataTable of caption and value pairs for display, filled row by row
' through AddItem and exposed read-only.
Namespace Components

    Public Class clsPropertiesDataTable

        Private _DataTable As DataTable

        Public ReadOnly Property DataTable() As DataTable
            Get
                Return _DataTable
            End Get
        End Property

        Public Sub New()

            Try

                _DataTable = New DataTable
                With _DataTable
                    .Columns.Add("Eigenschaft", System.Type.GetType("System.String"))
                    .Columns.Add("Wert", System.Type.GetType("System.String"))
                End With

            Catch ex As Exception

            End Try


        End Sub

        ''' <summary>
        ''' Both texts are trimmed before storing. Any exception, for example from a Nothing
        ''' argument or a table already released by Dispose, is swallowed and no row is added.
        ''' </summary>
        Public Sub AddItem(ByVal Caption As String, ByVal Value As String)

            Try
                Dim row As DataRow = _DataTable.NewRow

                With row
                    .Item("Eigenschaft") = Caption.Trim
                    .Item("Wert") = Value.Trim
                End With

                _DataTable.Rows.Add(row)

            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' After this the DataTable property returns Nothing, and later AddItem calls add nothing.
        ''' </summary>
        Public Sub Dispose()
            _DataTable.Dispose()
            _DataTable = Nothing
        End Sub
    End Class

End Namespace
