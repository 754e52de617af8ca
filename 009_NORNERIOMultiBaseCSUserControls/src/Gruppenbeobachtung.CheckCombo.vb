' Binds the drop-down filter boxes of the observation group control to lists from the shared
' combo-box dataset service and clears the form. CheckCombo finds which box it was given, then
' either builds that box's table from the service or reuses the existing table and resets it
' through ClearValues. It then makes sure the requested value is present, refreshes the box when
' needed and assigns the value. The origin box also gets a rights-based where clause, which is
' remembered in its Tag so a later call can tell when the filter has changed. ClearForm drops the
' tables of six boxes, so the next CheckCombo call for each of them rebuilds its list from the
' service. Both methods rely on the shared _App object and on the category ID of the current group
' record.
Imports System.Data.SqlClient
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Partial Public Class Gruppenbeobachtung
    Inherits System.Windows.Forms.UserControl

#Region "Private Fields"

#End Region 'Private Fields

#Region "Private Methods"

    ''' <summary>
    ''' Controls are matched by reference with Is, and each block is a separate If, so a control
    ''' that matches none of the nine boxes leaves everything untouched. Every block that calls
    ''' sValue.Trim needs a non-Nothing sValue, because Trim on Nothing throws.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)
        ' Holds one entry, the display member of the dataset type being built, and is passed to
        ' AddDataTable as its last argument. It is cleared before each use, so only the current
        ' type's display member is passed.
        Dim sDefault As New List(Of String)

        Dim sTAG_Zusatz As String = ""
        ' Only the origin block uses this. It stays empty unless the user's origin mode calls for
        ' a filter.
        Dim sWhere As String = ""


        Dim eDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp = 0
        Dim eIndexCBD As Integer = 0

        ' Used only to produce the string form of the empty GUID for blank input.
        Dim gEmpty As Guid
        If Control Is txtBeobachter Then
            ' A blank or whitespace-only observer value becomes the formatted empty GUID, so the
            ' lookup and the assignment below always work with a GUID-shaped string, not "".
            If sValue.Trim = "" Then
                gEmpty = Guid.Empty
                sValue = FormatGUID_Std(gEmpty.ToString)
            End If
            ' The table is rebuilt when the box has none yet, or when the service reports the
            ' observer type is not in its cache. Or is not short-circuiting, so InCache is called
            ' even when DataTable is Nothing.
            If (txtBeobachter.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)) Then
                sDefault.Clear()
                sDefault.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                With txtBeobachter
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    ' The table comes from StdDataTable for the observer type, with True and the
                    ' group's ID_Kategorie. The service's display and value member names tell the
                    ' box which columns to show and which to bind.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, _BeobachtungGroupBasis.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), sDefault)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' The box already has a table and the cache is current, so the table is kept and
                ' handed to ClearValues for this type instead of being rebuilt.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeobachter.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            End If
            ' When the value to be shown is not in the table, AddValue puts it there, so the
            ' assignment below always has a matching entry in the list.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeobachter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
            End If
            ' Refresh runs only when the box reports MustRefresh, so an unchanged box is not
            ' redrawn on every call.
            If txtBeobachter.MustRefresh Then txtBeobachter.Refresh()
            txtBeobachter.Value = sValue
        End If

        If Control Is txtHerkunft Then
            'Rechte
            sWhere = ""

            ' Builds the origin filter from the user's mode. ExpandRights filters only a record
            ' that already has a data GUID and was last saved by another user. A new record, or
            ' one saved by the current user, gets no filter. ReduceRights filters whenever the
            ' user has origin items. Any other mode leaves sWhere empty.
            Select Case _App.User.Herkunft_Mode
                Case clsEnums.eModeHerkunft.ExpandRights
                    If Not GUID_Empty(BeobachtungGroupBasis.GUID_Daten) Then
                        ' Example: under ExpandRights, a stored record whose GUID_User differs
                        ' from the current user's GUID gets the user's origin filter. If the GUIDs
                        ' are equal, sWhere stays "" and the full list is offered.
                        If Not GUID_Equal(BeobachtungGroupBasis.GUID_User, _App.User.GUID_User) Then 'nur selbst geaenderte Daten duerfen auch vom Bearbeiter wieder veraendert werden
                            sWhere = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
                        End If
                    End If
                Case clsEnums.eModeHerkunft.ReduceRights
                    If _App.User.Herkunft_HasItems Then sWhere = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
            End Select

            ' Tag holds the filter used when the list was last built. If it differs from the new
            ' one, ClearDataTable is called so a list built under the old rights is not reused.
            ' Tag must not be Nothing whenever a table exists, or ToString throws.
            If Not txtHerkunft.DataTable Is Nothing Then
                If Not txtHerkunft.Tag.ToString = sWhere Then
                    Call txtHerkunft.ClearDataTable()
                End If
            End If

            ' Same blank-to-empty-GUID rule as for the observer box, applied after the filter
            ' check.
            If sValue.Trim = "" Then
                gEmpty = Guid.Empty
                sValue = FormatGUID_Std(gEmpty.ToString)
            End If
            If (txtHerkunft.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)) Then
                sDefault.Clear()
                sDefault.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
                With txtHerkunft
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    ' Unlike the other boxes, the origin table also receives the add-in type
                    ' Unbekannt and the where clause built above, so the offered rows follow the
                    ' user's rights.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, _BeobachtungGroupBasis.ID_Kategorie, clsEnums.eAddInType.Unbekannt, sWhere), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), sDefault)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerkunft.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
            End If
            If txtHerkunft.MustRefresh Then txtHerkunft.Refresh()
            txtHerkunft.Value = sValue
            ' The filter is stored only after the value is set. The next call compares against it
            ' in the check above.
            txtHerkunft.Tag = sWhere
        End If

        ' Date precision uses "0", not the empty GUID, for a blank value, so the list is matched
        ' on a plain key rather than a GUID.
        If Control Is txtGenauigkeitDatum Then
            If sValue.Trim = "" Then
                sValue = "0"
            End If
            If (txtGenauigkeitDatum.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum)) Then
                sDefault.Clear()
                sDefault.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum))
                With txtGenauigkeitDatum
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, True, _BeobachtungGroupBasis.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum), sDefault)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtGenauigkeitDatum.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGenauigkeitDatum.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtGenauigkeitDatum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, sValue)
            End If
            If txtGenauigkeitDatum.MustRefresh Then txtGenauigkeitDatum.Refresh()
            txtGenauigkeitDatum.Value = sValue
        End If

        ' Source has no blank handling, so the value is looked up and added exactly as passed,
        ' empty string included.
        If Control Is txtQuelle Then
            If (txtQuelle.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Quelle)) Then
                sDefault.Clear()
                sDefault.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle))
                With txtQuelle
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quelle, True, _BeobachtungGroupBasis.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle), sDefault)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtQuelle.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQuelle.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtQuelle.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue)
            End If
            If txtQuelle.MustRefresh Then txtQuelle.Refresh()
            txtQuelle.Value = sValue
        End If
        ' Synchronisation is built only once, when the box has no table. The cache state is never
        ' checked, ClearValues is never called and the value is never added. StdDataTable gets
        ' False here where the other boxes pass True.
        If Control Is txtSyncronisation Then
            If txtSyncronisation.DataTable Is Nothing Then
                sDefault.Clear()
                sDefault.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation))
                With txtSyncronisation
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation, False, _BeobachtungGroupBasis.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), sDefault)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            End If
            If txtSyncronisation.MustRefresh Then txtSyncronisation.Refresh()
            ' The value is assigned without the ContainsValue and AddValue step, so it is not put
            ' into the table if missing.
            txtSyncronisation.Value = sValue
        End If

        ' Same build-or-reset, ensure-value, refresh and assign sequence as for source, with no
        ' blank handling.
        If Control Is txtHerausgabe Then
            If (txtHerausgabe.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe)) Then
                sDefault.Clear()
                sDefault.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe))
                With txtHerausgabe
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, True, _BeobachtungGroupBasis.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), sDefault)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerausgabe.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerausgabe.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtHerausgabe.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue)
            End If
            If txtHerausgabe.MustRefresh Then txtHerausgabe.Refresh()
            txtHerausgabe.Value = sValue
        End If
        ' Same sequence for the usage box. The value is passed through unchanged.
        If Control Is txtVerwendung Then
            If (txtVerwendung.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verwendung)) Then
                sDefault.Clear()
                sDefault.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung))
                With txtVerwendung
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verwendung, True, _BeobachtungGroupBasis.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verwendung), sDefault)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerwendung.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerwendung.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtVerwendung.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue)
            End If
            If txtVerwendung.MustRefresh Then txtVerwendung.Refresh()
            txtVerwendung.Value = sValue
        End If

        ' Tolerance follows the same sequence but also sorts its list.
        If Control Is txtToleranz Then
            If (txtToleranz.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Toleranz)) Then
                sDefault.Clear()
                sDefault.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz))
                With txtToleranz
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Toleranz, True, _BeobachtungGroupBasis.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz), sDefault)
                    .IsShowAllIfOnlyOneLeft = True
                    ' Sorting by the ID_Sort column, ascending, is set only when the table is
                    ' built. A reused table keeps whatever sort the box already has.
                    .SortedColumn = "ID_Sort"
                    .SortDirection = System.ComponentModel.ListSortDirection.Ascending
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtToleranz.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtToleranz.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue)
            End If
            If txtToleranz.MustRefresh Then txtToleranz.Refresh()
            txtToleranz.Value = sValue
        End If
        ' Region follows the same sequence as source, with the value passed through unchanged.
        If Control Is txtRegion Then
            If (txtRegion.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Region)) Then
                sDefault.Clear()
                sDefault.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region))
                With txtRegion
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Region, True, _BeobachtungGroupBasis.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Region), sDefault)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtRegion.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtRegion.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtRegion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Region, sValue)
            End If
            If txtRegion.MustRefresh Then txtRegion.Refresh()
            txtRegion.Value = sValue
        End If
        ' Biotope follows the same sequence as source, with the value passed through unchanged.
        If Control Is txtBiotop Then
            If (txtBiotop.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Biotop)) Then
                sDefault.Clear()
                sDefault.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop))
                With txtBiotop
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Biotop, True, _BeobachtungGroupBasis.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop), sDefault)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBiotop.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop)
            End If
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBiotop.DataTable, NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotop, sValue)
            End If
            If txtBiotop.MustRefresh Then txtBiotop.Refresh()
            txtBiotop.Value = sValue
        End If
    End Sub    'CheckCombo

    ''' <summary>
    ''' Drops the tables of the observer, source, origin, tolerance, region and biotope boxes and
    ''' blanks the text and value fields and the header description. Because those tables become
    ''' Nothing, the next CheckCombo for each box rebuilds its list. The date precision,
    ''' synchronisation, publication and usage boxes keep their tables and values.
    ''' </summary>
    Private Sub ClearForm()
        txtBeobachter.DataTable = Nothing
        txtQuelle.DataTable = Nothing
        ' With the origin table gone, the next CheckCombo skips the Tag comparison and builds the
        ' list directly with the current rights filter.
        txtHerkunft.DataTable = Nothing
        ' Values are blanked after the tables are dropped. A later CheckCombo sets them again,
        ' turning blank observer or origin values into the empty GUID.
        txtDatum.Value = ""
        txtMonat.Value = ""
        txtBeobachter.Value = ""
        txtQuelle.Value = ""
        txtHerkunft.Value = ""
        txtToleranz.DataTable = Nothing
        txtRegion.DataTable = Nothing
        txtBiotop.DataTable = Nothing
        txtOrtsbezeichnung.Value = ""
        txtX.Value = ""
        txtY.Value = ""
        txtLAEA.Value = ""
        txtMTB.Value = ""
        txtToleranz.Value = ""
        txtRegion.Value = ""
        txtBiotop.Value = ""
        txtHoehe.Value = ""
        txtShapeInfo.Value = ""
        txtSynonymeNummer.Value = ""
        ' Clears the description shown in the general header as well as the field values.
        Me.HeaderAllgemein.ValuesPrimary.Description = ""
    End Sub    'ClearForm

#End Region 'Private Methods

End Class
