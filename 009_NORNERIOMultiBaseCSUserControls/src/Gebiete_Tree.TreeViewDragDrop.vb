' This partial class of a Windows Forms user control changes places and folders shown in a tree
' (trvGebiete) and a grouping grid (GridGroupingControl). It can move a place into a folder found
' by a spatial query, paste a geometry from WKT text or from values held on Application, and edit
' or delete the selected grid rows. It also moves places by dragging them onto tree nodes. Each
' change first checks CanEdit or CanDelete, then stores the data, refreshes the views through
' UpdateItem, UpdateList, ListView_Load or TreeView_UpdateNodeChilds, and raises events for the
' host. During a drag, DragOver selects the node under the cursor, and DragDrop reads SelectedNode
' as the drop target. _TreeView_NoSelectionLoad is True only while DragOver assigns that
' selection, and every drop, abort or leave sets it back to False.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports System.Runtime.InteropServices
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication
Imports Syncfusion.Grouping
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DotSpatial.Symbology
Imports NetTopologySuite.Operation.Union
Imports WinControls
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries.Utilities
Imports NORNERIO.Standard.Controls
Imports Microsoft.Samples

Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl

#Region "Variablen & Properties"

#End Region

#Region "Orte/Ordner hinzufügen"

    ''' <summary>
    ''' Finds folders whose geometry matches the place's geometry and moves the place into one of
    ''' them. A single match is confirmed with Yes/No, and several matches go to a list picker.
    ''' Nothing is stored if the user declines or cancels.
    ''' </summary>
    Private Sub SetNewParentFromSpatial(GUID_Ort As String)

        Dim objSpatialQuery As clsSpatialQuery_Orte = New clsSpatialQuery_Orte(_App)
        Dim objOrt_Checked As clsOrt = Nothing
        Dim strSQL As New Text.StringBuilder
        Dim datOrte As DataTable = Nothing
        Dim dsOrte As DataSet = Nothing
        Dim frmSearch As frmListSearch = Nothing
        Dim newParent As String = ""

        ' Leaves without any change when the place may not be edited.
        If Not CanEdit(GUID_Ort, True) Then Return

        objOrt_Checked = New clsOrt(_App, GUID_Ort, False)
        ' A place without a geometry cannot be matched spatially, so nothing happens.
        If objOrt_Checked.Geometry Is Nothing Then Return

        With objSpatialQuery
            ' The geometry is passed with code 4326, the same WGS84 reference that the WKT paste
            ' below uses.
            .AddGeometry(objOrt_Checked.Geometry, 4326, 0)
            .InsertToFilterTable = False
            ' Only rows with Geometrietyp=5 and Flag_Group=1 are candidates, and the folder that
            ' is already the parent is excluded, so the place cannot be offered its current
            ' folder.
            .WhereClause = "Geometrietyp=5 AND Flag_Group=1 AND NOT GUID_Parent=" & BaseClasses.clsGlobalFunctions.FormatGUID(objOrt_Checked.GUID_Parent, _App.Database.OLEDBConnection, ",", True)
            ' If Filter_All reports failure, the method returns silently without a message.
            If Not .Filter_All(0) Then Return


            If .GUIDs_Orte_Result.Count = 0 Then
                MessageBox.Show("Es wurde kein Ordner gefunden, in den dieser Ort verschoben werden kann.",
                                _App.Version.AppTitle,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                'Alle Orte laden
                For Each strQuery In .GUIDs_Orte_Result.Querys
                    ' The result GUIDs come as several query fragments, and each one is used as an
                    ' IN list. Every fragment is fetched on its own and the rows are combined into
                    ' one table.
                    strSQL.Clear()
                    strSQL.Append("SELECT GUID_Ort AS GUID_Ort, Ortsbezeichnung AS Ortsbezeichnung ")
                    strSQL.Append("FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & strQuery & ")")
                    dsOrte = _App.Database.GetDataset(strSQL.ToString)
                    ' The first fragment's table becomes the accumulator, and the tables of later
                    ' fragments are merged into it.
                    If datOrte Is Nothing Then
                        datOrte = dsOrte.Tables(0)
                    Else
                        datOrte.Merge(dsOrte.Tables(0))
                    End If
                Next

                ' The row count can be lower than the spatial result count because deleted rows
                ' (Flag_Deleted<>0) are filtered out. Any count other than one goes to the picker.
                If datOrte.Rows.Count = 1 Then
                    If MessageBox.Show("Möchten Sie den Ort »" & objOrt_Checked.Ortsbezeichnung & "«" & vbNewLine &
                                       " in den Ordner »" & BaseClasses.clsGlobalFunctions.NZ(datOrte.Rows(0)("Ortsbezeichnung"), "") & "« verschieben?",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        ' NZ turns a null GUID into an empty string.
                        newParent = BaseClasses.clsGlobalFunctions.NZ(datOrte.Rows(0)("GUID_Ort"), "").ToString
                    Else
                        Return
                    End If
                Else


                    ' The picker is keyed by the hidden GUID_Ort column, shows only
                    ' Ortsbezeichnung and allows a single choice, so SelectedValue is the new
                    ' parent's GUID.
                    frmSearch = New frmListSearch("", "")
                    Call Application.NetObjects.Functions.SetStyle_ListSearch(frmSearch, Application)
                    With frmSearch
                        .Datatable = datOrte
                        .IndexColumn = "GUID_Ort"
                        .HeaderTitle = "Neuen Ordner auswählen"
                        .Text = "MultiBaseCS"
                        .ShowIndexColumn = False
                        .VisibleColumns.Clear()
                        .VisibleColumns.Add("Ortsbezeichnung")
                        .MultiSelect = False
                    End With
                    ' Cancelling the dialog or confirming without a selection leaves the place
                    ' unchanged.
                    If frmSearch.ShowDialog <> Windows.Forms.DialogResult.OK Then Return
                    If frmSearch.SelectedValues.Count = 0 Then Return
                    newParent = frmSearch.SelectedValue.ToString
                End If

                ' The new parent is stored before the tree items and the list are refreshed, so
                ' the refresh reads the new assignment.
                With objOrt_Checked
                    .GUID_Parent = newParent
                    .Store()
                    Me.UpdateItem(.GUID_Parent, Nothing)
                    Me.UpdateItem(newParent, Nothing)
                End With

                Me.UpdateList()

            End If

        End With


    End Sub

#End Region


#Region "Geometrie kopieren / einfügen"

    ''' <summary>
    ''' Asks for multi-line WKT text in WGS84, parses it and replaces the place's geometry with the
    ''' result.
    ''' </summary>
    Private Sub PasteGeometryWKT(GUID_Ort As String)

        Dim strTemp As String = ""
        Dim _geometry As Geometry
        Dim frm As frmInputExt
        Dim objOrt As clsOrt

        If Not CanEdit(GUID_Ort, True) Then Return


        frm = New frmInputExt(Application.Version.AppTitle, "WKT-Geometrie einfügen", "")
        With frm
            .Height = 300
            .IsShowCaption = False
            .IsShowHeader = True
            .IsMultiLine = True
            .HeaderText = "WKT-Geometrie einfügen (WGS84)"
        End With
        If frm.ShowDialog <> Windows.Forms.DialogResult.OK Then Return
        strTemp = frm.Value.Trim
        ' Input that is empty after trimming is treated like a cancel.
        If strTemp = "" Then Return


        ' A Nothing result from the parser is shown as an error, and nothing is stored.
        _geometry = _App.NetObjects.GISFunctions.WKTToGeometry(strTemp)
        If _geometry Is Nothing Then

            Application.ShowMsgBox_Error("Die Geometrie konnte nicht eingefügt werden.")
            Exit Sub
        End If

        objOrt = New clsOrt(_App, GUID_Ort, False)
        With objOrt
            ' The SRID 4326 here matches the WGS84 note in the dialog header.
            .SetNewGeometry(_geometry, 4326, True)
            .Store()
            Me.UpdateItem(GUID_Ort, Nothing)
            ' OrtChanged is raised only after Store, so listeners see the saved geometry.
            RaiseEvent OrtChanged(GUID_Ort)
        End With

    End Sub

    ''' <summary>
    ''' Applies the copied values held on Application. The geometry is used if one is set, and the
    ''' point is used if either coordinate is non-zero. Both can apply in one call.
    ''' </summary>
    Private Sub PasteGeometry(GUID_Ort As String)

        Dim objOrt As clsOrt

        If Not CanEdit(GUID_Ort, True) Then Return

        objOrt = New clsOrt(_App, GUID_Ort, False)
        With objOrt
            If Application.Copy_Geometry IsNot Nothing Then
                'Geometrie einfügen
                .SetNewGeometry(Application.Copy_Geometry, 4326, True)
            End If

            ' Coordinates (0,0) count as no copied point. For example, x=7.1 and y=0 passes this
            ' check, while x=0 and y=0 skips it.
            If Application.Copy_xWGS84 <> 0 Or Application.Copy_yWGS84 <> 0 Then
                .SetNewOrtWGS84(Application.Copy_xWGS84, Application.Copy_yWGS84, Application.Copy_ID_Toleranz)

            End If

            ' Store runs even when neither copied value was present.
            .Store()

            Me.UpdateItem(GUID_Ort, Nothing)
            RaiseEvent OrtChanged(GUID_Ort)
        End With

    End Sub


#End Region

#Region "Bearbeiten / Löschen"

    ''' <summary>
    ''' Collects the selected grid rows, skips the six fixed GUIDs listed in the cases, and hands
    ''' the rest to the host through EditItems in Daten mode.
    ''' </summary>
    Private Sub ListView_EditSelected()

        Dim EditOrte As List(Of String) = New List(Of String)

        'Wenn keine gewählt sind, dann abbrechen
        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

        ' The wait cursor stays on while the EditItems handlers run, because RaiseEvent returns
        ' only after they finish.
        Me.Cursor = Cursors.WaitCursor

        For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1

            ' Each GUID is normalized with FormatGUID_Std before it is compared with the literal
            ' GUIDs. A match therefore depends on that standard form.
            Select Case BaseClasses.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString())

                Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}" 'Bundesrepublik Deutschland
                    'Nichts tun
                Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}" 'Lobby
                    'Nichts tun
                Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}" 'Veraltete Einheiten
                    'Nichts tun
                Case "{83F70756-78E4-478B-BCB7-15B37E126527}" 'Papierkorb
                    'Nichts tun
                Case "{279CA18A-72CD-42F2-9169-01E9916811BB}" 'Versionierung
                    'Nichts tun
                Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}" 'Forum
                    'Nichts tun
                Case Else

                    EditOrte.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString()))

            End Select

        Next

        ' EditItems is raised even when the list is empty, which happens if only fixed entries
        ' were selected.
        RaiseEvent EditItems(EditOrte, eEditDataModeOrte.Daten, "", Nothing, False)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Deletes the selected grid rows, except the six fixed GUIDs and any row that CanDelete
    ''' rejects. One place goes through the DeleteOrt event and several go through DeleteOrte, each
    ''' after a confirmation dialog.
    ''' </summary>
    Private Sub ListView_DeleteSelected()

        Dim DeleteOrte As List(Of String) = New List(Of String)


        'Wenn keine gewählt sind, dann abbrechen
        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub


        For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1

            Select Case BaseClasses.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString())

                Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}" 'Bundesrepublik Deutschland
                    'Nichts tun
                Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}" 'Lobby
                    'Nichts tun
                Case "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}" 'Veraltete Einheiten
                    'Nichts tun
                Case "{83F70756-78E4-478B-BCB7-15B37E126527}" 'Papierkorb
                    'Nichts tun
                Case "{279CA18A-72CD-42F2-9169-01E9916811BB}" 'Versionierung
                    'Nichts tun
                Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}" 'Forum
                    'Nichts tun
                Case Else

                    If CanDelete(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString), False) Then
                        DeleteOrte.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
                    End If

            End Select

        Next

        ' The list is also empty when only fixed entries were selected, yet the warning still
        ' speaks of missing permission.
        If DeleteOrte.Count = 0 Then

            Call _App.ShowTaskDialog(_App.System.MainWindow,
                                             _App.Version.AppTitle,
                                             "Keine Berechtigung",
                                             TaskDialogIcon.Warning,
                                             "Sie besitzen keine Berechtigung einen oder alle der ausgewählten Orte zu löschen.",
                                             TaskDialogCommonButtons.OK, "", 180, "", TaskDialogIcon.Information)
            Exit Sub

        End If


        ' The local list has the same name as the DeleteOrte method, which is why the multi-row
        ' branch below calls it through Me.
        If DeleteOrte.Count = 1 Then


            Select Case _App.ShowTaskDialog(_App.System.MainWindow,
                                             _App.Version.AppTitle,
                                             "Ort löschen?",
                                             TaskDialogIcon.Warning,
                                             "Möchten Sie den ausgewählten Ort wirklich löschen?",
                                             TaskDialogCommonButtons.Yes + TaskDialogCommonButtons.No, "", 180, "", TaskDialogIcon.Information)

                ' Only Yes acts. Any other dialog result leaves all selected places in place.
                Case BaseClasses.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes

                    RaiseEvent DeleteOrt(BaseClasses.clsGlobalFunctions.FormatGUID_Std(DeleteOrte(0)))

                    ' After deleting, the list is rebuilt and the children of the node whose
                    ' content the list shows are reloaded. Nodes.Find with True searches the whole
                    ' tree by node name, so nodes are expected to be named with the standard GUID
                    ' form.
                    Me.UpdateList()
                    If trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True).Length > 0 Then
                        Call TreeView_UpdateNodeChilds(trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True)(0))
                    End If

            End Select

        Else

            Select Case _App.ShowTaskDialog(_App.System.MainWindow,
                                             _App.Version.AppTitle,
                                             "Ausgewählte Orte löschen?",
                                             TaskDialogIcon.Warning,
                                             "Möchten Sie die ausgewählten Orte wirklich löschen?",
                                             TaskDialogCommonButtons.Yes + TaskDialogCommonButtons.No,
                                             "Orte werden nur dann gelöscht, wenn sie nicht in der Datenbank verwendet werden.", 180, "", TaskDialogIcon.Information)

                Case BaseClasses.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes

                    'Alle löschen...
                    Me.DeleteOrte(DeleteOrte)

                    Me.UpdateList()
                    If trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True).Length > 0 Then
                        Call TreeView_UpdateNodeChilds(trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True)(0))
                    End If

            End Select


        End If

        Exit Sub


    End Sub

#End Region

#Region "TreeView"

    ''' <summary>
    ''' Blocks renaming of the five fixed GUIDs listed in the cases by cancelling the edit.
    ''' </summary>
    Private Sub trvGebiete_BeforeLabelEdit(sender As Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trvGebiete.BeforeLabelEdit

        Dim dtaOrtsdaten As Tag_Ortsdaten
        Dim strGUID As String

        ' The node is taken from SelectedNode, not from e.Node.
        If trvGebiete.SelectedNode Is Nothing Then Exit Sub

        dtaOrtsdaten = CType(trvGebiete.SelectedNode.Tag, Tag_Ortsdaten)

        strGUID = BaseClasses.clsGlobalFunctions.FormatGUID_Std(dtaOrtsdaten.GUID_Ort)

        If Not CanEdit(strGUID, False) Then Return


        Select Case strGUID

            Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"
                e.CancelEdit = True
                ' Setting LabelEdit to False turns off label editing for the whole tree, not only
                ' for this node.
                Me.trvGebiete.LabelEdit = False
            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                e.CancelEdit = True
                Me.trvGebiete.LabelEdit = False
            Case "{83F70756-78E4-478B-BCB7-15B37E126527}"
                e.CancelEdit = True
                Me.trvGebiete.LabelEdit = False
            Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"
                e.CancelEdit = True
                Me.trvGebiete.LabelEdit = False
            Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                e.CancelEdit = True
                Me.trvGebiete.LabelEdit = False

        End Select

    End Sub
    ''' <summary>
    ''' Moves the dragged places under the tree node that DragOver left selected. The payload is a
    ''' VB Collection of GUID strings. Places that fail CanEdit or CanBeParent are dropped from the
    ''' move, and BeforeMove can veto it. When the old and new folders pass on different spatial
    ''' units, the user decides whether those units are copied onto the moved places.
    ''' </summary>
    Private Sub trvGebiete_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles trvGebiete.DragDrop

        Dim strCurrentGUID As String = ""
        Dim colGUID_Ort As Collection = New Collection
        Dim strOldParent As String = ""
        Dim lstMoveOrte As List(Of String) = New List(Of String)
        Dim blnCancel As Boolean = False
        Dim strParentTest As String = ""
        Dim blnIsMove As Boolean = False
        Dim dtaOrtsdaten As Tag_Ortsdaten


        Try

            ' Without data, the drag state is reset and nothing moves.
            If e.Data Is Nothing Then
                trvGebiete.SelectedNode = Nothing
                Call Me.GridGroupingControl.Focus()
                _TreeView_NoSelectionLoad = False

                Exit Sub
            End If

            ' The drop target is the node that DragOver selected under the cursor. Over an empty
            ' area there is none, and the drop ends here.
            If trvGebiete.SelectedNode Is Nothing Then Exit Sub


            dtaOrtsdaten = CType(trvGebiete.SelectedNode.Tag, Tag_Ortsdaten)


            strCurrentGUID = BaseClasses.clsGlobalFunctions.FormatGUID_Std(dtaOrtsdaten.GUID_Ort)

            ' The payload format matches the only format that DragEnter accepts.
            colGUID_Ort = TryCast(e.Data.GetData("Microsoft.VisualBasic.Collection"), Collection)

            If colGUID_Ort.Count > 0 Then

                ' The loop runs backwards because Remove shifts later items of the 1-based
                ' Collection down. Going forward with three items, removing item 2 would skip the
                ' old item 3.
                For k = colGUID_Ort.Count To 1 Step -1

                    If Not CanEdit(colGUID_Ort.Item(k), False) Then
                        colGUID_Ort.Remove(k)
                    End If

                Next


            End If


            If colGUID_Ort.Count = 0 Then
                trvGebiete.SelectedNode = Nothing
                Call Me.GridGroupingControl.Focus()
                _TreeView_NoSelectionLoad = False
                Exit Sub
            End If


            'Parent raussuchen

            For l = 1 To colGUID_Ort.Count

                ' The first item that is not the Guid.Empty string becomes strParentTest. An
                ' empty-GUID item met before it sets blnIsMove. For example, ("0000…", "{A}")
                ' gives blnIsMove True and "{A}", while ("{A}", "0000…") stops at l=1 with
                ' blnIsMove False.
                If colGUID_Ort.Item(l).ToString <> Guid.Empty.ToString.Trim And colGUID_Ort.Item(1).ToString.Trim <> "" Then
                    strParentTest = colGUID_Ort.Item(l).ToString
                    Exit For
                End If

                If colGUID_Ort.Item(l).ToString = Guid.Empty.ToString.Trim And colGUID_Ort.Item(1).ToString.Trim <> "" Then blnIsMove = True

            Next

            ' A payload with no real GUID ends the drop.
            If strParentTest.Trim = "" Then
                trvGebiete.SelectedNode = Nothing
                Call Me.GridGroupingControl.Focus()
                _TreeView_NoSelectionLoad = False
                Exit Sub
            End If


            'Wenn als Parent die gleiche GUID eingegeben wurde, dann nix machen
            If BaseClasses.clsGlobalFunctions.GUID_Equal(strParentTest, strCurrentGUID) Then
                ' Dropping a place onto its own node does nothing.
                trvGebiete.SelectedNode = Nothing
                Call Me.GridGroupingControl.Focus()
                _TreeView_NoSelectionLoad = False
                Exit Sub
            End If

        Catch ex As Exception
        End Try


        Try


            ' The move confirmation is asked only when the payload carried the empty-GUID marker.
            If blnIsMove Then
                If MessageBox.Show("Möchten Sie diese Orte wirklich verschieben?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    trvGebiete.SelectedNode = Nothing
                    Call Me.GridGroupingControl.Focus()
                    _TreeView_NoSelectionLoad = False
                    Exit Sub
                End If
            End If

            ' blnCancel is read after the event. A True value, or an empty target GUID, aborts the
            ' move.
            RaiseEvent BeforeMove(blnCancel)
            If blnCancel Or strCurrentGUID.Trim = "" Then
                trvGebiete.SelectedNode = Nothing
                Call Me.GridGroupingControl.Focus()
                _TreeView_NoSelectionLoad = False
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the database work starts.
            System.Windows.Forms.Application.DoEvents()

            'Verschieben
            For i = 1 To colGUID_Ort.Count

                ' Empty-GUID marker items are never moved.
                If BaseClasses.clsGlobalFunctions.GUID_Empty(colGUID_Ort.Item(i).ToString) Then Continue For


                ' Items that CanBeParent rejects for this target are skipped silently. The others
                ' are still moved.
                If _App.NetObjects.Functions.CanBeParent(_App, colGUID_Ort.Item(i).ToString, strCurrentGUID, "") = False Then
                    Continue For
                End If

                ' The old parent is looked up only until one is found that differs from the
                ' target. If the first item already sits under the target, the value is cleared,
                ' and the next item is looked up instead.
                If strOldParent.Trim = "" Then
                    strOldParent = BaseClasses.clsGlobalFunctions.NZ(_App.Database.DLookup("GUID_Parent",
                                                                               "tblGeometrie",
                                                                               "GUID_Ort=" & BaseClasses.clsGlobalFunctions.FormatGUID(colGUID_Ort.Item(i).ToString, _App.Database.OLEDBConnection, ",", True)), "").ToString

                    If BaseClasses.clsGlobalFunctions.GUID_Equal(strOldParent, strCurrentGUID) Then strOldParent = ""
                End If

                lstMoveOrte.Add(colGUID_Ort.Item(i))


            Next


            ' Exit Sub inside the Try still runs the Finally block, so the tree state is reset
            ' there as well.
            If lstMoveOrte.Count = 0 Then
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If

            Dim blnModiRegionen As Boolean = False


            'Prüfen, ob das hinzufügen der Regionen gewollt ist (Prozedere wurde im alten Code nicht gemacht!)
            If strOldParent.Trim <> "" And strCurrentGUID.Trim <> "" And BaseClasses.clsGlobalFunctions.GUID_Equal(strOldParent.Trim, strCurrentGUID.Trim) = False Then


                ' A False result means the folders pass on different spatial units. Yes copies the
                ' missing units onto the places, No moves them without copying, and Cancel or
                ' closing the dialog aborts.
                If Functionen.CompareRegionenFromOrte(_App, strOldParent, strCurrentGUID) = False Then

                    'Alte und neue Region sind nicht identisch...

                    Select Case MessageBox.Show("Der neue Zielordner vererbt nicht alle räumlichen Einheiten an die zu verschiebenen Orte, die der bisherige Ordner vererbt hat." & vbNewLine & vbNewLine &
                                                "Möchten Sie die nun fehlenden räumlichen Einheiten direkt an die zu verschiebenen Orten übernehmen?", _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                        Case Windows.Forms.DialogResult.Yes

                            blnModiRegionen = True

                        Case Windows.Forms.DialogResult.No

                            blnModiRegionen = False

                        Case Else

                            Me.Cursor = Cursors.Default
                            System.Windows.Forms.Application.DoEvents()
                            Exit Sub

                    End Select

                End If

                'Prüfen, ob das Verschieben möglich ist... und danach die Regionen übertragen
                If Me.CheckRaemlicheEinheitenMove(lstMoveOrte, strOldParent, strCurrentGUID, blnModiRegionen) = False Then
                    ' A failed move check aborts before anything is written.
                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Application.DoEvents()
                    Exit Sub
                End If

            End If

            ' Layout stays suspended until the Finally block resumes it, whichever way the method
            ' leaves.
            trvGebiete.SuspendLayout()

            ' The units are copied before the parent change, while the old and new parents are
            ' both still passed in.
            If blnModiRegionen Then Call Functionen.AddRegionenToOrte(_App, strOldParent, strCurrentGUID, lstMoveOrte)

            'Verschiebung DB
            Call Functionen.SetGUIDParentOrte(_App, strCurrentGUID, "", lstMoveOrte)


            'Beim DragDrop kommt die Aktualisierung bereits von Außen...
            If trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True).Length > 0 Then
                ' The list is reloaded with the GUID from the tag of the node whose content it
                ' currently shows, if that node is still in the tree.
                Call Me.ListView_Load(CType(trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(_ListView_LoadedGUID), True)(0).Tag, Tag_Ortsdaten).GUID_Ort, True)
            End If

            ' The target node exists, since it was the selected node. The old parent's node is
            ' refreshed only if Find locates it.
            Call TreeView_UpdateNodeChilds(trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(strCurrentGUID), True)(0))
            If trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(strOldParent), True).Length > 0 Then
                Call TreeView_UpdateNodeChilds(trvGebiete.Nodes.Find(BaseClasses.clsGlobalFunctions.FormatGUID_Std(strOldParent), True)(0))
            End If


        Catch ex As Exception


        Finally
            ' Every path through this block ends here, which clears the drag selection, returns
            ' focus to the grid, clears the flag and restores the cursor.
            trvGebiete.ResumeLayout()
            trvGebiete.SelectedNode = Nothing
            Call Me.GridGroupingControl.Focus()
            _TreeView_NoSelectionLoad = False
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Only the VB Collection format is accepted, and always as Move. Any other data shows the
    ''' no-drop effect.
    ''' </summary>
    Private Sub trvGebiete_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles trvGebiete.DragEnter

        If e.Data.GetDataPresent("Microsoft.VisualBasic.Collection") Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub
    ''' <summary>
    ''' Leaving the tree without a drop gives focus back to the grid and clears the drag flag.
    ''' </summary>
    Private Sub trvGebiete_DragLeave(sender As Object, e As System.EventArgs) Handles trvGebiete.DragLeave
        Call Me.GridGroupingControl.Focus()
        _TreeView_NoSelectionLoad = False
    End Sub

    ''' <summary>
    ''' Sends message &amp;H115 to the tree when the cursor is near an edge, then selects the node
    ''' under the cursor so that DragDrop can read it as the target.
    ''' </summary>
    Private Sub trvGebiete_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles trvGebiete.DragOver

        Dim ptMouse As System.Drawing.Point
        Dim ptTree As System.Drawing.Point

        Dim windowPoint As System.Drawing.Point = trvGebiete.PointToClient(Cursor.Position)

        ' The bottom zone is 20 pixels high. With Height 400 and Y=385, 385+20>400, so the message
        ' is sent with wParam 1. Near the top it is sent with wParam 0.
        If windowPoint.Y + 20 > trvGebiete.Height Then

            SendMessage(trvGebiete.Handle, &H115, 1, 1)

        ElseIf windowPoint.Y < trvGebiete.Top + 20 Then

            SendMessage(trvGebiete.Handle, &H115, 0, 1)
        End If


        ' The flag is True only while this handler assigns SelectedNode.
        _TreeView_NoSelectionLoad = True

        'Auswählen
        ptMouse = MousePosition
        ptTree = trvGebiete.PointToClient(ptMouse)
        trvGebiete.Focus()
        ' GetNodeAt returns Nothing over empty space, which clears the selection, so a drop there
        ' stops at the SelectedNode check.
        trvGebiete.SelectedNode = trvGebiete.GetNodeAt(ptTree)
        _TreeView_NoSelectionLoad = False

    End Sub

#End Region


End Class
