' Maintenance steps for the BirdBase and BatBase add-ins, plus an Oracle statistics pass. They
' share the class's DataBase connection and transaction, Progress, CancelRequested and the
' LogAction event. The BirdBase and BatBase entry points first turn NULL Flag_DataValid values
' into 0. They then count the rows of their add-in still flagged 0, log and set up progress, and
' hand the actual update to BirdBaseFunctions or BatBaseFunctions.UpdateZusatzDataNonValid.
' BatBase also runs a ring-number history step and, on SQL Server, copies a sex value from
' recapture rows to same-ring rows lacking one. Every count and update on tblDatenZusatz leaves
' out items locked in tblLockStatus (ID_Entity=1, ID_Locktype>0).
Imports NORNERIO.Standard.ComponentModel
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables

Imports NORNERIO.MultiBaseCS.BaseClasses.Classes
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components.GlobalFunctions_IO
Imports System.Text
Imports System.Web.Caching
Imports NORNERIO.Standard.BaseClasses

Partial Public Class clsDataMaintenance

    ''' <summary>
    ''' Returns True when excluded, cancelled, when nothing is pending, or on success. It returns
    ''' False only when UpdateZusatzDataNonValid does, and any exception is rethrown wrapped with
    ''' the original as inner exception.
    ''' </summary>
    Private Function DoWork_BirdBase() As Boolean
        Dim lngFieldCount As Integer = 0
        Try

            ' Wenn Abbruch angefordert --> .....
            If Me.Exclude_BirdBase = True Then Return True
            If Me.CancelRequested = True Then Return True
            ' Turns NULL flags into 0 first, because the count below tests Flag_DataValid=0 and a
            ' NULL row would otherwise never be counted.
            DoWork_ResetFlagDataValid()

            If Me.IsShowProgress = True And Progress IsNot Nothing Then
                Progress.AllowCancel = True
            End If

            ' The where clause is pasted into the SQL as raw text inside parentheses, so it must
            ' be a complete condition in the database's SQL dialect.
            If Me.WhereClause_BirdBase.Trim <> "" Then
                lngFieldCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten",
                                                              "tblDatenZusatz.Flag_DataValid=0 AND tblDaten.ID_AddIn=" & clsEnums.eAddInType.Birdbase & " " &
                                                              "AND (" & WhereClause_BirdBase & ") " &
                                                      "AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
            Else
                lngFieldCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten",
                                                              "tblDatenZusatz.Flag_DataValid=0 AND tblDaten.ID_AddIn=" & clsEnums.eAddInType.Birdbase & " " &
                                                              "AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
            End If

            ' Nothing pending means no log lines at all, since the Finally block only logs when
            ' the count is positive.
            If lngFieldCount = 0 Then Return True
            If lngFieldCount = 1 Then
                RaiseEvent LogAction("DoWork_BirdBase: Start (1 Element zu bearbeiten)")
            Else
                ' A cap applies only when MaxItems_BirdBase is above 0. For example, 2500 pending
                ' rows with a cap of 1000 are logged as 2500 limited to 1000, and the progress
                ' range becomes 0 to 1000.
                If Me.MaxItems_BirdBase > 0 And lngFieldCount > Me.MaxItems_BirdBase Then
                    RaiseEvent LogAction("DoWork_BirdBase: Start (" & lngFieldCount & " Elemente zu bearbeiten, auf " & Me.MaxItems_BirdBase & " Ringnummern begrenzt)")
                    lngFieldCount = Me.MaxItems_BirdBase
                Else
                    RaiseEvent LogAction("DoWork_BirdBase: Start (" & lngFieldCount & " Elemente zu bearbeiten)")
                End If
            End If

            SetProgressData("BirdBase Daten werden aktualisiert... Bitte warten...", 0, lngFieldCount, 0)
            System.Windows.Forms.Application.DoEvents()

            ' The cancel flag is copied once here; this method passes no later change of
            ' Me.CancelRequested to the helper.
            BirdBaseFunctions.CancelRequested = Me.CancelRequested
            ' The same where clause and cap go to the helper; the count above only drives logging
            ' and the progress range.
            If BirdBaseFunctions.UpdateZusatzDataNonValid(Me.IsShowProgress, True, Progress, WhereClause_BirdBase, Me.MaxItems_BirdBase) = False Then Return False

            Return True
        Catch ex As Exception
            Throw New Exception("Die Datenpflege DoWork_BirdBase war nicht erfolgreich.", ex)
        Finally
            ' Finally also runs after an exception, so "Fertiggestellt" is logged even for a
            ' failed run if rows were counted.
            If lngFieldCount > 0 Then
                RaiseEvent LogAction("DoWork_BirdBase: Fertiggestellt")
            End If
        End Try


    End Function

    ''' <summary>
    ''' Sets NULL Flag_KorrekturDataValid values to 0 on unlocked rows. The DCount pre-check skips
    ''' the update and progress text when none are NULL. Always returns True; errors propagate
    ''' unwrapped.
    ''' </summary>
    Private Function DoWork_ResetFlagKorrekturDataValid() As Boolean
        Dim lngFieldCount As Integer = 0

        lngFieldCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDatenZusatz",
                                                      "Flag_KorrekturDataValid IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                      DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
        If lngFieldCount > 0 Then
            ' The progress range 0 to 1 reflects a single bulk update rather than one step per
            ' row.
            SetProgressData("Bearbeistungsstatus wird zurückgesetzt... Bitte warten...", 0, 1, 0)
            System.Windows.Forms.Application.DoEvents()

            _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblDatenZusatz",
                                                    "Flag_KorrekturDataValid", "0",
                                                    "Flag_KorrekturDataValid IS NULL AND NOT GUID_Daten IN " &
                                                    "(SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                    5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Progress, True)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Same pattern as the Korrektur reset, applied to Flag_DruckstatusValid: count NULLs, and only
    ''' if any exist, set them to 0 on unlocked rows.
    ''' </summary>
    Private Function DoWork_ResetFlagDruckstatusValid() As Boolean
        Dim lngFieldCount As Integer = 0

        lngFieldCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDatenZusatz",
                                                      "Flag_DruckstatusValid IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                      DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
        If lngFieldCount > 0 Then
            SetProgressData("Bearbeistungsstatus wird zurückgesetzt... Bitte warten...", 0, 1, 0)
            System.Windows.Forms.Application.DoEvents()

            _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblDatenZusatz",
                                                    "Flag_DruckstatusValid", "0",
                                                    "Flag_DruckstatusValid IS NULL AND NOT GUID_Daten IN " &
                                                    "(SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                    5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Progress, True)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Shared by DoWork_BirdBase and DoWork_BatBase. It covers every add-in, since the filter has
    ''' no ID_AddIn condition.
    ''' </summary>
    Private Function DoWork_ResetFlagDataValid() As Boolean
        Dim lngFieldCount As Integer = 0

        lngFieldCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDatenZusatz",
                                                      "Flag_DataValid IS NULL AND Not GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                      DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
        If lngFieldCount > 0 Then
            SetProgressData("Bearbeistungsstatus wird zurückgesetzt... Bitte warten...", 0, 1, 0)
            System.Windows.Forms.Application.DoEvents()

            _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblDatenZusatz",
                                                    "Flag_DataValid", "0",
                                                    "Flag_DataValid IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)",
                                                                                              5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Progress, True)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Exit Function leaves the default False. False therefore comes back on exclusion, cancel, a
    ''' non-SQL Server database, no dataset, no matching rows, or user abort; True only after the
    ''' loop completes.
    ''' </summary>
    Private Function DoWork_BatBase_CheckWiederfundData() As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim rstData As DataSet
        Dim lngCommandTimeOut As Integer
        Dim lngFieldCount As Integer = 0

        Try

            ' Wenn Abbruch angefordert --> .....
            If Me.Exclude_BatBase = True Then Exit Function
            If Me.CancelRequested = True Then Exit Function

            ' Nur bei MSSQL durchführen
            If DataBase.DBMS <> Enums.eDBMS.eSQLServer Then Exit Function

            ' The select below gets at least 180 seconds. The per-row updates in the loop use
            ' DataBase.CommandTimeOut unchanged.
            lngCommandTimeOut = DataBase.CommandTimeOut
            If lngCommandTimeOut < 180 Then lngCommandTimeOut = 180

            ' Selects BatBase recapture (Wiederfund) rows with a sex above 0 whose ring number
            ' also appears on a BatBase ringing (Beringung) row with sex NULL or 0.
            strSql.Append("SELECT Ringnummer AS Ringnummer,tblDatenZusatz.ID_Geschlecht AS ID_Geschlecht FROM tblDaten ")
            strSql.Append("INNER JOIN tblDatenzusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
            strSql.Append("WHERE tblDatenZusatz.ID_Geschlecht > 0 AND NOT tblDatenZusatz.ID_Geschlecht IS NULL AND ")
            ' The optional where clause narrows only the outer recapture rows, not the ringing
            ' subquery.
            If Me.WhereClause_BatBase.Trim <> "" Then
                strSql.Append("(" & Me.WhereClause_BatBase & ") AND ")
            End If
            strSql.Append("tblDaten.ID_FundTyp = " & eFundTyp.Wiederfund & " AND ")
            strSql.Append("ID_AddIn = " & clsEnums.eAddInType.BatBase & " AND ")
            strSql.Append("Ringnummer IN (")
            strSql.Append("SELECT DISTINCT Ringnummer FROM tblDaten ")
            strSql.Append("INNER JOIN tblDatenzusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
            strSql.Append("WHERE (tblDatenZusatz.ID_Geschlecht IS NULL OR tblDatenZusatz.ID_Geschlecht = 0) AND ")
            strSql.Append("tblDaten.ID_FundTyp = " & eFundTyp.Beringung & " AND ")
            strSql.Append("ID_AddIn=" & clsEnums.eAddInType.BatBase & ")")

            rstData = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, strSql.ToString, lngCommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
            If rstData Is Nothing Then Exit Function

            ' Several recapture rows for one ring number each yield a result row. If ring A
            ' returns sex 1 then sex 2, the first update fills every NULL/0 row of ring A with 1,
            ' and the second then finds nothing. Without an ORDER BY, which value wins depends on
            ' the result order.
            lngFieldCount = rstData.Tables(0).Rows.Count
            If lngFieldCount = 0 Then Exit Function

            If rstData.Tables(0).Rows.Count = 1 Then
                RaiseEvent LogAction("DoWork_BatBase_CheckWiederfundData: Start (1 Element zu bearbeiten)")
            Else
                RaiseEvent LogAction("DoWork_BatBase_CheckWiederfundData: Start (" & rstData.Tables(0).Rows.Count & " Elemente zu bearbeiten)")
            End If

            If rstData.Tables(0).Rows.Count > 0 Then
                SetProgressData("Wiederfunddaten werden ergänzt... Bitte warten...", 0, rstData.Tables(0).Rows.Count, 0)
                System.Windows.Forms.Application.DoEvents()

                For Each dtrDataRow As DataRow In rstData.Tables(0).Rows
                    If Progress IsNot Nothing Then
                        If Progress.IsCancelClicked = True Then
                            ' Answering Yes leaves the loop at once; updates already executed are
                            ' not undone by this method.
                            If System.Windows.Forms.MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle,
                                                             System.Windows.Forms.MessageBoxButtons.YesNo,
                                                             System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                                Exit Function
                            Else
                                ' Answering No clears the click so the next row does not prompt
                                ' again immediately.
                                Progress.IsCancelClicked = False
                            End If
                        End If
                        If Progress IsNot Nothing Then
                            Progress.PerformStep()
                        End If
                    End If

                    strSql.Clear()
                    strSql.Append("UPDATE tblDatenZusatz ")
                    ' NZ turns a NULL sex into 0 before it is written into the SQL text.
                    strSql.Append("SET ID_Geschlecht=" & Standard.Components.clsGlobalFunctions.NZ(dtrDataRow.Item("ID_Geschlecht"), 0) & " ")
                    ' UPDATE with a FROM join is SQL Server syntax, which is why this method runs
                    ' only on SQL Server.
                    strSql.Append("FROM tblDatenZusatz INNER JOIN tblDaten ON tblDatenZusatz.GUID_Daten = tblDaten.GUID_Daten ")
                    strSql.Append("WHERE ")
                    ' Single quotes in the ring number are doubled so it stays a valid string
                    ' literal. The match ignores ID_FundTyp, so any row of that ring with sex NULL
                    ' or 0 is filled, not only ringing rows.
                    strSql.Append("tblDaten.Ringnummer = '" & CStr(Standard.Components.clsGlobalFunctions.NZ(dtrDataRow.Item("Ringnummer"), "")).Replace("'", "''") & "' AND (tblDatenZusatz.ID_Geschlecht IS NULL OR ")
                    strSql.Append("tblDatenZusatz.ID_Geschlecht = 0) ")
                    strSql.Append("AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) ")
                    strSql.Append("AND tblDaten.ID_AddIn=" & clsEnums.eAddInType.BatBase)

                    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSql.ToString, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                Next
            End If

            Return True
        Catch ex As Exception
            Throw New Exception("Die Datenpflege DoWork_BatBase_CheckWiederfundData war nicht erfolgreich.", ex)
        Finally
            If lngFieldCount > 0 Then
                RaiseEvent LogAction("DoWork_BatBase_CheckWiederfundData: Fertiggestellt")
            End If
        End Try
    End Function


    ''' <summary>
    ''' Runs the ring-number history, the flag reset and the recapture sex copy first, in that
    ''' order. The results of those three calls are ignored. Only a False from
    ''' UpdateZusatzDataNonValid makes this return False.
    ''' </summary>
    Private Function DoWork_BatBase() As Boolean
        Dim lngFieldCount As Integer = 0
        Try

            ' Wenn Abbruch angefordert --> .....
            If Me.Exclude_BatBase = True Then Return True
            If Me.CancelRequested = True Then Return True

            DoWork_BatBase_RingnummerHistory()
            DoWork_ResetFlagDataValid()

            If Me.IsShowProgress = True AndAlso Progress IsNot Nothing Then
                Progress.AllowCancel = True
            End If

            ' An abort inside this step only ends the sex copy; the count and update below still
            ' run.
            DoWork_BatBase_CheckWiederfundData()

            If Me.WhereClause_BatBase.Trim <> "" Then
                lngFieldCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten",
                                                              "tblDatenZusatz.Flag_DataValid=0 AND tblDaten.ID_AddIn=" & clsEnums.eAddInType.BatBase & " " &
                                                              "AND (" & Me.WhereClause_BatBase & ") " &
                                                      "AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
            Else
                lngFieldCount = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten",
                                                              "tblDatenZusatz.Flag_DataValid=0 AND tblDaten.ID_AddIn=" & clsEnums.eAddInType.BatBase & " " &
                                                              "AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
            End If

            If lngFieldCount > 0 Then
                If lngFieldCount = 1 Then
                    RaiseEvent LogAction("DoWork_BatBase: Start (1 Element zu bearbeiten)")
                Else
                    RaiseEvent LogAction("DoWork_BatBase: Start (" & lngFieldCount & " Elemente zu bearbeiten)")
                End If

                ' Unlike BirdBase, the progress range is 0 to 1 here, not the row count.
                SetProgressData("BatBase Daten werden aktualisiert... Bitte warten...", 0, 1, 0)
                System.Windows.Forms.Application.DoEvents()

                BatBaseFunctions.CancelRequested = Me.CancelRequested
                ' No item cap is passed, so all pending BatBase rows matching the where clause are
                ' handed to the helper.
                If BatBaseFunctions.UpdateZusatzDataNonValid(Me.IsShowProgress, True, Progress, WhereClause_BatBase) = False Then Return False
            End If
            Return True
        Catch ex As Exception
            Throw New Exception("Die Datenpflege DoWork_BatBase war nicht erfolgreich.", ex)
        Finally
            If lngFieldCount > 0 Then
                RaiseEvent LogAction("DoWork_BatBase: Fertiggestellt")
            End If
        End Try
    End Function


    ''' <summary>
    ''' On Oracle only, gathers optimizer statistics for each table in clsTables that exists. The
    ''' DBMS_STATS calls are grouped into anonymous PL/SQL blocks, and errors from any block are
    ''' swallowed.
    ''' </summary>
    Private Sub DoWork_Oracle_UpdateStat()
        Dim strSql As New System.Text.StringBuilder
        Dim tblSourceObject As clsTables
        Dim lngFieldCount As Integer = 0

        If DataBase.DBMS <> Enums.eDBMS.eOracle Then Exit Sub

        tblSourceObject = New clsTables()

        For i As Integer = 0 To tblSourceObject.Count - 1
            ' Advances progress once per list entry, whether or not the table exists.
            PerfomProgressStep()

            If _App.NetObjects.Access.ExistTable(DataBase.OLEDBConnection, tblSourceObject.Table(i).TableName, DataBase.OLEDBTransaction, False) = True Then
                If lngFieldCount = 0 Then
                    strSql.Append("BEGIN ")
                End If
                ' The name is upper-cased because Oracle stores unquoted identifiers in upper
                ' case. USER targets the schema of the connected account.
                strSql.Append("DBMS_STATS.GATHER_TABLE_STATS(USER, '" & tblSourceObject.Table(i).TableName.Trim.ToUpper & "'); ")
                lngFieldCount = lngFieldCount + 1
                ' A block is closed after 11 calls (count > 10) or at the last list entry; a block
                ' still open after the loop is closed there. For
                ' example, 25 existing tables give blocks of 11, 11 and 3.
                If lngFieldCount > 10 Or i = tblSourceObject.Count - 1 Then
                    strSql.Append("END;")

                    Try
                        ' Runs outside the class transaction with timeout 0. A failing block is
                        ' ignored, and the loop continues with the remaining tables.
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSql.ToString, 0, Nothing, True)
                    Catch ex As Exception
                    End Try

                    strSql.Clear()
                    lngFieldCount = 0
                End If
            End If
        Next

        If lngFieldCount > 0 Then
            strSql.Append("END;")
            Try
                _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSql.ToString, 0, Nothing, True)
            Catch ex As Exception
            End Try
        End If
    End Sub

End Class
