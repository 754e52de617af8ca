' A DevExpress dialog that collects several search values for one filter field and turns them into
' a parenthesized SQL WHERE fragment. The caller creates it with an application object and then
' calls InitForm, which fills the field combo from clsFilterFields and, when an existing
' clsQueryBuilderItem is edited, copies in that item's values. Values come in through the four
' header buttons of grpWerte (pick from a list, type in, remove, clear). AddFilterValue normalizes
' each value by data type and stores it per field caption in _FilterValues, and FillValues redraws
' the list from that store after each change. After the dialog closes with OK, Query or
' QueryBuilderItem reads the selected field, the relation and the values and builds the condition
' through GetQuery.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Namespace DevEx
''' <summary>
''' Dieser spezielle Filterdialog versucht mehrere Suchwerte unterzubringen. 
''' Intern ist das für die Verwendung bei der Suche mit Platzhaltern (*) gedacht. 
''' Tatsächlich lässt sich aber an alle Filterfelder mehr als ein Suchwert anhängen.
''' </summary>
Public Class frmEditQueryMultiValues

    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditQueryMultiValues"

    ''' <summary>
    ''' Has to be set before any field list can be filled, because FillFields reads its database
    ''' connection and InitForm takes the header button images from it. InitForm returns at once
    ''' while this is Nothing.
    ''' </summary>
    Private _App As clsApplication
    Private _FilterFields As clsFilterFields = Nothing
    Private _FilterEntity As clsEnums.eFilterEntity = Nothing
    ''' <summary>
    ''' Search values per field, keyed by the field's Caption. Each list holds values already
    ''' normalized by AddFilterValue: record IDs, GUIDs in standard form, dd.MM.yyyy dates, range
    ''' expressions such as "&gt;19 AND &lt;51", or raw text with optional * wildcards. The values
    ''' of other fields stay here while the user switches between fields.
    ''' </summary>
    Private _FilterValues As New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Set by InitForm when an existing criterion is edited. While it is not Nothing, RefreshDesign
    ''' locks the field combo.
    ''' </summary>
    Private _QueryBuilderItem As clsQueryBuilderItem = Nothing
    ''' <summary>
    ''' Header buttons of grpWerte, created once by Kopfschaltflaechen_Init. Kopfschaltflaeche_Click
    ''' tells them apart by reference.
    ''' </summary>
    Private _cmdSearchItems As GroupBoxButton = Nothing
    Private _cmdAddItems As GroupBoxButton = Nothing
    Private _cmdRemoveItems As GroupBoxButton = Nothing
    Private _cmdClearItems As GroupBoxButton = Nothing

#Region "Eigenschaften"
#Region "Initialisierung, Kopfschaltflächen"


    Private Property FilterEntity As clsEnums.eFilterEntity
        Get
            Return _FilterEntity
        End Get
        Set(ByVal value As clsEnums.eFilterEntity)
            _FilterEntity = value
        End Set
    End Property

    ''' <summary>
    ''' Created on first read and built from _App as it is at that moment, so Application must be
    ''' assigned first.
    ''' </summary>
    Private ReadOnly Property FilterFields As clsFilterFields
        Get
            If _FilterFields Is Nothing Then _FilterFields = New clsFilterFields(_App)
            Return _FilterFields
        End Get
    End Property

    Public ReadOnly Property SelectedFilterField As clsFilterField
        Get
            Dim ListItemField As ListItem = TryCast(cboSuchfeld.SelectedItem, ListItem)
            If ListItemField Is Nothing Then Return Nothing
            If TypeOf (ListItemField.Tag) Is clsFilterField Then Return CType(ListItemField.Tag, clsFilterField) Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Default property that looks a field up by its caption in the backing _FilterFields and
    ''' yields Nothing when no field matches.
    ''' </summary>
    Default Public ReadOnly Property FilterField(ByVal Caption As String) As clsFilterField
        Get
            Dim _RValue As clsFilterField = _FilterFields.FilterField(Caption)
            If _RValue IsNot Nothing Then Return _RValue Else Return Nothing
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing is ignored, so the current application and the collected values stay. Any
            ' real assignment discards all collected values and the edited item, so nothing from
            ' the previous state carries over.
            If value Is Nothing Then Exit Property
            _App = value
            ' Alle Filter- und Suchwerte löschen
            _FilterValues.Clear()
            _QueryBuilderItem = Nothing
        End Set
    End Property

    Public Property FilterType As clsFilterFields.eFilterType
        Get
            Return FilterFields.FilterType
        End Get
        Set(ByVal value As clsFilterFields.eFilterType)
            ' Setting the same type again does nothing. A new type redraws the header and refills
            ' the field combo, which needs _App and its database.
            If FilterFields.FilterType = value Then Exit Property
            FilterFields.FilterType = value
            RefreshDesign()
            FillFields()
        End Set
    End Property

    Public ReadOnly Property Relation As String
        Get
            ' Either "=" or "<>", the two entries FillFields puts into cboRelation. GetQuery
            ' negates the condition for "<>".
            Return cboRelation.Value.Trim
        End Get
    End Property

    Public ReadOnly Property Query As String
        Get
            ' Returns an empty string instead of an incomplete condition when no real field is
            ' chosen.
            If Not Suchfeld_Valid Then Return "" Else Return GetQuery()
        End Get
    End Property

    ''' <summary>
    ''' False for the placeholder entry or an empty combo. Only the field filter type also needs an
    ''' object behind the entry with a nonzero ID_Field; other filter types accept any entry text.
    ''' </summary>
    Private ReadOnly Property Suchfeld_Valid As Boolean
        Get
            If cboSuchfeld.Text.Trim = "- keine Auswahl -" Then Return False
            If cboSuchfeld.Text.Trim = "" Then Return False
            Select Case FilterType
                Case clsFilterFields.eFilterType.FilterType_Fields
                    If SelectedFilterField Is Nothing Then Return False
                    If SelectedFilterField.ID_Field = 0 Then Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Each read creates the item if needed and gives it a GUID only when it has none, so an edited
    ''' item keeps its identifier. It then overwrites all other members from the current dialog
    ''' state, including a freshly built query. It reads SelectedFilterField.DataType, so it fits
    ''' the OK case, which FormFooter_OKButtonClick returns only when a field is selected.
    ''' </summary>
    Public ReadOnly Property QueryBuilderItem As clsQueryBuilderItem
        Get
            If _QueryBuilderItem Is Nothing Then _QueryBuilderItem = New clsQueryBuilderItem
            With _QueryBuilderItem
                If .GUID_Item.Trim = "" Then .GUID_Item = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.NewGuid.ToString)
                .FieldName = cboSuchfeld.Text
                .FilterTypeText = FilterFields.FilterType_Text
                .FilterType = FilterFields.FilterType
                .DataType = SelectedFilterField.DataType
                .Relation = Relation
                .SearchValues = SelectedFilterValues
                .Query = GetQuery()
            End With
            Return _QueryBuilderItem
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored list itself, so changes made through it go straight into _FilterValues.
    ''' For a field without values it returns a new empty list that is not stored.
    ''' </summary>
    Public ReadOnly Property SelectedFilterValues As List(Of String)
        Get
            If SelectedFilterField Is Nothing Then Return New List(Of String)
            If Not _FilterValues.ContainsKey(SelectedFilterField.Caption) Then Return New List(Of String)
            Return _FilterValues.Item(SelectedFilterField.Caption)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The header buttons must exist before Application is set. Their images are assigned later in
    ''' InitForm because they come from the application's resources.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication,
                   ByVal FilterEntity As clsEnums.eFilterEntity)

        ' This call is required by the designer.
        InitializeComponent()

        Kopfschaltflaechen_Init()

        Me.Application = Application
        Me.FilterEntity = FilterEntity

    End Sub

    ''' <summary>
    ''' Parameterless form for the designer. A caller using it must set Application before InitForm,
    ''' which otherwise returns at once.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Kopfschaltflaechen_Init()

    End Sub

    Private Sub Kopfschaltflaechen_Init()
        ' Guard so the buttons and the click handler are added only once, even if this runs again.
        If _cmdSearchItems IsNot Nothing Then Exit Sub

        _cmdSearchItems = NeuerKopfknopf("Neue Suchwerte hinzufügen")
        _cmdAddItems = NeuerKopfknopf("Neue Suchwerte hinzufügen (Text)")
        _cmdRemoveItems = NeuerKopfknopf("Ausgewählte Suchwerte löschen")
        _cmdClearItems = NeuerKopfknopf("Alle Suchwerte löschen")

        grpWerte.CustomHeaderButtons.Add(_cmdSearchItems)
        grpWerte.CustomHeaderButtons.Add(_cmdAddItems)
        grpWerte.CustomHeaderButtons.Add(_cmdRemoveItems)
        grpWerte.CustomHeaderButtons.Add(_cmdClearItems)

        AddHandler grpWerte.CustomButtonClick, AddressOf Kopfschaltflaeche_Click

    End Sub

    ''' <summary>
    ''' The buttons show only an image, which InitForm supplies; the text serves as the tooltip.
    ''' </summary>
    Private Function NeuerKopfknopf(ByVal Hinweis As String) As GroupBoxButton
        Dim _RValue As New GroupBoxButton
        With _RValue
            .Caption = Hinweis
            .ToolTip = Hinweis
            .UseCaption = False
            .UseImage = True
            .Visible = True
        End With
        Return _RValue

    End Function

    ''' <summary>
    ''' Routes a header click by comparing the clicked button with the four stored instances. Any
    ''' other header button is ignored.
    ''' </summary>
    Private Sub Kopfschaltflaeche_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub
        ' Je nach Button entsprechende Aktion ausführen
        If e.Button Is _cmdSearchItems Then
            SuchwerteAuswaehlen()
        ElseIf e.Button Is _cmdAddItems Then
            SuchwerteEingeben()
        ElseIf e.Button Is _cmdRemoveItems Then
            SuchwerteEntfernen()
        ElseIf e.Button Is _cmdClearItems Then
            SuchwerteLeeren()
        End If
    End Sub

#End Region
''' <summary>
''' Switching the field redraws the value list from _FilterValues for the new caption. The values of
''' the previous field stay stored.
''' </summary>
Private Sub cboSuchfeld_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSuchfeld.SelectedIndexChanged
        FillValues()
    End Sub

    ''' <summary>
    ''' The call expected after construction. Setting FilterType may already rebuild the field combo
    ''' if the type differs from the current one. The title and all stored values are then reset
    ''' before the field is selected and the edited item's values are copied in.
    ''' </summary>
    Public Sub InitForm(ByVal FilterType As clsFilterFields.eFilterType,
                        Optional ByVal NewQueryBuilderItem As clsQueryBuilderItem = Nothing,
                        Optional ByVal FilterFieldCaption As String = "")
        If _App Is Nothing Then Exit Sub
        _cmdSearchItems.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.search)
        _cmdAddItems.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Add)
        _cmdRemoveItems.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.delete)
        _cmdClearItems.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.objects_incollection)

        Me.FilterType = FilterType
        _QueryBuilderItem = NewQueryBuilderItem
        Me.Text = If(NewQueryBuilderItem Is Nothing, "Filterkriterium hinzufügen", "Filterkriterium bearbeiten")
        ' Alle Filter- und Suchwerte löschen
        _FilterValues.Clear()
        ' When editing, the item's FieldName serves as the caption that selects its field in the
        ' combo.
        If _QueryBuilderItem IsNot Nothing Then
            FillFields(_QueryBuilderItem.FieldName)
        Else
            FillFields(FilterFieldCaption)

        End If
        If _QueryBuilderItem IsNot Nothing Then
            If _FilterValues.ContainsKey(_QueryBuilderItem.FieldName) Then _FilterValues.Remove(_QueryBuilderItem.FieldName)
            ' The dictionary is keyed by the field caption. FieldName was taken from the caption
            ' text when the item was built, so it finds the same entry. A copy of the item's list
            ' is stored, so a cancelled dialog leaves the item's SearchValues unchanged.
            _FilterValues.Add(_QueryBuilderItem.FieldName, New List(Of String)(_QueryBuilderItem.SearchValues))
        End If
        ' Besides showing the copied values, this call runs RefreshDesign, which disables the
        ' field combo again after FillFields enabled it.
        FillValues()

    End Sub

    ''' <summary>
    ''' Normalizes one raw input for the field with the given caption and stores it. Returns True
    ''' when a value was added or was already present, and False when the input yields nothing or
    ''' the field is unknown. Example for a db_Integer field: the input is either an ID, looked up
    ''' in the ValueMember column, or a display text, looked up in the DisplayMember column. In both
    ''' cases the ID of the first matching row is stored, and input that matches no row adds
    ''' nothing.
    ''' </summary>
    Private Function AddFilterValue(ByVal Value As String, ByVal Caption As String) As Boolean
        Dim _FilterField As clsFilterField
        Dim _FilterValues As List(Of String)
        Dim _DataRows() As DataRow = Nothing
        Dim _Value As String = ""
        Dim _Relation As String = ""
        Try
            AddFilterValue = False
            _FilterField = FilterField(Caption)
            If _FilterField Is Nothing Then
                AddFilterValue = False
                Exit Function
            End If
            ' Muster anpassen
            If Me._FilterValues.ContainsKey(_FilterField.Caption) Then
                _FilterValues = Me._FilterValues.Item(_FilterField.Caption)
                Me._FilterValues.Remove(_FilterField.Caption)
            Else
                _FilterValues = New List(Of String)
            End If
            ' Muster hinzufügen
            Select Case _FilterField.DataType
                Case clsEnums.eDataType.db_Integer
                    ' Das Suchfeld hat den Inhalt ID_xyz
                    ' Der Nutzer hat einen bereits im Vorschlagsfenster verfügbaren Eintrag ausgewählt.
                    ' Damit enthält Value nur die ID des Feldes.
                    If _Value = "" Then
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                            ' A numeric input is compared unquoted against the ID column.
                            _DataRows = _FilterField.DataTable.Select(_FilterField.ValueMember & "=" & Value.Trim)
                        End If
                        If _DataRows IsNot Nothing Then
                            If _DataRows.Length > 0 Then _Value = _DataRows(0).Item(_FilterField.ValueMember)
                        End If
                    End If
                    ' Auch der ValueString kann geändert sein, wenn er mit dem DislabeString kollidiert.
                    If _Value = "" Then
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                            ' A non-numeric input is treated as display text, with single quotes
                            ' doubled for the DataTable filter expression.
                            _DataRows = _FilterField.DataTable.Select(_FilterField.DisplayMember & "='" & Value.Trim.Replace("'", "''") & "'")
                        End If
                        If _DataRows IsNot Nothing Then
                            If _DataRows.Length > 0 Then _Value = _DataRows(0).Item(_FilterField.ValueMember)
                        End If
                    End If

                Case clsEnums.eDataType.db_Guid
                    ' Das Suchfeld hat den Inhalt einer GUID.
                    ' Der Nutzer hat einen bereits im Vorschlagsfenster verfügbaren Eintrag ausgewählt.
                    ' Damit enthält Value nur die GUID des Feldes.
                    If _Value = "" Then
                        If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Value) Then
                            ' The GUID is written in the form the DataTable comparison needs for
                            ' the current DBMS. The stored value is converted back to the standard
                            ' GUID format, so a lookup by GUID and a lookup by display text give
                            ' the same string for the same record.
                            _DataRows = _FilterField.DataTable.Select(_FilterField.ValueMember & "='" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(Value, Application.Database.DBMS) & "'")
                        End If
                        If _DataRows IsNot Nothing Then
                            If _DataRows.Length > 0 Then _Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRows(0).Item(_FilterField.ValueMember), "")).ToString)
                        End If
                    End If
                    ' Auch der ValueString kann geändert sein, wenn er mit dem DislabeString kollidiert.
                    If _Value = "" Then
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                            _DataRows = _FilterField.DataTable.Select(_FilterField.DisplayMember & "='" & Value.Trim.Replace("'", "''") & "'")
                        End If
                        If _DataRows IsNot Nothing Then
                            If _DataRows.Length > 0 Then _Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRows(0).Item(_FilterField.ValueMember), "")).ToString)
                        End If
                    End If

                ' Numbers are stored unchanged. Otherwise the first of <, > or - found in the
                ' input, checked in that order, decides the range form. Examples: "< 20" gives
                ' "<20", "> 20" gives ">20", "20 - 50" gives ">19 AND <51", "- 50" gives "<51",
                ' and "20 -" gives ">19". Bounds are shifted by one so that the strict comparisons
                ' include the typed limits. Input that fits none of these forms adds nothing.
                Case clsEnums.eDataType.db_twinteger
                    ' Twinteger ist IMMER zahlenden als ID codiert.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        _Value = Value.ToString
                    Else
                        _Relation = ""
                        If _Relation = "" And Value.Contains("<") Then _Relation = "<"
                        If _Relation = "" And Value.Contains(">") Then _Relation = ">"
                        If _Relation = "" And Value.Contains("-") Then _Relation = "-"
                        If _Relation.Trim <> "" Then
                            Dim _words() As String = Split(Value.Trim, _Relation)
                            Select Case _Relation
                                Case "<"
                                    If _words.Length > 1 Then
                                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_words(1).Trim) Then _Value = "<" & _words(1).Trim
                                    End If
                                Case ">"
                                    If _words.Length > 1 Then
                                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_words(1).Trim) Then _Value = ">" & _words(1).Trim
                                    End If
                                Case "-"
                                    If _words.Length = 1 Then
                                        ' Wildcardlose Eingabe
                                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_words(0).Trim) Then _Value = ">" & CInt(_words(0).Trim) - 1
                                    ElseIf _words.Length = 2 Then
                                        ' Wildcard in Eingabe
                                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_words(0).Trim) And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_words(1).Trim) Then
                                            _Value = ">" & CInt(_words(0).Trim) - 1 & " AND <" & CInt(_words(1).Trim) + 1
                                        ElseIf NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_words(0).Trim) = False And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_words(1).Trim) Then
                                            _Value = "<" & CInt(_words(1).Trim) + 1
                                        ElseIf NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_words(0).Trim) And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_words(1).Trim) = False Then
                                            _Value = ">" & CInt(_words(0).Trim) - 1
                                        End If
                                    End If

                            End Select
                        End If
                    End If

                Case clsEnums.eDataType.db_timespan
                    ' Any input that IsDate accepts under the current culture is stored as
                    ' dd.MM.yyyy, the form GetQuery quotes into the condition.
                    If IsDate(Value.Trim) Then
                        _Value = CDate(Value.Trim).ToString("dd.MM.yyyy")
                    End If

                Case clsEnums.eDataType.db_String
                    ' Strings sind immer character
                    _Value = Value

            End Select

            ' Exact duplicates are not stored twice. The list goes back under the caption even
            ' when nothing was added.
            If _Value.Trim <> "" Then
                If Not _FilterValues.Contains(_Value) Then _FilterValues.Add(_Value)
                AddFilterValue = True
            End If
            Me._FilterValues.Add(_FilterField.Caption, _FilterValues)
            Exit Function
        Catch ex As Exception
            ' On an error, the list taken out above is restored, so the field's earlier values are
            ' not lost.
            If _FilterField IsNot Nothing AndAlso _FilterValues IsNot Nothing AndAlso Not Me._FilterValues.ContainsKey(_FilterField.Caption) Then Me._FilterValues.Add(_FilterField.Caption, _FilterValues)
        End Try
        AddFilterValue = False

    End Function

    ''' <summary>
    ''' Counterpart to AddFilterValue. IDs and GUIDs are resolved against the field's table in the
    ''' same way, so the string removed is the one AddFilterValue would have stored for that input.
    ''' Range, date and text values are removed exactly as given. SuchwerteEntfernen passes the
    ''' stored value from the list item's Tag.
    ''' </summary>
    Private Sub RemoveFilterValue(ByVal Value As String,
                                  ByVal Caption As String)
        Dim _FilterField As clsFilterField
        Dim _FilterValues As List(Of String)
        Dim _DataRows() As DataRow = Nothing
        Dim _Value As String = ""
        _FilterField = FilterField(Caption)
        If _FilterField Is Nothing Then Exit Sub
        ' Muster anpassen
        If Me._FilterValues.ContainsKey(_FilterField.Caption) Then
            _FilterValues = Me._FilterValues.Item(_FilterField.Caption)
            Me._FilterValues.Remove(_FilterField.Caption)
        Else
            _FilterValues = New List(Of String)
        End If
        Select Case _FilterField.DataType
            Case clsEnums.eDataType.db_Integer
                ' Das Suchfeld hat den Inhalt ID_xyz
                ' Der Nutzer hat einen bereits im Vorschlagsfenster verfügbaren Eintrag ausgewählt.
                ' Damit enthält Value nur die ID des Feldes.
                If _Value = "" Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        _DataRows = _FilterField.DataTable.Select(_FilterField.ValueMember & "=" & Value.Trim)
                    End If
                    If _DataRows IsNot Nothing Then
                        If _DataRows.Length > 0 Then _Value = _DataRows(0).Item(_FilterField.ValueMember)
                    End If
                End If
                ' Auch der ValueString kann geändert sein, wenn er mit dem DislabeString kollidiert.
                If _Value = "" Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        _DataRows = _FilterField.DataTable.Select(_FilterField.DisplayMember & "='" & Value.Trim.Replace("'", "''") & "'")
                    End If
                    If _DataRows IsNot Nothing Then
                        If _DataRows.Length > 0 Then _Value = _DataRows(0).Item(_FilterField.ValueMember)
                    End If
                End If

            Case clsEnums.eDataType.db_Guid
                ' Das Suchfeld hat den Inhalt einer GUID.
                ' Der Nutzer hat einen bereits im Vorschlagsfenster verfügbaren Eintrag ausgewählt.
                ' Damit enthält Value nur die GUID des Feldes.
                If _Value = "" Then
                    If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Value) Then
                        _DataRows = _FilterField.DataTable.Select(_FilterField.ValueMember & "='" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(Value, Application.Database.DBMS) & "'")
                    End If
                    If _DataRows IsNot Nothing Then
                        If _DataRows.Length > 0 Then _Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRows(0).Item(_FilterField.ValueMember), "")).ToString)
                    End If
                End If
                ' Auch der ValueString kann geändert sein, wenn er mit dem DislabeString kollidiert.
                If _Value = "" Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        _DataRows = _FilterField.DataTable.Select(_FilterField.DisplayMember & "='" & Value.Trim.Replace("'", "''") & "'")
                    End If
                    If _DataRows IsNot Nothing Then
                        If _DataRows.Length > 0 Then _Value = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_DataRows(0).Item(_FilterField.ValueMember), "")).ToString)
                    End If
                End If


            Case clsEnums.eDataType.db_String, clsEnums.eDataType.db_twinteger, clsEnums.eDataType.db_timespan
                ' Strings sind immer character
                _Value = Value

        End Select

        If _Value.Trim <> "" Then
            If _FilterValues.Contains(_Value) Then _FilterValues.Remove(_Value)
        End If
        Me._FilterValues.Add(_FilterField.Caption, _FilterValues)

    End Sub

    ''' <summary>
    ''' Drops the whole entry for the field; SelectedFilterValues then returns a new empty list.
    ''' </summary>
    Private Sub ClearFilterValues(ByVal Caption As String)
        Dim _FilterField As clsFilterField = FilterField(Caption)
        If _FilterField Is Nothing Then Exit Sub
        ' Muster anpassen
        If Me._FilterValues.ContainsKey(_FilterField.Caption) Then
            Me._FilterValues.Remove(_FilterField.Caption)
        End If
    End Sub

    ''' <summary>
    ''' Resets the relation to "=" and rebuilds the field combo from FilterFields. The placeholder
    ''' entry is added only when there is more than one field, and it is preselected. A field whose
    ''' trimmed caption matches the given one case-insensitively, or the only field, replaces that
    ''' choice. Example: with the fields "Art" and "Ort" and the caption " ort", the combo holds
    ''' three entries and "Ort" is selected.
    ''' </summary>
    Private Sub FillFields(Optional ByVal SelectedFilterFieldCaption As String = "")
        Dim NewItem As ListItem = Nothing
        Dim ItemSelected As ListItem = Nothing
        ' Datenbankverbindung und Datenstruktur prüfen
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' Relation setzen, verhindert einen Fehler beim Anmelden
        With cboRelation
            .Clear()
            .AddItem("=", "gleich", "", Nothing)
            .AddItem("<>", "ungleich", "", Nothing)
            .Value = "="
            .Enabled = True
        End With

        With cboSuchfeld.Properties

            .Items.Clear()
            If FilterFields.FilterFields.Count > 1 Then
                NewItem = New ListItem("- keine Auswahl -")
                NewItem.Tag = Nothing
                .Items.Add(NewItem)
                ItemSelected = NewItem
            End If

            For w As Integer = 0 To FilterFields.FilterFields.Count - 1
                NewItem = New ListItem(FilterFields.FilterFields.Item(w).Caption)
                NewItem.Tag = FilterFields.FilterFields.Item(w)
                .Items.Add(NewItem)
                If _
                    FilterFields.FilterFields.Item(w).Caption.Trim.ToLower = SelectedFilterFieldCaption.Trim.ToLower _
                    Or FilterFields.FilterFields.Count = 1 _
                Then
                    ItemSelected = NewItem
                End If

            Next

            .Sorted = True

        End With

        ' The entry is selected by reference, so the sorting above does not change which entry is
        ' chosen.
        cboSuchfeld.SelectedItem = ItemSelected
        cboSuchfeld.Enabled = True

    End Sub

    ''' <summary>
    ''' Rebuilds lstSearchValues from the selected field's stored values. Each entry shows readable
    ''' text but keeps the stored value in its Tag, which SuchwerteEntfernen uses for removal. IDs
    ''' and GUIDs are shown through GetDisplayValue and fall back to the raw value when that returns
    ''' nothing. Stored entries that fail the ID or GUID type check are not listed, and without a
    ''' selected field the list is only cleared.
    ''' </summary>
    Public Sub FillValues()
        Dim _FilterValues As List(Of String)
        Dim _DataRows() As DataRow = Nothing
        Dim _Value As String = ""
        Dim _ValueDisplay As String = ""

        lstSearchValues.Items.Clear()
        If SelectedFilterField Is Nothing Then Exit Sub

        ' Runs on every redraw, so the relation combo and the search button follow the current
        ' field.
        RefreshDesign()

        _FilterValues = SelectedFilterValues
        For Each FilterValue As String In _FilterValues
            _Value = ""
            Select Case SelectedFilterField.DataType
                Case clsEnums.eDataType.db_Integer
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(FilterValue) = False Then Continue For
                    _ValueDisplay = SelectedFilterField.GetDisplayValue(FilterValue)
                    If _ValueDisplay.Trim = "" Then _ValueDisplay = FilterValue
                Case clsEnums.eDataType.db_Guid
                    If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(FilterValue) Then Continue For
                    _ValueDisplay = SelectedFilterField.GetDisplayValue(FilterValue)
                    If _ValueDisplay.Trim = "" Then _ValueDisplay = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(FilterValue)
                Case clsEnums.eDataType.db_twinteger
                    _ValueDisplay = FilterValue
                Case clsEnums.eDataType.db_String
                    _ValueDisplay = FilterValue
                Case clsEnums.eDataType.db_timespan
                    _ValueDisplay = FilterValue
            End Select

            ' Eintrag ala Listitem erzeugen
            Dim _NewItem As New ListItem(_ValueDisplay)
            ' SearchTag erzeugen.
            _NewItem.Tag = FilterValue
            ' Eintrag hinzufügen
            lstSearchValues.Items.Add(_NewItem)


        Next
        lstSearchValues.Refresh()
    End Sub

    ''' <summary>
    ''' Adjusts the controls to the current state. The field combo is editable only for a new
    ''' criterion, the header text follows the filter type, and the pick-from-list button appears
    ''' only for fields whose DatasetType ranks above NeverShow.
    ''' </summary>
    Private Sub RefreshDesign()
        Me.cboSuchfeld.Enabled = _QueryBuilderItem Is Nothing

        Select Case FilterType
            Case clsFilterFields.eFilterType.FilterType_BatData
                Root.Text = "Nach BatBase-Daten filtern"
            Case clsFilterFields.eFilterType.FilterType_Objects
                Root.Text = "Nach Beobachtungsdaten filtern"
        End Select
        If SelectedFilterField IsNot Nothing Then
            _cmdSearchItems.Visible = SelectedFilterField.DatasetType > clsComboBoxDatasets.eComboDatasetTyp.NeverShow
            ' The relation is forced to "=" and locked for range and date fields. GetQuery joins
            ' their range conditions with OR in any case.
            Select Case SelectedFilterField.DataType
                Case clsEnums.eDataType.db_twinteger
                    cboRelation.Value = "="
                    cboRelation.Enabled = False
                Case clsEnums.eDataType.db_timespan
                    cboRelation.Value = "="
                    cboRelation.Enabled = False
                Case Else
                    cboRelation.Enabled = True
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Builds the WHERE fragment for the selected field from two parts: an IN list of exact values
    ''' and a chain of LIKE or range conditions. With "&lt;&gt;" the IN list is negated, and the
    ''' LIKE conditions are negated and joined with AND. Example on SQL Server for a text field Name
    ''' with the values "Meier" and "Sch*": "=" gives (Name IN ('Meier') OR UPPER(Name) LIKE
    ''' UPPER('Sch%')), and "&lt;&gt;" gives (NOT Name IN ('Meier') AND NOT UPPER(Name) LIKE
    ''' UPPER('Sch%')). Any exception yields an empty string.
    ''' </summary>
    Private Function GetQuery() As String
        ' Where-Kondition aufbauen
        Dim _ValueString As New System.Text.StringBuilder
        Dim _LikeString As New System.Text.StringBuilder
        Dim _Query As New System.Text.StringBuilder
        Dim _WhereString As String
        Try
            ' A field without values gives an empty string, not empty parentheses.
            If SelectedFilterValues.Count = 0 Then Return ""
            With SelectedFilterValues
                Select Case SelectedFilterField.DataType
                    Case clsEnums.eDataType.db_Guid
                        For Each Value As String In SelectedFilterValues
                            If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Value.Trim) Then Continue For
                            ' Values that do not pass the type check are skipped here, and the
                            ' same applies to the other data types below, except range values.
                            If _ValueString.ToString.Trim <> "" Then _ValueString.Append(",")
                            ' The library function formats each GUID for the connected database
                            ' before it joins the list.
                            _ValueString.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Value.Trim, _App.Database.OLEDBConnection, ",", True))
                        Next
                    Case clsEnums.eDataType.db_Integer
                        For Each Value As String In SelectedFilterValues
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value.Trim) Then Continue For
                            If _ValueString.ToString.Trim <> "" Then _ValueString.Append(",")
                            _ValueString.Append(Value.Trim)
                        Next
                    Case clsEnums.eDataType.db_timespan
                        For Each Value As String In SelectedFilterValues
                            If Not IsDate(Value.Trim) Then Continue For
                            If _ValueString.ToString.Trim <> "" Then _ValueString.Append(",")
                            ' Dates are quoted in dd.MM.yyyy form.
                            _ValueString.Append("'" & CDate(Value.Trim).ToString("dd.MM.yyyy") & "'")
                        Next
                    Case clsEnums.eDataType.db_String
                        For Each Value As String In SelectedFilterValues
                            ' Leerzeichen löschen
                            Value = Value.Replace("*", "%").Trim
                            If Value.Contains("%") Then
                                ' Like darstellen!
                                ' Like ist generell case-sensitiv. Um unabhängig vom DBMS überall auch 
                                ' Gross- und Kleinbuchstaben sowie Buchstaben und Zahlen zu relationieren, 
                                ' muss teilweise die UPPER-Methode verwendet werden.
                                ' Es ist zu beachten, dass die UPPER-Methode bei einigen z. B. SQLite 
                                ' Datettypen nicht funktioniert. Deshalb auch hier ein Exkurs nach DBMS.
                                If Relation.Trim = "<>" Then
                                    ' Like negieren!
                                    If _LikeString.ToString.Trim <> "" Then _LikeString.Append(" AND ")
                                    ' On Access and SQL Server both sides go through UPPER; every
                                    ' other DBMS gets a plain LIKE.
                                    Select Case _App.Database.DBMS
                                        Case Standard.BaseClasses.Enums.eDBMS.OLEDB_Access, Standard.BaseClasses.Enums.eDBMS.SQLServer
                                            ' When FieldName holds the #queryvalue# token, the
                                            ' LIKE clause replaces the token instead of being
                                            ' appended, and UPPER wraps the text before the token.
                                            ' Example: a FieldName of "X#queryvalue#" with the
                                            ' value "A%" gives NOT UPPER(X) LIKE UPPER('A%').
                                            If SelectedFilterField.FieldName.Contains("#queryvalue#") Then
                                                _LikeString.Append(
                                                    "NOT UPPER(" & SelectedFilterField.FieldName.Replace(
                                                                      "#queryvalue#",
                                                                      ") LIKE UPPER('" & Value.Replace("'", "''") & "')"
                                                                  ))
                                            Else
                                                _LikeString.Append(
                                                    "NOT UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER('" & Value.Replace(
                                                        "'",
                                                        "''"
                                                    ) & "')"
                                                )
                                            End If

                                        Case Else
                                            If SelectedFilterField.FieldName.Contains("#queryvalue#") Then
                                                _LikeString.Append(
                                                    "NOT " & SelectedFilterField.FieldName.Replace(
                                                                 "#queryvalue#",
                                                                 " LIKE '" & Value.Replace("'", "''") & "'"
                                                             ))
                                            Else
                                                _LikeString.Append(
                                                    "NOT " & SelectedFilterField.FieldName & " LIKE '" & Value.Replace(
                                                        "'",
                                                        "''"
                                                    ) & "'")
                                            End If
                                    End Select

                                Else
                                    ' Like ist positiv.
                                    If _LikeString.ToString.Trim <> "" Then _LikeString.Append(" OR ")
                                    Select Case _App.Database.DBMS
                                        Case Standard.BaseClasses.Enums.eDBMS.OLEDB_Access, Standard.BaseClasses.Enums.eDBMS.SQLServer
                                            If SelectedFilterField.FieldName.Contains("#queryvalue#") Then
                                                _LikeString.Append(
                                                    "UPPER(" & SelectedFilterField.FieldName.Replace(
                                                                   "#queryvalue#",
                                                                   ") LIKE UPPER('" & Value.Replace("'", "''") & "')"
                                                               ))
                                            Else
                                                _LikeString.Append(
                                                    "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER('" & Value.Replace(
                                                        "'",
                                                        "''"
                                                    ) & "')"
                                                )
                                            End If
                                        Case Else
                                            If SelectedFilterField.FieldName.Contains("#queryvalue#") Then
                                                _LikeString.Append(
                                                    SelectedFilterField.FieldName.Replace(
                                                        "#queryvalue#",
                                                        " LIKE '" & Value.Replace("'", "''") & "'"
                                                    ))
                                            Else
                                                _LikeString.Append(
                                                    SelectedFilterField.FieldName & " LIKE '" & Value.Replace(
                                                        "'",
                                                        "''"
                                                    ) & "'")
                                            End If
                                    End Select
                                End If
                            Else
                                ' Keine Wildcards der Wertfilter
                                If _ValueString.ToString.Trim <> "" Then _ValueString.Append(",")
                                ' Exact text values are quoted, with single quotes doubled.
                                _ValueString.Append("'" & Value.Replace("'", "''") & "'")
                            End If
                        Next
                    Case clsEnums.eDataType.db_twinteger
                        For Each Value As String In SelectedFilterValues
                            ' Um später die folgende Behandlung durchzuführen muss die Accesstabelle natürlich wirklich einen Integerwert verwenden.
                            Value = Value.Replace("AND <", "AND " & SelectedFilterField.FieldName & " <")
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value.Trim) Then
                                If _ValueString.ToString.Trim <> "" Then _ValueString.Append(",")
                                _ValueString.Append(Value.Trim)
                            ElseIf Value.Trim <> "" Then
                                If _LikeString.ToString.Trim <> "" Then _LikeString.Append(" OR ")
                                _LikeString.Append("(" & SelectedFilterField.FieldName & " " & Value.Trim & ")")
                            End If
                        Next

                End Select

                ' With the #queryvalue# token, the IN clause replaces the token inside FieldName;
                ' otherwise it is appended to the field name.
                If SelectedFilterField.FieldName.ToLower.Contains("#queryvalue#") Then
                    If _ValueString.ToString.Trim <> "" Then
                        If Relation.Trim = "<>" Then
                            _Query.Append(
                                "NOT " &
                                SelectedFilterField.FieldName.Replace("#queryvalue#", " IN (" & _ValueString.ToString.Trim & ")")
                            )
                        Else
                            _Query.Append(
                                SelectedFilterField.FieldName.Replace("#queryvalue#", " IN (" & _ValueString.ToString.Trim & ")")
                            )
                        End If
                    End If
                Else
                    If _ValueString.ToString.Trim <> "" Then
                        If Relation.Trim = "<>" Then
                            _Query.Append("NOT " & SelectedFilterField.FieldName & " IN (" & _ValueString.ToString.Trim & ")")
                        Else
                            _Query.Append(SelectedFilterField.FieldName & " IN (" & _ValueString.ToString.Trim & ")")
                        End If
                    End If
                End If

                ' The LIKE part stands alone when there is no IN list.
                If _LikeString.ToString.Trim <> "" Then
                    If _Query.ToString.Trim = "" Then
                        _Query.Append(_LikeString.ToString.Trim)
                    Else
                        If Relation.Trim = "<>" Then
                            ' Negativ, alle ausschließen
                            _Query.Append(" AND " & _LikeString.ToString.Trim)
                        Else
                            ' Positiv, mindestens einer muss zutreffen.
                            _Query.Append(" OR " & _LikeString.ToString.Trim)
                        End If
                    End If
                End If

                ' The parentheses keep an OR inside the fragment from binding with the conditions
                ' it is later combined with.
                Return "(" & _Query.ToString & ")"
            End With
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes with OK only when a field is selected and has at least one stored value. Otherwise it
    ''' reports Cancel, so an OK result implies both.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If SelectedFilterField Is Nothing Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Else
            If SelectedFilterValues.Count = 0 Then
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            Else
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If

    End Sub

#Region "Suchwertschaltflächen"
    ''' <summary>
    ''' Opens a multi-select list over the field's DataTable with ValueMember as the hidden index
    ''' column. It shows DisplayMember plus each of the field's other visible columns once, and
    ''' excludes GUID_Parent from searching. Each returned value goes through AddFilterValue, which
    ''' resolves it as an ID or GUID against the same table.
    ''' </summary>
    Private Sub SuchwerteAuswaehlen()
        Using _FrmList As New Standard.Components.Forms.DevEx.frmListSearch("", "")
            Try
                ' Exit Sub inside the Try still runs the Finally and disposes the list form
                ' through Using, so the cursor is reset.
                If SelectedFilterField Is Nothing Then Exit Sub
                If SelectedFilterField.DatasetType = clsComboBoxDatasets.eComboDatasetTyp.NeverShow Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                UseWaitCursor = True

                _App.NetObjects.Functions.SetStyle_ListSearch(_FrmList, _App)
                With _FrmList
                    ' Vorgaben
                    .Datatable = SelectedFilterField.DataTable
                    .IndexColumn = SelectedFilterField.ValueMember
                    .HeaderTitle = SelectedFilterField.Caption & " hinzufügen"
                    ' Optionale Vorgaben
                    .Text = "Suchwerte auswählen"
                    .ShowIndexColumn = False

                    .VisibleColumns.Clear()
                    .VisibleColumns.Add(SelectedFilterField.DisplayMember)
                    .ExcludeSearchColumns.Clear()
                    .ExcludeSearchColumns.Add("GUID_Parent")

                    For Each StandardColumn As String In SelectedFilterField.VisibleColumns
                        If Not .VisibleColumns.Contains(StandardColumn) Then .VisibleColumns.Add(StandardColumn)
                    Next

                    .MultiSelect = True
                End With
                Me.Cursor = Cursors.Default
                If _FrmList.ShowDialog(Me) = DialogResult.OK Then
                    ' Rückgaben verarbeiten
                    If _FrmList.SelectedValues.Count = 0 Then Exit Sub
                    For Each SelectedValue As Object In _FrmList.SelectedValues
                        AddFilterValue(SelectedValue.ToString, SelectedFilterField.Caption)
                    Next
                    FillValues()
                End If
            Finally
                UseWaitCursor = False
                Me.Cursor = Cursors.Default
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Removes each selected entry by the stored value in its Tag, not by its displayed text.
    ''' FillValues clears the list whenever no field is selected, so a selection here implies a
    ''' selected field.
    ''' </summary>
    Private Sub SuchwerteEntfernen()
        If lstSearchValues.SelectedItems.Count = 0 Then Exit Sub
        For Each _ListItem As ListItem In lstSearchValues.SelectedItems.OfType(Of ListItem)

            RemoveFilterValue(_ListItem.Tag, SelectedFilterField.Caption)

        Next
        FillValues()
    End Sub

    Private Sub SuchwerteLeeren()
        ' Does nothing without a selected field, as does SuchwerteEingeben.
        If SelectedFilterField Is Nothing Then Exit Sub
        ClearFilterValues(SelectedFilterField.Caption)
        FillValues()
    End Sub

    ''' <summary>
    ''' Asks for free text with a hint that matches the field's data type, then passes the input to
    ''' AddFilterValue.
    ''' </summary>
    Private Sub SuchwerteEingeben()
        Dim _Message As String = ""
        Dim _Caption As String = ""
        If SelectedFilterField Is Nothing Then Exit Sub
        Select Case SelectedFilterField.DataType
            Case clsEnums.eDataType.db_Guid
                ' Die Eingabemaske auf dem Parameter fragen
                _Caption = "Filterwerte hinzufügen"
                _Message = "Fügen Sie einen oder mehrere Werte zu Ihrem Filter hinzu. " & vbCrLf &
                    "Die einzelnen Werte müssen kommasepariert eingegeben werden." & vbCrLf & vbCrLf &
                    "Sie können neben den konkreten Werten aus den Stammdaten von MultiBaseCS auch deren GUIDs verwenden."
            Case clsEnums.eDataType.db_Integer
                _Caption = "Filterwerte hinzufügen"
                _Message = "Fügen Sie einen oder mehrere Werte zu Ihrem Filter hinzu. " & vbCrLf &
                    "Die einzelnen Werte müssen kommasepariert eingegeben werden." & vbCrLf & vbCrLf &
                    "Sie können neben den konkreten Werten aus den Stammdaten von MultiBaseCS auch deren IDs verwenden."
            Case clsEnums.eDataType.db_String
                _Caption = "Filterwerte hinzufügen"
                _Message = "Fügen Sie einen oder mehrere Werte zu Ihrem Filter hinzu. " & vbCrLf &
                    "Die einzelnen Werte müssen kommasepariert eingegeben werden." & vbCrLf & vbCrLf &
                    "Sie können auch Wildcards (*) für Ihre Filterwerte verwenden."
            Case clsEnums.eDataType.db_twinteger
                _Caption = "Filterwerte hinzufügen"
                _Message = "Fügen Sie einen oder mehrere Werte zu Ihrem Filter hinzu. " & vbCrLf &
                    "Die einzelnen Werte müssen kommasepariert eingegeben werden." & vbCrLf & vbCrLf &
                    "Sie können auch Relationszeichen für Ihre Filterwerte verwenden. " & vbCrLf &
                    "(z. B.: > 20, 20 - 50)"
            Case clsEnums.eDataType.db_timespan
                _Caption = "Filterwerte hinzufügen"
                _Message = "Fügen Sie einen oder mehrere Werte zu Ihrem Filter hinzu. " & vbCrLf &
                    "Die einzelnen Werte müssen kommasepariert eingegeben werden."
        End Select

        Using frmInputExt As New Standard.Components.Forms.DevEx.frmInputExt(_Caption, _Message, "")
            frmInputExt.IsShowCaption = True
            If frmInputExt.ShowDialog(Me) = DialogResult.OK Then
                If frmInputExt.Value.Trim <> "" Then
                    ' Except for text fields, the whole input is tried as one value first. Only when that yields nothing
                    ' is it split at commas and each part added on its own. Example for
                    ' db_twinteger: "> 20, 20 - 50" fails as a whole because "20, 20 - 50" is not
                    ' a number, so it is split into ">20" and ">19 AND <51".
                    If SelectedFilterField.DataType = clsEnums.eDataType.db_String OrElse Not AddFilterValue(frmInputExt.Value.Trim, SelectedFilterField.Caption) Then
                        ' Each comma-separated part is added on its own, so one invalid part does
                        ' not keep the others out.
                        Dim _SearchStrings As String() = frmInputExt.Value.Trim.Split(Convert.ToChar(","))
                        For Each _SearchString As String In _SearchStrings
                            If _SearchString.Trim = "" Then Continue For
                            AddFilterValue(_SearchString.Trim, SelectedFilterField.Caption)
                        Next
                    End If
                    ' The list is redrawn even when no part was accepted.
                    FillValues()
                End If
            End If
        End Using
    End Sub
#End Region

End Class
End Namespace
