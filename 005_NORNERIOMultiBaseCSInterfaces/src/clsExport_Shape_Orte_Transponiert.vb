' Exports transposed locations for a set of observation GUIDs to a point shapefile. A caller sets
' Observations, Properties, EPSG and FileName, then calls StartExport, which deletes any existing
' shapefile, optionally shows a progress window, and configures and fills the clsTransponierteOrte
' worker. DoExport then takes the worker's feature set and writes it through StopExport and
' SaveFeatureSet. The progress window is shared by both calls: the worker's progress events
' advance it, and its cancel button sets a flag on the worker. WorkDone or WorkCanceled reports
' how DoExport ended.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.Forms
Imports DotSpatial.Data
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsFunctions

Friend Class clsExport_Shape_Orte_Transponiert

    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    Private _FileName As String = ""

    Private _Observations As clsGUIDCollection = Nothing
    Private _App As clsApplication = Nothing
    Private _FeatureSet_Points As FeatureSet = Nothing
    Private _Properties As clsExport_Shape_Orte_Transponiert_Properties = Nothing
    ''' <summary>
    ''' Default coordinate system code. It is handed to the worker in StartExport and used again in
    ''' SaveFeatureSet to write the .prj file.
    ''' </summary>
    Private _EPSG As Integer = 4326
    ''' <summary>
    ''' StartExport runs only while this is NoWork. DoExport sets it to InProgress and resets it to
    ''' NoWork on every return path.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

    Public Event WorkDone()
    Public Event WorkCanceled()

    Private WithEvents _Progress As frmProgress
    ''' <summary>
    ''' Created once in the constructor and reused for each export. Its PerformProgressStep event
    ''' moves the progress bar, and its CancelQuestioned flag receives the user's cancel request.
    ''' </summary>
    Private WithEvents _TransponierteOrte As clsTransponierteOrte = Nothing
    Private _ShowProgress As Boolean = True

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

    Public Property Observations() As clsGUIDCollection
        Get
            Return _Observations
        End Get
        Set(ByVal Value As clsGUIDCollection)
            _Observations = Value
        End Set
    End Property

    Public Property Properties() As clsExport_Shape_Orte_Transponiert_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal Value As clsExport_Shape_Orte_Transponiert_Properties)
            _Properties = Value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value.Trim
        End Set
    End Property

    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property

    Public Property WorkState() As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal Value As clsEnums.eExportState)
            _WorkState = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes through the worker's count, or 0 when there is no worker. StartExport reads it after
    ''' FillOrte to rescale the progress bar.
    ''' </summary>
    Public ReadOnly Property NumToWork() As Integer
        Get
            If _TransponierteOrte Is Nothing Then
                NumToWork = 0
            Else
                NumToWork = _TransponierteOrte.NumToWork
            End If
        End Get
    End Property

    Public ReadOnly Property NumWorkDone() As Integer
        Get
            If _TransponierteOrte Is Nothing Then
                NumWorkDone = 0
            Else
                NumWorkDone = _TransponierteOrte.NumWorkDone
            End If
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)

        MyBase.New()
        _App = Application
        _Observations = New clsGUIDCollection(_App)

        _TransponierteOrte = New clsTransponierteOrte(_App)

    End Sub

    ''' <summary>
    ''' Prepares an export without writing the file; DoExport must follow. Returns True only when
    ''' FillOrte succeeded and produced at least one item. It returns False if work is already
    ''' running, the old shapefile cannot be deleted, filling fails, nothing was found, or any
    ''' exception occurs.
    ''' </summary>
    Public Function StartExport() As Boolean

        Dim sMessage As New Text.StringBuilder

        Try

            If _WorkState <> clsEnums.eExportState.NoWork Then
                Return False
            End If

            ' The target keeps the directory and base name of FileName and forces the .shp
            ' extension. For example, C:\out\orte.dbf becomes C:\out\orte.shp. StopExport builds
            ' the same path, so the deleted file and the written file always match.
            If Standard.GIS.clsFunctions.DeleteShapeFile(IO.Path.GetDirectoryName(FileName) & "\" & IO.Path.GetFileNameWithoutExtension(FileName) & ".shp") = False Then
                Return False
            End If

            If _ShowProgress = True Then
                _Progress = New frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    ' The first phase counts observations. After filling, the bar is rescaled to
                    ' NumToWork.
                    .MaxValue = _Observations.Count
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Transponierte Orte werden ermittelt... Bitte warten..."
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With
                System.Windows.Forms.Application.DoEvents()
            End If

            With _TransponierteOrte
                .GUIDsDaten = Observations
                .EPSG = EPSG
                ' Properties must be assigned before StartExport. If it is Nothing, this line
                ' throws, and the Catch block closes the progress window and returns False.
                .ShapeFieldList = Properties.ShapeFieldList
                .UseShapeFieldNames = True
                .JahrVon = Properties.JahrVon
                .JahrBis = Properties.JahrBis
            End With

            If _TransponierteOrte.FillOrte() = False Then
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                _TransponierteOrte.Dispose()
                StartExport = False
                Exit Function
            End If

            ' An empty result closes the window, disposes the worker and warns the user instead of
            ' writing an empty shapefile.
            If _TransponierteOrte.NumToWork = 0 Then
                If _Progress IsNot Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                _TransponierteOrte.Dispose()
                MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If _ShowProgress = True Then
                With _Progress
                    .MinValue = 0
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Transponierte Orte werden exportiert... Bitte warten..."
                    .Refresh()
                End With
                System.Windows.Forms.Application.DoEvents()
            End If

            StartExport = True

        Catch ex As Exception

            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
            End If
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Narrows each string column to its longest value, writes the shapefile and its .prj file,
    ''' then closes and disposes the feature set. When DeleteFile is True, the written shapefile is
    ''' removed again.
    ''' </summary>
    Private Sub SaveFeatureSet(ByVal oFeatureSet As DotSpatial.Data.FeatureSet, ByVal sFileName As String, ByVal DeleteFile As Boolean)
        Dim iLength As Integer
        Dim iTempLength As Integer = 0
        For Each oField As DotSpatial.Data.Field In oFeatureSet.DataTable.Columns
            If oField.DataType = System.Type.GetType("System.String") Then
                iLength = 0
                For Each oDataRow As System.Data.DataRow In oFeatureSet.DataTable.Rows
                    iTempLength = oDataRow(oField.ColumnName).ToString().Length
                    If iTempLength > iLength Then
                        iLength = iTempLength
                    End If
                Next

                ' The longest value sets the width. For example, a longest value of 37 characters
                ' gives Length 37. A column whose longest value has 300 characters, or whose
                ' values are all empty (0), keeps its existing width.
                If iLength > 0 AndAlso iLength <= 254 Then  'Länge auf 254 begrenzen.
                    oField.Length = CByte(iLength)
                    oField.MaxLength = iLength
                End If
            End If
        Next

        ' On a network drive the shapefile is first saved to a local temporary file and then moved
        ' to the target. Elsewhere it is saved directly.
        If IsOnNetworkDrive(sFileName) Then
            Dim filefunct As New NORNERIO.Standard.BaseClasses.clsFileFunctions
            Dim sTempFolder As String = ""
            Dim sTempFile As String = ""

            sTempFile = filefunct.GetTempFileName(".shp", sTempFolder, False)

            If sTempFolder.EndsWith("\") = False Then sTempFolder = sTempFolder & "\"
            sTempFile = sTempFolder & sTempFile
            oFeatureSet.SaveAs(sTempFile, True)
            Dim oCoordinateSystem As New clsCoordinateSystem(EPSG)
            If oCoordinateSystem.EPSG > 0 Then
                If System.IO.File.Exists(System.IO.Path.ChangeExtension(sFileName, ".prj")) Then System.IO.File.Delete(System.IO.Path.ChangeExtension(sFileName, ".prj"))
                ' The .prj file is written straight to the target path, before the temporary
                ' shapefile is moved there. Any existing .prj file is deleted first.
                oCoordinateSystem.WritePRJFile(sFileName)
            End If

            If System.IO.File.Exists(sTempFile) Then
                Standard.GIS.clsFunctions.MoveShapeFile(sTempFile, sFileName)
            End If
        Else
            oFeatureSet.SaveAs(sFileName, True)
            Dim oCoordinateSystem As New clsCoordinateSystem(EPSG)
            If oCoordinateSystem.EPSG > 0 Then
                If System.IO.File.Exists(System.IO.Path.ChangeExtension(sFileName, ".prj")) Then System.IO.File.Delete(System.IO.Path.ChangeExtension(sFileName, ".prj"))
                oCoordinateSystem.WritePRJFile(sFileName)
            End If
        End If
        ' Setting the ByVal parameter to Nothing affects only the local copy. _FeatureSet_Points
        ' still refers to the now disposed feature set.
        If oFeatureSet IsNot Nothing Then
            oFeatureSet.Close()
            oFeatureSet.Dispose()
            oFeatureSet = Nothing
        End If
        If DeleteFile = True Then
            If System.IO.File.Exists(sFileName) Then Standard.GIS.clsFunctions.DeleteShapeFile(sFileName)
        End If
    End Sub
    ''' <summary>
    ''' Saves only when the feature set exists and has at least one feature. It always tries to
    ''' close the progress window. Returns False only when an exception occurs.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean

        Try

            If _FeatureSet_Points IsNot Nothing AndAlso _FeatureSet_Points.Features.Count > 0 Then
                SaveFeatureSet(_FeatureSet_Points, IO.Path.GetDirectoryName(FileName) & "\" & IO.Path.GetFileNameWithoutExtension(FileName) & ".shp", DeleteFile)
            End If

            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
            End If
            System.Windows.Forms.Application.DoEvents()

            StopExport = True

        Catch ex As Exception

            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
            End If
            StopExport = False

        End Try

    End Function

    ''' <summary>
    ''' Must follow a successful StartExport, because it reads the feature set the worker built
    ''' during FillOrte. Each path raises exactly one of WorkDone or WorkCanceled.
    ''' </summary>
    Public Function DoExport() As Boolean

        '*************************************************************************
        _WorkState = clsEnums.eExportState.InProgress
        '*************************************************************************
        _FeatureSet_Points = _TransponierteOrte.GetFeatureSet

        ' With no feature set nothing is saved. StopExport(True) still runs so that the progress
        ' window is closed.
        If _FeatureSet_Points Is Nothing Then
            Me.StopExport(True)
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkCanceled()
            Return False
        Else
            If StopExport() = False Then
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return False
            End If
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
            Return True
        End If

    End Function

    ''' <summary>
    ''' Cancels only after the user confirms. It sets the worker's CancelQuestioned flag and closes
    ''' the window. Any exception here is swallowed so the handler never fails.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

        Try

            If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                _TransponierteOrte.CancelQuestioned = True
                _Progress.CloseProgress()
                System.Windows.Forms.Application.DoEvents()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The worker passes its running count, which is assigned directly as the bar value. DoEvents
    ''' lets the window repaint and the cancel button respond while the work continues.
    ''' </summary>
    Private Sub _TransponierteOrte_PerformProgressStep(ByVal NumWorkDone As Integer) Handles _TransponierteOrte.PerformProgressStep
        If _Progress IsNot Nothing Then
            _Progress.Value = NumWorkDone
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

End Class
