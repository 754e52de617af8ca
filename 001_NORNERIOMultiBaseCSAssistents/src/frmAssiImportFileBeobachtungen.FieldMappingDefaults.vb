' Builds the data behind the mapping grids that link columns of an import file to target fields,
' and loads that file's chosen table into memory. RefreshTable_ValueMapping turns the distinct
' values collected for one selected target field into rows of _DataTable_ValueMapping and binds
' them to DataGrid_ValueMapping, styling each row against a lookup table that depends on the field
' type. RefreshDefault_FieldMapping first fills the field-name text boxes by guessing from column
' names and then by names stored in the registry. It then rebuilds FieldMapping, first from
' target-field names, captions and pipe-separated aliases, then from per-column mappings stored in
' the registry. SetDataTable reads the table named by TableName from an Access database, a
' GeoPackage or a spreadsheet into _Import_DataTable, plus _Import_Features for GeoPackages. All
' lookups into _AllFields use trimmed, upper-cased names, so its keys must be stored that way to
' match.
Imports System.Data.OleDb
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses.clsImportTargetField
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Data
Imports NORNERIO.Standard.BaseClasses

Partial Public Class frmAssiImportFileBeobachtungen
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm


#Region "Declarations"


#End Region

#Region "ValueMapping"

    ''' <summary>
    ''' Rebuilds the value table from scratch on every call. When no target field is selected it
    ''' stops right after creating the empty four-column table, before any rebinding of the grid.
    ''' </summary>
    Public Sub RefreshTable_ValueMapping()

        Dim row As DataRow

        Dim dt_new As clsImportTargetField
        Dim dt_DS As DataTable = Nothing
        Dim displaymember As String = ""
        Dim valuemember As String = ""

        Dim dbfield As clsDetailField

        ' The previous table is disposed before being replaced. Key, Caption and Mapping are text
        ' columns and ID is an integer column, which RefreshRowStyle_ValueMapping fills or reads
        ' per row.
        _DataTable_ValueMapping?.Dispose()
        _DataTable_ValueMapping = Nothing
        _DataTable_ValueMapping = New DataTable()
        _DataTable_ValueMapping.Columns.Add("Key", System.Type.GetType("System.String"))
        _DataTable_ValueMapping.Columns.Add("Caption", System.Type.GetType("System.String"))
        _DataTable_ValueMapping.Columns.Add("Mapping", System.Type.GetType("System.String"))
        _DataTable_ValueMapping.Columns.Add("ID", System.Type.GetType("System.Int32"))

        If (cboValueMapping.Value = "") Then
            Exit Sub
        End If

        ' The selected target field supplies the field type, the key used to find its distinct
        ' source values, and the ID_UF used for enum lookups.
        dt_new = ImportTargetFields.ImportTargetField(cboValueMapping.Value)

        ' Picks the lookup source that RefreshRowStyle_ValueMapping uses to resolve each row. ADM
        ' always uses the combined taxa list, while CodeElement uses the field's own
        ' ComboDatasetTyp. EnumValue uses the reference list of the detail field. Any type not
        ' listed keeps dt_DS as Nothing and empty member names, the same as Taxon.
        Select Case dt_new.FieldType
            Case eImportTargetFieldType.ADM
                dt_DS = Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Taxa_Liste_und_ADMTaxa, False, 0, eAddInType.None, "", "")
                displaymember = CStr(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Taxa_Liste_und_ADMTaxa))
                valuemember = CStr(Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Taxa_Liste_und_ADMTaxa))

            Case eImportTargetFieldType.CodeElement
                dt_DS = Application.NetObjects.ComboBoxDatasets.StdDataTable(dt_new.ComboDatasetTyp, False, 0, eAddInType.None, "", "")
                displaymember = CStr(Application.NetObjects.ComboBoxDatasets.DisplayMember(dt_new.ComboDatasetTyp))
                valuemember = CStr(Application.NetObjects.ComboBoxDatasets.ValueMember(dt_new.ComboDatasetTyp))

            Case eImportTargetFieldType.EnumValue
                ' The detail field is built from the target field's ID_UF, and only the first
                ' table of its reference list is used. Its columns "Wert" and "ID" serve as
                ' display and value members.
                dbfield = New clsDetailField(Application, dt_new.ID_UF)
                dt_DS = dbfield.RefListDataset(False).Tables(0)
                displaymember = "Wert"
                valuemember = "ID"

            ' Taxon fields get no lookup table here; their rows are mapped through
            ' cmdSetArtMapping, which is shown further down only for this type.
            Case eImportTargetFieldType.Taxon
                dt_DS = Nothing
                displaymember = ""
                valuemember = ""

        End Select

        ' Adds one row per distinct source value of this field. Key joins the target key and the
        ' trimmed, upper-cased value, so target key "ART" and value " Abies " give "ART|ABIES",
        ' while Caption keeps the text as found. Values that differ only in case or outer spaces
        ' therefore share one Key. Mapping "" and ID 0 mark every row as unmapped until the row
        ' styling fills them.
        For Each tmpCaption As String In _DistinctValues(dt_new.Key).Values
            row = _DataTable_ValueMapping.NewRow()
            With row
                .Item("Key") = dt_new.Key & "|" & tmpCaption.Trim.ToUpper
                .Item("Caption") = tmpCaption
                .Item("Mapping") = ""
                .Item("ID") = 0
            End With
            _DataTable_ValueMapping.Rows.Add(row)
        Next

        ' The old source, rows and bindings are cleared before the new table is assigned, with
        ' layout suspended meanwhile. Key and ID stay hidden, and the source value and the target
        ' value split the width 50/50.
        With DataGrid_ValueMapping
            .SuspendLayout()

            .DataSource = Nothing
            .Rows.Clear()
            .DataBindings.Clear()
            .DataSource = _DataTable_ValueMapping
            .Columns("Key").Visible = False
            .Columns("ID").Visible = False
            .Columns("Caption").HeaderText = "Quelldatei"
            .Columns("Mapping").HeaderText = "MultiBaseCS"
            .Columns("Caption").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Mapping").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Caption").FillWeight = 50
            .Columns("Mapping").FillWeight = 50
            .Columns("Caption").SortMode = DataGridViewColumnSortMode.Automatic
            .Columns("Mapping").SortMode = DataGridViewColumnSortMode.Automatic

            .ResumeLayout()
        End With

        ' Only Taxon fields allow selecting several rows and show cmdSetArtMapping. Every other
        ' type restricts the grid to one row and hides the button.
        Select Case dt_new.FieldType
            Case eImportTargetFieldType.Taxon
                DataGrid_ValueMapping.MultiSelect = True
                cmdSetArtMapping.Visible = True
            Case Else
                DataGrid_ValueMapping.MultiSelect = False
                cmdSetArtMapping.Visible = False
        End Select

        ' Each bound row is styled with the lookup table and members chosen above, then the grid
        ' is repainted once.
        For Each row_tmp As DataGridViewRow In DataGrid_ValueMapping.Rows

            RefreshRowStyle_ValueMapping(row_tmp, dt_new.FieldType, dt_DS, displaymember, valuemember)
        Next

        DataGrid_ValueMapping.Invalidate()


    End Sub

#End Region

#Region "FieldMapping"

    ''' <summary>
    ''' Sets defaults in a fixed precedence. Within each group of candidate column names the last
    ''' one found wins, and in the mode-specific part a registry setting overrides those guesses.
    ''' After that, FieldMapping is rebuilt from target fields and then overridden per column by
    ''' stored mappings.
    ''' </summary>
    Private Sub RefreshDefault_FieldMapping()

        Dim tmp_ift, ift As clsImportTargetField
        Dim tmpArray() As String
        Dim tmpProperty As String

        'Toleranzfeld ermitteln
        If _AllFields.ContainsKey("TOLERANZ") Then
            txt_FieldName_Toleranz.Value = _AllFields("TOLERANZ")
        End If
        If _AllFields.ContainsKey("ID_TOLERANZ") Then
            txt_FieldName_Toleranz.Value = _AllFields("ID_TOLERANZ")
        End If

        ' Ortsbezeichnung
        If _AllFields.ContainsKey("ORTSBEZEICHNUNG") Then
            txt_FieldName_Ortsbezeichnung.Value = _AllFields("ORTSBEZEICHNUNG")
        End If
        If _AllFields.ContainsKey("FUNDORT") Then
            txt_FieldName_Ortsbezeichnung.Value = _AllFields("FUNDORT")
        End If
        If _AllFields.ContainsKey("ORT") Then
            txt_FieldName_Ortsbezeichnung.Value = _AllFields("ORT")
        End If

        ' Ortsbezeichnung Zusatz
        If _AllFields.ContainsKey("ORTSBEZEICHNUNG_ZUSATZ") Then
            ' FUNDORT_ZUSATZ overrides ORTSBEZEICHNUNG_ZUSATZ when both columns exist.
            txt_FieldName_OrtsbezeichnungZusatz.Value = _AllFields("ORTSBEZEICHNUNG_ZUSATZ")
        End If
        If _AllFields.ContainsKey("FUNDORT_ZUSATZ") Then
            txt_FieldName_OrtsbezeichnungZusatz.Value = _AllFields("FUNDORT_ZUSATZ")
        End If

        ' GUID Ort
        If _AllFields.ContainsKey("GUID_ORT") Then
            txt_FieldName_GUID_Ort.Value = _AllFields("GUID_ORT")
        End If

        ' Biotop
        If _AllFields.ContainsKey("BIOTOP") Then
            txt_FieldName_Biotop.Value = _AllFields("BIOTOP")
        End If

        ' Region
        If _AllFields.ContainsKey("REGION") Then
            txt_FieldName_Region.Value = _AllFields("REGION")
        End If

        ' HÖHE
        If _AllFields.ContainsKey("HOEHE") Then
            ' Both spellings of the height column are accepted, and HÖHE wins if both are present.
            txt_FieldName_Hoehe.Value = _AllFields("HOEHE")
        End If

        If _AllFields.ContainsKey("HÖHE") Then
            txt_FieldName_Hoehe.Value = _AllFields("HÖHE")
        End If

        ' Coordinates, EPSG, MTB, MTBQ and raster are guessed and restored only in DataTable mode.
        ' Features mode restores just the attribute fields, from settings named with the
        ' FieldName_Features_ prefix, so each mode keeps its own stored choices. Any other mode
        ' skips both blocks.
        Select Case ImportMode
            Case eImportMode.DataTable


                'X-Feld ermitteln zur Auswahl
                If _AllFields.ContainsKey("X") Then
                    ' X candidates in rising precedence: X, LNG, XWGS84, RW; a file with LNG and
                    ' RW ends up with RW.
                    txt_FieldName_X.Value = _AllFields("X")
                End If
                If _AllFields.ContainsKey("LNG") Then
                    txt_FieldName_X.Value = _AllFields("LNG")
                End If
                If _AllFields.ContainsKey("XWGS84") Then
                    txt_FieldName_X.Value = _AllFields("XWGS84")
                End If
                If _AllFields.ContainsKey("RW") Then
                    txt_FieldName_X.Value = _AllFields("RW")
                End If
                'Y-Feld ermitteln zur Auswahl
                If _AllFields.ContainsKey("Y") Then
                    ' Y candidates mirror X: Y, LAT, YWGS84, HW, with HW winning.
                    txt_FieldName_Y.Value = _AllFields("Y")
                End If
                If _AllFields.ContainsKey("LAT") Then
                    txt_FieldName_Y.Value = _AllFields("LAT")
                End If
                If _AllFields.ContainsKey("YWGS84") Then
                    txt_FieldName_Y.Value = _AllFields("YWGS84")
                End If
                If _AllFields.ContainsKey("HW") Then
                    txt_FieldName_Y.Value = _AllFields("HW")
                End If

                'EPSG-Feld ermitteln zur Auswahl
                If _AllFields.ContainsKey("EPSG") Then
                    txt_FieldName_EPSG.Value = _AllFields("EPSG")
                End If

                'MTB-Feld ermitteln zur Auswahl
                If _AllFields.ContainsKey("MTB") Then
                    txt_FieldName_MTB.Value = _AllFields("MTB")
                End If
                'MTBQ-Feld ermitteln zur Auswahl
                If _AllFields.ContainsKey("MTBQ") Then
                    ' QUADRANT overrides MTBQ, and below, RASTERWERT overrides RASTER.
                    txt_FieldName_MTBQ.Value = _AllFields("MTBQ")
                End If
                If _AllFields.ContainsKey("QUADRANT") Then
                    txt_FieldName_MTBQ.Value = _AllFields("QUADRANT")
                End If
                'Rasterfeld
                If _AllFields.ContainsKey("RASTER") Then
                    txt_FieldName_Rasterwert.Value = _AllFields("RASTER")
                End If
                If _AllFields.ContainsKey("RASTERWERT") Then
                    txt_FieldName_Rasterwert.Value = _AllFields("RASTERWERT")
                End If

                'Default aus Registry

                ' X-Wert
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_X", "").Trim.ToUpper
                ' Stored names are applied after the name guesses so the user's last choice wins.
                ' A stored name is trimmed and upper-cased and used only if the current file has
                ' that column; otherwise the guessed value stays.
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_X.Value = _AllFields(tmpProperty)
                End If

                ' Y-Wert
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Y", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_Y.Value = _AllFields(tmpProperty)
                End If

                ' EPSG
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_EPSG", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_EPSG.Value = _AllFields(tmpProperty)
                End If

                ' MTB
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_MTB", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_MTB.Value = _AllFields(tmpProperty)
                End If

                ' MTBQ
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_MTBQ", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_MTBQ.Value = _AllFields(tmpProperty)
                End If

                ' RASTER
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Raster", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_Rasterwert.Value = _AllFields(tmpProperty)
                End If

                ' Toleranz
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Toleranz", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_Toleranz.Value = _AllFields(tmpProperty)
                End If

                ' Biotop
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Biotop", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_Biotop.Value = _AllFields(tmpProperty)
                End If

                ' Region
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Region", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_Region.Value = _AllFields(tmpProperty)
                End If

                ' Hoehe
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Hoehe", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_Hoehe.Value = _AllFields(tmpProperty)
                End If

                ' GUID_ORT
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_GUID_Ort", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_GUID_Ort.Value = _AllFields(tmpProperty)
                End If

                ' Ortsbezeichnung
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Ortsbezeichnung", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_Ortsbezeichnung.Value = _AllFields(tmpProperty)
                End If

                ' Ortsbezeichnung Zusatz
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_OrtsbezeichnungZusatz", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_OrtsbezeichnungZusatz.Value = _AllFields(tmpProperty)
                End If


            Case eImportMode.Features

                ' Toleranz
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_Toleranz", "").Trim.ToUpper
                ' Same override rule as in DataTable mode, reading from the Features-specific
                ' setting names.
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_Toleranz.Value = _AllFields(tmpProperty)
                End If

                ' Biotop
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_Biotop", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_Biotop.Value = _AllFields(tmpProperty)
                End If

                ' Region
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_Region", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_Region.Value = _AllFields(tmpProperty)
                End If

                ' Hoehe
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_Hoehe", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_Hoehe.Value = _AllFields(tmpProperty)
                End If

                ' GUID_ORT
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_GUID_Ort", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_GUID_Ort.Value = _AllFields(tmpProperty)
                End If

                ' Ortsbezeichnung
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_Ortsbezeichnung", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_Ortsbezeichnung.Value = _AllFields(tmpProperty)
                End If

                ' Ortsbezeichnung Zusatz
                tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FieldName_Features_OrtsbezeichnungZusatz", "").Trim.ToUpper
                If _AllFields.ContainsKey(tmpProperty) Then
                    txt_FieldName_OrtsbezeichnungZusatz.Value = _AllFields(tmpProperty)
                End If

        End Select

        'Fieldmapping zusammenbauen aus Standardfeldern, die auch definiert sind
        FieldMapping.Clear()
        ' For each target field the column is matched by FieldName first, then by Caption, then by
        ' each pipe-separated entry of CaptionImportFile. The first target field to claim a column
        ' keeps it, and later ones matching the same column are skipped. For User fields,
        ' CaptionImportFile is overwritten with the matched column's name from _AllFields.
        For Each kvp As KeyValuePair(Of String, clsImportTargetField) In ImportTargetFields.List

            If _AllFields.ContainsKey(kvp.Value.FieldName.Trim.ToUpper) Then
                If kvp.Value.FieldType = eImportTargetFieldType.User Then
                    kvp.Value.CaptionImportFile = _AllFields(kvp.Value.FieldName.Trim.ToUpper)
                End If
                If FieldMapping.ContainsKey(kvp.Value.FieldName.Trim.ToUpper) <> True Then
                    FieldMapping.Add(kvp.Value.FieldName.Trim.ToUpper, kvp.Value)
                End If

            ElseIf _AllFields.ContainsKey(kvp.Value.Caption.Trim.ToUpper) Then
                If kvp.Value.FieldType = eImportTargetFieldType.User Then
                    kvp.Value.CaptionImportFile = _AllFields(kvp.Value.Caption.Trim.ToUpper)
                End If

                If FieldMapping.ContainsKey(kvp.Value.Caption.Trim.ToUpper) <> True Then
                    FieldMapping.Add(kvp.Value.Caption.Trim.ToUpper, kvp.Value)
                End If


            Else

                'Check, ob Spalte die Mapping enthält
                tmpArray = kvp.Value.CaptionImportFile.Trim.ToUpper.Split(New Char() {"|"c})

                For Each tmpMapping As String In tmpArray
                    If tmpMapping.Trim = "" Then
                    ElseIf _AllFields.ContainsKey(tmpMapping.Trim.ToUpper) Then
                        If kvp.Value.FieldType = eImportTargetFieldType.User Then
                            kvp.Value.CaptionImportFile = _AllFields(tmpMapping.Trim.ToUpper)
                        End If

                        If FieldMapping.ContainsKey(tmpMapping.Trim.ToUpper) <> True Then
                            FieldMapping.Add(tmpMapping.Trim.ToUpper, kvp.Value)
                        End If

                    Else
                    End If

                Next

            End If

        Next

        ' A mapping stored for a column in the "_FieldMapping" registry section replaces whatever
        ' the first pass assigned to it. The old entry is removed before lookup, so a stored key
        ' that no longer resolves to a target field leaves that column unmapped. The removal also
        ' ensures each Add below finds the key absent.
        For Each kvp As KeyValuePair(Of String, String) In _AllFields

            'Default aus In Registry-Speichern
            tmpProperty = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName & "_FieldMapping", kvp.Key, "").Trim.ToUpper

            If tmpProperty.Trim = "" Then
            Else
                If FieldMapping.ContainsKey(kvp.Key) Then
                    FieldMapping.Remove(kvp.Key)
                End If

                tmp_ift = ImportTargetFields.ImportTargetField(tmpProperty)
                If tmp_ift Is Nothing Then

                Else
                    Select Case tmp_ift.FieldType
                        Case eImportTargetFieldType.User

                            'Viere als temporär weiterleiten
                            If tmp_ift.Key.Trim.ToUpper = "UserField".ToUpper Then
                                ift = New clsImportTargetField("UserField", eImportTargetFieldType.User)
                                ift.Caption = tmp_ift.Caption
                                ift.ID_UF = 0
                                ift.TextFieldLength = tmp_ift.TextFieldLength
                                ift.CaptionImportFile = kvp.Value
                                FieldMapping.Add(kvp.Key, ift)

                            Else
                                ' A named user field is shared. If two columns are mapped to it,
                                ' the one processed last leaves its name in CaptionImportFile.
                                tmp_ift.CaptionImportFile = kvp.Value
                                FieldMapping.Add(kvp.Key, tmp_ift)

                            End If

                        Case Else
                            ' Non-user target fields are added as the shared instance without
                            ' changes.
                            FieldMapping.Add(kvp.Key, tmp_ift)

                    End Select
                End If
            End If
        Next

    End Sub

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Closes open connections, then loads by lower-cased file extension. Any failure path and any
    ''' unlisted extension exit before _Import_DataTable is assigned, leaving its previous value.
    ''' </summary>
    Private Sub SetDataTable()
        Dim tmpFileMDB As NORNERIO.Standard.BaseClasses.clsFileFunctions
        Dim TempPath As String = ""
        Dim TempFile As String = ""
        Dim ImportTMPFile As String = ""
        Dim importFile As String = ""

        Dim featureSet As IFeatureSet
        Dim t As DataSet

        CloseConnections(True)

        Select Case Path.GetExtension(Filename).Trim.ToLower

            ' Access files on a network drive are first copied to a temporary file, and that copy
            ' is read instead. The second network check catches the case where the copy did not
            ' appear, or the temporary location is itself on a network drive, and warns instead of
            ' opening.
            Case ".mdb", ".accdb"
                importFile = Filename.Trim

                'Netzwerklaufwerke ?
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(importFile.Trim) Then
                    tmpFileMDB = New NORNERIO.Standard.BaseClasses.clsFileFunctions()

                    ' The temporary file gets the same extension as the source. It is joined to
                    ' TempPath with exactly one backslash between them.
                    Select Case Path.GetExtension(Filename).Trim.ToLower
                        Case ".mdb"
                            TempFile = tmpFileMDB.GetTempFileName(".mdb", TempPath, False)
                        Case ".accdb"
                            TempFile = tmpFileMDB.GetTempFileName(".accdb", TempPath, False)
                    End Select
                    If TempPath.EndsWith("\") = False Then TempPath &= "\"
                    TempFile = TempPath & TempFile
                    File.Copy(Filename.Trim, TempFile, True)
                    If File.Exists(TempFile) = True Then
                        importFile = TempFile
                        ImportTMPFile = TempFile
                    End If
                End If


                'Netzwerklaufwerke ?
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(importFile.Trim) Then
                    ' The wait cursor is cleared and pending messages are processed before the
                    ' warning, so the dialog appears with a normal pointer.
                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    System.Windows.Forms.Application.DoEvents()
                    MessageBox.Show("Microsoft Access-Datenbanken können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If


                Dim mdbConn = CType(Application.NetObjects.Access.ConnectDataBase_File(importFile.Trim, "", False, False), OleDbConnection)
                If mdbConn Is Nothing Then
                    Exit Sub
                End If

                Application.NetObjects.Access.OpenConnection(mdbConn)

                ' The table name is bracketed with any "]" doubled, so "Fund]liste" becomes
                ' [Fund]]liste] and names with spaces or brackets still query correctly. With no
                ' result or no tables, the connection is closed and any temporary copy deleted
                ' before leaving.
                t = Application.NetObjects.Access.GetDataSet(mdbConn, "SELECT * FROM [" & TableName.Replace("]", "]]") & "]", 0, False, Nothing, False, 0)
                If t Is Nothing OrElse t.Tables.Count = 0 Then
                    Application.NetObjects.Access.CloseConnection(mdbConn, True)
                    If File.Exists(ImportTMPFile) = True Then
                        File.Delete(ImportTMPFile)
                    End If
                    Exit Sub
                End If

                ' Only the first table is kept; it stays referenced by _Import_DataTable after its
                ' DataSet is disposed. The connection is closed and the temporary copy removed
                ' afterwards.
                _Import_DataTable = t.Tables(0)
                t?.Dispose()

                Application.NetObjects.Access.CloseConnection(mdbConn, True)

                If File.Exists(ImportTMPFile) = True Then
                    File.Delete(ImportTMPFile)
                End If

            Case ".gpkg"


                ' GeoPackages follow the same copy-to-temp and network check as Access files,
                ' using a .gpkg temporary name.
                importFile = Filename.Trim

                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(importFile.Trim) Then
                    tmpFileMDB = New NORNERIO.Standard.BaseClasses.clsFileFunctions()
                    TempFile = tmpFileMDB.GetTempFileName(".gpkg", TempPath, False)
                    If TempPath.EndsWith("\") = False Then TempPath &= "\"
                    TempFile = TempPath & TempFile
                    File.Copy(importFile.Trim, TempFile, True)
                    If File.Exists(TempFile) = True Then
                        importFile = TempFile
                        ImportTMPFile = TempFile
                    End If
                End If

                'Netzwerklaufwerke ?
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(importFile.Trim) Then
                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    System.Windows.Forms.Application.DoEvents()
                    MessageBox.Show("Geo-Package Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' The layer named by TableName supplies both the attribute table and the feature
                ' list, so rows in _Import_DataTable and entries in _Import_Features come from the
                ' same feature set. The package is disposed before the temporary copy is deleted.
                Dim gpkg As New NORNERIO.Standard.GIS.clsGeoPackage(importFile)
                featureSet = gpkg.GetFeatureSet(TableName, True, "")

                _Import_DataTable = featureSet.DataTable
                _Import_Features = featureSet.Features


                gpkg?.Dispose()

                If File.Exists(ImportTMPFile) = True Then
                    File.Delete(ImportTMPFile)
                End If


            Case ".xlsx"
                ' .xlsx files are read straight from Filename with no network copy. A missing or
                ' empty result exits without changing the loaded table.
                t = Application.NetObjects.Access.ExcelFileToDataset(Filename, TableName, False)
                If t Is Nothing Then
                    Exit Sub
                End If
                If t.Tables.Count = 0 Then
                    Exit Sub
                End If


                _Import_DataTable = t.Tables(0)
                t?.Dispose()


            Case ".ods"
                ' .ods loading matches .xlsx, except that a copy of the first table is kept, so it
                ' does not depend on the DataSet disposed right after.
                t = Application.NetObjects.Access.ExcelFileToDataset(Filename, TableName, False)
                If t Is Nothing Then
                    Exit Sub
                End If
                If t.Tables.Count = 0 Then
                    Exit Sub
                End If
                _Import_DataTable = t.Tables(0).Copy
                t?.Dispose()

        End Select


    End Sub

#End Region

End Class
