' Prepares the field pickers of the observation import assistant and stores the value mappings
' between source values and target IDs. RefreshFields fills the pickers from the columns of
' _Import_DataTable and adapts them to the import mode. IsMappingField then tells whether a column
' is already taken by one of those pickers. ValueMapping holds entries keyed "FIELDKEY|VALUE"
' (field key, a pipe, the trimmed upper-case source value) whose values are target IDs.
' SaveFieldMappings writes them as XML, LoadFieldMappings reads that XML back, and
' SaveMappingItems exports them to Excel together with the unassigned values; all three consider
' only target fields present in _DistinctValues.
Imports System.ComponentModel

Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx

  Partial Public Class frmAssiImportFileBeobachtungen
    Inherits frmBase

    ''' <summary>
    ''' Element name for one value mapping in the saved XML; LoadFieldMappings reaches those
    ''' elements by position and does not check this name.
    ''' </summary>
    Private Const cAuswahl_ValueMapping As String = "ValueMapping"

    ''' <summary>
    ''' Rebuilds every field picker from the import table's columns; each picker is cleared first,
    ''' so earlier selections are discarded.
    ''' </summary>
    Private Sub RefreshFields()

      ' Passed to the tolerance dropdown as the fourth argument of AddDataTable; it holds only
      ' that dataset's display member.
      Dim NotUsedFields As New List(Of String)
      Dim Value As String

      _AllFields?.Clear()

      Select Case ImportMode

        Case eImportMode.DataTable
          For Each col As DataColumn In _Import_DataTable.Columns
            ' The category ID column is never offered as a choice; the comparison ignores case and
            ' surrounding blanks.
            If col.ColumnName.Trim.ToLower = "ID_Kategorie".ToLower Then Continue For
            ' Keys are trimmed upper-case column names and values are the trimmed originals, so
            ' later lookups such as "TOLERANZ" match whatever casing the source uses.
            _AllFields.Add(col.ColumnName.Trim.ToUpper, col.ColumnName.Trim)
          Next

          ' Each coordinate and grid picker is emptied, gets the placeholder as its first entry
          ' and then one entry per column, and finally shows the placeholder, so nothing is
          ' preselected in table mode.
          txt_FieldName_X.Clear()
          txt_FieldName_Y.Clear()
          txt_FieldName_EPSG.Clear()
          txt_FieldName_MTB.Clear()
          txt_FieldName_MTBQ.Clear()
          txt_FieldName_Rasterwert.Clear()
          txt_FieldName_Toleranz.Clear()

          txt_FieldName_X.AddItem("- keine Auswahl -", "- keine Auswahl -")
          txt_FieldName_Y.AddItem("- keine Auswahl -", "- keine Auswahl -")
          txt_FieldName_EPSG.AddItem("- keine Auswahl -", "- keine Auswahl -")
          txt_FieldName_MTB.AddItem("- keine Auswahl -", "- keine Auswahl -")
          txt_FieldName_MTBQ.AddItem("- keine Auswahl -", "- keine Auswahl -")
          txt_FieldName_Rasterwert.AddItem("- keine Auswahl -", "- keine Auswahl -")
          txt_FieldName_Toleranz.AddItem("- keine Auswahl -", "- keine Auswahl -")

          For Each Value In _AllFields.Values
            txt_FieldName_X.AddItem(Value, Value)
            txt_FieldName_Y.AddItem(Value, Value)
            txt_FieldName_EPSG.AddItem(Value, Value)
            txt_FieldName_MTB.AddItem(Value, Value)
            txt_FieldName_MTBQ.AddItem(Value, Value)
            txt_FieldName_Rasterwert.AddItem(Value, Value)
            txt_FieldName_Toleranz.AddItem(Value, Value)
          Next

          txt_FieldName_X.Value = "- keine Auswahl -"
          txt_FieldName_Y.Value = "- keine Auswahl -"
          txt_FieldName_EPSG.Value = "- keine Auswahl -"
          txt_FieldName_MTB.Value = "- keine Auswahl -"
          txt_FieldName_MTBQ.Value = "- keine Auswahl -"
          txt_FieldName_Rasterwert.Value = "- keine Auswahl -"
          txt_FieldName_Toleranz.Value = "- keine Auswahl -"

          ' Table imports bring no projection file, so the default coordinate system starts at WGS
          ' 84.
          txt_Standard_EPSG.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84

        ' Feature imports take coordinates from the geometry itself, so X and Y become read-only
        ' text boxes and the EPSG and grid fields are locked as not applicable; only the tolerance
        ' column stays selectable.
        Case eImportMode.Features
          For Each col As DataColumn In _Import_DataTable.Columns
            If col.ColumnName.Trim.ToLower = "ID_Kategorie".ToLower Then Continue For
            _AllFields.Add(col.ColumnName.Trim.ToUpper, col.ColumnName.Trim)
          Next

          txt_FieldName_X.Clear()
          txt_FieldName_X.Type = Eingabe.eType.Textbox
          txt_FieldName_X.Value = "- aus dem Geometrieobjekt -"
          txt_FieldName_X.IsReadOnly = True

          txt_FieldName_Y.Clear()
          txt_FieldName_Y.Type = Eingabe.eType.Textbox
          txt_FieldName_Y.Value = "- aus dem Geometrieobjekt -"
          txt_FieldName_Y.IsReadOnly = True

          txt_FieldName_EPSG.Clear()
          txt_FieldName_EPSG.Type = Eingabe.eType.Textbox
          txt_FieldName_EPSG.Value = "- keine Angabe möglich -"
          txt_FieldName_EPSG.IsReadOnly = True

          txt_FieldName_MTB.Clear()
          txt_FieldName_MTB.Type = Eingabe.eType.Textbox
          txt_FieldName_MTB.Value = "- keine Angabe möglich -"
          txt_FieldName_MTB.IsReadOnly = True

          txt_FieldName_MTBQ.Clear()
          txt_FieldName_MTBQ.Type = Eingabe.eType.Textbox
          txt_FieldName_MTBQ.Value = "- keine Angabe möglich -"
          txt_FieldName_MTBQ.IsReadOnly = True

          txt_FieldName_Rasterwert.Clear()
          txt_FieldName_Rasterwert.Type = Eingabe.eType.Textbox
          txt_FieldName_Rasterwert.Value = "- keine Angabe möglich -"
          txt_FieldName_Rasterwert.IsReadOnly = True

          With txt_FieldName_Toleranz
            .Clear()
            txt_FieldName_Toleranz.AddItem("- keine Auswahl -", "- keine Auswahl -")
            For Each Value In _AllFields.Values
              txt_FieldName_Toleranz.AddItem(Value, Value)
            Next

            .Value = "- keine Auswahl -"
          End With

          ' Preselection: a TOLERANZ column is chosen, and if an ID_TOLERANZ column also exists it
          ' wins because it is assigned last. Example: with columns "Toleranz" and "id_toleranz",
          ' the picker ends on "id_toleranz".
          If _AllFields.ContainsKey("TOLERANZ") Then
            txt_FieldName_Toleranz.Value = _AllFields("TOLERANZ")
          End If

          If _AllFields.ContainsKey("ID_TOLERANZ") Then
            txt_FieldName_Toleranz.Value = _AllFields("ID_TOLERANZ")
          End If

          ' The EPSG code read from the ESRI projection file at Filename becomes the default
          ' system; a result of zero or less falls back to WGS 84.
          Dim Coord As New clsCoordinateSystem
          Coord.FromESRIPRJFile(Filename)
          If Coord.EPSG > 0 Then
            txt_Standard_EPSG.EPSG = Coord.EPSG
          Else
            txt_Standard_EPSG.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
          End If

      End Select

      ' Standardwerte

      txt_FieldName_Ortsbezeichnung.Clear()
      txt_FieldName_OrtsbezeichnungZusatz.Clear()
      txt_FieldName_GUID_Ort.Clear()
      txt_FieldName_Biotop.Clear()
      txt_FieldName_Region.Clear()
      txt_FieldName_Hoehe.Clear()

      ' The six location and habitat pickers get the same placeholder-plus-columns list in both
      ' import modes, and all of them start on the placeholder.
      txt_FieldName_Ortsbezeichnung.AddItem("- keine Auswahl -", "- keine Auswahl -")
      txt_FieldName_OrtsbezeichnungZusatz.AddItem("- keine Auswahl -", "- keine Auswahl -")
      txt_FieldName_GUID_Ort.AddItem("- keine Auswahl -", "- keine Auswahl -")
      txt_FieldName_Biotop.AddItem("- keine Auswahl -", "- keine Auswahl -")
      txt_FieldName_Region.AddItem("- keine Auswahl -", "- keine Auswahl -")
      txt_FieldName_Hoehe.AddItem("- keine Auswahl -", "- keine Auswahl -")

      For Each Value In _AllFields.Values
        txt_FieldName_Ortsbezeichnung.AddItem(Value, Value)
        txt_FieldName_OrtsbezeichnungZusatz.AddItem(Value, Value)
        txt_FieldName_GUID_Ort.AddItem(Value, Value)
        txt_FieldName_Biotop.AddItem(Value, Value)
        txt_FieldName_Region.AddItem(Value, Value)
        txt_FieldName_Hoehe.AddItem(Value, Value)
      Next

      txt_FieldName_Ortsbezeichnung.Value = "- keine Auswahl -"
      txt_FieldName_OrtsbezeichnungZusatz.Value = "- keine Auswahl -"
      txt_FieldName_GUID_Ort.Value = "- keine Auswahl -"
      txt_FieldName_Biotop.Value = "- keine Auswahl -"
      txt_FieldName_Region.Value = "- keine Auswahl -"
      txt_FieldName_Hoehe.Value = "- keine Auswahl -"

      ' Runs only after every picker has been filled and reset, so it sees the complete column
      ' lists.
      RefreshDefault_FieldMapping()

      ' The tolerance dropdown is configured from scratch only when it has no table yet or the
      ' tolerance dataset is not cached; otherwise the existing table is kept and its values are
      ' reset through ClearValues.
      If txt_Standard_Toleranz.DataTable Is Nothing OrElse Not Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Toleranz) Then
        NotUsedFields.Clear()
        NotUsedFields.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz))
        With txt_Standard_Toleranz
          .Type = FilterTextBox.eType.DropDownList
          .OwnerForm = ParentForm
          .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Toleranz, False),
                        Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz),
                        Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz),
                        NotUsedFields)
          ' Entries are listed in ID_Sort order rather than by display text.
          .SortedColumn = "ID_Sort"
          .SortDirection = ListSortDirection.Ascending
        End With
      Else
        Application.NetObjects.ComboBoxDatasets.ClearValues(txt_Standard_Toleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz)
      End If

      ' Pending data is refreshed before "1" is set as the default value.
      If txt_Standard_Toleranz.MustRefresh Then txt_Standard_Toleranz.Refresh()
      txt_Standard_Toleranz.Value = "1"

    End Sub

    ''' <summary>
    ''' Returns False when Key names a column already chosen in any of the thirteen field pickers,
    ''' and True otherwise. Both sides are trimmed and compared case-insensitively, so with
    ''' txt_FieldName_X showing "RW", the key " rw " yields False.
    ''' </summary>
    Private Function IsMappingField(ByVal Key As String) As Boolean

      Select Case True

        Case Key.Trim.ToUpper = txt_FieldName_X.Value.Trim.ToUpper : Return False
        Case Key.Trim.ToUpper = txt_FieldName_Y.Value.Trim.ToUpper : Return False
        Case Key.Trim.ToUpper = txt_FieldName_EPSG.Value.Trim.ToUpper : Return False
        Case Key.Trim.ToUpper = txt_FieldName_MTB.Value.Trim.ToUpper : Return False

        Case Key.Trim.ToUpper = txt_FieldName_MTBQ.Value.Trim.ToUpper : Return False
        Case Key.Trim.ToUpper = txt_FieldName_Rasterwert.Value.Trim.ToUpper : Return False
        Case Key.Trim.ToUpper = txt_FieldName_Toleranz.Value.Trim.ToUpper : Return False

        Case Key.Trim.ToUpper = txt_FieldName_Ortsbezeichnung.Value.Trim.ToUpper : Return False
        Case Key.Trim.ToUpper = txt_FieldName_OrtsbezeichnungZusatz.Value.Trim.ToUpper : Return False
        Case Key.Trim.ToUpper = txt_FieldName_GUID_Ort.Value.Trim.ToUpper : Return False
        Case Key.Trim.ToUpper = txt_FieldName_Biotop.Value.Trim.ToUpper : Return False
        Case Key.Trim.ToUpper = txt_FieldName_Region.Value.Trim.ToUpper : Return False
        Case Key.Trim.ToUpper = txt_FieldName_Hoehe.Value.Trim.ToUpper : Return False
        Case Else : Return True

      End Select

    End Function

    ''' <summary>
    ''' Reads a file written by SaveFieldMappings and merges its entries into ValueMapping. It
    ''' returns False only for a missing file or for a root element other than MBCS_ValueMappings
    ''' (compared case-insensitively). A file whose entries match nothing still returns True. Parse
    ''' errors from XmlDocument.Load are not caught here.
    ''' </summary>
    Private Function LoadFieldMappings(ByVal FileName As String) As Boolean

      Dim XMLDocument As System.Xml.XmlDocument
      Dim MasterNode As System.Xml.XmlNode
      Dim FieldNode As System.Xml.XmlNode
      Dim Node As System.Xml.XmlNode

      Dim ImportField As clsImportTargetField
      Dim Key As String
      Dim ImportTargetFieldValue As String
      Dim Distinct As String
      Dim SplitCode As String()

      ' Datei prüfen
      If Not IO.File.Exists(FileName) Then Return False

      XMLDocument = New System.Xml.XmlDocument
      XMLDocument.Load(FileName)

      MasterNode = XMLDocument.DocumentElement

      If MasterNode.Name.Trim.ToLower <> "MBCS_ValueMappings".ToLower Then Return False

      ' Die einzelnen Spalten und deren Werte

      For Each FieldNode In MasterNode.ChildNodes

        If FieldNode.Name.Trim.ToLower <> "ImportField".ToLower Then Continue For
        ' An ImportField whose Key attribute names no known target field, or whose field has no
        ' distinct values in the current import, is skipped with all of its mappings.
        Key = GetNodeAttribute(FieldNode, "Key")
        ImportField = ImportTargetFields.List(Key)
        If ImportField Is Nothing Then Continue For
        If Not _DistinctValues.ContainsKey(ImportField.Key) Then Continue For

        ' Two nested levels are walked without checking element names. The outer level is
        ' ValueMappings and the inner one each ValueMapping, matching the layout SaveFieldMappings
        ' writes.
        For Each Node In FieldNode.ChildNodes
          For Each ChildNode As System.Xml.XmlNode In Node.ChildNodes
            Distinct = ""
            Key = GetChildValue(ChildNode, "Key")
            ImportTargetFieldValue = GetChildValue(ChildNode, "MappingValue")
            ' The stored key has the form "FIELDKEY|VALUE", and splitting at the first pipe only
            ' keeps any pipes inside the value. Example: "ART|AMSEL|X" gives Distinct "AMSEL|X". A
            ' key without a pipe leaves Distinct empty.
            SplitCode = Key.Split(New Char() {"|"c}, 2)
            If SplitCode.Length > 1 Then Distinct = SplitCode(1)
            ' Only mappings for values that still occur in the current source are taken over. An
            ' existing entry with the same key is replaced, so the file overrides assignments
            ' already held in ValueMapping. The key is stored exactly as read, and MappingCaption
            ' is ignored.
            If _DistinctValues(ImportField.Key).Keys.Contains(Distinct.Trim.ToUpper) Then
              If ValueMapping.ContainsKey(Key) Then ValueMapping.Remove(Key)
              ValueMapping.Add(Key, ImportTargetFieldValue)
            End If
          Next
        Next

      Next

      Return True

    End Function

    ''' <summary>
    ''' Returns the inner text of the first child whose name equals TagName, ignoring case and
    ''' surrounding blanks. It returns an empty string when there is none, so missing elements read
    ''' as empty values.
    ''' </summary>
    Private Function GetChildValue(ByVal oNode As System.Xml.XmlNode, ByVal TagName As String) As String

      For i As Integer = 0 To oNode.ChildNodes.Count - 1
        If oNode.ChildNodes(i).Name.Trim.ToLower = TagName.Trim.ToLower Then Return oNode.ChildNodes(i).InnerText
      Next

      Return ""

    End Function

    ''' <summary>
    ''' Same lookup for attributes: the first attribute matching AttributeName case-insensitively
    ''' supplies the value, and an empty string is returned if none matches.
    ''' </summary>
    Private Function GetNodeAttribute(ByVal oNode As System.Xml.XmlNode, ByVal AttributeName As String) As String

      For i As Integer = 0 To oNode.Attributes.Count - 1
        If oNode.Attributes(i).Name.Trim.ToLower = AttributeName.Trim.ToLower Then Return oNode.Attributes(i).Value
      Next

      Return ""

    End Function

    ''' <summary>
    ''' Exports the mapping state to Excel as two tables: assigned values with their target ID and
    ''' display text, and source values that have no assignment yet. An existing file is deleted
    ''' before writing, and success is judged by whether the file exists afterwards.
    ''' </summary>
    Private Function SaveMappingItems(ByVal FileName As String) As Boolean

      Dim XLSDataSet As DataSet
      Dim XLSMissingDataTable As DataTable
      Dim XLSValueMappingDataTable As DataTable

      Dim ValueDataTable As DataTable = Nothing
      Dim DataArray As DataRow()
      Dim DataRow As DataRow

      Dim ImportField As clsImportTargetField
      Dim Key As String
      Dim Value As String
      Dim MultiBaseCSValue As String = ""
      Dim MultiBaseCSValueID As String = ""

      Dim DisplayMember As String = ""
      Dim ValueMember As String = ""
      Dim DetailField As clsDetailField = Nothing

      ' Tabelle der fehlenden Zuordnungen initialisieren ----------------------------------------------------------------

      XLSMissingDataTable = New DataTable
      XLSMissingDataTable.Columns.Add("Zielfeld", Type.GetType("System.String"))
      XLSMissingDataTable.Columns.Add("Wert Quelldatei", Type.GetType("System.String"))
      XLSMissingDataTable.TableName = "Fehlende Wertzuordnungen"

      ' Tabelle der bestehenden Zuordnungen initialisieren --------------------------------------------------------------

      XLSValueMappingDataTable = New DataTable
      XLSValueMappingDataTable.Columns.Add("Zielfeld", Type.GetType("System.String"))
      XLSValueMappingDataTable.Columns.Add("Wert Quelldatei", Type.GetType("System.String"))
      XLSValueMappingDataTable.Columns.Add("ID-Wert MultiBaseCS", Type.GetType("System.String"))
      XLSValueMappingDataTable.Columns.Add("Wert MultiBaseCS", Type.GetType("System.String"))
      XLSValueMappingDataTable.TableName = "Wertzuordnungen"

      ' Same traversal as SaveFieldMappings: only target fields with at least one distinct source
      ' value are considered.
      For Each Key In ImportTargetFields.List.Keys

        ImportField = ImportTargetFields.List(Key)
        If Not _DistinctValues.ContainsKey(ImportField.Key) Then Continue For
        If _DistinctValues(ImportField.Key).Values.Count = 0 Then Continue For

        ' DataTable für die Wertesuche laden...

        Select Case ImportField.FieldType

          ' Lookup tables are loaded only for the two reference-ID field types. For any other
          ' type, ValueDataTable keeps the previous field's table but is not read below.
          Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID

            ValueDataTable = Application.NetObjects.ComboBoxDatasets.StdDataTable(ImportField.ComboDatasetTyp, False)
            DisplayMember = Application.NetObjects.ComboBoxDatasets.DisplayMember(ImportField.ComboDatasetTyp)
            ValueMember = Application.NetObjects.ComboBoxDatasets.ValueMember(ImportField.ComboDatasetTyp)

          Case clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID

            DetailField = New clsDetailField(Application, ImportField.ID_UF)
            ValueDataTable = DetailField.RefListDataset().Tables(0)
            DisplayMember = "Wert"
            ValueMember = "ID"

        End Select

        ' Values analysieren und Excel schreiben

        For Each Value In _DistinctValues(ImportField.Key).Values

          MultiBaseCSValue = ""
          MultiBaseCSValueID = ""

          ' Builds the same key ValueMapping uses. Example: key ART and value " amsel " give
          ' "ART|AMSEL".
          Key = ImportField.Key & "|" & Value.Trim.ToUpper
          If ValueMapping.ContainsKey(Key) Then MultiBaseCSValueID = ValueMapping(Key)

          ' A missing or blank ID puts the value in the missing-assignments table.
          If MultiBaseCSValueID.Trim = "" Then

            ' Keine Zuweisung vorhanden
            DataRow = XLSMissingDataTable.NewRow()
            DataRow("Zielfeld") = ImportField.Caption
            DataRow("Wert Quelldatei") = Value.Trim
            XLSMissingDataTable.Rows.Add(DataRow)

          Else

            ' Zuordnungswert finden
            Select Case ImportField.FieldType

              Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID,
                   clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID

                ' Zuordnungswert finden
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MultiBaseCSValueID) Then Continue For
                ' The numeric check before this line keeps the filter expression valid; an ID of
                ' 12 with value member ID gives the filter "ID=12". An ID that is not numeric or
                ' has no matching row skips the value, so it appears in neither table.
                DataArray = ValueDataTable.Select(ValueMember & "=" & MultiBaseCSValueID)
                If DataArray.Count = 0 Then Continue For

                MultiBaseCSValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataArray(0).Item(DisplayMember), "")

              ' Species IDs are resolved through ArtData rather than a table. Other field types
              ' keep an empty display text but are still listed with their ID.
              Case clsEnums.eImportTargetFieldType.Extended_Art
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MultiBaseCSValueID) Then Continue For
                MultiBaseCSValue = Application.NetObjects.ArtData.ArtData(CInt(MultiBaseCSValueID)).DisplayText

            End Select

            ' Hinzufügen zur Tabelle
            DataRow = XLSValueMappingDataTable.NewRow
            DataRow("Zielfeld") = ImportField.Caption
            DataRow("Wert Quelldatei") = Value.Trim
            DataRow("Wert MultiBaseCS") = MultiBaseCSValue.Trim
            DataRow("ID-Wert MultiBaseCS") = MultiBaseCSValueID.Trim
            XLSValueMappingDataTable.Rows.Add(DataRow)

          End If
        Next
      Next

      ' With nothing to export, the method returns before any existing file is deleted.
      If XLSValueMappingDataTable.Rows.Count = 0 AndAlso XLSMissingDataTable.Rows.Count = 0 Then Return False

      If IO.File.Exists(FileName) Then IO.File.Delete(FileName)

      ' The assigned-values table is added ahead of the missing-values table.
      XLSDataSet = New DataSet
      XLSDataSet.Tables.Add(XLSValueMappingDataTable)
      XLSDataSet.Tables.Add(XLSMissingDataTable)

      Application.NetObjects.Access.DataSetToExcelFile(XLSDataSet, FileName)
      If IO.File.Exists(FileName) Then Return True Else Return False

    End Function

    ''' <summary>
    ''' Writes every assigned value mapping as XML in the layout LoadFieldMappings reads. The root
    ''' is MBCS_ValueMappings, with one ImportField element per target field carrying its caption
    ''' and Key as attributes and wrapping a ValueMappings element. Inside it, each assigned value
    ''' gets one ValueMapping holding Key, MappingValue (the target ID) and MappingCaption (its
    ''' display text).
    ''' </summary>
    Private Function SaveFieldMappings(ByVal FileName As String) As Boolean

      Dim XMLDocument As Xml.XmlTextWriter = Nothing

      Dim ImportField As clsImportTargetField
      Dim Key As String
      Dim Value As String

      Dim ValueDataTable As DataTable = Nothing
      Dim DataArray As DataRow()

      Dim DisplayMember As String = ""
      Dim ValueMember As String = ""
      Dim DetailField As clsDetailField = Nothing

      Dim MultiBaseCSValueID As String = ""
      Dim MultiBaseCSValue As String = ""

      ' The method stops with False if the old file still exists after the delete attempt.
      If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
      If IO.File.Exists(FileName) Then Return False

      ' The file is written in ISO-8859-1 with four-space indentation.
      XMLDocument = New Xml.XmlTextWriter(FileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))

      Try
      With XMLDocument

        .Formatting = System.Xml.Formatting.Indented
        .Indentation = 4
        .WriteStartDocument()
        .WriteStartElement("MBCS_ValueMappings")
        .WriteAttributeString("xmlns:xsi", "https://www.w3.org/2001/XMLSchema-instance")

      End With

      For Each Key In ImportTargetFields.List.Keys

        ImportField = ImportTargetFields.List(Key)
        If Not _DistinctValues.ContainsKey(ImportField.Key) Then Continue For
        If _DistinctValues(ImportField.Key).Values.Count = 0 Then Continue For

        ' A field with distinct values but no assigned ones still gets an empty ImportField and
        ' ValueMappings element.
        XMLDocument.WriteStartElement("ImportField")
        XMLDocument.WriteAttributeString("FieldName", ImportField.Caption)
        XMLDocument.WriteAttributeString("Key", ImportField.Key)
        XMLDocument.WriteStartElement("ValueMappings")

        ' DataTable für die Wertesuche laden...

        Select Case ImportField.FieldType

          Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID

            ValueDataTable = Application.NetObjects.ComboBoxDatasets.StdDataTable(ImportField.ComboDatasetTyp, False)
            DisplayMember = Application.NetObjects.ComboBoxDatasets.DisplayMember(ImportField.ComboDatasetTyp)
            ValueMember = Application.NetObjects.ComboBoxDatasets.ValueMember(ImportField.ComboDatasetTyp)

          Case clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID

            DetailField = New clsDetailField(Application, ImportField.ID_UF)
            ValueDataTable = DetailField.RefListDataset().Tables(0)
            DisplayMember = "Wert"
            ValueMember = "ID"

        End Select

        ' Values analysieren

        For Each Value In _DistinctValues(ImportField.Key).Values

          Key = ImportField.Key & "|" & Value.Trim.ToUpper
          MultiBaseCSValueID = ""
          MultiBaseCSValue = ""

          If ValueMapping.ContainsKey(Key) Then MultiBaseCSValueID = ValueMapping(Key)

          ' Unassigned values are left out of the file entirely. As in SaveMappingItems, a
          ' reference-field ID that is not numeric or not found in the lookup table is skipped.
          If MultiBaseCSValueID.Trim = "" Then Continue For

          Select Case ImportField.FieldType

            Case clsEnums.eImportTargetFieldType.Data_With_Reference_ID,
                 clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID

              ' Zuordnungswert finden
              If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MultiBaseCSValueID) Then Continue For
              DataArray = ValueDataTable.Select(ValueMember & "=" & MultiBaseCSValueID)
              If DataArray.Count = 0 Then Continue For

              MultiBaseCSValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DataArray(0).Item(DisplayMember), "")

            Case clsEnums.eImportTargetFieldType.Extended_Art
              If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(MultiBaseCSValueID) Then Continue For
              MultiBaseCSValue = Application.NetObjects.ArtData.ArtData(CInt(MultiBaseCSValueID)).DisplayText

          End Select

          ' Schreiben
          XMLDocument.WriteStartElement(cAuswahl_ValueMapping)
          NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(XMLDocument, "Key", Key)
          NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(XMLDocument, "MappingValue", MultiBaseCSValueID)
          NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(XMLDocument, "MappingCaption", MultiBaseCSValue)
          XMLDocument.WriteEndElement()

        Next

        ' Closes ValueMappings first, then ImportField.
        XMLDocument.WriteEndElement()
        XMLDocument.WriteEndElement()

      Next

      XMLDocument.WriteEndElement()
      XMLDocument.Close()
      Catch
        ' On any write error the writer is closed, releasing the file, and the exception is passed
        ' on to the caller.
        XMLDocument.Close()
        Throw
      End Try

      ' Success is judged only by the file existing after the writer is closed.
      If IO.File.Exists(FileName) Then Return True Else Return False

    End Function

  End Class

End Namespace
