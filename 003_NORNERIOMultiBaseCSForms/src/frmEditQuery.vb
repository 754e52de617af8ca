' Dialog that lets the user pick one filter field for a given filter type, choose a relation,
' enter or select a search value, and turns that choice into one SQL condition string. InitForm
' drives setup: it sets the filter type, stores any item being edited, fills the field combo via
' FillFields and then configures the relation and value controls via FillValues. FillValues also
' runs whenever the selected field changes. The Suchwert properties read the value controls and
' format them per data type; GetQuery combines them with Relation, the FilterType, the
' FilterEntity given to the constructor and the database system into the condition text. The
' _IsLoading flag keeps FillValues idle while the combo is being refilled, and OK closes with
' DialogResult.OK only after CheckEmptyValue and IsValueValid both pass. Callers then read Query
' or QueryBuilderItem, which re-run GetQuery on the current control state.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports ComponentFactory.Krypton.Toolkit

''' <summary>
''' Holds at most one QueryBuilderItem being edited; while it is set, the field combo is locked and
''' FillValues writes its stored relation, value and checkbox states back into the controls.
''' </summary>
Public Class frmEditQuery


#Region " --- Konstanten --- "

    ''' <summary>
    ''' Section name under which GetQuery stores the ref-table checkbox state, per filter type and
    ''' field, through the application's registry helper.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmEditQuery"

#End Region

#Region " --- Formularcode --- "

    ''' <summary>
    ''' Designer constructor; it leaves _App unset, so InitForm exits at once until the Application
    ''' property has been assigned.
    ''' </summary>
    Public Sub New()
      ' Dieser Aufruf ist für den Designer erforderlich.
      InitializeComponent()
    End Sub

    ''' <summary>
    ''' Main constructor: stores the application and the FilterEntity, which GetQuery later uses to
    ''' choose the outer column the generated condition targets, for example tblDaten.GUID_Ort or
    ''' tblGeometrie.GUID_Ort.
    ''' </summary>
    Public Sub New(Application As BaseClasses.clsApplication, FilterEntity As BaseClasses.clsEnums.eFilterEntity)
      ' Dieser Aufruf ist für den Designer erforderlich.
      InitializeComponent()
      ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

      Me.Application = Application
      Me.FilterEntity = FilterEntity
    End Sub

#End Region

#Region " --- Eigenschaften --- "

    ''' <summary>
    ''' Backing field of Application; FilterFields, FillFields, FillValues and GetQuery read it
    ''' directly for the database connection, the DBMS, the options and the species data.
    ''' </summary>
    Private _App As BaseClasses.clsApplication
    Private _FilterFields As BaseClasses.clsFilterFields = Nothing

    ''' <summary>
    ''' Creates the field list on first access from whatever _App holds at that moment and then
    ''' keeps reusing that instance, so _App has to be set before FilterType, InitForm or any other
    ''' member first touches this property.
    ''' </summary>
    Private ReadOnly Property FilterFields As BaseClasses.clsFilterFields
      Get
        If _FilterFields Is Nothing Then
          _FilterFields = New BaseClasses.clsFilterFields(_App)
        End If
        Return _FilterFields
      End Get
    End Property


    ''' <summary>
    ''' Field behind the current combo entry, taken from the KryptonListItem Tag. Returns Nothing
    ''' when nothing is selected or when the placeholder '- keine Auswahl -' is selected, because
    ''' FillFields gives that entry a Nothing Tag. Most value and query members call it repeatedly,
    ''' so it always reflects the live combo selection.
    ''' </summary>
    Public ReadOnly Property SelectedFilterField As BaseClasses.clsFilterField
      Get
        Dim LItem As KryptonListItem = TryCast(cboSuchfeld.SelectedItem, KryptonListItem)
        If LItem Is Nothing Then
          Return Nothing
        Else
          If TypeOf LItem.Tag Is BaseClasses.clsFilterField Then
            Return LItem.Tag
          Else
            Return Nothing
          End If
        End If
      End Get
    End Property

    ''' <summary>
    ''' Item being edited; Nothing means a new condition. InitForm sets it, RefreshDesign locks the
    ''' field combo while it is set, FillValues copies its stored values into the controls, and the
    ''' QueryBuilderItem getter creates it lazily and then overwrites it with the control state.
    ''' </summary>
    Private _QueryBuilderItem As BaseClasses.clsQueryBuilderItem = Nothing

    ''' <summary>
    ''' Starts True so that SelectedValueChanged events raised while the form is built or the combo
    ''' is refilled do not run FillValues; FillFields clears it at its end, and InitForm then calls
    ''' FillValues itself.
    ''' </summary>
    Private _IsLoading As Boolean = True

    ''' <summary>
    ''' Record set the condition is for. GetQuery picks its outer column from it and returns an
    ''' empty string for OrteUndGebiete with Beobachtungen_Standard, the monitoring data,
    ''' Beobachtungen_Details, Aufnahme_Standard and Aufnahme_Details.
    ''' </summary>
    Private Property FilterEntity As BaseClasses.clsEnums.eFilterEntity = Nothing

    Public Property Application As BaseClasses.clsApplication
      Get
        Return _App
      End Get
      Set(value As BaseClasses.clsApplication)
        ' A Nothing value is ignored, so once an application has been assigned it can be replaced
        ' but not cleared.
        If value Is Nothing Then Exit Property
        _App = value
      End Set
    End Property

    ''' <summary>
    ''' Reads and writes the type on the shared FilterFields object. A change runs RefreshDesign for
    ''' the heading and FillFields("") to reload the field combo for the new type; assigning the
    ''' current type again does nothing at all.
    ''' </summary>
    Public Property FilterType As BaseClasses.clsFilterFields.eFilterType
      Get
        Return FilterFields.FilterType
      End Get
      Set(value As BaseClasses.clsFilterFields.eFilterType)
        If Not FilterFields.FilterType = value Then
          FilterFields.FilterType = value
          RefreshDesign()
          FillFields("")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Condition text for callers: empty when no usable field is chosen, otherwise whatever
    ''' GetQuery builds, which is itself empty when IsValueValid fails.
    ''' </summary>
    Public ReadOnly Property Query As String
      Get
        If Not Suchfeld_Valid Then
          Return ""
        Else
          Return GetQuery()
        End If
      End Get
    End Property

    ''' <summary>
    ''' Snapshot of the dialog state for the caller. It reuses the item passed to InitForm or
    ''' creates one, then overwrites its field, filter type, data type, relation, values, checkboxes
    ''' and query from the current controls, so every read reflects the latest input.
    ''' </summary>
    Public ReadOnly Property QueryBuilderItem As BaseClasses.clsQueryBuilderItem
      Get
        If _QueryBuilderItem Is Nothing Then
          _QueryBuilderItem = New BaseClasses.clsQueryBuilderItem
        End If
        With _QueryBuilderItem
          ' Only a blank GUID_Item gets a new GUID, so an edited item keeps its identity across
          ' edits while a new item receives one on the first read of this property.
          If .GUID_Item.Trim = "" Then
            .GUID_Item = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.NewGuid.ToString)
          End If
          ' The caption shown in the combo is stored as FieldName; InitForm hands it back to
          ' FillFields, which matches it against captions case-insensitively to reselect the same
          ' field later.
          .FieldName = cboSuchfeld.Text
          .FilterType = FilterFields.FilterType
          .FilterTypeText = FilterFields.FilterType_Text
          If Not SelectedFilterField Is Nothing Then
            .DataType = SelectedFilterField.DataType
          End If
          .Relation = Relation
          ' SearchValues holds exactly one entry, the display form from Suchwert_Text, while
          ' FilterTextBoxValue keeps the raw form from Suchwert_Int that FillValues writes back
          ' into the value control when the item is edited again.
          .SearchValues.Clear()
          .SearchValues.Add(Suchwert_Text)
          .FilterTextBoxValue = Suchwert_Int
          .UseWildcards = chkWildcard.Checked
          .UseRefTableValue = chkUseRefTableValue.Checked
          .SearchChildArten = chkSearchChildArten.Checked
          ' GetQuery is called directly here; it returns an empty string when IsValueValid fails
          ' and may save the ref-table checkbox state as a side effect on each read.
          .Query = GetQuery()
        End With
        Return _QueryBuilderItem
      End Get
    End Property

    ''' <summary>
    ''' A field counts as valid when the combo text is neither blank nor the placeholder; for
    ''' Orte_Details the selected field must also exist and have a non-zero ID_Field, since that
    ''' query type filters tblGeometrieDetails by ID_Zusatzinfo. Every Suchwert property and
    ''' FillValues test this first.
    ''' </summary>
    Private ReadOnly Property Suchfeld_Valid As Boolean
      Get
        If cboSuchfeld.Text.Trim = "- keine Auswahl -" Then
          Return False
        ElseIf cboSuchfeld.Text.Trim = "" Then
          Return False
        Else
          Select Case FilterType
            Case BaseClasses.clsFilterFields.eFilterType.Orte_Details
              If SelectedFilterField Is Nothing Then Return False
              If SelectedFilterField.ID_Field = 0 Then Return False
          End Select
          Return True
        End If
      End Get
    End Property

    ''' <summary>
    ''' Search value formatted as an SQL literal for GetQuery, chosen by the field's DataType.
    ''' Numbers get a decimal comma turned into a dot, so 3,5 becomes 3.5. Text is quoted with
    ''' embedded quotes doubled, so a'b becomes 'a''b', and with the wildcard box checked or
    ''' relation '*' it becomes '%a''b%'. GUID values go through FormatGUID with the database
    ''' connection.
    ''' </summary>
    Public ReadOnly Property Suchwert As String
      Get
        If Not Suchfeld_Valid Then
          Return ""
        Else
          Select Case SelectedFilterField.DataType
            Case eDataType.eBoolean
              Return cboSuchwert.Value
            Case eDataType.eInteger
              Return cboSuchwert.Value.Replace(",", ".")
            Case eDataType.eDouble
              Return cboSuchwert.Value.Replace(",", ".")
            Case eDataType.eAuswahlID
              Return txtSuchwert.Value.Replace(",", ".")
            Case eDataType.eAuswahlText
              If chkWildcard.Checked Or Relation = "*" Then
                Return "'%" & txtSuchwert.Value.Replace("'", "''") & "%'"
              End If
              Return "'" & txtSuchwert.Value.Replace("'", "''") & "'"
            Case eDataType.eAuswahlGUID
              Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(txtSuchwert.Value, _App.Database.OLEDBConnection, ",", True)
            Case eDataType.eDate
              ' An unparsable date leaves the Select without a return and reaches the final empty
              ' string, which CheckEmptyValue then reports as an invalid date.
              If IsDate(cboSuchwert.Value) Then
                Return cboSuchwert.Value
              End If
            Case eDataType.eBetweenDate
              Return cboSuchwert.Value
            Case eDataType.eBetweenInteger
              Return cboSuchwert.Value
            Case eDataType.eGUID
              ' Typed GUIDs may include quotes and braces, which are stripped before formatting;
              ' IsValueValid strips the same characters before IsGUID, so both see identical text.
              Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(cboSuchwert.Value.Replace("'", "").Replace("{", "").Replace("}", "").Trim, _App.Database.OLEDBConnection, ",", True)
            Case Else
              If chkWildcard.Checked Or Relation = "*" Then
                Return "'%" & cboSuchwert.Value.Replace("'", "''") & "%'"
              End If
              Return "'" & cboSuchwert.Value.Replace("'", "''") & "'"
          End Select
          ' Reached only by eDate with an unparsable value; every other case in the Select returns
          ' inside it.
          Return ""
        End If
      End Get
    End Property

    ''' <summary>
    ''' Human-readable form of the value, stored in QueryBuilderItem.SearchValues. Booleans use the
    ''' list's display text, selection types the text shown in txtSuchwert, dates are re-rendered as
    ''' dd.MM.yyyy, and plain text shows a wildcard search as *value*. Integer and double values
    ''' that IsNumber rejects fall through to an empty string.
    ''' </summary>
    Public ReadOnly Property Suchwert_Text As String
      Get
        If Not Suchfeld_Valid Then
          Return ""
        Else
          Select Case SelectedFilterField.DataType
            Case eDataType.eBoolean
              Return cboSuchwert.DisplayText
            Case eDataType.eInteger
              If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboSuchwert.Value) Then
                Return cboSuchwert.Value
              End If
            Case eDataType.eDouble
              If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboSuchwert.Value) Then
                Return cboSuchwert.Value
              End If
            Case eDataType.eAuswahlID
              Return txtSuchwert.Text
            Case eDataType.eAuswahlText
              Return txtSuchwert.Text
            Case eDataType.eAuswahlGUID
              Return txtSuchwert.Text
            Case eDataType.eDate
              If IsDate(cboSuchwert.Value) Then
                Return CDate(cboSuchwert.Value).ToString("dd.MM.yyyy")
              End If
            Case eDataType.eBetweenDate
              Return cboSuchwert.Value
            Case eDataType.eBetweenInteger
              Return cboSuchwert.Value
            Case Else
              If chkWildcard.Checked Or Relation = "*" Then
                Return "*" & cboSuchwert.Value & "*"
              End If
              Return cboSuchwert.Value
          End Select
          Return ""
        End If
      End Get
    End Property

    ''' <summary>
    ''' Raw control value kept as FilterTextBoxValue so FillValues can put it back into cboSuchwert
    ''' or txtSuchwert; unlike Suchwert it adds no quotes, wildcards or comma conversion, except
    ''' that AuswahlGUID values pass through FormatGUID and dates are reformatted as dd.MM.yyyy.
    ''' </summary>
    Public ReadOnly Property Suchwert_Int As String
      Get
        If Not Suchfeld_Valid Then
          Return ""
        Else
          Select Case SelectedFilterField.DataType
            Case eDataType.eBoolean
              Return cboSuchwert.Value
            Case eDataType.eInteger
              Return cboSuchwert.Value
            Case eDataType.eDouble
              Return cboSuchwert.Value
            Case eDataType.eAuswahlID
              Return txtSuchwert.Value
            Case eDataType.eAuswahlText
              Return txtSuchwert.Value
            Case eDataType.eAuswahlGUID
              Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(txtSuchwert.Value, _App.Database.OLEDBConnection, ",", True)
            Case eDataType.eDate
              If IsDate(cboSuchwert.Value) Then
                Return CDate(cboSuchwert.Value).ToString("dd.MM.yyyy")
              End If
            Case eDataType.eBetweenDate
              Return cboSuchwert.Value
            Case eDataType.eBetweenInteger
              Return cboSuchwert.Value
            Case Else
              Return cboSuchwert.Value
          End Select
          Return ""
        End If
      End Get
    End Property

    ''' <summary>
    ''' Operator code of the chosen relation entry, one of '=', '&lt;&gt;', '&lt;', '&lt;=', '&gt;',
    ''' '&gt;=' or '*' as added by FillValues; GetQuery either inserts it directly or maps
    ''' '&lt;&gt;' to a NOT prefix.
    ''' </summary>
    Public ReadOnly Property Relation As String
      Get
        Return cboRelation.Value.Trim
      End Get
    End Property

#End Region

#Region " --- Funktionen --- "

    ''' <summary>
    ''' Entry point after construction. FilterType is set first so FilterFields holds the right
    ''' fields, the edited item is stored before RefreshDesign so the field combo can be locked,
    ''' FillFields selects the matching field while _IsLoading suppresses change events, and
    ''' FillValues runs last for that selection.
    ''' </summary>
    Public Sub InitForm(FilterType As BaseClasses.clsFilterFields.eFilterType,
                        Optional NewQueryBuilderItem As BaseClasses.clsQueryBuilderItem = Nothing,
                        Optional FilterFieldCaption As String = "")
      Dim LControls As New NORNERIO.Standard.Components.clsControls

      ' Without an application there is no field list or connection, so the form stays
      ' unconfigured.
      If _App Is Nothing Then Exit Sub

      Me.FilterType = FilterType
      _QueryBuilderItem = NewQueryBuilderItem
      RefreshDesign()

      ' When editing, the item's stored caption selects its field; otherwise FilterFieldCaption
      ' may preselect one, and an empty caption leaves the placeholder selected unless the type
      ' has exactly one field.
      If Not _QueryBuilderItem Is Nothing Then
        FillFields(_QueryBuilderItem.FieldName)
      Else
        FillFields(FilterFieldCaption)
      End If

      ' Called explicitly because the selection made inside FillFields raised SelectedValueChanged
      ' while _IsLoading was still True, so FillValues ignored that event.
      FillValues()

    End Sub

    ''' <summary>
    ''' Applies state-dependent layout: locks the field combo while an existing item is edited and
    ''' sets the header text for the current FilterType.
    ''' </summary>
    Private Sub RefreshDesign()
      ' FillFields re-enables the combo, so FillValues calls this method again once a valid field
      ' is selected, which restores the lock while an item is being edited.
      cboSuchfeld.Enabled = _QueryBuilderItem Is Nothing
      With txtSuchwert
        .IsShowAllIfOnlyOneLeft = True
      End With

      Select Case FilterType
        Case BaseClasses.clsFilterFields.eFilterType.Orte_Details : KryptonHeader.Values.Heading = "Nach Ortsdetails filtern"
        Case BaseClasses.clsFilterFields.eFilterType.Orte_Standard : KryptonHeader.Values.Heading = "Nach Ortsdaten filtern"
        Case BaseClasses.clsFilterFields.eFilterType.Orte_Ortstypen : KryptonHeader.Values.Heading = "Nach Ortstypen filtern"
        Case BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Standard : KryptonHeader.Values.Heading = "Nach Beobachtungsdaten filtern"
        Case BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Details : KryptonHeader.Values.Heading = "Nach Zusatzfeldern filtern"
        Case BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Monitoring_Daten : KryptonHeader.Values.Heading = "Nach Monitoringdaten filtern"
        Case BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Anzahlen : KryptonHeader.Values.Heading = "Nach weiteren Anzahlfeldern filtern"
        Case BaseClasses.clsFilterFields.eFilterType.Arten_Standard : KryptonHeader.Values.Heading = "Nach Artdaten filtern"
        Case BaseClasses.clsFilterFields.eFilterType.Arten_Steckbrief : KryptonHeader.Values.Heading = "Nach Artensteckbriefdaten filtern"
        Case BaseClasses.clsFilterFields.eFilterType.Arten_Steckbrief_Memos : KryptonHeader.Values.Heading = "Nach Artensteckbriefdaten (Memo) filtern"
        ' The Aufnahme types set no heading, so the header keeps whatever text it already had.
        Case BaseClasses.clsFilterFields.eFilterType.Aufnahme_Standard
        Case BaseClasses.clsFilterFields.eFilterType.Aufnahme_Details
        Case BaseClasses.clsFilterFields.eFilterType.Aufnahme_Schutzgebiet
        Case BaseClasses.clsFilterFields.eFilterType.Aufnahme_Art
        Case BaseClasses.clsFilterFields.eFilterType.Aufnahme_ArtDetails
      End Select

    End Sub

    ''' <summary>
    ''' Alle verfügbaren Felder in Abhängigkeit vom Filtertyp in die ComboBox einfügen
    ''' </summary>
    Private Sub FillFields(Optional SelectedFilterFieldCaption As String = "")
      ' One KryptonListItem is built per field with the field object in Tag; the placeholder is
      ' added first only when there is more than one field, and a single field is selected
      ' automatically. Caption matching ignores case and surrounding blanks, and if several
      ' captions match, the last one wins.
      Dim NewItem As KryptonListItem = Nothing
      Dim SelectedItem As KryptonListItem = Nothing

      ' Returns before touching _IsLoading, so while the flag is still True, FillValues keeps
      ' exiting as well.
      If _App.Database.OLEDBConnection Is Nothing Then
        Exit Sub
      End If
      ' Raised before Items.Clear and the SelectedItem assignment, so the SelectedValueChanged
      ' events these cause reach FillValues while it still exits early.
      _IsLoading = True

      With cboSuchfeld
        .Items.Clear()

        If FilterFields.FilterFields.Count > 1 Then
          NewItem = New KryptonListItem("- keine Auswahl -")
          NewItem.Tag = Nothing
          .Items.Add(NewItem)
          SelectedItem = NewItem
        End If

        For i As Integer = 0 To FilterFields.FilterFields.Count - 1
          NewItem = New KryptonListItem(FilterFields.FilterFields(i).Caption)
          NewItem.Tag = FilterFields.FilterFields(i)
          .Items.Add(NewItem)
          ' Example: with fields A and B and the caption ' b ', the placeholder is added and
          ' preselected, then B replaces it. With only field A, A is selected whatever caption was
          ' passed.
          If FilterFields.FilterFields(i).Caption.Trim.ToLower = SelectedFilterFieldCaption.Trim.ToLower Or FilterFields.FilterFields.Count = 1 Then
            SelectedItem = NewItem
          End If
        Next

        ' SelectedItem is Nothing only when the field list is empty, because otherwise the
        ' placeholder or the single field has already been chosen.
        .SelectedItem = SelectedItem
        .Sorted = True
        .Enabled = True
        .DisplayMember = "Text"
        .ValueMember = "Tag"
      End With
      ' Cleared only after the combo is fully configured; from here on each selection change
      ' rebuilds the value controls.
      _IsLoading = False

    End Sub

    ''' <summary>
    ''' Rebuilds the relation list and the value input for the selected field. It resets all value
    ''' controls, then either disables everything for an invalid field or configures cboSuchwert or
    ''' txtSuchwert by DataType, and finally restores the edited item's stored relation, value and
    ''' checkboxes so the reset does not wipe them.
    ''' </summary>
    Private Sub FillValues()
      Dim SpalteDisplay As String = ""
      Dim SpaltenAnzeigen As List(Of String)
      ' Default refresh interval for the txtSuchwert list; the species search raises it to 1000.
      Dim TicksInterval As Integer = 400

      If _App.Database.OLEDBConnection Is Nothing Then
        Exit Sub
      End If

      ' Skips all work while FillFields is still filling the combo; InitForm triggers the real run
      ' afterwards.
      If _IsLoading Then
        Exit Sub
      End If

      ' Everything is cleared before validity is checked, so switching to the placeholder leaves
      ' no stale value or relation behind.
      cboRelation.Clear()

      txtSuchwert.ClosePopup(False)
      txtSuchwert.ClearDataTable()
      txtSuchwert.Value = ""

      cboSuchwert.Clear()
      cboSuchwert.Value = ""

      ' With no usable field every input is disabled and every checkbox is unchecked.
      If Not Suchfeld_Valid Then
        cboRelation.Enabled = False
        txtSuchwert.Enabled = False
        cboSuchwert.Enabled = False
        chkWildcard.Enabled = False
        chkWildcard.Checked = False
        chkSearchChildArten.Enabled = False
        chkSearchChildArten.Checked = False
        chkUseRefTableValue.Enabled = False
        chkUseRefTableValue.Checked = False
      Else

        ' Defaults for every valid field: typed input in cboSuchwert, wildcard and child-species
        ' search off; the branches below switch to txtSuchwert or enable options where the data
        ' type supports them.
        cboSuchwert.Visible = True
        txtSuchwert.Visible = False

        chkWildcard.Checked = False
        chkWildcard.Enabled = False
        chkSearchChildArten.Checked = False
        chkSearchChildArten.Enabled = False

        ' Re-applies the field combo lock, which FillFields lifted by enabling the combo.
        RefreshDesign()
        If SelectedFilterField Is Nothing Then Exit Sub

        ' The wait cursor stays on while list data is loaded into txtSuchwert and is reset at the
        ' end of the valid-field branch.
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        ' Species fields use the txtSuchwert drop-down with the single column Art_User_Display and
        ' offer only '=' and '<>'. Child-species and ref-table options are enabled here without
        ' checking RefFieldName, because that check further down runs only in the non-species
        ' branch.
        If SelectedFilterField.IsSearchArt Then
          SpaltenAnzeigen = SelectedFilterField.VisibleColumns
          SpalteDisplay = "Art_User_Display"

          SpaltenAnzeigen = New List(Of String)
          SpaltenAnzeigen.Add(SpalteDisplay)

          TicksInterval = 1000

          With txtSuchwert
            .Type = FilterTextBox.eType.DropDownList
            .IsOpenPopupIfNone = True
            .IsShowAllIfNone = True
            .IsClosePopupIfNone = True
            .ListTimerInterval = TicksInterval
            .ClearDataTable()
            ' Binds the field's DataTable showing Art_User_Display and using the field's
            ' ValueMember as the value, so the stored value is that column rather than the
            ' displayed text.
            .AddDataTable(SelectedFilterField.DataTable, SpalteDisplay, SelectedFilterField.ValueMember, SpaltenAnzeigen)
            .Refresh()
            .Enabled = True
          End With

          With cboRelation
            .AddItem("=", "gleich")
            .AddItem("<>", "ungleich")
            .Value = "="
            .Enabled = True
          End With

          cboSuchwert.Visible = False
          txtSuchwert.Visible = True

          ' Stored values are written after the list and relation entries exist, so they can be
          ' selected; the wildcard box stays unchecked for species.
          If Not _QueryBuilderItem Is Nothing Then
            txtSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
            chkUseRefTableValue.Checked = _QueryBuilderItem.UseRefTableValue
            chkWildcard.Checked = False
            cboRelation.Value = _QueryBuilderItem.Relation
            chkSearchChildArten.Checked = _QueryBuilderItem.SearchChildArten
          End If
          chkSearchChildArten.Enabled = True
          chkUseRefTableValue.Enabled = True

        Else
          ' Non-species fields: each branch sets the input type, allowed characters and relation
          ' list, then restores stored values from the edited item if there is one.
          Select Case SelectedFilterField.DataType
            Case eDataType.eBoolean
              With cboSuchwert
                ' Booleans use a fixed Nein/Ja list with values 0 and 1; the detail-table branches
                ' of GetQuery compare Suchwert with '1' and treat anything else as the no case.
                .Type = Eingabe.eType.DropDownList
                .AllowedChars = ""
                .Clear()
                .AddItem(0, "Nein")
                .AddItem(1, "Ja")
                .SetFirstValue()
                .Enabled = True
              End With
              With cboRelation
                ' Relation is fixed to '=' and disabled, because the detail-table boolean branches
                ' of GetQuery choose the stored value from Suchwert alone.
                .AddItem("=", "gleich")
                .Value = "="
                .Enabled = False
              End With
              If Not _QueryBuilderItem Is Nothing Then
                cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                cboRelation.Value = _QueryBuilderItem.Relation
              End If

            Case eDataType.eDate
              With cboSuchwert
                ' Dates accept all six comparison operators; the Standard branches of GetQuery
                ' apply them through sRelation.
                .Type = Eingabe.eType.Datum
                .Value = ""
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
              If Not _QueryBuilderItem Is Nothing Then
                cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                cboRelation.Value = _QueryBuilderItem.Relation
              End If

            Case eDataType.eInteger
              With cboSuchwert
                .Type = Eingabe.eType.Textbox
                .AllowedChars = "0123456789"
                .Value = ""
                .Enabled = True
              End With
              With cboRelation
                .AddItem("=", "gleich")
                .AddItem("<>", "ungleich")
                ' Ordering operators are added only for filter types whose GetQuery branches
                ' insert the relation into the SQL; the detail-table branches turn every relation
                ' other than '=' into NOT LIKE, so only '=' and '<>' are offered for them.
                Select Case FilterType
                  Case BaseClasses.clsFilterFields.eFilterType.Orte_Standard,
                       BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Standard,
                       BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Monitoring_Daten,
                       BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Anzahlen,
                       BaseClasses.clsFilterFields.eFilterType.Arten_Standard,
                       BaseClasses.clsFilterFields.eFilterType.Aufnahme_Art
                    .AddItem("<", "kleiner als")
                    .AddItem("<=", "kleiner/gleich")
                    .AddItem(">", "größer als")
                    .AddItem(">=", "größer/gleich")
                End Select
                .Value = "="
                .Enabled = True
              End With
              If Not _QueryBuilderItem Is Nothing Then
                cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                cboRelation.Value = _QueryBuilderItem.Relation
              End If

            Case eDataType.eDouble
              With cboSuchwert
                .Type = Eingabe.eType.Textbox
                ' Comma and dot are both accepted; Suchwert turns a comma into a dot, so 2,5
                ' reaches the SQL as 2.5.
                .AllowedChars = "0123456789,."
                .Value = ""
                .Enabled = True
              End With
              With cboRelation
                .AddItem("=", "gleich")
                .AddItem("<>", "ungleich")
                Select Case FilterType
                  Case BaseClasses.clsFilterFields.eFilterType.Orte_Standard,
                       BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Standard,
                       BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Monitoring_Daten,
                       BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Anzahlen,
                       BaseClasses.clsFilterFields.eFilterType.Arten_Standard,
                       BaseClasses.clsFilterFields.eFilterType.Aufnahme_Art
                    .AddItem("<", "kleiner als")
                    .AddItem("<=", "kleiner/gleich")
                    .AddItem(">", "größer als")
                    .AddItem(">=", "größer/gleich")
                End Select
                .Value = "="
                .Enabled = True
              End With
              If Not _QueryBuilderItem Is Nothing Then
                cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                cboRelation.Value = _QueryBuilderItem.Relation
              End If

            ' Selection fields bind txtSuchwert as a drop-down list over the field's DataTable,
            ' using the field's own DisplayMember and VisibleColumns and the default interval of
            ' 400.
            Case eDataType.eAuswahlID, eDataType.eAuswahlGUID

              SpaltenAnzeigen = SelectedFilterField.VisibleColumns
              SpalteDisplay = SelectedFilterField.DisplayMember

              With txtSuchwert
                .Type = FilterTextBox.eType.DropDownList
                .IsOpenPopupIfNone = True
                .IsShowAllIfNone = True
                .IsClosePopupIfNone = True
                .ListTimerInterval = TicksInterval
                .ClearDataTable()
                .AddDataTable(SelectedFilterField.DataTable, SpalteDisplay, SelectedFilterField.ValueMember, SpaltenAnzeigen)
                .Refresh()
                .Enabled = True
              End With

              With cboRelation
                .AddItem("=", "gleich")
                .AddItem("<>", "ungleich")
                .Value = "="
                .Enabled = True
              End With

              cboSuchwert.Visible = False
              txtSuchwert.Visible = True

              If Not _QueryBuilderItem Is Nothing Then
                txtSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                chkUseRefTableValue.Checked = _QueryBuilderItem.UseRefTableValue
                chkWildcard.Checked = _QueryBuilderItem.UseWildcards
                cboRelation.Value = _QueryBuilderItem.Relation
                chkSearchChildArten.Checked = _QueryBuilderItem.SearchChildArten
              End If

              ' The child-species option applies only to the ID_SpezielleGruppe field, compared
              ' case-insensitively; GetQuery's Arten_Standard branch reads it for that field.
              Select Case SelectedFilterField.FieldName.Trim.ToLower
                Case "ID_SpezielleGruppe".Trim.ToLower
                  chkSearchChildArten.Enabled = True
                Case Else
                  chkSearchChildArten.Enabled = False
              End Select


            ' Text selection fields use txtSuchwert in Entry mode with the field's table attached,
            ' but the list neither opens nor closes on its own; relation '*' and the wildcard box
            ' both make Suchwert wrap the text in %.
            Case eDataType.eAuswahlText

              SpaltenAnzeigen = SelectedFilterField.VisibleColumns
              SpalteDisplay = SelectedFilterField.DisplayMember

              With txtSuchwert
                .Type = FilterTextBox.eType.Entry
                .IsOpenPopupIfNone = False
                .IsShowAllIfNone = False
                .IsClosePopupIfNone = False
                .ListTimerInterval = TicksInterval
                .ClearDataTable()
                .AddDataTable(SelectedFilterField.DataTable, SpalteDisplay, SelectedFilterField.ValueMember, SpaltenAnzeigen)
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
              chkWildcard.Enabled = True

              cboSuchwert.Visible = False
              txtSuchwert.Visible = True

              ' Both Value and Text are restored, because Suchwert reads Value while Suchwert_Text
              ' and the ref-table comparison in GetQuery read Text.
              If Not _QueryBuilderItem Is Nothing Then
                txtSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                txtSuchwert.Text = _QueryBuilderItem.FilterTextBoxValue
                chkUseRefTableValue.Checked = _QueryBuilderItem.UseRefTableValue
                chkWildcard.Checked = _QueryBuilderItem.UseWildcards
                cboRelation.Value = _QueryBuilderItem.Relation
                chkSearchChildArten.Checked = _QueryBuilderItem.SearchChildArten
              End If

            ' Memo fields accept up to 2000 characters and use the same '=', '*' and '<>'
            ' relations as plain text.
            Case eDataType.eMemo
              With cboSuchwert
                .Type = Eingabe.eType.Textbox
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
              chkWildcard.Enabled = True
              If Not _QueryBuilderItem Is Nothing Then
                cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                chkWildcard.Checked = _QueryBuilderItem.UseWildcards
                chkUseRefTableValue.Checked = _QueryBuilderItem.UseRefTableValue
                cboRelation.Value = _QueryBuilderItem.Relation
              End If

            ' Date ranges are typed as one string with a dash between start and end; the relation
            ' is fixed to '=' because BetweenValue1 and BetweenValue2 split the text into the two
            ' bounds.
            Case eDataType.eBetweenDate
              With cboSuchwert
                .Type = Eingabe.eType.Textbox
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
              chkWildcard.Enabled = False
              If Not _QueryBuilderItem Is Nothing Then
                cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                cboRelation.Value = _QueryBuilderItem.Relation
              End If

            ' Integer ranges work the same way, for example 10-20 gives the bounds 10 and 20; the
            ' minus sign is the separator, so a bound cannot carry its own sign.
            Case eDataType.eBetweenInteger
              With cboSuchwert
                .Type = Eingabe.eType.Textbox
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
              chkWildcard.Enabled = False
              If Not _QueryBuilderItem Is Nothing Then
                cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                cboRelation.Value = _QueryBuilderItem.Relation
              End If

            Case eDataType.eGUID
              With cboSuchwert
                .Type = Eingabe.eType.Textbox
                .MaxLength = 40
                .Value = ""
                ' GUIDs accept hex digits, dashes, braces and quotes up to 40 characters; quotes
                ' and braces are removed again in Suchwert and IsValueValid.
                .AllowedChars = "0123456789ABCDEFabcdef-{}'"
                .Enabled = True
              End With
              With cboRelation
                .AddItem("=", "gleich")
                .AddItem("<>", "ungleich")
                .Value = "="
                .Enabled = True
              End With
              chkWildcard.Enabled = False
              chkWildcard.Checked = False
              If Not _QueryBuilderItem Is Nothing Then
                cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                cboRelation.Value = _QueryBuilderItem.Relation
                chkUseRefTableValue.Checked = _QueryBuilderItem.UseRefTableValue
              End If

            ' Fields without a value are pure conditions: the input is disabled and the only
            ' relation, shown as 'Ja', makes GetQuery emit the field expression on its own.
            Case eDataType.eNoValue
              With cboSuchwert
                .Type = Eingabe.eType.Textbox
                .Value = ""
                .Enabled = False
              End With
              With cboRelation
                .AddItem("=", "Ja")
                .Value = "="
                .Enabled = False
              End With
              chkWildcard.Enabled = False

            ' Remaining types, plain text included, get a free text box of up to 255 characters
            ' with '=', '*' and '<>' and the wildcard option.
            Case Else
              With cboSuchwert
                .Type = Eingabe.eType.Textbox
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
              chkWildcard.Enabled = True
              If Not _QueryBuilderItem Is Nothing Then
                cboSuchwert.Value = _QueryBuilderItem.FilterTextBoxValue
                cboRelation.Value = _QueryBuilderItem.Relation
                chkWildcard.Checked = _QueryBuilderItem.UseWildcards
                chkUseRefTableValue.Checked = _QueryBuilderItem.UseRefTableValue
              End If

          End Select
          ' The ref-table option is offered only when the field names a reference column, and it
          ' is unchecked otherwise so a restored choice cannot linger.
          chkUseRefTableValue.Enabled = (SelectedFilterField.RefFieldName.Trim() <> "")
          If Not chkUseRefTableValue.Enabled Then chkUseRefTableValue.Checked = False
        End If
        UseWaitCursor = False
        Cursor = Cursors.Default
      End If
    End Sub

    ''' <summary>
    ''' Checks that a value was given before OK closes the dialog. Numbers, dates, ranges and GUIDs
    ''' are mandatory and show a warning; for selection and text fields the user may confirm an
    ''' empty search with Yes. Returns False to keep the dialog open; types not listed, such as
    ''' booleans and memos, pass.
    ''' </summary>
    Private Function CheckEmptyValue() As Boolean
      If SelectedFilterField Is Nothing Then
        Return False
      Else
        Select Case SelectedFilterField.DataType
          Case eDataType.eInteger, eDataType.eDouble
            If Suchwert.Trim = "" Then
              MessageBox.Show("Bitte geben Sie einen Suchwert an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              Return False
            End If
          Case eDataType.eDate
            ' A blank date and an unparsable date get different messages: the first checks the raw
            ' control text, the second relies on Suchwert being empty for an invalid date.
            If cboSuchwert.Value.Trim = "" Then
              MessageBox.Show("Bitte geben Sie ein Datum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              Return False
            End If
            If Suchwert.Trim = "" Then
              MessageBox.Show("Bitte geben Sie ein gültiges Datum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              Return False
            End If
          Case eDataType.eAuswahlText, eDataType.eAuswahlID, eDataType.eAuswahlGUID
            ' The literal text NULL, in any letter case, counts as no selection.
            If txtSuchwert.Value.Trim = "" Or txtSuchwert.Value.Trim.ToUpper = "NULL" Then
              If Not MessageBox.Show("Sie haben keinen Suchwert ausgewählt." & vbCrLf & vbCrLf & "Möchten Sie die Suche trotzdem ausführen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Return False
              End If
            End If
          Case eDataType.eText
            If Suchwert.Trim = "" Then
              If Not MessageBox.Show("Sie haben keinen Suchwert angegeben." & vbCrLf & vbCrLf & "Möchten Sie die Suche trotzdem ausführen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Return False
              End If
            End If
          Case eDataType.eBetweenDate
            ' Both bounds must parse as dates, which also fails when the text does not split into
            ' exactly two parts.
            If Not IsDate(BetweenValue1()) Or Not IsDate(BetweenValue2()) Then
              MessageBox.Show("Bitte geben Sie ein Start- und ein Enddatum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              Return False
            End If
          Case eDataType.eBetweenInteger
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BetweenValue1()) Or Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BetweenValue2()) Then
              MessageBox.Show("Bitte geben Sie einen Start- und einen Endwert an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              Return False
            End If
          Case eDataType.eGUID
            If Suchwert.Trim = "" Then
              MessageBox.Show("Sie haben keine gültige GUID angegeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              Return False
            End If
        End Select
        Return True
      End If
    End Function

    ''' <summary>
    ''' Second validation step, run by OK and at the start of GetQuery. Only the numeric types show
    ''' a message; date, range, selection ID and GUID failures return False silently, which keeps
    ''' the dialog open and makes GetQuery return an empty string.
    ''' </summary>
    Private Function IsValueValid() As Boolean
      If SelectedFilterField Is Nothing Then
        Return False
      Else
        Select Case SelectedFilterField.DataType
          Case eDataType.eInteger
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Suchwert) Then
              MessageBox.Show("Bitte geben Sie einen numerischen Suchwert an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              Return False
            End If
          Case eDataType.eDouble
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Suchwert) Then
              MessageBox.Show("Bitte geben Sie einen numerischen Suchwert an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              Return False
            End If
          Case eDataType.eAuswahlID
            ' An empty selection ID passes here because CheckEmptyValue has already let the user
            ' confirm it.
            If Suchwert.Trim = "" Then Return True
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Suchwert) Then Return False
          Case eDataType.eDate
            If Not IsDate(cboSuchwert.Value) Then Return False
          Case eDataType.eBetweenDate
            If Not IsDate(BetweenValue1()) Then Return False
            If Not IsDate(BetweenValue2()) Then Return False
          Case eDataType.eBetweenInteger
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BetweenValue1()) Then Return False
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BetweenValue2()) Then Return False
          Case eDataType.eGUID
            ' GUID validity is decided entirely by IsGUID on the stripped text, so this case
            ' returns directly instead of reaching the final True.
            Return NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(cboSuchwert.Value.Replace("'", "").Replace("{", "").Replace("}", "").Trim)
          Case eDataType.eBoolean
          Case eDataType.eMemo
          Case eDataType.eAuswahlText
        End Select
        Return True
      End If
    End Function

    ''' <summary>
    ''' Start bound of a range value. After lowercasing, bis is replaced by a dash and the text is
    ''' split on dashes. Example: 10 bis 20 becomes 10 - 20, parts '10 ' and ' 20', result 10. Any
    ''' part count other than two, such as -5-10 with three parts, gives an empty string.
    ''' </summary>
    Private Function BetweenValue1() As String
      Dim Werte() As String
      Dim Wert As String = Suchwert
      Wert = Wert.ToLower.Replace("bis", "-")
      Werte = Wert.Split("-"c)
      If Not Werte.Length = 2 Then
        Return ""
      Else
        Return Werte(0).Trim
      End If
    End Function

    ''' <summary>
    ''' End bound, computed exactly like BetweenValue1 but returning the second part; both must
    ''' split the same way so a range yields matching bounds.
    ''' </summary>
    Private Function BetweenValue2() As String
      Dim Werte() As String
      Dim Wert As String = Suchwert
      Wert = Wert.ToLower.Replace("bis", "-")
      Werte = Wert.Split("-"c)
      If Not Werte.Length = 2 Then
        Return ""
      Else
        Return Werte(1).Trim
      End If
    End Function

    ''' <summary>
    ''' Builds the SQL condition for the current field, relation and value. Species fields take a
    ''' separate path using names, categories and SystemCode prefixes; all other fields are handled
    ''' per FilterType, each branch taking its target column from FilterEntity and its syntax from
    ''' the DBMS. Results are wrapped in parentheses so the caller can combine them; an empty string
    ''' means an invalid value or an unsupported combination.
    ''' </summary>
    Private Function GetQuery() As String
      Dim SB As New System.Text.StringBuilder
      Dim Datum As Date
      Dim sNot As String
      Dim sRelation As String
      Dim RefValue As String = ""
      Dim Bedingung As String = ""

      If Not IsValueValid() Then
        Return ""
      ElseIf SelectedFilterField.IsSearchArt Then
        ' For species fields '<>' becomes a NOT prefix; every other relation gives a plain
        ' condition.
        sNot = Relation
        If sNot = "<>" Then
          sNot = "NOT "
        Else
          sNot = ""
        End If
        ' The ref-table checkbox state is saved as 1 or 0 under a key built from the numeric
        ' FilterType and the field name, for example UseRefTableValue_3_ID_Art for a type whose
        ' value is 3.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseRefTableValue_" & CInt(SelectedFilterField.FilterType) & "_" & SelectedFilterField.FieldName, IIf(chkUseRefTableValue.Checked, "1", "0"))
        ' Fields whose names contain ID_Art_Negativnachweis or ID_Art_NichtKartiert, matched
        ' case-insensitively, are tested through an IN subquery on tblArten.
        If SelectedFilterField.FieldName.Trim.ToLower.Contains("ID_Art_Negativnachweis".Trim.ToLower) Or SelectedFilterField.FieldName.Trim.ToLower.Contains("ID_Art_NichtKartiert".Trim.ToLower) Then
          Dim ArtField As String
          ' With child species the condition is evaluated inside a tblArten subquery, so the
          ' column must be tblArten.ID_Art; otherwise it applies to the field itself.
          If chkSearchChildArten.Checked Then
            ArtField = "tblArten.ID_Art"
          Else
            ArtField = SelectedFilterField.FieldName
          End If
          ' With the ref-table option the species is matched by the name chosen through
          ' ArtDisplayModus plus the same ID_Kategorie, both looked up in ArtData at
          ' CInt(Suchwert), with quotes in the name doubled. Oracle and PostgreSQL compare in
          ' upper case and concatenate with ||, other systems use + and a plain LIKE.
          If chkUseRefTableValue.Checked Then
            Select Case _App.Database.DBMS
              Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                Select Case _App.Optionen.Options.ArtDisplayModus
                  Case eArtDisplayModus.Art_Deutsch
                    Bedingung = ArtField & " IN (SELECT tblArten.ID_Art FROM tblArten WHERE UPPER(tblArten.Art_Deutsch) LIKE UPPER('" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Deutsch, "'", "''") & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                  Case eArtDisplayModus.Art_Wissenschaftlich
                    Bedingung = ArtField & " IN (SELECT tblArten.ID_Art FROM tblArten WHERE UPPER(tblArten.Art_Wissenschaftlich) LIKE UPPER('" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich, "'", "''") & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                  Case eArtDisplayModus.Art_Wissenschaftlich_Autor
                    Bedingung = ArtField & " IN (SELECT tblArten.ID_Art FROM tblArten WHERE UPPER(tblArten.Art_Wissenschaftlich || ' ' || tblArten.Autor) LIKE UPPER('" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor, "'", "''") & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                  Case eArtDisplayModus.Art_Subgenus
                    Bedingung = ArtField & " IN (SELECT tblArten.ID_Art FROM tblArten WHERE UPPER(tblArten.Art_Subgenus) LIKE UPPER('" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich, "'", "''") & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                  Case eArtDisplayModus.Art_Subgenus_Autor
                    Bedingung = ArtField & " IN (SELECT tblArten.ID_Art FROM tblArten WHERE UPPER(tblArten.Art_Subgenus || ' ' || tblArten.Autor) LIKE UPPER('" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor, "'", "''") & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                End Select
              Case Else
                Select Case _App.Optionen.Options.ArtDisplayModus
                  Case eArtDisplayModus.Art_Deutsch
                    Bedingung = ArtField & " IN (SELECT tblArten.ID_Art FROM tblArten WHERE tblArten.Art_Deutsch LIKE '" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Deutsch, "'", "''") & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                  Case eArtDisplayModus.Art_Wissenschaftlich
                    Bedingung = ArtField & " IN (SELECT tblArten.ID_Art FROM tblArten WHERE tblArten.Art_Wissenschaftlich LIKE '" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich, "'", "''") & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                  Case eArtDisplayModus.Art_Wissenschaftlich_Autor
                    Bedingung = ArtField & " IN (SELECT tblArten.ID_Art FROM tblArten WHERE tblArten.Art_Wissenschaftlich + ' ' + tblArten.Autor LIKE '" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor, "'", "''") & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                  Case eArtDisplayModus.Art_Subgenus
                    Bedingung = ArtField & " IN (SELECT tblArten.ID_Art FROM tblArten WHERE tblArten.Art_Subgenus LIKE '" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich, "'", "''") & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                  Case eArtDisplayModus.Art_Subgenus_Autor
                    Bedingung = ArtField & " IN (SELECT tblArten.ID_Art FROM tblArten WHERE tblArten.Art_Subgenus + ' ' + tblArten.Autor LIKE '" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor, "'", "''") & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                End Select
            End Select
          Else
            ' Without the ref-table option the column is compared with the selected ID directly.
            If chkSearchChildArten.Checked Then
              Bedingung = ArtField & "=" & Suchwert
            Else
              Bedingung = ArtField & "=" & Suchwert
            End If
          End If
          ' Child-species search keeps species whose SystemCode starts with the SystemCode of the
          ' species matched by Bedingung. Example: if that species has SystemCode AB, the pattern
          ' is AB%, matching AB itself and ABC. sNot negates the whole IN test.
          If chkSearchChildArten.Checked Then
            Select Case _App.Database.DBMS
              Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                SB.Append("(")
                SB.Append(sNot & SelectedFilterField.FieldName & " IN (")
                SB.Append("SELECT tblArten.ID_Art FROM tblArten WHERE ")
                SB.Append("tblArten.SystemCode LIKE (")
                SB.Append("SELECT tblArten.SystemCode || '%' ")
                SB.Append("FROM tblArten WHERE ")
                SB.Append(Bedingung & ")")
                SB.Append("))")
              Case Else
                SB.Append("(")
                SB.Append(sNot & SelectedFilterField.FieldName & " IN (")
                SB.Append("SELECT tblArten.ID_Art FROM tblArten WHERE ")
                SB.Append("tblArten.SystemCode LIKE (")
                SB.Append("SELECT tblArten.SystemCode + '%' ")
                SB.Append("FROM tblArten WHERE ")
                SB.Append(Bedingung & ")")
                SB.Append("))")
            End Select
          Else
            SB.Append("(" & sNot & Bedingung & ")")
          End If
          Return SB.ToString
        Else
          ' Other species fields build the same name or ID condition, but use it directly on
          ' tblArten columns instead of inside an IN subquery on the field.
          If chkUseRefTableValue.Checked Then
            Select Case _App.Database.DBMS
              Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                Select Case _App.Optionen.Options.ArtDisplayModus
                  Case eArtDisplayModus.Art_Deutsch
                    Bedingung = "UPPER(tblArten.Art_Deutsch) LIKE UPPER('" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Deutsch, "'", "''") & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie
                  Case eArtDisplayModus.Art_Wissenschaftlich
                    Bedingung = "UPPER(tblArten.Art_Wissenschaftlich) LIKE UPPER('" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich, "'", "''") & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie
                  Case eArtDisplayModus.Art_Wissenschaftlich_Autor
                    Bedingung = "UPPER(tblArten.Art_Wissenschaftlich || ' ' || tblArten.Autor) LIKE UPPER('" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor, "'", "''") & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie
                  Case eArtDisplayModus.Art_Subgenus
                    Bedingung = "UPPER(tblArten.Art_Subgenus) LIKE UPPER('" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich, "'", "''") & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie
                  Case eArtDisplayModus.Art_Subgenus_Autor
                    Bedingung = "UPPER(tblArten.Art_Subgenus || ' ' || tblArten.Autor) LIKE UPPER('" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor, "'", "''") & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie
                End Select
              Case Else
                Select Case _App.Optionen.Options.ArtDisplayModus
                  Case eArtDisplayModus.Art_Deutsch
                    Bedingung = "tblArten.Art_Deutsch LIKE '" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Deutsch, "'", "''") & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie
                  Case eArtDisplayModus.Art_Wissenschaftlich
                    Bedingung = "tblArten.Art_Wissenschaftlich LIKE '" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich, "'", "''") & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie
                  Case eArtDisplayModus.Art_Wissenschaftlich_Autor
                    Bedingung = "tblArten.Art_Wissenschaftlich + ' ' + tblArten.Autor LIKE '" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor, "'", "''") & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie
                  Case eArtDisplayModus.Art_Subgenus
                    Bedingung = "tblArten.Art_Subgenus LIKE '" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich, "'", "''") & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie
                  Case eArtDisplayModus.Art_Subgenus_Autor
                    Bedingung = "tblArten.Art_Subgenus + ' ' + tblArten.Autor LIKE '" & Replace(_App.NetObjects.ArtData.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor, "'", "''") & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData.ArtData(CInt(Suchwert)).ID_Kategorie
                End Select
            End Select
          Else
            Bedingung = SelectedFilterField.FieldName & "=" & Suchwert
          End If
          ' With child species the result is a SystemCode prefix test on tblArten; the inner
          ' subquery has to return a single SystemCode for LIKE to compare against.
          If chkSearchChildArten.Checked Then
            Select Case _App.Database.DBMS
              Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                SB.Append("(")
                SB.Append(sNot & "tblArten.SystemCode LIKE (")
                SB.Append("SELECT tblArten.SystemCode || '%' ")
                SB.Append("FROM tblArten WHERE ")
                SB.Append(Bedingung & ")")
                SB.Append(")")
              Case Else
                SB.Append("(")
                SB.Append(sNot & "tblArten.SystemCode LIKE (")
                SB.Append("SELECT tblArten.SystemCode + '%' ")
                SB.Append("FROM tblArten WHERE ")
                SB.Append(Bedingung & ")")
                SB.Append(")")
            End Select
          Else
            SB.Append("(" & sNot & Bedingung & ")")
          End If
          Return SB.ToString
        End If
      Else
        ' For non-species fields the ref-table state is saved only when a reference column exists,
        ' and RefValue is filled only when the option is checked: the displayed txtSuchwert text
        ' as a quoted literal with quotes doubled. Arten_Standard, Aufnahme_Art,
        ' Beobachtungen_Standard and Aufnahme_Standard then compare RefFieldName LIKE RefValue
        ' instead of the ID.
        If SelectedFilterField.RefFieldName.Trim <> "" Then
          _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseRefTableValue_" & CInt(SelectedFilterField.FilterType) & "_" & SelectedFilterField.FieldName, IIf(chkUseRefTableValue.Checked, "1", "0"))
          If chkUseRefTableValue.Checked Then
            If RefValue.Trim = "" Then
              RefValue = "'" & txtSuchwert.Text.Replace("'", "''") & "'"
            End If
          End If
        End If

        Select Case FilterType
          Case BaseClasses.clsFilterFields.eFilterType.Orte_Details
            ' Orte_Details filters places through tblGeometrieDetails rows for the field's
            ' ID_Zusatzinfo; the outer column is the place GUID of tblDaten for observations or of
            ' tblGeometrie for places.
            Select Case FilterEntity
              Case eFilterEntity.Beobachtungen
                SB.Append("(tblDaten.GUID_Ort IN ")
              Case eFilterEntity.OrteUndGebiete
                SB.Append("(tblGeometrie.GUID_Ort IN ")
            End Select
            Select Case SelectedFilterField.DataType
              Case eDataType.eBoolean
                ' The yes case matches a stored 1; every other Suchwert matches a stored 2.
                If Suchwert = "1" Then
                  SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.Wert LIKE '1')")
                Else
                  SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.Wert LIKE '2')")
                End If
              Case eDataType.eInteger
                ' Numbers are compared as quoted text with LIKE, and every relation other than '='
                ' becomes NOT LIKE, matching the '=' and '<>' choice that FillValues offers for
                ' this type.
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.Wert LIKE '" & Suchwert & "')")
                Else
                  SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblGeometrieDetails.Wert LIKE '" & Suchwert & "')")
                End If
              Case eDataType.eDouble
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.Wert LIKE '" & Suchwert & "')")
                Else
                  SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblGeometrieDetails.Wert LIKE '" & Suchwert & "')")
                End If
              Case eDataType.eAuswahlID
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.ID_Referenz=" & Suchwert & ")")
                Else
                  SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblGeometrieDetails.ID_Referenz=" & Suchwert & ")")
                End If
              Case eDataType.eAuswahlText
                ' Text is compared case-insensitively on Oracle and PostgreSQL by upper-casing
                ' both sides; '*' is treated like '=' because Suchwert already carries the %
                ' wildcards.
                Select Case _App.Database.DBMS
                  Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    Select Case Relation.Trim.ToLower
                      Case "=", "*"
                        SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND UPPER(tblGeometrieDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                      Case Else
                        SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblGeometrieDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                    End Select
                  Case Else
                    Select Case Relation.Trim.ToLower
                      Case "=", "*"
                        SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.Wert LIKE " & Suchwert & ")")
                      Case Else
                        SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblGeometrieDetails.Wert LIKE " & Suchwert & ")")
                    End Select
                End Select
              Case Else
                Select Case _App.Database.DBMS
                  Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    If Relation = "=" Then
                      SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND UPPER(tblGeometrieDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                    Else
                      SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblGeometrieDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                    End If
                  Case Else
                    If Relation = "=" Then
                      SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.Wert LIKE " & Suchwert & ")")
                    Else
                      SB.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblGeometrieDetails.Wert LIKE " & Suchwert & ")")
                    End If
                End Select
            End Select
            SB.Append(")")
            Return SB.ToString

          ' Place types: tests whether the place appears in tblGeometrieOrtstypen with the chosen
          ' ID_Ortstyp, negated with NOT for '<>'.
          Case BaseClasses.clsFilterFields.eFilterType.Orte_Ortstypen
            sNot = ""
            sRelation = Relation
            If sRelation = "<>" Then
              sNot = "NOT "
              sRelation = "="
            End If
            Select Case FilterEntity
              Case eFilterEntity.Beobachtungen
                SB.Append("(" & sNot & "tblDaten.GUID_Ort IN ")
              Case eFilterEntity.OrteUndGebiete
                SB.Append("(" & sNot & "tblGeometrie.GUID_Ort IN ")
            End Select
            SB.Append("(SELECT tblGeometrieOrtstypen.GUID_Ort FROM tblGeometrieOrtstypen WHERE tblGeometrieOrtstypen.ID_Ortstyp = " & Suchwert & ")")
            SB.Append(")")
            Return SB.ToString

          Case BaseClasses.clsFilterFields.eFilterType.Orte_Standard
            ' '<>' is rewritten as a NOT prefix with '=' so templates and plain comparisons share
            ' one form; for relation '<>' and value 3, the comparison is emitted as NOT Feld=3.
            sNot = ""
            sRelation = Relation
            If sRelation = "<>" Then
              sNot = "NOT "
              sRelation = "="
            End If
            Select Case FilterEntity
              Case eFilterEntity.Beobachtungen
                SB.Append("(")
              Case eFilterEntity.OrteUndGebiete
                SB.Append("(")
            End Select
            ' Text uses LIKE, upper-cased on Oracle and PostgreSQL; eNoValue emits the field
            ' expression alone; other types put sRelation between field and value.
            Select Case SelectedFilterField.DataType
              Case eDataType.eText, eDataType.eMemo, eDataType.eAuswahlText
                Select Case _App.Database.DBMS
                  Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    ' A FieldName containing #VALUE# is an SQL template whose #RELATION# and
                    ' #VALUE# markers are replaced. Example: template COL#RELATION##VALUE# with
                    ' relation '>' and Suchwert 5 gives COL>5; with '<>' it gives NOT COL=5.
                    If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                      SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                    Else
                      SB.Append(sNot & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                    End If
                  Case Else
                    If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                      SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                    Else
                      SB.Append(sNot & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                    End If
                End Select
              Case eDataType.eNoValue
                SB.Append(sNot & SelectedFilterField.FieldName)
              Case Else
                If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                  SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                Else
                  SB.Append(sNot & SelectedFilterField.FieldName & sRelation & Suchwert)
                End If
            End Select
            Select Case FilterEntity
              Case eFilterEntity.Beobachtungen
                SB.Append(")")
              Case eFilterEntity.OrteUndGebiete
                SB.Append(")")
            End Select
            Return SB.ToString

          ' Arten_Standard resolves ID_SpezielleGruppe through tblArtengruppenMapping, targeting
          ' tblDaten.ID_Art for observations or tblArten.ID_Art for species; other fields follow
          ' the standard pattern, with RefValue taking precedence when filled.
          Case BaseClasses.clsFilterFields.eFilterType.Arten_Standard
            sNot = ""
            sRelation = Relation
            If sRelation = "<>" Then
              sNot = "NOT "
              sRelation = "="
            End If
            Select Case SelectedFilterField.FieldName.Trim.ToLower
              Case "ID_SpezielleGruppe".Trim.ToLower
                Select Case FilterEntity
                  Case eFilterEntity.Beobachtungen
                    If chkSearchChildArten.Checked Then
                      Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                          ' With child species, the join keeps every species whose SystemCode
                          ' starts with the SystemCode of any species mapped to the group, so
                          ' several mapped species are handled at once.
                          SB.Append("(tblDaten.ID_Art IN (SELECT a.ID_Art FROM tblArten a JOIN (SELECT tblArten.SystemCode FROM tblArten WHERE tblArten.ID_Art IN (SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & Suchwert & ")) basis ON a.SystemCode LIKE basis.SystemCode || '%'))")
                        Case Else
                          SB.Append("(tblDaten.ID_Art IN (SELECT a.ID_Art FROM tblArten a JOIN (SELECT tblArten.SystemCode FROM tblArten WHERE tblArten.ID_Art IN (SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & Suchwert & ")) basis ON a.SystemCode LIKE basis.SystemCode + '%'))")
                      End Select
                    Else
                      ' Without child species only species mapped directly to the group match.
                      SB.Append("(tblDaten.ID_Art IN (SELECT tblArtenGruppenMapping.ID_Art FROM tblArtenGruppenMapping WHERE tblArtenGruppenMapping.ID_SpezielleGruppe=" & Suchwert & "))")
                    End If
                  Case eFilterEntity.Arten
                    If chkSearchChildArten.Checked Then
                      Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                          SB.Append("(tblArten.ID_Art IN (SELECT a.ID_Art FROM tblArten a JOIN (SELECT tblArten.SystemCode FROM tblArten WHERE tblArten.ID_Art IN (SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & Suchwert & ")) basis ON a.SystemCode LIKE basis.SystemCode || '%'))")
                        Case Else
                          SB.Append("(tblArten.ID_Art IN (SELECT a.ID_Art FROM tblArten a JOIN (SELECT tblArten.SystemCode FROM tblArten WHERE tblArten.ID_Art IN (SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & Suchwert & ")) basis ON a.SystemCode LIKE basis.SystemCode + '%'))")
                      End Select
                    Else
                      SB.Append("(tblArten.ID_Art IN (SELECT tblArtenGruppenMapping.ID_Art FROM tblArtenGruppenMapping WHERE tblArtenGruppenMapping.ID_SpezielleGruppe=" & Suchwert & "))")
                    End If
                End Select
              Case Else
                SB.Append("(")
                ' A filled RefValue replaces the usual comparison with a LIKE on the reference
                ' column, using the displayed text.
                If RefValue.Trim <> "" Then
                  SB.Append(sNot & SelectedFilterField.RefFieldName & " LIKE " & RefValue)
                Else
                  Select Case SelectedFilterField.DataType
                    Case eDataType.eText, eDataType.eMemo, eDataType.eAuswahlText
                      Select Case _App.Database.DBMS
                        Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                          If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                            SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                          Else
                            SB.Append(sNot & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                          End If
                        Case Else
                          If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                            SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                          Else
                            SB.Append(sNot & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                          End If
                      End Select
                    Case eDataType.eNoValue
                      SB.Append(sNot & SelectedFilterField.FieldName)
                    Case Else
                      If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                        SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                      Else
                        SB.Append(sNot & SelectedFilterField.FieldName & sRelation & Suchwert)
                      End If
                  End Select
                End If
                SB.Append(")")
            End Select
            Return SB.ToString

          ' Aufnahme_Art follows the standard pattern with RefValue, templates and LIKE, but adds
          ' no outer target column, so the condition is used as given.
          Case BaseClasses.clsFilterFields.eFilterType.Aufnahme_Art
            sNot = ""
            sRelation = Relation
            If sRelation = "<>" Then
              sNot = "NOT "
              sRelation = "="
            End If
            SB.Append("(")
            If RefValue.Trim <> "" Then
              SB.Append(sNot & SelectedFilterField.RefFieldName & " LIKE " & RefValue)
            Else
              Select Case SelectedFilterField.DataType
                Case eDataType.eText, eDataType.eMemo, eDataType.eAuswahlText
                  Select Case _App.Database.DBMS
                    Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                      If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                        SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                      Else
                        SB.Append(sNot & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                      End If
                    Case Else
                      If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                        SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                      Else
                        SB.Append(sNot & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                      End If
                  End Select
                Case eDataType.eNoValue
                  SB.Append(sNot & SelectedFilterField.FieldName)
                Case Else
                  If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                    SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                  Else
                    SB.Append(sNot & SelectedFilterField.FieldName & sRelation & Suchwert)
                  End If
              End Select
            End If
            SB.Append(")")
            Return SB.ToString

          ' Species profile data lives in tblArtenDetails keyed by ID_Referenz; the value column
          ' depends on DataType (Wert_Bit, Wert_Long, Wert_Memo, otherwise Wert_String), and only
          ' visible rows for the configured Bundesland or one fixed additional ID_Bundesland value
          ' count.
          Case BaseClasses.clsFilterFields.eFilterType.Arten_Steckbrief
            Select Case FilterEntity
              Case eFilterEntity.Beobachtungen
                SB.Append("(tblDaten.ID_Art IN ")
              Case eFilterEntity.Arten
                SB.Append("(tblArten.ID_Art IN ")
            End Select
            Select Case SelectedFilterField.DataType
              Case eDataType.eBoolean
                If Suchwert = "1" Then
                  SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND tblArtenDetails.Wert_Bit=1 AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                Else
                  SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND tblArtenDetails.Wert_Bit=0 AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                End If
              Case eDataType.eInteger
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND tblArtenDetails.Wert_Long=" & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                Else
                  SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND NOT tblArtenDetails.Wert_Long=" & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                End If
              Case eDataType.eAuswahlID
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND tblArtenDetails.Wert_Long=" & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                Else
                  SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND NOT tblArtenDetails.Wert_Long=" & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                End If
              Case eDataType.eMemo
                Select Case _App.Database.DBMS
                  Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    If Relation = "=" Then
                      SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND UPPER(tblArtenDetails.Wert_Memo) LIKE UPPER(" & Suchwert & ") AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                    Else
                      SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblArtenDetails.Wert_Memo) LIKE UPPER(" & Suchwert & ") AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                    End If
                  Case Else
                    If Relation = "=" Then
                      SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND tblArtenDetails.Wert_Memo LIKE " & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                    Else
                      SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND NOT tblArtenDetails.Wert_Memo LIKE " & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                    End If
                End Select
              Case Else
                Select Case _App.Database.DBMS
                  Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    If Relation = "=" Then
                      SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND UPPER(tblArtenDetails.Wert_String) LIKE UPPER(" & Suchwert & ") AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                    Else
                      SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblArtenDetails.Wert_String) LIKE UPPER(" & Suchwert & ") AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                    End If
                  Case Else
                    If Relation = "=" Then
                      SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND tblArtenDetails.Wert_String LIKE " & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                    Else
                      SB.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND NOT tblArtenDetails.Wert_String LIKE " & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & CInt(_App.System.Bundesland) & ",20016))")
                    End If
                End Select
            End Select
            SB.Append(")")
            Return SB.ToString

          ' Memo profile fields are matched inside tblArtenMemos within an IN subquery on the
          ' species ID; the three closing parentheses end the WHERE group, the subquery and the
          ' outer group.
          Case BaseClasses.clsFilterFields.eFilterType.Arten_Steckbrief_Memos
            sNot = ""
            sRelation = Relation
            If sRelation = "<>" Then
              sNot = "NOT "
              sRelation = "="
            End If
            Select Case FilterEntity
              Case eFilterEntity.Beobachtungen
                SB.Append("(tblDaten.ID_Art IN (SELECT tblArtenMemos.ID_Art FROM tblArtenMemos WHERE (")
              Case eFilterEntity.Arten
                SB.Append("(tblArten.ID_Art IN (SELECT tblArtenMemos.ID_Art FROM tblArtenMemos WHERE (")
            End Select
            Select Case SelectedFilterField.DataType
              Case eDataType.eText, eDataType.eMemo, eDataType.eAuswahlText
                Select Case _App.Database.DBMS
                  Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                      SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                    Else
                      SB.Append(sNot & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                    End If
                  Case Else
                    If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                      SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                    Else
                      SB.Append(sNot & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                    End If
                End Select
              Case Else
                If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                  SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                Else
                  SB.Append(sNot & SelectedFilterField.FieldName & sRelation & Suchwert)
                End If
            End Select
            Select Case FilterEntity
              Case eFilterEntity.Beobachtungen
                SB.Append(")))")
              Case eFilterEntity.Arten
                SB.Append(")))")
            End Select
            Return SB.ToString

          ' Beobachtungen_Standard applies only to observations and yields an empty condition for
          ' places. RefValue, text, eNoValue and template handling match the other standard
          ' branches, with range and date support added below.
          Case BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Standard
            sNot = ""
            sRelation = Relation
            If sRelation = "<>" Then
              sNot = "NOT "
              sRelation = "="
            End If
            Select Case FilterEntity
              Case eFilterEntity.OrteUndGebiete
                Return ""
              Case eFilterEntity.Beobachtungen
                SB.Append("(")
            End Select
            If RefValue.Trim <> "" Then
              SB.Append(sNot & SelectedFilterField.RefFieldName & " LIKE " & RefValue)
            Else
              Select Case SelectedFilterField.DataType
                Case eDataType.eText, eDataType.eMemo, eDataType.eAuswahlText
                  Select Case _App.Database.DBMS
                    Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                      If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                        SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                      Else
                        SB.Append(sNot & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                      End If
                    Case Else
                      If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                        SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                      Else
                        SB.Append(sNot & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                      End If
                  End Select
                Case eDataType.eNoValue
                  SB.Append(sNot & SelectedFilterField.FieldName)
                ' Date ranges: the #between# marker is removed from the field name and both bounds
                ' are formatted by FormatDate for the connection; PostgreSQL casts the column to
                ' date and Oracle applies trunc, which drops the time of day before comparing.
                Case eDataType.eBetweenDate
                  Select Case _App.Database.DBMS
                    Case Enums.eDBMS.ePostGreSQL
                      SB.Append(sNot & SelectedFilterField.FieldName.Replace("#between#", "") & "::date BETWEEN ")
                      SB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(CDate(BetweenValue1()), _App.Database.OLEDBConnection, False) & " AND ")
                      SB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(CDate(BetweenValue2()), _App.Database.OLEDBConnection, False))
                    Case Enums.eDBMS.eOracle
                      SB.Append(sNot & "trunc(" & SelectedFilterField.FieldName.Replace("#between#", "") & ") BETWEEN ")
                      SB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(CDate(BetweenValue1()), _App.Database.OLEDBConnection, False) & " AND ")
                      SB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(CDate(BetweenValue2()), _App.Database.OLEDBConnection, False))
                    Case Else
                      SB.Append(sNot & SelectedFilterField.FieldName.Replace("#between#", "") & " BETWEEN ")
                      SB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(CDate(BetweenValue1()), _App.Database.OLEDBConnection, False) & " AND ")
                      SB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(CDate(BetweenValue2()), _App.Database.OLEDBConnection, False))
                  End Select
                Case eDataType.eBetweenInteger
                  ' Integer ranges insert the bounds unquoted, for example 10-20 gives Feld
                  ' BETWEEN 10 AND 20.
                  SB.Append(sNot & SelectedFilterField.FieldName.Replace("#between#", "") & " BETWEEN " & BetweenValue1() & " AND " & BetweenValue2())
                ' Single dates: CDate parses the control text held in Suchwert, and IsDateWithTime
                ' decides between minute and day precision.
                Case eDataType.eDate
                  Datum = CDate(Suchwert)
                  Select Case _App.Database.DBMS
                    ' SQL Server converts the column to SMALLDATETIME or DATE and compares it with
                    ' a dd.MM.yyyy literal, with HH:mm appended when a time was entered.
                    Case Enums.eDBMS.eSQLServer
                      If NORNERIO.Standard.Components.clsGlobalFunctions.IsDateWithTime(Suchwert) Then
                        SB.Append(sNot & "CONVERT(SMALLDATETIME," & SelectedFilterField.FieldName & ")" & sRelation & "'" & Datum.ToString("dd.MM.yyyy HH:mm") & "'")
                      Else
                        SB.Append(sNot & "CONVERT(DATE," & SelectedFilterField.FieldName & ")" & sRelation & "'" & Datum.ToString("dd.MM.yyyy") & "'")
                      End If
                    ' Oracle: '=' compares formatted text through to_char, so the NOT for '<>'
                    ' applies there; the ordering relations compare through to_date, with trunc
                    ' dropping the time when none was entered. sNot is set only together with '=',
                    ' so the ordering cases need no NOT.
                    Case Enums.eDBMS.eOracle
                      If NORNERIO.Standard.Components.clsGlobalFunctions.IsDateWithTime(Suchwert) Then
                        Select Case sRelation
                          Case "="
                            SB.Append(sNot & "to_char(" & SelectedFilterField.FieldName & ",'DD.MM.YYYY HH24:MI')" & sRelation & "'" & Datum.ToString("dd.MM.yyyy HH:mm") & "'")
                          Case "<"
                            SB.Append(SelectedFilterField.FieldName & " < to_date('" & Datum.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                          Case ">"
                            SB.Append(SelectedFilterField.FieldName & " > to_date('" & Datum.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                          Case "<="
                            SB.Append(SelectedFilterField.FieldName & " <= to_date('" & Datum.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                          Case ">="
                            SB.Append(SelectedFilterField.FieldName & " >= to_date('" & Datum.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                        End Select
                      Else
                        Select Case sRelation
                          Case "="
                            SB.Append(sNot & "to_char(" & SelectedFilterField.FieldName & ",'dd.mm.yyyy')" & sRelation & "'" & Datum.ToString("dd.MM.yyyy") & "'")
                          Case "<"
                            SB.Append("trunc(" & SelectedFilterField.FieldName & ") < to_date('" & Datum.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                          Case ">="
                            SB.Append("trunc(" & SelectedFilterField.FieldName & ") >= to_date('" & Datum.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                          Case "<="
                            SB.Append("trunc(" & SelectedFilterField.FieldName & ") <= to_date('" & Datum.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                          Case ">"
                            SB.Append("trunc(" & SelectedFilterField.FieldName & ") > to_date('" & Datum.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                        End Select
                      End If
                    ' PostgreSQL uses to_timestamp when a time was entered and otherwise casts the
                    ' column with ::date and compares with to_date.
                    Case Enums.eDBMS.ePostGreSQL
                      If NORNERIO.Standard.Components.clsGlobalFunctions.IsDateWithTime(Suchwert) Then
                        Select Case sRelation
                          Case "="
                            SB.Append(sNot & SelectedFilterField.FieldName & " = to_timestamp('" & Datum.ToString("dd.MM.yyyy HH:mm") & "','dd.mm.yyyy HH24:MI')")
                          Case "<"
                            SB.Append(SelectedFilterField.FieldName & " < to_timestamp('" & Datum.ToString("dd.MM.yyyy HH:mm") & "','dd.mm.yyyy HH24:MI')")
                          Case ">"
                            SB.Append(SelectedFilterField.FieldName & " > to_timestamp('" & Datum.ToString("dd.MM.yyyy HH:mm") & "','dd.mm.yyyy HH24:MI')")
                          Case "<="
                            SB.Append(SelectedFilterField.FieldName & " <= to_timestamp('" & Datum.ToString("dd.MM.yyyy HH:mm") & "','dd.mm.yyyy HH24:MI')")
                          Case ">="
                            SB.Append(SelectedFilterField.FieldName & " >= to_timestamp('" & Datum.ToString("dd.MM.yyyy HH:mm") & "','dd.mm.yyyy HH24:MI')")
                        End Select
                      Else
                        Select Case sRelation
                          Case "="
                            SB.Append(sNot & SelectedFilterField.FieldName & "::date = to_date('" & Datum.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                          Case "<"
                            SB.Append(SelectedFilterField.FieldName & "::date < to_date('" & Datum.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                          Case ">="
                            SB.Append(SelectedFilterField.FieldName & "::date >= to_date('" & Datum.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                          Case "<="
                            SB.Append(SelectedFilterField.FieldName & "::date <= to_date('" & Datum.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                          Case ">"
                            SB.Append(SelectedFilterField.FieldName & "::date > to_date('" & Datum.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                        End Select
                      End If
                    ' Other systems insert Suchwert directly after sRelation.
                    Case Else
                      SB.Append(sNot & SelectedFilterField.FieldName & sRelation & Suchwert)
                  End Select
                Case Else
                  If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                    SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                  Else
                    SB.Append(sNot & SelectedFilterField.FieldName & sRelation & Suchwert)
                  End If
              End Select
            End If
            Select Case FilterEntity
              Case eFilterEntity.Beobachtungen
                SB.Append(")")
            End Select
            Return SB.ToString

          ' Monitoring data is matched through tblMonitoringDaten by ID_Parameter and returned as
          ' observation GUIDs; for places the condition is empty.
          Case BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Monitoring_Daten
            sNot = ""
            sRelation = Relation
            If sRelation = "<>" Then
              sNot = "NOT "
              sRelation = "="
            End If
            Select Case FilterEntity
              Case eFilterEntity.OrteUndGebiete
                Return ""
              Case eFilterEntity.Beobachtungen
                SB.Append("(tblDaten.GUID_Daten IN ")
            End Select
            Select Case SelectedFilterField.DataType
              Case eDataType.eAuswahlID
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND tblMonitoringDaten.ID_Referenz=" & Suchwert & ")")
                Else
                  SB.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND NOT tblMonitoringDaten.ID_Referenz=" & Suchwert & ")")
                End If
              Case eDataType.eDouble
                ' Doubles insert Relation itself, so every ordering operator works on Wert_Long
                ' and '<>' reaches the SQL as written rather than as NOT.
                SB.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND tblMonitoringDaten.Wert_Long" & Relation & Suchwert & ")")
              Case eDataType.eBoolean
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND tblMonitoringDaten.ID_Referenz=" & Suchwert & ")")
                Else
                  SB.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND NOT tblMonitoringDaten.ID_Referenz=" & Suchwert & ")")
                End If
              Case Else
                Select Case Relation.Trim.ToLower
                  Case "=", "*"
                    SB.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND tblMonitoringDaten.Wert LIKE " & Suchwert & ")")
                  Case Else
                    SB.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND NOT tblMonitoringDaten.Wert LIKE " & Suchwert & ")")
                End Select
            End Select
            SB.Append(")")
            Return SB.ToString

          ' ID_Field 0 means a count column compared directly; otherwise tblDatenAnzahl rows for
          ' that ID_AnzahlTyp are tested with the relation as given.
          Case BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Anzahlen
            If SelectedFilterField.ID_Field = 0 Then
              SB.Append(SelectedFilterField.FieldName & Relation & Suchwert)
            Else
              SB.Append("(tblDaten.GUID_Daten IN ")
              SB.Append("(SELECT tblDatenAnzahl.GUID_Daten FROM tblDatenAnzahl WHERE tblDatenAnzahl.ID_AnzahlTyp=" & SelectedFilterField.ID_Field & " AND tblDatenAnzahl.Anzahl" & Relation & Suchwert & ")")
              SB.Append(")")
            End If
            Return SB.ToString

          ' Beobachtungen_Details builds nothing for places. ID_Field 0 marks a free user item
          ' identified by its name in tblDetails.UserItem with ID_UF 0; other fields are matched
          ' by ID_UF.
          Case BaseClasses.clsFilterFields.eFilterType.Beobachtungen_Details
            Select Case FilterEntity
              Case eFilterEntity.OrteUndGebiete
                Return ""
              Case eFilterEntity.Beobachtungen
                SB.Append("(tblDaten.GUID_Daten IN ")
            End Select
            If SelectedFilterField.ID_Field = 0 Then
              Select Case _App.Database.DBMS
                Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                  Select Case Relation.Trim.ToLower
                    Case "=", "*"
                      ' The field name is embedded as a quoted literal with quotes doubled and, on
                      ' Oracle and PostgreSQL, compared case-insensitively.
                      SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=0 AND UPPER(tblDetails.UserItem)=UPPER('" & Replace(SelectedFilterField.FieldName, "'", "''") & "') AND UPPER(tblDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                    Case Else
                      SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=0 AND UPPER(tblDetails.UserItem)=UPPER('" & Replace(SelectedFilterField.FieldName, "'", "''") & "') AND NOT UPPER(tblDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                  End Select
                Case Else
                  Select Case Relation.Trim.ToLower
                    Case "=", "*"
                      SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=0 AND tblDetails.UserItem='" & Replace(SelectedFilterField.FieldName, "'", "''") & "' AND tblDetails.Wert LIKE " & Suchwert & ")")
                    Case Else
                      SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=0 AND tblDetails.UserItem='" & Replace(SelectedFilterField.FieldName, "'", "''") & "' AND NOT tblDetails.Wert LIKE " & Suchwert & ")")
                  End Select
              End Select
              Select Case FilterEntity
                Case eFilterEntity.Beobachtungen
                  SB.Append(")")
              End Select
              ' Early return for user items, after closing the outer group the same way the end of
              ' this branch does.
              Return SB.ToString
            End If
            Select Case SelectedFilterField.DataType
              Case eDataType.eBoolean
                ' The yes case matches a stored 1 and every other Suchwert a stored 0.
                If Suchwert = "1" Then
                  SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE '1')")
                Else
                  SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE '0')")
                End If
              Case eDataType.eInteger
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE '" & Suchwert & "')")
                Else
                  SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT tblDetails.Wert LIKE '" & Suchwert & "')")
                End If
              Case eDataType.eDouble
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE '" & Suchwert & "')")
                Else
                  SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT tblDetails.Wert LIKE '" & Suchwert & "')")
                End If
              Case eDataType.eAuswahlID
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE '" & Suchwert & "')")
                Else
                  SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT tblDetails.Wert LIKE '" & Suchwert & "')")
                End If
              Case eDataType.eAuswahlText
                Select Case _App.Database.DBMS
                  Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    Select Case Relation.Trim.ToLower
                      Case "=", "*"
                        SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND UPPER(tblDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                      Case Else
                        SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                    End Select
                  Case Else
                    Select Case Relation.Trim.ToLower
                      Case "=", "*"
                        SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE " & Suchwert & ")")
                      Case Else
                        SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT tblDetails.Wert LIKE " & Suchwert & ")")
                    End Select
                End Select
              Case Else
                Select Case _App.Database.DBMS
                  Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    Select Case Relation.Trim.ToLower
                      Case "=", "*"
                        SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND UPPER(tblDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                      Case Else
                        SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                    End Select
                  Case Else
                    Select Case Relation.Trim.ToLower
                      Case "=", "*"
                        SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE " & Suchwert & ")")
                      Case Else
                        SB.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT tblDetails.Wert LIKE " & Suchwert & ")")
                    End Select
                End Select
            End Select
            SB.Append(")")
            Return SB.ToString

          ' Aufnahme_Standard filters observations through GUID_Group against tblAufnahme; the
          ' condition becomes that subquery's WHERE clause, and the closing '))' ends both the
          ' subquery and the outer group.
          Case BaseClasses.clsFilterFields.eFilterType.Aufnahme_Standard
            sNot = ""
            sRelation = Relation
            If sRelation = "<>" Then
              sNot = "NOT "
              sRelation = "="
            End If
            Select Case FilterEntity
              Case eFilterEntity.OrteUndGebiete
                Return ""
              Case eFilterEntity.Beobachtungen
                SB.Append("(tblDaten.GUID_Group IN (SELECT GUID_Aufnahme FROM tblAufnahme WHERE ")
            End Select
            If RefValue.Trim <> "" Then
              SB.Append(sNot & SelectedFilterField.RefFieldName & " LIKE " & RefValue)
            Else
              Select Case SelectedFilterField.DataType
                Case eDataType.eText, eDataType.eMemo, eDataType.eAuswahlText
                  Select Case _App.Database.DBMS
                    Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                      If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                        SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                      Else
                        SB.Append(sNot & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                      End If
                    Case Else
                      If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                        SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                      Else
                        SB.Append(sNot & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                      End If
                  End Select
                Case eDataType.eNoValue
                  SB.Append(sNot & SelectedFilterField.FieldName)
                Case eDataType.eBetweenDate
                  SB.Append(sNot & SelectedFilterField.FieldName.Replace("#between#", "") & " BETWEEN ")
                  SB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(CDate(BetweenValue1()), _App.Database.OLEDBConnection, False) & " AND ")
                  SB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(CDate(BetweenValue2()), _App.Database.OLEDBConnection, False))
                Case eDataType.eBetweenInteger
                  SB.Append(sNot & SelectedFilterField.FieldName.Replace("#between#", "") & " BETWEEN " & BetweenValue1() & " AND " & BetweenValue2())
                Case eDataType.eDate
                  Datum = CDate(Suchwert)
                  Select Case _App.Database.DBMS
                    Case Enums.eDBMS.eSQLServer
                      If NORNERIO.Standard.Components.clsGlobalFunctions.IsDateWithTime(Suchwert) Then
                        SB.Append(sNot & "CONVERT(SMALLDATETIME," & SelectedFilterField.FieldName & ")" & sRelation & "'" & Datum.ToString("dd.MM.yyyy HH:mm") & "'")
                      Else
                        SB.Append(sNot & "CONVERT(DATE," & SelectedFilterField.FieldName & ")" & sRelation & "'" & Datum.ToString("dd.MM.yyyy") & "'")
                      End If
                    Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                      If NORNERIO.Standard.Components.clsGlobalFunctions.IsDateWithTime(Suchwert) Then
                        Select Case sRelation
                          Case "="
                            SB.Append(sNot & "TO_CHAR(" & SelectedFilterField.FieldName & ",'DD.MM.YYYY HH24:MI')" & sRelation & "'" & Datum.ToString("dd.MM.yyyy HH:mm") & "'")
                          Case "<"
                            SB.Append(SelectedFilterField.FieldName & " < TO_DATE('" & Datum.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                          Case ">"
                            SB.Append(SelectedFilterField.FieldName & " > TO_DATE('" & Datum.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                          Case "<="
                            SB.Append(SelectedFilterField.FieldName & " <= TO_DATE('" & Datum.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                          Case ">="
                            SB.Append(SelectedFilterField.FieldName & " >= TO_DATE('" & Datum.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                        End Select
                      Else
                        Select Case sRelation
                          Case "="
                            SB.Append(sNot & "TO_CHAR(" & SelectedFilterField.FieldName & ",'DD.MM.YYYY')" & sRelation & "'" & Datum.ToString("dd.MM.yyyy") & "'")
                          Case "<"
                            SB.Append(SelectedFilterField.FieldName & " < TO_DATE('" & Datum.ToString("dd.MM.yyyy") & "', 'DD.MM:YYYY')")
                          Case ">="
                            SB.Append(SelectedFilterField.FieldName & " >= TO_DATE('" & Datum.ToString("dd.MM.yyyy") & "', 'DD.MM:YYYY')")
                          Case "<="
                            ' Without a time, '<=' and '>' move to the next day: for day D, '<= D'
                            ' becomes '< D+1' and '> D' becomes '>= D+1', so rows carrying any
                            ' time on day D fall on the correct side.
                            Datum = DateAdd(DateInterval.Day, 1, Datum)
                            SB.Append(SelectedFilterField.FieldName & " < TO_DATE('" & Datum.ToString("dd.MM.yyyy") & "', 'DD.MM:YYYY')")
                          Case ">"
                            Datum = DateAdd(DateInterval.Day, 1, Datum)
                            SB.Append(SelectedFilterField.FieldName & " >= TO_DATE('" & Datum.ToString("dd.MM.yyyy") & "', 'DD.MM:YYYY')")
                        End Select
                      End If
                    Case Else
                      SB.Append(sNot & SelectedFilterField.FieldName & sRelation & Suchwert)
                  End Select
                Case Else
                  If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                    SB.Append(sNot & SelectedFilterField.FieldName.Replace("#RELATION#", sRelation).Replace("#VALUE#", Suchwert))
                  Else
                    SB.Append(sNot & SelectedFilterField.FieldName & sRelation & Suchwert)
                  End If
              End Select
            End If
            Select Case FilterEntity
              Case eFilterEntity.Beobachtungen
                SB.Append("))")
            End Select
            Return SB.ToString

          ' Aufnahme_Details matches tblAufnahmeDetails by ID_Zusatzinfo and returns observation
          ' groups; booleans match a stored 1 or 0, numbers are compared as quoted text,
          ' selections by ID_Referenz.
          Case BaseClasses.clsFilterFields.eFilterType.Aufnahme_Details
            Select Case FilterEntity
              Case eFilterEntity.OrteUndGebiete
                Return ""
              Case eFilterEntity.Beobachtungen
                SB.Append("(tblDaten.GUID_Group IN ")
            End Select
            Select Case SelectedFilterField.DataType
              Case eDataType.eBoolean
                If Suchwert = "1" Then
                  SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.Wert LIKE '1')")
                Else
                  SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.Wert LIKE '0')")
                End If
              Case eDataType.eInteger
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.Wert LIKE '" & Suchwert & "')")
                Else
                  SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblAufnahmeDetails.Wert LIKE '" & Suchwert & "')")
                End If
              Case eDataType.eDouble
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.Wert LIKE '" & Suchwert & "')")
                Else
                  SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblAufnahmeDetails.Wert LIKE '" & Suchwert & "')")
                End If
              Case eDataType.eAuswahlID
                If Relation = "=" Then
                  SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.ID_Referenz=" & Suchwert & ")")
                Else
                  SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblAufnahmeDetails.ID_Referenz=" & Suchwert & ")")
                End If
              Case eDataType.eAuswahlText
                Select Case _App.Database.DBMS
                  Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    Select Case Relation.Trim.ToLower
                      Case "=", "*"
                        SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND UPPER(tblAufnahmeDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                      Case Else
                        SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblAufnahmeDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                    End Select
                  Case Else
                    Select Case Relation.Trim.ToLower
                      Case "=", "*"
                        SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.Wert LIKE " & Suchwert & ")")
                      Case Else
                        SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblAufnahmeDetails.Wert LIKE " & Suchwert & ")")
                    End Select
                End Select
              Case Else
                Select Case _App.Database.DBMS
                  Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    Select Case Relation.Trim.ToLower
                      Case "=", "*"
                        SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND UPPER(tblAufnahmeDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                      Case Else
                        SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblAufnahmeDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                    End Select
                  Case Else
                    Select Case Relation.Trim.ToLower
                      Case "=", "*"
                        SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.Wert LIKE " & Suchwert & ")")
                      Case Else
                        SB.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblAufnahmeDetails.Wert LIKE " & Suchwert & ")")
                    End Select
                End Select
            End Select
            SB.Append(")")
            Return SB.ToString
        End Select
        ' Reached for filter types without a branch here, such as Aufnahme_Schutzgebiet and
        ' Aufnahme_ArtDetails.
        Return ""
      End If
    End Function

#End Region

#Region " --- Ereignisse --- "

    ''' <summary>
    ''' Closes with DialogResult.Cancel without reading any input.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Close()
    End Sub

    ''' <summary>
    ''' OK without a selected field counts as Cancel. Otherwise CheckEmptyValue runs first so an
    ''' empty value gets its own prompt before IsValueValid can reject it silently, and the dialog
    ''' closes with OK only when both pass.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
      If SelectedFilterField Is Nothing Then
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
      Else

        ' Leerer Suchwert
        If Not CheckEmptyValue() Then
          Exit Sub
        End If

        ' Ungültiger Suchwert
        If Not IsValueValid() Then
          Exit Sub
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

      End If
    End Sub

    ''' <summary>
    ''' Every field change rebuilds the relation and value controls; while FillFields runs,
    ''' _IsLoading makes this call return at once.
    ''' </summary>
    Private Sub cboSuchfeld_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cboSuchfeld.SelectedValueChanged
      FillValues()
    End Sub

    ''' <summary>
    ''' Rebinds txtSuchwert to show only the Art_User_Display column while keeping its value: the
    ''' value is read first, display settings are changed, the list is refreshed only when the
    ''' control reports MustRefresh, and the value is written back.
    ''' </summary>
    Private Sub RefreshComboArt()
      Dim SpalteDisplay As String = ""
      Dim SpaltenAnzeigen As New List(Of String)
      Dim Value As String

      With txtSuchwert
        Value = .Value

        SpalteDisplay = "Art_User_Display"

        SpaltenAnzeigen.Clear()
        SpaltenAnzeigen.Add(SpalteDisplay)
        .VisibleColumns = SpaltenAnzeigen

        If .DisplayMember <> SpalteDisplay Then
          .DisplayMember = SpalteDisplay
        End If
        If .MustRefresh Then
          .Refresh()
        End If

        .Value = Value

      End With

    End Sub

#End Region

  ''' <summary>
  ''' Puts the focus on the field combo as soon as the dialog is shown.
  ''' </summary>
  Private Sub frmEditQuery_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    cboSuchfeld.Focus()
  End Sub
End Class
