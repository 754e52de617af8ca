' Provides helper routines for the area tree control: re-parenting locations, copying grid column
' values or geometry to the clipboard, building a shape field list, deleting a tree group, and two
' batch passes over FFH monitoring locations. The tree (trvGebiete), the list view loaded from one
' of its nodes (_ListView_LoadedGUID) and the grid (GridGroupingControl) are state shared with the
' rest of the partial class. Each database change is followed by a refresh of the affected tree
' nodes or list. The FFH passes show a cancellable progress form and finish with a summary
' message.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsFunctions
Imports Syncfusion.Windows.Forms.Grid.Grouping

Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl


#Region "Eigene Funktionen"

    ''' <summary>
    ''' Moves the given locations under sGUID_Parent and then refreshes the list view, the new
    ''' parent node and every former parent node. Locations with an empty GUID, or that CanBeParent
    ''' rejects, are left out of the move. An empty input list returns at once without touching the
    ''' tree.
    ''' </summary>
    Private Sub SetParent(sGUIDs_Ort As List(Of String), sGUID_Parent As String)

        Dim sGUIDs_Parent_Old As New List(Of String)
        Dim sGUIDs_Ort_Checked As New List(Of String)
        Dim sGUID_Parent_Old As String
        Dim Node As TreeNode

        If sGUIDs_Ort.Count = 0 Then Exit Sub

        For i = 0 To sGUIDs_Ort.Count - 1
            If Standard.Components.clsGlobalFunctions.GUID_Empty(sGUIDs_Ort(i)) = True Then Continue For
            If _App.NetObjects.Functions.CanBeParent(_App, sGUIDs_Ort(i), sGUID_Parent, "") = True Then
                sGUIDs_Ort_Checked.Add(sGUIDs_Ort(i))
                ' The old parent must be read here, before SetGUIDParentOrte runs, because
                ' afterwards the lookup would return the new parent and the old nodes would never
                ' be refreshed.
                sGUID_Parent_Old = CStr(NZ(_App.Database.DLookup("GUID_Parent", "tblGeometrie", "GUID_Ort=" & FormatGUID(sGUIDs_Ort(i).ToString, _App.Database.OLEDBConnection, ",", True)).ToString, ""))
                ' Old parents are stored in standard GUID format and deduplicated, so a parent
                ' shared by several moved locations is refreshed only once.
                If sGUIDs_Parent_Old.Contains(FormatGUID_Std(sGUID_Parent_Old)) = False Then
                    sGUIDs_Parent_Old.Add(FormatGUID_Std(sGUID_Parent_Old))
                End If
            End If
        Next

        ' Only the checked locations are passed on, so rejected ones keep their current parent.
        Functionen.SetGUIDParentOrte(_App, sGUID_Parent, "", sGUIDs_Ort_Checked)

        'TreeView aktualisieren
        Dim Tag_Data As Tag_Ortsdaten

        'Liste Parent Update
        If trvGebiete.Nodes.Find(FormatGUID_Std(_ListView_LoadedGUID), True).Length > 0 Then
            ' The list view is reloaded only when the node it was loaded from is still present
            ' somewhere in the tree.
            Node = trvGebiete.Nodes.Find(FormatGUID_Std(_ListView_LoadedGUID), True)(0)
            Tag_Data = Node.Tag
            ListView_Load(Tag_Data.GUID_Ort, True)
        End If

        'Node aktualisieren

        TreeView_UpdateNodeChilds(trvGebiete.Nodes.Find(FormatGUID_Std(sGUID_Parent), True)(0))

        'Alte Nodes aktualisieren

        For Each s As String In sGUIDs_Parent_Old
            ' Old parents that no longer appear in the tree are skipped, which keeps the indexed
            ' Find result from failing.
            If trvGebiete.Nodes.Find(FormatGUID_Std(s), True).Length > 0 Then
                TreeView_UpdateNodeChilds(trvGebiete.Nodes.Find(FormatGUID_Std(s), True)(0))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Collects the distinct values of one column across the selected grid records and places them
    ''' on the clipboard as a comma-separated string. Nothing is copied when no record is selected,
    ''' the column is unknown, or every value is blank.
    ''' </summary>
    Private Sub CopyFieldValues(FieldName As String)
        'Spalteninhalte in die Zwischenablage kopieren

        Dim GUIDs As New List(Of String)
        Dim stl As New StringBuilder

        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

        If GridGroupingControl.Column_Contains(FieldName) = False Then Exit Sub

        'Auswahl ermitteln
        For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1

            ' For fields whose name begins with "guid_", values are normalised with FormatGUID_Std
            ' before the duplicate check, so two spellings of the same GUID count as one entry.
            If FieldName.ToLower.StartsWith("guid_") Then 'GUID
                'Abfragen, ob GUID
                If GUIDs.Contains(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item(GridGroupingControl.Column_DataBaseFieldName(FieldName)).ToString)) = False Then GUIDs.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item(GridGroupingControl.Column_DataBaseFieldName(FieldName)).ToString))
            Else
                ' Other fields are compared as raw strings. For example, selected values "A", "A"
                ' and "B" leave the list as "A", "B".
                If GUIDs.Contains(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item(GridGroupingControl.Column_DataBaseFieldName(FieldName)).ToString) = False Then GUIDs.Add(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item(GridGroupingControl.Column_DataBaseFieldName(FieldName)).ToString)
            End If

        Next

        For Each sGUID As String In GUIDs
            ' Blank values are skipped and add no separator, so the output never contains empty
            ' entries such as "a,,b".
            If sGUID.Trim = "" Then Continue For
            If stl.Length > 0 Then stl.Append(",")
            If FieldName.ToLower.StartsWith("guid_") Then 'GUID
                ' GUIDs are written in the connection-specific format produced by FormatGUID, not
                ' in the standard format used for deduplication.
                stl.Append(FormatGUID(sGUID, _App.Database.OLEDBConnection, ",", True))
            ElseIf FieldName.ToLower.StartsWith("id_ort_ffh_bfn") Then 'FFH-Monitoringort-Code
                stl.Append(FormatValue(sGUID, True))
            Else
                stl.Append(sGUID)
            End If
        Next

        ' The clipboard is only overwritten when at least one value was collected.
        If stl.Length > 0 Then Clipboard.SetText(NZ(stl.ToString, ""))

    End Sub

    ''' <summary>
    ''' Builds a clsShapeFieldList of location type for the given GUIDs, including location details
    ''' and shape data, with optional fields hidden. The wait cursor covers the Init and
    ''' RefreshFieldNames calls.
    ''' </summary>
    Private Function GetShapeFieldList(GUIDs_Ort As List(Of String)) As clsShapeFieldList

        Dim FL As New clsShapeFieldList(_App)

        Me.Cursor = Cursors.WaitCursor

        With FL

            For Each GUID_Ort As String In GUIDs_Ort
                ' GUIDs are added in standard format before Init, so the list is initialised with
                ' the full set already present.
                .Add_GUID(FormatGUID_Std(GUID_Ort))
            Next

            .FieldListType = clsShapeFieldList.eFieldListType.Orte
            .IsInsertOrtsDetails = True
            .IsInsertShapeData = True

            ' Init has to run before RefreshFieldNames and SetAllOptionalFieldsVisible, because
            ' those calls work on the field list that Init sets up.
            .Init()
            .RefreshFieldNames()

            .SetAllOptionalFieldsVisible(False)

        End With

        Me.Cursor = Cursors.Default

        Return FL
    End Function

    ''' <summary>
    ''' Asks for confirmation and raises DeleteOrt for the selected tree node. The list view is
    ''' reloaded whether or not the deletion took place. Nothing happens when no node is selected.
    ''' </summary>
    Private Sub Tree_DeleteSelected()
        If trvGebiete.SelectedNode Is Nothing Then Exit Sub
        Dim sGUID As String

        Dim Tag_Data As Tag_Ortsdaten = CType(trvGebiete.SelectedNode.Tag, Tag_Ortsdaten)
        sGUID = FormatGUID_Std(Tag_Data.GUID_Ort)

        ' Six fixed location GUIDs are never offered for deletion; selecting any of them returns
        ' before the permission check or the prompt.
        Select Case sGUID
            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                Exit Sub
            Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"
                Exit Sub
            Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"
                Exit Sub
            Case "{83F70756-78E4-478B-BCB7-15B37E126527}"
                Exit Sub
            Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"
                Exit Sub
            Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                Exit Sub
        End Select

        ' The second argument of CanDelete is passed as True. The prompt appears only if CanDelete
        ' allows the deletion.
        If CanDelete(sGUID, True) Then
            If MessageBox.Show("Möchten Sie die ausgewählte Gruppe wirklich löschen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                RaiseEvent DeleteOrt(FormatGUID_Std(sGUID))
            End If
        End If

        ' The tag is read again from the currently selected node, because the DeleteOrt handlers
        ' run in between and the reload has to use whatever node is selected afterwards.
        Tag_Data = CType(trvGebiete.SelectedNode.Tag, Tag_Ortsdaten)
        ListView_Load(Tag_Data.GUID_Ort, False)

        trvGebiete.Focus()
    End Sub

    ''' <summary>
    ''' Copies the location's geometry to the clipboard as the string produced by GeometryToString.
    ''' A location without geometry leaves the clipboard unchanged.
    ''' </summary>
    Private Sub CopyGeometryBase64String(GUID_Ort As String)
        Dim geom As NetTopologySuite.Geometries.Geometry = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, GUID_Ort)
        If geom Is Nothing Then Exit Sub
        Dim sBase64String As String = GeometryToString(geom)
        Clipboard.SetText(sBase64String)
    End Sub

    ''' <summary>
    ''' Copies the location's geometry as text. For a NetTopologySuite geometry, ToString returns
    ''' its WKT form, for example "POINT (10 50)".
    ''' </summary>
    Private Sub CopyGeometryWKT(GUID_Ort As String)
        Dim geom As NetTopologySuite.Geometries.Geometry = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, GUID_Ort)
        If geom Is Nothing Then Exit Sub
        Dim sWKT As String = geom.ToString
        Clipboard.SetText(sWKT)
    End Sub

    ''' <summary>
    ''' For each location, searches for another non-deleted location with the same FFH BfN ID,
    ''' compared without regard to case. If Art, LRT and the IsFFHUG flag all match, both evaluation
    ''' tables are re-pointed from the duplicate to that main location.
    ''' </summary>
    Private Sub DeleteFFHOrteDuplicated(GUIDs_Ort As List(Of String))
        'VERALTET

        'Löschen von Duplikaten von FFH-Monitoring Orten.
        'Bewertungen, welche einem als Duplikat erkannten Ort zugeordnet sind, werden an den Hauptort geschoben, wenn die Art und der LRT identisch sind.

        Dim OrtD As clsOrt
        Dim OrtH As clsOrt
        Dim GUID_Ort_Haupt As String
        Dim ID_Ort_FFH_BfN As String
        ' aktCount counts the duplicates that were merged. BWCount adds up the values returned by
        ' the two UPDATE executions.
        Dim aktCount As Integer = 0
        Dim BWCount As Integer = 0
        Dim sb As New StringBuilder

        If GUIDs_Ort.Count = 0 Then
            _App.ShowMsgBox_Info("Es sind keine Orte zur Verarbeitung vorhanden.")
            Exit Sub
        End If

        Dim fmProgress As New Standard.Components.Forms.frmProgress(False)
        With fmProgress
            .AllowCancel = True
            .MinValue = 0
            .MaxValue = GUIDs_Ort.Count
            .Value = 0
            .Increment = 1
            .InfoText = "Passende FFH-Monitoring Orte werden gesucht... Bitte warten..."
            .Show(_App.System.MainWindow)
        End With

        For Each sGUID_Ort_Dupl In GUIDs_Ort

            ' Declining the cancel prompt resets the flag, so the loop carries on and the same
            ' question can be asked again later.
            If fmProgress.IsCancelClicked Then
                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    If fmProgress IsNot Nothing Then fmProgress.CloseProgress()
                    Exit For
                Else
                    fmProgress.IsCancelClicked = False
                End If
            End If

            OrtD = New clsOrt(_App, sGUID_Ort_Dupl, False)

            ID_Ort_FFH_BfN = OrtD.ID_Ort_FFH_BfN

            ' The progress step comes before any skip check, so every location advances the bar,
            ' including those that are skipped.
            fmProgress.PerformStep()
            System.Windows.Forms.Application.DoEvents()

            'Hauptort ermitteln
            If ID_Ort_FFH_BfN.Trim = "" Then Continue For
            ' The current location is excluded by its GUID, so a location never matches itself.
            ' Single quotes in the ID are doubled to keep the SQL string literal valid.
            GUID_Ort_Haupt = NZ(Application.Database.DLookup("GUID_Ort", "tblGeometrie", "UPPER(ID_Ort_FFH_BFN)='" & ID_Ort_FFH_BfN.ToUpper.Replace("'", "''") & "' AND GUID_Ort <> " & FormatGUID(OrtD.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND Flag_Deleted=0"), "").ToString
            If GUID_Ort_Haupt.Trim = "" Then Continue For

            OrtH = New clsOrt(_App, GUID_Ort_Haupt, False)

            'Art und LRT identisch?
            If OrtD.ID_Art_FFH_BfN <> OrtH.ID_Art_FFH_BfN Then Continue For
            If OrtD.ID_LRT_FFH_BfN <> OrtH.ID_LRT_FFH_BfN Then Continue For
            ' All three attributes must be equal. A duplicate that differs in any one of them
            ' keeps its evaluations.
            If OrtD.IsFFHUG <> OrtH.IsFFHUG Then Continue For

            'Bewertungen zuprdnen 
            BWCount += Application.Database.Execute("UPDATE tblFFHBewertung SET GUID_Ort=" & FormatGUID(GUID_Ort_Haupt, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, True) & " WHERE GUID_Ort=" & FormatGUID(sGUID_Ort_Dupl, _App.Database.OLEDBConnection, ",", True))
            ' Both evaluation tables are moved with the same target GUID and timestamp, and the
            ' counts from both are added to BWCount.
            BWCount += Application.Database.Execute("UPDATE tblFFHLRTBewertung SET GUID_Ort=" & FormatGUID(GUID_Ort_Haupt, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection, True) & " WHERE GUID_Ort=" & FormatGUID(sGUID_Ort_Dupl, _App.Database.OLEDBConnection, ",", True))
            ' The main location re-checks its FFH evaluations after receiving the moved records.
            OrtH.CheckFFHBewertungen()

            aktCount += 1
        Next

        ' When nothing matched, the progress form is closed and a dedicated message is shown
        ' instead of the summary.
        If aktCount = 0 Then
            fmProgress.CloseProgress()
            fmProgress?.Dispose()
            fmProgress = Nothing
            Application.ShowMsgBox_Info("Es konnten keine passenden FFH-Monitoring Orte zur Übertragung von Bewertungsdaten gefunden werden.")
            Exit Sub
        End If

        ' The message text switches between singular and plural. For example, aktCount 3 and
        ' BWCount 1 give "3 passende … gefunden" followed by "1 Bewertungsdatensatz übertragen".
        If aktCount = 1 Then
            sb.Append("Es wurde 1 passender FFH-Monitoring Ort gefunden.")
        Else
            sb.Append("Es wurden " & aktCount & " passende FFH-Monitoring Orte gefunden.")
        End If

        Select Case BWCount
            Case 0
                sb.Append(Chr(13) & Chr(10) & "Es wurden keine Bewertungsdaten übertragen.")
            Case 1
                sb.Append(Chr(13) & Chr(10) & "Es wurde 1 Bewertungsdatensatz übertragen.")
            Case Else
                sb.Append(Chr(13) & Chr(10) & "Es wurden " & BWCount & " Bewertungsdaten übertragen.")
        End Select

        fmProgress.CloseProgress()
        fmProgress?.Dispose()
        fmProgress = Nothing

        Application.ShowMsgBox_Info(sb.ToString)


    End Sub

    ''' <summary>
    ''' Groups every location under GUID_Ort, including GUID_Ort itself, into child locations named
    ''' "[Code] Bezeichnung", one per FFH species or habitat type. Locations with neither ID and
    ''' locations the user cannot edit are counted and reported instead of being moved.
    ''' </summary>
    Private Sub CleanUpFFHOrte(GUID_Ort As String)
        'FFH-Orte aufräumen

        'Legt unterhalb des aktuellen Ortes neue Orte an (falls noch nicht vorhanden) und verschiebt alle erkannten FFH-Orte je nach Art/LRT auf einen der neuen erstellten Orte.

        Dim sGUIDs_Ort As New List(Of String)
        Dim dicArt As New Dictionary(Of Integer, String)
        Dim dicLRT As New Dictionary(Of Integer, String)
        Dim sGUID_Start As String = ""
        Dim GUID_Ort_Neu As String = ""
        Dim sGUID_Ort_FFH As String = ""
        Dim Code As String = ""
        Dim Bezeichnung As String = ""
        Dim sb As New StringBuilder
        Dim ID_Art As Integer
        Dim ID_LRT As Integer
        Dim Ort As clsOrt = Nothing
        Dim fmProgress As Standard.Components.Forms.frmProgress
        Dim aktCount_NoPermission As Integer = 0
        Dim aktCount_NoZuordnung As Integer = 0
        Dim ds As DataSet
        Dim IsCancelled As Boolean = False

        'Aktuellen Ort + alle darunterliegenden Orte ermitteln
        sGUIDs_Ort.Add(GUID_Ort)
        ' GetChildOrteList expands the start list into the location and all of its descendants.
        ' This expanded list determines the progress maximum.
        sGUIDs_Ort = Functionen.GetChildOrteList(sGUIDs_Ort, _App, "", False, False)

        'GUIDs in SQLIN-Format übertragen
        fmProgress = New Standard.Components.Forms.frmProgress(False)
        With fmProgress
            .AllowCancel = True
            .Title = _App.Version.AppTitle
            .InfoText = "Orte werden aufgeräumt... Bitte warten..."
            .MinValue = 0
            .MaxValue = sGUIDs_Ort.Count
            .Value = 0
            .Increment = 1
            .MinDoEventsSteps = 5
            .Show(_App.System.MainWindow)
        End With

        For i As Integer = 0 To sGUIDs_Ort.Count - 1

            ' GUIDs are gathered into an IN list. A query runs once the text exceeds
            ' MaxQueryLength or the last GUID has been added. For example, with 3 GUIDs and a
            ' large limit there is one query, at i = 2.
            sGUID_Ort_FFH = FormatGUID(sGUIDs_Ort(i), _App.Database.OLEDBConnection, ",", True)

            If sb.Length > 0 Then sb.Append(",")
            sb.Append(sGUID_Ort_FFH)

            If sb.Length > _App.Database.MaxQueryLength OrElse i = sGUIDs_Ort.Count - 1 Then
                ds = _App.Database.GetDataset("SELECT GUID_Ort AS GUID_Ort, ID_Art_FFH_BfN AS ID_Art_FFH_BfN, ID_LRT_FFH_BfN AS ID_LRT_FFH_BfN FROM tblGeometrie WHERE GUID_Ort IN (" & sb.ToString & ")")
                For Each row As DataRow In ds.Tables(0).Rows
                    If fmProgress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            ' This leaves the row loop of the current batch. The flag then also
                            ' ends the outer loop, so no later batch is processed.
                            IsCancelled = True
                            Exit For
                        Else
                            fmProgress.IsCancelClicked = False
                        End If
                    End If
                    ' Missing IDs are treated as 0, so a row with both fields empty counts as
                    ' having no assignment.
                    sGUID_Ort_FFH = NZ(row("GUID_Ort"), "").ToString
                    ID_Art = CInt(NZ(row("ID_Art_FFH_BfN"), 0))
                    ID_LRT = CInt(NZ(row("ID_LRT_FFH_BfN"), 0))
                    If ID_Art = 0 AndAlso ID_LRT = 0 Then
                        'FFH-Flag kann nicht ermittelt werden.
                        aktCount_NoZuordnung += 1
                        fmProgress.PerformStep()
                        Continue For
                    End If
                    ' The permission check comes before any group location is created, so an
                    ' uneditable location never causes a new group node.
                    If CanEditOrt(_App, sGUID_Ort_FFH, "", "") = False Then
                        aktCount_NoPermission += 1
                        fmProgress.PerformStep()
                        Continue For
                    End If
                    ' A species ID takes precedence: a location carrying both a species and an LRT
                    ' ID is placed under the species group only.
                    If ID_Art > 0 Then
                        ' dicArt caches the group GUID per species ID, so each group is looked up
                        ' or created at most once per run, even across batches.
                        If dicArt.ContainsKey(ID_Art) = False Then
                            'Ort anlegen
                            Code = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "BfN_Code", "tblArten", "ID_Art=" & ID_Art, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), ""))
                            Bezeichnung = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Art_Deutsch", "tblArten", "ID_Art=" & ID_Art, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), ""))
                            GUID_Ort_Neu = ""
                            'is bereits als Ort vorhanden?
                            GUID_Ort_Neu = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "GUID_Parent=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND Ortsbezeichnung='[" & Code.Replace("'", "''") & "] " & Bezeichnung.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
                            'Neuen Ort erstellen?
                            Ort = New clsOrt(_App, GUID_Ort_Neu, False)
                            With Ort
                                .GUID_Parent = GUID_Ort
                                .Ortsbezeichnung = "[" & Code & "] " & Bezeichnung
                                .ID_Verwendung = -1
                                .Store()
                            End With
                            dicArt.Add(ID_Art, Ort.GUID_Ort)
                        End If
                        sGUID_Start = dicArt(ID_Art)
                        Ort = New clsOrt(_App, sGUID_Ort_FFH, False)
                        ' Only the parent of the FFH location is changed; it is then stored and
                        ' disposed.
                        Ort.GUID_Parent = sGUID_Start
                        Ort.Store()
                        Ort.Dispose()
                        Ort = Nothing
                        fmProgress.PerformStep()
                    Else
                        If ID_LRT > 0 Then
                            ' The LRT branch mirrors the species branch, taking Code and name from
                            ' tblFFHLRT and caching in dicLRT.
                            If dicLRT.ContainsKey(ID_LRT) = False Then
                                'Ort anlegen
                                Code = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "CodeFFH", "tblFFHLRT", "ID_LRT=" & ID_LRT, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), ""))
                                Bezeichnung = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & ID_LRT, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), ""))
                                GUID_Ort_Neu = ""
                                'is bereits als Ort vorhanden?
                                GUID_Ort_Neu = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "GUID_Parent=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND Ortsbezeichnung='[" & Code.Replace("'", "''") & "] " & Bezeichnung.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
                                'Neuen Ort erstellen?
                                Ort = New clsOrt(_App, GUID_Ort_Neu, False)
                                With Ort
                                    .GUID_Parent = GUID_Ort
                                    .Ortsbezeichnung = "[" & Code & "] " & Bezeichnung
                                    .ID_Verwendung = -1
                                    .Store()
                                End With
                                dicLRT.Add(ID_LRT, Ort.GUID_Ort)
                            End If
                            sGUID_Start = dicLRT(ID_LRT)
                            Ort = New clsOrt(_App, sGUID_Ort_FFH, False)
                            Ort.GUID_Parent = sGUID_Start
                            Ort.Store()
                            Ort.Dispose()
                            Ort = Nothing
                            fmProgress.PerformStep()
                        Else
                        End If
                    End If
                Next
                ' The GUID buffer is emptied after each batch so that the next IN list starts
                ' fresh.
                sb.Clear()
                If IsCancelled Then Exit For
            End If
        Next

        ' sb is reused here for the result message. It is cleared again so that no GUID text
        ' carries over into it.
        sb.Clear()

        ' The separator is added only before a second paragraph. For example, 2 unassigned and 1
        ' unpermitted location give two paragraphs separated by a blank line.
        If aktCount_NoZuordnung > 0 Then
            If aktCount_NoZuordnung = 1 Then
                If sb.Length > 0 Then sb.Append(vbCrLf & vbCrLf)
                sb.Append("1 Ort konnte nicht verschoben werden, da er keine Zuordnung zu einer Art oder einem LRT enthält.")
            Else
                If sb.Length > 0 Then sb.Append(vbCrLf & vbCrLf)
                sb.Append(aktCount_NoZuordnung & " Orte konnten nicht verschoben werden, da sie keine Zuordnung zu einer Art oder einem LRT enthalten.")
            End If
        End If

        If aktCount_NoPermission > 0 Then
            If aktCount_NoPermission = 1 Then
                If sb.Length > 0 Then sb.Append(vbCrLf & vbCrLf)
                sb.Append("1 Ort konnte nicht verschoben werden, da sie keine ausreichenden Rechte besitzen.")
            Else
                If sb.Length > 0 Then sb.Append(vbCrLf & vbCrLf)
                sb.Append(aktCount_NoPermission & " Orte konnten nicht verschoben werden, da sie keine ausreichenden Rechte besitzen.")
            End If
        End If

        fmProgress.CloseProgress()
        fmProgress.Dispose()
        fmProgress = Nothing

        ' The start location is refreshed in the tree once all moves are done, so the new group
        ' nodes and the moved children become visible.
        UpdateItem(GUID_Ort, Nothing)

        trvGebiete.Refresh()

        ' The message is shown only when some locations could not be moved. A fully successful run
        ' ends without a message.
        If sb.Length > 0 Then _App.ShowMsgBox_Info(sb.ToString)

    End Sub

    ''' <summary>
    ''' Stores the location's geometry, find point coordinates and tolerance ID in the application's
    ''' copy fields for a later paste.
    ''' </summary>
    Private Sub CopyGeometry(GUID_Ort As String)
        'Geometrie in die Zwischenablage kopieren
        Application.Copy_yWGS84 = 0
        ' All copy fields are reset first, so a location without a find point leaves the
        ' coordinates at 0 rather than keeping values from an earlier copy.
        Application.Copy_xWGS84 = 0
        Application.Copy_Geometry = Nothing
        Application.Copy_ID_Toleranz = Nothing
        Application.Copy_Geometry = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, GUID_Ort)
        Dim fundpunkt As NetTopologySuite.Geometries.Coordinate = _App.NetObjects.Functions.GetFundpunktFromGUID_Ort(_App, GUID_Ort)
        If fundpunkt IsNot Nothing Then
            ' X and Y from the find point are stored as the WGS84 x and y values.
            Application.Copy_xWGS84 = fundpunkt.X
            Application.Copy_yWGS84 = fundpunkt.Y
        End If
        Application.Copy_ID_Toleranz = _App.NetObjects.Functions.GetIDToleranzFromGUID_Ort(_App, GUID_Ort)
    End Sub

#End Region

End Class
