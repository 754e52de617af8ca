' Builds a single distribution-area polygon from a set of observation records and writes it as a
' polygon shapefile with a projection file. Callers set Observations, FileName, Properties and
' EPSG, then call StartExport, which checks the state and opens the progress window, and then
' DoExport. DoExport reads WGS84 coordinates for the observation GUIDs from tblDaten in batches
' and turns them into de-duplicated points, projecting them if needed. It then buffers each point
' by Properties.Puffer and unions the buffers into one geometry, which SaveFeatureSet writes to
' disk. The progress window's cancel button and the export loops share _WorkState, and the class
' raises WorkDone or WorkCanceled when it finishes.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Windows.Forms
Imports DotSpatial.Data
Imports NetTopologySuite
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Features
Imports NORNERIO.Standard.GIS.clsFunctions

Friend Class clsExport_Shape_Verbreitungsgebiet
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    Private _FileName As String = ""

    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' GUIDs of the observations to export; their count sets the work total and the progress range.
    ''' </summary>
    Private _Observations As clsGUIDCollection = Nothing
    Private _App As clsApplication = Nothing

    Private _FeatureSet_Polygons As FeatureSet = Nothing

    Private WithEvents _Progress As frmProgress

    Private _Properties As clsExport_Shape_Verbreitungsgebiet_Properties = Nothing

    Private _ShowProgress As Boolean = True
    ''' <summary>
    ''' Target coordinate system. Stored coordinates are WGS84 (4326), so any other value makes each
    ''' point be projected, and the value is also used for buffering and for the .prj file.
    ''' </summary>
    Private _EPSG As Integer = 4326

    Private _Points As New List(Of NetTopologySuite.Geometries.Point)
    ''' <summary>
    ''' Holds the WKT text of every point in _Points, in the same order, and is used to skip
    ''' duplicate coordinates.
    ''' </summary>
    Private _PointsList As New List(Of String)
    ''' <summary>
    ''' Shared with the cancel handler: InProgress during DoExport, CancelQuestioned after a
    ''' confirmed cancel, NoWork when idle or finished.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0


    Public Property ShowProgress() As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(ByVal Value As Boolean)
            _ShowProgress = Value
        End Set
    End Property
    Public Property EPSG() As Integer
        Get
            Return _EPSG
        End Get
        Set(ByVal value As Integer)
            _EPSG = value
        End Set
    End Property
    Public Property Properties() As clsExport_Shape_Verbreitungsgebiet_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal Value As clsExport_Shape_Verbreitungsgebiet_Properties)
            _Properties = Value
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            ' The name is stored trimmed, so leading or trailing spaces never reach the shapefile
            ' path.
            _FileName = Value.Trim
        End Set
    End Property

    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property
    Public Property Observations() As clsGUIDCollection
        Get
            Return _Observations
        End Get
        Set(ByVal Value As clsGUIDCollection)
            _Observations = Value
        End Set
    End Property
    Public Property WorkState() As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal Value As clsEnums.eExportState)
            _WorkState = Value
        End Set
    End Property
    Public ReadOnly Property NumToWork() As Integer
        Get
            Return _NumToWork
        End Get
    End Property
    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()
        _App = Application
        ' Starts with an empty collection bound to the application, so callers can add GUIDs
        ' without assigning a new collection.
        _Observations = New clsGUIDCollection(_App)
    End Sub

    Public Function StartExport() As Boolean
        Try
            ' A second export is refused while one is running or a cancel is pending. Only NoWork
            ' lets a new run start.
            If _WorkState <> clsEnums.eExportState.NoWork Then
                Return False
            End If

            _NumToWork = _Observations.Count
            _NumWorkDone = 0

            If _NumToWork = 0 Then
                MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' Points from an earlier run are cleared here, so DoExport starts from an empty list.
            _Points.Clear()
            _PointsList.Clear()

            If _ShowProgress Then
                _Progress = New frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Beobachtungen werden zusammengestellt... Bitte warten..."
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With

                ' Lets the progress window paint before the long-running loop starts on the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub SaveFeatureSet(oFeatureSet As FeatureSet, sFileName As String, DeleteFile As Boolean)
        '20170720 neu shapes auf Netzwerkverzeichnis speichern

        Dim oProj As clsCoordinateSystem

        ' For targets on a network drive, the shapefile is first written to a local temp file and
        ' then moved with all its files to the target. The .prj file is written directly at the
        ' target path.
        If IsOnNetworkDrive(sFileName) Then
            Dim FileFunc As New clsFileFunctions
            Dim ShapeTemp As String = ""
            Dim TempPath As String = ""
            ShapeTemp = FileFunc.GetTempFileName(".shp", TempPath, False)
            ' GetTempFileName returns the name and folder separately, so the folder gets a
            ' trailing backslash before the two are joined.
            If Not TempPath.EndsWith("\") Then TempPath &= "\"
            ShapeTemp = TempPath & ShapeTemp

            oFeatureSet.SaveAs(ShapeTemp, True)
            oProj = New clsCoordinateSystem(EPSG)
            ' A .prj file is written only when the coordinate system resolves to a positive EPSG
            ' code. An existing .prj is deleted first so the new one replaces it.
            If oProj.EPSG > 0 Then
                If System.IO.File.Exists(System.IO.Path.ChangeExtension(sFileName, ".prj")) Then System.IO.File.Delete(System.IO.Path.ChangeExtension(sFileName, ".prj"))
                oProj.WritePRJFile(sFileName)
            End If

            If System.IO.File.Exists(ShapeTemp) Then
                NORNERIO.Standard.GIS.clsFunctions.MoveShapeFile(ShapeTemp, sFileName)
            End If
        Else
            oFeatureSet.SaveAs(sFileName, True)
            oProj = New clsCoordinateSystem(EPSG)
            If oProj.EPSG > 0 Then
                If System.IO.File.Exists(System.IO.Path.ChangeExtension(sFileName, ".prj")) Then System.IO.File.Delete(System.IO.Path.ChangeExtension(sFileName, ".prj"))
                oProj.WritePRJFile(sFileName)
            End If

        End If

        ' The feature set is closed and disposed after saving, so the caller's
        ' _FeatureSet_Polygons cannot be used again. DoExport creates a new one on each run.
        If oFeatureSet IsNot Nothing Then
            oFeatureSet.Close()
            oFeatureSet.Dispose()
            oFeatureSet = Nothing
        End If

        ' DeleteFile removes the shapefile that was just written. DoExport passes False, so the
        ' result is kept.
        If DeleteFile Then
            If System.IO.File.Exists(sFileName) Then NORNERIO.Standard.GIS.clsFunctions.DeleteShapeFile(sFileName)
        End If
    End Sub
    Private Function StopExport(Optional DeleteFile As Boolean = False) As Boolean
        Try
            ' The file is written only when a feature exists. With no features, only the progress
            ' window is closed.
            If _FeatureSet_Polygons.Features.Count > 0 Then
                SaveFeatureSet(_FeatureSet_Polygons, FileName, DeleteFile)
            End If

            If _Progress IsNot Nothing Then _Progress.CloseProgress()
            _Progress = Nothing

            System.Windows.Forms.Application.DoEvents()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    
    ''' <summary>
    ''' Returns the class to NoWork so StartExport accepts a new run. A failure while closing the
    ''' progress window is ignored so the state is always reset.
    ''' </summary>
    Private Sub ResetExport()
        Try
            If _Progress IsNot Nothing Then _Progress.CloseProgress()
        Catch ex As Exception

        End Try
        _Progress = Nothing
        _WorkState = clsEnums.eExportState.NoWork
    End Sub

    Private Sub AddShapeFileFields()

        Dim functions As New NORNERIO.Standard.GIS.clsFunctions

        Try

            ' Primärschlüssel zur Tabelle hinzufügen
            _FeatureSet_Polygons.DataTable.Columns.Add(functions.GetShapeField("ID", NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 0, 0))

        Catch ex As Exception

        End Try
    End Sub
    Public Function DoExport() As Boolean
        Try
            Dim GUIDList As New System.Text.StringBuilder
            Dim Data As DataSet
            Dim newFeature As DotSpatial.Data.IFeature
            Dim oActPointFeature As NetTopologySuite.Geometries.Geometry
            Dim oActPolygonFeature As NetTopologySuite.Geometries.Geometry = Nothing
            Dim NTSFunc As New NORNERIO.Standard.GIS.clsFunctions

            ' From here the cancel handler can switch the state, and both loops check it on each
            ' pass.
            _WorkState = clsEnums.eExportState.InProgress

            _FeatureSet_Polygons = New DotSpatial.Data.FeatureSet(FeatureType.Polygon)

            AddShapeFileFields()

            For J As Integer = 0 To _Observations.Count - 1
                ' A confirmed cancel stops the run without writing a file. The handler has already
                ' closed the progress window.
                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    _WorkState = clsEnums.eExportState.NoWork

                    RaiseEvent WorkCanceled()
                    Return False
                End If

                ' GUIDs are joined with commas into an IN list. The first entry gets no leading
                ' comma.
                If GUIDList.ToString = "" Then
                    GUIDList.Append(FormatGUID(_Observations(J), _App.Database.OLEDBConnection, ",", True))
                Else
                    GUIDList.Append("," & FormatGUID(_Observations(J), _App.Database.OLEDBConnection, ",", True))
                End If

                ' A batch is sent once the list exceeds MaxQueryLength, or at the last GUID.
                ' Because the check comes after appending, a query can exceed the limit by one
                ' entry. For example, with a limit of 1000 and 40-character entries, a query runs
                ' after the 26th GUID (1040 characters), and the list is then cleared for the next
                ' batch.
                If GUIDList.ToString.Length > _App.Database.MaxQueryLength Or J = _Observations.Count - 1 Then
                    Data = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT xWGS84,yWGS84 FROM tblDaten WHERE GUID_Daten IN (" & GUIDList.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    If Data IsNot Nothing Then
                        ' A failure while reading rows ends the whole export in the reset state.
                        If Not AddDatasetToPointList(Data) Then
                            ResetExport()
                            Return False
                        End If
                    End If
                    GUIDList.Clear()
                End If

                _NumWorkDone += 1

                If _Progress IsNot Nothing Then
                    _Progress.Value = _NumWorkDone
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next


            ' If no row had usable coordinates, nothing is written and the method returns False.
            If _Points.Count = 0 Then
                ResetExport()
                Return False
            End If

            ' The same progress window is reused for the buffering phase, now counting unique
            ' points instead of observations.
            If _ShowProgress Then
                With _Progress
                    .Value = 0
                    .MaxValue = _Points.Count
                    .Increment = 1
                    .InfoText = "Verbreitungsgebiet wird erstellt... Bitte warten..."
                    .Refresh()
                End With

                System.Windows.Forms.Application.DoEvents()
            End If


            For I As Integer = 0 To _Points.Count - 1
                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    _WorkState = clsEnums.eExportState.NoWork

                    RaiseEvent WorkCanceled()
                    Return False
                End If

                oActPointFeature = _Points(I)

                ' Points whose buffering fails are skipped. After the call, only a result that is
                ' a Polygon is merged below.
                If Not NTSFunc.BufferGeometry(oActPointFeature, _EPSG, Properties.Puffer) Then
                    Continue For
                End If

                If oActPointFeature Is Nothing Then
                    Continue For
                Else
                    If Not TypeOf oActPointFeature Is NetTopologySuite.Geometries.Polygon Then
                        Continue For
                    End If

                    ' The first buffer starts the area. Each later buffer is merged into it with a
                    ' union.
                    If oActPolygonFeature Is Nothing Then
                        oActPolygonFeature = oActPointFeature
                    Else
                        ' Buffers that lie fully inside the current area are not unioned, which
                        ' saves work where points are close together. A union that throws is
                        ' ignored, so that point's buffer is left out.
                        If Not oActPolygonFeature.Contains(oActPointFeature) Then
                            Try
                                oActPolygonFeature = oActPolygonFeature.Union(oActPointFeature)
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                End If

                If _Progress IsNot Nothing Then
                    _Progress?.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next

            ' A cancel confirmed during the last point's DoEvents is not seen by the loop.
            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                _WorkState = clsEnums.eExportState.NoWork

                RaiseEvent WorkCanceled()
                Return False
            End If

            ' The area is empty when no buffer came back as a polygon; in that case no file is
            ' written.
            If oActPolygonFeature Is Nothing Then
                ResetExport()
                Return False
            End If
            ' The whole area is stored as one feature, so the shapefile has exactly one record.
            newFeature = _FeatureSet_Polygons.AddFeature(oActPolygonFeature)

            If Not StopExport(False) Then
                ResetExport()
                Return False
            End If

            ' Going back to NoWork lets StartExport run again on the same instance.
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
            Return True
        Catch ex As Exception
            ResetExport()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Appends one point per usable row to _Points. It returns False on any error, which makes
    ''' DoExport abort.
    ''' </summary>
    Private Function AddDatasetToPointList(ByRef oDataset As DataSet) As Boolean
        Dim _dX As Double
        Dim _dY As Double
        Dim newPoint As NetTopologySuite.Geometries.Point = Nothing
        Try
            For Each r As DataRow In oDataset.Tables(0).Rows
                ' A null coordinate becomes 0, and CDbl_DE converts the value to Double.
                _dX = CDbl_DE(NZ(r.Item("xWGS84"), 0))
                _dY = CDbl_DE(NZ(r.Item("yWGS84"), 0))
                ' Rows with both coordinates at 0, including nulls, are treated as having no
                ' location.
                If _dX = 0 And _dY = 0 Then Continue For
                If _EPSG <> 4326 Then
                    ' Points that cannot be projected from WGS84 to the target EPSG are dropped.
                    If Not Application.NetObjects.Projection.ProjectPoint(_dX, _dY, "4326", CStr(EPSG)) Then Continue For
                End If

                newPoint = Application.NetObjects.CreatePoint(_dX, _dY)
                If newPoint Is Nothing Then Continue For

                ' Duplicates are found by comparing WKT text after projection. Two observations
                ' with the same coordinates yield the same text, so only one buffer is made for
                ' them.
                If Not _PointsList.Contains(newPoint.AsText) Then
                    _Points.Add(newPoint)
                    _PointsList.Add(newPoint.AsText)
                End If
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs on the UI thread during a DoEvents call in the export loops. After the user confirms,
    ''' the loop sees CancelQuestioned on its next check and raises WorkCanceled. If the user
    ''' declines, the export simply continues.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        Try
            If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                _WorkState = clsEnums.eExportState.CancelQuestioned
                _Progress.CloseProgress()
                System.Windows.Forms.Application.DoEvents()
            End If

        Catch ex As Exception

        End Try
    End Sub


End Class
