' Turns the choices made in the frmAssiHerausgabe wizard into a data hand-out. Start shows the
' wizard and, based on its Modus, calls one DoWork_ routine; that routine queries the Access
' database over the shared OLEDB connection and narrows rows either by map-sheet (MTB) codes or by
' WGS84 points tested against filter polygons. The observation and species-list modes leave
' comma-separated GUID and ID lists plus IsExport_ flags for the caller, and the point-exact modes
' can also write a shape file; the FFH modes write per-year shape files and PDF reports. Produced
' files are recorded in one temp-file list, which CreateZipFile packs into the wizard's output
' path and DeleteTempFiles then removes, while a WithEvents progress dialog passes a cancel
' request to the row loops through a shared flag.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.FeatureSets
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports DotSpatial.Topology
Imports NORNERIO.MultiBaseCS.FunctionClasses.FFHReport

Imports System.Text
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Imports DotSpatial.Data


Public Class clsHerausgabe

#Region "Properties| Variablen"

    ''' <summary>
    ''' Replaced by the constructor that takes an application or by the Application property; its
    ''' Database, System, Version and NetObjects members supply the connection, the command timeout,
    ''' the transaction, the window handle and the query helper for every query in this class.
    ''' </summary>
    Private _App As New clsApplication
    ''' <summary>
    ''' Set only by Start; nearly every other member reads its settings (export EPSG, filters, year
    ''' range, output path), so those members, CreateZipFile included, work only after Start has
    ''' shown the wizard and it was confirmed.
    ''' </summary>
    Private _AssiHerausgabe As Assistents.frmAssiHerausgabe
    ''' <summary>
    ''' Polygon filter built by InitFeatureSet (shape-file polygons are reprojected into WGS84, EPSG
    ''' 4326) and read by IsInFeatureSet; its extent also gives the coordinate box in the SQL of the
    ''' shape-based modes.
    ''' </summary>
    Private _FeatureSet As DotSpatial.Data.FeatureSet = Nothing
    ''' <summary>
    ''' Reprojects FFH place geometries from WGS84 into the wizard's export EPSG inside
    ''' AddFFHOrtToFFHShapeInt.
    ''' </summary>
    Private _Proj As New clsProjection
    ''' <summary>
    ''' Declared WithEvents so that _ProgressStyle_CancelClicked receives the cancel button; that
    ''' handler sets this field to Nothing, which is why the row loops test it for Nothing before
    ''' calling PerformStep.
    ''' </summary>
    Private WithEvents _ProgressStyle As NORNERIO.Standard.frmProgressStyle = Nothing

    ''' <summary>
    ''' Comma-separated GUID_Daten values of the rows chosen by the last point-exact or species-list
    ''' run, each already passed through FormatGUID for the open connection; CreateShapeFile splits
    ''' this list again to query the observations in batches.
    ''' </summary>
    Private _IDExport_GUID_Daten As String = ""
    ''' <summary>
    ''' Comma-separated ID_Daten values built in the same loop and order as the GUID list; a NULL
    ''' ID_Daten is written as 0 so both lists keep the same length.
    ''' </summary>
    Private _IDExport_ID_Daten As String = ""
    ''' <summary>
    ''' The four export flags are set at the end of a successful DoWork_ run and tell the caller
    ''' which export steps remain; CreateShapeFile clears the shape flag after writing its file, and
    ''' the FFH run clears all four because its output is already in the temp-file list.
    ''' </summary>
    Private _IsExport_Artenliste As Boolean = False
    Private _IsExport_MBCX As Boolean = False
    Private _IsExport_ShapeFile As Boolean = False
    Private _IsExport_PDF As Boolean = False

    ''' <summary>
    ''' Every file produced for the hand-out; CreateZipFile packs the files by extension and
    ''' DeleteTempFiles removes them and empties the list. Paths are not de-duplicated.
    ''' </summary>
    Private _TempFiles As New List(Of String)

    ''' <summary>
    ''' Accumulators for FFH places, one for each geometry type, used for one year at a time.
    ''' StartExportFFHShape creates them with year-specific columns, and StopExportFFHShape saves
    ''' them and resets them to Nothing, so each year starts with fresh sets.
    ''' </summary>
    Private _FFHShapePoints As FeatureSet = Nothing
    Private _FFHShapeLines As FeatureSet = Nothing
    Private _FFHShapePolygons As FeatureSet = Nothing

    ''' <summary>
    ''' Set by the cancel handler; each DoWork_ loop checks it once per row or place and then aborts
    ''' through DeleteTempFiles. Start resets it before it calls a DoWork_ routine.
    ''' </summary>
    Private _ProgressQueryCancel As Boolean = False

    ''' <summary>
    ''' Selects which wizard list GetFilterItems turns into an SQL fragment; no other member of this
    ''' class uses the numeric values.
    ''' </summary>
    Private Enum eArtenFilterModus
        ID_Art = 1
        ID_Gruppe = 2
        ID_Untergruppe = 3
        ID_SpezielleGruppe = 4
        SchutzStatus = 5
        Stoerungsemfindlich = 6
    End Enum


#End Region

#Region " Fabrikmethoden "

    ''' <summary>
    ''' Keeps the default clsApplication from the field initializer unless the Application property
    ''' replaces it later.
    ''' </summary>
    Public Sub New()
        _FeatureSet = Nothing
    End Sub

    ''' <summary>
    ''' Uses the caller's application object for the connection, logging, message titles and the
    ''' progress dialog's owner window.
    ''' </summary>
    Public Sub New(ByVal Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
        _App = Application
        _FeatureSet = Nothing
    End Sub


#End Region

#Region " Propertys "

    Public Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' MBCX-Datenexport
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Boolean für MBCX-Datenexport</remarks>
    Public ReadOnly Property IsExport_MBCX() As Boolean
        Get
            Return _IsExport_MBCX
        End Get
    End Property

    ''' <summary>
    ''' Shape-Dateienexport
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Boolean für Shape-Dateienexport</remarks>
    Public ReadOnly Property IsExport_ShapeFile() As Boolean
        Get
            ' CreateShapeFile sets this back to False after writing the files. After a point-exact
            ' run it therefore stays True only if the shape step was reached and did not complete.
            Return _IsExport_ShapeFile
        End Get
    End Property

    ''' <summary>
    ''' PDF-Dateienexport
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Boolean für PDF-Dateienexport</remarks>
    Public ReadOnly Property IsExport_PDF() As Boolean
        Get
            Return _IsExport_PDF
        End Get
    End Property

    ''' <summary>
    ''' Artenlisteexport
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Boolean für Artenlisteexport</remarks>
    Public ReadOnly Property IsExport_Artenliste() As Boolean
        Get
            Return _IsExport_Artenliste
        End Get
    End Property

    ''' <summary>
    ''' GUIDs der Arten-Datensätze
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>String mit kommagetrennten DatenGUIDs der zu exportierenden ID_Art-Objekte</remarks>
    Public ReadOnly Property Export_GUID_Daten() As String
        Get
            ' The entries are already formatted by FormatGUID, so CreateShapeFile can place them
            ' inside an SQL IN (...) list as they are.
            Return _IDExport_GUID_Daten
        End Get
    End Property

    ''' <summary>
    ''' IDs der Arten-Datensätze
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks>String mit kommagetrennten ID_Daten der zu exportierenden ID_Art-Objekte</remarks>
    Public ReadOnly Property Export_ID_Daten() As String
        Get
            ' The entry at position n here and at position n in Export_GUID_Daten come from the
            ' same database row.
            Return _IDExport_ID_Daten
        End Get
    End Property
#End Region

#Region " Methoden "

    ''' <summary>
    ''' Runs one complete hand-out selection. It returns False when there is no connection, when the
    ''' wizard is not confirmed with OK, for an unknown mode or on any exception; otherwise it
    ''' returns the result of the chosen DoWork_ routine. The produced files stay in the temp-file
    ''' list until CreateZipFile or DeleteTempFiles is called.
    ''' </summary>
    Public Function Start() As Boolean

        Try
            'Datenbankverbindung aufbauen
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            ' The connection is opened here when needed, and this class never closes it again.
            If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()

            ' A new wizard is created on each call, so the settings of an earlier run do not carry
            ' over. The instance stays in _AssiHerausgabe for the DoWork_ routines and
            ' CreateZipFile.
            _AssiHerausgabe = New Assistents.frmAssiHerausgabe

            With _AssiHerausgabe
                .Application = _App

                If .ShowDialog <> Windows.Forms.DialogResult.OK Then Return False
            End With

            ' Cleared before dispatch so that a cancel from an earlier run on this instance does
            ' not abort the new one.
            _ProgressQueryCancel = False

            Select Case _AssiHerausgabe.Modus
                Case Assistents.frmAssiHerausgabe.eModus_Herausgabe.Artenliste_MTB
                    Return DoWork_ArtenlisteMTB()
                Case Assistents.frmAssiHerausgabe.eModus_Herausgabe.Artenliste_Shape
                    Return DoWork_ArtenlisteShape()
                Case Assistents.frmAssiHerausgabe.eModus_Herausgabe.Daten_MTB
                    Return DoWork_PunktgenauMTB()
                Case Assistents.frmAssiHerausgabe.eModus_Herausgabe.Daten_Shape
                    Return DoWork_PunktgenauShape()
                Case Assistents.frmAssiHerausgabe.eModus_Herausgabe.Daten_ShapeErweitert
                    Return DoWork_PunktgenauShapeErweitert()
                Case Assistents.frmAssiHerausgabe.eModus_Herausgabe.FFHBericht_MTB
                    Return DoWork_FFHBericht_MTB()
                Case Assistents.frmAssiHerausgabe.eModus_Herausgabe.FFHBericht_Shape
                    Return DoWork_FFHBericht_Shape()
                Case Assistents.frmAssiHerausgabe.eModus_Herausgabe.FFHBericht_UGs
                    ' The UG mode hands over the places picked in the wizard directly. The MTB and
                    ' shape FFH modes first compute their own place list and then call the same
                    ' routine.
                    Return DoWork_FFHBericht_UGs(_AssiHerausgabe.Filter_GUID_FFHUG)
                Case Else
                    Return False
            End Select

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Registers a path for zipping and later deletion; the file need not exist yet. Returns False
    ''' only if adding to the list throws.
    ''' </summary>
    Public Function AddTempFile(ByVal FileName As String) As Boolean
        Try
            _TempFiles.Add(FileName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Merges oFeatureSet into oFeatureSetTarget. When the target is empty, the target becomes a
    ''' copy made by clsFunctions.CopyFeatureSet, which reaches the caller's variable through ByRef.
    ''' Later calls append each feature as a new Feature built from the source geometry and copy
    ''' every source column by name, so the target must already have columns with the same names.
    ''' Returns False for a Nothing source or on any exception, possibly after some features were
    ''' already appended.
    ''' </summary>
    Private Function AddFeatureSetToShape(ByVal oFeatureSet As DotSpatial.Data.FeatureSet, ByRef oFeatureSetTarget As DotSpatial.Data.FeatureSet) As Boolean

        Try
            If oFeatureSet Is Nothing Then Return False

            If oFeatureSetTarget Is Nothing Then
                oFeatureSetTarget = clsFunctions.CopyFeatureSet(oFeatureSet)
            Else
                For Each oFeature As DotSpatial.Data.Feature In oFeatureSet.Features
                    Dim oNewFeature As DotSpatial.Data.Feature
                    Dim oRowFeature As DotSpatial.Data.IFeature

                    oNewFeature = New DotSpatial.Data.Feature(oFeature.BasicGeometry)
                    oRowFeature = oFeatureSetTarget.AddFeature(oNewFeature)

                    For Each oColumn As DataColumn In oFeatureSet.DataTable.Columns
                        oRowFeature.DataRow(oColumn.ColumnName) = oFeature.DataRow.Item(oColumn.ColumnName)
                    Next

                Next
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Loads the observations whose GUID_Daten appear in GUIDDatenINSQL, an already formatted
    ''' comma-separated list, as a feature set in the wizard's export EPSG. On any exception it
    ''' returns Nothing, which AddFeatureSetToShape then reports as a failure.
    ''' </summary>
    Private Function GetFeatureSetBeobachtungen(ByVal GUIDDatenINSQL As String) As DotSpatial.Data.FeatureSet
        Dim oBeobachtungenSet As clsBeobachtungen
        Dim oFeatureSet As FeatureSet = Nothing

        Try
            oBeobachtungenSet = New clsBeobachtungen(_App)
            With oBeobachtungenSet
                .EPSG = _AssiHerausgabe.ExportEPSG
                .WhereClause = "GUID_Daten IN (" & GUIDDatenINSQL & ")"

                ' Only the extended mode passes on the wizard's sensitivity and usage settings.
                ' The two plain point-exact modes use the fixed values below, and every other mode
                ' sets none of these properties.
                Select Case _AssiHerausgabe.Modus
                    Case Assistents.frmAssiHerausgabe.eModus_Herausgabe.Daten_ShapeErweitert
                        .HerausgabeSensibleSpecies = _AssiHerausgabe.HerausgabeSensibleSpecies
                        .UseHerausgabeSensibleSpecies = _AssiHerausgabe.UseHerausgabe_SensibleSpecies
                        .UseHerausgabe = _AssiHerausgabe.UseHerausgabe
                        .UseVerwendung_KeineHerausgabe = _AssiHerausgabe.UseVerwendung_KeineHerausgabe
                        .UseVerwendung_Reduziert = _AssiHerausgabe.UseVerwendung_Reduziert
                    Case Assistents.frmAssiHerausgabe.eModus_Herausgabe.Daten_MTB, _
                         Assistents.frmAssiHerausgabe.eModus_Herausgabe.Daten_Shape
                        .HerausgabeSensibleSpecies = 6
                        .UseHerausgabeSensibleSpecies = True
                        .UseHerausgabe = True
                        .UseVerwendung_KeineHerausgabe = True
                        .UseVerwendung_Reduziert = True
                End Select

                ' Requests the Red List column of the current Bundesland, named RL plus its
                ' numeric value, together with BNatSchG and FFH as user fields of the loaded
                ' observations.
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
    ''' Writes the observations listed in _IDExport_GUID_Daten into one shape file in the temp
    ''' folder and registers its .shp, .shx, .dbf and .prj paths. It needs _IsExport_ShapeFile set
    ''' and a non-empty GUID list; otherwise it returns False without writing.
    ''' </summary>
    Private Function CreateShapeFile() As Boolean
        Dim oFeatureSet As FeatureSet = Nothing
        Dim oFeatureSetTemp As FeatureSet = Nothing
        Dim i As Integer = 0
        Dim sbSQL As New StringBuilder
        Dim sFileName As String = IO.Path.GetTempFileName
        Dim oCS As clsCoordinateSystem
        Dim arrGUID_Daten As String()
        Dim sGUIDDaten As String

        Try
            If _IsExport_ShapeFile = False Then Return False
            If _IDExport_GUID_Daten.Trim = "" Then Return False

            'Shape-Datei erstellen
            IO.File.Delete(sFileName)
            ' GetTempFileName creates an empty .tmp file, which is deleted first, so only its name
            ' and folder are reused. The base name is swapped for MultiBaseCS_ plus the short date
            ' with its dots turned into dashes, and .tmp then becomes .shp.
            sFileName = sFileName.Replace(IO.Path.GetFileNameWithoutExtension(sFileName), "MultiBaseCS_" & Now.ToShortDateString.Replace(".", "-"))
            sFileName = sFileName.Replace(".tmp", ".shp")

            ' Split on commas; each piece is trimmed before it goes back into an IN list.
            arrGUID_Daten = _IDExport_GUID_Daten.Split(New Char() {","c})

            ' The GUIDs are queried in batches: a batch is flushed once i passes 5000, that is
            ' after 5001 GUIDs. With 12000 GUIDs the loop queries 5001 and 5001, and the remaining
            ' 1998 are queried after the loop. Every batch is merged into oFeatureSet, so all
            ' batches end up in one shape file.
            For Each sGUIDDaten In arrGUID_Daten
                If i = 0 Then
                    sbSQL.Append(sGUIDDaten.Trim)
                Else
                    sbSQL.Append("," & sGUIDDaten.Trim)
                End If
                i += 1
                If i > 5000 Then
                    oFeatureSetTemp = GetFeatureSetBeobachtungen(sbSQL.ToString)
                    If AddFeatureSetToShape(oFeatureSetTemp, oFeatureSet) = False Then Return False
                    sbSQL.Clear()
                    i = 0
                End If
            Next

            oFeatureSetTemp = GetFeatureSetBeobachtungen(sbSQL.ToString)
            ' The last batch is empty when the GUID count is an exact multiple of 5001, and
            ' AddFeatureSetToShape may then return False. The Length test keeps that case from
            ' counting as a failure.
            If AddFeatureSetToShape(oFeatureSetTemp, oFeatureSet) = False AndAlso sbSQL.Length > 0 Then Return False

            ' SaveAs with True overwrites a file of the same name, for example one from an earlier
            ' run on the same day. The .prj beside it is written from the wizard's export EPSG,
            ' the same EPSG the observations were loaded in.
            If oFeatureSet Is Nothing = False Then
                oFeatureSet.SaveAs(sFileName, True)

                'Projektionsdatei schreiben
                oCS = New clsCoordinateSystem
                oCS.EPSG = _AssiHerausgabe.ExportEPSG
                oCS.WritePRJFile(sFileName)

            End If

            ' All four paths are registered so that CreateZipFile finds the .shp entry and
            ' DeleteTempFiles can remove every part.
            AddTempFile(sFileName)
            AddTempFile(sFileName.Replace(".shp", ".shx"))
            AddTempFile(sFileName.Replace(".shp", ".dbf"))
            AddTempFile(sFileName.Replace(".shp", ".prj"))

            ' Cleared so that the flag read by the caller shows the shape file is done; a second
            ' call now returns False at the top instead of writing again.
            _IsExport_ShapeFile = False

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes every registered file that exists. If a file is still there after File.Delete, it
    ''' tries once more through FileSystem.DeleteFile. Afterwards it empties the list, and missing
    ''' files are skipped. An exception stops the loop, leaves the list unchanged and returns False.
    ''' </summary>
    Public Function DeleteTempFiles() As Boolean
        Dim sTempFile As String

        Try
            For Each sTempFile In _TempFiles
                If IO.File.Exists(sTempFile) Then
                    IO.File.Delete(sTempFile)
                    If IO.File.Exists(sTempFile) Then FileIO.FileSystem.DeleteFile(sTempFile)
                End If
            Next

            _TempFiles.Clear()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Packs the temp files into the zip at the wizard's output path, adding to an existing archive
    ''' or creating a new one, and groups them into folders by extension; it then deletes the temp
    ''' files. It needs Start to have run, because the path comes from the wizard.
    ''' </summary>
    Public Function CreateZipFile() As Boolean
        Dim oZip As ZipFile = Nothing
        Dim sFile As String
        Dim sFileWork As String
        Dim sExt As String

        Try
            If File.Exists(_AssiHerausgabe.AusgabePfad) Then
                oZip = New ZipFile(_AssiHerausgabe.AusgabePfad)
            Else
                oZip = ZipFile.Create(_AssiHerausgabe.AusgabePfad)
            End If

            ' BeginUpdate collects the additions, and nothing reaches the archive until
            ' CommitUpdate.
            oZip.BeginUpdate()

            For Each sFileWork In _TempFiles
                sExt = Path.GetExtension(sFileWork).ToLower
                Select Case sExt
                    ' A .shp entry pulls in its .shx, .dbf and .prj siblings by replacing the
                    ' extension. That is why the separately registered .dbf, .shx and .prj entries
                    ' fall into the empty cases below and are not added twice. As a result, a
                    ' .dbf, .shx or .prj without a matching .shp is never zipped.
                    Case ".shp"
                        oZip.Add(sFileWork, "Shape-Dateien\" & Path.GetFileName(sFileWork))

                        sFile = sFileWork.Replace(".shp", ".shx")
                        oZip.Add(sFile, "Shape-Dateien\" & Path.GetFileName(sFile))

                        sFile = sFileWork.Replace(".shp", ".dbf")
                        oZip.Add(sFile, "Shape-Dateien\" & Path.GetFileName(sFile))

                        sFile = sFileWork.Replace(".shp", ".prj")
                        oZip.Add(sFile, "Shape-Dateien\" & Path.GetFileName(sFile))
                    Case ".mbcx" : oZip.Add(sFileWork, "MultiBaseCS Datenbanken\" & Path.GetFileName(sFileWork))
                    Case ".mbcs" : oZip.Add(sFileWork, "MultiBaseCS Datenbanken\" & Path.GetFileName(sFileWork))
                    Case ".xls" : oZip.Add(sFileWork, "Excel-Dateien\" & Path.GetFileName(sFileWork))
                    Case ".pdf" : oZip.Add(sFileWork, "PDF-Dateien\" & Path.GetFileName(sFileWork))
                    Case ".dbf"
                    Case ".shx"
                    Case ".prj"
                    ' Any other extension is stored under a catch-all folder rather than dropped.
                    Case Else
                        oZip.Add(sFileWork, "Sonstige Dateien\" & Path.GetFileName(sFileWork))
                End Select
            Next

            oZip.CommitUpdate()
            oZip.Close()

            ' Temp files are deleted only after a successful commit. On failure they stay
            ' registered, so the caller can retry or call DeleteTempFiles itself.
            DeleteTempFiles()

            Return True
        Catch ex As Exception
            ' Close is attempted on failure and its own errors are ignored, so the result is still
            ' False.
            If oZip IsNot Nothing Then
                Try
                    oZip.Close()
                Catch
                End Try
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds _FeatureSet, the polygon filter used by IsInFeatureSet. With user geometries, the
    ''' wizard's geometries are added as they are, without buffer or reprojection. Otherwise the
    ''' wizard's shape file must exist and hold polygons; each feature is optionally buffered,
    ''' reprojected to WGS84 and added either always or when its ShapeFeld value equals ShapeWert
    ''' after trimming. _FeatureSet is replaced before any check, so even a False return leaves a
    ''' new, possibly empty set in the field.
    ''' </summary>
    Private Function InitFeatureSet() As Boolean
        Dim oPolygonFeatureSet As Shapefile
        Dim oCS As New clsCoordinateSystem
        Dim g As Geometry
        Dim oProj As New clsProjection

        Try
            _FeatureSet = New FeatureSet(FeatureType.Polygon)

            If _AssiHerausgabe.UseUserGeometrys Then
                For Each g In _AssiHerausgabe.FilterGeometries
                    _FeatureSet.AddFeature(g)
                Next
            Else
                If File.Exists(_AssiHerausgabe.ShapeFile) = False Then Return False
                oPolygonFeatureSet = FeatureSet.Open(_AssiHerausgabe.ShapeFile)
                If oPolygonFeatureSet.FeatureType <> FeatureType.Polygon Then
                    oPolygonFeatureSet.Close()
                    Return False
                End If

                'Projektion auslesen
                oCS.EPSG = _AssiHerausgabe.ShapeEPSG

                For Each oFeature As Feature In oPolygonFeatureSet.Features
                    g = oFeature.BasicGeometry

                    ' The buffer is applied before reprojection, so Puffer is measured in the
                    ' units of the source shape file's coordinate system. Zero or negative values
                    ' leave the geometry unchanged.
                    If _AssiHerausgabe.Puffer > 0 Then g = g.Buffer(_AssiHerausgabe.Puffer)

                    'Geometrie in WGS84 umwandeln
                    If oCS.EPSG <> 4326 Then oProj.ProjectGeometry(g, CStr(oCS.EPSG), "4326")

                    If _AssiHerausgabe.UseAllShapes Then
                        _FeatureSet.AddFeature(g)
                    Else
                        ' The comparison uses the trimmed text of the field value, so numeric
                        ' fields match on their string form: a field value 12 matches a ShapeWert
                        ' of "12 ".
                        If oFeature.DataRow(_AssiHerausgabe.ShapeFeld).ToString.Trim = _AssiHerausgabe.ShapeWert.Trim Then
                            _FeatureSet.AddFeature(g)
                        End If
                    End If
                Next

                oPolygonFeatureSet.Close()

            End If

            ' Recomputes the extent after all additions, because the DoWork_ routines read Extent
            ' right after this call to build the SQL bounding box.
            _FeatureSet.UpdateExtent()

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Tests whether a WGS84 point lies inside any polygon of _FeatureSet. Select first narrows the
    ''' search to features whose extent meets a box of ±0.00001 degrees around the point, about a
    ''' metre. Each candidate is then checked with Distance and Contains, and the first containing
    ''' polygon returns True. No candidate, no containing polygon or any exception gives False.
    ''' </summary>
    Private Function IsInFeatureSet(ByVal xWGS84 As Double, ByVal yWGS84 As Double) As Boolean
        Dim oFeature As IFeature
        Dim oInSet As List(Of IFeature)
        Dim oGeom As Geometry

        Try
            'Geometrie suchen, welche den Punkt enthält
            oInSet = _FeatureSet.Select(New Extent(xWGS84 - 0.00001, yWGS84 - 0.00001, xWGS84 + 0.00001, yWGS84 + 0.00001))
            If oInSet.Count = 0 Then Return False

            For Each oFeature In oInSet

                oGeom = oFeature.BasicGeometry

                'Abstand zwischen Fläche und Punkt ermitteln
                If oGeom.Distance(New DotSpatial.Topology.Point(xWGS84, yWGS84)) > 0 Then Continue For ' Punkt liegt nicht in der Geometrie, da Distanz > 0

                If oGeom.Contains(New DotSpatial.Topology.Point(xWGS84, yWGS84)) Then Return True

            Next

            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Turns one category of the wizard's species filter into an SQL fragment for
    ''' DoWork_PunktgenauShapeErweitert. For the ID categories it returns a plain comma list such as
    ''' "5,7,12", for protection status an OR chain of LIKE conditions, and for the sensitive flag
    ''' "1" or "". An empty wizard list or any exception yields "".
    ''' </summary>
    Private Function GetFilterItems(ByVal FilterModus As eArtenFilterModus) As String
        Dim arrFilter() As String
        Dim sbFilter As New StringBuilder
        Dim arrFilterItems As List(Of Integer)
        Dim arrFilterItemsString As List(Of String)
        Dim iID_Art As Integer
        Dim iID_Gruppe As Integer
        Dim iID_Untergruppe As Integer
        Dim iID_SpezleGruppe As Integer
        Dim sSchutzstatus As String

        Try
            Select Case FilterModus
                ' The four ID branches differ only in the wizard list they read. An ID listed
                ' twice appears twice in the result, which does not change an IN (...) test.
                Case eArtenFilterModus.ID_Art
                    arrFilterItems = _AssiHerausgabe.Filter_ID_Arten
                    If arrFilterItems.Count = 0 Then Return ""
                    For Each iID_Art In arrFilterItems
                        If sbFilter.ToString = "" Then
                            sbFilter.Append(iID_Art)
                        Else
                            sbFilter.Append("," & iID_Art)
                        End If
                    Next
                Case eArtenFilterModus.ID_Gruppe
                    arrFilterItems = _AssiHerausgabe.Filter_ID_Gruppe
                    If arrFilterItems.Count = 0 Then Return ""
                    For Each iID_Gruppe In arrFilterItems
                        If sbFilter.ToString = "" Then
                            sbFilter.Append(iID_Gruppe)
                        Else
                            sbFilter.Append("," & iID_Gruppe)
                        End If
                    Next
                Case eArtenFilterModus.ID_Untergruppe
                    arrFilterItems = _AssiHerausgabe.Filter_ID_Untergruppe
                    If arrFilterItems.Count = 0 Then Return ""
                    For Each iID_Untergruppe In arrFilterItems
                        If sbFilter.ToString = "" Then
                            sbFilter.Append(iID_Untergruppe)
                        Else
                            sbFilter.Append("," & iID_Untergruppe)
                        End If
                    Next
                Case eArtenFilterModus.ID_SpezielleGruppe
                    arrFilterItems = _AssiHerausgabe.Filter_ID_SpezielleGruppe
                    If arrFilterItems.Count = 0 Then Return ""
                    For Each iID_SpezleGruppe In arrFilterItems
                        If sbFilter.ToString = "" Then
                            sbFilter.Append(iID_SpezleGruppe)
                        Else
                            sbFilter.Append("," & iID_SpezleGruppe)
                        End If
                    Next
                Case eArtenFilterModus.SchutzStatus
                    ' Each status item is parsed by taking the text after its prefix. For
                    ' example, "RL: 2" gives "RL<Bundesland> LIKE '2'". Single quotes are
                    ' doubled so the value stays
                    ' inside the SQL literal. sSchutzstatus is overwritten by each matching
                    ' branch, so later Contains checks test the stripped value, not the
                    ' original item.
                    arrFilterItemsString = _AssiHerausgabe.Filter_Schutzstatus
                    If arrFilterItemsString.Count = 0 Then Return ""
                    For Each sSchutzstatus In arrFilterItemsString
                        ' BNatSchG and RL conditions match the value exactly, as LIKE without
                        ' wildcards, while FFH below wraps the value in %. For "BNatSchG: b", the
                        ' split on uppercase B gives "NatSchG: b", which reduces to "b" and yields
                        ' BNatSchG LIKE 'b'.
                        If sSchutzstatus.Contains("BNatSchG:") Then
                            arrFilter = sSchutzstatus.Split("B"c)
                            If arrFilter.Length > 1 Then

                                sSchutzstatus = arrFilter(1).Replace("NatSchG:", "").Trim.Replace("'", "''")
                                If sbFilter.ToString = "" Then
                                    sbFilter.Append("BNatSchG LIKE '" & sSchutzstatus & "'")
                                Else
                                    sbFilter.Append(" OR BNatSchG LIKE '" & sSchutzstatus & "'")
                                End If
                            End If
                        End If

                        If sSchutzstatus.Contains("FFH:") Then
                            arrFilter = sSchutzstatus.Split("F"c)
                            If arrFilter.Length > 1 Then

                                ' Uses the text after "FFH:"; "FFH: II" gives FFH LIKE '%II%',
                                ' which matches any FFH value that contains II anywhere.
                                sSchutzstatus = sSchutzstatus.Substring(sSchutzstatus.IndexOf("FFH:") + 4).Trim.Replace("'", "''")
                                If sbFilter.ToString = "" Then
                                    sbFilter.Append("FFH LIKE '%" & sSchutzstatus & "%'")
                                Else
                                    sbFilter.Append(" OR FFH LIKE '%" & sSchutzstatus & "%'")
                                End If
                            End If
                        End If

                        If sSchutzstatus.Contains("RL:") Then
                            arrFilter = sSchutzstatus.Split("R"c)
                            If arrFilter.Length > 1 Then

                                sSchutzstatus = sSchutzstatus.Substring(sSchutzstatus.IndexOf("RL:") + 3).Trim.Replace("'", "''")
                                If sbFilter.ToString = "" Then
                                    ' The column name uses the numeric value of the current
                                    ' Bundesland, the same RL column that
                                    ' GetFeatureSetBeobachtungen requests.
                                    sbFilter.Append("RL" & CInt(_App.System.Bundesland) & " LIKE '" & sSchutzstatus & "'")
                                Else
                                    sbFilter.Append(" OR RL" & CInt(_App.System.Bundesland) & " LIKE '" & sSchutzstatus & "'")
                                End If
                            End If
                        End If
                    Next
                Case eArtenFilterModus.Stoerungsemfindlich
                    ' Returns only a flag: callers compare the result with "1" and insert the
                    ' sensitive-species subquery text themselves.
                    If _AssiHerausgabe.Filter_SensibleSpecies Then sbFilter.Append("1")
            End Select

            Return sbFilter.ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

#Region " Punktgenaue Herausgabe (Erweitert) mit Shape-Auswahl "

    ''' <summary>
    ''' Point-exact hand-out using the full set of wizard filters. It builds one SQL query from the
    ''' polygon bounding box, the species filters, usage, quality, tolerance and year range, and
    ''' then keeps only rows whose WGS84 point lies inside a filter polygon. The surviving GUIDs and
    ''' IDs go to the export fields, and a shape file is written when the wizard asks for one.
    ''' </summary>
    Private Function DoWork_PunktgenauShapeErweitert() As Boolean
        Dim oDataSet As System.Data.DataSet
        Dim sbSQL As New StringBuilder
        Dim sFilterGeo As String = ""
        Dim sFilterQuery As String = ""
        Dim sTempFilter As String
        Dim sbGUID_Daten As New StringBuilder
        Dim sbID_Daten As New StringBuilder
        Dim xWGS84, yWGS84 As Double
        Dim bFiltered As Boolean = False

        Try
            _ProgressStyle = New NORNERIO.Standard.frmProgressStyle(False)
            With _ProgressStyle
                .InfoText = "Verarbeitung wird vorbereitet... Bitte warten..."
                .MaxValue = 1000
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .hWndOwner = _App.System.hwnd
                .Show()
                .Refresh()
            End With
            ' DoEvents lets the progress window paint before the synchronous work below.
            Windows.Forms.Application.DoEvents()

            'Geometrien-Filter erzeugen
            InitFeatureSet()

            ' The bounding box is the extent of the filter polygons padded by 0.00001 degrees, so
            ' the database returns a superset that IsInFeatureSet then narrows. Doubles are joined
            ' into the string with the current culture; with a comma decimal separator, 8.5 -
            ' 0.00001 becomes "8,49999", and the Replace turns it into "8.49999" for SQL. No other
            ' commas occur in this clause.
            If _FeatureSet Is Nothing = False Then
                sFilterGeo = "(xWGS84 >= " & _FeatureSet.Extent.MinX - 0.00001 & " AND xWGS84 <= " & _FeatureSet.Extent.MaxX + 0.00001 & " AND yWGS84 >= " & _FeatureSet.Extent.MinY - 0.00001 & " AND yWGS84 <= " & _FeatureSet.Extent.MaxY + 0.00001 & ") "
                sFilterGeo = sFilterGeo.Replace(",", ".")
            End If

            'SQL aufbauen zur verkleinerung der Abfragemenge
            sbSQL.Append("SELECT GUID_Daten AS GUID_Daten, ID_Daten AS ID_Daten, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblDaten WHERE ")
            ' The bounding box is the first condition after WHERE; every clause appended later
            ' starts with AND and relies on something standing before it.
            If sFilterGeo.Trim <> "" Then sbSQL.Append(sFilterGeo)

            ''Arten-Filter aufbauen
            Select Case _AssiHerausgabe.FilterModusArten
                ' Mode 1 excludes: each non-empty category adds an AND NOT ID_Art IN (...) clause,
                ' so a row is dropped if it matches any category. With species 5 and 7 and group
                ' 3, this gives AND NOT ID_Art IN (5,7) AND NOT ID_Art IN (SELECT ID_Art FROM
                ' tblArten WHERE ID_Gruppe IN (3)).
                Case 1

                    'ID_Art
                    sTempFilter = GetFilterItems(eArtenFilterModus.ID_Art).Trim
                    If sTempFilter <> "" Then sbSQL.Append("AND NOT ID_Art IN (" & sTempFilter & ") ")

                    'ID_Gruppe
                    sTempFilter = GetFilterItems(eArtenFilterModus.ID_Gruppe).Trim
                    If sTempFilter <> "" Then sbSQL.Append("AND NOT ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Gruppe IN (" & sTempFilter & ")) ")

                    'ID_Untergruppe
                    sTempFilter = GetFilterItems(eArtenFilterModus.ID_Untergruppe).Trim
                    If sTempFilter <> "" Then sbSQL.Append("AND NOT ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Untergruppe IN (" & sTempFilter & ")) ")

                    'ID_SpezielleGruppe
                    sTempFilter = GetFilterItems(eArtenFilterModus.ID_SpezielleGruppe).Trim
                    If sTempFilter <> "" Then sbSQL.Append("AND NOT ID_Art IN (SELECT ID_Art FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe IN (" & sTempFilter & ")) ")

                    'Sensible Arten
                    sTempFilter = GetFilterItems(eArtenFilterModus.Stoerungsemfindlich)
                    ' The sensitive-species subquery uses a fixed ID_Referenz/Wert_Long pair of
                    ' tblArtenDetails for the current Bundesland, the same pair the plain
                    ' point-exact modes exclude. GetFilterItems returns only the flag, so the
                    ' subquery text lives here.
                    If sTempFilter = "1" Then sbSQL.Append("AND NOT ID_Art IN (SELECT ID_Art FROM tblArtenDetails WHERE ID_Referenz = 28 AND Wert_Long = 209 AND ID_Bundesland=" & CInt(_App.System.Bundesland) & ") ")

                    'Schutzstatus
                    sTempFilter = GetFilterItems(eArtenFilterModus.SchutzStatus).Trim
                    If sTempFilter <> "" Then sbSQL.Append("AND NOT ID_Art IN (SELECT ID_Art FROM tblArten WHERE (" & sTempFilter & ")) ")

                ' Mode 2 includes: all non-empty categories are OR-ed inside one AND ( ... )
                ' group, so a row passes if it matches any category. bFiltered opens the group at
                ' the first category and turns later ones into OR. With species 5 and 7 and group
                ' 3, the result is AND (ID_Art IN (5,7) OR ID_Art IN (SELECT ID_Art FROM tblArten
                ' WHERE ID_Gruppe IN (3)) ). If no category is filled, no group is added and all
                ' species pass.
                Case 2
                    'ID_Art
                    sTempFilter = GetFilterItems(eArtenFilterModus.ID_Art).Trim
                    If sTempFilter <> "" Then
                        If bFiltered = False Then
                            bFiltered = True
                            sbSQL.Append("AND (")
                        Else
                            sbSQL.Append("OR ")
                        End If
                        sbSQL.Append("ID_Art IN (" & sTempFilter & ") ")
                    End If

                    'ID_Gruppe
                    sTempFilter = GetFilterItems(eArtenFilterModus.ID_Gruppe).Trim
                    If sTempFilter <> "" Then
                        If bFiltered = False Then
                            bFiltered = True
                            sbSQL.Append("AND (")
                        Else
                            sbSQL.Append("OR ")
                        End If
                        sbSQL.Append("ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Gruppe IN (" & sTempFilter & ")) ")
                    End If

                    'ID_Untergruppe
                    sTempFilter = GetFilterItems(eArtenFilterModus.ID_Untergruppe).Trim
                    If sTempFilter <> "" Then
                        If bFiltered = False Then
                            bFiltered = True
                            sbSQL.Append("AND (")
                        Else
                            sbSQL.Append("OR ")
                        End If
                        sbSQL.Append("ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Untergruppe IN (" & sTempFilter & ")) ")
                    End If

                    'ID_SpezielleGruppe
                    sTempFilter = GetFilterItems(eArtenFilterModus.ID_SpezielleGruppe).Trim
                    If sTempFilter <> "" Then
                        If bFiltered = False Then
                            bFiltered = True
                            sbSQL.Append("AND (")
                        Else
                            sbSQL.Append("OR ")
                        End If
                        sbSQL.Append("ID_Art IN (SELECT ID_Art FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe IN (" & sTempFilter & ")) ")
                    End If

                    'Sensible Arten
                    sTempFilter = GetFilterItems(eArtenFilterModus.Stoerungsemfindlich)
                    If sTempFilter = "1" Then
                        If bFiltered = False Then
                            bFiltered = True
                            sbSQL.Append("AND (")
                        Else
                            sbSQL.Append("OR ")
                        End If
                        sbSQL.Append("ID_Art IN (SELECT ID_Art FROM tblArtenDetails WHERE ID_Referenz = 28 AND Wert_Long = 209 AND ID_Bundesland=" & CInt(_App.System.Bundesland) & ") ")
                    End If

                    'Schutzstatus
                    sTempFilter = GetFilterItems(eArtenFilterModus.SchutzStatus).Trim
                    If sTempFilter <> "" Then
                        If bFiltered = False Then
                            bFiltered = True
                            sbSQL.Append("AND (")
                        Else
                            sbSQL.Append("OR ")
                        End If
                        sbSQL.Append("ID_Art IN (SELECT ID_Art FROM tblArten WHERE (" & sTempFilter & ")) ")
                    End If

                    ' Closes the group only if one was opened, which keeps the parentheses
                    ' balanced.
                    If bFiltered Then sbSQL.Append(") ")

                ' Mode 0, and any value not handled above, adds no species condition.
                Case 0
            End Select

            ' The usage and quality checks keep rows with a NULL value explicitly, because an IN
            ' or NOT ... IN test alone would drop them.
            If _AssiHerausgabe.UseVerwendung_KeineHerausgabe Then sbSQL.Append("AND (ID_Verwendung IN (1,2) OR ID_Verwendung IS NULL) ")
            sbSQL.Append("AND ((NOT ID_Qualitaet IN (1,3)) OR ID_Qualitaet IS NULL) ")
            ' ID_Toleranz must not exceed MindestToleranz; NULL tolerances pass.
            sbSQL.Append("AND (ID_Toleranz <= " & _AssiHerausgabe.MindestToleranz & " OR ID_Toleranz IS NULL) ")

            ' Both bounds are inclusive: a start year S becomes Jahr > S-1 and an end year E
            ' becomes Jahr < E+1, and 0 leaves that side open. The end clause has no trailing
            ' space, so it must stay the last part of the query.
            If _AssiHerausgabe.StartJahr > 0 Then sbSQL.Append("AND Jahr > " & _AssiHerausgabe.StartJahr - 1 & " ")
            If _AssiHerausgabe.EndJahr > 0 Then sbSQL.Append("AND Jahr < " & _AssiHerausgabe.EndJahr + 1)

            'SQL-Abfrage durchführen
            _App.AddLog(clsEnums.eAction.Query, "Abfrage: Herausgabeassistent", sbSQL.ToString, -1, -1)
            ' The query text is logged before it runs, so the log shows it even if execution
            ' fails. It then runs on the shared connection within its current transaction.
            oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            ' An empty result closes the progress dialog and shows a message before returning
            ' False, so the caller only sees the Boolean.
            If oDataSet.Tables(0).Rows.Count = 0 Then
                If _ProgressStyle Is Nothing = False Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                Return False
            End If

            ' The dialog is rescaled to one step per returned row, replacing the initial maximum
            ' of 1000.
            With _ProgressStyle
                .MaxValue = oDataSet.Tables(0).Rows.Count
                .MinValue = 0
                .Value = 0
                .InfoText = "Datensätze werden verarbeitet... Bitte warten..."
                .Increment = 1
                .Refresh()
            End With

            ' The export lists are cleared before the loop, so a cancelled or empty run leaves
            ' them empty instead of holding the previous run's rows.
            _IDExport_GUID_Daten = ""
            _IDExport_ID_Daten = ""
            sbID_Daten = New StringBuilder
            sbGUID_Daten = New StringBuilder

            For Each oRow As DataRow In oDataSet.Tables(0).Rows

                If _ProgressStyle Is Nothing = False Then _ProgressStyle.PerformStep()

                ' The flag is set by _ProgressStyle_CancelClicked. On cancel, the files registered
                ' so far are deleted and the run ends with False.
                If _ProgressQueryCancel Then
                    Windows.Forms.Application.DoEvents()
                    DeleteTempFiles()
                    Windows.Forms.Application.DoEvents()
                    Return False
                End If

                If NZ(oRow.Item("GUID_Daten").ToString, "") <> "" Then

                    ' IsNumeric guards the conversion. The dots in the value become commas, and
                    ' the string is then converted implicitly to Double under the current culture,
                    ' which suits a culture with a comma decimal separator.
                    If IsNumeric(NZ(oRow.Item("xWGS84"), "")) Then xWGS84 = NZ(oRow.Item("xWGS84"), "").ToString.Replace(".", ",")
                    If IsNumeric(NZ(oRow.Item("yWGS84"), "")) Then yWGS84 = NZ(oRow.Item("yWGS84"), "").ToString.Replace(".", ",")

                    ' Only rows whose point lies in a filter polygon are kept; the SQL box alone
                    ' also admits points in the corners of the box that lie outside the polygons.
                    If IsInFeatureSet(xWGS84, yWGS84) Then
                        If sbGUID_Daten.ToString = "" Then
                            ' FormatGUID formats the GUID for the open connection, so the finished
                            ' list can go straight into an SQL IN list. The first entry goes in
                            ' without a leading comma.
                            sbGUID_Daten.Append(FormatGUID(NZ(oRow.Item("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection))
                        Else
                            sbGUID_Daten.Append("," & FormatGUID(NZ(oRow.Item("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection))
                        End If

                        If sbID_Daten.ToString = "" Then
                            ' A NULL ID_Daten is written as 0, so the ID list stays aligned with
                            ' the GUID list.
                            sbID_Daten.Append(NZ(oRow.Item("ID_Daten"), 0))
                        Else
                            sbID_Daten.Append("," & NZ(oRow.Item("ID_Daten"), 0))
                        End If
                    End If

                End If

            Next

            ' The query may return rows that all lie outside the polygons; that case is reported
            ' like an empty query.
            If sbGUID_Daten.ToString.Trim = "" Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                Return False
            End If

            _IDExport_GUID_Daten = sbGUID_Daten.ToString
            _IDExport_ID_Daten = sbID_Daten.ToString

            ' A point-exact run never produces a species list or PDF; MBCX and shape export follow
            ' the wizard's choice.
            _IsExport_Artenliste = False
            _IsExport_PDF = False

            _IsExport_MBCX = _AssiHerausgabe.IsExport_MBCX
            _IsExport_ShapeFile = _AssiHerausgabe.IsExport_SHP

            Windows.Forms.Application.DoEvents()

            'Shape-Dateien erstellen
            If _IsExport_ShapeFile Then
                With _ProgressStyle
                    ' The bar is pushed past its row-based maximum before the shape step, which
                    ' reports no progress of its own.
                    .Value = .MaxValue + 1000
                    .InfoText = "Shape-Dateien werden erstellt... Bitte warten..."
                    .Refresh()
                End With
                ' Its Boolean result is not used here; the caller sees the outcome only through
                ' IsExport_ShapeFile, which CreateShapeFile clears after writing.
                CreateShapeFile()
            End If

            Windows.Forms.Application.DoEvents()

            _ProgressStyle.CloseProgress()
            _ProgressStyle = Nothing
            Return True
        Catch ex As Exception
            If _ProgressStyle Is Nothing = False Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If
            Windows.Forms.Application.DoEvents()
            DeleteTempFiles()
            Windows.Forms.Application.DoEvents()
            Return False
        End Try

    End Function

#End Region


#Region " Punktgenaue Herausgabe mit Shape-Auswahl "

    ''' <summary>
    ''' Point-exact hand-out with a fixed filter set instead of the wizard's species filters. It
    ''' accepts only species with a Red List entry for the current Bundesland or an FFH or BNatSchG
    ''' value; it excludes the sensitive species and requires quality not 1 or 3, usage 1, tolerance
    ''' 1 or 2, and recent years. The rows are then narrowed to the filter polygons in the same way
    ''' as in DoWork_PunktgenauShapeErweitert.
    ''' </summary>
    Private Function DoWork_PunktgenauShape() As Boolean
        Dim oDataSet As System.Data.DataSet
        Dim sbSQL As New StringBuilder
        Dim sFilterGeo As String = ""
        Dim sFilterQuery As String = ""
        Dim sbGUID_Daten As New StringBuilder
        Dim sbID_Daten As New StringBuilder
        Dim xWGS84, yWGS84 As Double

        Try
            _ProgressStyle = New NORNERIO.Standard.frmProgressStyle(False)
            With _ProgressStyle
                .Title = _App.Version.AppTitle
                .InfoText = "Verarbeitung wird vorbereitet... Bitte warten..."
                .MaxValue = 1000
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .hWndOwner = _App.System.hwnd
                .Show()
                .Refresh()
            End With
            Windows.Forms.Application.DoEvents()

            'Geometrien-Filter erzeugen
            InitFeatureSet()

            ' Same padded, dot-separated bounding box as in the extended mode; here it is followed
            ' by AND because more conditions come after it.
            If _FeatureSet Is Nothing = False Then
                sFilterGeo = "(xWGS84 >= " & _FeatureSet.Extent.MinX - 0.00001 & " AND xWGS84 <= " & _FeatureSet.Extent.MaxX + 0.00001 & " AND yWGS84 >= " & _FeatureSet.Extent.MinY - 0.00001 & " AND yWGS84 <= " & _FeatureSet.Extent.MaxY + 0.00001 & ")"
                sFilterGeo = sFilterGeo.Replace(",", ".")
            End If

            'SQL aufbauen zur verkleinerung der Abfragemenge
            sFilterQuery = "tblDaten.ID_Art IN (SELECT tblArten.ID_ART FROM tblArten WHERE NOT tblArten.RL" & CInt(_App.System.Bundesland) & " IS NULL OR NOT tblArten.FFH IS NULL OR NOT tblArten.BNATSCHG IS NULL)"
            sbSQL.Append("SELECT GUID_Daten AS GUID_Daten, ID_Daten AS ID_Daten, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblDaten WHERE ")
            sbSQL.Append(sFilterQuery & " AND Jahr > " & Now.Year - 7 & " AND ")
            If sFilterGeo.Trim <> "" Then
                sbSQL.Append(sFilterGeo & " AND ")
            End If

            ' Excludes the species listed for the current Bundesland under the same fixed
            ' tblArtenDetails pair that the extended mode uses for its sensitive-species filter.
            sbSQL.Append("NOT tblDaten.ID_Art IN (SELECT tblArtenDetails.ID_Art FROM tblArtenDetails WHERE tblArtenDetails.ID_Referenz = 28 AND tblArtenDetails.Wert_Long = 209 AND tblArtenDetails.ID_Bundesland=" & CInt(_App.System.Bundesland) & ") AND ")
            sbSQL.Append("((NOT ID_Qualitaet IN (1,3)) OR ID_Qualitaet IS NULL) AND ")
            ' Unlike the species-list modes, usage 2 is not accepted here, only 1 or NULL.
            sbSQL.Append("(ID_Verwendung IN (1) OR ID_Verwendung IS NULL) AND ")
            sbSQL.Append("(ID_Toleranz IN (1,2) OR ID_Toleranz IS NULL) AND ")
            ' There are two year bounds, Jahr > current year minus 7 earlier and Jahr > current
            ' year minus 5 here. The second is the tighter one, so only the current year and the
            ' four years before it pass.
            sbSQL.Append("Jahr > " & Now.Year - 5)

            'SQL-Abfrage durchführen
            _App.AddLog(clsEnums.eAction.Query, "Abfrage: Herausgabeassistent", sbSQL.ToString, -1, -1)
            oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If oDataSet.Tables(0).Rows.Count = 0 Then
                If _ProgressStyle Is Nothing = False Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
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

            _IDExport_GUID_Daten = ""
            _IDExport_ID_Daten = ""
            sbID_Daten = New StringBuilder
            sbGUID_Daten = New StringBuilder

            For Each oRow As DataRow In oDataSet.Tables(0).Rows

                If _ProgressStyle Is Nothing = False Then _ProgressStyle.PerformStep()

                If _ProgressQueryCancel Then
                    Windows.Forms.Application.DoEvents()
                    DeleteTempFiles()
                    Windows.Forms.Application.DoEvents()
                    Return False
                End If

                If NZ(oRow.Item("GUID_Daten").ToString, "") <> "" Then

                    If IsNumeric(NZ(oRow.Item("xWGS84"), "")) Then xWGS84 = NZ(oRow.Item("xWGS84"), "").ToString.Replace(".", ",")
                    If IsNumeric(NZ(oRow.Item("yWGS84"), "")) Then yWGS84 = NZ(oRow.Item("yWGS84"), "").ToString.Replace(".", ",")

                    If IsInFeatureSet(xWGS84, yWGS84) Then
                        If sbGUID_Daten.ToString = "" Then
                            sbGUID_Daten.Append(FormatGUID(NZ(oRow.Item("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection))
                        Else
                            sbGUID_Daten.Append("," & FormatGUID(NZ(oRow.Item("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection))
                        End If

                        If sbID_Daten.ToString = "" Then
                            sbID_Daten.Append(NZ(oRow.Item("ID_Daten"), 0))
                        Else
                            sbID_Daten.Append("," & NZ(oRow.Item("ID_Daten"), 0))
                        End If
                    End If

                End If

            Next

            If sbGUID_Daten.ToString.Trim = "" Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                Return False
            End If

            _IDExport_GUID_Daten = sbGUID_Daten.ToString
            _IDExport_ID_Daten = sbID_Daten.ToString

            _IsExport_Artenliste = False
            _IsExport_PDF = False

            _IsExport_MBCX = _AssiHerausgabe.IsExport_MBCX
            _IsExport_ShapeFile = _AssiHerausgabe.IsExport_SHP

            Windows.Forms.Application.DoEvents()

            'Shape-Dateien erstellen
            If _IsExport_ShapeFile Then
                With _ProgressStyle
                    .Value = .MaxValue + 1000
                    .InfoText = "Shape-Dateien werden erstellt... Bitte warten..."
                    .Refresh()
                End With
                CreateShapeFile()
            End If

            Windows.Forms.Application.DoEvents()

            _ProgressStyle.CloseProgress()
            _ProgressStyle = Nothing
            Return True
        Catch ex As Exception
            If _ProgressStyle Is Nothing = False Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If
            Windows.Forms.Application.DoEvents()
            DeleteTempFiles()
            Windows.Forms.Application.DoEvents()
            Return False
        End Try

    End Function

#End Region

#Region " Punktgenaue Herausgabe (mit MTB) "

    ''' <summary>
    ''' Point-exact hand-out selected by map sheets. It uses the same fixed filters as
    ''' DoWork_PunktgenauShape, but the area condition is the MTB clause from GetFilter_MTB. No
    ''' coordinates are read and no polygon test is done, so every returned row with a GUID is
    ''' exported.
    ''' </summary>
    Private Function DoWork_PunktgenauMTB() As Boolean
        Dim oDataSet As System.Data.DataSet
        Dim sbSQL As New StringBuilder
        Dim sFilterGeo As String = ""
        Dim sFilterQuery As String = ""
        Dim sbGUID_Daten As New StringBuilder
        Dim sbID_Daten As New StringBuilder

        Try
            _ProgressStyle = New NORNERIO.Standard.frmProgressStyle(False)
            With _ProgressStyle
                .Title = _App.Version.AppTitle
                .InfoText = "Verarbeitung wird vorbereitet... Bitte warten..."
                .MaxValue = 1000
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .hWndOwner = _App.System.hwnd
                .Show()
                .Refresh()
            End With
            Windows.Forms.Application.DoEvents()

            'MTB-Filter erzeugen
            sFilterGeo = GetFilter_MTB()

            'SQL aufbauen zur verkleinerung der Abfragemenge
            sFilterQuery = "ID_Art IN (SELECT ID_ART FROM tblArten WHERE NOT RL" & CInt(_App.System.Bundesland) & " IS NULL OR NOT FFH IS NULL OR NOT BNATSCHG IS NULL)"

            sbSQL.Append("SELECT GUID_Daten AS GUID_Daten, ID_Daten AS ID_Daten FROM tblDaten WHERE ")
            ' The MTB clause comes first after WHERE and is followed by AND. GetFilter_MTB returns
            ' it wrapped in parentheses, so its OR terms do not mix with the AND chain.
            sbSQL.Append(sFilterGeo & " AND ")
            sbSQL.Append(sFilterQuery & " AND Jahr > " & Now.Year - 7 & " AND ")
            sbSQL.Append("NOT ID_Art IN (SELECT ID_Art FROM tblArtenDetails WHERE ID_Referenz = 28 AND Wert_Long = 209 AND ID_Bundesland=" & CInt(_App.System.Bundesland) & ") AND ")
            sbSQL.Append("((NOT ID_Qualitaet IN (1,3)) OR ID_Qualitaet IS NULL) AND ")
            sbSQL.Append("(ID_Verwendung IN (1) OR ID_Verwendung IS NULL) AND ")
            sbSQL.Append("(ID_Toleranz IN (1,2) OR ID_Toleranz IS NULL) AND ")
            ' Same two year bounds as in the shape variant; only the current year and the four
            ' years before it pass.
            sbSQL.Append("Jahr > " & Now.Year - 5)

            'SQL-Abfrage durchführen
            _App.AddLog(clsEnums.eAction.Query, "Abfrage: Herausgabeassistent", sbSQL.ToString, -1, -1)
            oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If oDataSet.Tables(0).Rows.Count = 0 Then
                If _ProgressStyle Is Nothing = False Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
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

            _IDExport_GUID_Daten = ""
            _IDExport_ID_Daten = ""
            sbID_Daten = New StringBuilder
            sbGUID_Daten = New StringBuilder

            For Each oRow As DataRow In oDataSet.Tables(0).Rows

                If _ProgressStyle Is Nothing = False Then _ProgressStyle.PerformStep()

                If _ProgressQueryCancel Then
                    Windows.Forms.Application.DoEvents()
                    DeleteTempFiles()
                    Windows.Forms.Application.DoEvents()
                    Return False
                End If

                ' Every row with a non-empty GUID is taken, because the MTB clause already did the
                ' spatial selection in SQL.
                If NZ(oRow.Item("GUID_Daten").ToString, "") <> "" Then
                    If sbGUID_Daten.ToString = "" Then
                        sbGUID_Daten.Append(FormatGUID(NZ(oRow.Item("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection))
                    Else
                        sbGUID_Daten.Append("," & FormatGUID(NZ(oRow.Item("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection))
                    End If

                    If sbID_Daten.ToString = "" Then
                        sbID_Daten.Append(NZ(oRow.Item("ID_Daten"), 0))
                    Else
                        sbID_Daten.Append("," & NZ(oRow.Item("ID_Daten"), 0))
                    End If
                End If

            Next

            If sbGUID_Daten.ToString.Trim = "" Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                Return False
            End If

            _IDExport_GUID_Daten = sbGUID_Daten.ToString
            _IDExport_ID_Daten = sbID_Daten.ToString

            _IsExport_Artenliste = False
            _IsExport_PDF = False

            _IsExport_MBCX = _AssiHerausgabe.IsExport_MBCX
            _IsExport_ShapeFile = _AssiHerausgabe.IsExport_SHP

            Windows.Forms.Application.DoEvents()

            'Shape-Dateien erstellen
            If _IsExport_ShapeFile Then
                With _ProgressStyle
                    .Value = .MaxValue + 1000
                    .InfoText = "Shape-Dateien werden erstellt... Bitte warten..."
                    .Refresh()
                End With
                CreateShapeFile()
            End If

            Windows.Forms.Application.DoEvents()

            _ProgressStyle.CloseProgress()
            _ProgressStyle = Nothing
            Return True
        Catch ex As Exception
            If _ProgressStyle Is Nothing = False Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If
            Windows.Forms.Application.DoEvents()
            DeleteTempFiles()
            Windows.Forms.Application.DoEvents()
            Return False
        End Try

    End Function

#End Region


#Region " Artenliste (MTB) "

    ''' <summary>
    ''' Species-list hand-out for map sheets. It uses the MTB clause with looser conditions than the
    ''' point-exact modes: usage 1 or 2, tolerance 1 to 7, no year limit and no sensitive-species
    ''' exclusion. It only records the matching rows and sets IsExport_Artenliste, and no shape or
    ''' MBCX export follows from this run.
    ''' </summary>
    Private Function DoWork_ArtenlisteMTB() As Boolean
        Dim oDataSet As System.Data.DataSet
        Dim sbSQL As New StringBuilder
        Dim sFilterGeo As String = ""
        Dim sFilterQuery As String = ""
        Dim sbGUID_Daten As New StringBuilder
        Dim sbID_Daten As New StringBuilder

        Try
            _ProgressStyle = New NORNERIO.Standard.frmProgressStyle(False)
            With _ProgressStyle
                .Title = _App.Version.AppTitle
                .InfoText = "Verarbeitung wird vorbereitet... Bitte warten..."
                .MaxValue = 1000
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .hWndOwner = _App.System.hwnd
                .Show()
                .Refresh()
            End With
            Windows.Forms.Application.DoEvents()

            'MTB-Filter erzeugen
            sFilterGeo = GetFilter_MTB()

            'SQL aufbauen zur verkleinerung der Abfragemenge
            sFilterQuery = "ID_Art IN (SELECT ID_ART FROM tblArten WHERE NOT RL" & CInt(_App.System.Bundesland) & " IS NULL OR NOT FFH IS NULL OR NOT BNATSCHG IS NULL)"

            sbSQL.Append("SELECT GUID_Daten AS GUID_Daten, ID_Daten AS ID_Daten FROM tblDaten WHERE ")
            sbSQL.Append(sFilterGeo & " AND ")
            sbSQL.Append(sFilterQuery & " AND ")
            sbSQL.Append("((NOT ID_Qualitaet IN (1,3)) OR ID_Qualitaet IS NULL) AND ")
            sbSQL.Append("(ID_Verwendung IN (1,2) OR ID_Verwendung IS NULL) AND ")
            ' Tolerances 1 to 7 pass, as does NULL; this clause ends the query.
            sbSQL.Append("(ID_Toleranz IN (1,2,3,4,5,6,7) OR ID_Toleranz IS NULL)")

            'SQL-Abfrage durchführen
            _App.AddLog(clsEnums.eAction.Query, "Abfrage: Herausgabeassistent", sbSQL.ToString, -1, -1)
            oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If oDataSet.Tables(0).Rows.Count = 0 Then
                If _ProgressStyle Is Nothing = False Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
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

            _IDExport_GUID_Daten = ""
            _IDExport_ID_Daten = ""
            sbID_Daten = New StringBuilder
            sbGUID_Daten = New StringBuilder

            For Each oRow As DataRow In oDataSet.Tables(0).Rows

                If _ProgressStyle Is Nothing = False Then _ProgressStyle.PerformStep()

                If _ProgressQueryCancel Then
                    Windows.Forms.Application.DoEvents()
                    DeleteTempFiles()
                    Windows.Forms.Application.DoEvents()
                    Return False
                End If

                If NZ(oRow.Item("GUID_Daten").ToString, "") <> "" Then
                    If sbGUID_Daten.ToString = "" Then
                        sbGUID_Daten.Append(FormatGUID(NZ(oRow.Item("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection))
                    Else
                        sbGUID_Daten.Append("," & FormatGUID(NZ(oRow.Item("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection))
                    End If

                    If sbID_Daten.ToString = "" Then
                        sbID_Daten.Append(NZ(oRow.Item("ID_Daten"), 0))
                    Else
                        sbID_Daten.Append("," & NZ(oRow.Item("ID_Daten"), 0))
                    End If
                End If

            Next

            If sbGUID_Daten.ToString.Trim = "" Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                Return False
            End If

            _IDExport_GUID_Daten = sbGUID_Daten.ToString
            _IDExport_ID_Daten = sbID_Daten.ToString

            ' Only the species-list flag is set; the MBCX and shape flags are forced off whatever
            ' the wizard says.
            _IsExport_Artenliste = True
            _IsExport_PDF = False
            _IsExport_MBCX = False
            _IsExport_ShapeFile = False

            _ProgressStyle.CloseProgress()
            _ProgressStyle = Nothing
            Return True
        Catch ex As Exception
            If _ProgressStyle Is Nothing = False Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If
            Windows.Forms.Application.DoEvents()
            DeleteTempFiles()
            Windows.Forms.Application.DoEvents()
            Return False
        End Try

    End Function

#End Region

#Region " Artenliste (Shape) "

    ''' <summary>
    ''' Species-list hand-out for a polygon selection. It narrows rows first by the box and then by
    ''' the polygons, as the point-exact shape modes do, with usage 1 or 2, tolerance 1 to 4 and no
    ''' year limit. It sets only IsExport_Artenliste.
    ''' </summary>
    Private Function DoWork_ArtenlisteShape() As Boolean
        Dim oDataSet As System.Data.DataSet
        Dim sbSQL As New StringBuilder
        Dim sFilterGeo As String = ""
        Dim sFilterQuery As String = ""
        Dim sbGUID_Daten As New StringBuilder
        Dim sbID_Daten As New StringBuilder
        Dim xWGS84, yWGS84 As Double

        Try
            _ProgressStyle = New NORNERIO.Standard.frmProgressStyle(False)
            With _ProgressStyle
                .Title = _App.Version.AppTitle
                .InfoText = "Verarbeitung wird vorbereitet... Bitte warten..."
                .MaxValue = 1000
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .hWndOwner = _App.System.hwnd
                .Show()
                .Refresh()
            End With
            Windows.Forms.Application.DoEvents()

            'Geometrien-Filter erzeugen
            InitFeatureSet()

            If _FeatureSet Is Nothing = False Then
                sFilterGeo = "(xWGS84 >= " & _FeatureSet.Extent.MinX - 0.00001 & " AND xWGS84 <= " & _FeatureSet.Extent.MaxX + 0.00001 & " AND yWGS84 >= " & _FeatureSet.Extent.MinY - 0.00001 & " AND yWGS84 <= " & _FeatureSet.Extent.MaxY + 0.00001 & ")"
                sFilterGeo = sFilterGeo.Replace(",", ".")
            End If

            'SQL aufbauen zur verkleinerung der Abfragemenge
            sFilterQuery = "ID_Art IN (SELECT ID_ART FROM tblArten WHERE NOT RL" & CInt(_App.System.Bundesland) & " IS NULL OR NOT FFH IS NULL OR NOT BNATSCHG IS NULL)"
            sbSQL.Append("SELECT GUID_Daten AS GUID_Daten, ID_Daten AS ID_Daten, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblDaten WHERE ")
            ' Here the species condition comes first and every part ends with AND, so the optional
            ' bounding box can be inserted or left out without breaking the query.
            sbSQL.Append(sFilterQuery & " AND ")
            If sFilterGeo.Trim <> "" Then
                sbSQL.Append(sFilterGeo & " AND ")
            End If
            sbSQL.Append("((NOT ID_Qualitaet IN (1,3)) OR ID_Qualitaet IS NULL) AND ")
            sbSQL.Append("(ID_Verwendung IN (1,2) OR ID_Verwendung IS NULL) AND ")
            ' Narrower tolerance range than the MTB species list: 1 to 4 instead of 1 to 7.
            sbSQL.Append("(ID_Toleranz IN (1,2,3,4) OR ID_Toleranz IS NULL)")

            'SQL-Abfrage durchführen
            _App.AddLog(clsEnums.eAction.Query, "Abfrage: Herausgabeassistent", sbSQL.ToString, -1, -1)
            oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If oDataSet.Tables(0).Rows.Count = 0 Then
                If _ProgressStyle Is Nothing = False Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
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

            _IDExport_GUID_Daten = ""
            _IDExport_ID_Daten = ""
            sbID_Daten = New StringBuilder
            sbGUID_Daten = New StringBuilder

            For Each oRow As DataRow In oDataSet.Tables(0).Rows

                If _ProgressStyle Is Nothing = False Then _ProgressStyle.PerformStep()

                If _ProgressQueryCancel Then
                    Windows.Forms.Application.DoEvents()
                    DeleteTempFiles()
                    Windows.Forms.Application.DoEvents()
                    Return False
                End If

                If NZ(oRow.Item("GUID_Daten").ToString, "") <> "" Then

                    If IsNumeric(NZ(oRow.Item("xWGS84"), "")) Then xWGS84 = NZ(oRow.Item("xWGS84"), "").ToString.Replace(".", ",")
                    If IsNumeric(NZ(oRow.Item("yWGS84"), "")) Then yWGS84 = NZ(oRow.Item("yWGS84"), "").ToString.Replace(".", ",")

                    If IsInFeatureSet(xWGS84, yWGS84) Then
                        If sbGUID_Daten.ToString = "" Then
                            sbGUID_Daten.Append(FormatGUID(NZ(oRow.Item("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection))
                        Else
                            sbGUID_Daten.Append("," & FormatGUID(NZ(oRow.Item("GUID_Daten").ToString, ""), _App.Database.OLEDBConnection))
                        End If

                        If sbID_Daten.ToString = "" Then
                            sbID_Daten.Append(NZ(oRow.Item("ID_Daten"), 0))
                        Else
                            sbID_Daten.Append("," & NZ(oRow.Item("ID_Daten"), 0))
                        End If
                    End If

                End If

            Next

            If sbGUID_Daten.ToString.Trim = "" Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                Return False
            End If

            _IDExport_GUID_Daten = sbGUID_Daten.ToString
            _IDExport_ID_Daten = sbID_Daten.ToString

            _IsExport_Artenliste = True
            _IsExport_PDF = False
            _IsExport_MBCX = False
            _IsExport_ShapeFile = False

            _ProgressStyle.CloseProgress()
            _ProgressStyle = Nothing
            Return True
        Catch ex As Exception
            If _ProgressStyle Is Nothing = False Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If
            Windows.Forms.Application.DoEvents()
            DeleteTempFiles()
            Windows.Forms.Application.DoEvents()
            Return False
        End Try

    End Function

#End Region

#Region " FFH-Monitoring (MTB) "

    ''' <summary>
    ''' FFH report selection by map sheets. It finds the places in tblGeometrie that are linked to
    ''' Ortstyp 12 and lie inside the MTB clause, and passes their GUID_Ort values to
    ''' DoWork_FFHBericht_UGs, which does the actual report and shape work. The progress dialog
    ''' opened here is reused there.
    ''' </summary>
    Private Function DoWork_FFHBericht_MTB() As Boolean
        Dim oDataSet As System.Data.DataSet
        Dim sbSQL As New StringBuilder
        Dim sFilterGeo As String = ""
        Dim oUGs As New List(Of String)

        Try
            _ProgressStyle = New NORNERIO.Standard.frmProgressStyle(False)
            With _ProgressStyle
                .Title = _App.Version.AppTitle
                .InfoText = "Verarbeitung wird vorbereitet... Bitte warten..."
                .MaxValue = 1000
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .hWndOwner = _App.System.hwnd
                .Show()
                .Refresh()
            End With
            Windows.Forms.Application.DoEvents()

            'MTB-Filter erzeugen
            sFilterGeo = GetFilter_MTB()

            'SQL aufbauen zur verkleinerung der Abfragemenge
            sbSQL.Append("SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=12) AND ")
            sbSQL.Append(sFilterGeo)

            'SQL-Abfrage durchführen
            _App.AddLog(clsEnums.eAction.Query, "Abfrage: Herausgabeassistent", sbSQL.ToString, -1, -1)
            oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If oDataSet.Tables(0).Rows.Count = 0 Then
                If _ProgressStyle Is Nothing = False Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                Return False
            End If

            With _ProgressStyle
                .MaxValue = oDataSet.Tables(0).Rows.Count
                .MinValue = 0
                .Value = 0
                .InfoText = "Monitoring Gebiete werden ermittelt... Bitte warten..."
                .Increment = 1
                .Refresh()
            End With

            For Each oRow As DataRow In oDataSet.Tables(0).Rows

                If _ProgressStyle Is Nothing = False Then _ProgressStyle.PerformStep()

                If _ProgressQueryCancel Then
                    Windows.Forms.Application.DoEvents()
                    DeleteTempFiles()
                    Windows.Forms.Application.DoEvents()
                    Return False
                End If

                ' Empty GUID_Ort values are skipped; a GUID returned by several rows is added once
                ' per row.
                If NZ(oRow.Item("GUID_Ort"), "").ToString <> "" Then
                    oUGs.Add(NZ(oRow.Item("GUID_Ort"), "").ToString)
                End If

            Next

            ' Returns the UG routine's result directly; that routine closes the shared dialog
            ' itself.
            If oUGs.Count > 0 Then
                Return DoWork_FFHBericht_UGs(oUGs)
            Else
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                Return False
            End If

        Catch ex As Exception
            If _ProgressStyle Is Nothing = False Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If
            Windows.Forms.Application.DoEvents()
            DeleteTempFiles()
            Windows.Forms.Application.DoEvents()
            Return False
        End Try

    End Function

#End Region

#Region " FFH-Monitoring (Shape) "

    ''' <summary>
    ''' FFH report selection by polygons. It loads the places of Ortstyp 12 within the padded
    ''' bounding box, keeps those whose stored WGS84 point lies inside a filter polygon, and hands
    ''' their GUID_Ort values to DoWork_FFHBericht_UGs.
    ''' </summary>
    Private Function DoWork_FFHBericht_Shape() As Boolean
        Dim oDataSet As System.Data.DataSet
        Dim sbSQL As New StringBuilder
        Dim sFilterGeo As String = ""
        Dim oUGs As New List(Of String)
        Dim xWGS84, yWGS84 As Double

        Try
            _ProgressStyle = New NORNERIO.Standard.frmProgressStyle(False)
            With _ProgressStyle
                .Title = _App.Version.AppTitle
                .InfoText = "Verarbeitung wird vorbereitet... Bitte warten..."
                .MaxValue = 1000
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .hWndOwner = _App.System.hwnd
                .Show()
                .Refresh()
            End With
            Windows.Forms.Application.DoEvents()

            'Geometrien-Filter erzeugen
            InitFeatureSet()

            If _FeatureSet Is Nothing = False Then
                sFilterGeo = "(xWGS84 >= " & _FeatureSet.Extent.MinX - 0.00001 & " AND xWGS84 <= " & _FeatureSet.Extent.MaxX + 0.00001 & " AND yWGS84 >= " & _FeatureSet.Extent.MinY - 0.00001 & " AND yWGS84 <= " & _FeatureSet.Extent.MaxY + 0.00001 & ")"
                sFilterGeo = sFilterGeo.Replace(",", ".")
            End If

            'SQL aufbauen zur verkleinerung der Abfragemenge
            sbSQL.Append("SELECT GUID_Ort AS GUID_Ort, xWGS84 AS xWGS84, yWGS84 AS yWGS84 FROM tblGeometrie WHERE GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=12) AND ")
            ' The bounding box is appended last, directly after the AND of the Ortstyp condition.
            sbSQL.Append(sFilterGeo)

            'SQL-Abfrage durchführen
            _App.AddLog(clsEnums.eAction.Query, "Abfrage: Herausgabeassistent", sbSQL.ToString, -1, -1)
            oDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If oDataSet.Tables(0).Rows.Count = 0 Then
                If _ProgressStyle Is Nothing = False Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                Return False
            End If

            With _ProgressStyle
                .MaxValue = oDataSet.Tables(0).Rows.Count
                .MinValue = 0
                .Value = 0
                .InfoText = "Monitoring Gebiete werden ermittelt... Bitte warten..."
                .Increment = 1
                .Refresh()
            End With

            For Each oRow As DataRow In oDataSet.Tables(0).Rows

                If _ProgressStyle Is Nothing = False Then _ProgressStyle.PerformStep()

                If _ProgressQueryCancel Then
                    Windows.Forms.Application.DoEvents()
                    DeleteTempFiles()
                    Windows.Forms.Application.DoEvents()
                    Return False
                End If

                If IsNumeric(NZ(oRow.Item("xWGS84"), "")) Then xWGS84 = NZ(oRow.Item("xWGS84"), "").ToString.Replace(".", ",")
                If IsNumeric(NZ(oRow.Item("yWGS84"), "")) Then yWGS84 = NZ(oRow.Item("yWGS84"), "").ToString.Replace(".", ",")

                ' A place counts when its stored point lies inside a polygon; its full geometry is
                ' not tested.
                If IsInFeatureSet(xWGS84, yWGS84) Then
                    If NZ(oRow.Item("GUID_Ort"), "").ToString <> "" Then
                        oUGs.Add(NZ(oRow.Item("GUID_Ort"), "").ToString)
                    End If
                End If

            Next

            If oUGs.Count > 0 Then
                Return DoWork_FFHBericht_UGs(oUGs)
            Else
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                Return False
            End If

        Catch ex As Exception
            If _ProgressStyle Is Nothing = False Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If
            Windows.Forms.Application.DoEvents()
            DeleteTempFiles()
            Windows.Forms.Application.DoEvents()
            Return False
        End Try

    End Function

#End Region


#Region " FFH-Monitoring (UGs) "

    ''' <summary>
    ''' Produces FFH output for a list of places. For each year of the wizard's range it writes one
    ''' PDF report per place when PDF export is chosen, and one set of point, line and polygon shape
    ''' files per year when shape export is chosen. It can also write one extra PDF per place and
    ''' reporting period. All files go into the temp-file list and every export flag ends False, so
    ''' the caller only has to zip.
    ''' </summary>
    Private Function DoWork_FFHBericht_UGs(Optional ByVal oListOrte As List(Of String) = Nothing) As Boolean
        Dim oOrte As List(Of String)
        Dim oItems As New List(Of Integer)
        Dim iTemp As Integer
        Dim oOrt As NORNERIO.MultiBaseCS.BaseClasses.clsOrt
        Dim oPDF As clsFFHPDFExport
        Dim sFilter As String
        Dim i As Integer
        Dim j As Integer
        Dim sGUID_Ort As String
        Dim iJahr As Integer
        Dim sOrt As String

        Try

            ' An empty list stops here with a message. The dialog may still be open from the
            ' calling MTB or shape routine, so it is closed first.
            If oListOrte.Count = 0 Then
                If _ProgressStyle Is Nothing = False Then
                    _ProgressStyle.CloseProgress()
                    _ProgressStyle = Nothing
                End If
                Windows.Forms.MessageBox.Show("Es sind keine Daten für diese Herausgabe in der Datenbank vorhanden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                Return False
            End If

            oPDF = New clsFFHPDFExport

            If oListOrte Is Nothing Then
                oOrte = _AssiHerausgabe.Filter_GUID_FFHUG
            Else
                oOrte = oListOrte
            End If

            ' Reuses the dialog handed over by the MTB or shape routine; only the direct UG mode
            ' creates a new one here.
            If _ProgressStyle Is Nothing Then _ProgressStyle = New NORNERIO.Standard.frmProgressStyle(False)

            With _ProgressStyle
                .Title = _App.Version.AppTitle
                .InfoText = "Monitoring-Berichte werden erstellt... Bitte warten..."
                ' One step per place and year, plus one step per place and distinct period when
                ' period reports are on. Example: 3 places over a three-year range give 9 steps;
                ' if those years map to 2 distinct period end years, 6 more are added, 15 in
                ' total.
                .MaxValue = oOrte.Count * (_AssiHerausgabe.EndJahr - _AssiHerausgabe.StartJahr + 1)
                If _AssiHerausgabe.UseFFHReportForPeriod = True Then

                    ' Periods are identified by the end year that
                    ' clsFFHPDFExport.GetZeitraumJahrEnde returns. oItems keeps each end year
                    ' once, so several years of one period produce a single period report.
                    For i = _AssiHerausgabe.StartJahr To _AssiHerausgabe.EndJahr
                        iTemp = clsFFHPDFExport.GetZeitraumJahrEnde(i)
                        If oItems.Contains(iTemp) = False Then oItems.Add(iTemp)
                    Next

                    .MaxValue += oOrte.Count * oItems.Count
                End If
                .MinValue = 0
                .Value = 0
                .AllowCancel = True
                .hWndOwner = _App.System.hwnd
                .Increment = 1
                .Show()
                .Refresh()
            End With

            Windows.Forms.Application.DoEvents()

            ' Each year needs its own feature sets, because the rating columns carry the year in
            ' their names. StartExportFFHShape must run before any place of the year is added, and
            ' StopExportFFHShape after the last place; Stop saves the sets and resets them. Stop
            ' also runs without shape export; the sets then have no features and nothing is
            ' written.
            For j = _AssiHerausgabe.StartJahr To _AssiHerausgabe.EndJahr

                ' Shape-Dateien initialisieren
                StartExportFFHShape(j)

                For Each sGUID_Ort In oOrte

                    'Orte laden
                    oOrt = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, sGUID_Ort, False)
                    ' The species filter for each place is either the wizard's FFH selection
                    ' intersected with the place's own FFH code, or that code alone when the
                    ' wizard selected none. The same filter restricts both the PDF and the shape
                    ' output.
                    sFilter = GetFilter_FFHArten(oOrt)

                    ' The step and the cancel check run for each place before any output, so a
                    ' cancel aborts before this place's files are produced and removes the files
                    ' of earlier places.
                    If _ProgressStyle Is Nothing = False Then _ProgressStyle.PerformStep()

                    If _ProgressQueryCancel Then
                        Windows.Forms.Application.DoEvents()
                        DeleteTempFiles()
                        Windows.Forms.Application.DoEvents()
                        Return False
                    End If

                    'PDF-Bericht hinzufügen
                    If _AssiHerausgabe.IsExport_PDF Then AddFFHBericht(oOrt.GUID_Ort, oOrt.Ortsbezeichnung, j, sFilter, False)

                    'Shape-Datei hinzufügen
                    If _AssiHerausgabe.IsExport_SHP Then AddFFHOrtToFFHShape(oOrt.GUID_Ort, j, sFilter, _AssiHerausgabe.ExportEPSG)

                Next

                'Shape-Dateien speichern
                StopExportFFHShape(j & "_FFH_Orte", Path.GetTempPath)

            Next

            If _AssiHerausgabe.UseFFHReportForPeriod Then

                ' Period reports reuse the same place list and per-place species filter and pass
                ' the period end year with IsForPeriod True; no shape files are produced for
                ' periods.
                For Each iJahr In oItems

                    For Each sOrt In oOrte

                        'Orte laden
                        oOrt = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(_App, sOrt, False)
                        sFilter = GetFilter_FFHArten(oOrt)

                        If _ProgressStyle Is Nothing = False Then _ProgressStyle.PerformStep()

                        If _ProgressQueryCancel Then
                            Windows.Forms.Application.DoEvents()
                            DeleteTempFiles()
                            Windows.Forms.Application.DoEvents()
                            Return False
                        End If

                        'PDF-Bericht hinzufügen
                        If _AssiHerausgabe.IsExport_PDF Then AddFFHBericht(oOrt.GUID_Ort, oOrt.Ortsbezeichnung, iJahr, sFilter, True)

                    Next

                Next

            End If

            _ProgressStyle.CloseProgress()
            _ProgressStyle = Nothing

            ' All flags end False, because the PDFs and shape files are already registered as temp
            ' files; this mode does not touch the GUID and ID lists.
            _IsExport_Artenliste = False
            _IsExport_MBCX = False
            _IsExport_ShapeFile = False
            _IsExport_PDF = False

            Return True
        Catch ex As Exception
            If _ProgressStyle Is Nothing = False Then
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If
            Windows.Forms.Application.DoEvents()
            DeleteTempFiles()
            Windows.Forms.Application.DoEvents()
            Return False
        End Try

    End Function


#End Region

#Region " FFH-Monitoring (Shape) "

    ''' <summary>
    ''' Creates the three feature sets for one year, each only if it does not exist yet, all with
    ''' the same columns: four identity fields, four ratings whose names end with Jahr, and four
    ''' period ratings ending in ZR. With a four-digit year, BewGes, BewPop and BewHab reach exactly
    ''' ten characters, the dBASE field-name limit of the .dbf part. Calls while the sets exist
    ''' change nothing, and errors are swallowed.
    ''' </summary>
    Private Sub StartExportFFHShape(ByVal Jahr As Integer)
        Try
            If _FFHShapeLines Is Nothing Then
                _FFHShapeLines = New FeatureSet(FeatureType.Line)
                _FFHShapeLines.DataTable.Columns.Add("ID_Art", GetType(System.Int32))
                _FFHShapeLines.DataTable.Columns.Add("Jahr", GetType(System.Int32))
                _FFHShapeLines.DataTable.Columns.Add("Name", GetType(System.String))
                _FFHShapeLines.DataTable.Columns.Add("GUID_Ort", GetType(System.String))
                _FFHShapeLines.DataTable.Columns.Add("BewGes" & Jahr, GetType(System.String))
                _FFHShapeLines.DataTable.Columns.Add("BewPop" & Jahr, GetType(System.String))
                _FFHShapeLines.DataTable.Columns.Add("BewHab" & Jahr, GetType(System.String))
                _FFHShapeLines.DataTable.Columns.Add("BewBe" & Jahr, GetType(System.String))
                _FFHShapeLines.DataTable.Columns.Add("BewGesZR", GetType(System.String))
                _FFHShapeLines.DataTable.Columns.Add("BewPopZR", GetType(System.String))
                _FFHShapeLines.DataTable.Columns.Add("BewHabZR", GetType(System.String))
                _FFHShapeLines.DataTable.Columns.Add("BewBeZR", GetType(System.String))
            End If

            If _FFHShapePoints Is Nothing Then
                _FFHShapePoints = New FeatureSet(FeatureType.Point)
                _FFHShapePoints.DataTable.Columns.Add("ID_Art", GetType(System.Int32))
                _FFHShapePoints.DataTable.Columns.Add("Jahr", GetType(System.Int32))
                _FFHShapePoints.DataTable.Columns.Add("Name", GetType(System.String))
                _FFHShapePoints.DataTable.Columns.Add("GUID_Ort", GetType(System.String))
                _FFHShapePoints.DataTable.Columns.Add("BewGes" & Jahr, GetType(System.String))
                _FFHShapePoints.DataTable.Columns.Add("BewPop" & Jahr, GetType(System.String))
                _FFHShapePoints.DataTable.Columns.Add("BewHab" & Jahr, GetType(System.String))
                _FFHShapePoints.DataTable.Columns.Add("BewBe" & Jahr, GetType(System.String))
                _FFHShapePoints.DataTable.Columns.Add("BewGesZR", GetType(System.String))
                _FFHShapePoints.DataTable.Columns.Add("BewPopZR", GetType(System.String))
                _FFHShapePoints.DataTable.Columns.Add("BewHabZR", GetType(System.String))
                _FFHShapePoints.DataTable.Columns.Add("BewBeZR", GetType(System.String))
            End If

            If _FFHShapePolygons Is Nothing Then
                _FFHShapePolygons = New FeatureSet(FeatureType.Polygon)
                _FFHShapePolygons.DataTable.Columns.Add("ID_Art", GetType(System.Int32))
                _FFHShapePolygons.DataTable.Columns.Add("Jahr", GetType(System.Int32))
                _FFHShapePolygons.DataTable.Columns.Add("Name", GetType(System.String))
                _FFHShapePolygons.DataTable.Columns.Add("GUID_Ort", GetType(System.String))
                _FFHShapePolygons.DataTable.Columns.Add("BewGes" & Jahr, GetType(System.String))
                _FFHShapePolygons.DataTable.Columns.Add("BewPop" & Jahr, GetType(System.String))
                _FFHShapePolygons.DataTable.Columns.Add("BewHab" & Jahr, GetType(System.String))
                _FFHShapePolygons.DataTable.Columns.Add("BewBe" & Jahr, GetType(System.String))
                _FFHShapePolygons.DataTable.Columns.Add("BewGesZR", GetType(System.String))
                _FFHShapePolygons.DataTable.Columns.Add("BewPopZR", GetType(System.String))
                _FFHShapePolygons.DataTable.Columns.Add("BewHabZR", GetType(System.String))
                _FFHShapePolygons.DataTable.Columns.Add("BewBeZR", GetType(System.String))
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds one monitoring place as a feature to the set that matches its geometry type, after
    ''' reprojecting it from WGS84 to the export EPSG, and fills its attributes with letter ratings.
    ''' Places of unknown type, places without geometry and places whose projection fails are
    ''' skipped. oOrt.Year must be the year the sets were started with, since the year-specific
    ''' column names are built from it.
    ''' </summary>
    Private Sub AddFFHOrtToFFHShapeInt(ByVal oOrt As clsFFHMonitoringOrt)
        Dim oFeature As IFeature = Nothing
        Dim oNewFeature As Feature = Nothing
        Dim oGeometry As Geometry = Nothing

        Try
            ' The three known types take the same geometry; this select only rules out Unbekannt,
            ' and the Nothing check below catches any other value.
            Select Case oOrt.Ort.Geometrietyp
                Case eFFHMonitoringOrtGeometrieTyp.Gebiet
                    oGeometry = oOrt.Ort.Geometry
                Case eFFHMonitoringOrtGeometrieTyp.Linie
                    oGeometry = oOrt.Ort.Geometry
                Case eFFHMonitoringOrtGeometrieTyp.Punkt
                    oGeometry = oOrt.Ort.Geometry
                Case eFFHMonitoringOrtGeometrieTyp.Unbekannt
                    Exit Sub
            End Select

            If oGeometry Is Nothing Then Exit Sub

            ' The geometry is taken as WGS84 and projected only when the export EPSG differs; if
            ' the projection fails, the place is dropped instead of being written with unprojected
            ' coordinates.
            If _AssiHerausgabe.ExportEPSG <> 4326 Then
                'Geometrie in die Export-Projektion umwandeln
                If _Proj.ProjectGeometry(oGeometry, "4326", CStr(_AssiHerausgabe.ExportEPSG)) = False Then Exit Sub
            End If

            'Ort hinzufügen
            oNewFeature = New Feature(oGeometry)
            Select Case oOrt.Ort.Geometrietyp
                Case eFFHMonitoringOrtGeometrieTyp.Punkt
                    oFeature = _FFHShapePoints.AddFeature(oNewFeature)
                Case eFFHMonitoringOrtGeometrieTyp.Linie
                    oFeature = _FFHShapeLines.AddFeature(oNewFeature)
                Case eFFHMonitoringOrtGeometrieTyp.Gebiet
                    oFeature = _FFHShapePolygons.AddFeature(oNewFeature)
            End Select

            ' The identity columns are filled first. If a year-specific column is missing, the
            ' lookup below throws, the exception is swallowed, and the feature keeps only what was
            ' set up to that point.
            oFeature.DataRow("ID_Art") = oOrt.ID_Art
            oFeature.DataRow("Jahr") = oOrt.Year
            oFeature.DataRow("Name") = oOrt.Ort.Ortsbezeichnung
            oFeature.DataRow("GUID_Ort") = oOrt.Ort.GUID_Ort

            ' Year ratings come from the total rating for the year and the three KBS groups with
            ' False; the ZR columns use the period total and the same groups with True.
            oFeature.DataRow("BewGes" & oOrt.Year) = GetBewertungText(oOrt.SpecialRating(clsFFHKBSParameters.eFFHKBSSpezialParameter.TotalRatingYear))
            oFeature.DataRow("BewPop" & oOrt.Year) = GetBewertungText(oOrt.KBS(clsFFHKBSParameters.eFFHKBSParameterGroup.Population, False))
            oFeature.DataRow("BewHab" & oOrt.Year) = GetBewertungText(oOrt.KBS(clsFFHKBSParameters.eFFHKBSParameterGroup.Habitat, False))
            oFeature.DataRow("BewBe" & oOrt.Year) = GetBewertungText(oOrt.KBS(clsFFHKBSParameters.eFFHKBSParameterGroup.Impairments, False))

            oFeature.DataRow("BewGesZR") = GetBewertungText(oOrt.SpecialRating(clsFFHKBSParameters.eFFHKBSSpezialParameter.TotalRatingPeriod))
            oFeature.DataRow("BewPopZR") = GetBewertungText(oOrt.KBS(clsFFHKBSParameters.eFFHKBSParameterGroup.Population, True))
            oFeature.DataRow("BewHabZR") = GetBewertungText(oOrt.KBS(clsFFHKBSParameters.eFFHKBSParameterGroup.Habitat, True))
            oFeature.DataRow("BewBeZR") = GetBewertungText(oOrt.KBS(clsFFHKBSParameters.eFFHKBSParameterGroup.Impairments, True))

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Maps a numeric rating to its letter: 1 to A, 2 to B, 3 to C, while 0 and every other value
    ''' give an empty text. The Integer is compared with string cases through Visual Basic's
    ''' implicit conversion, so 2 matches "2" and returns B.
    ''' </summary>
    Private Function GetBewertungText(ByVal Bewertung As Integer) As String
        Try
            Select Case Bewertung
                Case "0"
                    Return ""
                Case "1"
                    Return "A"
                Case "2"
                    Return "B"
                Case "3"
                    Return "C"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Adds every FFH species entry of one place for one year to the feature sets, together with
    ''' its child places. The species codes come from ID_Art_FFH_BfN in tblGeometrie and are limited
    ''' to OnlyVisibleArtIDs unless that string is empty. With no matching row, the place is still
    ''' added once under species 0, and non-numeric codes are skipped. Errors are swallowed, so
    ''' features added before a failure stay in the sets.
    ''' </summary>
    Private Sub AddFFHOrtToFFHShape(ByVal GUID_Ort As String, ByVal Jahr As Integer, ByVal OnlyVisibleArtIDs As String, ByVal EPSG As Integer)
        Dim oArten As System.Data.DataSet
        Dim oOrt As clsFFHMonitoringOrt
        Dim i, j As Integer
        Dim oRow As DataRow

        ' StartExportFFHShape runs again here so that the sets exist even without the caller's
        ' setup; while the sets already exist, the call changes nothing.
        Try

            'Shape-Dateien initialisieren
            StartExportFFHShape(Jahr)

            'Arten im Monitoringgebiet laden
            If OnlyVisibleArtIDs.Trim = "" Then
                ' OnlyVisibleArtIDs is inserted into IN (...) unquoted, so it must be a plain
                ' comma list of numbers, as GetFilter_FFHArten returns.
                oArten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Art_FFH_BfN AS ID_Art FROM tblGeometrie WHERE GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            Else
                oArten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Art_FFH_BfN AS ID_Art FROM tblGeometrie WHERE GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Art_FFH_BfN IN (" & OnlyVisibleArtIDs & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            End If
            If oArten Is Nothing Then Exit Sub

            If oArten.Tables(0).Rows.Count = 0 Then

                ' Constructed with species 0 so that a place without any matching species row
                ' still appears in the shape output, together with its child places.
                oOrt = New clsFFHMonitoringOrt(_App, 0, Jahr, GUID_Ort)

                AddFFHOrtToFFHShapeInt(oOrt)

                For i = 0 To oOrt.ChildOrte.Count - 1
                    AddFFHOrtToFFHShapeInt(oOrt.ChildOrte.Item(i))
                Next

                Exit Sub

            End If

            For Each oRow In oArten.Tables(0).Rows
                If IsNumeric(oRow.Item("ID_Art")) = True Then
                    oOrt = New clsFFHMonitoringOrt(_App, CInt(oRow.Item("ID_Art")), Jahr, GUID_Ort)

                    AddFFHOrtToFFHShapeInt(oOrt)
                    For j = 0 To oOrt.ChildOrte.Count - 1
                        AddFFHOrtToFFHShapeInt(oOrt.ChildOrte.Item(j))
                    Next
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Saves each of the three feature sets that holds at least one feature as BaseFileName plus
    ''' _Lines, _Points or _Polygons in ExportPath, writes the .prj for the export EPSG and
    ''' registers the four files. ExportPath is joined directly, so it must end with a separator, as
    ''' Path.GetTempPath does. For a base name Y_FFH_Orte the point file is Y_FFH_Orte_Points.shp.
    ''' </summary>
    Private Sub StopExportFFHShape(ByVal BaseFileName As String, ByVal ExportPath As String)
        Dim oPR As clsCoordinateSystem = New clsCoordinateSystem(_AssiHerausgabe.ExportEPSG)

        Try

            ' A set is written only when it holds features, so a year without places of one
            ' geometry type produces no files of that type.
            If _FFHShapeLines.Features.Count > 0 Then
                _FFHShapeLines.SaveAs(ExportPath & BaseFileName & "_Lines.shp", True) 'shp
                oPR.WritePRJFile(ExportPath & BaseFileName & "_Lines.shp")
                AddTempFile(ExportPath & BaseFileName & "_Lines.shp")
                AddTempFile(ExportPath & BaseFileName & "_Lines.shx")
                AddTempFile(ExportPath & BaseFileName & "_Lines.dbf")
                AddTempFile(ExportPath & BaseFileName & "_Lines.prj")
            End If
            If _FFHShapePoints.Features.Count > 0 Then
                _FFHShapePoints.SaveAs(ExportPath & BaseFileName & "_Points.shp", True) 'shp
                oPR.WritePRJFile(ExportPath & BaseFileName & "_Points.shp")
                AddTempFile(ExportPath & BaseFileName & "_Points.shp")
                AddTempFile(ExportPath & BaseFileName & "_Points.shx")
                AddTempFile(ExportPath & BaseFileName & "_Points.dbf")
                AddTempFile(ExportPath & BaseFileName & "_Points.prj")
            End If
            If _FFHShapePolygons.Features.Count > 0 Then
                _FFHShapePolygons.SaveAs(ExportPath & BaseFileName & "_Polygons.shp", True) 'shp
                oPR.WritePRJFile(ExportPath & BaseFileName & "_Polygons.shp")
                AddTempFile(ExportPath & BaseFileName & "_Polygons.shp")
                AddTempFile(ExportPath & BaseFileName & "_Polygons.shx")
                AddTempFile(ExportPath & BaseFileName & "_Polygons.dbf")
                AddTempFile(ExportPath & BaseFileName & "_Polygons.prj")
            End If

            ' The reset is reached only when no save threw, and it lets the next
            ' StartExportFFHShape call build sets with the next year's column names.
            _FFHShapeLines = Nothing
            _FFHShapePoints = Nothing
            _FFHShapePolygons = Nothing

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " PDF-Bericht Herstellung "

    ''' <summary>
    ''' Creates one FFH PDF for a place and a year, or for the period of Jahr when IsForPeriod is
    ''' True, with fixed content settings; only the rating detail follows the wizard's short-report
    ''' choice. The file goes to the temp folder and is registered only if SavePDFFile returns True.
    ''' Exceptions are rethrown, so a PDF failure ends the whole FFH run through its catch, which
    ''' deletes the files made so far.
    ''' </summary>
    Private Sub AddFFHBericht(ByVal GUID_Ort As String, ByVal Ortsbezeichnung As String, ByVal Jahr As Integer, ByVal OnlyVisibleArtIDs As String, ByVal IsForPeriod As Boolean)
        Dim oFunc As New NORNERIO.Standard.BaseClasses.clsFileFunctions
        Dim oPDF As NORNERIO.MultiBaseCS.FunctionClasses.FFHReport.clsFFHPDFExport
        Dim sPDFFileName As String

        Try

            oPDF = New clsFFHPDFExport

            With oPDF
                .Application = _App

                .IsExportAltnachweise = False
                .IsExportBegehungen = True
                .IsExportBeobachtungen = clsFFHPDFExport.eExportBeobachtungen.Vollstaendig
                ' IIf returns Object, so CInt converts the chosen enum value before it is
                ' assigned.
                .IsExportBewertungen = CInt(IIf(_AssiHerausgabe.UseShortFFHReport, clsFFHPDFExport.eExportBewertungen.Uebersicht, clsFFHPDFExport.eExportBewertungen.Vollstaendig))
                .IsExportForPeriod = IsForPeriod
                .IsExportImages = False
                .IsExportOrtsDetails = False
                .IsExportOrtsImages = True
                .IsExportSDB = False
                .IsExportDeckblatt = True

                .IsPrintCopyright = False
                .IsSearchInSubAreas = True
                .EPSG = _AssiHerausgabe.ExportEPSG

                .OnlyVisibleArtIDs = OnlyVisibleArtIDs
                .GUID_Ort = GUID_Ort
                .Jahr = Jahr

                If IsForPeriod Then
                    ' Period names carry the start and end year that GetZeitraumJahrStart and
                    ' GetZeitraumJahrEnde return for Jahr. The name passes through CheckFileName
                    ' before the temp path is put in front.
                    sPDFFileName = "FFH-Bericht_" & clsFFHPDFExport.GetZeitraumJahrStart(Jahr) & "-" & clsFFHPDFExport.GetZeitraumJahrEnde(Jahr) & "_" & Ortsbezeichnung & ".pdf"
                    sPDFFileName = oFunc.CheckFileName(sPDFFileName)
                    .PDFFileName = IO.Path.GetTempPath & sPDFFileName
                Else
                    sPDFFileName = "FFH-Bericht_" & Jahr & "_" & Ortsbezeichnung & ".pdf"
                    sPDFFileName = oFunc.CheckFileName(sPDFFileName)
                    .PDFFileName = IO.Path.GetTempPath & sPDFFileName
                End If

                ' Only a saved PDF enters the temp-file list and thus the zip.
                If .SavePDFFile Then AddTempFile(.PDFFileName)

            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Hilfsfunktionen "

    ''' <summary>
    ''' Builds the SQL area clause from the wizard's MTB list. A plain entry becomes (MTB=n), and an
    ''' entry with a quadrant suffix becomes (MTB=n AND MTBQ=q), with NW=1, NO=2, SW=3 and SO=4. All
    ''' terms are OR-ed inside one pair of parentheses: "1234" and "5678 (NO)" give ((MTB=1234) OR
    ''' (MTB=5678 AND MTBQ=2)). An empty list or an exception returns "", and the sheet number is
    ''' inserted unquoted.
    ''' </summary>
    Private Function GetFilter_MTB() As String
        Dim sFilter As String = ""
        Dim sbMTBs As New StringBuilder
        Dim i As Integer = 0

        Try
            If _AssiHerausgabe.Filter_MTBs.Count = 0 Then Return ""

            sbMTBs.Append("(")
            For Each sMTB As String In _AssiHerausgabe.Filter_MTBs
                ' The separator is added whenever more than the opening parenthesis is already
                ' present, that is before every entry but the first.
                If sbMTBs.ToString <> "(" Then sbMTBs.Append(" OR ")

                ' The suffix " (NW)" and the others are removed together with their leading space,
                ' so an entry must have exactly that form to leave a bare sheet number.
                If sMTB.Contains("(") Then
                    If sMTB.Contains("NW") Then
                        i = 1
                        sMTB = sMTB.Replace(" (NW)", "")
                    ElseIf sMTB.Contains("NO") Then
                        i = 2
                        sMTB = sMTB.Replace(" (NO)", "")
                    ElseIf sMTB.Contains("SW") Then
                        i = 3
                        sMTB = sMTB.Replace(" (SW)", "")
                    ElseIf sMTB.Contains("SO") Then
                        i = 4
                        sMTB = sMTB.Replace(" (SO)", "")
                    Else
                        i = 0
                    End If

                    If i > 0 Then sbMTBs.Append("(MTB=" & sMTB & " AND MTBQ=" & i & ")")
                Else
                    sbMTBs.Append("(MTB=" & sMTB & ")")
                End If
            Next
            sbMTBs.Append(")")

            sFilter = sbMTBs.ToString

            Return sFilter
        Catch ex As Exception
            Return ""
        End Try


    End Function


    ''' <summary>
    ''' Returns the FFH species code or codes to report for one place. When the wizard has no FFH
    ''' species chosen, it returns the place's own ID_Art_FFH_BfN if that is positive, otherwise "".
    ''' When the wizard has a list, it returns that code only if the list contains it, once per
    ''' occurrence, so a code listed twice gives "n,n"; a place whose code is not listed gets "".
    ''' </summary>
    Private Function GetFilter_FFHArten(ByVal oOrt As clsOrt) As String
        Dim sFilter As String = ""
        Dim sbFFHArten As New StringBuilder
        Dim arrFilterItems As List(Of Integer)

        Try
            arrFilterItems = _AssiHerausgabe.Filter_ID_FFHArten
            If arrFilterItems.Count = 0 Then
                If oOrt.ID_Art_FFH_BfN > 0 Then sbFFHArten.Append(oOrt.ID_Art_FFH_BfN)
                Return sbFFHArten.ToString
            End If

            For Each iArt As Integer In arrFilterItems
                If oOrt.ID_Art_FFH_BfN = iArt Then
                    If sbFFHArten.ToString = "" Then
                        sbFFHArten.Append(iArt)
                    Else
                        sbFFHArten.Append("," & iArt)
                    End If
                End If

            Next

            Return sbFFHArten.ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

#End Region

#Region " Allgemeine Funktionen "

    ''' <summary>
    ''' Asks for confirmation. On Yes it sets the shared cancel flag, closes the dialog and drops
    ''' the reference; the running loop notices the flag at its next row or place, deletes the temp
    ''' files and returns False. On No, the run continues unchanged.
    ''' </summary>
    Private Sub _ProgressStyle_CancelClicked() Handles _ProgressStyle.CancelClicked

        Try
            If Windows.Forms.MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                _ProgressQueryCancel = True
                _ProgressStyle.CloseProgress()
                _ProgressStyle = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#End Region

End Class
