' Looks up record GUIDs. One method returns all data GUIDs of a group from both tblDaten and
' tblTrash. Another returns the lowest data GUID of a group. The rest give the first, last,
' previous and next GUID_Aufnahme among tblAufnahme rows whose ID_Aufnahmetyp is in a
' caller-supplied list. Each method builds SQL text by concatenation, picks a dialect by
' App.Database.DBMS and runs it through App.NetObjects.Access on the application's OLEDB
' connection and transaction. A NULL result becomes an empty string through NZ, and non-empty
' GUIDs are normalized with FormatGUID_Std. Prev and Next fall back to First and Last when nothing
' lies beyond the given GUID.
Imports System.Collections.Generic

Imports System.Data
Imports System.Data.Common



Imports System.Windows.Forms


Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Funktionen

Imports NORNERIO.MultiBaseCS.Tables

Imports NORNERIO.Standard.RessourcenFiles

Imports Npgsql


Imports DevExpress.Utils.Menu
Imports DevExpress.Utils




Partial Public Class clsFunctions


    ''' <summary>
    ''' Collects every GUID_Daten of one group, whether the row is in tblDaten or tblTrash, as a
    ''' list of normalized GUID strings; an unknown group yields an empty list, not Nothing.
    ''' </summary>
    Public Function GetGUID_Daten_From_GUID_Group(ByVal App As clsApplication, ByVal GUID_Group As String) As List(Of String)


        Dim lstGUID_Daten As New List(Of String)

        Dim GUID_Daten As String
        Dim strSQL As String


        Dim DS As System.Data.DataSet

        ' Formatted once as a SQL literal for the current connection and reused in both halves of
        ' the UNION, so both SELECTs compare against the identical value.
        Dim strGUID_Group As String


        '---------------------------------------------------------------
        strGUID_Group = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True)
        '---------------------------------------------------------------


        strSQL = ""
        strSQL = strSQL & "SELECT GUID_Daten FROM tblDaten WHERE GUID_Group=" & strGUID_Group
        ' UNION rather than UNION ALL removes a GUID found in both tables, so each GUID appears at
        ' most once in the result.
        strSQL = strSQL & " UNION "
        strSQL = strSQL & "SELECT GUID_Daten FROM tblTrash WHERE GUID_Group=" & strGUID_Group

        ' The query runs on the shared OLEDB connection and is passed the application's current
        ' transaction and command timeout, like every other lookup here.
        DS = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, True, 0)



        ' Only the first table of the DataSet is read, which is the single result set of the UNION
        ' query.
        For Each dr As DataRow In DS.Tables(0).Rows

            ' NZ turns a DBNull value into an empty string, so the Trim test below can skip both
            ' NULL and blank GUIDs without a separate null check.
            GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("GUID_Daten"), "").ToString()

            If GUID_Daten.Trim() = "" Then
                'Nix...
            Else
                ' FormatGUID_Std brings every GUID into one standard text form, so callers get the
                ' same format whichever DBMS delivered the value.
                lstGUID_Daten.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
            End If

        Next dr

        ' The DataSet is released once its rows have been copied into the list, because the list
        ' holds only strings and needs nothing from it.
        DS?.Dispose()
        DS = Nothing

        ' The list order is the order of the returned rows, and the UNION query has no ORDER BY
        ' that fixes it.
        Return lstGUID_Daten
    End Function

    ''' <summary>
    ''' Returns the lowest GUID_Daten of a group from tblDaten only, ignoring tblTrash, or an empty
    ''' string when the group has no rows there.
    ''' </summary>
    Public Function GetFirstGUID_Daten_From_GUID_Group(ByVal App As clsApplication, ByVal GUID_Group As String) As String


        Dim GUID_Daten As String
        Dim strSQL As String


        ' Each dialect casts the GUID column to text before MIN, so "lowest" means lowest in
        ' character order; the branches differ only in the name and width of the text type.
        Select Case App.Database.DBMS

            ' SQL Server: casting to VARCHAR(36) makes MIN compare the hyphenated text form
            ' instead of the native uniqueidentifier ordering.
            Case Enums.eDBMS.eSQLServer
                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT MIN(CAST(GUID_Daten AS VARCHAR(36))) FROM tblDaten "
                strSQL = strSQL & "WHERE GUID_Group=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True)
                '-----------------------------------------------------------
                GUID_Daten = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()

            ' SQL Server Compact gets the same query with NVARCHAR as the target type.
            Case Enums.eDBMS.eSQLServerCompact
                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT MIN(CAST(GUID_Daten AS NVARCHAR(36))) FROM tblDaten "
                strSQL = strSQL & "WHERE GUID_Group=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True)
                '-----------------------------------------------------------
                GUID_Daten = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()


            ' PostgreSQL uses the standard name CHARACTER VARYING for the text cast.
            Case Enums.eDBMS.ePostGreSQL

                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT MIN(CAST(GUID_Daten AS CHARACTER VARYING(36))) FROM tblDaten "
                strSQL = strSQL & "WHERE GUID_Group=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True)
                '-----------------------------------------------------------
                GUID_Daten = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()

            ' MySQL casts to a 38-character VARCHAR instead of 36.
            Case Enums.eDBMS.eMySQL
                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT MIN(CAST(GUID_Daten AS VARCHAR(38))) FROM tblDaten "
                strSQL = strSQL & "WHERE GUID_Group=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True)
                '-----------------------------------------------------------
                GUID_Daten = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()

            ' Any other DBMS applies MIN to the column uncast, so the result follows that
            ' database's native comparison of the stored value.
            Case Else

                strSQL = ""
                strSQL = strSQL & "SELECT MIN(GUID_Daten) FROM tblDaten "
                strSQL = strSQL & "WHERE GUID_Group=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Group, App.Database.OLEDBConnection, ",", True)

                GUID_Daten = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()


        End Select



        ' MIN over zero matching rows returns NULL, which NZ has already turned into an empty
        ' string, so an empty group returns "" rather than a formatted GUID.
        If GUID_Daten.Trim() <> "" Then
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)
        Else
            Return ""
        End If


    End Function

    ''' <summary>
    ''' ID_AddIn_IN_SQL is pasted verbatim between the parentheses of IN, so the caller must pass a
    ''' ready, non-empty comma-separated list of SQL values such as "3,7"; an empty string would
    ''' produce "IN ()", which is not valid SQL.
    ''' </summary>
    Public Function GetGUID_Aufnahme_First(ByVal App As clsApplication, ByVal ID_AddIn_IN_SQL As String) As String


        Dim GUID_Aufnahme As String
        Dim strSQL As String


        ' The dialect branches match those of GetFirstGUID_Daten_From_GUID_Group: a text cast per
        ' DBMS, so MIN picks the textually smallest GUID_Aufnahme of the listed types.
        Select Case App.Database.DBMS

            Case Enums.eDBMS.eSQLServer
                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT MIN(CAST(GUID_Aufnahme AS VARCHAR(36))) FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ")"
                '-----------------------------------------------------------
                GUID_Aufnahme = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()

            Case Enums.eDBMS.eSQLServerCompact

                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT MIN(CAST(GUID_Aufnahme AS NVARCHAR(36))) FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ")"
                '-----------------------------------------------------------
                GUID_Aufnahme = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()


            Case Enums.eDBMS.ePostGreSQL
                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT MIN(CAST(GUID_Aufnahme AS CHARACTER VARYING(36))) FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ")"
                '-----------------------------------------------------------
                GUID_Aufnahme = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()

            Case Enums.eDBMS.eMySQL
                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT MIN(CAST(GUID_Aufnahme AS VARCHAR(38))) FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ")"
                '-----------------------------------------------------------
                GUID_Aufnahme = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()


            Case Else

                strSQL = ""
                strSQL = strSQL & "SELECT MIN(GUID_Aufnahme) FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ")"

                GUID_Aufnahme = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()


        End Select


        ' No row of the listed types gives NULL from MIN, hence an empty return value; Prev relies
        ' on this when it falls back here.
        If GUID_Aufnahme.Trim() <> "" Then
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Aufnahme)
        Else
            Return ""
        End If


    End Function

    ''' <summary>
    ''' Mirror of GetGUID_Aufnahme_First using MAX over the same per-DBMS text casts; it returns ""
    ''' when no row of the listed types exists.
    ''' </summary>
    Public Function GetGUID_Aufnahme_Last(ByVal App As clsApplication, ByVal ID_AddIn_IN_SQL As String) As String


        Dim GUID_Aufnahme As String
        Dim strSQL As String


        Select Case App.Database.DBMS

            Case Enums.eDBMS.eSQLServer

                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT MAX(CAST(GUID_Aufnahme AS VARCHAR(36))) FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ")"
                '-----------------------------------------------------------
                GUID_Aufnahme = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()

            Case Enums.eDBMS.eSQLServerCompact

                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT MAX(CAST(GUID_Aufnahme AS NVARCHAR(36))) FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ")"
                '-----------------------------------------------------------
                GUID_Aufnahme = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()


            Case Enums.eDBMS.ePostGreSQL

                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT MAX(CAST(GUID_Aufnahme AS CHARACTER VARYING(36))) FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ")"
                '-----------------------------------------------------------
                GUID_Aufnahme = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()

            Case Enums.eDBMS.eMySQL
                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT MAX(CAST(GUID_Aufnahme AS VARCHAR(38))) FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ")"
                '-----------------------------------------------------------
                GUID_Aufnahme = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()


            ' Other databases take MAX of the uncast column, as in the First lookup.
            Case Else

                strSQL = ""
                strSQL = strSQL & "SELECT MAX(GUID_Aufnahme) FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ")"

                GUID_Aufnahme = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()


        End Select


        ' GetGUID_Aufnahme_Next returns this value when no later record exists, so an empty result
        ' here also ends forward navigation with "".
        If GUID_Aufnahme.Trim() <> "" Then
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Aufnahme)
        Else
            Return ""
        End If


    End Function

    ''' <summary>
    ''' Finds the nearest GUID_Aufnahme below the given one among the listed types. The SQL Server,
    ''' Compact and PostgreSQL branches compare and sort the uncast column, while First and Last
    ''' compare cast text, so the two orderings can differ on a DBMS whose native GUID order is not
    ''' textual.
    ''' </summary>
    Public Function GetGUID_Aufnahme_Prev(ByVal App As clsApplication, ByVal GUID_Aufnahme As String, ByVal ID_AddIn_IN_SQL As String) As String


        Dim GUID_Aufnahme_Prev As String
        Dim strSQL As String


        ' This Select has no MySQL case, so MySQL falls through to the MIN/MAX form under Case
        ' Else.
        Select Case App.Database.DBMS

            Case Enums.eDBMS.eSQLServer
                '-----------------------------------------------------------
                strSQL = ""
                ' TOP 1 combined with ORDER BY DESC picks the largest GUID still below the current
                ' one, that is, its direct predecessor.
                strSQL = strSQL & "SELECT TOP 1 GUID_Aufnahme FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ") AND GUID_Aufnahme < " & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Aufnahme, App.Database.OLEDBConnection, ",", True) & "  ORDER BY GUID_Aufnahme DESC"
                '-----------------------------------------------------------
                GUID_Aufnahme_Prev = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()

            Case Enums.eDBMS.eSQLServerCompact
                '-----------------------------------------------------------
                strSQL = ""
                ' SQL Server Compact is given the parenthesized TOP (1) form; the query is
                ' otherwise the same as the SQL Server branch.
                strSQL = strSQL & "SELECT TOP (1) GUID_Aufnahme FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ") AND GUID_Aufnahme < " & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Aufnahme, App.Database.OLEDBConnection, ",", True) & "  ORDER BY GUID_Aufnahme DESC"
                '-----------------------------------------------------------
                GUID_Aufnahme_Prev = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()


            Case Enums.eDBMS.ePostGreSQL
                '-----------------------------------------------------------
                strSQL = ""
                ' PostgreSQL has no TOP, so the same row is selected with ORDER BY DESC plus LIMIT
                ' 1 at the end.
                strSQL = strSQL & "SELECT GUID_Aufnahme FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ") AND GUID_Aufnahme < " & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Aufnahme, App.Database.OLEDBConnection, ",", True) & "  ORDER BY GUID_Aufnahme DESC LIMIT 1"
                '-----------------------------------------------------------
                GUID_Aufnahme_Prev = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()


            ' Every remaining DBMS, MySQL included, gets MAX over the rows below the current GUID,
            ' which returns the same predecessor without any row-limit syntax.
            Case Else
                strSQL = ""
                strSQL = strSQL & "SELECT MAX(GUID_Aufnahme) FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ") "
                strSQL = strSQL & "AND GUID_Aufnahme < " & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Aufnahme, App.Database.OLEDBConnection, ",", True)

                GUID_Aufnahme_Prev = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()


        End Select


        ' When nothing lies below the current GUID, the method returns the first record instead of
        ' "". Example: with A < B < C, Prev(B) gives A, and Prev(A) finds no row, falls back to
        ' First and returns A again.
        If GUID_Aufnahme_Prev.Trim() <> "" Then
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Aufnahme_Prev)
        ElseIf GUID_Aufnahme_Prev.Trim() = "" Then
            Return GetGUID_Aufnahme_First(App, ID_AddIn_IN_SQL)
        Else
            Return ""
        End If


    End Function

    ''' <summary>
    ''' Mirror of GetGUID_Aufnahme_Prev: finds the nearest GUID_Aufnahme above the given one among
    ''' the listed types, with the same native-versus-text ordering note.
    ''' </summary>
    Public Function GetGUID_Aufnahme_Next(ByVal App As clsApplication, ByVal GUID_Aufnahme As String, ByVal ID_AddIn_IN_SQL As String) As String


        Dim GUID_Aufnahme_Next As String
        Dim strSQL As String

        Select Case App.Database.DBMS
            Case Enums.eDBMS.eSQLServer
                '-----------------------------------------------------------
                strSQL = ""
                ' ORDER BY ascending with TOP 1 picks the smallest GUID greater than the current
                ' one, its direct successor.
                strSQL = strSQL & "SELECT TOP 1 GUID_Aufnahme FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ") AND GUID_Aufnahme > " & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Aufnahme, App.Database.OLEDBConnection, ",", True) & "  ORDER BY GUID_Aufnahme"
                '-----------------------------------------------------------
                GUID_Aufnahme_Next = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()

            Case Enums.eDBMS.eSQLServerCompact
                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT TOP (1) GUID_Aufnahme FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ") AND GUID_Aufnahme > " & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Aufnahme, App.Database.OLEDBConnection, ",", True) & "  ORDER BY GUID_Aufnahme"
                '-----------------------------------------------------------
                GUID_Aufnahme_Next = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()
            Case Enums.eDBMS.ePostGreSQL
                '-----------------------------------------------------------
                strSQL = ""
                strSQL = strSQL & "SELECT GUID_Aufnahme FROM tblAufnahme "
                ' LIMIT 1 at the end of the ascending sort is PostgreSQL's way to keep only the
                ' successor row.
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ") AND GUID_Aufnahme > " & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Aufnahme, App.Database.OLEDBConnection, ",", True) & "  ORDER BY GUID_Aufnahme LIMIT 1"
                '-----------------------------------------------------------
                GUID_Aufnahme_Next = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()

            ' Other databases, MySQL included, use MIN over the rows above the current GUID to get
            ' the successor in a single aggregate.
            Case Else
                strSQL = ""
                strSQL = strSQL & "SELECT MIN(GUID_Aufnahme) FROM tblAufnahme "
                strSQL = strSQL & "WHERE ID_Aufnahmetyp IN (" & ID_AddIn_IN_SQL & ") AND GUID_Aufnahme > " & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Aufnahme, App.Database.OLEDBConnection, ",", True)
                '-----------------------------------------------------------
                GUID_Aufnahme_Next = Standard.Components.clsGlobalFunctions.NZ(App.NetObjects.Access.ExecuteScalar(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "").ToString()
        End Select


        ' At the end of the range, Next falls back to GetGUID_Aufnahme_Last. Example: with A < B <
        ' C, Next(C) finds no row and returns C, so forward navigation stays on the last record.
        If GUID_Aufnahme_Next.Trim() <> "" Then
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Aufnahme_Next)
        ElseIf GUID_Aufnahme_Next.Trim() = "" Then
            Return GetGUID_Aufnahme_Last(App, ID_AddIn_IN_SQL)
        Else
            Return ""
        End If


    End Function


End Class
