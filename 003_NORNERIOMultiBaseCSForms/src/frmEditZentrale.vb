''' <summary>
''' Edits one bird-ringing centre record held in a BaseClasses.clsBeobachter: it adds one when
''' ID_Beobachter is 0 and otherwise loads the one with that ID. Application must be set before the
''' form is shown. The Shown handler creates the record object, resets every field through
''' ClearData, then copies stored values into the text boxes and binds each lookup box through
''' CheckCombo. CanEdit decides which controls are locked and whether OK and Apply are enabled. The
''' OK handler writes the controls back into the same record object, stores it and either closes
''' with OK and the stored ID or lists the store errors.
''' </summary>
Public Class frmEditZentrale
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditZentrale"

    ''' <summary>
    ''' Record object shared by the Shown and OK handlers; it is created in Shown, so OK writes back
    ''' into the instance loaded there.
    ''' </summary>
    Private _Beobachter As BaseClasses.clsBeobachter
    ''' <summary>
    ''' Source of version, user rights and the combo dataset cache; every member below reads it, so
    ''' it must not be Nothing when the form is shown.
    ''' </summary>
    Public Property Application As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Input and output: 0 opens the form in add mode, and after a successful store it holds the ID
    ''' of the stored record.
    ''' </summary>
    Public Property ID_Beobachter As Integer = 0

    ''' <summary>
    ''' Both conditions must hold: the application type must be BirdData and the user needs
    ''' AllowEditBirdBaseOrte. The value is recomputed on every read, so each use below reads
    ''' Application again.
    ''' </summary>
    Public ReadOnly Property CanEdit As Boolean
        Get
            If Application.Version.AppType <> BaseClasses.clsEnums.eAppType.BirdData Then Return False
            If Application.UserRights.AllowEditBirdBaseOrte = False Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Binds one lookup box, chosen by reference identity with Is, and sets its value. Only the
    ''' branch whose control matches runs; any other control is ignored. ParentList is cleared
    ''' before each use, so the branches do not share entries.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal SelectedValue As String)
        Dim ParentList As New List(Of String)
        Dim tmpSelected As String = ""

        ' Alias and Verweis use the same Zentralen dataset. An empty or blank value becomes the
        ' dataset's EmptyItemText, which the OK handler later maps back to an empty string.
        If Control Is txtAlias Then
            tmpSelected = SelectedValue
            If tmpSelected.Trim = "" Then tmpSelected = Application.NetObjects.ComboBoxDatasets.EmptyItemText
            ' The data table is attached only when the box has none yet or the dataset is no
            ' longer cached, so repeated calls reuse the bound table. VB's Or evaluates both
            ' sides.
            If txtAlias.DataTable Is Nothing Or (Application.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen) = False) Then
                ParentList.Clear()
                ParentList.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen))
                With txtAlias
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' The value member here is the fixed column name "Zentrale", so the box's
                    ' value is the centre code and not an ID. This is what the OK handler compares
                    ' with the Kuerzel field.
                    .AddDataTable(
                                    Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen),
                                    Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen),
                                    "Zentrale",
                                    ParentList
                                 )
                    .IsShowAllIfOnlyOneLeft = True
                End With
            End If
            ' Unlike the Land, Sprache and Adressierung branches, these two branches do not add a
            ' missing value to the table before assigning it.
            If txtAlias.MustRefresh = True Then txtAlias.Refresh()
            txtAlias.Value = tmpSelected
        End If

        If Control Is txtVerweis Then
            tmpSelected = SelectedValue
            If tmpSelected.Trim = "" Then tmpSelected = Application.NetObjects.ComboBoxDatasets.EmptyItemText
            If txtVerweis.DataTable Is Nothing Or (Application.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen) = False) Then
                ParentList.Clear()
                ParentList.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen))
                With txtVerweis
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(
                                    Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen),
                                    Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen),
                                    "Zentrale",
                                    ParentList
                                 )
                    .IsShowAllIfOnlyOneLeft = True
                End With
            End If
            If txtVerweis.MustRefresh = True Then txtVerweis.Refresh()
            txtVerweis.Value = tmpSelected
        End If

        ' Country box: a blank value is replaced by the empty GUID in the standard format, so the
        ' box always holds a GUID string.
        If Control Is txtLand Then
            tmpSelected = SelectedValue
            If tmpSelected.Trim = "" Then tmpSelected = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)

            If (txtLand.DataTable Is Nothing) Or (Application.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten)) = False Then
                ParentList.Clear()
                ParentList.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten))
                With txtLand
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' The AdministrativeEinheiten table is filtered to rows whose ID_Regiontyp
                    ' equals the Land member of eRegionTyp, so only entries of that region type
                    ' are offered.
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten, , , , "ID_Regiontyp=" & BaseClasses.clsEnums.eRegionTyp.Land),
                                Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten),
                                Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten),
                                ParentList)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                With txtLand
                    ' When the cached table is reused, ClearValues is called on it first, before
                    ' the selected value is checked.
                    Application.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten)
                End With
            End If

            ' If the requested value is not in the table, it is added so that the following Value
            ' assignment finds a matching entry. The empty GUID is one such value.
            If Application.NetObjects.ComboBoxDatasets.ContainsValue(txtLand.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten, tmpSelected) = False Then
                With txtLand
                    Application.NetObjects.ComboBoxDatasets.AddValue(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten, tmpSelected)
                End With
            End If
            If txtLand.MustRefresh = True Then txtLand.Refresh()
            txtLand.Value = tmpSelected
        End If

        ' Language box: any value that IsNumber rejects, for example "", becomes "0". The OK
        ' handler relies on this because it applies CInt to the value.
        If Control Is txtSprache Then
            tmpSelected = "0"
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(SelectedValue) Then tmpSelected = SelectedValue
            ' Same binding, clear and add-missing sequence as the Land branch, using the Sprache
            ' dataset.
            If (txtSprache.DataTable Is Nothing) Or (Application.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache)) = False Then
                ParentList.Clear()
                ParentList.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache))
                With txtSprache
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache),
                                Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache),
                                Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache),
                                ParentList)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                With txtSprache
                    Application.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache)
                End With
            End If

            If Application.NetObjects.ComboBoxDatasets.ContainsValue(txtSprache.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache, tmpSelected) = False Then
                With txtSprache
                    Application.NetObjects.ComboBoxDatasets.AddValue(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache, tmpSelected)
                End With
            End If
            If txtSprache.MustRefresh = True Then txtSprache.Refresh()
            txtSprache.Value = tmpSelected
        End If

        ' Addressing box: same numeric fallback to "0" and the same sequence as the language box,
        ' using the ZentraleAdressierung dataset.
        If Control Is txtAdressierung Then
            tmpSelected = "0"
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(SelectedValue) Then tmpSelected = SelectedValue
            If (txtAdressierung.DataTable Is Nothing) Or (Application.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ZentraleAdressierung)) = False Then
                ParentList.Clear()
                ParentList.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ZentraleAdressierung))
                With txtAdressierung
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ZentraleAdressierung),
                                Application.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ZentraleAdressierung),
                                Application.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ZentraleAdressierung),
                                ParentList)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                With txtAdressierung
                    Application.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ZentraleAdressierung)
                End With
            End If

            If Application.NetObjects.ComboBoxDatasets.ContainsValue(txtAdressierung.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ZentraleAdressierung, tmpSelected) = False Then
                With txtAdressierung
                    Application.NetObjects.ComboBoxDatasets.AddValue(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ZentraleAdressierung, tmpSelected)
                End With
            End If
            If txtAdressierung.MustRefresh = True Then txtAdressierung.Refresh()
            txtAdressierung.Value = tmpSelected
        End If
    End Sub

    ''' <summary>
    ''' The wait cursor stays on while the record is loaded and the combo tables are bound; it is
    ''' reset at the end of this handler.
    ''' </summary>
    Private Sub frmEditBeobachter_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' Add mode: a clsBeobachter is created with ID 0 and the combos receive their empty
        ' defaults. The GUID box shows a placeholder text, since no GUID exists yet.
        If ID_Beobachter = 0 Then
            Header.Values.Heading = "Zentrale hinzufügen"
            _Beobachter = New BaseClasses.clsBeobachter(Application, 0)
            ClearData()
            CheckCombo(txtLand, Guid.Empty.ToString)
            ' Numeric defaults are passed as "0" to match the fallback inside CheckCombo for the
            ' language and addressing boxes.
            CheckCombo(txtSprache, "0")
            CheckCombo(txtAlias, "")
            CheckCombo(txtVerweis, "")
            CheckCombo(txtAdressierung, "0")
            txtGUIDZentrale.Value = "Neuer Eintrag"

            chkIsVisible.Checked = True
        Else
            Header.Values.Heading = "Zentrale bearbeiten"
            ' Edit mode: the record is constructed with the requested ID. ClearData runs before
            ' the copy, so any field not copied below keeps its default.
            _Beobachter = New BaseClasses.clsBeobachter(Application, ID_Beobachter)
            ClearData()
            With _Beobachter
                txtBemerkung.Value = .Bemerkung
                txtBeringungszentrale.Value = .Beobachter
                txteMail.Value = .eMail
                txtGUIDZentrale.Value = .GUID_Beobachter
                txtMobiltelefon.Value = .Mobiltelefon
                txtOrt.Value = .Ort
                txtPLZ.Value = .PLZ
                txtStrasse.Value = .Strasse
                txtTelefon.Value = .Telefon
                txtEuring.Value = .Euring
                txtFax.Value = .Fax
                txtInschrift.Value = .Inschrift
                txtKontakt.Value = .Nachname
                txtKuerzel.Value = .Zentrale
                txtNamenszusatz.Value = .Namenszusatz
                chkIsVisible.Checked = .Flag_Visible
                chkHomeZentrale.Checked = .Flag_HomeZentrale
                chkAktuell.Checked = .Flag_Aktuell
            End With
            CheckCombo(txtLand, _Beobachter.GUID_Region)
            ' ID_Sprache and ID_Adressierung go through CInt and are then implicitly converted to
            ' the String parameter, for example 3 becomes "3", which passes the IsNumber check.
            CheckCombo(txtSprache, CInt(_Beobachter.ID_Sprache))
            CheckCombo(txtAlias, _Beobachter.Alias_Zentrale)
            CheckCombo(txtVerweis, _Beobachter.Verweis_Zentrale)
            CheckCombo(txtAdressierung, CInt(_Beobachter.ID_Adressierung))
        End If

        ' Read-only text in these boxes is drawn in black; Fax and the lookup boxes are not set
        ' here.
        txtEuring.TextReadOnlyColor = Drawing.Color.Black
        txtInschrift.TextReadOnlyColor = Drawing.Color.Black
        txtBemerkung.TextReadOnlyColor = Drawing.Color.Black
        txtGUIDZentrale.TextReadOnlyColor = Drawing.Color.Black
        txtBeringungszentrale.TextReadOnlyColor = Drawing.Color.Black
        txtKuerzel.TextReadOnlyColor = Drawing.Color.Black
        txtNamenszusatz.TextReadOnlyColor = Drawing.Color.Black
        txtKontakt.TextReadOnlyColor = Drawing.Color.Black
        txtStrasse.TextReadOnlyColor = Drawing.Color.Black
        txtPLZ.TextReadOnlyColor = Drawing.Color.Black
        txtOrt.TextReadOnlyColor = Drawing.Color.Black
        txtTelefon.TextReadOnlyColor = Drawing.Color.Black
        txtMobiltelefon.TextReadOnlyColor = Drawing.Color.Black
        txteMail.TextReadOnlyColor = Drawing.Color.Black

        ' All editable controls are locked or unlocked by CanEdit. The GUID box is never unlocked
        ' here.
        chkIsVisible.Enabled = CanEdit
        txtBeringungszentrale.IsReadOnly = Not CanEdit
        txtKuerzel.IsReadOnly = Not CanEdit
        txtNamenszusatz.IsReadOnly = Not CanEdit
        txtKontakt.IsReadOnly = Not CanEdit
        txtOrt.IsReadOnly = Not CanEdit
        txtPLZ.IsReadOnly = Not CanEdit
        txtStrasse.IsReadOnly = Not CanEdit
        txteMail.IsReadOnly = Not CanEdit
        txtMobiltelefon.IsReadOnly = Not CanEdit
        txtFax.IsReadOnly = Not CanEdit
        txtTelefon.IsReadOnly = Not CanEdit
        txtBemerkung.IsReadOnly = Not CanEdit
        txtAdressierung.IsReadOnly = Not CanEdit
        txtAlias.IsReadOnly = Not CanEdit
        txtVerweis.IsReadOnly = Not CanEdit
        txtSprache.IsReadOnly = Not CanEdit
        txtLand.IsReadOnly = Not CanEdit
        txtEuring.IsReadOnly = Not CanEdit
        txtInschrift.IsReadOnly = Not CanEdit
        chkAktuell.Enabled = CanEdit
        chkHomeZentrale.Enabled = CanEdit

        txtBeringungszentrale.Focus()
        ' Without edit rights, OK and Apply are disabled and the footer label shows the
        ' missing-permission text; with rights the label is hidden.
        With FormFooter
            .OKButtonEnabled = CanEdit
            .ApplyButtonEnabled = CanEdit
            .LabelVisible = Not CanEdit
            .LabelText = "Sie besitzen keine Berechtigung für diese Aktion."
        End With

        UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Resets every control to its neutral value: empty text, "0" for the numeric lookups, the
    ''' empty GUID string for the country, and Aktuell and visible checked but Home centre
    ''' unchecked. CheckCombo later overwrites the lookup values.
    ''' </summary>
    Private Sub ClearData()
        txtBemerkung.Value = ""
        txtBeringungszentrale.Value = ""
        txteMail.Value = ""
        txtGUIDZentrale.Value = ""
        txtMobiltelefon.Value = ""
        txtKontakt.Value = ""
        txtOrt.Value = ""
        txtPLZ.Value = ""
        txtStrasse.Value = ""
        txtTelefon.Value = ""
        txtEuring.Value = ""
        txtFax.Value = ""
        txtInschrift.Value = ""
        txtKuerzel.Value = ""
        txtNamenszusatz.Value = ""

        txtAlias.Value = ""
        txtVerweis.Value = ""

        txtSprache.Value = "0"
        txtLand.Value = Guid.Empty.ToString
        txtEuring.Value = ""

        txtAdressierung.Value = "0"

        chkAktuell.Checked = True
        chkIsVisible.Checked = True
        chkHomeZentrale.Checked = False
    End Sub

    ''' <summary>
    ''' Closes without writing anything back to _Beobachter.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Guard for the case where the handler runs without edit rights; nothing is written or stored
    ''' then.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If CanEdit = False Then Exit Sub

        With _Beobachter
            .ID_Personentyp = BaseClasses.clsEnums.ePersonentyp.BirdBase_Zentrale
            .Beobachter = txtBeringungszentrale.Value.Trim
            ' The code is stored trimmed and in upper case, for example " abc " becomes "ABC". The
            ' Alias and Verweis comparisons below use the same normalisation.
            .Zentrale = txtKuerzel.Value.Trim.ToUpper
            .Namenszusatz = txtNamenszusatz.Value.Trim
            .Nachname = txtKontakt.Value.Trim
            .Strasse = txtStrasse.Value.Trim
            .Ort = txtOrt.Value.Trim
            .PLZ = txtPLZ.Value.Trim
            .eMail = txteMail.Value.Trim
            .Mobiltelefon = txtMobiltelefon.Value.Trim
            .Telefon = txtTelefon.Value.Trim
            .Fax = txtFax.Value.Trim
            .Bemerkung = txtBemerkung.Value.Trim
            ' CInt would throw on a non-numeric value; CheckCombo makes sure these boxes start
            ' with a numeric value.
            .ID_Sprache = CInt(txtSprache.Value)
            .ID_Adressierung = CInt(txtAdressierung.Value)
            ' The country value is taken untrimmed, as the GUID string set through CheckCombo.
            .GUID_Region = txtLand.Value
            .Euring = txtEuring.Value.Trim
            .Inschrift = txtInschrift.Value.Trim
            .Flag_Aktuell = chkAktuell.Checked
            .Flag_Visible = chkIsVisible.Checked
            .Flag_HomeZentrale = chkHomeZentrale.Checked

            ' An alias equal to EmptyItemText, compared without case or surrounding spaces, clears
            ' the field. An alias equal to the record's own code is not assigned at all, so the
            ' loaded value stays. Example: Kuerzel "abc" and alias "ABC" leave Alias_Zentrale
            ' unchanged.
            If txtAlias.Value.Trim.ToLower = Application.NetObjects.ComboBoxDatasets.EmptyItemText.Trim.ToLower Then
                .Alias_Zentrale = ""
            Else
                If txtAlias.Value.Trim.ToUpper <> txtKuerzel.Value.Trim.ToUpper Then .Alias_Zentrale = txtAlias.Value.Trim.ToUpper
            End If
            ' Verweis follows the same rules as Alias: the empty item clears it, and a value equal
            ' to the record's own code leaves the stored value untouched.
            If txtVerweis.Value.Trim.ToLower = Application.NetObjects.ComboBoxDatasets.EmptyItemText.Trim.ToLower Then
                .Verweis_Zentrale = ""
            Else
                If txtVerweis.Value.Trim.ToUpper <> txtKuerzel.Value.Trim.ToUpper Then .Verweis_Zentrale = txtVerweis.Value.Trim.ToUpper
            End If

            ' On success the record's ID is copied into ID_Beobachter so the caller can read it
            ' after DialogResult OK. In add mode this is the newly stored ID.
            If .Store(False, False) Then
                Me.ID_Beobachter = .ID_Beobachter
                DialogResult = Windows.Forms.DialogResult.OK
                Close()
            Else
                ' On failure the form stays open. The errors from LastCanStoreErrors are joined
                ' into one warning under a heading, and no message is shown when that list is
                ' empty.
                Dim ErrList As List(Of String) = .LastCanStoreErrors
                If ErrList.Count > 0 Then
                    MessageBox.Show(NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(ErrList, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbCrLf), Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End With

    End Sub

End Class
