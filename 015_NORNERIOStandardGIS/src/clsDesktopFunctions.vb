Imports System.Data.Common
Imports System.Data.SQLite
Imports System.Globalization
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS.Core
Imports NetTopologySuite.Geometries

''' <summary>
''' Shared helpers for building tile databases and for returning grid cells of one German state,
''' reprojected on request.
''' </summary>
Public Class clsDesktopFunctions

#Region " Fields "

    Private Shared ReadOnly _Func As New clsFunctions
    Private Shared _Proj As clsProjection = Nothing

#End Region ' Fields

#Region " Properties "

    ''' <summary>
    ''' Created on first access and then reused by every shared method of the class.
    ''' </summary>
    Private Shared ReadOnly Property Proj As clsProjection
        Get

            If _Proj Is Nothing Then
                _Proj = New clsProjection
            End If

            Return _Proj

        End Get
    End Property

#End Region ' Properties

    Public Shared Function GetGPSCoordinate() As Coordinate

        Return Nothing

    End Function

    ''' <summary>
    ''' Reads Foldername/zoom/column/row.* and writes every file with a numeric name as a PNG blob
    ''' into a new SQLite file with tiles and metadata tables. Any existing file of that name is
    ''' replaced. Returns False for empty names, a missing folder, a file that could not be deleted
    ''' or created, or a cancel. A cancelled run still keeps the tiles committed so far and still
    ''' writes metadata.
    ''' </summary>
    Public Shared Function CreateMapTilesDataBase(Foldername As String, Filename As String, Optional AppTitle As String = "Kacheldatenbank erstellen", Optional Owner As IWin32Window = Nothing) As Boolean

        ' Deklaration der Variablen
        Dim Verbindung As SQLiteConnection
        Dim Ordnerliste As DirectoryInfo
        Dim Unterordner As DirectoryInfo
        Dim Kachelordner As DirectoryInfo
        Dim DateiInfo As FileInfo
        Dim SqliteAnweisung As String = ""
        ' The first pass counts with exactly the same name filters as the import pass, so the
        ' progress maximum matches the number of PerformStep calls. Both loops must be changed
        ' together.
        Dim Stapel As Integer
        Dim ProgressTask As IProgressTask = Nothing
        Dim WurdeAbgebrochen As Boolean = False
        Dim ZoomStufe As Integer
        ' Holds the integer name of the second folder level, which is written as tile_column.
        Dim ZoomOrdner As Integer
        ' Holds the integer file name, which is written as tile_row after the TMS flip.
        Dim Kachelspalte As Integer
        Dim BildduGitter As Image = Nothing
        Dim Bildstrom As MemoryStream
        Dim Bilddatenfeld As Byte()
        ' -1 means no tile has been inserted yet; the metadata writer then omits minzoom, maxzoom,
        ' bounds and center. The Min/Max sentinels are overwritten by the first tile of each new
        ' finest level.
        Dim FeinsteStufe As Integer = -1
        ' These bounds are kept in the folder row numbering, before the TMS flip, because the
        ' corner conversions expect rows counted from the top.
        Dim MinX As Integer = Int32.MaxValue
        Dim MaxX As Integer = Int32.MinValue
        Dim MinY As Integer = Int32.MaxValue
        Dim MaxY As Integer = Int32.MinValue
        Dim Zaehler As Integer = 0

        ' Prüfen, ob notwendigen Parameter übergeben worden sind
        If Foldername.Trim = "" Then
            Return False
        ElseIf Filename.Trim = "" Then
            Return False
        ElseIf Not Directory.Exists(Foldername.Trim) Then
            Return False
        End If

        ' Falls eine Datei mit dieser Bezeichnung schon existiert, dann löschen
        If File.Exists(Filename.Trim) Then
            File.Delete(Filename.Trim)
        End If

        ' Prüfen, ob die Datei gelöscht worden ist
        If File.Exists(Filename.Trim) Then
            Return False
        End If

        ' Verbindung zur Datenbank erstellen und öffnen
        Verbindung = New SQLiteConnection($"Data Source={Filename};Version=3;")
        ' Opening creates the file, which the existence check below relies on.
        Verbindung.Open()

        ' Ausliefern der Ressourcen für Windows
        Application.DoEvents()

        ' Prüfen, ob die Datenbank erstellt worden ist
        If Not File.Exists(Filename.Trim) Then
            Verbindung.Close()
            Verbindung.Dispose()
            Return False
        End If

        ' Metatabelle anlegen
        ExecuteSqlite(Verbindung, "CREATE TABLE metadata (name text, value text)")

        ' Kacheltabelle anlegen
        ExecuteSqlite(Verbindung, "CREATE TABLE tiles (zoom_level integer, tile_column integer, tile_row integer, tile_data blob)")

        ' Index setzen
        ExecuteSqlite(Verbindung, "CREATE UNIQUE INDEX tile_index ON tiles (zoom_level, tile_column, tile_row)")

        ' Ordnerliste erstellen
        Ordnerliste = New DirectoryInfo(Foldername)

        ' Gesamtzahl der Bilder wird ermittelt
        For Each Unterordner In Ordnerliste.GetDirectories
            ' Prüfen, ob der Ordnernamen eine Zahl ist
            If Not clsGlobalFunctions.IsNumber(Unterordner.Name.Trim) Then
                ' Must match the filter of the import loop, otherwise the progress bar and the
                ' processed count drift apart.
                Continue For
            End If

            For Each Kachelordner In Unterordner.GetDirectories
                ' Prüfen, ob der Ordnernamen eine Zahl ist
                If Not clsGlobalFunctions.IsNumber(Kachelordner.Name.Trim) Then
                    Continue For
                End If

                For Each DateiInfo In Kachelordner.GetFiles
                    ' Prüfen, ob der Dateinamen eine Zahl ist
                    If Not clsGlobalFunctions.IsNumber(Path.GetFileNameWithoutExtension(DateiInfo.FullName.Trim)) Then
                        Continue For
                    End If

                    ' Erhöhen der Gesamtzahl
                    Stapel += 1

                Next

            Next

        Next

        ' Initialisieren des Fortschrittsformulars
        ProgressTask = ProgressService.Start(New clsProgressInfo With {
                                                  .AllowCancel = True,
                                                  .Title = AppTitle,
                                                  .InfoText = "Kacheldatenbank wird erstellt... Bitte warten...",
                                                  .MinValue = 0,
                                                  .MaxValue = Stapel,
                                                  .Value = 0,
                                                  .IsShowFooterText = True,
                                                  .FooterText = "",
                                                  .Increment = 1,
                                                  .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
                                                 })

        ' Transaktion starten
        Dim Transaktion = Verbindung.BeginTransaction()

        ' Verarbeten aller Ordner
        For Each Unterordner In Ordnerliste.GetDirectories

            ' Prüfen, ob der Ordnernamen eine Zahl ist
            If Not clsGlobalFunctions.IsNumber(Unterordner.Name.Trim) Then
                ' Ordner nicht verarbeiten
                Continue For
            Else
                ' Ganzzahlige Konvertierung des Namens des Zoomordners
                ZoomStufe = CInt(Unterordner.Name.Trim)
            End If

            ' Verarbeitung aller Kachelspaltenordner
            For Each Kachelordner In Unterordner.GetDirectories

                ' Prüfen, ob der Ordnernamen eine Zahl ist
                If Not clsGlobalFunctions.IsNumber(Kachelordner.Name.Trim) Then
                    ' Ordner nicht verarbeiten
                    Continue For
                Else
                    ' Ganzzahlige Konvertierung des Namens des Kachelspaltenordners
                    ZoomOrdner = CInt(Kachelordner.Name.Trim)
                End If

                ' Verarbeitung aller Kachelbilder innerhalb des Ordners
                For Each DateiInfo In Kachelordner.GetFiles

                    ' Prüfen, ob der Dateinamen eine Zahl ist
                    If Not clsGlobalFunctions.IsNumber(Path.GetFileNameWithoutExtension(DateiInfo.FullName.Trim)) Then
                        ' Datei nicht verarbeiten
                        Continue For
                    Else
                        ' Ganzzahlige Konvertierung des Dateinamens (Kachelzeile)
                        Kachelspalte = CInt(Path.GetFileNameWithoutExtension(DateiInfo.FullName.Trim))
                    End If

                    ' Prüfen, ob der Vorgang abgebrochen worden ist
                    If ProgressTask.IsCancelRequested Then
                        ' Abbruch merken
                        WurdeAbgebrochen = True
                        ' Verarbeitung abbrechen
                        Exit For
                    End If

                    ' Bild laden
                    Try
                        BildduGitter = Image.FromFile(DateiInfo.FullName.Trim)
                    Catch
                        BildduGitter = Nothing
                    End Try

                    ' Prüfen, ob das Bild geladen werden konnte
                    If BildduGitter Is Nothing Then
                        ' Advances progress for a skipped tile so the bar still reaches the
                        ' counted total.
                        ProgressTask.PerformStep()
                        Continue For
                    End If

                    ' Stream erstellen
                    Bildstrom = New MemoryStream

                    ' Bild in den Stream seriealisieren
                    BildduGitter.Save(Bildstrom, System.Drawing.Imaging.ImageFormat.Png)

                    ' Stream in ein Bytefeld wandeln
                    Bilddatenfeld = Bildstrom.ToArray

                    ' Bild wieder freisetzen
                    BildduGitter?.Dispose()
                    ' Disposing right after encoding releases the image and the lock
                    ' Image.FromFile holds on the source file, so only one tile image is held at a
                    ' time.
                    BildduGitter = Nothing

                    ' Sql zusammensetzen
                    SqliteAnweisung = "INSERT OR REPLACE INTO tiles (zoom_level,tile_column,tile_row,tile_data) VALUES (" & ZoomStufe & "," & ZoomOrdner & "," & TmsZeile(Kachelspalte, ZoomStufe) & ",@Data)"

                    ' Sql-Statement ausführen
                    Using Statement As New SQLiteCommand(SqliteAnweisung, Verbindung, Transaktion)
                        ' Only the blob is bound as a parameter; the three coordinates put into
                        ' the SQL text are integers parsed from names. INSERT OR REPLACE together
                        ' with the unique index on zoom, column and row keeps one row per tile,
                        ' the last file read winning.
                        Statement.Parameters.Add("@Data", DbType.Binary)
                        Statement.Parameters("@Data").Value = Bilddatenfeld
                        Statement.ExecuteNonQuery()
                    End Using

                    ' Grenzen für Metadaten vorbereiten
                    If ZoomStufe > FeinsteStufe Then
                        ' A higher zoom level resets all four bounds to this tile, and tiles of
                        ' lower levels are ignored. The bounds therefore describe the finest level
                        ' only. Example: tiles at zoom 10 and 12 give bounds from the zoom 12
                        ' tiles alone, whatever order the folders come in.
                        FeinsteStufe = ZoomStufe
                        MinX = ZoomOrdner
                        MaxX = ZoomOrdner
                        MinY = Kachelspalte
                        MaxY = Kachelspalte
                    ElseIf ZoomStufe = FeinsteStufe Then
                        If ZoomOrdner < MinX Then MinX = ZoomOrdner
                        If ZoomOrdner > MaxX Then MaxX = ZoomOrdner
                        If Kachelspalte < MinY Then MinY = Kachelspalte
                        If Kachelspalte > MaxY Then MaxY = Kachelspalte
                    End If

                    ' Ein Zähler für die erfolgreiche Einspielung
                    Zaehler += 1
                    ' Commits every 1000 inserted tiles and opens a fresh transaction, which
                    ' bounds the size of each transaction. Batches committed earlier stay in the
                    ' file even if a later tile throws. Example: 2500 tiles commit at 1000 and
                    ' 2000, and the last 500 are committed after the loops.
                    If Zaehler Mod 1000 = 0 Then
                        ' Wir schreiben ab und zu einmal.
                        Transaktion.Commit()
                        Transaktion = Verbindung.BeginTransaction()
                    End If

                    ' Prüfen, ob ein Fortschrittsformular vorhanden ist
                    If ProgressTask Is Nothing Then
                        Continue For
                    End If

                    ' Performstep ausführen
                    ProgressTask.PerformStep()

                Next

                ' Überprüfen, ob die Operation abgebrochen werden soll
                If WurdeAbgebrochen Then
                    ' The cancel flag is checked at each loop level so that a cancel leaves all
                    ' three nested loops.
                    Exit For

                End If

            Next

            ' Überprüfen, ob die Operation abgebrochen werden soll
            If WurdeAbgebrochen Then
                Exit For

            End If

        Next

        ' Commits the last partial batch, which also happens after a cancel.
        Transaktion.Commit()

        ' Bild wieder freisetzen
        BildduGitter?.Dispose()
        BildduGitter = Nothing

        ' Metadaten in die Datenbank schreiben
        SchreibeMbtilesMetadaten(Verbindung, Ordnerliste.Name, FeinsteStufe, MinX, MaxX, MinY, MaxY)

        ' Fortschrittsformular beenden
        If ProgressTask Is Nothing Then
        Else
            ProgressTask.Finish()
        End If

        ProgressTask = Nothing

        ' Datenbank schließen
        Verbindung.Close()
        ' Closing and disposing releases the file, so it can be opened by other programs
        ' afterwards.
        Verbindung.Dispose()

        ' Status zurückgeben
        Return Not WurdeAbgebrochen

    End Function

    Private Shared Sub ExecuteSqlite(Verbindung As SQLiteConnection, Anweisung As String)

        ' SQLite-Anweisung erstellen
        Using Befehl As New SQLiteCommand(Anweisung, Verbindung)

            Befehl.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Converts a row counted from the top, as in the folder tree, into a TMS row counted from the
    ''' bottom, which is how tile_row is stored. Example at zoom 3: 2^3 = 8 rows, so row 2 becomes 8
    ''' - 1 - 2 = 5. Row and zoom are not range-checked, so a row outside 0..2^zoom-1 yields a
    ''' negative or oversized value.
    ''' </summary>
    Private Shared Function TmsZeile(Y As Integer, Zoom As Integer) As Long

        ' TMS-Tilegrid ist unten links Null.
        Return CLng(Math.Pow(2, Zoom)) - 1 - Y

    End Function

    ''' <summary>
    ''' Writes name (the root folder name), format, type, version, description and a new guid on
    ''' every run. minzoom, maxzoom, bounds and center are added only when at least one tile was
    ''' inserted. The rows are inserted after the final commit, outside any transaction.
    ''' </summary>
    Private Shared Sub SchreibeMbtilesMetadaten(Verbindung As SQLiteConnection, Bezeichnung As String, FeinsteStufe As Integer, MinX As Integer, MaxX As Integer, MinY As Integer, MaxY As Integer)

        ' Metadaten vorbereiten
        Dim Metadaten As New List(Of KeyValuePair(Of String, String)) From {
            New KeyValuePair(Of String, String)("name", Bezeichnung),
            New KeyValuePair(Of String, String)("format", "png"),
            New KeyValuePair(Of String, String)("type", "baselayer"),
            New KeyValuePair(Of String, String)("version", "1.0"),
            New KeyValuePair(Of String, String)("description", "Erzeugt von MultiBaseCS"),
            New KeyValuePair(Of String, String)("guid", Guid.NewGuid.ToString)
        }

        ' Prüfen, ob Kacheln vorhanden sind
        If FeinsteStufe >= 0 Then
            ' Niedrigste Stufe bestimmen
            Dim GroebsteStufe As Integer = 0
            ' minzoom is read back from the table, because the import loop only tracks the highest
            ' level. At least one tile exists here, so MIN is not NULL in practice; the default
            ' stays 0 otherwise.
            Using Befehl As New SQLiteCommand("SELECT MIN(zoom_level) FROM tiles", Verbindung)
                Dim Ergebnis = Befehl.ExecuteScalar()
                If Ergebnis IsNot Nothing AndAlso Not Convert.IsDBNull(Ergebnis) Then
                    GroebsteStufe = CInt(Ergebnis)
                End If
            End Using

            ' Mindest- und Höchststufe eintragen
            Metadaten.Add(New KeyValuePair(Of String, String)("minzoom", GroebsteStufe.ToString(CultureInfo.InvariantCulture)))
            Metadaten.Add(New KeyValuePair(Of String, String)("maxzoom", FeinsteStufe.ToString(CultureInfo.InvariantCulture)))

            ' Rechteck in geographischer Form bestimmen
            Dim Westgrenze As Double = KachelZuLaenge(MinX, FeinsteStufe)
            ' Adding 1 takes the right edge of the last column. Example at zoom 2: MaxX 3 gives (4
            ' / 4) * 360 - 180 = 180.
            Dim Ostgrenze As Double = KachelZuLaenge(MaxX + 1, FeinsteStufe)
            ' MinY is the topmost tile row in the source row numbering, so Suedgrenze actually
            ' gets the northern edge and Nordgrenze the southern edge. The "bounds" string below
            ' therefore comes out as west,south,east,north. Example at zoom 1: row 0 gives about
            ' 85.051129 and row 2 (MaxY 1 + 1) gives about -85.051129.
            Dim Suedgrenze As Double = KachelZuBreite(MinY, FeinsteStufe)
            Dim Nordgrenze As Double = KachelZuBreite(MaxY + 1, FeinsteStufe)

            ' Begrenzungsrechteck hinzufügen
            Metadaten.Add(New KeyValuePair(Of String, String)("bounds", $"{AlsGrad(Westgrenze)},{AlsGrad(Nordgrenze)},{AlsGrad(Ostgrenze)},{AlsGrad(Suedgrenze)}"))

            ' Zentrum (feinste Zoomstufe) bestimmen
            Metadaten.Add(New KeyValuePair(Of String, String)("center", $"{AlsGrad((Westgrenze + Ostgrenze) / 2)},{AlsGrad((Suedgrenze + Nordgrenze) / 2)},{FeinsteStufe.ToString(CultureInfo.InvariantCulture)}"))

        End If

        ' Alle Metadaten eintragen 
        For Each Eintrag In Metadaten
            Using Befehl As New SQLiteCommand("INSERT INTO metadata (name, value) VALUES (@Name, @Wert)", Verbindung)
                Befehl.Parameters.Add("@Name", DbType.String).Value = Eintrag.Key
                Befehl.Parameters.Add("@Wert", DbType.String).Value = Eintrag.Value
                Befehl.ExecuteNonQuery()
            End Using
        Next

    End Sub

    ''' <summary>
    ''' Left edge longitude of column X. Example: X 1 at zoom 1 gives 1/2 * 360 - 180 = 0.
    ''' </summary>
    Private Shared Function KachelZuLaenge(X As Integer, Zoom As Integer) As Double
        ' Kachel-Ecke als Längengrad bestimmen
        Return (X / Math.Pow(2, Zoom)) * 360 - 180
    End Function

    Private Shared Function KachelZuBreite(Y As Integer, Zoom As Integer) As Double
        ' Kachel-Ecke als Breitengrad bestimmen
        Dim Z As Double = Math.PI - (2 * Math.PI * Y) / Math.Pow(2, Zoom)
        ' 0.5 * (e^Z - e^-Z) is sinh(Z), so this is lat = atan(sinh(pi - 2*pi*Y/2^zoom)) in
        ' degrees. Example: Y 0 at zoom 0 gives about 85.051129.
        Return 180 / Math.PI * Math.Atan(0.5 * (Math.Exp(Z) - Math.Exp(-Z)))
    End Function

    Private Shared Function AlsGrad(Wert As Double) As String
        ' Six decimals with the invariant culture always give a dot separator. Example: 180 gives
        ' "180.000000".
        Return Wert.ToString("F6", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Liefert einen Vektorsatz mit allen Rasterelementen des übergebenen 
    ''' TK25 Datensatzes.
    ''' </summary>
    ''' <param name="Bundesland">
    ''' Legt den Datensatz für das Bundesland fest.
    ''' </param>
    ''' <param name="PROJ4">
    ''' Enthält die PROJ4 definition in das das Raster zu projizieren ist.
    ''' </param>
    ''' <param name="RasterLenth">
    ''' Optional gibt diese Eigenschaft an, ob für jedes TK25 Raster die 
    ''' entsprechenden Unterrasterelemente zu liefern sind. 
    ''' 0 = Es wird nur ein Rasterelement pro TK25 Code erstellt.
    ''' 1 = Es werden alle Quadranten exportiert.
    ''' 2 = Es wird die Aufteilung in 16 Raster exportiert.
    ''' </param>
    ''' <param name="AddRasterSQL">
    ''' Gibt an, ob die Raster-Boundingbox sowie eine SQL-Query für die 
    ''' Rasterselektion erzeugt werden sollen. Hoher Speicherbedarf.
    ''' </param>
    ''' <returns>Nothing oder ein gefülllter Vektorsatz</returns>
    Public Shared Function GetTK25Features(Bundesland As Enums.eBundeslaender, PROJ4 As String, Optional RasterLenth As Integer = 0, Optional AddRasterSQL As Boolean = False) As Vektorsatz

        ' Ergebnis-Definition
        Dim RC As New Vektorsatz

        ' Geometrie und Vektorobjekt-Definition
        Dim GeoVektor As Geometry
        Dim Vektor As Vektorobjekt

        ' Ein Wert aus der TK25 Itemliste
        Dim Item As clsRasterItem

        ' Liste aller TK25-Unterrastercodes.
        Dim ChildValues As List(Of Integer)

        '  Variablen für Projektion
        Dim Quell As New clsCoordinateSystem(clsCoordinateSystems.Proj4_TK25)
        Dim Ziel As clsCoordinateSystem = Nothing
        ' Projection runs only when the requested PROJ4 differs from the TK25 source definition.
        Dim DoProject As Boolean = False

        ' Quellprojektion ermitteln
        If Not Quell.IsEqual(PROJ4) Then

            ' Projektion verwenden
            DoProject = True
            Ziel = New clsCoordinateSystem(PROJ4)

        End If

        ' Das Bundesland ermitteln
        Dim Land As New clsBundesland(Bundesland)

        ' 0 yields one polygon per sheet. Any other value takes the subdivided branch: 1 labels
        ' quadrants, and every other value stores the numeric cell code in a Raster column.
        If RasterLenth = 0 Then

            Try


                ' Erzeugen eines neuen Ergebnissatzes
                RC = New Vektorsatz

                ' Einrichten des Sachdatensatzes
                With RC

                    ' Einrichten der Spalten
                    .Sachdaten.Columns.Add("Name")
                    .Sachdaten.Columns.Add("Value")
                    If AddRasterSQL Then
                        .Sachdaten.Columns.Add("xMin", Type.GetType("System.Double"))
                        .Sachdaten.Columns.Add("yMin", Type.GetType("System.Double"))
                        .Sachdaten.Columns.Add("xMax", Type.GetType("System.Double"))
                        .Sachdaten.Columns.Add("yMax", Type.GetType("System.Double"))
                        .Sachdaten.Columns.Add("SQLQuery")
                    End If

                End With

                ' Schleife bauen
                For Each Code In Land.TK25RasterNums

                    ' Item holen
                    Item = _Func.GetTK25Item(Code)

                    ' Prüfen, ob das Item ermittelt werden konnte.
                    If Item Is Nothing Then Continue For

                    ' Geodaten kopieren
                    GeoVektor = CType(Item.Polygon, Geometry).Copy

                    ' Vektorobjekt erstellen
                    Vektor = RC.Hinzufuegen(GeoVektor)

                    ' Sachdaten eintragen
                    With Vektor

                        .Datenzeile("Name") = Item.Name
                        .Datenzeile("Value") = Item.Value

                        If AddRasterSQL Then

                            ' These values come from the geometry before the set is projected
                            ' below, so they are in the grid's source system even when a different
                            ' PROJ4 was passed.
                            .Datenzeile("xMin") = GeoVektor.EnvelopeInternal.MinX
                            .Datenzeile("yMin") = GeoVektor.EnvelopeInternal.MinY
                            .Datenzeile("xMax") = GeoVektor.EnvelopeInternal.MaxX
                            .Datenzeile("yMax") = GeoVektor.EnvelopeInternal.MaxY
                            ' ToString uses the current culture, so commas are replaced to keep a
                            ' dot decimal separator in the query text.
                            .Datenzeile("SQLQuery") = "(xWGS84 >= " & GeoVektor.EnvelopeInternal.MinX.ToString.Replace(",", ".") &
                                                                " AND yWGS84 >= " & GeoVektor.EnvelopeInternal.MinY.ToString.Replace(",", ".") &
                                                                " AND xWGS84 <= " & GeoVektor.EnvelopeInternal.MaxX.ToString.Replace(",", ".") &
                                                                " AND yWGS84 <= " & GeoVektor.EnvelopeInternal.MaxY.ToString.Replace(",", ".") & ")"

                        End If

                    End With

                Next

                ' Überprüfen, ob eine Projektion durchzuführen ist.
                If DoProject Then
                    ' Projects the whole set once, after all features and attribute rows exist.
                    Proj.ProjectFeatureSet(RC, Quell.EPSG, Ziel.EPSG)
                End If

                ' Ergebnis zurückgeben
                Return RC
            Catch
                ' Any exception discards the partly filled set and returns Nothing.
                Return Nothing
            End Try

        Else

            Try

                ' Erzeugen eines neuen Ergebnissatzes
                RC = New Vektorsatz

                ' Einrichten des Sachdatensatzes
                With RC

                    ' Einrichten der Spalten
                    .Sachdaten.Columns.Add("Name")
                    .Sachdaten.Columns.Add("Value")
                    If RasterLenth = 1 Then
                        .Sachdaten.Columns.Add("Quadrant")
                    Else
                        .Sachdaten.Columns.Add("Raster")
                    End If
                    If AddRasterSQL Then
                        .Sachdaten.Columns.Add("xMin", Type.GetType("System.Double"))
                        .Sachdaten.Columns.Add("yMin", Type.GetType("System.Double"))
                        .Sachdaten.Columns.Add("xMax", Type.GetType("System.Double"))
                        .Sachdaten.Columns.Add("yMax", Type.GetType("System.Double"))
                        .Sachdaten.Columns.Add("SQLQuery")
                    End If

                End With

                ' Schleife bauen
                For Each Code In Land.TK25RasterNums

                    ' Item holen
                    Item = _Func.GetTK25Item(Code)

                    ' Prüfen, ob das Item ermittelt werden konnte.
                    If Item Is Nothing Then Continue For

                    ' Die Unterrasterwerte ermitteln
                    ChildValues = _Func.GetAllRasterValues(RasterLenth)

                    ' Schleife über alle Quadranten
                    For Each Quadrant In ChildValues

                        ' Geodaten kopieren
                        GeoVektor = CType(Item.ChildPolygon(Quadrant), Geometry).Copy

                        ' Vektorobjekt erstellen
                        Vektor = RC.Hinzufuegen(GeoVektor)

                        ' Sachdaten eintragen
                        With Vektor

                            .Datenzeile("Name") = Item.Name
                            .Datenzeile("Value") = Item.Value
                            If RasterLenth = 1 Then
                                ' Codes 1 to 4 map to the labels below; any other code leaves
                                ' Quadrant empty.
                                Select Case Quadrant
                                    Case 1
                                        .Datenzeile("Quadrant") = "NW"
                                    Case 2
                                        .Datenzeile("Quadrant") = "NO"
                                    Case 3
                                        .Datenzeile("Quadrant") = "SW"
                                    Case 4
                                        .Datenzeile("Quadrant") = "SO"
                                End Select
                            Else
                                ' Stores the numeric sub-cell code unchanged.
                                .Datenzeile("Raster") = Quadrant
                            End If

                            If AddRasterSQL Then

                                .Datenzeile("xMin") = GeoVektor.EnvelopeInternal.MinX
                                .Datenzeile("yMin") = GeoVektor.EnvelopeInternal.MinY
                                .Datenzeile("xMax") = GeoVektor.EnvelopeInternal.MaxX
                                .Datenzeile("yMax") = GeoVektor.EnvelopeInternal.MaxY
                                .Datenzeile("SQLQuery") = "(xWGS84 >= " & GeoVektor.EnvelopeInternal.MinX.ToString.Replace(",", ".") &
                                    " AND yWGS84 >= " & GeoVektor.EnvelopeInternal.MinY.ToString.Replace(",", ".") &
                                    " AND xWGS84 <= " & GeoVektor.EnvelopeInternal.MaxX.ToString.Replace(",", ".") &
                                    " AND yWGS84 <= " & GeoVektor.EnvelopeInternal.MaxY.ToString.Replace(",", ".") & ")"

                            End If

                        End With

                    Next

                Next

                ' Überprüfen, ob eine Projektion durchzuführen ist.
                If DoProject Then
                    Proj.ProjectFeatureSet(RC, Quell.EPSG, Ziel.EPSG)
                End If

                ' Ergebnis zurückgeben
                Return RC
            Catch ex As Exception
                ' As in the single-sheet branch, any failure returns Nothing rather than a partial
                ' set.
                Return Nothing
            End Try

        End If

    End Function

    ''' <summary>
    ''' Liefert einen Vektorsatz mit allen LAEA Itemwerten
    ''' </summary>
    ''' <param name="Bundesland">
    ''' Bundesland
    ''' </param>
    ''' <param name="PROJ4">
    ''' Enthält die PROJ4 definition in das das Raster zu projizieren ist.
    ''' </param>
    ''' <returns>Nothing oder ein gefüllter Vektorsatz</returns>
    Public Shared Function GetLAEA10Features(Bundesland As Enums.eBundeslaender, PROJ4 As String) As Vektorsatz

        ' Ergebnis-Definition
        Dim RC As New Vektorsatz

        ' Geometrie und Vektorobjekt-Definition
        Dim GeoVektor As Geometry
        Dim Vektor As Vektorobjekt

        ' Ein Wert aus der LAEA Itemliste
        Dim Item As clsRasterItem

        '  Variablen für Projektion
        Dim Quell As New clsCoordinateSystem(clsCoordinateSystems.Proj4_LAEA)
        Dim Ziel As clsCoordinateSystem = Nothing
        Dim DoProject As Boolean = False

        ' Quellprojektion ermitteln
        If Not Quell.IsEqual(PROJ4) Then

            ' Projektion verwenden
            DoProject = True
            ' Unlike the TK25 variant, each geometry is projected on its own before it is added to
            ' the set.
            Ziel = New clsCoordinateSystem(PROJ4)

        End If

        ' Das Bundesland ermitteln
        Dim Land As New clsBundesland(Bundesland)

        Try

            ' Erzeugen eines neuen Ergebnissatzes
            RC = New Vektorsatz

            ' Einrichten des Sachdatensatzes
            With RC

                ' Einrichten der Spalten
                .Sachdaten.Columns.Add("Name")
                .Sachdaten.Columns.Add("Value")

            End With

            ' Schleife bauen
            For Each Code In Land.LAEA10CellCodes

                ' Item holen
                Item = _Func.GetLAEA10Item(Code)

                ' Prüfen, ob das Item ermittelt werden konnte.
                If Item Is Nothing Then Continue For

                ' Geodaten kopieren
                GeoVektor = CType(Item.Polygon, Geometry).Copy

                ' Geodaten Projektion prüfen
                If DoProject Then

                    ' Geometrie projizieren
                    Proj.ProjectGeometry(GeoVektor, Quell.EPSG, Ziel.EPSG)

                End If

                ' Vektorobjekt erstellen
                Vektor = RC.Hinzufuegen(GeoVektor)

                ' Sachdaten eintragen
                With Vektor

                    .Datenzeile("Name") = Item.Name
                    .Datenzeile("Value") = Item.Value

                End With

            Next

            ' Ergebnis zurückgeben
            Return RC
        Catch
            ' Any exception returns Nothing instead of the cells collected so far.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Liefert eine Itemliste aller LAEA Kodes für das übergebene Bundesland 
    ''' Neuer LAEA 10 Km² Typ.
    ''' </summary>
    ''' <param name="Bundesland">Bundesland</param>
    ''' <returns>Nothing oder eine Itemliste</returns>
    Public Shared Function GetLAEA10Items(Bundesland As Enums.eBundeslaender) As List(Of clsRasterItem)

        ' Ergebnis-Definition
        Dim RC As New List(Of clsRasterItem)

        ' Ein Wert aus der LAEA Itemliste
        Dim Item As clsRasterItem

        ' Das Bundesland ermitteln
        Dim Land As New clsBundesland(Bundesland)

        ' Schleife bauen
        For Each Code In Land.LAEA10CellCodes

            ' Item holen
            Item = _Func.GetLAEA10Item(Code)

            ' Prüfen, ob das Item ermittelt werden konnte.
            If Item Is Nothing Then Continue For

            ' Item hinzufügen
            RC.Add(Item)

        Next

        ' Ergebnis zurückgeben
        Return RC

    End Function

    ''' <summary>
    ''' Liefert eine Itemliste aller LAEA 1 Km² Kodes für das übergebene Bundesland.
    ''' </summary>
    ''' <param name="Bundesland">Bundesland</param>
    ''' <returns>Nothing oder eine Itemliste</returns>
    Public Shared Function GetLAEA1Items(Bundesland As Enums.eBundeslaender) As List(Of clsRasterItem)

        ' Ergebnis-Definition
        Dim RC As New List(Of clsRasterItem)

        ' Ein Wert aus der LAEA Itemliste
        Dim Item As clsRasterItem

        ' Das Bundesland ermitteln
        Dim Land As New clsBundesland(Bundesland)

        ' Schleife bauen
        For Each Code In Land.LAEA1CellCodes

            ' Item holen
            Item = _Func.GetLAEA1Item(Code)

            ' Prüfen, ob das Item ermittelt werden konnte.
            If Item Is Nothing Then Continue For

            ' Item hinzufügen
            RC.Add(Item)

        Next

        ' Ergebnis zurückgeben
        Return RC

    End Function

    ''' <summary>
    ''' Liefert eine Itemliste aller TK25 Kodes für das übergebene Bundesland.
    ''' </summary>
    ''' <param name="Bundesland">Bundesland</param>
    ''' <returns>Nothing oder eine Itemliste</returns>
    Public Shared Function GetTK25Items(Bundesland As Enums.eBundeslaender) As List(Of clsRasterItem)

        ' Ergebnis-Definition
        Dim RC As New List(Of clsRasterItem)

        ' Ein Wert aus der TK25 Itemliste
        Dim Item As clsRasterItem

        ' Das Bundesland ermitteln
        Dim Land As New clsBundesland(Bundesland)

        ' Schleife bauen
        For Each Code In Land.TK25RasterNums

            ' Item holen
            Item = _Func.GetTK25Item(Code)

            ' Prüfen, ob das Item ermittelt werden konnte.
            If Item Is Nothing Then Continue For

            ' Item hinzufügen
            RC.Add(Item)

        Next

        ' Ergebnis zurückgeben
        Return RC

    End Function

End Class
