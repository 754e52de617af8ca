' Edits and adds master-data records shown in the grid, choosing the dialog or input form from the
' control's Type (an eMasterData value). EditSelectedItem takes the key of the single selected
' grid row, opens the matching edit dialog, and in most cases refreshes just that row with
' UpdateItem and raises ItemChanged after OK. AddNewItem opens the same dialogs with no key and,
' on success, resets Data, refills the whole grid with FillGrid and raises ItemAdded. ReloadData
' recalculates reference values for the numeric keys of the selected rows before refreshing the
' grid. SaveFileWMS stores a new WMS service as a uniquely named .mwsx file, and
' GetSelectedKeyValues builds a comma-separated list of SQL literals from the selected keys.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms.BirdBase
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls.Grid.Grouping.Styles
Imports NORNERIO.Standard.GIS
Imports Syncfusion.Grouping

Partial Public Class ctlMasterData
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Unless exactly one record is selected, the key stays at its default (0 or ""), and the
    ''' dialog still opens with that key. For User, that is the same empty GUID that AddNewItem
    ''' passes for a new user.
    ''' </summary>
    Public Sub EditSelectedItem()
        ' Holds the numeric key for the types identified by an integer ID (Brieftypen,
        ' SpezielleArtengruppe, user SQL). sngGUID below holds the key for the GUID-keyed types.
        Dim lngID As Integer = 0
        Dim sngGUID As String = ""

        Select Case Type
            Case eMasterData.BirdBase_Brieftypen
                If GridGroupingEx.Table.SelectedRecords.Count = 1 Then
                    ' The cell is copied only if IsNumber accepts its text, and the string is
                    ' converted implicitly to Integer. A cell showing "17" gives 17, while an
                    ' empty or non-numeric cell leaves lngID at 0.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_URef")).ToString()) Then lngID = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_URef")).ToString()
                End If

                ' For letter types the dialog result is ignored: no row refresh and no ItemChanged
                ' event follow.
                Dim oFrm As New NORNERIO.MultiBaseCS.Forms.BirdBase.frmEditBrief
                With oFrm
                    .Application = _App
                    .ID_Brieftyp = lngID
                    .ShowDialog()
                End With
            Case eMasterData.BirdBase_Ringserien
                If GridGroupingEx.Table.SelectedRecords.Count = 1 Then
                    sngGUID = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Ringserie")).ToString()
                End If

                Dim oFrm As New NORNERIO.MultiBaseCS.Forms.BirdBase.frmEditRingserie
                With oFrm
                    .Application = _App
                    .GUID_Ringserie = sngGUID
                    .ID_AddIn = eAddInType.Unbekannt
                    If .ShowDialog() = DialogResult.OK Then
                        ' OpenRinge is read from the dialog after it closes. When it is set, the
                        ' ring stock editor opens for the same series before the grid row is
                        ' refreshed.
                        If .OpenRinge Then EditRingbestandBirdBase(sngGUID, True)
                        ' UpdateItem receives the GUID taken from the grid, so only that row is
                        ' reloaded rather than the whole dataset.
                        Call UpdateItem(sngGUID)
                        ' GUID-keyed types raise ItemChanged with the GUID and 0. The
                        ' integer-keyed cases further down pass "" and the ID instead.
                        RaiseEvent ItemChanged(sngGUID, 0)
                    End If
                End With
            Case eMasterData.User
                If GridGroupingEx.Table.SelectedRecords.Count = 1 Then
                    sngGUID = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_User")).ToString()
                End If

                Dim oFrm As New frmEditUser
                With oFrm
                    .Application = _App
                    .GUID_User = sngGUID
                    If .ShowDialog() = DialogResult.OK Then
                        Call UpdateItem(sngGUID)
                        RaiseEvent ItemChanged(sngGUID, 0)
                    End If
                End With
            Case eMasterData.Beobachter
                If GridGroupingEx.Table.SelectedRecords.Count = 1 Then
                    sngGUID = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Beobachter")).ToString()
                End If

                ' The dialog expects the numeric ID_Beobachter, so the grid's GUID is first
                ' resolved by loading a clsBeobachter. The grid refresh and event still use the
                ' GUID.
                Dim oBeobachter As New clsBeobachter(_App, sngGUID)
                Dim oFrm As New frmEditBeobachter
                With oFrm
                    .Application = _App
                    .ID_Beobachter = oBeobachter.ID_Beobachter
                    If .ShowDialog() = DialogResult.OK Then
                        Call UpdateItem(sngGUID)
                        RaiseEvent ItemChanged(sngGUID, 0)
                    End If
                End With
            Case eMasterData.BirdBase_Zentralen
                If GridGroupingEx.Table.SelectedRecords.Count = 1 Then
                    sngGUID = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Zentrale")).ToString()
                End If

                ' Zentralen are resolved through clsBeobachter too, and the Zentrale dialog
                ' receives the resulting ID_Beobachter.
                Dim oBeobachter As New clsBeobachter(_App, sngGUID)
                Dim oFrm As New frmEditZentrale
                With oFrm
                    .Application = _App
                    .ID_Beobachter = oBeobachter.ID_Beobachter
                    If .ShowDialog() = DialogResult.OK Then
                        Call UpdateItem(sngGUID)
                        RaiseEvent ItemChanged(sngGUID, 0)
                    End If
                End With
            Case eMasterData.Atlas
                If GridGroupingEx.Table.SelectedRecords.Count = 1 Then
                    sngGUID = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Atlas")).ToString()
                End If

                ' The GUID is resolved to a numeric ID_Atlas through clsAtlas, the same way
                ' observers are resolved above.
                Dim oBeobachter As New clsAtlas(_App, sngGUID)
                Dim oFrm As New frmEditAtlas
                With oFrm
                    .Application = _App
                    .ID_Atlas = oBeobachter.ID_Atlas
                    If .ShowDialog() = DialogResult.OK Then
                        Call UpdateItem(sngGUID)
                        RaiseEvent ItemChanged(sngGUID, 0)
                    End If
                End With
            Case eMasterData.Herkunft
                If GridGroupingEx.Table.SelectedRecords.Count = 1 Then
                    sngGUID = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Herkunft")).ToString()
                End If

                ' The GUID is resolved to ID_Herkunft through clsHerkunft. Here the ID is set on
                ' the form before Application.
                Dim oBeobachter As New clsHerkunft(_App, sngGUID)
                Dim oFrm As New frmEditHerkunft
                With oFrm
                    .ID_Herkunft = oBeobachter.ID_Herkunft
                    .Application = _App
                    If .ShowDialog() = DialogResult.OK Then
                        Call UpdateItem(sngGUID)
                        RaiseEvent ItemChanged(sngGUID, 0)
                    End If
                End With
            Case eMasterData.Sammlung
                If GridGroupingEx.Table.SelectedRecords.Count = 1 Then
                    sngGUID = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Sammlung")).ToString()
                End If

                ' The GUID is resolved to ID_Sammlung through clsSammlung, as in the cases above.
                Dim oBeobachter As New clsSammlung(_App, sngGUID)
                Dim oFrm As New frmEditSammlung
                With oFrm
                    .Application = _App
                    .ID_Sammlung = oBeobachter.ID_Sammlung
                    If .ShowDialog() = DialogResult.OK Then
                        Call UpdateItem(sngGUID)
                        RaiseEvent ItemChanged(sngGUID, 0)
                    End If
                End With
            Case eMasterData.Literatur
                If GridGroupingEx.Table.SelectedRecords.Count = 1 Then
                    sngGUID = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("GUID_Literatur")).ToString()
                End If

                ' The GUID is resolved to ID_Literatur through clsLiteratur, as in the cases
                ' above.
                Dim oBeobachter As New clsLiteratur(_App, sngGUID)
                Dim oFrm As New frmEditLiteratur
                With oFrm
                    .Application = _App
                    .ID_Literatur = oBeobachter.ID_Literatur
                    If .ShowDialog() = DialogResult.OK Then
                        Call UpdateItem(sngGUID)
                        RaiseEvent ItemChanged(sngGUID, 0)
                    End If
                End With
            Case eMasterData.SpezielleArtengruppe
                If GridGroupingEx.Table.SelectedRecords.Count = 1 Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_SpezielleGruppe")).ToString()) Then lngID = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_SpezielleGruppe")).ToString()
                End If

                ' The group is loaded by its numeric ID so that its current name can prefill the
                ' input box. There is no separate edit form for this type.
                Dim oGruppe As New clsSpezielleArtengruppe(_App, lngID)
                Dim oFRM As New NORNERIO.Standard.Components.Forms.frmInput
                With oFRM
                    .Type = Standard.Controls.Eingabe.eType.Textbox
                    .IsHeaderVisible = True
                    .HeaderText = "Name der speziellen Artengruppe"
                    .Title = _App.Version.AppTitle
                    .Value = oGruppe.Artengruppe
                    ' Cancelling the input box leaves the method with nothing changed.
                    If .ShowDialog() <> DialogResult.OK Then Exit Sub
                End With
                ' An empty name discards the edit: the group keeps its stored name and nothing is
                ' written.
                If oFRM.Value = "" Then Exit Sub

                oGruppe.Artengruppe = oFRM.Value
                ' CanStore validates before Store is attempted. Only the first entry of
                ' LastCanStoreErrors is shown to the user.
                If Not oGruppe.CanStore Then
                    MessageBox.Show("Die Artengruppe konnte nicht gespeichert werden:" + vbNewLine + vbNewLine + oGruppe.LastCanStoreErrors(0), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ' The row is refreshed and the event raised only if Store reports success. A
                    ' failed Store gives no message here.
                    If oGruppe.Store Then
                        Call UpdateItem(lngID)
                        RaiseEvent ItemChanged("", lngID)
                    End If
                End If
            Case eMasterData.Benutzerdefiniertes_SQL_Statement
                If GridGroupingEx.Table.SelectedRecords.Count = 1 Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_SQL")).ToString()) Then lngID = GridGroupingEx.Table.SelectedRecords(0).Record(GridGroupingEx.Column_DataBaseFieldName("ID_SQL")).ToString()
                End If

                Dim oFrm As New frmEditUserSQL
                With oFrm
                    .Application = _App
                    .ID_SQL = lngID
                    If .ShowDialog() = DialogResult.OK Then
                        ' The ID is read back from the dialog after it closes, rather than taken
                        ' from lngID, so the refresh uses whatever ID_SQL the form holds at that
                        ' point.
                        UpdateItem(.ID_SQL)
                        RaiseEvent ItemChanged("", .ID_SQL)
                    End If
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Recalculates reference values for the selected rows, then refreshes the grid. BusyStart and
    ''' BusyEnd use the same "ReferenzCancel" key and bracket the whole operation.
    ''' </summary>
    Public Sub ReloadData()
        Dim oIDs As New List(Of Integer)
        Cursor.Current = Cursors.WaitCursor
        _App.BusyStart("ReferenzCancel")

        ' Every selected record is visited, but only records whose key value is numeric are
        ' collected.
        For Each oRecord As SelectedRecord In GridGroupingEx.Table.SelectedRecords
            Dim ID As Integer

            ' NZ maps a null cell to "" so that IsNumber always receives a string. Rows with a
            ' GUID or an empty key are skipped, so a grid keyed by GUID yields an empty list.
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(oRecord.Record(GridGroupingEx.Column_DataBaseFieldName(KeyFieldName)), "").ToString()) Then
                Continue For
            Else
                ' The numeric text is converted implicitly to Integer; for example "42" is added
                ' as 42.
                ID = NZ(oRecord.Record(GridGroupingEx.Column_DataBaseFieldName(KeyFieldName)), "")
                oIDs.Add(ID)
            End If
        Next

        ' DoUpdateData is called only when at least one numeric key was found. The grid refresh
        ' below still runs when the list is empty.
        If oIDs.Count > 0 Then
            Application.NetObjects.Referenz.ShowProgress = True
            ' The update is restricted to DataTableName and KeyFieldName and to the collected IDs.
            ' If it fails, a warning is shown but the refresh still follows.
            If Not Application.NetObjects.Referenz.DoUpdateData(DataTableName, KeyFieldName, oIDs, False) Then MessageBox.Show("Die Referenzwerte konnten nicht aktualisiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' The grid is refreshed before FilterChanged is raised, so listeners see the reloaded
        ' rows.
        Call RefreshGrid(True, True)
        RaiseEvent FilterChanged()

        Cursor.Current = Cursors.Default
        _App.BusyEnd("ReferenzCancel")
    End Sub

    ''' <summary>
    ''' Returns the full path of the written file, or "" if the Bundesland folder is still missing
    ''' after the attempt to create it.
    ''' </summary>
    Private Function SaveFileWMS(oService As clsWMSService) As String
        Dim lngCount As Integer = 0
        Dim sPfad As String = Application.System.WMSDataFolder

        ' A trailing backslash is ensured before the Bundesland folder name is appended.
        If Not sPfad.EndsWith("\") Then sPfad += "\"

        ' Each service is filed in a subfolder named after its Bundesland, as returned by
        ' GetBundeslandName.
        sPfad += GetBundeslandName(oService.Bundesland)

        If Not IO.Directory.Exists(sPfad) Then IO.Directory.CreateDirectory(sPfad)

        ' If the folder is still missing, "" is returned. AddNewItem then fails its File.Exists
        ' check and shows its message.
        If Not IO.Directory.Exists(sPfad) Then Return ""

        ' A second separator is needed because the folder name appended above has none.
        If Not sPfad.EndsWith("\") Then sPfad += "\"

        Dim sFileName As String = oService.Layer

        ' Counter-based search for a free name: Layer.mwsx first, then Layer_1.mwsx, Layer_2.mwsx
        ' and so on. If "Roads.mwsx" and "Roads_1.mwsx" already exist, the loop stops at count 2
        ' and picks "Roads_2.mwsx".
        Do
            If lngCount > 0 Then
                If Not IO.File.Exists(sPfad + sFileName + "_" + lngCount.ToString + ".mwsx") Then
                    ' From here on, sFileName holds the full path rather than just the layer name,
                    ' and that full path is what is written and returned.
                    sFileName = sPfad + GetValidFileName(sFileName + "_" + lngCount.ToString + ".mwsx")
                    Exit Do
                End If
            Else
                If Not IO.File.Exists(sPfad + sFileName + ".mwsx") Then
                    sFileName = sPfad + GetValidFileName(sFileName + ".mwsx")
                    Exit Do
                End If
            End If

            lngCount += 1
        Loop

        ' The service is written only after a free name has been chosen.
        oService.ToFile(sFileName)

        Return sFileName
    End Function

    ''' <summary>
    ''' The wait cursor is set first and reset before each dialog is shown, so the user never sees
    ''' it while a dialog is open.
    ''' </summary>
    Public Sub AddNewItem()
        Cursor.Current = Cursors.WaitCursor

        Select Case Type
            Case eMasterData.WMS
                ' The service dialog is shown owned by the main window and is given the
                ' Entwicklung flag from the application version.
                Dim oFrm As New frmGetWMSService(Application.Version.Entwicklung)
                If oFrm.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub

                Dim oService As clsWMSService = oFrm.WMSService
                ' An OK result without a service object is treated like a cancel.
                If oService Is Nothing Then Exit Sub

                Dim sFile As String = SaveFileWMS(oService)
                ' Checking that the file exists covers both a failed write and the "" path that
                ' SaveFileWMS returns when the folder is missing.
                If Not IO.File.Exists(sFile) Then
                    _App.ShowMsgBox_Info("Der WMS-Dienst konnte nicht hinzugefügt werden.")
                    Exit Sub
                End If

                ' The web tile map context menus are rebuilt so that the newly saved service can
                ' be offered there.
                Application.UpdateWebTileMapsContextMenus()

                ' Like every add path, this resets the dataset and refills the whole grid, instead
                ' of calling UpdateItem for a single key.
                Data.ResetDataset()
                Call FillGrid(True)
                RaiseEvent ItemAdded()
            Case eMasterData.BirdBase_Ringserien
                ' Adding ring series requires the AllowEditBirdBaseOrte right, which Zentralen
                ' check as well. The cursor is reset before the refusal message.
                If _App.UserRights.AllowEditBirdBaseOrte = False Then
                    Cursor.Current = Cursors.Default
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                Dim oFrm As New BirdBase.frmEditRingserie()
                With oFrm
                    .Application = _App
                    .ID_AddIn = eAddInType.Unbekannt

                    Cursor.Current = Cursors.Default
                    If .ShowDialog() = DialogResult.OK Then
                        ' GUID_Ringserie is read from the dialog after it closes, so the ring
                        ' stock editor opens with the key the form holds at that point.
                        If oFrm.OpenRinge Then EditRingbestandBirdBase(.GUID_Ringserie, True)
                        Data.ResetDataset()
                        Call FillGrid(True)
                        RaiseEvent ItemAdded()
                    End If
                End With
            Case eMasterData.User
                Dim oFrm As New frmEditUser
                With oFrm
                    .Application = _App
                    ' An empty GUID is passed explicitly here, which is the same value
                    ' EditSelectedItem sends when no row is selected.
                    .GUID_User = ""
                    Cursor.Current = Cursors.Default
                    If .ShowDialog() = DialogResult.OK Then
                        Data.ResetDataset()
                        Call FillGrid(True)
                        RaiseEvent ItemAdded()
                    End If
                End With
            Case eMasterData.Beobachter
                Dim oFrm As New frmEditBeobachter
                With oFrm
                    .Application = _App
                    Cursor.Current = Cursors.Default
                    If .ShowDialog() = DialogResult.OK Then
                        Data.ResetDataset()
                        Call FillGrid(True)
                        RaiseEvent ItemAdded()
                    End If
                End With
            Case eMasterData.BirdBase_Zentralen
                If _App.UserRights.AllowEditBirdBaseOrte = False Then
                    Cursor.Current = Cursors.Default
                    MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                Dim oFrm As New frmEditZentrale
                With oFrm
                    .Application = _App
                    Cursor.Current = Cursors.Default
                    If .ShowDialog() = DialogResult.OK Then
                        Data.ResetDataset()
                        Call FillGrid(True)
                        RaiseEvent ItemAdded()
                    End If
                End With
            Case eMasterData.Atlas
                Dim oFrm As New frmEditAtlas
                With oFrm
                    .Application = _App
                    Cursor.Current = Cursors.Default
                    If .ShowDialog() = DialogResult.OK Then
                        Data.ResetDataset()
                        Call FillGrid(True)
                        RaiseEvent ItemAdded()
                    End If
                End With
            Case eMasterData.Herkunft
                Dim oFrm As New frmEditHerkunft
                With oFrm
                    .Application = _App
                    Cursor.Current = Cursors.Default
                    If .ShowDialog() = DialogResult.OK Then
                        Data.ResetDataset()
                        Call FillGrid(True)
                        RaiseEvent ItemAdded()
                    End If
                End With
            Case eMasterData.Sammlung
                Dim oFrm As New frmEditSammlung
                With oFrm
                    .Application = _App
                    Cursor.Current = Cursors.Default
                    If .ShowDialog() = DialogResult.OK Then
                        Data.ResetDataset()
                        Call FillGrid(True)
                        RaiseEvent ItemAdded()
                    End If
                End With
            Case eMasterData.Literatur
                Dim oFrm As New frmEditLiteratur
                With oFrm
                    .Application = _App
                    Cursor.Current = Cursors.Default
                    If .ShowDialog() = DialogResult.OK Then
                        Data.ResetDataset()
                        Call FillGrid(True)
                        RaiseEvent ItemAdded()
                    End If
                End With
            Case eMasterData.SpezielleArtengruppe
                ' A new special species group needs only a name, so a plain text input box is used
                ' instead of an edit form.
                Dim oFRM As New NORNERIO.Standard.Components.Forms.frmInput
                With oFRM
                    .Type = Standard.Controls.Eingabe.eType.Textbox
                    .IsHeaderVisible = True
                    .HeaderText = "Spezielle Artengruppe anlegen"
                    .Title = _App.Version.AppTitle
                    .Value = ""
                    Cursor.Current = Cursors.Default
                    ' Cancelling restores the normal cursor before leaving.
                    If .ShowDialog() <> DialogResult.OK Then
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                End With
                ' An empty name creates no group.
                If oFRM.Value = "" Then
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                ' The group is constructed without an ID, unlike the edit path, which loads an
                ' existing group by its ID.
                Dim oGruppe As New clsSpezielleArtengruppe(_App)

                oGruppe.Artengruppe = oFRM.Value
                ' The same CanStore validation and first-error message are used as when editing a
                ' group.
                If Not oGruppe.CanStore Then
                    Cursor.Current = Cursors.Default
                    MessageBox.Show("Die Artengruppe konnte nicht gespeichert werden:" + vbNewLine + vbNewLine + oGruppe.LastCanStoreErrors(0), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    If oGruppe.Store Then
                        Data.ResetDataset()
                        Call FillGrid(True)
                        RaiseEvent ItemAdded()
                    End If
                End If
            Case eMasterData.Benutzerdefiniertes_SQL_Statement
                Dim oFrm As New frmEditUserSQL
                With oFrm
                    .Application = _App
                    Cursor.Current = Cursors.Default
                    If .ShowDialog() = DialogResult.OK Then
                        Data.ResetDataset()
                        Call FillGrid(True)
                        RaiseEvent ItemAdded()
                    End If
                End With
        End Select

        ' Resets the cursor for every path that reaches the end of the method; the early Exit Sub
        ' paths reset it on their own or not at all.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns the selected key values as a comma-separated list that can be placed in an SQL IN
    ''' clause. An empty selection returns "".
    ''' </summary>
    Private Function GetSelectedKeyValues() As String
        Dim sSQL As New StringBuilder
        ' The key column's .NET type name, lowercased, decides how values are quoted, for example
        ' "system.guid" or "system.int32".
        Dim sFieldType As String = GridGroupingEx.TableDescriptor.Columns(KeyFieldName).FieldDescriptor.GetPropertyType.FullName.ToLower()
        Dim oValues As List(Of String) = GridGroupingEx.SelectedValuesList(KeyFieldName)

        For Each sValue As String In oValues
            Dim s As String

            If sFieldType = "system.guid" Then
                ' GUIDs are formatted by FormatGUID using the OLE DB connection, so the literal's
                ' form follows the connected database.
                s = FormatGUID(sValue, _App.Database.OLEDBConnection, ",", True)
            ElseIf sFieldType = "system.int" OrElse sFieldType = "system.int32" OrElse sFieldType = "system.int16" OrElse sFieldType = "system.int64" Then
                ' Integer keys are inserted without quotes.
                s = sValue
            Else
                ' Any other type is quoted as text with apostrophes doubled, so O'Brien becomes
                ' 'O''Brien'.
                s = "'" + sValue.Replace("'", "''") + "'"
            End If

            ' A comma is added only once the builder holds text, so the selected values 3 and 5
            ' give "3,5".
            If sSQL.ToString.Trim = "" Then
                sSQL.Append(s)
            Else
                sSQL.Append("," + s)
            End If
        Next

        Return sSQL.ToString
    End Function

End Class
