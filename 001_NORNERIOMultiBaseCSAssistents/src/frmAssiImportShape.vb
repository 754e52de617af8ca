' A Windows Forms wizard that lets the user pick an ESRI shapefile or a GeoPackage layer, checks
' it, and collects the import options that the caller reads back through the read-only properties
' once the dialog closes with OK. Setting Type runs RefreshDesign, which links the pages: place
' imports go file → reference system → field selection → properties, while the transposed import
' goes file → transposed-properties page. Leaving the first page runs CheckShapeFile. It loads the
' attribute table into _DataTable, copying files on network drives to a temp location first, and
' sets the EPSG selector and, for transposed imports, the year lists. Leaving the reference-system
' page fills the field combos from _DataTable's columns, and Finish saves the options under
' cRegistryName, where the constructor reads them on the next open.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DotSpatial.Data

Public Class frmAssiImportShape

    ''' <summary>
    ''' Selects the wizard flow. Shape_Orte and Geopackage_Orte share one page sequence and differ
    ''' only in the file filter and the visible layer combo. Shape_Transponierte_Orte uses the
    ''' transposed-properties page and needs Status_/Repro year columns in the file.
    ''' </summary>
    Public Enum eImportAssiType
        Shape_Orte = 1
        Shape_Transponierte_Orte = 2
        Geopackage_Orte = 3
    End Enum

    ''' <summary>
    ''' Every saved option is read in the constructor and written in the Finish handler under this
    ''' key and cApplicationName, so value names must match on both sides for settings to carry over
    ''' between openings.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiShapeImport"
    Private Const cApplicationName As String = "MultiBaseCS"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Attribute table of the file last checked by CheckShapeFile; it is Nothing after a failed
    ''' check and is read by BeforeNext for the row count and the column lists.
    ''' </summary>
    Private _DataTable As DataTable
    ''' <summary>
    ''' Backing field of Type; read directly by the file-dialog handler, CheckShapeFile and
    ''' FeatureSetName to pick mode-specific behaviour.
    ''' </summary>
    Private _ImportAssi As eImportAssiType = eImportAssiType.Shape_Orte

    ''' <summary>
    ''' Years found as Status_&lt;year&gt; or Repro&lt;year&gt; columns; a year that has both
    ''' columns is added twice, which does not change Min or Max.
    ''' </summary>
    Private _Jahre As New List(Of Integer)

    ''' <summary>
    ''' Fills the lookup lists, restores the last-used values from the registry, and falls back to
    ''' defaults when nothing is stored: species 304, the breeding-site module, attribute import
    ''' off, place type "0" and both group options off.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        _App = Application

        cboOrtstyp.SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen))
        txtShapeFile.Value = ""
        txtShapeFile.IsReadOnly = True

        cboDataTable.Visible = False

        txtArt.Clear()
        txtArt.AddItem(304, "Kranich", "")
        txtArt.AddItem(263, "Seeadler", "")

        txtModultyp.Clear()
        txtModultyp.AddItem(CInt(clsEnums.eAddInType.Grossvoegel_Brutplatz), "Großvögel - Brutplatz", "")
        txtModultyp.AddItem(CInt(clsEnums.eAddInType.Grossvoegel_Rastplatz), "Großvögel - Rastplatz", "")

        ' These restored year values are only a starting point; a successful transposed
        ' CheckShapeFile clears both lists and overwrites them with the range found in the file.
        txtJahrBis.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "JahrBis", "")
        txtJahrVon.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "JahrVon", "")
        txtArt.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ID_Art", CStr(304)))
        txtModultyp.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Modultyp", CStr(clsEnums.eAddInType.Grossvoegel_Brutplatz)))
        chkImportShapeData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ImportShapeData", CStr(False)))
        cboOrtstyp.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Ortstyp", "0")

        chkImportAsGroups.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ImportAsGroups", CStr(False)))
        chkImportAsBeobachtungsort.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ImportAsBeobachtungsort", CStr(False)))

        Page_ShapeFile.Title = "Shape-Datei importieren"
        Page_ShapeFile.Description = "Wählen Sie eine Shape-Datei als Datenquelle aus."

        Page_Referenzsystem.Title = "Shape-Datei importieren"
        Page_Referenzsystem.Description = "Wählen Sie das Referenzsystem der Importdatei aus."

        Page_Elementauswahl.Title = "Shape-Datei importieren"
        Page_Elementauswahl.Description = "Legen Sie fest, welche Datenfelder übernommen werden sollen."

        Page_Properties.Title = "Shape-Datei importieren"
        Page_Properties.Description = "Legen Sie weitere Importoptionen fest."

        Page_Properties_Transponierte_Orte.Title = "Shape-Datei importieren"
        Page_Properties_Transponierte_Orte.Description = "Legen Sie weitere Importoptionen fest."

        ' CheckBox raises CheckedChanged only when the value actually changes, so if the restored
        ' value equals the control's current state the handler below never runs; the enable state
        ' is therefore synced explicitly here.
        If chkImportAsGroups.Checked = True Then
            chkImportAsBeobachtungsort.Enabled = True
        Else
            chkImportAsBeobachtungsort.Enabled = False
        End If

        ' Assigning through the property rather than _ImportAssi runs RefreshDesign, so the page
        ' chain and captions match the default mode even if the caller never sets Type.
        Me.Type = eImportAssiType.Shape_Orte

    End Sub

    ''' <summary>
    ''' Rewires the wizard for the current Type. The first Select sets the page links and shows or
    ''' hides the pages of the other flow, and the second sets captions and whether the layer combo
    ''' is visible. It runs on every Type assignment, so setting Type after construction re-links
    ''' the pages.
    ''' </summary>
    Private Sub RefreshDesign()

        Select Case Me.Type
            Case eImportAssiType.Shape_Orte, eImportAssiType.Geopackage_Orte
                Page_Referenzsystem.NextPage = Page_Elementauswahl
                Page_Elementauswahl.PreviousPage = Page_Referenzsystem
                Page_Elementauswahl.NextPage = Page_Properties
                Page_Properties.PreviousPage = Page_Elementauswahl
                Page_Properties_Transponierte_Orte.Enabled = False
                Page_Properties_Transponierte_Orte.Visible = False
                Page_Elementauswahl.Enabled = True
                Page_Elementauswahl.Visible = True
                Page_Properties.Enabled = True
                Page_Properties.Visible = True
            Case eImportAssiType.Shape_Transponierte_Orte
                ' In the transposed flow the first page leads straight to the
                ' transposed-properties page, skipping the reference-system page's successors,
                ' which are disabled and hidden.
                Page_ShapeFile.NextPage = Page_Properties_Transponierte_Orte
                Page_Properties_Transponierte_Orte.PreviousPage = Page_ShapeFile
                Page_Properties_Transponierte_Orte.Enabled = True
                Page_Properties_Transponierte_Orte.Visible = True
                Page_Elementauswahl.Enabled = False
                Page_Elementauswahl.Visible = False
                Page_Properties.Enabled = False
                Page_Properties.Visible = False
        End Select

        Select Case Me.Type
            ' Only the GeoPackage mode shows the layer combo; every other mode hides it and uses
            ' shapefile captions.
            Case eImportAssiType.Geopackage_Orte
                Page_ShapeFile.Title = "Geo-Package auswählen"
                Page_ShapeFile.Description = "Wählen Sie ein Geo-Package als Datenquelle aus."
                GroupBox1.ValuesPrimary.Heading = "Geo-Package auswählen"
                cboDataTable.Visible = True
            Case Else
                Page_ShapeFile.Title = "Shape-Datei auswählen"
                Page_ShapeFile.Description = "Wählen Sie eine Shape-Datei als Datenquelle aus."
                GroupBox1.ValuesPrimary.Heading = "Shape-Datei auswählen"
                cboDataTable.Visible = False
        End Select

        MyBase.Text = _App.Version.AppTitle
        chkImportShapeData.Text = "Attributdaten importieren"
        cboDataTable.Label = "Layer"

    End Sub

    ''' <summary>
    ''' The control asks for dialog settings through these ByRef arguments. GeoPackage mode offers
    ''' only *.gpkg and every other mode offers only *.shp, with the first filter preselected and
    ''' the dialog never cancelled here.
    ''' </summary>
    Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtShapeFile.FileDialog

        Cancel = False
        DialogType = NORNERIO.Standard.Controls.Eingabe.eDialogType.OpenFileDialog
        If _ImportAssi = eImportAssiType.Geopackage_Orte Then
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
    ''' Reacts only to a .gpkg value, listing the package's feature sets in cboDataTable so
    ''' CheckShapeFile can later read the chosen layer; any other extension leaves the combo
    ''' untouched. The combo is disabled while it is filled and re-enabled at the end.
    ''' </summary>
    Private Sub txtShapeFile_ValueChanged() Handles txtShapeFile.ValueChanged

        Dim FileName As String = ""
        Dim FileTemp As String = ""

        Dim FileNameToDelete As String = ""
        Dim FileFunctions As clsFileFunctions
        Dim FilePath As String = ""
        ' Path.GetExtension returns an empty string for an empty value, so clearing the file box
        ' matches no case and does nothing.
        Dim sFileExt As String = System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower

        Dim GeoPackage As clsGeoPackage

        Select Case sFileExt
            Case ".gpkg"

                cboDataTable.Clear()
                cboDataTable.Enabled = False
                cboDataTable.Visible = True

                FileName = txtShapeFile.Value

                ' A package on a network drive is copied to a local temp file and read from there;
                ' the copy is remembered in FileNameToDelete so it can be removed after the layers
                ' are listed.
                If IsOnNetworkDrive(FileName) Then

                    FileFunctions = New clsFileFunctions
                    FileTemp = FileFunctions.GetTempFileName(".gpkg", FilePath, False)
                    ' The temp folder and name are joined with exactly one backslash, e.g.
                    ' "C:\Temp" and "a.gpkg" give "C:\Temp\a.gpkg" whether or not the folder
                    ' already ended in a backslash.
                    If FilePath.EndsWith("\") = False Then
                        FilePath = FilePath & "\"
                    End If
                    FileTemp = FilePath & FileTemp
                    ' Copy errors are swallowed here; if no temp file appears, FileName still
                    ' points to the network path and the check below stops with a message.
                    Try
                        System.IO.File.Copy(FileName, FileTemp, True)
                    Catch
                    End Try
                    If System.IO.File.Exists(FileTemp) = True Then
                        FileName = FileTemp
                        FileNameToDelete = FileTemp
                    End If
                End If

                ' Second network check: it fails only when the copy above did not replace FileName
                ' with a local path.
                If IsOnNetworkDrive(FileName.Trim) Then
                    MessageBox.Show("Geo-Package Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                GeoPackage = New clsGeoPackage(FileName)
                Dim Liste As List(Of String)

                Liste = GeoPackage.GetFeatureSets

                For Each FeatureClass As String In Liste
                    cboDataTable.AddItem(FeatureClass, FeatureClass)
                Next

                GeoPackage.Dispose()
                GeoPackage = Nothing

                ' The temp copy is deleted only after the package object has been disposed; when
                ' no copy was made the name is empty and File.Exists returns False.
                If System.IO.File.Exists(FileNameToDelete) = True Then
                    System.IO.File.Delete(FileNameToDelete)
                End If

                cboDataTable.SetFirstValue()

                cboDataTable.Enabled = True
                cboDataTable.Visible = True

        End Select

    End Sub

    ''' <summary>
    ''' Validates the chosen file and loads its attribute table. It returns True only when the file
    ''' exists, can be opened and has at least one row, and then either has year columns (transposed
    ''' mode) or matches AllowedShapeFileTyp (other modes). On success _DataTable holds the
    ''' attributes and cboEPSG shows the file's EPSG or 4326; any exception shows a generic message,
    ''' removes a temp copy and returns False.
    ''' </summary>
    Private Function CheckShapeFile() As Boolean

        Dim FileName As String = ""
        Dim FileTemp As String = ""
        Dim FileNameToDelete As String = ""
        Dim FileFunctions As clsFileFunctions
        Dim FilePath As String = ""
        Dim FeatureType As FeatureType

        Dim EPSG As Integer = 0
        Dim PRJFile As clsCoordinateSystem
        Dim oShapeFile As Shapefile = Nothing
        Dim GeoPackage As clsGeoPackage = Nothing

        Try

            ' The previous table is dropped first, so a failed check leaves _DataTable Nothing
            ' rather than data from an earlier file.
            If _DataTable IsNot Nothing Then
                _DataTable.Dispose()
                _DataTable = Nothing
            End If

            FileName = txtShapeFile.Value

            If System.IO.File.Exists(FileName) = False Then
                MessageBox.Show("Die angegebene Datei ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            Select Case System.IO.Path.GetExtension(FileName).Trim.ToLower
                Case ".gpkg"

                    If IsOnNetworkDrive(FileName) Then

                        FileFunctions = New clsFileFunctions
                        FileTemp = FileFunctions.GetTempFileName(".gpkg", FilePath, False)
                        If FilePath.EndsWith("\") = False Then
                            FilePath = FilePath & "\"
                        End If
                        FileTemp = FilePath & FileTemp
                        ' Unlike the layer listing, this copy is not wrapped in its own Try, so a
                        ' copy error ends in the outer Catch and the check fails.
                        System.IO.File.Copy(FileName, FileTemp, True)
                        If System.IO.File.Exists(FileTemp) = True Then
                            FileName = FileTemp
                            FileNameToDelete = FileTemp
                        End If
                    End If

                    If IsOnNetworkDrive(FileName.Trim) Then
                        MessageBox.Show("Geo-Package Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If

                    GeoPackage = New clsGeoPackage(FileName)

                    Dim FeatureSet As FeatureSet

                    ' The layer comes from cboDataTable, which txtShapeFile_ValueChanged filled
                    ' when the package was chosen.
                    FeatureSet = GeoPackage.GetFeatureSet(cboDataTable.Value, True)

                    EPSG = GeoPackage.GetEPSG(cboDataTable.Value)

                    ' An empty layer fails the check; the package is disposed and the temp copy
                    ' removed before the message so nothing is left behind.
                    If FeatureSet.NumRows = 0 Then
                        GeoPackage.Dispose()
                        GeoPackage = Nothing
                        If System.IO.File.Exists(FileNameToDelete) = True Then
                            System.IO.File.Delete(FileNameToDelete)
                        End If
                        MessageBox.Show("Das angegebene Geo-Package enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If

                    _DataTable = FeatureSet.DataTable
                    FeatureType = FeatureSet.FeatureType

                    GeoPackage.Dispose()
                    GeoPackage = Nothing

                    If System.IO.File.Exists(FileNameToDelete) = True Then
                        System.IO.File.Delete(FileNameToDelete)
                    End If

                Case ".shp"

                    If IsOnNetworkDrive(FileName) Then

                        FileFunctions = New clsFileFunctions
                        FileTemp = FileFunctions.GetTempFileName(".shp", FilePath, False)
                        If FilePath.EndsWith("\") = False Then
                            FilePath = FilePath & "\"
                        End If
                        FileTemp = FilePath & FileTemp
                        ' The shapefile is copied through CopyShapeFile rather than File.Copy, and
                        ' only the temp .shp path is then tested for existence.
                        CopyShapeFile(FileName, FileTemp)
                        If System.IO.File.Exists(FileTemp) = True Then
                            FileName = FileTemp
                            FileNameToDelete = FileTemp
                        End If
                    End If

                    If IsOnNetworkDrive(FileName.Trim) Then
                        MessageBox.Show("ESRI Shape-Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If

                    oShapeFile = Standard.GIS.clsFunctions.OpenShapeFile(FileName)

                    ' OpenShapeFile signals an unreadable file by returning Nothing, which is
                    ' turned into a message and a False result.
                    If oShapeFile Is Nothing Then
                        DeleteShapeFile(FileNameToDelete)
                        MessageBox.Show("Die angegebene Shape-Datei kann nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If

                    If oShapeFile.NumRows = 0 Then
                        oShapeFile.Close()
                        oShapeFile.Dispose()
                        oShapeFile = Nothing
                        DeleteShapeFile(FileNameToDelete)
                        MessageBox.Show("Die angegebene Shape-Datei enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If

                    ' Only the attribute table and geometry type are kept; the shapefile is closed
                    ' and disposed and the temp copy deleted right after.
                    _DataTable = oShapeFile.DataTable
                    FeatureType = oShapeFile.FeatureType
                    If oShapeFile Is Nothing Then
                    Else
                        oShapeFile.Close()
                    End If
                    oShapeFile?.Dispose()
                    oShapeFile = Nothing

                    DeleteShapeFile(FileNameToDelete)

                    ' Referenzsystem laden
                    PRJFile = New clsCoordinateSystem
                    ' The projection is read from the path in txtShapeFile, not from the temp
                    ' copy; its EPSG, if not positive, later falls back to 4326.
                    PRJFile.FromESRIPRJFile(txtShapeFile.Value)
                    EPSG = PRJFile.EPSG

            End Select

            Select Case _ImportAssi

                Case eImportAssiType.Shape_Transponierte_Orte
                    _Jahre.Clear()

                    ' Scans 1900 to 2100 inclusive. For example, columns Status_2015 and Repro2018
                    ' give years 2015 and 2018; both year lists then offer 2015, 2016, 2017 and
                    ' 2018, with Von set to 2015 and Bis to 2018.
                    For i As Integer = 1900 To 2100

                        If _DataTable.Columns.Contains("Status_" & i) = True Then
                            _Jahre.Add(i)
                        End If

                        If _DataTable.Columns.Contains("Repro" & i) = True Then
                            _Jahre.Add(i)
                        End If

                    Next

                    ' Without any year column the transposed import has nothing to read, so the
                    ' check fails and the wizard stays on the first page.
                    If _Jahre.Count = 0 Then
                        MessageBox.Show("Die angegebene Datei enthält keine Statusfelder.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If

                    txtJahrBis.Clear()
                    txtJahrVon.Clear()

                    Dim MinJahr As Integer = _Jahre.Min()
                    Dim MaxJahr As Integer = _Jahre.Max()

                    For i As Integer = MinJahr To MaxJahr
                        txtJahrBis.AddItem(i, CStr(i))
                        txtJahrVon.AddItem(i, CStr(i))
                    Next

                    txtJahrVon.Value = _Jahre.Min()
                    txtJahrBis.Value = _Jahre.Max()

                Case eImportAssiType.Shape_Orte, eImportAssiType.Geopackage_Orte

                    ' A Nothing AllowedShapeFileTyp accepts any geometry type; the type check
                    ' applies only to the two place-import modes, never to the transposed mode.
                    If AllowedShapeFileTyp IsNot Nothing Then
                        If FeatureType <> Me.AllowedShapeFileTyp Then
                            MessageBox.Show("Der Geometrietyp der angegebenen Datei ist nicht zulässig.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return False
                        End If
                    End If

            End Select

            ' Example: a projection file giving 25833 sets the selector to 25833, while a missing
            ' or unknown projection giving 0 sets it to 4326.
            If EPSG > 0 Then
                cboEPSG.EPSG = EPSG
            Else
                cboEPSG.EPSG = 4326
            End If

            Return True

        Catch ex As Exception

            ' The temp copy may be a GeoPackage or a shapefile, so both cleanup routes run; with
            ' no copy the name is empty and nothing is deleted.
            GeoPackage?.Dispose()
            DeleteShapeFile(FileNameToDelete)
            If System.IO.File.Exists(FileNameToDelete) = True Then
                System.IO.File.Delete(FileNameToDelete)
            End If
            MessageBox.Show("Bei der Prüfung der angegebenen Datei ist ein Fehler aufgetreten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Runs before the wizard leaves a page and works by page name. Setting e.Cancel keeps the user
    ''' on the current page, so CheckShapeFile must succeed before the later pages, which read
    ''' _DataTable, can be reached.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext

        Dim iColumn As DataColumn

        Select Case CStr(WizardControl.SelectedPage.Name)

            Case Page_ShapeFile.Name

                If CheckShapeFile() = False Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' A transposed import with exactly one row can be finished straight from the first
                ' page; the further pages are then skipped.
                If _DataTable.Rows.Count = 1 AndAlso _ImportAssi = eImportAssiType.Shape_Transponierte_Orte Then
                    WizardControl.FinishButton.Enabled = True
                    WizardControl.NextButton.Enabled = False
                Else
                    WizardControl.FinishButton.Enabled = False
                    WizardControl.NextButton.Enabled = True
                End If

            ' Leaving the reference-system page rebuilds all six field combos from _DataTable each
            ' time, so going back and picking another file refreshes the columns and resets every
            ' mapping to the placeholder.
            Case Page_Referenzsystem.Name

                cboShapeField_Bezeichnung.Clear()
                cboShapeField_Bezeichnung.IsSorted = True
                cboShapeField_Bezeichnung.IsCheckForDistinctValues = True

                cboShapeField_Bemerkung.Clear()
                cboShapeField_Bemerkung.IsSorted = True
                cboShapeField_Bemerkung.IsCheckForDistinctValues = True

                cboShapeField_Nummer.Clear()
                cboShapeField_Nummer.IsSorted = True
                cboShapeField_Nummer.IsCheckForDistinctValues = True

                cboShapeField_Synonyme.Clear()
                cboShapeField_Synonyme.IsSorted = True
                cboShapeField_Synonyme.IsCheckForDistinctValues = True

                cboShapeField_GUID_Ort.Clear()
                cboShapeField_GUID_Ort.IsSorted = True
                cboShapeField_GUID_Ort.IsCheckForDistinctValues = True

                cboShapeField_IDOrtFFHBFN.Clear()
                cboShapeField_IDOrtFFHBFN.IsSorted = True
                cboShapeField_IDOrtFFHBFN.IsCheckForDistinctValues = True

                ' The wait cursor is set only for this column load; the reset after the Select
                ' runs for every page, including cancelled ones.
                Me.Cursor = Cursors.WaitCursor
                Me.UseWaitCursor = True

                ' The placeholder goes in first as an ordinary item; the ShapeField_ properties
                ' turn it into an empty string.
                cboShapeField_Bezeichnung.AddItem("- keine Auswahl -", "- keine Auswahl -")
                cboShapeField_Bemerkung.AddItem("- keine Auswahl -", "- keine Auswahl -")
                cboShapeField_Nummer.AddItem("- keine Auswahl -", "- keine Auswahl -")
                cboShapeField_Synonyme.AddItem("- keine Auswahl -", "- keine Auswahl -")
                cboShapeField_GUID_Ort.AddItem("- keine Auswahl -", "- keine Auswahl -")
                cboShapeField_IDOrtFFHBFN.AddItem("- keine Auswahl -", "- keine Auswahl -")

                For Each iColumn In _DataTable.Columns

                    ' The column name is stored as the value that the properties return, and the
                    ' caption is what the user sees.
                    cboShapeField_Bezeichnung.AddItem(iColumn.ColumnName, iColumn.Caption)
                    cboShapeField_Bemerkung.AddItem(iColumn.ColumnName, iColumn.Caption)
                    cboShapeField_Nummer.AddItem(iColumn.ColumnName, iColumn.Caption)
                    cboShapeField_Synonyme.AddItem(iColumn.ColumnName, iColumn.Caption)
                    cboShapeField_GUID_Ort.AddItem(iColumn.ColumnName, iColumn.Caption)
                    cboShapeField_IDOrtFFHBFN.AddItem(iColumn.ColumnName, iColumn.Caption)

                Next

                cboShapeField_Bezeichnung.Value = "- keine Auswahl -"
                cboShapeField_Bemerkung.Value = "- keine Auswahl -"
                cboShapeField_Nummer.Value = "- keine Auswahl -"
                cboShapeField_Synonyme.Value = "- keine Auswahl -"
                cboShapeField_GUID_Ort.Value = "- keine Auswahl -"
                cboShapeField_IDOrtFFHBFN.Value = "- keine Auswahl -"

            Case Page_Elementauswahl.Name
                ' The name mapping is the only required one; the other five may stay on the
                ' placeholder.
                If cboShapeField_Bezeichnung.Value = "- keine Auswahl -" Then
                    MessageBox.Show("Es ist kein Shape-Feld für die Ortsbezeichnung festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                End If

        End Select

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Cancel leaves DialogResult as Cancel, so the caller should ignore the option properties.
    ''' </summary>
    Private Sub WizardControlPage1_CancelClick(sender As Object, e As System.EventArgs) Handles WizardControl.Cancel

        MyBase.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Finish can be reached without passing the field-selection page's BeforeNext, so the required
    ''' name mapping is checked again. A failed check exits without closing, leaving the dialog
    ''' open. Otherwise the options are saved, DialogResult is set to OK and the form closes.
    ''' </summary>
    Private Sub WizardControlPage1_FinishClick(sender As Object, e As System.EventArgs) Handles WizardControl.Finish

        If cboShapeField_Bezeichnung.Value = "- keine Auswahl -" Then
            MessageBox.Show("Es ist kein Shape-Feld für die Ortsbezeichnung festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "LastImportShapeFile", txtShapeFile.Value)
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "JahrBis", txtJahrBis.Value)
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "JahrVon", txtJahrVon.Value)
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "ID_Art", txtArt.Value)
        ' The module is saved as its integer text so the constructor's CInt can read it back.
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "Modultyp", CStr(CInt(txtModultyp.Value)))
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "ImportShapeData", CStr(chkImportShapeData.Checked))
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "ImportAsGroups", CStr(chkImportAsGroups.Checked))
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "ImportAsBeobachtungsort", CStr(chkImportAsBeobachtungsort.Checked))
        ' ID_Ortstyp stores 0 when no numeric place type is selected, matching the constructor's
        ' "0" default.
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "Ortstyp", CStr(ID_Ortstyp))

        MyBase.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' The observation-site option only has meaning for group imports, so it is enabled only while
    ''' group import is checked.
    ''' </summary>
    Private Sub chkImportAsGroups_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportAsGroups.CheckedChanged

        If chkImportAsGroups.Checked = True Then
            chkImportAsBeobachtungsort.Enabled = True
        Else
            chkImportAsBeobachtungsort.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Holds whatever the user left in the selector, which CheckShapeFile preset from the file.
    ''' </summary>
    Public ReadOnly Property EPSG As clsCoordinateSystems.eKnownEPSGSystems
        Get
            Return cboEPSG.EPSG
        End Get
    End Property

    ''' <summary>
    ''' Always the path the user chose, trimmed, never the temp copy made for network drives.
    ''' </summary>
    Public ReadOnly Property ShapeFile As String
        Get
            Return txtShapeFile.Value.Trim
        End Get
    End Property

    ''' <summary>
    ''' Only the GeoPackage mode has layers; every other mode returns an empty string.
    ''' </summary>
    Public ReadOnly Property FeatureSetName As String
        Get
            Select Case _ImportAssi
                Case eImportAssiType.Geopackage_Orte
                    Return cboDataTable.Value.Trim
                Case Else

            End Select
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Like the other ShapeField_ properties, it returns the selected column name, or an empty
    ''' string when the placeholder is selected.
    ''' </summary>
    Public ReadOnly Property ShapeField_IDOrtFFHBFN As String
        Get
            If cboShapeField_IDOrtFFHBFN.Value.Trim = "- keine Auswahl -" Then
                Return ""
            End If
            Return cboShapeField_IDOrtFFHBFN.Value.Trim
        End Get
    End Property

    Public ReadOnly Property ShapeField_GUID_Ort As String
        Get
            If cboShapeField_GUID_Ort.Value.Trim = "- keine Auswahl -" Then
                Return ""
            End If
            Return cboShapeField_GUID_Ort.Value.Trim
        End Get
    End Property

    ''' <summary>
    ''' Finish only closes with OK when this is not the placeholder, so after OK it holds a column
    ''' name unless the combo was never filled.
    ''' </summary>
    Public ReadOnly Property ShapeField_Bezeichnung As String
        Get
            If cboShapeField_Bezeichnung.Value.Trim = "- keine Auswahl -" Then
                Return ""
            End If
            Return cboShapeField_Bezeichnung.Value.Trim
        End Get
    End Property

    Public ReadOnly Property ShapeField_Bemerkung As String
        Get
            If cboShapeField_Bemerkung.Value.Trim = "- keine Auswahl -" Then
                Return ""
            End If
            Return cboShapeField_Bemerkung.Value.Trim
        End Get
    End Property

    Public ReadOnly Property ShapeField_Nummer As String
        Get
            If cboShapeField_Nummer.Value.Trim = "- keine Auswahl -" Then
                Return ""
            End If
            Return cboShapeField_Nummer.Value.Trim
        End Get
    End Property

    Public ReadOnly Property ShapeField_Synonyme As String
        Get
            If cboShapeField_Synonyme.Value.Trim = "- keine Auswahl -" Then
                Return ""
            End If
            Return cboShapeField_Synonyme.Value.Trim
        End Get
    End Property

    Public ReadOnly Property IsImportShapeData As Boolean
        Get
            Return chkImportShapeData.Checked
        End Get
    End Property

    Public ReadOnly Property IsImportAsGroups As Boolean
        Get
            Return chkImportAsGroups.Checked
        End Get
    End Property

    ''' <summary>
    ''' Returns True whenever group import is off, whatever the disabled checkbox shows; only with
    ''' groups does the checkbox decide.
    ''' </summary>
    Public ReadOnly Property IsImportAsBeobachtungsort As Boolean
        Get
            If IsImportAsGroups = False Then
                Return True
            End If
            Return chkImportAsBeobachtungsort.Checked
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when the place-type selection is empty or not numeric.
    ''' </summary>
    Public ReadOnly Property ID_Ortstyp As Integer
        Get
            If IsNumber(cboOrtstyp.Value) = False Then
                Return 0
            Else
                Return CInt(cboOrtstyp.Value)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Optional geometry restriction set by the caller before showing; Nothing disables the check
    ''' in CheckShapeFile.
    ''' </summary>
    Public Property AllowedShapeFileTyp As FeatureType?

    ''' <summary>
    ''' The setter rewires the pages through RefreshDesign, so the caller should set it before
    ''' showing the dialog.
    ''' </summary>
    Public Property Type As eImportAssiType
        Get
            Return _ImportAssi
        End Get
        Set(value As eImportAssiType)
            _ImportAssi = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' In an Integer property, Return Nothing yields 0, so a non-numeric year returns 0, as do the
    ''' other transposed properties below.
    ''' </summary>
    Public ReadOnly Property Transponiert_Jahr_Start As Integer
        Get
            If IsNumber(txtJahrVon.Value) Then
                Return CInt(txtJahrVon.Value)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Transponiert_Jahr_Ende As Integer
        Get
            If IsNumber(txtJahrBis.Value) Then
                Return CInt(txtJahrBis.Value)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Converts the module combo's value directly to the add-in enum, without the numeric check
    ''' used by the other transposed properties.
    ''' </summary>
    Public ReadOnly Property Transponiert_ID_AddIn As clsEnums.eAddInType
        Get
            Return CType(txtModultyp.Value, clsEnums.eAddInType)
        End Get
    End Property

    Public ReadOnly Property Transponiert_ID_Art As Integer
        Get
            If IsNumber(txtArt.Value) Then
                Return CInt(txtArt.Value)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' The description label is sized to the gradient panel, leaving 97 logical pixels when a
    ''' picture is shown and 30 otherwise; LogicalToDeviceUnits scales both margins and the 35-pixel
    ''' height for the current DPI.
    ''' </summary>
    Private Sub frmAssiImportShape_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New Size(GradientPanel.Width - MyBase.LogicalToDeviceUnits(30), MyBase.LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - MyBase.LogicalToDeviceUnits(97), MyBase.LogicalToDeviceUnits(35))
        End If
    End Sub

End Class
