' Implements IDataBaseAccess by forwarding every call to one private clsAccess instance. Each
' method passes its arguments through unchanged, and GetDataSet and Execute add fixed values for
' extra parameters the interface does not expose.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Public Class clsAKDataBaseAccess
  Implements IDataBaseAccess

  ''' <summary>
  ''' One instance per object, shared by all its calls.
  ''' </summary>
  Private ReadOnly _Acc As New clsAccess

  Public Function DBMS(Connection As Object) As eDBMS Implements IDataBaseAccess.DBMS
    Return _Acc.DBMS(Connection)
  End Function

  Public Function GetDataSet(Connection As Object, sSQL As String, Optional nCommandTimeout As Integer = 0, Optional Transaction As Object = Nothing) As DataSet Implements IDataBaseAccess.GetDataSet
    ' Appends the fixed values False, True and 0, so every caller gets the same setting for them;
    ' a timeout of 0 is passed on as is.
    Return _Acc.GetDataSet(Connection, sSQL, nCommandTimeout, False, Transaction, True, 0)
  End Function

  Public Function Execute(Connection As Object, sSQL As String, Optional nCommandTimeout As Integer = 0, Optional Transaction As Object = Nothing) As Integer Implements IDataBaseAccess.Execute
    ' Appends a fixed True for the last clsAccess parameter.
    Return _Acc.Execute(Connection, sSQL, nCommandTimeout, Transaction, True)
  End Function

  Public Function GetSchemaName(Connection As Object, Optional sTable As String = "", Optional Transaction As Object = Nothing) As String Implements IDataBaseAccess.GetSchemaName
    Return _Acc.GetSchemaName(Connection, sTable, Transaction)
  End Function

  Public Function GetSQLDataType(DataType As Type, DBMS As eDBMS, Optional SQLFieldType As String = "", Optional TextField_Length As Integer = 255, Optional TextField_UseUniCodeText As Boolean = False, Optional NumberField_Length As Integer = 18, Optional NumberField_Precision As Integer = 8, Optional Oracle_MemoAsCLOB As Boolean = True) As String Implements IDataBaseAccess.GetSQLDataType
    Return _Acc.GetSQLDataType(DataType, DBMS, SQLFieldType, TextField_Length, TextField_UseUniCodeText, NumberField_Length, NumberField_Precision, Oracle_MemoAsCLOB)
  End Function


End Class
