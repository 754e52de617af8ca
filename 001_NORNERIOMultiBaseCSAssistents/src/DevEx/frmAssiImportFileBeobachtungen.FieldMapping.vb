' Loads one table of an observation import file into memory and works out which file columns feed
' which import fields. SetDataTable reads the table or sheet named by TableName from Access,
' GeoPackage, xlsx or ods files into _Import_DataTable, and for GeoPackage also into
' _Import_Features. RefreshDefault_FieldMapping works from _AllFields, looked up by trimmed
' upper-case column name, whose values go into the column selectors and into CaptionImportFile. It
' first guesses columns from common names, then lets choices saved in the registry under
' cRegistryName override those guesses. The result is held in the selectors and in FieldMapping.
Imports System.IO
Imports NORNERIO.Standard
Imports System.Data.OleDb
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Tables.UserTables

Namespace DevEx
Partial Public Class frmAssiImportFileBeobachtungen
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Runs in three passes: preset the location and coordinate selectors, auto-map each import
    ''' target field to a file column, then apply the per-column mappings saved under cRegistryName
    ''' &amp; "_FieldMapping". Each later pass can overwrite the one before.
    ''' </summary>
    Private Sub RefreshDefault_FieldMapping()

        ' These name defaults run before the saved settings in both modes, so a saved choice whose
        ' column still exists in this file wins over a column called TOLERANZ, ORT, BIOTOP and so on.
        If _AllFields.ContainsKey("TOLERANZ") Then
            ' The first matching candidate wins, so a file with both TOLERANZ and ID_TOLERANZ uses
            ' TOLERANZ.
            Me.txt_FieldName_Toleranz.Value = _AllFields("TOLERANZ")
        ElseIf _AllFields.ContainsKey("ID_TOLERANZ") Then
            Me.txt_FieldName_Toleranz.Value = _AllFields("ID_TOLERANZ")
        End If
        ' Checked from most to least specific: a file with FUNDORT and ORT but no ORTSBEZEICHNUNG
        ' gets FUNDORT.
        If _AllFields.ContainsKey("ORTSBEZEICHNUNG") Then
            Me.txt_FieldName_Ortsbezeichnung.Value = _AllFields("ORTSBEZEICHNUNG")
        ElseIf _AllFields.ContainsKey("FUNDORT") Then
            Me.txt_FieldName_Ortsbezeichnung.Value = _AllFields("FUNDORT")
        ElseIf _AllFields.ContainsKey("ORT") Then
            Me.txt_FieldName_Ortsbezeichnung.Value = _AllFields("ORT")
        End If
        If _AllFields.ContainsKey("ORTSBEZEICHNUNG_ZUSATZ") Then
            Me.txt_FieldName_OrtsbezeichnungZusatz.Value = _AllFields("ORTSBEZEICHNUNG_ZUSATZ")
        ElseIf _AllFields.ContainsKey("FUNDORT_ZUSATZ") Then
            Me.txt_FieldName_OrtsbezeichnungZusatz.Value = _AllFields("FUNDORT_ZUSATZ")
        End If

        If _AllFields.ContainsKey("GUID_ORT") Then
            Me.txt_FieldName_GUID_Ort.Value = _AllFields("GUID_ORT")
        End If

        If _AllFields.ContainsKey("BIOTOP") Then
            Me.txt_FieldName_Biotop.Value = _AllFields("BIOTOP")
        End If

        If _AllFields.ContainsKey("REGION") Then
            Me.txt_FieldName_Region.Value = _AllFields("REGION")
        End If

        ' Both spellings are tried, so a file that writes the umlaut still matches; HOEHE is taken
        ' if both exist.
        If _AllFields.ContainsKey("HOEHE") Then
            Me.txt_FieldName_Hoehe.Value = _AllFields("HOEHE")
        ElseIf _AllFields.ContainsKey("HÖHE") Then
            Me.txt_FieldName_Hoehe.Value = _AllFields("HÖHE")
        End If

        'Default-Settings setzen
        Select Case Me.ImportMode

            ' Only in this mode are the X, Y, EPSG, MTB, MTBQ and grid value selectors preset;
            ' Features mode leaves them as they are.
            Case eImportMode.DataTable

                ' Tried in the order X, LNG, XWGS84, RW; a file with LNG and RW but no X gets LNG.
                ' Y below follows the same order with LAT, YWGS84 and HW.
                If _AllFields.ContainsKey("X") Then
                    Me.txt_FieldName_X.Value = _AllFields("X")
                ElseIf _AllFields.ContainsKey("LNG") Then
                    Me.txt_FieldName_X.Value = _AllFields("LNG")
                ElseIf _AllFields.ContainsKey("XWGS84") Then
                    Me.txt_FieldName_X.Value = _AllFields("XWGS84")
                ElseIf _AllFields.ContainsKey("RW") Then
                    Me.txt_FieldName_X.Value = _AllFields("RW")
                End If

                If _AllFields.ContainsKey("Y") Then
                    Me.txt_FieldName_Y.Value = _AllFields("Y")
                ElseIf _AllFields.ContainsKey("LAT") Then
                    Me.txt_FieldName_Y.Value = _AllFields("LAT")
                ElseIf _AllFields.ContainsKey("YWGS84") Then
                    Me.txt_FieldName_Y.Value = _AllFields("YWGS84")
                ElseIf _AllFields.ContainsKey("HW") Then
                    Me.txt_FieldName_Y.Value = _AllFields("HW")
                End If

                If _AllFields.ContainsKey("EPSG") Then
                    Me.txt_FieldName_EPSG.Value = _AllFields("EPSG")
                End If

                If _AllFields.ContainsKey("MTB") Then
                    Me.txt_FieldName_MTB.Value = _AllFields("MTB")
                End If
                ' QUADRANT is only used when no MTBQ column exists.
                If _AllFields.ContainsKey("MTBQ") Then
                    Me.txt_FieldName_MTBQ.Value = _AllFields("MTBQ")
                ElseIf _AllFields.ContainsKey("QUADRANT") Then
                    Me.txt_FieldName_MTBQ.Value = _AllFields("QUADRANT")
                End If

                If _AllFields.ContainsKey("RASTER") Then
                    Me.txt_FieldName_Rasterwert.Value = _AllFields("RASTER")
                ElseIf _AllFields.ContainsKey("RASTERWERT") Then
                    Me.txt_FieldName_Rasterwert.Value = _AllFields("RASTERWERT")
                End If

                Dim cValue As String

                ' The saved setting holds a column name from an earlier import; trimming and
                ' upper-casing match it against _AllFields keys. If that column is not in the
                ' current file, the name default above stays.
                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_X", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_X.Value = _AllFields(cValue)
                End If
                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Y", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_Y.Value = _AllFields(cValue)
                End If
                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_EPSG", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_EPSG.Value = _AllFields(cValue)
                End If
                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_MTB", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_MTB.Value = _AllFields(cValue)
                End If
                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_MTBQ", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_MTBQ.Value = _AllFields(cValue)
                End If
                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Raster", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_Rasterwert.Value = _AllFields(cValue)
                End If

                ' Each saved setting writes a different selector, so the order of these reads does
                ' not matter.
                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Toleranz", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_Toleranz.Value = _AllFields(cValue)
                End If
                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Biotop", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_Biotop.Value = _AllFields(cValue)
                End If

                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Region", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_Region.Value = _AllFields(cValue)
                End If

                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Hoehe", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_Hoehe.Value = _AllFields(cValue)
                End If

                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_GUID_Ort", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_GUID_Ort.Value = _AllFields(cValue)
                End If

                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Ortsbezeichnung", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_Ortsbezeichnung.Value = _AllFields(cValue)
                End If

                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_OrtsbezeichnungZusatz", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_OrtsbezeichnungZusatz.Value = _AllFields(cValue)
                End If

            ' Uses setting names with a Features_ prefix, so feature imports remember their own
            ' choices apart from table imports. Coordinate and grid settings are not read here.
            Case eImportMode.Features

                Dim cValue As String


                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Features_Toleranz", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_Toleranz.Value = _AllFields(cValue)
                End If
                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Features_Biotop", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_Biotop.Value = _AllFields(cValue)
                End If

                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Features_Region", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_Region.Value = _AllFields(cValue)
                End If

                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Features_Hoehe", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_Hoehe.Value = _AllFields(cValue)
                End If

                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Features_GUID_Ort", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_GUID_Ort.Value = _AllFields(cValue)
                End If

                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Features_Ortsbezeichnung", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_Ortsbezeichnung.Value = _AllFields(cValue)
                End If

                cValue = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "FieldName_Features_OrtsbezeichnungZusatz", "").Trim.ToUpper
                If _AllFields.ContainsKey(cValue) Then
                    Me.txt_FieldName_OrtsbezeichnungZusatz.Value = _AllFields(cValue)
                End If

        End Select



        '************
        '* Mapping
        '************

        Me.FieldMapping.Clear()

        ' Each target field is looked up three ways in turn: by FieldName, then by Caption, then
        ' by each alias in CaptionImportFile. The first hit is mapped, keyed by the upper-case
        ' source column name.
        For Each tKVP As KeyValuePair(Of String, clsImportTargetField) In Me.ImportTargetFields.List

            ' An exact match on the target's own field name beats any caption or alias match.
            If _AllFields.ContainsKey(tKVP.Value.FieldName.Trim.ToUpper) Then
                '1. => 1:1

                If tKVP.Value.FieldType = clsEnums.eImportTargetFieldType.Zusatz_UserField Then
                    'Dabei handelt es sich um ein UserField, das auf dem Namen der Importtabelle basiert.
                    tKVP.Value.CaptionImportFile = _AllFields(tKVP.Value.FieldName.Trim.ToUpper)
                End If

                ' When two target fields match the same column, the one earlier in
                ' ImportTargetFields.List keeps it; the later one stays unmapped.
                If Me.FieldMapping.ContainsKey(tKVP.Value.FieldName.Trim.ToUpper) = False Then
                Me.FieldMapping.Add(tKVP.Value.FieldName.Trim.ToUpper, tKVP.Value)
                End If
                ' Skips the caption and alias checks once a field-name match is found.
                Continue For

            End If

            ' The target's display caption is the second candidate, for files whose headers use
            ' the caption text.
            If _AllFields.ContainsKey(tKVP.Value.Caption.Trim.ToUpper) Then
                '2. => 1:1

                If tKVP.Value.FieldType = clsEnums.eImportTargetFieldType.Zusatz_UserField Then
                    'Dabei handelt es sich um ein UserField, das auf dem Namen der Importtabelle basiert.
                    tKVP.Value.CaptionImportFile = _AllFields(tKVP.Value.Caption.Trim.ToUpper)
                End If

                If Me.FieldMapping.ContainsKey(tKVP.Value.Caption.Trim.ToUpper) = False Then
                Me.FieldMapping.Add(tKVP.Value.Caption.Trim.ToUpper, tKVP.Value)
                End If
                Continue For

            End If

            ' CaptionImportFile is read as a pipe-separated alias list. With "A|B" and a file that
            ' only has B, A is skipped and B is mapped.
            Dim cWerte() As String = tKVP.Value.CaptionImportFile.Trim.ToUpper.Split("|"c)

            For Each cWert As String In cWerte

                ' Empty entries, such as those from "A||B" or a trailing pipe, are ignored.
                If cWert.Trim = "" Then
                    Continue For
                End If

                ' For user fields, CaptionImportFile is replaced by the matched column's name, so
                ' on a later call only that one name is searched in this step.
                If _AllFields.ContainsKey(cWert.Trim.ToUpper) Then
                    '3. => 1:1

                    If tKVP.Value.FieldType = clsEnums.eImportTargetFieldType.Zusatz_UserField Then
                        'Dabei handelt es sich um ein UserField, das auf dem Namen der Importtabelle basiert.
                        tKVP.Value.CaptionImportFile = _AllFields(cWert.Trim.ToUpper)
                    End If

                    If Me.FieldMapping.ContainsKey(cWert.Trim.ToUpper) = False Then
                    Me.FieldMapping.Add(cWert.Trim.ToUpper, tKVP.Value)
                    End If
                    ' Leaves only the alias loop; the outer loop goes on to the next target field.
                    Exit For

                End If
            Next

        Next

        ' Runs after automatic mapping, so a column the user mapped by hand in an earlier session
        ' overrides the guess for that column.
        For Each tKVP As KeyValuePair(Of String, String) In _AllFields
            Dim cFieldmapping As String = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName & "_FieldMapping", tKVP.Key, "").Trim.ToUpper

            ' Without a saved entry, whatever the automatic pass found for this column stays.
            If cFieldmapping.Trim = "" Then
                Continue For
            End If

            ' The automatic mapping is dropped before the saved target is looked up. If the saved
            ' target no longer exists, the column ends up unmapped rather than falling back to the
            ' guess.
            If Me.FieldMapping.ContainsKey(tKVP.Key) Then
                Me.FieldMapping.Remove(tKVP.Key)
            End If

            ' The saved value is the key of the target field, looked up in ImportTargetFields.
            Dim cFMTargetField As clsImportTargetField = Me.ImportTargetFields.ImportTargetField(cFieldmapping)

            If cFMTargetField Is Nothing Then
                Continue For
            End If

            Select Case cFMTargetField.FieldType
                Case clsEnums.eImportTargetFieldType.Zusatz_UserField

                    ' The generic UserField entry becomes a new target object for each column, so
                    ' several columns can each be imported as their own user field. ID_UF 0 and
                    ' CaptionImportFile set to the column name mark it as created from the import
                    ' file.
                    If cFMTargetField.Key.Trim.ToUpper = "UserField".ToUpper Then

                        Dim tImportTargetField As New clsImportTargetField("UserField", clsEnums.eImportTargetFieldType.Zusatz_UserField)

                        tImportTargetField.Caption = cFMTargetField.Caption
                        tImportTargetField.ID_UF = 0
                        tImportTargetField.TextFieldLength = cFMTargetField.TextFieldLength
                        tImportTargetField.CaptionImportFile = tKVP.Value

                        Me.FieldMapping.Add(tKVP.Key, tImportTargetField)
                    Else

                        ' This changes the shared object held in ImportTargetFields, so the new
                        ' CaptionImportFile remains for later calls and for any other column
                        ' mapped to it.
                        cFMTargetField.CaptionImportFile = tKVP.Value

                        Me.FieldMapping.Add(tKVP.Key, cFMTargetField)
                    End If
                    Continue For

                Case Else
                    ' There is no check here for the same target being mapped already, so one
                    ' target can end up with more than one source column.
                    Me.FieldMapping.Add(tKVP.Key, cFMTargetField)
            End Select


        Next


    End Sub

    ''' <summary>
    ''' Picks a reader from the file extension and fills _Import_DataTable with the table or sheet
    ''' named by TableName. Any early exit leaves _Import_DataTable as it was, and an extension not
    ''' listed loads nothing.
    ''' </summary>
    Private Sub SetDataTable()

        Dim cTemp As String = ""
        Dim cTempFilename As String = ""
        Dim cTempFSFilename As String = ""
        Dim cTempAccessFilename As String = ""

        Me.CloseConnections(True)

        ' Compared in lower case, so .MDB and .mdb behave the same.
        Select Case System.IO.Path.GetExtension(Me.Filename).Trim.ToLower

            Case ".mdb", ".accdb"

                cTempAccessFilename = Me.Filename.Trim

                ' A database on a network drive is first copied to a local temporary file, and the
                ' copy is opened instead of the original.
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(cTempAccessFilename.Trim) Then
                    'Kopieren auf das o.g. Laufwerk

                    Dim tFF As New NORNERIO.Standard.BaseClasses.clsFileFunctions

                    ' The temporary name keeps the source extension, so the Access provider opens
                    ' the copy as the same format.
                    Select Case System.IO.Path.GetExtension(Me.Filename).Trim.ToLower
                        Case ".mdb"
                            cTempFilename = tFF.GetTempFileName(".mdb", cTemp, False)
                        Case ".accdb"
                            cTempFilename = tFF.GetTempFileName(".accdb", cTemp, False)
                    End Select

                    ' The returned name is joined to cTemp, so cTemp must end with a separator
                    ' first.
                    If cTemp.EndsWith("\") = False Then
                        cTemp = cTemp & "\"
                    End If

                    cTempFilename = cTemp & cTempFilename

                    ' Overwrites an existing file of the same temporary name.
                    System.IO.File.Copy(Me.Filename.Trim, cTempFilename, True)


                    ' cTempFSFilename is only set when a copy was made; that keeps the deletion
                    ' further down limited to the copy and never the user's file.
                    If System.IO.File.Exists(cTempFilename) Then
                        cTempAccessFilename = cTempFilename
                        cTempFSFilename = cTempFilename
                    End If
                End If

                ' Checked again: if the copy did not appear, or the temporary folder is itself on
                ' a network drive, the path is still a network path and loading stops.
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(cTempAccessFilename.Trim) Then

                    ' Resets the wait cursor and pumps messages so the warning does not appear
                    ' under an hourglass.
                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    System.Windows.Forms.Application.DoEvents()

                    clsTaskDialog.ZeigeMeldung(Nothing, "Access-Datenbank auf Netzlaufwerk", "Microsoft Access-Datenbanken können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    Exit Sub
                End If

                ' Returns Nothing when the database cannot be opened; the method then stops
                ' without loading.
                Dim cConnAccess As OleDbConnection = Me.Application.NetObjects.Access.ConnectDataBase_File(cTempAccessFilename.Trim, "", False, False)

                If cConnAccess Is Nothing Then
                    Exit Sub
                End If

                Me.Application.NetObjects.Access.OpenConnection(cConnAccess)

                ' The brackets let table names with spaces or special characters be queried.
                Dim cDataSet As DataSet = Me.Application.NetObjects.Access.GetDataSet(cConnAccess, "SELECT * FROM [" & Me.TableName & "]", 0, False, Nothing, False, 0)

                If cDataSet Is Nothing Then
                    Exit Sub
                End If
                If cDataSet.Tables.Count = 0 Then
                    Exit Sub
                End If

                ' Only the first table of the result is used; the query is a single SELECT, so it
                ' holds all rows of TableName.
                _Import_DataTable = cDataSet.Tables(0)
                cDataSet?.Dispose()

                Me.Application.NetObjects.Access.CloseConnection(cConnAccess, True)

                ' Deletion follows closing the connection, so the copy is no longer in use when it
                ' is removed.
                If System.IO.File.Exists(cTempFSFilename) Then
                    System.IO.File.Delete(cTempFSFilename)
                End If

            ' Same local-copy rule as for Access, with its own warning text.
            Case ".gpkg"

                cTempAccessFilename = Me.Filename.Trim

                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(cTempAccessFilename.Trim) Then
                    'Kopieren auf das o.g. Laufwerk

                    Dim tFF As New NORNERIO.Standard.BaseClasses.clsFileFunctions

                    cTempFilename = tFF.GetTempFileName(".gpkg", cTemp, False)

                    If cTemp.EndsWith("\") = False Then
                        cTemp = cTemp & "\"
                    End If

                    cTempFilename = cTemp & cTempFilename

                    System.IO.File.Copy(cTempAccessFilename.Trim, cTempFilename, True)

                    If System.IO.File.Exists(cTempFilename) Then
                        cTempAccessFilename = cTempFilename
                        cTempFSFilename = cTempFilename
                    End If
                End If

                If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(cTempAccessFilename.Trim) Then

                    Me.Cursor = Cursors.Default
                    Me.UseWaitCursor = False
                    System.Windows.Forms.Application.DoEvents()

                    clsTaskDialog.ZeigeMeldung(Nothing, "Geo-Package auf Netzlaufwerk", "Geo-Package Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                    Exit Sub
                End If

                ' GetFeatureSet returns the attribute table and the geometries together. This is
                ' the only branch that assigns _Import_Features.
                Dim cGeoPackage As New clsGeoPackage(cTempAccessFilename)
                Dim cVektorsatz As Vektorsatz

                cVektorsatz = cGeoPackage.GetFeatureSet(Me.TableName, True, "")

                _Import_DataTable = cVektorsatz.Sachdaten
                _Import_Features = cVektorsatz.Objekte

                ' The package is disposed before the temporary copy is deleted.
                cGeoPackage?.Dispose()


                If System.IO.File.Exists(cTempFSFilename) Then
                    System.IO.File.Delete(cTempFSFilename)
                End If

            ' Read straight from the original path; unlike Access and GeoPackage, no network-drive
            ' check or local copy is made.
            Case ".xlsx"

                Dim cDataSet As DataSet = Me.Application.NetObjects.Access.ExcelFileToDataset(Me.Filename, Me.TableName, False)

                If cDataSet Is Nothing Then
                    Exit Sub
                End If
                If cDataSet.Tables.Count = 0 Then
                    Exit Sub
                End If

                _Import_DataTable = cDataSet.Tables(0)
                cDataSet?.Dispose()

            Case ".ods"

                Dim cDataSet As DataSet = Me.Application.NetObjects.Access.ExcelFileToDataset(Me.Filename, Me.TableName, False)

                If cDataSet Is Nothing Then
                    Exit Sub
                End If
                If cDataSet.Tables.Count = 0 Then
                    Exit Sub
                End If

                ' Copy gives a table that belongs to no DataSet, separate from the DataSet
                ' disposed next; the xlsx branch keeps the table itself.
                _Import_DataTable = cDataSet.Tables(0).Copy
                cDataSet?.Dispose()

        End Select


    End Sub

End Class
End Namespace
