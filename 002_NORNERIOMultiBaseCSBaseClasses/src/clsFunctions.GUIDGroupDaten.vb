' Steps through tblDaten one position at a time, either between groups in the sort order of
' GUID_Group or between ungrouped records in the order of ID_Daten. Each method assembles an SQL
' string and runs it as a scalar query on the application's OLE DB connection inside its current
' transaction. An empty result counts as not found. When a step finds nothing, each Next method
' calls the matching Last method and each Prev method the matching First method, with the same
' filters. ExcludeAddInData, true by default, adds ID_AddIn=0 to every query it governs. The
' record methods also keep to rows whose GUID_Group is null, and they can restrict ID_Qualitaet to
' a list the caller supplies.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Text

Imports System.Text.RegularExpressions

Imports NORNERIO.MultiBaseCS.Tables.clsQualifiedTable
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Imports NORNERIO.MultiBaseCS.BaseClasses.PostGIS

Imports System.Web

Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses.Miedema

Imports Syncfusion.DocIO.DLS
Imports Syncfusion.DocToPDFConverter
Imports Syncfusion.Pdf
Imports ICSharpCode.SharpZipLib

Imports Newtonsoft.Json

Partial Public Class clsFunctions

    ''' <summary>
    ''' Returns the smallest GUID_Group above the given one, compared by the database's own ordering
    ''' of the GUID_Group column. The given value is only used as a lower bound, so it need not
    ''' exist in tblDaten. Many rows can share one GUID_Group, but each query yields a single value.
    ''' Example with groups A &lt; B &lt; C: from B the result is C; from C the query finds nothing
    ''' and the fallback below applies.
    ''' </summary>
    Public Function GetGUID_Group_Next(ByVal App As clsApplication, ByVal GUID_Group As String, Optional ByVal ExcludeAddInData As Boolean = True) As String
        ' ID_AddIn=0 restricts the step to groups from ordinary data. With False, add-in
        ' groups are included in the step and in the end-of-list fallback.
        If ExcludeAddInData Then
            ' Each branch expresses "first row in ascending order" in the syntax of one DBMS. The
            ' Case Else branch uses the MIN aggregate instead, which needs no row-limiting clause.
            ' The five branches carry the same condition, so a change to the filter has to be made
            ' in each of them.
            Select Case App.Database.DBMS
                Case eDBMS.eOracle
                    ' Oracle numbers rows with ROWNUM before an ORDER BY at the same query level
                    ' takes effect. So the sort is done in the inner query, and the outer query
                    ' keeps only its first row.
                    GetGUID_Group_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Group FROM (SELECT GUID_Group FROM tblDaten WHERE GUID_Group > " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=0 ORDER BY GUID_Group) WHERE ROWNUM < 2", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.eMySQL
                    GetGUID_Group_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Group FROM tblDaten WHERE GUID_Group > " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=0 ORDER BY GUID_Group LIMIT 1", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.eSQLServer
                    GetGUID_Group_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT TOP 1 GUID_Group FROM tblDaten WHERE GUID_Group > " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=0 ORDER BY GUID_Group", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.ePostGreSQL
                    GetGUID_Group_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT TOP (1) GUID_Group FROM tblDaten WHERE GUID_Group > " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=0 ORDER BY GUID_Group", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    ' MIN over no matching rows yields NULL rather than a GUID, so at the last
                    ' group this branch, like the limited ones, produces no next value.
                    GetGUID_Group_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MIN(GUID_Group) FROM tblDaten WHERE GUID_Group > " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
            End Select
        Else
            ' Identical to the branch above except that no ID_AddIn condition is applied; ordering
            ' or limiting changes must be made in both branches.
            Select Case App.Database.DBMS
                Case eDBMS.eOracle
                    GetGUID_Group_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Group FROM (SELECT GUID_Group FROM tblDaten WHERE GUID_Group > " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " ORDER BY GUID_Group) WHERE ROWNUM < 2", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.eMySQL
                    GetGUID_Group_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Group FROM tblDaten WHERE GUID_Group > " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " ORDER BY GUID_Group LIMIT 1", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.eSQLServer
                    GetGUID_Group_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT TOP 1 GUID_Group FROM tblDaten WHERE GUID_Group > " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " ORDER BY GUID_Group", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.ePostGreSQL
                    GetGUID_Group_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT TOP (1) GUID_Group FROM tblDaten WHERE GUID_Group > " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " ORDER BY GUID_Group", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    GetGUID_Group_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MIN(GUID_Group) FROM tblDaten WHERE GUID_Group > " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True), App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
            End Select
        End If
        ' A result that is empty or only blanks after trimming counts as no later group.
        If GetGUID_Group_Next.Trim = "" Then
            ' At the end of the list the last group is returned, so repeated calls stop there
            ' instead of wrapping to the first. The add-in setting is passed on to the fallback.
            GetGUID_Group_Next = GetGUID_Group_Last(App, ExcludeAddInData)
        End If
    End Function

    ''' <summary>
    ''' Mirror image of GetGUID_Group_Next: returns the largest GUID_Group below the given one. With
    ''' groups A &lt; B &lt; C, from B the result is A; from A nothing is found, and the first group
    ''' is looked up instead. The given value is again only a bound and need not exist in tblDaten.
    ''' </summary>
    Public Function GetGUID_Group_Prev(ByVal App As clsApplication, ByVal GUID_Group As String, Optional ByVal ExcludeAddInData As Boolean = True) As String
        'Nur GUIDs berücksichtigen, die nicht einem Combination- oder Geometrischen Duplikate- oder Punktfeld-Zusammenführen entstammen!
        If ExcludeAddInData Then
            ' Descending order with a row limit, or MAX in the Case Else branch, picks the nearest
            ' smaller GUID_Group. These branches must stay in step with the ascending ones in
            ' GetGUID_Group_Next.
            Select Case App.Database.DBMS
                Case eDBMS.eOracle
                    ' As in the Oracle branch of GetGUID_Group_Next, the inner query sorts and the
                    ' outer query takes the first row by ROWNUM, here in descending order.
                    GetGUID_Group_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Group FROM (SELECT GUID_Group FROM tblDaten WHERE GUID_Group < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=0 ORDER BY GUID_Group DESC) WHERE ROWNUM < 2", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.eMySQL
                    GetGUID_Group_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Group FROM tblDaten WHERE GUID_Group < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=0 ORDER BY GUID_Group DESC LIMIT 1", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.eSQLServer
                    GetGUID_Group_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT TOP 1 GUID_Group FROM tblDaten WHERE GUID_Group < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=0 ORDER BY GUID_Group DESC", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.ePostGreSQL
                    GetGUID_Group_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT TOP (1) GUID_Group FROM tblDaten WHERE GUID_Group < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=0 ORDER BY GUID_Group DESC", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    ' MAX over no matching rows yields NULL, so at the first group this branch
                    ' produces no earlier value.
                    GetGUID_Group_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MAX(GUID_Group) FROM tblDaten WHERE GUID_Group < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
            End Select
        Else
            Select Case App.Database.DBMS
                Case eDBMS.eOracle
                    GetGUID_Group_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Group FROM (SELECT GUID_Group FROM tblDaten WHERE GUID_Group < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " ORDER BY GUID_Group DESC) WHERE ROWNUM < 2", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.eMySQL
                    GetGUID_Group_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Group FROM tblDaten WHERE GUID_Group < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " ORDER BY GUID_Group DESC LIMIT 1", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.eSQLServer
                    GetGUID_Group_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT TOP 1 GUID_Group FROM tblDaten WHERE GUID_Group < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " ORDER BY GUID_Group DESC", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case eDBMS.ePostGreSQL
                    GetGUID_Group_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT TOP (1) GUID_Group FROM tblDaten WHERE GUID_Group < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True) & " ORDER BY GUID_Group DESC", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    GetGUID_Group_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT MAX(GUID_Group) FROM tblDaten WHERE GUID_Group < " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True), App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
            End Select
        End If
        If GetGUID_Group_Prev.Trim = "" Then
            ' Before the first group the first group is returned. The add-in setting is passed
            ' on to the fallback.
            GetGUID_Group_Prev = GetGUID_Group_First(App, ExcludeAddInData)
        End If
    End Function

    ''' <summary>
    ''' Returns the GUID_Daten of the ungrouped record with the lowest ID_Daten that passes the
    ''' optional quality and add-in filters. Record order is by ID_Daten, not by GUID_Daten.
    ''' GetGUID_Daten_Prev uses this as its fallback before the first record.
    ''' </summary>
    Public Function GetGUID_Daten_First(ByVal App As clsApplication, Optional ByVal ID_Qualitaet_In_SQL As String = "", Optional ByVal ExcludeAddInData As Boolean = True) As String
        ' The clause starts with WHERE so that each optional condition below can be appended with
        ' a leading AND.
        Dim SQL_Where As New StringBuilder

        ' Only records whose GUID_Group is null take part, so a row belonging to a group is never
        ' returned here.
        SQL_Where.Append(" WHERE (GUID_Group IS NULL)") 'Group Bedingung

        ' The list is inserted verbatim between the parentheses, so it must already be valid SQL;
        ' for example "1,3" gives ID_Qualitaet IN (1,3). An empty or blank string adds no quality
        ' condition.
        If ID_Qualitaet_In_SQL.Trim <> "" Then
            SQL_Where.Append(" AND ID_Qualitaet IN (" & ID_Qualitaet_In_SQL & ")")
        End If

        ' With false, rows with a nonzero ID_AddIn may also be the first.
        If ExcludeAddInData Then
            SQL_Where.Append(" AND ID_AddIn=0")
        End If

        ' The inner query finds the lowest matching ID_Daten and the outer query maps it back to
        ' its GUID_Daten. Example: ungrouped rows with ID_Daten 5 and 8 and a grouped row with 3
        ' give the GUID of row 5. When nothing matches, MIN is NULL, ID_Daten IN (NULL) matches no
        ' row, and no GUID is returned.
        GetGUID_Daten_First = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (SELECT MIN(ID_Daten) FROM tblDaten " & SQL_Where.ToString & ")", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
    End Function

    ''' <summary>
    ''' Counterpart of GetGUID_Daten_First that picks the highest matching ID_Daten. Both
    ''' GetGUID_Daten_Next overloads fall back to it when no later record exists.
    ''' </summary>
    Public Function GetGUID_Daten_Last(ByVal App As clsApplication, Optional ByVal ID_Qualitaet_In_SQL As String = "", Optional ByVal ExcludeAddInData As Boolean = True) As String
        Dim SQL_Where As New StringBuilder

        SQL_Where.Append(" WHERE (GUID_Group IS NULL)") 'Group Bedingung

        If ID_Qualitaet_In_SQL.Trim <> "" Then
            SQL_Where.Append(" AND ID_Qualitaet IN (" & ID_Qualitaet_In_SQL & ")")
        End If

        If ExcludeAddInData Then
            SQL_Where.Append(" AND ID_AddIn=0")
        End If

        ' With the rows from the GetGUID_Daten_First example, MAX gives 8 and the GUID of row 8 is
        ' returned. With no matching row, nothing is returned.
        GetGUID_Daten_Last = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (SELECT MAX(ID_Daten) FROM tblDaten " & SQL_Where.ToString & ")", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
    End Function

    ''' <summary>
    ''' Finds the ungrouped record with the next higher ID_Daten after the record identified by
    ''' GUID_Daten. The filters apply only to the candidate rows, not to the starting record, so
    ''' starting from a grouped or add-in record still steps forward. Example with ungrouped rows 5
    ''' (add-in), 7 and 9 and ExcludeAddInData true: from row 5 the result is row 7, and from row 7
    ''' it is row 9. From row 9 nothing is found, and the last matching record, row 9, comes back.
    ''' </summary>
    Public Function GetGUID_Daten_Next(ByVal App As clsApplication, ByVal GUID_Daten As String, Optional ByVal ID_Qualitaet_In_SQL As String = "", Optional ByVal ExcludeAddInData As Boolean = True) As String
        ' Starts with AND because it is appended after the ID_Daten comparison in the WHERE
        ' clause.
        Dim SQL_AndWhere As New StringBuilder

        SQL_AndWhere.Append(" AND (GUID_Group IS NULL)") 'Group Bedingung

        If ID_Qualitaet_In_SQL.Trim <> "" Then
            SQL_AndWhere.Append(" AND ID_Qualitaet IN (" & ID_Qualitaet_In_SQL & ")")
        End If

        If ExcludeAddInData Then
            SQL_AndWhere.Append(" AND ID_AddIn=0")
        End If

        ' The PostgreSQL branch matches ID_Daten with IN, the others with = against the subquery.
        ' MIN yields at most one value, so both forms select the same row.
        Select Case App.Database.DBMS
            Case eDBMS.ePostGreSQL
                ' The innermost subquery turns GUID_Daten into its ID_Daten and must yield at most
                ' one row for the comparison. If the GUID is not found, that subquery is NULL,
                ' ID_Daten > NULL is never true, MIN is NULL, and no GUID comes back, so the
                ' fallback applies.
                GetGUID_Daten_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" _
                                                                                                                     & "SELECT MIN(ID_Daten) FROM tblDaten WHERE ID_Daten > (SELECT ID_Daten FROM tblDaten WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, App.Database.OLEDBConnection, ",", True) & ") " & SQL_AndWhere.ToString _
                                                                                                                     & ")", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString


            Case Else
                GetGUID_Daten_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten=(" _
                                                                                                                     & "SELECT MIN(ID_Daten) FROM tblDaten WHERE ID_Daten > (SELECT ID_Daten FROM tblDaten WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, App.Database.OLEDBConnection, ",", True) & ") " & SQL_AndWhere.ToString _
                                                                                                                     & ")", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString

        End Select
        ' When no later record matches, or GUID_Daten is not in the table, the result is the
        ' last record by ID_Daten. The quality filter and add-in setting are passed on to that
        ' fallback. At the last record the caller gets that record's own GUID back; there is no
        ' wrap to the first.
        If GetGUID_Daten_Next.Trim = "" Then
            GetGUID_Daten_Next = GetGUID_Daten_Last(App, ID_Qualitaet_In_SQL, ExcludeAddInData)
        End If
    End Function

    ''' <summary>
    ''' Same step as the GUID overload, but starting from a numeric ID_Daten. This skips the lookup,
    ''' and the number need not belong to an existing record. With the rows 5 (add-in), 7 and 9 from
    ''' that example, ID_Daten 6 gives row 7.
    ''' </summary>
    Public Function GetGUID_Daten_Next(ByVal App As clsApplication, ByVal ID_Daten As Integer, Optional ByVal ID_Qualitaet_In_SQL As String = "", Optional ByVal ExcludeAddInData As Boolean = True) As String
        Dim SQL_AndWhere As New StringBuilder

        SQL_AndWhere.Append(" AND (GUID_Group IS NULL)") 'Group Bedingung

        If ID_Qualitaet_In_SQL.Trim <> "" Then
            SQL_AndWhere.Append(" AND ID_Qualitaet IN (" & ID_Qualitaet_In_SQL & ")")
        End If

        If ExcludeAddInData Then
            SQL_AndWhere.Append(" AND ID_AddIn=0")
        End If

        Select Case App.Database.DBMS
            Case eDBMS.ePostGreSQL
                ' ID_Daten is written into the SQL as decimal text; the rest of the query matches
                ' the GUID overload.
                GetGUID_Daten_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" _
                                                                                                                     & "SELECT MIN(ID_Daten) FROM tblDaten WHERE ID_Daten > " & ID_Daten & " " & SQL_AndWhere.ToString _
                                                                                                                     & ")", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString


            Case Else
                GetGUID_Daten_Next = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten=(" _
                                                                                                                     & "SELECT MIN(ID_Daten) FROM tblDaten WHERE ID_Daten > " & ID_Daten & " " & SQL_AndWhere.ToString _
                                                                                                                     & ")", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString

        End Select
        If GetGUID_Daten_Next.Trim = "" Then
            ' Same fallback as the GUID overload: the last record under the same filters.
            GetGUID_Daten_Next = GetGUID_Daten_Last(App, ID_Qualitaet_In_SQL, ExcludeAddInData)
        End If
    End Function

    ''' <summary>
    ''' Mirror of the GUID overload of GetGUID_Daten_Next: it takes the highest matching ID_Daten
    ''' below the starting record's. With ungrouped rows 5 (add-in), 7 and 9 and ExcludeAddInData
    ''' true, from row 9 the result is row 7. From row 7 nothing is found, so GetGUID_Daten_First
    ''' returns row 7 again. The filters again apply only to the candidates.
    ''' </summary>
    Public Function GetGUID_Daten_Prev(ByVal App As clsApplication, ByVal GUID_Daten As String, Optional ByVal ID_Qualitaet_In_SQL As String = "", Optional ByVal ExcludeAddInData As Boolean = True) As String
        Dim SQL_AndWhere As New StringBuilder

        SQL_AndWhere.Append(" AND (GUID_Group IS NULL)") 'Group Bedingung

        If ID_Qualitaet_In_SQL.Trim <> "" Then
            SQL_AndWhere.Append(" AND ID_Qualitaet IN (" & ID_Qualitaet_In_SQL & ")")
        End If

        If ExcludeAddInData Then
            SQL_AndWhere.Append(" AND ID_AddIn=0")
        End If

        Select Case App.Database.DBMS
            Case eDBMS.ePostGreSQL
                ' As in GetGUID_Daten_Next, an unknown GUID_Daten makes the inner comparison NULL,
                ' so the fallback to the first record applies. The PostgreSQL branch uses IN and
                ' the others use =, with the same result.
                GetGUID_Daten_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" _
                                                                                                                     & "SELECT MAX(ID_Daten) FROM tblDaten WHERE ID_Daten < (SELECT ID_Daten FROM tblDaten WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, App.Database.OLEDBConnection, ",", True) & ") " & SQL_AndWhere.ToString _
                                                                                                                     & ")", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString


            Case Else
                GetGUID_Daten_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten=(" _
                                                                                                                     & "SELECT MAX(ID_Daten) FROM tblDaten WHERE ID_Daten < (SELECT ID_Daten FROM tblDaten WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, App.Database.OLEDBConnection, ",", True) & ") " & SQL_AndWhere.ToString _
                                                                                                                     & ")", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString
        End Select
        If GetGUID_Daten_Prev.Trim = "" Then
            ' Before the first record the result is the first record by ID_Daten under the
            ' same filters.
            GetGUID_Daten_Prev = GetGUID_Daten_First(App, ID_Qualitaet_In_SQL, ExcludeAddInData)
        End If
    End Function
End Class
