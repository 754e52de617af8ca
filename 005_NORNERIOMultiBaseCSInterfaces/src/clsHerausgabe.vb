' Exports records chosen through a wizard into a single ZIP archive. Start opens the database
' connection if needed, shows the wizard and runs one of five DoWork methods chosen by its mode.
' Each DoWork method builds an SQL query from the wizard's settings and collects the matching
' GUID_Daten into a shared GUID collection, in the shape modes only after a point-in-polygon test
' against a WGS84 polygon set. It then hands that collection to writers for an Artenliste Excel
' file, a shapefile or an .mbcex export. Each written file is recorded in a temp-file list that
' CreateZipFile packs into the wizard's output path and then deletes, while a progress form and
' its cancel handler set a flag the row loops read.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Assistents
Imports DotSpatial.Data
Imports NORNERIO.Standard.PDF
Imports System.IO
Imports System.Windows.Forms
Imports System.Text
Imports System.Data.OleDb
Imports NetTopologySuite.Geometries

Public Class clsHerausgabe

    ''' <summary>
    ''' Holds the database, system settings and helper objects; the lazily built helpers below
    ''' capture this instance when they are first created.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Supplies mode, filters, output path and export switches; created anew by each Start call and
    ''' read by the DoWork, filter and writer methods afterwards.
    ''' </summary>
    Private _AssiHerausgabe As frmAssiHerausgabe = Nothing
    ''' <summary>
    ''' Polygon set in WGS84 built by InitFeatureSet; its extent bounds the SQL in the shape modes
    ''' and its features decide IsInFeatureSet.
    ''' </summary>
    Private _FeatureSet As FeatureSet = Nothing
    Private _GroupList As clsGroupList = Nothing
    Private _Export_MBCS As clsExport_MBCS_MultiBaseCS = Nothing
    ''' <summary>
    ''' Declared WithEvents so the CancelClicked handler is attached to each new progress form
    ''' assigned here; set to Nothing whenever the form is closed, which the row loops test before
    ''' stepping it.
    ''' </summary>
    Private WithEvents _ProgressStyle As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
    ''' <summary>
    ''' GUID set shared between the DoWork selection loops and the writers CreateArtenliste,
    ''' CreateShapeFile and CreateMultiBaseFile.
    ''' </summary>
    Private _Export_GUIDs_Daten As clsGUIDCollection
    ''' <summary>
    ''' Every file produced during a run; CreateZipFile packs them by extension and DeleteTempFiles
    ''' removes them from disk and empties the list.
    ''' </summary>
    Private _TempFiles As New List(Of String)
    Private _FFHShapePoints As FeatureSet = Nothing
    Private _FFHShapeLines As FeatureSet = Nothing
    Private _FFHShapePolygons As FeatureSet = Nothing
    ''' <summary>
    ''' Set by the cancel handler and reset by Start; the DoWork row loops stop on it.
    ''' </summary>
    Private _ProgressQueryCancel As Boolean = False

    ''' <summary>
    ''' Replacing the application here does not reach helpers already created by Export_MBCS,
    ''' Export_GUID_Daten or GroupList, which keep the instance they were built with.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    Private ReadOnly Property Export_MBCS As clsExport_MBCS_MultiBaseCS
        Get
            ' Built on first use with fresh default properties; CreateMultiBaseFile sets the
            ' properties it needs on each call before exporting.
            If _Export_MBCS Is Nothing Then
                _Export_MBCS = New clsExport_MBCS_MultiBaseCS(_App)
                _Export_MBCS.Properties = New clsExport_MBCS_MultiBaseCS_Properties
            End If
            Return _Export_MBCS
        End Get
    End Property

    Private ReadOnly Property Export_GUID_Daten As clsGUIDCollection
        Get
            ' Lazily created; every DoWork method clears it before filling it, so its content
            ' belongs to the run that filled it last.
            If _Export_GUIDs_Daten Is Nothing Then _Export_GUIDs_Daten = New clsGUIDCollection(_App)
            Return _Export_GUIDs_Daten
        End Get
    End Property

    ''' <summary>
    ''' Lazily created; CreateArtenliste clears its GUIDs and assigns a new set before each use.
    ''' </summary>
    Private ReadOnly Property GroupList As clsGroupList
        Get
            If _GroupList Is Nothing Then _GroupList = New clsGroupList(_App)
            Return _GroupList
        End Get
    End Property

    ''' <summary>
    ''' Chooses which wizard list GetFilterItems turns into SQL text.
    ''' </summary>
    Private Enum eArtenFilterModus
        ID_Art = 1
        ID_Gruppe = 2
        ID_SpezielleGruppe = 4
        SchutzStatus = 5
        Stoerungsemfindlich = 6
    End Enum

    ''' <summary>
    ''' _FeatureSet stays Nothing until InitFeatureSet builds it in one of the shape modes.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        _FeatureSet = Nothing
    End Sub

    ''' <summary>
    ''' Returns False without doing any work when there is no connection or the wizard is not
    ''' confirmed; otherwise returns the chosen DoWork method's result, and that method can also
    ''' throw after cleaning up.
    ''' </summary>
    Public Function Start() As Boolean

        If _App.Database.OLEDBConnection Is Nothing Then Return False
        ' The DoWork queries all run on this one connection, so it is opened here once rather than
        ' per query.
        If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

        _AssiHerausgabe = New frmAssiHerausgabe(_App)
        If _AssiHerausgabe.ShowDialog <> DialogResult.OK Then Return False

        ' Cleared before the run so a cancel from an earlier run does not stop this one at its
        ' first row.
        _ProgressQueryCancel = False

        ' The Artenliste modes produce the Excel file, the Punktgenau modes shapefile and/or
        ' .mbcex output; all end in CreateZipFile.
        Select Case _AssiHerausgabe.Modus
            Case frmAssiHerausgabe.eModus_Herausgabe.Artenliste_MTB
                Return DoWork_ArtenlisteMTB()
            Case frmAssiHerausgabe.eModus_Herausgabe.Artenliste_Shape
                Return DoWork_ArtenlisteShape()
            Case frmAssiHerausgabe.eModus_Herausgabe.Punktgenau_MTB
                Return DoWork_PunktgenauMTB()
            Case frmAssiHerausgabe.eModus_Herausgabe.Punktgenau_Shape
                Return DoWork_PunktgenauShape()
            Case frmAssiHerausgabe.eModus_Herausgabe.Punktgenau_Shape_Erweitert
                Return DoWork_PunktgenauShapeErweitert()

        End Select

        ' Reached only for a mode none of the cases above matches.
        Return False

    End Function

    ''' <summary>
    ''' Records the path for packaging and later deletion; no caller checks the result.
    ''' </summary>
    Private Function AddTempFile(ByVal FileName As String) As Boolean

        Try

            _TempFiles.Add(FileName)

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Merges one chunk of records into the accumulating shapefile feature set. The target is
    ''' ByRef: on the first call it is Nothing and receives a full copy of the source, which fixes
    ''' the column layout; later calls add each geometry and copy every source column by name, so a
    ''' column missing in the target raises an error and the method returns False, possibly after
    ''' some features were already added.
    ''' </summary>
    Private Function AddFeatureSetToShape(ByVal oFeatureSet As DotSpatial.Data.FeatureSet, ByRef oFeatureSetTarget As DotSpatial.Data.FeatureSet) As Boolean

        Dim oFeatureNew As Feature = Nothing
        Dim oFeatureIn As DotSpatial.Data.IFeature = Nothing

        Try

            If oFeatureSet Is Nothing Then Return False

            If oFeatureSetTarget Is Nothing Then
                oFeatureSetTarget = _App.NetObjects.GISFunctions.CopyFeatureSet(oFeatureSet)
            Else

                ' Each source geometry is wrapped in a new Feature, its geometry added to the
                ' target, and the returned feature's row filled column by column.
                For Each oFeature In oFeatureSet.Features

                    oFeatureNew = New Feature(oFeature.Geometry)
                    oFeatureIn = oFeatureSetTarget.AddFeature(oFeatureNew.Geometry)

                    For Each oColumn In oFeatureSet.DataTable.Columns
                        oFeatureIn.DataRow(oColumn.ColumnName) = oFeature.DataRow(oColumn.ColumnName)
                    Next

                Next

            End If

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Loads the records whose GUID_Daten appear in the given comma-separated list as a feature set
    ''' in the export EPSG. The Herausgabe and Verwendung switches are forced on in the two plain
    ''' Punktgenau modes and taken from the wizard in the extended mode; other modes leave the class
    ''' defaults. Three species attribute columns are added to every feature, and any error returns
    ''' Nothing.
    ''' </summary>
    Private Function GetFeatureSetBeobachtungen(ByVal GUIDDatenINSQL As String) As FeatureSet

        Dim oFeatureSet As FeatureSet = Nothing

        Try

            Dim oBeobachtungen As New FeatureSets.clsBeobachtungen(_App)

            With oBeobachtungen
                .EPSG = _AssiHerausgabe.ExportEPSG
                .WhereClause = "tblDaten.GUID_Daten IN (" & GUIDDatenINSQL & ")"

                Select Case _AssiHerausgabe.Modus
                    Case frmAssiHerausgabe.eModus_Herausgabe.Punktgenau_MTB,
                         frmAssiHerausgabe.eModus_Herausgabe.Punktgenau_Shape

                        ' In these two modes the switches do not depend on the wizard.
                        .UseHerausgabe = True
                        .UseVerwendung_KeineHerausgabe = True
                        .UseVerwendung_Reduziert = True


                    Case frmAssiHerausgabe.eModus_Herausgabe.Punktgenau_Shape_Erweitert

                        .UseHerausgabe = _AssiHerausgabe.UseHerausgabe
                        .UseVerwendung_KeineHerausgabe = _AssiHerausgabe.UseVerwendung_KeineHerausgabe
                        .UseVerwendung_Reduziert = _AssiHerausgabe.UseVerwendung_Reduziert


                End Select

                ' The RL column is chosen by the Bundesland's numeric value, e.g. a value of 5
                ' selects column RL5; the SQL filters use the same naming.
                .UserFields_Add("RL" & CInt(_App.System.Bundesland))
                .UserFields_Add("BNatSchG")
                .UserFields_Add("FFH")

                oFeatureSet = .FeatureSet

            End With


            Return oFeatureSet

        Catch ex As Exception

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Builds the Artenliste Excel file from the selected GUIDs, giving GroupList the result of the
    ''' collection's Copy and the current progress form. If GroupList.DoWork returns False nothing
    ''' is written and no file is registered, and CreateZipFile then packs whatever else is listed.
    ''' </summary>
    Private Sub CreateArtenliste()

        ' GetTempFileName creates an empty .tmp file; it is deleted before the path is renamed,
        ' because the renamed path would otherwise leave that file behind.
        Dim sFileExcel As String = Path.GetTempFileName
        Dim oDataTable As DataTable

        GroupList.Clear_GUID_Daten()
        GroupList.GUIDsDaten = Export_GUID_Daten.Copy
        GroupList.ProgressStyle = _ProgressStyle

        If GroupList.DoWork(True) = True Then

            oDataTable = GroupList.DataTable

            File.Delete(sFileExcel)
            ' Only the name part is swapped: a temp path like ...\tmpAB12.tmp becomes
            ' ...\Artenliste_ followed by the day in dd-MM-yyyy form, and the next line turns .tmp
            ' into .xlsx.
            sFileExcel = sFileExcel.Replace(Path.GetFileNameWithoutExtension(sFileExcel), "Artenliste_" & Now.ToString("dd.MM.yyyy").Replace(".", "-"))
            sFileExcel = sFileExcel.Replace(".tmp", ".xlsx")

            _App.NetObjects.Access.DataTableToExcelFile(oDataTable, sFileExcel, "Artenliste", Nothing)

            AddTempFile(sFileExcel)

        End If

    End Sub

    ''' <summary>
    ''' Writes the selected GUIDs into an .mbcex file and records the export. The log record is
    ''' stored first with Flag_Commit False and is set to True and stored again only after both
    ''' StartExport and DoExport succeed, so a failed or thrown export leaves an uncommitted record.
    ''' Returns False with no file registered when the GUID set is empty or either export step
    ''' fails.
    ''' </summary>
    Private Function CreateMultiBaseFile() As Boolean

        Dim sFile As String = Path.GetTempFileName

        Try

            ' An empty selection returns False before any log record is stored.
            If Export_GUID_Daten.Count = 0 Then Return False

            File.Delete(sFile)
            sFile = sFile.Replace(Path.GetFileNameWithoutExtension(sFile), "MultiBaseCS_" & Now.ToString("dd.MM.yyyy").Replace(".", "-"))
            sFile = sFile.Replace(".tmp", ".mbcex")

            'Export protokollieren
            Dim oExport As New NORNERIO.MultiBaseCS.BaseClasses.clsExport(_App)
            With oExport
                .ID_Exporttyp = clsEnums.eExportTypes.MBCS_MultiBaseCS
                .Bemerkung = "per Herausgabeassistent"
                .DateExport = Now
                .GUID_User = _App.User.GUID_User
                .Empfaenger = ""
                .Flag_Commit = False
                ' The record names the final ZIP path, not the temporary .mbcex file.
                .FileName = _AssiHerausgabe.AusgabePfad
                .Store()
            End With

            'Export Parameter festlegen
            With Export_MBCS
                .FileName = sFile
                .GUIDs_Daten = Export_GUID_Daten
                ' Links the export to the record just stored through its GUID_Export.
                .GUID_Export = oExport.GUID_Export
                .ShowProgress = True
                .ExportType = clsExport_MBCS_MultiBaseCS.eExportType.MBCEX

                ' These switches are fixed for every wizard export; none of them is taken from the
                ' wizard.
                .Properties.ExportReferences = False
                .Properties.ExportDocuments_ToFile = False
                .Properties.MasterData_OnlyUsed_Atlas = True
                .Properties.MasterData_OnlyUsed_Beobachter = True
                .Properties.MasterData_OnlyUsed_Herkunft = True
                .Properties.MasterData_OnlyUsed_OrteUndGebiete = True
                .Properties.MasterData_OnlyUsed_Regionen = True
                .Properties.MasterData_OnlyUsed_Sammlung = True

                .Properties.LockStatus_Beobachtungen = True
                .Properties.LockStatus_OrteUndGebiete = True


            End With

            ' StartExport runs before DoExport; either returning False ends the method before the
            ' record is committed or the file registered.
            If Export_MBCS.StartExport = False Then Return False
            If Export_MBCS.DoExport = False Then Return False

            If Not oExport Is Nothing Then
                oExport.Flag_Commit = True
                oExport.Store()
            End If

            AddTempFile(sFile)

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Writes all selected records as one shapefile in the export EPSG. The GUID collection is
    ''' processed chunk by chunk through its Querys, each chunk loaded by GetFeatureSetBeobachtungen
    ''' and merged by AddFeatureSetToShape. A .prj from the export EPSG is written next to it, and
    ''' all four sibling paths are registered for the ZIP.
    ''' </summary>
    Private Function CreateShapeFile() As Boolean

        Dim sFileShape As String = Path.GetTempFileName
        Dim oFeatureSet As FeatureSet = Nothing
        Dim oFeatureSetTarget As FeatureSet = Nothing

        Try

            ' An empty selection returns False and registers nothing.
            If Export_GUID_Daten.Count = 0 Then Return False

            File.Delete(sFileShape)
            sFileShape = sFileShape.Replace(Path.GetFileNameWithoutExtension(sFileShape), "MultiBaseCS_" & Now.ToString("dd.MM.yyyy").Replace(".", "-"))
            sFileShape = sFileShape.Replace(".tmp", ".shp")

            ' Each Querys entry is a GUID list that GetFeatureSetBeobachtungen places inside an
            ' SQL IN (...) clause.
            For Each sNum As String In Export_GUID_Daten.Querys

                oFeatureSet = GetFeatureSetBeobachtungen(sNum)

                ' Half the chunk's feature count is added before merging and half after, so the
                ' bar rises by the full count per chunk, matching the MaxValue the callers set to
                ' the GUID count; a 500-feature chunk adds 250 twice. A chunk that comes back
                ' Nothing raises an error here and the method returns False.
                _ProgressStyle.Value = _ProgressStyle.Value + (oFeatureSet.Features.Count / 2)

                AddFeatureSetToShape(oFeatureSet, oFeatureSetTarget)

                _ProgressStyle.Value = _ProgressStyle.Value + (oFeatureSet.Features.Count / 2)

            Next

            If Not oFeatureSetTarget Is Nothing Then
                ' SaveAs is told to overwrite; the .prj is then written separately from the export
                ' EPSG.
                oFeatureSetTarget.SaveAs(sFileShape, True)

                Dim oCS As New NORNERIO.Standard.GIS.clsCoordinateSystem
                oCS.FromEPSG(_AssiHerausgabe.ExportEPSG)
                oCS.WritePRJFile(sFileShape)

            End If

            ' CreateZipFile keys on the .shp entry to add its three siblings and skips their own
            ' entries, so each lands in the archive once.
            AddTempFile(sFileShape)
            AddTempFile(sFileShape.Replace(".shp", ".shx"))
            AddTempFile(sFileShape.Replace(".shp", ".dbf"))
            AddTempFile(sFileShape.Replace(".shp", ".prj"))

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Deletes every registered file that still exists, trying a second delete through the VB
    ''' FileIO API when the first left it in place. The list is cleared only after the loop
    ''' finishes; an exception returns False and keeps the list as it was.
    ''' </summary>
    Private Function DeleteTempFiles() As Boolean

        Try

            For Each sFile As String In _TempFiles
                If File.Exists(sFile) Then
                    File.Delete(sFile)

                    If File.Exists(sFile) Then
                        FileIO.FileSystem.DeleteFile(sFile)
                    End If

                End If
            Next

            _TempFiles.Clear()

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Packs all registered files into the wizard's output path, replacing an earlier archive
    ''' there. Files go into folders by extension, the registered temp files are deleted after the
    ''' archive is committed, and the result is whether the output file exists at the end.
    ''' </summary>
    Private Function CreateZipFile() As Boolean

        Dim sFileZIP As ICSharpCode.SharpZipLib.Zip.ZipFile = Nothing

        Try

            If File.Exists(_AssiHerausgabe.AusgabePfad) Then
                File.Delete(_AssiHerausgabe.AusgabePfad)
            End If

            ' If the old archive is still there after the delete, no new one is created and False
            ' is returned.
            If File.Exists(_AssiHerausgabe.AusgabePfad) = True Then Return False

            sFileZIP = ICSharpCode.SharpZipLib.Zip.ZipFile.Create(_AssiHerausgabe.AusgabePfad)

            ' All Add calls are batched between BeginUpdate and CommitUpdate, so the archive is
            ' written at commit.
            sFileZIP.BeginUpdate()

            For Each sFile As String In _TempFiles

                Select Case Path.GetExtension(sFile).ToLower

                    ' A shapefile is added with its .shx, .dbf and .prj, derived by swapping the
                    ' extension: ...\x.shp also adds ...\x.shx, ...\x.dbf and ...\x.prj.
                    Case ".shp"

                        sFileZIP.Add(sFile, "Shape-Dateien\" & Path.GetFileName(sFile))

                        Dim sShx As String = sFile.Replace(".shp", ".shx")
                        sFileZIP.Add(sShx, "Shape-Dateien\" & Path.GetFileName(sShx))

                        Dim sDbf As String = sFile.Replace(".shp", ".dbf")
                        sFileZIP.Add(sDbf, "Shape-Dateien\" & Path.GetFileName(sDbf))

                        Dim sPrj As String = sFile.Replace(".shp", ".prj")
                        sFileZIP.Add(sPrj, "Shape-Dateien\" & Path.GetFileName(sPrj))

                    Case ".mbcx", ".mbcex"

                        sFileZIP.Add(sFile, "MultiBaseCS Datenbanken\" & Path.GetFileName(sFile))

                    Case ".mbcs", "mbce"

                        sFileZIP.Add(sFile, "MultiBaseCS Datenbanken\" & Path.GetFileName(sFile))

                    Case ".xls", ".xlsx"

                        sFileZIP.Add(sFile, "Excel-Dateien\" & Path.GetFileName(sFile))

                    Case ".pdf"

                        sFileZIP.Add(sFile, "PDF-Dateien\" & Path.GetFileName(sFile))

                    ' Skipped here because the .shp case already adds them.
                    Case ".dbf", ".shx", ".prj"

                        'Ignorieren

                    Case Else

                        sFileZIP.Add(sFile, "Sonstige Dateien\" & Path.GetFileName(sFile))

                End Select

            Next

            sFileZIP.CommitUpdate()
            sFileZIP.Close()

            ' The temp files are removed only after the archive is committed and closed, because
            ' the batched Adds read them during the commit.
            DeleteTempFiles()

            If File.Exists(_AssiHerausgabe.AusgabePfad) = True Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            ' A file that cannot be added still closes the archive, so its file is not left open.
            If sFileZIP IsNot Nothing Then sFileZIP.Close()
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Builds _FeatureSet as a WGS84 polygon set. Either the wizard's own geometries are taken as
    ''' given, or polygons are read from the chosen shapefile, optionally only those whose ShapeFeld
    ''' value matches ShapeWert, each optionally buffered and then reprojected to EPSG 4326. Returns
    ''' False when the shapefile is missing or is not a polygon file, or on any error; the DoWork
    ''' callers do not check the result.
    ''' </summary>
    Private Function InitFeatureSet() As Boolean

        Dim oShape As Shapefile
        Dim oProjection As New NORNERIO.Standard.GIS.clsProjection
        Dim oCoord As New NORNERIO.Standard.GIS.clsCoordinateSystem
        Dim oGeom As Geometry

        Try

            ' Assigned before any check that can fail, so after this call _FeatureSet is not
            ' Nothing even when loading stops early, and callers then build their extent filter
            ' from whatever was added.
            _FeatureSet = New FeatureSet(FeatureType.Polygon)

            If _AssiHerausgabe.UseUserGeometrys = True Then

                ' These geometries are neither buffered nor reprojected, so IsInFeatureSet
                ' compares them directly with the xWGS84 and yWGS84 values.
                For Each oGeom In _AssiHerausgabe.FilterGeometries
                    _FeatureSet.AddFeature(oGeom)
                Next

            Else

                'Projektion
                If File.Exists(_AssiHerausgabe.ShapeFile) = False Then Return False
                oShape = FeatureSet.Open(_AssiHerausgabe.ShapeFile)
                If oShape.FeatureType <> FeatureType.Polygon Then
                    oShape.Close()
                    Return False
                End If
                oCoord.FromEPSG(_AssiHerausgabe.ShapeEPSG)

                For Each oFeature As Feature In oShape.Features

                    If _AssiHerausgabe.UseAllShapes = False Then
                        ' The comparison ignores case and surrounding spaces, so a ShapeWert of '
                        ' Area1 ' matches a field value 'AREA1'.
                        If oFeature.DataRow(_AssiHerausgabe.ShapeFeld).ToString.Trim.ToLower <> _AssiHerausgabe.ShapeWert.Trim.ToLower Then
                            Continue For
                        End If
                    End If

                    oGeom = oFeature.Geometry

                    ' The buffer is applied in the shape's own EPSG, before reprojection, so
                    ' Puffer is in that system's units.
                    If _AssiHerausgabe.Puffer > 0 Then
                        _App.NetObjects.GISFunctions.BufferGeometry(oGeom, oCoord.EPSG, _AssiHerausgabe.Puffer)
                    End If

                    ' 4326 is WGS84, the system of the xWGS84 and yWGS84 columns compared later.
                    If oCoord.EPSG <> 4326 Then
                        oProjection.ProjectGeometry(oGeom, oCoord.EPSG, 4326)
                    End If

                    _FeatureSet.AddFeature(oGeom)

                Next

                oShape.Close()

            End If

            ' Refreshes the extent from the added features; the DoWork methods read it to build
            ' their bounding-box SQL.
            _FeatureSet.UpdateExtent()

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Tests whether a WGS84 point lies inside any polygon of _FeatureSet. A box of ±0.00001 around
    ''' the point first picks candidate features through Select; a candidate is skipped if its
    ''' distance to the point is above zero and accepted if it contains the point. A point exactly
    ''' on a polygon edge has distance 0 but is not contained, so that polygon does not accept it.
    ''' No candidates, or any error such as _FeatureSet being Nothing, gives False.
    ''' </summary>
    Private Function IsInFeatureSet(ByVal xWGS84 As Double, ByVal yWGS84 As Double) As Boolean

        Try

            Dim oFeatures As List(Of IFeature) = _FeatureSet.Select(New Extent(xWGS84 - 0.00001, yWGS84 - 0.00001, xWGS84 + 0.00001, yWGS84 + 0.00001))

            If oFeatures.Count = 0 Then Return False

            For Each oFeature As IFeature In oFeatures

                Dim oGeom As Geometry = oFeature.Geometry

                If oGeom.Distance(_App.NetObjects.CreatePoint(xWGS84, yWGS84)) > 0 Then Continue For
                If oGeom.Contains(_App.NetObjects.CreatePoint(xWGS84, yWGS84)) = True Then Return True

            Next

            Return False


        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Turns one wizard filter list into SQL text. Id lists become comma-separated values for an IN
    ''' clause, e.g. 3, 7 and 12 give 3,7,12; status entries become LIKE conditions joined by OR;
    ''' the Stoerungsemfindlich switch gives 1 when set. An empty list or any error gives an empty
    ''' string, which the callers treat as no filter.
    ''' </summary>
    Private Function GetFilterItems(ByVal FilterModus As eArtenFilterModus) As String

        Dim oStringBuilder As New StringBuilder

        Try

            Select Case FilterModus

                Case eArtenFilterModus.ID_Art

                    Dim oItems As List(Of Integer) = _AssiHerausgabe.Filter_ID_Arten

                    If oItems.Count = 0 Then Return ""

                    For Each i As Integer In oItems
                        ' The builder is empty only before the first value, which is therefore
                        ' written without a leading comma.
                        If oStringBuilder.ToString = "" Then
                            oStringBuilder.Append(i)
                        Else
                            oStringBuilder.Append("," & i)
                        End If
                    Next

                Case eArtenFilterModus.ID_Gruppe

                    Dim oItems As List(Of Integer) = _AssiHerausgabe.Filter_ID_Gruppe

                    If oItems.Count = 0 Then Return ""

                    For Each i As Integer In oItems
                        If oStringBuilder.ToString = "" Then
                            oStringBuilder.Append(i)
                        Else
                            oStringBuilder.Append("," & i)
                        End If
                    Next

                Case eArtenFilterModus.ID_SpezielleGruppe

                    Dim oItems As List(Of Integer) = _AssiHerausgabe.Filter_ID_SpezielleGruppe

                    If oItems.Count = 0 Then Return ""

                    For Each i As Integer In oItems
                        If oStringBuilder.ToString = "" Then
                            oStringBuilder.Append(i)
                        Else
                            oStringBuilder.Append("," & i)
                        End If
                    Next

                Case eArtenFilterModus.SchutzStatus

                    Dim oItems As List(Of String) = _AssiHerausgabe.Filter_Schutzstatus

                    If oItems.Count = 0 Then Return ""

                    For Each s As String In oItems

                        ' Entries read 'Label: value'; the label is found anywhere in the entry,
                        ' ignoring case, and only the text between the first and any second colon
                        ' is used, e.g. 'BNatSchG: b' gives BNatSchG LIKE 'b'.
                        If s.ToLower.Contains("BNatSchG:".ToLower) Then
                            Dim oParts() As String = s.Split(":")
                            If oParts.Length > 1 Then
                                ' s now holds only the value, so the FFH and RL tests below
                                ' examine that value, not the original entry.
                                s = oParts(1).Trim

                                ' Each condition after the first is joined with OR, across all
                                ' three labels.
                                If oStringBuilder.Length > 0 Then oStringBuilder.Append(" OR ")

                                Select Case _App.Database.DBMS
                                    ' Oracle and PostgreSQL wrap both sides in UPPER, other
                                    ' databases use a plain LIKE. Single quotes are doubled, so
                                    ' a'b becomes a''b inside the literal.
                                    Case Standard.BaseClasses.Enums.eDBMS.eOracle, Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                                        oStringBuilder.Append("UPPER(BNatSchG) LIKE UPPER('" & s.Replace("'", "''") & "')")
                                    Case Else
                                        oStringBuilder.Append("BNatSchG LIKE '" & s.Replace("'", "''") & "'")
                                End Select

                            End If
                        End If

                        If s.ToLower.Contains("FFH:".ToLower) Then
                            Dim oParts() As String = s.Split(":")
                            If oParts.Length > 1 Then
                                s = oParts(1).Trim

                                If oStringBuilder.Length > 0 Then oStringBuilder.Append(" OR ")

                                Select Case _App.Database.DBMS
                                    Case Standard.BaseClasses.Enums.eDBMS.eOracle, Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                                        oStringBuilder.Append("UPPER(FFH) LIKE UPPER('" & s.Replace("'", "''") & "')")
                                    Case Else
                                        oStringBuilder.Append("FFH LIKE '" & s.Replace("'", "''") & "'")
                                End Select

                            End If
                        End If

                        If s.ToLower.Contains("RL:".ToLower) Then
                            Dim oParts() As String = s.Split(":")
                            If oParts.Length > 1 Then
                                s = oParts(1).Trim

                                If oStringBuilder.Length > 0 Then oStringBuilder.Append(" OR ")

                                Select Case _App.Database.DBMS
                                    Case Standard.BaseClasses.Enums.eDBMS.eOracle, Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                                        ' The column name carries the Bundesland number, as in
                                        ' GetFeatureSetBeobachtungen.
                                        oStringBuilder.Append("UPPER(RL" & CInt(_App.System.Bundesland) & ") LIKE UPPER('" & s.Replace("'", "''") & "')")
                                    Case Else
                                        oStringBuilder.Append("RL" & CInt(_App.System.Bundesland) & " LIKE '" & s.Replace("'", "''") & "'")
                                End Select

                            End If
                        End If

                    Next

                Case eArtenFilterModus.Stoerungsemfindlich

                    ' 1 serves as a marker, not as SQL; the callers compare the result against it.
                    If _AssiHerausgabe.Filter_SensibleSpecies Then
                        oStringBuilder.Append("1")
                    End If

            End Select

            Return oStringBuilder.ToString

        Catch ex As Exception

            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Extended Punktgenau export: records inside the polygons' bounding box are selected with the
    ''' wizard's species, ID_Verwendung, ID_Toleranz and year filters, each record's coordinates are
    ''' then tested against the polygons, and the passing GUIDs go to the shapefile and/or .mbcex
    ''' writers before everything is zipped. Returns False on no data, cancel or a failed ZIP; other
    ''' errors close the progress form, delete temp files and are rethrown.
    ''' </summary>
    Private Function DoWork_PunktgenauShapeErweitert() As Boolean

        Dim sFilterExtent As String = ""

        Try

            'Vorinitialisierung
            _ProgressStyle = New NORNERIO.Standard.Components.Forms.frmProgress(False)
            With _ProgressStyle
                .InfoText = "Verarbeitung wird vorbereitet... Bitte warten..."
                .MaxValue = 1000
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .Show(_App.System.MainWindow)
                .Refresh()
            End With

            ' Lets the progress form paint before the blocking polygon and query work starts.
            System.Windows.Forms.Application.DoEvents()

            InitFeatureSet()

            'Extent ermitteln
            If Not _FeatureSet Is Nothing Then

                ' The box is widened by 0.00001 on each side, so a point on the outer edge still
                ' passes the SQL and is settled by IsInFeatureSet. With a decimal-comma culture a
                ' bound renders as 7,49999; the Replace turns it into 7.49999 for SQL. The
                ' trailing space separates it from the AND clauses appended next.
                sFilterExtent = "(xWGS84 >= " & _FeatureSet.Extent.MinX - 0.00001 &
                    " AND xWGS84 <= " & _FeatureSet.Extent.MaxX + 0.00001 &
                    " AND yWGS84 >= " & _FeatureSet.Extent.MinY - 0.00001 &
                    " AND yWGS84 <= " & _FeatureSet.Extent.MaxY + 0.00001 & ") "

                sFilterExtent = sFilterExtent.Replace(",", ".")

            End If

            'SQL-Abfargen erstellen
            Dim oSQL As New StringBuilder
            Dim sFilter As String

            ' In this method every later condition starts with AND, so the statement depends on
            ' the extent filter being the first condition after WHERE.
            oSQL.Append("SELECT GUID_Daten AS GUID_Daten, ID_Daten AS ID_Daten, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblDaten WHERE ")

            If sFilterExtent.Trim <> "" Then
                oSQL.Append(sFilterExtent)
            End If

            Dim bContinue As Boolean = False

            'Filter füllen
            Select Case _AssiHerausgabe.FilterModusArten

                ' Mode 1 excludes: each non-empty filter adds its own AND NOT ID_Art IN (...), so
                ' a record is dropped if its species is in any list; ids 5,9 give AND NOT ID_Art
                ' IN (5,9).
                Case 1

                    'Die Schützen, ausgnommen genannte
                    sFilter = GetFilterItems(eArtenFilterModus.ID_Art).Trim
                    If sFilter <> "" Then
                        oSQL.Append("AND NOT ID_Art IN (" & sFilter & ") ")
                    End If

                    sFilter = GetFilterItems(eArtenFilterModus.ID_Gruppe).Trim
                    If sFilter <> "" Then
                        oSQL.Append("AND NOT ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Gruppe IN (" & sFilter & ")) ")
                    End If

                    sFilter = GetFilterItems(eArtenFilterModus.ID_SpezielleGruppe).Trim
                    If sFilter <> "" Then
                        oSQL.Append("AND NOT ID_Art IN (SELECT ID_Art FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe IN (" & sFilter & ")) ")
                    End If

                    sFilter = GetFilterItems(eArtenFilterModus.Stoerungsemfindlich)
                    If sFilter = "1" Then
                        oSQL.Append("AND NOT ID_Art IN (SELECT ID_Art FROM tblArtenDetails WHERE ID_Referenz = 28 AND Wert_Long = 209 AND ID_Bundesland=" & CInt(_App.System.Bundesland) & ") ")
                    End If

                    sFilter = GetFilterItems(eArtenFilterModus.SchutzStatus).Trim
                    If sFilter <> "" Then
                        oSQL.Append("AND NOT ID_Art IN (SELECT ID_Art FROM tblArten WHERE (" & sFilter & ")) ")
                    End If

                ' Mode 2 includes: non-empty filters are OR-ed inside one AND ( ... ) group,
                ' bContinue marking whether the group is already open, so a record is kept if its
                ' species is in any list. Ids 5,9 and group 2 give AND (ID_Art IN (5,9) OR ID_Art
                ' IN (SELECT ... ID_Gruppe IN (2)) ); with every list empty no group is added.
                Case 2

                    sFilter = GetFilterItems(eArtenFilterModus.ID_Art).Trim
                    If sFilter <> "" Then
                        If bContinue = False Then
                            bContinue = True
                            oSQL.Append("AND (")
                        Else
                            oSQL.Append("OR ")
                        End If
                        oSQL.Append("ID_Art IN (" & sFilter & ") ")
                    End If

                    sFilter = GetFilterItems(eArtenFilterModus.ID_Gruppe).Trim
                    If sFilter <> "" Then
                        If bContinue = False Then
                            bContinue = True
                            oSQL.Append("AND (")
                        Else
                            oSQL.Append("OR ")
                        End If
                        oSQL.Append("ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Gruppe IN (" & sFilter & ")) ")
                    End If

                    sFilter = GetFilterItems(eArtenFilterModus.ID_SpezielleGruppe).Trim
                    If sFilter <> "" Then
                        If bContinue = False Then
                            bContinue = True
                            oSQL.Append("AND (")
                        Else
                            oSQL.Append("OR ")
                        End If
                        oSQL.Append("ID_Art IN (SELECT ID_Art FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe IN (" & sFilter & ")) ")
                    End If

                    sFilter = GetFilterItems(eArtenFilterModus.Stoerungsemfindlich)
                    If sFilter = "1" Then
                        If bContinue = False Then
                            bContinue = True
                            oSQL.Append("AND (")
                        Else
                            oSQL.Append("OR ")
                        End If

                        oSQL.Append("ID_Art IN (SELECT ID_Art FROM tblArtenDetails WHERE ID_Referenz = 28 AND Wert_Long = 209 AND ID_Bundesland=" & CInt(_App.System.Bundesland) & ") ")
                    End If

                    sFilter = GetFilterItems(eArtenFilterModus.SchutzStatus).Trim
                    If sFilter <> "" Then
                        If bContinue = False Then
                            bContinue = True
                            oSQL.Append("AND (")
                        Else
                            oSQL.Append("OR ")
                        End If
                        oSQL.Append("ID_Art IN (SELECT ID_Art FROM tblArten WHERE (" & sFilter & ")) ")
                    End If

                    If bContinue = True Then
                        oSQL.Append(") ")
                    End If


                ' Mode 0, and any value not matched here, adds no species condition.
                Case 0

                    'keine Artenfilter nötig...

            End Select

            ' When the switch is off, ID_Verwendung is not restricted by this method.
            If _AssiHerausgabe.UseVerwendung_KeineHerausgabe = True Then
                oSQL.Append("AND ID_Verwendung IN (0,1,2) ")
            End If

            'Ungeeignet rausfiltern
            oSQL.Append("AND NOT ID_Qualitaet IN (1,3) ")

            'Genauigkeit
            oSQL.Append("AND ID_Toleranz <= " & _AssiHerausgabe.MindestToleranz & " ")

            ' Both bounds are inclusive: a start year Y becomes Jahr > Y - 1 and an end year Y
            ' becomes Jahr < Y + 1, while zero leaves that side open. The end clause has no
            ' trailing space, which works only because it is appended last.
            If _AssiHerausgabe.StartJahr > 0 Then oSQL.Append("AND Jahr > " & _AssiHerausgabe.StartJahr - 1 & " ")
            If _AssiHerausgabe.EndJahr > 0 Then oSQL.Append("AND Jahr < " & _AssiHerausgabe.EndJahr + 1)

            ' The final SQL is written to the application log before it runs.
            _App.AddLog(clsEnums.eAction.eFilterSQL, "Abfrage: Herausgabeassistent", oSQL.ToString, -1, -1)
            Dim oDataSet As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, oSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            ' An empty result closes the progress form and tells the user, returning False without
            ' touching temp files.
            If oDataSet.Tables(0).Rows.Count = 0 Then

                'Status
                If Not _ProgressStyle Is Nothing Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If

                MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Return False

            End If

            With _ProgressStyle
                ' From here the bar counts result rows, one step per row.
                .MaxValue = oDataSet.Tables(0).Rows.Count
                .MinValue = 0
                .Value = 0
                .InfoText = "Datensätze werden verarbeitet... Bitte warten..."
                .Increment = 1
                .Refresh()
            End With

            Dim dX As Double
            Dim dY As Double

            Export_GUID_Daten.Clear()

            ' Rows with an empty GUID_Daten are skipped. Coordinates are turned into decimal-comma
            ' text before CDbl_DE, e.g. 7.5 becomes 7,5. dX and dY keep their previous value when
            ' a coordinate is not numeric, 0 for the first row.
            For Each orow As DataRow In oDataSet.Tables(0).Rows

                ' _ProgressStyle is Nothing after a confirmed cancel, hence the guard before
                ' stepping.
                If Not _ProgressStyle Is Nothing Then
                    _ProgressStyle.PerformStep()
                End If

                ' Stops before any file of this run is written, removing files still registered
                ' from earlier.
                If _ProgressQueryCancel = True Then
                    System.Windows.Forms.Application.DoEvents()
                    DeleteTempFiles()
                    System.Windows.Forms.Application.DoEvents()
                    Return False
                End If

                If NZ(orow("GUID_Daten").ToString, "") <> "" Then

                    If IsNumber(NZ(orow("xWGS84"), "")) Then dX = CDbl_DE(NZ(orow("xWGS84"), 0).ToString.Replace(".", ","))
                    If IsNumber(NZ(orow("yWGS84"), "")) Then dY = CDbl_DE(NZ(orow("yWGS84"), 0).ToString.Replace(".", ","))

                    If IsInFeatureSet(dX, dY) = True Then Export_GUID_Daten.Add(NZ(orow("GUID_Daten").ToString, ""))

                End If

            Next

            ' Records can pass the SQL box yet fall outside every polygon, so the set can still be
            ' empty here.
            If Export_GUID_Daten.Count = 0 Then

                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing

                MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False

            End If

            ' The bar is restarted for CreateShapeFile, which advances it by feature counts up to
            ' the GUID count. The writers' results are not checked; the ZIP holds whatever they
            ' registered.
            If _AssiHerausgabe.IsExport_SHP = True Then

                'Shape
                System.Windows.Forms.Application.DoEvents()
                With _ProgressStyle
                    .Value = 0
                    .MaxValue = Export_GUID_Daten.Count
                    .InfoText = "Shape-Dateien werden erstellt... Bitte warten..."
                    .Refresh()
                End With
                CreateShapeFile()
                System.Windows.Forms.Application.DoEvents()

            End If

            ' The progress form is closed before the .mbcex export, which runs with its own
            ' ShowProgress switch on.
            If Not _ProgressStyle Is Nothing Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If

            If _AssiHerausgabe.IsExport_MBCEX = True Then
                CreateMultiBaseFile()
            End If

            ' The method's result is the ZIP step's result.
            Return CreateZipFile()

        Catch ex As Exception

            ' On error: close the form, let pending UI messages run, remove temp files, then
            ' rethrow with the same message and the original as inner exception.
            If Not _ProgressStyle Is Nothing Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If

            System.Windows.Forms.Application.DoEvents()

            DeleteTempFiles()

            Throw New Exception(ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Punktgenau export with fixed rules: only species with a value in RL&lt;n&gt;, FFH or
    ''' BNATSCHG, recent Jahr values, ID_Toleranz 0 to 2 and the ID_Verwendung rules below, inside
    ''' the polygons. Selection loop, writers, ZIP and cleanup follow the same path as the extended
    ''' mode.
    ''' </summary>
    Private Function DoWork_PunktgenauShape() As Boolean

        Dim sFilterExtent As String = ""
        Dim sFilterFFH As String = ""

        Try

            'Vorinitialisierung
            _ProgressStyle = New NORNERIO.Standard.Components.Forms.frmProgress(False)
            With _ProgressStyle
                .Title = _App.Version.AppTitle
                .InfoText = "Verarbeitung wird vorbereitet... Bitte warten..."
                .MaxValue = 1000
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .Show(_App.System.MainWindow)
                .Refresh()
            End With

            System.Windows.Forms.Application.DoEvents()

            InitFeatureSet()

            'Extent ermitteln
            If Not _FeatureSet Is Nothing Then

                sFilterExtent = "(xWGS84 >= " & _FeatureSet.Extent.MinX - 0.00001 &
                    " AND xWGS84 <= " & _FeatureSet.Extent.MaxX + 0.00001 &
                    " AND yWGS84 >= " & _FeatureSet.Extent.MinY - 0.00001 &
                    " AND yWGS84 <= " & _FeatureSet.Extent.MaxY + 0.00001 & ")"

                sFilterExtent = sFilterExtent.Replace(",", ".")

            End If

            'Filter erstellen
            Select Case _App.Database.DBMS
                ' Selects species with a value in RL<Bundesland>, FFH or BNATSCHG. The Access,
                ' Oracle and PostgreSQL forms map NULL to an empty string, Oracle to a space, and
                ' treat that as no value; other databases test only for NULL.
                Case Standard.BaseClasses.Enums.eDBMS.eAccess
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT ISNULL(tblArten.RL" & CInt(_App.System.Bundesland) & ",'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT ISNULL(tblArten.FFH,'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT ISNULL(tblArten.BNATSCHG,'') = '')"
                Case Standard.BaseClasses.Enums.eDBMS.eOracle
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT NVL(tblArten.RL" & CInt(_App.System.Bundesland) & ",' ') = ' ' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT NVL(tblArten.FFH,' ') = ' ' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT NVL(tblArten.BNATSCHG,' ') = ' ')"
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT COALESCE(tblArten.RL" & CInt(_App.System.Bundesland) & ",'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT COALESCE(tblArten.FFH,'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT COALESCE(tblArten.BNATSCHG,'') = '')"
                Case Else
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT tblArten.RL" & CInt(_App.System.Bundesland) & " IS NULL OR NOT tblArten.FFH IS NULL OR NOT tblArten.BNATSCHG IS NULL)"
            End Select

            Dim oSQL As New StringBuilder

            oSQL.Append("SELECT GUID_Daten AS GUID_Daten, ID_Daten AS ID_Daten, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblDaten WHERE ")

            ' Both year limits apply; the later Jahr > current year minus 5 is the narrower one,
            ' so in year N only records from N-4 on remain.
            oSQL.Append(sFilterFFH & " AND Jahr > " & Now.Year - 7 & " AND ")

            ' Here each condition ends with its own AND, so the extent may be left out without
            ' breaking the statement.
            If sFilterExtent.Trim <> "" Then
                oSQL.Append(sFilterExtent & " AND ")
            End If

            'Ausgebürgerte Arten aussortieren
            oSQL.Append("NOT tblDaten.ID_Art IN (SELECT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz = 28 AND tblArtenDetails.Wert_Long = 209 AND tblArtenDetails.ID_Bundesland=" & CInt(_App.System.Bundesland) & ") AND ")

            'Ungeeignet rausfiltern
            oSQL.Append("NOT ID_Qualitaet IN (1,3) AND ")

            'Valide Daten...
            oSQL.Append("(")
            'Flag "löschen" nicht beachtet... Daten für Arten, die im Querformat dargestellt werden, sind dennoch vorhanden in der ÖKDB!
            oSQL.Append("ID_Verwendung=1 OR ")
            ' ID_Verwendung 1 qualifies outright; 0 qualifies unless the species is in the listed
            ' exclusion set for this Bundesland.
            oSQL.Append("(ID_Verwendung=0 AND NOT tblDaten.ID_Art IN (SELECT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz = 96 AND tblArtenDetails.Wert_Long IN (387,388,389) AND tblArtenDetails.ID_Bundesland=" & CInt(_App.System.Bundesland) & "))")
            oSQL.Append(") AND ")

            'Genauigkeit
            oSQL.Append("ID_Toleranz IN (0,1,2) AND ")

            ' Last clause, so it carries no trailing AND.
            oSQL.Append("Jahr > " & Now.Year - 5)

            _App.AddLog(clsEnums.eAction.eFilterSQL, "Abfrage: Herausgabeassistent", oSQL.ToString, -1, -1)
            Dim oDataSet As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, oSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            If oDataSet.Tables(0).Rows.Count = 0 Then

                'Status
                If Not _ProgressStyle Is Nothing Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If

                MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Return False

            End If

            With _ProgressStyle
                .MaxValue = oDataSet.Tables(0).Rows.Count
                .MinValue = 0
                .Value = 0
                .InfoText = "Datensätze werden verarbeitet... Bitte warten..."
                .Increment = 1
                .Refresh()
            End With

            Dim dX As Double
            Dim dY As Double

            Export_GUID_Daten.Clear()

            For Each orow As DataRow In oDataSet.Tables(0).Rows

                If Not _ProgressStyle Is Nothing Then
                    _ProgressStyle.PerformStep()
                End If

                If _ProgressQueryCancel = True Then
                    System.Windows.Forms.Application.DoEvents()
                    DeleteTempFiles()
                    System.Windows.Forms.Application.DoEvents()
                    Return False
                End If

                If NZ(orow("GUID_Daten").ToString, "") <> "" Then

                    If IsNumber(NZ(orow("xWGS84"), "")) Then dX = CDbl_DE(NZ(orow("xWGS84"), 0).ToString.Replace(".", ","))
                    If IsNumber(NZ(orow("yWGS84"), "")) Then dY = CDbl_DE(NZ(orow("yWGS84"), 0).ToString.Replace(".", ","))

                    If IsInFeatureSet(dX, dY) = True Then Export_GUID_Daten.Add(NZ(orow("GUID_Daten").ToString, ""))

                End If

            Next


            If Export_GUID_Daten.Count = 0 Then

                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing

                MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False

            End If

            If _AssiHerausgabe.IsExport_SHP = True Then

                'Shape
                System.Windows.Forms.Application.DoEvents()
                With _ProgressStyle
                    .Value = 0
                    .MaxValue = Export_GUID_Daten.Count
                    .InfoText = "Shape-Dateien werden erstellt... Bitte warten..."
                    .Refresh()
                End With
                CreateShapeFile()
                System.Windows.Forms.Application.DoEvents()
            End If

            If Not _ProgressStyle Is Nothing Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If

            If _AssiHerausgabe.IsExport_MBCEX = True Then
                CreateMultiBaseFile()
            End If

            Return CreateZipFile()

        Catch ex As Exception

            If Not _ProgressStyle Is Nothing Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If

            System.Windows.Forms.Application.DoEvents()

            DeleteTempFiles()

            Throw New Exception(ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Punktgenau export by MTB: the same fixed species, year, ID_Verwendung and ID_Toleranz rules
    ''' as the Punktgenau shape mode, restricted by MTB instead of polygons, so no coordinates are
    ''' read and every GUID the query returns is exported.
    ''' </summary>
    Private Function DoWork_PunktgenauMTB() As Boolean

        Dim sFilterMTB As String
        Dim sFilterFFH As String = ""

        Try

            'Vorinitialisierung
            _ProgressStyle = New NORNERIO.Standard.Components.Forms.frmProgress(False)
            With _ProgressStyle
                .Title = _App.Version.AppTitle
                .InfoText = "Verarbeitung wird vorbereitet... Bitte warten..."
                .MaxValue = 1000
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .Show(_App.System.MainWindow)
                .Refresh()
            End With

            System.Windows.Forms.Application.DoEvents()

            ' The MTB group is placed first and followed by AND, so this query needs at least one
            ' MTB selected in the wizard.
            sFilterMTB = GetFilter_MTB()

            'Filter erstellen
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT ISNULL(tblArten.RL" & CInt(_App.System.Bundesland) & ",'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT ISNULL(tblArten.FFH,'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT ISNULL(tblArten.BNATSCHG,'') = '')"
                Case Standard.BaseClasses.Enums.eDBMS.eOracle
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT NVL(tblArten.RL" & CInt(_App.System.Bundesland) & ",' ') = ' ' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT NVL(tblArten.FFH,' ') = ' ' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT NVL(tblArten.BNATSCHG,' ') = ' ')"
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT COALESCE(tblArten.RL" & CInt(_App.System.Bundesland) & ",'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT COALESCE(tblArten.FFH,'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT COALESCE(tblArten.BNATSCHG,'') = '')"
                Case Else
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT tblArten.RL" & CInt(_App.System.Bundesland) & " IS NULL OR NOT tblArten.FFH IS NULL OR NOT tblArten.BNATSCHG IS NULL)"
            End Select


            Dim oSQL As New StringBuilder

            oSQL.Append("SELECT GUID_Daten AS GUID_Daten, ID_Daten AS ID_Daten FROM tblDaten WHERE ")

            oSQL.Append(sFilterMTB & " AND ")
            oSQL.Append(sFilterFFH & " AND Jahr > " & Now.Year - 7 & " AND ")

            'Ausgebürgerte Arten aussortieren
            oSQL.Append("NOT ID_Art IN (SELECT ID_Art FROM tblArtenDetails WHERE ID_Referenz = 28 AND Wert_Long = 209 AND ID_Bundesland=" & CInt(_App.System.Bundesland) & ") AND ")

            'Ungeeignet rausfiltern
            oSQL.Append("NOT ID_Qualitaet IN (1,3) AND ")

            'Valide Daten...
            oSQL.Append("(")
            'Flag "löschen" nicht beachtet... Daten für Arten, die im Querformat dargestellt werden, sind dennoch vorhanden in der ÖKDB!
            oSQL.Append("ID_Verwendung=1 OR ")
            oSQL.Append("(ID_Verwendung=0 AND NOT tblDaten.ID_Art IN (SELECT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz = 96 AND tblArtenDetails.Wert_Long IN (387,388,389) AND tblArtenDetails.ID_Bundesland=" & CInt(_App.System.Bundesland) & "))")
            oSQL.Append(") AND ")

            'Genauigkeit
            oSQL.Append("ID_Toleranz IN (0,1,2) AND ")

            oSQL.Append("Jahr > " & Now.Year - 5)

            _App.AddLog(clsEnums.eAction.eFilterSQL, "Abfrage: Herausgabeassistent", oSQL.ToString, -1, -1)
            Dim oDataSet As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, oSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            If oDataSet.Tables(0).Rows.Count = 0 Then

                'Status
                If Not _ProgressStyle Is Nothing Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If

                MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Return False

            End If

            With _ProgressStyle
                .MaxValue = oDataSet.Tables(0).Rows.Count
                .MinValue = 0
                .Value = 0
                .InfoText = "Datensätze werden verarbeitet... Bitte warten..."
                .Increment = 1
                .Refresh()
            End With


            Export_GUID_Daten.Clear()

            For Each orow As DataRow In oDataSet.Tables(0).Rows

                If Not _ProgressStyle Is Nothing Then
                    _ProgressStyle.PerformStep()
                End If

                If _ProgressQueryCancel = True Then
                    System.Windows.Forms.Application.DoEvents()
                    DeleteTempFiles()
                    System.Windows.Forms.Application.DoEvents()
                    Return False
                End If

                If NZ(orow("GUID_Daten").ToString, "") <> "" Then

                    ' No spatial test here: each non-empty GUID from the query is taken.
                    Export_GUID_Daten.Add(NZ(orow("GUID_Daten").ToString, ""))


                End If

            Next

            If Export_GUID_Daten.Count = 0 Then

                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing

                MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False

            End If

            If _AssiHerausgabe.IsExport_SHP = True Then

                'Shape
                System.Windows.Forms.Application.DoEvents()
                With _ProgressStyle
                    .Value = 0
                    .MaxValue = Export_GUID_Daten.Count
                    .InfoText = "Shape-Dateien werden erstellt... Bitte warten..."
                    .Refresh()
                End With
                CreateShapeFile()
                System.Windows.Forms.Application.DoEvents()

            End If

            If Not _ProgressStyle Is Nothing Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If

            If _AssiHerausgabe.IsExport_MBCEX = True Then
                CreateMultiBaseFile()
            End If

            Return CreateZipFile()

        Catch ex As Exception

            If Not _ProgressStyle Is Nothing Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If

            System.Windows.Forms.Application.DoEvents()

            DeleteTempFiles()

            Throw New Exception(ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Artenliste by MTB: selects records of species with a value in RL&lt;n&gt;, FFH or BNATSCHG
    ''' on the chosen MTBs, with ID_Verwendung 1 or 2 and ID_Toleranz 0 to 7, then writes the
    ''' Artenliste Excel file and zips it.
    ''' </summary>
    Private Function DoWork_ArtenlisteMTB() As Boolean

        Dim sFilterMTB As String
        Dim sFilterFFH As String = ""

        Try

            'Vorinitialisierung
            _ProgressStyle = New NORNERIO.Standard.Components.Forms.frmProgress(False)
            With _ProgressStyle
                .Title = _App.Version.AppTitle
                .InfoText = "Verarbeitung wird vorbereitet... Bitte warten..."
                .MaxValue = 1000
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .Show(_App.System.MainWindow)
                .Refresh()
            End With

            System.Windows.Forms.Application.DoEvents()

            sFilterMTB = GetFilter_MTB()

            'Filter erstellen
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT ISNULL(tblArten.RL" & CInt(_App.System.Bundesland) & ",'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT ISNULL(tblArten.FFH,'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT ISNULL(tblArten.BNATSCHG,'') = '')"
                Case Standard.BaseClasses.Enums.eDBMS.eOracle
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT NVL(tblArten.RL" & CInt(_App.System.Bundesland) & ",' ') = ' ' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT NVL(tblArten.FFH,' ') = ' ' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT NVL(tblArten.BNATSCHG,' ') = ' ')"
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT COALESCE(tblArten.RL" & CInt(_App.System.Bundesland) & ",'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT COALESCE(tblArten.FFH,'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT COALESCE(tblArten.BNATSCHG,'') = '')"
                Case Else
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT tblArten.RL" & CInt(_App.System.Bundesland) & " IS NULL OR NOT tblArten.FFH IS NULL OR NOT tblArten.BNATSCHG IS NULL)"
            End Select


            Dim oSQL As New StringBuilder

            oSQL.Append("SELECT GUID_Daten AS GUID_Daten, ID_Daten AS ID_Daten FROM tblDaten WHERE ")

            oSQL.Append(sFilterMTB & " AND ")
            ' Unlike the Punktgenau modes, no Jahr limit and no ID_Referenz = 28 exclusion apply
            ' here.
            oSQL.Append(sFilterFFH & " AND ")

            'Ungeeignet rausfiltern
            oSQL.Append("NOT ID_Qualitaet IN (1,3) AND ")

            'Valide Daten...
            oSQL.Append("(")
            'Flag "löschen" nicht beachtet... Daten für Arten, die im Querformat dargestellt werden, sind dennoch vorhanden in der ÖKDB!
            oSQL.Append("ID_Verwendung IN (1,2) OR ")
            ' Usage 1 and 2 qualify outright here; 0 is kept unless the species is in the
            ' exclusion set.
            oSQL.Append("(ID_Verwendung=0 AND NOT tblDaten.ID_Art IN (SELECT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz = 96 AND tblArtenDetails.Wert_Long IN (387,388,389) AND tblArtenDetails.ID_Bundesland=" & CInt(_App.System.Bundesland) & "))")
            oSQL.Append(") AND ")

            'Genauigkeit
            oSQL.Append("ID_Toleranz IN (0,1,2,3,4,5,6,7)")

            _App.AddLog(clsEnums.eAction.eFilterSQL, "Abfrage: Herausgabeassistent", oSQL.ToString, -1, -1)
            Dim oDataSet As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, oSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            If oDataSet.Tables(0).Rows.Count = 0 Then

                'Status
                If Not _ProgressStyle Is Nothing Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If

                MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Return False

            End If

            With _ProgressStyle
                .MaxValue = oDataSet.Tables(0).Rows.Count
                .MinValue = 0
                .Value = 0
                .InfoText = "Datensätze werden verarbeitet... Bitte warten..."
                .Increment = 1
                .Refresh()
            End With

            Export_GUID_Daten.Clear()
            ' Removes files still registered from an earlier run so they do not end up in this
            ' archive.
            DeleteTempFiles()

            For Each orow As DataRow In oDataSet.Tables(0).Rows

                If Not _ProgressStyle Is Nothing Then
                    _ProgressStyle.PerformStep()
                End If

                If _ProgressQueryCancel = True Then
                    System.Windows.Forms.Application.DoEvents()
                    DeleteTempFiles()
                    System.Windows.Forms.Application.DoEvents()
                    Return False
                End If

                If NZ(orow("GUID_Daten").ToString, "") <> "" Then

                    Export_GUID_Daten.Add(NZ(orow("GUID_Daten").ToString, ""))

                End If

            Next

            If Export_GUID_Daten.Count = 0 Then

                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing

                MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False

            End If

            'Artenliste
            System.Windows.Forms.Application.DoEvents()
            With _ProgressStyle
                .Value = 0
                .MaxValue = Export_GUID_Daten.Count
                .InfoText = "Artenliste wird erstellt... Bitte warten..."
                .Refresh()
            End With
            ' Only the Excel file is produced in this mode; the shape and .mbcex switches are not
            ' read.
            CreateArtenliste()
            System.Windows.Forms.Application.DoEvents()

            'Status
            If Not _ProgressStyle Is Nothing Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If

            Return CreateZipFile()

        Catch ex As Exception

            If Not _ProgressStyle Is Nothing Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If

            System.Windows.Forms.Application.DoEvents()

            DeleteTempFiles()

            Throw New Exception(ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Artenliste by area: like the MTB variant but selected through the polygons, with ID_Toleranz
    ''' limited to 0 to 4; coordinates are read and tested with IsInFeatureSet before the Excel file
    ''' is written.
    ''' </summary>
    Private Function DoWork_ArtenlisteShape() As Boolean

        Dim sFilterExtent As String = ""
        Dim sFilterFFH As String = ""

        Try

            'Vorinitialisierung
            _ProgressStyle = New NORNERIO.Standard.Components.Forms.frmProgress(False)
            With _ProgressStyle
                .Title = _App.Version.AppTitle
                .InfoText = "Verarbeitung wird vorbereitet... Bitte warten..."
                .MaxValue = 1000
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .Show(_App.System.MainWindow)
                .Refresh()
            End With

            System.Windows.Forms.Application.DoEvents()

            InitFeatureSet()

            'Extent ermitteln
            If Not _FeatureSet Is Nothing Then

                sFilterExtent = "(xWGS84 >= " & _FeatureSet.Extent.MinX - 0.00001 &
                    " AND xWGS84 <= " & _FeatureSet.Extent.MaxX + 0.00001 &
                    " AND yWGS84 >= " & _FeatureSet.Extent.MinY - 0.00001 &
                    " AND yWGS84 <= " & _FeatureSet.Extent.MaxY + 0.00001 & ")"

                sFilterExtent = sFilterExtent.Replace(",", ".")

            End If

            'SQL erstellen
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT ISNULL(tblArten.RL" & CInt(_App.System.Bundesland) & ",'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT ISNULL(tblArten.FFH,'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT ISNULL(tblArten.BNATSCHG,'') = '')"
                Case Standard.BaseClasses.Enums.eDBMS.eOracle
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT NVL(tblArten.RL" & CInt(_App.System.Bundesland) & ",' ') = ' ' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT NVL(tblArten.FFH,' ') = ' ' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT NVL(tblArten.BNATSCHG,' ') = ' ')"
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT COALESCE(tblArten.RL" & CInt(_App.System.Bundesland) & ",'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT COALESCE(tblArten.FFH,'') = '' UNION SELECT tblArten.ID_ART FROM tblArten WHERE NOT COALESCE(tblArten.BNATSCHG,'') = '')"
                Case Else
                    sFilterFFH = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT tblArten.RL" & CInt(_App.System.Bundesland) & " IS NULL OR NOT tblArten.FFH IS NULL OR NOT tblArten.BNATSCHG IS NULL)"
            End Select

            Dim oSQL As New StringBuilder

            oSQL.Append("SELECT GUID_Daten AS GUID_Daten, ID_Daten AS ID_Daten, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblDaten WHERE ")

            ' The FFH filter comes first, then the optional extent, each followed by AND.
            oSQL.Append(sFilterFFH & " AND ")

            If sFilterExtent.Trim <> "" Then
                oSQL.Append(sFilterExtent & " AND ")
            End If

            'Ungeeignet rausfiltern
            oSQL.Append("NOT ID_Qualitaet IN (1,3) AND ")

            'Valide Daten...
            oSQL.Append("(")
            'Flag "löschen" nicht beachtet... Daten für Arten, die im Querformat dargestellt werden, sind dennoch vorhanden in der ÖKDB!
            oSQL.Append("ID_Verwendung IN (1,2) OR ")
            oSQL.Append("(ID_Verwendung=0 AND NOT tblDaten.ID_Art IN (SELECT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz = 96 AND tblArtenDetails.Wert_Long IN (387,388,389) AND tblArtenDetails.ID_Bundesland=" & CInt(_App.System.Bundesland) & "))")
            oSQL.Append(") AND ")

            'Genauigkeit
            oSQL.Append("ID_Toleranz IN (0,1,2,3,4)")

            _App.AddLog(clsEnums.eAction.eFilterSQL, "Abfrage: Herausgabeassistent", oSQL.ToString, -1, -1)
            Dim oDataSet As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, oSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            If oDataSet.Tables(0).Rows.Count = 0 Then

                'Status
                If Not _ProgressStyle Is Nothing Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If

                MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Return False

            End If

            With _ProgressStyle
                .MaxValue = oDataSet.Tables(0).Rows.Count
                .MinValue = 0
                .Value = 0
                .InfoText = "Datensätze werden verarbeitet... Bitte warten..."
                .Increment = 1
                .Refresh()
            End With

            Dim dX As Double
            Dim dY As Double

            Export_GUID_Daten.Clear()

            For Each orow As DataRow In oDataSet.Tables(0).Rows

                If Not _ProgressStyle Is Nothing Then
                    _ProgressStyle.PerformStep()
                End If

                If _ProgressQueryCancel = True Then
                    System.Windows.Forms.Application.DoEvents()
                    DeleteTempFiles()
                    System.Windows.Forms.Application.DoEvents()
                    Return False
                End If

                If NZ(orow("GUID_Daten").ToString, "") <> "" Then

                    If IsNumber(NZ(orow("xWGS84"), "")) Then dX = CDbl_DE(NZ(orow("xWGS84"), 0).ToString.Replace(".", ","))
                    If IsNumber(NZ(orow("yWGS84"), "")) Then dY = CDbl_DE(NZ(orow("yWGS84"), 0).ToString.Replace(".", ","))

                    If IsInFeatureSet(dX, dY) = True Then Export_GUID_Daten.Add(NZ(orow("GUID_Daten").ToString, ""))

                End If

            Next

            If Export_GUID_Daten.Count = 0 Then

                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing

                MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False

            End If


            'Artenliste
            System.Windows.Forms.Application.DoEvents()
            With _ProgressStyle
                .Value = 0
                .MaxValue = Export_GUID_Daten.Count
                .InfoText = "Artenliste wird erstellt... Bitte warten..."
                .Refresh()
            End With
            CreateArtenliste()
            System.Windows.Forms.Application.DoEvents()

            'Status
            If Not _ProgressStyle Is Nothing Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If

            Return CreateZipFile()


        Catch ex As Exception

            If Not _ProgressStyle Is Nothing Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If

            System.Windows.Forms.Application.DoEvents()

            DeleteTempFiles()

            Throw New Exception(ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Builds an OR-joined MTB condition from the wizard's list. Plain entries give MTB=n; entries
    ''' with a quadrant suffix give MTB=n AND MTBQ=q with NW 1, NO 2, SW 3, SO 4, so '5234' and
    ''' '5235 (NO)' give ((MTB=5234) OR (MTB=5235 AND MTBQ=2)). An empty list or any error returns
    ''' an empty string.
    ''' </summary>
    Private Function GetFilter_MTB() As String

        'Filter erstellen
        Dim oFilter As New StringBuilder
        Dim iTemp As Integer = 0

        Try

            If _AssiHerausgabe.Filter_MTBs.Count = 0 Then Return ""

            oFilter.Append("(")

            For Each sTemp As String In _AssiHerausgabe.Filter_MTBs
                ' The builder equals '(' only before the first entry, so OR is added from the
                ' second entry on.
                If oFilter.ToString <> "(" Then
                    oFilter.Append(" OR ")
                End If

                ' Only the exact suffix with a leading space, such as ' (NW)', is removed; the MTB
                ' number is inserted into the SQL as it stands.
                If sTemp.Contains("(") Then
                    If sTemp.Contains("NW") Then
                        iTemp = 1
                        sTemp = sTemp.Replace(" (NW)", "")
                    ElseIf sTemp.Contains("NO") Then
                        iTemp = 2
                        sTemp = sTemp.Replace(" (NO)", "")
                    ElseIf sTemp.Contains("SW") Then
                        iTemp = 3
                        sTemp = sTemp.Replace(" (SW)", "")
                    ElseIf sTemp.Contains("SO") Then
                        iTemp = 4
                        sTemp = sTemp.Replace(" (SO)", "")
                    Else
                        iTemp = 0
                    End If

                    If iTemp > 0 Then
                        ' An entry with a parenthesis but none of the four suffixes adds no
                        ' condition of its own.
                        oFilter.Append("(MTB=" & sTemp & " AND MTBQ=" & iTemp & ")")
                    End If
                Else
                    oFilter.Append("(MTB=" & sTemp & ")")
                End If
            Next

            oFilter.Append(")")

            Return oFilter.ToString

        Catch ex As Exception

            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Runs when cancel is pressed on the progress form. After a Yes it sets the flag read by the
    ''' DoWork row loops, closes the form and clears the field, which makes those loops skip
    ''' PerformStep; a No leaves the run going. Errors in here are ignored.
    ''' </summary>
    Private Sub _ProgressStyle_CancelClicked() Handles _ProgressStyle.CancelClicked

        Try

            If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                _ProgressQueryCancel = True
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If

        Catch ex As Exception
        End Try

    End Sub

End Class
