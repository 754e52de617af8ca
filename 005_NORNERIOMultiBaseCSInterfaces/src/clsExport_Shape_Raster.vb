' Exports raster cells summarised from a set of observation GUIDs into one shapefile, with one
' polygon or one point per cell, chosen by Properties.RasterModus. Callers set Properties,
' FileName, EPSG and Observations, then call StartExport, which configures a clsRasterData, and
' then DoExport, which computes the cells, optionally shows a cancelable progress form and runs
' DoExport_Intern. DoExport_Intern adds one feature per cell with its attributes, reprojecting
' when the cells' coordinate system differs from the target EPSG, and then StopExport writes the
' filled feature set through SaveFeatureSet. The loop and the progress form's cancel handler share
' _WorkState: the handler sets CancelQuestioned, and the loop then saves and deletes the partial
' file and raises WorkCanceled instead of WorkDone.
Option Strict On
Option Explicit On
Option Infer Off

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsConstants
Imports NORNERIO.MultiBaseCS.Enums
Imports NORNERIO.MultiBaseCS.Assistents.DevEx


Friend Class clsExport_Shape_Raster

#Region "Private Klassenvariablen/Konstanten"

    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    Private _FileName As String = ""
    Private _Observations As clsGUIDCollection = Nothing

    Private _App As BaseClasses.clsApplication = Nothing
    Private _FeatureSet_Points As DotSpatial.Data.FeatureSet = Nothing
    Private _FeatureSet_Polygons As DotSpatial.Data.FeatureSet = Nothing
    Private _Properties As clsExport_Shape_Raster_Properties = Nothing
    ''' <summary>
    ''' 4326 is the EPSG code for WGS84 longitude/latitude, so output stays geographic unless a
    ''' caller sets EPSG.
    ''' </summary>
    Private _EPSG As Integer = 4326
    Private _RasterData As clsRasterData = Nothing

    ''' <summary>
    ''' Shared between the export loop and _Progress_CancelClicked. StartExport refuses to run
    ''' unless it is NoWork, and every finished or canceled export resets it to NoWork.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    Private _NumToWork As Integer = 0
    ''' <summary>
    ''' Counts every cell the loop visits, including cells later skipped as empty or unprojectable,
    ''' so it can reach NumToWork even when fewer features are written.
    ''' </summary>
    Private _NumWorkDone As Integer = 0


    Private Const cPROJ4WGS84 As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "

#End Region 'Private Klassenvariablen/Konstanten

#Region "Propertys"

    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' Created only in DoExport when ShowProgress is True and stays Nothing otherwise, which is why
    ''' the code calls it with ?. and checks it for Nothing.
    ''' </summary>
    Private WithEvents _Progress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
    Private _ShowProgress As Boolean = True

    Public Property ShowProgress As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(value As Boolean)
            _ShowProgress = value
        End Set
    End Property


    Public Property EPSG As Integer
        Get
            Return _EPSG
        End Get
        Set(value As Integer)
            _EPSG = value
        End Set
    End Property

    Public Property Properties As clsExport_Shape_Raster_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal Value As clsExport_Shape_Raster_Properties)
            _Properties = Value
        End Set
    End Property

    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            ' Trim is called on the assigned value, so assigning Nothing raises a
            ' NullReferenceException rather than storing an empty name.
            _FileName = Value.Trim
        End Set
    End Property


    Public ReadOnly Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
    End Property

    Public Property Observations As clsGUIDCollection
        Get
            Return _Observations
        End Get
        Set(ByVal Value As clsGUIDCollection)
            _Observations = Value
        End Set
    End Property

    Public Property WorkState As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal Value As clsEnums.eExportState)
            _WorkState = Value
        End Set
    End Property

    Public ReadOnly Property NumToWork As Integer
        Get
            Return _NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property

#End Region 'Propertys

#Region "Konstruktor/Destruktor"

    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        MyBase.New()
        _App = Application
        ' Starts with an empty collection so StartExport's Count check works even if a caller
        ' never assigns Observations.
        _Observations = New clsGUIDCollection(_App)

    End Sub


#End Region 'Konstruktor/Destruktor

#Region "Funktionen/Methoden"

    ''' <summary>
    ''' Returns False without side effects when an export is already running. Otherwise it builds a
    ''' fresh _RasterData from Properties, which must already be set. It returns False if there are
    ''' no observations. The raster is configured before that check, so a False result can still
    ''' replace _RasterData.
    ''' </summary>
    Public Function StartExport() As Boolean
        Try

            If _WorkState <> clsEnums.eExportState.NoWork Then
                Return False
            End If
            _NumToWork = 0

            _RasterData = New clsRasterData(_App, Properties.RasterType)
            If _RasterData Is Nothing Then
                MessageBox.Show("Das Export-Raster konnte nicht initialisiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            With _RasterData
                .GUIDs_Daten = _Observations


                .IsUseHerausgabe = Properties.IsUseHerausgabe
                .IsUseVerwendung = Properties.IsUseVerwendung
                .IsExportBehoerdenintern = Properties.IsExportBehoerdenintern

                .Genauigkeit = Properties.Genauigkeit
                ' Both "without empty items" modes, for points and for polygons, turn off
                ' FillAllRasters. All other modes ask the raster data to fill every cell,
                ' including those without observations.
                Select Case Properties.RasterModus
                    Case frmAssiExportShape.eRasterModus.PolygonWithoutEmptyItems, frmAssiExportShape.eRasterModus.PointWithoutEmptyItems
                        .FillAllRasters = False
                    Case Else
                        .FillAllRasters = True
                End Select
                .ShowProgress = _ShowProgress

            End With


            If _Observations.Count = 0 Then
                MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw New Exception("Der Export von Daten war nicht erfolgreich.", ex)
        End Try

    End Function


    ''' <summary>
    ''' When the target is on a network drive, the set is first saved as a temporary local .shp, the
    ''' .prj is written at the final path, and the shapefile is then moved there. Otherwise it is
    ''' saved in place. Afterwards the set is closed and disposed, and with DeleteFile the shapefile
    ''' just written is removed again, which is how a canceled export discards its partial output.
    ''' </summary>
    Private Sub SaveFeatureSet(oFeatureSet As DotSpatial.Data.FeatureSet, sFileName As String, DeleteFile As Boolean)
        Dim oCoordSys As Standard.GIS.clsCoordinateSystem

        If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(sFileName) = True Then
            Dim oFileFunc As New Standard.BaseClasses.clsFileFunctions
            Dim sTempPath As String = ""
            Dim sTempFN As String = ""
            sTempFN = oFileFunc.GetTempFileName(".shp", sTempPath, False)


            ' GetTempFileName returns the folder and the bare name separately, so a separator is
            ' ensured before joining them.
            If Not sTempPath.EndsWith("\") Then sTempPath = sTempPath & "\"
            sTempFN = sTempPath & sTempFN

            oFeatureSet.SaveAs(sTempFN, True)

            oCoordSys = New Standard.GIS.clsCoordinateSystem(EPSG)
            ' A .prj is written only for a positive EPSG code. Any existing .prj is deleted first
            ' so that a stale projection file from an earlier export cannot stay next to the new
            ' data.
            If oCoordSys.EPSG > 0 Then
                If IO.File.Exists(IO.Path.ChangeExtension(sFileName, ".prj")) = True Then
                    IO.File.Delete(IO.Path.ChangeExtension(sFileName, ".prj"))
                End If
                oCoordSys.WritePRJFile(sFileName)
            End If

            If IO.File.Exists(sTempFN) = True Then
                Standard.GIS.clsFunctions.MoveShapeFile(sTempFN, sFileName)

            End If

        Else

            oFeatureSet.SaveAs(sFileName, True)

            oCoordSys = New Standard.GIS.clsCoordinateSystem(EPSG)
            If oCoordSys.EPSG > 0 Then
                If IO.File.Exists(IO.Path.ChangeExtension(sFileName, ".prj")) = True Then
                    IO.File.Delete(IO.Path.ChangeExtension(sFileName, ".prj"))
                End If
                oCoordSys.WritePRJFile(sFileName)
            End If


        End If
        If Not oFeatureSet Is Nothing Then
            oFeatureSet.Close()
            oFeatureSet.Dispose()
            ' Only clears the ByVal parameter; the caller's field still points to the now disposed
            ' feature set.
            oFeatureSet = Nothing
        End If
        If DeleteFile = True Then
            If IO.File.Exists(sFileName) = True Then
                Standard.GIS.clsFunctions.DeleteShapeFile(sFileName)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Only one of the two sets ever gets features for a given RasterModus, so the points set is
    ''' checked first and the polygon set only if that is empty. If both are empty, nothing is
    ''' written and the result is still True. The Finally block drops _RasterData and the progress
    ''' form, so each export needs a new StartExport call.
    ''' </summary>
    Private Function StopExport(Optional DeleteFile As Boolean = False) As Boolean
        Try

            If _FeatureSet_Points.Features.Count > 0 Then
                SaveFeatureSet(_FeatureSet_Points, FileName, DeleteFile)
            ElseIf _FeatureSet_Polygons.Features.Count > 0 Then
                SaveFeatureSet(_FeatureSet_Polygons, FileName, DeleteFile)
            End If

            Return True

        Catch ex As Exception
            _Progress?.CloseProgress()
            Throw New Exception("Das Speichern der Shape-Datei war nicht erfolgreich.", ex)
        Finally
            _RasterData = Nothing
            _Progress?.CloseProgress()
            _Progress = Nothing
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Function

    ''' <summary>
    ''' Adds the same fourteen attribute columns to whichever feature set matches RasterModus. The
    ''' names stay within the 10-character limit of dBase field names in shapefiles. DoExport_Intern
    ''' writes to these exact names, so a rename here must be repeated there.
    ''' </summary>
    Private Sub AddShapeFileFields()
        Dim oFuncShp As New Standard.GIS.clsFunctions
        Try

            Select Case Properties.RasterModus
                Case frmAssiExportShape.eRasterModus.PolygonWithEmptyItems, frmAssiExportShape.eRasterModus.PolygonWithoutEmptyItems
                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("RasterID", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("RasterName", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("RasterWert", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))

                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("ArtDeutsch", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("ArtWissens", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("ID_Art", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("ErsteBeoba", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("ErstesJahr", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))
                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("LetzteBeob", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("LetztesJah", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))

                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("AnzArten", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))
                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("AnzBeobach", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))
                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("AnzDummy", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))
                    _FeatureSet_Polygons.DataTable.Columns.Add(oFuncShp.GetShapeField("AnzKeinNac", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))

                Case Else
                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("RasterID", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("RasterName", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("RasterWert", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))

                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("ArtDeutsch", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("ArtWissens", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("ID_Art", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("ErsteBeoba", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("ErstesJahr", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))
                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("LetzteBeob", Standard.GIS.clsFunctions.eShapeFieldType.StringField, 0, 0))
                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("LetztesJah", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))

                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("AnzArten", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))
                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("AnzBeobach", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))
                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("AnzDummy", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))
                    _FeatureSet_Points.DataTable.Columns.Add(oFuncShp.GetShapeField("AnzKeinNac", Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))
            End Select


        Catch ex As Exception
            Throw New Exception("Das Hinzufügen der Felder zur Shape-Datei war nicht erfolgreich.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Requires a successful StartExport, since it uses _RasterData. DoWork computes the cells, and
    ''' False is returned if that fails or yields no cells. The progress bar runs from 0 to the cell
    ''' count in steps of one cell.
    ''' </summary>
    Public Function DoExport() As Boolean

        Try

            If _RasterData.DoWork = False Then Return False

            If _RasterData.Count = 0 Then Return False
            _NumToWork = _RasterData.Count
            _NumWorkDone = 0


            If _ShowProgress = True Then

                _Progress = New Standard.Components.Forms.frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Rasterdaten werden exportiert... Bitte warten..."
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With


                ' Lets the newly shown progress form paint before the long loop blocks the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()
            End If


            Return DoExport_Intern

        Catch ex As Exception
            Throw New Exception("Der Export von Daten war nicht erfolgreich.", ex)

        End Try

    End Function

    ''' <summary>
    ''' Both feature sets are created on every run, but only the one matching RasterModus gets
    ''' columns and features. On any exception, the catch block releases the raster data, the
    ''' progress form and both sets before rethrowing.
    ''' </summary>
    Private Function DoExport_Intern() As Boolean
        Dim lngFldCount As Integer = 0
        Dim i As Integer

        Dim RasterItem As clsRasterDataItem
        Dim oFeature As DotSpatial.Data.IFeature
        Dim Lat As Double = 0, [Long] As Double = 0
        Dim Polygon As NetTopologySuite.Geometries.Geometry = Nothing
        Dim oCoordSys As Standard.GIS.clsCoordinateSystem
        Dim CoordSystemsDiffer As Boolean = False

        Try

            _FeatureSet_Points = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Point)

            _FeatureSet_Polygons = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Polygon)

            AddShapeFileFields()


            ' The first cell's PROJ4 is compared with the target EPSG, and the result decides
            ' reprojection for all cells, while each projection call still uses the item's own
            ' PROJ4. FromEPSG changes the application-wide CoordSys object to the target system.
            oCoordSys = New Standard.GIS.clsCoordinateSystem(_RasterData.Item(0).PROJ4)
            _App.NetObjects.CoordSys.FromEPSG(_EPSG)
            If oCoordSys.IsEqual(_App.NetObjects.CoordSys.PROJ4String) = False Then
                CoordSystemsDiffer = True
            End If


            For i = 0 To _RasterData.Count - 1
                RasterItem = _RasterData.Item(i)
                ' Checked at the top of each iteration. The DoEvents call below can run the cancel
                ' handler, so a confirmed cancel is seen on the next pass: the partial file is
                ' saved and deleted, and True is returned.
                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    StopExport(True)
                    _WorkState = clsEnums.eExportState.NoWork

                    RaiseEvent WorkCanceled()

                    Return True
                End If

                ' Counted before the empty and projection checks, so skipped cells still advance
                ' the progress bar.
                _NumWorkDone = _NumWorkDone + 1

                If Not _Progress Is Nothing Then
                    _Progress.Value = _NumWorkDone
                    System.Windows.Forms.Application.DoEvents()
                End If

                Select Case Properties.RasterModus
                    Case frmAssiExportShape.eRasterModus.PolygonWithoutEmptyItems, frmAssiExportShape.eRasterModus.PointWithoutEmptyItems
                        ' A cell with no observations and no negative records is dropped. For
                        ' example, 0 + 0 = 0 skips the cell, while 0 observations with 2 negative
                        ' records gives 2 and the cell is exported.
                        If (RasterItem.Anzahl_Beobachtungen + RasterItem.Anzahl_Negativnachweise) = 0 Then
                            Continue For
                        End If
                End Select

                Select Case Properties.RasterModus
                    Case frmAssiExportShape.eRasterModus.PolygonWithEmptyItems, frmAssiExportShape.eRasterModus.PolygonWithoutEmptyItems
                        Polygon = RasterItem.Geometry
                        If CoordSystemsDiffer = True Then
                            ' A geometry that fails to reproject is skipped without any message,
                            ' so the file can contain fewer cells than were counted.
                            If _App.NetObjects.Projection.ProjectGeometry(Polygon, RasterItem.PROJ4, _App.NetObjects.CoordSys.PROJ4String) = False Then
                                Continue For
                            End If
                        End If

                        oFeature = _FeatureSet_Polygons.AddFeature(Polygon)
                    Case Else

                        ' X is used as longitude and Y as latitude, the order that ProjectPoint
                        ' and CreatePoint receive.
                        [Long] = RasterItem.X
                        Lat = RasterItem.Y
                        If CoordSystemsDiffer = True Then
                            If _App.NetObjects.Projection.ProjectPoint([Long], Lat, RasterItem.PROJ4, _App.NetObjects.CoordSys.PROJ4String) = False Then
                                Continue For
                            End If
                        End If

                        oFeature = _FeatureSet_Points.AddFeature(_App.NetObjects.CreatePoint([Long], Lat))

                End Select


                ' RasterID holds RasterValue and RasterWert holds ChildRasterValue, so the column
                ' names do not match the item properties one to one.
                oFeature.DataRow.Item("RasterName") = RasterItem.RasterName.Trim
                oFeature.DataRow.Item("RasterID") = RasterItem.RasterValue
                oFeature.DataRow.Item("RasterWert") = RasterItem.ChildRasterValue

                ' Species lists are joined with "|" and cut to 254 characters, the maximum length
                ' of a dBase character field. Long lists are silently truncated, while AnzArten
                ' still holds the full count.
                oFeature.DataRow.Item("ArtDeutsch") = Standard.Components.clsGlobalFunctions.Substring(Standard.Components.clsGlobalFunctions.StringListToString(RasterItem.Arten_Deutsch, "", "", True, "", "|").Trim, 254)
                oFeature.DataRow.Item("ArtWissens") = Standard.Components.clsGlobalFunctions.Substring(Standard.Components.clsGlobalFunctions.StringListToString(RasterItem.Arten_Wissenschaftlich, "", "", True, "", "|").Trim, 254)
                oFeature.DataRow.Item("ID_Art") = Standard.Components.clsGlobalFunctions.Substring(Standard.Components.clsGlobalFunctions.IntegerListToString(RasterItem.Arten_ID_Art, "", "", True, "", "|").Trim, 254)

                If RasterItem.Last_Datum.HasValue = True Then
                    ' Dates are written as text in day.month.year form, and a missing date becomes
                    ' a null field rather than an empty string.
                    oFeature.DataRow.Item("LetzteBeob") = RasterItem.Last_Datum.Value.ToString("dd.MM.yyyy")
                Else
                    oFeature.DataRow.Item("LetzteBeob") = DBNull.Value
                End If
                oFeature.DataRow.Item("LetztesJah") = RasterItem.Last_Year

                If RasterItem.First_Datum.HasValue = True Then
                    oFeature.DataRow.Item("ErsteBeoba") = RasterItem.First_Datum.Value.ToString("dd.MM.yyyy")
                Else
                    oFeature.DataRow.Item("ErsteBeoba") = DBNull.Value
                End If
                oFeature.DataRow.Item("ErstesJahr") = RasterItem.First_Year

                ' The species count is taken from the number of species IDs, not from the name
                ' lists.
                oFeature.DataRow.Item("AnzArten") = RasterItem.Arten_ID_Art.Count
                oFeature.DataRow.Item("AnzBeobach") = RasterItem.Anzahl_Beobachtungen
                oFeature.DataRow.Item("AnzDummy") = RasterItem.Anzahl_DummyArten
                oFeature.DataRow.Item("AnzKeinNac") = RasterItem.Anzahl_Negativnachweise


            Next i

            ' A cancel confirmed during the last cell's DoEvents is not seen by the loop.
            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                StopExport(True)
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return True
            End If

            ' Normal completion: the filled set is saved without deletion before WorkDone is
            ' raised.
            StopExport()

            _WorkState = clsEnums.eExportState.NoWork

            RaiseEvent WorkDone()

            Return True

        Catch ex As Exception
            _RasterData = Nothing
            _Progress?.CloseProgress()
            _Progress = Nothing
            _FeatureSet_Points?.Dispose()
            _FeatureSet_Points = Nothing
            _FeatureSet_Polygons?.Dispose()
            _FeatureSet_Polygons = Nothing
            Throw New Exception("Der Export von Daten war nicht erfolgreich.", ex)


        End Try

    End Function

    ''' <summary>
    ''' On Yes, the handler only sets the flag and closes the form; the running loop does the
    ''' saving, deleting and event raising. On No, nothing changes and the export continues.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        Select Case MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case System.Windows.Forms.DialogResult.Yes
                _WorkState = clsEnums.eExportState.CancelQuestioned
                _Progress?.CloseProgress()
                System.Windows.Forms.Application.DoEvents()
        End Select

    End Sub

#End Region 'Funktionen/Methoden

End Class
