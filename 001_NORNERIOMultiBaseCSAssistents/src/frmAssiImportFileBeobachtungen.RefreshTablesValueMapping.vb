' Loads an import source file into the form and builds value-mapping suggestions for it.
' RefreshTables chooses a branch by file extension. It fills cboDataTable with the tables, sheets
' or layers it finds, then calls SetDataTable and RefreshFields. Access, GeoPackage and shapefiles
' on a network drive are first copied to a local temporary file, which is deleted once it has been
' read. RefreshDistinctValues_ValueMapping gathers the distinct source values for each combo or
' checkbox target field from the source columns mapped to it in FieldMapping. It caches them in
' _DistinctValues and _DistinctValuesFields, then calls RefreshDefault_ValueMapping. That method
' proposes target IDs in ValueMapping under keys of the form "TargetKey|UPPERCASEVALUE", and
' RefreshTable_ValueMapping runs afterwards.
Imports System.Data.OleDb
Imports DotSpatial.Data
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.IO
Imports System.Text

Partial Public Class frmAssiImportFileBeobachtungen
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Private Variablen"

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Rebuilds the table picker for NewFileName. The picker is cleared before anything else, and
    ''' txtFileName is reset before the file is read. A file that fails to load therefore leaves
    ''' both empty, and txtFileName is set only after the names were read successfully.
    ''' </summary>
    Private Sub RefreshTables(ByVal NewFileName As String)

        '*** Sheets: Sheet1, Sheet2, Sheet3, ...

        Dim workingDir As String = ""
        Dim tempFile As String = ""
        ' Set only when a local copy was really made, so the File.Exists checks before deleting
        ' only find a file when there is a temporary copy to remove.
        Dim tempFileName As String = ""
        ' Holds the path the user chose, so txtFileName shows that path even when NewFileName has
        ' been switched to the temporary copy.
        Dim newFilePath As String = ""

        cboDataTable.Clear()

        ' A missing file returns with the picker empty; the wait cursor has not been set yet, so
        ' nothing needs resetting.
        If Not System.IO.File.Exists(NewFileName) Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        ' Pumps the message queue so the wait cursor actually appears before the slow file work
        ' blocks the UI thread.
        System.Windows.Forms.Application.DoEvents()

        CloseConnections(True)

        txtFileName.Value = ""

        ' The extension is trimmed and lower-cased, so "Daten.MDB" and "daten.mdb" take the same
        ' branch; any other extension falls to Case Else.
        Select Case IO.Path.GetExtension(NewFileName).Trim.ToLower
            Case ".mdb", ".accdb"

                Dim OleDbCon As OleDbConnection

                newFilePath = NewFileName
                ' An Access file on a network drive is copied to a local temp file with the same
                ' extension; only when the copy exists does NewFileName switch to it.
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(NewFileName.Trim) Then
                    Dim objFileFunktions As New NORNERIO.Standard.BaseClasses.clsFileFunctions

                    Select Case IO.Path.GetExtension(NewFileName).Trim.ToLower
                        Case ".mdb"
                            tempFile = objFileFunktions.GetTempFileName(".mdb", workingDir, False)
                        Case ".accdb"
                            tempFile = objFileFunktions.GetTempFileName(".accdb", workingDir, False)
                    End Select

                    ' Makes sure a separator sits between folder and name, e.g. "C:\Temp" and
                    ' "a1.mdb" become "C:\Temp\a1.mdb".
                    If Not workingDir.EndsWith("\") Then workingDir &= "\"
                    tempFile = workingDir & tempFile

                    ' Overwrite is true, so a leftover file of the same name does not make the
                    ' copy throw.
                    File.Copy(NewFileName.Trim, tempFile, True)

                    If File.Exists(tempFile) Then
                        NewFileName = tempFile
                        tempFileName = tempFile
                    End If
                End If

                ' If the copy did not happen, NewFileName still points at the network drive; the
                ' user is told and the method returns with txtFileName left empty.
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(NewFileName.Trim) Then
                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    System.Windows.Forms.Application.DoEvents()

                    Call MessageBox.Show("Microsoft Access-Datenbanken können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.",
                                         Application.Version.AppTitle,
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' A Nothing connection means the file could not be opened; the temporary copy, if
                ' any, is removed before returning.
                OleDbCon = Application.NetObjects.Access.ConnectDataBase_File(NewFileName, "", False, False)
                If OleDbCon Is Nothing Then
                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    System.Windows.Forms.Application.DoEvents()

                    Call MessageBox.Show("Die angegebene Datenbank konnte nicht geöffnet werden.",
                                         Application.Version.AppTitle,
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Exclamation)
                    CloseConnections(True)
                    If OleDbCon IsNot Nothing Then OleDbCon.Dispose()
                    If File.Exists(tempFileName) Then File.Delete(tempFileName)
                    Exit Sub
                Else
                    Application.NetObjects.Access.OpenConnection(OleDbCon)
                End If

                ' Only the table names are needed here, so the connection is closed and the temp
                ' copy deleted right after reading them, before the picker is filled.
                Dim TableNames As Collection = Application.NetObjects.Access.GetAllTables(OleDbCon, Nothing, False)
                Application.NetObjects.Access.CloseConnection(OleDbCon, True)

                If File.Exists(tempFileName) Then
                    File.Delete(tempFileName)
                End If

                For Each TableName As String In TableNames
                    ' Each table name serves as both the stored value and the visible text of the
                    ' entry.
                    cboDataTable.AddItem(TableName, TableName, "", Nothing)
                Next

                ' Selects the first entry, so SetDataTable below has a current table to work with.
                cboDataTable.SetFirstValue()

                cboDataTable.Enabled = True
                cboDataTable.Visible = True

                ' The original path is shown, not the temporary copy; SetDataTable and
                ' RefreshFields run only after the picker, file name and label are set.
                txtFileName.Value = newFilePath
                cboDataTable.Label = "Tabelle"
                Call SetDataTable()
                Call RefreshFields()
            ' Excel and OpenDocument files are read in place, without the network-drive copy used
            ' for Access, GeoPackage and shapefiles.
            Case ".xlsx"

                Dim objXLSX As New NORNERIO.Standard.Controls.clsXLSX
                Dim TableNames As List(Of String) = objXLSX.GetExcelSheetNames(NewFileName)

                For Each TableName As String In TableNames
                    cboDataTable.AddItem(TableName, TableName, "", Nothing)
                Next

                cboDataTable.SetFirstValue()

                cboDataTable.Enabled = True
                cboDataTable.Visible = True

                txtFileName.Value = NewFileName
                cboDataTable.Label = "Tabellenblatt"
                Call SetDataTable()
                Call RefreshFields()
            Case ".ods"

                Dim objODS As New NORNERIO.Standard.Controls.clsODS

                Dim TableNames As List(Of String) = objODS.GetTableNames(NewFileName)

                For Each TableName As String In TableNames
                    cboDataTable.AddItem(TableName, TableName, "", Nothing)
                Next

                cboDataTable.SetFirstValue()

                cboDataTable.Enabled = True
                cboDataTable.Visible = True

                txtFileName.Value = NewFileName
                cboDataTable.Label = "Tabellenblatt"
                Call SetDataTable()
                Call RefreshFields()
            ' The picker stays disabled but visible while the GeoPackage layers are read, and is
            ' enabled once the list is complete.
            Case ".gpkg"
                Call cboDataTable.Clear()
                cboDataTable.Enabled = False
                cboDataTable.Visible = True

                newFilePath = NewFileName
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(NewFileName.Trim) Then

                    Dim objFileFunktions As New NORNERIO.Standard.BaseClasses.clsFileFunctions
                    tempFile = objFileFunktions.GetTempFileName(".gpkg", workingDir, False)
                    If Not workingDir.EndsWith("\") Then workingDir &= "\"
                    tempFile = workingDir & tempFile

                    File.Copy(NewFileName.Trim, tempFile, True)

                    If File.Exists(tempFile) Then
                        NewFileName = tempFile
                        tempFileName = tempFile
                    End If
                End If

                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(NewFileName.Trim) Then
                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    System.Windows.Forms.Application.DoEvents()

                    Call MessageBox.Show("Geo-Package Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.",
                                         Application.Version.AppTitle,
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' Opens the GeoPackage from NewFileName, which is the local copy when one was
                ' made; the copy is deleted once the layer names have been listed.
                Dim objGEOPACKAGE As New NORNERIO.Standard.GIS.clsGeoPackage(NewFileName)

                For Each Layer As String In objGEOPACKAGE.GetFeatureSets
                    cboDataTable.AddItem(Layer, Layer, "", Nothing)
                Next

                If File.Exists(tempFileName) Then
                    File.Delete(tempFileName)
                End If

                cboDataTable.SetFirstValue()

                cboDataTable.Enabled = True
                cboDataTable.Visible = True

                txtFileName.Value = newFilePath
                cboDataTable.Label = "Layer"
                Call SetDataTable()
                Call RefreshFields()

            ' The picker is hidden for shapefiles, and this branch fills the import data itself
            ' instead of going through SetDataTable.
            Case ".shp"
                Call cboDataTable.Clear()
                cboDataTable.Enabled = False
                cboDataTable.Visible = False

                newFilePath = NewFileName
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(NewFileName.Trim) Then

                    Dim objFileFunktions As New NORNERIO.Standard.BaseClasses.clsFileFunctions
                    tempFile = objFileFunktions.GetTempFileName(".shp", workingDir, False)
                    If Not workingDir.EndsWith("\") Then workingDir &= "\"
                    tempFile = workingDir & tempFile

                    ' CopyShapeFile reports success as a Boolean, and only then is NewFileName
                    ' switched to the copy.
                    If NORNERIO.Standard.Components.clsGlobalFunctions.CopyShapeFile(NewFileName.Trim, tempFile) Then
                        NewFileName = tempFile
                        tempFileName = tempFile
                    End If
                End If

                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(NewFileName.Trim) Then
                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    System.Windows.Forms.Application.DoEvents()

                    Call MessageBox.Show("ESRI Shape-Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.",
                                         Application.Version.AppTitle,
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                Dim objSHAPE As Shapefile
                ' OpenShapeFile returning Nothing is treated as an unreadable file, and the method
                ' returns after telling the user.
                objSHAPE = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(NewFileName)

                If objSHAPE Is Nothing Then
                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    System.Windows.Forms.Application.DoEvents()

                    Call MessageBox.Show("Die angegebene Shape-Datei konnte nicht geöffnet werden.",
                                         Application.Version.AppTitle,
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Exclamation)
                    CloseConnections(True)
                    Exit Sub
                End If

                ' Only point shapefiles are accepted; for any other geometry type the shapefile is
                ' closed and disposed and its temporary copy removed before returning.
                If Not objSHAPE.FeatureType = FeatureType.Point Then
                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    System.Windows.Forms.Application.DoEvents()

                    Call MessageBox.Show("Sie können für diesen Import nur Shape-Dateien vom Typ »Punkt« verwenden.",
                                         Application.Version.AppTitle,
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Exclamation)
                    CloseConnections(True)
                    objSHAPE.Close()
                    objSHAPE.Dispose()
                    If File.Exists(tempFileName) Then NORNERIO.Standard.Components.clsGlobalFunctions.DeleteShapeFile(tempFileName)
                    Exit Sub
                End If

                txtFileName.Value() = newFilePath

                ' An exception from FillAttributes is swallowed, so the attribute table below is
                ' taken in whatever state it reached.
                Try
                    objSHAPE.FillAttributes()
                Catch ex As Exception

                End Try

                ' Hands the attribute table and the features to the form fields that RefreshFields
                ' and the value mapping read from.
                _Import_DataTable = objSHAPE.DataTable
                _Import_Features = objSHAPE.Features

                If objSHAPE Is Nothing = False Then
                    objSHAPE.Close()
                End If

                If objSHAPE IsNot Nothing Then objSHAPE.Dispose()

                If File.Exists(tempFileName) Then
                    NORNERIO.Standard.Components.clsGlobalFunctions.DeleteShapeFile(tempFileName)
                End If

                ' Only RefreshFields runs here, since the import table was already set directly
                ' from the shapefile.
                Call RefreshFields()

            ' Unsupported extensions leave the picker cleared and hidden and txtFileName empty.
            Case Else
                Call cboDataTable.Clear()
                cboDataTable.Enabled = False
                cboDataTable.Visible = False
        End Select

        ' Resets the cursor for every branch that ran to the end; the early returns above reset it
        ' themselves before showing their message.
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Collects the distinct source values for each target field of type ComboDetails,
    ''' ComboStammdaten, ComboArt or CheckBox, then refreshes the default mappings and the mapping
    ''' table. Returns False when a ComboArt source has an empty value or when
    ''' RefreshDefault_ValueMapping fails, otherwise True.
    ''' </summary>
    Private Function RefreshDistinctValues_ValueMapping() As Boolean

        Dim dtDistinctValues As DataTable
        Dim AttributeValue As String
        Dim SortierListeGemappteWerte As SortedList(Of String, String)
        Dim blnRefreshDistinctValue As Boolean
        Dim DirtyFields As List(Of String) = New List(Of String)
        Dim HasFieldMapping As Boolean
        Dim MapingStrings As StringBuilder = New StringBuilder
        Dim dataView As DataView

        System.Windows.Forms.Application.DoEvents()

        ' A DataView over the import table, so ToTable(True, column) can return the distinct
        ' values of one column at a time.
        dataView = New DataView(_Import_DataTable)

        HasFieldMapping = False

        For Each keypair As KeyValuePair(Of String, clsImportTargetField) In ImportTargetFields.List
            Select Case keypair.Value.FieldType
                Case eImportTargetFieldType.ComboDetails,
                     eImportTargetFieldType.ComboStammdaten,
                     eImportTargetFieldType.ComboArt,
                     eImportTargetFieldType.CheckBox
                Case Else
                    '*** DistinctValues_Texte_Art braucht man nicht ... wird anders gemacht 
                    Continue For
            End Select

            DirtyFields.Clear()
            ' FieldMapping maps source column to target field; every source column whose target
            ' key matches, compared case-insensitively, is collected. For example, columns "ART"
            ' and "ART2" both mapped to target "Art" give DirtyFields = ART, ART2.
            For Each keyPairMapping As KeyValuePair(Of String, clsImportTargetField) In Me.FieldMapping
                If keyPairMapping.Value.Key.Trim.ToUpper = keypair.Key.Trim.ToUpper Then
                    DirtyFields.Add(keyPairMapping.Key.Trim.ToUpper)
                End If
            Next

            HasFieldMapping = (DirtyFields.Count > 0)

            ' With no source column mapped, any cached values for this target are dropped so stale
            ' values do not reappear.
            If Not HasFieldMapping Then
                If _DistinctValues.ContainsKey(keypair.Key) Then _DistinctValues.Remove(keypair.Key)
                Continue For
            End If

            If DirtyFields.Count = 0 Then Continue For

            ' Builds the comma-joined column list, e.g. "ART,ART2", to compare with the list
            ' stored when the cache was filled.
            MapingStrings.Clear()
            For Each strItem As String In DirtyFields
                If MapingStrings.Length > 0 Then
                    MapingStrings.Append(",")
                End If
                MapingStrings.Append(strItem)
            Next

            ' A different column list means the cached values came from other columns, so they are
            ' removed and read again.
            If _DistinctValuesFields.ContainsKey(keypair.Key) Then
                If _DistinctValuesFields.Item(keypair.Key).Trim.ToLower <> MapingStrings.ToString.Trim.ToLower Then
                    _DistinctValues.Remove(keypair.Key)
                End If
            End If

            ' The cache is still valid for the same columns, so the data is not scanned again.
            If _DistinctValues.ContainsKey(keypair.Key) Then Continue For

            ' Keyed by the upper-cased value, so "Amsel" and "AMSEL" collapse into one entry that
            ' keeps the spelling seen first; entries are ordered by the upper-case key.
            SortierListeGemappteWerte = New SortedList(Of String, String)

            '*** Nun den Key ermitteln
            For Each strFieldName As String In DirtyFields
                ' Gives one row per distinct value of this column; duplicates across several
                ' mapped columns are merged through the sorted list.
                dtDistinctValues = dataView.ToTable(True, strFieldName)

                For Each AttributeRow As DataRow In dtDistinctValues.Rows
                    AttributeValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(AttributeRow.Item(strFieldName),
                                                                                  "").ToString.Trim

                    ' Empty values are skipped, but for a ComboArt target a single empty value
                    ' stops the whole refresh with False. Entries already cached for earlier
                    ' fields stay in place.
                    If AttributeValue = "" Then
                        Select Case keypair.Value.FieldType
                            Case eImportTargetFieldType.ComboArt
                                Call Application.ShowMsgBox_Error("Der zu importierende Datenbestand enthält für das Feld [Art] leere Einträge." & vbNewLine & vbNewLine & "Ein Import dieser Datei ist daher nicht möglich.")
                                Return False
                        End Select
                        Continue For
                    End If
                    If SortierListeGemappteWerte.ContainsKey(AttributeValue.ToUpper) = False Then SortierListeGemappteWerte.Add(AttributeValue.ToUpper, AttributeValue)
                Next
            Next

            ' The key is known to be absent here, because a present key led to Continue For above.
            _DistinctValues.Add(keypair.Key, SortierListeGemappteWerte)

            ' Records which columns produced these values, for the cache check on the next call.
            If _DistinctValuesFields.ContainsKey(keypair.Key) = True Then _DistinctValuesFields.Remove(keypair.Key)
            _DistinctValuesFields.Add(keypair.Key, MapingStrings.ToString)

        Next

        ' RefreshTable_ValueMapping runs only when the default mappings were built successfully.
        blnRefreshDistinctValue = Me.RefreshDefault_ValueMapping
        If Not blnRefreshDistinctValue Then Return False

        Me.RefreshTable_ValueMapping()

        System.Windows.Forms.Application.DoEvents()

        Return True

    End Function

    ''' <summary>
    ''' Fills cboValueMapping with each target field that has distinct values, and proposes a target
    ''' ID for every value that has no mapping yet. A stored registry setting is tried first and
    ''' checked against the valid IDs. Otherwise the ID is derived from the value itself, and a
    ''' progress window is shown during the search. Existing ValueMapping entries are never
    ''' overwritten.
    ''' </summary>
    Private Function RefreshDefault_ValueMapping() As Boolean
        Dim objKeyPair As KeyValuePair(Of String, clsImportTargetField)
        Dim objImportTargetField As clsImportTargetField
        Dim objDetailField As clsDetailField
        Dim dt_Daten_Combo As DataTable = Nothing
        Dim ValueListe As List(Of String)
        Dim strMemberFeld As String = ""
        Dim filter As String
        Dim NeedRow As DataRow
        Dim strCurValue As String
        Dim strCurValue2 As String
        Dim blnContinue As Boolean
        Dim intLength As Integer
        Dim frmProgress As Standard.Components.Forms.frmProgress

        Dim intID_Art As Integer = 0
        Dim intidKategorie As Integer = 0

        '*** Für die Anzahl der durchzuführenden Convert-Durchläufe für die Progressbar ermitteln:
        intLength = 0
        ' First pass counts the values to be checked, to size the progress bar; e.g. 3 species
        ' values and 2 checkbox values give a maximum of 5.
        For Each objKeyPair In Me.ImportTargetFields.List
            Select Case objKeyPair.Value.FieldType
                Case eImportTargetFieldType.ComboStammdaten,
                     eImportTargetFieldType.ComboDetails,
                     eImportTargetFieldType.ComboArt,
                     eImportTargetFieldType.CheckBox

                Case Else
                    '*** DistinctValues_Texte_Art braucht man nicht ... da wird anders verfahren
                    ' "-> siehe 'SaveImportedData_Beobachtungen', 'SaveImportedData_Individuen'
                    Continue For
            End Select
            If Me._DistinctValues.ContainsKey(objKeyPair.Key) = False Then Continue For
            If Me._DistinctValues(objKeyPair.Key).Values.Count = 0 Then Continue For
            intLength += Me._DistinctValues(objKeyPair.Key).Count
        Next

        frmProgress = New Standard.Components.Forms.frmProgress(True, "Werte werden ermittelt...", 1, intLength, 1)
        frmProgress.Show(Me)
        frmProgress.Value = 1

        ' The picker is rebuilt from scratch on every call.
        cboValueMapping.Clear()

        For Each objKeyPair In Me.ImportTargetFields.List
            Select Case objKeyPair.Value.FieldType
                Case eImportTargetFieldType.ComboStammdaten,
                     eImportTargetFieldType.ComboDetails,
                     eImportTargetFieldType.ComboArt,
                     eImportTargetFieldType.CheckBox

                Case Else
                    '*** DistinctValues_Texte_Art braucht man nicht ... da wird anders verfahren
                    ' "-> siehe 'SaveImportedData_Beobachtungen', 'SaveImportedData_Individuen'
                    Continue For
            End Select

            '*** Bei NORNERIO-Code-Text darf wegen der Performance der cancel-Button erst nach einem Tabwechsel aktiv sein
            Select Case objKeyPair.Value.FieldType
                Case eImportTargetFieldType.ComboArt
                    frmProgress.AllowCancel = True
                Case Else
                    frmProgress.AllowCancel = False
            End Select


            If Me._DistinctValues.ContainsKey(objKeyPair.Key) = False Then Continue For
            If Me._DistinctValues(objKeyPair.Key).Values.Count = 0 Then Continue For

            objImportTargetField = Me.ImportTargetFields.ImportTargetField(objKeyPair.Key)

            Select Case objKeyPair.Value.FieldType
                Case eImportTargetFieldType.ComboStammdaten
                    ' The reference data for the combo is loaded. If no table comes back, the
                    ' field is skipped entirely and does not appear in the picker.
                    dt_Daten_Combo = Application.NetObjects.ComboBoxDatasets.StdDataTable(objImportTargetField.ComboDatasetTyp, False, 0, eAddInType.None, "", "")
                    If dt_Daten_Combo Is Nothing Then Continue For

                Case eImportTargetFieldType.ComboDetails
                    objDetailField = New clsDetailField(Application,
                                                        objImportTargetField.ID_UF)
                    dt_Daten_Combo = objDetailField.RefListDataset(True).Tables(0)
                    If dt_Daten_Combo Is Nothing Then Continue For

                ' ComboArt and CheckBox need no reference table; they are resolved through species
                ' lookups or fixed rules.
                Case eImportTargetFieldType.ComboArt

                Case eImportTargetFieldType.CheckBox

            End Select

            ' The picker entry uses the target key as its value and the field caption as its text.
            Me.cboValueMapping.AddItem(objKeyPair.Key,
                                       objImportTargetField.Caption,
                                       "",
                                       Nothing)

            ' Iterates the original spellings in upper-case key order; the step is taken even for
            ' values already mapped, so the bar reaches the count from the first pass.
            For Each Feature As String In Me._DistinctValues(objKeyPair.Key).Values
                Call frmProgress.PerformStep()
                ' An existing mapping, set by the user or on an earlier call, is kept as it is.
                If Me.ValueMapping.ContainsKey(objKeyPair.Key & "|" & Feature.Trim.ToUpper) Then Continue For
                Call frmProgress.AddLogText("Ermittle Mapping: " & objKeyPair.Value.Caption & ": " & Feature.Trim,
                                            Standard.Components.Forms.frmProgress.LogType.Info)

                '*** Bei NORNERIO-Code-Text darf wegen der Performance der cancel-Button erst nach einem Tabwechsel aktiv sein
                Select Case objKeyPair.Value.FieldType
                    Case eImportTargetFieldType.ComboArt
                        If frmProgress.IsCancelClicked Then
                            If MessageBox.Show("Möchten Sie den Vorgang wirklich abbrechen?",
                                               "Vorgang abbrechen?",
                                               MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                                ' Exit For leaves only the value loop of the current field; the
                                ' remaining fields are still processed.
                                Exit For
                            Else
                                frmProgress.IsCancelClicked = False
                            End If
                        End If
                End Select

                ' Reads the mapping saved earlier for this value, e.g. under the key "Art|AMSEL";
                ' an empty result means nothing was stored.
                strCurValue = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle,
                                                                                "Assistents.frmAssiImportFileBeobachtungen_ValueMapping",
                                                                                objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                                                "").Trim.ToUpper

                If Not strCurValue.Trim = "" Then
                    Select Case objKeyPair.Value.FieldType
                        ' A stored checkbox mapping is "1" only when it is exactly "1"; any other
                        ' stored text maps to "0".
                        Case eImportTargetFieldType.CheckBox
                            Select Case strCurValue.Trim
                                Case "1"
                                    Me.ValueMapping.Add(objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                        "1")
                                Case Else
                                    Me.ValueMapping.Add(objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                        "0")
                            End Select
                            Continue For
                        Case eImportTargetFieldType.ComboArt
                            ' A stored species ID is used only if GetValidID_Art returns a
                            ' positive ID for it; otherwise the value falls through to automatic
                            ' matching below.
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strCurValue.Trim) Then

                                intID_Art = Application.NetObjects.Functions.GetValidID_Art(Me.Application,
                                                                                            CInt(strCurValue.Trim))
                                If intID_Art > 0 Then
                                    Me.ValueMapping.Add(objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                        intID_Art.ToString)
                                    Continue For
                                End If
                            End If
                        Case eImportTargetFieldType.ComboStammdaten
                            ' A stored number is accepted only if ExistsValue finds it in the
                            ' reference table for this combo type.
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strCurValue.Trim) Then
                                If Application.NetObjects.ComboBoxDatasets.ExistsValue(dt_Daten_Combo,
                                                                                       objImportTargetField.ComboDatasetTyp,
                                                                                       strCurValue) Then
                                    Me.ValueMapping.Add(objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                        strCurValue.Trim)
                                    Continue For
                                End If
                            End If
                        Case eImportTargetFieldType.ComboDetails
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strCurValue.Trim) Then
                                ' blnContinue carries the match out of the inner row loop, because
                                ' a Continue For inside it would only continue the row loop.
                                blnContinue = False
                                For Each dr As DataRow In dt_Daten_Combo.Rows
                                    If dr.Item("ID").ToString.Trim.ToUpper = strCurValue.Trim.ToUpper Then
                                        Me.ValueMapping.Add(objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                            strCurValue.Trim)
                                        blnContinue = True
                                        Exit For
                                    End If
                                Next
                                If blnContinue Then Continue For
                            End If
                    End Select
                End If

                Select Case objKeyPair.Value.FieldType
                    Case eImportTargetFieldType.CheckBox
                        If Me.ValueMapping.ContainsKey(objKeyPair.Key & "|" & Feature.Trim.ToUpper) = False Then
                            ' Matching ignores case, so "JA", "True" and "x" map to "1", while
                            ' values such as "nein" or "2" map to "0".
                            Select Case Feature.Trim.ToLower
                                Case "1", "ja", "wahr", "true", "x"
                                    Me.ValueMapping.Add(objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                        "1")
                                Case Else
                                    Me.ValueMapping.Add(objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                        "0")
                            End Select
                        End If
                    Case eImportTargetFieldType.ComboStammdaten
                        strMemberFeld = CStr(Application.NetObjects.ComboBoxDatasets.ValueMember(objImportTargetField.ComboDatasetTyp))
                        ValueListe = Application.NetObjects.Functions.GetValue(dt_Daten_Combo,
                                                                               strMemberFeld,
                                                                               Feature,
                                                                               Nothing,
                                                                               Nothing)
                        ' A proposal is made only when GetValue returns exactly one entry; no
                        ' match or several matches leave the value unmapped.
                        If ValueListe.Count = 1 Then
                            Me.ValueMapping.Add(objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                ValueListe.Item(0))
                        End If
                    Case eImportTargetFieldType.ComboDetails
                        ValueListe = New List(Of String)

                        '*** Es wird nach "ID" gesucht
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Feature.Trim) Then
                            filter = "Wert='" & Feature.Trim.Replace("'", "''") & "' OR ID=" & Feature.Trim
                        Else
                            filter = "Wert='" & Feature.Trim.Replace("'", "''") & "'"
                        End If

                        For Each NeedRow In dt_Daten_Combo.Select(filter)
                            strCurValue2 = CStr(NeedRow.Item("ID"))
                            If strCurValue2.Trim = "" Then Continue For
                            If ValueListe.Contains(strCurValue2.Trim) Then Continue For
                            ValueListe.Add(strCurValue2.Trim)
                        Next

                        ' Several distinct IDs mean the text is ambiguous, so it stays unmapped.
                        If ValueListe.Count = 1 Then
                            Me.ValueMapping.Add(objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                ValueListe.Item(0))
                        End If

                    Case eImportTargetFieldType.ComboArt
                        ' A numeric value is taken as a species ID and accepted only when
                        ' GetValidID_Art returns a positive ID.
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Feature.Trim) Then

                            intID_Art = Application.NetObjects.Functions.GetValidID_Art(Me.Application,
                                                                                        CInt(Feature.Trim))

                            If intID_Art > 0 Then
                                Me.ValueMapping.Add(objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                    intID_Art.ToString)
                            End If
                        Else

                            '*** Hier die Art als Text auflösen...
                            intID_Art = Me.ArtLookup.FindID_Art(Feature.Trim,
                                                                 eKategorie.All,
                                                                 False)

                            If intID_Art > 0 Then

                                Me.ValueMapping.Add(objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                    intID_Art.ToString)
                            Else

                                ' If no species is found by name, the text is tried as a category
                                ' name. A positive category maps to that category's dummy species
                                ' ID; otherwise the value stays unmapped.
                                intidKategorie = GetIDKategorieFromText(Feature.Trim)

                                If intidKategorie > 0 Then
                                    Me.ValueMapping.Add(objKeyPair.Key & "|" & Feature.Trim.ToUpper,
                                                        CStr(Application.NetObjects.Functions.Get_ID_Art_DummyArt(CType(intidKategorie, eKategorie))))
                                End If

                            End If
                        End If
                End Select
            Next
        Next

        If frmProgress IsNot Nothing Then frmProgress.CloseProgress()
        If frmProgress IsNot Nothing Then frmProgress.Dispose()

        ' Selects the first field in the rebuilt picker; True is returned even when the search was
        ' cancelled.
        cboValueMapping.SetFirstValue()

        Return True

    End Function

#End Region

End Class
