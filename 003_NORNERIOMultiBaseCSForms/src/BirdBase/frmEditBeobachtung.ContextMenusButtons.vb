' Handles the context-menu commands and helper dialogs of the observation edit form. Menu_Clicked
' reads the numeric Tag of the clicked menu item and dispatches it: some tags act directly (a date
' shortcut, a clipboard copy), and the rest call one of the private helpers here. The helpers open
' a search or edit dialog, write the choice into the Beobachtung object or a combo box, and then
' reload the affected grid. The three SetVerweise methods share one pattern: wait cursor, a
' single-select list dialog, then an update for each row selected in the nest-reference grid. The
' _frmCreateBeobachtung and _frmSearchRing dialogs are created once and reused, while EditOrt
' replaces _EditOrt with a new form on every call.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping

Namespace BirdBase
Partial Public Class frmEditBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Passed as the module argument to StdDataTable when each bulk-set dialog loads its list.
    ''' </summary>
    Const cID_Modul As Integer = 14 'BirdBase-Modul

#Region "ContextMenus und Buttons"

    ''' <summary>
    ''' Shared click handler for the form's context-menu items; the action is chosen only by the
    ''' item's Tag, so a new menu entry needs a unique numeric Tag and a matching Case here.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)

        Dim intValue As Object = Nothing

        ' A sender that is not a ToolStripMenuItem leaves intValue as Nothing, so the IsNumber
        ' check below decides whether anything runs.
        Dim item As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If item IsNot Nothing Then
            intValue = item.Tag
        End If

        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(intValue) Then Exit Sub

        ' Tags are grouped by range: 100xxx date field, 200xxx clipboard and observer actions,
        ' 700xxx places, 400xxx aliases, 500xxx and 900xxx new references, 600xxx linking an
        ' existing observation, 800xxx bulk updates. A numeric tag not listed matches no Case and
        ' does nothing.
        Select Case CInt(intValue)

            Case 100003
                ' Fills the date field with the current time as text in day.month.year hour:minute
                ' form; tag 100001 writes the date only.
                txtDatum.Value = Now.ToString("dd.MM.yyyy HH:mm")

            Case 100001
                txtDatum.Value = Now.ToString("dd.MM.yyyy")

            Case 100002
                ShowDatePicker()

            Case 200002
                ' The clipboard is cleared first, so when the observation has no GUID it ends up
                ' empty instead of keeping older content.
                Clipboard.Clear()
                If Beobachtung IsNot Nothing AndAlso clsGlobalFunctions.NZ(Beobachtung.GUID_Daten, "").ToString <> "" Then
                    Clipboard.SetText(clsGlobalFunctions.NZ(Beobachtung.GUID_Daten, ""))
                End If

            Case 200001
                ' Same pattern as the GUID copy: an empty or missing Aktenzeichen leaves the
                ' clipboard empty.
                Clipboard.Clear()
                If Beobachtung IsNot Nothing AndAlso clsGlobalFunctions.NZ(Beobachtung.Aktenzeichen, "").ToString <> "" Then
                    Clipboard.SetText(clsGlobalFunctions.NZ(Beobachtung.Aktenzeichen, ""))
                End If

            Case 200004
                CreateBeobachter()

            Case 200005
                RefreshComboBoxen()


            Case 700001
                CreateOrt(True)

            Case 700003
                CreateOrt(False)

            Case 700002
                EditOrt()


                'Alias #########################################################################

            Case 400003
                ' The first three alias tags pass True for IsHomeZentrale and tags 400004 to
                ' 400006 repeat the same alias types with False.
                AddAlias(clsEnums.eAliasTyp.VerweisBeobachter, True)

            Case 400001
                AddAlias(clsEnums.eAliasTyp.Umberingung, True)

            Case 400002
                AddAlias(clsEnums.eAliasTyp.Zusatzring, True)


            Case 400006
                AddAlias(clsEnums.eAliasTyp.VerweisBeobachter, False)

            Case 400004
                AddAlias(clsEnums.eAliasTyp.Umberingung, False)

            Case 400005
                AddAlias(clsEnums.eAliasTyp.Zusatzring, False)


                'Verweise #####################################################################

            Case 500001
                ' In the 500xxx block, odd tags pass True as the third argument and even tags
                ' False. The fourth argument is True exactly when the second type is Jungvogel;
                ' for example, tag 500007 passes Altvogel, Jungvogel, True, True.
                CreateVerweis(clsEnums.eVerweisTyp.Jungvogel, clsEnums.eVerweisTyp.Jungvogel, True, True)
            Case 500003
                CreateVerweis(clsEnums.eVerweisTyp.Altvogel, clsEnums.eVerweisTyp.Altvogel, True, False)
            Case 500005
                CreateVerweis(clsEnums.eVerweisTyp.Jungvogel, clsEnums.eVerweisTyp.Altvogel, True, False)
            Case 500007
                CreateVerweis(clsEnums.eVerweisTyp.Altvogel, clsEnums.eVerweisTyp.Jungvogel, True, True)

            Case 500002
                CreateVerweis(clsEnums.eVerweisTyp.Jungvogel, clsEnums.eVerweisTyp.Jungvogel, False, True)
            Case 500004
                CreateVerweis(clsEnums.eVerweisTyp.Altvogel, clsEnums.eVerweisTyp.Altvogel, False, False)
            Case 500006
                CreateVerweis(clsEnums.eVerweisTyp.Jungvogel, clsEnums.eVerweisTyp.Altvogel, False, False)
            Case 500008
                CreateVerweis(clsEnums.eVerweisTyp.Altvogel, clsEnums.eVerweisTyp.Jungvogel, False, True)


            ' Links an existing observation instead of creating one; the first type is used for
            ' this observation and the second for the linked one.
            Case 600001
                SelectVerweis(clsEnums.eVerweisTyp.Jungvogel, clsEnums.eVerweisTyp.Jungvogel)
            Case 600002
                SelectVerweis(clsEnums.eVerweisTyp.Altvogel, clsEnums.eVerweisTyp.Altvogel)
            Case 600003
                SelectVerweis(clsEnums.eVerweisTyp.Jungvogel, clsEnums.eVerweisTyp.Altvogel)
            Case 600004
                SelectVerweis(clsEnums.eVerweisTyp.Altvogel, clsEnums.eVerweisTyp.Jungvogel)

            Case 900001
                ' Mirrors the 500xxx block argument for argument, but calls CreateVerweisInfo.
                CreateVerweisInfo(clsEnums.eVerweisTyp.Jungvogel, clsEnums.eVerweisTyp.Jungvogel, True, True)
            Case 900003
                CreateVerweisInfo(clsEnums.eVerweisTyp.Altvogel, clsEnums.eVerweisTyp.Altvogel, True, False)
            Case 900005
                CreateVerweisInfo(clsEnums.eVerweisTyp.Jungvogel, clsEnums.eVerweisTyp.Altvogel, True, False)
            Case 900007
                CreateVerweisInfo(clsEnums.eVerweisTyp.Altvogel, clsEnums.eVerweisTyp.Jungvogel, True, True)

            Case 900002
                CreateVerweisInfo(clsEnums.eVerweisTyp.Jungvogel, clsEnums.eVerweisTyp.Jungvogel, False, True)
            Case 900004
                CreateVerweisInfo(clsEnums.eVerweisTyp.Altvogel, clsEnums.eVerweisTyp.Altvogel, False, False)
            Case 900006
                CreateVerweisInfo(clsEnums.eVerweisTyp.Jungvogel, clsEnums.eVerweisTyp.Altvogel, False, False)
            Case 900008
                CreateVerweisInfo(clsEnums.eVerweisTyp.Altvogel, clsEnums.eVerweisTyp.Jungvogel, False, True)

            Case 800002
                SetVerweiseAlter()
            Case 800001
                SetVerweiseGeschlecht()
            Case 800003
                SetVerweiseFundtyp()

        End Select


    End Sub

    ''' <summary>
    ''' Resets the combo data tables and then passes each combo its own current Value to CheckCombo,
    ''' so the existing selections are handed back in after the reset.
    ''' </summary>
    Private Sub RefreshComboBoxen()

        ResetComboDataTables()

        CheckCombo(txtBeringer, txtBeringer.Value)
        CheckCombo(txtGenauigkeitDatum, txtGenauigkeitDatum.Value)
        CheckCombo(txtHerkunft, txtHerkunft.Value)
        CheckCombo(txtArt, txtArt.Value)
        CheckCombo(txtAlter, txtAlter.Value)
        CheckCombo(txtGeschlecht, txtGeschlecht.Value)
        CheckCombo(txtWirtsvogel, txtWirtsvogel.Value)

        ' Beobachtung is dereferenced without a null check, so this must only run once an
        ' observation is loaded. Beringung observations use the controls ending in B; every other
        ' fund type uses the W controls plus the ring-number verification combo.
        Select Case Beobachtung.ID_FundTyp

            Case clsEnums.eFundTyp.Beringung
                CheckCombo(txtBStatus1B, txtBStatus1B.Value)
                CheckCombo(txtBrutstatusB, txtBrutstatusB.Value)
                CheckCombo(txtBStatus3B, txtBStatus3B.Value)
                CheckCombo(txtBStatus4B, txtBStatus4B.Value)
                CheckCombo(txtQualitaetB, txtQualitaetB.Value)

            Case Else
                CheckCombo(txtBrutstatusW, txtBrutstatusW.Value)
                CheckCombo(txtFundstatusW, txtFundstatusW.Value)
                CheckCombo(txtFundursacheW, txtFundursacheW.Value)
                CheckCombo(txtQualitaetW, txtQualitaetW.Value)
                CheckCombo(txtFundzustandW, txtFundzustandW.Value)

                CheckCombo(txtVerifikationRingnummer, txtVerifikationRingnummer.Value)

        End Select

        CheckCombo(txtSonderkennzeichenInhalt, txtSonderkennzeichenInhalt.Value)
        CheckCombo(txtSonderkennzeichenArt, txtSonderkennzeichenArt.Value)
        CheckCombo(txtBearbeitungsstatus, txtBearbeitungsstatus.Value)
        CheckCombo(txtToleranz, txtToleranz.Value)


    End Sub

#Region "BUG: 1393"


    ''' <summary>
    ''' Asks for one age and applies it to every row selected in the nest-reference grid except the
    ''' row that is this observation itself.
    ''' </summary>
    Private Sub SetVerweiseAlter()

        Dim frmSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        Dim datasetAlter As DataTable

        Dim ID_Alter As Integer
        Dim Zentrale As String
        Dim Ringserie As String
        Dim Ringnummer As String
        Dim Ringnummer_Check As clsBirdBaseRingnummer

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor paint before the list data is loaded.
        System.Windows.Forms.Application.DoEvents()

        datasetAlter = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Alter, True, 4, cID_Modul, "", "")

        _App.NetObjects.Functions.SetStyle_ListSearch(frmSearch, _App)

        With frmSearch
            .ExcludeSearchColumns.Clear()
            .ExcludeSearchColumns.Add("ID_Alter")
            .Datatable = datasetAlter
            .IndexColumn = "ID_Alter"
            .HeaderTitle = "Alter auswählen"
            .Text = "MultiBaseCS"
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Altersdefinition")
            .VisibleColumns.Add("Euring")
            .MultiSelect = False
        End With

        ' On cancel the cursor is restored here, because the normal restore at the end of the
        ' method is skipped.
        If frmSearch.ShowDialog(Me) <> DialogResult.OK Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        ' SelectedValue holds the value of the IndexColumn, so with single selection this is the
        ' chosen ID_Alter.
        ID_Alter = CInt(frmSearch.SelectedValue)

        ' One ring-number object is created and refilled through SetData for each row instead of
        ' being created per row.
        Ringnummer_Check = New clsBirdBaseRingnummer(_App)

        For Each row As Syncfusion.Grouping.SelectedRecord In CType(Me.GridGroupingControlNestVerweise.Table, Syncfusion.Grouping.Table).SelectedRecords

            Zentrale = CStr(row.Record.GetData().Item("Zentrale"))
            Ringserie = CStr(row.Record.GetData().Item("Ringserie"))
            Ringnummer = CStr(row.Record.GetData().Item("Ringnummer"))


            ' Rows whose Zentrale, Ringserie and Ringnummer all equal this observation's ring are
            ' skipped, so only the linked observations are changed.
            If Zentrale = _Beobachtung.Zentrale And Ringserie = _Beobachtung.Ringserie And Ringnummer = _Beobachtung.Ringnummer Then
                'ok
            Else
                ' Grid rows hold the Zentrale code, which ZentraleByCode turns into the GUID that
                ' SetData expects.
                Ringnummer_Check.SetData(_App.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).GUID_Zentrale, Ringserie, Ringnummer)
                Beobachtung.SetVerweisAlter(Ringnummer_Check, ID_Alter)
            End If

        Next

        ' Reloads the grid once after the whole loop so it shows the new values.
        ReloadDataVerweise()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

    End Sub


    ''' <summary>
    ''' Same flow as SetVerweiseAlter, but the chosen fund type is applied to the selected linked
    ''' observations.
    ''' </summary>
    Private Sub SetVerweiseFundtyp()

        Dim frmSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        Dim datasetFundtyp As DataTable

        Dim ID_Fundtyp As Integer
        Dim Zentrale As String
        Dim Ringserie As String
        Dim Ringnummer As String
        Dim Ringnummer_Check As clsBirdBaseRingnummer

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' The filter string limits the offered rows to two ID_URef values.
        datasetFundtyp = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FundTyp, True, 4, cID_Modul, "ID_URef=540 OR ID_URef=542", "")

        _App.NetObjects.Functions.SetStyle_ListSearch(frmSearch, _App)

        With frmSearch
            .ExcludeSearchColumns.Clear()
            .ExcludeSearchColumns.Add("ID_URef")
            .Datatable = datasetFundtyp
            .IndexColumn = "ID_URef"
            .HeaderTitle = "Fundtyp auswählen"
            .Text = "MultiBaseCS"
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("ItemValue")
            ' Shows the generic ItemValue column under the caption Fundtyp.
            .ColumnCaptions.Add("ItemValue", "Fundtyp")
            .MultiSelect = False
        End With

        If frmSearch.ShowDialog(Me) <> DialogResult.OK Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        ID_Fundtyp = CInt(frmSearch.SelectedValue)
        Ringnummer_Check = New clsBirdBaseRingnummer(_App)

        For Each row As Syncfusion.Grouping.SelectedRecord In CType(Me.GridGroupingControlNestVerweise.Table, Syncfusion.Grouping.Table).SelectedRecords

            Zentrale = CStr(row.Record.GetData().Item("Zentrale"))
            Ringserie = CStr(row.Record.GetData().Item("Ringserie"))
            Ringnummer = CStr(row.Record.GetData().Item("Ringnummer"))


            If Zentrale = _Beobachtung.Zentrale And Ringserie = _Beobachtung.Ringserie And Ringnummer = _Beobachtung.Ringnummer Then
                'ok
            Else
                Ringnummer_Check.SetData(_App.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).GUID_Zentrale, Ringserie, Ringnummer)
                ' The selected integer is cast to eFundTyp without a range check; it can only be
                ' one of the filtered list rows.
                Beobachtung.SetVerweisFundtyp(Ringnummer_Check, CType(ID_Fundtyp, clsEnums.eFundTyp))
            End If

        Next

        ReloadDataVerweise()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()


    End Sub


    ''' <summary>
    ''' Same flow as SetVerweiseAlter, applying the chosen sex to the selected linked observations.
    ''' </summary>
    Private Sub SetVerweiseGeschlecht()

        Dim frmSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        Dim datasetGeschlecht As DataTable

        Dim ID_Geschlecht As Integer
        Dim Zentrale As String
        Dim Ringserie As String
        Dim Ringnummer As String
        Dim Ringnummer_Check As clsBirdBaseRingnummer

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        datasetGeschlecht = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht, True, 4, cID_Modul, "", "")

        _App.NetObjects.Functions.SetStyle_ListSearch(frmSearch, _App)

        With frmSearch
            .ExcludeSearchColumns.Clear()
            .ExcludeSearchColumns.Add("ID_Geschlecht")
            .Datatable = datasetGeschlecht
            .IndexColumn = "ID_Geschlecht"
            .HeaderTitle = "Geschlecht auswählen"
            .Text = "MultiBaseCS"
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Geschlecht")
            .MultiSelect = False
        End With

        If frmSearch.ShowDialog(Me) <> DialogResult.OK Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        ID_Geschlecht = CInt(frmSearch.SelectedValue)
        Ringnummer_Check = New clsBirdBaseRingnummer(_App)

        For Each row As Syncfusion.Grouping.SelectedRecord In CType(Me.GridGroupingControlNestVerweise.Table, Syncfusion.Grouping.Table).SelectedRecords

            Zentrale = CStr(row.Record.GetData().Item("Zentrale"))
            Ringserie = CStr(row.Record.GetData().Item("Ringserie"))
            Ringnummer = CStr(row.Record.GetData().Item("Ringnummer"))


            If Zentrale = _Beobachtung.Zentrale And Ringserie = _Beobachtung.Ringserie And Ringnummer = _Beobachtung.Ringnummer Then
                'ok
            Else
                Ringnummer_Check.SetData(_App.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).GUID_Zentrale, Ringserie, Ringnummer)
                ' The selected ID is cast to eGeschlecht before being stored.
                Beobachtung.SetVerweisGeschlecht(Ringnummer_Check, CType(ID_Geschlecht, clsEnums.eGeschlecht))
            End If

        Next

        ReloadDataVerweise()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

    End Sub

#End Region

    ''' <summary>
    ''' Opens the current place for editing in a newly created form; any earlier _EditOrt instance
    ''' is disposed first.
    ''' </summary>
    Private Sub EditOrt()

        If _EditOrt IsNot Nothing Then _EditOrt.Dispose()
        _EditOrt = New frmEditOrt(_App)
        _EditOrt.Ort = Valid_Ort

        If _EditOrt.ShowDialog() = DialogResult.OK Then
            ' After OK the form's GUID_Ort is handed to SetNewOrt, so the form also works when the
            ' edit saves under a different GUID.
            SetNewOrt(_EditOrt.GUID_Ort)
        End If


    End Sub

    ''' <summary>
    ''' Lets the user pick a spatial unit, resolves it to a parent place, and opens the place editor
    ''' for a new place typed as Referenzort or Fundort.
    ''' </summary>
    Private Sub CreateOrt(ByVal CreateReferenzort As Boolean)

        Dim GUID_RegionSelected As String = ""
        Dim Array_GUID_Ort As New List(Of String)
        Dim GUID_Ort As String = ""
        Dim Valid_Ort_selected As clsOrt = Nothing

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ClosePopup()

        ' The cursor returns to normal while the dialogs are open; UseWaitCursor stays set until
        ' the method ends.
        Me.Cursor = Cursors.Default

        GUID_Ort = ""

        ' Repeats the region dialog until a place is found or the dialog returns no valid GUID,
        ' which leaves the loop.
        Do
            GUID_RegionSelected = ""

            With SearchRegionen
                If .ShowDialog() = DialogResult.OK Then
                    GUID_RegionSelected = .Selected_GUID_Region
                End If
            End With


            If clsGlobalFunctions.IsGUID(GUID_RegionSelected) Then
                Array_GUID_Ort = _App.NetObjects.Functions.GetGUIDs_OrtFromGUID_RegionList(GUID_RegionSelected, _App)

                ' A region with no places shows a message and the loop asks again, so the user can
                ' retry without leaving.
                If Array_GUID_Ort.Count = 0 Then
                    MessageBox.Show("Es ist bisher keinem Ort diese räumliche Einheit zugeordnet." & vbNewLine & vbNewLine & "Bitte wählen Sie eine andere räumliche Einheit aus oder ordnen Sie zunächst einem Ort diese räumliche Einheit zu.")
                ElseIf Array_GUID_Ort.Count = 1 Then
                    GUID_Ort = Array_GUID_Ort(0)
                Else
                    ' With several places the first one is the default and the first one whose
                    ' Flag_Group is set wins. Example: for three places with only the second
                    ' flagged, the second GUID is used.
                    GUID_Ort = Array_GUID_Ort(0)
                    For Each strGUID As String In Array_GUID_Ort
                        Valid_Ort_selected = New clsOrt(_App, strGUID, False)
                        If Valid_Ort_selected.Flag_Group Then
                            GUID_Ort = Valid_Ort_selected.GUID_Ort
                            Exit For
                        End If

                    Next
                End If
            Else
                Exit Do
            End If

        Loop Until clsGlobalFunctions.IsGUID(GUID_Ort)

        ' Reached only when the user left the region dialog without a selection; Cursor is already
        ' Default, so only UseWaitCursor needs resetting.
        If Not clsGlobalFunctions.IsGUID(GUID_Ort) Then
            Me.UseWaitCursor = False
            Exit Sub
        End If

        If _EditOrt Is Nothing Then
            _EditOrt = New frmEditOrt(_App, GUID_Ort, _App.User.GUID_User)
        Else
            _EditOrt.GUID_Ort = ""
            _EditOrt.GUID_Parent = GUID_Ort
        End If

        With _EditOrt.Ort
            If CreateReferenzort Then
                .Mapping_ID_Ortstyp_Add(28) 'Referenzort
            Else
                .Mapping_ID_Ortstyp_Add(29) 'Fundort
            End If
        End With


        If _EditOrt.ShowDialog() = DialogResult.OK Then
            SetNewOrt(_EditOrt.GUID_Ort)
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Creates a new person from the observer combo's text and, on success, selects that person in
    ''' the combo.
    ''' </summary>
    Private Sub CreateBeobachter()

        Dim frmEditBeob As New frmEditBeobachter

        Dim ID_Beobachter_new As Integer = 0
        Dim GUID_Beobachter_new As String = ""

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ClosePopup()

        With frmEditBeob
            .Application = _App
            ' Beringung observations create the person as a ringer; all other fund types create a
            ' finder.
            Select Case _Beobachtung.ID_FundTyp

                Case clsEnums.eFundTyp.Beringung
                    .New_Personentyp = clsEnums.ePersonentyp.BirdBase_Beringer

                Case Else
                    .New_Personentyp = clsEnums.ePersonentyp.BirdBase_Finder

            End Select

            .New_Beobachter = CStr(txtBeringer.Text)

            If .ShowDialog(Me) = DialogResult.OK Then
                ID_Beobachter_new = .ID_Beobachter
                If ID_Beobachter_new > 0 Then
                    ' The dialog returns only the numeric ID, so the GUID the combo uses is looked
                    ' up in tblBeobachter; an ID of 0 or less skips the lookup and leaves the GUID
                    ' empty.
                    GUID_Beobachter_new = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "ID_Beobachter=" & CStr(ID_Beobachter_new), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True).ToString, "")
                End If


                If clsGlobalFunctions.IsGUID(GUID_Beobachter_new) Then
                    CheckCombo(txtBeringer, GUID_Beobachter_new)
                Else
                    ' Without a valid GUID the combo is re-checked with its previous value, so the
                    ' old selection is handed back.
                    CheckCombo(txtBeringer, txtBeringer.Value)
                End If

            End If
        End With

        ' This dialog is local to each call, so it is disposed here rather than kept for reuse.
        frmEditBeob.Dispose()
        frmEditBeob = Nothing

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Asks for a ring number through the shared create-observation dialog and adds it to the
    ''' observation as an alias of the given type.
    ''' </summary>
    Private Sub AddAlias(ByVal ID_AliasTyp As clsEnums.eAliasTyp, ByVal IsHomeZentrale As Boolean)

        Dim Ringnummer As clsBirdBaseRingnummer

        If _frmCreateBeobachtung Is Nothing Then
            _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
        End If

        _frmCreateBeobachtung.IsHomeZentrale = IsHomeZentrale

        Select Case ID_AliasTyp

            ' Re-ringing and extra-ring aliases open the dialog in ringing mode; an observer
            ' reference opens it in the other mode.
            Case clsEnums.eAliasTyp.Umberingung, clsEnums.eAliasTyp.Zusatzring
                _frmCreateBeobachtung.IsBeringung = True


            Case Else
                _frmCreateBeobachtung.IsBeringung = False
        End Select

        If _frmCreateBeobachtung.ShowDialog() = DialogResult.OK Then

            Ringnummer = _frmCreateBeobachtung.RingnummerData

            ' A missing ring number or one that CanAddAlias rejects ends the method with no
            ' message and no grid reload.
            If Ringnummer Is Nothing Then Exit Sub
            If Not Beobachtung.CanAddAlias(Ringnummer) Then Exit Sub

            Beobachtung.AddAlias(Ringnummer, ID_AliasTyp)

            ReloadDataAlias()

        End If


    End Sub


    ''' <summary>
    ''' Links an existing observation found through the ring search to this observation as a
    ''' reference.
    ''' </summary>
    Private Sub SelectVerweis(ByVal ID_VerweisTyp As clsEnums.eVerweisTyp, ByVal ID_VerweisTyp_Verweis As clsEnums.eVerweisTyp)

        Dim strGUID As String

        If _frmSearchRing Is Nothing Then
            _frmSearchRing = New frmSearchRing(_App)
        End If

        With _frmSearchRing
            ' The search form is limited to observations, because a GUID_Daten of an observation
            ' is needed here.
            .IsAllowSearchRinge = False
            .IsAllowSearchBeobachtungen = True
        End With

        If _frmSearchRing.ShowDialog = DialogResult.OK Then

            strGUID = _frmSearchRing.GUID_Daten

            If clsGlobalFunctions.GUID_Empty(strGUID) Then Exit Sub
            ' The observation's own type is set only when it is not yet in a nest, so an existing
            ' nest keeps its type and only the new link gets ID_VerweisTyp_Verweis.
            If Not Beobachtung.IsInNest Then
                Beobachtung.ID_Verweistyp = ID_VerweisTyp
            End If
            Beobachtung.AddVerweis(strGUID, ID_VerweisTyp_Verweis)

            ' Uses the type actually stored after the step above; for a Jungvogel nest the found
            ' status is recalculated from the updated count of nest siblings.
            Select Case Beobachtung.ID_Verweistyp
                Case clsEnums.eVerweisTyp.Jungvogel
                    txtFundstatusW.Value = Functions.AnzahlJungvoegelToBStatus(Beobachtung.CountNestgeschwister)
            End Select

            ReloadDataVerweise()

        End If

    End Sub


#End Region

End Class
End Namespace
