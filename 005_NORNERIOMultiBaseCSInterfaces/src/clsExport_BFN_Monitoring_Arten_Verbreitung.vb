' Aggregates observations, selected by GUID, into an Excel sheet that gives one row per species
' code and 10 km LAEA grid cell inside the Bundesland chosen in Properties, with the earliest and
' latest observation year for that pair. A caller sets Properties, Observations and FileName, then
' calls StartExport, which builds the table schema and the progress form, and then DoExport, which
' queries the observations in batches, resolves each species to a reportable code, keeps only
' cells that touch the Bundesland geometry, aggregates the years, writes the rows and has
' StopExport save the file. WorkState carries the shared run state: StartExport refuses to run
' unless it is NoWork, and DoExport checks it for a cancel request once per GUID. WorkDone or
' WorkCanceled reports how a run ended.
Imports Microsoft.WindowsAPICodePack.Taskbar

Imports DotSpatial.Data

Imports NetTopologySuite
Imports NetTopologySuite.Geometries

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsExport_BFN_Monitoring_Arten_Verbreitung
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
    Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Starts as an empty collection bound to the application in the constructor, so Count is 0
    ''' rather than failing when no GUIDs were added.
    ''' </summary>
    Private _Observations As clsGUIDCollection = Nothing
    Private _Properties As clsExport_Excel_BFN_Monitoring_Art_Verbreitung_Properties
    Private _FileName As String = ""

    ''' <summary>
    ''' Created only by StartExport, so StartExport must run before DoExport adds rows to it.
    ''' </summary>
    Private _ExportTable As DataTable = Nothing

    ''' <summary>
    ''' NoWork means idle; DoExport sets InProgress and reads CancelQuestioned as a request to stop,
    ''' and every exit path of DoExport returns it to NoWork.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0

    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' Exists only when ShowProgress was true at StartExport; every use checks it for Nothing
    ''' first.
    ''' </summary>
    Private WithEvents _Progress As frmProgress
    Private _ShowProgress As Boolean = True

    ''' <summary>
    ''' Per species and cell pair, the year range seen so far; MinJahr = 0 marks an entry that has
    ''' no year yet.
    ''' </summary>
    Private Structure udtDataRaster
        Public MinJahr As Integer
        Public MaxJahr As Integer
    End Structure

    Public Property Properties As clsExport_Excel_BFN_Monitoring_Art_Verbreitung_Properties
        Get
            Return _Properties
        End Get
        Set(value As clsExport_Excel_BFN_Monitoring_Art_Verbreitung_Properties)
            _Properties = value
        End Set
    End Property
    Public Property ShowProgress As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(value As Boolean)
            _ShowProgress = value
        End Set
    End Property
    Public Property Observations As clsGUIDCollection
        Get
            Return _Observations
        End Get
        Set(value As clsGUIDCollection)
            _Observations = value
        End Set
    End Property
    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            _FileName = value.Trim
        End Set
    End Property

    Public ReadOnly Property Application As clsApplication
        Get
            Return _App
        End Get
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

    ''' <summary>
    ''' The application object supplies the database, GIS helpers, main window handle and error log
    ''' used by every export step.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        _App = Application
        _Observations = New clsGUIDCollection(_App)
    End Sub

    ''' <summary>
    ''' Prepares a run and returns False, without a table or progress form, when a run is already
    ''' active or no observations are selected.
    ''' </summary>
    Public Function StartExport() As Boolean

        Dim iCount As Integer

        ' Prevents a second run from replacing the table and progress form of one that is still
        ' active.
        If _WorkState <> clsEnums.eExportState.NoWork Then
            Return False
        End If

        ' The progress maximum counts GUIDs, not result rows, because DoExport steps once per
        ' GUID.
        iCount = Observations.Count
        _NumToWork = iCount
        _NumWorkDone = 0

        ' In a test run (TestLauf) the warning box is suppressed, so the only signal is the False
        ' return.
        If iCount = 0 Then
            If _App.TestLauf = False Then
                System.Windows.Forms.MessageBox.Show(cMsgNoDataForExport, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If
            Return False
        End If

        ' The taskbar shows indeterminate progress while the schema and form are built, then
        ' switches to Normal below.
        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Indeterminate, _App.System.MainWindow.Handle)

        ' DoExport fills only Bundesland, TaxTyp, Art, CellCode, Jahr1 and Jahr2; the remaining
        ' columns are declared and stay empty in every row.
        _ExportTable = New DataTable()

        _ExportTable.Columns.Add(New DataColumn("Bundesland", GetType(System.String)))
        _ExportTable.Columns.Add(New DataColumn("TaxTyp", GetType(System.String)))
        _ExportTable.Columns.Add(New DataColumn("Art", GetType(System.String)))
        _ExportTable.Columns.Add(New DataColumn("CellCode", GetType(System.String)))
        _ExportTable.Columns.Add(New DataColumn("Jahr1", GetType(System.Int32)))
        _ExportTable.Columns.Add(New DataColumn("Jahr2", GetType(System.Int32)))

        _ExportTable.Columns.Add(New DataColumn("Koord_1_WGS84", GetType(System.Double)))
        _ExportTable.Columns.Add(New DataColumn("Koord_2_WGS84", GetType(System.Double)))


        _ExportTable.Columns.Add(New DataColumn("MTB-Nummer", GetType(System.Int32)))
        _ExportTable.Columns.Add(New DataColumn("Quadrant", GetType(System.String)))

        _ExportTable.Columns.Add(New DataColumn("Datum1", GetType(System.String)))

        _ExportTable.Columns.Add(New DataColumn("Lokalitaet", GetType(System.String)))

        _ExportTable.Columns.Add(New DataColumn("Status_Z", GetType(System.String)))
        _ExportTable.Columns.Add(New DataColumn("Status_P", GetType(System.String)))

        _ExportTable.Columns.Add(New DataColumn("S_Kurz", GetType(System.String)))
        _ExportTable.Columns.Add(New DataColumn("F_Kurz", GetType(System.String)))

        _ExportTable.Columns.Add(New DataColumn("Autochthonitaet", GetType(System.String)))

        _ExportTable.Columns.Add(New DataColumn("PopulationMin", GetType(System.String)))
        _ExportTable.Columns.Add(New DataColumn("PopulationMax", GetType(System.String)))
        _ExportTable.Columns.Add(New DataColumn("Einheit_Haeufigkeit", GetType(System.String)))

        _ExportTable.Columns.Add(New DataColumn("Methode", GetType(System.String)))

        _ExportTable.Columns.Add(New DataColumn("Besatz", GetType(System.String)))

        ' The form steps by 1 from 0 up to the GUID count; DoEvents lets it paint before the long
        ' export work blocks the UI thread.
        If _ShowProgress = True Then
            _Progress = New frmProgress(False)
            With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = _NumToWork
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden exportiert... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With
            System.Windows.Forms.Application.DoEvents()
        End If

        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)

        Return True

    End Function

    ''' <summary>
    ''' Saves the table to FileName as sheet Arten_Tabelle, closes the progress form, clears the
    ''' taskbar state and reports whether the file now exists.
    ''' </summary>
    Private Function StopExport(Optional DeleteFile As Boolean = False) As Boolean
        Dim ColumnsNotToConvert As List(Of String) = Nothing

        ' With DeleteFile set, nothing is written and the progress form and taskbar are left as
        ' they are.
        If DeleteFile = True Then
            Return True
        End If

        'nun umschreiben nach Excel
        _App.NetObjects.Access.DataTableToExcelFile(_ExportTable, _FileName, "Arten_Tabelle",
                                                ColumnsNotToConvert
                                                )

        ' The file is written before the form is closed, so the form stays visible for the whole
        ' write.
        If _Progress IsNot Nothing Then
            _Progress.CloseProgress()
        End If

        _Progress = Nothing

        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
        System.Windows.Forms.Application.DoEvents()

        ' Success is judged only by the file existing afterwards, which also holds for a file that
        ' was already there.
        If System.IO.File.Exists(_FileName) = True Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Runs the export that StartExport prepared and returns True when the table was built and
    ''' StopExport was called, or False on cancel or error.
    ''' </summary>
    Public Function DoExport() As Boolean

        Dim ID_Art As Integer
        Dim ParentArtID As Integer
        Dim ID_ArtTyp As Integer
        Dim ID_TaxaStatus As Integer

        Dim BfNCodeParent As String

        Dim XWGS84 As Double
        Dim YWGS84 As Double

        Dim BfNCodes As New Text.StringBuilder

        Dim Jahr As Integer

        Dim LAEA10CellCode As String
        Dim TaxTyp As String

        Dim Beobs As clsBeobachtungen

        Dim Bundeland As clsBundesland

        Dim BundschlandGemetry As Geometry

        Dim BundeslandCode As String

        ' Species code mapped to cell code mapped to year range; both levels are sorted string
        ' dictionaries, so the output rows come out ordered by species code and then by cell code.
        Dim DataRaster As New SortedDictionary(Of String, SortedDictionary(Of String, udtDataRaster))
        Dim ArtRaster As SortedDictionary(Of String, udtDataRaster)
        Dim DataRasterValue As udtDataRaster

        Dim LAEAExtent As Extent = Nothing

        Dim Reader As DataRow

        Dim NewRow As DataRow

        ' Caches the resolved code for each ID_Art so the parent-walk lookups run once per
        ' species; an empty code marks a species that gets skipped.
        Dim ArtenListe As New Dictionary(Of Integer, String)
        ' Caches the Bundesland test for each cell: the value is the cell code when the cell's
        ' extent intersects the geometry and 0 when it does not or has no extent.
        Dim InlandGemetrieListe As New Dictionary(Of Integer, Integer)
        Dim BfNCodeSubspezies As String

        Try

            _WorkState = clsEnums.eExportState.InProgress
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)

            Beobs = New clsBeobachtungen(_App)
            ' The Bundesland geometry is built once and reused to test every cell.
            Bundeland = New clsBundesland(Properties.Bundesland)

            BundschlandGemetry = Bundeland.Geometry
            ' The return value is not used; the code relies on the geometry being reprojected in
            ' place from WGS84 (EPSG 4326) to EPSG 3035, the space in which cell extents are
            ' tested against it.
            Call New clsProjection().ProjectGeometry(BundschlandGemetry, 4326, 3035)

            ' GUIDs are gathered into comma-separated batches, and one query runs per batch
            ' instead of one per observation.
            For i As Integer = 0 To _Observations.Count - 1

                ' A cancel request is seen only here, once per GUID, so it takes effect between
                ' batches or while GUIDs are still being collected.
                If WorkState = clsEnums.eExportState.CancelQuestioned Then
                    _WorkState = clsEnums.eExportState.NoWork

                    RaiseEvent WorkCanceled()

                    Return False
                End If

                If BfNCodes.Length > 0 Then
                    BfNCodes.Append(",")
                End If

                BfNCodes.Append(Standard.Components.clsGlobalFunctions.FormatGUID(_Observations(i), _App.Database.OLEDBConnection, ",", True))

                ' The length is checked after appending, so a batch includes the GUID that pushed
                ' it past MaxQueryLength; the last GUID always flushes whatever remains.
                If BfNCodes.ToString.Length > _App.Database.MaxQueryLength OrElse i = _Observations.Count - 1 Then

                    Beobs.WhereClause = "tblDaten.GUID_Daten IN (" & BfNCodes.ToString & ")"
                    Beobs.DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenFFHAnalysisBeobachtungen

                    For Each Reader In Beobs.Dataset.Tables(0).Rows

                        ' Rows with a missing or zero year, either coordinate or species ID are
                        ' skipped, so 0 never becomes a real year and MinJahr = 0 can safely mark
                        ' a new entry.
                        If Standard.Components.clsGlobalFunctions.NZ(Reader("Jahr"), 0) = 0 Then
                            Continue For
                        End If
                        If Standard.Components.clsGlobalFunctions.NZ(Reader("xWGS84"), 0) = 0 Then
                            Continue For
                        End If
                        If Standard.Components.clsGlobalFunctions.NZ(Reader("yWGS84"), 0) = 0 Then
                            Continue For
                        End If
                        If Standard.Components.clsGlobalFunctions.NZ(Reader("ID_Art"), 0) = 0 Then
                            Continue For
                        End If

                        ' A MinJahr of 0 or less in Properties turns off the lower year bound.
                        If Properties.MinJahr > 0 Then
                            If Standard.Components.clsGlobalFunctions.NZ(Reader("Jahr"), 0) < Properties.MinJahr Then
                                Continue For
                            End If
                        End If

                        ID_Art = CInt(Standard.Components.clsGlobalFunctions.NZ(Reader("ID_Art"), 0))
                        ID_ArtTyp = CInt(Standard.Components.clsGlobalFunctions.NZ(Reader("ID_ArtenTyp"), 0))
                        ID_TaxaStatus = CInt(Standard.Components.clsGlobalFunctions.NZ(Reader("ID_TaxaStatus"), 0))

                        BfNCodeParent = CStr(Standard.Components.clsGlobalFunctions.NZ(Reader("BfN_Code"), ""))

                        Jahr = CInt(Standard.Components.clsGlobalFunctions.NZ(Reader("Jahr"), 0))

                        LAEA10CellCode = CStr(Standard.Components.clsGlobalFunctions.NZ(Reader("LAEACellCode"), ""))

                        XWGS84 = Standard.Components.clsGlobalFunctions.DBValueToDouble(Reader("xWGS84"))
                        YWGS84 = Standard.Components.clsGlobalFunctions.DBValueToDouble(Reader("yWGS84"))

                        ' Species flagged by IsNegativNachweis, IsDummyArt or IsNichtKartiert
                        ' never reach the output.
                        If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) = True Then
                            Continue For
                        End If

                        If _App.NetObjects.Functions.IsDummyArt(ID_Art) = True Then
                            Continue For
                        End If

                        If _App.NetObjects.Functions.IsNichtKartiert(ID_Art) = True Then
                            Continue For
                        End If

                        ' Code resolution runs only the first time an ID_Art appears; later rows
                        ' read the cached result below.
                        If ArtenListe.ContainsKey(ID_Art) = False Then

                            ' Taxa with ID_ArtenTyp above 140 or a nonzero ID_TaxaStatus are
                            ' walked up through ID_Parent until an ancestor has type 140 or less
                            ' and status 0, or no parent is left. Example: a row of type 150 whose
                            ' parent has type 120 and status 0 stops after one step at that
                            ' parent.
                            If ID_ArtTyp > 140 OrElse
                                ID_TaxaStatus > 0 Then
                                ParentArtID = ID_Art
                                Do
                                    'auf Parent wechseln, da BfN nur Genus/Arten macht

                                    If ID_TaxaStatus > 0 Then
                                        ParentArtID = CInt(Standard.Components.clsGlobalFunctions.NZ(_App.Database.DLookup("ID_Parent", "tblArten", "ID_Art=" & ParentArtID), 0))
                                        ID_TaxaStatus = CInt(Standard.Components.clsGlobalFunctions.NZ(_App.Database.DLookup("ID_TaxaStatus", "tblArten", "ID_Art=" & ParentArtID), 0))
                                        ID_ArtTyp = CInt(Standard.Components.clsGlobalFunctions.NZ(_App.Database.DLookup("ID_ArtenTyp", "tblArten", "ID_Art=" & ParentArtID), 0))
                                    Else
                                        If ID_ArtTyp > 140 Then
                                            ParentArtID = CInt(Standard.Components.clsGlobalFunctions.NZ(_App.Database.DLookup("ID_Parent", "tblArten", "ID_Art=" & ParentArtID), 0))
                                            ID_TaxaStatus = CInt(Standard.Components.clsGlobalFunctions.NZ(_App.Database.DLookup("ID_TaxaStatus", "tblArten", "ID_Art=" & ParentArtID), 0))
                                            ID_ArtTyp = CInt(Standard.Components.clsGlobalFunctions.NZ(_App.Database.DLookup("ID_ArtenTyp", "tblArten", "ID_Art=" & ParentArtID), 0))
                                        End If

                                    End If

                                    If ParentArtID = 0 Then
                                        Exit Do
                                    End If

                                    ' Each step reloads both tests from the new ancestor, so the
                                    ' loop stops at the first ancestor that passes them.
                                    If ID_ArtTyp <= 140 AndAlso ID_TaxaStatus = 0 Then
                                        Exit Do
                                    End If
                                Loop

                                ' The ancestor's code, trimmed and upper-cased, replaces the row's
                                ' own BfN_Code only when it is not empty.
                                BfNCodeSubspezies = (Standard.Components.clsGlobalFunctions.NZ(_App.Database.DLookup("BfN_Code", "tblArten", "ID_Art=" & ParentArtID), "")).ToString.Trim.ToUpper

                                If BfNCodeSubspezies <> "" Then
                                    BfNCodeParent = BfNCodeSubspezies
                                End If

                            End If

                            ' When no code has been found yet, every ancestor is searched upward
                            ' from the species itself and the first non-empty BfN_Code is taken.
                            If BfNCodeParent.Trim = "" Then
                                'direkten Zweig checken
                                ParentArtID = ID_Art
                                Do

                                    'auf Parent wechseln, da BfN nur Genus/Arten macht
                                    ParentArtID = CInt(Standard.Components.clsGlobalFunctions.NZ(_App.Database.DLookup("ID_Parent", "tblArten", "ID_Art=" & ParentArtID), 0))

                                    If ParentArtID = 0 Then
                                        Exit Do
                                    End If

                                    BfNCodeSubspezies = (Standard.Components.clsGlobalFunctions.NZ(_App.Database.DLookup("BfN_Code", "tblArten", "ID_Art=" & ParentArtID), "")).ToString.Trim.ToUpper

                                    If BfNCodeSubspezies <> "" Then
                                        BfNCodeParent = BfNCodeSubspezies
                                        Exit Do
                                    End If

                                Loop
                            End If

                            ' The empty result is cached as well, so a species without a code is
                            ' not resolved again.
                            ArtenListe.Add(ID_Art, BfNCodeParent.Trim)

                        End If

                        ' Every later row of the same species reuses the cached code, even when
                        ' its own BfN_Code column holds something else.
                        If ArtenListe(ID_Art).Trim = "" Then
                            Continue For
                        Else
                            BfNCodeParent = ArtenListe(ID_Art)
                        End If

                        ' A missing cell code is computed from the WGS84 coordinates through the
                        ' shared Fundpunkt object, which has to be set before its LAEA10CellCode
                        ' is read.
                        If LAEA10CellCode.Trim = "" Then
                            _App.NetObjects.Fundpunkt.SetNewFundpunkt(XWGS84, YWGS84, 4326)
                            LAEA10CellCode = _App.NetObjects.Fundpunkt.LAEA10CellCode
                        End If
                        If LAEA10CellCode.Trim = "" Then
                            Continue For
                        End If
                        ' Only numeric cell codes go on, since the code is converted with CInt and
                        ' CLng for the cache key and the extent lookup.
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(LAEA10CellCode) = False Then
                            Continue For
                        End If

                        ' Each cell's extent is built and intersected at most once per run; later
                        ' hits read the cached value.
                        If InlandGemetrieListe.ContainsKey(CInt(LAEA10CellCode)) = False Then
                            LAEAExtent = clsRasterFunctions.GetLAEA10Extent(CLng(LAEA10CellCode))

                            If LAEAExtent Is Nothing Then
                                InlandGemetrieListe.Add(CInt(LAEA10CellCode), 0)
                            Else
                                ' A cell counts when its extent polygon merely touches or overlaps
                                ' the Bundesland geometry, so border cells are included.
                                If BundschlandGemetry.Intersects(_App.NetObjects.GISFunctions.ExtentToPolygon(LAEAExtent)) = True Then
                                    InlandGemetrieListe.Add(CInt(LAEA10CellCode), CInt(LAEA10CellCode))
                                Else
                                    InlandGemetrieListe.Add(CInt(LAEA10CellCode), 0)
                                End If
                            End If
                        End If

                        ' A cached 0 means the cell lies outside the Bundesland or has no extent,
                        ' and the row is dropped.
                        If InlandGemetrieListe(CInt(LAEA10CellCode)) = 0 Then
                            Continue For
                        End If

                        ' The inner map is taken out of the outer map and added back once it is
                        ' updated.
                        If Not DataRaster.ContainsKey(BfNCodeParent) Then
                            ArtRaster = New SortedDictionary(Of String, udtDataRaster)
                        Else
                            ArtRaster = DataRaster(BfNCodeParent)
                            DataRaster.Remove(BfNCodeParent)
                        End If

                        ' udtDataRaster is a structure, so the dictionary returns a copy; the
                        ' updated copy must be removed and added again for the change to stick.
                        If Not ArtRaster.ContainsKey(LAEA10CellCode) Then
                            DataRasterValue = New udtDataRaster() With {.MinJahr = 0, .MaxJahr = 0}
                        Else
                            DataRasterValue = ArtRaster(LAEA10CellCode)
                            ArtRaster.Remove(LAEA10CellCode)
                        End If

                        ' The first year seen sets both bounds. Example: years 2015, 2010 and 2018
                        ' for the same cell give MinJahr 2010 and MaxJahr 2018.
                        If DataRasterValue.MinJahr = 0 Then
                            DataRasterValue.MinJahr = Jahr
                            DataRasterValue.MaxJahr = Jahr
                        Else
                            If DataRasterValue.MinJahr > Jahr Then
                                DataRasterValue.MinJahr = Jahr
                            End If
                            If DataRasterValue.MaxJahr < Jahr Then
                                DataRasterValue.MaxJahr = Jahr
                            End If
                        End If

                        ArtRaster.Add(LAEA10CellCode, DataRasterValue)

                        DataRaster.Add(BfNCodeParent, ArtRaster)

                    Next

                    ' The buffer is cleared only after a batch has run, so GUIDs keep piling up
                    ' until the next flush.
                    BfNCodes.Clear()

                End If

                ' The progress form steps once per GUID whether or not that GUID ended a batch.
                If _Progress IsNot Nothing Then
                    _Progress.PerformStep()
                End If

            Next

            BundeslandCode = _App.NetObjects.Functions.GetFFHBundeslandCode(Properties.Bundesland)

            ' Writes one output row for each species and cell pair that was aggregated.
            For Each BfNCodeParent In DataRaster.Keys

                ArtRaster = DataRaster(BfNCodeParent)

                ' The key is the species' BfN code; its taxon type is looked up from that code.
                TaxTyp = _App.NetObjects.Functions.GetFFHBFNTaxTyp(BfNCodeParent)

                For Each LAEA10CellCode In ArtRaster.Keys

                    DataRasterValue = ArtRaster(LAEA10CellCode)

                    NewRow = _ExportTable.NewRow()
                    NewRow("Bundesland") = BundeslandCode
                    NewRow("TaxTyp") = TaxTyp
                    NewRow("Art") = BfNCodeParent
                    ' The cell code string is split by position: for a code such as 12345678 this
                    ' gives 10kmE345N678, and codes shorter than five characters would throw here
                    ' and land in the Catch.
                    NewRow("CellCode") = "10kmE" & LAEA10CellCode.Substring(2, 3) & "N" & LAEA10CellCode.Substring(5)
                    NewRow("Jahr1") = DataRasterValue.MinJahr
                    NewRow("Jahr2") = DataRasterValue.MaxJahr
                    _ExportTable.Rows.Add(NewRow)

                Next

            Next

            If _Progress IsNot Nothing Then
                ' The bar is set to its maximum before the possibly slow Excel write.
                _Progress.Value = _Progress.MaxValue
                System.Windows.Forms.Application.DoEvents()
            End If

            ' StopExport also closes the progress form, so _Progress is Nothing from here on.
            StopExport(False)


            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()

            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)

            Return True
        Catch ex As Exception
            ' Any failure, including an empty table from a skipped StartExport, is logged, the
            ' form is closed and the state is reset so a new run can start.
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_BFN_Monitoring_Arten_Verbreitung", "DoExport", 0, 0, "", False)
            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
            End If
            _Progress = Nothing
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkCanceled()
            Return False
        Finally
            ' Runs on every exit path, including cancel and error, so the taskbar never stays in a
            ' progress state after DoExport returns.
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
        End Try

    End Function

End Class
