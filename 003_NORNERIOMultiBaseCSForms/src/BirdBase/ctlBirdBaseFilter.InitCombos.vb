' Sets up and refreshes the filter panel's selection boxes: fixed choice lists, placeholder
' fields, two checkboxes read from the registry, and a set of drop-down boxes backed by tables
' from Application.NetObjects.ComboBoxDatasets. Init fills the fixed parts once and then calls
' RefreshForm, and ResetOptionen reaches the same refresh. RefreshForm first closes every popup,
' then hands each drop-down's current Value to CheckCombo, and finally calls FillZentralen and
' FillRingserien. CheckCombo binds or reuses a box's table, makes sure the value is present, and
' writes that value back, so a refresh keeps the user's current selections.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Namespace BirdBase
Partial Public Class ctlBirdBaseFilter
    Inherits System.Windows.Forms.UserControl

#Region "Felder"
#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' This must be set before Init, RefreshForm or ResetOptionen is called. Only Init checks it
    ''' for Nothing, and CheckCombo dereferences it directly.
    ''' </summary>
    ' set aside: the same property stands in ctlBirdBaseFilter.vb: Public Property Application As clsApplication
#End Region

#Region "Methoden"

    ''' <summary>
    ''' Only runs RefreshForm again. The defaults that Init gives the two fixed lists, the
    ''' placeholder fields and the checkboxes are not restored here.
    ''' </summary>
    Public Sub ResetOptionen()
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Call order inside: fixed lists and fields first, then the checkbox settings, then
    ''' RefreshForm to load the data-backed drop-downs. Without an Application it returns at once
    ''' and leaves every control untouched.
    ''' </summary>
    Public Sub Init()
        If Application Is Nothing Then Return

        'Controls laden
        cmdClearFilter.Image = Application.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.deselect_with_arrow)
        cmdSetFilter.Image = Application.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.select_with_arrow_)

        ' Items are added in display order with their codes, so code 3 appears above code 2. Value
        ' holds the code, not the list position, and 1 selects the first entry.
        With txtZentralenTyp
            .Clear()
            .AddItem(1, "Alle Zentralen")
            .AddItem(3, "Nur ausländische Zentralen")
            .AddItem(2, "Nur Heimatzentralen")
            .Value = 1
        End With

        ' Each call clears the list before adding, so running Init again rebuilds the three
        ' entries without duplicates. The selection goes back to code 1.
        With txtFundtyp
            .Clear()
            .AddItem(1, "Alle Beobachtungen")
            .AddItem(2, "Nur Beringungen")
            .AddItem(3, "Nur Wiederfunde")
            .Value = 1
        End With

        ' Placeholder text goes into Value and Tag is set to Nothing in the same step, and the
        ' administrative-unit field below gets the same reset. Both fields start with no choice
        ' whenever Init runs.
        With txtReferenzort
            .Value = "- keine Auswahl -"
            .Tag = Nothing
        End With
        With txtAdministrativeEinheit
            .Value = "- keine Auswahl -"
            .Tag = Nothing
        End With

        ' Each setting is read by application title, cRegistryName and setting name, with "0" as
        ' the default. CBool("0") is False, so a missing entry leaves the box unchecked, and a
        ' stored "1" checks it.
        chkExpandRingnummern.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ExpandRingnummern", "0"))
        chkSearchAliasRingnummern.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SearchAliasRingnummern", "0"))

        ' Runs last, so the drop-downs are loaded only after the fixed parts and settings are in
        ' place.
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Covers the same nine drop-downs that RefreshForm passes through CheckCombo. The two fixed
    ''' lists and the placeholder fields are not touched here.
    ''' </summary>
    Public Sub CloseCombos()
        txtArt.ClosePopup(False)
        txtBeringer.ClosePopup(False)
        txtHerkunft.ClosePopup(False)
        txtSonderkennzeichenArt.ClosePopup(False)
        txtSonderkennzeichenInhalt.ClosePopup(False)
        txtFundTypDetail.ClosePopup(False)
        txtFundursache.ClosePopup(False)
        txtFundzustand.ClosePopup(False)
        txtErrorCode.ClosePopup(False)
    End Sub

    ''' <summary>
    ''' Each box's own current Value is passed to CheckCombo, so a refresh rebuilds or clears the
    ''' tables but keeps what is selected. For example, a txtFundursache whose Value is "" comes
    ''' back as "0".
    ''' </summary>
    Public Sub RefreshForm()
        ' Runs before any table is rebound or cleared below, so no drop-down stays open while its
        ' rows change.
        CloseCombos()

        CheckCombo(txtArt, txtArt.Value)
        CheckCombo(txtBeringer, txtBeringer.Value)
        CheckCombo(txtHerkunft, txtHerkunft.Value)
        CheckCombo(txtSonderkennzeichenArt, txtSonderkennzeichenArt.Value)
        CheckCombo(txtSonderkennzeichenInhalt, txtSonderkennzeichenInhalt.Value)
        CheckCombo(txtFundTypDetail, txtFundTypDetail.Value)
        CheckCombo(txtFundursache, txtFundursache.Value)
        CheckCombo(txtFundzustand, txtFundzustand.Value)
        CheckCombo(txtErrorCode, txtErrorCode.Value)

        ' Both fill calls come after the drop-downs have been checked.
        FillZentralen()
        FillRingserien()
    End Sub

    ''' <summary>
    ''' A chain of independent If blocks that compare Control by reference, so only the block for
    ''' that exact box runs. Any other object passes through with no effect. Every block follows one
    ''' pattern: normalise an empty value, build the table or clear the reused one, add sValue if it
    ''' is missing, refresh if the box asks for it, then assign Value.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, Optional ByVal sValue As String = "")
        Dim ComboDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp
        ' Shared by every block and cleared before each use. AddDataTable receives this list as
        ' the columns to show.
        Dim VisibleColumns As New List(Of String)
        Dim DisplayMember As String

        ' This box and the Herkunft box below treat their values as GUIDs. The other boxes use
        ' numeric codes.
        If Control Is txtBeringer Then
            ' A value that GUID_Empty flags, including the "" default, is replaced with the string
            ' form of Guid.Empty. That string is then searched for and added to the table like any
            ' other value.
            If clsGlobalFunctions.GUID_Empty(sValue) Then sValue = System.Guid.Empty.ToString

            ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer

            ' The table is rebuilt when the box has none yet or when the dataset is no longer in
            ' the ComboBoxDatasets cache. Because Or evaluates both sides, InCache is queried even
            ' on the first call.
            If Me.txtBeringer.DataTable Is Nothing Or Application.NetObjects.ComboBoxDatasets.InCache(ComboDatasetTyp) = False Then
                VisibleColumns.Clear()
                ' The display and visible column is the literal "BeobachterBirdBase" here, while
                ' the other boxes ask ComboBoxDatasets for their display member.
                VisibleColumns.Add("BeobachterBirdBase")

                With Me.txtBeringer
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' StdDataTable is called with True, the third argument left out, and
                    ' cID_Modul, the same shape used for every box except the species box.
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(ComboDatasetTyp, True, , cID_Modul), "BeobachterBirdBase", Application.NetObjects.ComboBoxDatasets.ValueMember(ComboDatasetTyp), VisibleColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else
                ' Reached only when the existing table is kept. ClearValues is applied to it
                ' before sValue is checked again below.
                Application.NetObjects.ComboBoxDatasets.ClearValues(Me.txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer)
            End If

            ' Runs in both branches before Value is set. AddValue is called only when
            ' ContainsValue reports sValue as absent, so a value already in the table is not added
            ' a second time.
            If Application.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtBeringer.DataTable, ComboDatasetTyp, sValue) = False Then
                Application.NetObjects.ComboBoxDatasets.AddValue(Me.txtBeringer.DataTable, ComboDatasetTyp, sValue)
            End If

            ' Refresh is called only when the box reports MustRefresh, which skips a redraw when
            ' nothing requires it.
            If Me.txtBeringer.MustRefresh Then
                Me.txtBeringer.Refresh()
            End If

            ' Assigned last, after the table holds sValue. For "" this assigns the Guid.Empty
            ' string, not the empty string.
            Me.txtBeringer.Value = sValue
        End If

        ' Same steps as the Beringer block, except that display and visible column come from
        ' DisplayMember for the Herkunft dataset type.
        If Control Is txtHerkunft Then
            If clsGlobalFunctions.GUID_Empty(sValue) Then sValue = System.Guid.Empty.ToString()

            ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Herkunft

            If Me.txtHerkunft.DataTable Is Nothing Or Application.NetObjects.ComboBoxDatasets.InCache(ComboDatasetTyp) = False Then
                VisibleColumns.Clear()
                VisibleColumns.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(ComboDatasetTyp))

                With Me.txtHerkunft
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(ComboDatasetTyp, True, , cID_Modul), Application.NetObjects.ComboBoxDatasets.DisplayMember(ComboDatasetTyp), Application.NetObjects.ComboBoxDatasets.ValueMember(ComboDatasetTyp), VisibleColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(Me.txtHerkunft.DataTable, ComboDatasetTyp)
            End If

            If Application.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtHerkunft.DataTable, ComboDatasetTyp, sValue) = False Then
                Application.NetObjects.ComboBoxDatasets.AddValue(Me.txtHerkunft.DataTable, ComboDatasetTyp, sValue)
            End If

            If Me.txtHerkunft.MustRefresh Then
                Me.txtHerkunft.Refresh()
            End If

            Me.txtHerkunft.Value = sValue
        End If

        ' The species box is the only one that can throw away an existing table when the cached
        ' dataset changes.
        If Control Is txtArt Then
            ' The key comes from GetArtenComboDatasetTyp for the Voegel category. If that dataset
            ' is missing from the cache or HasChangedKey reports a change, ClearDataTable runs
            ' first, and the Nothing test below then forces a full rebuild.
            If Application.NetObjects.ComboBoxDatasets.InCache(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(BaseClasses.clsEnums.eKategorie.Voegel)) = False Or
                        Application.NetObjects.ComboBoxDatasets.HasChangedKey(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(BaseClasses.clsEnums.eKategorie.Voegel)) Then
                Me.txtArt.ClearDataTable()
            End If

            ' Trim means a blank-only value also counts as empty here, unlike the plain "" test in
            ' the later blocks. Assigning 0 to the String stores "0".
            If sValue.Trim = "" Then
                sValue = 0
            End If

            DisplayMember = "Art_User_Display"

            ' Rebuilds when there is no table, when InCache is False for eComboDatasetTyp.Voegel,
            ' or when the species key has changed. This check uses a different cache key than the
            ' one above.
            If Me.txtArt.DataTable Is Nothing Or Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Voegel) = False Or
                        Application.NetObjects.ComboBoxDatasets.HasChangedKey(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(BaseClasses.clsEnums.eKategorie.Voegel)) Then
                VisibleColumns.Clear()
                VisibleColumns.Add(DisplayMember)
                With Me.txtArt
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' The RowFilterExtended argument keeps only rows whose Art_Kuerzel_BirdBase is
                    ' not empty. The category, add-in and filter are passed by name rather than by
                    ' position as in the other blocks.
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(ComboDatasetTyp:=clsComboBoxDatasets.eComboDatasetTyp.Voegel, ID_Kategorie:=BaseClasses.clsEnums.eKategorie.Voegel, ID_AddIn:=cID_Modul, RowFilterExtended:="Art_Kuerzel_BirdBase <> ''"),
                        DisplayMember:=DisplayMember,
                        ValueMember:=Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Voegel),
                        VisibleColumns:=VisibleColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' A reused table has its visible columns set back to Art_User_Display before its
                ' values are cleared.
                VisibleColumns.Clear()
                VisibleColumns.Add(DisplayMember)
                Me.txtArt.VisibleColumns = VisibleColumns
                Application.NetObjects.ComboBoxDatasets.ClearValues(Me.txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Voegel)
            End If

            ' Assigned only when it differs, so a table that is reused but was bound with another
            ' display column still shows Art_User_Display.
            If Me.txtArt.DisplayMember <> DisplayMember Then
                Me.txtArt.DisplayMember = DisplayMember
            End If

            ' ContainsValue and AddValue use eComboDatasetTyp.Voegel, the same type the table was
            ' built from.
            If Application.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Voegel, sValue) = False Then
                Application.NetObjects.ComboBoxDatasets.AddValue(Me.txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Voegel, sValue)
            End If

            If Me.txtArt.MustRefresh Then
                Me.txtArt.Refresh()
            End If

            Me.txtArt.Value = sValue
        End If


        ' This block and the ones below rebuild only when the box has no table. Later cache
        ' changes do not rebuild them: the table is reused and only ClearValues runs.
        If Control Is txtSonderkennzeichenArt Then
            If sValue = "" Then
                sValue = 0
            End If

            ' The dataset type written as BirdBase_ArtSonderkennteichen is used here exactly as
            ' the enum spells it.
            If Me.txtSonderkennzeichenArt.DataTable Is Nothing Then
                VisibleColumns.Clear()
                VisibleColumns.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen))
                With Me.txtSonderkennzeichenArt
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen, True, , cID_Modul),
                    Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen),
                    Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen), VisibleColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(Me.txtSonderkennzeichenArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen)
            End If

            If Application.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtSonderkennzeichenArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen, sValue) = False Then
                Application.NetObjects.ComboBoxDatasets.AddValue(Me.txtSonderkennzeichenArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen, sValue)
            End If

            If Me.txtSonderkennzeichenArt.MustRefresh Then
                Me.txtSonderkennzeichenArt.Refresh()
            End If

            Me.txtSonderkennzeichenArt.Value = sValue
        End If


        ' Same numeric pattern: an empty value becomes "0", the table is built once, and later
        ' calls clear and reuse it.
        If Control Is txtSonderkennzeichenInhalt Then
            If sValue = "" Then
                sValue = 0
            End If

            If Me.txtSonderkennzeichenInhalt.DataTable Is Nothing Then
                VisibleColumns.Clear()
                VisibleColumns.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen))
                With Me.txtSonderkennzeichenInhalt
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen, True, , cID_Modul),
                                Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen),
                                Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen), VisibleColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(Me.txtSonderkennzeichenInhalt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen)
            End If

            If Application.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtSonderkennzeichenInhalt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen, sValue) = False Then
                Application.NetObjects.ComboBoxDatasets.AddValue(Me.txtSonderkennzeichenInhalt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen, sValue)
            End If

            If Me.txtSonderkennzeichenInhalt.MustRefresh Then
                Me.txtSonderkennzeichenInhalt.Refresh()
            End If

            Me.txtSonderkennzeichenInhalt.Value = sValue
        End If

        ' This box uses the shared FundTyp dataset type, not one of the BirdBase-specific types.
        If Control Is txtFundTypDetail Then
            If sValue = "" Then
                sValue = 0
            End If

            If Me.txtFundTypDetail.DataTable Is Nothing Then
                VisibleColumns.Clear()
                VisibleColumns.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FundTyp))
                With Me.txtFundTypDetail
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FundTyp, True, , cID_Modul),
                                Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FundTyp),
                                Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FundTyp), VisibleColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(Me.txtFundTypDetail.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FundTyp)
            End If

            If Application.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtFundTypDetail.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FundTyp, sValue) = False Then
                Application.NetObjects.ComboBoxDatasets.AddValue(Me.txtFundTypDetail.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FundTyp, sValue)
            End If

            If Me.txtFundTypDetail.MustRefresh Then
                Me.txtFundTypDetail.Refresh()
            End If

            Me.txtFundTypDetail.Value = sValue
        End If

        ' Worked example: "" becomes "0". On the first call the table is built. If ContainsValue
        ' then does not find "0", AddValue adds it, and Value is set to "0".
        If Control Is txtFundursache Then
            If sValue = "" Then
                sValue = 0
            End If

            If Me.txtFundursache.DataTable Is Nothing Then
                VisibleColumns.Clear()
                VisibleColumns.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache))
                With Me.txtFundursache
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache, True, , cID_Modul),
                                Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache),
                                Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache), VisibleColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(Me.txtFundursache.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache)
            End If

            If Application.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtFundursache.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache, sValue) = False Then
                Application.NetObjects.ComboBoxDatasets.AddValue(Me.txtFundursache.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache, sValue)
            End If

            If Me.txtFundursache.MustRefresh Then
                Me.txtFundursache.Refresh()
            End If

            Me.txtFundursache.Value = sValue
        End If

        ' Same numeric pattern as the blocks above. Only the dataset type differs.
        If Control Is txtFundzustand Then
            If sValue = "" Then
                sValue = 0
            End If

            If Me.txtFundzustand.DataTable Is Nothing Then
                VisibleColumns.Clear()
                VisibleColumns.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand))
                With Me.txtFundzustand
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand, True, , cID_Modul),
                                Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand),
                                Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand), VisibleColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(Me.txtFundzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand)
            End If

            If Application.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtFundzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand, sValue) = False Then
                Application.NetObjects.ComboBoxDatasets.AddValue(Me.txtFundzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand, sValue)
            End If

            If Me.txtFundzustand.MustRefresh Then
                Me.txtFundzustand.Refresh()
            End If

            Me.txtFundzustand.Value = sValue
        End If

        ' This box uses the Korrekturtypen dataset type, and an empty value becomes "0" as in the
        ' other numeric boxes.
        If Control Is txtErrorCode Then
            If sValue = "" Then
                sValue = 0
            End If

            If Me.txtErrorCode.DataTable Is Nothing Then
                VisibleColumns.Clear()
                VisibleColumns.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Korrekturtypen))
                With Me.txtErrorCode
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Korrekturtypen, True, , cID_Modul),
                                Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Korrekturtypen),
                                Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Korrekturtypen), VisibleColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(Me.txtErrorCode.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Korrekturtypen)
            End If

            If Application.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtErrorCode.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Korrekturtypen, sValue) = False Then
                Application.NetObjects.ComboBoxDatasets.AddValue(Me.txtErrorCode.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Korrekturtypen, sValue)
            End If

            If Me.txtErrorCode.MustRefresh Then
                Me.txtErrorCode.Refresh()
            End If

            ' This is the last of the nine boxes that RefreshForm passes in. A control not named
            ' in any block leaves the method unchanged.
            Me.txtErrorCode.Value = sValue
        End If

    End Sub

#End Region

End Class
End Namespace
