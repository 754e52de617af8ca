' Adds three maintenance routines to the data maintenance class. The first marks rows in tblRinge
' with the usage value 522 when their ring number appears in observations or ring number aliases
' of the same series and centre. The other two clear grid columns on places (tblGeometrie) and
' observations (tblDaten), skipping rows that tblLockStatus marks as locked. Every routine first
' counts with DCount and then issues bulk UpdateFieldValue statements on the shared connection,
' transaction and command timeout. Progress is reported through SetProgressData and Me.Progress,
' with DoEvents between steps.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms

Partial Public Class clsDataMaintenance

#Region "BirdBase"

#Region "Ringverwendung"
    ''' <summary>
    ''' Returns False only through Exit Function when BirdBase is excluded, since a Boolean function
    ''' that exits without a value yields False. A pending cancel, a user abort and normal
    ''' completion all return True, and rows updated before an abort keep their new value.
    ''' </summary>
    Private Function DoWork_BirdBase_Ringverwendung() As Boolean
        If Me.Exclude_BirdBase Then Exit Function
        If Me.CancelRequested Then Return True
        RaiseEvent LogAction("DoWork_BirdBase_Ringverwendung: Start")

        ' Before rebuilding, counts the rows already holding 522. If there are any, they are set
        ' back to 0 so that only rings still found in the current data end up marked.
        Dim c As Integer = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblRinge", "ID_Ringverwendung=" & 522, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)
        If c > 0 Then
            SetProgressData("Ringverwendung wird zurückgesetzt... Bitte warten...", 0, 1, 0)
            System.Windows.Forms.Application.DoEvents()

            _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblRinge", "ID_Ringverwendung", "0", "ID_Ringverwendung=" & 522, 5000, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Me.Progress, True)
            ' Setting NULL to 0 runs only inside this branch, after the 522 reset. It is skipped
            ' entirely when no row held 522.
            _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblRinge", "ID_Ringverwendung", "0", "ID_Ringverwendung IS NULL", 5000, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Me.Progress, True)
        End If

        ' Each ring series row supplies its GUID for the tblRinge filter, plus its name and centre
        ' for matching observation and alias rows.
        Dim DS As DataSet = Me.DataBase.GetDataset("SELECT GUID_Ringserie AS GUID_Ringserie, Ringserie AS Ringserie, Zentrale AS Zentrale FROM tblRingserien ORDER BY Ringserie")

        ' The maximum is three steps per series because each series calls PerformStep once after
        ' the data, alias (1) and alias (2) phases. For example, 10 series give a range of 0 to
        ' 30.
        SetProgressData("Ringverwendung wird gesetzt... Bitte warten...", 0, DS.Tables(0).Rows.Count * 3, 0)

        For Each ROWReihe As DataRow In DS.Tables(0).Rows
            Dim Zentrale_BirdBase As String
            Dim Zentrale As String
            Dim Ringserie As String
            Dim GUID_Ringserie As String
            Dim DS_Zeichen As DataSet

            'BirdBase
            Zentrale_BirdBase = CStr(clsGlobalFunctions.NZ(ROWReihe.Item("Zentrale"), ""))
            ' The centre code is turned into a SQL fragment that is placed inside the "IN (...)"
            ' lists below. It is not quoted again there.
            Zentrale = _App.NetObjects.BirdBaseZentralen(Zentrale_BirdBase).Zentrale_Alias_InSQL(True)
            Ringserie = CStr(clsGlobalFunctions.NZ(ROWReihe.Item("Ringserie"), ""))
            GUID_Ringserie = clsGlobalFunctions.NZ(ROWReihe.Item("GUID_Ringserie"), "").ToString

            'Daten>Ringnummer>Zeichen
            DS_Zeichen = Me.DataBase.GetDataset("SELECT DISTINCT(SUBSTRING(tblDaten.Ringnummer,1,1)) AS Zeichen FROM tblDaten WHERE Zentrale IN (" & Zentrale & ") AND Ringserie='" & Ringserie.Replace("'", "''") & "'")
            ' Each distinct first character of the ring numbers gets its own UPDATE, restricted
            ' with LIKE 'x%'. This splits one series into several smaller statements. It also
            ' checks for cancel and refreshes the UI between them.
            For Each ROW_Zeichen As DataRow In DS_Zeichen.Tables(0).Rows
                If Not Me.Progress Is Nothing Then
                    Me.Progress.InfoText = "Ringverwendung wird gesetzt... Bitte warten... (Daten: " & Zentrale_BirdBase & " " & Ringserie & " " & clsGlobalFunctions.NZ(ROW_Zeichen.Item("Zeichen"), "") & "xxx)"
                    ' A Yes answer leaves the routine immediately. A No clears the cancel flag so
                    ' the loop continues and the next click asks again.
                    If Me.Progress.IsCancelClicked Then
                        If System.Windows.Forms.MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                            RaiseEvent LogAction("DoWork_BirdBase_Ringverwendung: Datenpflege abgebrochen (Benutzerabbruch)")
                            Return True
                        Else
                            Me.Progress.IsCancelClicked = False
                        End If
                    End If
                End If

                ' Targets only rows of this series that are not yet 522, including NULLs, and
                ' whose ring number occurs in tblDaten for the same series and centre and starts
                ' with the current character. Single quotes in the series name and character are
                ' doubled for the SQL literal. Progress is passed as Nothing so the bulk update
                ' does not reset the bar set up above.
                _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblRinge", "ID_Ringverwendung", CStr(522), "(ID_Ringverwendung <> " & 522 & " OR ID_Ringverwendung IS NULL) AND GUID_Ringserie=" & clsGlobalFunctions.FormatGUID(GUID_Ringserie, Me.DataBase.OLEDBConnection, ",", True) & " AND Ringnummer IN (SELECT Ringnummer FROM tblDaten WHERE Ringserie='" & Ringserie.Replace("'", "''") & "' AND Zentrale IN (" & Zentrale & ") AND Ringnummer LIKE '" & CStr(clsGlobalFunctions.NZ(ROW_Zeichen.Item("Zeichen"), "")).Replace("'", "''") & "%')",
                                                      5000, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Nothing, True)
                ' Lets the progress window repaint and register a cancel click between statements.
                System.Windows.Forms.Application.DoEvents()
            Next

            ' One step for the data phase, whether or not any characters were found.
            If Not Me.Progress Is Nothing Then Me.Progress.PerformStep()

            'Alias (1)
            'Alias>Ringnummer>Zeichen 
            DS_Zeichen = Me.DataBase.GetDataset("SELECT DISTINCT(SUBSTRING(tblRingnummerAlias.Ringnummer,1,1)) AS Zeichen FROM tblRingnummerAlias WHERE Zentrale IN (" & Zentrale & ") AND Ringserie='" & Ringserie.Replace("'", "''") & "'")
            ' Second source: ring numbers listed in the primary columns (Ringnummer, Zentrale,
            ' Ringserie) of tblRingnummerAlias.
            For Each ROW_Zeichen As DataRow In DS_Zeichen.Tables(0).Rows
                If Not Me.Progress Is Nothing Then
                    Me.Progress.InfoText = "Ringverwendung wird gesetzt... Bitte warten... (Alias (1): " & Zentrale_BirdBase & " " & Ringserie & " " & clsGlobalFunctions.NZ(ROW_Zeichen.Item("Zeichen"), "") & "xxx)"
                    If Me.Progress.IsCancelClicked Then
                        If System.Windows.Forms.MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                            RaiseEvent LogAction("DoWork_BirdBase_Ringverwendung: Datenpflege abgebrochen (Benutzerabbruch)")
                            Return True
                        Else
                            Me.Progress.IsCancelClicked = False
                        End If
                    End If
                End If

                ' Same update as for observations, but the subquery reads
                ' tblRingnummerAlias.Ringnummer.
                _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblRinge", "ID_Ringverwendung", CStr(522), "(ID_Ringverwendung <> " & 522 & " OR ID_Ringverwendung IS NULL) AND GUID_Ringserie=" & clsGlobalFunctions.FormatGUID(GUID_Ringserie, Me.DataBase.OLEDBConnection, ",", True) & " AND Ringnummer IN (SELECT Ringnummer FROM tblRingnummerAlias WHERE Ringserie='" & Ringserie.Replace("'", "''") & "' AND Zentrale IN (" & Zentrale & ") AND Ringnummer LIKE '" & CStr(clsGlobalFunctions.NZ(ROW_Zeichen.Item("Zeichen"), "")).Replace("'", "''") & "%')",
                                                      5000, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Nothing, True)
                System.Windows.Forms.Application.DoEvents()
            Next

            If Not Me.Progress Is Nothing Then Me.Progress.PerformStep()

            'Alias (2)
            'Alias>Alias_Ringnummer>Zeichen
            DS_Zeichen = Me.DataBase.GetDataset("SELECT DISTINCT(SUBSTRING(tblRingnummerAlias.Alias_Ringnummer,1,1)) AS Zeichen FROM tblRingnummerAlias WHERE Alias_Zentrale IN (" & Zentrale & ") AND Alias_Ringserie='" & Ringserie.Replace("'", "''") & "'")
            ' Third source: the same alias table matched on its Alias_ columns. A ring of this
            ' series also counts as used when it appears on the alias side of an entry.
            For Each ROW_Zeichen As DataRow In DS_Zeichen.Tables(0).Rows
                If Not Me.Progress Is Nothing Then
                    Me.Progress.InfoText = "Ringverwendung wird gesetzt... Bitte warten... (Alias (2): " & Zentrale_BirdBase & " " & Ringserie & " " & clsGlobalFunctions.NZ(ROW_Zeichen.Item("Zeichen"), "") & "xxx)"
                    If Me.Progress.IsCancelClicked Then
                        If System.Windows.Forms.MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                            RaiseEvent LogAction("DoWork_BirdBase_Ringverwendung: Datenpflege abgebrochen (Benutzerabbruch)")
                            Return True
                        Else
                            Me.Progress.IsCancelClicked = False
                        End If
                    End If
                End If

                ' The subquery selects Alias_Ringnummer and filters on Alias_Ringserie and
                ' Alias_Zentrale, so the first character here comes from the alias ring number.
                _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblRinge", "ID_Ringverwendung", CStr(522), "(ID_Ringverwendung <> " & 522 & " OR ID_Ringverwendung IS NULL) AND GUID_Ringserie=" & clsGlobalFunctions.FormatGUID(GUID_Ringserie, Me.DataBase.OLEDBConnection, ",", True) & " AND Ringnummer IN (SELECT Alias_Ringnummer FROM tblRingnummerAlias WHERE Alias_Ringserie='" & Ringserie.Replace("'", "''") & "' AND Alias_Zentrale IN (" & Zentrale & ") AND Alias_Ringnummer LIKE '" & CStr(clsGlobalFunctions.NZ(ROW_Zeichen.Item("Zeichen"), "")).Replace("'", "''") & "%')",
                                                      5000, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Nothing, True)
                System.Windows.Forms.Application.DoEvents()
            Next

            If Not Me.Progress Is Nothing Then Me.Progress.PerformStep()
        Next

        RaiseEvent LogAction("DoWork_BirdBase_Ringverwendung: Fertiggestellt")
        Return True
    End Function
#End Region

#End Region

#Region "EuroBats"

#Region "Reset Raster"

    ''' <summary>
    ''' Clears MTB, Raster and MTBQ, first on places and then on observations, and stamps
    ''' Date_Changed on each cleared row. Places are excluded through tblLockStatus with ID_Entity=2
    ''' on GUID_Ort, observations with ID_Entity=1 on GUID_Daten, and in both cases only when
    ''' ID_Locktype&gt;0. It always returns True and never checks for cancel.
    ''' </summary>
    Private Function DoWork_ResetMTBRaster() As Boolean

        Dim numRows_Geometrie As Integer
        ' The count uses exactly the WHERE clause of the update below. When it is zero, the
        ' progress message and the update are both skipped.
        numRows_Geometrie = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblGeometrie", "NOT MTB IS NULL AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)
        If numRows_Geometrie > 0 Then
            SetProgressData("Phase 1/2 Orte und Gebiete wird zurückgesetzt... Bitte warten...", 0, 1, 0)
            System.Windows.Forms.Application.DoEvents()

            ' The value argument carries extra assignments after "NULL". So the single field
            ' update also sets Raster and MTBQ to NULL and Date_Changed to the current time,
            ' formatted for this connection. Rows with MTB already NULL are not touched, even if
            ' Raster or MTBQ still hold values.
            _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblGeometrie", "MTB", "NULL" & ",Raster=NULL" & ",MTBQ=NULL" & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, False), "NOT MTB IS NULL AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 5000, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Me.Progress, True)
        End If

        ' The same variable is reused for the observation count. Phase 2 runs whether or not phase
        ' 1 had any rows.
        numRows_Geometrie = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblDaten", "NOT MTB IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)
        If numRows_Geometrie > 0 Then
            SetProgressData("Phase 2/2 Beobachtungen wird zurückgesetzt... Bitte warten...", 0, 1, 0)
            System.Windows.Forms.Application.DoEvents()

            ' Same combined SET as for places, applied to unlocked observations with a non-null
            ' MTB.
            _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblDaten", "MTB", "NULL" & ",Raster=NULL" & ",MTBQ=NULL" & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, False), "NOT MTB IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 5000, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Me.Progress, True)
        End If

        Return True
    End Function

#End Region

#Region "Reset LAEARaster"
    ''' <summary>
    ''' Mirrors the MTB reset for the LAEA columns. LAEACellcode acts as the selector, and
    ''' LAEARaster and LAEA1Cellcode are cleared with it, with the same lock rules, two phases and
    ''' constant True result.
    ''' </summary>
    Private Function DoWork_ResetLAEARaster() As Boolean

        Dim numRows_Geometrie As Integer
        numRows_Geometrie = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblGeometrie", "NOT LAEACellcode IS NULL AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)
        If numRows_Geometrie > 0 Then
            SetProgressData("Phase 1/2 Orte und Gebiete wird zurückgesetzt... Bitte warten...", 0, 1, 0)
            System.Windows.Forms.Application.DoEvents()

            ' Only rows whose LAEACellcode is set are selected. A row with LAEACellcode NULL keeps
            ' its LAEARaster and LAEA1Cellcode values.
            _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblGeometrie", "LAEACellcode", "NULL" & ",LAEARaster=NULL" & ",LAEA1Cellcode=NULL" & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, False), "NOT LAEACellcode IS NULL AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 5000, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Me.Progress, True)
        End If

        ' Counts unlocked observations with a LAEA cell code. Entity 1 and GUID_Daten replace
        ' entity 2 and GUID_Ort used for places.
        numRows_Geometrie = _App.NetObjects.Access.DCount(Me.DataBase.OLEDBConnection, "*", "tblDaten", "NOT LAEACellcode IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, True)
        If numRows_Geometrie > 0 Then
            SetProgressData("Phase 2/2 Beobachtungen wird zurückgesetzt... Bitte warten...", 0, 1, 0)
            System.Windows.Forms.Application.DoEvents()

            ' Clears the three LAEA columns and stamps Date_Changed on the matching observations.
            _App.NetObjects.Access.UpdateFieldValue(Me.DataBase.OLEDBConnection, "tblDaten", "LAEACellcode", "NULL" & ",LAEARaster=NULL" & ",LAEA1Cellcode=NULL" & ",Date_Changed=" & clsGlobalFunctions.FormatDate(Now, Me.DataBase.OLEDBConnection, False), "NOT LAEACellcode IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 5000, Me.DataBase.CommandTimeOut, Me.DataBase.OLEDBTransaction, Me.Progress, True)
        End If

        Return True
    End Function
#End Region

#End Region

End Class
