' Fills the field-selection dropdowns of the observation import assistant from the import table's
' columns, and moves value mappings between the in-memory ValueMapping collection and files.
' RefreshFields reads _Import_DataTable's columns into _AllFields, and every dropdown lists those
' captions. IsMappingField then checks a column name against the values the dropdowns currently
' hold. ValueMapping keys are a target field key, "|", and an upper-cased trimmed source value.
' SaveFieldMappings writes them to XML, and LoadFieldMappings reads back only entries whose source
' value is among the current _DistinctValues. SaveMappingItems writes mapped and unmapped values
' as two tables through DataSetToExcelFile. All three skip any target field without entries in
' _DistinctValues.
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class frmAssiImportFileBeobachtungen
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Attribute"

#End Region

#Region "Methoden"
    ''' <summary>
    ''' Rebuilds _AllFields from the import table's columns and resets every field dropdown, so
    ''' earlier column choices are discarded. Both modes skip "ID_Kategorie" (trimmed, case
    ''' ignored). Each other column is keyed by its trimmed upper-cased name, with the trimmed
    ''' original name as value. Two columns whose trimmed names differ only in case give the same
    ''' key. For any other ImportMode, _AllFields stays empty and the location dropdowns hold only
    ''' the placeholder.
    ''' </summary>
    Private Sub RefreshFields()
        Dim Tolerances As New List(Of String)

        ' The collection is cleared rather than recreated, and the Add calls below need it to
        ' exist.
        If Not _AllFields Is Nothing Then _AllFields.Clear()

        Select Case Me.ImportMode
            Case eImportMode.DataTable
                'Importtabelle in Dictionary übergeben
                For Each oColumn As DataColumn In _Import_DataTable.Columns
                    If oColumn.ColumnName.Trim.ToLower = "ID_Kategorie".ToLower Then Continue For
                    _AllFields.Add(oColumn.ColumnName.Trim.ToUpper, oColumn.ColumnName.Trim)
                Next

                ' The seven coordinate and tolerance dropdowns are emptied first, so repeated
                ' calls don't append a second copy of every column.
                txt_FieldName_X.Clear()
                txt_FieldName_Y.Clear()
                txt_FieldName_EPSG.Clear()
                txt_FieldName_MTB.Clear()
                txt_FieldName_MTBQ.Clear()
                txt_FieldName_Rasterwert.Clear()
                txt_FieldName_Toleranz.Clear()

                ' The placeholder goes first in each list and is selected below, so a fresh load
                ' starts with no column assigned to any of these fields.
                txt_FieldName_X.AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
                txt_FieldName_Y.AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
                txt_FieldName_EPSG.AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
                txt_FieldName_MTB.AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
                txt_FieldName_MTBQ.AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
                txt_FieldName_Rasterwert.AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
                txt_FieldName_Toleranz.AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)

                For Each sCaption As String In _AllFields.Values
                    txt_FieldName_X.AddItem(CType(sCaption, Object), sCaption, "", Nothing)
                    txt_FieldName_Y.AddItem(CType(sCaption, Object), sCaption, "", Nothing)
                    txt_FieldName_EPSG.AddItem(CType(sCaption, Object), sCaption, "", Nothing)
                    txt_FieldName_MTB.AddItem(CType(sCaption, Object), sCaption, "", Nothing)
                    txt_FieldName_MTBQ.AddItem(CType(sCaption, Object), sCaption, "", Nothing)
                    txt_FieldName_Rasterwert.AddItem(CType(sCaption, Object), sCaption, "", Nothing)
                    txt_FieldName_Toleranz.AddItem(CType(sCaption, Object), sCaption, "", Nothing)
                Next

                txt_FieldName_X.Value = "- keine Auswahl -"
                txt_FieldName_Y.Value = "- keine Auswahl -"
                txt_FieldName_EPSG.Value = "- keine Auswahl -"
                txt_FieldName_MTB.Value = "- keine Auswahl -"
                txt_FieldName_MTBQ.Value = "- keine Auswahl -"
                txt_FieldName_Rasterwert.Value = "- keine Auswahl -"
                txt_FieldName_Toleranz.Value = "- keine Auswahl -"

                ' In table mode the default coordinate system is always reset to WGS84 geographic;
                ' in feature mode it is taken from the projection file instead.
                txt_Standard_EPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.GeogCS_WGS84

            ' In feature mode X and Y show a fixed "from the geometry object" text and are
            ' read-only. EPSG, MTB, MTBQ and Rasterwert are locked the same way with "- keine
            ' Angabe möglich -". Of these seven, only the tolerance dropdown keeps a column
            ' choice.
            Case eImportMode.Features
                For Each oColumn As DataColumn In _Import_DataTable.Columns
                    If oColumn.ColumnName.Trim.ToLower = "ID_Kategorie".ToLower Then Continue For
                    _AllFields.Add(oColumn.ColumnName.Trim.ToUpper, oColumn.ColumnName.Trim)
                Next

                txt_FieldName_X.Clear()
                txt_FieldName_X.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
                txt_FieldName_X.Value = "- aus dem Geometrieobjekt -"
                txt_FieldName_X.IsReadOnly = True

                txt_FieldName_Y.Clear()
                txt_FieldName_Y.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
                txt_FieldName_Y.Value = "- aus dem Geometrieobjekt -"
                txt_FieldName_Y.IsReadOnly = True

                txt_FieldName_EPSG.Clear()
                txt_FieldName_EPSG.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
                txt_FieldName_EPSG.Value = "- keine Angabe möglich -"
                txt_FieldName_EPSG.IsReadOnly = True

                txt_FieldName_MTB.Clear()
                txt_FieldName_MTB.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
                txt_FieldName_MTB.Value = "- keine Angabe möglich -"
                txt_FieldName_MTB.IsReadOnly = True

                txt_FieldName_MTBQ.Clear()
                txt_FieldName_MTBQ.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
                txt_FieldName_MTBQ.Value = "- keine Angabe möglich -"
                txt_FieldName_MTBQ.IsReadOnly = True

                txt_FieldName_Rasterwert.Clear()
                txt_FieldName_Rasterwert.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
                txt_FieldName_Rasterwert.Value = "- keine Angabe möglich -"
                txt_FieldName_Rasterwert.IsReadOnly = True

                With txt_FieldName_Toleranz
                    .Clear()
                    .AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
                    For Each sCaption As String In _AllFields.Values
                        .AddItem(CType(sCaption, Object), sCaption, "", Nothing)
                    Next
                    .Value = "- keine Auswahl -"
                End With

                ' A column named TOLERANZ is preselected, and ID_TOLERANZ, checked second, wins
                ' when both exist. The lookups use the upper-cased keys, so "Toleranz" or
                ' "id_toleranz" match too.
                If _AllFields.ContainsKey("TOLERANZ") Then txt_FieldName_Toleranz.Value = _AllFields.Item("TOLERANZ")
                If _AllFields.ContainsKey("ID_TOLERANZ") Then txt_FieldName_Toleranz.Value = _AllFields.Item("ID_TOLERANZ")

                ' FromESRIPRJFile is given the import file name. An EPSG of 0 or less afterwards
                ' counts as unknown: for example, 31467 is kept, while 0 falls back to WGS84.
                Dim oCoordinateSystem As New NORNERIO.Standard.GIS.clsCoordinateSystem

                oCoordinateSystem.FromESRIPRJFile(Me.Filename)

                If oCoordinateSystem.EPSG > 0 Then
                    txt_Standard_EPSG.EPSG = oCoordinateSystem.EPSG
                Else
                    txt_Standard_EPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.GeogCS_WGS84
                End If

        End Select

        ' The six location and descriptive dropdowns are filled the same way in both modes:
        ' placeholder first, then every caption in the order _AllFields.Values returns them, then
        ' the placeholder is selected.
        With txt_FieldName_Ortsbezeichnung
            .Clear()
            .AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
            For Each sCaption As String In _AllFields.Values
                .AddItem(CType(sCaption, Object), sCaption, "", Nothing)
            Next
            .Value = "- keine Auswahl -"
        End With

        With txt_FieldName_OrtsbezeichnungZusatz
            .Clear()
            .AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
            For Each sCaption As String In _AllFields.Values
                .AddItem(CType(sCaption, Object), sCaption, "", Nothing)
            Next
            .Value = "- keine Auswahl -"
        End With

        With txt_FieldName_GUID_Ort
            .Clear()
            .AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
            For Each sCaption As String In _AllFields.Values
                .AddItem(CType(sCaption, Object), sCaption, "", Nothing)
            Next
            .Value = "- keine Auswahl -"
        End With

        With txt_FieldName_Biotop
            .Clear()
            .AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
            For Each sCaption As String In _AllFields.Values
                .AddItem(CType(sCaption, Object), sCaption, "", Nothing)
            Next
            .Value = "- keine Auswahl -"
        End With

        With txt_FieldName_Region
            .Clear()
            .AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
            For Each sCaption As String In _AllFields.Values
                .AddItem(CType(sCaption, Object), sCaption, "", Nothing)
            Next
            .Value = "- keine Auswahl -"
        End With

        With txt_FieldName_Hoehe
            .Clear()
            .AddItem(CType("- keine Auswahl -", Object), "- keine Auswahl -", "", Nothing)
            For Each sCaption As String In _AllFields.Values
                .AddItem(CType(sCaption, Object), sCaption, "", Nothing)
            Next
            .Value = "- keine Auswahl -"
        End With

        ' This runs only after every dropdown has its items and its placeholder value, so whatever
        ' it selects is not overwritten by the resets above.
        Me.RefreshDefault_FieldMapping()

        'Datasets in ComboBoxen laden
        If txt_Standard_Toleranz.DataTable Is Nothing OrElse Not Me.Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachtung_Toleranzen) Then
            Tolerances.Clear()
            Tolerances.Add(CType(Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachtung_Toleranzen), String))

            With txt_Standard_Toleranz
                .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.ComboBoxes
                .OwnerForm = Me.ParentForm

                .AddDataTable(Me.Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachtung_Toleranzen, False),
                          CType(Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachtung_Toleranzen), String),
                          CType(Me.Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachtung_Toleranzen), String),
                          Tolerances)

                ' The list is sorted ascending by the lookup table's ID_Sort column.
                .IsShowAllIfOnlyOneLeft = True
                .SortedColumn = "ID_Sort"
                .SortDirection = System.ComponentModel.ListSortDirection.Ascending

            End With
        Else
            Me.Application.NetObjects.ComboBoxDatasets.ClearValues(txt_Standard_Toleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachtung_Toleranzen)

        End If

        ' Refresh runs only when the control reports MustRefresh. The value is then set to "1", so
        ' every call ends with that preset regardless of the previous choice.
        If txt_Standard_Toleranz.MustRefresh Then txt_Standard_Toleranz.Refresh()

        txt_Standard_Toleranz.Value = "1"

    End Sub

    ''' <summary>
    ''' Returns False when Key equals, after trimming and ignoring case, the current value of any of
    ''' the thirteen field dropdowns, and True otherwise. A dropdown still on its placeholder or a
    ''' fixed feature-mode text matches only a key with that same text. Example: with X set to "RW",
    ''' the key " rw " gives False.
    ''' </summary>
    Private Function IsMappingField(ByVal Key As String) As Boolean
        If Key.Trim.ToUpper = txt_FieldName_X.Value.Trim.ToUpper Then Return False
        If Key.Trim.ToUpper = txt_FieldName_Y.Value.Trim.ToUpper Then Return False
        If Key.Trim.ToUpper = txt_FieldName_EPSG.Value.Trim.ToUpper Then Return False
        If Key.Trim.ToUpper = txt_FieldName_MTB.Value.Trim.ToUpper Then Return False
        If Key.Trim.ToUpper = txt_FieldName_MTBQ.Value.Trim.ToUpper Then Return False
        If Key.Trim.ToUpper = txt_FieldName_Rasterwert.Value.Trim.ToUpper Then Return False
        If Key.Trim.ToUpper = txt_FieldName_Toleranz.Value.Trim.ToUpper Then Return False

        If Key.Trim.ToUpper = txt_FieldName_Ortsbezeichnung.Value.Trim.ToUpper Then Return False
        If Key.Trim.ToUpper = txt_FieldName_OrtsbezeichnungZusatz.Value.Trim.ToUpper Then Return False
        If Key.Trim.ToUpper = txt_FieldName_GUID_Ort.Value.Trim.ToUpper Then Return False
        If Key.Trim.ToUpper = txt_FieldName_Biotop.Value.Trim.ToUpper Then Return False
        If Key.Trim.ToUpper = txt_FieldName_Region.Value.Trim.ToUpper Then Return False
        If Key.Trim.ToUpper = txt_FieldName_Hoehe.Value.Trim.ToUpper Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Reads a file written by SaveFieldMappings into ValueMapping. Returns False when the file is
    ''' missing or its root is not MBCS_ValueMappings (case ignored); XmlDocument.Load throws on
    ''' malformed XML. True is returned even when no entry was applied. Entries already in
    ''' ValueMapping stay unless the file holds the same key.
    ''' </summary>
    Private Function LoadFieldMappings(FileName As String) As Boolean
        If Not System.IO.File.Exists(FileName) Then Return False

        Dim ImportTargetField As NORNERIO.MultiBaseCS.BaseClasses.clsImportTargetField
        Dim oValueMappingXML As New System.Xml.XmlDocument
        oValueMappingXML.Load(FileName)

        Dim oRoot As System.Xml.XmlNode = oValueMappingXML.DocumentElement
        If oRoot.Name.Trim.ToLower <> "MBCS_ValueMappings".ToLower Then Return False

        Dim Key As String = ""
        Dim sTargetValue As String = ""
        Dim sMappingValue As String = ""
        Dim sSourceValue As String = Nothing
        ' Only ImportField children are read. A field whose Key attribute finds no target field,
        ' or which has no _DistinctValues entry, is skipped whole.
        For Each oNode As System.Xml.XmlNode In oRoot.ChildNodes
            If oNode.Name.Trim.ToLower <> "ImportField".ToLower Then Continue For
            Key = GetNodeAttribute(oNode, "Key")
            ImportTargetField = ImportTargetFields.List(Key)
            If ImportTargetField Is Nothing Then Continue For
            If Not _DistinctValues.ContainsKey(ImportTargetField.Key) Then Continue For
            ' These loops go two levels down, to ValueMappings and then each ValueMapping,
            ' matching the nesting SaveFieldMappings writes; element names at these levels are not
            ' checked.
            For Each oValueMapping As System.Xml.XmlNode In oNode.ChildNodes
                For Each oValueMappingChildNode As System.Xml.XmlNode In oValueMapping.ChildNodes
                    ' Reset here so that a key without "|" leaves an empty source value. That
                    ' entry is applied only if an empty value is among the distinct values.
                    sSourceValue = ""
                    sTargetValue = GetChildValue(oValueMappingChildNode, "Key")
                    sMappingValue = GetChildValue(oValueMappingChildNode, "MappingValue")
                    ' The stored key is the field key, a "|", then the upper-cased source value,
                    ' for example "F1|BUCHE" gives the source value "BUCHE". Everything after the
                    ' first "|" is used, so a source value that itself contains "|" stays whole.
                    Dim aKey() As String = sTargetValue.Split(New Char() {"|"c}, 2)
                    If aKey.Length > 1 Then sSourceValue = aKey(1)

                    ' A mapping is taken only if its source value occurs in this import's distinct
                    ' values for the field, so mappings for absent values are dropped. The stored
                    ' key is used unchanged, and a later entry with the same key replaces an
                    ' earlier one.
                    If _DistinctValues(ImportTargetField.Key).Keys.Contains(sSourceValue.Trim.ToUpper) Then
                        If ValueMapping.ContainsKey(sTargetValue) Then ValueMapping.Remove(sTargetValue)
                        ValueMapping.Add(sTargetValue, sMappingValue)
                    End If
                Next
            Next
        Next

        Return True

    End Function


    ''' <summary>
    ''' Returns the text of the first child whose name equals TagName after trimming and ignoring
    ''' case, or "" when none does. A missing tag and an empty one therefore look the same.
    ''' </summary>
    Private Function GetChildValue(ByVal oNode As System.Xml.XmlNode, ByVal TagName As String) As String
        For i As Integer = 0 To oNode.ChildNodes.Count - 1
            If oNode.ChildNodes(i).Name.Trim.ToLower = TagName.Trim.ToLower Then Return oNode.ChildNodes(i).InnerText
        Next

        Return ""

    End Function

    ''' <summary>
    ''' The same search over the node's attributes, returning the first matching value or "".
    ''' </summary>
    Private Function GetNodeAttribute(ByVal oNode As System.Xml.XmlNode, ByVal AttributeName As String) As String
        For i As Integer = 0 To oNode.Attributes.Count - 1
            If oNode.Attributes(i).Name.Trim.ToLower = AttributeName.Trim.ToLower Then Return oNode.Attributes(i).Value
        Next

        Return ""

    End Function

    ''' <summary>
    ''' Builds a report of the current mappings and passes it to DataSetToExcelFile. One table holds
    ''' each mapped source value with its stored ID and resolved caption; the other holds source
    ''' values with no mapping. Returns False without touching the file when both tables are empty,
    ''' otherwise True exactly when the file exists after writing.
    ''' </summary>
    Private Function SaveMappingItems(FileName As String) As Boolean
        Dim ReportTable As DataTable
        Dim MissingValuesTable As DataTable
        Dim oExcel_DataSet As DataSet

        Dim oLookup_DataTable As DataTable = Nothing
        Dim oLookupRows() As DataRow
        Dim oMissingRow As DataRow
        Dim oReportRow As DataRow
        Dim oImportTargetField As NORNERIO.MultiBaseCS.BaseClasses.clsImportTargetField
        Dim Key As String = ""
        Dim sMappingValue As String = ""
        Dim sMappingCaption As String = ""
        Dim sLookupDisplayMember As String = ""
        Dim sLookupValueMember As String = ""
        Dim oDetailField As clsDetailField = Nothing

        'Fehlende Werte
        MissingValuesTable = New DataTable
        MissingValuesTable.Columns.Add("Zielfeld", System.Type.GetType("System.String"))
        MissingValuesTable.Columns.Add("Wert Quelldatei", System.Type.GetType("System.String"))

        MissingValuesTable.TableName = "Fehlende Wertzuordnungen"

        'Bereits zugeordnete Werte
        ReportTable = New DataTable
        ReportTable.Columns.Add("Zielfeld", System.Type.GetType("System.String"))
        ReportTable.Columns.Add("Wert Quelldatei", System.Type.GetType("System.String"))
        ReportTable.Columns.Add("ID-Wert MultiBaseCS", System.Type.GetType("System.String"))
        ReportTable.Columns.Add("Wert MultiBaseCS", System.Type.GetType("System.String"))

        ReportTable.TableName = "Wertzuordnungen"

        ' Target fields with no distinct values are skipped, so they appear in neither table.
        For Each sKey As String In ImportTargetFields.List.Keys
            oImportTargetField = ImportTargetFields.List(sKey)
            If Not _DistinctValues.ContainsKey(oImportTargetField.Key) Then Continue For

            If _DistinctValues(oImportTargetField.Key).Values.Count = 0 Then Continue For

            ' The lookup table and its columns are chosen once per field. Lookup fields use the
            ' combo dataset; Reflist fields use the first table of the detail field's reference
            ' list, with "Wert" as caption and "ID" as key.
            Select Case oImportTargetField.FieldType
                Case clsEnums.eImportTargetFieldType.Lookup
                    oLookup_DataTable = Me.Application.NetObjects.ComboBoxDatasets.StdDataTable(oImportTargetField.ComboDatasetTyp, False)
                    sLookupDisplayMember = CType(Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(oImportTargetField.ComboDatasetTyp), String)
                    sLookupValueMember = CType(Me.Application.NetObjects.ComboBoxDatasets.ValueMember(oImportTargetField.ComboDatasetTyp), String)

                Case clsEnums.eImportTargetFieldType.Reflist
                    oDetailField = New clsDetailField(Me.Application, oImportTargetField.ID_UF)
                    oLookup_DataTable = oDetailField.RefListDataset(False).Tables(0)
                    sLookupDisplayMember = "Wert"
                    sLookupValueMember = "ID"

            End Select

            For Each sSourceValue As String In _DistinctValues(oImportTargetField.Key).Values
                sMappingValue = ""
                ' This is the same key layout ValueMapping uses: field key F1 and source value "
                ' Buche " give "F1|BUCHE".
                Key = oImportTargetField.Key & "|" & sSourceValue.Trim.ToUpper
                If ValueMapping.ContainsKey(Key) Then sMappingValue = ValueMapping(Key)

                ' A missing or whitespace-only mapping goes to the missing table, with the source
                ' value trimmed but in its original case.
                If sMappingValue.Trim = "" Then
                    oMissingRow = MissingValuesTable.NewRow
                    oMissingRow.Item("Zielfeld") = oImportTargetField.Caption
                    oMissingRow.Item("Wert Quelldatei") = sSourceValue.Trim
                    MissingValuesTable.Rows.Add(oMissingRow)
                Else
                    Select Case oImportTargetField.FieldType
                        Case clsEnums.eImportTargetFieldType.Lookup, clsEnums.eImportTargetFieldType.Reflist

                            ' Mappings that IsNumber rejects, or whose ID finds no lookup row, are
                            ' skipped and appear in neither table. The value is appended unquoted,
                            ' so for a Reflist field the filter reads "ID=12".
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sMappingValue) Then Continue For

                            oLookupRows = oLookup_DataTable.Select(sLookupValueMember & "=" & sMappingValue)

                            If oLookupRows.Count = 0 Then Continue For

                            sMappingCaption = CType(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oLookupRows(0).Item(sLookupDisplayMember), ""), String)

                        Case clsEnums.eImportTargetFieldType.Reflist_Arten
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sMappingValue) Then Continue For

                            ' For species reference lists the caption is the DisplayText of the
                            ' ArtData entry for the integer ID.
                            sMappingCaption = Me.Application.NetObjects.ArtData.ArtData(CType(sMappingValue, Integer)).DisplayText

                    End Select

                    oReportRow = ReportTable.NewRow

                    oReportRow.Item("Zielfeld") = oImportTargetField.Caption
                    oReportRow.Item("Wert Quelldatei") = sSourceValue.Trim

                    oReportRow.Item("Wert MultiBaseCS") = sMappingCaption.Trim
                    oReportRow.Item("ID-Wert MultiBaseCS") = sMappingValue.Trim

                    ReportTable.Rows.Add(oReportRow)

                End If
            Next
        Next

        If ReportTable.Rows.Count = 0 AndAlso MissingValuesTable.Rows.Count = 0 Then Return False

        ' Any existing file is deleted first, so the existence check below reflects only this
        ' write.
        If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)

        oExcel_DataSet = New DataSet
        oExcel_DataSet.Tables.Add(ReportTable)
        oExcel_DataSet.Tables.Add(MissingValuesTable)

        Me.Application.NetObjects.Access.DataSetToExcelFile(oExcel_DataSet, FileName)

        If System.IO.File.Exists(FileName) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Writes all current mappings to FileName as indented ISO-8859-1 XML in the layout
    ''' LoadFieldMappings reads. Under MBCS_ValueMappings, each target field gets an ImportField
    ''' with FieldName and Key attributes, holding ValueMappings with one ValueMapping per mapped
    ''' value. Returns False if an existing file can't be removed, otherwise whether the file exists
    ''' afterwards.
    ''' </summary>
    Private Function SaveFieldMappings(FileName As String) As Boolean
        Dim oXMLWriter As System.Xml.XmlTextWriter = Nothing
        Dim oImportTargetField As NORNERIO.MultiBaseCS.BaseClasses.clsImportTargetField
        Dim LookupTable As DataTable = Nothing
        Dim oDetailField As NORNERIO.MultiBaseCS.BaseClasses.clsDetailField = Nothing
        Dim oLookupRows() As System.Data.DataRow

        Dim sLookupDisplayMember As String = ""
        Dim sLookupValueMember As String = ""
        Dim sTargetValue As String = ""
        Dim sMappingValue As String = ""
        Dim sMappingCaption As String = ""

        If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)

        ' If the delete left the file in place, the method stops before opening a writer.
        If System.IO.File.Exists(FileName) Then Return False

        oXMLWriter = New System.Xml.XmlTextWriter(FileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))
        Try
        With oXMLWriter
            .Formatting = System.Xml.Formatting.Indented
            .Indentation = 4
            .WriteStartDocument()
            .WriteStartElement("MBCS_ValueMappings")
            .WriteAttributeString("xmlns:xsi", "https://www.w3.org/2001/XMLSchema-instance")
        End With

        For Each sKey As String In ImportTargetFields.List.Keys
            oImportTargetField = ImportTargetFields.List(sKey)
            ' Fields without distinct values get no ImportField element. A field with values but
            ' no usable mappings still gets an empty ValueMappings.
            If Not _DistinctValues.ContainsKey(oImportTargetField.Key) Then Continue For
            If _DistinctValues(oImportTargetField.Key).Values.Count = 0 Then Continue For

            oXMLWriter.WriteStartElement("ImportField")
            oXMLWriter.WriteAttributeString("FieldName", oImportTargetField.Caption)
            oXMLWriter.WriteAttributeString("Key", oImportTargetField.Key)

            oXMLWriter.WriteStartElement("ValueMappings")

            Select Case oImportTargetField.FieldType
                Case clsEnums.eImportTargetFieldType.Lookup
                    LookupTable = Me.Application.NetObjects.ComboBoxDatasets.StdDataTable(oImportTargetField.ComboDatasetTyp, False)
                    sLookupDisplayMember = CType(Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(oImportTargetField.ComboDatasetTyp), String)
                    sLookupValueMember = CType(Me.Application.NetObjects.ComboBoxDatasets.ValueMember(oImportTargetField.ComboDatasetTyp), String)

                Case clsEnums.eImportTargetFieldType.Reflist
                    oDetailField = New clsDetailField(Me.Application, oImportTargetField.ID_UF)
                    LookupTable = oDetailField.RefListDataset(False).Tables(0)
                    sLookupDisplayMember = "Wert"
                    sLookupValueMember = "ID"

            End Select

            For Each sSourceValue As String In _DistinctValues(oImportTargetField.Key).Values
                sTargetValue = oImportTargetField.Key & "|" & sSourceValue.Trim.ToUpper
                sMappingValue = ""
                sMappingCaption = ""

                If ValueMapping.ContainsKey(sTargetValue) Then sMappingValue = ValueMapping(sTargetValue)

                ' Unmapped values are left out of the file entirely, whereas SaveMappingItems
                ' lists them as missing.
                If sMappingValue.Trim = "" Then
                    'No Mapping
                    Continue For
                Else
                    Select Case oImportTargetField.FieldType
                        Case clsEnums.eImportTargetFieldType.Lookup, clsEnums.eImportTargetFieldType.Reflist

                            ' A Lookup or Reflist mapping that is not numeric or has no matching
                            ' row is not written, so it won't come back on the next
                            ' LoadFieldMappings.
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sMappingValue) Then Continue For

                            oLookupRows = LookupTable.Select(sLookupValueMember & "=" & sMappingValue)

                            If oLookupRows.Count = 0 Then Continue For

                            sMappingCaption = CType(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oLookupRows(0).Item(sLookupDisplayMember), ""), String)

                        Case clsEnums.eImportTargetFieldType.Reflist_Arten
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sMappingValue) Then Continue For

                            sMappingCaption = Me.Application.NetObjects.ArtData.ArtData(CType(sMappingValue, Integer)).DisplayText

                    End Select

                    oXMLWriter.WriteStartElement("ValueMapping")

                    ' Key holds the full ValueMapping key, which LoadFieldMappings splits at the
                    ' first "|". MappingCaption is written but ignored on loading.
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(oXMLWriter, "Key", sTargetValue)
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(oXMLWriter, "MappingValue", sMappingValue)
                    NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(oXMLWriter, "MappingCaption", sMappingCaption)

                    oXMLWriter.WriteEndElement()


                End If

            Next

            ' Closes ValueMappings and then ImportField, in that order.
            oXMLWriter.WriteEndElement()
            oXMLWriter.WriteEndElement()

        Next

        oXMLWriter.WriteEndElement()
        oXMLWriter.Close()
        Catch
            ' On any error the writer is closed and the exception rethrown, so a partly written
            ' file can remain at FileName.
            oXMLWriter.Close()
            Throw
        End Try

        If System.IO.File.Exists(FileName) Then Return True Else Return False


    End Function

#End Region
End Class
