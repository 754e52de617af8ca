' Keeps a catalog of georeferenced raster maps found under a base directory for one user, and
' composes map pictures from them. A scan (SaveImageDataToDatabase or SaveImageDataToXMLFile)
' opens each image through clsGeoRefImage and stores its origin, pixel size, ground resolution and
' EPSG code. These records go either to the tblUserMaps table of the given connection or to a
' rowset-style XML file. InitData loads the records back into a DotSpatial FeatureSet of WGS84
' footprint polygons, each tagged with a PROJ4 string; it runs on an explicit call or lazily
' through Count. SetSize and then SetArea choose the footprints touching a requested extent and
' the projection covering most of it. Reading Image then draws either the real images or only
' their outlines into a bitmap of the set size.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports System.Drawing.Imaging
Imports System.Drawing
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.GIS.clsFunctions


''' <summary>
''' The constructor used decides where the catalog lives: a connection that is not Nothing makes
''' InitData and the scan use the database, otherwise the XML file path is used.
''' </summary>
Public Class clsImageCatalog
    ''' <summary>
    ''' Geographic WGS84 definition in which footprint polygons and selection extents are held; each
    ''' reprojection is skipped when IsEqualData reports the source already matches it.
    ''' </summary>
    Private Const Proj4WGS As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs"

    Private _UserName As String = ""
    Private _Coords As New clsCoordinateSystems
    Private _Proj As New clsProjection
    ''' <summary>
    ''' Database connection passed straight to clsAccess calls; Nothing switches every persistence
    ''' path to the XML file.
    ''' </summary>
    Private _Connection As Object
    Private _XMLDataFile As String = ""
    Private _MapsBasisPath As String = ""
    ''' <summary>
    ''' One WGS84 footprint polygon per usable catalog row, with its attributes plus resolved EPSG
    ''' and PROJ4; stays Nothing until InitData succeeds.
    ''' </summary>
    Private _MapsFeatures As FeatureSet = Nothing
    Private _AppTitle As String = ""
    ''' <summary>
    ''' Projection chosen by SetArea as covering the largest share of the requested area; only
    ''' features carrying this exact PROJ4 string are drawn.
    ''' </summary>
    Private _PROJ4 As String = ""
    ''' <summary>
    ''' Output bitmap size in pixels, set by SetSize, which must happen before SetArea and Image so
    ''' that BAx, BAy and the bitmap have non-zero dimensions.
    ''' </summary>
    Private _PicWidth As Integer
    Private _PicHeight As Integer
    Private _PicExtent As Extent
    ''' <summary>
    ''' Footprints intersecting the last extent passed to SetArea; Image reads from this list.
    ''' </summary>
    Private _Features As List(Of IFeature)
    Private _Pictures As New Collection
    ''' <summary>
    ''' Bitmap handed out by Image; it belongs to the catalog and is disposed when Image is read
    ''' again, so callers must not keep using an earlier result.
    ''' </summary>
    Private _BitMap As Bitmap = Nothing
    ''' <summary>
    ''' Image opened per feature while drawing and disposed right after it is painted.
    ''' </summary>
    Private _GeoRefImage As clsGeoRefImage
    ''' <summary>
    ''' Up to this many selected footprints the real images are drawn; above it only gray outlines
    ''' are drawn, to avoid opening many large rasters.
    ''' </summary>
    Private _MaxImages As Integer = 4
    Private _InterpolationMode As Drawing2D.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
    Private _IsSearchInSubDirectorys As Boolean = True
    ''' <summary>
    ''' Set at the start of InitData so the load runs only once per instance, even when the user
    ''' declines a rescan or loading fails.
    ''' </summary>
    Private _IsInit As Boolean = False
    ''' <summary>
    ''' Becomes True after the first failed attempt to make white transparent, and from then on no
    ''' further images are tried.
    ''' </summary>
    Private _TransparentError As Boolean = False
    ''' <summary>
    ''' Image opened by SetImageData during a scan; the catalog owns it and disposes it before
    ''' loading the next one and in Dispose.
    ''' </summary>
    Private _ImageData As clsGeoRefImage = Nothing
    Private _FactoryClass As New clsGeometryFactory

    Private ReadOnly Property Factory As GeometryFactory
        Get
            Return _FactoryClass.Factory
        End Get
    End Property

    Public Property TransparentError As Boolean
        Get
            Return _TransparentError
        End Get
        Set(value As Boolean)
            _TransparentError = value
        End Set
    End Property

    Public Property IsSearchInSubDirectorys As Boolean
        Get
            Return _IsSearchInSubDirectorys
        End Get
        Set(value As Boolean)
            _IsSearchInSubDirectorys = value
        End Set
    End Property

    Public ReadOnly Property AppTitle As String
        Get
            Return _AppTitle
        End Get
    End Property

    Public ReadOnly Property UserName As String
        Get
            Return _UserName
        End Get
    End Property

    Public ReadOnly Property Connection As Object
        Get
            Return _Connection
        End Get
    End Property

    ''' <summary>
    ''' Triggers InitData on first use, so reading Count may show dialogs or start a directory scan;
    ''' returns 0 when no footprints could be built.
    ''' </summary>
    Public ReadOnly Property Count As Integer
        Get
            If _MapsFeatures Is Nothing Then
                Call InitData()
            End If
            If _MapsFeatures Is Nothing Then
                Return 0
            Else
                Return _MapsFeatures.Features.Count
            End If
        End Get
    End Property

    Public ReadOnly Property PROJ4 As String
        Get
            Return _PROJ4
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

    Public ReadOnly Property Extent As Extent
        Get
            Return _PicExtent
        End Get
    End Property

    ''' <summary>
    ''' Each read rebuilds the picture from the current selection and disposes the bitmap returned
    ''' by the previous read.
    ''' </summary>
    Public ReadOnly Property Image As Image
        Get
            Return GetImageFromFeatures()
        End Get
    End Property

    ''' <summary>
    ''' Ground units per pixel in X, derived from the extent set by SetArea and the width from
    ''' SetSize; 0 signals "not ready", and Image then returns Nothing.
    ''' </summary>
    Public ReadOnly Property BAx As Double
        Get
            If _PicExtent Is Nothing Then
                Return 0
            ElseIf _PicWidth = 0 Then
                Return 0
            Else
                Return (_PicExtent.MaxX - _PicExtent.MinX) / _PicWidth
            End If
        End Get
    End Property

    ''' <summary>
    ''' Ground units per pixel in Y, taken as MinY minus MaxY, so it is negative and pixel rows grow
    ''' as Y decreases.
    ''' </summary>
    Public ReadOnly Property BAy As Double
        Get
            If _PicExtent Is Nothing Then
                Return 0
            ElseIf _PicHeight = 0 Then
                Return 0
            Else
                ' Example: MaxY 5600000, MinY 5599000, height 500 gives (5599000 - 5600000) / 500
                ' = -2 units per pixel.
                Return (_PicExtent.MinY - _PicExtent.MaxY) / _PicHeight
            End If
        End Get
    End Property

    Public Property InterpolationMode As Drawing2D.InterpolationMode
        Set(value As Drawing2D.InterpolationMode)
            _InterpolationMode = value
        End Set
        Get
            Return _InterpolationMode
        End Get
    End Property

    Public Property MaxImages As Integer
        Set(value As Integer)
            _MaxImages = value
        End Set
        Get
            Return _MaxImages
        End Get
    End Property

    ''' <summary>
    ''' Database-backed catalog; the XML path is left empty, so every load and scan goes through the
    ''' connection.
    ''' </summary>
    Public Sub New(ByVal Connection As Object, ByVal UserName As String,
                   ByVal MapsBasisPath As String, ByVal AppTitle As String)

        _UserName = UserName
        _Connection = Connection
        _XMLDataFile = ""
        _MapsBasisPath = MapsBasisPath
        _AppTitle = AppTitle
    End Sub

    ''' <summary>
    ''' File-backed catalog; with no connection, InitData reads and the scan writes the given XML
    ''' file.
    ''' </summary>
    Public Sub New(ByVal XMLDataFile As String, ByVal UserName As String,
                   ByVal MapsBasisPath As String, ByVal AppTitle As String)

        _UserName = UserName
        _Connection = Nothing
        _XMLDataFile = XMLDataFile
        _MapsBasisPath = MapsBasisPath
        _AppTitle = AppTitle
    End Sub

    ''' <summary>
    ''' Releases only the image last opened by SetImageData during a scan.
    ''' </summary>
    Public Sub Dispose()
        If _ImageData Is Nothing = False Then
            _ImageData.Dispose()
        End If
        _ImageData = Nothing
    End Sub

    ''' <summary>
    ''' Replaces the current scan image: the previous one is disposed first, and Nothing is
    ''' returned, with _ImageData cleared, when the path no longer exists.
    ''' </summary>
    Private Function SetImageData(ByVal ImagePath As String) As clsGeoRefImage
        If _ImageData Is Nothing = False Then
            _ImageData.Dispose()
        End If
        _ImageData = Nothing
        If File.Exists(ImagePath) = False Then
            Return Nothing
        Else
            _ImageData = New clsGeoRefImage(ImagePath, 5000, False)
            Return _ImageData
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing when the base directory is missing, otherwise the accumulated FileInfo list,
    ''' which may be empty; each extension gets its own Search call on the same clsFileSearch, and
    ''' the results pile up in Files.
    ''' </summary>
    Private Function GetImageFiles() As ArrayList
        If Directory.Exists(_MapsBasisPath) = False Then
            Return Nothing
        Else
            Dim FileSearch As New clsFileSearch(_MapsBasisPath, "*.*", "*")
            Dim Dateien As ArrayList
            FileSearch.IsSearchInSubDirectorys = _IsSearchInSubDirectorys
            FileSearch.Search(New IO.DirectoryInfo(_MapsBasisPath), "*.jpg", Nothing)
            FileSearch.Search(New IO.DirectoryInfo(_MapsBasisPath), "*.png", Nothing)
            FileSearch.Search(New IO.DirectoryInfo(_MapsBasisPath), "*.tif", Nothing)
            FileSearch.Search(New IO.DirectoryInfo(_MapsBasisPath), "*.gif", Nothing)
            FileSearch.Search(New IO.DirectoryInfo(_MapsBasisPath), "*.sid", Nothing)
            FileSearch.Search(New IO.DirectoryInfo(_MapsBasisPath), "*.ecw", Nothing)
            FileSearch.Search(New IO.DirectoryInfo(_MapsBasisPath), "*.bmp", Nothing)
            Dateien = FileSearch.Files
            Return Dateien
        End If
    End Function

    ''' <summary>
    ''' Rescans the map directory and replaces the user's rows in tblUserMaps; returns False on an
    ''' empty directory or an unexpected error, True on completion or when the user cancels.
    ''' </summary>
    Public Function SaveImageDataToDatabase() As Boolean
        Dim SQL As New StringBuilder
        Dim DataManager As New clsAccess
        Dim NewID As Integer
        Dim Dateien As ArrayList
        Dim value As Integer = 0
        Dim Progress As New frmProgress(False)
        Dim EPSGCode As Integer

        Try
            Dateien = GetImageFiles()

            If Dateien Is Nothing Then
                MessageBox.Show("Es wurden keine Karten im angegebenen Verzeichnis gefunden.",
                                _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If Dateien.Count = 0 Then
                MessageBox.Show("Es wurden keine Karten im angegebenen Verzeichnis gefunden.",
                                _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If _Connection Is Nothing = False Then
                ' All existing rows for this user are removed before any file is read, so a
                ' cancelled scan leaves only the rows inserted before the cancel.
                DataManager.Execute(_Connection, "DELETE FROM tblUserMaps WHERE Username='" & Replace(_UserName, "'", "''") & "'", 0, Nothing, True)
                ' New IDs continue after the largest ID left in the whole table, which keeps them
                ' clear of other users' rows.
                NewID = CInt(DataManager.DMax(_Connection, "ID", "tblUserMaps", "", 0, Nothing, True))
            End If

            With Progress
                .Title = _AppTitle
                .InfoText = "Kartendaten werden einlesen... Bitte warten..."
                .MinValue = 0
                .MaxValue = Dateien.Count
                .Increment = 1
                .Value = 0
                .AllowCancel = True
                .Show()
            End With

            For Each RasterFile As FileInfo In Dateien
                ' The bar advances before the file is processed; cancel is checked once per file,
                ' and answering No resets the flag and continues.
                Progress.PerformStep()
                If Progress.IsCancelClicked = True Then
                    If MessageBox.Show("Möchten Sie das einlesen der Karten wirklich abbrechen?",
                                    _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Progress.HasFinished = True
                        Progress.CloseProgress()
                        Select Case value
                            Case 0
                                MessageBox.Show("Es wurden keine Karten im angegebenen Verzeichnis gefunden.",
                                _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case 1
                                MessageBox.Show("Es wurde eine Karte im angegebenen Verzeichnis gefunden.",
                                    _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("Es wurden " & value & " Karten im angegebenen Verzeichnis gefunden.",
                                    _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                        ' A cancel counts as success, and the message reports only the rows
                        ' inserted so far.
                        Return True
                    Else
                        Progress.IsCancelClicked = False
                    End If
                End If

                Call SetImageData(RasterFile.FullName)

                If _ImageData Is Nothing Then
                Else
                    ' Images that report no width or no EPSG code are skipped and never stored.
                    If _ImageData.Width = 0 Then
                        Continue For
                    End If

                    If _ImageData.EPSG = 0 Then
                        Continue For
                    End If

                    ' Maps the EPSG code to a small number for the Streifen column, 0 for any code
                    ' not listed; the full EPSG code goes into the last column.
                    Select Case _ImageData.EPSG
                        Case 31466
                            EPSGCode = 2
                        Case 31467
                            EPSGCode = 3
                        Case 31468
                            EPSGCode = 4
                        Case 31469
                            EPSGCode = 5
                        Case Else
                            EPSGCode = 0
                    End Select

                    SQL.Clear()
                    SQL.Append("INSERT INTO tblUserMaps " &
                               "(ID,Pfad,X,Y,PicWidth,PicHeight,BAx,BAy,Streifen,nX1,nY1,nX2,nY2,UserName,EPSG) VALUES (")

                    ' The ID is consumed even if the insert then fails, so a failed insert leaves
                    ' a gap in the IDs.
                    NewID += 1
                    SQL.Append(NewID & ",'" & Replace(RasterFile.FullName, "'", "''") & "'," & _
                               _ImageData.xLeft.ToString.Replace(",", ".") & "," & _
                               _ImageData.yTop.ToString.Replace(",", ".") & "," & _
                               _ImageData.Width & "," & _ImageData.Height & ",")
                    SQL.Append(_ImageData.BAx.ToString.Replace(",", ".") & "," & _
                               _ImageData.BAy.ToString.Replace(",", ".") & "," & _
                               EPSGCode & "," & _
                               _ImageData.xLeft.ToString.Replace(",", ".") & "," & _
                               _ImageData.yTop.ToString.Replace(",", ".") & "," & _
                               _ImageData.xRight.ToString.Replace(",", ".") & "," & _
                               _ImageData.yBottom.ToString.Replace(",", ".") & ",")
                    SQL.Append("'" & Replace(_UserName, "'", "''") & "'," & _ImageData.EPSG & ")")

                    ' Insert errors are swallowed per file; value counts only successful inserts,
                    ' and without a connection nothing is stored, so the count stays 0.
                    If _Connection Is Nothing = False Then
                        Try
                            DataManager.Execute(_Connection, SQL.ToString, 0, Nothing, True)
                            value += 1
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next

            Progress.HasFinished = True

            Select Case value
                Case 0
                    MessageBox.Show("Es wurden keine Karten im angegebenen Verzeichnis gefunden.",
                    _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 1
                    MessageBox.Show("Es wurde eine Karte im angegebenen Verzeichnis gefunden.",
                        _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Es wurden " & value & " Karten im angegebenen Verzeichnis gefunden.",
                        _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select

            ' Dialog counts reflect value (stored rows), not the number of files found.
            Return True
        Catch ex As Exception
            Progress.HasFinished = True
            MessageBox.Show("Das Einlesen der Karten-Parameter wurde mit einem Fehler abgebrochen." & vbNewLine & vbNewLine &
                            ex.Message,
                            _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        Finally


        End Try
    End Function

    ''' <summary>
    ''' Rescans the map directory and rewrites the XML catalog from scratch; returns False on a
    ''' missing path, an empty directory, an undeletable old file or an error, and True on
    ''' completion or cancel.
    ''' </summary>
    Public Function SaveImageDataToXMLFile() As Boolean
        Dim SQL As New StringBuilder
        Dim NewID As Integer = 0
        Dim DataManager As New clsAccess
        Dim Dateien As ArrayList
        Dim value As Integer = 0
        Dim Progress As New frmProgress(False)
        Dim xmlWriter As Xml.XmlTextWriter = Nothing

        Try
            ' The XML path is required here because this method is the catalog store whenever no
            ' connection was given.
            If _XMLDataFile.Trim = "" Then
                MessageBox.Show("In den Optionen wurde kein Pfad zur Karten-Parameter-Datei angegeben.",
                                _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            Dateien = GetImageFiles()

            If Dateien Is Nothing Then
                MessageBox.Show("Es wurden keine Karten im angegebenen Verzeichnis gefunden.",
                                _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If Dateien.Count = 0 Then
                MessageBox.Show("Es wurden keine Karten im angegebenen Verzeichnis gefunden.",
                                _AppTitle, MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                Return False
            End If

            ' The old file is deleted up front, so an error later leaves only a partially written
            ' file or none.
            If File.Exists(_XMLDataFile) = True Then
                File.Delete(_XMLDataFile)
                If File.Exists(_XMLDataFile) = True Then
                    MessageBox.Show("Die Karten-Parameter-Datei konnte nicht gelöscht werden.",
                                _AppTitle, MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If

            ' The file is written as UTF-16, and ReadXMLFile reads it back through XmlTextReader.
            Dim xmlenc As New System.Text.UnicodeEncoding()
            xmlWriter = New Xml.XmlTextWriter(_XMLDataFile, xmlenc)

            With xmlWriter
                .Formatting = Xml.Formatting.Indented
                .Indentation = 4

                .WriteStartDocument()
                ' Writes the xml / rs:data / rs:insert nesting that ReadXMLFile scans for z:row
                ' elements; three WriteEndElement calls must close it on every exit path.
                .WriteStartElement("xml")
                .WriteAttributeString("xmlns:rs", "xmlns:rs", "", "urn:schemas-microsoft-com:rowset")
                .WriteAttributeString("xmlns:z", "xmlns:z", "", "urn:schemas-microsoft-com:rowsetschema")
                .WriteStartElement("rs:data")
                .WriteStartElement("rs:insert")
            End With

            With Progress
                .Title = "Kartendaten einlesen... Bitte warten..."
                .MinValue = 0
                .MaxValue = Dateien.Count
                .Increment = 1
                .Value = 0
                .AllowCancel = True
                .Show()
            End With

            For Each RasterFile As FileInfo In Dateien
                Progress.PerformStep()
                If Progress.IsCancelClicked = True Then
                    If MessageBox.Show("Möchten Sie das einlesen der Karten wirklich abbrechen?",
                                    _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        ' On cancel the open elements are closed so the rows written so far still
                        ' form a readable file.
                        With xmlWriter
                            .WriteEndElement() ' Insert-Element schließen
                            .WriteEndElement() ' Data-Element schließen
                            .WriteEndElement() ' xml-Element schließen
                            .Close()
                        End With
                        Progress.HasFinished = True
                        Progress.CloseProgress()
                        Select Case value
                            Case 0
                                MessageBox.Show("Es wurden keine Karten im angegebenen Verzeichnis gefunden.",
                                _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case 1
                                MessageBox.Show("Es wurde eine Karte im angegebenen Verzeichnis gefunden.",
                                    _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("Es wurden " & value & " Karten im angegebenen Verzeichnis gefunden.",
                                    _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                        Return True
                    Else
                        Progress.IsCancelClicked = False
                    End If
                End If

                Call SetImageData(RasterFile.FullName)

                If _ImageData Is Nothing Then
                Else
                    If _ImageData.Width = 0 Then
                        Continue For
                    End If

                    If _ImageData.EPSG = 0 Then
                        Continue For
                    End If

                    ' IDs start at 1 and rise only for stored rows, so they have no gaps here,
                    ' unlike in the database scan.
                    NewID += 1
                    With xmlWriter
                        .WriteStartElement("z:row")
                        .WriteAttributeString("ID", NewID.ToString)
                        .WriteAttributeString("Pfad", RasterFile.FullName)
                        ' Decimal commas become dots here, and ReadXMLFile parses them with the
                        ' invariant culture.
                        .WriteAttributeString("X", _ImageData.xLeft.ToString.Replace(",", "."))
                        .WriteAttributeString("Y", _ImageData.yTop.ToString.Replace(",", "."))
                        .WriteAttributeString("PicWidth", _ImageData.Width.ToString)
                        .WriteAttributeString("PicHeight", _ImageData.Height.ToString)
                        .WriteAttributeString("BAx", _ImageData.BAx.ToString.Replace(",", "."))
                        .WriteAttributeString("BAy", _ImageData.BAy.ToString.Replace(",", "."))
                        .WriteAttributeString("EPSG", _ImageData.EPSG.ToString())
                        .WriteAttributeString("UserName", _UserName)
                        .WriteEndElement()
                        value += 1
                    End With

                End If
            Next

            With xmlWriter
                .WriteEndElement() ' Insert-Element schließen
                .WriteEndElement() ' Data-Element schließen
                .WriteEndElement() ' xml-Element schließen
                .Close()
            End With
            Progress.HasFinished = True

            Select Case value
                Case 0
                    MessageBox.Show("Es wurden keine Karten im angegebenen Verzeichnis gefunden.",
                    _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 1
                    MessageBox.Show("Es wurde eine Karte im angegebenen Verzeichnis gefunden.",
                        _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Es wurden " & value & " Karten im angegebenen Verzeichnis gefunden.",
                        _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select

            Return True
        Catch ex As Exception
            If xmlWriter Is Nothing = False Then
                xmlWriter.Close()
            End If
            Progress.HasFinished = True
            MessageBox.Show("Das Einlesen der Karten-Parameter wurde mit einem Fehler abgebrochen.",
                                _AppTitle, MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return False
        Finally


        End Try
    End Function

    ''' <summary>
    ''' Builds a typed table from every z:row element; returns Nothing when the file is missing or
    ''' any row fails to parse, and an empty table when no rows exist.
    ''' </summary>
    Private Function ReadXMLFile() As DataTable
        Dim DT As New DataTable
        Dim neueZeile As DataRow
        Dim sr As System.Xml.XmlTextReader = Nothing

        Try
            If File.Exists(_XMLDataFile) = False Then
                Return Nothing
            End If

            With DT
                .Columns.Add("ID", System.Type.GetType("System.Int32"))
                .Columns.Add("EPSG", System.Type.GetType("System.Int32"))
                .Columns.Add("Pfad", System.Type.GetType("System.String"))
                .Columns.Add("X", System.Type.GetType("System.Double"))
                .Columns.Add("Y", System.Type.GetType("System.Double"))
                .Columns.Add("PicWidth", System.Type.GetType("System.Int32"))
                .Columns.Add("PicHeight", System.Type.GetType("System.Int32"))
                .Columns.Add("BAx", System.Type.GetType("System.Double"))
                .Columns.Add("BAy", System.Type.GetType("System.Double"))
                .Columns.Add("UserName", System.Type.GetType("System.String"))
            End With

            sr = New System.Xml.XmlTextReader(_XMLDataFile)
            ' DTD processing is switched off, so a file with a document type declaration raises an
            ' error and ends in the Nothing result.
            sr.DtdProcessing = Xml.DtdProcessing.Prohibit
            With sr
                While .Read
                    Select Case .NodeType
                        Case Xml.XmlNodeType.Element
                            Select Case .Name
                                ' Attribute order does not matter because each value is stored by
                                ' column name; rows with other element names are ignored.
                                Case "z:row"
                                    neueZeile = DT.NewRow
                                    neueZeile("ID") = .GetAttribute("ID")
                                    neueZeile("UserName") = .GetAttribute("UserName")
                                    ' Dots written by SaveImageDataToXMLFile are parsed with the
                                    ' invariant culture before the value is stored in the Double
                                    ' column.
                                    neueZeile("BAy") = Double.Parse(.GetAttribute("BAy"), System.Globalization.CultureInfo.InvariantCulture)
                                    neueZeile("BAx") = Double.Parse(.GetAttribute("BAx"), System.Globalization.CultureInfo.InvariantCulture)
                                    ' Integer attributes are assigned as strings and converted by
                                    ' the Int32 columns; a missing or non-numeric value throws and
                                    ' the whole read returns Nothing.
                                    neueZeile("PicHeight") = .GetAttribute("PicHeight")
                                    neueZeile("PicWidth") = .GetAttribute("PicWidth")
                                    neueZeile("Y") = Double.Parse(.GetAttribute("Y"), System.Globalization.CultureInfo.InvariantCulture)
                                    neueZeile("X") = Double.Parse(.GetAttribute("X"), System.Globalization.CultureInfo.InvariantCulture)
                                    neueZeile("Pfad") = .GetAttribute("Pfad")
                                    neueZeile("EPSG") = .GetAttribute("EPSG")
                                    DT.Rows.Add(neueZeile)
                            End Select
                    End Select
                End While
                .Close()
            End With
            Return DT
        Catch ex As Exception
            If sr Is Nothing = False Then
                sr.Close()
            End If
            ' The reader is closed on failure as well, so the file is not left locked for a
            ' following rescan.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True whenever the file exists; any exception from the check yields False.
    ''' </summary>
    Private Function IsValidMapFile(ByVal FileName As String) As Boolean
        Try
            If File.Exists(FileName) = False Then
                Return False
            End If
            Dim Ext As String
            Ext = IO.Path.GetExtension(FileName)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds _MapsFeatures once from the database or the XML file; it offers a rescan when no rows
    ''' exist, and exits leaving _MapsFeatures Nothing when the user declines or nothing can be
    ''' shown.
    ''' </summary>
    Public Sub InitData()
        Dim DataManager As New clsAccess
        Dim DS As DataSet = Nothing
        Dim DT As DataTable = Nothing

        ' A second call does nothing, even after a failed or declined load; a new instance is
        ' needed to reload.
        If _IsInit = True Then
            Exit Sub
        End If

        Try
            _MapsFeatures = Nothing
            ' The flag is set before any dialog, so a reentrant call through Count during a rescan
            ' returns at once.
            _IsInit = True

            ' The connection takes precedence; the XML branch is reached whenever no connection
            ' was given, because _XMLDataFile starts out as an empty string rather than Nothing.
            If _Connection Is Nothing = False Then
                ' Lesen aus Datenbank:
                DS = DataManager.GetDataSet(_Connection,
                                                "SELECT * FROM tblUserMaps WHERE Username='" & Replace(_UserName, "'", "''") & "'", 0, False, Nothing, True, 0)
                If DS.Tables(0).Rows.Count = 0 Then
                    If MessageBox.Show("Es sind bisher keine Karten eingelesen worden." & vbNewLine & vbNewLine &
                            "Möchten Sie das Kartenverzeichnis jetzt neu einlesen?",
                                    _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Call SaveImageDataToDatabase()
                        DS = DataManager.GetDataSet(_Connection,
                                "SELECT * FROM tblUserMaps WHERE Username='" & Replace(_UserName, "'", "''") & "'", 0, False, Nothing, True, 0)
                        If DS.Tables(0).Rows.Count = 0 Then
                            MessageBox.Show("Es sind keine anzuzeigenden Karten vorhanden.",
                                            _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        Else
                            DT = DS.Tables(0)
                        End If
                    Else
                        Exit Sub
                    End If
                End If
                ' Reached both when rows existed at once and after a successful rescan; the check
                ' after it only repeats the one already made.
                DT = DS.Tables(0)
                If DS.Tables(0).Rows.Count = 0 Then
                    MessageBox.Show("Es sind keine anzuzeigenden Karten vorhanden.",
                                    _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            ElseIf _XMLDataFile Is Nothing = False Then
                ' Lesen aus XML-Datei
                DT = ReadXMLFile()
                ' A missing or unreadable file and an empty file both lead to the same rescan
                ' offer; after a rescan the table is read again without a further check.
                If DT Is Nothing Then
                    If MessageBox.Show("Es sind bisher keine Karten eingelesen worden." & vbNewLine & vbNewLine &
                            "Möchten Sie das Kartenverzeichnis jetzt neu einlesen?",
                                   _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Call SaveImageDataToXMLFile()
                        DT = ReadXMLFile()
                    Else
                        Exit Sub
                    End If
                Else
                    If DT.Rows.Count = 0 Then
                        If MessageBox.Show("Es sind bisher keine Karten eingelesen worden." & vbNewLine & vbNewLine &
                        "Möchten Sie das Kartenverzeichnis jetzt neu einlesen?",
                                       _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Call SaveImageDataToXMLFile()
                            DT = ReadXMLFile()
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' The attribute schema matches the catalog columns plus EPSG and PROJ4, which SetArea
            ' and Image later use to group and filter footprints.
            _MapsFeatures = New FeatureSet

            With _MapsFeatures
                .DataTable.Columns.Add("ID", System.Type.GetType("System.Int32"))
                .DataTable.Columns.Add("Pfad", System.Type.GetType("System.String"))
                .DataTable.Columns.Add("X", System.Type.GetType("System.Double"))
                .DataTable.Columns.Add("Y", System.Type.GetType("System.Double"))
                .DataTable.Columns.Add("PicWidth", System.Type.GetType("System.Int32"))
                .DataTable.Columns.Add("PicHeight", System.Type.GetType("System.Int32"))
                .DataTable.Columns.Add("BAx", System.Type.GetType("System.Double"))
                .DataTable.Columns.Add("BAy", System.Type.GetType("System.Double"))
                .DataTable.Columns.Add("UserName", System.Type.GetType("System.String"))
                .DataTable.Columns.Add("EPSG", System.Type.GetType("System.Int32"))
                .DataTable.Columns.Add("PROJ4", System.Type.GetType("System.String"))
            End With

            Dim BAx As Double
            Dim BAy As Double
            Dim X1 As Double
            Dim Y1 As Double
            Dim X2 As Double
            Dim Y2 As Double
            Dim EPSG As Integer

            ' Cleared so an old selection projection cannot survive a reload.
            _PROJ4 = ""
            For i As Integer = 0 To DT.Rows.Count - 1
                ' Rows whose image file no longer exists are skipped, so stale catalog entries
                ' never become footprints.
                If IsValidMapFile(NZ(DT.Rows(i).Item("Pfad"), "").ToString) = True Then
                    With _MapsFeatures
                        BAy = CDbl(NZ(DT.Rows(i).Item("BAy"), 0))
                        X1 = CDbl(NZ(DT.Rows(i).Item("X"), 0))
                        Y1 = CDbl(NZ(DT.Rows(i).Item("Y"), 0))
                        ' Corner X2/Y2 is the origin plus pixel count times resolution; for
                        ' example X 3500000, width 500, BAx 2 gives X2 3501000, and with BAy
                        ' negative Y2 lies below Y1.
                        X2 = X1 + CDbl(NZ(DT.Rows(i).Item("PicWidth"), 0)) * CDbl(NZ(DT.Rows(i).Item("BAx"), 0))
                        Y2 = Y1 + CDbl(NZ(DT.Rows(i).Item("PicHeight"), 0)) * BAy

                        ' Karten ohne gültiges EPSG-Code können NICHT ausgewertet werden.
                        ' Karte darf nicht leer sein.
                        If (X1 <> 0 Or Y1 <> 0) And X1 <> X2 And Y1 <> Y2 Then
                            EPSG = CInt(NZ(DT.Rows(i).Item("EPSG"), 0))
                            ' A row without an EPSG code gets one inferred from the mean of X1 and
                            ' X2 by million ranges; for example a mean of 3500500 falls between
                            ' 3000000 and 4000000 and gives 31467. Values outside all ranges, or
                            ' exactly on a boundary, stay 0, and the row is dropped.
                            If EPSG = 0 Then
                                If (X2 + X1) / 2 > 2000000 And (X2 + X1) / 2 < 3000000 Then
                                    EPSG = 31466
                                ElseIf (X2 + X1) / 2 > 3000000 And (X2 + X1) / 2 < 4000000 Then
                                    EPSG = 31467
                                ElseIf (X2 + X1) / 2 > 4000000 And (X2 + X1) / 2 < 5000000 Then
                                    EPSG = 31468
                                ElseIf (X2 + X1) / 2 > 5000000 And (X2 + X1) / 2 < 6000000 Then
                                    EPSG = 31469
                                End If
                            End If
                            If EPSG > 0 Then
                                ' Five corners form a closed ring (last equals first), which
                                ' CreatePolygon needs for a valid polygon.
                                Dim Points(4) As Coordinate

                                Points(0) = New Coordinate(X1, Y1)
                                Points(1) = New Coordinate(X2, Y1)
                                Points(2) = New Coordinate(X2, Y2)
                                Points(3) = New Coordinate(X1, Y2)
                                Points(4) = New Coordinate(X1, Y1)

                                ' Each corner is reprojected separately into WGS84, so footprints
                                ' from different projections can be selected together.
                                If _Coords.IsEqualData(Proj4WGS, _Coords.GetProj4String(EPSG)) = False Then
                                    _Proj.ProjectPoint(Points(0), _Coords.GetProj4String(EPSG), Proj4WGS)
                                    _Proj.ProjectPoint(Points(1), _Coords.GetProj4String(EPSG), Proj4WGS)
                                    _Proj.ProjectPoint(Points(2), _Coords.GetProj4String(EPSG), Proj4WGS)
                                    _Proj.ProjectPoint(Points(3), _Coords.GetProj4String(EPSG), Proj4WGS)
                                    _Proj.ProjectPoint(Points(4), _Coords.GetProj4String(EPSG), Proj4WGS)
                                End If

                                Dim NewFeature As IFeature

                                ' Attribute values are set on the new feature after it is added to
                                ' the set.
                                NewFeature = .AddFeature(Factory.CreatePolygon(Points))

                                With NewFeature
                                    .DataRow("ID") = NZ(DT.Rows(i).Item("ID"), 0)
                                    .DataRow("Pfad") = NZ(DT.Rows(i).Item("Pfad"), 0)
                                    .DataRow("X") = NZ(DT.Rows(i).Item("X"), 0)
                                    .DataRow("Y") = NZ(DT.Rows(i).Item("Y"), 0)
                                    .DataRow("PicWidth") = NZ(DT.Rows(i).Item("PicWidth"), 0)
                                    .DataRow("PicHeight") = NZ(DT.Rows(i).Item("PicHeight"), 0)
                                    .DataRow("BAx") = NZ(DT.Rows(i).Item("BAx"), 0)
                                    .DataRow("BAy") = NZ(DT.Rows(i).Item("BAy"), 0)
                                    .DataRow("UserName") = NZ(DT.Rows(i).Item("UserName"), 0)

                                    ' The resolved or inferred EPSG code is stored instead of the
                                    ' raw column, and its PROJ4 string becomes the grouping key.
                                    .DataRow("EPSG") = EPSG
                                    .DataRow("PROJ4") = _Coords.GetProj4String(EPSG)
                                End With
                            End If
                        End If
                    End With
                End If
            Next

            ' Refreshes the set's extent after the features have been added.
            _MapsFeatures.UpdateExtent()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sums, per PROJ4 key, the area each footprint shares with the extent rectangle, all in WGS84
    ''' degrees, and returns the key with the largest total; it returns an empty string when no area
    ''' is positive or on any error.
    ''' </summary>
    Private Function GetMaxAreaPROJ4(ByVal oFeatures As List(Of IFeature), _
                                     ByVal Extent As Extent) As String
        Dim PolyDic As New Dictionary(Of String, Double)
        Dim Polygon As Polygon
        Dim PROJ4 As String
        Dim Flaeche As Double
        Dim P1 As Polygon
        Dim myPoint(4) As Coordinate

        myPoint(0) = New Coordinate(Extent.MinX, Extent.MinY)
        myPoint(1) = New Coordinate(Extent.MaxX, Extent.MinY)
        myPoint(2) = New Coordinate(Extent.MaxX, Extent.MaxY)
        myPoint(3) = New Coordinate(Extent.MinX, Extent.MaxY)
        myPoint(4) = New Coordinate(Extent.MinX, Extent.MinY)

        ' The extent is turned into a closed rectangle polygon so NetTopologySuite can intersect
        ' it with each footprint.
        P1 = Factory.CreatePolygon(myPoint)

        Try
            For Each MapFeature As IFeature In oFeatures
                PROJ4 = MapFeature.DataRow("PROJ4").ToString

                Polygon = CType(MapFeature.Geometry, Polygon)

                ' Only the overlapping part counts, so a huge map barely touching the view weighs
                ' less than a small one inside it.
                Flaeche = Polygon.Intersection(P1).Area

                ' Example: footprints A 0.3 and A 0.2 plus B 0.4 give totals A 0.5 and B 0.4, so A
                ' is returned.
                If PolyDic.ContainsKey(PROJ4) = False Then
                    PolyDic.Add(PROJ4, Flaeche)
                Else
                    Flaeche = PolyDic.Item(PROJ4) + Flaeche
                    PolyDic.Remove(PROJ4)
                    PolyDic.Add(PROJ4, Flaeche)
                End If
            Next

            Flaeche = 0
            PROJ4 = ""

            ' Only a strictly larger total replaces the current best, so on a tie the key met
            ' first in the dictionary wins.
            For Each DicItem As KeyValuePair(Of String, Double) In PolyDic
                If DicItem.Value > Flaeche Then
                    Flaeche = DicItem.Value
                    PROJ4 = DicItem.Key
                End If
            Next

            Return PROJ4

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Selects the footprints for an extent given in PROJ4 and resets the picture extent into the
    ''' dominant map projection; returns False when nothing intersects, or on any error, including
    ''' InitData not having built _MapsFeatures.
    ''' </summary>
    Public Function SetArea(ByVal Extent As DotSpatial.Data.Extent, ByVal PROJ4 As String) As Boolean
        Dim myPoint(2) As Coordinate

        Try
            myPoint(0) = New Coordinate(Extent.MinX, Extent.MinY)
            myPoint(1) = New Coordinate(Extent.MaxX, Extent.MaxY)

            ' Only the two diagonal corners are reprojected, so the WGS84 selection box is the box
            ' spanned by those two points, not the reprojected outline of the whole extent.
            If _Coords.IsEqualData(Proj4WGS, PROJ4) = False Then
                _Proj.ProjectPoint(myPoint(0), PROJ4, Proj4WGS)
                _Proj.ProjectPoint(myPoint(1), PROJ4, Proj4WGS)
            End If

            Dim WGS84Ext As New DotSpatial.Data.Extent(myPoint(0).X, myPoint(0).Y, myPoint(1).X, myPoint(1).Y)

            ' The selection is kept in _Features even when it is empty, so Image then returns
            ' Nothing.
            _Features = _MapsFeatures.Select(WGS84Ext)

            If _Features.Count = 0 Then
                Return False
            End If

            ' From here on only footprints with this PROJ4 are drawn, so maps in other projections
            ' inside the view are left out.
            _PROJ4 = GetMaxAreaPROJ4(_Features, WGS84Ext)

            myPoint(0) = New Coordinate(Extent.MinX, Extent.MinY)
            myPoint(1) = New Coordinate(Extent.MaxX, Extent.MaxY)

            ' The caller's extent is rebuilt from scratch and taken from its own projection into
            ' the chosen one, which gives the pixel math in Image the map's own units.
            If _Coords.IsEqualData(_PROJ4, PROJ4) = False Then
                _Proj.ProjectPoint(myPoint(0), PROJ4, _PROJ4)
                _Proj.ProjectPoint(myPoint(1), PROJ4, _PROJ4)
            End If

            Dim MapExtent As New DotSpatial.Data.Extent(myPoint(0).X, myPoint(0).Y, myPoint(1).X, myPoint(1).Y)

            ' The map-projection extent is passed with the current pixel size to UpdateRectToMap
            ' before it becomes _PicExtent, from which BAx and BAy follow.
            Call UpdateRectToMap(MapExtent, _PicWidth, _PicHeight)
            _PicExtent = MapExtent

            Return True
        Catch ex As Exception
            ' A failure clears the selection so a later Image read returns Nothing instead of
            ' drawing stale footprints.
            If _Features Is Nothing = False Then
                _Features.Clear()
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Draws the selected footprints of the chosen projection into a fresh transparent bitmap of
    ''' SetSize's size; returns Nothing with no selection, no resolution, or any error.
    ''' </summary>
    Private Function GetImageFromFeatures() As Image
        Dim SX As Double
        Dim SY As Double
        Dim PicWidth As Integer
        Dim PicHeight As Integer
        Dim X2 As Integer
        Dim Y2 As Integer

        Dim WGS84(1) As Coordinate

        Try
            ' Projiziert die Eckpunkte!

            If _Features.Count = 0 Then
                Return Nothing
            End If
            ' Zero resolution means SetSize or SetArea has not supplied a size or extent, and
            ' dividing by it below would be meaningless.
            If BAx = 0 Then
                Return Nothing
            End If
            If BAy = 0 Then
                Return Nothing
            End If

            ' The previous bitmap is released before a new one is made, which is why callers must
            ' not hold on to an earlier Image.
            If _BitMap Is Nothing = False Then
                _BitMap.Dispose()
                GC.Collect()
            End If
            ' 32-bit ARGB keeps untouched pixels and whitened areas transparent so the picture can
            ' overlay other layers.
            _BitMap = New Bitmap(_PicWidth, _PicHeight, _
                                PixelFormat.Format32bppArgb)

            Dim gr As Graphics = Graphics.FromImage(_BitMap)
            gr.InterpolationMode = _InterpolationMode

            ' With few footprints the real rasters are painted; with more, only outlines, as set
            ' by MaxImages.
            If _Features.Count <= _MaxImages Then

                For Each MapFeature As IFeature In _Features
                    ' Footprints in other projections are skipped because their coordinates would
                    ' not line up with _PicExtent.
                    If MapFeature.DataRow("PROJ4").ToString = _PROJ4 Then

                        Dim File As String = MapFeature.DataRow("Pfad").ToString

                        If System.IO.File.Exists(File) Then
                            ' Placement comes from the image's own georeference, re-read from the
                            ' file, not from the stored catalog values.
                            _GeoRefImage = New clsGeoRefImage(File, 5000, False)
                            If _GeoRefImage Is Nothing = False Then

                                ' Transparenten Layer machen, wenn WHITE 
                                ' Code enthalten ist:
                                If _TransparentError = False Then
                                    ' After the first failure the flag makes every later image
                                    ' skip the transparency step.
                                    If _GeoRefImage.MakeColorTransparent(Color.White) = False Then
                                        _TransparentError = True
                                    End If
                                End If

                                ' Example: an image 1000 units wide with BAx 2 is drawn 500 pixels
                                ' wide; the height uses Abs because BAy is negative.
                                SX = _GeoRefImage.xRight - _GeoRefImage.xLeft
                                SY = _GeoRefImage.yTop - _GeoRefImage.yBottom

                                PicWidth = CInt(SX / BAx)
                                PicHeight = Math.Abs(CInt(SY / BAy))


                                ' Offset from the picture's top-left corner: xLeft 3500200 against
                                ' MinX 3500000 with BAx 2 gives X2 100; yTop 5599800 against MaxY
                                ' 5600000 with BAy -2 gives Y2 100.
                                SX = _GeoRefImage.xLeft - _PicExtent.MinX
                                SY = _GeoRefImage.yTop - _PicExtent.MaxY

                                X2 = CInt(SX / BAx)
                                Y2 = CInt(SY / BAy)


                                gr.DrawImage(_GeoRefImage.Image, X2, Y2, PicWidth, PicHeight)

                                ' Each raster is disposed right after drawing so only one is open
                                ' at a time.
                                _GeoRefImage.Dispose()

                            End If
                        End If
                    End If
                Next

            Else
                ' In outline mode no image files are opened; each footprint's WGS84 envelope
                ' stands in for the map.
                For Each MapFeature As IFeature In _Features
                    If MapFeature.DataRow("PROJ4").ToString = _PROJ4 Then
                        ' Only the maximum and minimum envelope corners are used, giving a pixel
                        ' rectangle rather than the exact projected shape.
                        WGS84(0) = New Coordinate(MapFeature.Geometry.Envelope.EnvelopeInternal.MaxX, _
                                                  MapFeature.Geometry.Envelope.EnvelopeInternal.MaxY)
                        WGS84(1) = New Coordinate(MapFeature.Geometry.Envelope.EnvelopeInternal.MinX, _
                                                  MapFeature.Geometry.Envelope.EnvelopeInternal.MinY)

                        ' The corners go back from WGS84 into the chosen projection, the same
                        ' units as _PicExtent, BAx and BAy.
                        If _Coords.IsEqualData(Proj4WGS, _PROJ4) = False Then
                            _Proj.ProjectPoint(WGS84(0), Proj4WGS, _PROJ4)
                            _Proj.ProjectPoint(WGS84(1), Proj4WGS, _PROJ4)
                        End If

                        SX = WGS84(0).X - WGS84(1).X
                        SY = WGS84(0).Y - WGS84(1).Y

                        ' Size and offset follow the same pixel math as the image branch, with the
                        ' top edge taken from the maximum Y corner.
                        PicWidth = CInt(SX / BAx)
                        PicHeight = Math.Abs(CInt(SY / BAy))

                        SX = WGS84(1).X - _PicExtent.MinX
                        SY = WGS84(0).Y - _PicExtent.MaxY

                        X2 = CInt(SX / BAx)
                        Y2 = CInt(SY / BAy)

                        Dim RectPoints(4) As System.Drawing.Point

                        RectPoints(0) = New System.Drawing.Point(X2, Y2)
                        RectPoints(1) = New System.Drawing.Point(X2 + PicWidth, Y2)
                        RectPoints(2) = New System.Drawing.Point(X2 + PicWidth, Y2 + PicHeight)
                        RectPoints(3) = New System.Drawing.Point(X2, Y2 + PicHeight)
                        RectPoints(4) = New System.Drawing.Point(X2, Y2)

                        ' An explicit closing point makes DrawPolygon trace all four sides of the
                        ' rectangle.
                        gr.DrawPolygon(Pens.Gray, RectPoints)

                    End If
                Next

            End If

            ' The Graphics object is released before the bitmap is returned, so all drawing is
            ' flushed into it.
            gr.Dispose()
            GC.Collect()

            ' Wenn ein Bild erstellt worden ist, 
            ' kann dieses jetzt zurückgegeben werden.
            Return _BitMap
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Only stores the size; BAx, BAy and the bitmap use it from the next SetArea and Image read
    ''' on, and SetArea also passes it to UpdateRectToMap.
    ''' </summary>
    Public Sub SetSize(ByVal Width As Integer, ByVal Height As Integer)
        Try
            _PicWidth = Width
            _PicHeight = Height
        Catch ex As Exception

        End Try
    End Sub

End Class
