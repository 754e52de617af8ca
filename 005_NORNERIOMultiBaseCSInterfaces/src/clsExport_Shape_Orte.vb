' Exports a chosen set of places, given by GUID, either into a GeoPackage or into shapefiles,
' sorting each place geometry into separate point, line and polygon feature sets. A caller sets
' FileName, Places, Properties and EPSG, then calls StartExport to check the target and open an
' optional progress form. It then calls DoExport, which builds the attribute columns, queries the
' places in batches through clsOrte and turns each row into a feature in AddDatasetToFeatureSet.
' StopExport then writes every non-empty feature set. WorkState is shared with the progress form's
' cancel handler and decides whether WorkDone or WorkCanceled is raised; source geometries are
' treated as EPSG 4326 and reprojected when EPSG differs.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Text
Imports DotSpatial.Data
Imports System.IO
Imports NORNERIO.Standard.Components.Forms
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.GIS

Friend Class clsExport_Shape_Orte

#Region "Member"

    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    ''' <summary>
    ''' Holds the GeoPackage writer only while SaveFeatureSetToGeoPackage runs, so the cancel
    ''' handler can set CancelRequested on the write in progress; it is Nothing at all other times.
    ''' </summary>
    Private _GeoPackage As clsGeoPackage = Nothing

    ''' <summary>
    ''' The extension of this path picks the output format everywhere in the class: ".gpkg" means
    ''' GeoPackage, and any other extension is written as shapefile.
    ''' </summary>
    Private _FileName As String = ("")
    ''' <summary>
    ''' GUIDs of the places to export; its Count becomes NumToWork and the progress maximum.
    ''' </summary>
    Private _Places As clsGUIDCollection = Nothing
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' The three sets are created anew by each DoExport run and all get the same column layout from
    ''' AddFieldsToFeatureSet, so a feature of any geometry kind can take every selected attribute.
    ''' </summary>
    Private _FeatureSet_Points As FeatureSet = Nothing
    Private _FeatureSet_Lines As FeatureSet = Nothing
    Private _FeatureSet_Polygons As FeatureSet = Nothing

#End Region

#Region "Properties"

    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' When False, StartExport opens no form, so _Progress stays Nothing and the form offers no way
    ''' to cancel.
    ''' </summary>
    Public Property ShowProgress As Boolean = True
    ''' <summary>
    ''' Target coordinate system; with the default 4326 no reprojection takes place. The value is
    ''' also written into "EPSG" attribute fields and into the .prj file of shapefiles.
    ''' </summary>
    Public Property EPSG As Int32 = 4326
    ''' <summary>
    ''' Must be set before StartExport for GeoPackage targets and before DoExport in every case,
    ''' because the layer name, the field list and IsUseVerwendung are read from it without a null
    ''' check.
    ''' </summary>
    Public Property Properties As clsExport_Shape_Orte_Properties = Nothing

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            ' Trimmed so the extension checks made later through GetExtension see no trailing
            ' blanks; assigning Nothing throws, because Trim is called on it.
            _FileName = Value.Trim
        End Set
    End Property

    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property

    Public Property Places() As clsGUIDCollection
        Get
            Return _Places
        End Get
        Set(ByVal Value As clsGUIDCollection)
            _Places = Value
        End Set
    End Property

    ''' <summary>
    ''' NoWork means idle, InProgress is set by DoExport, and CancelQuestioned is set by the cancel
    ''' handler. The export loops only look at it at fixed checkpoints, so a cancel takes effect at
    ''' the next checkpoint and not at once.
    ''' </summary>
    Public Property WorkState() As clsEnums.eExportState = clsEnums.eExportState.NoWork

    Public ReadOnly Property NumToWork() As Integer
        Get
            Return _NumToWork
        End Get
    End Property

    ''' <summary>
    ''' Counts only rows that actually became a feature. Rows without GUID or geometry, rows that
    ''' fail to reproject and rows of unsupported type are skipped, so this can stay below
    ''' NumToWork.
    ''' </summary>
    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property

#End Region

#Region "Allgemeine Funktionen"

    ''' <summary>
    ''' Places starts as an empty collection bound to the application, so StartExport reports "no
    ''' data" until GUIDs are added.
    ''' </summary>
    Public Sub New(Application As BaseClasses.clsApplication)
        _App = Application
        _Places = New clsGUIDCollection(_App)
    End Sub

#End Region

#Region "Export"

    ''' <summary>
    ''' WithEvents routes the form's CancelClicked to _Progress_CancelClicked; the field is Nothing
    ''' when ShowProgress is False or once the form has been closed.
    ''' </summary>
    Private WithEvents _Progress As frmProgress = Nothing
    Private _DatasetType As clsOrte.eDatasetTyp = clsOrte.eDatasetTyp.tblOrte

    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0

    ''' <summary>
    ''' Only validates the target and prepares progress; no feature is written here. True means
    ''' DoExport may be called. The call is refused while an export is still marked as running.
    ''' </summary>
    Public Function StartExport() As Boolean

        If WorkState <> clsEnums.eExportState.NoWork Then Return False ' Arbeit läuft gerade

        ' The extension is lower-cased, so ".GPKG" counts as a GeoPackage. Extensions other than
        ' the two listed pass without checks and are later written as shapefile.
        Select Case System.IO.Path.GetExtension(FileName).Trim.ToLower
            Case ".gpkg"

                ' GeoPackages are refused on network drives, whereas shapefiles are written there
                ' by way of a local temporary file in SaveFeatureSetToShape.
                If IsOnNetworkDrive(FileName) Then
                    System.Windows.Forms.MessageBox.Show("Der Export von GeoPackages auf Netzlaufwerke ist nicht möglich.", Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    Return False
                End If

                If Me.Properties.Geopackage_LayerName.Trim = "" Then
                    System.Windows.Forms.MessageBox.Show("Es wurde kein Layername für den Export angegeben.", Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    Return False
                Else
                    ' The upper-cased first character must have a code from 65 to 90, that is A to
                    ' Z. For example "orte" becomes "O" (79) and passes, "7orte" (55) is rejected,
                    ' and letters outside A to Z are rejected as well.
                    If Asc(Me.Properties.Geopackage_LayerName.Substring(0, 1).ToUpper) < 65 Or Asc(Me.Properties.Geopackage_LayerName.Substring(0, 1).ToUpper) > 90 Then
                        System.Windows.Forms.MessageBox.Show("Der Layername für den Export muss mit einem Buchstaben beginnen.", Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If

            Case ".shp"

                ' Removes the three suffixed shapefiles that a split export would create, so
                ' results of an earlier run cannot mix with this one; any failed delete aborts the
                ' start. The unsuffixed FileName itself is not removed here.
                If Not Standard.GIS.clsFunctions.DeleteShapeFile(Path.GetDirectoryName(FileName) & "\" & Path.GetFileNameWithoutExtension(FileName) & "_LIN.shp") Then Return False
                If Not Standard.GIS.clsFunctions.DeleteShapeFile(Path.GetDirectoryName(FileName) & "\" & Path.GetFileNameWithoutExtension(FileName) & "_PKT.shp") Then Return False
                If Not Standard.GIS.clsFunctions.DeleteShapeFile(Path.GetDirectoryName(FileName) & "\" & Path.GetFileNameWithoutExtension(FileName) & "_PLY.shp") Then Return False

        End Select

        ' Set before the emptiness check, so an empty selection leaves NumToWork at 0 and returns
        ' False after the message.
        _NumToWork = _Places.Count
        _NumWorkDone = 0

        If _NumToWork = 0 Then

            System.Windows.Forms.MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)

            Return False

        Else

            If _ShowProgress Then

                _Progress = New frmProgress(False)

                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    ' Matches the one-per-feature increments of _NumWorkDone in
                    ' AddDatasetToFeatureSet.
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Orte werden exportiert... Bitte warten..."
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With

                ' Lets the freshly shown form paint before DoExport starts its long-running work.
                System.Windows.Forms.Application.DoEvents()

            End If

            Return True

        End If

    End Function

    ''' <summary>
    ''' Opens a new GeoPackage writer for every layer, so several layers can be added one after
    ''' another to the same file. The Finally block disposes the writer and clears the field even
    ''' when AddFeatureSet throws, which keeps the cancel handler away from a disposed writer.
    ''' </summary>
    Private Sub SaveFeatureSetToGeoPackage(ByVal oFeatureSet As FeatureSet, ByVal sFileName As String, ByVal sLayerName As String, ByVal ProgressInfoText As String)

        _GeoPackage = New clsGeoPackage(sFileName)
        Try
            ' _Progress is handed on so the writer can show ProgressInfoText; it is Nothing when
            ' no form is open.
            _GeoPackage.AddFeatureSet(oFeatureSet, EPSG, sLayerName, _Progress, ProgressInfoText)
        Finally
            _GeoPackage.Dispose()
            _GeoPackage = Nothing
        End Try

        ' Clearing oFeatureSet only clears this ByVal copy; the caller's field still points to the
        ' disposed set, so each set can be saved only once per DoExport run.
        If oFeatureSet IsNot Nothing Then
            oFeatureSet.Close()
            oFeatureSet.Dispose()
            oFeatureSet = Nothing
        End If

        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Shrinks text field widths to their content, saves the set, writes a .prj for the target
    ''' EPSG, and then closes and disposes the set.
    ''' </summary>
    Private Sub SaveFeatureSetToShape(ByVal oFeatureSet As FeatureSet, ByVal sFileName As String, ByVal DeleteFile As Boolean)

        Dim oCoordinaten As clsCoordinateSystem

        ' For each text column, the longest value across all rows sets the field width. For
        ' example, the values "Wald" and "Bachlauf" give 8. A column whose values are all empty
        ' keeps its width, and so does one whose longest value exceeds 254, the limit this code
        ' keeps for text fields.
        For Each oFeld As Field In oFeatureSet.DataTable.Columns
            If oFeld.DataType = Type.GetType("System.String") Then
                Dim mMaxLength As Int32 = 0
                For Each oRow As DataRow In oFeatureSet.DataTable.Rows
                    ' DBNull values turn into "" through ToString and count as length 0.
                    Dim lLength As Integer = oRow.Item(oFeld.ColumnName).ToString.Length
                    If lLength > mMaxLength Then mMaxLength = lLength
                Next
                If mMaxLength > 0 Then
                    If mMaxLength <= 254 Then ' Max. Feldbreite zuweisen
                        oFeld.Length = CByte(mMaxLength)
                        oFeld.MaxLength = mMaxLength
                    End If
                End If
            End If
        Next


        ' On a network drive the set is first saved to a local temporary shapefile and then moved
        ' to sFileName, while the .prj is written straight at the final location.
        If IsOnNetworkDrive(sFileName) Then

            Dim oFileFunctions As New NORNERIO.Standard.BaseClasses.clsFileFunctions
            Dim sTempPath As String = ""
            Dim sTempFileName As String = ""

            ' The folder ends up in sTempPath; a trailing backslash is added before it is joined
            ' with the returned file name.
            sTempFileName = oFileFunctions.GetTempFileName(".shp", sTempPath, False)
            If Not sTempPath.EndsWith("\") Then sTempPath = sTempPath & "\"
            sTempFileName = sTempPath & sTempFileName

            oFeatureSet.SaveAs(sTempFileName, True)

            ' Koordinatensystem des Outputs als *.PRJ schreiben
            oCoordinaten = New clsCoordinateSystem(Me.EPSG)
            ' A .prj is written only when the coordinate system resolves to a positive EPSG code.
            ' Any existing .prj is deleted first so no stale projection stays next to the new
            ' data.
            If oCoordinaten.EPSG > 0 Then
                If File.Exists(Path.ChangeExtension(sFileName, ".prj")) Then File.Delete(Path.ChangeExtension(sFileName, ".prj"))
                oCoordinaten.WritePRJFile(sFileName)
            End If

            ' The move happens only when the temporary .shp was actually written.
            If File.Exists(sTempFileName) Then Standard.GIS.clsFunctions.MoveShapeFile(sTempFileName, sFileName)
        Else

            oFeatureSet.SaveAs(sFileName, True)

            ' Koordinatensystem des Outputs als *.PRJ schreiben
            oCoordinaten = New clsCoordinateSystem(Me.EPSG)
            If oCoordinaten.EPSG > 0 Then
                If File.Exists(Path.ChangeExtension(sFileName, ".prj")) Then File.Delete(Path.ChangeExtension(sFileName, ".prj"))
                oCoordinaten.WritePRJFile(sFileName)
            End If

        End If


        If oFeatureSet IsNot Nothing Then
            oFeatureSet.Close()
            oFeatureSet.Dispose()
            oFeatureSet = Nothing
        End If

        ' When set, the shapefile that was just written is removed again.
        If DeleteFile Then
            If File.Exists(sFileName) Then Standard.GIS.clsFunctions.DeleteShapeFile(sFileName)
        End If

    End Sub

    ' ========================================================================================================
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean

        ' Set when at least two of the three sets have features. Each non-empty set then goes to
        ' its own suffixed layer or file (_PKT, _LIN, _PLY); with a single geometry kind, that set
        ' uses the plain layer name or FileName. Example: 3 points, 0 lines and 2 polygons give
        ' _PKT and _PLY, while 5 lines alone give FileName itself.
        Dim WriteOutThreeFiles As Boolean = False

        ' The cancel path ends here before anything is written; the caller then resets WorkState
        ' and raises WorkCanceled.
        If DeleteFile Then Return True

        If _FeatureSet_Points.Features.Count > 0 AndAlso _FeatureSet_Lines.Features.Count > 0 Then WriteOutThreeFiles = True
        If _FeatureSet_Points.Features.Count > 0 AndAlso _FeatureSet_Polygons.Features.Count > 0 Then WriteOutThreeFiles = True
        If _FeatureSet_Lines.Features.Count > 0 AndAlso _FeatureSet_Polygons.Features.Count > 0 Then WriteOutThreeFiles = True

        ' Points are always written first if present, because no cancel check comes before them.
        If _FeatureSet_Points.Features.Count > 0 Then
            Select Case Path.GetExtension(FileName).Trim.ToLower
                Case ".gpkg"

                    If WriteOutThreeFiles Then
                        SaveFeatureSetToGeoPackage(_FeatureSet_Points, FileName, Me.Properties.Geopackage_LayerName & "_PKT", "Punkte werden in Geo-Package geschrieben... Bitte warten...")
                    Else
                        SaveFeatureSetToGeoPackage(_FeatureSet_Points, FileName, Me.Properties.Geopackage_LayerName, "Punkte werden in Geo-Package geschrieben... Bitte warten...")
                    End If

                Case Else

                    If WriteOutThreeFiles Then
                        SaveFeatureSetToShape(_FeatureSet_Points, Path.GetDirectoryName(FileName) & "\" & Path.GetFileNameWithoutExtension(FileName) & "_PKT.shp", DeleteFile)
                    Else
                        SaveFeatureSetToShape(_FeatureSet_Points, Path.GetDirectoryName(FileName) & "\" & Path.GetFileName(FileName), DeleteFile)
                    End If

            End Select
        End If

        ' If a cancel was confirmed while an earlier set was being written, the lines and polygons
        ' are skipped. Sets already written stay on disk.
        If _WorkState <> clsEnums.eExportState.CancelQuestioned AndAlso _FeatureSet_Lines.Features.Count > 0 Then
            Select Case Path.GetExtension(FileName).Trim.ToLower
                Case ".gpkg"

                    If WriteOutThreeFiles Then
                        SaveFeatureSetToGeoPackage(_FeatureSet_Lines, FileName, Me.Properties.Geopackage_LayerName & "_LIN", "Linien werden in Geo-Package geschrieben... Bitte warten...")
                    Else
                        SaveFeatureSetToGeoPackage(_FeatureSet_Lines, FileName, Me.Properties.Geopackage_LayerName, "Linien werden in Geo-Package geschrieben... Bitte warten...")
                    End If

                Case Else

                    If WriteOutThreeFiles Then
                        SaveFeatureSetToShape(_FeatureSet_Lines, Path.GetDirectoryName(FileName) & "\" & Path.GetFileNameWithoutExtension(FileName) & "_LIN.shp", DeleteFile)
                    Else
                        SaveFeatureSetToShape(_FeatureSet_Lines, Path.GetDirectoryName(FileName) & "\" & Path.GetFileName(FileName), DeleteFile)
                    End If

            End Select
        End If

        If _WorkState <> clsEnums.eExportState.CancelQuestioned AndAlso _FeatureSet_Polygons.Features.Count > 0 Then
            Select Case Path.GetExtension(FileName).Trim.ToLower
                Case ".gpkg"

                    If WriteOutThreeFiles Then
                        SaveFeatureSetToGeoPackage(_FeatureSet_Polygons, FileName, Me.Properties.Geopackage_LayerName & "_PLY", "Flächen werden in Geo-Package geschrieben... Bitte warten...")
                    Else
                        SaveFeatureSetToGeoPackage(_FeatureSet_Polygons, FileName, Me.Properties.Geopackage_LayerName, "Flächen werden in Geo-Package geschrieben... Bitte warten...")
                    End If

                Case Else

                    If WriteOutThreeFiles Then
                        SaveFeatureSetToShape(_FeatureSet_Polygons, Path.GetDirectoryName(FileName) & "\" & Path.GetFileNameWithoutExtension(FileName) & "_PLY.shp", DeleteFile)
                    Else
                        SaveFeatureSetToShape(_FeatureSet_Polygons, Path.GetDirectoryName(FileName) & "\" & Path.GetFileName(FileName), DeleteFile)
                    End If

            End Select
        End If

        ' Closes the form only on the normal path; the cancel handler closes and disposes it
        ' itself.
        If _Progress IsNot Nothing Then _Progress.CloseProgress()
        _Progress = Nothing

        System.Windows.Forms.Application.DoEvents()

        System.GC.Collect()

        Return True

    End Function

    ' ========================================================================================================
    Private Function AddFieldsToFeatureSet() As Boolean

        ' A field becomes a column when it is either a standard field or visible. Each column is
        ' created three times because an ADO.NET column object can belong to only one DataTable.
        ' GeoPackage targets get DataTableColumn and shapefiles get ShapeField, which matches the
        ' DataColumnFieldName or ShapeFieldName chosen later in AddDatasetToFeatureSet.
        Properties.ShapeFieldList.RefreshFieldNames()
        For lCount As Integer = 0 To Properties.ShapeFieldList.Count - 1
            If Properties.ShapeFieldList.Item(lCount).IsStandardField Or Properties.ShapeFieldList.Item(lCount).IsVisible Then
                Select Case Path.GetExtension(FileName).Trim.ToLower
                    Case ".gpkg"
                        _FeatureSet_Points.DataTable.Columns.Add(Properties.ShapeFieldList.Item(lCount).DataTableColumn("", Nothing))
                        _FeatureSet_Lines.DataTable.Columns.Add(Properties.ShapeFieldList.Item(lCount).DataTableColumn("", Nothing))
                        _FeatureSet_Polygons.DataTable.Columns.Add(Properties.ShapeFieldList.Item(lCount).DataTableColumn("", Nothing))

                    Case Else
                        _FeatureSet_Points.DataTable.Columns.Add(Properties.ShapeFieldList.Item(lCount).ShapeField("", Nothing))
                        _FeatureSet_Lines.DataTable.Columns.Add(Properties.ShapeFieldList.Item(lCount).ShapeField("", Nothing))
                        _FeatureSet_Polygons.DataTable.Columns.Add(Properties.ShapeFieldList.Item(lCount).ShapeField("", Nothing))

                End Select
            End If
        Next

        ' DoExport copies this value into clsOrte.DatasetTyp before each batch query.
        _DatasetType = clsOrte.eDatasetTyp.tblOrte

        Return True

    End Function

    ' ========================================================================================================
    Private Function AddDatasetToFeatureSet(ByVal oOrte As clsOrte) As Boolean

        ' Turns every row of one batch query into a feature. For each row it gets the geometry,
        ' optionally computes area and length, reprojects, sorts by geometry type, and then fills
        ' each column from one of four data sources. It returns False only when the dataset is
        ' Nothing and True otherwise, including after a cancel, so the caller has to check
        ' WorkState.
        Dim oFeature As IFeature
        Dim oGeometry As Geometry = Nothing
        Dim oFundpunkt As BaseClasses.clsFundpunkt
        Dim oShpField As BaseClasses.clsShapeField
        Dim oDataset_ShpDatas As System.Data.DataSet ' BaseClasses.clsOrtShapeDatas().Dataset
        Dim oOrtsDetails As clsOrtShapeDatas
        Dim oOrte_Dataset As BaseClasses.clsOrt

        Dim sTemp As String

        Dim oDataset As System.Data.DataSet
        Dim oDatasetRow As DataRow

        Dim lGUID_Datenfeld As String

        ' -1 means "not computed"; both are reset for every row so a value never carries over to
        ' the next place.
        Dim AreaValue As Double = -1
        Dim LengthValue As Double = -1
        ' Once True it stays True for the rest of the batch; while False, the field list is
        ' checked again on each row.
        Dim ReadAreaAndLength As Boolean = False


        Dim GeoFieldName As String = ""


        oDataset = oOrte.Dataset

        If oDataset Is Nothing Then
            Return False
        Else
            For Each oRow As DataRow In oDataset.Tables(0).Rows

                oGeometry = Nothing
                oFundpunkt = Nothing
                oDataset_ShpDatas = Nothing
                oFeature = Nothing

                ' Rows with a null or empty GUID_Ort are skipped without being counted.
                If NZ(oRow.Item("GUID_Ort"), "").ToString = "" Then
                    ' Kein Datenfeld
                Else

                    lGUID_Datenfeld = oRow.Item("GUID_Ort").ToString

                    ' A cancel found in the middle of a batch ends the whole export:
                    ' StopExport(True) writes nothing, WorkState returns to NoWork, and DoExport
                    ' sees NoWork after this call and returns.
                    If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                        StopExport(True)
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkCanceled()
                        Return True
                    End If

                    ' Stored WKB is preferred; any non-null, non-blank value is decoded before the
                    ' per-place lookup below is tried.
                    If NZ(oRow.Item("WKB"), "").ToString.Trim <> "" Then
                        ' Geometrie aus binärem Feld auslesen
                        oGeometry = BaseClasses.clsFunctions.BinaryToGeometry(oRow.Item("WKB"))
                    End If

                    ' Geometrie noch nicht ausgelesen?
                    If oGeometry Is Nothing Then

                        ' Only these three type codes fall back to loading the place itself; any
                        ' other code leaves the geometry Nothing, and the row is skipped.
                        Select Case NZ(oRow.Item("Geometrietyp"), "").ToString.Trim
                            Case "1" ' Polygon

                                ' Wenn kein Datenfeld, dann ermitteln
                                oOrte_Dataset = New clsOrt(_App, lGUID_Datenfeld, False)
                                oGeometry = oOrte_Dataset.Geometry

                            Case "3" ' Linie
                                ' Wenn kein Datenfeld, dann ermitteln
                                oOrte_Dataset = New clsOrt(_App, lGUID_Datenfeld, False)
                                oGeometry = oOrte_Dataset.Geometry

                            Case "5" ' Punkt
                                ' Wenn kein Datenfeld, dann ermitteln
                                oOrte_Dataset = New clsOrt(_App, lGUID_Datenfeld, False)
                                oGeometry = oOrte_Dataset.Geometry

                        End Select
                    End If

                    ' Rows without a geometry produce no feature and do not advance NumWorkDone.
                    If oGeometry Is Nothing Then Continue For

                    AreaValue = -1
                    LengthValue = -1

                    ' Area and length are only computed when an Area or Length field from the
                    ' place data is visible, which saves a geometry calculation on every row
                    ' otherwise.
                    If ReadAreaAndLength = False Then

                        If Properties.ShapeFieldList.GetFieldIndex("Area", clsShapeField.eDataSourceType.OrtsDaten) > -1 Then
                            If Properties.ShapeFieldList.Item(Properties.ShapeFieldList.GetFieldIndex("Area", clsShapeField.eDataSourceType.OrtsDaten)).IsVisible = True Then
                                ReadAreaAndLength = True
                            End If
                        End If

                        If ReadAreaAndLength = False Then

                            If Properties.ShapeFieldList.GetFieldIndex("Length", clsShapeField.eDataSourceType.OrtsDaten) > -1 Then
                                If Properties.ShapeFieldList.Item(Properties.ShapeFieldList.GetFieldIndex("Length", clsShapeField.eDataSourceType.OrtsDaten)).IsVisible = True Then
                                    ReadAreaAndLength = True
                                End If
                            End If

                        End If

                    End If

                    If ReadAreaAndLength = True Then
                        ' Computed before reprojection, while the geometry is still treated as
                        ' EPSG 4326.
                        _App.NetObjects.GISFunctions.GetAreaAndLength(oGeometry, 4326, AreaValue, LengthValue)
                    End If

                    ' A failed projection drops the row silently, with no feature and no count.
                    If EPSG <> 4326 Then

                        If Application.NetObjects.Projection.ProjectGeometry(oGeometry, 4326, EPSG) = False Then
                            ' Error vorhanden -> Daten können nicht in transformiert werden
                            Continue For
                        End If

                    End If

                    ' The feature is created before any attribute is set, so its DataRow already
                    ' exists for the field loop. Geometry types other than these six, such as
                    ' collections, are skipped.
                    Select Case oGeometry.OgcGeometryType
                        '2 = linestring
                        '5 = multilinestring
                        Case NetTopologySuite.Geometries.OgcGeometryType.LineString, NetTopologySuite.Geometries.OgcGeometryType.MultiLineString
                            oFeature = _FeatureSet_Lines.AddFeature(oGeometry)

                            '4 = multipoint
                            '1 = point
                        Case NetTopologySuite.Geometries.OgcGeometryType.Point, NetTopologySuite.Geometries.OgcGeometryType.MultiPoint
                            oFeature = _FeatureSet_Points.AddFeature(oGeometry)

                            '3 = polygon
                            '6 = multipolygon
                        Case NetTopologySuite.Geometries.OgcGeometryType.Polygon, NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon
                            oFeature = _FeatureSet_Polygons.AddFeature(oGeometry)

                        Case Else
                            Continue For
                    End Select

                    ' Runs over all configured fields, not only the exported ones; a field without
                    ' a matching column in the feature's table is skipped.
                    For fc As Integer = 0 To Properties.ShapeFieldList.Count - 1 ' Feldinhalt(e) aufteilen
                        oShpField = Properties.ShapeFieldList.Item(fc)

                        ' Column names differ by target and must match the ones
                        ' AddFieldsToFeatureSet used.
                        Select Case Path.GetExtension(FileName).Trim.ToLower
                            Case ".gpkg"
                                GeoFieldName = oShpField.DataColumnFieldName
                            Case Else
                                GeoFieldName = oShpField.ShapeFieldName
                        End Select

                        Select Case oShpField.DataSourceType

                            Case clsShapeField.eDataSourceType.OrtsDaten

                                If oShpField.IsVisible = False And oShpField.IsStandardField = False Then Continue For
                                If oFeature.DataRow.Table.Columns.Contains(GeoFieldName) = False Then Continue For

                                Select Case oShpField.FieldName.Trim.ToLower
                                    Case "MTB".ToLower, "MTBQ".ToLower, "Raster".ToLower ' Sinnlose Felder, welche nicht in DB aufgenommen wurden...

                                        ' The stored value is copied when it is numeric. Otherwise
                                        ' the value is derived from the xWGS84/yWGS84 columns, and
                                        ' only when both of them are numeric. The clsFundpunkt
                                        ' instance is reused for MTB, MTBQ and Raster within one
                                        ' row and reset for each row.
                                        If IsNumber(NZ(oRow.Item(oShpField.FieldName), "")) = False Then
                                            If IsNumber(NZ(oRow.Item("xWGS84").ToString, "")) AndAlso IsNumber(NZ(oRow.Item("yWGS84").ToString, "")) Then

                                                If oFundpunkt Is Nothing Then
                                                    oFundpunkt = New BaseClasses.clsFundpunkt
                                                End If

                                                oFundpunkt.SetNewFundpunkt(CDbl_DE(NZ(oRow.Item("xWGS84").ToString, 0)), CDbl_DE(NZ(oRow.Item("yWGS84").ToString, 0)), 4326)

                                                Select Case Properties.ShapeFieldList.Item(fc).FieldName
                                                    Case "MTB"
                                                        oFeature.DataRow(GeoFieldName) = NZ(oFundpunkt.TK25Raster, DBNull.Value)
                                                    Case "MTBQ"
                                                        oFeature.DataRow(GeoFieldName) = NZ(oFundpunkt.TK25Quadrant, DBNull.Value)
                                                    Case "Raster"
                                                        oFeature.DataRow(GeoFieldName) = NZ(oFundpunkt.TK25RasterValue(4), DBNull.Value)

                                                End Select
                                            Else
                                                ' Keine Daten
                                                oFeature.DataRow(GeoFieldName) = DBNull.Value

                                            End If
                                        Else
                                            ' Wert aus Datensatz übernehmen
                                            oFeature.DataRow(GeoFieldName) = NZ(oRow.Item(oShpField.FieldName), DBNull.Value)
                                        End If

                                    Case Else

                                        ' The EPSG field always gets the target EPSG, not any
                                        ' stored value.
                                        If "EPSG".ToLower = oShpField.FieldName.Trim.ToLower Then
                                            oFeature.DataRow(GeoFieldName) = EPSG
                                        Else

                                            Select Case oShpField.ShapeFieldType

                                                Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField

                                                    ' A Boolean source column written to an integer
                                                    ' field maps "1", "ja", "true" and "wahr" to 1, and
                                                    ' anything else, including null, to 0. For example,
                                                    ' a True value gives "true" after lower-casing and
                                                    ' so 1.
                                                    If CType(oRow.Table.Columns(oShpField.FieldName), DataColumn).DataType.Name.ToString.Trim.ToLower = "Boolean".ToLower Then
                                                        Select Case NZ(oRow.Item(oShpField.FieldName), "").ToString.Trim.ToLower

                                                            Case "1", "ja", "true", "wahr"
                                                                oFeature.DataRow(GeoFieldName) = 1

                                                            Case Else
                                                                oFeature.DataRow(GeoFieldName) = 0

                                                        End Select
                                                    Else
                                                        ' Values that are not numeric leave the cell unset
                                                        ' instead of failing the conversion.
                                                        If IsNumber(NZ(oRow.Item(oShpField.FieldName), "")) Then
                                                            oFeature.DataRow(GeoFieldName) = NZ(oRow.Item(oShpField.FieldName), DBNull.Value)
                                                        End If
                                                    End If

                                                Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField


                                                    Select Case oShpField.FieldName.Trim.ToLower


                                                        Case "Area".ToLower
                                                            ' A stored area wins; only when it is null is the
                                                            ' computed value used. Example: stored null and a
                                                            ' computed 1250.5 give 1250.5; when neither Area nor
                                                            ' Length is visible, AreaValue stays -1 and the cell
                                                            ' becomes DBNull.
                                                            If NZ(oRow.Item(oShpField.FieldName), DBNull.Value) Is DBNull.Value Then
                                                                If AreaValue > -1 Then
                                                                    oFeature.DataRow(GeoFieldName) = AreaValue
                                                                Else
                                                                    oFeature.DataRow(GeoFieldName) = DBNull.Value
                                                                End If
                                                            Else
                                                                If IsNumber(NZ(oRow.Item(oShpField.FieldName), "")) Then
                                                                    oFeature.DataRow(GeoFieldName) = NZ(oRow.Item(oShpField.FieldName), DBNull.Value)
                                                                End If
                                                            End If

                                                        Case "Length".ToLower
                                                            If NZ(oRow.Item(oShpField.FieldName), DBNull.Value) Is DBNull.Value Then
                                                                If LengthValue > -1 Then
                                                                    oFeature.DataRow(GeoFieldName) = LengthValue
                                                                Else
                                                                    oFeature.DataRow(GeoFieldName) = DBNull.Value
                                                                End If
                                                            Else
                                                                If IsNumber(NZ(oRow.Item(oShpField.FieldName), "")) Then
                                                                    oFeature.DataRow(GeoFieldName) = NZ(oRow.Item(oShpField.FieldName), DBNull.Value)
                                                                End If
                                                            End If

                                                        Case Else
                                                            If IsNumber(NZ(oRow.Item(oShpField.FieldName), "")) Then
                                                                oFeature.DataRow(GeoFieldName) = NZ(oRow.Item(oShpField.FieldName), DBNull.Value)
                                                            End If

                                                    End Select

                                                Case Else
                                                    ' For GUID fields, braces are stripped and
                                                    ' 36-character values are normalised through
                                                    ' FormatGUID_Std; a braced value of 38 characters
                                                    ' becomes 36 before formatting. Every text is cut to
                                                    ' 254 characters.
                                                    sTemp = NZ(oRow.Item(oShpField.FieldName), "").ToString

                                                    If oShpField.FieldName.ToUpper.Contains("GUID") Then
                                                        sTemp = sTemp.Replace("{", "").Replace("}", "")
                                                        If sTemp.Length = 36 Then
                                                            sTemp = FormatGUID_Std(sTemp)
                                                        End If
                                                    End If

                                                    If sTemp.Length > 254 Then sTemp = sTemp.Substring(0, 254)

                                                    Select Case IO.Path.GetExtension(FileName).Trim.ToLower
                                                        Case ".gpkg"
                                                            ' Blank text is stored as DBNull in a GeoPackage,
                                                            ' while shapefiles keep the empty string.
                                                            If sTemp.Trim = "" Then
                                                                oFeature.DataRow(GeoFieldName) = DBNull.Value
                                                            Else
                                                                oFeature.DataRow(GeoFieldName) = sTemp
                                                            End If
                                                        Case Else
                                                            oFeature.DataRow(GeoFieldName) = sTemp
                                                    End Select

                                            End Select
                                        End If
                                End Select

                            ' Unlike the place data fields, fields from this source are exported
                            ' only when visible; being a standard field is not enough.
                            Case clsShapeField.eDataSourceType.OrtsDetails

                                ' Daten aus Datenbank
                                If lGUID_Datenfeld.Trim = "" Then Continue For
                                If oShpField.IsVisible = False Then Continue For
                                If oFeature.DataRow.Table.Columns.Contains(GeoFieldName) = False Then Continue For

                                ' Gibt es den Wert überhaupt zu jedem Datenfeld
                                sTemp = oOrte.Details.Value_OrtsDetail(lGUID_Datenfeld, oShpField.FieldName)

                                If sTemp.Trim <> "" Then
                                    Select Case oShpField.ShapeFieldType
                                        Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                                            If IsNumber(sTemp) Then
                                                oFeature.DataRow(GeoFieldName) = CInt(sTemp)
                                            End If
                                        Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                            If IsNumber(sTemp) Then
                                                ' Dots are turned into commas before CDbl_DE, so
                                                ' "3.5" and "3,5" reach it in the same form.
                                                oFeature.DataRow(GeoFieldName) = CDbl_DE(sTemp.Replace(".", ","))
                                            End If
                                        Case Else
                                            If sTemp.Length > 254 Then sTemp = sTemp.Substring(0, 254)
                                            oFeature.DataRow(GeoFieldName) = NZ(sTemp, "")
                                    End Select
                                End If

                            ' The shape data of a place is loaded once per row, on the first field
                            ' that needs it, and is reused for that row's remaining fields.
                            Case clsShapeField.eDataSourceType.ShapeData

                                If oShpField.IsVisible = False Then Continue For
                                If oFeature.DataRow.Table.Columns.Contains(GeoFieldName) = False Then Continue For

                                If oDataset_ShpDatas Is Nothing Then
                                    oOrtsDetails = New clsOrtShapeDatas(_App, oRow.Item("GUID_Ort").ToString)
                                    oDataset_ShpDatas = oOrtsDetails.Dataset(oRow.Item("GUID_Ort").ToString)
                                End If
                                For Each oDatasetRow In oDataset_ShpDatas.Tables(0).Rows
                                    ' The first row whose FieldName matches supplies the value;
                                    ' Exit For ignores any later duplicates.
                                    If NZ(oDatasetRow.Item("FieldName"), "") = oShpField.FieldName Then

                                        ' Passenden Detailwert auslesen...
                                        sTemp = NZ(oDatasetRow.Item("Wert"), "").ToString

                                        ' Inhalt auswerten
                                        Select Case oShpField.ShapeFieldType
                                            Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                                                If IsNumber(sTemp) Then
                                                    oFeature.DataRow(GeoFieldName) = CInt(sTemp)
                                                End If

                                            Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                                If IsNumber(sTemp) Then
                                                    oFeature.DataRow(GeoFieldName) = CDbl_DE(sTemp.Replace(".", ","))
                                                End If

                                            Case Else
                                                If sTemp.Length > 254 Then sTemp = sTemp.Substring(0, 254)
                                                oFeature.DataRow(GeoFieldName) = NZ(sTemp, "")

                                        End Select

                                        Exit For

                                    End If
                                Next

                            ' These values are computed from the exported geometry, so they are in
                            ' target EPSG coordinates after any reprojection.
                            Case clsShapeField.eDataSourceType.OtherData

                                If oShpField.IsVisible = False And oShpField.IsStandardField = False Then Continue For
                                If oFeature.DataRow.Table.Columns.Contains(GeoFieldName) = False Then Continue For

                                Select Case oShpField.FieldName
                                    Case "xCenter"
                                        ' A single-point geometry uses its own coordinate;
                                        ' otherwise the centroid is used. Example: a line from
                                        ' (0,0) to (2,0) has two points and a centroid x of 1.
                                        If oGeometry.NumPoints = 1 Then
                                            oFeature.DataRow(GeoFieldName) = NZ(oGeometry.Coordinates(0).X, DBNull.Value)
                                        Else
                                            If Not oGeometry.Centroid.IsEmpty Then
                                                oFeature.DataRow(GeoFieldName) = NZ(oGeometry.Centroid.X, DBNull.Value)
                                            End If
                                        End If

                                    Case "yCenter"
                                        If oGeometry.NumPoints = 1 Then
                                            oFeature.DataRow(GeoFieldName) = NZ(oGeometry.Coordinates(0).Y, DBNull.Value)
                                        Else
                                            If Not oGeometry.Centroid.IsEmpty Then
                                                oFeature.DataRow(GeoFieldName) = NZ(oGeometry.Centroid.Y, DBNull.Value)
                                            End If
                                        End If

                                    Case "EPSG"
                                        oFeature.DataRow(GeoFieldName) = EPSG

                                    Case "Ortstypen"

                                        ' Daten aus Datenbank
                                        If lGUID_Datenfeld.Trim = "" Then Continue For
                                        If oShpField.IsVisible = False Then Continue For

                                        ' Gibt es den Wert überhaupt zu jedem Datenfeld
                                        sTemp = oOrte.Ortstypen.Value_OrtsTypen(lGUID_Datenfeld)

                                        If sTemp.Trim <> "" Then
                                            If sTemp.Length > 254 Then sTemp = sTemp.Substring(0, 254)
                                            If oFeature.DataRow.Table.Columns.Contains(GeoFieldName) Then
                                                oFeature.DataRow(GeoFieldName) = sTemp
                                            End If
                                        End If

                                End Select
                        End Select
                    Next
                    ' Counted only here, after a feature and its attributes are in place.
                    _NumWorkDone += 1

                    If Not _Progress Is Nothing Then
                        _Progress.Value = _NumWorkDone
                        System.Windows.Forms.Application.DoEvents()
                    End If

                End If

            Next
        End If

        Return True

    End Function

    ''' <summary>
    ''' Runs the whole export on the current thread and reports the outcome through WorkDone or
    ''' WorkCanceled. Every path shown returns True, so the return value says nothing about success.
    ''' </summary>
    Public Function DoExport() As Boolean

        Dim s As New Text.StringBuilder
        Dim lCount As Int32

        ' While InProgress, StartExport refuses a second start.
        Me._WorkState = clsEnums.eExportState.InProgress

        Dim oOrte As New clsOrte(_App)

        _FeatureSet_Lines = New FeatureSet(FeatureType.Line)
        _FeatureSet_Points = New FeatureSet(FeatureType.Point)
        _FeatureSet_Polygons = New FeatureSet(FeatureType.Polygon)

        Properties.ShapeFieldList.RefreshFieldNames()

        AddFieldsToFeatureSet()

        ' GUIDs are collected into a comma list and one query runs when the list grows past
        ' MaxQueryLength, or at the last GUID. For example, with entries of 40 characters each
        ' including commas and a limit of 1000, the query runs once the 26th entry brings the list
        ' to 1040. A batch can therefore exceed the limit by one entry.
        For lCount = 0 To _Places.Count - 1

            ' Polled once per GUID, so a cancel between batches is noticed even when no query is
            ' running.
            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                StopExport(True)
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return True
            End If
            If s.ToString = "" Then
                s.Append(FormatGUID(_Places.Item(lCount), _App.Database.OLEDBConnection, ",", True))
            Else
                s.Append("," & FormatGUID(_Places.Item(lCount), _App.Database.OLEDBConnection, ",", True))
            End If

            If s.ToString.Length > _App.Database.MaxQueryLength Or lCount = _Places.Count - 1 Then

                ' With IsUseVerwendung set, geometry rows whose ID_Verwendung is -1 are excluded.
                If Properties.IsUseVerwendung Then
                    oOrte.WhereClause = "tblGeometrie.GUID_Ort IN (" & s.ToString & ") AND tblGeometrie.ID_Verwendung <> -1"
                Else
                    oOrte.WhereClause = "tblGeometrie.GUID_Ort IN (" & s.ToString & ")"
                End If

                ' This is always tblOrte here, because AddFieldsToFeatureSet resets it.
                oOrte.DatasetTyp = _DatasetType

                AddDatasetToFeatureSet(oOrte)

                ' AddDatasetToFeatureSet has already handled a cancel and reset the state; nothing
                ' more may be written.
                If Me.WorkState = clsEnums.eExportState.NoWork Then Return True

                ' Emptying the list makes the next append start without a leading comma.
                s.Clear()

            End If
        Next

        ' A cancel confirmed on the last row, or while StopExport writes a GeoPackage layer,
        ' is reported as WorkCanceled.
        If _WorkState = clsEnums.eExportState.CancelQuestioned Then
            StopExport(True)
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkCanceled()
            Return True
        End If

        StopExport()

        ' A cancel confirmed during StopExport is reported as canceled, although the layers
        ' written before it remain on disk.
        If _WorkState = clsEnums.eExportState.CancelQuestioned Then
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkCanceled()
            Return True
        End If

        Me._WorkState = clsEnums.eExportState.NoWork
        RaiseEvent WorkDone()

        Return True

    End Function

#End Region

#Region "Events _Progress"


    ''' <summary>
    ''' Asks for confirmation; answering No leaves the export running unchanged. On Yes it marks the
    ''' cancel for the polling checkpoints, tells a running GeoPackage write to stop, and disposes
    ''' the form. _Progress is set to Nothing so later progress updates and StopExport skip the
    ''' form.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

        Dim iResult As Integer = System.Windows.Forms.MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle,
                                                                  System.Windows.Forms.MessageBoxButtons.YesNo,
                                                                  System.Windows.Forms.MessageBoxIcon.Question)
        If iResult = DialogResult.Yes Then
            WorkState = clsEnums.eExportState.CancelQuestioned
            If (_GeoPackage IsNot Nothing) Then
                _GeoPackage.CancelRequested = True
            End If
            _Progress.CloseProgress()
            _Progress?.CloseProgress()
            _Progress?.Dispose()
            _Progress = Nothing
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub

#End Region

End Class
