' Handles the context-menu commands of the assessment grids in this user control and the windows
' they open. Menu_Clicked reads the numeric Tag of the clicked ToolStripMenuItem. It then either
' raises ShowInMap or EditOrt for one of the two locations, or passes the single selected row of
' DataGrid_Bewertungen or DataGrid_Gesamtbewertung to a handler. The handlers read ID_KBSLRT,
' ID_LRTArtenliste, GUID_Bewertung or the reviewer columns from that row, load a clsFFHKBSLRTItem
' or clsFFHLRTBewertung, and show an HTML info window, a property grid or an input dialog. Edits
' go back into grid cells or the IDs_LRTArten dictionary, followed by RefreshRowStyle; deleting
' and group editing call Store before they touch the database.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class FFHLRT_Bewertungen
    Inherits System.Windows.Forms.UserControl

#Region "Variables & Constructors"
#End Region

#Region "Overrides / Form Functions"
    ''' <summary>
    ''' Shared click handler for the menu items; the action is chosen by the item's Tag alone, so a
    ''' sender that is not a ToolStripMenuItem or a Tag that is not numeric ends the method without
    ''' any effect.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oTag As Object = Nothing

        If TypeOf sender Is System.Windows.Forms.ToolStripMenuItem Then
            oTag = CType(sender, System.Windows.Forms.ToolStripMenuItem).Tag
        End If

        If Not IsNumber(oTag) Then Exit Sub

        ' Tags 100001 and 100002 raise ShowInMap, 200001 and 200002 raise EditOrt, and the 4000xx
        ' tags act on the selected grid row; a numeric Tag that matches no Case falls through
        ' silently.
        Select Case CInt(oTag)
            Case 100001
                ' The location event is raised only when the matching location object exists;
                ' ending in 1 uses Ort_UG, ending in 2 uses Ort_TF, and a Nothing location makes
                ' the click do nothing.
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent ShowInMap(Me.Ort_UG)

            Case 100002
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent ShowInMap(Me.Ort_TF)

            Case 200001
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent EditOrt(Me.Ort_UG)

            Case 200002
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent EditOrt(Me.Ort_TF)

            Case 400001             'Bemerkung bearbeiten
                ' Every row action needs exactly one selected row; with no row or a
                ' multi-selection the click is ignored without a message, whereas a missing
                ' CanEdit right is reported to the user.
                If Not Me.DataGrid_Bewertungen.SelectedRows.Count = 1 Then Exit Sub
                If Not Me.CanEdit Then
                    Me._App.ShowMsgBox_Error("Sie besitzen keine Berechtigung für diese Aktion.")
                Else
                    Me.EditBemerkung(Me.DataGrid_Bewertungen.SelectedRows.Item(0))
                End If

            Case 400005             'Gutachterliche Bewertung bearbeiten
                If Not Me.DataGrid_Bewertungen.SelectedRows.Count = 1 Then Exit Sub
                If Not Me.CanEdit Then
                    Me._App.ShowMsgBox_Error("Sie besitzen keine Berechtigung für diese Aktion.")
                Else
                    Me.EditGutachterlichBegruendung(Me.DataGrid_Bewertungen.SelectedRows.Item(0))
                End If

            ' Species assignment has no CanEdit check here; EditArten passes CanEdit on to its
            ' dialog and keeps the result only when CanEdit is true, so users without the right
            ' can still open the list.
            Case 400004             'Arten vergeben
                If Not Me.DataGrid_Bewertungen.SelectedRows.Count = 1 Then Exit Sub
                Me.EditArten(Me.DataGrid_Bewertungen.SelectedRows.Item(0))

            Case 400007             'Gruppe bearbeiten
                If Not Me.DataGrid_Bewertungen.SelectedRows.Count = 1 Then Exit Sub
                If Not Me.CanEdit Then
                    Me._App.ShowMsgBox_Error("Sie besitzen keine Berechtigung für diese Aktion.")
                Else
                    Me.EditGroup(Me.DataGrid_Bewertungen.SelectedRows.Item(0))
                End If

            ' The two info views and the log view only display data and therefore skip the CanEdit
            ' check.
            Case 400002             'Parameter Informations
                If Not Me.DataGrid_Bewertungen.SelectedRows.Count = 1 Then Exit Sub
                Me.ShowParameterInfos(Me.DataGrid_Bewertungen.SelectedRows.Item(0))

            Case 400009             'Bewertungsmerkmale Info
                If Not Me.DataGrid_Bewertungen.SelectedRows.Count = 1 Then Exit Sub
                Me.ShowParameterBewertungsInfo(Me.DataGrid_Bewertungen.SelectedRows.Item(0))

            Case 400003             'Bewertung löschen
                If Not Me.DataGrid_Bewertungen.SelectedRows.Count = 1 Then Exit Sub
                If Not Me.CanEdit Then
                    Me._App.ShowMsgBox_Error("Sie besitzen keine Berechtigung für diese Aktion.")
                Else
                    Me.DeleteBewertung(Me.DataGrid_Bewertungen.SelectedRows.Item(0))
                End If

            ' This is the only action that reads DataGrid_Gesamtbewertung; it needs exactly one
            ' selected row there, independent of the selection in DataGrid_Bewertungen.
            Case 400006             'Gutachterliche Bewertung der Gesamtbewertung bearbeiten
                If Not Me.DataGrid_Gesamtbewertung.SelectedRows.Count = 1 Then Exit Sub
                If Not Me.CanEdit Then
                    Me._App.ShowMsgBox_Error("Sie besitzen keine Berechtigung für diese Aktion.")
                Else
                    Me.EditGutachterlichBegruendungGesamtbewertung(Me.DataGrid_Gesamtbewertung.SelectedRows.Item(0))
                End If

            Case 400008             'KBS Logs anzeigen
                If Not Me.DataGrid_Bewertungen.SelectedRows.Count = 1 Then Exit Sub
                Me.ShowKBSLogs(Me.DataGrid_Bewertungen.SelectedRows.Item(0))

        End Select
    End Sub

#End Region
#Region "DataGrid"
    ''' <summary>
    ''' Builds an HTML page describing the criterion of the given row and shows it in a non-modal
    ''' message window. The row's ID_KBSLRT must be numeric and must load a clsFFHKBSLRTItem whose
    ''' ID_KBSLRT is not 0; otherwise nothing is shown.
    ''' </summary>
    Private Sub ShowParameterBewertungsInfo(ByVal oRow As System.Windows.Forms.DataGridViewRow)
        Dim sMsg As New System.Text.StringBuilder
        Dim iID_KBSRLT As Integer
        Dim oKBSRLTItem As clsFFHKBSLRTItem

        ' NZ turns a null cell into an empty string, which IsNumber rejects, so rows without an ID
        ' leave here before the CInt below.
        If Not IsNumber(NZ(oRow.Cells("ID_KBSLRT").Value, "")) Then Exit Sub

        iID_KBSRLT = CInt(NZ(oRow.Cells("ID_KBSLRT").Value, ""))

        oKBSRLTItem = New clsFFHKBSLRTItem(Me._App, iID_KBSRLT)
        ' An ID_KBSLRT of 0 after loading is treated as a record that was not found.
        If oKBSRLTItem.ID_KBSLRT = 0 Then Exit Sub

        ' The page is assembled as one string with inline CSS; the first card holds the criterion
        ' name, the data type description and whether a mandatory entry exists.
        sMsg.Append("<html lang=""de"">")
        sMsg.Append("<head>")
        sMsg.Append("<meta charset=""UTF-8"" />")
        sMsg.Append("<style>")
        sMsg.Append("body {font-family: Arial, sans-serif;background: #f7f7f7;margin: 5;padding: 5;color: #333;}")
        sMsg.Append("header {background: #2c3e50;color: white;padding: 2rem;text-align: center;}")
        sMsg.Append("h1 {margin: 0;font-size: 14pt;}")
        sMsg.Append(".container {max-width: 800px;margin: 2rem auto;padding: 1rem;}")
        sMsg.Append(".card {background: white;border-radius: 12px;padding: 1.5rem;margin-bottom: 1.5rem;box-shadow: 0 4px 10px rgba(0, 0, 0, 0.1);}")
        sMsg.Append(".label {font-size: 1.6rem;font-weight: bold;color: #2c3e50;margin-bottom: 0.5rem;}")
        sMsg.Append("p {line-height: 1.6;margin: 0.3rem 0 0;}")
        sMsg.Append("</style>")
        sMsg.Append("</head>")
        sMsg.Append("<body>")
        sMsg.Append("<div class=""container"">")
        sMsg.Append("<div class=""card"">")
        sMsg.Append("<div class=""label"">" & oKBSRLTItem.Kriterium & "</div>")
        sMsg.Append("<p>")
        ' Flag_Begruendung only appends the note that a reason is needed; the type text comes from
        ' the enum description of ID_DataType in both branches.
        If oKBSRLTItem.Flag_Begruendung Then
            sMsg.Append("Bewertungstyp: " & NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(oKBSRLTItem.ID_DataType) & ", zusätzlich ist eine Begündung notwendig<br/>")
        Else
            sMsg.Append("Bewertungstyp: " & NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(oKBSRLTItem.ID_DataType) & "<br/>")
        End If

        ' Pflichtangabe shows Ja whenever IDs_Required_Text holds any non-blank text; the text
        ' itself is listed by ShowParameterInfos, not here.
        If oKBSRLTItem.IDs_Required_Text.Trim <> "" Then
            sMsg.Append("Pflichtangabe: Ja<br/>")
        Else
            sMsg.Append("Pflichtangabe: Nein<br/>")
        End If

        sMsg.Append("</p>")

        ' The info card is nested inside the first card and appears only if Kriterium_Info or
        ' Description is non-blank; each paragraph is added only for its own non-blank text.
        If oKBSRLTItem.Kriterium_Info.Trim <> "" OrElse oKBSRLTItem.Description.Trim <> "" Then
            sMsg.Append("<div class=""card"">")
            sMsg.Append("<div class=""label"">Info zum Merkmal</div>")

            If oKBSRLTItem.Kriterium_Info.Trim <> "" Then
                sMsg.Append("<p>" & oKBSRLTItem.Kriterium_Info & "</p>")
            End If

            If oKBSRLTItem.Description.Trim <> "" Then
                sMsg.Append("<p>" & oKBSRLTItem.Description & "</p>")
            End If

            sMsg.Append("</div>")   'LI Bewertungskriterium und Bestimmungshilfe
        End If

        ' Closing the first card here makes the A, B and C cards siblings of it inside the
        ' container.
        sMsg.Append("</div>")       'Card: Bewertungskriterium
        ' Only data types 6 to 14, 16 and 17 get the three cards with the texts A, B and C; for
        ' example type 15 or type 5 shows just the first card.
        Select Case oKBSRLTItem.ID_DataType
            Case 6 To 14, 16, 17

                sMsg.Append("<div class=""card"">")
                sMsg.Append("<div class=""label"">A</div>")
                sMsg.Append("<p>" & oKBSRLTItem.A & "</p>")
                sMsg.Append("</div>")

                sMsg.Append("<div class=""card"">")
                sMsg.Append("<div class=""label"">B</div>")
                sMsg.Append("<p>" & oKBSRLTItem.B & "</p>")
                sMsg.Append("</div>")

                sMsg.Append("<div class=""card"">")
                sMsg.Append("<div class=""label"">C</div>")
                sMsg.Append("<p>" & oKBSRLTItem.C & "</p>")
                sMsg.Append("</div>")

        End Select

        sMsg.Append("</div>")   'Container
        sMsg.Append("</body>")
        sMsg.Append("</html>")

        ' Only one info window is kept in _FormInfo: an earlier one is closed before the new one
        ' replaces it, so repeated clicks do not stack windows.
        If Not Me._FormInfo Is Nothing Then
            Me._FormInfo.Close()
        End If

        ' The window is shown non-modal with the main window as owner, so the grid stays usable;
        ' its OK button is hidden and the cancel button is labelled Schließen.
        Me._FormInfo = New NORNERIO.Standard.Components.Forms.frmShowMsg
        With Me._FormInfo
            .Text = Application.Version.AppTitle
            .ShowIcon = False
            .MessageIcon = NORNERIO.Standard.Components.Forms.frmShowMsg.eIcon.Info
            .ShowInTaskbar = False
            .MessageText = sMsg.ToString
            .FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            .Size = New Size(700, 800)
            .Owner = Me.Application.System.MainWindow
            .FormFooter.OKButtonVisible = False
            .FormFooter.CancelButtonText = "Schließen"
            .Show(Me.Application.System.MainWindow)
        End With
    End Sub

    ''' <summary>
    ''' Lists the stored properties of the row's criterion in the property grid of a modal window.
    ''' The entry checks match ShowParameterBewertungsInfo: a numeric ID_KBSLRT that loads an item
    ''' with a non-zero ID.
    ''' </summary>
    Private Sub ShowParameterInfos(ByVal oRow As System.Windows.Forms.DataGridViewRow)
        Dim frmProperties As NORNERIO.Standard.Components.Forms.frmShowProperties
        Dim iID_KBSRLT As Integer
        Dim oKBSRLTItem As clsFFHKBSLRTItem
        Dim sValue As String

        If Not IsNumber(NZ(oRow.Cells("ID_KBSLRT").Value, "")) Then Exit Sub
        iID_KBSRLT = CInt(NZ(oRow.Cells("ID_KBSLRT").Value, ""))

        oKBSRLTItem = New clsFFHKBSLRTItem(Me._App, iID_KBSRLT)
        If oKBSRLTItem.ID_KBSLRT = 0 Then Exit Sub

        frmProperties = New NORNERIO.Standard.Components.Forms.frmShowProperties
        With frmProperties
            .IsDescriptionVisible = False
            .Heading = "Informationen zum Merkmal"
            .Text = Me._App.Version.AppTitle
            .Size = New System.Drawing.Size(650, 700)
        End With

        With frmProperties.PropertyGridEx
            ' Items are cleared before filling; every entry goes into the single category
            ' Merkmalsinformationen with the same trailing arguments.
            .Items.Clear()
            .Font = Me._App.Optionen.ViewSettings.ListFont

            .Items.Add("ID_KBSLRT", oKBSRLTItem.ID_KBSLRT, True, "Merkmalsinformationen", "", True)
            ' A positive ID_Mapping adds the mapped ID and marks the criterion as BfN Merkmal Ja;
            ' 0 or less shows only Nein.
            If oKBSRLTItem.ID_Mapping > 0 Then
                .Items.Add("ID_KBSLRT (BfN)", oKBSRLTItem.ID_Mapping, True, "Merkmalsinformationen", "", True)
                .Items.Add("BfN Merkmal", "Ja", True, "Merkmalsinformationen", "", True)
            Else
                .Items.Add("BfN Merkmal", "Nein", True, "Merkmalsinformationen", "", True)
            End If
            .Items.Add("ID_LRT", oKBSRLTItem.ID_LRT, True, "Merkmalsinformationen", "", True)
            .Items.Add("ID_DataType", oKBSRLTItem.ID_DataType, True, "Merkmalsinformationen", "", True)
            .Items.Add("Datentyp", clsEnums.GetEnumDescription(oKBSRLTItem.ID_DataType), True, "Merkmalsinformationen", "", True)
            .Items.Add("Kategorie", oKBSRLTItem.KBSLRTGruppe, True, "Merkmalsinformationen", "", True)
            ' Validity years are listed only when greater than 0, so a year of 0 leaves that entry
            ' out of the grid.
            If oKBSRLTItem.JahrVon > 0 Then .Items.Add("Gültig ab", oKBSRLTItem.JahrVon, True, "Merkmalsinformationen", "", True)
            If oKBSRLTItem.JahrBis > 0 Then .Items.Add("Gültig bis", oKBSRLTItem.JahrBis, True, "Merkmalsinformationen", "", True)
            .Items.Add("Grenzwert A", oKBSRLTItem.Grenze_A, True, "Merkmalsinformationen", "", True)
            .Items.Add("Grenzwert C", oKBSRLTItem.Grenze_C, True, "Merkmalsinformationen", "", True)
            .Items.Add("Einheit", oKBSRLTItem.Einheit, True, "Merkmalsinformationen", "", True)
            .Items.Add("ID_Sort", oKBSRLTItem.ID_Sort, True, "Merkmalsinformationen", "", True)
            .Items.Add("ID_LRTArtenliste", oKBSRLTItem.ID_LRTArtenliste, True, "Merkmalsinformationen", "", True)
            .Items.Add("Kriterium", oKBSRLTItem.Kriterium, True, "Merkmalsinformationen", "", True)
            .Items.Add("Kriterium Info", oKBSRLTItem.Kriterium_Info, True, "Merkmalsinformationen", "", True)
            .Items.Add("Wert A", oKBSRLTItem.A, True, "Merkmalsinformationen", "", True)
            .Items.Add("Wert B", oKBSRLTItem.B, True, "Merkmalsinformationen", "", True)
            .Items.Add("Wert C", oKBSRLTItem.C, True, "Merkmalsinformationen", "", True)
            .Items.Add("Pflichtangaben", oKBSRLTItem.IDs_Required_Text, True, "Merkmalsinformationen", "", True)
            .Items.Add("Begründung notwendig", IIf(oKBSRLTItem.Flag_Begruendung, "Ja", "Nein"), True, "Merkmalsinformationen", "", True)

            ' For a criterion with a species list, three query texts are looked up in
            ' tblFFHLRTArtenListen by ID_LRTArtenliste; a missing value becomes an empty string
            ' through NZ before Trim.
            If oKBSRLTItem.ID_LRTArtenliste > 0 Then
                sValue = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "QueryArten", "tblFFHLRTArtenListen", "ID_LRTArtenliste=" & oKBSRLTItem.ID_LRTArtenliste, 0, Nothing, True), ""))
                .Items.Add("LRTArtenliste: QueryArten", sValue.Trim, True, "Merkmalsinformationen", "", True)

                sValue = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "QueryLRTArten", "tblFFHLRTArtenListen", "ID_LRTArtenliste=" & oKBSRLTItem.ID_LRTArtenliste, 0, Nothing, True), ""))
                .Items.Add("LRTArtenliste: QueryLRTArten", sValue.Trim, True, "Merkmalsinformationen", "", True)

                sValue = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "QueryAdditional_ID_LRT", "tblFFHLRTArtenListen", "ID_LRTArtenliste=" & oKBSRLTItem.ID_LRTArtenliste, 0, Nothing, True), ""))
                .Items.Add("LRTArtenliste: QueryAdditional_ID_LRT", sValue.Trim, True, "Merkmalsinformationen", "", True)
            End If

            ' GUID_Bewertung comes from the grid row, not from the criterion item, and is listed
            ' only when the row holds a GUID that GUID_Empty does not report as empty.
            If GUID_Empty(NZ(oRow.Cells("GUID_Bewertung").Value, "").ToString) = False Then .Items.Add("GUID_Bewertung", FormatGUID_Std(CStr(NZ(oRow.Cells("GUID_Bewertung").Value, ""))), True, "Merkmalsinformationen", "", True)

            .ShowCustomProperties = True
            .Refresh()
        End With

        frmProperties.ShowDialog()
    End Sub

    ''' <summary>
    ''' Deletes the assessment of the given row after the user answers Yes in a confirmation box,
    ''' then reloads the grid. CanEdit is checked here as well as in Menu_Clicked.
    ''' </summary>
    Private Sub DeleteBewertung(ByVal oRow As System.Windows.Forms.DataGridViewRow)
        Dim sGUID_Bewertung As String
        Dim oBewertung As clsFFHLRTBewertung

        If Not Me.CanEdit Then Exit Sub

        ' The method stops when GUID_Empty reports the row's GUID as empty, before any question is
        ' asked.
        sGUID_Bewertung = CStr(oRow.Cells("GUID_Bewertung").Value)
        If GUID_Empty(sGUID_Bewertung) Then Exit Sub

        If Not System.Windows.Forms.MessageBox.Show("Möchten Sie die ausgewählte Bewertung wirklich löschen?", Me._App.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then Exit Sub

        ' Storing runs before the delete so pending grid edits are saved before
        ' ReloadData_Bewertungen(True) replaces the grid contents.
        Me.Store(False)                                                                                 'Gehe sicher, dass alles gespeichert ist

        oBewertung = New clsFFHLRTBewertung(Me._App, sGUID_Bewertung)
        oBewertung.Delete()

        Me.ReloadData_Bewertungen(True)                                                                                  'Daten neu laden
    End Sub

    ''' <summary>
    ''' Makes sure an observation group holds one data record for each species assigned to the row's
    ''' criterion in IDs_LRTArten, then raises ShowGroup for that group. New records copy a first
    ''' existing group record when there is one, or are filled from the control's own values
    ''' otherwise.
    ''' </summary>
    Private Sub EditGroup(ByVal oRow As System.Windows.Forms.DataGridViewRow)
        Dim iID_KBSLRT As Integer
        Dim sGUID_Group As String = ""
        Dim sGUID_Daten As String = ""
        Dim sGUID_Daten_First As String
        Dim oBeobachtung As clsBeobachtung = Nothing
        Dim oBeobachtung_New As clsBeobachtung = Nothing
        Dim IDs_LRTArt As New List(Of Integer)

        iID_KBSLRT = CInt(NZ(oRow.Cells("ID_KBSLRT").Value, ""))
        ' An ID of 0 ends the method before anything is stored.
        If iID_KBSLRT = 0 Then Exit Sub

        ' Data is stored before the grid scan below and before any observation is created.
        Me.Store(True)                                                                                  'Daten zwischen speichern

        ' The loop reuses the oRow parameter as its variable; when several rows share the
        ' ID_KBSLRT, the GUID of the last matching row becomes the group GUID.
        For Each oRow In Me.DataGrid_Bewertungen.Rows
            If CInt(NZ(oRow.Cells("ID_KBSLRT").Value, 0)) = iID_KBSLRT Then
                sGUID_Group = NZ(oRow.Cells("GUID_Bewertung").Value, "").ToString
            End If
        Next

        If GUID_Empty(sGUID_Group) Then Exit Sub

        ' A copy of this criterion's species list is used; without an entry the list stays empty,
        ' the loop adds nothing, and ShowGroup is still raised.
        If Me.IDs_LRTArten.ContainsKey(iID_KBSLRT) Then IDs_LRTArt = New List(Of Integer)(Me.IDs_LRTArten.Item(iID_KBSLRT).ToArray())
        ' The first existing data record of the group, if any, becomes the template oBeobachtung
        ' for new records.
        sGUID_Daten_First = CStr(NZ(Me._App.NetObjects.Functions.GetFirstGUID_Daten_From_GUID_Group(Me._App, sGUID_Group), ""))
        If Not GUID_Empty(sGUID_Daten_First) Then oBeobachtung = New clsBeobachtung(Me._App, sGUID_Daten_First)

        For Each iID_Art As Integer In IDs_LRTArt
            Dim iID_Art_HNO As Integer
            ' Each LRT species ID is translated into an ID_Art through tblFFHLRTArten, then the
            ' group's record for that species is searched in tblDaten.
            iID_Art_HNO = CInt(Me._App.Database.DLookup("ID_Art", "tblFFHLRTArten", "ID_LRTArt=" & iID_Art))
            sGUID_Daten = ""

            ' On SQL Server the GUID_Group column is compared through UPPER; other DBMS compare
            ' the column directly. Both build the GUID literal with FormatGUID for the current
            ' connection.
            Select Case Me._App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    sGUID_Daten = NZ(Me._App.Database.DLookup("GUID_Daten", "tblDaten", "ID_Art=" & iID_Art_HNO & " AND UPPER(GUID_Group)=" & FormatGUID(sGUID_Group, Me._App.Database.OLEDBConnection, ",", True)), "").ToString

                Case Else
                    sGUID_Daten = NZ(Me._App.Database.DLookup("GUID_Daten", "tblDaten", "ID_Art=" & iID_Art_HNO & " AND GUID_Group=" & FormatGUID(sGUID_Group, Me._App.Database.OLEDBConnection, ",", True)), "").ToString
            End Select

            ' Without a template, each species gets a clsBeobachtung built from the found
            ' GUID_Daten, empty when none was found, set to the control's year, observer and UG
            ' location, and stored, whether or not a record for the species already existed.
            If oBeobachtung Is Nothing Then
                oBeobachtung_New = New clsBeobachtung(Me._App, sGUID_Daten)
                With oBeobachtung_New
                    .GUID_Group = sGUID_Group
                    .Jahr = Me.Jahr
                    .GUID_Beobachter = Me.GUID_Beobachter
                    .ID_Art = iID_Art_HNO
                End With

                oBeobachtung_New.Set_GUID_Ort(Me.GUID_Ort_UG, False)

                ' The default determiner is applied only when the option is on and DCount finds
                ' its GUID in tblBeobachter, so an unknown GUID is skipped.
                If Me._App.Optionen.Actions.UseDefaultBestimmer Then
                    If Me._App.NetObjects.Access.DCount(Me._App.Database.OLEDBConnection, "*", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(Me._App.Optionen.Actions.GUID_DefaultBestimmer, Me._App.Database.OLEDBConnection, ",", True), Me._App.Database.CommandTimeOut, Me._App.Database.OLEDBTransaction, True) > 0 Then
                        oBeobachtung_New.GUID_Bestimmer = Me._App.Optionen.Actions.GUID_DefaultBestimmer.Trim
                    End If
                End If

                ' The default service flag is copied only when its option is on; otherwise
                ' Flag_Service keeps the value loaded or set by the constructor.
                If Me._App.Optionen.Actions.UseDefaultFlagService Then
                    oBeobachtung_New.Flag_Service = Me._App.Optionen.Actions.DefaultFlagService
                End If

                oBeobachtung_New.Store(True)
            Else
                ' With a template, only species without a record get a new item from
                ' CreateNewGroupItem with the species ID set; existing records are left as they
                ' are.
                If GUID_Empty(sGUID_Daten) Then
                    oBeobachtung_New = oBeobachtung.CreateNewGroupItem()
                    With oBeobachtung_New
                        .ID_Art = iID_Art_HNO
                    End With

                    oBeobachtung_New.Store(True)
                End If
            End If
        Next

        ' ShowGroup is raised even when no record was created in the loop.
        RaiseEvent ShowGroup(sGUID_Group)
    End Sub

    ''' <summary>
    ''' Opens the species-selection dialog for the row's criterion and, after OK by a user with
    ''' CanEdit, replaces that criterion's entry in IDs_LRTArten with the dialog's list. Both
    ''' ID_LRTArtenliste and ID_KBSLRT must be non-zero.
    ''' </summary>
    Private Sub EditArten(ByVal oRow As System.Windows.Forms.DataGridViewRow)
        Dim iID_LRTArtenliste As Integer
        Dim iID_KBSLRT As Integer
        Dim IDs_LRTArt As List(Of Integer)
        Dim frmEdit As frmEditFFHLRTArten
        Dim BioGeoRegion As eBioGeogrRegion = eBioGeogrRegion.Nicht_Erkannt

        iID_LRTArtenliste = CInt(NZ(oRow.Cells("ID_LRTArtenliste").Value, 0))
        iID_KBSLRT = CInt(NZ(oRow.Cells("ID_KBSLRT").Value, 0))

        If iID_LRTArtenliste = 0 Then Exit Sub
        If iID_KBSLRT = 0 Then Exit Sub

        ' The dialog gets a copy of the list, so changes made in it reach IDs_LRTArten only
        ' through the replacement after OK.
        If IDs_LRTArten.ContainsKey(iID_KBSLRT) Then
            IDs_LRTArt = New List(Of Integer)(IDs_LRTArten.Item(iID_KBSLRT).ToArray())
        Else
            IDs_LRTArt = New List(Of Integer)
        End If

        ' The biogeographic region of the FFH site comes first. The region derived from
        ' coordinates is used only when that gives eBioGeogrRegion.Nicht_Erkannt.
        BioGeoRegion = Me.Ort.BioGeoReg_ID_Ort_FFH_BfN
        If BioGeoRegion = eBioGeogrRegion.Nicht_Erkannt Then BioGeoRegion = Me.Ort.BioGeoReg_Coords

        ' RefreshForm is called after all properties are set, so it works with the final location,
        ' region, list, year and edit right.
        frmEdit = New frmEditFFHLRTArten
        With frmEdit
            .Application = Me.Application
            .Bundesland = Me.Application.System.Bundesland
            .GUID_Ort = Me.GUID_Ort
            .ID_KBSLRT = iID_KBSLRT
            .BioGeoRegion = BioGeoRegion
            .ID_LRTArtenliste = iID_LRTArtenliste
            .IDs_LRTArt = IDs_LRTArt
            .ID_LRT = Me.ID_LRT
            .Jahr = Me.Jahr
            .CanEdit = Me.CanEdit

            .RefreshForm()
        End With

        If Not frmEdit.ShowDialog = Windows.Forms.DialogResult.OK Then Exit Sub

        ' The dialog already knows CanEdit, but the result is also discarded here when CanEdit is
        ' false.
        If Not Me.CanEdit Then Exit Sub

        ' Removing first lets Add insert the new list even when the key already exists.
        If Me.IDs_LRTArten.ContainsKey(iID_KBSLRT) Then Me.IDs_LRTArten.Remove(iID_KBSLRT)
        Me.IDs_LRTArten.Add(iID_KBSLRT, frmEdit.IDs_LRTArt)

        ' Only the row styles are refreshed; the new list is kept in memory and is not written to
        ' the database here.
        Me.RefreshRowStyle(False)
    End Sub

    ''' <summary>
    ''' Edits the reason for the expert rating of an assessment row in a dialog limited to 4000
    ''' characters and writes it into the row's cell. A row whose Bewertung_Gutachterlich_Grid is 0
    ''' or empty gets an info message instead.
    ''' </summary>
    Private Sub EditGutachterlichBegruendung(ByVal oRow As System.Windows.Forms.DataGridViewRow)
        Dim sInput As String
        Dim frmEdit As NORNERIO.Standard.Components.Forms.frmInputExt

        If Not Me.CanEdit Then Exit Sub

        If NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0) = 0 Then
            _App.ShowMsgBox_Info("Es wurde bisher keine gutachterliche Abweichung für dieses Merkmal erfasst.")
            Exit Sub
        End If

        sInput = CStr(NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, ""))

        frmEdit = New NORNERIO.Standard.Components.Forms.frmInputExt(_App.Version.AppTitle, "Begründung:", sInput)
        With frmEdit
            .IsShowHeader = True
            .HeaderText = "Begründung für gutachterliche Bewertung bearbeiten"
            .Height = 250
            .MaxLength = 4000
        End With

        If Not frmEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub

        ' Only the grid cell changes; RefreshRowStyle(False) and RefreshStatusBar then update the
        ' display to match it.
        oRow.Cells("Gutachterlich_Begruendung_Grid").Value = frmEdit.Value
        Me.RefreshRowStyle(False)
        Me.RefreshStatusBar()
    End Sub


    ''' <summary>
    ''' Works like EditGutachterlichBegruendung for a row of DataGrid_Gesamtbewertung with its own
    ''' message text; after the edit it calls RefreshRowStyle with True instead of False.
    ''' </summary>
    Private Sub EditGutachterlichBegruendungGesamtbewertung(ByVal oRow As System.Windows.Forms.DataGridViewRow)
        Dim sInput As String
        Dim frmEdit As NORNERIO.Standard.Components.Forms.frmInputExt

        If Not Me.CanEdit Then Exit Sub

        If NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0) = 0 Then
            _App.ShowMsgBox_Info("Es wurde bisher keine gutachterliche Abweichung für diese Gesamtbewertung erfasst.")
            Exit Sub
        End If

        sInput = CStr(NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, ""))

        frmEdit = New NORNERIO.Standard.Components.Forms.frmInputExt(_App.Version.AppTitle, "Begründung:", sInput)
        With frmEdit
            .IsShowHeader = True
            .HeaderText = "Begründung für gutachterliche Bewertung bearbeiten"
            .Height = 250
            .MaxLength = 4000
        End With

        If Not frmEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub

        oRow.Cells("Gutachterlich_Begruendung_Grid").Value = frmEdit.Value
        Me.RefreshRowStyle(True)
        Me.RefreshStatusBar()
    End Sub

#End Region


End Class
