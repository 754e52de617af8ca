' Prepares exported table data before it is written out. CopyDataset filters and anonymises rows
' according to the table and the export settings, updates the progress display, and hands the
' result to CopyDataset_Ex only while the export is still running. GUIDs of tblDaten/tblTrash rows
' removed because of their Verwendung are collected in _GUIDs_Daten_Exclude_Verwendung, and the
' later calls for dependent tables read that list, so tblDaten and tblTrash must be passed in
' first. InsertFileParents looks up parent GUIDs in tblFilesMapping in batches, and SetValue_MBCE
' writes one column of a SQL Server Compact record, either from a row or from a literal string.
' The progress handlers mirror the dialog's percentage and cancel button on the Windows taskbar,
' and they set the _WorkState that CopyDataset checks.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Data.OleDb
Imports System.Data.SqlServerCe
Imports NORNERIO.MultiBaseCS.Interfaces.clsEnums
Imports System.Data.SqlClient
Imports Npgsql.TypeMapping
Imports NORNERIO.MultiBaseCS.BaseClasses.clsDatabase
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports NORNERIO.MultiBaseCS.BaseClasses.GUIDCollectionTypes

Partial Friend Class clsExport_MBCS_MultiBaseCS



    Public Delegate Sub WorkCanceledEventHandler()
    Public Delegate Sub WorkDoneEventHandler()
    Public Delegate Sub WorkErrorEventHandler()

    ''' <summary>
    ''' Collects into GUIDs_FilesParents those GUID_Parent values of tblFilesMapping that match the
    ''' given GUIDs, querying in batches so that no IN list grows much past MaxQueryLength. Empty
    ''' input GUIDs are skipped and empty results are not added; any error is rethrown wrapped,
    ''' otherwise it returns True.
    ''' </summary>
    Private Function InsertFileParents(ByRef GUIDs_Parents As List(Of String)) As Boolean
        Dim sbSQL As New Text.StringBuilder

        Dim oDataset As DataSet = Nothing

        Dim iCount As Integer

        Dim i As Integer
        Try
            iCount = GUIDs_Parents.Count - 1
            i = 0

            ' Each non-empty GUID is appended to the pending comma-separated IN list, and after
            ' the append the batch is queried once the text exceeds MaxQueryLength or the loop is
            ' at the final index, then the builder is cleared. E.g. with a limit of 100 and
            ' formatted entries of 40 characters, the lengths run 40, 81, 122, so three GUIDs go
            ' into one query.
            For i = 0 To iCount Step 1
                If GUID_Empty(GUIDs_Parents(i)) = True Then Continue For

                If sbSQL.Length > 0 Then sbSQL.Append(",")
                sbSQL.Append(FormatGUID(GUIDs_Parents(i), Application.Database.OLEDBConnection, ",", True))

                If sbSQL.Length > Application.Database.MaxQueryLength OrElse i = GUIDs_Parents.Count - 1 Then
                    oDataset = Application.Database.GetDataset("SELECT GUID_Parent AS GUID_Parent FROM tblFilesMapping WHERE GUID_Parent IN (" & sbSQL.ToString & ")")
                    sbSQL.Clear()

                    For Each oRow As DataRow In oDataset.Tables(0).Rows
                        If GUID_Empty(NZ(oRow("GUID_Parent"), "").ToString) = True Then
                            'In diesem Fall wurde das Element nicht abgerufen und steht somit nicht zur Verfühgung!
                        Else
                            GUIDs_FilesParents.Add(NZ(oRow("GUID_Parent"), "").ToString)
                        End If
                    Next

                End If

            Next i
            Return True
        Catch ex As Exception
            Throw New Exception("Elternelemente (Files) konnten nicht in die Tabelle (tblFilesMapping) eingefügt werden.", ex)
        Finally
            DisposeDataset(oDataset)
        End Try
    End Function
    ''' <summary>
    ''' Filters and anonymises the rows of oDataset for the given table, updates the progress text
    ''' and forwards the result to CopyDataset_Ex, passing on its return value. A missing dataset,
    ''' or one with no table or no rows, counts as success and returns True; a _WorkState other than
    ''' InProgress returns False without copying. The dataset is disposed in Finally on every path,
    ''' so callers must not use it afterwards.
    ''' </summary>
    Private Function CopyDataset(ByRef oDataset As DataSet, ByRef Table As clsTables.eTables, PerformProgressSteps As Boolean) As Boolean
        Try

            If oDataset Is Nothing Then Return True
            If oDataset.Tables.Count = 0 Then Return True
            If oDataset.Tables(0).Rows.Count = 0 Then Return True

            Dim Daten_ID_Art As Integer
            Dim iID_Verwendung As Integer
            Select Case Table
                Case clsTables.eTables.tblDaten, clsTables.eTables.tblTrash
                    'Nun untersuchen wir die Daten auf ihre Verwendung -> ggf. Exclude
                    If Properties.IsUseVerwendung = True Then
                        ' Runs backwards because RemoveAt shifts later rows down, and a forward
                        ' loop would skip the row after each removal. The Verwendung comes from
                        ' the row; if that is 0 it comes from the Art's setting for the current
                        ' Bundesland, and if that is also 0 it falls back to 1.
                        For z = oDataset.Tables(0).Rows.Count - 1 To 0 Step -1
                            Daten_ID_Art = NZ(oDataset.Tables(0).Rows(z)("ID_Art"), 0)
                            iID_Verwendung = NZ(oDataset.Tables(0).Rows(z)("ID_Verwendung"), 0)
                            If iID_Verwendung = 0 Then
                                iID_Verwendung = Application.NetObjects.ArtData.ArtDataVerwendung(Daten_ID_Art).Get_ID_Verwendung(Application.System.Bundesland)
                            End If
                            If iID_Verwendung = 0 Then
                                iID_Verwendung = 1
                            End If
                            ' In the internal export, rows whose Verwendung equals
                            ' NurBehoerdenintern are removed and recorded. In any other export,
                            ' rows with NurBehoerdenintern or the value 4 are removed and
                            ' recorded. Recorded GUIDs are normalised with FormatGUID_Std, so
                            ' later lookups for dependent tables compare like with like.
                            If Properties.IsExportBehoerdenintern Then
                                If iID_Verwendung <> NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerwendung.NurBehoerdenintern Then

                                Else
                                    '
                                    'Zugleich sammeln, welche GUID_Daten nicht zu übernehmen sind
                                    '
                                    _GUIDs_Daten_Exclude_Verwendung.Add(FormatGUID_Std(NZ(oDataset.Tables(0).Rows(z)("GUID_Daten"), "").ToString))
                                    oDataset.Tables(0).Rows.RemoveAt(z)
                                End If
                            Else
                                If iID_Verwendung = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eVerwendung.NurBehoerdenintern OrElse iID_Verwendung = 4 Then
                                    '
                                    'Wenn zurzeit alle außer Behördeninterne exportiert werden sollen, dann müssen die o.g. Datensätze entfernt werden.
                                    'Zugleich sammeln, welche GUID_Daten nicht zu übernehmen sind.
                                    '
                                    _GUIDs_Daten_Exclude_Verwendung.Add(FormatGUID_Std(NZ(oDataset.Tables(0).Rows(z)("GUID_Daten"), "").ToString))
                                    oDataset.Tables(0).Rows.RemoveAt(z)
                                End If
                            End If
                        Next
                    End If
                    ' A non-empty observer reference is replaced by one fixed GUID, while an empty
                    ' one stays empty, so rows without an observer keep that state.
                    If Properties.Remove_Beobachter = True Then
                        For Each oRow As DataRow In oDataset.Tables(0).Rows
                            If GUID_Empty(NZ(oRow("GUID_Beobachter"), "").ToString) = True Then
                            Else
                                oRow("GUID_Beobachter") = New Guid("{B9EE646A-4AC4-496F-A132-85005102F8EC}")
                            End If
                        Next
                    End If
                    ' Same replacement rule as for GUID_Beobachter, applied to the determiner
                    ' reference.
                    If Properties.Remove_Bestimmer = True Then
                        For Each oRow As DataRow In oDataset.Tables(0).Rows
                            If GUID_Empty(NZ(oRow("GUID_Bestimmer"), "").ToString) = True Then
                            Else
                                oRow("GUID_Bestimmer") = New Guid("{B9EE646A-4AC4-496F-A132-85005102F8EC}")
                            End If
                        Next
                    End If
                    ' Only non-blank remarks get the placeholder, so an empty Bemerkung is not
                    ' turned into one that looks removed.
                    If Properties.Remove_Bemerkung = True Then
                        For Each oRow As DataRow In oDataset.Tables(0).Rows
                            If NZ(oRow("Bemerkung"), "").ToString.Trim <> "" Then
                                oRow("Bemerkung") = "[Inhalt beim Export entfernt]"
                            End If
                        Next
                    End If
                    ' A free-text location (no GUID_Ort) only has its text replaced. A linked
                    ' location is pointed at the fixed GUID, flagged as Basisort, and has its text
                    ' replaced as well.
                    If Properties.Remove_Ortsbezeichnung = True Then
                        For Each oRow As DataRow In oDataset.Tables(0).Rows
                            If GUID_Empty(NZ(oRow("GUID_Ort"), "").ToString) = True Then
                                If NZ(oRow("Ortsbezeichnung"), "").ToString.Trim <> "" Then
                                    oRow("Ortsbezeichnung") = "[Inhalt beim Export entfernt]"
                                End If
                            Else
                                oRow("GUID_Ort") = New Guid("{B9EE646A-4AC4-496F-A132-85005102F8EC}")
                                oRow("Flag_Basisort") = True
                                oRow("Ortsbezeichnung") = "[Inhalt beim Export entfernt]"
                            End If
                        Next
                    End If

                ' Dependent tables drop rows whose GUID_Daten was excluded above. The list is
                ' filled only in the tblDaten/tblTrash case, so it takes effect only if those
                ' tables were processed earlier in the same export.
                Case clsTables.eTables.tblDatenAnzahl, clsTables.eTables.tblDetails, clsTables.eTables.tblDatenZusatz,
                     clsTables.eTables.tblKorrekturElemente, clsTables.eTables.tblKorrekturInformationen,
                     clsTables.eTables.tblRingnummerHistory, clsTables.eTables.tblRingnummerAlias, clsTables.eTables.tblRinge, clsTables.eTables.tblRingausgabe
                    For z = oDataset.Tables(0).Rows.Count - 1 To 0 Step -1
                        If _GUIDs_Daten_Exclude_Verwendung.Contains(FormatGUID_Std(NZ(oDataset.Tables(0).Rows(z)("GUID_Daten"), "").ToString)) = True Then
                            oDataset.Tables(0).Rows.RemoveAt(z)
                        End If
                    Next

                ' Clears the personal contact columns. The Exchange edition keeps Ort and eMail,
                ' while the other editions clear these too.
                Case clsTables.eTables.tblBeobachter
                    If Application.Version.AppEdition = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppEdition.Exchange Then
                        For Each oRow As DataRow In oDataset.Tables(0).Rows
                            oRow("PLZ") = DBNull.Value
                            oRow("Strasse") = DBNull.Value
                            oRow("Telefon") = DBNull.Value
                            oRow("Mobil") = DBNull.Value
                            oRow("Fax") = DBNull.Value
                            oRow("Namenszusatz") = DBNull.Value
                            oRow("Geburtsdatum") = DBNull.Value
                            oRow("AdresseAlternativ") = DBNull.Value
                        Next
                    Else
                        For Each oRow As DataRow In oDataset.Tables(0).Rows
                            oRow("PLZ") = DBNull.Value
                            oRow("Ort") = DBNull.Value
                            oRow("Strasse") = DBNull.Value
                            oRow("Telefon") = DBNull.Value
                            oRow("Mobil") = DBNull.Value
                            oRow("eMail") = DBNull.Value
                            oRow("Fax") = DBNull.Value
                            oRow("Namenszusatz") = DBNull.Value
                            oRow("Geburtsdatum") = DBNull.Value
                            oRow("AdresseAlternativ") = DBNull.Value
                        Next
                    End If


                ' In this table the link to the excluded record is held in GUID_Item rather than
                ' GUID_Daten.
                Case clsTables.eTables.tblFFHLRTBewertung
                    For z = oDataset.Tables(0).Rows.Count - 1 To 0 Step -1
                        If _GUIDs_Daten_Exclude_Verwendung.Contains(FormatGUID_Std(NZ(oDataset.Tables(0).Rows(z)("GUID_Item"), "").ToString)) = True Then
                            oDataset.Tables(0).Rows.RemoveAt(z)
                        End If
                    Next
            End Select

            ' For ONLINE, a footer with the row count is shown only when a progress dialog exists
            ' and data is sent synchronously, and DoEvents lets it repaint before the send. Other
            ' export types show the table name as extra text, or clear that text for tables not
            ' listed.
            Select Case ExportType

                Case eExportType.ONLINE
                    Select Case Table
                        Case clsTables.eTables.tblDaten, clsTables.eTables.tblTrash, clsTables.eTables.tblTempDaten,
                         clsTables.eTables.tblDatenAnzahl, clsTables.eTables.tblDetails, clsTables.eTables.tblFiles,
                         clsTables.eTables.tblDatenZusatz
                            'Zurzeit wird nur der Online-Speicher unterstützt.
                            If _Progress IsNot Nothing Then
                                If Properties.MBCSStorage_SendDataAsync = False Then
                                    _Progress.FooterText = "Sende Daten zum Online-Speicher (" & oDataset.Tables(0).Rows.Count & " Datensätze)"
                                    _Progress.IsShowFooterText = True
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            End If

                    End Select
                Case Else

                    Select Case Table
                        Case clsTables.eTables.tblDetails
                            ShowProgressExtraText("Verarbeite Tabelle: tblDetails")
                        Case clsTables.eTables.tblDatenAnzahl
                            ShowProgressExtraText("Verarbeite Tabelle: tblDatenAnzahl")
                        Case clsTables.eTables.tblDatenZusatz
                            ShowProgressExtraText("Verarbeite Tabelle: tblDatenZusatz")
                        Case clsTables.eTables.tblTrash
                            ShowProgressExtraText("Verarbeite Tabelle: tblTrash")
                        Case clsTables.eTables.tblGeometrieDetails
                            ShowProgressExtraText("Verarbeite Tabelle: tblGeometrieDetails")
                        Case clsTables.eTables.tblGeometrieShapeData
                            ShowProgressExtraText("Verarbeite Tabelle: tblGeometrieShapeData")
                        Case clsTables.eTables.tblKorrekturInformationen
                            ShowProgressExtraText("Verarbeite Tabelle: tblKorrekturInformationen")
                        Case clsTables.eTables.tblKorrekturElemente
                            ShowProgressExtraText("Verarbeite Tabelle: tblKorrekturElemente")
                        Case clsTables.eTables.tblRingnummerHistory
                            ShowProgressExtraText("Verarbeite Tabelle: tblRingnummerHistory")
                        Case clsTables.eTables.tblRingnummerAlias
                            ShowProgressExtraText("Verarbeite Tabelle: tblRingnummerAlias")
                        Case clsTables.eTables.tblRinge
                            ShowProgressExtraText("Verarbeite Tabelle: tblRinge")
                        Case clsTables.eTables.tblRingausgabe
                            ShowProgressExtraText("Verarbeite Tabelle: tblRingausgabe")
                        Case clsTables.eTables.tblFFHLRTBewertungArten
                            ShowProgressExtraText("Verarbeite Tabelle: tblFFHLRTBewertungArten")
                        Case Else
                            ShowProgressExtraText("")
                    End Select
            End Select
            ' _WorkState leaves InProgress when the user confirms the cancel question in
            ' _Progress_CancelClicked, so the check stops copying before this table is written.
            If _WorkState <> eExportState.InProgress Then
                Return False
            Else
                Return CopyDataset_Ex(oDataset, Table, PerformProgressSteps)
            End If

        Catch ex As Exception
            Throw New Exception("Ein Dataset konnte nicht erfolgreich kopiert werden.", ex)
        Finally
            ' Runs after exceptions and early returns as well, and hides the footer so the next
            ' table does not show a stale row count.
            NORNERIO.Standard.Components.clsGlobalFunctions.DisposeDataset(oDataset)
            If _Progress IsNot Nothing Then
                If _Progress.IsShowFooterText = True Then
                    _Progress.IsShowFooterText = False
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes one column of a SQL Server Compact updatable record. "##NULLVALUE##" stores DBNull,
    ''' "##NOVALUE##" leaves the column as it is, a blank value copies the same-named column from
    ''' oRow, and any other text is converted according to the column's type. Numbers and dates are
    ''' set only when they pass IsNumber or IsDate; otherwise the column keeps its current value.
    ''' </summary>
    Private Sub SetValue_MBCE(ByRef oResultSet As SqlCeResultSet, ByRef oRecord As SqlCeUpdatableRecord, ColumnIndex As Integer, ByRef oRow As DataRow, sValue As String)
        Dim DataType As String
        Dim Bytes() As Byte = Nothing
        Dim gTEMP As Guid = Nothing
        ' The type name is lowercased, and every Case literal is lowercased as well, so "INT" and
        ' "Int" both match the integer branch.
        DataType = oResultSet.GetDataTypeName(ColumnIndex).ToLower
        Try
            Select Case sValue.Trim
                Case "##NULLVALUE##"
                    oRecord.SetValue(ColumnIndex, DBNull.Value)
                Case "##NOVALUE##"
                Case ""
                    ' sValue is overwritten with the row's value, so an error message for this
                    ' branch shows the value that was actually read.
                    sValue = NZ(oRow.Item(oResultSet.GetName(ColumnIndex)), "").ToString
                    Select Case DataType
                        Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRow.Item(oResultSet.GetName(ColumnIndex))) Then oRecord.SetInt32(ColumnIndex, oRow.Item(oResultSet.GetName(ColumnIndex)))
                        Case "Double".ToLower, "Single".ToLower, "Float".ToLower
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRow.Item(oResultSet.GetName(ColumnIndex))) Then oRecord.SetDouble(ColumnIndex, oRow.Item(oResultSet.GetName(ColumnIndex)))
                        Case "Numeric".ToLower, "Decimal".ToLower
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRow.Item(oResultSet.GetName(ColumnIndex))) Then oRecord.SetDecimal(ColumnIndex, oRow.Item(oResultSet.GetName(ColumnIndex)))
                        Case "GUID".ToLower, "Uniqueidentifier".ToLower
                            ' On PostgreSQL the source value is converted through its text form
                            ' into a Guid; other DBMS pass the row value directly to SetGuid.
                            Select Case _App.Database.DBMS
                                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                                    gTEMP = New Guid(oRow.Item(oResultSet.GetName(ColumnIndex)).ToString)
                                    oRecord.SetGuid(ColumnIndex, gTEMP)
                                Case Else
                                    oRecord.SetGuid(ColumnIndex, oRow.Item(oResultSet.GetName(ColumnIndex)))
                            End Select
                        Case "Boolean".ToLower, "Bit".ToLower
                            oRecord.SetBoolean(ColumnIndex, oRow.Item(oResultSet.GetName(ColumnIndex)))
                        Case "Datetime".ToLower, "Date".ToLower
                            If IsDate(oRow.Item(oResultSet.GetName(ColumnIndex))) Then oRecord.SetDateTime(ColumnIndex, oRow.Item(oResultSet.GetName(ColumnIndex)))
                        Case "Image".ToLower
                            Bytes = oRow.Item(oResultSet.GetName(ColumnIndex))
                            oRecord.SetValue(ColumnIndex, Bytes)
                        Case Else
                            oRecord.SetString(ColumnIndex, oRow.Item(oResultSet.GetName(ColumnIndex)).ToString)
                    End Select

                Case Else
                    Select Case DataType
                        ' Literal example: "  42 " is trimmed to "42", passes IsNumber and is
                        ' stored via SetInt32 as 42; text that fails IsNumber leaves the column
                        ' untouched.
                        Case "Int".ToLower, "Int32".ToLower, "Int64".ToLower, "Byte".ToLower
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then oRecord.SetInt32(ColumnIndex, CInt(StringToInteger(sValue.Trim, "")))
                        Case "Double".ToLower, "Single".ToLower, "Float".ToLower
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then oRecord.SetDouble(ColumnIndex, StringToDouble(sValue.Trim, ""))
                        Case "Numeric".ToLower, "Decimal".ToLower
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then oRecord.SetDecimal(ColumnIndex, CDec(StringToDouble(sValue.Trim, "")))
                        Case "GUID".ToLower, "Uniqueidentifier".ToLower
                            gTEMP = New Guid(sValue)
                            oRecord.SetGuid(ColumnIndex, gTEMP)
                        Case "Boolean".ToLower, "Bit".ToLower
                            ' A literal boolean is taken only when it is numeric, so "1" becomes
                            ' True and "0" becomes False through CBool.
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then oRecord.SetBoolean(ColumnIndex, CBool(sValue.Trim))
                        Case "Datetime".ToLower, "Date".ToLower
                            If IsDate(sValue.Trim) Then oRecord.SetDateTime(ColumnIndex, CDate(sValue.Trim))
                        Case "Image".ToLower
                            StringToByteArray(sValue.Trim)
                            oRecord.SetValue(ColumnIndex, Bytes)
                        Case Else
                            oRecord.SetString(ColumnIndex, sValue.Trim)
                    End Select

            End Select
            If Bytes IsNot Nothing Then Bytes = Nothing
        Catch ex As Exception
            ' The message names the field and the value, which for a blank sValue is the value
            ' taken from oRow.
            Throw New Exception("Ein Wert konnte nicht gesetzt werden. Fieldname: " & oResultSet.GetName(ColumnIndex) & ", Wert: " & sValue.ToString, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Pauses the taskbar indicator while asking for confirmation. On Yes, _WorkState becomes
    ''' CancelQuestioned, which makes CopyDataset return False, and the dialog is closed, with
    ''' DoEvents letting the close be processed. The last line sets the indicator back to Normal
    ''' after either answer.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Paused, _App.System.MainWindow.Handle)
        If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _WorkState = eExportState.CancelQuestioned
            _Progress.CloseProgress()
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
            System.Windows.Forms.Application.DoEvents()
        End If
        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
    End Sub

    ''' <summary>
    ''' Shows the dialog's progress on the taskbar as a value out of 100, so value is expected as a
    ''' percentage. CInt rounds half to even, e.g. 42.5 becomes 42 and 43.5 becomes 44.
    ''' </summary>
    Private Sub _Progress_Progress(value As Single) Handles _Progress.Progress

        TaskbarManager.Instance.SetProgressValue(CInt(value), 100, _App.System.MainWindow.Handle)
    End Sub

End Class
