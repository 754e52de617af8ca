Imports System.Data.Common

''' <summary>
''' Database parameters (tblParameter), the data version (tblVersion), the MultiBaseCS marker and
''' the item locks (tblLockStatus), as clsApplication_DataBase_Parameter, clsApplication_DataBase_Version,
''' clsApplication_Database and clsLockItems call them. Values go to the database as command
''' parameters.
''' </summary>
Partial Public Class clsFunctions

    ''' <summary>The stored text of a parameter, "" when the table or the row is missing.</summary>
    Public Function GetParameter(ByVal Cnn As Object, ByVal Trans As Object, ByVal Parameter As clsEnums.eParameter) As String
        If Not ExistTableParam(Cnn, Trans, "tblParameter") Then Return ""
        Dim oValue As Object = ScalarParam(Cnn, Trans, "SELECT Wert FROM tblParameter WHERE ID_Parameter = {0}", CInt(Parameter))
        If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
        Return CStr(oValue)
    End Function

    ''' <summary>Writes a parameter: updates its row, or adds one when none exists.</summary>
    Public Function SetParameter(ByVal Cnn As Object, ByVal Trans As Object, ByVal Parameter As clsEnums.eParameter, ByVal Value As String) As Boolean
        If Not ExistTableParam(Cnn, Trans, "tblParameter") Then Return False
        If ExecuteParam(Cnn, Trans, "UPDATE tblParameter SET Wert = {0} WHERE ID_Parameter = {1}", Value, CInt(Parameter)) > 0 Then Return True
        Return ExecuteParam(Cnn, Trans, "INSERT INTO tblParameter (ID_Parameter, Parameter, Wert) VALUES ({0}, {1}, {2})", CInt(Parameter), Parameter.ToString, Value) > 0
    End Function

    ''' <summary>One column of tblVersion (Version, RefVersion, StdEPSG) as text, "" when there is none.</summary>
    Public Function GetVersion(ByVal Cnn As Object, ByVal Trans As Object, ByVal Version As clsEnums.eVersion) As String
        If Not ExistTableParam(Cnn, Trans, "tblVersion") Then Return ""
        Dim oValue As Object = ScalarParam(Cnn, Trans, "SELECT " & Version.ToString & " FROM tblVersion ORDER BY ID")
        If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
        Return CStr(oValue)
    End Function

    ''' <summary>Writes one column of tblVersion; the table holds one row (ID 1), added when missing.</summary>
    Public Function SetVersion(ByVal Cnn As Object, ByVal Trans As Object, ByVal Version As clsEnums.eVersion, ByVal Value As String) As Boolean
        If Not ExistTableParam(Cnn, Trans, "tblVersion") Then Return False
        Dim oValue As Object = Value
        ' Version and RefVersion are Integer columns, StdEPSG is text.
        If Version <> clsEnums.eVersion.StdEPSG Then oValue = CInt(Value)
        If ExecuteParam(Cnn, Trans, "UPDATE tblVersion SET " & Version.ToString & " = {0}", oValue) > 0 Then Return True
        Return ExecuteParam(Cnn, Trans, "INSERT INTO tblVersion (ID, " & Version.ToString & ") VALUES ({0}, {1})", 1, oValue) > 0
    End Function

    ''' <summary>
    ''' A MultiBaseCS database carries the marker table MultiBaseCS (created with the database, see
    ''' IsMultiBaseCSHomeDataBase); DataBasePath is not needed for the check.
    ''' </summary>
    Public Function IsMultiBaseCSDataBase(ByVal Cnn As Object, ByVal DataBasePath As String, ByVal Trans As Object) As Boolean
        Return ExistTableParam(Cnn, Trans, "MultiBaseCS")
    End Function

    ''' <summary>
    ''' Suspends the locks of one entity during a structure update: ID_Locktype is kept in
    ''' ID_Locktype_Tmp and set to 0. Enable_Lock brings them back.
    ''' </summary>
    Public Function Disable_Lock(ByVal Cnn As Object, ByVal ID_Entity As clsEnums.eLockEntity, ByVal CommandTimeout As Integer, ByVal Trans As Object, ByVal SetDateChanged As Boolean) As Boolean
        If Not ExistTableParam(Cnn, Trans, "tblLockStatus") Then Return False
        ' Date_Changed exists only in the cloud layout; there it tells the sync that the rows changed.
        Dim bDate As Boolean = SetDateChanged AndAlso ExistColumnParam(Cnn, Trans, "tblLockStatus", "Date_Changed")
        ExecuteParam(Cnn, Trans, "UPDATE tblLockStatus SET ID_Locktype_Tmp = ID_Locktype, ID_Locktype = 0" & If(bDate, ", Date_Changed = {1}", "") & " WHERE ID_Entity = {0} AND ID_Locktype > 0", CInt(ID_Entity), Now)
        Return True
    End Function

    Public Function Enable_Lock(ByVal Cnn As Object, ByVal ID_Entity As clsEnums.eLockEntity, ByVal CommandTimeout As Integer, ByVal Trans As Object, ByVal SetDateChanged As Boolean) As Boolean
        If Not ExistTableParam(Cnn, Trans, "tblLockStatus") Then Return False
        ' Date_Changed exists only in the cloud layout; there it tells the sync that the rows changed.
        Dim bDate As Boolean = SetDateChanged AndAlso ExistColumnParam(Cnn, Trans, "tblLockStatus", "Date_Changed")
        ExecuteParam(Cnn, Trans, "UPDATE tblLockStatus SET ID_Locktype = ID_Locktype_Tmp, ID_Locktype_Tmp = 0" & If(bDate, ", Date_Changed = {1}", "") & " WHERE ID_Entity = {0} AND ID_Locktype_Tmp > 0", CInt(ID_Entity), Now)
        Return True
    End Function

#Region "Parameterised commands"

    ''' <summary>Places {0}, {1}, ... in the SQL become command parameters in the provider's syntax.</summary>
    Private Function CommandParam(ByVal Cnn As Object, ByVal Trans As Object, ByVal SQL As String, ByVal Values As Object()) As IDbCommand
        Dim oCnn As IDbConnection = DirectCast(Cnn, IDbConnection)
        If oCnn.State <> ConnectionState.Open Then oCnn.Open()
        Dim sType As String = oCnn.GetType.FullName.ToLower
        Dim oCmd As IDbCommand = oCnn.CreateCommand()
        If Trans IsNot Nothing Then oCmd.Transaction = DirectCast(Trans, IDbTransaction)
        Dim sNames(Values.Length - 1) As Object
        For i As Integer = 0 To Values.Length - 1
            Dim oPar As IDbDataParameter = oCmd.CreateParameter()
            oPar.ParameterName = "p" & i
            oPar.Value = If(Values(i), DBNull.Value)
            oCmd.Parameters.Add(oPar)
            If sType.Contains("oledb") OrElse sType.Contains("odbc") Then
                sNames(i) = "?"
            ElseIf sType.Contains("oracle") Then
                sNames(i) = ":p" & i
            Else
                sNames(i) = "@p" & i
            End If
        Next
        ' OleDb and ODBC bind by position: the parameters follow the order of the places.
        If sType.Contains("oledb") OrElse sType.Contains("odbc") Then
            Dim oOrdered As New List(Of Object)
            For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(SQL, "\{(\d+)\}")
                oOrdered.Add(Values(CInt(m.Groups(1).Value)))
            Next
            oCmd.Parameters.Clear()
            For i As Integer = 0 To oOrdered.Count - 1
                Dim oPar As IDbDataParameter = oCmd.CreateParameter()
                oPar.ParameterName = "p" & i
                oPar.Value = If(oOrdered(i), DBNull.Value)
                oCmd.Parameters.Add(oPar)
            Next
        End If
        oCmd.CommandText = String.Format(SQL, sNames)
        Return oCmd
    End Function

    Private Function ScalarParam(ByVal Cnn As Object, ByVal Trans As Object, ByVal SQL As String, ByVal ParamArray Values As Object()) As Object
        Using oCmd As IDbCommand = CommandParam(Cnn, Trans, SQL, Values)
            Return oCmd.ExecuteScalar()
        End Using
    End Function

    Private Function ExecuteParam(ByVal Cnn As Object, ByVal Trans As Object, ByVal SQL As String, ByVal ParamArray Values As Object()) As Integer
        Using oCmd As IDbCommand = CommandParam(Cnn, Trans, SQL, Values)
            Return oCmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Whether a table exists, asked from the catalogue so that no failing statement breaks a transaction.</summary>
    Private Function ExistTableParam(ByVal Cnn As Object, ByVal Trans As Object, ByVal TableName As String) As Boolean
        Dim oCnn As IDbConnection = DirectCast(Cnn, IDbConnection)
        If oCnn.State <> ConnectionState.Open Then oCnn.Open()
        Dim sType As String = oCnn.GetType.FullName.ToLower
        If sType.Contains("oledb") OrElse sType.Contains("odbc") OrElse sType.Contains("sqlite") OrElse sType.Contains("sqlserverce") Then
            Dim oTables As DataTable = DirectCast(Cnn, DbConnection).GetSchema("Tables")
            For Each r As DataRow In oTables.Rows
                If String.Equals(CStr(r("TABLE_NAME")), TableName, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End If
        Dim sSQL As String
        If sType.Contains("oracle") Then
            sSQL = "SELECT COUNT(*) FROM user_tables WHERE table_name = UPPER({0})"
        Else
            sSQL = "SELECT COUNT(*) FROM information_schema.tables WHERE LOWER(table_name) = LOWER({0})"
        End If
        Return CInt(ScalarParam(Cnn, Trans, sSQL, TableName)) > 0
    End Function

    Private Function ExistColumnParam(ByVal Cnn As Object, ByVal Trans As Object, ByVal TableName As String, ByVal ColumnName As String) As Boolean
        Dim sType As String = Cnn.GetType.FullName.ToLower
        If sType.Contains("oledb") OrElse sType.Contains("odbc") OrElse sType.Contains("sqlite") OrElse sType.Contains("sqlserverce") Then
            For Each r As DataRow In DirectCast(Cnn, DbConnection).GetSchema("Columns").Rows
                If String.Equals(CStr(r("TABLE_NAME")), TableName, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(CStr(r("COLUMN_NAME")), ColumnName, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End If
        Dim sSQL As String
        If sType.Contains("oracle") Then
            sSQL = "SELECT COUNT(*) FROM user_tab_columns WHERE table_name = UPPER({0}) AND column_name = UPPER({1})"
        Else
            sSQL = "SELECT COUNT(*) FROM information_schema.columns WHERE LOWER(table_name) = LOWER({0}) AND LOWER(column_name) = LOWER({1})"
        End If
        Return CInt(ScalarParam(Cnn, Trans, sSQL, TableName, ColumnName)) > 0
    End Function

#End Region

End Class
