' Imports features from a GeoPackage layer or an ESRI shapefile as Ort records stored through
' clsOrt. StartImport checks the file and the configured EPSG code, copies network-drive files to
' a local temp location, and loads the features into the shared _FeatureSet. It then opens the
' optional progress window, runs ImportData directly and deletes any temp copy afterwards.
' ImportData walks the rows, skips empty geometries, already known BfN IDs and GUIDs that resolve
' to a stored Ort, and stores the rest using the field mapping in Properties. WorkState is shared
' with the cancel handler and is checked at the top of each row; Application and Properties must
' be set before StartImport.
Imports System
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication
Imports DotSpatial.Data

Public Class clsImport_Shape_Orte
    Private _FileName As String
    ''' <summary>
    ''' Path of the local temp copy made by StartImport, or empty when the original file is read in
    ''' place; it is reset at every StartImport so an earlier run's copy is not deleted again.
    ''' </summary>
    Private _DeleteFileName As String = ""
    ''' <summary>
    ''' Filled by StartImport and consumed by ImportData, which reports an error and stops when it
    ''' is Nothing or has no rows.
    ''' </summary>
    Private _FeatureSet As FeatureSet = Nothing
    Private _GUID_User As String = ""
    Private _GUID_Import As String = ""
    ''' <summary>
    ''' Set only in ImportData's Catch block; StartImport resets it before the call and turns it
    ''' into a Cancel result.
    ''' </summary>
    Private _ImportFailed As Boolean = False


#Region " Declarations "
    ''' <summary>
    ''' Declared WithEvents so _Progress_CancelClicked receives the form's cancel event; stays
    ''' Nothing when ShowProgress is False.
    ''' </summary>
    Private WithEvents _Progress              As frmProgress
    Public Event WorkDone()
    Public Event WorkCanceled()

    Public Property ShowProgress As Boolean = True
    Public ReadOnly Property ImportErrors As New List(Of clsLogItem)
    ''' <summary>
    ''' NumToWork comes from the feature count, and NumDone advances once per row whether the row is
    ''' stored or skipped, so the progress bar can reach its maximum.
    ''' </summary>
    Public ReadOnly Property ImportStat As New clsImportStat
    Public Property Application As clsApplication
    Public Property Properties As clsImport_Shape_Orte_Properties = Nothing
	Public Property OverwriteData As Boolean = True

    ''' <summary>
    ''' NoImport means idle; ImportData sets InProgress for the row loop and restores NoImport on
    ''' cancel, normal end and exception.
    ''' </summary>
    Public Property WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport
#End Region

#Region " Properties "

    Public Property GUID_Import() As String
        Get
            Return _GUID_Import
        End Get
        Set(ByVal value As String)
            ' The value is trimmed on assignment, so it must not be Nothing; the same holds for
            ' GUID_User and FileName.
            _GUID_Import = value.Trim
        End Set
    End Property

    Public Property GUID_User() As String
        Get
            Return _GUID_User
        End Get
        Set(ByVal value As String)
            _GUID_User = value.Trim
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value.Trim
        End Set
    End Property

    Public ReadOnly Property NumToWork() As Integer
        Get
            Return ImportStat.NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return ImportStat.NumDone
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Returns Cancel when the input is rejected or ImportData throws, otherwise Successful; a user
    ''' cancel is signalled through WorkCanceled rather than through this result.
    ''' </summary>
    Public Function StartImport() As clsEnums.eImportResult
        Dim FileFuncs As clsFileFunctions
        Dim Path2Check As String = ""
        Dim NeuPfad As String = ""
        Dim NeuFileName As String = ""

        ' Refuses to start while another import is running or a cancel is pending on this
        ' instance.
        If WorkState <> clsEnums.eImportState.NoImport Then Return clsEnums.eImportResult.Cancel
        If Not File.Exists(FileName) Then
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die angegebene Importdatei ist nicht vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return clsEnums.eImportResult.Cancel
        End If

        ' A code of 0 means no reference system was chosen; the code is later passed to
        ' SetNewGeometry for every stored feature.
        If Properties.Shape_EPSG = 0 Then
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Es wurde keine Referenzsystem für die Importdatei angegeben.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return clsEnums.eImportResult.Cancel
        End If

        NeuFileName = FileName
        _DeleteFileName = ""
        ' The extension is compared trimmed and lower-cased, so ".GPKG" also matches; every other
        ' extension, including ".shp", is handled as a shapefile.
        Select Case Path.GetExtension(NeuFileName).Trim.ToLower
            Case ".gpkg"
                If clsGlobalFunctions.IsOnNetworkDrive(NeuFileName) Then
                    FileFuncs = New clsFileFunctions
                    ' The code treats the returned value as a bare file name and NeuPfad as its
                    ' folder, joining them with a backslash.
                    Path2Check = FileFuncs.GetTempFileName(".gpkg", NeuPfad, False)
                    If Not NeuPfad.EndsWith("\") Then NeuPfad = NeuPfad & "\"
                    Path2Check = NeuPfad & Path2Check
                    System.IO.File.Copy(NeuFileName, Path2Check, True)
                    ' If the copy did not appear, NeuFileName stays on the network path and the
                    ' check below rejects it.
                    If File.Exists(Path2Check) Then
                        NeuFileName = Path2Check
                        _DeleteFileName = Path2Check
                    End If
                End If

                ' Reached with a network path only when the local copy failed; GeoPackages are
                ' opened from local paths only.
                If clsGlobalFunctions.IsOnNetworkDrive(NeuFileName.Trim) Then
                    MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Geo-Packages können nicht von Netzlaufwerken verwendet werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return clsEnums.eImportResult.Cancel
                End If

                Dim GeoPackage As New clsGeoPackage(NeuFileName)
                ' The GeoPackage is closed right after the named layer is loaded, before the temp
                ' copy is deleted at the end of StartImport.
                _FeatureSet = GeoPackage.GetFeatureSet(Properties.FeatureSetName, True, "")
                GeoPackage.Dispose()
                GeoPackage = Nothing

                ImportStat.NumToWork = _FeatureSet.NumRows
                ImportStat.NumDone = 0
            Case Else
                If clsGlobalFunctions.IsOnNetworkDrive(NeuFileName) Then
                    FileFuncs = New clsFileFunctions
                    Path2Check = FileFuncs.GetTempFileName(".shp", NeuPfad, False)
                    If Not NeuPfad.EndsWith("\") Then NeuPfad = NeuPfad & "\"
                    Path2Check = NeuPfad & Path2Check
                    ' Only the .shp path is checked afterwards to decide whether the copy
                    ' succeeded.
                    clsGlobalFunctions.CopyShapeFile(NeuFileName, Path2Check)
                    If File.Exists(Path2Check) Then
                        NeuFileName = Path2Check
                        ' The same field holds GeoPackage temp copies, and DeleteShapeFile is used
                        ' to remove both kinds.
                        _DeleteFileName = NeuFileName
                    End If
                End If

                If clsGlobalFunctions.IsOnNetworkDrive(NeuFileName) Then
                    MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "ESRI Shape-Dateien können nicht von Netzlaufwerken verwendet werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return clsEnums.eImportResult.Cancel
                End If

                Dim Shape As Shapefile = FeatureSet.Open(NeuFileName)
                If Shape Is Nothing Then
                    MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die Importdatei konnte nicht geöffnet werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return clsEnums.eImportResult.Cancel
                Else
                    _FeatureSet = Shape
                End If
                ImportStat.NumToWork = _FeatureSet.NumRows
                ImportStat.NumDone = 0
        End Select

        ' With no rows the temp copy is removed here and ImportData never runs.
        If ImportStat.NumToWork = 0 Then
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Es sind keine Daten zum Importieren vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            If _DeleteFileName.Trim() <> "" Then clsGlobalFunctions.DeleteShapeFile(_DeleteFileName)
            Return clsEnums.eImportResult.Cancel
        End If

        If ShowProgress Then
            _Progress = New frmProgress(False)
            With _Progress
                .AllowCancel = True
                .Title = Application.Version.AppTitle
                .MinValue = 0
                ' The bar runs from 0 to the row count in steps of 1; ImportData sets Value from
                ' NumDone after each row.
                .MaxValue = NumToWork
                .Value = 0
                .Increment = 1
                .InfoText = "Orte werden importiert... Bitte warten..."
                .Show(Application.System.MainWindow)
                .Refresh()
            End With
        End If

        _ImportFailed = False
        ImportData()

        ' Runs after success, cancel and caught exceptions alike, so the temp copy is removed on
        ' every path that reaches ImportData.
        If _DeleteFileName.Trim() <> "" Then clsGlobalFunctions.DeleteShapeFile(_DeleteFileName)

        If _ImportFailed Then Return clsEnums.eImportResult.Cancel
        Return clsEnums.eImportResult.Successful
    End Function


    Private Sub ImportData()
        Dim ShapeDatas As clsOrtShapeDatas = Nothing
        Dim Ort As clsOrt = Nothing
        Dim Feature As Feature
        Dim GUID_Ort As String = ""
        Dim BfN_ID As String = ""

        Try
            If _FeatureSet Is Nothing Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die Importdatei konnte nicht geöffnet werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf _FeatureSet.NumRows = 0 Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die Importdatei enthält keine Elemente.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ImportStat.NumDone = 0
            WorkState = clsEnums.eImportState.InProgress
            For I As Integer = 0 To _FeatureSet.NumRows - 1
                ' Cancel is only honoured between rows, so the row in progress is finished; rows
                ' already stored remain in the database.
                If WorkState = clsEnums.eImportState.CancelQuestioned Then
                    WorkState = clsEnums.eImportState.NoImport
                    If _Progress IsNot Nothing Then
                        _Progress.CloseProgress()
                        _Progress = Nothing
                    End If
                    RaiseEvent WorkCanceled()
                    Exit Sub
                End If

				Feature = _FeatureSet.GetFeature(I)
                ' Features without coordinates are counted as done but not stored.
                If Feature.Geometry.Coordinates.Length = 0 Then
                    ImportStat.WorkStep(False, False)
                    If _Progress IsNot Nothing Then
                        _Progress.Value = ImportStat.NumDone
                    End If
                    Continue For
                End If

                GUID_Ort = ""
                ' When the mapped column is missing the GUID stays empty, which later leads to a
                ' new Ort being created.
                If Feature.DataRow.Table.Columns.Contains(Properties.FieldName_GUID_Ort) Then
                    GUID_Ort = NZ(Feature.DataRow(Properties.FieldName_GUID_Ort), "")
                End If

                BfN_ID = ""
                If Feature.DataRow.Table.Columns.Contains(Properties.FieldName_IDOrtFFHBFN) Then
                    BfN_ID = NZ(Feature.DataRow(Properties.FieldName_IDOrtFFHBFN), "")
                End If
                ' The raw value is normalised by GetFFHIDOrtBfN and may come back empty, hence the
                ' second check.
                If BfN_ID.Trim <> "" Then BfN_ID = Application.NetObjects.Functions.GetFFHIDOrtBfN(BfN_ID)

                If BfN_ID.Trim <> "" Then
                    ' The duplicate test is case-insensitive through UPPER on both sides and
                    ' ignores deleted geometries; single quotes are doubled for the SQL literal,
                    ' e.g. ab'1 becomes 'AB''1'.
                    If Application.Database.DCount("*", "tblGeometrie", "UPPER(ID_Ort_FFH_BfN)='" & BfN_ID.Trim.ToUpper.Replace("'", "''") & "' AND Flag_Deleted=0") > 0 Then
                        ImportStat.WorkStep(False, False)
                        If _Progress IsNot Nothing Then
                            _Progress.Value = ImportStat.NumDone
                        End If
                        Continue For
                    End If
                End If

                ' A valid GUID loads the Ort; ID_Ort > 0 means it already exists, so the row is
                ' skipped, while otherwise the object created with that GUID is filled and stored.
                If clsGlobalFunctions.IsGUID(GUID_Ort) Then
                    Ort = New clsOrt(Application, GUID_Ort, False)
                    If Ort.ID_Ort > 0 Then
                        ImportStat.WorkStep(False, False)
                        If _Progress IsNot Nothing Then
                            _Progress.Value = ImportStat.NumDone
                        End If
                        Continue For
                    End If
                Else
                    Ort = New clsOrt(Application, "", False)
                End If

                With Ort
                    .GUID_Parent = Properties.GUID_Parent
                    .GUID_User = _GUID_User
                    .GUID_Import = _GUID_Import

                    If Feature.DataRow.Table.Columns.Contains(Properties.FieldName_Bezeichnung) Then
                        .Ortsbezeichnung = NZ(Feature.DataRow(Properties.FieldName_Bezeichnung), "")
                    End If
                    ' The fallback name uses the zero-based row index, so the third row without a
                    ' name becomes "Ort_2".
                    If .Ortsbezeichnung.Trim = "" Then .Ortsbezeichnung = "Ort_" & I

                    If Feature.DataRow.Table.Columns.Contains(Properties.FieldName_Bemerkung) Then
                        .Bemerkung = NZ(Feature.DataRow(Properties.FieldName_Bemerkung), "")
                    End If

                    If Feature.DataRow.Table.Columns.Contains(Properties.FieldName_Synonyme) Then
                        .Synonyme = NZ(Feature.DataRow(Properties.FieldName_Synonyme), "")
                    End If

                    If Feature.DataRow.Table.Columns.Contains(Properties.FieldName_Nummer) Then
                        .Nummer = NZ(Feature.DataRow(Properties.FieldName_Nummer), "")
                    End If

                    If Properties.IsImportAsGroups = True Then
                        .Flag_Group = True
                    End If

                    If Properties.IsImportAsBeobachtungsort = False Then
                        ' Der Ort ist kein Beobachtungsort, d. h. er wird einfach so als Verweisort verwendet.
                        .ID_Verwendung = -1
                    End If

                    If BfN_ID.Trim <> "" Then .ID_Ort_FFH_BfN = BfN_ID

                    If Properties.ID_Ortstyp > 0 Then .Mapping_ID_Ortstyp_Add(Properties.ID_Ortstyp)

                    ' Geometry is set with the source EPSG code after all attributes and before
                    ' Store, so one Store call persists both.
                    .SetNewGeometry(Feature.Geometry, Properties.Shape_EPSG, True)
                    .Store()
                End With


                If Properties.IsImportShapeData = True Then
                    ' Runs after Store and uses the Ort's GUID_Ort to attach the feature's
                    ' attribute data to the stored Ort.
                    ShapeDatas = New clsOrtShapeDatas(Application, Ort.GUID_Ort)
                    ShapeDatas.ImportData(Feature, True, True)
                End If

                ' Only this call passes True, marking the row as actually imported rather than
                ' skipped.
                ImportStat.WorkStep(True, False)
                If _Progress IsNot Nothing Then
                    _Progress.Value = ImportStat.NumDone
                End If
            Next

            ' Skips the completion steps if the state was reset to NoImport while the loop ran.
            If WorkState = clsEnums.eImportState.NoImport Then Exit Sub

            WorkState = clsEnums.eImportState.NoImport

            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress.Dispose()
            End If
            _Progress = Nothing

            RaiseEvent WorkDone()
            Exit Sub

        Catch ex As Exception
            ' Any exception ends the whole loop; rows stored before it remain, neither event is
            ' raised, and StartImport returns Cancel.
            _ImportFailed = True
            clsGlobalFunctions.DeleteShapeFile(_DeleteFileName)

            WorkState = clsEnums.eImportState.NoImport

            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress.Dispose()
            End If
            _Progress = Nothing

            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub


    Public Sub New(Application As clsApplication)
        Me.Application = Application
	End Sub

    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' Only a Yes answer sets the flag; the loop picks it up at the start of the next row.
            WorkState = clsEnums.eImportState.CancelQuestioned
        End If
    End Sub

End Class
