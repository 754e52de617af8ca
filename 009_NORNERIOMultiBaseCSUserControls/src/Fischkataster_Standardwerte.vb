' Keeps default values for a fish-register entry form in a per-application settings store and
' shows them in one free-text field and six drop-down lists. Setting Application calls
' InitControl, which calls RefreshData. RefreshData reads each saved default and passes it to
' CheckCombo, which builds or reuses the list's table, makes sure the value is in it, and selects
' it. When a list's value changes, all six list values are written back. The text field is written
' back when it is validated.
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.clsGlobalFunctions

''' <summary>
''' User control whose state is the saved defaults. The lists' tables are built lazily and kept
''' between calls until they are cleared or found stale.
''' </summary>
Public Class Fischkataster_Standardwerte

#Region " Eigenschaften "

    ''' <summary>
    ''' Section name under which every default is read and saved, together with the application
    ''' title as the first key part.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Fischkataster"

    ''' <summary>
    ''' Stays Nothing until Application is assigned; the event handlers and InitControl return early
    ''' while it is Nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing

#End Region

#Region " Events "

    ''' <summary>
    ''' The setter is the only place shown that starts loading, so each assignment reloads all
    ''' defaults into the controls.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            InitControl()
        End Set
    End Property

#End Region

#Region " Methoden "

    ''' <summary>
    ''' Callers must set Application first, because this method uses _App without a Nothing check.
    ''' Each list is handled by its own CheckCombo call, so their order only decides which value is
    ''' selected first.
    ''' </summary>
    Public Sub RefreshData(Optional ByVal ReloadCombos As Boolean = False)

        ' CheckCombo rebuilds a list when its DataTable is Nothing, so clearing here makes the
        ' next steps fetch fresh tables instead of reusing the cached ones.
        If ReloadCombos Then

            txtHerkunft.ClearDataTable()
            txtHerausgabe.ClearDataTable()
            txtVerwendung.ClearDataTable()
            txtNachweistyp.ClearDataTable()
            txtBefischer.ClearDataTable()
            txtErfassungstyp.ClearDataTable()

        End If

        ' The text field takes the stored string as it is; only the six lists go through
        ' CheckCombo.
        txtGeraet.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Geraet", "")
        ' Herkunft and Befischer default to an empty string, which CheckCombo turns into the empty
        ' GUID; the other lists default to "0".
        CheckCombo(txtHerkunft, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Herkunft", ""))
        CheckCombo(txtHerausgabe, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Herausgabe", "0"))
        CheckCombo(txtVerwendung, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Verwendung", "0"))
        CheckCombo(txtNachweistyp, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Nachweistyp", "0"))
        CheckCombo(txtBefischer, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Befischer", ""))
        CheckCombo(txtErfassungstyp, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Erfassungstyp", "0"))

    End Sub

    ''' <summary>
    ''' Guard so that a Nothing assignment to Application leaves the controls untouched.
    ''' </summary>
    Private Sub InitControl()

        If _App Is Nothing Then Exit Sub

        RefreshData()

    End Sub

    ''' <summary>
    ''' Dispatches on reference identity: exactly one of the six If blocks matches the passed
    ''' control, and a control not in the list does nothing. Every block follows the same order:
    ''' build or reuse the table, add the value if it is missing, refresh, then assign Value.
    ''' </summary>
    Private Sub CheckCombo(ByVal oFilterTextBox As FilterTextBox, ByVal sValue As String)

        ' Holds only the display column, so each list shows that single column; it is cleared
        ' before each use.
        Dim oColumnList As New List(Of String)
        Dim sFilter As String = ""

        ' Only this list is filtered, and it is the only list that remembers its filter in Tag.
        If oFilterTextBox Is txtHerkunft Then

            sFilter = ""

            ' The filter applies only in ReduceRights mode when the user has entries; in every
            ' other case it stays "", which means unfiltered.
            Select Case _App.User.Herkunft_Mode
                Case clsEnums.eModeHerkunft.ReduceRights
                    If _App.User.Herkunft_HasItems Then sFilter = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
            End Select

            ' Clearing the cached table on a filter change forces a rebuild below. For example, if
            ' Tag holds "" from an earlier unfiltered build and the user now gets a non-empty
            ' filter, the strings differ and the table is rebuilt with the new filter.
            If txtHerkunft.DataTable IsNot Nothing Then
                If txtHerkunft.Tag.ToString <> sFilter Then txtHerkunft.ClearDataTable()
            End If

            ' A blank or whitespace value becomes the empty GUID in the standard format, so the
            ' lookup and selection below always use a GUID string.
            If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

            ' A rebuild happens when there is no table or when the shared dataset reports changes
            ' since the Ticks stamp stored on this control. Otherwise the existing table is
            ' reused.
            If txtHerkunft.DataTable Is Nothing Or _
               _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, txtHerkunft.Ticks) Then

                oColumnList.Clear()
                oColumnList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))


                With txtHerkunft
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    ' The user filter is passed here, so the rows a restricted user sees are
                    ' limited when the table is built.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, 0, clsEnums.eAddInType.Unbekannt, sFilter, ""), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _
                                  oColumnList)

                    .IsShowAllIfOnlyOneLeft = True

                End With

            Else
                ' On reuse, values added by earlier calls are cleared first, so they do not pile
                ' up across refreshes.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            End If

            ' A saved value that is missing from the dataset, such as the empty GUID or a row no
            ' longer listed, is added so that it can still be selected.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)

            ' Refresh runs before Value is set, so the control works from the table that now holds
            ' the value.
            If txtHerkunft.MustRefresh Then txtHerkunft.Refresh()

            txtHerkunft.Value = sValue
            ' Recording the dataset's current stamp lets the next IsUpdated call return false
            ' until the dataset changes again.
            txtHerkunft.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            ' Stored after the build so that the check above compares against the filter actually
            ' in use.
            txtHerkunft.Tag = sFilter

        End If

        ' Same steps as Herkunft, but with no filter and no empty-GUID substitution, so a blank
        ' value is looked up as it is.
        If oFilterTextBox Is txtHerausgabe Then

            If txtHerausgabe.DataTable Is Nothing Or _
               _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, txtHerausgabe.Ticks) Then

                oColumnList.Clear()
                oColumnList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe))

                With txtHerausgabe
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), _
                                  oColumnList)
                    .IsShowAllIfOnlyOneLeft = True

                End With

            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue)

            If txtHerausgabe.MustRefresh Then txtHerausgabe.Refresh()

            txtHerausgabe.Value = sValue

        End If

        If oFilterTextBox Is txtVerwendung Then

            ' Staleness here is judged by whether the dataset is still in the cache, not by a
            ' Ticks stamp, so nothing is stored on the control afterwards.
            If txtVerwendung.DataTable Is Nothing Or _
               _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verwendung) = False Then

                oColumnList.Clear()
                oColumnList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung))

                With txtVerwendung
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verwendung, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung), _
                                  oColumnList)
                    .IsShowAllIfOnlyOneLeft = True

                End With

            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue)

            If txtVerwendung.MustRefresh Then txtVerwendung.Refresh()

            txtVerwendung.Value = sValue

        End If

        ' Same cache-based check as Verwendung. The With block only groups the refresh and the
        ' assignment.
        If oFilterTextBox Is txtNachweistyp Then

            If txtNachweistyp.DataTable Is Nothing Or _
               _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp) = False Then

                oColumnList.Clear()
                oColumnList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp))


                With txtNachweistyp
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp), _
                                  oColumnList)
                    .IsShowAllIfOnlyOneLeft = True

                End With

            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue)

            With txtNachweistyp
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

        ' This list is filled from the Beobachter dataset. Like Herkunft, a blank value becomes
        ' the empty GUID before the lookup.
        If oFilterTextBox Is txtBefischer Then

            If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

            If txtBefischer.DataTable Is Nothing Or _
               _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, txtBefischer.Ticks) Then

                oColumnList.Clear()
                oColumnList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

                With txtBefischer
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _
                                  oColumnList)
                    .IsShowAllIfOnlyOneLeft = True

                End With

            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBefischer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBefischer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtBefischer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)

            If txtBefischer.MustRefresh Then txtBefischer.Refresh()
            txtBefischer.Value = sValue
            txtBefischer.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

        End If


        ' Same cache-based check and steps as Verwendung, applied to the
        ' Fischkataster_Erfassungstyp dataset.
        If oFilterTextBox Is txtErfassungstyp Then

            If txtErfassungstyp.DataTable Is Nothing Or _
               _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp) = False Then

                oColumnList.Clear()
                oColumnList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp))

                With txtErfassungstyp
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    ' Like the other lists, this one passes 0 as the category (no category filter).
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp), _
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp), _
                                 oColumnList)
                    .IsShowAllIfOnlyOneLeft = True

                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtErfassungstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp)
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtErfassungstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtErfassungstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fischkataster_Erfassungstyp, sValue)


            If txtErfassungstyp.MustRefresh Then txtErfassungstyp.Refresh()
            txtErfassungstyp.Value = sValue

        End If

    End Sub

    ''' <summary>
    ''' One handler serves all six lists, and it writes every list's current value rather than only
    ''' the one that changed.
    ''' </summary>
    Private Sub txtHerausgabe_ValueChanged(Sender As Object) Handles _
    txtBefischer.ValueChanged,
    txtErfassungstyp.ValueChanged, txtHerkunft.ValueChanged, txtHerausgabe.ValueChanged, txtVerwendung.ValueChanged, txtNachweistyp.ValueChanged

        ' Value changes can fire before Application is assigned; without this check the save calls
        ' would fail on a Nothing _App.
        If _App Is Nothing Then Exit Sub

        ' Keys match those read in RefreshData, so the next load shows these values as defaults.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Herkunft", txtHerkunft.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Herausgabe", txtHerausgabe.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Verwendung", txtVerwendung.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Nachweistyp", txtNachweistyp.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Befischer", txtBefischer.Value)
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Erfassungstyp", txtErfassungstyp.Value)

    End Sub

    ''' <summary>
    ''' The text field is saved when it is validated, on leaving the field, rather than on each
    ''' keystroke, and it is not saved by the list handler above.
    ''' </summary>
    Private Sub txtGeraet_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtGeraet.Validating

        ' Same guard as in the list handler, because validation can happen before Application is
        ' set.
        If _App Is Nothing Then Exit Sub

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Default_Geraet", txtGeraet.Value)

    End Sub

#End Region

End Class
