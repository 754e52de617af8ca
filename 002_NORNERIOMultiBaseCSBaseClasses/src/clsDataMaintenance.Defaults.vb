Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsDataMaintenance

    ''' <summary>A field DoWork_DefaultValues fills where NULL: it has a default value and belongs to a table of the own database (not the reference database).</summary>
    Private Function IsDefaultValueField(ByVal Table As clsTable, ByVal Field As clsField) As Boolean
        Return Not Table.IsReferenzDBTable AndAlso Field.SQLField AndAlso NZ(Field.DefaultValue, "").ToString.Trim <> ""
    End Function

End Class
