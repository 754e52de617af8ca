' Fills and filters the species lists of the observation control and keeps its other reference
' lists in step with the chosen species, group and category. CheckComboArt builds a row filter
' from the options, the federal state and the group or special group, and keeps a composite key in
' txtArt.Tag. It rebuilds the list only when that key, the shared ComboBoxDatasets cache or a
' missing table requires it. CheckComboArtExtended fills the second box with either a
' dummy-species list or a plain species list, depending on ID_Art, and marks which one it loaded
' in txtArtExtended.Tag. The species read from txtArt then drives SetCheckRefItemsValid and
' SetDescriptionRefListItems, which turn lookup results into DataFilter strings and info texts.
' _Beobachtung, _New_ID_Gruppe and _New_ID_SpezielleGruppe are read on every call, so they must
' hold current values before the lists are refreshed.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Data.Filtering
Imports NORNERIO.Standard.RessourcenFiles.clsArb_MultiBaseCS
Imports NORNERIO.Standard.Components

Namespace DevEx
Partial Public Class Beobachtung_Art
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Private Member"

#End Region

#Region "Controls"

#End Region

#Region "Interface Functions"

    ''' <summary>
    ''' Rebuilds or reuses the txtArt list for the current category and group, then selects sValue.
    ''' The list's data table is discarded whenever the cache, the composite tag or the dataset type
    ''' no longer matches.
    ''' </summary>
    Private Sub CheckComboArt(ByVal sValue As String)
        ' Die Kombo Art enthält sowohl Gruppen als auch die einzelnen Arten.
        Dim sb As Text.StringBuilder
        Dim sTag As String = ""
        Dim sBL As String = ""
        Dim lowValue As Integer = 0
        Dim print As New List(Of String)
        Dim sDisplayMember As String = ""
        Dim eDatasetsTyp As clsComboBoxDatasets.eComboDatasetTyp

        If _Beobachtung Is Nothing Then Exit Sub

        If Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
            ' Namen zurücksetzen, damit die Kombo bei einem SetDatatable zurückgesetzt wird.
            txtArt.ClearDataTable()
        End If

        sb = New Text.StringBuilder
        ' The filter always starts with the configured species-type clause; every later condition
        ' is joined to it with AND.
        sb.Append(Optionen.Options.ID_Artentyp_Where_Clause)

        ' With only-state species, the state number becomes part of both the filter and the tag.
        ' For example, state 9 appends " AND BL9=True" and puts "9" into the tag.
        If Optionen.Options.IsOnlyBundeslandArten Then
            ' Bundeslandarten bei Gruppe verwenden
            sBL = CInt(_App.System.Bundesland).ToString
            sb.Append(" AND BL" & CStr(CInt(_App.System.Bundesland)) & "=True")
        Else
            ' DE verwenden
            sBL = "20016"
        End If

        ' Tag besteht aus: ID_Kategorie-ID_Gruppe-ID_SpezielleGruppe
        sTag = CStr(CInt(_Beobachtung.ID_Kategorie)) & "-" & CStr(_New_ID_Gruppe) & "-" & CStr(_New_ID_SpezielleGruppe) & "-" & sBL & "-" & CStr(_App.Optionen.Options.Min_ID_Artentyp) & "-" & CStr(_App.Optionen.Options.Max_ID_Artentyp)

        If txtArt.DataTable IsNot Nothing Then
            If txtArt.Tag.ToString <> sTag Then
                ' Namen zurücksetzen, damit die Kombo bei einem SetDatatable zurückgesetzt wird.
                txtArt.ClearDataTable()
            End If
        End If

        sDisplayMember = "Art_User_Display"

        ' Group wins over special group: when both are set, only _New_ID_Gruppe is used.
        If _New_ID_Gruppe > 0 Then
            ' Es wird eine Gruppe verwendet
            _App.NetObjects.ComboBoxDatasets.ID_Parent = 0
            ' lowValue is the category stored for the group. It offsets three fixed IDs that stay
            ' selectable next to the group's own species.
            lowValue = CInt(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Kategorie", "tblArtengruppen", "ID_Gruppe=" & CStr(_New_ID_Gruppe), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))
            If sb.Length > 0 Then
                ' Worked example: group 14 with category 3 appends " AND (ID_Gruppe=14 OR ID_Art
                ' IN (9999993,10000003,10000013))". The parentheses keep the OR from escaping the
                ' leading clause.
                sb.Append(" AND (ID_Gruppe=" & CStr(_New_ID_Gruppe) & " OR ID_Art IN (" & CStr(9999990 + lowValue) & "," & CStr(10000000 + lowValue) & "," & CStr(10000010 + lowValue) & "))")
            Else
                ' Reached only when the options clause is empty, so no AND and no outer
                ' parentheses are needed.
                sb.Append("ID_Gruppe=" & CStr(_New_ID_Gruppe) & " OR ID_Art IN (" & CStr(9999990 + lowValue) & "," & CStr(10000000 + lowValue) & "," & CStr(10000010 + lowValue) & ")")
            End If

            eDatasetsTyp = _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)
        ElseIf _New_ID_SpezielleGruppe > 0 Then
            ' Es wird eine Spezielle Gruppe verwendet
            _App.NetObjects.ComboBoxDatasets.ID_Parent = _New_ID_SpezielleGruppe
            lowValue = CInt(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Kategorie", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & CStr(_New_ID_SpezielleGruppe), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True))

            If sb.Length > 0 Then
                sb.Append(" AND (Anzahl > 0 OR ID_Art IN (" & CStr(9999990 + lowValue) & "," & CStr(10000000 + lowValue) & "," & CStr(10000010 + lowValue) & "))")
            Else
                sb.Append("Anzahl > 0 OR ID_Art IN (" & CStr(9999990 + lowValue) & "," & CStr(10000000 + lowValue) & "," & CStr(10000010 + lowValue) & ")")
            End If

            ' A special group uses its own dataset type. The other two branches use the
            ' category-dependent species type.
            eDatasetsTyp = clsComboBoxDatasets.eComboDatasetTyp.ArtenSpezielleArtengruppe
        Else
            _App.NetObjects.ComboBoxDatasets.ID_Parent = 0
            eDatasetsTyp = _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)
        End If

        With txtArt
            ' A new table is fetched when none exists, when the chosen dataset type is not cached,
            ' or when the category's species key changed. Otherwise the existing table is kept and
            ' only its values are reset.
            If .DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(eDatasetsTyp) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
                print.Clear()
                print.Add(sDisplayMember)

                With txtArt
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' StdDataTable receives the filter built above, so the rows shown already
                    ' respect options, state and group.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eDatasetsTyp, True, CInt(_Beobachtung.ID_Kategorie), eAddInType.Unbekannt, sb.ToString, ""), sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(eDatasetsTyp), print)
                End With
            Else
                print.Clear()
                print.Add(sDisplayMember)
                .VisibleColumns = print
                ' Reuse path: the visible column is restored and ClearValues is applied to the
                ' existing table instead of loading a new one.
                _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eDatasetsTyp)
            End If
        End With

        If txtArt.DisplayMember <> sDisplayMember Then
            ' Anzeigebezeichnung ist eine andere.
            txtArt.DisplayMember = sDisplayMember
        End If

        ' This runs before Value is set below, so the value being selected exists in the table
        ' even if the filter would have excluded it.
        If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArt.DataTable, eDatasetsTyp, sValue) = False Then
            ' Wert ist nicht enthalten, hinzufügen.
            _App.NetObjects.ComboBoxDatasets.AddValue(txtArt.DataTable, eDatasetsTyp, sValue)
        End If

        With txtArt
            .ListTimerInterval = 400
            ' The tag is written only after the table is in place, so the next call compares
            ' against the list that is actually shown.
            .Tag = sTag
            If .MustRefresh Then .Refresh()
            .Value = sValue
        End With
    End Sub

    ''' <summary>
    ''' Fills txtArtExtended according to ID_Art. For a dummy species it offers a free-entry list;
    ''' for the other two kinds it offers a fixed list of real species. If ID_Art matches none of
    ''' these checks, the box is left untouched.
    ''' </summary>
    Public Sub CheckComboArtExtended(ByVal ID_Art As Integer, Optional ByVal sValue As String = "")
        Dim print As New List(Of String)
        Dim sDisplayMember As String = ""

        If _Beobachtung Is Nothing Then Exit Sub

        If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsDummyArt(ID_Art) Then
            If txtArtExtended.DataTable IsNot Nothing Then
                ' Tag 0 marks the dummy-species list. Any other tag means a species list from the
                ' category is loaded and has to be discarded.
                If CInt(txtArtExtended.Tag) <> 0 Then
                    ' Es wurde bereits eine Art_User_Display aus der tblArten geladen,
                    ' daher muss zurückgesetzt werden.
                    txtArtExtended.ClearDataTable()
                End If
            End If

            ' The dummy dataset is refreshed on every call, so entries typed earlier show up in
            ' the list.
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DummyArt)

            print.Clear()
            print.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.DummyArt))
            With txtArtExtended
                ' DropDown with MaxLength 255 lets the user type a free text as well as pick from
                ' the list.
                .Type = FilterTextBox.eType.DropDown
                .OwnerForm = Me.ParentForm
                .MaxLength = 255
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DummyArt, True, CInt(_Beobachtung.ID_Kategorie), eAddInType.Unbekannt, "", ""),
                              _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.DummyArt),
                              _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.DummyArt),
                              print)

            End With

            With txtArtExtended
                .Tag = 0
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If

        If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsNegativnachweis(ID_Art) Or NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsNichtKartiert(ID_Art) Then
            ' An empty or non-numeric value is replaced by "0", so the later CInt-based tag checks
            ' and value lookups work on a number.
            If sValue.Trim = "" Then
                sValue = "0"
            End If

            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) = False Then
                sValue = "0"
            End If

            If Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
                ' Namen zurücksetzen, damit die Kombo bei einem SetDatatable zurückgesetzt wird.
                txtArtExtended.ClearDataTable()
            End If

            If txtArtExtended.DataTable IsNot Nothing Then
                ' The tag holds the category of the loaded list, so switching category discards
                ' the table.
                If CInt(txtArtExtended.Tag) <> CInt(_Beobachtung.ID_Kategorie) Then
                    ' Es wurde bereits eine andere Art_User_Display geladen,
                    ' daher muss zurückgesetzt werden.
                    txtArtExtended.ClearDataTable()
                End If
            End If

            sDisplayMember = "Art_User_Display"
            With txtArtExtended
                If .DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
                    ' Dummy-Arten und Null-Nachweise würden bei einer Art -99 bzw. -100 sonst doppelt vorkommen.
                    print.Clear()
                    print.Add(sDisplayMember)

                    With txtArtExtended
                        .Type = FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        ' The filter "ID_Art < 9999990" removes the offset IDs that CheckComboArt
                        ' adds for groups. For example, 10000003 is filtered out here.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie), True, CInt(_Beobachtung.ID_Kategorie), eAddInType.Unbekannt, "ID_Art < 9999990", ""), sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)), print)
                    End With
                Else
                    print.Clear()
                    print.Add(sDisplayMember)
                    txtArtExtended.VisibleColumns = print
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtArtExtended.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie))
                End If
            End With

            If txtArtExtended.DisplayMember <> sDisplayMember Then
                ' Anzeigebezeichnung ist eine andere.
                txtArtExtended.DisplayMember = sDisplayMember
            End If

            ' As in CheckComboArt, the value is ensured in the table before it is assigned.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArtExtended.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie), sValue) = False Then
                ' Wert ist nicht enthalten, hinzufügen
                _App.NetObjects.ComboBoxDatasets.AddValue(txtArtExtended.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie), sValue)
            End If

            With txtArtExtended
                .Tag = _Beobachtung.ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub

    ''' <summary>
    ''' Builds DataFilter strings that hide invalid entries in four reference lists for the current
    ''' species, or for the group when no species is chosen.
    ''' </summary>
    Public Sub SetCheckRefItemsValid()
        Dim listValue As List(Of Integer)
        Dim sb As New System.Text.StringBuilder
        Dim lID_Art As Integer = 0
        Dim lID_Kategorie As Integer = 0
        Dim iItem As Integer

        If _App Is Nothing Then Exit Sub

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(txtArt.Value).Trim) Then
            lID_Art = CInt(txtArt.Value)
        End If

        If lID_Art > 0 Then
            ' With a species chosen, the group passed to the lookup comes from the species data
            ' rather than from the control's group field.
            lID_Kategorie = _App.NetObjects.ArtData.ArtData(lID_Art).ID_Gruppe
        Else
            lID_Kategorie = _New_ID_Gruppe
        End If

        sb.Clear()

        listValue = _App.NetObjects.InvalidRefListItems.GetInvalidItems(clsTables.eTables.tblNachweistyp, CInt(ID_Kategorie), lID_Kategorie, lID_Art, _App.System.Bundesland)
        ' Worked example: invalid items 3 and 7 give "ID_Nachweistyp <> 3 AND ID_Nachweistyp <>
        ' 7". An empty list gives an empty filter, so nothing is hidden.
        For Each iItem In listValue
            If sb.Length > 0 Then
                sb.Append(" AND ")
            End If

            sb.Append("ID_Nachweistyp <> " & CStr(iItem))
        Next
        txtNachweistyp.DataFilter = sb.ToString

        ' The builder is cleared between tables so each filter holds only its own column.
        sb.Clear()

        listValue = _App.NetObjects.InvalidRefListItems.GetInvalidItems(clsTables.eTables.tblVerhalten, CInt(ID_Kategorie), lID_Kategorie, lID_Art, _App.System.Bundesland)
        For Each iItem In listValue
            If sb.Length > 0 Then
                sb.Append(" AND ")
            End If

            sb.Append("ID_Verhalten <> " & CStr(iItem))
        Next
        txtVerhalten.DataFilter = sb.ToString

        sb.Clear()

        listValue = _App.NetObjects.InvalidRefListItems.GetInvalidItems(clsTables.eTables.tblReproduktion, CInt(ID_Kategorie), lID_Kategorie, lID_Art, _App.System.Bundesland)
        For Each iItem In listValue
            If sb.Length > 0 Then
                sb.Append(" AND ")
            End If

            sb.Append("ID_Reproduktion <> " & CStr(iItem))
        Next
        txtReproduktion.DataFilter = sb.ToString

        sb.Clear()

        listValue = _App.NetObjects.InvalidRefListItems.GetInvalidItems(clsTables.eTables.tblEinheiten, CInt(ID_Kategorie), lID_Kategorie, lID_Art, _App.System.Bundesland)
        For Each iItem In listValue
            If sb.Length > 0 Then
                sb.Append(" AND ")
            End If

            sb.Append("ID_Einheit <> " & CStr(iItem))
        Next
        txtEinheit.DataFilter = sb.ToString
    End Sub

    ''' <summary>
    ''' Sets the info text of one reference box from descriptions looked up for its current value
    ''' and the resolved species. DescriptionChanged is raised only while that box has focus.
    ''' </summary>
    Private Sub SetDescriptionRefListItems(oFilterTextBox As FilterTextBox, RefListTable As clsTables.eTables)
        Dim listValue As List(Of String)
        Dim sb As New System.Text.StringBuilder
        Dim lID_Art As Integer = 0
        Dim lID_Kategorie As Integer = 0

        ' A non-numeric box value has no description, so the info text and tooltip are cleared and
        ' nothing is looked up.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oFilterTextBox.Value) Then
            oFilterTextBox.InfoText = ""
            oFilterTextBox.IsShowInfoTextTooltip = False

            Exit Sub
        End If

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(txtArt.Value).Trim) Then
            lID_Art = CInt(txtArt.Value)
        End If

        ' With a species chosen, lID_Kategorie stays 0 and the lookup is keyed by species. Without
        ' one, the group is used instead.
        If lID_Art > 0 Then
            ' Bei Negativ- bzw. Nullnachweis Part_ID_Art_Extended verwenden
            If _App.NetObjects.Functions.IsNegativNachweis(lID_Art) And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(txtArtExtended.Value).Trim) Then
                lID_Art = CInt(txtArtExtended.Value)
            End If

            If _App.NetObjects.Functions.IsNichtKartiert(lID_Art) And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(txtArtExtended.Value).Trim) Then
                lID_Art = CInt(txtArtExtended.Value)
            End If

            If _App.NetObjects.Functions.IsDummyArt(lID_Art) And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(txtArtExtended.Value).Trim) Then
                ' The extended value is trimmed before conversion here, matching the IsNumber test
                ' on the trimmed text.
                lID_Art = CInt(CStr(txtArtExtended.Value).Trim)
            End If
        Else
            lID_Kategorie = _New_ID_Gruppe
        End If

        listValue = _App.NetObjects.DescriptionRefListItems.GetDescriptionItems(RefListTable, CInt(ID_Kategorie), lID_Kategorie, lID_Art, CInt(oFilterTextBox.Value), _App.System.Bundesland)
        ' Descriptions are joined with ", ". For example, "a" and "b" become "a, b"; an empty list
        ' gives an empty text with the tooltip still enabled.
        For Each iItem As String In listValue
            If sb.Length > 0 Then
                sb.Append(", ")
            End If

            sb.Append(iItem)
        Next

        Dim sText As String = sb.ToString()

        oFilterTextBox.InfoText = sText
        oFilterTextBox.IsShowInfoTextTooltip = True

        ' Raising the event only for the focused box keeps programmatic updates of other boxes
        ' from reporting a description change.
        If oFilterTextBox.Focused Then
            RaiseEvent DescriptionChanged(sText)
        End If
    End Sub

    ''' <summary>
    ''' Closes the popups of all fifteen selection boxes without committing a selection, before
    ''' their lists are refreshed.
    ''' </summary>
    Public Sub CloseCombos()
        txtArt.ClosePopup(False)
        txtArtExtended.ClosePopup(False)
        txtNachweistyp.ClosePopup(False)
        txtAlter.ClosePopup(False)
        txtVerhalten.ClosePopup(False)
        txtQualitaet.ClosePopup(False)
        txtReproduktion.ClosePopup(False)
        txtQuartier.ClosePopup(False)
        txtSubstrat.ClosePopup(False)
        txtSubstratzustand.ClosePopup(False)
        txtTraegerbaum.ClosePopup(False)
        txtDeckungsgrad.ClosePopup(False)
        txtGenauigkeitAnzahl.ClosePopup(False)
        txtEinheit.ClosePopup(False)
        txtNachweissicherheit.ClosePopup(False)
    End Sub

    ''' <summary>
    ''' Drops the data tables of the same fifteen boxes, so each one reloads on its next check.
    ''' </summary>
    Public Sub ClearDataTables()
        txtArt.ClearDataTable()
        txtArtExtended.ClearDataTable()
        txtNachweistyp.ClearDataTable()
        txtAlter.ClearDataTable()
        txtVerhalten.ClearDataTable()
        txtQualitaet.ClearDataTable()
        txtReproduktion.ClearDataTable()
        txtQuartier.ClearDataTable()
        txtSubstrat.ClearDataTable()
        txtSubstratzustand.ClearDataTable()
        txtTraegerbaum.ClearDataTable()
        txtDeckungsgrad.ClearDataTable()
        txtGenauigkeitAnzahl.ClearDataTable()
        txtEinheit.ClearDataTable()
        txtNachweissicherheit.ClearDataTable()
    End Sub

    ''' <summary>
    ''' Die Art anhand der ID_Gruppe und ID_SpezielleGruppe aktualisieren.
    ''' </summary>
    Public Sub RefreshCombo_Arten()
        If _Beobachtung Is Nothing Then Exit Sub

        ' Open popups are closed before the lists change underneath them.
        CloseCombos()

        CheckCombo(txtArt, CStr(txtArt.Value))

        ' The three flags are checked independently. Each matching kind calls
        ' CheckComboArtExtended with its own detail value.
        If _Beobachtung.IsDummyArt Then
            CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.Detail_DummyArt)
        End If

        If _Beobachtung.IsNegativnachweis Then
            CheckComboArtExtended(_Beobachtung.ID_Art, CStr(_Beobachtung.ID_Art_Negativnachweis))
        End If

        If _Beobachtung.IsNichtKartiert Then
            CheckComboArtExtended(_Beobachtung.ID_Art, CStr(_Beobachtung.ID_Art_NichtKartiert))
        End If
    End Sub

    ''' <summary>
    ''' Sets only the value; the list itself is not rebuilt here.
    ''' </summary>
    Public Sub SetArt(lID_Art As Integer)
        txtArt.Value = CStr(lID_Art)
    End Sub


    ''' <summary>
    ''' Hidden from the designer's property grid; it is computed at run time from the minimum count
    ''' box.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property IstAnzahlLeer() As Boolean
        Get
            ' Whitespace-only input also counts as empty.
            Return Me.Anzahl.txtAnzahlMin.Value.ToString.Trim = ""
        End Get
    End Property

    ''' <summary>
    ''' Fills a quick-entry row. The species values are assigned directly, while precision and unit
    ''' go through CheckCombo. Counts of 0 or less are shown as empty boxes.
    ''' </summary>
    Public Sub SetSchnelleingabe(ByVal lID_Art As Integer, ByVal lID_Art_Extended As Integer, ByVal lID_GenauigkeitAnzahl As Integer, ByVal lID_Einheit As Integer, ByVal lAnzahlMin As Integer, ByVal lAnzahlMax As Integer, ByVal lAnzahlMaennlich As Integer, ByVal lAnzahlWeiblich As Integer)

        txtArt.Value = CStr(lID_Art)
        txtArtExtended.Value = CStr(lID_Art_Extended)

        CheckCombo(txtGenauigkeitAnzahl, CStr(lID_GenauigkeitAnzahl))

        CheckCombo(txtEinheit, CStr(lID_Einheit))

        If lAnzahlMin > 0 Then
            Me.Anzahl.txtAnzahlMin.Value = CStr(lAnzahlMin)
        Else
            Me.Anzahl.txtAnzahlMin.Value = ""
        End If

        If lAnzahlMax > 0 Then
            Me.Anzahl.txtAnzahlMax.Value = CStr(lAnzahlMax)
        Else
            Me.Anzahl.txtAnzahlMax.Value = ""
        End If

        If lAnzahlMaennlich > 0 Then
            Me.txtAnzahlMaennlich.Value = CStr(lAnzahlMaennlich)
        Else
            Me.txtAnzahlMaennlich.Value = ""
        End If

        If lAnzahlWeiblich > 0 Then
            Me.txtAnzahlWeiblich.Value = CStr(lAnzahlWeiblich)
        Else
            Me.txtAnzahlWeiblich.Value = ""
        End If

    End Sub

    Public Sub ClearAnzahl()
        ' Both counts are reset to Nothing, and 256 is cast to eGenauigkeit_Anzahl by CheckAnzahl.
        CheckAnzahl(Nothing, Nothing, 256)
        Me.txtAnzahlMaennlich.Value = ""
        Me.txtAnzahlWeiblich.Value = ""
    End Sub

    ''' <summary>
    ''' Übernimmt bei einer neuen Kategorie abhängig von der Wertebelegung
    ''' die frühere oder neue Auswahl. Dies bidn diversen tblFlag_ID_Kategorie
    ''' sind gesteuert. Auch werden hier Felder außerhalb ZWK auf 0 gesetzt..
    ''' </summary>
    Public Sub CheckAuswahlNachKategoriewechsel(ByVal ID_Kategorie_Neu As Integer)
        ' Each of the five boxes is checked against its table's flag column for the new category.
        PruefeEintrag(txtNachweistyp, "tblNachweistyp", "ID_Nachweistyp", ID_Kategorie_Neu)
        PruefeEintrag(txtAlter, "tblAlter", "ID_Alter", ID_Kategorie_Neu)
        PruefeEintrag(txtVerhalten, "tblVerhalten", "ID_Verhalten", ID_Kategorie_Neu)
        PruefeEintrag(txtReproduktion, "tblReproduktion", "ID_Reproduktion", ID_Kategorie_Neu)
        PruefeEintrag(txtEinheit, "tblEinheiten", "ID_Einheit", ID_Kategorie_Neu)
    End Sub

    ''' <summary>
    ''' Keeps the box's value only if the row has a true flag column for the new category. Otherwise
    ''' it selects 0.
    ''' </summary>
    Private Sub PruefeEintrag(ByVal oFeld As FilterTextBox, ByVal sTabelle As String, ByVal sSchluessel As String, ByVal ID_Kategorie_Neu As Integer)
        Dim lID As Integer = 0

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oFeld.Value) Then
            lID = CInt(oFeld.Value)
            ' Worked example: category 5 and value 12 in txtAlter read Flag_5 from tblAlter where
            ' ID_Alter=12. A missing row gives 0 through NZ, so lID becomes 0.
            If Not CBool(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Flag_" & CStr(ID_Kategorie_Neu), sTabelle, sSchluessel & "=" & CStr(lID), 0, Nothing, True), 0)) Then
                lID = 0
            End If
        End If

        ' CheckCombo is called even for a non-numeric value, which then arrives as "0".
        CheckCombo(oFeld, CStr(lID))
    End Sub

    ''' <summary>
    ''' Forwards the counts to the embedded Anzahl control, casting the precision integer to
    ''' eGenauigkeit_Anzahl.
    ''' </summary>
    Public Sub CheckAnzahl(ByVal AnzahlMin As Integer?, ByVal AnzahlMax As Integer?, ByVal ID_GenauigkeitAnzahl As Integer)
        Anzahl.AnzahlMin = AnzahlMin
        Anzahl.AnzahlMax = AnzahlMax
        Anzahl.ID_GenauigkeitAnzahl = CType(ID_GenauigkeitAnzahl, eGenauigkeit_Anzahl)
    End Sub


    Public Sub SetFocusToArt()
        txtArt.Focus()
    End Sub

    Public Sub SetListItemStyles()

        With txtArt
            ' Styles are cleared first so that repeated calls do not add the same rules twice.
            .ClearStyles()
            ' Rows whose ID_TaxaStatus is "1" are struck out and rows with "2" are shown in
            ' italics. Both species boxes use the same rules.
            .AddStyle("ID_TaxaStatus", "1", Nothing, FontStyle.Strikeout)
            .AddStyle("ID_TaxaStatus", "2", Nothing, FontStyle.Italic)
        End With

        With txtArtExtended
            .ClearStyles()
            .AddStyle("ID_TaxaStatus", "1", Nothing, FontStyle.Strikeout)
            .AddStyle("ID_TaxaStatus", "2", Nothing, FontStyle.Italic)
        End With
    End Sub

#End Region

End Class
End Namespace
