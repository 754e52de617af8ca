' Fills in missing default values and, on Oracle, normalises GUID text columns, then marks rows
' visible, all as worker steps of the data maintenance class. DoWork_DefaultValues works in two
' passes. The first pass builds an OR-joined WHERE clause per existing table, counts matching
' rows, and keeps only tables with work plus a total of progress steps. The second pass runs the
' updates and makes one progress step per counted condition, so both passes must stay in step.
' DoWork_SetVisibleOn counts flagged tables, sets Flag_Visible on each, then refreshes the combo
' box datasets.
Imports ICSharpCode.SharpZipLib.Zip
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.DataManagement.Data
Imports NORNERIO.Standard.FormsNET
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports System.Text
Imports NORNERIO.Standard.DataManagement.XDatabase
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.Forms

Partial Public Class clsDataMaintenance

#Region "Properties"

#End Region


#Region "Workerfunctions"

    ''' <summary>
    ''' Every path that reaches the end returns True; a failing database call is not caught here.
    ''' </summary>
    Private Function DoWork_DefaultValues() As Boolean

        Dim Table As clsTable
        Dim Tables As List(Of clsTable) = New List(Of clsTable)
        Dim Fields As clsFields
        Dim FieldNames As Collection
        Dim bFlag As Boolean = False
        Dim SB As StringBuilder = New StringBuilder()
        ' Holds the summed condition counts of the tables that need work; the second pass must
        ' make exactly this many progress steps.
        Dim ProgressStepsSum As Integer = 0
        ' Counts the conditions per table in the first pass; the second pass reuses it to hold a
        ' NULL row count.
        Dim WhereStrings As Integer = 0
        RaiseEvent LogAction("DoWork_DefaultValues: Start")

        'Tables mit Defaults, welche noch keine haben!?
        Dim AllTables As clsTables = New clsTables
        For Index As Integer = 0 To AllTables.Count - 1
            ' Tables defined in clsTables but absent from the database are skipped, so no count or
            ' update runs against them.
            If _App.NetObjects.Access.ExistTable(DataBase.OLEDBConnection, AllTables(Index).TableName, DataBase.OLEDBTransaction, False) = False Then Continue For
            Fields = AllTables(Index).Fields
            WhereStrings = 0
            ' Reset for each table so an earlier table's match does not flag this one.
            bFlag = False
            SB.Clear()
            For indexField As Integer = 0 To Fields.Count - 1
                Select Case DataBase.DBMS()
                    Case eDBMS.eOracle
                        'uppercase
                        If Fields(indexField).DataType.FullName.Trim().ToLower() = "System.Guid".ToLower() Then
                            If SB.Length > 0 Then SB.Append(" OR ")
                            SB.Append("UPPER(" & Fields(indexField).FieldName & ")='{NULL}' OR ")
                            SB.Append("UPPER(" & Fields(indexField).FieldName & ")='NULL' OR ")
                            ' AND binds tighter than OR, so this is one term. A 36-character GUID
                            ' without braces matches; the braced 38-character form does not.
                            SB.Append("LENGTH(" & Fields(indexField).FieldName & ") < 37 AND NVL(" & Fields(indexField).FieldName & ",' ') <> ' ' OR ")
                            SB.Append(Fields(indexField).FieldName & " <> UPPER(" & Fields(indexField).FieldName & ")")
                            ' The four clauses count as one step, matching the single step per
                            ' GUID field in the second pass.
                            WhereStrings += 1
                        End If
                End Select
                'Default-Werte
                If IsDefaultValueField(AllTables(Index), Fields(indexField)) = True Then
                    If SB.Length > 0 Then SB.Append(" OR ")
                    SB.Append(Fields(indexField).FieldName & " IS NULL")
                    WhereStrings += 1
                End If
            Next
            'Anzahl zum aktualisieren ermitteln
            If SB.Length > 0 Then
                ' Any single row matching any ORed condition is enough to put the table on the
                ' work list.
                If _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", AllTables(Index).TableName, SB.ToString(), DataBase.CommandTimeOut, DataBase.OLEDBTransaction, False) > 0 Then bFlag = True
            End If
            If bFlag = True Then
                If Tables.Contains(AllTables(Index)) = False Then Tables.Add(AllTables(Index))
                ' Example: an Oracle table with a GUID field that is also a default field, plus
                ' one other default field, gives WhereStrings = 3 and adds 3 steps.
                ProgressStepsSum += WhereStrings
            End If
        Next

        'Nichts zu tun?!
        If Tables.Count = 0 Then
            RaiseEvent LogAction("DoWork_DefaultValues: Fertiggestellt") 'ClearMessages...
            Return True
        End If

        'SetProgress
        SetProgressData("Standardwerte werden gesetzt... Bitte warten...", 0, ProgressStepsSum, 0)

        'Updates...
        _LastDebugInfo = "DoWork_DefaultValues: UpdateFieldValues (" & CStr(Tables.Count) & " Tabellen)"
        For Each Table In Tables
            Fields = Table.Fields
            ' Real column names are read from the database so that defined fields missing from the
            ' table are skipped below.
            FieldNames = _App.NetObjects.Access.GetAllFieldNames(DataBase.OLEDBConnection, Table.TableName, DataBase.OLEDBTransaction)
            For indexField As Integer = 0 To Fields.Count - 1
                Select Case _App.NetObjects.Access.DBMS(DataBase.OLEDBConnection)
                    Case eDBMS.eOracle
                        'uppercase uuid-values...
                        If Fields(indexField).DataType.FullName.Trim().ToUpper() = "System.Guid".ToUpper() Then
                            _LastDebugInfo = "DoWork_DefaultValues: UpdateFieldValues (" & Table.TableName & ")"
                            'clear NULL entries...
                            _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, Table.TableName, Fields(indexField).FieldName, "NULL", "UPPER(" & Table.TableName & "." & Fields(indexField).FieldName & ") = '{NULL}'", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Nothing, True)
                            _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, Table.TableName, Fields(indexField).FieldName, "NULL", "UPPER(" & Table.TableName & "." & Fields(indexField).FieldName & ") = 'NULL'", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Nothing, True)
                            'update...
                            _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, Table.TableName, Fields(indexField).FieldName, "UPPER('{' || " & Table.TableName & "." & Fields(indexField).FieldName & " || '}')", "LENGTH(" & Table.TableName & "." & Fields(indexField).FieldName & ") < 37 AND NVL(" & Table.TableName & "." & Fields(indexField).FieldName & ",' ') <> ' '", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Nothing, True)
                            ' Catches values that already have braces but still contain lowercase
                            ' letters.
                            _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, Table.TableName, Fields(indexField).FieldName, "UPPER(" & Table.TableName & "." & Fields(indexField).FieldName & ")", Table.TableName & "." & Fields(indexField).FieldName & " <> UPPER(" & Table.TableName & "." & Fields(indexField).FieldName & ")", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Nothing, True)
                            PerfomProgressStep()
                            ' Makes two steps when the field was counted twice. The Continue For
                            ' means a GUID field on Oracle never reaches the default-value update
                            ' below.
                            If IsDefaultValueField(Table, Fields(indexField)) = True Then PerfomProgressStep()
                            Continue For
                        End If
                End Select

                '...Default-Werte
                If IsDefaultValueField(Table, Fields(indexField)) = True Then
                    bFlag = False
                    ' The comparison is trimmed and case-insensitive against the real column
                    ' names.
                    For Each indexsFields As String In FieldNames
                        If indexsFields.Trim().ToLower() = Fields(indexField).FieldName.Trim().ToLower() Then
                            bFlag = True
                            Exit For
                        End If
                    Next
                    If bFlag = False Then
                        ' A missing column still takes its step so the progress total is reached.
                        PerfomProgressStep() : Continue For
                    End If

                    'aktualisieren...
                    WhereStrings = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", Table.TableName, Fields(indexField).FieldName & " IS NULL", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                    ' The last argument of this count differs from the first pass (True here,
                    ' False there); a zero count just advances progress.
                    If WhereStrings = 0 Then PerfomProgressStep() : Continue For

                    If Progress IsNot Nothing Then
                        ' The footer is shown only for more than 100000 NULL rows. Otherwise it is
                        ' hidden so an earlier field's text does not linger.
                        If WhereStrings > 100000 Then
                            With Progress
                                .FooterText = "Aktualisiere Werte: " & Table.TableName & "." & Fields(indexField).FieldName
                                .IsShowFooterText = True
                            End With
                        Else
                            Progress.IsShowFooterText = False
                        End If
                    End If

                    _LastDebugInfo = "DoWork_DefaultValues: UpdateFieldValues (" & Table.TableName & "." & Fields(indexField).FieldName & ")"
                    Select Case Fields(indexField).DataType.FullName.ToLower.Trim
                        Case "system.boolean"
                            ' Boolean and integer defaults are written as given, as an SQL
                            ' literal.
                            _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, Table.TableName, Fields(indexField).FieldName, Fields(indexField).DefaultValue, Fields(indexField).FieldName & " IS NULL", 2500, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Nothing, True)
                        Case "system.integer", "system.int", "system.int32", "system.int64"
                            _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, Table.TableName, Fields(indexField).FieldName, Fields(indexField).DefaultValue, Fields(indexField).FieldName & " IS NULL", 2500, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Nothing, True)
                        Case "system.string"
                            ' String defaults are wrapped in single quotes.
                            _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, Table.TableName, Fields(indexField).FieldName, "'" & Fields(indexField).DefaultValue & "'", Fields(indexField).FieldName & " IS NULL", 2500, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Nothing, True)
                    End Select
                    ' Types not listed above get no update but still take their step.
                    PerfomProgressStep()
                End If
            Next
        Next

        RaiseEvent LogAction("DoWork_DefaultValues: Fertiggestellt") 'ClearMessages...
        Return True

    End Function

    ''' <summary>
    ''' Returns True on every path that completes. It sets Flag_Visible to the connection's true
    ''' value wherever it is 0 or NULL.
    ''' </summary>
    Private Function DoWork_SetVisibleOn() As Boolean

        'Check InputData
        Dim ProgressStepsSum As Integer = 0
        If IsShowProgress = True And Progress IsNot Nothing Then
            ' Cancelling is switched off before any table is touched.
            Progress.AllowCancel = False
        End If


        'SetProgress
        Dim Tables As clsTables = New clsTables
        For Index As Integer = 0 To Tables.Count - 1
            ' One step per table that has the visibility flag.
            If Tables(Index).HasFlagVisible = True Then ProgressStepsSum += 1
        Next
        SetProgressData("Sichtbarkeit wird gesetzt... Bitte warten...", 0, ProgressStepsSum, 0)

        'Tabellen
        For TIndex As Integer = 0 To Tables.Count - 1
            If Tables(TIndex).HasFlagVisible = True Then
                'Attribute...
                Select Case DataBase.DBMS
                    Case eDBMS.eOracle, eDBMS.eOracle
                        ' Oracle goes through UpdateFieldValue; every other DBMS runs a plain
                        ' UPDATE. Both use the same condition and the FormatBoolean(True) value
                        ' for this connection.
                        _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, Tables(TIndex).TableName, "Flag_Visible", CStr(NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection)), "Flag_Visible=0 OR Flag_Visible IS NULL", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Nothing, True)
                    Case Else
                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE " & Tables(TIndex).TableName & " SET Flag_Visible=" & CStr(NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection)) & " WHERE Flag_Visible=0 OR Flag_Visible IS NULL", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                End Select

                ' Calls PerformStep directly instead of PerfomProgressStep, and only when Progress
                ' exists.
                If Progress IsNot Nothing Then Progress.PerformStep()
            End If
        Next

        ' Runs once, after all flagged tables have been updated.
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.auto)

        Return True

    End Function

#End Region

End Class
