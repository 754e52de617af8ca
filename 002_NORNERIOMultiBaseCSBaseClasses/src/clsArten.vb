' Runs species searches against the species table and returns the result as a DataTable that is
' ready for display. GetSearchDataTable asks GetSearchDataTableQuery for a SELECT statement built
' for the current database system, runs it through Application.Database, and fills in the status
' and name columns row by row. The class keeps only the most recently returned table. It disposes
' that table on the next search, so callers should not hold on to an earlier result.
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.Text

Public Class clsArten
    Const cRegistryName As String = "BaseClasses.clsArten"

    ''' <summary>
    ''' Holds the table from the last search. It is disposed at the start of the next
    ''' GetSearchDataTable call, and stays Nothing when the query returned no data set.
    ''' </summary>
    Private _DataTable As System.Data.DataTable = Nothing
    ''' <summary>
    ''' Supplies the database connection and its DBMS kind, so it must be set before any search; the
    ''' constructor sets it.
    ''' </summary>
    Property Application As clsApplication = Nothing

    ''' <summary>
    ''' Row cap that every supported DBMS applies in its own syntax. With 1000, Access and SQL
    ''' Server get "TOP 1000", Compact gets "TOP (1000)", Oracle gets "ROWNUM &lt; 1001" and
    ''' PostgreSQL gets "LIMIT 1000".
    ''' </summary>
    Public Property MaxSearchTableRows As Integer = 1000

    Public ReadOnly Property DisplayMember() As String
        Get
            Return "Bezeichnung"
        End Get
    End Property

    ''' <summary>
    ''' Matches the ID_Art alias selected by GetSearchDataTableQuery, so bound lists can use the
    ''' species ID as the value.
    ''' </summary>
    Public ReadOnly Property ValueMember() As String
        Get
            Return "ID_Art"
        End Get
    End Property

    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub

    Public Function GetSearchDataTable(ByVal SearchText As String, WhereClause As String, ID_Kategorie As clsEnums.eKategorie) As System.Data.DataTable
        If _DataTable IsNot Nothing Then _DataTable.Dispose()
        _DataTable = Nothing
        Dim SQLString As String = GetSearchDataTableQuery(SearchText, WhereClause, ID_Kategorie)
        Dim Data As System.Data.DataSet

        ' If the database layer returns Nothing, the method returns Nothing and _DataTable stays
        ' Nothing.
        Data = Application.Database.GetDataset(SQLString)
        If Data Is Nothing Then Return Nothing
        ' Only the first table of the data set is used.
        _DataTable = Data.Tables(0)
        For Each rRow As Object In _DataTable.Rows
            ' The query selects '' as a placeholder for TaxaStatus, and this line fills it here. A
            ' null ID_TaxaStatus is treated as 0 before it is converted to the enum's description.
            rRow("TaxaStatus") = clsEnums.GetEnumDescription(CType(NZ(rRow("ID_TaxaStatus"), 0), clsEnums.eTaxaStatus))
            ' An empty or whitespace Art_Subgenus is replaced by the trimmed scientific name, so
            ' that column is never blank when a scientific name exists.
            If (NZ(rRow("Art_Subgenus"), "")).ToString.Trim = "" Then rRow("Art_Subgenus") = (NZ(rRow("Art_Wissenschaftlich"), "")).ToString.Trim
            Select Case NZ(rRow("ID_TaxaStatus"), 0)
                ' Status 2 rows keep the values from the self-join, which for this status points
                ' at the row's ID_Parent. They therefore show the parent's scientific name and
                ' author.
                Case 2
                Case 1
                    ' Status 1 rows have their valid name and author cleared to empty strings.
                    rRow("Art_Wissenschaftlich_Valid") = ""
                    rRow("Autor_Valid") = ""
                Case Else
                    ' Every other status shows the row's own scientific name and author as the
                    ' valid ones.
                    rRow("Art_Wissenschaftlich_Valid") = rRow("Art_Wissenschaftlich")
                    rRow("Autor_Valid") = rRow("Autor")
            End Select
        Next
        Return _DataTable
    End Function

    Private Function GetSearchDataTableQuery(ByVal SearchText As String, WhereClause As String, ID_Kategorie As clsEnums.eKategorie) As String
        Dim SQLString As New StringBuilder
        SQLString.Append("SELECT ")
        ' Access and SQL Server take a bare TOP n, while Compact needs the number in parentheses.
        ' Oracle and PostgreSQL get no prefix; their limit is appended after the WHERE clause.
        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServer
                SQLString.Append("TOP " & MaxSearchTableRows & " ")
            Case Enums.eDBMS.eSQLServerCompact
                SQLString.Append("TOP (" & MaxSearchTableRows & ") ")
        End Select

        SQLString.Append("tblArten.ID_Art AS ID_Art, tblArten.ID_Kategorie AS ID_Kategorie, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Subgenus AS Art_Subgenus, ")
        SQLString.Append("tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor, tblArten.wwSysCode AS wwSysCode, tblArten.SysCode AS SysCode, ")
        SQLString.Append("tblArten.BfN_Code AS BfNCode, tblArten.Code_EU AS Code_EU, tblArten.Euring AS Euring, tblArten.SystemCode AS SystemCode, ")
        SQLString.Append("tblArten.Art_User AS Art_User, tblArtenMemos.Synonyme AS Andere_Schreibweisen, tblArten.Art_Kuerzel AS Art_Kuerzel, ")
        SQLString.Append("tblArten.ID_TaxaStatus AS ID_TaxaStatus, '' AS TaxaStatus, tblArtenTyp.Artentyp AS Artentyp, tblArtenSecundum.Secundum AS Secundum, ")
        SQLString.Append("tblArtengruppen.Gruppe AS Gruppe, tblArtengruppen.Gruppe_wiss AS Gruppe_wiss, ")
        SQLString.Append("tblArtenParent.Art_Wissenschaftlich AS Art_Wissenschaftlich_Valid, tblArtenParent.Autor AS Autor_Valid, ")
        SQLString.Append("tblBatBaseKuerzel.Wert_String AS Art_Kuerzel_BatBase ")
        SQLString.Append("FROM tblArten ")

        ' Self-join whose key depends on the status. When ID_TaxaStatus is 2 it joins on
        ' ID_Parent, otherwise on the row's own ID_Art. The result supplies
        ' Art_Wissenschaftlich_Valid and Autor_Valid.
        SQLString.Append("LEFT OUTER JOIN tblArten tblArtenParent ON CASE WHEN tblArten.ID_TaxaStatus=2 THEN tblArten.ID_Parent ELSE tblArten.ID_Art END = tblArtenParent.ID_Art ")
        SQLString.Append("LEFT OUTER JOIN tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art ")
        SQLString.Append("LEFT OUTER JOIN tblArtengruppen ON tblArten.ID_Gruppe = tblArtengruppen.ID_Gruppe ")
        SQLString.Append("LEFT OUTER JOIN tblArtenTyp ON tblArten.ID_ArtenTyp = tblArtenTyp.ID_ArtenTyp ")
        SQLString.Append("LEFT OUTER JOIN tblArtenSecundum ON tblArten.ID_Secundum = tblArtenSecundum.ID_Secundum ")
        ' Joins tblArtenDetails under the alias tblBatBaseKuerzel, limited to rows with
        ' ID_Referenz 64. Its Wert_String becomes Art_Kuerzel_BatBase and is also searched.
        SQLString.Append("LEFT OUTER JOIN tblArtenDetails tblBatBaseKuerzel ON tblArten.ID_Art = tblBatBaseKuerzel.ID_Art AND tblBatBaseKuerzel.ID_Referenz = 64 ")

        SQLString.Append("WHERE ")
        ' The category enum is concatenated as its integer value.
        SQLString.Append("tblArten.ID_Kategorie=" & ID_Kategorie & " ")
        ' Excludes any species whose ID appears as ID_Art_Old in tblDeletedArten with
        ' Flag_Deleted=0.
        SQLString.Append("AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0) ")

        ' The caller's extra condition is inserted verbatim inside parentheses. It must not be
        ' Nothing, because it is trimmed unconditionally; the same applies to SearchText.
        If WhereClause.Trim <> "" Then SQLString.Append("AND (" & WhereClause.Trim & ") ")
        If SearchText.Trim <> "" Then
            SQLString.Append("AND (")
            ' Numeric input is matched exactly against the species ID instead of being searched as
            ' text. For example, "123" gives "tblArten.ID_Art=123".
            If IsNumber(SearchText) Then
                SQLString.Append("tblArten.ID_Art=" & SearchText)
            Else
                ' Doubles single quotes so that text like "d'Orb" stays inside the quoted LIKE
                ' literal as "d''Orb".
                SearchText = SearchText.Replace("'", "''")
                Select Case Application.Database.DBMS
                    ' On Oracle and PostgreSQL both the column and the pattern are upper-cased,
                    ' which makes the substring match ignore case.
                    Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                        SQLString.Append("UPPER(tblArten.Art_Deutsch) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.Art_Subgenus) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.Autor) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.Art_User) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.Art_Wissenschaftlich) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.Art_BirdBase) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.Art_Kuerzel_BirdBase) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.Art_Kuerzel) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.SysCode) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.wwSysCode) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.BfN_Code) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.Code_EU) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.Euring) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArten.SystemCode) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArtenSecundum.Secundum) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArtenMemos.Synonyme) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArtengruppen.Gruppe) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblArtengruppen.Gruppe_wiss) LIKE UPPER('%" & SearchText & "%') OR ")
                        SQLString.Append("UPPER(tblBatBaseKuerzel.Wert_String) LIKE UPPER('%" & SearchText & "%')")
                    ' All other systems use plain LIKE with %text% on the same nineteen columns,
                    ' relying on each database's default comparison.
                    Case Else
                        SQLString.Append("tblArten.Art_Deutsch LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.Art_Subgenus LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.Autor LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.Art_User LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.Art_Wissenschaftlich LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.Art_BirdBase LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.Art_Kuerzel_BirdBase LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.Art_Kuerzel LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.SysCode LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.wwSysCode LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.BfN_Code LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.Code_EU LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.Euring LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArten.SystemCode LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArtenSecundum.Secundum LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArtenMemos.Synonyme LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArtengruppen.Gruppe LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblArtengruppen.Gruppe_wiss LIKE '%" & SearchText & "%' OR ")
                        SQLString.Append("tblBatBaseKuerzel.Wert_String LIKE '%" & SearchText & "%'")
                End Select
            End If
            SQLString.Append(")")
        End If
        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eOracle
                ' Oracle's row limit is added as an extra condition after the search terms; ROWNUM
                ' < n+1 allows at most n rows.
                SQLString.Append("AND ROWNUM < " & (MaxSearchTableRows + 1))
            Case Enums.eDBMS.ePostGreSQL
                ' PostgreSQL's LIMIT is appended as the last clause of the statement.
                SQLString.Append("LIMIT " & MaxSearchTableRows)
        End Select

        Return SQLString.ToString
    End Function


End Class
