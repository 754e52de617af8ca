' Runs a wizard in which the user picks an ESRI shape file or a Geo-Package layer, checks it, and
' then chooses which attribute columns identify an existing location and which geometry data
' should be updated. Leaving the source page calls CheckShapeFile, which stores the attribute
' table in _DataTable and sets the EPSG combo; leaving the reference system page fills every field
' combo from that table. The caller sets UseGeopackage and AllowedShapeFileTyp before showing the
' form and reads the read-only properties after a DialogResult of OK. The EPSG choice and the
' check boxes are restored from the registry in the constructor and saved again only on Finish.
Imports System.ComponentModel
Imports DotSpatial.Data
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS

''' <summary>
''' Field properties turn the "- keine Auswahl -" entry into an empty string, so the caller tests
''' for "" to see whether a field was chosen.
''' </summary>
Public Class frmAssiUpdateGeometriesFromShape
    ''' <summary>
    ''' Together with cApplicationName this forms the registry key under which the constructor reads
    ''' and the Finish handler writes the form settings.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiUpdateGeometriesFromShape"
    Private Const cApplicationName As String = "MultiBaseCS"

    ''' <summary>
    ''' Set once in the constructor and used for registry access and the window and message box
    ''' titles.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Attribute table of the last checked source. CheckShapeFile disposes it and assigns a new one
    ''' on each check. It stays Nothing when a check fails before a table is read, and the reference
    ''' system page step reads it to fill the field combos.
    ''' </summary>
    Private _DataTable As DataTable
    Private _UseGeopackage As Boolean = False

    ''' <summary>
    ''' The setter calls RefreshDesign, which reads _App, so it must only be used after the
    ''' constructor has run; it switches the page texts and whether the layer combo is shown.
    ''' </summary>
    Public Property UseGeopackage As Boolean
        Get
            Return _UseGeopackage
        End Get
        Set
            _UseGeopackage = Value
            RefreshDesign()
        End Set
    End Property

    Public ReadOnly Property EPSG As clsCoordinateSystems.eKnownEPSGSystems
        Get
            Return cboEPSG.EPSG
        End Get
    End Property

    Public ReadOnly Property ShapeFile As String
        Get
            Return txtShapeFile.Value.Trim
        End Get
    End Property

    ''' <summary>
    ''' Shape files have no layers, so only a Geo-Package source returns the chosen layer name here.
    ''' </summary>
    Public ReadOnly Property FeatureSetName As String
        Get
            If UseGeopackage Then
                Return cboDataTable.Value.Trim
            Else
                Return ""
            End If

        End Get
    End Property

    ''' <summary>
    ''' Each field property compares the trimmed combo value with the placeholder added in
    ''' WizardControl_BeforeNext; the text must match exactly or the placeholder would be passed on
    ''' as a column name.
    ''' </summary>
    Public ReadOnly Property ShapeField_GUID_Ort As String
        Get
            If cboShapeField_GUID_Ort.Value.Trim <> "- keine Auswahl -" Then
                Return cboShapeField_GUID_Ort.Value.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property ShapeField_Ortsbezeichnung As String
        Get
            If cboShapeField_Bezeichnung.Value.Trim <> "- keine Auswahl -" Then
                Return cboShapeField_Bezeichnung.Value.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property ShapeField_Synonyme As String
        Get
            If cboShapeField_Synonyme.Value.Trim <> "- keine Auswahl -" Then
                Return cboShapeField_Synonyme.Value.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property ShapeField_Nummer As String
        Get
            If cboShapeField_Nummer.Value.Trim <> "- keine Auswahl -" Then
                Return cboShapeField_Nummer.Value.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property ShapeField_IDOrtFFHBFN As String
        Get
            If cboShapeField_IDOrtFFHBFN.Value.Trim <> "- keine Auswahl -" Then
                Return cboShapeField_IDOrtFFHBFN.Value.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' The X and Y combos are only offered numeric columns, so a non-empty value here always names
    ''' a numeric column of _DataTable.
    ''' </summary>
    Public ReadOnly Property ShapeField_X As String
        Get
            If cboShapeField_x.Value.Trim <> "- keine Auswahl -" Then
                Return cboShapeField_x.Value.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property ShapeField_Y As String
        Get
            If cboShapeField_y.Value.Trim <> "- keine Auswahl -" Then
                Return cboShapeField_y.Value.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property IsUpdatePointFromDataFields As Boolean
        Get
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

    ''' <summary>
    ''' When Nothing, any geometry type is accepted; otherwise CheckShapeFile rejects a source whose
    ''' FeatureType differs, for example a polygon file when Point is required.
    ''' </summary>
    Public Property AllowedShapeFileTyp As FeatureType? = Nothing

    ''' <summary>
    ''' The application object is needed before the settings are read, because the registry is
    ''' reached through _App.NetObjects.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        txtShapeFile.Value = ""
        txtShapeFile.IsReadOnly = True

        ' Each call passes the value used when no setting was stored yet: 4326 for the EPSG code
        ' and False for every check box.
        cboEPSG.EPSG = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "EPSG", 4326)
        chkUpdatePointFromDataFields.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "UpdatePointFromDataFields", False)
        chkUpdateGeometrie.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "UpdateGeometrie", False)
        chkUpdatePointFromGeometrie.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "UpdatePointFromGeometrie", False)
        chkSearchSubFolder.Checked = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "SearchSubFolder", False)

    End Sub

    ''' <summary>
    ''' Only the source page texts and the visibility of the layer combo depend on UseGeopackage;
    ''' the other pages get fixed texts, and the window title comes from the application.
    ''' </summary>
    Private Sub RefreshDesign()
        If UseGeopackage Then
            Page_ShapeFile.Title = "Geometriedaten aktualisieren"
            Page_ShapeFile.Description = "Wählen Sie ein Geo-Package als Datenquelle aus."
            GroupBox1.ValuesPrimary.Heading = "Geo-Package auswählen"
            cboDataTable.Visible = True
        Else
            Page_ShapeFile.Title = "Geometriedaten aktualisieren"
            Page_ShapeFile.Description = "Wählen Sie eine Shape-Datei als Datenquelle aus."
            GroupBox1.ValuesPrimary.Heading = "Shape-Datei auswählen"
            cboDataTable.Visible = False
        End If
        With Page_Referenzsystem
            .Description = "Wählen Sie das Referenzsystem der Datenquelle aus."
            .Title = "Räumlicher Filter"
        End With
        With Page_Zuordnung
            .Description = "Legen Sie fest, wie die Zuordnung zu einem vorhandenen Ort erfolgen soll." & vbCrLf &
                "Für die Zuordnung muss eines der ausgewählten Datenfelder mit einem Ort übereinstimmen."
            .Title = "Räumlicher Filter"
        End With
        With Page_Datenübernahme
            .Description = "Legen Sie fest, welche Daten an den vorhandenen Orten aktualisiert werden sollen."
            .Title = "Räumlicher Filter"
        End With
        Me.Text = _App.Version.AppTitle

        cboDataTable.Label = "Layer"
    End Sub

    ''' <summary>
    ''' Sets up an open dialog whose filter follows UseGeopackage, so in Geo-Package mode only
    ''' *.gpkg files can be picked and otherwise only *.shp files.
    ''' </summary>
    Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtShapeFile.FileDialog
        Cancel = False
        DialogType = Eingabe.eDialogType.OpenFileDialog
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
    ''' Only a .gpkg path is handled: the layer combo is cleared, disabled and refilled with the
    ''' package's feature set names. Any other extension leaves the combo as it was.
    ''' </summary>
    Private Sub txtShapeFile_ValueChanged() Handles txtShapeFile.ValueChanged
        Dim sDSN As String = ""
        Dim sTempFile As String = ""
        Dim aGeoPackage As clsGeoPackage = Nothing
        Dim aFile As clsFileFunctions
        Dim sNewFileName As String = ""
        Dim sTempFolder As String = ""
        Dim sExtension As String = ""

        sExtension = System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower
        Select Case sExtension
            Case ".gpkg"
                cboDataTable.Clear()
                ' The combo stays disabled until the layers are listed, so a failed read leaves it
                ' empty and unusable.
                cboDataTable.Enabled = False
                cboDataTable.Visible = True
                sDSN = txtShapeFile.Value
                Try

                ' A package on a network drive is first copied to a local temporary file, and that
                ' copy is opened instead.
                If clsGlobalFunctions.IsOnNetworkDrive(sDSN) Then
                    aFile = New clsFileFunctions
                    sNewFileName = aFile.GetTempFileName(".gpkg", sTempFolder, False)
                    If Not sTempFolder.EndsWith("\") Then
                        sTempFolder = sTempFolder & "\"
                    End If
                    sNewFileName = sTempFolder & sNewFileName
                    File.Copy(sDSN, sNewFileName, True)
                    If File.Exists(sNewFileName) Then
                        sDSN = sNewFileName
                        sTempFile = sNewFileName
                    End If
                End If

                ' Checked again after the copy attempt: if the copy did not appear, sDSN still
                ' points to the network path and the file is refused.
                If clsGlobalFunctions.IsOnNetworkDrive(sDSN.Trim) Then
                    MessageBox.Show("Geo-Package Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Leaves the method with the layer combo still cleared and disabled.
                    Exit Sub
                End If
                aGeoPackage = New clsGeoPackage(sDSN)
                For Each sFeatureSetName As String In aGeoPackage.GetFeatureSets()
                    Me.cboDataTable.AddItem(sFeatureSetName, sFeatureSetName, "", Nothing)
                Next
                ' The package is disposed before its temporary copy is deleted; sTempFile is empty
                ' when no copy was made, and then nothing is deleted.
                aGeoPackage.Dispose()
                aGeoPackage = Nothing
                If File.Exists(sTempFile) Then
                    File.Delete(sTempFile)
                End If
                ' The first layer is preselected so that FeatureSetName and CheckShapeFile have a
                ' layer even if the user changes nothing.
                cboDataTable.SetFirstValue()
                cboDataTable.Enabled = True
                cboDataTable.Visible = True
                Catch ex As Exception
                    aGeoPackage?.Dispose()
                    If File.Exists(sTempFile) Then
                        File.Delete(sTempFile)
                    End If
                    MessageBox.Show("Die angegebene Datei kann nicht gelesen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try

        End Select

    End Sub

    ''' <summary>
    ''' Validates the chosen source and loads its attribute table into _DataTable. It returns False
    ''' after showing a message when the file is missing, unreadable, empty or of a disallowed
    ''' geometry type. On success it also moves the EPSG combo to the source's reference system.
    ''' </summary>
    Private Function CheckShapeFile() As Boolean
        Dim eFeatureType As FeatureType
        Dim sTempFile As String = ""
        Dim sDSN As String = ""
        Dim aFile As clsFileFunctions
        Dim sTempFolder As String = ""
        Dim sNewFileName As String = ""
        Dim nEPSG As Integer = 0
        Dim aShapeFile As Shapefile = Nothing

        Try
            ' Any table from an earlier check is dropped first, so a failed check cannot leave the
            ' columns of a previously chosen file in place.
            If _DataTable IsNot Nothing Then
                _DataTable.Dispose()
                _DataTable = Nothing
            End If

            sDSN = txtShapeFile.Value
            If Not File.Exists(sDSN) Then
                MessageBox.Show("Die angegebene Datei ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            Dim aGeoPackage As clsGeoPackage
            Dim aFeatureSet As FeatureSet
            Dim aCoordinateSystem As clsCoordinateSystem
            Select Case System.IO.Path.GetExtension(sDSN).Trim.ToLower
                ' Same local-copy rule as in txtShapeFile_ValueChanged, then the layer selected in
                ' cboDataTable is read together with its EPSG code.
                Case ".gpkg"
                    If clsGlobalFunctions.IsOnNetworkDrive(sDSN) Then
                        aFile = New clsFileFunctions
                        sNewFileName = aFile.GetTempFileName(".gpkg", sTempFolder, False)
                        If Not sTempFolder.EndsWith("\") Then
                            sTempFolder = sTempFolder & "\"
                        End If
                        sNewFileName = sTempFolder & sNewFileName
                        File.Copy(sDSN, sNewFileName, True)
                        If File.Exists(sNewFileName) Then
                            sDSN = sNewFileName
                            sTempFile = sNewFileName
                        End If
                    End If

                    If clsGlobalFunctions.IsOnNetworkDrive(sDSN.Trim) Then
                        MessageBox.Show("Geo-Package Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                    aGeoPackage = New clsGeoPackage(sDSN)
                    aFeatureSet = aGeoPackage.GetFeatureSet(cboDataTable.Value, True, "")
                    nEPSG = aGeoPackage.GetEPSG(cboDataTable.Value)
                    ' A layer with no rows is refused and the package and temporary copy are
                    ' released before returning.
                    If aFeatureSet.NumRows = 0 Then
                        MessageBox.Show("Das angegebene Geo-Package enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        aGeoPackage.Dispose()
                        If File.Exists(sTempFile) Then
                            File.Delete(sTempFile)
                        End If
                        Return False
                    Else
                        ' The attribute table and geometry type are taken from the feature set
                        ' before the package is disposed.
                        _DataTable = aFeatureSet.DataTable
                        eFeatureType = aFeatureSet.FeatureType
                    End If
                    aGeoPackage.Dispose()
                    aGeoPackage = Nothing
                    If File.Exists(sTempFile) Then
                        File.Delete(sTempFile)
                    End If

                ' Shape files on a network drive are copied with CopyShapeFile rather than
                ' File.Copy, and the copy's .shp path becomes the source.
                Case ".shp"
                    If clsGlobalFunctions.IsOnNetworkDrive(sDSN) Then
                        aFile = New clsFileFunctions
                        sNewFileName = aFile.GetTempFileName(".shp", sTempFolder, False)
                        If Not sTempFolder.EndsWith("\") Then
                            sTempFolder = sTempFolder & "\"
                        End If
                        sNewFileName = sTempFolder & sNewFileName
                        clsGlobalFunctions.CopyShapeFile(sDSN, sNewFileName)
                        If File.Exists(sNewFileName) Then
                            sDSN = sNewFileName
                            sTempFile = sNewFileName
                        End If
                    End If

                    If clsGlobalFunctions.IsOnNetworkDrive(sDSN.Trim) Then
                        MessageBox.Show("ESRI Shape-Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If

                    aShapeFile = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(sDSN)
                    If aShapeFile Is Nothing Then
                        MessageBox.Show("Die angegebene Shape-Datei kann nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    ElseIf aShapeFile.NumRows = 0 Then
                        MessageBox.Show("Die angegebene Shape-Datei enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        aShapeFile.Close()
                        aShapeFile.Dispose()
                        clsGlobalFunctions.DeleteShapeFile(sTempFile)
                        Return False
                    Else
                        _DataTable = aShapeFile.DataTable
                        eFeatureType = aShapeFile.FeatureType
                        aShapeFile?.Close()
                        aShapeFile?.Dispose()
                    End If
                    aShapeFile = Nothing
                    clsGlobalFunctions.DeleteShapeFile(sTempFile)

                    ' The reference system is read from the .prj file beside the path the user
                    ' chose, not beside the temporary copy.
                    aCoordinateSystem = New clsCoordinateSystem
                    aCoordinateSystem.FromESRIPRJFile(txtShapeFile.Value)
                    nEPSG = aCoordinateSystem.EPSG
            End Select

            ' The Nullable comparison only runs when a type is required, so with
            ' AllowedShapeFileTyp Nothing every geometry type passes.
            If AllowedShapeFileTyp.HasValue AndAlso eFeatureType <> AllowedShapeFileTyp Then
                MessageBox.Show("Der Geometrietyp der angegebenen Datei ist nicht zulässig.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' A found code replaces the value restored from the registry, for example 25832 from
            ' the .prj. A code of 0 or less, such as one not read from the .prj, falls back to
            ' 4326.
            If nEPSG > 0 Then
                cboEPSG.EPSG = nEPSG
            Else
                cboEPSG.EPSG = 4326
            End If

            Return True
        Catch ex As Exception
            clsGlobalFunctions.DeleteShapeFile(sTempFile)
            MessageBox.Show("Bei der Prüfung der angegebenen Datei ist ein Fehler aufgetreten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs on Next for the page being left. Setting e.Cancel keeps the user on the source page
    ''' until CheckShapeFile succeeds.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
        Dim sPrevPageName As String = WizardControl.SelectedPage.Name
        Select Case sPrevPageName
            Case Page_ShapeFile.Name
                If Not CheckShapeFile() Then
                    e.Cancel = True
                    Exit Sub
                End If
            ' The field combos are rebuilt from scratch each time this page is left, so going back
            ' and choosing another source shows that source's columns.
            Case Page_Referenzsystem.Name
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

                ' The wait cursor is reset after the Select, so it is cleared for every page,
                ' including when CheckShapeFile fails.
                Me.Cursor = Cursors.WaitCursor
                Me.UseWaitCursor = True

                ' Each combo gets the placeholder as its first entry; the ShapeField properties
                ' map it back to an empty string.
                cboShapeField_Bezeichnung.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                cboShapeField_Synonyme.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                cboShapeField_Nummer.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                cboShapeField_IDOrtFFHBFN.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                cboShapeField_GUID_Ort.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                cboShapeField_x.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                cboShapeField_y.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                ' Every column of the loaded table is offered for the text-like fields, with its
                ' name and caption passed to AddItem.
                For Each aColumn As DataColumn In _DataTable.Columns
                    cboShapeField_Bezeichnung.AddItem(aColumn.ColumnName, aColumn.Caption, "", Nothing)
                    cboShapeField_Synonyme.AddItem(aColumn.ColumnName, aColumn.Caption, "", Nothing)
                    cboShapeField_Nummer.AddItem(aColumn.ColumnName, aColumn.Caption, "", Nothing)
                    cboShapeField_IDOrtFFHBFN.AddItem(aColumn.ColumnName, aColumn.Caption, "", Nothing)
                    cboShapeField_GUID_Ort.AddItem(aColumn.ColumnName, aColumn.Caption, "", Nothing)
                    ' Only columns whose .NET type name IsColumnNumeric accepts are offered as X
                    ' and Y, since coordinates must be numbers.
                    If clsGlobalFunctions.IsColumnNumeric(aColumn.DataType.FullName) Then
                        cboShapeField_x.AddItem(aColumn.ColumnName, aColumn.Caption, "", Nothing)
                        cboShapeField_y.AddItem(aColumn.ColumnName, aColumn.Caption, "", Nothing)
                    End If
                Next
                ' All combos start on the placeholder, so no field is used for matching unless the
                ' user picks one.
                cboShapeField_Bezeichnung.Value = "- keine Auswahl -"
                cboShapeField_Synonyme.Value = "- keine Auswahl -"
                cboShapeField_Nummer.Value = "- keine Auswahl -"
                cboShapeField_IDOrtFFHBFN.Value = "- keine Auswahl -"
                cboShapeField_GUID_Ort.Value = "- keine Auswahl -"
                cboShapeField_x.Value = "- keine Auswahl -"
                cboShapeField_y.Value = "- keine Auswahl -"
        End Select
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Closes without saving settings; the caller sees DialogResult.Cancel.
    ''' </summary>
    Private Sub WizardControlPage1_CancelClick(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the EPSG code and all check boxes for the next run; the source path and the field
    ''' choices are not stored. The caller then reads the properties after DialogResult.OK.
    ''' </summary>
    Private Sub WizardControlPage1_FinishClick(sender As Object, e As EventArgs) Handles WizardControl.Finish
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "EPSG", CInt(cboEPSG.EPSG))
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "UpdatePointFromDataFields", chkUpdatePointFromDataFields.Checked)
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "UpdateGeometrie", chkUpdateGeometrie.Checked)
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "UpdatePointFromGeometrie", chkUpdatePointFromGeometrie.Checked)
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "SearchSubFolder", chkSearchSubFolder.Checked)

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The description label is narrowed by 30 logical units without a picture and by 97 with one,
    ''' scaled to device units so the layout holds at high DPI.
    ''' </summary>
    Private Sub frmAssiUpdateGeometriesFromShape_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New System.Drawing.Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New System.Drawing.Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If
    End Sub

End Class
