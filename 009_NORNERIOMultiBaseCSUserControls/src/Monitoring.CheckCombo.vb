' Fills and selects the dropdown lists on the Fischotter and Wolf monitoring sub-controls for the
' current observation. CheckCombo receives one list control and the value to show, picks a branch
' by ID_AddIn and then by control identity, turns blank or invalid values into a per-list default,
' and either loads the control's DataTable from _App.NetObjects.ComboBoxDatasets or resets the one
' it has. A loaded table is reused until IsUpdated flags the tick stamp the control saved last
' time, or until InCache reports the dataset missing, depending on the list. Herkunft lists also
' keep in Tag the user filter they were built with.
Imports System.ComponentModel
Imports DevExpress.Utils.Menu
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports TaskDialogInterop
Imports R = NORNERIO.MultiBaseCS.UserControls.My.Resources
Imports DevExpress.XtraBars

Partial Public Class Monitoring
    Inherits System.Windows.Forms.UserControl

#Region " Methods "

    ''' <summary>
    ''' Brings one list control into a consistent state and selects sValue in it. Control is
    ''' compared by reference, so only the sub-control fields named below have any effect, and any
    ''' other object passes through every If untouched. sValue must not be Nothing in the branches
    ''' that call Trim on it. Most branches run the same steps in the same order: default the value,
    ''' build or reset the table, make sure the value is present, refresh, assign, and, for
    ''' tick-tracked lists, store the new stamp.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)

        ' Shared by whichever branch matches. Each branch clears it and then adds exactly one
        ' entry, the dataset's display member, before passing it as the last argument of
        ' AddDataTable.
        Dim sList As New List(Of String)

        ' Both guards run before any branch, because every branch reads _App.NetObjects and most
        ' table builds read _Beobachtung.ID_Kategorie. If either is Nothing, the call changes
        ' nothing and the control keeps whatever list and value it already had.
        If _App Is Nothing Then Exit Sub
        If _Beobachtung Is Nothing Then Exit Sub


        ' ID_AddIn decides which sub-control's fields are compared against Control. An add-in type
        ' that matches neither Case clause leaves the method without touching any control.
        Select Case ID_AddIn

            ' The blocks in this case are separate Ifs rather than ElseIf. Because each compares
            ' Control with a different field, at most one block runs per call, as long as those
            ' fields hold distinct controls.
            Case clsEnums.eAddInType.Fischotter_Monitoring

                'Artdetails
                If Control Is Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung Then

                    ' ArtDerBeobachtung defaults to 1 rather than 0 or an empty GUID. "" or "   "
                    ' becomes "1", and so does any text that IsNumber rejects, while a value such
                    ' as "2" passes through unchanged.
                    If sValue.Trim = "" Then sValue = 1.ToString
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then sValue = 1.ToString

                    ' This list is built only when the control has no table yet. It has no
                    ' IsUpdated or InCache test, so later calls never request it again and only go
                    ' through ClearValues.
                    If Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung.DataTable Is Nothing Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ArtDerBeobachtung))
                        With Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung
                            .Type = FilterTextBox.eType.DropDown
                            ' OwnerForm is taken from Me.ParentForm only at build time. It is
                            ' Nothing while this user control is not hosted on a form, and the
                            ' reset path never updates it.
                            .OwnerForm = Me.ParentForm
                            ' The second StdDataTable argument is False here, while every other
                            ' list in this method passes True. The table is requested for the
                            ' category of the current observation.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtDerBeobachtung, False, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ArtDerBeobachtung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ArtDerBeobachtung), sList)
                            .IsShowAllIfOnlyOneLeft = True
                            ' IsSorted is set to False only for this list. Toleranz and
                            ' Territorium instead name ID_Sort as their sort column, and the other
                            ' lists leave sorting as the control has it.
                            .IsSorted = False
                        End With
                    Else
                        ' An existing table is kept and passed to ClearValues for the same dataset
                        ' type instead of being requested again from StdDataTable.
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.ArtDerBeobachtung)
                    End If

                    ' Refresh, when MustRefresh asks for it, runs after the build or reset above
                    ' and before the value is assigned, so the selection is made on the table in
                    ' its updated state.
                    If Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung.MustRefresh Then Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung.Refresh()
                    ' Unlike the other branches, this one neither calls ContainsValue/AddValue nor
                    ' stores Ticks. The value is assigned whether or not the table holds a
                    ' matching row.
                    Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung.Value = sValue

                End If

                'Beobachter
                If Control Is Monitoring_Fischotter_Allgemein.txtBeobachter Then

                    ' A blank or whitespace-only value becomes the empty GUID in the form produced
                    ' by FormatGUID_Std. A non-blank value is kept untrimmed and is not checked
                    ' for GUID form.
                    If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

                    ' VB's Or evaluates both operands, so IsUpdated is called even when DataTable
                    ' is Nothing. It receives the Ticks this control saved at the end of its
                    ' previous call, so whether a loaded table is rebuilt depends on what
                    ' IsUpdated reports for that stamp.
                    If Monitoring_Fischotter_Allgemein.txtBeobachter.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, Monitoring_Fischotter_Allgemein.txtBeobachter.Ticks) Then
                        If Not _Beobachtung Is Nothing Then

                            sList.Clear()
                            sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                            With Monitoring_Fischotter_Allgemein.txtBeobachter
                                .Type = FilterTextBox.eType.DropDown
                                .OwnerForm = Me.ParentForm
                                ' The display and value members passed with the table come from
                                ' the same Beobachter dataset type as the table itself. The True
                                ' flag and the observation's category are passed to StdDataTable.
                                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), sList)
                                .IsShowAllIfOnlyOneLeft = True
                            End With
                        End If
                    Else
                        ' When the table exists and IsUpdated reports nothing, the table is reused
                        ' and only ClearValues is applied before the value check below.
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Fischotter_Allgemein.txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                    End If

                    ' ContainsValue guards AddValue, so a value missing from the table, for
                    ' example the empty-GUID default if the dataset lacks it, is added once. A
                    ' second call with the same value finds it and adds nothing.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Fischotter_Allgemein.txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Fischotter_Allgemein.txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
                    End If

                    ' Refresh runs after AddValue may have added a row and before Value is set,
                    ' keeping the order add, refresh, assign.
                    If Monitoring_Fischotter_Allgemein.txtBeobachter.MustRefresh Then Monitoring_Fischotter_Allgemein.txtBeobachter.Refresh()
                    Monitoring_Fischotter_Allgemein.txtBeobachter.Value = sValue
                    ' The stamp is read after the value is set and is stored on this control, and
                    ' the next call passes it to IsUpdated. Without this assignment, the reload
                    ' test would keep comparing against an older stamp.
                    Monitoring_Fischotter_Allgemein.txtBeobachter.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

                End If

                'Bestimmer
                If Control Is Monitoring_Fischotter_Allgemein.txtBestimmer Then

                    ' Bestimmer uses the same blank default as Beobachter: the empty GUID
                    ' formatted by FormatGUID_Std.
                    If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

                    ' Every call in this block uses the Beobachter dataset type, so txtBestimmer
                    ' and txtBeobachter read the same dataset and its ticks. Each control still
                    ' keeps its own Ticks and decides separately whether to reload.
                    If Monitoring_Fischotter_Allgemein.txtBestimmer.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, Monitoring_Fischotter_Allgemein.txtBestimmer.Ticks) Then

                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                        With Monitoring_Fischotter_Allgemein.txtBestimmer
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' The table is built from the Beobachter dataset with the True flag
                            ' and the observation's category, exactly as for txtBeobachter, but it
                            ' becomes txtBestimmer's own DataTable.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Fischotter_Allgemein.txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                    End If

                    ' Example: with a blank sValue, the formatted empty GUID is looked up in
                    ' txtBestimmer's table and added there if missing. txtBeobachter's table is
                    ' not touched by this call.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Fischotter_Allgemein.txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Fischotter_Allgemein.txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
                    End If

                    If Monitoring_Fischotter_Allgemein.txtBestimmer.MustRefresh Then Monitoring_Fischotter_Allgemein.txtBestimmer.Refresh()
                    Monitoring_Fischotter_Allgemein.txtBestimmer.Value = sValue
                    ' The stored stamp comes from the Beobachter dataset, matching the type passed
                    ' to IsUpdated at the top of this block.
                    Monitoring_Fischotter_Allgemein.txtBestimmer.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)


                End If

                'Quelle
                If Control Is Monitoring_Fischotter_Allgemein.txtQuelle Then

                    ' Quelle has no blank default. sValue therefore reaches ContainsValue and
                    ' AddValue exactly as passed, including an empty string. Quelle is also the
                    ' only list set to FilterTextBox.eType.DropDown.
                    If Monitoring_Fischotter_Allgemein.txtQuelle.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Quelle, Monitoring_Fischotter_Allgemein.txtQuelle.Ticks) Then
                        ' Quelle reloads under the same two conditions as Beobachter: no table
                        ' yet, or an IsUpdated result for the Quelle dataset against the control's
                        ' stored Ticks.
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle))
                        With Monitoring_Fischotter_Allgemein.txtQuelle
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' Like the other tick-tracked lists, Quelle is requested with the True
                            ' flag and the observation's category.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quelle, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Fischotter_Allgemein.txtQuelle.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle)
                    End If

                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Fischotter_Allgemein.txtQuelle.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Fischotter_Allgemein.txtQuelle.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue)
                    End If

                    If Monitoring_Fischotter_Allgemein.txtQuelle.MustRefresh Then Monitoring_Fischotter_Allgemein.txtQuelle.Refresh()
                    Monitoring_Fischotter_Allgemein.txtQuelle.Value = sValue
                    ' The Quelle stamp is saved here so that the next call's IsUpdated test
                    ' compares against the dataset state used in this pass.
                    Monitoring_Fischotter_Allgemein.txtQuelle.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Quelle)

                End If

                'Sammlung
                If Control Is Monitoring_Fischotter_Allgemein.txtSammlung Then

                    ' Sammlung gets the same empty-GUID default as Beobachter, so a blank value
                    ' never reaches the lookups below as an empty string.
                    If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

                    ' Tick-tracked like Quelle: a reload is decided by the control's missing table
                    ' or by IsUpdated for the Sammlung dataset with this control's stored Ticks.
                    If Monitoring_Fischotter_Allgemein.txtSammlung.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Sammlung, Monitoring_Fischotter_Allgemein.txtSammlung.Ticks) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung))
                        With Monitoring_Fischotter_Allgemein.txtSammlung
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' Built with the True flag and the observation's category, and shown
                            ' through the Sammlung display and value members.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Sammlung, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Fischotter_Allgemein.txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
                    End If

                    ' Adds sValue to the Sammlung table only when ContainsValue reports it
                    ' missing, so repeated calls with the same value add it once.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Fischotter_Allgemein.txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Fischotter_Allgemein.txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue)
                    End If

                    If Monitoring_Fischotter_Allgemein.txtSammlung.MustRefresh Then Monitoring_Fischotter_Allgemein.txtSammlung.Refresh()
                    Monitoring_Fischotter_Allgemein.txtSammlung.Value = sValue
                    ' Stores the Sammlung stamp used by the next IsUpdated test for this control.
                    Monitoring_Fischotter_Allgemein.txtSammlung.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)

                End If

                'Herkunft
                If Control Is Monitoring_Fischotter_Allgemein.txtHerkunft Then
                    ' gdsTemp holds the Herkunft filter for the current user. It stays empty
                    ' unless the rule below fills it, and its value is both passed to StdDataTable
                    ' and stored in Tag at the end of this block.
                    Dim gdsTemp = ""

                    '1) Filter lesen:
                    If _App.User.Herkunft_Mode = clsEnums.eModeHerkunft.ReduceRights And _App.User.Herkunft_HasItems Then
                        ' The filter is read only when the user's Herkunft mode is ReduceRights
                        ' and Herkunft_HasItems is True. VB's And evaluates both properties either
                        ' way.
                        gdsTemp = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
                    End If

                    '2) Filter vergleichen mit Tag:
                    If Not Monitoring_Fischotter_Allgemein.txtHerkunft.DataTable Is Nothing Then
                        ' Tag holds the filter that was used when the current table was built, and
                        ' the comparison is skipped while no table exists. Tag.ToString relies on
                        ' Tag having been set, which the end of this block does on every pass.
                        If Monitoring_Fischotter_Allgemein.txtHerkunft.Tag.ToString <> gdsTemp Then
                            ' A different filter means the loaded rows were requested under
                            ' another filter, so ClearDataTable is called before the reload test
                            ' below. Example: the table was built with filter F and Tag holds F;
                            ' the user then has no Herkunft items, gdsTemp stays empty, Tag
                            ' differs, and the table is cleared.
                            Monitoring_Fischotter_Allgemein.txtHerkunft.ClearDataTable()
                        End If
                    End If

                    ' The blank default comes after the filter comparison, which never reads
                    ' sValue, so the two steps do not affect each other.
                    If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

                    ' After a possible ClearDataTable, this test decides whether the table is
                    ' requested again. It uses the same missing-table or IsUpdated rule as the
                    ' other tick-tracked lists.
                    If Monitoring_Fischotter_Allgemein.txtHerkunft.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, Monitoring_Fischotter_Allgemein.txtHerkunft.Ticks) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
                        With Monitoring_Fischotter_Allgemein.txtHerkunft
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' The fourth StdDataTable argument is left out and gdsTemp goes in the
                            ' fifth. In this method, only the Herkunft lists pass the user's
                            ' filter to the dataset.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, _Beobachtung.ID_Kategorie, , gdsTemp), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        ' The reset path does not pass the filter. A table kept here was built
                        ' with the filter that the Tag check above has just matched against
                        ' gdsTemp.
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Fischotter_Allgemein.txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
                    End If
                    ' Makes sure the defaulted or passed Herkunft value is in the table before it
                    ' is assigned, adding it once when ContainsValue reports it missing.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Fischotter_Allgemein.txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Fischotter_Allgemein.txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
                    End If

                    If Monitoring_Fischotter_Allgemein.txtHerkunft.MustRefresh Then Monitoring_Fischotter_Allgemein.txtHerkunft.Refresh()
                    Monitoring_Fischotter_Allgemein.txtHerkunft.Value = sValue
                    ' Ticks and Tag are both updated at the end of every pass through this block:
                    ' the stamp for IsUpdated and the filter for the next Tag comparison.
                    Monitoring_Fischotter_Allgemein.txtHerkunft.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)

                    '3) Tag festlegen:
                    Monitoring_Fischotter_Allgemein.txtHerkunft.Tag = gdsTemp

                End If

                'Qualität
                If Control Is Monitoring_Fischotter_Allgemein.txtQualitaet Then
                    ' Qualitaet holds numeric codes. A blank value or one that IsNumber rejects
                    ' becomes "0", while a value such as "3" passes through unchanged.
                    If sValue.Trim = "" Then sValue = "0"
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then sValue = "0"

                    ' Instead of a tick stamp, this list reloads when it has no table or when
                    ' InCache reports the Qualitaet dataset absent. No Ticks are read or stored
                    ' for it, and Or calls InCache even when DataTable is Nothing.
                    If Monitoring_Fischotter_Allgemein.txtQualitaet.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet))
                        With Monitoring_Fischotter_Allgemein.txtQualitaet
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' Built with the True flag and the observation's category from the
                            ' Qualitaet dataset.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        ' A kept table is only passed to ClearValues, and the InCache state
                        ' decides when it is requested again.
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Fischotter_Allgemein.txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet)
                    End If
                    ' Example: with the default "0", the code is added to the Qualitaet table only
                    ' if ContainsValue does not find it, so the assignment below has a matching
                    ' entry.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Fischotter_Allgemein.txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Fischotter_Allgemein.txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue)
                    End If
                    With Monitoring_Fischotter_Allgemein.txtQualitaet

                        ' Refresh and assignment complete this branch. No stamp follows, because
                        ' reloading depends on InCache alone.
                        If .MustRefresh Then .Refresh()
                        .Value = sValue

                    End With
                End If

                'Art der Herausgabe
                If Control Is Monitoring_Fischotter_Allgemein.txtHerausgabe Then
                    ' Herausgabe uses the same "0" default for blank or non-numeric input as
                    ' Qualitaet.
                    If sValue.Trim = "" Then sValue = "0"
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then sValue = "0"
                    ' Reloads on a missing table or when InCache reports the Herausgabe dataset
                    ' absent. Or evaluates both tests.
                    If Monitoring_Fischotter_Allgemein.txtHerausgabe.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe))
                        With Monitoring_Fischotter_Allgemein.txtHerausgabe
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' Requested with the True flag and the observation's category.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Fischotter_Allgemein.txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe)
                    End If
                    ' Adds sValue only when ContainsValue reports it missing from the Herausgabe
                    ' table.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Fischotter_Allgemein.txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Fischotter_Allgemein.txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue)
                    End If

                    With Monitoring_Fischotter_Allgemein.txtHerausgabe

                        ' Refresh before assignment, with no Ticks stored for this
                        ' InCache-governed list.
                        If .MustRefresh Then .Refresh()
                        .Value = sValue

                    End With
                End If

                'Verwendung
                If Control Is Monitoring_Fischotter_Allgemein.txtVerwendung Then
                    ' Verwendung follows the Qualitaet pattern: "" or non-numeric input becomes
                    ' "0".
                    If sValue.Trim = "" Then sValue = "0"
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then sValue = "0"
                    ' The InCache test for the Verwendung dataset stands in for a tick stamp here.
                    If Monitoring_Fischotter_Allgemein.txtVerwendung.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verwendung) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung))
                        With Monitoring_Fischotter_Allgemein.txtVerwendung
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verwendung, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Fischotter_Allgemein.txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung)
                    End If
                    ' Ensures the Verwendung value is present once before it is assigned.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Fischotter_Allgemein.txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Fischotter_Allgemein.txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue)
                    End If


                    With Monitoring_Fischotter_Allgemein.txtVerwendung
                        ' Refresh runs only if MustRefresh is set, and then the value is selected.
                        If .MustRefresh Then .Refresh()
                        .Value = sValue
                    End With
                End If

                'Toleranz
                If Control Is Monitoring_Fischotter_Allgemein.txtToleranz Then
                    ' Toleranz also defaults blank or non-numeric input to "0".
                    If sValue.Trim = "" Then sValue = "0"
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then sValue = "0"
                    ' Reloads on a missing table or when InCache reports the Toleranz dataset
                    ' absent.
                    If Monitoring_Fischotter_Allgemein.txtToleranz.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Toleranz) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz))
                        With Monitoring_Fischotter_Allgemein.txtToleranz
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Toleranz, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz), sList)
                            .IsShowAllIfOnlyOneLeft = True
                            ' Toleranz is sorted ascending by ID_Sort. The sort is set only when
                            ' the table is built, so a reset through ClearValues leaves the sort
                            ' settings as they were.
                            .SortedColumn = "ID_Sort"
                            .SortDirection = ListSortDirection.Ascending
                        End With
                    Else
                        ' A kept table is reset with ClearValues for the Toleranz dataset type.
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Fischotter_Allgemein.txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz)
                    End If
                    ' Adds the Toleranz value once if ContainsValue does not find it.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Fischotter_Allgemein.txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Fischotter_Allgemein.txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue)
                    End If
                    With Monitoring_Fischotter_Allgemein.txtToleranz
                        ' Refresh and select. This is the last control handled in the Fischotter
                        ' case.
                        If .MustRefresh Then .Refresh()
                        .Value = sValue
                    End With
                End If

                ' Ends the Fischotter case. VB cases do not fall through, so the Wolf clauses are
                ' never reached from here in any case.
                Exit Select

            ' Two inclusive ranges of eAddInType values share the Wolf sub-controls. Each Wolf
            ' block below mirrors its Fischotter counterpart, adding Nachweissicherheit, its
            ' Erstbewertung and Territorium.
            Case clsEnums.eAddInType.Wolf_Heulen To clsEnums.eAddInType.Wolf_Spur, clsEnums.eAddInType.Wolf_Fotofalle To clsEnums.eAddInType.Wolf_Anzahl

                'Beobachter
                If Control Is Monitoring_Wolf_Allgemein.txtBeobachter Then

                    ' Wolf Beobachter uses the same empty-GUID default as the Fischotter one, on
                    ' Monitoring_Wolf_Allgemein.
                    If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

                    ' The Wolf and Fischotter Beobachter controls each keep their own Ticks. A
                    ' change to the Beobachter dataset is therefore judged separately for each on
                    ' its next call.
                    If Monitoring_Wolf_Allgemein.txtBeobachter.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, Monitoring_Wolf_Allgemein.txtBeobachter.Ticks) Then
                        If Not _Beobachtung Is Nothing Then
                            sList.Clear()
                            sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                            With Monitoring_Wolf_Allgemein.txtBeobachter
                                .Type = FilterTextBox.eType.DropDown
                                .OwnerForm = Me.ParentForm
                                ' Built from the Beobachter dataset with the True flag and the
                                ' observation's category.
                                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), sList)
                                .IsShowAllIfOnlyOneLeft = True
                            End With
                        End If
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Wolf_Allgemein.txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                    End If

                    ' Adds the Beobachter value once when ContainsValue reports it missing.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Wolf_Allgemein.txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Wolf_Allgemein.txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
                    End If

                    If Monitoring_Wolf_Allgemein.txtBeobachter.MustRefresh Then Monitoring_Wolf_Allgemein.txtBeobachter.Refresh()
                    Monitoring_Wolf_Allgemein.txtBeobachter.Value = sValue
                    ' Saves the Beobachter stamp on the Wolf control for its next IsUpdated test.
                    Monitoring_Wolf_Allgemein.txtBeobachter.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

                End If

                'Bestimmer
                If Control Is Monitoring_Wolf_Allgemein.txtBestimmer Then

                    ' Wolf Bestimmer defaults blank input to the formatted empty GUID.
                    If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

                    ' Like the Fischotter Bestimmer, it uses the Beobachter dataset type and its
                    ' own Ticks.
                    If Monitoring_Wolf_Allgemein.txtBestimmer.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, Monitoring_Wolf_Allgemein.txtBestimmer.Ticks) Then

                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                        With Monitoring_Wolf_Allgemein.txtBestimmer
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' The table comes from the Beobachter dataset but becomes this
                            ' control's own DataTable.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Wolf_Allgemein.txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                    End If

                    ' Adds the value once to the Bestimmer table, leaving the Beobachter control's
                    ' table unchanged.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Wolf_Allgemein.txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Wolf_Allgemein.txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
                    End If

                    If Monitoring_Wolf_Allgemein.txtBestimmer.MustRefresh Then Monitoring_Wolf_Allgemein.txtBestimmer.Refresh()
                    Monitoring_Wolf_Allgemein.txtBestimmer.Value = sValue
                    ' The stamp is the Beobachter dataset's, matching the type passed to IsUpdated
                    ' above.
                    Monitoring_Wolf_Allgemein.txtBestimmer.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)


                End If

                'Quelle
                If Control Is Monitoring_Wolf_Allgemein.txtQuelle Then

                    ' Wolf Quelle has no default step, so sValue is used exactly as passed, and
                    ' Trim is never called on it here.
                    If Monitoring_Wolf_Allgemein.txtQuelle.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Quelle, Monitoring_Wolf_Allgemein.txtQuelle.Ticks) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle))
                        With Monitoring_Wolf_Allgemein.txtQuelle
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' Requested with the True flag and the observation's category.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quelle, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Wolf_Allgemein.txtQuelle.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle)
                    End If

                    ' Adds sValue once when ContainsValue reports it missing, whatever text it
                    ' holds.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Wolf_Allgemein.txtQuelle.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Wolf_Allgemein.txtQuelle.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue)
                    End If

                    If Monitoring_Wolf_Allgemein.txtQuelle.MustRefresh Then Monitoring_Wolf_Allgemein.txtQuelle.Refresh()
                    Monitoring_Wolf_Allgemein.txtQuelle.Value = sValue
                    ' Stores the Quelle stamp for the next reload test.
                    Monitoring_Wolf_Allgemein.txtQuelle.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Quelle)

                End If

                'Sammlung
                If Control Is Monitoring_Wolf_Allgemein.txtSammlung Then

                    ' Sammlung on the Wolf control defaults blank input to the formatted empty
                    ' GUID.
                    If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

                    ' Tick-tracked: reloads on a missing table or when IsUpdated flags the stored
                    ' Ticks for Sammlung.
                    If Monitoring_Wolf_Allgemein.txtSammlung.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Sammlung, Monitoring_Wolf_Allgemein.txtSammlung.Ticks) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung))
                        With Monitoring_Wolf_Allgemein.txtSammlung
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Sammlung, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Wolf_Allgemein.txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
                    End If

                    ' Makes sure the Sammlung value is in the table before it is assigned.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Wolf_Allgemein.txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Wolf_Allgemein.txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue)
                    End If

                    If Monitoring_Wolf_Allgemein.txtSammlung.MustRefresh Then Monitoring_Wolf_Allgemein.txtSammlung.Refresh()
                    Monitoring_Wolf_Allgemein.txtSammlung.Value = sValue
                    ' Saves the Sammlung stamp on this control.
                    Monitoring_Wolf_Allgemein.txtSammlung.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)

                End If

                'Herkunft
                If Control Is Monitoring_Wolf_Allgemein.txtHerkunft Then
                    ' Same three-step Herkunft filter handling as the Fischotter block: read the
                    ' filter, compare it with Tag, and store it in Tag at the end.
                    Dim gdsTemp = ""

                    '1) Filter lesen:
                    If _App.User.Herkunft_Mode = clsEnums.eModeHerkunft.ReduceRights And _App.User.Herkunft_HasItems Then
                        ' Filled only in ReduceRights mode when the user has Herkunft items;
                        ' otherwise it stays empty.
                        gdsTemp = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
                    End If

                    '2) Filter vergleichen mit Tag:
                    If Not Monitoring_Wolf_Allgemein.txtHerkunft.DataTable Is Nothing Then
                        ' Compares the Tag from the last build with the current filter, but only
                        ' once a table exists.
                        If Monitoring_Wolf_Allgemein.txtHerkunft.Tag.ToString <> gdsTemp Then
                            ' Called on a filter change before the reload test below, so the later
                            ' steps work from the cleared state.
                            Monitoring_Wolf_Allgemein.txtHerkunft.ClearDataTable()
                        End If
                    End If

                    ' The blank default is applied independently of the filter steps above.
                    If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

                    ' Reload test using the Herkunft dataset's IsUpdated and this control's stored
                    ' Ticks.
                    If Monitoring_Wolf_Allgemein.txtHerkunft.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, Monitoring_Wolf_Allgemein.txtHerkunft.Ticks) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
                        With Monitoring_Wolf_Allgemein.txtHerkunft
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' gdsTemp goes in the fifth argument, with the fourth left out, just
                            ' as in the Fischotter Herkunft branch.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, _Beobachtung.ID_Kategorie, , gdsTemp), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Wolf_Allgemein.txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
                    End If

                    ' Adds the Herkunft value once if ContainsValue does not find it.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Wolf_Allgemein.txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Wolf_Allgemein.txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
                    End If

                    If Monitoring_Wolf_Allgemein.txtHerkunft.MustRefresh Then Monitoring_Wolf_Allgemein.txtHerkunft.Refresh()
                    Monitoring_Wolf_Allgemein.txtHerkunft.Value = sValue
                    ' The stamp and then the Tag are stored after the value is set.
                    Monitoring_Wolf_Allgemein.txtHerkunft.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)

                    '3) Tag festlegen:
                    Monitoring_Wolf_Allgemein.txtHerkunft.Tag = gdsTemp

                End If

                'Qualität
                If Control Is Monitoring_Wolf_Allgemein.txtQualitaet Then
                    ' Wolf Qualitaet defaults blank or non-numeric input to "0".
                    If sValue.Trim = "" Then sValue = "0"
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then sValue = "0"
                    ' Governed by InCache for the Qualitaet dataset rather than by ticks.
                    If Monitoring_Wolf_Allgemein.txtQualitaet.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet))
                        With Monitoring_Wolf_Allgemein.txtQualitaet
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Wolf_Allgemein.txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet)
                    End If
                    ' Adds "0" or the given code once when it is missing.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Wolf_Allgemein.txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Wolf_Allgemein.txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue)
                    End If

                    With Monitoring_Wolf_Allgemein.txtQualitaet
                        ' Refresh when needed, then select.
                        If .MustRefresh Then .Refresh()
                        .Value = sValue

                    End With
                End If

                'Art der Herausgabe
                If Control Is Monitoring_Wolf_Allgemein.txtHerausgabe Then
                    ' Herausgabe on the Wolf control uses the "0" default.
                    If sValue.Trim = "" Then sValue = "0"
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then sValue = "0"
                    ' Reloads when there is no table or the Herausgabe dataset is not in cache.
                    If Monitoring_Wolf_Allgemein.txtHerausgabe.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe))
                        With Monitoring_Wolf_Allgemein.txtHerausgabe
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Wolf_Allgemein.txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe)
                    End If
                    ' Adds the value once to the Herausgabe table.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Wolf_Allgemein.txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Wolf_Allgemein.txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue)
                    End If

                    With Monitoring_Wolf_Allgemein.txtHerausgabe

                        ' Refresh and select, with no stamp stored.
                        If .MustRefresh Then .Refresh()
                        .Value = sValue

                    End With
                End If

                'Verwendung
                If Control Is Monitoring_Wolf_Allgemein.txtVerwendung Then
                    ' Verwendung on the Wolf control uses the "0" default.
                    If sValue.Trim = "" Then sValue = "0"
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then sValue = "0"
                    ' InCache decides reloads for the Verwendung dataset.
                    If Monitoring_Wolf_Allgemein.txtVerwendung.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verwendung) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung))
                        With Monitoring_Wolf_Allgemein.txtVerwendung
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verwendung, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Wolf_Allgemein.txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung)
                    End If
                    ' Ensures the Verwendung value is present before it is assigned.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Wolf_Allgemein.txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Wolf_Allgemein.txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue)
                    End If


                    With Monitoring_Wolf_Allgemein.txtVerwendung

                        ' Refresh if flagged, then select.
                        If .MustRefresh Then .Refresh()
                        .Value = sValue

                    End With
                End If

                'Nachweissicherheit
                If Control Is Monitoring_Wolf_Allgemein.txtNachweissicherheit Then
                    ' Nachweissicherheit defaults blank or non-numeric input to "0".
                    If sValue.Trim = "" Then sValue = "0"
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then sValue = "0"
                    ' Reloads on a missing table or when InCache reports the Nachweissicherheit
                    ' dataset absent.
                    If Monitoring_Wolf_Allgemein.txtNachweissicherheit.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit))
                        With Monitoring_Wolf_Allgemein.txtNachweissicherheit
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' Requested with 0 in place of the observation's category, so this
                            ' table does not depend on _Beobachtung.ID_Kategorie.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, True, 0), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Wolf_Allgemein.txtNachweissicherheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit)
                    End If
                    ' Adds the value once when ContainsValue reports it missing.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Wolf_Allgemein.txtNachweissicherheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Wolf_Allgemein.txtNachweissicherheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, sValue)
                    End If

                    With Monitoring_Wolf_Allgemein.txtNachweissicherheit
                        ' Refresh and select, with no stamp stored.
                        If .MustRefresh Then .Refresh()
                        .Value = sValue
                    End With
                End If

                'Nachweissicherheit_Erstbewertung
                If Control Is Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung Then
                    ' Erstbewertung is a second control over the Nachweissicherheit dataset. It
                    ' has the same "0" default, the same InCache test and the same 0 argument, but
                    ' its own DataTable.
                    If sValue.Trim = "" Then sValue = "0"
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then sValue = "0"
                    ' Uses the InCache state of the shared Nachweissicherheit dataset type.
                    If Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit))
                        With Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' Built like txtNachweissicherheit, with 0 passed instead of the
                            ' category.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, True, 0), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit), sList)
                            .IsShowAllIfOnlyOneLeft = True
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit)
                    End If
                    ' Adds the value to this control's own table, not to txtNachweissicherheit's.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, sValue)
                    End If

                    With Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung
                        ' Refresh and select.
                        If .MustRefresh Then .Refresh()
                        .Value = sValue
                    End With
                End If

                'Toleranz
                If Control Is Monitoring_Wolf_Allgemein.txtToleranz Then
                    ' Wolf Toleranz defaults blank or non-numeric input to "0".
                    If sValue.Trim = "" Then sValue = "0"
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then sValue = "0"
                    ' InCache decides reloads for the Toleranz dataset.
                    If Monitoring_Wolf_Allgemein.txtToleranz.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Toleranz) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz))
                        With Monitoring_Wolf_Allgemein.txtToleranz
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Toleranz, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz), sList)
                            .IsShowAllIfOnlyOneLeft = True
                            ' Sorted ascending by ID_Sort, set only at build time, as on the
                            ' Fischotter side.
                            .SortedColumn = "ID_Sort"
                            .SortDirection = ListSortDirection.Ascending
                        End With
                    Else
                        ' A kept table is reset with ClearValues.
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Wolf_Allgemein.txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz)
                    End If
                    ' Adds the Toleranz value once when it is missing.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Wolf_Allgemein.txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Wolf_Allgemein.txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue)
                    End If

                    With Monitoring_Wolf_Allgemein.txtToleranz
                        ' Refresh and select.
                        If .MustRefresh Then .Refresh()
                        .Value = sValue
                    End With
                End If

                'Territorium
                If Control Is Monitoring_Wolf_Allgemein.txtTerritorium Then
                    ' Territorium uses the Territorium_Wolf dataset type, which only the Wolf case
                    ' loads in this method, and the "0" default.
                    If sValue.Trim = "" Then sValue = "0"
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) Then sValue = "0"
                    ' InCache decides reloads for Territorium_Wolf.
                    If Monitoring_Wolf_Allgemein.txtTerritorium.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Territorium_Wolf) Then
                        sList.Clear()
                        sList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Territorium_Wolf))
                        With Monitoring_Wolf_Allgemein.txtTerritorium
                            .Type = FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' Requested with the True flag and the observation's category.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Territorium_Wolf, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Territorium_Wolf), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Territorium_Wolf), sList)
                            .IsShowAllIfOnlyOneLeft = True
                            ' Sorted ascending by ID_Sort when built, like Toleranz.
                            .SortedColumn = "ID_Sort"
                            .SortDirection = ListSortDirection.Ascending
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(Monitoring_Wolf_Allgemein.txtTerritorium.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Territorium_Wolf)
                    End If
                    ' Adds the Territorium value once if ContainsValue does not find it.
                    If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(Monitoring_Wolf_Allgemein.txtTerritorium.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Territorium_Wolf, sValue) Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(Monitoring_Wolf_Allgemein.txtTerritorium.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Territorium_Wolf, sValue)
                    End If

                    With Monitoring_Wolf_Allgemein.txtTerritorium
                        ' Refresh and select. This is the last Wolf control handled.
                        If .MustRefresh Then .Refresh()
                        .Value = sValue
                    End With
                End If

                ' Ends the Wolf case and with it the method's only work, since nothing follows the
                ' Select.
                Exit Select

        End Select


    End Sub


#End Region

End Class
