' Checks one field value from a data record against the lookup IDs that are currently allowed for
' that field, and returns True or False. Every branch follows the same path: trim the value, check
' that it is numeric, accept zero when empty input is allowed, then look for it in the integer
' list that GetValidValues returns for a SELECT over the non-deleted rows. Five fields
' (ID_Habitat, ID_Verhalten, ID_Reproduktion, ID_Einheit, ID_Nachweistyp) depend on ID_Kategorie
' and ID_AddIn. For those, the value must be in the category list or the add-in list, and
' InvalidRefListItems.IsItemValid then makes the final decision using the species group and
' Application.System.Bundesland. Any exception inside the method gives False.
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class clsCheck_MBCS

    ''' <summary>
    ''' Returns True when Value is an allowed ID for the field named by FieldName. ID_Kategorie,
    ''' ID_Art and ID_AddIn are used only by the five category-dependent fields. EmptyIsValid
    ''' decides whether a blank value, or zero, is accepted. sErrMsg is an output parameter: it is
    ''' cleared on entry, and only IsItemValid can fill it, so after a False from any simple lookup
    ''' field it stays empty.
    ''' </summary>
    Private Function IsValidValue(FieldName As String, ID_Kategorie As Integer, ID_Art As Integer, ID_AddIn As Integer, Value As String, EmptyIsValid As Boolean, ByRef sErrMsg As String) As Boolean
        Try
            ' The message is cleared before anything else so that a caller reusing the same
            ' variable never sees a message from an earlier call when this call fails for another
            ' reason.
            sErrMsg = ""
            ' These locals are reused by every Case branch. FieldName_SQL and List_SQL are
            ' reassigned before the second lookup in the category branches, so they never carry a
            ' value over between fields.
            Dim FieldName_SQL As String
            Dim List_SQL As String
            Dim DataList As List(Of Integer)
            Dim iCode As Integer

            ' The blank check runs before the field name is looked at. A blank or whitespace-only
            ' value therefore returns EmptyIsValid even for a field name that Case Else would
            ' reject: FieldName "xyz" with Value "  " and EmptyIsValid True returns True. A
            ' Nothing Value throws here and ends in the Catch as False.
            If Value.Trim = "" Then
                Return EmptyIsValid
            End If

            ' Both sides are lowercased and the field name is trimmed, so " id_besatz" matches the
            ' ID_Besatz case. Any name not listed falls to Case Else and is rejected.
            Select Case FieldName.Trim.ToLower
                Case "ID_Deckungsgrad".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    ' The numeric test guards the CInt calls below. Text such as "abc" returns
                    ' False here instead of raising a conversion error.
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    ' Zero is treated as "nothing selected" only when EmptyIsValid is True.
                    ' Otherwise "0" goes on to the lookup and passes only if ID 0 is in the table.
                    ' Because VB's And evaluates both operands, CInt(Value) runs even when
                    ' EmptyIsValid is False.
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Deckungsgrad"
                    List_SQL = "SELECT ID_Deckungsgrad AS Wert FROM tblDeckungsgrad WHERE Flag_Deleted=0"
                    ' GetValidValues receives the field name together with the query text. Its
                    ' result is used as a List(Of Integer) of the allowed IDs.
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    ' Value is a String while DataList holds Integers, so the value is converted
                    ' to Integer before the comparison. For example, "7" matches an entry 7. A
                    ' conversion failure would be caught and return False.
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Besatz follows the same steps as ID_Deckungsgrad, checked against the
                ' non-deleted IDs in tblBesatz.
                Case "ID_Besatz".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Besatz"
                    List_SQL = "SELECT ID_Besatz AS Wert FROM tblBesatz WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Flaechendeckung uses the same steps, with allowed values taken from
                ' tblFlaechendeckung.
                Case "ID_Flaechendeckung".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Flaechendeckung"
                    List_SQL = "SELECT ID_Flaechendeckung AS Wert FROM tblFlaechendeckung WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Hangplatz uses the same steps, with allowed values taken from tblHangplatz.
                Case "ID_Hangplatz".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Hangplatz"
                    List_SQL = "SELECT ID_Hangplatz AS Wert FROM tblHangplatz WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Herausgabegenauigkeit uses the same steps, with allowed values taken from
                ' tblHerausgabegenauigkeit.
                Case "ID_Herausgabegenauigkeit".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Herausgabegenauigkeit"
                    List_SQL = "SELECT ID_Herausgabegenauigkeit AS Wert FROM tblHerausgabegenauigkeit WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Kastentyp uses the same steps, with allowed values taken from tblKastentyp.
                Case "ID_Kastentyp".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Kastentyp"
                    List_SQL = "SELECT ID_Kastentyp AS Wert FROM tblKastentyp WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Lage uses the same steps, with allowed values taken from tblLage.
                Case "ID_Lage".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Lage"
                    List_SQL = "SELECT ID_Lage AS Wert FROM tblLage WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Landschaftstyp uses the same steps, with allowed values taken from
                ' tblLandschaftstyp.
                Case "ID_Landschaftstyp".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Landschaftstyp"
                    List_SQL = "SELECT ID_Landschaftstyp AS Wert FROM tblLandschaftstyp WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Material uses the same steps, with allowed values taken from tblMaterial.
                Case "ID_Material".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Material"
                    List_SQL = "SELECT ID_Material AS Wert FROM tblMaterial WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Qualitaet uses the same steps, with allowed values taken from tblQualitaet.
                Case "ID_Qualitaet".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Qualitaet"
                    List_SQL = "SELECT ID_Qualitaet AS Wert FROM tblQualitaet WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Quartiertyp uses the same steps, with allowed values taken from
                ' tblQuartiertyp.
                Case "ID_Quartiertyp".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Quartiertyp"
                    List_SQL = "SELECT ID_Quartiertyp AS Wert FROM tblQuartiertyp WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Verwendung uses the same steps, with allowed values taken from tblVerwendung.
                Case "ID_Verwendung".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Verwendung"
                    List_SQL = "SELECT ID_Verwendung AS Wert FROM tblVerwendung WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Toleranz uses the same steps, with allowed values taken from tblToleranz.
                Case "ID_Toleranz".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Toleranz"
                    List_SQL = "SELECT ID_Toleranz AS Wert FROM tblToleranz WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Wuchsstelle uses the same steps, with allowed values taken from
                ' tblWuchsstelle.
                Case "ID_Wuchsstelle".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Wuchsstelle"
                    List_SQL = "SELECT ID_Wuchsstelle AS Wert FROM tblWuchsstelle WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_GenauigkeitAnzahl has no table of its own. Its allowed values come from the
                ' shared tblUserRefList.
                Case "ID_GenauigkeitAnzahl".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_GenauigkeitAnzahl"
                    ' Only the tblUserRefList rows with this ID_UF are allowed, and their ID_URef
                    ' column is returned as Wert. An ID that exists in the list under a different
                    ' ID_UF is therefore rejected.
                    List_SQL = "SELECT ID_URef AS Wert FROM tblUserRefList WHERE ID_UF=64 AND Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Revierstatus uses the same steps, with allowed values taken from
                ' tblRevierstatus.
                Case "ID_Revierstatus".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Revierstatus"
                    List_SQL = "SELECT ID_Revierstatus AS Wert FROM tblRevierstatus WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Schicht uses the same steps. Its table name differs from the field name:
                ' values are read from tblSchichten.
                Case "ID_Schicht".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Schicht"
                    List_SQL = "SELECT ID_Schicht AS Wert FROM tblSchichten WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Stadium uses the same steps, with allowed values taken from tblStadium.
                Case "ID_Stadium".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Stadium"
                    List_SQL = "SELECT ID_Stadium AS Wert FROM tblStadium WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Substrat uses the same steps, with allowed values taken from tblSubstrat.
                Case "ID_Substrat".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Substrat"
                    List_SQL = "SELECT ID_Substrat AS Wert FROM tblSubstrat WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Substratzustand uses the same steps, with allowed values taken from
                ' tblSubstratzustand.
                Case "ID_Substratzustand".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Substratzustand"
                    List_SQL = "SELECT ID_Substratzustand AS Wert FROM tblSubstratzustand WHERE Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Traegerbaum, like ID_GenauigkeitAnzahl, draws its values from tblUserRefList,
                ' here with a different ID_UF filter.
                Case "ID_Traegerbaum".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Traegerbaum"
                    ' The order of the two WHERE conditions does not change the result. Only the
                    ' non-deleted rows with this ID_UF count.
                    List_SQL = "SELECT ID_URef AS Wert FROM tblUserRefList WHERE Flag_Deleted=0 AND ID_UF=132"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        Return False
                    Else
                        Return True
                    End If

                ' ID_Habitat is the first category-dependent field. Which IDs are allowed depends
                ' on ID_Kategorie and, as a fallback, on ID_AddIn, and a final species-specific
                ' check follows.
                Case "ID_Habitat".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    ' With no category, any non-blank value is accepted. This check comes before
                    ' the numeric test, so even "abc" returns True when ID_Kategorie is 0.
                    If ID_Kategorie = 0 Then
                        Return True
                    End If

                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If

                    ' The field name and the column name both include the category number. For
                    ' ID_Kategorie 3 the query reads "... WHERE Flag_3=1 AND Flag_Deleted=0", so
                    ' each category has its own list.
                    FieldName_SQL = "ID_Habitat_Kategorie_" & ID_Kategorie
                    List_SQL = "SELECT ID_Habitat AS Wert FROM tblHabitat WHERE Flag_" & ID_Kategorie & "=1 AND Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        ' Without an add-in there is no second list, so a value missing from the
                        ' category list is rejected at once.
                        If ID_AddIn = 0 Then
                            Return False
                        End If
                        ' Fallback: the value may also be allowed because the add-in's Modul_
                        ' column is set. For ID_AddIn 5 the query filters on Modul_5=1. Passing
                        ' either the category list or this list is enough to continue.
                        FieldName_SQL = "ID_Habitat_Modul_" & ID_Kategorie
                        List_SQL = "SELECT ID_Habitat AS Wert FROM tblHabitat WHERE Modul_" & ID_AddIn & "=1 AND Flag_Deleted=0"
                        DataList = GetValidValues(FieldName_SQL, List_SQL)
                        If Not DataList.Contains(Value) Then
                            Return False
                        End If
                    End If
                    ' The species record for ID_Art supplies its group code for the final check.
                    ' If that lookup throws, the Catch returns False.
                    iCode = Application.NetObjects.ArtData.ArtData(ID_Art).ID_Gruppe
                    ' A value found in a list can still be rejected here. IsItemValid receives the
                    ' table, the ID, the category, the species group, the species and Bundesland,
                    ' and its result is returned directly. This is the only call in the method
                    ' that can set sErrMsg.
                    Return Application.NetObjects.InvalidRefListItems.IsItemValid(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblHabitat, CInt(Value), ID_Kategorie, iCode, ID_Art, Application.System.Bundesland, sErrMsg)

                ' ID_Verhalten follows the ID_Habitat steps, using tblVerhalten for the Flag_ and
                ' Modul_ lists and for the final IsItemValid check.
                Case "ID_Verhalten".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    ' As with ID_Habitat, a zero category accepts any non-blank value before it is
                    ' checked for being numeric.
                    If ID_Kategorie = 0 Then
                        Return True
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Verhalten_Kategorie_" & ID_Kategorie
                    List_SQL = "SELECT ID_Verhalten AS Wert FROM tblVerhalten WHERE Flag_" & ID_Kategorie & "=1 AND Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    ' If the value is not in the category list, it passes only when an add-in is
                    ' given and its Modul_ column marks the value.
                    If Not DataList.Contains(Value) Then
                        If ID_AddIn = 0 Then
                            Return False
                        End If
                        FieldName_SQL = "ID_Verhalten_Modul_" & ID_Kategorie
                        List_SQL = "SELECT ID_Verhalten AS Wert FROM tblVerhalten WHERE Modul_" & ID_AddIn & "=1 AND Flag_Deleted=0"
                        DataList = GetValidValues(FieldName_SQL, List_SQL)
                        If Not DataList.Contains(Value) Then
                            Return False
                        End If
                    End If

                    ' The species group feeds the final tblVerhalten check, which can reject the
                    ' value and fill sErrMsg.
                    iCode = Application.NetObjects.ArtData.ArtData(ID_Art).ID_Gruppe
                    Return Application.NetObjects.InvalidRefListItems.IsItemValid(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblVerhalten, CInt(Value), ID_Kategorie, iCode, ID_Art, Application.System.Bundesland, sErrMsg)

                ' ID_Reproduktion follows the same two-list scheme, with tblReproduktion.
                Case "ID_Reproduktion".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If ID_Kategorie = 0 Then
                        Return True
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    ' For ID_Kategorie 2, for example, the query filters tblReproduktion on
                    ' Flag_2=1.
                    FieldName_SQL = "ID_Reproduktion_Kategorie_" & ID_Kategorie
                    List_SQL = "SELECT ID_Reproduktion AS Wert FROM tblReproduktion WHERE Flag_" & ID_Kategorie & "=1 AND Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        If ID_AddIn = 0 Then
                            Return False
                        End If
                        FieldName_SQL = "ID_Reproduktion_Modul_" & ID_Kategorie
                        List_SQL = "SELECT ID_Reproduktion AS Wert FROM tblReproduktion WHERE Modul_" & ID_AddIn & "=1 AND Flag_Deleted=0"
                        DataList = GetValidValues(FieldName_SQL, List_SQL)
                        If Not DataList.Contains(Value) Then
                            Return False
                        End If
                    End If

                    ' A value that passed a list is still subject to the species-specific rule for
                    ' tblReproduktion.
                    iCode = Application.NetObjects.ArtData.ArtData(ID_Art).ID_Gruppe
                    Return Application.NetObjects.InvalidRefListItems.IsItemValid(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblReproduktion, CInt(Value), ID_Kategorie, iCode, ID_Art, Application.System.Bundesland, sErrMsg)

                ' ID_Einheit follows the same scheme. Its table name is plural: tblEinheiten.
                Case "ID_Einheit".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If ID_Kategorie = 0 Then
                        Return True
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Einheit_Kategorie_" & ID_Kategorie
                    ' The category column is Flag_ followed by the category number, read from
                    ' tblEinheiten. The final check below uses the matching eTables.tblEinheiten
                    ' entry.
                    List_SQL = "SELECT ID_Einheit AS Wert FROM tblEinheiten WHERE Flag_" & ID_Kategorie & "=1 AND Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    If Not DataList.Contains(Value) Then
                        If ID_AddIn = 0 Then
                            Return False
                        End If
                        FieldName_SQL = "ID_Einheit_Modul_" & ID_Kategorie
                        List_SQL = "SELECT ID_Einheit AS Wert FROM tblEinheiten WHERE Modul_" & ID_AddIn & "=1 AND Flag_Deleted=0"
                        DataList = GetValidValues(FieldName_SQL, List_SQL)
                        If Not DataList.Contains(Value) Then
                            Return False
                        End If
                    End If

                    iCode = Application.NetObjects.ArtData.ArtData(ID_Art).ID_Gruppe
                    ' The result of IsItemValid for tblEinheiten is returned unchanged, together
                    ' with any message it sets.
                    Return Application.NetObjects.InvalidRefListItems.IsItemValid(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblEinheiten, CInt(Value), ID_Kategorie, iCode, ID_Art, Application.System.Bundesland, sErrMsg)


                ' ID_Nachweistyp follows the same two-list scheme plus the final check, with
                ' tblNachweistyp.
                Case "ID_Nachweistyp".ToLower
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    If ID_Kategorie = 0 Then
                        Return True
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                        Return False
                    End If
                    If CInt(Value) = 0 And EmptyIsValid Then
                        Return True
                    End If
                    FieldName_SQL = "ID_Nachweistyp_Kategorie_" & ID_Kategorie
                    List_SQL = "SELECT ID_Nachweistyp AS Wert FROM tblNachweistyp WHERE Flag_" & ID_Kategorie & "=1 AND Flag_Deleted=0"
                    DataList = GetValidValues(FieldName_SQL, List_SQL)
                    ' A value outside the category list falls back to the add-in list, as in the
                    ' other category-dependent fields.
                    If Not DataList.Contains(Value) Then
                        If ID_AddIn = 0 Then
                            Return False
                        End If
                        FieldName_SQL = "ID_Nachweistyp_Modul_" & ID_Kategorie
                        List_SQL = "SELECT ID_Nachweistyp AS Wert FROM tblNachweistyp WHERE Modul_" & ID_AddIn & "=1 AND Flag_Deleted=0"
                        DataList = GetValidValues(FieldName_SQL, List_SQL)
                        If Not DataList.Contains(Value) Then
                            Return False
                        End If
                    End If

                    iCode = Application.NetObjects.ArtData.ArtData(ID_Art).ID_Gruppe
                    ' Final species-specific check for tblNachweistyp. Its Boolean is the method's
                    ' result.
                    Return Application.NetObjects.InvalidRefListItems.IsItemValid(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblNachweistyp, CInt(Value), ID_Kategorie, iCode, ID_Art, Application.System.Bundesland, sErrMsg)

                ' Field names not matched above are rejected, but only when the value is
                ' non-blank, since blank values have already returned.
                Case Else
                    Return False
            End Select

        Catch
            ' Every exception ends here as False: a Nothing FieldName or Value, a number too large
            ' for CInt (OverflowException), or an error from GetValidValues, the species lookup or
            ' IsItemValid. The caller cannot tell these apart from an ordinary rejection.
            Return False
        End Try
    End Function

End Class
