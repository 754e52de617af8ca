' Fills and selects the values of the frmEditBeobachter filter combo boxes. CheckCombo takes a
' control and a raw selected value and matches the control by reference against the form's fields.
' For the match it either builds a data table through the application's shared ComboBoxDatasets
' object or reuses the one already bound. It then makes sure the value to select is present,
' refreshes the control when it asks for it, and assigns the value last. Numeric-keyed combos fall
' back to "0", GUID-keyed combos to a formatted empty GUID, and the two yes/no combos to the code
' returned by JaNeinWert.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Text

Namespace DevEx
Partial Public Class frmEditBeobachter
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Membervariablen"

#End Region

#Region "Controls Combos verwalten"

    ''' <summary>
    ''' Every branch is a separate If rather than ElseIf, so all tests run against the same Control,
    ''' and a control that matches no field leaves everything unchanged. Branches that test
    ''' SelectedValue with IsNumber accept any text. The GUID branches call Trim on it and therefore
    ''' need it to be non-Nothing. The Synchronisation branch passes it on untouched.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, SelectedValue As String)
        If Control Is txtAnrede Then

            ' The list holds one entry, the dataset's DisplayMember, and is passed as the last
            ' argument to AddDataTable when the table is built. Clearing the freshly created list
            ' changes nothing.
            Dim l As New List(Of String)
            Dim strValue As String = "0"
            ' Any value IsNumber rejects, such as "" or "abc", leaves strValue at "0", so this
            ' combo is always given a numeric key.
            If IsNumber(SelectedValue) Then strValue = SelectedValue

            ' The table is rebuilt when the control has none yet or when the shared dataset
            ' reports that Anrede is not in cache; otherwise the bound table is kept. With Or
            ' rather than OrElse, both operands are evaluated, so InCache is queried even when
            ' DataTable is Nothing.
            If txtAnrede.DataTable Is Nothing = True Or Not Me._App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Anrede) Then
                l.Clear()
                l.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Anrede))

                ' Type and OwnerForm are set again on every rebuild, not only on first use, before
                ' the table is attached.
                With txtAnrede
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
                    .OwnerForm = Me.ParentForm
                    ' StdDataTable is called with True, 0, eAddInType.alle and two empty strings.
                    ' Its result is attached together with the dataset's DisplayMember and
                    ' ValueMember and the one-entry list l.
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Anrede, True, 0, BaseClasses.clsEnums.eAddInType.alle, "", ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Anrede), Me._App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Anrede), l)
                End With
            Else
                With txtAnrede
                    ' When a cached table is already bound, no new table is requested; the
                    ' existing one is passed to ClearValues for this dataset type before the value
                    ' check below.
                    Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Anrede)
                End With
            End If

            ' Ensures the table has an entry for strValue before it is assigned. If ContainsValue
            ' reports it missing, for example a stored "17" in a table that lists only 1 to 5,
            ' AddValue inserts it so the final assignment finds a match.
            If Not Me._App.NetObjects.ComboBoxDatasets.ContainsValue(txtAnrede.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Anrede, strValue) Then
                Me._App.NetObjects.ComboBoxDatasets.AddValue(txtAnrede.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Anrede, strValue)
            End If

            ' The refresh comes after any table change and value insertion, so the control is
            ' refreshed with the table in its final state.
            If txtAnrede.MustRefresh Then txtAnrede.Refresh()

            ' The value is written last because it relies on the table holding a matching entry.
            txtAnrede.Value = strValue
        End If
        ' Follows the same build-or-reuse, ensure-value, refresh, assign sequence as txtAnrede,
        ' using the Personentyp dataset.
        If Control Is txtPersonentyp Then

            Dim l As New List(Of String)
            Dim strValue As String = "0"
            If IsNumber(SelectedValue) Then strValue = SelectedValue

            If txtPersonentyp.DataTable Is Nothing = True Or Not Me._App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personentyp) Then
                l.Clear()
                l.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personentyp))

                With txtPersonentyp
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
                    .OwnerForm = Me.ParentForm
                    ' Unlike the other numeric combos, this one is filtered by
                    ' PersonentypFilter(). That call runs only when the table is rebuilt, so a
                    ' changed result has no effect while a cached table is reused.
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personentyp, True, 0, BaseClasses.clsEnums.eAddInType.alle, PersonentypFilter(), ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personentyp), Me._App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personentyp), l)
                End With
            Else
                With txtPersonentyp
                    Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personentyp)
                End With
            End If

            If Not Me._App.NetObjects.ComboBoxDatasets.ContainsValue(txtPersonentyp.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personentyp, strValue) Then
                Me._App.NetObjects.ComboBoxDatasets.AddValue(txtPersonentyp.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Personentyp, strValue)
            End If

            If txtPersonentyp.MustRefresh Then txtPersonentyp.Refresh()

            txtPersonentyp.Value = strValue
        End If
        ' Same sequence for the Sprache dataset, unfiltered, with "0" as the fallback key.
        If Control Is txtSprache Then

            Dim l As New List(Of String)
            Dim strValue As String = "0"
            If IsNumber(SelectedValue) Then strValue = SelectedValue

            If txtSprache.DataTable Is Nothing = True Or Not Me._App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache) Then
                l.Clear()
                l.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache))

                With txtSprache
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache, True, 0, BaseClasses.clsEnums.eAddInType.alle, "", ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache), Me._App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache), l)
                End With
            Else
                With txtSprache
                    Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache)
                End With
            End If

            If Not Me._App.NetObjects.ComboBoxDatasets.ContainsValue(txtSprache.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache, strValue) Then
                Me._App.NetObjects.ComboBoxDatasets.AddValue(txtSprache.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sprache, strValue)
            End If

            If txtSprache.MustRefresh Then txtSprache.Refresh()

            txtSprache.Value = strValue
        End If
        ' Same sequence for the Beringerstatus dataset, unfiltered, with "0" as the fallback key.
        If Control Is txtBeringerStatus Then

            Dim l As New List(Of String)
            Dim strValue As String = "0"
            If IsNumber(SelectedValue) Then strValue = SelectedValue

            If txtBeringerStatus.DataTable Is Nothing = True Or Not Me._App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beringerstatus) Then
                l.Clear()
                l.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beringerstatus))

                With txtBeringerStatus
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beringerstatus, True, 0, BaseClasses.clsEnums.eAddInType.alle, "", ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beringerstatus), Me._App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beringerstatus), l)
                End With
            Else
                With txtBeringerStatus
                    Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beringerstatus)
                End With
            End If

            If Not Me._App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeringerStatus.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beringerstatus, strValue) Then
                Me._App.NetObjects.ComboBoxDatasets.AddValue(txtBeringerStatus.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beringerstatus, strValue)
            End If

            If txtBeringerStatus.MustRefresh Then txtBeringerStatus.Refresh()

            txtBeringerStatus.Value = strValue
        End If
        ' The control txtAktivitaet is backed by the Beobachteraktivitaet dataset type; otherwise
        ' the sequence matches txtAnrede.
        If Control Is txtAktivitaet Then

            Dim l As New List(Of String)
            Dim strValue As String = "0"
            If IsNumber(SelectedValue) Then strValue = SelectedValue

            If txtAktivitaet.DataTable Is Nothing = True Or Not Me._App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachteraktivitaet) Then
                l.Clear()
                l.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachteraktivitaet))

                With txtAktivitaet
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachteraktivitaet, True, 0, BaseClasses.clsEnums.eAddInType.alle, "", ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachteraktivitaet), Me._App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachteraktivitaet), l)
                End With
            Else
                With txtAktivitaet
                    Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachteraktivitaet)
                End With
            End If

            If Not Me._App.NetObjects.ComboBoxDatasets.ContainsValue(txtAktivitaet.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachteraktivitaet, strValue) Then
                Me._App.NetObjects.ComboBoxDatasets.AddValue(txtAktivitaet.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachteraktivitaet, strValue)
            End If

            If txtAktivitaet.MustRefresh Then txtAktivitaet.Refresh()

            txtAktivitaet.Value = strValue
        End If
        ' The control txtMitteilung is backed by the Beobachtermitteilung dataset type, with the
        ' same numeric fallback and unfiltered table.
        If Control Is txtMitteilung Then

            Dim l As New List(Of String)
            Dim strValue As String = "0"
            If IsNumber(SelectedValue) Then strValue = SelectedValue

            If txtMitteilung.DataTable Is Nothing = True Or Not Me._App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachtermitteilung) Then
                l.Clear()
                l.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachtermitteilung))

                With txtMitteilung
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachtermitteilung, True, 0, BaseClasses.clsEnums.eAddInType.alle, "", ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachtermitteilung), Me._App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachtermitteilung), l)
                End With
            Else
                With txtMitteilung
                    Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachtermitteilung)
                End With
            End If

            If Not Me._App.NetObjects.ComboBoxDatasets.ContainsValue(txtMitteilung.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachtermitteilung, strValue) Then
                Me._App.NetObjects.ComboBoxDatasets.AddValue(txtMitteilung.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachtermitteilung, strValue)
            End If

            If txtMitteilung.MustRefresh Then txtMitteilung.Refresh()

            txtMitteilung.Value = strValue
        End If

        ' GUID-keyed combo: the value is kept as text, not checked with IsNumber, and the table is
        ' filtered to leave out certain rows.
        If Control Is txtVerweis Then

            Dim l As New List(Of String)
            ' Blank or whitespace-only input is replaced by Guid.Empty formatted through
            ' FormatGUID_Std. Any other text, GUID or not, passes through unchanged.
            Dim strValue As String = SelectedValue
            If strValue.Trim = "" Then strValue = FormatGUID_Std(Guid.Empty.ToString)

            ' The filter is built on every call but only used when the table is rebuilt. For an
            ' ID_Beobachter of 42 it reads "NOT ID_Personentyp=3 AND NOT ID_Beobachter=42". For an
            ' ID of 0 or below, only the first clause remains, so no row is excluded by ID.
            Dim Filter As New StringBuilder
            Filter.Append("NOT ID_Personentyp=3")
            If _Beobachter.ID_Beobachter > 0 Then Filter.Append(" AND NOT ID_Beobachter=" & _Beobachter.ID_Beobachter)

            ' OrElse short-circuits here, so InCache is not called when no table is bound yet.
            If txtVerweis.DataTable Is Nothing = True OrElse Not Me._App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter_Verweis) Then
                l.Clear()
                l.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter_Verweis))

                With txtVerweis
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
                    .OwnerForm = Me.ParentForm
                    ' The filter text is passed as the fifth StdDataTable argument, where the
                    ' plain combos pass "".
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter_Verweis, True, 0, BaseClasses.clsEnums.eAddInType.alle, Filter.ToString, ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter_Verweis), Me._App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter_Verweis), l)
                End With
            Else
                With txtVerweis
                    Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter_Verweis)
                End With
            End If

            ' As with the numeric combos, a GUID not found in the table is added, so a reference
            ' to a row removed by the filter still has an entry to select.
            If Not Me._App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerweis.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter_Verweis, strValue) Then
                Me._App.NetObjects.ComboBoxDatasets.AddValue(txtVerweis.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter_Verweis, strValue)
            End If

            If txtVerweis.MustRefresh Then txtVerweis.Refresh()

            txtVerweis.Value = strValue

        End If

        ' txtAnsprechberinger uses the Verweis dataset type, not Beobachter_Verweis, with no
        ' filter and the same blank-to-empty-GUID fallback as txtVerweis.
        If Control Is txtAnsprechberinger Then

            Dim l As New List(Of String)
            Dim strValue As String = SelectedValue
            ' Trim requires SelectedValue to be non-Nothing; blank text becomes the formatted
            ' empty GUID.
            If strValue.Trim = "" Then strValue = FormatGUID_Std(Guid.Empty.ToString)

            If txtAnsprechberinger.DataTable Is Nothing = True OrElse Not Me._App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verweis) Then
                l.Clear()
                l.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verweis))

                With txtAnsprechberinger
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verweis, True, 0, BaseClasses.clsEnums.eAddInType.alle, "", ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verweis), Me._App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verweis), l)
                End With
            Else
                With txtAnsprechberinger
                    Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verweis)
                End With
            End If

            If Not Me._App.NetObjects.ComboBoxDatasets.ContainsValue(txtAnsprechberinger.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verweis, strValue) Then
                Me._App.NetObjects.ComboBoxDatasets.AddValue(txtAnsprechberinger.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verweis, strValue)
            End If

            If txtAnsprechberinger.MustRefresh Then txtAnsprechberinger.Refresh()

            txtAnsprechberinger.Value = strValue

        End If

        ' Numeric-keyed like txtAnrede, using the Adressierung dataset and "0" as fallback.
        If Control Is txtAdressierung Then

            Dim l As New List(Of String)
            Dim strValue As String = "0"
            If IsNumber(SelectedValue) Then strValue = SelectedValue

            If txtAdressierung.DataTable Is Nothing = True Or Not Me._App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Adressierung) Then
                l.Clear()
                l.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Adressierung))

                With txtAdressierung
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Adressierung, True, 0, BaseClasses.clsEnums.eAddInType.alle, "", ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Adressierung), Me._App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Adressierung), l)
                End With
            Else
                With txtAdressierung
                    Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Adressierung)
                End With
            End If

            If Not Me._App.NetObjects.ComboBoxDatasets.ContainsValue(txtAdressierung.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Adressierung, strValue) Then
                Me._App.NetObjects.ComboBoxDatasets.AddValue(txtAdressierung.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Adressierung, strValue)
            End If

            If txtAdressierung.MustRefresh Then txtAdressierung.Refresh()

            txtAdressierung.Value = strValue
        End If

        ' GUID-keyed combo over the Region dataset, limited to one region type. It uses Or, so
        ' InCache is evaluated even when DataTable is Nothing.
        If Control Is txtLand Then

            Dim l As New List(Of String)
            Dim strValue As String = SelectedValue
            ' Blank input becomes the formatted empty GUID; any other text is kept as given.
            If strValue.Trim = "" Then strValue = FormatGUID_Std(Guid.Empty.ToString)

            If txtLand.DataTable Is Nothing = True Or Not Me._App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region) Then
                l.Clear()
                l.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region))

                With txtLand
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
                    .OwnerForm = Me.ParentForm
                    ' The filter concatenates "ID_Regiontyp=" with eRegionType.Land. VB's &
                    ' operator turns an enum into its numeric value, so the string holds the
                    ' number, not the member name.
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region, True, 0, BaseClasses.clsEnums.eAddInType.alle, "ID_Regiontyp=" & eRegionType.Land, ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region), Me._App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region), l)
                End With
            Else
                With txtLand
                    Me._App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region)
                End With
            End If

            If Not Me._App.NetObjects.ComboBoxDatasets.ContainsValue(txtLand.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region, strValue) Then
                Me._App.NetObjects.ComboBoxDatasets.AddValue(txtLand.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region, strValue)
            End If

            If txtLand.MustRefresh Then txtLand.Refresh()

            txtLand.Value = strValue
        End If

        ' This branch builds its table only when none is bound. It has no cache check, no
        ' ClearValues, and no ContainsValue or AddValue step, so a value missing from the table is
        ' assigned as is.
        If Control Is txtSynchronisation Then

            Dim l As New List(Of String)
            ' SelectedValue is used unchanged, with no numeric or blank fallback, so whatever the
            ' caller supplies reaches Value directly.
            Dim strValue As String = SelectedValue

            If txtSynchronisation.DataTable Is Nothing Then
                l.Clear()
                l.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation))

                With txtSynchronisation
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
                    .OwnerForm = Me.ParentForm
                    ' StdDataTable receives False as its second argument here, where the numeric
                    ' and GUID branches above pass True.
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation, False, 0, BaseClasses.clsEnums.eAddInType.alle, "", ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), Me._App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), l)
                End With
            End If

            If txtSynchronisation.MustRefresh Then txtSynchronisation.Refresh()

            txtSynchronisation.Value = strValue
        End If

        ' One block serves both yes/no controls. The cast to FilterTextBox gives access to
        ' DataTable, MustRefresh and Value through a single variable.
        If Control Is txtOnlineAuskunft OrElse Control Is txteMailOnlineAuskunft Then
            Dim Ctl As NORNERIO.Standard.Controls.DevEx.FilterTextBox = CType(Control, NORNERIO.Standard.Controls.DevEx.FilterTextBox)

            Dim l As New List(Of String)
            ' The If operator evaluates only the chosen branch. Numeric input such as "1" is kept,
            ' and non-numeric input such as "" becomes JaNeinWert(False), which is "2". Any other
            ' number, such as "7", passes through without a range check.
            Dim strValue As String = If(IsNumber(SelectedValue), SelectedValue, JaNeinWert(False))

            ' Like Synchronisation, the JaNein table is built once per control and never passed to
            ' ContainsValue or AddValue. A later call only refreshes and sets the value.
            If Ctl.DataTable Is Nothing Then
                l.Clear()
                l.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.JaNein))

                With Ctl
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.JaNein, False, 0, BaseClasses.clsEnums.eAddInType.alle, "", ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.JaNein), Me._App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.JaNein), l)
                End With
            End If

            If Ctl.MustRefresh Then Ctl.Refresh()

            ' Each of the two controls keeps its own table, because the check and build run
            ' against Ctl rather than a shared field.
            Ctl.Value = strValue
        End If

    End Sub

    ''' <summary>
    ''' Maps True to "1" and False to "2", so neither answer uses "0", the fallback key of the
    ''' numeric combos. Being Shared, it reads no form state, and CheckCombo uses it only as the
    ''' default for the yes/no controls.
    ''' </summary>
    Private Shared Function JaNeinWert(Wert As Boolean) As String
        Return If(Wert, "1", "2")
    End Function

#End Region

End Class

End Namespace
