' Reads observation records from an XML file and writes them into the database. StartImport checks
' the file, loads it into an XPath document and detects whether its elements carry a namespace. It
' then asks the user for an index range and a transaction mode, opens a progress window and hands
' control to ImportData. ImportData walks the selected Beobachtung elements in order and skips
' some records: those without a GUID, repeated GUIDs, trashed or deleted records and, unless
' overwriting is chosen, existing ones. It fills either a new bulk-import object or a reloaded
' existing record, field by field. Species, observers, origins, collections, points and raster
' cells are resolved by helper functions that cache their answers in dictionaries cleared at each
' start; the navigator, iterator, namespace prefix and state fields set by StartImport are what
' ImportData reads, and cancelling is a flag polled once per record.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' StartImport and ImportData share every field below, so one instance runs one import at a time,
''' and WorkState is the guard that refuses a second start while a run is active.
''' </summary>
Public Class clsImport_FlorWin

    ''' <summary>
    ''' MTB and MTBQ are nullable because a point outside every TK25 sheet has neither.
    ''' </summary>
    Private Structure udtKoodinateData
        ''' <summary>
        ''' xWGS84 and yWGS84 hold the resolved point in WGS84. Get_RasterData leaves both at 0 when
        ''' no TK25 sheet is found for the MTB, and the bulk path in ImportData treats a zero as no
        ''' usable point.
        ''' </summary>
        Dim xWGS84 As Double
        Dim yWGS84 As Double
        Dim MTB As Integer?
        Dim MTBQ As Integer?
        ''' <summary>
        ''' Raster is the cell text: in Get_RasterData the value passed in from the file, in
        ''' Get_KoordinateData the value computed for the point, and "" when the point lies outside
        ''' every sheet.
        ''' </summary>
        Dim Raster As String
        ''' <summary>
        ''' Only Get_RasterData sets ID_Toleranz. Data from Get_KoordinateData keeps the enum's
        ''' default value, and ImportData does not read the tolerance from that result.
        ''' </summary>
        Dim ID_Toleranz As BaseClasses.clsEnums.eToleranz
    End Structure

    ''' <summary>
    ''' Declared WithEvents so that _Progress_CancelClicked is attached to the window's cancel
    ''' button. It stays Nothing when ShowProgress is False, which is why every use in ImportData
    ''' checks for Nothing first.
    ''' </summary>
    Private WithEvents _Progress As frmProgress
    ''' <summary>
    ''' Trimmed by the FileName setter. StartImport checks that it exists before anything else is
    ''' read.
    ''' </summary>
    Private _FileName As String
    ''' <summary>
    ''' Used for the database, the GIS and projection helpers, the application title in message
    ''' boxes and the owner window of the progress form. StartImport reads it without a Nothing
    ''' check.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' ImportData creates a fresh instance for each run. It queues new observations through
    ''' Add_Beobachtung and writes them when Flush is called, both on cancel and after the loop.
    ''' </summary>
    Private _MultiImport As clsMultiImport = Nothing
    ''' <summary>
    ''' The range dialog in StartImport sets this to the opposite of its OnlyNew choice.
    ''' </summary>
    Private _OverwriteData As Boolean = True
    ''' <summary>
    ''' Trimmed by its setter and stamped on every observation stored by this run, on both the bulk
    ''' path and the overwrite path.
    ''' </summary>
    Private _GUID_User As String = ""
    ''' <summary>
    ''' Stamped on the observations and also on each observer, origin and collection record that the
    ''' lookup functions create.
    ''' </summary>
    Private _GUID_Import As String = ""
    ''' <summary>
    ''' Must be set before StartImport. When it is False no window is created and the progress
    ''' updates in ImportData are skipped.
    ''' </summary>
    Private _ShowProgress As Boolean = True

    ''' <summary>
    ''' GUIDs already handled in this run, used to skip repeats within the file.
    ''' </summary>
    Private _GUID_Daten_Import As New List(Of String)

    ''' <summary>
    ''' All mapping keys are lower-cased. A species value of 0 marks a name that was looked up and
    ''' not found.
    ''' </summary>
    Private _Mapping_Arten As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Maps the lower-cased observer name as read from the file to a GUID. The determiner field
    ''' uses the same lookup. The key stays the raw spelling even when the match or the new record
    ''' came from the optimized name, so that spelling skips both queries the next time.
    ''' </summary>
    Private _Mapping_Beobachter As New Dictionary(Of String, String)
    ''' <summary>
    ''' The origin map and the collection map below also keep GUIDs of records created during this
    ''' run. A name met again therefore resolves from memory and is not stored a second time.
    ''' </summary>
    Private _Mapping_Herkunft As New Dictionary(Of String, String)
    Private _Mapping_Sammlung As New Dictionary(Of String, String)
    ''' <summary>
    ''' The coordinate key is "X-Y-EPSG" with six decimals. The raster key is "MTB-Raster", for
    ''' example "5432-24".
    ''' </summary>
    Private _Mapping_Koordinate As New Dictionary(Of String, udtKoodinateData)
    Private _Mapping_Raster As New Dictionary(Of String, udtKoodinateData)

    ''' <summary>
    ''' Holds the whole file in memory. It is reset in StartImport and rebuilt from the reader
    ''' before the navigator is created.
    ''' </summary>
    Private _XmlPath As XPathDocument
    Private _XMLNavi As XPathNavigator
    ''' <summary>
    ''' StartImport positions this iterator with Select, and only ImportData advances it with
    ''' MoveNext. Once the loop has run through it, a new StartImport is needed to import again.
    ''' </summary>
    Private _XmlNI As XPathNodeIterator

    ''' <summary>
    ''' Registers the "x" prefix used by the namespaced XPath queries. It is passed to every
    ''' SelectSingleNode call, even when _NameSpace is empty.
    ''' </summary>
    Private _NameMrg As XmlNamespaceManager
    ''' <summary>
    ''' Either "" or "x:". Every child element name in ImportData is prefixed with it, so a file's
    ''' elements are all read either with or without the namespace.
    ''' </summary>
    Private _NameSpace As String = ""

    ''' <summary>
    ''' NoImport means idle. ImportData sets InProgress, and the cancel handler sets
    ''' CancelQuestioned, which the loop checks before each record.
    ''' </summary>
    Private _WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport
    Private _CancelQuery As Boolean = False

    Private _ImportErrors As New List(Of clsLogItem)
    ''' <summary>
    ''' Carries the index range, the counts, the transaction choice and the per-record progress
    ''' (WorkStep) between StartImport and ImportData.
    ''' </summary>
    Private _ImportState As New clsImportStat

    ''' <summary>
    ''' Raised at the end of ImportData when the loop finished without a cancel being seen inside
    ''' it. The progress window is already closed by then.
    ''' </summary>
    Public Event WorkDone()
    ''' <summary>
    ''' Raised from inside the loop after the queued bulk records were flushed and the progress
    ''' window was closed.
    ''' </summary>
    Public Event WorkCanceled()

    Public Property ShowProgress() As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(ByVal value As Boolean)
            _ShowProgress = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the list object itself, so the caller sees any entries added to it later.
    ''' </summary>
    Public ReadOnly Property ImportErrors() As List(Of clsLogItem)
        Get
            Return _ImportErrors
        End Get
    End Property

    Public ReadOnly Property ImportStat() As clsImportStat
        Get
            Return _ImportState
        End Get
    End Property

    ''' <summary>
    ''' The setter trims the value, so leading or trailing spaces never reach the stored records.
    ''' </summary>
    Public Property GUID_User() As String
        Get
            Return _GUID_User
        End Get
        Set(ByVal value As String)
            _GUID_User = value.Trim
        End Set
    End Property

    Public Property GUID_Import() As String
        Get
            Return _GUID_Import
        End Get
        Set(ByVal value As String)
            _GUID_Import = value.Trim
        End Set
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' When the range dialog in StartImport is confirmed, it replaces any value set here, so a
    ''' value set beforehand only lasts if that dialog is not shown.
    ''' </summary>
    Public Property OverwriteData() As Boolean
        Get
            Return _OverwriteData
        End Get
        Set(ByVal value As Boolean)
            _OverwriteData = value
        End Set
    End Property

    ''' <summary>
    ''' Trimmed on assignment. StartImport tests this exact path with File.Exists.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' The setter is public, so a caller can also request CancelQuestioned, which the loop honours
    ''' before the next record. Any value other than NoImport makes StartImport refuse to start.
    ''' </summary>
    Public Property WorkState() As clsEnums.eImportState
        Get
            Return _WorkState
        End Get
        Set(ByVal value As clsEnums.eImportState)
            _WorkState = value
        End Set
    End Property

    ''' <summary>
    ''' Comes from the import state. It is valid only after StartImport has set it and is used as
    ''' the maximum of the progress window.
    ''' </summary>
    Public ReadOnly Property NumToWork() As Integer
        Get
            Return _ImportState.NumToWork
        End Get
    End Property

    ''' <summary>
    ''' Read after each WorkStep to move the progress bar, so skipped records count towards it as
    ''' well.
    ''' </summary>
    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return _ImportState.NumDone
        End Get
    End Property

    ''' <summary>
    ''' Liest die Importdaten aus der Datenquelle und importiert
    ''' diese in die multibase-Datenbank
    ''' </summary>
    ''' <returns>clsEnums.eImportResult</returns>
    Public Function StartImport() As clsEnums.eImportResult

        ' Errors from any step, including those raised by ImportData, are wrapped in one German
        ' message and rethrown. A missing file or a file with no records instead shows a message
        ' box and returns Cancel.
        Try
            ' An import that is running or waiting to cancel refuses a new start. ImportData sets
            ' NoImport again on every way out it takes through WorkDone, WorkCanceled or an error.
            If (_WorkState <> clsEnums.eImportState.NoImport) Then Return clsEnums.eImportResult.Cancel
            _XmlPath = Nothing

            ' The existence check comes before the caches are cleared, so a failed start leaves
            ' the previous run's mappings in place.
            If System.IO.File.Exists(_FileName) = False Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die angegebene Importdatei ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return clsEnums.eImportResult.Cancel
            End If
            '-------------------------------------------------
            _Mapping_Arten.Clear()
            _Mapping_Beobachter.Clear()
            _Mapping_Herkunft.Clear()
            _Mapping_Sammlung.Clear()
            _Mapping_Koordinate.Clear()
            _Mapping_Raster.Clear()
            _GUID_Daten_Import.Clear()
            '-------------------------------------------------
            Dim Settings As New XmlReaderSettings
            ' DTDs are parsed, but with no resolver no external DTD or entity is fetched.
            Settings.DtdProcessing = DtdProcessing.Parse
            Settings.XmlResolver = Nothing
            ' XPathDocument reads the whole document during construction, so the reader can be
            ' disposed here while the navigator stays usable.
            Using Reader As XmlReader = XmlReader.Create(_FileName, Settings)
                _XmlPath = New XPathDocument(Reader)
            End Using
            _XMLNavi = _XmlPath.CreateNavigator
            _NameMrg = New XmlNamespaceManager(_XMLNavi.NameTable)
            ' The "x" prefix is bound to the schema namespace used by namespaced files. The
            ' fallback query below only finds elements in exactly that namespace.
            _NameMrg.AddNamespace("x", "https://static.multibasecs.de/Florwin/XML/v1.2/schema.xsd")

            ' The queries below start with "//", so they search the whole document from the root
            ' for Beobachtung elements at any depth.
            _XMLNavi.MoveToRoot()
            _NameSpace = ""

            ' Files without a namespace match first. Only if nothing is found is the "x" prefix
            ' tried, and _NameSpace then prefixes every child lookup below.
            _XmlNI = _XMLNavi.Select("//Beobachtung", _NameMrg)
            ' Count on the iterator does not move it, so ImportData's first MoveNext still lands
            ' on the first matching element.
            Dim NumToWork As Integer = _XmlNI.Count

            If (NumToWork = 0) Then
                _NameSpace = "x:"
                _XmlNI = _XMLNavi.Select("//x:Beobachtung", _NameMrg)
                NumToWork = _XmlNI.Count
            End If
            '-------------------------------------------------
            _ImportState.IndexDaten_Max = _XmlNI.Count - 1
            _ImportState.IndexDaten_Current = 0
            _ImportState.IndexDaten_Start = 0
            _ImportState.IndexDaten_End = _ImportState.IndexDaten_Max

            If (NumToWork = 0) Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Es sind keine Daten zum Importieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return clsEnums.eImportResult.Cancel
            End If

            ' Nutzende Transaktion oder mit Zwischenspeichern
            _ImportState.UseTransaction = _App.Database.HasTransaction

            ' The dialog receives the highest index and returns a start, an end, the transaction
            ' choice and the OnlyNew flag.
            Dim Dlg As New frmXMLSplitter()
            With Dlg
                .MaxIndex = _ImportState.IndexDaten_Max
                .OnlyNewEnabled = True
                ' OnlyNew starts checked, so existing edited records are kept unless the user
                ' clears it.
                .OnlyNew = True
                If (.ShowDialog = DialogResult.OK) Then
                    _ImportState.IndexDaten_Start = .Index_Start
                    _ImportState.IndexDaten_End = .Index_Ende
                    ' Only the end is clamped. For example, an end of 500 with 250 elements
                    ' becomes 249.
                    If (_ImportState.IndexDaten_End > _ImportState.IndexDaten_Max) Then _ImportState.IndexDaten_End = _ImportState.IndexDaten_Max
                    _ImportState.UseTransaction = .UseTransaktion
                    _OverwriteData = Not (.OnlyNew)
                    ' An inclusive range is used: start 100 and end 199 give 100 records to work.
                    NumToWork = _ImportState.IndexDaten_End - _ImportState.IndexDaten_Start + 1
                Else
                    ' Cancelling the range dialog rolls back a transaction already open on the
                    ' database before returning.
                    If (_App.Database.HasTransaction) Then _App.Database.RollbackTransaction()
                    Return clsEnums.eImportResult.Cancel
                End If
            End With
            ' The dialog's values have all been copied into the import state by this point.
            Dlg = Nothing

            ' Exclusive Transaktion prüfen...
            If (_App.Database.HasTransaction = False And _ImportState.UseTransaction = True) Then _App.Database.BeginTransaction()

            ' This must come before the progress window reads Me.NumToWork as its maximum.
            _ImportState.NumToWork = NumToWork

            If (_ShowProgress = True) Then
                _Progress = New frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    ' This reads the property rather than the local variable, which is why the
                    ' assignment above has to come first.
                    .MaxValue = Me.NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "FlorWIN-Daten werden importiert... Bitte warten..."
                    ' Show with an owner opens the window without blocking, so the code goes on
                    ' into ImportData. Refresh paints it before the loop starts.
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With
            End If

            ' ImportData runs synchronously. By the time it returns, WorkDone or WorkCanceled has
            ' already been raised, or an exception has been thrown.
            Call ImportData()
            ' Successful is returned also when the user cancelled during the loop; that case is
            ' reported only through WorkCanceled.
            Return clsEnums.eImportResult.Successful

        Catch ex As Exception
            Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Examples: 0 and 9999995 give False, 9999999 and 1234 give True. Callers pass only a positive
    ''' ID from the file or a result of Get_ID_Art.
    ''' </summary>
    Private Function IsValid_IDArt(ByVal ID_Art As Integer) As Boolean

        ' 0 and IDs from 9999991 to 9999998 count as no species, so the names are used instead.
        If (ID_Art = 0) Then Return False
        If (ID_Art > 9999990 And ID_Art < 9999999) Then Return False

        Return True
    End Function

    ''' <summary>
    ''' The search order is: cache by scientific name, cache by German name, database by German
    ''' name, then database by scientific name. The database searches look among plants first and
    ''' fungi second. A hit is cached under the name that matched. For example, an unknown German
    ''' name with a known scientific name is cached only under the lower-cased scientific name.
    ''' </summary>
    Private Function Get_ID_Art(ByVal sArtDeutsch As String, ByVal sArtWissenschaftlich As String) As Integer

        ' One species object serves all four lookups, and its ID_Art is read only right after the
        ' lookup that succeeded.
        Dim Art As New clsArt(_App)

        Try
            '-----------------------------------------------------------------------------------
            If (_Mapping_Arten.ContainsKey(sArtWissenschaftlich.Trim.ToLower)) Then Return _Mapping_Arten.Item(sArtWissenschaftlich.Trim.ToLower)
            If (_Mapping_Arten.ContainsKey(sArtDeutsch.Trim.ToLower)) Then Return _Mapping_Arten.Item(sArtDeutsch.Trim.ToLower)
            '-----------------------------------------------------------------------------------
            If (Art.ArtFromString(sArtDeutsch, BaseClasses.clsEnums.eKategorie.Pflanzen, False) = True) Then
                If (_Mapping_Arten.ContainsKey(sArtDeutsch.Trim.ToLower) = False) Then _Mapping_Arten.Add(sArtDeutsch.Trim.ToLower, Art.ID_Art)
                Return Art.ID_Art
            End If
            If (Art.ArtFromString(sArtDeutsch, BaseClasses.clsEnums.eKategorie.Pilze, False) = True) Then
                If (_Mapping_Arten.ContainsKey(sArtDeutsch.Trim.ToLower) = False) Then _Mapping_Arten.Add(sArtDeutsch.Trim.ToLower, Art.ID_Art)
                Return Art.ID_Art
            End If
            '-----------------------------------------------------------------------------------
            If (Art.ArtFromString(sArtWissenschaftlich, BaseClasses.clsEnums.eKategorie.Pflanzen, False) = True) Then
                If (_Mapping_Arten.ContainsKey(sArtWissenschaftlich.Trim.ToLower) = False) Then _Mapping_Arten.Add(sArtWissenschaftlich.Trim.ToLower, Art.ID_Art)
                Return Art.ID_Art
            End If
            If (Art.ArtFromString(sArtWissenschaftlich, BaseClasses.clsEnums.eKategorie.Pilze, False) = True) Then
                If (_Mapping_Arten.ContainsKey(sArtWissenschaftlich.Trim.ToLower) = False) Then _Mapping_Arten.Add(sArtWissenschaftlich.Trim.ToLower, Art.ID_Art)
                Return Art.ID_Art
            End If
            '-----------------------------------------------------------------------------------
            If (sArtWissenschaftlich.Trim <> "") Then
                _Mapping_Arten.Add(sArtWissenschaftlich.Trim.ToLower, 0)
            ElseIf (sArtDeutsch.Trim <> "") Then
                _Mapping_Arten.Add(sArtDeutsch.Trim.ToLower, 0)
            End If
            '-----------------------------------------------------------------------------------
            Return 0
            '-----------------------------------------------------------------------------------
        Catch ex As Exception
            Throw New Exception("Die Art konnte nicht ermittelt werden.", ex)
        End Try
    End Function

    ''' <summary>
    ''' The cache key is the name lower-cased but untrimmed, while the query trims it. ImportData
    ''' passes names that are already trimmed, so the two agree.
    ''' </summary>
    Private Function Get_GUID_Sammlung(ByVal sSammlung As String) As String

        Try
            '-----------------------------------------------------------------------------------
            If (_Mapping_Sammlung.ContainsKey(sSammlung.ToLower)) Then Return _Mapping_Sammlung.Item(sSammlung.ToLower)

            Dim sGUID As String
            ' On Access both sides are upper-cased, so the match ignores case. On other systems
            ' the comparison is left to the database's own rules.
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess, Standard.BaseClasses.Enums.eDBMS.eAccess
                    ' Single quotes are doubled to keep the name inside the SQL string literal.
                    sGUID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Sammlung", "tblSammlung", "LTRIM(RTRIM(UPPER(Sammlung))) LIKE UPPER('" & sSammlung.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    sGUID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Sammlung", "tblSammlung", "LTRIM(RTRIM(Sammlung)) LIKE '" & sSammlung.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            End Select
            ' Only a value accepted by IsGUID counts as a match. Anything else leads to a new
            ' collection record.
            If (IsGUID(sGUID) = True) Then
                _Mapping_Sammlung.Add(sSammlung.ToLower, sGUID)
                Return sGUID
            End If
            '-----------------------------------------------------------------------------------
            Dim Sammlung As New clsSammlung(_App)
            With Sammlung
                .GUID_Import = GUID_Import
                .Sammlung = sSammlung
                .Store(False)
            End With
            _Mapping_Sammlung.Add(sSammlung.ToLower, Sammlung.GUID_Sammlung)
            Return Sammlung.GUID_Sammlung
            '-----------------------------------------------------------------------------------
        Catch ex As Exception
            Throw New Exception("Die Sammlung konnte nicht ermittelt werden.", ex)
        End Try
    End Function

    ''' <summary>
    ''' The result holds a point, MTB, quadrant, raster and tolerance derived only from the sheet
    ''' number and raster text. For example, MTB 5432 with raster "24" gives the key "5432-24", MTBQ
    ''' 2, the centre of that cell in WGS84 and Raster_4tel_Quadrant.
    ''' </summary>
    Private Function Get_RasterData(ByVal MTB As Integer, ByVal Raster As String) As udtKoodinateData

        Try
            '-----------------------------------------------------------------------------------
            Dim Key As String = MTB & "-" & Raster.Trim
            ' A failed sheet lookup is cached too, with zero coordinates, so it is not repeated.
            If (_Mapping_Raster.ContainsKey(Key)) Then Return _Mapping_Raster.Item(Key)

            Dim Data As New udtKoodinateData
            Data.MTB = MTB
            Data.Raster = Raster
            ' A numeric raster gives the quadrant from its first digit: "243" gives MTBQ 2.
            If (IsNumber(Raster) = True) Then Data.MTBQ = Raster.Substring(0, 1)
            Data.xWGS84 = 0
            Data.yWGS84 = 0

            ' The TK25 sheet is looked up by its number alone. The centre computations below
            ' depend on this item.
            Dim Item As Standard.GIS.clsRasterItem = _App.NetObjects.GISFunctions.GetTK25Item(MTB)
            ' An unknown sheet leaves the coordinates at 0. A non-numeric raster uses the centre
            ' of the whole sheet.
            If (Item Is Nothing = False) Then
                Dim Center As NetTopologySuite.Geometries.Coordinate
                If (IsNumber(Raster) = True) Then
                    Center = Item.GetRasterCenter(Raster, Standard.GIS.clsCoordinateSystems.Proj4_WGS84)
                Else
                    Center = Item.GetRasterCenter(0, Standard.GIS.clsCoordinateSystems.Proj4_WGS84)
                End If
                Data.xWGS84 = Center.X
                Data.yWGS84 = Center.Y
            End If

            ' The raster length sets the precision; for example "243" has length 3 and gives
            ' Raster_16tel_Quadrant. An empty raster, or one longer than 5 characters, gives unbekannt.
            Select Case Data.Raster.Length
                Case 1 : Data.ID_Toleranz = BaseClasses.clsEnums.eToleranz.Raster_Quadrant
                Case 2 : Data.ID_Toleranz = BaseClasses.clsEnums.eToleranz.Raster_4tel_Quadrant
                Case 3 : Data.ID_Toleranz = BaseClasses.clsEnums.eToleranz.Raster_16tel_Quadrant
                Case 4 : Data.ID_Toleranz = BaseClasses.clsEnums.eToleranz.genau_500_bis_1000_m
                Case 5 : Data.ID_Toleranz = BaseClasses.clsEnums.eToleranz.genau_100_bis_500_m
                Case Else : Data.ID_Toleranz = BaseClasses.clsEnums.eToleranz.unbekannt
            End Select
            ' Every computed result is cached, including those with zero coordinates, so one sheet
            ' and raster pair costs one lookup per run.
            _Mapping_Raster.Add(Key, Data)
            Return Data

        Catch ex As Exception
            Throw New Exception("Rasterdaten (Koordinate) kann nicht ermittelt werden.", ex)
        End Try
    End Function

    ''' <summary>
    ''' The cache key uses the original coordinates and EPSG before projection. ToString follows the
    ''' current culture, so under a comma culture 7.5 and 50.25 in EPSG 4326 give
    ''' "7,500000-50,250000-4326". Two points that differ only beyond the sixth decimal share one
    ''' entry.
    ''' </summary>
    Private Function Get_KoordinateData(ByVal X As Double, ByVal Y As Double, ByVal EPSG As Integer) As udtKoodinateData

        Try
            '-----------------------------------------------------------------------------------
            Dim Key As String = X.ToString("0.000000") & "-" & Y.ToString("0.000000") & "-" & EPSG
            If (_Mapping_Koordinate.ContainsKey(Key)) Then Return _Mapping_Koordinate.Item(Key)

            Dim Data As New udtKoodinateData
            Data.MTB = Nothing
            Data.MTBQ = Nothing
            Data.Raster = ""

            ' 4326 is the EPSG code of WGS84, so only points in other systems are projected.
            If (EPSG <> 4326) Then
                _App.NetObjects.Projection.ProjectPoint(X, Y, EPSG, 4326)
            End If
            ' From here on X and Y are taken as WGS84 values, both for the stored point and for
            ' the TK25 lookup.
            Data.xWGS84 = X
            Data.yWGS84 = Y
            '-----------------------------------------------------------------------------------
            Dim Item As Standard.GIS.clsRasterItem = _App.NetObjects.GISFunctions.GetTK25Item(X, Y, Standard.GIS.clsCoordinateSystems.Proj4_WGS84)
            If (Item Is Nothing = False) Then
                Data.MTB = Item.Value
                Data.Raster = Item.GetRasterValue(X, Y, Standard.GIS.clsCoordinateSystems.Proj4_WGS84, 5, 1).ToString
                ' The quadrant is the first digit of the raster value found for the point.
                Data.MTBQ = Data.Raster.Substring(0, 1)
            End If
            '-----------------------------------------------------------------------------------
            _Mapping_Koordinate.Add(Key, Data)
            Return Data
            '-----------------------------------------------------------------------------------
        Catch ex As Exception
            Throw New Exception("Koordinate kann nicht ermittelt werden.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as Get_GUID_Sammlung: the cache, then one lookup that ignores case on Access,
    ''' then a new origin record tagged with GUID_Import when nothing matched. The key is the
    ''' untrimmed lower-cased name.
    ''' </summary>
    Private Function Get_GUID_Herkunft(ByVal sHerkunft As String) As String

        Dim sGUID As String = ""
        Try
            '-----------------------------------------------------------------------------------
            If (_Mapping_Herkunft.ContainsKey(sHerkunft.ToLower)) Then Return _Mapping_Herkunft.Item(sHerkunft.ToLower)
            '-----------------------------------------------------------------------------------
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess, Standard.BaseClasses.Enums.eDBMS.eAccess
                    sGUID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Herkunft", "tblHerkunft", "LTRIM(RTRIM(UPPER(Herkunft))) LIKE UPPER('" & sHerkunft.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    sGUID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Herkunft", "tblHerkunft", "LTRIM(RTRIM(Herkunft)) LIKE '" & sHerkunft.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            End Select
            If (IsGUID(sGUID) = True) Then
                _Mapping_Herkunft.Add(sHerkunft.ToLower, sGUID)
                Return sGUID
            End If
            '-----------------------------------------------------------------------------------
            Dim Herkunft As New clsHerkunft(_App)
            With Herkunft
                .GUID_Import = GUID_Import
                .Herkunft = sHerkunft
                .Store(False)
            End With
            _Mapping_Herkunft.Add(sHerkunft.ToLower, Herkunft.GUID_Herkunft)
            Return Herkunft.GUID_Herkunft
            '-----------------------------------------------------------------------------------
        Catch ex As Exception
            Throw New Exception("Die Herkunft konnte nicht ermittelt werden.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Three steps: the name as given, then the name rewritten by OptimizeBeobachterName, then a
    ''' new observer stored under the rewritten name. Every outcome is cached under the original
    ''' lower-cased name.
    ''' </summary>
    Private Function Get_GUID_Beobachter(ByVal sBeobachter As String) As String

        Dim sGUID As String = ""
        Try
            '-----------------------------------------------------------------------------------
            If (_Mapping_Beobachter.ContainsKey(sBeobachter.ToLower)) Then Return _Mapping_Beobachter.Item(sBeobachter.ToLower)
            '-----------------------------------------------------------------------------------
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess, Standard.BaseClasses.Enums.eDBMS.eAccess
                    sGUID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "LTRIM(RTRIM(UPPER(Beobachter))) LIKE UPPER('" & sBeobachter.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    sGUID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "LTRIM(RTRIM(Beobachter)) LIKE '" & sBeobachter.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            End Select
            If (IsGUID(sGUID) = True) Then
                _Mapping_Beobachter.Add(sBeobachter.ToLower, sGUID)
                Return sGUID
            End If
            '-----------------------------------------------------------------------------------
            Dim sBeobachterNew = _App.NetObjects.Functions.OptimizeBeobachterName(sBeobachter)

            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess, Standard.BaseClasses.Enums.eDBMS.eAccess
                    sGUID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "LTRIM(RTRIM(UPPER(Beobachter))) LIKE UPPER('" & Replace(CStr(sBeobachterNew), "'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                Case Else
                    sGUID = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "LTRIM(RTRIM(Beobachter)) LIKE '" & Replace(CStr(sBeobachterNew), "'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            End Select
            If (IsGUID(sGUID) = True) Then
                _Mapping_Beobachter.Add(sBeobachter.ToLower, sGUID)
                Return sGUID
            End If
            '-----------------------------------------------------------------------------------
            Dim Beobachter As New clsBeobachter(_App)
            With Beobachter
                .Beobachter = sBeobachterNew
                .GUID_Import = GUID_Import
                .Store(False, False)
            End With
            _Mapping_Beobachter.Add(sBeobachter.ToLower, Beobachter.GUID_Beobachter)
            Return Beobachter.GUID_Beobachter
            '-----------------------------------------------------------------------------------
        Catch ex As Exception
            Throw New Exception("Der Beobachter konnte nicht ermittelt werden.", ex)
        End Try
    End Function

#Region "Importroutine"

    ''' <summary>
    ''' Importieren der Daten aus einer externen Datei in die Tabellen
    ''' </summary>
    Private Sub ImportData()

        ' These locals are reset to Nothing for every element. Which one gets set decides whether
        ' the record goes through the bulk importer or is stored directly.
        Dim _MultiImport_Beobachtung As clsMultiImport_Beobachtung = Nothing
        Dim _Beobachtung As clsBeobachtung = Nothing

        ' ID_Art and Fundpunkt are reset inside the loop for each record. The species names are
        ' reset only on the path that reads them.
        Dim ID_Art As Integer = 0
        Dim Fundpunkt As Integer = 0

        Dim sArt_Deutsch As String = ""
        Dim sArt_Wissensch As String = ""

        Dim boolCoord As Boolean

        Try
            ' Without a connection it returns before any state change, so neither WorkDone nor
            ' WorkCanceled is raised.
            If (_App.Database.OLEDBConnection Is Nothing) Then Exit Sub
            '-----------------------------------------------------------
            If (_ImportState.UseTransaction = False) Then _App.Database.CommitTransaction()

            _MultiImport = New clsMultiImport(_App)
            _MultiImport.AllowBulkImport = True

            ' From here on WorkState is InProgress, and StartImport refuses to start again until
            ' one of the exits resets it.
            _ImportState.NumDone = 0
            _WorkState = clsEnums.eImportState.InProgress
            '-----------------------------------------------------------
            While _XmlNI.MoveNext
                _MultiImport_Beobachtung = Nothing
                _Beobachtung = Nothing
                '-----------------------------------------------------------
                If (_ImportState.IndexDaten_Current < _ImportState.IndexDaten_Start) Then
                    _ImportState.IndexDaten_Current += 1
                    Continue While
                ElseIf (_ImportState.IndexDaten_Current > _ImportState.IndexDaten_End) Then
                    Exit While
                End If
                '-----------------------------------------------------------
                If (_WorkState = clsEnums.eImportState.CancelQuestioned) Then
                    _MultiImport.Flush()
                    _WorkState = clsEnums.eImportState.NoImport
                    If (_Progress Is Nothing = False) Then
                        _Progress.CloseProgress()
                        _Progress = Nothing
                    End If
                    RaiseEvent WorkCanceled()
                    Exit Sub
                End If
                '-----------------------------------------------------------
                ' Daten überprüfen...
                ' --> Existieren die Daten in der multibase
                Dim GUID_Daten As String = ""
                ' GUID_Daten is preferred and GUID is the fallback; braces are removed before the
                ' standard format is applied.
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "GUID_Daten", _NameMrg) Is Nothing = False) Then
                    GUID_Daten = _XmlNI.Current.SelectSingleNode(_NameSpace & "GUID_Daten", _NameMrg).InnerXml.Trim.Replace("{", "").Replace("}", "")
                End If
                If (GUID_Daten.Trim = "") Then
                    If (_XmlNI.Current.SelectSingleNode(_NameSpace & "GUID", _NameMrg) Is Nothing = False) Then
                        GUID_Daten = _XmlNI.Current.SelectSingleNode(_NameSpace & "GUID", _NameMrg).InnerXml.Trim.Replace("{", "").Replace("}", "")
                    End If
                End If
                ' A record without any GUID cannot be matched, so it is counted as done and not
                ' stored.
                If (GUID_Daten.Trim = "") Then
                    ' A skipped record still advances the done count, so the progress bar reaches
                    ' its maximum even when many records are skipped.
                    _ImportState.WorkStep(False, True)
                    If (_Progress Is Nothing = False) Then _Progress.Value = _ImportState.NumDone
                    Continue While
                End If
                '-----------------------------------------------------------
                GUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)
                '-----------------------------------------------------------
                If (_GUID_Daten_Import.Contains(GUID_Daten) = True) Then
                    _ImportState.WorkStep(False, True)
                    If (_Progress Is Nothing = False) Then _Progress.Value = _ImportState.NumDone
                    Continue While
                End If
                ' The GUID is recorded before its status is known, so a repeat of a trashed or
                ' deleted record is skipped by the duplicate check as well.
                _GUID_Daten_Import.Add(GUID_Daten)

                ' Records in the trash or deleted are always skipped. Records in the table are
                ' reloaded and overwritten only when OverwriteData is set. New records go through
                ' the bulk importer.
                Dim Status As BaseClasses.clsEnums.eDataStatus = _App.NetObjects.Functions.GetStatus_Daten(GUID_Daten, _App)
                ' Any status other than the four listed leaves both objects Nothing. All the
                ' blocks below then do nothing, and only the done count advances.
                Select Case Status
                    Case BaseClasses.clsEnums.eDataStatus.InTrash, BaseClasses.clsEnums.eDataStatus.Deleted
                        _ImportState.WorkStep(False, True)
                        If (_Progress Is Nothing = False) Then _Progress.Value = _ImportState.NumDone
                        Continue While
                    Case BaseClasses.clsEnums.eDataStatus.InTable
                        If (_OverwriteData = False) Then
                            _ImportState.WorkStep(False, True)
                            If (_Progress Is Nothing = False) Then _Progress.Value = _ImportState.NumDone
                            Continue While
                        End If
                        ' The existing record is loaded by its GUID. Fields whose elements are
                        ' missing in the file keep their stored values, except the date fields,
                        ' which are always written.
                        _Beobachtung = New clsBeobachtung(_App, GUID_Daten)
                    Case BaseClasses.clsEnums.eDataStatus.NotInDataBase
                        _MultiImport_Beobachtung = New clsMultiImport_Beobachtung(_App, GUID_Daten)
                End Select

                ' At most one of the two objects is set. Every block below writes the same value
                ' to whichever one exists, so a new field must be handled on both paths.
                If (_MultiImport_Beobachtung Is Nothing = False) Then
                    ' Both paths set the same flag and the same user and import GUIDs, so new
                    ' records and overwritten ones are marked alike.
                    _MultiImport_Beobachtung.Flag_LastImport = True
                    _MultiImport_Beobachtung.GUID_User = _GUID_User
                    _MultiImport_Beobachtung.GUID_Import = _GUID_Import
                    ' The same fixed origin GUID is written on both paths and must stay the same
                    ' on each.
                    _MultiImport_Beobachtung.GUID_Datenbankherkunft = "{F9BA1AC2-7D40-4B57-AF46-9C2DDD9CECFB}"
                ElseIf (_Beobachtung Is Nothing = False) Then
                    _Beobachtung.Flag_LastImport = True
                    _Beobachtung.GUID_User = _GUID_User
                    _Beobachtung.GUID_Import = _GUID_Import
                    _Beobachtung.GUID_Datenbankherkunft = "{F9BA1AC2-7D40-4B57-AF46-9C2DDD9CECFB}"
                End If
                '-----------------------------------------------------------

#Region "Art"

                ' ID_Art is reset here and not only at the top of the Sub, so a species from the
                ' previous record never carries over.
                ID_Art = 0
                Dim ID_Art_FlorWin As Integer = 0
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Art", _NameMrg) Is Nothing = False) Then
                    ' The text is converted to an integer only after IsNumber accepts it. A value
                    ' like "abc" leaves 0, which sends the record to the name lookup.
                    If (IsNumber(_XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Art", _NameMrg).InnerXml)) Then ID_Art_FlorWin = _XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Art", _NameMrg).InnerXml
                End If
                ' Only a positive ID from the file is taken; otherwise the species is found by
                ' name.
                If (ID_Art_FlorWin > 0) Then ID_Art = ID_Art_FlorWin

                ' A file ID such as 9999995 is positive but not valid, so it also falls through to
                ' the name lookup.
                If (IsValid_IDArt(ID_Art) = False) Then

                    ' The names are reset only here, because only the not-found branch below uses
                    ' them.
                    sArt_Deutsch = ""
                    sArt_Wissensch = ""

                    If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Art_Deutsch", _NameMrg) Is Nothing = False) Then
                        sArt_Deutsch = _XmlNI.Current.SelectSingleNode(_NameSpace & "Art_Deutsch", _NameMrg).InnerXml.Trim
                    End If
                    If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Art_Wissenschaftlich", _NameMrg) Is Nothing = False) Then
                        sArt_Wissensch = _XmlNI.Current.SelectSingleNode(_NameSpace & "Art_Wissenschaftlich", _NameMrg).InnerXml.Trim
                    End If

                    ID_Art = Get_ID_Art(sArt_Deutsch, sArt_Wissensch)
                End If


                ' A valid ID can come from the file or from Get_ID_Art. Only a found species is
                ' set directly, on either path.
                If (IsValid_IDArt(ID_Art) = True) Then
                    If (_MultiImport_Beobachtung Is Nothing = False) Then
                        _MultiImport_Beobachtung.SetID_Art(ID_Art)
                    ElseIf (_Beobachtung Is Nothing = False) Then
                        _Beobachtung.ID_Art = ID_Art
                    End If

                Else
                    ' --> Eine "Dummy-Art" eintragen, bei nicht vorhander Art...
                    Dim sMerkmal_neu As String = sArt_Wissensch.Trim
                    If (sArt_Deutsch.Trim <> sMerkmal_neu.Trim And sArt_Deutsch.Trim <> "") Then
                        If (sMerkmal_neu.Trim <> "") Then sMerkmal_neu &= " / "
                        sMerkmal_neu &= sArt_Deutsch.Trim
                    End If
                    If (_MultiImport_Beobachtung Is Nothing = False) Then
                        ' The dummy species is always created under the plants category, whatever
                        ' kind of organism the names describe.
                        _MultiImport_Beobachtung.SetDummyArt(BaseClasses.clsEnums.eKategorie.Pflanzen, sMerkmal_neu)
                    ElseIf (_Beobachtung Is Nothing = False) Then
                        _Beobachtung.Add_DummyArt(BaseClasses.clsEnums.eKategorie.Pflanzen, sMerkmal_neu)
                    End If
                    '-----------------------------------------------------------
                    If (_MultiImport_Beobachtung Is Nothing = False) Then
                        _MultiImport_Beobachtung.Merkmal = sMerkmal_neu
                    ElseIf (_Beobachtung Is Nothing = False) Then
                        _Beobachtung.Merkmal = sMerkmal_neu
                    End If
                End If
#End Region

#Region "Datum"
                ' These are reset for each record, so a date from the previous element is never
                ' reused.
                Dim dDatum As Date? = Nothing
                Dim iJahr As Integer = 0
                Dim iMonat As Integer = 0

                ' A full date wins, and its month and year are taken from it. Month and year
                ' elements are read only when no date could be parsed; CDate parses with the
                ' current culture, so "2019-06-14" gives Monat 6 and Jahr 2019.
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Datum", _NameMrg) Is Nothing = False) Then
                    If (IsDate(_XmlNI.Current.SelectSingleNode(_NameSpace & "Datum", _NameMrg).InnerXml) = True) Then
                        dDatum = CDate(_XmlNI.Current.SelectSingleNode(_NameSpace & "Datum", _NameMrg).InnerXml)
                        iMonat = dDatum.Value.Month
                        iJahr = dDatum.Value.Year
                    End If
                End If

                If (dDatum Is Nothing = True) Then
                    If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Monat", _NameMrg) Is Nothing = False) Then
                        ' Month and year are taken only when IsNumber accepts them. A non-numeric
                        ' value leaves 0.
                        If (IsNumber(_XmlNI.Current.SelectSingleNode(_NameSpace & "Monat", _NameMrg).InnerXml) = True) Then iMonat = _XmlNI.Current.SelectSingleNode(_NameSpace & "Monat", _NameMrg).InnerXml
                    End If
                    If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Jahr", _NameMrg) Is Nothing = False) Then
                        If (IsNumber(_XmlNI.Current.SelectSingleNode(_NameSpace & "Jahr", _NameMrg).InnerXml) = True) Then iJahr = _XmlNI.Current.SelectSingleNode(_NameSpace & "Jahr", _NameMrg).InnerXml
                    End If
                End If

                ' All three values are written even when the file has none, so an overwritten
                ' record then receives Nothing, 0 and 0.
                If (_MultiImport_Beobachtung Is Nothing = False) Then
                    _MultiImport_Beobachtung.Datum = dDatum
                    _MultiImport_Beobachtung.Monat = iMonat
                    _MultiImport_Beobachtung.Jahr = iJahr
                ElseIf (_Beobachtung Is Nothing = False) Then
                    _Beobachtung.Datum = dDatum
                    _Beobachtung.Monat = iMonat
                    _Beobachtung.Jahr = iJahr
                End If
#End Region

#Region "Beobachter"
                ' Only a present element changes the observer. When it is absent, an overwritten
                ' record keeps its stored observer.
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Beobachter", _NameMrg) Is Nothing = False) Then
                    Dim sBeobachter As String = _XmlNI.Current.SelectSingleNode(_NameSpace & "Beobachter", _NameMrg).InnerXml.Trim
                    If (_MultiImport_Beobachtung Is Nothing = False) Then
                        _MultiImport_Beobachtung.GUID_Beobachter = Get_GUID_Beobachter(sBeobachter)
                    ElseIf (_Beobachtung Is Nothing = False) Then
                        _Beobachtung.GUID_Beobachter = Get_GUID_Beobachter(sBeobachter)
                    End If
                End If
#End Region

#Region "Bestimmer"
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Bestimmer", _NameMrg) Is Nothing = False) Then
                    Dim sBestimmer As String = _XmlNI.Current.SelectSingleNode(_NameSpace & "Bestimmer", _NameMrg).InnerXml.Trim
                    If (_MultiImport_Beobachtung Is Nothing = False) Then
                        ' The determiner is resolved with the observer lookup and shares its
                        ' cache, so one person named in both fields maps to one record.
                        _MultiImport_Beobachtung.GUID_Bestimmer = Get_GUID_Beobachter(sBestimmer)
                    ElseIf (_Beobachtung Is Nothing = False) Then
                        _Beobachtung.GUID_Bestimmer = Get_GUID_Beobachter(sBestimmer)
                    End If
                End If
#End Region

#Region "Herkunft"
                ' Origins resolve through Get_GUID_Herkunft, which may create a new origin record
                ' during the import.
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Herkunft", _NameMrg) Is Nothing = False) Then
                    Dim sHerkunft As String = _XmlNI.Current.SelectSingleNode(_NameSpace & "Herkunft", _NameMrg).InnerXml.Trim
                    If (_MultiImport_Beobachtung Is Nothing = False) Then
                        _MultiImport_Beobachtung.GUID_Herkunft = Get_GUID_Herkunft(sHerkunft)

                    ElseIf (_Beobachtung Is Nothing = False) Then
                        _Beobachtung.GUID_Herkunft = Get_GUID_Herkunft(sHerkunft)
                    End If
                End If
#End Region

#Region "Sammlung"
                ' Collections resolve through Get_GUID_Sammlung in the same way. An empty element
                ' is looked up and may become a collection with an empty name.
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Sammlung", _NameMrg) Is Nothing = False) Then
                    Dim sSammlung As String = _XmlNI.Current.SelectSingleNode(_NameSpace & "Sammlung", _NameMrg).InnerXml.Trim
                    If (_MultiImport_Beobachtung Is Nothing = False) Then
                        _MultiImport_Beobachtung.GUID_Sammlung = Get_GUID_Sammlung(sSammlung)
                    ElseIf (_Beobachtung Is Nothing = False) Then
                        _Beobachtung.GUID_Sammlung = Get_GUID_Sammlung(sSammlung)
                    End If
                End If
#End Region

#Region "Revisor"
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Revisor", _NameMrg) Is Nothing = False) Then
                    Dim sRevisor As String = _XmlNI.Current.SelectSingleNode(_NameSpace & "Revisor", _NameMrg).InnerXml.Trim
                    ' Revisor, Wirt and Erfasser become named details: ID_UF 0 on the bulk path,
                    ' a user detail on the other. Empty values are skipped.
                    If (sRevisor <> "") Then
                        If (_MultiImport_Beobachtung Is Nothing = False) Then
                            _MultiImport_Beobachtung.Add_Detail(0, "Revisor", sRevisor)
                        ElseIf (_Beobachtung Is Nothing = False) Then
                            _Beobachtung.Add_UserDetail("Revisor", sRevisor)
                        End If
                    End If
                End If
#End Region

#Region "Ortsbezeichnung"
                ' The place name is trimmed and copied as text, with no lookup.
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Ortsbezeichnung", _NameMrg) Is Nothing = False) Then
                    If (_MultiImport_Beobachtung Is Nothing = False) Then
                        _MultiImport_Beobachtung.Ortsbezeichnung = _XmlNI.Current.SelectSingleNode(_NameSpace & "Ortsbezeichnung", _NameMrg).InnerXml.Trim
                    ElseIf (_Beobachtung Is Nothing = False) Then
                        _Beobachtung.Ortsbezeichnung = _XmlNI.Current.SelectSingleNode(_NameSpace & "Ortsbezeichnung", _NameMrg).InnerXml.Trim
                    End If
                End If
#End Region

#Region "Fundpunkt"
                ' The tolerance from the file decides whether a point is tried. A missing or
                ' non-numeric ID_Toleranz leaves 0, which sends the record straight to the MTB and
                ' raster branch.
                Fundpunkt = 0
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Toleranz", _NameMrg) Is Nothing = False) Then
                    If (IsNumber(_XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Toleranz", _NameMrg).InnerXml) = True) Then
                        Fundpunkt = _XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Toleranz", _NameMrg).InnerXml
                        If (_MultiImport_Beobachtung Is Nothing = False) Then
                            _MultiImport_Beobachtung.ID_Toleranz = Fundpunkt
                        ElseIf (_Beobachtung Is Nothing = False) Then
                            _Beobachtung.ID_Toleranz = Fundpunkt
                        End If
                    End If
                End If

                ' Rasterdaten
                boolCoord = False
                '  ... Koordinatenpunkt
                If (Fundpunkt > 0 And _XmlNI.Current.SelectSingleNode(_NameSpace & "X", _NameMrg) Is Nothing = False And _XmlNI.Current.SelectSingleNode(_NameSpace & "Y", _NameMrg) Is Nothing = False And _XmlNI.Current.SelectSingleNode(_NameSpace & "EPSG", _NameMrg) Is Nothing = False) Then
                    ' Decimal points are turned into commas before the check and before the
                    ' conversion, so both expect a comma as the decimal separator of the current
                    ' culture.
                    If (IsNumber(_XmlNI.Current.SelectSingleNode(_NameSpace & "X", _NameMrg).InnerXml.Replace(".", ",")) = True And IsNumber(_XmlNI.Current.SelectSingleNode(_NameSpace & "Y", _NameMrg).InnerXml.Replace(".", ",")) = True And IsNumber(_XmlNI.Current.SelectSingleNode(_NameSpace & "EPSG", _NameMrg).InnerXml.Replace(".", ",")) = True) Then
                        ' For example, "13.404954" becomes "13,404954" and converts to 13.404954
                        ' under a comma culture. An EPSG value such as "4326" passes through
                        ' unchanged.
                        Dim dX As Double = _XmlNI.Current.SelectSingleNode(_NameSpace & "X", _NameMrg).InnerXml.Replace(".", ",")
                        Dim dY As Double = _XmlNI.Current.SelectSingleNode(_NameSpace & "Y", _NameMrg).InnerXml.Replace(".", ",")
                        Dim iEPSG As Integer = _XmlNI.Current.SelectSingleNode(_NameSpace & "EPSG", _NameMrg).InnerXml.Replace(".", ",")
                        ' A zero in X, Y or EPSG counts as no point, and the MTB or raster
                        ' fallback below is used.
                        If (dX <> 0 And dY <> 0 And iEPSG <> 0) Then
                            If (_MultiImport_Beobachtung Is Nothing = False) Then
                                ' The bulk path uses the cached conversion, so it stores WGS84
                                ' values together with the sheet, quadrant and raster found for
                                ' the point.
                                Dim Data As udtKoodinateData = Get_KoordinateData(dX, dY, iEPSG)
                                ' On the bulk path a point whose WGS84 result has a zero longitude
                                ' or latitude is dropped, and the raster fallback below takes
                                ' over.
                                If (Data.xWGS84 <> 0 And Data.yWGS84 <> 0) Then
                                    _MultiImport_Beobachtung.xWGS84 = Data.xWGS84
                                    _MultiImport_Beobachtung.yWGS84 = Data.yWGS84
                                    _MultiImport_Beobachtung.MTB = Data.MTB
                                    _MultiImport_Beobachtung.MTBQ = Data.MTBQ
                                    _MultiImport_Beobachtung.Raster = Data.Raster
                                    boolCoord = True
                                End If
                            ElseIf (_Beobachtung Is Nothing = False) Then
                                ' The overwrite path passes the original coordinates and EPSG to
                                ' the record itself. The tolerance is written again after that
                                ' call, so the file's value is the one kept.
                                _Beobachtung.SetNewFundpunkt(dX, dY, iEPSG, Fundpunkt)
                                _Beobachtung.ID_Toleranz = Fundpunkt
                                boolCoord = True
                            End If
                        End If
                    End If
                End If
                '  ... Rasterdaten aus MTB und Raster bzw. MTBQ (eingeschränkt)
                If (boolCoord = False) Then
                    ' Both default to empty values. A record with neither element still reaches
                    ' Get_RasterData with MTB 0 and an empty raster on the bulk path.
                    Dim iMTB As Integer = 0
                    Dim strRaster As String = ""

                    ' A non-numeric MTB leaves 0.
                    If (_XmlNI.Current.SelectSingleNode(_NameSpace & "MTB", _NameMrg) Is Nothing = False) Then
                        If (IsNumber(_XmlNI.Current.SelectSingleNode(_NameSpace & "MTB", _NameMrg).InnerXml) = True) Then iMTB = _XmlNI.Current.SelectSingleNode(_NameSpace & "MTB", _NameMrg).InnerXml
                    End If

                    If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Raster", _NameMrg) Is Nothing = False) Then
                        ' The value goes through CInt before being stored as text, so "024"
                        ' becomes "24". Its length, here 2, later sets the tolerance.
                        If (IsNumber(_XmlNI.Current.SelectSingleNode(_NameSpace & "Raster", _NameMrg).InnerXml) = True) Then strRaster = CInt(_XmlNI.Current.SelectSingleNode(_NameSpace & "Raster", _NameMrg).InnerXml)
                    End If

                    ' Since only numeric raster values are stored above, Get_RasterData receives
                    ' either digits or an empty string. An empty string gives the tolerance
                    ' unbekannt.
                    If (_MultiImport_Beobachtung Is Nothing = False) Then
                        Dim Data As udtKoodinateData = Get_RasterData(iMTB, strRaster)
                        _MultiImport_Beobachtung.xWGS84 = Data.xWGS84
                        _MultiImport_Beobachtung.yWGS84 = Data.yWGS84
                        _MultiImport_Beobachtung.MTB = Data.MTB
                        _MultiImport_Beobachtung.MTBQ = Data.MTBQ
                        _MultiImport_Beobachtung.Raster = Data.Raster
                        ' On the bulk path the tolerance comes from the raster length. On the
                        ' other path it is taken from ID_Toleranz of the file.
                        _MultiImport_Beobachtung.ID_Toleranz = Data.ID_Toleranz
                    ElseIf (_Beobachtung Is Nothing = False) Then
                        ' The overwrite path hands the sheet and raster to the record itself and
                        ' keeps the tolerance read from the file, which may be 0.
                        _Beobachtung.SetNewFundpunktTK25(iMTB, strRaster)
                        _Beobachtung.ID_Toleranz = Fundpunkt
                    End If
                End If
#End Region

#Region "Nachweistyp"
                ' The proof type is a numeric ID copied as given once IsNumber accepts it. No
                ' lookup or range check happens here.
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Nachweistyp", _NameMrg) Is Nothing = False) Then
                    If (IsNumber(_XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Nachweistyp", _NameMrg).InnerXml) = True) Then
                        If (_MultiImport_Beobachtung Is Nothing = False) Then
                            _MultiImport_Beobachtung.ID_Nachweistyp = _XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Nachweistyp", _NameMrg).InnerXml
                        ElseIf (_Beobachtung Is Nothing = False) Then
                            _Beobachtung.ID_Nachweistyp = _XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Nachweistyp", _NameMrg).InnerXml
                        End If
                    End If
                End If
#End Region

#Region "Einheit"
                ' The unit ID follows the same rule as the proof type: numeric text only, copied
                ' as given.
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Einheit", _NameMrg) Is Nothing = False) Then
                    If (IsNumber(_XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Einheit", _NameMrg).InnerXml) = True) Then
                        If (_MultiImport_Beobachtung Is Nothing = False) Then
                            _MultiImport_Beobachtung.ID_Einheit = _XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Einheit", _NameMrg).InnerXml
                        ElseIf (_Beobachtung Is Nothing = False) Then
                            _Beobachtung.ID_Einheit = _XmlNI.Current.SelectSingleNode(_NameSpace & "ID_Einheit", _NameMrg).InnerXml
                        End If
                    End If
                End If
#End Region

#Region "Biotop"
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Biotop", _NameMrg) Is Nothing = False) Then
                    If (_MultiImport_Beobachtung Is Nothing = False) Then
                        ' Biotop and Bemerkung are taken untrimmed, unlike the other text fields.
                        _MultiImport_Beobachtung.Biotop = _XmlNI.Current.SelectSingleNode(_NameSpace & "Biotop", _NameMrg).InnerXml
                    ElseIf (_Beobachtung Is Nothing = False) Then
                        _Beobachtung.Biotop = _XmlNI.Current.SelectSingleNode(_NameSpace & "Biotop", _NameMrg).InnerXml
                    End If
                End If
#End Region

#Region "Anzahl"
                ' The count is passed on as trimmed text, and both record types interpret it
                ' through their own SetNewAnzahl.
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Anzahl", _NameMrg) Is Nothing = False) Then
                    Dim strAnzahl As String = _XmlNI.Current.SelectSingleNode(_NameSpace & "Anzahl", _NameMrg).InnerXml.Trim
                    If (_MultiImport_Beobachtung Is Nothing = False) Then
                        _MultiImport_Beobachtung.SetNewAnzahl(strAnzahl)
                    ElseIf (_Beobachtung Is Nothing = False) Then
                        _Beobachtung.SetNewAnzahl(strAnzahl)
                    End If
                End If
#End Region

#Region "Wirt"
                ' Same rule as Revisor: a non-empty host becomes a detail named "Wirt".
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Wirt", _NameMrg) Is Nothing = False) Then
                    Dim strWirt As String = _XmlNI.Current.SelectSingleNode(_NameSpace & "Wirt", _NameMrg).InnerXml.Trim
                    If (strWirt <> "") Then
                        If (_MultiImport_Beobachtung Is Nothing = False) Then
                            _MultiImport_Beobachtung.Add_Detail(0, "Wirt", strWirt)
                        ElseIf (_Beobachtung Is Nothing = False) Then
                            _Beobachtung.Add_UserDetail("Wirt", strWirt)
                        End If
                    End If
                End If
#End Region

#Region "Bemerkung"
                ' Like Biotop, the remark keeps any surrounding whitespace from the file.
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Bemerkung", _NameMrg) Is Nothing = False) Then
                    If (_MultiImport_Beobachtung Is Nothing = False) Then
                        _MultiImport_Beobachtung.Bemerkung = _XmlNI.Current.SelectSingleNode(_NameSpace & "Bemerkung", _NameMrg).InnerXml
                    ElseIf (_Beobachtung Is Nothing = False) Then
                        _Beobachtung.Bemerkung = _XmlNI.Current.SelectSingleNode(_NameSpace & "Bemerkung", _NameMrg).InnerXml
                    End If
                End If
#End Region

#Region "Erfasser"
                ' Same rule as Revisor and Wirt: a non-empty value becomes a detail named
                ' "Erfasser".
                If (_XmlNI.Current.SelectSingleNode(_NameSpace & "Erfasser", _NameMrg) Is Nothing = False) Then
                    Dim sErfasser As String = _XmlNI.Current.SelectSingleNode(_NameSpace & "Erfasser", _NameMrg).InnerXml.Trim
                    If (sErfasser <> "") Then
                        If (_MultiImport_Beobachtung Is Nothing = False) Then
                            _MultiImport_Beobachtung.Add_Detail(0, "Erfasser", sErfasser)
                        ElseIf (_Beobachtung Is Nothing = False) Then
                            _Beobachtung.Add_UserDetail("Erfasser", sErfasser)
                        End If
                    End If
                End If
#End Region

                ' Bulk records are only queued here and written at Flush after the loop. An
                ' overwritten record is stored at once.
                If (_MultiImport_Beobachtung Is Nothing = False) Then
                    _MultiImport.Add_Beobachtung(_MultiImport_Beobachtung)
                ElseIf (_Beobachtung Is Nothing = False) Then
                    ' Store(True) writes the reloaded record at once, inside the transaction if
                    ' one was opened.
                    _Beobachtung.Store(True)
                End If
                ' Worked records call WorkStep with True as the first argument, where skipped ones
                ' pass False. The progress value follows the new done count.
                _ImportState.WorkStep(True, True)
                If (_Progress Is Nothing = False) Then _Progress.Value = _ImportState.NumDone
            End While
            ' Flush writes the bulk records still queued; the range end leaves the loop through
            ' here, and a cancel flushes before its exit.
            _MultiImport.Flush()
            '-----------------------------------------------------------
            If (_WorkState <> clsEnums.eImportState.NoImport) Then
                _WorkState = clsEnums.eImportState.NoImport
                If (_Progress Is Nothing = False) Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                RaiseEvent WorkDone()
            End If
            '-----------------------------------------------------------
        Catch ex As Exception
            ' State is reset so a later StartImport is not refused, and the progress window is
            ' closed before the error is passed on.
            _WorkState = clsEnums.eImportState.NoImport
            If (_Progress Is Nothing = False) Then
                _Progress.CloseProgress()
                _Progress = Nothing
            End If
            Throw New Exception("Der Import von Daten in die Datenbank war nicht erfolgreich.", ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Eine Anzahl- bzw. Bemerkungs-Detail in der 
    ''' Importdatei (Commentar) erzeugen
    ''' </summary>
    ''' <param name="AnzahlDetails">Die bisherigen Details, an die angehängt wird</param>
    ''' <param name="AddText">Der Detailwert</param>
    Private Sub AddAnzahlDetails(ByRef AnzahlDetails As String, ByVal AddText As String)
        ' Values are joined with "; ": starting from "", adding "a" then "b" gives "a; b".
        If (AnzahlDetails = "") Then
            AnzahlDetails = AddText
        Else
            ' An empty AddText still adds the separator when details exist. For example, "a" plus
            ' "" gives "a; ".
            AnzahlDetails += "; " & AddText
        End If
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Application">clsApplication</param>
    Public Sub New(ByVal Application As clsApplication)
        ' StartImport reads the application's version, database, system window and helper objects
        ' without checks, so the object passed here must not be Nothing.
        _App = Application
    End Sub

    ''' <summary>
    ''' Only a flag is set here; the import loop checks it before the next record.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        ' Answering No leaves the state untouched, and the import carries on with the next record.
        If (MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
            _WorkState = clsEnums.eImportState.CancelQuestioned
        End If
    End Sub
End Class
