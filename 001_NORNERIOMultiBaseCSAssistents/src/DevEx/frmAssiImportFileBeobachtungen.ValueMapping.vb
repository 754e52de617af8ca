' Builds and shows the translation from distinct source-file values to target values for import
' fields of type Data_Boolean, Data_With_Reference_ID, Zusatz_StandardField_With_Reference_ID and
' Extended_Art. RefreshDefault_ValueMapping walks ImportTargetFields and fills the field chooser
' cboValueMapping. It also pre-fills the shared ValueMapping dictionary, first from mappings saved
' in the registry and then by automatic matching against each field's lookup data.
' RefreshTable_ValueMapping then lists the distinct values of the field selected in
' cboValueMapping in DataGrid_ValueMapping, with a lookup editor on the Mapping column. Registry
' entries, ValueMapping keys and grid rows share one key format: field key, a pipe, then the
' trimmed upper-case source value. The chooser must therefore be filled before the table is built.
Imports TD = NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
    Partial Public Class frmAssiImportFileBeobachtungen
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase

        '**************************************************
        '************ für importiece Werte
        '**************************************************

        Private Function RefreshDefault_ValueMapping() As Boolean
            ' For every qualifying field that has distinct values, tries to give each value a
            ' target, first from a saved registry mapping and then by automatic matching; values
            ' it cannot resolve are left out of ValueMapping.
            Dim sql As String
            Dim ImportTargetField As clsImportTargetField
            Dim DetailField As clsDetailField
            Dim aDataset As DataTable = Nothing
            Dim aValueList As List(Of String)
            Dim ValueMember As String = ""
            Dim Wert As String
            Dim Mapping As String
            Dim ExistsRef As Boolean
            Dim MappingID_ART As Integer = 0
            Dim MappingIDKategorie As Integer = 0
            Dim aIDKategorie As Integer = 0
            Dim ProgressTask As IProgressTask

            Dim Total As Integer = 0
            For Each KV As KeyValuePair(Of String, clsImportTargetField) In ImportTargetFields.List
                If KV.Value.FieldType = eImportTargetFieldType.Data_Boolean OrElse
                   KV.Value.FieldType = eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID OrElse
                   KV.Value.FieldType = eImportTargetFieldType.Extended_Art OrElse
                   KV.Value.FieldType = eImportTargetFieldType.Data_With_Reference_ID Then
                    If Not _DistinctValues.ContainsKey(KV.Key) Then
                    Else
                        If _DistinctValues(KV.Key).Values.Count = 0 Then
                        Else
                            Total += _DistinctValues(KV.Key).Count
                        End If
                    End If
                End If
            Next

            ' The progress task is started with logging, so each value examined below leaves an
            ' "Ermittle Mapping" line in its log.
            ProgressTask = ProgressService.Start(New clsProgressInfo With {.IsWithLogs = True, .Title = "Werte werden ermittelt..."})
            ProgressTask.Value = 1

            ' The chooser is emptied, so afterwards it lists only the fields that get an entry in
            ' this pass.
            cboValueMapping.Clear()

            For Each KV As KeyValuePair(Of String, clsImportTargetField) In ImportTargetFields.List
                If KV.Value.FieldType = eImportTargetFieldType.Data_Boolean OrElse
                   KV.Value.FieldType = eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID OrElse
                   KV.Value.FieldType = eImportTargetFieldType.Extended_Art OrElse
                   KV.Value.FieldType = eImportTargetFieldType.Data_With_Reference_ID Then

                    ' Only Extended_Art fields offer cancelling; the request is honoured per value
                    ' further down.
                    Select Case KV.Value.FieldType
                        Case eImportTargetFieldType.Extended_Art
                            ProgressTask.AllowCancel = True
                        Case Else
                            ProgressTask.AllowCancel = False
                    End Select


                    ' Fields with no entry in _DistinctValues, or with an empty value list, are
                    ' skipped and get no chooser entry.
                    If Not _DistinctValues.ContainsKey(KV.Key) Then

                    Else
                        If _DistinctValues(KV.Key).Values.Count = 0 Then
                        Else

                            ImportTargetField = ImportTargetFields.ImportTargetField(KV.Key)

                            ' Extended_Art and Data_Boolean load no lookup table; the matching
                            ' code for those two types does not read aDataset.
                            Select Case KV.Value.FieldType
                                Case eImportTargetFieldType.Extended_Art
                                Case eImportTargetFieldType.Data_Boolean
                                Case eImportTargetFieldType.Data_With_Reference_ID
                                    aDataset = Application.NetObjects.ComboBoxDatasets.StdDataTable(ImportTargetField.ComboDatasetTyp, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                                    If aDataset Is Nothing Then
                                        ' Continue For here continues the outer field loop, so a
                                        ' field whose lookup table cannot be loaded gets neither a
                                        ' chooser entry nor any mappings.
                                        Continue For
                                    End If
                                Case eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
                                    DetailField = New clsDetailField(Application, ImportTargetField.ID_UF)
                                    ' Detail-field references are checked against the first table
                                    ' of the field's reference list, matched later by its ID and
                                    ' Wert columns.
                                    aDataset = DetailField.RefListDataset(True).Tables(0)
                                    If aDataset Is Nothing Then
                                        Continue For
                                    End If
                            End Select

                            ' The chooser entry uses the field key as its value, which
                            ' RefreshTable_ValueMapping later uses to look the field up again.
                            cboValueMapping.AddItem(KV.Key, ImportTargetField.Caption, "", Nothing)

                            For Each strWert As String In _DistinctValues(KV.Key).Values
                                ProgressTask.PerformStep()

                                ' A value mapped on an earlier run, or a second distinct value
                                ' that trims and upper-cases to the same key, is neither
                                ' re-evaluated nor added twice.
                                If ValueMapping.ContainsKey(KV.Key & "|" & strWert.Trim.ToUpper) Then
                                    Continue For
                                End If

                                ProgressTask.AddLogText("Ermittle Mapping: " & KV.Value.Caption & ": " & strWert.Trim, eProgressLogType.eInfo)

                                ' On cancel only the remaining values of this field are skipped;
                                ' the outer loop still goes on to the next field.
                                If KV.Value.FieldType = eImportTargetFieldType.Extended_Art AndAlso ProgressTask.IsCancelRequested Then
                                    Exit For
                                End If

                                ' Saved mappings are read under the same field|VALUE key; the
                                ' default "" means nothing was saved, and the result is
                                ' upper-cased for comparison.
                                Mapping = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, "Assistents.frmAssiImportFileBeobachtungen_ValueMapping", KV.Key & "|" & strWert.Trim.ToUpper, "").Trim.ToUpper

                                ' A saved mapping takes precedence, but if it does not validate
                                ' for its type the value falls through to automatic matching
                                ' below; only Data_Boolean always stops here.
                                If Mapping.Trim <> "" Then
                                    Select Case KV.Value.FieldType
                                        Case eImportTargetFieldType.Data_Boolean
                                            ' Saved "1" maps to "1"; any other non-empty saved
                                            ' text, for example "0" or "NEIN", maps to "0".
                                            Select Case Mapping.Trim
                                                Case "1"
                                                    ValueMapping.Add(KV.Key & "|" & strWert.Trim.ToUpper, "1")
                                                Case Else
                                                    ValueMapping.Add(KV.Key & "|" & strWert.Trim.ToUpper, "0")
                                            End Select
                                            Continue For
                                        Case eImportTargetFieldType.Extended_Art
                                            ' A non-numeric saved text, or one for which
                                            ' GetValidID_Art returns 0 or less, is ignored and the
                                            ' value is matched automatically instead.
                                            If TD.IsNumber(Mapping.Trim) Then
                                                MappingID_ART = Application.NetObjects.Functions.GetValidID_Art(Application, CInt(Mapping.Trim))
                                                If MappingID_ART > 0 Then
                                                    ValueMapping.Add(KV.Key & "|" & strWert.Trim.ToUpper, MappingID_ART.ToString)
                                                    Continue For
                                                End If
                                            End If
                                        Case eImportTargetFieldType.Data_With_Reference_ID
                                            If TD.IsNumber(Mapping.Trim) Then
                                                ' The saved number is accepted only if ExistsValue
                                                ' finds it in the lookup table loaded for this
                                                ' field.
                                                If Application.NetObjects.ComboBoxDatasets.ExistsValue(aDataset, ImportTargetField.ComboDatasetTyp, Mapping) Then
                                                    ValueMapping.Add(KV.Key & "|" & strWert.Trim.ToUpper, Mapping.Trim)
                                                    Continue For
                                                End If
                                            End If
                                        Case eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
                                            If TD.IsNumber(Mapping.Trim) Then
                                                ExistsRef = False
                                                ' IDs are compared as trimmed upper-case text, so a
                                                ' saved "12" matches a row whose ID is 12.
                                                For Each dRow As DataRow In aDataset.Rows
                                                    If dRow("ID").ToString.Trim.ToUpper = Mapping.Trim.ToUpper Then
                                                        ValueMapping.Add(KV.Key & "|" & strWert.Trim.ToUpper, Mapping.Trim)
                                                        ExistsRef = True
                                                        Exit For
                                                    End If
                                                Next
                                                If ExistsRef = True Then
                                                    Continue For
                                                End If
                                            End If
                                    End Select
                                End If

                                ' Automatic matching for values that have no usable saved mapping.
                                Select Case KV.Value.FieldType
                                    Case eImportTargetFieldType.Data_Boolean
                                        If Not ValueMapping.ContainsKey(KV.Key & "|" & strWert.Trim.ToUpper) Then
                                            ' Example: " Ja " becomes "ja" and maps to "1";
                                            ' "nein", "0" or any unlisted text maps to "0".
                                            Select Case strWert.Trim.ToLower
                                                Case "1", "ja", "wahr", "true", "x"
                                                    ValueMapping.Add(KV.Key & "|" & strWert.Trim.ToUpper, "1")
                                                Case Else
                                                    ValueMapping.Add(KV.Key & "|" & strWert.Trim.ToUpper, "0")
                                            End Select
                                        End If
                                    Case eImportTargetFieldType.Data_With_Reference_ID
                                        ' Only an unambiguous lookup is stored: exactly one value
                                        ' returned; none or several leave the source value
                                        ' unmapped for the user to choose.
                                        ValueMember = Application.NetObjects.ComboBoxDatasets.ValueMember(ImportTargetField.ComboDatasetTyp)
                                        aValueList = Application.NetObjects.Functions.GetValue(aDataset, ValueMember, strWert, Nothing, Nothing)
                                        If aValueList.Count = 1 Then
                                            ValueMapping.Add(KV.Key & "|" & strWert.Trim.ToUpper, aValueList(0))
                                        End If
                                    Case eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
                                        aValueList = New List(Of String)

                                        ' Numeric values may match either the text or the ID, e.g.
                                        ' "12" gives "Wert='12' OR ID=12"; single quotes are
                                        ' doubled, so "O'Neil" gives "Wert='O''Neil'".
                                        If TD.IsNumber(strWert.Trim) Then
                                            sql = "Wert='" & strWert.Trim.Replace("'", "''") & "' OR ID=" & strWert.Trim
                                        Else
                                            sql = "Wert='" & strWert.Trim.Replace("'", "''") & "'"
                                        End If

                                        For Each dRow As DataRow In aDataset.Select(sql)
                                            ' sql is reused here to hold the matched row's ID as
                                            ' text.
                                            sql = CStr(dRow("ID"))

                                            ' Blank IDs are ignored and repeated IDs count once,
                                            ' so two rows with the same ID still count as a single
                                            ' match.
                                            If (sql.Trim = "") Then
                                            ElseIf aValueList.Contains(sql.Trim) Then
                                            Else
                                                aValueList.Add(sql.Trim)
                                            End If
                                        Next

                                        ' As with reference fields, only exactly one distinct ID
                                        ' produces a mapping.
                                        If aValueList.Count = 1 Then
                                            ValueMapping.Add(KV.Key & "|" & strWert.Trim.ToUpper, aValueList(0))
                                        End If
                                    Case eImportTargetFieldType.Extended_Art
                                        ' A numeric value is treated as an ID_Art and stored only
                                        ' if GetValidID_Art returns a positive ID.
                                        If TD.IsNumber(strWert.Trim) Then
                                            MappingID_ART = Application.NetObjects.Functions.GetValidID_Art(Application, CInt(strWert.Trim))
                                            If MappingID_ART > 0 Then
                                                ValueMapping.Add(KV.Key & "|" & strWert.Trim.ToUpper, MappingID_ART.ToString)
                                            End If
                                        Else

                                            ' Text values are looked up by ArtLookup across all
                                            ' categories; a positive result is taken as the
                                            ' ID_Art.
                                            MappingID_ART = ArtLookup.FindID_Art(strWert.Trim, clsEnums.eKategorie.Alle, False)
                                            If MappingID_ART > 0 Then
                                                ValueMapping.Add(KV.Key & "|" & strWert.Trim.ToUpper, MappingID_ART.ToString)
                                            Else
                                                ' nach Dummy-Art mit Text oder Enumwert suchen
                                                aIDKategorie = GetIDKategorieFromText(strWert.Trim)
                                                ' Only a positive category ID leads to a mapping,
                                                ' stored as the text of the dummy ID_Art for that
                                                ' category.
                                                If aIDKategorie > 0 Then
                                                    ValueMapping.Add(KV.Key & "|" & strWert.Trim.ToUpper, CStr(Application.NetObjects.Functions.Get_ID_Art_DummyArt(aIDKategorie)))
                                                End If
                                            End If

                                        End If

                                End Select

                            Next
                        End If
                    End If
                End If
            Next

            ' Closes the progress task started above.
            If ProgressTask Is Nothing Then
            Else
                ProgressTask.Finish
            End If

            ' Selects the first entry of the freshly filled chooser.
            cboValueMapping.SetFirstValue
            ' The result is True on every path through this function.
            Return True
        End Function
        ''' <summary>
        ''' Rebuilds the grid for the field selected in cboValueMapping: one row per distinct source
        ''' value, with a lookup editor on Mapping where the field type has a lookup list.
        ''' </summary>
        Sub RefreshTable_ValueMapping()
            Dim dRow As DataRow
            Dim ImportTargetField As clsImportTargetField
            Dim DetailField As clsDetailField
            Dim DataTable As DataTable = Nothing
            Dim DisplayMember As String = ""
            Dim ValueMember As String = ""

            ' The previous table is disposed and replaced, so every call starts from an empty
            ' table with the Key, Caption, Mapping and ID columns.
            _DataTable_ValueMapping?.Dispose()
            _DataTable_ValueMapping = Nothing
            _DataTable_ValueMapping = New DataTable
            _DataTable_ValueMapping.Columns.Add("Key", Type.GetType("System.String"))
            _DataTable_ValueMapping.Columns.Add("Caption", Type.GetType("System.String"))
            _DataTable_ValueMapping.Columns.Add("Mapping", Type.GetType("System.String"))
            _DataTable_ValueMapping.Columns.Add("ID", Type.GetType("System.Int32"))

            ' With no field selected the method stops after creating the empty table and does not
            ' rebind the grid.
            If cboValueMapping.Value = "" Then Exit Sub
            ImportTargetField = ImportTargetFields.ImportTargetField(cboValueMapping.Value)

            ' Picks the lookup list, its display column and its value column for the field type;
            ' Extended_Art has no lookup list, which later makes the grid read-only.
            Select Case ImportTargetField.FieldType
                Case eImportTargetFieldType.Data_Boolean
                    DataTable = Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.JaNein, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                    DisplayMember = Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein)
                    ValueMember = Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein)
                Case eImportTargetFieldType.Data_With_Reference_ID
                    DataTable = Application.NetObjects.ComboBoxDatasets.StdDataTable(ImportTargetField.ComboDatasetTyp, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                    DisplayMember = Application.NetObjects.ComboBoxDatasets.DisplayMember(ImportTargetField.ComboDatasetTyp)
                    ValueMember = Application.NetObjects.ComboBoxDatasets.ValueMember(ImportTargetField.ComboDatasetTyp)
                Case eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
                    DetailField = New clsDetailField(Application, ImportTargetField.ID_UF)
                    ' Detail-field references always show the Wert column and store the ID column.
                    DataTable = DetailField.RefListDataset(False).Tables(0)
                    DisplayMember = "Wert"
                    ValueMember = "ID"
                Case eImportTargetFieldType.Extended_Art
                    DataTable = Nothing
                    DisplayMember = ""
                    ValueMember = ""
            End Select

            ' The field key is expected in _DistinctValues; chooser entries added by
            ' RefreshDefault_ValueMapping only come from fields that have distinct values there.
            For Each strWert As String In _DistinctValues(ImportTargetField.Key).Values
                dRow = _DataTable_ValueMapping.NewRow
                With dRow
                    ' Key uses the same field|VALUE format as ValueMapping and the registry, while
                    ' Caption keeps the source text as it was read.
                    .Item("Key") = ImportTargetField.Key & "|" & strWert.Trim.ToUpper
                    .Item("Caption") = strWert
                    ' Each row starts with an empty Mapping and an ID of 0.
                    .Item("Mapping") = ""
                    .Item("ID") = 0
                End With
                _DataTable_ValueMapping.Rows.Add(dRow)
            Next

            With DataGrid_ValueMapping
                .BeginUpdate()
                .EditorenLeeren
                If Not DataTable Is Nothing Then
                    ' Besides the lookup rows, the list offers "- nicht importieren -" with value
                    ' "-".
                    .AuswahllisteAnlegen(cAuswahl_ValueMapping, DataTable, DisplayMember, ValueMember, "- nicht importieren -", "-")
                    .SpalteEditor("Mapping") = cAuswahl_ValueMapping
                    .IsCanEditCell = True
                    .IsReadOnly = False
                Else
                    ' Without a lookup list the Mapping column has no editor and the grid rejects
                    ' editing.
                    .SpalteEditor("Mapping") = ""
                    .IsCanEditCell = False
                    .IsReadOnly = True
                End If
                .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
                .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
                .SetDataSource(_DataTable_ValueMapping, False, False)
                .SpalteSichtbar("Key") = False
                .SpalteSichtbar("ID") = False

                .SpalteUeberschrift("Caption") = "Quelldatei"
                .SpalteUeberschrift("Mapping") = "MultiBaseCS"

                .SpalteFuellgewicht("Caption") = 50
                .SpalteFuellgewicht("Mapping") = 50

                ' All columns are locked first, so Mapping becomes editable again only when a
                ' lookup list exists.
                .AlleSpaltenSperren()

                .SpalteBearbeitbar("Mapping") = Not DataTable Is Nothing

                .EndUpdate(True)
            End With

            ' Only Extended_Art allows selecting several rows and shows the button
            ' cKnopfSetArtMapping.
            Select Case ImportTargetField.FieldType
                Case eImportTargetFieldType.Extended_Art
                    DataGrid_ValueMapping.MultiSelect = True
                    KnopfZeigen(cKnopfSetArtMapping, True)
                Case Else
                    DataGrid_ValueMapping.MultiSelect = False
                    KnopfZeigen(cKnopfSetArtMapping, False)
            End Select

            ' Each row is styled by RefreshRowStyle_ValueMapping according to its index and the
            ' field type.
            For i As Integer = 0 To DataGrid_ValueMapping.AnzahlZeilen - 1
                RefreshRowStyle_ValueMapping(i, ImportTargetField.FieldType)
            Next

        End Sub

    End Class
End Namespace
