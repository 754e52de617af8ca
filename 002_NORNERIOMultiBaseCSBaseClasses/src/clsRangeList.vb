' Builds a per-species distribution table over map grid cells from observation records selected by
' GUID. Callers fill GUIDsDaten and set the raster type, precision, Bundesland and synonym option,
' then call DoWork. DoWork loads the Bundesland outline, queries the observations in GUID batches
' and hands each result set to AddDataset. AddDataset maps each observation coordinate to a grid
' cell and, when precision asks for it, a sub-cell, keeps only cells touching the outline, and
' accumulates counts, dates, years and reproduction IDs under a species key. DataTable and
' DataTableJahre flatten that accumulated state into rows, and DoWork never clears it, so results
' add up across runs.
Imports NORNERIO.MultiBaseCS.Tables
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses
Imports DotSpatial.Data

Public Class clsRangeList

    ''' <summary>
    ''' Raised once for each result row handed to AddDataset, before the row is examined, so rows
    ''' that are skipped later still fire it.
    ''' </summary>
    Public Event WorkStep()
    Public Event WorkStarted()
    ''' <summary>
    ''' After WorkStarted, DoWork raises exactly one of WorkDone or WorkCanceled, depending on
    ''' whether the state was still InProgress when DoWorkInt returned.
    ''' </summary>
    Public Event WorkDone()
    Public Event WorkCanceled()

    ''' <summary>
    ''' NoWork holds outside a run and InProgress during DoWork. CancelQuestioned is set once a
    ''' cancel is requested; the loops in DoWorkInt and AddDataset poll it and stop.
    ''' </summary>
    Public Enum eWorkState
        NoWork = 0
        InProgress = 1
        CancelQuestioned = 2
    End Enum

    Private WithEvents _Timer As New System.Windows.Forms.Timer
    Private _WorkState As eWorkState = eWorkState.NoWork
    Private _NumWorkDone As Integer = 0
    ''' <summary>
    ''' Accumulated result, keyed by species key: a plain species ID, the ID prefixed with "NEG:" or
    ''' "NK:", or "D:" followed by the DummyArt text. Keys enumerate in sorted string order, so both
    ''' output tables list species in key order, not in the order they were found.
    ''' </summary>
    Private _RangeListArten As New SortedList(Of String, clsRangeListArt)
    ''' <summary>
    ''' The Bundesland outline after projection into the raster's coordinate system, together with
    ''' its bounding box, which serves as a cheap pre-filter before the exact intersection test.
    ''' </summary>
    Private _GeometryBundesland As Geometry
    Private _GeometryBundeslandExtent As Extent
    ''' <summary>
    ''' Per-run caches keyed by the formatted coordinate string: the raster item for a coordinate,
    ''' its sub-cell value, and coordinates already rejected. DoWork creates them anew at the start
    ''' of every run.
    ''' </summary>
    Private _List_Rasters As Dictionary(Of String, clsRasterItem) = Nothing
    Private _List_RasterValues As Dictionary(Of String, Integer) = Nothing
    Private _List_NotContains As List(Of String) = Nothing
    ''' <summary>
    ''' Smallest positive year and largest year seen across all AddDataset calls; both stay 0 until
    ''' a year is found. Together they decide the year columns of DataTableJahre.
    ''' </summary>
    Private _JahrMin As Integer = 0
    Private _JahrMax As Integer = 0
    Private WithEvents _Progress As frmProgress = Nothing

    Public Property JoinSynonyme As Boolean = False
    Public Property Application As clsApplication = Nothing
    Public Property IsShowJahre As Boolean = False
    Public Property FillAllRasters As Boolean = True
    Public Property Genauigkeit As clsEnums.eToleranz = clsEnums.eToleranz.Raster_MTB
    Public Property RasterType As NORNERIO.Standard.GIS.clsFunctions.eRasterType = NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_10
    Public Property GUIDsDaten As clsGUIDCollection = Nothing
    Public Property Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.Mecklenburg_Vorpommern

    ''' <summary>
    ''' Maps the chosen precision to the subdivision depth passed to GetRasterValue, e.g.
    ''' Raster_4tel_Quadrant gives 2. A result of 0 means cells are not subdivided, so every
    ''' observation in a cell gets RasterValue 0.
    ''' </summary>
    Private ReadOnly Property RasterLength As Integer
        Get
            Select Case Genauigkeit
                Case clsEnums.eToleranz.genau_100_bis_500_m : Return 5
                Case clsEnums.eToleranz.genau_500_bis_1000_m : Return 4
                Case clsEnums.eToleranz.Raster_16tel_Quadrant : Return 3
                Case clsEnums.eToleranz.Raster_4tel_Quadrant : Return 2
                Case clsEnums.eToleranz.Raster_Quadrant : Return 1
                Case clsEnums.eToleranz.Raster_TK25_Quadrant_ungenau, clsEnums.eToleranz.Raster_MTB, clsEnums.eToleranz.ungenau : Return 0
                Case Else : Return 0
            End Select
        End Get
    End Property

    Public Property Progress As frmProgress
        Get
            Return _Progress
        End Get
        Set(value As frmProgress)
            _Progress = value
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores the assigned value. Any assignment during a run turns the state into
    ''' CancelQuestioned, and outside a run it has no effect, so outside code can only request a
    ''' cancel through it.
    ''' </summary>
    Public Property WorkState As clsRangeList.eWorkState
        Get
            Return _WorkState
        End Get
        Set(value As clsRangeList.eWorkState)
            If _WorkState = clsRangeList.eWorkState.InProgress Then
                _WorkState = clsRangeList.eWorkState.CancelQuestioned
            End If
        End Set
    End Property

    ''' <summary>
    ''' NumToWork counts GUIDs, while NumWorkDone counts result rows, so the two need not match when
    ''' a run finishes.
    ''' </summary>
    Public ReadOnly Property NumToWork As Integer
        Get
            Return GUIDsDaten.Count
        End Get
    End Property

    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property

    Public ReadOnly Property NumRangeListArten As Integer
        Get
            Return _RangeListArten.Count
        End Get
    End Property

    ''' <summary>
    ''' Each read rebuilds the table from scratch, including database lookups for reproduction
    ''' values, so keeping the returned table is cheaper than reading the property repeatedly.
    ''' </summary>
    Public ReadOnly Property DataTable As DataTable
        Get
            Return GetDataTable()
        End Get
    End Property

    Public ReadOnly Property DataTableJahre As DataTable
        Get
            Return GetDataTableJahre()
        End Get
    End Property

    ''' <summary>
    ''' The GUID collection is created with the same application object; GUIDsDaten is a public
    ''' property and can be replaced afterwards.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
        GUIDsDaten = New clsGUIDCollection(Me.Application)
    End Sub

    ''' <summary>
    ''' Produces one row per species key and grid cell. Descriptive columns come from the species
    ''' data, and the count, last find, detection years and highest reproduction value come from the
    ''' accumulated item.
    ''' </summary>
    Private Function GetDataTable() As DataTable

        Dim oArtData As clsArtData = Nothing
        Dim oRangeListArt As clsRangeListArt = Nothing
        Dim oRangeListItem As clsRangeListItem = Nothing
        Dim tblRange As DataTable = Nothing
        Dim tblRow As DataRow = Nothing
        Dim ID_Art As String = ""
        Dim Art_Deutsch As String = ""
        Dim Art_Wissenschaftlich As String = ""
        Dim Autor As String = ""
        Dim BfN_Code As String = ""
        Dim Systemcode As String = ""
        Dim FamilyCode As String = ""
        Dim ID_ArtFamily As Integer = 0
        Dim ID_Reproduktion As Integer = 0
        Dim Reproduktion As String = ""

        tblRange = New DataTable

        tblRange.Columns.Add(New DataColumn("Art_Deutsch", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("Art_Wissenschaftlich", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("Autor", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("Family", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("SystemCode", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("BfN_Code", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("RasterName", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("RasterElement", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("RasterWert", Type.GetType("System.Int32")))
        tblRange.Columns.Add(New DataColumn("Anzahl_Beobachtungen", Type.GetType("System.Int32")))
        tblRange.Columns.Add(New DataColumn("Letzter_Fund", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("Letzter_Fund_Jahr", Type.GetType("System.Int32")))
        tblRange.Columns.Add(New DataColumn("Nachweisjahre", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("Max_Reproduktion", Type.GetType("System.String")))

        For Each sRangeListArt As String In _RangeListArten.Keys

            oRangeListArt = _RangeListArten.Item(sRangeListArt)
            ' Resetting here keeps a species without a family from inheriting the previous
            ' species' family name.
            FamilyCode = ""

            ' The key prefix is tested in the order NEG:, NK:, D:. A key without a prefix is a
            ' species ID and is looked up directly.
            If sRangeListArt.StartsWith("NEG:") Then
                'Negativnachweis
                ID_Art = sRangeListArt.Replace("NEG:", "").Trim
                oArtData = Application.NetObjects.ArtData.ArtData(ID_Art)
                Art_Deutsch = oArtData.Art_Deutsch & " (Negativnachweis)"
                Art_Wissenschaftlich = oArtData.Art_Wissenschaftlich & " (Negativnachweis)"
                Autor = oArtData.Autor
                BfN_Code = oArtData.BfN_Code
                Systemcode = oArtData.SystemCode
                ' The family name is filled only when a positive family ID comes back for the
                ' species' SystemCode.
                ID_ArtFamily = Application.NetObjects.Functions.GetFamilyIDArt(Application, Systemcode)
                If ID_ArtFamily > 0 Then
                    FamilyCode = Application.NetObjects.ArtData.ArtData(ID_ArtFamily).DisplayText
                End If

            Else

                If sRangeListArt.StartsWith("NK:") Then
                    'Nicht kartiert
                    ID_Art = sRangeListArt.Replace("NK:", "").Trim
                    oArtData = Application.NetObjects.ArtData.ArtData(ID_Art)
                    Art_Deutsch = oArtData.Art_Deutsch & " (nicht kartiert)"
                    Art_Wissenschaftlich = oArtData.Art_Wissenschaftlich & " (nicht kartiert)"
                    Autor = oArtData.Autor
                    BfN_Code = oArtData.BfN_Code
                    Systemcode = oArtData.SystemCode
                    ID_ArtFamily = Application.NetObjects.Functions.GetFamilyIDArt(Application, Systemcode)
                    If ID_ArtFamily > 0 Then
                        FamilyCode = Application.NetObjects.ArtData.ArtData(ID_ArtFamily).DisplayText
                    End If
                Else

                    ' D: keys carry the DummyArt text rather than an ID, so no species lookup is
                    ' made and Autor, BfN_Code and SystemCode stay empty.
                    If sRangeListArt.StartsWith("D:") Then
                        'Nicht eingepflegte Arten
                        ID_Art = sRangeListArt.Replace("D:", "").Trim
                        Art_Deutsch = "Nicht eingepflegte Art: " & ID_Art
                        Art_Wissenschaftlich = "Nicht eingepflegte Art:" & ID_Art
                        Autor = ""
                        BfN_Code = ""
                        Systemcode = ""
                    Else
                        oArtData = Application.NetObjects.ArtData.ArtData(sRangeListArt)
                        Art_Deutsch = oArtData.Art_Deutsch
                        Art_Wissenschaftlich = oArtData.Art_Wissenschaftlich
                        Autor = oArtData.Autor
                        BfN_Code = oArtData.BfN_Code
                        Systemcode = oArtData.SystemCode
                        ID_ArtFamily = Application.NetObjects.Functions.GetFamilyIDArt(Application, Systemcode)
                        If ID_ArtFamily > 0 Then
                            FamilyCode = Application.NetObjects.ArtData.ArtData(ID_ArtFamily).DisplayText
                        End If
                    End If
                End If

            End If

            ' Each cell entry of the species becomes one row; the species columns are repeated on
            ' every row.
            For Each sRasterItem As String In oRangeListArt.RangeListItems.Keys
                oRangeListItem = oRangeListArt.RangeListItems.Item(sRasterItem)
                tblRow = tblRange.NewRow()
                With tblRow
                    .Item("Art_Deutsch") = Art_Deutsch
                    .Item("Art_Wissenschaftlich") = Art_Wissenschaftlich
                    .Item("Autor") = Autor
                    .Item("BfN_Code") = BfN_Code
                    .Item("Family") = FamilyCode
                    .Item("SystemCode") = Systemcode
                    .Item("RasterName") = oRangeListItem.RasterItemName
                    .Item("RasterElement") = oRangeListItem.RasterItemValue
                    .Item("RasterWert") = oRangeListItem.RasterValue
                    .Item("Anzahl_Beobachtungen") = oRangeListItem.Anzahl
                    ' Letzter_Fund stays DBNull when no date was recorded or the stored date has
                    ' zero ticks, which is DateTime.MinValue.
                    If oRangeListItem.LetzterFund_Datum.HasValue Then
                        If oRangeListItem.LetzterFund_Datum.Value.Ticks > 0 Then
                            .Item("Letzter_Fund") = oRangeListItem.LetzterFund_Datum.Value.ToString("dd.MM.yyyy")
                        End If
                    End If
                    .Item("Letzter_Fund_Jahr") = oRangeListItem.LetzterFund_Jahr
                    .Item("Nachweisjahre") = oRangeListItem.Nachweisjahre
                    ' Takes the highest ID_Wertigkeit among the item's reproduction IDs in
                    ' tblReproduktion, skipping null and non-positive values, then looks up the
                    ' Kuerzel for that rank. For example, IDs ranked 2 and 5 give the Kuerzel of
                    ' rank 5; if no rank is positive the column stays DBNull.
                    If oRangeListItem.IDs_Reproduktion.Count > 0 Then
                        ID_Reproduktion = 0
                        ID_Reproduktion = Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, "ID_Wertigkeit", "tblReproduktion", "ID_Reproduktion IN (" & oRangeListItem.ID_Reproduktion_SQL_IN & ") AND NOT ID_Wertigkeit IS NULL AND ID_Wertigkeit > 0", 0, Nothing, True)
                        If ID_Reproduktion > 0 Then
                            Reproduktion = Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Kuerzel", "tblReproduktion", "ID_Wertigkeit=" & ID_Reproduktion, 0, Nothing, True)
                            .Item("Max_Reproduktion") = Reproduktion
                        End If
                    End If
                End With
                tblRange.Rows.Add(tblRow)
            Next

        Next

        Return tblRange

    End Function

    ''' <summary>
    ''' Builds the same species and cell rows as GetDataTable, but with one count column per year
    ''' from _JahrMin to _JahrMax instead of the summary columns.
    ''' </summary>
    Private Function GetDataTableJahre() As DataTable

        Dim oArtData As clsArtData = Nothing
        Dim oRangeListArt As clsRangeListArt = Nothing
        Dim oRangeListItem As clsRangeListItem = Nothing
        Dim tblRange As DataTable = Nothing
        Dim tblRow As DataRow = Nothing
        Dim ID_Art As String = ""
        Dim Art_Deutsch As String = ""
        Dim Art_Wissenschaftlich As String = ""
        Dim Autor As String = ""
        Dim BfN_Code As String = ""
        Dim Systemcode As String = ""
        Dim FamilyCode As String = ""
        Dim ID_ArtFamily As Integer = 0


        tblRange = New DataTable

        tblRange.Columns.Add(New DataColumn("Art_Deutsch", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("Art_Wissenschaftlich", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("Autor", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("Family", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("SystemCode", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("BfN_Code", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("RasterName", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("RasterElement", Type.GetType("System.String")))
        tblRange.Columns.Add(New DataColumn("RasterWert", Type.GetType("System.Int32")))

        ' If observations span only 2015 and 2018, this adds four columns, Anzahl_2015 through
        ' Anzahl_2018. If no dated row was ever seen, both bounds are 0 and a single Anzahl_0
        ' column is made.
        For z As Integer = _JahrMin To _JahrMax
            tblRange.Columns.Add(New DataColumn("Anzahl_" & z, Type.GetType("System.Int32")))
        Next


        For Each sRangeListArt As String In _RangeListArten.Keys

            oRangeListArt = _RangeListArten.Item(sRangeListArt)
            FamilyCode = ""

            If sRangeListArt.StartsWith("NEG:") Then
                'Negativnachweis
                ID_Art = sRangeListArt.Replace("NEG:", "").Trim
                oArtData = Application.NetObjects.ArtData.ArtData(ID_Art)
                Art_Deutsch = oArtData.Art_Deutsch & " (Negativnachweis)"
                Art_Wissenschaftlich = oArtData.Art_Wissenschaftlich & " (Negativnachweis)"
                Autor = oArtData.Autor
                BfN_Code = oArtData.BfN_Code
                Systemcode = oArtData.SystemCode
                ID_ArtFamily = Application.NetObjects.Functions.GetFamilyIDArt(Application, Systemcode)
                If ID_ArtFamily > 0 Then
                    FamilyCode = Application.NetObjects.ArtData.ArtData(ID_ArtFamily).DisplayText
                End If
            Else

                If sRangeListArt.StartsWith("NK:") Then
                    'Nicht kartiert
                    ID_Art = sRangeListArt.Replace("NK:", "").Trim
                    oArtData = Application.NetObjects.ArtData.ArtData(ID_Art)
                    Art_Deutsch = oArtData.Art_Deutsch & " (nicht kartiert)"
                    Art_Wissenschaftlich = oArtData.Art_Wissenschaftlich & " (nicht kartiert)"
                    Autor = oArtData.Autor
                    BfN_Code = oArtData.BfN_Code
                    Systemcode = oArtData.SystemCode
                    ID_ArtFamily = Application.NetObjects.Functions.GetFamilyIDArt(Application, Systemcode)
                    If ID_ArtFamily > 0 Then
                        FamilyCode = Application.NetObjects.ArtData.ArtData(ID_ArtFamily).DisplayText
                    End If
                Else

                    If sRangeListArt.StartsWith("D:") Then
                        'Nicht eingepflegte Arten
                        ID_Art = sRangeListArt.Replace("D:", "").Trim
                        Art_Deutsch = "Nicht eingepflegte Art: " & ID_Art
                        Art_Wissenschaftlich = "Nicht eingepflegte Art:" & ID_Art
                        Autor = ""
                        BfN_Code = ""
                        Systemcode = ""
                    Else
                        oArtData = Application.NetObjects.ArtData.ArtData(sRangeListArt)
                        Art_Deutsch = oArtData.Art_Deutsch
                        Art_Wissenschaftlich = oArtData.Art_Wissenschaftlich
                        Autor = oArtData.Autor
                        BfN_Code = oArtData.BfN_Code
                        Systemcode = oArtData.SystemCode
                        ID_ArtFamily = Application.NetObjects.Functions.GetFamilyIDArt(Application, Systemcode)
                        If ID_ArtFamily > 0 Then
                            FamilyCode = Application.NetObjects.ArtData.ArtData(ID_ArtFamily).DisplayText
                        End If
                    End If
                End If

            End If


            For Each sRasterItem As String In oRangeListArt.RangeListItems.Keys

                oRangeListItem = oRangeListArt.RangeListItems.Item(sRasterItem)
                tblRow = tblRange.NewRow()
                With tblRow
                    .Item("Art_Deutsch") = Art_Deutsch
                    .Item("Art_Wissenschaftlich") = Art_Wissenschaftlich
                    .Item("Autor") = Autor
                    .Item("BfN_Code") = BfN_Code
                    .Item("Family") = FamilyCode
                    .Item("SystemCode") = Systemcode
                    .Item("RasterName") = oRangeListItem.RasterItemName
                    .Item("RasterElement") = oRangeListItem.RasterItemValue
                    .Item("RasterWert") = oRangeListItem.RasterValue

                    ' Years without records get 0. Counts stored under year 0 (rows without any
                    ' year) appear only in the Anzahl_0 case, because positive bounds never
                    ' include 0.
                    For z As Integer = _JahrMin To _JahrMax
                        If oRangeListItem.Jahre.ContainsKey(z) Then
                            .Item("Anzahl_" & z) = oRangeListItem.Jahre.Item(z)
                        Else
                            .Item("Anzahl_" & z) = 0
                        End If
                    Next
                End With
                tblRange.Rows.Add(tblRow)

            Next

        Next

        Return tblRange

    End Function

    ''' <summary>
    ''' Adding a GUID that is already present, or removing one that is absent, does nothing, so
    ''' through these methods each GUID is held at most once.
    ''' </summary>
    Public Sub Add_GUID_Daten(ByVal GUID_Daten As String)
        If Not GUIDsDaten.Contains(GUID_Daten) Then
            GUIDsDaten.Add(GUID_Daten)
        End If
    End Sub

    Public Sub Remove_GUID_Daten(ByVal GUID_Daten As String)
        If GUIDsDaten.Contains(GUID_Daten) Then
            GUIDsDaten.Remove(GUID_Daten)
        End If
    End Sub

    Public Sub Clear_GUID_Daten()
        GUIDsDaten.Clear()
    End Sub


    ''' <summary>
    ''' Runs in this order: check the connection and the input, set up progress, create the caches,
    ''' prepare the outline, process, raise the final event, then clean up.
    ''' </summary>
    Public Sub DoWork(Optional ByVal ShowProgress As Boolean = True)

        Dim bCloseProgress As Boolean = False
        Dim sBundeslandCoordinates As String = ""
        Dim oBundesland As clsBundesland = Nothing

        ' Both checks return before any state changes, so no events fire and WorkState stays
        ' NoWork.
        If Application.Database.OLEDBConnection Is Nothing Then
            MessageBox.Show("Es ist keine gültige Datenbankverbindung vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If GUIDsDaten.Count = 0 Then
            MessageBox.Show("Es sind keine Daten für die Auswertung vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' A progress form is created only when none was supplied through Progress. bCloseProgress
        ' records that this method owns it, so only a form created here is closed at the end.
        If ShowProgress Then
            If _Progress Is Nothing Then
                _Progress = New frmProgress(False)
                bCloseProgress = True
            End If
        End If

        If Not _Progress Is Nothing Then
            With _Progress
                .AllowCancel = True
                .MinValue = 0
                ' The maximum is the GUID count, but PerformStep runs once per result row, so the
                ' bar can overshoot or stop short when GUIDs do not map one-to-one to rows.
                .MaxValue = GUIDsDaten.Count()
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden verarbeitet... Bitte warten..."
                .Show(Me.Application.System.MainWindow)
                .Refresh()
            End With
        End If

        ' Only the caches are recreated here. _RangeListArten, _NumWorkDone and the year bounds
        ' carry over, so a second DoWork adds to the earlier result.
        _List_Rasters = New Dictionary(Of String, clsRasterItem)
        _List_RasterValues = New Dictionary(Of String, Integer)
        _List_NotContains = New List(Of String)

        oBundesland = New clsBundesland(Bundesland)

        ' The outline is written as text and parsed back, giving _GeometryBundesland an object of
        ' its own for the projection below. FromPROJ4String sets CoordSys to the outline's system,
        ' so IsEqual and the source EPSG below describe the outline.
        sBundeslandCoordinates = NORNERIO.Standard.GIS.clsFunctions.GeometryToString(oBundesland.Geometry)
        _GeometryBundesland = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(sBundeslandCoordinates)
        Application.NetObjects.CoordSys.FromPROJ4String(oBundesland.GeometryPROJ4)

        ' The LAEA raster types project the outline into EPSG 3035 and every other type into EPSG
        ' 4258. The projection is skipped when the outline's system already matches.
        Select Case RasterType

            Case NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_1, NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_10
                If Not Application.NetObjects.CoordSys.IsEqual(3035) Then
                    Application.NetObjects.Projection.ProjectGeometry(_GeometryBundesland,
                                                   Application.NetObjects.CoordSys.EPSG,
                                                   3035)
                End If

            Case Else
                If Not Application.NetObjects.CoordSys.IsEqual(4258) Then
                    Application.NetObjects.Projection.ProjectGeometry(_GeometryBundesland,
                                                   Application.NetObjects.CoordSys.EPSG,
                                                   4258)
                End If

        End Select


        ' The envelope is computed once here for the bounding-box pretest in both CheckBundesland
        ' functions.
        _GeometryBundeslandExtent = New Extent(_GeometryBundesland.EnvelopeInternal)

        _WorkState = eWorkState.InProgress
        RaiseEvent WorkStarted()

        DoWorkInt()

        ' InProgress survives only when no cancel was seen. A cancel leaves either NoWork (set by
        ' DoWorkInt) or CancelQuestioned (cancel during the last batch), and both lead to
        ' WorkCanceled.
        If _WorkState = eWorkState.InProgress Then
            _WorkState = eWorkState.NoWork
            RaiseEvent WorkDone()
        Else
            _WorkState = eWorkState.NoWork
            RaiseEvent WorkCanceled()
        End If

        ' _Progress may already be Nothing because DoWorkInt's cancel path closes and clears it,
        ' even a form the caller supplied.
        If bCloseProgress Then
            If Not _Progress Is Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
            End If
        End If

        ' The raster and sub-cell caches are dropped after the run; _List_NotContains stays until
        ' the next DoWork replaces it.
        If Not _List_Rasters Is Nothing Then
            _List_Rasters.Clear()
            _List_Rasters = Nothing
        End If

        If Not _List_RasterValues Is Nothing Then
            _List_RasterValues.Clear()
            _List_RasterValues = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Tests the bounding boxes first, which quickly rejects distant cells, then the exact
    ''' intersection. A cell passes if it touches the outline at all, even when most of it lies
    ''' outside.
    ''' </summary>
    Private Function CheckBundesland_RasterItem(ByVal oRasterItem As clsRasterItem) As Boolean
        If _GeometryBundeslandExtent.Intersects(oRasterItem.Polygon.Envelope.EnvelopeInternal) = False Then Return False
        If _GeometryBundesland.Intersects(oRasterItem.Polygon) = False Then Return False
        Return True
    End Function

    Private Function CheckBundesland_Polygon(ByVal oPolygon As Polygon) As Boolean
        If _GeometryBundeslandExtent.Intersects(oPolygon.Envelope.EnvelopeInternal) = False Then Return False
        If _GeometryBundesland.Intersects(oPolygon) = False Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Sends the GUIDs as comma-separated IN lists in batches limited by MaxQueryLength and passes
    ''' each returned dataset to AddDataset.
    ''' </summary>
    Private Sub DoWorkInt()

        Dim WhereClause As New System.Text.StringBuilder
        Dim GUID_Daten As String = ""
        Dim oRangeListDataset As DataSet = Nothing
        Dim oBeobachtungen As clsBeobachtungen = Nothing

        For nGUID As Integer = 0 To GUIDsDaten.Count - 1

            ' Cancel is checked once per GUID, before it is appended. Rows of a batch already
            ' queried are stopped by AddDataset's own check.
            If _WorkState = eWorkState.CancelQuestioned Then
                If Not _Progress Is Nothing Then
                    _Progress.CloseProgress()
                    _Progress = Nothing
                End If
                _WorkState = eWorkState.NoWork
                Exit For
            End If

            GUID_Daten = GUIDsDaten.Item(nGUID)

            If WhereClause.Length > 0 Then
                WhereClause.Append(",")
            End If
            WhereClause.Append(Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True))

            ' A batch is sent at the last GUID, or as soon as the list grows past MaxQueryLength.
            ' Since the check follows the append, a batch may exceed the limit by one GUID. With
            ' 40 characters per formatted GUID plus comma and a limit of 1000, 25 GUIDs give 999
            ' characters, and the 26th gives 1039 and triggers the query.
            If (nGUID = GUIDsDaten.Count - 1) Or WhereClause.Length > Application.Database.MaxQueryLength Then

                ' Each batch gets a new clsBeobachtungen filtered on tblDaten.GUID_Daten with the
                ' range-list dataset type; reading Dataset returns the result for that filter.
                oBeobachtungen = New clsBeobachtungen(Application)

                With oBeobachtungen
                    .WhereClause = "tblDaten.GUID_Daten IN (" & WhereClause.ToString() & ")"
                    .DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenRangeListe
                    oRangeListDataset = .Dataset
                End With

                If Not oRangeListDataset Is Nothing Then
                    AddDataset(oRangeListDataset)
                End If

                ' Clearing after every query starts the next batch empty, so no GUID is sent
                ' twice.
                WhereClause.Clear()

            End If

        Next

    End Sub

    ''' <summary>
    ''' For each row: resolves the species key, maps the coordinate to a cell and sub-cell inside
    ''' the outline, and updates that species' entry for the cell.
    ''' </summary>
    Private Sub AddDataset(ByVal oDataset As DataSet)

        Dim oRangeListArt As clsRangeListArt = Nothing
        Dim oRangeListItem As clsRangeListItem = Nothing
        Dim oRasterItem As clsRasterItem = Nothing
        Dim oPolygon As Polygon = Nothing

        Dim nXProjected As Double = Nothing
        Dim nYProjected As Double = Nothing

        Dim ID_Art As Integer = 0
        Dim ID_Art_NichtKartiert As Integer = 0
        Dim ID_Art_Negativnachweis As Integer = 0
        Dim ID_TaxaStatus As Integer = 0
        Dim ID_Parent As Integer = 0

        Dim sKeyRasterList As String = ""
        Dim sRasterItemValue As String = ""
        Dim sKeyRasterArten As String = ""
        Dim Datum As String = ""
        Dim dtmDatum As DateTime

        Dim Jahr As Integer = 0
        Dim RasterValue As Integer = 0
        Dim ID_Reproduktion As Integer = 0

        If oDataset Is Nothing Then
            Exit Sub
        End If

        If oDataset.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If

        For Each oRow As DataRow In oDataset.Tables(0).Rows

            ' The counter and the progress bar advance before the cancel check and before the row
            ' is validated, so skipped rows count as done.
            _NumWorkDone += 1

            If Not _Progress Is Nothing Then
                _Progress.PerformStep()
            End If

            If _WorkState = eWorkState.CancelQuestioned Then
                Exit Sub
            End If

            RaiseEvent WorkStep()

            ' Reset per row, because a branch that does not assign a value would otherwise keep
            ' the previous row's value.
            ID_Art = 0
            ID_Art_NichtKartiert = 0
            ID_Art_Negativnachweis = 0
            ID_TaxaStatus = 0
            ID_Parent = 0

            nXProjected = 0
            nYProjected = 0

            ID_Art = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Art"), 0)
            ID_Art_NichtKartiert = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Art_NichtKartiert"), 0)
            ID_Art_Negativnachweis = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Art_Negativnachweis"), 0)
            ID_TaxaStatus = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_TaxaStatus"), 0)
            ID_Parent = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Parent"), 0)

            ' The coordinates come from xWGS84/yWGS84 and go to the raster lookups together with
            ' the WGS84 PROJ4 string.
            nXProjected = Standard.Components.clsGlobalFunctions.DBValueToDouble(oRow.Item("xWGS84"))
            nYProjected = Standard.Components.clsGlobalFunctions.DBValueToDouble(oRow.Item("yWGS84"))
            sKeyRasterArten = ""

            RasterValue = 0

            ' A row without a species ID is counted in progress but adds nothing.
            If ID_Art = 0 Then
                'Keine Art angegeben

            Else

                ' Resolved in the order negative evidence, not mapped, dummy, ordinary species;
                ' each branch reads its own status and parent columns. Example for an ordinary
                ' row: ID_Art 120 with status 2, parent 118 and JoinSynonyme on gives key "118"
                ' and ID_Art 118; with JoinSynonyme off the key is "120".
                If Application.NetObjects.Functions.IsNegativNachweis(ID_Art) Then

                    ID_TaxaStatus = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_TaxaStatus_Negativ"), 0)
                    ID_Parent = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Parent_Negativ"), 0)

                    If ID_TaxaStatus = 2 AndAlso JoinSynonyme Then
                        sKeyRasterArten = "NEG:" & ID_Parent
                        ID_Art = ID_Parent
                    Else
                        sKeyRasterArten = "NEG:" & ID_Art_Negativnachweis
                        ID_Art = ID_Art_Negativnachweis
                    End If

                Else

                    If Application.NetObjects.Functions.IsNichtKartiert(ID_Art) Then
                        ID_TaxaStatus = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_TaxaStatus_NichtKartiert"), 0)
                        ID_Parent = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Parent_NichtKartiert"), 0)

                        If ID_TaxaStatus = 2 AndAlso JoinSynonyme Then
                            sKeyRasterArten = "NK:" & ID_Parent
                            ID_Art = ID_Parent
                        Else
                            sKeyRasterArten = "NK:" & ID_Art_NichtKartiert
                            ID_Art = ID_Art_NichtKartiert
                        End If

                    Else

                        ' Dummy species are keyed by the DummyArt text, so dummy rows with the
                        ' same text share one entry whatever their ID_Art.
                        If Application.NetObjects.Functions.IsDummyArt(ID_Art) Then
                            sKeyRasterArten = "D:" & Standard.Components.clsGlobalFunctions.NZ(oRow.Item("DummyArt"), "")
                            ID_Art = ID_Art
                        Else

                            ID_TaxaStatus = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_TaxaStatus"), 0)
                            ID_Parent = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Parent"), 0)
                            If ID_TaxaStatus = 2 AndAlso JoinSynonyme Then
                                sKeyRasterArten = ID_Parent
                                ID_Art = ID_Parent
                            Else
                                sKeyRasterArten = ID_Art
                            End If

                        End If

                    End If

                End If

                ' Coordinates are rounded to five decimals, so points that are equal after
                ' rounding share every cache entry. With a period as decimal separator, 12.345678
                ' and 53.1 give "12.34568-53.10000"; the current culture's separator is used.
                sKeyRasterList = nXProjected.ToString("0.00000") & "-" & nYProjected.ToString("0.00000")

                ' A coordinate already rejected skips all geometry work.
                If _List_NotContains.Contains(sKeyRasterList) Then
                    Continue For
                End If

                If Not _List_Rasters.ContainsKey(sKeyRasterList) Then

                    Select Case RasterType

                        Case NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_10
                            oRasterItem = Application.NetObjects.GISFunctions.GetLAEA10Item(nXProjected, nYProjected, clsCoordinateSystems.Proj4_WGS84)

                        Case NORNERIO.Standard.GIS.clsFunctions.eRasterType.Germany_ETRS_LAEA_1
                            oRasterItem = Application.NetObjects.GISFunctions.GetLAEA1Item(nXProjected, nYProjected, clsCoordinateSystems.Proj4_WGS84)

                        Case Else
                            oRasterItem = Application.NetObjects.GISFunctions.GetTK25Item(nXProjected, nYProjected, clsCoordinateSystems.Proj4_WGS84)

                    End Select

                    ' No raster item means the point lies outside the grid; the coordinate is
                    ' cached as rejected.
                    If oRasterItem Is Nothing Then
                        _List_NotContains.Add(sKeyRasterList)
                        Continue For
                    End If

                    ' A cell that does not touch the outline is rejected and cached, so later rows
                    ' at the same coordinate skip the geometry test.
                    If Not CheckBundesland_RasterItem(oRasterItem) Then
                        _List_NotContains.Add(sKeyRasterList)
                        Continue For
                    End If

                    _List_Rasters.Add(sKeyRasterList, oRasterItem)

                Else
                    oRasterItem = _List_Rasters.Item(sKeyRasterList)
                End If

                If oRasterItem Is Nothing Then Continue For

                ' GetRasterValue computes the sub-cell number at the RasterLength depth, and the
                ' child polygon is tested against the outline on its own. A sub-cell can fail even
                ' when its parent cell passed; the coordinate is then cached as rejected.
                If Not RasterLength = 0 Then

                    If Not _List_RasterValues.ContainsKey(sKeyRasterList) Then
                        RasterValue = oRasterItem.GetRasterValue(nXProjected, nYProjected, clsCoordinateSystems.Proj4_WGS84, RasterLength, 1)
                        oPolygon = oRasterItem.ChildPolygon(RasterValue)
                        If Not CheckBundesland_Polygon(oPolygon) Then
                            _List_NotContains.Add(sKeyRasterList)
                            Continue For
                        End If
                        _List_RasterValues.Add(sKeyRasterList, RasterValue)
                    Else
                        RasterValue = _List_RasterValues.Item(sKeyRasterList)
                    End If

                End If

                ' Combines cell and sub-cell: a cell with Value 1234 and sub-cell 3 gives
                ' "1234_3". With RasterLength 0 it is "1234_0", so all observations in the cell
                ' share one item.
                sRasterItemValue = oRasterItem.Value & "_" & RasterValue
                If sRasterItemValue = "" Then Continue For

                ' An existing species or cell entry is taken out and added back at the end of the
                ' row, because Add rejects duplicate keys. No skip follows the removal, so an
                ' entry that was taken out is always put back.
                If _RangeListArten.ContainsKey(sKeyRasterArten) Then
                    oRangeListArt = _RangeListArten.Item(sKeyRasterArten)
                    _RangeListArten.Remove(sKeyRasterArten)
                Else
                    oRangeListArt = New clsRangeListArt
                End If

                If oRangeListArt.RangeListItems.ContainsKey(sRasterItemValue) Then
                    oRangeListItem = oRangeListArt.RangeListItems.Item(sRasterItemValue)
                    oRangeListArt.RangeListItems.Remove(sRasterItemValue)
                Else
                    oRangeListItem = New clsRangeListItem
                End If

                ' Overwritten on every row, so the entry holds the resolved ID of the last row
                ' that reached it.
                oRangeListArt.ID_Art = ID_Art

                oRangeListItem.RasterItemName = oRasterItem.Name
                oRangeListItem.RasterItemValue = oRasterItem.Value
                oRangeListItem.RasterValue = RasterValue
                ' Anzahl counts every accepted row for the species and cell, whether it is dated
                ' or not.
                oRangeListItem.Anzahl += 1

                ' The formatted Datum only signals that a date exists. LetzterFund_Datum takes the
                ' first date and is replaced whenever a later one appears.
                Datum = ""
                If Not Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Datum"), "").ToString = "" Then
                    dtmDatum = CType(oRow.Item("Datum"), DateTime)
                    Datum = dtmDatum.ToString("dd.MM.yyyy")
                End If

                Jahr = 0

                If Not Datum = "" Then

                    If Not oRow.Item("Datum") Is DBNull.Value Then

                        dtmDatum = CType(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Datum"), ""), DateTime)

                        'Letzter Fund
                        If oRangeListItem.LetzterFund_Datum Is Nothing Then
                            oRangeListItem.LetzterFund_Datum = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Datum"), "")
                        ElseIf dtmDatum > oRangeListItem.LetzterFund_Datum Then
                            oRangeListItem.LetzterFund_Datum = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Datum"), "")
                        End If

                    End If
                    ' The year comes from the date, or from the Jahr column when there is no date;
                    ' a row with neither uses year 0.
                    Jahr = Year(CType(Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Datum"), ""), DateTime))
                End If

                If Jahr = 0 Then
                    Jahr = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("Jahr"), 0)
                End If

                ' Only positive years enter the distinct detection-year list and raise
                ' LetzterFund_Jahr.
                If Jahr > 0 Then

                    'Nachweisjahre
                    If Not oRangeListItem.NachweisjahreList.Contains(Jahr) Then
                        oRangeListItem.NachweisjahreList.Add(Jahr)
                    End If

                    If oRangeListItem.LetzterFund_Jahr < Jahr Then
                        oRangeListItem.LetzterFund_Jahr = Jahr
                    End If

                End If

                ' Counts per year, with a 0 bucket for rows without a year. Three rows from 2017
                ' and one undated row give {2017: 3, 0: 1}.
                If oRangeListItem.Jahre.ContainsKey(Jahr) Then
                    oRangeListItem.Jahre.Item(Jahr) += 1
                Else
                    oRangeListItem.Jahre.Add(Jahr, 1)
                End If

                ' _JahrMin ignores 0, so undated rows do not pull it down; _JahrMax only ever
                ' grows.
                If Jahr > 0 AndAlso (Jahr < _JahrMin OrElse _JahrMin = 0) Then
                    _JahrMin = Jahr
                End If

                If Jahr > _JahrMax Then
                    _JahrMax = Jahr
                End If

                ' Reproduction IDs are gathered without duplicates; GetDataTable later turns them
                ' into the Kuerzel with the highest rank.
                ID_Reproduktion = Standard.Components.clsGlobalFunctions.NZ(oRow.Item("ID_Reproduktion"), 0)
                If ID_Reproduktion > 0 Then
                    If Not oRangeListItem.IDs_Reproduktion.Contains(ID_Reproduktion) Then
                        oRangeListItem.IDs_Reproduktion.Add(ID_Reproduktion)
                    End If
                End If

                ' Re-inserted only after all checks, so a row that was skipped earlier never
                ' leaves a half-updated entry.
                oRangeListArt.RangeListItems.Add(sRasterItemValue, oRangeListItem)
                _RangeListArten.Add(sKeyRasterArten, oRangeListArt)

            End If

        Next

    End Sub

    ''' <summary>
    ''' The state becomes CancelQuestioned only after the user answers Yes; the loops stop at their
    ''' next check.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

        If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?",
                                 Application.Version.AppTitle,
                                 MessageBoxButtons.YesNo,
                                 MessageBoxIcon.Question) = DialogResult.Yes Then

            _WorkState = eWorkState.CancelQuestioned

        End If

    End Sub

End Class
