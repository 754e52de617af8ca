' Pushes one field value, given as text, into its editor control on the additional-observation
' form. GetControl supplies the control, and the field decides how the text is handled. Dropdown
' fields use a FilterTextBox whose DataTable is kept in step with the shared
' _App.NetObjects.ComboBoxDatasets. In those branches the value is added to the table when
' ContainsValue says it is absent, so it can still be selected. Observer and origin dropdowns also
' rebuild their table when the dataset's Ticks change, and origin also rebuilds when the
' user-rights filter changes. Plain fields go to an Eingabe control unchanged.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTab
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.SpatialReferences
Imports NORNERIO.Standard.PropertyGrid
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class frmEditZusatzBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Properties"

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Returns True once the value has been handed to the control. Returns False, changing nothing,
    ''' when GetControl gives Nothing, when the control is not the type the field expects, or when
    ''' no Case handles the field. sValue is passed ByVal, so the defaulting and normalising below
    ''' never reach the caller. Branches that call sValue.Trim need a non-Nothing string.
    ''' </summary>
    Private Function SetFieldValue(Field As eFields, sValue As String) As Boolean

        Dim c As Object
        Dim CB As FilterTextBox
        Dim CB_E As Eingabe
        Dim sL As New List(Of String)
        ' Filter handed to StdDataTable for the origin dropdown. It is only set in the Herkunft
        ' branch, and an empty string means no restriction.
        Dim HerkuntGUID_Filter As String


        HerkuntGUID_Filter = ""


        ' The field-to-control mapping lives in GetControl, so a field with no control ends the
        ' call at the next line.
        c = GetControl(Field)

        If c Is Nothing Then Return False

        Select Case Field

            ' Numeric lookup fields default blank text to "0", so "   " becomes "0" before the
            ' lookup. Each such branch then makes sure that value is in the control's table before
            ' selecting it.
            Case eFields.GenauigkeitAnzahl
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = "0"
                With _App.NetObjects.ComboBoxDatasets
                    ' The empty Then branch means AddValue runs only when ContainsValue reports
                    ' the value missing, so repeated calls with the same value add it only once.
                    If .ContainsValue(CB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, sValue) Then
                    Else
                        .AddValue(CB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, sValue)
                    End If
                End With
                ' Refresh runs before Value is assigned, so a row added just above is already in
                ' the control when it is selected.
                CB.Refresh()
                CB.Value = sValue
                Return True
            ' Same add-if-missing pattern as above, against the FundTyp dataset.
            Case eFields.FundTyp
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = "0"
                With _App.NetObjects.ComboBoxDatasets
                    If .ContainsValue(CB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FundTyp, sValue) Then
                    Else
                        .AddValue(CB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FundTyp, sValue)
                    End If
                End With
                CB.Refresh()
                CB.Value = sValue
                Return True
            ' Same pattern against the Einheit dataset.
            Case eFields.Einheit
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = "0"
                With _App.NetObjects.ComboBoxDatasets
                    If .ContainsValue(CB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue) Then
                    Else
                        .AddValue(CB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue)
                    End If
                End With
                CB.Refresh()
                CB.Value = sValue
                Return True

            ' Both fields draw on the Beobachter dataset. Blank text becomes the empty GUID in the
            ' form FormatGUID_Std gives it, instead of "0".
            Case eFields.Beobachter, eFields.Bestimmer
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)
                ' The table is rebuilt when the control has none yet, or when IsUpdated reports
                ' the dataset changed since the Ticks stored on the control. OrElse skips
                ' IsUpdated when DataTable is Nothing.
                If CB.DataTable Is Nothing OrElse _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, CB.Ticks) Then
                    sL.Clear()
                    ' sL carries a single column, the dataset's display member, as the fourth
                    ' argument of AddDataTable.
                    sL.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                    With CB
                        .Type = FilterTextBox.eType.DropDown
                        .OwnerForm = Me.ParentForm
                        ' Builds the control's table from StdDataTable for Beobachter. The display
                        ' and value members are read from the same shared dataset object.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), sL)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                Else
                    ' When the table is current it is kept, and ClearValues is called on it before
                    ' the value check below.
                    With _App.NetObjects.ComboBoxDatasets
                        .ClearValues(CB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

                    End With
                End If
                With _App.NetObjects.ComboBoxDatasets
                    If .ContainsValue(CB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                    Else
                        .AddValue(CB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
                    End If
                End With
                With CB
                    ' Unlike the simpler branches, Refresh runs here only when the control reports
                    ' MustRefresh.
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                    ' Stores the dataset's current Ticks so the next call's IsUpdated check
                    ' compares against this point.
                    .Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                End With
                Return True

            ' Art is handled entirely by CheckCombo_Art, and this branch reports True whatever
            ' that call does.
            Case eFields.Art
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                Call CheckCombo_Art(CB, sValue)
                Return True

            ' Same add-if-missing pattern against the Besatz dataset, written through With CB.
            Case eFields.Besatz
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = "0"
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Besatz, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Besatz, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True

            ' Three-state yes/no mapping, compared after Trim and ToLower. For example, "JA", "
            ' true " and "1" all become "1", "-1" is kept as "-1", and anything else, blank
            ' included, becomes "0".
            Case eFields.UF_56
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                Select Case sValue.Trim.ToLower
                    Case "1", "ja", "wahr", "true"
                        sValue = "1"
                    Case "-1"
                        sValue = "-1"
                    Case Else
                        sValue = "0"
                End Select
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.JaNein, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.JaNein, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True

            ' Two-state mapping. "-1" is folded into "1" along with "1", "ja", "wahr" and "true",
            ' and every other text becomes "0". Both this branch and UF_56 use the JaNein dataset.
            Case eFields.Flag_Aggregiert
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                Select Case sValue.Trim.ToLower
                    Case "1", "-1", "ja", "wahr", "true"
                        sValue = "1"
                    Case Else
                        sValue = "0"
                End Select
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.JaNein, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.JaNein, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True

            ' Same add-if-missing pattern against the Habitat dataset.
            Case eFields.Habitat
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = "0"
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Habitat, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Habitat, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True

            ' Same pattern against the Material dataset.
            Case eFields.Material  'Material
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = "0"
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Material, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Material, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True

            ' Same pattern against the Nachweistyp dataset.
            Case eFields.Nachweistyp  'Nachweisart
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = "0"
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True

            ' Same pattern against the Verhalten dataset.
            Case eFields.Verhalten  'Verhaltensweise
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = "0"
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True

            ' No blank default here, so an empty string is looked up, added if missing and
            ' selected exactly as given.
            Case eFields.Quelle  'Quelle
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True

            ' Origin dropdown. Blank text becomes the formatted empty GUID. The table is rebuilt
            ' when the dataset changes or when the filter differs from the one the table was built
            ' with.
            Case eFields.Herkunft
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

                HerkuntGUID_Filter = ""
                ' The filter depends on the user's Herkunft_Mode. In ReduceRights it applies only
                ' to an existing observation whose GUID_User differs from the current user's. In
                ' ExpandRights it applies whenever the user has Herkunft items. Any other mode
                ' leaves it empty.
                Select Case _App.User.Herkunft_Mode
                    Case clsEnums.eModeHerkunft.ReduceRights
                        If Not Beobachtung_IsNew Then
                            If Not GUID_Equal(_Beobachtung.GUID_User, _App.User.GUID_User) Then
                                HerkuntGUID_Filter = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
                            End If
                        End If

                    Case clsEnums.eModeHerkunft.ExpandRights
                        If _App.User.Herkunft_HasItems Then
                            HerkuntGUID_Filter = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
                        End If
                End Select
                ' TagExt holds the filter the current table was built with. If a table exists and
                ' that filter differs from the one just computed, ClearDataTable is called.
                If CB.DataTable IsNot Nothing Then
                    If CB.TagExt.ToString <> HerkuntGUID_Filter Then
                        CB.ClearDataTable()
                    End If
                End If
                If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)
                ' Same rebuild test as the observer branch, keyed on the Datenbankherkunft dataset
                ' and the control's stored Ticks.
                If CB.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft, CB.Ticks) Then
                    sL.Clear()
                    sL.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft))
                    With CB
                        .Type = FilterTextBox.eType.DropDown
                        .OwnerForm = Me.ParentForm
                        ' Unlike the observer table, StdDataTable receives the computed filter
                        ' here, so the listed origins depend on the user's rights for this record.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft, True, 0, clsEnums.eAddInType.Unbekannt, HerkuntGUID_Filter, ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft), sL)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                Else
                    ' A current table is kept, and ClearValues is called on it before the value
                    ' check below.
                    With _App.NetObjects.ComboBoxDatasets
                        .ClearValues(CB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft)

                    End With
                End If
                ' Add-if-missing against the Datenbankherkunft dataset, so the record's origin can
                ' be selected even when it is not in the table yet.
                With _App.NetObjects.ComboBoxDatasets
                    If .ContainsValue(CB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft, sValue) Then
                    Else
                        .AddValue(CB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft, sValue)
                    End If
                End With
                With CB
                    ' Refresh runs only when the control reports MustRefresh. Ticks and the filter
                    ' are then saved for the next call's rebuild tests.
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                    .Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Datenbankherkunft)
                    ' Recording the filter in TagExt lets the check above detect a changed filter
                    ' on the next call. For example, a table built with an empty filter is cleared
                    ' when a later call computes a non-empty one.
                    .TagExt = HerkuntGUID_Filter
                End With
                Return True


            ' Same add-if-missing pattern against the Qualitaet dataset, with blank text
            ' defaulting to "0".
            Case eFields.Qualitaet  'Qualitaet
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = "0"
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True

            ' Same pattern against the Quartiertyp dataset.
            Case eFields.Quartiertyp  'Quartiertyp
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = "0"
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True

            ' Same pattern against the Reproduktion dataset.
            Case eFields.Reproduktion  'Reproduktion
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = "0"
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True

            ' Same pattern against the Revierstatus dataset.
            Case eFields.Revierstatus  'Revierstatus
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                If sValue.Trim = "" Then sValue = "0"
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Revierstatus, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Revierstatus, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True

            ' Like Quelle, no blank default. The text is looked up, added if missing and selected
            ' in the ID_UF_59 dataset exactly as given.
            Case eFields.UF_59
                If Not TypeOf c Is FilterTextBox Then Return False
                CB = CType(c, FilterTextBox)
                With CB
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.ID_UF_59, sValue) Then
                    Else
                        _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.ID_UF_59, sValue)
                    End If
                    .Refresh()
                    .Value = sValue
                End With
                Return True


            ' Free-entry fields, covering counts, measurements, text, Datum and Jahr. They use no
            ' dataset and no blank defaulting, and any conversion or validation is left to the
            ' Eingabe control.
            Case eFields.Anzahl_Min,
                 eFields.Anzahl_Max,
                 eFields.Details,
                 eFields.Bemerkung,
                 eFields.Ringnummer,
                 eFields.Unterarmlaenge,
                 eFields.Daumenlaenge,
                 eFields.Anzahl_Weiblich,
                 eFields.Anzahl_Maennlich,
                 eFields.Anzahl_Adult,
                 eFields.Anzahl_Juvenil,
                 eFields.Anzahl_Geschaetzt_Adult,
                 eFields.Anzahl_Geschaetzt_Juvenil,
                 eFields.WeitereBeobachter,
                 eFields.Masse,
                 eFields.Laenge_5_Finger,
                 eFields.Anzahl_Totfunde_Adult,
                 eFields.Anzahl_Totfunde_Juvenil,
                 eFields.Anzahl_Wiederfunde_Maennlich,
                 eFields.Anzahl_Wiederfunde_Weiblich,
                 eFields.Anzahl_Geschaetzt_Gesamt,
                 eFields.UF_55,
                 eFields.UF_57,
                 eFields.UF_58,
                 eFields.UF_60,
                 eFields.UF_61,
                 eFields.UF_62,
                 eFields.UF_63,
                 eFields.Datum,
                 eFields.Jahr

                ' These fields need an Eingabe control. A FilterTextBox mapped to one of them
                ' makes the call return False.
                If Not TypeOf c Is Eingabe Then Return False
                CB_E = CType(c, Eingabe)
                CB_E.Value = sValue
                Return True

            ' A field without a branch here is reported as not set, and its control is left
            ' untouched.
            Case Else
                Return False

        End Select

    End Function

#End Region

End Class
