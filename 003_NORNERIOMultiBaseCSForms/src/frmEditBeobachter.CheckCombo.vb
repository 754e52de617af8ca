' Ensures a single drop-down field on the observer edit form has its lookup table and shows a
' given stored value. CheckCombo compares the Control argument by reference against each of the
' form's FilterTextBox fields and runs the matching block; a control that matches none is left
' untouched. Most blocks follow the same sequence. First the field's value is normalised. Then the
' table is built through ComboBoxDatasets if it is missing or the dataset type is not cached, and
' otherwise ClearValues is called on it. The value is added with AddValue when ContainsValue does
' not report it, and finally the field is refreshed and given the value.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles.clsRes_Base
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets
Imports NORNERIO.MultiBaseCS.UserControls
Imports System.Text
Imports NORNERIO.Standard.Components.My.Resources
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class frmEditBeobachter
    Inherits KryptonForm

    ''' <summary>
    ''' SelectedValue is the stored key to display: a numeric ID for most fields, a GUID string for
    ''' the Verweis, Ansprechberinger and Land fields, and passed through unchanged for
    ''' Synchronisation.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal SelectedValue As String)
        ' l is shared by all blocks and is cleared before each use. It holds only the
        ' display-member name that is handed to AddDataTable as its last argument.
        Dim l As New List(Of String)()
        Dim s As String = ""

        '
        ' Anrede
        '
        If Control Is txtAnrede Then
            ' Numeric lookups default to "0". Any SelectedValue that IsNumber rejects becomes "0",
            ' so "" gives "0" and "7" stays "7".
            s = "0"
            If clsGlobalFunctions.IsNumber(SelectedValue) Then
                s = SelectedValue
            End If
            ' LoadCmb
            If (txtAnrede.DataTable Is Nothing) Or (Not (_App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.Anrede))) Then
                l.Clear()
                l.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Anrede))
                With txtAnrede
                    ' Type and OwnerForm are set before AddDataTable, so the table is attached to
                    ' a control that is already configured as a drop-down list.
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm

                    ' StdDataTable supplies the rows, and DisplayMember and ValueMember name the
                    ' shown and stored columns for the same dataset type. No row filter is passed
                    ' here, unlike the Personentyp, Verweis and Land blocks.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Anrede), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Anrede), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Anrede), l)

                    ' IsShowAllIfOnlyOneLeft is set on every rebuild path, in each block.
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' On this path the existing table object is kept and ClearValues is called on it
                ' instead of building a new table.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtAnrede.DataTable, eComboDatasetTyp.Anrede)
            End If
            ' AddValue runs only when ContainsValue returns False, so s is added at most once per
            ' call, whichever branch ran above.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAnrede.DataTable, eComboDatasetTyp.Anrede, s) Then

                _App.NetObjects.ComboBoxDatasets.AddValue(txtAnrede.DataTable, eComboDatasetTyp.Anrede, s)

            End If
            ' The refresh happens before Value is assigned, so any rows changed by AddDataTable,
            ' ClearValues or AddValue are in place when the value is set.
            If txtAnrede.MustRefresh Then
                txtAnrede.Refresh()
            End If
            ' s is the normalised value, never the raw SelectedValue, so a non-numeric input is
            ' shown as "0".
            txtAnrede.Value = s
        End If
        '

        '
        ' Personentyp
        ' 
        If Control Is txtPersonentyp Then
            s = "0"
            If clsGlobalFunctions.IsNumber(SelectedValue) Then
                s = SelectedValue
            End If
            ' LoadCmb
            If (txtPersonentyp.DataTable Is Nothing) Or (Not (_App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.PersonenTyp))) Then
                l.Clear()
                l.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.PersonenTyp))
                With txtPersonentyp
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    ' The fifth StdDataTable argument is a row filter, here "ID_PersonenTyp <> 3",
                    ' which leaves out rows of person type 3. The skipped optional arguments keep
                    ' their defaults.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.PersonenTyp, , , , "ID_PersonenTyp <> " & 3, ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.PersonenTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.PersonenTyp), l)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtPersonentyp.DataTable, eComboDatasetTyp.PersonenTyp)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtPersonentyp.DataTable, eComboDatasetTyp.PersonenTyp, s) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtPersonentyp.DataTable, eComboDatasetTyp.PersonenTyp, s)
            End If

            If txtPersonentyp.MustRefresh Then
                txtPersonentyp.Refresh()
            End If
            txtPersonentyp.Value = s
        End If

        '
        ' Sprache
        ' 
        If Control Is txtSprache Then
            ' Sprache repeats the numeric pattern. For example, SelectedValue "abc" is replaced by
            ' "0" before lookup and assignment.
            s = "0"
            If clsGlobalFunctions.IsNumber(SelectedValue) Then
                s = SelectedValue
            End If
            ' LoadCmb
            If (txtSprache.DataTable Is Nothing) Or (Not (_App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.Sprache))) Then
                l.Clear()
                l.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Sprache))
                With txtSprache
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Sprache), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Sprache), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Sprache), l)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtSprache.DataTable, eComboDatasetTyp.Sprache)

            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSprache.DataTable, eComboDatasetTyp.Sprache, s) Then

                _App.NetObjects.ComboBoxDatasets.AddValue(txtSprache.DataTable, eComboDatasetTyp.Sprache, s)

            End If
            If txtSprache.MustRefresh Then
                txtSprache.Refresh()
            End If
            txtSprache.Value = s
        End If


        '
        ' BeringerStatus
        '
        If Control Is txtBeringerStatus Then
            ' BeringerStatus, Aktivitaet, Mitteilung and Adressierung all use the same
            ' numeric-default sequence, each with its own eComboDatasetTyp and no row filter.
            s = "0"
            If clsGlobalFunctions.IsNumber(SelectedValue) Then
                s = SelectedValue
            End If

            If (txtBeringerStatus.DataTable Is Nothing) Or (Not (_App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.BirdBase_BeringerStatus))) Then
                l.Clear()
                l.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.BirdBase_BeringerStatus))
                With txtBeringerStatus
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.BirdBase_BeringerStatus), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.BirdBase_BeringerStatus), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.BirdBase_BeringerStatus), l)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeringerStatus.DataTable, eComboDatasetTyp.BirdBase_BeringerStatus)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeringerStatus.DataTable, eComboDatasetTyp.BirdBase_BeringerStatus, s) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeringerStatus.DataTable, eComboDatasetTyp.BirdBase_BeringerStatus, s)
            End If
            If txtBeringerStatus.MustRefresh Then
                txtBeringerStatus.Refresh()
            End If
            txtBeringerStatus.Value = s

        End If

        '
        ' Aktivität
        '
        If Control Is txtAktivitaet Then
            s = "0"
            If clsGlobalFunctions.IsNumber(SelectedValue) Then
                s = SelectedValue
            End If

            If (txtAktivitaet.DataTable Is Nothing) Or (Not (_App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.BirdBase_BeringerAktivitaet))) Then
                l.Clear()
                l.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.BirdBase_BeringerAktivitaet))
                With txtAktivitaet
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.BirdBase_BeringerAktivitaet), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.BirdBase_BeringerAktivitaet), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.BirdBase_BeringerAktivitaet), l)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtAktivitaet.DataTable, eComboDatasetTyp.BirdBase_BeringerAktivitaet)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAktivitaet.DataTable, eComboDatasetTyp.BirdBase_BeringerAktivitaet, s) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtAktivitaet.DataTable, eComboDatasetTyp.BirdBase_BeringerAktivitaet, s)
            End If
            If txtAktivitaet.MustRefresh Then
                txtAktivitaet.Refresh()
            End If
            txtAktivitaet.Value = s

        End If


        '
        ' Mitteilung
        '
        If Control Is txtMitteilung Then
            s = "0"
            If clsGlobalFunctions.IsNumber(SelectedValue) Then
                s = SelectedValue
            End If

            ' As in the other Or conditions, InCache is evaluated even when the table is Nothing.
            If (txtMitteilung.DataTable Is Nothing) Or (Not (_App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.BirdBase_BeringerMitteilung))) Then
                l.Clear()
                l.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.BirdBase_BeringerMitteilung))
                With txtMitteilung
                    .Type = FilterTextBox.eType.DropDownList

                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.BirdBase_BeringerMitteilung), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.BirdBase_BeringerMitteilung), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.BirdBase_BeringerMitteilung), l)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtMitteilung.DataTable, eComboDatasetTyp.BirdBase_BeringerMitteilung)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtMitteilung.DataTable, eComboDatasetTyp.BirdBase_BeringerMitteilung, s) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtMitteilung.DataTable, eComboDatasetTyp.BirdBase_BeringerMitteilung, s)
            End If
            If txtMitteilung.MustRefresh Then
                txtMitteilung.Refresh()
            End If
            txtMitteilung.Value = s

        End If

        '
        ' Verweis
        '
        If Control Is txtVerweis Then
            ' GUID-keyed field. SelectedValue is used as is, but Trim is called on it, so it must
            ' not be Nothing.
            s = SelectedValue
            ' A blank or whitespace-only value is replaced by the empty GUID formatted by
            ' FormatGUID_Std, so the field always receives a value in that GUID format.
            If s.Trim = "" Then
                s = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
            End If
            ' The filter is rebuilt on every call but passed to StdDataTable only on the rebuild
            ' path. The cached path calls ClearValues without it.
            Dim tmp_filter = New StringBuilder
            tmp_filter.Append("NOT ID_Personentyp=3")
            ' The observer being edited is excluded from its own reference list only when its ID
            ' is positive. With ID 42 the filter reads "NOT ID_Personentyp=3 AND NOT
            ' ID_Beobachter=42". With ID 0 only the person-type condition remains.
            If _Beobachter.ID_Beobachter > 0 Then
                tmp_filter.Append(" AND NOT ID_Beobachter=" & _Beobachter.ID_Beobachter)
            End If
            ' OrElse short-circuits here, so InCache is skipped when DataTable is Nothing.
            If (txtVerweis.DataTable Is Nothing) OrElse (Not (_App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.Beobachter))) Then
                l.Clear()
                l.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter))
                With txtVerweis
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    ' The filter string becomes the fifth StdDataTable argument, and the sixth is
                    ' passed as an empty string, as in the other filtered calls.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Beobachter, , , , tmp_filter.ToString, ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Beobachter), l)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' The Beobachter dataset is handled the same way as the numeric lookups,
                ' ClearValues then ContainsValue and AddValue, only with GUID keys.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerweis.DataTable, eComboDatasetTyp.Beobachter)
            End If

            If Not (_App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerweis.DataTable, eComboDatasetTyp.Beobachter, s)) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtVerweis.DataTable, eComboDatasetTyp.Beobachter, s)

            End If

            If txtVerweis.MustRefresh Then
                txtVerweis.Refresh()
            End If
            txtVerweis.Value = s

        End If


        '
        ' Ansprechberinger
        '
        If Control Is txtAnsprechberinger Then
            ' Same GUID handling as Verweis: a blank value becomes the formatted empty GUID, and a
            ' Nothing value would fail at Trim.
            s = SelectedValue
            If s.Trim = "" Then
                s = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
            End If

            ' No row filter is applied for BirdBase_Beringer, so all rows StdDataTable returns for
            ' that type are listed.
            If (txtAnsprechberinger.DataTable Is Nothing) OrElse (Not (_App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.BirdBase_Beringer))) Then
                l.Clear()
                l.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.BirdBase_Beringer))
                With txtAnsprechberinger
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.BirdBase_Beringer), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.BirdBase_Beringer), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.BirdBase_Beringer), l)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtAnsprechberinger.DataTable, eComboDatasetTyp.BirdBase_Beringer)

            End If
            If Not (_App.NetObjects.ComboBoxDatasets.ContainsValue(txtAnsprechberinger.DataTable, eComboDatasetTyp.BirdBase_Beringer, s)) Then

                _App.NetObjects.ComboBoxDatasets.AddValue(txtAnsprechberinger.DataTable, eComboDatasetTyp.BirdBase_Beringer, s)

            End If

            If txtAnsprechberinger.MustRefresh Then
                txtAnsprechberinger.Refresh()
            End If
            txtAnsprechberinger.Value = s

        End If

        '
        ' Adressierung
        '
        If Control Is txtAdressierung Then
            s = "0"
            If clsGlobalFunctions.IsNumber(SelectedValue) Then
                s = SelectedValue
            End If

            ' Adressierung is the last numeric lookup and follows the Anrede pattern exactly.
            If (txtAdressierung.DataTable Is Nothing) Or (Not (_App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.BirdBase_BeringerAdressierung))) Then
                l.Clear()
                l.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.BirdBase_BeringerAdressierung))
                With txtAdressierung
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.BirdBase_BeringerAdressierung), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.BirdBase_BeringerAdressierung), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.BirdBase_BeringerAdressierung), l)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtAdressierung.DataTable, eComboDatasetTyp.BirdBase_BeringerAdressierung)
            End If
            If Not (_App.NetObjects.ComboBoxDatasets.ContainsValue(txtAdressierung.DataTable, eComboDatasetTyp.BirdBase_BeringerAdressierung, s)) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtAdressierung.DataTable, eComboDatasetTyp.BirdBase_BeringerAdressierung, s)
            End If
            If txtAdressierung.MustRefresh Then
                txtAdressierung.Refresh()
            End If
            txtAdressierung.Value = s

        End If


        '
        ' Land
        '
        If Control Is txtLand Then
            ' Land is keyed by GUID like Verweis, with the same blank-to-empty-GUID default.
            s = SelectedValue
            If s.Trim = "" Then
                s = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
            End If

            If (txtLand.DataTable Is Nothing) Or (Not (_App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.AdministrativeEinheiten))) Then
                l.Clear()
                l.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.AdministrativeEinheiten))

                With txtLand
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    ' The table is restricted to AdministrativeEinheiten rows with ID_Regiontyp=2,
                    ' and only on the rebuild path.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.AdministrativeEinheiten, , , , "ID_Regiontyp=" & 2, ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.AdministrativeEinheiten), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.AdministrativeEinheiten), l)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLand.DataTable, eComboDatasetTyp.AdministrativeEinheiten)
            End If
            If Not (_App.NetObjects.ComboBoxDatasets.ContainsValue(txtLand.DataTable, eComboDatasetTyp.AdministrativeEinheiten, s)) Then

                _App.NetObjects.ComboBoxDatasets.AddValue(txtLand.DataTable, eComboDatasetTyp.AdministrativeEinheiten, s)

            End If
            If txtLand.MustRefresh Then
                txtLand.Refresh()
            End If
            txtLand.Value = s

        End If

        '
        ' Synchronisation
        '
        If Control Is txtSynchronisation Then
            ' Synchronisation takes SelectedValue with no default. A blank or non-numeric value is
            ' assigned unchanged.
            s = SelectedValue
            ' The table is built only once per control, while DataTable is Nothing. There is no
            ' InCache check, no ClearValues, and the value is not added when absent.
            If (txtSynchronisation.DataTable Is Nothing) Then
                l.Clear()
                l.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Synchronisation))
                With txtSynchronisation
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    ' This is the only StdDataTable call that passes a second argument, False.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Synchronisation, False), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Synchronisation), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Synchronisation), l)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            End If

            ' The same refresh-before-assign order as the other blocks applies here, but the table
            ' is never modified after its first build.
            If txtSynchronisation.MustRefresh Then
                txtSynchronisation.Refresh()
            End If
            txtSynchronisation.Value = s

        End If


    End Sub

End Class
