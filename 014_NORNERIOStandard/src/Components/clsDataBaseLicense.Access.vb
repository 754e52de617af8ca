' Each of these private members hands its arguments, defaults included, unchanged to the matching
' member of Access and returns that member's result as is, so the table checks inherit Access's
' behaviour for connections, transactions and temporary tables.
Namespace Components

    Partial Public Class clsDataBaseLicense

        ' The table checks in clsDataBaseLicense.3 call the database functions without a prefix;
        ' they go to this class's own clsAccess instance.
        Private Function ExistTable(ByVal Connection As Object, ByVal sTableName As String, Optional ByVal Transaction As Object = Nothing, Optional ByVal IsTempTable As Boolean = False) As Boolean
            Return Access.ExistTable(Connection, sTableName, Transaction, IsTempTable)
        End Function

        Private Function ExistField(ByVal Connection As Object, ByVal sTableName As String, ByVal sFieldName As String, Optional ByVal Transaction As Object = Nothing) As Boolean
            Return Access.ExistField(Connection, sTableName, sFieldName, Transaction)
        End Function

        ''' <summary>
        ''' IsInsertUpdateLock defaults to True here as well, so a caller that leaves it out gets
        ''' the same lock setting as a direct call would; the Integer returned is whatever
        ''' Access.Execute reports.
        ''' </summary>
        Private Function Execute(ByVal Connection As Object, ByVal sSQL As String, Optional ByVal nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing, Optional ByVal IsInsertUpdateLock As Boolean = True) As Integer
            Return Access.Execute(Connection, sSQL, nCommandTimeout, Transaction, IsInsertUpdateLock)
        End Function

    End Class

End Namespace
