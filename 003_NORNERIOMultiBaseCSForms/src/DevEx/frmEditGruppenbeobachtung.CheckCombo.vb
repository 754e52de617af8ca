' Prepares one dropdown filter box on frmEditGruppenbeobachtung so that it shows a given value.
' CheckCombo compares the passed control with each lookup field and runs the block for the field
' that matches. Each block decides whether the field's bound DataTable can be reused. It then
' either binds a fresh standard table from _App.NetObjects.ComboBoxDatasets or calls ClearValues
' on the existing one, adds sValue when the table lacks it, refreshes the control if asked, and
' assigns Value. Several fields keep in their Tag the context their table was built for, and
' rebuild when that context changes. For txtArt, a WHERE clause is first assembled from the
' options and the current group selection.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.Extensions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungen_MP
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components

Namespace DevEx
Partial Public Class frmEditGruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Kontroll- und Prüfroutinen"

    ''' <summary>
    ''' Control is tested with Equals against each field in separate If blocks, not ElseIf, so a
    ''' control matching none of them leaves the form unchanged. sValue is the key to select, and it
    ''' may be added to the table before it is assigned.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)
        ' Column list for AddDataTable and VisibleColumns. It is shared by all blocks and cleared
        ' before each use, so it holds exactly one column name when passed on.
        Dim lst = New List(Of String)
        ' Used only by the txtArt block, where the display column is fixed rather than taken from
        ' ComboBoxDatasets.DisplayMember.
        Dim sDisplayMember = ""
        ' Set in the txtArt block by one of three branches, depending on New_ID_Gruppe and
        ' New_ID_SpezielleGruppe.
        Dim eDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp

        ' Built only in the txtArt block and stored in that control's Tag, so the next call can
        ' tell whether the filtered table still fits.
        Dim CacheKey As String = ""

        If Control.Equals(txtBestimmer) Then
            ' A blank value is replaced by the FormatGUID_Std form of a newly constructed Guid.
            ' ContainsValue, AddValue and Value then all receive a formatted key instead of
            ' whitespace.
            If sValue.Trim = "" Then sValue = New Guid().ToString().FormatGUID_Std()
            ' The Beobachter list has no Tag check. It is rebuilt only when nothing is bound yet
            ' or the dataset is no longer in the shared cache.
            If txtBestimmer.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) Then
                lst.Clear()
                ' Only the dataset's display column is made visible in the dropdown.
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                With txtBestimmer
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    ' DisplayMember and ValueMember come from the same dataset type as the table,
                    ' so the binding columns always match the loaded table. ID_Kategorie is passed
                    ' to StdDataTable together with True.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), lst)
                End With
            Else
                ' Reuse path: the existing table stays bound and only ClearValues is applied to
                ' it, so no new table is loaded.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End If
            ' sValue is added only when ContainsValue reports it missing. This avoids a duplicate
            ' row and lets the Value assignment below find a matching entry.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtBestimmer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
            ' Refresh runs after the table has been changed and before Value is set, and only when
            ' the control flags MustRefresh.
            If txtBestimmer.MustRefresh Then txtBestimmer.Refresh()
            txtBestimmer.Value = sValue
        End If

        ' Same sequence as txtBestimmer, using the Sammlung dataset type.
        If Control.Equals(txtSammlung) Then
            ' Blank input gets the same formatted Guid replacement as txtBestimmer.
            If sValue.Trim = "" Then sValue = New Guid().ToString().FormatGUID_Std()
            If txtSammlung.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Sammlung) Then
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung))
                With txtSammlung
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Sammlung, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtSammlung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
            End If
            ' Same missing-value check as above, with the bound table cast explicitly to DataTable
            ' for both calls.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(CType(txtSammlung.DataTable, DataTable), clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(CType(txtSammlung.DataTable, DataTable), clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue)
            If txtSammlung.MustRefresh Then txtSammlung.Refresh()
            txtSammlung.Value = sValue
        End If

        ' This field's table depends on the category, the selected group or special group, the
        ' Bundesland option and the ID_Artentyp range. All of these feed the filter and the cache
        ' key below.
        If Control.Equals(txtArt) Then
            ' GetArtenComboDatasetTyp maps ID_Kategorie to a dataset type. The bound table is
            ' dropped when that type has left the cache or HasChangedKey reports a change for it.
            If Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
                txtArt.ClearDataTable()
            End If
            ' The filter starts with the ID_Artentyp_Where_Clause option, which may be empty. That
            ' is why the group branches check Length before deciding whether to prefix AND.
            Dim sWhereClaues = New StringBuilder
            sWhereClaues.Append(Optionen.Options.ID_Artentyp_Where_Clause)

            Dim sID_Bundesland = ""
            ' With IsOnlyBundeslandArten set, a condition on a per-Bundesland column is appended.
            ' For example, Bundesland 5 gives " AND BL5=True".
            If Optionen.Options.IsOnlyBundeslandArten Then
                sID_Bundesland = CStr(_App.System.Bundesland)
                sWhereClaues.Append(" AND BL" & CStr(_App.System.Bundesland) & "=True")
            Else
                ' This fixed value takes the Bundesland's place in the cache key when the option
                ' is off.
                sID_Bundesland = "20016"
            End If

            ' The key joins six parts with hyphens. For example, category 2, group 14, no special
            ' group, Bundesland 5, and Artentyp range 1 to 9 give "2-14-0-5-1-9". A change in any
            ' part forces a rebuild.
            CacheKey = _Beobachtung.ID_Kategorie & "-" & New_ID_Gruppe & "-" & New_ID_SpezielleGruppe & "-" & sID_Bundesland & "-" & _App.Optionen.Options.Min_ID_Artentyp & "-" & _App.Optionen.Options.Max_ID_Artentyp

            ' The Tag is compared only when a table is already bound, because the Tag is written
            ' at the end of this block after the first load.
            If txtArt.DataTable IsNot Nothing Then
                ' A key written under different settings means the bound rows were filtered
                ' differently, so the table is cleared and reloaded below.
                If CType(txtArt, Control).Tag.ToString <> CacheKey Then
                    txtArt.ClearDataTable()
                End If
            End If
            ' The same display column is used whichever branch below picks the dataset type.
            sDisplayMember = "Art_User_Display"
            ' A group takes precedence over a special group. When New_ID_Gruppe is positive,
            ' New_ID_SpezielleGruppe is ignored even if it is set too.
            If New_ID_Gruppe > 0 Then
                ' ID_Parent on the shared ComboBoxDatasets is set on every path before the table
                ' is loaded, so a special-group value from an earlier call does not carry over.
                _App.NetObjects.ComboBoxDatasets.ID_Parent = 0
                ' The group's own ID_Kategorie is read from tblArtengruppen with DLookup and
                ' converted by CInt. It feeds the three extra ID_Art values added to the filter.
                Dim iID_Kategorie = CInt(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Kategorie", "tblArtengruppen", "ID_Gruppe=" & New_ID_Gruppe, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))
                ' When the clause is not empty, the OR test is wrapped in parentheses and joined
                ' with AND, so it cannot loosen the earlier conditions.
                If sWhereClaues.Length > 0 Then
                    ' For example, group 14 with iID_Kategorie 3 appends " AND (ID_Gruppe=14 OR
                    ' ID_Art IN (9999993,10000003,10000013))".
                    sWhereClaues.Append(" AND (ID_Gruppe=" & New_ID_Gruppe & " OR ID_Art IN (" & CStr(9999990 + iID_Kategorie) & "," & CStr(10000000 + iID_Kategorie) & "," & CStr(10000010 + iID_Kategorie) & "))")
                Else
                    ' With an empty clause, the same test is written without a leading AND or
                    ' parentheses.
                    sWhereClaues.Append("ID_Gruppe=" & New_ID_Gruppe & " OR ID_Art IN (" & CStr(9999990 + iID_Kategorie) & "," & CStr(10000000 + iID_Kategorie) & "," & CStr(10000010 + iID_Kategorie) & ")")
                End If
                ' Groups use the category's normal dataset type, so they share the cache entry
                ' with the no-group case and differ only in the filter.
                eDatasetTyp = _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)
            ElseIf New_ID_SpezielleGruppe > 0 Then
                ' ID_Parent carries the special group's id, unlike the other two branches, which
                ' set 0.
                _App.NetObjects.ComboBoxDatasets.ID_Parent = New_ID_SpezielleGruppe
                ' The category for the extra ID_Art values comes from tblSpezielleArtengruppen
                ' instead of tblArtengruppen.
                Dim iID_Kategorie = CInt(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Kategorie", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & New_ID_SpezielleGruppe, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))
                If sWhereClaues.Length > 0 Then
                    ' Rows are kept when Anzahl is above zero, not by ID_Gruppe. The same three
                    ' computed ID_Art values are still allowed through.
                    sWhereClaues.Append(" AND (Anzahl > 0 OR ID_Art IN (" & CStr(9999990 + iID_Kategorie) & "," & CStr(10000000 + iID_Kategorie) & "," & CStr(10000010 + iID_Kategorie) & "))")
                Else
                    sWhereClaues.Append("Anzahl > 0 OR ID_Art IN (" & CStr(9999990 + iID_Kategorie) & "," & CStr(10000000 + iID_Kategorie) & "," & CStr(10000010 + iID_Kategorie) & ")")
                End If
                ' Special groups use their own dataset type, independent of the observation's
                ' category.
                eDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.ArtenSpezielleArtengruppe
            Else
                ' Without any group, the filter holds only the option clause and the optional
                ' Bundesland condition.
                _App.NetObjects.ComboBoxDatasets.ID_Parent = 0

                eDatasetTyp = _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)
            End If

            ' A fresh table is loaded when nothing is bound, the chosen type is not cached, or the
            ' category's Arten key has changed. The assembled WHERE clause is passed with
            ' eAddInType.Unbekannt.
            If txtArt.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(eDatasetTyp) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
                lst.Clear()
                lst.Add(sDisplayMember)
                With txtArt
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eDatasetTyp, True, _Beobachtung.ID_Kategorie, BaseClasses.clsEnums.eAddInType.Unbekannt, sWhereClaues.ToString), sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(eDatasetTyp), lst)
                End With
            Else
                ' Reuse path: VisibleColumns is reset to the display column, then ClearValues is
                ' applied to the existing table.
                lst.Clear()
                lst.Add(sDisplayMember)
                txtArt.VisibleColumns = lst
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, eDatasetTyp)
            End If

            ' DisplayMember is assigned only when it differs, so an unchanged control is left
            ' alone.
            If txtArt.DisplayMember <> sDisplayMember Then
                txtArt.DisplayMember = sDisplayMember
            End If

            ' As in the other blocks, a missing sValue is added to the table before it is
            ' selected.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArt.DataTable, eDatasetTyp, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtArt.DataTable, eDatasetTyp, sValue)
            ' The key is stored after the table is ready, and the Tag comparison above reads it on
            ' the next call.
            CType(txtArt, Control).Tag = CacheKey
            With txtArt
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If


        ' Tag holds the ID_Kategorie the table was built for.
        If Control.Equals(txtNachweistyp) Then

            ' Dropping the table when the dataset has left the cache makes the Nothing test below
            ' force a reload.
            If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp) Then txtNachweistyp.ClearDataTable()

            If Not txtNachweistyp.DataTable Is Nothing Then
                ' CInt(Tag) is compared with the current category. For example, a table tagged 3
                ' is cleared when the observation now has category 4.
                If Not CInt(CType(txtNachweistyp, Control).Tag) = _Beobachtung.ID_Kategorie Then
                    txtNachweistyp.ClearDataTable()
                End If
            End If

            ' The cache is checked again here, so a miss reloads even if the table was not cleared
            ' above.
            If txtNachweistyp.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp) Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtNachweistyp
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue)
            ' The category is stored so a later call with another category discards this table.
            CType(txtNachweistyp, Control).Tag = _Beobachtung.ID_Kategorie
            With txtNachweistyp
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
            ' Runs after Value has been set, passing tblNachweistyp as the source table for
            ' description items.
            SetDescriptionRefListItems(txtNachweistyp, clsTables.eTables.tblNachweistyp)
        End If

        ' Same category-tagged sequence as txtNachweistyp, with the Verhalten dataset and
        ' tblVerhalten.
        If Control.Equals(txtVerhalten) Then
            If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verhalten) Then txtVerhalten.ClearDataTable()

            If Not txtVerhalten.DataTable Is Nothing Then
                ' A table built under a different category, as recorded in Tag, is cleared and
                ' reloaded.
                If Not CInt(CType(txtVerhalten, Control).Tag) = _Beobachtung.ID_Kategorie Then
                    txtVerhalten.ClearDataTable()
                End If
            End If
            If txtVerhalten.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verhalten) Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Verhalten
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtVerhalten
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue)
            ' Records the category this table now belongs to.
            CType(txtVerhalten, Control).Tag = _Beobachtung.ID_Kategorie
            With txtVerhalten
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
            SetDescriptionRefListItems(txtVerhalten, clsTables.eTables.tblVerhalten)
        End If

        ' Unlike txtNachweistyp, no Tag is kept here. The table is reloaded only when nothing is
        ' bound or the dataset is not cached, even though StdDataTable receives ID_Kategorie.
        If Control.Equals(txtQualitaet) Then
            If txtQualitaet.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet) Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Qualitaet
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtQualitaet
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue)
            With txtQualitaet
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
            ' Passes tblQualitaet as the description source after the value is set.
            SetDescriptionRefListItems(txtQualitaet, clsTables.eTables.tblQualitaet)
        End If


        ' A cache miss clears the table first, so the reload test below only has to check for
        ' Nothing.
        If Control.Equals(txtReproduktion) Then
            If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion) Then txtReproduktion.ClearDataTable()

            If Not txtReproduktion.DataTable Is Nothing Then
                ' A table tagged with a different category is dropped as well.
                If Not CInt(CType(txtReproduktion, Control).Tag) = _Beobachtung.ID_Kategorie Then
                    txtReproduktion.ClearDataTable()
                End If
            End If
            ' Only Nothing is tested, because both stale cases have already cleared the table
            ' above.
            If txtReproduktion.DataTable Is Nothing Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Reproduktion
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtReproduktion
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue)
            ' Stores the category that the Tag comparison reads on the next call.
            CType(txtReproduktion, Control).Tag = _Beobachtung.ID_Kategorie
            With txtReproduktion
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
            SetDescriptionRefListItems(txtReproduktion, clsTables.eTables.tblReproduktion)
        End If

        ' Same untagged sequence as txtQualitaet, with the Substrat dataset and tblSubstrat.
        If Control.Equals(txtSubstrat) Then
            If txtSubstrat.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Substrat) Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Substrat
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtSubstrat
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtSubstrat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substrat)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSubstrat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substrat, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtSubstrat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substrat, sValue)
            With txtSubstrat
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
            SetDescriptionRefListItems(txtSubstrat, clsTables.eTables.tblSubstrat)
        End If

        ' Same untagged sequence, with the Substratzustand dataset and tblSubstratzustand.
        If Control.Equals(txtSubstratzustand) Then
            If txtSubstratzustand.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Substratzustand) Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Substratzustand
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtSubstratzustand
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtSubstratzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substratzustand)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSubstratzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substratzustand, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtSubstratzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substratzustand, sValue)
            With txtSubstratzustand
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
            SetDescriptionRefListItems(txtSubstratzustand, clsTables.eTables.tblSubstratzustand)
        End If

        ' Same untagged sequence, with the Deckungsgrad dataset and tblDeckungsgrad.
        If Control.Equals(txtDeckungsgrad) Then
            If txtDeckungsgrad.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad) Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtDeckungsgrad
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtDeckungsgrad.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtDeckungsgrad.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtDeckungsgrad.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad, sValue)
            With txtDeckungsgrad
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
            SetDescriptionRefListItems(txtDeckungsgrad, clsTables.eTables.tblDeckungsgrad)
        End If

        ' Same untagged sequence with the Traegerbaeume dataset, but no description items are set
        ' afterwards.
        If Control.Equals(txtTraegerbaum) Then
            If txtTraegerbaum.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume) Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtTraegerbaum
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtTraegerbaum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtTraegerbaum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtTraegerbaum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume, sValue)
            With txtTraegerbaum
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If

        ' The dataset type is Quartiertyp, and tblQuartiertyp is the description source used at
        ' the end.
        If Control.Equals(txtQuartier) Then
            If txtQuartier.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp) Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtQuartier
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, sValue)
            With txtQuartier
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
            SetDescriptionRefListItems(txtQuartier, clsTables.eTables.tblQuartiertyp)
        End If

        ' Tag holds category and ID_AddIn joined by a hyphen. For example, category 3 with AddIn 7
        ' is stored as "3-7", and a change in either part clears the table.
        If Control.Equals(txtAlter) Then
            If Not txtAlter.DataTable Is Nothing Then
                If CType(txtAlter, Control).Tag.ToString.Trim <> _Beobachtung.ID_Kategorie & "-" & _Beobachtung.ID_AddIn Then txtAlter.ClearDataTable()
            End If
            ' Besides a cleared or missing table, a cache miss for Alter also triggers a reload.
            If txtAlter.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Alter) Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Alter
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtAlter
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    ' This is the only block that passes _Beobachtung.ID_AddIn to StdDataTable,
                    ' which matches the two-part Tag.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie, _Beobachtung.ID_AddIn), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter, sValue)
            ' The Tag is written in the same "category-AddIn" form that the comparison above trims
            ' and checks.
            CType(txtAlter, Control).Tag = _Beobachtung.ID_Kategorie & "-" & _Beobachtung.ID_AddIn
            With txtAlter
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
            SetDescriptionRefListItems(txtAlter, clsTables.eTables.tblAlter)
        End If

        ' A cache miss clears the table. The Tag is written below but is not compared here, so a
        ' category change alone does not reload this list.
        If Control.Equals(txtAnzahlGenauigkeit) Then
            If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl) Then txtAnzahlGenauigkeit.ClearDataTable()
            ' Only Nothing is tested, because a cache miss has already cleared the table.
            If txtAnzahlGenauigkeit.DataTable Is Nothing Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtAnzahlGenauigkeit
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtAnzahlGenauigkeit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAnzahlGenauigkeit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtAnzahlGenauigkeit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, sValue)
            ' Stores the current category in Tag, even though this block does not read it.
            CType(txtAnzahlGenauigkeit, Control).Tag = _Beobachtung.ID_Kategorie
            With txtAnzahlGenauigkeit
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If

        ' Follows the txtReproduktion pattern: a cache miss or a different category clears the
        ' table, and then only Nothing triggers a reload.
        If Control.Equals(txtEinheit) Then
            If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Einheit) Then txtEinheit.ClearDataTable()
            If Not txtEinheit.DataTable Is Nothing Then
                ' CInt(Tag) is compared with the observation's current ID_Kategorie.
                If Not CInt(CType(txtEinheit, Control).Tag) = _Beobachtung.ID_Kategorie Then
                    txtEinheit.ClearDataTable()
                End If
            End If
            If txtEinheit.DataTable Is Nothing Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Einheit
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtEinheit
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue)
            ' The category is recorded for the Tag comparison on the next call.
            CType(txtEinheit, Control).Tag = _Beobachtung.ID_Kategorie
            With txtEinheit
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
            ' Passes tblEinheiten as the description source for this field.
            SetDescriptionRefListItems(txtEinheit, clsTables.eTables.tblEinheiten)
        End If

        ' Same as txtAnzahlGenauigkeit: a cache miss clears the table, and the Tag is written but
        ' not compared, with the Nachweissicherheit dataset.
        If Control.Equals(txtNachweissicherheit) Then
            If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit) Then txtNachweissicherheit.ClearDataTable()
            If txtNachweissicherheit.DataTable Is Nothing Then
                Dim eComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit
                lst.Clear()
                lst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp))
                With txtNachweissicherheit
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp), lst)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtNachweissicherheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweissicherheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, sValue) Then _App.NetObjects.ComboBoxDatasets.AddValue(txtNachweissicherheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, sValue)
            ' Stores the category in Tag after the value has been added and before it is selected.
            CType(txtNachweissicherheit, Control).Tag = _Beobachtung.ID_Kategorie
            With txtNachweissicherheit
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If

    End Sub


#End Region

End Class
End Namespace
