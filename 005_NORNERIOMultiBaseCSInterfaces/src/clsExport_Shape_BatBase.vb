' Writes observation records from the database to a shapefile as points or lines, grouped by
' Ringnummer. StartExport checks the preconditions, deletes any shapefile already at FileName and
' opens the progress form. When UseAllDataFromRingnummer is set, it also widens the selected
' Observations to every record sharing their Ringnummer values. DoExport must follow it: it loads
' the records in batches through DoWork_Datasets into _Ringnummer_Data and _Ringnummer_Sorted,
' then builds and fills the feature set for the chosen ExportModus. All DoExport_ methods share
' the lookup caches, reproject from WGS84 to EPSG, and poll WorkState, which
' _Progress_CancelClicked sets to request a cancel.
Imports System.ComponentModel
Imports System.Text

''' <summary>
''' One instance runs one export at a time, guarded by WorkState. The per-export collections are
''' cleared at the start of StartExport and DoExport, while the name caches persist across exports
''' of the same instance.
''' </summary>
Friend Class clsExport_Shape_BatBase

    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
    ''' <summary>
    ''' Holds the trimmed output path, with the .shp extension, used by StartExport for deletion and
    ''' by SaveFeatureSet for writing.
    ''' </summary>
    Private _FileName As String = ""
    Private _FeatureSet_Points As DotSpatial.Data.FeatureSet = Nothing
    Private _FeatureSet_Lines As DotSpatial.Data.FeatureSet = Nothing
    ''' <summary>
    ''' Distinct, non-blank Ringnummer values collected by Fill_Ringnummern. DoExport checks its
    ''' count to choose between querying by observation GUID (empty) and querying by Ringnummer
    ''' (filled).
    ''' </summary>
    Private _Ringnummern As New List(Of String)
    ''' <summary>
    ''' Maps each Ringnummer to its udtRingnummernData. The value is a structure, so DoWork_Datasets
    ''' removes and re-adds an entry to store changes.
    ''' </summary>
    Private _Ringnummer_Data As Collections.Hashtable = New Collections.Hashtable
    ''' <summary>
    ''' Holds the same keys as _Ringnummer_Data, kept in sorted order, because a Hashtable gives no
    ''' defined order. Every DoExport_ method walks its keys by index to output ring numbers in
    ''' sorted sequence.
    ''' </summary>
    Private _Ringnummer_Sorted As Collections.SortedList = New Collections.SortedList        '20170731

    ''' <summary>
    ''' Created on first use in DoWork_Datasets, then reused to classify each record's date for the
    ''' Zeitraum filters.
    ''' </summary>
    Private _BatBaseArtenZeitraum As BaseClasses.clsBatBaseArtenZeitraum = Nothing

    ''' <summary>
    ''' Caches for the Get_ lookup functions, so each location, observer, species or age is read
    ''' from the database once per instance. Location and observer keys go through FormatGUID_Std,
    ''' so differently written forms of the same GUID share one entry.
    ''' </summary>
    Private _HashTable_Arten As New Collections.Hashtable                                   '20151012
    Private _HashTable_Orte As New Collections.Hashtable                                    '20151012
    Private _HashTable_Beobachter As New Collections.Hashtable                              '20151012
    Private _HashTable_Artenkuerzel As New Collections.Hashtable                            '20151012
    Private _HashTable_Alter As New Collections.Hashtable                                   '20151012
    ''' <summary>
    ''' _NumToWork counts observations at first, then ring numbers when StartExport expands to all
    ''' data per Ringnummer. DoExport advances _NumWorkDone once per item of whichever list it loops
    ''' over.
    ''' </summary>
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0

    Private Const cPROJ4WGS84 As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs "

    ''' <summary>
    ''' One kept record: where, when, by whom and of which find type. Coordinates are WGS84
    ''' longitude and latitude, possibly replaced by the aggregated parent location's coordinates.
    ''' </summary>
    Public Structure udtBeobachtung
        Dim GUID_Ort As String
        Dim GUID_Beobachter As String
        Dim Datum As Date
        Dim xWGS84 As Double
        Dim yWGS84 As Double
        Dim ID_Fundtyp As BaseClasses.clsEnums.eFundTyp
    End Structure

    ''' <summary>
    ''' All kept records of one Ringnummer. Funde and Datum are keyed by the same "yyyy-MM-dd"
    ''' string, so iterating Datum.Keys yields the finds in chronological order, at most one per
    ''' day. HasBeringung is set once any kept record is a ringing record (eFundTyp.Beringung).
    ''' </summary>
    Public Structure udtRingnummernData
        Dim ID_Alter As Integer
        Dim ID_Geschlecht As Integer
        Dim ID_Art As Integer
        Dim Ringnummer As String
        Dim Funde As Collections.Hashtable
        Dim Datum As Collections.SortedList
        Dim HasBeringung As Boolean
    End Structure

    ''' <summary>
    ''' Per-location totals built by DoExport_Orte_Transponiert. The counts include every record,
    ''' while the Ringnummern lists hold each ring number once. The nullable dates stay Nothing
    ''' until the first record of that kind arrives.
    ''' </summary>
    Public Structure udtOrtsDaten
        Dim GUID_Ort As String
        Dim xWGS84 As Double
        Dim yWGS84 As Double
        Dim Beringungen As Integer
        Dim Wiederfunde As Integer
        Dim Beringungen_Ringnummern As List(Of String)
        Dim Wiederfunde_Ringnummern As List(Of String)
        Dim Beringungen_MinDate As Date?
        Dim Beringungen_MaxDate As Date?
        Dim Wiederfunde_MinDate As Date?
        Dim Wiederfunde_MaxDate As Date?
    End Structure

    ''' <summary>
    ''' DoExport raises WorkDone after a successful save. WorkCanceled is raised on any cancel path,
    ''' after StopExport(True) has removed the partial output.
    ''' </summary>
    Public Event WorkDone()
    Public Event WorkCanceled()
    ''' <summary>
    ''' The form is declared WithEvents so its CancelClicked event reaches _Progress_CancelClicked.
    ''' It exists only when ShowProgress is True, so each use checks it for Nothing.
    ''' </summary>
    Private WithEvents _Progress As NORNERIO.Standard.Components.Forms.frmProgress

    Public Property Properties As clsExport_Shape_BatBase_Properties
    Public Property ShowProgress As Boolean = True
    ''' <summary>
    ''' Target coordinate system code. The default 4326 is WGS84 longitude/latitude, which the
    ''' stored coordinates already use, so points and lines are projected only when EPSG differs
    ''' from 4326.
    ''' </summary>
    Public Property EPSG As Integer = 4326                                                  '20170202

    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            ' Trimmed so that surrounding blanks do not reach the path functions in StartExport
            ' and SaveFeatureSet.
            _FileName = value.Trim
        End Set
    End Property

    Public ReadOnly Property Application As BaseClasses.clsApplication = Nothing
    Public Property Observations As clsGUIDCollection = Nothing
    Public Property WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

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
    ''' Assigns the read-only Application property through its backing field and starts with an
    ''' empty Observations collection, which the caller fills before StartExport.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)

        _Application = Application
        _Observations = New clsGUIDCollection(Me.Application)
    End Sub

    ''' <summary>
    ''' Prepares an export and returns True when DoExport may run. It returns False, with nothing
    ''' left to clean up, when an export is running, nothing is selected, the mode is unknown or the
    ''' old shapefile cannot be deleted.
    ''' </summary>
    Public Function StartExport() As Boolean

        ' Any state other than NoWork means an export is running or a cancel is pending, so a
        ' second start is refused.
        If WorkState <> clsEnums.eExportState.NoWork Then Return False

        _NumToWork = Observations.Count
        _NumWorkDone = 0

        ' An empty selection shows a warning and ends here, before any file is touched.
        If _NumToWork = 0 Then
            MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        ' ExportModus Unbekannt has no feature set in CreateFeatureSet, so the export is refused
        ' before the existing file is deleted.
        If Properties.ExportModus = Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase.Unbekannt Then

            Return False

        End If

        ' The shapefile is made of several files sharing one base name. The path is therefore
        ' passed without its extension, which lets the deletion cover all of them.
        If Not NORNERIO.Standard.GIS.clsFunctions.DeleteShapeFile(System.IO.Path.GetDirectoryName(FileName) & "\" & System.IO.Path.GetFileNameWithoutExtension(FileName)) Then

            Return False

        End If

        '------------------------------------
        'ganze Beringungen und Wiederfunde:
        _Ringnummern.Clear()

        ' In this mode the selection is only used to find Ringnummer values. DoExport then loads
        ' every record carrying those values, including records that were not selected.
        If Properties.UseAllDataFromRingnummer <> 0 Then

            If ShowProgress Then

                _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)

                With _Progress
                    .AllowCancel = True
                    .Title = Application.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = Observations.Count
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Ringnummern werden zusammengestellt... Bitte warten..."
                    .Show(Application.System.MainWindow)
                    .Refresh()
                End With

            End If

            ' Fill_Ringnummern returns False only after a cancel. In that case it has already run
            ' StopExport(True), which sets _Progress to Nothing, and raised WorkCanceled.
            If Not Fill_Ringnummern() Then

                If _Progress IsNot Nothing Then

                    _Progress?.PerformStep()
                    Windows.Forms.Application.DoEvents()

                End If

                Return False
            End If

            ' From here progress counts ring numbers instead of observations, matching the loop
            ' DoExport runs when _Ringnummern is filled.
            _NumToWork = _Ringnummern.Count
            _NumWorkDone = 0

            If _NumToWork = 0 Then

                If _Progress IsNot Nothing Then

                    _Progress?.CloseProgress()
                    _Progress?.Dispose() : _Progress = Nothing
                    Windows.Forms.Application.DoEvents()

                End If

                MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False

            End If

            ' The progress form is reused for the DoExport phase: its range is reset to the ring
            ' number count and its text changed, without reopening it.
            If _Progress IsNot Nothing Then

                With _Progress
                    .MaxValue = NumToWork
                    .InfoText = "Daten werden zusammengestellt... Bitte warten..."
                    .Value = 0
                    .Refresh()
                End With

            End If

        Else

            ' The plain mode leaves _Ringnummern empty, which makes DoExport query by observation
            ' GUID with progress over the observation count.
            If ShowProgress Then

                _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)

                With _Progress
                    .AllowCancel = True
                    .Title = Application.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Daten werden zusammengestellt... Bitte warten..."
                    .Show(Application.System.MainWindow)
                    .Refresh()
                End With

            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Collects the distinct Ringnummer values of all selected observations into _Ringnummern. It
    ''' queries in batches of GUIDs whose SQL list stays near Application.Database.MaxQueryLength.
    ''' It returns False only when a cancel is found at the top of an iteration.
    ''' </summary>
    Private Function Fill_Ringnummern() As Boolean

        Dim aValue As StringBuilder = New StringBuilder
        Dim aData As DataSet

        For cL As Integer = 0 To Observations.Count - 1

            ' A cancel requested through the progress form is seen here after the DoEvents call
            ' below has processed the click.
            If WorkState = clsEnums.eExportState.CancelQuestioned Then

                StopExport(True)
                WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()

                Return False

            End If

            ' The first GUID of a batch gets no leading comma, so the IN list stays valid SQL.
            If aValue.ToString.Trim = "" Then

                aValue.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Observations.Item(cL), Application.Database.OLEDBConnection, ",", True))

            Else

                aValue.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(Observations.Item(cL), Application.Database.OLEDBConnection, ",", True))

            End If

            ' The length check runs after appending, so a batch may exceed MaxQueryLength by one
            ' GUID. For example, with 39-character GUIDs and a limit of 100, the batch reaches 39,
            ' then 79, then 119 characters, and the third append triggers the query. The last
            ' observation always flushes whatever remains.
            If aValue.ToString.Length > Application.Database.MaxQueryLength Or cL = Observations.Count - 1 Then
                '20170628 Having->Where (sonst Fehler bei Export: Dezember = 13)
                aData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT Ringnummer FROM tblDaten WHERE GUID_Daten IN (" & aValue.ToString & ") AND ID_AddIn=13", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                ' The batch is cleared right after the query, whatever the result, so a failed or
                ' empty result does not carry GUIDs into the next batch.
                aValue.Clear()

                ' These checks skip only the row processing, so the progress step below still runs
                ' for this observation.
                If aData Is Nothing Then Continue For
                If aData.Tables(0).Rows.Count = 0 Then Continue For

                For Each aRow As DataRow In aData.Tables(0).Rows

                    ' Blank and duplicate values are dropped, so each ring number is queried once
                    ' in DoExport. The list lookup is linear, so this step grows with the square
                    ' of the number of distinct ring numbers.
                    If _Ringnummern.Contains(CStr(Standard.Components.clsGlobalFunctions.NZ(aRow.Item("Ringnummer"), ""))) = False Then

                        If Standard.Components.clsGlobalFunctions.NZ(aRow.Item("Ringnummer"), "").ToString.Trim <> "" Then

                            _Ringnummern.Add(CStr(Standard.Components.clsGlobalFunctions.NZ(aRow.Item("Ringnummer"), "")))

                        End If

                    End If

                Next

            End If

            ' DoEvents keeps the form responsive and lets a Cancel click change WorkState before
            ' the next iteration.
            If _Progress IsNot Nothing Then

                _Progress?.PerformStep()
                Windows.Forms.Application.DoEvents()

            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Writes a feature set to sFileName, writes a .prj file for EPSG, and then closes and disposes
    ''' the set. With DeleteFile it removes the written shapefile again, which is how a canceled
    ''' export leaves no output. Setting oFeatureSet to Nothing only clears this ByVal parameter, so
    ''' callers clear their own field.
    ''' </summary>
    Private Sub SaveFeatureSet(oFeatureSet As DotSpatial.Data.FeatureSet, sFileName As String, DeleteFile As Boolean)

        Dim Coordinatesystem As NORNERIO.Standard.GIS.clsCoordinateSystem

        ' On a network drive the shapefile is first written to a local temporary file and then
        ' moved into place. The .prj is written directly next to the final file name.
        If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(sFileName) Then

            Dim aFileFunctions = New Standard.BaseClasses.clsFileFunctions
            Dim aTempFilePath As String = ""
            Dim aTempFileName As String = ""

            ' GetTempFileName returns only the file name and passes the directory back through
            ' aTempFilePath, so the two are joined below.
            aTempFileName = aFileFunctions.GetTempFileName(".shp", aTempFilePath, False) 'LOKALEN Tempdir verwenden (wegen Speed).   '20180730

            If Not aTempFilePath.EndsWith("\") Then aTempFilePath &= "\"
            aTempFileName = aTempFilePath & aTempFileName

            oFeatureSet.SaveAs(aTempFileName, True)      'Must be Overwrite=True, file exists.

            Coordinatesystem = New Standard.GIS.clsCoordinateSystem(EPSG)

            ' A .prj is written only when the coordinate system resolves to an EPSG code above
            ' zero. Any older .prj is deleted first, so the file always matches the current EPSG.
            If Coordinatesystem.EPSG > 0 Then

                If IO.File.Exists(IO.Path.ChangeExtension(sFileName, ".prj")) Then IO.File.Delete(IO.Path.ChangeExtension(sFileName, ".prj"))
                Coordinatesystem.WritePRJFile(sFileName)

            End If

            ' The move runs only if SaveAs actually produced the temporary .shp.
            If IO.File.Exists(aTempFileName) Then NORNERIO.Standard.GIS.clsFunctions.MoveShapeFile(aTempFileName, sFileName)

        Else

            ' On a local path the shapefile is written in place. Overwrite is needed because the
            ' target may already exist.
            oFeatureSet.SaveAs(sFileName, True)          'Must be Overwrite=True, file exists.

            Coordinatesystem = New Standard.GIS.clsCoordinateSystem(EPSG)

            If Coordinatesystem.EPSG > 0 Then

                If IO.File.Exists(IO.Path.ChangeExtension(sFileName, ".prj")) Then IO.File.Delete(IO.Path.ChangeExtension(sFileName, ".prj"))
                Coordinatesystem.WritePRJFile(sFileName)

            End If

        End If

        ' The data is already on disk at this point. Closing and disposing releases the feature
        ' set before the optional deletion below works on the files.
        If oFeatureSet IsNot Nothing Then

            oFeatureSet.Close()
            oFeatureSet.Dispose()
            oFeatureSet = Nothing

        End If

        ' After Close and Dispose the feature set must not be touched again, so only file
        ' operations follow.
        If DeleteFile Then

            'Achtung, Nichts mehr auf FeatureSet ausführen, nur noch Dateioperationen.
            If System.IO.File.Exists(sFileName) Then NORNERIO.Standard.GIS.clsFunctions.DeleteShapeFile(sFileName)

        End If

    End Sub

    ''' <summary>
    ''' Saves whichever feature set holds features to FileName, passing DeleteFile on to
    ''' SaveFeatureSet, and then closes the progress form. Every exit of the export calls it, both
    ''' on success and on cancel.
    ''' </summary>
    Private Sub StopExport(Optional DeleteFile As Boolean = False)

        If _FeatureSet_Lines IsNot Nothing Then

            ' A set without features is neither saved nor disposed, so an export with no drawable
            ' data writes no shapefile.
            If _FeatureSet_Lines.Features.Count > 0 Then

                SaveFeatureSet(_FeatureSet_Lines, FileName, DeleteFile)
                _FeatureSet_Lines = Nothing

            End If

        End If

        If _FeatureSet_Points IsNot Nothing Then

            If _FeatureSet_Points.Features.Count > 0 Then

                SaveFeatureSet(_FeatureSet_Points, FileName, DeleteFile)
                _FeatureSet_Points = Nothing

            End If

        End If

        ' _Progress is set to Nothing here, which makes all later progress updates in the same
        ' export skip their blocks.
        _Progress?.CloseProgress()
        _Progress?.Dispose() : _Progress = Nothing
        Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Creates exactly one of the two feature sets, points or lines, with the attribute columns
    ''' that the matching DoExport_ method fills. Column names are kept short because shapefile
    ''' attribute names have a length limit.
    ''' </summary>
    Private Function CreateFeatureSet() As Boolean
        '-------------------------------
        'Featureset anlegen:
        Select Case Properties.ExportModus
            ' The polyline mode has no Fund_ columns, because one line covers all finds of a ring
            ' number and carries only the data of its first record.
            Case Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase.Flugstrecke_Polyline

                _FeatureSet_Lines = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Line)
                _FeatureSet_Lines.DataTable.Columns.Add("Ringnummer", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Art", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Alter", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Geschlecht", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Ort", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Datum", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Tag", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Monat", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Jahr", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Entfernung", Type.GetType("System.Double"), "")

            ' The single-line mode adds Fund_ columns describing the end record of each segment,
            ' while the Ber_ columns always describe the ring number's first record.
            Case Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase.Flugstrecke_Single_Lines

                _FeatureSet_Lines = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Line)
                _FeatureSet_Lines.DataTable.Columns.Add("Ringnummer", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Art", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Alter", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Geschlecht", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Ort", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Datum", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Tag", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Monat", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Jahr", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Fund_Ort", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Fund_Datum", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Fund_Tag", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Fund_Monat", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Fund_Jahr", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Entfernung", Type.GetType("System.Double"), "")

            ' Same columns as the single-line mode. Only the segment construction in
            ' DoExport_Flugstrecken_Beringung_Wiederfund differs.
            Case Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase.Flugstrecken_Beringung_Wiederfund

                _FeatureSet_Lines = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Line)
                _FeatureSet_Lines.DataTable.Columns.Add("Ringnummer", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Art", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Alter", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Geschlecht", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Ort", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Datum", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Tag", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Monat", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Ber_Jahr", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Fund_Ort", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Fund_Datum", Type.GetType("System.String"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Fund_Tag", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Fund_Monat", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Fund_Jahr", Type.GetType("System.Int32"), "")
                _FeatureSet_Lines.DataTable.Columns.Add("Entfernung", Type.GetType("System.Double"), "")

            ' One point per kept record. Beringung receives 1 for a ringing record and 0 for any
            ' other find type.
            Case Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase.Orte_Single

                _FeatureSet_Points = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Point)
                _FeatureSet_Points.DataTable.Columns.Add("Ringnummer", Type.GetType("System.String"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Art", Type.GetType("System.String"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Datum", Type.GetType("System.String"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Ort", Type.GetType("System.String"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Beobachter", Type.GetType("System.String"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Beringung", Type.GetType("System.Int32"), "")

            ' One point per location with aggregated counts. The date columns are strings and stay
            ' unset when a location has no records of that kind.
            Case Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase.Orte_Transponiert

                _FeatureSet_Points = New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Point)
                _FeatureSet_Points.DataTable.Columns.Add("Ortsbezeichnung", Type.GetType("System.String"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Berin_Alle", Type.GetType("System.Int32"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Funde_Alle", Type.GetType("System.Int32"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Berin_Ring", Type.GetType("System.Int32"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Funde_Ring", Type.GetType("System.Int32"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Berin_Min", Type.GetType("System.String"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Berin_Max", Type.GetType("System.String"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Funde_Min", Type.GetType("System.String"), "")
                _FeatureSet_Points.DataTable.Columns.Add("Funde_Max", Type.GetType("System.String"), "")

        End Select

        ' Every branch succeeds, and an ExportModus without a case creates no feature set at all.
        Return True

    End Function

    ''' <summary>
    ''' Returns the location name for GUID_Ort from tblGeometrie, caching the result. A missing name
    ''' or NULL is cached and returned as an empty string, so it is not looked up again.
    ''' </summary>
    Private Function Get_Ortsbezeichnung(GUID_Ort As String) As String

        If _HashTable_Orte.ContainsKey(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)) Then

            Return CStr(_HashTable_Orte(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)))

        Else

            ' FormatGUID builds the GUID literal for the WHERE clause, while FormatGUID_Std builds
            ' the normalized cache key.
            Dim aString = CStr(Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))

            _HashTable_Orte.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort), aString)

            Return aString

        End If

    End Function

    ''' <summary>
    ''' Same cache-then-lookup pattern as Get_Ortsbezeichnung, reading the observer name from
    ''' tblBeobachter.
    ''' </summary>
    Private Function Get_Beobachter(GUID_Beobachter As String) As String

        If _HashTable_Beobachter.ContainsKey(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter)) Then

            Return CStr(_HashTable_Beobachter(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter)))

        Else

            Dim aString = CStr(Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))

            _HashTable_Beobachter.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter), aString)

            Return aString

        End If

    End Function

    ''' <summary>
    ''' Returns the Art_Wissenschaftlich value for ID_Art, cached by the integer ID. The export
    ''' methods use it only when Get_Artkuerzel yields an empty string.
    ''' </summary>
    Private Function Get_Artname(ID_Art As Integer) As String

        If _HashTable_Arten.ContainsKey(ID_Art) Then

            Return CStr(_HashTable_Arten(ID_Art))

        Else

            Dim aString = CStr(Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Art_Wissenschaftlich", "tblArten", "ID_Art=" & ID_Art, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))

            _HashTable_Arten.Add(ID_Art, aString)

            Return aString

        End If

    End Function

    ''' <summary>
    ''' Gets the BatBase_Kuerzel through a clsArt object instead of a direct lookup. The result is
    ''' cached even when empty, so the fallback to Get_Artname also repeats without new queries.
    ''' </summary>
    Private Function Get_Artkuerzel(ID_Art As Integer) As String

        If _HashTable_Artenkuerzel.ContainsKey(ID_Art) Then

            Return CStr(_HashTable_Artenkuerzel(ID_Art))

        Else

            Dim aArtenkuerzel As String
            Dim aArt As New BaseClasses.clsArt(Application, ID_Art)

            aArtenkuerzel = aArt.BatBase_Kuerzel

            _HashTable_Artenkuerzel.Add(ID_Art, aArtenkuerzel)

            Return aArtenkuerzel

        End If

    End Function

    ''' <summary>
    ''' Returns the Kuerzel of tblAlter for ID_Alter, cached. An ID of 0, which is what
    ''' DoWork_Datasets stores for NULL ages, is looked up and cached like any other ID.
    ''' </summary>
    Private Function Get_Alter(ID_Alter As Integer) As String

        If _HashTable_Alter.ContainsKey(ID_Alter) Then

            Return CStr(_HashTable_Alter(ID_Alter))

        Else

            Dim aString = CStr(Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Kuerzel", "tblAlter", "ID_Alter=" & ID_Alter, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))

            _HashTable_Alter.Add(ID_Alter, aString)

            Return aString

        End If

    End Function

    ''' <summary>
    ''' Maps the enum values to the one-letter codes M and W. Every other value, including 0 for a
    ''' missing entry, becomes U.
    ''' </summary>
    Private Function Get_Geschlecht(ID_Geschlecht As Integer) As String

        Select Case ID_Geschlecht

            Case BaseClasses.clsEnums.eGeschlecht.Maennlich : Return "M"
            Case BaseClasses.clsEnums.eGeschlecht.Weiblich : Return "W"
            Case Else : Return "U"

        End Select

    End Function

    ''' <summary>
    ''' Writes one point feature per kept record, visiting ring numbers in sorted order and each
    ''' ring number's records by date. It returns False only on cancel, after StopExport(True) and
    ''' WorkCanceled.
    ''' </summary>
    Private Function DoExport_Orte_Single() As Boolean
        '-------------------------------
        'Featureset füllen:

        Dim aPointGeom As NetTopologySuite.Geometries.Geometry

        Dim aFeature As DotSpatial.Data.IFeature
        Dim cRingnummer As String
        Dim aRingnummernData As udtRingnummernData
        Dim aBeobachtung As udtBeobachtung
        Dim x As Double
        Dim y As Double

        ' The progress range switches from loading to writing, with one step per ring number and
        ' not per point.
        If _Progress IsNot Nothing Then

            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Shape-Datei wird geschrieben... Bitte warten..."
                .Refresh()
            End With

            Windows.Forms.Application.DoEvents()

        End If

        '-------------------------------
        'Datensätze abarbeiten:
        For iLC As Integer = 0 To _Ringnummer_Sorted.Count - 1

            If WorkState = clsEnums.eExportState.CancelQuestioned Then

                StopExport(True)
                WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()

                Return False

            End If

            ' The index into the sorted keys gives the Ringnummer, which is then used to fetch its
            ' data from the unordered Hashtable.
            cRingnummer = CStr(_Ringnummer_Sorted.Keys.Cast(Of Object).ElementAtOrDefault(iLC))
            aRingnummernData = CType(_Ringnummer_Data.Item(cRingnummer), udtRingnummernData)

            ' Datum and Funde share their keys, so each sorted date key finds its udtBeobachtung.
            For Each aKey As String In aRingnummernData.Datum.Keys

                aBeobachtung = CType(aRingnummernData.Funde.Item(aKey), udtBeobachtung)

                x = aBeobachtung.xWGS84
                y = aBeobachtung.yWGS84

                ' ProjectPoint changes x and y in place from WGS84 into EPSG. The stored record
                ' itself stays in WGS84.
                If EPSG <> 4326 Then Application.NetObjects.Projection.ProjectPoint(x, y, 4326, EPSG)

                aPointGeom = Application.NetObjects.CreatePoint(x, y)
                aFeature = _FeatureSet_Points.AddFeature(aPointGeom)

                aFeature.DataRow.Item("Ringnummer") = CStr(cRingnummer)
                aFeature.DataRow.Item("Art") = Get_Artkuerzel(CType(aRingnummernData.ID_Art, Integer))

                ' An empty abbreviation is replaced by the scientific name, so the Art column is
                ' empty only if both lookups return nothing.
                If aFeature.DataRow.Item("Art") = "" Then
                    aFeature.DataRow.Item("Art") = Get_Artname(CType(aRingnummernData.ID_Art, Integer))
                End If

                aFeature.DataRow.Item("Datum") = aBeobachtung.Datum.ToString("dd.MM.yyyy")
                aFeature.DataRow.Item("Ort") = Get_Ortsbezeichnung(aBeobachtung.GUID_Ort)
                aFeature.DataRow.Item("Beobachter") = Get_Beobachter(aBeobachtung.GUID_Beobachter)

                ' Only eFundTyp.Beringung counts as 1. Every other find type, including 0 for a
                ' NULL ID_Fundtyp, counts as 0.
                Select Case aBeobachtung.ID_Fundtyp

                    Case BaseClasses.clsEnums.eFundTyp.Beringung : aFeature.DataRow.Item("Beringung") = 1
                    Case Else : aFeature.DataRow.Item("Beringung") = 0

                End Select

            Next

            If _Progress IsNot Nothing Then

                _Progress?.PerformStep()
                Windows.Forms.Application.DoEvents()

            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Builds one polyline per ring number through its kept records in date order, leaving out
    ''' consecutive repeats of the same position. Entfernung is the sum of the segment lengths
    ''' measured in WGS84 before projection. Ber_Ort and Ber_Datum come from the earliest record,
    ''' which need not be the ringing record.
    ''' </summary>
    Private Function DoExport_Flugstrecke_Polylinie() As Boolean
        '-------------------------------
        'Featureset füllen:

        Dim aPolyLineGeom As NetTopologySuite.Geometries.Geometry
        Dim aFeature As DotSpatial.Data.IFeature
        Dim aCoordinates() As NetTopologySuite.Geometries.Coordinate          'X/Y
        Dim aCorrdinatesList As New List(Of NetTopologySuite.Geometries.Coordinate)
        Dim cRingnummer As String
        Dim cAktData As udtRingnummernData
        Dim cAktFund As udtBeobachtung
        Dim xLast As Double = 0.0#
        Dim yLast As Double = 0.0#
        Dim x As Double = 0.0#
        Dim y As Double = 0.0#
        Dim xAkt As Double = 0.0#
        Dim yAkt As Double = 0.0#
        Dim aEntfernung As Double
        Dim aVector As NetTopologySuite.Mathematics.Vector3D = Nothing
        Dim aVector_Available As Boolean = False                               '20170329
        Dim aOrtsbezeichnung As String = ""                                    '20170714
        Dim aDatum As Date                                                     '20170714

        ' A central point of (0, 0) means none is set. Any other value shifts each track so that
        ' its first record lands on the central point.
        If (Properties.Zentralpunkt_X <> 0.0#) OrElse (Properties.Zentralpunkt_Y <> 0.0#) Then aVector_Available = True     '20170329

        If _Progress IsNot Nothing Then

            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Shape-Datei wird geschrieben... Bitte warten..."
                .Refresh()
            End With

            Windows.Forms.Application.DoEvents()

        End If

        '-------------------------------
        'Datensätze abarbeiten:
        For iLC As Integer = 0 To _Ringnummer_Sorted.Count - 1

            If WorkState = clsEnums.eExportState.CancelQuestioned Then

                StopExport(True)
                WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()

                Return False

            End If

            cRingnummer = CStr(_Ringnummer_Sorted.Keys.Cast(Of Object).ElementAtOrDefault(iLC))
            cAktData = CType(_Ringnummer_Data.Item(cRingnummer), udtRingnummernData)

            aDatum = Nothing           '20170714
            aOrtsbezeichnung = ""      '20170714

            ' Coordinates, the shift vector and the last position are reset for each ring number,
            ' so tracks never join.
            aCorrdinatesList = New List(Of NetTopologySuite.Geometries.Coordinate)
            aVector = Nothing          '20170607
            xLast = 0.0#
            yLast = 0.0#

            For Each aKey As String In cAktData.Datum.Keys

                cAktFund = CType(cAktData.Funde.Item(aKey), udtBeobachtung)

                xAkt = cAktFund.xWGS84
                yAkt = cAktFund.yWGS84

                ' A last position of (0, 0) marks the first record. As a result, a record shifted
                ' to exactly (0, 0) would make the next record count as first again.
                If (xLast = 0.0# And yLast = 0.0#) Then            'Nur den Ort des ersten Datensatzes nehmen.     '20170714

                    aOrtsbezeichnung = Get_Ortsbezeichnung(cAktFund.GUID_Ort)
                    aDatum = cAktFund.Datum

                End If

                ' The shift is computed once per ring number from its first record and then added
                ' to every record. For example, a first record at (10, 50) with a central point at
                ' (8, 52) gives (-2, 2), and a later record at (11, 51) becomes (9, 53).
                If aVector_Available Then

                    ' The Vector3D from-to constructor gives the central point minus the first
                    ' record's coordinates. Z is unused, so only X and Y are added below.
                    If aVector Is Nothing Then aVector = New NetTopologySuite.Mathematics.Vector3D(New NetTopologySuite.Geometries.Coordinate(xAkt, yAkt), New NetTopologySuite.Geometries.Coordinate(Properties.Zentralpunkt_X, Properties.Zentralpunkt_Y))

                    xAkt += aVector.X
                    yAkt += aVector.Y

                End If

                ' A point is added only once a previous position exists and differs from the
                ' current one. For records at A, A, B, the first sets the last position to A, the
                ' second is skipped as equal, and the third adds both A and B.
                If ((xLast <> 0.0#) Or (yLast <> 0.0#)) And
                   ((xLast <> xAkt) Or (yLast <> yAkt)) Then       'Nur wenn vorhanden und nicht gleich.

                    x = xAkt : y = yAkt

                    ' The first segment found adds its start point too, because the first record
                    ' was never added on its own.
                    If aCorrdinatesList.Count = 0 Then

                        aCorrdinatesList.Add(New NetTopologySuite.Geometries.Coordinate(xLast, yLast))
                        aCorrdinatesList.Add(New NetTopologySuite.Geometries.Coordinate(x, y))

                    Else

                        aCorrdinatesList.Add(New NetTopologySuite.Geometries.Coordinate(x, y))

                    End If

                End If

                ' Together these two lines set the last position to the current, already shifted
                ' position.
                If xAkt <> xLast Then xLast = xAkt
                If yAkt <> yLast Then yLast = yAkt

            Next

            ' A line needs at least two coordinates, so a ring number whose records all share one
            ' position produces no feature.
            If aCorrdinatesList.Count > 1 Then

                ReDim aCoordinates(aCorrdinatesList.Count - 1)
                aEntfernung = 0.0#

                For iLC2 As Integer = 0 To aCorrdinatesList.Count - 1

                    aCoordinates(iLC2) = aCorrdinatesList.Item(iLC2)            'Als Integrale übertragen.   '20170623
                    ' The length sums the distances between consecutive coordinates, for example A
                    ' to B plus B to C for three points.
                    If iLC2 > 0 Then aEntfernung += Application.NetObjects.GISFunctions.GetLengthFromWGS84(aCoordinates(iLC2).X, aCoordinates(iLC2).Y, aCoordinates(iLC2 - 1).X, aCoordinates(iLC2 - 1).Y)

                Next

                aPolyLineGeom = Application.NetObjects.Factory.CreateLineString(aCoordinates)

                ' This Continue For belongs to the ring number loop, so a zero-length track is
                ' dropped and its progress step is skipped as well.
                If aEntfernung = 0.0# Then Continue For

                ' Projection follows the distance calculation, so Entfernung stays based on the
                ' WGS84 coordinates whatever EPSG is.
                If EPSG <> 4326 Then Application.NetObjects.Projection.ProjectGeometry(aPolyLineGeom, 4326, EPSG)

                aFeature = _FeatureSet_Lines.AddFeature(aPolyLineGeom)

                aFeature.DataRow.Item("Ringnummer") = cRingnummer
                aFeature.DataRow.Item("Art") = Get_Artkuerzel(cAktData.ID_Art)

                If aFeature.DataRow.Item("Art") = "" Then
                    aFeature.DataRow.Item("Art") = Get_Artname(cAktData.ID_Art)
                End If

                aFeature.DataRow.Item("Alter") = Get_Alter(cAktData.ID_Alter)
                aFeature.DataRow.Item("Geschlecht") = Get_Geschlecht(cAktData.ID_Geschlecht)

                ' Ber_ fields hold the values taken from the earliest record in the inner loop.
                ' Tag, Monat and Jahr repeat the date as numbers for filtering.
                aFeature.DataRow.Item("Ber_Ort") = aOrtsbezeichnung
                aFeature.DataRow.Item("Ber_Datum") = aDatum.ToString("dd.MM.yyyy")
                aFeature.DataRow.Item("Ber_Tag") = aDatum.Day
                aFeature.DataRow.Item("Ber_Monat") = aDatum.Month
                aFeature.DataRow.Item("Ber_Jahr") = aDatum.Year

                aFeature.DataRow.Item("Entfernung") = aEntfernung

            End If

            If _Progress IsNot Nothing Then

                _Progress?.PerformStep()
                Windows.Forms.Application.DoEvents()

            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Writes one two-point line per change of position between consecutive kept records of a ring
    ''' number. Each line carries the earliest record as Ber_ and the later record of the pair as
    ''' Fund_. It uses the same first-record and central-point shift rules as
    ''' DoExport_Flugstrecke_Polylinie.
    ''' </summary>
    Private Function DoExport_Flugstrecke_Single_Lines() As Boolean
        '-------------------------------
        'Featureset füllen:

        Dim aPolyLineGeom As NetTopologySuite.Geometries.Geometry
        Dim aFeature As DotSpatial.Data.IFeature
        Dim aCoordinates() As NetTopologySuite.Geometries.Coordinate          'X/Y
        Dim cRingnummer As String
        Dim cAktData As udtRingnummernData
        Dim cAktFund As udtBeobachtung
        Dim xLast As Double = 0.0#
        Dim yLast As Double = 0.0#
        Dim xAkt As Double = 0.0#
        Dim yAkt As Double = 0.0#
        Dim aEntfernung As Double
        Dim aVector As NetTopologySuite.Mathematics.Vector3D = Nothing
        Dim aVector_Available As Boolean = False                               '20170329
        Dim aOrtsbezeichnung As String = ""                                    '20170714
        Dim aDatum As Date                                                     '20170714

        If (Properties.Zentralpunkt_X <> 0.0#) OrElse (Properties.Zentralpunkt_Y <> 0.0#) Then aVector_Available = True     '20170329

        If _Progress IsNot Nothing Then

            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Shape-Datei wird geschrieben... Bitte warten..."
                .Refresh()
            End With

            Windows.Forms.Application.DoEvents()

        End If

        '-------------------------------
        'Datensätze abarbeiten:
        For iLC As Integer = 0 To _Ringnummer_Sorted.Count - 1

            If WorkState = clsEnums.eExportState.CancelQuestioned Then

                StopExport(True)
                WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()

                Return False

            End If

            cRingnummer = CStr(_Ringnummer_Sorted.Keys.Cast(Of Object).ElementAtOrDefault(iLC))
            cAktData = CType(_Ringnummer_Data.Item(cRingnummer), udtRingnummernData)

            aDatum = Nothing           '20170714
            aOrtsbezeichnung = ""      '20170714

            aVector = Nothing          '20170607
            xLast = 0.0#
            yLast = 0.0#

            ' Records are visited in date order, so each segment runs from the previous distinct
            ' position to the next one in time.
            For Each aKey As String In cAktData.Datum.Keys

                cAktFund = CType(cAktData.Funde.Item(aKey), udtBeobachtung)

                xAkt = cAktFund.xWGS84
                yAkt = cAktFund.yWGS84

                If (xLast = 0.0# And yLast = 0.0#) Then            'Nur den Ort des ersten Datensatzes nehmen.     '20170714

                    aOrtsbezeichnung = Get_Ortsbezeichnung(cAktFund.GUID_Ort)
                    aDatum = cAktFund.Datum

                End If

                If aVector_Available Then

                    If aVector Is Nothing Then aVector = New NetTopologySuite.Mathematics.Vector3D(New NetTopologySuite.Geometries.Coordinate(xAkt, yAkt), New NetTopologySuite.Geometries.Coordinate(Properties.Zentralpunkt_X, Properties.Zentralpunkt_Y))

                    xAkt += aVector.X
                    yAkt += aVector.Y

                End If

                ' For records at A, B, B, C, this yields the segments A to B and B to C, while the
                ' repeated B makes none.
                If ((xLast <> 0.0#) Or (yLast <> 0.0#)) And
                   ((xLast <> xAkt) Or (yLast <> yAkt)) Then       'Nur wenn vorhanden und nicht gleich.

                    ReDim aCoordinates(1)

                    aCoordinates(0) = New NetTopologySuite.Geometries.Coordinate(xLast, yLast)
                    aCoordinates(1) = New NetTopologySuite.Geometries.Coordinate(xAkt, yAkt)     '20170204: Coordinate statt Point (löst Problem).

                    aPolyLineGeom = Application.NetObjects.Factory.CreateLineString(aCoordinates)
                    ' The distance is measured on the unprojected WGS84 coordinates of the new
                    ' line.
                    aEntfernung = Application.NetObjects.GISFunctions.GetLengthFromWGS84(aPolyLineGeom.Coordinates(0).X, aPolyLineGeom.Coordinates(0).Y, aPolyLineGeom.Coordinates(1).X, aPolyLineGeom.Coordinates(1).Y)
                    ' This Continue For advances the record loop and also skips the last-position
                    ' update at the end of the loop, so the next segment starts from the same
                    ' earlier position.
                    If aEntfernung = 0.0# Then Continue For

                    If EPSG <> 4326 Then Application.NetObjects.Projection.ProjectGeometry(aPolyLineGeom, 4326, EPSG)

                    aFeature = _FeatureSet_Lines.AddFeature(aPolyLineGeom)

                    aFeature.DataRow.Item("Ringnummer") = cRingnummer
                    aFeature.DataRow.Item("Art") = Get_Artkuerzel(cAktData.ID_Art)

                    If aFeature.DataRow.Item("Art") = "" Then
                        aFeature.DataRow.Item("Art") = Get_Artname(cAktData.ID_Art)
                    End If

                    aFeature.DataRow.Item("Alter") = Get_Alter(cAktData.ID_Alter)
                    aFeature.DataRow.Item("Geschlecht") = Get_Geschlecht(cAktData.ID_Geschlecht)

                    aFeature.DataRow.Item("Ber_Ort") = aOrtsbezeichnung
                    aFeature.DataRow.Item("Ber_Datum") = aDatum.ToString("dd.MM.yyyy")
                    aFeature.DataRow.Item("Ber_Tag") = aDatum.Day
                    aFeature.DataRow.Item("Ber_Monat") = aDatum.Month
                    aFeature.DataRow.Item("Ber_Jahr") = aDatum.Year

                    ' The Fund_ fields describe the segment's end record, while the Ber_ fields
                    ' above stay fixed for the whole ring number.
                    aFeature.DataRow.Item("Fund_Ort") = Get_Ortsbezeichnung(cAktFund.GUID_Ort)
                    aFeature.DataRow.Item("Fund_Datum") = cAktFund.Datum.ToString("dd.MM.yyyy")
                    aFeature.DataRow.Item("Fund_Tag") = cAktFund.Datum.Day
                    aFeature.DataRow.Item("Fund_Monat") = cAktFund.Datum.Month
                    aFeature.DataRow.Item("Fund_Jahr") = cAktFund.Datum.Year

                    aFeature.DataRow.Item("Entfernung") = aEntfernung

                End If

                If xAkt <> xLast Then xLast = xAkt
                If yAkt <> yLast Then yLast = yAkt

            Next

            If _Progress IsNot Nothing Then

                _Progress?.PerformStep()
                Windows.Forms.Application.DoEvents()

            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Writes, for each ring number with a kept ringing record, one line from its earliest kept
    ''' record to every later record at a different position. The start position is set only by the
    ''' first record and is never moved, so all lines fan out from that one point.
    ''' </summary>
    Private Function DoExport_Flugstrecken_Beringung_Wiederfund() As Boolean
        'Linien-Feature pro Fundortwechsel.

        '-------------------------------
        'Featureset füllen:

        Dim aPolyLineGeom As NetTopologySuite.Geometries.Geometry
        Dim aFeature As DotSpatial.Data.IFeature
        Dim aCoordinates() As NetTopologySuite.Geometries.Coordinate         'X/Y
        Dim cRingnummer As String
        Dim cAktData As udtRingnummernData
        Dim cAktFund As udtBeobachtung
        Dim xLast As Double = 0.0#
        Dim yLast As Double = 0.0#
        Dim xAkt As Double = 0.0#
        Dim yAkt As Double = 0.0#
        Dim aEntfernung As Double
        Dim aVector As NetTopologySuite.Mathematics.Vector3D = Nothing
        Dim aVector_Available As Boolean = False                         '20170329
        Dim aOrtsbezeichnung As String = ""                              '20170714
        Dim aDatum As Date                                               '20170714

        ' Plain Or here behaves like the OrElse in the other modes, because both operands are
        ' simple comparisons.
        If (Properties.Zentralpunkt_X <> 0.0#) Or (Properties.Zentralpunkt_Y <> 0.0#) Then aVector_Available = True     '20170329

        If _Progress IsNot Nothing Then

            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Shape-Datei wird geschrieben... Bitte warten..."
                .Refresh()
            End With

            Windows.Forms.Application.DoEvents()

        End If

        '-------------------------------
        'Datensätze abarbeiten:
        For iLC As Integer = 0 To _Ringnummer_Sorted.Count - 1

            If WorkState = clsEnums.eExportState.CancelQuestioned Then

                StopExport(True)
                WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()

                Return False

            End If

            cRingnummer = CStr(_Ringnummer_Sorted.Keys.Cast(Of Object).ElementAtOrDefault(iLC))
            cAktData = CType(_Ringnummer_Data.Item(cRingnummer), udtRingnummernData)

            aDatum = Nothing           '20170714
            aOrtsbezeichnung = ""      '20170714

            aVector = Nothing          '20170607
            xLast = 0.0#
            yLast = 0.0#

            ' Ring numbers without any kept ringing record produce no lines. They still advance
            ' the progress bar so its count stays in step.
            If cAktData.HasBeringung = False Then

                If _Progress IsNot Nothing Then

                    _Progress?.PerformStep()
                    Windows.Forms.Application.DoEvents()

                End If

            Else

                For Each aKey As String In cAktData.Datum.Keys

                    cAktFund = CType(cAktData.Funde.Item(aKey), udtBeobachtung)

                    xAkt = cAktFund.xWGS84
                    yAkt = cAktFund.yWGS84

                    If aVector_Available Then

                        ' In this mode the shift is applied before the first-record check, so the
                        ' stored start position is already the central point when one is set.
                        If aVector Is Nothing Then aVector = New NetTopologySuite.Mathematics.Vector3D(New NetTopologySuite.Geometries.Coordinate(xAkt, yAkt), New NetTopologySuite.Geometries.Coordinate(Properties.Zentralpunkt_X, Properties.Zentralpunkt_Y))

                        xAkt += aVector.X
                        yAkt += aVector.Y

                    End If

                    ' Storing the first record's position here means the first record never forms
                    ' a segment with itself, because both positions are equal.
                    If (xLast = 0.0# And yLast = 0.0#) Then        'Nur den Ort des ersten Datensatzes nehmen.     '20170714

                        aOrtsbezeichnung = Get_Ortsbezeichnung(cAktFund.GUID_Ort)
                        aDatum = cAktFund.Datum
                        xLast = xAkt
                        yLast = yAkt

                    End If

                    ' The last position stays at the first record, so each later record with a
                    ' different position is linked to the start. Records at A, B, C give the lines
                    ' A to B and A to C.
                    If ((xLast <> 0.0#) Or (yLast <> 0.0#)) And
                       (xLast <> xAkt Or yLast <> yAkt) Then

                        ReDim aCoordinates(1)

                        aCoordinates(0) = New NetTopologySuite.Geometries.Coordinate(xLast, yLast)
                        aCoordinates(1) = New NetTopologySuite.Geometries.Coordinate(xAkt, yAkt)     '20170204: Coordinate statt Point (löst Problem).

                        aPolyLineGeom = Application.NetObjects.Factory.CreateLineString(aCoordinates)
                        aEntfernung = Application.NetObjects.GISFunctions.GetLengthFromWGS84(aPolyLineGeom.Coordinates(0).X, aPolyLineGeom.Coordinates(0).Y, aPolyLineGeom.Coordinates(1).X, aPolyLineGeom.Coordinates(1).Y)
                        ' This Continue For only moves on to the next record, because no
                        ' last-position update follows in this mode.
                        If aEntfernung = 0.0# Then Continue For

                        If EPSG <> 4326 Then Application.NetObjects.Projection.ProjectGeometry(aPolyLineGeom, 4326, EPSG)

                        aFeature = _FeatureSet_Lines.AddFeature(aPolyLineGeom)

                        aFeature.DataRow.Item("Ringnummer") = cRingnummer
                        aFeature.DataRow.Item("Art") = Get_Artkuerzel(cAktData.ID_Art)

                        If aFeature.DataRow.Item("Art") = "" Then
                            aFeature.DataRow.Item("Art") = Get_Artname(cAktData.ID_Art)
                        End If

                        aFeature.DataRow.Item("Alter") = Get_Alter(cAktData.ID_Alter)
                        aFeature.DataRow.Item("Geschlecht") = Get_Geschlecht(cAktData.ID_Geschlecht)

                        ' The same Ber_ values, from the first record, are repeated on every line
                        ' of this ring number.
                        aFeature.DataRow.Item("Ber_Ort") = aOrtsbezeichnung
                        aFeature.DataRow.Item("Ber_Datum") = aDatum.ToString("dd.MM.yyyy")
                        aFeature.DataRow.Item("Ber_Tag") = aDatum.Day
                        aFeature.DataRow.Item("Ber_Monat") = aDatum.Month
                        aFeature.DataRow.Item("Ber_Jahr") = aDatum.Year

                        aFeature.DataRow.Item("Fund_Ort") = Get_Ortsbezeichnung(cAktFund.GUID_Ort)
                        aFeature.DataRow.Item("Fund_Datum") = cAktFund.Datum.ToString("dd.MM.yyyy")
                        aFeature.DataRow.Item("Fund_Tag") = cAktFund.Datum.Day
                        aFeature.DataRow.Item("Fund_Monat") = cAktFund.Datum.Month
                        aFeature.DataRow.Item("Fund_Jahr") = cAktFund.Datum.Year

                        aFeature.DataRow.Item("Entfernung") = aEntfernung

                    End If

                Next

                If _Progress IsNot Nothing Then

                    _Progress?.PerformStep()
                    Windows.Forms.Application.DoEvents()

                End If

            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Builds one point per location from two passes. The first pass walks every kept record and
    ''' totals ringing records and other finds per location key. The second writes one feature per
    ''' location, in Hashtable key order, which is not sorted.
    ''' </summary>
    Private Function DoExport_Orte_Transponiert() As Boolean

        Dim aPointGeom As NetTopologySuite.Geometries.Geometry
        Dim aFeature As DotSpatial.Data.IFeature
        ' Local map from normalized location GUID to udtOrtsDaten. The structure values are copied
        ' on read, so each update is removed and re-added.
        Dim cOrtsdaten As New Collections.Hashtable
        Dim cAktOrtsdata As udtOrtsDaten
        Dim cRingnummer As String
        Dim aRingnummerndata As udtRingnummernData
        Dim cAktFund As udtBeobachtung
        Dim xAkt As Double
        Dim yAkt As Double

        If _Progress IsNot Nothing Then

            With _Progress
                .MinValue = 0
                .MaxValue = _Ringnummer_Sorted.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Orte werden zusammengestellt... Bitte warten..."
                .Refresh()
            End With

            Windows.Forms.Application.DoEvents()

        End If
        '-------------------------------
        'Datensätze abarbeiten:
        For iLC As Integer = 0 To _Ringnummer_Sorted.Count - 1

            If WorkState = clsEnums.eExportState.CancelQuestioned Then

                StopExport(True)
                WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()

                Return False

            End If

            cRingnummer = CStr(_Ringnummer_Sorted.Keys.Cast(Of Object).ElementAtOrDefault(iLC))
            aRingnummerndata = CType(_Ringnummer_Data.Item(cRingnummer), udtRingnummernData)

            For Each aKey As String In aRingnummerndata.Datum.Keys

                cAktFund = CType(aRingnummerndata.Funde.Item(aKey), udtBeobachtung)

                xAkt = cAktFund.xWGS84
                yAkt = cAktFund.yWGS84

                ' The key is FormatGUID_Std of the location, which after aggregation in
                ' DoWork_Datasets may be the parent location.
                If cOrtsdaten.ContainsKey(Standard.Components.clsGlobalFunctions.FormatGUID_Std(cAktFund.GUID_Ort)) Then

                    cAktOrtsdata = CType(cOrtsdaten.Item(Standard.Components.clsGlobalFunctions.FormatGUID_Std(cAktFund.GUID_Ort)), udtOrtsDaten)
                    ' The entry is removed now because Hashtable.Add at the end of the loop would
                    ' throw on an existing key.
                    cOrtsdaten.Remove(Standard.Components.clsGlobalFunctions.FormatGUID_Std(cAktFund.GUID_Ort))

                Else

                    ' A new location takes its coordinates from the first record seen for it, and
                    ' its lists are created empty so Contains and Add work below.
                    cAktOrtsdata = New udtOrtsDaten

                    cAktOrtsdata.Beringungen = 0
                    cAktOrtsdata.Beringungen_Ringnummern = New List(Of String)
                    cAktOrtsdata.GUID_Ort = cAktFund.GUID_Ort
                    cAktOrtsdata.Wiederfunde = 0
                    cAktOrtsdata.Wiederfunde_Ringnummern = New List(Of String)
                    cAktOrtsdata.xWGS84 = cAktFund.xWGS84
                    cAktOrtsdata.yWGS84 = cAktFund.yWGS84
                    cAktOrtsdata.Beringungen_MaxDate = Nothing
                    cAktOrtsdata.Beringungen_MinDate = Nothing
                    cAktOrtsdata.Wiederfunde_MaxDate = Nothing
                    cAktOrtsdata.Wiederfunde_MinDate = Nothing

                End If

                ' Only eFundTyp.Beringung counts as ringing. Every other find type, including 0,
                ' is counted under Wiederfunde.
                Select Case cAktFund.ID_Fundtyp

                    Case BaseClasses.clsEnums.eFundTyp.Beringung

                        cAktOrtsdata.Beringungen += 1

                        ' The count above increases for every record, while each ring number is
                        ' listed only once. For example, three finds of one ring number at one
                        ' location give Wiederfunde 3 and one entry in the list.
                        If cAktOrtsdata.Beringungen_Ringnummern.Contains(cRingnummer) = False Then cAktOrtsdata.Beringungen_Ringnummern.Add(cRingnummer)
                        If cAktOrtsdata.Beringungen_MinDate Is Nothing Then cAktOrtsdata.Beringungen_MinDate = cAktFund.Datum
                        If cAktOrtsdata.Beringungen_MaxDate Is Nothing Then cAktOrtsdata.Beringungen_MaxDate = cAktFund.Datum

                        ' The first date of each kind seeds both Min and Max. Later dates only
                        ' widen the range, since comparing with a set nullable date yields a real
                        ' True or False.
                        If cAktOrtsdata.Beringungen_MinDate > cAktFund.Datum Then cAktOrtsdata.Beringungen_MinDate = cAktFund.Datum
                        If cAktOrtsdata.Beringungen_MaxDate < cAktFund.Datum Then cAktOrtsdata.Beringungen_MaxDate = cAktFund.Datum

                    Case Else

                        cAktOrtsdata.Wiederfunde += 1

                        If cAktOrtsdata.Wiederfunde_Ringnummern.Contains(cRingnummer) = False Then cAktOrtsdata.Wiederfunde_Ringnummern.Add(cRingnummer)
                        If cAktOrtsdata.Wiederfunde_MinDate Is Nothing Then cAktOrtsdata.Wiederfunde_MinDate = cAktFund.Datum
                        If cAktOrtsdata.Wiederfunde_MaxDate Is Nothing Then cAktOrtsdata.Wiederfunde_MaxDate = cAktFund.Datum

                        If cAktOrtsdata.Wiederfunde_MinDate > cAktFund.Datum Then cAktOrtsdata.Wiederfunde_MinDate = cAktFund.Datum
                        If cAktOrtsdata.Wiederfunde_MaxDate < cAktFund.Datum Then cAktOrtsdata.Wiederfunde_MaxDate = cAktFund.Datum

                End Select

                ' Writes the updated copy back under the same key that was removed, or adds the
                ' new location.
                cOrtsdaten.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(cAktFund.GUID_Ort), cAktOrtsdata)

            Next

            If _Progress IsNot Nothing Then

                _Progress?.PerformStep()
                Windows.Forms.Application.DoEvents()

            End If

        Next

        '-------------------------------
        'Datensätze abarbeiten: Ortsbezogen
        If _Progress IsNot Nothing Then

            With _Progress
                .MinValue = 0
                .MaxValue = cOrtsdaten.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Shape-Datei wird geschrieben... Bitte warten..."
                .Refresh()
            End With

            Windows.Forms.Application.DoEvents()

        End If

        ' The cancel check is repeated in this second pass, because many locations can keep the
        ' export busy here too.
        For Each aKey As String In cOrtsdaten.Keys

            If WorkState = clsEnums.eExportState.CancelQuestioned Then

                StopExport(True)
                WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()

                Return False

            End If

            cAktOrtsdata = CType(cOrtsdaten.Item(aKey), udtOrtsDaten)

            xAkt = cAktOrtsdata.xWGS84
            yAkt = cAktOrtsdata.yWGS84

            ' Each location is projected once, from the coordinates of its first record.
            If EPSG <> 4326 Then Application.NetObjects.Projection.ProjectPoint(xAkt, yAkt, 4326, EPSG)

            aPointGeom = Application.NetObjects.CreatePoint(xAkt, yAkt)
            aFeature = _FeatureSet_Points.AddFeature(aPointGeom)

            aFeature.DataRow.Item("Ortsbezeichnung") = Get_Ortsbezeichnung(cAktOrtsdata.GUID_Ort)
            aFeature.DataRow.Item("Berin_Alle") = cAktOrtsdata.Beringungen
            aFeature.DataRow.Item("Funde_Alle") = cAktOrtsdata.Wiederfunde
            aFeature.DataRow.Item("Berin_Ring") = cAktOrtsdata.Beringungen_Ringnummern.Count
            aFeature.DataRow.Item("Funde_Ring") = cAktOrtsdata.Wiederfunde_Ringnummern.Count

            ' Empty date ranges leave the string column unset, so locations with only one kind of
            ' record show blanks for the other kind.
            If cAktOrtsdata.Beringungen_MinDate IsNot Nothing Then aFeature.DataRow.Item("Berin_Min") = CType(cAktOrtsdata.Beringungen_MinDate, Date).ToString("dd.MM.yyyy")
            If cAktOrtsdata.Beringungen_MaxDate IsNot Nothing Then aFeature.DataRow.Item("Berin_Max") = CType(cAktOrtsdata.Beringungen_MaxDate, Date).ToString("dd.MM.yyyy")
            If cAktOrtsdata.Wiederfunde_MinDate IsNot Nothing Then aFeature.DataRow.Item("Funde_Min") = CType(cAktOrtsdata.Wiederfunde_MinDate, Date).ToString("dd.MM.yyyy")
            If cAktOrtsdata.Wiederfunde_MaxDate IsNot Nothing Then aFeature.DataRow.Item("Funde_Max") = CType(cAktOrtsdata.Wiederfunde_MaxDate, Date).ToString("dd.MM.yyyy")

            If _Progress IsNot Nothing Then

                _Progress?.PerformStep()
                Windows.Forms.Application.DoEvents()

            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Runs the export prepared by StartExport. It loads and filters the records, builds the
    ''' feature set, fills it for ExportModus and saves it. It returns True after WorkDone, and
    ''' False after a cancel, which has already deleted the partial output and raised WorkCanceled.
    ''' </summary>
    Public Function DoExport() As Boolean

        Dim aValue As StringBuilder = New StringBuilder
        Dim aData As DataSet
        Dim aIsOK As Boolean

        ' Setting InProgress makes StartExport refuse a second start until one of the exit paths
        ' below resets WorkState to NoWork.
        WorkState = clsEnums.eExportState.InProgress

        '-------------------------------
        'Variablen leeren:
        _Ringnummer_Data.Clear()
        ' Both structures are refilled from scratch, so data from a previous export on the same
        ' instance does not mix in.
        _Ringnummer_Sorted.Clear()
        '-------------------------------
        'Rohdaten abarbeiten:
        If _Ringnummern.Count = 0 Then

            ' With no Ringnummer list, the selected observations are queried directly in GUID
            ' batches, as in Fill_Ringnummern.
            For cL As Integer = 0 To Observations.Count - 1

                If WorkState = clsEnums.eExportState.CancelQuestioned Then

                    StopExport(True)
                    WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()

                    Return False

                End If

                If aValue.ToString.Trim = "" Then

                    aValue.Append(Standard.Components.clsGlobalFunctions.FormatGUID(Observations.Item(cL), Application.Database.OLEDBConnection, ",", True))

                Else

                    aValue.Append("," & Standard.Components.clsGlobalFunctions.FormatGUID(Observations.Item(cL), Application.Database.OLEDBConnection, ",", True))

                End If

                If aValue.ToString.Length > Application.Database.MaxQueryLength OrElse cL = Observations.Count - 1 Then

                    ' The query keeps only rows with a ring number and a date. DoWork_Datasets
                    ' drops further rows with missing coordinates, a zero ID_Art or a Zeitraum
                    ' outside the chosen settings.
                    aData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT" &
                                                                        " GUID_Ort AS GUID_Ort," &
                                                                        " xWGS84 AS xWGS84," &
                                                                        " yWGS84 AS yWGS84," &
                                                                        " GUID_Beobachter AS GUID_Beobachter," &
                                                                        " ID_Art AS ID_Art," &
                                                                        " ID_Alter AS ID_Alter," &
                                                                        " ID_Geschlecht AS ID_Geschlecht," &
                                                                        " Datum AS Datum," &
                                                                        " ID_Fundtyp AS ID_Fundtyp," &
                                                                        " Ringnummer AS Ringnummer" &
                                                                        " FROM tblDaten LEFT JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten WHERE tblDaten.GUID_Daten IN (" & aValue.ToString & ") AND NOT Ringnummer IS NULL AND NOT Datum IS NULL AND ID_AddIn=13", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                    ' DoWork_Datasets returns False for an empty or missing result. That is
                    ' ignored, since an empty batch only adds nothing.
                    DoWork_Datasets(aData)
                    aValue.Clear()

                End If

                ' Progress counts items appended, not queries, so the bar moves steadily even
                ' though queries run only per batch.
                _NumWorkDone += 1

                If _Progress IsNot Nothing Then

                    _Progress.Value = _NumWorkDone
                    Windows.Forms.Application.DoEvents()

                End If

            Next

        Else

            ' With a Ringnummer list, records are selected by ring number, so every record of
            ' those ring numbers is exported whether it was selected or not.
            For cL As Integer = 0 To _Ringnummern.Count - 1

                If WorkState = clsEnums.eExportState.CancelQuestioned Then

                    StopExport(True)
                    WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()

                    Return False

                End If

                If aValue.ToString.Trim = "" Then

                    ' Ring numbers go into the SQL as quoted literals with each single quote
                    ' doubled. For example, AB'1 becomes 'AB''1'.
                    aValue.Append("'" & _Ringnummern.Item(cL).Replace("'", "''") & "'")

                Else

                    aValue.Append(",'" & _Ringnummern.Item(cL).Replace("'", "''") & "'")

                End If

                If aValue.ToString.Length > Application.Database.MaxQueryLength OrElse cL = _Ringnummern.Count - 1 Then

                    ' The explicit null check on Ringnummer is not needed here, because only rows
                    ' whose Ringnummer matches a listed value can pass the IN condition.
                    aData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT" &
                                                                        " GUID_Ort AS GUID_Ort," &
                                                                        " xWGS84 AS xWGS84," &
                                                                        " yWGS84 AS yWGS84," &
                                                                        " GUID_Beobachter AS GUID_Beobachter," &
                                                                        " ID_Art AS ID_Art," &
                                                                        " ID_Alter AS ID_Alter," &
                                                                        " ID_Geschlecht AS ID_Geschlecht," &
                                                                        " Datum AS Datum," &
                                                                        " ID_Fundtyp AS ID_Fundtyp," &
                                                                        " Ringnummer AS Ringnummer" &
                                                                        " FROM tblDaten LEFT JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten WHERE Ringnummer IN (" & aValue.ToString & ") AND NOT Datum IS NULL AND ID_AddIn=13", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                    DoWork_Datasets(aData)
                    aValue.Clear()

                End If

                _NumWorkDone += 1

                If _Progress IsNot Nothing Then

                    _Progress.Value = _NumWorkDone
                    Windows.Forms.Application.DoEvents()

                End If

            Next

        End If
        '-------------------------------
        'Featuresets abarbeiten:
        If CreateFeatureSet() = False Then

            StopExport(True)
            WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkCanceled()
            Exit Function

        End If

        ' CreateFeatureSet and this Select use the same modes, so the set filled here is the one
        ' just created. A mode without a case leaves aIsOK False and takes the cancel path below.
        Select Case Properties.ExportModus

            Case Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase.Flugstrecke_Polyline

                aIsOK = DoExport_Flugstrecke_Polylinie()

            Case Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase.Flugstrecke_Single_Lines

                aIsOK = DoExport_Flugstrecke_Single_Lines()

            Case Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase.Flugstrecken_Beringung_Wiederfund

                aIsOK = DoExport_Flugstrecken_Beringung_Wiederfund()

            Case Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase.Orte_Transponiert

                aIsOK = DoExport_Orte_Transponiert()

            Case Assistents.DevEx.frmAssiExportShape.eExportModus_Shape_BatBase.Orte_Single

                aIsOK = DoExport_Orte_Single()

        End Select

        ' A cancel confirmed during the last item's DoEvents is not seen by the loops.
        If aIsOK = False OrElse WorkState = clsEnums.eExportState.CancelQuestioned Then

            ' The cancel path deletes whatever was written, so a canceled export never leaves a
            ' partial shapefile.
            StopExport(True)
            WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkCanceled()
            Return False

        End If
        '-------------------------------
        'Shape-Daten sichern:
        StopExport()
        WorkState = clsEnums.eExportState.NoWork
        ' StopExport() just before this saved the filled feature set without deleting it, so
        ' WorkDone is raised only after the files are written.
        RaiseEvent WorkDone()

        Return True

    End Function

    ''' <summary>
    ''' Turns one query result into entries of _Ringnummer_Data and _Ringnummer_Sorted. It filters
    ''' rows by coordinates, species, date and Zeitraum, can replace the location with an aggregated
    ''' parent, and keeps at most one record per ring number and day. Ringing records take
    ''' precedence for the descriptive fields.
    ''' </summary>
    Private Function DoWork_Datasets(ByRef oDataset As DataSet) As Boolean

        Dim cRingnummer As String = ""
        Dim cArtID As Integer = 0
        Dim cAlterID As Integer = 0
        Dim cGeschlechtID As Integer = 0
        Dim cX_WGS84 As Double = 0.0#
        Dim cY_WGS84 As Double = 0.0#
        Dim nOrtGUID As String = ""
        Dim nBeobachterGUID As String = ""

        Dim cZeitraum As BaseClasses.clsBatBaseArtenZeitraum.Zeitraum

        ' Returns False for a missing or empty result without touching the collections.
        If oDataset Is Nothing Then Return False
        If oDataset.Tables(0).Rows.Count = 0 Then Return False                                                          '20181210

        ' Created once per instance and reused for all batches and exports.
        If _BatBaseArtenZeitraum Is Nothing Then _BatBaseArtenZeitraum = New BaseClasses.clsBatBaseArtenZeitraum(Application)       '20170606

        For Each aRow As DataRow In oDataset.Tables(0).Rows

            cRingnummer = CStr(Standard.Components.clsGlobalFunctions.NZ(aRow.Item("Ringnummer"), ""))
            '-----------------------------------------------------------
            'Daten ermitteln:
            Dim cDatum As Date? = Standard.Components.clsGlobalFunctions.DBValueToNullableDate(aRow.Item("Datum"), False)
            ' NZ turns a NULL ID_Fundtyp into 0, which is later treated as a non-ringing find.
            Dim cFundtyp As BaseClasses.clsEnums.eFundTyp = CType(Standard.Components.clsGlobalFunctions.NZ(aRow.Item("ID_Fundtyp"), 0), BaseClasses.clsEnums.eFundTyp)

            cAlterID = CType(Standard.Components.clsGlobalFunctions.NZ(aRow.Item("ID_Alter"), 0), Integer)
            cGeschlechtID = CType(Standard.Components.clsGlobalFunctions.NZ(aRow.Item("ID_Geschlecht"), 0), Integer)
            cArtID = CType(Standard.Components.clsGlobalFunctions.NZ(aRow.Item("ID_Art"), 0), Integer)

            ' Both GUIDs are normalized here, so the cache keys of Get_Ortsbezeichnung and
            ' Get_Beobachter and the location key in DoExport_Orte_Transponiert match.
            nOrtGUID = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(aRow.Item("GUID_Ort"), "").ToString)
            nBeobachterGUID = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(aRow.Item("GUID_Beobachter"), "").ToString)

            cX_WGS84 = Standard.Components.clsGlobalFunctions.DBValueToDouble(aRow.Item("xWGS84"))
            cY_WGS84 = Standard.Components.clsGlobalFunctions.DBValueToDouble(aRow.Item("yWGS84"))

            ' A record is skipped only if both coordinates are 0, which is treated as no position.
            ' A real coordinate of 0 on one axis alone is kept.
            If cX_WGS84 = 0.0# AndAlso cY_WGS84 = 0.0# Then Continue For

            If cArtID = 0 Then Continue For
            If cDatum Is Nothing Then Continue For

            ' Each record's date is classified per species, using the settings from Properties.
            ' Ringing records are filtered by Zeitraum_Beringung and all other records by
            ' Zeitraum_Wiederfund.
            cZeitraum = _BatBaseArtenZeitraum.GetZeitraum(cDatum, cArtID, Properties.UseArtensteckbrief, Properties.WinterStart, Properties.WinterEnde, True)

            '---------------------------------------
            'nur Beringung und/oder Wiedefund ausgewertet werden:
            Select Case cFundtyp

                Case BaseClasses.clsEnums.eFundTyp.Beringung

                    ' A setting of WiederfundDeadline drops records classified
                    ' WiederfundZukünftig, and the reverse. Any other setting keeps every record.
                    Select Case Properties.Zeitraum_Beringung

                        Case BaseClasses.clsEnums.eBatBaseZeitraum.WiederfundDeadline
                            If cZeitraum.BatBaseZeitraum = BaseClasses.clsEnums.eBatBaseZeitraum.WiederfundZukünftig Then Continue For          '20170319: Logik richtig stellen.
                        Case BaseClasses.clsEnums.eBatBaseZeitraum.WiederfundZukünftig
                            If cZeitraum.BatBaseZeitraum = BaseClasses.clsEnums.eBatBaseZeitraum.WiederfundDeadline Then Continue For
                    End Select

                Case Else

                    Select Case Properties.Zeitraum_Wiederfund

                        Case BaseClasses.clsEnums.eBatBaseZeitraum.WiederfundDeadline
                            If cZeitraum.BatBaseZeitraum = BaseClasses.clsEnums.eBatBaseZeitraum.WiederfundZukünftig Then Continue For
                        Case BaseClasses.clsEnums.eBatBaseZeitraum.WiederfundZukünftig
                            If cZeitraum.BatBaseZeitraum = BaseClasses.clsEnums.eBatBaseZeitraum.WiederfundDeadline Then Continue For
                    End Select

            End Select
            '-------------------------------
            'Einträge anlegen:
            If _Ringnummer_Sorted.ContainsKey(cRingnummer) = False Then _Ringnummer_Sorted.Add(cRingnummer, CStr(cRingnummer))  '20170731

            Dim cRingnummerndata As udtRingnummernData

            ' The same ring number can arrive in several batches and rows, so an existing entry is
            ' taken out, updated and re-added at the end of the loop.
            If _Ringnummer_Data.ContainsKey(cRingnummer) Then

                cRingnummerndata = CType(_Ringnummer_Data.Item(cRingnummer), udtRingnummernData)
                ' The entry is removed now because Hashtable.Add at the end of the loop would
                ' throw on an existing key.
                _Ringnummer_Data.Remove(cRingnummer)

            Else

                cRingnummerndata = New udtRingnummernData
                cRingnummerndata.Funde = New Collections.Hashtable
                cRingnummerndata.Datum = New Collections.SortedList
                cRingnummerndata.ID_Alter = 0
                cRingnummerndata.ID_Art = 0
                cRingnummerndata.ID_Geschlecht = 0
                cRingnummerndata.Ringnummer = ""
                cRingnummerndata.HasBeringung = False

            End If
            '-----------------------------------------------------
            'Aggregation nach übergeordnetem Ort möglich:       '20170824
            Dim aData As BaseClasses.clsFunctions.udtOrtsdatenCoordsSimple

            ' When a location type is set, the record is moved to its first parent location of
            ' that type, with the parent's coordinates. If no such parent is found, the record
            ' keeps its own location.
            If Properties.ID_OrtstypAggregiert > 0 Then

                aData = Application.NetObjects.Functions.GetFirstParentOrtWithOrtstyp(Application, nOrtGUID, Properties.ID_OrtstypAggregiert, True, True)

                If Standard.Components.clsGlobalFunctions.GUID_Empty(aData.GUID_Ort) = False Then

                    nOrtGUID = aData.GUID_Ort
                    cX_WGS84 = aData.xWGS84
                    cY_WGS84 = aData.yWGS84

                End If

            End If

            ' HasBeringung only ever changes from False to True, so one kept ringing record is
            ' enough for the mode that needs it.
            If cFundtyp = BaseClasses.clsEnums.eFundTyp.Beringung Then cRingnummerndata.HasBeringung = True
            ' A ringing record always overwrites Alter, Geschlecht, Art and Ringnummer, while any
            ' other record only fills a value that is still 0 or blank. The ringing record's
            ' values therefore win in whatever order the rows arrive.
            If cFundtyp = BaseClasses.clsEnums.eFundTyp.Beringung OrElse cRingnummerndata.ID_Alter = 0 Then cRingnummerndata.ID_Alter = cAlterID
            If cFundtyp = BaseClasses.clsEnums.eFundTyp.Beringung OrElse cRingnummerndata.ID_Geschlecht = 0 Then cRingnummerndata.ID_Geschlecht = cGeschlechtID
            If cFundtyp = BaseClasses.clsEnums.eFundTyp.Beringung OrElse cRingnummerndata.ID_Art = 0 Then cRingnummerndata.ID_Art = cArtID
            If cFundtyp = BaseClasses.clsEnums.eFundTyp.Beringung OrElse cRingnummerndata.Ringnummer.Trim = "" Then cRingnummerndata.Ringnummer = cRingnummer

            ' The key "yyyy-MM-dd" sorts chronologically as a string, because its parts are
            ' zero-padded with the most significant first. A second record of the same ring number
            ' on the same day is dropped and the first one kept.
            If cRingnummerndata.Datum.ContainsKey(cDatum.Value.ToString("yyyy-MM-dd")) = False Then         '20170731

                Dim newFund As udtBeobachtung = Nothing

                newFund.Datum = cDatum.Value
                newFund.ID_Fundtyp = cFundtyp
                newFund.GUID_Beobachter = nBeobachterGUID
                newFund.GUID_Ort = nOrtGUID
                newFund.xWGS84 = cX_WGS84
                newFund.yWGS84 = cY_WGS84

                cRingnummerndata.Datum.Add(cDatum.Value.ToString("yyyy-MM-dd"), cDatum.Value.ToString("yyyy-MM-dd"))
                cRingnummerndata.Funde.Add(cDatum.Value.ToString("yyyy-MM-dd"), newFund)

            End If

            ' The updated structure copy is stored again. The Hashtables inside it are references,
            ' so their additions were already shared.
            _Ringnummer_Data.Add(cRingnummer, cRingnummerndata)

        Next

        Return True

    End Function

    ''' <summary>
    ''' Runs when Cancel is clicked on the progress form. After confirmation it only sets
    ''' CancelQuestioned, and the export loops act on that flag at their next check.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

        If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            ' The flag is set before the form closes. The following DoEvents lets the form finish
            ' closing before control returns to the loop that is running.
            WorkState = clsEnums.eExportState.CancelQuestioned
            _Progress.CloseProgress()
            Windows.Forms.Application.DoEvents()

        End If

    End Sub

End Class
