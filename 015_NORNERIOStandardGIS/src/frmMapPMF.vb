' Hosts an ArcReader control that shows a PMF map document and renders chosen map areas to bitmaps
' for callers, including COM callers through GetImageVB6. LoadPMFFile checks and loads a document,
' derives an EPSG code from the view's spatial reference name or from a .prj file beside the
' document, and stores the matching PROJ4 string in _PROJ4. SetArea projects a requested extent
' into that system and applies it to the view. The Image property copies the view through the
' clipboard. GetImage chains SetSize, SetArea and Image, so a document must be loaded first, and
' SetSize must run before Image because its size check uses the stored picture size.
Imports NetTopologySuite.Geometries

Public Class frmMapPMF

    Enum ePMFLoadStatus
        IsLoaded = 1
        FileNotExists = -1
        FileNotChecked = -2
        FileLoadError = -3
        NotValidPROJ4 = -4
        UnknownError = -99
    End Enum

    Private _PMFFile As String
    ''' <summary>
    ''' Shared by LoadPMFFile, which sets its EPSG, and SetArea, which overwrites its PROJ4String
    ''' with the caller's system on every call.
    ''' </summary>
    Private _Coords As New clsCoordinateSystem
    Private _Proj As New clsProjection

    Private _PROJ4 As String
    ''' <summary>
    ''' Requested picture size, set only by SetSize; the Image property accepts only clipboard
    ''' images that match it.
    ''' </summary>
    Private _PicWidth As Integer
    Private _PicHeight As Integer

    Private _InitError As String = ""
    Private _LoadError As String = ""

    Public ReadOnly Property LoadError As String
        Get
            Return _LoadError
        End Get
    End Property

    Public ReadOnly Property InitError As String
        Get
            Return _InitError
        End Get
    End Property

    ''' <summary>
    ''' Vollständiger Dateiname (Pfad + Name der geladenen PMF-Datei)
    ''' </summary>
    Public ReadOnly Property PMFFile As String
        Get
            Return _PMFFile
        End Get
    End Property

    ''' <summary>
    ''' PROJ4 als Coordinatensystem
    ''' </summary>
    Public ReadOnly Property PROJ4 As String
        Get
            Return _PROJ4
        End Get
    End Property

    ''' <summary>
    ''' Name der geladenen PMF-Datei ohne Pfad
    ''' </summary>
    Public ReadOnly Property PMFFileBaseName As String
        Get
            Return System.IO.Path.GetFileName(_PMFFile)
        End Get
    End Property

    Public ReadOnly Property PicWidth As Integer
        Get
            Return _PicWidth
        End Get
    End Property

    Public ReadOnly Property PicHeight As Integer
        Get
            Return _PicHeight
        End Get
    End Property

    Public ReadOnly Property Extent As DotSpatial.Data.Extent
        Get
            ' Reads the visible extent of the current view; any failure, such as no view being
            ' available, yields Nothing rather than an exception.
            Dim oARMap As ESRI.ArcGIS.PublisherControls.ARMap
            Dim dMinX As Double
            Dim dMinY As Double
            Dim dMaxX As Double
            Dim dMaxY As Double

            Try
                oARMap = AxArcReaderControl.CurrentView

                oARMap.GetExtent(dMinX, dMinY, dMaxX, dMaxY)
                Return New DotSpatial.Data.Extent(dMinX, dMinY, dMaxX, dMaxY)

            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property


    Public ReadOnly Property Image As Drawing.Image
        Get
            Dim i As Integer
            Dim oImg As System.Drawing.Image
            ' The clipboard copy can fail or come back at the wrong size, so up to ten attempts
            ' are made; exceptions inside an attempt are swallowed and the loop goes on, and
            ' Nothing is returned after ten misses.
            For i = 1 To 10
                Try
                    Clipboard.Clear()
                    AxArcReaderControl.CopyViewToClipboard()
                    If Clipboard.ContainsImage() = True Then
                        oImg = Clipboard.GetImage
                        ' Allows a difference of under 5 pixels per side: with _PicWidth 800, a
                        ' width of 803 is accepted and 806 is rejected. Rejected images are
                        ' disposed before the next try.
                        If Math.Abs(oImg.Width - _PicWidth) < 5 And Math.Abs(oImg.Height - _PicHeight) < 5 Then
                            Clipboard.Clear()
                            Return oImg
                        Else
                            oImg.Dispose()
                        End If

                    End If
                Catch ex As Exception
                End Try

            Next
            Return Nothing


        End Get
    End Property

    ''' <summary>
    ''' Maps the ESRI spatial reference name to an EPSG code, returning -1 when no code is found or
    ''' any exception occurs; LoadPMFFile treats -1 as an invalid projection.
    ''' </summary>
    Private Function GetEPSG(ByVal sName As String, ByRef oMap As ESRI.ArcGIS.PublisherControls.ARMap, _
                             Optional ByVal PMFFile As String = "") As Long
        Dim dMinX As Double
        Try
            ' Die Projektion feststellen (Versuch)
            Select Case sName
                Case "Germany_Zone_2"
                    Return 31466
                Case "Germany_Zone_3"
                    Return 31467
                Case "Germany_Zone_4"
                    Return 31468
                Case "Germany_Zone_5"
                    Return 31469
                Case "Pulkovo_1942_Adj_1983_3_Degree_GK_Zone_3"
                    Return 2397
                Case "Pulkovo_1942_Adj_1983_3_Degree_GK_Zone_4"
                    Return 2398
                Case "Pulkovo_1942_Adj_1983_3_Degree_GK_Zone_5"
                    Return 2399
                Case "GCS_Deutsches_Hauptdreiecksnetz"
                    Return 4314
                Case "GCS_ETRS_1989"
                    Return 4258
                Case "GCS_Pulkovo_1942_Adj_1983"
                    Return 4178
                Case "GCS_WGS_1984"
                    Return 4326 '4326
                Case "ETRS_1989_LCC"
                    Return 3034
                Case "DHDN_Soldner_Berlin"
                    Return 3068
                Case "ETRS_1989_UTM_Zone_31N"
                    Return 25831

                Case "ETRS_1989_UTM_Zone_32N"
                    Return 25832
                Case "ETRS89_UTM_Zone_33d8"
                    Return 3325833
                Case "ETRS_1989_UTM_Zone_33N"
                    ' This name maps to one of three codes, chosen by the MinX of the current view
                    ' (read through the Extent property, not through oMap). With MinX 33,500,000
                    ' the second branch returns 3325833. A MinX outside both ranges, or no map,
                    ' gives 25833.
                    If Not oMap Is Nothing Then
                        dMinX = Extent.MinX
                        If dMinX > 3000000 And dMinX < 4000000 Then
                            Return 325833
                        ElseIf dMinX > 33000000 And dMinX < 34000000 Then
                            Return 3325833
                        Else
                            Return 25833
                        End If
                    Else
                        Return 25833
                    End If

                Case Else
                    ' Ist das PRJ-File vorhanden?
                    Dim sPRJFile As String = PMFFile.Replace(".pmf", ".prj")
                    If System.IO.File.Exists(sPRJFile) Then
                        Dim oPROJ As New clsCoordinateSystem
                        oPROJ.FromESRIPRJFile(sPRJFile)
                        If oPROJ.EPSG > 0 Then
                            Return oPROJ.EPSG
                        End If


                    End If
                    Return -1
            End Select
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Same as GetImage, but the bitmap is returned as an IPictureDisp for COM clients; a Nothing
    ''' result from GetImage passes through as Nothing.
    ''' </summary>
    Public Function GetImageVB6(ByVal PicWidth As Integer, ByVal PicHeight As Integer, _
                                ByRef xMin As Double, ByRef yMin As Double, _
                                ByRef xMax As Double, ByRef yMax As Double) As stdole.IPictureDisp

        Dim oImage As Drawing.Image = GetImage(PicWidth, PicHeight, xMin, yMin, xMax, yMax)
        If Not oImage Is Nothing Then
            Return AXHost.ImageToPictureDisp(oImage)
        Else
            Return Nothing

        End If


    End Function

    ''' <summary>
    ''' Renders the given area at the given pixel size. On return, the ByRef bounds hold the extent
    ''' the view actually shows, which may differ from the one requested. Any failure, including a
    ''' failed SetArea or an unreadable extent, returns Nothing.
    ''' </summary>
    Public Function GetImage(ByVal PicWidth As Integer, ByVal PicHeight As Integer, _
                                ByRef xMin As Double, ByRef yMin As Double, _
                                ByRef xMax As Double, ByRef yMax As Double) As System.Drawing.Image

        Dim oExtent() As Coordinate
        Dim oImage As Drawing.Image

        ReDim oExtent(0 To 2)

        Try

            If PMFFile = "" Then Return Nothing

            SetSize(PicWidth, PicHeight)

            oExtent(0) = New Coordinate
            oExtent(1) = New Coordinate

            oExtent(0).X = xMin
            oExtent(0).Y = yMin
            oExtent(1).X = xMax
            oExtent(1).Y = yMax

            Dim oRect As New DotSpatial.Data.Extent(oExtent(0).X, oExtent(0).Y, _
                                           oExtent(1).X, oExtent(1).Y)
            ' An empty PROJ4 tells SetArea that the bounds are already in the document's own
            ' system.
            If Not SetArea(oRect, "") Then Return Nothing

            oImage = Me.Image

            xMin = Extent.MinX
            yMin = Extent.MinY
            xMax = Extent.MaxX
            yMax = Extent.MaxY

            Return oImage

        Catch ex As Exception
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Loads a PMF document into the control and returns a status code, with the reason kept in
    ''' LoadError. When a later step fails, it tries to restore the previously loaded document by
    ''' calling itself recursively.
    ''' </summary>
    Public Function LoadPMFFile(ByVal PMFFile As String) As ePMFLoadStatus
        Dim sCurrentFile As String = ""

        Dim oARMap As ESRI.ArcGIS.PublisherControls.ARMap

        Try

            _LoadError = ""
            ' Haben wir denn bereits die datei geladen?
            If _PMFFile = PMFFile Then Return ePMFLoadStatus.IsLoaded

            If Not System.IO.File.Exists(PMFFile) Then
                _LoadError = "PMF File nicht vorhanden"
                Return ePMFLoadStatus.FileNotExists
            End If

            If Not AxArcReaderControl.CheckDocument(PMFFile) Then
                _LoadError = "PMF File konnte nicht geprüft werden"
                Return ePMFLoadStatus.FileNotChecked
            End If

            If AxArcReaderControl.DocumentFilename <> "" Then
                sCurrentFile = AxArcReaderControl.DocumentFilename
                AxArcReaderControl.UnloadDocument()

                ' Clearing _PMFFile here also makes sure that a recursive reload of sCurrentFile
                ' is not cut short by the same-file check above.
                _PMFFile = ""
                _PROJ4 = ""

            End If


            Try
                AxArcReaderControl.LoadDocument(PMFFile, "PMF_PASSWORD_PLACEHOLDER")
            Catch ex As Exception
                ' The previous document was already unloaded, so it is reloaded before the failure
                ' is reported. The error text is set after the recursive call, so that call's own
                ' reset of _LoadError does not erase it.
                If sCurrentFile <> "" Then
                    LoadPMFFile(sCurrentFile)
                End If
                _LoadError = ex.Message
                Return ePMFLoadStatus.FileLoadError
            End Try

            oARMap = AxArcReaderControl.CurrentView

            Dim lEPSG As Integer

            lEPSG = GetEPSG(oARMap.SpatialReferenceName, oARMap, PMFFile)

            ' Without a known EPSG code no PROJ4 string can be derived, so the new document is not
            ' kept: the previous document is restored, or the control is left empty.
            If lEPSG = -1 Then

                If sCurrentFile <> "" Then
                    LoadPMFFile(sCurrentFile)
                Else
                    _PMFFile = ""
                    AxArcReaderControl.UnloadDocument()
                End If

                _LoadError = "PROJ4 nicht gültig"
                Return ePMFLoadStatus.NotValidPROJ4
            Else
                With AxArcReaderControl
                    .TOCVisible = False
                    .ShowScrollbars(ESRI.ArcGIS.PublisherControls.esriARViewType.esriARViewTypePageLayout) = False
                End With

            End If

            ' The PROJ4 string is derived from the EPSG code through _Coords and becomes the
            ' target system for every later SetArea call.
            _Coords.EPSG = lEPSG
            _PROJ4 = _Coords.PROJ4String
            _PMFFile = PMFFile


            LoadPMFFile = ePMFLoadStatus.IsLoaded

        Catch ex As Exception
            If sCurrentFile <> "" Then
                LoadPMFFile(sCurrentFile)
            Else
                _PMFFile = ""
                AxArcReaderControl.UnloadDocument()
            End If

            _LoadError = ex.Message
            Return ePMFLoadStatus.UnknownError

        End Try

    End Function

    ''' <summary>
    ''' Binds the ArcReader runtime before creating the controls. If binding throws,
    ''' InitializeComponent is skipped and InitError holds the inner exception text when there is
    ''' one.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        Try
            _InitError = ""
            ESRI.ArcGIS.RuntimeManager.Bind(ESRI.ArcGIS.ProductCode.ArcReader)
            Call InitializeComponent()
        Catch ex As Exception
            If ex.InnerException IsNot Nothing Then
                _InitError = ex.InnerException.ToString
            Else
                _InitError = ex.ToString
            End If
        End Try


        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' The fields are stored before the control is resized, so a failed resize, whose exception is
    ''' swallowed, still leaves the requested size in effect for the Image check.
    ''' </summary>
    Public Sub SetSize(ByVal Width As Integer, ByVal Height As Integer)
        Try
            _PicWidth = Width
            _PicHeight = Height

            AxArcReaderControl.Width = _PicWidth
            AxArcReaderControl.Height = _PicHeight

        Catch ex As Exception
        End Try

    End Sub

    ReadOnly Property MaxExtent As DotSpatial.Data.Extent
        Get
            Dim oExtent() As Coordinate
            ' Read outside the Try, so a missing view throws to the caller. A failing
            ' GetFullExtent instead leaves an all-zero extent.
            Dim oARMap As ESRI.ArcGIS.PublisherControls.ARMap = AxArcReaderControl.CurrentView
            ReDim oExtent(0 To 2)
            oExtent(0) = New Coordinate
            oExtent(1) = New Coordinate
            oExtent(0).X = 0
            oExtent(0).Y = 0
            oExtent(1).X = 0
            oExtent(1).Y = 0

            Try

                oARMap.GetFullExtent(oExtent(0).X, oExtent(0).Y, oExtent(1).X, oExtent(1).Y)

            Catch ex As Exception
            End Try


            Return New DotSpatial.Data.Extent(oExtent(0).X, oExtent(0).Y, _
                                            oExtent(1).X, oExtent(1).Y)

        End Get
    End Property

    ''' <summary>
    ''' Returns False only if MaxExtent itself throws. A full-extent read that failed inside
    ''' MaxExtent still returns True, with all four bounds set to zero.
    ''' </summary>
    Public Function GetMaxExtent(ByRef xMin As Double, ByRef yMin As Double, _
                                 ByRef xMax As Double, ByRef yMax As Double) As Boolean


        Try

            Dim oExtent As DotSpatial.Data.Extent

            oExtent = MaxExtent
            xMin = oExtent.MinX
            yMin = oExtent.MinY
            xMax = oExtent.MaxX
            yMax = oExtent.MaxY
            Return True

        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Setzt das Kartenfenster auf den durch die Punkte oExtent beschriebenen Kartenausschnitt
    ''' aufgrund des in PROJ übergebenen Koordinatensystems
    ''' </summary>
    ''' <param name="Extent">Die beiden Ecken des neuen Kartenausschnitts (unten links => oben rechts)</param>
    ''' <param name="PROJ4">Das auf den Kartenausschnitt bezogene Koordinatensystem</param>
    ''' <returns>True bei Erfolg</returns>
    ''' <remarks>Wenn PROJ 4 leer bleibt wird das vorhandene Projektionssystem beibehalten</remarks>
    Public Function SetArea(ByVal Extent As DotSpatial.Data.Extent, _
                            ByVal PROJ4 As String) As Boolean
        Dim oExtent() As Coordinate
        Dim oWindow As ESRI.ArcGIS.PublisherControls.ARMap

        Dim oArea As DotSpatial.Data.Extent

        ReDim oExtent(0 To 2)

        Try

            ' Trim is called on the argument, so a Nothing PROJ4 throws and ends up in the outer
            ' Catch, which returns False.
            If PROJ4.Trim = "" Then PROJ4 = _PROJ4

            _Coords.PROJ4String = PROJ4

            oExtent(0) = New Coordinate(Extent.MinX, Extent.MinY)
            oExtent(1) = New Coordinate(Extent.MaxX, Extent.MaxY)

            ' Only the two corner points are reprojected, and only when the caller's system
            ' differs from the document's system.
            If Not _Coords.Compare(_PROJ4) = True Then
                _Proj.ProjectPoint(oExtent(0), _Coords.PROJ4String, _PROJ4)
                _Proj.ProjectPoint(oExtent(1), _Coords.PROJ4String, _PROJ4)
            End If

            oArea = New DotSpatial.Data.Extent(oExtent(0).X, oExtent(0).Y, _
                                               oExtent(1).X, oExtent(1).Y)
            ' Die Werte umrechnen
            UpdateRectToMap(oArea, _PicWidth, _PicHeight)


            Try
                oWindow = AxArcReaderControl.CurrentView
                oWindow.SetExtent(oArea.MinX, oArea.MinY, oArea.MaxX, oArea.MaxY)

            Catch ex As Exception
                ' A failure while applying the extent is shown to the user but does not change the
                ' result: the function still returns True.
                MessageBox.Show("Es ist ein Fehler aufgetreten: " & vbCrLf & vbCrLf & _
                                If(ex.InnerException, ex).ToString, "MultiBaseCS", MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End Try



            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class


''' <summary>
''' Exists only to reach the protected shared picture conversion methods of AxHost. The private
''' constructor keeps it from being instantiated.
''' </summary>
Friend Class AXHost
    Inherits System.Windows.Forms.AxHost

    Private Sub New()
        MyBase.New("")
    End Sub

    Shared Function ImageToPictureDisp(ByVal image As System.Drawing.Image) As stdole.IPictureDisp
        ' Used by GetImageVB6 to hand rendered images to COM callers.
        Return CType(System.Windows.Forms.AxHost.GetIPictureDispFromPicture(image), stdole.IPictureDisp)
    End Function

    Shared Function PictureDispToImage(ByVal pictureDisp As stdole.IPictureDisp) As System.Drawing.Image
        Return System.Windows.Forms.AxHost.GetPictureFromIPicture(pictureDisp)
    End Function
End Class
