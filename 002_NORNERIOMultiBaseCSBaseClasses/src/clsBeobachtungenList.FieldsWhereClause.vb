' Turns filter-bar entries and a caller's where clause into SQL WHERE fragments, and keeps the
' field registry for the observation list. AddField fills _AllFields, _SQLFieldNames and
' _ColumnCaption, and it skips technical columns from a few known tables. GetFieldCaption and
' GetSQLFieldName read those dictionaries and fall back to the given name. The visibility methods
' edit _VisibleFields and call Reset only when bReset is True, so batch callers pass False per
' field and reset once.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Partial Public Class clsBeobachtungenList

#Region "Member"


#End Region 'Member

#Region "Private methods"

    ''' <summary>
    ''' Joins one condition per usable entry with AND; a null or empty list gives "". Example:
    ''' "Ortsbezeichnung" with "Ber*" and a numeric column Anzahl with "5" give
    ''' "tblDaten.Ortsbezeichnung LIKE 'Ber%' AND Anzahl=5".
    ''' </summary>
    Private Function GetFilterBarWhereClause(ByVal FilterBarValues As List(Of NORNERIO.Standard.Controls.clsFilterBarValue)) As String
        Dim sBuilder As New StringBuilder
        If FilterBarValues Is Nothing Then Return ""
        If FilterBarValues.Count = (0) Then Return ""
        For Each FilterBarValue As NORNERIO.Standard.Controls.clsFilterBarValue In FilterBarValues
            Dim sFieldName As String = FilterBarValue.ColumnName
            ' Only Ortsbezeichnung gets a table prefix; every other column name is used in the SQL
            ' unchanged.
            Select Case sFieldName
                Case ("Ortsbezeichnung")
                    sFieldName = ("tblDaten.Ortsbezeichnung")
            End Select
            Dim sFilterValue As String
            Dim sFilterOperator As String
            ' Numeric columns compare with = and skip values that IsNumber rejects. Text columns
            ' use LIKE and skip blank values, so a skipped entry adds nothing to the clause.
            If IsColumnNumeric(FilterBarValue.DataTypeName) Then
                If Not IsNumber(FilterBarValue.FilterValue) Then Continue For
                sFilterValue = FilterBarValue.FilterValue
                sFilterOperator = "="
            Else
                If FilterBarValue.FilterValue.Trim = "" Then Continue For
                ' Single quotes are doubled and * becomes the SQL wildcard %, so O'Br* becomes
                ' 'O''Br%'.
                sFilterValue = "'" & FilterBarValue.FilterValue.Replace("'", "''").Replace("*", "%") & "'"
                sFilterOperator = " LIKE "
            End If

            ' The separator goes in only after a first condition exists, so the result never
            ' starts with AND.
            If sBuilder.Length > 0 Then sBuilder.Append(" AND ")
            sBuilder.Append(sFieldName & sFilterOperator & sFilterValue)
        Next

        Return sBuilder.ToString
    End Function

    ''' <summary>
    ''' Puts the user's restriction from _App.User.GetWhereClause in front of the caller's clause.
    ''' The caller's clause first passes through UpdateWhereClauseTempTables. With a user part A and
    ''' a rewritten clause B the result is "(A) AND (B)". Without A it is B unwrapped, and with an
    ''' empty clause it is "(A)" or "".
    ''' </summary>
    Private Function GetSQLWhereClause(sWhereClause As String, FilterModus As eFilterModus) As String
        Dim sBuilder As New StringBuilder
        ' In Papierkorb mode neither the user restriction nor the caller's clause is applied.
        If FilterModus = eFilterModus.Papierkorb Then Return ""

        Dim sWhereDidyKey As String = _App.User.GetWhereClause(DisableUserSQL, OnlyProtected, NoIntern, NoFalse, _App.System.Bundesland)
        If sWhereDidyKey.Trim <> "" Then sBuilder.Append("(" & sWhereDidyKey & ")")
        If sWhereClause.Trim = "" Then Return sBuilder.ToString

        ' Parentheses keep any OR inside either part from binding across the AND.
        If sBuilder.Length > 0 Then
            sBuilder.Append(" AND ")
            sBuilder.Append("(" & UpdateWhereClauseTempTables(sWhereClause) & ")")
        Else
            sBuilder.Append(UpdateWhereClauseTempTables(sWhereClause))
        End If

        Return sBuilder.ToString
    End Function

#End Region 'Private methods

#Region "Public methods"

    ''' <summary>
    ''' Gives the registered caption, or the field name itself when AddField stored none.
    ''' </summary>
    Public Function GetFieldCaption(FieldName As String) As String
        If _ColumnCaption.ContainsKey(FieldName) Then Return _ColumnCaption(FieldName)
        Return FieldName
    End Function

    ''' <summary>
    ''' Gives the SQL expression registered by AddField, or the name unchanged when it was never
    ''' registered.
    ''' </summary>
    Public Function GetSQLFieldName(ByVal FieldName As String) As String
        If _SQLFieldNames.ContainsKey(FieldName) Then Return _SQLFieldNames(FieldName)
        Return FieldName
    End Function

    ''' <summary>
    ''' Hiding clears _VisibleFields in one step. Showing goes through SetFieldVisible for each
    ''' entry of _AllFields, with the per-field reset turned off.
    ''' </summary>
    Public Sub SetFieldsVisibleAll(Visible As Boolean, bReset As Boolean)
        If Not Visible Then
            _VisibleFields.Clear()
            If bReset Then Reset()
            Return
        End If

        For i = 0 To _AllFields.Count - 1
            SetFieldVisible(_AllFields(i), Visible, False)
        Next

        If bReset Then Reset()
    End Sub

    Public Sub SetFieldsVisible(Fieldnames As String, Visible As Boolean, Seperator As String, bReset As Boolean)
        ' CChar keeps only the first character of Seperator, so a longer separator splits on its
        ' first character alone. Blank parts are skipped.
        Dim Parts As String() = Fieldnames.Split(CChar(Seperator))
        For Each sFieldname As String In Parts
            If sFieldname.Trim = ("") Then Continue For

            SetFieldVisible(sFieldname, Visible, False)
        Next

        If bReset Then Reset()
    End Sub

    Public Sub SetFieldVisible(Fieldname As String, Visible As Boolean, bReset As Boolean)
        ' The add happens only when Me(Fieldname) is False and the remove only when it is True.
        If Visible AndAlso Not Me(Fieldname) Then
            _VisibleFields.Add(Fieldname)
        ElseIf Not Visible AndAlso Me(Fieldname) Then
            _VisibleFields.Remove(Fieldname)
        End If

        If bReset Then Reset()
    End Sub

#End Region 'Public methods

#Region "Add fields"

    ''' <summary>
    ''' Registers a field unless its SQL name belongs to one of the excluded columns of tblDaten,
    ''' tblDatenZusatz, tblGeometrie or tblArten.
    ''' </summary>
    Private Sub AddField(FieldName As String, SQLFieldName As String, Optional FieldCaption As String = "")

        If SQLFieldName.Trim.ToUpper.StartsWith("tblDaten.".ToUpper) Then
            ' The prefix test ignores case. The Substring length equals the prefix length: 9 for
            ' "tblDaten.", 15 for "tblDatenZusatz.", 13 for "tblGeometrie." and 9 for "tblArten.".
            Select Case SQLFieldName.Trim.Substring(9)
                Case "Flag", "Flag_Visible", "xWGS84", "yWGS84", "Date_Service_Upload", "Date_Service_Download", "Flag_Aggregiert", "Anzahl_1", "Anzahl_2", "Anzahl_3", "Anzahl_4", "Anzahl_5", "Anzahl_6", "Anzahl_7", "Anzahl_8", "Anzahl_9", "Anzahl_10", "Anzahl_11", "Anzahl_12", "sDBHerkunft"
                    Return

            End Select
        ElseIf SQLFieldName.Trim.ToUpper.StartsWith("tblDatenZusatz.".ToUpper) Then
            Select Case SQLFieldName.Trim.Substring(15)
                Case "Flag_DataValid", "GUID_Daten", "GUID_Daten_Original", "GUID_Daten_Copy", "Flag_KorrekturDataValid", "Flag_DruckstatusValid"
                    Return

            End Select
        ElseIf SQLFieldName.Trim.ToUpper.StartsWith("tblGeometrie.".ToUpper) Then
            Select Case SQLFieldName.Trim.Substring(13)
                Case "GUID_Ort", "Biotop", "Hoehe", "LAEARaster", "LAEACellCode", "Raster", "LAEA1CellCode", "MTB", "MTBQ", "ID_Toleranz", "Region", "xMinBBox", "yMinBBox", "xMaxBBox", "yMaxBBox", "Date_Service_Upload", "Date_Service_Download", "Area", "Perimeter", "Length", "Flag_FFHZeitraum_3", "Flag_FFHZeitraum_4", "Flag_FFHZeitraum_5", "Flag_FFHZeitraum_6", "Flag_FFHZeitraum_7", "Width", "Height", "RefID", "GUID_Parent", "GUID_Ort_Copy", "GUID_Ort_Original", "ID_Ort_FFH_BfN", "ID_LRT_FFH_BfN", "ID_Art_FFH_BfN", "Flag_Service", "WKB", "ID_Verwendung", "Flag_Intern", "Flag_Visible", "Geometrietyp", "EPSG", "Flag_Group", "GUID_User", "ID_Ort", "GUID_Creator"
                    Return

            End Select
        ElseIf SQLFieldName.Trim.ToUpper.StartsWith("tblArten.".ToUpper) Then
            Select Case SQLFieldName.Trim.Substring(9)
                Case "ID_Art", "Flag_Filter", "ArtenbildURL", "BfN_Code", "Code_EU", "RefID", "ID_Parent", "Flag_InUse", "Flag_Visible", "PhaenogrammURL", "Testfeld"
                    Return

            End Select
        End If


        ' A field already in _AllFields is left alone, so the first registration decides its SQL
        ' name and caption.
        If Contains(_AllFields, FieldName, True) Then Return

        ' Matching is case-insensitive, and a caption found here replaces any FieldCaption the
        ' caller passed.
        Select Case FieldName.Trim.ToLower
            Case "Art_Deutsch".ToLower : FieldCaption = "Artbezeichnung (deutsch)"
            Case "Art_Wissenschaftlich".ToLower : FieldCaption = "Artbezeichnung (wissenschaftlich)"
            Case "Art_Wissenschaftlich_Valid".ToLower : FieldCaption = "Artbezeichnung (gültig)"
            Case "Autor_Valid".ToLower : FieldCaption = "Autor (gültig)"
            Case "Art_User".ToLower : FieldCaption = "Artbezeichnung (Benutzer)"
            Case "BatBaseBiotop".ToLower : FieldCaption = "BatBase Biotop"
            Case "AktuellerZustand".ToLower : FieldCaption = "Aktueller Zustand"
            Case "Koerperseite".ToLower : FieldCaption = "Körperseite"
            Case "BStatus2".ToLower : FieldCaption = "BStatus2 (Brutstatus)"
            Case "RingnummerText".ToLower : FieldCaption = "Ringnummer (Text)"
            Case "Altersdefinition".ToLower : FieldCaption = "Alter"
            Case "EUNomen".ToLower : FieldCaption = "EU-Nomen"
            Case "LAEACellCode".ToLower : FieldCaption = "LAEA: Cell-Code"
            Case "LAEARaster".ToLower : FieldCaption = "LAEA: Rasterwert"
            Case "LAEA1CellCode".ToLower : FieldCaption = "LAEA: Cell-Code (1km)"
            Case "MTB".ToLower : FieldCaption = "TK25: MTB"
            Case "MTBQ".ToLower : FieldCaption = "TK25: MTBQ"
            Case "Raster".ToLower : FieldCaption = "TK25: Rasterwert"
        End Select

        If Not Contains(_AllFields, FieldName, True) Then _AllFields.AddItemToCollection(FieldName)
        If Not _SQLFieldNames.ContainsKey(FieldName) Then _SQLFieldNames.Add(FieldName, SQLFieldName)
        ' A blank caption is not stored, so GetFieldCaption then falls back to the field name.
        If FieldCaption.Trim <> "" And Not _ColumnCaption.ContainsKey(FieldName) Then _ColumnCaption.Add(FieldName, FieldCaption)

    End Sub

#End Region 'Add fields

End Class
