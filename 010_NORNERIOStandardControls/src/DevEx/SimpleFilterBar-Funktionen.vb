#Region "Option"

Option Explicit On
Option Strict On

#End Region

#Region "Usings"

Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.Text
Imports NORNERIO.Standard.BaseClasses

#End Region

Namespace DevEx

 Partial Public Class SimpleFilterBar

  ''' <summary>
  ''' Liefert das Suchfeld
  ''' </summary>
  Private Function GewaehltesFeld() As String
    ' An empty string means "search all columns" for GetWhereClause.
    If Me.cboSuchfeld.Text.Trim = cAlleFelder Then Return ""

    Return Me.cboSuchfeld.Text.Trim
  End Function

  ''' <summary>
  ''' Liefert den CaptionText zu einem Spaltennamen
  ''' </summary>
  Private Function GetFieldCaptionText(ByVal ColumnName As String) As String
    ' A caption from FieldCaptions takes precedence. Otherwise the header text is derived from the
    ' column name.
    For Each oKey As String In Me.FieldCaptions.Keys
      If oKey.Trim.ToUpper = ColumnName.Trim.ToUpper Then
        Return FieldCaptions(oKey)
      End If
    Next

    Select Case ColumnName.Trim.ToUpper
      ' These two names are returned unchanged instead of going through GetColumnHeader.
      Case "xWGS84".ToUpper : Return "xWGS84"
      Case "yWGS84".ToUpper : Return "yWGS84"

      Case Else : Return clsFunctions.GetColumnHeader(ColumnName)
    End Select
  End Function

  ''' <summary>
  ''' Sucht den die Spalte zur Überschrift, um dann aus dem Spaltennamen die WHERE-Bedingung zu generieren
  ''' </summary>
  Private Function GetFieldName(FieldCaption As String) As String
    ' Reverse of GetFieldCaptionText. If no caption matches, the text itself is taken as the
    ' column name.
    If FieldCaption.Trim = "" Then Return ""
    For Each oKey As String In Me.FieldCaptions.Keys
      If FieldCaptions(oKey).Trim.ToLower = FieldCaption.Trim.ToLower Then
        Return oKey
      End If
    Next

    Return FieldCaption
  End Function

  ''' <summary>
  ''' Initialisiert die Datentabelle
  ''' </summary>
  ''' <param name="PreserveFilters">Use Filter settings. Will preserve filter selected 
  ''' column and filter text after setting or re-setting the datatable.</param>
  Private Sub InitDataTable(ByVal PreserveFilters As Boolean)
    ' The key "caption|column" sorts the list by caption and keeps two columns with the same
    ' caption from colliding.
    Dim Liste As New SortedList
    Dim ColumnFound As Boolean = False
    Dim FieldCaptionText As String
    Dim LastFieldText As String = ""
    Dim LastFilterText As String = ""

    ' Blocks SetNewFilterInt while the combo and the text are reset, since setting the combo text
    ' can raise SelectedIndexChanged.
    Me._IsLoading = True

    ' Without PreserveFilters both values stay empty, so the search text is cleared and "all
    ' fields" is selected.
    If PreserveFilters = True Then
      LastFieldText = Me.cboSuchfeld.Text.Trim
      LastFilterText = Me.txtSuchtext.Value.Trim
    End If

    Me.cboSuchfeld.Properties.Items.Clear()
    Me.cboSuchfeld.Properties.Items.Add(cAlleFelder)

    If _DataTable Is Nothing Then
      Me.cboSuchfeld.Text = cAlleFelder
      SuchtextSetzen(LastFilterText)
      Me._IsLoading = False
      Exit Sub
    End If

    ' Sortierte Spaltenliste bauen
    For Each oColumn As DataColumn In _DataTable.Columns
      ' Date columns are not offered because no condition is ever built for them.
      If IsColDate(oColumn) = False Then
        Dim IsExcluded As Boolean = False
        For Each excludeColname As String In Me.ExcludeColumns
          If excludeColname.Trim.ToUpper = oColumn.ColumnName.Trim.ToUpper Then
            IsExcluded = True : Exit For
          End If
        Next

        If IsExcluded Then Continue For

        FieldCaptionText = GetFieldCaptionText(oColumn.ColumnName)

        Liste.Add(FieldCaptionText & "|" & oColumn.ColumnName, FieldCaptionText)

        ' The previous field is restored only if a column with the same caption still exists.
        ' Otherwise "all fields" is used.
        If FieldCaptionText.Trim.ToUpper = LastFieldText.Trim.ToUpper Then ColumnFound = True
      End If
    Next

    ' Aufbau der Spaltenliste
    For Each oColumnDef As DictionaryEntry In Liste
      cboSuchfeld.Properties.Items.Add(oColumnDef.Value)
    Next

    ' Vorgegebene Spalte ist nicht vorhanden: Standartspalte einsetzen.
    If ColumnFound Then
      ' Feld war vorhanden
      Me.cboSuchfeld.Text = LastFieldText
    Else
      Me.cboSuchfeld.Text = cAlleFelder
    End If

    ' Sets the text without starting the timer.
    SuchtextSetzen(LastFilterText)

    ' FilterChanged is not raised here. ApplyFilterText or the next input applies the new table.
    Me._IsLoading = False
  End Sub

  ''' <summary>
  ''' Setzt den Suchtext und unterdrückt dabei die Suche.
  ''' </summary>
  Private Sub SuchtextSetzen(ByVal Wert As String)
    ' Aktualisierung auslösen, nicht jedoch die Suche
    Me._UnterdrueckeSuche = True

    Try
      ' Try/Finally resets the flag even if setting the value throws, so later typing still
      ' searches.
      Me.txtSuchtext.Value = Wert
    Finally
      Me._UnterdrueckeSuche = False
    End Try
  End Sub

  ''' <summary>
  ''' Kennzeichen, ob die Spalte numerisch ist. Der Datentyp zählt ebenso zu den 
  ''' numerischen Feldern wie die in der Eigenschaft "NumericFields" definierten.
  ''' </summary>
  Private Function IsColNumeric(ByVal col As DataColumn) As Boolean
    If col Is Nothing Then Return False
    ' Compares full type names, for example "System.Int32".
    If _NumericColumns.Contains(col.DataType.ToString) Then Return True

    Return clsGlobalFunctions.Contains(_NumericFields, col.ColumnName, True)
  End Function

  ''' <summary>
  ''' Kennzeichen, ob die Spalte eine Datumsspalte ist. Die Erkennung erfolgt über System.Date
  ''' </summary>
  Private Function IsColDate(ByVal col As DataColumn) As Boolean
    If col Is Nothing Then Return False

    Dim ColTyp = col.DataType.ToString.Trim.ToLower
    ' Only DateTime counts as a date. Any other type goes on to the text or type-specific
    ' branches.
    If ColTyp = GetType(Date).ToString.Trim.ToLower Then Return True

    Return False
  End Function

  ''' <summary>
  ''' Prüft, ob ein Text eine Zahl darstellt
  ''' </summary>
  Private Function IsZahl(ByVal sText As String) As Boolean
    ' Both the whole text and every single character must pass IsNumber, because the text goes
    ' into the condition without quotes.
    If sText.Trim = "" Then Return False
    If clsGlobalFunctions.IsNumber(sText) = False Then Return False

    ' Jedes Zeichen einzeln prüfen
    For i = 0 To sText.Length - 1
      If clsGlobalFunctions.IsNumber(sText.Substring(i, 1)) = False Then Return False
    Next

    Return True
  End Function

  ''' <summary>
  ''' Gibt den Spaltennamen zurück. Wird xBinding als Datenquelle benutzt,
  ''' wird für xSQL der echte Name zurückgegeben.
  ''' </summary>
  Private Function GetWhereClauseColumnName(ByVal ColumnName As String, ByVal IsUseForDataBase As Boolean) As String
    ' Binding filters use the DataTable names. Only the database form is mapped through
    ' DataBaseFieldNames.
    If IsUseForDataBase = False Then Return ColumnName

    ' Feldnamen anpassen
    For Each oKey As String In DataBaseFieldNames.Keys
      If oKey.Trim.ToLower = ColumnName.Trim.ToLower Then
        Return DataBaseFieldNames(oKey)
      End If
    Next

    Return ColumnName
  End Function

  ''' <summary>
  ''' Gibt einen Spaltennamen zurück.
  ''' </summary>
  ''' <param name="ColumnName">Spalte, die zurückgegeben werden soll.</param>
  ''' <param name="IsUseForDataBase">Kennzeichen, dass der zurückgegebene Wert für die Datenbank entsteht.
  ''' Ist der Parameter als 'False' gesetzt, wird der Spaltenname in eckige Klammern gesetzt.
  ''' Bei 'True' wird der Name in der Datenbank ohne Klammern zurückgegeben.</param>
  Private Function Spalte(ByVal ColumnName As String, ByVal IsUseForDataBase As Boolean) As String
    Dim WhereClauseColumnName As String = GetWhereClauseColumnName(ColumnName, IsUseForDataBase)
    If IsUseForDataBase = True Then Return WhereClauseColumnName

    ' Brackets are the DataView filter syntax for column names and also allow names with blanks.
    Return "[" & WhereClauseColumnName & "]"
  End Function

  ''' <summary>
  ''' Gibt eine Bedingung für die Like-Anweisung zurück
  ''' </summary>
  Private Function LikeMuster(ByVal Wert As String) As String
    ' Wert must already be escaped. Example for "Mai": Keine gives 'Mai', Hinten 'Mai%', Vorn
    ' '%Mai', otherwise '%Mai%'.
    Select Case _WildCardModus
      Case eWildCardModus.Keine : Return "'" & Wert & "'"
      Case eWildCardModus.Hinten : Return "'" & Wert & "%'"
      Case eWildCardModus.Vorn : Return "'%" & Wert & "'"
      Case Else : Return "'%" & Wert & "%'"
    End Select
  End Function

  ''' <summary>
  ''' Wandelt einen Filtertext in einen Booleschen Wert um
  ''' </summary>
  Private Function BooleanWert(ByVal sFilterText As String) As String
    ' Any other text returns "", so the boolean column adds no condition.
    Select Case sFilterText.ToLower.Trim
      Case "ja", "true", "wahr", "1" : Return "1"
      Case "nein", "false", "falsch", "0" : Return "0"
    End Select

    Return ""
  End Function

#Region "Methoden - Where-Klausel Generierung"

  ''' <summary>
  ''' Gibt einen Teil einer WHERE-Bedingung zurück, wenn der Filtertext auf eine Spalte angewendet wird
  ''' </summary>
  ''' <param name="oColumn">Spalte</param>
  ''' <param name="sFilterText">Filter-Text</param>
  ''' <param name="sTextSQL">Filter-Text für Datenbank</param>
  ''' <param name="sTextFilter">Filter-Text für Binding</param>
  ''' <param name="IsUseForDataBase">Kennzeichen, dass die Where-Clausel für die Datenbank verwendet wird.</param>
  Private Function BedingungFuerSpalte(oColumn As DataColumn, ByVal sFilterText As String, ByVal sTextSQL As String, ByVal sTextFilter As String, ByVal IsUseForDataBase As Boolean) As String
    If oColumn Is Nothing Then Return ""

    Dim sSpaltenName As String = Spalte(oColumn.ColumnName, IsUseForDataBase)

    ' Numeric columns accept a number, "<n", ">n" or "a-b". Every branch returns, so they never
    ' reach the LIKE part. Example: "10-20" gives ([Menge] >= 10 AND [Menge] <= 20).
    If IsColNumeric(oColumn) = True Then ' Numerische Felder
      If IsZahl(sFilterText) = True Then

        Return sSpaltenName & " = " & sFilterText
      Else
        Dim Teile As String()
        Dim sText As String

        If sFilterText.StartsWith("<") = True Then ' Kleiner als ...
          sText = sFilterText.Replace("<", "").Trim
          If IsZahl(sText) = True Then
            Return sSpaltenName & " < " & sText
          Else
            Return ""
          End If

        ElseIf sFilterText.StartsWith(">") = True Then ' Größer als ...
          sText = sFilterText.Replace(">", "").Trim
          If IsZahl(sText) = True Then
            Return sSpaltenName & " > " & sText
          Else
            Return ""
          End If

        Else ' Bereiche von ... bis
          Teile = sFilterText.Split(CChar("-"))
          If Teile.Length = 2 AndAlso IsZahl(Teile(0)) AndAlso IsZahl(Teile(1)) Then
            Return "(" & sSpaltenName & " >= " & Teile(0) & " AND " & sSpaltenName & " <= " & Teile(1) & ")"
          End If

          Return ""
        End If
      End If
    End If

    Select Case oColumn.DataType.ToString
      Case GetType(Boolean).ToString
        Dim sText As String = BooleanWert(sFilterText)

        If sText = "" Then
          Return ""
        Else
          ' The binding filter keeps 1/0. The database form uses FormatBoolean, which gives -1 for
          ' true with OLEDB.
          If IsUseForDataBase Then sText = CStr(FormatBoolean(sText))
          Return sSpaltenName & " = " & sText
        End If

      Case GetType(Guid).ToString
        ' Only the 36-character form is accepted. A GUID in braces (38 characters) gives no
        ' condition.
        If sFilterText.Trim.Length <> 36 Then Return ""

        If IsUseForDataBase = True Then
          Return GetWhereClauseColumnName(oColumn.ColumnName, True) & " = " & FormatGUID(sFilterText, DBMS)
        Else
          Return sSpaltenName & " = '" & clsFunctions.EscapeFilterValue(sFilterText) & "'"
        End If

      Case GetType(Byte()).ToString
        ' Binary columns cannot be compared with LIKE.
        Return ""

      Case Else
        ' Date columns never get a condition.
        If IsColDate(oColumn) Then Return ""

        If IsUseForDataBase Then ' xSQL
          Select Case DBMS
            ' dBase and SQLite compare with UPPER on both sides to ignore case. Other systems use
            ' their own LIKE collation.
            Case eDBMS.eDBase, eDBMS.eSQLite ' dBase: Natives SQL zuläßt -> Groß/Kleinschreibung
              Return "UPPER(" & GetWhereClauseColumnName(oColumn.ColumnName, True) & ") LIKE UPPER(" & LikeMuster(sTextSQL) & ")"

            Case Else
              Return GetWhereClauseColumnName(oColumn.ColumnName, True) & " LIKE " & LikeMuster(sTextSQL)
          End Select
        Else ' xBinding
          ' The binding uses the pattern-escaped text, the database the value-escaped text.
          Return sSpaltenName & " LIKE " & LikeMuster(sTextFilter)
        End If
    End Select
  End Function

#End Region

#Region "Methoden - Where-Klausel Generierung"


  ''' <summary>
  ''' Wandelt einen Freitext in eine WHERE-Bedingung um
  ''' </summary>
  ''' <param name="sFilterText">Filter Text</param>
  ''' <param name="sFilterField">Filter Feld</param>
  Private Function GetWhereClause(ByVal sFilterText As String, ByVal sFilterField As String, ByVal IsUseForDataBase As Boolean) As String
    Dim sResult As New StringBuilder
    Dim IsExcluded As Boolean
    Dim sTextSQL As String
    Dim sTextFilter As String
    Dim i As Integer
    Dim sCondition As String

    If _DataTable Is Nothing Then Return ""
    ' Only exactly empty text gives an empty clause. Blank text still builds conditions.
    If sFilterText = "" Then Return ""

    sFilterField = GetFieldName(sFilterField)

    ' Two escapes are needed because the database literal and the DataView LIKE pattern need
    ' different escaping.
    sTextSQL = clsFunctions.EscapeFilterValue(sFilterText)
    sTextFilter = clsFunctions.EscapeFilterPattern(sFilterText)

    ' All fields: the non-empty conditions are joined with OR. Example: "5" with Int column Id and
    ' text column Name gives [Id] = 5 OR [Name] LIKE '%5%'.
    If sFilterField = "" Then
      For i = 0 To Me._DataTable.Columns.Count - 1

        IsExcluded = False

        For Each excludeColname As String In Me.ExcludeColumns
          If excludeColname.Trim.ToUpper = Me._DataTable.Columns(i).ColumnName.Trim.ToUpper Then
            IsExcluded = True : Exit For
          End If
        Next

        If IsExcluded = True Then
          Continue For
        End If

        sCondition = BedingungFuerSpalte(_DataTable.Columns(i), sFilterText, sTextSQL, sTextFilter, IsUseForDataBase)
        If sCondition = "" Then Continue For

        If sResult.Length > 0 Then sResult.Append(" OR ")
        sResult.Append(sCondition)
      Next

    Else
      ' A single field skips the exclusion list. An unknown name yields no column and so an empty
      ' clause.
      sResult.Append(BedingungFuerSpalte(Me._DataTable.Columns(sFilterField), sFilterText, sTextSQL, sTextFilter, IsUseForDataBase))

    End If

    Return sResult.ToString
  End Function


#End Region

#Region "Methoden - Formatierung"

  ''' <summary>
  ''' Formatiert einen Booleschen Wert für die Where-Clausel
  ''' </summary>
  ''' <remarks>
  ''' OLEDB verwendet -1 für Wahr, die übrigen Datenbanksysteme 1.
  ''' </remarks>
  Private Function FormatBoolean(ByVal Value As String) As Integer
    Dim WertBoolean As Boolean

    Select Case Value.Trim.ToLower
      ' Same words as BooleanWert. Any other text becomes false.
      Case "ja", "true", "wahr", "1" : Value = "true"
      Case "nein", "false", "falsch", "0" : Value = "false"
      Case Else : Value = ""
    End Select

    If Boolean.TryParse(Value, WertBoolean) = False Then WertBoolean = False

    ' OLEDB writes true as -1, the other systems as 1.
    Select Case _DBMS
      Case eDBMS.eAccess
        If WertBoolean = True Then
          Return -1
        Else
          Return 0
        End If

      Case Else
        If WertBoolean = True Then
          Return 1
        Else
          Return 0
        End If
    End Select
  End Function

  ''' <summary>
  '''  Formatiert den GUID in geeignete Form
  ''' </summary>
  ''' <param name="sGUID">GUID im Format "{B366D920-F003-41E0-AD06-A02CDC3CC590}"</param>
  ''' <returns>Formatierter GUID</returns>
  Private Function FormatGUID(ByVal sGUID As String, ByVal oDBMS As eDBMS, Optional ByVal Seperator As String = ",", Optional ByVal SetNULLValue As Boolean = True) As String
    Dim s() As String
    Dim sValue As String
    Dim sGuidValue As New StringBuilder

    ' Trennen, falls existent
    s = sGUID.Split(Chr(Asc(Seperator)))

    ' Only the first character of Seperator splits. Blank or all-zero entries become NULL, or are
    ' dropped when SetNULLValue is False.
    For Each sValue In s
      If sValue.Trim = "" Or sValue.Trim.ToLower = Guid.Empty.ToString.Trim.ToLower Then
        ' Leerer GUID wird mit "NULL" dargestellt.
        If SetNULLValue = True Then
          sValue = "NULL"

          If sGuidValue.ToString = "" Then
            sGuidValue.Append(sValue)
          Else
            sGuidValue.Append(Seperator & sValue)
          End If
        End If

      Else
        ' Verweise wieder entfernen
        sValue = sValue.Replace("{", "")
        sValue = sValue.Replace("}", "")
        ' Braces and quotes are removed first so the value is wrapped exactly once.
        sValue = sValue.Replace("'", "")

        Select Case oDBMS
          Case eDBMS.eAccess
            ' OLEDB benötigt das Guid-Format in geschweiften Klammern ohne Hochkommata.
            sValue = "{" & sValue & "}"

          ' Every other DBMS gets the braced value in single quotes.
          Case Else
            ' SQL-Server benötigt das Format in Hochkommata mit Bindestrichen.
            sValue = "'{" & sValue & "}'"
        End Select

        If sGuidValue.ToString = "" Then
          sGuidValue.Append(sValue)
        Else
          sGuidValue.Append(Seperator & sValue)
        End If
      End If
    Next

    ' The whole result is upper-cased, NULL included.
    Return sGuidValue.ToString.ToUpper
  End Function

  ''' <summary>
  ''' Gibt einen Platzhalterfilter zurück, der die Ausgabe aller Datensätze ohne Filter
  ''' unterdrückt
  ''' </summary>
  Private Function LeerFilter() As String
    ' Builds a condition that no row meets, such as x < 0 AND x > 0, so a search with no usable
    ' condition shows an empty list instead of every row.
    If _DataTable Is Nothing Then Return ""
    If _DataTable.Columns.Count = 0 Then Return ""

    Dim Spalte As DataColumn
    Dim SpaltenText As String

    Spalte = _DataTable.Columns(0)
    SpaltenText = "[" & Spalte.ColumnName & "]"

    ' A date column first gives "", so the list then stays unfiltered.
    If IsColDate(Spalte) Then Return ""

    If IsColNumeric(Spalte) Then
      Return SpaltenText & " < 0 AND " & SpaltenText & " > 0"

    ElseIf Spalte.DataType.ToString = GetType(Boolean).ToString Then
      Return SpaltenText & " = 0 AND " & SpaltenText & " <> 0"

    Else
      Return SpaltenText & " = '' AND " & SpaltenText & " <> ''"
    End If
  End Function

#End Region

#Region "Methoden - Binding"

  ''' <summary>
  ''' Setzt den Filter des Bindings für die Filterung
  ''' </summary>
  ''' <param name="sFilterText">Volltext</param>
  ''' <param name="sFilterField">Feld, das gefiltert wird</param>
  Private Function SetBindingSource(ByVal sFilterText As String, ByVal sFilterField As String) As Boolean
    Dim sHaupt As String

    If _DataTable Is Nothing Then Return False
    If Me.ReturnBindingSource = False Then Return False

    sHaupt = GetWhereClause(sFilterText, sFilterField, False)
    ' Text was entered but no column produced a condition, so no row may be shown.
    If sFilterText <> "" And sHaupt = "" Then sHaupt = LeerFilter()

    ' Binding erzeugen
    If _Binding Is Nothing Then _Binding = New BindingSource

    ' BindingSource setzen
    If Object.ReferenceEquals(_Binding.DataSource, Me._DataTable) = False Then
      ' The old filter is removed before switching so it is not evaluated against the new table.
      _Binding.RemoveFilter()
      _Binding.DataSource = Me._DataTable
    End If

    ' Erweiterten Filter bereinigen
    Dim ErweiterterFilter As String = BindingSourceAdditionalFilter.Trim

    ' Filter aufbauen
    Dim NeuerFilter As String
    If ErweiterterFilter <> "" And sHaupt.Trim <> "" Then
      ' Example: ([Name] LIKE '%a%') AND ([Aktiv] = 1).
      NeuerFilter = "(" & sHaupt.Trim & ") AND (" & ErweiterterFilter & ")"

    ElseIf ErweiterterFilter <> "" Then
      NeuerFilter = ErweiterterFilter

    ElseIf sHaupt.Trim <> "" Then
      NeuerFilter = sHaupt.Trim

    Else
      NeuerFilter = ""
    End If

    ' Assigning only on change avoids a needless refresh of the bound list.
    If _Binding.Filter <> NeuerFilter Then _Binding.Filter = NeuerFilter

    Return True
  End Function

#End Region

#Region "Methoden - Events Steuerelemente"

  ''' <summary>
  ''' Löst den FilterChanged-Event aus
  ''' </summary>
  Private Sub SetNewFilterInt()
    ' No event while loading. _IsLoading starts True, so nothing fires before the first
    ' SetDataTable.
    If _IsLoading = True Then Exit Sub

    Dim sFilterText As String = Me.txtSuchtext.Value.Trim

    If Me.AllowKlammern = False Then
      ' The cleaned text goes only into the event arguments. The binding handler reads the text
      ' box again.
      sFilterText = sFilterText.Replace("{", "").Replace("}", "")
    End If

    RaiseEvent FilterChanged(sFilterText, Me.GewaehltesFeld)
  End Sub

#End Region

End Class

End Namespace
