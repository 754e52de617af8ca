' Checks place rows (tblGeometrie) and observation rows (tblDaten) of the shared _Dataset, applies
' user-defined rules to place rows, and writes usage values for observations back to the database.
' Do_CheckOrte and Do_CheckBeobachtungen first validate the dataset and required tables, then run
' the table-level checks, size the progress bar and hand over to the row loops, which call the
' per-row checks. All findings go into _Errors as clsCheck_MBCS_Item entries. _Counter, _Progress
' and _WorkState are shared by every loop, so a cancel request stops whichever loop is running at
' the next row.
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NetTopologySuite.Geometries
Imports System.Text
Imports Syncfusion.Pdf
Imports Syncfusion.Drawing
Imports Syncfusion.Pdf.Graphics

Partial Public Class clsCheck_MBCS

    ''' <summary>
    ''' Evaluates one user rule against one place row and adds an error only if the row satisfies
    ''' every field condition and every spatial condition; each condition that does not hold leaves
    ''' through Exit Sub without adding anything. A condition that is skipped (missing column,
    ''' non-numeric value, several values for a numeric comparison) counts as satisfied, so the next
    ''' condition decides.
    ''' </summary>
    Private Sub Do_CheckOrte_Row_UserCheck(UserCheck As clsUserCheck, oRow As DataRow, GUID_Ort As String, oGeometry As Geometry)

        Dim sVal As String = ""
        Dim sValCheck As String = ""
        Dim Values As List(Of String)

        Dim bFieldFound As Boolean = False
        Dim bProp As Boolean

        Dim chieldrows As DataRow()

        Dim dDist As Double = 0.0
        Dim ErrorFieldValue As String = ""
        Dim sDummy As String = ""

        ' Rules of any other mode are ignored here, so callers may pass every user rule without
        ' filtering.
        Select Case UserCheck.Modus
            Case clsUserCheck.eModus.Orte
                'nur vorhandene Properties prüfen

            Case Else
                Exit Sub
        End Select

        ' The conditions are ANDed: processing reaches the error only if no condition below
        ' triggers Exit Sub.
        For Each oFieldValue As clsUserCheck_FieldValue In UserCheck.FieldValues_Orte

            bFieldFound = False
            Values = oFieldValue.ValueList

            Select Case oFieldValue.Fieldname.Trim.ToLower

                ' ID_Zusatzinfo is not a column of the place row; it is looked up in the detail
                ' child rows, and a detail counts only if its Wert is not blank.
                Case "ID_Zusatzinfo".ToLower

                    chieldrows = oRow.GetChildRows("Relation_tblGeometrie_tblGeometrieDetails")

                    ' Only the first child row's table is inspected, because all child rows share
                    ' one table; with no child rows the check continues and bFieldFound stays
                    ' False.
                    If chieldrows.Count > 0 AndAlso Not chieldrows(0).Table.Columns.Contains("ID_Zusatzinfo") Then Continue For

                    For Each sVal In Values

                        ' Non-numeric list entries are ignored, because the comparison below needs
                        ' CInt.
                        If Not IsNumber(sVal.Trim) Then Continue For

                        For Each oRow_Details As DataRow In chieldrows

                            If NZ(oRow_Details("ID_Zusatzinfo"), 0) = CInt(sVal.Trim) Then
                                If (NZ(oRow_Details("Wert"), "")).ToString.Trim <> "" Then
                                    bFieldFound = True
                                End If
                            End If

                        Next

                    Next

                    ' With Gleich, the rule goes on to an error only when none of the listed IDs
                    ' carries a non-blank value; with any other relation, only when at least one
                    ' does.
                    Select Case oFieldValue.Relation
                        Case BaseClasses.clsEnums.eRelation.Gleich
                            If (bFieldFound) Then Exit Sub

                        Case Else
                            If (bFieldFound = False) Then Exit Sub
                    End Select

                Case "ID_Ortstyp".ToLower

                    chieldrows = oRow.GetChildRows("Relation_tblGeometrie_tblGeometrieOrtstypen")

                    ' Same matching as the detail check above, but the presence of the place type
                    ' ID alone counts, without any value test.
                    If chieldrows.Count > 0 AndAlso Not chieldrows(0).Table.Columns.Contains("ID_Ortstyp") Then Continue For

                    For Each sVal In Values

                        If Not IsNumber(sVal.Trim) Then Continue For

                        For Each oRow_Ortstyp As DataRow In chieldrows

                            If NZ(oRow_Ortstyp("ID_Ortstyp"), 0) = CInt(sVal.Trim) Then
                                bFieldFound = True
                            End If
                        Next
                    Next

                    Select Case oFieldValue.Relation
                        Case BaseClasses.clsEnums.eRelation.Gleich
                            If (bFieldFound) Then Exit Sub

                        Case Else
                            If (bFieldFound = False) Then Exit Sub
                    End Select

                Case Else

                    bProp = False

                    ' A field the table does not have is skipped, not treated as a failed
                    ' condition.
                    If Not oRow.Table.Columns.Contains(oFieldValue.Fieldname) Then Continue For

                    ' The row value is trimmed and lower-cased, and DBNull is replaced by the
                    ' rule's DBNUllValue. The list values get the same treatment below, so text
                    ' comparisons ignore case and surrounding blanks.
                    sVal = (NZ(oRow.Item(oFieldValue.Fieldname), oFieldValue.DBNUllValue)).ToString.Trim.ToLower

                    ' GUIDs are brought into one standard format on both sides, so the same GUID
                    ' written differently still compares equal.
                    If IsGUID(sVal.Trim) Then sVal = FormatGUID_Std(sVal.Trim)

                    Select Case oFieldValue.Relation
                        Case BaseClasses.clsEnums.eRelation.GroesserGleich
                            ' The numeric relations use only the first list value; with more than
                            ' one value, or any non-numeric side, the condition is skipped and
                            ' counts as satisfied.
                            If oFieldValue.ValueList.Count > 1 Then Exit Select

                            If Not IsNumber(oFieldValue.ValueList(0)) Then Exit Select
                            If Not IsNumber(sVal) Then Exit Select

                            ' The row goes on to an error only when it breaks the relation: for
                            ' GroesserGleich with threshold 10, value 7 (7 < 10) proceeds and
                            ' value 10 exits.
                            If (CInt(sVal) < CInt(oFieldValue.ValueList(0))) Then
                                bFieldFound = True
                            End If

                            If Not bFieldFound Then Exit Sub

                        Case BaseClasses.clsEnums.eRelation.Groesser
                            If oFieldValue.ValueList.Count > 1 Then Exit Select

                            If Not IsNumber(oFieldValue.ValueList(0)) Then Exit Select
                            If Not IsNumber(sVal) Then Exit Select

                            ' Value 10 against threshold 10 proceeds, because 10 > 10 is False;
                            ' value 11 exits.
                            If (CInt(sVal) > CInt(oFieldValue.ValueList(0))) = False Then
                                bFieldFound = True
                            End If

                            If Not bFieldFound Then Exit Sub

                        Case BaseClasses.clsEnums.eRelation.Kleiner
                            If oFieldValue.ValueList.Count > 1 Then Exit Select

                            If Not IsNumber(oFieldValue.ValueList(0)) Then Exit Select
                            If Not IsNumber(sVal) Then Exit Select

                            ' Proceeds when the value is at least the threshold, e.g. 10 or 12
                            ' against 10; 9 exits.
                            If (CInt(sVal) < CInt(oFieldValue.ValueList(0))) = False Then
                                bFieldFound = True
                            End If

                            If Not bFieldFound Then Exit Sub

                        Case BaseClasses.clsEnums.eRelation.KleinerGleich
                            If oFieldValue.ValueList.Count > 1 Then Exit Select

                            If Not IsNumber(oFieldValue.ValueList(0)) Then Exit Select
                            If Not IsNumber(sVal) Then Exit Select

                            ' Proceeds only when the value is above the threshold.
                            If (CInt(sVal) > CInt(oFieldValue.ValueList(0))) Then
                                bFieldFound = True
                            End If

                            If Not bFieldFound Then Exit Sub

                        ' Proceeds only if the value equals none of the listed values.
                        Case BaseClasses.clsEnums.eRelation.Gleich

                            For Each sValCheck In Values
                                sDummy = sValCheck.Trim.ToLower
                                If IsGUID(sDummy) Then sDummy = FormatGUID_Std(sDummy)

                                If sVal = sDummy Then
                                    bFieldFound = True
                                End If
                            Next

                            If bFieldFound Then Exit Sub

                        ' Unlike Gleich, this proceeds when the value contains at least one listed
                        ' value; e.g. "waldrand" contains "wald".
                        Case BaseClasses.clsEnums.eRelation.Enthaelt
                            For Each sValCheck In Values
                                sDummy = sValCheck.Trim.ToLower
                                If IsGUID(sDummy) Then sDummy = FormatGUID_Std(sDummy)

                                If sVal = sDummy Or sVal.Contains(sDummy) Then
                                    bFieldFound = True
                                End If
                            Next

                            If Not bFieldFound Then Exit Sub

                        ' Proceeds only if the value contains none of the listed values.
                        Case BaseClasses.clsEnums.eRelation.EnthaeltNicht
                            For Each sValCheck In Values
                                sDummy = sValCheck.Trim.ToLower
                                If IsGUID(sDummy) Then sDummy = FormatGUID_Std(sDummy)

                                If sVal = sDummy Or sVal.Contains(sDummy) Then
                                    bFieldFound = True
                                End If
                            Next

                            If bFieldFound Then Exit Sub

                        ' Proceeds when the value starts with at least one listed value.
                        Case BaseClasses.clsEnums.eRelation.BeginntMit
                            For Each sValCheck In Values
                                sDummy = sValCheck.Trim.ToLower
                                If IsGUID(sDummy) Then sDummy = FormatGUID_Std(sDummy)

                                If (sVal = sDummy Or sVal.StartsWith(sDummy)) Then
                                    bFieldFound = True
                                End If
                            Next

                            If Not bFieldFound Then Exit Sub

                        ' Proceeds only if the value starts with none of the listed values.
                        Case BaseClasses.clsEnums.eRelation.BeginntNichtMit
                            For Each sValCheck In Values
                                sDummy = sValCheck.Trim.ToLower
                                If IsGUID(sDummy) Then sDummy = FormatGUID_Std(sDummy)

                                If (sVal = sDummy Or sVal.StartsWith(sDummy)) Then
                                    bFieldFound = True
                                End If
                            Next

                            If (bFieldFound) Then Exit Sub

                        ' Any other relation proceeds when the value equals at least one listed
                        ' value.
                        Case Else
                            For Each sValCheck In Values
                                sDummy = sValCheck.Trim.ToLower
                                If IsGUID(sDummy) Then sDummy = FormatGUID_Std(sDummy)

                                If sVal = sDummy Then
                                    bFieldFound = True
                                End If
                            Next

                            If Not bFieldFound Then Exit Sub
                    End Select

            End Select

        Next

        ' Without a geometry, or with no spatial conditions, the spatial part is skipped and the
        ' field conditions alone decide.
        If Not oGeometry Is Nothing Then

            If UserCheck.SpatialValues_Orte.Count > 0 Then
                ' Distances are measured only after a successful projection from 4326 to 3857, so
                ' they are compared in that projection's units. If projection fails, every spatial
                ' condition is skipped and the error is still added.
                If Application.NetObjects.Projection.ProjectGeometry(oGeometry, 4326, 3857) Then
                    For Each oSpatialCheck As clsUserCheck_SpatialValue In UserCheck.SpatialValues_Orte
                        For Each oSpatialCheck_Geometrie As Geometry In oSpatialCheck.GeometrieList

                            dDist = oGeometry.Distance(oSpatialCheck_Geometrie)

                            ' A limit of -1 or less disables that bound. Every reference geometry
                            ' must lie strictly inside the enabled bounds; with MinDistance 100
                            ' and MaxDistance 500, distances 200 and 600 exit at the second
                            ' geometry (600 >= 500), so no error is added.
                            If oSpatialCheck.MaxDistance > -1 AndAlso dDist >= oSpatialCheck.MaxDistance Then
                                Exit Sub
                            End If

                            If oSpatialCheck.MinDistance > -1 AndAlso dDist <= oSpatialCheck.MinDistance Then
                                Exit Sub
                            End If

                        Next
                    Next

                End If
            End If
        End If

        'Fehler hinzufügen
        ErrorFieldValue = UserCheck.ErrorFieldValue

        ' The rule's fixed ErrorFieldValue is replaced by the row's own value when the rule names
        ' a column the table has; a null there becomes "".
        If UserCheck.ErrorFieldValueFieldName.Trim <> "" Then
            If oRow.Table.Columns.Contains(UserCheck.ErrorFieldValueFieldName.Trim) Then
                ErrorFieldValue = NZ(oRow.Item(UserCheck.ErrorFieldValueFieldName.Trim), "")
            End If
        End If

        ' The place's GUID_Ort is the key, so each rule that matches produces one entry per place.
        Me._Errors.Add(New clsCheck_MBCS_Item With
                       {.ErrorMsg = UserCheck.Message,
                        .TableName = UserCheck.TableName,
                        .CheckGroup = UserCheck.Caption,
                        .ErrorFieldName = UserCheck.ErrorFieldName,
                        .ErrorFieldValue = ErrorFieldValue,
                        .ErrorMsgShort = UserCheck.MessageShort,
                        .KeyFieldName = "GUID_Ort",
                        .KeyValue = GUID_Ort,
                        .Type = BaseClasses.clsEnums.eCheckMBCSItemType.UserChecks_Orte})

    End Sub

    ''' <summary>
    ''' Runs the per-row place check over tblGeometrie while keeping the UI responsive and honouring
    ''' cancellation.
    ''' </summary>
    Private Sub Do_CheckOrte_Rows()

        Dim oRow As DataRow

        If Not _Dataset.Tables.Contains("tblGeometrie") Then Exit Sub
        ' An empty table returns without touching counters or progress.
        If _Dataset.Tables("tblGeometrie").Rows.Count = 0 Then Exit Sub

        _Counter = 0

        For Each oRow In _Dataset.Tables("tblGeometrie").Rows
            If Not _Progress Is Nothing Then _Progress.PerformStep()

            _Counter = _Counter + 1
            ' DoEvents runs after about every thousandth of the rows: with 50,000 rows the limit
            ' is 50, so it runs every 51 rows. Below 1,000 rows the limit is under 1, so it runs
            ' after every row.
            If _Counter > _Dataset.Tables("tblGeometrie").Rows.Count / 1000 Then
                _Counter = 0
                System.Windows.Forms.Application.DoEvents()
            End If

            ' NoWork stops silently. CancelQuestioned switches to NoWork and raises WorkCanceled
            ' once, so any later loop that reads _WorkState stops too.
            Select Case _WorkState
                Case clsEnums.eExportState.NoWork
                    Exit Sub

                Case clsEnums.eExportState.CancelQuestioned
                    _WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()
                    Exit Sub
            End Select

            ' The counter is raised before the row check, so it counts rows visited, not rows
            ' without errors.
            _CheckData.Count_Orte = _CheckData.Count_Orte + 1
            Do_CheckOrte_Row(oRow)

        Next oRow

    End Sub

    ''' <summary>
    ''' Same loop as for places, over tblDaten, calling the per-row observation check.
    ''' </summary>
    Private Sub Do_CheckBeobachtungen_Rows()

        Dim oRow As DataRow

        If Not _Dataset.Tables.Contains("tblDaten") Then Exit Sub
        ' tblDatenZusatz is only required to be present, not read here.
        If Not _Dataset.Tables.Contains("tblDatenZusatz") Then Exit Sub
        If _Dataset.Tables("tblDaten").Rows.Count = 0 Then Exit Sub

        _Counter = 0

        For Each oRow In _Dataset.Tables("tblDaten").Rows
            If Not _Progress Is Nothing Then _Progress.PerformStep()

            _Counter = _Counter + 1
            If _Counter > _Dataset.Tables("tblDaten").Rows.Count / 1000 Then
                _Counter = 0
                System.Windows.Forms.Application.DoEvents()
            End If

            Select Case _WorkState
                Case clsEnums.eExportState.NoWork
                    Exit Sub

                Case clsEnums.eExportState.CancelQuestioned
                    _WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()
                    Exit Sub
            End Select

            _CheckData.Count_Beobachtungen = _CheckData.Count_Beobachtungen + 1

            Do_CheckBeobachtungen_Row(oRow)

        Next oRow

    End Sub

    ''' <summary>
    ''' The order matters: the checks need the dataset and tblGeometrie, the table check must
    ''' succeed before the rows are read, and the special checks run after all field checks.
    ''' </summary>
    Private Sub Do_CheckOrte()

        'Checkt die Orte

        'Dataset definiert?
        '------------------
        If _Dataset Is Nothing Then
            ' A missing dataset is reported as a general error entry, not thrown.
            _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Kein Dataset für die Datenprüfung vorhanden.", .TableName = "", .ErrorFieldName = "", .ErrorFieldValue = "", .KeyFieldName = "", .KeyValue = "", .Type = BaseClasses.clsEnums.eCheckMBCSItemType.Fehler})
            Exit Sub
        End If

        'Tabellen vorhanden?
        '-------------------

        If Not _Dataset.Tables.Contains("tblGeometrie") Then
            _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Die Tabelle »tblGeometrie« ist im Dataset für die Datenprüfung nicht vorhanden.", .TableName = "tblGeometrie", .ErrorFieldName = "", .ErrorFieldValue = "", .KeyFieldName = "", .KeyValue = "", .Type = BaseClasses.clsEnums.eCheckMBCSItemType.Fehler})
            Exit Sub
        End If

        If Not _Dataset.Tables.Contains("tblGeometrie") Then Exit Sub

        '-----------------------------------------------------
        'Lookuplisten noch einmal prüfen und aktualisieren...
        '-----------------------------------------------------

        If Not Do_CheckOrte_Table_Geometrie() Then
            ' A failed table check ends the whole place check, including the special checks.
            Exit Sub
        End If

        '-----------------
        'Daten überprüfen
        '-----------------

        SetProgressText("Orte: Prüfe Datenqualität")
        ' One progress step per row, matching the PerformStep calls in Do_CheckOrte_Rows.
        SetProgressValues(_Dataset.Tables("tblGeometrie").Rows.Count, 0)

        'Felder prüfen
        Do_CheckOrte_Rows()

        'Sonderbedingungen prüfen
        Do_CheckOrte_Special_OrtstypHabitat()

        ' The special checks run even if the row loop stopped on cancellation, because
        ' Do_CheckOrte_Rows returns normally in that case.
        Do_CheckOrte_Special_UGsWerkvertrag()

    End Sub

    ''' <summary>
    ''' Writes usage values for observations in two passes, each updating the in-memory rows and the
    ''' database table tblDaten. It runs only for the internal database and only when at least one
    ''' of the two update options is set.
    ''' </summary>
    Private Sub Do_UpdateBeobachtungen()

        Dim _IDs_Verwendung_Update As New List(Of String)
        Dim sb As New StringBuilder
        Dim sbCommand As String = ""
        Dim oRow As DataRow
        Dim i As Integer

        If IsCheckInternDataBase = False Then Exit Sub

        'Setzen wir nur die Verwendung??
        If (UpdateData_Verwendung = False) AndAlso (UpdateData_VerwendungSensibleArten = False) Then Exit Sub

        'Wurde eine Beobachtung verändert??
        If Not _Dataset.Tables.Contains("tblDaten") Then Exit Sub
        If _Dataset.Tables("tblDaten").Rows.Count = 0 Then Exit Sub

        'Verwendung auf »Bewertung« setzen. Wird eine Beobachtung verwendet, ist sie
        'als Minimum schon einmal bewertet worden...
        If UpdateData_Verwendung Then

            _IDs_Verwendung_Update.Clear()

            For Each oRow In _Dataset.Tables("tblDaten").Rows
                ' A null or 0 usage is treated as not set and becomes 1.
                If NZ(oRow("ID_Verwendung"), 0) = 0 Then
                    ' GUIDs are formatted for the current DBMS so they can be joined straight into
                    ' the SQL IN list below.
                    _IDs_Verwendung_Update.Add(FormatGUID(NZ(oRow("GUID_Daten"), "").ToString, Application.Database.DBMS, ",", True))

                    ' The in-memory row is changed at once, before any SQL runs. If the loop is
                    ' cancelled, rows whose batch was never sent still show 1 in memory.
                    oRow("ID_Verwendung") = 1
                End If

            Next oRow

            If _IDs_Verwendung_Update.Count > 0 Then

                SetProgressText("Beobachtungen: Aktualisiere Verwendung (1/2)")
                SetProgressValues(_IDs_Verwendung_Update.Count, 0)

                _Counter = 0
                sb.Clear()

                For i = 0 To _IDs_Verwendung_Update.Count - 1

                    If Not Me._Progress Is Nothing Then _Progress.PerformStep()

                    _Counter = _Counter + 1
                    ' DoEvents runs after about every hundredth of the IDs.
                    If _Counter > _IDs_Verwendung_Update.Count / 100 Then
                        _Counter = 0
                        System.Windows.Forms.Application.DoEvents()
                    End If

                    Select Case _WorkState
                        Case clsEnums.eExportState.NoWork
                            Exit Sub

                        Case clsEnums.eExportState.CancelQuestioned
                            _WorkState = clsEnums.eExportState.NoWork
                            RaiseEvent WorkCanceled()
                            Exit Sub
                    End Select

                    If sb.Length > 0 Then sb.Append(",")
                    sb.Append(_IDs_Verwendung_Update.Item(i))

                    ' The batch is sent once its text passes MaxQueryLength, so one statement can
                    ' exceed that length by the last GUID appended, or at the last ID.
                    If sb.Length > Application.Database.MaxQueryLength OrElse i = _IDs_Verwendung_Update.Count - 1 Then
                        ' Rows listed in tblLockStatus with ID_Entity 1 and a lock type above 0
                        ' are left unchanged in the database, although the in-memory row was
                        ' already set.
                        sbCommand = "UPDATE tblDaten SET ID_Verwendung=1, Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, True) & " WHERE GUID_Daten IN (" & sb.ToString & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"
                        Application.Database.Execute(sbCommand)

                        sb.Clear()
                    End If

                Next i

            End If

        End If

        'Verwendung der Beobachtungen überprüfen. Werden sensible Arten verwendet, wird ein
        'Korrekturfeld gesetzt, da die Daten sonst angreifbarer sind. Die Korrektur muss
        'vor Abgabe vorgenommen werden
        If UpdateData_VerwendungSensibleArten Then

            ' The ID list is reused, so it must be cleared before the second pass.
            _IDs_Verwendung_Update.Clear()

            For Each oRow In _Dataset.Tables("tblDaten").Rows

                ' The second pass runs after the first. A row with usage 0 that belongs to a
                ' disturbance-sensitive species becomes 1 in the first pass and 3 here, both in
                ' memory and in the database.
                If Me._IDs_Art_Stoerungsempfindlich.Contains(CType(NZ(oRow("ID_Art"), 0), Integer)) Then
                    ' Rows already at 3 are not collected again, so repeated runs send no
                    ' redundant updates.
                    If Not NZ(oRow("ID_Verwendung"), 0) = 3 Then
                        _IDs_Verwendung_Update.Add(FormatGUID(NZ(oRow("GUID_Daten"), "").ToString, Application.Database.DBMS, ",", True))

                        oRow("ID_Verwendung") = 3
                    End If
                End If

            Next oRow

            If _IDs_Verwendung_Update.Count > 0 Then

                SetProgressText("Beobachtungen: Aktualisiere Verwendung (2/2)")
                SetProgressValues(_IDs_Verwendung_Update.Count, 0)

                _Counter = 0
                sb.Clear()

                For i = 0 To _IDs_Verwendung_Update.Count - 1

                    If Not _Progress Is Nothing Then _Progress.PerformStep()

                    _Counter = _Counter + 1
                    If _Counter > _IDs_Verwendung_Update.Count / 100 Then
                        _Counter = 0
                        System.Windows.Forms.Application.DoEvents()
                    End If

                    Select Case _WorkState
                        Case clsEnums.eExportState.NoWork
                            Exit Sub

                        Case clsEnums.eExportState.CancelQuestioned
                            _WorkState = clsEnums.eExportState.NoWork
                            RaiseEvent WorkCanceled()
                            Exit Sub
                    End Select

                    If sb.Length > 0 Then sb.Append(",")
                    sb.Append(_IDs_Verwendung_Update.Item(i))

                    ' Same batching and lock exclusion as the first pass, writing 3 instead of 1.
                    If sb.Length > Application.Database.MaxQueryLength OrElse i = _IDs_Verwendung_Update.Count - 1 Then
                        sbCommand = "UPDATE tblDaten SET ID_Verwendung=3, Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, True) & " WHERE GUID_Daten IN (" & sb.ToString & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"
                        Application.Database.Execute(sbCommand)

                        sb.Clear()
                    End If

                Next i

            End If

        End If


    End Sub

    ''' <summary>
    ''' Runs the same steps as the place check for tblDaten, but also requires tblDatenZusatz and
    ''' runs two table checks before the row loop.
    ''' </summary>
    Private Sub Do_CheckBeobachtungen()

        'Überprüft die Beobachtungsdaten

        'Dataset definiert?
        '------------------
        If _Dataset Is Nothing Then
            _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Kein Dataset für die Datenprüfung vorhanden.", .TableName = "", .ErrorFieldName = "", .ErrorFieldValue = "", .KeyFieldName = "", .KeyValue = "", .Type = BaseClasses.clsEnums.eCheckMBCSItemType.Fehler})
            Exit Sub
        End If

        'Tabellen vorhanden?
        '-------------------

        If Not _Dataset.Tables.Contains("tblDaten") Then
            _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Die Tabelle »tblDaten« ist im Dataset für die Datenprüfung nicht vorhanden.", .TableName = "tblDaten", .ErrorFieldName = "", .ErrorFieldValue = "", .KeyFieldName = "", .KeyValue = "", .Type = BaseClasses.clsEnums.eCheckMBCSItemType.Fehler})
            Exit Sub
        End If

        ' Each missing table is reported with its own name, and the check stops at the first one
        ' missing.
        If Not _Dataset.Tables.Contains("tblDatenZusatz") Then
            _Errors.Add(New clsCheck_MBCS_Item With {.ErrorMsg = "Die Tabelle »tblDatenZusatz« ist im Dataset für die Datenprüfung nicht vorhanden.", .TableName = "tblDatenZusatz", .ErrorFieldName = "", .ErrorFieldValue = "", .KeyFieldName = "", .KeyValue = "", .Type = BaseClasses.clsEnums.eCheckMBCSItemType.Fehler})
            Exit Sub
        End If

        If Not _Dataset.Tables.Contains("tblDaten") Then Exit Sub

        '-----------------------------------------------------
        'Lookuplisten noch einmal prüfen und aktualisieren...
        '-----------------------------------------------------

        If Not Do_CheckBeobachtungen_Table_Daten() Then
            Exit Sub
        End If

        ' Runs only after the tblDaten check has succeeded; if either check fails, no rows are
        ' checked.
        If Not Do_CheckBeobachtungen_Table_DatenZusatz() Then
            Exit Sub
        End If

        '-----------------
        'Daten überprüfen
        '-----------------

        SetProgressText("Beobachtungen: Prüfe Datenqualität")
        ' The progress maximum is the observation row count, matching one PerformStep per row in
        ' Do_CheckBeobachtungen_Rows.
        SetProgressValues(_Dataset.Tables("tblDaten").Rows.Count, 0)

        'Felder prüfen
        Do_CheckBeobachtungen_Rows()

    End Sub

End Class
