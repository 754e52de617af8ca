' Turns the control's menu commands, toolbar buttons and grid requests into property changes or
' events that the host form handles. Menu_Clicked takes a numeric command code, either from an
' explicit tag or from the clicked menu item's Tag, and branches on its value. Small codes set
' AddInType, codes 100 to 112 set DetailModus, and the 400000, 500000, 600000 and 700000 ranges
' run grid and observation commands. Most observation commands place their raised event between
' two Aufnahme_Store calls, so the survey is stored before the host acts and again afterwards.
' Column choices are saved to the registry as one pipe-joined string, and the list's context menu
' enables its items from the current selection and permission flags.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping

Partial Public Class Zusatzmodule
    Inherits UserControl


    ''' <summary>
    ''' A non-blank sTag takes precedence over sender, so a caller can run a command without a menu
    ''' item. Otherwise the code comes from the Tag of a ToolStripMenuItem sender. A numeric check
    ''' on either source guards the CInt conversion below.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")


        ' Typed as Object so it can hold either the menu item's Tag or the sTag string until CInt
        ' converts it.
        Dim sender_Tag As Object = Nothing
        Dim frmDetail As frmInputExt = Nothing
        Dim sb As StringBuilder = Nothing
        Dim sHeader As String = ""

        If sTag.Trim = "" Then
            ' With a sender of any other type, sender_Tag stays Nothing and the value is left to
            ' the numeric check.
            Dim _ToolStripMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If _ToolStripMenuItem IsNot Nothing Then sender_Tag = _ToolStripMenuItem.Tag
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sender_Tag) Then Exit Sub
        Else
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
            sender_Tag = sTag
        End If

        ' Lets pending window messages be processed before the command runs.
        Windows.Forms.Application.DoEvents()

        ' The code alone picks the branch. For example, tag "500005" passes the check, CInt gives
        ' 500005, and a Voegel observation is requested with the fourth argument True. Codes that
        ' match no Case do nothing.
        Select Case CInt(sender_Tag)

            ' Codes 0 to 7 and 25 only choose the module type. Both 0 and 3 map to Unbekannt.
            Case 1
                AddInType = eAddInType.Biber
            Case 4
                AddInType = eAddInType.Fische
            Case 25
                AddInType = eAddInType.Fischotter
            Case 2
                AddInType = eAddInType.Fledermaus
            Case 6
                AddInType = eAddInType.Grossvoegel_Brutplatz
            Case 7
                AddInType = eAddInType.Grossvoegel_Rastplatz
            Case 5
                AddInType = eAddInType.Gewoelle
            Case 3
                AddInType = eAddInType.Unbekannt
            Case 0
                AddInType = eAddInType.Unbekannt

            ' Codes 100 to 112 only assign DetailModus. Each value appears once, so the order of
            ' the Case lines has no effect.
            Case 103
                DetailModus = eDetailModus.Biberrevierdetails
            Case 101
                DetailModus = eDetailModus.Fische_Details
            Case 104
                DetailModus = eDetailModus.GMapViewer
            Case 106
                DetailModus = eDetailModus.Biberrevierkarte
            Case 102
                DetailModus = eDetailModus.Großvoegel_Details
            Case 105
                DetailModus = eDetailModus.Gewoelle_Details
            Case 100
                DetailModus = eDetailModus.Ortsdaten
            Case 107
                DetailModus = eDetailModus.Biber_Details
            Case 108
                DetailModus = eDetailModus.Journal_Gefaehrdungen
            Case 109
                DetailModus = eDetailModus.Journal_Konflikte
            Case 110
                DetailModus = eDetailModus.Journal_Massnahmen
            Case 111
                DetailModus = eDetailModus.Dokumentation
            Case 112
                DetailModus = eDetailModus.Fledermaeuse_Details

            ' Two codes open the same column selector. The immediate exit skips every other step.
            Case 400050, 600006

                ShowColumnSelector()
                Exit Sub

            Case 600001
                ' NZ turns a missing context value into "", so a blank or missing value ends here.
                ' Clipboard.SetText rejects an empty string.
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.LastContextMenuValue, "").ToString.Trim = "" Then
                    Exit Sub
                Else
                    Clipboard.SetText(GridGroupingControl.LastContextMenuValue)
                End If

            Case 600003
                ' Every data command first stores the survey and abandons the command when that
                ' returns False, so nothing is added, copied, opened or deleted when that call fails.
                ' The add commands store without deleting an empty survey, as it is about to get its
                ' observation.
                If Not Aufnahme_Store(True, "", False) Then Exit Sub
                ' Deletion happens only after the first store succeeds. A second store follows,
                ' with the last argument True, as in the other data commands after their event.
                DeleteSelectedBeobachtungen()
                If Not Aufnahme_Store(True, "", True) Then Exit Sub

            Case 600005
                If Not CanAddBeobachtung Then Exit Sub
                ' Exactly one record is required because category and module type are read from
                ' SelectedRecords(0). With several records selected, the copy is refused instead
                ' of using just one of them.
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                If Not Aufnahme_Store(True, "", False) Then Exit Sub
                ' A missing ID_AddIn becomes 0 before the Integer assignment. ID_Kategorie is
                ' passed on as the raw cell value.
                Dim iAddInType As Integer = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("ID_AddIn"), 0)
                ' The selected record's GUID travels together with GUID_Aufnahme, GUID_Herkunft,
                ' GUID_Sammlung and GUID_Bestimmer, so the host receives the current survey's
                ' context with the copy request.
                RaiseEvent CopyBeobachtung(GUID_Daten_Selected, GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("ID_Kategorie"), iAddInType, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer)
                ' The result of this trailing store is ignored because nothing follows it.
                Aufnahme_Store(False, "", True)

            Case 600002
                ' Edit, like copy, reads category and module type from the single selected record,
                ' so any other selection count ends the command.
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                If Not Aufnahme_Store(True, "", False) Then Exit Sub

                Dim iAddInType As Integer = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("ID_AddIn"), 0)
                ' CanEdit is passed through, so the host receives the permission with the request.
                RaiseEvent EditBeobachtung(GUID_Daten_Selected, CanEdit, GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("ID_Kategorie"), iAddInType)

            Case 600004
                ' Showing the record needs only one selected record and a successful store. No
                ' category or module type is read.
                If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                If Not Aufnahme_Store(True, "", False) Then Exit Sub

                RaiseEvent ShowDatensatz(GUID_Daten_Selected)

            ' In the 400000 family, the last digits pick the category: 02 Amphibien_Reptilien, 03
            ' Fische, 04 Saeugetiere, 05 Voegel, 06 Wirbellose, 07 Pflanzen, 08 Pilze. Codes 10 to
            ' 13 are handled separately below. Both boolean arguments of the event are False here.
            Case 400002
                If Not CanAddBeobachtung Then Exit Sub
                ' Add commands pass False as the first argument of the store, while edit, copy,
                ' show and delete pass True.
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Amphibien_Reptilien, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 400003
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Fische, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 400004
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Saeugetiere, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 400005
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Voegel, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 400006
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Wirbellose, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 400007
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Pflanzen, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 400008
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Pilze, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 400010
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                ' Codes ending in 10 and 11 always use a fixed module type, Grossvoegel_Brutplatz or
                ' Grossvoegel_Rastplatz, whatever AddInType is currently selected.
                RaiseEvent AddBeobachtung(eKategorie.Voegel, eAddInType.Grossvoegel_Brutplatz, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 400011
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Voegel, eAddInType.Grossvoegel_Rastplatz, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 400012
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                ' Only code 400012 takes the category from AddInDataList.ID_Kategorie instead of a
                ' fixed category, together with the current AddInType.
                RaiseEvent AddBeobachtung(AddInDataList.ID_Kategorie, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            ' Only the 400000 family has codes 12 and 13. Code 13 first asks for a text value and
            ' then requests a beaver observation with that text.
            Case 400013
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub

                ' The list of accepted entry formats is built as the dialog text, one format per
                ' line.
                sb = New StringBuilder
                sb.Append("Eingabeformate: " & vbNewLine)
                sb.Append("3o: Revier besetzt, 3 adulte Tiere" & vbNewLine)
                sb.Append("3u: Revier besetzt, 3 Tiere, Alter unbekannt" & vbNewLine)
                sb.Append("3m2: Revier besetzt, Familie, 3 adulte Tiere, 2 juvenile Tiere" & vbNewLine)
                sb.Append("e: Revier besetzt, Einzeltier" & vbNewLine)
                sb.Append("u: Revier besetzt, Status unbekannt" & vbNewLine)
                sb.Append("m: Revier besetzt, Biberfamilie mit Jungen" & vbNewLine)
                sb.Append("o: Revier besetzt, Biberfamilie ohne Jungen" & vbNewLine)
                sb.Append("?: Revier nicht kontrolliert" & vbNewLine)
                sb.Append("-: Revier nicht besetzt" & vbNewLine)
                ' The fixed size and single-line input fit the nine format lines above one entry
                ' field.
                frmDetail = New frmInputExt(_App.Version.AppTitle, sb.ToString, "")
                With frmDetail
                    .Height = 310
                    .Width = 450
                    .IsShowCaption = True
                    .IsShowHeader = True
                    .IsMultiLine = False
                    .HeaderText = "Bestand erfassen"
                End With
                ' On cancel, no event is raised and the trailing store is skipped. The survey
                ' stays as the first store left it.
                If frmDetail.ShowDialog = Windows.Forms.DialogResult.OK Then
                    sHeader = frmDetail.Value
                    ' The entered text, for example "3m2", is passed on as the third argument
                    ' without checking here. The module type is fixed to Biber, and the category
                    ' comes from AddInDataList.
                    RaiseEvent AddBeobachtung(AddInDataList.ID_Kategorie, eAddInType.Biber, sHeader, False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                    Aufnahme_Store(False, "", True)

                End If

            ' The 500000 family repeats codes 02 to 08, 10 and 11 of the 400000 family. The only
            ' difference is True as the fourth argument of the event.
            Case 500002
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Amphibien_Reptilien, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
                Aufnahme_Store(False, "", True)

            Case 500003
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Fische, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
                Aufnahme_Store(False, "", True)

            Case 500004
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Saeugetiere, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 500005
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Voegel, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 500006
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Wirbellose, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 500007
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Pflanzen, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 500008
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Pilze, AddInType, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 500010
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Voegel, eAddInType.Grossvoegel_Brutplatz, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)

                Aufnahme_Store(False, "", True)

            Case 500011
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub

                RaiseEvent AddBeobachtung(eKategorie.Voegel, eAddInType.Grossvoegel_Rastplatz, "", True, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, False)
                Aufnahme_Store(False, "", True)

            ' The 700000 family repeats the same codes. The only difference is True as the last
            ' argument of the event, while the fourth stays False.
            Case 700002
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Amphibien_Reptilien, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                Aufnahme_Store(False, "", True)

            Case 700003
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Fische, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                Aufnahme_Store(False, "", True)

            Case 700004
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Saeugetiere, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                Aufnahme_Store(False, "", True)

            Case 700005
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Voegel, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                Aufnahme_Store(False, "", True)

            Case 700006
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Wirbellose, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                Aufnahme_Store(False, "", True)

            Case 700007
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Pflanzen, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                Aufnahme_Store(False, "", True)

            Case 700008
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Pilze, AddInType, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                Aufnahme_Store(False, "", True)

            Case 700010
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Voegel, eAddInType.Grossvoegel_Brutplatz, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                Aufnahme_Store(False, "", True)

            Case 700011
                If Not CanAddBeobachtung Then Exit Sub
                If Not Aufnahme_Store(False, "", False) Then Exit Sub
                RaiseEvent AddBeobachtung(eKategorie.Voegel, eAddInType.Grossvoegel_Rastplatz, "", False, GUID_Aufnahme, GUID_Herkunft, GUID_Sammlung, GUID_Bestimmer, True)
                Aufnahme_Store(False, "", True)

        End Select

    End Sub


    ''' <summary>
    ''' The search button only raises an event, and the host carries out the search.
    ''' </summary>
    Private Sub cmdOrtSearch_Click(sender As Object, e As EventArgs) Handles cmdOrtSearch.Click
        RaiseEvent SearchOrt()
    End Sub

    ''' <summary>
    ''' GUID_Ort is passed on so the host can decide which place to show on the map.
    ''' </summary>
    Private Sub cmdOrtShowMap_Click(sender As Object, e As EventArgs) Handles cmdOrtShowMap.Click
        RaiseEvent ShowInMap(GUID_Ort)
    End Sub

    ''' <summary>
    ''' Editing likewise passes GUID_Ort and leaves the editing to the host.
    ''' </summary>
    Private Sub cmdOrtEdit_Click(sender As Object, e As EventArgs) Handles cmdOrtEdit.Click
        RaiseEvent EditOrt(GUID_Ort)
    End Sub

    ''' <summary>
    ''' The grid's request is forwarded to the control's own RemoveColumn.
    ''' </summary>
    Private Sub GridGroupingControl_RemoveColumn(ColumnName As String) Handles GridGroupingControl.RemoveColumn
        RemoveColumn(ColumnName)

    End Sub

    ''' <summary>
    ''' Opens the same selector that menu codes 400050 and 600006 open.
    ''' </summary>
    Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
        ShowColumnSelector()
    End Sub

    ''' <summary>
    ''' Saves the chosen columns and rebuilds the list. The refresh runs after the save, so any code
    ''' that reads the setting during the rebuild sees the new value.
    ''' </summary>
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        Dim SBColumns As New StringBuilder
        Dim colMandatory As List(Of String)

        ' Reads the column list from _ColSelection with the argument False.
        colMandatory = _ColSelection(False)
        For Each s As String In colMandatory

            ' A separator goes only before the second and later names. For example, "Art" and "
            ' Datum " become "Art|Datum". An empty list saves "".
            If SBColumns.ToString = "" Then
                SBColumns.Append(s.ToString.Trim)
            Else
                SBColumns.Append("|" & s.ToString.Trim)
            End If

        Next

        ' The string is stored under the key "Columns" for this RegistryName and the application
        ' title.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, RegistryName, "Columns", SBColumns.ToString)

        RefreshList()

    End Sub

    ''' <summary>
    ''' Enables each item from the current state every time the menu opens, so the choices match the
    ''' selection at that moment.
    ''' </summary>
    Private Sub _ContextMenu_List_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_List.Opening

        ' Items are looked up by key, using the ToString of the cMenu_List constants as the item
        ' name.
        _ContextMenu_List.Items(cMenu_List_EditBeobachtung.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        ' Copy, like edit, needs exactly one selected record. It also needs CanAddBeobachtung, the
        ' same condition that Menu_Clicked checks for the copy code.
        _ContextMenu_List.Items(cMenu_List_CopyBeobachtung.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1 AndAlso CanAddBeobachtung
        ' Delete is the only item that allows several selected records. It also needs both
        ' AddInDataList.CanEditData and CanEdit.
        _ContextMenu_List.Items(cMenu_List_DeleteBeobachtung.ToString).Enabled = AddInDataList.CanEditData AndAlso GridGroupingControl.Table.SelectedRecords.Count > 0 AndAlso CanEdit
        ' Going to the record needs exactly one selected record, the same condition the show
        ' command checks.
        _ContextMenu_List.Items(cMenu_List_GotoDatensatz.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1

    End Sub


End Class
