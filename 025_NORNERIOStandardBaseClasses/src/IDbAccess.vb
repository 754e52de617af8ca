' Declares what a database access class must offer: switching a table's indexes on and off, and
' writing a long text or a byte array into one column of the rows picked by FilterExpression.
' Connection and Transaction are typed Object, so each implementation casts them to its own
' provider's types. nCommandTimeout defaults to 0 and Transaction to Nothing in every member.
Namespace Interfaces

    ''' <summary>
    ''' Database jobs beyond plain queries that a database access class offers (index switching
    ''' around bulk transfers, CLOB and binary column updates).
    ''' </summary>
    Public Interface IDbAccess

        Function EnableIndexes(ByVal Connection As Object, ByVal TableName As String, Optional nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing) As Boolean

        Function DisableIndexes(ByVal Connection As Object, ByVal TableName As String, Optional nCommandTimeout As Integer = 0, Optional ByVal CloseConnection As Boolean = False, Optional ByVal Transaction As Object = Nothing) As Boolean

        Sub UpdateTableCLOBItem(ByVal Connection As Object, ByVal TableName As String, ByVal CLOBColumn As String, ByVal Value As String,
                                Optional ByVal FilterExpression As String = "", Optional nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing, Optional ByVal UpdateZusatz As String = "")

        ''' <summary>
        ''' Unlike the CLOB update, this one returns an Integer, and it adds IsInsertUpdateLock,
        ''' which defaults to True.
        ''' </summary>
        Function UpdateTableBinaryItem(ByVal Connection As Object, ByVal TableName As String, ByVal BinaryColumn As String, ByVal BinaryValue As Byte(),
                                       Optional ByVal FilterExpression As String = "", Optional nCommandTimeout As Integer = 0, Optional ByVal Transaction As Object = Nothing,
                                       Optional ByVal UpdateZusatz As String = "", Optional ByVal IsInsertUpdateLock As Boolean = True) As Integer

    End Interface

End Namespace
