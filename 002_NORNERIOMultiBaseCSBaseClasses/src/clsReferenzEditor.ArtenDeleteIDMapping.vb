' Builds lookup tables for species types and taxa status, edits and removes the current species'
' detail, phenogram, region, image and external ID mapping rows, and offers helpers used during
' import. Most edit methods first require a current species (_ID_Art) and a passing Arten_CanEdit
' check on the species node. Removal follows one rule throughout: a negative row ID is deleted
' outright, while zero or positive IDs are soft-deleted by setting Flag_Deleted and resetting
' Flag_Sync to 0. Multi-valued fields are kept as one separator-joined string, read and written
' through Arten_GetValue and Arten_SetValue under the same eBundeslaender value 20016.
Imports NORNERIO.Standard
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Windows.Forms.File_Folder.DirectoryChooser

Partial Public Class clsReferenzEditor

    ''' <summary>
    ''' Loads species types with ID_ArtenTyp above 0, ordered by ID_Sort, and appends the
    ''' description in brackets to each type name for display. For example, type "Pilz" with
    ''' description "Fungi" becomes "Pilz (Fungi)", while "Pilz" with "pilz" stays unchanged because
    ''' the comparison is trimmed and case-insensitive. A null description on a non-empty name gives
    ''' "Name ()".
    ''' </summary>
    Public Function Arten_GetArtenTypData() As DataTable
        Dim sql As New StringBuilder
        Dim oDataset As DataSet
        Dim oEntry As Object

        sql.Append("SELECT ID_ArtenTyp AS ID_ArtenTyp,ID_Sort AS ID_Sort,Artentyp AS Artentyp,Beschreibung AS Beschreibung ")
        sql.Append("FROM tblArtenTyp WHERE ID_ArtenTyp > 0 ")
        sql.Append("ORDER BY ID_Sort")
        oDataset = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, sql.ToString, 0, False, Nothing, True, 0)

        ' Only the in-memory rows of the returned table are rewritten below; no update is sent to
        ' the database.
        Arten_GetArtenTypData = oDataset.Tables(0)

        For Each oEntry In Arten_GetArtenTypData.Rows
            If NZ(oEntry.Item("Beschreibung"), "").ToString.Trim.ToLower = NZ(oEntry.Item("ArtenTyp"), "").ToString.Trim.ToLower Then
                Continue For
            End If
            oEntry.Item("ArtenTyp") = NZ(oEntry.Item("ArtenTyp"), "").ToString.Trim & " (" & NZ(oEntry.Item("Beschreibung"), "").ToString.Trim & ")"
        Next
    End Function

    ''' <summary>
    ''' Builds an unbound table with one row per eTaxaStatus value, labelled by its enum description
    ''' and with ID_Sort fixed at 0. Rows follow the order of Enum.GetValues, which sorts by
    ''' underlying value. TaxaUngueltig appears only when AllowInvalidTaxa is True.
    ''' </summary>
    Public Function Arten_GetTaxaStatusData(AllowInvalidTaxa As Boolean) As DataTable
        Dim oRow As DataRow
        Dim oValue As Integer

        Arten_GetTaxaStatusData = New DataTable
        Arten_GetTaxaStatusData.Columns.Add(New DataColumn("ID_TaxaStatus", System.Type.GetType("System.Int32")))
        Arten_GetTaxaStatusData.Columns.Add(New DataColumn("ID_Sort", System.Type.GetType("System.Int32")))
        Arten_GetTaxaStatusData.Columns.Add(New DataColumn("TaxaStatus", System.Type.GetType("System.String")))

        ' The loop variable is an Integer, so each enum value is converted to its number here and
        ' cast back for the description lookup.
        For Each oValue In [Enum].GetValues(GetType(clsEnums.eTaxaStatus))
            If oValue = clsEnums.eTaxaStatus.TaxaUngueltig Then
                If AllowInvalidTaxa = False Then
                    Continue For
                End If
            End If

            oRow = Arten_GetTaxaStatusData.NewRow

            With oRow
                .Item("ID_TaxaStatus") = oValue
                .Item("ID_Sort") = 0
                .Item("TaxaStatus") = clsEnums.GetEnumDescription(CType(oValue, clsEnums.eTaxaStatus))
            End With

            Arten_GetTaxaStatusData.Rows.Add(oRow)
        Next
    End Function

#Region "Details"
    ''' <summary>
    ''' Returns False without touching the database when there is no current species, editing is not
    ''' allowed or the detail ID is 0. Resetting Flag_Sync marks the row as changed; the result is
    ''' True only if at least one row was updated.
    ''' </summary>
    Public Function Arten_Detail_SetVisible(ID_ArtenDetails As Integer, NewValue As Boolean) As Boolean
        Dim sql As String

        If Me._ID_Art = 0 Then Return False
        If Arten_CanEdit(Arten_ArtenNode(), False) = False Then Return False

        If ID_ArtenDetails = 0 Then Return False

        sql = "UPDATE tblArtenDetails SET Flag_Visible=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(NewValue, Me.DataBase.Connection) & ",Flag_Sync=0 WHERE ID_ArtenDetails=" & ID_ArtenDetails
        If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql, 0, Nothing, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A negative ID is removed with DELETE, and any other ID gets Flag_Deleted set through
    ''' FormatBoolean. An ID of 0 is not rejected and takes the update branch. Returns True only
    ''' when a row was affected.
    ''' </summary>
    Public Function Arten_Detail_Delete(ID_ArtenDetails As Integer) As Boolean
        Dim sql As String

        If Me._ID_Art = 0 Then Return False
        If Arten_CanEdit(Arten_ArtenNode(), False) = False Then Return False

        If ID_ArtenDetails < 0 Then
            sql = "DELETE FROM tblArtenDetails WHERE ID_ArtenDetails=" & ID_ArtenDetails
            If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql, 0, Nothing, True) > 0 Then

                Return True
            End If
        Else
            sql = "UPDATE tblArtenDetails SET Flag_Deleted=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, Me.DataBase.Connection) & ",Flag_Sync=0 WHERE ID_ArtenDetails=" & ID_ArtenDetails
            If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql, 0, Nothing, True) > 0 Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Same negative-versus-soft-delete rule as the detail delete, but here the deleted flag is
    ''' written as the literal 1.
    ''' </summary>
    Public Function Arten_Phaenogramm_Delete(ID_Phaenogramm As Integer) As Boolean
        Dim sql As String

        If Me._ID_Art = 0 Then Return False
        If Arten_CanEdit(Arten_ArtenNode(), False) = False Then Return False

        If ID_Phaenogramm < 0 Then
            sql = "DELETE FROM tblArtenPhaenogramm WHERE ID_Phaenogramm=" & ID_Phaenogramm
            If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql, 0, Nothing, True) > 0 Then

                Return True
            End If
        Else
            sql = "UPDATE tblArtenPhaenogramm SET Flag_Deleted=1,Flag_Sync=0 WHERE ID_Phaenogramm=" & ID_Phaenogramm
            If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql, 0, Nothing, True) > 0 Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Region mappings follow the same rule: a negative ID_Mapping is deleted, any other is flagged
    ''' deleted and marked for sync with Flag_Sync=0.
    ''' </summary>
    Public Function Arten_Region_Delete(ID_Mapping As Integer) As Boolean
        Dim sql As String

        If Me._ID_Art = 0 Then Return False
        If Arten_CanEdit(Arten_ArtenNode(), False) = False Then Return False

        If ID_Mapping < 0 Then
            sql = "DELETE FROM tblArtenRegionMapping WHERE ID_Mapping=" & ID_Mapping
            If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql, 0, Nothing, True) > 0 Then

                Return True
            End If
        Else
            sql = "UPDATE tblArtenRegionMapping SET Flag_Deleted=1,Flag_Sync=0 WHERE ID_Mapping=" & ID_Mapping
            If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql, 0, Nothing, True) > 0 Then
                Return True
            End If
        End If

        Return False
    End Function

    Public Function Arten_Image_Delete(ID_ArtenImage As Integer) As Boolean
        Dim sql As String

        If Me._ID_Art = 0 Then Return False
        ' Unlike the other delete methods, an image ID of 0 is rejected here, before the
        ' edit-right check is run.
        If ID_ArtenImage = 0 Then Return False
        If Arten_CanEdit(Arten_ArtenNode(), False) = False Then Return False

        If ID_ArtenImage < 0 Then
            sql = "DELETE FROM tblArtenImages WHERE ID_ArtenImage=" & ID_ArtenImage
            If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql, 0, Nothing, True) > 0 Then

                Return True
            End If
        Else
            sql = "UPDATE tblArtenImages SET Flag_Deleted=1,Flag_Sync=0 WHERE ID_ArtenImage=" & ID_ArtenImage
            If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql, 0, Nothing, True) > 0 Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Writes Wert into the column chosen by ID_ValueTyp: 1 Wert_Bit, 2 and 5 Wert_Long, 3
    ''' Wert_String, 4 Wert_Memo. Because Flag_Deleted is always reset to 0, storing a value also
    ''' restores a soft-deleted detail row. Returns False when a numeric value is not a number, when
    ''' a reference value fails validation, or when no row is updated.
    ''' </summary>
    Private Function Arten_Detail_Store_Update(ID_ArtenDetails As Integer, ID_Referenz As Integer, ID_Bundesland As Integer, ID_ValueTyp As Integer, Wert As String) As Boolean
        Dim sql As New StringBuilder

        sql.Append("UPDATE tblArtenDetails SET Flag_Sync=0,Flag_Deleted=0,")
        Select Case ID_ValueTyp
            Case 1
                sql.Append("Wert_Bit=")
                Select Case Wert
                    ' The match is exact and case-sensitive, so "ja" stores 1 but "Ja" or "True"
                    ' store 0.
                    Case "1", "true", "ja", "on"
                        sql.Append("1")
                    Case Else
                        sql.Append("0")
                End Select
            Case 2
                sql.Append("Wert_Long=")
                If IsNumber(Wert) Then
                    sql.Append(CInt(Wert))
                Else
                    Return False
                End If
            Case 3
                sql.Append("Wert_String=")
                ' Truncation happens before quotes are doubled, so a 300-character value keeps its
                ' first 255 characters even though the escaped literal may be longer.
                If Wert.Length > 255 Then Wert = Wert.Substring(0, 255)
                sql.Append("'" & Wert.Replace("'", "''") & "'")
            Case 4
                sql.Append("Wert_Memo=")
                sql.Append("'" & Wert.Replace("'", "''") & "'")
            Case 5
                sql.Append("Wert_Long=")
                If IsNumber(Wert) Then
                    ' Type 5 values must also pass Arten_IsReferenzValueValid for the given
                    ' reference and Bundesland, otherwise nothing is written.
                    If Arten_IsReferenzValueValid(ID_Referenz, ID_Bundesland, CInt(Wert)) Then
                        sql.Append(CInt(Wert))
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
        End Select

        sql.Append(" WHERE ID_ArtenDetails=" & ID_ArtenDetails)
        If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql.ToString, 0, Nothing, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

    ''' <summary>
    ''' Reads one stored string, splits it on the separator, and returns the trimmed non-empty
    ''' parts. For example, "a; b;;c" split on ";" yields a, b and c. A blank stored value gives an
    ''' empty list.
    ''' </summary>
    Public Function Arten_GetValues(Table As eArtenTables, FieldName As String, Seperator As String) As List(Of String)
        Dim sValue, sValues() As String

        Arten_GetValues = New List(Of String)

        sValue = Arten_GetValue(Table, FieldName, CType(20016, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender))
        If sValue.Trim = "" Then
            Return Arten_GetValues
        End If

        sValues = sValue.Split(Seperator)
        For Each sValue In sValues
            If sValue.Trim = "" Then Continue For
            Arten_GetValues.Add(sValue.Trim)
        Next
    End Function

    ''' <summary>
    ''' Joins the list with the separator as given, without trimming or dropping empty entries, and
    ''' stores it under the same region value that Arten_GetValues reads. An empty list stores an
    ''' empty string. An item that itself contains the separator is split apart on the next read.
    ''' </summary>
    Public Function Arten_SetValues(Table As eArtenTables, FieldName As String, oList As List(Of String), Seperator As String) As Boolean
        Dim sValue As String
        Dim sb As New StringBuilder

        If Me._ID_Art = 0 Then Return False
        If Arten_CanEdit(Arten_ArtenNode(), False) = False Then Return False

        For Each sValue In oList
            If sb.Length > 0 Then sb.Append(Seperator)
            sb.Append(sValue)
        Next

        Return Arten_SetValue(Table, FieldName, sb.ToString, CType(20016, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender))
    End Function
#Region "ID_Art Mapping"
    ''' <summary>
    ''' Inserts a mapping from the current species to an external subsystem ID. It stores the
    ''' subsystem as both its description text and its numeric value, with the version and all flags
    ''' set to 0. Only a negative _ID_Art is refused, and no edit-right check is made.
    ''' </summary>
    Public Function Arten_AddIDMapping(ByVal ID_SubSystem As clsEnums.eSubSystem, ByVal ID_Art_SubSystem As String) As Boolean
        Dim sql As New StringBuilder
        Dim CreationID As Integer = 0

        If Me._ID_Art < 0 Then Return False

        ' The new key is one below the smallest existing ID_ArtenIDMapping. For example, a minimum
        ' of -5 gives -6.
        If CreationID = 0 Then CreationID = Me.Application.NetObjects.Access.DMin(Me.DataBase.Connection, "ID_ArtenIDMapping", "tblArtenIDMapping", "", 0, Nothing, True) - 1
        ' Keeps new keys negative: a minimum of 12 would give 11, which is replaced by -1.
        ' Negative keys are the ones the delete methods remove outright.
        If CreationID > -1 Then CreationID = -1

        sql.Append("INSERT INTO tblArtenIDMapping (ID_ArtenIDMapping,ID_Art,SubSystem,ID_SubSystem,ID_Art_SubSystem,ID_Version,Flag_Sync,Flag_Deleted,Flag_DownloadQuery")
        sql.Append(") VALUES (")
        sql.Append(CreationID & "," & Me._ID_Art & ",'" & clsEnums.GetEnumDescription(ID_SubSystem) & "'," & ID_SubSystem & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(ID_Art_SubSystem, True, True, "", CType(0, NORNERIO.Standard.BaseClasses.Enums.eDBMS), False, False, False) & ",0,0,0,0")
        sql.Append(")")

        If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql.ToString, 0, Nothing, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Deletes a negative mapping ID, and flags any other ID as deleted with Flag_Sync reset.
    ''' Returns True only when a row is affected.
    ''' </summary>
    Public Function Arten_DeleteIDMapping(ByVal ID_ArtenIDMapping As Integer) As Boolean
        Dim sql As New StringBuilder

        If Me._ID_Art < 0 Then Return False

        If ID_ArtenIDMapping < 0 Then
            sql.Append("DELETE FROM tblArtenIDMapping WHERE ID_ArtenIDMapping=" & ID_ArtenIDMapping)
        Else
            sql.Append("UPDATE tblArtenIDMapping SET Flag_Deleted=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, Me.DataBase.Connection) & ", Flag_Sync=0 WHERE ID_ArtenIDMapping=" & ID_ArtenIDMapping)
        End If

        If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql.ToString, 0, Nothing, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Finds the active mapping for a subsystem and external ID by comparing upper-cased values.
    ''' The input is trimmed, the stored value is not. When no active mapping matches, nothing is
    ''' changed and True is returned. Only the single ID returned by DLookup is removed per call.
    ''' </summary>
    Public Function Arten_DeleteIDMapping(ByVal ID_SubSystem As clsEnums.eSubSystem, ByVal ID_Art_SubSystem As String) As Boolean
        Dim sql As New StringBuilder
        Dim ID_ArtenIDMapping As Integer = 0

        If Me._ID_Art < 0 Then Return False

        ID_ArtenIDMapping = NZ(Me.Application.NetObjects.Access.DLookup(Me.DataBase.Connection, "ID_ArtenIDMapping", "tblArtenIDMapping", "ID_SubSystem=" & ID_SubSystem & " AND UPPER(ID_Art_SubSystem)=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(ID_Art_SubSystem.Trim.ToUpper, True, True, "", CType(0, NORNERIO.Standard.BaseClasses.Enums.eDBMS), False, False, False) & " AND Flag_Deleted=0", 0, Nothing, True), 0)
        If ID_ArtenIDMapping = 0 Then Return True

        If ID_ArtenIDMapping < 0 Then
            sql.Append("DELETE FROM tblArtenIDMapping WHERE ID_ArtenIDMapping=" & ID_ArtenIDMapping)
        Else
            sql.Append("UPDATE tblArtenIDMapping SET Flag_Deleted=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, Me.DataBase.Connection) & ", Flag_Sync=0 WHERE ID_ArtenIDMapping=" & ID_ArtenIDMapping)
        End If

        If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sql.ToString, 0, Nothing, True) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

    ''' <summary>
    ''' Appends an entry for the given species to _ImportErrors. The caption, value and message
    ''' default to empty strings.
    ''' </summary>
    Private Sub Do_AddImportError(ID_Art As Integer, Optional ByVal sFieldCaption As String = "", Optional ByVal sFieldValue As String = "", Optional ByVal sErrorMsg As String = "")
        _ImportErrors.Add(New clsLogItem(ID_Art, sFieldCaption, sFieldValue, sErrorMsg, 0, True))
    End Sub

    ''' <summary>
    ''' Maps either a full subsystem caption or its short alias, compared after trimming and
    ''' lower-casing, to an eSubSystem value. For example, " Fledermäuse " and "MBCS: Fledermäuse"
    ''' both give MBCS_Fledermäuse. An unknown name falls through and returns the enum's default
    ''' value 0.
    ''' </summary>
    Private Function Arten_GetIDSubSystem(Name As String) As clsEnums.eSubSystem
        Select Case Name.Trim.ToLower
            Case "MBCS: Beutegreifer".ToLower, "Beutegreifer".ToLower
                Return clsEnums.eSubSystem.MBCS_Beutegreifer
            Case "MBCS: Fledermäuse".ToLower, "Fledermäuse".ToLower
                Return clsEnums.eSubSystem.MBCS_Fledermäuse
            Case "MBCS: Pilzwirte".ToLower, "Pilzwirte".ToLower
                Return clsEnums.eSubSystem.MBCS_Pilzwirte
            Case "GermanSL: TaxonID".ToLower, "GermanSL".ToLower
                Return clsEnums.eSubSystem.GermanSL_TaxonID
            Case "MykIS: ID_Art".ToLower, "MykIS".ToLower
                Return clsEnums.eSubSystem.MykIS_ID_Art
            Case "Naturgucker: fiart".ToLower, "naturgucker.de".ToLower
                Return clsEnums.eSubSystem.Naturgucker_fiart
            Case "Fischartenkataster Sachsen: fpFischart".ToLower, "Fischartenkataster Sachsen".ToLower
                Return clsEnums.eSubSystem.FischartenkatasterSachsen_fpFischart
            Case "Ornitho: species_id".ToLower, "ornitho.de".ToLower
                Return clsEnums.eSubSystem.Ornitho_species_id
            Case "BioKataster: TaxonID".ToLower, "TaxonID_BioKataster".ToLower
                Return clsEnums.eSubSystem.BioKataster_TaxonID
            Case "MBCS: Trägerbäume".ToLower, "Trägerbäume".ToLower
                Return clsEnums.eSubSystem.MBCS_Traegerbaeume
            Case "Florenliste: Name_ID".ToLower, "Florenliste".ToLower
                Return clsEnums.eSubSystem.Florenliste_Name_ID
        End Select

    End Function

    ''' <summary>
    ''' Returns the first row of the dataset's first table whose ID_Art matches. In every other case
    ''' it returns a fresh row from NewRow: an ID of 0, no ID_Art column, or no match. That fresh
    ''' row is detached, so a caller must add it to the table's Rows for it to be kept.
    ''' </summary>
    Private Function Do_GetArtDataRow(oDataset As DataSet, ID_Art As Integer) As DataRow
        Dim oResults() As DataRow

        If ID_Art = 0 Then Return oDataset.Tables(0).NewRow
        If oDataset.Tables(0).Columns.Contains("ID_Art") = False Then Return oDataset.Tables(0).NewRow

        oResults = oDataset.Tables(0).Select("ID_Art=" & ID_Art)
        If oResults.Length = 0 Then
            Return oDataset.Tables(0).NewRow
        Else
            Return oResults(0)
        End If
    End Function

End Class
