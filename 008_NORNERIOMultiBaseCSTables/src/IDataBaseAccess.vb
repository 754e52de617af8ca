Namespace NORNERIO.MultiBaseCS.Tables

    ''' <summary>
    ''' 1. INTERFACE TO GET ACCESS TO DATABASE 
    ''' </summary>

    Public Interface IDataBaseAccess

        ''' <summary>
        ''' 1.1 Return Database Server (MS_ACCESS, MS_SQL_SERVER, ORACLE_SERVER, POSTGRESQL_SERVER, MARIA_DB_SERVER, NONE)
        ''' </summary>

        Function DBMS(ByVal Connection As Object) As NORNERIO.Standard.BaseClasses.Enums.eDBMS

        ''' <summary>
        ''' 1.2 Return a DataSet object with the passed Select Query
        ''' </summary>
        ''' <param name="nCommandTimeout">Default=0 (infinite)</param>

        Function GetDataSet(ByVal Connection As Object,
                            ByVal sSQL As String,
                            Optional ByVal nCommandTimeout As Integer = 0,
                            Optional ByVal Transaction As Object = Nothing) As DataSet

        ''' <summary>
        ''' 1.3 Execute a SQL statement and returns the number of affected rows
        ''' </summary>
        ''' <param name="nCommandTimeout">Default=0 (infinite)</param>

        Function Execute(ByVal Connection As Object,
                         ByVal sSQL As String,
                         Optional ByVal nCommandTimeout As Integer = 0,
                         Optional ByVal Transaction As Object = Nothing) As Integer

        ''' <summary>
        ''' 1.4 Get Schema Name from Connection (UserId=..)
        ''' </summary>
        ''' <param name="sTable">optional: If provided the search will be for a table´schema</param>

        Function GetSchemaName(ByVal Connection As Object,
                               Optional ByVal sTable As String = "",
                               Optional ByVal Transaction As Object = Nothing) As String


        ''' <summary>
        ''' 1.5 Get SQL DataType from DataBase
        ''' </summary>
        ''' <param name="DataType">Field DataType</param>
        ''' <param name="DBMS">eDBMS</param>
        ''' <param name="TextField_Length">Field Length</param>
        ''' <param name="TextField_UseUniCodeText">True=NVARCHAR, False=CHAR/VARCHAR</param>

        Function GetSQLDataType(ByVal DataType As System.Type,
                                ByVal DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS,
                                Optional ByVal SQLFieldType As String = "",
                                Optional ByVal TextField_Length As Integer = 255,
                                Optional ByVal TextField_UseUniCodeText As Boolean = False,
                                Optional ByVal NumberField_Length As Integer = 18,
                                Optional ByVal NumberField_Precision As Integer = 8,
                                Optional ByVal Oracle_MemoAsCLOB As Boolean = True) As String


    End Interface


End Namespace
