' Sets up the species pickers (txtArt, txtArtExtended) of the observation control and narrows the
' lookup lists for behaviour, evidence type, reproduction and unit to the entries that are still
' valid. CheckComboArt builds a row filter from the options, the Bundesland and the selected group
' or special group. It also builds a key from the same inputs and keeps it in txtArt.Tag, so the
' data table is reloaded only when that key changes or the cached dataset is stale.
' CheckComboArtExtended fills txtArtExtended with either the unit list or a species list,
' depending on the kind of ID_Art. SetCheckRefItemsValid reads the current values of both pickers
' to choose which reference items to exclude.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.Standard.BaseClasses

Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl

    'global mandatory variables

    'global optional variables



#Region "private methods"

    ''' <summary>
    ''' The two If blocks are tested separately, and each one ends by setting txtArtExtended.Value.
    ''' txtArtExtended.Tag records what is loaded: 0 means the unit list, and a category number
    ''' means a species list loaded for that category.
    ''' </summary>
    Private Sub CheckComboArtExtended(ByVal ID_Art As Integer, Optional ByVal sValue As String = "")
        Dim sDisplayMember As String = ""

        Dim lstFields As New List(Of String)

        'code für Platzhalter Arten für Eintrag
        If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsDummyArt(ID_Art) Then
            ' A nonzero Tag means a species list is loaded, so it is cleared before the unit list
            ' is added.
            If txtArtExtended.DataTable IsNot Nothing AndAlso CInt(txtArtExtended.Tag) <> 0 Then txtArtExtended.ClearDataTable()
            ' The unit dataset is refreshed before StdDataTable is asked for it below.
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Einheit)


            lstFields.Clear()
            lstFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit))
            With txtArtExtended
                .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Einheit, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit), lstFields)
                .IsShowAllIfOnlyOneLeft = True
            End With

            With txtArtExtended
                ' Tag 0 marks the unit list; the Tag checks on this line's counterparts (the clear
                ' step above and the category comparison below) rely on it.
                .Tag = 0
                If .MustRefresh Then
                    .Refresh()
                End If
                .Value = sValue
            End With
        End If

        'wenn die Code mit 10000000 oder 9999990 beginnt müssen die entsprechnden Arten angezeigt werden
        If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsNegativnachweis(ID_Art) Or NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsNichtKartiert(ID_Art) Then
            ' An empty or non-numeric value becomes "0", so the lookup and assignment below always
            ' get a numeric key; for example, "abc" becomes "0".
            If sValue.Trim = "" Then sValue = "0"
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"

            ' If the category's species dataset is not cached or its key has changed, the current
            ' table is dropped so it gets rebuilt.
            If Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
                txtArtExtended.ClearDataTable()
            End If

            If txtArtExtended.DataTable IsNot Nothing Then
                ' A table that was loaded for a different category, or the unit list with Tag 0,
                ' is discarded.
                If CInt(txtArtExtended.Tag) <> _Beobachtung.ID_Kategorie Then txtArtExtended.ClearDataTable()
            End If

            sDisplayMember = "Art_User_Display"

            ' The filter "ID_Art < 9999990" leaves out every species row whose ID is 9999990 or
            ' higher.
            If txtArtExtended.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
                lstFields.Clear()
                lstFields.Add(sDisplayMember)
                With txtArtExtended
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie), True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, "ID_Art < 9999990", ""), sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)), lstFields)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' The existing table is reused; only the visible column is reset and any added
                ' values are cleared.
                lstFields.Clear()
                lstFields.Add(sDisplayMember)
                txtArtExtended.VisibleColumns = lstFields

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArtExtended.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie))
            End If
            If txtArtExtended.DisplayMember <> sDisplayMember Then txtArtExtended.DisplayMember = sDisplayMember

            ' If sValue is not in the table yet, it is added, so the value assigned below has a
            ' matching entry.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArtExtended.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie), sValue) Then

                _App.NetObjects.ComboBoxDatasets.AddValue(txtArtExtended.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie), sValue)
            End If

            With txtArtExtended
                .Tag = _Beobachtung.ID_Kategorie
                If .MustRefresh Then
                    .Refresh()
                End If
                .Value = sValue
            End With
        End If
    End Sub

    ''' <summary>
    ''' Fills txtArt with the species allowed under the current options and group selection,
    ''' rebuilding its table only when needed, and then selects sValue.
    ''' </summary>
    Private Sub CheckComboArt(ByVal sValue As String)
        Dim pSql As StringBuilder
        Dim sCodeCompare As String = ""
        Dim sBL_Display As String = ""
        Dim sDisplayMember As String = ""
        Dim lGruppe As Integer = 0
        Dim lstFields As New List(Of String)
        Dim sText As String = ""
        Dim eDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp = Nothing

        ' Without an observation there is no category, so nothing is loaded.
        If _Beobachtung Is Nothing Then Exit Sub

        If Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
            txtArt.ClearDataTable()
        End If

        pSql = New StringBuilder
        ' The base filter comes from the species-type option and may be empty, which decides
        ' whether the group clauses below are joined with AND.
        pSql.Append(Optionen.Options.ID_Artentyp_Where_Clause)

        ' sBL_Display is used only in the cache key; the actual restriction is the appended column
        ' test, such as BL9=True.
        If (Optionen.Options.IsOnlyBundeslandArten) Then
            sBL_Display = CInt(_App.System.Bundesland).ToString()
            pSql.Append(" AND BL" & _App.System.Bundesland & "=True")
        Else
            sBL_Display = "20016"
        End If

        ' The key holds every input that changes the filter. For example, category 2, group 5, no
        ' special group, Bundesland 9 and species types 1 to 3 give "2-5-0-9-1-3".
        sCodeCompare = _Beobachtung.ID_Kategorie & "-" & _New_ID_Gruppe & "-" & _New_ID_SpezielleGruppe & "-" & sBL_Display & "-" & _App.Optionen.Options.Min_ID_Artentyp & "-" & _App.Optionen.Options.Max_ID_Artentyp

        If txtArt.DataTable IsNot Nothing Then
            If txtArt.Tag.ToString <> sCodeCompare Then txtArt.ClearDataTable()
        End If

        sDisplayMember = "Art_User_Display"

        ' A regular group keeps its own species plus three computed IDs. For example, if lGruppe
        ' is 3, the extra IDs are 9999993, 10000003 and 10000013. The OR is put in parentheses
        ' after AND so it cannot widen the base filter.
        If _New_ID_Gruppe > 0 Then
            _App.NetObjects.ComboBoxDatasets.ID_Parent = 0
            lGruppe = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Kategorie", "tblArtengruppen", "ID_Gruppe=" & _New_ID_Gruppe, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            If pSql.Length > 0 Then
                pSql.Append(" AND (ID_Gruppe=" & _New_ID_Gruppe & " OR ID_Art IN (" & 9999990 + lGruppe & "," & 10000000 + lGruppe & "," & 10000010 + lGruppe & "))")
            Else
                pSql.Append("ID_Gruppe=" & _New_ID_Gruppe & " OR ID_Art IN (" & 9999990 + lGruppe & "," & 10000000 + lGruppe & "," & 10000010 + lGruppe & ")")
            End If

            eDatasetTyp = _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)

        ElseIf _New_ID_SpezielleGruppe > 0 Then
            _App.NetObjects.ComboBoxDatasets.ID_Parent = _New_ID_SpezielleGruppe
            lGruppe = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Kategorie", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & _New_ID_SpezielleGruppe, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            If pSql.Length > 0 Then
                pSql.Append(" AND (Anzahl > 0 OR ID_Art IN (" & 9999990 + lGruppe & "," & 10000000 + lGruppe & "," & 10000010 + lGruppe & "))")
            Else
                pSql.Append("Anzahl > 0 OR ID_Art IN (" & 9999990 + lGruppe & "," & 10000000 + lGruppe & "," & 10000010 + lGruppe & ")")
            End If

            eDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.ArtenSpezielleArtengruppe
        Else
            _App.NetObjects.ComboBoxDatasets.ID_Parent = 0
            eDatasetTyp = _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)
        End If

        If txtArt.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(eDatasetTyp) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
            lstFields.Clear()
            lstFields.Add(sDisplayMember)
            With txtArt
                .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eDatasetTyp, True, _Beobachtung.ID_Kategorie, clsEnums.eAddInType.Unbekannt, pSql.ToString, ""), sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(eDatasetTyp), lstFields)
                .IsShowAllIfOnlyOneLeft = True
            End With
        Else
            lstFields.Clear()
            lstFields.Add(sDisplayMember)
            txtArt.VisibleColumns = lstFields

            _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, eDatasetTyp)
        End If

        If txtArt.DisplayMember <> sDisplayMember Then txtArt.DisplayMember = sDisplayMember

        ' Makes sure sValue has a row in the table, so the assignment below finds it.
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArt.DataTable, eDatasetTyp, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtArt.DataTable, eDatasetTyp, sValue)
        End If

        With txtArt
            .ListTimerInterval = 400
            ' The key stored here is compared with the new key on the next call to decide whether
            ' the table is kept.
            .Tag = sCodeCompare
            If .MustRefresh Then
                .Refresh()
            End If
            .Value = sValue
        End With

    End Sub

    ''' <summary>
    ''' For each reference list, builds a DataFilter that excludes the items InvalidRefListItems
    ''' reports as invalid for the current category, group, species and Bundesland.
    ''' </summary>
    Private Sub SetCheckRefItemsValid()
        Dim pList As List(Of Integer)
        Dim pSQL As New StringBuilder
        Dim lID_Art As Int32 = 0
        Dim lID_Gruppe As Int32 = 0

        ' A non-numeric species value leaves lID_Art at 0, so the group is used instead.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value.Trim) Then lID_Art = CInt(txtArt.Value)
        If lID_Art > 0 Then
            ' If the chosen ID is one of the special kinds and txtArtExtended holds a number, that
            ' number replaces it. Each of the three checks tests the ID as the previous line left
            ' it.
            If _App.NetObjects.Functions.IsNegativNachweis(lID_Art) And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArtExtended.Value.Trim) Then lID_Art = CInt(txtArtExtended.Value)
            If _App.NetObjects.Functions.IsNichtKartiert(lID_Art) And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArtExtended.Value.Trim) Then lID_Art = CInt(txtArtExtended.Value)
            If _App.NetObjects.Functions.IsDummyArt(lID_Art) And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArtExtended.Value.Trim) Then lID_Art = CInt(txtArtExtended.Value.Trim)
        Else
            ' Only with no species selected is the group passed, so the lookup uses either the
            ' species or the group, never both.
            lID_Gruppe = _New_ID_Gruppe
        End If

        'Verhalten
        pSQL.Clear()
        ' Each invalid ID adds a clause joined by AND. For example, {4, 7} gives "ID_Verhalten <>
        ' 4 AND ID_Verhalten <> 7", while an empty list leaves the filter empty and shows all
        ' items.
        pList = _App.NetObjects.InvalidRefListItems.GetInvalidItems(eTables.tblVerhalten, ID_Kategorie, lID_Gruppe, lID_Art, _App.System.Bundesland)

        For Each l As Int32 In pList
            If pSQL.Length > 0 Then pSQL.Append(" AND ")
            pSQL.Append("ID_Verhalten <> " & l)
        Next

        txtVerhalten.DataFilter = pSQL.ToString

        'NAchweistyp
        pSQL.Clear()
        pList = _App.NetObjects.InvalidRefListItems.GetInvalidItems(eTables.tblNachweistyp, ID_Kategorie, lID_Gruppe, lID_Art, _App.System.Bundesland)

        For Each l As Int32 In pList
            If pSQL.Length > 0 Then pSQL.Append(" AND ")
            pSQL.Append("ID_Nachweistyp <> " & l)
        Next

        txtNachweistyp.DataFilter = pSQL.ToString

        'Reproduktionscodes überprüfen
        pSQL.Clear()
        ' The same exclusion pattern is applied to the reproduction codes.
        pList = _App.NetObjects.InvalidRefListItems.GetInvalidItems(eTables.tblReproduktion, ID_Kategorie, lID_Gruppe, lID_Art, _App.System.Bundesland)

        For Each l As Int32 In pList
            If pSQL.Length > 0 Then pSQL.Append(" AND ")
            pSQL.Append("ID_Reproduktion <> " & l)
        Next

        txtReproduktion.DataFilter = pSQL.ToString

        'einheiten überprüfen
        pSQL.Clear()
        ' The same exclusion pattern is applied to the units, keyed on ID_Einheit.
        pList = _App.NetObjects.InvalidRefListItems.GetInvalidItems(eTables.tblEinheiten, ID_Kategorie, lID_Gruppe, lID_Art, _App.System.Bundesland)

        For Each l As Int32 In pList
            If pSQL.Length > 0 Then pSQL.Append(" AND ")
            pSQL.Append("ID_Einheit <> " & l)
        Next

        txtEinheit.DataFilter = pSQL.ToString

    End Sub

#End Region

End Class
