' Edits a single search condition: the user picks a search field in cboSuchfeld, a relation in
' cboRelation and a value in one of several editors, and the form turns that into query-ready and
' display strings. FilterFields is created on first use from the current application object, and a
' new FilterType is stored there before the design and field list are rebuilt. Suchfeld_Valid
' gates the output, so Query, Suchwert, Suchwert_Text and Suchwert_Int return an empty string when
' no usable field is chosen. The selected field's data type decides which editor is read
' (cboSuchwert, txtSuchwert or dtSuchwert) and how the value is formatted. CheckEmptyValue and
' IsValueValid check those same inputs, and QueryBuilderItem copies the whole current state into
' one kept object.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout


Namespace DevEx
Partial Public Class frmEditQuery
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Private Property FilterEntity As clsEnums.eFilterEntity

    ''' <summary>
    ''' Created on first read and then reused, so it is handed whatever _App holds at that moment.
    ''' Later changes to Application do not recreate it, which means Application should be set
    ''' before anything reads FilterFields or FilterType.
    ''' </summary>
    Private ReadOnly Property FilterFields As clsFilterFields
        Get
            If _FilterFields Is Nothing Then _FilterFields = New clsFilterFields(_App)

            Return _FilterFields
        End Get
    End Property

    ''' <summary>
    ''' Only a ListItem whose Tag is a clsFilterField yields a result. Free text typed into
    ''' cboSuchfeld, or an item carrying any other Tag, gives Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedFilterField As clsFilterField
        Get
            Dim selectedItem As NORNERIO.Standard.Controls.DevEx.ListItem

            selectedItem = TryCast(cboSuchfeld.SelectedItem, NORNERIO.Standard.Controls.DevEx.ListItem)
            If selectedItem Is Nothing Then Return Nothing
            If TypeOf selectedItem.Tag Is clsFilterField Then Return DirectCast(selectedItem.Tag, clsFilterField)

            Return Nothing
        End Get
    End Property


    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Nothing is ignored, so once an application object is set the form keeps it and
            ' callers cannot clear it.
            If value Is Nothing Then Exit Property

            _App = value
        End Set
    End Property

    Public Property FilterType As clsFilterFields.eFilterType
        Get
            Return FilterFields.FilterType
        End Get
        Set(value As clsFilterFields.eFilterType)
            ' Returning early when the type is unchanged avoids rerunning RefreshDesign and
            ' FillFields. Those two run in that order, and only after the new type is stored in
            ' FilterFields.
            If FilterFields.FilterType = value Then Exit Property

            FilterFields.FilterType = value

            RefreshDesign()
            FillFields("")
        End Set
    End Property

    Public ReadOnly Property Query As String
        Get
            ' An unusable field choice yields an empty query without calling GetQuery.
            If Not Suchfeld_Valid Then Return ""

            Return GetQuery()
        End Get
    End Property

    Public ReadOnly Property QueryBuilderItem As clsQueryBuilderItem
        Get
            ' The object is created once and refreshed from the controls on every read.
            If _QueryBuilderItem Is Nothing Then _QueryBuilderItem = New clsQueryBuilderItem

            With _QueryBuilderItem
                ' An identifier is generated only while it is blank, so repeated reads keep the
                ' same GUID_Item.
                If .GUID_Item.Trim = "" Then .GUID_Item = clsGlobalFunctions.FormatGUID_Std(Guid.NewGuid.ToString)
                .FieldName = cboSuchfeld.Text
                .FilterType = FilterFields.FilterType
                .FilterTypeText = FilterFields.FilterType_Text
                ' Without a selected field, DataType keeps whatever value it had from an earlier
                ' read.
                If Not SelectedFilterField Is Nothing Then .DataType = SelectedFilterField.DataType

                .Relation = Relation
                ' The list is cleared first, so after each read it holds exactly one entry: the
                ' display text from Suchwert_Text.
                .SearchValues.Clear()
                .SearchValues.Add(Suchwert_Text)
                .FilterTextBoxValue = Suchwert_Int
                .UseWildcards = IstJa(txtWildcard)
                .UseRefTableValue = IstJa(txtUseRefTableValue)
                .SearchChildArten = IstJa(txtSearchChildArten)
                ' Unlike the Query property, this calls GetQuery without first checking
                ' Suchfeld_Valid.
                .Query = GetQuery()
            End With

            Return _QueryBuilderItem
        End Get
    End Property

    Private ReadOnly Property Suchfeld_Valid As Boolean
        Get
            ' Both the literal placeholder text and an empty entry count as no field chosen.
            If cboSuchfeld.Text.Trim = "- keine Auswahl -" Then Return False
            If cboSuchfeld.Text.Trim = "" Then Return False

            ' Only Basisfilter requires a real clsFilterField with a non-zero ID_Field. Every
            ' other filter type accepts any non-empty field text.
            Select Case FilterType
                Case clsFilterFields.eFilterType.Basisfilter
                    If SelectedFilterField Is Nothing Then Return False
                    If SelectedFilterField.ID_Field = 0 Then Return False

            End Select

            Return True
        End Get
    End Property

    Private ReadOnly Property Suchwerttext As String
        Get
            ' The null-conditional gives Nothing for an empty editor, and concatenating with ""
            ' turns that into an empty string. Callers can therefore call Replace or Trim without
            ' a null check.
            Return txtSuchwert.Value?.ToString & ""
        End Get
    End Property

    Private ReadOnly Property Datumswert As String
        Get
            ' An empty editor and the default DateTime value both mean no date. Otherwise the date
            ' is written as two-digit day, two-digit month and four-digit year separated by
            ' literal dots, and any time part is dropped.
            If dtSuchwert.EditValue Is Nothing Then Return ""

            If dtSuchwert.DateTime = Nothing Then Return ""
            Return dtSuchwert.DateTime.ToString("dd.MM.yyyy")
        End Get
    End Property

    ''' <summary>
    ''' Builds the value as it is inserted into the query text. Numbers get a dot instead of a
    ''' comma, strings are single-quoted with embedded quotes doubled, and GUIDs are passed through
    ''' FormatGUID together with the database connection. For example, 12,5 in a Double field
    ''' becomes 12.5, and O'Neil with wildcards on becomes '%O''Neil%'.
    ''' </summary>
    Public ReadOnly Property Suchwert As String
        Get
            If Not Suchfeld_Valid OrElse SelectedFilterField Is Nothing Then Return ""

            Select Case SelectedFilterField.DataType
                Case clsEnums.eDataType.Liste
                    Return cboSuchwert.Value

                Case clsEnums.eDataType.Double
                    Return cboSuchwert.Value.Replace(",", ".")

                Case clsEnums.eDataType.Currency
                    Return cboSuchwert.Value.Replace(",", ".")

                Case clsEnums.eDataType.Rating
                    Return Suchwerttext.Replace(",", ".")

                Case clsEnums.eDataType.String
                    ' A relation of * forces the % wrapping even when the wildcard option is off.
                    ' Because Or is used, both conditions are evaluated every time.
                    If IstJa(txtWildcard) Or Relation = "*" Then
                        Return "'%" & Suchwerttext.Replace("'", "''") & "%'"
                    Else
                        Return "'" & Suchwerttext.Replace("'", "''") & "'"
                    End If

                Case clsEnums.eDataType.GUID
                    Return clsGlobalFunctions.FormatGUID(Suchwerttext, _App.Database.OLEDBConnection, ",", True)

                Case clsEnums.eDataType.Datum
                    ' When no date is entered, control leaves the Select and reaches the
                    ' empty-string return at the end.
                    If Datumswert <> "" Then Return Datumswert

                Case clsEnums.eDataType.Datumsbereich
                    Return cboSuchwert.Value

                Case clsEnums.eDataType.Zahlenbereich
                    Return cboSuchwert.Value

                Case clsEnums.eDataType.Zeitbereich
                    Return cboSuchwert.Value

                Case clsEnums.eDataType.AutoIncrement
                    ' Quotes and braces are stripped before formatting, so a value typed as '{x}'
                    ' reaches FormatGUID as x.
                    Return clsGlobalFunctions.FormatGUID(cboSuchwert.Value.Replace("'", "").Replace("{", "").Replace("}", "").Trim, _App.Database.OLEDBConnection, ",", True)

                ' Types without their own case, such as Text, read the combo box value and quote
                ' it the same way as a string.
                Case Else
                    If IstJa(txtWildcard) Or Relation = "*" Then
                        Return "'%" & cboSuchwert.Value.Replace("'", "''") & "%'"
                    Else
                        Return "'" & cboSuchwert.Value.Replace("'", "''") & "'"
                    End If
            End Select


            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Human-readable counterpart of Suchwert, stored in QueryBuilderItem.SearchValues. It applies
    ''' no SQL quoting, takes the list's display text for Liste fields, and marks wildcards with *
    ''' instead of %.
    ''' </summary>
    Public ReadOnly Property Suchwert_Text As String
        Get
            If Not Suchfeld_Valid Then Return ""

            Select Case SelectedFilterField.DataType
                Case clsEnums.eDataType.Liste
                    Return cboSuchwert.DisplayText

                Case clsEnums.eDataType.Double
                    ' Non-numeric input for Double or Currency does not return here; it ends in
                    ' the empty string at the bottom.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboSuchwert.Value) Then Return cboSuchwert.Value

                Case clsEnums.eDataType.Currency
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboSuchwert.Value) Then Return cboSuchwert.Value

                Case clsEnums.eDataType.Rating
                    Return txtSuchwert.Text

                Case clsEnums.eDataType.String
                    Return txtSuchwert.Text

                Case clsEnums.eDataType.GUID
                    Return txtSuchwert.Text

                Case clsEnums.eDataType.Datum
                    If Datumswert <> "" Then Return Datumswert

                Case clsEnums.eDataType.Datumsbereich
                    Return cboSuchwert.Value

                Case clsEnums.eDataType.Zahlenbereich
                    Return cboSuchwert.Value

                Case clsEnums.eDataType.Zeitbereich
                    Return cboSuchwert.Value

                ' For example, abc with wildcards on, or with relation *, gives *abc*.
                Case Else
                    If IstJa(txtWildcard) Or Relation = "*" Then
                        Return "*" & cboSuchwert.Value & "*"
                    Else
                        Return cboSuchwert.Value
                    End If

            End Select


            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Returns the raw editor content without quoting or comma conversion, and this is stored as
    ''' FilterTextBoxValue. Only GUID fields are reformatted, and an empty date falls through to the
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property Suchwert_Int As String
        Get
            If Not Suchfeld_Valid Then Return ""

            Select Case SelectedFilterField.DataType
                Case clsEnums.eDataType.Liste
                    Return cboSuchwert.Value

                Case clsEnums.eDataType.Double
                    Return cboSuchwert.Value

                Case clsEnums.eDataType.Currency
                    Return cboSuchwert.Value

                Case clsEnums.eDataType.Rating
                    Return Suchwerttext

                Case clsEnums.eDataType.String
                    Return Suchwerttext

                Case clsEnums.eDataType.GUID
                    Return clsGlobalFunctions.FormatGUID(Suchwerttext, _App.Database.OLEDBConnection, ",", True)

                Case clsEnums.eDataType.Datum
                    If Datumswert <> "" Then Return Datumswert

                Case clsEnums.eDataType.Datumsbereich
                    Return cboSuchwert.Value

                Case clsEnums.eDataType.Zahlenbereich
                    Return cboSuchwert.Value

                Case clsEnums.eDataType.Zeitbereich
                    Return cboSuchwert.Value

                Case Else
                    Return cboSuchwert.Value
            End Select


            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The value is trimmed so that checks such as Relation = "*" in the value builders still match
    ''' when the entry has surrounding spaces.
    ''' </summary>
    Public ReadOnly Property Relation As String
        Get
            Return cboRelation.Value.Trim
        End Get
    End Property

    ''' <summary>
    ''' Confirms that the editor for the selected field's type holds something, and tells the user
    ''' when it does not. Returns False when no field is selected, when a required value is missing,
    ''' or when the user declines to search without a value. Types not listed below always pass.
    ''' </summary>
    Private Function CheckEmptyValue() As Boolean
        If SelectedFilterField Is Nothing Then Return False

        Select Case SelectedFilterField.DataType
            Case clsEnums.eDataType.Double, clsEnums.eDataType.Currency
                If Suchwert.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Suchwert angegeben", "Bitte geben Sie einen Suchwert an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Return False
                End If

            Case clsEnums.eDataType.Datum
                If Datumswert = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Datum angegeben", "Bitte geben Sie ein Datum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Return False
                End If

            Case clsEnums.eDataType.String, clsEnums.eDataType.Rating, clsEnums.eDataType.GUID
                ' A blank entry, or the word NULL in any letter case, counts as empty. Only a Yes
                ' answer lets the search go ahead.
                If Suchwerttext.Trim = "" Or Suchwerttext.Trim.ToUpper = "NULL" Then
                    If Not clsTaskDialog.ZeigeMeldung(Nothing, "Ohne Suchwert suchen?", "Sie haben keinen Suchwert ausgewählt." & vbNewLine & vbNewLine &
                                    "Möchten Sie die Suche trotzdem ausführen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        Return False
                    End If
                End If

            Case clsEnums.eDataType.Text
                If Suchwert.Trim = "" Then
                    If Not clsTaskDialog.ZeigeMeldung(Nothing, "Ohne Suchwert suchen?", "Sie haben keinen Suchwert angegeben." & vbNewLine & vbNewLine &
                                    "Möchten Sie die Suche trotzdem ausführen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        Return False
                    End If
                End If

            ' Ranges are checked through BetweenValue1 and BetweenValue2, so an entry that does
            ' not split into exactly two parts fails here.
            Case clsEnums.eDataType.Datumsbereich
                If Not IsDate(BetweenValue1()) Or Not IsDate(BetweenValue2()) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Zeitraum unvollständig", "Bitte geben Sie ein Start- und ein Enddatum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Return False
                End If

            Case clsEnums.eDataType.Zahlenbereich
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BetweenValue1) Or Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BetweenValue2) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Bereich unvollständig", "Bitte geben Sie einen Start- und einen Endwert an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Return False
                End If

            Case clsEnums.eDataType.Zeitbereich
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BetweenValue1) Or Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BetweenValue2) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Bereich unvollständig", "Bitte geben Sie einen Start- und einen Endwert an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Return False
                End If

            Case clsEnums.eDataType.AutoIncrement
                ' Here Suchwert is the FormatGUID result, so the warning appears whenever that
                ' result is blank.
                If Suchwert.Trim = "" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige GUID", "Sie haben keine gültige GUID angegeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Return False
                End If

        End Select

        Return True
    End Function

    ''' <summary>
    ''' Checks the format of the value rather than its presence. Only Double and Currency show a
    ''' message; the other types return False without one. The numeric checks run on Suchwert,
    ''' meaning after the comma has been replaced by a dot.
    ''' </summary>
    Private Function IsValueValid() As Boolean
        If SelectedFilterField Is Nothing Then Return False

        Select Case SelectedFilterField.DataType
            Case clsEnums.eDataType.Double
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Suchwert) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein numerischer Suchwert", "Bitte geben Sie einen numerischen Suchwert an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Return False
                End If

            Case clsEnums.eDataType.Currency
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Suchwert) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein numerischer Suchwert", "Bitte geben Sie einen numerischen Suchwert an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Return False
                End If

            Case clsEnums.eDataType.Rating
                ' An empty rating is allowed, but a non-empty rating must be numeric after the
                ' comma-to-dot conversion.
                If Suchwert.Trim = "" Then Return True

                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Suchwert) Then Return False

            Case clsEnums.eDataType.Datum
                If Datumswert = "" Then Return False

            Case clsEnums.eDataType.Datumsbereich
                If Not IsDate(BetweenValue1()) Then Return False
                If Not IsDate(BetweenValue2()) Then Return False

            Case clsEnums.eDataType.Zahlenbereich
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BetweenValue1()) Then Return False
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BetweenValue2()) Then Return False

            Case clsEnums.eDataType.Zeitbereich
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BetweenValue1()) Then Return False
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BetweenValue2()) Then Return False

            Case clsEnums.eDataType.AutoIncrement
                ' The result comes straight from IsGUID, applied to the combo box value with
                ' quotes and braces removed. This is the same cleanup Suchwert performs before
                ' calling FormatGUID.
                Return clsGlobalFunctions.IsGUID(cboSuchwert.Value.Replace("'", "").Replace("{", "").Replace("}", "").Trim)

        End Select

        Return True
    End Function

    ''' <summary>
    ''' Returns the start of a range entry. The value is lower-cased, the word bis becomes a hyphen,
    ''' and the text must split into exactly two parts. For example, 10 bis 20 becomes 10 - 20,
    ''' which gives 10 here and 20 from BetweenValue2.
    ''' </summary>
    Private Function BetweenValue1() As String
        Dim arrBetween As String()
        Dim wert As String

        wert = Suchwert

        wert = wert.ToLower.Replace("bis", "-")

        ' Any extra hyphen produces more than two parts and therefore an empty result. For
        ' example, -5 bis 10 splits into an empty string, 5 and 10.
        arrBetween = wert.Split("-"c, StringSplitOptions.None)
        If arrBetween.Length <> 2 Then Return ""

        Return arrBetween(0).Trim
    End Function

    ''' <summary>
    ''' Returns the end of the range, worked out the same way from a fresh read of Suchwert. Because
    ''' both functions use the same split rule, they agree on when a range entry is incomplete.
    ''' </summary>
    Private Function BetweenValue2() As String
        Dim arrBetween As String()
        Dim wert As String

        wert = Suchwert

        wert = wert.ToLower.Replace("bis", "-")

        arrBetween = wert.Split("-"c, StringSplitOptions.None)
        If arrBetween.Length <> 2 Then Return ""

        Return arrBetween(1).Trim
    End Function

End Class
End Namespace
