' Looks up neighbouring identifiers in tblDaten and tblGeometrie for stepping through records.
' GetGUID_Ort_Prev finds the location just before a given one. It uses either the composite key
' (Ortsbezeichnung, ID_Ort) or plain GUID_Ort order, and writes the row limit in each DBMS
' dialect. GetGUID_Group_First and GetGUID_Group_Last return the smallest and largest GUID_Group,
' optionally only for rows with ID_AddIn=0. All three query through App.NetObjects.Access with the
' application's connection, command timeout and open transaction, so they take part in whatever
' transaction the caller holds. Each returns an empty string when nothing is found and otherwise
' passes the value through FormatGUID_Std.
Option Explicit On
Option Strict Off

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.GIS
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports GMap.NET.WindowsForms
Imports System.Net.Mail
Imports Newtonsoft.Json
Imports Oracle.ManagedDataAccess.Client
Imports System.Net.Security
Imports System.Text
Imports ICSharpCode.SharpZipLib

Partial Public Class clsFunctions

  ''' <summary>
  ''' Returns the GUID of the row whose sort key is the greatest one strictly below the current
  ''' row's key. Only rows that join to tblDaten and have Flag_Deleted=0 are candidates. Example in
  ''' name order with rows (A,5), (B,3) and (B,7): for (B,7) both (A,5) and (B,3) qualify, and
  ''' descending order puts (B,3) first. For (A,5) no row qualifies and "" comes back. A blank or
  ''' whitespace-only ID_AddIn_IN_SQL means no add-in filter; otherwise it is pasted verbatim into
  ''' IN (...), so it must already be a valid SQL value list.
  ''' </summary>
  Public Function GetGUID_Ort_Prev(ByVal App As clsApplication, ByVal GUID_Ort As String, ByVal SortByOrtsbezeichnung As Boolean, Optional ByVal ID_AddIn_IN_SQL As String = "") As String
    Dim strSQL As New Text.StringBuilder
    Dim GUID_Ort_New As String
    Dim DataSet As DataSet

    ' On SQL Server Compact the caller's choice is overridden, so that DBMS always steps in GUID
    ' order and never reaches the name-ordered queries.
    Select Case App.Database.DBMS
      Case Enums.eDBMS.eSQLServerCompact
        SortByOrtsbezeichnung = False
    End Select

    ' Name order needs a tie-break: the first condition takes any row with a smaller name, and the
    ' second takes rows with the same name but a smaller ID_Ort. Without it, rows sharing a name
    ' would be skipped or repeat.
    If SortByOrtsbezeichnung Then
      Select Case App.Database.DBMS
        ' Oracle applies ROWNUM before ORDER BY within one query block, so the ordered set is
        ' wrapped in a subquery and the outer ROWNUM < 2 keeps its first row.
        Case Enums.eDBMS.eOracle
          If ID_AddIn_IN_SQL.Trim = "" Then
            strSQL.Append("SELECT GUID_Ort FROM (SELECT tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE ")
            ' The current row's name and ID are read by scalar subqueries keyed on its GUID,
            ' without the Flag_Deleted filter, so a deleted current row still anchors the step. An
            ' unknown GUID makes the subqueries NULL, every comparison fails, and the result is
            ' "".
            strSQL.Append("tblGeometrie.Flag_Deleted=0 AND (tblGeometrie.Ortsbezeichnung < (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & ") OR ")
            strSQL.Append("(tblGeometrie.Ortsbezeichnung = (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & ") AND ")
            strSQL.Append("tblGeometrie.ID_Ort < (SELECT ID_Ort FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & "))) ")
            ' The descending sort on both key parts matches the < comparisons above, so the first
            ' row is the immediate predecessor, not the very first record.
            strSQL.Append("ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC) WHERE ROWNUM < 2")
          Else
            strSQL.Append("SELECT GUID_Ort FROM (SELECT tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE ")
            strSQL.Append("tblGeometrie.Flag_Deleted=0 AND (tblGeometrie.Ortsbezeichnung < (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & ") OR ")
            strSQL.Append("(tblGeometrie.Ortsbezeichnung = (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & ") AND ")
            strSQL.Append("tblGeometrie.ID_Ort < (SELECT ID_Ort FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & "))) AND ")
            ' The add-in filter sits inside the subquery before ORDER BY, so the single kept row
            ' is chosen only among rows that pass the filter.
            strSQL.Append("ID_AddIn IN (" & ID_AddIn_IN_SQL & ") ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC) WHERE ROWNUM < 2")
          End If
        ' PostgreSQL and MySQL keep the single-query form and cap it with LIMIT 1.
        Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL
          If ID_AddIn_IN_SQL.Trim = "" Then
            strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE ")
            strSQL.Append("tblGeometrie.Flag_Deleted=0 AND (tblGeometrie.Ortsbezeichnung < (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & ") OR ")
            strSQL.Append("(tblGeometrie.Ortsbezeichnung = (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & ") AND ")
            strSQL.Append("tblGeometrie.ID_Ort < (SELECT ID_Ort FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & "))) ")
            ' LIMIT 1 follows the ORDER BY, so the limit is applied after sorting.
            strSQL.Append("ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC LIMIT 1")
          Else
            strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE ")
            strSQL.Append("tblGeometrie.Flag_Deleted=0 AND (tblGeometrie.Ortsbezeichnung < (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & ") OR ")
            strSQL.Append("(tblGeometrie.Ortsbezeichnung = (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & ") AND ")
            strSQL.Append("tblGeometrie.ID_Ort < (SELECT ID_Ort FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & "))) AND ")
            strSQL.Append("ID_AddIn IN (" & ID_AddIn_IN_SQL & ") ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC LIMIT 1")
          End If
        ' Every DBMS not named above uses TOP (1), which is applied after ORDER BY in the same
        ' statement.
        Case Else
          If ID_AddIn_IN_SQL.Trim = "" Then
            strSQL.Append("SELECT TOP (1) tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE ")
            strSQL.Append("tblGeometrie.Flag_Deleted=0 AND (tblGeometrie.Ortsbezeichnung < (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & ") OR ")
            strSQL.Append("(tblGeometrie.Ortsbezeichnung = (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & ") AND ")
            strSQL.Append("tblGeometrie.ID_Ort < (SELECT ID_Ort FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & "))) ")
            strSQL.Append("ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC")
          Else
            strSQL.Append("SELECT TOP (1) tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE ")
            strSQL.Append("tblGeometrie.Flag_Deleted=0 AND (tblGeometrie.Ortsbezeichnung < (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & ") OR ")
            strSQL.Append("(tblGeometrie.Ortsbezeichnung = (SELECT Ortsbezeichnung FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & ") AND ")
            strSQL.Append("tblGeometrie.ID_Ort < (SELECT ID_Ort FROM tblGeometrie WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & "))) AND ")
            ' The same composite conditions as the other dialects, plus the add-in restriction;
            ' only the row-limit syntax differs.
            strSQL.Append("ID_AddIn IN (" & ID_AddIn_IN_SQL & ") ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC")
          End If
      End Select
    Else
      ' The GUID branch compares GUID_Ort directly, so "previous" follows the database's own
      ' ordering of that column's type. For a native GUID type, that ordering need not match the
      ' order of the text form.
      Select Case App.Database.DBMS
        Case Enums.eDBMS.eOracle
          If ID_AddIn_IN_SQL.Trim = "" Then
            strSQL.Append("SELECT GUID_Ort FROM (SELECT tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE ")
            strSQL.Append("tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Ort < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & " ")
            ' The same subquery wrapping as in the name-ordered Oracle case, so ROWNUM is counted
            ' after sorting.
            strSQL.Append("ORDER BY tblGeometrie.GUID_Ort DESC) WHERE ROWNUM < 2")
          Else
            strSQL.Append("SELECT GUID_Ort FROM (SELECT tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE ")
            strSQL.Append("tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Ort < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & " AND ")
            strSQL.Append("ID_AddIn IN (" & ID_AddIn_IN_SQL & ") ORDER BY tblGeometrie.GUID_Ort DESC) WHERE ROWNUM < 2")
          End If
        Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL
          If ID_AddIn_IN_SQL.Trim = "" Then
            strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE ")
            strSQL.Append("tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Ort < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & " ")
            ' With only the single column to order by, no tie-break is needed because GUIDs are
            ' distinct.
            strSQL.Append("ORDER BY tblGeometrie.GUID_Ort DESC LIMIT 1")
          Else
            strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE ")
            strSQL.Append("tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Ort < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & " AND ")
            strSQL.Append("ID_AddIn IN (" & ID_AddIn_IN_SQL & ") ORDER BY tblGeometrie.GUID_Ort DESC LIMIT 1")
          End If
        ' SQL Server Compact always arrives here because its ordering flag was cleared at the top.
        Case Else
          If ID_AddIn_IN_SQL.Trim = "" Then
            strSQL.Append("SELECT TOP (1) tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE ")
            strSQL.Append("tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Ort < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & " ")
            strSQL.Append("ORDER BY tblGeometrie.GUID_Ort DESC")
          Else
            strSQL.Append("SELECT TOP (1) tblGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort WHERE ")
            strSQL.Append("tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Ort < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True) & " AND ")
            strSQL.Append("ID_AddIn IN (" & ID_AddIn_IN_SQL & ") ORDER BY tblGeometrie.GUID_Ort DESC")
          End If
      End Select
    End If

    ' The assembled statement runs on the application's connection, with its command timeout and
    ' current transaction.
    DataSet = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, strSQL.ToString, App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, True, 0)

    ' A missing DataSet and an empty first table both produce "". The empty case disposes the
    ' DataSet first, because it returns before the shared cleanup below.
    If Not (DataSet Is Nothing) Then
      If DataSet.Tables(0).Rows.Count = 0 Then
        If Not (DataSet Is Nothing) Then DataSet.Dispose()
        DataSet = Nothing
        Return ""
      Else
        ' Only the first column of the first row is read; the ORDER BY and row limit guarantee
        ' that row is the predecessor.
        GUID_Ort_New = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataSet.Tables(0).Rows(0)(0), "").ToString
      End If
    Else
      Return ""
    End If

    ' This point is reached only after a row was read, so the DataSet is released here before the
    ' value is formatted.
    If Not (DataSet Is Nothing) Then DataSet.Dispose()
    DataSet = Nothing

    ' A NULL or blank GUID_Ort in the found row yields "" instead of being passed to
    ' FormatGUID_Std.
    If GUID_Ort_New.Trim <> "" Then Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort_New)
    Return ""
  End Function

  ''' <summary>
  ''' Returns the smallest GUID_Group in tblDaten. By default only rows with ID_AddIn=0 are
  ''' considered; passing False includes add-in rows. An empty table, or no matching rows, gives "".
  ''' </summary>
  Public Function GetGUID_Group_First(ByVal App As clsApplication, Optional ByVal ExcludeAddInData As Boolean = True) As String
    Dim GUID_Ort_Group As String = ""

    ' The WHERE ID_AddIn=0 clause is the only difference between the two branches; the per-DBMS
    ' statements are otherwise the same.
    If ExcludeAddInData = True Then
      'wenn AddInOrts-Daten in SQL ausgeschlossen werden sollen
      Select Case App.Database.DBMS
        ' MySQL, SQL Server Compact, PostgreSQL and Oracle cast GUID_Group to a character type
        ' before MIN, so the minimum is taken by text comparison on those systems.
        Case Enums.eDBMS.eMySQL
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MIN(CAST(GUID_Group AS VARCHAR(36))) FROM tblDaten WHERE ID_AddIn=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Enums.eDBMS.eSQLServerCompact
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MIN(CAST(GUID_Group AS NVARCHAR(36))) FROM tblDaten WHERE ID_AddIn=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Enums.eDBMS.ePostGreSQL
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MIN(CAST(GUID_Group AS CHARACTER VARYING(36))) FROM tblDaten WHERE ID_AddIn=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Enums.eDBMS.eOracle
          ' Oracle casts to width 38, unlike the 36 used by the other casting dialects, so its
          ' text values may be longer.
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MIN(CAST(GUID_Group AS VARCHAR(38))) FROM tblDaten WHERE ID_AddIn=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Else
          ' Every other DBMS applies MIN to the column as stored, so the order comes from the
          ' native column type rather than from text.
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MIN(GUID_Group) FROM tblDaten WHERE ID_AddIn=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
      End Select
    Else
      'wenn auch noch die AddIn-Orts-Daten in SQL mit eingeschlossen werden sollen
      Select Case App.Database.DBMS
        Case Enums.eDBMS.eMySQL
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MIN(CAST(GUID_Group AS VARCHAR(36))) FROM tblDaten", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Enums.eDBMS.eSQLServerCompact
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MIN(CAST(GUID_Group AS NVARCHAR(36))) FROM tblDaten", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Enums.eDBMS.ePostGreSQL
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MIN(CAST(GUID_Group AS CHARACTER VARYING(36))) FROM tblDaten", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Enums.eDBMS.eOracle
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MIN(CAST(GUID_Group AS VARCHAR(38))) FROM tblDaten", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Else
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MIN(GUID_Group) FROM tblDaten", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
      End Select
    End If

    ' MIN over no rows yields NULL, which ends up blank here and returns "". Any non-blank value
    ' is normalised by FormatGUID_Std.
    If GUID_Ort_Group.Trim <> "" Then Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort_Group)
    Return ""
  End Function

  ''' <summary>
  ''' Mirror of GetGUID_Group_First using MAX. With the same ExcludeAddInData value and DBMS, the
  ''' two methods give the two ends of one ordering. Example: if GUID_Group values A and C exist
  ''' with ID_AddIn=0, First returns A and Last returns C.
  ''' </summary>
  Public Function GetGUID_Group_Last(ByVal App As clsApplication, Optional ByVal ExcludeAddInData As Boolean = True) As String
    Dim GUID_Ort_Group As String = ""

    If ExcludeAddInData = True Then
      'wenn AddInOrts-Daten in SQL ausgeschlossen werden sollen
      Select Case App.Database.DBMS
        ' The same per-DBMS casts as in GetGUID_Group_First keep the maximum consistent with that
        ' method's minimum.
        Case Enums.eDBMS.eMySQL
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MAX(CAST(GUID_Group AS VARCHAR(36))) FROM tblDaten WHERE ID_AddIn=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Enums.eDBMS.eSQLServerCompact
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MAX(CAST(GUID_Group AS NVARCHAR(36))) FROM tblDaten WHERE ID_AddIn=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Enums.eDBMS.ePostGreSQL
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MAX(CAST(GUID_Group AS CHARACTER VARYING(36))) FROM tblDaten WHERE ID_AddIn=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Enums.eDBMS.eOracle
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MAX(CAST(GUID_Group AS VARCHAR(38))) FROM tblDaten WHERE ID_AddIn=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Else
          ' The native-type MAX pairs with the native-type MIN in GetGUID_Group_First for the same
          ' DBMS.
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MAX(GUID_Group) FROM tblDaten WHERE ID_AddIn=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
      End Select
    Else
      ' Add-in rows are included here, so the maximum may come from a row whose ID_AddIn is
      ' non-zero.
      Select Case App.Database.DBMS
        Case Enums.eDBMS.eMySQL
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MAX(CAST(GUID_Group AS VARCHAR(36))) FROM tblDaten", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Enums.eDBMS.eSQLServerCompact
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MAX(CAST(GUID_Group AS NVARCHAR(36))) FROM tblDaten", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Enums.eDBMS.ePostGreSQL
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MAX(CAST(GUID_Group AS CHARACTER VARYING(36))) FROM tblDaten", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Enums.eDBMS.eOracle
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MAX(CAST(GUID_Group AS VARCHAR(38))) FROM tblDaten", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        Case Else
          GUID_Ort_Group = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MAX(GUID_Group) FROM tblDaten", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
      End Select
    End If

    ' The empty-table and NULL handling matches GetGUID_Group_First: a blank result gives "", and
    ' anything else is normalised by FormatGUID_Std.
    If GUID_Ort_Group.Trim <> "" Then Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort_Group)
    Return ""
  End Function

End Class
