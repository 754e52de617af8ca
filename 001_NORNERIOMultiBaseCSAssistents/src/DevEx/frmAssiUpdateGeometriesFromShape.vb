' A wizard dialog that lets the user pick an ESRI shapefile or a GeoPackage layer, checks it, and
' reads its attribute table. The table's columns are then offered as choices for linking features
' to a location and as numeric X/Y coordinate fields, and the user picks which updates to run.
' Control moves through the WizardControl events. BeforeNext on the file page runs CheckShapeFile,
' which fills _DataTable and presets the EPSG. Leaving the reference-system page builds the field
' lists from _DataTable, and Finish saves the choices to the registry and closes with OK. The
' caller sets UseGeopackage and AllowedShapeFileTyp before showing the dialog and reads the result
' afterwards through the read-only properties.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmAssiUpdateGeometriesFromShape
    ''' <summary>
    ''' Together with cApplicationName this is the registry location that the constructor reads
    ''' defaults from and WizardControl_Finish writes them back to.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiUpdateGeometriesFromShape"
    Private Const cApplicationName As String = "MultiBaseCS"

    ''' <summary>
    ''' Supplies registry access for the stored defaults and the application title used in most
    ''' message boxes.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Attribute table of the last file that passed CheckShapeFile. The reference-system step reads
    ''' its columns, so the file page must have been validated first; the wizard's page order
    ''' ensures that.
    ''' </summary>
    Private _DataTable As DataTable
    ''' <summary>
    ''' False means shapefile mode, and that is the default until a caller sets UseGeopackage.
    ''' </summary>
    Private _UseGeopackage As Boolean = False

    Public Property UseGeopackage As Boolean
        Get
            Return _UseGeopackage
        End Get
        Set(value As Boolean)
            _UseGeopackage = value
            ' Changing the mode at once swaps the window and page texts and shows or hides the
            ' layer selector.
            RefreshDesign()
        End Set
    End Property

    ' Auswahl des Referenzsystems
    Public ReadOnly Property EPSG As GIS.clsCoordinateSystems.eKnownEPSGSystems
        Get
            Return cboEPSG.EPSG
        End Get
    End Property

    ' Auswahl der Datenquelle
    Public ReadOnly Property ShapeFile As String
        Get
            ' Returned trimmed, while CheckShapeFile works with the untrimmed control value.
            Return txtShapeFile.Value.Trim
        End Get
    End Property

    ' Auswahl der Datenquelle
    Public ReadOnly Property FeatureSetName As String
        Get
            ' In shapefile mode this is always empty, even if the layer combo still holds a value
            ' from an earlier GeoPackage.
            If UseGeopackage Then Return cboDataTable.Value.Trim
            Return ""
        End Get
    End Property

    ' Zuordnung zu einem Ort
    Public ReadOnly Property ShapeField_GUID_Ort As String
        Get
            ' The placeholder entry added in BeforeNext is mapped to an empty string here and in
            ' the other field properties below, so callers only need to test for "".
            If cboShapeField_GUID_Ort.Value.Trim <> "- keine Auswahl -" Then Return cboShapeField_GUID_Ort.Value.Trim
            Return ""
        End Get
    End Property
    Public ReadOnly Property ShapeField_Ortsbezeichnung As String
        Get
            If cboShapeField_Bezeichnung.Value.Trim <> "- keine Auswahl -" Then Return cboShapeField_Bezeichnung.Value.Trim
            Return ""
        End Get
    End Property
    Public ReadOnly Property ShapeField_Synonyme As String
        Get
            If cboShapeField_Synonyme.Value.Trim <> "- keine Auswahl -" Then Return cboShapeField_Synonyme.Value.Trim
            Return ""
        End Get
    End Property
    Public ReadOnly Property ShapeField_Nummer As String
        Get
            If cboShapeField_Nummer.Value.Trim <> "- keine Auswahl -" Then Return cboShapeField_Nummer.Value.Trim
            Return ""
        End Get
    End Property
    Public ReadOnly Property ShapeField_IDOrtFFHBFN As String
        Get
            If cboShapeField_IDOrtFFHBFN.Value.Trim <> "- keine Auswahl -" Then Return cboShapeField_IDOrtFFHBFN.Value.Trim
            Return ""
        End Get
    End Property

    ' Coordinatendatenfelder
    Public ReadOnly Property ShapeField_X As String
        Get
            ' Only numeric columns are offered for X and Y, so a non-empty result names a column
            ' whose type passed IsColumnNumeric.
            If cboShapeField_x.Value.Trim <> "- keine Auswahl -" Then Return cboShapeField_x.Value.Trim
            Return ""
        End Get
    End Property
    Public ReadOnly Property ShapeField_Y As String
        Get
            If cboShapeField_y.Value.Trim <> "- keine Auswahl -" Then Return cboShapeField_y.Value.Trim
            Return ""
        End Get
    End Property

    ' Datenübernahme auswählen
    Public ReadOnly Property IsUpdatePointFromDataFields As Boolean
        Get
            ' When checked, the X/Y combos are enabled and marked required, and BeforeFinish
            ' insists both are chosen.
            Return chkUpdatePointFromDataFields.Checked
        End Get
    End Property

    Public ReadOnly Property IsUpdateGeometrie As Boolean
        Get
            Return chkUpdateGeometrie.Checked
        End Get
    End Property

    Public ReadOnly Property IsUpdatePointFromGeometrie As Boolean
        Get
            Return chkUpdatePointFromGeometrie.Checked
        End Get
    End Property

    Public ReadOnly Property IsSearchInSubFolders As Boolean
        Get
            Return chkSearchSubFolder.Checked
        End Get
    End Property

    ' Datentyp, der zulässig ist
    Public Property AllowedShapeFileTyp As GIS.Geometrieart? = Nothing

    ''' <summary>
    ''' Restores the last used settings. EPSG falls back to 4326 and every checkbox falls back to
    ''' False when nothing has been stored yet.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        ' Vorbelegungen setzen
        txtShapeFile.Value = ""
        txtShapeFile.IsReadOnly = True

        ' The file and the layer selector are marked as required from the start; the layer item is
        ' only visible in GeoPackage mode.
        Pflichtfelder.Kennzeichnen(itemShapeFile, True)
        Pflichtfelder.Kennzeichnen(itemDataTable, True)

        ' Vorgaben aus Registry
        cboEPSG.EPSG = CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "EPSG", CStr(4326))), GIS.clsCoordinateSystems.eKnownEPSGSystems)
        chkUpdatePointFromDataFields.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "UpdatePointFromDataFields", CStr(False)))
        chkUpdateGeometrie.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "UpdateGeometrie", CStr(False)))
        chkUpdatePointFromGeometrie.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "UpdatePointFromGeometrie", CStr(False)))
        chkSearchSubFolder.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "SearchSubFolder", CStr(False)))

        ' Called explicitly so the X/Y fields match the restored checkbox state even when
        ' restoring it raised no change event.
        AttributfelderFreigeben()
    End Sub

    ''' <summary>
    ''' Enables the X/Y coordinate combos and toggles their required marker according to the
    ''' data-field update option. It runs once in the constructor and then on every change of that
    ''' checkbox.
    ''' </summary>
    Private Sub AttributfelderFreigeben()
        Dim Anzeigen As Boolean = chkUpdatePointFromDataFields.Checked
        cboShapeField_x.Enabled = Anzeigen
        cboShapeField_y.Enabled = Anzeigen

        Pflichtfelder.Kennzeichnen(itemShapeField_x, Anzeigen)
        Pflichtfelder.Kennzeichnen(itemShapeField_y, Anzeigen)
    End Sub

    Private Sub chkUpdatePointFromDataFields_CheckedChanged(sender As Object, e As EventArgs) Handles chkUpdatePointFromDataFields.CheckedChanged
        AttributfelderFreigeben()
    End Sub

    ''' <summary>
    ''' Only the texts and the layer selector change here; the file filter for the two modes is
    ''' chosen separately in txtShapeFile_FileDialog.
    ''' </summary>
    Private Sub RefreshDesign()
        If UseGeopackage Then
            Me.Text = "Geometriedaten aus Geo-Package aktualisieren"
            Page_ShapeFile.Text = "Geo-Package auswählen"
            Page_ShapeFile.DescriptionText = "Wählen Sie ein Geo-Package als Datenquelle aus."
            grpShapeFile.Text = "Importdatei"
            itemDataTable.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            Me.Text = "Geometriedaten aus Shape-Datei aktualisieren"
            Page_ShapeFile.Text = "Shape-Datei auswählen"
            Page_ShapeFile.DescriptionText = "Wählen Sie eine Shape-Datei als Datenquelle aus."
            grpShapeFile.Text = "Importdatei"
            itemDataTable.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
    End Sub

    ''' <summary>
    ''' Validates the chosen file and loads its attribute table, geometry type and EPSG code. Each
    ''' failure shows a message and returns False, which makes BeforeNext stay on the page. A file
    ''' on a network drive is first copied to a local temporary file, and that copy is deleted again
    ''' once the data has been read.
    ''' </summary>
    Private Function CheckShapeFile() As Boolean
        Dim vGeometrieart As GIS.Geometrieart
        Dim ShapeFile As String
        Dim Result As Boolean
        Dim vOrigFile As String = ""
        Dim vTempFilePath As String = ""
        Dim vTempFile As String = ""
        Dim vEPSG As Integer = 0

        Try
            ' Sicherstellen, dass Zugriff auf den Quelldatensatz für die Abfrage der Geometriedaten verwendet wird
            If _DataTable IsNot Nothing Then
                _DataTable.Dispose()
                _DataTable = Nothing
            End If

            ShapeFile = txtShapeFile.Value

            ' Dateiname leer?
            If ShapeFile.Trim = "" Then
                If UseGeopackage Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Geo-Package ausgewählt", "Bitte wählen Sie ein Geo-Package aus.",
                                                          Text, vbOKOnly Or vbExclamation, vbDefaultButton1)
                Else
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Shape-Datei ausgewählt", "Bitte wählen Sie eine Shape-Datei aus.",
                                                          Text, vbOKOnly Or vbExclamation, vbDefaultButton1)
                End If
                Result = False
                Exit Function
            End If
            ' Datei existiert nicht?
            If IO.File.Exists(ShapeFile) = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Datei nicht gefunden", "Die angegebene Datei ist nicht vorhanden.",
                                                          _App.Version.AppTitle, vbOKOnly Or vbExclamation, vbDefaultButton1)
                Result = False
                Exit Function
            End If

            ' The extension is lower-cased, so ".SHP" or ".GPKG" also match. Any other extension
            ' matches neither case, which leaves vEPSG at 0, so the EPSG combo falls back to 4326
            ' below.
            Select Case IO.Path.GetExtension(ShapeFile).Trim.ToLower
                Case ".gpkg"
                    ' vTempFilePath is filled by GetTempFileName and joined with the returned
                    ' name, adding a backslash if it lacks one, to form the full path of the local
                    ' copy.
                    If clsGlobalFunctions.IsOnNetworkDrive(ShapeFile) Then
                        With New clsFileFunctions
                            vTempFile = .GetTempFileName(".gpkg", vTempFilePath, False)
                        End With
                        If vTempFilePath.EndsWith("\") = False Then vTempFilePath &= "\"
                        vTempFile = vTempFilePath & vTempFile
                        System.IO.File.Copy(ShapeFile, vTempFile, True)
                        If System.IO.File.Exists(vTempFile) Then
                            ShapeFile = vTempFile
                            ' vOrigFile holds the temporary copy, not the user's file, so only the
                            ' copy is ever deleted; it stays empty when no copy was made.
                            vOrigFile = vTempFile
                        End If
                    End If
                    ' Geopackages dürfen nicht im Netzwerk liegen
                    If clsGlobalFunctions.IsOnNetworkDrive(ShapeFile.Trim) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Geo-Package auf Netzlaufwerk",
                                                            "Geo-Package Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.",
                                                            _App.Version.AppTitle, vbOKOnly Or vbExclamation, vbDefaultButton1)
                        Result = False
                        Exit Function
                    End If

                    With New GIS.clsGeoPackage(ShapeFile)
                        Dim vTempVectorSet As GIS.Vektorsatz

                        ' DatenBanken öffnen
                        vTempVectorSet = .GetFeatureSet(cboDataTable.Value, True, "")
                        vEPSG = .GetEPSG(cboDataTable.Value)

                        ' Sicherstellen, dass Datensätze vorhanden sind
                        If vTempVectorSet.AnzahlZeilen = 0 Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Geo-Package ist leer", "Das angegebene Geo-Package enthält keine Elemente.",
                                                          _App.Version.AppTitle, vbOKOnly Or vbExclamation, vbDefaultButton1)
                            .Dispose()
                            If IO.File.Exists(vOrigFile) Then System.IO.File.Delete(vOrigFile)
                            Result = False
                            Exit Function
                        Else
                            ' Kept for the reference-system step, which turns each column into a
                            ' selectable field.
                            _DataTable = vTempVectorSet.Sachdaten
                        End If

                        ' Geometrieart holen
                        vGeometrieart = vTempVectorSet.Geometrieart

                        ' The package is disposed before its temporary copy is deleted below.
                        .Dispose()
                    End With

                    ' Temporäre Datei löschen
                    If IO.File.Exists(vOrigFile) Then System.IO.File.Delete(vOrigFile)

                Case ".shp"
                    Dim vShapeFile As GIS.Vektorsatz

                    ' Same local-copy handling as for GeoPackages, but shapefiles are copied and
                    ' removed through CopyShapeFile and DeleteShapeFile instead of File.Copy and
                    ' File.Delete.
                    If clsGlobalFunctions.IsOnNetworkDrive(ShapeFile) Then
                        With New clsFileFunctions
                            vTempFile = .GetTempFileName(".shp", vTempFilePath, False)
                        End With
                        If vTempFilePath.EndsWith("\") = False Then vTempFilePath &= "\"
                        vTempFile = vTempFilePath & vTempFile
                        clsGlobalFunctions.CopyShapeFile(ShapeFile, vTempFile)
                        If System.IO.File.Exists(vTempFile) Then
                            ShapeFile = vTempFile
                            vOrigFile = vTempFile
                        End If
                    End If
                    ' Shape Dateien dürfen nicht im Netzwerk liegen
                    If clsGlobalFunctions.IsOnNetworkDrive(ShapeFile.Trim) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei auf Netzlaufwerk",
                                                            "ESRI Shape-Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.",
                                                            _App.Version.AppTitle, vbOKOnly Or vbExclamation, vbDefaultButton1)
                        Result = False
                        Exit Function
                    End If

                    ' A return of Nothing is treated as "cannot be opened" and ends the check.
                    vShapeFile = GIS.clsFunctions.OpenShapeFile(ShapeFile)
                    If vShapeFile Is Nothing Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei nicht geöffnet", "Die angegebene Shape-Datei kann nicht geöffnet werden.",
                                                  _App.Version.AppTitle, vbOKOnly Or vbExclamation, vbDefaultButton1)
                        Result = False
                        Exit Function
                    End If

                    ' Sicherstellen, dass Datensätze vorhanden sind
                    If vShapeFile.AnzahlZeilen = 0 Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei ist leer", "Die angegebene Shape-Datei enthält keine Elemente.",
                                                      _App.Version.AppTitle, vbOKOnly Or vbExclamation, vbDefaultButton1)
                        vShapeFile.Schliessen()
                        vShapeFile.Dispose()
                        vShapeFile = Nothing
                        ' Removes the temporary copy, if any, before leaving on an empty file.
                        clsGlobalFunctions.DeleteShapeFile(vOrigFile)
                        Result = False
                        Exit Function
                    Else
                        _DataTable = vShapeFile.Sachdaten
                    End If

                    ' Geometrieart holen
                    vGeometrieart = vShapeFile.Geometrieart

                    ' The table and geometry type have been taken by now, so the shapefile is
                    ' closed and the temporary copy is removed.
                    vShapeFile?.Schliessen()
                    vShapeFile?.Dispose()
                    vShapeFile = Nothing

                    ' Temporäre Shape-Datei löschen
                    clsGlobalFunctions.DeleteShapeFile(vOrigFile)

                    Dim vPrj As New GIS.clsCoordinateSystem
                    ' The projection is read from the path in the text box, not from the temporary
                    ' copy, which has already been deleted at this point.
                    vPrj.FromESRIPRJFile(txtShapeFile.Value)
                    vEPSG = vPrj.EPSG
            End Select

            'Geometrieart überprüfbar?
            If Me.AllowedShapeFileTyp IsNot Nothing Then
                'Geometrieart der Datei mit der zulässigen vergleichen
                If vGeometrieart <> Me.AllowedShapeFileTyp Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Geometrietyp nicht zulässig", "Der Geometrietyp der angegebenen Datei ist nicht zulässig.",
                                                          _App.Version.AppTitle, vbOKOnly Or vbExclamation, vbDefaultButton1)
                    Result = False
                    Exit Function
                End If
            End If


            ' Example: a layer whose GetEPSG returns 25832 preselects 25832 in the combo, while a
            ' shapefile whose projection yields 0 resets the combo to 4326 and overrides the value
            ' restored from the registry.
            If vEPSG > 0 Then
                ' EPSG der Datenquelle auswählen, falls gefunden
                cboEPSG.EPSG = CType(vEPSG, GIS.clsCoordinateSystems.eKnownEPSGSystems)
            Else
                cboEPSG.EPSG = CType(4326, GIS.clsCoordinateSystems.eKnownEPSGSystems)
            End If

            Result = True
        Catch ex As Exception
            ' Any exception removes the temporary copy through DeleteShapeFile, shows a generic
            ' message and returns False.
            clsGlobalFunctions.DeleteShapeFile(vOrigFile)

            clsTaskDialog.ZeigeMeldung(Nothing, "Prüfung fehlgeschlagen", "Bei der Prüfung der angegebenen Datei ist ein Fehler aufgetreten.",
                                             _App.Version.AppTitle, vbOKOnly Or vbExclamation, vbDefaultButton1)
            Result = False
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Fills in the dialog settings through the ByRef parameters: an open-file dialog filtered to
    ''' *.gpkg in GeoPackage mode and to *.shp otherwise.
    ''' </summary>
    Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Standard.Controls.DevEx.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtShapeFile.FileDialog
        Cancel = False
        DialogType = Standard.Controls.DevEx.Eingabe.eDialogType.OpenFileDialog
        If UseGeopackage Then
            Title = "Geo-Package auswählen ..."
            FileFilter = "Geopackage-Dateien (*.gpkg)|*.gpkg"
            FilterIndex = 1
        Else
            Title = "Shape-Datei auswählen ..."
            FileFilter = "ESRI Shape-Datei (*.shp)|*.shp"
            FilterIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' For a GeoPackage, refills the layer selector with the package's feature sets, using a local
    ''' copy when the file is on a network drive. Any other extension leaves the selector untouched.
    ''' </summary>
    Private Sub txtShapeFile_ValueChanged() Handles txtShapeFile.ValueChanged
        Dim ShapeFile As String = ""
        Dim ShpFileToRemove As String = ""

        Select Case IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower
            Case ".gpkg"
                ' Arbeitsflächen und Ebenen bereitstellen
                cboDataTable.Clear()
                cboDataTable.Enabled = False
                itemDataTable.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

                ShapeFile = txtShapeFile.Value

                If clsGlobalFunctions.IsOnNetworkDrive(ShapeFile) Then
                    Dim vTempFilePath As String = ""
                    Dim vTempFile As String = ""
                    With New clsFileFunctions
                        vTempFile = .GetTempFileName(".gpkg", vTempFilePath, False)
                    End With
                    If vTempFilePath.EndsWith("\") = False Then vTempFilePath &= "\"
                    vTempFile = vTempFilePath & vTempFile
                    System.IO.File.Copy(ShapeFile, vTempFile, True)
                    If System.IO.File.Exists(vTempFile) Then
                        ShapeFile = vTempFile
                        ShpFileToRemove = vTempFile
                    End If
                End If
                ' Geopackages dürfen nicht im Netzwerk liegen
                If clsGlobalFunctions.IsOnNetworkDrive(ShapeFile.Trim) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Geo-Package auf Netzlaufwerk",
                                                            "Geo-Package Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.",
                                                            _App.Version.AppTitle, vbOKOnly Or vbExclamation, vbDefaultButton1)
                    ' Leaves the layer list empty and disabled, so the later check works without a
                    ' valid layer.
                    Exit Sub
                End If

                With New GIS.clsGeoPackage(ShapeFile)
                    ' Datenbanken bereitstellen
                    For Each TempText As String In .GetFeatureSets
                        cboDataTable.AddItem(TempText, TempText, "", Nothing)
                    Next
                    .Dispose()
                End With

                ' Temporäre Datei löschen
                If IO.File.Exists(ShpFileToRemove) Then System.IO.File.Delete(ShpFileToRemove)

                ' Erster Datensatz wählen, falls vorhanden
                cboDataTable.SetFirstValue()
                cboDataTable.Enabled = True
                itemDataTable.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End Select
    End Sub

    ''' <summary>
    ''' Validates or prepares the page being left. Setting e.Cancel keeps the wizard on that page,
    ''' so a later page is only reached once the earlier steps have succeeded.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Select Case WizardControl.SelectedPage.Name
            Case Page_ShapeFile.Name
                ' Only a successful check fills _DataTable, which the next case depends on.
                If CheckShapeFile() = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            ' The field lists are rebuilt every time this page is left, so going back and choosing
            ' another file replaces the old columns, and earlier selections are reset to the
            ' placeholder.
            Case Page_Referenzsystem.Name
                ' Felder mit möglichen Ortstexten für Shape-Datei füllen
                cboShapeField_Bezeichnung.Clear()
                cboShapeField_Bezeichnung.IsSorted = True
                cboShapeField_Bezeichnung.IsCheckForDistinctValues = True
                cboShapeField_Synonyme.Clear()
                cboShapeField_Synonyme.IsSorted = True
                cboShapeField_Synonyme.IsCheckForDistinctValues = True
                cboShapeField_Nummer.Clear()
                cboShapeField_Nummer.IsSorted = True
                cboShapeField_Nummer.IsCheckForDistinctValues = True
                cboShapeField_IDOrtFFHBFN.Clear()
                cboShapeField_IDOrtFFHBFN.IsSorted = True
                cboShapeField_IDOrtFFHBFN.IsCheckForDistinctValues = True
                cboShapeField_GUID_Ort.Clear()
                cboShapeField_GUID_Ort.IsSorted = True
                cboShapeField_GUID_Ort.IsCheckForDistinctValues = True

                cboShapeField_x.Clear()
                cboShapeField_x.IsSorted = True
                cboShapeField_x.IsCheckForDistinctValues = True
                cboShapeField_y.Clear()
                cboShapeField_y.IsSorted = True
                cboShapeField_y.IsCheckForDistinctValues = True

                ' The wait cursor is reset after the Select block, which this case always reaches.
                Me.Cursor = Cursors.WaitCursor
                Me.UseWaitCursor = True

                ' The placeholder is added first; the field properties and KeineAuswahl treat it
                ' as "nothing chosen".
                cboShapeField_Bezeichnung.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                cboShapeField_Synonyme.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                cboShapeField_Nummer.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                cboShapeField_IDOrtFFHBFN.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                cboShapeField_GUID_Ort.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                cboShapeField_x.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                cboShapeField_y.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)

                ' Datenfelder überprüfen und numerische Felder für TextLabels auflisten
                For Each Spalte As DataColumn In _DataTable.Columns
                    'Feld für Beschriftung und Ortstext übernehmen
                    cboShapeField_Bezeichnung.AddItem(Spalte.ColumnName, Spalte.Caption, "", Nothing)
                    ' Columns are offered by ColumnName as the value, with the Caption shown to
                    ' the user.
                    cboShapeField_Synonyme.AddItem(Spalte.ColumnName, Spalte.Caption, "", Nothing)
                    cboShapeField_Nummer.AddItem(Spalte.ColumnName, Spalte.Caption, "", Nothing)
                    cboShapeField_IDOrtFFHBFN.AddItem(Spalte.ColumnName, Spalte.Caption, "", Nothing)
                    cboShapeField_GUID_Ort.AddItem(Spalte.ColumnName, Spalte.Caption, "", Nothing)

                    ' Sind die Felder vom Typ her für x- und y-Werte geeignet?
                    If clsGlobalFunctions.IsColumnNumeric(Spalte.DataType.FullName) Then
                        ' Only columns whose type IsColumnNumeric accepts are offered for X/Y. For
                        ' example, a text column for names appears in the five location lists but
                        ' not in the coordinate lists.
                        cboShapeField_x.AddItem(Spalte.ColumnName, Spalte.Caption, "", Nothing)
                        cboShapeField_y.AddItem(Spalte.ColumnName, Spalte.Caption, "", Nothing)
                    End If
                Next

                ' Every list starts on the placeholder, so no field is preselected from the new
                ' table.
                cboShapeField_Bezeichnung.Value = "- keine Auswahl -"
                cboShapeField_Synonyme.Value = "- keine Auswahl -"
                cboShapeField_Nummer.Value = "- keine Auswahl -"
                cboShapeField_IDOrtFFHBFN.Value = "- keine Auswahl -"
                cboShapeField_GUID_Ort.Value = "- keine Auswahl -"
                cboShapeField_x.Value = "- keine Auswahl -"
                cboShapeField_y.Value = "- keine Auswahl -"
            Case Page_Zuordnung.Name
                ' Requires at least one field for linking features to a location; the X/Y fields
                ' do not count here.
                If KeineAuswahl(cboShapeField_GUID_Ort) AndAlso KeineAuswahl(cboShapeField_Bezeichnung) AndAlso
                    KeineAuswahl(cboShapeField_Nummer) AndAlso KeineAuswahl(cboShapeField_Synonyme) AndAlso
                    KeineAuswahl(cboShapeField_IDOrtFFHBFN) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Datenfeld ausgewählt", "Bitte wählen Sie mindestens ein Datenfeld für die Zuordnung zu einem Ort aus.",
                                             Text, vbOKOnly Or vbExclamation, vbDefaultButton1)
                    e.Cancel = True
                    Exit Sub
                End If
        End Select

        ' Also reached for pages that have no case above, so the cursor is always restored when
        ' the wizard moves on.
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        ' Closing with Cancel tells the caller to ignore the property values.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Treats both an empty value and the placeholder as no choice. The placeholder is compared
    ''' untrimmed, while the empty test trims.
    ''' </summary>
    Private Function KeineAuswahl(ByVal Feld As Standard.Controls.DevEx.Eingabe) As Boolean
        Return Feld.Value.Trim = "" OrElse Feld.Value = "- keine Auswahl -"
    End Function

    ''' <summary>
    ''' Before finishing, at least one update option must be chosen. If the data-field option is on,
    ''' both an X and a Y field must be selected; otherwise the X/Y combos are not checked.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        If chkUpdateGeometrie.Checked = False AndAlso chkUpdatePointFromGeometrie.Checked = False AndAlso chkUpdatePointFromDataFields.Checked = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Daten zur Aktualisierung ausgewählt", "Bitte legen Sie fest, welche Daten aktualisiert werden sollen.",
                                     Text, vbOKOnly Or vbExclamation, vbDefaultButton1)
            e.Cancel = True
            Exit Sub
        End If

        ' Pflichtangaben prüfen
        If chkUpdatePointFromDataFields.Checked Then
            If KeineAuswahl(cboShapeField_x) OrElse KeineAuswahl(cboShapeField_y) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine X- und Y-Felder ausgewählt", "Bitte wählen Sie die Felder für den X- und den Y-Wert aus.",
                                         Text, vbOKOnly Or vbExclamation, vbDefaultButton1)
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the choices that the constructor reads back next time. The EPSG is saved as its
    ''' integer code and the checkboxes as Boolean strings, matching the CInt and CBool conversions
    ''' used when loading.
    ''' </summary>
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        ' Vorgaben für die nächste Verwendung merken
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "EPSG", CStr(CInt(cboEPSG.EPSG)))

        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "UpdatePointFromDataFields", CStr(chkUpdatePointFromDataFields.Checked))
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "UpdateGeometrie", CStr(chkUpdateGeometrie.Checked))
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "UpdatePointFromGeometrie", CStr(chkUpdatePointFromGeometrie.Checked))
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "SearchSubFolder", CStr(chkSearchSubFolder.Checked))

        ' Assistenten schließen nach Verarbeitung
        DialogResult = DialogResult.OK
        ' Closes with OK only after BeforeFinish has passed, so the caller can rely on the
        ' validated selections.
        Close()
    End Sub
End Class
End Namespace
