' Runs a wizard dialog that collects the settings for importing location features from a shapefile
' or a GeoPackage layer; the caller reads the public properties once the dialog closes with OK.
' The constructor restores the last-used values from the registry through _App and sets Type,
' whose setter rebuilds the page order and captions. Leaving the file page runs CheckShapeFile,
' which reads the file's attribute table into _DataTable, presets the coordinate system and, for
' transposed imports, fills the year lists from the column names. Leaving the reference-system
' page fills the six field combos from _DataTable's columns, so the file check has to come first.
' Finish requires a name field, saves the settings and closes the dialog.
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmAssiImportShape

#Region "Private Konstanten"

    ''' <summary>
    ''' Registry key shared by every Get34uFormSetting and Save34uFormSetting call in this form;
    ''' together with cApplicationName it is where the wizard's last-used values are stored and read
    ''' back.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiShapeImport"
    ''' <summary>
    ''' Also used as the title of the two messages about a missing name field.
    ''' </summary>
    Private Const cApplicationName As String = "MultiBaseCS"

#End Region

#Region "Klassenvariablen"

    ''' <summary>
    ''' Assigned once in the constructor and dereferenced throughout: it supplies the combo
    ''' datasets, the registry access and the application title shown in messages.
    ''' </summary>
    Private _App As MultiBaseCS.BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Datatable für's Auslesen der Feldnamen
    ''' </summary>
    Private _DataTable As DataTable

    ''' <summary>
    ''' Welche Art von Shape-Datei soll importiert werden?
    ''' </summary>
    Private _ImportAssi As eImportAssiType = eImportAssiType.Shape_Orte

    ''' <summary>
    ''' Liste mit den gefundenen Jahren
    ''' </summary>
    Private _Jahre As New List(Of Integer)

#End Region

#Region "Eigenschaften"

    ''' <summary>
    ''' Coordinate system chosen on the reference page; CheckShapeFile presets it from the file and
    ''' falls back to WGS 84 when it finds no EPSG code greater than zero.
    ''' </summary>
    Public ReadOnly Property EPSG As clsCoordinateSystems.eKnownEPSGSystems
        Get
            Return cboEPSG.EPSG
        End Get
    End Property

    ''' <summary>
    ''' Path as shown in the box; a temporary local copy made during the checks never replaces this
    ''' value.
    ''' </summary>
    Public ReadOnly Property ShapeFile As String
        Get
            Return txtShapeFile.Value.Trim
        End Get
    End Property

    ''' <summary>
    ''' Liefert den Layer des Geo-Pakets zurück.
    ''' </summary>
    Public ReadOnly Property FeatureSetName As String
        Get
            ' Only GeoPackages have layers, so for both shapefile types this returns an empty
            ' string even if the layer combo still holds an earlier value.
            If Me.Type = eImportAssiType.Geopackage_Orte Then
                Return cboDataTable.Value.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each of the six ShapeField_ properties turns the placeholder "- keine Auswahl -" into an
    ''' empty string, so the caller tests for "" to find an unmapped field; otherwise it returns the
    ''' combo value, which is the column name rather than its caption.
    ''' </summary>
    Public ReadOnly Property ShapeField_IDOrtFFHBFN As String
        Get
            If cboShapeField_IDOrtFFHBFN.Value.Trim <> "- keine Auswahl -" Then
                Return cboShapeField_IDOrtFFHBFN.Value.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property ShapeField_GUID_Ort As String
        Get
            If cboShapeField_GUID_Ort.Value.Trim <> "- keine Auswahl -" Then
                Return cboShapeField_GUID_Ort.Value.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property ShapeField_Bezeichnung As String
        Get
            If cboShapeField_Bezeichnung.Value.Trim <> "- keine Auswahl -" Then
                Return cboShapeField_Bezeichnung.Value.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property ShapeField_Bemerkung As String
        Get
            If cboShapeField_Bemerkung.Value.Trim <> "- keine Auswahl -" Then
                Return cboShapeField_Bemerkung.Value.Trim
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

    Public ReadOnly Property ShapeField_Synonyme As String
        Get
            If cboShapeField_Synonyme.Value.Trim <> "- keine Auswahl -" Then
                Return cboShapeField_Synonyme.Value.Trim
            Else
                Return ""
            End If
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

    Public ReadOnly Property IsImportAsBeobachtungsort As Boolean
        Get
            Return chkImportAsBeobachtungsort.Checked
        End Get
    End Property

    ''' <summary>
    ''' Liefert die ID des Ortstyps zurück
    ''' </summary>
    Public ReadOnly Property ID_Ortstyp As Integer
        Get
            ' A non-numeric value and the registry default "0" both give 0, so 0 means that no
            ' location type was chosen.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.cboOrtstyp.Value) Then
                Return CInt(Me.cboOrtstyp.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' optional einstellbar, dass der Shape-Reader den Geometrietyp prüfen soll
    ''' </summary>
    Public Property AllowedShapeFileTyp As Geometrieart? = Nothing

    ''' <summary>
    ''' Welche Art der Shape-Datei wird importiert
    ''' </summary>
    Public Property Type As eImportAssiType
        Get
            Return _ImportAssi
        End Get
        Set(ByVal value As eImportAssiType)
            _ImportAssi = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' The year combos are filled by CheckShapeFile, so these values are only meaningful after a
    ''' transposed file has been checked; a non-numeric value gives 0.
    ''' </summary>
    Public ReadOnly Property Transponiert_Jahr_Start As Integer
        Get
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtJahrVon.Value) Then
                Return CInt(Me.txtJahrVon.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Transponiert_Jahr_Ende As Integer
        Get
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtJahrBis.Value) Then
                Return CInt(Me.txtJahrBis.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Transponiert_ID_AddIn As MultiBaseCS.BaseClasses.clsEnums.eAddInType
        Get
            ' Unlike the other numeric getters this one has no IsNumber test; the combo keys are 6
            ' and 7 from the constructor, or the value restored from the registry.
            Return CType(CInt(Me.txtModultyp.Value), MultiBaseCS.BaseClasses.clsEnums.eAddInType)
        End Get
    End Property

    Public ReadOnly Property Transponiert_ID_Art As Integer
        Get
            ' Species key from the combo filled in the constructor (304 or 263), or 0 when the
            ' value is not numeric.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtArt.Value) Then
                Return CInt(Me.txtArt.Value)
            Else
                Return 0
            End If
        End Get
    End Property

#End Region

#Region "Initialisierung"

    ''' <summary>
    ''' Decides the page sequence and captions built by RefreshDesign, the file dialog filter, and
    ''' which post-read checks CheckShapeFile applies.
    ''' </summary>
    Public Enum eImportAssiType
        Shape_Orte = 1
        Shape_Transponierte_Orte = 2
        Geopackage_Orte = 3
    End Enum

    Public Sub New(ByVal Application As MultiBaseCS.BaseClasses.clsApplication)
        ' Must run first, because every following line uses controls that the designer code
        ' creates.
        Me.InitializeComponent()

        _App = Application

        With Me.cboOrtstyp
            ' The location-type combo is bound to the application's Ortstypen dataset, taking its
            ' value and display members from that same dataset type, so ID_Ortstyp reads the bound
            ' key.
            .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Ortstypen, True, 0, Nothing, "", ""), _App.NetObjects.ComboBoxDatasets.ValueMember(MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Ortstypen), _App.NetObjects.ComboBoxDatasets.DisplayMember(MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Ortstypen))
        End With

        Me.txtShapeFile.Value = ""
        ' The path box is read-only, so the path comes from the open dialog configured in
        ' txtShapeFile_FileDialog.
        Me.txtShapeFile.IsReadOnly = True

        ' These three calls only mark the items as required in the layout; the actual checks are
        ' in CheckShapeFile, the BeforeNext handler and Finish.
        Pflichtfelder.Kennzeichnen(Me.itemShapeFile, True)
        Pflichtfelder.Kennzeichnen(Me.itemDataTable, True)
        Pflichtfelder.Kennzeichnen(Me.itemBezeichnung, True)

        'Combobox füllen für Transponierungen
        Me.txtArt.Clear()
        ' Fixed species list for transposed imports: the first argument is the key returned by
        ' Transponiert_ID_Art and the second is the display text.
        Me.txtArt.AddItem(304, "Kranich", "", Nothing)
        Me.txtArt.AddItem(263, "Seeadler", "", Nothing)

        Me.txtModultyp.Clear()
        ' Module types 6 and 7 are the keys that Transponiert_ID_AddIn casts to eAddInType.
        Me.txtModultyp.AddItem(6, "Großvögel - Brutplatz", "", Nothing)
        Me.txtModultyp.AddItem(7, "Großvögel - Rastplatz", "", Nothing)

        ' Each call returns its last argument when nothing has been saved yet; on first use, for
        ' example, the species is 304, the module type is 6 and both years are empty.
        Me.txtJahrBis.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "JahrBis", "")
        Me.txtJahrVon.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "JahrVon", "")
        Me.txtArt.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ID_Art", CStr(304))
        Me.txtModultyp.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Modultyp", CStr(6))

        ' Boolean settings are stored as CStr(Boolean) text, the same form that Finish writes, so
        ' CBool can read them back.
        Me.chkImportShapeData.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ImportShapeData", CStr(False)))
        Me.cboOrtstyp.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "Ortstyp", "0")
        Me.chkImportAsGroups.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ImportAsGroups", CStr(False)))
        Me.chkImportAsBeobachtungsort.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ImportAsBeobachtungsort", CStr(False)))
        ' Applies the same enable rule as chkImportAsGroups_CheckedChanged to the restored state:
        ' the observation-site option is usable only while group import is ticked.
        If Me.chkImportAsGroups.Checked Then
            Me.chkImportAsBeobachtungsort.Enabled = True
        Else
            Me.chkImportAsBeobachtungsort.Enabled = False
        End If

        ' Shapefile locations is the default; a caller switches to another import by setting Type
        ' afterwards, which rebuilds the design again.
        Me.Type = eImportAssiType.Shape_Orte 'Triggert das RefreshDesign

    End Sub

    ''' <summary>
    ''' The page order is cleared and rebuilt on every call. The transposed type goes from the file
    ''' page straight to its own properties page and skips the reference-system and field pages; the
    ''' other types go file, reference system, field selection, properties.
    ''' </summary>
    Private Sub RefreshDesign()

        'Design an die zu importierenden Daten anpassen
        Me.WizardControl.SeitenfolgeLeeren()

        Select Case Me.Type
            Case eImportAssiType.Shape_Transponierte_Orte
                With Me.WizardControl
                    .FolgeseiteSetzen(Me.Page_ShapeFile, Me.Page_Properties_Transponierte_Orte)
                End With
            Case Else
                With Me.WizardControl
                    .FolgeseiteSetzen(Me.Page_ShapeFile, Me.Page_Referenzsystem)
                    .FolgeseiteSetzen(Me.Page_Referenzsystem, Me.Page_Elementauswahl)
                    .FolgeseiteSetzen(Me.Page_Elementauswahl, Me.Page_Properties)
                End With
        End Select

        ' Captions depend only on GeoPackage versus shapefile, so both shapefile types share the
        ' same texts.
        Select Case Me.Type
            Case eImportAssiType.Geopackage_Orte
                Me.Text = "Geo-Package importieren"
                Me.Page_ShapeFile.Text = "Geo-Package auswählen"
                Me.Page_ShapeFile.DescriptionText = "Wählen Sie ein Geo-Package als Datenquelle aus."
                Me.grpShapeFile.Text = "Geo-Package auswählen"
                ' The layer row is visible only for GeoPackages; txtShapeFile_ValueChanged shows
                ' it again whenever a .gpkg path is picked.
                Me.itemDataTable.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Case Else
                Me.Text = "Shape-Datei importieren"
                Me.Page_ShapeFile.Text = "Shape-Datei auswählen"
                Me.Page_ShapeFile.DescriptionText = "Wählen Sie eine Shape-Datei als Datenquelle aus."
                Me.grpShapeFile.Text = "Shape-Datei auswählen"
                Me.itemDataTable.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End Select
    End Sub

#End Region

#Region "Methoden"

#Region "Shape-Datei zuweisen"

    ''' <summary>
    ''' Prüft die Shape-Datei 
    ''' </summary>
    Private Function CheckShapeFile() As Boolean

        ' Validates the selected file and reads it. On success _DataTable holds its attribute
        ' table and cboEPSG is preset; on any failure a message is shown and False is returned,
        ' which makes BeforeNext cancel. tmpFileName is non-empty only after a temporary local
        ' copy was made, and that copy is the file deleted at the end.
        Dim tmpTempFile As String = ""
        Dim tmpShapeFile As String = ""

        Dim tmpFileName As String = ""
        Dim tmpFileFolder As String = ""
        Dim ShpGeometry As Geometrieart
        Dim tmpEPSG As Integer = 0
        Dim MyGeoPackage As clsGeoPackage = Nothing

        Try

            ' The check runs again each time the user leaves the file page, so the earlier table
            ' is disposed first and a failed check leaves no stale columns behind.
            If _DataTable IsNot Nothing Then
                _DataTable.Dispose()
                _DataTable = Nothing
            End If

            tmpShapeFile = txtShapeFile.Value

            ' Only the empty-path message depends on the type; it uses the dialog's own caption as
            ' its title.
            If tmpShapeFile.Trim = "" Then
                If Me.Type = eImportAssiType.Geopackage_Orte Then
                    clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Kein Geo-Package ausgewählt", "Bitte wählen Sie ein Geo-Package aus.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Else
                    clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Keine Shape-Datei ausgewählt", "Bitte wählen Sie eine Shape-Datei aus.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
                Return False
            End If

            'Datei ist nicht vorhanden
            If System.IO.File.Exists(tmpShapeFile) = False Then
                ' A missing file is reported with the application title and stops the check before
                ' anything is copied.
                clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Datei nicht gefunden", "Die angegebene Datei ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return False
            End If

            ' The extension is compared trimmed and in lower case, so ".GPKG" and ".Shp" also
            ' match; only these two extensions are read.
            Select Case System.IO.Path.GetExtension(tmpShapeFile).Trim.ToLower
                Case ".gpkg"

                    ' A GeoPackage on a network drive is copied into a local temporary folder
                    ' first. The returned file name is joined with tmpFileFolder, adding a
                    ' backslash when it is missing; for example, folder C:\Temp and name x.gpkg
                    ' become C:\Temp\x.gpkg.
                    If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(tmpShapeFile) Then
                        Dim tmpFileFunc As New Standard.BaseClasses.clsFileFunctions
                        tmpTempFile = tmpFileFunc.GetTempFileName(".gpkg", tmpFileFolder, False)
                        If tmpFileFolder.EndsWith("\") = False Then tmpFileFolder &= "\"
                        tmpTempFile = tmpFileFolder & tmpTempFile

                        ' The copy overwrites any existing file, and the path switches to it only
                        ' when the copy really exists.
                        System.IO.File.Copy(tmpShapeFile, tmpTempFile, True)
                        If System.IO.File.Exists(tmpTempFile) Then
                            tmpShapeFile = tmpTempFile
                            tmpFileName = tmpTempFile
                        End If
                    End If

                    ' Tested again after the copy attempt: if no local copy was made, the path
                    ' still points to the network drive and the file is refused.
                    If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(tmpShapeFile.Trim) = True Then
                        clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Geo-Package auf Netzlaufwerk", "Geo-Package Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Return False
                    End If

                    MyGeoPackage = New clsGeoPackage(tmpShapeFile)
                    ' Reads the layer chosen in cboDataTable, which txtShapeFile_ValueChanged
                    ' filled. The EPSG code comes from the same layer.
                    Dim tmpFeatureSet As Vektorsatz = MyGeoPackage.GetFeatureSet(cboDataTable.Value, True, "")
                    tmpEPSG = MyGeoPackage.GetEPSG(cboDataTable.Value)

                    ' An empty layer fails the check. The package is disposed and the temporary
                    ' copy deleted first so that no handle or temporary file is left behind.
                    If tmpFeatureSet.AnzahlZeilen = 0 Then
                        clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Geo-Package ist leer", "Das angegebene Geo-Package enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        MyGeoPackage.Dispose()
                        MyGeoPackage = Nothing
                        If System.IO.File.Exists(tmpFileName) Then System.IO.File.Delete(tmpFileName)
                        Return False
                    End If

                    ' The attribute table and geometry type are taken before the package is
                    ' disposed, and _DataTable keeps the table for the field combos.
                    _DataTable = tmpFeatureSet.Sachdaten
                    ShpGeometry = tmpFeatureSet.Geometrieart
                    MyGeoPackage.Dispose()
                    MyGeoPackage = Nothing

                    'Lösche temporäre Datei
                    If System.IO.File.Exists(tmpFileName) Then System.IO.File.Delete(tmpFileName)
                Case ".shp"
                    ' Same network-copy logic as for GeoPackages, but through CopyShapeFile and
                    ' DeleteShapeFile rather than File.Copy and File.Delete.
                    If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(tmpShapeFile) = True Then

                        Dim tmpFileFunc As New Standard.BaseClasses.clsFileFunctions
                        tmpTempFile = tmpFileFunc.GetTempFileName(".shp", tmpFileFolder, False)
                        If tmpFileFolder.EndsWith("\") = False Then tmpFileFolder &= "\"
                        tmpTempFile = tmpFileFolder & tmpTempFile

                        Standard.Components.clsGlobalFunctions.CopyShapeFile(tmpShapeFile, tmpTempFile)
                        If System.IO.File.Exists(tmpTempFile) Then
                            tmpShapeFile = tmpTempFile
                            tmpFileName = tmpTempFile
                        End If
                    End If

                    If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(tmpShapeFile.Trim) = True Then
                        clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Shape-Datei auf Netzlaufwerk", "ESRI Shape-Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Return False
                    End If

                    ' Nothing means the shapefile could not be opened; the temporary copy is
                    ' removed before the check fails.
                    Dim MyShapeFile As Vektorsatz = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(tmpShapeFile)
                    If MyShapeFile Is Nothing Then
                        clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Shape-Datei nicht geöffnet", "Die angegebene Shape-Datei kann nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Standard.Components.clsGlobalFunctions.DeleteShapeFile(tmpFileName)
                        Return False
                    End If

                    ' A shapefile without features fails the check. It is closed and disposed
                    ' before its temporary copy is removed.
                    If MyShapeFile.AnzahlZeilen = 0 Then
                        clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Shape-Datei ist leer", "Die angegebene Shape-Datei enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        MyShapeFile.Schliessen()
                        MyShapeFile.Dispose()
                        MyShapeFile = Nothing
                        Standard.Components.clsGlobalFunctions.DeleteShapeFile(tmpFileName)
                        Return False
                    End If

                    ' Values are read before the reader is closed and disposed; only _DataTable
                    ' keeps the attribute table.
                    _DataTable = MyShapeFile.Sachdaten
                    ShpGeometry = MyShapeFile.Geometrieart
                    MyShapeFile?.Schliessen()
                    If MyShapeFile IsNot Nothing Then MyShapeFile.Dispose()
                    MyShapeFile = Nothing

                    'Lösche temporäre Shape-Datei
                    Standard.Components.clsGlobalFunctions.DeleteShapeFile(tmpFileName)

                    ' The EPSG code is taken from the coordinate system that FromESRIPRJFile reads
                    ' for the path in txtShapeFile.Value.
                    Dim tmpCoordinateSystem As New clsCoordinateSystem
                    tmpCoordinateSystem.FromESRIPRJFile(txtShapeFile.Value)
                    tmpEPSG = tmpCoordinateSystem.EPSG
            End Select

            ' Type-specific checks run on the data just read and can still fail the whole check.
            Select Case _ImportAssi
                Case eImportAssiType.Shape_Transponierte_Orte
                    ' Years from 1900 to 2100 count when a column "Status_<year>" or "Repro<year>"
                    ' exists. For example, Status_2015 and Repro2018 give 2015 and 2018. A year
                    ' with both columns is added twice, but only the minimum and maximum are used
                    ' below.
                    _Jahre.Clear()
                    For tmpJahr As Integer = 1900 To 2100
                        If _DataTable.Columns.Contains("Status_" & tmpJahr) = True Then _Jahre.Add(tmpJahr)
                        If _DataTable.Columns.Contains("Repro" & tmpJahr) = True Then _Jahre.Add(tmpJahr)
                    Next

                    ' A transposed import needs at least one year column, otherwise there is
                    ' nothing to transpose.
                    If _Jahre.Count = 0 Then
                        clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Keine Statusfelder", "Die angegebene Datei enthält keine Statusfelder.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Return False
                    End If

                    Me.txtJahrBis.Clear()
                    Me.txtJahrVon.Clear()

                    ' Both combos get every year from the smallest to the largest inclusive, gaps
                    ' included; years 2015 and 2018 give the four entries 2015 to 2018.
                    For tmpJahr As Integer = _Jahre.Min To _Jahre.Max
                        Me.txtJahrBis.AddItem(tmpJahr, CStr(tmpJahr), "", Nothing)
                        Me.txtJahrVon.AddItem(tmpJahr, CStr(tmpJahr), "", Nothing)
                    Next

                    ' Preselects the full range; this replaces the years restored from the
                    ' registry in the constructor.
                    Me.txtJahrVon.Value = CStr(_Jahre.Min)
                    Me.txtJahrBis.Value = CStr(_Jahre.Max)

                Case eImportAssiType.Shape_Orte, eImportAssiType.Geopackage_Orte
                    ' The geometry type is checked only when the caller set AllowedShapeFileTyp,
                    ' by comparing the enum's integer values.
                    If Me.AllowedShapeFileTyp IsNot Nothing Then
                        If CInt(ShpGeometry) <> CType(Me.AllowedShapeFileTyp, Integer?) Then
                            clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Geometrietyp nicht zulässig", "Der Geometrietyp der angegebenen Datei ist nicht zulässig.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return False
                        End If
                    End If
            End Select

            ' Any code greater than zero is cast straight to the known-systems enum; otherwise WGS
            ' 84 is preset.
            If tmpEPSG > 0 Then
                Me.cboEPSG.EPSG = CType(tmpEPSG, clsCoordinateSystems.eKnownEPSGSystems)
            Else
                Me.cboEPSG.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
            End If

            'OK
            Return True

        Catch ex As Exception
            ' The failed branch is not known here, so both clean-ups are attempted:
            ' DeleteShapeFile for a shapefile copy, and a plain delete guarded by the .gpkg
            ' extension for a GeoPackage copy.
            MyGeoPackage?.Dispose()
            MyGeoPackage = Nothing
            Standard.Components.clsGlobalFunctions.DeleteShapeFile(tmpFileName)
            If System.IO.Path.GetExtension(tmpFileName).ToLower = ".gpkg" AndAlso System.IO.File.Exists(tmpFileName) Then System.IO.File.Delete(tmpFileName)
            clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Prüfung fehlgeschlagen", "Bei der Prüfung der angegebenen Datei ist ein Fehler aufgetreten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region

#Region "Combobox befüllen"

    ''' <summary>
    ''' Configures the open dialog for the path box; the filter offers only .gpkg for GeoPackage
    ''' imports and only .shp otherwise, always with the first filter selected.
    ''' </summary>
    Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.DevEx.Eingabe.eDialogType, ByRef Title As String, ByRef _
      FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtShapeFile.FileDialog

        Cancel = False
        DialogType = Standard.Controls.DevEx.Eingabe.eDialogType.OpenFileDialog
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
    ''' For a .gpkg path this lists the layers in cboDataTable. Any other extension leaves the combo
    ''' untouched. The combo stays disabled while the list is being loaded.
    ''' </summary>
    Private Sub txtShapeFile_ValueChanged() Handles txtShapeFile.ValueChanged
        Dim tmpTempFile As String = ""
        Dim tmpShapeFile As String = ""
        Dim tmpFileName As String = ""
        Dim tmpFileFolder As String = ""


        Dim tmpFileExtension As String = System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower
        Select Case tmpFileExtension
            Case ".gpkg"
                Me.cboDataTable.Clear()
                Me.cboDataTable.Enabled = False
                Me.itemDataTable.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

                tmpShapeFile = txtShapeFile.Value
                ' The layers are read from a local temporary copy when the file is on a network
                ' drive, using the same copy logic as CheckShapeFile.
                If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(tmpShapeFile) = True Then
                    Dim tmpFileFunc As New Standard.BaseClasses.clsFileFunctions
                    tmpTempFile = tmpFileFunc.GetTempFileName(".gpkg", tmpFileFolder, False)
                    If tmpFileFolder.EndsWith("\") = False Then tmpFileFolder &= "\"
                    tmpTempFile = tmpFileFolder & tmpTempFile

                    System.IO.File.Copy(tmpShapeFile, tmpTempFile, True)
                    If System.IO.File.Exists(tmpTempFile) Then
                        tmpShapeFile = tmpTempFile
                        tmpFileName = tmpTempFile
                    End If
                End If

                ' If the file is still on a network drive, the handler leaves with the combo empty
                ' and disabled, so no layer can be chosen.
                If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(tmpShapeFile.Trim) = True Then
                    clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Geo-Package auf Netzlaufwerk", "Geo-Package Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                Dim MyGeoPackage As New clsGeoPackage(tmpShapeFile)
                ' Each layer name is used as both the value and the display text, so
                ' FeatureSetName returns the name that GetFeatureSet expects.
                For Each tmpTabelle As String In MyGeoPackage.GetFeatureSets
                    Me.cboDataTable.AddItem(tmpTabelle, tmpTabelle, "", Nothing)
                Next
                MyGeoPackage.Dispose()
                MyGeoPackage = Nothing

                'Lösche temporäre Datei
                If System.IO.File.Exists(tmpFileName) Then System.IO.File.Delete(tmpFileName)

                ' Selecting the first layer ensures that cboDataTable.Value is set before
                ' CheckShapeFile reads it.
                Me.cboDataTable.SetFirstValue()
                Me.cboDataTable.Enabled = True
                Me.itemDataTable.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

        End Select
    End Sub

#End Region

#End Region

#Region "Ereignisse"

    ''' <summary>
    ''' Validates or prepares data as the user leaves each page; setting e.Cancel keeps the wizard
    ''' on the current page.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext

        ' Pages are identified by name, so each Case compares against the Name of a designer page.
        Dim tmpPage As String = Me.WizardControl.SelectedPage.Name

        Select Case tmpPage
            Case Me.Page_ShapeFile.Name

                ' A failed file check keeps the user on the file page; the check has already shown
                ' its own message.
                If Me.CheckShapeFile = False Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' With exactly one feature the Finish button is enabled as well, so the pages
                ' after the field mapping can be skipped; Next stays on, as the field lists are
                ' filled only on the way to the mapping page. With any other count only Next is
                ' enabled. _DataTable is set here because CheckShapeFile returns True only after
                ' assigning it.
                If Me._DataTable.Rows.Count = 1 Then
                    Me.WizardControl.FertigErlaubt = True
                    Me.WizardControl.WeiterErlaubt = True
                Else
                    Me.WizardControl.FertigErlaubt = False
                    Me.WizardControl.WeiterErlaubt = True
                End If

            ' Leaving the reference-system page refills all six field combos from _DataTable every
            ' time, so the columns of a newly checked file replace the earlier ones.
            Case Me.Page_Referenzsystem.Name
                Me.cboShapeField_Bezeichnung.Clear()
                Me.cboShapeField_Bezeichnung.IsSorted = True
                Me.cboShapeField_Bezeichnung.IsCheckForDistinctValues = True
                Me.cboShapeField_Bemerkung.Clear()
                Me.cboShapeField_Bemerkung.IsSorted = True
                Me.cboShapeField_Bemerkung.IsCheckForDistinctValues = True
                Me.cboShapeField_Nummer.Clear()
                Me.cboShapeField_Nummer.IsSorted = True
                Me.cboShapeField_Nummer.IsCheckForDistinctValues = True
                Me.cboShapeField_Synonyme.Clear()
                Me.cboShapeField_Synonyme.IsSorted = True
                Me.cboShapeField_Synonyme.IsCheckForDistinctValues = True
                Me.cboShapeField_GUID_Ort.Clear()
                Me.cboShapeField_GUID_Ort.IsSorted = True
                Me.cboShapeField_GUID_Ort.IsCheckForDistinctValues = True
                Me.cboShapeField_IDOrtFFHBFN.Clear()
                Me.cboShapeField_IDOrtFFHBFN.IsSorted = True
                Me.cboShapeField_IDOrtFFHBFN.IsCheckForDistinctValues = True

                ' The wait cursor is reset at the end of the handler for every page.
                Me.Cursor = Cursors.WaitCursor
                Me.UseWaitCursor = True

                'Felder ins Combofeld übertragen
                Me.cboShapeField_Bezeichnung.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                ' The placeholder is the first entry in every combo, and the properties and checks
                ' compare against this exact text.
                Me.cboShapeField_Bemerkung.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                Me.cboShapeField_Nummer.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                Me.cboShapeField_Synonyme.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                Me.cboShapeField_GUID_Ort.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                Me.cboShapeField_IDOrtFFHBFN.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)

                ' The value stored is the column name and the text shown is its caption, so the
                ' ShapeField_ properties return column names.
                For Each tmpName As DataColumn In _DataTable.Columns
                    Me.cboShapeField_Bezeichnung.AddItem(tmpName.ColumnName, tmpName.Caption, "", Nothing)
                    Me.cboShapeField_Bemerkung.AddItem(tmpName.ColumnName, tmpName.Caption, "", Nothing)
                    Me.cboShapeField_Nummer.AddItem(tmpName.ColumnName, tmpName.Caption, "", Nothing)
                    Me.cboShapeField_Synonyme.AddItem(tmpName.ColumnName, tmpName.Caption, "", Nothing)
                    Me.cboShapeField_GUID_Ort.AddItem(tmpName.ColumnName, tmpName.Caption, "", Nothing)
                    Me.cboShapeField_IDOrtFFHBFN.AddItem(tmpName.ColumnName, tmpName.Caption, "", Nothing)
                Next

                ' Every mapping starts as unmapped, so the user has to choose at least the name
                ' field before leaving the next page.
                Me.cboShapeField_Bezeichnung.Value = "- keine Auswahl -"
                Me.cboShapeField_Bemerkung.Value = "- keine Auswahl -"
                Me.cboShapeField_Nummer.Value = "- keine Auswahl -"
                Me.cboShapeField_Synonyme.Value = "- keine Auswahl -"
                Me.cboShapeField_GUID_Ort.Value = "- keine Auswahl -"
                Me.cboShapeField_IDOrtFFHBFN.Value = "- keine Auswahl -"

            ' The name field is the only mapping that is required; without it the wizard does not
            ' advance.
            Case Me.Page_Elementauswahl.Name
                'Prüfen, dass ein Feld für die Bezeichnung ausgewählt wurde
                If Me.cboShapeField_Bezeichnung.Value = "- keine Auswahl -" Then
                    ' Kein Feld für die Bezeichnung ausgewählt
                    clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Kein Feld für die Ortsbezeichnung", "Es ist kein Shape-Feld für die Ortsbezeichnung festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                End If


        End Select

        ' Runs after every Case, including pages that set no wait cursor, so the cursor is always
        ' restored.
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Cancel closes the dialog without saving any settings.
    ''' </summary>
    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The check is repeated here because Finish can be reached straight from the file page when
    ''' the file has a single feature; the field list is still empty then.
    ''' </summary>
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        'Prüfen, dass ein Feld für die Bezeichnung ausgewählt wurde
        If Me.cboShapeField_Bezeichnung.Value = "- keine Auswahl -" OrElse Me.cboShapeField_Bezeichnung.Value = "" Then
            ' Kein Feld für die Bezeichnung ausgewählt
            clsTaskDialog.ZeigeMeldung(CObj(Nothing), "Kein Feld für die Ortsbezeichnung", "Es ist kein Shape-Feld für die Ortsbezeichnung festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            ' Finish is aborted and the dialog stays open, so the user can still map the name
            ' field.
            Exit Sub
        End If

        ' Settings are saved only on a successful Finish; cancelled runs leave the stored values
        ' unchanged.
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "LastImportShapeFile", Me.txtShapeFile.Value)
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "JahrBis", Me.txtJahrBis.Value)
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "JahrVon", Me.txtJahrVon.Value)
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "ID_Art", Me.txtArt.Value)
        ' The module type is stored as integer text, matching the default CStr(6) used when the
        ' constructor restores it.
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "Modultyp", CStr(CInt(Me.txtModultyp.Value)))
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "ImportShapeData", CStr(Me.chkImportShapeData.Checked))
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "ImportAsGroups", CStr(Me.chkImportAsGroups.Checked))
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "ImportAsBeobachtungsort", CStr(Me.chkImportAsBeobachtungsort.Checked))
        ' The location type is saved through ID_Ortstyp, so a non-numeric value is stored as "0".
        _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "Ortstyp", CStr(Me.ID_Ortstyp))

        ' An OK result tells the caller that the public properties now hold valid import settings.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unticking group import disables the observation-site option but keeps its checked state, so
    ''' IsImportAsBeobachtungsort may still return True.
    ''' </summary>
    Private Sub chkImportAsGroups_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportAsGroups.CheckedChanged
        If chkImportAsGroups.Checked Then
            Me.chkImportAsBeobachtungsort.Enabled = True
        Else
            Me.chkImportAsBeobachtungsort.Enabled = False
        End If
    End Sub

#End Region

End Class
End Namespace
