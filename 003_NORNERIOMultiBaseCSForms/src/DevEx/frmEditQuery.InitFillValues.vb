' A dialog for building or editing a single query condition: the user picks a search field, a
' relation and a value, plus three yes/no options. InitForm stores the filter type and an optional
' existing item, sets the caption, rebuilds the field list and then calls FillValues, which
' reconfigures the value inputs for the selected field's data type. The field list is rebuilt
' again by the same routine whenever the selection changes. _IsLoading keeps FillValues from
' running while FillFields repopulates the field combo. When _QueryBuilderItem is set, its stored
' values are written into the rebuilt controls. OK closes with DialogResult.OK only after a field
' is selected and both value checks pass.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class frmEditQuery
    Inherits frmBase

#Region " Declarations"

    ''' <summary>
    ''' Starts as True, so any selection event raised before FillFields first completes is ignored
    ''' by FillValues.
    ''' </summary>
    Private _IsLoading As Boolean = True

#End Region

#Region " Constructors"

    ''' <summary>
    ''' InitializeComponent must run first because JaNeinListenFuellen fills controls the designer
    ''' creates; the three yes/no fields therefore already read Nein before InitForm is called.
    ''' </summary>
    Public Sub New(Application As clsApplication, FilterEntity As clsEnums.eFilterEntity)
        InitializeComponent()
        JaNeinListenFuellen()
        Me.Application = Application
        Me.FilterEntity = FilterEntity
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Same list setup as the other constructor, so designer-created instances also start with
        ' every yes/no field at Nein.
        JaNeinListenFuellen()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Gives each of the three option fields the same two items, keyed 1 for Ja and 2 for Nein, and
    ''' preselects Nein. IstJa and JaNeinSetzen work only through eItems.Ja and eItems.Nein, so
    ''' those members must correspond to the keys added here.
    ''' </summary>
    Private Sub JaNeinListenFuellen()
        ' Für alle betroffenen Eingabefelder

        For Each Feld In {txtUseRefTableValue, txtWildcard, txtSearchChildArten}
            With Feld
                .Clear()
                .AddItem(1, "Ja")
                .AddItem(2, "Nein")
                ' Hides the button of each field, so the yes/no value is chosen from the two items
                ' alone.
                .IsButtonVisible = False
                .Value = eItems.Nein
            End With
        Next

    End Sub

    ''' <summary>
    ''' Returns True only when the field's value equals eItems.Ja; any other value, including one
    ''' that was never set, counts as no.
    ''' </summary>
    Private Shared Function IstJa(Feld As Eingabe) As Boolean
        Return (Feld.Value = eItems.Ja)
    End Function

    ''' <summary>
    ''' Turns a stored Boolean, such as UseWildcards from an existing item, into the matching
    ''' Ja/Nein entry.
    ''' </summary>
    Private Shared Sub JaNeinSetzen(Feld As Eingabe, Ja As Boolean)
        Feld.Value = If(Ja, eItems.Ja, eItems.Nein)
    End Sub

#End Region

#Region " Public Methods"

    ''' <summary>
    ''' Entry point after construction. FilterType is set before RefreshDesign because the caption
    ''' depends on it, and _QueryBuilderItem is set before FillFields and FillValues because both
    ''' read it to preselect and prefill.
    ''' </summary>
    Public Sub InitForm(FilterType As clsFilterFields.eFilterType,
                        Optional NewQueryBuilderItem As clsQueryBuilderItem = Nothing,
                        Optional FilterFieldCaption As String = "")
        Dim Controls = New NORNERIO.Standard.Components.clsControls

        ' Without an application object the method returns before anything is stored, and the form
        ' stays as constructed.
        If _App Is Nothing Then
            Exit Sub
        End If

        Me.FilterType = FilterType

        _QueryBuilderItem = NewQueryBuilderItem

        RefreshDesign()

        ' When editing an existing item, its FieldName is passed as the string to select;
        ' FillFields compares that string with each filter field's Caption. Otherwise the caller's
        ' caption is used.
        If _QueryBuilderItem IsNot Nothing Then
            FillFields(_QueryBuilderItem.FieldName)
        Else
            FillFields(FilterFieldCaption)
        End If

        ' This explicit call is needed. FillFields sets the combo's selection while _IsLoading is
        ' still True, so the change event's own FillValues call returns early. Only after
        ' FillFields clears the flag does this call actually configure the value inputs.
        FillValues()
    End Sub

    ''' <summary>
    ''' Applies the parts of the layout that depend on the current state: the field combo lock and
    ''' the group caption for the filter type.
    ''' </summary>
    Private Sub RefreshDesign()
        ' An existing condition keeps its field, so the combo is locked while one is being edited.
        ' FillFields re-enables the combo afterward. FillValues reapplies this rule through
        ' RefreshDesign only once a valid field is selected.
        cboSuchfeld.Enabled = (_QueryBuilderItem Is Nothing)

        With txtSuchwert

        End With

        ' Each filter type gets its own German caption on the root layout group.
        Select Case FilterType
            Case clsFilterFields.eFilterType.Ortsdetails
                Root.Text = "Nach Ortsdetails filtern"
            Case clsFilterFields.eFilterType.Ortsdaten
                Root.Text = "Nach Ortsdaten filtern"
            Case clsFilterFields.eFilterType.Ortstypen
                Root.Text = "Nach Ortstypen filtern"
            Case clsFilterFields.eFilterType.Beobachtungen
                Root.Text = "Nach Beobachtungsdaten filtern"
            Case clsFilterFields.eFilterType.Zusatzfelder
                Root.Text = "Nach Zusatzfeldern filtern"
            Case clsFilterFields.eFilterType.Monitoringdaten
                Root.Text = "Nach Monitoringdaten filtern"
            Case clsFilterFields.eFilterType.WeitereAnzahlfelder
                Root.Text = "Nach weiteren Anzahlfeldern filtern"
            Case clsFilterFields.eFilterType.Wetterdaten
                Root.Text = "Nach Wetterdaten filtern"
            Case clsFilterFields.eFilterType.Artdaten
                Root.Text = "Nach Artdaten filtern"
            Case clsFilterFields.eFilterType.Artensteckbrief
                Root.Text = "Nach Artensteckbriefdaten filtern"
            Case clsFilterFields.eFilterType.Artensteckbrief_Memo
                Root.Text = "Nach Artensteckbriefdaten (Memo) filtern"
            ' The vegetation filter types are matched but set no caption, so Root keeps whatever
            ' text it already had.
            Case clsFilterFields.eFilterType.VegetationAufnahmen_DeckungArtmaechtigkeit
            Case clsFilterFields.eFilterType.VegetationAufnahmen_Langtext
            Case clsFilterFields.eFilterType.VegetationAufnahmen_Ausfuehrlich
            Case clsFilterFields.eFilterType.VegetationAufnahmen_HorizonteProfilbeschreibung
            Case clsFilterFields.eFilterType.VegetationAufnahmen_Probegruben
            Case clsFilterFields.eFilterType.VegetationAufnahmen_Basenstaubecken_Lithofaktoren
        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds the search-field combo from FilterFields.FilterFields and picks which entry to
    ''' select. Each list item carries its filter field object in Tag.
    ''' </summary>
    Private Sub FillFields(Optional SelectedFilterFieldCaption As String = "")
        Dim ListItem As ListItem = Nothing
        Dim SelectedListItem As ListItem = Nothing

        ' Without an open OLE DB connection the list is left untouched, and _IsLoading keeps its
        ' previous value.
        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        ' Clearing and refilling the items raises selection events; the flag makes FillValues
        ' ignore them until the list is complete.
        _IsLoading = True

        With cboSuchfeld.Properties

            .Items.Clear()

            ' A placeholder is added only when there are two or more fields. It is selected by
            ' default, and its Tag stays Nothing, so it carries no filter field. With zero fields
            ' the list stays empty and the selection becomes Nothing.
            If FilterFields.FilterFields.Count > 1 Then
                ListItem = New ListItem("- keine Auswahl -")
                ListItem.Tag = Nothing
                .Items.Add(ListItem)
                SelectedListItem = ListItem
            End If

            For Item As Integer = 0 To FilterFields.FilterFields.Count - 1
                ListItem = New ListItem(FilterFields.FilterFields(Item).Caption)
                ListItem.Tag = FilterFields.FilterFields(Item)
                .Items.Add(ListItem)
                ' The comparison ignores case and surrounding blanks, so " Datum" matches "datum".
                ' When several captions match, the last one wins. A single field is always
                ' selected, whatever caption was passed.
                If (FilterFields.FilterFields(Item).Caption.Trim.ToLower = SelectedFilterFieldCaption.Trim.ToLower) Or (FilterFields.FilterFields.Count = 1) Then
                    SelectedListItem = ListItem
                End If

            Next

            ' Sorting happens after all items are added. The selection made below is by object
            ' reference, so the new order does not affect which entry gets selected.
            .Sorted = True

        End With

        cboSuchfeld.SelectedItem = SelectedListItem
        cboSuchfeld.Enabled = True
        ' Clearing the flag after the selection is set means the selection change above did not
        ' trigger FillValues; the caller has to invoke it.
        _IsLoading = False
    End Sub

    ''' <summary>
    ''' The three mutually exclusive value inputs: the plain input field, the filterable list, and
    ''' the date picker.
    ''' </summary>
    Private Enum eWertfeld
        Auswahl = 1
        Filterliste = 2
        Datum = 3
    End Enum

    ''' <summary>
    ''' Shows exactly one value input and hides the other two; for example, Datum makes only
    ''' itemSuchwertDatum visible.
    ''' </summary>
    Private Sub WertfeldZeigen(Feld As eWertfeld)
        Me.itemSuchwert.Visibility = Sichtbarkeit(Feld = eWertfeld.Auswahl)
        Me.itemSuchwertFilter.Visibility = Sichtbarkeit(Feld = eWertfeld.Filterliste)
        Me.itemSuchwertDatum.Visibility = Sichtbarkeit(Feld = eWertfeld.Datum)
    End Sub
    ''' <summary>
    ''' Maps a Boolean to the layout visibility values: True gives Always, False gives Never.
    ''' </summary>
    Private Shared Function Sichtbarkeit(Sichtbar As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility
        If Sichtbar Then
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
    End Function

    ''' <summary>
    ''' Resets all value controls, then configures the relation list, the value input and the option
    ''' flags for the selected field's data type. When an existing item is being edited, its stored
    ''' values are written in afterward.
    ''' </summary>
    Private Sub FillValues()
        Dim DisplayMember = ""
        Dim VisibleColumns As List(Of String)
        ' Default refresh interval for the filter list; the species-search branch raises it to
        ' 1000.
        Dim ListTimerInterval As Integer = 400

        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If
        ' Skips the whole rebuild while FillFields is repopulating the field combo.
        If _IsLoading Then Exit Sub

        ' Everything is cleared first, so relations and values from the previously selected field
        ' cannot carry over to the new one.
        cboRelation.Clear()
        txtSuchwert.ClosePopup(False)
        txtSuchwert.ClearDataTable()
        txtSuchwert.Value = ""
        cboSuchwert.Clear()
        cboSuchwert.Value = ""

        ' Without a valid search field, every input is disabled and all three options are reset to
        ' Nein before returning.
        If Not Suchfeld_Valid Then
            cboRelation.Enabled = False
            txtSuchwert.Enabled = False
            cboSuchwert.Enabled = False
            txtWildcard.Enabled = False
            JaNeinSetzen(txtWildcard, False)
            txtSearchChildArten.Enabled = False
            JaNeinSetzen(txtSearchChildArten, False)
            txtUseRefTableValue.Enabled = False
            JaNeinSetzen(txtUseRefTableValue, False)
            Exit Sub
        End If

        ' The plain input is the default; the date and list branches switch to their own inputs
        ' below.
        Me.WertfeldZeigen(eWertfeld.Auswahl)

        ' Wildcard and child-species options start off and disabled; each data-type branch
        ' re-enables only the ones it supports.
        JaNeinSetzen(txtWildcard, False)
        txtWildcard.Enabled = False

        JaNeinSetzen(txtSearchChildArten, False)
        txtSearchChildArten.Enabled = False
        ' Reapplies the field-combo lock and the caption, because FillFields re-enabled the combo
        ' unconditionally.
        RefreshDesign()

        ' This exit happens before the wait cursor is set, so the cursor needs no reset on this
        ' path.
        If SelectedFilterField Is Nothing Then
            Exit Sub
        End If

        ' No exit follows between here and the cursor reset at the end of the method.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' Species search uses a combo-style filter list that shows only the Art_User_Display
        ' column. The field's own VisibleColumns value is read and then replaced by a single-entry
        ' list. The relation is limited to = and <>.
        If SelectedFilterField.IsSearchArt Then
            VisibleColumns = SelectedFilterField.VisibleColumns
            DisplayMember = "Art_User_Display"
            VisibleColumns = New List(Of String)
            VisibleColumns.Add(DisplayMember)
            ListTimerInterval = 1000

            With txtSuchwert
                .Type = FilterTextBox.eType.combo
                .ListTimerInterval = ListTimerInterval
                .ClearDataTable()
                .AddDataTable(SelectedFilterField.DataTable, DisplayMember, SelectedFilterField.ValueMember, VisibleColumns)
                .Refresh()
                .Enabled = True
            End With

            With cboRelation
                .AddItem("=", "gleich")
                .AddItem("<>", "ungleich")
                .Value = "="
                .Enabled = True
            End With

            WertfeldZeigen(eWertfeld.Filterliste)

            If _QueryBuilderItem IsNot Nothing Then
                txtSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                JaNeinSetzen(txtUseRefTableValue, _QueryBuilderItem.UseRefTableValue)
                ' Wildcards stay off here even when the stored item had them on.
                JaNeinSetzen(txtWildcard, False)
                cboRelation.Value = _QueryBuilderItem.Relation
                JaNeinSetzen(txtSearchChildArten, _QueryBuilderItem.SearchChildArten)
            End If

            ' This branch skips the RefFieldName check at the end of the method, so the
            ' reference-table option stays enabled for species search.
            txtSearchChildArten.Enabled = True
            txtUseRefTableValue.Enabled = True

        Else
            ' Every other field is configured by its data type. Each case sets the allowed
            ' relations and the value input, then prefills from an existing item.
            Select Case SelectedFilterField.DataType
                ' For Booleans the value is chosen from a combo with 0 for Nein and 1 for Ja;
                ' SetFirstValue preselects the first item. The relation is fixed to = and locked.
                Case clsEnums.eDataType.f_bool
                    With cboSuchwert
                        .Type = Eingabe.eType.Combo
                        .AllowedChars = ""
                        .Clear()
                        .AddItem(0, "Nein")
                        .AddItem(1, "Ja")
                        .SetFirstValue()
                        .Enabled = True
                    End With

                    With cboRelation
                        .AddItem("=", "gleich")
                        .Value = "="
                        .Enabled = False
                    End With

                    If _QueryBuilderItem IsNot Nothing Then
                        cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                        cboRelation.Value = _QueryBuilderItem.Relation
                    End If

                ' Dates use the separate date picker, and all six comparison relations are
                ' offered.
                Case clsEnums.eDataType.f_date
                    Me.WertfeldZeigen(eWertfeld.Datum)

                    With Me.dtSuchwert
                        .EditValue = Nothing
                        .Enabled = True
                    End With

                    With cboRelation
                        .AddItem("=", "gleich")
                        .AddItem("<>", "ungleich")
                        .AddItem("<", "kleiner als")
                        .AddItem("<=", "kleiner/gleich")
                        .AddItem(">", "größer als")
                        .AddItem(">=", "größer/gleich")
                        .Value = "="
                        .Enabled = True
                    End With

                    If _QueryBuilderItem IsNot Nothing Then
                        ' IsDate guards the CDate conversion, so a stored value that is not a date
                        ' leaves the picker empty instead of throwing.
                        If IsDate(_QueryBuilderItem.FilterTextBoxValue) Then
                            Me.dtSuchwert.EditValue = CDate(_QueryBuilderItem.FilterTextBoxValue)
                        Else
                            Me.dtSuchwert.EditValue = Nothing
                        End If
                        cboRelation.Value = _QueryBuilderItem.Relation
                    End If

                ' Integer input lists only digits as allowed characters.
                Case clsEnums.eDataType.f_int
                    With cboSuchwert
                        .Type = Eingabe.eType.Textfeld
                        .AllowedChars = "0123456789"
                        .Value = ""
                        .Enabled = True
                    End With

                    With cboRelation
                        .AddItem("=", "gleich")
                        .AddItem("<>", "ungleich")
                        ' Ordering comparisons are offered only for the listed filter types. For
                        ' any other type, such as Zusatzfelder, an integer field gets only = and
                        ' <>.
                        Select Case FilterType
                            Case clsFilterFields.eFilterType.Ortsdaten _
                             , clsFilterFields.eFilterType.Beobachtungen _
                             , clsFilterFields.eFilterType.Monitoringdaten _
                             , clsFilterFields.eFilterType.WeitereAnzahlfelder _
                             , clsFilterFields.eFilterType.Artdaten _
                             , clsFilterFields.eFilterType.Vegetationsaufnahmen _
                             , clsFilterFields.eFilterType.Wetterdaten
                                .AddItem("<", "kleiner als")
                                .AddItem("<=", "kleiner/gleich")
                                .AddItem(">", "größer als")
                                .AddItem(">=", "größer/gleich")
                        End Select
                        .Value = "="
                        .Enabled = True
                    End With

                    If _QueryBuilderItem IsNot Nothing Then
                        cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                        cboRelation.Value = _QueryBuilderItem.Relation
                    End If

                ' Same as integers, but comma and point are also allowed, so either decimal
                ' separator can be typed.
                Case clsEnums.eDataType.f_numeric
                    With cboSuchwert
                        .Type = Eingabe.eType.Textfeld
                        .AllowedChars = "0123456789,."
                        .Value = ""
                        .Enabled = True
                    End With

                    With cboRelation
                        .AddItem("=", "gleich")
                        .AddItem("<>", "ungleich")
                        Select Case FilterType
                            Case clsFilterFields.eFilterType.Ortsdaten _
                             , clsFilterFields.eFilterType.Beobachtungen _
                             , clsFilterFields.eFilterType.Monitoringdaten _
                             , clsFilterFields.eFilterType.WeitereAnzahlfelder _
                             , clsFilterFields.eFilterType.Artdaten _
                             , clsFilterFields.eFilterType.Vegetationsaufnahmen _
                             , clsFilterFields.eFilterType.Wetterdaten
                                .AddItem("<", "kleiner als")
                                .AddItem("<=", "kleiner/gleich")
                                .AddItem(">", "größer als")
                                .AddItem(">=", "größer/gleich")
                        End Select
                        .Value = "="
                        .Enabled = True
                    End With

                    If _QueryBuilderItem IsNot Nothing Then
                        cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                        cboRelation.Value = _QueryBuilderItem.Relation
                    End If

                ' Lookup fields use a combo-style filter list built from the field's DataTable,
                ' DisplayMember, ValueMember and visible columns.
                Case clsEnums.eDataType.f_combo, clsEnums.eDataType.f_combo_user
                    VisibleColumns = SelectedFilterField.VisibleColumns
                    DisplayMember = SelectedFilterField.DisplayMember

                    With txtSuchwert
                        .Type = FilterTextBox.eType.combo
                        .ListTimerInterval = ListTimerInterval
                        .ClearDataTable()
                        .AddDataTable(SelectedFilterField.DataTable, DisplayMember, SelectedFilterField.ValueMember, VisibleColumns)
                        .Refresh()
                        .Enabled = True
                    End With

                    With cboRelation
                        .AddItem("=", "gleich")
                        .AddItem("<>", "ungleich")
                        .Value = "="
                        .Enabled = True
                    End With

                    Me.WertfeldZeigen(eWertfeld.Filterliste)

                    If _QueryBuilderItem IsNot Nothing Then
                        txtSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                        JaNeinSetzen(txtUseRefTableValue, _QueryBuilderItem.UseRefTableValue)
                        JaNeinSetzen(txtWildcard, _QueryBuilderItem.UseWildcards)
                        cboRelation.Value = _QueryBuilderItem.Relation
                        JaNeinSetzen(txtSearchChildArten, _QueryBuilderItem.SearchChildArten)
                    End If

                    ' Trimmed and lowercased on both sides, so " ID_SpezielleGruppe" and
                    ' "id_speziellegruppe" both enable the child-species option; every other
                    ' lookup field disables it.
                    Dim FieldName = SelectedFilterField.FieldName.Trim.ToLower

                    If FieldName = "ID_SpezielleGruppe".Trim.ToLower Then
                        txtSearchChildArten.Enabled = True
                    Else
                        txtSearchChildArten.Enabled = False
                    End If

                ' List fields use the Liste mode of the filter list and additionally offer the "*"
                ' (enthält) relation with wildcards.
                Case clsEnums.eDataType.f_list
                    VisibleColumns = SelectedFilterField.VisibleColumns
                    DisplayMember = SelectedFilterField.DisplayMember

                    With Me.txtSuchwert
                        .Type = FilterTextBox.eType.Liste
                        .ListTimerInterval = ListTimerInterval
                        .ClearDataTable()
                        .AddDataTable(SelectedFilterField.DataTable, DisplayMember, SelectedFilterField.ValueMember, VisibleColumns)
                        .Refresh()
                        .Enabled = True
                    End With

                    With cboRelation
                        .AddItem("=", "gleich")
                        .AddItem("*", "enthält")
                        .AddItem("<>", "ungleich")
                        .Value = "="
                        .Enabled = True
                    End With

                    txtWildcard.Enabled = True
                    Me.WertfeldZeigen(eWertfeld.Filterliste)

                    If _QueryBuilderItem IsNot Nothing Then
                        txtSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                        JaNeinSetzen(txtUseRefTableValue, _QueryBuilderItem.UseRefTableValue)
                        JaNeinSetzen(txtWildcard, _QueryBuilderItem.UseWildcards)
                        cboRelation.Value = _QueryBuilderItem.Relation
                        JaNeinSetzen(txtSearchChildArten, _QueryBuilderItem.SearchChildArten)
                    End If

                ' Memo fields take free text of up to 2000 characters, with no character
                ' restriction; contains and wildcards are allowed.
                Case clsEnums.eDataType.f_memo
                    With cboSuchwert
                        .Type = Eingabe.eType.Textfeld
                        .MaxLength = 2000
                        .AllowedChars = ""
                        .Value = ""
                        .Enabled = True
                    End With

                    With cboRelation
                        .AddItem("=", "gleich")
                        .AddItem("*", "enthält")
                        .AddItem("<>", "ungleich")
                        .Value = "="
                        .Enabled = True
                    End With

                    txtWildcard.Enabled = True
                    If _QueryBuilderItem IsNot Nothing Then
                        cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                        JaNeinSetzen(txtWildcard, _QueryBuilderItem.UseWildcards)
                        JaNeinSetzen(txtUseRefTableValue, _QueryBuilderItem.UseRefTableValue)
                        cboRelation.Value = _QueryBuilderItem.Relation
                    End If
                ' Geometry-collection values are limited to 255 characters of digits, point and
                ' minus, with the relation locked to =.
                Case clsEnums.eDataType.f_geomcoll
                    With cboSuchwert
                        .Type = Eingabe.eType.Textfeld
                        .MaxLength = 255
                        .AllowedChars = "0123456789.-"
                        .Value = ""
                        .Enabled = True
                    End With

                    With cboRelation
                        .AddItem("=", "gleich")
                        .Value = "="
                        .Enabled = False
                    End With

                    txtWildcard.Enabled = False
                    If _QueryBuilderItem IsNot Nothing Then
                        cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                        cboRelation.Value = _QueryBuilderItem.Relation
                    End If
                ' Point values allow digits and minus only, with no decimal point; the relation is
                ' locked to =.
                Case clsEnums.eDataType.f_point
                    With cboSuchwert
                        .Type = Eingabe.eType.Textfeld
                        .MaxLength = 255
                        .AllowedChars = "0123456789-"
                        .Value = ""
                        .Enabled = True
                    End With

                    With cboRelation
                        .AddItem("=", "gleich")
                        .Value = "="
                        .Enabled = False
                    End With

                    txtWildcard.Enabled = False
                    If _QueryBuilderItem IsNot Nothing Then
                        cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                        cboRelation.Value = _QueryBuilderItem.Relation
                    End If
                ' Line values additionally allow the comma, which the point case does not.
                Case clsEnums.eDataType.f_line
                    With cboSuchwert
                        .Type = Eingabe.eType.Textfeld
                        .MaxLength = 255
                        .AllowedChars = "0123456789,.-"
                        .Value = ""
                        .Enabled = True
                    End With

                    With cboRelation
                        .AddItem("=", "gleich")
                        .Value = "="
                        .Enabled = False
                    End With

                    txtWildcard.Enabled = False
                    If _QueryBuilderItem IsNot Nothing Then
                        cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                        cboRelation.Value = _QueryBuilderItem.Relation
                    End If
                ' GUID input allows 40 characters of hex digits, hyphens, braces and single
                ' quotes; a braced GUID has 38 characters and fits.
                Case clsEnums.eDataType.f_guid
                    With cboSuchwert
                        .Type = Eingabe.eType.Textfeld
                        .MaxLength = 40
                        .Value = ""
                        .AllowedChars = "0123456789ABCDEFabcdef-{}'"
                        .Enabled = True
                    End With

                    With cboRelation
                        .AddItem("=", "gleich")
                        .AddItem("<>", "ungleich")
                        .Value = "="
                        .Enabled = True
                    End With

                    txtWildcard.Enabled = False
                    JaNeinSetzen(txtWildcard, False)
                    If _QueryBuilderItem IsNot Nothing Then
                        cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                        cboRelation.Value = _QueryBuilderItem.Relation
                        JaNeinSetzen(txtUseRefTableValue, _QueryBuilderItem.UseRefTableValue)
                    End If

                ' For polygons nothing can be entered and nothing is prefilled from an existing
                ' item; the only relation is =, shown as Ja, and it is locked.
                Case clsEnums.eDataType.f_polygon
                    With cboSuchwert
                        .Type = Eingabe.eType.Textfeld
                        .Value = ""
                        .Enabled = False
                    End With

                    With cboRelation
                        .AddItem("=", "Ja")
                        .Value = "="
                        .Enabled = False
                    End With

                    txtWildcard.Enabled = False

                ' Any other data type gets free text of up to 255 characters, with contains and
                ' wildcards.
                Case Else
                    With cboSuchwert
                        .Type = Eingabe.eType.Textfeld
                        .MaxLength = 255
                        .Value = ""
                        .AllowedChars = ""
                        .Enabled = True
                    End With

                    With cboRelation
                        .AddItem("=", "gleich")
                        .AddItem("*", "enthält")
                        .AddItem("<>", "ungleich")
                        .Value = "="
                        .Enabled = True
                    End With

                    txtWildcard.Enabled = True
                    If _QueryBuilderItem IsNot Nothing Then
                        cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                        cboRelation.Value = _QueryBuilderItem.Relation
                        JaNeinSetzen(txtWildcard, _QueryBuilderItem.UseWildcards)
                        JaNeinSetzen(txtUseRefTableValue, _QueryBuilderItem.UseRefTableValue)
                    End If

            End Select

            ' The reference-table option is available only when the field has a non-blank
            ' RefFieldName. Otherwise it is forced to Nein, which overrides any value prefilled
            ' from an existing item.
            txtUseRefTableValue.Enabled = (SelectedFilterField.RefFieldName.Trim <> "")
            If Not txtUseRefTableValue.Enabled Then
                JaNeinSetzen(txtUseRefTableValue, False)
            End If
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' With no field selected, OK closes the dialog as Cancel, so callers never get OK without a
    ''' field. If either value check fails, the form stays open.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If SelectedFilterField Is Nothing Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        If Not CheckEmptyValue() Then
            Exit Sub
        End If

        If Not IsValueValid() Then
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' A user's change of field rebuilds the value inputs; during FillFields this call returns
    ''' immediately because of _IsLoading.
    ''' </summary>
    Private Sub cboSuchfeld_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboSuchfeld.SelectedValueChanged
        FillValues()
    End Sub

#End Region

End Class
End Namespace
