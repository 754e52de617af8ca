' Fills eleven drop-down filter boxes of the location edit form, each from its own combo dataset
' type, and selects a given code in each. Every Fuelle method runs the same sequence: turn a blank
' code into "0", then either bind the control to a standard table on the first call or clear the
' values of the table it already holds, then make sure the code is present through ContainsValue
' and AddValue, assign it as the control's Value, and refresh when the control asks for it. The
' two FFH identifier fillers and the two monitoring fillers also replace non-numeric input with
' "0". NeinAlsZwei is a separate helper that maps a "0" code to 2.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class frmEditOrt
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'Spezielle WasserhaushaltDropDownList
    Private Sub FuelleWasserhaushalt(ByVal sValue As String)

        ' AllDisplayMember holds the single display-member column name that is passed as the last
        ' argument to AddDataTable; it is only filled in the first-call branch.
        Dim AllDisplayMember As New List(Of String)

        ' sValue must not be Nothing, because Trim on Nothing throws a NullReferenceException. A
        ' blank or whitespace-only code becomes "0", while a non-blank code is kept untrimmed, so
        ' " 3" is passed on with its leading space.
        If sValue.Trim = "" Then
            sValue = "0"
        End If

        ' A control without a DataTable has not been bound yet, so the first call configures it as
        ' a combobox and attaches the standard Wasserhaushalt table; later calls take the Else
        ' branch and reuse the attached table.
        If txtWasserhaushalt.DataTable Is Nothing Then

            AllDisplayMember.Clear()
            AllDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Wasserhaushalt))
            With txtWasserhaushalt
                .Type = FilterTextBox.eType.Combobox
                ' OwnerForm is set to the form that contains this one, not to this form itself.
                .OwnerForm = Me.ParentForm
                ' Table, display member and value member all come from the same dataset type;
                ' changing the type in one argument but not the others would bind columns from a
                ' different dataset.
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Wasserhaushalt, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Wasserhaushalt), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Wasserhaushalt), AllDisplayMember)
            End With

        Else
            ' Repeated calls pass the table the control already holds to ClearValues instead of
            ' building a new one, so the binding made in the first branch stays in place.
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtWasserhaushalt.DataTable, eComboDatasetTyp.Wasserhaushalt)
        End If

        ' The code is added only when ContainsValue reports it missing. A code the table lacks is
        ' therefore added before it is assigned as Value below, and a code it already has is not
        ' added a second time.
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWasserhaushalt.DataTable, eComboDatasetTyp.Wasserhaushalt, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtWasserhaushalt.DataTable, eComboDatasetTyp.Wasserhaushalt, sValue)
        End If

        ' The assignment must come after the table is bound and the code ensured; done earlier,
        ' the first call would set a Value on a control with no table attached.
        txtWasserhaushalt.Value = sValue

        ' Refresh runs only when the control itself reports MustRefresh, so an unchanged control
        ' is not redrawn.
        If txtWasserhaushalt.MustRefresh Then txtWasserhaushalt.Refresh()

    End Sub

    'Spezielle LichtverhaeltnisseDropDownList
    Private Sub FuelleLichtverhaeltnisse(ByVal sValue As String)

        Dim AllDisplayMember As New List(Of String)

        ' The same blank-to-"0" rule applies here: an input of "   " selects code "0", and an
        ' input of Nothing throws at Trim.
        If sValue.Trim = "" Then
            sValue = "0"
        End If

        ' The first call binds the control to the Lichtverhaeltnisse dataset, and every later call
        ' reuses that binding.
        If txtLichtverhaeltnisse.DataTable Is Nothing Then

            AllDisplayMember.Clear()
            AllDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Lichtverhaeltnisse))
            With txtLichtverhaeltnisse
                .Type = FilterTextBox.eType.Combobox
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Lichtverhaeltnisse, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Lichtverhaeltnisse), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Lichtverhaeltnisse), AllDisplayMember)
            End With

        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtLichtverhaeltnisse.DataTable, eComboDatasetTyp.Lichtverhaeltnisse)
        End If

        ' The ContainsValue and AddValue pair works on whichever table the control holds after the
        ' branch above, whether it was just attached or just cleared.
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtLichtverhaeltnisse.DataTable, eComboDatasetTyp.Lichtverhaeltnisse, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtLichtverhaeltnisse.DataTable, eComboDatasetTyp.Lichtverhaeltnisse, sValue)
        End If

        txtLichtverhaeltnisse.Value = sValue

        If txtLichtverhaeltnisse.MustRefresh Then txtLichtverhaeltnisse.Refresh()

    End Sub

    'Spezielle NutzungDropDownList
    Private Sub FuelleNutzung(ByVal sValue As String)

        Dim AllDisplayMember As New List(Of String)

        ' Nutzung has no numeric check, so any non-blank text, such as "x", reaches ContainsValue
        ' unchanged.
        If sValue.Trim = "" Then
            sValue = "0"
        End If

        ' The control is named Nutzung, but the dataset type used throughout is FlaechenNutzung;
        ' all six references below must use the same type.
        If txtNutzung.DataTable Is Nothing Then

            AllDisplayMember.Clear()
            AllDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.FlaechenNutzung))
            With txtNutzung
                .Type = FilterTextBox.eType.Combobox
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.FlaechenNutzung, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.FlaechenNutzung), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.FlaechenNutzung), AllDisplayMember)
            End With

        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtNutzung.DataTable, eComboDatasetTyp.FlaechenNutzung)
        End If

        ' If the code is not in the FlaechenNutzung table, it is added before it is selected.
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNutzung.DataTable, eComboDatasetTyp.FlaechenNutzung, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtNutzung.DataTable, eComboDatasetTyp.FlaechenNutzung, sValue)
        End If

        txtNutzung.Value = sValue

        If txtNutzung.MustRefresh Then txtNutzung.Refresh()

    End Sub

    'Spezielle NutzungIntensitaetDropDownList
    Private Sub FuelleNutzungIntensitaet(ByVal sValue As String)

        Dim AllDisplayMember As New List(Of String)

        ' A blank code becomes "0"; any other text is kept as given.
        If sValue.Trim = "" Then
            sValue = "0"
        End If

        ' The dataset type here is NutzungsIntensitaet, which is spelled differently from the
        ' control name txtNutzungIntensitaet.
        If txtNutzungIntensitaet.DataTable Is Nothing Then

            AllDisplayMember.Clear()
            AllDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.NutzungsIntensitaet))
            With txtNutzungIntensitaet
                .Type = FilterTextBox.eType.Combobox
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.NutzungsIntensitaet, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.NutzungsIntensitaet), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.NutzungsIntensitaet), AllDisplayMember)
            End With

        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtNutzungIntensitaet.DataTable, eComboDatasetTyp.NutzungsIntensitaet)
        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNutzungIntensitaet.DataTable, eComboDatasetTyp.NutzungsIntensitaet, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtNutzungIntensitaet.DataTable, eComboDatasetTyp.NutzungsIntensitaet, sValue)
        End If

        ' Value receives the possibly substituted code, so an empty input ends with "0" selected.
        txtNutzungIntensitaet.Value = sValue

        If txtNutzungIntensitaet.MustRefresh Then txtNutzungIntensitaet.Refresh()

    End Sub

    'Spezielle VerteilungDerArtDropDownList
    Private Sub FuelleVerteilungDerArt(ByVal sValue As String)

        Dim AllDisplayMember As New List(Of String)

        If sValue.Trim = "" Then
            sValue = "0"
        End If

        ' The control txtVerteilungDerArt is bound to the VerteilungsArt dataset on its first
        ' call.
        If txtVerteilungDerArt.DataTable Is Nothing Then

            AllDisplayMember.Clear()
            AllDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.VerteilungsArt))
            With txtVerteilungDerArt
                .Type = FilterTextBox.eType.Combobox
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.VerteilungsArt, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.VerteilungsArt), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.VerteilungsArt), AllDisplayMember)
            End With

        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerteilungDerArt.DataTable, eComboDatasetTyp.VerteilungsArt)
        End If

        ' The same check-then-add step as in the other fillers, applied to the VerteilungsArt
        ' table.
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerteilungDerArt.DataTable, eComboDatasetTyp.VerteilungsArt, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtVerteilungDerArt.DataTable, eComboDatasetTyp.VerteilungsArt, sValue)
        End If

        txtVerteilungDerArt.Value = sValue

        If txtVerteilungDerArt.MustRefresh Then txtVerteilungDerArt.Refresh()

    End Sub

    'Spezielle ExpositionDropDownList
    Private Sub FuelleExposition(ByVal sValue As String)

        Dim AllDisplayMember As New List(Of String)

        If sValue.Trim = "" Then
            sValue = "0"
        End If

        ' The control txtExposition is bound to the Exposition dataset on its first call; later
        ' calls clear that table's values instead.
        If txtExposition.DataTable Is Nothing Then

            AllDisplayMember.Clear()
            AllDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Exposition))
            With txtExposition
                .Type = FilterTextBox.eType.Combobox
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Exposition, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Exposition), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Exposition), AllDisplayMember)
            End With

        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtExposition.DataTable, eComboDatasetTyp.Exposition)
        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtExposition.DataTable, eComboDatasetTyp.Exposition, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtExposition.DataTable, eComboDatasetTyp.Exposition, sValue)
        End If

        txtExposition.Value = sValue

        ' Refresh follows the Value assignment, so any redraw shows the newly selected code.
        If txtExposition.MustRefresh Then txtExposition.Refresh()

    End Sub

    'Spezielle BeeintraechtigungDropDownList
    Private Sub FuelleBeeintraechtigung(ByVal sValue As String)

        Dim AllDisplayMember As New List(Of String)

        If sValue.Trim = "" Then
            sValue = "0"
        End If

        ' The control txtBeeintraechtigung uses the BeeintraechtigungsTyp dataset for its table,
        ' its display member and its value member.
        If txtBeeintraechtigung.DataTable Is Nothing Then

            AllDisplayMember.Clear()
            AllDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.BeeintraechtigungsTyp))
            With txtBeeintraechtigung
                .Type = FilterTextBox.eType.Combobox
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.BeeintraechtigungsTyp, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.BeeintraechtigungsTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.BeeintraechtigungsTyp), AllDisplayMember)
            End With

        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeeintraechtigung.DataTable, eComboDatasetTyp.BeeintraechtigungsTyp)
        End If

        ' A code missing from the BeeintraechtigungsTyp table is added so that it can be selected.
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeeintraechtigung.DataTable, eComboDatasetTyp.BeeintraechtigungsTyp, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtBeeintraechtigung.DataTable, eComboDatasetTyp.BeeintraechtigungsTyp, sValue)
        End If

        txtBeeintraechtigung.Value = sValue

        If txtBeeintraechtigung.MustRefresh Then txtBeeintraechtigung.Refresh()

    End Sub

    'Spezielle IDArtFFHBFNDropDownList
    Private Sub FuelleIDArtFFHBFN(ByVal sValue As String)

        Dim AllDisplayMember As New List(Of String)

        If sValue.Trim = "" Then
            sValue = "0"
        End If

        ' This filler also checks the trimmed text with IsNumber and replaces rejected input with
        ' "0". For example, "A12" becomes "0", while a blank input has already become "0" above.
        If Not IsNumber(sValue.Trim) Then
            sValue = "0"
        End If

        ' The control txtIDArtFFHBFN draws its entries from the FFHArt dataset.
        If txtIDArtFFHBFN.DataTable Is Nothing Then

            AllDisplayMember.Clear()
            AllDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.FFHArt))
            With txtIDArtFFHBFN
                .Type = FilterTextBox.eType.Combobox
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.FFHArt, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.FFHArt), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.FFHArt), AllDisplayMember)
            End With

        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtIDArtFFHBFN.DataTable, eComboDatasetTyp.FFHArt)
        End If

        ' After the numeric check, only "0" or text that IsNumber accepts reaches ContainsValue.
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtIDArtFFHBFN.DataTable, eComboDatasetTyp.FFHArt, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtIDArtFFHBFN.DataTable, eComboDatasetTyp.FFHArt, sValue)
        End If

        txtIDArtFFHBFN.Value = sValue

        If txtIDArtFFHBFN.MustRefresh Then txtIDArtFFHBFN.Refresh()

    End Sub

    'Spezielle IDLRTFFHBFNDropDownList
    Private Sub FuelleIDLRTFFHBFN(ByVal sValue As String)

        Dim AllDisplayMember As New List(Of String)

        If sValue.Trim = "" Then
            sValue = "0"
        End If

        ' The same numeric guard as in FuelleIDArtFFHBFN applies here: text that IsNumber rejects
        ' becomes "0" before any lookup.
        If Not IsNumber(sValue.Trim) Then
            sValue = "0"
        End If

        ' The control txtIDLRTFFHBFN is bound to the LRT dataset.
        If txtIDLRTFFHBFN.DataTable Is Nothing Then

            AllDisplayMember.Clear()
            AllDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.LRT))
            With txtIDLRTFFHBFN
                .Type = FilterTextBox.eType.Combobox
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.LRT, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.LRT), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.LRT), AllDisplayMember)
            End With

        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtIDLRTFFHBFN.DataTable, eComboDatasetTyp.LRT)
        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtIDLRTFFHBFN.DataTable, eComboDatasetTyp.LRT, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtIDLRTFFHBFN.DataTable, eComboDatasetTyp.LRT, sValue)
        End If

        ' The selected value is the checked code, kept untrimmed when IsNumber accepted it.
        txtIDLRTFFHBFN.Value = sValue

        If txtIDLRTFFHBFN.MustRefresh Then txtIDLRTFFHBFN.Refresh()

    End Sub

    ' Tauscht, falls nötig, den Wert 0 gegen den Wert 2
    Private Shared Function NeinAlsZwei(sValue As String) As String

        ' The input is returned unchanged unless its trimmed text is exactly "0". Nothing is
        ' returned as Nothing, " 0 " becomes "2", and "00" stays "00".
        NeinAlsZwei = sValue
        If sValue IsNot Nothing Then
            If sValue.Trim = "0" Then
                ' The integer 2 is converted to the String "2" on return because the function's
                ' result type is String.
                NeinAlsZwei = 2
            End If
        End If

    End Function

    ''' <summary>
    ''' Fills the federal monitoring drop-down from the ja_nein dataset, applying the blank and
    ''' numeric guards before the code is selected.
    ''' </summary>
    Private Sub FuelleBundesmonitoring(ByVal sValue As String)

        Dim AllDisplayMember As New List(Of String)

        If sValue.Trim = "" Then
            sValue = "0"
        End If

        ' Text that IsNumber rejects, such as "ja", is replaced with "0" before the lookup.
        If Not IsNumber(sValue.Trim) Then
            sValue = "0"
        End If

        If txtBundesmonitoring.DataTable Is Nothing Then

            AllDisplayMember.Clear()
            ' Bundesmonitoring and Landesmonitoring both use the ja_nein dataset type, but each
            ' control gets its own StdDataTable call and its own binding.
            AllDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.ja_nein))
            With txtBundesmonitoring
                .Type = FilterTextBox.eType.Combobox
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.ja_nein, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.ja_nein), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.ja_nein), AllDisplayMember)
            End With

        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtBundesmonitoring.DataTable, eComboDatasetTyp.ja_nein)
        End If

        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBundesmonitoring.DataTable, eComboDatasetTyp.ja_nein, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtBundesmonitoring.DataTable, eComboDatasetTyp.ja_nein, sValue)
        End If

        ' The code that ends up selected is "0" for blank or non-numeric input, and the given text
        ' otherwise.
        txtBundesmonitoring.Value = sValue

        If txtBundesmonitoring.MustRefresh Then txtBundesmonitoring.Refresh()

    End Sub

    ''' <summary>
    ''' This filler matches FuelleBundesmonitoring step for step but works on txtLandesmonitoring,
    ''' so a change to one of the two usually has to be made in the other as well.
    ''' </summary>
    Private Sub FuelleLandesmonitoring(ByVal sValue As String)

        Dim AllDisplayMember As New List(Of String)

        If sValue.Trim = "" Then
            sValue = "0"
        End If

        If Not IsNumber(sValue.Trim) Then
            sValue = "0"
        End If

        If txtLandesmonitoring.DataTable Is Nothing Then

            AllDisplayMember.Clear()
            ' The display member comes from ja_nein, the same dataset type as the table attached
            ' below.
            AllDisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.ja_nein))
            With txtLandesmonitoring
                .Type = FilterTextBox.eType.Combobox
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.ja_nein, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.ja_nein), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.ja_nein), AllDisplayMember)
            End With

        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtLandesmonitoring.DataTable, eComboDatasetTyp.ja_nein)
        End If

        ' The code is checked against this control's own table, independently of the
        ' Bundesmonitoring control.
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtLandesmonitoring.DataTable, eComboDatasetTyp.ja_nein, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtLandesmonitoring.DataTable, eComboDatasetTyp.ja_nein, sValue)
        End If

        txtLandesmonitoring.Value = sValue

        ' As in every filler, Refresh depends on the control's MustRefresh flag.
        If txtLandesmonitoring.MustRefresh Then txtLandesmonitoring.Refresh()

    End Sub


End Class
End Namespace
