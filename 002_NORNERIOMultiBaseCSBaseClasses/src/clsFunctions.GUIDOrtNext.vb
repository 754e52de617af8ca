Option Explicit On
Option Strict Off

Imports NORNERIO.Standard.BaseClasses

' Part 009: the step to the next location of the add-on modules page, declared nowhere; written as the
' counterpart of GetGUID_Ort_Prev (same ranking, ascending), with the location as a parameter; and the survey
' the page opens at a location chosen while no survey is open.
Partial Public Class clsFunctions

  ''' <summary>Returns the GUID of the location just after GUID_Ort, or "" when there is none.</summary>
  Public Function GetGUID_Ort_Next(ByVal App As clsApplication, ByVal GUID_Ort As String, ByVal SortByOrtsbezeichnung As Boolean, Optional ByVal ID_AddIn_IN_SQL As String = "") As String
    If GUID_Ort.Trim = "" Then Return ""
    Dim Oracle As Boolean = App.Database.DBMS = Enums.eDBMS.eOracle
    Dim P As String = If(Oracle, ":g", "@g")
    If App.Database.DBMS = Enums.eDBMS.eSQLServerCompact Then SortByOrtsbezeichnung = False
    Dim Where As String
    Dim Order As String
    If SortByOrtsbezeichnung Then
      Where = "(tblGeometrie.Ortsbezeichnung > (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & P & "1) OR (tblGeometrie.Ortsbezeichnung = (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & P & "2) AND tblGeometrie.ID_Ort > (SELECT ID_Ort FROM tblGeometrie WHERE GUID_Ort=" & P & "3)))"
      Order = "tblGeometrie.Ortsbezeichnung,tblGeometrie.ID_Ort"
    Else
      Where = "tblGeometrie.GUID_Ort > " & P & "1"
      Order = "tblGeometrie.GUID_Ort"
    End If
    Dim SQL As String = "tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE tblGeometrie.Flag_Deleted=0 AND " & Where &
      If(ID_AddIn_IN_SQL.Trim = "", "", " AND ID_AddIn IN (" & ID_AddIn_IN_SQL & ")") & " ORDER BY " & Order
    Select Case App.Database.DBMS
      Case Enums.eDBMS.eOracle : SQL = "SELECT GUID_Ort FROM (SELECT " & SQL & ") WHERE ROWNUM < 2"
      Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL : SQL = "SELECT " & SQL & " LIMIT 1"
      Case Else : SQL = "SELECT TOP (1) " & SQL
    End Select

    Using Cmd As System.Data.Common.DbCommand = CType(App.Database.OLEDBConnection, System.Data.Common.DbConnection).CreateCommand()
      Cmd.CommandText = SQL
      Cmd.Transaction = App.Database.OLEDBTransaction
      For i As Integer = 1 To If(SortByOrtsbezeichnung, 3, 1)
        Dim Par As System.Data.Common.DbParameter = Cmd.CreateParameter()
        Par.ParameterName = P & i
        Par.Value = New Guid(GUID_Ort)
        Cmd.Parameters.Add(Par)
      Next
      Dim Result As Object = Cmd.ExecuteScalar()
      If Result Is Nothing OrElse IsDBNull(Result) Then Return ""
      Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Result.ToString)
    End Using
  End Function

  ''' <summary>Returns the GUID of the first survey (lowest ID_Aufnahme) of the add-ins at GUID_Ort, or "" when there is none.</summary>
  Public Function GetGUID_Aufnahme_Ort(ByVal App As clsApplication, ByVal GUID_Ort As String, ByVal ID_AddIn_IN_SQL As String) As String
    Dim P As String = If(App.Database.DBMS = Enums.eDBMS.eOracle, ":g", "@g")
    Using Cmd As System.Data.Common.DbCommand = CType(App.Database.OLEDBConnection, System.Data.Common.DbConnection).CreateCommand()
      Cmd.CommandText = "SELECT GUID_Aufnahme FROM tblAufnahme WHERE GUID_Ort=" & P & " AND ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ") ORDER BY ID_Aufnahme"
      Cmd.Transaction = App.Database.OLEDBTransaction
      Dim Par As System.Data.Common.DbParameter = Cmd.CreateParameter()
      Par.ParameterName = P
      Par.Value = New Guid(GUID_Ort)
      Cmd.Parameters.Add(Par)
      Dim Result As Object = Cmd.ExecuteScalar()
      If Result Is Nothing OrElse IsDBNull(Result) Then Return ""
      Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Result.ToString)
    End Using
  End Function

End Class
