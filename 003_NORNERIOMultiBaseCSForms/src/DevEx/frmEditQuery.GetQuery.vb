' Builds one SQL condition fragment for the query editor from the form's current filter state: the
' selected filter field, the relation, the search value, the filter type, the target entity and
' two yes/no inputs. GetQuery checks the input first. It then splits into two paths: taxon-ID
' fields (IsSearchArt) and every other field, which it dispatches by FilterType. Each case writes
' into one StringBuilder and returns at once. Differences between Oracle/PostgreSQL and other
' databases are handled inline, through UPPER() and || concatenation versus plain LIKE and +
' concatenation. Besides reading form state, the only side effect is storing the reference-table
' checkbox choice in the registry. An empty string comes back for invalid input and for
' entity/type combinations that no case handles.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.XtraEditors
Imports System.Text
Imports DevExpress.XtraLayout
Imports Microsoft.Web.WebView2.WinForms
Imports DevExpress.XtraBars
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors.Controls
Imports NORNERIO.Standard.Controls
Imports TaskDialogInterop
Imports DevExpress.Utils
Namespace DevEx
Partial Public Class frmEditQuery
    Inherits frmBase

    ''' <summary>
    ''' Returns a WHERE fragment for the current filter, usually wrapped in parentheses so the
    ''' caller can combine it with AND/OR. It reads SelectedFilterField, Relation, Suchwert,
    ''' FilterType, FilterEntity, txtUseRefTableValue and txtSearchChildArten. Nothing is executed
    ''' here; the string is only assembled. Every path that appends text also returns, so at most
    ''' one case ever writes into sbQuery per call.
    ''' </summary>
    Private Function GetQuery() As String
        ' Single output buffer. Because each case returns as soon as it is done, text from two
        ' different filter types never ends up in the same result.
        Dim sbQuery As New StringBuilder
        ' Only used by the DATE branches, where Suchwert is parsed with CDate. CDate throws
        ' InvalidCastException if Suchwert cannot be read as a date. The group-search branch may
        ' shift this value by one day before formatting it.
        Dim dtmValue As Date
        ' Prefix placed in front of a condition, either "NOT " or empty. The taxon path derives it
        ' once from Relation, and each non-taxon case resets it before use, so a value never leaks
        ' from one case into another.
        Dim strOperator As String
        ' Copy of Relation in which "<>" becomes "=". The negation is then expressed only through
        ' strOperator, so templates and comparisons always receive a positive operator. For
        ' example, Relation "<>" with field X and value 5 yields "NOT X=5".
        Dim strRelation As String

        ' Stays empty unless the selected field has a RefFieldName and the reference-table option
        ' is on; it then holds a quoted text literal. A non-empty value makes the default,
        ' container, ref-table and group cases emit "RefFieldName LIKE literal" instead of their
        ' type-specific condition.
        Dim strTempRefFieldValue As String = ""
        ' Condition built in the taxon path. For the two special fields it is a full "field IN
        ' (...)" or "field=ID" term. For other taxon fields it is a bare condition on tblArten,
        ' later used either directly or inside a SystemCode subquery.
        Dim strTempIDFilterValue As String = ""

        ' If validation fails, nothing is built and the caller gets an empty string. No partial
        ' text is ever returned for an invalid value.
        If Not IsValueValid() Then Return ""

        ' Taxon-ID path. Here Suchwert is treated as a taxon ID: CInt(Suchwert) indexes
        ' _App.NetObjects.ArtData and is also inserted directly after "=". A non-numeric value
        ' makes CInt throw whenever the reference-table option is used.
        If SelectedFilterField.IsSearchArt Then
            'Suchwerte sind Art spezifisch
            strOperator = CStr(Relation)
            ' Only "<>" produces a negation here. Every other relation, including "<" or ">",
            ' results in an empty prefix, so taxon filters can express only "matches" or "does not
            ' match".
            If strOperator = "<>" Then
                strOperator = "NOT "
            Else
                strOperator = ""
            End If

            ' Stores the reference-table checkbox state as "1" or "0" under a key built from the
            ' field's FilterType and FieldName. The same key format is used for non-taxon fields
            ' with a RefFieldName, so each field keeps its own remembered choice.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseRefTableValue_" & SelectedFilterField.FilterType & "_" & SelectedFilterField.FieldName, IIf(IstJa(txtUseRefTableValue), "1", "0"))

            ' Both sides are trimmed and lowered before Contains, which makes this a
            ' case-insensitive substring test. Any field name containing either fragment, with a
            ' table prefix or in any letter case, takes this branch and is filtered through an IN
            ' list or an equality on the field itself.
            If SelectedFilterField.FieldName.Trim().ToLower().Contains("ID_Art_Negativnachweis".Trim().ToLower()) Or SelectedFilterField.FieldName.Trim().ToLower().Contains("ID_Art_NichtKartiert".Trim().ToLower()) Then

                Dim strFieldName As String
                ' When child taxa are included, the inner condition must select the starting taxon
                ' inside tblArten, so tblArten.ID_Art is used. Otherwise the condition applies to
                ' the selected field directly.
                If IstJa(txtSearchChildArten) Then
                    strFieldName = "tblArten.ID_Art"
                Else
                    strFieldName = SelectedFilterField.FieldName
                End If

                ' With the reference-table option on, the taxon is matched by name and category
                ' instead of by ID. Any tblArten row with the same name text in the same
                ' ID_Kategorie qualifies, which can be more than one ID.
                If IstJa(txtUseRefTableValue) Then

                    ' Only the SQL dialect differs between the two arms: Oracle/PostgreSQL use
                    ' UPPER() on both sides and || for concatenation, while the other arm uses
                    ' plain LIKE and +.
                    Select Case _App.Database.DBMS

                        ' Which name column is compared is chosen by
                        ' _App.Optionen.Options.ArtDisplayModus. The five listed modes each set
                        ' strTempIDFilterValue; any other mode leaves it empty.
                        Case eDBMS.Oracle, eDBMS.PostgreSQL

                            'Alle Field in ArtenDetails mit Art übereinstimmend mit der eingebenen oder gewählten Art bzw. !!!CustomFilterQuery!!! (View vwArten) abfragen
                            Select Case _App.Optionen.Options.ArtDisplayModus
                                ' Example: Suchwert "42", strFieldName "tblArten.ID_Art",
                                ' ArtData(42) with Art_Deutsch N and ID_Kategorie 3. The result is
                                ' "tblArten.ID_Art IN (SELECT tblArten.ID_Art FROM tblArten WHERE
                                ' UPPER(tblArten.Art_Deutsch) LIKE UPPER('N') AND
                                ' tblArten.ID_Kategorie=3)". The name is put between single quotes
                                ' without any further escaping.
                                Case clsEnums.eArtDisplayModus.Art_Deutsch
                                    'Name vergleichen (deutsch)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = strFieldName & " IN (" & "SELECT tblArten.ID_Art FROM tblArten WHERE UPPER(tblArten.Art_Deutsch) LIKE UPPER('" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Deutsch & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                                ' Same pattern as the previous mode, but compares the
                                ' Art_Wissenschaftlich column with the Art_Wissenschaftlich value
                                ' of ArtData for the chosen ID.
                                Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                                    'Name vergleichen (wissenschaftlich)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = strFieldName & " IN (" & "SELECT tblArten.ID_Art FROM tblArten WHERE UPPER(tblArten.Art_Wissenschaftlich) LIKE UPPER('" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie & ")"

                                ' The column side joins Art_Wissenschaftlich, a space and Autor
                                ' with ||, and compares the result against the ArtData property
                                ' Art_Wissenschaftlich_Autor.
                                Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                                    'Name vergleichen (wissenschaftlich)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = strFieldName & " IN (" & "SELECT tblArten.ID_Art FROM tblArten WHERE UPPER(tblArten.Art_Wissenschaftlich || ' ' || tblArten.Autor) LIKE UPPER('" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                                ' Compares the Art_Subgenus column, using the ArtData
                                ' Art_Wissenschaftlich value as the pattern text.
                                Case clsEnums.eArtDisplayModus.Art_Subgenus
                                    'Name vergleichen (subgenus)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = strFieldName & " IN (" & "SELECT tblArten.ID_Art FROM tblArten WHERE UPPER(tblArten.Art_Subgenus) LIKE UPPER('" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                                ' Joins Art_Subgenus, a space and Autor with || and compares the
                                ' result against ArtData's Art_Wissenschaftlich_Autor text.
                                Case clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                                    'Name vergleichen (subgenus)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = strFieldName & " IN (" & "SELECT tblArten.ID_Art FROM tblArten WHERE UPPER(tblArten.Art_Subgenus || ' ' || tblArten.Autor) LIKE UPPER('" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                            End Select

                        ' Non-Oracle/PostgreSQL arm: uses the same five modes and subquery shape,
                        ' but builds the combined name columns with + and applies LIKE without
                        ' UPPER().
                        Case Else
                            'Alle Field in ArtenDetails mit Art übereinstimmend mit der eingebenen oder gewählten Art bzw. !!!CustomFilterQuery!!! (View vwArten) abfragen
                            Select Case _App.Optionen.Options.ArtDisplayModus
                                ' Same IN subquery as the Oracle/PostgreSQL Art_Deutsch case, but
                                ' without UPPER() on either side.
                                Case clsEnums.eArtDisplayModus.Art_Deutsch
                                    'Name vergleichen (deutsch)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = strFieldName & " IN (" & "SELECT tblArten.ID_Art FROM tblArten WHERE tblArten.Art_Deutsch LIKE '" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Deutsch & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie & ")"

                                Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich

                                    'Name vergleichen (wissenschaftlich)

                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = strFieldName & " IN (" & "SELECT tblArten.ID_Art FROM tblArten WHERE tblArten.Art_Wissenschaftlich LIKE '" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie & ")"

                                ' The + operator joins Art_Wissenschaftlich, a space and Autor
                                ' into the compared column expression.
                                Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                                    'Name vergleichen (wissenschaftlich)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = strFieldName & " IN (" & "SELECT tblArten.ID_Art FROM tblArten WHERE tblArten.Art_Wissenschaftlich + ' ' + tblArten.Autor LIKE '" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie & ")"

                                Case clsEnums.eArtDisplayModus.Art_Subgenus
                                    'Name vergleichen (subgenus)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = strFieldName & " IN (" & "SELECT tblArten.ID_Art FROM tblArten WHERE tblArten.Art_Subgenus LIKE '" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie & ")"

                                ' Art_Subgenus plus a space plus Autor, compared with ArtData's
                                ' Art_Wissenschaftlich_Autor text.
                                Case clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                                    'Name vergleichen (subgenus)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = strFieldName & " IN (" & "SELECT tblArten.ID_Art FROM tblArten WHERE tblArten.Art_Subgenus + ' ' + tblArten.Autor LIKE '" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie & ")"
                            End Select
                    End Select
                Else
                    ' Without the reference-table option, the ID is used directly. For example,
                    ' strFieldName "tblArten.ID_Art" and Suchwert "42" give "tblArten.ID_Art=42".
                    ' Both arms of this If produce the same text; only strFieldName differs, as
                    ' chosen above.
                    If IstJa(txtSearchChildArten) Then
                        strTempIDFilterValue = strFieldName & "=" & CStr(Suchwert)
                    Else
                        strTempIDFilterValue = strFieldName & "=" & CStr(Suchwert)
                    End If
                End If

                ' Child search relies on SystemCode prefixes. The inner SELECT returns the
                ' starting taxon's SystemCode with '%' appended, and every tblArten row whose
                ' SystemCode starts with that text, the taxon itself included, is collected into
                ' the IN list for the selected field.
                If IstJa(txtSearchChildArten) Then
                    Select Case _App.Database.DBMS

                        ' The inner SELECT is used as a single LIKE pattern, so
                        ' strTempIDFilterValue must identify exactly one tblArten row. A scalar
                        ' subquery that returns several rows is rejected by the database.
                        Case eDBMS.Oracle, eDBMS.PostgreSQL
                            sbQuery.Append("(")
                            ' Example with strOperator "NOT " and field F: "(NOT F IN (SELECT
                            ' tblArten.ID_Art FROM tblArten WHERE tblArten.SystemCode LIKE (SELECT
                            ' tblArten.SystemCode || '%' FROM tblArten WHERE
                            ' tblArten.ID_Art=42)))". The closing "))" ends the IN list and the
                            ' outer parenthesis.
                            sbQuery.Append(strOperator & SelectedFilterField.FieldName & " IN (")
                            sbQuery.Append("SELECT tblArten.ID_Art FROM tblArten WHERE ")
                            sbQuery.Append("tblArten.SystemCode LIKE (")
                            sbQuery.Append("SELECT tblArten.SystemCode || '%' ")
                            sbQuery.Append("FROM tblArten WHERE ")
                            sbQuery.Append(strTempIDFilterValue & ")")
                            sbQuery.Append("))")


                        ' Identical structure to the Oracle/PostgreSQL arm; only the pattern is
                        ' built with + '%' instead of || '%'.
                        Case Else

                            sbQuery.Append("(")
                            sbQuery.Append(strOperator & SelectedFilterField.FieldName & " IN (")
                            sbQuery.Append("SELECT tblArten.ID_Art FROM tblArten WHERE ")
                            sbQuery.Append("tblArten.SystemCode LIKE (")
                            sbQuery.Append("SELECT tblArten.SystemCode + '%' ")
                            sbQuery.Append("FROM tblArten WHERE ")
                            sbQuery.Append(strTempIDFilterValue & ")")
                            sbQuery.Append("))")

                    End Select
                Else
                    ' Without child taxa, the condition is simply wrapped. For example, "NOT " and
                    ' "F=42" give "(NOT F=42)".
                    sbQuery.Append("(" & strOperator & strTempIDFilterValue & ")")
                End If

                Return sbQuery.ToString()

            Else

                ' Other taxon fields. Here strTempIDFilterValue is a bare condition on tblArten
                ' columns and is not wrapped in an IN subquery, so a direct use needs tblArten to
                ' be present in the outer query.
                If IstJa(txtUseRefTableValue) Then

                    Select Case _App.Database.DBMS

                        ' Same five name modes as the special-field branch, with the same column
                        ' and ArtData pairs, but with no leading "field IN (" and no closing
                        ' parenthesis.
                        Case eDBMS.Oracle, eDBMS.PostgreSQL
                            'Alle Field in ArtenDetails mit Art übereinstimmend mit der eingebenen oder gewählten Art bzw. !!!CustomFilterQuery!!! (View vwArten) abfragen
                            Select Case _App.Optionen.Options.ArtDisplayModus
                                ' Example: Art_Deutsch N in category 3 gives
                                ' "UPPER(tblArten.Art_Deutsch) LIKE UPPER('N') AND
                                ' tblArten.ID_Kategorie=3".
                                Case clsEnums.eArtDisplayModus.Art_Deutsch
                                    'Name vergleichen (deutsch)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = "UPPER(tblArten.Art_Deutsch) LIKE UPPER('" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Deutsch & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie
                                Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                                    'Name vergleichen (wissenschaftlich)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = "UPPER(tblArten.Art_Wissenschaftlich) LIKE UPPER('" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie

                                ' Combined column is built with ||, so it only fits the
                                ' Oracle/PostgreSQL arm.
                                Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                                    'Name vergleichen oracle (wissenschaftlich)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = "UPPER(tblArten.Art_Wissenschaftlich || ' ' || tblArten.Autor) LIKE UPPER('" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie

                                Case clsEnums.eArtDisplayModus.Art_Subgenus
                                    'Name vergleichen oracle (subgenus)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = "UPPER(tblArten.Art_Subgenus) LIKE UPPER('" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie

                                Case clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                                    'Name vergleichen oracle (subgenus)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = "UPPER(tblArten.Art_Subgenus || ' ' || tblArten.Autor) LIKE UPPER('" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor & "') AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie
                            End Select

                        ' Other databases: the same conditions without UPPER(), with + in place of
                        ' ||.
                        Case Else
                            'Alle Field in ArtenDetails mit Art übereinstimmend mit der eingebenen oder gewählten Art bzw. !!!CustomFilterQuery!!! (View vwArten) abfragen
                            Select Case _App.Optionen.Options.ArtDisplayModus
                                Case clsEnums.eArtDisplayModus.Art_Deutsch
                                    'Name vergleichen (deutsch)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = "tblArten.Art_Deutsch LIKE '" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Deutsch & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie

                                Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                                    'Name vergleichen (wissenschaftlich)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = "tblArten.Art_Wissenschaftlich LIKE '" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie

                                ' Art_Wissenschaftlich + ' ' + Autor is compared against the
                                ' combined ArtData text.
                                Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                                    'Name vergleichen (wissenschaftlich)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = "tblArten.Art_Wissenschaftlich + ' ' + tblArten.Autor LIKE '" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie

                                Case clsEnums.eArtDisplayModus.Art_Subgenus
                                    'Name vergleichen (subgenus)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = "tblArten.Art_Subgenus LIKE '" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie

                                ' Art_Subgenus + ' ' + Autor, compared with the
                                ' Art_Wissenschaftlich_Autor value of ArtData.
                                Case clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                                    'Name vergleichen (subgenus)
                                    'Parent ID_Art Selektion
                                    strTempIDFilterValue = "tblArten.Art_Subgenus + ' ' + tblArten.Autor LIKE '" &
                                        _App.NetObjects.ArtData(CInt(Suchwert)).Art_Wissenschaftlich_Autor & "' AND tblArten.ID_Kategorie=" & _App.NetObjects.ArtData(CInt(Suchwert)).ID_Kategorie
                            End Select
                    End Select
                Else
                    ' Plain ID comparison on the field itself. For example, field F with Suchwert
                    ' "42" gives "F=42".
                    strTempIDFilterValue = SelectedFilterField.FieldName & "=" & CStr(Suchwert)
                End If

                ' Child search for these fields puts the SystemCode prefix test on the outer
                ' tblArten row itself instead of going through an IN list on the field.
                If IstJa(txtSearchChildArten) Then
                    Select Case _App.Database.DBMS

                        Case eDBMS.Oracle, eDBMS.PostgreSQL
                            ' Example: "(NOT tblArten.SystemCode LIKE (SELECT tblArten.SystemCode
                            ' || '%' FROM tblArten WHERE F=42))". The inner condition must pick
                            ' out one row, because its result is used as a single pattern.
                            sbQuery.Append("(")
                            sbQuery.Append(strOperator & "tblArten.SystemCode LIKE (")
                            sbQuery.Append("SELECT tblArten.SystemCode || '%' ")
                            sbQuery.Append("FROM tblArten WHERE ")
                            sbQuery.Append(strTempIDFilterValue & ")")
                            sbQuery.Append(")")

                        ' Same text as the Oracle/PostgreSQL arm, with + '%' as the pattern
                        ' suffix.
                        Case Else
                            sbQuery.Append("(")
                            sbQuery.Append(strOperator & "tblArten.SystemCode LIKE (")
                            sbQuery.Append("SELECT tblArten.SystemCode + '%' ")
                            sbQuery.Append("FROM tblArten WHERE ")
                            sbQuery.Append(strTempIDFilterValue & ")")
                            sbQuery.Append(")")

                    End Select
                Else
                    ' Without child taxa the bare condition is parenthesised, with strOperator in
                    ' front, for example "(NOT F=42)".
                    sbQuery.Append("(" & strOperator & strTempIDFilterValue & ")")
                End If

                Return sbQuery.ToString()

            End If
        Else

            ' Non-taxon path. Only fields that carry a RefFieldName persist the reference-table
            ' choice and may switch to a text comparison on that column.
            If SelectedFilterField.RefFieldName.Trim <> "" Then

                ' Same registry key scheme as the taxon path, so the checkbox state is remembered
                ' per filter type and field.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseRefTableValue_" & SelectedFilterField.FilterType & "_" & SelectedFilterField.FieldName, IIf(IstJa(txtUseRefTableValue), "1", "0"))


                If IstJa(txtUseRefTableValue) Then

                    ' The raw text of txtSuchwert, not Suchwert, becomes a single-quoted literal,
                    ' and embedded quotes are doubled. For example, it's becomes 'it''s'. That
                    ' keeps the text one literal inside "RefFieldName LIKE ...".
                    If strTempRefFieldValue.Trim = "" Then
                        strTempRefFieldValue = "'" & txtSuchwert.Text.Replace("'", "''") & "'"
                    End If

                End If

            End If

            ' From here each FilterType builds its own shape. A type not listed falls through to
            ' the final empty return.
            Select Case FilterType

                ' Location-level extra info. Matching GUID_Ort values are collected from
                ' tblGeometrieDetails for the given ID_Zusatzinfo (ID_Field), and the data or
                ' geometry rows are kept by GUID_Ort.
                Case clsFilterFields.eFilterType.ftIndividuenSearch
                    'Suche in Zusatz-Info von tblGeometrieDetails
                    Select Case FilterEntity
                        ' The IN prefix depends on the entity being filtered. Only tblDaten and
                        ' tblGeometrie get one here.
                        Case clsEnums.eFilterEntity.tblDaten
                            sbQuery.Append("(tblDaten.GUID_Ort IN ")
                        Case clsEnums.eFilterEntity.tblGeometrie
                            sbQuery.Append("(tblGeometrie.GUID_Ort IN ")
                        Case Else
                    End Select
                    ' The data type decides which column is compared and how Suchwert is quoted.
                    Select Case SelectedFilterField.DataType
                        Case clsEnums.eDataType.CHECKBOX

                            ' Checkbox values are stored as text. Suchwert "1" searches Wert '1',
                            ' and any other value searches Wert '2', so the unchecked state is
                            ' written as '2' in this table.
                            If Suchwert = "1" Then
                                sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.Wert LIKE '1')")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.Wert LIKE '2')")
                            End If
                        ' For TINYINT the value is wrapped in single quotes because Wert is
                        ' compared as text. "=" matches, and every other relation becomes NOT
                        ' LIKE.
                        Case clsEnums.eDataType.TINYINT
                            If Relation = "=" Then
                                sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.Wert LIKE '" & Suchwert & "')")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblGeometrieDetails.Wert LIKE '" & Suchwert & "')")
                            End If
                        ' SMALLINT is handled exactly like TINYINT: quoted text match, with
                        ' negation for any relation other than "=".
                        Case clsEnums.eDataType.SMALLINT
                            If Relation = "=" Then
                                sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.Wert LIKE '" & Suchwert & "')")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblGeometrieDetails.Wert LIKE '" & Suchwert & "')")
                            End If
                        ' List values are compared through the numeric ID_Referenz column, with
                        ' Suchwert unquoted, instead of through Wert.
                        Case clsEnums.eDataType.LISTBOX
                            If Relation = "=" Then
                                sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.ID_Referenz=" & Suchwert & ")")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblGeometrieDetails.ID_Referenz=" & Suchwert & ")")
                            End If
                        ' Here Suchwert is inserted without added quotes, so it has to arrive as a
                        ' complete SQL literal. "=" and "*" both mean a positive match, and any
                        ' other relation is negated.
                        Case clsEnums.eDataType.FULLTEXT
                            Select Case _App.Database.DBMS

                                Case eDBMS.Oracle, eDBMS.PostgreSQL
                                    ' Relation is trimmed and lowered before the comparison, so
                                    ' surrounding blanks do not change which arm is taken.
                                    Select Case Relation.Trim().ToLower()
                                        Case "=", "*"
                                            ' On Oracle/PostgreSQL, UPPER() on both sides makes
                                            ' the LIKE ignore letter case. For example, Suchwert
                                            ' '%abc%' also matches "ABC".
                                            sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND UPPER(tblGeometrieDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                        Case Else
                                            sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblGeometrieDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                    End Select

                                Case Else
                                    Select Case Relation.Trim().ToLower()
                                        Case "=", "*"
                                            sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.Wert LIKE " & Suchwert & ")")
                                        Case Else
                                            sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblGeometrieDetails.Wert LIKE " & Suchwert & ")")
                                    End Select

                            End Select
                        ' Remaining data types are matched like full text, but only an exact "="
                        ' counts as positive here. Unlike the FULLTEXT case, "*" is negated.
                        Case Else
                            Select Case _App.Database.DBMS

                                Case eDBMS.Oracle, eDBMS.PostgreSQL
                                    If Relation = "=" Then
                                        sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND UPPER(tblGeometrieDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                    Else
                                        sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblGeometrieDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                    End If

                                Case Else
                                    If Relation = "=" Then
                                        sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblGeometrieDetails.Wert LIKE " & Suchwert & ")")
                                    Else
                                        sbQuery.Append("(SELECT DISTINCT tblGeometrieDetails.GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblGeometrieDetails.Wert LIKE " & Suchwert & ")")
                                    End If

                            End Select
                    End Select

                    ' Closes the parenthesis opened with the GUID_Ort IN prefix.
                    sbQuery.Append(")")
                    Return sbQuery.ToString()

                ' Location-type filter: keeps rows whose GUID_Ort has an entry in
                ' tblGeometrieOrtstypen with the given ID_Ortstyp.
                Case clsFilterFields.eFilterType.ftOrtsTypSearch
                    ' OrtsTyp Search

                    strOperator = ""
                    strRelation = Relation
                    If strRelation = "<>" Then
                        strOperator = "NOT "
                        strRelation = "="
                    End If

                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            ' The negation is placed in front of the IN test. For example, "<>"
                            ' with Suchwert 5 gives "(NOT tblDaten.GUID_Ort IN (SELECT ... WHERE
                            ' tblGeometrieOrtstypen.ID_Ortstyp = 5))", which excludes every
                            ' location that has type 5.
                            sbQuery.Append("(" & strOperator & "tblDaten.GUID_Ort IN ")
                        Case clsEnums.eFilterEntity.tblGeometrie
                            sbQuery.Append("(" & strOperator & "tblGeometrie.GUID_Ort IN ")
                        Case Else
                    End Select

                    sbQuery.Append("(SELECT tblGeometrieOrtstypen.GUID_Ort FROM tblGeometrieOrtstypen WHERE tblGeometrieOrtstypen.ID_Ortstyp = " & Suchwert & ")")
                    sbQuery.Append(")")
                    Return sbQuery.ToString()

                ' Plain column filter on the filtered table itself. The field name is either a
                ' column or a template containing #VALUE#.
                Case clsFilterFields.eFilterType.ftDefault
                    strOperator = ""
                    strRelation = Relation

                    If strRelation = "<>" Then
                        strOperator = "NOT "
                        strRelation = "="
                    End If

                    ' Only tblDaten and tblGeometrie get an enclosing parenthesis. The closing
                    ' block below uses the same two entities, so the parentheses always balance.
                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            sbQuery.Append("(")
                        Case clsEnums.eFilterEntity.tblGeometrie
                            sbQuery.Append("(")
                        Case Else
                    End Select

                    Select Case SelectedFilterField.DataType
                        ' Text-like types use LIKE, with UPPER() on Oracle/PostgreSQL so matching
                        ' ignores case, unless the field name is a template.
                        Case clsEnums.eDataType.VARCHAR, clsEnums.eDataType.FULLTEXT, clsEnums.eDataType.INTEXT
                            Select Case _App.Database.DBMS

                                Case eDBMS.Oracle, eDBMS.PostgreSQL
                                    ' Template fields supply their own SQL. #RELATION# receives
                                    ' strRelation and #VALUE# receives Suchwert. For example, "X
                                    ' #RELATION# #VALUE#" with Relation "<>" and Suchwert 5
                                    ' becomes "NOT X = 5".
                                    If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                        sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                    Else
                                        sbQuery.Append(strOperator & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                                    End If


                                Case Else
                                    If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                        sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                    Else
                                        ' Suchwert follows LIKE without added quotes, so it is
                                        ' expected to already be a literal such as '%abc%'.
                                        sbQuery.Append(strOperator & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                                    End If

                            End Select
                        ' The field name alone is the condition, optionally negated, for example
                        ' "NOT F". No value is compared.
                        Case clsEnums.eDataType.VISIBLE
                            sbQuery.Append(strOperator & SelectedFilterField.FieldName)
                        Case Else
                            If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                            Else
                                ' Operator and value are joined without spaces. For example, field
                                ' F, Relation ">=" and Suchwert 3 give "F>=3", and "<>" gives "NOT
                                ' F=3".
                                sbQuery.Append(strOperator & SelectedFilterField.FieldName & strRelation & Suchwert)
                            End If
                    End Select


                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            sbQuery.Append(")")
                        Case clsEnums.eFilterEntity.tblGeometrie
                            sbQuery.Append(")")
                        Case Else
                    End Select

                    Return sbQuery.ToString()

                ' Like the default filter, with two extras: special handling of
                ' ID_SpezielleGruppe, and the option to compare the reference column text.
                Case clsFilterFields.eFilterType.ftDefaultSearch
                    strOperator = ""
                    strRelation = Relation

                    If strRelation = "<>" Then
                        strOperator = "NOT "
                        strRelation = "="
                    End If

                    ' Lowered comparison, so any letter case of "ID_SpezielleGruppe" selects the
                    ' group-mapping branch. That branch ignores strOperator and Relation and
                    ' always builds a positive membership test.
                    Select Case SelectedFilterField.FieldName.Trim.ToLower
                        Case "ID_SpezielleGruppe".Trim.ToLower

                            Select Case FilterEntity
                                Case clsEnums.eFilterEntity.tblDaten
                                    ' With child taxa, every taxon whose SystemCode starts with
                                    ' the SystemCode of a taxon mapped to the group is included.
                                    If IstJa(txtSearchChildArten) Then
                                        Select Case Application.Database.DBMS

                                            Case eDBMS.Oracle, eDBMS.PostgreSQL
                                                ' The inner SELECT may return several base
                                                ' SystemCodes, so they are joined as a derived table
                                                ' named basis instead of being used as a scalar. For
                                                ' example, group members with codes A and B admit
                                                ' every taxon whose code starts with A or with B.
                                                sbQuery.Append("(tblDaten.ID_Art IN (SELECT a.ID_Art FROM tblArten a JOIN (SELECT tblArten.SystemCode FROM tblArten WHERE tblArten.ID_Art IN (SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & Suchwert & ")) basis ON a.SystemCode LIKE basis.SystemCode || '%'))")

                                            Case Else
                                                ' Same join with + '%' for other databases.
                                                sbQuery.Append("(tblDaten.ID_Art IN (SELECT a.ID_Art FROM tblArten a JOIN (SELECT tblArten.SystemCode FROM tblArten WHERE tblArten.ID_Art IN (SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & Suchwert & ")) basis ON a.SystemCode LIKE basis.SystemCode + '%'))")

                                        End Select
                                    Else
                                        ' Without child taxa, only the taxa listed in
                                        ' tblArtenGruppenMapping for this group match.
                                        sbQuery.Append("(tblDaten.ID_Art IN (SELECT tblArtenGruppenMapping.ID_Art FROM tblArtenGruppenMapping WHERE tblArtenGruppenMapping.ID_SpezielleGruppe=" & Suchwert & "))")
                                    End If
                                ' The same two forms, applied to tblArten.ID_Art when the taxa
                                ' table itself is filtered.
                                Case clsEnums.eFilterEntity.tblArten
                                    If IstJa(txtSearchChildArten) Then
                                        Select Case Application.Database.DBMS

                                            Case eDBMS.Oracle, eDBMS.PostgreSQL
                                                sbQuery.Append("(tblArten.ID_Art IN (SELECT a.ID_Art FROM tblArten a JOIN (SELECT tblArten.SystemCode FROM tblArten WHERE tblArten.ID_Art IN (SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & Suchwert & ")) basis ON a.SystemCode LIKE basis.SystemCode || '%'))")

                                            Case Else
                                                sbQuery.Append("(tblArten.ID_Art IN (SELECT a.ID_Art FROM tblArten a JOIN (SELECT tblArten.SystemCode FROM tblArten WHERE tblArten.ID_Art IN (SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & Suchwert & ")) basis ON a.SystemCode LIKE basis.SystemCode + '%'))")

                                        End Select
                                    Else
                                        sbQuery.Append("(tblArten.ID_Art IN (SELECT tblArtenGruppenMapping.ID_Art FROM tblArtenGruppenMapping WHERE tblArtenGruppenMapping.ID_SpezielleGruppe=" & Suchwert & "))")
                                    End If
                                ' For any other entity nothing is appended, and the Return below
                                ' yields an empty string.
                                Case Else
                            End Select
                        Case Else

                            ' All other fields are wrapped in parentheses, whatever the entity.
                            sbQuery.Append("(")

                            ' A reference literal takes priority over the type-based condition.
                            ' For example, it gives "(NOT RefCol LIKE 'abc')" when Relation was
                            ' "<>".
                            If strTempRefFieldValue.Trim <> "" Then
                                sbQuery.Append(strOperator & SelectedFilterField.RefFieldName & " LIKE " & strTempRefFieldValue)
                            Else

                                ' Same type-based rules as the default filter: LIKE for text, the
                                ' bare field for VISIBLE, templates or "field relation value" for
                                ' everything else.
                                Select Case SelectedFilterField.DataType

                                    Case clsEnums.eDataType.VARCHAR, clsEnums.eDataType.FULLTEXT, clsEnums.eDataType.INTEXT
                                        Select Case _App.Database.DBMS

                                            Case eDBMS.Oracle, eDBMS.PostgreSQL
                                                If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                                    sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                                Else
                                                    sbQuery.Append(strOperator & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                                                End If

                                            Case Else

                                                If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                                    sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                                Else
                                                    sbQuery.Append(strOperator & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                                                End If

                                        End Select
                                    Case clsEnums.eDataType.VISIBLE
                                        sbQuery.Append(strOperator & SelectedFilterField.FieldName)
                                    Case Else
                                        If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                            sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                        Else
                                            sbQuery.Append(strOperator & SelectedFilterField.FieldName & strRelation & Suchwert)
                                        End If

                                End Select
                            End If

                            sbQuery.Append(")")

                    End Select

                    ' One return covers both the group-mapping and the general arm; in the
                    ' unmatched-entity case the buffer is still empty.
                    Return sbQuery.ToString()

                ' Same logic as the general arm of the default search, always wrapped in one pair
                ' of parentheses.
                Case clsFilterFields.eFilterType.ftDefaultNewContainer
                    strOperator = ""
                    strRelation = Relation

                    If strRelation = "<>" Then
                        strOperator = "NOT "
                        strRelation = "="
                    End If

                    sbQuery.Append("(")

                    ' A non-empty reference literal switches to "RefFieldName LIKE 'text'".
                    ' Otherwise the data type decides, as in the default filter.
                    If strTempRefFieldValue.Trim <> "" Then
                        sbQuery.Append(strOperator & SelectedFilterField.RefFieldName & " LIKE " & strTempRefFieldValue)
                    Else
                        Select Case SelectedFilterField.DataType
                            Case clsEnums.eDataType.VARCHAR, clsEnums.eDataType.FULLTEXT, clsEnums.eDataType.INTEXT
                                Select Case _App.Database.DBMS

                                    Case eDBMS.Oracle, eDBMS.PostgreSQL
                                        If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                            sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                        Else
                                            sbQuery.Append(strOperator & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                                        End If

                                    Case Else

                                        If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                            sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                        Else
                                            sbQuery.Append(strOperator & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                                        End If

                                End Select
                            Case clsEnums.eDataType.VISIBLE
                                sbQuery.Append(strOperator & SelectedFilterField.FieldName)
                            Case Else
                                If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                    sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                Else
                                    sbQuery.Append(strOperator & SelectedFilterField.FieldName & strRelation & Suchwert)
                                End If

                        End Select
                    End If

                    sbQuery.Append(")")

                    Return sbQuery.ToString()

                ' Taxon-level extra info. IDs come from tblArtenDetails rows for the field's
                ' ID_Referenz. The rows must have Flag_Visible=1, and their ID_Bundesland must be
                ' either _App.System.Bundesland or 20016.
                Case clsFilterFields.eFilterType.ftIndividuenDetailSearch
                    'Suche in Zusatz-Info von tblArtenDetails
                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            sbQuery.Append("(tblDaten.ID_Art IN ")
                        Case clsEnums.eFilterEntity.tblArten
                            sbQuery.Append("(tblArten.ID_Art IN ")
                        Case Else
                    End Select
                    Select Case SelectedFilterField.DataType
                        Case clsEnums.eDataType.CHECKBOX

                            If Suchwert = "1" Then
                                ' The checkbox is stored numerically in Wert_Bit. Suchwert "1"
                                ' looks for 1, and any other value looks for 0.
                                sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND tblArtenDetails.Wert_Bit=1 AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND tblArtenDetails.Wert_Bit=0 AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                            End If
                        ' TINYINT and LISTBOX both compare the numeric Wert_Long column, with
                        ' negation for any relation other than "=".
                        Case clsEnums.eDataType.TINYINT
                            If Relation = "=" Then
                                sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND tblArtenDetails.Wert_Long=" & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND NOT tblArtenDetails.Wert_Long=" & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                            End If
                        Case clsEnums.eDataType.LISTBOX
                            If Relation = "=" Then
                                sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND tblArtenDetails.Wert_Long=" & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND NOT tblArtenDetails.Wert_Long=" & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                            End If
                        ' INTEXT uses the Wert_Memo column. Suchwert follows LIKE without added
                        ' quotes, with UPPER() on Oracle/PostgreSQL.
                        Case clsEnums.eDataType.INTEXT
                            Select Case _App.Database.DBMS

                                Case eDBMS.Oracle, eDBMS.PostgreSQL
                                    If Relation = "=" Then
                                        sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND UPPER(tblArtenDetails.Wert_Memo) LIKE UPPER(" & Suchwert & ") AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                                    Else
                                        sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblArtenDetails.Wert_Memo) LIKE UPPER(" & Suchwert & ") AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                                    End If

                                Case Else
                                    If Relation = "=" Then
                                        sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND tblArtenDetails.Wert_Memo LIKE " & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                                    Else
                                        sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND NOT tblArtenDetails.Wert_Memo LIKE " & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                                    End If

                            End Select
                        ' Every other type, SMALLINT included, is matched against Wert_String with
                        ' LIKE. Only "=" counts as positive.
                        Case Else

                            Select Case _App.Database.DBMS
                                Case eDBMS.Oracle, eDBMS.PostgreSQL

                                    If Relation = "=" Then
                                        sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND UPPER(tblArtenDetails.Wert_String) LIKE UPPER(" & Suchwert & ") AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                                    Else
                                        sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblArtenDetails.Wert_String) LIKE UPPER(" & Suchwert & ") AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                                    End If

                                Case Else

                                    If Relation = "=" Then
                                        sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND tblArtenDetails.Wert_String LIKE " & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                                    Else
                                        sbQuery.Append("(SELECT DISTINCT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz=" & SelectedFilterField.ID_Field & " AND NOT tblArtenDetails.Wert_String LIKE " & Suchwert & " AND tblArtenDetails.Flag_Visible=1 AND tblArtenDetails.ID_Bundesland IN (" & _App.System.Bundesland & ",20016))")
                                    End If

                            End Select
                    End Select

                    ' Closes the "ID_Art IN" parenthesis opened by the entity prefix.
                    sbQuery.Append(")")
                    Return sbQuery.ToString()

                ' Searches taxon memo texts. The condition is evaluated against tblArtenMemos
                ' rows, and the taxa that have a matching memo row are kept.
                Case clsFilterFields.eFilterType.ftDefaultMultiLangUF
                    strOperator = ""
                    strRelation = Relation

                    If strRelation = "<>" Then
                        strOperator = "NOT "
                        strRelation = "="
                    End If

                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            ' Opens three levels: the outer group, the IN list and a WHERE group.
                            ' The three ")))" at the end close them in reverse order.
                            sbQuery.Append("(tblDaten.ID_Art IN (SELECT tblArtenMemos.ID_Art FROM tblArtenMemos WHERE (")
                        Case clsEnums.eFilterEntity.tblArten
                            sbQuery.Append("(tblArten.ID_Art IN (SELECT tblArtenMemos.ID_Art FROM tblArtenMemos WHERE (")
                        Case Else
                    End Select

                    ' strOperator ends up inside the subquery's WHERE, so a negation applies to
                    ' single tblArtenMemos rows before the ID_Art IN test.
                    Select Case SelectedFilterField.DataType
                        Case clsEnums.eDataType.VARCHAR, clsEnums.eDataType.FULLTEXT, clsEnums.eDataType.INTEXT
                            Select Case _App.Database.DBMS

                                Case eDBMS.Oracle, eDBMS.PostgreSQL
                                    If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                        sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                    Else
                                        sbQuery.Append(strOperator & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                                    End If

                                Case Else
                                    If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                        sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                    Else
                                        sbQuery.Append(strOperator & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                                    End If

                            End Select
                        ' Non-text types use a template or "field relation value", with no LIKE.
                        Case Else
                            If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                            Else
                                sbQuery.Append(strOperator & SelectedFilterField.FieldName & strRelation & Suchwert)
                            End If

                    End Select

                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            ' Closes the WHERE group, the IN list and the outer parenthesis, but
                            ' only for entities that opened them.
                            sbQuery.Append(")))")
                        Case clsEnums.eFilterEntity.tblArten
                            sbQuery.Append(")))")
                        Case Else
                    End Select

                    Return sbQuery.ToString()

                ' Column filter for reference-table fields. It also supports BETWEEN ranges and
                ' database-specific date comparisons.
                Case clsFilterFields.eFilterType.ftDefaultRefTable

                    strOperator = ""
                    strRelation = Relation

                    If strRelation = "<>" Then
                        strOperator = "NOT "
                        strRelation = "="
                    End If

                    ' For tblGeometrie this filter produces nothing. Only tblDaten is wrapped in
                    ' parentheses, and other entities get the bare condition.
                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblGeometrie
                            Return ""
                        Case clsEnums.eFilterEntity.tblDaten
                            sbQuery.Append("(")
                    End Select

                    ' A reference literal replaces the whole type-based condition, as in the
                    ' default search.
                    If strTempRefFieldValue.Trim <> "" Then
                        sbQuery.Append(strOperator & SelectedFilterField.RefFieldName & " LIKE " & strTempRefFieldValue)
                    Else
                        Select Case SelectedFilterField.DataType
                            Case clsEnums.eDataType.VARCHAR, clsEnums.eDataType.FULLTEXT, clsEnums.eDataType.INTEXT
                                Select Case _App.Database.DBMS

                                    Case eDBMS.Oracle, eDBMS.PostgreSQL

                                        If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                            sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                        Else
                                            sbQuery.Append(strOperator & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                                        End If

                                    Case Else
                                        If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                            sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                        Else
                                            If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                                sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                            Else
                                                sbQuery.Append(strOperator & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                                            End If
                                        End If

                                End Select
                            Case clsEnums.eDataType.VISIBLE
                                sbQuery.Append(strOperator & SelectedFilterField.FieldName)
                            ' Date/time range from BetweenValue1() and BetweenValue2(), each
                            ' converted with CDate and formatted by clsGlobalFunctions.FormatDate
                            ' for the current OLE DB connection. The "#between#" marker is removed
                            ' from the field name first.
                            Case clsEnums.eDataType.DATE_TIME
                                Select Case _App.Database.DBMS
                                    Case eDBMS.PostgreSQL
                                        ' The ::date cast drops the time part. A row stamped late
                                        ' on the last day therefore still falls inside the range.
                                        sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#between#", "") & "::date BETWEEN ")
                                        sbQuery.Append(clsGlobalFunctions.FormatDate(CDate(BetweenValue1()), _App.Database.OLEDBConnection, False) & " AND ")
                                        sbQuery.Append(clsGlobalFunctions.FormatDate(CDate(BetweenValue2()), _App.Database.OLEDBConnection, False))

                                    Case eDBMS.Oracle
                                        ' trunc() gives the same effect on Oracle: the field is
                                        ' cut to midnight before the BETWEEN test.
                                        sbQuery.Append(strOperator & "trunc(" & SelectedFilterField.FieldName.Replace("#between#", "") & ") BETWEEN ")
                                        sbQuery.Append(clsGlobalFunctions.FormatDate(CDate(BetweenValue1()), _App.Database.OLEDBConnection, False) & " AND ")
                                        sbQuery.Append(clsGlobalFunctions.FormatDate(CDate(BetweenValue2()), _App.Database.OLEDBConnection, False))
                                    Case Else
                                        ' Other databases compare the full value, so the stored
                                        ' time of day counts against the formatted bounds.
                                        sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#between#", "") & " BETWEEN ")
                                        sbQuery.Append(clsGlobalFunctions.FormatDate(CDate(BetweenValue1()), _App.Database.OLEDBConnection, False) & " AND ")
                                        sbQuery.Append(clsGlobalFunctions.FormatDate(CDate(BetweenValue2()), _App.Database.OLEDBConnection, False))

                                End Select
                            ' Integer bounds are inserted exactly as returned by BetweenValue1()
                            ' and BetweenValue2().
                            Case clsEnums.eDataType.INTEGER

                                sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#between#", "") & " BETWEEN " & BetweenValue1() & " AND " & BetweenValue2())
                            ' A decimal comma becomes a point so that SQL reads the number. For
                            ' example, bounds "1,5" and "2,75" give "BETWEEN 1.5 AND 2.75".
                            Case clsEnums.eDataType.DECIMAL
                                'In us-Schreibweise unabhängig von der Einstellung in Windonws
                                sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#between#", "") & " BETWEEN " & BetweenValue1().Replace(",", ".") & " AND " & BetweenValue2().Replace(",", "."))
                            ' Single-date comparison. IsDateWithTime decides whether minutes
                            ' matter or only the calendar day.
                            Case clsEnums.eDataType.DATE

                                dtmValue = CDate(Suchwert)
                                Select Case _App.Database.DBMS

                                    ' SQL Server: CONVERT to SMALLDATETIME keeps the time to the
                                    ' minute, and CONVERT to DATE drops it. The value is written
                                    ' as a quoted dd.MM.yyyy text, with HH:mm added when a time is
                                    ' present.
                                    Case eDBMS.ms_sql
                                        If clsGlobalFunctions.IsDateWithTime(Suchwert) Then
                                            sbQuery.Append(strOperator & "CONVERT(SMALLDATETIME," & SelectedFilterField.FieldName & ")" & strRelation & "'" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "'")
                                        Else
                                            sbQuery.Append(strOperator & "CONVERT(DATE," & SelectedFilterField.FieldName & ")" & strRelation & "'" & dtmValue.ToString("dd.MM.yyyy") & "'")
                                        End If

                                    ' strOperator is only non-empty when Relation was "<>", and
                                    ' that relation always becomes "=", so only the "=" arm needs
                                    ' the prefix. The ordering relations are written without it.
                                    Case eDBMS.Oracle
                                        If clsGlobalFunctions.IsDateWithTime(Suchwert) Then
                                            Select Case strRelation
                                                Case "="
                                                    ' Equality compares text. The field is formatted as
                                                    ' 'DD.MM.YYYY HH24:MI' and set equal to the value in
                                                    ' the same layout, which matches within the same
                                                    ' minute.
                                                    sbQuery.Append(strOperator & "to_char(" & SelectedFilterField.FieldName & ",'DD.MM.YYYY HH24:MI')" & strRelation & "'" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "'")
                                                Case "<"
                                                    sbQuery.Append(SelectedFilterField.FieldName & " < to_date('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                                                Case ">"
                                                    sbQuery.Append(SelectedFilterField.FieldName & " > to_date('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                                                Case "<="
                                                    sbQuery.Append(SelectedFilterField.FieldName & " <= to_date('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                                                Case ">="
                                                    sbQuery.Append(SelectedFilterField.FieldName & " >= to_date('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                                            End Select
                                        Else
                                            ' Without a time, "=" compares formatted day strings.
                                            ' The ordering relations compare trunc(field), which
                                            ' is cut to midnight, with to_date of the value.
                                            Select Case strRelation
                                                Case "="
                                                    sbQuery.Append(strOperator & "to_char(" & SelectedFilterField.FieldName & ",'dd.mm.yyyy')" & strRelation & "'" & dtmValue.ToString("dd.MM.yyyy") & "'")
                                                Case "<"
                                                    sbQuery.Append("trunc(" & SelectedFilterField.FieldName & ") < to_date('" & dtmValue.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                                                Case ">="
                                                    sbQuery.Append("trunc(" & SelectedFilterField.FieldName & ") >= to_date('" & dtmValue.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                                                Case "<="
                                                    sbQuery.Append("trunc(" & SelectedFilterField.FieldName & ") <= to_date('" & dtmValue.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                                                Case ">"
                                                    sbQuery.Append("trunc(" & SelectedFilterField.FieldName & ") > to_date('" & dtmValue.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                                            End Select
                                        End If

                                    ' PostgreSQL with a time uses to_timestamp on the value and
                                    ' compares the full field.
                                    Case eDBMS.PostgreSQL
                                        If clsGlobalFunctions.IsDateWithTime(Suchwert) Then
                                            Select Case strRelation
                                                Case "="
                                                    sbQuery.Append(strOperator & SelectedFilterField.FieldName & " = to_timestamp('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "','dd.mm.yyyy HH24:MI')")
                                                Case "<"
                                                    sbQuery.Append(SelectedFilterField.FieldName & " < to_timestamp('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "','dd.mm.yyyy HH24:MI')")
                                                Case ">"
                                                    sbQuery.Append(SelectedFilterField.FieldName & " > to_timestamp('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "','dd.mm.yyyy HH24:MI')")
                                                Case "<="
                                                    sbQuery.Append(SelectedFilterField.FieldName & " <= to_timestamp('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "','dd.mm.yyyy HH24:MI')")
                                                Case ">="
                                                    sbQuery.Append(SelectedFilterField.FieldName & " >= to_timestamp('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "','dd.mm.yyyy HH24:MI')")
                                            End Select
                                        Else
                                            ' Without a time, field::date removes the time part,
                                            ' so "=" matches any row on that day.
                                            Select Case strRelation
                                                Case "="
                                                    sbQuery.Append(strOperator & SelectedFilterField.FieldName & "::date = to_date('" & dtmValue.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                                                Case "<"
                                                    sbQuery.Append(SelectedFilterField.FieldName & "::date < to_date('" & dtmValue.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                                                Case ">="
                                                    sbQuery.Append(SelectedFilterField.FieldName & "::date >= to_date('" & dtmValue.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                                                Case "<="
                                                    sbQuery.Append(SelectedFilterField.FieldName & "::date <= to_date('" & dtmValue.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                                                Case ">"
                                                    sbQuery.Append(SelectedFilterField.FieldName & "::date > to_date('" & dtmValue.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')")
                                            End Select
                                        End If
                                    ' Other databases receive field, relation and Suchwert joined
                                    ' as they are, with no date formatting.
                                    Case Else
                                        sbQuery.Append(strOperator & SelectedFilterField.FieldName & strRelation & Suchwert)
                                End Select

                            ' Remaining types: a template or "field relation value", as in the
                            ' other default filters.
                            Case Else
                                If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                    sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                Else
                                    sbQuery.Append(strOperator & SelectedFilterField.FieldName & strRelation & Suchwert)
                                End If
                        End Select
                    End If
                    ' Closes the parenthesis that was opened only for tblDaten.
                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            sbQuery.Append(")")
                    End Select

                    Return sbQuery.ToString()

                ' Monitoring parameters. Data GUIDs are collected from tblMonitoringDaten rows
                ' with ID_Parameter equal to ID_Field. The filter applies only to tblDaten;
                ' tblGeometrie returns empty.
                Case clsFilterFields.eFilterType.ftDefaultMonitoring
                    strOperator = ""
                    strRelation = Relation

                    If strRelation = "<>" Then
                        strOperator = "NOT "
                        strRelation = "="
                    End If

                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            sbQuery.Append("(tblDaten.GUID_Daten IN ")
                        Case clsEnums.eFilterEntity.tblGeometrie
                            Return ""
                    End Select

                    Select Case SelectedFilterField.DataType
                        ' List and checkbox values are compared through ID_Referenz, with negation
                        ' for any relation other than "=".
                        Case clsEnums.eDataType.LISTBOX
                            If Relation = "=" Then
                                sbQuery.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND tblMonitoringDaten.ID_Referenz=" & Suchwert & ")")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND NOT tblMonitoringDaten.ID_Referenz=" & Suchwert & ")")
                            End If
                        ' SMALLINT inserts Relation unchanged, "<>" included. For example, ">="
                        ' and 10 give "tblMonitoringDaten.Wert_Long>=10".
                        Case clsEnums.eDataType.SMALLINT
                            sbQuery.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND tblMonitoringDaten.Wert_Long" & Relation & Suchwert & ")")
                        Case clsEnums.eDataType.CHECKBOX

                            If Relation = "=" Then
                                sbQuery.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND tblMonitoringDaten.ID_Referenz=" & Suchwert & ")")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND NOT tblMonitoringDaten.ID_Referenz=" & Suchwert & ")")
                            End If
                        ' Other types use LIKE on Wert, where "=" and "*" are positive. This type
                        ' has no UPPER() variant on any database.
                        Case Else
                            Select Case Relation.Trim().ToLower()
                                Case "=", "*"
                                    sbQuery.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND tblMonitoringDaten.Wert LIKE " & Suchwert & ")")
                                Case Else
                                    sbQuery.Append("(SELECT DISTINCT tblMonitoringDaten.GUID_Daten FROM tblMonitoringDaten WHERE tblMonitoringDaten.ID_Parameter=" & SelectedFilterField.ID_Field & " AND NOT tblMonitoringDaten.Wert LIKE " & Suchwert & ")")

                            End Select
                    End Select
                    ' Closes the "tblDaten.GUID_Daten IN" parenthesis.
                    sbQuery.Append(")")

                    Return sbQuery.ToString()

                ' Count filters. ID_Field 0 means a plain column comparison with no parentheses.
                ' Any other ID refers to a count type in tblDatenAnzahl.
                Case clsFilterFields.eFilterType.ftDefaultAnzahlDaten

                    If SelectedFilterField.ID_Field = 0 Then
                        sbQuery.Append(SelectedFilterField.FieldName & Relation & Suchwert)
                    Else
                        ' Example: ID_Field 7, Relation ">" and Suchwert 10 give
                        ' "(tblDaten.GUID_Daten IN (SELECT tblDatenAnzahl.GUID_Daten FROM
                        ' tblDatenAnzahl WHERE tblDatenAnzahl.ID_AnzahlTyp=7 AND
                        ' tblDatenAnzahl.Anzahl>10))".
                        sbQuery.Append("(tblDaten.GUID_Daten IN ")
                        sbQuery.Append("(SELECT tblDatenAnzahl.GUID_Daten FROM tblDatenAnzahl WHERE tblDatenAnzahl.ID_AnzahlTyp=" & SelectedFilterField.ID_Field & " AND tblDatenAnzahl.Anzahl" & Relation & Suchwert & ")")
                        sbQuery.Append(")")
                    End If

                    Return sbQuery.ToString()

                ' Data extra info from tblDetails, applied to tblDaten through GUID_Daten. For
                ' tblGeometrie nothing is produced.
                Case clsFilterFields.eFilterType.ftZusatzinfoUserItem
                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            sbQuery.Append("(tblDaten.GUID_Daten IN ")
                        Case clsEnums.eFilterEntity.tblGeometrie
                            Return ""
                        Case Else
                    End Select

                    ' ID_Field 0 marks a free user item. Rows are matched by ID_UF=0 and by
                    ' UserItem equal to the field name, case-insensitively on Oracle/PostgreSQL,
                    ' instead of by a numeric field ID.
                    If SelectedFilterField.ID_Field = 0 Then

                        Select Case _App.Database.DBMS

                            Case eDBMS.Oracle, eDBMS.PostgreSQL
                                Select Case Relation.Trim().ToLower()
                                    Case "=", "*"
                                        ' The field name is put between single quotes as the
                                        ' UserItem text, while Suchwert is inserted without added
                                        ' quotes as the LIKE operand.
                                        sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=0 AND UPPER(tblDetails.UserItem)=UPPER('" & SelectedFilterField.FieldName & "') AND UPPER(tblDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                    Case Else
                                        sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=0 AND UPPER(tblDetails.UserItem)=UPPER('" & SelectedFilterField.FieldName & "') AND NOT UPPER(tblDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                End Select


                            Case Else
                                Select Case Relation.Trim().ToLower()
                                    Case "=", "*"
                                        sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=0 AND tblDetails.UserItem='" & SelectedFilterField.FieldName & "' AND tblDetails.Wert LIKE " & Suchwert & ")")
                                    Case Else
                                        sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=0 AND tblDetails.UserItem='" & SelectedFilterField.FieldName & "' AND NOT tblDetails.Wert LIKE " & Suchwert & ")")
                                End Select

                        End Select

                        ' This arm closes its own parenthesis and returns early, so the shared
                        ' closing parenthesis after the numeric arm is not appended a second time.
                        Select Case FilterEntity
                            Case clsEnums.eFilterEntity.tblDaten
                                sbQuery.Append(")")
                        End Select

                        Return sbQuery.ToString()
                    Else

                        Select Case SelectedFilterField.DataType
                            ' In tblDetails an unchecked box is searched as Wert '0'. Suchwert "1"
                            ' searches '1'.
                            Case clsEnums.eDataType.CHECKBOX
                                If Suchwert = "1" Then
                                    sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE '1')")
                                Else
                                    sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE '0')")
                                End If
                            ' TINYINT, SMALLINT and LISTBOX all compare Wert as quoted text, which
                            ' differs from the ID_Referenz comparison used for lists in other
                            ' tables.
                            Case clsEnums.eDataType.TINYINT
                                If Relation = "=" Then
                                    sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE '" & Suchwert & "')")
                                Else
                                    sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT tblDetails.Wert LIKE '" & Suchwert & "')")
                                End If
                            Case clsEnums.eDataType.SMALLINT
                                If Relation = "=" Then
                                    sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE '" & Suchwert & "')")
                                Else
                                    sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT tblDetails.Wert LIKE '" & Suchwert & "')")
                                End If
                            Case clsEnums.eDataType.LISTBOX
                                If Relation = "=" Then
                                    sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE '" & Suchwert & "')")
                                Else
                                    sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT tblDetails.Wert LIKE '" & Suchwert & "')")
                                End If
                            ' Full text and every remaining type are handled the same way: "=" or
                            ' "*" is positive, and UPPER() is applied on Oracle/PostgreSQL.
                            Case clsEnums.eDataType.FULLTEXT
                                Select Case _App.Database.DBMS
                                    Case eDBMS.Oracle, eDBMS.PostgreSQL
                                        Select Case Relation.Trim().ToLower()
                                            Case "=", "*"
                                                sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND UPPER(tblDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                            Case Else
                                                sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                        End Select
                                    Case Else
                                        Select Case Relation.Trim().ToLower()
                                            Case "=", "*"
                                                sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE " & Suchwert & ")")
                                            Case Else
                                                sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT tblDetails.Wert LIKE " & Suchwert & ")")
                                        End Select

                                End Select
                            Case Else
                                Select Case _App.Database.DBMS

                                    Case eDBMS.Oracle, eDBMS.PostgreSQL
                                        Select Case Relation.Trim().ToLower()
                                            Case "=", "*"
                                                sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND UPPER(tblDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                            Case Else
                                                sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                        End Select

                                    Case Else
                                        Select Case Relation.Trim().ToLower()
                                            Case "=", "*"
                                                sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND tblDetails.Wert LIKE " & Suchwert & ")")
                                            Case Else
                                                sbQuery.Append("(SELECT DISTINCT tblDetails.GUID_Daten FROM tblDetails WHERE tblDetails.ID_UF=" & SelectedFilterField.ID_Field & " AND NOT tblDetails.Wert LIKE " & Suchwert & ")")
                                        End Select

                                End Select
                        End Select
                    End If

                    ' Closes the "tblDaten.GUID_Daten IN" parenthesis for the numeric-field arm.
                    sbQuery.Append(")")

                    Return sbQuery.ToString()

                ' Columns of functional areas. Text uses LIKE, numbers use BETWEEN ranges, and
                ' everything else is joined as "field relation value". Only tblDaten gets
                ' parentheses, and tblGeometrie returns empty.
                Case clsFilterFields.eFilterType.ftZusatzinfoFunktionaleFlaeche
                    strOperator = ""
                    strRelation = Relation

                    If strRelation = "<>" Then
                        strOperator = "NOT "
                        strRelation = "="
                    End If

                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            sbQuery.Append("(")
                        Case clsEnums.eFilterEntity.tblGeometrie
                            Return ""
                    End Select

                    Select Case SelectedFilterField.DataType
                        ' Only VARCHAR and INTEXT take the LIKE form here. FULLTEXT falls through
                        ' to the generic "field relation value" arm.
                        Case clsEnums.eDataType.VARCHAR, clsEnums.eDataType.INTEXT
                            Select Case _App.Database.DBMS
                                Case eDBMS.Oracle, eDBMS.PostgreSQL
                                    sbQuery.Append(strOperator & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                                Case Else
                                    sbQuery.Append(strOperator & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                            End Select
                        ' Decimal bounds have their commas turned into points. For example, "0,5"
                        ' and "3,0" give "BETWEEN 0.5 AND 3.0".
                        Case clsEnums.eDataType.DECIMAL
                            'In us-Schreibweise unabhängig von der Einstellung in Windonws
                            sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#between#", "") & " BETWEEN " & BetweenValue1().Replace(",", ".") & " AND " & BetweenValue2().Replace(",", "."))
                        Case clsEnums.eDataType.INTEGER
                            sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#between#", "") & " BETWEEN " & BetweenValue1() & " AND " & BetweenValue2())
                        ' Generic comparison without template support: "<>" becomes "NOT F=value".
                        Case Else
                            sbQuery.Append(strOperator & SelectedFilterField.FieldName & strRelation & Suchwert)
                    End Select

                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            sbQuery.Append(")")
                    End Select

                    Return sbQuery.ToString()

                ' Group filters. The condition is evaluated against tblAufnahme, and data rows
                ' whose GUID_Group is among the matching GUID_Aufnahme values are kept. Field
                ' names therefore refer to tblAufnahme columns.
                Case clsFilterFields.eFilterType.ftDefaultGroupSearch
                    strOperator = ""
                    strRelation = Relation

                    If strRelation = "<>" Then
                        strOperator = "NOT "
                        strRelation = "="
                    End If

                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            ' Opens the outer parenthesis and the IN subquery. The two are closed
                            ' together by "))" at the end, for tblDaten only.
                            sbQuery.Append("(tblDaten.GUID_Group IN (SELECT GUID_Aufnahme FROM tblAufnahme WHERE ")
                        Case clsEnums.eFilterEntity.tblGeometrie
                            Return ""
                    End Select

                    ' A reference literal again takes priority over the type-based condition.
                    If strTempRefFieldValue.Trim <> "" Then
                        sbQuery.Append(strOperator & SelectedFilterField.RefFieldName & " LIKE " & strTempRefFieldValue)
                    Else
                        Select Case SelectedFilterField.DataType
                            Case clsEnums.eDataType.VARCHAR, clsEnums.eDataType.FULLTEXT, clsEnums.eDataType.INTEXT
                                Select Case _App.Database.DBMS

                                    Case eDBMS.Oracle, eDBMS.PostgreSQL
                                        If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                            sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                        Else
                                            sbQuery.Append(strOperator & "UPPER(" & SelectedFilterField.FieldName & ") LIKE UPPER(" & Suchwert & ")")
                                        End If

                                    Case Else
                                        If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                            sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                        Else
                                            If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                                sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                            Else
                                                sbQuery.Append(strOperator & SelectedFilterField.FieldName & " LIKE " & Suchwert)
                                            End If
                                        End If

                                End Select
                            Case clsEnums.eDataType.VISIBLE
                                sbQuery.Append(strOperator & SelectedFilterField.FieldName)
                            ' Unlike the ref-table filter, this range has no DBMS-specific cast or
                            ' truncation, so the time part of the field takes part in the BETWEEN
                            ' test.
                            Case clsEnums.eDataType.DATE_TIME
                                sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#between#", "") & " BETWEEN ")
                                sbQuery.Append(clsGlobalFunctions.FormatDate(CDate(BetweenValue1()), _App.Database.OLEDBConnection, False) & " AND ")
                                sbQuery.Append(clsGlobalFunctions.FormatDate(CDate(BetweenValue2()), _App.Database.OLEDBConnection, False))
                            Case clsEnums.eDataType.INTEGER

                                sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#between#", "") & " BETWEEN " & BetweenValue1() & " AND " & BetweenValue2())
                            Case clsEnums.eDataType.DECIMAL
                                'In us-Schreibweise unabhängig von der Einstellung in Windonws
                                sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#between#", "") & " BETWEEN " & BetweenValue1().Replace(",", ".") & " AND " & BetweenValue2().Replace(",", "."))
                            ' Date comparison. SQL Server uses the same CONVERT form as the
                            ' ref-table filter, while Oracle and PostgreSQL share one
                            ' TO_CHAR/TO_DATE arm.
                            Case clsEnums.eDataType.DATE

                                dtmValue = CDate(Suchwert)
                                Select Case _App.Database.DBMS

                                    Case eDBMS.ms_sql
                                        If clsGlobalFunctions.IsDateWithTime(Suchwert) Then
                                            sbQuery.Append(strOperator & "CONVERT(SMALLDATETIME," & SelectedFilterField.FieldName & ")" & strRelation & "'" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "'")
                                        Else
                                            sbQuery.Append(strOperator & "CONVERT(DATE," & SelectedFilterField.FieldName & ")" & strRelation & "'" & dtmValue.ToString("dd.MM.yyyy") & "'")
                                        End If
                                    Case eDBMS.Oracle, eDBMS.PostgreSQL
                                        If clsGlobalFunctions.IsDateWithTime(Suchwert) Then
                                            Select Case strRelation
                                                Case "="
                                                    ' As in the ref-table filter, only "=" carries
                                                    ' strOperator, because "<>" has already become "=".
                                                    sbQuery.Append(strOperator & "TO_CHAR(" & SelectedFilterField.FieldName & ",'DD.MM.YYYY HH24:MI')" & strRelation & "'" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "'")
                                                Case "<"
                                                    sbQuery.Append(SelectedFilterField.FieldName & " < TO_DATE('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                                                Case ">"
                                                    sbQuery.Append(SelectedFilterField.FieldName & " > TO_DATE('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                                                Case "<="
                                                    sbQuery.Append(SelectedFilterField.FieldName & " <= TO_DATE('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                                                Case ">="
                                                    sbQuery.Append(SelectedFilterField.FieldName & " >= TO_DATE('" & dtmValue.ToString("dd.MM.yyyy HH:mm") & "', 'DD.MM:YYYY HH24:MI')")
                                            End Select
                                        Else
                                            Select Case strRelation
                                                Case "="
                                                    ' "=" compares formatted day strings, so any time on
                                                    ' that day matches.
                                                    sbQuery.Append(strOperator & "TO_CHAR(" & SelectedFilterField.FieldName & ",'DD.MM.YYYY')" & strRelation & "'" & dtmValue.ToString("dd.MM.yyyy") & "'")
                                                Case "<"
                                                    sbQuery.Append(SelectedFilterField.FieldName & " < TO_DATE('" & dtmValue.ToString("dd.MM.yyyy") & "', 'DD.MM:YYYY')")
                                                Case ">="
                                                    sbQuery.Append(SelectedFilterField.FieldName & " >= TO_DATE('" & dtmValue.ToString("dd.MM.yyyy") & "', 'DD.MM:YYYY')")
                                                Case "<="
                                                    ' "<=" moves to the next day and uses "<". For
                                                    ' example, "<= D" becomes "< D+1 00:00", so a row
                                                    ' stamped in the evening of D still matches.
                                                    dtmValue = DateAdd(DateInterval.Day, 1, dtmValue)
                                                    sbQuery.Append(SelectedFilterField.FieldName & " < TO_DATE('" & dtmValue.ToString("dd.MM.yyyy") & "', 'DD.MM:YYYY')")
                                                Case ">"
                                                    ' ">" moves to the next day and uses ">=", so "> D"
                                                    ' becomes ">= D+1 00:00" and excludes every row of
                                                    ' day D, not only those at midnight.
                                                    dtmValue = DateAdd(DateInterval.Day, 1, dtmValue)
                                                    sbQuery.Append(SelectedFilterField.FieldName & " >= TO_DATE('" & dtmValue.ToString("dd.MM.yyyy") & "', 'DD.MM:YYYY')")
                                            End Select
                                        End If

                                    ' Any other database gets field, relation and Suchwert joined
                                    ' without date formatting.
                                    Case Else
                                        sbQuery.Append(strOperator & SelectedFilterField.FieldName & strRelation & Suchwert)
                                End Select

                            Case Else
                                If SelectedFilterField.FieldName.Contains("#VALUE#") Then
                                    sbQuery.Append(strOperator & SelectedFilterField.FieldName.Replace("#RELATION#", strRelation).Replace("#VALUE#", Suchwert))
                                Else
                                    sbQuery.Append(strOperator & SelectedFilterField.FieldName & strRelation & Suchwert)
                                End If
                        End Select
                    End If

                    ' Closes the IN subquery and the outer parenthesis, both of which were opened
                    ' only for tblDaten.
                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            sbQuery.Append("))")
                    End Select

                    Return sbQuery.ToString()

                ' Group extra info. Matching GUID_Aufnahme values come from tblAufnahmeDetails for
                ' the given ID_Zusatzinfo and are applied to tblDaten.GUID_Group. For tblGeometrie
                ' the result is empty.
                Case clsFilterFields.eFilterType.ftDefaultGroupDetailSearch
                    ' Suche in Zusatz-Info von tblAufnahmeDetails
                    Select Case FilterEntity
                        Case clsEnums.eFilterEntity.tblDaten
                            sbQuery.Append("(tblDaten.GUID_Group IN ")
                        Case clsEnums.eFilterEntity.tblGeometrie
                            Return ""
                        Case Else
                    End Select
                    Select Case SelectedFilterField.DataType
                        Case clsEnums.eDataType.CHECKBOX

                            ' In this table an unchecked box is searched as Wert '0', and Suchwert
                            ' "1" searches '1'.
                            If Suchwert = "1" Then
                                sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.Wert LIKE '1')")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.Wert LIKE '0')")
                            End If
                        ' TINYINT and SMALLINT compare Wert as quoted text, with negation for any
                        ' relation other than "=".
                        Case clsEnums.eDataType.TINYINT
                            If Relation = "=" Then
                                sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.Wert LIKE '" & Suchwert & "')")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblAufnahmeDetails.Wert LIKE '" & Suchwert & "')")
                            End If
                        Case clsEnums.eDataType.SMALLINT
                            If Relation = "=" Then
                                sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.Wert LIKE '" & Suchwert & "')")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblAufnahmeDetails.Wert LIKE '" & Suchwert & "')")
                            End If
                        ' Lists compare the numeric ID_Referenz, with Suchwert unquoted.
                        Case clsEnums.eDataType.LISTBOX
                            If Relation = "=" Then
                                sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.ID_Referenz=" & Suchwert & ")")
                            Else
                                sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblAufnahmeDetails.ID_Referenz=" & Suchwert & ")")
                            End If
                        ' Full text and every remaining type use LIKE with Suchwert already
                        ' quoted. "=" and "*" are positive, and UPPER() is applied on
                        ' Oracle/PostgreSQL.
                        Case clsEnums.eDataType.FULLTEXT
                            Select Case _App.Database.DBMS
                                Case eDBMS.Oracle, eDBMS.PostgreSQL
                                    Select Case Relation.Trim().ToLower()
                                        Case "=", "*"
                                            sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND UPPER(tblAufnahmeDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                        Case Else
                                            sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblAufnahmeDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                    End Select
                                Case Else
                                    Select Case Relation.Trim().ToLower()
                                        Case "=", "*"
                                            sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.Wert LIKE " & Suchwert & ")")
                                        Case Else
                                            sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblAufnahmeDetails.Wert LIKE " & Suchwert & ")")
                                    End Select

                            End Select
                        Case Else
                            Select Case _App.Database.DBMS
                                Case eDBMS.Oracle, eDBMS.PostgreSQL
                                    Select Case Relation.Trim().ToLower()
                                        Case "=", "*"
                                            sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND UPPER(tblAufnahmeDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                        Case Else
                                            sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT UPPER(tblAufnahmeDetails.Wert) LIKE UPPER(" & Suchwert & "))")
                                    End Select
                                Case Else
                                    Select Case Relation.Trim().ToLower()
                                        Case "=", "*"
                                            sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND tblAufnahmeDetails.Wert LIKE " & Suchwert & ")")
                                        Case Else
                                            sbQuery.Append("(SELECT DISTINCT tblAufnahmeDetails.GUID_Aufnahme FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.ID_Zusatzinfo=" & SelectedFilterField.ID_Field & " AND NOT tblAufnahmeDetails.Wert LIKE " & Suchwert & ")")
                                    End Select
                            End Select
                    End Select

                    ' Closes the "tblDaten.GUID_Group IN" parenthesis.
                    sbQuery.Append(")")
                    Return sbQuery.ToString()

            End Select

            ' Reached only when FilterType matches none of the cases above, so unsupported filter
            ' types yield an empty condition.
            Return ""
        End If

    End Function


End Class

End Namespace
