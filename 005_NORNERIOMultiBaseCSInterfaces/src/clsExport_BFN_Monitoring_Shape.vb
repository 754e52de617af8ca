' Exports monitoring locations from tblGeometrie for one reporting period to a GeoPackage or to
' shapefiles, with one feature per location and text columns holding its assessments. A caller
' sets FileName, Properties and EPSG, then calls StartExport, which validates the input, clears
' old suffixed shapefiles, counts the matching locations and opens the progress window. DoExport
' then runs the same filter as a full query, can recheck the assessments, fills separate point,
' line and polygon feature sets that share one column layout, and hands them to StopExport to be
' written. _WorkState carries the cancel request from the progress window's handler into
' DoExport's loops. _Progress is created in StartExport and used by DoExport and StopExport.
Imports System.Text
Imports System.IO
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DotSpatial.Data
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS.clsFunctions
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.BaseClasses
Imports Microsoft.WindowsAPICodePack.Taskbar

''' <summary>
''' Runs one export at a time: StartExport refuses to start unless _WorkState is NoWork, and
''' DoExport sets it back to NoWork after it finishes or is cancelled, so the instance can be used
''' again.
''' </summary>
Public Class clsExport_BFN_Monitoring_Shape

#Region " İnit"
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    ''' <summary>
    ''' Only set inside SaveFeatureSetToGeoPackage, where each call opens the package and disposes
    ''' it again before returning.
    ''' </summary>
    Private _GeoPackage As clsGeoPackage = Nothing

    Private _App As clsApplication = Nothing
    Private _FileName As String = ""
    ''' <summary>
    ''' The three sets are created fresh in DoExport and all get the same columns from
    ''' AddFieldToFeatureSet. StopExport uses their feature counts to choose the layer names or file
    ''' names.
    ''' </summary>
    Private _FeatureSet_Points As FeatureSet = Nothing
    Private _FeatureSet_Lines As FeatureSet = Nothing
    Private _FeatureSet_Polygons As FeatureSet = Nothing
    Private _Properties As clsExport_Shape_BFN_Monitoring_Properties = Nothing
    ''' <summary>
    ''' Output coordinate system. DoExport treats the stored geometries as 4326 and reprojects only
    ''' when this value differs.
    ''' </summary>
    Private _EPSG As Integer = 4326
    ''' <summary>
    ''' Moves from NoWork to InProgress in DoExport. The cancel handler sets CancelQuestioned, and
    ''' the loops check for it once per location.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    ''' <summary>
    ''' Set by the DCount in StartExport and used as the progress maximum. That count has no join,
    ''' while DoExport's query joins tblFFHLRT or tblArten, so the two numbers can differ.
    ''' </summary>
    Private _NumToWork As Integer = 0
    ''' <summary>
    ''' Reset before each pass over the rows. It counts only the rows that reach the end of a pass,
    ''' so rows skipped with Continue For do not advance the bar.
    ''' </summary>
    Private _NumWorkDone As Integer = 0

    '  Events
    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' Declared WithEvents so that _Progress_CancelClicked and _Progress_Progress receive the
    ''' window's events.
    ''' </summary>
    Private WithEvents _Progress As Global.NORNERIO.Standard.Components.Forms.frmProgress
    Private _ShowProgress As Boolean = True

    ' Eigenschaften ----------------------------------------------------------------------------------------------------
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

    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            ' The path is trimmed on assignment, so the extension checks elsewhere see no trailing
            ' blanks.
            _FileName = value.Trim
        End Set
    End Property

    Public ReadOnly Property Application As clsApplication
        Get
            Return _App
        End Get
    End Property

    Public Property Properties As clsExport_Shape_BFN_Monitoring_Properties
        Get
            Return _Properties
        End Get
        Set(value As clsExport_Shape_BFN_Monitoring_Properties)
            _Properties = value
        End Set
    End Property

    Public Property WorkState As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(value As clsEnums.eExportState)
            _WorkState = value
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

    ' Initialisierung -------------------------------------------------------------------------------------------------
    Public Sub New(Application As clsApplication)
        _App = Application
    End Sub
#End Region

#Region "Funktionen/Sub´s"
    ''' <summary>
    ''' Returns False without changing _WorkState whenever a check fails or there is nothing to
    ''' export. A True result means DoExport may run. When ShowProgress is on, DoExport also relies
    ''' on the progress window opened here.
    ''' </summary>
    Public Function StartExport() As Boolean
        Dim Sql As New StringBuilder
        If _WorkState <> clsEnums.eExportState.NoWork Then
            Return False
        End If

        If _FileName.Trim = "" Then
            MessageBox.Show("Es wurde keine Exportdatei angegeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        ' Any extension other than .gpkg is handled as a shapefile. For example, C:\out\x.shp
        ' first has C:\out\x_LIN.shp, x_PKT.shp and x_PLY.shp removed, because StopExport writes
        ' to those names when more than one geometry type occurs. The plain name is overwritten by
        ' SaveAs.
        Select Case IO.Path.GetExtension(FileName).Trim.ToLower
            Case ".gpkg"
            Case Else
                ' Prüfen, ob die Maus-Shapedateien bereits vorhanden sind und jene
                ' ggf. löschen
                If DeleteShapeFile(IO.Path.GetDirectoryName(FileName) & "\" & IO.Path.GetFileNameWithoutExtension(FileName) & "_LIN.shp") = False Then
                    Return False
                End If
                If DeleteShapeFile(IO.Path.GetDirectoryName(FileName) & "\" & IO.Path.GetFileNameWithoutExtension(FileName) & "_PKT.shp") = False Then
                    Return False
                End If
                If DeleteShapeFile(IO.Path.GetDirectoryName(FileName) & "\" & IO.Path.GetFileNameWithoutExtension(FileName) & "_PLY.shp") = False Then
                    Return False
                End If
        End Select

        ' A layer name is required only for GeoPackage output. Shapefile names come from FileName.
        If Path.GetExtension(_FileName.Trim).Trim.ToLower = ".gpkg" Then
            If Properties.LayerName.Trim = "" Then
                MsgBox("Es wurde kein Layername für den Export angegeben.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                Return False
            End If
        End If

        ' A Jahr of 0 counts as no period chosen. Every later period lookup is based on this year.
        If Properties.Jahr = 0 Then
            MsgBox("Es wurde kein FFH-Berichtszeitraum für den Export angegeben.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
            Return False
        End If

        Sql.Clear()
        ' This WHERE clause must stay identical to the one DoExport builds, so that the count fits
        ' the rows exported. The flag column name is built from the period number: if
        ' GetFFHDataPeriodNumber returned 4, the test would be Flag_FFHZeitraum_4=1.
        Sql.Append("Flag_FFHZeitraum_" & Application.NetObjects.Functions.GetFFHDataPeriodNumber(Properties.Jahr) & "=1")
        ' LRT exports need a habitat ID and every other type needs a species ID, so a location
        ' counts only for the kind being exported.
        Select Case Properties.ExportType
            Case Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                Sql.Append(" AND ID_LRT_FFH_BfN > 0")
            Case Else
                Sql.Append(" AND ID_Art_FFH_BfN > 0")
        End Select
        ' Keeps only locations that have at least one of the listed location types in
        ' tblGeometrieOrtstypen.
        Sql.Append(" AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12,44))")

        ' Optional extra restriction to locations that have the given detail entry in
        ' tblGeometrieDetails.
        If Properties.OnlyBundesmonitoring Then
            Sql.Append(" AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=42 AND tblGeometrieDetails.ID_Referenz=1)")
        End If
        _NumToWork = Application.Database.DCount("*", "tblGeometrie", Sql.ToString)
        ' Stops with a warning when nothing matches, so DoExport is never started on an empty
        ' selection.
        If _NumToWork = 0 Then
            MessageBox.Show("Es sind keine Orte zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        If _ShowProgress Then
            _Progress = New Global.NORNERIO.Standard.Components.Forms.frmProgress(False)
            With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                ' The bar runs from 0 to the location count, one step per processed location.
                .MaxValue = NumToWork
                .Value = 0
                .Increment = 1
                .InfoText = "FFH-Untersuchungsgebiete werden exportiert... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With
            ' Lets the window paint before the long-running work starts on the same thread.
            System.Windows.Forms.Application.DoEvents()
        End If

        ' The taskbar button shows normal progress from here. The cancel handler switches it to
        ' paused or off.
        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)

        Return True
    End Function
    ''' <summary>
    ''' Writes one feature set as the layer sLayerName into the package at sFileName, in coordinate
    ''' system EPSG. Each geometry type is added by its own call on the same file, so the layer
    ''' names must differ when more than one type is present.
    ''' </summary>
    Private Sub SaveFeatureSetToGeoPackage(oFeatureSet As FeatureSet, sFileName As String, sLayerName As String, ProgressInfoText As String)
        _GeoPackage = New clsGeoPackage(sFileName)
        _GeoPackage.AddFeatureSet(oFeatureSet, EPSG, sLayerName, _Progress, ProgressInfoText)
        _GeoPackage.Dispose()
        _GeoPackage = Nothing

        ' Closes and disposes the set passed in. Setting the parameter to Nothing leaves the class
        ' field pointing at the disposed set, and DoExport creates new sets on each run.
        If Not oFeatureSet Is Nothing Then
            oFeatureSet.Close()
            oFeatureSet.Dispose()
            oFeatureSet = Nothing
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Writes one feature set as a shapefile plus a .prj file. First it narrows every string column
    ''' to the length of its longest value, so the dBase columns are no wider than needed. For
    ''' example, Ortsname is defined with 255 characters; if its longest value has 37, the field
    ''' becomes 37 wide.
    ''' </summary>
    Private Sub SaveFeatureSetToShape(oFeatureSet As FeatureSet, sFileName As String, DeleteFile As Boolean)
        ' Es kann nicht immer automatisch der Eigenschaftswert für die Felder in der DBase festgelegt werden, da
        ' dort nur maximal 254 Zeichen vorkommen können.
        Dim Field As Field
        Dim Value As String
        Dim MaxlenFieldContents As Integer
        Dim LenFieldContents As Integer
        Dim CoordSys As clsCoordinateSystem

        For Each Field In oFeatureSet.DataTable.Columns
            ' Only string columns are narrowed. Numeric columns keep the width and precision given
            ' in AddFieldToFeatureSet.
            If Field.DataType = Type.GetType("System.String") Then
                MaxlenFieldContents = 0
                For Each dRow As DataRow In oFeatureSet.DataTable.Rows
                    Value = dRow.Item(Field.ColumnName).ToString
                    LenFieldContents = Value.Length
                    If LenFieldContents > MaxlenFieldContents Then
                        MaxlenFieldContents = LenFieldContents
                    End If
                Next
                ' A column that is empty in every row, or whose longest value is over 254
                ' characters, keeps its defined width. The CByte conversion is only reached for
                ' values from 1 to 254.
                If MaxlenFieldContents > 0 AndAlso MaxlenFieldContents <= 254 Then
                    Field.Length = CByte(MaxlenFieldContents)
                    Field.MaxLength = CInt(MaxlenFieldContents)
                End If
            End If
        Next

        ' For a target on a network drive, the shapefile is first saved under a local temporary
        ' name and then moved to the target. The .prj file is written directly at the target path.
        If clsGlobalFunctions.IsOnNetworkDrive(sFileName) Then
            Dim oFileFunctions As New clsFileFunctions
            Dim TempFileName As String = ""
            Dim TempFilePath As String = ""

            ' GetTempFileName returns only the file name and fills TempFilePath through its
            ' argument. The two are joined below, with a backslash added where needed.
            TempFileName = oFileFunctions.GetTempFileName(".shp", TempFilePath, False)
            If TempFilePath.EndsWith("\") = False Then
                TempFilePath &= "\"
            End If
            TempFileName = TempFilePath & TempFileName
            oFeatureSet.SaveAs(TempFileName, True)

            CoordSys = New clsCoordinateSystem(EPSG)
            ' A .prj file is written only when the EPSG code gives a coordinate system with a
            ' positive code. Any existing .prj at the target is deleted first so that the new one
            ' replaces it.
            If CoordSys.EPSG > 0 Then
                If IO.File.Exists(IO.Path.ChangeExtension(sFileName, ".prj")) Then
                    IO.File.Delete(IO.Path.ChangeExtension(sFileName, ".prj"))
                End If
                CoordSys.WritePRJFile(sFileName)
            End If

            ' The move happens only if SaveAs actually produced the temporary .shp file.
            If IO.File.Exists(TempFileName) Then
                MoveShapeFile(TempFileName, sFileName)
            End If
        Else
            oFeatureSet.SaveAs(sFileName, True)
            CoordSys = New clsCoordinateSystem(EPSG)
            If CoordSys.EPSG > 0 Then
                If IO.File.Exists(IO.Path.ChangeExtension(sFileName, ".prj")) Then
                    IO.File.Delete(IO.Path.ChangeExtension(sFileName, ".prj"))
                End If
                CoordSys.WritePRJFile(sFileName)
            End If
        End If

        If Not oFeatureSet Is Nothing Then
            oFeatureSet.Close()
            oFeatureSet.Dispose()
            oFeatureSet = Nothing
        End If

        If DeleteFile Then
            If IO.File.Exists(sFileName) Then
                DeleteShapeFile(sFileName)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the collected feature sets and closes the progress window. With DeleteFile set to
    ''' True, as on cancel, it returns at once and writes nothing.
    ''' </summary>
    Private Function StopExport(Optional DeleteFile As Boolean = False) As Boolean
        ' Becomes True when at least two of the three sets hold features. For example, with 5
        ' points, 0 lines and 2 polygons it is True, so the output gets names ending in _PKT and
        ' _PLY. With polygons alone it stays False, and that single set takes the plain layer name
        ' or FileName itself.
        Dim m_b_IsThreeTypeOfGeometryes As Boolean = False

        If DeleteFile Then
            Return True
        End If

        If _FeatureSet_Points.Features.Count > 0 Then
            If _FeatureSet_Lines.Features.Count > 0 Then
                m_b_IsThreeTypeOfGeometryes = True
            End If
            If _FeatureSet_Polygons.Features.Count > 0 Then
                m_b_IsThreeTypeOfGeometryes = True
            End If
        End If

        If _FeatureSet_Lines.Features.Count > 0 Then
            If _FeatureSet_Polygons.Features.Count > 0 Then
                m_b_IsThreeTypeOfGeometryes = True
            End If
        End If


        ' Empty sets are never written, so a geometry type that does not occur leaves no layer or
        ' file.
        If _FeatureSet_Points.Features.Count > 0 Then
            Select Case IO.Path.GetExtension(FileName).Trim.ToLower
                Case ".gpkg"
                    If m_b_IsThreeTypeOfGeometryes Then
                        SaveFeatureSetToGeoPackage(_FeatureSet_Points, FileName, Properties.LayerName & "_PKT", "Punkte werden in Geo-Package geschrieben... Bitte warten...")
                    Else
                        SaveFeatureSetToGeoPackage(_FeatureSet_Points, FileName, Properties.LayerName, "Punkte werden in Geo-Package geschrieben... Bitte warten...")
                    End If
                Case Else
                    If m_b_IsThreeTypeOfGeometryes Then
                        SaveFeatureSetToShape(_FeatureSet_Points, IO.Path.GetDirectoryName(FileName) & "\" & IO.Path.GetFileNameWithoutExtension(FileName) & "_PKT.shp", DeleteFile)
                    Else
                        ' Joining the directory and the file name gives FileName again, so a
                        ' single geometry type is written to exactly the path the user chose.
                        SaveFeatureSetToShape(_FeatureSet_Points, IO.Path.GetDirectoryName(FileName) & "\" & IO.Path.GetFileName(FileName), DeleteFile)
                    End If
            End Select
        End If
        ' Lines follow the same naming rule as points, with the suffix _LIN.
        If _FeatureSet_Lines.Features.Count > 0 Then

            Select Case IO.Path.GetExtension(FileName).Trim.ToLower
                Case ".gpkg"
                    If m_b_IsThreeTypeOfGeometryes Then
                        SaveFeatureSetToGeoPackage(_FeatureSet_Lines, FileName, Properties.LayerName & "_LIN", "Linien werden in Geo-Package geschrieben... Bitte warten...")
                    Else
                        SaveFeatureSetToGeoPackage(_FeatureSet_Lines, FileName, Properties.LayerName, "Linien werden in Geo-Package geschrieben... Bitte warten...")
                    End If
                Case Else
                    If m_b_IsThreeTypeOfGeometryes Then
                        SaveFeatureSetToShape(_FeatureSet_Lines, IO.Path.GetDirectoryName(FileName) & "\" & IO.Path.GetFileNameWithoutExtension(FileName) & "_LIN.shp", DeleteFile)
                    Else
                        SaveFeatureSetToShape(_FeatureSet_Lines, IO.Path.GetDirectoryName(FileName) & "\" & IO.Path.GetFileName(FileName), DeleteFile)
                    End If
            End Select
        End If
        ' Polygons follow the same naming rule, with the suffix _PLY.
        If _FeatureSet_Polygons.Features.Count > 0 Then
            Select Case IO.Path.GetExtension(FileName).Trim.ToLower
                Case ".gpkg"
                    If m_b_IsThreeTypeOfGeometryes Then
                        SaveFeatureSetToGeoPackage(_FeatureSet_Polygons, FileName, Properties.LayerName & "_PLY", "Flächen werden in Geo-Package geschrieben... Bitte warten...")
                    Else
                        SaveFeatureSetToGeoPackage(_FeatureSet_Polygons, FileName, Properties.LayerName, "Flächen werden in Geo-Package geschrieben... Bitte warten...")
                    End If
                Case Else
                    If m_b_IsThreeTypeOfGeometryes Then
                        SaveFeatureSetToShape(_FeatureSet_Polygons, IO.Path.GetDirectoryName(FileName) & "\" & IO.Path.GetFileNameWithoutExtension(FileName) & "_PLY.shp", DeleteFile)
                    Else
                        SaveFeatureSetToShape(_FeatureSet_Polygons, IO.Path.GetDirectoryName(FileName) & "\" & IO.Path.GetFileName(FileName), DeleteFile)
                    End If
            End Select
        End If

        ' Closes the progress window only after all writes are done, because the GeoPackage writer
        ' receives _Progress and uses it.
        If Not _Progress Is Nothing Then
            _Progress.CloseProgress()
            _Progress = Nothing
        End If
        System.Windows.Forms.Application.DoEvents()
        GC.Collect()

        Return True
    End Function
    ''' <summary>
    ''' Runs the export after a successful StartExport. It loads the locations, can recheck their
    ''' assessments, builds the feature sets, fills in the assessment text, and then writes through
    ''' StopExport. It returns True both on completion and on cancel. WorkDone or WorkCanceled tells
    ''' the caller which one happened.
    ''' </summary>
    Public Function DoExport() As Boolean
        Dim Sql As New StringBuilder
        Dim oDS As System.Data.DataSet
        Dim oDSResult As System.Data.DataSet
        Dim Rows() As DataRow
        Dim iFeature As IFeature
        Dim Geometry As NetTopologySuite.Geometries.Geometry = Nothing
        Dim FFHPkt As clsFundpunkt
        Dim Ort As clsOrt
        Dim Area_Geom As Double
        Dim Length_Geom As Double

        Dim ID_Art_FFH_BfN As Integer
        Dim ID_LRT_FFH_BfN As Integer
        Dim JahrVon As Integer
        Dim JahrBis As Integer
        Dim Jahr As Integer
        Dim Bewertung As Integer
        Dim Bewertung_Gutachterlich As Integer
        Dim Bewertung_Text As String = ""
        Dim GUID_Ort As String

        ' From here on, a new StartExport call returns False until this method sets the state back
        ' to NoWork.
        _WorkState = clsEnums.eExportState.InProgress

        Sql.Clear()
        Sql.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, ")
        Sql.Append("tblGeometrie.xWGS84 AS xWGS84, tblGeometrie.yWGS84 AS yWGS84, ")
        Sql.Append("tblGeometrie.WKB AS WKB, tblGeometrie.ID_Art_FFH_BfN AS ID_Art_FFH_BfN, ")
        Sql.Append("tblGeometrie.ID_LRT_FFH_BfN AS ID_LRT_FFH_BfN, tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, ")
        Sql.Append("tblGeometrie.ID_Ort_FFH_Land AS ID_Ort_FFH_Land, tblGeometrie.Geometrietyp AS Geometrietyp, ")
        ' The selected descriptive columns and the joined table depend on the export type. The
        ' inner join drops locations whose ID has no matching row in tblFFHLRT or tblArten.
        Select Case Properties.ExportType
            Case Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                Sql.Append("tblFFHLRT.CodeFFH AS CodeFFH, tblFFHLRT.Bezeichnung AS Bezeichnung ")
            Case Else
                Sql.Append("tblArten.BfN_Code AS BfN_Code, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich ")
        End Select

        Sql.Append("FROM tblGeometrie ")

        Select Case Properties.ExportType
            Case Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                Sql.Append("INNER JOIN tblFFHLRT ON tblGeometrie.ID_LRT_FFH_BfN=tblFFHLRT.ID_LRT ")
            Case Else
                Sql.Append("INNER JOIN tblArten ON tblGeometrie.ID_Art_FFH_BfN=tblArten.ID_Art ")
        End Select

        Sql.Append("WHERE ")
        ' The same filter as in StartExport. Any change here has to be made there as well, or the
        ' progress maximum will no longer fit.
        Sql.Append("Flag_FFHZeitraum_" & Application.NetObjects.Functions.GetFFHDataPeriodNumber(Properties.Jahr) & "=1")
        Select Case Properties.ExportType
            Case Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                Sql.Append(" AND ID_LRT_FFH_BfN > 0")
            Case Else
                Sql.Append(" AND ID_Art_FFH_BfN > 0")
        End Select
        Sql.Append(" AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12,44))")

        If Properties.OnlyBundesmonitoring Then
            Sql.Append(" AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=42 AND tblGeometrieDetails.ID_Referenz=1)")
        End If

        ' The sort order fixes the order in which features are added, by code and then by location
        ' name.
        Select Case Properties.ExportType
            Case Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                Sql.Append("ORDER BY tblFFHLRT.CodeFFH, tblGeometrie.Ortsbezeichnung")
            Case Else
                Sql.Append("ORDER BY tblArten.BfN_Code, tblGeometrie.Ortsbezeichnung")
        End Select

        oDS = _App.Database.GetDataset(Sql.ToString)

        ' The period's first and last year. Species exports use every year in that range, while
        ' LRT exports use only the last year.
        JahrVon = Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Properties.Jahr)
        JahrBis = Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Properties.Jahr)

        ' Optional pass that runs the assessment checks for every location before the export reads
        ' tblFFHBewertung or tblFFHLRTBewertung. For species the check runs once per year of the
        ' period, so a period of six years means six calls per location. For LRT it runs once, for
        ' JahrBis.
        If Properties.CheckFFHData Then
            _NumWorkDone = 0
            If _ShowProgress Then
                _Progress.Value = 0
                _Progress.InfoText = "FFH-Bewertungen werden geprüft... Bitte warten..."
                System.Windows.Forms.Application.DoEvents()
            End If

            For Each dRowGeometrie As DataRow In oDS.Tables(0).Rows
                If NZ(dRowGeometrie.Item("GUID_Ort"), "").ToString = "" Then
                    Continue For
                End If
                GUID_Ort = dRowGeometrie.Item("GUID_Ort").ToString
                ID_Art_FFH_BfN = NZ(dRowGeometrie.Item("ID_Art_FFH_BfN"), 0)
                ID_LRT_FFH_BfN = NZ(dRowGeometrie.Item("ID_LRT_FFH_BfN"), 0)

                ' The cancel handler only sets the flag. It takes effect at the next row, and the
                ' DoEvents call after each row is what lets the click be processed.
                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    ' The feature sets do not exist yet during this pass, and StopExport(True)
                    ' returns before it reads them.
                    StopExport(True)
                    _WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()
                    Return True
                End If

                Select Case Properties.ExportType
                    Case Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                        Application.NetObjects.Functions.CheckFFHLRTBewertungen(Application, ID_LRT_FFH_BfN, GUID_Ort, JahrBis, _App.System.Bundesland, False)
                    Case Else
                        For Jahr = JahrVon To JahrBis
                            Application.NetObjects.Functions.CheckFFHBewertungen(Application, ID_Art_FFH_BfN, GUID_Ort, Jahr, _App.System.Bundesland, False, 1)
                        Next
                End Select

                _NumWorkDone += 1
                If Not _Progress Is Nothing Then
                    _Progress.Value = _NumWorkDone
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next
        End If

        ' Loads every assessment row for the period's years in a single query. Each location's
        ' rows are then filtered in memory instead of querying once per location.
        Select Case Properties.ExportType
            Case Assistents.DevEx.frmAssiExportFFHShape.eType.Arten
                Sql.Clear()
                Sql.Append("SELECT * FROM tblFFHBewertung ")
                Sql.Append("WHERE Jahr IN (" & Application.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Properties.Jahr) & ")")
            Case Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                Sql.Clear()
                Sql.Append("SELECT * FROM tblFFHLRTBewertung ")
                Sql.Append("WHERE Jahr IN (" & Application.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Properties.Jahr) & ")")
        End Select
        oDSResult = _App.Database.GetDataset(Sql.ToString)

        ' All three sets must exist before AddFieldToFeatureSet runs, because it adds every column
        ' to each of them.
        _FeatureSet_Lines = New FeatureSet(FeatureType.Line)
        _FeatureSet_Points = New FeatureSet(FeatureType.Point)
        _FeatureSet_Polygons = New FeatureSet(FeatureType.Polygon)

        ' Column names are kept to at most ten characters, the dBase limit for shapefiles. For
        ' example, Beein_ plus a four-digit year gives exactly ten.
        AddFieldToFeatureSet("GUID_Ort", Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 50)

        AddFieldToFeatureSet("Ortsname", Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 255)
        AddFieldToFeatureSet("ID_Ort_BfN", Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 255)
        AddFieldToFeatureSet("ID_Ort_Lnd", Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 255)

        Select Case Properties.ExportType
            Case Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                AddFieldToFeatureSet("LRT_Code", Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 255)
                AddFieldToFeatureSet("LRT_Name", Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 255)
            Case Else
                AddFieldToFeatureSet("BfN_Code", Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 15)
                AddFieldToFeatureSet("Art_Deut", Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 255)
                AddFieldToFeatureSet("Art_Wiss", Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 255)
        End Select

        ' Holds the area that GetAreaAndLength calculates in 4326 for each location.
        AddFieldToFeatureSet("Area_Geom", Type.GetType("System.Int64"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, 20, 0)

        ' LRT exports get four columns for JahrBis only. Species exports get four columns for
        ' every year from JahrVon to JahrBis, so a six-year period adds twenty-four columns.
        Select Case Properties.ExportType
            Case Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                AddFieldToFeatureSet("Hab_" & JahrBis, Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 5)
                AddFieldToFeatureSet("Arten_" & JahrBis, Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 5)
                AddFieldToFeatureSet("Beein_" & JahrBis, Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 5)
                AddFieldToFeatureSet("Ges_" & JahrBis, Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 5)
            Case Else
                For Jahr = JahrVon To JahrBis
                    AddFieldToFeatureSet("Pop_" & Jahr, Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 5)
                    AddFieldToFeatureSet("Hab_" & Jahr, Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 5)
                    AddFieldToFeatureSet("Beein_" & Jahr, Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 5)
                    AddFieldToFeatureSet("Ges_" & Jahr, Type.GetType("System.String"), NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField, 5)
                Next
        End Select

        _NumWorkDone = 0
        If _ShowProgress Then
            _Progress.Value = 0
            _Progress.InfoText = "FFH-Untersuchungsgebiete werden exportiert... Bitte warten..."
            System.Windows.Forms.Application.DoEvents()
        End If

        ' The main export pass. A location is skipped when it has no GUID, no usable geometry, a
        ' failed projection or an unsupported geometry type.
        For Each dRowGeometrie As DataRow In oDS.Tables(0).Rows
            Geometry = Nothing
            FFHPkt = Nothing

            If NZ(dRowGeometrie.Item("GUID_Ort"), "").ToString = "" Then
                Continue For
            End If

            GUID_Ort = dRowGeometrie.Item("GUID_Ort").ToString

            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                StopExport(True)
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return True
            End If

            ' The stored WKB is decoded first. A null value leaves Geometry as Nothing, which
            ' leads to the fallback below.
            If NZ(dRowGeometrie.Item("WKB"), "").ToString.Trim <> "" Then
                Geometry = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(dRowGeometrie.Item("WKB"), Byte()))
            End If

            ' The fallback through clsOrt is tried only for the Geometrietyp codes listed.
            ' Locations with any other code and no WKB are skipped.
            If Geometry Is Nothing Then
                ' Kann passieren, wenn einige Fälschlicherweise eine falsche Geometrie erhalten (Polygone, Punkte).
                ' In diesem Fall zugehörige Geometrie aus der tblOrtGeometry nehmen.
                Select Case NZ(dRowGeometrie.Item("Geometrietyp"), "").ToString.Trim
                    Case "1", "3", "5"
                        Ort = New clsOrt(_App, GUID_Ort, False)
                        Geometry = Ort.Geometry
                End Select
            End If

            If Geometry Is Nothing Then
                Continue For
            End If

            ' Area and length are measured on the 4326 geometry before any reprojection, so
            ' Area_Geom does not depend on the chosen output EPSG.
            _App.NetObjects.GISFunctions.GetAreaAndLength(Geometry, 4326, Area_Geom, Length_Geom)

            ' ProjectGeometry changes Geometry in place. If it returns False, the location is left
            ' out of the export instead of being written in the wrong coordinates.
            If EPSG <> 4326 Then
                If Not Application.NetObjects.Projection.ProjectGeometry(Geometry, 4326, EPSG) Then
                    Continue For
                End If
            End If

            ' The type decides which set gets the feature. Single and multi forms share one set,
            ' and other types, such as collections, are skipped. AddFeature also creates the
            ' attribute row that is filled below.
            Select Case Geometry.OgcGeometryType
                Case OgcGeometryType.MultiLineString,
                    OgcGeometryType.LineString
                    iFeature = _FeatureSet_Lines.AddFeature(Geometry)

                Case OgcGeometryType.MultiPoint,
                    OgcGeometryType.Point
                    iFeature = _FeatureSet_Points.AddFeature(Geometry)

                Case OgcGeometryType.MultiPolygon,
                     OgcGeometryType.Polygon
                    iFeature = _FeatureSet_Polygons.AddFeature(Geometry)

                Case Else
                    Continue For
            End Select

            ' Null source values are written as empty strings, so the text columns never hold
            ' DBNull.
            iFeature.DataRow.Item("GUID_Ort") = clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            iFeature.DataRow.Item("Ortsname") = NZ(dRowGeometrie.Item("Ortsbezeichnung"), "").ToString
            iFeature.DataRow.Item("ID_Ort_BfN") = NZ(dRowGeometrie.Item("ID_Ort_FFH_BfN"), "").ToString
            iFeature.DataRow.Item("ID_Ort_Lnd") = NZ(dRowGeometrie.Item("ID_Ort_FFH_Land"), "").ToString
            iFeature.DataRow.Item("Area_Geom") = Area_Geom

            Select Case Properties.ExportType
                Case Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                    iFeature.DataRow.Item("LRT_Code") = NZ(dRowGeometrie.Item("CodeFFH"), "").ToString
                    iFeature.DataRow.Item("LRT_Name") = NZ(dRowGeometrie.Item("Bezeichnung"), "").ToString
                Case Else
                    iFeature.DataRow.Item("BfN_Code") = NZ(dRowGeometrie.Item("BfN_Code"), "").ToString
                    iFeature.DataRow.Item("Art_Deut") = NZ(dRowGeometrie.Item("Art_Deutsch"), "").ToString
                    iFeature.DataRow.Item("Art_Wiss") = NZ(dRowGeometrie.Item("Art_Wissenschaftlich"), "").ToString
            End Select

            ' The GUID is formatted the way the current DBMS stores it, so that DataTable.Select
            ' finds the matching assessment rows in oDSResult.
            Rows = oDSResult.Tables(0).Select("GUID_Ort='" & clsGlobalFunctions.FormatGUID_DataTable(GUID_Ort, _App.Database.DBMS) & "'")
            For Each dRowBewertung As DataRow In Rows
                Jahr = NZ(dRowBewertung.Item("Jahr"), 0)
                Bewertung = NZ(dRowBewertung.Item("Bewertung"), 0)
                Bewertung_Gutachterlich = NZ(dRowBewertung.Item("Bewertung_Gutachterlich"), 0)

                ' Rows outside the exported years are skipped. Without this, a year with no
                ' matching column would make the DataRow item assignment throw.
                Select Case Properties.ExportType
                    Case Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                        If Jahr < JahrBis Then
                            Continue For
                        ElseIf Jahr > JahrBis Then
                            Continue For
                        End If
                    Case Else
                        If Jahr < JahrVon Then
                            Continue For
                        ElseIf Jahr > JahrBis Then
                            Continue For
                        End If
                End Select

                ' The expert rating is added in brackets only when it is set and differs from the
                ' computed one. With Bewertung 2 and Bewertung_Gutachterlich 3 the text becomes
                ' the text for 2 followed by the text for 3 in brackets. With 0 or 2 it is the
                ' text for 2 alone.
                Bewertung_Text = Application.NetObjects.Functions.GetFFHBewertungText(Bewertung)
                If Bewertung <> Bewertung_Gutachterlich Then
                    If Bewertung_Gutachterlich > 0 Then
                        Bewertung_Text &= " (" & _App.NetObjects.Functions.GetFFHBewertungText(Bewertung_Gutachterlich) & ")"
                    End If
                End If

                Select Case Properties.ExportType

                    Case Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                        ' The stored criterion ID decides which of the four columns for JahrBis
                        ' gets the text. IDs matching none of the four groups are ignored. If
                        ' several rows match the same group, the last one overwrites the others.
                        Dim ID_KBSLRT As Object = NZ(dRowBewertung.Item("ID_KBSLRT"), 0)

                        If ID_KBSLRT = Application.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar) Then
                            iFeature.DataRow.Item("Arten_" & JahrBis) = Bewertung_Text
                        ElseIf ID_KBSLRT = Application.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen) Then
                            iFeature.DataRow.Item("Hab_" & JahrBis) = Bewertung_Text
                        ElseIf ID_KBSLRT = Application.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen) Then
                            iFeature.DataRow.Item("Beein_" & JahrBis) = Bewertung_Text
                        ElseIf ID_KBSLRT = Application.NetObjects.Functions.GetIDKBSLRT(BaseClasses.clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr) Then
                            iFeature.DataRow.Item("Ges_" & JahrBis) = Bewertung_Text
                        End If
                    Case Else
                        ' Same mapping for species, except that the column also depends on the
                        ' row's year. For example, a population rating from the year Jahr goes
                        ' into the column Pop_ plus that year.
                        Dim ID_KBS As Object = NZ(dRowBewertung.Item("ID_KBS"), 0)

                        If ID_KBS = Application.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) Then
                            iFeature.DataRow.Item("Pop_" & Jahr) = Bewertung_Text
                        ElseIf ID_KBS = Application.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) Then
                            iFeature.DataRow.Item("Hab_" & Jahr) = Bewertung_Text
                        ElseIf ID_KBS = Application.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) Then
                            iFeature.DataRow.Item("Beein_" & Jahr) = Bewertung_Text
                        ElseIf ID_KBS = Application.NetObjects.Functions.GetIDKBS(BaseClasses.clsEnums.eKBSGruppe.Gesamtbewertung_Jahr) Then
                            iFeature.DataRow.Item("Ges_" & Jahr) = Bewertung_Text
                        End If
                End Select

            Next

            ' Counted only for locations that reached this point.
            _NumWorkDone += 1
            If Not _Progress Is Nothing Then
                _Progress.Value = _NumWorkDone
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

        ' Writes the sets and closes the progress window before the state goes back to NoWork and
        ' WorkDone is raised.
        StopExport(False)
        _WorkState = clsEnums.eExportState.NoWork
        RaiseEvent WorkDone()
        Return True
    End Function
    ''' <summary>
    ''' Adds the same column to all three feature sets, so every geometry type has the full
    ''' attribute layout. GeoPackage output uses a plain typed DataColumn, while shapefile output
    ''' uses a dBase field from GetShapeField. Length and precision are converted to Byte there, so
    ''' they must stay between 0 and 255. The method always returns True.
    ''' </summary>
    Private Function AddFieldToFeatureSet(ColumnName As String, DataColumnFieldType As Type, ShapeFieldType As NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType, Optional ShapeFieldLenth As Integer = 0, Optional ShapeFieldPrecision As Integer = 0) As Boolean
        Dim Extension As String = System.IO.Path.GetExtension(FileName).Trim.ToLower

        Select Case Extension
            Case ".gpkg"
                _FeatureSet_Points.DataTable.Columns.Add(New DataColumn(ColumnName, DataColumnFieldType))
                _FeatureSet_Lines.DataTable.Columns.Add(New DataColumn(ColumnName, DataColumnFieldType))
                _FeatureSet_Polygons.DataTable.Columns.Add(New DataColumn(ColumnName, DataColumnFieldType))
            Case Else
                _FeatureSet_Points.DataTable.Columns.Add(Application.NetObjects.GISFunctions.GetShapeField(ColumnName, ShapeFieldType, CType(ShapeFieldLenth, Byte), CType(ShapeFieldPrecision, Byte)))
                _FeatureSet_Lines.DataTable.Columns.Add(Application.NetObjects.GISFunctions.GetShapeField(ColumnName, ShapeFieldType, CType(ShapeFieldLenth, Byte), CType(ShapeFieldPrecision, Byte)))
                _FeatureSet_Polygons.DataTable.Columns.Add(Application.NetObjects.GISFunctions.GetShapeField(ColumnName, ShapeFieldType, CType(ShapeFieldLenth, Byte), CType(ShapeFieldPrecision, Byte)))
        End Select
        Return True
    End Function
#End Region

#Region "Events"
    ''' <summary>
    ''' The taskbar shows paused while the question is open. Yes only sets CancelQuestioned and
    ''' closes the window, and DoExport stops at its next row. No sets the taskbar back to normal.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Paused, _App.System.MainWindow.Handle)
        If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            _WorkState = clsEnums.eExportState.CancelQuestioned
            _Progress.CloseProgress()
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
            System.Windows.Forms.Application.DoEvents()
        Else
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
        End If
    End Sub

    ''' <summary>
    ''' The value is passed on to the taskbar as a share of 100, rounded by CInt, and DoEvents keeps
    ''' the UI responsive during the export loops.
    ''' </summary>
    Private Sub _Progress_Progress(value As Single) Handles _Progress.Progress
        TaskbarManager.Instance.SetProgressValue(CInt(value), 100)
        System.Windows.Forms.Application.DoEvents()
    End Sub

#End Region

End Class
