' A dialog lets the user pick one filter field, collect a list of values for it, and turn those
' values into a parenthesised SQL condition. Values are kept per field caption in _FilterValues.
' AddFilterValue, RemoveFilterValue and ClearFilterValues change that store, FillValues redraws
' the list box from it, and GetQuery reads the entry of the currently selected field. Callers
' construct the form with an application and call InitForm, which sets the filter type, fills both
' combo boxes and seeds values from an existing clsQueryBuilderItem. After the dialog closes with
' OK, callers read Query or QueryBuilderItem. Switching the selected field only changes which
' entry is shown and queried, so values typed for other fields stay in the store.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' Formular zur Definition eines Filters hinzu.
''' </summary>
Public Class frmEditQueryMultiValues
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditQueryMultiValues"

    ''' <summary>
    ''' Set only through the Application property, which ignores Nothing; FilterFields, FillFields,
    ''' GetQuery and the button handlers all read the database and resources through it.
    ''' </summary>
    Private _App As clsApplication
    Private _FilterFields As clsFilterFields = Nothing
    Private _FilterEntity As eFilterEntity = Nothing
    ''' <summary>
    ''' Keyed by clsFilterField.Caption with the default case-sensitive comparer. Each list holds
    ''' normalised values: the ValueMember for Double fields, standard-format GUIDs, integer
    ''' expressions such as "&gt;19 AND &lt;51", dates as dd.MM.yyyy, and text as typed including
    ''' '*' wildcards.
    ''' </summary>
    Private _FilterValues As New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Holds the item being edited when InitForm receives one. While it is set, RefreshDesign locks
    ''' the field combo, and the QueryBuilderItem getter writes back into this same object.
    ''' </summary>
    Private _QueryBuilderItem As clsQueryBuilderItem = Nothing

#Region "Properties"
    Private Property FilterEntity As eFilterEntity
        Get
            Return _FilterEntity
        End Get
        Set(value As eFilterEntity)
            _FilterEntity = value
        End Set
    End Property

    ''' <summary>
    ''' Created lazily from _App on first access, so it must not be touched before Application has
    ''' been set, or the collection is built with Nothing and kept.
    ''' </summary>
    Private ReadOnly Property FilterFields As clsFilterFields
        Get
            If _FilterFields Is Nothing Then _FilterFields = New clsFilterFields(_App)
            Return _FilterFields
        End Get
    End Property

    ''' <summary>
    ''' Only a clsFilterField in the Tag counts. The "- keine Auswahl -" placeholder item has a
    ''' Nothing Tag, so selecting it makes this Nothing, and most handlers treat that as "no field".
    ''' </summary>
    Public ReadOnly Property SelectedFilterField() As clsFilterField
        Get
            Dim SelectedItem As ComponentFactory.Krypton.Toolkit.KryptonListItem = TryCast(Me.cboSuchfeld.SelectedItem, ComponentFactory.Krypton.Toolkit.KryptonListItem)
            If SelectedItem Is Nothing Then Return Nothing
            If TypeOf (SelectedItem.Tag) Is clsFilterField Then
                Return SelectedItem.Tag
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Default property, so Me(Caption) in the filter value methods resolves here. It reads the
    ''' backing field, not the lazy FilterFields property, so it relies on FilterFields having been
    ''' created first, as the FilterType setter in InitForm does.
    ''' </summary>
    Default Public ReadOnly Property FilterField(Caption As String) As clsFilterField
        Get
            Dim Field As clsFilterField = _FilterFields.FilterField(Caption)
            If Not Field Is Nothing Then
                Return Field
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' A Nothing value keeps the previous application. A new application discards all
            ' collected values and the item being edited, because they belong to the old data
            ' source.
            If value Is Nothing Then Exit Property
            _App = value
            _FilterValues.Clear()
            _QueryBuilderItem = Nothing
        End Set
    End Property

    Public Property FilterType As clsFilterFields.eFilterType
        Get
            Return FilterFields.FilterType
        End Get
        Set(value As clsFilterFields.eFilterType)
            ' Assigning the current type again is a no-op, so the combos are not rebuilt. InitForm
            ' calls FillFields itself afterwards for that reason.
            If FilterFields.FilterType = value Then Exit Property
            FilterFields.FilterType = value
            RefreshDesign()
            FillFields()
        End Set
    End Property

    Public ReadOnly Property Relation As String
        Get
            ' The relation combo only offers "=" and "<>" (see FillFields); GetQuery switches
            ' between positive and negated conditions on this text.
            Return Me.cboRelation.Value.Trim
        End Get
    End Property

    Public ReadOnly Property Query As String
        Get
            ' Returns an empty string when no real field is chosen. Otherwise GetQuery may still
            ' return an empty string when the field has no stored values.
            If Not Suchfeld_Valid Then Return ""

            Return GetQuery()
        End Get
    End Property

    Private ReadOnly Property Suchfeld_Valid() As Boolean
        Get
            ' The placeholder is detected by its display text, so its caption and this comparison
            ' must stay in step with FillFields.
            If Me.cboSuchfeld.Text.Trim = "- keine Auswahl -" Then Return False
            If Me.cboSuchfeld.Text.Trim = "" Then Return False
            ' Only Beobachtungen_MultiValues additionally requires a selected field with a
            ' non-zero ID_Field; other filter types pass once any non-placeholder text is shown.
            Select Case FilterType
                Case clsFilterFields.eFilterType.Beobachtungen_MultiValues
                    If Not SelectedFilterField Is Nothing Then
                        If SelectedFilterField.ID_Field = 0 Then Return False
                    Else
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Rebuilt from the current controls on every read, including a fresh GetQuery. The GUID is
    ''' assigned once on the first read and then kept, so repeated reads describe the same item.
    ''' When InitForm was given an item, that caller-owned object is updated in place.
    ''' </summary>
    Public ReadOnly Property QueryBuilderItem() As clsQueryBuilderItem
        Get
            If _QueryBuilderItem Is Nothing Then _QueryBuilderItem = New clsQueryBuilderItem
            With _QueryBuilderItem
                ' FormatGUID_Std normalises the new GUID text into the same form used for stored
                ' GUID values.
                If .GUID_Item.Trim = "" Then .GUID_Item = clsGlobalFunctions.FormatGUID_Std(System.Guid.NewGuid.ToString)
                .FieldName = Me.cboSuchfeld.Text
                .FilterTypeText = Me.FilterFields.FilterType_Text
                .FilterType = Me.FilterFields.FilterType
                .DataType = Me.SelectedFilterField.DataType
                .Relation = Me.Relation
                .SearchValues = Me.SelectedFilterValues
                .Query = GetQuery()
            End With
            Return _QueryBuilderItem
        End Get
    End Property


    ''' <summary>
    ''' Returns the list object stored in _FilterValues itself, not a copy, so code changing the
    ''' returned list changes the stored entry. A missing field or missing entry gives a new,
    ''' unstored empty list.
    ''' </summary>
    Public ReadOnly Property SelectedFilterValues() As List(Of String)
        Get
            If Me.SelectedFilterField Is Nothing Then Return New List(Of String)
            If Not _FilterValues.ContainsKey(SelectedFilterField.Caption) Then Return New List(Of String)
            Return _FilterValues.Item(SelectedFilterField.Caption)
        End Get
    End Property
#End Region

#Region "New, Init"
    ''' <summary>
    ''' Setting Application here clears the value store. Any exception during initialisation is
    ''' caught and discarded, so the form still exists afterwards.
    ''' </summary>
    Sub New(ByVal Application As clsApplication, FilterEntity As eFilterEntity)
        Try
            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()
            Me.Application = Application
            Me.FilterEntity = FilterEntity

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Leaves _App unset, so InitForm exits immediately until Application is assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The order matters. The filter type is set first, so the fields exist. Then the edited item
    ''' is stored and the value store cleared. Fields are filled with the item's field preselected,
    ''' the item's values are copied in, and finally the list is drawn. Any exception is swallowed,
    ''' leaving the form partly initialised.
    ''' </summary>
    Public Sub InitForm(FilterType As clsFilterFields.eFilterType, Optional NewQueryBuilderItem As clsQueryBuilderItem = Nothing, Optional FilterFieldCaption As String = "")
        Try

            ' Without an application there is no database or resource access, so nothing is filled
            ' and the dialog stays empty.
            If _App Is Nothing Then Exit Sub

            Me.cmdSearchItems.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Find_16x16)
            Me.cmdRemoveItems.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.DeleteRow_16x16)
            Me.cmdClearItems.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ClearGrid_16x16)

            ' The setter may call RefreshDesign while _QueryBuilderItem still holds the previous
            ' item. The FillValues call at the end runs RefreshDesign again with the new one.
            Me.FilterType = FilterType
            _QueryBuilderItem = NewQueryBuilderItem

            _FilterValues.Clear()

            If Not _QueryBuilderItem Is Nothing Then
                ' When editing, FieldName was taken from the combo text, which equals the field
                ' caption, so it reselects the same field. FillFields compares it trimmed and
                ' case-insensitively.
                FillFields(_QueryBuilderItem.FieldName)
            Else
                FillFields(FilterFieldCaption)
            End If

            If Not _QueryBuilderItem Is Nothing Then
                ' The values are stored under FieldName, but FillValues and GetQuery look them up
                ' under the selected field's exact Caption. They only appear when both strings
                ' match exactly.
                If _FilterValues.ContainsKey(_QueryBuilderItem.FieldName) Then _FilterValues.Remove(_QueryBuilderItem.FieldName)
                ' A copy is stored, so adding or removing values in the dialog leaves the item's
                ' own list untouched until QueryBuilderItem is read again.
                _FilterValues.Add(_QueryBuilderItem.FieldName, New List(Of String)(_QueryBuilderItem.SearchValues))
            End If

            FillValues()

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Filterwerteverwaltung"
    ''' <summary>
    ''' Converts one user-entered value into the stored form for the field's data type and appends
    ''' it if not already present. It returns True whenever a non-empty normalised value was
    ''' produced, even if it was a duplicate. It returns False when the value could not be resolved,
    ''' for example text that matches no DisplayMember row.
    ''' </summary>
    Private Function AddFilterValue(Value As String, Caption As String) As Boolean
        Dim FilterField As clsFilterField = Nothing
        Dim SearchValues As List(Of String) = Nothing
        Try
            Dim dr As DataRow() = Nothing
            Dim FilterValue As String = ""
            Dim FilterRelation As String = ""

            AddFilterValue = False

            ' Looks the field up by caption through the default property; an unknown caption adds
            ' nothing and leaves the store unchanged.
            FilterField = Me(Caption)
            If FilterField Is Nothing Then Exit Function

            ' The entry is taken out here and put back at the end. Afterwards the caption always
            ' has an entry, possibly an empty list, even when nothing was added. The Catch block
            ' restores the entry if an exception occurs between the two steps.
            If _FilterValues.ContainsKey(FilterField.Caption) Then
                SearchValues = _FilterValues.Item(FilterField.Caption)
                _FilterValues.Remove(FilterField.Caption)
            Else
                SearchValues = New List(Of String)
            End If

            ' Double fields are lookup IDs. Numeric input is matched against the ValueMember
            ' column, otherwise against the DisplayMember text. Either way the stored value is the
            ' ValueMember of the first matching DataTable row, so typing the ID or the display
            ' text yields the same entry.
            Select Case FilterField.DataType
                Case eDataType.eDouble
                    If FilterValue = "" Then
                        If clsGlobalFunctions.IsNumber(Value) Then
                            ' The number goes into the DataTable filter expression unquoted. For
                            ' example, input "12" produces "<ValueMember>=12"; a number that
                            ' matches no row leaves FilterValue empty.
                            dr = FilterField.DataTable.Select(FilterField.ValueMember & "=" & Value.Trim)
                        End If
                        If Not dr Is Nothing Then
                            If dr.Length > 0 Then
                                FilterValue = dr(0).Item(FilterField.ValueMember)
                            End If
                        End If
                    End If
                    If FilterValue = "" Then
                        If Not clsGlobalFunctions.IsNumber(Value) Then
                            ' Single quotes are doubled because the display text is placed inside
                            ' a quoted DataTable.Select literal.
                            dr = FilterField.DataTable.Select(FilterField.DisplayMember & "='" & Value.Trim.Replace("'", "''") & "'")
                        End If
                        If Not dr Is Nothing Then
                            If dr.Length > 0 Then
                                FilterValue = dr(0).Item(FilterField.ValueMember)
                            End If
                        End If
                    End If
                ' GUID fields work the same way. A GUID typed in any accepted spelling is
                ' converted with FormatGUID_DataTable for the database's DBMS before matching. The
                ' match is stored via FormatGUID_Std, so different spellings of one GUID collapse
                ' into a single entry.
                Case eDataType.eGUID
                    If FilterValue = "" Then
                        If clsGlobalFunctions.IsGUID(Value) Then
                            dr = FilterField.DataTable.Select(FilterField.ValueMember & "='" & clsGlobalFunctions.FormatGUID_DataTable(Value, Application.Database.DBMS) & "'")
                        End If
                        If Not dr Is Nothing Then
                            If dr.Length > 0 Then
                                FilterValue = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(dr(0).Item(FilterField.ValueMember), "").ToString)
                            End If
                        End If
                    End If
                    If FilterValue = "" Then
                        If Not clsGlobalFunctions.IsNumber(Value) Then
                            dr = FilterField.DataTable.Select(FilterField.DisplayMember & "='" & Value.Trim.Replace("'", "''") & "'")
                        End If
                        If Not dr Is Nothing Then
                            If dr.Length > 0 Then
                                FilterValue = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(dr(0).Item(FilterField.ValueMember), "").ToString)
                            End If
                        End If
                    End If
                ' Integer input is stored either as a plain number or as a comparison expression
                ' that GetQuery later prefixes with the field name. Only the first operator found
                ' is used, checked in the order <, > and -. Input with none of these, or with more
                ' than two parts around "-", stores nothing.
                Case eDataType.eInteger
                    If clsGlobalFunctions.IsNumber(Value) Then
                        'Genau angegebener Wert
                        FilterValue = Value.ToString
                    Else
                        'Vergleichsoperator verarbeiten
                        FilterRelation = ""
                        If FilterRelation = "" And Value.Contains("<") Then FilterRelation = "<"
                        If FilterRelation = "" And Value.Contains(">") Then FilterRelation = ">"
                        If FilterRelation = "" And Value.Contains("-") Then FilterRelation = "-"

                        If FilterRelation.Trim <> "" Then
                            ' Examples: "<10" splits into {"", "10"} and stores "<10". "> 20"
                            ' splits into {"", " 20"} and stores ">20".
                            Dim sp() As String = Split(Value.Trim, FilterRelation)
                            Select Case FilterRelation
                                Case "<"
                                    If sp.Length > 1 Then
                                        If clsGlobalFunctions.IsNumber(sp(1).Trim) Then FilterValue = "<" & sp(1).Trim
                                    End If
                                Case ">"
                                    If sp.Length > 1 Then
                                        If clsGlobalFunctions.IsNumber(sp(1).Trim) Then FilterValue = ">" & sp(1).Trim
                                    End If
                                Case "-"
                                    If sp.Length = 1 Then
                                        If clsGlobalFunctions.IsNumber(sp(0).Trim) Then FilterValue = ">" & CInt(sp(0).Trim) - 1
                                    ElseIf sp.Length = 2 Then
                                        If clsGlobalFunctions.IsNumber(sp(0).Trim) And clsGlobalFunctions.IsNumber(sp(1).Trim) Then
                                            ' Ranges are inclusive: "20 - 50" splits into {"20 ",
                                            ' " 50"} and stores ">19 AND <51", which GetQuery
                                            ' turns into "(Field >19 AND Field <51)".
                                            FilterValue = ">" & CInt(sp(0).Trim) - 1 & " AND <" & CInt(sp(1).Trim) + 1
                                        ElseIf Not clsGlobalFunctions.IsNumber(sp(0).Trim) And clsGlobalFunctions.IsNumber(sp(1).Trim) Then
                                            ' An open lower bound such as "-50" gives {"", "50"},
                                            ' and the non-numeric first part selects this branch,
                                            ' storing "<51".
                                            FilterValue = "<" & CInt(sp(1).Trim) + 1
                                        ElseIf clsGlobalFunctions.IsNumber(sp(0).Trim) And Not clsGlobalFunctions.IsNumber(sp(1).Trim) Then
                                            ' An open upper bound such as "20-" gives {"20", ""}
                                            ' and stores ">19".
                                            FilterValue = ">" & CInt(sp(0).Trim) - 1
                                        End If
                                    End If
                            End Select
                        End If
                    End If
                Case eDataType.eDate
                    ' Dates are parsed with the current culture and stored as dd.MM.yyyy, so
                    ' different spellings of the same day become one entry. Unparseable text
                    ' stores nothing.
                    If IsDate(Value.Trim) Then FilterValue = CDate(Value.Trim).ToString("dd.MM.yyyy")
                Case eDataType.eText
                    ' Text is stored exactly as given. The caller trims it, and any '*' is kept
                    ' for GetQuery to turn into a LIKE wildcard.
                    FilterValue = Value
            End Select

            If FilterValue.Trim <> "" Then
                ' The duplicate check is an exact string comparison of normalised values.
                If Not SearchValues.Contains(FilterValue) Then SearchValues.Add(FilterValue)
                AddFilterValue = True
            End If

            _FilterValues.Add(FilterField.Caption, SearchValues)

        Catch ex As Exception
            If FilterField IsNot Nothing AndAlso SearchValues IsNot Nothing AndAlso Not _FilterValues.ContainsKey(FilterField.Caption) Then _FilterValues.Add(FilterField.Caption, SearchValues)
            AddFilterValue = False
        End Try
    End Function

    ''' <summary>
    ''' The inverse of AddFilterValue for one value. Double and GUID values go through the same
    ''' lookups, so an ID, a GUID in any spelling or a display text maps to the stored value.
    ''' Integer, text and date values must equal the stored string exactly; the remove button passes
    ''' the list item's Tag, which is exactly that string.
    ''' </summary>
    Private Sub RemoveFilterValue(ByVal Value As String, Caption As String)
        Try
            Dim dr As DataRow() = Nothing
            Dim FilterValue As String = ""

            Dim FilterField As clsFilterField = Me(Caption)
            If FilterField Is Nothing Then Exit Sub

            ' Same take-out and put-back pattern as AddFilterValue, so the caption keeps an entry
            ' even when its last value is removed.
            Dim SearchValues As List(Of String)
            If _FilterValues.ContainsKey(FilterField.Caption) Then
                SearchValues = _FilterValues.Item(FilterField.Caption)
                _FilterValues.Remove(FilterField.Caption)
            Else
                SearchValues = New List(Of String)
            End If

            Select Case FilterField.DataType
                Case eDataType.eDouble
                    If FilterValue = "" Then
                        If clsGlobalFunctions.IsNumber(Value) Then
                            dr = FilterField.DataTable.Select(FilterField.ValueMember & "=" & Value.Trim)
                        End If
                        If Not dr Is Nothing Then
                            If dr.Length > 0 Then
                                FilterValue = dr(0).Item(FilterField.ValueMember)
                            End If
                        End If
                    End If
                    If FilterValue = "" Then
                        If Not clsGlobalFunctions.IsNumber(Value) Then
                            dr = FilterField.DataTable.Select(FilterField.DisplayMember & "='" & Value.Trim.Replace("'", "''") & "'")
                        End If
                        If Not dr Is Nothing Then
                            If dr.Length > 0 Then
                                FilterValue = dr(0).Item(FilterField.ValueMember)
                            End If
                        End If
                    End If
                Case eDataType.eGUID
                    If FilterValue = "" Then
                        If clsGlobalFunctions.IsGUID(Value) Then
                            dr = FilterField.DataTable.Select(FilterField.ValueMember & "='" & clsGlobalFunctions.FormatGUID_DataTable(Value, Application.Database.DBMS) & "'")
                        End If
                        If Not dr Is Nothing Then
                            If dr.Length > 0 Then
                                FilterValue = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(dr(0).Item(FilterField.ValueMember), "").ToString)
                            End If
                        End If
                    End If
                    If FilterValue = "" Then
                        If Not clsGlobalFunctions.IsNumber(Value) Then
                            dr = FilterField.DataTable.Select(FilterField.DisplayMember & "='" & Value.Trim.Replace("'", "''") & "'")
                        End If
                        If Not dr Is Nothing Then
                            If dr.Length > 0 Then
                                FilterValue = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(dr(0).Item(FilterField.ValueMember), "").ToString)
                            End If
                        End If
                    End If
                ' No normalisation here: values such as "20 - 50" can only be removed by the
                ' stored form ">19 AND <51", which is what the list item Tag carries.
                Case eDataType.eText, eDataType.eInteger, eDataType.eDate
                    FilterValue = Value
            End Select

            If FilterValue.Trim <> "" Then
                If SearchValues.Contains(FilterValue) Then SearchValues.Remove(FilterValue)
            End If

            _FilterValues.Add(FilterField.Caption, SearchValues)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Drops the whole entry for this field only; other fields keep their values.
    ''' </summary>
    Private Sub ClearFilterValues(Caption As String)
        Try
            Dim FilterField As clsFilterField = Me(Caption)
            If FilterField Is Nothing Then Exit Sub
            If _FilterValues.ContainsKey(FilterField.Caption) Then _FilterValues.Remove(FilterField.Caption)
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Daten befüllen"
    ''' <summary>
    ''' Rebuilds both combo boxes from FilterFields and preselects the field whose caption matches
    ''' the argument, ignoring case and surrounding spaces. Nothing happens without an OLE DB
    ''' connection. Exceptions are swallowed, which may leave the combos half filled.
    ''' </summary>
    Private Sub FillFields(Optional SelectedFilterFieldCaption As String = "")
        Dim item As ComponentFactory.Krypton.Toolkit.KryptonListItem = Nothing
        Dim SelectedItem As ComponentFactory.Krypton.Toolkit.KryptonListItem = Nothing
        Try
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

            'Combobox Operator beschicken
            With Me.cboRelation
                .Clear()
                .AddItem("=", "gleich", "", Nothing)
                .AddItem("<>", "ungleich", "", Nothing)
                ' Every refill resets the relation to "=".
                .Value = "="
                .Enabled = True
            End With

            'Combobox Datenfelder beschicken
            With Me.cboSuchfeld
                .Items.Clear()

                'Feldliste erzeugen
                If FilterFields.FilterFields().Count > 1 Then
                    item = New ComponentFactory.Krypton.Toolkit.KryptonListItem("- keine Auswahl -")
                    item.Tag = Nothing
                    .Items.Add(item)
                    SelectedItem = item
                End If
                For fields = 0 To FilterFields.FilterFields().Count - 1
                    item = New ComponentFactory.Krypton.Toolkit.KryptonListItem(FilterFields.FilterFields()(fields).Caption)
                    ' The clsFilterField goes into the Tag, which is where SelectedFilterField
                    ' reads it back.
                    item.Tag = FilterFields.FilterFields()(fields)
                    .Items.Add(item)

                    ' The loop keeps the last matching item, so with duplicate captions the later
                    ' one is preselected.
                    If FilterFields.FilterFields()(fields).Caption.Trim.ToLower = SelectedFilterFieldCaption.Trim.ToLower Or FilterFields.FilterFields().Count = 1 Then
                        SelectedItem = item
                    End If
                Next

                'gewähltes Feld selektieren
                .SelectedItem = SelectedItem

                ' Sorting is switched on only after the items and the selection are in place.
                .Sorted = True
                .Enabled = True

                .DisplayMember = "Text"
                .ValueMember = "Tag"
            End With

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Redraws the value list for the selected field from _FilterValues. It first calls
    ''' RefreshDesign, so the search button and relation lock follow the current field. Entries that
    ''' fail the type check for Double or GUID are skipped in the display but stay in the store, and
    ''' GetQuery skips them too.
    ''' </summary>
    Public Sub FillValues()
        Dim FilterValues As List(Of String)
        Dim dr As DataRow() = Nothing
        Dim FilterValue As String = ""
        Dim DisplayValue As String = ""
        Dim FilterRelation As String = ""

        Try
            'Liste der Suchfelder leeren
            Me.lstSearchValues.Items.Clear()
            ' With no real field selected, for example the placeholder, the list stays empty and
            ' RefreshDesign is not called.
            If Me.SelectedFilterField Is Nothing Then Exit Sub

            RefreshDesign()

            'Liste der Suchfelder befüllen
            FilterValues = Me.SelectedFilterValues
            For Each FilterValue In FilterValues
                FilterRelation = ""
                Select Case SelectedFilterField.DataType
                    Case eDataType.eDouble
                        If Not clsGlobalFunctions.IsNumber(FilterValue) Then
                            Continue For
                        Else
                            ' Double entries show the looked-up display text followed by the ID,
                            ' such as "<display> (<ValueMember>: 12)". The Tag keeps the bare
                            ' stored value for removal.
                            DisplayValue = SelectedFilterField.GetDisplayValue(FilterValue) & " (" & SelectedFilterField.ValueMember & ": " & FilterValue & ")"
                        End If
                    Case eDataType.eGUID
                        If Not clsGlobalFunctions.IsGUID(FilterValue) Then
                            Continue For
                        Else
                            ' The GUID is shown in standard format after the display text; the Tag
                            ' still holds the stored string unchanged.
                            DisplayValue = SelectedFilterField.GetDisplayValue(FilterValue) & " (" & SelectedFilterField.ValueMember & ": " & clsGlobalFunctions.FormatGUID_Std(FilterValue) & ")"
                        End If
                    Case eDataType.eInteger
                        ' Integer, text and date entries are shown exactly as stored, so ranges
                        ' appear as ">19 AND <51" rather than the user's "20 - 50".
                        DisplayValue = FilterValue
                    Case eDataType.eText
                        DisplayValue = FilterValue
                    Case eDataType.eDate
                        DisplayValue = FilterValue
                End Select

                Dim ListItem As New ComponentFactory.Krypton.Toolkit.KryptonListItem(DisplayValue)
                ListItem.Tag = FilterValue
                Me.lstSearchValues.Items.Add(ListItem)
            Next

            Me.lstSearchValues.Refresh()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adjusts the controls to the current state. Exceptions are swallowed so drawing can continue.
    ''' </summary>
    Private Sub RefreshDesign()
        Try
            ' While editing an existing item, the field cannot be changed, so the edited item
            ' always stays tied to one field.
            Me.cboSuchfeld.Enabled = (_QueryBuilderItem Is Nothing)

            Select Case FilterType
                Case clsFilterFields.eFilterType.BatBase_MultiValues
                    Me.KryptonHeader.Values.Heading = "Nach BatBase-Daten filtern"
                Case clsFilterFields.eFilterType.Beobachtungen_MultiValues
                    Me.KryptonHeader.Values.Heading = "Nach Beobachtungsdaten filtern"
            End Select

            If Not SelectedFilterField Is Nothing Then
                ' The search button is shown only for fields backed by a known dataset type, the
                ' same condition under which cmdSearch_Click proceeds.
                Me.cmdSearchItems.Visible = (SelectedFilterField.DatasetType > clsComboBoxDatasets.eComboDatasetTyp.Unbekannt)

                Select Case SelectedFilterField.DataType
                    ' Integer and date fields are forced to "=" and locked. Their negation
                    ' therefore never reaches GetQuery, and integer ranges are always OR-joined
                    ' positively.
                    Case eDataType.eInteger
                        Me.cboRelation.Value = "="
                        Me.cboRelation.Enabled = False
                    Case eDataType.eDate
                        Me.cboRelation.Value = "="
                        Me.cboRelation.Enabled = False
                    Case Else
                        Me.cboRelation.Enabled = True
                End Select
            End If

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Query getter"
    ''' <summary>
    ''' Builds a parenthesised SQL condition from the selected field's stored values. Exact values
    ''' go into ListValues and become a single IN list. Wildcard text and integer comparisons go
    ''' into RelationValues as separate conditions. The two parts are then joined, using NOT and AND
    ''' when the relation is "&lt;&gt;". Values failing their type check are skipped silently, and
    ''' any exception yields an empty string.
    ''' </summary>
    Private Function GetQuery() As String
        Dim ListValues As New System.Text.StringBuilder
        Dim RelationValues As New System.Text.StringBuilder
        Dim Result As New System.Text.StringBuilder

        Try
            ' No values means an empty string rather than "()", so callers can skip this filter
            ' entirely.
            If SelectedFilterValues.Count = 0 Then Return ""

            Dim FilterValues As List(Of String) = SelectedFilterValues

            Select Case SelectedFilterField.DataType
                Case eDataType.eGUID
                    For Each FilterValue As String In FilterValues
                        If Not clsGlobalFunctions.IsGUID(FilterValue.Trim) Then Continue For
                        If ListValues.ToString.Trim <> "" Then ListValues.Append(",")
                        ' GUIDs are formatted for the active OLE DB connection before being placed
                        ' in the IN list.
                        ListValues.Append(clsGlobalFunctions.FormatGUID(FilterValue.Trim, _App.Database.OLEDBConnection, ",", True))
                    Next
                Case eDataType.eDouble
                    For Each FilterValue As String In FilterValues
                        If Not clsGlobalFunctions.IsNumber(FilterValue.Trim) Then Continue For
                        If ListValues.ToString.Trim <> "" Then ListValues.Append(",")
                        ListValues.Append(FilterValue.Trim)
                    Next
                Case eDataType.eDate
                    For Each FilterValue As String In FilterValues
                        If Not IsDate(FilterValue.Trim) Then Continue For
                        If ListValues.ToString.Trim <> "" Then ListValues.Append(",")
                        ' Dates are re-parsed and written as quoted dd.MM.yyyy literals.
                        ListValues.Append("'" & CDate(FilterValue.Trim).ToString("dd.MM.yyyy") & "'")
                    Next
                Case eDataType.eText
                    For Each FilterValue As String In FilterValues
                        ' The user-facing '*' becomes the SQL '%' wildcard. Any value containing
                        ' '%' afterwards is compared with LIKE instead of being put in the IN
                        ' list.
                        FilterValue = FilterValue.Replace("*", "%").Trim
                        If FilterValue.Contains("%") Then
                            'Search value includes wildcard -> use LIKE comparison
                            If Relation.Trim = "<>" Then
                                'not in
                                If RelationValues.ToString.Trim <> "" Then RelationValues.Append(" AND ")
                                ' On SQL Server both sides are wrapped in UPPER for a
                                ' case-insensitive match; other DBMS compare the field to the
                                ' pattern directly.
                                Select Case _App.Database.DBMS
                                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                                        ' A FieldName containing "#queryvalue#" is a template: the
                                        ' token is replaced by the comparison, so the field
                                        ' expression can surround it, and no field name is
                                        ' prepended.
                                        If SelectedFilterField.FieldName.Contains("#queryvalue#") Then
                                            RelationValues.Append("NOT UPPER(" & SelectedFilterField.FieldName.Replace("#queryvalue#", ") LIKE UPPER('" & FilterValue.Replace("'", "''") & "')"))
                                        Else
                                            RelationValues.Append("NOT UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER('" & FilterValue.Replace("'", "''") & "')")
                                        End If
                                    Case Else
                                        If SelectedFilterField.FieldName.Contains("#queryvalue#") Then
                                            RelationValues.Append("NOT " & SelectedFilterField.FieldName.Replace("#queryvalue#", " LIKE '" & FilterValue.Replace("'", "''") & "'"))
                                        Else
                                            RelationValues.Append("NOT " & SelectedFilterField.FieldName & " LIKE '" & FilterValue.Replace("'", "''") & "'")
                                        End If
                                End Select
                            Else
                                'in
                                If RelationValues.ToString.Trim <> "" Then RelationValues.Append(" OR ")
                                Select Case _App.Database.DBMS
                                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                                        If SelectedFilterField.FieldName.Contains("#queryvalue#") Then
                                            RelationValues.Append("UPPER(" & SelectedFilterField.FieldName.Replace("#queryvalue#", ") LIKE UPPER('" & FilterValue.Replace("'", "''") & "')"))
                                        Else
                                            RelationValues.Append("UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER('" & FilterValue.Replace("'", "''") & "')")
                                        End If
                                    Case Else
                                        If SelectedFilterField.FieldName.Contains("#queryvalue#") Then
                                            RelationValues.Append(SelectedFilterField.FieldName.Replace("#queryvalue#", " LIKE '" & FilterValue.Replace("'", "''") & "'"))
                                        Else
                                            RelationValues.Append(SelectedFilterField.FieldName & " LIKE '" & FilterValue.Replace("'", "''") & "'")
                                        End If
                                End Select
                            End If
                        Else
                            'Search value has no wildcard -> use IN comparison
                            If ListValues.ToString.Trim <> "" Then ListValues.Append(",")
                            ListValues.Append("'" & FilterValue.Replace("'", "''") & "'")
                        End If
                    Next
                Case eDataType.eInteger
                    For Each FilterValue As String In FilterValues
                        ' Range values contain "AND <", which is given the field name. For
                        ' example, ">19 AND <51" on field F becomes "(F >19 AND F <51)", and "<51"
                        ' becomes "(F <51)".
                        FilterValue = FilterValue.Replace("AND <", "AND " & SelectedFilterField.FieldName & " <")
                        ' Plain numbers join the IN list; everything else becomes its own
                        ' bracketed comparison, OR-joined.
                        If clsGlobalFunctions.IsNumber(FilterValue.Trim) Then
                            If ListValues.ToString.Trim <> "" Then ListValues.Append(",")
                            ListValues.Append(FilterValue.Trim)
                        ElseIf FilterValue.Trim <> "" Then
                            If RelationValues.ToString.Trim <> "" Then RelationValues.Append(" OR ")
                            RelationValues.Append("(" & SelectedFilterField.FieldName & " " & FilterValue.Trim & ")")
                        End If
                    Next
            End Select

            ' Example for text field F with values "Abc" and "X*" on a non-SQL-Server DBMS. With
            ' "=" the result is "(F IN ('Abc') OR F LIKE 'X%')". With "<>" it is "(NOT F IN
            ' ('Abc') AND NOT F LIKE 'X%')".
            If SelectedFilterField.FieldName.ToLower.Contains("#queryvalue#") Then
                If ListValues.ToString.Trim <> "" Then
                    If Relation.Trim = "<>" Then
                        Result.Append("NOT " & SelectedFilterField.FieldName.Replace("#queryvalue#", " IN (" & ListValues.ToString.Trim & ")"))
                    Else
                        Result.Append(SelectedFilterField.FieldName.Replace("#queryvalue#", " IN (" & ListValues.ToString.Trim & ")"))
                    End If
                End If
            Else
                If ListValues.ToString.Trim <> "" Then
                    If Relation.Trim = "<>" Then
                        Result.Append("NOT " & SelectedFilterField.FieldName & " IN (" & ListValues.ToString.Trim & ")")
                    Else
                        Result.Append(SelectedFilterField.FieldName & " IN (" & ListValues.ToString.Trim & ")")
                    End If
                End If
            End If

            If RelationValues.ToString.Trim <> "" Then
                If Result.ToString.Trim = "" Then
                    Result.Append(RelationValues.ToString.Trim)
                Else
                    ' For "<>" the negated parts must all hold, so they are joined with AND. For
                    ' "=" any match suffices, so they are joined with OR.
                    If Relation.Trim = "<>" Then
                        Result.Append(" AND " & RelationValues.ToString.Trim)
                    Else
                        Result.Append(" OR " & RelationValues.ToString.Trim)
                    End If
                End If
            End If

            ' Wrapped in brackets so the caller can combine it with other conditions. If every
            ' stored value was skipped by the type checks, the result is "()".
            Return "(" & Result.ToString & ")"

        Catch ex As Exception
            Return ""
        End Try
    End Function
#End Region

#Region "Form Footer"
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK only returns DialogResult.OK when a field is selected and it has at least one value.
    ''' Otherwise the dialog closes as Cancel, so callers never receive an empty filter as a
    ''' confirmed result.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Try
            If SelectedFilterField Is Nothing Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If
            If SelectedFilterValues.Count = 0 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Button Click"
    ''' <summary>
    ''' Lets the user pick values from the field's lookup table in a multi-select list search. Each
    ''' pick is fed through AddFilterValue, the same normalisation as typed input, and the list is
    ''' redrawn only when the search dialog returns OK with at least one value. The Using block
    ''' disposes the search form and Finally restores the cursor on every path, including the early
    ''' exits.
    ''' </summary>
    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearchItems.Click
        Using SearchForm As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")

        Try
            If SelectedFilterField Is Nothing Then Exit Sub
            ' Fields without a dataset type have no lookup table to search, matching the hidden
            ' search button in RefreshDesign.
            If SelectedFilterField.DatasetType = clsComboBoxDatasets.eComboDatasetTyp.Unbekannt Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True

            _App.NetObjects.Functions.SetStyle_ListSearch(SearchForm, _App)

            With SearchForm
                .Datatable = SelectedFilterField.DataTable
                ' The ValueMember column is the index column, which is the column AddFilterValue
                ' looks numeric and GUID input up in.
                .IndexColumn = SelectedFilterField.ValueMember
                .HeaderTitle = SelectedFilterField.Caption & " hinzufügen"
                .Text = "MultiBaseCS"

                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add(SelectedFilterField.DisplayMember)

                .ExcludeSearchColumns.Clear()
                ' The GUID_Parent column is left out of the searched columns.
                .ExcludeSearchColumns.Add("GUID_Parent")

                ' Extra columns configured on the field are appended after DisplayMember, skipping
                ' any already present.
                For Each Entry As String In SelectedFilterField.VisibleColumns
                    If Not .VisibleColumns.Contains(Entry) Then .VisibleColumns.Add(Entry)
                Next
                .MultiSelect = True
            End With

            ' The cursor is reset before the modal search dialog opens.
            Me.Cursor = Cursors.Default
            If SearchForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                If SearchForm.SelectedValues.Count = 0 Then Exit Sub
                For Each Value In SearchForm.SelectedValues
                    AddFilterValue(Value.ToString, SelectedFilterField.Caption)
                Next
                FillValues()
            End If

        Catch ex As Exception

        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try
        End Using
    End Sub
#End Region

#Region "Control Events"
    ''' <summary>
    ''' Redraws the list for the newly selected field; entries collected for the previous field
    ''' remain in the store.
    ''' </summary>
    Private Sub cboSuchfeld_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboSuchfeld.SelectedValueChanged
        FillValues()
    End Sub

    Private Sub cmdRemoveItems_Click(sender As Object, e As EventArgs) Handles cmdRemoveItems.Click
        Dim Item As ComponentFactory.Krypton.Toolkit.KryptonListItem
        Try
            If Me.lstSearchValues.SelectedItems.Count = 0 Then Exit Sub
            ' Each selected list item's Tag holds the exact stored value, so removal matches
            ' without re-normalising integer, text or date entries.
            For Each Item In Me.lstSearchValues.SelectedItems
                RemoveFilterValue(Item.Tag, SelectedFilterField.Caption)
            Next
            FillValues()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdClearItems_Click(sender As Object, e As EventArgs) Handles cmdClearItems.Click
        Try
            ' With no field selected, the exception from SelectedFilterField is caught and the
            ' click does nothing.
            ClearFilterValues(SelectedFilterField.Caption)
            FillValues()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Prompts for comma-separated values with a hint suited to the field's data type, then adds
    ''' them through AddFilterValue and redraws the list.
    ''' </summary>
    Private Sub cmdAddItems_Click(sender As Object, e As EventArgs) Handles cmdAddItems.Click
        Dim InfoText As String = ""
        Dim TitleText As String = ""

        Try
            Select Case SelectedFilterField.DataType
                Case eDataType.eGUID
                    TitleText = "Filterwerte hinzufügen"
                    InfoText = "Fügen Sie einen oder mehrere Werte zu Ihrem Filter hinzu. " & vbCrLf & _
                               "Die einzelnen Werte müssen kommasepariert eingegeben werden." & vbCrLf & vbCrLf & _
                               "Sie können neben den konkreten Werten aus den Stammdaten von MultiBaseCS auch deren GUID's verwenden."
                Case eDataType.eDouble
                    TitleText = "Filterwerte hinzufügen"
                    InfoText = "Fügen Sie einen oder mehrere Werte zu Ihrem Filter hinzu. " & vbCrLf & _
                               "Die einzelnen Werte müssen kommasepariert eingegeben werden." & vbCrLf & vbCrLf & _
                               "Sie können neben den konkreten Werten aus den Stammdaten von MultiBaseCS auch deren ID's verwenden."
                Case eDataType.eText
                    TitleText = "Filterwerte hinzufügen"
                    InfoText = "Fügen Sie einen oder mehrere Werte zu Ihrem Filter hinzu. " & vbCrLf & _
                               "Die einzelnen Werte müssen kommasepariert eingegeben werden." & vbCrLf & vbCrLf & _
                               "Sie können auch Wildcards (*) für Ihre Filterwerte verwenden."
                Case eDataType.eInteger
                    TitleText = "Filterwerte hinzufügen"
                    InfoText = "Fügen Sie einen oder mehrere Werte zu Ihrem Filter hinzu. " & vbCrLf & _
                               "Die einzelnen Werte müssen kommasepariert eingegeben werden." & vbCrLf & vbCrLf & _
                               "Sie können auch Relationszeichen für Ihre Filterwerte verwenden. " & vbCrLf & _
                               "(z. B.: > 20, 20 - 50)"
                Case eDataType.eDate
                    TitleText = "Filterwerte hinzufügen"
                    InfoText = "Fügen Sie einen oder mehrere Werte zu Ihrem Filter hinzu. " & vbCrLf & _
                               "Die einzelnen Werte müssen kommasepariert eingegeben werden."
            End Select

            ' The Using block disposes the input form once the entered text has been processed.
            Using IE As New Standard.Components.Forms.frmInputExt(TitleText, InfoText, "")
            If IE.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Blank input adds nothing and leaves the list unchanged.
                If IE.Value.Trim = "" Then Exit Sub

                ' Except for text fields, the whole input is tried as a single value first. Only when that adds nothing is
                ' it split on commas, and then each non-empty part is added on its own.
                If SelectedFilterField.DataType = eDataType.eText OrElse Not AddFilterValue(IE.Value.Trim, SelectedFilterField.Caption) Then
                    Dim sp As String() = IE.Value.Trim.Split(","c)
                    For Each Item In sp
                        If Item.Trim = "" Then
                            Continue For
                        Else
                            AddFilterValue(Item.Trim, SelectedFilterField.Caption)
                        End If
                    Next
                End If

                ' Redrawn once after all parts were added, rather than after each part.
                FillValues()
            End If
            End Using

        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
