' Writes one year's places, reviews and observations from the database into a single indented
' UTF-8 XML file under a root "data" element. StartExport opens the writer, collects the place
' GUIDs, sizes the progress dialog and may stop early. DoExport then writes every place, with that
' place's reviews nested inside its element, followed by the observations, and finally closes the
' root element and raises WorkDone. All output goes through one shared writer field. WorkState
' ties the steps together: a cancel confirmed in the progress dialog changes it, each loop checks
' it after pumping messages, deletes the partial file and raises WorkCanceled.
#Region "Imports"

Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsData
Imports System
Imports System.Data
Imports System.IO
Imports System.Math
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml

#End Region ' Imports

#Region "XML-Export für Samson"

''' <summary>
''' Callers must call StartExport first and, only if it returns True, DoExport. StartExport creates
''' the writer and root element that every later write method relies on.
''' </summary>
Friend Class clsExport_SAMSON

#Region "Private Variables"

    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

#End Region ' Private Variables

#Region "Public Variables"

    'Statische Integer Konstante zum Speichern des Zählers für Beobachtungen
    Private Const ObservationStepCounter As Integer = 10

#End Region ' Public Variables
    ''' <summary>
    ''' This one writer is shared by every write method. Elements opened in one method, such as
    ''' Places, stay open while nested methods write into them, so the order of the calls decides
    ''' how the elements nest.
    ''' </summary>
    Private _XMLobj As System.Xml.XmlTextWriter = Nothing
    Private _FileName As String = ""
    ''' <summary>
    ''' Place GUIDs collected by GetAllOrte. They are both the work list for AddOrte and the base
    ''' count for the progress range.
    ''' </summary>
    Private _Places As clsGUIDCollection = Nothing
    ''' <summary>
    ''' Planned progress steps: one per place plus roughly one per ten observations of the export
    ''' year.
    ''' </summary>
    Private _NumToWork As Integer = 0

#Region "Public Events"

    ''' <summary>
    ''' Raised only from DoExport, when neither loop was cancelled, after the file has been closed.
    ''' </summary>
    Public Event WorkDone()
    ''' <summary>
    ''' Raised by AddOrte or AddObservations after a confirmed cancel, once the partial file has
    ''' been deleted.
    ''' </summary>
    Public Event WorkCanceled()

#End Region ' Public Events

#Region "Private Variables"

    ''' <summary>
    ''' Declared WithEvents so that _Progress_CancelClicked receives the dialog's cancel button
    ''' while the export loops call DoEvents.
    ''' </summary>
    Private WithEvents _Progress As NORNERIO.Standard.Components.Forms.frmProgress

#End Region ' Private Variables

#Region "Properties"

    ''' <summary>
    ''' Must be assigned before StartExport. ExportYear, ExportObservations and ExportReviews are
    ''' read from it there and in every export step.
    ''' </summary>
    Public Property Properties As clsExport_XML_Samson_Properties = Nothing

    Public Property ShowProgress As Boolean = True
    ''' <summary>
    ''' Target coordinate system for X, Y and WKT output. Source coordinates are WGS84 (4326), so
    ''' any other value triggers a projection before writing.
    ''' </summary>
    Public Property EPSG As Integer = 4326

    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            ' Trimmed on assignment, so surrounding spaces never reach the file open in
            ' StartExport or the delete in StopExport.
            _FileName = value.Trim
        End Set
    End Property

    Public ReadOnly Property Application As clsApplication = Nothing
    ''' <summary>
    ''' Shared state between the export loops and the cancel handler: NoWork (idle), InProgress
    ''' while DoExport runs, and CancelQuestioned after the user confirms a cancel.
    ''' </summary>
    Public Property WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

    Public ReadOnly Property NumToWork As Integer
        Get
            Return _NumToWork
        End Get
    End Property

    Private _NumWorkDone As Integer = 0
    ''' <summary>
    ''' Advanced per place and per tenth observation. It is mirrored into the progress dialog's
    ''' value.
    ''' </summary>
    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property

#End Region ' Properties

#Region "Methoden - Initialisieren"

    ''' <summary>
    ''' Stores the application context and creates the empty place collection tied to it. No file is
    ''' touched until StartExport.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me._Application = Application
        Me._Places = New clsGUIDCollection(Me.Application)
    End Sub

#End Region ' Methoden - Initialisieren

#Region "Methoden"

    ''' <summary>
    ''' Returns False without doing anything unless the exporter is idle. It also returns False when
    ''' there is nothing to export; in that case the just-created file is closed and deleted again.
    ''' On True, the writer is open with the root element started, and DoExport must follow to
    ''' finish the file.
    ''' </summary>
    Public Function StartExport() As Boolean
        If Not WorkState = clsEnums.eExportState.NoWork Then Return False

        ' Passing False to UTF8Encoding writes the file without a byte order mark.
        Dim UTF8Encoding As New UTF8Encoding(False)
        _XMLobj = New System.Xml.XmlTextWriter(_FileName, UTF8Encoding)

        With _XMLobj
            .Formatting = Formatting.Indented
            .Indentation = 4

            .WriteStartDocument()

            .WriteStartElement("data")
            .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            .WriteAttributeString("xsi:schemaLocation", "https://static.example/Samson/XML/v1.1/schema.xsd")
        End With

        ' The place list must be filled before the count is taken, because the count becomes the
        ' first part of the progress range.
        Me.GetAllOrte()
        _NumToWork = Me._Places.Count

        If Properties.ExportObservations = True Then
            ' The observation count is divided by ten to match the one-step-per-ten-rows progress
            ' in AddObservations. Example: 3 places and 125 observations give CInt(3 + 12.5) =
            ' CInt(15.5) = 16, while the loops later report 3 + 12 = 15 steps.
            _NumToWork = CInt(_NumToWork + Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Jahr=" & Properties.ExportYear, Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True) / 10)
        End If

        _NumWorkDone = 0

        ' Zero means no places and fewer than five observations, after rounding. StopExport(True)
        ' closes the root element and removes the empty file.
        If _NumToWork = 0 Then
            MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", Application.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            StopExport(True)
            Return False
        End If

        ' DoEvents lets the newly shown dialog paint before the long export starts on the same
        ' thread.
        If ShowProgress Then
            _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
            With _Progress
                .AllowCancel = True
                .Title = Application.Version.AppTitle
                .MinValue = 0
                .MaxValue = NumToWork
                .Value = 0
                .Increment = 1
                .InfoText = "SAMSON-Daten werden exportiert... Bitte warten..."
                .Show(Application.System.MainWindow)
                .Refresh()
            End With
            System.Windows.Forms.Application.DoEvents()
        End If

        Return True
    End Function

    ''' <summary>
    ''' Runs the two write phases in order, then finishes the file. Each phase is skipped once
    ''' WorkState has left InProgress, which happens when a phase handled a cancel itself. The state
    ''' is reset to NoWork in every case, so a new StartExport becomes possible. The result is
    ''' always True.
    ''' </summary>
    Public Function DoExport() As Boolean
        ' Funktion zum Exportieren der Daten in die XML Datei


        Me.WorkState = clsEnums.eExportState.InProgress

        If Me.WorkState = clsEnums.eExportState.InProgress Then Me.AddOrte()
        ' After a cancel in AddOrte, WorkState is already NoWork and the file is deleted, so the
        ' observation phase is not entered.
        If Me.WorkState = clsEnums.eExportState.InProgress Then Me.AddObservations()


        ' Only an uncancelled run reaches this point still InProgress, so WorkDone is never raised
        ' together with WorkCanceled.
        If Me.WorkState = clsEnums.eExportState.InProgress Then
            StopExport()
            RaiseEvent WorkDone()
        End If

        Me.WorkState = clsEnums.eExportState.NoWork

        Return True
    End Function

    ''' <summary>
    ''' Closes the root "data" element and the file, optionally deletes the file, and closes the
    ''' progress dialog. It returns False only when StartExport never created a writer.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean
        If _XMLobj Is Nothing Then Return False

        ' Every other element must already be closed here. Otherwise this call would end an inner
        ' element instead of "data".
        _XMLobj.WriteEndElement() 'data
        _XMLobj.Close()

        If DeleteFile Then
            If File.Exists(_FileName) Then
                File.Delete(_FileName)
                ' The file is checked again after File.Delete, and the VB FileSystem delete is
                ' used as a second attempt if it still exists.
                If File.Exists(_FileName) Then FileIO.FileSystem.DeleteFile(_FileName)
            End If
        End If

        If Not _Progress Is Nothing Then _Progress.CloseProgress()
        _Progress = Nothing
        System.Windows.Forms.Application.DoEvents()

        Return True
    End Function

#Region "Orte - Daten"

    ''' <summary>
    ''' Fills _Places from two optional sources: distinct places having observations in the export
    ''' year, and distinct places having reviews for that year. Rows with an empty GUID_Ort are
    ''' skipped. When both options are off, the collection stays empty.
    ''' </summary>
    Private Function GetAllOrte() As Boolean
        Dim RSTemp As DataSet
        Dim oFunctions As New clsFunctions

        ' ClassPlaces leeren
        _Places.Clear()

        Dim DRPlaces As DataRow
        If Me.Properties.ExportObservations = True Then
            ' The year is joined into the SQL text directly, so ExportYear must be a plain number.
            RSTemp = Me.Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort FROM tblDaten WHERE Jahr=" & Me.Properties.ExportYear, Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)

            For Each DRPlaces In RSTemp.Tables(0).Rows
                If NZ(DRPlaces("GUID_Ort").ToString, "") <> "" Then
                    _Places.Add(NZ(DRPlaces("GUID_Ort").ToString, ""))
                End If
            Next

        End If
        If Me.Properties.ExportReviews = True Then
            ' A review counts for the export year in two cases: when it is a single-year review
            ' (Flag_Zeitraum not 1) dated that year, or when it is a period review (Flag_Zeitraum
            ' = 1) dated in the period end year that GetFFHDataPeriodEndJahr returns for the
            ' export year. The same rule is used in AddReviews.
            RSTemp = Me.Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort FROM tblFFHBewertung INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS WHERE (tblFFHBewertung.Jahr=" & Properties.ExportYear & " AND NOT tblFFHBewertung.Flag_Zeitraum=1) OR (tblFFHBewertung.Jahr=" & oFunctions.GetFFHDataPeriodEndJahr(Me.Properties.ExportYear) & " AND tblFFHBewertung.Flag_Zeitraum=1)", Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
            Dim DRKBS As DataRow
            For Each DRKBS In RSTemp.Tables(0).Rows
                If NZ(DRKBS("GUID_Ort").ToString, "") <> "" Then
                    _Places.Add(NZ(DRKBS("GUID_Ort").ToString, ""))
                End If
            Next

        End If
        Return True
    End Function


#Region "Reviews"

    ''' <summary>
    ''' Opens a SummarizedReviews element and writes the year and species fields, but leaves the
    ''' element open. The caller appends the group values and must close it. Species details are
    ''' added only for an ID_Art above zero.
    ''' </summary>
    Private Sub InsertSummarizedReviewsHeader(ByVal oArt As clsArt)
        _XMLobj.WriteStartElement("SummarizedReviews")
        WriteElement("Year", Properties.ExportYear)
        WriteElement("IsForPeriod", "false")
        WriteElement("ID_Species", oArt.ID_Art)
        If oArt.ID_Art > 0 Then
            WriteElement("Species_Name_German", oArt.Art_Deutsch)
            WriteElement("Species_Name_Scientific", oArt.Art_Wissenschaftlich)
            WriteElement("Species_Author", oArt.Autor)
            WriteElement("Species_RL_SA", oArt.RL20013)
            WriteElement("Species_FFH", oArt.FFH)
            WriteElement("Species_BNatSchG", oArt.BNatSchG)
        End If
    End Sub

    ''' <summary>
    ''' Called while a Places element is open, so everything written here nests inside that place.
    ''' For each reviewed species it writes one Reviews element per positive KBS rating, then one
    ''' SummarizedReviews element holding the population, habitat and impairment totals. Returns
    ''' False when the place has no qualifying reviews.
    ''' </summary>
    Private Function AddReviews(ByVal GUID_Ort As String) As Boolean
        Dim rsTemp As DataSet
        Dim oFunctions As New clsFunctions
        Dim oFFHKBSItems As clsFFHKBSItems
        Dim oArt As clsArt
        Dim NoOfReviews As Integer
        Dim i As Integer
        Dim oBeobachter As clsBeobachter = Nothing
        Dim oReview As clsFFHStandardBewertung
        Dim oMonitoringOrt As clsFFHMonitoringOrt
        Dim HasReviews As Boolean = False

        ' Uses the same single-year or period-end rule as GetAllOrte, restricted to this one
        ' place.
        rsTemp = Me.Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT DISTINCT tblFFHBewertung.ID_Art FROM tblFFHBewertung INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS WHERE ((tblFFHBewertung.Jahr=" & Properties.ExportYear & " AND NOT tblFFHBewertung.Flag_Zeitraum=1) OR (tblFFHBewertung.Jahr=" & oFunctions.GetFFHDataPeriodEndJahr(Properties.ExportYear) & " AND tblFFHBewertung.Flag_Zeitraum=1)) AND GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ","), Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction)
        If rsTemp.Tables(0).Rows.Count = 0 Then Return False
        For Each DR As DataRow In rsTemp.Tables(0).Rows
            oArt = New clsArt(Application, DR("ID_Art"))
            Dim OldBundesland As Integer = Application.System.Bundesland
            ' The previous Bundesland is saved first and restored right after construction, so
            ' only the clsFFHMonitoringOrt constructor sees the changed setting.
            Application.System.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bayern 'Dadurch wird abfragbar ob Art geschützt ist 20013
            oMonitoringOrt = New clsFFHMonitoringOrt(Application, DR("ID_Art"), clsEnums.eFFHMode.Kartierung, GUID_Ort)
            Application.System.Bundesland = OldBundesland
            oFFHKBSItems = oMonitoringOrt.FFHKBSItems(Me.Properties.ExportYear)
            NoOfReviews = 0
            ' The editor is reset for each species. Within a species, the first row with a
            ' non-empty GUID_Beobachter supplies the Editor for that row and every later row.
            oBeobachter = Nothing
            For Each DRReviews As DataRow In oFFHKBSItems.Dataset.Tables(0).Rows
                NoOfReviews += 1
                ' The buffer is flushed on the 201st row, after which the counter restarts at
                ' zero.
                If NoOfReviews > 200 Then
                    _XMLobj.Flush()
                    NoOfReviews = 0
                End If
                ' Rows with no rating or a zero rating produce no Reviews element.
                If NZ(DRReviews("Bewertung"), 0) > 0 Then

                    If oBeobachter Is Nothing AndAlso GUID_Empty(NZ(DRReviews("GUID_Beobachter"), "")) = False Then
                        oBeobachter = New clsBeobachter(Application, NZ(DRReviews("GUID_Beobachter"), ""))
                    End If
                    With _XMLobj
                        .WriteStartElement("Reviews")
                        WriteElement("GUID_Reviews", NZ(DRReviews("GUID_Bewertung"), ""))
                        WriteElement("Year", NZ(DRReviews("Jahr"), 0))
                        WriteElement("IsForPeriod", "false")
                        WriteElement("ID_Species", oArt.ID_Art)
                        If oArt.ID_Art > 0 Then
                            WriteElement("Species_Name_German", oArt.Art_Deutsch)
                            WriteElement("Species_Name_Scientific", oArt.Art_Wissenschaftlich)
                            WriteElement("Species_Author", oArt.Autor)
                            WriteElement("Species_RL_SA", oArt.RL20013)
                            WriteElement("Species_FFH", oArt.FFH)
                            WriteElement("Species_BNatSchG", oArt.BNatSchG)
                        End If
                        WriteElement("KBS_Criterion", NZ(DRReviews("Kriterium"), ""))
                        WriteElement("Review", NZ(DRReviews("Bewertung"), ""))
                        WriteElement("Value", NZ(DRReviews("Wert_Text"), ""))
                        If Not oBeobachter Is Nothing Then WriteElement("Editor", oBeobachter.Beobachter)
                        .WriteEndElement()
                    End With
                End If
            Next
            With _XMLobj
                HasReviews = False
                ' Zuerst die Standardwerte schreiben
                oReview = oMonitoringOrt.Standardbewertung(Me.Properties.ExportYear, clsEnums.eKBSGruppe.Population)
                ' The summary header is written lazily, only when the first of the three groups
                ' has a positive total. A species without any rated group therefore gets no
                ' SummarizedReviews element at all.
                If oReview.Bewertung_Total > 0 Then
                    If HasReviews = False Then
                        Me.InsertSummarizedReviewsHeader(oArt)
                        HasReviews = True
                    End If
                    WriteElement("Review_Population", oReview.Bewertung_Total)
                    WriteElement("Value_Population", oReview.Wert)
                    WriteElement("GUID_Review_Population", oReview.GUID_Bewertung)
                End If
                oReview = oMonitoringOrt.Standardbewertung(Me.Properties.ExportYear, clsEnums.eKBSGruppe.Habitatqualität)
                If oReview.Bewertung_Total > 0 Then
                    If HasReviews = False Then
                        Me.InsertSummarizedReviewsHeader(oArt)
                        HasReviews = True
                    End If
                    WriteElement("Review_Habitat", oReview.Bewertung_Total)
                    WriteElement("Value_Habitat", oReview.Wert)
                    WriteElement("GUID_Review_Habitat", oReview.GUID_Bewertung)
                End If
                oReview = oMonitoringOrt.Standardbewertung(Me.Properties.ExportYear, clsEnums.eKBSGruppe.Beeinträchtigungen)
                If oReview.Bewertung_Total > 0 Then
                    If HasReviews = False Then
                        Me.InsertSummarizedReviewsHeader(oArt)
                        HasReviews = True
                    End If
                    WriteElement("Review_Impairments", oReview.Bewertung_Total)
                    WriteElement("Value_Impairments", oReview.Wert)
                    WriteElement("GUID_Review_Impairments", oReview.GUID_Bewertung)
                End If
                ' Closes SummarizedReviews only if it was opened above. Otherwise this would close
                ' the enclosing Places element.
                If HasReviews = True Then .WriteEndElement()
            End With
        Next
        Return True
    End Function

#End Region ' Reviews

    ''' <summary>
    ''' Writes one Places element per collected GUID, with name, MTB, biogeographical region,
    ''' coordinates, geometry and, if enabled, the nested reviews. It advances the progress bar once
    ''' per place and checks for a cancel after each place.
    ''' </summary>
    Private Function AddOrte() As Boolean

        Dim oGeometry As NetTopologySuite.Geometries.Geometry
        Dim oOrt As clsOrt

        Dim DBLongitude As Double = 0R
        Dim DBLatitude As Double = 0R
        Dim Has_Geometry As Boolean = False


        Dim clsGISData = New clsData()

        Dim RowCounter As Integer
        For i As Integer = 0 To _Places.Count - 1
            Has_Geometry = False
            oOrt = New clsOrt(Me.Application, _Places(i), False)
            RowCounter += 1
            ' The writer buffer is flushed every 101 places to bound memory.
            If RowCounter > 100 Then
                _XMLobj.Flush()
                RowCounter = 0
            End If


            With _XMLobj
                .WriteStartElement("Places")
                WriteElement("GUID_Place", oOrt.GUID_Ort)
                WriteElement("Place", oOrt.Ortsbezeichnung)
                If IsNumber(oOrt.MTB) Then WriteElement("MTB", oOrt.MTB.Value)

                DBLongitude = oOrt.xWGS84
                DBLatitude = oOrt.yWGS84
                ' A point is treated as missing only when both coordinates are zero. For example,
                ' (0, 51.2) is still exported.
                If Not DBLongitude = 0 OrElse Not DBLatitude = 0 Then
                    ' The region test uses the unprojected WGS84 values, so it must stay before
                    ' the projection below. The regions are checked in the order KON, ATL, ALP;
                    ' the first match wins, and a point in none of them gets no region element.
                    If clsGISData.GetGeometry(clsData.eGeometrys.MultibaseKontinentalGeometry).Contains(Me.Application.NetObjects.CreatePoint(DBLongitude, DBLatitude)) = True Then
                        WriteElement("BiogeographicalRegion", "KON")
                    ElseIf clsGISData.GetGeometry(clsData.eGeometrys.MultibaseAtlantischeGeometry).Contains(Me.Application.NetObjects.CreatePoint(DBLongitude, DBLatitude)) = True Then
                        WriteElement("BiogeographicalRegion", "ATL")
                    ElseIf clsGISData.GetGeometry(clsData.eGeometrys.MultibaseAlpineGeometry).Contains(Me.Application.NetObjects.CreatePoint(DBLongitude, DBLatitude)) = True Then
                        WriteElement("BiogeographicalRegion", "ALP")
                    End If
                    If Not EPSG = 4326 Then Me.Application.NetObjects.Projection.ProjectPoint(DBLongitude, DBLatitude, 4326, EPSG)
                    ' The invariant culture always writes a dot as the decimal separator, whatever
                    ' the user's locale.
                    WriteElement("X", DBLongitude.ToString(System.Globalization.CultureInfo.InvariantCulture))
                    WriteElement("Y", DBLatitude.ToString(System.Globalization.CultureInfo.InvariantCulture))
                    Has_Geometry = True
                End If


                'Wenn Geometrie vorhanden ist, die Geometrie in den Datensatz legen

                oGeometry = oOrt.Geometry
                ' The geometry is projected and written as WKT independently of the point, so a
                ' place can carry X/Y, WKT, both, or neither.
                If Not oGeometry Is Nothing Then
                    If Not EPSG = 4326 Then Me.Application.NetObjects.Projection.ProjectGeometry(oGeometry, 4326, EPSG)
                    WriteElement("WKT_Geometry", oGeometry.AsText)
                    Has_Geometry = True
                End If
                ' EPSG is written only when some coordinate output exists, so readers know which
                ' system X, Y and WKT use.
                If Has_Geometry = True Then WriteElement("EPSG", EPSG.ToString)
                ' Reviews are written before the Places end tag, which makes them children of this
                ' place.
                If Me.Properties.ExportReviews = True Then Me.AddReviews(oOrt.GUID_Ort)
                .WriteEndElement() 'Ort
            End With

            _NumWorkDone += 1
            If Not _Progress Is Nothing Then
                _Progress.Value = _NumWorkDone
                System.Windows.Forms.Application.DoEvents()
            End If

            ' DoEvents above may have run the cancel handler. The partial file is deleted, the
            ' state is reset so DoExport skips the observations, and WorkCanceled is raised.
            If Me.WorkState = clsEnums.eExportState.CancelQuestioned Then
                StopExport(True)
                Me.WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return True
            End If
        Next

        Return True

    End Function


    ''' <summary>
    ''' Rejects a missing observation, a year outside 1500 to 2050 inclusive, and a position where
    ''' both WGS84 coordinates are zero. Rejected observations are skipped silently but still count
    ''' toward progress.
    ''' </summary>
    Private Function IsValid(ByVal oBeobachtung As clsBeobachtung) As Boolean

        If oBeobachtung Is Nothing Then Return False


        If oBeobachtung.Jahr > 2050 Then Return False
        If oBeobachtung.Jahr < 1500 Then Return False

        If oBeobachtung.xWGS84 = 0 AndAlso oBeobachtung.yWGS84 = 0 Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Writes a simple text element. Nothing is written when the tag or the value is blank, so
    ''' empty fields leave no element in the file. A numeric zero arrives as "0" and is written.
    ''' </summary>
    Private Sub WriteElement(ByVal TagName As String, ByVal Value As String)

        If TagName.Trim = "" Then Exit Sub
        ' Numbers passed by callers are converted to strings implicitly before this check.
        If Value.Trim = "" Then Exit Sub

        With _XMLobj
            .WriteStartElement(TagName)
            .WriteString(Value)
            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Exports every observation of the export year as an Observations element directly under the
    ''' root. Progress advances once per ten rows, and a cancel is checked after each row. Returns
    ''' False without writing when observations are not enabled.
    ''' </summary>
    Private Function AddObservations() As Boolean

        Dim rsTemp As DataSet
        Dim ObsGuid As String = ""
        Dim DBLongitude As Double = 0R
        Dim DBLatitude As Double = 0R
        Dim DBMeasure As Integer = 0
        Dim RowCounter As Integer = 0

        Dim oBeobachtung As clsBeobachtung = Nothing
        Dim oBeobachter As clsBeobachter = Nothing

        If Properties.ExportObservations = False Then Return False

        rsTemp = Me.Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE Jahr = " & Properties.ExportYear, Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)

        For i As Integer = 0 To rsTemp.Tables(0).Rows.Count - 1

            ObsGuid = NZ(rsTemp.Tables(0).Rows(i)("GUID_Daten").ToString, "")

            RowCounter += 1
            ' The buffer is flushed every 501 rows.
            If RowCounter > 500 Then
                _XMLobj.Flush()
                RowCounter = 0
            End If


            ' Blank GUIDs are skipped but still go through the progress and cancel checks below.
            If Not ObsGuid.Trim = "" Then
                oBeobachtung = New clsBeobachtung(Application, ObsGuid)
                'Neue Klasse Beobachter erzeugen
                If Not oBeobachtung.GUID_Beobachter = "" Then oBeobachter = New clsBeobachter(Application, oBeobachtung.GUID_Beobachter)

                ' Only observations passing IsValid are written, so every written observation has
                ' a year in range and a non-zero position.
                If Me.IsValid(oBeobachtung) = True Then
                    With _XMLobj
                        .WriteStartElement("Observations")
                        WriteElement("GUID_Observation", NZ(oBeobachtung.GUID_Daten, ""))

                        If IsNumber(oBeobachtung.ID_Art) Then WriteElement("ID_Species", oBeobachtung.ID_Art)
                        If oBeobachtung.ID_Art > 0 Then
                            WriteElement("Species_Name_German", oBeobachtung.Art.Art_Deutsch)
                            WriteElement("Species_Name_Scientific", oBeobachtung.Art.Art_Wissenschaftlich)
                            WriteElement("Species_Author", oBeobachtung.Art.Autor)
                            WriteElement("Species_RL_SA", oBeobachtung.Art.RL20013)
                            WriteElement("Species_FFH", oBeobachtung.Art.FFH)
                            WriteElement("Species_BNatSchG", oBeobachtung.Art.BNatSchG)
                        End If


                        ' Dates are written with a fixed day.month.year pattern instead of the
                        ' current culture's format.
                        If oBeobachtung.Datum.HasValue Then WriteElement("Date", oBeobachtung.Datum.Value.ToString("dd.MM.yyyy"))
                        If IsNumber(oBeobachtung.Monat) Then WriteElement("Month", oBeobachtung.Monat.Value)
                        If IsNumber(oBeobachtung.Jahr) Then WriteElement("Year", oBeobachtung.Jahr.Value)
                        WriteElement("Observer", NZ(oBeobachtung.Beobachter, ""))
                        WriteElement("Source", NZ(oBeobachtung.Quelle, ""))
                        WriteElement("Origin", NZ(oBeobachtung.Herkunft, ""))
                        WriteElement("PlaceName", NZ(oBeobachtung.Ortsbezeichnung, ""))
                        WriteElement("GUID_Place", NZ(oBeobachtung.GUID_Ort, ""))

                        DBLongitude = CDbl(NZ(oBeobachtung.xWGS84, 0))
                        DBLatitude = CDbl(NZ(oBeobachtung.yWGS84, 0))

                        ' Unlike places, observations write EPSG together with X and Y, since no
                        ' separate geometry is exported for them.
                        If Not DBLongitude = 0 Or Not DBLatitude = 0 Then
                            If Not EPSG = 4326 Then Me.Application.NetObjects.Projection.ProjectPoint(DBLongitude, DBLatitude, 4326, EPSG)
                            WriteElement("X", DBLongitude.ToString(System.Globalization.CultureInfo.InvariantCulture))
                            WriteElement("Y", DBLatitude.ToString(System.Globalization.CultureInfo.InvariantCulture))
                            WriteElement("EPSG", EPSG.ToString)
                        End If
                        If IsNumber(oBeobachtung.MTB) Then WriteElement("MTB", oBeobachtung.MTB.Value)
                        If IsNumber(oBeobachtung.MTBQ) Then WriteElement("MTBQ", oBeobachtung.MTBQ.Value)
                        WriteElement("Tolerance", NZ(oBeobachtung.Toleranz, ""))
                        WriteElement("Region", NZ(oBeobachtung.Region, ""))
                        If IsNumber(oBeobachtung.Hoehe) Then WriteElement("Elevation", oBeobachtung.Hoehe.Value)

                        WriteElement("Count", NZ(oBeobachtung.AnzahlMin, ""))
                        If IsNumber(oBeobachtung.AnzahlMaennlich) Then WriteElement("Count_Masculine", oBeobachtung.AnzahlMaennlich.Value)
                        If IsNumber(oBeobachtung.AnzahlWeiblich) Then WriteElement("Count_Feminine", oBeobachtung.AnzahlWeiblich.Value)
                        WriteElement("Count_Details", NZ(oBeobachtung.AnzahlDetails, ""))
                        If IsNumber(oBeobachtung.AnzahlBluehend) Then WriteElement("Count_Flourishing", oBeobachtung.AnzahlBluehend.Value)
                        If IsNumber(oBeobachtung.AnzahlNichtBluehend) Then WriteElement("Count_Not_Flourishing", oBeobachtung.AnzahlNichtBluehend.Value)
                        WriteElement("Reproduction", NZ(oBeobachtung.Reproduktion, ""))
                        WriteElement("Type_Of_Evidence", NZ(oBeobachtung.Nachweistyp, ""))
                        WriteElement("Behavior", NZ(oBeobachtung.Verhalten, ""))
                        WriteElement("Quality", NZ(oBeobachtung.Qualitaet, ""))
                        .WriteEndElement()
                    End With
                End If

            End If

            'Update der prozentualen Beobachtungen


            If System.Math.Floor(i / 10) > DBMeasure Then
                ' A step is counted each time floor(i / 10) rises, that is at rows 10, 20, 30 and
                ' so on. For 125 rows (i from 0 to 124) that gives 12 steps, matching the count/10
                ' estimate in StartExport.
                DBMeasure = CInt(System.Math.Floor(i / 10))

                _NumWorkDone += 1
                If Not _Progress Is Nothing Then
                    _Progress.Value = _NumWorkDone
                    System.Windows.Forms.Application.DoEvents()
                End If
            End If

            ' The same cancel path as in AddOrte. Returning here leaves WorkState at NoWork, so
            ' DoExport neither closes the file again nor raises WorkDone.
            If Me.WorkState = clsEnums.eExportState.CancelQuestioned Then
                StopExport(True)
                Me.WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return True
            End If
        Next
        ' The final flush pushes the remaining buffered observations. The root element is closed
        ' afterwards by StopExport in DoExport.
        _XMLobj.Flush()

        Return True
    End Function

    ''' <summary>
    ''' Runs during one of the DoEvents calls inside the export loops. It only asks for confirmation
    ''' and sets CancelQuestioned; the loops do the actual stop and file deletion on their next
    ''' check.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' Setting the state here, rather than stopping directly, makes sure the writer is
            ' closed only between records, never while an element is half written.
            Me.WorkState = clsEnums.eExportState.CancelQuestioned
            _Progress.CloseProgress()
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

#End Region ' Orte - Daten

#End Region ' Methoden

End Class

#End Region ' XML-Export für Samson
