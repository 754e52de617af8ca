' Turns context-menu clicks in a rating control into actions, using the numeric Tag of the clicked
' menu item. Some tags raise events for the host: show a place in the map, edit a place, or add
' observations. The others act on the one selected row of one of the two grids: edit a remark or
' justification, delete a rating, or show criterion info or logs. Grid edits write the dialog
' result back into the grid cell and then refresh the row style and the status bar, while a delete
' calls Store(False) first and reloads the grid afterwards. The public methods open a window with
' other ratings, or build a PDF for the current species, year and area and show it in a viewer.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports System.Windows.Forms

Partial Public Class FFH_Bewertungen
    Inherits UserControl

#Region "Declarations"

#End Region

#Region "Menu"

    ''' <summary>
    ''' Only a ToolStripMenuItem sender supplies a tag. Any other sender leaves the tag Nothing, and
    ''' a tag that fails IsNumber ends the handler, so such clicks do nothing. The tag's first digit
    ''' picks the group: 1xxxxx shows a place, 2xxxxx edits a place, 3xxxxx adds observations and
    ''' 4xxxxx acts on a grid row.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim oTagValue As Object = Nothing
        Dim oMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If Not oMenuItem Is Nothing Then
            oTagValue = oMenuItem.Tag
        End If

        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTagValue) Then
            Exit Sub
        End If

        ' In the first two groups, the tag ending in 1 targets Ort_UG and the one ending in 2
        ' targets Ort_TF. Each branch returns silently when its place is Nothing, so no event is
        ' ever raised with a missing place.
        Select Case CType(oTagValue, Integer)
            Case 100001     '&Zeigen (Untersuchungsgebiet)\
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent ShowInMap(Me.Ort_UG)
            Case 100002     '&Zeigen (Teilfläche)\
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent ShowInMap(Me.Ort_TF)

            Case 200001     '&Eigenschaften\
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent EditOrt(Me.Ort_UG)
            Case 200002     '&Eigenschaften\
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent EditOrt(Me.Ort_TF)

            ' Tags 300014 to 300020 pass 1 to 7 as the second argument, which is the tag minus
            ' 300013; for example, 300016 raises AddBeibeobachtung(Ort_TF.GUID_Ort, 3).
            Case 300014
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 1)
            Case 300015
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 2)
            Case 300016
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 3)
            Case 300017
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 4)
            Case 300018
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 5)
            Case 300019
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 6)
            Case 300020
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_TF.GUID_Ort, 7)
            ' The two flags choose the variant: 300011 passes (False, False), 300012 passes (True,
            ' False) and 300013 passes (False, True). No tag passes both as True.
            Case 300011
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent AddFFHBeobachtung(Me.Ort_TF.GUID_Ort, False, False)
            Case 300012
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent AddFFHBeobachtung(Me.Ort_TF.GUID_Ort, True, False)
            Case 300013
                If Me.Ort_TF Is Nothing Then Exit Sub
                RaiseEvent AddFFHBeobachtung(Me.Ort_TF.GUID_Ort, False, True)

            ' Same 1 to 7 mapping as the Ort_TF block, but on Ort_UG with an offset of 300003; for
            ' example, 300004 passes 1 and 300010 passes 7.
            Case 300004
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 1)
            Case 300005
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 2)
            Case 300006
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 3)
            Case 300007
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 4)
            Case 300008
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 5)
            Case 300009
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 6)
            Case 300010
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent AddBeibeobachtung(Me.Ort_UG.GUID_Ort, 7)


            ' Mirrors the flag pattern of 300011 to 300013, but uses Ort_UG's GUID_Ort.
            Case 300001
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent AddFFHBeobachtung(Me.Ort_UG.GUID_Ort, False, False)
            Case 300002
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent AddFFHBeobachtung(Me.Ort_UG.GUID_Ort, True, False)
            Case 300003
                If Me.Ort_UG Is Nothing Then Exit Sub
                RaiseEvent AddFFHBeobachtung(Me.Ort_UG.GUID_Ort, False, True)

            ' Row actions need exactly one selected row; no selection or several selected rows
            ' exit without a message. The edit and delete tags check CanEdit here and show a
            ' permission error, and the called methods check CanEdit again but exit silently. The
            ' info tags 400002, 400007 and 400005 do no permission check.
            Case 400001
                If Me.DataGrid_Bewertungen.SelectedRows.Count <> 1 Then Exit Sub
                If Me.CanEdit = False Then
                    Me._App.ShowMsgBox_Error("Sie besitzen keine Berechtigung für diese Aktion.")
                    Exit Sub
                End If

                Me.EditBemerkung(Me.DataGrid_Bewertungen.SelectedRows(0))
            Case 400004
                If Me.DataGrid_Bewertungen.SelectedRows.Count <> 1 Then Exit Sub
                If Me.CanEdit = False Then
                    Me._App.ShowMsgBox_Error("Sie besitzen keine Berechtigung für diese Aktion.")
                    Exit Sub
                End If

                Me.EditGutachterlichBegruendung(Me.DataGrid_Bewertungen.SelectedRows(0))
            Case 400002
                If Me.DataGrid_Bewertungen.SelectedRows.Count <> 1 Then Exit Sub
                Me.ShowParameterInfos(Me.DataGrid_Bewertungen.SelectedRows(0))
            Case 400007
                If Me.DataGrid_Bewertungen.SelectedRows.Count <> 1 Then Exit Sub
                Me.ShowParameterBewertungsInfo(Me.DataGrid_Bewertungen.SelectedRows(0))
            Case 400003
                If Me.DataGrid_Bewertungen.SelectedRows.Count <> 1 Then Exit Sub
                If Me.CanEdit = False Then
                    Me._App.ShowMsgBox_Error("Sie besitzen keine Berechtigung für diese Aktion.")
                    Exit Sub
                End If

                Me.DeleteBewertung(Me.DataGrid_Bewertungen.SelectedRows(0))

            ' 400006 is the only tag that works on DataGrid_Gesamtbewertung; every other row
            ' action reads DataGrid_Bewertungen.
            Case 400006
                If Me.DataGrid_Gesamtbewertung.SelectedRows.Count <> 1 Then Exit Sub
                If Me.CanEdit = False Then
                    Me._App.ShowMsgBox_Error("Sie besitzen keine Berechtigung für diese Aktion.")
                    Exit Sub
                End If

                Me.EditGutachterlichBegruendungGesamtbewertung(Me.DataGrid_Gesamtbewertung.SelectedRows(0))

            Case 400005
                If Me.DataGrid_Bewertungen.SelectedRows.Count <> 1 Then Exit Sub
                Me.ShowKBSLogs(Me.DataGrid_Bewertungen.SelectedRows(0))


        End Select
    End Sub


    ''' <summary>
    ''' Looks up the criterion item for the row's ID_KBS, builds an HTML page from its texts and
    ''' shows that page in a non-modal message window.
    ''' </summary>
    Private Sub ShowParameterBewertungsInfo(oRow As DataGridViewRow)

        Dim oStringBuilder As New System.Text.StringBuilder

        Dim oColValue As Object = Nothing

        ' NZ turns a null cell into "", which fails IsNumber, so a blank or non-numeric ID_KBS
        ' leaves before any item is created.
        oColValue = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("ID_KBS").Value, "")

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oColValue) = False Then Exit Sub

        Dim ID_KBS As Integer = CType(BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("ID_KBS").Value, ""), Integer)


        Dim _KBSItem = New clsFFHKBSItem(Me._App, ID_KBS)
        ' An item whose ID_KBS comes back as 0 is not shown, and no message appears.
        If _KBSItem.ID_KBS = 0 Then Exit Sub


        oStringBuilder.Append("<html lang=""de"">")
        oStringBuilder.Append("<head>")
        oStringBuilder.Append("<meta charset=""UTF-8"" />")
        oStringBuilder.Append("<style>")
        oStringBuilder.Append("body {font-family: Arial, sans-serif;background: #f7f7f7;margin: 5;padding: 5;color: #333;}")
        oStringBuilder.Append("header {background: #2c3e50;color: white;padding: 2rem;text-align: center;}")
        oStringBuilder.Append("h1 {margin: 0;font-size: 14pt;}")
        oStringBuilder.Append(".container {max-width: 800px;margin: 2rem auto;padding: 1rem;}")
        oStringBuilder.Append(".card {background: white;border-radius: 12px;padding: 1.5rem;margin-bottom: 1.5rem;box-shadow: 0 4px 10px rgba(0, 0, 0, 0.1);}")
        oStringBuilder.Append(".label {font-size: 1.6rem;font-weight: bold;color: #2c3e50;margin-bottom: 0.5rem;}")
        oStringBuilder.Append("p {line-height: 1.6;margin: 0.3rem 0 0;}")
        oStringBuilder.Append("</style>")
        oStringBuilder.Append("</head>")
        oStringBuilder.Append("<body>")
        oStringBuilder.Append("<div class=""container"">")
        oStringBuilder.Append("<div class=""card"">")
        ' The first card holds the criterion name, the description of its data type, and
        ' "Pflichtangabe" Ja or Nein, depending on whether IDs_Required_Text is non-blank after
        ' trimming.
        oStringBuilder.Append("<div class=""label"">" & _KBSItem.Kriterium & "</div>")
        oStringBuilder.Append("<p>")
        ' When Flag_Begruendung is set, the data type line also says that a justification is
        ' needed.
        If _KBSItem.Flag_Begruendung = True Then
            oStringBuilder.Append("Bewertungstyp: " & clsEnums.GetEnumDescription(_KBSItem.ID_DataType) & ", zusätzlich ist eine Begündung notwendig<br/>")
        Else
            oStringBuilder.Append("Bewertungstyp: " & clsEnums.GetEnumDescription(_KBSItem.ID_DataType) & "<br/>")
        End If
        If _KBSItem.IDs_Required_Text.Trim <> "" Then
            oStringBuilder.Append("Pflichtangabe: Ja<br/>")
        Else
            oStringBuilder.Append("Pflichtangabe: Nein<br/>")
        End If
        oStringBuilder.Append("</p>")


        ' The info card appears only when Kriterium_Info or Description is non-blank after
        ' trimming. Each paragraph is added only for its own non-blank text.
        If _KBSItem.Kriterium_Info.Trim <> "" OrElse _KBSItem.Description.Trim <> "" Then
            oStringBuilder.Append("<div class=""card"">")
            oStringBuilder.Append("<div class=""label"">Info zum Merkmal</div>")
            If _KBSItem.Kriterium_Info.Trim <> "" Then
                oStringBuilder.Append("<p>" & _KBSItem.Kriterium_Info & "</p>")
            End If
            If _KBSItem.Description.Trim <> "" Then
                oStringBuilder.Append("<p>" & _KBSItem.Description & "</p>")
            End If
            oStringBuilder.Append("</div>")
        End If

        ' Closes the first card, which opened before the criterion label, so the info card above
        ' is nested inside it.
        oStringBuilder.Append("</div>")


        ' The data types listed in the first Case (the Double and Text types without a rating, and
        ' Auswahl) get no A, B or C cards. Every other data type gets three cards with the item's
        ' A, B and C texts.
        Select Case _KBSItem.ID_DataType
            Case clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Auswahl, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Text_ohne_Bewertung, clsEnums.eFFHDataType.DT_Auswahl


            Case Else
                oStringBuilder.Append("<div class=""card"">")
                oStringBuilder.Append("<div class=""label"">A</div>")
                oStringBuilder.Append("<p>" & _KBSItem.A & "</p>")
                oStringBuilder.Append("</div>")
                oStringBuilder.Append("<div class=""card"">")
                oStringBuilder.Append("<div class=""label"">B</div>")
                oStringBuilder.Append("<p>" & _KBSItem.B & "</p>")
                oStringBuilder.Append("</div>")

                oStringBuilder.Append("<div class=""card"">")
                oStringBuilder.Append("<div class=""label"">C</div>")
                oStringBuilder.Append("<p>" & _KBSItem.C & "</p>")
                oStringBuilder.Append("</div>")
        End Select

        ' Closes the container div that opens right after body.
        oStringBuilder.Append("</div>")
        oStringBuilder.Append("</body>")
        oStringBuilder.Append("</html>")


        ' Only one info window is kept: an existing _FormInfo is closed before a new window
        ' replaces it, so repeated clicks don't stack windows.
        If Not Me._FormInfo Is Nothing Then
            Me._FormInfo.Close()
        End If

        Me._FormInfo = New NORNERIO.Standard.Components.Forms.frmShowMsg

        With Me._FormInfo
            .Text = Me.Application.Version.AppTitle
            .ShowIcon = False
            .MessageIcon = NORNERIO.Standard.Components.Forms.frmShowMsg.eIcon.Info
            .ShowInTaskbar = False
            .MessageText = oStringBuilder.ToString
            .FormBorderStyle = FormBorderStyle.Sizable
            .Size = New Drawing.Size(700, 800)
            .Owner = Me.Application.System.MainWindow
            .FormFooter.OKButtonVisible = False
            .FormFooter.CancelButtonText = "Schließen"
            ' Show is non-modal, so the handler returns while the window stays open. The reference
            ' stays in _FormInfo so that the next call can close it.
            .Show(Me.Application.System.MainWindow)
        End With

    End Sub

    ''' <summary>
    ''' Uses the same ID_KBS lookup and the same silent exits as ShowParameterBewertungsInfo. It
    ''' lists the item's fields in a property grid under one category and shows that grid in a modal
    ''' window.
    ''' </summary>
    Private Sub ShowParameterInfos(oRow As DataGridViewRow)

        Dim oColValue As Object = Nothing

        oColValue = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("ID_KBS").Value, "")

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oColValue) = False Then Exit Sub

        Dim ID_KBS As Integer = CType(BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("ID_KBS").Value, ""), Integer)


        Dim _KBSItem = New clsFFHKBSItem(Me._App, ID_KBS)
        If _KBSItem.ID_KBS = 0 Then Exit Sub


        Dim oForm = New NORNERIO.Standard.Components.Forms.frmShowProperties

        With oForm
            .IsDescriptionVisible = False
            .Heading = "Informationen zum Merkmal"
            .Text = _App.Version.AppTitle
            .Size = New System.Drawing.Size(500, 350)
            .ShowInTaskbar = False
            .Owner = Me.Application.System.MainWindow
        End With

        With oForm.PropertyGridEx
            .Items.Clear()
            .Font = _App.Optionen.ViewSettings.ListFont
            .Items.Add("ID_KBS", _KBSItem.ID_KBS, True, "Merkmalsinformationen", "", True)
            ' An ID_Mapping above 0 adds the mapped ID plus "Ja"; any other value adds only
            ' "Nein".
            If _KBSItem.ID_Mapping > 0 Then
                .Items.Add("ID_KBS (BfN)", _KBSItem.ID_Mapping, True, "Merkmalsinformationen", "", True)
                .Items.Add("BfN Merkmal", "Ja", True, "Merkmalsinformationen", "", True)
            Else
                .Items.Add("BfN Merkmal", "Nein", True, "Merkmalsinformationen", "", True)
            End If

            .Items.Add("ID_Art", _KBSItem.ID_Art, True, "Merkmalsinformationen", "", True)
            .Items.Add("ID_DataType", _KBSItem.ID_DataType, True, "Merkmalsinformationen", "", True)
            .Items.Add("Datentyp", clsEnums.GetEnumDescription(_KBSItem.ID_DataType), True, "Merkmalsinformationen", "", True)
            .Items.Add("Kategorie", _KBSItem.KBSGruppe, True, "Merkmalsinformationen", "", True)
            ' The validity years are listed only when positive, so 0 leaves that bound out of the
            ' grid.
            If _KBSItem.JahrVon > 0 Then
                .Items.Add("Gültig ab", _KBSItem.JahrVon, True, "Merkmalsinformationen", "", True)
            End If
            If _KBSItem.JahrBis > 0 Then
                .Items.Add("Gültig bis", _KBSItem.JahrBis, True, "Merkmalsinformationen", "", True)
            End If
            .Items.Add("Grenzwert A", _KBSItem.Grenze_A, True, "Merkmalsinformationen", "", True)
            .Items.Add("Grenzwert C", _KBSItem.Grenze_C, True, "Merkmalsinformationen", "", True)
            .Items.Add("Einheit", _KBSItem.Einheit, True, "Merkmalsinformationen", "", True)

            .Items.Add("ID_Sort", _KBSItem.ID_Sort, True, "Merkmalsinformationen", "", True)
            .Items.Add("ID_Wichtung", _KBSItem.ID_Wichtung, True, "Merkmalsinformationen", "", True)
            .Items.Add("Kriterium", _KBSItem.Kriterium, True, "Merkmalsinformationen", "", True)
            .Items.Add("Kriterium Info", _KBSItem.Kriterium_Info, True, "Merkmalsinformationen", "", True)
            .Items.Add("Wert A", _KBSItem.A, True, "Merkmalsinformationen", "", True)
            .Items.Add("Wert B", _KBSItem.B, True, "Merkmalsinformationen", "", True)
            .Items.Add("Wert C", _KBSItem.C, True, "Merkmalsinformationen", "", True)
            .Items.Add("Pflichtangaben", _KBSItem.IDs_Required_Text, True, "Merkmalsinformationen", "", True)
            ' IIf returns the text "Ja" or "Nein" from the flag; both branches are constant
            ' strings, so evaluating both has no side effect.
            .Items.Add("Begründung notwendig", IIf(_KBSItem.Flag_Begruendung = True, "Ja", "Nein"), True, "Merkmalsinformationen", "", True)

            ' The GUID_Bewertung row appears only when the grid row holds a non-empty GUID; a null
            ' cell becomes "" through NZ before the check. The value is shown through
            ' FormatGUID_Std.
            If BaseClasses.clsGlobalFunctions.GUID_Empty(BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("GUID_Bewertung").Value, "").ToString) = False Then
                .Items.Add("GUID_Bewertung", BaseClasses.clsGlobalFunctions.FormatGUID_Std(CStr(BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("GUID_Bewertung").Value, ""))), True, "Merkmalsinformationen", "", True)
            End If

            .ShowCustomProperties = True

            .Refresh()
        End With

        ' ShowDialog blocks until the window closes. A form shown modally is not disposed on
        ' close, so Dispose is called here to release it.
        oForm.ShowDialog()
        oForm.Dispose()


    End Sub

    ''' <summary>
    ''' Deletes the rating whose GUID_Bewertung is in the row. An empty GUID or any answer other
    ''' than Yes leaves the data untouched.
    ''' </summary>
    Private Sub DeleteBewertung(oRow As DataGridViewRow)
        If Me.CanEdit = False Then Exit Sub
        Dim sGUID_Bewertung As String

        sGUID_Bewertung = CType(BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("GUID_Bewertung").Value, ""), String)

        If BaseClasses.clsGlobalFunctions.GUID_Empty(sGUID_Bewertung) Then
            Exit Sub
        End If

        If MessageBox.Show("Möchten Sie die ausgewählte Bewertung wirklich löschen?", Me._App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub


        ' Store(False) runs only after the user confirms, and before the rating is loaded and
        ' deleted. Afterwards ReloadData_Bewertungen(True) rebuilds the grid instead of removing
        ' the row by hand.
        Me.Store(False)

        Dim oBewertung = New clsFFHBewertung(Me._App, sGUID_Bewertung)
        oBewertung.Delete()

        Me.ReloadData_Bewertungen(True)
    End Sub

    ''' <summary>
    ''' Edits the justification only for rows with a deviating rating. A null or zero
    ''' Bewertung_Gutachterlich_Grid shows an info message instead of the input form.
    ''' </summary>
    Private Sub EditGutachterlichBegruendung(oRow As DataGridViewRow)
        If Me.CanEdit = False Then Exit Sub

        If BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0) = 0 Then
            Me._App.ShowMsgBox_Info("Es wurde bisher keine gutachterliche Abweichung für dieses Merkmal erfasst.")
            Exit Sub
        End If

        Dim oFrmInput = New NORNERIO.Standard.Components.Forms.frmInputExt(Me._App.Version.AppTitle, "Begründung:", CType(BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, ""), String))

        With oFrmInput
            .IsShowHeader = True
            .HeaderText = "Begründung bearbeiten"
            .Height = 250
            ' The input form limits the justification to 4000 characters; the result is written
            ' only to the grid cell, not saved in this method.
            .MaxLength = 4000
        End With

        ' Cancel, or any result other than OK, leaves the cell unchanged and skips the refresh
        ' calls.
        If oFrmInput.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        oRow.Cells("Gutachterlich_Begruendung_Grid").Value = oFrmInput.Value
        ' RefreshRowStyle(False) is the call used for DataGrid_Bewertungen rows; the
        ' Gesamtbewertung editor passes True.
        Me.RefreshRowStyle(False)

        Me.RefreshStatusBar()
    End Sub


    ''' <summary>
    ''' Follows the same flow as EditGutachterlichBegruendung, but on a DataGrid_Gesamtbewertung
    ''' row, with its own info text and with RefreshRowStyle(True).
    ''' </summary>
    Private Sub EditGutachterlichBegruendungGesamtbewertung(oRow As DataGridViewRow)
        If Me.CanEdit = False Then Exit Sub

        If BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0) = 0 Then
            Me._App.ShowMsgBox_Info("Es wurde bisher keine gutachterliche Abweichung für diese Gesamtbewertung erfasst.")
            Exit Sub
        End If

        Dim oFrmInput = New NORNERIO.Standard.Components.Forms.frmInputExt(Me._App.Version.AppTitle, "Begründung:", CType(BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, ""), String))


        With oFrmInput
            .IsShowHeader = True
            .HeaderText = "Begründung bearbeiten"
            .Height = 250
            .MaxLength = 4000
        End With

        If oFrmInput.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        oRow.Cells("Gutachterlich_Begruendung_Grid").Value = oFrmInput.Value
        Me.RefreshRowStyle(True)

        Me.RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' Unlike the justification editors, this method needs no deviating rating and sets no
    ''' MaxLength on the input form. An OK result overwrites Bemerkung_Grid in the grid.
    ''' </summary>
    Private Sub EditBemerkung(oRow As DataGridViewRow)
        If Me.CanEdit = False Then Exit Sub

        Dim oFrmInput = New NORNERIO.Standard.Components.Forms.frmInputExt(Me._App.Version.AppTitle, "Bemerkung:", CType(BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Bemerkung_Grid").Value, ""), String))

        With oFrmInput
            .IsShowHeader = True
            .HeaderText = "Bemerkung bearbeiten"
            .Height = 250
        End With

        If oFrmInput.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        oRow.Cells("Bemerkung_Grid").Value = oFrmInput.Value
        Me.RefreshRowStyle(False)

        Me.RefreshStatusBar()
    End Sub

#End Region

#Region "Public"

    ''' <summary>
    ''' Needs a nonzero ID_Art and a non-empty GUID_Ort_UG, then opens frmShowFFHBewertungen
    ''' non-modally, owned by the main window, with the application, the state from
    ''' Application.System, GUID_Ort and ID_Art.
    ''' </summary>
    Public Sub ShowOtherData()

        If Me.ID_Art = 0 Then Exit Sub
        If BaseClasses.clsGlobalFunctions.GUID_Empty(Me.GUID_Ort_UG) Then Exit Sub

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim oForm = New frmShowFFHBewertungen

        With oForm
            .Application = Me.Application
            .Bundesland = Me.Application.System.Bundesland
            .GUID_Ort = Me.GUID_Ort
            .ID_Art = Me.ID_Art
            .Show(Me._App.System.MainWindow)
        End With

    End Sub

    ''' <summary>
    ''' Needs a nonzero ID_Art and Jahr and a non-empty GUID_Ort_UG, then builds the registration
    ''' form PDF for that area. A Nothing result shows a warning instead of the viewer.
    ''' </summary>
    Public Sub ShowRegistrationForm()

        If Me.ID_Art = 0 Then Exit Sub
        If Me.Jahr = 0 Then Exit Sub
        If BaseClasses.clsGlobalFunctions.GUID_Empty(Me.GUID_Ort_UG) Then Exit Sub

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim oReportGen As New clsFFHRegistrationFormPDF(Me.Application)

        Dim oPDFDocument As Syncfusion.Pdf.PdfDocument

        With oReportGen
            .ID_Art = Me.ID_Art
            .Jahr = Me.Jahr
            .GUID_Ort = Me.GUID_Ort_UG
            oPDFDocument = .GetPDFDocumentEx()
        End With

        If oPDFDocument Is Nothing Then
            ' The cursor is reset before the warning so that the message box doesn't appear under
            ' the wait cursor.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MessageBox.Show("Der Erfassungsbogen konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim oFormPDFViewer = New NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)

        With oFormPDFViewer
            .Text = _App.Version.AppTitle
            .ShowIcon = False
            .Owner = Me._App.System.MainWindow
            .ShowInTaskbar = False
            ' The viewer is shown first and the document is loaded into it afterwards, and only
            ' then is the cursor reset.
            .Show()
            .LoadDocument(oPDFDocument)
            Cursor.Current = Cursors.Default
        End With

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Follows the same checks and flow as ShowRegistrationForm, but uses clsFFHSummaryPDF, which
    ''' receives Application through a property instead of its constructor.
    ''' </summary>
    Public Sub ShowFFHPDF()

        If Me.ID_Art = 0 Then Exit Sub
        If Me.Jahr = 0 Then Exit Sub
        If BaseClasses.clsGlobalFunctions.GUID_Empty(Me.GUID_Ort_UG) Then Exit Sub


        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim oReportGen As New clsFFHSummaryPDF
        Dim oPDFDocument As Syncfusion.Pdf.PdfDocument

        With oReportGen
            .Application = Me.Application
            .ID_Art = Me.ID_Art
            .Jahr = Me.Jahr
            .GUID_Ort = Me.GUID_Ort_UG
            oPDFDocument = .GetPDFDocumentEx()
        End With

        ' A Nothing document means the summary could not be built, so the method resets the cursor
        ' and warns instead of opening the viewer.
        If oPDFDocument Is Nothing Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MessageBox.Show("Die Zusammenfassung konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If


        Dim oFormPDFViewer = New NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)

        With oFormPDFViewer
            .Text = _App.Version.AppTitle
            .ShowIcon = False
            .ShowInTaskbar = False
            .Owner = Me.Application.System.MainWindow
            .Show()
            .LoadDocument(oPDFDocument)
            Cursor.Current = Cursors.Default
        End With

        System.Windows.Forms.Cursor.Current = Cursors.Default


    End Sub
#End Region

End Class
