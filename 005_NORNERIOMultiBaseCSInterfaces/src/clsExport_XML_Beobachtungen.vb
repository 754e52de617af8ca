' Writes a chosen set of observation records, given as GUIDs, to one file in plain XML, GML, KML
' or GPX, with the layout picked through the Properties object. A caller constructs the class and
' sets FileName, Properties and Observations, and optionally EPSG, GUID_Export and ShowProgress.
' It then calls StartExport, which opens the writer and writes the format's root element; for GML
' and GPX it also writes a bounding box queried from the database. DoExport follows: it splits the
' GUIDs into comma-joined batches no longer than the database query limit and hands each batch to
' AddDatasetToXML, which writes one record element per kept row and its configured fields. The
' writer, the counters, the progress form and the WorkState flag are shared fields. The progress
' form's cancel handler sets WorkState to CancelQuestioned, and both export loops poll it, close
' the file through StopExport and delete it.
Imports System.Text
Imports System.Xml
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Assistents
Imports Microsoft.VisualBasic.FileIO
Imports NetTopologySuite.Geometries
Imports System.IO

Friend Class clsExport_XML_Beobachtungen

    ''' <summary>
    ''' Passed as the source name in every AddErrorLog call of this class.
    ''' </summary>
    Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    ''' <summary>
    ''' Raised by DoExport only after the file has been closed on success; a failed export raises
    ''' neither event.
    ''' </summary>
    Public Event WorkDone()
    ''' <summary>
    ''' Raised by whichever loop first sees CancelQuestioned, after the partial file has been closed
    ''' and deleted and WorkState reset to NoWork.
    ''' </summary>
    Public Event WorkCanceled()

    ''' <summary>
    ''' Created by StartExport and written to by every export method; StopExport returns False while
    ''' it is still Nothing.
    ''' </summary>
    Private _XMLobj As XmlTextWriter = Nothing
    Private _FileName As String = ""
    ''' <summary>
    ''' GUIDs of the records to export. Its count fixes NumToWork and its order fixes the batches,
    ''' while rows inside each batch are written in GUID_Ort order.
    ''' </summary>
    Private _Observations As clsGUIDCollection = Nothing
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Export settings read throughout: Export_Type picks the layout, ShapeFieldList the written
    ''' fields, and the IsUse and IsExport flags the filtering and coordinate generalization. Must
    ''' be set before StartExport, which reads Export_Type first.
    ''' </summary>
    Private _Properties As clsExport_XML_Beobachtungen_Properties = Nothing

    ''' <summary>
    ''' Declared WithEvents so that its CancelClicked event reaches _Progress_CancelClicked. It
    ''' stays Nothing when ShowProgress is False, which is why every use is null-checked.
    ''' </summary>
    Private WithEvents _Progress As frmProgress

    ''' <summary>
    ''' Target spatial reference code. 4326 is WGS84, the system of the xWGS84 and yWGS84 columns,
    ''' so at this value no reprojection runs. StartExport forces it back to 4326 for KML and GPX.
    ''' </summary>
    Private _EPSG As Integer = 4326
    ''' <summary>
    ''' Reset in DoExport before each run, so the query returns the joined columns that
    ''' AddDatasetToXML reads by name.
    ''' </summary>
    Private _DatasetType As clsBeobachtungen.eDatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten

    ''' <summary>
    ''' Key under which AddDatasetToXML registers the GUIDs of each fully written batch via
    ''' AddGUIDsDatenToExport.
    ''' </summary>
    Private _GUID_Export As String = ""

    ''' <summary>
    ''' NoWork between exports, InProgress during DoExport, CancelQuestioned once the user confirms
    ''' cancelling. StartExport refuses to run unless it is NoWork.
    ''' </summary>
    Private _WorkState As eExportState = eExportState.NoWork
    ''' <summary>
    ''' Set from Observations.Count in StartExport and used as the progress maximum.
    ''' </summary>
    Private _NumToWork As Integer = 0
    ''' <summary>
    ''' Progress counter advanced inside AddDatasetToXML and set to NumToWork at the end of
    ''' DoExport.
    ''' </summary>
    Private _NumWorkDone As Integer = 0
    ''' <summary>
    ''' Rows skipped because ProjectPoint reported failure for the target EPSG.
    ''' </summary>
    Private _NumNoReproject As Integer = 0
    ''' <summary>
    ''' Rows whose release precision raised the generalization level above 1 while IsUseHerausgabe
    ''' is on.
    ''' </summary>
    Private _NumUseHerausgabe As Integer = 0

    ''' <summary>
    ''' When False no progress form is created, so the export cannot be cancelled through the UI.
    ''' </summary>
    Private _ShowProgress As Boolean = True

#Region "--- Properties ---"

    Public Property GUID_Export() As String
        Get
            Return _GUID_Export
        End Get
        Set(ByVal value As String)
            _GUID_Export = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Only GML and XML exports keep a value other than 4326. Set it before StartExport so that the
    ''' GML bounding box and every record are projected the same way.
    ''' </summary>
    Public Property EPSG() As Integer
        Get
            Return _EPSG
        End Get
        Set(ByVal value As Integer)
            _EPSG = value
        End Set
    End Property

    Public Property ShowProgress() As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(ByVal value As Boolean)
            _ShowProgress = value
        End Set
    End Property

    ''' <summary>
    ''' Target path, trimmed. The writer created in StartExport writes to it, and a cancelled or
    ''' failed export deletes it.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value.Trim
        End Set
    End Property

    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property

    ''' <summary>
    ''' Replacing the collection after StartExport changes what DoExport exports, while NumToWork
    ''' keeps the count taken in StartExport.
    ''' </summary>
    Public Property Observations() As clsGUIDCollection
        Get
            Return _Observations
        End Get
        Set(ByVal value As clsGUIDCollection)
            _Observations = value
        End Set
    End Property

    ''' <summary>
    ''' The public setter lets a caller request cancellation by assigning CancelQuestioned, which
    ''' both export loops treat like the cancel button.
    ''' </summary>
    Public Property WorkState() As eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal value As eExportState)
            _WorkState = value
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

    Public ReadOnly Property NumNoReproject() As Integer
        Get
            Return _NumNoReproject
        End Get
    End Property

    Public ReadOnly Property NumUseHerausgabe() As Integer
        Get
            Return _NumUseHerausgabe
        End Get
    End Property

    Public Property Properties() As clsExport_XML_Beobachtungen_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal value As clsExport_XML_Beobachtungen_Properties)
            _Properties = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Starts with an empty GUID collection bound to the application; no file is opened until
    ''' StartExport.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        _App = Application
        _Observations = New clsGUIDCollection(_App)

    End Sub

#Region "--- Export starten ---"

    ''' <summary>
    ''' First of the two export calls. It opens the file, writes the root element for the chosen
    ''' format and, for GML and GPX, the extent of all records, then leaves the root open for
    ''' DoExport. Returns False if an export is running, if there is nothing to export, or on any
    ''' logged exception.
    ''' </summary>
    Public Function StartExport() As Boolean

        Dim intLoopCount As Integer
        Dim i As Integer
        Dim strGUIDs As New StringBuilder
        Dim dsGUIDDaten As DataSet
        ' Sentinels outside any WGS84 degree range. Every real minimum is below 1000 and every
        ' real maximum above -1000, so the first batch result always replaces them.
        Dim dblMinX As Double = 1000
        Dim dblMinY As Double = 1000
        Dim dblMaxX As Double = -1000
        Dim dblMaxY As Double = -1000

        Try

            ' Refuses a second start while DoExport is running or a cancel is pending.
            If _WorkState <> eExportState.NoWork Then

                Return False

            End If

            ' The file is created or overwritten here. ISO-8859-1 covers the umlauts in the fixed
            ' German texts written later.
            _XMLobj = New XmlTextWriter(_FileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))

            With _XMLobj
                .Formatting = Formatting.Indented
                .Indentation = 4
                .WriteStartDocument()
            End With

            Select Case _Properties.Export_Type

                ' The plain XML root carries application version and edition attributes; each
                ' record later becomes a Beobachtung child of it.
                Case eExport_XML_Beobachtungen_Type.XML

                    With _XMLobj
                        .WriteStartElement("xml")
                        .WriteAttributeString("AppVersion", _App.Version.Version)
                        .WriteAttributeString("AppEdition", _App.Version.AppType)
                        .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                        .WriteAttributeString("xsi:schemaLocation", "https://static.species-app.example/schema/XML/v1.1/schema.xsd")
                    End With

                ' GML root. The bounding box follows after the extent query below, and the
                ' features use the gml and myns prefixes.
                Case eExport_XML_Beobachtungen_Type.GML

                    With _XMLobj
                        .WriteStartElement("ogr:FeatureCollection")
                        .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                        .WriteAttributeString("xmlns:ogr", "http://ogr.maptools.org/")
                        .WriteAttributeString("xmlns:gml", "http://www.opengis.net/gml")
                    End With

                ' KML root with a Document, seven icon styles K1 to K7 and a Folder.
                ' AddDatasetToXML points each placemark at #K plus its ID_Kategorie, so categories
                ' 1 to 7 find a style.
                Case eExport_XML_Beobachtungen_Type.KML

                    With _XMLobj
                        .WriteStartElement("kml")
                        .WriteAttributeString("xmlns", "http://earth.google.com/kml/2.2")
                        .WriteStartElement("Document")

                        For i = 1 To 7
                            .WriteStartElement("Style")
                            .WriteAttributeString("ID", "K" & i)
                            .WriteStartElement("IconStyle")
                            .WriteStartElement("Icon")
                            .WriteStartElement("href")
                            .WriteString("https://www.species-app.example/Images/GoogleEarth/Kat" & i & ".gif")
                            .WriteEndElement()
                            .WriteEndElement()
                            .WriteStartElement("scale")
                            .WriteString("0,5")
                            .WriteEndElement()
                            .WriteEndElement()
                            .WriteEndElement()
                        Next

                        ' The Folder stays open for the placemarks; StopExport ends it together
                        ' with the Document.
                        .WriteStartElement("Folder")
                        .WriteStartElement("name")
                        .WriteString("MultiBaseCS Daten")
                        .WriteEndElement()
                    End With

                    ' Any EPSG set by the caller is discarded, so KML placemark coordinates are
                    ' never reprojected.
                    _EPSG = 4326

                Case eExport_XML_Beobachtungen_Type.GPX

                    With _XMLobj
                        .WriteStartElement("gpx")
                        .WriteAttributeString("xmlns", "http://www.topografix.com/GPX/1/1")
                        .WriteAttributeString("creator", "https://www.species-app.example")
                        .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                        .WriteAttributeString("xsi:schemaLocation", "http://www.garmin.com/xmlschemas/GpxExtensions/v3 http://www.garmin.com/xmlschemas/GpxExtensions/v3/GpxExtensionsv3.xsd http://www.topografix.com/GPX/1/1 http://www.topografix.com/GPX/1/1/gpx.xsd")
                    End With

                    ' GPX waypoints likewise stay in 4326, overriding the caller's EPSG.
                    _EPSG = 4326
            End Select

            ' Counters are reset for this run.
            _NumToWork = _Observations.Count
            _NumWorkDone = 0
            _NumNoReproject = 0
            _NumUseHerausgabe = 0

            ' An empty selection is reported to the user, and the method returns False before any
            ' progress form exists.
            If _NumToWork = 0 Then

                MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If _ShowProgress Then

                ' The progress form is modeless and shown over the main window; its range runs
                ' from 0 to the number of GUIDs.
                _Progress = New frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Daten werden exportiert... Bitte warten..."
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With

                ' The export runs on the UI thread, so DoEvents lets the form paint before the
                ' long database work starts.
                System.Windows.Forms.Application.DoEvents()
            End If

            ' Only GML and GPX need an overall extent up front; the XML and KML headers are
            ' already complete.
            Select Case _Properties.Export_Type

                Case eExport_XML_Beobachtungen_Type.GML,
                     eExport_XML_Beobachtungen_Type.GPX

                    If _ShowProgress Then

                        _Progress.InfoText = "Räumliche Ausdehnung wird ermittelt... Bitte warten..."
                        _Progress.Refresh()
                    End If

                    ' GUIDs are joined into comma-separated batches, and one aggregate query runs
                    ' per batch, so the IN list never grows far past MaxQueryLength.
                    For intLoopCount = 0 To _Observations.Count - 1

                        ' The first entry of a batch gets no leading comma. The builder is emptied
                        ' after each query, so this branch runs again at the start of every batch.
                        If strGUIDs.ToString = "" Then

                            strGUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Observations(intLoopCount), _App.Database.OLEDBConnection, ",", True))
                        Else

                            strGUIDs.Append("," + NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Observations(intLoopCount), _App.Database.OLEDBConnection, ",", True))
                        End If

                        ' A batch is flushed once its text exceeds MaxQueryLength, or at the last
                        ' GUID. The check follows the append, so a batch may overrun the limit by
                        ' one entry. With 40 characters per entry including its comma and a limit
                        ' of 1000, the 25th entry leaves 999 characters and the 26th makes 1039,
                        ' which triggers the query.
                        If strGUIDs.ToString.Length > _App.Database.MaxQueryLength Or intLoopCount = _Observations.Count - 1 Then

                            ' Takes the MIN and MAX of the WGS84 columns over located rows only.
                            ' Rows with both coordinates zero, or with either one NULL, are left
                            ' out so that they do not pull the box towards 0,0.
                            dsGUIDDaten = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT MIN(xWGS84) AS MinX, MIN(yWGS84) AS MinY, MAX(xWGS84) AS MaxX, Max(yWGS84) AS MaxY FROM tblDaten WHERE GUID_Daten IN (" + strGUIDs.ToString + ") AND (xWGS84 <> 0 OR yWGS84 <> 0) AND NOT xWGS84 IS NULL and NOT yWGS84 IS NULL", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                            ' Each batch widens the running box. If batch one yields MinX 6.5 and
                            ' MaxX 9.0 and batch two yields 7.0 and 10.2, the box ends with MinX
                            ' 6.5 and MaxX 10.2.
                            If Not dsGUIDDaten Is Nothing Then

                                If CDbl_DE(dsGUIDDaten.Tables(0).Rows(0)("MinX")) < dblMinX Then

                                    dblMinX = CDbl_DE(dsGUIDDaten.Tables(0).Rows(0)("MinX"))
                                End If

                                If CDbl_DE(dsGUIDDaten.Tables(0).Rows(0)("MaxX")) > dblMaxX Then

                                    dblMaxX = CDbl_DE(dsGUIDDaten.Tables(0).Rows(0)("MaxX"))
                                End If

                                If CDbl_DE(dsGUIDDaten.Tables(0).Rows(0)("MinY")) < dblMinY Then

                                    dblMinY = CDbl_DE(dsGUIDDaten.Tables(0).Rows(0)("MinY"))
                                End If

                                If CDbl_DE(dsGUIDDaten.Tables(0).Rows(0)("MaxY")) > dblMaxY Then

                                    dblMaxY = CDbl_DE(dsGUIDDaten.Tables(0).Rows(0)("MaxY"))
                                End If
                            End If

                            strGUIDs.Clear()
                        End If

                    Next

                    ' Only the two corners of the WGS84 box are passed to ProjectPoint, from 4326
                    ' to the target EPSG. For GPX this never runs, because EPSG was forced to 4326
                    ' above.
                    If _EPSG <> 4326 Then

                        _App.NetObjects.Projection.ProjectPoint(dblMinX, dblMinY, 4326, _EPSG)
                        _App.NetObjects.Projection.ProjectPoint(dblMaxX, dblMaxY, 4326, _EPSG)
                    End If

                    ' The overall box and the GPX metadata must come before any record element,
                    ' which is why the extent query runs before DoExport writes anything.
                    Select Case _Properties.Export_Type

                        Case eExport_XML_Beobachtungen_Type.GML

                            With _XMLobj
                                .WriteStartElement("gml:boundedBy")
                                .WriteStartElement("gml:Box")
                                .WriteAttributeString("srsName", "EPSG:" & _EPSG)
                                ' The box is written as minX,minY maxX,maxY. ToString follows the
                                ' current culture, so a decimal comma is replaced by a point
                                ' first: 6,5 becomes 6.5 and cannot clash with the comma between X
                                ' and Y.
                                WriteElement("gml:coordinates", dblMinX.ToString.Replace(",", ".") & "," & dblMinY.ToString.Replace(",", ".") & " " & dblMaxX.ToString.Replace(",", ".") & "," & dblMaxY.ToString.Replace(",", "."))
                                .WriteEndElement()
                                .WriteEndElement()
                            End With

                        Case eExport_XML_Beobachtungen_Type.GPX

                            With _XMLobj
                                ' GPX metadata holds the bounds and a link; DoExport then appends
                                ' the waypoints after it.
                                .WriteStartElement("metadata")
                                .WriteStartElement("bounds")
                                ' lon is X and lat is Y, as in the wpt attributes written per record.
                                .WriteAttributeString("minlon", dblMinX.ToString.Replace(",", "."))
                                .WriteAttributeString("minlat", dblMinY.ToString.Replace(",", "."))
                                .WriteAttributeString("maxlon", dblMaxX.ToString.Replace(",", "."))
                                .WriteAttributeString("maxlat", dblMaxY.ToString.Replace(",", "."))
                                .WriteEndElement()
                                .WriteStartElement("link")
                                .WriteAttributeString("href", "https://www.species-app.example")
                                WriteElement("text", "MultiBaseCS - Die moderne Artenerfassung")
                                .WriteEndElement()
                                .WriteEndElement()
                            End With
                    End Select

                    ' Restores the regular progress text after the extent step.
                    If _ShowProgress Then

                        _Progress.InfoText = "Daten werden exportiert... Bitte warten..."
                        _Progress.Refresh()
                    End If

            End Select

            ' True leaves the writer open with the root element unfinished; the caller continues
            ' with DoExport, which adds the records and closes the file.
            Return True

        Catch ex As Exception

            ' Errors are logged, not rethrown; the caller only sees False.
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_XML_Beobachtungen", "StartExport", 0, 0, "", False)

            Return False
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Finishes the document and releases the writer and the progress form. KML still has Folder
    ''' and Document open and GPX its gpx root, so those are ended explicitly. Any element still
    ''' open is completed when the XmlTextWriter is closed. With DeleteFile the written file is
    ''' removed, as on cancel and failure.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean

        Try

            ' Nothing was started, so there is nothing to close.
            If _XMLobj Is Nothing Then Return False

            Select Case _Properties.Export_Type

                Case eExport_XML_Beobachtungen_Type.KML

                    _XMLobj.WriteEndElement()
                    _XMLobj.WriteEndElement()

                Case eExport_XML_Beobachtungen_Type.GPX

                    _XMLobj.WriteEndElement()

            End Select

            With _XMLobj

                ' The writer is closed before the delete, since it holds the file open until then.
                .Close()

                If DeleteFile Then

                    If System.IO.File.Exists(_FileName) Then

                        System.IO.File.Delete(_FileName)

                        ' If the file still exists after File.Delete, a second attempt goes
                        ' through the Visual Basic FileSystem.DeleteFile.
                        If System.IO.File.Exists(_FileName) Then

                            Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(_FileName)
                        End If
                    End If
                End If

                ' Released here because the success path and both cancel paths all end in this
                ' method.
                If Not _Progress Is Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                System.Windows.Forms.Application.DoEvents()
            End With

            Return True

        Catch ex As Exception

            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_XML_Beobachtungen", "StopExport", 0, 0, "", False)

            Return False
        End Try

    End Function

#Region "--- Export durchführen ---"

    ''' <summary>
    ''' Second export call, made after a successful StartExport. It marks the export InProgress,
    ''' batches the GUIDs as StartExport does, and passes each batch with its usage filter to
    ''' AddDatasetToXML. On completion it closes the file, resets WorkState and raises WorkDone. On
    ''' cancel or a failed batch the partial file is deleted and the method returns False.
    ''' </summary>
    Public Function DoExport() As Boolean

        Dim intLoopCount As Integer
        Dim strGUIDs As New StringBuilder

        Try

            _WorkState = eExportState.InProgress

            ' One clsBeobachtungen is reused for all batches; only WhereClause, OrderClause and
            ' DatasetTyp change before AddDatasetToXML reads its Dataset.
            Dim oBeobachtungen As New clsBeobachtungen(_App)
            _DatasetType = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten

            For intLoopCount = 0 To _Observations.Count - 1

                ' Polled once per GUID, so a cancel is seen even while a batch is still being
                ' assembled.
                If _WorkState = eExportState.CancelQuestioned Then

                    StopExport(True)
                    _WorkState = eExportState.NoWork
                    RaiseEvent WorkCanceled()

                    Return False
                End If

                If strGUIDs.ToString = "" Then

                    strGUIDs.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Observations(intLoopCount), _App.Database.OLEDBConnection, ",", True))
                Else

                    strGUIDs.Append("," + NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Observations(intLoopCount), _App.Database.OLEDBConnection, ",", True))
                End If

                ' Same flush rule as the extent query in StartExport; each flush exports one
                ' batch.
                If strGUIDs.ToString.Length > _App.Database.MaxQueryLength Or intLoopCount = _Observations.Count - 1 Then

                    ' With IsUseVerwendung the query already drops rows by ID_Verwendung. With
                    ' IsExportBehoerdenintern it keeps 0, 1, 2 and 4, and otherwise 0, 1 and 2.
                    ' Rows stored with 0 pass here and are resolved again per row in
                    ' AddDatasetToXML.
                    If Me.Properties.IsUseVerwendung Then
                        If Me.Properties.IsExportBehoerdenintern Then
                            oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" + strGUIDs.ToString + ") AND tblDaten.ID_Verwendung IN (0,1,2,4)"
                        Else
                            oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" + strGUIDs.ToString + ") AND tblDaten.ID_Verwendung IN (0,1,2)"
                        End If
                    Else
                        oBeobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" + strGUIDs.ToString + ")"
                    End If

                    ' Ordering by GUID_Ort places rows of one place next to each other.
                    ' Consecutive rows with equal coordinates then reuse the clsFundpunkt that
                    ' AddDatasetToXML keeps.
                    oBeobachtungen.OrderClause = "tblDaten.GUID_Ort"
                    oBeobachtungen.DatasetTyp = _DatasetType

                    ' A False result covers both a failed batch and a cancel seen inside
                    ' AddDatasetToXML.
                    If Not AddDatasetToXML(oBeobachtungen) Then

                        ' After a cancel inside AddDatasetToXML the file is already closed and
                        ' deleted and WorkState is NoWork. StopExport therefore runs here only
                        ' after a real failure, and never twice.
                        If _WorkState = eExportState.InProgress Then
                            StopExport(True)
                            _WorkState = eExportState.NoWork
                        End If
                        Return False
                    End If

                    strGUIDs.Clear()
                End If

            Next

            ' After the last batch the counter is set to the total, so the bar ends full even when
            ' rows were skipped or filtered out by the query.
            _NumWorkDone = _NumToWork

            If Not _Progress Is Nothing Then

                _Progress.Value = _NumWorkDone
                System.Windows.Forms.Application.DoEvents()
            End If

            ' Closed without deletion; the export counters remain readable through their
            ' properties afterwards.
            StopExport()

            _WorkState = eExportState.NoWork
            RaiseEvent WorkDone()

            Return True

        Catch ex As Exception

            ' An exception here is logged and returns False without raising either event.
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_XML_Beobachtungen", "DoExport", 0, 0, "", False)

            Return False
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Collects one name: value line of a KML placemark description. Empty names and blank values
    ''' add nothing. The first line goes in bare, and every later one is prefixed with the text
    ''' &amp;lt;br/&amp;gt;, so A with 1 and then B with 2 give A: 1&amp;lt;br/&amp;gt;B: 2.
    ''' </summary>
    Private Sub AddToKMLDescription(ByVal FieldName As String, ByVal FieldValue As String, ByRef oSB As StringBuilder)

        Try

            If FieldName.Trim = "" Or FieldValue.Trim = "" Then

                Exit Sub
            End If

            ' The builder is cleared per row in AddDatasetToXML, so this check marks the first
            ' field of each placemark.
            If oSB.ToString.Trim = "" Then

                oSB.Append(FieldName.Trim + ": " + FieldValue)
            Else

                oSB.Append("&lt;br/&gt;" + FieldName.Trim + ": " + FieldValue)
            End If

        Catch ex As Exception

            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_XML_Beobachtungen", "AddToKMLDescription", 0, 0, "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Writes one batch from the query prepared on the clsBeobachtungen object. Per row it resolves
    ''' usage and release precision, filters the row, generalizes and reprojects the point, and
    ''' opens the format's record element. It then writes each field of Properties.ShapeFieldList
    ''' and closes the record. Returns False when the dataset is missing, on cancel (after stopping
    ''' and deleting the file), or on any exception.
    ''' </summary>
    Private Function AddDatasetToXML(ByVal oBeobachtungen As clsBeobachtungen) As Boolean

        Dim oDataSet As DataSet
        Dim oDataRow As DataRow
        Dim oCoordinate As Coordinate

        Dim oShapeField As clsShapeField = Nothing
        Dim oTK25Item As clsRasterItem = Nothing
        Dim oFundpunkt As clsFundpunkt = Nothing

        Dim intHabitat As Integer = 0
        Dim dblXWGS84 As Double
        Dim dblYWGS84 As Double
        Dim strGUIDDaten As String
        Dim strGUIDOrt As String
        ' Stays 0 in this method; it is the index for the ArtDataVerwendung and ArtDataHerausgabe
        ' lookups.
        Dim intType As Integer = 0
        Dim intIDHerausgabegenauigkeit As Integer
        Dim intIDVerwendung As Integer
        Dim intIDToleranz As Integer
        Dim intIDKategorie As Integer
        ' Per-row flag, set when an EPSG shape field was written, so that the XML fallback EPSG
        ' element at the end is not added twice.
        Dim blnHasEPSG As Boolean = False
        Dim strFieldData As String
        Dim strInfo As String = ""
        ' KML needs name, style and coordinates only after all fields are collected, so they wait
        ' in these locals until the Placemark is written at the end of the row.
        Dim strStyleUrl As String = ""
        Dim strKoordinaten As String = ""
        Dim oKMLDescription As New StringBuilder
        ' GUIDs of the batch's rows, gathered for AddGUIDsDatenToExport.
        Dim listOfGuids As New List(Of String)

        Try

            oDataSet = oBeobachtungen.Dataset

            ' A missing dataset counts as a failed batch.
            If oDataSet Is Nothing Then

                Return False
            End If

            For Each oDataRow In oDataSet.Tables(0).Rows

                ' Cleared first so that no description text carries over from a row that was
                ' skipped.
                oKMLDescription.Clear()

                ' Also polled once per row, so a cancel takes effect mid-batch; the file is
                ' deleted here, and DoExport sees the False result.
                If _WorkState = eExportState.CancelQuestioned Then

                    StopExport(True)
                    _WorkState = eExportState.NoWork
                    RaiseEvent WorkCanceled()

                    Return False
                End If

                ' Advanced before any skip, so filtered and unlocated rows still move the bar.
                _NumWorkDone += 1

                If Not _Progress Is Nothing Then

                    _Progress.Value = _NumWorkDone
                End If

                ' Rows without a GUID are neither written nor registered.
                If NZ(oDataRow.Item("GUID_Daten"), "").ToString = "" Then
                    Continue For
                End If

                strGUIDDaten = NZ(oDataRow.Item("GUID_Daten"), "").ToString
                strGUIDOrt = NZ(oDataRow.Item("GUID_Ort"), "").ToString
                dblXWGS84 = CDbl_DE(NZ(oDataRow.Item("xWGS84"), 0))
                dblYWGS84 = CDbl_DE(NZ(oDataRow.Item("yWGS84"), 0))
                ' NZ supplies defaults for NULL columns: 0 for usage and release precision, so
                ' that they are looked up below, and 1 for tolerance and category. A NULL
                ' ID_Kategorie therefore gets style K1 in KML.
                intIDHerausgabegenauigkeit = NZ(oDataRow.Item("ID_Herausgabegenauigkeit"), 0)
                intIDVerwendung = NZ(oDataRow.Item("ID_Verwendung"), 0)
                intIDToleranz = NZ(oDataRow.Item("ID_Toleranz"), 1)
                intIDKategorie = NZ(oDataRow.Item("ID_Kategorie"), 1)


                blnHasEPSG = False

                ' A stored usage of 0 is replaced by the default for the application's Bundesland,
                ' and if that is also 0, by 1. A NULL becomes 0, the lookup returns 0, and the row
                ' continues with usage 1.
                If intIDVerwendung = 0 Then

                    intIDVerwendung = Application.NetObjects.ArtData.ArtDataVerwendung(intType).Get_ID_Verwendung(Application.System.Bundesland)
                End If

                If intIDVerwendung = 0 Then

                    intIDVerwendung = 1
                End If

                ' Release precision follows the same two-step default as usage.
                If intIDHerausgabegenauigkeit = 0 Then

                    intIDHerausgabegenauigkeit = Application.NetObjects.ArtData.ArtDataHerausgabe(intType).Get_ID_Herausgabegenauigkeit(Application.System.Bundesland)
                End If

                If intIDHerausgabegenauigkeit = 0 Then

                    intIDHerausgabegenauigkeit = 1
                End If

                ' Added before the coordinate, usage and reprojection checks, so rows skipped by
                ' them are still passed to AddGUIDsDatenToExport.
                listOfGuids.Add(strGUIDDaten)

                ' A point at exactly 0,0 is treated as unlocated; such rows produce no element.
                If dblXWGS84 = 0 And dblYWGS84 = 0 Then

                    Continue For
                End If

                ' Mirrors the query filter of DoExport for rows whose usage was only resolved
                ' above. With IsExportBehoerdenintern usage 3 is dropped, otherwise 3 and 4.
                If Properties.IsUseVerwendung Then
                    If Properties.IsExportBehoerdenintern Then
                        If intIDVerwendung = 3 Then
                            Continue For
                        End If
                    Else
                        If intIDVerwendung = 3 Or intIDVerwendung = 4 Then
                            Continue For
                        End If
                    End If
                End If

                ' Effective generalization level, where 1 keeps the exact point. With
                ' IsUseHerausgabe on and a release precision of 4, the level becomes 4 and
                ' NumUseHerausgabe grows by one. With the flag off it stays 1 whatever the row
                ' holds.
                Dim intGenauigkeit As Integer = 1

                If Properties.IsUseHerausgabe Then
                    If intIDHerausgabegenauigkeit > intGenauigkeit Then
                        intGenauigkeit = intIDHerausgabegenauigkeit
                        _NumUseHerausgabe += 1
                    End If
                End If

                ' For levels above 1 the point is replaced by the centre of the raster cell that
                ' GetRasterValue returns for it.
                If intGenauigkeit > 1 Then

                    oTK25Item = _App.NetObjects.GISFunctions.GetTK25Item(dblXWGS84, dblYWGS84, clsCoordinateSystems.Proj4_WGS84)

                    ' Without a raster item the row keeps its exact coordinates.
                    If Not oTK25Item Is Nothing Then

                        ' Levels 2 to 6 pass 5 down to 1 as the fourth argument, and levels 7 to 9
                        ' pass 0. Level 3, for instance, calls GetRasterValue(x, y, WGS84, 4, 1),
                        ' and GetRasterCenter of that value gives the new point.
                        Select Case intGenauigkeit

                            Case 2
                                intHabitat = oTK25Item.GetRasterValue(dblXWGS84, dblYWGS84, clsCoordinateSystems.Proj4_WGS84, 5, 1)
                            Case 3
                                intHabitat = oTK25Item.GetRasterValue(dblXWGS84, dblYWGS84, clsCoordinateSystems.Proj4_WGS84, 4, 1)
                            Case 4
                                intHabitat = oTK25Item.GetRasterValue(dblXWGS84, dblYWGS84, clsCoordinateSystems.Proj4_WGS84, 3, 1)
                            Case 5
                                intHabitat = oTK25Item.GetRasterValue(dblXWGS84, dblYWGS84, clsCoordinateSystems.Proj4_WGS84, 2, 1)
                            Case 6
                                intHabitat = oTK25Item.GetRasterValue(dblXWGS84, dblYWGS84, clsCoordinateSystems.Proj4_WGS84, 1, 1)
                            Case 7, 8, 9
                                intHabitat = oTK25Item.GetRasterValue(dblXWGS84, dblYWGS84, clsCoordinateSystems.Proj4_WGS84, 0, 1)
                        End Select

                        oCoordinate = oTK25Item.GetRasterCenter(intHabitat, clsCoordinateSystems.Proj4_WGS84)
                        dblXWGS84 = oCoordinate.X
                        dblYWGS84 = oCoordinate.Y
                    End If

                End If

                ' Reprojection happens before the record element is opened, so a failed projection
                ' can skip the row without leaving an open element. The GML box uses the same
                ' EPSG, so the box and the features agree.
                If _EPSG <> 4326 Then

                    If Not _App.NetObjects.Projection.ProjectPoint(dblXWGS84, dblYWGS84, "4326", CStr(EPSG)) Then

                        ' Counted and skipped; the row's GUID is already in listOfGuids.
                        _NumNoReproject += 1
                        Continue For
                    End If
                End If

                ' Opens the format's record container. KML only prepares values here, because its
                ' Placemark is written whole after the fields.
                Select Case _Properties.Export_Type

                    Case eExport_XML_Beobachtungen_Type.XML

                        _XMLobj.WriteStartElement("Beobachtung")

                    Case eExport_XML_Beobachtungen_Type.KML

                        ' Placemark name: the scientific name, then the author if present, then /
                        ' and the German name when it differs. A b with author X and German name C
                        ' gives A b X / C; a German name equal to the scientific one is not
                        ' repeated.
                        strInfo = NZ(oDataRow.Item("Art_Wissenschaftlich"), "").ToString.Trim

                        If NZ(oDataRow.Item("Autor"), "").ToString.Trim <> "" Then

                            strInfo += " " + NZ(oDataRow.Item("Autor"), "").ToString.Trim
                        End If

                        If NZ(oDataRow.Item("Art_Wissenschaftlich"), "").ToString.Trim <> NZ(oDataRow.Item("Art_Deutsch"), "").ToString.Trim Then

                            strInfo += " / " + NZ(oDataRow.Item("Art_Deutsch"), "").ToString.Trim
                        End If

                        ' The style id matches the K1 to K7 styles written in StartExport.
                        strStyleUrl = "#K" & intIDKategorie
                        ' KML coordinates are longitude,latitude, that is X then Y, with any
                        ' decimal comma replaced by a point.
                        strKoordinaten = dblXWGS84.ToString.Replace(",", ".") & "," & dblYWGS84.ToString.Replace(",", ".")

                    Case eExport_XML_Beobachtungen_Type.GML

                        With _XMLobj
                            ' Each GML feature carries a degenerate box with both corners at the
                            ' point, then the point geometry, both in the export's EPSG. The
                            ' fields follow as myns children, and the feature and featureMember
                            ' are ended after the field loop.
                            .WriteStartElement("gml:featureMember")
                            .WriteStartElement("myns:MultiBaseCS")
                            .WriteStartElement("gml:boundedBy")
                            .WriteStartElement("gml:Box")
                            .WriteAttributeString("srsName", "EPSG:" & _EPSG)
                            WriteElement("gml:coordinates", dblXWGS84.ToString.Replace(",", ".") & "," & dblYWGS84.ToString.Replace(",", ".") & " " & dblXWGS84.ToString.Replace(",", ".") & "," & dblYWGS84.ToString.Replace(",", "."))
                            .WriteEndElement()
                            .WriteEndElement()
                            .WriteStartElement("myns:msGeometry")
                            .WriteStartElement("gml:Point")
                            .WriteAttributeString("srsName", "EPSG:" & _EPSG)
                            WriteElement("gml:coordinates", dblXWGS84.ToString.Replace(",", ".") & " " & dblYWGS84.ToString.Replace(",", "."))
                            .WriteEndElement()
                            .WriteEndElement()
                        End With

                    ' The GPX waypoint takes lon from X and lat from Y, like the metadata bounds in StartExport.
                    Case eExport_XML_Beobachtungen_Type.GPX

                        With _XMLobj
                            .WriteStartElement("wpt")
                            .WriteAttributeString("lon", dblXWGS84.ToString.Replace(",", "."))
                            .WriteAttributeString("lat", dblYWGS84.ToString.Replace(",", "."))
                        End With

                End Select

                ' Writes every configured field in list order. Each branch routes a value the same
                ' way: KML collects it into the description, GML writes a myns-prefixed element,
                ' and GPX and XML write a plain element named after ExcelFieldName. Blank values
                ' are dropped by WriteElement and AddToKMLDescription.
                For intLoopCount = 0 To Properties.ShapeFieldList.Count - 1

                    oShapeField = Properties.ShapeFieldList.Item(intLoopCount)

                    ' The data source decides where a value comes from: row columns, detail values
                    ' per GUID (Zusatzfelder), or computed location values (OrtsDaten, OtherData).
                    ' Other sources write nothing.
                    Select Case oShapeField.DataSourceType

                        Case clsShapeField.eDataSourceType.Daten, clsShapeField.eDataSourceType.Herkunft, clsShapeField.eDataSourceType.AufnahmeDaten, clsShapeField.eDataSourceType.Sonderfunktion, clsShapeField.eDataSourceType.NetzCode, clsShapeField.eDataSourceType.VorkommenIDs, clsShapeField.eDataSourceType.Favoriten

                            ' Hidden fields are still written when they are standard fields; only
                            ' fields that are neither visible nor standard are skipped.
                            If Not oShapeField.IsVisible And Not oShapeField.IsStandardField Then

                            Else
                                Select Case oShapeField.FieldName.Trim.ToLower

                                    Case "MTB".ToLower, "MTBQ".ToLower

                                        ' A missing, non-numeric or zero MTB or MTBQ is computed
                                        ' from the row's raw xWGS84 and yWGS84 columns, not from
                                        ' the generalized or reprojected point. A valid stored
                                        ' value is written as it is.
                                        If Not IsNumber(NZ(oDataRow.Item(oShapeField.FieldName), "")) Or NZ(oDataRow.Item(oShapeField.FieldName), "0") = "0" Then

                                            ' One clsFundpunkt is kept across rows and fields and
                                            ' is recomputed only when the coordinates change. MTB
                                            ' and MTBQ of one row, and consecutive rows at the
                                            ' same point, therefore share one computation.
                                            If oFundpunkt Is Nothing Then

                                                oFundpunkt = New clsFundpunkt
                                            End If

                                            If Not oFundpunkt.X = CDbl_DE(NZ(oDataRow.Item("xWGS84").ToString, 0)) Or Not oFundpunkt.Y = CDbl_DE(NZ(oDataRow.Item("yWGS84").ToString, 0)) Then

                                                oFundpunkt.SetNewFundpunkt(CDbl_DE(NZ(oDataRow.Item("xWGS84").ToString, 0)), CDbl_DE(NZ(oDataRow.Item("yWGS84").ToString, 0)), 4326)
                                            End If

                                            Select Case Properties.ShapeFieldList.Item(intLoopCount).FieldName.Trim.ToLower

                                                Case "MTB".ToLower

                                                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                        AddToKMLDescription(oShapeField.ExcelFieldName, NZ(oFundpunkt.TK25Raster, ""), oKMLDescription)
                                                    End If

                                                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                        WriteElement("myns:" & oShapeField.ExcelFieldName, NZ(oFundpunkt.TK25Raster, ""))
                                                    End If

                                                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                        WriteElement(oShapeField.ExcelFieldName, NZ(oFundpunkt.TK25Raster, ""))
                                                    End If

                                                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                        WriteElement(oShapeField.ExcelFieldName, NZ(oFundpunkt.TK25Raster, ""))
                                                    End If

                                                Case "MTBQ".ToLower

                                                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                        AddToKMLDescription(oShapeField.ExcelFieldName, NZ(oFundpunkt.TK25Quadrant, ""), oKMLDescription)
                                                    End If

                                                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                        WriteElement("myns:" & oShapeField.ExcelFieldName, NZ(oFundpunkt.TK25Quadrant, ""))
                                                    End If

                                                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                        WriteElement(oShapeField.ExcelFieldName, NZ(oFundpunkt.TK25Quadrant, ""))
                                                    End If

                                                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                        WriteElement(oShapeField.ExcelFieldName, NZ(oFundpunkt.TK25Quadrant, ""))
                                                    End If

                                            End Select

                                        Else

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                AddToKMLDescription(oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName), ""), oKMLDescription)
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                WriteElement("myns:" & oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName), ""))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                WriteElement(oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName), ""))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                WriteElement(oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName), ""))
                                            End If

                                        End If

                                    Case "LAEACellName".ToLower, "LAEA1CellName".ToLower

                                        ' The cell names are not columns of the query; they come from the cell codes, as in
                                        ' the Excel export.
                                        strFieldData = ""
                                        ' Only a numeric code column yields a name. The code
                                        ' column is found by swapping Name for Code in the field
                                        ' name, so LAEA1CellName reads LAEA1CellCode through
                                        ' GetLAEA1CellName, and LAEACellName reads LAEACellCode
                                        ' through GetLAEA10CellName.
                                        If IsNumber(NZ(oDataRow.Item(oShapeField.FieldName.Replace("Name", "Code")), "")) Then
                                            If oShapeField.FieldName.ToLower = "laeacellname" Then
                                                strFieldData = _App.NetObjects.GISFunctions.GetLAEA10CellName(CInt(oDataRow.Item("LAEACellCode")))
                                            Else
                                                strFieldData = _App.NetObjects.GISFunctions.GetLAEA1CellName(CInt(oDataRow.Item("LAEA1CellCode")))
                                            End If
                                        End If
                                        ' Here GPX and XML share the final Else branch.
                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then
                                            AddToKMLDescription(oShapeField.ExcelFieldName, strFieldData, oKMLDescription)
                                        ElseIf _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then
                                            WriteElement("myns:" & oShapeField.ExcelFieldName, strFieldData)
                                        Else
                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                    Case "Ortsbezeichnung".ToLower,
                                         "Bemerkung".ToLower

                                        strFieldData = NZ(oDataRow.Item(oShapeField.FieldName), "")

                                        ' Under usage 2 the free texts are replaced, so the field
                                        ' Bemerkung becomes Bemerkung bei Export gelöscht, while
                                        ' the rest of the row is still exported.
                                        If Properties.IsUseVerwendung And intIDVerwendung = 2 Then
                                            strFieldData = oShapeField.FieldName & " bei Export gelöscht"
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                            AddToKMLDescription(oShapeField.ExcelFieldName, strFieldData, oKMLDescription)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                            WriteElement("myns:" & oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                    Case "Herausgabegenauigkeit".ToLower

                                        ' Writes the text for the effective level computed above,
                                        ' not the stored ID; with IsUseHerausgabe off this is
                                        ' always the text for 1.
                                        strFieldData = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Herausgabe, intGenauigkeit, eSprache.German)

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                            AddToKMLDescription(oShapeField.ExcelFieldName, strFieldData, oKMLDescription)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                            WriteElement("myns:" & oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                    Case "Geschlecht".ToLower

                                        ' NULL is read as 0. An ID matching none of the three
                                        ' cases yields an empty value, which writes nothing.
                                        Select Case NZ(oDataRow.Item("ID_Geschlecht"), 0)

                                            Case (eGeschlecht.Maennlich)

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                    AddToKMLDescription(oShapeField.ExcelFieldName, "männlich", oKMLDescription)
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                    WriteElement("myns:" & oShapeField.ExcelFieldName, "männlich")
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                    WriteElement(oShapeField.ExcelFieldName, "männlich")
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                    WriteElement(oShapeField.ExcelFieldName, "männlich")
                                                End If

                                            Case (eGeschlecht.Weiblich)

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                    AddToKMLDescription(oShapeField.ExcelFieldName, "weiblich", oKMLDescription)
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                    WriteElement("myns:" & oShapeField.ExcelFieldName, "weiblich")
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                    WriteElement(oShapeField.ExcelFieldName, "weiblich")
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                    WriteElement(oShapeField.ExcelFieldName, "weiblich")
                                                End If

                                            Case (eGeschlecht.Unbekannt)

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                    AddToKMLDescription(oShapeField.ExcelFieldName, "unbekannt", oKMLDescription)
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                    WriteElement("myns:" & oShapeField.ExcelFieldName, "unbekannt")
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                    WriteElement(oShapeField.ExcelFieldName, "unbekannt")
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                    WriteElement(oShapeField.ExcelFieldName, "unbekannt")
                                                End If

                                            Case Else

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                    AddToKMLDescription(oShapeField.ExcelFieldName, "", oKMLDescription)
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                    WriteElement("myns:" & oShapeField.ExcelFieldName, "")
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                    WriteElement(oShapeField.ExcelFieldName, "")
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                    WriteElement(oShapeField.ExcelFieldName, "")
                                                End If

                                        End Select

                                    Case "Modultyp".ToLower

                                        ' The enum description of ID_AddIn is written only for
                                        ' numeric IDs; otherwise the field is omitted.
                                        If IsNumber(NZ(oDataRow.Item("ID_AddIn"), "")) Then

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                AddToKMLDescription(oShapeField.ExcelFieldName, GetEnumDescription(CType(NZ(oDataRow.Item("ID_AddIn"), 0), eAddInType)), oKMLDescription)
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                WriteElement("myns:" & oShapeField.ExcelFieldName, GetEnumDescription(CType(NZ(oDataRow.Item("ID_AddIn"), 0), eAddInType)))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                WriteElement(oShapeField.ExcelFieldName, GetEnumDescription(CType(NZ(oDataRow.Item("ID_AddIn"), 0), eAddInType)))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                WriteElement(oShapeField.ExcelFieldName, GetEnumDescription(CType(NZ(oDataRow.Item("ID_AddIn"), 0), eAddInType)))
                                            End If

                                        End If

                                    Case "Tag".ToLower

                                        ' Tag, Uhrzeit, Datum and DatumOhneUhrzeit all derive from
                                        ' the Datum column and stay empty, and so unwritten, when
                                        ' it is not a date. Tag gives the day of month without
                                        ' padding, so 5 rather than 05.
                                        strFieldData = ""

                                        If IsDate(NZ(oDataRow.Item("Datum"), "")) Then

                                            strFieldData = CDate(NZ(oDataRow.Item("Datum"), "")).Day.ToString
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                            AddToKMLDescription(oShapeField.ExcelFieldName, strFieldData, oKMLDescription)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                            WriteElement("myns:" & oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                    Case "Uhrzeit".ToLower

                                        strFieldData = ""

                                        If IsDate(NZ(oDataRow.Item("Datum"), "")) Then

                                            ' HH is the 24-hour clock.
                                            strFieldData = CDate(NZ(oDataRow.Item("Datum"), "")).ToString("HH:mm")
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                            AddToKMLDescription(oShapeField.ExcelFieldName, strFieldData, oKMLDescription)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                            WriteElement("myns:" & oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                    Case "Datum".ToLower

                                        strFieldData = ""

                                        If IsDate(NZ(oDataRow.Item("Datum"), "")) Then

                                            strFieldData = CDate(NZ(oDataRow.Item("Datum"), "")).ToString("dd.MM.yyyy HH:mm:ss")
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                            AddToKMLDescription(oShapeField.ExcelFieldName, strFieldData, oKMLDescription)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                            WriteElement("myns:" & oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                    Case "DatumOhneUhrzeit".ToLower

                                        strFieldData = ""

                                        If IsDate(NZ(oDataRow.Item("Datum"), "")) Then

                                            strFieldData = CDate(NZ(oDataRow.Item("Datum"), "")).Date.ToString("dd.MM.yyyy")
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                            AddToKMLDescription(oShapeField.ExcelFieldName, strFieldData, oKMLDescription)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                            WriteElement("myns:" & oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                    Case "DatumText".ToLower

                                        strFieldData = ""

                                        ' DatumText falls back from a full date (yyyy-MM-dd) to
                                        ' year and month with day 00, then to year alone with
                                        ' month and day 00. With no date, Monat 7 and Jahr Y give
                                        ' Y-07-00, and Monat 0 gives Y-00-00. With Jahr missing or
                                        ' 0 the value stays empty.
                                        If IsDate(NZ(oDataRow.Item("Datum"), "")) Then

                                            strFieldData = CDate(NZ(oDataRow.Item("Datum"), "")).Date.ToString("yyyy-MM-dd")

                                        ElseIf IsNumber(NZ(oDataRow.Item("Monat"), "").ToString.Trim) AndAlso
                                     IsNumber(NZ(oDataRow.Item("Jahr"), "").ToString.Trim) AndAlso
                                     NZ(oDataRow.Item("Monat"), "").ToString.Trim <> "0" AndAlso
                                     NZ(oDataRow.Item("Jahr"), "").ToString.Trim <> "0" Then

                                            ' CInt followed by the format 00 pads the month to two
                                            ' digits, so 7 becomes 07.
                                            strFieldData = NZ(oDataRow.Item("Jahr"), "").ToString.Trim & "-" & CInt(NZ(oDataRow.Item("Monat"), "").ToString.Trim).ToString("00") & "-00"
                                        ElseIf IsNumber(NZ(oDataRow.Item("Jahr"), "").ToString.Trim) AndAlso NZ(oDataRow.Item("Jahr"), "").ToString.Trim <> "0" Then

                                            strFieldData = NZ(oDataRow.Item("Jahr"), "").ToString.Trim & "-00" & "-00"
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                            AddToKMLDescription(oShapeField.ExcelFieldName, strFieldData, oKMLDescription)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                            WriteElement("myns:" & oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                            WriteElement(oShapeField.ExcelFieldName, strFieldData)
                                        End If

                                    Case "GenauigkeitAnzahl".ToLower

                                        ' The ID is turned into its German lookup text from
                                        ' MemoryData; a non-numeric ID writes nothing.
                                        If IsNumber(NZ(oDataRow.Item("ID_GenauigkeitAnzahl"), "")) Then

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                AddToKMLDescription(oShapeField.ExcelFieldName, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, CInt(NZ(oDataRow.Item("ID_GenauigkeitAnzahl"), 0)), eSprache.German), oKMLDescription)
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                WriteElement("myns:" & oShapeField.ExcelFieldName, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, CInt(NZ(oDataRow.Item("ID_GenauigkeitAnzahl"), 0)), eSprache.German))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                WriteElement(oShapeField.ExcelFieldName, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, CInt(NZ(oDataRow.Item("ID_GenauigkeitAnzahl"), 0)), eSprache.German))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                WriteElement(oShapeField.ExcelFieldName, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, CInt(NZ(oDataRow.Item("ID_GenauigkeitAnzahl"), 0)), eSprache.German))
                                            End If
                                        End If

                                    Case "GenauigkeitDatum".ToLower

                                        If IsNumber(NZ(oDataRow.Item("ID_GenauigkeitDatum"), "")) Then

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                AddToKMLDescription(oShapeField.ExcelFieldName, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitDatum, CInt(NZ(oDataRow.Item("ID_GenauigkeitDatum"), 0)), eSprache.German), oKMLDescription)
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                WriteElement("myns:" & oShapeField.ExcelFieldName, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitDatum, CInt(NZ(oDataRow.Item("ID_GenauigkeitDatum"), 0)), eSprache.German))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                WriteElement(oShapeField.ExcelFieldName, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitDatum, CInt(NZ(oDataRow.Item("ID_GenauigkeitDatum"), 0)), eSprache.German))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                WriteElement(oShapeField.ExcelFieldName, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitDatum, CInt(NZ(oDataRow.Item("ID_GenauigkeitDatum"), 0)), eSprache.German))
                                            End If

                                        End If

                                    ' Any other field falls back to its declared FieldDataType.
                                    Case Else

                                        Select Case oShapeField.FieldDataType

                                            Case clsShapeField.eFieldDataType.tBoolean

                                                ' A real Boolean column is normalized to 1 or 0: 1,
                                                ' ja, true or wahr in any letter case give 1, and
                                                ' everything else, NULL included, gives 0. A Boolean
                                                ' field over a non-Boolean column is written only
                                                ' when its value is numeric.
                                                If oDataRow.Table.Columns(oShapeField.FieldName).DataType.Name.ToString.Trim.ToLower = "Boolean".ToLower Then

                                                    Dim strBoolean As String = NZ(oDataRow.Item(oShapeField.FieldName), "").ToString.Trim.ToLower

                                                    If Not strBoolean = "1" And Not strBoolean = "ja" And Not strBoolean = "true" And Not strBoolean = "wahr" Then

                                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                            AddToKMLDescription(oShapeField.ExcelFieldName, "0", oKMLDescription)
                                                        End If

                                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                            WriteElement("myns:" & oShapeField.ExcelFieldName, "0")
                                                        End If

                                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                            WriteElement(oShapeField.ExcelFieldName, "0")
                                                        End If

                                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                            WriteElement(oShapeField.ExcelFieldName, "0")
                                                        End If

                                                    Else
                                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                            AddToKMLDescription(oShapeField.ExcelFieldName, "1", oKMLDescription)
                                                        End If

                                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                            WriteElement("myns:" & oShapeField.ExcelFieldName, "1")
                                                        End If

                                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                            WriteElement(oShapeField.ExcelFieldName, "1")
                                                        End If

                                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                            WriteElement(oShapeField.ExcelFieldName, "1")
                                                        End If
                                                    End If

                                                Else

                                                    If IsNumber(NZ(oDataRow.Item(oShapeField.FieldName), "")) Then

                                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                            AddToKMLDescription(oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName), ""), oKMLDescription)
                                                        End If

                                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                            WriteElement("myns:" & oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName), ""))
                                                        End If

                                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                            WriteElement(oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName), ""))
                                                        End If

                                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                            WriteElement(oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName), ""))
                                                        End If

                                                    End If

                                                End If

                                            Case clsShapeField.eFieldDataType.tDouble

                                                ' Double fields are written in their column text
                                                ' form, and only when numeric.
                                                If IsNumber(NZ(oDataRow.Item(oShapeField.FieldName), "")) Then

                                                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                        AddToKMLDescription(oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName), ""), oKMLDescription)
                                                    End If

                                                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                        WriteElement("myns:" & oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName), ""))
                                                    End If

                                                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                        WriteElement(oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName), ""))
                                                    End If

                                                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                        WriteElement(oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName), ""))
                                                    End If

                                                End If

                                            ' Any other type writes the column's ToString; DBNull
                                            ' gives an empty string, so NULL values are omitted.
                                            Case Else

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                    AddToKMLDescription(oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName).ToString, ""), oKMLDescription)
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                    WriteElement("myns:" & oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName).ToString, ""))
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                    WriteElement(oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName).ToString, ""))
                                                End If

                                                If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                    WriteElement(oShapeField.ExcelFieldName, NZ(oDataRow.Item(oShapeField.FieldName).ToString, ""))
                                                End If

                                        End Select
                                End Select
                            End If

                        ' Detail values are fetched per GUID and field name. Unlike column fields,
                        ' a hidden Zusatzfeld is always skipped, even when it is marked as
                        ' standard.
                        Case clsShapeField.eDataSourceType.Zusatzfelder

                            If strGUIDDaten.Trim = "" Then

                            ElseIf Not oShapeField.IsVisible Then

                            Else
                                strFieldData = oBeobachtungen.Details.Value_Detail_Text(strGUIDDaten, oShapeField.FieldName)
                                ' An empty detail writes nothing, whatever its type.
                                If strFieldData.Trim <> "" Then

                                    Select Case oShapeField.FieldDataType

                                        Case clsShapeField.eFieldDataType.tBoolean
                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then
                                                ' Boolean details go through CInt, so the stored
                                                ' text must be numeric; otherwise the exception ends
                                                ' the whole batch with False, and DoExport deletes
                                                ' the file.
                                                AddToKMLDescription(oShapeField.ExcelFieldName, CInt(strFieldData), oKMLDescription)
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then
                                                WriteElement("myns:" & oShapeField.ExcelFieldName, CInt(strFieldData))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then
                                                WriteElement(oShapeField.ExcelFieldName, CInt(strFieldData))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then
                                                WriteElement(oShapeField.ExcelFieldName, CInt(strFieldData))
                                            End If

                                        Case clsShapeField.eFieldDataType.tDouble

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                ' Points are turned into commas before CDbl_DE, and
                                                ' the resulting Double is passed on as text through
                                                ' implicit conversion in the current culture.
                                                AddToKMLDescription(oShapeField.ExcelFieldName, CDbl_DE(strFieldData.Replace(".", ",")), oKMLDescription)
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                WriteElement("myns:" & oShapeField.ExcelFieldName, CDbl_DE(strFieldData.Replace(".", ",")))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                WriteElement(oShapeField.ExcelFieldName, CDbl_DE(strFieldData.Replace(".", ",")))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                WriteElement(oShapeField.ExcelFieldName, CDbl_DE(strFieldData.Replace(".", ",")))
                                            End If

                                        Case Else

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                AddToKMLDescription(oShapeField.ExcelFieldName, NZ(strFieldData, ""), oKMLDescription)
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                WriteElement("myns:" & oShapeField.ExcelFieldName, NZ(strFieldData, ""))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                WriteElement(oShapeField.ExcelFieldName, NZ(strFieldData, ""))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                WriteElement(oShapeField.ExcelFieldName, NZ(strFieldData, ""))
                                            End If

                                    End Select
                                End If
                            End If

                        Case clsShapeField.eDataSourceType.OrtsDaten, clsShapeField.eDataSourceType.OtherData

                            If Not oShapeField.IsVisible And Not oShapeField.IsStandardField Then

                            Else
                                Select Case oShapeField.FieldName.Trim.ToLower

                                    ' EPSG reports the export's target code, which is 4326 for KML
                                    ' and GPX whatever the caller set.
                                    Case "EPSG".ToLower

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                            AddToKMLDescription(oShapeField.ExcelFieldName, _EPSG, oKMLDescription)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                            WriteElement("myns:" & oShapeField.ExcelFieldName, _EPSG)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                            WriteElement(oShapeField.ExcelFieldName, _EPSG)
                                        End If

                                        If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                            WriteElement(oShapeField.ExcelFieldName, _EPSG)
                                        End If

                                        blnHasEPSG = True

                                    ' X and Y write the final point, after any raster
                                    ' generalization and reprojection, despite the WGS84 variable
                                    ' names, with a decimal point.
                                    Case "X".ToLower

                                        If IsNumber(NZ(dblXWGS84, "")) Then

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                AddToKMLDescription(oShapeField.ExcelFieldName, CDbl_DE(NZ(dblXWGS84, "")).ToString.Replace(",", "."), oKMLDescription)
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                WriteElement("myns:" & oShapeField.ExcelFieldName, CDbl_DE(NZ(dblXWGS84, "")).ToString.Replace(",", "."))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                WriteElement(oShapeField.ExcelFieldName, CDbl_DE(NZ(dblXWGS84, "")).ToString.Replace(",", "."))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                WriteElement(oShapeField.ExcelFieldName, CDbl_DE(NZ(dblXWGS84, "")).ToString.Replace(",", "."))
                                            End If

                                        End If

                                    Case "Y".ToLower

                                        If IsNumber(NZ(dblYWGS84, "")) Then

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.KML Then

                                                AddToKMLDescription(oShapeField.ExcelFieldName, CDbl_DE(NZ(dblYWGS84, "")).ToString.Replace(",", "."), oKMLDescription)
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GML Then

                                                WriteElement("myns:" & oShapeField.ExcelFieldName, CDbl_DE(NZ(dblYWGS84, "")).ToString.Replace(",", "."))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.GPX Then

                                                WriteElement(oShapeField.ExcelFieldName, CDbl_DE(NZ(dblYWGS84, "")).ToString.Replace(",", "."))
                                            End If

                                            If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                                                WriteElement(oShapeField.ExcelFieldName, CDbl_DE(NZ(dblYWGS84, "")).ToString.Replace(",", "."))
                                            End If

                                        End If

                                End Select

                            End If

                    End Select

                Next

                ' XML records always carry their reference system: when no EPSG field was
                ' configured, an EPSG element is appended.
                If Not blnHasEPSG Then

                    If _Properties.Export_Type = eExport_XML_Beobachtungen_Type.XML Then

                        WriteElement("EPSG", _EPSG)
                    End If
                End If

                Select Case _Properties.Export_Type

                    ' With all fields collected, the whole Placemark is written: name,
                    ' description, styleUrl and the Point coordinates.
                    Case eExport_XML_Beobachtungen_Type.KML

                        With _XMLobj

                            .WriteStartElement("Placemark")
                            WriteElement("name", strInfo)
                            WriteElement("description", oKMLDescription.ToString)
                            WriteElement("styleUrl", strStyleUrl)
                            .WriteStartElement("Point")
                            WriteElement("coordinates", strKoordinaten)
                            .WriteEndElement()
                            .WriteEndElement()
                        End With

                    ' Ends the feature element and the gml:featureMember opened before the fields.
                    Case eExport_XML_Beobachtungen_Type.GML

                        With _XMLobj

                            .WriteEndElement()
                            .WriteEndElement()
                        End With

                    ' Ends the wpt or Beobachtung element opened before the fields.
                    Case eExport_XML_Beobachtungen_Type.GPX

                        With _XMLobj

                            .WriteEndElement()
                        End With

                    Case eExport_XML_Beobachtungen_Type.XML

                        With _XMLobj

                            .WriteEndElement()
                        End With

                End Select

                _NumWorkDone += 1

                If Not _Progress Is Nothing Then

                    _Progress.Value = _NumWorkDone
                End If

            Next

            ' Reached only when every row of the batch was processed. The GUIDs are then
            ' registered under GUID_Export, so a cancelled or failed batch registers none.
            _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, listOfGuids, _GUID_Export)

            Return True

        Catch ex As Exception

            ' Any exception ends the batch with False, which makes DoExport stop the export and
            ' delete the file.
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_XML_Beobachtungen", "AddDatasetToXML", 0, 0, "", False)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes one simple element with text content. Empty tag names and blank values are skipped,
    ''' so empty fields leave no element in the file. Hyphens and spaces in the name become
    ''' underscores, so Anzahl Tiere becomes Anzahl_Tiere. Numeric arguments from callers arrive as
    ''' text converted in the current culture. Exceptions are logged, and the record carries on
    ''' without that element.
    ''' </summary>
    Private Sub WriteElement(ByVal TagName As String, ByVal Value As String)

        Try

            If TagName.Trim = "" Then

                Exit Sub
            End If

            If Value.Trim = "" Then

                Exit Sub
            End If

            TagName = TagName.Replace("-", "_").Replace(" ", "_").Trim

            With _XMLobj
                .WriteStartElement(TagName)
                .WriteString(Value)
                .WriteEndElement()
            End With


        Catch ex As Exception

            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_XML_Beobachtungen", "WriteElement", 0, 0, "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the progress form's cancel button is clicked. After a Yes answer it sets WorkState
    ''' to CancelQuestioned and closes the form; the export loops notice the flag at their next
    ''' check, delete the file and raise WorkCanceled. A No answer leaves the export running.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

        Try

            If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                _WorkState = eExportState.CancelQuestioned
                _Progress.CloseProgress()
                ' Lets the UI process the closed form before control returns to the running export
                ' loop.
                System.Windows.Forms.Application.DoEvents()
            End If

        Catch ex As Exception


        End Try

    End Sub

End Class
