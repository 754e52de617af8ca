''' <summary>
''' A wizard dialog that lets the user pick an ESRI shapefile, checks it, and collects settings for
''' importing either observations or transposed sites. The constructor fills the species and module
''' lists and restores the last-used values from the registry, then sets Type. Setting Type rewires
''' the page order for the chosen mode and re-checks any restored file path. CheckShapeFile opens
''' the file into _ShapeFile, applies the checks for the current mode and decides whether Next is
''' enabled. BeforeNext fills in the coordinate system and the field lists from the opened file, and
''' Finish saves the settings and closes with OK for the caller to read through the read-only
''' properties.
''' </summary>
Public Class frmAssiShapeImport

#Region "Properties"
    ''' <summary>
    ''' Registry section used by both the constructor (to read settings) and the Finish handler (to
    ''' save them), so the keys must match in both places.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiShapeImport"
    Private Const cApplicationName As String = "MultiBaseCS"

    ''' <summary>
    ''' Shapefile last opened by CheckShapeFile; the Type setter and the outer catch of
    ''' CheckShapeFile reset it to Nothing, and BeforeNext checks for Nothing.
    ''' </summary>
    Private _ShapeFile As DotSpatial.Data.Shapefile
    ''' <summary>
    ''' When this has no value, observation mode accepts any geometry type.
    ''' </summary>
    Private _AllowedShapeFileTyp As DotSpatial.Topology.FeatureType? = Nothing
    Private _ImportAssi As eImportAssiType = eImportAssiType.Shape_Beobachtungen
    ''' <summary>
    ''' Years found in the shapefile's status column names; only its minimum and maximum are used to
    ''' build the year lists.
    ''' </summary>
    Private _Jahre As New List(Of Integer)

    Public Enum eImportAssiType
        Shape_Beobachtungen = 1
        Shape_Transponierte_Orte = 2
    End Enum
#End Region

#Region "Public Property"
    Public ReadOnly Property EPSG() As NORNERIO.Standard.GIS.clsCoordinateSystem.eKnownEPSGSystems
        Get
            EPSG = cboEPSG.EPSG
        End Get
    End Property

    Public ReadOnly Property ShapeFile() As String
        Get
            ShapeFile = txtShapeFile.Value.Trim
        End Get
    End Property

    Public ReadOnly Property ShapeField_Bezeichnung() As String
        Get
            ' "- keine Auswahl -" is the placeholder entry added in BeforeNext; picking it makes
            ' this property return an empty string.
            If cboShapeField_Bezeichnung.Value.Trim <> "- keine Auswahl -" Then
                ShapeField_Bezeichnung = cboShapeField_Bezeichnung.Value.Trim
            Else
                ShapeField_Bezeichnung = ""
            End If
        End Get
    End Property

    Public ReadOnly Property ShapeField_Bemerkung() As String
        Get
            If cboShapeField_Bemerkung.Value.Trim <> "- keine Auswahl -" Then
                ShapeField_Bemerkung = cboShapeField_Bemerkung.Value.Trim
            Else
                ShapeField_Bemerkung = ""
            End If
        End Get
    End Property

    Public ReadOnly Property IsImportShapeData() As Boolean
        Get
            IsImportShapeData = chkImportShapeData.Checked
        End Get
    End Property

    Public Property AllowedShapeFileTyp() As DotSpatial.Topology.FeatureType?
        Get
            AllowedShapeFileTyp = _AllowedShapeFileTyp
        End Get
        Set(ByVal Value As DotSpatial.Topology.FeatureType?)
            _AllowedShapeFileTyp = Value
        End Set
    End Property

    Public Property Type() As eImportAssiType
        Get
            Type = _ImportAssi
        End Get
        Set(ByVal Value As eImportAssiType)
            _ImportAssi = Value
            ' The page order is rewired before re-checking because CheckShapeFile's checks depend
            ' on _ImportAssi; an empty path skips the check and leaves the Next button as it was.
            RefreshDesign()

            If txtShapeFile.Value.Trim <> "" Then
                If CheckShapeFile() = False Then
                    _ShapeFile = Nothing
                    WizardControl.NextButton.Enabled = False
                Else
                    WizardControl.NextButton.Enabled = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Transponiert_Jahr_Start() As Integer
        Get
            ' A non-numeric entry leaves the Integer at its default of 0.
            If IsNumeric(txtJahrVon.Value) Then
                Transponiert_Jahr_Start = txtJahrVon.Value
            End If
        End Get
    End Property

    Public ReadOnly Property Transponiert_Jahr_Ende() As Integer
        Get
            If IsNumeric(txtJahrBis.Value) Then
                Transponiert_Jahr_Ende = txtJahrBis.Value
            End If
        End Get
    End Property

    Public ReadOnly Property Transponiert_ID_AddIn() As BaseClasses.clsEnums.eAddInType
        Get
            Transponiert_ID_AddIn = CInt(txtModultyp.Value)
        End Get
    End Property

    Public ReadOnly Property Transponiert_ID_Art() As Integer
        Get
            ' Returns 0 when the selected value is not numeric.
            If IsNumeric(txtArt.Value) Then
                Transponiert_ID_Art = txtArt.Value
            End If
        End Get
    End Property

#End Region

#Region "Constructor"
    Public Sub New()
        InitializeComponent()
        txtShapeFile.Value = ""
        txtShapeFile.IsReadOnly = True
        lblShapeFileStatus.Text = ""
        txtArt.Clear()
        ' The numeric keys are the species IDs stored as Value; the default 304 for ID_Art selects
        ' the first entry.
        txtArt.AddItem(304, "Kranich")
        txtArt.AddItem(263, "Seeadler")
        txtModultyp.Clear()
        txtModultyp.AddItem(6, "Großvögel - Brutplatz")
        txtModultyp.AddItem(7, "Großvögel - Rastplatz")

        Dim oReg As New NORNERIO.Standard.BaseClasses.clsRegistry
        txtShapeFile.Value = oReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastImportShapeFile", "")
        txtJahrBis.Value = oReg.Get34uFormSetting(cApplicationName, cRegistryName, "JahrBis", "")
        txtJahrVon.Value = oReg.Get34uFormSetting(cApplicationName, cRegistryName, "JahrVon", "")
        txtArt.Value = CInt(oReg.Get34uFormSetting(cApplicationName, cRegistryName, "ID_Art", 304))
        txtModultyp.Value = CInt(oReg.Get34uFormSetting(cApplicationName, cRegistryName, "Modultyp", 6))
        ' 4326 is the fallback when no EPSG has been saved; BeforeNext uses the same fallback when
        ' the projection cannot be recognised.
        cboEPSG.EPSG = CInt(oReg.Get34uFormSetting(cApplicationName, cRegistryName, "EPSG", 4326))
        chkImportShapeData.Checked = oReg.Get34uFormSetting(cApplicationName, cRegistryName, "ImportShapeData", False)

        ' Assigning through the property runs the setter, so the page links are set and a restored
        ' file path is validated before the dialog is shown.
        Type = eImportAssiType.Shape_Beobachtungen
    End Sub
#End Region

#Region "Private Methods"
    Private Sub RefreshDesign()
        Try
            ' Each mode links only its own pair of pages: observations jump from Referenzsystem to
            ' Elementauswahl, while transposed sites jump from ShapeFile straight to their
            ' properties page.
            Select Case _ImportAssi
                Case eImportAssiType.Shape_Beobachtungen
                    Page_Referenzsystem.NextPage = Page_Elementauswahl
                    Page_Elementauswahl.PreviousPage = Page_Referenzsystem

                Case eImportAssiType.Shape_Transponierte_Orte
                    Page_ShapeFile.NextPage = Page_Properties_Transponierte_Orte
                    Page_Properties_Transponierte_Orte.PreviousPage = Page_ShapeFile

            End Select
        Catch ex As Exception    'Fehler
        End Try
    End Sub

    Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String) Handles txtShapeFile.FileDialog
        Try
            ' The dialog parameters are returned through the ByRef arguments to the input control,
            ' which shows the dialog and sets its value.
            Cancel = False
            DialogType = NORNERIO.Standard.Controls.Eingabe.eDialogType.OpenFileDialog
            Title = "Shape-Datei auswählen ..."
            FileFilter = "ESRI Shape-Datei (*.shp)|*.shp"
            FilterIndex = 1
        Catch ex As Exception    'Fehler
        End Try
    End Sub

    Private Sub txtShapeFile_ValueChanged() Handles txtShapeFile.ValueChanged
        ' Next is enabled only while the chosen file passes every check for the current mode.
        If CheckShapeFile() = False Then
            WizardControl.NextButton.Enabled = False
        Else
            WizardControl.NextButton.Enabled = True
        End If
    End Sub

    Private Function CheckShapeFile() As Boolean
        Try
            ' The label is cleared first so it shows only this run's message; a successful check
            ' leaves it empty.
            lblShapeFileStatus.Text = ""

            ' Existence is tested before OpenFile so that a missing path gets its own message
            ' instead of the generic open error.
            If System.IO.File.Exists(txtShapeFile.Value) = False Then
                lblShapeFileStatus.Text = "Shape-Datei nicht vorhanden."
                Return False
            End If

            Try
                _ShapeFile = DotSpatial.Data.Shapefile.OpenFile(txtShapeFile.Value)
            Catch ex As Exception
                lblShapeFileStatus.Text = "Shape-Datei kann nicht geöffnet werden."
                Return False
            End Try

            ' A file with no records is rejected in both modes.
            If _ShapeFile.NumRows = 0 Then
                lblShapeFileStatus.Text = "Die Shape-Datei enthält keine Elemente."
                Return False
            End If

            Select Case _ImportAssi
                Case eImportAssiType.Shape_Transponierte_Orte
                    _Jahre.Clear()
                    ' Scans 1900 to 2100 for columns named "Status_<year>" or "Repro<year>". A
                    ' year with both is added twice, which does not change Min or Max. Example:
                    ' columns Status_2010 and Repro2015 give _Jahre {2010, 2015} and year lists
                    ' 2010 to 2015, including years with no column.
                    For i As Integer = 1900 To 2100
                        If _ShapeFile.DataTable.Columns.Contains("Status_" & i) Then _Jahre.Add(i)
                        If _ShapeFile.DataTable.Columns.Contains("Repro" & i) Then _Jahre.Add(i)
                    Next i

                    If _Jahre.Count = 0 Then
                        lblShapeFileStatus.Text = "Die Shape-Datei enthält keine Statusfelder."
                        Return False
                    End If

                    ' The lists are cleared before being refilled so that repeated checks do not
                    ' duplicate entries.
                    txtJahrBis.Clear()
                    txtJahrVon.Clear()

                    For i As Integer = _Jahre.Min To _Jahre.Max
                        txtJahrBis.AddItem(i, i)
                        txtJahrVon.AddItem(i, i)
                    Next i

                    txtJahrVon.Value = _Jahre.Min
                    txtJahrBis.Value = _Jahre.Max

                Case eImportAssiType.Shape_Beobachtungen
                    'Geometrietyp muss übereinstimmen
                    If _AllowedShapeFileTyp.HasValue Then
                        ' The geometry type is compared only when the caller has set
                        ' AllowedShapeFileTyp.
                        If _ShapeFile.FeatureType <> _AllowedShapeFileTyp Then
                            lblShapeFileStatus.Text = "Der Geometrietyp der Shape-Datei ist nicht zulässig."
                            Return False
                        End If
                    End If

            End Select

            Return True

        Catch ex As Exception
            lblShapeFileStatus.Text = "Bei der Prüfung ist ein Fehler aufgetreten."
            _ShapeFile = Nothing
            Return False

        End Try
    End Function
#End Region

#Region "Event Wizard"
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Try
            ' Runs for the page being left, before the wizard moves on; setting e.Cancel keeps the
            ' user on that page.
            Select Case WizardControl.SelectedPage.Name
                Case Page_ShapeFile.Name
                    If _ShapeFile Is Nothing Then
                        MessageBox.Show("Es ist keine Import Shape-Datei festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True
                    End If

                    ' Reads the EPSG code from the shapefile's projection; a value of 0 or less
                    ' means it was not recognised, and 4326 is used instead.
                    Dim oPRJ As New NORNERIO.Standard.GIS.clsCoordinateSystem
                    oPRJ.FromESRIPRJFile(txtShapeFile.Value)

                    If oPRJ.EPSG > 0 Then
                        cboEPSG.EPSG = oPRJ.EPSG
                    Else
                        cboEPSG.EPSG = 4326
                    End If

                    ' A file with a single record can be finished from here: Finish is enabled and
                    ' Next is disabled, so the field-selection page may never be visited.
                    If _ShapeFile.NumRows = 1 Then
                        WizardControl.FinishButton.Enabled = True
                        WizardControl.NextButton.Enabled = False
                    Else
                        WizardControl.FinishButton.Enabled = False
                        WizardControl.NextButton.Enabled = True
                    End If

                Case Page_Referenzsystem.Name
                    lblShapeFileStatus.Text = ""
                    If _ShapeFile Is Nothing Then e.Cancel = True

                    ' Both field lists are rebuilt each time this page is left, so going back and
                    ' forward does not pile up entries.
                    cboShapeField_Bezeichnung.Clear()
                    cboShapeField_Bezeichnung.IsSorted = True
                    cboShapeField_Bezeichnung.IsCheckForDistinctValues = True

                    cboShapeField_Bemerkung.Clear()
                    cboShapeField_Bemerkung.IsSorted = True
                    cboShapeField_Bemerkung.IsCheckForDistinctValues = True

                    ' The Finally block resets the cursor on every path, including when an
                    ' exception is caught.
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                    ' The placeholder is added before the real columns, with its text as both key
                    ' and caption; the properties map it to an empty string.
                    cboShapeField_Bezeichnung.AddItem("- keine Auswahl -", "- keine Auswahl -")
                    cboShapeField_Bemerkung.AddItem("- keine Auswahl -", "- keine Auswahl -")

                    ' Each column is added with its name as the key and its caption as the
                    ' displayed text.
                    For Each oDataColumn As DataColumn In _ShapeFile.DataTable.Columns
                        cboShapeField_Bezeichnung.AddItem(oDataColumn.ColumnName, oDataColumn.Caption)
                        cboShapeField_Bemerkung.AddItem(oDataColumn.ColumnName, oDataColumn.Caption)
                    Next

                    cboShapeField_Bezeichnung.Value = "- keine Auswahl -"
                    cboShapeField_Bemerkung.Value = "- keine Auswahl -"

                Case Page_Elementauswahl.Name
                    ' A field for the site name is required before moving on; the remark field may
                    ' stay on the placeholder.
                    If cboShapeField_Bezeichnung.Value = "- keine Auswahl -" Then
                        MessageBox.Show("Es ist kein Shape-Feld für die Ortsbezeichnung festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True
                    End If
            End Select

        Catch ex As Exception    'Fehler

        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControlPage1_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
        Try
            ' The same check is repeated here because Finish can be reached directly from the file
            ' page for single-record files, without passing the field-selection page.
            If cboShapeField_Bezeichnung.Value = "- keine Auswahl -" Then
                MessageBox.Show("Es ist kein Shape-Feld für die Ortsbezeichnung festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The dialog result and the saved settings are reached only after the check passes;
            ' Exit Sub keeps the dialog open.
            Me.DialogResult = Windows.Forms.DialogResult.OK

            Dim oReg As New NORNERIO.Standard.BaseClasses.clsRegistry
            ' These are the same keys the constructor reads, so the next time the dialog opens it
            ' starts with these values.
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastImportShapeFile", txtShapeFile.Value)
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "JahrBis", txtJahrBis.Value)
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "JahrVon", txtJahrVon.Value)
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "ID_Art", txtArt.Value)
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "Modultyp", CInt(txtModultyp.Value))
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "EPSG", cboEPSG.EPSG)
            oReg.Save34uFormSetting(cApplicationName, cRegistryName, "ImportShapeData", chkImportShapeData.Checked)

            Me.Close()

        Catch ex As Exception    'Fehler

        End Try

    End Sub
#End Region

End Class
