' Turns enumerations into display data: GetDataTable builds a two- or more-column DataTable of
' description and integer value for one enum chosen by an eEnumDataTables selector, and the
' GetEnumDescription overloads supply the text for each member. GetDataTable picks the enum type
' in one Select block and the matching description overload in a second. The second block must
' list the same selectors as the first, and it converts each integer back to the enum with CType
' so the right overload is bound at compile time. Each overload reads the member's
' DescriptionAttribute by reflection and falls back to the member name. Two further enumerations
' and an application title constant share the class.
Option Explicit On
Imports System.ComponentModel
Imports System.Reflection
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses

''' =======================================================================
''' <summary>
''' Enums
''' </summary>
''' <remarks></remarks>
''' =======================================================================
Partial Public Class clsEnums

    ''' <summary>
    ''' A Const is compiled into every assembly that references it, so changing this text only
    ''' reaches other projects after they are rebuilt.
    ''' </summary>
    Public Const cAppTitle As String = "MultiBaseCS"

    ''' <summary>
    ''' Columns are created first, then one row per enum value, with excluded values and blank
    ''' descriptions left out. The result is Nothing when the selector has no case below, and a
    ''' table (possibly with zero rows) otherwise. FieldName_Description and FieldName_Value become
    ''' the column names, so they must differ from each other and from "STDTableRow" and "ID_Sort",
    ''' or Columns.Add throws a DuplicateNameException.
    ''' </summary>
    Public Shared Function GetDataTable(ByVal nEnum As eEnumDataTables, ByVal FieldName_Description As String, ByVal FieldName_Value As String, ByVal AddStdTableRow As Boolean, Optional ByVal ExcludeValues As List(Of Integer) = Nothing) As DataTable
        Dim dt As New DataTable
        Dim col As DataColumn = Nothing
        Dim row As DataRow = Nothing
        Dim values As Integer() = Nothing

        ' The description column is String and the value column Int32, so any value stored later
        ' must convert to those types.
        col = New DataColumn(FieldName_Description, Type.GetType("System.String"))
        dt.Columns.Add(col)
        col = New DataColumn(FieldName_Value, Type.GetType("System.Int32"))
        dt.Columns.Add(col)
        ' The extra column exists only when requested, and the row loop writes it only under the
        ' same flag, so both checks must stay in step.
        If AddStdTableRow Then
            col = New DataColumn("STDTableRow", Type.GetType("System.Int32"))
            dt.Columns.Add(col)
        End If

        ' Only the ArtDerBeobachtung table gets an ID_Sort column; the row loop fills it under the
        ' same selector, and a new sort column needs both places changed.
        Select Case nEnum
            Case eEnumDataTables.ArtDerBeobachtung
                col = New DataColumn("ID_Sort", Type.GetType("System.Int32"))
                dt.Columns.Add(col)
        End Select

        ' Enum.GetValues returns an array of the enum type. DirectCast to Integer() only succeeds
        ' when the enum's underlying type is Integer, so every enum mapped here must be declared
        ' with that base type or the cast throws InvalidCastException. The values come back
        ' ordered by unsigned magnitude, which sets the row order of the table.
        Select Case nEnum
            Case eEnumDataTables.Geschlecht
                values = DirectCast([Enum].GetValues(GetType(eGeschlecht)), Integer())
            Case eEnumDataTables.Personentypen
                values = DirectCast([Enum].GetValues(GetType(ePersonentyp)), Integer())
            Case eEnumDataTables.RegionTypen
                values = DirectCast([Enum].GetValues(GetType(eRegionTyp)), Integer())
            Case eEnumDataTables.Synchronisieren
                values = DirectCast([Enum].GetValues(GetType(eSynchronisieren)), Integer())
            Case eEnumDataTables.KorrekturElementStatus
                values = DirectCast([Enum].GetValues(GetType(eKorrekturElementStatus)), Integer())
            Case eEnumDataTables.JaNein
                values = DirectCast([Enum].GetValues(GetType(eJaNein)), Integer())
            Case eEnumDataTables.JaNeinOhneNull
                values = DirectCast([Enum].GetValues(GetType(eJaNeinOhneNull)), Integer())
            Case eEnumDataTables.Ja
                values = DirectCast([Enum].GetValues(GetType(eJa)), Integer())
            Case eEnumDataTables.Nein
                values = DirectCast([Enum].GetValues(GetType(eNein)), Integer())
            Case eEnumDataTables.UnklareMeldung
                values = DirectCast([Enum].GetValues(GetType(eUnklareMeldung)), Integer())
            Case eEnumDataTables.Bundesland
                ' The Bundesland list comes from an enum in the referenced base-classes library,
                ' not from this class, so its members and numbers are defined there.
                values = DirectCast([Enum].GetValues(GetType(NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)), Integer())
            Case eEnumDataTables.Korrekturtyp
                values = DirectCast([Enum].GetValues(GetType(eKorrekturTyp)), Integer())
            Case eEnumDataTables.LageImFFHGebiet
                values = DirectCast([Enum].GetValues(GetType(eLageImFFHGebiet)), Integer())
            Case eEnumDataTables.UserGroups
                values = DirectCast([Enum].GetValues(GetType(eUserGroup)), Integer())
            Case eEnumDataTables.ArtDerBeobachtung
                values = DirectCast([Enum].GetValues(GetType(eArtBeobachtung)), Integer())
            Case eEnumDataTables.Benutzer_UseHerkuenfte
                values = DirectCast([Enum].GetValues(GetType(eModeHerkunft)), Integer())
        End Select

        ' Nothing, not an empty table, signals an unmapped selector; callers that bind the result
        ' directly must check for it.
        If values Is Nothing Then
            Return Nothing
        Else
            For Each value As Integer In values
                ' ExcludeValues is compared by integer value; for example, passing a list holding
                ' 0 leaves out whichever member has value 0, and Nothing means no value is
                ' excluded.
                If ExcludeValues IsNot Nothing AndAlso ExcludeValues.Contains(value) Then Continue For
                row = dt.NewRow
                With row
                    ' Each case converts the integer back to its own enum type so that the
                    ' compiler binds the matching GetEnumDescription overload. A selector listed
                    ' in the first Select but missing here leaves the description DBNull, whose
                    ' ToString is empty, so every row is then dropped.
                    Select Case nEnum
                        Case eEnumDataTables.Geschlecht
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eGeschlecht))
                        Case eEnumDataTables.Personentypen
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, ePersonentyp))
                        Case eEnumDataTables.RegionTypen
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eRegionTyp))
                        Case eEnumDataTables.Synchronisieren
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eSynchronisieren))
                        Case eEnumDataTables.KorrekturElementStatus
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eKorrekturElementStatus))
                        Case eEnumDataTables.JaNein
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eJaNein))
                        Case eEnumDataTables.JaNeinOhneNull
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eJaNeinOhneNull))
                        Case eEnumDataTables.Ja
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eJa))
                        Case eEnumDataTables.Nein
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eNein))
                        Case eEnumDataTables.UnklareMeldung
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eUnklareMeldung))
                        Case eEnumDataTables.Bundesland
                            ' Bundesland names come from GetBundeslandName in the referenced
                            ' components library rather than from a DescriptionAttribute.
                            .Item(FieldName_Description) = NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(value, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender))
                        Case eEnumDataTables.Korrekturtyp
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eKorrekturTyp))
                        Case eEnumDataTables.LageImFFHGebiet
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eLageImFFHGebiet))
                        Case eEnumDataTables.UserGroups
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eUserGroup))
                        Case eEnumDataTables.ArtDerBeobachtung
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eArtBeobachtung))
                        Case eEnumDataTables.Benutzer_UseHerkuenfte
                            .Item(FieldName_Description) = GetEnumDescription(CType(value, eModeHerkunft))
                    End Select
                    ' The raw integer is stored, so a bound control returns the numeric enum
                    ' value, not the member name.
                    .Item(FieldName_Value) = value
                    ' Every row of an enum table gets 1 in STDTableRow when the column was
                    ' requested.
                    If AddStdTableRow Then .Item("STDTableRow") = 1
                    Select Case nEnum
                        Case eEnumDataTables.ArtDerBeobachtung
                            ' ID_Sort repeats the value, so sorting on it gives the numeric order
                            ' of the observation-type members.
                            .Item("ID_Sort") = value
                    End Select
                    ' A row whose description is empty or only whitespace is skipped before
                    ' Rows.Add. NewRow alone does not attach the row, so nothing is left in the
                    ' table. An empty Description attribute is therefore a way to keep a member
                    ' out of the list.
                    If .Item(FieldName_Description).ToString.Trim = "" Then Continue For
                End With
                ' Only rows that passed both the exclusion and blank checks are attached here.
                dt.Rows.Add(row)
            Next
            ' If every value was excluded or blank, this is a table with columns but no rows.
            Return dt
        End If
    End Function

    ''' <summary>
    ''' Looks up the public static field named after the constant and returns the text of its
    ''' DescriptionAttribute. If the field has no attribute, the member name is returned, and if no
    ''' field matches, the result is an empty string. Each overload below repeats this logic for one
    ''' enum type.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eWorkerItemStatus) As String
        ' ToString gives the member name for a defined value; for an undefined value such as 99 it
        ' gives "99", GetField finds no field of that name and the method returns an empty string.
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            ' Only attributes declared on the field itself are read (inherit is False); the array
            ' is typed as DescriptionAttribute() because the filter argument restricts the result
            ' to that type.
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                ' Presence of the attribute decides the branch, so an attribute with empty text
                ' returns empty rather than the member name.
                Return attributes(0).Description
            Else
                ' Without an attribute the code name itself, such as a member written in
                ' CamelCase, is what the user sees.
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Overload resolution uses the argument's static type, so a caller holding an Integer must
    ''' convert it with CType to this enum first, as GetDataTable does for its own enums.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eWorkerItemType) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' If this enum is a flags type, a combined value's ToString is a comma-separated list of
    ''' names; no field has that name, so the result is empty.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eCreativeCommonsLicense) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' The attribute is read by reflection on every call and nothing is cached, so calling this in
    ''' a loop repeats the lookup each time.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eModusArtenMemoBundesland) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' This overload and the eFFHKBSGruppe one below take different types, so each value binds only
    ''' to the overload of its own enum.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eFFHKBSLRTGruppe) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the attribute text, the member name, or an empty string, exactly as the overloads
    ''' above.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eFFHKBSGruppe) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the Benutzer_UseHerkuenfte selector.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eModeHerkunft) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' No eEnumDataTables case maps to this enum in GetDataTable, so no table can be built from it
    ''' there. A new selector needs a case in both Select blocks plus this overload.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eFFHDataType) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' The attribute text is returned untrimmed; GetDataTable trims only to test for blankness and
    ''' stores the original text.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eDataTransferFieldTransponiert) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Separate from the transposed variant above; the two enums are distinct types even where
    ''' member names match.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eDataTransferField) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the UserGroups selector; a group whose description is
    ''' blank is dropped from that table.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eUserGroup) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the ArtDerBeobachtung selector, the only one that also
    ''' fills ID_Sort.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eArtBeobachtung) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the KorrekturElementStatus selector.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eKorrekturElementStatus) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' At most one DescriptionAttribute can be applied to a field, so taking element 0 reads the
    ''' whole description.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eApplicationConfigGroup) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Uses the same reflection lookup; a constant renamed in its enum changes the fallback text
    ''' returned here when no attribute is present.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eCheckMBCSItemType) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns an empty string rather than Nothing for values without a matching field, so callers
    ''' can concatenate or trim the result without a null check.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eArtDisplayModus) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Like every overload here, this lookup only reads metadata and changes no state.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eSubSystem) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' The member is found by its exact name, so only values that correspond to a declared constant
    ''' produce a description or name.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eClearRegistry) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the LageImFFHGebiet selector.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eLageImFFHGebiet) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the Ja selector.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eJa) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the Nein selector.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eNein) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the JaNeinOhneNull selector.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eJaNeinOhneNull) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' The enum's code name is the fallback text, so adding a DescriptionAttribute to a member
    ''' changes what this returns without changing any caller.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eTaxaStatus) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' The lookup searches public static fields only, which is where the members of an enum are
    ''' declared.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eExport_BirdBase_Type) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the Korrekturtyp selector.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eKorrekturTyp) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the description of a single named constant; combined or out-of-range values give an
    ''' empty string.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eImportTypes) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the UnklareMeldung selector.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eUnklareMeldung) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the Synchronisieren selector.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eSynchronisieren) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the JaNein selector, which is a separate enum from
    ''' JaNeinOhneNull and has its own members.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eJaNein) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the Personentypen selector.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As ePersonentyp) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the RegionTypen selector.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eRegionTyp) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' GetDataTable uses this overload for the Geschlecht selector.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eGeschlecht) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Image types and edit modes below have separate overloads, so each returns text from its own
    ''' enum's attributes.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eReferenzArtImageType) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the attribute text, the member name, or an empty string, exactly as the other
    ''' overloads.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eReferenzArtEditMode) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' A value cast from an integer that matches no member of this enum yields an empty string, not
    ''' an exception.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eKategorie) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' The lookup ignores any DescriptionAttribute declared on the enum type itself and reads only
    ''' the member's field.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eVersion) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' The result depends only on the enum's metadata, so equal values always give equal text.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eParameter) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' The lookup matches the field name exactly as ToString returns it.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eAnalysisTypeBatBase) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the member name when no attribute is set, so the code identifier can surface as
    ''' display text.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eAddInType) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Same reflection lookup as the overloads above, for the map-type enum.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eMapType) As String
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then
            Return ""
        Else
            Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
            If attributes.Length > 0 Then
                Return attributes(0).Description
            Else
                Return EnumConstant.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' The members carry explicit consecutive values, 1627 to 1631, so inserting one means choosing
    ''' its number by hand.
    ''' </summary>
    Public Enum URLsBrowserPage
        URL_Home_Edition = 1627
        URL_Professional_Edition = 1628
        URL_Server_Edition = 1629
        URL_BirdBase_Edition = 1630
        URL_Taxa = 1631
    End Enum

    ''' <summary>
    ''' Values are explicit and skip 5 and 7. A member added without a value takes the previous
    ''' value plus one; for example, one placed after eDatenpflege = 9 would get 10, equal to
    ''' eTextImport, and VB accepts the duplicate silently.
    ''' </summary>
    Public Enum eAction
        eDatenbankImport = 1
        eExcelImport = 2
        eDatenbankExport = 3
        eExcelExport = 4
        eShapeExport = 6
        eRasterExport = 8
        eDatenpflege = 9
        eTextImport = 10
        eInsectISExport = 11
        eInsectISImport = 12
        eOpenDesktopGis = 13
        eExportDesktopGis = 14
        eKML = 15
        eGML = 16
        eXML = 17
        eFilterShape = 18
        eFilterUnicode = 19
        eFilterSQL = 20
        eExportMap = 21
        eReferenzlistenUpdate = 22
        eExcelImportBatBase = 23
        eLockStatusChanged = 24
        eOtherExport = 25
        eOtherImport = 26
        eOtherLog = 27
    End Enum
End Class
