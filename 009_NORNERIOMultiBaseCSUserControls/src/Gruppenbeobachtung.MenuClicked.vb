' Handles the quick-access context menu of the group observation control. Menu_Clicked gets a
' numeric command code, either from the sTag argument or from the Tag of the clicked menu item,
' and routes it through one Select Case. Some commands act inside the control: the date fields,
' the clipboard, dialogs and grid selection helpers. Others raise events so that the host saves
' data, shows maps or opens editors. Most grid commands gather the GUID_Daten of the selected
' records into a list before handing it on. Editing commands are gated by CanEditGroup, some also
' by CanEditOrtData, and adding records also needs the user's eAddNew right. ShowCoordsCode opens
' a coordinate dialog filled with the current find point and writes an accepted result back
' through Set_Fundpunkt.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls

Partial Public Class Gruppenbeobachtung
	Inherits UserControl

#Region "Eigene Singleton Member-Funktionen"

#Region "Kontextmenü: Schnellzugriff"
    ''' <summary>
    ''' A non-blank sTag takes precedence over the sender, so code can run any command by passing
    ''' its numeric value as text without a menu item. When sTag is blank, the Tag of the clicked
    ''' ToolStripMenuItem supplies the command instead.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")

        Dim o As Object = Nothing

        ' If the sender is not a ToolStripMenuItem, o stays Nothing. A Tag or sTag that IsNumber
        ' rejects ends the handler silently, so menu items without a numeric Tag do nothing.
        If sTag.Trim = "" Then
            Dim s As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If s IsNot Nothing Then
                o = s.Tag
            End If

            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(o) Then
                Return
            End If
        Else
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then
                Return
            Else
                ' o keeps the string as it is. The Select Case converts it to eMenuConstants, so
                ' an sTag of "5" selects the enum member whose value is 5.
                o = sTag
            End If
        End If

        ' Lets pending window messages be processed before the command runs. Some commands below
        ' open modal dialogs or run long event handlers.
        System.Windows.Forms.Application.DoEvents()

        Select Case CType(o, BaseClasses.clsEnums.eMenuConstants)
            Case eMenuConstants.ZeitAktuellerTag
                ' Filling in the current day needs group edit rights. Clearing the date below does
                ' not check them.
                If Not CanEditGroup Then Exit Sub
                txtDatum.Value = Now.Date.ToString("dd.MM.yyyy")
                ' The month is not zero-padded, so the third month gives "3/" followed by the
                ' four-digit year. txtDatum gets the full date in dd.MM.yyyy form.
                txtMonat.Value = Now.Month & "/" & Now.Year

            Case eMenuConstants.ZeitKalender
                ShowDatePicker()
            Case eMenuConstants.ZeitLöschen
                ' Only the date field is cleared; txtMonat keeps its previous text.
                txtDatum.Value = ""

            Case eMenuConstants.CopyGUIDGroup
                ' The clipboard is cleared before the null check. If no group is loaded, the
                ' clipboard ends up empty instead of holding an older value. The same pattern is
                ' used for each of the GUID copies below.
                Clipboard.Clear()
                If _BeobachtungGroupBasis IsNot Nothing Then Clipboard.SetText(_BeobachtungGroupBasis.GUID_Group)

            Case eMenuConstants.CopyGUIDBeobachter
                Clipboard.Clear()
                If _BeobachtungGroupBasis IsNot Nothing Then Clipboard.SetText(_BeobachtungGroupBasis.GUID_Beobachter)

            Case eMenuConstants.CopyGUIDHerkunft
                Clipboard.Clear()
                If _BeobachtungGroupBasis IsNot Nothing Then Clipboard.SetText(_BeobachtungGroupBasis.GUID_Herkunft)

            Case eMenuConstants.CopyGUIDOrt
                Clipboard.Clear()
                ' For the place GUID, an empty GUID also leaves the clipboard empty, because it
                ' was already cleared above.
                If _BeobachtungGroupBasis Is Nothing Then Exit Sub
                If Not GUID_Empty(_BeobachtungGroupBasis.GUID_Ort) Then Clipboard.SetText(_BeobachtungGroupBasis.GUID_Ort)

            Case eMenuConstants.CopyIDToleranz
                Clipboard.Clear()
                If _BeobachtungGroupBasis IsNot Nothing Then Clipboard.SetText(_BeobachtungGroupBasis.ID_Toleranz)

            Case eMenuConstants.CopyGroup
                Group_Copy()

            Case eMenuConstants.ShowGroupInMap

                ' The host receives the find point coordinates, and the place GUID or an empty
                ' string when no place is assigned. The last argument allows map editing only when
                ' both the place and group edit rights are present; And evaluates both Booleans.
                If _BeobachtungGroupBasis Is Nothing Then Exit Sub
                If Not GUID_Empty(GUID_Ort) Then
                    RaiseEvent ShowInMap(_Fundpunkt.X, _Fundpunkt.Y, GUID_Ort, CanEditOrtData And CanEditGroup)
                Else
                    RaiseEvent ShowInMap(_Fundpunkt.X, _Fundpunkt.Y, "", CanEditOrtData And CanEditGroup)
                End If

            Case eMenuConstants.ShowGoogleMaps
                ' Each of the three map commands writes its own eMapTypes value and stores the
                ' options before raising MapTypeChanged. Handlers can therefore read the persisted
                ' setting.
                Optionen.LocalizationSettings.MapType = clsEnums.eMapTypes.WMS
                Optionen.Store()
                RaiseEvent MapTypeChanged()

            Case eMenuConstants.ShowGoogleEarth
                Optionen.LocalizationSettings.MapType = clsEnums.eMapTypes.Images
                Optionen.Store()
                RaiseEvent MapTypeChanged()

            Case eMenuConstants.ShowOSM
                Optionen.LocalizationSettings.MapType = clsEnums.eMapTypes.WebTileServer
                Optionen.Store()
                RaiseEvent MapTypeChanged()

            Case eMenuConstants.ResetMapControl
                RaiseEvent ResetMapControl()

            Case eMenuConstants.ChangeEPSG
                RaiseEvent DisplayEPSGChange()

            Case eMenuConstants.SaveOrtsTreffParams
                ' A blank or non-numeric height or tolerance field is sent as 0, because the
                ' Integer defaults are kept when IsNumber rejects the text.
                If Not CanEditGroup Then Exit Sub
                Dim iHoehe As Integer = 0
                Dim iToleranz As Integer = 0

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtHoehe.Value.Trim) Then
                    iHoehe = CInt(txtHoehe.Value.Trim)
                End If
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtToleranz.Value.Trim) Then
                    iToleranz = CInt(txtToleranz.Value.Trim)
                End If

                ' SaveOrt handlers run synchronously inside RaiseEvent, so the wait cursor shows
                ' for the whole save. It is reset only after every handler has returned.
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                RaiseEvent SaveOrt(txtOrtsbezeichnung.Value, _Fundpunkt.X, _Fundpunkt.Y, iToleranz, txtBiotop.Value, iHoehe, txtRegion.Value)
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default

            Case eMenuConstants.CalcHoehe
                ' Or evaluates both conditions, so the height calculation runs only with both
                ' group and place edit rights.
                If Not CanEditGroup Or Not CanEditOrtData Then Exit Sub
                CalcHoehe()

            Case eMenuConstants.DeleteOrtsData
                If Not CanEditGroup Then Exit Sub
                ' There is nothing to unlink when no place is assigned. Otherwise the user must
                ' confirm with Yes before Set_GUID_Ort is called with an empty GUID.
                If GUID_Empty(GUID_Ort) Then Exit Sub
                If MessageBox.Show("Möchten Sie die Ortszuordnung für diese Gruppe wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then Me.Set_GUID_Ort("", False, False)

            Case eMenuConstants.ShowOrtsDaten
                ' Opening the place data needs no edit right, only an assigned place. The wait
                ' cursor covers the synchronous EditOrt handlers.
                If Not GUID_Empty(GUID_Ort) Then
                    Me.UseWaitCursor = True
                    Me.Cursor = Cursors.WaitCursor
                    RaiseEvent EditOrt(GUID_Ort)
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                End If
            Case eMenuConstants.ShowRasterAssistent
                ' The grid-based raster assistant and the coordinate code dialog both change the
                ' location, so both need group and place edit rights.
                If Not CanEditGroup Or Not CanEditOrtData Then Exit Sub
                ShowRasterAssistent()

            Case eMenuConstants.ShowCoordsCode
                If Not CanEditGroup Or Not CanEditOrtData Then Exit Sub
                Me.ShowCoordsCode()

            Case eMenuConstants.SearchOrt
                If Not CanEditGroup Then Exit Sub
                SearchOrt()

            Case eMenuConstants.CreateBeobachterEvent
                RaiseEvent CreateBeobachter()
            Case eMenuConstants.CreateHerkunft
                RaiseEvent CreateHerkunft()
#Region "GridGroupingControl"
            ' Every field-visibility command shares one handler, which receives the command value
            ' itself to tell the tables apart.
            Case eMenuConstants.ChangeFieldsLiteratur,
                    eMenuConstants.ChangeFieldsMethods,
                    eMenuConstants.ChangeFieldsNSG,
                    eMenuConstants.ChangeFieldsProjektBeobachtung,
                    eMenuConstants.ChangeFieldsProjektFlaeche,
                    eMenuConstants.ChangeFieldsProjektVerortung,
                    eMenuConstants.ChangeFieldsLinkedTable,
                    eMenuConstants.ChangeFieldsBeobachterTable,
                    eMenuConstants.ChangeFieldsBeobachtungTable,
                    eMenuConstants.ChangeFieldsArtTable,
                    eMenuConstants.ChangeFieldsZeitTable,
                    eMenuConstants.ChangeFieldsAnzahlTable

                ChangeFieldsVisible(CType(o, eMenuConstants))

            Case eMenuConstants.SelectColumns

                ShowColumnSelector()

            Case eMenuConstants.BeobkorrREmpfindungen
                ' Both multi-selection commands stop when nothing is selected or the grid has no
                ' GUID_Daten column. Otherwise they read each selected record's GUID_Daten by
                ' column name from GetData and normalize it with FormatGUID_Std, so the list holds
                ' one GUID per selected row.
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Exit Sub
                Dim lElemente As List(Of String) = New List(Of String)
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    lElemente.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Daten").ToString()))
                Next
                SetKorrekturElemente(lElemente)

            Case eMenuConstants.LinkLiteraturPlural
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Exit Sub
                Dim lElemente As List(Of String) = New List(Of String)
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    lElemente.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.GetData.Item("GUID_Daten").ToString()))
                Next
                AddLiteraturMapping(lElemente)

            Case eMenuConstants.LinkLiteraturBeobachtung
                ' The single-record commands need exactly one selected row and a True result from
                ' StoreBeforeEdit. A False result cancels the command before any event is raised.
                If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Exit Sub
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                If Not StoreBeforeEdit() Then Exit Sub
                RaiseEvent ShowLiteraturBeobachtung(GUID_Daten_Selected, CanEditGroup)

            Case eMenuConstants.LinkLiteraturArt
                If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Art") Then Exit Sub
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                If Not StoreBeforeEdit() Then Exit Sub
                ' The species ID is read from the one selected record and converted with CInt
                ' before it is handed to the host.
                RaiseEvent ShowLiteraturArt(CInt(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("ID_Art")))
            ' The first AddBeobachtung argument is the number in the command name, from 1 to 7.
            ' The second is 0 for a plain observation, or the matching VorlageFund_n or
            ' VorlageGroupObs_n value for a template. Every variant needs group edit rights and
            ' the eAddNew user right.
            Case eMenuConstants.AddBeobachtung_1
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(1, 0)
                End If
            Case eMenuConstants.AddBeobachtung_2
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(2, 0)
                End If
            Case eMenuConstants.AddBeobachtung_3
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(3, 0)
                End If
            Case eMenuConstants.AddBeobachtung_4
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(4, 0)
                End If
            Case eMenuConstants.AddBeobachtung_5
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(5, 0)
                End If
            Case eMenuConstants.AddBeobachtung_6
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(6, 0)
                End If
            Case eMenuConstants.AddBeobachtung_7
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(7, 0)
                End If
            ' Find variants pass the same number as the plain ones, plus the VorlageFund value
            ' with the same suffix.
            Case eMenuConstants.AddFund_1
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(1, eMenuConstants.VorlageFund_1)
                End If
            Case eMenuConstants.AddFund_2
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(2, eMenuConstants.VorlageFund_2)
                End If
            Case eMenuConstants.AddFund_3
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(3, eMenuConstants.VorlageFund_3)
                End If
            Case eMenuConstants.AddFund_4
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(4, eMenuConstants.VorlageFund_4)
                End If
            Case eMenuConstants.AddFund_5
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(5, eMenuConstants.VorlageFund_5)
                End If
            Case eMenuConstants.AddFund_6
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(6, eMenuConstants.VorlageFund_6)
                End If
            Case eMenuConstants.AddFund_7
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(7, eMenuConstants.VorlageFund_7)
                End If
            ' Group observation variants pass the VorlageGroupObs value with the same suffix.
            Case eMenuConstants.AddGroupObs_1
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(1, eMenuConstants.VorlageGroupObs_1)
                End If
            Case eMenuConstants.AddGroupObs_2
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(2, eMenuConstants.VorlageGroupObs_2)
                End If
            Case eMenuConstants.AddGroupObs_3
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(3, eMenuConstants.VorlageGroupObs_3)
                End If
            Case eMenuConstants.AddGroupObs_4
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(4, eMenuConstants.VorlageGroupObs_4)
                End If
            Case eMenuConstants.AddGroupObs_5
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(5, eMenuConstants.VorlageGroupObs_5)
                End If
            Case eMenuConstants.AddGroupObs_6
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(6, eMenuConstants.VorlageGroupObs_6)
                End If
            Case eMenuConstants.AddGroupObs_7
                If Not CanEditGroup Then Exit Sub
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eAddNew, "", "", "") Then
                    RaiseEvent AddBeobachtung(7, eMenuConstants.VorlageGroupObs_7)
                End If


#End Region

#Region "GridBeobachtung"
            Case eMenuConstants.CopyValue
                ' Copies the cell value recorded when the context menu opened. An empty value
                ' leaves the clipboard untouched; it is not cleared here, unlike the GUID copies.
                If GridGroupingControl.LastContextMenuValue <> "" Then Clipboard.SetText(GridGroupingControl.LastContextMenuValue)

            Case eMenuConstants.DeleteBeobachtung
                DeleteSelectedBeobachtungen()
            Case eMenuConstants.EditDatensatz
                ' Editing one record needs a single selection and a successful StoreBeforeEdit.
                ' The host decides from CanEditGroup whether the record opens for editing.
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                If Not StoreBeforeEdit() Then Exit Sub
                RaiseEvent EditBeobachtung(GUID_Daten_Selected, CanEditGroup)

            Case eMenuConstants.EditItems
                If Not CanEditGroup Then Exit Sub
                ' These three bulk commands look up the database field name through
                ' Column_DataBaseFieldName instead of using the literal column name. The wait
                ' cursor is shown only while the GUIDs are collected.
                Dim lElemente As List(Of String) = New List(Of String)
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    lElemente.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.Item(GridGroupingControl.Column_DataBaseFieldName("GUID_Daten")).ToString))
                Next
                Me.Cursor = Cursors.Default
                ' An empty list ends the command without raising EditItems.
                If lElemente.Count = 0 Then Exit Sub
                RaiseEvent EditItems(lElemente)

            Case eMenuConstants.EditItemsMemo
                If Not CanEditGroup Then Exit Sub
                Dim lElemente As List(Of String) = New List(Of String)
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    lElemente.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.Item(GridGroupingControl.Column_DataBaseFieldName("GUID_Daten")).ToString))
                Next
                Me.Cursor = Cursors.Default
                If lElemente.Count = 0 Then Exit Sub
                RaiseEvent EditItemsMemo(lElemente)

            ' Unlike the two edit commands, this one is handled inside the control by
            ' ResolveFromGroup rather than by an event.
            Case eMenuConstants.ResolveFromGroup
                If Not CanEditGroup Then Exit Sub
                Dim lElemente As List(Of String) = New List(Of String)
                If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                    lElemente.Add(FormatGUID_Std(GridGroupingControl.Table.SelectedRecords(i).Record.Item(GridGroupingControl.Column_DataBaseFieldName("GUID_Daten")).ToString))
                Next
                Me.Cursor = Cursors.Default
                If lElemente.Count = 0 Then Exit Sub
                ResolveFromGroup(lElemente)

            Case eMenuConstants.ShowDatensatz
                ' Showing a record needs exactly one selected row, but neither edit rights nor
                ' StoreBeforeEdit.
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                RaiseEvent ShowDatensatz(GUID_Daten_Selected)

#End Region

        End Select

    End Sub


    ''' <summary>
    ''' Koordinatenrechnungsprogramm starten
    ''' </summary>
    Public Sub ShowCoordsCode()
        ' The Using block disposes the dialog after it closes. The dialog is given the application
        ' object and the current find point as WGS84 coordinates.
        Using frmCode As New frmKoordinatenCodes()
            With frmCode
                .Application = _App
                .xWGS84 = _Fundpunkt.X
                .yWGS84 = _Fundpunkt.Y

                ' Only OK writes the dialog's coordinates back, with the fixed tolerance class
                ' genau_bis_100_m and the literal 5. Cancel leaves the find point unchanged.
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.Set_Fundpunkt(.xWGS84, .yWGS84, BaseClasses.clsEnums.eToleranz.genau_bis_100_m, 5)
                End If

            End With
        End Using
    End Sub

#End Region

#End Region

End Class
