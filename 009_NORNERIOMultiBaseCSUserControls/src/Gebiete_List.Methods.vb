' Implements the grid-bound actions of the Gebiete_List user control: copying distinct column
' values of the selected rows to the clipboard, gathering related Ort GUIDs, copying, pasting and
' clearing Ort geometries, adding Ortstypen in bulk and deleting selected rows. Most actions read
' GUID_Ort values from GridGroupingControl records and normalise them with FormatGUID_Std. They
' then load clsOrt objects, change them, call Store and push the result back with UpdateItem or
' RefreshList. CopyGeometry and PasteGeometry share state through the application's Copy_Geometry,
' Copy_xWGS84, Copy_yWGS84 and Copy_ID_Toleranz properties, so a copy must run before a paste has
' anything to apply. Edits are guarded by CanEdit or CanDelete, and results are reported through
' the OrtChanged, DeleteOrt and wait-bar events.
Imports System.Collections.Generic
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Text
Imports Microsoft.Samples

Partial Public Class Gebiete_List
    Inherits System.Windows.Forms.UserControl


    'MEMBERS
#Region "MEMBERS"

#End Region


    'PRIVATE MEMBERS
#Region "PRIVATE MEMBERS"

#End Region


    'PRIVATE SUBS
#Region "PRIVATE SUBS"

    ''' <summary>
    ''' Collects the values of FieldName from every selected record, keeps each distinct value once
    ''' in first-seen order, and puts them on the clipboard as one comma-separated string.
    ''' </summary>
    Private Sub CopyFieldValues(FieldName As String)

        Dim oTempList As New List(Of String)
        Dim oSB As New StringBuilder

        ' With no selected row or no such column the method returns at once and the clipboard is
        ' left untouched.
        If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
        If Me.GridGroupingControl.Column_Contains(FieldName) = False Then Exit Sub

        For i = 0 To Me.GridGroupingControl.Table.SelectedRecords.Count - 1

            ' Column names starting with guid_ in any letter case are treated as GUIDs and brought
            ' to standard form before the duplicate check, so two spellings of the same GUID are
            ' kept only once.
            If FieldName.ToLower.StartsWith("guid_") = True Then

                'GUID
                If oTempList.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item(Me.GridGroupingControl.Column_DataBaseFieldName(FieldName)).ToString)) = False Then
                    oTempList.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item(Me.GridGroupingControl.Column_DataBaseFieldName(FieldName)).ToString))
                End If

            Else

                ' The record is read through the database field name mapped from the column name,
                ' not through FieldName itself.
                If oTempList.Contains(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item(Me.GridGroupingControl.Column_DataBaseFieldName(FieldName)).ToString) = False Then
                    oTempList.Add(Me.GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item(Me.GridGroupingControl.Column_DataBaseFieldName(FieldName)).ToString)
                End If

            End If
        Next

        ' Second pass: each distinct value is formatted for output according to the kind of field.
        For Each strValue As String In oTempList

            ' Blank values are dropped before the separator is written, so values A, empty and B
            ' give "A,B" with no doubled comma.
            If strValue.Trim = "" Then Continue For

            If oSB.Length > 0 Then oSB.Append(",")

            If FieldName.ToLower.StartsWith("guid_") = True Then  'GUID
                ' GUIDs are formatted by the helper that takes the OLE DB connection, while
                ' id_ort_ffh_bfn values go through FormatValue and all other values are copied as
                ' they are.
                oSB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(strValue, _App.Database.OLEDBConnection))

                'ID_Ort
            ElseIf FieldName.ToLower.StartsWith("id_ort_ffh_bfn") = True Then
                oSB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(strValue))

            Else
                oSB.Append(strValue)
            End If

        Next

        ' The clipboard is set only when at least one non-blank value was found.
        If oSB.Length > 0 Then
            Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oSB.ToString, ""))
        End If

    End Sub

    ''' <summary>
    ''' Clears Date_Service_Upload for the service-flagged geometry rows of the given Orte, running
    ''' one UPDATE for each query chunk the collection supplies, and then reloads the list.
    ''' </summary>
    Private Sub ResetCloudUpload(oGUIDs As clsGUIDCollection)

        For Each strQuery As String In oGUIDs.Querys

            ' Each chunk is pasted verbatim into the IN list, so it must already be valid SQL list
            ' content. Orte that have a lock entry with a positive lock type for ID_Entity 2 in
            ' tblLockStatus are excluded.
            _App.Database.Execute("UPDATE tblGeometrie SET Date_Service_Upload = NULL WHERE Flag_Service=1 AND GUID_Ort IN (" & strQuery & ") AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)")

        Next

        Me.RefreshList()

    End Sub

    Private Sub ResetCloudDownload(oGUIDs As clsGUIDCollection)
        'Nicht als Support implementieren...
        'Die Wartung der Orte kann nur in MobileAdmin vorgenommen werden...

    End Sub

    ''' <summary>
    ''' Sets the filter bar caption so the user can see whether automatic SQL syntax correction is
    ''' switched on in the settings.
    ''' </summary>
    Private Sub RefreshDesign()

        If _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur = True Then
            FilterBar.HeaderTitle = "Benutzerdefinierter SQL-Filter (Automatische Syntaxkorrektur aktiv)"
        Else
            FilterBar.HeaderTitle = "Benutzerdefinierter SQL-Filter"
        End If

    End Sub

#End Region


    'PRIVATE FUNCTIONS
#Region "PRIVATE FUNCTIONS"


    ''' <summary>
    ''' Builds a distinct list of standard-form GUIDs in this order: optionally the input Orte,
    ''' their child Orte, the parent Orte found for the input, and the child Orte of those parents.
    ''' Each GUID is kept at its first appearance.
    ''' </summary>
    Private Function GetAllChildOrte(GUIDs_Ort As List(Of String), IncludeOrte As Boolean) As List(Of String)
        Dim oOrteGUIDs As New List(Of String)
        Dim oResult_Orte As New List(Of String)
        Dim oOrteGUIDs_Tmp As New List(Of String)

        Try

            ' Cursor and wait bar are reset in the Finally block, so they are restored on success
            ' and on error alike.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            RaiseEvent ShowWaitBar("Orte werden zusammengestellt... Bitte warten...")

            ' With IncludeOrte False the input GUIDs appear in the result only if one of the
            ' lookups returns them.
            If IncludeOrte = True Then
                For Each strGUID_Ort As String In GUIDs_Ort
                    If oOrteGUIDs.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strGUID_Ort)) = True Then Continue For

                    oOrteGUIDs.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strGUID_Ort))
                Next
            End If

            oOrteGUIDs_Tmp.Clear()
            For Each strGUID As String In GUIDs_Ort

                oOrteGUIDs_Tmp.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strGUID))
            Next

            'Orte
            oResult_Orte = _App.NetObjects.Functions.GetChildOrteList(oOrteGUIDs_Tmp, Me.Application, "", False)
            ' Each lookup result is normalised before the duplicate check, so the comparison
            ' always happens in standard form.
            For Each strGUID_Ort As String In oResult_Orte
                If oOrteGUIDs.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strGUID_Ort)) = True Then Continue For

                oOrteGUIDs.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strGUID_Ort))
            Next

            oOrteGUIDs_Tmp.Clear()
            For Each strGUID As String In GUIDs_Ort

                oOrteGUIDs_Tmp.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strGUID))
            Next

            'Parentorte/Elternorte suchen
            oResult_Orte = _App.NetObjects.Functions.GetChildParentsOrteList(GUIDs_Ort, _App)
            ' The parent lookup receives the raw input list rather than the normalised copy.
            For Each strGUID_Ort As String In oResult_Orte
                If oOrteGUIDs.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strGUID_Ort)) = True Then Continue For

                oOrteGUIDs.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strGUID_Ort))
            Next

            'Orte von diesen Orten suchen
            oOrteGUIDs_Tmp = oResult_Orte
            ' oOrteGUIDs_Tmp now refers to the parent result list, so this child lookup starts
            ' from the parents found above and not from the input.
            oResult_Orte = _App.NetObjects.Functions.GetChildOrteList(oOrteGUIDs_Tmp, Me.Application, "", False)
            For Each strGUID_Ort As String In oResult_Orte
                If oOrteGUIDs.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strGUID_Ort)) = True Then Continue For

                oOrteGUIDs.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(strGUID_Ort))
            Next

            'Return
            Return oOrteGUIDs

        Catch ex As Exception
            ' On an error, the user is told and the GUIDs gathered so far are returned instead of throwing.
            MessageBox.Show("Die Orte konnten nicht vollständig zusammengestellt werden." & vbCrLf & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return oOrteGUIDs
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            RaiseEvent CloseWaitBar()
            ' Only the local references are released here. The returned list is unaffected.
            oResult_Orte = Nothing
            oOrteGUIDs_Tmp = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Empties the stored filter text for this list in the registry, then clears the where clause,
    ''' resets the Orte source and reloads the grid.
    ''' </summary>
    Public Sub ResetFilter()

        _App.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FilterText", "")

        Me.Orte.WhereClause = ""
        Me.Orte.Reset()

        RefreshList()
    End Sub

    ''' <summary>
    ''' Creates a field list for the given Orte that includes Ort details and shape data. All
    ''' optional fields are hidden first, then every column currently visible in the grid is shown
    ''' again, so the list mirrors the grid's layout.
    ''' </summary>
    Private Function GetShapeFieldList(GUIDs_Ort As List(Of String)) As clsShapeFieldList

        Dim oFieldList As New clsShapeFieldList(_App)

        Try

            With oFieldList
                For Each strGUIDs As String In GUIDs_Ort
                    .Add_GUID(strGUIDs)
                Next

                .FieldListType = clsShapeFieldList.eFieldListType.Orte
                .IsInsertOrtsDetails = True
                .IsInsertShapeData = True
                ' The GUIDs and options are set before Init, and field names are refreshed before
                ' any visibility is changed.
                .Init()

                .RefreshFieldNames()
                .SetAllOptionalFieldsVisible(False)

                'Beständige Spalten aufnehmen
                For i = 0 To Me.GridGroupingControl.TableDescriptor.VisibleColumns.Count - 1
                    ' Visible grid columns are matched to fields by their column Name.
                    .SetFieldVisible(Me.GridGroupingControl.TableDescriptor.VisibleColumns(i).Name, True)
                Next

            End With

            Return oFieldList

        Catch ex As Exception
            ' On an exception the partly configured list is returned instead of Nothing.
            Return oFieldList
        End Try

    End Function


    ''' <summary>
    ''' Asks for a WKT geometry in WGS84, parses it and stores it as the Ort's new geometry. Cancel,
    ''' empty input or a failed CanEdit check end the method silently, and an unparsable text shows
    ''' an error.
    ''' </summary>
    Private Sub PasteGeometryWKT(GUID_Ort As String)

        Dim strValue As String = ""
        If CanEdit(GUID_Ort, True) = False Then Exit Sub 'Neue Orte werden überlesen
        Dim oGeometry As Geometry

        'Geometrie einfügen
        Dim InputForm As New NORNERIO.Standard.Components.Forms.frmInputExt(_App.Version.AppTitle, "WKT-Geometrie einfügen", "")
        With InputForm
            .Height = 300
            .IsShowCaption = False
            .IsShowHeader = True
            .IsMultiLine = True
            .HeaderText = "WKT-Geometrie einfügen (WGS84)"
        End With
        If InputForm.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        strValue = InputForm.Value.Trim
        If strValue = "" Then Exit Sub

        'Geometrie einlesen
        oGeometry = _App.NetObjects.GISFunctions.WKTToGeometry(strValue)
        If oGeometry Is Nothing Then
            _App.ShowMsgBox_Error("Die Geometrie konnte nicht eingefügt werden.")
            Exit Sub
        End If

        'Ort ermitteln...
        Dim oOrt As New clsOrt(_App, GUID_Ort, False)
        ' 4326 is the EPSG code of WGS84, the system named in the input header.
        oOrt.SetNewGeometry(oGeometry, 4326, True)
        oOrt.Store()

        ' Only this row is refreshed. OrtChanged reports the currently selected Ort, which need
        ' not be GUID_Ort.
        Me.UpdateItem(GUID_Ort, Nothing)
        RaiseEvent OrtChanged(Me.GUID_Ort_Selected)

    End Sub


    ''' <summary>
    ''' Applies what CopyGeometry last stored. The geometry is set only when one was copied, and the
    ''' point coordinates only when either of them is non-zero, so a copied point of exactly 0, 0
    ''' counts as none.
    ''' </summary>
    Private Sub PasteGeometry(GUID_Ort As String)
        If CanEdit(GUID_Ort, True) = False Then Exit Sub 'Neue Orte werden überlesen

        'Ort ermitteln...
        Dim oOrt As New clsOrt(_App, GUID_Ort, False)
        If Not _App.Copy_Geometry Is Nothing Then oOrt.SetNewGeometry(_App.Copy_Geometry, 4326, True)

        If (_App.Copy_xWGS84 <> 0 Or _App.Copy_yWGS84 <> 0) Then
            oOrt.SetNewOrtWGS84(_App.Copy_xWGS84, _App.Copy_yWGS84, _App.Copy_ID_Toleranz)
        End If

        ' Store runs even when neither part was applied.
        oOrt.Store()

        Me.UpdateItem(GUID_Ort, Nothing)
        RaiseEvent OrtChanged(Me.GUID_Ort_Selected)
    End Sub


    ''' <summary>
    ''' Removes the geometry of each listed Ort. Blank GUIDs and Orte whose Geometrietyp is 0 are
    ''' skipped, and OrtChanged is raised once after the loop rather than once per Ort.
    ''' </summary>
    Private Sub ClearGeometrys(sGUIDs_Ort As List(Of String))

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        ' DoEvents lets the wait cursor appear before the loop starts.
        System.Windows.Forms.Application.DoEvents()

        For Each GUID As String In sGUIDs_Ort

            If GUID.Trim = "" Then Continue For

            'Ort ermitteln...
            Dim oOrt As New clsOrt(_App, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID))
            If oOrt.Geometrietyp = 0 Then Continue For

            oOrt.DeleteGeometry(False)
            oOrt.Store()
            ' The row is updated with the GUID exactly as passed in, not its normalised form.
            Me.UpdateItem(GUID, Nothing)

        Next

        RaiseEvent OrtChanged(Me.GUID_Ort_Selected)

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Puts the Ort's geometry on the clipboard as the text produced by GeometryToString. If the
    ''' Ort has no geometry, the clipboard is not touched.
    ''' </summary>
    Private Sub CopyGeometryBase64String(GUID_Ort As String)

        Dim oGeometry As Geometry = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, GUID_Ort)
        If oGeometry Is Nothing Then Exit Sub

        Clipboard.SetText(NORNERIO.Standard.GIS.clsFunctions.GeometryToString(oGeometry))

    End Sub

    Private Sub CopyGeometryWKT(GUID_Ort As String)

        Dim oGeometry As Geometry = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, GUID_Ort)
        If oGeometry Is Nothing Then Exit Sub

        ' ToString of a NetTopologySuite geometry yields its WKT text.
        Clipboard.SetText(oGeometry.ToString)

    End Sub

    ''' <summary>
    ''' Stores the Ort's geometry, its Fundpunkt coordinates and its ID_Toleranz in the shared copy
    ''' properties that PasteGeometry reads.
    ''' </summary>
    Private Sub CopyGeometry(GUID_Ort As String)

        Try

            ' All four values are cleared first so that no data from an earlier copy survives a
            ' failed lookup.
            Me.Application.Copy_yWGS84 = 0
            Me.Application.Copy_xWGS84 = 0
            Me.Application.Copy_Geometry = Nothing
            Me.Application.Copy_ID_Toleranz = 0

            Me.Application.Copy_Geometry = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, GUID_Ort)

            Dim oCoordinatesSystem As Coordinate = _App.NetObjects.Functions.GetFundpunktFromGUID_Ort(_App, GUID_Ort)
            Me.Application.Copy_xWGS84 = oCoordinatesSystem.X
            Me.Application.Copy_yWGS84 = oCoordinatesSystem.Y

            ' Errors are swallowed, and whatever was set before the failure is kept. If the
            ' Fundpunkt lookup throws, for example, the geometry stays set while the coordinates
            ' remain 0, and PasteGeometry then applies only the geometry.
            Me.Application.Copy_ID_Toleranz = _App.NetObjects.Functions.GetIDToleranzFromGUID_Ort(_App, GUID_Ort)

        Catch ex As Exception

        End Try
    End Sub

#End Region


    'PUBLIC SUBS
#Region "PUBLIC SUBS"

    ''' <summary>
    ''' Opens the control's context menu at the given point. Any error while showing it is ignored.
    ''' </summary>
    Public Sub ShowContextMenu(X As Integer, Y As Integer)
        Try
            Me._ContextMenu.Show(New System.Drawing.Point(X, Y))
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Adds the Ortstypen the user picks to every editable Ort in the list. When none of the Orte
    ''' are editable, no dialog is shown at all.
    ''' </summary>
    Private Sub AddOrtstypen(GUIDs As List(Of String))

        Dim oProgress As New NORNERIO.Standard.Components.Forms.frmProgress(False)

        Try

            'Anzahl prüfen
            Dim intCount As Integer = 0
            For Each strGUID As String In GUIDs
                If CanEdit(strGUID, False) = True Then intCount += 1
            Next
            If intCount = 0 Then Exit Sub

            'Auswahl anzeigen
            Me.Cursor = Cursors.WaitCursor

            Dim strSQL As String
            Dim oDataset As DataSet

            Dim oListSearchForm As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")

            Dim oOrt As clsOrt

            Dim strNotIn As String = ""
            ' ID 14 is always excluded. Further IDs are appended only when the matching edit right
            ' is missing, so a user without AllowEditFFHOrte gets "14,12".
            strNotIn = "14"
            If _App.UserRights.AllowEditBatBaseOrte = False Then strNotIn &= ",22"
            If _App.UserRights.AllowEditFFHOrte = False Then strNotIn &= ",12"
            If _App.UserRights.AllowEditBirdBaseOrte = False Then strNotIn &= ",28,29"

            If strNotIn.Trim <> "" Then
                strSQL = "SELECT ID_Ortstyp, Ortstyp FROM tblOrtstyp WHERE Flag_Visible=1 AND NOT ID_Ortstyp IN (" & strNotIn & ") ORDER BY Ortstyp"
            Else
                strSQL = "SELECT ID_Ortstyp, Ortstyp FROM tblOrtstyp WHERE Flag_Visible=1 ORDER BY Ortstyp"
            End If

            Me.Application.NetObjects.Functions.SetStyle_ListSearch(oListSearchForm, Me.Application)
            With oListSearchForm
                ' The dialog's rows come straight from the query, run on the current connection
                ' and transaction.
                oDataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut,, _App.Database.OLEDBTransaction)
                .Datatable = oDataset.Tables(0)
                .IndexColumn = "ID_Ortstyp"
                .HeaderTitle = "Ortstypen hinzufügen"
                .Text = "MultiBaseCS"
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Ortstyp")
                .MultiSelect = True
            End With

            If oListSearchForm.ShowDialog = DialogResult.OK Then

                If oListSearchForm.SelectedValues.Count = 0 Then Exit Sub

                Me.Cursor = Cursors.WaitCursor

                ' A progress window is used only for more than 10 GUIDs. With 10 or fewer, only
                ' the cursor changes.
                If GUIDs.Count > 10 Then
                    'ProgressBalken Initialiseren
                    With oProgress
                        .Title = _App.Version.AppTitle
                        .InfoText = "Ortstypen hinzufügen... Bitte warten..."
                        .AllowCancel = False
                        .MinValue = 0
                        .MaxValue = GUIDs.Count
                        .Value = 0
                        .Show(_App.System.MainWindow)
                        .Refresh()
                    End With
                End If

                For Each strGUID As String In GUIDs
                    If CanEdit(strGUID, False) = True Then

                        oOrt = New clsOrt(_App, strGUID, False)

                        'Auswahl speichern
                        Dim lngCount = oListSearchForm.SelectedValues.Count

                        ' SelectedValues is zero-based, hence i - 1. Non-numeric entries are
                        ' skipped, and each Ort is stored once after all of its types are added.
                        For i = 1 To lngCount
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oListSearchForm.SelectedValues.Item(i - 1)) = True Then
                                oOrt.Mapping_ID_Ortstyp_Add(CInt(oListSearchForm.SelectedValues.Item(i - 1)))
                            End If
                        Next
                        oOrt.Store()
                    End If
                    ' The bar steps for every GUID, including those that cannot be edited, so it
                    ' reaches MaxValue.
                    If GUIDs.Count > 10 Then oProgress.PerformStep()
                Next

                If Not oProgress Is Nothing Then oProgress.CloseProgress()
                Me.Cursor = Cursors.Default

            End If


        Catch ex As Exception

        Finally
            ' The Finally block closes the progress window and restores the cursor on every exit,
            ' including the early returns and swallowed errors.
            If Not oProgress Is Nothing Then oProgress.CloseProgress()
            Me.Cursor = Cursors.Default
        End Try

    End Sub


    ''' <summary>
    ''' Gathers the selected Orte and checks each one with CanDelete. If any check fails, nothing is
    ''' deleted and a warning is shown. Otherwise one Ort is deleted through the DeleteOrt event and
    ''' several through DeleteOrte, each after a confirmation.
    ''' </summary>
    Private Sub DeleteSelected()

        Dim sGUIDs As New List(Of String)
        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
        Dim blnDeleteAllowed As Boolean = True
        Dim blnCanDo As Boolean
        For i = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1

            Dim strGUID_Ort As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString)

            'Kontrolle:
            Select Case strGUID_Ort
                ' Rows with these fixed GUIDs are skipped entirely, so they are never deleted and
                ' never affect blnDeleteAllowed.
                Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}", "{83F70756-78E4-478B-BCB7-15B37E126527}", "{279CA18A-72CD-42F2-9169-01E9916811BB}", "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                    Continue For
                Case Else
            End Select

            ' CanDelete receives the raw grid value, while the list stores the normalised form.
            If CanDelete(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString, False) = True Then   'Orte Löschen
                sGUIDs.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Ort").ToString))
            Else
                blnDeleteAllowed = False
            End If

        Next

        If blnDeleteAllowed = False Then

            'Keine Berechtigung einen oder mehrere Orte zu löschen
            _App.ShowTaskDialog(_App.System.MainWindow, _App.Version.AppTitle, "Keine Berechtigung", TaskDialogIcon.Warning, "Sie besitzen keine Berechtigung einen oder alle der ausgewählten Orte zu löschen.")

            Exit Sub

        End If

        If sGUIDs.Count = 1 Then

            ' The list reloads only when the user confirms with Yes.
            If _App.ShowTaskDialog(_App.System.MainWindow, _App.Version.AppTitle, "Ort löschen?", TaskDialogIcon.Warning, "Möchten Sie den ausgewählten Ort wirklich löschen?", TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No, String.Empty, 180, "", TaskDialogIcon.Information) = NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then
                RaiseEvent DeleteOrt(sGUIDs(0))
                RefreshList()
            End If

        Else

            If _App.ShowTaskDialog(_App.System.MainWindow, _App.Version.AppTitle, "Ausgewählte Orte löschen?", TaskDialogIcon.Warning, "Möchten Sie die ausgewählten Orte wirklich löschen?", TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No, "Orte werden nur dann gelöscht, wenn sie nicht in der Datenbank verwendet werden.", 180, "", TaskDialogIcon.Information) = NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then
                DeleteOrte(sGUIDs)
                RefreshList()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns the zero-based position of the Ort among the records that pass the current grid
    ''' filter, comparing values with GUID_Equal. It returns -1 when no record matches or on any
    ''' error.
    ''' </summary>
    Public Function GetFilteredRecordIndex(GUID_Ort As String) As Integer
        Try
            For i As Integer = 0 To Me.GridGroupingControl.Table.FilteredRecords.Count - 1
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal((Me.GridGroupingControl.Table.FilteredRecords.Item(i))("GUID_Ort").ToString, GUID_Ort) = True Then
                    Return i
                End If
            Next

            Return -1

        Catch ex As Exception
            Return -1
        End Try
    End Function

#End Region

End Class
