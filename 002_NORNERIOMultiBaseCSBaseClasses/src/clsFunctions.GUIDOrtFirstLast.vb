' Each function picks one location GUID from tblGeometrie, limited to locations that also have
' rows in tblDaten and optionally to given add-in IDs. GetGUID_Ort_First takes the first row of an
' ascending sort and GetGUID_Ort_Last the first row of the same sort descending. The sort is
' Ortsbezeichnung then ID_Ort, or GUID_Ort alone. Each function builds one SQL statement in the
' dialect named by App.Database.DBMS and runs it through App.NetObjects.Access.GetDataSet on the
' application's OLE DB connection and transaction. It reads the first cell and returns it through
' FormatGUID_Std, or an empty string when nothing qualifies.
Imports System.Text

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class clsFunctions

    ''' <summary>
    ''' Gibt die GUID des Ortes zurück, welcher als Erster im Datenmodul abgespeichert ist
    ''' </summary>
    ''' <param name="App">Die Instanz von clsApplication die verwendet wird.</param>
    ''' <param name="SortByOrtsbezeichnung">Sortieren der Orte nach Ortsbezeichnung anstatt nach GUID_Ort</param>
    ''' <param name="ID_AddIn_IN_SQL">Die IDs der Addin, für die ein FirstOR LastOR Filter verwendet wird, sollen angegeben werden. Es kann somit die GUID_Ort ausgegeben 
    ''' werden, welche mit an erster oder letzter Stelle im zuweisenden Addin vorhanden sind.</param>
    ''' <returns>GUID_Ort</returns>
    Public Function GetGUID_Ort_First(ByVal App As clsApplication, ByVal SortByOrtsbezeichnung As Boolean, Optional ByVal ID_AddIn_IN_SQL As String = "") As String

        Dim GUID_Ort As String
        ' Every branch below makes exactly one Append, so the final text is a single statement; a
        ' second Append in a branch would join two statements with no separator.
        Dim strSQL As New StringBuilder
        Dim dataset As DataSet = Nothing


        ' True orders by Ortsbezeichnung with ID_Ort as tiebreaker; False orders by GUID_Ort
        ' alone. Example: two locations both named "Nord" with ID_Ort 4 and 9; the tiebreaker
        ' makes this function return the GUID of ID_Ort 4 every time, not whichever row the
        ' database delivers first.
        If SortByOrtsbezeichnung = True Then

            ' Each dialect limits the result to one row in its own syntax. The four cases are
            ' separate copies of the same query, so changes to joins, filters or sort columns must
            ' be made in all of them.
            Select Case App.Database.DBMS
                Case Enums.eDBMS.eOracle
                    ' An empty or whitespace-only list means no add-in filter. Trim is called on
                    ' the parameter directly, so passing Nothing instead of the default "" raises
                    ' a NullReferenceException.
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        ' The ordering happens in a subquery and ROWNUM is tested outside it.
                        ' Oracle numbers rows before applying ORDER BY at the same query level, so
                        ' a ROWNUM filter in the inner query would keep an arbitrary row and then
                        ' sort only that one.
                        strSQL.Append("SELECT GUID_Ort FROM (SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                              " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                              " ORDER BY tblGeometrie.Ortsbezeichnung,tblGeometrie.ID_Ort)" & _
                              " WHERE ROWNUM < 2")
                    Else
                        ' ID_AddIn_IN_SQL is pasted verbatim between the parentheses, so it must
                        ' already be a valid SQL list. For example, "3,7" gives WHERE ID_AddIn IN
                        ' (3,7); no quoting or checking happens here.
                        strSQL.Append("SELECT GUID_Ort FROM (SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                              " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                              " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                              " ORDER BY tblGeometrie.Ortsbezeichnung,tblGeometrie.ID_Ort)" & _
                              " WHERE ROWNUM < 2")
                    End If

                ' MySQL has no TOP, so the row limit is a trailing LIMIT 1 after the ORDER BY.
                Case Enums.eDBMS.eMySQL
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                          " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                          " ORDER BY tblGeometrie.Ortsbezeichnung,tblGeometrie.ID_Ort" & _
                          " LIMIT 1")
                    Else
                        strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                              " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                              " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                              " ORDER BY tblGeometrie.Ortsbezeichnung,tblGeometrie.ID_Ort" & _
                              " LIMIT 1")
                    End If


                ' The SQL Server branch writes the limit as TOP (1) with parentheses.
                Case Enums.eDBMS.eSQLServer
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        ' The INNER JOIN keeps only locations with at least one tblDaten row. A
                        ' location with several data rows appears several times in the join, but
                        ' the one-row limit makes those duplicates irrelevant to the result.
                        strSQL.Append("SELECT TOP (1) tblGeometrie.GUID_Ort AS GUID_Ort" & _
                        " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                        " ORDER BY tblGeometrie.Ortsbezeichnung,tblGeometrie.ID_Ort")
                    Else
                        strSQL.Append("SELECT TOP (1) tblGeometrie.GUID_Ort AS GUID_Ort" & _
                        " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                        " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                        " ORDER BY tblGeometrie.Ortsbezeichnung,tblGeometrie.ID_Ort")
                    End If
                ' Any DBMS value other than the three named ones gets TOP 1 without parentheses.
                Case Else
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT TOP 1 tblGeometrie.GUID_Ort AS GUID_Ort" & _
                           " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                           " ORDER BY tblGeometrie.Ortsbezeichnung,tblGeometrie.ID_Ort")
                    Else
                        strSQL.Append("SELECT TOP 1 tblGeometrie.GUID_Ort AS GUID_Ort" & _
                           " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                           " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                           " ORDER BY tblGeometrie.Ortsbezeichnung,tblGeometrie.ID_Ort")
                    End If
            End Select


        Else
            ' Select the first record
            Select Case App.Database.DBMS
                ' These are the same four dialect variants, sorted by GUID_Ort only. Here "first"
                ' means the lowest GUID_Ort in the database's ordering of that column, not the
                ' earliest inserted location.
                Case Enums.eDBMS.eOracle
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT GUID_Ort FROM (SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                           " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                           " ORDER BY tblGeometrie.GUID_Ort)" & _
                           " WHERE ROWNUM < 2")
                    Else
                        strSQL.Append("SELECT GUID_Ort FROM (SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                           " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                           " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                           " ORDER BY tblGeometrie.GUID_Ort)" & _
                           " WHERE ROWNUM < 2")
                    End If

                ' Same LIMIT 1 form as the name-sorted MySQL branch, with GUID_Ort as the only
                ' sort key.
                Case Enums.eDBMS.eMySQL
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                   " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                   " ORDER BY tblGeometrie.GUID_Ort" & _
                                   " LIMIT 1")
                    Else
                        strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                    " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                    " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                                    " ORDER BY tblGeometrie.GUID_Ort" & _
                                    " LIMIT 1")
                    End If

                ' Same TOP (1) form as above, ordered by GUID_Ort ascending.
                Case Enums.eDBMS.eSQLServer
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT TOP (1) tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                   " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                   " ORDER BY tblGeometrie.GUID_Ort")
                    Else
                        strSQL.Append("SELECT TOP (1) tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                   " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                   " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                                   " ORDER BY tblGeometrie.GUID_Ort")
                    End If
                Case Else
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT TOP 1 tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                   " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                   " ORDER BY tblGeometrie.GUID_Ort")
                    Else
                        strSQL.Append("SELECT TOP 1 tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                    " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                    " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                                    " ORDER BY tblGeometrie.GUID_Ort")
                    End If
            End Select

        End If

        ' Runs the single built statement on the application's OLE DB connection, inside its
        ' current OLE DB transaction and with the configured command timeout.
        dataset = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, strSQL.ToString,
                                                  App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, True, 0)
        ' Callers get "" both when no dataset comes back and when no location matches, so the
        ' return value alone does not separate the two cases.
        If dataset Is Nothing Then Return ""

        ' With no qualifying row, the dataset is released and "" is returned. This happens, for
        ' example, when tblDaten is empty or no data row carries one of the given add-in IDs.
        If dataset.Tables(0).Rows.Count = 0 Then
            dataset?.Dispose()
            Return ""
        End If

        ' Only the first column of the first row is read, which is the single GUID_Ort selected
        ' above. NZ with "" as fallback, followed by ToString, turns the cell into a string.
        GUID_Ort = Standard.Components.clsGlobalFunctions.NZ(dataset.Tables(0).Rows(0).Item(0), "").ToString

        dataset?.Dispose()
        dataset = Nothing

        ' Blank values come back as "" without formatting. Any other value passes through
        ' FormatGUID_Std, so callers get that function's standard GUID form rather than the raw
        ' database text.
        If GUID_Ort.Trim <> "" Then
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Gibt die GUID des Ortes zurück, welcher als Letzter im Datenmodul abgespeichert ist
    ''' </summary>
    ''' <param name="App">Die Instanz von clsApplication die verwendet wird.</param>
    ''' <param name="SortByOrtsbezeichnung">Sortieren der Orte nach Ortsbezeichnung anstatt nach GUID_Ort</param>
    ''' <param name="ID_AddIn_IN_SQL">Die IDs der Addin, für die ein FirstOR LastOR Filter verwendet wird, sollen angegeben werden. Es kann somit die GUID_Ort ausgegeben 
    ''' werden, welche mit an erster oder letzter Stelle im zuweisenden Addin vorhanden sind.</param>
    ''' <returns>GUID_Ort</returns>
    Public Function GetGUID_Ort_Last(ByVal App As clsApplication, ByVal SortByOrtsbezeichnung As Boolean, Optional ByVal ID_AddIn_IN_SQL As String = "") As String

        ' Mirrors GetGUID_Ort_First with identical structure, except that every ORDER BY column is
        ' DESC, so the one-row limit picks the last location instead of the first.
        Dim GUID_Ort As String = ""
        Dim strSQL As New StringBuilder
        Dim dataset As DataSet = Nothing

        ' With the same example, names "Nord" with ID_Ort 4 and 9, sorting DESC on both columns
        ' returns the GUID of ID_Ort 9. The highest name wins, and among equal names the highest
        ' ID_Ort.
        If SortByOrtsbezeichnung = True Then

            Select Case App.Database.DBMS
                ' Oracle again needs the sorted subquery wrapped before ROWNUM < 2 is applied;
                ' otherwise the descending order would not decide which row is kept.
                Case Enums.eDBMS.eOracle
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT GUID_Ort FROM (SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                    " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                    " ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC)" & _
                                    " WHERE ROWNUM < 2")
                    Else
                        ' The add-in list is inserted verbatim, as in the first function, so the
                        ' caller must supply valid SQL list syntax.
                        strSQL.Append("SELECT GUID_Ort FROM (SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                    " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                    " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                                    " ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC)" & _
                                    " WHERE ROWNUM < 2")
                    End If

                ' LIMIT 1 after the descending sort returns the row with the greatest
                ' Ortsbezeichnung.
                Case Enums.eDBMS.eMySQL
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                            " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                            " ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC" & _
                            " LIMIT 1")
                    Else
                        strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                            " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                  " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                            " ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC" & _
                            " LIMIT 1")
                    End If


                ' TOP (1) form as in the first function, applied to the descending name sort.
                Case Enums.eDBMS.eSQLServer
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT TOP (1) tblGeometrie.GUID_Ort AS GUID_Ort" & _
                            " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                               " ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC")
                    Else
                        strSQL.Append("SELECT TOP (1) tblGeometrie.GUID_Ort AS GUID_Ort" & _
                            " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                              " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                               " ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC")
                    End If
                Case Else
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT TOP 1 tblGeometrie.GUID_Ort AS GUID_Ort" & _
                       " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                       " ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC")
                    Else
                        strSQL.Append("SELECT TOP 1 tblGeometrie.GUID_Ort AS GUID_Ort" & _
                            " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                              " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                               " ORDER BY tblGeometrie.Ortsbezeichnung DESC,tblGeometrie.ID_Ort DESC")
                    End If
            End Select

        Else
            ' With the GUID sort, DESC on GUID_Ort alone returns the highest GUID_Ort among
            ' locations with data. It is the counterpart of the ascending choice in
            ' GetGUID_Ort_First.
            Select Case App.Database.DBMS
                Case Enums.eDBMS.eOracle
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT GUID_Ort FROM (SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                   " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                   " ORDER BY tblGeometrie.GUID_Ort DESC)" & _
                                   " WHERE ROWNUM < 2")
                    Else
                        strSQL.Append("SELECT GUID_Ort FROM (SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                   " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                   " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                                   " ORDER BY tblGeometrie.GUID_Ort DESC)" & _
                                   " WHERE ROWNUM < 2")
                    End If


                Case Enums.eDBMS.eMySQL
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                  " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                  " ORDER BY tblGeometrie.GUID_Ort DESC" &
                                  " LIMIT 1")
                    Else
                        strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                  " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                  " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                                  " ORDER BY tblGeometrie.GUID_Ort DESC" & _
                                  " LIMIT 1")
                    End If


                ' SQL Server keeps TOP (1) with parentheses; the fallback case below uses TOP 1 as
                ' before.
                Case Enums.eDBMS.eSQLServer
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT TOP (1) tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                  " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                  " ORDER BY tblGeometrie.GUID_Ort DESC")
                    Else
                        strSQL.Append("SELECT TOP (1) tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                  " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                  " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                                  " ORDER BY tblGeometrie.GUID_Ort DESC")
                    End If
                Case Else
                    If ID_AddIn_IN_SQL.Trim = "" Then
                        strSQL.Append("SELECT TOP 1 tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                  " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                  " ORDER BY tblGeometrie.GUID_Ort DESC")
                    Else
                        strSQL.Append("SELECT TOP 1 tblGeometrie.GUID_Ort AS GUID_Ort" & _
                                  " FROM tblGeometrie INNER JOIN tblDaten ON tblGeometrie.GUID_Ort = tblDaten.GUID_Ort" & _
                                  " WHERE ID_AddIn IN (" & ID_AddIn_IN_SQL & ")" & _
                                  " ORDER BY tblGeometrie.GUID_Ort DESC")
                    End If
            End Select

        End If

        ' This is the same execution call as in GetGUID_Ort_First, with identical arguments; the
        ' two calls should stay in step.
        dataset = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, strSQL.ToString,
                                                    App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, True, 0)
        If dataset Is Nothing Then Return ""
        ' When no location qualifies, the dataset is disposed and its reference cleared before
        ' returning "".
        If dataset.Tables(0).Rows.Count = 0 Then
            dataset?.Dispose()
            dataset = Nothing
            Return ""
        End If

        ' Reads column 0 of row 0 exactly as the first function does, with "" as the NZ fallback.
        GUID_Ort = Standard.Components.clsGlobalFunctions.NZ(dataset.Tables(0).Rows(0).Item(0), "").ToString

        dataset?.Dispose()
        dataset = Nothing

        ' A result that is empty or only whitespace counts as not found. A real value is
        ' normalised through FormatGUID_Std before it is returned.
        If GUID_Ort.Trim <> "" Then
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
        Else
            Return ""
        End If


    End Function

End Class
